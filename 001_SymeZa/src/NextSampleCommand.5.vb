' Builds solid geometry in a Revit family document from sequential text input, and places soil
' objects in a project document from a temp file. CrExtrusion and CrExtrusion_arc turn foot values
' into a box or a vertical cylinder standing on a horizontal sketch plane. CreateFamily1 reads
' coded records from file number 1, divides millimetres by _foot_to_mm, draws each part with those
' two helpers and adds volumes to the shared fields vb_sv, vb_podg, vb_podb, vb_f and vb_podl.
' Make places family instances inside one transaction, fills their corner parameters and assigns
' materials through GetMaterial and SetMaterial. Both readers depend on fields and form controls
' set before they run, such as sf, dxgr, dygr, s_six, stip and the dllForm check boxes.
Imports System.Windows.Forms
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Autodesk.Revit.DB
Imports System.Linq

Partial Public Class NextSampleCommand
    Implements IExternalCommand

    ''' <summary>
    ''' Extrudes a closed rectangle upward by Height. The rectangle has its corner at p00, Length
    ''' along X and Width along Y. All inputs are in feet, so callers convert millimetres first.
    ''' </summary>
    Public Function CrExtrusion(ByVal family As Document, ByVal p00 As XYZ, ByVal Length As Double, ByVal Width As Double, ByVal Height As Double) As Extrusion
        Dim p01 As XYZ = p00 + New XYZ(0, Width, 0)
        Dim p02 As XYZ = p00 + New XYZ(Length, Width, 0)
        Dim p03 As XYZ = p00 + New XYZ(Length, 0, 0)
        ' The +Z normal makes the extrusion rise from p00's elevation. The loop
        ' p00→p01→p02→p03→p00 closes the profile, and NewExtrusion needs a closed profile.
        Dim geomPlane As Plane = Plane.CreateByNormalAndOrigin(New XYZ(0, 0, 1), p00)
        Dim sketchPlane As SketchPlane = SketchPlane.Create(family, geomPlane)
        Dim profile As New CurveArrArray()
        Dim Loop1 As New CurveArray()
        Loop1.Append(Line.CreateBound(p00, p01))
        Loop1.Append(Line.CreateBound(p01, p02))
        Loop1.Append(Line.CreateBound(p02, p03))
        Loop1.Append(Line.CreateBound(p03, p00))
        profile.Append(Loop1)
        CrExtrusion = family.FamilyCreate.NewExtrusion(True, profile, sketchPlane, Height)
        Return CrExtrusion
    End Function
    ''' <summary>
    ''' Extrudes a full circle of radius Diametr / 2 upward by Height. The circle is centred on the
    ''' plane origin, so here p00 is the cylinder's centre, not a corner as in CrExtrusion.
    ''' </summary>
    Public Function CrExtrusion_arc(ByVal family As Document, ByVal p00 As XYZ, ByVal Diametr As Double, ByVal Height As Double) As Extrusion
        Dim geomPlane As Plane = Plane.CreateByNormalAndOrigin(New XYZ(0, 0, 1), p00)
        Dim sketchPlane As SketchPlane = SketchPlane.Create(family, geomPlane)
        Dim profile As New CurveArrArray()
        Dim Loop1 As New CurveArray()
        ' An arc from 0 to 2π is one closed curve, so the loop needs no other element.
        Loop1.Append(Arc.Create(geomPlane, Diametr / 2, 0, 2 * Math.PI))
        profile.Append(Loop1)
        CrExtrusion_arc = family.FamilyCreate.NewExtrusion(True, profile, sketchPlane, Height)
        Return CrExtrusion_arc
    End Function
    ''' <summary>
    ''' Returns the first Material whose Name equals materialName exactly, or Nothing when none
    ''' matches.
    ''' </summary>
    Public Function GetMaterial(ByVal family As Document, ByVal materialName As String) As Material
        'Find a material in the project by name.

        Return New FilteredElementCollector(family).
            OfClass(GetType(Material)).OfType(Of Material).OfType(Of Material).
            FirstOrDefault(Function(material) material.Name = materialName)
    End Function
    ''' <summary>
    ''' parameterName carries a material name, which is resolved with GetMaterial and stored as an
    ''' id in MATERIAL_ID_PARAM. The lookup must find the material, so callers check GetMaterial
    ''' first, as Make does.
    ''' </summary>
    Public Sub SetMaterial(family As Document, ByVal element As Element, ByVal parameterName As String)
        'Set a given material parameter to a given value.

        Dim p As Parameter = element.Parameter(BuiltInParameter.MATERIAL_ID_PARAM)
        Dim material As Material = GetMaterial(family, parameterName)
        p.Set(material.Id)
    End Sub

    ''' <summary>
    ''' Builds the soil objects from the records left in the temp file sf, one for each object:
    ''' "#&lt;material&gt;;&lt;layer&gt;;x;y;top;bottom;..." with one x;y;top;bottom group (mm, file
    ''' coordinates) per corner, four for Zenmetro-geo_4 (G) and three for Zenmetro-geo_3 (T). Each
    ''' object is an instance of the type &lt;layer&gt;_ZENMETRO at its first corner moved by dxgr,
    ''' dygr. Its parameters X1, Y1, Верх1, Низ1 ... take the corners in feet, X and Y from that
    ''' point, and its material parameter the record's material.
    ''' </summary>
    Sub Make(ByVal document As Document)
        ' n is the corner count: 4 when s_six is "G", and 3 for any other value.
        Dim n As Integer = If(s_six = "G", 4, 3)
        ' These are parameter name stems, so corner k maps to names such as X2, Y2, Верх2 and
        ' Низ2.
        Dim names As String() = {"X", "Y", "Верх", "Низ"}
        Dim t As New Transaction(document, "RvtCmd_InsertFamily")
        t.Start()
        ' Splitting on "#" leaves a short piece before the first marker. The field count check
        ' skips that piece, and any other short record, in the same way.
        For Each rec As String In Split(My.Computer.FileSystem.ReadAllText(sf), "#")
            Dim f As String() = Split(rec.Trim(), ";")
            ' A record needs the material, the layer and four values per corner: 18 fields when n
            ' = 4, or 14 when n = 3. Any extra fields are ignored.
            If f.Length < 2 + 4 * n Then Continue For
            Dim symbol As FamilySymbol = TryCast(New FilteredElementCollector(document).OfClass(GetType(FamilySymbol)).FirstOrDefault(Function(el) el.Name = f(1) & "_ZENMETRO"), FamilySymbol)
            ' Records whose layer has no matching type are skipped without any message.
            If symbol Is Nothing Then Continue For
            symbol.Activate()
            ' Val gives 0 for text it cannot parse. dxgr and dygr shift file coordinates into
            ' model coordinates.
            Dim x0 As Double = Val(f(2)) + dxgr
            Dim y0 As Double = Val(f(3)) + dygr
            Dim inst As FamilyInstance = document.Create.NewFamilyInstance(New XYZ(x0 / _foot_to_mm, y0 / _foot_to_mm, 0), symbol, [Structure].StructuralType.NonStructural)
            For k As Integer = 1 To n
                ' The fields for corner k start at index 4k-2, so k=1 reads f(2)..f(5) and k=2
                ' reads f(6)..f(9). X and Y are taken relative to the insertion point, so corner 1
                ' always gets 0, 0. For example, corner 1 at x 1000 and corner 2 at x 4000 give X2
                ' = 3000 mm before conversion.
                Dim vals As Double() = {Val(f(4 * k - 2)) + dxgr - x0, Val(f(4 * k - 1)) + dygr - y0, Val(f(4 * k)), Val(f(4 * k + 1))}
                For m As Integer = 0 To 3
                    Dim p As Parameter = inst.LookupParameter(names(m) & Format(k, "0"))
                    ' Parameters the family lacks are skipped.
                    If p IsNot Nothing Then p.Set(vals(m) / _foot_to_mm)
                Next
            Next
            ' The material is set only when that exact name exists, so SetMaterial never receives
            ' a missing material.
            If GetMaterial(document, f(0)) IsNot Nothing Then SetMaterial(document, inst, f(0))
            ' The progress bar advances one step per placed instance, capped at Maximum.
            If dllForm1.ProgressBar1.Value < dllForm1.ProgressBar1.Maximum Then dllForm1.ProgressBar1.Value += 1
        Next
        t.Commit()
    End Sub

    ''' <summary>
    ''' Reads parts as a code pair skod, skod1 followed by six mm values: x, y, z, length, width and
    ''' height. skod1 "1" draws a box and "100" a cylinder whose diameter is the length. Parts must
    ''' come in this order: posts, podg, pl1, pl2, pl3, then up to four podk. The codes "end" or
    ''' "next", or istatus = -1, stop reading where they are checked.
    ''' </summary>
    Sub CreateFamily1(ByVal family As Document)
        Dim s2 As Single
        Dim is1 As Short
        Dim zam1 As Integer
        is1 = 0

        zam1 = 0
nextf:
        ' Every code other than podg and pl1 is taken as a post, and the reader loops until one of
        ' those two appears.
        Input(1, skod) ' kod
        Input(1, skod1) ' kod
        If skod = "podg" Then GoTo next1
        If skod = "pl1" Then GoTo nextpl1
        Input(1, ix) 'Perada grani
        Input(1, iy)
        Input(1, iz)
        Input(1, il)
        Input(1, ib)
        Input(1, ih)
        lsvai = ih
        ' zam1 keeps the top elevation in mm of the latest post. pl1 later uses it to find how
        ' deep the posts enter the slab.
        zam1 = iz + ih
        If skod1 = "1" Then
            CrExtrusion(family, New XYZ(ix / _foot_to_mm, iy / _foot_to_mm, iz / _foot_to_mm), il / _foot_to_mm, ib / _foot_to_mm, ih / _foot_to_mm)
            ' s2 is the latest post's cross-section in ft². Each new post overwrites it, so later
            ' subtractions use the last post's size for all is1 posts.
            s2 = il / _foot_to_mm * ib / _foot_to_mm
        Else
            CrExtrusion_arc(family, New XYZ(ix / _foot_to_mm, iy / _foot_to_mm, iz / _foot_to_mm), il / _foot_to_mm, ih / _foot_to_mm)
            ' Only cylindrical posts add to vb_sv.
            vb_sv = vb_sv + Math.PI * ((il / _foot_to_mm) ^ 2) / 4 * ih / _foot_to_mm
            s2 = Math.PI * ((il / _foot_to_mm) ^ 2) / 4
        End If
        is1 = is1 + 1
        GoTo nextf

next1:
        ' The six values are read even when CheckBox5 is off. This keeps the file position aligned
        ' with the next record.
        If skod = "podg" And skod1 = "1" Then
            'Podgotovka
            Input(1, ix)
            Input(1, iy)
            Input(1, iz)
            Input(1, il)
            Input(1, ib)
            Input(1, ih)
            If dllForm.CheckBox5.Checked Then
                ' When CheckBox6 is checked, TextBox4 replaces the thickness from the file.
                If dllForm.CheckBox6.Checked Then ih = Val(dllForm.TextBox4.Text)
                If ih > 0 Then
                    CrExtrusion(family, New XYZ(ix / _foot_to_mm, iy / _foot_to_mm, iz / _foot_to_mm), il / _foot_to_mm, ib / _foot_to_mm, ih / _foot_to_mm)
                End If
                ' Subtracts the posts from the layer volume. For example, a 1000×1000×100 mm block
                ' with is1 = 4 loses 4 × s2 × 100 mm.
                vb_podg = il / _foot_to_mm * ib / _foot_to_mm * ih / _foot_to_mm - is1 * s2 * ih / _foot_to_mm
                ' Under stip "fund", a layer thicker than 100 mm is counted in vb_podb instead.
                If ih > 100 And stip = "fund" Then
                    vb_podb = vb_podg
                    vb_podg = 0
                End If
            End If
        End If

        ' Reads the next code pair so that the pl1 checks below see it.
        If skod = "podg" Then
            Input(1, skod)
            Input(1, skod1)
        End If

nextpl1:

        If skod = "pl1" And skod1 = "1" Then
            Input(1, ix)
            Input(1, iy)
            Input(1, iz)
            Input(1, il)
            Input(1, ib)
            Input(1, ih)
            ' zam1 becomes the post top minus the slab bottom, which is the embedment in mm. For
            ' example, a top at 500 and a bottom at 200 give 300. When posts end at or below the
            ' slab, s2 = 0 and nothing is subtracted.
            zam1 = zam1 - iz
            If zam1 <= 0 Then s2 = 0
            CrExtrusion(family, New XYZ(ix / _foot_to_mm, iy / _foot_to_mm, iz / _foot_to_mm), il / _foot_to_mm, ib / _foot_to_mm, ih / _foot_to_mm)
            vb_f = vb_f + il / _foot_to_mm * ib / _foot_to_mm * ih / _foot_to_mm - is1 * s2 * zam1 / _foot_to_mm
            ' c_zerkalo is the centre of the slab's bottom face, in feet.
            c_zerkalo = New XYZ((ix + il / 2) / _foot_to_mm, (iy + ib / 2) / _foot_to_mm, iz / _foot_to_mm)
        End If

        If skod = "pl1" And skod1 = "100" Then
            Input(1, ix)
            Input(1, iy)
            Input(1, iz)
            Input(1, il)
            Input(1, ib)
            Input(1, ih)
            CrExtrusion_arc(family, New XYZ(ix / _foot_to_mm, iy / _foot_to_mm, iz / _foot_to_mm), il / _foot_to_mm, ih / _foot_to_mm)
            vb_f = vb_f + Math.PI * ((il / _foot_to_mm) ^ 2) / 4 * ih / _foot_to_mm
        End If
        ' skod1 is read only after the stop check, so nothing past a stop code is consumed.
        Input(1, skod)

        If skod = "end" Or istatus = -1 Or skod = "next" Then GoTo k1
        Input(1, skod1)

        ' pl2 is drawn as a box here. A podk code jumps to podk with its codes already read, and
        ' any other code ends reading.
        If skod = "pl2" And skod1 = "1" Then
            Input(1, ix)
            Input(1, iy)
            Input(1, iz)
            Input(1, il)
            Input(1, ib)
            Input(1, ih)
            CrExtrusion(family, New XYZ(ix / _foot_to_mm, iy / _foot_to_mm, iz / _foot_to_mm), il / _foot_to_mm, ib / _foot_to_mm, ih / _foot_to_mm)
            vb_f = vb_f + (il / _foot_to_mm * ib / _foot_to_mm * ih / _foot_to_mm)

        ElseIf skod = "podk" Then
            GoTo podk
        ElseIf skod <> "pl2" Then
            GoTo k1
        End If

        ' The second check handles a cylindrical pl2. A skod1 other than "1" or "100" draws
        ' nothing.
        If skod = "pl2" And skod1 = "100" Then
            Input(1, ix)
            Input(1, iy)
            Input(1, iz)
            Input(1, il)
            Input(1, ib)
            Input(1, ih)
            CrExtrusion_arc(family, New XYZ(ix / _foot_to_mm, iy / _foot_to_mm, iz / _foot_to_mm), il / _foot_to_mm, ih / _foot_to_mm)
            vb_f = vb_f + (Math.PI * ((il / _foot_to_mm) ^ 2) / 4 * ih / _foot_to_mm)
        ElseIf skod = "podk" Then
            GoTo podk
        ElseIf skod <> "pl2" Then
            GoTo k1
        End If

        Input(1, skod)
        If skod = "end" Or istatus = -1 Or skod = "next" Then GoTo k1

        Input(1, skod1)
        If skod = "pl3" And skod1 = "1" Then

            Input(1, ix)
            Input(1, iy)
            Input(1, iz)
            Input(1, il)
            Input(1, ib)
            Input(1, ih)
            CrExtrusion(family, New XYZ(ix / _foot_to_mm, iy / _foot_to_mm, iz / _foot_to_mm), il / _foot_to_mm, ib / _foot_to_mm, ih / _foot_to_mm)
            vb_f = vb_f + (il / _foot_to_mm * ib / _foot_to_mm * ih / _foot_to_mm)

        ElseIf skod = "podk" Then
            GoTo podk
        ElseIf skod <> "pl3" Then
            GoTo k1
        End If

        ' A podk code falls through to the label, and any other non-pl3 code ends reading.
        If skod = "pl3" And skod1 = "100" Then
            Input(1, ix)
            Input(1, iy)
            Input(1, iz)
            Input(1, il)
            Input(1, ib)
            Input(1, ih)
            CrExtrusion_arc(family, New XYZ(ix / _foot_to_mm, iy / _foot_to_mm, iz / _foot_to_mm), il / _foot_to_mm, ih / _foot_to_mm)
            vb_f = vb_f + (Math.PI * ((il / _foot_to_mm) ^ 2) / 4 * ih / _foot_to_mm)
        ElseIf skod <> "podk" AndAlso skod <> "pl3" Then
            GoTo k1
        End If
podk:

        'podlog i balki

        If skod <> "podk" Then
            ' Arriving by fall-through, the podk codes still need reading. Arriving by GoTo, skod
            ' and skod1 already hold them, and the Else branch reads only the six values.
            Input(1, skod)
            If skod = "end" Or istatus = -1 Or skod = "next" Then GoTo k1
            Input(1, skod1)
            If skod <> "podk" Then GoTo k1
            Input(1, ix)
            Input(1, iy)
            Input(1, iz)
            Input(1, il)
            Input(1, ib)
            Input(1, ih)
        Else
            Input(1, ix)
            Input(1, iy)
            Input(1, iz)
            Input(1, il)
            Input(1, ib)
            Input(1, ih)
        End If

        If skod1 = "1" Then
            CrExtrusion(family, New XYZ(ix / _foot_to_mm, iy / _foot_to_mm, iz / _foot_to_mm), il / _foot_to_mm, ib / _foot_to_mm, ih / _foot_to_mm)
            vb_f = vb_f + (il / _foot_to_mm * ib / _foot_to_mm * ih / _foot_to_mm)
        End If
        If skod1 = "100" Then
            CrExtrusion_arc(family, New XYZ(ix / _foot_to_mm, iy / _foot_to_mm, iz / _foot_to_mm), il / _foot_to_mm, ih / _foot_to_mm)
            vb_f = vb_f + (Math.PI * ((il / _foot_to_mm) ^ 2) / 4 * ih / _foot_to_mm)
        End If

        ' With stip kol or fund, CheckBox4 on and TextBox3 positive, an extra layer TextBox3 mm
        ' thick is placed at iz + ih on the same footprint. Its volume goes to vb_podl.
        If (stip = "kol" Or stip = "fund") And skod1 = "1" And dllForm.CheckBox4.Checked And Val(dllForm.TextBox3.Text) > 0 Then
            CrExtrusion(family, New XYZ(ix / _foot_to_mm, iy / _foot_to_mm, (iz + ih) / _foot_to_mm), il / _foot_to_mm, ib / _foot_to_mm, Val(dllForm.TextBox3.Text) / _foot_to_mm)
            vb_podl = vb_podl + (il / _foot_to_mm * ib / _foot_to_mm * Val(dllForm.TextBox3.Text) / _foot_to_mm)
        End If

        If (stip = "kol" Or stip = "fund") And skod1 = "100" And dllForm.CheckBox4.Checked And Val(dllForm.TextBox3.Text) > 0 Then
            CrExtrusion_arc(family, New XYZ(ix / _foot_to_mm, iy / _foot_to_mm, (iz + ih) / _foot_to_mm), il / _foot_to_mm, Val(dllForm.TextBox3.Text) / _foot_to_mm)
            vb_podl = vb_podl + (Math.PI * ((il / _foot_to_mm) ^ 2) / 4 * Val(dllForm.TextBox3.Text) / _foot_to_mm)
        End If

        ' podkos
        Input(1, skod)
        ' Up to three more podk records follow, each handled the same way.
        If skod = "end" Or istatus = -1 Or skod = "next" Then GoTo k1
        Input(1, skod1)

        If skod = "podk" Then
            Input(1, ix)
            Input(1, iy)
            Input(1, iz)
            Input(1, il)
            Input(1, ib)
            Input(1, ih)
            ' In these records only box parts are drawn. The top layer below is still added, as a
            ' box, whatever skod1 is.
            If skod1 = "1" Then
                CrExtrusion(family, New XYZ(ix / _foot_to_mm, iy / _foot_to_mm, iz / _foot_to_mm), il / _foot_to_mm, ib / _foot_to_mm, ih / _foot_to_mm)
                vb_f = vb_f + (il / _foot_to_mm * ib / _foot_to_mm * ih / _foot_to_mm)
            End If

            If (stip = "kol" Or stip = "fund") And dllForm.CheckBox4.Checked And Val(dllForm.TextBox3.Text) > 0 Then
                CrExtrusion(family, New XYZ(ix / _foot_to_mm, iy / _foot_to_mm, (iz + ih) / _foot_to_mm), il / _foot_to_mm, ib / _foot_to_mm, Val(dllForm.TextBox3.Text) / _foot_to_mm)
                vb_podl = vb_podl + (il / _foot_to_mm * ib / _foot_to_mm * Val(dllForm.TextBox3.Text) / _foot_to_mm)
            End If

            Input(1, skod)
        Else
            GoTo k1
        End If
        If skod = "end" Or istatus = -1 Or skod = "next" Then GoTo k1
        Input(1, skod1)

        If skod = "podk" Then
            Input(1, ix)
            Input(1, iy)
            Input(1, iz)
            Input(1, il)
            Input(1, ib)
            Input(1, ih)
            If skod1 = "1" Then
                CrExtrusion(family, New XYZ(ix / _foot_to_mm, iy / _foot_to_mm, iz / _foot_to_mm), il / _foot_to_mm, ib / _foot_to_mm, ih / _foot_to_mm)
                vb_f = vb_f + (il / _foot_to_mm * ib / _foot_to_mm * ih / _foot_to_mm)
            End If
            If (stip = "kol" Or stip = "fund") And dllForm.CheckBox4.Checked And Val(dllForm.TextBox3.Text) > 0 Then
                CrExtrusion(family, New XYZ(ix / _foot_to_mm, iy / _foot_to_mm, (iz + ih) / _foot_to_mm), il / _foot_to_mm, ib / _foot_to_mm, Val(dllForm.TextBox3.Text) / _foot_to_mm)
                vb_podl = vb_podl + (il / _foot_to_mm * ib / _foot_to_mm * Val(dllForm.TextBox3.Text) / _foot_to_mm)
            End If
            Input(1, skod)
        Else
            GoTo k1
        End If
        If skod = "end" Or istatus = -1 Or skod = "next" Then GoTo k1
        Input(1, skod1)

        ' The last podk reads no following code, so at most four podk records are taken per call.
        If skod = "podk" Then
            Input(1, ix)
            Input(1, iy)
            Input(1, iz)
            Input(1, il)
            Input(1, ib)
            Input(1, ih)
            If skod1 = "1" Then
                CrExtrusion(family, New XYZ(ix / _foot_to_mm, iy / _foot_to_mm, iz / _foot_to_mm), il / _foot_to_mm, ib / _foot_to_mm, ih / _foot_to_mm)
                vb_f = vb_f + (il / _foot_to_mm * ib / _foot_to_mm * ih / _foot_to_mm)
            End If
            If (stip = "kol" Or stip = "fund") And dllForm.CheckBox4.Checked And Val(dllForm.TextBox3.Text) > 0 Then
                CrExtrusion(family, New XYZ(ix / _foot_to_mm, iy / _foot_to_mm, (iz + ih) / _foot_to_mm), il / _foot_to_mm, ib / _foot_to_mm, Val(dllForm.TextBox3.Text) / _foot_to_mm)
                vb_podl = vb_podl + (il / _foot_to_mm * ib / _foot_to_mm * Val(dllForm.TextBox3.Text) / _foot_to_mm)
            End If
        End If

' Every stop path ends here. The stop code it read is consumed, so the next call starts at the
' record after it.
k1:

    End Sub


End Class
