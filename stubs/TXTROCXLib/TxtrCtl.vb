' STAND-IN for the engine's ActiveX control (interop TXTROCXLib): there is no COM here, so
' TxtrCtlClass does the control's work through ZenviTor's NetTextract.
Imports System.Collections
Imports System.Drawing
Imports ZenviTor

''' <summary>
''' Declares the engine control's members; the class below does that work in managed code through
''' ZenviTor's NetTextract instead of a COM object, building a new NetTextract on each Read call.
''' </summary>
Public Interface TxtrCtl
    Property Dest() As String
    Property TextType() As Integer
    Property Flags() As Integer
    Property Scrolling() As Boolean
    ReadOnly Property Text() As String
    Sub Init()
    Sub Term()
    Sub Build(ByVal WithDialog As Integer)
    Sub ReadScreen(ByVal Left As Integer, ByVal Top As Integer, ByVal Right As Integer, ByVal Bottom As Integer)
    Sub ReadFile(ByVal FileName As String)
    Sub ReadWindow(ByVal Hwnd As Integer)
    Sub ReadDesktopWindow()
    Sub ReadLargestWindow()
    Sub ReadTopWindow(ByVal ClassName As String, ByVal Caption As String)
    Sub ReadDeepWindow(ByVal ClassName As String, ByVal Caption As String)
End Interface

''' <summary>
''' Each Read sets its source, then captures in TextType (0 text, 1 RTF, 2 verbose with Flags,
''' 3 binary with Flags, 4 a bitmap of the text) into Text when Dest is empty, else into the file
''' Dest. An engine failure is raised as COM error &amp;H80040100 plus the code's magnitude.
''' </summary>
Public Class TxtrCtlClass
    Implements TxtrCtl

    Public Const ErrorBase As Integer = &H80040100

    Private mText As String = ""

    Public Property Dest As String = "" Implements TxtrCtl.Dest
    Public Property TextType As Integer Implements TxtrCtl.TextType
    Public Property Flags As Integer Implements TxtrCtl.Flags
    Public Property Scrolling As Boolean Implements TxtrCtl.Scrolling

    Public ReadOnly Property Text As String Implements TxtrCtl.Text
        Get
            Return mText
        End Get
    End Property

    Public Sub Init() Implements TxtrCtl.Init
        Check(NetTextract.Init())
    End Sub

    Public Sub Term() Implements TxtrCtl.Term
        Check(NetTextract.Term())
    End Sub

    Public Sub Build(ByVal WithDialog As Integer) Implements TxtrCtl.Build
        Check(If(WithDialog = 1, NetTextract.BuildWithDialog(), NetTextract.Build()))
    End Sub

    Public Sub ReadScreen(ByVal Left As Integer, ByVal Top As Integer, ByVal Right As Integer, ByVal Bottom As Integer) Implements TxtrCtl.ReadScreen
        Read(Sub(source) source.SetSourceRect(Left, Top, Right, Bottom))
    End Sub

    Public Sub ReadFile(ByVal FileName As String) Implements TxtrCtl.ReadFile
        Read(Sub(source) source.SetSourceBmpFile(FileName))
    End Sub

    Public Sub ReadWindow(ByVal Hwnd As Integer) Implements TxtrCtl.ReadWindow
        If Scrolling Then
            Read(Sub(source) source.SetSourceScrollWnd(New IntPtr(Hwnd)))
        Else
            Read(Sub(source) source.SetSourceWnd(New IntPtr(Hwnd)))
        End If
    End Sub

    Public Sub ReadDesktopWindow() Implements TxtrCtl.ReadDesktopWindow
        Read(Sub(source) source.SetSourceDesktopWnd())
    End Sub

    Public Sub ReadLargestWindow() Implements TxtrCtl.ReadLargestWindow
        Read(Sub(source) source.SetSourceFindLargestWindow())
    End Sub

    Public Sub ReadTopWindow(ByVal ClassName As String, ByVal Caption As String) Implements TxtrCtl.ReadTopWindow
        Read(Sub(source) source.SetSourceTopWnd(ClassName, Caption))
    End Sub

    Public Sub ReadDeepWindow(ByVal ClassName As String, ByVal Caption As String) Implements TxtrCtl.ReadDeepWindow
        Read(Sub(source) source.SetSourceDeepWnd(ClassName, Caption))
    End Sub

    ''' <summary>
    ''' Sets the source of a new NetTextract, then captures it as TextType, Flags and Dest say.
    ''' </summary>
    Private Sub Read(ByVal setSource As Action(Of NetTextract))
        Dim source As New NetTextract()
        setSource(source)
        Dim format As NetTextractDestFormat = CType(Flags And &HFF00, NetTextractDestFormat)
        Dim toFile As Boolean = Dest <> "" And TextType <> 4
        Dim result As String = ""
        Dim items As New ArrayList()

        Select Case TextType
            Case 1
                Check(If(toFile, source.CaptureRtfToFile(Dest), source.CaptureRtf(result)))
            Case 2
                Check(If(toFile, source.CaptureVerboseToFile(Dest, format), source.CaptureVerbose(result, format)))
            Case 3
                Check(If(toFile, source.CaptureBinaryToFile(Dest, format), source.CaptureBinary(items, format)))
                For Each item As NetTextractItem In items
                    result &= If(item.Type = NetTextractItemType.itLineTerm, vbCrLf, If(item.Ch = 0, "", ChrW(item.Ch And &HFF)))
                Next
            Case Else
                Check(If(toFile, source.CaptureTextToFile(Dest), source.CaptureText(result)))
        End Select
        If TextType = 4 And Dest <> "" Then
            DrawBitmap(result)
        End If
        mText = result
    End Sub

    ''' <summary>
    ''' Draws the captured lines in black on white and saves them as a BMP at Dest.
    ''' </summary>
    Private Sub DrawBitmap(ByVal text As String)
        Dim lines() As String = text.TrimEnd(ChrW(13), ChrW(10)).Split(New String() {vbCrLf}, StringSplitOptions.None)
        Dim width As Integer = 1
        For Each line As String In lines
            width = Math.Max(width, line.Length)
        Next
        Using image As New Bitmap(width * 8 + 16, lines.Length * 16 + 16), font As New Font(FontFamily.GenericMonospace, 9)
            Using canvas As Graphics = Graphics.FromImage(image)
                canvas.Clear(Color.White)
                For i As Integer = 0 To lines.Length - 1
                    canvas.DrawString(lines(i), font, Brushes.Black, 8, 8 + i * 16)
                Next
            End Using
            Try
                image.Save(Dest, Imaging.ImageFormat.Bmp)
            Catch ex As Exception
                Check(NetTextractSuccess.NetTextractSuccess_FileCreateError)
            End Try
        End Using
    End Sub

    Private Shared Sub Check(ByVal code As NetTextractSuccess)
        If code <> NetTextractSuccess.tsOK Then
            Throw New Runtime.InteropServices.COMException(Message(code), ErrorBase - code)
        End If
    End Sub

    Private Shared Function Message(ByVal code As NetTextractSuccess) As String
        Select Case code
            Case NetTextractSuccess.tsReject
                Return "Operation rejected"
            Case NetTextractSuccess.tsBadArgs
                Return "Bad arguments: the source was not found"
            Case NetTextractSuccess.tsBadBitmap
                Return "Bad bitmap: only 1, 4, 8, 16, 24 and 32 bpp BMP files are read"
            Case NetTextractSuccess.tsOutOfWindow
                Return "The rectangle is out of the window"
            Case NetTextractSuccess.tsBaseNotFound
                Return "Font pattern base " & NetTextract.BaseFileName() & " not found: build it first"
            Case NetTextractSuccess.tsBitmapNotFound
                Return "Bitmap file " & NetTextract.BitmapFileName() & " not found"
            Case NetTextractSuccess.NetTextractSuccess_FileCreateError
                Return "Cannot create the result file"
            Case Else
                Return "Textract error " & CInt(code)
        End Select
    End Function
End Class
