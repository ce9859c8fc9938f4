' Computes a fire-resistance rating for the slab section on this form. It writes the rating to
' Text29 as "R<balkari>/<balka>" and, when kot is 1, appends a step-by-step report to Form3.R1.
' ogne first checks the colours of Text8(0) and Text8(1), then rebuilds two lookup tables: the
' local a_qpt, which maps a work-condition coefficient to a temperature, and inyst1, which is not
' declared in this method and is refilled with nine groups of rows before any sub_3939 call. From
' the reinforcement and moment inputs it derives yct, interpolates a critical temperature tempr,
' and turns tempr and qh into balkari through two sub_3939 calls and linear interpolation over qh.
' A second pass with case 2 at a fixed 500 gives balka when iogne is 1. sub_3939 takes its inputs
' through the shared isluch, qtpr and i1_trans and returns its result in i1_trans, so those must
' be set before every call.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Namespace ZENMETRO
Partial Class balka
    Inherits System.Windows.Forms.Form
    'Дальше- расчет на огнестойкость
    Private Sub ogne()
        ' i1 and i2 receive the two sub_3939 results on either side of qh, and j1 and j2 the qh
        ' grid points they belong to. kl and nt are loop counters, and kl is reused in the
        ' temperature search. All are Short and start at 0, which decides the result when no qh
        ' band matches.
        Dim i1, i2, j1, j2, kl, nt As Short
        ' Second number of the rating. It is set only on the iogne = 1 path at the fixed 500
        ' temperature and stays 0 on every other path.
        Dim balka As Double
        ' First number of the rating, derived from the critical temperature tempr.
        Dim balkari As Double

        ' The rating is forced to R0/0, with no calculation and no report, when Text8(0) is red or
        ' when Text8(0) has OLE colour 14737632 while Text8(1) is red. Comparing OLE integers
        ' rather than Color values makes a colour set by name and the same colour set from numbers
        ' compare equal.
        If (ColorTranslator.ToOle(Text8.Item(0).BackColor) = 14737632 And ColorTranslator.ToOle(Text8.Item(1).BackColor) = ColorTranslator.ToOle(Color.Red)) Or (ColorTranslator.ToOle(Text8.Item(0).BackColor) = ColorTranslator.ToOle(Color.Red)) Then
            ' The same OLE colour is used for every rating this method writes to Text29.
            Text29.BackColor = ColorTranslator.FromOle(&HFF80FF)
            Text29.Text = "R0/0"
            Exit Sub
        End If

        ' Past the first test, the calculation runs only when Text8(1) has OLE colour 14737632 or
        ' is red. Any other colour returns with Text29 and the report untouched, and this exit
        ' comes before the error handler is armed.
        If Not (ColorTranslator.ToOle(Text8.Item(1).BackColor) = 14737632) And Not (ColorTranslator.ToOle(Text8.Item(1).BackColor) = ColorTranslator.ToOle(Color.Red)) Then Exit Sub

        ' From here a runtime error jumps to err_. Text29 is written only at the end, so an error
        ' before that leaves its old text in place.
        On Error GoTo err_

        ' Row 0 holds the temperatures 20 to 800 in columns 1 to 8, and column 0 is never set.
        ' Rows 1 to 4 hold, for the group picked by chet, the coefficient at each of those
        ' temperatures. Every row starts at 1 and never rises, which the search below relies on.
        Dim a_qpt(4, 8) As Single
        ' Critical temperature found by interpolation in a_qpt. If yct is NaN, every comparison
        ' fails, nothing assigns it, and it stays 0.
        Dim tempr As Double
        Dim qpt As Short

        ' Both are locals that already start at 0; the explicit reset keeps the zero default in
        ' view for the paths that never assign them.
        balkari = 0
        balka = 0

        'обновим значение выходной величины
        For kl = 1 To 9
            ' Clearing every group, row and slot first matters because not every group fills six
            ' rows: group 1 fills rows 1 to 3, group 2 rows 1 to 4, and groups 3, 6 and 7 rows 1
            ' to 5. Their remaining rows therefore read as zero rather than as values from an
            ' earlier write.
            For nt = 1 To 6
                For i1 = 0 To 11
                    inyst1(kl, nt, i1) = 0
                Next i1
            Next nt
        Next kl

        ' Temperature grid shared by all four coefficient rows; the interpolation returns values
        ' between two of these entries.
        a_qpt(0, 1) = 20
        a_qpt(0, 2) = 200
        a_qpt(0, 3) = 300
        a_qpt(0, 4) = 400
        a_qpt(0, 5) = 500
        a_qpt(0, 6) = 600
        a_qpt(0, 7) = 700
        a_qpt(0, 8) = 800

        ' Used when chet is 1, that is for the A240, A300, A400, A-I, A-III6-8, A-III10-40 and
        ' Aт-IIIC tags.
        a_qpt(1, 1) = 1
        a_qpt(1, 2) = 1
        a_qpt(1, 3) = 1
        a_qpt(1, 4) = 0.85
        a_qpt(1, 5) = 0.6
        a_qpt(1, 6) = 0.37
        a_qpt(1, 7) = 0.22
        a_qpt(1, 8) = 0.1

        ' Used when chet is 2, the A500 tag.
        a_qpt(2, 1) = 1
        a_qpt(2, 2) = 1
        a_qpt(2, 3) = 0.9
        a_qpt(2, 4) = 0.7
        a_qpt(2, 5) = 0.5
        a_qpt(2, 6) = 0.3
        a_qpt(2, 7) = 0.2
        a_qpt(2, 8) = 0.1

        ' Used when chet is 3, the A600, A800, A1000 and A-VII tags.
        a_qpt(3, 1) = 1
        a_qpt(3, 2) = 1
        a_qpt(3, 3) = 0.96
        a_qpt(3, 4) = 0.8
        a_qpt(3, 5) = 0.55
        a_qpt(3, 6) = 0.3
        a_qpt(3, 7) = 0.12
        a_qpt(3, 8) = 0.08

        ' Used when chet is 4, the B500 tag.
        a_qpt(4, 1) = 1
        a_qpt(4, 2) = 1
        a_qpt(4, 3) = 0.9
        a_qpt(4, 4) = 0.65
        a_qpt(4, 5) = 0.35
        a_qpt(4, 6) = 0.15
        a_qpt(4, 7) = 0.05
        a_qpt(4, 8) = 0.02

        'CLA240
        inyst1(1, 1, 11) = 0
        ' In each inyst1 row, slot 11 holds a separate value that rises from row to row (here 0,
        ' 10, 20). Slots 0 to 10 hold a non-decreasing series that tops out at the group's
        ' ceiling, which is 120 in this group.
        inyst1(1, 1, 0) = 0
        inyst1(1, 1, 1) = 0
        inyst1(1, 1, 2) = 0
        inyst1(1, 1, 3) = 5
        inyst1(1, 1, 4) = 8
        inyst1(1, 1, 5) = 15
        inyst1(1, 1, 6) = 20
        inyst1(1, 1, 7) = 35
        inyst1(1, 1, 8) = 60
        inyst1(1, 1, 9) = 100
        inyst1(1, 1, 10) = 120

        inyst1(1, 2, 11) = 10
        inyst1(1, 2, 0) = 0
        inyst1(1, 2, 1) = 2
        inyst1(1, 2, 2) = 7
        inyst1(1, 2, 3) = 14
        inyst1(1, 2, 4) = 20
        inyst1(1, 2, 5) = 30
        inyst1(1, 2, 6) = 47
        inyst1(1, 2, 7) = 75
        inyst1(1, 2, 8) = 120
        inyst1(1, 2, 9) = 120
        inyst1(1, 2, 10) = 120

        inyst1(1, 3, 11) = 20
        inyst1(1, 3, 0) = 0
        inyst1(1, 3, 1) = 7
        inyst1(1, 3, 2) = 15
        inyst1(1, 3, 3) = 25
        inyst1(1, 3, 4) = 40
        inyst1(1, 3, 5) = 55
        inyst1(1, 3, 6) = 85
        inyst1(1, 3, 7) = 120
        inyst1(1, 3, 8) = 120
        inyst1(1, 3, 9) = 120
        inyst1(1, 3, 10) = 120

        'CLA300
        inyst1(2, 1, 11) = 0
        ' Group 2: four rows, slot 11 from 0 to 30 in steps of 10, ceiling 120.
        inyst1(2, 1, 0) = 0
        inyst1(2, 1, 1) = 0
        inyst1(2, 1, 2) = 1
        inyst1(2, 1, 3) = 5
        inyst1(2, 1, 4) = 10
        inyst1(2, 1, 5) = 16
        inyst1(2, 1, 6) = 25
        inyst1(2, 1, 7) = 35
        inyst1(2, 1, 8) = 59
        inyst1(2, 1, 9) = 92
        inyst1(2, 1, 10) = 120

        inyst1(2, 2, 11) = 10
        inyst1(2, 2, 0) = 0
        inyst1(2, 2, 1) = 2
        inyst1(2, 2, 2) = 10
        inyst1(2, 2, 3) = 17
        inyst1(2, 2, 4) = 25
        inyst1(2, 2, 5) = 40
        inyst1(2, 2, 6) = 55
        inyst1(2, 2, 7) = 80
        inyst1(2, 2, 8) = 120
        inyst1(2, 2, 9) = 120
        inyst1(2, 2, 10) = 120

        inyst1(2, 3, 11) = 20
        inyst1(2, 3, 0) = 0
        inyst1(2, 3, 1) = 5
        inyst1(2, 3, 2) = 20
        inyst1(2, 3, 3) = 30
        inyst1(2, 3, 4) = 45
        inyst1(2, 3, 5) = 60
        inyst1(2, 3, 6) = 85
        inyst1(2, 3, 7) = 120
        inyst1(2, 3, 8) = 120
        inyst1(2, 3, 9) = 120
        inyst1(2, 3, 10) = 120

        inyst1(2, 4, 11) = 30
        inyst1(2, 4, 0) = 0
        inyst1(2, 4, 1) = 12
        inyst1(2, 4, 2) = 25
        inyst1(2, 4, 3) = 40
        inyst1(2, 4, 4) = 60
        inyst1(2, 4, 5) = 85
        inyst1(2, 4, 6) = 120
        inyst1(2, 4, 7) = 120
        inyst1(2, 4, 8) = 120
        inyst1(2, 4, 9) = 120
        inyst1(2, 4, 10) = 120

        'CLA400
        inyst1(3, 1, 11) = 0
        ' Group 3: five rows, slot 11 from 0 to 40 in steps of 10, ceiling 150.
        inyst1(3, 1, 0) = 0
        inyst1(3, 1, 1) = 0
        inyst1(3, 1, 2) = 1
        inyst1(3, 1, 3) = 5
        inyst1(3, 1, 4) = 10
        inyst1(3, 1, 5) = 16
        inyst1(3, 1, 6) = 28
        inyst1(3, 1, 7) = 40
        inyst1(3, 1, 8) = 62
        inyst1(3, 1, 9) = 95
        inyst1(3, 1, 10) = 150

        inyst1(3, 2, 11) = 10
        inyst1(3, 2, 0) = 0
        inyst1(3, 2, 1) = 0
        inyst1(3, 2, 2) = 5
        inyst1(3, 2, 3) = 15
        inyst1(3, 2, 4) = 20
        inyst1(3, 2, 5) = 35
        inyst1(3, 2, 6) = 52
        inyst1(3, 2, 7) = 80
        inyst1(3, 2, 8) = 115
        inyst1(3, 2, 9) = 150
        inyst1(3, 2, 10) = 150

        inyst1(3, 3, 11) = 20
        inyst1(3, 3, 0) = 0
        inyst1(3, 3, 1) = 7
        inyst1(3, 3, 2) = 15
        inyst1(3, 3, 3) = 30
        inyst1(3, 3, 4) = 45
        inyst1(3, 3, 5) = 60
        inyst1(3, 3, 6) = 85
        inyst1(3, 3, 7) = 130
        inyst1(3, 3, 8) = 150
        inyst1(3, 3, 9) = 150
        inyst1(3, 3, 10) = 150

        inyst1(3, 4, 11) = 30
        inyst1(3, 4, 0) = 0
        inyst1(3, 4, 1) = 17
        inyst1(3, 4, 2) = 30
        inyst1(3, 4, 3) = 40
        inyst1(3, 4, 4) = 60
        inyst1(3, 4, 5) = 85
        inyst1(3, 4, 6) = 120
        inyst1(3, 4, 7) = 150
        inyst1(3, 4, 8) = 150
        inyst1(3, 4, 9) = 150
        inyst1(3, 4, 10) = 150

        inyst1(3, 5, 11) = 40
        inyst1(3, 5, 0) = 0
        inyst1(3, 5, 1) = 22
        inyst1(3, 5, 2) = 40
        inyst1(3, 5, 3) = 55
        inyst1(3, 5, 4) = 80
        inyst1(3, 5, 5) = 115
        inyst1(3, 5, 6) = 150
        inyst1(3, 5, 7) = 150
        inyst1(3, 5, 8) = 150
        inyst1(3, 5, 9) = 150
        inyst1(3, 5, 10) = 150

        'CLA500
        inyst1(4, 1, 11) = 0
        ' Group 4: six rows, slot 11 stepping 0, 10, 20, 30, 40, 60, ceiling 150.
        inyst1(4, 1, 0) = 0
        inyst1(4, 1, 1) = 2
        inyst1(4, 1, 2) = 5
        inyst1(4, 1, 3) = 10
        inyst1(4, 1, 4) = 15
        inyst1(4, 1, 5) = 18
        inyst1(4, 1, 6) = 25
        inyst1(4, 1, 7) = 40
        inyst1(4, 1, 8) = 60
        inyst1(4, 1, 9) = 90
        inyst1(4, 1, 10) = 150

        inyst1(4, 2, 11) = 10
        inyst1(4, 2, 0) = 0
        inyst1(4, 2, 1) = 10
        inyst1(4, 2, 2) = 12
        inyst1(4, 2, 3) = 18
        inyst1(4, 2, 4) = 25
        inyst1(4, 2, 5) = 40
        inyst1(4, 2, 6) = 55
        inyst1(4, 2, 7) = 77
        inyst1(4, 2, 8) = 115
        inyst1(4, 2, 9) = 150
        inyst1(4, 2, 10) = 150

        inyst1(4, 3, 11) = 20
        inyst1(4, 3, 0) = 0
        inyst1(4, 3, 1) = 17
        inyst1(4, 3, 2) = 28
        inyst1(4, 3, 3) = 35
        inyst1(4, 3, 4) = 47
        inyst1(4, 3, 5) = 60
        inyst1(4, 3, 6) = 85
        inyst1(4, 3, 7) = 125
        inyst1(4, 3, 8) = 150
        inyst1(4, 3, 9) = 150
        inyst1(4, 3, 10) = 150

        inyst1(4, 4, 11) = 30
        inyst1(4, 4, 0) = 0
        inyst1(4, 4, 1) = 18
        inyst1(4, 4, 2) = 32
        inyst1(4, 4, 3) = 45
        inyst1(4, 4, 4) = 60
        inyst1(4, 4, 5) = 80
        inyst1(4, 4, 6) = 115
        inyst1(4, 4, 7) = 150
        inyst1(4, 4, 8) = 150
        inyst1(4, 4, 9) = 150
        inyst1(4, 4, 10) = 150

        inyst1(4, 5, 11) = 40
        inyst1(4, 5, 0) = 0
        inyst1(4, 5, 1) = 25
        inyst1(4, 5, 2) = 43
        inyst1(4, 5, 3) = 60
        inyst1(4, 5, 4) = 80
        inyst1(4, 5, 5) = 115
        inyst1(4, 5, 6) = 150
        inyst1(4, 5, 7) = 150
        inyst1(4, 5, 8) = 150
        inyst1(4, 5, 9) = 150
        inyst1(4, 5, 10) = 150

        inyst1(4, 6, 11) = 60
        inyst1(4, 6, 0) = 0
        inyst1(4, 6, 1) = 40
        inyst1(4, 6, 2) = 65
        inyst1(4, 6, 3) = 95
        inyst1(4, 6, 4) = 130
        inyst1(4, 6, 5) = 150
        inyst1(4, 6, 6) = 150
        inyst1(4, 6, 7) = 150
        inyst1(4, 6, 8) = 150
        inyst1(4, 6, 9) = 150
        inyst1(4, 6, 10) = 150

        'CLA600
        inyst1(5, 1, 11) = 0
        ' Group 5: same slot 11 steps as group 4, ceiling 150.
        inyst1(5, 1, 0) = 0
        inyst1(5, 1, 1) = 0
        inyst1(5, 1, 2) = 3
        inyst1(5, 1, 3) = 7
        inyst1(5, 1, 4) = 14
        inyst1(5, 1, 5) = 17
        inyst1(5, 1, 6) = 28
        inyst1(5, 1, 7) = 43
        inyst1(5, 1, 8) = 63
        inyst1(5, 1, 9) = 100
        inyst1(5, 1, 10) = 150

        inyst1(5, 2, 11) = 10
        inyst1(5, 2, 0) = 0
        inyst1(5, 2, 1) = 7
        inyst1(5, 2, 2) = 13
        inyst1(5, 2, 3) = 17
        inyst1(5, 2, 4) = 26
        inyst1(5, 2, 5) = 40
        inyst1(5, 2, 6) = 55
        inyst1(5, 2, 7) = 80
        inyst1(5, 2, 8) = 120
        inyst1(5, 2, 9) = 150
        inyst1(5, 2, 10) = 150

        inyst1(5, 3, 11) = 20
        inyst1(5, 3, 0) = 0
        inyst1(5, 3, 1) = 10
        inyst1(5, 3, 2) = 17
        inyst1(5, 3, 3) = 27
        inyst1(5, 3, 4) = 42
        inyst1(5, 3, 5) = 60
        inyst1(5, 3, 6) = 88
        inyst1(5, 3, 7) = 125
        inyst1(5, 3, 8) = 150
        inyst1(5, 3, 9) = 150
        inyst1(5, 3, 10) = 150

        inyst1(5, 4, 11) = 30
        inyst1(5, 4, 0) = 0
        inyst1(5, 4, 1) = 15
        inyst1(5, 4, 2) = 30
        inyst1(5, 4, 3) = 45
        inyst1(5, 4, 4) = 65
        inyst1(5, 4, 5) = 90
        inyst1(5, 4, 6) = 125
        inyst1(5, 4, 7) = 150
        inyst1(5, 4, 8) = 150
        inyst1(5, 4, 9) = 150
        inyst1(5, 4, 10) = 150

        inyst1(5, 5, 11) = 40
        inyst1(5, 5, 0) = 0
        inyst1(5, 5, 1) = 25
        inyst1(5, 5, 2) = 45
        inyst1(5, 5, 3) = 62
        inyst1(5, 5, 4) = 80
        inyst1(5, 5, 5) = 118
        inyst1(5, 5, 6) = 150
        inyst1(5, 5, 7) = 150
        inyst1(5, 5, 8) = 150
        inyst1(5, 5, 9) = 150
        inyst1(5, 5, 10) = 150

        inyst1(5, 6, 11) = 60
        inyst1(5, 6, 0) = 0
        inyst1(5, 6, 1) = 47
        inyst1(5, 6, 2) = 70
        inyst1(5, 6, 3) = 97
        inyst1(5, 6, 4) = 140
        inyst1(5, 6, 5) = 150
        inyst1(5, 6, 6) = 150
        inyst1(5, 6, 7) = 150
        inyst1(5, 6, 8) = 150
        inyst1(5, 6, 9) = 150
        inyst1(5, 6, 10) = 150

        'CLA800
        inyst1(6, 1, 11) = 0
        ' Group 6: five rows, slot 11 from 0 to 80 in steps of 20, ceiling 180.
        inyst1(6, 1, 0) = 0
        inyst1(6, 1, 1) = 2
        inyst1(6, 1, 2) = 3
        inyst1(6, 1, 3) = 5
        inyst1(6, 1, 4) = 13
        inyst1(6, 1, 5) = 17
        inyst1(6, 1, 6) = 30
        inyst1(6, 1, 7) = 48
        inyst1(6, 1, 8) = 72
        inyst1(6, 1, 9) = 115
        inyst1(6, 1, 10) = 180

        inyst1(6, 2, 11) = 20
        inyst1(6, 2, 0) = 0
        inyst1(6, 2, 1) = 7
        inyst1(6, 2, 2) = 17
        inyst1(6, 2, 3) = 30
        inyst1(6, 2, 4) = 45
        inyst1(6, 2, 5) = 65
        inyst1(6, 2, 6) = 90
        inyst1(6, 2, 7) = 133
        inyst1(6, 2, 8) = 180
        inyst1(6, 2, 9) = 180
        inyst1(6, 2, 10) = 180

        inyst1(6, 3, 11) = 40
        inyst1(6, 3, 0) = 0
        inyst1(6, 3, 1) = 30
        inyst1(6, 3, 2) = 45
        inyst1(6, 3, 3) = 62
        inyst1(6, 3, 4) = 90
        inyst1(6, 3, 5) = 133
        inyst1(6, 3, 6) = 180
        inyst1(6, 3, 7) = 180
        inyst1(6, 3, 8) = 180
        inyst1(6, 3, 9) = 180
        inyst1(6, 3, 10) = 180

        inyst1(6, 4, 11) = 60
        inyst1(6, 4, 0) = 0
        inyst1(6, 4, 1) = 40
        inyst1(6, 4, 2) = 72
        inyst1(6, 4, 3) = 102
        inyst1(6, 4, 4) = 147
        inyst1(6, 4, 5) = 180
        inyst1(6, 4, 6) = 180
        inyst1(6, 4, 7) = 180
        inyst1(6, 4, 8) = 180
        inyst1(6, 4, 9) = 180
        inyst1(6, 4, 10) = 180

        inyst1(6, 5, 11) = 80
        inyst1(6, 5, 0) = 0
        inyst1(6, 5, 1) = 50
        inyst1(6, 5, 2) = 102
        inyst1(6, 5, 3) = 150
        inyst1(6, 5, 4) = 180
        inyst1(6, 5, 5) = 180
        inyst1(6, 5, 6) = 180
        inyst1(6, 5, 7) = 180
        inyst1(6, 5, 8) = 180
        inyst1(6, 5, 9) = 180
        inyst1(6, 5, 10) = 180

        'CLB500
        inyst1(7, 1, 11) = 0
        ' Group 7: same layout as group 6, with its own values.
        inyst1(7, 1, 0) = 0
        inyst1(7, 1, 1) = 0
        inyst1(7, 1, 2) = 3
        inyst1(7, 1, 3) = 7
        inyst1(7, 1, 4) = 15
        inyst1(7, 1, 5) = 17
        inyst1(7, 1, 6) = 31
        inyst1(7, 1, 7) = 47
        inyst1(7, 1, 8) = 72
        inyst1(7, 1, 9) = 115
        inyst1(7, 1, 10) = 180

        inyst1(7, 2, 11) = 20
        inyst1(7, 2, 0) = 0
        inyst1(7, 2, 1) = 5
        inyst1(7, 2, 2) = 14
        inyst1(7, 2, 3) = 28
        inyst1(7, 2, 4) = 45
        inyst1(7, 2, 5) = 70
        inyst1(7, 2, 6) = 100
        inyst1(7, 2, 7) = 140
        inyst1(7, 2, 8) = 180
        inyst1(7, 2, 9) = 180
        inyst1(7, 2, 10) = 180

        inyst1(7, 3, 11) = 40
        inyst1(7, 3, 0) = 0
        inyst1(7, 3, 1) = 15
        inyst1(7, 3, 2) = 35
        inyst1(7, 3, 3) = 62
        inyst1(7, 3, 4) = 92
        inyst1(7, 3, 5) = 133
        inyst1(7, 3, 6) = 180
        inyst1(7, 3, 7) = 180
        inyst1(7, 3, 8) = 180
        inyst1(7, 3, 9) = 180
        inyst1(7, 3, 10) = 180

        inyst1(7, 4, 11) = 60
        inyst1(7, 4, 0) = 0
        inyst1(7, 4, 1) = 40
        inyst1(7, 4, 2) = 72
        inyst1(7, 4, 3) = 105
        inyst1(7, 4, 4) = 147
        inyst1(7, 4, 5) = 180
        inyst1(7, 4, 6) = 180
        inyst1(7, 4, 7) = 180
        inyst1(7, 4, 8) = 180
        inyst1(7, 4, 9) = 180
        inyst1(7, 4, 10) = 180

        inyst1(7, 5, 11) = 80
        inyst1(7, 5, 0) = 0
        inyst1(7, 5, 1) = 59
        inyst1(7, 5, 2) = 110
        inyst1(7, 5, 3) = 160
        inyst1(7, 5, 4) = 180
        inyst1(7, 5, 5) = 180
        inyst1(7, 5, 6) = 180
        inyst1(7, 5, 7) = 180
        inyst1(7, 5, 8) = 180
        inyst1(7, 5, 9) = 180
        inyst1(7, 5, 10) = 180

        'Бетон с заполнителем из горных пород
        inyst1(8, 1, 11) = 0
        ' Group 8: six rows, slot 11 from 0 to 100 in steps of 20, ceiling 180.
        inyst1(8, 1, 0) = 0
        inyst1(8, 1, 1) = 0
        inyst1(8, 1, 2) = 1
        inyst1(8, 1, 3) = 5
        inyst1(8, 1, 4) = 10
        inyst1(8, 1, 5) = 17
        inyst1(8, 1, 6) = 28
        inyst1(8, 1, 7) = 43
        inyst1(8, 1, 8) = 65
        inyst1(8, 1, 9) = 115
        inyst1(8, 1, 10) = 180

        inyst1(8, 2, 11) = 20
        inyst1(8, 2, 0) = 0
        inyst1(8, 2, 1) = 7
        inyst1(8, 2, 2) = 15
        inyst1(8, 2, 3) = 28
        inyst1(8, 2, 4) = 45
        inyst1(8, 2, 5) = 62
        inyst1(8, 2, 6) = 92
        inyst1(8, 2, 7) = 135
        inyst1(8, 2, 8) = 180
        inyst1(8, 2, 9) = 180
        inyst1(8, 2, 10) = 180

        inyst1(8, 3, 11) = 40
        inyst1(8, 3, 0) = 0
        inyst1(8, 3, 1) = 17
        inyst1(8, 3, 2) = 40
        inyst1(8, 3, 3) = 58
        inyst1(8, 3, 4) = 80
        inyst1(8, 3, 5) = 122
        inyst1(8, 3, 6) = 180
        inyst1(8, 3, 7) = 180
        inyst1(8, 3, 8) = 180
        inyst1(8, 3, 9) = 180
        inyst1(8, 3, 10) = 180

        inyst1(8, 4, 11) = 60
        inyst1(8, 4, 0) = 0
        inyst1(8, 4, 1) = 31
        inyst1(8, 4, 2) = 65
        inyst1(8, 4, 3) = 100
        inyst1(8, 4, 4) = 148
        inyst1(8, 4, 5) = 180
        inyst1(8, 4, 6) = 180
        inyst1(8, 4, 7) = 180
        inyst1(8, 4, 8) = 180
        inyst1(8, 4, 9) = 180
        inyst1(8, 4, 10) = 180

        inyst1(8, 5, 11) = 80
        inyst1(8, 5, 0) = 0
        inyst1(8, 5, 1) = 55
        inyst1(8, 5, 2) = 102
        inyst1(8, 5, 3) = 145
        inyst1(8, 5, 4) = 180
        inyst1(8, 5, 5) = 180
        inyst1(8, 5, 6) = 180
        inyst1(8, 5, 7) = 180
        inyst1(8, 5, 8) = 180
        inyst1(8, 5, 9) = 180
        inyst1(8, 5, 10) = 180

        inyst1(8, 6, 11) = 100
        inyst1(8, 6, 0) = 0
        inyst1(8, 6, 1) = 65
        inyst1(8, 6, 2) = 145
        inyst1(8, 6, 3) = 180
        inyst1(8, 6, 4) = 180
        inyst1(8, 6, 5) = 180
        inyst1(8, 6, 6) = 180
        inyst1(8, 6, 7) = 180
        inyst1(8, 6, 8) = 180
        inyst1(8, 6, 9) = 180
        inyst1(8, 6, 10) = 180

        'Бетон с заполнителем гравий и щебень из прочных и средней прочности пород
        inyst1(9, 1, 11) = 0
        ' Group 9: same layout as group 8, with slightly different values.
        inyst1(9, 1, 0) = 0
        inyst1(9, 1, 1) = 0
        inyst1(9, 1, 2) = 2
        inyst1(9, 1, 3) = 5
        inyst1(9, 1, 4) = 10
        inyst1(9, 1, 5) = 17
        inyst1(9, 1, 6) = 28
        inyst1(9, 1, 7) = 45
        inyst1(9, 1, 8) = 70
        inyst1(9, 1, 9) = 115
        inyst1(9, 1, 10) = 180

        inyst1(9, 2, 11) = 20
        inyst1(9, 2, 0) = 0
        inyst1(9, 2, 1) = 7
        inyst1(9, 2, 2) = 15
        inyst1(9, 2, 3) = 28
        inyst1(9, 2, 4) = 43
        inyst1(9, 2, 5) = 60
        inyst1(9, 2, 6) = 87
        inyst1(9, 2, 7) = 122
        inyst1(9, 2, 8) = 180
        inyst1(9, 2, 9) = 180
        inyst1(9, 2, 10) = 180

        inyst1(9, 3, 11) = 40
        inyst1(9, 3, 0) = 0
        inyst1(9, 3, 1) = 17
        inyst1(9, 3, 2) = 37
        inyst1(9, 3, 3) = 57
        inyst1(9, 3, 4) = 80
        inyst1(9, 3, 5) = 118
        inyst1(9, 3, 6) = 180
        inyst1(9, 3, 7) = 180
        inyst1(9, 3, 8) = 180
        inyst1(9, 3, 9) = 180
        inyst1(9, 3, 10) = 180

        inyst1(9, 4, 11) = 60
        inyst1(9, 4, 0) = 0
        inyst1(9, 4, 1) = 43
        inyst1(9, 4, 2) = 72
        inyst1(9, 4, 3) = 100
        inyst1(9, 4, 4) = 140
        inyst1(9, 4, 5) = 180
        inyst1(9, 4, 6) = 180
        inyst1(9, 4, 7) = 180
        inyst1(9, 4, 8) = 180
        inyst1(9, 4, 9) = 180
        inyst1(9, 4, 10) = 180

        inyst1(9, 5, 11) = 80
        inyst1(9, 5, 0) = 0
        inyst1(9, 5, 1) = 55
        inyst1(9, 5, 2) = 102
        inyst1(9, 5, 3) = 145
        inyst1(9, 5, 4) = 180
        inyst1(9, 5, 5) = 180
        inyst1(9, 5, 6) = 180
        inyst1(9, 5, 7) = 180
        inyst1(9, 5, 8) = 180
        inyst1(9, 5, 9) = 180
        inyst1(9, 5, 10) = 180

        inyst1(9, 6, 11) = 100
        inyst1(9, 6, 0) = 0
        inyst1(9, 6, 1) = 75
        inyst1(9, 6, 2) = 145
        inyst1(9, 6, 3) = 180
        inyst1(9, 6, 4) = 180
        inyst1(9, 6, 5) = 180
        inyst1(9, 6, 6) = 180
        inyst1(9, 6, 7) = 180
        inyst1(9, 6, 8) = 180
        inyst1(9, 6, 9) = 180
        inyst1(9, 6, 10) = 180

        ' Each area is the bar count times π·d²/4, with π taken as 3.1415. For example, qrkn = 4
        ' bars of qrdn = 1.2 give 4 × 1.44 / 4 × 3.1415 ≈ 4.524, which the report prints in cm².
        Dim asRast, asSzh As Double
        Dim chet As Short

        'площади растянутой и сжатой арматуры
        asRast = qrkn * qrdn ^ 2 / 4 * 3.1415
        ' asSzh uses qrkv and qrdv the same way. The zone height below is the leading number Val
        ' reads from Combo5.Text, times (asRast − asSzh), divided by Val(Text22.Text) and by qb.
        ' Equal areas give 0. A blank Text22 makes Val return 0, and the Double division then
        ' yields infinity or NaN rather than raising an error.
        asSzh = qrkv * qrdv ^ 2 / 4 * 3.1415

        'высота сжатой зоны
        Dim xSz As Double = Val(Combo5.Text) * (asRast - asSzh) / Val(Text22.Text) / qb

        'критическое значение коэффициента условий работы растянутой арматуры
        Dim yct As Double = (Val(Text1.Item(17).Text) / Val(kprklkf1.Text) * Val(Text1.Item(28).Text) _
            - Val(Combo5.Text) * asSzh * (0.5 * xSz - Val(Text1.Item(25).Text))) / (Val(Combo5.Text) * asRast * (qh0 - 0.5 * xSz))

        ' yct, computed just above, is the long-term normative moment
        ' Text1(17)/kprklkf1·Text1(28), less Rs·As'·(0.5·X − a') with a' taken from Text1(25),
        ' divided by Rs·As·(qh0 − 0.5·X). chet then picks the a_qpt row to read, and 0 means no
        ' known tag was found.
        chet = 0
        '------------------------------------
        If InStr(1, Combo5.Text, "(A240)") > 1 Then chet = 1
        ' InStr returns a 1-based position, so "> 1" accepts a tag only when it starts after the
        ' first character, behind the number Val reads. Each later line overwrites chet, so when
        ' several tags appear the last matching line wins.
        If InStr(1, Combo5.Text, "(A300)") > 1 Then chet = 1
        If InStr(1, Combo5.Text, "(A400)") > 1 Then chet = 1
        If InStr(1, Combo5.Text, "(A500)") > 1 Then chet = 2
        If InStr(1, Combo5.Text, "(B500)") > 1 Then chet = 4
        If InStr(1, Combo5.Text, "(A-I)") > 1 Then chet = 1 '+
        If InStr(1, Combo5.Text, "(A-III6-8)") > 1 Then chet = 1
        If InStr(1, Combo5.Text, "(A-III10-40)") > 1 Then chet = 1
        If InStr(1, Combo5.Text, "(Aт-IIIC)") > 1 Then chet = 1
        ' These three patterns lack the opening parenthesis, so they also match the bracketed
        ' forms such as "(A600)".
        If InStr(1, Combo5.Text, "A600)") > 1 Then chet = 3
        If InStr(1, Combo5.Text, "A800)") > 1 Then chet = 3
        If InStr(1, Combo5.Text, "A1000)") > 1 Then chet = 3
        If InStr(1, Combo5.Text, "(A-VII)") > 1 Then chet = 3
        '------------------------------------
        If chet = 0 Then GoTo 234
        ' Every row starts at 1, so a yct above 1 or below the row's 800-degree value sets chet =
        ' -1. The report then says the coefficient is outside the table, and balkari and balka
        ' stay 0.
        If yct > a_qpt(chet, 1) Then
            chet = -1
            GoTo 234
        ElseIf yct < a_qpt(chet, 8) Then
            chet = -1
            GoTo 234
        ElseIf yct = a_qpt(chet, 8) Then
            ' An exact match with the last column takes 800 directly, without the search.
            tempr = a_qpt(0, 8)
            GoTo 235
        End If
        ' Scanning from column 7 downward finds the highest-temperature column whose coefficient
        ' still reaches yct, then interpolates towards the next column. Example, row 1 with yct =
        ' 0.5: columns 7 (0.22) and 6 (0.37) fail and column 5 (0.6) holds, so tempr = 500 + 100 ×
        ' (0.6 − 0.5)/(0.6 − 0.37) ≈ 543. A yct of exactly 1 stops row 1 at column 3 and gives
        ' 300.
        For kl = 7 To 1 Step -1
            If yct <= a_qpt(chet, kl) Then
                ' In the bracket found, yct ≤ a(kl) and yct > a(kl+1), so the denominator is
                ' positive and the fraction lies in [0, 1). tempr therefore falls between the two
                ' grid temperatures.
                tempr = a_qpt(0, kl) + (a_qpt(0, kl + 1) - a_qpt(0, kl)) * (a_qpt(chet, kl) - yct) / (a_qpt(chet, kl) - a_qpt(chet, kl + 1))
                Exit For
            End If
        Next kl
235:
        ' Fixed outcomes for some qh and tempr combinations. Only the Else branch calls sub_3939,
        ' and balka stays 0 on every fixed branch.
        If qh >= 14 And qh <= 16 And tempr < 25 Then
            balkari = 0
        ElseIf qh > 16 And tempr < 40 Then
            balkari = 0
        ElseIf qh < 8 And tempr >= 1000 Then
            balkari = 120
        ElseIf qh >= 8 And qh < 14 And tempr >= 1000 Then
            balkari = 150
        ElseIf qh >= 14 And tempr >= 1000 Then
            balkari = 180
        Else
            ' Case 1 at the interpolated temperature. For each qh band of width 2 from 4 to 20,
            ' sub_3939 runs once for the band's lower grid point and once for its upper one, with
            ' i1_trans holding the point's index, 1 to 9, on entry. For example, qh = 7 uses
            ' indices 2 and 3 with j1 = 6 and j2 = 8.
            qpt = 1
            ' sub_3939 reads the case and the temperature as isluch and qtpr.
            isluch = qpt : qtpr = tempr
            ' The bands are half-open and do not overlap, so at most one block runs. A qh below 4
            ' or above 20 matches none, which leaves i1, j1 and j2 at 0 and makes balkari 0.
            If qh >= 4 And qh < 6 Then
                i1_trans = 1
                sub_3939()
                i1 = i1_trans
                ' i1_trans carries both the input index and the returned value, so it is set again
                ' before the second call.
                i1_trans = 2
                sub_3939()
                i2 = i1_trans
                j1 = 4 : j2 = 6
            End If
            If qh >= 6 And qh < 8 Then
                i1_trans = 2
                sub_3939()
                i1 = i1_trans
                i1_trans = 3
                sub_3939()
                i2 = i1_trans
                j1 = 6 : j2 = 8
            End If
            If qh >= 8 And qh < 10 Then
                i1_trans = 3
                sub_3939()
                i1 = i1_trans
                i1_trans = 4
                sub_3939()
                i2 = i1_trans
                j1 = 8 : j2 = 10
            End If
            If qh >= 10 And qh < 12 Then
                i1_trans = 4
                sub_3939()
                i1 = i1_trans
                i1_trans = 5
                sub_3939()
                i2 = i1_trans
                j1 = 10 : j2 = 12
            End If
            If qh >= 12 And qh < 14 Then
                i1_trans = 5
                sub_3939()
                i1 = i1_trans
                i1_trans = 6
                sub_3939()
                i2 = i1_trans
                j1 = 12 : j2 = 14
            End If
            If qh >= 14 And qh < 16 Then
                i1_trans = 6
                sub_3939()
                i1 = i1_trans
                i1_trans = 7
                sub_3939()
                i2 = i1_trans
                j1 = 14 : j2 = 16
            End If
            If qh >= 16 And qh < 18 Then
                i1_trans = 7
                sub_3939()
                i1 = i1_trans
                i1_trans = 8
                sub_3939()
                i2 = i1_trans
                j1 = 16 : j2 = 18
            End If
            If qh >= 18 And qh < 20 Then
                i1_trans = 8
                sub_3939()
                i1 = i1_trans
                i1_trans = 9
                sub_3939()
                i2 = i1_trans
                j1 = 18 : j2 = 20
            End If
            ' At exactly qh = 20 there is no upper neighbour, so one call supplies both ends and
            ' j1 = j2 selects the direct value below.
            If qh = 20 Then
                i1_trans = 9
                sub_3939()
                i1 = i1_trans
                i2 = i1_trans
                j1 = 20 : j2 = 20
            End If

            ' j1 equals j2 for qh = 20 and when no band matched; the test keeps the division by j2
            ' − j1 from running with 0.
            If j1 <> j2 Then
                ' Linear interpolation in qh. For example, qh = 7 with i1 = 60 and i2 = 80 gives
                ' 60 + 20 × (7 − 6)/(8 − 6) = 70.
                balkari = i1 + (((i2 - i1) * (qh - j1)) / (j2 - j1))
            Else
                balkari = i1
            End If

            'дальше влияние продолжительности пожара
            If qa0 >= qar And iogne = 1 Then
                ' Only iogne = 1 computes balka. qa0 >= qar or i_tpr = 0 give 0 directly, and any
                ' other iogne leaves it at 0.
                balka = 0
            ElseIf i_tpr = 0 And iogne = 1 Then
                balka = 0
            ElseIf iogne = 1 Then
                ' The second pass repeats the qh band lookup as case 2 at a fixed 500. It
                ' overwrites tempr, isluch, qtpr, i1, i2, j1 and j2 from the first pass; balkari
                ' is already stored, so it is unaffected.
                qpt = 2
                tempr = 500
                isluch = qpt : qtpr = tempr

                If qh >= 4 And qh < 6 Then
                    i1_trans = 1
                    sub_3939()
                    i1 = i1_trans
                    i1_trans = 2
                    sub_3939()
                    i2 = i1_trans
                    j1 = 4 : j2 = 6
                End If
                If qh >= 6 And qh < 8 Then
                    i1_trans = 2
                    sub_3939()
                    i1 = i1_trans
                    i1_trans = 3
                    sub_3939()
                    i2 = i1_trans
                    j1 = 6 : j2 = 8
                End If
                If qh >= 8 And qh < 10 Then
                    i1_trans = 3
                    sub_3939()
                    i1 = i1_trans
                    i1_trans = 4
                    sub_3939()
                    i2 = i1_trans
                    j1 = 8 : j2 = 10
                End If
                If qh >= 10 And qh < 12 Then
                    i1_trans = 4
                    sub_3939()
                    i1 = i1_trans
                    i1_trans = 5
                    sub_3939()
                    i2 = i1_trans
                    j1 = 10 : j2 = 12
                End If
                If qh >= 12 And qh < 14 Then
                    i1_trans = 5
                    sub_3939()
                    i1 = i1_trans
                    i1_trans = 6
                    sub_3939()
                    i2 = i1_trans
                    j1 = 12 : j2 = 14
                End If
                If qh >= 14 And qh < 16 Then
                    i1_trans = 6
                    sub_3939()
                    i1 = i1_trans
                    i1_trans = 7
                    sub_3939()
                    i2 = i1_trans
                    j1 = 14 : j2 = 16
                End If
                If qh >= 16 And qh < 18 Then
                    i1_trans = 7
                    sub_3939()
                    i1 = i1_trans
                    i1_trans = 8
                    sub_3939()
                    i2 = i1_trans
                    j1 = 16 : j2 = 18
                End If
                If qh >= 18 And qh < 20 Then
                    i1_trans = 8
                    sub_3939()
                    i1 = i1_trans
                    i1_trans = 9
                    sub_3939()
                    i2 = i1_trans
                    j1 = 18 : j2 = 20
                End If
                If qh = 20 Then
                    i1_trans = 9
                    sub_3939()
                    i1 = i1_trans
                    i2 = i1_trans
                    j1 = 20 : j2 = 20
                End If

                ' Same qh interpolation as for balkari. For a qh outside 4 to 20, both passes left
                ' i1 and the j values at 0, so balka is 0.
                If j1 <> j2 Then
                    balka = i1 + (((i2 - i1) * (qh - j1)) / (j2 - j1))
                Else
                    balka = i1
                End If
            End If
        End If

234:
        ' The report is appended to Form3.R1.Text, which is never cleared here. The GoTo 236
        ' below skip the rest of the report but still reach the Text29 update at 236.
        ' In every case these inputs show R0/0 or, for qa0 >= qar,
        ' R{balkari}/0.
        If kot = 1 Then ' вывод расчета на экран
            ' Report section, written only when kot is 1; the values below are the ones computed
            ' above, or zeros when the calculation jumped straight here.
            Form3.R1.Text = Form3.R1.Text & vbCrLf & vbCrLf & "***Расчет огнестойкости плиты перекрытия***" & vbCrLf
            Form3.R1.Text = Form3.R1.Text & vbCrLf
            Form3.R1.Text = Form3.R1.Text & vbCrLf & "[Расчет согласно требований пособия к СТО 36554501-006-2006 при одностороннем воздействии огня со стороны растянутой грани сечения плиты]" & vbCrLf & vbCrLf
            Form3.R1.Text = Form3.R1.Text & "Расчет выполняем как для бетона с селикатным заполнителем " & vbCrLf
            ' Mн is recomputed from the same three inputs used in yct and rounded to a whole
            ' number by the "0" format.
            Form3.R1.Text = Form3.R1.Text & "Значение длительной части нормативного момента Мн = " _
                       & VB6.Format((Val(Text1.Item(17).Text) / Val(kprklkf1.Text)) * Val(Text1.Item(28).Text), "0") & "кг*см" & vbCrLf

            Form3.R1.Text = Form3.R1.Text & "Значение Rb,ser = " & VB6.Format(Val(Text22.Text), "0") & "кг/см2" & vbCrLf
            ' Rs,ser is again Val of Combo5.Text, the number in front of the reinforcement tag.
            Form3.R1.Text = Form3.R1.Text & "Значение Rs,ser = " & VB6.Format(Val(Combo5.Text), "0") & "кг/см2" & vbCrLf
            Form3.R1.Text = Form3.R1.Text & "Площадь сжатой арматуры Аs' = " & VB6.Format(asSzh, "0.0##") & "см2" & vbCrLf
            Form3.R1.Text = Form3.R1.Text & "Площадь растянутой арматуры Аs = " & VB6.Format(asRast, "0.0##") & "см2" & vbCrLf
            Form3.R1.Text = Form3.R1.Text & "Высота сжатой зоны (формула 8.5 СП63):" & s13
            Form3.R1.Text = Form3.R1.Text & "X = ((As-As')*Rs,ser)/Rb,ser/b = " & VB6.Format(xSz, "0.0#") & "см" & vbCrLf
            Form3.R1.Text = Form3.R1.Text & "Критическое значение коэффициента условий работы растянутой арматуры (формула 5.13 СТО):" & s13
            Form3.R1.Text = Form3.R1.Text & "Yct,cr = (Mн-(As'*Rs,ser*(0.5*X-a')))/(Rs,ser*As*(h0-0.5*X)) = " & VB6.Format(yct, "0.0###") & vbCrLf
            Form3.R1.Text = Form3.R1.Text & "По таблице 2.8 СТО находим критическую температуру нагрева арматуры ts,cr, " & _
                       "при которой наступает предел огнестойкости R по потере несущей способности:" & s13
            ' chet 0 means no tag matched in Combo5.Text, and -1 means yct fell outside its a_qpt
            ' row. Either message ends the report at this point.
            If chet = 0 Then
                Form3.R1.Text = Form3.R1.Text & "Не определен класс арматуры !" & s13
                GoTo 236
            End If
            If chet = -1 Then
                Form3.R1.Text = Form3.R1.Text & "Значение коэффициента Yct,cr вне интервала таблицы !" & s13
                GoTo 236
            End If
            ' tempr and balkari here are the values from the first pass, rounded to whole numbers.
            Form3.R1.Text = Form3.R1.Text & "ts,cr = " & VB6.Format(tempr, "0") & " (градусы)" & vbCrLf
            Form3.R1.Text = Form3.R1.Text & "По рис.2А приложения 'А' предел огнестойкости по потере несущей способности " & VB6.Format(balkari, "0") & "мин" & vbCrLf
            Form3.R1.Text = Form3.R1.Text & vbCrLf
            Form3.R1.Text = Form3.R1.Text & vbCrLf & "[Расчет согласно требований СТО 36554501-006-2006 при одностороннем воздействии огня со стороны сжатой грани сечения плиты]" & vbCrLf & vbCrLf
            Form3.R1.Text = Form3.R1.Text & "Расчет выполняем как для бетона с селикатным заполнителем " & vbCrLf
            ' Matches the balka = 0 rule for qa0 >= qar above. Jumping here skips the rest of the
            ' report but not the display at 236.
            If qa0 >= qar Then
                Form3.R1.Text = Form3.R1.Text & "По расчету требуется установка сжатой арматуры - примаем предел огнестойкости 0 минут !" & s13
                GoTo 236
            End If
            Form3.R1.Text = Form3.R1.Text & "Значение длительной части нормативного момента Мн = " _
                       & VB6.Format((Val(Text1.Item(17).Text) / Val(kprklkf1.Text)) * Val(Text1.Item(28).Text), "0") & "кг*см" & vbCrLf
            ' i_tpr is printed as a thickness in mm. When it is 0, the code above set balka to 0
            ' for iogne = 1.
            Form3.R1.Text = Form3.R1.Text & "Прочность сечения без установки сжатой арматуры по расчету на действие Мн обеспечена при прогреве бетона до 500 градусов на толщину = " & VB6.Format(i_tpr, "0") & "мм" & vbCrLf
            Form3.R1.Text = Form3.R1.Text & "При этом по рис.2А приложения 'А' предел огнестойкости по потере несущей способности " & VB6.Format(balka, "0") & "мин" & vbCrLf
        End If

236:
        ' The rating is shown only for iogne 1 or 2; any other value leaves Text29 as it was, even
        ' when the report was written. With iogne = 2, dashes replace balka, which is not computed
        ' on that path.
        If iogne = 1 Then
            Text29.BackColor = ColorTranslator.FromOle(&HFF80FF)
            Text29.Text = "R" + VB6.Format(balkari, "0") + "/" + VB6.Format(balka, "0")
        End If
        If iogne = 2 Then
            Text29.BackColor = ColorTranslator.FromOle(&HFF80FF)
            Text29.Text = "R" + VB6.Format(balkari, "0") + "/--"
        End If

        ' Disarms the handler before the normal exit, so err_ is reached only by a jump from an
        ' error.
        On Error GoTo 0
        Exit Sub

err_:
        ' Text29 keeps its previous content, and any report lines already appended stay in
        ' Form3.R1.
        MsgBox("Ошибка вычисления предела огнестойкости!", MsgBoxStyle.Critical, "Ошибка")
    End Sub

End Class
End Namespace
