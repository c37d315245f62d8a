' Holds the investment illustration form's logic for deciding when results must be recalculated,
' loading agent details and saved cases, and managing the chart images a report uses. The
' CheckReCalcab* functions compare current control values and tables with the snapshot in
' ControlListTmp, and the three-argument overloads chain so that a True from an earlier check is
' passed straight through. Loading a case from the database resets CalcResult, refills the UDT
' lists and controls, and then resets the change flags. Report images are created on demand in
' ReportImages_Folder and deleted when the form closes, and the clipboard menus and the age
' controls keep their fields consistent.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Threading
Imports MiteTix.Controls
Imports MiteTix.Calculation
Imports System.Collections
Imports MiteTix.Utilities
Imports System.IO.Ports
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

Partial Public Class frmInvIll
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' OleDb connection used both for the agent table and for the LastCase table that GetAgentID
    ''' reads.
    ''' </summary>
    Private agentConnectionString As String
    ''' <summary>
    ''' Connection to the quote store, used when a case is opened, deleted or recorded as the
    ''' agent's last case.
    ''' </summary>
    Private mapleConnectionString As String
    ''' <summary>
    ''' Calculation results, set to Nothing whenever a case is loaded so results from the previous
    ''' case are not kept.
    ''' </summary>
    Private CalcResult(,,) As Double
    Private AgentDatFile As String
    ''' <summary>
    ''' Keyed values read by CheckReportabilityAgentInfo, which looks up the agent's first and last
    ''' name by key.
    ''' </summary>
    Private ReportList As New SortedList
    Private projvalueudt As UDTSortedList
    Private specialprov As UDTSortedList
    Private GridDataTable As New DataTable("ResultGrid")

    ''' <summary>
    ''' A value above zero makes the Closed handler shut down the report server before the report
    ''' images are deleted.
    ''' </summary>
    Private m_wndRep As Integer
    ''' <summary>
    ''' Late-bound report object; ShutdownServer is called on it only when m_wndRep is positive.
    ''' </summary>
    Private objReportInstance As Object
    'Reporting Code

    Private fProgress2 As frmProgress2
    ''' <summary>
    ''' Folder that saved cases are loaded from and that report images are copied out of.
    ''' </summary>
    Private TempFolder As String

    ''' <summary>
    ''' Folder holding the four report chart JPEGs that are created, copied and deleted in this
    ''' file.
    ''' </summary>
    Private ReportImages_Folder As String

    ''' <summary>
    ''' When False, a -5 result from CalculationII is ignored instead of showing the rule 5 error.
    ''' </summary>
    Private iscalc As Boolean


    ''' <summary>
    ''' Returns True when an enabled, visible control differs from its saved value in
    ''' ControlListTmp, and False for a hidden or disabled control. The thread culture is switched
    ''' to en-CA for the comparisons so number and date conversions use one fixed format, and it is
    ''' restored before returning. An enabled, visible control of a type not listed below keeps the
    ''' initial True and counts as changed.
    ''' </summary>
    Private Function CheckReCalcablity2(ByVal aControl As Control) _
                                    As Boolean
        Dim bChanged As Boolean = True
        Dim bEnabled As Boolean = False

        Dim c As System.Globalization.CultureInfo = _
                  System.Threading.Thread.CurrentThread.CurrentCulture
        System.Threading.Thread.CurrentThread.CurrentCulture = _
            New System.Globalization.CultureInfo("en-CA", False)

        If aControl.Enabled And aControl.Visible = True Then
            bEnabled = True
        End If

        If bEnabled Then

            ' DatePicker keeps two snapshot entries, the age under the control name and the date
            ' under name & "_Date"; both must match for the control to count as unchanged.
            If TypeOf aControl Is MiteTix.Controls.DatePicker Then
                Dim d1 As MiteTix.Controls.DatePicker
                d1 = aControl


                If _
                    d1.Age = ControlListTmp(aControl.Name) Then
                    If _
                        d1.Value = ControlListTmp(aControl.Name & "_Date") Then
                        bChanged = False
                    Else
                        bChanged = True
                    End If
                Else
                    bChanged = True

                End If

            ElseIf TypeOf aControl Is MiteTix.Controls.DatePicker2 Then
                Dim d1b As MiteTix.Controls.DatePicker2
                d1b = aControl

                If _
                d1b.Value = ControlListTmp(aControl.Name) Then
                    If _
                        d1b.Value = ControlListTmp(aControl.Name) Then
                        bChanged = False
                    Else
                        bChanged = True
                    End If
                Else
                    bChanged = True
                End If

            ElseIf TypeOf aControl Is MiteTix.Controls.DateCombos Then
                Dim d2 As DateCombos
                d2 = aControl

                If _
                    d2.Value = ControlListTmp(aControl.Name) Then
                    bChanged = False
                Else
                    bChanged = True

                End If

            ElseIf TypeOf aControl Is MiteTix.Controls.TextBoxNumber Then
                ' The snapshot is converted to Double before the compare, so a stored "1500"
                ' matches a Value of 1500.
                Dim d3 As TextBoxNumber
                d3 = aControl
                If _
                d3.Value = Convert.ToDouble(ControlListTmp(aControl.Name)) Then
                    bChanged = False
                Else
                    bChanged = True

                End If

            ElseIf TypeOf aControl Is MiteTix.Controls.ComboBox Then
                Dim d4 As MiteTix.Controls.ComboBox
                d4 = aControl

                If _
                    d4.SelectedChoiceID = ControlListTmp(aControl.Name) Then
                    bChanged = False
                Else
                    bChanged = True
                End If

            ElseIf TypeOf aControl Is MiteTix.Controls.CheckBox Then
                Dim d5 As MiteTix.Controls.CheckBox
                d5 = aControl

                ' A missing snapshot entry counts as a change. Otherwise both sides are compared
                ' as strings, so a stored "True" matches a checked box.
                If ControlListTmp(aControl.Name) Is Nothing Then
                    bChanged = True
                Else

                    Dim bValue As Boolean = d5.Value
                    If bValue.ToString = ControlListTmp(aControl.Name).ToString Then
                        bChanged = False
                    Else
                        bChanged = True
                    End If
                End If

            ElseIf TypeOf aControl Is MiteTix.Controls.ArrayContainerEx Then
                Dim d6 As MiteTix.Controls.ArrayContainerEx
                d6 = aControl

                ' Compares object identity, not contents: only the same DataTable instance that
                ' was stored counts as unchanged.
                If d6.dt Is ControlListTmp(aControl.Name) Then
                    bChanged = False
                Else
                    bChanged = True
                End If
            End If

        Else
            bChanged = False
        End If


        ' Restores the culture saved at the start so the rest of the form keeps formatting values
        ' in the user's culture.
        System.Threading.Thread.CurrentThread.CurrentCulture = c

        Return bChanged

    End Function

    ''' <summary>
    ''' Chained overload: a True bCompare from an earlier check is returned unchanged, and only a
    ''' False result leads to comparing the two tables.
    ''' </summary>
    Private Function CheckReCalcablity3(ByVal dtTmp As DataTable, _
        ByVal dt As DataTable, _
        ByVal bCompare As Boolean) _
                    As Boolean
        Dim bChanged As Boolean = True

        If bCompare Then
            bChanged = True
        Else
            bChanged = CheckReCalcablity3(dtTmp, dt)
        End If

        Return bChanged

    End Function

    ''' <summary>
    ''' Same chaining as CheckReCalcablity3: True passes through, otherwise a difference in the
    ''' "txtUnlockAmount" entry between the two lists gives True.
    ''' </summary>
    Private Function CheckReCalcability4(ByVal Myreader As SortedList, _
        ByVal Mycheck As SortedList, _
        ByVal bCompare As Boolean) _
                    As Boolean
        Dim bTrue As Boolean

        bTrue = bCompare
        If bTrue Then
            Return True
        Else

            bTrue = (Myreader("txtUnlockAmount")) = (Mycheck("txtUnlockAmount"))
            If bTrue Then
                Return False
            Else
                Return True
            End If

        End If

    End Function

    ''' <summary>
    ''' Chained check on the "rbReceive" entry: True when bcompare is already True or when the two
    ''' lists hold different values for that key.
    ''' </summary>
    Private Function CheckReCalcability5(ByVal myreader As SortedList, _
        ByVal mycheck As SortedList, _
        ByVal bcompare As Boolean) _
                    As Boolean

        Dim bTrue As Boolean

        bTrue = bcompare
        If bTrue Then

            Return True
        Else

            bTrue = myreader("rbReceive") = mycheck("rbReceive")
            If bTrue Then
                Return False
            Else
                Return True

            End If

        End If

    End Function

    ''' <summary>
    ''' Chained check on the "rbTransfer" entry, with the same pass-through rule as the other
    ''' chained checks.
    ''' </summary>
    Private Function CheckReCalcability6(ByVal myreader As SortedList, _
        ByVal mycheck As SortedList, _
        ByVal bcompare As Boolean) _
                    As Boolean

        Dim bTrue As Boolean
        bTrue = bcompare

        If bTrue Then
            Return True

        Else
            bTrue = myreader("rbTransfer") = mycheck("rbTransfer")
            If bTrue Then
                Return False

            Else
                Return True
            End If
        End If

    End Function

    ''' <summary>
    ''' Two tables with different row counts always count as changed. With equal counts the rows are
    ''' compared pairwise by position on the "Value1" column only, and the loop stops at the first
    ''' difference. Two empty tables return False.
    ''' </summary>
    Private Function CheckReCalcablity3(ByVal dtTmp As DataTable, ByVal dt As DataTable) As Boolean
        'compare two table
        'if one of the "value1" columns are different
        'Return true 
        Dim bChanged As Boolean = False

        If dtTmp.Rows.Count <> dt.Rows.Count Then
            bChanged = True
            Return bChanged
        End If

        Dim RowIdx As Integer = 0

        For RowIdx = 0 To dtTmp.Rows.Count - 1
            If dtTmp.Rows(RowIdx)("Value1") <> dt.Rows(RowIdx)("Value1") Then
                bChanged = True
                Exit For
            End If
        Next

        Return bChanged
    End Function


    ''' <summary>
    ''' Both names must be non-empty for a report; a name of only spaces still passes because the
    ''' text is not trimmed.
    ''' </summary>
    Private Function CheckReportabilityClientNames() As Boolean
        Dim bOK As Boolean = False
        If _
        txtClFName.Text = "" Or _
        txtClLName.Text = "" Then
            bOK = False
        Else
            bOK = True
        End If
        Return bOK
    End Function

    ''' <summary>
    ''' Joins the agent's first and last name with a space and skips any name that has no entry.
    ''' Trim removes the trailing separator, so "Ann" with no last name gives "Ann" and two missing
    ''' names give "".
    ''' </summary>
    Private Function GetAgentFLName() As String
        Dim s As String = ""
        Dim fnlnames() As String = New String(1) {}
        fnlnames(0) = "AgentFName"
        fnlnames(1) = "AgentLName"

        For i As Integer = 0 To fnlnames.Length - 1
            If Me.agentUDT.ControlList(fnlnames(i)) IsNot Nothing Then
                s &= Me.agentUDT.ControlList(fnlnames(i)).ToString & " "
            End If
        Next
        s = s.Trim
        Return s
    End Function

    ''' <summary>
    ''' Fills agentUDT.ControlList with agent details, from the agent table when the SaveToDB
    ''' setting is "ON" in any letter case, and otherwise from the SOAP file at AgentDatFile.
    ''' </summary>
    Private Sub GetAgentUDT()
        If _
        mainModule.ConfigSetting.GetConfigValue("SaveToDB").ToUpper = "ON" Then

            Dim agentID As String
            Dim SQLstring As String
            Dim MyCommand As OleDbCommand
            Dim objCn As OleDbConnection
            Dim objDR As OleDbDataReader

            objCn = New OleDbConnection(agentConnectionString)
            ' GetAgentID opens its own connection and returns a whole number as a string, or "0"
            ' when nothing usable is stored.
            agentID = GetAgentID()
            SQLstring = "Select * from agent where agentID=?"
            objCn.Open()
            MyCommand = New OleDbCommand(SQLstring, objCn)
            MyCommand.Parameters.AddWithValue("@agentID", Convert.ToInt32(agentID))
            objDR = MyCommand.ExecuteReader()

            ' Only the first matching row is read. When no row matches, ControlList keeps its
            ' previous contents because Clear is reached only after a row is found.
            If _
            objDR.HasRows Then
                objDR.Read()

                agentUDT.ControlList.Clear()

                ' Database column names are mapped onto the form's key names; for example AgentMI
                ' is stored as AgentInitial and AgencyName as Agency.
                agentUDT.ControlList.Add("AgentCode", objDR("AgentCode"))
                agentUDT.ControlList.Add("AgentFName", objDR("AgentFName"))
                agentUDT.ControlList.Add("AgentLName", objDR("AgentLName"))
                agentUDT.ControlList.Add("AgentInitial", objDR("AgentMI"))
                agentUDT.ControlList.Add("AgentQualification", objDR("Qualification"))
                agentUDT.ControlList.Add("AgentTitle", objDR("Title"))
                agentUDT.ControlList.Add("AgentBusPhNo", objDR("BusinessPhone"))
                agentUDT.ControlList.Add("AgentBusPhNoExt", objDR("Extension"))
                agentUDT.ControlList.Add("AgentEmail", objDR("Email"))
                agentUDT.ControlList.Add("AgentFaxNo", objDR("Fax"))
                agentUDT.ControlList.Add("AgentCellNo", objDR("CellNo"))
                agentUDT.ControlList.Add("AgentHomeNo", objDR("HomeNo"))
                agentUDT.ControlList.Add("Agency", objDR("AgencyName"))
                agentUDT.ControlList.Add("AgentAddress1", objDR("Address1"))
                agentUDT.ControlList.Add("AgentAddress2", objDR("Address2"))
                agentUDT.ControlList.Add("AgentAddress3", objDR("Address3"))
                agentUDT.ControlList.Add("AgentCity", objDR("City"))
                agentUDT.ControlList.Add("AgentProvince", objDR("Province"))
                agentUDT.ControlList.Add("AgentPostalCode", objDR("PostalCode"))

            End If

            objCn.Close()

        Else

            Dim s As New QuoteSave
            ' A failed load is swallowed, so ListArray is still assigned below from whatever the
            ' QuoteSave object holds.
            Try
                s.LoadFile(AgentDatFile, MiteTix.SerializeFileType.Soap)
            Catch ex As Exception

            End Try

            agentUDT.ControlList = s.ListArray
        End If

    End Sub

    ''' <summary>
    ''' Returns True only when both "AgentFName" and "AgentLName" are present in ReportList and are
    ''' non-blank after trimming. The function's own return value is still False when a name fails,
    ''' so ANDing it into bOK forces the result to False before the loop exits.
    ''' </summary>
    Private Function CheckReportabilityAgentInfo() As Boolean
        CheckReportabilityAgentInfo = False

        Dim fnlnames() As String = New String(1) {}
        Dim i As Integer
        fnlnames(0) = "AgentFName"
        fnlnames(1) = "AgentLName"
        Dim bOK As Boolean = True
        Dim s As String
        For i = 0 To fnlnames.Length - 1
            If Me.ReportList(fnlnames(i)) Is Nothing Then
                bOK = bOK And CheckReportabilityAgentInfo

                Exit For
            End If

            s = Me.ReportList(fnlnames(i)).ToString
            s = s.Trim

            If s.Length = 0 Then
                bOK = bOK And CheckReportabilityAgentInfo

                Exit For
            End If
        Next
        Return bOK
    End Function


    Private Sub txtClAge_Validated(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles txtClAge.Validated
        myBizRule.GeneralRule()
    End Sub

    Private Sub txtClAge_ValidationSucceeded(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles txtClAge.ValidationSucceeded
        ' Keeps the numeric age box in step with the age the date picker works out from the date
        ' of birth.
        txtClAge2.Enable()

        txtClAge2.Value = txtClAge.Age

    End Sub

    ''' <summary>
    ''' Syncs the age box back into the date picker when the user types an age instead of a date.
    ''' </summary>
    Private Sub txtClAge2_ValidationSucceeded(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles txtClAge2.ValidationSucceeded

        ' With no date entered, the picker is first seeded with IllustrationDate so GetDOBfromAge
        ' has a date to work from.
        If txtClAge.DateFieldText = "" Then
            txtClAge.Value = IllustrationDate
        End If

        ' The date of birth is rebuilt only when the typed age differs, so an unchanged age leaves
        ' an exact birth date alone.
        If _
        txtClAge.Age <> txtClAge2.Value Then
            txtClAge.GetDOBfromAge(CInt(txtClAge2.Value))
        End If

        ' The warning uses the "AgeOver80Message" resource keys but is shown at an age of 90 or
        ' more.
        If _
        txtClAge.Age >= 90 Then
            ShowMessage("title_AgeOver80Message", "AgeOver80Message")
        End If
        ' The income start age is updated before the general business rules run again.
        UpdateIncomeStartAge()
        myBizRule.GeneralRule()
    End Sub

    ''' <summary>
    ''' Same sync as ValidationSucceeded, run when the date itself changes.
    ''' </summary>
    Private Sub txtClAge_DateValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtClAge.DateValueChanged

        txtClAge2.Enable()
        txtClAge2.Value = txtClAge.Age
        If _
        txtClAge.Age >= 90 Then
            ShowMessage("title_AgeOver80Message", "AgeOver80Message")
        End If
        UpdateIncomeStartAge()
        myBizRule.GeneralRule()
    End Sub

    Private Sub pctChartFV_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles pctChartFV.HandleCreated
    End Sub


    'cerrar el caso 
    Private Sub frmInvIll_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' The report server is shut down before the image files are deleted. Any error is ignored
        ' so that the cleanup below still runs.
        If m_wndRep > 0 Then
            'Shutdown the Report Server first - Important and mandatory.
            Try
                objReportInstance.ShutdownServer()
            Catch ex As Exception
            End Try

        End If
        DeleteReportImages()
        DeleteChartFiles()
    End Sub

    'Chart
    Friend isNewReportForChart As Boolean
    ''' <summary>
    ''' Date used to seed the client's date of birth when only an age is entered.
    ''' </summary>
    Friend IllustrationDate As Date

    ''' <summary>
    ''' Creates the two chart images for the current language; French names carry an "_F" suffix.
    ''' </summary>
    Friend Sub CreateReportImages()

        If mainModule.Language = LanguageTypes.English Then
            CreateReportImage("rffv.jpg")
            CreateReportImage("rtfv.jpg")
        Else
            CreateReportImage("rffv_F.jpg")
            CreateReportImage("rtfv_F.jpg")
        End If
    End Sub

    ''' <summary>
    ''' Regenerates an image when its file is missing, or when it exists and isNewReportForChart is
    ''' set. In that case DeleteReportImages removes all four files, so the second call from
    ''' CreateReportImages finds its file gone and regenerates it too, even though the first call
    ''' already cleared the flag.
    ''' </summary>
    Public Sub CreateReportImage(ByVal fileName As String)

        Dim bCreateImage As Boolean = False
        If _
        System.IO.File.Exists(ReportImages_Folder & "\" & fileName) Then
            If Me.isNewReportForChart Then
                bCreateImage = True
                DeleteReportImages()
            Else
                bCreateImage = False
            End If

        Else

            bCreateImage = True

        End If

        If bCreateImage Then
            Me.GetChart0(fileName)
            isNewReportForChart = False
        End If

    End Sub


    Private Sub CopyReportImages()
        If mainModule.Language = LanguageTypes.English Then
            CopyReportImage("rtfv.jpg")
            CopyReportImage("rffv.jpg")
        Else
            CopyReportImage("rtfv_F.jpg")
            CopyReportImage("rffv_F.jpg")
        End If
    End Sub

    ''' <summary>
    ''' Nothing is copied when both folders are the same path in any letter case, since the file
    ''' would be copied onto itself.
    ''' </summary>
    Private Sub CopyReportImage(ByVal fn As String)
        If _
        TempFolder.ToUpper = ReportImages_Folder.ToUpper Then
            Exit Sub
        End If

        CopyFile(TempFolder, _
            ReportImages_Folder, _
            fn, _
            True)
    End Sub

    ''' <summary>
    ''' Deletes both language variants, so a language switch leaves no stale images behind.
    ''' </summary>
    Private Sub DeleteReportImages()
        DeleteFile(ReportImages_Folder & "\" & "rtfv.jpg")
        DeleteFile(ReportImages_Folder & "\" & "rffv.jpg")
        DeleteFile(ReportImages_Folder & "\" & "rtfv_F.jpg")
        DeleteFile(ReportImages_Folder & "\" & "rffv_F.jpg")
    End Sub


    ''' <summary>
    ''' Turns on scrolling once the form is smaller than 1005 by 720. Nothing here turns it off
    ''' again when the form grows.
    ''' </summary>
    Private Sub frmInvIll_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            If Size.Width < 1005 Or Size.Height < 720 Then
                AutoScroll = True

            End If

        Catch ex As Exception
            Debug.WriteLine("frmInvIll_Resize")
        End Try

    End Sub

    ''' <summary>
    ''' Handles the CheckedChanged event of the chkSpDOB control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.EventArgs" /> instance containing the event data.</param>
    Private Sub chkSpDOB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSpDOB.CheckedChanged
        'Default the DOB if not entered.
        If chkSpDOB.Checked And txtSpAge.Value.Date = Date.MinValue Then
            ' When the spouse box is checked and no spouse date has been set (Date.MinValue), the
            ' client's date is copied in as a default.
            txtSpAge.Value = txtClAge.Value
        End If
        myBizRule.GeneralRule()
    End Sub


    Private Sub txtAccReqRt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub txtAccReqRt_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
    'cerrar el caso ( fin)

    'cortar control 
    Private Sub mnuCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCut.Click
        ' Only TextBoxNumber and TextBoxString support cut; every other active control type is
        ' left untouched. The Cut call is late-bound because ac is typed as Object.
        Dim ac As Object = Me.ActiveControl
        If (TypeOf ac Is CheckBox) Then
            Return
        ElseIf (TypeOf ac Is DatePicker) Then
            Return
        ElseIf (TypeOf ac Is DateCombos) Then
            Return
        ElseIf (TypeOf ac Is RadioButton) Then
            Return
        ElseIf (TypeOf ac Is TextBoxNumber) Then
            ac.Cut()
        ElseIf (TypeOf ac Is TextBoxString) Then
            ac.Cut()
        ElseIf (TypeOf ac Is ComboBox) Then
            Return
        ElseIf (TypeOf ac Is ArrayContainerEx) Then
        End If
    End Sub

    Private Sub mnuCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopy.Click
        Dim ac As Object = Me.ActiveControl
        If (TypeOf ac Is CheckBox) Then
            Return
        ElseIf (TypeOf ac Is DatePicker) Then
            Return
        ElseIf (TypeOf ac Is DateCombos) Then
            Return
        ElseIf (TypeOf ac Is RadioButton) Then
            Return
        ElseIf (TypeOf ac Is TextBoxNumber) Then
            ' Copies only the selected text, not the whole field.
            Clipboard.SetDataObject(ac.SelectedText)
        ElseIf (TypeOf ac Is TextBoxString) Then
            Clipboard.SetDataObject(ac.SelectedText)
        ElseIf (TypeOf ac Is ComboBox) Then
            Return
        ElseIf (TypeOf ac Is ArrayContainerEx) Then
        End If
    End Sub

    ''' <summary>
    ''' Pastes text only into the two text box types. A number box takes the text only when
    ''' myIsNumeric accepts it, and then receives the cleaned string.
    ''' </summary>
    Private Sub mnuPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPaste.Click
        Dim dobj As IDataObject
        dobj = Clipboard.GetDataObject()

        Dim ac As Object = Me.ActiveControl
        If (TypeOf ac Is CheckBox) Then
            Return
        ElseIf (TypeOf ac Is DatePicker) Then
            Return
        ElseIf (TypeOf ac Is DateCombos) Then
            Return
        ElseIf (TypeOf ac Is RadioButton) Then
            Return
        ElseIf (TypeOf ac Is TextBoxNumber) Then
            If dobj.GetDataPresent(DataFormats.Text) Then
                Dim data As String = dobj.GetData(DataFormats.Text)
                If myIsNumeric(data, mainModule.Language) Then
                    ac.value = data
                End If
            End If
        ElseIf (TypeOf ac Is TextBoxString) Then
            If dobj.GetDataPresent(DataFormats.Text) Then
                ac.value = CStr(dobj.GetData(DataFormats.Text))
            End If
        ElseIf (TypeOf ac Is ComboBox) Then
            Return
        ElseIf (TypeOf ac Is ArrayContainerEx) Then
        End If
    End Sub


    ''' <summary>
    ''' Checks a pasted amount and, on success, writes the cleaned form back through s by reference;
    ''' s is left unchanged when the text is not numeric. Dollar signs and outer spaces are removed
    ''' first. In English commas are treated as thousands separators, so "$1,234.50" becomes
    ''' "1234.50".
    ''' </summary>
    Public Function myIsNumeric(ByRef s As String, ByVal l As LanguageTypes) As Boolean
        Dim bResult As Boolean = False
        Dim input As String = s
        input = input.Replace("$", "")
        input = input.Trim

        If l = LanguageTypes.English Then
            input = input.Replace(",", "")
            If IsNumeric(input) Then
                s = input
                bResult = True

            End If

        Else 'French
            ' French input uses a space for thousands and a comma for decimals. Decimals become
            ' periods, spaces become commas and commas are then removed, so "1 234,56 $" becomes
            ' "1234.56".
            input = input.Replace(",", ".")
            input = input.Replace(" ", ",")
            input = input.Replace(",", "")
            If IsNumeric(input) Then
                s = input
                bResult = True
            End If

        End If

        Return bResult
    End Function

    Public Sub EvWrite(ByVal source As String, ByVal msg As String, ByVal evType As EventLogEntryType)
        Return

    End Sub


    ''' <summary>
    ''' Forces a full collection and then waits for finalizers to run, so objects with finalizers
    ''' have run them before the caller continues.
    ''' </summary>
    Public Sub CollectGarbage()
        System.GC.Collect()
        System.GC.WaitForPendingFinalizers()
    End Sub

    ''' <summary>
    ''' Runs the calculation with a wait cursor and acts on its code: 0 runs the soft landing, -3
    ''' clears the grid and shows the rule 3 error, and -5 shows the rule 5 error only when iscalc
    ''' is set. Any other code does nothing.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Me.Cursor = Cursors.WaitCursor
        Me.SwitchFocus()

        Dim RePtd As Integer


        RePtd = CalculationII()
        Me.Cursor = Cursors.Arrow

        'Check Results
        If RePtd = 0 Then
            Me.CallSoftLanding()
        ElseIf RePtd = -3 Then
            GridDataTable.Clear()
            ShowRule3Error()
        ElseIf RePtd = -5 And iscalc Then
            ShowRule5Error()
        End If

    End Sub

    Private Sub mnuImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImport.Click
        'Import existing quote
        'Display Open Dialog
        DoFileOpenProcess()
    End Sub

    Private Sub mnuExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExport.Click

        SaveAsQuote()


    End Sub

    Private Sub frmInvIll_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DoubleClick

    End Sub

    Private isNewedOne As Boolean

    ''' <summary>
    ''' e1 is the chosen quote ID and e2 the agent ID. With a positive quote ID the snapshot and
    ''' results are cleared, the case is loaded, and the agent's last case is recorded. The dialog
    ''' is closed in every case.
    ''' </summary>
    Private Sub OpenCase2_OnOKCase(ByVal sender As Object, ByVal e1 As Integer, ByVal e2 As Integer, ByVal e3 As Integer) Handles OpenCase2.OnOKCase
        Dim lastCase As AgentClientQuote = Nothing

        If e1 > 0 Then
            ControlListTmp.Clear()

            ClearDataGridandPictures()
            QuoteID = e1

            DeserializeUserDatafromDB(mapleConnectionString, QuoteID)
            ' Flags are reset right after loading, and again inside the load itself, before
            ' session data and the inflation rate are read.
            ResetChangeFlags()

            Me.GetSessionData()
            Me.GetInfaltionRate()

            'update agent's LastCase
            lastCase = New AgentClientQuote
            lastCase.connectionString = mapleConnectionString
            lastCase.UpDateLastCase("AgentID", e2.ToString)
            lastCase = Nothing
        End If

        OpenCase2.CloseDialog()

    End Sub

    ''' <summary>
    ''' After the delete, the dialog's list is reloaded from qAgentClientQuote and redrawn so the
    ''' removed case disappears.
    ''' </summary>
    Private Sub OpenCase2_OnDeleteCase(ByVal sender As Object, ByVal e As Integer) Handles OpenCase2.OnDeleteCase

        If e > 0 Then

            Dim q As AgentClientQuote = New AgentClientQuote
            q.connectionString = mapleConnectionString
            q.DeleteQuote(e, "Quote")

            Me.OpenCase2.CaseData = q.GetDataTable("qAgentClientQuote")

            Me.OpenCase2.RefreshDialog()

            q = Nothing

            Me.ResetChangeFlags()
        End If
    End Sub

    Private Sub OpenCase2_OnExitCase(ByVal sender As Object) Handles OpenCase2.OnExitCase
        Me.OpenCase2.CloseDialog()
    End Sub


    'Deserialize default values from database
    Private Sub DeserializeDefaultDatafromDB(ByVal quoteConnectionString As String, ByVal quoteID As Integer)
        ' Loads a default case in the same way as DeserializeUserDatafromDB, but through
        ' LoadDefaultsFromDB.
        CalcResult = Nothing

        Dim qs As QuoteSave = New QuoteSave

        qs.LoadDefaultsFromDB(TempFolder, quoteConnectionString, quoteID)
        ' Four entries hold the main form, salary projection, value projection and special
        ' provisions lists. Three entries are treated as a flat list for the main form alone.
        ' Fewer entries load two lists and give the projection and provision lists new empty
        ' lists.
        If qs.ListArray.Count = 4 Then
            myUDT.ControlList = qs.ListArray(Me.Name)
            projSalUDT.ControlList = qs.ListArray("frmProjSal")
            projvalueudt.ControlList = qs.ListArray("frmProjValue")
            specialprov.ControlList = qs.ListArray("fromSpecialProv")
            ' The special provisions button shows an image only when an unlock amount is stored;
            ' zero clears the image.
            If (specialprov.Item("txtUnlockAmount")) = 0 Then
                btnSpecialProv.Image = Nothing
            ElseIf ((specialprov.Item("txtUnlockAmount"))) <> 0 Then
                btnSpecialProv.Image = ImageList2.Images.Item(0)
            End If
        Else
            If qs.ListArray.Count > 2 Then 'for backward compatibit with old 3 forms version
                myUDT.ControlList = CType(qs.ListArray, SortedList)
                projSalUDT.ControlList = Nothing

            Else
                myUDT.ControlList = qs.ListArray(Me.Name)
                projSalUDT.ControlList = qs.ListArray("frmProjSal")
                projvalueudt = New UDTSortedList
                specialprov = New UDTSortedList
            End If
        End If

        ' Combo choices are filled and the rules initialised before FillControls writes the saved
        ' values into the controls. The purchase-date rule then runs on the loaded date.
        myBizRule.FeedUpComboBoxes()

        myBizRule.InitAll(Me)
        myUDT.FillControls(Me)
        myBizRule.OnPurchasedateRetrieveCOOP(myUDT.Item("dpPurchaseDate"))

        isNewedOne = False
        ResetChangeFlags()

    End Sub


    'Deserialize user default values from database
    Private Sub DeserializeUserDatafromDB(ByVal quoteConnectionString As String, ByVal quoteID As Integer)

        ' Results from the previously loaded case are dropped before the new case is read.
        CalcResult = Nothing

        Dim qs As QuoteSave = New QuoteSave

        qs.LoadFromDB(TempFolder, quoteConnectionString, quoteID)
        ' Same layout handling as the default loader: four sections, a flat three-entry list, or a
        ' two-section case with new empty projection and provision lists.
        If qs.ListArray.Count = 4 Then
            myUDT.ControlList = qs.ListArray(Me.Name)
            projSalUDT.ControlList = qs.ListArray("frmProjSal")
            projvalueudt.ControlList = qs.ListArray("frmProjValue")
            specialprov.ControlList = qs.ListArray("fromSpecialProv")
            If (specialprov.Item("txtUnlockAmount")) = 0 Then
                btnSpecialProv.Image = Nothing

            ElseIf ((specialprov.Item("txtUnlockAmount"))) <> 0 Then
                'set the images
                btnSpecialProv.Image = ImageList2.Images.Item(0)
            End If

        Else
            If qs.ListArray.Count > 2 Then 'Back ward compitable for old 3 forms version
                myUDT.ControlList = CType(qs.ListArray, SortedList)
                projSalUDT.ControlList = Nothing

            Else
                myUDT.ControlList = qs.ListArray(Me.Name)
                projSalUDT.ControlList = qs.ListArray("frmProjSal")
                projvalueudt = New UDTSortedList
                specialprov = New UDTSortedList
            End If
        End If

        myBizRule.FeedUpComboBoxes()

        myBizRule.InitAll(Me)
        myUDT.FillControls(Me)
        myBizRule.OnPurchasedateRetrieveCOOP(myUDT.Item("dpPurchaseDate"))

        isNewedOne = False

        ResetChangeFlags()

    End Sub

    ''' <summary>
    ''' Reads the AgentID entry from the LastCase table. A missing row or a non-numeric value gives
    ''' "0", and a numeric value is passed through Int32 so "007" comes back as "7".
    ''' </summary>
    Friend Function GetAgentID() As String
        Dim SQLstring As String = "SELECT MyValue FROM LastCase WHERE MyKey ='AgentID'"
        Dim objCmd As OleDbCommand
        Dim objCn As OleDbConnection
        Dim objDR As OleDbDataReader

        objCn = New OleDbConnection(agentConnectionString)
        objCn.Open()
        objCmd = New OleDbCommand(SQLstring, objCn)
        objDR = objCmd.ExecuteReader()
        Dim id As String

        If _
            objDR.HasRows Then
            objDR.Read()
            id = objDR("MyValue").ToString
        Else
            id = "0"
        End If

        If _
        IsNumeric(id) Then
            Dim a As Integer = Convert.ToInt32(id)
            id = a.ToString
        Else
            id = "0"
        End If

        objCmd = Nothing
        objCn.Close()
        objCn = Nothing

        Return id

    End Function

    ''' <summary>
    ''' Advances the progress bar by 1 on each tick and disables the timer once it reaches 100. For
    ''' example a value of 99 becomes 100, and the next tick stops the timer.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If fProgress2.ProgressBar1.Value >= 100 Then
            Timer1.Enabled = False
            Return
        End If
        fProgress2.ProgressBar1.Value += 1
    End Sub

End Class
