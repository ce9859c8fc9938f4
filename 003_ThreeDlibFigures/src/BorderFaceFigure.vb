''' <summary>
''' A figure drawn as borders (lines), as faces (filled polygons) or both, in one colour.
''' </summary>
Public MustInherit Class BorderFaceFigure

    Public Sub New(ByVal clr As Drawing.Color, ByVal isBorders As Boolean, ByVal isFaces As Boolean, Optional ByVal lineWidth As Double = 1.0, Optional ByVal Name As String = Nothing)
        Me.Color = clr
        Me.IsBorders = isBorders
        Me.IsFaces = isFaces
        Me.LineWidth = lineWidth
        Me.Name = Name
    End Sub

    Public Property Name As String
    Public Property Color As Drawing.Color
    Public Property IsBorders As Boolean
    Public Property IsFaces As Boolean
    Public Property LineWidth As Double
    ''' <summary>False hides the figure: Draw does nothing.</summary>
    Public Property IsEnable As Boolean = True
    ''' <summary>Border style: 0 draws every edge, 1 the style that each figure defines.</summary>
    Public Property Ibor As Integer

    Public MustOverride Sub Draw()

    Protected MustOverride Function Init() As Boolean

End Class
