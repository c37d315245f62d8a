Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Data.OleDb
Imports MiteTix
Imports MiteTix.Controls
Imports MiteTix.Utilities

''' <summary>
''' frmInvIll members that GMWB and InvIllustrator share word for word; InvIllustrator compiles
''' this file by link.
''' </summary>
Partial Class frmInvIll

    ''' <summary>
    ''' Adds a text column to a table of agentclient.csm when an older file lacks it.
    ''' </summary>
    Private Sub UpdateACForSource(ByVal tableName As String, ByVal columnName As String, ByVal columnType As DAO.DataTypeEnum, ByVal size As Integer)
        Dim objCn As New OleDbConnection(agentConnectionString)
        Dim objDR As OleDbDataReader
        Dim i As Integer
        Dim found As Boolean = False
        objCn.Open()
        objDR = New OleDbCommand("SELECT * FROM " & tableName & " WHERE 1=0", objCn).ExecuteReader()
        For i = 0 To objDR.FieldCount - 1
            If objDR.GetName(i).ToLower = columnName.ToLower Then found = True
        Next
        objDR.Close()
        If Not found And columnType = DAO.DataTypeEnum.dbText Then
            Dim cmd As New OleDbCommand("ALTER TABLE " & tableName & " ADD COLUMN " & columnName & " TEXT(" & size.ToString & ")", objCn)
            cmd.ExecuteNonQuery()
        End If
        objCn.Close()
    End Sub

    ''' <summary>
    ''' The form caption from the caption table, followed by the agent's name once one is known.
    ''' </summary>
    Private Function GetTitle() As String
        Dim s As String = TitleEx1.GetFormCaption()
        Dim agentName As String = GetAgentFLName()
        If agentName <> "" Then
            s = s & " - " & agentName
        End If
        Return s
    End Function

    Private Sub SwitchLanguage()
        If Language = LanguageTypes.English Then
            Language = LanguageTypes.French
        Else
            Language = LanguageTypes.English
        End If
    End Sub

    ''' <summary>
    ''' Moves the focus off the current field so its Validated rules run before a toolbar or menu
    ''' action reads the form.
    ''' </summary>
    Private Sub SwitchFocus()
        txtClFName.Focus()
        btnF9.Focus()
    End Sub

    ''' <summary>
    ''' This form's list and the lists of its dialogs, in the shape the open code reads.
    ''' </summary>
    Private Sub FillListArray()
        myUDT.FillControlList(Me)
        ControlList = myUDT.ControlList
        ' Cleared first because SortedList.Add throws on a duplicate key, and the keys from
        ' the last save would still be there.
        ListArray.Clear()
        ListArray.Add(Me.Name, ControlList)

        ' The three sub-dialog lists are stored under fixed keys next to this form's name so
        ' one quote carries every screen.
        ListArray.Add("frmProjSal", projSalUDT.ControlList)
        ListArray.Add("frmProjValue", projvalueudt.ControlList)
        ListArray.Add("fromSpecialProv", specialprov.ControlList)
    End Sub

    Private Sub SaveUserDataToDB()
        Dim myQuote As New QuoteSave
        FillListArray()
        myQuote.ListArray = ListArray
        Dim newID As Integer = QuoteID
        myQuote.SaveToDB(agentConnectionString, mapleConnectionString, newID, QuoteName, txtClFName.Value, txtClLName.Value, GetYYYYMMDD_DOB())
        QuoteID = newID
        ResetChangeFlags()
        isNewedOne = False
    End Sub

    Private Function GetYYYYMMDD_DOB() As Integer
        Dim d As Date = txtClAge.Value
        Return d.Year * 10000 + d.Month * 100 + d.Day
    End Function

    Private Sub ResetChangeFlags(ByVal parent As Control)
        Dim c As Control
        For Each c In parent.Controls
            If TypeOf c Is TextBoxNumber Then
                CType(c, TextBoxNumber).ResetChangeFlag()
            ElseIf TypeOf c Is TextBoxString Then
                CType(c, TextBoxString).ResetChangeFlag()
            ElseIf TypeOf c Is MiteTix.Controls.ComboBox Then
                CType(c, MiteTix.Controls.ComboBox).ResetChangeFlag()
            ElseIf TypeOf c Is MiteTix.Controls.CheckBox Then
                CType(c, MiteTix.Controls.CheckBox).ResetChangeFlag()
            ElseIf TypeOf c Is MiteTix.Controls.RadioButton Then
                CType(c, MiteTix.Controls.RadioButton).ResetChangeFlag()
            ElseIf TypeOf c Is DatePicker Then
                CType(c, DatePicker).ResetChangeFlag()
            ElseIf TypeOf c Is DatePicker2 Then
                CType(c, DatePicker2).ResetChangeFlag()
            ElseIf c.Controls.Count > 0 Then
                ResetChangeFlags(c)
            End If
        Next
    End Sub

    Private Sub AddSoftlandingError(ByVal aControl As Control)
        If Not SoftLandingErrors.Contains(aControl.Name) Then
            SoftLandingErrors.Add(aControl.Name, aControl)
        End If
    End Sub

    Private Sub RemoveSoftladingError(ByVal aControl As Control)
        SoftLandingErrors.Remove(aControl.Name)
    End Sub

    Friend Sub DeleteFile(ByVal fileName As String)
        Try
            If fileName <> "" AndAlso File.Exists(fileName) Then File.Delete(fileName)
        Catch ex As Exception
            Debug.WriteLine("DeleteFile")
        End Try
    End Sub

    ''' <summary>
    ''' A product or a province chosen applies the rules again.
    ''' </summary>
    Private Sub ProductOrProvince_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cboAccPrd.SelectedIndexChanged, cboClProv.SelectedIndexChanged, cboPOPrd.SelectedIndexChanged
        myBizRule.GeneralRule()
    End Sub

    ''' <summary>
    ''' Lists the invalid fields; Go To puts the focus on the one the user picked.
    ''' </summary>
    Private Sub CallSoftLanding()
        Dim frmSoftLanding As New frmSoftLanding(mainModule.Language, connectionString, TempFolder, MFSName, SoftLandingErrors)
        frmSoftLanding.ShowDialog(Me)
        If frmSoftLanding.aControl IsNot Nothing Then
            Dim aControl As Control = frmSoftLanding.aControl
            If aControl.CanFocus Then aControl.Focus()
        End If
        ' A form shown with ShowDialog is not disposed on close. aControl is read first, then
        ' the form is disposed here.
        frmSoftLanding.Dispose()
    End Sub

End Class
