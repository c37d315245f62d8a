Imports Microsoft.VisualBasic
Imports Utilities
Imports MiteTix.Controls
Imports iiControls
Imports iiXceed

Partial Public Class frmInvIll
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
#End Region 
End Class
