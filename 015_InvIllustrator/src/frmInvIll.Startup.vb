' Runs the startup sequence for the illustration form and dispatches its toolbar buttons. On Load
' it resolves the temp and per-user folders, reads configuration, copies seed files into place,
' and settles the language from the command line, the install log or System.dat. It then builds
' the GUI from a database decompressed into the temp folder and loads either session data or the
' default case. After that it either shows the form or, in regression mode, writes a comparison
' file for each listed case and ends the process. Most steps read folder and flag fields set by
' earlier steps, so the call order in the Load handler matters.
#Region " Imports "

Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.Drawing
Imports System.IO
Imports Udts.PublicUdts
Imports Udts.GlobalVars
Imports OpenCase.OpenQuote
Imports QuoteSave.SaveQuote
Imports ChartBridge.ReportData
Imports System.Xml


#End Region

Partial Public Class frmInvIll
	Inherits System.Windows.Forms.Form

#Region " Test ShellExectue "

	''' <summary>
	''' Windows shell entry point bound by name to its ANSI export, so VB marshals the string
	''' arguments as ANSI.
	''' </summary>
	Private Declare Function _
	ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" _
	(ByVal hwnd As Int32, _
			   ByVal lpOperation As String, _
			   ByVal lpFile As String, _
			   ByVal lpParameters As String, _
			   ByVal lpDirectory As String, _
			   ByVal nShowCmd As Int64 _
			   ) As Int32


#End Region

#Region " frmInvIll_Load "

	Private Sub frmInvIll_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

		Me.ShowInTaskbar = True
		Visible = False
		WindowState = System.Windows.Forms.FormWindowState.Maximized

		Dim MyCursor As Cursor
		Dim dspre As DataSet

		'Turn on the hour glass cursor.
		MyCursor = Cursor.Current
		Cursor.Current = Cursors.WaitCursor

		If Language = MiteTix.Controls.LanguageTypes.English Then
			Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-CA", False)
		Else
			Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("fr-CA", False)
		End If


		' The three work tables are grouped into one named DataSet; a DataTable can belong to only
		' one DataSet at a time.
		dspre = New DataSet("MyDataSet")
		dspre.Tables.Add(AdhocPremiumDTTmp)
		dspre.Tables.Add(AdhocPayoutDTTmp)
		dspre.Tables.Add(GridDataTable)


		' Order matters below: ReadConfigIni sets TempFolder and PermFolder, InitVars builds the
		' other folders from them, and the copy steps then use those folders. ReadCommandLine must
		' run before InitGui because InitGui reads Language.
		InitProperties()

		GetVersionAndBuildNo()

		Me.ReadConfigIni()
		Me.InitVars()
		Me.RefreshAgentClientTable()

		Me.CopyAgentFiles()
		Me.CopyRBFiles()
		Me.CopySystemDatFile()
		Me.CopySystemDefaultCase()

		Me.ReadCommandLine()


		Me.InitGui()

		ConvertAgentInfo()
		DeleteReportImages()
		GatherAgentInfo()
		GetAgentUDT()
		GetAgentPrefUDT()
		Me.Text = GetTitle()

		' Config flags here are compared upper-cased, so "on" and "On" also enable the database
		' path.
		If ConfigSetting.GetConfigValue("SaveToDB").ToUpper = "ON" Then
			UpdateACForSource("client", "source", DAO.DataTypeEnum.dbText, 50)
		End If

		Me.ResetChangeFlags()

		' ReadCommandLine sets isLoadingSessionData when it was given the session file argument,
		' so session data replaces the default case.
		If isLoadingSessionData Then
			LoadShuffleData()
		Else
			Me.LoadDefault()
		End If

		' Regression mode never shows the form: both branches reach End, which terminates the
		' whole process after the batch, or immediately if the mode matches neither run type.
		If isRegression Then
			Dim MyRegMgr As New RegressionManager.RegressionManager.MapleRegressionManager
			Dim myPath As Object = System.Reflection.Assembly.GetExecutingAssembly().Location
			myPath = System.IO.Path.GetDirectoryName(CStr(myPath)) & "\"

			'Access Regression Manager

			MyRegMgr.Agentdat = AgentDatFile
			MyRegMgr.ParseCommandLineForRegression(mycommandline)

			' LCase turns both literals into lower case, so RegressionExecution must return
			' "dobenchmark" or "dotestrun" exactly.
			If MyRegMgr.RegressionExecution() = LCase("DoBenchmark") Or MyRegMgr.RegressionExecution() = LCase("DoTestRun") Then

				GenerateCSRComp(MyRegMgr.sCaseListFileName, MyRegMgr.sOutputFolder)

				End
			Else
				End
			End If
		End If

		' The fixed-limit rule runs once the case is loaded, just before the hidden, maximised
		' form becomes visible and the saved cursor is restored.
		myBizRule.FixedLimitRule()
		Visible = True
		Cursor.Current = MyCursor
		Activate()
	End Sub


	''' <summary>
	''' Reads a case-list XML file and writes one comparison file per included case. If loading
	''' fails, the message goes to the console and the empty document yields no Quote nodes, so
	''' nothing is produced.
	''' </summary>
	Public Function GenerateCSRComp(ByVal scaselistfilename As String, ByVal sOutputFolder As String)

		Dim num As New Integer
		Dim cases() As CaseInfo
		Dim sCSRFileName As String
		num = 0

		Dim Doc As New XmlDocument

		Dim xNodeList As XmlNodeList
		Try
			Doc.Load(scaselistfilename)
		Catch ex As Exception
			System.Console.WriteLine(ex.Message.ToString)
		End Try


		xNodeList = Doc.GetElementsByTagName("Quote")

		' ReDim with Count gives Count+1 slots; the loop below fills only 0 to Count-1.
		ReDim cases(xNodeList.Count)

		For num = 0 To xNodeList.Count - 1
			' Each Quote element must have its case ID, case file name and include flag as its
			' first three child nodes, in that order; the flag counts only when its text is
			' exactly "1".
			cases(num).sCaseID = xNodeList.Item(num).ChildNodes.Item(0).InnerText.ToString
			cases(num).sCaseName = xNodeList.Item(num).ChildNodes.Item(1).InnerText.ToString
			cases(num).bCaseIncluded = IIf(xNodeList.Item(num).ChildNodes.Item(2).InnerText.ToString = "1", True, False)

		Next num

		' UBound covers the extra top slot as well, which the loop above never fills.
		For num = 0 To UBound(cases, 1)
			If cases(num).bCaseIncluded Then
				' An existing output file is deleted first so a stale result cannot survive a case
				' that fails to produce a new one.
				sCSRFileName = sOutputFolder & "\" & cases(num).sCaseID & ".CSRComp"
				If Dir(sCSRFileName) <> "" Then
					Kill(sCSRFileName)
				End If
				' The case file is resolved next to the list file: Mid keeps everything up to and
				' including the last backslash, so "C:\reg\list.xml" plus "A.sav" gives
				' "C:\reg\A.sav". The case ID must be numeric for CInt.
				Call RetrieveQuote(Mid(scaselistfilename, 1, scaselistfilename.LastIndexOf("\") + 1) & cases(num).sCaseName, sOutputFolder, CInt(cases(num).sCaseID))
			End If

		Next
	End Function

	''' <summary>
	''' Opens one saved case with business rules switched off, turns them back on and applies
	''' GeneralRule once, then calculates and writes the regression output.
	''' </summary>
	Public Function RetrieveQuote(ByVal mycasename As String, ByVal soutputfolder As String, ByVal iquoteid As Integer)

		'*Start to Retrieve Case A
		myBizRule.isRuleOn = False
		OpenQuoteForRegression(mycasename)
		myBizRule.isRuleOn = True

		myBizRule.GeneralRule()

		'*Calculation for Case A
		CalculationI()
		ReportForRegression(soutputfolder, iquoteid)


	End Function

	''' <summary>
	''' Builds the report images for the current case, then writes the comparison file for it.
	''' DoEvents lets pending window messages run between the image steps, and garbage is collected
	''' both before and after the write.
	''' </summary>
	Public Function ReportForRegression(ByVal soutputfolder As String, ByVal iquoteid As Integer)


		CreateReportImages()
		Application.DoEvents()
		CopyReportImages()
		Application.DoEvents()

		CollectGarbage()
		WriteCSRComp(soutputfolder, iquoteid)
		CollectGarbage()


	End Function

#End Region

#Region " InitProperties (no need for xxx.Text = xxx "


	''' <summary>
	''' Turns on RetainValue for the listed input controls.
	''' </summary>
	Public Sub InitProperties()
		'just retain text box value
		txtSavGoalAge.RetainValue = True
		txtEmplrMaxPercent.RetainValue = True
		rdoDollars.RetainValue = True
		rdoPercent.RetainValue = True
		txtEmplrMax.RetainValue = True
		txtSubDepAmt.RetainValue = True
		txtSubDepEndAge.RetainValue = True
		txtSubDepIndRt.RetainValue = True
		txtAccReqRt.RetainValue = True
		chkSpDOB.RetainValue = True
		cboInitInc.RetainValue = True
		txtIncAmt.RetainValue = True
		cboPOFreq.RetainValue = True
		txtIncAtAge.RetainValue = True
		txtIncIndRt.RetainValue = True
		txtPOReqRt.RetainValue = True
		txtEndFdVal.RetainValue = True
		txtEndFdAtAge.RetainValue = True
	End Sub
#End Region

#Region " Read Command line "

	''' <summary>
	''' Reads the first argument: "1" gives English and "2" gives French. "sessionCP.tmp" switches
	''' to session loading and takes the language from the second argument. Any argument containing
	''' "&gt;" is stored as the regression command line. Every other case falls back to the saved
	''' language setting.
	''' </summary>
	Public Sub ReadCommandLine()
		If Environment.GetCommandLineArgs.Length > 1 Then
			'Determine the language on which the app should run from the commmand line
			If Environment.GetCommandLineArgs()(1) = "1" Then
				Language = MiteTix.Controls.LanguageTypes.English
			ElseIf Environment.GetCommandLineArgs()(1) = "2" Then
				Language = MiteTix.Controls.LanguageTypes.French
			ElseIf Environment.GetCommandLineArgs()(1) = "sessionCP.tmp" Then
				isLoadingSessionData = True
				If Environment.GetCommandLineArgs()(2) = "1" Then
					Language = MiteTix.Controls.LanguageTypes.English
				ElseIf Environment.GetCommandLineArgs()(2) = "2" Then
					Language = MiteTix.Controls.LanguageTypes.French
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
	''' On the first run after install, the install log wins when present. FirstTimeRun is then
	''' written as FALSE, so later starts read only System.dat.
	''' </summary>
	Public Sub ReadLanguegeSetting()
		If ConfigSetting.GetConfigValue("FirstTimeRun").ToUpper = "TRUE" Then
			'Determine if the installation just took place , if so read the language setting from the INSTALL.LOG otherwise from system.dat
			If File.Exists(Application.StartupPath & "\INSTALL.LOG") Then
				ReadLanguegeSettingFromInstallLog()
			Else
				ReadLanguegeSettingFromConfig()
			End If
			ConfigSetting.SetConfigValue("FirstTimeRun", "FALSE")
		Else
			ReadLanguegeSettingFromConfig()
		End If
	End Sub

	''' <summary>
	''' Any value other than FRENCH, including a missing key, selects English.
	''' </summary>
	Public Sub ReadLanguegeSettingFromConfig()
		Dim myInvester As New MiteTix.Utilities.IniFile(PermFolder & "\System.dat")

		If myInvester.ReadValue("Investment illustrator", "LANGUAGE").ToUpper = "FRENCH" Then
			Language = MiteTix.Controls.LanguageTypes.French
		Else
			Language = MiteTix.Controls.LanguageTypes.English
		End If
		myInvester = Nothing
	End Sub

	''' <summary>
	''' Scans every line and keeps the language from the last line that starts with "mylang" in any
	''' case; English stays if there is none.
	''' </summary>
	Public Sub ReadLanguegeSettingFromInstallLog()
		Dim i As Integer
		Dim tmpLang As MiteTix.Controls.LanguageTypes = MiteTix.Controls.LanguageTypes.English
		Dim strLine As String
		Dim strLang As String
		Dim parts As String()
		Dim strFIL As System.IO.StreamReader

		strFIL = New System.IO.StreamReader(Application.StartupPath & "\INSTALL.LOG")
		Do
			strLine = strFIL.ReadLine()
			If strLine IsNot Nothing Then
				If strLine.Length >= 6 AndAlso strLine.Substring(0, 6).ToLower = "mylang" Then

					parts = strLine.Split("="c)
					' Picks the text after the first "=" when there is one. For "mylang=French"
					' the index is 1, giving "French". A bare "mylang" gives index 0, i.e.
					' "mylang" itself, which is not "english" and so selects French.
					i = Math.Max(0, Math.Min(1, parts.Length - 1))
					strLang = parts(i).Trim
					If strLang.ToLower = "english" Then tmpLang = MiteTix.Controls.LanguageTypes.English Else tmpLang = MiteTix.Controls.LanguageTypes.French

				End If
			End If
		Loop Until strLine Is Nothing

		strFIL.Close()

		Language = tmpLang

	End Sub


	''' <summary>
	''' TempFolder is the user temp directory.
	''' </summary>
	Public Sub ReadConfigIni()
		TempFolder = My.Computer.FileSystem.SpecialDirectories.Temp

		PermFolder = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData

		' PermFolder is the per-user application-data path with its last segment cut off, e.g.
		' "...\A\B\C" becomes "...\A\B".
		PermFolder = PermFolder.Remove(PermFolder.LastIndexOf(Path.DirectorySeparatorChar))

		System.IO.Directory.Delete(My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData)

	End Sub

	''' <summary>
	''' Makes a configured path absolute. A path whose characters 1 and 2 are ":\" and whose length
	''' is over 3 is kept. Anything else, including a bare "C:\", is prefixed with the startup
	''' folder, so "Reports" becomes "&lt;startup&gt;\Reports". Being ByRef, the caller's variable
	''' is changed as well as returned.
	''' </summary>
	Public Function FixReadingPath(ByRef folder As String) As String

		If folder.Length > 3 Then
			If folder.Substring(1, 2) = ":\" Then
			Else
				folder = Application.StartupPath & "\" & folder
			End If
		Else
			folder = Application.StartupPath & "\" & folder
		End If

		' Collapses the doubled backslash that appears when the configured part already starts
		' with "\".
		folder = folder.Replace("\\", "\")

		Return folder

	End Function

	''' <summary>
	''' Needs TempFolder and PermFolder from ReadConfigIni. It pushes TempFolder and settings into
	''' the business-rule and config objects and builds the PDF, quote-save and agent folders,
	''' creating any that are missing.
	''' </summary>
	Public Sub InitVars()


		With myBizRule
			.TempFolder = TempFolder
		End With

		ConfigSetting.TempFolder = TempFolder

		With ConfigSetting
			' The settings must be loaded before any GetConfigValue call; LegAge must parse as an
			' integer or Integer.Parse throws here.
			.GetConfigSetting()
			MFSName = .GetConfigValue("MFSName")
			RBName = .GetConfigValue("RBName")
			Company = .GetConfigValue("CompanyID").ToUpper
			LegAge = Integer.Parse(.GetConfigValue("LegAge"))
			isProjValue = .GetConfigValue("ProjectedValue").ToUpper
			isSpecialProvision = .GetConfigValue("SpecialProvision").ToUpper

			myBizRule.Company = Company
			myBizRule.LegAge = LegAge

			Reports_Folder = .GetConfigValue("REPORTS_FOLDER")
			ReportImages_Folder = .GetConfigValue("REPORTIMAGES_FOLDER")

			PDF_Folder = My.Computer.FileSystem.SpecialDirectories.MyDocuments

			PDF_Folder = PDF_Folder & "\" & Application.CompanyName

			PDF_Folder = PDF_Folder & "\" & Application.ProductName

			PDF_Folder = PDF_Folder + "\" & .GetConfigValue("PDF_FOLDER")

			If Directory.Exists(Me.PDF_Folder) = False Then
				Directory.CreateDirectory(PDF_Folder)
			End If

			' The report file is copied into TempFolder by CopyRBFiles, so the report folder
			' points there too.
			RB_Folder = TempFolder

			Quotesave_Folder = My.Computer.FileSystem.SpecialDirectories.MyDocuments

			Quotesave_Folder = Quotesave_Folder & "\" & Application.CompanyName
			Quotesave_Folder = Quotesave_Folder & "\" & Application.ProductName

			Quotesave_Folder = Quotesave_Folder + "\" & .GetConfigValue("QUOTESAVE_FOLDER")

			If Directory.Exists(Me.Quotesave_Folder) = False Then
				Directory.CreateDirectory(Quotesave_Folder)
			End If
		End With

		iiReport_Engine = ConfigSetting.GetConfigValue("iiREPORT_ENGINE")

		' Only two company codes set the user guides and agent folder; any other code leaves them
		' as they were before FixReadingPath runs.
		If Company = "COOP" Then
			UserGuideENG = System.Configuration.ConfigurationManager.AppSettings("ResourcePathENG")
			UserGuideFR = System.Configuration.ConfigurationManager.AppSettings("ResourcePathFRN")


			Agent_Folder = ConfigSetting.GetConfigValue("AGENT_FOLDER")

		ElseIf Company = "EMPIRE" Then
			UserGuideENG = ConfigSetting.GetConfigValue("USERGUIDEENG")
			UserGuideFR = ConfigSetting.GetConfigValue("USERGUIDEFR")

			' For this company the agent folder sits beside PermFolder, under its parent, named by
			' the AGENT_FOLDER app setting.
			Agent_Folder = PermFolder
			Agent_Folder = Agent_Folder.Remove(Agent_Folder.LastIndexOf(Path.DirectorySeparatorChar))

			Agent_Folder = Agent_Folder & "\" & System.Configuration.ConfigurationManager.AppSettings("AGENT_FOLDER")

			If Directory.Exists(Agent_Folder) = False Then
				Directory.CreateDirectory(Agent_Folder)
			End If

			' A missing app setting returns Nothing, which VB's string comparison treats as equal
			' to String.Empty, so OSBitVersion is kept.
			If System.Configuration.ConfigurationManager.AppSettings("OSBitVN") <> String.Empty Then
				OSBitVersion = Integer.Parse(System.Configuration.ConfigurationManager.AppSettings("OSBitVN"))
			End If

		End If

		Reports_Folder = FixReadingPath(Reports_Folder)
		' Report images always go to TempFolder, overriding the configured value read above.
		ReportImages_Folder = TempFolder

		UserGuideENG = FixReadingPath(UserGuideENG)
		UserGuideFR = FixReadingPath(UserGuideFR)

		AgentDatFile = Agent_Folder & "\agent.dat"
		agentPrefFile = PermFolder & "\agentPref.dat"

		' Caps the day at 28 so the date exists in every month: on the 30th the result is day 28
		' of the same year and month.
		If Today.Date.Day > 28 Then
			mytoday = CDate(Year(mytoday).ToString & "/" & (Month(mytoday)).ToString & "/28")
		Else
			mytoday = CDate(Year(mytoday).ToString & "/" & (Month(mytoday)).ToString & "/" & (mytoday.Day).ToString)
		End If


	End Sub

	Public Sub ConvertAgentInfo()
		' One-shot conversion: the flag must be exactly "TRUE", unlike the upper-cased checks
		' elsewhere, and is cleared after converting.
		If ConfigSetting.GetConfigValue("ConvertAgentInfo") = "TRUE" Then
			ConvertAgentData(AgentDatFile)
			ConfigSetting.SetConfigValue("ConvertAgentInfo", "FALSE")
		End If
	End Sub

	Public Sub CopyPermFiles()
		CopyFile(Application.StartupPath, PermFolder, "config.cso", False)
	End Sub

	Public Sub CopyAgentFiles()
	End Sub

	Public Sub CopyRBFiles()
		' overwrite True refreshes the report file in TempFolder on every start.
		CopyFile(Application.StartupPath & "\Reports", TempFolder, RBName, True)
	End Sub

	Public Sub CopySystemDefaultCase()
		' overwrite False keeps any default case already in the user's quote folder.
		CopyFile(Application.StartupPath + "\Data\SystemDefaultCase", Quotesave_Folder, "SystemDefault.sav", False)
	End Sub

	Public Sub CopySystemDatFile()
		CopyFile(Application.StartupPath, PermFolder, "System.dat", False)
	End Sub

	''' <summary>
	''' Any copy failure, such as an existing target with overwrite False, is swallowed and logged
	''' only to the debug output.
	''' </summary>
	Public Sub CopyFile1(ByVal spath As String, ByVal tpath As String, ByVal fileName As String, ByVal overwrite As Boolean)
		Try
			IO.File.Copy(spath & "\" & fileName, tpath & "\" & fileName, overwrite)
		Catch ex As Exception
			Debug.WriteLine("CopyFile")
		End Try

	End Sub

	''' <summary>
	''' Copies only when the source file exists and the two folders differ. The case-insensitive
	''' comparison after removing doubled backslashes avoids copying a file onto itself.
	''' </summary>
	Public Sub CopyFile(ByVal spath As String, ByVal tpath As String, ByVal fileName As String, ByVal overwrite As Boolean)
		spath = spath.Replace("\\", "\")
		tpath = tpath.Replace("\\", "\")

		If spath.ToLower <> tpath.ToLower Then
			If IO.File.Exists(spath & "\" & fileName) Then
				CopyFile1(spath, tpath, fileName, overwrite)
			End If
		End If
	End Sub


#End Region

#Region " InitGui "


	''' <summary>
	''' Runs in this order: the database-backed controls, then the grid, then the case and
	''' config-driven layout, then the language for the remaining controls.
	''' </summary>
	Private Sub InitGui()
		InitGui0()
		InitGui1()
		InitGui2()
		InitGuiLanguageforNonIIControls()
	End Sub

	Public Sub InitGui0()
		'InitGui0
		Me.Location = New Point(0, 0)
		tbMainTB.ButtonSize = New Size(80, 60)

		Dim myIngXCeed As New MiteTix.Utilities.CMyXCeed

		'to place project files in the right temp
		'folder there are to be only in the temp folder
		myIngXCeed.XCeedInit()
		' The controls below read captions, messages, help text, tab order and lists from this
		' decompressed copy. All of them must run before the file is deleted near the end of this
		' method.
		myIngXCeed.DoDecompress(Application.StartupPath & "\" & MFSName, TempFolder & "\mfs.tmp")
		myIngXCeed = Nothing

		'InitGui0a
		myUDT.ControlList = ControlList

		'--initialise open dialogue box
		openFileDialog1.InitialDirectory = Me.Quotesave_Folder
		openFileDialog1.Filter = "quote files (*.sav)|*.sav"
		openFileDialog1.FilterIndex = 1
		openFileDialog1.RestoreDirectory = False

		'--initialise save quote file dialogue box
		saveFileDialog1.InitialDirectory = Me.Quotesave_Folder
		saveFileDialog1.Filter = "quote files (*.sav)|*.sav"
		saveFileDialog1.FilterIndex = 1
		saveFileDialog1.RestoreDirectory = False

		connectionString = "Provider=Microsoft.Jet.OLEDB.4.0;"
		connectionString = connectionString & "Data Source=" & TempFolder & "\mfs.tmp; "
		connectionString = connectionString & "Jet OLEDB:database Password=" & "<db-password>" & ";"

		TitleEx1.Language = Language
		TitleEx1.ConnectionString = connectionString
		TitleEx1.formName = Me.Name
		TitleEx1.GetCaptionSet()
		TitleEx1.RefreshCaptions()
		TitleEx1.RefreshItems()


		MessageEx1.StatusBarControl = sbar
		MessageEx1.Language = Language
		MessageEx1.ConnectionString = connectionString
		MessageEx1.formName = Me.Name
		MessageEx1.GetMessageSets()
		MessageEx1.RefreshMessages(Nothing, Nothing)

		F1HelpMessageEx1.Language = Language
		F1HelpMessageEx1.ConnectionString = connectionString
		F1HelpMessageEx1.formName = Me.Name
		F1HelpMessageEx1.GetF1HelpMessageSets()
		F1HelpMessageEx1.RefreshF1HelpMessages()

		TabOrderEx1.ConnectionString = connectionString
		TabOrderEx1.formName = Me.Name
		TabOrderEx1.RefreshAllControls()

		ACEAdHocPremium.ConnectionString = connectionString
		ACEAdHocPremium.GetListTable("select * from LumpSumXXX order by year")

		ACEAdHocPayout.ConnectionString = connectionString
		ACEAdHocPayout.GetListTable("select * from LumpSumXXX order by year")

		' Builds the in-memory tables behind the ad hoc premium and payout lists.
		CreateAdhocTable(AdhocPremiumDTTmp)
		CreateAdhocTable(AdhocPayoutDTTmp)

		StatusBarPanel2.ShowLabel()
		File.Delete(TempFolder & "\mfs.tmp")

		' These three connection strings point at databases kept in PermFolder, which outlive the
		' temp copy deleted above.
		agentConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; "
		agentConnectionString = agentConnectionString & "Data Source=" & PermFolder & "\agentclient.csm; "
		agentConnectionString = agentConnectionString & "Jet OLEDB:database Password=" & "<agent-db-password>" & ";"

		mapleConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; "
		mapleConnectionString = mapleConnectionString & "Data Source=" & PermFolder & "\maple.csm; "
		mapleConnectionString = mapleConnectionString & "Jet OLEDB:database Password=" & "<db-password>" & ";"

		DefaultConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; "
		DefaultConnectionString = DefaultConnectionString & "Data Source=" & PermFolder & "\DefaultMaple.csm; "
		DefaultConnectionString = DefaultConnectionString & "Jet OLEDB:database Password=" & "<db-password>" & ";"
	End Sub

	Private Sub InitGui1()
		'InitGui1
		If ConfigSetting.GetConfigValue("internal") = "ON" Then
			SetDataGrid_internal()
		Else
			SetDataGrid()
		End If
	End Sub

	Public Sub InitGui2()
		'InitGui2
		myUDT.OmegaYear = 100
		VeryNewCase()


		Me.ContextMenu = New ContextMenu()
		CosmeticConfig()
		Me.Text = GetTitle()

		'Save and export changes-----
		If ConfigSetting.GetConfigValue("SaveToDB").ToUpper = "ON" Then
			mnuImport.Visible = True
			mnuExport.Visible = True
			mnuFileSep3.Visible = True
		Else
			mnuImport.Visible = False
			mnuExport.Visible = False
			mnuFileSep3.Visible = False
		End If

		'Date Picker for Deposit Start Date
		If ConfigSetting.GetConfigValue("ShowDepositStartDate").ToUpper = "TRUE" Then
			dpDepositStartDate.Visible = True
			lblDepositStartDate.Visible = True
		Else
			dpDepositStartDate.Visible = False
			lblDepositStartDate.Visible = False

			'Reposition Label and TextBoxNumber
			Label26.Location = New Point(8, 80)
			txtSubDepEndAge.Location = New Point(144, 80)
		End If

		'Date picker for income Start Date

		If ConfigSetting.GetConfigValue("ShowIncomeStartDate").ToUpper = "TRUE" Then
			ShowIncomeStartDate = True
			lblIncomeStartDate.Visible = True
			dpIncomeStartDate.Visible = True
		Else
			ShowIncomeStartDate = False
			lblIncomeStartDate.Visible = False
			dpIncomeStartDate.Visible = False
		End If

		'Show Defaults
		If ConfigSetting.GetConfigValue("ShowDefaults").ToUpper = "TRUE" Then
			mnuDefaults.Visible = True
		Else
			mnuDefaults.Visible = False
		End If

		' The first company code runs its own variant of the illustrate-change rule.
		If Company = "COOP" Then
			myBizRule.OnIllustrateChangeCOOP()
		Else
			myBizRule.OnIllustrateChange()
		End If

		' Whatever the config says, the income start date controls end up hidden and moved; only
		' the ShowIncomeStartDate flag keeps the configured value.
		lblIncomeStartDate.Visible = False
		dpIncomeStartDate.Visible = False
		Me.lblIncomeStartDate.Location = New System.Drawing.Point(8, 68)
		Me.dpIncomeStartDate.Location = New System.Drawing.Point(144, 77)

		txtClFName.Focus()

	End Sub


	'---------------------------------------------
	Private Sub tbMainTB_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbMainTB.ButtonClick

		' Buttons are identified by their position in the toolbar, so reordering buttons changes
		' which action each one runs.
		Select Case tbMainTB.Buttons.IndexOf(e.Button)
			Case 0
				'-----Q3.New Quote
				txtClFName.Focus()
				NewCase()
			Case 1 	'Open
				SwitchFocus()
				' Open and Save As go to the database or to .sav files according to the SaveToDB
				' setting.
				If ConfigSetting.GetConfigValue("SaveToDB").ToUpper = "ON" Then
					DoDBOpenProcess()
				Else
					DoFileOpenProcess()
				End If
			Case 2	 'SaveAs
				SwitchFocus()
				If ConfigSetting.GetConfigValue("SaveToDB").ToUpper = "ON" Then
					SaveAsQuoteToDB()
				Else
					SaveAsQuote()
				End If
			Case 3	' Agent (formerly header) Info
				SwitchFocus()
				Dim myInfoDB As MiteTix.AgentInfoDB.AgentInfoDBForm2

				If ConfigSetting.GetConfigValue("SaveToDB").ToUpper = "ON" Then
					'update the ini app so it passes source
					myInfoDB = New MiteTix.AgentInfoDB.AgentInfoDBForm2(Language, agentConnectionString, False, 15)
					myInfoDB.ShowDialog(Me)
					myInfoDB.Dispose()
					myInfoDB = Nothing
				Else
					Dim myInfo As New MiteTix.AgentInfo.AgentInfoForm(Language, connectionString, TempFolder, Agent_Folder, MFSName, ConfigSetting)
					myInfo.ShowDialog(Me)
					myInfo.Dispose()
					myInfo = Nothing
				End If

				' The agent data may have been edited in the dialog, so it is reloaded and the
				' title rebuilt from it.
				GetAgentUDT()
				Me.Text = GetTitle()
			Case 4	'Invest in I
				SwitchFocus()
				CallCalcReport()
			Case 5	' Swtich Language
				SwitchFocus()
				' SwitchLanguage runs before InitGuiLanguage, which then re-applies captions for
				' the new language.
				SwitchLanguage()
				InitGuiLanguage()

			Case 6 'GMWB
				LaunchGMWB()
			Case 7 ' Quit
				Me.Close()
		End Select
	End Sub

	'---------------------------------------------

#End Region

End Class
