' Starts the application as a single instance per logon session. Main claims a named mutex, reads
' the first command-line argument to decide whether the main form opens minimized, and shows that
' form modally while the mutex is held; a later instance only shows an already-running message in
' the stored language. For agent conversion, GetAgentIniPath, GetAgentInfo and GetProvince read
' producer values from an ini file into module fields, FillControlList copies those fields into a
' case-insensitive sorted list, and SaveToFile writes that list to agent.dat with the SOAP
' formatter. LinkTable and RemoveLinkTable use DAO to add or drop linked tables in a
' password-protected database file.
Option Strict On

Imports System
Imports System.Text
Imports System.Runtime.InteropServices
Imports System.IO

Imports Microsoft.Win32

Imports System.Collections
Imports System.Collections.Specialized

Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Soap

Module mainModule

    Private Const IniFileName As String = "Envision.ini"
    ''' <summary>
    ''' Path of the ini file that ReadValue and WriteValue pass to the kernel32 profile functions;
    ''' it stays Nothing until GetAgentInfo sets it, so ReadValue and GetProvince depend on
    ''' GetAgentInfo having run first.
    ''' </summary>
    Private IniFullPath As String
    Friend Language As MiteTix.Controls.LanguageTypes
    Friend ConfigSetting As New MiteTix.Utilities.Config
    ''' <summary>
    ''' This is the store that SaveToFile serializes. Keys compare without regard to case, so
    ''' "agentcode" and "AgentCode" are one entry, and adding either one twice throws
    ''' ArgumentException.
    ''' </summary>
    Private ControlList As SortedList = CollectionsUtil.CreateCaseInsensitiveSortedList()
    '*****************************************************************************************************
    ' For Agent Information
    '****************************************************************************************************
    Private Agency As String
    ''' <summary>
    ''' GetAgentInfo fills these fields and FillControlList reads them. Fields that GetAgentInfo
    ''' does not assign keep their previous value, which is Nothing on the first run.
    ''' </summary>
    Private AgentAddress1 As String
    Private AgentAddress2 As String
    Private AgentAddress3 As String
    Private AgentBusPhNo As String
    Private AgentBusPhNoExt As String
    Private AgentCellNo As String
    Private AgentCity As String
    Private AgentCode As String
    Private AgentEmail As String
    Private AgentFaxNo As String
    Private AgentFName As String
    Private AgentHomeNo As String
    Private AgentInitial As String
    Private AgentLName As String
    Private AgentPostalCode As String
    Private AgentProvince As String
    Private AgentQualification As String
    Private AgentTitle As String
    Private Declare Function WritePrivateProfileString Lib "kernel32" _
            Alias "WritePrivateProfileString" (ByVal section As String, _
            ByVal key As String, _
            ByVal val As String, _
            ByVal filePath As String) As Long
    ''' <summary>
    ''' The function copies the value into retVal, at most size characters including the terminating
    ''' null, and returns the count copied; a missing section or key yields the def text.
    ''' </summary>
    Private Declare Function GetPrivateProfileString Lib "kernel32" _
            Alias "GetPrivateProfileString" (ByVal section As String, _
            ByVal key As String, _
            ByVal def As String, _
            ByVal retVal As StringBuilder, _
            ByVal size As Integer, _
            ByVal filePath As String) As Integer
    '****************************************************************************************************
    '****************************************************************************************************
    Public ReportObj As Object
    Public g_lngReporthwnd As Long
    ''' <summary>
    ''' ReadCommandLine sets this when the first argument is anything other than sessioninv.tmp;
    ''' Main then starts the form minimized.
    ''' </summary>
    Private isreg As Boolean
    Public Sub Main(ByVal CmdArgs() As String)
        '-------------------------------------------------------------------------------
        '' Enable Windows XP Theme
        Application.EnableVisualStyles()
        My.User.InitializeWithWindowsUser()
        '-------------------------------------------------------------------------------

        '-----------------------------------------------------------------------
        ''Check if there are other instance of the Investor Illustration
        '------------------------------------------------------------------------
        ' Force single instance of the application to be run.
        ' If the application already exists the new application
        ' will force close.
        '------------------------------------------------------------------------
        Dim CurrProcess As Process = Process.GetCurrentProcess()
        Dim Processes() As Process = Process.GetProcessesByName(CurrProcess.ProcessName)
        Dim boolNewMutexCreated As Boolean = False
        ' The Local\ prefix scopes the mutex to the current logon session, so instances running in
        ' other sessions do not see it.
        Dim strMutexName As String = "Local\{261BEA2C-CF97-7540-BAF8-54457BE62123}"
        Dim appSingleton As Threading.Mutex
        Try
            ' initiallyOwned is False, so the mutex is never acquired. Only the createdNew flag
            ' decides the branch, and it is True only when this call created the named object.
            appSingleton = New Threading.Mutex(False, strMutexName, boolNewMutexCreated)
        Catch ex0 As UnauthorizedAccessException
            ' An existing mutex that this user may not open counts as another instance running, so
            ' execution falls through to the second-instance message.
            boolNewMutexCreated = False
        Catch ex As ApplicationException
            boolNewMutexCreated = False
        Catch exp As Exception
            ' Any other failure is shown, and the program exits without entering either branch.
            MessageBox.Show(exp.GetType.ToString & " : " & exp.Message)
            Return
        End Try

        If boolNewMutexCreated Then
            'This is the first instance
            ReadCommandLine()
            Try
                Dim frm As New frmInvIll()
                If isreg = True Then
                    ' (ShowInTaskbar is left on: Load turns it on again, and under Mono that change recreates the window and raises Load twice.)
                    frm.WindowState = FormWindowState.Minimized
                End If
                ' ShowDialog blocks until the form closes, so the mutex name stays taken for as
                ' long as the form is open.
                frm.ShowDialog()
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error in Launching Application")
            End Try
            ' Keeps the mutex object reachable until ShowDialog returns. Without this, it could be
            ' collected and its handle closed while the form is still open, letting a second
            ' instance start.
            GC.KeepAlive(appSingleton)
        Else
            ' Get User Language else default english
            Dim strAppLanguage As String
            ' Reading this My property creates the folder if it is absent, so the delete below
            ' removes it again when it is empty; the language lookup uses the parent folder.
            Dim strPath As String = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData
            strPath = IO.Path.GetDirectoryName(strPath)
            ' Directory.Delete without recursion throws if the folder holds anything; that is
            ' ignored so the message below is still shown.
            Try
                Directory.Delete(My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData)
            Catch exDel As IOException
            End Try
            Dim ini As New MiteTix.Utilities.IniFile(strPath & "\System.dat")
            '-------------------------------------------------------------------------------
            'This is the second instance
            '-------------------------------------------------------------------------------
            strAppLanguage = ini.ReadValue("Class Plus", "LANGUAGE").ToUpper
            ' ToUpper makes this test case-insensitive, so "french" and "French" both select the
            ' French text; any other value, including empty, gives the English text.
            If strAppLanguage = "FRENCH" Then
                '-------------------------------------------------------------------------------
                ' Pop-up message showing that an instance is already running - FRENCH
                '-------------------------------------------------------------------------------
                MessageBox.Show("Une autre instance de cette application est en cours d'exécution", "Northwind Financial Illustrateur de placements incluant Catégorie Plus")
            Else
                '-------------------------------------------------------------------------------
                ' Pop-up message showing that an instance is already running - ENGLISH
                '-------------------------------------------------------------------------------
                MessageBox.Show("Another instance of this application is running", "Northwind Financial Investment Illustrator featuring Class Plus")
            End If
            ini = Nothing
        End If

        Exit Sub

    End Sub

    ''' <summary>
    ''' Returns the first command-line argument, or an empty string when there is none; index 0 of
    ''' GetCommandLineArgs is the program itself. The argument is lowercased before the comparison,
    ''' so SessionInv.TMP also leaves isreg False.
    ''' </summary>
    Public Function ReadCommandLine() As String
        Dim strrealdatapath As String = String.Empty
        If System.Environment.GetCommandLineArgs.Length > 1 Then
            If Environment.GetCommandLineArgs.GetValue(1).ToString.ToLower <> "sessioninv.tmp" Then
                isreg = True
            End If
            strrealdatapath = Environment.GetCommandLineArgs.GetValue(1).ToString
        End If
        ReadCommandLine = strrealdatapath
    End Function
    ''' <summary>
    ''' The agent.dat path is resolved from the registry before the Try, so a missing registry key
    ''' or value raises out of this overload. Failures inside GetAgentInfo, FillControlList or
    ''' SaveToFile are only reported as a console line.
    ''' </summary>
    Public Sub ConvertAgentData() 'this is added this way because of testing needs
        '-------------------------------------------------------------------------------
        'Convert agent data from EnvisionSolution to Class Plus
        '-------------------------------------------------------------------------------
        Dim AgentDatPath As String = mainModule.GetAgentDatPath
        Try
            GetAgentInfo()
            FillControlList()
            SaveToFile(AgentDatPath)
            Console.WriteLine("Agent data successfully copied.")
        Catch ex As Exception
            Console.WriteLine("ConvertAgentData")
        End Try
    End Sub
    ''' <summary>
    ''' Same steps, with a target path supplied by the caller. The order matters: FillControlList
    ''' copies whatever the fields hold at that moment, so it must follow GetAgentInfo.
    ''' </summary>
    Public Sub ConvertAgentData(ByVal AgentDatPath As String)
        '-------------------------------------------------------------------------------
        'Convert agent data from EnvisionSolution to Class Plus
        '-------------------------------------------------------------------------------
        Try
            GetAgentInfo()
            FillControlList()
            SaveToFile(AgentDatPath)
            Console.WriteLine("Agent data successfully copied.")
        Catch ex As Exception
            Console.WriteLine("ConvertAgentData")
        End Try
    End Sub
    ''' <summary>
    ''' Returns the InstallPath value under HKLM\SOFTWARE. If the subkey is absent, OpenSubKey
    ''' returns Nothing and the next member access throws NullReferenceException; a missing value
    ''' does the same at ToString.
    ''' </summary>
    Public Function GetAgentIniPath() As String
        '-------------------------------------------------------------------------------
        'This function will look into registry and get the folder of the agent ini file
        '-------------------------------------------------------------------------------
        Dim strIniPath As String = ""
        Using softKey As RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE")
            Using ldmKey As RegistryKey = softKey.OpenSubKey("Empire Financial Group")
                strIniPath = ldmKey.GetValue("InstallPath").ToString()
            End Using
        End Using
        Return strIniPath
    End Function
    Public Function GetAgentDatPath() As String
        '-------------------------------------------------------------------------------
        'This function will look into registry and get the path to agent.dat file
        '-------------------------------------------------------------------------------
        Dim res() As String
        Dim i As Integer
        Dim adpPath As String
        Using softKey As RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE")
            Using ldmKey As RegistryKey = softKey.OpenSubKey("MiteTix")
                adpPath = ldmKey.GetValue("MaplePath").ToString()
            End Using
        End Using
        ' Drops the last backslash-separated segment of MaplePath and appends agent.dat.
        ' C:\A\B\app.exe becomes C:\A\B\agent.dat, and C:\A\B\ (whose last segment is empty) gives
        ' the same result. A value with no backslash gives value\agent.dat, because the loop from
        ' 1 to Length - 2 does not run.
        res = adpPath.Split("\"c)
        adpPath = res(0)
        For i = 1 To res.Length - 2
            adpPath = adpPath & "\" & res(i)
        Next
        adpPath = adpPath & "\agent.dat"
        Return adpPath
    End Function
    '-------------------------------------------------------------------------------
    '               Get Agent Info from INI file
    '-------------------------------------------------------------------------------
    Public Function GetAgentInfo() As Boolean
        Dim strAgentIniPath As String = GetAgentIniPath() & "\Envision.ini"
        Dim isAgent As Boolean = False
        ' An empty InstallPath leaves IniFullPath and every agent field unchanged.
        If GetAgentIniPath() = "" Then
            isAgent = False
        Else
            isAgent = False
            strAgentIniPath = GetAgentIniPath() & "\Envision.ini"
            ' Collapses doubled backslashes after the first character; these appear when
            ' InstallPath ends in a backslash. C:\Prog\ gives C:\Prog\\Envision.ini, which is
            ' stored as C:\Prog\Envision.ini. The leading \\ of a UNC path survives because the
            ' first character is skipped.
            IniFullPath = strAgentIniPath.Substring(0, 1) & strAgentIniPath.Substring(1).Replace("\\", "\")
            '===================================================================
            '           AGENT INFORMATION             = Envision   Class Plus
            '===================================================================
            AgentFName = ReadValue("Producer", "AgentsName")
            ' Ini keys map to fields by position in this list: Street goes to AgentAddress1 and
            ' City goes to AgentAddress2.
            AgentBusPhNoExt = ReadValue("Producer", "Ext")
            AgentCode = ReadValue("Producer", "Agentid")
            ' GetProvince reads through IniFullPath, so it must run after the assignment above.
            AgentProvince = GetProvince()
            AgentBusPhNo = ReadValue("Producer", "Phone")
            AgentFaxNo = ReadValue("Producer", "Fax")
            AgentEmail = ReadValue("Producer", "Email")
            AgentAddress1 = ReadValue("Producer", "Street")
            AgentAddress2 = ReadValue("Producer", "City")
            AgentPostalCode = ReadValue("Producer", "PostalCode")
        End If
    End Function
    ''' <summary>
    ''' Maps the numeric Prov value to a C_ name, from "8" for C_Alberta through "20" for C_Yukon,
    ''' in the order listed. Any other text, including the empty string returned for a missing key,
    ''' yields an empty string.
    ''' </summary>
    Public Function GetProvince() As String
        Dim strProv, strTempProv As String
        strProv = ReadValue("Producer", "Prov")
        strTempProv = ""
        Select Case strProv
            Case "8"
                strTempProv = "C_Alberta"
            Case "9"
                strTempProv = "C_BritishColumbia"
            Case "10"
                strTempProv = "C_Manitoba"
            Case "11"
                strTempProv = "C_NewBrunswick"
            Case "12"
                strTempProv = "C_Newfoundland"
            Case "13"
                strTempProv = "C_NovaScotia"
            Case "14"
                strTempProv = "C_NWT"
            Case "15"
                strTempProv = "C_Nunavut"
            Case "16"
                strTempProv = "C_Ontario"
            Case "17"
                strTempProv = "C_PEI"
            Case "18"
                strTempProv = "C_Quebec"
            Case "19"
                strTempProv = "C_Sakatchewan"
            Case "20"
                strTempProv = "C_Yukon"
        End Select
        Return strTempProv
    End Function
    Private Sub WriteValue(ByVal Section As String, ByVal Key As String, ByVal Value As String)
        ' *************************************************************
        ' Purpose: A wrapper function to write a value to the ini file
        ' *************************************************************
        WritePrivateProfileString(Section, Key, Value, IniFullPath)
    End Sub
    ''' <summary>
    ''' Reads at most 254 characters plus the terminating null into the 255-character buffer. Longer
    ''' values come back cut, and a missing section or key returns the empty default.
    ''' </summary>
    Private Function ReadValue(ByVal Section As String, ByVal Key As String) As String
        ' *************************************************************
        ' Purpose:  A wrapper function to read a value from the ini file
        ' *************************************************************
        Dim retVal As StringBuilder
        Dim i As Integer
        retVal = New StringBuilder(255)
        i = GetPrivateProfileString(Section, Key, "", retVal, 255, IniFullPath)

        Return retVal.ToString

    End Function

    Private Sub FillControlList()

        ' Clearing first matters because Add throws on a key already present, so a second
        ' conversion in the same run would otherwise fail.
        ControlList.Clear()

        ' Each Add stores the field's current string, or Nothing for any field that was never
        ' assigned.
        ControlList.Add("Agency", Agency)
        ControlList.Add("AgentAddress1", AgentAddress1)
        ControlList.Add("AgentAddress2", AgentAddress2)
        ControlList.Add("AgentAddress3", AgentAddress3)
        ControlList.Add("AgentBusPhNo", AgentBusPhNo)
        ControlList.Add("AgentBusPhNoExt", AgentBusPhNoExt)
        ControlList.Add("AgentCellNo", AgentCellNo)
        ControlList.Add("AgentCity", AgentCity)
        ControlList.Add("AgentCode", AgentCode)
        ControlList.Add("AgentEmail", AgentEmail)
        ControlList.Add("AgentFaxNo", AgentFaxNo)
        ControlList.Add("AgentFName", AgentFName)
        ControlList.Add("AgentHomeNo", AgentHomeNo)
        ControlList.Add("AgentInitial", AgentInitial)
        ControlList.Add("AgentLName", AgentLName)
        ControlList.Add("AgentPostalCode", AgentPostalCode)
        ControlList.Add("AgentProvince", AgentProvince)
        ControlList.Add("AgentQualification", AgentQualification)
        ControlList.Add("AgentTitle", AgentTitle)


    End Sub
    ''' <summary>
    ''' Writes only when the file already exists; a missing target file is left missing.
    ''' FileMode.Create truncates the file before Serialize runs, so a SerializationException leaves
    ''' an empty or partial file and is logged only to Debug output.
    ''' </summary>
    Public Sub SaveToFile(ByVal fileName As String)
        If IO.File.Exists(fileName) Then
            Dim stream As New IO.FileStream(fileName, IO.FileMode.Create)
            Dim formater As New SoapFormatter()
            Try
                formater.Serialize(stream, ControlList)
            Catch ex As SerializationException
                Debug.WriteLine("SaveToFile")
            Finally
                ' Close is in Finally so the handle is released even when Serialize throws some
                ' other exception, which then propagates to the caller.
                stream.Close()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Builds the paths of Messages.mdb in the source folder and mfs.tmp in the target folder, then
    ''' links F1HelpMsgs and PromptMsgs into the target under the same names. Each LinkTable call
    ''' opens and closes the target database on its own.
    ''' </summary>
    Public Sub LinkMessageTables(ByVal sourcePath As String, ByVal targetPath As String)

        Dim sourceDBName As String
        Dim targetDBName As String
        Dim pwdSource As String
        Dim pwdTarget As String

        Dim objCMyXCeed As New MiteTix.Utilities.CMyXCeed

        sourceDBName = sourcePath & "\Messages.mdb"
        targetDBName = targetPath & "\mfs.tmp"

        pwdSource = "<SOURCE_DB_PASSWORD>"
        pwdTarget = "<TARGET_DB_PASSWORD>"

        ' Link the message tables
        LinkTable(sourceDBName, "F1HelpMsgs", pwdSource, targetDBName, "F1HelpMsgs", pwdTarget)
        LinkTable(sourceDBName, "PromptMsgs", pwdSource, targetDBName, "PromptMsgs", pwdTarget)

    End Sub
    ''' <summary>
    ''' Replaces any table named targetTable in the target database with a link to sourceTable. The
    ''' old TableDef is deleted first because Append fails when the name already exists; errors from
    ''' that delete are ignored, so a first run with no such table continues.
    ''' </summary>
    Public Sub LinkTable(ByVal sourceDBName As String, ByVal sourceTable As String, ByVal sourcePwd As String, ByVal targetDBName As String, ByVal targetTable As String, ByVal tartgetPwd As String)

        Dim oDb As DAO.Database
        Dim eng As New DAO.DBEngineClass
        Dim wrk As DAO.Workspace
        Dim ltd As DAO.TableDef

        wrk = eng.Workspaces.Item(0)
        ' OpenDatabase is outside the Try, so a failure to open raises at once, and the Finally
        ' never tries to close a database that was never opened.
        oDb = eng.OpenDatabase(targetDBName, False, False, "MS Access;PWD=" & tartgetPwd)
        Try
            '----------------------------------------------------------
            ' delete previous table if exist
            '----------------------------------------------------------
            Try
                oDb.TableDefs.Delete(targetTable)
            Catch ex As Exception
                ' table already deleted
            End Try
            '----------------------------------------------------------
            ' create new linked table
            '----------------------------------------------------------
            ltd = oDb.CreateTableDef(targetTable)
            ltd.SourceTableName = sourceTable
            ' The Connect string carries the source path and password, which DAO uses to reach the
            ' source table whenever the linked table is read.
            ltd.Connect = ";DATABASE=" & sourceDBName & ";PWD=" & sourcePwd
            ' Append saves the new link in the target database; without it, the TableDef exists
            ' only in memory.
            oDb.TableDefs.Append(ltd)
        Finally
            oDb.Close()
            wrk.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Drops one table from the target database; a missing table is not treated as an error,
    ''' matching the delete step in LinkTable.
    ''' </summary>
    Public Sub RemoveLinkTable(ByVal targetDBName As String, ByVal targetTable As String, ByVal tartgetPwd As String)

        Dim oDb As DAO.Database
        Dim eng As New DAO.DBEngineClass
        Dim wrk As DAO.Workspace

        wrk = eng.Workspaces.Item(0)
        oDb = eng.OpenDatabase(targetDBName, False, False, "MS Access;PWD=" & tartgetPwd)

        Try
            ' delete temp table
            oDb.TableDefs.Delete(targetTable)
        Catch ex As Exception
            'table already deleted
        Finally
            oDb.Close()
        End Try

    End Sub


End Module

Namespace My.Resources

    ''' <summary>
    ''' ResourceManager is created on first read, with base name GMWB.Resources from this assembly,
    ''' and is cached in resourceMan. Culture only stores and returns resourceCulture, which is
    ''' Nothing until it is set.
    ''' </summary>
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '<summary>
        '  Returns the cached ResourceManager instance used by this class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("GMWB.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '<summary>
        '  Overrides the current thread's CurrentUICulture property for all
        '  resource lookups using this strongly typed resource class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property
    End Module
End Namespace
