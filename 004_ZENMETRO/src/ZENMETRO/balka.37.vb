' Computes a value qared1 and a coefficient jkit from the checked Toolbar4 button and Text1
' inputs. dvut_a sets qared1, and kit_13 picks jkit from the ratios jb/qb, jb_/qb and jhf/qh. When
' kot is 1, kit_13 appends jkit to Form3.R1. Both read the shared fields jb, jb_, jh0, jh1, jhf
' and qb, which must be set beforehand.
Option Strict Off
Option Explicit On
Namespace ZENMETRO
Partial Friend Class balka
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
#End Region 

Private Sub dvut_a()
' With Button1 checked, qared1 keeps its previous value. Text1(1) is scaled by 100 in every
' formula below.
If _Toolbar4_Button1.Checked = True Then Exit Sub
If _Toolbar4_Button2.Checked = True Then
qared1 = jb * jh1 + Val(Text1(1).Text) * 100 * jh0 + jb_ * jhf
End If
If _Toolbar4_Button3.Checked = True Then
qared1 = Val(Text1(1).Text) * 100 * jh0 + jb_ * jhf
End If
If _Toolbar4_Button4.Checked = True Then
qared1 = jb * (Val(Text1(1).Text) * 100 - jh0) + Val(Text1(1).Text) * 100 * jh0
End If
End Sub

Private Sub kit_13()
jkit = 0
' Button2 and Button4 overwrite this 1.3 below if either of them is also checked.
If _Toolbar4_Button1.Checked = True Or _Toolbar4_Button3.Checked = True Then jkit = 1.3
qh = Val(Text1(0).Text) * 100
If _Toolbar4_Button2.Checked = True Then
' When jb equals jb_ and jh1 equals jhf, the first table is used and GoTo skips the jb_/qb ranges.
If jb = jb_ And jh1 = jhf Then
If jb / qb <= 2 Then jkit = 1.3
If jb / qb > 2 And jb / qb <= 6 Then jkit = 1.25
' Later matching lines override earlier ones. For example, jb/qb = 10 and jhf/qh = 0.1 ends at
' 1.2.
If jhf / qh >= 0.2 And jb / qb > 6 Then jkit = 1.25
If jhf / qh < 0.2 And jb / qb > 6 And jb / qb <= 15 Then jkit = 1.2
If jhf / qh < 0.2 And jb / qb > 15 Then jkit = 1.15
If jkit = 0 Then jkit = 1.15

GoTo 1
End If

If jb_ / qb <= 3 Then
 If jb / qb <= 2 Then jkit = 1.3
If jb / qb > 2 And jb / qb <= 6 Then jkit = 1.25
If jb / qb > 6 And jhf / qh > 0.1 Then jkit = 1.25
If jkit = 0 Then jkit = 1.25
End If

If jb_ / qb > 3 And jb_ / qb < 8 Then
If jb / qb <= 4 Then jkit = 1.25
If jb / qb > 4 And jhf / qh >= 0.2 Then jkit = 1.25
If jb / qb > 4 And jhf / qh < 0.2 Then jkit = 1.2
If jkit = 0 Then jkit = 1.2
End If

' A jb_/qb of exactly 8 lands here rather than in the previous range.
If jb_ / qb >= 8 Then
If jhf / qh > 0.3 Then jkit = 1.35
If jhf / qh <= 0.3 Then jkit = 1.3
If jkit = 0 Then jkit = 1.3
End If
End If
If _Toolbar4_Button4.Checked = True Then
If jb / qb <= 2 Then jkit = 1.25
If jb / qb > 2 And jhf / qh >= 0.2 Then jkit = 1.25
If jb / qb > 2 And jhf / qh < 0.2 Then jkit = 1.2
If jkit = 0 Then jkit = 1.2
End If
1: 
If kot = 1 Then Form3.R1.Text = Form3.R1.Text & "Коэффициент Y = " & Microsoft.VisualBasic.Compatibility.VB6.Format(jkit, "0.00") & vbCrLf
End Sub
End Class
End Namespace
