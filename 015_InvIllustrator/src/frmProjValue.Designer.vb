<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProjValue
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblPurchasedDate = New System.Windows.Forms.Label
        Me.dpPurchasedDate = New MiteTix.Controls.DatePicker2
        Me.lblCurrSav = New System.Windows.Forms.Label
        Me.txtCurrSav = New MiteTix.Controls.TextBoxNumber
        Me.lblPOReqRt = New System.Windows.Forms.Label
        Me.txtPOReqRt = New MiteTix.Controls.TextBoxNumber
        Me.lblPDValue = New System.Windows.Forms.Label
        Me.txtPDValue = New MiteTix.Controls.TextBoxNumber
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblPurchasedDate
        '
        Me.lblPurchasedDate.Location = New System.Drawing.Point(8, 12)
        Me.lblPurchasedDate.Name = "lblPurchasedDate"
        Me.lblPurchasedDate.Size = New System.Drawing.Size(150, 20)
        Me.lblPurchasedDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dpPurchasedDate
        '
        Me.dpPurchasedDate.Location = New System.Drawing.Point(166, 10)
        Me.dpPurchasedDate.Name = "dpPurchasedDate"
        Me.dpPurchasedDate.TabIndex = 0
        '
        'lblCurrSav
        '
        Me.lblCurrSav.Location = New System.Drawing.Point(8, 42)
        Me.lblCurrSav.Name = "lblCurrSav"
        Me.lblCurrSav.Size = New System.Drawing.Size(150, 20)
        Me.lblCurrSav.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCurrSav
        '
        Me.txtCurrSav.DecimalPoint = 2
        Me.txtCurrSav.HasMax = True
        Me.txtCurrSav.HasMin = True
        Me.txtCurrSav.MaxValue = 5000000
        Me.txtCurrSav.MinValue = 0
        Me.txtCurrSav.NumberType = MiteTix.Controls.NumericalTypes.DollarValues
        Me.txtCurrSav.Location = New System.Drawing.Point(166, 42)
        Me.txtCurrSav.Name = "txtCurrSav"
        Me.txtCurrSav.Size = New System.Drawing.Size(120, 20)
        Me.txtCurrSav.TabIndex = 1
        Me.txtCurrSav.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblPOReqRt
        '
        Me.lblPOReqRt.Location = New System.Drawing.Point(8, 72)
        Me.lblPOReqRt.Name = "lblPOReqRt"
        Me.lblPOReqRt.Size = New System.Drawing.Size(150, 20)
        Me.lblPOReqRt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPOReqRt
        '
        Me.txtPOReqRt.DecimalPoint = 3
        Me.txtPOReqRt.HasMax = True
        Me.txtPOReqRt.HasMin = True
        Me.txtPOReqRt.MaxValue = 10
        Me.txtPOReqRt.MinValue = 0
        Me.txtPOReqRt.NumberType = MiteTix.Controls.NumericalTypes.Percentages
        Me.txtPOReqRt.Location = New System.Drawing.Point(166, 72)
        Me.txtPOReqRt.Name = "txtPOReqRt"
        Me.txtPOReqRt.Size = New System.Drawing.Size(120, 20)
        Me.txtPOReqRt.TabIndex = 2
        Me.txtPOReqRt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblPDValue
        '
        Me.lblPDValue.Location = New System.Drawing.Point(8, 102)
        Me.lblPDValue.Name = "lblPDValue"
        Me.lblPDValue.Size = New System.Drawing.Size(150, 20)
        Me.lblPDValue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPDValue
        '
        Me.txtPDValue.DecimalPoint = 2
        Me.txtPDValue.NumberType = MiteTix.Controls.NumericalTypes.DollarValues
        Me.txtPDValue.Location = New System.Drawing.Point(166, 102)
        Me.txtPDValue.Name = "txtPDValue"
        Me.txtPDValue.ReadOnly = True
        Me.txtPDValue.Size = New System.Drawing.Size(120, 20)
        Me.txtPDValue.TabIndex = 3
        Me.txtPDValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(110, 136)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 24)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(200, 136)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 24)
        Me.btnCancel.TabIndex = 5
        '
        'frmProjValue
        '
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(300, 172)
        Me.Controls.Add(Me.lblPurchasedDate)
        Me.Controls.Add(Me.dpPurchasedDate)
        Me.Controls.Add(Me.lblCurrSav)
        Me.Controls.Add(Me.txtCurrSav)
        Me.Controls.Add(Me.lblPOReqRt)
        Me.Controls.Add(Me.txtPOReqRt)
        Me.Controls.Add(Me.lblPDValue)
        Me.Controls.Add(Me.txtPDValue)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProjValue"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblPurchasedDate As System.Windows.Forms.Label
    Friend WithEvents dpPurchasedDate As MiteTix.Controls.DatePicker2
    Friend WithEvents lblCurrSav As System.Windows.Forms.Label
    Friend WithEvents txtCurrSav As MiteTix.Controls.TextBoxNumber
    Friend WithEvents lblPOReqRt As System.Windows.Forms.Label
    Friend WithEvents txtPOReqRt As MiteTix.Controls.TextBoxNumber
    Friend WithEvents lblPDValue As System.Windows.Forms.Label
    Friend WithEvents txtPDValue As MiteTix.Controls.TextBoxNumber
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
