Imports OpenTK
Imports OpenTK.Graphics.OpenGL
Imports ThreeDlib.Figures

' Opens an OpenTK window and draws two prisms: the left one with every border (Ibor = 0),
' the right one with faces on and border style 1. Close the window to end.
Module Program
    Sub Main()
        ' The left prism has a triangular base at z = 0 and the same triangle at z = -1, with w =
        ' 1. It draws borders only, with line width 2.
        Dim left As New Prizm(New Vector4(-1.6F, -0.6F, 0, 1), New Vector4(-0.4F, -0.6F, 0, 1), New Vector4(-1.0F, 0.6F, 0, 1),
                              New Vector4(-1.6F, -0.6F, -1, 1), New Vector4(-0.4F, -0.6F, -1, 1), New Vector4(-1.0F, 0.6F, -1, 1),
                              Drawing.Color.SteelBlue, True, False, 2.0, "borders")
        ' The right prism is the same triangle moved 2 units along X. Its colour has alpha 200 of
        ' 255, and Ibor is set after the constructor.
        Dim right As New Prizm(New Vector4(0.4F, -0.6F, 0, 1), New Vector4(1.6F, -0.6F, 0, 1), New Vector4(1.0F, 0.6F, 0, 1),
                               New Vector4(0.4F, -0.6F, -1, 1), New Vector4(1.6F, -0.6F, -1, 1), New Vector4(1.0F, 0.6F, -1, 1),
                               Drawing.Color.FromArgb(200, Drawing.Color.Orange), True, True, 2.0, "faces") With {.Ibor = 1}
        Using win As New GameWindow(640, 400, Graphics.GraphicsMode.Default, "Prizm example")
            ' GL calls are made only inside RenderFrame, where the window's GL context exists.
            AddHandler win.RenderFrame,
                Sub(s, e)
                    ' Setting the viewport every frame keeps the drawing fitted to a resized
                    ' window.
                    GL.Viewport(0, 0, win.Width, win.Height)
                    GL.ClearColor(Drawing.Color.White)
                    GL.Clear(ClearBufferMask.ColorBufferBit Or ClearBufferMask.DepthBufferBit)
                    GL.MatrixMode(MatrixMode.Projection)
                    ' The orthographic box spans x -2..2 and y -1.25..1.25, so both prisms (x
                    ' -1.6..1.6, y -0.6..0.6) fit. Depth runs from -10 to 10.
                    Dim proj = Matrix4.CreateOrthographic(4.0F, 2.5F, -10, 10)
                    GL.LoadMatrix(proj)
                    GL.MatrixMode(MatrixMode.Modelview)
                    ' The scene is turned 0.5 rad about Y and 0.4 rad about X, so the prisms'
                    ' depth shows.
                    Dim view = Matrix4.CreateRotationY(0.5F) * Matrix4.CreateRotationX(0.4F)
                    GL.LoadMatrix(view)
                    left.Draw()
                    right.Draw()
                    win.SwapBuffers()
                End Sub
            win.Run(10)
        End Using
    End Sub
End Module
