' Stand-in for the Revit API (Autodesk.Revit.DB geometry and ElementTransformUtils), written for
' 001_SymeZa: Revit is not to be had here. Only the members that the add-in calls. Lengths in feet.
Namespace Autodesk.Revit.DB

    Public Class XYZ
        Public Sub New(x As Double, y As Double, z As Double)
            Me.X = x
            Me.Y = y
            Me.Z = z
        End Sub
        Public ReadOnly Property X As Double
        Public ReadOnly Property Y As Double
        Public ReadOnly Property Z As Double

        Public Shared ReadOnly Property BasisX As New XYZ(1, 0, 0)
        Public Shared ReadOnly Property BasisY As New XYZ(0, 1, 0)
        Public Shared ReadOnly Property BasisZ As New XYZ(0, 0, 1)

        Public Shared Operator +(a As XYZ, b As XYZ) As XYZ
            Return New XYZ(a.X + b.X, a.Y + b.Y, a.Z + b.Z)
        End Operator
        Public Shared Operator -(a As XYZ, b As XYZ) As XYZ
            Return New XYZ(a.X - b.X, a.Y - b.Y, a.Z - b.Z)
        End Operator

        Public Function Multiply(value As Double) As XYZ
            Return New XYZ(X * value, Y * value, Z * value)
        End Function
        Public Function DotProduct(source As XYZ) As Double
            Return X * source.X + Y * source.Y + Z * source.Z
        End Function
        Public Function CrossProduct(source As XYZ) As XYZ
            Return New XYZ(Y * source.Z - Z * source.Y, Z * source.X - X * source.Z, X * source.Y - Y * source.X)
        End Function
        Public Function GetLength() As Double
            Return Math.Sqrt(DotProduct(Me))
        End Function
        Public Function Normalize() As XYZ
            Return Multiply(1 / GetLength())
        End Function
        Public Function DistanceTo(source As XYZ) As Double
            Return (Me - source).GetLength()
        End Function
    End Class

    Public Class Plane
        Private Sub New(normal As XYZ, origin As XYZ)
            Me.Normal = normal.Normalize()
            Me.Origin = origin
            XVec = If(Math.Abs(Me.Normal.Z) > 0.99, XYZ.BasisX, XYZ.BasisZ.CrossProduct(Me.Normal).Normalize())
            YVec = Me.Normal.CrossProduct(XVec)
        End Sub

        Public Shared Function CreateByNormalAndOrigin(normal As XYZ, origin As XYZ) As Plane
            Return New Plane(normal, origin)
        End Function

        Public ReadOnly Property Normal As XYZ
        Public ReadOnly Property Origin As XYZ
        Public ReadOnly Property XVec As XYZ
        Public ReadOnly Property YVec As XYZ
    End Class

    Public MustInherit Class Curve
        Public MustOverride Function GetEndPoint(index As Integer) As XYZ
        ' The same curve moved by f.
        Friend MustOverride Function Map(f As Func(Of XYZ, XYZ)) As Curve
    End Class

    Public Class Line
        Inherits Curve
        Private ReadOnly _start As XYZ, _end As XYZ

        Private Sub New(start As XYZ, [end] As XYZ, isBound As Boolean)
            _start = start
            _end = [end]
            Me.IsBound = isBound
        End Sub

        ' Revit refuses lines shorter than its short curve tolerance (about 0.8 mm).
        Public Shared Function CreateBound(endpoint1 As XYZ, endpoint2 As XYZ) As Line
            If endpoint1.DistanceTo(endpoint2) < 0.00256 Then Throw New ArgumentException("Curve length is too small for Revit's tolerance.")
            Return New Line(endpoint1, endpoint2, True)
        End Function

        Public Shared Function CreateUnbound(origin As XYZ, direction As XYZ) As Line
            Return New Line(origin, origin + direction.Normalize(), False)
        End Function

        Public ReadOnly Property IsBound As Boolean
        Public ReadOnly Property Origin As XYZ
            Get
                Return _start
            End Get
        End Property
        Public ReadOnly Property Direction As XYZ
            Get
                Return (_end - _start).Normalize()
            End Get
        End Property

        Public Overrides Function GetEndPoint(index As Integer) As XYZ
            If Not IsBound Then Throw New InvalidOperationException("An unbound line has no end points.")
            Return If(index = 0, _start, _end)
        End Function

        Friend Overrides Function Map(f As Func(Of XYZ, XYZ)) As Curve
            Return New Line(f(_start), f(_end), IsBound)
        End Function
    End Class

    Public Class Arc
        Inherits Curve
        Private ReadOnly _xVec As XYZ, _yVec As XYZ, _startAngle As Double, _endAngle As Double

        Private Sub New(center As XYZ, xVec As XYZ, yVec As XYZ, radius As Double, startAngle As Double, endAngle As Double)
            Me.Center = center
            Me.Radius = radius
            _xVec = xVec
            _yVec = yVec
            _startAngle = startAngle
            _endAngle = endAngle
        End Sub

        ' An arc about the plane's origin, angles from the plane's X axis.
        Public Shared Function Create(plane As Plane, radius As Double, startAngle As Double, endAngle As Double) As Arc
            ' Neither the radius nor the angles are checked here, unlike Revit, which rejects a
            ' radius that is not positive and an end angle that is not greater than the start
            ' angle.
            Return New Arc(plane.Origin, plane.XVec, plane.YVec, radius, startAngle, endAngle)
        End Function

        Public ReadOnly Property Center As XYZ
        Public ReadOnly Property Radius As Double

        Public Overrides Function GetEndPoint(index As Integer) As XYZ
            Dim a = If(index = 0, _startAngle, _endAngle)
            Return Center + _xVec.Multiply(Radius * Math.Cos(a)) + _yVec.Multiply(Radius * Math.Sin(a))
        End Function

        Friend Overrides Function Map(f As Func(Of XYZ, XYZ)) As Curve
            Return New Arc(f(Center), f(Center + _xVec) - f(Center), f(Center + _yVec) - f(Center), Radius, _startAngle, _endAngle)
        End Function
    End Class

    Public Class CurveArray
        Friend ReadOnly Curves As New List(Of Curve)
        Public Sub Append(curve As Curve)
            Curves.Add(curve)
        End Sub
    End Class

    Public Class CurveArrArray
        Friend ReadOnly Loops As New List(Of CurveArray)
        Public Sub Append(curveArray As CurveArray)
            Loops.Add(curveArray)
        End Sub
    End Class

    Public Class CurveLoop
        Friend ReadOnly Curves As New List(Of Curve)

        ' Revit wants each curve to start where the one before it ends.
        Public Shared Function Create(curves As IList(Of Curve)) As CurveLoop
            Dim result As New CurveLoop()
            For Each c In curves
                If result.Curves.Count > 0 AndAlso result.Curves.Last().GetEndPoint(1).DistanceTo(c.GetEndPoint(0)) > 0.00256 Then
                    Throw New ArgumentException("The curves are not contiguous.")
                End If
                result.Curves.Add(c)
            Next
            Return result
        End Function
    End Class

    Public Class ElementTransformUtils
        ' Makes a mirrored copy of the element, with what it hosts, about the plane.
        Public Shared Sub MirrorElement(document As Document, elementToMirror As ElementId, plane As Plane)
            Dim n = plane.Normal
            Dim f As Func(Of XYZ, XYZ) = Function(p) p - n.Multiply(2 * (p - plane.Origin).DotProduct(n))
            Dim original = document.GetElement(elementToMirror)
            Dim hosted = document.Elements.Where(Function(e) e.Parent Is original).ToList()
            Dim copy = original.Copy()
            copy.Map(f, True)
            For Each e In hosted
                Dim c = e.Copy()
                c.Parent = copy
                c.Map(f, True)
            Next
        End Sub

        ' Turns the element, with what it hosts, by angle (radians) about the axis.
        Public Shared Sub RotateElement(document As Document, elementToRotate As ElementId, axis As Line, angle As Double)
            Dim k = axis.Direction, o = axis.Origin, cos = Math.Cos(angle), sin = Math.Sin(angle)
            Dim f As Func(Of XYZ, XYZ) =
                Function(p)
                    Dim v = p - o
                    Return o + v.Multiply(cos) + k.CrossProduct(v).Multiply(sin) + k.Multiply(k.DotProduct(v) * (1 - cos))
                End Function
            Dim element = document.GetElement(elementToRotate)
            For Each e In document.Elements.Where(Function(d) d Is element OrElse d.Parent Is element).ToList()
                e.Map(f, False)
            Next
        End Sub
    End Class

End Namespace
