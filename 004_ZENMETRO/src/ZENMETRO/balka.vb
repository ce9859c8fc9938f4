' Holds the state of the balka window, a Windows Forms form. That state is its buttons, text
' boxes, option groups, picture boxes, timers, menus and file dialogs, plus many private counters,
' flags, strings and numeric results that keep their values between event handlers for as long as
' the form lives. The controls are declared WithEvents so that methods can bind to them with
' Handles clauses, and the compatibility arrays gather indexed controls under one name. Every
' numeric field starts at zero and every String at Nothing, except the few given a value here. The
' Win32 declarations at the end reach the registry and disk devices by opening a handle, querying
' through it and closing it.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Management
Imports System.Management.ManagementBaseObject
Imports System.Management.ManagementObject
Imports System.Management.ManagementObjectSearcher
Imports System.Management.ManagementObjectCollection
Imports System.Runtime.InteropServices.Marshal
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports System.Drawing
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Win32
Namespace ZENMETRO
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Friend Class balka
	Inherits System.Windows.Forms.Form
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	''' <summary>
	''' Public, so code elsewhere in the assembly can reach this member, since the class itself is
	''' Friend.
	''' </summary>
	Public ToolTip1 As System.Windows.Forms.ToolTip
	''' <summary>
	''' A Handles clause stays with whatever control a WithEvents field holds, so assigning a
	''' different control to one of these fields moves its handlers to that control.
	''' </summary>
	Friend WithEvents _Frame8_1 As System.Windows.Forms.GroupBox
	Friend WithEvents Image6 As System.Windows.Forms.PictureBox
	Friend WithEvents _Frame8_0 As System.Windows.Forms.GroupBox
	Friend WithEvents _Command9_0 As System.Windows.Forms.Button
	Friend WithEvents _Command9_9 As System.Windows.Forms.Button
	Friend WithEvents _Command9_4 As System.Windows.Forms.Button
	Friend WithEvents _Combo1_1 As System.Windows.Forms.ComboBox
	Friend WithEvents _Command9_1 As System.Windows.Forms.Button
	Friend WithEvents Label17 As System.Windows.Forms.Label
	Friend WithEvents _Frame6_1 As System.Windows.Forms.GroupBox
	Friend WithEvents _cmdrasch_0 As System.Windows.Forms.Button
	Friend WithEvents _cmdrasch_1 As System.Windows.Forms.Button
	Friend WithEvents _Command9_6 As System.Windows.Forms.Button
	Friend WithEvents _Command9_5 As System.Windows.Forms.Button
	Friend WithEvents Frame11 As System.Windows.Forms.GroupBox
	Friend WithEvents _Command9_12 As System.Windows.Forms.Button
	Friend WithEvents _Command9_11 As System.Windows.Forms.Button
	Friend WithEvents _Check2_4 As System.Windows.Forms.CheckBox
	Friend WithEvents _Command9_10 As System.Windows.Forms.Button
	Friend WithEvents _Check2_1 As System.Windows.Forms.CheckBox
	Friend WithEvents _Frame14_3 As System.Windows.Forms.GroupBox
	Friend WithEvents _Text1_11 As System.Windows.Forms.TextBox
	Friend WithEvents _Command9_8 As System.Windows.Forms.Button
	Friend WithEvents _Command9_7 As System.Windows.Forms.Button
	Friend WithEvents _Text1_7 As System.Windows.Forms.TextBox
	Friend WithEvents _Text1_3 As System.Windows.Forms.TextBox
	Friend WithEvents _Option7_5 As System.Windows.Forms.RadioButton
	Friend WithEvents _Option7_4 As System.Windows.Forms.RadioButton
	Friend WithEvents _Option7_3 As System.Windows.Forms.RadioButton
	Friend WithEvents _Option7_2 As System.Windows.Forms.RadioButton
	Friend WithEvents _Option7_1 As System.Windows.Forms.RadioButton
	Friend WithEvents _Option7_0 As System.Windows.Forms.RadioButton
	Friend WithEvents _Frame14_0 As System.Windows.Forms.GroupBox
	Friend WithEvents _Frame14_4 As System.Windows.Forms.GroupBox
	Friend WithEvents _Toolbar2_Button1 As System.Windows.Forms.ToolStripButton
	Friend WithEvents _Toolbar2_Button2 As System.Windows.Forms.ToolStripButton
	Friend WithEvents _Toolbar2_Button3 As System.Windows.Forms.ToolStripButton
	Friend WithEvents _Toolbar2_Button4 As System.Windows.Forms.ToolStripButton
	''' <summary>
	''' A ToolStrip holds its buttons in its Items collection; the ToolStripButton fields above only
	''' reference those items.
	''' </summary>
	Friend WithEvents Toolbar2 As System.Windows.Forms.ToolStrip
	Friend WithEvents _Toolbar1_Button1 As System.Windows.Forms.ToolStripButton
	''' <summary>
	''' Text is always a String. Under Option Strict Off, an implicit conversion of "abc" to Double
	''' throws InvalidCastException. CDbl follows the current culture while Val always expects a
	''' period, so "2,5" gives 2.5 from CDbl under a comma culture but 2 from Val.
	''' </summary>
	Friend WithEvents _Text7_29 As System.Windows.Forms.TextBox
	Friend WithEvents _Text7_28 As System.Windows.Forms.TextBox
	Friend WithEvents _Text7_27 As System.Windows.Forms.TextBox
	Friend WithEvents _Text7_26 As System.Windows.Forms.TextBox
	Friend WithEvents _Text7_25 As System.Windows.Forms.TextBox
	Friend WithEvents _Text7_24 As System.Windows.Forms.TextBox
	Friend WithEvents _Text7_23 As System.Windows.Forms.TextBox
	Friend WithEvents _Text7_22 As System.Windows.Forms.TextBox
	Friend WithEvents _Text7_21 As System.Windows.Forms.TextBox
	Friend WithEvents _Text7_20 As System.Windows.Forms.TextBox
	Friend WithEvents _Text7_19 As System.Windows.Forms.TextBox
	Friend WithEvents _Text7_18 As System.Windows.Forms.TextBox
	Friend WithEvents _Text7_17 As System.Windows.Forms.TextBox
	Friend WithEvents _Text7_16 As System.Windows.Forms.TextBox
	Friend WithEvents _Text7_15 As System.Windows.Forms.TextBox
	Friend WithEvents _Text7_14 As System.Windows.Forms.TextBox
	Friend WithEvents _Text7_13 As System.Windows.Forms.TextBox
	Friend WithEvents _Text7_12 As System.Windows.Forms.TextBox
	Friend WithEvents _Text7_11 As System.Windows.Forms.TextBox
	Friend WithEvents _Text7_10 As System.Windows.Forms.TextBox
	Friend WithEvents _Text7_9 As System.Windows.Forms.TextBox
	Friend WithEvents _Text7_8 As System.Windows.Forms.TextBox
	Friend WithEvents _Text7_7 As System.Windows.Forms.TextBox
	Friend WithEvents _Text7_6 As System.Windows.Forms.TextBox
	Friend WithEvents _Text7_5 As System.Windows.Forms.TextBox
	Friend WithEvents _Text7_4 As System.Windows.Forms.TextBox
	Friend WithEvents _Text7_3 As System.Windows.Forms.TextBox
	Friend WithEvents _Text7_2 As System.Windows.Forms.TextBox
	Friend WithEvents _Text7_1 As System.Windows.Forms.TextBox
	Friend WithEvents _Text7_0 As System.Windows.Forms.TextBox
	''' <summary>
	''' ShowDialog returns DialogResult.OK only when the user confirms, and only then is FileName a
	''' chosen path.
	''' </summary>
	Public getfileOpen As System.Windows.Forms.OpenFileDialog
	Public getfileSave As System.Windows.Forms.SaveFileDialog
	Friend WithEvents _Text7_40 As System.Windows.Forms.TextBox
	Friend WithEvents _Text7_33 As System.Windows.Forms.TextBox
	Friend WithEvents _Text7_36 As System.Windows.Forms.TextBox
	Friend WithEvents Option5 As System.Windows.Forms.RadioButton
	Friend WithEvents _Label3_34 As System.Windows.Forms.Label
	Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
	''' <summary>
	''' A System.Windows.Forms.Timer raises Tick on the UI thread and only while Enabled, with
	''' Interval in milliseconds. A Tick handler that runs longer than the interval delays later
	''' ticks rather than overlapping with them or with other handlers of the form.
	''' </summary>
	Friend WithEvents _Timer12_2 As System.Windows.Forms.Timer
	Friend WithEvents Timer1 As System.Windows.Forms.Timer
	Friend WithEvents _Timer12_1 As System.Windows.Forms.Timer
	Friend WithEvents _Label13_1 As System.Windows.Forms.Label
	Friend WithEvents _Label13_0 As System.Windows.Forms.Label
	Friend WithEvents Frame15 As System.Windows.Forms.GroupBox
	Friend WithEvents _Timer12_0 As System.Windows.Forms.Timer
	Friend WithEvents Timer11 As System.Windows.Forms.Timer
	Friend WithEvents Command29 As System.Windows.Forms.Button
	Friend WithEvents _Frame6_2 As System.Windows.Forms.GroupBox
	Friend WithEvents _Text1_27 As System.Windows.Forms.TextBox
	Friend WithEvents _Op6_1 As System.Windows.Forms.RadioButton
	Friend WithEvents _Op6_0 As System.Windows.Forms.RadioButton
	Friend WithEvents _Text1_26 As System.Windows.Forms.TextBox
	Friend WithEvents _Text1_17 As System.Windows.Forms.TextBox
	Friend WithEvents _Text1_16 As System.Windows.Forms.TextBox
	Friend WithEvents _Text1_28 As System.Windows.Forms.TextBox
	Friend WithEvents _Text1_8 As System.Windows.Forms.TextBox
	Friend WithEvents _Text1_10 As System.Windows.Forms.TextBox
	Friend WithEvents _Text1_9 As System.Windows.Forms.TextBox
	Friend WithEvents _Label3_7 As System.Windows.Forms.Label
	Friend WithEvents _Label3_4 As System.Windows.Forms.Label
	Friend WithEvents _Label3_3 As System.Windows.Forms.Label
	Friend WithEvents _Label3_28 As System.Windows.Forms.Label
	Friend WithEvents _Label3_24 As System.Windows.Forms.Label
	Friend WithEvents _Label3_23 As System.Windows.Forms.Label
	Friend WithEvents _Label3_11 As System.Windows.Forms.Label
	Friend WithEvents _Label3_10 As System.Windows.Forms.Label
	''' <summary>
	''' Radio buttons that share one container are mutually exclusive: checking one unchecks the
	''' others, so each container of these option buttons holds at most one checked value.
	''' </summary>
	Friend WithEvents _Option3_15 As System.Windows.Forms.RadioButton
	Friend WithEvents _Option3_14 As System.Windows.Forms.RadioButton
	Friend WithEvents _Option3_13 As System.Windows.Forms.RadioButton
	Friend WithEvents _Option3_12 As System.Windows.Forms.RadioButton
	Friend WithEvents _Option3_11 As System.Windows.Forms.RadioButton
	Friend WithEvents _Option3_10 As System.Windows.Forms.RadioButton
	Friend WithEvents _Option3_9 As System.Windows.Forms.RadioButton
	Friend WithEvents _Option3_8 As System.Windows.Forms.RadioButton
	Friend WithEvents _Option3_7 As System.Windows.Forms.RadioButton
	Friend WithEvents _Option3_6 As System.Windows.Forms.RadioButton
	Friend WithEvents _Option3_5 As System.Windows.Forms.RadioButton
	Friend WithEvents _Option3_4 As System.Windows.Forms.RadioButton
	Friend WithEvents _Option3_3 As System.Windows.Forms.RadioButton
	Friend WithEvents _Option3_2 As System.Windows.Forms.RadioButton
	Friend WithEvents _Option3_1 As System.Windows.Forms.RadioButton
	Friend WithEvents _Option3_0 As System.Windows.Forms.RadioButton
	Friend WithEvents _Text1_21 As System.Windows.Forms.TextBox
	Friend WithEvents Option2 As System.Windows.Forms.RadioButton
	Friend WithEvents Option1 As System.Windows.Forms.RadioButton
	Friend WithEvents _Text1_14 As System.Windows.Forms.TextBox
	Friend WithEvents _Text1_13 As System.Windows.Forms.TextBox
	Friend WithEvents _Text1_12 As System.Windows.Forms.TextBox
	Friend WithEvents Command2 As System.Windows.Forms.Button
	Friend WithEvents _Label3_16 As System.Windows.Forms.Label
	Friend WithEvents _Label3_8 As System.Windows.Forms.Label
	Friend WithEvents _Label3_2 As System.Windows.Forms.Label
	Friend WithEvents Label10 As System.Windows.Forms.Label
	Friend WithEvents Label9 As System.Windows.Forms.Label
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents ImageList3 As System.Windows.Forms.ImageList
	''' <summary>
	''' A compatibility control array maps an Integer index to each member control. A handler
	''' attached to the array's event receives events from every member and finds the sender's index
	''' with GetIndex(sender).
	''' </summary>
	Friend WithEvents Frame14 As Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray
	Friend WithEvents Frame6 As Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray
	Friend WithEvents Label6 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	''' <summary>
	''' The menu item arrays work the same way, letting one Click handler serve several indexed menu
	''' entries.
	''' </summary>
	Friend WithEvents mnuspravka As Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray
	Friend WithEvents mnuspravka3 As Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray
	Friend WithEvents mnuspravka5 As Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray
	Friend WithEvents mnuOPEN As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ап As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents mnuSAVE As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuSAVEAS As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents _m_1 As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents _m_2 As System.Windows.Forms.ToolStripMenuItem
	''' <summary>
	''' A Splitter resizes the control docked just before it in the z-order when the user drags it.
	''' </summary>
	Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
	Friend WithEvents P1 As System.Windows.Forms.PictureBox
	Friend WithEvents p2 As System.Windows.Forms.PictureBox
	Friend WithEvents g1 As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents p4 As System.Windows.Forms.PictureBox
	Friend WithEvents Timer13 As System.Windows.Forms.Timer
	Friend WithEvents m_spravk15 As System.Windows.Forms.ToolStripMenuItem
#Region "Vars"
	''' <summary>
	''' A three-dimensional array declared without bounds is Nothing until ReDim sizes it, and
	''' indexing it before that throws NullReferenceException.
	''' </summary>
	Dim inyst1(,,) As Short
	''' <summary>
	''' Short holds -32768 to 32767, and with VB's default overflow checks, 32767 + 1 stored into a
	''' Short throws OverflowException. Under Option Strict Off, assigning a Double to a Short
	''' rounds half to even, so 2.5 becomes 2 and 3.5 becomes 4.
	''' </summary>
	Dim tbmen As Short
	''' <summary>
	''' A Pen wraps a GDI+ object that is released by Dispose; this field is Nothing until a pen is
	''' assigned.
	''' </summary>
	Dim pen1 As Pen
	Dim isluch As Integer
	Dim i1_trans As Short
	Dim i_tpr As Short
	Dim qzslr As Single
	Dim qtpr As Single
	Dim iogne As Short
	Dim ich34 As Short
	Dim ist28 As Short
	Dim ixm As Short
	''' <summary>
	''' In VB.NET every name in a comma list takes the type after the last name, so both of these
	''' are String; the same holds for the Double pairs below.
	''' </summary>
	Dim sqsw, sqsws As String
	Dim skskw As String
	Dim stxt_ As String
	Dim stxt1_ As String
	Dim jb As Single
	Dim jh1 As Single
	Dim jh0 As Single
	Dim jb_ As Single
	Dim jhf As Single
	Dim jkskw1 As Single
	Dim qmpre As Double
	Dim qsred1 As Double
	Dim ivzt As Short
	Dim jkit As Single
	Dim kvz As Short
	Dim qrx1, qa0 As Double
	Dim qma0_ As Double
	Dim qma10_ As Double
	Dim qar As Double
	Dim qrx3 As Double
	Dim irq As Short
	Dim itrm As Short
	Dim imntop As Short
	Dim itrans_ms As Short
	Dim iop9 As Short
	Dim iop7 As Short
	Dim iop10 As Short
	Dim siredd As String
	Dim siredd1 As String
	Dim iredd As Short
	Dim qsw2_trans As Double
	Dim iqsw_trans As Short
	Dim iqsw As Short
	Dim sqsws_trans As String
	''' <summary>
	''' Dim x(12) gives thirteen elements, indexed 0 to 12.
	''' </summary>
	Dim jqjx(12) As Single
	Dim ikons As Short
	Dim s80 As String
	Dim s80_ As String
	Dim s81_ As String
	Dim s81 As String
	Dim qmsle As Double
	Dim qmspr As Double
	Dim qmz1_all As Double
	Dim qmz1 As Double
	Dim qmz2 As Double
	Dim qmz2_all As Double
	Dim irisq As Short
	Dim sqrtqf As String
	Dim qsc1y As Double
	Dim qrtmmax As Double
	Dim qrtq As Double
	Dim qmtrans_t As Double
	Dim qrtx1 As Double
	Dim qrtqsv As Double
	Dim qprip As Double
	Dim qrtx As Double
	Dim qpril As Double
	Dim qrtqf As Double
	Dim qsc As Double
	Dim qsc1x As Double
	Dim qsc1z As Double
	Dim itrpro As Short
	Dim itrpro1 As Short
	Dim kraspr As Short
	Dim izpq As Short
	Dim isq As Short
	''' <summary>
	''' This is 7 by 9 = 63 Singles, with the first index 0 to 6 and the second 0 to 8; jmm and jmm_
	''' each have 7 elements, the same count as the first dimension.
	''' </summary>
	Dim jm(6, 8) As Single
	Dim jmm(6) As Single
	Dim jmm_(6) As Single
	Dim jpri As Single
	Dim jpri_all As Single
	Dim qplm As Double
	Dim qplm_all As Double
	Dim jpri_m As Single
	Dim jpri_all_m As Single
	Dim qplm_m As Double
	Dim qplm_all_m As Double
	Dim ipodp As Short
	Dim ijjdd As Short
	Dim ichhkkk As Short
	Dim qlob As Double
	Dim iris1uu As Short
	Dim iris1uu1 As Short
	Dim jmaxn As Single
	''' <summary>
	''' This is 10 by 13 = 130 strings, each Nothing until assigned.
	''' </summary>
	Dim st13(9, 12) As String
	Dim qls As Double
	Dim is2 As Short
	Dim ijj45 As Short
	Dim qfn22 As Double
	Dim qfn1 As Double
	Dim qfn2 As Double
	Dim qpril45 As Double
	Dim sfn1, sfn2 As String
	Dim isv_d, isv_k As Short
	Dim qea0_cos2 As Double
	Dim qea0_cos1 As Double
	Dim qeax_cos1 As Double
	Dim qeax_cos2 As Single
	Dim nsvmx As Single
	Dim nsvmy As Single
	Dim i_ndmx As Short
	Dim ib_otchet As Short
	Dim jndm_mx0 As Single
	Dim jndm_mx As Single
	Dim jndm_p As Single
	Dim jndm_my As Single
	Dim jndm_mx1 As Single
	Dim irkv_obrovik As Short
	Dim irkn_obrovik As Short
	Dim jrdv_obrovik As Single
	Dim jrdn_obrovik As Single
	Dim ssvaya15_s As String
	Dim imd As Short
	Dim kton As Short
	Dim ivn As Short
	Dim ivn1 As Short
	Dim ishag_1 As Short
	Dim k1_1 As Short
	Dim ikolst_1 As Short
	Dim s1_proc1 As String
	Dim kwall As Short
	Dim kwall1 As Short
	Dim sarz3 As String
	Dim sarz1, sarz2 As String
	Dim sarz4 As String
	Dim ikonvnec As Short
	Dim izgib As Short
	Dim isharnir As Short
	Dim kkolsva As Short
	Dim qsfactqsw1 As Double
	Dim qsfactqsw2 As Double
	Dim qired As Double
	Dim qyt As Double
	Dim qyt1 As Double
	Dim qalf As Double
	Dim ikot4 As Short
	Dim qmcrc1 As Double
	Dim qared1 As Double
	Dim qm_1 As Double
	Dim qalf1 As Double
	Dim qasprn1 As Double
	Dim qasprv1 As Double
	Dim qared2 As Double
	Dim qncrc As Double
	Dim s1_1 As String
	Dim notn As Single
	Dim sarmogolov As String
	Dim qsvon As Double
	Dim isttt As Short
	Dim ktipras As Short
	Dim i105 As Short
	Dim qmcrcf1, qmcrcf As Double
	Dim qmaxleft As Double
	Dim qmaxright As Double
	Dim qmaxleftall As Double
	Dim qmaxrightall As Double
	Dim kesza As Short
	''' <summary>
	''' An unsized two-dimensional array; ReDim Preserve can change only its last dimension, so
	''' growing the first one discards the contents.
	''' </summary>
	Dim qkpb(,) As Double
	Dim sprogib As String
	Dim qasprnf As Double
	Dim qfm4 As Double
	Dim qfm2 As Double
	Dim qfm1 As Double
	Dim qfm3 As Double
	Dim qfm5 As Double
	Dim qasprvf As Double
	Dim qasprnff As Double
	Dim qfm44 As Double
	Dim qfm22 As Double
	Dim qfm11 As Double
	Dim qfm33 As Double
	Dim qfm55 As Double
	Dim qasprvff As Double
	Dim itext5 As Short
	Dim krpvn As Short
	Dim qeh0(,) As Double
	Dim qmvn, qasvn As Double
	Dim qrdn1, qrkn1 As Double
	Dim qdsvzs, qdsvn As Double
	Dim qdsvl As Double
	Dim s13 As String
	Dim ikkv As Short
	''' <summary>
	''' Boolean fields start False.
	''' </summary>
	Dim IsInitializing As Boolean
	Dim ksvplv, ksvpln As Short
	Dim ksvog As Short
	Dim ksvpl, ksvpl1, ksvpl_, ksvpl1_ As Short
	Dim ldvplfac As Short
	Dim kkvv As Short
	Dim kkvv1 As Short
	Dim kzagru As Short
	Dim ks77 As Short
	Dim spop As String
	Dim qmmx1 As Double
	Dim qmmx As Double
	Dim qmmx11 As Double
	Dim qkitr, qkitr1 As Double
	Dim sqmm As String
	Dim kerrtg As Short
	Dim sfrm3 As String
	Dim kpapvn As Short
	Dim kpaptr, kpaptr1 As Short
	Dim kkonzs As Short
	Dim smx1 As String
	Dim smx2 As String
	Dim keeer As Short
	Dim lrpodsdp As Short
	Dim krplnam As Short
	Dim qpril1 As Double
	Dim irejrpl As Short
	' Number format of the diagram values, the one of Option7(0 to 5) checked at the start.
	Dim stoze As String = "0.0##"
	Dim kazk As Short
	Dim ifz As Short
	Dim sreg(,) As String
	Dim krs As Short
	Dim kta As Short
	Dim ktr As Short
	Dim kbet As Short
	Dim krpsh As Short
	Dim ktipr As Short
	Dim ktipr1 As Short
	Dim qpri1 As Double
	Dim qpri3 As Double
	Dim sf_ As String
	Dim sf As String
	Dim shomedir As String
	Dim qm As Double
	Dim qtrans As Double
	Dim qtrans1 As Double
	Dim qtranst, qtranst1 As Double
	Dim qhh1 As Double
	Dim kchzs As Short
	Dim krnss As Short
	Dim qcmb1 As Double
	Dim qsw1 As Double
	Dim qrmmax3 As Double
	Dim qrmmax1 As Double
	Dim qrmmax2 As Double
	Dim qrmmax4 As Double
	Dim qrmmaxcrc2, qrmmaxcrc1 As Double
	Dim qrmmaxcrc3, qrmmaxcrc1_ As Double
	Dim qrmmaxcrc2_ As Double
	Dim qrmmaxcrc4 As Double
	Dim qrmaxv1 As Double
	Dim qrmaxn1 As Double
	Dim qrmaxv2 As Double
	Dim qrmaxn2 As Double
	Dim qrmaxvh1 As Double
	Dim qrmaxnh1 As Double
	Dim qrmaxvh2 As Double
	Dim qrmaxnh2 As Double
	Dim qrmaxvhh1 As Double
	Dim qrmaxnhh1 As Double
	Dim qrmaxvhh2 As Double
	Dim qrmaxnhh2 As Double
	Dim qrmaxvhhh1 As Double
	Dim qrmaxnhhh1 As Double
	Dim qrmaxvhhh2 As Double
	Dim qrmaxnhhh2 As Double
	Dim kmlr As Short
	' Diagram style at the start (Toolbar1, Toolbar2): values drawn as dots (ktip 1) of ktid pixels,
	' a sample every kmas pixels (rism steps back to the pixel before a point force and finds the
	' force there again only with a step of 2 or more).
	Dim ktip As Short = 1
	Dim kmas As Short = 2
	Dim ktid As Short = 3
	Dim spo2 As String
	Dim sra1 As String
	Dim sra3 As String
	Dim ssj1 As String
	Dim ssj3 As String
	Dim sra2 As String
	Dim spo1 As String
	Dim spo3 As String
	Dim ssoob As String
	Dim qrx As Double
	Dim qrshn1 As Double
	Dim qrshv1 As Double
	Dim qrdv As Double
	Dim qrdn As Double
	Dim qrkn As Double
	Dim qrkp As Double
	Dim qrx10 As Double
	Dim krzv As Short
	Dim qc As Double
	Dim qfaf As Double
	Dim qmax As Double
	Dim q4 As Double
	Dim q2 As Double
	Dim qxop As Double
	Dim qfs As Double
	Dim qrsw As Double
	Dim qrb As Double
	Dim qb As Double
	Dim qh0 As Double
	Dim qh As Double
	Dim ql As Double
	Dim q55 As Double
	Dim qrbt As Double
	Dim qx As Double
	Dim qs As Double
	Dim q1, q3, q5 As Double
	Dim qfavf As Double
	Dim q11 As Double
	Dim qras As Double
	Dim krss As Short
	Dim kot As Short
	Dim qra As Double
	Dim qsr As Double
	Dim serr As String
	Dim kop3 As Short
	Dim sarz As String
	Dim scaption As String
	Dim kpod As Short
	Dim konstr As Short
	Dim ktr1 As Short
	Dim kprov As Short
	Dim ssvayaf As String
	Dim kfw As Short
#End Region

	''' <summary>
	''' These are objects from the Scripting Runtime COM library, used through interop and Nothing
	''' until created. Reading most Drive properties while IsReady is False raises an error.
	''' </summary>
	Dim fso As Scripting.FileSystemObject
	Dim fdrv As Scripting.Drive

	''' <summary>
	''' Predefined key handles are 32-bit values with the high bit set, so as signed Integers
	''' &amp;H80000000 reads -2147483648 and HKEY_CURRENT_USER, &amp;H80000001, is 2147483649 -
	''' 4294967296 = -2147483647. HKEY_USERS is &amp;H80000003 and HKEY_CURRENT_CONFIG is
	''' &amp;H80000005.
	''' </summary>
	Const HKEY_CLASSES_ROOT As Integer = -2147483648
	Const HKEY_CURRENT_CONFIG As Integer = -2147483643
	Const HKEY_CURRENT_USER As Integer = -2147483647
	Const HKEY_LOCAL_MACHINE As Integer = -2147483646
	Const HKEY_USERS As Integer = -2147483645
	''' <summary>
	''' Registry functions return a Win32 error code, which is zero on success, so a result is
	''' compared with this value rather than read as a Boolean.
	''' </summary>
	Const ERROR_SUCCESS As Short = 0
	''' <summary>
	''' &amp;H1F0000 is the sum of the five standard rights bits: DELETE &amp;H10000, READ_CONTROL
	''' &amp;H20000, WRITE_DAC &amp;H40000, WRITE_OWNER &amp;H80000 and SYNCHRONIZE &amp;H100000.
	''' </summary>
	Const STANDARD_RIGHTS_ALL As Integer = &H1F0000
	''' <summary>
	''' Single-bit access masks that are combined with Or into samDesired. KEY_QUERY_VALUE Or
	''' KEY_ENUMERATE_SUB_KEYS Or KEY_NOTIFY is &amp;H19, and adding READ_CONTROL &amp;H20000 gives
	''' the Win32 KEY_READ value &amp;H20019. The S suffix makes each a Short literal, which widens
	''' to Integer when passed.
	''' </summary>
	Const KEY_QUERY_VALUE As Short = &H1S
	Const KEY_SET_VALUE As Short = &H2S
	Const KEY_CREATE_SUB_KEY As Short = &H4S
	Const KEY_ENUMERATE_SUB_KEYS As Short = &H8S
	Const KEY_NOTIFY As Short = &H10S
	Const KEY_CREATE_LINK As Short = &H20S
	Const KEY_ALL_ACCESS As Boolean = True

	''' <summary>
	''' A Declare without a Unicode modifier marshals String as ANSI, which matches the A entry
	''' point. ulOptions must be 0, and because phkResult is ByRef, the opened key's handle comes
	''' back in the caller's Integer.
	''' </summary>
	Private Declare Function RegOpenKeyEx Lib "advapi32.dll" Alias "RegOpenKeyExA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByVal ulOptions As Integer, ByVal samDesired As Integer, ByRef phkResult As Integer) As Integer
	Private Declare Function RegQueryValueEx Lib "advapi32.dll" Alias "RegQueryValueExA" (ByVal hKey As Long, ByVal lpValueName As String, ByVal lpReserved As Long, ByVal lpType As Long, ByVal lpData As Long, ByVal lpcbData As Long) As Long
	''' <summary>
	''' Each successful RegOpenKeyEx needs one RegCloseKey, including on early exits; otherwise the
	''' key handle stays open for the life of the process.
	''' </summary>
	Private Declare Function RegCloseKey Lib "advapi32.dll" (ByVal hKey As Integer) As Integer

	''' <summary>
	''' Fills the buffer with null-terminated roots followed by one extra null and returns the
	''' length in characters without that final null. For drives C and D it writes "C:\", null,
	''' "D:\", null, null and returns 8. A result larger than nBufferLength is the size needed, so
	''' the call is repeated with a bigger buffer.
	''' </summary>
	Private Declare Function GetLogicalDriveStrings Lib "kernel32" Alias "GetLogicalDriveStringsW" (ByVal nBufferLength As Integer, ByVal lpBuffer As Integer) As Integer
	''' <summary>
	''' Sends a control code to an open device handle and returns nonzero on success, with
	''' lpBytesReturned set to the bytes written to the output buffer. Both buffer sizes are in
	''' bytes.
	''' </summary>
	Private Declare Function DeviceIoControl Lib "kernel32" (ByVal hDevice As Integer, ByVal dwIoControlCode As Integer, ByRef lpInBuffer As Long, ByVal nInBufferSize As Integer, ByRef lpOutBuffer As Long, ByVal nOutBufferSize As Integer, ByRef lpBytesReturned As Integer, ByRef lpOverlapped As Long) As Integer
	''' <summary>
	''' The file name goes as an address of a null-terminated UTF-16 string; device paths look like
	''' \\.\C: for a volume or \\.\PhysicalDrive0 for a disk. Failure returns INVALID_HANDLE_VALUE,
	''' which is -1, not 0.
	''' </summary>
	Private Declare Function CreateFile Lib "kernel32" Alias "CreateFileW" (ByVal lpFileName As Integer, ByVal dwDesiredAccess As Integer, ByVal dwShareMode As Integer, ByRef lpSecurityAttributes As Long, ByVal dwCreationDisposition As Integer, ByVal dwFlagsAndAttributes As Integer, ByVal hTemplateFile As Integer) As Integer
	''' <summary>
	''' Copies Length bytes from Source to Destination, and RtlMoveMemory gives the right result
	''' even when the two ranges overlap.
	''' </summary>
	Private Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef Destination As Long, ByRef Source As Long, ByVal Length As Integer)

	''' <summary>
	''' Or-ing both share flags gives 3, which lets the open succeed while the system and other
	''' processes hold the device. Requesting access 0 still allows querying device attributes
	''' without read or write rights.
	''' </summary>
	Const FILE_SHARE_READ As Integer = &H1
	Const FILE_SHARE_WRITE As Integer = &H2
	''' <summary>
	''' Fails instead of creating anything when the target does not exist, which is the disposition
	''' devices require.
	''' </summary>
	Const OPEN_EXISTING As Integer = 3
	''' <summary>
	''' The output is VOLUME_DISK_EXTENTS: a 4-byte extent count padded to 8, then 24 bytes per
	''' extent holding DiskNumber, StartingOffset and ExtentLength. A one-extent volume therefore
	''' needs 8 + 24 = 32 bytes, and DiskNumber is the N in \\.\PhysicalDriveN.
	''' </summary>
	Const IOCTL_VOLUME_GET_VOLUME_DISK_EXTENTS As Integer = &H560000
	''' <summary>
	''' The input is STORAGE_PROPERTY_QUERY, and with the two zero values below the output is a
	''' STORAGE_DEVICE_DESCRIPTOR. Its vendor, product and serial string offsets are counted from
	''' the start of the buffer and are 0 when the device reports no such string.
	''' </summary>
	Const IOCTL_STORAGE_QUERY_PROPERTY As Integer = &H2D1400
	''' <summary>
	''' PropertyId and QueryType are the first two 4-byte fields of the query, so both of these
	''' zeros sit at its start.
	''' </summary>
	Const StorageDeviceProperty As Integer = 0
	Const PropertyStandardQuery As Integer = 0

End Class
End Namespace
