Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Structure
Imports Autodesk.Revit.UI

' Runs NextSampleCommand as Revit runs it, on the Revit stand-in, in a project with the given
' number of levels and four materials, and answers its windows as a user would. The .rtr file
' and the families sit in a folder of their own.
Friend Class Host
    Implements IDisposable
    Public Const FootToMm As Double = 304.8
    Public ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
    Public ReadOnly Doc As New Document()

    Public Sub New(levels As Integer)
        IO.Directory.CreateDirectory(Folder)
        ' Mono's file dialog opens on the desktop folder and stops on a message where there is none.
        IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory))
        Using t As New Transaction(Doc, "test")
            t.Start()
            For i = 0 To levels - 1
                Level.Create(Doc, i * 3000 / FootToMm)
            Next
            For Each m In {"Бетон B15", "Глина", "Песок", "Суглинок"}
                Material.Create(Doc, m)
            Next
            t.Commit()
        End Using
        Doc.AddProjectParameter("Арм.Наименование", GetType(RebarBarType))
        IO.File.WriteAllLines(IO.Path.Combine(Folder, "torevit.rfa"), {"category=OST_StructuralFoundation", "parameter=ПодливкаОбъем,м3", "parameter=ФундаментОбъем,м3"})
        IO.File.WriteAllLines(IO.Path.Combine(Folder, "Zenmetro-geo_4.rfa"), {"type=ИГЭ1_empty_ZENMETRO", "parameter=X2", "parameter=Верх1"})
    End Sub

    ' Writes text as a .rtr file holds it: 3 more in a byte at an even index, 3 less at an odd one.
    Public Function WriteRtr(name As String, text As String) As String
        Dim b = System.Text.Encoding.UTF8.GetBytes(text)
        For i = 0 To b.Length - 1
            b(i) = CByte((b(i) + If(i Mod 2 = 0, 3, 253)) Mod 256)
        Next
        Dim path = IO.Path.Combine(Folder, name)
        IO.File.WriteAllBytes(path, b)
        Return path
    End Function

    Public Function Files() As String()
        Return IO.Directory.GetFiles(Folder).Select(Function(f) IO.Path.GetFileName(f)).OrderBy(Function(f) f, StringComparer.Ordinal).ToArray()
    End Function

    Public Function All(Of T As Element)() As List(Of T)
        Return New FilteredElementCollector(Doc).OfClass(GetType(T)).Cast(Of T)().ToList()
    End Function

    Public Shared Function Mm(p As XYZ) As String
        Return String.Format("({0:0}, {1:0}, {2:0})", p.X * FootToMm, p.Y * FootToMm, p.Z * FootToMm)
    End Function

    ' Runs the command: picks fileName in its file dialog, then hands every other window that
    ' comes up to answer, once.
    Public Function Run(fileName As String, answer As Action(Of Form)) As Result
        Dim answered As New HashSet(Of Form)
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick,
                Sub()
                    For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso answered.Add(x)).ToList()
                        If f.Text = "Открытие файла" Then
                            Controls(f).OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = fileName
                            Controls(f).OfType(Of Button)().First(Function(b) b.Text = "Open").PerformClick()
                        Else
                            answer(f)
                        End If
                    Next
                End Sub
            timer.Start()
            Dim data As New ExternalCommandData With {.Application = New UIApplication(New Autodesk.Revit.ApplicationServices.Application()) With {.ActiveUIDocument = New UIDocument(Doc)}}
            Return New NextSampleCommand().Execute(data, "", New ElementSet())
        End Using
    End Function

    Private Shared Function Controls(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(Controls(x)))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        IO.Directory.Delete(Folder, True)
    End Sub
End Class
