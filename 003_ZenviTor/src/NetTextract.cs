using System;
using System.Runtime.InteropServices;

namespace ZenviTor
{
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
    }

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
    }

    public enum NetTextractItemType
    {
        itChar = 0,
        itSpace = 1,
        itLineStart = 2,
        itLineTerm = 3,
        itFont = 4,
    }

    /// <summary>
    /// Wraps one native source record and the static engine calls; Init should come before Build
    /// and Term after the last use.
    /// </summary>
    public class NetTextract
    {
        private unsafe TextractSource* src;

        /// <summary>
        /// Allocates the source record in unmanaged memory, which is never freed here and is not
        /// zeroed by AllocHGlobal, hence the explicit field resets.
        /// </summary>
        public unsafe NetTextract()
        {
            /* Allocate Source of SHORT mode size. */
            TextractSource* t = (TextractSource*)Marshal.AllocHGlobal(32 + 1).ToPointer();

            // When allocation yields null, src stays null and every SetSource call will then
            // dereference null.
            if (t != null)
            {
                t->Hwnd = 0;
                t->ScrollableHwnd = 0;
                t->DataFromDesktopWindow = false;
                t->MinLeft = 0;
                t->Top = 0;
                t->Right = 0;
                t->Bottom = 0;
                // Short mode stays off until SetSourceScrollWnd turns it on.
                t->ScrollableShortMode = false; //Supress long mode 

                src = (TextractSource*)t;
                // The record is a single source with no chained successor.
                src->Next = null;
            }
            else
            {
                src = null;
            }
        }

        public unsafe void SetSourceWnd([In][MarshalAs(UnmanagedType.SysInt)] IntPtr hwnd)
        {
            src->Hwnd = hwnd.ToPointer();
        }

        /// <summary>
        /// Sets the same Hwnd field as SetSourceWnd and also switches on short mode, which later
        /// SetSourceWnd calls do not undo.
        /// </summary>
        public unsafe void SetSourceScrollWnd([In][MarshalAs(UnmanagedType.SysInt)] IntPtr hwnd)
        {
            src->Hwnd = hwnd.ToPointer();
            src->ScrollableShortMode = true;
        }

        /// <summary>
        /// Stores the bounds unchanged; no check that left is below right or top below bottom.
        /// </summary>
        public unsafe void SetSourceRect(int left, int top, int right, int bottom)
        {
            src->MinLeft = left;
            src->Top = top;
            src->Right = right;
            src->Bottom = bottom;
        }

        public unsafe void SetSourceDesktopWnd()
        {
            Textract5c.TextractSourceDesktopWnd(src);
        }

        public unsafe void SetSourceFindLargestWindow()
        {
            Textract5c.TextractSourceLargestWnd(src);
        }

        /// <summary>
        /// Casts the native code straight to the enum, so a code with no matching name still passes
        /// through as a number.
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
        /// Each name is copied from a native character pointer into a new managed string.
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
