' Declares the controls and a few private state fields for the main window, as one part of a
' partial Windows Forms class whose behaviour lives in other parts. It declares eleven GroupBox
' frames, a seven-button ToolStrip, two ActiveX MSFlexGrid grids, and several VB6 compatibility
' control arrays. Every control field except ToolTip1 is WithEvents, so handlers in any part of
' the class can attach to it with Handles clauses. Option Strict Off permits late-bound calls and
' implicit narrowing conversions, which calls on ActiveX members often depend on.
Option Strict Off
Option Explicit On

Imports AxMSFlexGridLib

Namespace Ui
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Pen wraps an unmanaged GDI+ handle that is released only by Dispose or the finalizer; the
    ''' field is Nothing until assigned.
    ''' </summary>
    Private _borderPen As Pen
    ''' <summary>
    ''' Short fields hold -32768 to 32767, and VB checks integer overflow by default, so adding 1 to
    ''' 32767 raises OverflowException instead of wrapping.
    ''' </summary>
    Private ktra1 As Short
    ''' <summary>
    ''' Like every numeric field, this starts at 0 when the form is constructed.
    ''' </summary>
    Private _counter As Integer

    Private i_bizi As Short


    ''' <summary>
    ''' Nothing until initialization code assigns a container, so any code that disposes through it
    ''' must check for Nothing first.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Public rather than Friend, so code outside the assembly can reach it; without WithEvents,
    ''' its events cannot be bound with Handles.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Text9 As System.Windows.Forms.TextBox
    Friend WithEvents OptionCheckThree As System.Windows.Forms.CheckBox
    Friend WithEvents Check1 As System.Windows.Forms.CheckBox
    Friend WithEvents Text7 As System.Windows.Forms.TextBox
    Friend WithEvents Text3 As System.Windows.Forms.TextBox
    Friend WithEvents Combo2 As System.Windows.Forms.ComboBox
    Friend WithEvents ResultBoxFive As System.Windows.Forms.TextBox
    Friend WithEvents OperationOptionOneB As System.Windows.Forms.RadioButton
    Friend WithEvents OperationOptionOneA As System.Windows.Forms.RadioButton
    Friend WithEvents Image2 As System.Windows.Forms.PictureBox
    Friend WithEvents _Label6_2 As System.Windows.Forms.Label
    Friend WithEvents _Label6_1 As System.Windows.Forms.Label
    Friend WithEvents _Label6_0 As System.Windows.Forms.Label
    Friend WithEvents CaptionFive As System.Windows.Forms.Label
    Friend WithEvents CaptionFour As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Frame11 As System.Windows.Forms.GroupBox
    Friend WithEvents Command1 As System.Windows.Forms.Button
    Friend WithEvents Text4 As System.Windows.Forms.TextBox
    Friend WithEvents Check2 As System.Windows.Forms.CheckBox
    Friend WithEvents ResultBoxFour As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Frame8 As System.Windows.Forms.GroupBox
    Friend WithEvents Text8 As System.Windows.Forms.TextBox
    Friend WithEvents ProgressBarOne As System.Windows.Forms.ProgressBar
    Friend WithEvents Text6 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Frame9 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureTwo As System.Windows.Forms.PictureBox
    Friend WithEvents PictureThree As System.Windows.Forms.PictureBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Frame7 As System.Windows.Forms.GroupBox
    Friend WithEvents Text10 As System.Windows.Forms.TextBox
    Friend WithEvents Command2 As System.Windows.Forms.Button
    Friend WithEvents Command3 As System.Windows.Forms.Button
    Friend WithEvents Command4 As System.Windows.Forms.Button
    ''' <summary>
    ''' Members of this ActiveX grid are called through the wrapper, and with Option Strict Off such
    ''' calls may be late-bound and fail only at run time.
    ''' </summary>
    Friend WithEvents FlexGridOne As AxMSFlexGrid
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Frame6 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureOne As System.Windows.Forms.PictureBox
    Friend WithEvents Frame5 As System.Windows.Forms.GroupBox
    Friend WithEvents Text2 As System.Windows.Forms.TextBox
    Friend WithEvents Text1 As System.Windows.Forms.TextBox
    Friend WithEvents ResultBoxThree As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents _Label3_0 As System.Windows.Forms.Label
    Friend WithEvents Image3 As System.Windows.Forms.PictureBox
    Friend WithEvents Frame4 As System.Windows.Forms.GroupBox
    Friend WithEvents ResultBoxTwo As System.Windows.Forms.TextBox
    Friend WithEvents ResultBoxOne As System.Windows.Forms.TextBox
    Friend WithEvents Image1 As System.Windows.Forms.PictureBox
    Friend WithEvents Frame3 As System.Windows.Forms.GroupBox
    Friend WithEvents ResultBoxSix As System.Windows.Forms.TextBox
    Friend WithEvents _Text5_0 As System.Windows.Forms.TextBox
    Friend WithEvents _Text5_1 As System.Windows.Forms.TextBox
    Friend WithEvents _Text5_2 As System.Windows.Forms.TextBox
    Friend WithEvents _Text5_3 As System.Windows.Forms.TextBox
    Friend WithEvents _Text5_4 As System.Windows.Forms.TextBox
    Friend WithEvents _Text5_5 As System.Windows.Forms.TextBox
    Friend WithEvents _Label1_0 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents _Label1_1 As System.Windows.Forms.Label
    Friend WithEvents _Label1_2 As System.Windows.Forms.Label
    Friend WithEvents _Label1_3 As System.Windows.Forms.Label
    Friend WithEvents _Label1_4 As System.Windows.Forms.Label
    Friend WithEvents _Label1_5 As System.Windows.Forms.Label
    Friend WithEvents _Label1_6 As System.Windows.Forms.Label
    Friend WithEvents _Label1_7 As System.Windows.Forms.Label
    Friend WithEvents Frame2 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Each ToolStripButton is WithEvents, so each one can have its own Click handler; a shared
    ''' handler can also tell them apart by the sender.
    ''' </summary>
    Friend WithEvents _Toolbar1_Button1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents _Toolbar1_Button2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents _Toolbar1_Button3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents _Toolbar1_Button4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents _Toolbar1_Button5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents _Toolbar1_Button6 As System.Windows.Forms.ToolStripButton
    Friend WithEvents _Toolbar1_Button7 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Toolbar1 As System.Windows.Forms.ToolStrip
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Grid2 As AxMSFlexGrid
    Friend WithEvents Frame10 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' With a VB6 compatibility array, one handler serves every member control, and the handler
    ''' finds which member raised the event by calling GetIndex on the sender.
    ''' </summary>
    Friend WithEvents Label1 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Friend WithEvents Label3 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Friend WithEvents Label6 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    ''' <summary>
    ''' The array's CheckedChanged event fires for a button being cleared as well as for the one
    ''' being set, so a handler that reacts only to selection must test Checked.
    ''' </summary>
    Friend WithEvents Op1Options As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Friend WithEvents Text5 As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    ''' <summary>
    ''' Shares the Short range limit, so a count kept here throws OverflowException on reaching
    ''' 32768 rather than wrapping to a negative value.
    ''' </summary>
    Private _rejectCount As Short
End Class
End Namespace
