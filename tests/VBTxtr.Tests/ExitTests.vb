Imports System.IO
Imports Xunit

''' <summary>
''' Exit ends the whole process, so it is pressed in a program of its own, through xdotool.
''' </summary>
Public Class ExitTests
    Private Shared Function Run(ByVal program As String, ByVal arguments As String) As Process
        Return Process.Start(New ProcessStartInfo(program, arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True})
    End Function

    <Fact>
    Public Sub ExitEndsTheProgram()
        Using running As Process = Run("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "VBTxtr.exe") & """")
            Dim search As Process = Run("xdotool", "search --sync --name ""VB.NET Textract Sample""")
            Dim window As String = search.StandardOutput.ReadLine()
            ' But_Exit lies at 344, 24 in the window, 73 by 25; the window may not take clicks yet.
            For i As Integer = 1 To 20
                Run("xdotool", "mousemove --window " & window & " 380 30 click 1").WaitForExit()
                If running.WaitForExit(1000) Then Exit For
            Next
            Assert.True(running.HasExited)
            Assert.Equal(0, running.ExitCode)
        End Using
    End Sub
End Class
