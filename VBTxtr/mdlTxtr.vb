Option Strict Off
Option Explicit On
Module mdlTxtr

    '*------------------------------------------------------------------------------------*
    '* mdlTxtr  Textractor Module.  Contains enums and utility functions
    '*          Various enumerated objects (constant definitions).
    '*------------------------------------------------------------------------------------*

    '*------------------------------------------------------------------------------------*
    '* Constant Definitions
    '*------------------------------------------------------------------------------------*

    '* Error and status codes
    Public Const tsOK As Short = 0
    ''' <summary>
    ''' All failure codes are negative, running from -1000 to -986, and none equals tsOK (0).
    ''' </summary>
    Public Const tsReject As Short = -1000
    Public Const tsBadArgs As Short = -999
    Public Const tsBadBitmap As Short = -998
    Public Const tsOutOfWindow As Short = -997
    Public Const tsIniNotFound As Short = -996
    Public Const tsBaseNotFound As Short = -995
    Public Const tsBitmapNotFound As Short = -994
    Public Const tsFakeResNotFound As Short = -993
    Public Const tsInitFailed As Short = -992
    Public Const tsTermFailed As Short = -991
    Public Const tsFormat As Short = -990
    Public Const tsNoAccess As Short = -989
    Public Const tsDouble As Short = -988
    Public Const tsTooMany As Short = -987
    Public Const tsCrash As Short = -986

    '* Dump formats
    Public Const dfText As Short = &H0S       'Linear text only
    Public Const dfRtf As Short = &H1S        'RTF for active character set
    Public Const dfVerbose As Short = &H2S    'Formatted text with char info
    Public Const dfBinary As Short = &H3S     'Textractor.dat format
    Public Const dfBmp As Short = &H4S        'Textractor bitmap with formatting info

    '* Dump enhancements
    Public Const dfBol As Short = &H100S      'Add beginning of line markers
    Public Const dfEol As Short = &H200S      'Add end of line markers text only for now
    Public Const dfSpace As Short = &H400S    'Substitute dots (.) for spaces as word separators
    Public Const dfChar As Short = &H800S     'Delimit char boundaries
    Public Const dfFont As Short = &H1000S    'Delimit font boundaries
    Public Const dfCharHex As Short = &H2000S 'Dump hex value of each character
    Public Const dfCharFont As Short = &H4000S 'Dump face name of font
    ''' <summary>
    ''' &amp;H8000S is the sign bit of a Short, so this flag reads as -32768; combined with Or it
    ''' still sets only that one bit.
    ''' </summary>
    Public Const dfCharColor As Short = &H8000S 'Dump color of character font

    '*------------------------------------------------------------------------------------*
    '* Declares
    '*------------------------------------------------------------------------------------*
    Public Declare Function GetForegroundWindow Lib "user32" () As Integer
    ''' <summary>
    ''' SetForegroundWindow returns zero when Windows does not bring the window forward, so only a
    ''' nonzero result shows it worked.
    ''' </summary>
    Public Declare Function SetForegroundWindow Lib "user32" (ByVal Hwnd As Integer) As Integer

    '*------------------------------------------------------------------------------------*
    '* FromOle - an OLE colour as Windows reads it. Mono's ColorTranslator.FromOle reads a
    '*           system colour (&H800000xx) as a plain RGB value, near black.
    '*------------------------------------------------------------------------------------*
    Public Function FromOle(ByVal OleColor As Integer) As System.Drawing.Color
        Select Case OleColor
            Case &H80000005
                Return System.Drawing.SystemColors.Window
            Case &H8000000B
                Return System.Drawing.SystemColors.InactiveBorder
            Case Else
                Return System.Drawing.ColorTranslator.FromOle(OleColor)
        End Select
    End Function

End Module
