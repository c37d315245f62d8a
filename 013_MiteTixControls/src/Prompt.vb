' Declares a PromptControlNeeded event whose handlers receive a PromptEventArgs; that class adds
' nothing to EventArgs, so handlers get no extra data.
Option Strict On
#Region " Imports "


#End Region

Public Class Prompt

#Region " Member Variables - Public Properties "

    Delegate Sub PromptControlNeededEventHandler(ByVal details As PromptEventArgs)
    Event PromptControlNeeded As PromptControlNeededEventHandler

#End Region

#Region " Public Constructors "

    Sub New()
    End Sub

#End Region

End Class

''' <summary>
''' Passed to PromptControlNeeded handlers.
''' </summary>
Public Class PromptEventArgs
    Inherits EventArgs
End Class
