''' <summary>
''' The progress window of the report run (CallCalcReport1_ProgressBar): a caption, a stage label
''' and a bar that Timer1_Tick advances.
''' </summary>
Public Class frmProgress2
    Inherits System.Windows.Forms.Form

    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label1 As System.Windows.Forms.Label

    ''' <summary>
    ''' Builds every control in code: a bold 12-point label above a bar that runs from 0 to 100,
    ''' inside a 360×92 fixed dialog with no control box and no taskbar entry.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        Me.Label1.Location = New System.Drawing.Point(16, 16)
        Me.Label1.Size = New System.Drawing.Size(328, 24)
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.ProgressBar1.Location = New System.Drawing.Point(16, 48)
        Me.ProgressBar1.Size = New System.Drawing.Size(328, 24)
        Me.ProgressBar1.Minimum = 0
        Me.ProgressBar1.Maximum = 100
        Me.ClientSize = New System.Drawing.Size(360, 92)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ProgressBar1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.ControlBox = False
        Me.ShowInTaskbar = False
        ' With a manual start position the window opens at whatever Location the caller sets
        ' before showing it.
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Name = "frmProgress2"
        ' ResumeLayout(False) skips an immediate layout pass, which the fixed positions set above
        ' do not need.
        Me.ResumeLayout(False)
    End Sub
End Class
