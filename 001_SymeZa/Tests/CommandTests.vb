Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Structure
Imports Autodesk.Revit.UI
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class CommandTests
    ' Two foundations: Ф1 on a 400 x 300 mm pile, with meshes, upright bars and loops; Ф2 on a round
    ' pile, with a round podk, pile bars (code 600) and hooked bars (13), mirrored in X and turned by
    ' 90°. Ф1's loops (18 mm) and Ф2's hooked bars (8 mm) are of one series.
    Const Foundations As String = "A500,A240,A500,A240
2
Ф1,fund,B15,B15,B7.5,B25,B7.5,0,0,0,N,0
sv,1,-200,-150,-3000,400,300,3100
podg,1,-1100,-1100,-100,2200,2200,100
pl1,1,-1000,-1000,0,2000,2000,400
podk,1,-300,-300,400,600,600,800
arm,1,12,11,2000,-950,-950,50,950,1900
arm,2,12,11,2000,-950,-950,62,950,1900
arm,2,10,7,1200,-550,-550,350,550,1100
arm,1,10,7,1200,-550,-550,340,550,1100
arm,7,16,-250,-250,50,1150
arm,8,18,200,500,-275,-275,-275,275,275,275,275,-275,1150
next
Ф2,fund,B20 F100 W4,B15,B7.5,B25,B7.5,6000,0,90,X,0
sv,100,6000,0,-3000,600,600,3000
pl1,1,5000,-1000,0,2000,1500,500
podk,100,6000,0,500,800,800,600
arm,600,16,8,600,600,50,6000,0,-2950,400
8,200
arm,13,8,100,100,5050,-950,6950,-950,450
end
"

    <Fact>
    Public Sub FoundationImportPlacesFoundationsWithTheirBarTypesAndRebar()
        Using h As New Host(2)
            Dim rtr = h.WriteRtr("f.rtr", Foundations)
            Dim result = h.Run(rtr,
                Sub(f)
                    Dim z = TryCast(f, zast)
                    If z Is Nothing Then Return
                    z.cmb1.SelectedIndex = 1
                    z.TextBox1.Text = "500"
                    z.TextBox2.Text = "400"
                    z.CheckBox4.Checked = True
                    z.Button1.PerformClick()
                End Sub)

            Assert.Equal(Result.Succeeded, result)
            Dim found = h.All(Of FamilyInstance)()
            Assert.Equal({"Ф1-1", "Ф2-1"}, found.Select(Function(i) i.Name))
            Assert.All(found, Sub(i) Assert.Equal(h.All(Of Level)()(1).Id.IntegerValue, i.LevelId.IntegerValue))
            Assert.Equal(72, h.All(Of RebarBarType)().Count)
            Assert.Equal("12-А500", h.All(Of RebarBarType)().Single(Function(t) t.Name = "12-А500_ZENMETRO_F1").LookupParameter("Арм.Наименование").AsString())
            ' The 8 mm type is named in full, not as a part of the 18 mm type's name made before it.
            Assert.Equal("8-А240", h.All(Of RebarBarType)().Single(Function(t) t.Name = "8-A240_ZENMETRO_F2").LookupParameter("Арм.Наименование").AsString())

            Dim bars = h.All(Of Rebar)()
            Assert.Equal({7, 10}, found.Select(Function(i) bars.Where(Function(b) b.GetHostId().IntegerValue = i.Id.IntegerValue).Count()))
            ' Ф1's lowest bars run along Y, 50 mm above level 2 (3000 mm), moved by the offsets.
            Dim first = bars(0)
            Assert.Equal("12-А500_ZENMETRO_F1", first.Name)
            Assert.Equal(11, first.NumberOfBarPositions)
            Assert.Equal("(-450, -550, 3050) (-450, 1350, 3050)", Host.Mm(first.Curves(0).GetEndPoint(0)) & " " & Host.Mm(first.Curves(0).GetEndPoint(1)))
            ' Ф2 is mirrored about its slab's centre line, offsets included, then turned about its base point.
            Assert.True(found(1).Mirrored)
            Assert.Equal("(6000, 6400, 0)", Host.Mm(found(1).Location.Point))
            ' Underlays, 50 mm thick: a box on Ф1's 600 x 600 podk, a round one on Ф2's 800 mm podk.
            Dim m3 = Math.Pow(0.3048, 3)
            Assert.Equal(0.6 * 0.6 * 0.05, found(0).LookupParameter("ПодливкаОбъем,м3").AsDouble() * m3, 4)
            Assert.Equal(Math.PI / 4 * 0.8 * 0.8 * 0.05, found(1).LookupParameter("ПодливкаОбъем,м3").AsDouble() * m3, 4)
            ' Ф1's concrete: the slab less the 100 mm of its 400 x 300 mm pile that stands in it, and the podk.
            Assert.Equal(2 * 2 * 0.4 - 0.4 * 0.3 * 0.1 + 0.6 * 0.6 * 0.8, found(0).LookupParameter("ФундаментОбъем,м3").AsDouble() * m3, 4)
            Assert.Equal({"Zenmetro-geo_4.rfa", "f.rtr", "torevit.rfa"}, h.Files())
        End Using
    End Sub

    <Fact>
    Public Sub SoilImportMakesTheLayerTypesAndObjects()
        Using h As New Host(0)
            Dim rtr = h.WriteRtr("g.rtr", "G
#Земля;ИГЭ1;0;0;0;-2000;10000;0;0;-2500;10000;10000;0;-3000;0;10000;0;-2200
#Земля;ИГЭ10;0;0;-2000;-6000;10000;0;-2500;-6500;10000;10000;-3000;-7000;0;10000;-2200;-6200
$$kol:        2
$$X:      1000.000
$$Y:      2000.000
$$kol1:00002
ИГЭ1;R150G110B60#
ИГЭ10;R210G190B120#
")
            ' Twice in one add-in session: the second run finds the family and the types made.
            For run = 1 To 2
                Assert.Equal(Result.Succeeded, h.Run(rtr,
                    Sub(f)
                        Dim z = TryCast(f, zast1)
                        If z Is Nothing Then Return
                        z.dgv1.Item(1, 0).Value = "Глина"
                        z.dgv1.Item(1, 1).Value = "Песок"
                        z.RadioButton2.Checked = True
                        z.Button1.PerformClick()
                    End Sub))
                Assert.Equal(4, Module1.list.Count)
            Next

            Assert.Equal({"ИГЭ1_ZENMETRO", "ИГЭ10_ZENMETRO"}, h.All(Of FamilySymbol)().Select(Function(s) s.Name))
            Dim layers = h.All(Of FamilyInstance)()
            Assert.Equal({"ИГЭ1_ZENMETRO", "ИГЭ10_ZENMETRO", "ИГЭ1_ZENMETRO", "ИГЭ10_ZENMETRO"}, layers.Select(Function(l) l.Name))
            Assert.Equal("(-1000, -2000, 0)", Host.Mm(layers(1).Location.Point))
            Assert.Equal(10000, layers(1).LookupParameter("X2").AsDouble() * Host.FootToMm, 0)
            Assert.Equal(-2000, layers(1).LookupParameter("Верх1").AsDouble() * Host.FootToMm, 0)
            ' ИГЭ1's material does not reach ИГЭ10's records.
            Assert.Equal("Песок", h.Doc.GetElement(layers(1).Parameter(BuiltInParameter.MATERIAL_ID_PARAM).AsElementId()).Name)
            Dim clay = h.All(Of Material)().Single(Function(m) m.Name = "Глина").Color
            Assert.Equal({150, 110, 60}, {clay.Red, clay.Green, clay.Blue}.Select(Function(c) CInt(c)))
            Assert.Equal({"Zenmetro-geo_4.rfa", "g.rtr", "torevit.rfa"}, h.Files())
        End Using
    End Sub

    ' The message box is Mono's: its text is in the field msgbox_text.
    <Fact>
    Public Sub NoLevelsGivesTheMessageAndChangesNothing()
        Using h As New Host(0)
            Dim rtr = h.WriteRtr("f.rtr", Foundations)
            Dim message As String = Nothing
            Dim result = h.Run(rtr,
                Sub(f)
                    If f.Text <> "Уровни" Then Return
                    message = CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f))
                    f.Close()
                End Sub)

            Assert.Equal(Result.Succeeded, result)
            Assert.Equal("В проекте не заданы уровни !", message)
            Assert.Empty(h.All(Of RebarBarType)())
            Assert.Equal({"Zenmetro-geo_4.rfa", "f.rtr", "torevit.rfa"}, h.Files())
        End Using
    End Sub
End Class
