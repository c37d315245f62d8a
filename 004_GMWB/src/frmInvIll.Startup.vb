' Prepares the main illustration form when it loads. It picks the language and culture, resolves
' the temporary and per-user folders, and reads configuration into shared fields. It stages the
' report, default-case and System.dat files, then sets up the caption, message and help controls
' and the grid before loading either a saved session or the default case. Load fixes the order:
' folders must exist before InitVars and the file copies, System.dat must reach the permanent
' folder before ReadCommandLine can read the language from it, and the controls must read the
' message database in InitGui0 before that method deletes it. Configuration values turn menus,
' fields and company-specific paths on or off.
Option Explicit On 

Imports MiteTix.Controls
Imports MiteTix.Utilities
Imports MiteTix.Utilities.IniFile
Imports System.IO
Imports System.Configuration
Imports iiXceed.Components.COM.Compression
Imports System.Xml.Serialization
Imports system.exception
Imports QuoteSave
Imports System.Threading
Imports System.Globalization

Partial Public Class frmInvIll
    Inherits System.Windows.Forms.Form

    Private Declare Function ShellExecute Lib "shell32.dll" (ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Long) As Integer

#Region "Form Event Procedures"

    ''' <summary>
    ''' Runs the whole start-up chain in order; each helper relies on fields set by the ones before
    ''' it, so moving a call can leave a folder path, the language or the connection string unset
    ''' when a later step reads it.
    ''' </summary>
    Private Sub frmInvIll_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.ShowInTaskbar = True
        ' The form stays hidden while it loads and is shown further down, once the defaults and
        ' business rules have been applied.
        ' Me.Visible = False   (not under Mono: a window hidden while Load maximizes it waits forever at Me.Visible = True below)
        Me.WindowState = FormWindowState.Maximized
        ' The cursor is saved so it can be restored once the form is shown.
        Dim old_cursor As Cursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor
        ' The culture follows whatever Language holds when Load starts, which is before
        ' ReadCommandLine runs. It controls how dates and numbers are parsed and shown, and False
        ' turns off the user's regional overrides.
        If mainModule.Language = LanguageTypes.English Then
            Dim NewCulture As New System.Globalization.CultureInfo("en-CA", False)
            Thread.CurrentThread.CurrentCulture = NewCulture
        Else
            Dim NewCulture As New System.Globalization.CultureInfo("fr-CA", False)
            Thread.CurrentThread.CurrentCulture = NewCulture
        End If

        ' The three tables are put into one named DataSet here, before CreateAdhocTable later
        ' builds the columns of the two ad hoc tables in InitGui0.
        Dim ds As New DataSet("MyDataSet")
        ds.Tables.Add(AdhocPremiumDTTmp)
        ds.Tables.Add(AdhocPayoutDTTmp)
        ds.Tables.Add(GridDataTableGMWB)
        InitProperties()
        GetVersionAndBuildNo()
        ' Must come before InitVars and the copy routines, which build paths from TempFolder and
        ' PermFolder.
        SetPermTempFolders()
        InitVars()
        RefreshAgentClientTable()
        CopyRBFiles()
        CopySystemDefaultCase()
        ' System.dat is placed in the permanent folder before ReadCommandLine, because the
        ' language fallback reads it from there.
        CopySystemDatFile()
        ReadCommandLine()
        LinkMessageTables()
        ' InitGui needs the final Language value, which ReadCommandLine has just settled.
        InitGui()
        ConvertAgentInfo()
        DeleteReportImages()
        GatherAgentInfo()
        GetAgentUDT()
        GetAgentPrefUDT()
        Me.Text = GetTitle()

        ' copy cases to db
        If ConfigSetting.GetConfigValue("SaveToDB").ToUpper = "ON" Then
            UpdateACForSource("client", "source", DAO.DataTypeEnum.dbText, 50)
        End If

        ' A session file passed on the command line restores the earlier session state; otherwise
        ' the default case is loaded.
        If isLoadingSessionData Then 'loading session data
            LoadShuffleData()
        Else
            LoadDefault()
        End If
        ' Clears the change flags so that values set while loading don't count as user edits.
        ResetChangeFlags()
        Try
            ' If the COM object can't be created, the error is ignored and objRepSelector keeps
            ' its previous value.
            objRepSelector = CreateObject("RepSelector46.CRepSelector")
        Catch
        End Try
        ' The fixed-limit rule is applied while the form is still hidden, and the general rule
        ' runs once it is visible.
        myBizRule.FixedLimitRule()
        Me.Visible = True
        Cursor.Current = old_cursor
        myBizRule.GeneralRule()
        cboLWAType.SelectedIndex = 0
        Me.Activate()

    End Sub
    ''' <summary>
    ''' Sets RetainValue on the deposit, income and spouse inputs, and shows the toolbar button at
    ''' index 8 only when the XMLFileInput app setting is "Y".
    ''' </summary>
    Sub InitProperties()
        With Me
            .txtSubDepAmt.RetainValue = True
            .txtSubDepEndAge.RetainValue = True
            .txtSubDepEndYear.RetainValue = True
            .txtSubDepIndRt.RetainValue = True
            .chkSpDOB.RetainValue = True
            .cboPOFreq.RetainValue = True
            .txtIncAmt.RetainValue = True
            .txtIncAtAge.RetainValue = True
            .txtIncIndRt.RetainValue = True
        End With
        If System.Configuration.ConfigurationManager.AppSettings("XMLFileInput").ToString.ToUpper = "Y" Then
            Me.tbMainTB.Buttons(8).Visible = True
        End If
    End Sub

    ''' <summary>
    ''' The first argument chooses the mode. "1" or "2" sets English or French directly.
    ''' "sessionInv.tmp" turns on session loading and expects a second argument carrying the
    ''' language code. Any argument containing "&gt;" is kept whole as the regression command line.
    ''' Every other case, including no argument, falls back to the stored language setting.
    ''' </summary>
    Sub ReadCommandLine()

        If Environment.GetCommandLineArgs.Length > 1 Then
            If Environment.GetCommandLineArgs()(1) = "1" Then
                mainModule.Language = LanguageTypes.English
            ElseIf Environment.GetCommandLineArgs()(1) = "2" Then
                mainModule.Language = LanguageTypes.French
            ElseIf Environment.GetCommandLineArgs()(1) = "sessionInv.tmp" Then
                isLoadingSessionData = True
                If Environment.GetCommandLineArgs()(2) = "1" Then
                    mainModule.Language = LanguageTypes.English
                ElseIf Environment.GetCommandLineArgs()(2) = "2" Then
                    mainModule.Language = LanguageTypes.French
                End If
            ElseIf InStr(Environment.GetCommandLineArgs()(1), ">") > 0 Then
                mycommandline = Environment.GetCommandLineArgs()(1)
                isRegression = True
                ReadLanguegeSetting()
            Else
                ReadLanguegeSetting()

            End If
        Else
            ReadLanguegeSetting()
        End If
    End Sub
    ''' <summary>
    ''' On the first run the language comes from INSTALL.LOG when present, otherwise from
    ''' System.dat. The FirstTimeRun flag is then cleared, so every later run reads System.dat.
    ''' </summary>
    Public Sub ReadLanguegeSetting()
        'called if CommandLine language not passed in
        If mainModule.ConfigSetting.GetConfigValue("FirstTimeRun").ToUpper = "TRUE" Then
            If File.Exists(Application.StartupPath & "\INSTALL.LOG") Then
                ReadLanguegeSettingFromInstallLog()
            Else
                ReadLanguegeSettingFromConfig()
            End If
            mainModule.ConfigSetting.SetConfigValue("FirstTimeRun", "FALSE")
        Else
            ReadLanguegeSettingFromConfig()
        End If

    End Sub
    ''' <summary>
    ''' Only the value "FRENCH" (any case) gives French; a missing or other value gives English.
    ''' </summary>
    Sub ReadLanguegeSettingFromConfig()
        Dim oPermIniFile As New MiteTix.Utilities.IniFile(PermFolder & "\System.dat")
        If oPermIniFile.ReadValue("Class Plus", "LANGUAGE").ToUpper() = "FRENCH" Then
            mainModule.Language = LanguageTypes.French
        Else
            mainModule.Language = LanguageTypes.English
        End If
        oPermIniFile = Nothing
    End Sub
    ''' <summary>
    ''' Scans every line of the install log, and the last line starting with "mylang" wins. English
    ''' is kept when no such line exists.
    ''' </summary>
    Sub ReadLanguegeSettingFromInstallLog()
        'take language setting from install.log when first use the product
        Dim lang As LanguageTypes = LanguageTypes.English
        Dim line As String
        Dim langParsed As String
        Dim s As IO.StreamReader = New StreamReader(Application.StartupPath & "\INSTALL.LOG")
        Do
            line = s.ReadLine
            If Not line Is Nothing Then
                'search installation log file for language selection
                If line.Length >= 6 AndAlso line.Substring(0, 6).ToLower = "mylang" Then
                    Dim sDelimiter(0) As Char
                    sDelimiter(0) = "="
                    Dim sData() As String = line.Split(sDelimiter)
                    ' Picks the text after the first "=", or the whole line when there is none.
                    ' For example, "mylang=French" splits into 2 parts and index 1 gives "French",
                    ' while "mylang" alone gives index 0, the whole line, which is not "english"
                    ' and so yields French.
                    Dim iUBound As Integer = Math.Max(0, Math.Min(1, sData.Length - 1))
                    langParsed = sData(iUBound).Trim
                    If langParsed.ToLower = "english" Then
                        lang = LanguageTypes.English
                    Else
                        lang = LanguageTypes.French
                    End If
                End If

            End If
        Loop Until line Is Nothing
        s.Close()
        mainModule.Language = lang
    End Sub
    ''' <summary>
    ''' TempFolder is the user's temp directory. PermFolder is the parent of the per-user
    ''' application data path, so the last folder of that path, which by the existing comment is the
    ''' version number, is dropped.
    ''' </summary>
    Sub SetPermTempFolders()
        TempFolder = My.Computer.FileSystem.SpecialDirectories.Temp
        PermFolder = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData
        PermFolder = IO.Path.GetDirectoryName(PermFolder) 'by taking the away \, the version number
        ' Reading CurrentUserApplicationData creates that versioned folder; this call removes it
        ' again, leaving only the parent in use.
        System.IO.Directory.Delete(My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData)
    End Sub

    ''' <summary>
    ''' Paths shorter than 4 characters, or without a drive prefix such as "C:\" at position 1, are
    ''' made relative to the program folder. For example, "Reports" becomes StartupPath\Reports
    ''' while "D:\Rep" is kept, and doubled backslashes are then collapsed to one. The argument is
    ''' ByRef, so the caller's variable is changed as well.
    ''' </summary>
    Function FixReadingPath(ByRef folder As String) As String
        If folder.Length > 3 Then
            If folder.Substring(1, 2) = ":\" Then
                'full path
            Else
                folder = Application.StartupPath & "\" & folder
            End If
        Else
            folder = Application.StartupPath & "\" & folder
        End If
        folder = folder.Replace("\\", "\")
        Return folder
    End Function

    Sub InitVars()
        ' initialize global variables

        myBizRule.TempFolder = TempFolder
        ' Any exception stops the rest of this block and leaves the remaining fields as they were,
        ' including the FixReadingPath calls at the end; execution then continues below the Catch.
        Try
            ConfigSetting.TempFolder = TempFolder
            ConfigSetting.GetConfigSetting()
            MFSName = ConfigSetting.GetConfigValue("MFSName")
            HelpMessagesDBName = "Messages.mdb"
            RBName = ConfigSetting.GetConfigValue("RBName")
            Company = ConfigSetting.GetConfigValue("CompanyID").ToUpper
            LegAge = Integer.Parse(ConfigSetting.GetConfigValue("LegAge"))
            isProjValue = ConfigSetting.GetConfigValue("ProjectedValue").ToUpper
            isSpecialProvision = ConfigSetting.GetConfigValue("SpecialProvision").ToUpper
            myBizRule.Company = Company
            myBizRule.LegAge = LegAge
            Reports_Folder = ConfigSetting.GetConfigValue("REPORTS_FOLDER")
            ReportImages_Folder = TempFolder
            PDF_Folder = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            PDF_Folder = PDF_Folder & "\" & Application.CompanyName
            PDF_Folder = PDF_Folder & "\" & Application.ProductName
            PDF_Folder = PDF_Folder & "\" & ConfigSetting.GetConfigValue("PDF_FOLDER")
            If Not IO.Directory.Exists(PDF_Folder) Then
                IO.Directory.CreateDirectory(PDF_Folder)
            End If
            Quotesave_Folder = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            Quotesave_Folder = Quotesave_Folder & "\" & Application.CompanyName
            Quotesave_Folder = Quotesave_Folder & "\" & Application.ProductName
            Quotesave_Folder = Quotesave_Folder & "\" & ConfigSetting.GetConfigValue("QUOTESAVE_FOLDER")
            If Not IO.Directory.Exists(Quotesave_Folder) Then
                IO.Directory.CreateDirectory(Quotesave_Folder)
            End If
            RB_Folder = TempFolder
            iiReport_Engine = ConfigSetting.GetConfigValue("iiREPORT_ENGINE")

            ' The company code from configuration decides where the user guides and the agent
            ' folder come from.
            If Company = "COOP" Then
                UserGuideENG = ConfigurationManager.AppSettings("ResourcePathENG")
                UserGuideFR = ConfigurationManager.AppSettings("ResourcePathFRN")
                Agent_Folder = ConfigSetting.GetConfigValue("AGENT_FOLDER")
            ElseIf Company = "EMPIRE" Then
                UserGuideENG = ConfigSetting.GetConfigValue("USERGUIDEENG")
                UserGuideFR = ConfigSetting.GetConfigValue("USERGUIDEFR")
                Agent_Folder = PermFolder
                ' Takes the parent of PermFolder, one more level up, before the AGENT_FOLDER app
                ' setting is appended.
                Agent_Folder = IO.Path.GetDirectoryName(Agent_Folder) 'by taking the away \, the version number
                Agent_Folder = Agent_Folder + "\" & ConfigurationManager.AppSettings("AGENT_FOLDER")
                If Not IO.Directory.Exists(Agent_Folder) Then
                    IO.Directory.CreateDirectory(Agent_Folder)
                End If
                isGMWB = Convert.ToBoolean(ConfigSetting.GetConfigValue("GMWB"))

                If System.Configuration.ConfigurationManager.AppSettings("XMLFileInput").ToString.ToUpper = "Y" Then
                    InputXML_Folder = My.Computer.FileSystem.SpecialDirectories.MyDocuments
                    InputXML_Folder = InputXML_Folder & "\" & Application.CompanyName
                    InputXML_Folder = InputXML_Folder & "\" & Application.ProductName
                    InputXML_Folder = InputXML_Folder & "\" & ConfigSetting.GetConfigValue("InputXML_Folder")
                    If Not IO.Directory.Exists(InputXML_Folder) Then IO.Directory.CreateDirectory(InputXML_Folder)

                    ProcessedXML_Folder = My.Computer.FileSystem.SpecialDirectories.MyDocuments
                    ProcessedXML_Folder = ProcessedXML_Folder & "\" & Application.CompanyName
                    ProcessedXML_Folder = ProcessedXML_Folder & "\" & Application.ProductName
                    ProcessedXML_Folder = ProcessedXML_Folder & "\" & ConfigSetting.GetConfigValue("ProcessedXML_Folder")
                    If Not IO.Directory.Exists(ProcessedXML_Folder) Then IO.Directory.CreateDirectory(ProcessedXML_Folder)

                    XMLOutputPDF_Folder = My.Computer.FileSystem.SpecialDirectories.MyDocuments
                    XMLOutputPDF_Folder = XMLOutputPDF_Folder & "\" & Application.CompanyName
                    XMLOutputPDF_Folder = XMLOutputPDF_Folder & "\" & Application.ProductName
                    XMLOutputPDF_Folder = XMLOutputPDF_Folder & "\" & ConfigSetting.GetConfigValue("XMLOutputPDF_Folder")
                    If Not IO.Directory.Exists(XMLOutputPDF_Folder) Then IO.Directory.CreateDirectory(XMLOutputPDF_Folder)
                End If

                ' OSBitVersion keeps its earlier value unless the app setting is present and
                ' non-empty.
                If Not ConfigurationManager.AppSettings("OSBitVN") = String.Empty Then
                    OSBitVersion = (Integer.Parse(ConfigurationManager.AppSettings("OSBitVN")))
                End If
            End If
            Reports_Folder = FixReadingPath(Reports_Folder)
            UserGuideENG = FixReadingPath(UserGuideENG)
            UserGuideFR = FixReadingPath(UserGuideFR)
        Catch ex As Exception
            ' don't do anything;  use default
        End Try

        ' Set outside the Try, so these paths are built even when reading the configuration
        ' failed.
        AgentDatFile = Agent_Folder & "\agent.dat"
        agentPrefFile = PermFolder & "\agentPref.dat"

        'when today is end of the month, calculated day will sometimes be 31 which mess up dateadd
        Dim d As Date = Today
        ' When the day is past 28, the stored date string is pinned to the 28th; for example day
        ' 31 becomes "/28", so later month additions land on a valid day.
        If d.Date.Day > 28 Then
            mytoday = Year(mytoday).ToString & "/" & Month(mytoday).ToString & "/28"
        Else
            mytoday = Year(mytoday).ToString & "/" & Month(mytoday).ToString & "/" & mytoday.Day.ToString
        End If
    End Sub

    ''' <summary>
    ''' Runs the agent-data conversion once. The flag is then set to FALSE and saved, so later
    ''' start-ups skip it.
    ''' </summary>
    Sub ConvertAgentInfo()
        ' convert agent.dat if necessary
        If ConfigSetting.GetConfigValue("ConvertAgentInfo") = "TRUE" Then
            ConvertAgentData(AgentDatFile)
            ConfigSetting.SetConfigValue("ConvertAgentInfo", "FALSE")
            ConfigSetting.SetConfigSetting()
        End If

    End Sub
    Sub CopyAgentFiles()

    End Sub
    Sub CopyRBFiles()
        ' Overwrites the temp copy of the report file on every start.
        CopyFile(Application.StartupPath & "\Reports", TempFolder, RBName, True)
    End Sub
    Sub CopySystemDefaultCase()
        ' The default case is refreshed only when the program's copy is newer, so it stays
        ' read-only in the quote folder.
        CopyFileIfNewer(Application.StartupPath & "\Data\SystemDefaultCase", Quotesave_Folder, "SystemClassDefault.sav")
    End Sub

    Sub CopySystemDatFile()
        ' overwrite is False, so an existing System.dat in the permanent folder, along with its
        ' saved settings, is kept.
        CopyFile(Application.StartupPath, PermFolder, "System.dat", False)
    End Sub
    ''' <summary>
    ''' Any copy error, such as an existing target when overwrite is False, is swallowed and only
    ''' written to the debug output.
    ''' </summary>
    Sub CopyFile1(ByVal spath As String, ByVal tpath As String, ByVal fileName As String, ByVal overwrite As Boolean)

        Try
            File.Copy(spath & "\" & fileName, tpath & "\" & fileName, overwrite)
        Catch ex As Exception
            Debug.WriteLine("CopyFile")
        End Try
    End Sub
    ''' <summary>
    ''' Copying is skipped when source and target are the same folder, compared without case, and
    ''' when the source file is absent.
    ''' </summary>
    Sub CopyFile(ByVal spath As String, ByVal tpath As String, ByVal fileName As String, ByVal overwrite As Boolean)
        spath = spath.Replace("\\", "\")
        tpath = tpath.Replace("\\", "\")
        If spath.ToLower() <> tpath.ToLower Then
            If File.Exists(spath & "\" & fileName) Then
                CopyFile1(spath, tpath, fileName, overwrite)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies when the target is missing or its last write time is older than the source's. The
    ''' target's read-only flag is cleared, the file deleted, the copy made, and the file marked
    ''' read-only again. Any error ends the routine silently.
    ''' </summary>
    Sub CopyFileIfNewer(ByVal spath As String, ByVal tpath As String, ByVal fileName As String)
        '' first, check to see if file exists in temp folder
        '' if it does, copy only if newer from source
        spath = spath.Replace("\\", "\")
        tpath = tpath.Replace("\\", "\")

        Dim f As Boolean = False ' initialize copy flag
        Dim lwtt As DateTime
        Dim lwts As DateTime
        Try
            If spath.ToLower() <> tpath.ToLower() Then
                If File.Exists(Path.Combine(spath, fileName)) Then
                    If File.Exists(Path.Combine(tpath, fileName)) Then
                        'get the time that each file was last modified
                        lwts = File.GetLastWriteTime(Path.Combine(spath, fileName))
                        lwtt = File.GetLastWriteTime(Path.Combine(tpath, fileName))
                        If lwtt < lwts Then
                            f = True
                        End If
                    Else
                        f = True
                    End If
                    If f Then
                        ' The read-only flag must be cleared first, because File.Delete fails on a
                        ' read-only file.
                        MakeReadOnly(Path.Combine(tpath, fileName), False)
                        File.Delete(Path.Combine(tpath, fileName))
                        CopyFile1(spath, tpath, fileName, f)
                        MakeReadOnly(Path.Combine(tpath, fileName), True)
                    End If
                End If
            End If
        Catch ex As Exception
            Debug.WriteLine("CopyFileIfNewer")
        End Try
    End Sub
    ''' <summary>
    ''' Does nothing when the file doesn't exist; Refresh reloads the cached attributes after the
    ''' change.
    ''' </summary>
    Private Sub MakeReadOnly(ByVal sFileFullPath As String, ByVal bReadOnly As Boolean)
        If File.Exists(sFileFullPath) Then
            Dim fi As New FileInfo(sFileFullPath)
            fi.IsReadOnly = bReadOnly
            fi.Refresh()
        End If
    End Sub
    Private Sub InitGui()
        InitGui0()
        InitGui1()
        InitGui2()
        InitGuiLanguageforNonIIControls()
    End Sub
    ''' <summary>
    ''' The caption, message, help and tab-order controls and both ad hoc lists all read from the
    ''' temporary database named in connectionString, so all of them must load before that file is
    ''' deleted further down.
    ''' </summary>
    Sub InitGui0()
        ' set FORM position
        SetFormLocation()
        myUDT.ControlList = ControlList
        ' open file dialog
        openFileDialog1.InitialDirectory = Quotesave_Folder
        openFileDialog1.Filter = "quote files (*.sav)|*.sav"
        openFileDialog1.FilterIndex = 1
        openFileDialog1.RestoreDirectory = False
        ' save file dialog
        saveFileDialog1.InitialDirectory = Quotesave_Folder
        saveFileDialog1.Filter = "quote files (*.sav)|*.sav"
        saveFileDialog1.FilterIndex = 1
        saveFileDialog1.RestoreDirectory = False
        ' set connection string - needed by the TitleEx, MessageEx, F1HelpMessageEX & ACEADHocs
        connectionString = "Provider=Microsoft.Jet.OLEDB.4.0;"
        connectionString = connectionString + "Data Source=" + TempFolder + "\mfs.tmp; "
        connectionString = connectionString + "Jet OLEDB:database Password=<db-password>;"
        ' these next lines are needed by the TitleEx, MessageEx, F1HelpMessageEX & ACEADHocs controls
        TitleEx1.Language = Language
        TitleEx1.ConnectionString = connectionString
        TitleEx1.formName() = Me.Name
        TitleEx1.GetCaptionSet()
        TitleEx1.RefreshCaptions()
        TitleEx1.RefreshItems()
        MessageEx1.StatusBarControl = sbar

        MessageEx1.Language = Language
        MessageEx1.ConnectionString = connectionString
        MessageEx1.formName() = Me.Name
        MessageEx1.GetMessageSets()
        MessageEx1.RefreshMessages(Nothing, Nothing)

        F1HelpMessageEx1.Language = Language
        F1HelpMessageEx1.ConnectionString = connectionString
        F1HelpMessageEx1.formName() = Me.Name
        F1HelpMessageEx1.GetF1HelpMessageSets()
        F1HelpMessageEx1.RefreshF1HelpMessages()

        TabOrderEx1.ConnectionString = connectionString
        TabOrderEx1.formName() = Me.Name
        TabOrderEx1.RefreshAllControls()

        ACEAdHocPremium.ConnectionString = connectionString
        ACEAdHocPremium.GetListTable("select * from LumpSumXXX order by year")

        ACEAdHocPayout.ConnectionString = connectionString
        ACEAdHocPayout.GetListTable("select * from LumpSumXXX order by year")

        CreateAdhocTable(AdhocPremiumDTTmp)
        CreateAdhocTable(AdhocPayoutDTTmp)

        ' By this point the controls have loaded their data, so the temporary database is removed
        ' from the temp folder.
        File.Delete(TempFolder & "\mfs.tmp")

        ' The agent, main and default databases live in the permanent folder and are only
        ' described here; nothing is opened.
        agentConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; "
        agentConnectionString = agentConnectionString & "Data Source=" & PermFolder & "\agentclient.csm; "
        agentConnectionString = agentConnectionString & "Jet OLEDB:database Password=<agent-db-password>;"

        mapleConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; "
        mapleConnectionString = mapleConnectionString & "Data Source=" & PermFolder & "\maple.csm; "
        mapleConnectionString = mapleConnectionString & "Jet OLEDB:database Password=<db-password>;"

        DefaultConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; "
        DefaultConnectionString = DefaultConnectionString & "Data Source=" & PermFolder & "\DefaultMaple.csm; "
        DefaultConnectionString = DefaultConnectionString & "Jet OLEDB:database Password=<db-password>;"

    End Sub
    ''' <summary>
    ''' The internal grid layout is used only when the "internal" setting is exactly "ON".
    ''' </summary>
    Private Sub InitGui1()
        If ConfigSetting.GetConfigValue("internal") = "ON" Then
            SetDataGrid_internal()
        Else
            SetDataGrid()
        End If
    End Sub

    ''' <summary>
    ''' Runs after the grid setup; it starts a new case and then shows or hides menus and fields
    ''' according to configuration and the GMWB flag.
    ''' </summary>
    Sub InitGui2()
        ' initializes the GUI

        ' set year and age column of DataGridView on Illustration tab
        myUDT.OmegaYear = 100
        VeryNewCase()

        ' create popup menu in Illustration page
        Me.ContextMenu = New ContextMenu()

        If IsDate("2002/02/31") Then
        End If
        CosmeticConfig()

        Me.Text = GetTitle()

        If ConfigSetting.GetConfigValue("SaveToDB").ToUpper = "ON" Then
            mnuImport.Visible = True
            mnuExport.Visible = True
            mnuFileSep2.Visible = True
        Else
            mnuImport.Visible = False
            mnuExport.Visible = False
            mnuFileSep2.Visible = False
        End If

        If ConfigSetting.GetConfigValue("ShowDepositStartDate").ToUpper = "TRUE" Then
            dpDepositStartDate.Visible = True
            lblDpstStartDate.Visible = True
        Else
            dpDepositStartDate.Visible = False
            lblDpstStartDate.Visible = False
        End If


        ' The ShowIncomeStartDate flag keeps the configured value even though the two controls are
        ' hidden again after the business rule runs below.
        If ConfigSetting.GetConfigValue("ShowIncomeStartDate").ToUpper = "TRUE" Then
            ShowIncomeStartDate = True
            lblIncomeStartDate.Visible = True
            dpIncomeStartDate.Visible = True
        Else
            ShowIncomeStartDate = False
            lblIncomeStartDate.Visible = False
            dpIncomeStartDate.Visible = False
        End If

        If ConfigSetting.GetConfigValue("ShowDefaults").ToUpper = "TRUE" Then
            mnuDefaults.Visible = True
        Else
            mnuDefaults.Visible = False
        End If


        If Company = "COOP" Then
            myBizRule.OnIllustrateChangeCOOP()
        Else
            myBizRule.OnIllustrateChange()
        End If


        lblIncomeStartDate.Visible = False
        dpIncomeStartDate.Visible = False

        ' isGMWB is set only in the company branch of InitVars that reads the GMWB setting;
        ' otherwise it keeps its prior value.
        If isGMWB Then
            'Remove controls from GMWB page: calc Salary, calc Value, calc Provision, Deposit Plan
            cboCalcWhat.Visible = False
            btnProjsalary.Visible = False
            btnProjValue.Visible = False
            btnSpecialProv.Visible = False
            dpIllustrationDate.Visible = False
            dpPurchaseDate.Visible = False
            lblEmplrMaxPercent.Visible = False
            lblPurchaseDate.Visible = False
            txtEmplrMax.Visible = False
            txtEmplrMaxPercent.Visible = False
            txtLumpSumDepositMonth.Visible = False
            txtLumpSumPayoutMonth.Visible = False
            txtEndFdAtAge.Visible = False
            txtClMTR.Visible = False
        End If


        chkSbsqtDpsts.BringToFront()

        grpSpousalInfo.Visible = False
        ' Accepts input starting with an optional minus sign followed by a digit, slash, dot,
        ' backspace or space.
        txtAccReqRt.RegularExpression = "^\-?[0-9/.\b\x20]"

        txtClAge2.Disable()
        txtClFName.Focus()
    End Sub

    ''' <summary>
    ''' Places the form at the top-left corner of the screen.
    ''' </summary>
    Sub SetFormLocation()
        Me.Location = New System.Drawing.Point(0, 0)
    End Sub
#End Region

End Class
