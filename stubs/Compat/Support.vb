' Stand-in for the module Support of the VB6 compatibility library (Microsoft.VisualBasic.Compatibility.VB6),
' which this machine lacks: only the members that 002 and 004 call. Visual Basic reaches them as
' VB6.Format, C# as Support.Format.
Namespace Microsoft.VisualBasic.Compatibility.VB6
    Public Module Support

        Public Function Format(ByVal Expression As Object, Optional ByVal Style As String = "") As String
            Return Strings.Format(Expression, Style)
        End Function

        ' A selection of a RichTextBox in more than one font has no SelectionFont: it becomes the
        ' default font, bold or not, as VB6's SelBold set the whole selection.
        Public Function FontChangeBold(ByVal CurrentFont As Font, ByVal Bold As Boolean) As Font
            If CurrentFont Is Nothing Then CurrentFont = Control.DefaultFont
            Return New Font(CurrentFont, If(Bold, CurrentFont.Style Or FontStyle.Bold, CurrentFont.Style And Not FontStyle.Bold))
        End Function

        Public Function FontChangeSize(ByVal CurrentFont As Font, ByVal Size As Single) As Font
            Return New Font(CurrentFont.FontFamily, Size, CurrentFont.Style)
        End Function

        ' Twips per pixel from the screen's resolution (1440 twips to the inch).
        Public Function TwipsPerPixelX() As Single
            Using c As New Control, g As Graphics = c.CreateGraphics()
                Return 1440 / g.DpiX
            End Using
        End Function

        Public Function TwipsPerPixelY() As Single
            Using c As New Control, g As Graphics = c.CreateGraphics()
                Return 1440 / g.DpiY
            End Using
        End Function

        Public Function TwipsToPixelsX(ByVal X As Double) As Double
            Return X / TwipsPerPixelX()
        End Function

        Public Function TwipsToPixelsY(ByVal Y As Double) As Double
            Return Y / TwipsPerPixelY()
        End Function

        ' An OLE colour; &H80000000 + n is Windows' system colour n.
        Public Function TranslateColor(ByVal OleColor As Integer) As Color
            If OleColor >= 0 Then Return ColorTranslator.FromOle(OleColor)
            Dim sys() As Color = {SystemColors.ScrollBar, SystemColors.Desktop, SystemColors.ActiveCaption, SystemColors.InactiveCaption,
                SystemColors.Menu, SystemColors.Window, SystemColors.WindowFrame, SystemColors.MenuText, SystemColors.WindowText,
                SystemColors.ActiveCaptionText, SystemColors.ActiveBorder, SystemColors.InactiveBorder, SystemColors.AppWorkspace,
                SystemColors.Highlight, SystemColors.HighlightText, SystemColors.Control, SystemColors.ControlDark, SystemColors.GrayText,
                SystemColors.ControlText, SystemColors.InactiveCaptionText, SystemColors.ControlLightLight, SystemColors.ControlDarkDark,
                SystemColors.ControlLight, SystemColors.InfoText, SystemColors.Info}
            Return sys(OleColor And &HFF)
        End Function

        ' The text of item Index of a ComboBox or ListBox; "" where there is no such item, as VB6's List(Index).
        Public Function GetItemString(ByVal LB As Control, ByVal Index As Integer) As String
            Dim items As IList = If(TypeOf LB Is ComboBox, CType(CType(LB, ComboBox).Items, IList), CType(LB, ListBox).Items)
            If Index < 0 OrElse Index >= items.Count Then Return ""
            Return CType(LB, ListControl).GetItemText(items(Index))
        End Function

    End Module
End Namespace
