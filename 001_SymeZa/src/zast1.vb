''' <summary>
''' The window of the soil layer import: each layer of the file with the project material chosen
''' for it (column 1), that material's colour (column 2) and the layer's colour (column 3), the
''' offsets, and whether the materials take the layers' colours. OK sets Module1.istatus to 1 and
''' Cancel, or closing the window while Execute waits (b_view), to -1.
''' </summary>
Public Class zast1
    Inherits Form

    Friend WithEvents Label3 As New Label With {.Location = New Point(10, 10), .AutoSize = True, .Text = "Объектов в файле:"}
    Friend WithEvents dgv1 As New Grid With {.Location = New Point(10, 32), .Size = New Size(560, 220), .AllowUserToAddRows = False,
                                                     .AllowUserToDeleteRows = False, .RowHeadersVisible = False}
    Friend WithEvents TextBox1 As New TextBox With {.Location = New Point(130, 262), .Width = 70, .Text = "0"}
    Friend WithEvents TextBox2 As New TextBox With {.Location = New Point(270, 262), .Width = 70, .Text = "0"}
    Friend WithEvents RadioButton1 As New RadioButton With {.Location = New Point(10, 292), .AutoSize = True, .Text = "Цвета материалов не менять", .Checked = True}
    Friend WithEvents RadioButton2 As New RadioButton With {.Location = New Point(10, 316), .AutoSize = True, .Text = "Задать материалам цвета слоёв"}
    Friend WithEvents ProgressBar1 As New ProgressBar With {.Location = New Point(10, 346), .Size = New Size(560, 20)}
    Friend WithEvents Button1 As New Button With {.Location = New Point(390, 376), .Size = New Size(85, 26), .Text = "Импорт"}
    Friend WithEvents Button2 As New Button With {.Location = New Point(485, 376), .Size = New Size(85, 26), .Text = "Отмена"}

    Public Sub New()
        Text = "Импорт грунтов из ZENMETRO"
        ClientSize = New Size(580, 412)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        dgv1.Columns.Add("Слой", "Слой")
        dgv1.Columns.Add(New DataGridViewComboBoxColumn With {.HeaderText = "Материал", .Width = 220})
        dgv1.Columns.Add("ЦветМатериала", "Цвет материала")
        dgv1.Columns.Add("ЦветСлоя", "Цвет слоя")
        Controls.Add(New Label With {.Text = "Смещение X, мм", .Location = New Point(10, 265), .AutoSize = True})
        Controls.Add(New Label With {.Text = "Y, мм", .Location = New Point(220, 265), .AutoSize = True})
        Controls.AddRange({Label3, dgv1, TextBox1, TextBox2, RadioButton1, RadioButton2, ProgressBar1, Button1, Button2})
    End Sub

    ' Column 2 shows the colour that the material chosen in column 1 has now (Module1.list1).
    Private Sub dgv1_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgv1.CellValueChanged
        If e.ColumnIndex <> 1 OrElse e.RowIndex < 0 Then Return
        Dim i = list.IndexOf(CStr(dgv1.Item(1, e.RowIndex).Value))
        If i >= 0 Then dgv1.Item(2, e.RowIndex).Style.BackColor = Color.FromArgb(list1(i).Red, list1(i).Green, list1(i).Blue)
    End Sub

    Private Sub dgv1_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles dgv1.CurrentCellDirtyStateChanged
        dgv1.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub

    ' Execute reads the chosen material of every row, so each row needs one.
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        For i = 0 To dgv1.RowCount - 1
            If dgv1.Item(1, i).Value Is Nothing Then
                MsgBox("Выберите материал слоя " & CStr(dgv1.Item(0, i).Value), 48, "Материалы")
                Return
            End If
        Next
        istatus = 1
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        istatus = -1
    End Sub

    ' Mono's DataGridView puts a cell set through Item(column, row) in front of the cell there
    ' instead of in its place, moving the row's later cells one column on. This grid replaces it.
    Friend Class Grid
        Inherits DataGridView
        Default Public Shadows Property Item(columnIndex As Integer, rowIndex As Integer) As DataGridViewCell
            Get
                Return MyBase.Item(columnIndex, rowIndex)
            End Get
            Set(value As DataGridViewCell)
                Rows(rowIndex).Cells.RemoveAt(columnIndex)
                Rows(rowIndex).Cells.Insert(columnIndex, value)
            End Set
        End Property
    End Class

    Private Sub zast1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If b_view Then
            istatus = -1
            e.Cancel = True
        End If
    End Sub
End Class
