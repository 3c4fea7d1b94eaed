/*
 * Tests the NetTextract wrapper against the engine library, each test in a fresh folder that
 * TEXTRACT_DIR points the engine at, with TEXTRACT_SCREEN naming the sample screen every expected
 * string comes from. The base class calls Init in its constructor and Term in Dispose, so each
 * test runs inside one Init and Term pair. Both variables are process-wide, which is why the
 * assembly turns off parallel test runs.
 */
using System;
using System.Collections;
using System.IO;
using Xunit;
using ZenviTor;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace ZenviTor.Tests
{
    /// <summary>
    /// Each test points the engine stand-in at a folder of its own and at the sample screen.
    /// </summary>
    public abstract class EngineFolder : IDisposable
    {
        /// <summary>
        /// A new GUID per test instance keeps each test's base and ini files apart from any other
        /// test's.
        /// </summary>
        protected readonly string dir = Path.Combine(Path.GetTempPath(), "zenvitor-" + Guid.NewGuid().ToString("N"));

        protected EngineFolder()
        {
            Directory.CreateDirectory(dir);
            // Both variables are set before Init, so the engine's file names resolve inside this
            // folder.
            Environment.SetEnvironmentVariable("TEXTRACT_DIR", dir);
            Environment.SetEnvironmentVariable("TEXTRACT_SCREEN", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "screen.txt"));
            Assert.Equal(NetTextractSuccess.tsOK, NetTextract.Init());
        }

        public void Dispose()
        {
            // Term comes first so the engine is shut down before its folder is removed.
            NetTextract.Term();
            Directory.Delete(dir, true);
        }
    }

    public class EngineTests : EngineFolder
    {
        /// <summary>
        /// Captures as text, asserts the expected code, and returns whatever text came back so
        /// callers can check it when the capture succeeds.
        /// </summary>
        private static string Text(NetTextract source, NetTextractSuccess expected = NetTextractSuccess.tsOK)
        {
            string text = string.Empty;
            Assert.Equal(expected, source.CaptureText(ref text));
            return text;
        }

        [Fact]
        public void InitTermAndFileNames()
        {
            // Term and Init can be repeated on top of the constructor's Init; the engine file
            // names then all sit in the test folder, except the bitmap name, which only has to be
            // an absolute path.
            Assert.Equal(NetTextractSuccess.tsOK, NetTextract.Term());
            Assert.Equal(NetTextractSuccess.tsOK, NetTextract.Init());
            Assert.Equal(Path.Combine(dir, "Textract.ini"), NetTextract.IniFileName());
            Assert.Equal(Path.Combine(dir, "Textract.fpb"), NetTextract.BaseFileName());
            Assert.Equal(Path.Combine(dir, "Textract.res"), NetTextract.FakeResFileName());
            Assert.StartsWith("/", NetTextract.BitmapFileName());
        }

        [Fact]
        public void CaptureBeforeBuildAnswersBaseNotFound()
        {
            NetTextract text = new NetTextract();
            text.SetSourceDesktopWnd();
            // The fresh folder has no base yet, so even a desktop capture fails with BaseNotFound.
            Text(text, NetTextractSuccess.NetTextractSuccess_BaseNotFound);

            Assert.Equal(NetTextractSuccess.tsOK, NetTextract.BuildWithDialog());
            Assert.Contains("Courier New", File.ReadAllText(NetTextract.BaseFileName()));
            // Deleting the base made by BuildWithDialog shows that Build writes it again; the same
            // source object then captures once the base exists.
            File.Delete(NetTextract.BaseFileName());
            Assert.Equal(NetTextractSuccess.tsOK, NetTextract.Build());
            Assert.StartsWith("My Computer", Text(text));
        }

        [Fact]
        public void WindowSources()
        {
            NetTextract.Build();
            NetTextract desktop = new NetTextract();
            desktop.SetSourceDesktopWnd();
            // The desktop capture yields all seven lines of the sample screen.
            Assert.Equal("My Computer\r\nRecycle Bin\r\nHello world\r\nSecond line\r\nEdit {text}\r\nQuarterly report\r\nSales rose 5%\r\n", Text(desktop));

            NetTextract largest = new NetTextract();
            largest.SetSourceFindLargestWindow();
            Assert.Equal("Quarterly report\r\nSales rose 5%\r\n", Text(largest));

            NetTextract byHandle = new NetTextract();
            // A window's capture takes in its child windows too, so this handle also returns the
            // Edit child's line.
            byHandle.SetSourceWnd((IntPtr)0x1A2B4);
            Assert.Equal("Hello world\r\nSecond line\r\nEdit {text}\r\n", Text(byHandle));

            NetTextract scroll = new NetTextract();
            scroll.SetSourceScrollWnd((IntPtr)0x1A2C0);
            Assert.Equal("Edit {text}\r\n", Text(scroll));

            NetTextract top = new NetTextract();
            // An empty class matches on the caption alone.
            top.SetSourceTopWnd("", "Report - WordPad");
            Assert.Equal("Quarterly report\r\nSales rose 5%\r\n", Text(top));

            // Edit is a child window: Top looks at top-level windows only, Deep at all of them.
            NetTextract topChild = new NetTextract();
            topChild.SetSourceTopWnd("Edit", "");
            Text(topChild, NetTextractSuccess.NetTextractSuccess_ArgumentError);
            NetTextract deep = new NetTextract();
            deep.SetSourceDeepWnd("Edit", "");
            Assert.Equal("Edit {text}\r\n", Text(deep));

            NetTextract missing = new NetTextract();
            missing.SetSourceWnd((IntPtr)0x1234);
            // A handle with no window behind it answers ArgumentError as well.
            Text(missing, NetTextractSuccess.NetTextractSuccess_ArgumentError);
        }

        [Fact]
        public void RectangleSource()
        {
            NetTextract.Build();
            NetTextract rect = new NetTextract();
            rect.SetSourceRect(0, 0, 420, 200);
            Assert.Equal("Hello world\r\nSecond line\r\nEdit {text}\r\n", Text(rect));

            NetTextract offScreen = new NetTextract();
            offScreen.SetSourceRect(500, 500, 2000, 900);
            // A rectangle reaching past the screen answers OutOfWindow.
            Text(offScreen, NetTextractSuccess.NetTextractSuccess_OutOfWindow);
        }

        [Fact]
        public void BitmapSource()
        {
            NetTextract.Build();
            string bmp = Path.Combine(dir, "a.bmp");
            // A bare 54-byte BMP header, 14 bytes of file header and 40 of info header: offset 18
            // holds the width 64, 22 the height 32 and 28 the bit count 24, which the capture
            // echoes back.
            byte[] header = new byte[54];
            header[0] = (byte)'B'; header[1] = (byte)'M';
            header[18] = 64; header[22] = 32; header[28] = 24;
            File.WriteAllBytes(bmp, header);
            NetTextract good = new NetTextract();
            good.SetSourceBmpFile(bmp);
            Assert.Equal("Bitmap 64x32 24 bpp\r\n", Text(good));

            // A bit count of 12 is refused as InvalidBmpFile; the same source object rereads the
            // rewritten file on this capture.
            header[28] = 12;
            File.WriteAllBytes(bmp, header);
            Text(good, NetTextractSuccess.NetTextractSuccess_InvalidBmpFile);

            NetTextract missing = new NetTextract();
            missing.SetSourceBmpFile(Path.Combine(dir, "none.bmp"));
            Text(missing, NetTextractSuccess.NetTextractSuccess_BitmapNotFound);
            // BitmapFileName reports the bitmap path just handed to the engine, even when that
            // file was missing.
            Assert.Equal(Path.Combine(dir, "none.bmp"), NetTextract.BitmapFileName());
        }

        [Fact]
        public unsafe void FormatsToMemoryAndFile()
        {
            NetTextract.Build();
            NetTextract text = new NetTextract();
            text.SetSourceWnd((IntPtr)0x1A2C0);

            string rtf = string.Empty;
            Assert.Equal(NetTextractSuccess.tsOK, text.CaptureRtf(ref rtf));
            Assert.StartsWith("{\\rtf1", rtf);
            Assert.Contains("{\\f0 Courier New;}", rtf);
            Assert.Contains("\\red0\\green0\\blue255;", rtf);
            // RTF escapes the braces of {text}, and the font and color tables carry Courier New
            // and pure blue.
            Assert.Contains("Edit \\{text\\}\\par", rtf);

            string verbose = string.Empty;
            NetTextractDestFormat flags = NetTextractDestFormat.NetTextractDestFormat_BOL | NetTextractDestFormat.NetTextractDestFormat_EOL
                | NetTextractDestFormat.NetTextractDestFormat_Space | NetTextractDestFormat.NetTextractDestFormat_Font;
            Assert.Equal(NetTextractSuccess.tsOK, text.CaptureVerbose(ref verbose, flags));
            // With BOL, EOL, Space and Font, the font name leads, markers wrap the line and the
            // space shows as a dot.
            Assert.Equal("{Courier New}<BOL>Edit.{text}<EOL>\r\n", verbose);
            Assert.Equal(NetTextractSuccess.tsOK, text.CaptureVerbose(ref verbose, NetTextractDestFormat.NetTextractDestFormat_Char
                | NetTextractDestFormat.NetTextractDestFormat_CharHex | NetTextractDestFormat.NetTextractDestFormat_CharFont
                | NetTextractDestFormat.NetTextractDestFormat_CharColor));
            // Char with CharHex, CharFont and CharColor gives one bracketed entry per character: E
            // is 0x45 and d is 0x64 in hex, each followed by its font and color.
            Assert.StartsWith("[E(45)(Courier New)(#0000FF)][d(64)", verbose);

            ArrayList items = new ArrayList();
            Assert.Equal(NetTextractSuccess.tsOK, text.CaptureBinary(ref items, flags));
            // The 14 items are the font, BOL, the four letters of Edit, the space, the six
            // characters of {text} and EOL, which fixes the indexes below: 2 is E, 6 the space and
            // 13 EOL.
            Assert.Equal(14, items.Count);
            NetTextractItem first = (NetTextractItem)items[0], e = (NetTextractItem)items[2];
            Assert.Equal(NetTextractItemType.itFont, first.Type);
            Assert.Equal(NetTextractItemType.NetTextractItemType_BOL, ((NetTextractItem)items[1]).Type);
            Assert.Equal((sbyte)'E', e.Ch);
            Assert.Equal("Courier New", e.FontName);
            Assert.Equal(12, e.OffsetX);
            Assert.Equal(40, e.OffsetY);
            // The binary color of this character reads 0xFF, the same one the verbose capture
            // shows as #0000FF.
            Assert.Equal(0xFFu, e.Color);
            Assert.Equal(NetTextractItemType.NetTextractItemType_Space, ((NetTextractItem)items[6]).Type);
            Assert.Equal(NetTextractItemType.NetTextractItemType_EOL, ((NetTextractItem)items[13]).Type);

            string file = Path.Combine(dir, "out");
            // Each to-file capture writes the same content its in-memory form returned.
            Assert.Equal(NetTextractSuccess.tsOK, text.CaptureTextToFile(file));
            Assert.Equal("Edit {text}\r\n", File.ReadAllText(file));
            Assert.Equal(NetTextractSuccess.tsOK, text.CaptureRtfToFile(file));
            Assert.Equal(rtf, File.ReadAllText(file));
            Assert.Equal(NetTextractSuccess.tsOK, text.CaptureVerboseToFile(file, flags));
            Assert.Equal("{Courier New}<BOL>Edit.{text}<EOL>\r\n", File.ReadAllText(file));
            Assert.Equal(NetTextractSuccess.tsOK, text.CaptureBinaryToFile(file, flags));
            // The binary file is the raw item records end to end, 14 of them at the struct's
            // unmanaged size, which needs sizeof and so the unsafe method.
            Assert.Equal(14 * sizeof(TextractItem), new FileInfo(file).Length);

            // A destination inside a missing directory answers FileCreateError.
            Assert.Equal(NetTextractSuccess.NetTextractSuccess_FileCreateError, text.CaptureTextToFile(Path.Combine(dir, "no", "out")));
        }
    }
}
