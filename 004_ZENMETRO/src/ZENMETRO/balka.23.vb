' Compares qa0 with qar while ergr is checked, then appends the verdict on compressed
' reinforcement to Text5 (and Form3.R1 when kot is 1) and sets the kvz or ikkv flag.
Namespace ZENMETRO
Partial Class balka
    Inherits System.Windows.Forms.Form

    Private Sub kkvvz()
        ' Equality counts as needing compressed reinforcement, e.g. qa0 = qar gives kvz = 1.
        If qa0 >= qar And ergr.Checked = True Then
            kvz = 1
            Text5.Text = Text5.Text + "Aм" + " >= " + "Ar - требуется сжатая арматура" + s13
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Aм" + " >= " + "Ar - требуется сжатая арматура" + s13
            ' The message box appears only when there is no command-line argument.
            If kpod <> 1 And kpaptr = 0 And Command() = "" And ivn = 0 Then
                MsgBox("Предельная работа сечения - Ам >= Ar, будет установлена по расчету сжатая арматура. Чтобы этого избежать необходимо увеличить размеры сечения или повысить класс бетона.", MsgBoxStyle.Information, "Продольное армирование")
            End If
        End If
        If qa0 < qar And ergr.Checked = True Then
            Text5.Text = Text5.Text + "Aм" + " < " + "Ar - сжатая арматура не требуется" + s13
            ' And binds tighter than Or, so kcom <= 2 limits only the "svaya" case, not kwall1 =
            ' 1.
            If (kwall1 = 1 Or Command() = "svaya" And kcom <= 2) And qdsvn < 0 Then ikkv = 1
            If kot = 1 Then Form3.R1.Text = Form3.R1.Text + "Aм" + " < " + "Ar - сжатая арматура не требуется" + s13
        End If
    End Sub
End Class
End Namespace
