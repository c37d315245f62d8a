' Pairs an integer id with display text for combo box lists; ToString returns the text, so a
' ComboBox shows it.
Option Strict On

<Serializable()> _
Public Class ComboBoxItem

#Region " Contructors and Overloading"

    Friend id As Integer
    Friend item As String

    Sub New()
    End Sub

    Sub New(ByVal id As Integer, ByVal item As String)
        Me.id = id
        Me.item = item
    End Sub

    Public Overrides Function ToString() As String
        Return item
    End Function

#End Region

End Class
