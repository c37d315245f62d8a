' Extends the Windows Forms combo box so its items come from an array of DataRow choices, each
' with a ChoiceID column and named text columns. SetComboSet stores the rows and SetComboSetII
' fills the list from one text column. SetChoiceID, GetChoiceID and GetChoiceText translate
' between displayed text and ID. The noEvent flag suppresses SelectedIndexChanged during
' programmatic changes, since that event's handler keeps the current and previous IDs. Validating
' flags an empty selection in a red-flag list, and EnabledChanged backs up, clears and restores
' the selection.
Imports System.ComponentModel

<Serializable()> Public Class ComboBox
	Inherits System.Windows.Forms.ComboBox
	Implements IRedFlagable

	Private _RedFlagImpl As New RedFlagImpl

#Region "Public Variables and  Property"

	' Control Color
	Public RegularForeColor As System.Drawing.Color = System.Drawing.SystemColors.WindowText
	Public ErrorForeColor As System.Drawing.Color = System.Drawing.Color.Red
	Public InactiveForeColor As System.Drawing.Color = System.Drawing.SystemColors.WindowText

	''' <summary>
	''' Errors List ID 
	''' </summary>
	<ComponentModel.DefaultValue("main") , ComponentModel.Category("MiteTix") , ComponentModel.Description("Errors List ID")> _
	Public Property RedFlagListID() As String Implements IRedFlagable.RedFlagListID
		Get
			Return _RedFlagImpl.RedFlagListID
		End Get
		Set(ByVal value As String)
			_RedFlagImpl.RedFlagListID = value
		End Set
	End Property

	<ComponentModel.Category("MiteTix")> _
	<ComponentModel.Description("Container")> _
	Public Property ContainerName() As String Implements IRedFlagable.ContainerName
		Get
			Return _RedFlagImpl.ContainerName
		End Get
		Set(ByVal value As String)
			_RedFlagImpl.ContainerName = value
		End Set
	End Property

	<ComponentModel.Category("MiteTix")> _
	<ComponentModel.Description("Control Description")> _
	Public Property Description() As String Implements IRedFlagable.Description
		Get
			Return _RedFlagImpl.Description
		End Get
		Set(ByVal value As String)
			_RedFlagImpl.Description = value
		End Set
	End Property

	''' <summary>
	''' Builds the error entry from this control's Name and current Text, plus the container name
	''' and description stored in the RedFlagImpl.
	''' </summary>
	Public Function CreateRedFlagItem() As RedFlagItem Implements IRedFlagable.CreateRedFlagItem
		Return _RedFlagImpl.CreateRedFlagItem(Name, ContainerName, Description, Me.Text, "", "", 0, Me)
	End Function

	''' <summary>
	''' An empty RedFlagListID yields Nothing. ComboBox_Validating then skips all error-list updates
	''' but still sets the text color.
	''' </summary>
	<ComponentModel.Browsable(False)> _
	Public Function GetRedFlagList() As RedFlagList Implements IRedFlagable.GetRedFlagList
		Dim errorList As RedFlagList = Nothing
		If RedFlagListID.Length > 0 Then
			errorList = RedFlagListManager.GetList(RedFlagListID)
		End If
		Return errorList
	End Function

	''' <summary>
	''' Valid means some item is selected. Index -1, as left by Empty or DisableAndEmpty, counts as
	''' invalid.
	''' </summary>
	Public Function IsValueValid() As Boolean Implements IRedFlagable.IsValueValid
		Return (Me.SelectedIndex <> -1)
	End Function

	Public Function IsRedFlagEnabled() As Boolean Implements IRedFlagable.IsRedFlagEnabled
		Return (Me.Enabled AndAlso Me.Visible)
	End Function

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

	<ComponentModel.Category("MiteTix"),
	  ComponentModel.DefaultValue(False),
	  ComponentModel.Description(""),
	  ComponentModel.Browsable(True)> _
	  Public Property RetainValue() As Boolean
		Get
			Return RetainValueValue
		End Get
		Set(ByVal Value As Boolean)
			RetainValueValue = Value
		End Set
	End Property

	<ComponentModel.Browsable(False)> _
	Public Property Caption() As String
		Get
			Return CaptionValue
		End Get
		Set(ByVal Value As String)
			CaptionValue = Value
		End Set
	End Property


	''' <summary>
	''' Setting the ID selects the matching item through SetChoiceID, and the stored ID is then
	''' updated by the SelectedIndexChanged handler. It therefore stays as it was when noEvent is
	''' True or when no row matches.
	''' </summary>
	<ComponentModel.Browsable(False)> _
	Public Property SelectedChoiceID() As String
		Get
			Return (SelectedChoiceIDValue)
		End Get
		Set(ByVal Value As String)
			SetChoiceID(Value)
		End Set
	End Property

	<ComponentModel.Browsable(False)> _
	Public ReadOnly Property PrevioseChoiceID() As String
		Get
			Return (PreviousChoiceIDValue)
		End Get
	End Property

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

	''' <summary>
	''' Consulted only by SetComboSetII, when the list ends up with exactly one item. True disables
	''' the combo; False leaves its enabled state as it was.
	''' </summary>
	<ComponentModel.Category("MiteTix") _
		, ComponentModel.Description("Behavior when item count is 1") _
		, ComponentModel.DefaultValue(False)> _
		Public Property BehaviorOne() As Boolean
		Get
			Return BehaviorOneValue
		End Get
		Set(ByVal Value As Boolean)
			BehaviorOneValue = Value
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

	<ComponentModel.Description("StatusBar Control") _
		, ComponentModel.Category("MiteTix") _
	, ComponentModel.DefaultValue("")> _
	Public Property StatusBarControl() As System.Windows.Forms.Control
		Get
			Return (StatusBarControlObject)
		End Get
		Set(ByVal Value As System.Windows.Forms.Control)
			StatusBarControlObject = Value
		End Set
	End Property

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

	<ComponentModel.Category("MiteTix"), _
		 ComponentModel.DefaultValue(True), _
		 ComponentModel.Description("Is Value Changed ")> _
	 Public ReadOnly Property IsChanged() As Boolean
		Get
			' Recomputed on every read, so it reflects the current selection immediately rather
			' than the last Validating.
			Return (CheckValueChange())
		End Get
	End Property

#End Region

#Region "Protected Variables And Property"
	Protected ChoiceSetNameValue As String = ""
	''' <summary>
	''' Choice rows, each with a ChoiceID column and the text columns named by ColumnNameValue.
	''' SetComboSet must set them before the list is built or an ID is looked up by text.
	''' </summary>
	Protected ChoiceSetValue() As DataRow
	Protected ColumnNameValue As String = ""
	''' <summary>
	''' When True, OnSelectedIndexChanged returns without raising SelectedIndexChanged, so neither
	''' outside subscribers nor ComboBox_SelectedIndexChanged run. Code that changes the selection
	''' silently sets this flag around the change.
	''' </summary>
	Public noEvent As Boolean = False

	Protected SelectedChoiceIDValue As String = ""
	Protected PreviousChoiceIDValue As String = ""
	Protected BackupChoiceIDValue As String = ""

	Protected AutoHighlightValue As Boolean = True
	Protected BehaviorOneValue As Boolean = False
	Protected CaptionValue As String = ""

	Protected RetainValueValue As Boolean = False
	Protected ControlTypeValue As ControlType

	Protected PromptValuesValue() As String
	''' <summary>
	''' Prompt message object
	''' </summary>
	Protected PromptMessageValue As String = ""

	''' <summary>
	''' Language Setting
	''' </summary>
	Protected LanguageValue As LanguageTypes = LanguageTypes.English

	''' <summary>
	''' Validation check error message
	''' </summary>
	Protected ValidationErrorMessageValue As String = ""

	''' <summary>
	''' F1 Help message. This value shows when click F1.
	''' </summary>
	Protected F1HelpMessageValue As String = ""

	''' <summary>
	''' Prompt messgae display window
	''' </summary>
	Protected StatusBarControlObject As System.Windows.Forms.Control

	Protected IsChangedValue As Boolean = False

#End Region

	''' <summary>
	''' Both overrides have empty bodies, so the base class's per-item refresh and bulk item
	''' replacement do nothing. This class fills Items itself with Clear and Add.
	''' </summary>
	Protected Overrides Sub RefreshItem(ByVal index As Integer)
	End Sub

	Protected Overrides Sub SetItemsCore(ByVal items As System.Collections.IList)
	End Sub

#Region "Friend Function and Sub for private call"
	Friend Sub SetComboSet(ByVal ChoiceSetName As String, ByVal ColumnName As String, ByVal ChoiceSet As DataRow())
		ChoiceSetValue = ChoiceSet
		SetComboSetII(ChoiceSetName, ColumnName)
	End Sub

	''' <summary>
	''' Rebuilds the items from another text column of the same rows and restores the old index
	''' without raising events. The index points at the same row only when both columns are DBNull
	''' in the same rows. SelectedChoiceIDValue is not recomputed here.
	''' </summary>
	Friend Sub ChangeCombosetDueToLangauge(ByVal ColumnName As String)
		Dim i As Integer, oldNoEvent As Boolean
		Dim selectedIndex As Integer = Me.SelectedIndex
		ColumnNameValue = ColumnName
		Me.Items.Clear()
		For i = 0 To ChoiceSetValue.Length - 1
			If Not IsDBNull(ChoiceSetValue(i)(ColumnName)) Then
				Me.Items.Add(ChoiceSetValue(i)(ColumnName))
			End If
		Next i

		oldNoEvent = noEvent
		noEvent = True
		Me.SelectedIndex = selectedIndex
		noEvent = False
		noEvent = oldNoEvent

	End Sub


	''' <summary>
	''' Rebuilds the list while trying to keep the current choice. For example, rows (1, "Red"), (2,
	''' DBNull), (3, "Blue") with SelectedChoiceIDValue "3" give items Red and Blue, and
	''' GetChoiceText returns "Blue", which is selected. With ID "2", whose text is null,
	''' findChoiceID stays False and nothing is selected.
	''' </summary>
	Friend Sub SetComboSetII(ByVal ChoiceSetName As String, ByVal ColumnName As String)
		Dim i As Integer, enableValue As Boolean, findChoiceID As Boolean, SingleEnabled As Boolean, oldNoEvent As Boolean
		Dim textValue As String
		SingleEnabled = False
		ChoiceSetNameValue = ChoiceSetName
		ColumnNameValue = ColumnName
		' Captured first so the assignments below can only keep or remove enablement, never switch
		' on a combo that was disabled.
		enableValue = Me.Enabled
		findChoiceID = False

		Me.Items.Clear()
		For i = 0 To ChoiceSetValue.Length - 1
			If Not IsDBNull(ChoiceSetValue(i)(ColumnName)) Then
				Me.Items.Add(ChoiceSetValue(i)(ColumnName))
				If SelectedChoiceIDValue = ChoiceSetValue(i)("ChoiceID") Then
					findChoiceID = True
				End If
			End If
		Next i

		oldNoEvent = noEvent
		noEvent = True
		' A single item is always selected. SingleEnabled is never set to True, so with
		' BehaviorOne the combo ends up disabled whatever its earlier state.
		If Me.Items.Count = 1 Then
			Me.SelectedIndex = 0
			'Allowing binary behavior (i.e., a combobox should be disabled if the only item is blank
			'An example of this is the PK H Spec Code combobox on the TestResultDataInput form. This combobox MUST
			'be enabled because it is the only way that the user enters the difference between the two rows (1 and 2)
			If BehaviorOneValue Then
				Me.Enabled = SingleEnabled And enableValue
			Else
				Me.Enabled = True And enableValue
			End If
		Else
			If findChoiceID Then
				textValue = GetChoiceText()
				Me.SelectedItem = textValue
			Else
				Me.SelectedIndex = -1
			End If
			Me.Enabled = True And enableValue
		End If
		' The suppressed event did not update the ID, so it is derived here from the text now
		' shown. It is an empty string when no row's text matches.
		SelectedChoiceIDValue = GetChoiceID()
		noEvent = False
		noEvent = oldNoEvent

	End Sub
#End Region

#Region "My Private Function "

	''' <summary>
	''' Fills {1}, {2}, … with PromptValues entries 0, 1, …. Unmatched placeholders stay as written,
	''' and a Nothing PromptValues leaves PromptMessage unchanged.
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

#Region "Get and Set Choice Property"
	''' <summary>
	''' Linear search for the first row whose text in the current column equals the displayed text.
	''' With duplicate texts the first row's ID wins, and no match returns an empty string.
	''' </summary>
	Private Function GetChoiceID() As String
		Dim i As Integer
		Dim selectedText, selectedChoiceID As String

		selectedText = Me.Text
		selectedChoiceID = String.Empty
		For i = 0 To ChoiceSetValue.Length - 1
			If selectedText = ChoiceSetValue(i)(ColumnNameValue) Then
				selectedChoiceID = ChoiceSetValue(i)("ChoiceID")
				Exit For
			End If

		Next i
		Return selectedChoiceID
	End Function

	''' <summary>
	''' Selects the item for an ID by counting only rows with non-null text, since only those were
	''' added to Items. For rows (1, "Red"), (2, DBNull), (3, "Blue") and ID "3", the first row
	''' raises itemIndex to 1, the null row leaves it there, and index 1, "Blue", is selected. An
	''' unknown ID leaves the selection untouched.
	''' </summary>
	Private Sub SetChoiceID(ByVal ChoiceID As String)
		Dim i As Integer
		Dim itemIndex As Integer = 0
		Dim selectedText As String

		If ChoiceID = "" Then
			Me.SelectedIndex = -1
			Return
		End If

		If ChoiceSetValue Is Nothing Then
			Me.SelectedIndex = -1
			Return
		End If

		selectedText = Me.Text
		For i = 0 To ChoiceSetValue.Length - 1
			If ChoiceID = ChoiceSetValue(i)("ChoiceID") AndAlso Not IsDBNull(ChoiceSetValue(i)(ColumnNameValue)) Then
				' Uses the item index, which counts only rows that were not skipped for
				' DBNull text.
				Me.SelectedIndex = itemIndex
				Exit For
			End If
			If Not IsDBNull(ChoiceSetValue(i)(ColumnNameValue)) Then itemIndex += 1
		Next i

	End Sub

	Private Function GetChoiceText() As String
		Dim i As Integer
		Dim selectedChoiceText As String
		selectedChoiceText = String.Empty

		For i = 0 To ChoiceSetValue.Length - 1
			If SelectedChoiceIDValue = ChoiceSetValue(i)("ChoiceID") Then
				selectedChoiceText = ChoiceSetValue(i)(ColumnNameValue)
				Exit For
			End If
		Next i
		Return selectedChoiceText
	End Function
#End Region

#End Region

#Region "Public Function and Sub"


	''' <summary>
	''' Clears the selection with events enabled. When an item was selected, the
	''' SelectedIndexChanged handler moves the old ID into PreviousChoiceIDValue and recomputes the
	''' current ID.
	''' </summary>
	Public Shadows Sub Empty()
		MyBase.SelectedIndex = -1
	End Sub

	Private Function CheckValueChange() As Boolean
		If SelectedChoiceIDValue <> PreviousChoiceIDValue Then
			IsChangedValue = True
		Else
			IsChangedValue = False
		End If
		Return IsChangedValue
	End Function

	Public Sub ResetChangeFlag()
		IsChangedValue = False
		PreviousChoiceIDValue = SelectedChoiceIDValue
	End Sub

	''' <summary>
	''' The index is cleared under noEvent, so SelectedChoiceIDValue still holds the old ID when it
	''' is copied to the backup. Only after that copy is the ID emptied and the combo disabled. When
	''' Enabled actually changes, ComboBox_EnabledChanged runs before noEvent is reset here.
	''' </summary>
	Public Sub DisableAndEmpty()
		noEvent = True
		MyBase.SelectedIndex = -1
		BackupChoiceIDValue = SelectedChoiceIDValue
		SelectedChoiceIDValue = ""
		Me.Enabled = False
		noEvent = False
	End Sub

#End Region

#Region "Combo Event Handler"


	''' <summary>
	''' Runs for every unsuppressed selection change, making the ID held before the change the new
	''' PreviousChoiceIDValue. Each change therefore replaces the baseline set by ResetChangeFlag.
	''' Exceptions, such as a lookup before SetComboSet, are swallowed.
	''' </summary>
	Private Sub ComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.SelectedIndexChanged
		Try
			If Not SelectedChoiceIDValue Is Nothing Then
				PreviousChoiceIDValue = SelectedChoiceIDValue
			End If

			SelectedChoiceIDValue = GetChoiceID()
		Catch exp As Exception
		End Try
	End Sub

	''' <summary>
	''' Resets the text color first, so the error color set by Validating disappears on entry. With
	''' no status bar control, the assignment throws and the Catch ignores it.
	''' </summary>
	Private Sub ComboBox_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Enter
		Dim Mes As String

		Me.ForeColor = Me.RegularForeColor

		Try

			Mes = MessagePrompt()

			' Display Prompt Mesasae
			StatusBarControlObject.Text = Mes
		Catch exp As Exception

		End Try

	End Sub

	Private Sub ComboBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Validated
		'----------------------------------------------
		' Display Prompt Mesasae
		'----------------------------------------------
		Try
			StatusBarControlObject.Text = ""
		Catch exp As Exception
		End Try
	End Sub

	Private Sub ComboBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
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
	''' ComboBox_SelectedIndexChanged is attached to the event this base call raises, so returning
	''' early silences that handler as well.
	''' </summary>
	Protected Overrides Sub OnSelectedIndexChanged(ByVal e As System.EventArgs)
		If noEvent Then Exit Sub
		MyBase.OnSelectedIndexChanged(e)
	End Sub


	''' <summary>
	''' Runs change detection, then removes any earlier entry under this control's Name before
	''' re-checking, so a corrected selection leaves no stale entry. An empty selection sets
	''' ErrorForeColor and, when a list exists, adds a fresh entry with the current text. Validation
	''' is never cancelled.
	''' </summary>
	Private Sub ComboBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Validating
		Dim errorList As RedFlagList
		Dim redFlag As RedFlagItem

		CheckValueChange()

		errorList = GetRedFlagList()
		'Refresh any error from before
		If Not errorList Is Nothing AndAlso errorList.Contains(Me.Name) Then
			errorList.Remove(Me.Name)
		End If

		If Not IsValueValid() Then  'Selection Change
			Me.ForeColor = ErrorForeColor
			If Not errorList Is Nothing Then
				redFlag = CreateRedFlagItem()
				redFlag.CurrentValue = Me.Text
				errorList.Add(redFlag)
			End If
		Else
			Me.ForeColor = RegularForeColor
		End If

	End Sub

	''' <summary>
	''' Disabling empties the combo only when its parent is also disabled; disabling the combo
	''' alone keeps its selection. Re-enabling restores the backup only when RetainValue is
	''' True.
	''' </summary>
	''' <summary>
	''' Set while the whole form is disabled because it shows a modal dialog (Mono disables the
	''' owner form itself); the selection is kept through it.
	''' </summary>
	Private disabledWithForm As Boolean

	''' <summary>
	''' The form check comes first because a control inside a disabled form also reports its parent
	''' as not enabled, and testing the parent first would clear the selection. On re-enable with
	''' RetainValue, SetChoiceID raises SelectedIndexChanged when the index changes. That makes the
	''' restored ID the previous one and recomputes the current ID.
	''' </summary>
	Private Sub ComboBox_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.EnabledChanged
		If Not Me.Enabled Then
			If FindForm() IsNot Nothing AndAlso Not FindForm().Enabled Then
				disabledWithForm = True
			ElseIf (Not Me.Parent Is Nothing) AndAlso Not (Me.Parent.Enabled) Then
				BackupChoiceIDValue = SelectedChoiceIDValue
				noEvent = True
				MyBase.SelectedIndex = -1
				SelectedChoiceIDValue = ""
				noEvent = False
			End If
		ElseIf disabledWithForm Then
			disabledWithForm = False
		Else
			If RetainValueValue Then
				SelectedChoiceIDValue = BackupChoiceIDValue
				SetChoiceID(SelectedChoiceIDValue)
			End If
		End If
	End Sub

	Private Sub ComboBox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LostFocus

	End Sub

#End Region

End Class
