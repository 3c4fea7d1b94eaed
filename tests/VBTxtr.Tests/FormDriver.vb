Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives frmVbTxtr, as Sub Main creates it, through its controls under Mono's Windows Forms: the
''' engine stand-in gets a folder of its own, a write.exe on PATH keeps what it is shown, and
''' standard input answers the open-file call.
''' </summary>
Public MustInherit Class FormDriver
    Implements IDisposable

    Private Declare Function OpenFile Lib "libc" Alias "open" (ByVal path As String, ByVal flags As Integer) As Integer
    Private Declare Function Dup2 Lib "libc" Alias "dup2" (ByVal oldfd As Integer, ByVal newfd As Integer) As Integer
    Private Declare Function CloseFile Lib "libc" Alias "close" (ByVal fd As Integer) As Integer

    Protected ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "vbtxtr-" & Guid.NewGuid().ToString("N"))
    Friend ReadOnly Form As frmVbTxtr

    Protected Sub New()
        Directory.CreateDirectory(Dir)
        Environment.SetEnvironmentVariable("TEXTRACT_DIR", Dir)
        Environment.SetEnvironmentVariable("TEXTRACT_SCREEN", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "screen.txt"))
        Dim write As String = Path.Combine(Dir, "write.exe")
        File.WriteAllText(write, "#!/bin/sh" & vbLf & "cp ""$1"" ""$0.shown.tmp"" && mv ""$0.shown.tmp"" ""$0.shown""" & vbLf)
        Process.Start("chmod", "+x " & write).WaitForExit()
        Environment.SetEnvironmentVariable("PATH", Dir & ":" & Environment.GetEnvironmentVariable("PATH"))
        Form = New frmVbTxtr()
        Form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each open As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            open.Dispose()
        Next
        Directory.Delete(Dir, True)
    End Sub

    ''' <summary>
    ''' Runs action while a timer closes each message box shown meanwhile; answers their texts.
    ''' </summary>
    Protected Shared Function Answer(ByVal action As Action) As List(Of String)
        Dim messages As New List(Of String)
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso f.Visible).ToArray()
                    Dim text As FieldInfo = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                    If text IsNot Nothing Then
                        messages.Add(CStr(text.GetValue(box)))
                        box.Close()
                    End If
                Next
            End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Stop()
        End Try
        Return messages
    End Function

    ''' <summary>
    ''' Recognizes and answers what write.exe was given to show; Shell does not wait for it.
    ''' </summary>
    Protected Function Recognize() As String
        Assert.Empty(Answer(Sub() Form.But_Recognize.PerformClick()))
        Dim shown As String = Path.Combine(Dir, "write.exe.shown")
        For i As Integer = 1 To 100
            If File.Exists(shown) Then Exit For
            Thread.Sleep(50)
        Next
        Recognize = File.ReadAllText(shown)
        File.Delete(shown)
    End Function

    Protected Sub Build()
        Assert.Empty(Answer(Sub() Form.But_Build.PerformClick()))
    End Sub

    Protected Sub Window(ByVal source As String)
        Form.Option3.Checked = True
        Form.Combo1.Text = source
    End Sub

    ''' <summary>
    ''' Makes text the process's standard input, where the open-file call reads its answer.
    ''' </summary>
    Protected Sub StandardInput(ByVal text As String)
        Dim file As String = Path.Combine(Dir, "stdin")
        IO.File.WriteAllText(file, text)
        Dim fd As Integer = OpenFile(file, 0)
        Dup2(fd, 0)
        CloseFile(fd)
    End Sub
End Class
