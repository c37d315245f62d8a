Partial Class DatePicker2
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents btnCalendar As MiteTix.Controls.Button
    Friend WithEvents txtDate As MiteTix.Controls.TextboxMasked

    'Required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(DatePicker2))
        Me.btnCalendar = New MiteTix.Controls.Button
        Me.txtDate = New MiteTix.Controls.TextboxMasked
        Me.SuspendLayout()
        '
        'btnCalendar
        '
        Me.btnCalendar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCalendar.BackgroundImage = CType(resources.GetObject("btnCalendar.BackgroundImage"), System.Drawing.Image)
        Me.btnCalendar.Caption = ""
        Me.btnCalendar.ControlType = MiteTix.Controls.ControlType.Regular
        Me.btnCalendar.Language = MiteTix.Controls.LanguageTypes.English
        Me.btnCalendar.Location = New System.Drawing.Point(64, 0)
        Me.btnCalendar.Name = "btnCalendar"
        Me.btnCalendar.PromptValues = Nothing
        Me.btnCalendar.Size = New System.Drawing.Size(24, 20)
        Me.btnCalendar.StatusBarControl = Nothing
        Me.btnCalendar.TabIndex = 2
        '
        'txtDate
        '
        Me.txtDate.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDate.Caption = ""
        Me.txtDate.ControlType = MiteTix.Controls.ControlType.Regular
        Me.txtDate.Language = MiteTix.Controls.LanguageTypes.English
        Me.txtDate.Location = New System.Drawing.Point(0, 0)
        Me.txtDate.Mask = "##/##/####"
        Me.txtDate.Name = "txtDate"
        Me.txtDate.PromptValues = Nothing
        Me.txtDate.Size = New System.Drawing.Size(64, 20)
        Me.txtDate.StatusBarControl = Nothing
        Me.txtDate.TabIndex = 1
        Me.txtDate.Text = "__/__/____"
        Me.txtDate.TextBoxType = MiteTix.Controls.MaskedTextBoxType.Dateformat
        Me.txtDate.Value = "__/__/____"
        Me.txtDate.ValueSlient = "__/__/____"
        '
        'DatePicker2
        '
        Me.Controls.Add(Me.txtDate)
        Me.Controls.Add(Me.btnCalendar)
        Me.Name = "DatePicker2"
        Me.Size = New System.Drawing.Size(88, 24)
        Me.ResumeLayout(False)

    End Sub

End Class
