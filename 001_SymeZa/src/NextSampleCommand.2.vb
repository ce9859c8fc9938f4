' Runs as a Revit external command that imports a chosen .rtr file into the active document.
' Execute copies the file to a temporary torevit$$$.rfa beside it, rewrites every byte with an
' alternating offset, reads the result as text and branches on its first character. "G" or "T"
' prepares a soil family, its materials and type names and then calls Make, while any other lead
' character builds reinforcement bar types and calls MakeWork in a loop. Both branches wait on a
' modeless form by pumping DoEvents until istatus changes, with -1 taken as cancel. Shared values
' such as sf, doc, level_count, the grade names and the bar type fields live outside the method
' and keep their values after it returns.
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI

Partial Public Class NextSampleCommand
    Implements IExternalCommand
    ''' <summary>
    ''' Every Return in this method gives Result.Succeeded, including cancel and the message-box
    ''' exits; a failure reaches Revit only as the exception rethrown from the reinforcement
    ''' branch's Catch.
    ''' </summary>
    Public Function Execute(ByVal commandData As ExternalCommandData, ByRef message As String, ByVal elements As ElementSet) As Result Implements IExternalCommand.Execute
        ' Index of the grid row that the next parsed record fills; it advances only when a
        ' record's closing '#' is read.
        Dim nomer2 As Integer
        ' Parser state for the record section: 0 while collecting a record name, 1 while
        ' collecting the colour numbers after the ';'.
        Dim nomer As Integer
        ' r accumulates the characters of the current token; rabochkol holds the single character
        ' being examined, and is later reused for the replacement text of a record.
        Dim r, rabochkol As String
        ' ikol11 is the record count read after "$$kol1:", ss2 the scan position in the text, and
        ' obr and obr2 the bounds of the slice that is kept and rewritten.
        Dim ikol11, ss2, obr, obr2 As Integer
        Dim i As Integer
        ' a, b and c hold the red, green and blue parts handed to Color.FromArgb, in that order.
        Dim a, b, c As Short
        ' Snapshot of the .rfa paths in the .rtr folder, compared against a fresh listing at the
        ' end.
        Dim arra As String()
        ' The shifted byte goes through the Short kc rather than a Byte, so intermediate values
        ' such as 258 or -3 fit before they are wrapped back into 0..255.
        Dim all, ibyte As Long, ka, kc As Short
        ' Offset applied to the current byte; it starts at -3 and flips sign after each byte.
        Dim zna As Short
        ' Receives the family that Document.LoadFamily loads; it stays Nothing if loading fails or
        ' when no load is attempted because the family is already present.
        Dim familyList As Autodesk.Revit.DB.Family
67:
        ' The file dialog object on dllForm is reused for picking the input, so its title and
        ' filter are set on every run.
        dllForm.getfileOpen.Title = "Открытие файла"
        dllForm.getfileOpen.Filter = "Фаилы (*.rtr)|*.rtr"
        ' Cancelling the dialog ends the command as a success before any file is copied or the
        ' document is touched.
        If dllForm.getfileOpen.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
            Return Result.Succeeded
        End If
        ' sf is not local; later steps and the cleanup read it, and it is repointed to the
        ' temporary copy a few steps below.
        sf = dllForm.getfileOpen.FileName
        If sf = "" Then
            Return Result.Succeeded
        End If
        ' Families are loaded from this folder, so Zenmetro-geo_3.rfa, Zenmetro-geo_4.rfa and
        ' torevit_77.rfa must sit next to the chosen .rtr file.
        stempdir = String.Concat(System.IO.Path.GetDirectoryName(sf), System.IO.Path.DirectorySeparatorChar)
        ' The byte rewrite happens on a copy, so the chosen .rtr file itself is never modified by
        ' this command.
        FileCopy(sf, System.IO.Path.Combine(System.IO.Path.GetDirectoryName(sf), "torevit$$$.rfa"))
        ' Taken after the copy, so the snapshot already contains torevit$$$.rfa; the final cleanup
        ' deletes only .rfa files that are absent from this list.
        arra = System.IO.Directory.GetFiles(System.IO.Path.GetDirectoryName(sf), "*.rfa")
        Dim f As String
        ' f keeps the path of the chosen .rtr file, because sf is redirected to the temporary copy
        ' on the next line and the final cleanup needs the original folder.
        f = sf
        sf = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(sf), "torevit$$$.rfa")

        Dim byt As Byte()
        ' The whole file is held in memory; the rewrite runs on this array, which is then written
        ' back over the temporary copy.
        byt = My.Computer.FileSystem.ReadAllBytes(sf)
        ' Upper bound, not length: a 3-byte file gives 2, and an empty file gives -1 so the loop
        ' below does not run at all.
        all = byt.GetUpperBound(0)
        zna = -3
        ' Each byte gets -3 or +3 alternately, starting with -3 at index 0, and is wrapped into
        ' 0..255. For the bytes 65, 65, 1, 254 the results are 62, 68, 254 and 1.
        For ibyte = 0 To all
            ka = byt(ibyte)
            kc = (ka + zna)
            If (kc > 255) Then kc = kc - 256
            If (kc < 0) Then kc = kc + 256
            ' The sign flips after the current byte is shifted, so even indexes get -3 and odd
            ' indexes get +3.
            If zna = 3 Then zna = -3 Else zna = 3
            ' kc is back in 0..255 here, so the narrowing assignment into the Byte array cannot
            ' overflow.
            byt(ibyte) = kc
        Next
        ' False overwrites the temporary copy instead of appending, so the file now holds the
        ' rewritten bytes that the text read below parses.
        My.Computer.FileSystem.WriteAllBytes(sf, byt, False)
        Dim sFileText As String
43:
        ' ReadAllText decodes the bytes as UTF-8 unless a byte-order mark says otherwise, so the
        ' Cyrillic record text compared later matches only when the rewritten bytes use that
        ' encoding.
        sFileText = System.IO.File.ReadAllText(sf)
        ' The first character picks the branch. "G" selects family Zenmetro-geo_4, "T" selects
        ' Zenmetro-geo_3, and anything else takes the reinforcement path after the End If.
        six = Left(sFileText, 1)
        ' app and doc are stored in fields rather than locals, so the current Revit application
        ' and document stay reachable outside this method.
        app = commandData.Application.Application
        doc = commandData.Application.ActiveUIDocument.Document
        If (six = "G") Or (six = "T") Then
            ' s_six holds the branch letter that the family lookup and the family load below test.
            s_six = six
            ' InStr returns the 1-based position of "$$kol:", or 0 when the marker is missing, in
            ' which case Mid reads from position 6 of the text instead.
            ikol = InStr(sFileText, "$$kol:")
            ' The count starts right after the six marker characters and is read from at most nine
            ' characters; Val stops at the first non-numeric character, so "$$kol:125" followed by
            ' a line break gives 125. ikol later sets the progress bar range and the label text.
            ikol = Val(Mid(sFileText, ikol + 6, 9))
            dxgr = InStr(sFileText, "$$X:")
            ' The X offset follows the four-character "$$X:" marker and is negated on read, so
            ' "$$X:1500.5" gives dxgr = -1500.5; the value typed into TextBox1 is added once the
            ' form closes.
            dxgr = -(Val(Mid(sFileText, dxgr + 4, 13)))
            dygr = InStr(sFileText, "$$Y:")
            ' Same pattern for Y: "$$Y:-20" gives dygr = 20 before the TextBox2 value is added.
            dygr = -(Val(Mid(sFileText, dygr + 4, 13)))

            ' The collector is used only for the family check below; materials get their own
            ' collector further down.
            Dim collector As New Autodesk.Revit.DB.FilteredElementCollector(doc)
            Dim revitLevels As New List(Of Autodesk.Revit.DB.Element)()

            ' Count and ToElements run on the same collector with the same class filter, so
            ' indexes 0 to level_count - 1 address the families in the list returned next.
            level_count = collector.OfClass(GetType(Autodesk.Revit.DB.Family)).Count()
            revitLevels = collector.OfClass(GetType(Autodesk.Revit.DB.Family)).ToElements()

            ' If the family for this branch is already in the project, loading is skipped by
            ' jumping to ee; G needs Zenmetro-geo_4 and T needs Zenmetro-geo_3, and names are
            ' compared exactly.
            If (level_count >= 1) Then
                For i_count = 0 To level_count - 1
                    If (((s_six = "G") And ("Zenmetro-geo_4" = revitLevels(i_count).Name)) OrElse ((s_six = "T") And ("Zenmetro-geo_3" = revitLevels(i_count).Name))) Then
                        GoTo ee
                    End If
                Next
            End If
            ' Loading a family changes the document, so it runs inside an open transaction; the
            ' transaction is committed on both the success and the failure path below.
            Dim tx As New Transaction(doc, "RvtCmd_LoadFamilySymbol")
            tx.Start()
            If s_six = "T" Then
                ' LoadFamily hands the loaded family back through the ByRef familyList argument;
                ' the path is built from stempdir, the folder of the .rtr file.
                doc.LoadFamily(String.Concat(stempdir, "Zenmetro-geo_3.rfa"), familyList)
            End If
            If s_six = "G" Then
                doc.LoadFamily(String.Concat(stempdir, "Zenmetro-geo_4.rfa"), familyList)
            End If
            ' A Nothing result means the family file was not loaded; the user is told which family
            ' is missing and the command leaves through ed, which still deletes the temporary
            ' file.
            If familyList Is Nothing Then
                If s_six = "T" Then
                    MsgBox("Не загружено семейство Zenmetro-geo_3", vbCritical, "Загрузка семейства")
                End If
                If s_six = "G" Then
                    MsgBox("Не загружено семейство Zenmetro-geo_4", vbCritical, "Загрузка семейства")
                End If
                ' The transaction is still committed on failure, so it is not left open when the
                ' method jumps to ed.
                tx.Commit()
                GoTo ed
            Else
                ' Regenerate is called before the commit so the document is brought up to date
                ' with the newly loaded family.
                doc.Regenerate()
                tx.Commit()
            End If

ee:
8711:
            ' Both paths join here: the family was either found already or loaded just now.
            Dim icollector As New Autodesk.Revit.DB.FilteredElementCollector(doc)
            Dim imaterials As New List(Of Autodesk.Revit.DB.Element)()
            ' level_count now holds the material count, and it must stay unchanged until the
            ' colour update loop further down, which indexes imaterials with it.
            level_count = icollector.OfClass(GetType(Autodesk.Revit.DB.Material)).Count()
            ' At least two materials are required; a project with exactly one material gets the
            ' same message as one with none and leaves through ed.
            If (level_count > 1) Then
                imaterials = icollector.OfClass(GetType(Autodesk.Revit.DB.Material)).ToElements()
                ' list and list1 are rebuilt in step, so list(k) is a material name and list1(k)
                ' the colour of that same material.
                list.Clear()
                list1.Clear()
                For i_count = 0 To level_count - 1
                    list.Add(imaterials(i_count).Name)
                    ' The collector filters on Material, so the cast gives a real material and its
                    ' Color can be read directly.
                    Dim iMat As Autodesk.Revit.DB.Material = TryCast(imaterials(i_count), Autodesk.Revit.DB.Material)
                    Dim ic As Autodesk.Revit.DB.Color = iMat.Color
                    list1.Add(ic)
                Next
            Else
                MsgBox("В проекте отсутстуют материалы !", 48, "Материалы")
                GoTo ed
            End If
            ' The record section follows the seven-character "$$kol1:" marker; the five characters
            ' after it hold the number of records, which fixes the grid row count.
            ikol1 = InStr(sFileText, "$$kol1:")
            ikol11 = Val(Mid(sFileText, ikol1 + 7, 5))
            ' Records are written into rows by index, so this count must be at least the number of
            ' records in the section; an extra record would address a row that does not exist.
            dllForm1.dgv1.RowCount = ikol11
            nomer = 0
            r = ""
            nomer2 = 0
            ' The scan starts 13 characters after the marker, just past the five-character count,
            ' and runs to the end of the text. A record reads name;?redGgreenBblue#, where ? is
            ' the one character skipped after the semicolon: Clay;?200G150B100# puts Clay in
            ' column 0 and paints column 3 with RGB 200, 150, 100.
            For ss2 = ikol1 + 13 To Len(sFileText)
                rabochkol = Mid(sFileText, ss2, 1)
                ' A line break returns the parser to name mode without clearing r, so any
                ' characters of an unfinished token stay at the front of the next name.
                If (rabochkol = vbCr) Or (rabochkol = vbLf) Then

                    nomer = 0

                ElseIf (rabochkol = ";") Then
                    ' The semicolon ends the name: it is stored in column 0 of the current row,
                    ' and raising the loop variable here makes the loop skip the character right
                    ' after the semicolon.
                    nomer = 1
                    ss2 = ss2 + 1
                    dllForm1.dgv1.Item(0, nomer2).Value = r
                    r = ""

                Else

                    ' In name mode every other character, including the letters G and B, becomes
                    ' part of the name.
                    If nomer = 0 Then
                        r = String.Concat(r, rabochkol)
                    End If
                    If nomer = 1 Then
                        ' In colour mode the letters act as separators: the digits before G become
                        ' red and the digits before B become green.
                        If rabochkol = "G" Then
                            ' Val yields 0 for text that does not start with a number, and the
                            ' result is narrowed to a Short, so a colour field needs plain digits.
                            a = Val(r)
                            r = ""
                        ElseIf rabochkol = "B" Then
                            b = Val(r)
                            r = ""

                        ElseIf rabochkol = "#" Then

                            ' The digits before # become blue, completing the record and returning
                            ' the parser to name mode.
                            c = Val(r)
                            r = ""
                            nomer = 0
                            ' FromArgb rejects any part outside 0..255, so each colour number in
                            ' the file must be in that range. The colour is kept only as the back
                            ' colour of column 3, which the material update reads back later.
                            dllForm1.dgv1.Item(3, nomer2).Style.BackColor = System.Drawing.Color.FromArgb(a, b, c)
                            Dim cell As System.Windows.Forms.DataGridViewComboBoxCell
                            ' Each row gets a fresh combo cell bound to the material name list, so
                            ' column 1 offers every project material gathered above.
                            cell = New System.Windows.Forms.DataGridViewComboBoxCell
                            cell.DataSource = Module1.list
                            dllForm1.dgv1.Item(1, nomer2) = cell
                            ' The row index moves on only after a complete colour, so a record
                            ' without # never advances to the next row.
                            nomer2 = nomer2 + 1


                        Else
                            ' Any other character, digits included, is appended to the number
                            ' being collected.
                            r = String.Concat(r, rabochkol)
                        End If

                    End If
                End If
4:
            Next

            ' Minimum is 1, so an ikol of 0 or 1 is replaced by a Maximum of 2 to keep the range
            ' non-empty.
            dllForm1.ProgressBar1.Minimum = 1
            dllForm1.ProgressBar1.Value = 1
            If ikol > 1 Then
                dllForm1.ProgressBar1.Maximum = ikol
            Else
                dllForm1.ProgressBar1.Maximum = 2
            End If
            ' The record count from "$$kol:" is appended to whatever text the label already shows.
            dllForm1.Label3.Text = String.Concat(dllForm1.Label3.Text, " ", Format(ikol, "0"))
            ' Show is modeless, so the method keeps running; the loop below holds it until the
            ' form changes istatus.
            dllForm1.Show()
            ' istatus must be reset to 0 before the wait; any non-zero value ends the loop, and -1
            ' is treated as cancel.
            istatus = 0
            ' b_view is True only while the grid form is waiting for the user.
            b_view = True
            Do While istatus = 0
                ' DoEvents processes the form's messages so its buttons can set istatus; nothing
                ' else ends this loop.
                System.Windows.Forms.Application.DoEvents()
            Loop
            b_view = False
            ' A cancel skips the text rewrite, the material colours and Make, and goes straight to
            ' the cleanup.
            If istatus = -1 Then
                GoTo ed
            End If
            ' The user's offsets from TextBox1 and TextBox2 are added to the negated file offsets;
            ' Val gives 0 for an empty box.
            dxgr = dxgr + Val(dllForm1.TextBox1.Text)
            dygr = dygr + Val(dllForm1.TextBox2.Text)

            ' The text is cut down to the part from the first '#' up to but not including
            ' "$$kol:"; "$$kol:" must come after that '#', because a negative length makes Mid
            ' fail.
            obr = InStr(sFileText, "#")
            obr2 = InStr(sFileText, "$$kol:")
            sFileText = Mid(sFileText, obr, obr2 - obr)
            With dllForm1.dgv1
                ' The loop counts rows from 1 while Item is 0-based, hence i - 1.
                For i = 1 To .RowCount
                    ' Each record is written as "#Земля;<name>;" and gets the chosen material in
                    ' place of "Земля". Every row needs a material picked in column 1, since a
                    ' Nothing value cannot be turned into a string.
                    r = "#" + "Земля;" + .Item(0, i - 1).Value.ToString + ";"
                    ' Column 1 holds the material picked in the combo cell; for row name Sand and
                    ' material Concrete, "#Земля;Sand;" becomes "#Concrete;Sand;".
                    rabochkol = "#" + .Item(1, i - 1).Value.ToString + ";" + .Item(0, i - 1).Value.ToString + ";"
                    ' Replace runs only when the chosen material differs from Земля, and it
                    ' rewrites every occurrence of the record text, not just the first.
                    If r <> rabochkol Then
                        sFileText = Replace(sFileText, r, rabochkol)
                    End If
                Next
            End With
            ' With RadioButton2 checked, each project material whose name matches a row's choice
            ' takes that row's colour.
            If dllForm1.RadioButton2.Checked Then
                ' The same transaction object is started and committed once for every row that
                ' finds a matching material.
                Dim tr As New Transaction(doc, "RvtCmd_LoadFamilySymbol")
                With dllForm1.dgv1
                    For i = 1 To .RowCount
                        ' level_count still holds the material count, so the search covers exactly
                        ' the entries of imaterials.
                        For i_count = 0 To level_count - 1
                            ' On a match i_count is left at that material's index and control
                            ' jumps to ess, leaving the inner loop with i_count intact.
                            If imaterials(i_count).Name = dllForm1.dgv1.Item(1, i - 1).Value.ToString Then GoTo ess
                        Next
                        ' A row whose choice matches no material skips the colour change and goes
                        ' on to the next row.
                        GoTo ess1
ess:
49:
                        tr.Start()

                        Dim Mat As Autodesk.Revit.DB.Material = TryCast(imaterials(i_count), Autodesk.Revit.DB.Material)
                        ' The new colour is read back from the back colour painted on column 3
                        ' when the record was parsed.
                        Dim nColor As New Autodesk.Revit.DB.Color(dllForm1.dgv1.Item(3, i - 1).Style.BackColor.R, dllForm1.dgv1.Item(3, i - 1).Style.BackColor.G, dllForm1.dgv1.Item(3, i - 1).Style.BackColor.B)
                        Mat.Color = nColor
                        tr.Commit()
ess1:
50:
                    Next
                End With
            End If


            ' False overwrites the temporary file with the sliced and rewritten text, and this
            ' happens before Make is called.
            Dim file1 As System.IO.StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(sf, False)
            file1.Write(sFileText)
            file1.Close()

            ' Every family type in the document is considered, not only those of the loaded
            ' family; the name filter below narrows them.
            Dim fams As IEnumerable(Of Autodesk.Revit.DB.FamilySymbol) = New Autodesk.Revit.DB.FilteredElementCollector(doc).OfClass(GetType(Autodesk.Revit.DB.FamilySymbol)).Cast(Of Autodesk.Revit.DB.FamilySymbol)()
            ' Only types whose name contains "_ZENMETRO" count. Each grid row needs a type named
            ' "<row name>_ZENMETRO".
            Dim isp = fams.Where(Function(fs) fs.Name.Contains("_ZENMETRO")).ToList()
            ' With no _ZENMETRO type there is nothing to rename or copy, so the command stops with
            ' a message and goes to the cleanup.
            If isp.Count >= 1 Then
                With dllForm1.dgv1
                    For i = 0 To .RowCount - 1
                        For i_count = 0 To isp.Count - 1
                            ' A row whose type already exists is skipped via ess4.
                            If (isp(i_count).Name = String.Concat(.Item(0, i).Value.ToString, "_ZENMETRO")) Then GoTo ess4
                        Next
                        ' isp is not refreshed in this loop: after the placeholder
                        ' ИГЭ1_empty_ZENMETRO is renamed for the first missing row, isp(0) carries
                        ' the new name, so later missing rows get copies of it. With rows A and B
                        ' both missing, A renames the placeholder and B duplicates the renamed
                        ' type.
                        If isp(0).Name = "ИГЭ1_empty_ZENMETRO" Then
                            Dim fam2 = New Autodesk.Revit.DB.Transaction(doc, "RvtCmd_LoadFamilySymbol")
                            fam2.Start()
                            ' Renaming changes the type in place, so the placeholder name no
                            ' longer exists in the document afterwards.
                            isp(0).Name = String.Concat(.Item(0, i).Value.ToString, "_ZENMETRO")

                            fam2.Commit()
                        Else
                            Dim fam2 = New Autodesk.Revit.DB.Transaction(doc, "RvtCmd_LoadFamilySymbol")
                            fam2.Start()
                            ' Duplicate copies isp(0), whatever type it is, under the row's name;
                            ' the new type is not added to isp.
                            isp(0).Duplicate(String.Concat(.Item(0, i).Value.ToString, "_ZENMETRO"))
                            fam2.Commit()
                        End If
ess4:
939:
                    Next
                End With
            Else
                MsgBox("Отсутствую типоразмеры в семействе.", 16, "Семейство Zenmetro-geo_4")
                GoTo ed
            End If


            ' Errors from Make are shown to the user and swallowed, so the cleanup at ed still
            ' runs and Revit sees success.
            Try
                Make(commandData.Application.ActiveUIDocument.Document())
            Catch ex As Exception
                Autodesk.Revit.UI.TaskDialog.Show("Ошибка!", ex.Message)
            End Try

ed:
555:
            ' Deletes the temporary copy. This branch returns right after, so the .rfa folder
            ' cleanup at the end of the method does not run for it.
            Kill(sf)
            ' dllForm1 is closed on every exit through ed, including the cancel and the missing
            ' family or material exits.
            dllForm1.Close()
            Return Result.Succeeded
        End If


42:
        ' Reached only when the first character is neither G nor T.
        dllForm.ProgressBar1.Minimum = 0
        dllForm.ProgressBar1.Value = 0
        ' dllForm is shown modeless, and its level combo box is filled below before the wait loop
        ' starts.
        dllForm.Show()
        Dim collector1 As New Autodesk.Revit.DB.FilteredElementCollector(doc)
        Dim revitLevels1 As New List(Of Autodesk.Revit.DB.Element)()

        ' Three cases by level count: several levels are listed and later picked by index, a
        ' single level is taken directly, and none ends the command.
        level_count = collector1.OfClass(GetType(Autodesk.Revit.DB.Level)).Count()
        If (level_count > 1) Then
            revitLevels1 = collector1.OfClass(GetType(Autodesk.Revit.DB.Level)).ToElements()
            For i_count = 0 To level_count - 1
                ' Items are added in collector order, so the combo box's SelectedIndex maps
                ' straight onto revitLevels1.
                dllForm.cmb1.Items.Add(revitLevels1(i_count).Name())
            Next
        End If
        ' With one level, level1 is set before the wait and used without consulting the combo box.
        If level_count = 1 Then
            level1 = collector1.OfClass(GetType(Autodesk.Revit.DB.Level)).First()
            dllForm.cmb1.Items.Add(level1.Name)
        End If
        If (level_count = 0) Then
            MsgBox("В проекте не заданы уровни !", 48, "Уровни")
            ' Skips the whole reinforcement work; the cleanup after nolev still closes the form
            ' and deletes the temporary file.
            GoTo nolev
        End If
        ' Same wait as in the grid branch: DoEvents until the form sets istatus, with -1 meaning
        ' cancel.
        istatus = 0
        Do While istatus = 0
            System.Windows.Forms.Application.DoEvents()
        Loop
        ' A cancel skips straight to nolev.
        If istatus <> -1 Then
            If (level_count > 1) Then
                ' SelectedIndex must point at an item; with nothing selected it is -1 and indexing
                ' the list fails.
                level1 = TryCast(revitLevels1(dllForm.cmb1.SelectedIndex), Autodesk.Revit.DB.Level)
                If (level1 Is Nothing) Then
                    MsgBox("Ошибка преобразования к типу уровня !", 48, "Уровни")
                    level1 = revitLevels1(dllForm.cmb1.SelectedIndex)

                End If
            End If
            Dim collector2 As New Autodesk.Revit.DB.FilteredElementCollector(doc)
            Dim revitLevels2 As New List(Of Autodesk.Revit.DB.Element)()
            ' level_count is reused: from here it counts rebar bar types, and revitLevels2 is
            ' indexed with it in the diameter loop.
            level_count = collector2.OfClass(GetType(Autodesk.Revit.DB.Structure.RebarBarType)).Count()
            revitLevels2 = collector2.OfClass(GetType(Autodesk.Revit.DB.Structure.RebarBarType)).ToElements()

            ' File number 1 is opened with the legacy VB file functions on the temporary file;
            ' FileClose(1) in the Catch and after nolev releases it.
            FileOpen(1, sf, OpenMode.Input)
            Try
            ' The first four Input fields are the grade names for the F1, F2, S1 and S2 bar types,
            ' in that order.
            Input(1, six)
            Input(1, six_)
            Input(1, sixs)
            Input(1, sixs_)


            ' Each name gets its own suffix: F1, F2, S1 and S2. For the field "A500" and j = 12,
            ' the first name becomes "12-А500_ZENMETRO_F1".
            six = String.Concat(six, "_ZENMETRO_F1")
            six_ = String.Concat(six_, "_ZENMETRO_F2")
            sixs = String.Concat(sixs, "_ZENMETRO_S1")
            sixs_ = String.Concat(sixs_, "_ZENMETRO_S2")
            ' Only six and sixs get the Latin-to-Cyrillic replacement of A500 and A400; six_ and
            ' sixs_ keep the letters the file used.
            If InStr(six, "A500") > 0 Then
                six = Replace(six, "A500", "А500")
            End If
            If InStr(six, "A400") > 0 Then
                six = Replace(six, "A400", "А400")
            End If
            If InStr(sixs, "A500") > 0 Then
                sixs = Replace(sixs, "A500", "А500")
            End If
            If InStr(sixs, "A400") > 0 Then
                sixs = Replace(sixs, "A400", "А400")
            End If
            ' CheckBox3 appends С to the grades of six and sixs only, so 12-А500_ZENMETRO_F1
            ' becomes 12-А500С_ZENMETRO_F1.
            If dllForm.CheckBox3.Checked Then
                If InStr(six, "А500") > 0 Then
                    six = Replace(six, "А500", "А500С")
                End If
                If InStr(six, "А400") > 0 Then
                    six = Replace(six, "А400", "А400С")
                End If
                If InStr(sixs, "А500") > 0 Then
                    sixs = Replace(sixs, "А500", "А500С")
                End If
                If InStr(sixs, "А400") > 0 Then
                    sixs = Replace(sixs, "А400", "А400С")
                End If

            End If

            ' Only 18 diameters from 3 to 40 are handled; any other j passes through without a
            ' transaction. Each handled j gets four bar types named "<j>-" followed by one of the
            ' four grade names.
            For j = 3 To 40

                If (j = 3) Or (j = 4) Or (j = 5) Or (j = 6) Or (j = 7) Or (j = 8) Or (j = 10) Or (j = 12) Or (j = 14) Or (j = 16) Or (j = 18) Or (j = 20) Or (j = 22) Or (j = 25) Or (j = 28) Or (j = 32) Or (j = 36) Or (j = 40) Then
                    ' -1 means no existing bar type has that exact name, so a new one is created
                    ' below.
                    Dim n1 As Short = -1
                    Dim n2 As Short = -1
                    Dim n3 As Short = -1
                    Dim n4 As Short = -1
                    If (level_count >= 1) Then
                        ' Names are compared exactly, and when several bar types share a name the
                        ' last one in collector order wins.
                        For i_count = 0 To level_count - 1
                            If (Format$(j, "0") + "-" + six = revitLevels2(i_count).Name) Then n1 = CShort(i_count)
                            If (Format$(j, "0") + "-" + six_ = revitLevels2(i_count).Name) Then n2 = CShort(i_count)

                            If (Format$(j, "0") + "-" + sixs = revitLevels2(i_count).Name) Then n3 = CShort(i_count)
                            If (Format$(j, "0") + "-" + sixs_ = revitLevels2(i_count).Name) Then n4 = CShort(i_count)


                        Next

                    End If
                    ' One transaction per handled diameter groups the creation or update of its
                    ' four types.
                    Dim tr As New Transaction(doc, "RvtCmd_InsertFamily")
                    tr.Start()

                    ' Each diameter block repeats the same four steps for F1, F2, S1 and S2: reuse
                    ' the found type or create one, then set the diameter, the name and both bend
                    ' diameters.
                    If (j = 3) Then
                        If n1 >= 0 Then
                            ' The collector filtered on RebarBarType, so the cast holds for any
                            ' index the name search found.
                            rebarType3 = CType(revitLevels2(n1), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            ' RebarBarType.Create adds a new bar type to the document, which is
                            ' why this runs inside the open transaction.
                            rebarType3 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)

                        End If
                        ' j is a diameter in millimetres divided by _foot_to_mm, the same factor
                        ' that converts the level elevation into delev further down.
                        rebarType3.BarDiameter = (j / _foot_to_mm)
                        ' On a reused type this writes back the name it was found by; on a new
                        ' type it sets the name that the lookup above will find on the next run.
                        rebarType3.Name = Format$(j, "0") + "-" + six
                        ' For diameters up to 18 the bend diameter is 2.5 times the bar diameter:
                        ' j = 3 gives 7.5 before conversion.
                        rebarType3.StandardBendDiameter = 2.5 * j / _foot_to_mm
                        rebarType3.StandardHookBendDiameter = rebarType3.StandardBendDiameter
                        If n2 >= 0 Then
                            rebarType_3 = CType(revitLevels2(n2), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarType_3 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarType_3.BarDiameter = (j / _foot_to_mm)
                        rebarType_3.Name = Format$(j, "0") + "-" + six_
                        rebarType_3.StandardBendDiameter = 2.5 * j / _foot_to_mm
                        ' The hook value is copied from the F1 type of the same diameter, which
                        ' was just given the same bend diameter, so all four types end with equal
                        ' values.
                        rebarType_3.StandardHookBendDiameter = rebarType3.StandardBendDiameter
                        If n3 >= 0 Then
                            rebarTypes3 = CType(revitLevels2(n3), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarTypes3 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarTypes3.BarDiameter = (j / _foot_to_mm)
                        rebarTypes3.Name = Format$(j, "0") + "-" + sixs
                        rebarTypes3.StandardBendDiameter = 2.5 * j / _foot_to_mm
                        rebarTypes3.StandardHookBendDiameter = rebarType3.StandardBendDiameter

                        If n4 >= 0 Then
                            rebarTypes_3 = CType(revitLevels2(n4), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarTypes_3 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarTypes_3.BarDiameter = (j / _foot_to_mm)
                        rebarTypes_3.Name = Format$(j, "0") + "-" + sixs_
                        rebarTypes_3.StandardBendDiameter = 2.5 * j / _foot_to_mm
                        rebarTypes_3.StandardHookBendDiameter = rebarType3.StandardBendDiameter

                    End If

                    ' Diameter 4 follows the same pattern; the bend diameter is 2.5 × 4 = 10
                    ' before conversion.
                    If (j = 4) Then
                        If n1 >= 0 Then
                            rebarType4 = CType(revitLevels2(n1), Autodesk.Revit.DB.Structure.RebarBarType)

                        Else
                            rebarType4 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarType4.BarDiameter = (j / _foot_to_mm)
                        rebarType4.Name = Format$(j, "0") + "-" + six
                        rebarType4.StandardBendDiameter = 2.5 * j / _foot_to_mm
                        rebarType4.StandardHookBendDiameter = rebarType4.StandardBendDiameter

                        If n2 >= 0 Then
                            rebarType_4 = CType(revitLevels2(n2), Autodesk.Revit.DB.Structure.RebarBarType)

                        Else
                            rebarType_4 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarType_4.BarDiameter = (j / _foot_to_mm)
                        rebarType_4.Name = Format$(j, "0") + "-" + six_
                        rebarType_4.StandardBendDiameter = 2.5 * j / _foot_to_mm
                        rebarType_4.StandardHookBendDiameter = rebarType4.StandardBendDiameter

                        If n3 >= 0 Then
                            rebarTypes4 = CType(revitLevels2(n3), Autodesk.Revit.DB.Structure.RebarBarType)

                        Else
                            rebarTypes4 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarTypes4.BarDiameter = (j / _foot_to_mm)
                        rebarTypes4.Name = Format$(j, "0") + "-" + sixs
                        rebarTypes4.StandardBendDiameter = 2.5 * j / _foot_to_mm
                        rebarTypes4.StandardHookBendDiameter = rebarType4.StandardBendDiameter

                        If n4 >= 0 Then
                            rebarTypes_4 = CType(revitLevels2(n4), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarTypes_4 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarTypes_4.BarDiameter = (j / _foot_to_mm)
                        rebarTypes_4.Name = Format$(j, "0") + "-" + sixs_
                        rebarTypes_4.StandardBendDiameter = 2.5 * j / _foot_to_mm
                        rebarTypes_4.StandardHookBendDiameter = rebarType4.StandardBendDiameter

                    End If

                    If (j = 5) Then

                        If n1 >= 0 Then
                            rebarType5 = CType(revitLevels2(n1), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarType5 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarType5.BarDiameter = (j / _foot_to_mm)
                        rebarType5.Name = Format$(j, "0") + "-" + six
                        rebarType5.StandardBendDiameter = 2.5 * j / _foot_to_mm
                        rebarType5.StandardHookBendDiameter = rebarType5.StandardBendDiameter

                        If n2 >= 0 Then
                            rebarType_5 = CType(revitLevels2(n2), Autodesk.Revit.DB.Structure.RebarBarType)

                        Else
                            rebarType_5 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarType_5.BarDiameter = (j / _foot_to_mm)
                        rebarType_5.Name = Format$(j, "0") + "-" + six_
                        rebarType_5.StandardBendDiameter = 2.5 * j / _foot_to_mm
                        rebarType_5.StandardHookBendDiameter = rebarType5.StandardBendDiameter

                        If n3 >= 0 Then
                            rebarTypes5 = CType(revitLevels2(n3), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarTypes5 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarTypes5.BarDiameter = (j / _foot_to_mm)
                        rebarTypes5.Name = Format$(j, "0") + "-" + sixs
                        rebarTypes5.StandardBendDiameter = 2.5 * j / _foot_to_mm
                        rebarTypes5.StandardHookBendDiameter = rebarType5.StandardBendDiameter

                        If n4 >= 0 Then
                            rebarTypes_5 = CType(revitLevels2(n4), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarTypes_5 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarTypes_5.BarDiameter = (j / _foot_to_mm)
                        rebarTypes_5.Name = Format$(j, "0") + "-" + sixs_
                        rebarTypes_5.StandardBendDiameter = 2.5 * j / _foot_to_mm
                        rebarTypes_5.StandardHookBendDiameter = rebarType5.StandardBendDiameter

                    End If

                    If (j = 6) Then
                        If n1 >= 0 Then
                            rebarType6 = CType(revitLevels2(n1), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarType6 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarType6.BarDiameter = (j / _foot_to_mm)
                        rebarType6.Name = Format$(j, "0") + "-" + six
                        rebarType6.StandardBendDiameter = 2.5 * j / _foot_to_mm
                        rebarType6.StandardHookBendDiameter = rebarType6.StandardBendDiameter

                        If n2 >= 0 Then
                            rebarType_6 = CType(revitLevels2(n2), Autodesk.Revit.DB.Structure.RebarBarType)

                        Else
                            rebarType_6 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarType_6.BarDiameter = (j / _foot_to_mm)
                        rebarType_6.Name = Format$(j, "0") + "-" + six_
                        rebarType_6.StandardBendDiameter = 2.5 * j / _foot_to_mm
                        rebarType_6.StandardHookBendDiameter = rebarType6.StandardBendDiameter

                        If n3 >= 0 Then
                            rebarTypes6 = CType(revitLevels2(n3), Autodesk.Revit.DB.Structure.RebarBarType)

                        Else
                            rebarTypes6 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarTypes6.BarDiameter = (j / _foot_to_mm)
                        rebarTypes6.Name = Format$(j, "0") + "-" + sixs
                        rebarTypes6.StandardBendDiameter = 2.5 * j / _foot_to_mm
                        rebarTypes6.StandardHookBendDiameter = rebarType6.StandardBendDiameter

                        If n4 >= 0 Then
                            rebarTypes_6 = CType(revitLevels2(n4), Autodesk.Revit.DB.Structure.RebarBarType)

                        Else
                            rebarTypes_6 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarTypes_6.BarDiameter = (j / _foot_to_mm)
                        rebarTypes_6.Name = Format$(j, "0") + "-" + sixs_
                        rebarTypes_6.StandardBendDiameter = 2.5 * j / _foot_to_mm
                        rebarTypes_6.StandardHookBendDiameter = rebarType6.StandardBendDiameter

                    End If

                    If (j = 7) Then

                        If n1 >= 0 Then
                            rebarType7 = CType(revitLevels2(n1), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarType7 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarType7.BarDiameter = (j / _foot_to_mm)
                        rebarType7.Name = Format$(j, "0") + "-" + six
                        rebarType7.StandardBendDiameter = 2.5 * j / _foot_to_mm
                        rebarType7.StandardHookBendDiameter = rebarType7.StandardBendDiameter

                        If n2 >= 0 Then
                            rebarType_7 = CType(revitLevels2(n2), Autodesk.Revit.DB.Structure.RebarBarType)

                        Else
                            rebarType_7 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarType_7.BarDiameter = (j / _foot_to_mm)
                        rebarType_7.Name = Format$(j, "0") + "-" + six_
                        rebarType_7.StandardBendDiameter = 2.5 * j / _foot_to_mm
                        rebarType_7.StandardHookBendDiameter = rebarType7.StandardBendDiameter

                        If n3 >= 0 Then
                            rebarTypes7 = CType(revitLevels2(n3), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarTypes7 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarTypes7.BarDiameter = (j / _foot_to_mm)
                        rebarTypes7.Name = Format$(j, "0") + "-" + sixs
                        rebarTypes7.StandardBendDiameter = 2.5 * j / _foot_to_mm
                        rebarTypes7.StandardHookBendDiameter = rebarType7.StandardBendDiameter

                        If n4 >= 0 Then
                            rebarTypes_7 = CType(revitLevels2(n4), Autodesk.Revit.DB.Structure.RebarBarType)

                        Else
                            rebarTypes_7 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarTypes_7.BarDiameter = (j / _foot_to_mm)
                        rebarTypes_7.Name = Format$(j, "0") + "-" + sixs_
                        rebarTypes_7.StandardBendDiameter = 2.5 * j / _foot_to_mm
                        rebarTypes_7.StandardHookBendDiameter = rebarType7.StandardBendDiameter

                    End If

                    If (j = 8) Then
                        If n1 >= 0 Then
                            rebarType8 = CType(revitLevels2(n1), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarType8 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarType8.BarDiameter = (j / _foot_to_mm)
                        rebarType8.Name = Format$(j, "0") + "-" + six
                        rebarType8.StandardBendDiameter = 2.5 * j / _foot_to_mm
                        rebarType8.StandardHookBendDiameter = rebarType8.StandardBendDiameter

                        If n2 >= 0 Then
                            rebarType_8 = CType(revitLevels2(n2), Autodesk.Revit.DB.Structure.RebarBarType)

                        Else
                            rebarType_8 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarType_8.BarDiameter = (j / _foot_to_mm)
                        rebarType_8.Name = Format$(j, "0") + "-" + six_
                        rebarType_8.StandardBendDiameter = 2.5 * j / _foot_to_mm
                        rebarType_8.StandardHookBendDiameter = rebarType8.StandardBendDiameter

                        If n3 >= 0 Then
                            rebarTypes8 = CType(revitLevels2(n3), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarTypes8 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarTypes8.BarDiameter = (j / _foot_to_mm)
                        rebarTypes8.Name = Format$(j, "0") + "-" + sixs
                        rebarTypes8.StandardBendDiameter = 2.5 * j / _foot_to_mm
                        rebarTypes8.StandardHookBendDiameter = rebarType8.StandardBendDiameter

                        If n4 >= 0 Then
                            rebarTypes_8 = CType(revitLevels2(n4), Autodesk.Revit.DB.Structure.RebarBarType)

                        Else
                            rebarTypes_8 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarTypes_8.BarDiameter = (j / _foot_to_mm)
                        rebarTypes_8.Name = Format$(j, "0") + "-" + sixs_
                        rebarTypes_8.StandardBendDiameter = 2.5 * j / _foot_to_mm
                        rebarTypes_8.StandardHookBendDiameter = rebarType8.StandardBendDiameter

                    End If
                    ' Diameter 10: the bend diameter is 2.5 × 10 = 25 before conversion.
                    If (j = 10) Then
                        If n1 >= 0 Then
                            rebarType10 = CType(revitLevels2(n1), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarType10 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarType10.BarDiameter = (j / _foot_to_mm)
                        rebarType10.Name = Format$(j, "0") + "-" + six
                        rebarType10.StandardBendDiameter = 2.5 * j / _foot_to_mm
                        rebarType10.StandardHookBendDiameter = rebarType10.StandardBendDiameter

                        If n2 >= 0 Then
                            rebarType_10 = CType(revitLevels2(n2), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarType_10 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarType_10.BarDiameter = (j / _foot_to_mm)
                        rebarType_10.Name = Format$(j, "0") + "-" + six_
                        rebarType_10.StandardBendDiameter = 2.5 * j / _foot_to_mm
                        rebarType_10.StandardHookBendDiameter = rebarType10.StandardBendDiameter

                        If n3 >= 0 Then
                            rebarTypes10 = CType(revitLevels2(n3), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarTypes10 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarTypes10.BarDiameter = (j / _foot_to_mm)
                        rebarTypes10.Name = Format$(j, "0") + "-" + sixs
                        rebarTypes10.StandardBendDiameter = 2.5 * j / _foot_to_mm
                        rebarTypes10.StandardHookBendDiameter = rebarType10.StandardBendDiameter

                        If n4 >= 0 Then
                            rebarTypes_10 = CType(revitLevels2(n4), Autodesk.Revit.DB.Structure.RebarBarType)

                        Else
                            rebarTypes_10 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarTypes_10.BarDiameter = (j / _foot_to_mm)
                        rebarTypes_10.Name = Format$(j, "0") + "-" + sixs_
                        rebarTypes_10.StandardBendDiameter = 2.5 * j / _foot_to_mm
                        rebarTypes_10.StandardHookBendDiameter = rebarType10.StandardBendDiameter

                    End If
                    ' Diameter 12: the bend diameter is 2.5 × 12 = 30 before conversion.
                    If (j = 12) Then
                        If n1 >= 0 Then
                            rebarType12 = CType(revitLevels2(n1), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarType12 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarType12.BarDiameter = (j / _foot_to_mm)
                        rebarType12.Name = Format$(j, "0") + "-" + six
                        rebarType12.StandardBendDiameter = 2.5 * j / _foot_to_mm
                        rebarType12.StandardHookBendDiameter = rebarType12.StandardBendDiameter

                        If n2 >= 0 Then
                            rebarType_12 = CType(revitLevels2(n2), Autodesk.Revit.DB.Structure.RebarBarType)

                        Else
                            rebarType_12 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If

                        rebarType_12.BarDiameter = (j / _foot_to_mm)
                        rebarType_12.Name = Format$(j, "0") + "-" + six_
                        rebarType_12.StandardBendDiameter = 2.5 * j / _foot_to_mm
                        rebarType_12.StandardHookBendDiameter = rebarType12.StandardBendDiameter

                        If n3 >= 0 Then
                            rebarTypes12 = CType(revitLevels2(n3), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarTypes12 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If

                        rebarTypes12.BarDiameter = (j / _foot_to_mm)
                        rebarTypes12.Name = Format$(j, "0") + "-" + sixs
                        rebarTypes12.StandardBendDiameter = 2.5 * j / _foot_to_mm
                        rebarTypes12.StandardHookBendDiameter = rebarType12.StandardBendDiameter

                        If n4 >= 0 Then
                            rebarTypes_12 = CType(revitLevels2(n4), Autodesk.Revit.DB.Structure.RebarBarType)

                        Else
                            rebarTypes_12 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarTypes_12.BarDiameter = (j / _foot_to_mm)
                        rebarTypes_12.Name = Format$(j, "0") + "-" + sixs_
                        rebarTypes_12.StandardBendDiameter = 2.5 * j / _foot_to_mm
                        rebarTypes_12.StandardHookBendDiameter = rebarType12.StandardBendDiameter

                    End If
                    If (j = 14) Then
                        If n1 >= 0 Then
                            rebarType14 = CType(revitLevels2(n1), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarType14 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarType14.BarDiameter = (j / _foot_to_mm)
                        rebarType14.Name = Format$(j, "0") + "-" + six
                        rebarType14.StandardBendDiameter = 2.5 * j / _foot_to_mm
                        rebarType14.StandardHookBendDiameter = rebarType14.StandardBendDiameter

                        If n2 >= 0 Then
                            rebarType_14 = CType(revitLevels2(n2), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarType_14 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarType_14.BarDiameter = (j / _foot_to_mm)
                        rebarType_14.Name = Format$(j, "0") + "-" + six_
                        rebarType_14.StandardBendDiameter = 2.5 * j / _foot_to_mm
                        rebarType_14.StandardHookBendDiameter = rebarType14.StandardBendDiameter

                        If n3 >= 0 Then
                            rebarTypes14 = CType(revitLevels2(n3), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarTypes14 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarTypes14.BarDiameter = (j / _foot_to_mm)
                        rebarTypes14.Name = Format$(j, "0") + "-" + sixs
                        rebarTypes14.StandardBendDiameter = 2.5 * j / _foot_to_mm
                        rebarTypes14.StandardHookBendDiameter = rebarType14.StandardBendDiameter

                        If n4 >= 0 Then
                            rebarTypes_14 = CType(revitLevels2(n4), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarTypes_14 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarTypes_14.BarDiameter = (j / _foot_to_mm)
                        rebarTypes_14.Name = Format$(j, "0") + "-" + sixs_
                        rebarTypes_14.StandardBendDiameter = 2.5 * j / _foot_to_mm
                        rebarTypes_14.StandardHookBendDiameter = rebarType14.StandardBendDiameter

                    End If
                    If (j = 16) Then
                        If n1 >= 0 Then
                            rebarType16 = CType(revitLevels2(n1), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarType16 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarType16.BarDiameter = (j / _foot_to_mm)
                        rebarType16.Name = Format$(j, "0") + "-" + six
                        rebarType16.StandardBendDiameter = 2.5 * j / _foot_to_mm
                        rebarType16.StandardHookBendDiameter = rebarType16.StandardBendDiameter

                        If n2 >= 0 Then
                            rebarType_16 = CType(revitLevels2(n2), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarType_16 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarType_16.BarDiameter = (j / _foot_to_mm)
                        rebarType_16.Name = Format$(j, "0") + "-" + six_
                        rebarType_16.StandardBendDiameter = 2.5 * j / _foot_to_mm
                        rebarType_16.StandardHookBendDiameter = rebarType16.StandardBendDiameter

                        If n3 >= 0 Then
                            rebarTypes16 = CType(revitLevels2(n3), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarTypes16 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarTypes16.BarDiameter = (j / _foot_to_mm)
                        rebarTypes16.Name = Format$(j, "0") + "-" + sixs
                        rebarTypes16.StandardBendDiameter = 2.5 * j / _foot_to_mm
                        rebarTypes16.StandardHookBendDiameter = rebarType16.StandardBendDiameter

                        If n4 >= 0 Then
                            rebarTypes_16 = CType(revitLevels2(n4), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarTypes_16 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarTypes_16.BarDiameter = (j / _foot_to_mm)
                        rebarTypes_16.Name = Format$(j, "0") + "-" + sixs_
                        rebarTypes_16.StandardBendDiameter = 2.5 * j / _foot_to_mm
                        rebarTypes_16.StandardHookBendDiameter = rebarType16.StandardBendDiameter

                    End If
                    ' Diameter 18 is the last one with the 2.5 factor: 2.5 × 18 = 45 before
                    ' conversion.
                    If (j = 18) Then
                        If n1 >= 0 Then
                            rebarType18 = CType(revitLevels2(n1), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarType18 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarType18.BarDiameter = (j / _foot_to_mm)
                        rebarType18.Name = Format$(j, "0") + "-" + six
                        rebarType18.StandardBendDiameter = 2.5 * j / _foot_to_mm
                        rebarType18.StandardHookBendDiameter = rebarType18.StandardBendDiameter

                        If n2 >= 0 Then
                            rebarType_18 = CType(revitLevels2(n2), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarType_18 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarType_18.BarDiameter = (j / _foot_to_mm)
                        rebarType_18.Name = Format$(j, "0") + "-" + six_
                        rebarType_18.StandardBendDiameter = 2.5 * j / _foot_to_mm
                        rebarType_18.StandardHookBendDiameter = rebarType18.StandardBendDiameter

                        If n3 >= 0 Then
                            rebarTypes18 = CType(revitLevels2(n3), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarTypes18 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarTypes18.BarDiameter = (j / _foot_to_mm)
                        rebarTypes18.Name = Format$(j, "0") + "-" + sixs
                        rebarTypes18.StandardBendDiameter = 2.5 * j / _foot_to_mm
                        rebarTypes18.StandardHookBendDiameter = rebarType18.StandardBendDiameter

                        If n4 >= 0 Then
                            rebarTypes_18 = CType(revitLevels2(n4), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarTypes_18 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarTypes_18.BarDiameter = (j / _foot_to_mm)
                        rebarTypes_18.Name = Format$(j, "0") + "-" + sixs_
                        rebarTypes_18.StandardBendDiameter = 2.5 * j / _foot_to_mm
                        rebarTypes_18.StandardHookBendDiameter = rebarType18.StandardBendDiameter

                    End If
                    If (j = 20) Then
                        If n1 >= 0 Then
                            rebarType20 = CType(revitLevels2(n1), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarType20 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarType20.BarDiameter = (j / _foot_to_mm)
                        rebarType20.Name = Format$(j, "0") + "-" + six
                        ' From 20 upward the factor becomes 4: j = 20 gives a bend diameter of 80
                        ' before conversion.
                        rebarType20.StandardBendDiameter = 4 * j / _foot_to_mm
                        rebarType20.StandardHookBendDiameter = rebarType20.StandardBendDiameter

                        If n2 >= 0 Then
                            rebarType_20 = CType(revitLevels2(n2), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarType_20 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarType_20.BarDiameter = (j / _foot_to_mm)
                        rebarType_20.Name = Format$(j, "0") + "-" + six_
                        rebarType_20.StandardBendDiameter = 4 * j / _foot_to_mm
                        rebarType_20.StandardHookBendDiameter = rebarType20.StandardBendDiameter

                        If n3 >= 0 Then
                            rebarTypes20 = CType(revitLevels2(n3), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarTypes20 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarTypes20.BarDiameter = (j / _foot_to_mm)
                        rebarTypes20.Name = Format$(j, "0") + "-" + sixs
                        rebarTypes20.StandardBendDiameter = 4 * j / _foot_to_mm
                        rebarTypes20.StandardHookBendDiameter = rebarType20.StandardBendDiameter

                        If n4 >= 0 Then
                            rebarTypes_20 = CType(revitLevels2(n4), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarTypes_20 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarTypes_20.BarDiameter = (j / _foot_to_mm)
                        rebarTypes_20.Name = Format$(j, "0") + "-" + sixs_
                        rebarTypes_20.StandardBendDiameter = 4 * j / _foot_to_mm
                        rebarTypes_20.StandardHookBendDiameter = rebarType20.StandardBendDiameter

                    End If
                    If (j = 22) Then
                        If n1 >= 0 Then
                            rebarType22 = CType(revitLevels2(n1), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarType22 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarType22.BarDiameter = (j / _foot_to_mm)
                        rebarType22.Name = Format$(j, "0") + "-" + six
                        rebarType22.StandardBendDiameter = 4 * j / _foot_to_mm
                        rebarType22.StandardHookBendDiameter = rebarType22.StandardBendDiameter

                        If n2 >= 0 Then
                            rebarType_22 = CType(revitLevels2(n2), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarType_22 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarType_22.BarDiameter = (j / _foot_to_mm)
                        rebarType_22.Name = Format$(j, "0") + "-" + six_
                        rebarType_22.StandardBendDiameter = 4 * j / _foot_to_mm
                        rebarType_22.StandardHookBendDiameter = rebarType22.StandardBendDiameter

                        If n3 >= 0 Then
                            rebarTypes22 = CType(revitLevels2(n3), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarTypes22 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarTypes22.BarDiameter = (j / _foot_to_mm)
                        rebarTypes22.Name = Format$(j, "0") + "-" + sixs
                        rebarTypes22.StandardBendDiameter = 4 * j / _foot_to_mm
                        rebarTypes22.StandardHookBendDiameter = rebarType22.StandardBendDiameter

                        If n4 >= 0 Then
                            rebarTypes_22 = CType(revitLevels2(n4), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarTypes_22 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarTypes_22.BarDiameter = (j / _foot_to_mm)
                        rebarTypes_22.Name = Format$(j, "0") + "-" + sixs_
                        rebarTypes_22.StandardBendDiameter = 4 * j / _foot_to_mm
                        rebarTypes_22.StandardHookBendDiameter = rebarType22.StandardBendDiameter

                    End If
                    ' Diameter 25: the bend diameter is 4 × 25 = 100 before conversion.
                    If (j = 25) Then
                        If n1 >= 0 Then
                            rebarType25 = CType(revitLevels2(n1), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarType25 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarType25.BarDiameter = (j / _foot_to_mm)
                        rebarType25.Name = Format$(j, "0") + "-" + six
                        rebarType25.StandardBendDiameter = 4 * j / _foot_to_mm
                        rebarType25.StandardHookBendDiameter = rebarType25.StandardBendDiameter

                        If n2 >= 0 Then
                            rebarType_25 = CType(revitLevels2(n2), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarType_25 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarType_25.BarDiameter = (j / _foot_to_mm)
                        rebarType_25.Name = Format$(j, "0") + "-" + six_
                        rebarType_25.StandardBendDiameter = 4 * j / _foot_to_mm
                        rebarType_25.StandardHookBendDiameter = rebarType25.StandardBendDiameter

                        If n3 >= 0 Then
                            rebarTypes25 = CType(revitLevels2(n3), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarTypes25 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarTypes25.BarDiameter = (j / _foot_to_mm)
                        rebarTypes25.Name = Format$(j, "0") + "-" + sixs
                        rebarTypes25.StandardBendDiameter = 4 * j / _foot_to_mm
                        rebarTypes25.StandardHookBendDiameter = rebarType25.StandardBendDiameter

                        If n4 >= 0 Then
                            rebarTypes_25 = CType(revitLevels2(n4), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarTypes_25 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarTypes_25.BarDiameter = (j / _foot_to_mm)
                        rebarTypes_25.Name = Format$(j, "0") + "-" + sixs_
                        rebarTypes_25.StandardBendDiameter = 4 * j / _foot_to_mm
                        rebarTypes_25.StandardHookBendDiameter = rebarType25.StandardBendDiameter

                    End If
                    If (j = 28) Then
                        If n1 >= 0 Then
                            rebarType28 = CType(revitLevels2(n1), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarType28 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarType28.BarDiameter = (j / _foot_to_mm)
                        rebarType28.Name = Format$(j, "0") + "-" + six
                        rebarType28.StandardBendDiameter = 4 * j / _foot_to_mm
                        rebarType28.StandardHookBendDiameter = rebarType28.StandardBendDiameter

                        If n2 >= 0 Then
                            rebarType_28 = CType(revitLevels2(n2), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarType_28 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarType_28.BarDiameter = (j / _foot_to_mm)
                        rebarType_28.Name = Format$(j, "0") + "-" + six_
                        rebarType_28.StandardBendDiameter = 4 * j / _foot_to_mm
                        rebarType_28.StandardHookBendDiameter = rebarType28.StandardBendDiameter

                        If n3 >= 0 Then
                            rebarTypes28 = CType(revitLevels2(n3), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarTypes28 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarTypes28.BarDiameter = (j / _foot_to_mm)
                        rebarTypes28.Name = Format$(j, "0") + "-" + sixs
                        rebarTypes28.StandardBendDiameter = 4 * j / _foot_to_mm
                        rebarTypes28.StandardHookBendDiameter = rebarType28.StandardBendDiameter

                        If n4 >= 0 Then
                            rebarTypes_28 = CType(revitLevels2(n4), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarTypes_28 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarTypes_28.BarDiameter = (j / _foot_to_mm)
                        rebarTypes_28.Name = Format$(j, "0") + "-" + sixs_
                        rebarTypes_28.StandardBendDiameter = 4 * j / _foot_to_mm
                        rebarTypes_28.StandardHookBendDiameter = rebarType28.StandardBendDiameter

                    End If
                    If (j = 32) Then
                        If n1 >= 0 Then
                            rebarType32 = CType(revitLevels2(n1), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarType32 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarType32.BarDiameter = (j / _foot_to_mm)
                        rebarType32.Name = Format$(j, "0") + "-" + six
                        rebarType32.StandardBendDiameter = 4 * j / _foot_to_mm
                        rebarType32.StandardHookBendDiameter = rebarType32.StandardBendDiameter

                        If n2 >= 0 Then
                            rebarType_32 = CType(revitLevels2(n2), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarType_32 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarType_32.BarDiameter = (j / _foot_to_mm)
                        rebarType_32.Name = Format$(j, "0") + "-" + six_
                        rebarType_32.StandardBendDiameter = 4 * j / _foot_to_mm
                        rebarType_32.StandardHookBendDiameter = rebarType32.StandardBendDiameter

                        If n3 >= 0 Then
                            rebarTypes32 = CType(revitLevels2(n3), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarTypes32 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarTypes32.BarDiameter = (j / _foot_to_mm)
                        rebarTypes32.Name = Format$(j, "0") + "-" + sixs
                        rebarTypes32.StandardBendDiameter = 4 * j / _foot_to_mm
                        rebarTypes32.StandardHookBendDiameter = rebarType32.StandardBendDiameter

                        If n4 >= 0 Then
                            rebarTypes_32 = CType(revitLevels2(n4), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarTypes_32 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarTypes_32.BarDiameter = (j / _foot_to_mm)
                        rebarTypes_32.Name = Format$(j, "0") + "-" + sixs_
                        rebarTypes_32.StandardBendDiameter = 4 * j / _foot_to_mm
                        rebarTypes_32.StandardHookBendDiameter = rebarType32.StandardBendDiameter

                    End If
                    If (j = 36) Then
                        If n1 >= 0 Then
                            rebarType36 = CType(revitLevels2(n1), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarType36 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarType36.BarDiameter = (j / _foot_to_mm)
                        rebarType36.Name = Format$(j, "0") + "-" + six
                        rebarType36.StandardBendDiameter = 4 * j / _foot_to_mm
                        rebarType36.StandardHookBendDiameter = rebarType36.StandardBendDiameter

                        If n2 >= 0 Then
                            rebarType_36 = CType(revitLevels2(n2), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarType_36 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarType_36.BarDiameter = (j / _foot_to_mm)
                        rebarType_36.Name = Format$(j, "0") + "-" + six_
                        rebarType_36.StandardBendDiameter = 4 * j / _foot_to_mm
                        rebarType_36.StandardHookBendDiameter = rebarType36.StandardBendDiameter

                        If n3 >= 0 Then
                            rebarTypes36 = CType(revitLevels2(n3), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarTypes36 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarTypes36.BarDiameter = (j / _foot_to_mm)
                        rebarTypes36.Name = Format$(j, "0") + "-" + sixs
                        rebarTypes36.StandardBendDiameter = 4 * j / _foot_to_mm
                        rebarTypes36.StandardHookBendDiameter = rebarType36.StandardBendDiameter

                        If n4 >= 0 Then
                            rebarTypes_36 = CType(revitLevels2(n4), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarTypes_36 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarTypes_36.BarDiameter = (j / _foot_to_mm)
                        rebarTypes_36.Name = Format$(j, "0") + "-" + sixs_
                        rebarTypes_36.StandardBendDiameter = 4 * j / _foot_to_mm
                        rebarTypes_36.StandardHookBendDiameter = rebarType36.StandardBendDiameter

                    End If
                    ' Diameter 40 is the largest handled: the bend diameter is 4 × 40 = 160 before
                    ' conversion.
                    If (j = 40) Then
                        If n1 >= 0 Then
                            rebarType40 = CType(revitLevels2(n1), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarType40 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarType40.BarDiameter = (j / _foot_to_mm)
                        rebarType40.Name = Format$(j, "0") + "-" + six
                        rebarType40.StandardBendDiameter = 4 * j / _foot_to_mm
                        rebarType40.StandardHookBendDiameter = rebarType40.StandardBendDiameter

                        If n2 >= 0 Then
                            rebarType_40 = CType(revitLevels2(n2), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarType_40 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarType_40.BarDiameter = (j / _foot_to_mm)
                        rebarType_40.Name = Format$(j, "0") + "-" + six_
                        rebarType_40.StandardBendDiameter = 4 * j / _foot_to_mm
                        rebarType_40.StandardHookBendDiameter = rebarType40.StandardBendDiameter

                        If n3 >= 0 Then
                            rebarTypes40 = CType(revitLevels2(n3), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarTypes40 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarTypes40.BarDiameter = (j / _foot_to_mm)
                        rebarTypes40.Name = Format$(j, "0") + "-" + sixs
                        rebarTypes40.StandardBendDiameter = 4 * j / _foot_to_mm
                        rebarTypes40.StandardHookBendDiameter = rebarType40.StandardBendDiameter

                        If n4 >= 0 Then
                            rebarTypes_40 = CType(revitLevels2(n4), Autodesk.Revit.DB.Structure.RebarBarType)
                        Else
                            rebarTypes_40 = Autodesk.Revit.DB.Structure.RebarBarType.Create(doc)
                        End If
                        rebarTypes_40.BarDiameter = (j / _foot_to_mm)
                        rebarTypes_40.Name = Format$(j, "0") + "-" + sixs_
                        rebarTypes_40.StandardBendDiameter = 4 * j / _foot_to_mm
                        rebarTypes_40.StandardHookBendDiameter = rebarType40.StandardBendDiameter

                    End If
                    ' Committing per diameter keeps the types of earlier diameters in the document
                    ' even if a later block throws; the Catch below rethrows after cleanup.
                    tr.Commit()
                End If
87:
            Next

            ' delev is the chosen level's elevation multiplied by _foot_to_mm; level1 has been set
            ' on every path that reaches this point.
            delev = level1.Elevation * _foot_to_mm

            ' The next field after the four grade names is the item count that sizes the progress
            ' bar.
            Input(1, ix)

            ' Values below 2 are raised to 2, as in the grid branch.
            If ix > 1 Then
                dllForm.ProgressBar1.Maximum = ix
            Else

                dllForm.ProgressBar1.Maximum = 2
            End If
            ' The offsets typed on dllForm are divided by the same factor used for the bar
            ' diameters.
            dxgipro = Val(dllForm.TextBox1.Text) / _foot_to_mm
            dygipro = Val(dllForm.TextBox2.Text) / _foot_to_mm
            ' The spiral shape is prepared only when both CheckBox1 and CheckBox2 are checked.
            If (dllForm.CheckBox2.Checked And dllForm.CheckBox1.Checked) Then
                Dim collector3 As New Autodesk.Revit.DB.FilteredElementCollector(doc)
                Dim revitLevels3 As New List(Of Autodesk.Revit.DB.Element)()
                level_count = collector3.OfClass(GetType(Autodesk.Revit.DB.Structure.RebarShape)).Count()
                revitLevels3 = collector3.OfClass(GetType(Autodesk.Revit.DB.Structure.RebarShape)).ToElements()
                If (level_count >= 1) Then
                    For i_count = 0 To level_count - 1
                        ' An existing RebarShape named torevit_77 is reused, and loading is
                        ' skipped.
                        If ("torevit_77" = revitLevels3(i_count).Name) Then
                            rShape1 = revitLevels3(i_count)
                            GoTo yyyy
                        End If
                    Next
                End If

                Dim ftype As Autodesk.Revit.DB.Family
                Dim tx As New Transaction(doc, "RvtCmd_LoadFamilySymbol")
                tx.Start()
                ' LoadFamily reads torevit_77.rfa from the .rtr folder and hands the family back
                ' through ftype.
                doc.LoadFamily(String.Concat(stempdir, "torevit_77.rfa"), ftype)
                If Not ftype Is Nothing Then

                    Dim filter As New Autodesk.Revit.DB.ElementClassFilter(GetType(Autodesk.Revit.DB.Structure.RebarShape))
                    ' The first RebarShape that depends on the loaded family supplies objId;
                    ' FirstOrDefault gives Nothing when there is none.
                    objId = ftype.GetDependentElements(filter).FirstOrDefault
                Else
                    MsgBox("Не загружено семейство спирали", MsgBoxStyle.OkOnly, Nothing)
                    ' Unchecking CheckBox2 turns the spiral option off for the rest of the run.
                    dllForm.CheckBox2.Checked = False
                End If

                doc.Regenerate()
                tx.Commit()
                ' rShape1 receives the shape element for the id found above.
                rShape1 = doc.GetElement(objId)
                ' And evaluates both sides; a missing shape with the option still on gets the same
                ' message and switches the option off.
                If (rShape1 Is Nothing And dllForm.CheckBox2.Checked = True) Then
                    MsgBox("Не загружено семейство спирали", MsgBoxStyle.OkOnly, Nothing)
                    dllForm.CheckBox2.Checked = False
                End If
            End If

yyyy:
871:
            ' MakeWork is called once per pass, at most 100000 times; the loop stops when skod is
            ' "end" or the user cancels, and DoEvents between passes keeps the form responsive so
            ' a cancel can be seen.
            For i_count = 1 To 100000
                MakeWork()
                If (skod = "end") Or (istatus = -1) Then
                    Exit For
                End If
                ' srsm1 keeps the value srsm had after the latest pass.
                srsm1 = srsm

                System.Windows.Forms.Application.DoEvents()
            Next
            Catch
                ' Any error in the reinforcement work closes the input file and the form and
                ' deletes the temporary copy before the exception is rethrown to Revit; the .rfa
                ' cleanup after nolev is skipped in that case.
                FileClose(1)
                dllForm.Close()
                Kill(sf)
                Throw
            End Try
        End If
nolev:
55:
        ' Reached after normal completion, after a cancel, and when the project has no levels.
        FileClose(1)
45:
        dllForm.Close()
        ' Deletes the temporary copy, which the snapshot list contains anyway.
        Kill(sf)
        Dim arra_ As String()
        ' Lists the .rfa files in the folder of the original .rtr file as they are now, to compare
        ' each full path with the snapshot taken at the start.
        arra_ = System.IO.Directory.GetFiles(System.IO.Path.GetDirectoryName(f), "*.rfa")
        For u As Short = 0 To (arra_.Count - 1)
            For i_count = 0 To arra.Count - 1
                If arra_(u).ToString = arra(i_count).ToString Then
                    ' A path found in the snapshot is kept.
                    GoTo os
                End If
            Next
            ' Any .rfa file that appeared in the folder while the command ran is deleted.
            Kill(arra_(u).ToString)
os:
33:
        Next
        ' The reinforcement branch reports success even when the user cancelled or the project had
        ' no levels.
        Return Result.Succeeded
    End Function


End Class
