Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Structure
Imports Autodesk.Revit.UI

' The host's part of Revit for 001_SymeZa, on the Revit stand-in: it makes a project with levels,
' materials and the bar type parameters, runs NextSampleCommand as Revit runs an external command,
' and prints what the project holds afterwards. Argument: the number of levels (2 when left out).
' The sample files are in data/ beside the program: foundations.rtr, soil.rtr and the families.
Module Program
    ''' <summary>
    ''' Revit keeps lengths in feet, so every length made or printed here passes through 304.8 mm
    ''' per foot; a level at 3000 mm is stored as 3000 / 304.8 ≈ 9.843 ft.
    ''' </summary>
    Const FootToMm As Double = 304.8

    ''' <summary>
    ''' The command's file dialog and import windows are Windows Forms, which need the main thread
    ''' to be single-threaded apartment.
    ''' </summary>
    <STAThread>
    Sub Main(args As String())
        Dim doc As New Document()
        ' Levels and materials can only be created while a transaction is started, and they stay
        ' in the project only once it is committed.
        Using t As New Transaction(doc, "Проект")
            t.Start()
            ' Level i is placed at i * 3000 mm, so the default 2 gives levels at 0 and 3000 mm. An
            ' argument of 0 leaves the loop empty and the project without levels. A non-numeric
            ' argument makes CInt throw before anything is made.
            For i = 0 To If(args.Length > 0, CInt(args(0)), 2) - 1
                Level.Create(doc, i * 3000 / FootToMm)
            Next
            ' The soil import offers project materials for each layer to pick from, so these names
            ' have to exist before Execute runs.
            For Each m In {"Бетон B15", "Глина", "Песок", "Суглинок"}
                Material.Create(doc, m)
            Next
            t.Commit()
        End Using
        ' These parameters are bound to bar types outside the transaction, as the test host also
        ' does. The command fills them on the bar types it makes, and Print reads two of them
        ' back.
        For Each p In {"Арм.Наименование", "Арм.Обозначение", "Арм.МассаПогМетра", "Арм.КлассЧисло", "Арм.ПогМетрыВкл", "Арм.ВыполненаСемейством", "Орг.ИзделиеТипПодсчета"}
            doc.AddProjectParameter(p, GetType(RebarBarType))
        Next

        ' This builds the chain that Revit hands an external command: ExternalCommandData, then
        ' UIApplication, then the active UIDocument, then this document.
        Dim data As New ExternalCommandData With {.Application = New UIApplication(New Autodesk.Revit.ApplicationServices.Application()) With {.ActiveUIDocument = New UIDocument(doc)}}
        ' Nothing here answers the command's windows, so Execute runs only as far as a user at the
        ' screen takes it. The empty message and element set mean that nothing is preselected.
        Dim result = New SymeZa.NextSampleCommand().Execute(data, "", New ElementSet())
        Console.WriteLine("Execute: " & result.ToString())
        Print(doc)
    End Sub

    ''' <summary>
    ''' The collector is filtered by class and copied into a list, so the document can change while
    ''' the list is used.
    ''' </summary>
    Private Function All(Of T As Element)(doc As Document) As List(Of T)
        Return New FilteredElementCollector(doc).OfClass(GetType(T)).Cast(Of T)().ToList()
    End Function

    ''' <summary>
    ''' Rounds to whole millimetres: a point at (1, 0, 9.843) ft prints as (305, 0, 3000).
    ''' </summary>
    Private Function Mm(p As XYZ) As String
        Return String.Format("({0:0}, {1:0}, {2:0})", p.X * FootToMm, p.Y * FootToMm, p.Z * FootToMm)
    End Function

    Private Sub Print(doc As Document)
        For Each l In All(Of Level)(doc)
            Console.WriteLine("Уровень: {0}, {1:0} мм", l.Name, l.Elevation * FootToMm)
        Next
        For Each m In All(Of Material)(doc)
            Console.WriteLine("Материал: {0}, цвет {1} {2} {3}", m.Name, m.Color.Red, m.Color.Green, m.Color.Blue)
        Next
        For Each f In All(Of Family)(doc)
            ' A family's types are found as the elements that depend on it and are of class
            ' ElementType.
            Console.WriteLine("Семейство: {0}; типы: {1}", f.Name, String.Join(", ", f.GetDependentElements(New ElementClassFilter(GetType(ElementType))).Select(Function(id) doc.GetElement(id).Name)))
        Next
        For Each fi In All(Of FamilyInstance)(doc)
            ' GetElement gives Nothing for an instance without a level, and the output line then
            ' simply leaves the level out.
            Dim level = doc.GetElement(fi.LevelId)
            Dim material = doc.GetElement(fi.Parameter(BuiltInParameter.MATERIAL_ID_PARAM).AsElementId())
            ' Rotation is in radians, so π / 2 prints as 90°.
            Console.WriteLine("Экземпляр: {0} в {1}, поворот {2:0}°{3}{4}{5}", fi.Name, Mm(fi.Location.Point), fi.Location.Rotation * 180 / Math.PI,
                              If(fi.Mirrored, ", зеркально", ""), If(level Is Nothing, "", ", уровень " & level.Name), If(material Is Nothing, "", ", материал " & material.Name))
            For Each p In {"ПодливкаОбъем,м3", "ФундаментОбъем,м3", "ФундаментМатериал", "ПодготовкаОбъем,м3", "ПодготовкаМатериал", "БуронабивнаяСваяОбъем,м3", "БуронабивнаяСваяМатериал", "X2", "Y2", "Верх1", "Низ1"}
                Dim v = fi.LookupParameter(p)
                ' Only parameters that exist and hold a value are printed. AsString gives Nothing
                ' for a number parameter, which then prints as a number: names containing м3 go
                ' from cubic feet to cubic metres (10 ft³ → 0.283), and the rest from feet to
                ' millimetres.
                If v IsNot Nothing AndAlso v.HasValue Then Console.WriteLine("    {0} = {1}", p, If(v.AsString(), (v.AsDouble() * If(p.Contains("м3"), 0.3048 ^ 3, FootToMm)).ToString("0.###")))
            Next
            ' Bars are matched to their host instance by comparing integer element ids.
            For Each r In All(Of Rebar)(doc).Where(Function(b) b.GetHostId().IntegerValue = fi.Id.IntegerValue)
                ' A bar with a shape prints its shape name and origin. A free-form bar prints the
                ' start of each curve and then the end of the last one, so a single straight bar
                ' shows two points.
                Console.WriteLine("    Арматура {0}: {1} шт. на {2:0} мм, {3}", r.Name, r.NumberOfBarPositions, r.ArrayLength * FootToMm,
                                  If(r.Shape IsNot Nothing, "форма " & r.Shape.Name & " в " & Mm(r.Origin), String.Join(" - ", r.Curves.Select(Function(c) Mm(c.GetEndPoint(0))).Concat({Mm(r.Curves.Last().GetEndPoint(1))}))))
            Next
        Next
        Dim barTypes = All(Of RebarBarType)(doc)
        Console.WriteLine("Типов стержней: {0}", barTypes.Count)
        ' The count includes every bar type, but only those whose Арм.Наименование is set are
        ' listed.
        For Each b In barTypes.Where(Function(t) t.LookupParameter("Арм.Наименование").AsString() IsNot Nothing)
            ' Multiplying by 3.28084 feet per metre turns a per-foot mass into kg per metre: 0.2
            ' kg/ft prints as 0.656 kg/m.
            Console.WriteLine("    {0}: {1}, {2:0.000} кг/м", b.Name, b.LookupParameter("Арм.Наименование").AsString(), b.LookupParameter("Арм.МассаПогМетра").AsDouble() * 3.28084)
        Next
        For Each h In All(Of RebarHookType)(doc)
            Console.WriteLine("Тип отгиба: " & h.Name)
        Next
    End Sub
End Module
