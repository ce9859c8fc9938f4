' Stand-in for the Revit API (Autodesk.Revit.DB.Structure), written for 001_SymeZa: Revit is not to
' be had here. Only the members that the add-in and its host example call. Lengths in feet.
Namespace Autodesk.Revit.DB.Structure

    Public Enum StructuralType
        NonStructural = 0
        Footing = 4
        UnknownFraming = 5
    End Enum

    Public Enum RebarStyle
        Standard = 0
    End Enum

    Public Enum RebarHookOrientation
        Right = -1
        Left = 1
    End Enum

    Public Enum RebarFreeFormValidationResult
        Success = 0
    End Enum

    Public Class RebarBarType
        Inherits ElementType
        Private Sub New(document As Document)
            MyBase.New(document)
        End Sub

        Public Shared Function Create(document As Document) As RebarBarType
            Return New RebarBarType(document)
        End Function

        Public Property BarDiameter As Double
        Public Property StandardBendDiameter As Double
        Public Property StandardHookBendDiameter As Double
    End Class

    Public Class RebarHookType
        Inherits ElementType
        Private Sub New(document As Document)
            MyBase.New(document)
        End Sub

        Public Shared Function Create(document As Document, angle As Double, multiplier As Double) As RebarHookType
            Return New RebarHookType(document) With {.HookAngle = angle, .StraightLineMultiplier = multiplier}
        End Function

        Public Property HookAngle As Double
        Public Property StraightLineMultiplier As Double
    End Class

    Public Class RebarShape
        Inherits ElementType
        Friend Sub New(document As Document)
            MyBase.New(document)
        End Sub
    End Class

    ' A bar or a set of bars in a host. Curves is the first bar's centre line; a set repeats it
    ' NumberOfBarPositions times over ArrayLength along Normal. A bar made from a shape has no
    ' curves and sits at Origin.
    Public Class Rebar
        Inherits Element
        Private _barType As RebarBarType
        Friend StartHook As RebarHookType, EndHook As RebarHookType, XVec As XYZ, YVec As XYZ

        Private Sub New(document As Document, barType As RebarBarType, host As Element, curves As IEnumerable(Of Curve), normal As XYZ)
            MyBase.New(document)
            If barType Is Nothing Then Throw New ArgumentNullException(NameOf(barType))
            If host Is Nothing Then Throw New ArgumentNullException(NameOf(host))
            _barType = barType
            Parent = host
            _Curves = curves.ToList()
            _Normal = normal.Normalize()
        End Sub

        Public Shared Function CreateFromCurves(doc As Document, style As RebarStyle, barType As RebarBarType, startHook As RebarHookType, endHook As RebarHookType,
                                                host As Element, norm As XYZ, curves As IList(Of Curve), startHookOrient As RebarHookOrientation,
                                                endHookOrient As RebarHookOrientation, useExistingShapeIfPossible As Boolean, createNewShape As Boolean) As Rebar
            ' Style, both hook orientations, useExistingShapeIfPossible and createNewShape are
            ' ignored, and Shape is left unset, whereas Revit uses them to place the hooks and to
            ' pick or make a rebar shape for the bar.
            Return New Rebar(doc, barType, host, curves, norm) With {.StartHook = startHook, .EndHook = endHook}
        End Function

        Public Shared Function CreateFromRebarShape(doc As Document, rebarShape As RebarShape, barType As RebarBarType, host As Element,
                                                    origin As XYZ, xVec As XYZ, yVec As XYZ) As Rebar
            If rebarShape Is Nothing Then Throw New ArgumentNullException(NameOf(rebarShape))
            Dim bar As New Rebar(doc, barType, host, {}, xVec.CrossProduct(yVec)) With {.XVec = xVec, .YVec = yVec}
            bar._Shape = rebarShape
            bar._Origin = origin
            Return bar
        End Function

        Public Shared Function CreateFreeForm(doc As Document, barType As RebarBarType, host As Element, curves As IList(Of CurveLoop),
                                              ByRef [error] As RebarFreeFormValidationResult) As Rebar
            ' Success is always reported and the bar is built without checking the loops, whereas
            ' Revit validates them and reports the failure through error.
            [error] = RebarFreeFormValidationResult.Success
            Return New Rebar(doc, barType, host, curves.SelectMany(Function(l) l.Curves), XYZ.BasisZ)
        End Function

        Public ReadOnly Property Curves As IList(Of Curve)
        Public ReadOnly Property Normal As XYZ
        Public ReadOnly Property Shape As RebarShape
        Public ReadOnly Property Origin As XYZ
        Public ReadOnly Property NumberOfBarPositions As Integer = 1
        Public ReadOnly Property ArrayLength As Double

        ' A rebar is named as its bar type.
        Public Overrides Property Name As String
            Get
                Return _barType.Name
            End Get
            Set(value As String)
                Throw New InvalidOperationException("A rebar takes the name of its bar type.")
            End Set
        End Property

        Public Overrides Function GetTypeId() As ElementId
            Return _barType.Id
        End Function

        Public Function GetHostId() As ElementId
            Return Parent.Id
        End Function

        Public Function GetShapeDrivenAccessor() As RebarShapeDrivenAccessor
            Return New RebarShapeDrivenAccessor(Me)
        End Function

        Friend Sub SetLayout(numberOfBarPositions As Integer, arrayLength As Double)
            If numberOfBarPositions < 1 Then Throw New ArgumentOutOfRangeException(NameOf(numberOfBarPositions))
            _NumberOfBarPositions = numberOfBarPositions
            _ArrayLength = arrayLength
        End Sub

        Friend Overrides Sub Map(f As Func(Of XYZ, XYZ), mirrored As Boolean)
            Dim o = New XYZ(0, 0, 0)
            _Curves = Curves.Select(Function(c) c.Map(f)).ToList()
            _Normal = f(Normal) - f(o)
            If Origin Is Nothing Then Return
            XVec = f(Origin + XVec) - f(Origin)
            YVec = f(Origin + YVec) - f(Origin)
            _Origin = f(Origin)
        End Sub
    End Class

    Public Class RebarShapeDrivenAccessor
        Private ReadOnly _rebar As Rebar
        Friend Sub New(rebar As Rebar)
            _rebar = rebar
        End Sub

        ' n bars spread over arrayLength (feet) along the rebar's normal.
        Public Sub SetLayoutAsFixedNumber(numberOfBarPositions As Integer, arrayLength As Double, barsOnNormalSide As Boolean, includeFirstBar As Boolean, includeLastBar As Boolean)
            ' barsOnNormalSide, includeFirstBar and includeLastBar are dropped, unlike Revit,
            ' which uses them to set the side the set lies on and whether the first and last bars
            ' exist.
            _rebar.SetLayout(numberOfBarPositions, arrayLength)
        End Sub
    End Class

End Namespace
