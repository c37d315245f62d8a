Partial Class frmInvIll
    Inherits System.Windows.Forms.Form

    Friend WithEvents dpPurchaseDate As MiteTix.Controls.DatePicker2
    Friend WithEvents lblPurchaseDate As MiteTix.Controls.Label
    Friend WithEvents btnProjValue As MiteTix.Controls.Button
    Friend WithEvents btnSpecialProv As MiteTix.Controls.Button
End Class
