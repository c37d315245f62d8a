' Shows a modal picker that narrows one flat case table from agent to client to case and reports
' the chosen case back to an OpenCase owner. Load sets the captions and calls RefreshData.
' Selecting an agent in the combo fires the agent handler, which fills the client list and the
' case tree. Selecting a client refills the tree, and selecting a tree node stores its case ID and
' enables Delete and OK. The button handlers pass CurrentCaseID, CurrentAgentID and
' CurrentClientID to the owner's Delete_Click, OK_Click and Exit_Click, and Delete and OK are
' turned off again after each action or selection change.
#Region "Imports Statements"
Option Explicit On 

Imports System
Imports System.Collections
Imports System.ComponentModel
Imports System.Data
Imports System.Drawing
Imports System.Windows.Forms
#End Region

Public Class FrmOpenCase
	Inherits Form

#Region "Variable Declarations"
	Protected LanguageValue As LanguageTypes
	''' <summary>
	''' Flat joined table where each row carries agent, client and case columns; the Fillup methods
	''' filter and deduplicate it rather than using separate tables.
	''' </summary>
	Protected CaseDataValue As DataTable
	''' <summary>
	''' IDs of the current selection, which the buttons report; -1 for client and case means nothing
	''' is chosen.
	''' </summary>
	Protected CurrentAgentID As Integer
	Protected CurrentClientID As Integer
	Protected ParentClass As OpenCase
	Protected CurrentCaseID As Integer

	''' <summary>
	''' Maps a combo position to its agent ID, because the combo holds display strings only;
	''' FillupAgentCombo rebuilds it in the same order as the items.
	''' </summary>
	Protected htAgentIDs As New Hashtable()
#End Region

#Region "Constructor"
	Public Sub New()
		MyBase.New()

		'
		'Required for Windows Form Designer support
		'
		InitializeComponent()
	End Sub

	''' <summary>
	''' Used by OpenCase.ShowDialog; thePrt must be an OpenCase, since CType throws otherwise and
	''' the button handlers call back into it.
	''' </summary>
	Public Sub New(ByVal theLV As LanguageTypes, ByVal theCDV As DataTable, ByVal theAID As Integer, ByVal thePrt As Object)
		MyBase.New()

		'
		'Required for Windows Form Designer support
		'
		InitializeComponent()

		LanguageValue = theLV
		CaseDataValue = theCDV
		CurrentAgentID = theAID
		ParentClass = CType(thePrt, OpenCase)
	End Sub
#End Region

#Region "Form Event Handlers"
	Private Sub FrmOpenCase_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
		ManageLanguage()

		' reset all data
		RefreshData(True)
	End Sub

	''' <summary>
	''' Called through OpenCase.RefreshDialog after the owner's table changes; passes False so the
	''' current agent and client stay selected while their lists are rebuilt from the new table.
	''' </summary>
	Public Sub RefreshDialog(ByVal theCDV As DataTable)
		CaseDataValue = theCDV

		' refresh all data
		RefreshData(False)
	End Sub
#End Region

#Region "In-Place Event Handlers"
	Private Sub cmdDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDelete.Click
		ParentClass.Delete_Click(CurrentCaseID)
		' Both buttons stay off until another case node is selected, so a case cannot be reported
		' twice without reselecting it.
		SetDeleteOKStatusOff()
	End Sub

	Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
		ParentClass.OK_Click(CurrentCaseID, CurrentAgentID, CurrentClientID)
		SetDeleteOKStatusOff()
	End Sub

	Private Sub cmdExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdExit.Click
		ParentClass.Exit_Click()
	End Sub
#End Region

#Region "Refresh Data Method"
	''' <summary>
	''' Only English and French are handled; any other LanguageTypes value leaves the designer
	''' captions in place.
	''' </summary>
	Private Sub ManageLanguage()
		Select Case LanguageValue
			Case LanguageTypes.English		' English
				Text = "Open Case"		' Form Caption

				lblAgentList.Text = "Agents"		' Main Form
				lblClientList.Text = "Clients"
				lblCaseList.Text = "Cases"

				tabCase.Text = "Case"

				cmdDelete.Text = "&Delete"
				cmdOK.Text = "&OK"
				cmdExit.Text = "E&xit"

			Case LanguageTypes.French		' French
				Text = "Ouvrir Affaire"		' Form Caption

				lblAgentList.Text = "Agent"		' Main Form
				lblClientList.Text = "Client"
				lblCaseList.Text = "Affaire"

				tabCase.Text = "Affaire"

				cmdDelete.text = "&Effacer "
				cmdOK.Text = "&OK"
				cmdExit.Text = "&Sortie"

		End Select
	End Sub

       ''' <summary>
       ''' Rebuilds the agent combo and reselects CurrentAgentID; setting SelectedIndex to a new
       ''' value fires cboAgent_SelectedIndexChanged, which refills clients and cases. With bReset
       ''' the client and case selection is dropped and the tree emptied; otherwise the old client
       ''' is found by ID and reselected, which fires listClient_SelectedIndexChanged to rebuild its
       ''' cases.
       ''' </summary>
       Private Sub RefreshData(Optional ByVal bReset As Boolean = True)
           Dim i As Integer
           Dim iLIndex As Integer

           '1> fill up (refresh) Agent combo
           i = FillupAgentCombo()
           ' -1 means the current agent does not appear in the table, so the combo is left
           ' unselected.
           If (i > -1) Then
               cboAgent.SelectedIndex = i
           End If

           If bReset Then
               '	2> Reset clientID, CaseID
               CurrentClientID = -1
               CurrentCaseID = -1
               SetDeleteOKStatusOff()

               ' reset Case Tree
               trCaseTree.Nodes.Clear()
           Else
               ' 3> Set the Client List Controls
               iLIndex = GetCurrentClientIndex(CurrentClientID)
               ' The client may not be in the new data, in which case nothing is reselected.
               If (iLIndex > -1) Then
                   listClient.Items(iLIndex).Selected = True
               End If
           End If
       End Sub
#End Region

#Region "Get Index Methods"
	''' <summary>
	''' Linear search on the ListViewItem Tag, which FillupClientList sets to ClientId; returns -1
	''' when no item carries that ID.
	''' </summary>
	Private Function GetCurrentClientIndex(ByVal curID As Integer) As Integer
		Dim lvItem As ListViewItem

		For Each lvItem In listClient.Items
			If (CType(lvItem.Tag, Integer) = curID) Then
				Return lvItem.Index
			End If
		Next

		Return -1
	End Function
#End Region

#Region "Combo/List Box Methods"
	Private Sub cboAgent_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboAgent.SelectedIndexChanged
		' htAgentIDs is keyed by combo position, so this turns the visible choice into an agent ID
		' before the client and case lists are filtered by it.
		CurrentAgentID = CInt(htAgentIDs(cboAgent.SelectedIndex))

		FillupClientList()
		FillupCaseList()

		SetDeleteOKStatusOff()
	End Sub

	Private Sub listClient_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles listClient.SelectedIndexChanged
		' A ListView also raises this when items are only deselected; with nothing selected the
		' client and its cases are kept.
		If (listClient.SelectedItems.Count > 0) Then
			CurrentClientID = CType(listClient.SelectedItems(0).Tag, Integer)

			FillupCaseList()
		End If

		SetDeleteOKStatusOff()
	End Sub
#End Region

#Region "Tree View Controls Methods"
	Private Sub trCaseTree_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles trCaseTree.AfterSelect
		' The node Tag holds the row's QuoteID, so CurrentCaseID is a QuoteID value.
		CurrentCaseID = CInt(trCaseTree.SelectedNode.Tag)

		SetDeleteOKStatus()
	End Sub

	''' <summary>
	''' Raises the same report as OK with the selected case while OK is enabled, but leaves
	''' the buttons enabled.
	''' </summary>
	Private Sub trCaseTree_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles trCaseTree.DoubleClick
		If cmdOK.Enabled Then
			ParentClass.OK_Click(CurrentCaseID, CurrentAgentID, CurrentClientID)
		End If
	End Sub
#End Region

#Region "Set Controls Status Method"
	Private Sub SetDeleteOKStatusOff()
		cmdDelete.Enabled = False
		cmdOK.Enabled = False
	End Sub

	''' <summary>
	''' bOKSt is always True here, so this only turns both buttons on.
	''' </summary>
	Private Sub SetDeleteOKStatus()
		Dim bOKSt As Boolean = True

		cmdDelete.Enabled = bOKSt
		cmdOK.Enabled = bOKSt
	End Sub
#End Region

#Region "Fill Controls Methods"
	''' <summary>
	''' Sorting by Agent.AgentId makes repeated agent rows adjacent, so comparing each row with the
	''' last kept key keeps one row per agent; for example, IDs 7,3,7 sort to 3,7,7 and yield two
	''' rows. The unique rows are then listed by last name, and the return value is the combo
	''' position of CurrentAgentID, or -1.
	''' </summary>
	Private Function FillupAgentCombo() As Integer
		Dim CurRow As DataRow
		Dim theRow As DataRow
		Dim theDT As DataTable
		Dim r As Integer = -1
		Dim i As Integer = 0
		Dim SearchKey As Object = Nothing

		theDT = New DataTable()
		' Clone copies only the columns, giving an empty table with the same schema for the unique
		' rows.
		theDT = CaseDataValue.Clone()

		For Each CurRow In CaseDataValue.Select("", "Agent.AgentId ASC")
			If ((SearchKey Is Nothing) Or (SearchKey <> CurRow.Item("Agent.AgentId"))) Then
				SearchKey = CurRow.Item("Agent.AgentId")

				theRow = theDT.NewRow()
				theRow.Item("Agent.AgentId") = CurRow.Item("Agent.AgentId")

				theRow.Item("AgentCode") = CurRow.Item("AgentCode")
				theRow.Item("AgentFName") = CurRow.Item("AgentFName")
				theRow.Item("AgentLName") = CurRow.Item("AgentLName")

				theDT.Rows.Add(theRow)
			End If
		Next CurRow

		cboAgent.Items.Clear()
		htAgentIDs.Clear()

		For Each CurRow In theDT.Select("", "AgentLName ASC")
			cboAgent.Items.Add(CurRow.Item("AgentCode") & " " & CurRow.Item("AgentLName") & "," & CurRow.Item("AgentFName"))

			If (CurRow.Item("Agent.AgentId") = CurrentAgentID) Then
				r = i
			End If

			' Position i matches the item just added, keeping htAgentIDs aligned with the combo.
			htAgentIDs(i) = CurRow.Item("Agent.AgentId")
			i = i + 1
		Next CurRow

		Return r
	End Function

	''' <summary>
	''' Same dedupe pattern as the agent combo: rows for CurrentAgentID are sorted by ClientId so
	''' one row per client is kept, then shown by last name with the ClientId in each item's Tag.
	''' </summary>
	Private Sub FillupClientList()
		Dim CurRow As DataRow
		Dim theRow As DataRow
		Dim lvItem As ListViewItem
		Dim theDT As DataTable
		Dim strQuery As String
		Dim SearchKey As Object = Nothing

		theDT = New DataTable()
		theDT = CaseDataValue.Clone()

		strQuery = "Client.AgentId = Agent.AgentId AND Agent.AgentId =" & CurrentAgentID
		For Each CurRow In CaseDataValue.Select(strQuery, "ClientId ASC")
			If ((SearchKey Is Nothing) Or (SearchKey <> CurRow.Item("ClientId"))) Then
				SearchKey = CurRow.Item("ClientId")

				theRow = theDT.NewRow()
				theRow.Item("ClientId") = CurRow.Item("ClientId")

				theRow.Item("FirstName") = CurRow.Item("FirstName")
				theRow.Item("LastName") = CurRow.Item("LastName")
				theRow.Item("DateOfBirth") = CurRow.Item("DateOfBirth")

				theDT.Rows.Add(theRow)
			End If
		Next CurRow

		listClient.Items.Clear()
		For Each CurRow In theDT.Select("", "LastName ASC")
			lvItem = New ListViewItem()
			lvItem.Tag = CurRow.Item("ClientId")
			lvItem.Text = CurRow.Item("LastName") & "," & CurRow.Item("FirstName")

			listClient.Items.Add(lvItem)
			lvItem.SubItems.Add(CurRow.Item("LastName") & "," & CurRow.Item("FirstName"))
		Next CurRow

		listClient.HeaderStyle = ColumnHeaderStyle.None
	End Sub

	''' <summary>
	''' Each table row matching the current agent and client becomes one root node, labelled by
	''' Description and tagged with its QuoteID; rows are not deduplicated here.
	''' </summary>
	Private Sub FillupCaseList()
		Dim CurRow As DataRow
		Dim theDT As DataTable
		Dim strQuery As String
		Dim theNode As TreeNode

		theDT = New DataTable()

		strQuery = "Client.AgentId = " & CurrentAgentID & "AND ClientId =" & CurrentClientID

		' Cleared first so the tree holds only the current client's cases.
		trCaseTree.Nodes.Clear()
		For Each CurRow In CaseDataValue.Select(strQuery, "Description ASC")
			theNode = trCaseTree.Nodes.Add(CurRow.Item("Description"))
			theNode.Tag = CurRow.Item("QuoteID")
		Next CurRow

		' expand them all
		trCaseTree.ExpandAll()
	End Sub
#End Region

End Class
