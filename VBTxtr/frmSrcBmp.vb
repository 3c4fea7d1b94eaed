' Keeps Picture1 stretched over the form's client area whenever the form is resized.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class frmSrcBmp
	Inherits System.Windows.Forms.Form
	
	Private Sub frmSrcBmp_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize

	With Picture1 

		.Top = VB6.TwipsToPixelsY(Me.ClientRectangle.Top)
		' Height and width take the client size directly, so the picture box follows each resize.
		.Height = Me.ClientRectangle.Height
		.Left = VB6.TwipsToPixelsX(Me.ClientRectangle.Left)

		.Width = Me.ClientRectangle.Width

	End With

	End Sub
End Class
