Partial Public Class DateCombos

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents cmbMM As System.Windows.Forms.ComboBox
    Friend WithEvents cmbDD As System.Windows.Forms.ComboBox
    Friend WithEvents cmbYYYY As System.Windows.Forms.ComboBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.cmbMM = New System.Windows.Forms.ComboBox
        Me.cmbDD = New System.Windows.Forms.ComboBox
        Me.cmbYYYY = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'cmbMM
        '
        Me.cmbMM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMM.Location = New System.Drawing.Point(0, 0)
        Me.cmbMM.Name = "cmbMM"
        Me.cmbMM.Size = New System.Drawing.Size(50, 21)
        Me.cmbMM.TabIndex = 0
        '
        'cmbDD
        '
        Me.cmbDD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDD.Location = New System.Drawing.Point(48, 0)
        Me.cmbDD.Name = "cmbDD"
        Me.cmbDD.Size = New System.Drawing.Size(40, 21)
        Me.cmbDD.TabIndex = 1
        '
        'cmbYYYY
        '
        Me.cmbYYYY.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbYYYY.Location = New System.Drawing.Point(86, 0)
        Me.cmbYYYY.Name = "cmbYYYY"
        Me.cmbYYYY.Size = New System.Drawing.Size(52, 21)
        Me.cmbYYYY.TabIndex = 2
        '
        'DateCombos
        '
        Me.Controls.Add(Me.cmbYYYY)
        Me.Controls.Add(Me.cmbDD)
        Me.Controls.Add(Me.cmbMM)
        Me.Name = "DateCombos"
        Me.Size = New System.Drawing.Size(206, 28)
        Me.ResumeLayout(False)

    End Sub

End Class
