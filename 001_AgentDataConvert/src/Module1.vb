' Copies agent details from an INI file into a SOAP-serialized agent.dat file. Main first settles
' the output path, either from a directory given as the first command-line argument or from a
' registry value. GetAgentInfo then finds the INI through another registry value and reads it into
' module-level fields. FillControlList copies those fields into a case-insensitive sorted list,
' and SaveToFile serializes that list over the existing file. GetAgentInfo must set IniFullPath
' before any ReadValue call, since every read uses it.
Imports Microsoft.Win32
Imports System.IO
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Text

Module Module1
	Private Const IniFileName As String = "Envision.ini"

	Private Declare Function WritePrivateProfileString Lib "kernel32" Alias _
	"WritePrivateProfileString" (ByVal section As String, _
	ByVal key As String, ByVal val As String, ByVal filePath As String) As Long
	Private Declare Function GetPrivateProfileString Lib "kernel32" Alias _
	"GetPrivateProfileString" (ByVal section As String, ByVal key As String, _
	ByVal def As String, ByVal retVal As StringBuilder, _
	ByVal size As Integer, ByVal filePath As String) As Integer

	Private IniFullPath As String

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

	''' <summary>
	''' Keys compare case-insensitively, and SortedList.Add throws on a duplicate key, which is why
	''' FillControlList clears the list first.
	''' </summary>
	Private ControlList As SortedList = System.Collections.Specialized.CollectionsUtil.CreateCaseInsensitiveSortedList()

	Sub Main()
		Dim agentdat As String

		' An argument is treated as a directory, so "C:\Data" becomes "C:\Data\agent.dat". An
		' empty argument leaves agentdat as Nothing; File.Exists(Nothing) returns False, so
		' SaveToFile writes nothing.
		If Environment.GetCommandLineArgs.Length > 1 Then
			If Environment.GetCommandLineArgs(1).Length > 0 Then
				agentdat = Environment.GetCommandLineArgs(1)
				agentdat += "\agent.dat"
				agentdat.Replace("\\", "\")
			End If
		Else
			' A registry failure here is reported and ends the program before any INI is read.
			Try
				agentdat = GetAgentDatPath()
			Catch ex As Exception
				Console.WriteLine(ex.Message)
				Return
			End Try
		End If

		Try
			GetAgentInfo()

			FillControlList()

			SaveToFile(agentdat)

			Console.WriteLine("Agent data successfully copied.")
		Catch ex As Exception
			Console.WriteLine(ex.Message)
		End Try
	End Sub

	Function GetAgentIniPath() As String

		Dim IMMediaIni As RegistryKey

		Dim retval As String = ""

		' If either subkey is absent, OpenSubKey returns Nothing and the next line throws; Main's
		' outer Try catches it.
		IMMediaIni = Registry.LocalMachine.OpenSubKey("SOFTWARE").OpenSubKey("Empire Financial Group")

		retval = IMMediaIni.GetValue("InstallPath").ToString()

		Return retval
	End Function

	Function GetAgentDatPath() As String

		Dim MapleINI As RegistryKey

		MapleINI = Registry.LocalMachine.OpenSubKey("SOFTWARE").OpenSubKey("MiteTix")

		Dim path As String

		path = MapleINI.GetValue("MaplePath").ToString()

		' Rebuilds the path without its last segment, so "C:\Apps\Maple\maple.exe" yields
		' "C:\Apps\Maple\agent.dat". A path with no backslash keeps its only segment.
		Dim arrPath() As String = path.Split("\"c) : Dim q As Integer
		path = arrPath(0)
		For q = 1 To arrPath.Length - 2
			path = path & "\" & arrPath(q)
		Next

		path = path & "\agent.dat"
		Return path
	End Function

	Function GetAgentInfo() As Boolean
		Dim FileName As String = GetAgentIniPath() & "\" & IniFileName
		Dim ini_found As Boolean = False

		If GetAgentIniPath() = "" Then
			ini_found = False
		Else
			ini_found = False
			FileName = GetAgentIniPath() & "\" & IniFileName
			Dim CleanFileName As String = FileName.Replace("\\", "\")

			' Set before the reads below because ReadValue passes IniFullPath to every API call.
			IniFullPath = CleanFileName

			'get the Agent Name
			AgentFName = ReadValue("Producer", "AgentsName")

			AgentBusPhNoExt = ReadValue("Producer", "Ext")

			AgentCode = ReadValue("Producer", "Agentid")

			AgentProvince = GetProvince()

			AgentBusPhNo = ReadValue("Producer", "Phone")

			AgentFaxNo = ReadValue("Producer", "Fax")
			AgentEmail = ReadValue("Producer", "Email")
			AgentAddress1 = ReadValue("Producer", "Street")
			AgentAddress2 = ReadValue("Producer", "City")
			AgentPostalCode = ReadValue("Producer", "PostalCode")
		End If
	End Function

	Function GetProvince() As String
		Dim Province As String = ReadValue("Producer", "Prov")
		Dim ProvinceName As String = ""

		' Maps the numeric Prov code to a name, so "8" gives "C_Alberta". Any code outside 8 to
		' 20, or a missing key, gives an empty string.
		Select Case Province
			Case "8"
				ProvinceName = "C_Alberta"
			Case "9"
				ProvinceName = "C_BritishColumbia"
			Case "10"
				ProvinceName = "C_Manitoba"
			Case "11"
				ProvinceName = "C_NewBrunswick"
			Case "12"
				ProvinceName = "C_Newfoundland"
			Case "13"
				ProvinceName = "C_NovaScotia"
			Case "14"
				ProvinceName = "C_NWT"
			Case "15"
				ProvinceName = "C_Nunavut"
			Case "16"
				ProvinceName = "C_Ontario"
			Case "17"
				ProvinceName = "C_PEI"
			Case "18"
				ProvinceName = "C_Quebec"
			Case "19"
				ProvinceName = "C_Sakatchewan"
			Case "20"
				ProvinceName = "C_Yukon"
		End Select

		Return ProvinceName
	End Function

#Region " INI Functions "
	Private Sub WriteValue(ByVal Section As String, ByVal Key As String, ByVal Value As String)

		WritePrivateProfileString(Section, Key, Value, IniFullPath)

	End Sub
	Private Function ReadValue(ByVal Section As String, ByVal Key As String) As String
		' With a size of 255, the API cuts longer values to 254 characters. The "" default makes a
		' missing key or section read as an empty string.
		Dim RetVal As New StringBuilder(255)
		Dim i As Integer

		i = GetPrivateProfileString(Section, Key, "", _
		RetVal, 255, IniFullPath)
		Return RetVal.ToString

	End Function

#End Region

	''' <summary>
	''' Fields never assigned from the INI are stored as Nothing under their keys.
	''' </summary>
	Private Sub FillControlList()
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

	' Save the agent information to a file.
	Public Sub SaveToFile(ByVal fileName As String)
		' Only an existing file is replaced; FileMode.Create truncates it before the list is
		' written as SOAP XML.
		If File.Exists(fileName) Then
			Dim file_stream As FileStream = New FileStream( _
			fileName, FileMode.Create)
			Dim serializer As New SoapFormatter
			Try
				' Serialize the list.
				serializer.Serialize(file_stream, ControlList)
			Catch ex As SerializationException
			Finally
				file_stream.Close()
			End Try
		End If
	End Sub
End Module
