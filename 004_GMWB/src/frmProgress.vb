''' <summary>
''' Progress window with one checkbox for each of the calculation, chart and report stages.
''' </summary>
Public Class frmProgress

    Friend Language As MiteTix.Controls.LanguageTypes

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Sub New(ByVal language As mitetix.controls.languagetypes)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Me.Language = language
    End Sub

    Private Sub frmProgress_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Any language other than French gets the English texts; Language must be set before the
        ' form loads.
        If Language = MiteTix.Controls.LanguageTypes.French Then

            Me.Text = "Illustrateur de placements"
            CheckBox1.Text = "Calculs en cours"
            CheckBox2.Text = "Compiler les relevés"
            CheckBox3.Text = "Créer les relevés"

        Else

            Me.Text = "Investment Illustrator"
            CheckBox1.Text = "Run Calculations"
            CheckBox2.Text = "Compile Reports"
            CheckBox3.Text = "Generate Reports"

        End If
    End Sub
End Class
