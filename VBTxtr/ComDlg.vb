Option Strict Off
Option Explicit On

Module ComDlg
	
	Private Structure OPENFILENAME
		Dim lStructSize As Integer
		Dim hwndOwner As Integer
		Dim hInstance As Integer
		Dim lpstrFilter As String
		Dim lpstrCustomFilter As String
		Dim nMaxCustFilter As Integer
		Dim nFilterIndex As Integer
		Dim lpstrFile As String
		Dim nMaxFile As Integer
		Dim lpstrFileTitle As String
		Dim nMaxFileTitle As Integer
		Dim lpstrInitialDir As String
		Dim lpstrTitle As String
		Dim nFlags As Integer
		Dim nFileOffset As Short
		Dim nFileExtension As Short
		Dim lpstrDefExt As String
		Dim lCustData As Integer
		Dim lpfnHook As Integer
		Dim lpTemplateName As Integer
	End Structure
	
	Public Enum EOpenFile
		OFN_READONLY = &H1
		OFN_OVERWRITEPROMPT = &H2
		OFN_HIDEREADONLY = &H4
		OFN_NOCHANGEDIR = &H8
		OFN_SHOWHELP = &H10
		OFN_ENABLEHOOK = &H20
		OFN_ENABLETEMPLATE = &H40
		OFN_ENABLETEMPLATEHANDLE = &H80
		OFN_NOVALIDATE = &H100
		'Allow invalid characters in file names
		OFN_ALLOWMULTISELECT = &H200
		'Query dialog to allow several file selection
		OFN_EXTENSIONDIFFERENT = &H400
		OFN_PATHMUSTEXIST = &H800
		'The user must enter a correct path in the File Name box
		OFN_FILEMUSTEXIST = &H1000
		OFN_CREATEPROMPT = &H2000
		'Ask for permission to create a file that does not exist
		OFN_SHAREAWARE = &H4000
		OFN_NOREADONLYRETURN = &H8000
		OFN_NOTESTFILECREATE = &H10000
		'Do not check the drive before closing the dialog
		OFN_NONETWORKBUTTON = &H20000
		OFN_NOLONGNAMES = &H40000
		'No long file name in file dialog box
		OFN_EXPLORER = &H80000
		' win95/nt 4.0
		OFN_NODEREFERENCELINKS = &H100000
		'Do not resolve shortcuts
		OFN_LONGNAMES = &H200000
		'Long names for 3x applications
	End Enum
	
	Private Declare Function GetOpenFileName Lib "comdlg32.dll" Alias "GetOpenFileNameA" (ByRef file As OPENFILENAME) As Integer
	Private Declare Function lstrlen Lib "kernel32" Alias "lstrlenA" (ByVal lpString As String) As Integer
	
	Public Const OFS_MAXPATHNAME As Short = 256
	
	''' <summary>
	''' Returns the iCur-th description and pattern pair, counting from 1. Each pass skips two
	''' nulls. Returns Nothing for an empty list or one without nulls.
	''' </summary>
	Private Function FilterLookup(ByVal sFilters As String, ByVal iCur As Integer) As String
		
		Dim iPos As Integer
		Dim iStart As Integer
		Dim sTmp As String
		
		iStart = 1
		
		If sFilters = "" Then Exit Function
		
		Do 
			iPos = InStr(iStart, sFilters, Chr(0))
			
			If iPos = 0 Then Exit Function
			
			iPos = InStr(iPos + 1, sFilters, Chr(0))
			
			If iPos <> 0 Then
				' The result keeps the null between description and pattern, e.g. "All (*.*)" &
				' Chr(0) & " *.*".
				sTmp = Mid(sFilters, iStart, iPos - iStart)
			Else
				sTmp = Mid(sFilters, iStart)
			End If
			
			iStart = iPos + 1
			
			If iCur = 1 Then
				FilterLookup = sTmp
				Exit Function
			End If
			
			iCur = iCur - 1
		Loop While iCur
		
	End Function
	
	''' <summary>
	''' FileName, FileTitle, Filter, FilterIndex and Flags are both input and output.
	''' FileName and FileTitle must not exceed 256 characters.
	''' </summary>
	Public Function VBGetOpenFileName(ByRef FileName As String, Optional ByRef FileTitle As String = "", Optional ByRef Filter As String = "All (*.*)| *.*", Optional ByRef FilterIndex As Integer = 1, Optional ByRef InitDir As String = "", Optional ByRef DlgTitle As String = "", Optional ByRef DefaultExt As String = "", Optional ByRef Owner As Integer = -1, Optional ByRef Flags As Integer = 0) As Boolean
		
		Dim ofn As OPENFILENAME
		
		Dim sKey As String
		Dim sTmp As String
		Dim I As Short
		
		' The dialog checks this size against the structure layout it expects.
		ofn.lStructSize = System.Runtime.InteropServices.Marshal.SizeOf(ofn)
		
		'Remove the hook and template values from the flags
		ofn.nFlags = Flags And (Not (EOpenFile.OFN_ENABLEHOOK Or EOpenFile.OFN_ENABLETEMPLATE))
		
		If Owner <> - 1 Then ofn.hwndOwner = Owner
		
		ofn.lpstrInitialDir = InitDir
		
		'Default 3 letter extension
		ofn.lpstrDefExt = DefaultExt
		
		'The dialog title
		ofn.lpstrTitle = DlgTitle
		
		'Filters
		For I = 1 To Len(Filter)
			
			sKey = Mid(Filter, I, 1)
			
			' Both "|" and ":" become separators, so descriptions cannot contain a colon.
			If sKey = "|" Or sKey = ":" Then
				sTmp = sTmp & vbNullChar
			Else
				sTmp = sTmp & sKey
			End If
			
		Next I
		
		' A double null marks the end of the filter list.
		sTmp = sTmp & vbNullChar & vbNullChar
		ofn.lpstrFilter = sTmp
		ofn.nFilterIndex = FilterIndex
		
		'Set the filename buffer
		sTmp = FileName & New String(vbNullChar, OFS_MAXPATHNAME - Len(FileName))
		ofn.lpstrFile = sTmp
		ofn.nMaxFile = OFS_MAXPATHNAME
		
		'Set the file title buffer
		sTmp = FileTitle & New String(vbNullChar, OFS_MAXPATHNAME - Len(FileTitle))
		ofn.lpstrFileTitle = sTmp
		ofn.nMaxFileTitle = OFS_MAXPATHNAME
		
		'call the Dialog
		If GetOpenFileName(ofn) Then
			
			VBGetOpenFileName = True
			
			'A file was selected. Truncate the file name buffer
			'and the file title buffer to the string length.
			FileName = Left(ofn.lpstrFile, lstrlen(ofn.lpstrFile))
			FileTitle = Left(ofn.lpstrFileTitle, lstrlen(ofn.lpstrFileTitle))
			
			' The returned flags include OFN_READONLY when the read-only box was ticked.
			Flags = ofn.nFlags
			FilterIndex = ofn.nFilterIndex
			
			Filter = FilterLookup(ofn.lpstrFilter, FilterIndex)
			
		Else
			
			VBGetOpenFileName = False
			
			' On cancel or failure the strings become Nothing and FilterIndex becomes -1.
			FileName = Nothing
			FileTitle = Nothing
			
			Flags = 0
			FilterIndex = -1
			
			Filter = Nothing
			
		End If
		
	End Function
End Module
