''' <summary>
''' The window of the foundation and rebar import: the file dialog, the level, the offsets and the
''' options that Execute and MakeWork read, and the progress of the import. OK sets Module1.istatus
''' to 1 and Cancel to -1, which Execute waits for; Cancel also stops a running import.
''' </summary>
Public Class zast
    Inherits Form

    Friend WithEvents getfileOpen As New OpenFileDialog
    ''' <summary>
    ''' DropDownList allows picking a level but not typing one, so SelectedIndex stays -1 until a
    ''' pick is made. The tests pick index 1, the second level.
    ''' </summary>
    Friend WithEvents cmb1 As New ComboBox With {.Location = New Point(150, 10), .Width = 220, .DropDownStyle = ComboBoxStyle.DropDownList}
    ''' <summary>
    ''' The X and Y offsets are millimetres kept as text. With 500 and 400, Ф1's first bar starts at
    ''' (-450, -550) instead of its file value (-950, -950).
    ''' </summary>
    Friend WithEvents TextBox1 As New TextBox With {.Location = New Point(150, 40), .Width = 70, .Text = "0"}
    Friend WithEvents TextBox2 As New TextBox With {.Location = New Point(300, 40), .Width = 70, .Text = "0"}
    ''' <summary>
    ''' Controls placed at x = 30 sit indented under the check box above them as its sub-options.
    ''' </summary>
    Friend WithEvents CheckBox1 As New CheckBox With {.Location = New Point(10, 72), .AutoSize = True, .Text = "Армирование", .Checked = True}
    Friend WithEvents CheckBox2 As New CheckBox With {.Location = New Point(30, 96), .AutoSize = True, .Text = "Хомуты свай и подкосы по форме torevit_77"}
    Friend WithEvents CheckBox3 As New CheckBox With {.Location = New Point(30, 120), .AutoSize = True, .Text = "Класс А500С, А400С"}
    ''' <summary>
    ''' The underlay is off by default, and TextBox3 holds its thickness; at 50 mm, a 600 x 600 podk
    ''' gets 0.6 * 0.6 * 0.05 m³.
    ''' </summary>
    Friend WithEvents CheckBox4 As New CheckBox With {.Location = New Point(10, 150), .AutoSize = True, .Text = "Подливка, мм"}
    Friend WithEvents TextBox3 As New TextBox With {.Location = New Point(300, 148), .Width = 70, .Text = "50"}
    ''' <summary>
    ''' The preparation layer is on by default; CheckBox6 lets its thickness be taken from TextBox4,
    ''' which starts at 100 mm.
    ''' </summary>
    Friend WithEvents CheckBox5 As New CheckBox With {.Location = New Point(10, 176), .AutoSize = True, .Text = "Подготовка", .Checked = True}
    Friend WithEvents CheckBox6 As New CheckBox With {.Location = New Point(30, 200), .AutoSize = True, .Text = "Толщина подготовки, мм"}
    Friend WithEvents TextBox4 As New TextBox With {.Location = New Point(300, 198), .Width = 70, .Text = "100"}
    Friend WithEvents CheckBox7 As New CheckBox With {.Location = New Point(10, 230), .AutoSize = True, .Text = "Марки бетона по морозостойкости F и водонепроницаемости W"}
    ' F and W of each concrete, in the rows of the captions below.
    Friend WithEvents TextBox7 As New TextBox With {.Location = New Point(150, 276), .Width = 60}
    Friend WithEvents TextBox11 As New TextBox With {.Location = New Point(220, 276), .Width = 60}
    ''' <summary>
    ''' The rows pair up as 7/11 for Фундамент, 10/14 for Свая, 5/6 for Подливка, 8/12 for
    ''' Подготовка and 9/13 for Подбетонка, with F on the left and W on the right.
    ''' </summary>
    Friend WithEvents TextBox10 As New TextBox With {.Location = New Point(150, 302), .Width = 60}
    Friend WithEvents TextBox14 As New TextBox With {.Location = New Point(220, 302), .Width = 60}
    Friend WithEvents TextBox5 As New TextBox With {.Location = New Point(150, 328), .Width = 60}
    Friend WithEvents TextBox6 As New TextBox With {.Location = New Point(220, 328), .Width = 60}
    Friend WithEvents TextBox8 As New TextBox With {.Location = New Point(150, 354), .Width = 60}
    Friend WithEvents TextBox12 As New TextBox With {.Location = New Point(220, 354), .Width = 60}
    Friend WithEvents TextBox9 As New TextBox With {.Location = New Point(150, 380), .Width = 60}
    Friend WithEvents TextBox13 As New TextBox With {.Location = New Point(220, 380), .Width = 60}
    Friend WithEvents ProgressBar1 As New ProgressBar With {.Location = New Point(10, 416), .Size = New Size(460, 20)}
    ''' <summary>
    ''' Label1 starts at 0% and shows the percentage beside ProgressBar1; Label2 sits after it on
    ''' the same line.
    ''' </summary>
    Friend WithEvents Label1 As New Label With {.Location = New Point(10, 442), .AutoSize = True, .Text = "0%"}
    Friend WithEvents Label2 As New Label With {.Location = New Point(70, 442), .AutoSize = True}
    Friend WithEvents Button1 As New Button With {.Location = New Point(290, 470), .Size = New Size(85, 26), .Text = "Импорт"}
    Friend WithEvents Button2 As New Button With {.Location = New Point(385, 470), .Size = New Size(85, 26), .Text = "Отмена"}

    Public Sub New()
        Text = "Импорт из ZENMETRO"
        ClientSize = New Size(480, 506)
        FormBorderStyle = FormBorderStyle.FixedDialog
        ' Execute closes the window itself; Cancel is the way out while it waits or imports.
        ControlBox = False
        StartPosition = FormStartPosition.CenterScreen
        ' captions and places are parallel arrays, so caption i goes at point i. Both must keep
        ' the same length, or places(i) fails with an index out of range.
        Dim captions = {"Уровень", "Смещение X, мм", "Y, мм", "F", "W", "Фундамент", "Свая", "Подливка", "Подготовка", "Подбетонка"}
        Dim places = {New Point(10, 13), New Point(10, 43), New Point(250, 43), New Point(170, 256), New Point(240, 256),
                      New Point(30, 279), New Point(30, 305), New Point(30, 331), New Point(30, 357), New Point(30, 383)}
        For i = 0 To captions.Length - 1
            Controls.Add(New Label With {.Text = captions(i), .Location = places(i), .AutoSize = True})
        Next
        Controls.AddRange({cmb1, TextBox1, TextBox2, CheckBox1, CheckBox2, CheckBox3, CheckBox4, TextBox3, CheckBox5, CheckBox6, TextBox4, CheckBox7,
                           TextBox7, TextBox11, TextBox10, TextBox14, TextBox5, TextBox6, TextBox8, TextBox12, TextBox9, TextBox13,
                           ProgressBar1, Label1, Label2, Button1, Button2})
        ' Enter presses Импорт, which goes through the same level check as a click.
        AcceptButton = Button1
    End Sub

    ' With several levels Execute takes the one chosen in cmb1, so one must be chosen.
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The check applies only when there are two or more levels. With one level or none, OK
        ' passes even when nothing is selected.
        If cmb1.Items.Count > 1 And cmb1.SelectedIndex < 0 Then
            ' Style 48 is the exclamation icon with an OK button. The title is the same one the
            ' no-levels message uses.
            MsgBox("Выберите уровень", 48, "Уровни")
            Return
        End If
        ' The window stays open after this; returning before this line leaves istatus unchanged,
        ' so the waiting Execute keeps waiting.
        istatus = 1
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Cancel has no check, so it always sets -1.
        istatus = -1
    End Sub
End Class
