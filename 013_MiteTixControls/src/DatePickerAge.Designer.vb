Partial Class DatePickerAge
    Inherits System.Windows.Forms.UserControl

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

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

    Friend WithEvents btnCalendar As MiteTix.Controls.Button
    Friend WithEvents txtAge As MiteTix.Controls.TextBoxNumber
    Friend WithEvents lblAge As MiteTix.Controls.Label
    Friend WithEvents lblDOB As MiteTix.Controls.Label
    Friend WithEvents txtDate As MiteTix.Controls.TextBoxString
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btnCalendar = New MiteTix.Controls.Button
        Me.lblAge = New MiteTix.Controls.Label
        Me.txtAge = New MiteTix.Controls.TextBoxNumber
        Me.lblDOB = New MiteTix.Controls.Label
        Me.txtDate = New MiteTix.Controls.TextBoxString
        Me.SuspendLayout()
        '
        'btnCalendar
        '
        Me.btnCalendar.Language = MiteTix.Controls.LanguageTypes.English
        Me.btnCalendar.Location = New System.Drawing.Point(120, 2)
        Me.btnCalendar.Name = "btnCalendar"
        Me.btnCalendar.PromptValues = Nothing
        Me.btnCalendar.Size = New System.Drawing.Size(24, 20)
        Me.btnCalendar.StatusBarControl = Nothing
        Me.btnCalendar.TabIndex = 2
        Me.btnCalendar.Text = "..."
        '
        'lblAge
        '
        Me.lblAge.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblAge.Language = MiteTix.Controls.LanguageTypes.English
        Me.lblAge.Location = New System.Drawing.Point(148, 0)
        Me.lblAge.Name = "lblAge"
        Me.lblAge.Size = New System.Drawing.Size(24, 24)
        Me.lblAge.TabIndex = 3
        Me.lblAge.Text = "Age"
        Me.lblAge.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtAge
        '
        Me.txtAge.Language = MiteTix.Controls.LanguageTypes.English
        Me.txtAge.Location = New System.Drawing.Point(176, 2)
        Me.txtAge.MaxLength = 2
        Me.txtAge.MaxValue = 99.0R
        Me.txtAge.MinValue = 0.0R
        Me.txtAge.Name = "txtAge"
        Me.txtAge.NumberType = MiteTix.Controls.NumericalTypes.Number
        Me.txtAge.PromptValues = New String() {"1", "99"}
        Me.txtAge.RegularExpression = "[0-9\b\x20]"
        Me.txtAge.Size = New System.Drawing.Size(32, 20)
        Me.txtAge.StatusBarControl = Nothing
        Me.txtAge.TabIndex = 4
        Me.txtAge.Text = "0"
        Me.txtAge.Value = 0.0R
        Me.txtAge.ValueSlient = 0.0R
        '
        'lblDOB
        '
        Me.lblDOB.BackColor = System.Drawing.SystemColors.Control
        Me.lblDOB.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblDOB.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblDOB.Language = MiteTix.Controls.LanguageTypes.English
        Me.lblDOB.Location = New System.Drawing.Point(0, 0)
        Me.lblDOB.Name = "lblDOB"
        Me.lblDOB.Size = New System.Drawing.Size(40, 24)
        Me.lblDOB.TabIndex = 0
        Me.lblDOB.Text = "D.O.B."
        Me.lblDOB.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDate
        '
        Me.txtDate.Language = MiteTix.Controls.LanguageTypes.English
        Me.txtDate.Location = New System.Drawing.Point(48, 2)
        Me.txtDate.Name = "txtDate"
        Me.txtDate.PromptValues = Nothing
        Me.txtDate.Size = New System.Drawing.Size(72, 20)
        Me.txtDate.StatusBarControl = Nothing
        Me.txtDate.TabIndex = 1
        Me.txtDate.TextBoxType = MiteTix.Controls.StringTextBoxType.Dateformat
        Me.txtDate.Value = ""
        Me.txtDate.ValueSlient = ""
        '
        'DatePickerAge
        '
        Me.Controls.Add(Me.txtDate)
        Me.Controls.Add(Me.lblDOB)
        Me.Controls.Add(Me.txtAge)
        Me.Controls.Add(Me.lblAge)
        Me.Controls.Add(Me.btnCalendar)
        Me.Name = "DatePickerAge"
        Me.Size = New System.Drawing.Size(232, 48)
        Me.ResumeLayout(False)

    End Sub

End Class
