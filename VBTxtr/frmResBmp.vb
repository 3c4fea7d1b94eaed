Partial Friend Class frmResBmp
	Inherits System.Windows.Forms.Form
	
End Class
