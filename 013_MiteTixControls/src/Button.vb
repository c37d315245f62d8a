''' <summary>
''' Adds a status-bar prompt and F1 help to the Windows Forms button. On Enter, MessagePrompt fills
''' the numbered placeholders of PromptMessage from PromptValues, and the result is written to the
''' Text of StatusBarControl. On Validated that text is cleared, so the prompt shows only while the
''' button has focus. Pressing F1 opens an F1HelpWindow under the button when F1HelpMessage is not
''' empty. The remaining properties only store their values in this class.
''' </summary>
<Serializable()> Public Class Button
	Inherits System.Windows.Forms.Button

#Region "Public Property and variable "

	Public RegularForeColor As System.Drawing.Color = System.Drawing.SystemColors.WindowText

	Protected PromptMessageValue As String = ""
	''' <summary>
	''' Prompt Message. This value is used for message on status bar.
	''' </summary>
	<ComponentModel.Category("MiteTix") _
	 , ComponentModel.Description("Prompt Message. This value is used for message on status bar.") _
	 , ComponentModel.DefaultValue("")> _
	Public Property PromptMessage() As String
		Get
			Return PromptMessageValue
		End Get
		Set(ByVal Value As String)
			PromptMessageValue = Value
		End Set
	End Property

	Protected ValidationErrorMessageValue As String = ""

	Protected F1HelpMessageValue As String = ""
	''' <summary>
	''' F1 Help message. This value shows when click F1.
	''' </summary>
	<ComponentModel.Category("MiteTix") _
		, ComponentModel.Description("F1 Help message. This value shows when click F1.") _
		, ComponentModel.DefaultValue("")> _
	Public Property F1HelpMessage() As String
		Get
			Return F1HelpMessageValue
		End Get
		Set(ByVal Value As String)
			F1HelpMessageValue = Value
		End Set
	End Property

	''' <summary>
	''' Any control whose Text can carry the prompt. When it is Nothing, the Enter and Validated
	''' handlers skip the status bar entirely.
	''' </summary>
	Protected StatusBarControlObject As System.Windows.Forms.Control
	<ComponentModel.DefaultValue("") _
		, ComponentModel.Description("StatusBar Control") _
		, ComponentModel.Category("MiteTix")> _
	Public Property StatusBarControl() As System.Windows.Forms.Control
		Get
			Return (StatusBarControlObject)
		End Get
		Set(ByVal Value As System.Windows.Forms.Control)
			StatusBarControlObject = Value
		End Set
	End Property

	Protected LanguageValue As LanguageTypes = LanguageTypes.English
	''' <summary>
	''' Language Setting
	''' </summary>
	<ComponentModel.Category("MiteTix") _
		, ComponentModel.Description("Language Setting") _
		, ComponentModel.DefaultValue(True)> _
	Public Property Language() As LanguageTypes
		Get
			Return LanguageValue
		End Get
		Set(ByVal Value As LanguageTypes)
			LanguageValue = Value
		End Set
	End Property

	Protected AutoHighlightValue As Boolean = True
	''' <summary>
	''' Indicate whether the control's text is highlighted when focused.
	''' </summary>
	<ComponentModel.Category("MiteTix") _
		 , ComponentModel.Description("Indicate whether the control's text is highlighted when focused.") _
		 , ComponentModel.DefaultValue(True)> _
	Public Property AutoHighlight() As Boolean
		Get
			Return AutoHighlightValue
		End Get
		Set(ByVal Value As Boolean)
			AutoHighlightValue = Value
		End Set
	End Property


	Protected CaptionValue As String = ""
	<ComponentModel.Browsable(False)> _
	Public Property Caption() As String
		Get
			Return CaptionValue
		End Get
		Set(ByVal Value As String)
			CaptionValue = Value
		End Set
	End Property

	Protected ControlTypeValue As ControlType
	<ComponentModel.DefaultValue(ControlType.TransientControl), _
	  ComponentModel.Category("MiteTix"), _
	  ComponentModel.Description(""), _
	  ComponentModel.Browsable(True)> _
	Public Property ControlType() As ControlType
		Get
			Return ControlTypeValue
		End Get
		Set(ByVal Value As ControlType)
			ControlTypeValue = Value
		End Set
	End Property

	Protected PromptValuesValue() As String
	<ComponentModel.Category("MiteTix"), _
	  ComponentModel.Description("")> _
	Public Property PromptValues() As String()
		Get
			Return PromptValuesValue
		End Get
		Set(ByVal Value As String())
			PromptValuesValue = Value
		End Set
	End Property

#End Region

#Region "My Private Function "
	''' <summary>
	''' Replaces each placeholder {1}, {2}, … with the matching PromptValues entry, so placeholder i
	''' takes element i-1. For example, PromptMessage "Select {1} for {2}" with PromptValues
	''' {"size", "order"} gives "Select size for order". Replace changes every occurrence of a
	''' placeholder, and placeholders with no matching entry stay as written. A Nothing PromptValues
	''' returns the message unchanged.
	''' </summary>
	Private Function MessagePrompt() As String
		Dim Mes, N As String
		Dim i As Integer


		' Prompt Message
		Mes = PromptMessageValue
		If Not PromptValuesValue Is Nothing Then
			For i = 1 To PromptValuesValue.Length
				N = "{" & i.ToString & "}"
				If InStr(Mes, N) > 0 Then
					Mes = Replace(Mes, N, PromptValuesValue(i - 1))
				End If
			Next i
		End If

		Return Mes
	End Function
#End Region


#Region "Button Event Handler"
	''' <summary>
	''' Shows the prompt when focus arrives. Any exception from building the message or setting the
	''' status text is swallowed by the empty Catch.
	''' </summary>
	Private Sub Button_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Enter

		Dim Mes As String

		Try

			' Display Prompt Mesasae
			If (Not StatusBarControlObject Is Nothing) Then
				Mes = MessagePrompt()
				StatusBarControlObject.Text = Mes
			End If
		Catch exp As Exception

		End Try
	End Sub

	''' <summary>
	''' Clears the status text once validation has passed, pairing with Button_Enter so the prompt
	''' does not outlive the focus.
	''' </summary>
	Private Sub Button_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Validated
		'----------------------------------------------
		' Display Prompt Mesasae
		'----------------------------------------------
		Try
			If (Not StatusBarControlObject Is Nothing) Then
				StatusBarControlObject.Text = ""
			End If
		Catch exp As Exception
		End Try
	End Sub

	''' <summary>
	''' Each qualifying F1 press creates and shows a new help window, and nothing here keeps a
	''' reference to it.
	''' </summary>
	Private Sub Button_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		Dim frm As F1HelpWindow

		If e.KeyCode = System.Windows.Forms.Keys.F1 AndAlso F1HelpMessageValue.Length > 0 Then
			frm = New F1HelpWindow
			frm.F1HelpMessage = F1HelpMessageValue
			' PointToScreen turns the point 10 pixels right of the button's left edge and 3 pixels
			' below its bottom edge into screen coordinates, so the window opens just under the
			' button.
			frm.Location = Me.PointToScreen(New Point(10, Me.Height + 3))
			frm.Show()
			frm.Focus()
		End If

	End Sub
#End Region

End Class
