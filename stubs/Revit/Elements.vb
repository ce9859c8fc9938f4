' Stand-in for the Revit API (Autodesk.Revit.DB element classes), written for 001_SymeZa: Revit is
' not to be had here. Only the members that the add-in and its host example call.
Namespace Autodesk.Revit.DB

    Public Class ElementType
        Inherits Element
        Friend Sub New(document As Document)
            MyBase.New(document)
        End Sub

        ''' <summary>
        ''' The name is set without checking the names of other types, so a name already in use is
        ''' accepted here, unlike Revit, which throws an ArgumentException for it.
        ''' </summary>
        Public Function Duplicate(name As String) As ElementType
            Dim type = DirectCast(Copy(), ElementType)
            type.Name = name
            Return type
        End Function
    End Class

    Public Class Family
        Inherits Element
        Friend ReadOnly ParameterNames As New List(Of String)
        Friend Sub New(document As Document)
            MyBase.New(document)
        End Sub
    End Class

    Public Class FamilySymbol
        Inherits ElementType
        Friend Sub New(document As Document)
            MyBase.New(document)
        End Sub

        Public ReadOnly Property Family As Family
            Get
                Return DirectCast(Parent, Family)
            End Get
        End Property

        Public ReadOnly Property IsActive As Boolean

        Public Sub Activate()
            _IsActive = True
        End Sub
    End Class

    Public Class LocationPoint
        Public Sub New(point As XYZ, rotation As Double)
            Me.Point = point
            Me.Rotation = rotation
        End Sub
        Public ReadOnly Property Point As XYZ
        ' The angle of the instance's X axis from the project's X axis, radians.
        Public ReadOnly Property Rotation As Double
    End Class

    Public Class FamilyInstance
        Inherits Element
        Friend Sub New(document As Document, symbol As FamilySymbol, location As XYZ, level As Level)
            MyBase.New(document)
            Parent = symbol
            Category = symbol.Category
            Me.Location = New LocationPoint(location, 0)
            If level IsNot Nothing Then LevelId = level.Id
            For Each n In symbol.Family.ParameterNames
                Params.Add(n, New Parameter())
            Next
        End Sub

        Public ReadOnly Property Symbol As FamilySymbol
            Get
                Return DirectCast(Parent, FamilySymbol)
            End Get
        End Property

        ''' <summary>
        ''' This is typed as LocationPoint here, whereas Revit's Element.Location is the base
        ''' Location class, which callers cast to LocationPoint.
        ''' </summary>
        Public ReadOnly Property Location As LocationPoint
        Public ReadOnly Property LevelId As ElementId = ElementId.InvalidElementId
        Public ReadOnly Property Mirrored As Boolean

        ' An instance is named as its type.
        Public Overrides Property Name As String
            Get
                Return Symbol.Name
            End Get
            Set(value As String)
                Throw New InvalidOperationException("An instance takes the name of its type.")
            End Set
        End Property

        Public Overrides Function GetTypeId() As ElementId
            Return Symbol.Id
        End Function

        Friend Overrides Sub Map(f As Func(Of XYZ, XYZ), mirrored As Boolean)
            Dim p = Location.Point
            Dim axis = f(p + New XYZ(Math.Cos(Location.Rotation), Math.Sin(Location.Rotation), 0)) - f(p)
            _Location = New LocationPoint(f(p), Math.Atan2(axis.Y, axis.X))
            If mirrored Then _Mirrored = Not _Mirrored
        End Sub
    End Class

    Public Class Level
        Inherits Element
        Private Sub New(document As Document)
            MyBase.New(document)
        End Sub

        ' elevation in feet.
        Public Shared Function Create(document As Document, elevation As Double) As Level
            Return New Level(document) With {.Elevation = elevation, .Name = "Уровень " & document.Elements.OfType(Of Level).Count()}
        End Function

        Public Property Elevation As Double
    End Class

    Public Class Material
        Inherits Element
        Private Sub New(document As Document)
            MyBase.New(document)
        End Sub

        ''' <summary>
        ''' Any name is taken, even one already in use, unlike Revit, which throws when another
        ''' material already has the name.
        ''' </summary>
        Public Shared Function Create(document As Document, name As String) As ElementId
            Return New Material(document) With {.Name = name}.Id
        End Function

        Public Property Color As New Color(127, 127, 127)
    End Class

    Public Class Color
        Public Sub New(red As Byte, green As Byte, blue As Byte)
            Me.Red = red
            Me.Green = green
            Me.Blue = blue
        End Sub
        Public ReadOnly Property Red As Byte
        Public ReadOnly Property Green As Byte
        Public ReadOnly Property Blue As Byte
    End Class

    Public Class SketchPlane
        Inherits Element
        Private Sub New(document As Document)
            MyBase.New(document)
        End Sub

        Public Shared Function Create(document As Document, plane As Plane) As SketchPlane
            Return New SketchPlane(document) With {.Plane = plane}
        End Function

        Friend Plane As Plane
    End Class

    ' A solid or void prism: the profile's loops swept from the sketch plane up to EndOffset.
    Public Class Extrusion
        Inherits Element
        Friend Sub New(document As Document, isSolid As Boolean, profile As CurveArrArray, sketchPlane As SketchPlane, endOffset As Double)
            MyBase.New(document)
            Me.IsSolid = isSolid
            Me.Profile = profile
            Me.SketchPlane = sketchPlane
            Me.EndOffset = endOffset
        End Sub
        Public ReadOnly Property IsSolid As Boolean
        Friend ReadOnly Profile As CurveArrArray
        Public ReadOnly Property SketchPlane As SketchPlane
        Public ReadOnly Property EndOffset As Double
    End Class

End Namespace
