Namespace ZENMETRO
Partial Class formq
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(formq))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.Command5 = New System.Windows.Forms.Button
		Me._Label3_29 = New System.Windows.Forms.Label
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me._Option7_6 = New System.Windows.Forms.RadioButton
		Me._Option7_7 = New System.Windows.Forms.RadioButton
		Me._Option7_8 = New System.Windows.Forms.RadioButton
		Me._Option7_9 = New System.Windows.Forms.RadioButton
		Me._Option7_10 = New System.Windows.Forms.RadioButton
		Me._Option7_11 = New System.Windows.Forms.RadioButton
		Me._Option7_12 = New System.Windows.Forms.RadioButton
		Me.Check2 = New System.Windows.Forms.CheckBox
		Me.Check1 = New System.Windows.Forms.CheckBox
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me.Text2 = New System.Windows.Forms.TextBox
		Me.Text13 = New System.Windows.Forms.TextBox
		Me.Command8 = New System.Windows.Forms.Button
		Me.Text12 = New System.Windows.Forms.TextBox
		Me.Text11 = New System.Windows.Forms.TextBox
		Me.Text10 = New System.Windows.Forms.TextBox
		Me.Command6 = New System.Windows.Forms.Button
		Me._Label3_0 = New System.Windows.Forms.Label
		Me.Label15 = New System.Windows.Forms.Label
		Me.Label12 = New System.Windows.Forms.Label
		Me.Label13 = New System.Windows.Forms.Label
		Me.Label11 = New System.Windows.Forms.Label
		Me.Check4 = New System.Windows.Forms.CheckBox
		Me.Frame8 = New System.Windows.Forms.GroupBox
		Me._Text8_1 = New System.Windows.Forms.TextBox
		Me.Label8 = New System.Windows.Forms.Label
		Me.Frame3 = New System.Windows.Forms.GroupBox
		Me.Frame6 = New System.Windows.Forms.GroupBox
		Me.Text5 = New System.Windows.Forms.TextBox
		Me.Command3 = New System.Windows.Forms.Button
		Me.Combo3 = New System.Windows.Forms.ComboBox
		Me.Text3 = New System.Windows.Forms.TextBox
		Me.Label7 = New System.Windows.Forms.Label
		Me.Label6 = New System.Windows.Forms.Label
		Me.Label5 = New System.Windows.Forms.Label
		Me.Frame4 = New System.Windows.Forms.GroupBox
		Me.Command1 = New System.Windows.Forms.Button
		Me.Combo1 = New System.Windows.Forms.ComboBox
		Me.Text1 = New System.Windows.Forms.TextBox
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.Frame10 = New System.Windows.Forms.GroupBox
		Me.Text16 = New System.Windows.Forms.TextBox
		Me.Check5 = New System.Windows.Forms.CheckBox
		Me.Check3 = New System.Windows.Forms.CheckBox
		Me.Text15 = New System.Windows.Forms.TextBox
		Me.Text9 = New System.Windows.Forms.TextBox
		Me.Text6 = New System.Windows.Forms.TextBox
		Me.Command2 = New System.Windows.Forms.Button
		Me.Text4 = New System.Windows.Forms.TextBox
		Me.Text7 = New System.Windows.Forms.TextBox
		Me.p2 = New System.Windows.Forms.Panel
		Me.Text14 = New System.Windows.Forms.TextBox
		Me.Label17 = New System.Windows.Forms.Label
		Me.Label16 = New System.Windows.Forms.Label
		Me.Label9 = New System.Windows.Forms.Label
		Me.Label10 = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.Label14 = New System.Windows.Forms.Label
		Me._MS4_6 = New AxMSFlexGridLib.AxMSFlexGrid
		Me._MS4_7 = New AxMSFlexGridLib.AxMSFlexGrid
		Me._MS4_8 = New AxMSFlexGridLib.AxMSFlexGrid
		Me._MS4_9 = New AxMSFlexGridLib.AxMSFlexGrid
		Me._MS4_10 = New AxMSFlexGridLib.AxMSFlexGrid
		Me._MS4_11 = New AxMSFlexGridLib.AxMSFlexGrid
		Me._MS4_12 = New AxMSFlexGridLib.AxMSFlexGrid
		Me._MS1_6 = New AxMSFlexGridLib.AxMSFlexGrid
		Me._MS1_7 = New AxMSFlexGridLib.AxMSFlexGrid
		Me._MS1_8 = New AxMSFlexGridLib.AxMSFlexGrid
		Me._MS1_9 = New AxMSFlexGridLib.AxMSFlexGrid
		Me._MS1_10 = New AxMSFlexGridLib.AxMSFlexGrid
		Me._MS1_11 = New AxMSFlexGridLib.AxMSFlexGrid
		Me._MS1_12 = New AxMSFlexGridLib.AxMSFlexGrid
		Me._MS5_6 = New AxMSFlexGridLib.AxMSFlexGrid
		Me._MS5_7 = New AxMSFlexGridLib.AxMSFlexGrid
		Me._MS5_8 = New AxMSFlexGridLib.AxMSFlexGrid
		Me._MS5_9 = New AxMSFlexGridLib.AxMSFlexGrid
		Me._MS5_10 = New AxMSFlexGridLib.AxMSFlexGrid
		Me._MS5_11 = New AxMSFlexGridLib.AxMSFlexGrid
		Me._MS5_12 = New AxMSFlexGridLib.AxMSFlexGrid
		Me._MS2_6 = New AxMSFlexGridLib.AxMSFlexGrid
		Me._MS2_7 = New AxMSFlexGridLib.AxMSFlexGrid
		Me._MS2_8 = New AxMSFlexGridLib.AxMSFlexGrid
		Me._MS2_9 = New AxMSFlexGridLib.AxMSFlexGrid
		Me._MS2_10 = New AxMSFlexGridLib.AxMSFlexGrid
		Me._MS2_11 = New AxMSFlexGridLib.AxMSFlexGrid
		Me._MS2_12 = New AxMSFlexGridLib.AxMSFlexGrid
		Me._MS3_6 = New AxMSFlexGridLib.AxMSFlexGrid
		Me._MS3_7 = New AxMSFlexGridLib.AxMSFlexGrid
		Me._MS3_8 = New AxMSFlexGridLib.AxMSFlexGrid
		Me._MS3_9 = New AxMSFlexGridLib.AxMSFlexGrid
		Me._MS3_10 = New AxMSFlexGridLib.AxMSFlexGrid
		Me._MS3_11 = New AxMSFlexGridLib.AxMSFlexGrid
		Me._MS3_12 = New AxMSFlexGridLib.AxMSFlexGrid
		Me._MS6_6 = New AxMSFlexGridLib.AxMSFlexGrid
		Me._MS6_7 = New AxMSFlexGridLib.AxMSFlexGrid
		Me._MS6_8 = New AxMSFlexGridLib.AxMSFlexGrid
		Me._MS6_9 = New AxMSFlexGridLib.AxMSFlexGrid
		Me._MS6_10 = New AxMSFlexGridLib.AxMSFlexGrid
		Me._MS6_11 = New AxMSFlexGridLib.AxMSFlexGrid
		Me._MS6_12 = New AxMSFlexGridLib.AxMSFlexGrid
		Me.Label3 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.MS1 = New AxMSFlexGridArray.AxMSFlexGridArray(Me.components)
		Me.MS2 = New AxMSFlexGridArray.AxMSFlexGridArray(Me.components)
		Me.MS3 = New AxMSFlexGridArray.AxMSFlexGridArray(Me.components)
		Me.MS4 = New AxMSFlexGridArray.AxMSFlexGridArray(Me.components)
		Me.MS5 = New AxMSFlexGridArray.AxMSFlexGridArray(Me.components)
		Me.MS6 = New AxMSFlexGridArray.AxMSFlexGridArray(Me.components)
		Me.Option7 = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
		Me.Text8 = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
		Me.Frame1.SuspendLayout()
		Me.Frame2.SuspendLayout()
		Me.Frame8.SuspendLayout()
		Me.Frame3.SuspendLayout()
		Me.Frame6.SuspendLayout()
		Me.Frame4.SuspendLayout()
		Me.Frame10.SuspendLayout()
		Me.p2.SuspendLayout()
		CType(Me._MS4_6, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._MS4_7, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._MS4_8, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._MS4_9, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._MS4_10, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._MS4_11, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._MS4_12, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._MS1_6, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._MS1_7, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._MS1_8, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._MS1_9, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._MS1_10, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._MS1_11, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._MS1_12, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._MS5_6, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._MS5_7, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._MS5_8, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._MS5_9, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._MS5_10, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._MS5_11, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._MS5_12, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._MS2_6, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._MS2_7, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._MS2_8, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._MS2_9, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._MS2_10, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._MS2_11, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._MS2_12, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._MS3_6, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._MS3_7, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._MS3_8, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._MS3_9, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._MS3_10, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._MS3_11, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._MS3_12, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._MS6_6, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._MS6_7, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._MS6_8, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._MS6_9, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._MS6_10, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._MS6_11, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._MS6_12, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.MS1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.MS2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.MS3, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.MS4, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.MS5, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.MS6, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Option7, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Text8, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Command5
		'
		Me.Command5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Command5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
		Me.Command5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command5.Image = CType(resources.GetObject("Command5.Image"), System.Drawing.Image)
		Me.Command5.Location = New System.Drawing.Point(780, 384)
		Me.Command5.Name = "Command5"
		Me.Command5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command5.Size = New System.Drawing.Size(61, 70)
		Me.Command5.TabIndex = 21
		Me.Command5.Text = "Расчет"
		Me.Command5.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.ToolTip1.SetToolTip(Me.Command5, "Подобрать MIN толщину плиты без поперечного армирования")
		Me.Command5.UseVisualStyleBackColor = False
		'
		'_Label3_29
		'
		Me._Label3_29.AutoSize = True
		Me._Label3_29.BackColor = System.Drawing.SystemColors.Control
		Me._Label3_29.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label3_29.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Label3.SetIndex(Me._Label3_29, CType(29, Short))
		Me._Label3_29.Location = New System.Drawing.Point(457, 391)
		Me._Label3_29.Name = "_Label3_29"
		Me._Label3_29.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label3_29.Size = New System.Drawing.Size(105, 14)
		Me._Label3_29.TabIndex = 90
		Me._Label3_29.Text = "Расчетный пролет:"
		Me._Label3_29.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.ToolTip1.SetToolTip(Me._Label3_29, " сопротивление бетона растяжению по 1ой группе ПС при коэффициенте условий работ" & _
				"ы 0.9")
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me._Option7_6)
		Me.Frame1.Controls.Add(Me._Option7_7)
		Me.Frame1.Controls.Add(Me._Option7_8)
		Me.Frame1.Controls.Add(Me._Option7_9)
		Me.Frame1.Controls.Add(Me._Option7_10)
		Me.Frame1.Controls.Add(Me._Option7_11)
		Me.Frame1.Controls.Add(Me._Option7_12)
		Me.Frame1.Controls.Add(Me.Check2)
		Me.Frame1.Controls.Add(Me.Check1)
		Me.Frame1.Controls.Add(Me.Frame2)
		Me.Frame1.Controls.Add(Me.Check4)
		Me.Frame1.Controls.Add(Me.Command5)
		Me.Frame1.Controls.Add(Me.Frame8)
		Me.Frame1.Controls.Add(Me.Frame3)
		Me.Frame1.Controls.Add(Me.Frame10)
		Me.Frame1.Controls.Add(Me._Label3_29)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(6, 3)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(850, 487)
		Me.Frame1.TabIndex = 0
		Me.Frame1.TabStop = False
		'
		'_Option7_6
		'
		Me._Option7_6.BackColor = System.Drawing.SystemColors.Control
		Me._Option7_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._Option7_6.Enabled = False
		Me._Option7_6.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
		Me._Option7_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Option7.SetIndex(Me._Option7_6, CType(6, Short))
		Me._Option7_6.Location = New System.Drawing.Point(565, 393)
		Me._Option7_6.Name = "_Option7_6"
		Me._Option7_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Option7_6.Size = New System.Drawing.Size(25, 13)
		Me._Option7_6.TabIndex = 89
		Me._Option7_6.TabStop = True
		Me._Option7_6.Text = "К"
		Me._Option7_6.UseVisualStyleBackColor = False
		'
		'_Option7_7
		'
		Me._Option7_7.BackColor = System.Drawing.SystemColors.Control
		Me._Option7_7.Checked = True
		Me._Option7_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._Option7_7.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
		Me._Option7_7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Option7.SetIndex(Me._Option7_7, CType(7, Short))
		Me._Option7_7.Location = New System.Drawing.Point(595, 393)
		Me._Option7_7.Name = "_Option7_7"
		Me._Option7_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Option7_7.Size = New System.Drawing.Size(25, 13)
		Me._Option7_7.TabIndex = 88
		Me._Option7_7.TabStop = True
		Me._Option7_7.Text = "1"
		Me._Option7_7.UseVisualStyleBackColor = False
		'
		'_Option7_8
		'
		Me._Option7_8.BackColor = System.Drawing.SystemColors.Control
		Me._Option7_8.Cursor = System.Windows.Forms.Cursors.Default
		Me._Option7_8.Enabled = False
		Me._Option7_8.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
		Me._Option7_8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Option7.SetIndex(Me._Option7_8, CType(8, Short))
		Me._Option7_8.Location = New System.Drawing.Point(625, 393)
		Me._Option7_8.Name = "_Option7_8"
		Me._Option7_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Option7_8.Size = New System.Drawing.Size(25, 13)
		Me._Option7_8.TabIndex = 87
		Me._Option7_8.TabStop = True
		Me._Option7_8.Text = "2"
		Me._Option7_8.UseVisualStyleBackColor = False
		'
		'_Option7_9
		'
		Me._Option7_9.BackColor = System.Drawing.SystemColors.Control
		Me._Option7_9.Cursor = System.Windows.Forms.Cursors.Default
		Me._Option7_9.Enabled = False
		Me._Option7_9.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
		Me._Option7_9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Option7.SetIndex(Me._Option7_9, CType(9, Short))
		Me._Option7_9.Location = New System.Drawing.Point(655, 393)
		Me._Option7_9.Name = "_Option7_9"
		Me._Option7_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Option7_9.Size = New System.Drawing.Size(25, 13)
		Me._Option7_9.TabIndex = 86
		Me._Option7_9.TabStop = True
		Me._Option7_9.Text = "3"
		Me._Option7_9.UseVisualStyleBackColor = False
		'
		'_Option7_10
		'
		Me._Option7_10.BackColor = System.Drawing.SystemColors.Control
		Me._Option7_10.Cursor = System.Windows.Forms.Cursors.Default
		Me._Option7_10.Enabled = False
		Me._Option7_10.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
		Me._Option7_10.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Option7.SetIndex(Me._Option7_10, CType(10, Short))
		Me._Option7_10.Location = New System.Drawing.Point(685, 393)
		Me._Option7_10.Name = "_Option7_10"
		Me._Option7_10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Option7_10.Size = New System.Drawing.Size(25, 13)
		Me._Option7_10.TabIndex = 85
		Me._Option7_10.TabStop = True
		Me._Option7_10.Text = "4"
		Me._Option7_10.UseVisualStyleBackColor = False
		'
		'_Option7_11
		'
		Me._Option7_11.BackColor = System.Drawing.SystemColors.Control
		Me._Option7_11.Cursor = System.Windows.Forms.Cursors.Default
		Me._Option7_11.Enabled = False
		Me._Option7_11.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
		Me._Option7_11.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Option7.SetIndex(Me._Option7_11, CType(11, Short))
		Me._Option7_11.Location = New System.Drawing.Point(717, 393)
		Me._Option7_11.Name = "_Option7_11"
		Me._Option7_11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Option7_11.Size = New System.Drawing.Size(25, 13)
		Me._Option7_11.TabIndex = 84
		Me._Option7_11.TabStop = True
		Me._Option7_11.Text = "5"
		Me._Option7_11.UseVisualStyleBackColor = False
		'
		'_Option7_12
		'
		Me._Option7_12.BackColor = System.Drawing.SystemColors.Control
		Me._Option7_12.Cursor = System.Windows.Forms.Cursors.Default
		Me._Option7_12.Enabled = False
		Me._Option7_12.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
		Me._Option7_12.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Option7.SetIndex(Me._Option7_12, CType(12, Short))
		Me._Option7_12.Location = New System.Drawing.Point(747, 393)
		Me._Option7_12.Name = "_Option7_12"
		Me._Option7_12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Option7_12.Size = New System.Drawing.Size(25, 13)
		Me._Option7_12.TabIndex = 83
		Me._Option7_12.TabStop = True
		Me._Option7_12.Text = "К"
		Me._Option7_12.UseVisualStyleBackColor = False
		'
		'Check2
		'
		Me.Check2.BackColor = System.Drawing.SystemColors.Control
		Me.Check2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.Check2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Check2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Check2.Location = New System.Drawing.Point(474, 354)
		Me.Check2.Name = "Check2"
		Me.Check2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Check2.Size = New System.Drawing.Size(361, 16)
		Me.Check2.TabIndex = 46
		Me.Check2.Text = "Принять нагрузки на элемент с основной схемы (правая опора)"
		Me.Check2.UseVisualStyleBackColor = False
		'
		'Check1
		'
		Me.Check1.BackColor = System.Drawing.SystemColors.Control
		Me.Check1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.Check1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Check1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Check1.Location = New System.Drawing.Point(474, 336)
		Me.Check1.Name = "Check1"
		Me.Check1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Check1.Size = New System.Drawing.Size(361, 16)
		Me.Check1.TabIndex = 41
		Me.Check1.Text = "Принять нагрузки на элемент с основной схемы (левая опора)"
		Me.Check1.UseVisualStyleBackColor = False
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.SystemColors.Control
		Me.Frame2.Controls.Add(Me.Text2)
		Me.Frame2.Controls.Add(Me.Text13)
		Me.Frame2.Controls.Add(Me.Command8)
		Me.Frame2.Controls.Add(Me.Text12)
		Me.Frame2.Controls.Add(Me.Text11)
		Me.Frame2.Controls.Add(Me.Text10)
		Me.Frame2.Controls.Add(Me.Command6)
		Me.Frame2.Controls.Add(Me._Label3_0)
		Me.Frame2.Controls.Add(Me.Label15)
		Me.Frame2.Controls.Add(Me.Label12)
		Me.Frame2.Controls.Add(Me.Label13)
		Me.Frame2.Controls.Add(Me.Label11)
		Me.Frame2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
		Me.Frame2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.Frame2.Location = New System.Drawing.Point(456, 195)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(385, 124)
		Me.Frame2.TabIndex = 32
		Me.Frame2.TabStop = False
		Me.Frame2.Text = "Нагрузки на элемент"
		'
		'Text2
		'
		Me.Text2.AcceptsReturn = True
		Me.Text2.BackColor = System.Drawing.Color.Red
		Me.Text2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text2.Location = New System.Drawing.Point(339, 93)
		Me.Text2.MaxLength = 0
		Me.Text2.Name = "Text2"
		Me.Text2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text2.Size = New System.Drawing.Size(34, 21)
		Me.Text2.TabIndex = 44
		Me.Text2.Text = "0"
		'
		'Text13
		'
		Me.Text13.AcceptsReturn = True
		Me.Text13.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.Text13.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text13.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text13.Location = New System.Drawing.Point(297, 60)
		Me.Text13.MaxLength = 0
		Me.Text13.Name = "Text13"
		Me.Text13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text13.Size = New System.Drawing.Size(49, 21)
		Me.Text13.TabIndex = 43
		'
		'Command8
		'
		Me.Command8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.Command8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
		Me.Command8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command8.Location = New System.Drawing.Point(354, 12)
		Me.Command8.Name = "Command8"
		Me.Command8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command8.Size = New System.Drawing.Size(19, 21)
		Me.Command8.TabIndex = 40
		Me.Command8.Text = "?"
		Me.Command8.UseVisualStyleBackColor = False
		'
		'Text12
		'
		Me.Text12.AcceptsReturn = True
		Me.Text12.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.Text12.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text12.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text12.Location = New System.Drawing.Point(297, 12)
		Me.Text12.MaxLength = 0
		Me.Text12.Name = "Text12"
		Me.Text12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text12.Size = New System.Drawing.Size(49, 21)
		Me.Text12.TabIndex = 38
		'
		'Text11
		'
		Me.Text11.AcceptsReturn = True
		Me.Text11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.Text11.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text11.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text11.Location = New System.Drawing.Point(297, 36)
		Me.Text11.MaxLength = 0
		Me.Text11.Name = "Text11"
		Me.Text11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text11.Size = New System.Drawing.Size(76, 21)
		Me.Text11.TabIndex = 35
		'
		'Text10
		'
		Me.Text10.AcceptsReturn = True
		Me.Text10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.Text10.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text10.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text10.Location = New System.Drawing.Point(195, 60)
		Me.Text10.MaxLength = 0
		Me.Text10.Name = "Text10"
		Me.Text10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text10.Size = New System.Drawing.Size(43, 21)
		Me.Text10.TabIndex = 34
		'
		'Command6
		'
		Me.Command6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.Command6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
		Me.Command6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command6.Location = New System.Drawing.Point(354, 60)
		Me.Command6.Name = "Command6"
		Me.Command6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command6.Size = New System.Drawing.Size(19, 21)
		Me.Command6.TabIndex = 33
		Me.Command6.Text = "?"
		Me.Command6.UseVisualStyleBackColor = False
		'
		'_Label3_0
		'
		Me._Label3_0.AutoSize = True
		Me._Label3_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label3_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label3_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.SetIndex(Me._Label3_0, CType(0, Short))
		Me._Label3_0.Location = New System.Drawing.Point(258, 96)
		Me._Label3_0.Name = "_Label3_0"
		Me._Label3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label3_0.Size = New System.Drawing.Size(81, 14)
		Me._Label3_0.TabIndex = 45
		Me._Label3_0.Text = "Реакция Q, т :"
		Me._Label3_0.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label15
		'
		Me.Label15.BackColor = System.Drawing.SystemColors.Control
		Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label15.Location = New System.Drawing.Point(240, 63)
		Me.Label15.Name = "Label15"
		Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label15.Size = New System.Drawing.Size(52, 19)
		Me.Label15.TabIndex = 42
		Me.Label15.Text = " q2, т/м :"
		'
		'Label12
		'
		Me.Label12.BackColor = System.Drawing.SystemColors.Control
		Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label12.Location = New System.Drawing.Point(15, 15)
		Me.Label12.Name = "Label12"
		Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label12.Size = New System.Drawing.Size(277, 19)
		Me.Label12.TabIndex = 39
		Me.Label12.Text = "Сосредоточенная сила Р, т :"
		Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label13
		'
		Me.Label13.BackColor = System.Drawing.SystemColors.Control
		Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label13.Location = New System.Drawing.Point(15, 39)
		Me.Label13.Name = "Label13"
		Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label13.Size = New System.Drawing.Size(277, 16)
		Me.Label13.TabIndex = 37
		Me.Label13.Text = "Расстояние Х до силы Р, мм :"
		Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label11
		'
		Me.Label11.AutoSize = True
		Me.Label11.BackColor = System.Drawing.SystemColors.Control
		Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label11.Location = New System.Drawing.Point(1, 63)
		Me.Label11.Name = "Label11"
		Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label11.Size = New System.Drawing.Size(196, 14)
		Me.Label11.TabIndex = 36
		Me.Label11.Text = "Распределенная нагрузка q1, т/м :"
		'
		'Check4
		'
		Me.Check4.BackColor = System.Drawing.SystemColors.Control
		Me.Check4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Check4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Check4.Location = New System.Drawing.Point(780, 459)
		Me.Check4.Name = "Check4"
		Me.Check4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Check4.Size = New System.Drawing.Size(58, 22)
		Me.Check4.TabIndex = 22
		Me.Check4.Text = "Отчет"
		Me.Check4.UseVisualStyleBackColor = False
		'
		'Frame8
		'
		Me.Frame8.BackColor = System.Drawing.SystemColors.Control
		Me.Frame8.Controls.Add(Me._Text8_1)
		Me.Frame8.Controls.Add(Me.Label8)
		Me.Frame8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
		Me.Frame8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Frame8.Location = New System.Drawing.Point(456, 411)
		Me.Frame8.Name = "Frame8"
		Me.Frame8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame8.Size = New System.Drawing.Size(316, 64)
		Me.Frame8.TabIndex = 18
		Me.Frame8.TabStop = False
		Me.Frame8.Text = "Коэффициенты использования"
		'
		'_Text8_1
		'
		Me._Text8_1.AcceptsReturn = True
		Me._Text8_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._Text8_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._Text8_1.Cursor = System.Windows.Forms.Cursors.Arrow
		Me._Text8_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text8.SetIndex(Me._Text8_1, CType(1, Short))
		Me._Text8_1.Location = New System.Drawing.Point(246, 30)
		Me._Text8_1.MaxLength = 0
		Me._Text8_1.Name = "_Text8_1"
		Me._Text8_1.ReadOnly = True
		Me._Text8_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Text8_1.Size = New System.Drawing.Size(56, 18)
		Me._Text8_1.TabIndex = 20
		Me._Text8_1.Text = "---"
		Me._Text8_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'Label8
		'
		Me.Label8.BackColor = System.Drawing.SystemColors.Control
		Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label8.Location = New System.Drawing.Point(42, 18)
		Me.Label8.Name = "Label8"
		Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label8.Size = New System.Drawing.Size(196, 37)
		Me.Label8.TabIndex = 19
		Me.Label8.Text = "Прочность наклонного сечения на действие момента :"
		Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Frame3
		'
		Me.Frame3.BackColor = System.Drawing.SystemColors.Control
		Me.Frame3.Controls.Add(Me.Frame6)
		Me.Frame3.Controls.Add(Me.Frame4)
		Me.Frame3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
		Me.Frame3.ForeColor = System.Drawing.Color.Blue
		Me.Frame3.Location = New System.Drawing.Point(456, 15)
		Me.Frame3.Name = "Frame3"
		Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame3.Size = New System.Drawing.Size(385, 178)
		Me.Frame3.TabIndex = 3
		Me.Frame3.TabStop = False
		Me.Frame3.Text = "Армирование"
		'
		'Frame6
		'
		Me.Frame6.BackColor = System.Drawing.SystemColors.Control
		Me.Frame6.Controls.Add(Me.Text5)
		Me.Frame6.Controls.Add(Me.Command3)
		Me.Frame6.Controls.Add(Me.Combo3)
		Me.Frame6.Controls.Add(Me.Text3)
		Me.Frame6.Controls.Add(Me.Label7)
		Me.Frame6.Controls.Add(Me.Label6)
		Me.Frame6.Controls.Add(Me.Label5)
		Me.Frame6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
		Me.Frame6.ForeColor = System.Drawing.Color.Blue
		Me.Frame6.Location = New System.Drawing.Point(9, 93)
		Me.Frame6.Name = "Frame6"
		Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame6.Size = New System.Drawing.Size(367, 76)
		Me.Frame6.TabIndex = 10
		Me.Frame6.TabStop = False
		Me.Frame6.Text = "Asw (хомуты)"
		'
		'Text5
		'
		Me.Text5.AcceptsReturn = True
		Me.Text5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.Text5.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text5.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text5.Location = New System.Drawing.Point(172, 15)
		Me.Text5.MaxLength = 0
		Me.Text5.Name = "Text5"
		Me.Text5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text5.Size = New System.Drawing.Size(40, 21)
		Me.Text5.TabIndex = 16
		'
		'Command3
		'
		Me.Command3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command3.Location = New System.Drawing.Point(12, 45)
		Me.Command3.Name = "Command3"
		Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command3.Size = New System.Drawing.Size(337, 22)
		Me.Command3.TabIndex = 13
		Me.Command3.Text = "Принять Asw по результатам основоного расчета"
		Me.Command3.UseVisualStyleBackColor = False
		'
		'Combo3
		'
		Me.Combo3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.Combo3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Combo3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.Combo3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Combo3.Items.AddRange(New Object() {"6", "7", "8", "9", "10", "12", "14", "16", "18", "20", "22", "25", "28", "32", "36", "40"})
		Me.Combo3.Location = New System.Drawing.Point(297, 15)
		Me.Combo3.Name = "Combo3"
		Me.Combo3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Combo3.Size = New System.Drawing.Size(52, 22)
		Me.Combo3.TabIndex = 12
		'
		'Text3
		'
		Me.Text3.AcceptsReturn = True
		Me.Text3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.Text3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text3.Location = New System.Drawing.Point(69, 15)
		Me.Text3.MaxLength = 0
		Me.Text3.Name = "Text3"
		Me.Text3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text3.Size = New System.Drawing.Size(37, 21)
		Me.Text3.TabIndex = 11
		'
		'Label7
		'
		Me.Label7.AutoSize = True
		Me.Label7.BackColor = System.Drawing.SystemColors.Control
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label7.Location = New System.Drawing.Point(120, 18)
		Me.Label7.Name = "Label7"
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(52, 14)
		Me.Label7.TabIndex = 17
		Me.Label7.Text = "Кол-во :"
		'
		'Label6
		'
		Me.Label6.AutoSize = True
		Me.Label6.BackColor = System.Drawing.SystemColors.Control
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label6.Location = New System.Drawing.Point(234, 18)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(61, 14)
		Me.Label6.TabIndex = 15
		Me.Label6.Text = "Диаметр :"
		'
		'Label5
		'
		Me.Label5.AutoSize = True
		Me.Label5.BackColor = System.Drawing.SystemColors.Control
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(15, 18)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(56, 14)
		Me.Label5.TabIndex = 14
		Me.Label5.Text = "Шаг, мм :"
		'
		'Frame4
		'
		Me.Frame4.BackColor = System.Drawing.SystemColors.Control
		Me.Frame4.Controls.Add(Me.Command1)
		Me.Frame4.Controls.Add(Me.Combo1)
		Me.Frame4.Controls.Add(Me.Text1)
		Me.Frame4.Controls.Add(Me.Label2)
		Me.Frame4.Controls.Add(Me.Label1)
		Me.Frame4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
		Me.Frame4.ForeColor = System.Drawing.Color.Blue
		Me.Frame4.Location = New System.Drawing.Point(9, 15)
		Me.Frame4.Name = "Frame4"
		Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame4.Size = New System.Drawing.Size(367, 76)
		Me.Frame4.TabIndex = 4
		Me.Frame4.TabStop = False
		Me.Frame4.Text = "As (нижний ряд)"
		'
		'Command1
		'
		Me.Command1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command1.Location = New System.Drawing.Point(12, 45)
		Me.Command1.Name = "Command1"
		Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command1.Size = New System.Drawing.Size(340, 22)
		Me.Command1.TabIndex = 9
		Me.Command1.Text = "Принять As по результатам основоного расчета"
		Me.Command1.UseVisualStyleBackColor = False
		'
		'Combo1
		'
		Me.Combo1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.Combo1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Combo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.Combo1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Combo1.Items.AddRange(New Object() {"6", "7", "8", "9", "10", "12", "14", "16", "18", "20", "22", "25", "28", "32", "36", "40"})
		Me.Combo1.Location = New System.Drawing.Point(288, 15)
		Me.Combo1.Name = "Combo1"
		Me.Combo1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Combo1.Size = New System.Drawing.Size(61, 22)
		Me.Combo1.TabIndex = 8
		'
		'Text1
		'
		Me.Text1.AcceptsReturn = True
		Me.Text1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text1.Location = New System.Drawing.Point(108, 15)
		Me.Text1.MaxLength = 0
		Me.Text1.Name = "Text1"
		Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text1.Size = New System.Drawing.Size(58, 21)
		Me.Text1.TabIndex = 6
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(222, 18)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(61, 14)
		Me.Label2.TabIndex = 7
		Me.Label2.Text = "Диаметр :"
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(18, 18)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(79, 14)
		Me.Label1.TabIndex = 5
		Me.Label1.Text = "Количество :"
		'
		'Frame10
		'
		Me.Frame10.BackColor = System.Drawing.SystemColors.Control
		Me.Frame10.Controls.Add(Me.Text16)
		Me.Frame10.Controls.Add(Me.Check5)
		Me.Frame10.Controls.Add(Me.Check3)
		Me.Frame10.Controls.Add(Me.Text15)
		Me.Frame10.Controls.Add(Me.Text9)
		Me.Frame10.Controls.Add(Me.Text6)
		Me.Frame10.Controls.Add(Me.Command2)
		Me.Frame10.Controls.Add(Me.Text4)
		Me.Frame10.Controls.Add(Me.Text7)
		Me.Frame10.Controls.Add(Me.p2)
		Me.Frame10.Controls.Add(Me.Label17)
		Me.Frame10.Controls.Add(Me.Label16)
		Me.Frame10.Controls.Add(Me.Label9)
		Me.Frame10.Controls.Add(Me.Label10)
		Me.Frame10.Controls.Add(Me.Label4)
		Me.Frame10.Controls.Add(Me.Label14)
		Me.Frame10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
		Me.Frame10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(15, Byte), Integer), CType(CType(66, Byte), Integer))
		Me.Frame10.Location = New System.Drawing.Point(9, 12)
		Me.Frame10.Name = "Frame10"
		Me.Frame10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame10.Size = New System.Drawing.Size(442, 466)
		Me.Frame10.TabIndex = 1
		Me.Frame10.TabStop = False
		Me.Frame10.Text = "Схема"
		'
		'Text16
		'
		Me.Text16.AcceptsReturn = True
		Me.Text16.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Text16.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text16.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text16.Location = New System.Drawing.Point(62, 390)
		Me.Text16.MaxLength = 0
		Me.Text16.Name = "Text16"
		Me.Text16.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text16.Size = New System.Drawing.Size(56, 21)
		Me.Text16.TabIndex = 102
		Me.Text16.Text = "0"
		Me.Text16.Visible = False
		'
		'Check5
		'
		Me.Check5.AutoSize = True
		Me.Check5.BackColor = System.Drawing.SystemColors.Control
		Me.Check5.Checked = True
		Me.Check5.CheckState = System.Windows.Forms.CheckState.Checked
		Me.Check5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Check5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Check5.Location = New System.Drawing.Point(129, 390)
		Me.Check5.Name = "Check5"
		Me.Check5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Check5.Size = New System.Drawing.Size(169, 18)
		Me.Check5.TabIndex = 101
		Me.Check5.Text = "Принять значение C = 2h0"
		Me.Check5.UseVisualStyleBackColor = False
		'
		'Check3
		'
		Me.Check3.AutoSize = True
		Me.Check3.BackColor = System.Drawing.SystemColors.Control
		Me.Check3.Checked = True
		Me.Check3.CheckState = System.Windows.Forms.CheckState.Checked
		Me.Check3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Check3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Check3.Location = New System.Drawing.Point(129, 365)
		Me.Check3.Name = "Check3"
		Me.Check3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Check3.Size = New System.Drawing.Size(177, 18)
		Me.Check3.TabIndex = 100
		Me.Check3.Text = "Принять значение Х1 = L / 3"
		Me.Check3.UseVisualStyleBackColor = False
		'
		'Text15
		'
		Me.Text15.AcceptsReturn = True
		Me.Text15.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Text15.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text15.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text15.Location = New System.Drawing.Point(62, 366)
		Me.Text15.MaxLength = 0
		Me.Text15.Name = "Text15"
		Me.Text15.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text15.Size = New System.Drawing.Size(56, 21)
		Me.Text15.TabIndex = 98
		Me.Text15.Text = "0"
		Me.Text15.Visible = False
		'
		'Text9
		'
		Me.Text9.AcceptsReturn = True
		Me.Text9.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Text9.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text9.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text9.Location = New System.Drawing.Point(62, 342)
		Me.Text9.MaxLength = 0
		Me.Text9.Name = "Text9"
		Me.Text9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text9.Size = New System.Drawing.Size(56, 21)
		Me.Text9.TabIndex = 30
		Me.Text9.Text = "0"
		'
		'Text6
		'
		Me.Text6.AcceptsReturn = True
		Me.Text6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Text6.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text6.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text6.Location = New System.Drawing.Point(341, 437)
		Me.Text6.MaxLength = 0
		Me.Text6.Name = "Text6"
		Me.Text6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text6.Size = New System.Drawing.Size(61, 21)
		Me.Text6.TabIndex = 28
		Me.Text6.Text = "0"
		Me.Text6.Visible = False
		'
		'Command2
		'
		Me.Command2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command2.Location = New System.Drawing.Point(309, 372)
		Me.Command2.Name = "Command2"
		Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command2.Size = New System.Drawing.Size(118, 58)
		Me.Command2.TabIndex = 27
		Me.Command2.Text = "Принять h0 с основной схемы"
		Me.Command2.UseVisualStyleBackColor = False
		'
		'Text4
		'
		Me.Text4.AcceptsReturn = True
		Me.Text4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Text4.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text4.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text4.Location = New System.Drawing.Point(366, 342)
		Me.Text4.MaxLength = 0
		Me.Text4.Name = "Text4"
		Me.Text4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text4.Size = New System.Drawing.Size(61, 21)
		Me.Text4.TabIndex = 25
		Me.Text4.Text = "0"
		'
		'Text7
		'
		Me.Text7.AcceptsReturn = True
		Me.Text7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Text7.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text7.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text7.Location = New System.Drawing.Point(181, 340)
		Me.Text7.MaxLength = 0
		Me.Text7.Name = "Text7"
		Me.Text7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text7.Size = New System.Drawing.Size(55, 21)
		Me.Text7.TabIndex = 23
		Me.Text7.Text = "0"
		'
		'p2
		'
		Me.p2.BackColor = System.Drawing.SystemColors.Window
		Me.p2.BackgroundImage = CType(resources.GetObject("p2.BackgroundImage"), System.Drawing.Image)
		Me.p2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.p2.Controls.Add(Me.Text14)
		Me.p2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.p2.Location = New System.Drawing.Point(6, 18)
		Me.p2.Name = "p2"
		Me.p2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.p2.Size = New System.Drawing.Size(427, 316)
		Me.p2.TabIndex = 2
		Me.p2.TabStop = True
		'
		'Text14
		'
		Me.Text14.AcceptsReturn = True
		Me.Text14.BackColor = System.Drawing.SystemColors.Window
		Me.Text14.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text14.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text14.Location = New System.Drawing.Point(24, 24)
		Me.Text14.MaxLength = 0
		Me.Text14.Name = "Text14"
		Me.Text14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text14.Size = New System.Drawing.Size(73, 22)
		Me.Text14.TabIndex = 47
		Me.Text14.Visible = False
		'
		'Label17
		'
		Me.Label17.AutoSize = True
		Me.Label17.BackColor = System.Drawing.SystemColors.Control
		Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label17.Location = New System.Drawing.Point(10, 390)
		Me.Label17.Name = "Label17"
		Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label17.Size = New System.Drawing.Size(43, 14)
		Me.Label17.TabIndex = 103
		Me.Label17.Text = "C, мм :"
		Me.Label17.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.Label17.Visible = False
		'
		'Label16
		'
		Me.Label16.AutoSize = True
		Me.Label16.BackColor = System.Drawing.SystemColors.Control
		Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label16.Location = New System.Drawing.Point(5, 368)
		Me.Label16.Name = "Label16"
		Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label16.Size = New System.Drawing.Size(48, 14)
		Me.Label16.TabIndex = 99
		Me.Label16.Text = "X1, мм :"
		Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.Label16.Visible = False
		'
		'Label9
		'
		Me.Label9.AutoSize = True
		Me.Label9.BackColor = System.Drawing.SystemColors.Control
		Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label9.Location = New System.Drawing.Point(13, 343)
		Me.Label9.Name = "Label9"
		Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label9.Size = New System.Drawing.Size(42, 14)
		Me.Label9.TabIndex = 31
		Me.Label9.Text = "L, мм :"
		Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label10
		'
		Me.Label10.AutoSize = True
		Me.Label10.BackColor = System.Drawing.SystemColors.Control
		Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label10.Location = New System.Drawing.Point(196, 440)
		Me.Label10.Name = "Label10"
		Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label10.Size = New System.Drawing.Size(139, 14)
		Me.Label10.TabIndex = 29
		Me.Label10.Text = "Ширина сечения b, мм :"
		Me.Label10.Visible = False
		'
		'Label4
		'
		Me.Label4.AutoSize = True
		Me.Label4.BackColor = System.Drawing.SystemColors.Control
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(318, 345)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(48, 14)
		Me.Label4.TabIndex = 26
		Me.Label4.Text = "h0, мм :"
		'
		'Label14
		'
		Me.Label14.AutoSize = True
		Me.Label14.BackColor = System.Drawing.SystemColors.Control
		Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label14.Location = New System.Drawing.Point(126, 345)
		Me.Label14.Name = "Label14"
		Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label14.Size = New System.Drawing.Size(49, 14)
		Me.Label14.TabIndex = 24
		Me.Label14.Text = "Ls, мм :"
		'
		'_MS4_6
		'
		Me.MS4.SetIndex(Me._MS4_6, CType(6, Short))
		Me._MS4_6.Location = New System.Drawing.Point(0, 0)
		Me._MS4_6.Name = "_MS4_6"
		Me._MS4_6.OcxState = CType(resources.GetObject("_MS4_6.OcxState"), System.Windows.Forms.AxHost.State)
		Me._MS4_6.Size = New System.Drawing.Size(172, 88)
		Me._MS4_6.TabIndex = 48
		Me._MS4_6.Visible = False
		'
		'_MS4_7
		'
		Me.MS4.SetIndex(Me._MS4_7, CType(7, Short))
		Me._MS4_7.Location = New System.Drawing.Point(0, 0)
		Me._MS4_7.Name = "_MS4_7"
		Me._MS4_7.OcxState = CType(resources.GetObject("_MS4_7.OcxState"), System.Windows.Forms.AxHost.State)
		Me._MS4_7.Size = New System.Drawing.Size(172, 88)
		Me._MS4_7.TabIndex = 49
		Me._MS4_7.Visible = False
		'
		'_MS4_8
		'
		Me.MS4.SetIndex(Me._MS4_8, CType(8, Short))
		Me._MS4_8.Location = New System.Drawing.Point(0, 0)
		Me._MS4_8.Name = "_MS4_8"
		Me._MS4_8.OcxState = CType(resources.GetObject("_MS4_8.OcxState"), System.Windows.Forms.AxHost.State)
		Me._MS4_8.Size = New System.Drawing.Size(172, 88)
		Me._MS4_8.TabIndex = 50
		Me._MS4_8.Visible = False
		'
		'_MS4_9
		'
		Me.MS4.SetIndex(Me._MS4_9, CType(9, Short))
		Me._MS4_9.Location = New System.Drawing.Point(0, 0)
		Me._MS4_9.Name = "_MS4_9"
		Me._MS4_9.OcxState = CType(resources.GetObject("_MS4_9.OcxState"), System.Windows.Forms.AxHost.State)
		Me._MS4_9.Size = New System.Drawing.Size(172, 88)
		Me._MS4_9.TabIndex = 51
		Me._MS4_9.Visible = False
		'
		'_MS4_10
		'
		Me.MS4.SetIndex(Me._MS4_10, CType(10, Short))
		Me._MS4_10.Location = New System.Drawing.Point(0, 0)
		Me._MS4_10.Name = "_MS4_10"
		Me._MS4_10.OcxState = CType(resources.GetObject("_MS4_10.OcxState"), System.Windows.Forms.AxHost.State)
		Me._MS4_10.Size = New System.Drawing.Size(172, 88)
		Me._MS4_10.TabIndex = 52
		Me._MS4_10.Visible = False
		'
		'_MS4_11
		'
		Me.MS4.SetIndex(Me._MS4_11, CType(11, Short))
		Me._MS4_11.Location = New System.Drawing.Point(0, 0)
		Me._MS4_11.Name = "_MS4_11"
		Me._MS4_11.OcxState = CType(resources.GetObject("_MS4_11.OcxState"), System.Windows.Forms.AxHost.State)
		Me._MS4_11.Size = New System.Drawing.Size(172, 88)
		Me._MS4_11.TabIndex = 53
		Me._MS4_11.Visible = False
		'
		'_MS4_12
		'
		Me.MS4.SetIndex(Me._MS4_12, CType(12, Short))
		Me._MS4_12.Location = New System.Drawing.Point(0, 0)
		Me._MS4_12.Name = "_MS4_12"
		Me._MS4_12.OcxState = CType(resources.GetObject("_MS4_12.OcxState"), System.Windows.Forms.AxHost.State)
		Me._MS4_12.Size = New System.Drawing.Size(172, 88)
		Me._MS4_12.TabIndex = 54
		Me._MS4_12.Visible = False
		'
		'_MS1_6
		'
		Me.MS1.SetIndex(Me._MS1_6, CType(6, Short))
		Me._MS1_6.Location = New System.Drawing.Point(0, 0)
		Me._MS1_6.Name = "_MS1_6"
		Me._MS1_6.OcxState = CType(resources.GetObject("_MS1_6.OcxState"), System.Windows.Forms.AxHost.State)
		Me._MS1_6.Size = New System.Drawing.Size(172, 88)
		Me._MS1_6.TabIndex = 55
		Me._MS1_6.Visible = False
		'
		'_MS1_7
		'
		Me.MS1.SetIndex(Me._MS1_7, CType(7, Short))
		Me._MS1_7.Location = New System.Drawing.Point(0, 0)
		Me._MS1_7.Name = "_MS1_7"
		Me._MS1_7.OcxState = CType(resources.GetObject("_MS1_7.OcxState"), System.Windows.Forms.AxHost.State)
		Me._MS1_7.Size = New System.Drawing.Size(172, 88)
		Me._MS1_7.TabIndex = 56
		Me._MS1_7.Visible = False
		'
		'_MS1_8
		'
		Me.MS1.SetIndex(Me._MS1_8, CType(8, Short))
		Me._MS1_8.Location = New System.Drawing.Point(0, 0)
		Me._MS1_8.Name = "_MS1_8"
		Me._MS1_8.OcxState = CType(resources.GetObject("_MS1_8.OcxState"), System.Windows.Forms.AxHost.State)
		Me._MS1_8.Size = New System.Drawing.Size(172, 88)
		Me._MS1_8.TabIndex = 57
		Me._MS1_8.Visible = False
		'
		'_MS1_9
		'
		Me.MS1.SetIndex(Me._MS1_9, CType(9, Short))
		Me._MS1_9.Location = New System.Drawing.Point(0, 0)
		Me._MS1_9.Name = "_MS1_9"
		Me._MS1_9.OcxState = CType(resources.GetObject("_MS1_9.OcxState"), System.Windows.Forms.AxHost.State)
		Me._MS1_9.Size = New System.Drawing.Size(172, 88)
		Me._MS1_9.TabIndex = 58
		Me._MS1_9.Visible = False
		'
		'_MS1_10
		'
		Me.MS1.SetIndex(Me._MS1_10, CType(10, Short))
		Me._MS1_10.Location = New System.Drawing.Point(0, 0)
		Me._MS1_10.Name = "_MS1_10"
		Me._MS1_10.OcxState = CType(resources.GetObject("_MS1_10.OcxState"), System.Windows.Forms.AxHost.State)
		Me._MS1_10.Size = New System.Drawing.Size(172, 88)
		Me._MS1_10.TabIndex = 59
		Me._MS1_10.Visible = False
		'
		'_MS1_11
		'
		Me.MS1.SetIndex(Me._MS1_11, CType(11, Short))
		Me._MS1_11.Location = New System.Drawing.Point(0, 0)
		Me._MS1_11.Name = "_MS1_11"
		Me._MS1_11.OcxState = CType(resources.GetObject("_MS1_11.OcxState"), System.Windows.Forms.AxHost.State)
		Me._MS1_11.Size = New System.Drawing.Size(172, 88)
		Me._MS1_11.TabIndex = 60
		Me._MS1_11.Visible = False
		'
		'_MS1_12
		'
		Me.MS1.SetIndex(Me._MS1_12, CType(12, Short))
		Me._MS1_12.Location = New System.Drawing.Point(0, 0)
		Me._MS1_12.Name = "_MS1_12"
		Me._MS1_12.OcxState = CType(resources.GetObject("_MS1_12.OcxState"), System.Windows.Forms.AxHost.State)
		Me._MS1_12.Size = New System.Drawing.Size(172, 88)
		Me._MS1_12.TabIndex = 61
		Me._MS1_12.Visible = False
		'
		'_MS5_6
		'
		Me.MS5.SetIndex(Me._MS5_6, CType(6, Short))
		Me._MS5_6.Location = New System.Drawing.Point(0, 0)
		Me._MS5_6.Name = "_MS5_6"
		Me._MS5_6.OcxState = CType(resources.GetObject("_MS5_6.OcxState"), System.Windows.Forms.AxHost.State)
		Me._MS5_6.Size = New System.Drawing.Size(205, 88)
		Me._MS5_6.TabIndex = 62
		Me._MS5_6.Visible = False
		'
		'_MS5_7
		'
		Me.MS5.SetIndex(Me._MS5_7, CType(7, Short))
		Me._MS5_7.Location = New System.Drawing.Point(0, 0)
		Me._MS5_7.Name = "_MS5_7"
		Me._MS5_7.OcxState = CType(resources.GetObject("_MS5_7.OcxState"), System.Windows.Forms.AxHost.State)
		Me._MS5_7.Size = New System.Drawing.Size(205, 88)
		Me._MS5_7.TabIndex = 63
		Me._MS5_7.Visible = False
		'
		'_MS5_8
		'
		Me.MS5.SetIndex(Me._MS5_8, CType(8, Short))
		Me._MS5_8.Location = New System.Drawing.Point(0, 0)
		Me._MS5_8.Name = "_MS5_8"
		Me._MS5_8.OcxState = CType(resources.GetObject("_MS5_8.OcxState"), System.Windows.Forms.AxHost.State)
		Me._MS5_8.Size = New System.Drawing.Size(205, 88)
		Me._MS5_8.TabIndex = 64
		Me._MS5_8.Visible = False
		'
		'_MS5_9
		'
		Me.MS5.SetIndex(Me._MS5_9, CType(9, Short))
		Me._MS5_9.Location = New System.Drawing.Point(0, 0)
		Me._MS5_9.Name = "_MS5_9"
		Me._MS5_9.OcxState = CType(resources.GetObject("_MS5_9.OcxState"), System.Windows.Forms.AxHost.State)
		Me._MS5_9.Size = New System.Drawing.Size(205, 88)
		Me._MS5_9.TabIndex = 65
		Me._MS5_9.Visible = False
		'
		'_MS5_10
		'
		Me.MS5.SetIndex(Me._MS5_10, CType(10, Short))
		Me._MS5_10.Location = New System.Drawing.Point(0, 0)
		Me._MS5_10.Name = "_MS5_10"
		Me._MS5_10.OcxState = CType(resources.GetObject("_MS5_10.OcxState"), System.Windows.Forms.AxHost.State)
		Me._MS5_10.Size = New System.Drawing.Size(205, 88)
		Me._MS5_10.TabIndex = 66
		Me._MS5_10.Visible = False
		'
		'_MS5_11
		'
		Me.MS5.SetIndex(Me._MS5_11, CType(11, Short))
		Me._MS5_11.Location = New System.Drawing.Point(0, 0)
		Me._MS5_11.Name = "_MS5_11"
		Me._MS5_11.OcxState = CType(resources.GetObject("_MS5_11.OcxState"), System.Windows.Forms.AxHost.State)
		Me._MS5_11.Size = New System.Drawing.Size(205, 88)
		Me._MS5_11.TabIndex = 67
		Me._MS5_11.Visible = False
		'
		'_MS5_12
		'
		Me.MS5.SetIndex(Me._MS5_12, CType(12, Short))
		Me._MS5_12.Location = New System.Drawing.Point(0, 0)
		Me._MS5_12.Name = "_MS5_12"
		Me._MS5_12.OcxState = CType(resources.GetObject("_MS5_12.OcxState"), System.Windows.Forms.AxHost.State)
		Me._MS5_12.Size = New System.Drawing.Size(205, 88)
		Me._MS5_12.TabIndex = 68
		Me._MS5_12.Visible = False
		'
		'_MS2_6
		'
		Me.MS2.SetIndex(Me._MS2_6, CType(6, Short))
		Me._MS2_6.Location = New System.Drawing.Point(0, 0)
		Me._MS2_6.Name = "_MS2_6"
		Me._MS2_6.OcxState = CType(resources.GetObject("_MS2_6.OcxState"), System.Windows.Forms.AxHost.State)
		Me._MS2_6.Size = New System.Drawing.Size(172, 94)
		Me._MS2_6.TabIndex = 69
		Me._MS2_6.Visible = False
		'
		'_MS2_7
		'
		Me.MS2.SetIndex(Me._MS2_7, CType(7, Short))
		Me._MS2_7.Location = New System.Drawing.Point(0, 0)
		Me._MS2_7.Name = "_MS2_7"
		Me._MS2_7.OcxState = CType(resources.GetObject("_MS2_7.OcxState"), System.Windows.Forms.AxHost.State)
		Me._MS2_7.Size = New System.Drawing.Size(172, 94)
		Me._MS2_7.TabIndex = 70
		Me._MS2_7.Visible = False
		'
		'_MS2_8
		'
		Me.MS2.SetIndex(Me._MS2_8, CType(8, Short))
		Me._MS2_8.Location = New System.Drawing.Point(0, 0)
		Me._MS2_8.Name = "_MS2_8"
		Me._MS2_8.OcxState = CType(resources.GetObject("_MS2_8.OcxState"), System.Windows.Forms.AxHost.State)
		Me._MS2_8.Size = New System.Drawing.Size(172, 94)
		Me._MS2_8.TabIndex = 71
		Me._MS2_8.Visible = False
		'
		'_MS2_9
		'
		Me.MS2.SetIndex(Me._MS2_9, CType(9, Short))
		Me._MS2_9.Location = New System.Drawing.Point(0, 0)
		Me._MS2_9.Name = "_MS2_9"
		Me._MS2_9.OcxState = CType(resources.GetObject("_MS2_9.OcxState"), System.Windows.Forms.AxHost.State)
		Me._MS2_9.Size = New System.Drawing.Size(172, 94)
		Me._MS2_9.TabIndex = 72
		Me._MS2_9.Visible = False
		'
		'_MS2_10
		'
		Me.MS2.SetIndex(Me._MS2_10, CType(10, Short))
		Me._MS2_10.Location = New System.Drawing.Point(0, 0)
		Me._MS2_10.Name = "_MS2_10"
		Me._MS2_10.OcxState = CType(resources.GetObject("_MS2_10.OcxState"), System.Windows.Forms.AxHost.State)
		Me._MS2_10.Size = New System.Drawing.Size(172, 94)
		Me._MS2_10.TabIndex = 73
		Me._MS2_10.Visible = False
		'
		'_MS2_11
		'
		Me.MS2.SetIndex(Me._MS2_11, CType(11, Short))
		Me._MS2_11.Location = New System.Drawing.Point(0, 0)
		Me._MS2_11.Name = "_MS2_11"
		Me._MS2_11.OcxState = CType(resources.GetObject("_MS2_11.OcxState"), System.Windows.Forms.AxHost.State)
		Me._MS2_11.Size = New System.Drawing.Size(172, 94)
		Me._MS2_11.TabIndex = 74
		Me._MS2_11.Visible = False
		'
		'_MS2_12
		'
		Me.MS2.SetIndex(Me._MS2_12, CType(12, Short))
		Me._MS2_12.Location = New System.Drawing.Point(0, 0)
		Me._MS2_12.Name = "_MS2_12"
		Me._MS2_12.OcxState = CType(resources.GetObject("_MS2_12.OcxState"), System.Windows.Forms.AxHost.State)
		Me._MS2_12.Size = New System.Drawing.Size(172, 94)
		Me._MS2_12.TabIndex = 75
		Me._MS2_12.Visible = False
		'
		'_MS3_6
		'
		Me.MS3.SetIndex(Me._MS3_6, CType(6, Short))
		Me._MS3_6.Location = New System.Drawing.Point(0, 0)
		Me._MS3_6.Name = "_MS3_6"
		Me._MS3_6.OcxState = CType(resources.GetObject("_MS3_6.OcxState"), System.Windows.Forms.AxHost.State)
		Me._MS3_6.Size = New System.Drawing.Size(337, 103)
		Me._MS3_6.TabIndex = 76
		Me._MS3_6.Visible = False
		'
		'_MS3_7
		'
		Me.MS3.SetIndex(Me._MS3_7, CType(7, Short))
		Me._MS3_7.Location = New System.Drawing.Point(0, 0)
		Me._MS3_7.Name = "_MS3_7"
		Me._MS3_7.OcxState = CType(resources.GetObject("_MS3_7.OcxState"), System.Windows.Forms.AxHost.State)
		Me._MS3_7.Size = New System.Drawing.Size(337, 103)
		Me._MS3_7.TabIndex = 77
		Me._MS3_7.Visible = False
		'
		'_MS3_8
		'
		Me.MS3.SetIndex(Me._MS3_8, CType(8, Short))
		Me._MS3_8.Location = New System.Drawing.Point(0, 0)
		Me._MS3_8.Name = "_MS3_8"
		Me._MS3_8.OcxState = CType(resources.GetObject("_MS3_8.OcxState"), System.Windows.Forms.AxHost.State)
		Me._MS3_8.Size = New System.Drawing.Size(337, 103)
		Me._MS3_8.TabIndex = 78
		Me._MS3_8.Visible = False
		'
		'_MS3_9
		'
		Me.MS3.SetIndex(Me._MS3_9, CType(9, Short))
		Me._MS3_9.Location = New System.Drawing.Point(0, 0)
		Me._MS3_9.Name = "_MS3_9"
		Me._MS3_9.OcxState = CType(resources.GetObject("_MS3_9.OcxState"), System.Windows.Forms.AxHost.State)
		Me._MS3_9.Size = New System.Drawing.Size(337, 103)
		Me._MS3_9.TabIndex = 79
		Me._MS3_9.Visible = False
		'
		'_MS3_10
		'
		Me.MS3.SetIndex(Me._MS3_10, CType(10, Short))
		Me._MS3_10.Location = New System.Drawing.Point(0, 0)
		Me._MS3_10.Name = "_MS3_10"
		Me._MS3_10.OcxState = CType(resources.GetObject("_MS3_10.OcxState"), System.Windows.Forms.AxHost.State)
		Me._MS3_10.Size = New System.Drawing.Size(337, 103)
		Me._MS3_10.TabIndex = 80
		Me._MS3_10.Visible = False
		'
		'_MS3_11
		'
		Me.MS3.SetIndex(Me._MS3_11, CType(11, Short))
		Me._MS3_11.Location = New System.Drawing.Point(0, 0)
		Me._MS3_11.Name = "_MS3_11"
		Me._MS3_11.OcxState = CType(resources.GetObject("_MS3_11.OcxState"), System.Windows.Forms.AxHost.State)
		Me._MS3_11.Size = New System.Drawing.Size(337, 103)
		Me._MS3_11.TabIndex = 81
		Me._MS3_11.Visible = False
		'
		'_MS3_12
		'
		Me.MS3.SetIndex(Me._MS3_12, CType(12, Short))
		Me._MS3_12.Location = New System.Drawing.Point(0, 0)
		Me._MS3_12.Name = "_MS3_12"
		Me._MS3_12.OcxState = CType(resources.GetObject("_MS3_12.OcxState"), System.Windows.Forms.AxHost.State)
		Me._MS3_12.Size = New System.Drawing.Size(337, 103)
		Me._MS3_12.TabIndex = 82
		Me._MS3_12.Visible = False
		'
		'_MS6_6
		'
		Me.MS6.SetIndex(Me._MS6_6, CType(6, Short))
		Me._MS6_6.Location = New System.Drawing.Point(0, 0)
		Me._MS6_6.Name = "_MS6_6"
		Me._MS6_6.OcxState = CType(resources.GetObject("_MS6_6.OcxState"), System.Windows.Forms.AxHost.State)
		Me._MS6_6.Size = New System.Drawing.Size(205, 88)
		Me._MS6_6.TabIndex = 91
		Me._MS6_6.Visible = False
		'
		'_MS6_7
		'
		Me.MS6.SetIndex(Me._MS6_7, CType(7, Short))
		Me._MS6_7.Location = New System.Drawing.Point(0, 0)
		Me._MS6_7.Name = "_MS6_7"
		Me._MS6_7.OcxState = CType(resources.GetObject("_MS6_7.OcxState"), System.Windows.Forms.AxHost.State)
		Me._MS6_7.Size = New System.Drawing.Size(205, 88)
		Me._MS6_7.TabIndex = 92
		Me._MS6_7.Visible = False
		'
		'_MS6_8
		'
		Me.MS6.SetIndex(Me._MS6_8, CType(8, Short))
		Me._MS6_8.Location = New System.Drawing.Point(0, 0)
		Me._MS6_8.Name = "_MS6_8"
		Me._MS6_8.OcxState = CType(resources.GetObject("_MS6_8.OcxState"), System.Windows.Forms.AxHost.State)
		Me._MS6_8.Size = New System.Drawing.Size(205, 88)
		Me._MS6_8.TabIndex = 93
		Me._MS6_8.Visible = False
		'
		'_MS6_9
		'
		Me.MS6.SetIndex(Me._MS6_9, CType(9, Short))
		Me._MS6_9.Location = New System.Drawing.Point(0, 0)
		Me._MS6_9.Name = "_MS6_9"
		Me._MS6_9.OcxState = CType(resources.GetObject("_MS6_9.OcxState"), System.Windows.Forms.AxHost.State)
		Me._MS6_9.Size = New System.Drawing.Size(205, 88)
		Me._MS6_9.TabIndex = 94
		Me._MS6_9.Visible = False
		'
		'_MS6_10
		'
		Me.MS6.SetIndex(Me._MS6_10, CType(10, Short))
		Me._MS6_10.Location = New System.Drawing.Point(0, 0)
		Me._MS6_10.Name = "_MS6_10"
		Me._MS6_10.OcxState = CType(resources.GetObject("_MS6_10.OcxState"), System.Windows.Forms.AxHost.State)
		Me._MS6_10.Size = New System.Drawing.Size(205, 88)
		Me._MS6_10.TabIndex = 95
		Me._MS6_10.Visible = False
		'
		'_MS6_11
		'
		Me.MS6.SetIndex(Me._MS6_11, CType(11, Short))
		Me._MS6_11.Location = New System.Drawing.Point(0, 0)
		Me._MS6_11.Name = "_MS6_11"
		Me._MS6_11.OcxState = CType(resources.GetObject("_MS6_11.OcxState"), System.Windows.Forms.AxHost.State)
		Me._MS6_11.Size = New System.Drawing.Size(205, 88)
		Me._MS6_11.TabIndex = 96
		Me._MS6_11.Visible = False
		'
		'_MS6_12
		'
		Me.MS6.SetIndex(Me._MS6_12, CType(12, Short))
		Me._MS6_12.Location = New System.Drawing.Point(0, 0)
		Me._MS6_12.Name = "_MS6_12"
		Me._MS6_12.OcxState = CType(resources.GetObject("_MS6_12.OcxState"), System.Windows.Forms.AxHost.State)
		Me._MS6_12.Size = New System.Drawing.Size(205, 88)
		Me._MS6_12.TabIndex = 97
		Me._MS6_12.Visible = False
		'
		'formq
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(866, 499)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me._MS4_6)
		Me.Controls.Add(Me._MS4_7)
		Me.Controls.Add(Me._MS4_8)
		Me.Controls.Add(Me._MS4_9)
		Me.Controls.Add(Me._MS4_10)
		Me.Controls.Add(Me._MS4_11)
		Me.Controls.Add(Me._MS4_12)
		Me.Controls.Add(Me._MS1_6)
		Me.Controls.Add(Me._MS1_7)
		Me.Controls.Add(Me._MS1_8)
		Me.Controls.Add(Me._MS1_9)
		Me.Controls.Add(Me._MS1_10)
		Me.Controls.Add(Me._MS1_11)
		Me.Controls.Add(Me._MS1_12)
		Me.Controls.Add(Me._MS5_6)
		Me.Controls.Add(Me._MS5_7)
		Me.Controls.Add(Me._MS5_8)
		Me.Controls.Add(Me._MS5_9)
		Me.Controls.Add(Me._MS5_10)
		Me.Controls.Add(Me._MS5_11)
		Me.Controls.Add(Me._MS5_12)
		Me.Controls.Add(Me._MS2_6)
		Me.Controls.Add(Me._MS2_7)
		Me.Controls.Add(Me._MS2_8)
		Me.Controls.Add(Me._MS2_9)
		Me.Controls.Add(Me._MS2_10)
		Me.Controls.Add(Me._MS2_11)
		Me.Controls.Add(Me._MS2_12)
		Me.Controls.Add(Me._MS3_6)
		Me.Controls.Add(Me._MS3_7)
		Me.Controls.Add(Me._MS3_8)
		Me.Controls.Add(Me._MS3_9)
		Me.Controls.Add(Me._MS3_10)
		Me.Controls.Add(Me._MS3_11)
		Me.Controls.Add(Me._MS3_12)
		Me.Controls.Add(Me._MS6_6)
		Me.Controls.Add(Me._MS6_7)
		Me.Controls.Add(Me._MS6_8)
		Me.Controls.Add(Me._MS6_9)
		Me.Controls.Add(Me._MS6_10)
		Me.Controls.Add(Me._MS6_11)
		Me.Controls.Add(Me._MS6_12)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(3, 33)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "formq"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Расчет по наклонным сечениям на  действие моментов"
		Me.Frame1.ResumeLayout(False)
		Me.Frame1.PerformLayout()
		Me.Frame2.ResumeLayout(False)
		Me.Frame2.PerformLayout()
		Me.Frame8.ResumeLayout(False)
		Me.Frame3.ResumeLayout(False)
		Me.Frame6.ResumeLayout(False)
		Me.Frame6.PerformLayout()
		Me.Frame4.ResumeLayout(False)
		Me.Frame4.PerformLayout()
		Me.Frame10.ResumeLayout(False)
		Me.Frame10.PerformLayout()
		Me.p2.ResumeLayout(False)
		CType(Me._MS4_6, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._MS4_7, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._MS4_8, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._MS4_9, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._MS4_10, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._MS4_11, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._MS4_12, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._MS1_6, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._MS1_7, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._MS1_8, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._MS1_9, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._MS1_10, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._MS1_11, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._MS1_12, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._MS5_6, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._MS5_7, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._MS5_8, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._MS5_9, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._MS5_10, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._MS5_11, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._MS5_12, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._MS2_6, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._MS2_7, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._MS2_8, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._MS2_9, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._MS2_10, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._MS2_11, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._MS2_12, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._MS3_6, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._MS3_7, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._MS3_8, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._MS3_9, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._MS3_10, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._MS3_11, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._MS3_12, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._MS6_6, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._MS6_7, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._MS6_8, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._MS6_9, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._MS6_10, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._MS6_11, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._MS6_12, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.MS1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.MS2, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.MS3, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.MS4, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.MS5, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.MS6, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Option7, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Text8, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
End Namespace
