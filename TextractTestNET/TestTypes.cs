namespace TextractTestNET
{
    /// <summary>
    /// The window sources, valued as their positions in the window combo box.
    /// </summary>
    public enum TestWndType
    {
        TestWndItem_Desktop = 0,
        TestWndItem_Largest = 1,
        TestWndItem_FindByHandle = 2,
        TestWndItem_FindByTop = 3,
        TestWndItem_FindByDeep = 4,
    }

    /// <summary>
    /// The capture formats, valued as their positions in the format combo box.
    /// </summary>
    public enum TestFormat
    {
        TestFormatItem_Text = 0,
        TestFormatItem_RTF = 1,
        TestFormatItem_Binary = 2,
        TestFormatItem_Verbose = 3,
    }
}
