using System;
using System.Runtime.InteropServices;

namespace ZenviTor
{
    /// <summary>
    /// The engine's capture source record. The engine fills it for the desktop, largest, top,
    /// deep and bitmap sources; a null Hwnd with no bitmap and no desktop means the rectangle.
    /// </summary>
    [StructLayout(LayoutKind.Sequential)]
    public unsafe struct TextractSource
    {
        public void* Hwnd;
        public int ScrollableHwnd;
        public bool DataFromDesktopWindow;
        public int MinLeft;
        public int Top;
        public int Right;
        public int Bottom;
        public bool ScrollableShortMode;
        public sbyte* BmpFile;
        public TextractSource* Next;
    }

    /// <summary>
    /// One recognized item as the engine lays it out in a binary capture.
    /// </summary>
    [StructLayout(LayoutKind.Sequential)]
    public unsafe struct TextractItem
    {
        public byte Type;
        public short OffsetX;
        public short OffsetY;
        public UInt16 FontIndex;
        public fixed sbyte FontName[17]; /* PACKED ARRAY [1..17] OF CHAR */
        public sbyte Ch;
        public UInt32 Color;
        public byte Pitch;
        public Int16 Spacing;
        public int IsExactSpacing;
    }

    /// <summary>
    /// The native engine's calls. Each int answer is one of the NetTextractSuccess codes.
    /// </summary>
    internal static unsafe class Textract5c
    {
        private const string Engine = "Textract5c";

        [DllImport(Engine)] public static extern int TextractInit();
        [DllImport(Engine)] public static extern int TextractTerm();
        [DllImport(Engine)] public static extern int TextractBuild();
        [DllImport(Engine)] public static extern int TextractBuildWithDialog();
        [DllImport(Engine)] public static extern int TextractSourceDesktopWnd(TextractSource* src);
        [DllImport(Engine)] public static extern int TextractSourceLargestWnd(TextractSource* src);
        [DllImport(Engine)] public static extern int TextractSourceTopWnd(TextractSource* src, string className, string caption);
        [DllImport(Engine)] public static extern int TextractSourceDeepWnd(TextractSource* src, string className, string caption);
        [DllImport(Engine)] public static extern int TextractSourceBmpFile(TextractSource* src, string fileName);
        [DllImport(Engine)] public static extern sbyte* TextractIniFileName();
        [DllImport(Engine)] public static extern sbyte* TextractBaseFileName();
        [DllImport(Engine)] public static extern sbyte* TextractBitmapFileName();
        [DllImport(Engine)] public static extern sbyte* TextractFakeResFileName();

        /// <summary>
        /// Captures in format (a dump format with the dest format flags) into destFile, or, when
        /// it is null, into result, which TextractFree releases.
        /// </summary>
        [DllImport(Engine)] public static extern int TextractCapture(TextractSource* src, int format, string destFile, out IntPtr result, out int length);
        [DllImport(Engine)] public static extern void TextractFree(IntPtr result);
    }
}
