/*
 * Wraps a native text-capture engine behind a managed class whose instances each own one unmanaged
 * source record. The constructor allocates that record and fills in its fields; the SetSource
 * methods then change it, either directly or by passing it to native helpers. The capture methods
 * hand it to TextractCapture with a format code. String captures decode the returned buffer and
 * free it with TextractFree, binary captures copy each record into a NetTextractItem, and file
 * captures leave the writing to the engine. Static members call engine-wide functions that take no
 * source record.
 */
using System;
using System.Collections;
using System.Runtime.InteropServices;

namespace ZenviTor
{
    /// <summary>
    /// Error codes are negative, from -986 down to -1004, and success is zero. Each
    /// NetTextractSuccess_ alias has the same value as its ts name, so either spelling compares
    /// equal. Raw engine ints are cast to this enum, so an unlisted code becomes an unnamed value.
    /// </summary>
    public enum NetTextractSuccess
    {
        // first some error codes 
        tsCrash = -986,	/* tsCrash is to symbolize a crash internal to Textract. Code will conspicuously return this value to signal to the caller that an error occured. Also, it is the LOWEST ERROR CODE (-986) */
        tsTooMany = -987,	/* tsTooMany = -987; */
        tsDouble = -988,	/* tsDouble = -988; */
        tsNoAccess = -989,	/* tsNoAccess = -989; */
        tsFormat = -990,	/* tsFormat = -990; */
        tsTermFailed = -991,	/* tsTermFailed = -991; */
        tsInitFailed = -992,	/* tsInitFailed = -992; */
        tsFakeResNotFound = -993,	/* tsFakeResNotFound = -993; */
        tsBitmapNotFound = -994,	/* tsBitmapNotFound = -994; */
        tsBaseNotFound = -995,	/* tsBaseNotFound = -995; */
        tsIniNotFound = -996,	/* tsIniNotFound = -996; */
        tsOutOfWindow = -997,	/* tsOutOfWindow = -997; */
        tsBadBitmap = -998,	/* tsBadBitmap = -998; */
        tsBadArgs = -999,	/* tsBadArgs = -999; */
        tsReject = -1000,	/* tsReject = -1000; */
        // then some good ones
        tsOK = 0,	/* tsOK = 0; */

        /// <summary>
        /// Despite its name, this alias equals tsOK (zero), the one code the capture methods treat
        /// as success.
        /// </summary>
        NetTextractSuccess_No = tsOK,
        NetTextractSuccess_Canceled = tsReject,
        NetTextractSuccess_ArgumentError = tsBadArgs,
        NetTextractSuccess_InvalidBmpFile = tsBadBitmap,
        NetTextractSuccess_OutOfWindow = tsOutOfWindow,
        NetTextractSuccess_IniNotFound = tsIniNotFound,
        NetTextractSuccess_BaseNotFound = tsBaseNotFound,
        NetTextractSuccess_BitmapNotFound = tsBitmapNotFound,
        NetTextractSuccess_FakeResNotFound = tsFakeResNotFound,
        NetTextractSuccess_InitError = tsInitFailed,
        NetTextractSuccess_TermError = tsTermFailed,
        NetTextractSuccess_InternalLogicError = tsCrash,
        // A file that can't be opened, created, read or written.
        NetTextractSuccess_FileOpenError = -1001,
        NetTextractSuccess_FileCreateError = -1002,
        NetTextractSuccess_FileReadError = -1003,
        NetTextractSuccess_FileWriteError = -1004,
    }

    /// <summary>
    /// Single-bit flags from 0x0100 to 0x8000, so they never overlap the dump formats 0 to 3 they
    /// are OR-ed with. For example, verbose with dfChar and dfEol gives 2 | 0x0800 | 0x0200 =
    /// 0x0A02.
    /// </summary>
    public enum NetTextractDestFormat
    {
        dfCharColor = 0x8000, /* $8000; */
        dfCharFont = 0x4000, /* $4000; */
        dfCharHex = 0x2000, /* $2000; */
        dfFont = 0x1000, /* $1000; */
        dfChar = 0x0800, /* $0800; */
        dfSpace = 0x0400, /* $0400; */ /* Handle spaces as individual items. */
        dfEol = 0x0200, /* $0200; */ /* Handle Eol as individual item. */
        dfBol = 0x0100, /* $0100; */ /* Handle Bol as individual item. if Eol is handled individually. */

        NetTextractDestFormat_Nothing = 0,
        NetTextractDestFormat_BOL = dfBol,
        NetTextractDestFormat_EOL = dfEol,
        NetTextractDestFormat_Space = dfSpace,
        NetTextractDestFormat_Char = dfChar,
        NetTextractDestFormat_Font = dfFont,
        NetTextractDestFormat_CharHex = dfCharHex,
        NetTextractDestFormat_CharFont = dfCharFont,
        NetTextractDestFormat_CharColor = dfCharColor,
    }

    /// <summary>
    /// These values mirror the native item's Type field, which NetTextractItem casts directly;
    /// itChar and itFont have no alias.
    /// </summary>
    public enum NetTextractItemType
    {
        itChar = 0,
        itSpace = 1,
        itLineStart = 2,
        itLineTerm = 3,
        itFont = 4,

        NetTextractItemType_BOL = itLineStart,
        NetTextractItemType_Space = itSpace,
        NetTextractItemType_EOL = itLineTerm,
    }

    public class NetTextract
    {
        /// <summary>
        /// Each setter writes into this record and each capture passes it to the engine.
        /// </summary>
        private unsafe TextractSource* src;

        /// <summary>
        /// AllocHGlobal returns memory that is not initialised, so each field is set by hand before
        /// any engine call reads it.
        /// </summary>
        public unsafe NetTextract()
        {
            /* Allocate one Source record. */
            TextractSource* t = (TextractSource*)Marshal.AllocHGlobal(sizeof(TextractSource)).ToPointer();

            if (t != null)
            {
                t->Hwnd = null;
                t->ScrollableHwnd = 0;
                t->DataFromDesktopWindow = false;
                t->MinLeft = 0;
                t->Top = 0;
                t->Right = 0;
                t->Bottom = 0;
                // Long mode stays in effect unless SetSourceScrollWnd turns short mode on.
                t->ScrollableShortMode = false; //Supress long mode 
                t->BmpFile = null;

                src = t;
                // Next is cleared so the record does not chain to another one.
                src->Next = null;
            }
            else
            {
                src = null;
            }
        }

        /// <summary>
        /// Only the handle changes; the rectangle and ScrollableShortMode keep their earlier
        /// values.
        /// </summary>
        public unsafe void SetSourceWnd([In][MarshalAs(UnmanagedType.SysInt)] IntPtr hwnd)
        {
            src->Hwnd = hwnd.ToPointer();
        }

        /// <summary>
        /// This writes Hwnd, not ScrollableHwnd; it differs from SetSourceWnd only by turning on
        /// short mode.
        /// </summary>
        public unsafe void SetSourceScrollWnd([In][MarshalAs(UnmanagedType.SysInt)] IntPtr hwnd)
        {
            src->Hwnd = hwnd.ToPointer();
            src->ScrollableShortMode = true;
        }

        /// <summary>
        /// The values are stored as given, with no check that left is less than right or top less
        /// than bottom.
        /// </summary>
        public unsafe void SetSourceRect(int left, int top, int right, int bottom)
        {
            src->MinLeft = left;
            src->Top = top;
            src->Right = right;
            src->Bottom = bottom;
        }

        /// <summary>
        /// These native helpers fill the record themselves, so a later SetSourceRect or
        /// SetSourceWnd call can overwrite what they set.
        /// </summary>
        public unsafe void SetSourceDesktopWnd()
        {
            Textract5c.TextractSourceDesktopWnd(src);
        }

        public unsafe void SetSourceFindLargestWindow()
        {
            Textract5c.TextractSourceLargestWnd(src);
        }

        public unsafe void SetSourceBmpFile(string file)
        {
            Textract5c.TextractSourceBmpFile(src, file);
        }

        public unsafe void SetSourceTopWnd(string className, string caption)
        {
            Textract5c.TextractSourceTopWnd(src, className, caption);
        }

        public unsafe void SetSourceDeepWnd(string className, string caption)
        {
            Textract5c.TextractSourceDeepWnd(src, className, caption);
        }

        /* The engine's dump formats; the NetTextractDestFormat flags are OR-ed into them. */
        private const int dfText = 0, dfRtf = 1, dfVerbose = 2, dfBinary = 3;

        public NetTextractSuccess CaptureText(ref string text)
        {
            return CaptureString(dfText, ref text);
        }

        public NetTextractSuccess CaptureRtf(ref string text)
        {
            return CaptureString(dfRtf, ref text);
        }

        /// <summary>
        /// With NetTextractDestFormat_Char, the engine receives 2 | 0x0800 = 0x0802.
        /// </summary>
        public NetTextractSuccess CaptureVerbose(ref string text, NetTextractDestFormat format)
        {
            return CaptureString(dfVerbose | (int)format, ref text);
        }

        /// <summary>
        /// Each native item is copied into a NetTextractItem, in the engine's order.
        /// </summary>
        public unsafe NetTextractSuccess CaptureBinary(ref ArrayList items, NetTextractDestFormat format)
        {
            IntPtr result;
            int length;
            // A null file name makes the engine return the result in memory; length is a count of
            // bytes, not of items.
            int code = Textract5c.TextractCapture(src, dfBinary | (int)format, null, out result, out length);

            // The caller's list is replaced only on success; on any other code it is left
            // untouched.
            if (code == 0)
            {
                items = new ArrayList();
                TextractItem* item = (TextractItem*)result.ToPointer();
                // Dividing the byte length by the record size gives the item count. If a record
                // were 24 bytes, 120 bytes would yield 5 items, and any partial trailing record
                // would be dropped.
                for (int i = 0; i < length / sizeof(TextractItem); i++)
                {
                    items.Add(new NetTextractItem(item + i));
                }
                // Freeing the buffer here is possible because each NetTextractItem has already
                // copied its fields out of it.
                Textract5c.TextractFree(result);
            }
            return (NetTextractSuccess)code;
        }

        public NetTextractSuccess CaptureTextToFile(string file)
        {
            return CaptureFile(dfText, file);
        }

        public NetTextractSuccess CaptureRtfToFile(string file)
        {
            return CaptureFile(dfRtf, file);
        }

        public NetTextractSuccess CaptureVerboseToFile(string file, NetTextractDestFormat format)
        {
            return CaptureFile(dfVerbose | (int)format, file);
        }

        /// <summary>
        /// The file holds the engine's item records one after another.
        /// </summary>
        public NetTextractSuccess CaptureBinaryToFile(string file, NetTextractDestFormat format)
        {
            return CaptureFile(dfBinary | (int)format, file);
        }

        /// <summary>
        /// On success, PtrToStringAnsi reads exactly length bytes from the buffer, and the buffer
        /// is freed afterwards. On failure, text keeps its previous value.
        /// </summary>
        private unsafe NetTextractSuccess CaptureString(int format, ref string text)
        {
            IntPtr result;
            int length;
            int code = Textract5c.TextractCapture(src, format, null, out result, out length);

            if (code == 0)
            {
                text = Marshal.PtrToStringAnsi(result, length);
                Textract5c.TextractFree(result);
            }
            return (NetTextractSuccess)code;
        }

        /// <summary>
        /// Because a file name is passed, the engine writes the output itself, and the returned
        /// pointer and length are ignored.
        /// </summary>
        private unsafe NetTextractSuccess CaptureFile(int format, string file)
        {
            IntPtr result;
            int length;
            return (NetTextractSuccess)Textract5c.TextractCapture(src, format, file, out result, out length);
        }

        /// <summary>
        /// Static calls like this one act on the whole engine and need no NetTextract instance.
        /// </summary>
        public static NetTextractSuccess Init()
        {
            return (NetTextractSuccess)Textract5c.TextractInit();
        }

        public static NetTextractSuccess Term()
        {
            return (NetTextractSuccess)Textract5c.TextractTerm();
        }

        public static NetTextractSuccess Build()
        {
            return (NetTextractSuccess)Textract5c.TextractBuild();
        }

        public static NetTextractSuccess BuildWithDialog()
        {
            return (NetTextractSuccess)Textract5c.TextractBuildWithDialog();
        }

        /// <summary>
        /// The engine's null-terminated name is copied into a managed string.
        /// </summary>
        public static unsafe string IniFileName()
        {
            return new string(Textract5c.TextractIniFileName());
        }

        public static unsafe string BaseFileName()
        {
            return new string(Textract5c.TextractBaseFileName());
        }

        public static unsafe string BitmapFileName()
        {
            return new string(Textract5c.TextractBitmapFileName());
        }

        public static unsafe string FakeResFileName()
        {
            return new string(Textract5c.TextractFakeResFileName());
        }
    }
}
