' Writes extra type data onto rebar bar types and builds the rebar and foundation elements the
' command places, sharing state through class fields of the partial class. Geometry arrives as
' millimetre values in fields such as ix, iy, iz, ix1 to ix3, iy1 to iy3 and skod1, which a caller
' must set before each CreateRebar call. Each point is divided by _foot_to_mm and shifted by
' dxgipro and dygipro, the same offset CreateColumn uses as the foundation origin. The creating
' functions open no transaction, so one must already be running, while write_arm_dop opens and
' commits its own. The rebarcheck functions map a diameter onto one of four sets of bar-type
' fields.
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Structure
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit


Partial Public Class NextSampleCommand
    Implements IExternalCommand

    ''' <summary>
    ''' For each listed diameter and each of the four series names six, six_, sixs and sixs_, finds
    ''' Rebar elements carrying the built name, takes the type of the first one and writes its Арм
    ''' and Орг type parameters. Because the values go onto the type element, every bar of that type
    ''' shows them. Nothing is written for a name with no match.
    ''' </summary>
    Private Sub write_arm_dop()
        Dim SorF, rmas As String
        Dim namerebbb As String
        Dim i As Short
        Dim rdm As Single
        Dim rcoll As Autodesk.Revit.DB.FilteredElementCollector = New FilteredElementCollector(doc)
        Dim elements As New List(Of Autodesk.Revit.DB.Element)()

        level_count = rcoll.OfClass(GetType(Autodesk.Revit.DB.Structure.RebarBarType)).Count
        Dim rebars_ As List(Of Autodesk.Revit.DB.Element) = rcoll.OfClass(GetType(Autodesk.Revit.DB.Structure.RebarBarType)).ToElements()

        ' All writes share one transaction; if an exception escapes before Commit, disposing it in
        ' the Using block rolls every write back.
        Using tx As New Transaction(doc)
            tx.Start("Допинформация по арматуре в свойства типа")

            For i = 3 To 40
                ' Only these 18 diameters reach the body; any other value of i, such as 9 or 11,
                ' is skipped whole.
                If i = 3 Or i = 4 Or i = 5 Or i = 6 Or i = 7 Or i = 8 Or i = 10 Or i = 12 Or i = 14 Or i = 16 Or i = 18 Or i = 20 Or i = 22 Or i = 25 Or i = 28 Or i = 32 Or i = 36 Or i = 40 Then

                    If level_count >= 1 Then
                        For i_count = 0 To level_count - 1
                        Next i_count
                    End If

                    For j = 1 To 4
                        If j = 1 Then rmas = six
                        If j = 2 Then rmas = six_
                        If j = 3 Then rmas = sixs
                        If j = 4 Then rmas = sixs_
                        ' The name of the bar type that Execute made for this diameter and series.
                        namerebbb = Format(i, "0") & "-" & rmas
                        ' The match is by element name over every Rebar in the document, so this
                        ' collector runs once for each of the 72 diameter and series pairs.
                        Dim rebars As List(Of Rebar) = New FilteredElementCollector(doc).OfClass(GetType(Rebar)).Cast(Of Rebar)().Where(Function(r) r.Name = namerebbb).ToList()

                        If rebars.Count > 0 Then

                            ' Each parameter is looked up again on the bar's type and written only
                            ' when found, so a type lacking that parameter is left as it is.
                            If rebars(0).Document.GetElement(rebars(0).GetTypeId()).LookupParameter("Арм.Наименование") IsNot Nothing Then
                                ' SorF adds the suffix С to the A500 and A400 names when CheckBox3
                                ' is ticked; the A240 name never gets it. For i = 12, a series
                                ' containing A500 and a ticked box give 12-А500С.
                                If dllForm.CheckBox3.Checked = True Then
                                    SorF = "С"
                                Else
                                    SorF = ""
                                End If

                                ' Each class test accepts the class letter spelled either Latin A
                                ' or Cyrillic А, while the name written always uses the Cyrillic
                                ' letter.
                                If InStr(rmas, "A500") > 0 Or (InStr(rmas, "А500")) > 0 Then
                                    rebars(0).Document.GetElement(rebars(0).GetTypeId()).LookupParameter("Арм.Наименование").Set(Format(i, "0") & "-А500" & SorF)
                                End If
                                If InStr(rmas, "A400") > 0 Or (InStr(rmas, "А400")) > 0 Then
                                    rebars(0).Document.GetElement(rebars(0).GetTypeId()).LookupParameter("Арм.Наименование").Set(Format(i, "0") & "-А400" & SorF)
                                End If

                                If InStr(rmas, "A240") > 0 Or (InStr(rmas, "А240")) > 0 Then
                                    rebars(0).Document.GetElement(rebars(0).GetTypeId()).LookupParameter("Арм.Наименование").Set(Format(i, "0") & "-А240")
                                End If
                            End If

                            If rebars(0).Document.GetElement(rebars(0).GetTypeId()).LookupParameter("Арм.Обозначение") IsNot Nothing Then
                                ' The same designation is written for every class and diameter.
                                rebars(0).Document.GetElement(rebars(0).GetTypeId()).LookupParameter("Арм.Обозначение").Set("ГОСТ 34028-2016")
                            End If

                            If rebars(0).Document.GetElement(rebars(0).GetTypeId()).LookupParameter("Арм.МассаПогМетра") IsNot Nothing Then

                                ' rdm starts at 0, so diameters 3, 4 and 5, which have no entry
                                ' below, fail the rdm > 0 test and keep whatever value the
                                ' parameter already holds.
                                rdm = 0

                                If i = 6 Then rdm = 0.222
                                If i = 7 Then rdm = 0.302
                                If i = 8 Then rdm = 0.395
                                If i = 9 Then rdm = 0.499
                                If i = 10 Then rdm = 0.617
                                If i = 12 Then rdm = 0.888
                                If i = 14 Then rdm = 1.208
                                If i = 16 Then rdm = 1.578
                                If i = 18 Then rdm = 1.998
                                If i = 20 Then rdm = 2.466
                                If i = 22 Then rdm = 2.984
                                If i = 25 Then rdm = 3.853
                                If i = 28 Then rdm = 4.834
                                If i = 32 Then rdm = 6.313
                                If i = 36 Then rdm = 7.99
                                If i = 40 Then rdm = 9.865

                                ' Dividing by 3.28084, the feet in a metre, rescales the per-metre
                                ' figure to Revit's internal foot; for i = 10, 0.617 / 3.28084 is
                                ' about 0.188.
                                rdm = rdm / 3.28084
                                If rdm > 0 Then rebars(0).Document.GetElement(rebars(0).GetTypeId()).LookupParameter("Арм.МассаПогМетра").Set(rdm)
                            End If

                            ' A fixed numeric code is written per class, picked by the same
                            ' two-spelling tests used for the name.
                            If rebars(0).Document.GetElement(rebars(0).GetTypeId()).LookupParameter("Арм.КлассЧисло") IsNot Nothing Then
                                If InStr(rmas, "A500") > 0 Or (InStr(rmas, "А500")) > 0 Then
                                    rebars(0).Document.GetElement(rebars(0).GetTypeId()).LookupParameter("Арм.КлассЧисло").Set(34028105003.0)
                                End If
                                If InStr(rmas, "A400") > 0 Or (InStr(rmas, "А400")) > 0 Then
                                    rebars(0).Document.GetElement(rebars(0).GetTypeId()).LookupParameter("Арм.КлассЧисло").Set(34028104000.0)
                                End If

                                If InStr(rmas, "A240") > 0 Or (InStr(rmas, "А240")) > 0 Then
                                    rebars(0).Document.GetElement(rebars(0).GetTypeId()).LookupParameter("Арм.КлассЧисло").Set(34028102400.0)
                                End If

                            End If

                            ' These last three parameters get the same fixed integers on every
                            ' matched bar type.
                            If rebars(0).Document.GetElement(rebars(0).GetTypeId()).LookupParameter("Арм.ПогМетрыВкл") IsNot Nothing Then
                                rebars(0).Document.GetElement(rebars(0).GetTypeId()).LookupParameter("Арм.ПогМетрыВкл").Set(0)
                            End If

                            If rebars(0).Document.GetElement(rebars(0).GetTypeId()).LookupParameter("Арм.ВыполненаСемейством") IsNot Nothing Then
                                rebars(0).Document.GetElement(rebars(0).GetTypeId()).LookupParameter("Арм.ВыполненаСемейством").Set(0)
                            End If

                            If rebars(0).Document.GetElement(rebars(0).GetTypeId()).LookupParameter("Орг.ИзделиеТипПодсчета") IsNot Nothing Then
                                rebars(0).Document.GetElement(rebars(0).GetTypeId()).LookupParameter("Орг.ИзделиеТипПодсчета").Set(1)
                            End If
                        End If
                    Next j
                End If
            Next i
            ' Commit runs once after all 72 pairs, so every change lands together.
            tx.Commit()
        End Using
    End Sub
    ''***************************************************************************************************8
    Private Function rebarcheck(ByVal idg As Short) As Autodesk.Revit.DB.Structure.RebarBarType

        ' Returns the stored field from the rebarType set for diameter idg; any diameter outside
        ' the 18 listed, such as 9, falls through to Nothing, which a caller must test before use.
        If idg = 3 Then rebarcheck = rebarType3 : Exit Function
        If idg = 4 Then rebarcheck = rebarType4 : Exit Function
        If idg = 5 Then rebarcheck = rebarType5 : Exit Function
        If idg = 6 Then rebarcheck = rebarType6 : Exit Function
        If idg = 7 Then rebarcheck = rebarType7 : Exit Function
        If idg = 8 Then rebarcheck = rebarType8 : Exit Function
        If idg = 10 Then rebarcheck = rebarType10 : Exit Function
        If idg = 12 Then rebarcheck = rebarType12 : Exit Function
        If idg = 14 Then rebarcheck = rebarType14 : Exit Function
        If idg = 16 Then rebarcheck = rebarType16 : Exit Function
        If idg = 18 Then rebarcheck = rebarType18 : Exit Function
        If idg = 20 Then rebarcheck = rebarType20 : Exit Function
        If idg = 22 Then rebarcheck = rebarType22 : Exit Function
        If idg = 25 Then rebarcheck = rebarType25 : Exit Function
        If idg = 28 Then rebarcheck = rebarType28 : Exit Function
        If idg = 32 Then rebarcheck = rebarType32 : Exit Function
        If idg = 36 Then rebarcheck = rebarType36 : Exit Function
        If idg = 40 Then rebarcheck = rebarType40 : Exit Function

        rebarcheck = Nothing
    End Function
    ''' <summary>
    ''' Same mapping over the rebarType_ fields, with the same 18 diameters and Nothing for any
    ''' other.
    ''' </summary>
    Private Function rebarcheck_(ByVal idg As Short) As Autodesk.Revit.DB.Structure.RebarBarType

        If idg = 3 Then rebarcheck_ = rebarType_3 : Exit Function
        If idg = 4 Then rebarcheck_ = rebarType_4 : Exit Function
        If idg = 5 Then rebarcheck_ = rebarType_5 : Exit Function
        If idg = 6 Then rebarcheck_ = rebarType_6 : Exit Function
        If idg = 7 Then rebarcheck_ = rebarType_7 : Exit Function
        If idg = 8 Then rebarcheck_ = rebarType_8 : Exit Function
        If idg = 10 Then rebarcheck_ = rebarType_10 : Exit Function
        If idg = 12 Then rebarcheck_ = rebarType_12 : Exit Function
        If idg = 14 Then rebarcheck_ = rebarType_14 : Exit Function
        If idg = 16 Then rebarcheck_ = rebarType_16 : Exit Function
        If idg = 18 Then rebarcheck_ = rebarType_18 : Exit Function
        If idg = 20 Then rebarcheck_ = rebarType_20 : Exit Function
        If idg = 22 Then rebarcheck_ = rebarType_22 : Exit Function
        If idg = 25 Then rebarcheck_ = rebarType_25 : Exit Function
        If idg = 28 Then rebarcheck_ = rebarType_28 : Exit Function
        If idg = 32 Then rebarcheck_ = rebarType_32 : Exit Function
        If idg = 36 Then rebarcheck_ = rebarType_36 : Exit Function
        If idg = 40 Then rebarcheck_ = rebarType_40 : Exit Function

        rebarcheck_ = Nothing
    End Function

    ''' <summary>
    ''' Same mapping over the rebarTypes fields, returning Nothing for a diameter not listed.
    ''' </summary>
    Private Function rebarchecks(ByVal idg As Short) As Autodesk.Revit.DB.Structure.RebarBarType

        If idg = 3 Then rebarchecks = rebarTypes3 : Exit Function
        If idg = 4 Then rebarchecks = rebarTypes4 : Exit Function
        If idg = 5 Then rebarchecks = rebarTypes5 : Exit Function
        If idg = 6 Then rebarchecks = rebarTypes6 : Exit Function
        If idg = 7 Then rebarchecks = rebarTypes7 : Exit Function
        If idg = 8 Then rebarchecks = rebarTypes8 : Exit Function
        If idg = 10 Then rebarchecks = rebarTypes10 : Exit Function
        If idg = 12 Then rebarchecks = rebarTypes12 : Exit Function
        If idg = 14 Then rebarchecks = rebarTypes14 : Exit Function
        If idg = 16 Then rebarchecks = rebarTypes16 : Exit Function
        If idg = 18 Then rebarchecks = rebarTypes18 : Exit Function
        If idg = 20 Then rebarchecks = rebarTypes20 : Exit Function
        If idg = 22 Then rebarchecks = rebarTypes22 : Exit Function
        If idg = 25 Then rebarchecks = rebarTypes25 : Exit Function
        If idg = 28 Then rebarchecks = rebarTypes28 : Exit Function
        If idg = 32 Then rebarchecks = rebarTypes32 : Exit Function
        If idg = 36 Then rebarchecks = rebarTypes36 : Exit Function
        If idg = 40 Then rebarchecks = rebarTypes40 : Exit Function

        rebarchecks = Nothing
    End Function
    ''' <summary>
    ''' Same mapping over the rebarTypes_ fields, returning Nothing for a diameter not listed.
    ''' </summary>
    Private Function rebarchecks_(ByVal idg As Short) As Autodesk.Revit.DB.Structure.RebarBarType

        If idg = 3 Then rebarchecks_ = rebarTypes_3 : Exit Function
        If idg = 4 Then rebarchecks_ = rebarTypes_4 : Exit Function
        If idg = 5 Then rebarchecks_ = rebarTypes_5 : Exit Function
        If idg = 6 Then rebarchecks_ = rebarTypes_6 : Exit Function
        If idg = 7 Then rebarchecks_ = rebarTypes_7 : Exit Function
        If idg = 8 Then rebarchecks_ = rebarTypes_8 : Exit Function
        If idg = 10 Then rebarchecks_ = rebarTypes_10 : Exit Function
        If idg = 12 Then rebarchecks_ = rebarTypes_12 : Exit Function
        If idg = 14 Then rebarchecks_ = rebarTypes_14 : Exit Function
        If idg = 16 Then rebarchecks_ = rebarTypes_16 : Exit Function
        If idg = 18 Then rebarchecks_ = rebarTypes_18 : Exit Function
        If idg = 20 Then rebarchecks_ = rebarTypes_20 : Exit Function
        If idg = 22 Then rebarchecks_ = rebarTypes_22 : Exit Function
        If idg = 25 Then rebarchecks_ = rebarTypes_25 : Exit Function
        If idg = 28 Then rebarchecks_ = rebarTypes_28 : Exit Function
        If idg = 32 Then rebarchecks_ = rebarTypes_32 : Exit Function
        If idg = 36 Then rebarchecks_ = rebarTypes_36 : Exit Function
        If idg = 40 Then rebarchecks_ = rebarTypes_40 : Exit Function

        rebarchecks_ = Nothing
    End Function
    '*******************************************************************************************************
    Private Function CreateRebar5(ByVal document As Document, ByVal host As FamilyInstance, ByVal barType As [Structure].RebarBarType, ByVal rShape As [Structure].RebarShape, ByVal height As Double, ByVal circleHeight As Double, ByVal diameter As Double, ByVal izx As Integer, ByVal izy As Integer, ByVal izz As Integer) As [Structure].Rebar

        ' izx and izy arrive in millimetres and move back by half of (600 - diameter), diameter
        ' also in millimetres; for diameter 400 and izx 1000 that gives 1000 - 100 = 900. CType
        ' rounds to a whole number, and as the arguments are ByVal the caller's values stay
        ' unchanged.
        izx = CType(izx - (600 - diameter) / 2, Integer)
        izy = CType(izy - (600 - diameter) / 2, Integer)
        ' From here diameter is in feet, as the radius written below needs.
        diameter = diameter / _foot_to_mm

        Dim position As XYZ
        position = New XYZ(izx / _foot_to_mm + dxgipro, izy / _foot_to_mm + dygipro, izz / _foot_to_mm)


        ' The bar takes the given shape at position with its local axes on model X and Y; height
        ' and circleHeight are written unchanged, so they must already be in feet.
        Dim newRebar As [Structure].Rebar = [Structure].Rebar.CreateFromRebarShape(document, rShape, barType, host, position, XYZ.BasisX, XYZ.BasisY)

        newRebar.Parameter(BuiltInParameter.REBAR_SHAPE_PARAM_H).Set(height)
        newRebar.Parameter(BuiltInParameter.REBAR_SHAPE_PARAM_R).Set(circleHeight)

        ' The parameter found by this GUID gets half the converted diameter, a radius in feet.
        newRebar.Parameter(New System.Guid("451BAA80-7503-48d3-8c39-ff293fe0bad9")).Set(diameter / 2)

        Return newRebar
    End Function
    '**********************************************************************************************************************
    Private Function GetCircle(ByVal origin As XYZ, ByVal radius As Double, ByVal dh As Double) As IList(Of Curve)
        ' Builds nearly one turn of a descending helix from straight chords: dTheta is π / 33 and
        ' the loop makes 65 chords, covering 65π/33, one chord short of a full circle, while the
        ' last point drops 65 × dy = dh. With dh = 0.1 ft each chord drops about 0.00154 ft. The
        ' first point sits at angle 0, origin + (radius, 0, 0).
        Dim numSegments As Integer = 32
        Dim lines As IList(Of Curve) = New List(Of Curve)()
        Dim dTheta As Double = Math.PI / (numSegments + 1)
        Dim dy As Double = dh / (2 * numSegments + 1)
        For i As Integer = 0 To numSegments * 2
            Dim x As Double = radius * Math.Cos(dTheta * i)
            Dim y As Double = radius * Math.Sin(dTheta * i)
            Dim x_next As Double = radius * Math.Cos(dTheta * (i + 1))
            Dim y_next As Double = radius * Math.Sin(dTheta * (i + 1))
            ' Both ends of a chord use the same dy step, so each chord starts where the previous
            ' one ended and the list stays contiguous, as CurveLoop.Create needs.
            lines.Add(Line.CreateBound(origin + New XYZ(x, y, -i * dy), origin + New XYZ(x_next, y_next, -(i + 1) * dy)))
        Next
        Return lines
    End Function
    '*************************************************************************************************************
    Private Function CreateRebar4(ByVal document As Document, ByVal host As FamilyInstance, ByVal barType As [Structure].RebarBarType, ByVal circleCount As Integer, ByVal circleHeight As Double, ByVal diameter As Double, ByVal izx As Integer, ByVal izy As Integer, ByVal izz As Integer) As [Structure].Rebar
        ' Builds a free-form spiral as three curve loops: three tight turns each dropping the bar
        ' diameter, circleCount turns each dropping circleHeight, then three tight turns again.
        ' diameter and circleHeight are used directly as feet here, unlike CreateRebar5, while
        ' izx, izy and izz are millimetres.
        Dim position As XYZ = New XYZ(izx / _foot_to_mm + dxgipro, izy / _foot_to_mm + dygipro, izz / _foot_to_mm)
        Dim loops As List(Of Curve)
        Dim lines As List(Of Curve) = New List(Of Curve)()
        Dim pnt As XYZ = Nothing

        Dim Rpnt As XYZ
        Dim curveLoops As IList(Of CurveLoop) = New List(Of CurveLoop)()
        Dim validationResult As [Structure].RebarFreeFormValidationResult

        ' With BarDiameter 0.033 ft, circleCount 10 and circleHeight 0.33 ft the spiral falls 6 ×
        ' 0.033 + 10 × 0.33, about 3.5 ft.
        For j As Integer = 0 To 2
            loops = GetCircle(position, diameter / 2, barType.BarDiameter)
            ' pnt holds the end of the previous turn; a line joins it to the next turn's start at
            ' angle 0, closing the chord GetCircle leaves open. Both points sit at the same height
            ' because position dropped by exactly the dh just used.
            If pnt IsNot Nothing Then
                Rpnt = loops.First().GetEndPoint(0)
                lines.Add(Line.CreateBound(pnt, Rpnt))
            End If
            lines.AddRange(loops)
            pnt = loops.LastOrDefault().GetEndPoint(1)
            position += New XYZ(0, 0, -barType.BarDiameter)
        Next
        ' lines is cleared after each loop is made but pnt is kept, so the middle and bottom loops
        ' each begin with a connector from where the previous loop ended.
        curveLoops.Add(CurveLoop.Create(lines))
        lines.Clear()

        For j As Integer = 0 To circleCount - 1
            loops = GetCircle(position, diameter / 2, circleHeight)
            If pnt IsNot Nothing Then
                Rpnt = loops.First().GetEndPoint(0)
                lines.Add(Line.CreateBound(pnt, Rpnt))
            End If
            lines.AddRange(loops)
            pnt = loops.LastOrDefault().GetEndPoint(1)
            position += New XYZ(0, 0, -circleHeight)
        Next
        curveLoops.Add(CurveLoop.Create(lines))
        lines.Clear()
        For j As Integer = 0 To 2
            loops = GetCircle(position, diameter / 2, barType.BarDiameter)
            If pnt IsNot Nothing Then
                Rpnt = loops.First().GetEndPoint(0)
                lines.Add(Line.CreateBound(pnt, Rpnt))
            End If
            lines.AddRange(loops)
            pnt = loops.LastOrDefault().GetEndPoint(1)
            position += New XYZ(0, 0, -barType.BarDiameter)
        Next
        curveLoops.Add(CurveLoop.Create(lines))
        ' The three loops form one bar; validationResult receives the outcome of the free-form
        ' check.
        Return [Structure].Rebar.CreateFreeForm(document, barType, host, curveLoops, validationResult)
    End Function
    '****************************************************************************************************
    Private Function CreateRebar3(ByVal document As Document, ByVal host As FamilyInstance, ByVal barType As [Structure].RebarBarType, ByVal hookType As [Structure].RebarHookType) As [Structure].Rebar

        ' A straight bar from the class fields, whose axis skod1 picks: codes 2 and 3 run along X
        ' from ix to iy1 at (iy, iz); codes 1 and 4 run along Y from iy to iy1 at (ix, iz); the
        ' others (5, 6, 7, 600) stand upright at (ix, iy) from iz to iy1. So a mesh lays its 1 bars
        ' (along Y) under its 2 bars (along X), as the round plate does. norm is the direction that
        ' SetLayoutAsFixedNumber spreads the set along: across a horizontal bar, and along X for
        ' code 5 or along Y for code 6 for an upright one.
        Dim pnt11 As XYZ = New XYZ(ix / _foot_to_mm + dxgipro, iy / _foot_to_mm + dygipro, iz / _foot_to_mm)
        Dim pnt12 As XYZ
        Dim norm As XYZ
        If skod1 = "2" Or skod1 = "3" Then
            pnt12 = New XYZ(iy1 / _foot_to_mm + dxgipro, iy / _foot_to_mm + dygipro, iz / _foot_to_mm)
            norm = New XYZ(0, 1, 0)
        ElseIf skod1 = "1" Or skod1 = "4" Then
            pnt12 = New XYZ(ix / _foot_to_mm + dxgipro, iy1 / _foot_to_mm + dygipro, iz / _foot_to_mm)
            norm = New XYZ(1, 0, 0)
        Else
            pnt12 = New XYZ(ix / _foot_to_mm + dxgipro, iy / _foot_to_mm + dygipro, iy1 / _foot_to_mm)
            norm = If(skod1 = "6", New XYZ(0, 1, 0), New XYZ(1, 0, 0))
        End If

        Dim curves As IList(Of Curve) = New List(Of Curve)()
        curves.Add(Line.CreateBound(pnt11, pnt12))

        ' The same hook type goes on both ends, oriented Left at the start and Right at the end;
        ' the two True flags let Revit reuse a matching shape or create a new one.
        Return [Structure].Rebar.CreateFromCurves(document, [Structure].RebarStyle.Standard, barType, hookType, hookType, host, norm, curves, [Structure].RebarHookOrientation.Left, [Structure].RebarHookOrientation.Right, True, True)

    End Function

    Private Function CreateRebar13(ByVal document As Document, ByVal host As FamilyInstance, ByVal barType As [Structure].RebarBarType, ByVal hookType As [Structure].RebarHookType) As [Structure].Rebar

        ' A straight bar in plan from (ix, iy) to (ix1, iy1) at height iz. With norm on Z the bar
        ' may point in any plan direction, unlike CreateRebar3, whose norm is tied to the axis
        ' skod1 picks.
        Dim pnt11 As XYZ = New XYZ(ix / _foot_to_mm + dxgipro, iy / _foot_to_mm + dygipro, iz / _foot_to_mm)

        Dim norm As XYZ = New XYZ(0, 0, 1)

        Dim pnt12 As XYZ = New XYZ(ix1 / _foot_to_mm + dxgipro, iy1 / _foot_to_mm + dygipro, iz / _foot_to_mm)

        Dim line1 As Line = Line.CreateBound(pnt11, pnt12)
        Dim curves As IList(Of Curve) = New List(Of Curve)()

        curves.Add(line1)

        Return [Structure].Rebar.CreateFromCurves(document, [Structure].RebarStyle.Standard, barType, hookType, hookType, host, norm, curves, [Structure].RebarHookOrientation.Left, [Structure].RebarHookOrientation.Right, True, True)

    End Function

    Private Function CreateRebar8(ByVal document As Document, ByVal host As FamilyInstance, ByVal barType As [Structure].RebarBarType, ByVal hookType As [Structure].RebarHookType) As [Structure].Rebar

        ' A closed four-sided outline in plan at height iz: pnt20 repeats pnt11, so the fourth
        ' line returns to the start. Adjacent corners must differ, or Line.CreateBound throws for
        ' a zero-length side.
        Dim pnt11 As XYZ = New XYZ(ix / _foot_to_mm + dxgipro, iy / _foot_to_mm + dygipro, iz / _foot_to_mm)
        Dim norm As XYZ = New XYZ(0, 0, 1)
        Dim pnt12 As XYZ = New XYZ(ix1 / _foot_to_mm + dxgipro, iy1 / _foot_to_mm + dygipro, iz / _foot_to_mm)
        Dim pnt13 As XYZ = New XYZ(ix2 / _foot_to_mm + dxgipro, iy2 / _foot_to_mm + dygipro, iz / _foot_to_mm)
        Dim pnt14 As XYZ = New XYZ(ix3 / _foot_to_mm + dxgipro, iy3 / _foot_to_mm + dygipro, iz / _foot_to_mm)

        Dim pnt20 As XYZ = New XYZ(ix / _foot_to_mm + dxgipro, iy / _foot_to_mm + dygipro, iz / _foot_to_mm)

        Dim line1 As Line = Line.CreateBound(pnt11, pnt12)
        Dim line2 As Line = Line.CreateBound(pnt12, pnt13)
        Dim line3 As Line = Line.CreateBound(pnt13, pnt14)
        Dim line4 As Line = Line.CreateBound(pnt14, pnt20)
        Dim curves As IList(Of Curve) = New List(Of Curve)()

        curves.Add(line1)
        curves.Add(line2)
        curves.Add(line3)
        curves.Add(line4)

        ' Both hooks are oriented Left here, unlike the straight bars.
        Return [Structure].Rebar.CreateFromCurves(document, [Structure].RebarStyle.Standard, barType, hookType, hookType, host, norm, curves, [Structure].RebarHookOrientation.Left, [Structure].RebarHookOrientation.Left, True, True)

    End Function

    Private Function CreateRebar9(ByVal document As Document, ByVal host As FamilyInstance, ByVal barType As [Structure].RebarBarType, ByVal hookType As [Structure].RebarHookType) As [Structure].Rebar

        ' An open two-leg bar in plan through (ix, iy), (ix1, iy1) and (ix2, iy2) at height iz,
        ' the first three corners CreateRebar8 also uses.
        Dim pnt11 As XYZ = New XYZ(ix / _foot_to_mm + dxgipro, iy / _foot_to_mm + dygipro, iz / _foot_to_mm)
        Dim norm As XYZ = New XYZ(0, 0, 1)
        Dim pnt12 As XYZ = New XYZ(ix1 / _foot_to_mm + dxgipro, iy1 / _foot_to_mm + dygipro, iz / _foot_to_mm)
        Dim pnt13 As XYZ = New XYZ(ix2 / _foot_to_mm + dxgipro, iy2 / _foot_to_mm + dygipro, iz / _foot_to_mm)

        Dim line1 As Line = Line.CreateBound(pnt11, pnt12)
        Dim line2 As Line = Line.CreateBound(pnt12, pnt13)

        Dim curves As IList(Of Curve) = New List(Of Curve)()

        curves.Add(line1)
        curves.Add(line2)


        Return [Structure].Rebar.CreateFromCurves(document, [Structure].RebarStyle.Standard, barType, hookType, hookType, host, norm, curves, [Structure].RebarHookOrientation.Left, [Structure].RebarHookOrientation.Left, True, True)

    End Function

    Private Function CreateColumn(ByVal document As Document) As FamilyInstance
        ' Places the foundation type named srsm, a hyphen and imarka as a whole number, so X and 3
        ' give X-3, on level1 as a footing. If no type has that name it returns Nothing and places
        ' nothing, so callers must check the result.
        Dim collector As FilteredElementCollector = New FilteredElementCollector(document)
        collector.OfClass(GetType(FamilySymbol)).OfCategory(BuiltInCategory.OST_StructuralFoundation)
        Dim symbol As FamilySymbol = TryCast(collector.FirstOrDefault(Function(el) el.Name = srsm & "-" & Format(imarka, "0")), FamilySymbol)

        Dim instance As FamilyInstance = Nothing
        If symbol IsNot Nothing Then
            ' A type must be active before NewFamilyInstance can place it.
            symbol.Activate()
            ' This origin is the same offset every CreateRebar function adds, so bar coordinates
            ' measured from the foundation origin land on this instance.
            Dim origin As XYZ = New XYZ(dxgipro, dygipro, 0)
            instance = document.Create.NewFamilyInstance(origin, symbol, level1, [Structure].StructuralType.Footing)
        End If
        Return instance
    End Function
End Class
