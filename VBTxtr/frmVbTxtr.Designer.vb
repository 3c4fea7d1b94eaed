<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmVbTxtr
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents But_Msg As System.Windows.Forms.Button
	Public WithEvents But_Recognize As System.Windows.Forms.Button
	Public WithEvents Text_FileOut As System.Windows.Forms.TextBox
	Public WithEvents Option5 As System.Windows.Forms.RadioButton
	Public WithEvents Option4 As System.Windows.Forms.RadioButton
	Public WithEvents Frame6 As System.Windows.Forms.GroupBox
	Public WithEvents Check_CharColor As System.Windows.Forms.CheckBox
	Public WithEvents Check_CharFont As System.Windows.Forms.CheckBox
	Public WithEvents Check_CharHex As System.Windows.Forms.CheckBox
	Public WithEvents Check_Font As System.Windows.Forms.CheckBox
	Public WithEvents Check_Char As System.Windows.Forms.CheckBox
	Public WithEvents Check_Space As System.Windows.Forms.CheckBox
	Public WithEvents Check_Eol As System.Windows.Forms.CheckBox
	Public WithEvents Check_Bol As System.Windows.Forms.CheckBox
	Public WithEvents Combo2 As System.Windows.Forms.ComboBox
	Public WithEvents Frame5 As System.Windows.Forms.GroupBox
	Public WithEvents Frame4 As System.Windows.Forms.GroupBox
	Public WithEvents Combo1 As System.Windows.Forms.ComboBox
	Public WithEvents Text_Class As System.Windows.Forms.TextBox
	Public WithEvents Text_Caption As System.Windows.Forms.TextBox
	Public WithEvents Text_Handle As System.Windows.Forms.TextBox
	Public WithEvents Option3 As System.Windows.Forms.RadioButton
	Public WithEvents But_Browse As System.Windows.Forms.Button
	Public WithEvents Text_FileIn As System.Windows.Forms.TextBox
	Public WithEvents Option2 As System.Windows.Forms.RadioButton
	Public WithEvents Text_BY As System.Windows.Forms.TextBox
	Public WithEvents Text_BX As System.Windows.Forms.TextBox
	Public WithEvents Text_AY As System.Windows.Forms.TextBox
	Public WithEvents Text_AX As System.Windows.Forms.TextBox
	Public WithEvents Option1 As System.Windows.Forms.RadioButton
	Public WithEvents Label10 As System.Windows.Forms.Label
	Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Frame3 As System.Windows.Forms.GroupBox
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents But_Exit As System.Windows.Forms.Button
	Public WithEvents But_BuildWithDialog As System.Windows.Forms.Button
	Public WithEvents But_Build As System.Windows.Forms.Button
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me.But_Msg = New System.Windows.Forms.Button
		Me.But_Recognize = New System.Windows.Forms.Button
		Me.Frame4 = New System.Windows.Forms.GroupBox
		Me.Frame6 = New System.Windows.Forms.GroupBox
		Me.Text_FileOut = New System.Windows.Forms.TextBox
		Me.Option5 = New System.Windows.Forms.RadioButton
		Me.Option4 = New System.Windows.Forms.RadioButton
		Me.Frame5 = New System.Windows.Forms.GroupBox
		Me.Check_CharColor = New System.Windows.Forms.CheckBox
		Me.Check_CharFont = New System.Windows.Forms.CheckBox
		Me.Check_CharHex = New System.Windows.Forms.CheckBox
		Me.Check_Font = New System.Windows.Forms.CheckBox
		Me.Check_Char = New System.Windows.Forms.CheckBox
		Me.Check_Space = New System.Windows.Forms.CheckBox
		Me.Check_Eol = New System.Windows.Forms.CheckBox
		Me.Check_Bol = New System.Windows.Forms.CheckBox
		Me.Combo2 = New System.Windows.Forms.ComboBox
		Me.Frame3 = New System.Windows.Forms.GroupBox
		Me.Combo1 = New System.Windows.Forms.ComboBox
		Me.Text_Class = New System.Windows.Forms.TextBox
		Me.Text_Caption = New System.Windows.Forms.TextBox
		Me.Text_Handle = New System.Windows.Forms.TextBox
		Me.Option3 = New System.Windows.Forms.RadioButton
		Me.But_Browse = New System.Windows.Forms.Button
		Me.Text_FileIn = New System.Windows.Forms.TextBox
		Me.Option2 = New System.Windows.Forms.RadioButton
		Me.Text_BY = New System.Windows.Forms.TextBox
		Me.Text_BX = New System.Windows.Forms.TextBox
		Me.Text_AY = New System.Windows.Forms.TextBox
		Me.Text_AX = New System.Windows.Forms.TextBox
		Me.Option1 = New System.Windows.Forms.RadioButton
		Me.Label10 = New System.Windows.Forms.Label
		Me.Label9 = New System.Windows.Forms.Label
		Me.Label8 = New System.Windows.Forms.Label
		Me.Label5 = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.But_Exit = New System.Windows.Forms.Button
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.But_BuildWithDialog = New System.Windows.Forms.Button
		Me.But_Build = New System.Windows.Forms.Button
		Me.Frame2.SuspendLayout()
		Me.Frame4.SuspendLayout()
		Me.Frame6.SuspendLayout()
		Me.Frame5.SuspendLayout()
		Me.Frame3.SuspendLayout()
		Me.Frame1.SuspendLayout()
		Me.SuspendLayout()
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.SystemColors.Control
		Me.Frame2.Controls.Add(But_Msg)
		Me.Frame2.Controls.Add(But_Recognize)
		Me.Frame2.Controls.Add(Frame4)
		Me.Frame2.Controls.Add(Frame3)
		Me.Frame2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(8, 80)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(433, 353)
		Me.Frame2.TabIndex = 29
		Me.Frame2.TabStop = False
		Me.Frame2.Text = "Recognition"
		'
		'But_Msg
		'
		Me.But_Msg.BackColor = System.Drawing.SystemColors.Control
		Me.But_Msg.Cursor = System.Windows.Forms.Cursors.Default
		Me.But_Msg.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.But_Msg.ForeColor = System.Drawing.SystemColors.ControlText
		Me.But_Msg.Location = New System.Drawing.Point(152, 128)
		Me.But_Msg.Name = "But_Msg"
		Me.But_Msg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.But_Msg.Size = New System.Drawing.Size(137, 73)
		Me.But_Msg.TabIndex = 41
		Me.But_Msg.Text = "Wait, please..."
		Me.But_Msg.UseVisualStyleBackColor = False
		Me.But_Msg.Visible = False
		'
		'But_Recognize
		'
		Me.But_Recognize.BackColor = System.Drawing.SystemColors.Control
		Me.But_Recognize.Cursor = System.Windows.Forms.Cursors.Default
		Me.But_Recognize.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.But_Recognize.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.But_Recognize.ForeColor = System.Drawing.SystemColors.ControlText
		Me.But_Recognize.Location = New System.Drawing.Point(264, 312)
		Me.But_Recognize.Name = "But_Recognize"
		Me.But_Recognize.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.But_Recognize.Size = New System.Drawing.Size(113, 25)
		Me.But_Recognize.TabIndex = 27
		Me.But_Recognize.Text = "&Recognize"
		Me.But_Recognize.UseVisualStyleBackColor = False
		'
		'Frame4
		'
		Me.Frame4.BackColor = System.Drawing.SystemColors.Control
		Me.Frame4.Controls.Add(Frame6)
		Me.Frame4.Controls.Add(Frame5)
		Me.Frame4.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame4.Location = New System.Drawing.Point(224, 16)
		Me.Frame4.Name = "Frame4"
		Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame4.Size = New System.Drawing.Size(201, 281)
		Me.Frame4.TabIndex = 38
		Me.Frame4.TabStop = False
		Me.Frame4.Text = "Result"
		'
		'Frame6
		'
		Me.Frame6.BackColor = System.Drawing.SystemColors.Control
		Me.Frame6.Controls.Add(Text_FileOut)
		Me.Frame6.Controls.Add(Option5)
		Me.Frame6.Controls.Add(Option4)
		Me.Frame6.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame6.Location = New System.Drawing.Point(8, 200)
		Me.Frame6.Name = "Frame6"
		Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame6.Size = New System.Drawing.Size(185, 73)
		Me.Frame6.TabIndex = 40
		Me.Frame6.TabStop = False
		Me.Frame6.Text = "Destination"
		'
		'Text_FileOut
		'
		Me.Text_FileOut.AcceptsReturn = True
		Me.Text_FileOut.BackColor = System.Drawing.SystemColors.Control
		Me.Text_FileOut.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text_FileOut.Enabled = False
		Me.Text_FileOut.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text_FileOut.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text_FileOut.Location = New System.Drawing.Point(72, 40)
		Me.Text_FileOut.MaxLength = 0
		Me.Text_FileOut.Name = "Text_FileOut"
		Me.Text_FileOut.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text_FileOut.Size = New System.Drawing.Size(97, 20)
		Me.Text_FileOut.TabIndex = 26
		'
		'Option5
		'
		Me.Option5.BackColor = System.Drawing.SystemColors.Control
		Me.Option5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Option5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Option5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Option5.Location = New System.Drawing.Point(16, 40)
		Me.Option5.Name = "Option5"
		Me.Option5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Option5.Size = New System.Drawing.Size(49, 17)
		Me.Option5.TabIndex = 25
		Me.Option5.TabStop = True
		Me.Option5.Text = "File:"
		Me.Option5.UseVisualStyleBackColor = False
		'
		'Option4
		'
		Me.Option4.BackColor = System.Drawing.SystemColors.Control
		Me.Option4.Checked = True
		Me.Option4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Option4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Option4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Option4.Location = New System.Drawing.Point(16, 16)
		Me.Option4.Name = "Option4"
		Me.Option4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Option4.Size = New System.Drawing.Size(161, 17)
		Me.Option4.TabIndex = 24
		Me.Option4.TabStop = True
		Me.Option4.Text = "Memory"
		Me.Option4.UseVisualStyleBackColor = False
		'
		'Frame5
		'
		Me.Frame5.BackColor = System.Drawing.SystemColors.Control
		Me.Frame5.Controls.Add(Check_CharColor)
		Me.Frame5.Controls.Add(Check_CharFont)
		Me.Frame5.Controls.Add(Check_CharHex)
		Me.Frame5.Controls.Add(Check_Font)
		Me.Frame5.Controls.Add(Check_Char)
		Me.Frame5.Controls.Add(Check_Space)
		Me.Frame5.Controls.Add(Check_Eol)
		Me.Frame5.Controls.Add(Check_Bol)
		Me.Frame5.Controls.Add(Combo2)
		Me.Frame5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame5.Location = New System.Drawing.Point(8, 16)
		Me.Frame5.Name = "Frame5"
		Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame5.Size = New System.Drawing.Size(185, 177)
		Me.Frame5.TabIndex = 39
		Me.Frame5.TabStop = False
		Me.Frame5.Text = "Output format"
		'
		'Check_CharColor
		'
		Me.Check_CharColor.BackColor = System.Drawing.SystemColors.Control
		Me.Check_CharColor.Cursor = System.Windows.Forms.Cursors.Default
		Me.Check_CharColor.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Check_CharColor.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Check_CharColor.Location = New System.Drawing.Point(104, 154)
		Me.Check_CharColor.Name = "Check_CharColor"
		Me.Check_CharColor.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Check_CharColor.Size = New System.Drawing.Size(73, 17)
		Me.Check_CharColor.TabIndex = 42
		Me.Check_CharColor.Text = "CharColor"
		Me.Check_CharColor.UseVisualStyleBackColor = False
		'
		'Check_CharFont
		'
		Me.Check_CharFont.BackColor = System.Drawing.SystemColors.Control
		Me.Check_CharFont.Cursor = System.Windows.Forms.Cursors.Default
		Me.Check_CharFont.Enabled = False
		Me.Check_CharFont.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Check_CharFont.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Check_CharFont.Location = New System.Drawing.Point(104, 134)
		Me.Check_CharFont.Name = "Check_CharFont"
		Me.Check_CharFont.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Check_CharFont.Size = New System.Drawing.Size(73, 17)
		Me.Check_CharFont.TabIndex = 23
		Me.Check_CharFont.Text = "CharFont"
		Me.Check_CharFont.UseVisualStyleBackColor = False
		'
		'Check_CharHex
		'
		Me.Check_CharHex.BackColor = System.Drawing.SystemColors.Control
		Me.Check_CharHex.Cursor = System.Windows.Forms.Cursors.Default
		Me.Check_CharHex.Enabled = False
		Me.Check_CharHex.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Check_CharHex.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Check_CharHex.Location = New System.Drawing.Point(104, 114)
		Me.Check_CharHex.Name = "Check_CharHex"
		Me.Check_CharHex.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Check_CharHex.Size = New System.Drawing.Size(73, 17)
		Me.Check_CharHex.TabIndex = 22
		Me.Check_CharHex.Text = "CharHex"
		Me.Check_CharHex.UseVisualStyleBackColor = False
		'
		'Check_Font
		'
		Me.Check_Font.BackColor = System.Drawing.SystemColors.Control
		Me.Check_Font.Cursor = System.Windows.Forms.Cursors.Default
		Me.Check_Font.Enabled = False
		Me.Check_Font.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Check_Font.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Check_Font.Location = New System.Drawing.Point(104, 94)
		Me.Check_Font.Name = "Check_Font"
		Me.Check_Font.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Check_Font.Size = New System.Drawing.Size(73, 17)
		Me.Check_Font.TabIndex = 21
		Me.Check_Font.Text = "Font"
		Me.Check_Font.UseVisualStyleBackColor = False
		'
		'Check_Char
		'
		Me.Check_Char.BackColor = System.Drawing.SystemColors.Control
		Me.Check_Char.Cursor = System.Windows.Forms.Cursors.Default
		Me.Check_Char.Enabled = False
		Me.Check_Char.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Check_Char.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Check_Char.Location = New System.Drawing.Point(104, 74)
		Me.Check_Char.Name = "Check_Char"
		Me.Check_Char.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Check_Char.Size = New System.Drawing.Size(73, 17)
		Me.Check_Char.TabIndex = 20
		Me.Check_Char.Text = "Char"
		Me.Check_Char.UseVisualStyleBackColor = False
		'
		'Check_Space
		'
		Me.Check_Space.BackColor = System.Drawing.SystemColors.Control
		Me.Check_Space.Cursor = System.Windows.Forms.Cursors.Default
		Me.Check_Space.Enabled = False
		Me.Check_Space.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Check_Space.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Check_Space.Location = New System.Drawing.Point(104, 54)
		Me.Check_Space.Name = "Check_Space"
		Me.Check_Space.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Check_Space.Size = New System.Drawing.Size(73, 17)
		Me.Check_Space.TabIndex = 19
		Me.Check_Space.Text = "Space"
		Me.Check_Space.UseVisualStyleBackColor = False
		'
		'Check_Eol
		'
		Me.Check_Eol.BackColor = System.Drawing.SystemColors.Control
		Me.Check_Eol.Cursor = System.Windows.Forms.Cursors.Default
		Me.Check_Eol.Enabled = False
		Me.Check_Eol.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Check_Eol.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Check_Eol.Location = New System.Drawing.Point(104, 34)
		Me.Check_Eol.Name = "Check_Eol"
		Me.Check_Eol.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Check_Eol.Size = New System.Drawing.Size(73, 17)
		Me.Check_Eol.TabIndex = 18
		Me.Check_Eol.Text = "Eol"
		Me.Check_Eol.UseVisualStyleBackColor = False
		'
		'Check_Bol
		'
		Me.Check_Bol.BackColor = System.Drawing.SystemColors.Control
		Me.Check_Bol.Cursor = System.Windows.Forms.Cursors.Default
		Me.Check_Bol.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Check_Bol.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Check_Bol.Location = New System.Drawing.Point(104, 14)
		Me.Check_Bol.Name = "Check_Bol"
		Me.Check_Bol.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Check_Bol.Size = New System.Drawing.Size(73, 17)
		Me.Check_Bol.TabIndex = 17
		Me.Check_Bol.Text = "Bol"
		Me.Check_Bol.UseVisualStyleBackColor = False
		'
		'Combo2
		'
		Me.Combo2.BackColor = System.Drawing.SystemColors.Window
		Me.Combo2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Combo2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.Combo2.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Combo2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Combo2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Combo2.Items.AddRange(New Object() {"Text", "Rtf", "Verbose", "Binary", "Bmp"})
		Me.Combo2.Location = New System.Drawing.Point(8, 24)
		Me.Combo2.Name = "Combo2"
		Me.Combo2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Combo2.Size = New System.Drawing.Size(81, 22)
		Me.Combo2.TabIndex = 16
		'
		'Frame3
		'
		Me.Frame3.BackColor = System.Drawing.SystemColors.Control
		Me.Frame3.Controls.Add(Combo1)
		Me.Frame3.Controls.Add(Text_Class)
		Me.Frame3.Controls.Add(Text_Caption)
		Me.Frame3.Controls.Add(Text_Handle)
		Me.Frame3.Controls.Add(Option3)
		Me.Frame3.Controls.Add(But_Browse)
		Me.Frame3.Controls.Add(Text_FileIn)
		Me.Frame3.Controls.Add(Option2)
		Me.Frame3.Controls.Add(Text_BY)
		Me.Frame3.Controls.Add(Text_BX)
		Me.Frame3.Controls.Add(Text_AY)
		Me.Frame3.Controls.Add(Text_AX)
		Me.Frame3.Controls.Add(Option1)
		Me.Frame3.Controls.Add(Label10)
		Me.Frame3.Controls.Add(Label9)
		Me.Frame3.Controls.Add(Label8)
		Me.Frame3.Controls.Add(Label5)
		Me.Frame3.Controls.Add(Label4)
		Me.Frame3.Controls.Add(Label3)
		Me.Frame3.Controls.Add(Label2)
		Me.Frame3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame3.Location = New System.Drawing.Point(8, 16)
		Me.Frame3.Name = "Frame3"
		Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame3.Size = New System.Drawing.Size(209, 329)
		Me.Frame3.TabIndex = 0
		Me.Frame3.TabStop = False
		Me.Frame3.Text = "Source"
		'
		'Combo1
		'
		Me.Combo1.BackColor = System.Drawing.SystemColors.Control
		Me.Combo1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Combo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.Combo1.Enabled = False
		Me.Combo1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Combo1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Combo1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Combo1.Items.AddRange(New Object() {"Desktop", "Largest", "By handle", "By handle with scrolling", "Top", "Deep"})
		Me.Combo1.Location = New System.Drawing.Point(40, 200)
		Me.Combo1.Name = "Combo1"
		Me.Combo1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Combo1.Size = New System.Drawing.Size(153, 22)
		Me.Combo1.TabIndex = 12
		'
		'Text_Class
		'
		Me.Text_Class.AcceptsReturn = True
		Me.Text_Class.BackColor = System.Drawing.SystemColors.Control
		Me.Text_Class.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text_Class.Enabled = False
		Me.Text_Class.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text_Class.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text_Class.Location = New System.Drawing.Point(88, 296)
		Me.Text_Class.MaxLength = 0
		Me.Text_Class.Name = "Text_Class"
		Me.Text_Class.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text_Class.Size = New System.Drawing.Size(105, 20)
		Me.Text_Class.TabIndex = 15
		'
		'Text_Caption
		'
		Me.Text_Caption.AcceptsReturn = True
		Me.Text_Caption.BackColor = System.Drawing.SystemColors.Control
		Me.Text_Caption.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text_Caption.Enabled = False
		Me.Text_Caption.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text_Caption.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text_Caption.Location = New System.Drawing.Point(88, 264)
		Me.Text_Caption.MaxLength = 0
		Me.Text_Caption.Name = "Text_Caption"
		Me.Text_Caption.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text_Caption.Size = New System.Drawing.Size(105, 20)
		Me.Text_Caption.TabIndex = 14
		'
		'Text_Handle
		'
		Me.Text_Handle.AcceptsReturn = True
		Me.Text_Handle.BackColor = System.Drawing.SystemColors.Control
		Me.Text_Handle.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text_Handle.Enabled = False
		Me.Text_Handle.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text_Handle.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text_Handle.Location = New System.Drawing.Point(88, 232)
		Me.Text_Handle.MaxLength = 0
		Me.Text_Handle.Name = "Text_Handle"
		Me.Text_Handle.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text_Handle.Size = New System.Drawing.Size(105, 20)
		Me.Text_Handle.TabIndex = 13
		Me.Text_Handle.Text = "0"
		'
		'Option3
		'
		Me.Option3.BackColor = System.Drawing.SystemColors.Control
		Me.Option3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Option3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Option3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Option3.Location = New System.Drawing.Point(16, 176)
		Me.Option3.Name = "Option3"
		Me.Option3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Option3.Size = New System.Drawing.Size(185, 17)
		Me.Option3.TabIndex = 5
		Me.Option3.TabStop = True
		Me.Option3.Text = "Window"
		Me.Option3.UseVisualStyleBackColor = False
		'
		'But_Browse
		'
		Me.But_Browse.BackColor = System.Drawing.SystemColors.Control
		Me.But_Browse.Cursor = System.Windows.Forms.Cursors.Default
		Me.But_Browse.Enabled = False
		Me.But_Browse.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.But_Browse.ForeColor = System.Drawing.SystemColors.ControlText
		Me.But_Browse.Location = New System.Drawing.Point(136, 144)
		Me.But_Browse.Name = "But_Browse"
		Me.But_Browse.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.But_Browse.Size = New System.Drawing.Size(65, 25)
		Me.But_Browse.TabIndex = 11
		Me.But_Browse.Text = "Browse..."
		Me.But_Browse.UseVisualStyleBackColor = False
		'
		'Text_FileIn
		'
		Me.Text_FileIn.AcceptsReturn = True
		Me.Text_FileIn.BackColor = System.Drawing.SystemColors.Control
		Me.Text_FileIn.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text_FileIn.Enabled = False
		Me.Text_FileIn.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text_FileIn.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text_FileIn.Location = New System.Drawing.Point(40, 144)
		Me.Text_FileIn.MaxLength = 0
		Me.Text_FileIn.Name = "Text_FileIn"
		Me.Text_FileIn.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text_FileIn.Size = New System.Drawing.Size(89, 20)
		Me.Text_FileIn.TabIndex = 10
		'
		'Option2
		'
		Me.Option2.BackColor = System.Drawing.SystemColors.Control
		Me.Option2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Option2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Option2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Option2.Location = New System.Drawing.Point(16, 120)
		Me.Option2.Name = "Option2"
		Me.Option2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Option2.Size = New System.Drawing.Size(185, 17)
		Me.Option2.TabIndex = 4
		Me.Option2.TabStop = True
		Me.Option2.Text = "Bitmap file:"
		Me.Option2.UseVisualStyleBackColor = False
		'
		'Text_BY
		'
		Me.Text_BY.AcceptsReturn = True
		Me.Text_BY.BackColor = System.Drawing.SystemColors.Control
		Me.Text_BY.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text_BY.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text_BY.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text_BY.Location = New System.Drawing.Point(152, 80)
		Me.Text_BY.MaxLength = 0
		Me.Text_BY.Name = "Text_BY"
		Me.Text_BY.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text_BY.Size = New System.Drawing.Size(41, 20)
		Me.Text_BY.TabIndex = 9
		Me.Text_BY.Text = "200"
		'
		'Text_BX
		'
		Me.Text_BX.AcceptsReturn = True
		Me.Text_BX.BackColor = System.Drawing.SystemColors.Control
		Me.Text_BX.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text_BX.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text_BX.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text_BX.Location = New System.Drawing.Point(64, 80)
		Me.Text_BX.MaxLength = 0
		Me.Text_BX.Name = "Text_BX"
		Me.Text_BX.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text_BX.Size = New System.Drawing.Size(41, 20)
		Me.Text_BX.TabIndex = 8
		Me.Text_BX.Text = "400"
		'
		'Text_AY
		'
		Me.Text_AY.AcceptsReturn = True
		Me.Text_AY.BackColor = System.Drawing.SystemColors.Control
		Me.Text_AY.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text_AY.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text_AY.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text_AY.Location = New System.Drawing.Point(152, 48)
		Me.Text_AY.MaxLength = 0
		Me.Text_AY.Name = "Text_AY"
		Me.Text_AY.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text_AY.Size = New System.Drawing.Size(41, 20)
		Me.Text_AY.TabIndex = 7
		Me.Text_AY.Text = "0"
		'
		'Text_AX
		'
		Me.Text_AX.AcceptsReturn = True
		Me.Text_AX.BackColor = System.Drawing.SystemColors.Control
		Me.Text_AX.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text_AX.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text_AX.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text_AX.Location = New System.Drawing.Point(64, 48)
		Me.Text_AX.MaxLength = 0
		Me.Text_AX.Name = "Text_AX"
		Me.Text_AX.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text_AX.Size = New System.Drawing.Size(41, 20)
		Me.Text_AX.TabIndex = 6
		Me.Text_AX.Text = "0"
		'
		'Option1
		'
		Me.Option1.BackColor = System.Drawing.SystemColors.Control
		Me.Option1.Checked = True
		Me.Option1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Option1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Option1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Option1.Location = New System.Drawing.Point(16, 24)
		Me.Option1.Name = "Option1"
		Me.Option1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Option1.Size = New System.Drawing.Size(185, 17)
		Me.Option1.TabIndex = 3
		Me.Option1.TabStop = True
		Me.Option1.Text = "Rectangle"
		Me.Option1.UseVisualStyleBackColor = False
		'
		'Label10
		'
		Me.Label10.BackColor = System.Drawing.SystemColors.Control
		Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label10.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label10.Location = New System.Drawing.Point(40, 296)
		Me.Label10.Name = "Label10"
		Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label10.Size = New System.Drawing.Size(49, 17)
		Me.Label10.TabIndex = 37
		Me.Label10.Text = "Class:"
		'
		'Label9
		'
		Me.Label9.BackColor = System.Drawing.SystemColors.Control
		Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label9.Location = New System.Drawing.Point(40, 264)
		Me.Label9.Name = "Label9"
		Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label9.Size = New System.Drawing.Size(49, 17)
		Me.Label9.TabIndex = 36
		Me.Label9.Text = "Caption:"
		'
		'Label8
		'
		Me.Label8.BackColor = System.Drawing.SystemColors.Control
		Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label8.Location = New System.Drawing.Point(40, 232)
		Me.Label8.Name = "Label8"
		Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label8.Size = New System.Drawing.Size(49, 17)
		Me.Label8.TabIndex = 35
		Me.Label8.Text = "Handle:"
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.SystemColors.Control
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(118, 83)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(30, 17)
		Me.Label5.TabIndex = 34
		Me.Label5.Text = "BY:"
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.SystemColors.Control
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(16, 83)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(44, 17)
		Me.Label4.TabIndex = 33
		Me.Label4.Text = "BX:"
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(118, 48)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(27, 17)
		Me.Label3.TabIndex = 32
		Me.Label3.Text = "AY:"
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(16, 48)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(41, 17)
		Me.Label2.TabIndex = 31
		Me.Label2.Text = "AX:"
		'
		'But_Exit
		'
		Me.But_Exit.BackColor = System.Drawing.SystemColors.Control
		Me.But_Exit.Cursor = System.Windows.Forms.Cursors.Default
		Me.But_Exit.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.But_Exit.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.But_Exit.ForeColor = System.Drawing.SystemColors.ControlText
		Me.But_Exit.Location = New System.Drawing.Point(344, 24)
		Me.But_Exit.Name = "But_Exit"
		Me.But_Exit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.But_Exit.Size = New System.Drawing.Size(73, 25)
		Me.But_Exit.TabIndex = 28
		Me.But_Exit.Text = "E&xit"
		Me.But_Exit.UseVisualStyleBackColor = False
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(But_BuildWithDialog)
		Me.Frame1.Controls.Add(But_Build)
		Me.Frame1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(8, 8)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(249, 65)
		Me.Frame1.TabIndex = 30
		Me.Frame1.TabStop = False
		Me.Frame1.Text = "Building font database"
		'
		'But_BuildWithDialog
		'
		Me.But_BuildWithDialog.BackColor = System.Drawing.SystemColors.Control
		Me.But_BuildWithDialog.Cursor = System.Windows.Forms.Cursors.Default
		Me.But_BuildWithDialog.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.But_BuildWithDialog.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.But_BuildWithDialog.ForeColor = System.Drawing.SystemColors.ControlText
		Me.But_BuildWithDialog.Location = New System.Drawing.Point(120, 24)
		Me.But_BuildWithDialog.Name = "But_BuildWithDialog"
		Me.But_BuildWithDialog.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.But_BuildWithDialog.Size = New System.Drawing.Size(113, 25)
		Me.But_BuildWithDialog.TabIndex = 2
		Me.But_BuildWithDialog.Text = "Build &with dialog..."
		Me.But_BuildWithDialog.UseVisualStyleBackColor = False
		'
		'But_Build
		'
		Me.But_Build.BackColor = System.Drawing.SystemColors.Control
		Me.But_Build.Cursor = System.Windows.Forms.Cursors.Default
		Me.But_Build.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.But_Build.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.But_Build.ForeColor = System.Drawing.SystemColors.ControlText
		Me.But_Build.Location = New System.Drawing.Point(16, 24)
		Me.But_Build.Name = "But_Build"
		Me.But_Build.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.But_Build.Size = New System.Drawing.Size(73, 25)
		Me.But_Build.TabIndex = 1
		Me.But_Build.Text = "&Build"
		Me.But_Build.UseVisualStyleBackColor = False
		'
		'frmVbTxtr
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
		Me.ClientSize = New System.Drawing.Size(447, 440)
		Me.Controls.Add(Frame2)
		Me.Controls.Add(But_Exit)
		Me.Controls.Add(Frame1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(10, 28)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmVbTxtr"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text = "VB.NET Textract Sample"
		Me.Frame2.ResumeLayout(False)
		Me.Frame4.ResumeLayout(False)
		Me.Frame6.ResumeLayout(False)
		Me.Frame6.PerformLayout()
		Me.Frame5.ResumeLayout(False)
		Me.Frame3.ResumeLayout(False)
		Me.Frame3.PerformLayout()
		Me.Frame1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
