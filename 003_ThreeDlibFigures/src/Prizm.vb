' Draws a triangular prism with OpenTK immediate-mode calls, where P1, P2, P3 form one triangle,
' P4, P5, P6 the other, and P1–P4, P2–P5, P3–P6 are the side edges. The constructor stores the six
' corners and runs Init once, and its duplicate-point check is exposed as IsValid. Draw reads the
' same points on every call, choosing its outline style from Ibor and adding filled faces when
' IsFaces is set.
Imports OpenTK.Graphics.OpenGL
Imports OpenTK
Imports OpenTK.Graphics
Imports System.Math
Public Class Prizm
    Inherits BorderFaceFigure

    Private _P1 As Vector4

    Public Property P1() As Vector4
        Get
            Return _P1
        End Get
        Set(ByVal value As Vector4)
            _P1 = value
        End Set
    End Property

    Private _P2 As Vector4

    Public Property P2() As Vector4
        Get
            Return _P2
        End Get
        Set(ByVal value As Vector4)
            _P2 = value
        End Set
    End Property

    Private _P3 As Vector4

    Public Property P3() As Vector4
        Get
            Return _P3
        End Get
        Set(ByVal value As Vector4)
            _P3 = value
        End Set
    End Property

    Private _P4 As Vector4

    Public Property P4() As Vector4
        Get
            Return _P4
        End Get
        Set(ByVal value As Vector4)
            _P4 = value
        End Set
    End Property

    Private _P5 As Vector4

    Public Property P5() As Vector4
        Get
            Return _P5
        End Get
        Set(ByVal value As Vector4)
            _P5 = value
        End Set
    End Property

    Private _P6 As Vector4

    Public Property P6() As Vector4
        Get
            Return _P6
        End Get
        Set(ByVal value As Vector4)
            _P6 = value
        End Set
    End Property

    Public Sub New(ByVal p1 As Vector4, ByVal p2 As Vector4, ByVal p3 As Vector4, ByVal p4 As Vector4, ByVal p5 As Vector4, ByVal p6 As Vector4, ByVal clr As Drawing.Color, ByVal isBorders As Boolean, ByVal isFaces As Boolean, Optional ByVal lineWidth As Double = 1.0, Optional ByVal Name As String = Nothing)
        MyBase.New(clr, isBorders, isFaces, lineWidth, Name)
        Me.P1 = p1
        Me.P2 = p2
        Me.P3 = p3
        Me.P4 = p4
        Me.P5 = p5
        Me.P6 = p6
        Me.IsBorders = isBorders
        Me.IsFaces = isFaces
        Me.Color = clr
        ' Validity is computed only here, so changing P1 to P6 afterwards does not rerun Init and
        ' IsValid keeps describing the constructed points.
        isValid_ = Init()
    End Sub

    Public Overrides Sub Draw()
        If Not Me.IsEnable Then Exit Sub

        ' Blending lets the alpha of Color make the faces translucent; it is switched off again at
        ' the end of Draw.
        GL.Enable(EnableCap.Blend)
        GL.BlendFunc(BlendingFactorSrc.SrcAlpha, BlendingFactorDest.OneMinusSrcAlpha)
        ' Ibor 0 outlines every edge in black: both triangles as closed loops and the three side
        ' edges as separate line pairs.
        If Me.IsBorders And Ibor = 0 Then
            GL.LineWidth(CSng(Me.LineWidth))
            GL.Enable(EnableCap.LineSmooth)
            GL.Color4(Color4.Black)
            GL.Begin(BeginMode.LineLoop)
            GL.Vertex4(P5)
            GL.Vertex4(P6)
            GL.Vertex4(P4)
            GL.End()
            GL.Begin(BeginMode.LineLoop)
            GL.Vertex4(P1)
            GL.Vertex4(P2)
            GL.Vertex4(P3)
            GL.End()
            GL.Begin(BeginMode.Lines)
            GL.Vertex4(P1)
            GL.Vertex4(P4)
            GL.Vertex4(P2)
            GL.Vertex4(P5)
            GL.Vertex4(P3)
            GL.Vertex4(P6)
            GL.End()
            GL.LineWidth(1.0F)
        End If
        ' Ibor 1 closes the P1 triangle by repeating P1. It draws an edge of the P4 triangle only
        ' when its ends share Z, or when they differ in Z and in one other axis while the
        ' remaining axis differs by more than 0.1. Side edges are not drawn in this mode.
        If Me.IsBorders And Ibor = 1 Then
            GL.LineWidth(CSng(Me.LineWidth))
            GL.Enable(EnableCap.LineSmooth)
            GL.Begin(BeginMode.LineStrip)
            GL.Color4(Color4.Black)
            GL.Vertex4(P1)
            GL.Vertex4(P2)
            GL.Vertex4(P3)
            GL.Vertex4(P1)
            GL.End()

            GL.Begin(BeginMode.Lines)
            If P5.Z = P6.Z Then
                GL.Vertex4(P5)
                GL.Vertex4(P6)
            End If
            ' For P5 (0,0,1) and P6 (1,0,2) neither test holds: Z differs but Y is equal, so the
            ' edge is skipped.
            If Not P5.Z = P6.Z And Not P5.Y = P6.Y And Abs(P5.X - P6.X) > 0.1 Then
                GL.Vertex4(P5)
                GL.Vertex4(P6)
            End If


            If P4.Z = P5.Z Then
                GL.Vertex4(P4)
                GL.Vertex4(P5)
            End If
            If Not P4.Z = P5.Z And Not P4.X = P5.X And Abs(P4.Y - P5.Y) > 0.1 Then
                GL.Vertex4(P4)
                GL.Vertex4(P5)
            End If


            If P4.Z = P6.Z Then
                GL.Vertex4(P4)
                GL.Vertex4(P6)
            End If
            If Not P4.Z = P6.Z And Not P4.X = P6.X And Abs(P4.Y - P6.Y) > 0.1 Then
                GL.Vertex4(P4)
                GL.Vertex4(P6)
            End If
            GL.End()
            GL.LineWidth(1.0F)
        End If
        If IsFaces Then
            GL.Color4(Color)
            ' The six vertices form two separate triangles, P1-P2-P3 and P4-P5-P6, which are the
            ' end caps.
            GL.Begin(BeginMode.Triangles)
            GL.Vertex4(P1)
            GL.Vertex4(P2)
            GL.Vertex4(P3)
            GL.Vertex4(P4)
            GL.Vertex4(P5)
            GL.Vertex4(P6)
            GL.End()

            GL.Color4(Color)
            ' Pairing each vertex with its partner yields the side quads, and repeating P1 and P4
            ' adds the closing P3-P6-P1-P4 face.
            GL.Begin(BeginMode.QuadStrip)
            GL.Vertex4(P1)
            GL.Vertex4(P4)
            GL.Vertex4(P2)
            GL.Vertex4(P5)
            GL.Vertex4(P3)
            GL.Vertex4(P6)
            GL.Vertex4(P1)
            GL.Vertex4(P4)
            GL.End()
        End If
        GL.Disable(EnableCap.Blend)
    End Sub

    Private isValid_ As Boolean

    Public ReadOnly Property IsValid() As Boolean
        Get
            Return isValid_
        End Get
    End Property

    Protected Overrides Function Init() As Boolean
        ' Only indexes 0 to 5 are filled and compared. Each pair of the six points is checked
        ' once, and any exact match makes the prism invalid.
        Dim pts(8) As Vector4
        pts(0) = Me.P1
        pts(1) = Me.P2
        pts(2) = Me.P3
        pts(3) = Me.P4
        pts(4) = Me.P5
        pts(5) = Me.P6
        Dim i As Integer
        Dim j As Integer
        For i = 0 To 5
            For j = i + 1 To 5
                If pts(i) = pts(j) Then Return False
            Next
        Next
        Return True
    End Function

End Class
