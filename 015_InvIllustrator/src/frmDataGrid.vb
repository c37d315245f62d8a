Partial Public Class frmdataGrid

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Load does nothing. The grid is set up only by the designer.
    ''' </summary>
    Private Sub frmdataGrid_Load( _
                ByVal sender As System.Object, _
                ByVal e As System.EventArgs) _
            Handles MyBase.Load

    End Sub

End Class
