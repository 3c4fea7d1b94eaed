Imports System.IO
Imports Xunit

''' <summary>
''' Exit ends the whole process, so it is pressed in a program of its own, through xdotool.
''' </summary>
Public Class ExitTests
    Private Shared Function Run(ByVal program As String, ByVal arguments As String) As Process
        Return Process.Start(New ProcessStartInfo(program, arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True})
    End Function

    Private Shared Function Windows() As String()
        Return Run("xdotool", "search --onlyvisible --name ""VB.NET Textract Sample""").StandardOutput.ReadToEnd().Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    <Fact>
    Public Sub ExitEndsTheProgram()
        ' This process's own forms may still hold windows of that name.
        Dim before() As String = Windows()
        Dim window As String = Nothing
        ' Now and then the X server refuses a new program its display; that start is tried again.
        For attempt As Integer = 1 To 3
            Using running As Process = Run("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "VBTxtr.exe") & """")
                ' But_Exit's middle lies at 380, 36 of the 447 by 440 that the form is designed at; the form
                ' is scaled to its font, and may not take clicks yet.
                For i As Integer = 1 To 40
                    window = Windows().Except(before).FirstOrDefault()
                    ' A window that is just closing has no geometry left to read.
                    Dim geometry() As String = If(window Is Nothing, {}, Run("xdotool", "getwindowgeometry " & window).StandardOutput.ReadToEnd().Split({"Geometry: "}, StringSplitOptions.None))
                    If geometry.Length > 1 Then
                        Dim size() As String = geometry(1).Trim().Split("x"c)
                        Run("xdotool", "windowraise " & window & " mousemove --window " & window & " " & CInt(380 * CInt(size(0)) / 447) & " " & CInt(36 * CInt(size(1)) / 440) & " click 1").WaitForExit()
                    End If
                    If running.WaitForExit(500) Then Exit For
                Next
                Dim ended As Boolean = running.HasExited
                If Not ended Then running.Kill()
                If window IsNot Nothing OrElse Not ended OrElse running.ExitCode = 0 Then
                    Assert.True(ended)
                    Assert.Equal(0, running.ExitCode)
                    Return
                End If
            End Using
        Next
        Assert.NotNull(window)
    End Sub
End Class
