' Wraps the case-picking form as a component. A host sets Language, CaseData and CurrentAgentID,
' then calls ShowDialog, which builds a fresh FrmOpenCase from those values and shows it modally.
' The form calls Delete_Click, OK_Click and Exit_Click, which re-raise them as OnDeleteCase,
' OnOKCase and OnExitCase for the host. From those handlers the host can replace CaseData and call
' RefreshDialog, or call CloseDialog to end the modal loop.
#Region "Imports Statements"
Option Explicit On 

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Drawing
#End Region

Public Enum LanguageTypes
	English						' English
	French						' French
End Enum

<Serializable()> _
Public Class OpenCase
	Inherits Component
	Implements IExtenderProvider

#Region "Variable Declarations"
	Protected LanguageValue As LanguageTypes
	Protected CaseDataValue As DataTable
	Protected CurrentAgentIDValue As Integer

	''' <summary>
	''' Starts as a form from the parameterless constructor so RefreshDialog and CloseDialog have an
	''' object before ShowDialog; ShowDialog replaces it.
	''' </summary>
	Protected OpenCaseDialog As New FrmOpenCase()
#End Region

#Region "Delegates and Events declarations"
	Public Delegate Sub delegateDeleteCase(ByVal sender As Object, ByVal e As Integer)
	Public Event OnDeleteCase As delegateDeleteCase

	''' <summary>
	''' OnOKCase arguments are, in order, the case, agent and client IDs.
	''' </summary>
	Public Delegate Sub delegateOKCase(ByVal sender As Object, ByVal e1 As Integer, ByVal e2 As Integer, ByVal e3 As Integer)
	Public Event OnOKCase As delegateOKCase

	Public Delegate Sub delegateExitCase(ByVal sender As Object)
	Public Event OnExitCase As delegateExitCase
#End Region

#Region "Implementations for the IExtenderProvider members"
	''' <summary>
	''' Returns False for every object, so no extender properties appear on other controls.
	''' </summary>
	Public Function CanExtend(ByVal extendee As Object) As Boolean Implements IExtenderProvider.CanExtend
		Return False
	End Function
#End Region

#Region "Language property Implementation"
	Public Property Language() As LanguageTypes
		Get
			Return LanguageValue
		End Get
		Set(ByVal Value As LanguageTypes)
			LanguageValue = Value
		End Set
	End Property
#End Region

#Region "CaseData property Implementation"
	Public Property CaseData() As DataTable
		Get
			Return CaseDataValue
		End Get
		Set(ByVal Value As DataTable)
			CaseDataValue = Value
		End Set
	End Property
#End Region

#Region "CurrentAgentID property Implementation"
	Public Property CurrentAgentID() As Integer
		Get
			Return CurrentAgentIDValue
		End Get
		Set(ByVal Value As Integer)
			CurrentAgentIDValue = Value
		End Set
	End Property
#End Region

#Region "Dialog open Method"
	Public Sub ShowDialog()
		' The previous form is disposed because each call builds a new one carrying the current
		' property values.
		If Not OpenCaseDialog Is Nothing Then OpenCaseDialog.Dispose()
		OpenCaseDialog = New FrmOpenCase(LanguageValue, CaseDataValue, CurrentAgentID, Me)
		OpenCaseDialog.ShowDialog()
	End Sub

	Public Sub RefreshDialog()
		' Reloads from CaseDataValue, so CaseData must be set first for the form to see new rows.
		OpenCaseDialog.RefreshDialog(CaseDataValue)
	End Sub

	Public Sub CloseDialog()
		OpenCaseDialog.Close()
	End Sub
#End Region

#Region "Dialog Event Methods"
	Public Sub Delete_Click(ByVal iCaseID As Integer)
		RaiseEvent OnDeleteCase(Me, iCaseID)
	End Sub

	Public Sub OK_Click(ByVal iCaseID As Integer, ByVal iAgentID As Integer, ByVal iClientID As Integer)
		RaiseEvent OnOKCase(Me, iCaseID, iAgentID, iClientID)
	End Sub

	Public Sub Exit_Click()
		RaiseEvent OnExitCase(Me)
	End Sub
#End Region

End Class
