' STAND-IN for the VB6 compatibility library: only the twips-to-pixels calls that VBTxtr makes.
Option Strict On

''' <summary>
''' Twips are 1/1440 inch; a pixel is as many twips as the screen's resolution makes it.
''' </summary>
Public Module VB6
    Private Function TwipsPerPixel(ByVal horizontal As Boolean) As Double
        Using screen As System.Drawing.Graphics = System.Drawing.Graphics.FromHwnd(IntPtr.Zero)
            Return 1440 / If(horizontal, screen.DpiX, screen.DpiY)
        End Using
    End Function

    Public Function TwipsToPixelsX(ByVal X As Double) As Double
        Return X / TwipsPerPixel(True)
    End Function

    Public Function TwipsToPixelsY(ByVal Y As Double) As Double
        Return Y / TwipsPerPixel(False)
    End Function
End Module
