''' <summary>
''' Extends the Windows Forms check box with a tracked Boolean value, change detection,
''' retain-on-disable, and the same status-bar prompt and F1 help used by the button. ValueValue
''' follows Checked through CheckedChanged. Validating compares it with the baseline stored by
''' ResetChangeFlag and caches the result for IsChanged. Disabling saves the value, and re-enabling
''' writes it back only when RetainValue is True. The Enter and Validated handlers write and clear
''' the prompt on StatusBarControl.
''' </summary>
<Serializable()> Public Class CheckBox
	Inherits System.Windows.Forms.CheckBox
#Region "Public Property and variable "
	' Control Color
	Public RegularForeColor As System.Drawing.Color = System.Drawing.SystemColors.WindowText
	Public ErrorForeColor As System.Drawing.Color = System.Drawing.Color.Red
	Public InactiveForeColor As System.Drawing.Color = System.Drawing.SystemColors.WindowText

	''' <summary>
	''' ValueValue follows Checked. PreviousValueValue is the value at the last ResetChangeFlag.
	''' BackUpValue holds the value saved when the control was disabled.
	''' </summary>
	Protected ValueValue As Boolean = False
	Protected PreviousValueValue As Boolean = False
	Protected BackUpValue As Boolean = False

	<ComponentModel.DefaultValue(0), ComponentModel.Description("Change Value and update text format"), _
		ComponentModel.Category("MiteTix")> _
	Public Property Value() As Boolean
		Get
			Return (ValueValue)
		End Get
		Set(ByVal Value As Boolean)
			ValueValue = Value
			' Assigning Checked raises CheckedChanged only when the state differs, and that
			' handler reassigns ValueValue.
			Checked = ValueValue
		End Set
	End Property

	' Prompt message object
	Protected PromptMessageValue As String = ""
	Protected ValidationErrorMessageValue As String = ""
	Protected F1HelpMessageValue As String = ""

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

	Protected StatusBarControlObject As System.Windows.Forms.Control
	<ComponentModel.Description("StatusBar Control"), _
		ComponentModel.Category("MiteTix"), _
	ComponentModel.DefaultValue("")> _
	Public Property StatusBarControl() As System.Windows.Forms.Control
		Get
			Return (StatusBarControlObject)
		End Get
		Set(ByVal Value As System.Windows.Forms.Control)
			StatusBarControlObject = Value
		End Set
	End Property

	Protected LanguageValue As LanguageTypes = LanguageTypes.English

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

	Protected RetainValueValue As Boolean = False
	<ComponentModel.DefaultValue(False), _
	  ComponentModel.Category("MiteTix"), _
	  ComponentModel.Description(""), _
	  ComponentModel.Browsable(True)> _
	  Public Property RetainValue() As Boolean
		Get
			Return RetainValueValue
		End Get
		Set(ByVal Value As Boolean)
			RetainValueValue = Value
		End Set
	End Property
	Protected ControlTypeValue As ControlType
	<ComponentModel.Category("MiteTix"), _
	  ComponentModel.DefaultValue(ControlType.TransientControl), _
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

	''' <summary>
	''' Cached result of the last CheckValueChange. IsChanged therefore reflects the state at the
	''' most recent Validating or ResetChangeFlag, not clicks made since then.
	''' </summary>
	Protected IsChangedValue As Boolean = False
	<ComponentModel.Category("MiteTix"), _
		 ComponentModel.DefaultValue(True), _
		 ComponentModel.Description("Is Value Changed ")> _
	Public ReadOnly Property IsChanged() As Boolean
		Get
			Return (IsChangedValue)
		End Get
	End Property

#End Region


	''' <summary>
	''' Compares the current value with the baseline. For example, with a baseline of False and the
	''' box now checked, IsChangedValue becomes True. Unchecking it again before the next Validating
	''' sets the flag back to False.
	''' </summary>
	Private Sub CheckValueChange()
		If ValueValue <> PreviousValueValue Then
			IsChangedValue = True
		Else
			IsChangedValue = False
		End If

	End Sub

#Region "My Private Function "
	''' <summary>
	''' Substitutes {n} with PromptValues(n-1) wherever it appears, and returns PromptMessage
	''' unchanged when PromptValues is Nothing.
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

#Region "Public Function and Sub"
	''' <summary>
	''' Unchecking raises CheckedChanged when the box was checked, which sets ValueValue to False.
	''' The baseline is left alone, so if the baseline was True, the next Validating marks the box
	''' as changed.
	''' </summary>
	Public Sub Empty()
		Checked = False
	End Sub

	''' <summary>
	''' Makes the current value the baseline that CheckValueChange compares against, and clears the
	''' flag.
	''' </summary>
	Public Sub ResetChangeFlag()
		IsChangedValue = False
		PreviousValueValue = ValueValue

	End Sub
#End Region

#Region "Combo Event Handler"
	''' <summary>
	''' This handler has no Nothing check on the status bar control. When none is set, the
	''' assignment throws and the empty Catch ignores it.
	''' </summary>
	Private Sub CheckBox_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Enter
		Dim Mes As String

		Try

			Mes = MessagePrompt()

			' Display Prompt Mesasae
			StatusBarControlObject.Text = Mes
		Catch exp As Exception

		End Try
	End Sub

	Private Sub CheckBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Validated
		'----------------------------------------------
		' Display Prompt Mesasae
		'----------------------------------------------
		Try
			StatusBarControlObject.Text = ""
		Catch exp As Exception
		End Try
	End Sub

	Private Sub CheckBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		Dim frm As F1HelpWindow

		If e.KeyCode = System.Windows.Forms.Keys.F1 AndAlso F1HelpMessageValue.Length > 0 Then
			frm = New F1HelpWindow
			frm.F1HelpMessage = F1HelpMessageValue
			frm.Location = Me.PointToScreen(New Point(10, Me.Height + 3))
			frm.Show()
			frm.Focus()
		End If

	End Sub

	''' <summary>
	''' Change detection runs on every Validating, ahead of Validated. It never sets e.Cancel, so
	''' focus is never held back.
	''' </summary>
	Private Sub CheckBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Validating
		CheckValueChange()
	End Sub

	''' <summary>
	''' Keeps ValueValue in step with user clicks; PreviousValueValue keeps the value from the
	''' last ResetChangeFlag.
	''' </summary>
	Private Sub CheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.CheckedChanged
		ValueValue = Me.Checked
	End Sub

#End Region

	''' <summary>
	''' Disabling copies the current value into BackUpValue. On re-enabling with RetainValue True,
	''' the saved value is written to both the field and Checked; with RetainValue False, the box
	''' keeps its current state. For example: checked, disabled, unchecked in code, then enabled
	''' gives checked again only when RetainValue is True.
	''' </summary>
	Private Sub CheckBox_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.EnabledChanged
		If Not Me.Enabled Then
			BackUpValue = ValueValue
		Else
			If RetainValueValue Then
				ValueValue = BackUpValue
				Me.Checked = ValueValue
			End If
		End If
	End Sub

End Class
