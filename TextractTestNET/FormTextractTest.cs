/*
 * A Windows Forms test front end for the NetTextract text-capture library. The user picks a source
 * (a screen rectangle, a bitmap file, or a window found in one of five ways), an output format and
 * a destination, then clicks Capture. The click handler builds a NetTextract, gives it one source
 * and calls the capture method that matches the format and destination. Every radio and combo
 * change handler calls EnableControls, which recomputes which inputs apply. Library status codes
 * go through AErrorIf, and each successful result ends up in a file that is opened in Notepad
 * through WinExec.
 */
using System;
using System.Drawing;
using System.Collections;
using System.ComponentModel;
using System.Windows.Forms;
using System.Runtime.InteropServices;
using ZenviTor;

namespace TextractTestNET
{

/// <summary>
/// The form keeps no capture state between clicks; everything a capture needs is read from control
/// values at the moment Capture is clicked.
/// </summary>
public class FormTextractTest : System.Windows.Forms.Form
{
	#region Windows Forms-based GUI
    private System.Windows.Forms.GroupBox groupBox1;
    private System.Windows.Forms.GroupBox groupBox2;
    /// <summary>
    /// The three source radio buttons sit in the same group box, so Windows Forms keeps exactly one
    /// of them checked; radioScreen starts checked.
    /// </summary>
    private System.Windows.Forms.RadioButton radioScreen;
    private System.Windows.Forms.RadioButton radioWindow;
    private System.Windows.Forms.Label label1;
    private System.Windows.Forms.Label label2;
    private System.Windows.Forms.NumericUpDown numericLeft;
    private System.Windows.Forms.NumericUpDown numericTop;
    private System.Windows.Forms.NumericUpDown numericRight;
    private System.Windows.Forms.Label label3;
    private System.Windows.Forms.NumericUpDown numericBottom;
    private System.Windows.Forms.Label label4;
    private System.Windows.Forms.TextBox textBmpFile;
    private System.Windows.Forms.Button buttonBmpFile;
    /// <summary>
    /// The selected index of this drop-down list is cast to TestWndType wherever it is read, so the
    /// item order set in InitializeComponent is part of the contract.
    /// </summary>
    private System.Windows.Forms.ComboBox comboWnd;
    private System.Windows.Forms.Label labelCaption;
    private System.Windows.Forms.TextBox textCaption;
    private System.Windows.Forms.TextBox textClass;
    private System.Windows.Forms.Label label5;
    private System.Windows.Forms.TextBox textHandle;
    private System.Windows.Forms.Label label6;
    private System.Windows.Forms.GroupBox groupBox3;
    /// <summary>
    /// As with comboWnd, the selected index is cast to TestFormat, so the items "Text", "RTF",
    /// "Binary", "Verbose" must stay in enum order.
    /// </summary>
    private System.Windows.Forms.ComboBox comboFormat;
    /// <summary>
    /// The eight flag check boxes all start checked and are read only by GetFormat.
    /// </summary>
    private System.Windows.Forms.CheckBox checkBol;
    private System.Windows.Forms.CheckBox checkEol;
    private System.Windows.Forms.CheckBox checkSpace;
    private System.Windows.Forms.CheckBox checkChar;
    private System.Windows.Forms.CheckBox checkFont;
    private System.Windows.Forms.CheckBox checkCharHex;
    private System.Windows.Forms.CheckBox checkCharFont;
    private System.Windows.Forms.CheckBox checkCharColor;
    private System.Windows.Forms.GroupBox groupBox4;
    /// <summary>
    /// radioMemory and radioDestFile share groupBox4, so exactly one of them is checked; memory
    /// output is the default.
    /// </summary>
    private System.Windows.Forms.RadioButton radioMemory;
    private System.Windows.Forms.RadioButton radioDestFile;
    private System.Windows.Forms.Button buttonCapture;
    private System.Windows.Forms.Button buttonClose;
    private System.Windows.Forms.RadioButton radioBmpFile;
    private System.Windows.Forms.TextBox textDestFile;
    private System.Windows.Forms.Button buttonDestFile;
    private System.Windows.Forms.Button buttonBuildFontDatabase;
	#endregion

	//  Required designer variable.
	private System.ComponentModel.Container components;

    /// <summary>
    /// The command line is marshalled as ANSI, so the path is converted to the system code page
    /// before Notepad receives it.
    /// </summary>
    [DllImport("KERNEL32.DLL", EntryPoint="WinExec", ExactSpelling=true,
        CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError=true,
        CallingConvention=System.Runtime.InteropServices.CallingConvention.StdCall)]
    public static extern uint WinExec(string lpCmdLine,     // path to program
                                      uint uCmdShow);       // show option

    #region Constructor and destructor
	/// <summary>
	/// The constructor builds the controls first, because setting SelectedIndex and calling
	/// EnableControls both need the controls to exist.
	/// </summary>
	public FormTextractTest()
	{
		//
		// Required for Windows Form Designer support
		//
		InitializeComponent();

        // Setting SelectedIndex relies on the enum values matching the item positions. The
        // explicit EnableControls call below sets every control from both selections and the
        // checked radio buttons.
        comboWnd.SelectedIndex = (int)TestWndType.TestWndItem_Desktop;
        comboFormat.SelectedIndex = (int)TestFormat.TestFormatItem_Text;
        EnableControls();
        // Init is paired with Term in OnClosing, and every NetTextract call in this form comes
        // after it.
        AErrorIf(NetTextract.Init());
	}
    /// <summary>
    /// Term runs each time the form starts closing. A failure is only reported in a message box and
    /// does not stop the close, since e.Cancel is left unchanged.
    /// </summary>
    protected override void OnClosing(System.ComponentModel.CancelEventArgs e)
    {
        AErrorIf(NetTextract.Term());
    }
    /// <summary>
    /// Each control's Enabled state is rebuilt from the current selections alone, so the method
    /// gives the same result however many times it runs. The handlers can therefore call it without
    /// knowing which control changed, and a radio switch that raises CheckedChanged on both buttons
    /// does no harm.
    /// </summary>
    private void EnableControls()
    {
        ///////// bitmap rectangle controls
        bool bScreenRect = radioScreen.Checked;
        // The rectangle coordinates apply only to a screen-rectangle source.
        numericLeft.Enabled = bScreenRect;
        numericTop.Enabled = bScreenRect;
        numericRight.Enabled = bScreenRect;
        numericBottom.Enabled = bScreenRect;

        ///////// bitmap file controls
        bool bScreenBmpFile = radioBmpFile.Checked;
        // The bitmap path box and its browse button apply only to a bitmap-file source.
        textBmpFile.Enabled = bScreenBmpFile;
        buttonBmpFile.Enabled = bScreenBmpFile;

        ///////// window controls
        bool bScreenWindow = radioWindow.Checked;
        comboWnd.Enabled = bScreenWindow;
        // The combo index is cast straight to the enum, so the enum values must equal the item
        // positions set in InitializeComponent.
        TestWndType wndType = (TestWndType)comboWnd.SelectedIndex;
        // This relies on the enum order matching the combo item order, "Desktop", "Largest", "By
        // Handle", "Top", "Deep", so that both Top and Deep enable the class and caption boxes.
        bool bFindByTop = (wndType >= TestWndType.TestWndItem_FindByTop);
        // Only the "By Handle" choice uses the handle box; Desktop and Largest need no extra
        // input.
        bool bFindByHandle = (wndType == TestWndType.TestWndItem_FindByHandle);
        // The class and caption boxes are enabled only when the window source is chosen and the
        // find mode is Top or Deep.
        textCaption.Enabled = bScreenWindow && bFindByTop;
        textClass.Enabled = bScreenWindow && bFindByTop;
        textHandle.Enabled = bScreenWindow && bFindByHandle;

        ///////// format controls
        TestFormat format = (TestFormat)comboFormat.SelectedIndex;
        // The flag check boxes only feed GetFormat, which only the Binary and Verbose paths call,
        // so they are disabled for Text and RTF.
        bool bBinaryFormat = (format == TestFormat.TestFormatItem_Binary ||
                              format == TestFormat.TestFormatItem_Verbose);
        // For example, choosing "Verbose" enables all eight boxes, and switching back to "Text"
        // disables them while keeping their checked state.
        checkBol.Enabled = bBinaryFormat;
        checkEol.Enabled = bBinaryFormat;
        checkSpace.Enabled = bBinaryFormat;
        checkChar.Enabled = bBinaryFormat;
        checkFont.Enabled = bBinaryFormat;
        checkCharHex.Enabled = bBinaryFormat;
        checkCharFont.Enabled = bBinaryFormat;
        checkCharColor.Enabled = bBinaryFormat;

        ///////// output controls
        bool bDestFile = radioDestFile.Checked;
        // The destination path controls apply only when file output is chosen.
        textDestFile.Enabled = bDestFile;
        buttonDestFile.Enabled = bDestFile;
    }
	#endregion

	#region Clean up any resources being used.

	  /// <summary>
	  /// Only the components container is disposed here; the base call disposes the form and its
	  /// child controls.
	  /// </summary>
	  protected override void Dispose(bool disposing)
	  {
	    // components can be null, so it is checked before Dispose is called.
	    if( disposing && components != null )
	    {
	      components.Dispose();
	    }
	    base.Dispose(disposing);
	  }

	#endregion

	#region Windows Form Designer generated code

	/// <summary>
	/// All event handlers are attached here, so any handler renamed elsewhere must be renamed here
	/// too. Layout is suspended while the controls are added and resumed at the end, so the form is
	/// arranged once.
	/// </summary>
	private void InitializeComponent()
	{
        System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FormTextractTest));
        this.groupBox1 = new System.Windows.Forms.GroupBox();
        this.textHandle = new System.Windows.Forms.TextBox();
        this.label6 = new System.Windows.Forms.Label();
        this.textClass = new System.Windows.Forms.TextBox();
        this.label5 = new System.Windows.Forms.Label();
        this.textCaption = new System.Windows.Forms.TextBox();
        this.labelCaption = new System.Windows.Forms.Label();
        this.comboWnd = new System.Windows.Forms.ComboBox();
        this.buttonBmpFile = new System.Windows.Forms.Button();
        this.textBmpFile = new System.Windows.Forms.TextBox();
        this.numericBottom = new System.Windows.Forms.NumericUpDown();
        this.label4 = new System.Windows.Forms.Label();
        this.numericRight = new System.Windows.Forms.NumericUpDown();
        this.label3 = new System.Windows.Forms.Label();
        this.numericTop = new System.Windows.Forms.NumericUpDown();
        this.label2 = new System.Windows.Forms.Label();
        this.numericLeft = new System.Windows.Forms.NumericUpDown();
        this.label1 = new System.Windows.Forms.Label();
        this.radioWindow = new System.Windows.Forms.RadioButton();
        this.radioBmpFile = new System.Windows.Forms.RadioButton();
        this.radioScreen = new System.Windows.Forms.RadioButton();
        this.groupBox2 = new System.Windows.Forms.GroupBox();
        this.groupBox4 = new System.Windows.Forms.GroupBox();
        this.radioDestFile = new System.Windows.Forms.RadioButton();
        this.radioMemory = new System.Windows.Forms.RadioButton();
        this.textDestFile = new System.Windows.Forms.TextBox();
        this.buttonDestFile = new System.Windows.Forms.Button();
        this.groupBox3 = new System.Windows.Forms.GroupBox();
        this.checkCharColor = new System.Windows.Forms.CheckBox();
        this.checkCharFont = new System.Windows.Forms.CheckBox();
        this.checkCharHex = new System.Windows.Forms.CheckBox();
        this.checkFont = new System.Windows.Forms.CheckBox();
        this.checkChar = new System.Windows.Forms.CheckBox();
        this.checkSpace = new System.Windows.Forms.CheckBox();
        this.checkEol = new System.Windows.Forms.CheckBox();
        this.checkBol = new System.Windows.Forms.CheckBox();
        this.comboFormat = new System.Windows.Forms.ComboBox();
        this.buttonCapture = new System.Windows.Forms.Button();
        this.buttonClose = new System.Windows.Forms.Button();
        this.buttonBuildFontDatabase = new System.Windows.Forms.Button();
        this.groupBox1.SuspendLayout();
        ((System.ComponentModel.ISupportInitialize)(this.numericBottom)).BeginInit();
        ((System.ComponentModel.ISupportInitialize)(this.numericRight)).BeginInit();
        ((System.ComponentModel.ISupportInitialize)(this.numericTop)).BeginInit();
        ((System.ComponentModel.ISupportInitialize)(this.numericLeft)).BeginInit();
        this.groupBox2.SuspendLayout();
        this.groupBox4.SuspendLayout();
        this.groupBox3.SuspendLayout();
        this.SuspendLayout();
        // 
        // groupBox1
        // 
        this.groupBox1.Controls.Add(this.textHandle);
        this.groupBox1.Controls.Add(this.label6);
        this.groupBox1.Controls.Add(this.textClass);
        this.groupBox1.Controls.Add(this.label5);
        this.groupBox1.Controls.Add(this.textCaption);
        this.groupBox1.Controls.Add(this.labelCaption);
        this.groupBox1.Controls.Add(this.comboWnd);
        this.groupBox1.Controls.Add(this.buttonBmpFile);
        this.groupBox1.Controls.Add(this.textBmpFile);
        this.groupBox1.Controls.Add(this.numericBottom);
        this.groupBox1.Controls.Add(this.label4);
        this.groupBox1.Controls.Add(this.numericRight);
        this.groupBox1.Controls.Add(this.label3);
        this.groupBox1.Controls.Add(this.numericTop);
        this.groupBox1.Controls.Add(this.label2);
        this.groupBox1.Controls.Add(this.numericLeft);
        this.groupBox1.Controls.Add(this.label1);
        this.groupBox1.Controls.Add(this.radioWindow);
        this.groupBox1.Controls.Add(this.radioBmpFile);
        this.groupBox1.Controls.Add(this.radioScreen);
        this.groupBox1.Location = new System.Drawing.Point(8, 7);
        this.groupBox1.Name = "groupBox1";
        this.groupBox1.Size = new System.Drawing.Size(271, 340);
        this.groupBox1.TabIndex = 0;
        this.groupBox1.TabStop = false;
        this.groupBox1.Text = "Source";
        // 
        // textHandle
        // 
        this.textHandle.Location = new System.Drawing.Point(137, 312);
        this.textHandle.Name = "textHandle";
        this.textHandle.Size = new System.Drawing.Size(105, 20);
        this.textHandle.TabIndex = 12;
        this.textHandle.Text = "0x00000000";
        // 
        // label6
        // 
        this.label6.Location = new System.Drawing.Point(71, 312);
        this.label6.Name = "label6";
        this.label6.Size = new System.Drawing.Size(62, 19);
        this.label6.TabIndex = 19;
        this.label6.Text = "Handle";
        this.label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // textClass
        // 
        this.textClass.Location = new System.Drawing.Point(137, 286);
        this.textClass.Name = "textClass";
        this.textClass.Size = new System.Drawing.Size(105, 20);
        this.textClass.TabIndex = 11;
        // 
        // label5
        // 
        this.label5.Location = new System.Drawing.Point(71, 286);
        this.label5.Name = "label5";
        this.label5.Size = new System.Drawing.Size(62, 19);
        this.label5.TabIndex = 17;
        this.label5.Text = "Class";
        this.label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // textCaption
        // 
        this.textCaption.Location = new System.Drawing.Point(137, 260);
        this.textCaption.Name = "textCaption";
        this.textCaption.Size = new System.Drawing.Size(105, 20);
        this.textCaption.TabIndex = 10;
        // 
        // labelCaption
        // 
        this.labelCaption.Location = new System.Drawing.Point(71, 260);
        this.labelCaption.Name = "labelCaption";
        this.labelCaption.Size = new System.Drawing.Size(62, 19);
        this.labelCaption.TabIndex = 15;
        this.labelCaption.Text = "Caption";
        this.labelCaption.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // comboWnd
        // 
        this.comboWnd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        this.comboWnd.Items.AddRange(new object[] {
            "Desktop",
            "Largest",
            "By Handle",
            "Top",
            "Deep"});
        this.comboWnd.Location = new System.Drawing.Point(25, 225);
        this.comboWnd.Name = "comboWnd";
        this.comboWnd.Size = new System.Drawing.Size(112, 21);
        this.comboWnd.TabIndex = 9;
        this.comboWnd.SelectedIndexChanged += new System.EventHandler(this.comboWnd_SelectedIndexChanged);
        // 
        // buttonBmpFile
        // 
        this.buttonBmpFile.Location = new System.Drawing.Point(242, 156);
        this.buttonBmpFile.Name = "buttonBmpFile";
        this.buttonBmpFile.Size = new System.Drawing.Size(20, 19);
        this.buttonBmpFile.TabIndex = 8;
        this.buttonBmpFile.Text = "...";
        this.buttonBmpFile.Click += new System.EventHandler(this.buttonBmpFile_Click);
        // 
        // textBmpFile
        // 
        this.textBmpFile.Location = new System.Drawing.Point(17, 156);
        this.textBmpFile.Name = "textBmpFile";
        this.textBmpFile.Size = new System.Drawing.Size(225, 20);
        this.textBmpFile.TabIndex = 7;
        // 
        // numericBottom
        // 
        this.numericBottom.Increment = new System.Decimal(new int[] {
            10,
            0,
            0,
            0});
        this.numericBottom.Location = new System.Drawing.Point(121, 95);
        this.numericBottom.Maximum = new System.Decimal(new int[] {
            2000,
            0,
            0,
            0});
        this.numericBottom.Name = "numericBottom";
        this.numericBottom.Size = new System.Drawing.Size(54, 20);
        this.numericBottom.TabIndex = 6;
        // 
        // label4
        // 
        this.label4.Location = new System.Drawing.Point(71, 95);
        this.label4.Name = "label4";
        this.label4.Size = new System.Drawing.Size(46, 19);
        this.label4.TabIndex = 10;
        this.label4.Text = "Bottom";
        this.label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // numericRight
        // 
        this.numericRight.Increment = new System.Decimal(new int[] {
            10,
            0,
            0,
            0});
        this.numericRight.Location = new System.Drawing.Point(175, 69);
        this.numericRight.Maximum = new System.Decimal(new int[] {
            2000,
            0,
            0,
            0});
        this.numericRight.Name = "numericRight";
        this.numericRight.Size = new System.Drawing.Size(54, 20);
        this.numericRight.TabIndex = 5;
        // 
        // label3
        // 
        this.label3.Location = new System.Drawing.Point(133, 69);
        this.label3.Name = "label3";
        this.label3.Size = new System.Drawing.Size(38, 19);
        this.label3.TabIndex = 8;
        this.label3.Text = "Right";
        this.label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // numericTop
        // 
        this.numericTop.Increment = new System.Decimal(new int[] {
            10,
            0,
            0,
            0});
        this.numericTop.Location = new System.Drawing.Point(121, 43);
        this.numericTop.Maximum = new System.Decimal(new int[] {
            2000,
            0,
            0,
            0});
        this.numericTop.Name = "numericTop";
        this.numericTop.Size = new System.Drawing.Size(54, 20);
        this.numericTop.TabIndex = 4;
        // 
        // label2
        // 
        this.label2.Location = new System.Drawing.Point(71, 43);
        this.label2.Name = "label2";
        this.label2.Size = new System.Drawing.Size(46, 19);
        this.label2.TabIndex = 6;
        this.label2.Text = "Top";
        this.label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // numericLeft
        // 
        this.numericLeft.Increment = new System.Decimal(new int[] {
            10,
            0,
            0,
            0});
        this.numericLeft.Location = new System.Drawing.Point(67, 69);
        this.numericLeft.Maximum = new System.Decimal(new int[] {
            2000,
            0,
            0,
            0});
        this.numericLeft.Name = "numericLeft";
        this.numericLeft.Size = new System.Drawing.Size(54, 20);
        this.numericLeft.TabIndex = 3;
        // 
        // label1
        // 
        this.label1.Location = new System.Drawing.Point(17, 69);
        this.label1.Name = "label1";
        this.label1.Size = new System.Drawing.Size(45, 19);
        this.label1.TabIndex = 3;
        this.label1.Text = "Left";
        this.label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // radioWindow
        // 
        this.radioWindow.Location = new System.Drawing.Point(8, 199);
        this.radioWindow.Name = "radioWindow";
        this.radioWindow.Size = new System.Drawing.Size(100, 18);
        this.radioWindow.TabIndex = 2;
        this.radioWindow.Text = "Window";
        this.radioWindow.CheckedChanged += new System.EventHandler(this.radioWindow_CheckedChanged);
        // 
        // radioBmpFile
        // 
        this.radioBmpFile.Location = new System.Drawing.Point(8, 130);
        this.radioBmpFile.Name = "radioBmpFile";
        this.radioBmpFile.Size = new System.Drawing.Size(147, 17);
        this.radioBmpFile.TabIndex = 1;
        this.radioBmpFile.Text = "Bitmap File";
        this.radioBmpFile.CheckedChanged += new System.EventHandler(this.radioBmpFile_CheckedChanged);
        // 
        // radioScreen
        // 
        this.radioScreen.Checked = true;
        this.radioScreen.Location = new System.Drawing.Point(8, 22);
        this.radioScreen.Name = "radioScreen";
        this.radioScreen.Size = new System.Drawing.Size(147, 17);
        this.radioScreen.TabIndex = 0;
        this.radioScreen.TabStop = true;
        this.radioScreen.Text = "Screen rectangle";
        this.radioScreen.CheckedChanged += new System.EventHandler(this.radioScreen_CheckedChanged);
        // 
        // groupBox2
        // 
        this.groupBox2.Controls.Add(this.groupBox4);
        this.groupBox2.Controls.Add(this.groupBox3);
        this.groupBox2.Location = new System.Drawing.Point(287, 7);
        this.groupBox2.Name = "groupBox2";
        this.groupBox2.Size = new System.Drawing.Size(271, 340);
        this.groupBox2.TabIndex = 1;
        this.groupBox2.TabStop = false;
        this.groupBox2.Text = "Destination";
        // 
        // groupBox4
        // 
        this.groupBox4.Controls.Add(this.radioDestFile);
        this.groupBox4.Controls.Add(this.radioMemory);
        this.groupBox4.Controls.Add(this.textDestFile);
        this.groupBox4.Controls.Add(this.buttonDestFile);
        this.groupBox4.Location = new System.Drawing.Point(8, 234);
        this.groupBox4.Name = "groupBox4";
        this.groupBox4.Size = new System.Drawing.Size(254, 95);
        this.groupBox4.TabIndex = 1;
        this.groupBox4.TabStop = false;
        this.groupBox4.Text = "Output";
        // 
        // radioDestFile
        // 
        this.radioDestFile.Location = new System.Drawing.Point(8, 43);
        this.radioDestFile.Name = "radioDestFile";
        this.radioDestFile.Size = new System.Drawing.Size(84, 18);
        this.radioDestFile.TabIndex = 1;
        this.radioDestFile.Text = "File";
        this.radioDestFile.CheckedChanged += new System.EventHandler(this.radioDestFile_CheckedChanged);
        // 
        // radioMemory
        // 
        this.radioMemory.Checked = true;
        this.radioMemory.Location = new System.Drawing.Point(8, 22);
        this.radioMemory.Name = "radioMemory";
        this.radioMemory.Size = new System.Drawing.Size(84, 17);
        this.radioMemory.TabIndex = 0;
        this.radioMemory.TabStop = true;
        this.radioMemory.Text = "Memory";
        this.radioMemory.CheckedChanged += new System.EventHandler(this.radioMemory_CheckedChanged);
        // 
        // textDestFile
        // 
        this.textDestFile.Location = new System.Drawing.Point(12, 65);
        this.textDestFile.Name = "textDestFile";
        this.textDestFile.Size = new System.Drawing.Size(213, 20);
        this.textDestFile.TabIndex = 2;
        // 
        // buttonDestFile
        // 
        this.buttonDestFile.Location = new System.Drawing.Point(225, 65);
        this.buttonDestFile.Name = "buttonDestFile";
        this.buttonDestFile.Size = new System.Drawing.Size(21, 19);
        this.buttonDestFile.TabIndex = 3;
        this.buttonDestFile.Text = "...";
        this.buttonDestFile.Click += new System.EventHandler(this.buttonDestFile_Click);
        // 
        // groupBox3
        // 
        this.groupBox3.Controls.Add(this.checkCharColor);
        this.groupBox3.Controls.Add(this.checkCharFont);
        this.groupBox3.Controls.Add(this.checkCharHex);
        this.groupBox3.Controls.Add(this.checkFont);
        this.groupBox3.Controls.Add(this.checkChar);
        this.groupBox3.Controls.Add(this.checkSpace);
        this.groupBox3.Controls.Add(this.checkEol);
        this.groupBox3.Controls.Add(this.checkBol);
        this.groupBox3.Controls.Add(this.comboFormat);
        this.groupBox3.Location = new System.Drawing.Point(8, 22);
        this.groupBox3.Name = "groupBox3";
        this.groupBox3.Size = new System.Drawing.Size(254, 208);
        this.groupBox3.TabIndex = 0;
        this.groupBox3.TabStop = false;
        this.groupBox3.Text = "Format";
        // 
        // checkCharColor
        // 
        this.checkCharColor.Checked = true;
        this.checkCharColor.CheckState = System.Windows.Forms.CheckState.Checked;
        this.checkCharColor.Location = new System.Drawing.Point(142, 173);
        this.checkCharColor.Name = "checkCharColor";
        this.checkCharColor.Size = new System.Drawing.Size(87, 21);
        this.checkCharColor.TabIndex = 8;
        this.checkCharColor.Text = "CharColor";
        // 
        // checkCharFont
        // 
        this.checkCharFont.Checked = true;
        this.checkCharFont.CheckState = System.Windows.Forms.CheckState.Checked;
        this.checkCharFont.Location = new System.Drawing.Point(142, 152);
        this.checkCharFont.Name = "checkCharFont";
        this.checkCharFont.Size = new System.Drawing.Size(87, 20);
        this.checkCharFont.TabIndex = 7;
        this.checkCharFont.Text = "CharFont";
        // 
        // checkCharHex
        // 
        this.checkCharHex.Checked = true;
        this.checkCharHex.CheckState = System.Windows.Forms.CheckState.Checked;
        this.checkCharHex.Location = new System.Drawing.Point(142, 130);
        this.checkCharHex.Name = "checkCharHex";
        this.checkCharHex.Size = new System.Drawing.Size(87, 21);
        this.checkCharHex.TabIndex = 6;
        this.checkCharHex.Text = "CharHex";
        // 
        // checkFont
        // 
        this.checkFont.Checked = true;
        this.checkFont.CheckState = System.Windows.Forms.CheckState.Checked;
        this.checkFont.Location = new System.Drawing.Point(142, 108);
        this.checkFont.Name = "checkFont";
        this.checkFont.Size = new System.Drawing.Size(87, 21);
        this.checkFont.TabIndex = 5;
        this.checkFont.Text = "Font";
        // 
        // checkChar
        // 
        this.checkChar.Checked = true;
        this.checkChar.CheckState = System.Windows.Forms.CheckState.Checked;
        this.checkChar.Location = new System.Drawing.Point(142, 87);
        this.checkChar.Name = "checkChar";
        this.checkChar.Size = new System.Drawing.Size(87, 20);
        this.checkChar.TabIndex = 4;
        this.checkChar.Text = "Char";
        // 
        // checkSpace
        // 
        this.checkSpace.Checked = true;
        this.checkSpace.CheckState = System.Windows.Forms.CheckState.Checked;
        this.checkSpace.Location = new System.Drawing.Point(142, 65);
        this.checkSpace.Name = "checkSpace";
        this.checkSpace.Size = new System.Drawing.Size(87, 21);
        this.checkSpace.TabIndex = 3;
        this.checkSpace.Text = "Space";
        // 
        // checkEol
        // 
        this.checkEol.Checked = true;
        this.checkEol.CheckState = System.Windows.Forms.CheckState.Checked;
        this.checkEol.Location = new System.Drawing.Point(142, 43);
        this.checkEol.Name = "checkEol";
        this.checkEol.Size = new System.Drawing.Size(87, 21);
        this.checkEol.TabIndex = 2;
        this.checkEol.Text = "Eol";
        // 
        // checkBol
        // 
        this.checkBol.Checked = true;
        this.checkBol.CheckState = System.Windows.Forms.CheckState.Checked;
        this.checkBol.Location = new System.Drawing.Point(142, 22);
        this.checkBol.Name = "checkBol";
        this.checkBol.Size = new System.Drawing.Size(87, 20);
        this.checkBol.TabIndex = 1;
        this.checkBol.Text = "Bol";
        // 
        // comboFormat
        // 
        this.comboFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        this.comboFormat.Items.AddRange(new object[] {
            "Text",
            "RTF",
            "Binary",
            "Verbose"});
        this.comboFormat.Location = new System.Drawing.Point(12, 22);
        this.comboFormat.Name = "comboFormat";
        this.comboFormat.Size = new System.Drawing.Size(113, 21);
        this.comboFormat.TabIndex = 0;
        this.comboFormat.SelectedIndexChanged += new System.EventHandler(this.comboFormat_SelectedIndexChanged);
        // 
        // buttonCapture
        // 
        this.buttonCapture.Location = new System.Drawing.Point(333, 360);
        this.buttonCapture.Name = "buttonCapture";
        this.buttonCapture.Size = new System.Drawing.Size(79, 26);
        this.buttonCapture.TabIndex = 2;
        this.buttonCapture.Text = "Capture";
        this.buttonCapture.Click += new System.EventHandler(this.buttonCapture_Click);
        // 
        // buttonClose
        // 
        this.buttonClose.Location = new System.Drawing.Point(433, 360);
        this.buttonClose.Name = "buttonClose";
        this.buttonClose.Size = new System.Drawing.Size(79, 26);
        this.buttonClose.TabIndex = 3;
        this.buttonClose.Text = "Close";
        this.buttonClose.Click += new System.EventHandler(this.buttonClose_Click);
        // 
        // buttonBuildFontDatabase
        // 
        this.buttonBuildFontDatabase.Location = new System.Drawing.Point(37, 360);
        this.buttonBuildFontDatabase.Name = "buttonBuildFontDatabase";
        this.buttonBuildFontDatabase.Size = new System.Drawing.Size(217, 26);
        this.buttonBuildFontDatabase.TabIndex = 4;
        this.buttonBuildFontDatabase.Text = "Build Font Pattern Database...";
        this.buttonBuildFontDatabase.Click += new System.EventHandler(this.buttonBuildFontDatabase_Click);
        // 
        // FormTextractTest
        // 
        this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
        this.ClientSize = new System.Drawing.Size(584, 441);
        this.Controls.Add(this.buttonBuildFontDatabase);
        this.Controls.Add(this.buttonClose);
        this.Controls.Add(this.buttonCapture);
        this.Controls.Add(this.groupBox2);
        this.Controls.Add(this.groupBox1);
        this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
        this.Name = "FormTextractTest";
        this.Text = "Textract C# Sample";
        this.groupBox1.ResumeLayout(false);
        this.groupBox1.PerformLayout();
        ((System.ComponentModel.ISupportInitialize)(this.numericBottom)).EndInit();
        ((System.ComponentModel.ISupportInitialize)(this.numericRight)).EndInit();
        ((System.ComponentModel.ISupportInitialize)(this.numericTop)).EndInit();
        ((System.ComponentModel.ISupportInitialize)(this.numericLeft)).EndInit();
        this.groupBox2.ResumeLayout(false);
        this.groupBox4.ResumeLayout(false);
        this.groupBox4.PerformLayout();
        this.groupBox3.ResumeLayout(false);
        this.ResumeLayout(false);

    }

	#endregion

    /// <summary>
    /// OpenFileDialog needs a single-threaded apartment for its COM-based dialog.
    /// </summary>
    [STAThread]
    private static void Main() 
    {
        // Visual styles must be enabled before the first window is created, so this comes before
        // Run.
        Application.EnableVisualStyles();
        // Run blocks until the form closes, and the constructor's Init call runs before the
        // message loop starts.
        Application.Run(new FormTextractTest());
    }
    #region Windows Forms-based GUI event handlers
    /// <summary>
    /// Each of the seven change handlers below forwards to EnableControls.
    /// </summary>
    private void radioScreen_CheckedChanged(object sender, System.EventArgs e)
    {
        EnableControls();
    }
    private void radioBmpFile_CheckedChanged(object sender, System.EventArgs e)
    {
        EnableControls();
    }
    private void radioWindow_CheckedChanged(object sender, System.EventArgs e)
    {
        EnableControls();
    }
    /// <summary>
    /// Changing the format changes which flag check boxes apply.
    /// </summary>
    private void comboFormat_SelectedIndexChanged(object sender, System.EventArgs e)
    {
        EnableControls();
    }
    private void radioMemory_CheckedChanged(object sender, System.EventArgs e)
    {
        EnableControls();
    }
    private void radioDestFile_CheckedChanged(object sender, System.EventArgs e)
    {
        EnableControls();
    }
    /// <summary>
    /// Changing the window find mode switches between the handle box and the class and caption
    /// boxes.
    /// </summary>
    private void comboWnd_SelectedIndexChanged(object sender, System.EventArgs e)
    {
        EnableControls();
    }
    /// <summary>
    /// Close raises OnClosing, which calls Term.
    /// </summary>
    private void buttonClose_Click(object sender, System.EventArgs e)
    {
        Close();
    }
    private void buttonBmpFile_Click(object sender, System.EventArgs e)
    {
        OpenFileDialog dlgFile = new OpenFileDialog();
        // Only .bmp files are listed, though the library still checks the file content and reports
        // InvalidBmpFile through AErrorIf.
        dlgFile.Filter = "Bitmap files (*.bmp)|*.bmp";
        // A cancelled dialog leaves the current path unchanged.
        if (dlgFile.ShowDialog() == DialogResult.OK)
        {
            textBmpFile.Text = dlgFile.FileName;
        }
    }
    private void buttonDestFile_Click(object sender, System.EventArgs e)
    {
        // An open dialog is used to pick the output path, so no overwrite prompt is shown.
        OpenFileDialog dlgFile = new OpenFileDialog();
        dlgFile.Filter = "All files (*.*)|*.*";
        // A name that does not exist yet can be chosen, since the capture creates the output file.
        // Its folder must still exist.
        dlgFile.CheckFileExists = false;
        dlgFile.CheckPathExists = true;
        if (dlgFile.ShowDialog() == DialogResult.OK)
        {
            textDestFile.Text = dlgFile.FileName;
        }
    }
    private void buttonBuildFontDatabase_Click(object sender, System.EventArgs e)
    {
        // BuildWithDialog is called synchronously on the UI thread. The button is disabled for the
        // duration and enabled again whatever the result.
        buttonBuildFontDatabase.Enabled = false;
        // On failure AErrorIf shows the message before the button is enabled again.
        AErrorIf(NetTextract.BuildWithDialog());
        buttonBuildFontDatabase.Enabled = true;
    }
    private void buttonCapture_Click(object sender, System.EventArgs e)
    {
        // Both checks run before the button is disabled, so these early returns leave Capture
        // usable.
        if (radioDestFile.Checked && textDestFile.Text.Length == 0)
        {
            // An empty destination is caught here only when file output is chosen; with memory
            // output the box is ignored.
            MessageBox.Show("Please specify output file.", "Error",
                                MessageBoxButtons.OK, MessageBoxIcon.Error);
            textDestFile.Focus();
            return;
        }
        // The bitmap file is only checked for emptiness here; a missing or invalid file is
        // reported later by the library through AErrorIf.
        if (radioBmpFile.Checked && textBmpFile.Text.Length == 0)
        {
            MessageBox.Show("Please specify source bitmap file.", "Error",
                                MessageBoxButtons.OK, MessageBoxIcon.Error);
            textBmpFile.Focus();
            return;
        }

        // Capture stays disabled until the end of this method. The handle parse failure path turns
        // it back on itself before returning.
        buttonCapture.Enabled = false;
        // A fresh instance is used per capture: one SetSource call picks the source, then exactly
        // one Capture call reads it.
        NetTextract text = new NetTextract();

        // The source is picked in radio order: screen rectangle, then bitmap file, and otherwise
        // window.
        if (radioScreen.Checked)
        {
            // The numeric boxes run from 0 to 2000 in steps of 10, so these conversions cannot
            // overflow.
            int left = Convert.ToInt32(numericLeft.Value);
            // For example, Left 0, Top 0, Right 200, Bottom 100 becomes SetSourceRect(0, 0, 200,
            // 100).
            int top = Convert.ToInt32(numericTop.Value);
            int right = Convert.ToInt32(numericRight.Value);
            int bottom = Convert.ToInt32(numericBottom.Value);

            text.SetSourceRect(left, top, right, bottom);
        }
        else if (radioBmpFile.Checked)
        {
            // The path is passed exactly as typed.
            text.SetSourceBmpFile(textBmpFile.Text);
        }
        else
        {
            TestWndType wndType = (TestWndType)comboWnd.SelectedIndex;

            // Each case sets exactly one window source on the instance.
            switch (wndType)
            {
            case TestWndType.TestWndItem_Desktop:
                text.SetSourceDesktopWnd();
                break;
            case TestWndType.TestWndItem_Largest:
                text.SetSourceFindLargestWindow();
                break;
            case TestWndType.TestWndItem_FindByHandle:
                {
                    // With the default text "0x00000000", strHandle[1] is 'x', the prefix is cut
                    // to leave "00000000", and the parse gives 0.
                    string strHandle = textHandle.Text;
                    int nHandle;

                    try
                    {
                        // A handle typed without the "0x" prefix is read from the first character,
                        // since HexNumber parsing does not accept the prefix itself. An entry
                        // shorter than two characters throws here and lands in the catch below, as
                        // does "0x" with nothing after it.
                        if (strHandle[1] == 'x')
                        {
                            // Substring(2) drops the first two characters, which are assumed to be
                            // a prefix such as "0x".
                            strHandle = strHandle.Substring(2);
                        }
                        // Hex parsing fills all 32 bits, so "0x0001A2B4" gives 107188 and
                        // "FFFFFFFF" gives -1; the value is then widened to IntPtr.
                        nHandle = Int32.Parse(strHandle, System.Globalization.NumberStyles.HexNumber);
                    }
                    catch
                    {
                        MessageBox.Show("Please specify correct handle as hex number.", "Error",
                                            MessageBoxButtons.OK, MessageBoxIcon.Error);
                        buttonCapture.Enabled = true;
                        textHandle.Focus();
                        return;
                    }
                    // The parsed 32-bit value is converted to a native handle for the library.
                    text.SetSourceWnd((IntPtr)nHandle);
                }
                break;
            case TestWndType.TestWndItem_FindByTop:
                // Empty class or caption text is passed through as empty strings; what an empty
                // value matches is up to the library.
                text.SetSourceTopWnd(textClass.Text, textCaption.Text);
                break;
            case TestWndType.TestWndItem_FindByDeep:
                text.SetSourceDeepWnd(textClass.Text, textCaption.Text);
                break;
            // This case is reached only when the selected index matches no TestWndType member.
            default:
                MessageBox.Show("Please specify source window.", "Error",
                                    MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }
        }

        // For memory output the result comes back as a string or an item list and is written to a
        // temp file by DisplayResult. For file output the capture call writes strDestFile itself.
        if (radioMemory.Checked)
        {
            // The same index-to-enum cast as in EnableControls picks the capture method.
            TestFormat format = (TestFormat)comboFormat.SelectedIndex;

            switch (format)
            {
            case TestFormat.TestFormatItem_Text:
                {
                    string strRes = string.Empty;
                    // The capture fills strRes through ref, and the result is shown only when
                    // AErrorIf reports success.
                    if (AErrorIf(text.CaptureText(ref strRes)))
                    {
                        DisplayResult(strRes);
                    }
                }
                break;
            case TestFormat.TestFormatItem_RTF:
                {
                    string strRes = string.Empty;
                    if (AErrorIf(text.CaptureRtf(ref strRes)))
                    {
                        DisplayResult(strRes);
                    }
                }
                break;
            case TestFormat.TestFormatItem_Binary:
                {
                    // The list starts empty and is filled by CaptureBinary through ref;
                    // DisplayResult(ArrayList) then reads NetTextractItem entries from it.
                    ArrayList items = new ArrayList(0);
                    // The flags are read at capture time, so check box changes made after a
                    // capture apply to the next one.
                    NetTextractDestFormat destFormat = GetFormat();

                    if (AErrorIf(text.CaptureBinary(ref items, destFormat)))
                    {
                        DisplayResult(items);
                    }
                }
                break;
            case TestFormat.TestFormatItem_Verbose:
                {
                    string strRes = string.Empty;
                    NetTextractDestFormat destFormat = GetFormat();

                    if (AErrorIf(text.CaptureVerbose(ref strRes, destFormat)))
                    {
                        DisplayResult(strRes);
                    }
                }
                break;
            default:
                MessageBox.Show("Please specify format.", "Error",
                                    MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }
        }
        else
        {
            // In file mode the library writes the result itself, and the same path is then handed
            // to Notepad.
            string strDestFile = textDestFile.Text;

            // This switches on the raw index instead of the enum cast used above, which is
            // equivalent only while the enum values equal the item positions.
            switch (comboFormat.SelectedIndex)
            {
            case (int)TestFormat.TestFormatItem_Text:
                // Notepad is started only after a successful capture, so it never opens a file the
                // call failed to write.
                if (AErrorIf(text.CaptureTextToFile(strDestFile)))
                {
                    DisplayFileResult(strDestFile);
                }
                break;
            case (int)TestFormat.TestFormatItem_RTF:
                if (AErrorIf(text.CaptureRtfToFile(strDestFile)))
                {
                    DisplayFileResult(strDestFile);
                }
                break;
            case (int)TestFormat.TestFormatItem_Binary:
                {
                    // Binary and Verbose are the only formats that take the flag set, matching the
                    // check boxes EnableControls enables.
                    NetTextractDestFormat format = GetFormat();

                    if (AErrorIf(text.CaptureBinaryToFile(strDestFile, format)))
                    {
                        DisplayFileResult(strDestFile);
                    }
                }
                break;
            case (int)TestFormat.TestFormatItem_Verbose:
                {
                    NetTextractDestFormat format = GetFormat();

                    if (AErrorIf(text.CaptureVerboseToFile(strDestFile, format)))
                    {
                        DisplayFileResult(strDestFile);
                    }
                }
                break;
            default:
                // This case is reached only when the format index matches no TestFormat member.
                MessageBox.Show("Please specify format.", "Error",
                                    MessageBoxButtons.OK, MessageBoxIcon.Error);
                    return;
            }
        }

        // Capture is enabled again after both successful and failed capture calls, because
        // AErrorIf only shows the error and returns.
        buttonCapture.Enabled = true;
        buttonCapture.Focus();
    }
    #endregion

    #region Helper methods
    /// <summary>
    /// This returns true when the code is NetTextractSuccess_No, and otherwise shows a message box
    /// and returns false, so callers go on only when it is true.
    /// </summary>
    private static bool AErrorIf(NetTextractSuccess code)
    {
        // NetTextractSuccess_No is the success code, meaning no error.
        if (NetTextractSuccess.NetTextractSuccess_No == code)
        {
            return true;
        }

        // This text is kept for any code the switch below does not replace.
        string text = "<unknown>";

        switch (code)
        {
        case NetTextractSuccess.NetTextractSuccess_Canceled:
            text = "User rejected the operation";
            break;
        case NetTextractSuccess.NetTextractSuccess_ArgumentError:
            text = "Incorrect argument";
            break;
        case NetTextractSuccess.NetTextractSuccess_InvalidBmpFile:
            // The supported bit depths are listed in the message so the user can convert the
            // bitmap.
            text = "Incorrect BMP file\n" +
                   "Only 1, 4, 8, 16, 24, 32 bpp Windows BMP files are supported";
            break;
        case NetTextractSuccess.NetTextractSuccess_OutOfWindow:
            text = "Rectangle is out of window";
            break;
        case NetTextractSuccess.NetTextractSuccess_IniNotFound:
            // The file names shown in these messages come from the library, so they match the
            // files it actually looked for.
            text = String.Format ("File {0} not found", NetTextract.IniFileName());
            break;
        // The message points the user to the font database button, which calls BuildWithDialog.
        case NetTextractSuccess.NetTextractSuccess_BaseNotFound:
            text = String.Format (
                           "Font pattern base file {0} not found\n\n" +
                           "Click \"Build font pattern database...\" button for building it",
                           NetTextract.BaseFileName());
            break;
        case NetTextractSuccess.NetTextractSuccess_BitmapNotFound:
            text = String.Format ("Bitmap file {0} not found", NetTextract.BitmapFileName());
            break;
        case NetTextractSuccess.NetTextractSuccess_FakeResNotFound:
            text = String.Format ("File {0} not found", NetTextract.FakeResFileName());
            break;
        // Init and Term failures come from the constructor and OnClosing, so these messages can
        // appear at startup and at close.
        case NetTextractSuccess.NetTextractSuccess_InitError:
            text = "Initialization failed";
            break;
        case NetTextractSuccess.NetTextractSuccess_TermError:
            text = "Termination failed";
            break;
        // The four file error codes keep the "<unknown>" text, as does any code not listed here.
        case NetTextractSuccess.NetTextractSuccess_FileOpenError:
        case NetTextractSuccess.NetTextractSuccess_FileCreateError:
        case NetTextractSuccess.NetTextractSuccess_FileReadError:
        case NetTextractSuccess.NetTextractSuccess_FileWriteError:
            break;
        case NetTextractSuccess.NetTextractSuccess_InternalLogicError:
            text = "Internal error";
            break;
        }

        // Every failure, including user cancellation, shows a modal error box before the caller
        // continues.
        MessageBox.Show(text, "Error",
                        MessageBoxButtons.OK, MessageBoxIcon.Error);

        // False tells the caller to skip showing the result.
        return false;
    }
    /// <summary>
    /// The result is a bit set of NetTextractDestFormat flags built from the check boxes, and it
    /// goes unchanged to CaptureBinary, CaptureVerbose and their file variants.
    /// </summary>
    private NetTextractDestFormat GetFormat()
    {
        // The check boxes are OR-ed into one flag set. With none checked the result stays
        // NetTextractDestFormat_Nothing, and with only Bol and Eol checked it is BOL | EOL.
        NetTextractDestFormat format = NetTextractDestFormat.NetTextractDestFormat_Nothing;

        if (checkBol.Checked)
        {
            format |= NetTextractDestFormat.NetTextractDestFormat_BOL;
        }
        if (checkEol.Checked)
        {
            format |= NetTextractDestFormat.NetTextractDestFormat_EOL;
        }
        if (checkSpace.Checked)
        {
            format |= NetTextractDestFormat.NetTextractDestFormat_Space;
        }
        if (checkChar.Checked)
        {
            format |= NetTextractDestFormat.NetTextractDestFormat_Char;
        }
        if (checkBol.Checked)
        {
            format |= NetTextractDestFormat.NetTextractDestFormat_BOL;
        }
        // With all eight boxes checked, the result holds all eight flags.
        if (checkFont.Checked)
        {
            format |= NetTextractDestFormat.NetTextractDestFormat_Font;
        }
        if (checkCharHex.Checked)
        {
            format |= NetTextractDestFormat.NetTextractDestFormat_CharHex;
        }
        if (checkCharFont.Checked)
        {
            format |= NetTextractDestFormat.NetTextractDestFormat_CharFont;
        }
        if (checkCharColor.Checked)
        {
            format |= NetTextractDestFormat.NetTextractDestFormat_CharColor;
        }

        // The set is returned whether or not the boxes are enabled, so callers decide when it
        // applies.
        return format;
    }
    /// <summary>
    /// Text and RTF results in memory, and Verbose results in memory, all pass through this
    /// overload.
    /// </summary>
    private static void DisplayResult(string strRes)
    {
        // For an empty result only a warning is shown, and no file is written and no editor is
        // started.
        if (strRes.Length == 0)
        {
            MessageBox.Show("No text has been captured", "Info",
                                       MessageBoxButtons.OK, MessageBoxIcon.Warning);
            return;
        }

        // Every in-memory result goes to the same temp file, and FileMode.Create truncates it, so
        // each capture replaces the previous one.
        string strFilePath = System.IO.Path.GetTempPath() + "test.txt";
        // The temp file is created or emptied and opened for writing only.
        System.IO.FileStream file = new System.IO.FileStream(
                                        strFilePath, System.IO.FileMode.Create,
                                        System.IO.FileAccess.Write);

        // The text is written as UTF-8, so that no character loses its high bits.
        byte[] bytes = System.Text.Encoding.UTF8.GetBytes(strRes);
        // The whole UTF-8 byte array is written in one call, with no byte order mark added.
        file.Write(bytes, 0, bytes.Length);
        // The file is closed before Notepad is started, so the data is flushed before Notepad
        // reads it.
        file.Close();

        DisplayFileResult(strFilePath);
    }
    /// <summary>
    /// This turns the binary item list into plain text in the same temp file, one byte per
    /// character item and CR LF per line end.
    /// </summary>
    private static void DisplayResult(ArrayList items)
    {
        // As in the string overload, an empty list only shows a warning and writes no file.
        if (items.Count == 0)
        {
            MessageBox.Show("No text has been captured", "Info",
                                       MessageBoxButtons.OK, MessageBoxIcon.Warning);
            return;
        }

        // The file is the same one the string overload uses, so a binary result replaces an
        // earlier text result.
        string strFilePath = System.IO.Path.GetTempPath() + "test.txt";
        System.IO.FileStream file = new System.IO.FileStream(
                                        strFilePath, System.IO.FileMode.Create,
                                        System.IO.FileAccess.Write);

        for (int k = 0; k < items.Count; ++k)
        {
            // Each entry is cast to NetTextractItem, so the list must hold only items of that
            // type.
            NetTextractItem item = (NetTextractItem)items[k];

            // Only Char, BOL, Space and EOL items reach the file. Items of any other type are
            // passed over without writing anything.
            switch (item.Type)
            {
            case NetTextractItemType.itChar:
            case NetTextractItemType.NetTextractItemType_BOL:
            case NetTextractItemType.NetTextractItemType_Space:
                // A Char, BOL or Space item whose Ch is 0 adds nothing to the file.
                if (0 == item.Ch)
                {
                    break;
                }
                // The cast keeps only the low 8 bits of Ch, and unlike the string path no text
                // encoding is applied.
                file.WriteByte((byte)item.Ch);
                break;
            case NetTextractItemType.NetTextractItemType_EOL:
                // Each EOL item is written as CR LF, bytes 13 and 10.
                file.WriteByte(13);
                file.WriteByte(10);
                break;
            }
        }
        // Closing flushes the bytes before Notepad opens the file.
        file.Close();

        DisplayFileResult(strFilePath);
    }
    /// <summary>
    /// The same viewer serves both the temp file from memory captures and the destination file
    /// written by the library.
    /// </summary>
    private static void DisplayFileResult(string filePath)
    {
        // The path is quoted so that a temp or destination path containing spaces stays a single
        // argument.
        string cmdLine = string.Format("notepad.exe \"{0}\"", filePath);
        // The show flag 1 is SW_SHOWNORMAL. WinExec returns without waiting for Notepad, and its
        // return value is not checked.
        WinExec(cmdLine, 1);
    }
    #endregion
}
}
