' Reads an agent's contact details from a profile-style INI file, whose folder is found in the
' registry. It then writes them, as a SOAP-serialized keyed list, to an agent.dat file placed
' beside another path recorded in the registry. ConvertAgentData drives the sequence: it resolves
' the output path, reads the INI values into the private fields, copies those fields into
' ControlList, and serializes the list. The fields and IniFullPath are shared state, so
' GetAgentInfo must run before FillControlList, and IniFullPath must be set before any ReadValue
' call.
Imports System.Text
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Soap
Imports Microsoft.Win32
Imports System.Collections.Specialized

#Region "CLASS ILLUSTRATION FILE COPY STARTS HERE"

Public Class AgentDataConvert

#Region " API functions "

    Private Declare Auto Function WritePrivateProfileString Lib "kernel32.dll" (ByVal section As [String], ByVal key As [String], ByVal val As [String], ByVal filePath As [String]) As Long
    ''' <summary>
    ''' Copies at most size characters, terminator included, into retVal, and supplies def when the
    ''' key or the file cannot be found.
    ''' </summary>
    Private Declare Auto Function GetPrivateProfileString Lib "kernel32.dll" (ByVal section As [String], ByVal key As [String], ByVal def As [String], ByVal retVal As StringBuilder, ByVal size As Integer, ByVal filePath As [String]) As Integer

#End Region


#Region " Constants "

    ''' <summary>
    ''' Joined to the registry install folder in GetAgentInfo to form IniFullPath.
    ''' </summary>
    Const IniFileName As [String] = "Envision.ini"

#End Region


#Region " Variables "

    Private IniFullPath As String
    ''' <summary>
    ''' Keys compare without regard to case and stay sorted, so the serialized list comes out
    ''' ordered by key name.
    ''' </summary>
    Private ControlList As SortedList = CollectionsUtil.CreateCaseInsensitiveSortedList
    Private Agency As String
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

#End Region

#Region " Methods "


    Public Sub ConvertAgentData()

        ' This call sits outside the Try, so a missing registry key here reaches the caller
        ' instead of being caught below.
        Dim strAgentPath As String = GetAgentDatPath()
        Try

            ' The order matters: the fields must be filled before FillControlList copies them, and
            ' the list must be complete before it is serialized.
            Me.GetAgentInfo()
            Me.FillControlList()
            Me.SaveToFile(strAgentPath)
            Console.WriteLine("Agent data successfully copied.")
        Catch ex As Exception
            Debug.WriteLine("ConvertAgentData")
        End Try

    End Sub

    Public Function GetAgentIniPath() As String

        Dim objRegsitryKeyMaple As RegistryKey
        Dim acPath As String = ""

        objRegsitryKeyMaple = Registry.LocalMachine.OpenSubKey("SOFTWARE").OpenSubKey("ValdeLin")

        ' A missing key or value throws here; ConvertAgentData catches it and so leaves agent.dat
        ' unwritten.
        acPath = objRegsitryKeyMaple.GetValue("InstallPath").ToString
        Return acPath
    End Function

    Public Function GetAgentDatPath() As String

        Dim objRegsitryKeyMaple As RegistryKey
        Dim mapleInstallPath As String
        Dim mapleFullPath As String
        Dim mapleNewPath() As String

        objRegsitryKeyMaple = Registry.LocalMachine.OpenSubKey("SOFTWARE").OpenSubKey("MiteTix")

        'This Key is shared in Maple
        mapleInstallPath = objRegsitryKeyMaple.GetValue("MaplePath").ToString

        mapleFullPath = mapleInstallPath
        ' Keeps every segment except the last, then appends agent.dat; "C:\A\B\app.exe" splits
        ' into four parts, the loop adds parts 1 and 2, and the result is "C:\A\B\agent.dat".
        mapleNewPath = mapleFullPath.Split("\"c) 'Split mapleFullPath by "\"


        ' With no backslash the loop runs zero times and the whole value becomes the folder; a
        ' trailing backslash leaves an empty last part, so "C:\A\" becomes "C:\A\agent.dat".
        mapleFullPath = mapleNewPath(0)
        For i As Integer = 1 To mapleNewPath.Length - 2
            mapleFullPath = mapleFullPath + "\" + mapleNewPath(i)
        Next


        mapleFullPath = mapleFullPath + "\agent.dat"

        Return mapleFullPath
    End Function


    Public Function GetAgentInfo() As Boolean

        Dim acPath As String = GetAgentIniPath() + "\" + IniFileName
        Dim ReturnValue As Boolean = False

        ' Only an empty registry value returns False; a missing key throws inside GetAgentIniPath
        ' before this test is reached.
        If GetAgentIniPath() = "" Then          ' //  ie the path isnt even in the registry.  
            ReturnValue = False
        Else
            ReturnValue = True
            acPath = GetAgentIniPath() + "\" + IniFileName
            ' Collapses the doubled separator that appears when the install path already ends in a
            ' backslash, so "C:\P\" gives "C:\P\Envision.ini".
            IniFullPath = acPath.Replace("\\", "\")
            Me.AgentFName = ReadValue("Producer", "AgentsName")
            Me.AgentBusPhNoExt = ReadValue("Producer", "Ext")
            Me.AgentCode = ReadValue("Producer", "Agentid")
            ' GetProvince reads through ReadValue, so it depends on IniFullPath having been set
            ' just above.
            Me.AgentProvince = GetProvince()
            Me.AgentBusPhNo = ReadValue("Producer", "Phone")
            Me.AgentFaxNo = ReadValue("Producer", "Fax")
            Me.AgentEmail = ReadValue("Producer", "Email")

            Me.AgentAddress1 = ReadValue("Producer", "Street")
            Me.AgentAddress2 = ReadValue("Producer", "City")
            Me.AgentPostalCode = ReadValue("Producer", "PostalCode")
        End If
        Return ReturnValue
    End Function

    Public Function GetProvince() As String
        Dim strProvice As String = ReadValue("Producer", "Prov")
        GetProvince = ""
        ' Matching is by exact string, so "16" gives "C_Ontario", while an empty or unlisted code
        ' falls through and returns the "" set above.
        Select Case strProvice
            Case "8" '//   Alberta
                Return "C_Alberta"
            Case "9" '//  British Columbia
                Return "C_BritishColumbia"
            Case "10" '//  Manitoba
                Return "C_Manitoba"
            Case "11" '//  New Brunswick
                Return "C_NewBrunswick"
            Case "12" '//   Newfoundland
                Return "C_Newfoundland"
            Case "13" '//   Nova Scotia
                Return "C_NovaScotia"
            Case "14" '//   NWT
                Return "C_NWT"
            Case "15" '//   Nunavut
                Return "C_Nunavut"
            Case "16" '//   Ontario
                Return "C_Ontario"
            Case "17" '//   Prince Edward Island
                Return "C_PEI"
            Case "18" '//   Quebec
                Return "C_Quebec"
            Case "19" '//   Saskatchewan
                Return "C_Sakatchewan"
            Case "20" '//   Yukon
                Return "C_Yukon"
        End Select
    End Function

#End Region

#Region "Sub Programs"

    Private Sub WriteValue(ByVal Section As String, ByVal Key As String, ByVal Value As String)
        'Writes a string to your INI file

        WritePrivateProfileString(Section, Key, Value, IniFullPath)

    End Sub


    Private Function ReadValue(ByVal Section As String, ByVal Key As String) As String
        'Returns a string from your INI file

        Dim sSize As Integer
        ' The capacity matches the size passed below, so longer values are cut short, and a
        ' missing key or file yields "".
        Dim sb As New StringBuilder(255)

        sSize = GetPrivateProfileString(Section, Key, "", sb, 255, IniFullPath)
        'Returns an integer

        Return sb.ToString()

    End Function

    Private Sub FillControlList()
        ' Clearing first is required because Add throws on a key already present, so a second call
        ' would otherwise fail. Fields that are still Nothing are stored as null values, which
        ' SortedList accepts.
        ControlList.Clear()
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




    Public Sub SaveToFile(ByVal fileName As String)
        ' Only an existing agent.dat is overwritten, and FileMode.Create truncates it first; when
        ' the file is absent, nothing is written.
        If File.Exists(fileName) Then
            Dim saveStream As FileStream = New FileStream(fileName, FileMode.Create)
            Dim soapFormatter As SoapFormatter = New SoapFormatter
            Try

                soapFormatter.Serialize(saveStream, ControlList)
            Catch ex As SerializationException
                Debug.WriteLine("SaveToFile")
            Finally
                saveStream.Close()
            End Try
        Else

        End If
    End Sub

#End Region

End Class
#End Region
