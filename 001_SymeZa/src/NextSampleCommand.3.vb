' Imports one foundation item per call from a sequential text file into the Revit project. It
' reads the item's name, concrete grades, base point, rotation and mirror flag, builds a family in
' a template family document, loads it into the project and places an instance, then reads coded
' records that create reinforcement bars in that instance. Every value comes from file number 1
' through Input, so the order of reads is the file's record layout, and any read added or removed
' shifts every later value. The class fields srsm, imarka, skod, skod1, the ix/iy/iz coordinates
' and the vb_ volumes carry state between this method, the CreateFamily1 and CreateRebar helpers,
' and later calls. Afterwards the instance may be mirrored and rotated, its volume and material
' parameters are filled, and the temporary family file is removed.
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.Attributes
Imports System.IO

Partial Public Class NextSampleCommand
    Implements Autodesk.Revit.UI.IExternalCommand



    ''' <summary>
    ''' Expects doc, app and stempdir to be set and file number 1 to be open with its read position
    ''' at the start of an item. The template torevit.rfa is opened fresh on each call and closed on
    ''' every exit path shown. Setting skod to "end" is the signal to stop importing further items.
    ''' </summary>
    Private Sub MakeWork()
        Dim stekst As String = stempdir & "torevit.rfa"
        Dim famdoc As Document = Me.app.OpenDocumentFile(stekst)
        ' This transaction belongs to the family document and wraps only the CreateFamily1 call.
        ' Rebar goes into the project under a separate transaction, tx.
        Dim t As Transaction = New Transaction(famdoc, "RvtCmd_CrExtrusion")
        Dim i, j, k As Short
        Dim s As String
        Dim l As Short
        Dim z As Short
        Dim rad As Integer
        Dim x As Short
        Dim ak As Short
        Dim imarka_t As String
        Dim s_arm As Short
        Dim il_arm As Short
        Dim i_arm As Short
        Dim ddg As Single
        Dim ti As Short

        ' A "next" marker left between items is consumed here, so srsm ends up holding the real
        ' item name. An empty srsm1 means this is the first item, and seeding it sends the marking
        ' logic below into its "same name" branch.
        Input(1, srsm)
        If srsm = "next" Then Input(1, srsm)
        If srsm1 = "" Then
            srsm1 = srsm
        End If

        ' stip selects the kind of structure, for example "fund", "lenta" or "wall". The five
        ' grade strings must be read in exactly this order.
        Input(1, stip)
        Input(1, s_beton_fund)
        Input(1, s_beton_podl)
        Input(1, s_beton_podg)
        Input(1, s_beton_sv)
        Input(1, s_beton_podb)

        ' When CheckBox7 is checked, each grade string has its frost (F) and water (W) suffix
        ' replaced by the form's values. Example: for "B25 F150 W6", the first "F" is at position
        ' 5, so Left(s, 3) gives "B25", dropping the space as well. TextBox7 = 200 and TextBox11 =
        ' 8 then give "B25 F200 W8". A zero or non-numeric box leaves that suffix off. The cut
        ' happens at the first capital F found anywhere in the string, or at the first W if there
        ' is no F.
        If dllForm.CheckBox7.Checked = True Then
            j = InStr(s_beton_fund, "F")
            If j <= 0 Then
                j = InStr(s_beton_fund, "W")
            End If
            If j > 0 Then
                s_beton_fund = Left(s_beton_fund, j - 2)
            End If
            If Val(dllForm.TextBox7.Text) > 0 Then
                s_beton_fund = s_beton_fund & " F" & Format(Val(dllForm.TextBox7.Text), "0")
            End If
            If Val(dllForm.TextBox11.Text) > 0 Then
                s_beton_fund = s_beton_fund & " W" & Format(Val(dllForm.TextBox11.Text), "0")
            End If

            j = InStr(s_beton_sv, "F")
            If j <= 0 Then
                j = InStr(s_beton_sv, "W")
            End If
            If j > 0 Then
                s_beton_sv = Left(s_beton_sv, j - 2)
            End If
            If Val(dllForm.TextBox10.Text) > 0 Then
                s_beton_sv = s_beton_sv & " F" & Format(Val(dllForm.TextBox10.Text), "0")
            End If
            If Val(dllForm.TextBox14.Text) > 0 Then
                s_beton_sv = s_beton_sv & " W" & Format(Val(dllForm.TextBox14.Text), "0")
            End If

            ' The podl grade is rewritten only when CheckBox4 is also checked, and the podg and
            ' podb grades only when CheckBox5 is checked.
            If dllForm.CheckBox4.Checked = True Then
                j = InStr(s_beton_podl, "F")
                If j <= 0 Then
                    j = InStr(s_beton_podl, "W")
                End If
                If j > 0 Then
                    s_beton_podl = Left(s_beton_podl, j - 2)
                End If
                If Val(dllForm.TextBox5.Text) > 0 Then
                    s_beton_podl = s_beton_podl & " F" & Format(Val(dllForm.TextBox5.Text), "0")
                End If
                If Val(dllForm.TextBox6.Text) > 0 Then
                    s_beton_podl = s_beton_podl & " W" & Format(Val(dllForm.TextBox6.Text), "0")
                End If
            End If

            If dllForm.CheckBox5.Checked = True Then
                j = InStr(s_beton_podg, "F")
                If j <= 0 Then
                    j = InStr(s_beton_podg, "W")
                End If
                If j > 0 Then
                    s_beton_podg = Left(s_beton_podg, j - 2)
                End If
                If Val(dllForm.TextBox8.Text) > 0 Then
                    s_beton_podg = s_beton_podg & " F" & Format(Val(dllForm.TextBox8.Text), "0")
                End If
                If Val(dllForm.TextBox12.Text) > 0 Then
                    s_beton_podg = s_beton_podg & " W" & Format(Val(dllForm.TextBox12.Text), "0")
                End If
            End If

            If dllForm.CheckBox5.Checked = True Then
                j = InStr(s_beton_podb, "F")
                If j <= 0 Then
                    j = InStr(s_beton_podb, "W")
                End If
                If j > 0 Then
                    s_beton_podb = Left(s_beton_podb, j - 2)
                End If
                If Val(dllForm.TextBox9.Text) > 0 Then
                    s_beton_podb = s_beton_podb & " F" & Format(Val(dllForm.TextBox9.Text), "0")
                End If
                If Val(dllForm.TextBox13.Text) > 0 Then
                    s_beton_podb = s_beton_podb & " W" & Format(Val(dllForm.TextBox13.Text), "0")
                End If
            End If
        End If

        ' ixbt and iybt are the item's base point. Further down, together with dxgipro and
        ' dygipro, they locate the vertical axis used for rotation.
        Input(1, ixbt)
        Input(1, iybt)
        Input(1, s)
        ' Val takes the leading numeric part of the string, so an empty or non-numeric angle gives
        ' 0 and the rotation step is skipped.
        nug = Val(s)
        s_zerkalo = ""
        If stip = "fund" Then
            ' The mirror flag is present in the file only for "fund" items. Reading it for any
            ' other type would misalign every later value.
            Input(1, s_zerkalo)
        End If

        ' A negative ti skips all reinforcement records and goes straight to committing the placed
        ' instance.
        Input(1, ti)

        ' The percentage is the bar value divided by its maximum. Example: Value 3 with Maximum 12
        ' shows "25%".
        dllForm.ProgressBar1.Value += 1

        ' sname and iname are parallel arrays holding each item name and the last mark number used
        ' for it. i_place remembers the slot of the current name. Example: items "A", "A", "B",
        ' "A" receive marks A-1, A-2, B-1, A-3. The switch back to "A" finds its slot, raises the
        ' counter from 2 to 3, and jumps straight to the display code.
        If srsm1 <> srsm Then
            imarka = 1
            srsm1 = srsm
            For i = 0 To sname.GetUpperBound(0)
                If sname(i) = srsm Then
                    iname(i) = iname(i) + 1
                    imarka = iname(i)
                    i_place = i
                    GoTo 239
                End If
            Next i
            ' Both arrays grow by one together, so an index refers to the same name in both. The
            ' new name starts at mark 1, which was set just above.
            ReDim Preserve sname(sname.GetUpperBound(0) + 1)
            ReDim Preserve iname(iname.GetUpperBound(0) + 1)
            sname(sname.GetUpperBound(0)) = srsm
            iname(iname.GetUpperBound(0)) = imarka
            i_place = sname.GetUpperBound(0)
        Else
            ' When imarka is still 0, this is the very first item, so slot 0 is filled rather than
            ' a new slot appended.
            If imarka = 0 Then
                sname(0) = srsm
                iname(0) = 1
                imarka = 1
            Else
                imarka = imarka + 1
                iname(i_place) = imarka
            End If
        End If


239:
        dllForm.ProgressBar1.Refresh()
        dllForm.Label1.Text = Format(dllForm.ProgressBar1.Value / dllForm.ProgressBar1.Maximum * 100.0, "0") & "%"
        dllForm.Label1.Refresh()

        dllForm.Label2.Text = "Импорт : " & srsm
        dllForm.Label2.Refresh()

        'Удаление старых семейств

        Dim collector2 As FilteredElementCollector = New FilteredElementCollector(doc)
        Dim elem_list2 As List(Of Element) = New List(Of Element)
        collector2 = collector2.OfClass(GetType(FamilySymbol))
        collector2 = collector2.OfCategory(BuiltInCategory.OST_StructuralFoundation)
        ' level_count is reused as the element count for each collector in this method. Every loop
        ' relies on it being refreshed immediately before.
        level_count = collector2.Count()

        If level_count >= 1 Then
            Dim t1 As Transaction = New Transaction(doc, "RvtCmd_CrExtrusion")
            elem_list2 = collector2.OfClass(GetType(FamilySymbol)).OfCategory(BuiltInCategory.OST_StructuralFoundation).ToElements
            Dim fsmbl As FamilySymbol
38:
            For j = 0 To level_count - 1 Step 1
                ' A family type named "name-mark", such as "A-2", that already exists in the
                ' project will clash with the new family. Its whole family is deleted after the
                ' user confirms.
                If elem_list2.Item(j).Name = srsm & "-" & Format(imarka, "0") Then
                    id = MsgBox("В текущем проекте уже есть семейство " & srsm & "-" & Format(imarka, "0") & ". Семейство будет заменено на новое. Продолжить ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Импорт из ZENMETRO")
                    ' MsgBox returns 7 for No. In that case the template is closed without saving
                    ' and skod = "end" stops the import. No project transaction is open at this
                    ' point.
                    If id = 7 Then
                        MsgBox("Процесс импорта остановлен.", MsgBoxStyle.Question, "Revit: импорт из ZENMETRO")
                        skod = "end"
                        famdoc.Close()
                        Exit Sub
                    Else
                        fsmbl = TryCast(elem_list2.Item(j), FamilySymbol)
                        t1.Start()
                        doc.Delete(fsmbl.Family.Id)
                        t1.Commit()
                    End If
                End If
            Next
        End If

        ' The five volume fields are reset before the family is built. The values they hold when
        ' the parameters are filled near the end are the ones written to the instance.
        vb_f = 0
        vb_podg = 0
        vb_podb = 0
        vb_sv = 0
        vb_podl = 0
        t.Start()
        CreateFamily1(famdoc)
        t.Commit()

        ' If deleting an old temporary file fails, for example because it is missing, control goes
        ' to label 9, where Resume Next continues with the following line. On Error GoTo 0 then
        ' turns the handler off again.
        On Error GoTo 9
        System.IO.File.Delete(stempdir & srsm & "-" & Format(imarka, "0") & ".rfa")
        On Error GoTo 0

        imarka_t = stempdir & srsm & "-" & Format(imarka, "0") & ".rfa"
        ' The family is saved under "name-mark.rfa" and then loaded into the project. Later steps
        ' find the placed instance by this same name string.
        famdoc.SaveAs(imarka_t)
        famdoc.LoadFamily(doc)

        ' A single transaction covers placing the instance and creating every rebar from the
        ' records. Every exit from the record loops reaches label 1000, where it is committed.
        Dim tx As Transaction = New Transaction(doc, "RvtCmd_InsertFamily")
        tx.Start()
        Dim column As FamilyInstance = CreateColumn(doc)

        If ti >= 0 Then
            delev1 = 0
            Dim rhktype As Autodesk.Revit.DB.Structure.RebarHookType = Nothing
            ' Strip ("lenta") items skip the ring and mesh records and go directly to the code
            ' dispatch at label 888, using the codes currently held in skod and skod1.
            If stip = "lenta" Then GoTo 888
            ' Record "arm"/"100" describes a round plan of crossing bars. The record repeats for
            ' as long as the following header is again "100".
            If skod = "arm" And skod1 = "100" Then

                'Лента

59:
                Input(1, id)
                Input(1, l)
                Input(1, il)
                Input(1, ix1)
                Input(1, iy2)
                Input(1, iz1)
                Input(1, ib)

                ' Every elevation read from the file is shifted by delev before use. The same
                ' shift is applied to each later record.
                iz1 = iz1 + delev

                If dllForm.CheckBox1.Checked = True Then

                    ' The first pair of bars passes through the centre: one along X at iz1, the
                    ' other along Y one bar diameter (id) lower so the two cross without touching.
                    ' The shared fields ix, iy, iy1, iz and skod1 are set before each CreateRebar3
                    ' call, because the call takes no coordinates of its own.
                    ix = ix1 - il / 2 + ib / 2
                    iy1 = ix1 + il / 2 - ib / 2
                    iy = iy2
                    iz = iz1
                    skod1 = "2"
                    Dim Rebar3 As Autodesk.Revit.DB.Structure.Rebar = CreateRebar3(doc, column, rebarcheck(id), rhktype)

                    ix = ix1
                    iy = iy2 - il / 2 + ib / 2
                    iy1 = iy2 + il / 2 - ib / 2
                    iz = iz1 - id
                    skod1 = "1"
                    Rebar3 = CreateRebar3(doc, column, rebarcheck(id), rhktype)


                    ' Parallel bars are offset by l from the centre on both sides and shortened to
                    ' stay inside a circle of radius rad. Example: il = 1000 and ib = 100 give rad
                    ' = 450. At z = 150, Sqrt(450² − 150²) ≈ 424.26, which is stored as 424 in the
                    ' Short, so k = 26. The bar then runs from ix1 − 374 to ix1 + 374.
                    rad = il / 2 - ib / 2
                    For z = l To rad Step l
                        k = Math.Sqrt(rad ^ 2 - z ^ 2)
                        k = rad - k
                        ix = ix1 - il / 2 + ib + k
                        iy1 = ix1 + il / 2 - ib - k
                        iy = iy2 - z
                        ' Once the chord left for a bar is shorter than two spacings, no further
                        ' bars are placed at this or any larger offset.
                        If iy1 - ix < 2 * l Then Exit For
                        iz = iz1
                        skod1 = "2"
                        Rebar3 = CreateRebar3(doc, column, rebarcheck(id), rhktype)
                        iy = iy2 + z
                        Rebar3 = CreateRebar3(doc, column, rebarcheck(id), rhktype)
                        ix = ix1 - z
                        iy = iy2 - il / 2 + ib + k
                        iy1 = iy2 + il / 2 - ib - k
                        iz = iz1 - id
                        skod1 = "1"
                        Rebar3 = CreateRebar3(doc, column, rebarcheck(id), rhktype)
                        ix = ix1 + z
                        Rebar3 = CreateRebar3(doc, column, rebarcheck(id), rhktype)
                    Next z

                End If

                ' Each record is followed by a header: skod, and then skod1 unless the item has
                ' ended. "end", "next" or istatus = -1 ends the item at label 1000.
                Input(1, skod)
                If skod = "end" Or istatus = -1 Or skod = "next" Then
                    GoTo 1000
                Else
                    Input(1, skod1)
                End If
                If skod1 = "100" Then GoTo 59
            End If

            ' Record "600" describes pile cluster stirrups and skips the mesh section.
            If skod = "arm" And skod1 = "600" Then GoTo 455
            Dim i_ As Short
            ' Two passes cover the lower and upper mesh. Each pass reads two bar sets, one per
            ' direction, and each set is laid out as l bars spread over the distance ib.
            For i_ = 1 To 2 Step 1

                'Нижняя и верхняя арматурная сетка

                If skod <> "arm" And i_ = 1 Then
                    Input(1, skod)
                    If skod = "end" Or istatus = -1 Or skod = "next" Then
                        GoTo 1000
                    Else
                        Input(1, skod1)
                    End If
                End If

                ' The second pass always reads a fresh header. If its code is not the upper-mesh
                ' code ("2" for "fund", "3" otherwise), control jumps to label 454, and the header
                ' just read is dispatched there.
                If i_ = 2 Then
                    Input(1, skod)
                    If skod = "end" Or istatus = -1 Or skod = "next" Then
                        GoTo 1000
                    Else
                        Input(1, skod1)
                    End If
                End If

                If i_ = 2 And skod1 <> "3" And stip <> "fund" Then GoTo 454
                If i_ = 2 And skod1 <> "2" And stip = "fund" Then GoTo 454

                Input(1, id)
                Input(1, l)
                Input(1, il)
                Input(1, ix)
                Input(1, iy)
                Input(1, iz)
                Input(1, iy1)
                Input(1, ib)
                iz = iz + delev
                If dllForm.CheckBox1.Checked = True Then
                    Dim sketch3 As Autodesk.Revit.DB.Structure.Rebar = CreateRebar3(doc, column, rebarcheck(id), rhktype)
                    ' SetLayoutAsFixedNumber spreads l bars over ib converted by _foot_to_mm, with
                    ' the first and last bars both included.
                    sketch3.GetShapeDrivenAccessor.SetLayoutAsFixedNumber(l, ib / _foot_to_mm, True, True, True)
                End If

30:             Input(1, skod)
                If skod = "end" Or istatus = -1 Or skod = "next" Then GoTo 1000

                Input(1, skod1)
                Input(1, id)
                Input(1, l)
                Input(1, il)
                Input(1, ix)
                Input(1, iy)
                Input(1, iz)
                Input(1, iy1)
                Input(1, ib)
                iz = iz + delev
                ' izh is set to one bar diameter plus 50 above the last mesh bar set. The layout
                ' records further down use it as the elevation of their second bar.
                izh = iz + id + 50
                If dllForm.CheckBox1.Checked = True Then
                    Dim sketch3 As Autodesk.Revit.DB.Structure.Rebar = CreateRebar3(doc, column, rebarcheck(id), rhktype)
                    sketch3.GetShapeDrivenAccessor.SetLayoutAsFixedNumber(l, ib / _foot_to_mm, True, True, True)
                End If


            Next i_

            GoTo 454

455:
            ' Pile stirrups: l vertical bars are placed on a circle of radius ib/2 − s_arm around
            ' (ix1, iy2). ddg starts at 0 and advances by 2π/l each time, so l = 6 places a bar
            ' every 60°.
            If skod = "arm" And skod1 = "600" Then

                'Хомуты на свайном кусте 
                Input(1, id)
                il_arm = id
                Input(1, l)
                Input(1, il)
                Input(1, ib)
                Input(1, s_arm)

                Input(1, ix1)
                Input(1, iy2)
                Input(1, iz)
                Input(1, iy1)

                iz = iz + delev
                iy1 = iy1 + delev
                For i_arm = 1 To l Step 1
                    ix = ix1 + (ib / 2 - s_arm) * Math.Cos(ddg)
                    iy = iy2 + (ib / 2 - s_arm) * Math.Sin(ddg)
                    ddg = ddg + 2 * Math.PI / l
                    If dllForm.CheckBox1.Checked = True Then
                        Dim sketch5 As Autodesk.Revit.DB.Structure.Rebar = CreateRebar3(doc, column, rebarcheck(id), rhktype)
                    End If
                Next i_arm

                ' The hoop diameter defaults by pile bar diameter: up to 22 gives 6, up to 32
                ' gives 8, and anything larger gives 10. The value read next replaces the default
                ' only if it is larger.
                If il_arm <= 22 Then
                    id = 6
                Else
                    If il_arm <= 32 Then
                        id = 8
                    Else
                        id = 10
                    End If
                End If

436:
                Input(1, l)
                If l > id Then id = l

                Input(1, l)
                ' The hoop size is the circle diameter plus one pile bar and one hoop diameter.
                ' Example: ib = 800, s_arm = 50, il_arm = 25, id = 8 gives 800 − 100 + 25 + 8 =
                ' 733.
                il = ib - s_arm * 2 + il_arm + id
                ix = ix1 - il / 2
                iy = iy2 - il / 2
                ' Hoops are created only when both CheckBox1 and CheckBox2 are checked and the
                ' hoop spacing l is non-zero. The height is iy1 − iz − 100, starting 50 above iz.
                If dllForm.CheckBox2.Checked = True And dllForm.CheckBox1.Checked = True Then
                    If l <> 0 Then
                        Dim sketch6 As Autodesk.Revit.DB.Structure.Rebar = CreateRebar5(doc, column, rebarchecks_(id), rShape1, (iy1 - iz - 100) / _foot_to_mm, l / _foot_to_mm, il, ix, iy, iz + 50)
                    End If
                End If


            End If

454:
            ' After the mesh, codes "5" and "6" go straight to stirrup handling. Codes above 6 go
            ' to single bars and layouts. Any other code makes the method read another header
            ' first.
            If skod1 = "5" Or skod1 = "6" Then GoTo 34
            If Val(skod1) > 6 Then GoTo 888
            ' Хомуты
            k = 0
568:
            Input(1, skod)
            If skod = "end" Or istatus = -1 Or skod = "next" Then GoTo 1000
            Input(1, skod1)

34:

            ' At label 34, any code other than "5" or "6" is passed on to the dispatch at label
            ' 888.
            If skod1 <> "6" And skod1 <> "5" Then GoTo 888

            ' Code "5" stirrups come in pairs that differ only by a second iy value. With s_arm =
            ' 1, l bars are spread over ib. With s_arm = 0 and at least 4 bars, l − 2 bars are
            ' spread. Otherwise a single bar is left.
            If skod1 = "5" Then
                Input(1, id)
                If k < id Then k = id
                Input(1, l)
                Input(1, il)
                Input(1, ix)
                Input(1, iy)
                Input(1, iz)
                Input(1, iy1)
                Input(1, ib)
                Input(1, s_arm)
                iz = iz + delev
                iy1 = iy1 + delev
                If dllForm.CheckBox1.Checked = True Then
                    Dim sketch4 As Autodesk.Revit.DB.Structure.Rebar = CreateRebar3(doc, column, rebarcheck(id), rhktype)
                    If s_arm = 1 Then sketch4.GetShapeDrivenAccessor.SetLayoutAsFixedNumber(l, ib / _foot_to_mm, True, True, True)
                    If s_arm = 0 And l >= 4 Then sketch4.GetShapeDrivenAccessor.SetLayoutAsFixedNumber(l - 2, ib / _foot_to_mm, True, True, True)
                End If

                ' Only iy is read for the second stirrup of the pair. Every other shared
                ' coordinate keeps its value from the first.
                Input(1, iy)
                If dllForm.CheckBox1.Checked = True Then
                    Dim sketch4 As Autodesk.Revit.DB.Structure.Rebar = CreateRebar3(doc, column, rebarcheck(id), rhktype)
                    If s_arm = 1 Then
                        sketch4.GetShapeDrivenAccessor.SetLayoutAsFixedNumber(l, ib / _foot_to_mm, True, True, True)
                    End If
                    If s_arm = 0 And l >= 4 Then sketch4.GetShapeDrivenAccessor.SetLayoutAsFixedNumber(l - 2, ib / _foot_to_mm, True, True, True)
                End If

                ' Wall items carry an extra stirrup pair that uses the rebarcheck_ bar type and
                ' always spreads l bars.
                If stip = "wall" Then
                    Input(1, skod)
                    Input(1, skod1)
                    Input(1, id)
                    Input(1, l)
                    Input(1, il)
                    Input(1, ix)
                    Input(1, iy)
                    Input(1, iz)
                    Input(1, iy1)
                    Input(1, ib)
                    Input(1, s_arm)
                    iz = iz + delev
                    iy1 = iy1 + delev
                    If dllForm.CheckBox1.Checked = True Then
                        Dim sketch4 As Autodesk.Revit.DB.Structure.Rebar = CreateRebar3(doc, column, rebarcheck_(id), rhktype)
                        sketch4.GetShapeDrivenAccessor.SetLayoutAsFixedNumber(l, ib / _foot_to_mm, True, True, True)
                    End If
                    Input(1, iy)
                    If dllForm.CheckBox1.Checked = True Then
                        Dim sketch4 As Autodesk.Revit.DB.Structure.Rebar = CreateRebar3(doc, column, rebarcheck_(id), rhktype)
                        sketch4.GetShapeDrivenAccessor.SetLayoutAsFixedNumber(l, ib / _foot_to_mm, True, True, True)
                    End If

                End If

                Input(1, skod)
                If skod = "end" Or istatus = -1 Or skod = "next" Then GoTo 1000
                Input(1, skod1)
                If skod1 = "5" Then GoTo 34
            End If

            ' Code "6" mirrors code "5", except that the pair differs by a second ix value instead
            ' of iy.
            If skod1 = "6" Then
345:
                Input(1, id)
                If k < id Then k = id
                Input(1, l)
                Input(1, il)
                Input(1, ix)
                Input(1, iy)
                Input(1, iz)
                Input(1, iy1)
                Input(1, ib)
                Input(1, s_arm)
                iz = iz + delev
                iy1 = iy1 + delev
                If dllForm.CheckBox1.Checked = True Then
                    Dim sketch4 As Autodesk.Revit.DB.Structure.Rebar = CreateRebar3(doc, column, rebarcheck(id), rhktype)
                    If s_arm = 1 Then sketch4.GetShapeDrivenAccessor.SetLayoutAsFixedNumber(l, ib / _foot_to_mm, True, True, True)
                    If s_arm = 0 And l >= 4 Then sketch4.GetShapeDrivenAccessor.SetLayoutAsFixedNumber(l - 2, ib / _foot_to_mm, True, True, True)
                End If

                Input(1, ix)
                If dllForm.CheckBox1.Checked = True Then
                    Dim sketch4 As Autodesk.Revit.DB.Structure.Rebar = CreateRebar3(doc, column, rebarcheck(id), rhktype)
                    If s_arm = 1 Then sketch4.GetShapeDrivenAccessor.SetLayoutAsFixedNumber(l, ib / _foot_to_mm, True, True, True)
                    If s_arm = 0 And l >= 4 Then sketch4.GetShapeDrivenAccessor.SetLayoutAsFixedNumber(l - 2, ib / _foot_to_mm, True, True, True)
                End If

                If stip = "wall" Then
                    Input(1, skod)
                    Input(1, skod1)
                    Input(1, id)
                    Input(1, l)
                    Input(1, il)
                    Input(1, ix)
                    Input(1, iy)
                    Input(1, iz)
                    Input(1, iy1)
                    Input(1, ib)
                    Input(1, s_arm)
                    iz = iz + delev
                    iy1 = iy1 + delev
                    If dllForm.CheckBox1.Checked = True Then
                        Dim sketch4 As Autodesk.Revit.DB.Structure.Rebar = CreateRebar3(doc, column, rebarcheck_(id), rhktype)
                        sketch4.GetShapeDrivenAccessor.SetLayoutAsFixedNumber(l, ib / _foot_to_mm, True, True, True)
                    End If
                    Input(1, ix)
                    If dllForm.CheckBox1.Checked = True Then
                        Dim sketch4 As Autodesk.Revit.DB.Structure.Rebar = CreateRebar3(doc, column, rebarcheck_(id), rhktype)
                        sketch4.GetShapeDrivenAccessor.SetLayoutAsFixedNumber(l, ib / _foot_to_mm, True, True, True)
                    End If
                End If

                Input(1, skod)
                ' After a stirrup record, the next code decides the path: "5" or "6" loops back,
                ' and anything else falls through to label 888.
                If skod = "end" Or istatus = -1 Or skod = "next" Then GoTo 1000
                Input(1, skod1)
                If skod1 = "5" Then GoTo 34
                If skod1 = "6" Then GoTo 345
            End If

888:
            ' Code "7" creates a single bar from the shared coordinates. If the next code is "77",
            ' a brace record follows that applies to the same bar.
            If skod1 = "7" Then
                Input(1, id)
                Input(1, ix)
                Input(1, iy)
                Input(1, iz)
                Input(1, iy1)
                iz = iz + delev
                iy1 = iy1 + delev
                If dllForm.CheckBox1.Checked = True Then
                    Dim Rebar8 As Autodesk.Revit.DB.Structure.Rebar = CreateRebar3(doc, column, rebarchecks(id), rhktype)
                End If
                Input(1, skod)
                If skod = "end" Or istatus = -1 Or skod = "next" Then GoTo 1000
                Input(1, skod1)
                If skod1 = "77" Then
                    'Назначение подкоса
                    Input(1, id)
                    Input(1, l)
                    Input(1, il)
                    Input(1, ix)
                    Input(1, iy)
                    Input(1, ak)
                    If dllForm.CheckBox2.Checked = True And dllForm.CheckBox1.Checked = True Then
                        If l <> 0 Then
                            ' The brace height is reduced by the extra offset ak as well as by
                            ' 100. Like the pile hoops, braces need CheckBox1 and CheckBox2 and a
                            ' non-zero l.
                            Dim sketch6 As Autodesk.Revit.DB.Structure.Rebar = CreateRebar5(doc, column, rebarchecks_(id), rShape1, (iy1 - iz - ak - 100) / _foot_to_mm, l / _foot_to_mm, il, ix, iy, iz + 50)
                        End If
                    End If
                    Input(1, skod)
                    If skod = "end" Or istatus = -1 Or skod = "next" Then GoTo 1000
                    Input(1, skod1)
                End If
                If skod1 = "7" Then GoTo 888
            End If

            'Подбор охватов гнутых стержней
999:
            ' A hook type named after the largest stirrup diameter k is reused if one exists, and
            ' otherwise created with a 180° angle. Str adds a leading space to positive numbers,
            ' and the lookup and the creation build the name the same way, so they match. When
            ' CheckBox1 is off, rhktype stays Nothing.
            Dim collector5000 As FilteredElementCollector = New FilteredElementCollector(doc)
            Dim elem_list5000 As List(Of Element) = New List(Of Element)
            collector5000 = collector5000.OfClass(GetType(Autodesk.Revit.DB.Structure.RebarHookType))
            level_count = collector5000.Count()
            elem_list5000 = collector5000.OfClass(GetType(Autodesk.Revit.DB.Structure.RebarHookType)).ToElements

            If level_count >= 1 Then
                For i_count = 0 To level_count - 1 Step 1
                    If elem_list5000.Item(i_count).Name = "ZENMETRO - охват стержня диаметром " & Str(k) & "мм" Then
                        rhktype = elem_list5000.Item(i_count)
                        GoTo 2
                    End If
                Next
            End If

            If dllForm.CheckBox1.Checked = True Then
                rhktype = Autodesk.Revit.DB.Structure.RebarHookType.Create(doc, Math.PI, 2 * Math.PI * k / _foot_to_mm)
                ' The layout loop returns to label 998, which is past this lookup. The hook type
                ' is therefore chosen only once per item.
                rhktype.Name = "ZENMETRO - охват стержня диаметром " & Str(k) & "мм"
            End If

2:
998:
            ' Layout records "8" through "13" each give a bar size id, a spacing x and a lower
            ' elevation iz1 and upper elevation iz. Both elevations are lowered by delev1, the
            ' total of the diameters of the earlier layout records.
            If skod1 = "8" Then
                'Раскладка арматуры
                Input(1, id)
                Input(1, x)
                Input(1, iz1)
                Input(1, ix)
                Input(1, iy)
                Input(1, ix1)
                Input(1, iy1)
                Input(1, ix2)
                Input(1, iy2)

                Input(1, ix3)
                Input(1, iy3)
                Input(1, iz)
                iz = iz + delev - delev1
                iz1 = iz1 + delev - delev1
                If dllForm.CheckBox1.Checked = True Then
                    ' The bar count rounds the span divided by the spacing and adds one end bar,
                    ' or two if rounding went down. Example: a span of 1000 with x = 300 gives 3,
                    ' and 900 < 999, so l = 5. With x = 150 it gives 7, and 1050 is not below 999,
                    ' so l = 8.
                    l = (iz - iz1) / x
                    If (l * x) < (iz - iz1) - 1 Then
                        l = l + 2
                    Else
                        l = l + 1
                    End If
                    Dim sketch1 As Autodesk.Revit.DB.Structure.Rebar = CreateRebar8(doc, column, rebarcheck_(id), rhktype)
                    ' The bar is spread over the span only when the span is positive and larger
                    ' than one spacing. A second bar is then placed at izh.
                    If iz > iz1 And iz - iz1 > x Then
                        sketch1.GetShapeDrivenAccessor.SetLayoutAsFixedNumber(l, (iz - iz1) / _foot_to_mm, False, True, True)
                    End If
                    iz = izh
                    sketch1 = CreateRebar8(doc, column, rebarcheck_(id), rhktype)
                End If
            End If
            If skod1 = "9" Or skod1 = "10" Or skod1 = "11" Or skod1 = "12" Then
                'Раскладка арматуры (Наложение плоскостью)
                Input(1, id)
                Input(1, x)
                Input(1, iz1)
                Input(1, ix)
                Input(1, iy)
                Input(1, ix1)
                Input(1, iy1)
                Input(1, ix2)
                Input(1, iy2)
                Input(1, iz)
                iz = iz + delev - delev1
                iz1 = iz1 + delev - delev1
                If dllForm.CheckBox1.Checked = True Then
                    l = (iz - iz1) / x
                    If (l * x) < (iz - iz1) - 1 Then
                        l = l + 2
                    Else
                        l = l + 1
                    End If
                    Dim sketch1 As Autodesk.Revit.DB.Structure.Rebar = CreateRebar9(doc, column, rebarcheck_(id), rhktype)
                    If iz > iz1 And iz - iz1 > x Then
                        sketch1.GetShapeDrivenAccessor.SetLayoutAsFixedNumber(l, (iz - iz1) / _foot_to_mm, False, True, True)
                    End If
                    ' Unlike records "8" and "13", the plane-overlay records also lower the second
                    ' bar's elevation izh by delev1.
                    iz = izh - delev1
                    sketch1 = CreateRebar9(doc, column, rebarcheck_(id), rhktype)
                End If
            End If

            If skod1 = "13" Then
                'Раскладка арматуры (Наложение большей коробчатой стенки)
                Input(1, id)
                Input(1, x)
                Input(1, iz1)
                Input(1, ix)
                Input(1, iy)
                Input(1, ix1)
                Input(1, iy1)

                Input(1, iz)
                iz = iz + delev - delev1
                iz1 = iz1 + delev - delev1
                If dllForm.CheckBox1.Checked = True Then
                    l = (iz - iz1) / x
                    If (l * x) < (iz - iz1) - 1 Then
                        l = l + 2
                    Else
                        l = l + 1
                    End If
                    Dim sketch1 As Autodesk.Revit.DB.Structure.Rebar = CreateRebar13(doc, column, rebarcheck_(id), rhktype)
                    If iz > iz1 And iz - iz1 > x Then
                        sketch1.GetShapeDrivenAccessor.SetLayoutAsFixedNumber(l, (iz - iz1) / _foot_to_mm, False, True, True)
                    End If
                    iz = izh
                    sketch1 = CreateRebar13(doc, column, rebarcheck_(id), rhktype)
                End If
            End If

            ' Each layout record adds its diameter to delev1, so the next layout sits that much
            ' lower. The loop continues until an end header arrives.
            delev1 = delev1 + id
            Input(1, skod)
            If skod = "end" Or istatus = -1 Or skod = "next" Then
                GoTo 1000
            Else
                Input(1, skod1)
            End If
            GoTo 998
        End If

1000:

        ' The instance and all its rebar become part of the project only at this commit.
        tx.Commit()

49:
        ' Only the instance named "name-mark" is mirrored. The plane passes through c_zerkalo
        ' shifted by the project offset. The mirror call leaves a mirrored copy, and deleting the
        ' original keeps only that copy.
        If s_zerkalo = "X" Or s_zerkalo = "Y" Then

            Dim collector20 As FilteredElementCollector = New FilteredElementCollector(doc)
            Dim elem_list20 As List(Of Element) = New List(Of Element)
            collector20 = collector20.OfClass(GetType(FamilyInstance))
            collector20 = collector20.OfCategory(BuiltInCategory.OST_StructuralFoundation)
            level_count = collector20.Count()

            If level_count >= 1 Then
                elem_list20 = collector20.OfClass(GetType(FamilyInstance)).OfCategory(BuiltInCategory.OST_StructuralFoundation).ToElements
                Dim t21 As Transaction = New Transaction(doc, "RvtCmd_CrExtrusion")
                Dim pnt11 As XYZ
                pnt11 = New XYZ(ixbt / _foot_to_mm + dxgipro, iybt / _foot_to_mm + dygipro, 0)
                Dim line_zerkalo As Line = Line.CreateUnbound(pnt11, XYZ.BasisZ)
                For j = 0 To level_count - 1 Step 1
                    If elem_list20.Item(j).Name = srsm & "-" & Format(imarka, "0") Then
                        ' "X" mirrors in the plane with normal along Y, and "Y" mirrors in the
                        ' plane with normal along X. Both planes pass through c_zerkalo, moved by
                        ' the instance's offset as c_zerkalo is in family coordinates.
                        If s_zerkalo = "X" Then
                            t21.Start()
                            p_zerkalo = Plane.CreateByNormalAndOrigin(New XYZ(0, 1, 0), c_zerkalo + New XYZ(dxgipro, dygipro, 0))
                            ElementTransformUtils.MirrorElement(doc, elem_list20.Item(j).Id, p_zerkalo)
                            t21.Commit()

                            Dim t22 As Transaction = New Transaction(doc, "RvtCmd_CrExtrusion")
                            t22.Start()
                            doc.Delete(elem_list20.Item(j).Id)
                            t22.Commit()
                        End If
                        If s_zerkalo = "Y" Then
                            t21.Start()
                            p_zerkalo = Plane.CreateByNormalAndOrigin(New XYZ(1, 0, 0), c_zerkalo + New XYZ(dxgipro, dygipro, 0))
                            ElementTransformUtils.MirrorElement(doc, elem_list20.Item(j).Id, p_zerkalo)
                            t21.Commit()
                            Dim t22 As Transaction = New Transaction(doc, "RvtCmd_CrExtrusion")
                            t22.Start()
                            doc.Delete(elem_list20.Item(j).Id)
                            t22.Commit()
                        End If
                    End If
                Next
            End If

        End If

        ' Rotation is about the vertical line through the base point plus the offset dxgipro,
        ' dygipro. Example: nug = 90 rotates by −π/2, which is clockwise in plan.
        If nug <> 0 Then
            Dim collector21 As FilteredElementCollector = New FilteredElementCollector(doc)
            Dim elem_list21 As List(Of Element) = New List(Of Element)
            collector21 = collector21.OfClass(GetType(FamilyInstance))
            collector21 = collector21.OfCategory(BuiltInCategory.OST_StructuralFoundation)
            level_count = collector21.Count()

            If level_count >= 1 Then
                elem_list21 = collector21.OfClass(GetType(FamilyInstance)).OfCategory(BuiltInCategory.OST_StructuralFoundation).ToElements

                Dim t21 As Transaction = New Transaction(doc, "RvtCmd_CrExtrusion")

                Dim pnt11 As XYZ
                pnt11 = New XYZ(ixbt / _foot_to_mm + dxgipro, iybt / _foot_to_mm + dygipro, 0)

                Dim line_zerkalo As Line = Line.CreateUnbound(pnt11, XYZ.BasisZ)
                For j = 0 To level_count - 1 Step 1
                    If elem_list21.Item(j).Name = srsm & "-" & Format(imarka, "0") Then
                        t21.Start()
                        ElementTransformUtils.RotateElement(doc, elem_list21.Item(j).Id, line_zerkalo, -nug * Math.PI / 180)
                        t21.Commit()
                    End If
                Next
            End If
        End If

        'Набивка значений подливки , материалов
        Dim collector As FilteredElementCollector = New FilteredElementCollector(doc)
        Dim elem_list As List(Of Element) = New List(Of Element)
        collector = collector.OfClass(GetType(FamilyInstance))
        collector = collector.OfCategory(BuiltInCategory.OST_StructuralFoundation)
        level_count = collector.Count()

        If level_count >= 1 Then
            elem_list = collector.OfClass(GetType(FamilyInstance)).OfCategory(BuiltInCategory.OST_StructuralFoundation).ToElements

            Dim t3 As Transaction = New Transaction(doc, "RvtCmd_CrExtrusion")
            For j = 0 To level_count - 1 Step 1
                If elem_list.Item(j).Name = srsm & "-" & Format(imarka, "0") Then
                    t3.Start()

                    ' Each volume is written only if the instance has that parameter. Its material
                    ' is written only when the volume is positive; otherwise lpar stays Nothing
                    ' and the material is skipped.
                    Dim lpar As Parameter = Nothing
                    lpar = elem_list.Item(j).LookupParameter("ПодливкаОбъем,м3")
                    If lpar IsNot Nothing Then elem_list.Item(j).LookupParameter("ПодливкаОбъем,м3").Set(vb_podl)
                    lpar = Nothing
                    If vb_podl > 0 Then lpar = elem_list.Item(j).LookupParameter("ПодливкаМатериал")
                    If lpar IsNot Nothing Then elem_list.Item(j).LookupParameter("ПодливкаМатериал").Set(s_beton_podl)

                    lpar = Nothing
                    lpar = elem_list.Item(j).LookupParameter("ФундаментОбъем,м3")
                    If lpar IsNot Nothing Then elem_list.Item(j).LookupParameter("ФундаментОбъем,м3").Set(vb_f)
                    lpar = Nothing
                    If vb_f > 0 Then lpar = elem_list.Item(j).LookupParameter("ФундаментМатериал")
                    If lpar IsNot Nothing Then elem_list.Item(j).LookupParameter("ФундаментМатериал").Set(s_beton_fund)

                    lpar = Nothing
                    lpar = elem_list.Item(j).LookupParameter("ПодготовкаОбъем,м3")
                    If lpar IsNot Nothing Then elem_list.Item(j).LookupParameter("ПодготовкаОбъем,м3").Set(vb_podg)
                    lpar = Nothing
                    If vb_podg > 0 Then lpar = elem_list.Item(j).LookupParameter("ПодготовкаМатериал")
                    If lpar IsNot Nothing Then elem_list.Item(j).LookupParameter("ПодготовкаМатериал").Set(s_beton_podg)

                    lpar = Nothing
                    lpar = elem_list.Item(j).LookupParameter("БуронабивнаяСваяОбъем,м3")
                    If lpar IsNot Nothing Then elem_list.Item(j).LookupParameter("БуронабивнаяСваяОбъем,м3").Set(vb_sv)
                    lpar = Nothing
                    If vb_sv > 0 Then lpar = elem_list.Item(j).LookupParameter("БуронабивнаяСваяМатериал")
                    If lpar IsNot Nothing Then elem_list.Item(j).LookupParameter("БуронабивнаяСваяМатериал").Set(s_beton_sv)

                    lpar = Nothing
                    lpar = elem_list.Item(j).LookupParameter("ПодбетонкаОбъем,м3")
                    If lpar IsNot Nothing Then elem_list.Item(j).LookupParameter("ПодбетонкаОбъем,м3").Set(vb_podb)
                    lpar = Nothing
                    If vb_podb > 0 Then lpar = elem_list.Item(j).LookupParameter("ПодбетонкаМатериал")
                    If lpar IsNot Nothing Then elem_list.Item(j).LookupParameter("ПодбетонкаМатериал").Set(s_beton_podb)

                    t3.Commit()
                End If
            Next

        End If

        ' The template is closed only after write_arm_dop, and the saved temporary family file is
        ' deleted after that. The family already loaded into the project is unaffected.
        write_arm_dop()
        famdoc.Close()
        System.IO.File.Delete(imarka_t)
        Exit Sub
9:
        Resume Next
    End Sub
End Class
