Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports ZenviTor

''' <summary>
''' Drives frmVbTxtr through the FormDriver base, whose constructor gives each test a new form, a
''' folder of its own and a write.exe that records what it is shown. Buttons are clicked inside
''' Answer so that any message box is closed and its text returned, and Recognize reads back what
''' write.exe received. Most tests call Build first, because recognizing without the font pattern
''' base ends in the base-not-found error that ShowsItsMessages expects.
''' </summary>
Public Class FrmVbTxtrTests
    Inherits FormDriver

    <Fact>
    Public Sub StartsWithDefaultsAndEnablesFields()
        Assert.Equal("Desktop", Form.Combo1.Text)
        Assert.Equal("Text", Form.Combo2.Text)
        Assert.True(Form.Text_AX.Enabled)
        Assert.Equal(Drawing.SystemColors.Window, Form.Text_AX.BackColor)
        Assert.False(Form.Text_FileIn.Enabled)
        Assert.False(Form.Check_Bol.Enabled)
        Assert.False(Form.Text_FileOut.Enabled)
        ' Choosing a source option enables that source's fields and disables the others, so after
        ' Option2 the browse button works and the rectangle's AX field does not.
        Form.Option2.Checked = True
        Assert.True(Form.But_Browse.Enabled)
        Assert.False(Form.Text_AX.Enabled)
        Form.Option3.Checked = True
        Assert.True(Form.Combo1.Enabled)
        Assert.True(Form.Text_Handle.Enabled)
        Assert.False(Form.Text_FileIn.Enabled)
        ' The colour check is enabled for the entry at index 3 of Combo2 and disabled again for
        ' the entry at index 4.
        Form.Combo2.SelectedIndex = 3
        Assert.True(Form.Check_CharColor.Enabled)
        Form.Combo2.SelectedIndex = 4
        Assert.False(Form.Check_CharColor.Enabled)
        Form.Option5.Checked = True
        Assert.True(Form.Text_FileOut.Enabled)
    End Sub

    <Fact>
    Public Sub BuildsWithAndWithoutDialog()
        Build()
        Assert.True(File.Exists(NetTextract.BaseFileName()))
        ' The base file is deleted so that the dialog build is seen to write it again, rather than
        ' finding the file the first build left.
        File.Delete(NetTextract.BaseFileName())
        Assert.Empty(Answer(Sub() Form.But_BuildWithDialog.PerformClick()))
        Assert.True(File.Exists(NetTextract.BaseFileName()))
        Assert.False(Form.But_Msg.Visible)
    End Sub

    <Fact>
    Public Sub RecognizesRectangle()
        Build()
        Form.Text_BX.Text = "420"
        ' The expected lines come from screen.txt beside the test binaries, which the base
        ' constructor hands to the engine through TEXTRACT_SCREEN.
        Assert.Equal("Hello world" & vbCrLf & "Second line" & vbCrLf & "Edit {text}" & vbCrLf & vbCrLf, Recognize())
    End Sub

    <Fact>
    Public Sub RecognizesWindows()
        Build()
        Window("Desktop")
        Assert.StartsWith("My Computer" & vbCrLf, Recognize())
        Window("By handle")
        Form.Text_Handle.Text = "1A2C0"
        Assert.Equal("Edit {text}" & vbCrLf & vbCrLf, Recognize())
        Window("By handle with scrolling")
        Form.Text_Handle.Text = "2B000"
        Assert.StartsWith("Quarterly report", Recognize())
        Window("Top")
        Form.Text_Class.Text = "Notepad"
        Assert.StartsWith("Hello world", Recognize())
        Window("Deep")
        Form.Text_Class.Text = "Edit"
        Assert.Equal("Edit {text}" & vbCrLf & vbCrLf, Recognize())
    End Sub

    <Fact>
    Public Sub RecognizesEachFormatToMemoryAndFile()
        Build()
        Window("By handle")
        Form.Text_Handle.Text = "1A2C0"
        Form.Combo2.Text = "Rtf"
        Assert.StartsWith("{\rtf1", Recognize())
        Form.Combo2.Text = "Verbose"
        Form.Check_Char.Checked = True
        Form.Check_CharColor.Checked = True
        ' With both character checks on, the verbose output tags each character with its colour,
        ' as in E and d here.
        Assert.StartsWith("[E(#0000FF)][d(#0000FF)]", Recognize())

        Dim result As String = Path.Combine(Dir, "result")
        ' The result now goes to a file; Recognize still works because write.exe is handed that
        ' file.
        Form.Option5.Checked = True
        Form.Text_FileOut.Text = result
        Form.Check_Space.Checked = True
        Assert.StartsWith("[E(#0000FF)][d(#0000FF)][i(#0000FF)][t(#0000FF)].", Recognize())
        Form.Combo2.Text = "Text"
        ' Text written to the file ends in one line break, where the same window read into memory
        ' ended in two.
        Assert.Equal("Edit {text}" & vbCrLf, Recognize())
        Form.Combo2.Text = "Binary"
        ' Answer is used instead of Recognize, so nothing waits for write.exe; the file only has
        ' to reach a nonzero length that is a multiple of 40.
        Assert.Empty(Answer(Sub() Form.But_Recognize.PerformClick()))
        Assert.Equal(0, New FileInfo(result).Length Mod 40)
        Assert.True(New FileInfo(result).Length > 0)

        Form.Combo2.Text = "Bmp"
        Assert.Empty(Answer(Sub() Form.But_Recognize.PerformClick()))
        Dim shown As PictureBox = Application.OpenForms("frmResBmp").Controls.OfType(Of PictureBox)().Single()
        Dim first As Drawing.Image = shown.Image
        Assert.True(first.Width > 80)
        ' The second Bmp result replaces the picture box's image and disposes the first one, and
        ' System.Drawing throws ArgumentException when a disposed image's Width is read.
        Assert.Empty(Answer(Sub() Form.But_Recognize.PerformClick()))
        Assert.NotSame(first, shown.Image)
        Assert.Throws(Of ArgumentException)(Function() first.Width)
    End Sub

    <Fact>
    Public Sub BrowseShowsBitmapThatIsRecognized()
        Build()
        Dim bmp As String = Path.Combine(Dir, "a.bmp")
        Using image As New Drawing.Bitmap(40, 20)
            image.Save(bmp, Drawing.Imaging.ImageFormat.Bmp)
        End Using
        Form.Option2.Checked = True
        ' The path answers the first Browse; the empty line after it is what the second Browse
        ' reads.
        StandardInput(bmp & vbLf & vbLf)
        Assert.Empty(Answer(Sub() Form.But_Browse.PerformClick()))
        Assert.Equal(bmp, Form.Text_FileIn.Text)
        Dim source As Form = Application.OpenForms("frmSrcBmp")
        Assert.Equal("Source Bitmap file " & bmp, source.Text)
        ' The source form's picture box must follow the form's client size.
        source.ClientSize = New Drawing.Size(200, 100)
        Assert.Equal(source.ClientSize, source.Controls.OfType(Of PictureBox)().Single().Size)
        ' A new Bitmap(40, 20) is 32 bits per pixel by default, which the expected description
        ' repeats.
        Assert.Equal("Bitmap 40x20 32 bpp" & vbCrLf & vbCrLf, Recognize())

        ' Given an empty answer, Browse leaves the earlier file name in place.
        Assert.Empty(Answer(Sub() Form.But_Browse.PerformClick()))
        Assert.Equal(bmp, Form.Text_FileIn.Text)
        Dim typed As String = Path.Combine(Dir, "b.bmp")
        Using image As New Drawing.Bitmap(30, 10)
            image.Save(typed, Drawing.Imaging.ImageFormat.Bmp)
        End Using
        ' A name typed into the field is used just as a browsed one is.
        Form.Text_FileIn.Text = typed
        Assert.Equal("Bitmap 30x10 32 bpp" & vbCrLf & vbCrLf, Recognize())
    End Sub

    <Fact>
    Public Sub RecognizesLargestGivingForegroundBack()
        Build()
        ' Recognizing the largest window must give the foreground back to the window that held it
        ' before, here &H777.
        mdlTxtr.SetForegroundWindow(&H777)
        Window("Largest")
        Form.Text_Handle.Text = "1A2B4"
        Assert.StartsWith("Quarterly report", Recognize())
        Assert.Equal(&H777, mdlTxtr.GetForegroundWindow())
    End Sub

    <Fact>
    Public Sub ShowsItsMessages()
        Form.Text_AY.Text = "top"
        ' The non-numeric AY value is reported before any source is read.
        Assert.Equal({"Non-numeric value top"}, Answer(Sub() Form.But_Recognize.PerformClick()))
        Assert.False(Form.But_Msg.Visible)
        Form.Option2.Checked = True
        Assert.Equal({"Bitmap file name not specified"}, Answer(Sub() Form.But_Recognize.PerformClick()))
        Window("Desktop")
        Form.Option5.Checked = True
        Assert.Equal({"File name for result not specified"}, Answer(Sub() Form.But_Recognize.PerformClick()))
        Form.Option4.Checked = True
        Dim errors As List(Of String) = Answer(Sub() Form.But_Recognize.PerformClick())
        ' Before Build the engine reports the missing pattern base, with the code the form puts in
        ' front of the message.
        Assert.Equal({"Error# 995" & vbCrLf & "Font pattern base " & NetTextract.BaseFileName() & " not found: build it first"}, errors)
        Build()
        Form.Combo2.Text = "Bmp"
        ' Even after Build, a Bmp recognition here ends in a message that starts with "Error# ".
        Assert.StartsWith("Error# ", Answer(Sub() Form.But_Recognize.PerformClick()).Single())
    End Sub
End Class
