Imports OpenTK
Imports ThreeDlib.Figures
Imports Xunit

' Only Prizm.Init runs here: a GL call without a GL context ends the whole test process.
Public Class PrizmTests
    Private Shared ReadOnly A As New Vector4(0, 0, 0, 1), B As New Vector4(1, 0, 0, 1), C As New Vector4(0, 1, 0, 1)
    Private Shared ReadOnly D As New Vector4(0, 0, 1, 1), E As New Vector4(1, 0, 1, 1), F As New Vector4(0, 1, 1, 1)

    Private Shared Function Make(p1 As Vector4, p2 As Vector4, p3 As Vector4, p4 As Vector4, p5 As Vector4, p6 As Vector4) As Prizm
        Return New Prizm(p1, p2, p3, p4, p5, p6, Drawing.Color.Red, True, True)
    End Function

    <Fact>
    Public Sub SixDistinctPointsAreValid()
        Assert.True(Make(A, B, C, D, E, F).IsValid)
        Assert.True(Make(New Vector4(0, 0, 0, 0), B, C, D, E, F).IsValid)  ' only the six points given count
    End Sub

    <Fact>
    Public Sub RepeatedPointsAreInvalid()
        Assert.False(Make(A, A, C, D, E, F).IsValid)  ' P1 = P2
        Assert.False(Make(A, B, C, D, E, A).IsValid)  ' P1 = P6
        Assert.False(Make(A, B, C, D, F, F).IsValid)  ' P5 = P6
    End Sub
End Class
