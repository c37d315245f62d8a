' Loads agent details and agent preferences either from an OLE DB database or from serialized
' files, depending on the SaveToDB setting, and fills the form from saved cases and default
' quotes. It also manages the eight chart bitmaps used by reports, handles the Cut, Copy and Paste
' menus, and keeps age and year fields in step with each other. GetAgentID reads the current agent
' from the LastCase table, and both agent loaders use that ID. GoToPDF reads the preference list,
' so GetAgentPrefUDT must fill that list first. Chart images are generated on demand through
' CreateReportImage and deleted when the form closes.
#Region "Imports" 
Imports MiteTix
Imports MiteTix.Utilities
Imports System.IO
Imports System.Data.OleDb
Imports System.Windows.Forms.Application
Imports Config
Imports System.Configuration
Imports QuoteAssessment
Imports OpenCase.OpenCase
Imports MiteTix.Controls
Imports AgentInfoDB
#End Region

Partial Public Class frmInvIll
    Inherits System.Windows.Forms.Form

#Region "Declarations"

#End Region

#Region "Quote Save Code For _Open Case Form"

    ''' <summary>
    ''' When SaveToDB is "ON" (in any letter case), reads the agent row for the ID from GetAgentID
    ''' and copies its columns into agentUDT.ControlList under control-style keys. For example, the
    ''' AgentMI column is stored as AgentInitial. Otherwise the list is taken from the
    ''' SOAP-serialized agent file.
    ''' </summary>
    Private Sub GetAgentUDT()
        If (mainModule.ConfigSetting.GetConfigValue("SaveToDB").ToUpper = "ON") Then
            Dim connection2 As OleDbConnection = New OleDbConnection(agentConnectionString)
            Dim agentID As String = GetAgentID()

            Dim sSQL As String = "Select * from agent where agentID=?"
            Dim command As OleDbCommand
            Dim reader As OleDbDataReader

            connection2.Open()
            command = New OleDbCommand(sSQL, connection2)
            ' GetAgentID returns "0" rather than a blank when no numeric ID exists, so CInt
            ' receives a numeric string. OleDb binds the "?" placeholder by position, so the
            ' parameter name here is only a label.
            command.Parameters.AddWithValue("@agentID", CInt(agentID))
            reader = command.ExecuteReader()
            ' When no row matches, ControlList keeps whatever it held before this call.
            If reader.HasRows Then
                reader.Read()
                ' The list is cleared first, so a repeated call replaces the earlier agent values
                ' instead of adding to them.
                agentUDT.ControlList.Clear()
                ' Values are stored exactly as the reader returns them, so an empty database
                ' column arrives as DBNull.Value, not as Nothing or an empty string.
                agentUDT.ControlList.Add("AgentCode", reader.Item("AgentCode"))
                agentUDT.ControlList.Add("AgentFName", reader.Item("AgentFName"))
                agentUDT.ControlList.Add("AgentLName", reader.Item("AgentLName"))
                agentUDT.ControlList.Add("AgentInitial", reader.Item("AgentMI"))
                agentUDT.ControlList.Add("AgentQualification", reader.Item("Qualification"))
                agentUDT.ControlList.Add("AgentTitle", reader.Item("Title"))
                agentUDT.ControlList.Add("AgentBusPhNo", reader.Item("BusinessPhone"))
                agentUDT.ControlList.Add("AgentBusPhNoExt", reader.Item("Extension"))
                agentUDT.ControlList.Add("AgentEmail", reader.Item("Email"))
                agentUDT.ControlList.Add("AgentFaxNo", reader.Item("Fax"))
                agentUDT.ControlList.Add("AgentCellNo", reader.Item("CellNo"))
                agentUDT.ControlList.Add("AgentHomeNo", reader.Item("HomeNo"))
                agentUDT.ControlList.Add("Agency", reader.Item("AgencyName"))
                agentUDT.ControlList.Add("AgentAddress1", reader.Item("Address1"))
                agentUDT.ControlList.Add("AgentAddress2", reader.Item("Address2"))
                agentUDT.ControlList.Add("AgentAddress3", reader.Item("Address3"))
                agentUDT.ControlList.Add("AgentCity", reader.Item("City"))
                agentUDT.ControlList.Add("AgentProvince", reader.Item("Province"))
                agentUDT.ControlList.Add("AgentPostalCode", reader.Item("PostalCode"))
            End If

            connection2.Close()
        Else
            Dim myQS1 As New QuoteSave
            ' Any load failure is ignored. The control list is then taken from the QuoteSave
            ' object in whatever state the failed load left it.
            Try
                myQS1.LoadFile(AgentDatFile, SerializeFileType.Soap)
            Catch ex As Exception
            End Try
            agentUDT.ControlList = myQS1.ListArray
        End If
    End Sub
    ''' <summary>
    ''' Follows the same DB-or-file pattern as GetAgentUDT. In the DB branch the only key stored is
    ''' chkGoToPDF, holding the string "True" when the GoToPDF column equals "YES" ignoring case,
    ''' and "False" otherwise. For example, "yes" gives "True" and "No" gives "False". The file
    ''' branch reads a binary-serialized file rather than a SOAP one.
    ''' </summary>
    Private Sub GetAgentPrefUDT()
        If (mainModule.ConfigSetting.GetConfigValue("SaveToDB").ToUpper = "ON") Then
            Dim connection2 As OleDbConnection = New OleDbConnection(agentConnectionString)
            Dim agentID As String = GetAgentID()

            Dim sSQL As String = "Select * from AgentPreferences where agentID=?"
            Dim command As OleDbCommand
            Dim reader As OleDbDataReader

            connection2.Open()
            command = New OleDbCommand(sSQL, connection2)
            command.Parameters.AddWithValue("@agentID", CInt(agentID))
            reader = command.ExecuteReader()
            If reader.HasRows Then
                reader.Read()
                agentPrefUDT.ControlList.Clear()
                ' DBNull.ToString gives an empty string, so a null GoToPDF column yields "False"
                ' instead of failing.
                agentPrefUDT.ControlList.Add("chkGoToPDF", (reader.Item("GoToPDF").ToString.ToUpper = "YES").ToString)
            End If
            connection2.Close()
        Else
            Dim myQS1 As New QuoteSave
            Try
                myQS1.LoadFile(agentPrefFile, SerializeFileType.Binary)
            Catch ex As Exception
            End Try
            agentPrefUDT.ControlList = myQS1.ListArray
        End If
    End Sub
    ''' <summary>
    ''' Resolves the GeneragePDFDirectly app setting, compared in upper case. "A" always gives True,
    ''' "O" defers to the agent's chkGoToPDF preference, and any other value gives False. For
    ''' example, the setting "o" with a preference of "true" gives True. The preference is only
    ''' meaningful after GetAgentPrefUDT has run.
    ''' </summary>
    Private Function GoToPDF() As Boolean
        Dim bResult As Boolean = False
        Dim sAgentOverwrite As String = System.Configuration.ConfigurationManager.AppSettings("GeneragePDFDirectly").ToString.ToUpper

        If sAgentOverwrite = "A" Then  'Auto
            bResult = True

        ElseIf sAgentOverwrite = "O" Then 'Option
            ' A missing preference key is treated as no preference, so the result stays False.
            If agentPrefUDT.ControlList("chkGoToPDF") IsNot Nothing Then
                If agentPrefUDT.ControlList("chkGoToPDF").ToString.ToUpper = "TRUE" Then
                    bResult = True
                End If
            Else   'new aded agent do not have pref in db 
                bResult = False
            End If
        Else   'N Never
            bResult = False

        End If
        Return bResult
    End Function

    ''' <summary>
    ''' Returns True only when both AgentFName and AgentLName are present in ReportList and are
    ''' non-blank after trimming. Because bHideHead is always False, "bResult And bHideHead" forces
    ''' False, and the loop stops at the first missing or blank name. For example, a first name of "
    ''' " returns False without checking the last name.
    ''' </summary>
    Private Function CheckReportabilityAgentInfo() As Boolean
        Dim sData As String
        Dim sList() As String
        Dim bResult As Boolean = True
        Dim bHideHead As Boolean = False

        'agent 
        sList = {"AgentFName", "AgentLName"}

        For caI As Integer = 0 To sList.Length - 1
            If ReportList(sList(caI)) Is Nothing Then
                bResult = bResult And bHideHead
                Exit For
            Else
                sData = ReportList(sList(caI)).ToString
                sData = sData.Trim
                If sData.Length = 0 Then
                    bResult = bResult And bHideHead
                    Exit For
                End If
            End If
        Next

        Return bResult
    End Function

#End Region

#Region "Validation Events for ClientInfo"


    ''' <summary>
    ''' When age validation fails, the numeric mirror field txtClAge2 is reset to 0 with empty text,
    ''' so later rules never see a stale age.
    ''' </summary>
    Private Sub txtClAge_ValidationFailed(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtClAge.ValidationFailed
        txtClAge2.Value = 0
        txtClAge2.Text = ""

    End Sub

    ''' <summary>
    ''' Despite its name, this handler is wired to txtClAge.ValidationSucceeded. It copies the
    ''' computed age into txtClAge2 before the limit rules run, so those rules see the new age.
    ''' </summary>
    Private Sub dpClDOB_ValidationSucceeded(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtClAge.ValidationSucceeded

        txtClAge2.Value = CDbl(txtClAge.Age)
        myBizRule.LimitRule()

    End Sub

    ''' <summary>
    ''' Recomputes the income-start fields and the deposit end age and year from the new birth date.
    ''' GeneralRule runs last so it sees all of the recomputed values.
    ''' </summary>
    Private Sub dpClDOB_DateValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtClAge.DateValueChanged

        txtClAge2.Value = CDbl(txtClAge.Age)
        UpdateIncomeStartAge()
        UpdateAgeYearValues()
        myBizRule.GeneralRule()
    End Sub
    ''' <summary>
    ''' Opens a modal zoom dialog for the FV chart. The dialog receives the TempFolder path of the
    ''' "Zm"-prefixed chart, and the image is loaded into its PictureBox1 from memory. The dialog is
    ''' disposed once it closes.
    ''' </summary>
    Private Sub pctChartFV_DoubleClick(ByVal sender As Object, _
  ByVal e As System.EventArgs) Handles pctChartFV.DoubleClick
        Dim zoomChart As New frmZoomChart(mainModule.Language, connectionString, TempFolder, Me.MFSName, TempFolder + "\Zm" + myBizRule.sFVchartName)
        myBizRule.ShowImageFromMemStream("Zm" + myBizRule.sFVchartName, zoomChart.PictureBox1)
        zoomChart.ShowDialog()
        zoomChart.Dispose()
    End Sub


#End Region

#Region "Form Closing"
    'shutting down report server if open and delete image files for a report.
    Private Sub frmInvIll_Closed(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles Me.Closed

        ' A positive m_wndRep means a report server was started. Shutdown errors are swallowed so
        ' that the image and chart files below are still deleted.
        If m_wndRep > 0 Then
            Try
                objReportInstance.ShutdownServer()
            Catch ex As System.Exception

            End Try
        End If

        DeleteReportImages()
        DeleteChartFiles()
    End Sub

    ''' <summary>
    ''' Requests the eight report bitmaps: s1 and s2, each in fv and wa forms, plus an _F variant of
    ''' each. These are the same eight names that CopyReportImages and DeleteReportImages use.
    ''' </summary>
    Friend Sub CreateReportImages()
        CreateReportImage("s1fv.bmp")
        CreateReportImage("s2fv.bmp")
        CreateReportImage("s1wa.bmp")
        CreateReportImage("s2wa.bmp")

        CreateReportImage("s1fv_F.bmp")
        CreateReportImage("s2fv_F.bmp")
        CreateReportImage("s1wa_F.bmp")
        CreateReportImage("s2wa_F.bmp")

    End Sub

    ''' <summary>
    ''' Generates a chart when its file is missing, or when isNewReportForChart is set. In the
    ''' second case all eight images are deleted first. For example, with the flag True and all
    ''' eight files present, the first call deletes all of them, regenerates s1fv.bmp and clears the
    ''' flag. The next seven calls then find their files missing and regenerate them. With the flag
    ''' False, existing files are reused.
    ''' </summary>
    Public Sub CreateReportImage(ByVal fileName As String)
        Dim chartNeeded As Boolean = False

        If File.Exists(Me.ReportImages_Folder & "\" & fileName) Then
            If isNewReportForChart Then
                chartNeeded = True
                DeleteReportImages()
            Else
                chartNeeded = False
            End If
        Else
            chartNeeded = True
        End If

        If chartNeeded Then
            Call GetChart0(fileName)
            ' The flag is cleared after any generation, including one caused only by a missing
            ' file, so the delete-all step happens at most once per new report.
            isNewReportForChart = False
        End If

    End Sub

    Private Sub CopyReportImages()

        CopyReportImage("s1fv.bmp")
        CopyReportImage("s2fv.bmp")
        CopyReportImage("s1wa.bmp")
        CopyReportImage("s2wa.bmp")

        CopyReportImage("s1fv_F.bmp")
        CopyReportImage("s2fv_F.bmp")
        CopyReportImage("s1wa_F.bmp")
        CopyReportImage("s2wa_F.bmp")

    End Sub


    ''' <summary>
    ''' The folders are compared ignoring case, so the same folder written in a different letter
    ''' case is never copied onto itself.
    ''' </summary>
    Private Sub CopyReportImage(ByVal fn As String)
        If TempFolder.ToUpper = ReportImages_Folder.ToUpper Then
        Else
            CopyFile(TempFolder, ReportImages_Folder, fn, True)
        End If
    End Sub

    ''' <summary>
    ''' This list has to match the names in CreateReportImages. CreateReportImage relies on this
    ''' method clearing every image so that the other images get regenerated.
    ''' </summary>
    Private Sub DeleteReportImages()
        'this is the deleting reports images

        DeleteFile(ReportImages_Folder & "\s1fv.bmp")
        DeleteFile(ReportImages_Folder & "\s2fv.bmp")
        DeleteFile(ReportImages_Folder & "\s1wa.bmp")
        DeleteFile(ReportImages_Folder & "\s2wa.bmp")

        DeleteFile(ReportImages_Folder & "\s1fv_F.bmp")
        DeleteFile(ReportImages_Folder & "\s2fv_F.bmp")
        DeleteFile(ReportImages_Folder & "\s1wa_F.bmp")
        DeleteFile(ReportImages_Folder & "\s2wa_F.bmp")

    End Sub

    Private Sub frmInvIll_Resize(ByVal sender As Object, _
                ByVal e As System.EventArgs) Handles Me.Resize

        Try
            ' Auto-scroll is switched on when either dimension drops below 1000 by 720. This
            ' handler never switches it off again when the form grows.
            If Me.Size.Width < 1000 Or Me.Size.Height < 720 Then
                Me.AutoScroll = True
            End If
        Catch ex As System.Exception
            Debug.WriteLine("frmInvIll_Resize")
        End Try
        
    End Sub

#End Region

#Region "4.4.15 ClientInfo - LWA"
    ''' <summary>
    ''' Acts only when the first LWA type is selected. If the spouse-DOB box is checked while the
    ''' spouse date still holds the default Date value, the spouse date is seeded from the client's
    ''' date before GeneralRule runs.
    ''' </summary>
    Private Sub chkSpDOB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSpDOB.CheckedChanged
        'Fixed SpouseDOB problem
        If Me.cboLWAType.SelectedIndex = 0 Then '0 - Single
            If Me.chkSpDOB.Checked = True And _
               Me.txtSpAge.Value.Date = CDate(Nothing) Then
                Me.txtSpAge.Value = Me.txtClAge.Value
            End If
            myBizRule.GeneralRule()
        End If
    End Sub
#End Region

#Region "4.4.17 RPAP"
    Private Sub txtAccReqRt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub txtAccReqRt_LostFocus(ByVal sender As Object, _
      ByVal e As System.EventArgs)
    End Sub

#End Region

#Region "Menu Highlight"

    ''' <summary>
    ''' Only the two custom text box types are cut, using late binding on Object. Every other
    ''' control type, including ArrayContainerEx, does nothing.
    ''' </summary>
    Private Sub mnuCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCut.Click
        Dim myControl As Object
        myControl = Me.ActiveControl

        If TypeOf myControl Is MiteTix.Controls.CheckBox Then
            Exit Sub
        ElseIf TypeOf myControl Is MiteTix.Controls.DatePicker Then
            Exit Sub
        ElseIf TypeOf myControl Is MiteTix.Controls.DateCombos Then
            Exit Sub
        ElseIf TypeOf myControl Is MiteTix.Controls.RadioButton Then
            Exit Sub
        ElseIf TypeOf myControl Is MiteTix.Controls.TextBoxNumber Then
            myControl.Cut()
        ElseIf TypeOf myControl Is MiteTix.Controls.TextBoxString Then
            myControl.Cut()
        ElseIf TypeOf myControl Is MiteTix.Controls.ComboBox Then
            Exit Sub
        ElseIf TypeOf myControl Is MiteTix.Controls.ArrayContainerEx Then

        End If
    End Sub
    ''' <summary>
    ''' Places the selected text of either custom text box on the clipboard. All other control types
    ''' are ignored.
    ''' </summary>
    Private Sub mnuCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopy.Click
        Dim myControl As Object
        myControl = Me.ActiveControl

        If TypeOf myControl Is MiteTix.Controls.CheckBox Then
            Exit Sub
        ElseIf TypeOf myControl Is MiteTix.Controls.DatePicker Then
            Exit Sub
        ElseIf TypeOf myControl Is MiteTix.Controls.DateCombos Then
            Exit Sub
        ElseIf TypeOf myControl Is MiteTix.Controls.RadioButton Then
            Exit Sub
        ElseIf TypeOf myControl Is MiteTix.Controls.TextBoxNumber Then
            Clipboard.SetDataObject(myControl.SelectedText)
        ElseIf TypeOf myControl Is MiteTix.Controls.TextBoxString Then
            Clipboard.SetDataObject(myControl.SelectedText)
        ElseIf TypeOf myControl Is MiteTix.Controls.ComboBox Then
            Exit Sub
        ElseIf TypeOf myControl Is MiteTix.Controls.ArrayContainerEx Then

        End If
    End Sub
    ''' <summary>
    ''' A numeric box accepts clipboard text only if myIsNumeric accepts it. Because that function
    ''' takes its string ByRef, the box receives the cleaned form. For example, "$1,234.50" under
    ''' English is assigned as "1234.50". A string box takes the clipboard text unchanged.
    ''' </summary>
    Private Sub mnuPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPaste.Click
        Dim myControl As Object
        Dim d As IDataObject = Clipboard.GetDataObject()
        myControl = Me.ActiveControl
        Dim myValue As String = Nothing

        If TypeOf myControl Is MiteTix.Controls.CheckBox Then
            Exit Sub
        ElseIf TypeOf myControl Is MiteTix.Controls.DatePicker Then
            Exit Sub
        ElseIf TypeOf myControl Is MiteTix.Controls.DateCombos Then
            Exit Sub
        ElseIf TypeOf myControl Is MiteTix.Controls.RadioButton Then
            Exit Sub
        ElseIf TypeOf myControl Is MiteTix.Controls.TextBoxNumber Then
            If d.GetDataPresent(DataFormats.Text) Then
                myValue = d.GetData(DataFormats.Text)
                If myIsNumeric(myValue, mainModule.Language) Then
                    myControl.value = myValue
                End If
            End If
        ElseIf TypeOf myControl Is MiteTix.Controls.TextBoxString Then
            If d.GetDataPresent(DataFormats.Text) Then
                myControl.value = d.GetData(DataFormats.Text)
            End If
        ElseIf TypeOf myControl Is MiteTix.Controls.ComboBox Then
            Exit Sub
        ElseIf TypeOf myControl Is MiteTix.Controls.ArrayContainerEx Then

        End If
    End Sub
    ' migrate from French version, 20060902
    Public Function myIsNumeric(ByRef s As String, ByVal l As LanguageTypes) As Boolean
        ' Removes "$" and surrounding spaces, then applies language-specific separator handling
        ' before calling IsNumeric. The caller's string is replaced by the cleaned value only when
        ' it tests numeric, and is otherwise left as it was.
        Dim result As Boolean = False
        Dim myS As String = s

        myS = myS.Replace("$", "")
        myS = myS.Trim()

        If l = LanguageTypes.English Then
            myS = myS.Replace(",", "")
            If IsNumeric(myS) Then
                s = myS
                result = True
            End If
        Else
            ' Under non-English input, commas become points, spaces become commas, and those
            ' commas are then dropped. For example, "1 234,56" becomes "1 234.56", then
            ' "1,234.56", then "1234.56".
            myS = myS.Replace(",", ".")
            myS = myS.Replace(" ", ",")

            myS = myS.Replace(",", "")

            If IsNumeric(myS) Then
                s = myS
                result = True
            End If
        End If
        Return result
    End Function

#End Region

#Region "Check Garbage"

    ''' <summary>
    ''' The body is empty, so calls to this method record nothing.
    ''' </summary>
    Sub EvWrite(ByVal source As String, ByVal msg As String, ByVal evType As EventLogEntryType)
    End Sub

#End Region

#Region "Garbage Collection"

    ''' <summary>
    ''' Forces a full collection and then blocks until pending finalizers have run.
    ''' </summary>
    Sub CollectGarbage()
        System.GC.Collect()
        System.GC.WaitForPendingFinalizers()
    End Sub

#End Region

#Region "Start_File_Open/File_Save _ as_Quote_File_End"

#End Region

#Region "Calculation"

    ''' <summary>
    ''' Runs the calculation with a wait cursor and acts on its status code. A code of 0 continues
    ''' to CallSoftLanding. A code of -3 clears the GMWB grid table and shows the rule 3 error. A
    ''' code of -5 shows the rule 5 error only when iscalc is True. Any other code produces no
    ''' follow-up.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As System.Object, _
              ByVal e As System.EventArgs) Handles mnuCalculation.Click
        Me.Cursor = Cursors.WaitCursor
        SwitchFocus()

        Dim result As Integer
        result = CalculationII()

        Me.Cursor = Cursors.Arrow

        If result = 0 Then
            CallSoftLanding()
        ElseIf result = -3 Then
            GridDataTableGMWB.Clear()
            ShowRule3Error()
        ElseIf result = -5 And iscalc Then
            ShowRule5Error()
        End If

    End Sub

#End Region

#Region "Open Case Form"

    Private Sub mnuImport_Click(ByVal sender As System.Object, _
                        ByVal e As System.EventArgs) Handles mnuImport.Click
        DoFileOpenProcess()

    End Sub
    Private Sub mnuExport_Click(ByVal sender As System.Object, _
                ByVal e As System.EventArgs) Handles mnuExport.Click
        SaveAsQuote()

    End Sub

    ''' <summary>
    ''' e1 is the chosen quote ID and e2 the agent ID recorded as the last case; e3 is not used. Old
    ''' data is cleared before loading, and change flags are reset after the controls are filled so
    ''' the freshly loaded case does not count as edited. The dialog closes whether or not an ID was
    ''' chosen.
    ''' </summary>
    Private Sub OpenCase2_OnOKCase(ByVal sender As System.Object, _
    ByVal e1 As Integer, ByVal e2 As Integer, ByVal e3 As Integer) Handles OpenCase2.OnOKCase

        If e1 > 0 Then
            ControlListTmp.Clear()

            ClearDataGridandPictures()

            Me.QuoteID = e1
            DeserializeUserDatafromDB(Me.mapleConnectionString, Me.QuoteID)

            ResetChangeFlags()
            GetSessionData()
            Dim aq As New AgentClientQuote
            aq.connectionString = mapleConnectionString
            aq.UpDateLastCase("AgentID", e2.ToString)
            aq = Nothing
        End If
        OpenCase2.CloseDialog()

    End Sub
    ''' <summary>
    ''' After deleting, the case table is re-read and the dialog refreshed, so the deleted quote
    ''' disappears from the list.
    ''' </summary>
    Private Sub OpenCase2_OnDeleteCase(ByVal sender As Object, ByVal e As Integer) Handles OpenCase2.OnDeleteCase
        If e > 0 Then
            Dim aq As New AgentClientQuote
            aq.connectionString = mapleConnectionString
            aq.DeleteQuote(e, "Quote")
            OpenCase2.CaseData = aq.GetDataTable("qAgentClientQuote")

            OpenCase2.RefreshDialog()
            aq = Nothing
            ResetChangeFlags()
        End If
    End Sub

    Private Sub OpenCase2_OnExitCase(ByVal sender As Object) Handles OpenCase2.OnExitCase
        OpenCase2.CloseDialog()
    End Sub

#End Region

#Region "Database Save"

    ''' <summary>
    ''' Loads a default quote and fills the form from it. A ListArray of exactly 4 entries, or of at
    ''' most 2, is treated as keyed by form name, and this form's sub-list is used. Any other count
    ''' of 3 or more is used directly as the control list, so 3 uses the whole list. Combo boxes are
    ''' fed before InitAll and FillControls so their choices exist before values are set.
    ''' </summary>
    Private Sub DeserializeDefaultDatafromDB(ByVal quoteConnectionString As String, ByVal quoteID As Integer)
        CalcResult = Nothing
        Dim myQS1 As New QuoteSave
        myQS1.LoadDefaultsFromDB(Me.TempFolder, quoteConnectionString, quoteID)
        If myQS1.ListArray.Count = 4 Then
            myUDT.ControlList = CType(myQS1.ListArray(Me.Name), SortedList)
        ElseIf myQS1.ListArray.Count > 2 Then
            myUDT.ControlList = myQS1.ListArray
        Else
            myUDT.ControlList = CType(myQS1.ListArray(Me.Name), SortedList)
        End If
        'Calling FeedupComboBoxes for setup the controls - scp for audit trail
        myBizRule.FeedUpComboBoxes()

        myBizRule.InitAll(Me)
        myUDT.FillControls(Me)
        FillFromRuleLists()

        isNewedOne = False
        ResetChangeFlags()
    End Sub

    ''' <summary>
    ''' Does the same as DeserializeDefaultDatafromDB, but reads a saved user quote through
    ''' LoadFromDB instead of the defaults. The count rules and the call order are the same.
    ''' </summary>
    Private Sub DeserializeUserDatafromDB(ByVal quoteConnectionString As String, ByVal quoteID As Integer)

        CalcResult = Nothing
        Dim myQS1 As New QuoteSave
        myQS1.LoadFromDB(Me.TempFolder, quoteConnectionString, quoteID)
        If myQS1.ListArray.Count = 4 Then
            myUDT.ControlList = CType(myQS1.ListArray(Me.Name), SortedList)
        ElseIf myQS1.ListArray.Count > 2 Then
            myUDT.ControlList = myQS1.ListArray
        Else
            myUDT.ControlList = CType(myQS1.ListArray(Me.Name), SortedList)
        End If

        'Calling FeedupComboBoxes for setup the controls - scp for audit trail
        myBizRule.FeedUpComboBoxes()

        myBizRule.InitAll(Me)
        myUDT.FillControls(Me)
        FillFromRuleLists()

        isNewedOne = False
        ResetChangeFlags()
    End Sub

#End Region

#Region " Get AgentID"

    ''' <summary>
    ''' Reads the LastCase value stored under the key AgentID. The result is "0" when there is no
    ''' row or the value is not numeric. A numeric value is normalised through Int32, so "007" is
    ''' returned as "7".
    ''' </summary>
    Friend Function GetAgentID() As String
        Dim locstr As String
        Dim sSQL As String

        sSQL = "SELECT MyValue FROM LastCase WHERE MyKey ='AgentID'"

        Dim MyConnection As OleDbConnection
        Dim MyCommand As OleDbCommand
        Dim MyReader As OleDbDataReader

        MyConnection = New OleDbConnection(agentConnectionString)
        MyConnection.Open()
        MyCommand = New OleDbCommand(sSQL, MyConnection)
        MyReader = MyCommand.ExecuteReader()
        If MyReader.HasRows Then
            MyReader.Read()
            locstr = MyReader.Item("MyValue").ToString
        Else
            locstr = "0"
        End If

        If IsNumeric(locstr) Then
            Dim rs As Integer
            rs = Convert.ToInt32(locstr)
            locstr = rs.ToString
        Else : locstr = "0"
        End If

        MyCommand = Nothing
        MyConnection.Close()
        MyConnection = Nothing
        Return locstr
    End Function

#End Region

#Region "Timer"

    ''' <summary>
    ''' Each tick advances the progress bar by one, and the timer disables itself once the bar
    ''' reaches 100.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If fProgress2.ProgressBar1.Value >= 100 Then
            Timer1.Enabled = False
        Else
            fProgress2.ProgressBar1.Value += 1
        End If
    End Sub

#End Region

#Region "Link Database with Command File"

    ''' <summary>
    ''' Decompresses the MFS file from the startup folder into TempFolder\mfs.tmp before linking,
    ''' because both message tables in the help database are linked to that decompressed file.
    ''' </summary>
    Public Sub LinkMessageTables()
        Dim xceed As New CMyXCeed
        Dim strMDB As String
        Dim strMFS As String
        Dim sDbName As String
        Dim sMapleName As String

        strMDB = Application.StartupPath & "\" & HelpMessagesDBName
        strMFS = TempFolder & "\mfs.tmp"
        sDbName = "belvino"
        sMapleName = "maple"

        CMyXCeed.XCeedInit()
        CMyXCeed.DoDecompress(Application.StartupPath & "\" & MFSName, strMFS)
        xceed = Nothing

        mainModule.LinkTable(strMDB, "F1HelpMsgs", sDbName, strMFS, "F1HelpMsgs", sMapleName)
        mainModule.LinkTable(strMDB, "PromptMsgs", sDbName, strMFS, "PromptMsgs", sMapleName)
    End Sub

#End Region

#Region "Refresh Tables"

    ''' <summary>
    ''' Only when SaveToDB is "ON": links the Agent, Client and LastCase tables between the two .csm
    ''' files in PermFolder.
    ''' </summary>
    Public Sub RefreshAgentClientTable()

        If (mainModule.ConfigSetting.GetConfigValue("SaveToDB").ToUpper = "ON") Then
            Dim strMDB As String
            Dim strMFS As String
            Dim sDbName As String
            Dim sMapleName As String

            strMDB = Me.PermFolder & "\agentclient.csm"
            strMFS = Me.PermFolder & "\maple.csm"
            sDbName = "sagan"
            sMapleName = "maple"

            mainModule.LinkTable(strMDB, "Agent", sDbName, strMFS, "Agent", sMapleName)
            mainModule.LinkTable(strMDB, "Client", sDbName, strMFS, "Client", sMapleName)
            mainModule.LinkTable(strMDB, "LastCase", sDbName, strMFS, "LastCase", sMapleName)
        End If
    End Sub

#End Region

#Region "Shell open document"

    ''' <summary>
    ''' Opens the file with the program associated with it through the shell "open" verb, in a
    ''' normal window.
    ''' </summary>
    Private Sub OpenSomething(ByVal fileName As String)
        Dim aProcess As New System.Diagnostics.Process
        aProcess.StartInfo.FileName = fileName
        aProcess.StartInfo.Verb = "open"
        aProcess.StartInfo.WindowStyle = ProcessWindowStyle.Normal
        aProcess.Start()
    End Sub

#End Region

#Region "Date Convert"

    ''' <summary>
    ''' Builds the date text by hand: day and month padded to two digits, year to four, joined with
    ''' slashes. The result does not depend on the current culture's date format.
    ''' </summary>
    Private Function GetDDMMYYYY(ByVal d As Date) As String
        Dim [cDate] As String
        Dim cMonth, cDay As String
        [cDate] = Format(d.Year, "0000")
        cMonth = Format(d.Month, "00")
        cDay = Format(d.Day, "00")
        Return cDay & "/" & cMonth & "/" & [cDate]
    End Function

#End Region

#Region "User Guide"


    ''' <summary>
    ''' Opens the English guide when the language is English and the French guide for any other
    ''' language. Any failure to launch it shows an frmOK message, titled in English or French.
    ''' </summary>
    Private Sub mnuUserGuide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUserGuide.Click
        Dim aProcess As New System.Diagnostics.Process

        Try
            If mainModule.Language = LanguageTypes.English Then
                aProcess.StartInfo.FileName = Me.UserGuideENG
            Else
                aProcess.StartInfo.FileName = Me.UserGuideFR
            End If
            aProcess.StartInfo.Verb = "open"
            aProcess.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            aProcess.Start()
        Catch ex As Exception
            Dim f As New frmOK(mainModule.Language, Me.connectionString, Me.TempFolder, Me.MFSName, "UserGuideError")
            If mainModule.Language = LanguageTypes.English Then
                f.Text = "User's Guide"
            ElseIf mainModule.Language = LanguageTypes.French Then
                f.Text = "Guide de l'utilisateur"
            End If
            f.ShowDialog(Me)
            f.Dispose()
        End Try


    End Sub

    ''' <summary>
    ''' Recomputes the income-start age and year, then reapplies the limit rules to the new values.
    ''' </summary>
    Private Sub dpIncomeStartDate_DateValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        UpdateIncomeStartAge()
        myBizRule.LimitRule()
    End Sub

    ''' <summary>
    ''' Uses only the year parts of the dates. For example, with a birth year Y, deposits starting
    ''' in Y+60 and income starting in Y+70, cAge is 70, dAge is 60 and the income year is 70-60+1 =
    ''' 11. When the picker is hidden, nothing changes here.
    ''' </summary>
    Private Sub UpdateIncomeStartAge()
        If Me.dpIncomeStartDate.Visible Then
            Dim cAge As Integer
            cAge = Me.dpIncomeStartDate.Value.Year - Me.txtClAge.Value.Year
            Dim cYear As Integer
            Dim dAge As Integer
            dAge = Me.dpIPDDpstStartDate.Value.Year - Me.txtClAge.Value.Year
            cYear = (cAge - dAge) + 1
            Me.txtIncAtAge.Value = cAge
            Me.txtIncAtYear.Value = cYear
        End If
    End Sub

    ''' <summary>
    ''' Keeps the deposit-end age and year consistent using year = age - (deposit start year - birth
    ''' year) + 1. With an offset of 60, an end age of 65 gives year 6, and "C_Year" inverts this so
    ''' that year 6 gives age 65. Any other choice behaves like "C_Age". The income fields are
    ''' synced the same way only when the income-start date picker is hidden.
    ''' </summary>
    Private Sub UpdateAgeYearValues()
        If Me.cboDpstEndAt.SelectedChoiceID = "C_Age" Then
            Me.txtSubDepEndYear.Value = Me.txtSubDepEndAge.Value - (Me.dpIPDDpstStartDate.Value.Year - txtClAge.Value.Year) + 1
            myBizRule.LimitRule()
            If Not Me.dpIncomeStartDate.Visible Then
                Me.txtIncAtYear.Value = Me.txtIncAtAge.Value - (Me.dpIPDDpstStartDate.Value.Year - txtClAge.Value.Year) + 1
            End If
            myBizRule.LimitRule()
        ElseIf Me.cboDpstEndAt.SelectedChoiceID = "C_Year" Then
            Me.txtSubDepEndAge.Value = Me.txtSubDepEndYear.Value + (Me.dpIPDDpstStartDate.Value.Year - txtClAge.Value.Year) - 1
            myBizRule.LimitRule()
            If Not Me.dpIncomeStartDate.Visible Then
                Me.txtIncAtAge.Value = Me.txtIncAtYear.Value + (Me.dpIPDDpstStartDate.Value.Year - txtClAge.Value.Year) - 1
            End If
            myBizRule.LimitRule()
        Else
            Me.txtSubDepEndYear.Value = Me.txtSubDepEndAge.Value - (Me.dpIPDDpstStartDate.Value.Year - txtClAge.Value.Year) + 1
            myBizRule.LimitRule()
            If Not Me.dpIncomeStartDate.Visible Then
                Me.txtIncAtYear.Value = Me.txtIncAtAge.Value - (Me.dpIPDDpstStartDate.Value.Year - txtClAge.Value.Year) + 1
            End If
            myBizRule.LimitRule()

        End If

    End Sub

    ''' <summary>
    ''' Maps 1, 2 and 3 to quote IDs 1000, 2000 and 3000, and any other number leaves the ID at 0.
    ''' Returns True only when the row exists and its TV column is not DBNull. When no row is found,
    ''' result keeps its default of False. The ByRef argument is never modified.
    ''' </summary>
    Friend Function GetdefaultYN(ByRef Defaultnumber As Integer) As Boolean
        Dim defaultQuoteID As Integer
        Select Case Defaultnumber
            Case 1
                defaultQuoteID = 1000
            Case 2
                defaultQuoteID = 2000
            Case 3
                defaultQuoteID = 3000

        End Select

        Dim result As Boolean
        Dim mysql As String = "SELECT * FROM DefaultQuote WHERE QuoteID = ?"
        Dim MyConnection As OleDbConnection
        Dim MyCommand As OleDbCommand
        Dim MyReader As OleDbDataReader
        MyConnection = New OleDbConnection(DefaultConnectionString)
        MyConnection.Open()
        MyCommand = New OleDbCommand(mysql, MyConnection)
        MyCommand.Parameters.AddWithValue("@QuoteID", defaultQuoteID)
        MyReader = MyCommand.ExecuteReader()
        If MyReader.HasRows Then
            MyReader.Read()
            If MyReader.Item("TV") Is System.DBNull.Value Then
                result = False
            Else : result = True
            End If
        End If
        MyCommand = Nothing

        MyConnection.Close()
        MyConnection = Nothing
        Return result

    End Function

#End Region

End Class
