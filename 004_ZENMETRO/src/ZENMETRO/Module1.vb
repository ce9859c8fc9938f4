Option Strict Off
Option Explicit On
Namespace ZENMETRO
''' <summary>
''' The program's standard module: the globals that balka, Fm4, formq and Ui.MainForm share.
''' </summary>
Module Module1
	' Bar diameters (mm) and bar areas (cm2) of the 16 diameter options Option3(0 to 15), read at
	' option index + 1.
	Public kd() As Integer = {0, 6, 7, 8, 9, 10, 12, 14, 16, 18, 20, 22, 25, 28, 32, 36, 40}
	Public qd() As Double = {0, 0.283, 0.385, 0.503, 0.636, 0.785, 1.131, 1.539, 2.011, 2.545, 3.142, 3.801, 4.909, 6.158, 8.042, 10.18, 12.57}
	Public qe(16) As Integer
	' Chosen diameter option of the bottom (kchr), top (kchs) and transverse (kchp) bars; -1 = none.
	Public kchr As Integer = -1
	Public kchs As Integer = -1
	Public kchp As Integer = -1
	' Es of the bars, kg/cm2.
	Public les As Double

	' Spans 6 to 12: sizes (st12), reinforcement and results (st14), peak forces of the diagrams.
	Public st12(2, 12) As String
	Public st14(42, 12) As String
	Public qrmax(12, 4) As Double
	Public qrmaxi(12, 20) As Double
	Public qrmmaxi(12, 12) As Double
	Public qrmaxt(12, 2) As Double
	Public qrmax1, qrmax2, qrmaxtt1, qrmaxtt2 As Double
	' Copy of qrmmaxcrc3 (short-term share of M) that rasch_prolet_Click keeps across the span runs.
	Public qrmmaxcrc3_ As Double
	Public qmtrans_tm, qmtrans_tq, qmtrans_tt As Double
	Public qmtrans_t1, tmrtmr, iqtrans, izaplent, ktra As Integer
	' Section, moment and torque pictures of balka and the Graphics that draw on them.
	Public img1, img4, img5 As Image
	Public Graf1, Graf4, Graf5 As Graphics
	Public shf55 As String

	' Program and report folders (with a trailing separator), command-line run counter.
	Public sdir_, stempdir_ As String
	Public kcom As Integer
	Public ss As String

	' Exchange with Ui.MainForm (obrovik) and the pile program.
	Public i_obrovik, i_obrovik_otch, iarm_sva, i_kvbur, k_bufer As Integer
	Public i_bur_d_obrovik, i_bur_diam_obrovik, i_bur_kol_obrovik, jugol As Double
	Public nkfn, nkfm, kk1 As Double
	Public b_rezult_obrovik, b_rezult_obrovik1, b_rezult_obrovik2 As Boolean
	Public isyssoob, isyssoob1 As Integer

	' Licence and key state.
	Public sys, sys1, sys2, sys3, sys4, sys5, sys6, sys7, sys8, sys9 As String
	Public sys11, sys22, sys33, sys44, sys66, sys99, sys999, syscheck As String
	Public s11sys, s11sys1, s_os, skey, skey1 As String
	Public dsys, dsyss, dsysss As Double
	Public dsys1, dsys2, dsys3, dsys4, dsys44, dsys5, dsys55, dsys6, dsys66, dsys7, dsys77, dsys9, dvv As Integer
	Public mutexvalue As Integer
	Public ttime As Date
	' Count-down of Timer10 before balka's frames and menus unlock ("Ключ...(ожидайте--->10)").
	Public dott As Integer = 10

	' Fm4: slab spans and loads, table coefficients and their counters.
	Public qlx, qly, qly1, qr, qt As Double
	Public ak(20), ad(20), bk(20), bd(20), bkv(5), bkn(5), bdv(5), bdn(5) As Double
	Public krt, krr, ifix, Ierr, i_start_fm4 As Integer

	''' <summary>
	''' Sets Es of the bars (kg/cm2) before a calculation; SP 63.13330 gives 2.0E5 MPa for every
	''' bar class of the program.
	''' </summary>
	Public Sub less_()
		les = 2000000
	End Sub
End Module
End Namespace
