Option Strict Off
Option Explicit On
Imports System.IO

Imports TXTROCXLib
Friend Class frmVbTxtr
	Inherits System.Windows.Forms.Form
	'=========================================================================
	'VbTxtr.frm - Visual Basic Program file
	'=========================================================================


    Dim TxtrCtl1 As TXTROCXLib.TxtrCtl = New TXTROCXLib.TxtrCtlClass
    Private OwnError As Integer
    Private BitmapFileName As String
    Dim TmpFileName As String

	'VB doesn't accept GoTo linenumber for intercepting errors
	'so we're using GoTo Labels instead

	'=========================================================================
	' ShowWait, HideWait - display wait message in the middle of the window
	'         NOTE: With multithreading OCX you can not use wait
	'               message in the middle of the window like so we use
	'               the It in this sample only
	'=========================================================================
	Public Sub BeginWait()
        ' But_Msg sits inside Frame2, so it has to be raised above the sibling frames. Refresh
        ' paints it now, because the control calls that follow block the UI thread.
        But_Msg.BringToFront()
		But_Msg.Visible = True
		Me.Refresh()
	End Sub

	Public Sub EndWait()
		But_Msg.Visible = False
		Me.Refresh()
	End Sub

	'=========================================================================
	'Button commands
	'=========================================================================
	Private Sub But_Browse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles But_Browse.Click
		Dim OldImage As System.Drawing.Image
		On Error GoTo ErrHandler

		If ComDlg.VBGetOpenFileName(BitmapFileName, "", "Bitmap Files (*.bmp)|*.bmp|All (*.*)|*.*||", 1, "", "Open bitmap file", "bmp", -1, EOpenFile.OFN_EXPLORER Or EOpenFile.OFN_FILEMUSTEXIST) Then
			' The image is read from a copy in memory, so the bitmap file is not kept open; the
			' image it replaces is disposed.
			OldImage = frmSrcBmp.Picture1.Image
			frmSrcBmp.Picture1.Image = System.Drawing.Image.FromStream(New MemoryStream(File.ReadAllBytes(BitmapFileName)))
			If Not OldImage Is Nothing Then OldImage.Dispose()
			Text_FileIn.Text = BitmapFileName
			frmSrcBmp.Text = "Source Bitmap file " & BitmapFileName
			frmSrcBmp.Show()
		End If
		Exit Sub
ErrHandler:
        ShowError()
	End Sub

    Private Sub But_Build_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles But_Build.Click
        On Error GoTo ErrHandler

        BeginWait()

        ' Each operation is wrapped in its own Init and Term pair on the single control instance.
        TxtrCtl1.Init() '  Init User OCX

        'Build base with diaglog off
        TxtrCtl1.Build(0)
        TxtrCtl1.Term() ' Terminate User OCX

        EndWait()
        Exit Sub

ErrHandler:
        EndWait()
        ShowError()
        ' This test relies on ShowError having just set OwnError, so ShowError must run first.
        ' Only codes 406 and 411 skip Term; every other error, runtime errors included, still
        ' calls it.
        If (OwnError <> 406) And (OwnError <> 411) Then
            TxtrCtl1.Term()
        End If

    End Sub

    Private Sub But_BuildWithDialog_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles But_BuildWithDialog.Click
        On Error GoTo ErrHandler

        BeginWait()

        TxtrCtl1.Init() '  Init User OCX

        '  Build font base with dialog
        TxtrCtl1.Build(1)
        TxtrCtl1.Term() ' Terminate User OCX

        EndWait()
        Exit Sub

ErrHandler:
        EndWait()
        ShowError()
        If (OwnError <> 406) And (OwnError <> 411) Then
            TxtrCtl1.Term()
        End If
    End Sub

    Private Sub But_Exit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles But_Exit.Click
        End
    End Sub

    Private Sub But_Recognize_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles But_Recognize.Click

        If Option1.Checked Then
            Recognize("Rect")
        End If


        If Option2.Checked Then
            Recognize("Bitmap")
        End If

        If Option3.Checked Then
            Recognize(Combo1.Text)
        End If

    End Sub

    Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged
        ' Indexes 2 and 3 are Verbose and Binary. They must stay the same as the test in Recognize
        ' that decides whether to send the flags.
        If Combo2.SelectedIndex = 2 Or Combo2.SelectedIndex = 3 Then
            Check_Bol.Enabled = True
            Check_Eol.Enabled = True
            Check_Space.Enabled = True
            Check_Char.Enabled = True
            Check_Font.Enabled = True
            Check_CharHex.Enabled = True
            Check_CharFont.Enabled = True
            Check_CharColor.Enabled = True
        Else
            Check_Bol.Enabled = False
            Check_Eol.Enabled = False
            Check_Space.Enabled = False
            Check_Char.Enabled = False
            Check_Font.Enabled = False
            Check_CharHex.Enabled = False
            Check_CharFont.Enabled = False
            Check_CharColor.Enabled = False

        End If

    End Sub
    '=========================================================================
    ' Form load
    '=========================================================================
    Private Sub frmVbTxtr_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        'Default Source is a desktop window
        Combo1.SelectedIndex = 0
        'Default Output format is text
        Combo2.SelectedIndex = 0

        'Specify the tmp file name
        TmpFileName = Path.GetTempPath & "VBTxtr.tmp"
    End Sub

    '=========================================================================
    'Own errors --
    '   we use error # >  &H800400FF for our own errors,
    '           which are raised by Textract OCX
    '   we use error # <  &H80040100 for OLE errors,
    '           which are raised by Visual Basic interpreter
    '=========================================================================
    Private Sub ShowError()
        ' Err.Number is shifted by &H80040100 so that control errors come out as small numbers.
        ' For example &H80040296 gives 406. An ordinary runtime error such as 53 gives 2147221301,
        ' which falls outside the range below and is reported as a Visual Basic error.
        OwnError = Err.Number - &H80040100

        If OwnError > &H0 And OwnError < &HFFFF Then
            'OwnError
            MsgBox("Error# " & OwnError & vbCrLf & Err.Description, MsgBoxStyle.Exclamation, "Textract OCX error")
        Else
            'VB error
            MsgBox("Error# " & Err.Number & vbCrLf & Err.Description, MsgBoxStyle.Exclamation, "Visual Basic error")
        End If
    End Sub

    '=========================================================================
    ' GetTextType - get output format
    '=========================================================================
    Private Function GetTextType() As Integer
        ' With no item selected, the result stays at 0 (Text). Form load selects index 0.
        If Combo2.SelectedIndex = 0 Then GetTextType = dfText
        If Combo2.SelectedIndex = 1 Then GetTextType = dfRtf
        If Combo2.SelectedIndex = 2 Then GetTextType = dfVerbose
        If Combo2.SelectedIndex = 3 Then GetTextType = dfBinary
        If Combo2.SelectedIndex = 4 Then GetTextType = dfBmp
    End Function

    '=========================================================================
    ' GetRcgnParam- we read from window or memory, not from a file
    '=========================================================================
    Private Function GetRcgnParams() As Integer
        Dim flags As Integer
        flags = 0 '  Initialize your flags to 0 first
        ' Each check box adds one bit, from dfBol (bit 8) to dfCharFont (bit 14). For example, Bol
        ' plus Space gives 256 Or 1024 = 1280.
        If Check_Bol.CheckState = System.Windows.Forms.CheckState.Checked Then flags = flags Or dfBol '  Search for a BOL
        If Check_Eol.CheckState = System.Windows.Forms.CheckState.Checked Then flags = flags Or dfEol '  Search for a EOL
        If Check_Space.CheckState = System.Windows.Forms.CheckState.Checked Then flags = flags Or dfSpace '  Search for a SPACE
        If Check_Char.CheckState = System.Windows.Forms.CheckState.Checked Then flags = flags Or dfChar '  Search for a CHAR
        If Check_Font.CheckState = System.Windows.Forms.CheckState.Checked Then flags = flags Or dfFont '  Search for a Font
        If Check_CharHex.CheckState = System.Windows.Forms.CheckState.Checked Then flags = flags Or dfCharHex '  Search for a Pattern
        If Check_CharFont.CheckState = System.Windows.Forms.CheckState.Checked Then flags = flags Or dfCharFont
        ' dfCharColor is the Short -32768, &HFFFF8000 in a 32-bit Integer. This sets bit 15 and
        ' every bit above it, so the combined flags value becomes negative.
        If Check_CharColor.CheckState = System.Windows.Forms.CheckState.Checked Then flags = flags Or dfCharColor
        GetRcgnParams = flags
    End Function

    '=========================================================================
    ' GetInt, GetHex - extract numbers from our edit fields
    '=========================================================================
    Private Function GetInt(ByVal s As String, ByRef L As Integer) As Boolean
        ' True means failure here. Callers stop when this returns True.
        If Not IsNumeric(s) Then
            MsgBox("Non-numeric value " & s, MsgBoxStyle.Exclamation)
            GetInt = True
            Exit Function
        End If

        ' CInt rounds fractions to the nearest even number, so "2.5" gives 2. A value that does
        ' not fit in an Integer raises an error, which Recognize's handler catches.
        L = CInt(s)
        GetInt = False
    End Function

    Private Function GetHex(ByVal s As String, ByRef L As Integer) As Boolean
        ' Val stops at the first character that is not a hex digit, so "1A2B" gives 6699, and
        ' empty or non-hex text gives 0. This function always returns False, so the caller's check
        ' never exits.
        L = CInt(Val("&H" & s))
        GetHex = False
    End Function

    '=========================================================================
    ' Recognize - recognize from the following sources:
    '             Rect, Bitmap, Dektop, Largest, By handle,
    '             By handle with scrolling, Top, Deep
    '=========================================================================

    Private Sub Recognize(ByRef Source As String)
        '=========================================================================
        Dim AX, AY, BX, BY As Integer
        Dim cmd As String
        Dim rc As Integer
        Dim OldHWnd As Integer
        Dim L As Integer
        Dim OldImage As System.Drawing.Image

        On Error GoTo ErrHandler

        ' These checks run before BeginWait and Init, so leaving early has nothing to undo.
        If Option2.Checked And Text_FileIn.Text = "" Then
            MsgBox("Bitmap file name not specified", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If Option5.Checked And Text_FileOut.Text = "" Then
            MsgBox("File name for result not specified", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        On Error GoTo ErrHandler

        BeginWait()

        TxtrCtl1.Init() '  Init User OCX

        If Option5.Checked Then
            ' A non-empty Dest sends the result to that file. An empty Dest leaves it in
            ' TxtrCtl1.Text, which is read below.
            TxtrCtl1.Dest = Text_FileOut.Text
        Else
            TxtrCtl1.Dest = ""
        End If

        TxtrCtl1.TextType = GetTextType()

        ' Flags are sent only for Verbose and Binary. A check box keeps its checked state while
        ' disabled, so without this guard an old choice would leak into the other formats.
        If Combo2.SelectedIndex = 2 Or Combo2.SelectedIndex = 3 Then
            TxtrCtl1.Flags = GetRcgnParams()
        Else
            TxtrCtl1.Flags = 0
        End If



        ' Window sources arrive as Combo1's item text, so each Case string must match an item
        ' exactly. A source that matches no Case reads nothing, but the output step below still
        ' runs.
        Select Case Source

            Case "Deep"
                TxtrCtl1.ReadDeepWindow(Text_Class.Text, Text_Caption.Text)

            Case "Top"
                TxtrCtl1.ReadTopWindow(Text_Class.Text, Text_Caption.Text)

            Case "By handle"
                If GetHex(Text_Handle.Text, L) Then
                    Exit Sub
                End If
                TxtrCtl1.ReadWindow(L)


            Case "By handle with scrolling"
                If GetHex(Text_Handle.Text, L) Then
                    Exit Sub
                End If

                TxtrCtl1.Scrolling = True
                TxtrCtl1.ReadWindow(L)

            Case "Largest"
                If GetHex(Text_Handle.Text, L) Then
                    Exit Sub
                End If
                ' The current foreground window is saved, window L is brought forward for the
                ' read, and the saved window is restored afterwards. If ReadLargestWindow raises,
                ' control jumps to the handler and the restore never runs.
                OldHWnd = mdlTxtr.GetForegroundWindow()
                mdlTxtr.SetForegroundWindow(L)
                TxtrCtl1.ReadLargestWindow()
                mdlTxtr.SetForegroundWindow(OldHWnd)

            Case "Desktop"
                TxtrCtl1.ReadDesktopWindow()

            Case "Bitmap"
                ' Browse puts its file into Text_FileIn, where a path may also be typed.
                TxtrCtl1.ReadFile(Text_FileIn.Text)

            Case "Rect"
                'we use rectangle from the text fields
                If GetInt(Text_AX.Text, AX) Then
                    GoTo Done
                End If

                If GetInt(Text_AY.Text, AY) Then
                    GoTo Done
                End If

                If GetInt(Text_BX.Text, BX) Then
                    GoTo Done
                End If

                If GetInt(Text_BY.Text, BY) Then
                    GoTo Done
                End If

                ' With the defaults the call is ReadScreen(0, 0, 400, 200).
                TxtrCtl1.ReadScreen(AX, AY, BX, BY)

        End Select

        '=========================================================================
        Select Case Combo2.SelectedIndex

            ' Text, Rtf and Verbose open in write.exe. Binary (3) shows nothing. For Bmp with
            ' Memory chosen, Dest is "", so reading it raises and the handler reports the error.
            Case 0, 1, 2
                '=========================================================================
                If Option4.Checked Then
                    'result in a memory
                    'Save result to temporary file
                    FileOpen(1, TmpFileName, OpenMode.Output, OpenAccess.Write)
                    ' PrintLine adds a line break, and output mode overwrites the earlier temp file.
                    PrintLine(1, TxtrCtl1.Text)
                    FileClose(1)
                    ' The quotes keep a path containing spaces as a single argument.
                    cmd = "write.exe """ & TmpFileName & """"
                Else
                    'result in a file
                    cmd = "write.exe """ & TxtrCtl1.Dest & """"
                End If

                ' Shell returns 0 when no process starts. A missing program raises error 53
                ' instead, which the handler handles.
                rc = Shell(cmd, AppWinStyle.NormalFocus)
                If rc = 0 Then
                    MsgBox("Cannot run the WordPad application for showing result")
                End If


                '=========================================================================
            Case 4
                '=========================================================================
                'Output format is bmp
                'Show result bitmap
                ' The image is read from a copy in memory, so the result file stays free for the
                ' next recognition; the image it replaces is disposed.
                OldImage = frmResBmp.Picture2.Image
                frmResBmp.Picture2.Image = System.Drawing.Image.FromStream(New MemoryStream(File.ReadAllBytes(TxtrCtl1.Dest)))
                If Not OldImage Is Nothing Then OldImage.Dispose()
                frmResBmp.Show()
        End Select

Done:
        TxtrCtl1.Term() ' Terminate User OCX

        EndWait()
        Exit Sub

        '
        ' Error routine
        '
ErrHandler:
        EndWait()
        'special case for WordPad
        If Err.Number = 53 Then
            ' The description must be replaced before ShowError runs, because ShowError displays
            ' it. Error 53 falls outside the control's range, so Term is still called.
            Err.Description = "The WordPad application does not found at your system." & vbCrLf & "Results of recognition in a RTF format cannot be shown."
        End If
        ShowError()
        If (OwnError <> 406) And (OwnError <> 411) Then
            ' NOTE: If any error occurs in TextractOCX OCX control
            '       the first error is returned by the component and
            '       all subsequent errors are ignored.
            '       But the component does not terminate automatically.
            '       So you must call Term method to terminate correctly
            '       when an error occurs;
            ' other error
            TxtrCtl1.Term()
        End If
    End Sub


    '=========================================================================
    'Rectangle frame code - enable or disable it
    '=========================================================================
    Private Sub Text_Rect_Set(ByRef IsEnabled As Boolean, ByRef Color As Integer)
        '=========================================================================
        Text_AX.Enabled = IsEnabled
        Text_AX.BackColor = FromOle(Color)

        Text_AY.Enabled = IsEnabled
        Text_AY.BackColor = FromOle(Color)

        Text_BX.Enabled = IsEnabled
        Text_BX.BackColor = FromOle(Color)

        Text_BY.Enabled = IsEnabled
        Text_BY.BackColor = FromOle(Color)
    End Sub

    '=========================================================================
    'Window frame commands - enable or disable it
    '=========================================================================

    Private Sub Text_Wnd_Set(ByRef IsEnabled As Boolean, ByRef Color As Integer)
        '=========================================================================
        Text_Handle.Enabled = IsEnabled
        Text_Handle.BackColor = FromOle(Color)

        Text_Caption.Enabled = IsEnabled
        Text_Caption.BackColor = FromOle(Color)

        Text_Class.Enabled = IsEnabled
        Text_Class.BackColor = FromOle(Color)
    End Sub

    Private Sub Option1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option1.CheckedChanged
        ' This event fires both when the option is checked and when it is unchecked. Only the
        ' newly checked option applies its layout. Late binding on eventSender works because
        ' Option Strict is Off.
        If eventSender.Checked Then
            ' Values with the high bit set are OLE system-color indexes, which FromOle maps to the
            ' current system colors. &H80000005 is the window background.
            Text_Rect_Set(True, &H80000005)
            Text_FileIn.Enabled = False
            Text_FileIn.BackColor = FromOle(&H8000000B)
            But_Browse.Enabled = False
            Combo1.Enabled = False
            Combo1.BackColor = FromOle(&H8000000B)

            Text_Wnd_Set(False, &H8000000B)
        End If
    End Sub

    Private Sub Option2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option2.CheckedChanged
        If eventSender.Checked Then
            Text_FileIn.Enabled = True
            Text_FileIn.BackColor = FromOle(&H80000005)

            Text_Rect_Set(False, &H8000000B)
            But_Browse.Enabled = True
            Combo1.Enabled = False
            Combo1.BackColor = FromOle(&H8000000B)

            Text_Wnd_Set(False, &H8000000B)
        End If
    End Sub


    Private Sub Option3_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option3.CheckedChanged
        If eventSender.Checked Then
            Combo1.Enabled = True
            Combo1.BackColor = FromOle(&H80000005)

            Text_Wnd_Set(True, &H80000005)
            Text_FileIn.Enabled = False
            Text_FileIn.BackColor = FromOle(&H8000000B)

            Text_Rect_Set(False, &H8000000B)
            But_Browse.Enabled = False
        End If
    End Sub

    '=========================================================================
    ' Memory and file command buttons - enable or disable Dest control
    '=========================================================================
    Private Sub Option4_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option4.CheckedChanged
        If eventSender.Checked Then
            Text_FileOut.Enabled = False
            Text_FileOut.BackColor = FromOle(&H8000000B)
        End If
    End Sub

    Private Sub Option5_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option5.CheckedChanged
        If eventSender.Checked Then
            Text_FileOut.Enabled = True
            Text_FileOut.BackColor = FromOle(&H80000005)
        End If
    End Sub

    ''' <summary>
    ''' The COM control and the file dialogs need a single-threaded apartment.
    ''' </summary>
    <STAThread()> Public Shared Sub Main()
        System.Windows.Forms.Application.EnableVisualStyles()
        System.Windows.Forms.Application.Run(New frmVbTxtr())

    End Sub


End Class
