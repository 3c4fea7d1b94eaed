/*
 * Exercises the capture form through its controls: tests build the font pattern base with its
 * button, choose a source and format, press Capture and read the result back from the file the
 * notepad.exe script on PATH copied. Answer collects every message box raised meanwhile, so a
 * capture meant to succeed is asserted to raise none. Window kinds and formats are chosen by combo
 * index, taken from the test enums.
 */
using System;
using System.IO;
using System.Windows.Forms;
using TextractTestNET;
using Xunit;
using ZenviTor;

namespace Forms.Tests
{
    public class TextractTestTests : FormDriver
    {
        public TextractTestTests()
        {
            Form = new FormTextractTest();
            Form.Show();
        }

        /// <summary>
        /// Asserting no message box first matters: a failed capture hands nothing to notepad.exe,
        /// and Shown would wait out its tries and then fail to read the file.
        /// </summary>
        private string Capture()
        {
            Assert.Empty(Answer(() => Click("buttonCapture")));
            return Shown();
        }

        private void Build()
        {
            Assert.Empty(Answer(() => Click("buttonBuildFontDatabase")));
        }

        private void Window(TestWndType type)
        {
            Get<RadioButton>("radioWindow").Checked = true;
            Get<ComboBox>("comboWnd").SelectedIndex = (int)type;
        }

        [Fact]
        public void StartsAndCloses()
        {
            // A fresh form starts on the Desktop window kind and the Text format.
            Assert.Equal("Desktop", Get<ComboBox>("comboWnd").Text);
            Assert.Equal("Text", Get<ComboBox>("comboFormat").Text);
            Click("buttonClose");
            Assert.True(Form.IsDisposed);
        }

        [Fact]
        public void BuildsFontPatternDatabase()
        {
            Build();
            // Building writes the base to the engine's base file name inside this test's folder,
            // and the button is left enabled afterwards.
            Assert.True(File.Exists(NetTextract.BaseFileName()));
            Assert.True(Get<Button>("buttonBuildFontDatabase").Enabled);
        }

        [Fact]
        public void CapturesScreenRectangle()
        {
            Build();
            // Only right and bottom are set here; the expected three lines are the ones the engine
            // tests get from the rectangle 0, 0, 420, 200.
            Get<NumericUpDown>("numericRight").Value = 420;
            Get<NumericUpDown>("numericBottom").Value = 200;
            Assert.Equal("Hello world\r\nSecond line\r\nEdit {text}\r\n", Capture());
        }

        [Fact]
        public void CapturesBitmapFilePickedWithItsButton()
        {
            Build();
            string bmp = Path.Combine(Dir, "a.bmp");
            // The saved bitmap holds no text; the capture answers with its width, height and bit
            // depth.
            new System.Drawing.Bitmap(40, 20).Save(bmp, System.Drawing.Imaging.ImageFormat.Bmp);
            Get<RadioButton>("radioBmpFile").Checked = true;
            Answer(() => Click("buttonBmpFile"), bmp);
            Assert.Equal(bmp, Get<TextBox>("textBmpFile").Text);
            Assert.Equal("Bitmap 40x20 32 bpp\r\n", Capture());
        }

        [Fact]
        public void CapturesEachWindowKind()
        {
            Build();
            Window(TestWndType.TestWndItem_Desktop);
            // Desktop and Top answers are checked only at their start, as they carry more lines
            // than the one window asserted.
            Assert.StartsWith("My Computer\r\n", Capture());
            Window(TestWndType.TestWndItem_Largest);
            Assert.Equal("Quarterly report\r\nSales rose 5%\r\n", Capture());
            Window(TestWndType.TestWndItem_FindByHandle);
            // The handle is typed with a 0x prefix; it names the window whose capture is the
            // single Edit line.
            Get<TextBox>("textHandle").Text = "0x0001A2C0";
            Assert.Equal("Edit {text}\r\n", Capture());
            Window(TestWndType.TestWndItem_FindByTop);
            Get<TextBox>("textClass").Text = "Notepad";
            Assert.StartsWith("Hello world\r\n", Capture());
            Window(TestWndType.TestWndItem_FindByDeep);
            Get<TextBox>("textClass").Text = "Edit";
            Assert.Equal("Edit {text}\r\n", Capture());
        }

        [Fact]
        public void CapturesEachFormatToMemoryAndFile()
        {
            Build();
            Window(TestWndType.TestWndItem_FindByHandle);
            Get<TextBox>("textHandle").Text = "0x0001A2C0";
            ComboBox format = Get<ComboBox>("comboFormat");
            format.SelectedIndex = (int)TestFormat.TestFormatItem_RTF;
            // The handle source stays set while only the format combo changes; binary captured to
            // memory comes back as the same plain line Text gives.
            Assert.StartsWith("{\\rtf1", Capture());
            format.SelectedIndex = (int)TestFormat.TestFormatItem_Verbose;
            Assert.StartsWith("{Courier New}<BOL>[E(45)(Courier New)(#0000FF)]", Capture());
            format.SelectedIndex = (int)TestFormat.TestFormatItem_Binary;
            Assert.Equal("Edit {text}\r\n", Capture());

            string file = Path.Combine(Dir, "out.txt");
            Get<RadioButton>("radioDestFile").Checked = true;
            Answer(() => Click("buttonDestFile"), file);
            Assert.Equal(file, Get<TextBox>("textDestFile").Text);
            // Capture is the left argument and runs first, so the file is read only after
            // notepad.exe was handed the result, and the two must match.
            Assert.Equal(Capture(), File.ReadAllText(file));
            format.SelectedIndex = (int)TestFormat.TestFormatItem_Text;
            Assert.Equal("Edit {text}\r\n", Capture());
            format.SelectedIndex = (int)TestFormat.TestFormatItem_RTF;
            Assert.EndsWith("\\par\r\n}", Capture());
            format.SelectedIndex = (int)TestFormat.TestFormatItem_Verbose;
            Get<CheckBox>("checkCharColor").Checked = false;
            // Clearing the color check drops the (#0000FF) part from each character entry.
            Assert.Contains("[E(45)(Courier New)]", Capture());
        }

        [Fact]
        public void EachChoiceEnablesItsFields()
        {
            // On a fresh form the screen rectangle, Text format and memory destination are chosen,
            // so only the rectangle fields of these are enabled.
            Assert.True(Get<NumericUpDown>("numericLeft").Enabled);
            Assert.False(Get<TextBox>("textBmpFile").Enabled);
            Assert.False(Get<CheckBox>("checkBol").Enabled);
            Assert.False(Get<TextBox>("textDestFile").Enabled);
            Get<RadioButton>("radioBmpFile").Checked = true;
            Assert.False(Get<NumericUpDown>("numericLeft").Enabled);
            Assert.True(Get<Button>("buttonBmpFile").Enabled);
            // Each window kind enables just the fields it reads: the handle box for FindByHandle,
            // the class box for Deep.
            Window(TestWndType.TestWndItem_FindByHandle);
            Assert.True(Get<TextBox>("textHandle").Enabled);
            Assert.False(Get<TextBox>("textCaption").Enabled);
            Window(TestWndType.TestWndItem_FindByDeep);
            Assert.False(Get<TextBox>("textHandle").Enabled);
            Assert.True(Get<TextBox>("textClass").Enabled);
            Get<ComboBox>("comboFormat").SelectedIndex = (int)TestFormat.TestFormatItem_Verbose;
            Assert.True(Get<CheckBox>("checkCharColor").Enabled);
            Get<RadioButton>("radioDestFile").Checked = true;
            Assert.True(Get<Button>("buttonDestFile").Enabled);
        }

        [Fact]
        public void ShowsItsMessages()
        {
            Get<RadioButton>("radioDestFile").Checked = true;
            // Each step below leaves the earlier choices valid, so the next complaint is the one
            // that surfaces.
            Assert.Equal(new[] { "Please specify output file." }, Answer(() => Click("buttonCapture")));
            // Memory is chosen again first so the empty destination file no longer stops the
            // capture.
            Get<RadioButton>("radioMemory").Checked = true;
            Get<RadioButton>("radioBmpFile").Checked = true;
            Assert.Equal(new[] { "Please specify source bitmap file." }, Answer(() => Click("buttonCapture")));
            Window(TestWndType.TestWndItem_FindByHandle);
            Get<TextBox>("textHandle").Text = "0xZZ";
            Assert.Equal(new[] { "Please specify correct handle as hex number." }, Answer(() => Click("buttonCapture")));
            Get<TextBox>("textHandle").Text = "1234";
            // With a handle the form accepts but no base built yet, the message opens with the
            // base file's path.
            Assert.StartsWith("Font pattern base file " + NetTextract.BaseFileName(), Answer(() => Click("buttonCapture"))[0]);
            Build();
            // Once the base exists, the handle 1234 matches no window and the engine's argument
            // error is shown as this text.
            Assert.Equal(new[] { "Incorrect argument" }, Answer(() => Click("buttonCapture")));
            Get<RadioButton>("radioScreen").Checked = true;
            Get<NumericUpDown>("numericRight").Value = 2000;
            Assert.Equal(new[] { "Rectangle is out of window" }, Answer(() => Click("buttonCapture")));
            // The capture button is usable again after a failed capture.
            Assert.True(Get<Button>("buttonCapture").Enabled);
        }
    }
}
