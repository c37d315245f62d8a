Option Explicit On
Option Strict On

Imports System.Windows.Forms
Imports System.Drawing
Imports mitetix.mod1
Imports CalcBridge.FormsInterface
Imports mitetix.clsAgtProf
Imports MiteTix.frmMDIMainToolbar

Partial Public Class frmInvIll
    Inherits System.Windows.Forms.Form

#Region "Control elements"


#End Region

End Class
