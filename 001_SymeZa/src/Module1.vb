''' <summary>
''' Holds process-wide shared state: a status number, string list, Revit colors and a flag.
''' </summary>
Module Module1
    Public istatus As Short = 0
    Public list As New List(Of String)
    Public list1 As New List(Of Autodesk.Revit.DB.Color)
    Public b_view As Boolean = False
End Module
