' Lets a user browse, create and edit agent records held in an OLE DB database, and keeps the
' last-used agent ID in a LastCase key/value table. On load the form reads that ID, repairing or
' seeding LastCase from the Agent table when needed. It then loads every Agent row into
' myAgentTable ordered by AgentCode and fills cboAgentCode from the same rows, so a combo index
' equals a row index, and shows the remembered agent. OK validates the code and the required
' fields chosen by a bitmask, writes the values into myAgentTable, and pushes them to the database
' through an OleDbCommandBuilder on the adapter from the last GetAgentDataTable call. The Closing
' handler vetoes Alt+F4 and, in new-record or AlwaysSave mode, any close while a required field is
' empty.
#Region " Imports "

Imports mitetix.Controls
Imports System.Data.OleDb

#End Region

Public Class AgentInfoDBForm2

    ''' <summary>
    ''' Parameterless constructor; it leaves AgentConnectionString, Language and manditoryFields at
    ''' their defaults, so a caller must set AgentConnectionString before the form loads, since Load
    ''' opens connections with it.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public ConnectionString As String
    ''' <summary>
    ''' Connection string that every query on this form opens; both the Agent and LastCase tables
    ''' are read and written through it.
    ''' </summary>
    Public AgentConnectionString As String
    ''' <summary>
    ''' Selects label, caption and message text; English picks the English strings and any other
    ''' value picks French.
    ''' </summary>
    Public Language As LanguageTypes
    Public TempFolder As String
    Public MFSName As String
    ''' <summary>
    ''' When True the form opens straight into new-record mode with no Cancel button or control box,
    ''' and Closing refuses to close while a required field is empty.
    ''' </summary>
    Public AlwaysSave As Boolean = False
    ''' <summary>
    ''' Result of the most recent CheckMenditoryFields call, public so the caller can read it after
    ''' the dialog closes; True means a required field was empty.
    ''' </summary>
    Public SaveError As Boolean = False

    ''' <summary>
    ''' In-memory copy of the Agent rows; FillAgentCodeComboBox adds one combo item per row in the
    ''' same order, so a combo SelectedIndex doubles as a row index.
    ''' </summary>
    Private myAgentTable As DataTable
    ''' <summary>
    ''' Shared connection, command and adapter; each query method replaces them, so SaveAgentInfo
    ''' updates through whichever adapter GetAgentDataTable created last, and Closing closes
    ''' whichever connection was assigned last.
    ''' </summary>
    Private myConnection As OleDbConnection
    Private myCommand As OleDbCommand
    Private myDataAdapter As OleDbDataAdapter
    Private myCommdBuild As OleDbCommandBuilder
    ''' <summary>
    ''' Current agent ID as text; "0" stands for no agent, both when LastCase and Agent are empty
    ''' and after btnNew switches to a new record.
    ''' </summary>
    Private agentIDValue As String
    ''' <summary>
    ''' True while the form is creating a record; SaveAgentInfo then inserts instead of updating,
    ''' and Closing blocks the close if required fields are empty.
    ''' </summary>
    Private isNew As Boolean = False
    Private isChanged As Boolean = False
    Private isUpdatingCombo As Boolean = False
    ''' <summary>
    ''' Re-entrancy guard for cboAgentCode_SelectedIndexChanged while that handler rewrites the
    ''' combo text.
    ''' </summary>
    Private isEditing As Boolean = False
    ''' <summary>
    ''' Set by KeyDown when Alt+F4 is pressed so Closing can cancel that one close; any other key
    ''' clears it.
    ''' </summary>
    Private isAltF4 As Boolean = False
    ''' <summary>
    ''' Bitmask of required fields: bit 0 agent code, bit 1 first name, bit 2 last name, bit 3
    ''' office telephone.
    ''' </summary>
    Private manditoryFields As Integer
    Private manditoryFieldsErrMsg As String

    ''' <summary>
    ''' The AlwaysSave parameter shares the field's name, so Me. is what stores it in the field. The
    ''' required-fields message is chosen here once, so changing Language afterwards does not change
    ''' it.
    ''' </summary>
    Public Sub New(ByVal language As LanguageTypes, ByVal agentConnectionString As String, ByVal AlwaysSave As Boolean, ByVal manditoryFields As Integer)
        MyBase.New()

        InitializeComponent()

        Me.Language = language
        Me.AgentConnectionString = agentConnectionString
        Me.AlwaysSave = AlwaysSave
        Me.manditoryFields = manditoryFields
        If language = LanguageTypes.English Then
            manditoryFieldsErrMsg = "Please enter all required fields before exiting."
        Else
            manditoryFieldsErrMsg = "Veuillez saisir toutes les zones requises avant de quitter."
        End If
    End Sub

    ''' <summary>
    ''' ID of the agent last loaded or saved, as text; after a save it is the value re-read from
    ''' LastCase.
    ''' </summary>
    Public ReadOnly Property AgentID() As String
        Get
            Return agentIDValue
        End Get
    End Property

    ''' <summary>
    ''' InitAgentInfo runs before the mode is chosen, so in AlwaysSave mode the fields still hold
    ''' the remembered agent and a new record starts from those values unless the user clears them.
    ''' </summary>
    Private Sub AgentInfoDBForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Initialize Gui
        InitGui()

        InitAgentInfo()

        ' AlwaysSave forces new-record mode: the text box replaces the combo, New and Cancel are
        ' hidden and the control box is removed, so OK is the only button left to leave by.
        If AlwaysSave Then
            isNew = True
            AgentCode.Visible = True
            cboAgentCode.Visible = False
            btnNew.Visible = False
            btnOK.Visible = True
            btnCancel.Visible = False
            Me.ControlBox = False
            AgentCode.Focus()
        ElseIf GetAgentRecordCount() = 0 Then
            isNew = True
            AgentCode.Visible = True
            cboAgentCode.Visible = False
            btnNew.Visible = False
            btnOK.Visible = True
            btnCancel.Visible = False
            Me.ControlBox = False
        Else
            AgentCode.Visible = False
            cboAgentCode.Focus()
        End If


    End Sub


    ''' <summary>
    ''' Sets captions per language and fills the province list; the list is identical in both
    ''' branches, and provinces read from the database are matched against these exact strings.
    ''' </summary>
    Private Sub InitGui()
        If Language = LanguageTypes.English Then 'English
            Me.Text = "Agent Information"

            btnCancel.Text = "&Cancel"
            btnOK.Text = "&OK"

            lblAddress1.Text = "Address line 1"
            lblAddress2.Text = "Address line 2"
            lblAddress3.Text = "Address line 3"
            lblAgency.Text = "Agency"
            lblAgentCode.Text = "Agent Code"
            lblAgentName.Text = "Agent Name"
            lblCellular.Text = "Cellular"
            lblCity.Text = "City"
            lblEmail.Text = "E-mail"
            lblFax.Text = "Fax"
            lblFirstName.Text = "First Name"
            lblHomeTel.Text = "Home Tel."
            lblInitial.Text = "Initial"
            lblLastName.Text = "Last Name"
            lblOfficeTel.Text = "Office Tel."
            lblOfficeTelExt.Text = "Ext."
            lblPostalCode.Text = "Postal Code"
            lblProvince.Text = "Province"
            lblQualification.Text = "Qualification"
            lblTitle.Text = "Title"

            With AgentProvince
                .Items.Clear()
                .Items.Add("AB")
                .Items.Add("BC")
                .Items.Add("MI")
                .Items.Add("NB")
                .Items.Add("NF")
                .Items.Add("NS")
                .Items.Add("NT")
                .Items.Add("NU")
                .Items.Add("ON")
                .Items.Add("PEI")
                .Items.Add("Q")
                .Items.Add("SKT")
                .Items.Add("Y")
            End With

        Else 'French
            Me.Text = "Info, Agent"

            btnNew.Text = "&Nouveau"
            btnCancel.Text = "&Annuler"
            btnOK.Text = "&OK"

            lblAddress1.Text = "Adresse ligne 1"
            lblAddress2.Text = "Adresse ligne 2"
            lblAddress3.Text = "Adresse ligne 3"
            lblAgency.Text = "Agence"
            lblAgentCode.Text = "Code d'agent"
            lblAgentName.Text = "Nom de"
            lblCellular.Text = "Cellulaire"
            lblCity.Text = "Cité"
            lblEmail.Text = "Courriel"
            lblFax.Text = "Télécopieur"
            lblFirstName.Text = "Prénom"
            lblHomeTel.Text = "Tél. Maison"
            lblInitial.Text = "Init."
            lblLastName.Text = "Nom De famille"
            lblOfficeTel.Text = "Tél. Bureau."
            lblOfficeTelExt.Text = "Suf."
            lblPostalCode.Text = "Code postal"
            lblProvince.Text = "Province"
            lblQualification.Text = "Titres de compétence"
            lblTitle.Text = "Appel"

            With AgentProvince
                .Items.Clear()
                .Items.Add("AB")
                .Items.Add("BC")
                .Items.Add("MI")
                .Items.Add("NB")
                .Items.Add("NF")
                .Items.Add("NS")
                .Items.Add("NT")
                .Items.Add("NU")
                .Items.Add("ON")
                .Items.Add("PEI")
                .Items.Add("Q")
                .Items.Add("SKT")
                .Items.Add("Y")
            End With
        End If

        ' Runs last because the label texts above are assigned fresh; calling it earlier would let
        ' those assignments erase the asterisks.
        UpdateManditoryLabels()

    End Sub

    ''' <summary>
    ''' Appends "*" to the label of each required field. Example: manditoryFields = 13 (binary 1101)
    ''' gives 13&gt;&gt;3 And 1 = 1, 13&gt;&gt;2 And 1 = 1, 13&gt;&gt;1 And 1 = 0 and 13&gt;&gt;0
    ''' And 1 = 1, so Office Tel., Last Name and Agent Code are starred and First Name is not. Shift
    ''' binds tighter than And, so each test is (value &gt;&gt; n) And 1.
    ''' </summary>
    Private Sub UpdateManditoryLabels()

        ' Office Tel
        If (manditoryFields >> 3 And 1) Then
            lblOfficeTel.Text += "*"
        End If

        ' Last Name
        If (manditoryFields >> 2 And 1) Then
            lblLastName.Text += "*"
        End If

        ' First Name
        If (manditoryFields >> 1 And 1) Then
            lblFirstName.Text += "*"
        End If

        ' Agent Code
        If (manditoryFields >> 0 And 1) Then
            lblAgentCode.Text += "*"
        End If

    End Sub

    ''' <summary>
    ''' Reads the remembered ID first, then the table and combo, because PullAgentIDInfo searches
    ''' myAgentTable and selects the matching combo index.
    ''' </summary>
    Private Sub InitAgentInfo()
        agentIDValue = GetAgentID()
        GetAgentDataTable()
        FillAgentCodeComboBox()
        ' "0" means no agent is known, so nothing is selected and the fields keep their designed
        ' contents.
        If agentIDValue <> "0" Then
            PullAgentIDInfo(agentIDValue)
        End If
    End Sub

    ''' <summary>
    ''' Opens its own connection on the shared field for a single COUNT(*); Load uses the result
    ''' only to detect an empty Agent table.
    ''' </summary>
    Friend Function GetAgentRecordCount() As Integer
        Dim cnt As Integer
        Dim sSQLstring As String

        sSQLstring = ""
        cnt = 0

        'Create the OleDbConnection object and assign a connection string to it.

        myConnection = New OleDbConnection(AgentConnectionString)

        'Open the connection object to the database.

        myConnection.Open()

        'Prepare the SQL string.
        sSQLstring = "SELECT Count(*) FROM Agent"

        'Create the command object and run the query.
        myCommand = New OleDbCommand(sSQLstring, myConnection)

        'Return a value for the Count function.
        cnt = CInt(myCommand.ExecuteScalar)

        'Close the connection and exit.
        myConnection.Close()

        Return cnt
    End Function

    ''' <summary>
    ''' Reloads every Agent row into a fresh myAgentTable and keeps the adapter, whose SELECT later
    ''' lets the command builder generate INSERT and UPDATE statements. Sorting by AgentCode fixes
    ''' the row order that the combo mirrors.
    ''' </summary>
    Friend Sub GetAgentDataTable()
        Dim sSQLstring As String

        sSQLstring = ""

        'Create the OleDbConnection object and assign a connection string to it.

        myConnection = New OleDbConnection(AgentConnectionString)

        'Open the connection object to the database.

        myConnection.Open()

        'Prepare the SQL string.
        sSQLstring = "SELECT * FROM Agent"
        sSQLstring = sSQLstring & " order by AgentCode asc"

        'Create the command object and run the query.
        myCommand = New OleDbCommand(sSQLstring, myConnection)

        'Initialize the data adapter
        myDataAdapter = New OleDbDataAdapter(myCommand)

        'Return a Data Table for the Agent table file.
        myAgentTable = New DataTable("Agent")
        myAgentTable.Clear()
        myDataAdapter.Fill(myAgentTable)

        'Close the connection and exit.
        myConnection.Close()

    End Sub

    ''' <summary>
    ''' Same as the overload above but limited to one agent code. It replaces myAgentTable and
    ''' myDataAdapter, so later combo indexes, lookups and saves work on this filtered set until the
    ''' full overload runs again.
    ''' </summary>
    Friend Sub GetAgentDataTable(ByVal agentCode As String)
        Dim sSQLstring As String

        sSQLstring = ""

        'Create the OleDbConnection object and assign a connection string to it.

        myConnection = New OleDbConnection(AgentConnectionString)

        'Open the connection object to the database.

        myConnection.Open()

        'Prepare the SQL string.
        sSQLstring = "SELECT * FROM Agent"
        sSQLstring = sSQLstring & " where AgentCode= ?"
        sSQLstring = sSQLstring & " order by AgentCode asc"

        'Create the command object and run the query.
        myCommand = New OleDbCommand(sSQLstring, myConnection)
        ' OLE DB binds ? placeholders by position, not by name, so the parameter name is only a
        ' label.
        myCommand.Parameters.AddWithValue("@AgentCode", agentCode)

        'Initialize the data adapter
        myDataAdapter = New OleDbDataAdapter(myCommand)

        'Return a Data Table for the Agent table file.
        myAgentTable = New DataTable("Agent")
        myAgentTable.Clear()
        myDataAdapter.Fill(myAgentTable)

        'Close the connection and exit.
        myConnection.Close()

    End Sub

    ' Returns the last agent ID as stored in the LastCase table.
    ' If the LastCase table has no record, store the last agent ID from the Agent
    ' table there.  If all fails, set it to 0.
    Friend Function GetAgentID() As String

        Dim sSQL As String
        Dim oCmd As OleDbCommand
        Dim oConn As OleDbConnection
        Dim oRsr As OleDbDataReader
        Dim sAgentID As String

        sAgentID = ""

        sSQL = "SELECT MyValue FROM LastCase WHERE MyKey ='AgentID'"

        oConn = New OleDbConnection(AgentConnectionString)
        oConn.Open()

        oCmd = New OleDbCommand(sSQL, oConn)

        ' The reader has to be closed before oCmd is reused on the same connection for the delete
        ' and insert below.
        oRsr = oCmd.ExecuteReader

        ' HasRows only tells whether an entry exists; just the first one is read.
        If oRsr.HasRows Then
            oRsr.Read()
            sAgentID = oRsr("MyValue").ToString
            oRsr.Close()

            ' In case the LastCase table is corrupted...
            If Not IsNumeric(sAgentID) Then
                ' The delete removes every row with this key, so no stale duplicate remains before
                ' the rebuilt value is inserted.
                sSQL = "delete * from LastCase where myKey='AgentID'"
                oCmd.CommandText = sSQL
                oCmd.ExecuteNonQuery()

                ' GetLastAgentID returns an Integer that is converted to text here, e.g. 42
                ' becomes "42".
                Dim lag As String = GetLastAgentID()

                sSQL = "insert into LastCase (myKey, myValue) values ('AgentID','" & lag & "')"
                oCmd.CommandText = sSQL
                oCmd.ExecuteNonQuery()

                sAgentID = lag
            End If
        Else
            ' No ID in the LastCase table, so, get the last saved 
            ' agent's ID from the Agent table and insert it into LastCase table
            oRsr.Close()

            Dim lag As String = GetLastAgentID()

            ' An empty Agent table yields 0, which is not stored, so LastCase stays without an
            ' entry and the next call takes this branch again.
            If lag <> "0" Then
                sSQL = "insert into LastCase (myKey, myValue) values ('AgentID','" & lag & "')"
                oCmd.CommandText = sSQL
                oCmd.ExecuteNonQuery()
            End If

            sAgentID = lag

        End If

        oCmd = Nothing
        oConn.Close()
        oConn = Nothing

        Return sAgentID

    End Function

    ' Return the last used agent ID (lag)
    Public Function GetLastAgentID() As Integer
        ' Finds the highest positive AgentID; rows with AgentID 0 or below are ignored, and 0
        ' comes back when none exist. It uses local connection objects, so the shared myConnection
        ' and myCommand are left as they were.
        Dim sSQL As String
        Dim oCmd As OleDbCommand
        Dim oConn As OleDbConnection
        Dim oRsr As OleDbDataReader
        Dim i As Integer = 0

        sSQL = "SELECT TOP 1 * FROM Agent Where AgentID > 0 order by AgentID desc"

        oConn = New OleDbConnection(AgentConnectionString)
        oConn.Open()
        oCmd = New OleDbCommand(sSQL, oConn)
        oRsr = oCmd.ExecuteReader()

        If oRsr.HasRows Then
            oRsr.Read()
            i = oRsr("AgentID").ToString
        Else
            i = "0"
        End If

        If IsNumeric(i) Then
            i = Convert.ToInt32(i)
        Else
            i = 0
        End If

        oCmd = Nothing
        oConn.Close()
        oConn = Nothing

        Return i

    End Function

    ''' <summary>
    ''' Read-only variant of GetAgentID: returns the LastCase value normalised through Integer, e.g.
    ''' "007" becomes "7", or "0" when the entry is missing or non-numeric; it never writes to
    ''' LastCase.
    ''' </summary>
    Friend Function GetAgentIDx() As String
        Dim dataRdr As OleDbDataReader
        Dim sSQLstring As String
        Dim sAgentID As String

        sSQLstring = "SELECT MyValue FROM LastCase WHERE MyKey ='AgentID'"

        'Create the OleDbConnection object and assign a connection string to it.

        myConnection = New OleDbConnection(AgentConnectionString)

        'Open the connection object to the database.

        myConnection.Open()

        'Create the command object and run the query.
        myCommand = New OleDbCommand(sSQLstring, myConnection)
        'Return a Data Reader for the LastCase table.
        dataRdr = myCommand.ExecuteReader
        If dataRdr.HasRows Then
            dataRdr.Read()
            sAgentID = dataRdr("MyValue").ToString()
        Else
            sAgentID = "0"
        End If

        If IsNumeric(sAgentID) Then
            sAgentID = Convert.ToInt32(sAgentID)
        Else
            sAgentID = "0"
        End If

        'Close the connection and exit.
        myConnection.Close()

        Return sAgentID
    End Function

    ''' <summary>
    ''' Highest AgentID in the table with no filter on its sign, or 0 when the table is empty;
    ''' SaveAgentInfoNew adds 1 to it, so the first agent ever saved gets ID 1.
    ''' </summary>
    Friend Function GetLastAgentIDFromAgentTable() As Integer
        Dim dataRdr As OleDbDataReader
        Dim sSQLstring As String
        Dim AgentID As Integer

        sSQLstring = "SELECT Top 1 AgentID FROM Agent Order by AgentID DESC"

        'Create the OleDbConnection object and assign a connection string to it.

        myConnection = New OleDbConnection(AgentConnectionString)

        'Open the connection object to the database.

        myConnection.Open()

        'Create the command object and run the query.
        myCommand = New OleDbCommand(sSQLstring, myConnection)
        'Return a Data Reader for the Agent table.
        dataRdr = myCommand.ExecuteReader
        If dataRdr.HasRows Then
            dataRdr.Read()
            AgentID = CInt(dataRdr("AgentID"))
        Else
            AgentID = 0
        End If

        'Close the connection and exit.
        myConnection.Close()

        Return AgentID
    End Function

    ''' <summary>
    ''' Clears every input before a new record; the province control is cleared through its own
    ''' Empty method rather than a Value.
    ''' </summary>
    Private Sub EmptyAllFields()
        AgentCode.Value = ""
        AgentFName.Value = ""
        AgentLName.Value = ""
        AgentInitial.Value = ""
        AgentQualification.Value = ""
        AgentTitle.Value = ""
        AgentBusPhNo.Value = ""
        AgentBusPhNoExt.Value = ""
        AgentEmail.Value = ""
        AgentFaxNo.Value = ""
        AgentCellNo.Value = ""
        AgentHomeNo.Value = ""
        Agency.Value = ""
        AgentAddress1.Value = ""
        AgentAddress2.Value = ""
        AgentAddress3.Value = ""
        AgentCity.Value = ""
        AgentProvince.Empty()
        AgentPostalCode.Value = ""
    End Sub

    ''' <summary>
    ''' FindString matches the first item that begins with the text, so "12" also selects an item
    ''' "123 ..."; no match sets SelectedIndex to -1, which clears the selection.
    ''' </summary>
    Private Sub SelectAgentComboValue(ByVal agtCode As String)
        Dim i As Integer
        i = cboAgentCode.FindString(agtCode)
        cboAgentCode.SelectedIndex = i
    End Sub

    ''' <summary>
    ''' Linear search of myAgentTable for the row whose AgentId equals AgtId; the comparison is late
    ''' bound between the column value and the string, and only the first match is used.
    ''' </summary>
    Private Sub PullAgentIDInfo(ByVal AgtId As String)
        Dim iRowCount As Integer = myAgentTable.Rows.Count - 1
        Dim rowCount As Integer
        Dim currentRow0 As DataRow

        For rowCount = 0 To iRowCount
            currentRow0 = myAgentTable.Rows(rowCount)
            If currentRow0("AgentId") = AgtId Then
                agentIDValue = currentRow0("AgentId").ToString
                AgentCode.Value = SafeString(currentRow0("AgentCode"))
                ' Combo items mirror table rows, so rowCount is also the combo index. Setting it
                ' can raise SelectedIndexChanged, which fills the fields through PullAgentInfo for
                ' the same row before the assignments below write the same values again.
                cboAgentCode.SelectedIndex = rowCount
                AgentFName.Value = SafeString(currentRow0("AgentFName"))
                AgentLName.Value = SafeString(currentRow0("AgentLName"))
                AgentInitial.Value = SafeString(currentRow0("AgentMI"))
                AgentQualification.Value = SafeString(currentRow0("Qualification"))
                AgentTitle.Value = SafeString(currentRow0("Title"))
                AgentBusPhNo.Value = GetMaskedPhoneNumber(SafeString(currentRow0("BusinessPhone")))
                AgentBusPhNoExt.Value = SafeString(currentRow0("Extension"))
                AgentEmail.Value = SafeString(currentRow0("Email"))
                AgentFaxNo.Value = GetMaskedPhoneNumber(SafeString(currentRow0("Fax")))
                AgentCellNo.Value = GetMaskedPhoneNumber(SafeString(currentRow0("CellNo")))
                AgentHomeNo.Value = GetMaskedPhoneNumber(SafeString(currentRow0("HomeNo")))
                Agency.Value = SafeString(currentRow0("AgencyName"))
                AgentAddress1.Value = SafeString(currentRow0("Address1"))
                AgentAddress2.Value = SafeString(currentRow0("Address2"))
                AgentAddress3.Value = SafeString(currentRow0("Address3"))
                AgentCity.Value = SafeString(currentRow0("City"))

                ' Provinces are stored as "ci_" plus the code; everything up to the first
                ' underscore is dropped, e.g. "ci_ON" gives "ON", while a value without an
                ' underscore is used as is.
                Dim prov As String = SafeString(currentRow0("Province"))
                If prov.IndexOf("_") <> -1 Then
                    prov = prov.Substring(prov.IndexOf("_") + 1)
                End If

                Dim i As Integer
                ' Selects the list entry with exactly that text; an unknown code leaves the
                ' previous province selection in place.
                For i = 0 To AgentProvince.Items.Count - 1
                    If AgentProvince.Items(i).ToString = prov Then
                        AgentProvince.SelectedIndex = i
                        Exit For
                    End If
                Next

                AgentPostalCode.Value = SafeString(currentRow0("PostalCode"))
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Formats a phone number against the mask (___)___-____. Spaces are removed first, and
    ''' SafeString turns a Nothing result into an empty string. A 13-character value already
    ''' punctuated as (xxx)xxx-xxxx, an empty value and a 14-character value are returned unchanged;
    ''' anything else is rebuilt from its characters and padded with the rest of the mask.
    ''' </summary>
    Private Function GetMaskedPhoneNumber(ByVal t As String) As String
        t = SafeString(Replace(t, " ", ""))
        Dim mask As String = "(___)___-____"
        Dim str As String = ""

        Dim changeNeeded As Boolean = False
        If t.Length = 13 Then
            If t.Substring(0, 1) = "(" And t.Substring(4, 1) = ")" And t.Substring(8, 1) = "-" Then
                changeNeeded = False
            Else
                changeNeeded = True
            End If
        ElseIf t.Length = 0 Then
            changeNeeded = False
        ElseIf t.Length = 14 Then
            t = t.Replace(" ", "")
            changeNeeded = False
        Else
            changeNeeded = True
        End If

        Dim i As Integer
        ' Strips punctuation and rebuilds, e.g. "416-555-1234" becomes 4165551234 and then
        ' "(416)555-1234". Only the first 10 characters are used, so extra digits are dropped.
        If changeNeeded Then
            t = t.Replace("(", "")
            t = t.Replace(")", "")
            t = t.Replace("-", "")
            t = t.Replace(" ", "")

            str = "("
            str &= t.Substring(0, Math.Min(3, t.Length))
            str &= ")"

            ' With 6 to 9 characters the tail is shorter than 4, e.g. "4165551" gives
            ' "(416)555-1", padded below to "(416)555-1___".
            If t.Length >= 6 Then
                str &= t.Substring(3, 3)
                str &= "-"
                If t.Length >= 10 Then
                    str &= t.Substring(6, 4)
                Else
                    str &= t.Substring(6, t.Length - 6)
                End If
            Else
                ' Fewer than 6 characters: whatever follows the area code is placed after the
                ' bracket, e.g. "41655" becomes "(416)55".
                str &= t.Substring(Math.Min(3, t.Length))
            End If
        Else
            str = t
        End If

        ' Pads from the mask at the same position, e.g. "(416)55" has 7 characters and gets mask
        ' characters 7 to 12, giving "(416)55_-____". An empty string gets no padding, so a blank
        ' number stays blank.
        If str.Length < mask.Length And str.Length > 0 Then
            For i = str.Length To mask.Length - 1
                str &= mask.Substring(i, 1)
            Next
        End If

        Return str
    End Function

    ''' <summary>
    ''' Fills every field from row index, which must be a valid row of myAgentTable and is the
    ''' combo's SelectedIndex; isUpdatingCombo is True for the duration of the fill.
    ''' </summary>
    Private Sub PullAgentInfo(ByVal index As Integer)
        isUpdatingCombo = True
        Dim currentRow As DataRow

        currentRow = myAgentTable.Rows(index)
        agentIDValue = SafeString(currentRow("AgentId").ToString)
        AgentCode.Value = SafeString(currentRow("AgentCode"))
        AgentFName.Value = SafeString(currentRow("AgentFName"))
        AgentLName.Value = SafeString(currentRow("AgentLName"))
        AgentInitial.Value = SafeString(currentRow("AgentMI"))
        AgentQualification.Value = SafeString(currentRow("Qualification"))
        AgentTitle.Value = SafeString(currentRow("Title"))
        AgentBusPhNo.Value = GetMaskedPhoneNumber(SafeString(currentRow("BusinessPhone")))
        AgentBusPhNoExt.Value = SafeString(currentRow("Extension"))
        AgentEmail.Value = SafeString(currentRow("Email"))
        AgentFaxNo.Value = GetMaskedPhoneNumber(SafeString(currentRow("Fax")))
        AgentCellNo.Value = GetMaskedPhoneNumber(SafeString(currentRow("CellNo")))
        AgentHomeNo.Value = GetMaskedPhoneNumber(SafeString(currentRow("HomeNo")))
        Agency.Value = SafeString(currentRow("AgencyName"))
        AgentAddress1.Value = SafeString(currentRow("Address1"))
        AgentAddress2.Value = SafeString(currentRow("Address2"))
        AgentAddress3.Value = SafeString(currentRow("Address3"))
        AgentCity.Value = SafeString(currentRow("City"))

        Dim prov As String = SafeString(currentRow("Province"))
        If prov.IndexOf("_") <> -1 Then
            prov = prov.Substring(prov.IndexOf("_") + 1)
        End If

        Dim i As Integer
        For i = 0 To AgentProvince.Items.Count - 1
            If AgentProvince.Items(i).ToString = prov Then
                AgentProvince.SelectedIndex = i
                Exit For
            End If
        Next

        AgentPostalCode.Value = SafeString(currentRow("PostalCode"))
        isUpdatingCombo = False

    End Sub

    ''' <summary>
    ''' Writes the field values into the myAgentTable row whose AgentID matches agentIDValue; the
    ''' row is only marked Modified and reaches the database when SaveAgentInfo calls Update. If no
    ''' row matches, nothing changes, LastCase included.
    ''' </summary>
    Private Sub SaveAgentInfoUpdate()
        Dim CurrentRow0 As DataRow
        Dim SelectedRows0() As DataRow

        ' DataTable.Select filter expression with the ID quoted as text, e.g. AgentID='5'.
        SelectedRows0 = myAgentTable.Select("AgentID='" & agentIDValue.ToString & "'")
        If SelectedRows0.Length > 0 Then
            CurrentRow0 = SelectedRows0(0)
            CurrentRow0("AgentCode") = AgentCode.Value
            CurrentRow0("AgentFName") = AgentFName.Value
            CurrentRow0("AgentLName") = AgentLName.Value
            CurrentRow0("AgentMI") = AgentInitial.Value
            CurrentRow0("Qualification") = AgentQualification.Value
            CurrentRow0("Title") = AgentTitle.Value
            CurrentRow0("BusinessPhone") = AgentBusPhNo.Value
            CurrentRow0("Extension") = AgentBusPhNoExt.Value
            CurrentRow0("Email") = AgentEmail.Value
            CurrentRow0("Fax") = AgentFaxNo.Value
            CurrentRow0("CellNo") = AgentCellNo.Value
            CurrentRow0("HomeNo") = AgentHomeNo.Value
            CurrentRow0("AgencyName") = Agency.Value
            CurrentRow0("Address1") = AgentAddress1.Value
            CurrentRow0("Address2") = AgentAddress2.Value
            CurrentRow0("Address3") = AgentAddress3.Value
            CurrentRow0("City") = AgentCity.Value
            ' With no province selected the stored province keeps its old value.
            If Not AgentProvince.SelectedItem Is Nothing Then
                CurrentRow0("Province") = "ci_" & AgentProvince.SelectedItem.ToString
            End If
            CurrentRow0("PostalCode") = AgentPostalCode.Value
            ' Records this agent in LastCase and reloads agentIDValue from it, so the field and
            ' the table agree.
            UpDateLastCase("AgentID", agentIDValue.ToString)
            agentIDValue = GetAgentID()
        End If

    End Sub

    ''' <summary>
    ''' Adds a row whose ID is the highest AgentID in the database plus 1, e.g. 41 gives 42; the row
    ''' exists only in memory until SaveAgentInfo calls Update.
    ''' </summary>
    Private Sub SaveAgentInfoNew()
        Dim newRow As DataRow
        Dim newID As Integer

        newRow = myAgentTable.NewRow()
        newID = (GetLastAgentIDFromAgentTable() + 1)
        newRow("AgentID") = newID
        newRow("AgentCode") = AgentCode.Value
        newRow("AgentFName") = AgentFName.Value
        newRow("AgentLName") = AgentLName.Value
        newRow("AgentMI") = AgentInitial.Value
        newRow("Qualification") = AgentQualification.Value
        newRow("Title") = AgentTitle.Value
        newRow("BusinessPhone") = AgentBusPhNo.Value
        newRow("Extension") = AgentBusPhNoExt.Value
        newRow("Email") = AgentEmail.Value
        newRow("Fax") = AgentFaxNo.Value
        newRow("CellNo") = AgentCellNo.Value
        newRow("HomeNo") = AgentHomeNo.Value
        newRow("AgencyName") = Agency.Value
        newRow("Address1") = AgentAddress1.Value
        newRow("Address2") = AgentAddress2.Value
        newRow("Address3") = AgentAddress3.Value
        newRow("City") = AgentCity.Value
        ' A new record with no province selected leaves Province unset in the row.
        If Not AgentProvince.SelectedItem Is Nothing Then
            newRow("Province") = "ci_" & AgentProvince.SelectedItem.ToString
        End If
        newRow("PostalCode") = AgentPostalCode.Value
        myAgentTable.Rows.Add(newRow)
        ' LastCase is set to the new ID before the row is written, so the GetAgentID call below
        ' returns it.
        UpDateLastCase("AgentID", newID.ToString)
        agentIDValue = GetAgentID()

    End Sub

    ''' <summary>
    ''' Chooses insert or update, then builds an OleDbCommandBuilder on the shared adapter so Update
    ''' can generate INSERT and UPDATE statements from the adapter's SELECT over Agent and push the
    ''' added or modified rows. Convert.ToInt32 expects agentIDValue to hold digits; a value of 0 or
    ''' below is saved as a new record even outside new mode.
    ''' </summary>
    Private Sub SaveAgentInfo()
        If Not isNew Then
            If Convert.ToInt32(agentIDValue) > 0 Then
                SaveAgentInfoUpdate()
            Else
                SaveAgentInfoNew()
            End If
        Else
            SaveAgentInfoNew()
        End If

        'Set the command builder to work with the declared data adapter
        myCommdBuild = New OleDbCommandBuilder(myDataAdapter)

        'Update the database.
        myDataAdapter.Update(myAgentTable)
    End Sub

    ''' <summary>
    ''' Upsert into LastCase on the shared connection: looks for the key, then issues an UPDATE if
    ''' it exists or an INSERT otherwise; the Finally block closes the connection even when a
    ''' command fails.
    ''' </summary>
    Public Sub UpDateLastCase(ByVal myKey As String, ByVal myValue As String)
        Dim sqlstr As String
        Dim dataRdr As OleDbDataReader

        sqlstr = "SELECT * FROM LastCase Where MyKey=?"

        'Create the OleDbConnection object and assign a connection string to it.

        myConnection = New OleDbConnection(AgentConnectionString)

        'Open the connection object to the database.

        myConnection.Open()
        Try

            'Create the command object and run the query.
            myCommand = New OleDbCommand(sqlstr, myConnection)
            myCommand.Parameters.AddWithValue("@MyKey", myKey)
            'Return a Data Reader for the LastCase table.
            dataRdr = myCommand.ExecuteReader

            ' Only existence matters, so the reader is closed right after this test and before the
            ' connection runs the next command.
            If dataRdr.HasRows Then
                'OK, the key already exists, update its value

                sqlstr = "UPDATE LastCase SET MyValue = ? WHERE MyKey=?"

            Else
                'OK, this is a new key, insert it
                sqlstr = "Insert into LastCase (myValue,myKey) Values (?, ?)"

            End If

            'Close the data reader

            dataRdr.Close()

            'Attach the update or insert
            myCommand = New OleDbCommand(sqlstr, myConnection)
            ' Parameters are bound by position, value first and key second; that order fits both
            ' statements, which is why the INSERT lists myValue before myKey.
            myCommand.Parameters.AddWithValue("@MyValue", myValue)
            myCommand.Parameters.AddWithValue("@MyKey", myKey)

            'Execute the command
            myCommand.ExecuteNonQuery()

            'Close the connection and exit.
        Finally
            myConnection.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Converts Nothing and DBNull to an empty string and anything else through Convert.ToString,
    ''' so database nulls can be assigned to text fields.
    ''' </summary>
    Private Function SafeString(ByVal o As Object) As String
        Dim str As String = ""

        If o Is Nothing Then
            str = ""
        Else
            If IsDBNull(o) Then
                str = ""
            Else
                str = Convert.ToString(o)
            End If
        End If

        Return str
    End Function

    ''' <summary>
    ''' OK flow: reject a bad agent code, then check required fields, then save, reset change flags
    ''' and close with DialogResult.OK. Close still passes through the Closing handler, whose
    ''' required-field check has just passed.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' checkAgentCodeII returns True for an error: an empty code or one IsNumeric rejects.
        If checkAgentCodeII() Then
            Dim eng_caption_err = "Error"
            Dim eng_msg_err = "The Agent Code cannot be blank."
            eng_msg_err &= vbCrLf & " Please correct before proceeding."
            Dim fre_caption_err = "Erreur"
            Dim fre_msg_err = "Le code d'agent doit commencer par un 0 suivi de 5 chiffres numèriques."
            fre_msg_err &= vbCrLf & " Corrigez avant la marche á suivre."

            If Language = LanguageTypes.English Then
                MessageBox.Show(eng_msg_err, eng_caption_err, MessageBoxButtons.OK)
            Else
                MessageBox.Show(fre_msg_err, fre_caption_err, MessageBoxButtons.OK)
            End If

        Else

            ' SaveError is kept for the caller; True leaves the form open with the required-fields
            ' message.
            SaveError = CheckMenditoryFields()

            If Not SaveError Then
                SaveAgentInfo()
                SaveError = False
                AgentCode.Visible = False
                btnNew.Visible = True
                cboAgentCode.Visible = True
                isNew = False
                ResetChangeFlags()
                Me.DialogResult = Windows.Forms.DialogResult.OK
                ' Writes the saved agent's ID to LastCase once more, after SaveAgentInfo has
                ' already done so.
                UpDateLastCase("AgentID", AgentID.ToString)
                Me.Close()
            Else
                MessageBox.Show(manditoryFieldsErrMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End If



    End Sub

    ''' <summary>
    ''' Stricter code check: returns False, meaning valid, only for a six-character numeric code
    ''' starting with 0, e.g. "012345"; "123456" and "01234" both return True.
    ''' </summary>
    Private Function checkAgentCode() As Boolean
        Dim valid As Boolean = False
        Dim agtCode As String = AgentCode.Text.Trim
        If agtCode.Length <> 6 Then
            valid = True
        ElseIf IsNumeric(agtCode) Then
            If agtCode.Substring(0, 1) = "0" Then
                valid = False
            Else
                valid = True
            End If
        Else
            valid = True
        End If
        Return valid 'True means error, False means OK
    End Function

    ''' <summary>
    ''' The code is trimmed first, so "   " counts as empty and is an error, while "4521" passes.
    ''' </summary>
    Private Function checkAgentCodeII() As Boolean
        Dim valid As Boolean = False
        Dim agtCode As String = AgentCode.Text.Trim
        If agtCode.Length < 1 Then
            valid = True
        ElseIf IsNumeric(agtCode) Then
            valid = False
        Else
            valid = True
        End If
        Return valid 'True means error, False means OK
    End Function

    ''' <summary>
    ''' Clearing isNew means Closing no longer blocks on empty required fields unless AlwaysSave is
    ''' set.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        isNew = False
    End Sub

    ''' <summary>
    ''' Only a keystroke that reaches the form's KeyDown sets the flag, and the next other key
    ''' clears it.
    ''' </summary>
    Private Sub AgentInfoDBForm2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Alt And e.KeyCode = Keys.F4 Then
            isAltF4 = True
        Else
            isAltF4 = False
        End If
    End Sub

    ''' <summary>
    ''' Returns whether bit index of manditoryFields is set; the parameter hides the field of the
    ''' same name. Example: 13 with index 1 gives (13 &gt;&gt; 1) And 1 = 0, so False.
    ''' </summary>
    Private Function IsThisManditory(ByVal manditoryFields As Integer, ByVal index As Integer) As Boolean
        Dim manditory As Boolean = False

        If manditoryFields >> index And 1 Then
            manditory = True
        End If

        Return manditory
    End Function

    ''' <summary>
    ''' Returns True when a required field is empty, testing office telephone, last name, first name
    ''' and agent code in that order.
    ''' </summary>
    Private Function CheckMenditoryFields() As Boolean
        Dim error_ As Boolean = False

        ' Office Tel
        If (manditoryFields >> 3 And 1 And Not error_) Then
            ' Once an error is found, Not error_ is 0, which makes each later And zero and skips
            ' the remaining checks. The phone value is stripped of mask characters first, so
            ' "(___)___-____" counts as empty.
            Dim v As String = AgentBusPhNo.Value
            v = v.Replace("(", "")
            v = v.Replace(")", "")
            v = v.Replace("_", "")
            v = v.Replace("-", "")
            v = v.Trim
            If v = "" Then
                error_ = True
            End If
        End If

        ' Last Name
        If (manditoryFields >> 2 And 1 And Not error_) Then
            ' Names and agent code count as missing only when exactly empty, so a value of spaces
            ' passes.
            If AgentLName.Value = "" Then
                error_ = True
            End If
        End If

        ' First Name
        If (manditoryFields >> 1 And 1 And Not error_) Then
            If AgentFName.Value = "" Then
                error_ = True
            End If
        End If

        ' Agent Code
        If (manditoryFields >> 0 And 1 And Not error_) Then
            If AgentCode.Value = "" Then
                error_ = True
            End If
        End If

        Return error_
    End Function

    ''' <summary>
    ''' Runs on every close, including the one from OK. An Alt+F4 close is cancelled once and the
    ''' flag cleared; otherwise an empty required field cancels the close in AlwaysSave or
    ''' new-record mode.
    ''' </summary>
    Private Sub AgentInfoDBForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        If isAltF4 Then
            e.Cancel = True
            isAltF4 = False
        Else

            SaveError = CheckMenditoryFields()

            If SaveError And AlwaysSave Then
                e.Cancel = True
            ElseIf SaveError And isNew Then
                e.Cancel = True
            Else
                ' Closes whichever connection the shared field last held; the query methods close
                ' their own connections, so it is usually already closed.
                myConnection.Close()
            End If
        End If


    End Sub

#Region " Nothing "
    ''' <summary>
    ''' One combo item per table row, in table order, formatted as code, space, last name, comma,
    ''' first name, e.g. "12345 Lname,Fname"; this order is what lets SelectedIndex address
    ''' myAgentTable rows.
    ''' </summary>
    Private Sub FillAgentCodeComboBox()
        Dim iRowCount As Integer
        Dim rowCount As Integer
        Dim currentRow As DataRow
        Dim code0 As String
        Dim fname As String
        Dim lname As String
        Dim result As String

        cboAgentCode.Items.Clear()
        iRowCount = myAgentTable.Rows.Count - 1
        For rowCount = 0 To iRowCount
            currentRow = myAgentTable.Rows(rowCount)
            code0 = SafeString(currentRow("AgentCode"))
            fname = SafeString(currentRow("AgentFName"))
            lname = SafeString(currentRow("AgentLName"))
            result = code0 + " " + lname + "," + fname
            cboAgentCode.Items.Add(result)
        Next

    End Sub
#End Region

    ''' <summary>
    ''' Switches to new-record mode: fields are cleared and agentIDValue becomes "0", so
    ''' SaveAgentInfo inserts a row on OK.
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        EmptyAllFields()
        AgentCode.Focus()
        isNew = True
        agentIDValue = "0"
        AgentCode.Visible = True
        btnNew.Visible = False
        cboAgentCode.Visible = False
    End Sub

    ''' <summary>
    ''' Loads the chosen row, then shrinks the displayed text to the part before the first space, so
    ''' "12345 Lname,Fname" shows as "12345". Setting Text can raise this event again, and isEditing
    ''' keeps that nested call from reloading the fields.
    ''' </summary>
    Private Sub cboAgentCode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboAgentCode.SelectedIndexChanged
        Dim arrAcode() As String
        arrAcode = Split(cboAgentCode.Text, " ")
        If Not isEditing Then
            PullAgentInfo(cboAgentCode.SelectedIndex)
        End If
        isEditing = True
        cboAgentCode.Text = arrAcode(0)
        isEditing = False
    End Sub

    Private Sub cboAgentCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboAgentCode.Click

    End Sub

    ''' <summary>
    ''' Recomputes isChanged by walking the control tree and stops at the first changed control.
    ''' Each top-level control is handed to CheckEdited, which inspects that control's children
    ''' rather than the control itself.
    ''' </summary>
    Private Sub CheckChanges()
        isChanged = False
        For Each ctl As Control In Me.Controls
            CheckEdited(ctl)
            If isChanged Then Exit Sub
        Next

    End Sub

    ''' <summary>
    ''' Containers are searched recursively, but a UserControl is treated as one field and checked
    ''' as a whole; leaf controls whose parent is a UserControl are skipped because that parent
    ''' stands for them.
    ''' </summary>
    Private Sub CheckEdited(ByVal aControl As System.Windows.Forms.Control)
        For Each ctl As Control In aControl.Controls
            If ctl.Controls.Count > 0 Then
                If TypeOf ctl Is System.Windows.Forms.UserControl Then
                    CheckEdited2(ctl)
                Else
                    CheckEdited(ctl)
                End If
            Else
                If TypeOf ctl.Parent Is Windows.Forms.UserControl Then
                    Continue For
                Else
                    CheckEdited2(ctl)
                End If
            End If
            If isChanged Then
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' ORs the control's own IsChanged flag into isChanged, so once True it stays True until
    ''' CheckChanges or ResetChangeFlags clears it; controls of other types are ignored.
    ''' </summary>
    Private Sub CheckEdited2(ByVal aControl As System.Windows.Forms.Control)
        If TypeOf aControl Is CheckBox Then
            Dim ctl As CheckBox = DirectCast(aControl, CheckBox)
            isChanged = ctl.IsChanged Or isChanged
        ElseIf TypeOf aControl Is DatePicker Then
            Dim ctl As DatePicker = DirectCast(aControl, DatePicker)
            isChanged = ctl.IsChanged Or isChanged
        ElseIf TypeOf aControl Is RadioButton Then
            Dim ctl As RadioButton = DirectCast(aControl, RadioButton)
            isChanged = ctl.IsChanged Or isChanged
        ElseIf TypeOf aControl Is TextBoxNumber Then
            Dim ctl As TextBoxNumber = DirectCast(aControl, TextBoxNumber)
            isChanged = ctl.IsChanged Or isChanged
        ElseIf TypeOf aControl Is TextBoxString Then
            Dim ctl As TextBoxString = DirectCast(aControl, TextBoxString)
            isChanged = ctl.IsChanged Or isChanged
        ElseIf TypeOf aControl Is ComboBox Then
            Dim ctl As ComboBox = DirectCast(aControl, ComboBox)
            isChanged = ctl.IsChanged Or isChanged
        End If
    End Sub


    ''' <summary>
    ''' Clears every control's change flag after a save, using the same walk as CheckChanges but
    ''' visiting the whole tree without stopping early; ResetChangeFlag2 acts only on the listed
    ''' control types.
    ''' </summary>
    Private Sub ResetChangeFlags()
        isChanged = False
        For Each ctl As Control In Me.Controls
            ResetChangeFlag(ctl)
        Next
    End Sub

    Private Sub ResetChangeFlag(ByVal aControl As System.Windows.Forms.Control)
        For Each ctl As Control In aControl.Controls
            If ctl.Controls.Count > 0 Then
                If TypeOf ctl Is System.Windows.Forms.UserControl Then
                    ResetChangeFlag2(ctl)
                Else
                    ResetChangeFlag(ctl)
                End If
            Else
                If TypeOf ctl.Parent Is Windows.Forms.UserControl Then
                    Continue For
                Else
                    ResetChangeFlag2(ctl)
                End If
            End If
        Next
    End Sub

    Private Sub ResetChangeFlag2(ByVal aControl As System.Windows.Forms.Control)
        If TypeOf aControl Is CheckBox Then
            Dim ctl As CheckBox = DirectCast(aControl, CheckBox)
            ctl.ResetChangeFlag()
        ElseIf TypeOf aControl Is RadioButton Then
            Dim ctl As RadioButton = DirectCast(aControl, RadioButton)
            ctl.ResetChangeFlag()
        ElseIf TypeOf aControl Is TextBoxNumber Then
            Dim ctl As TextBoxNumber = DirectCast(aControl, TextBoxNumber)
            ctl.ResetChangeFlag()
        ElseIf TypeOf aControl Is TextBoxString Then
            Dim ctl As TextBoxString = DirectCast(aControl, TextBoxString)
            ctl.ResetChangeFlag()
        ElseIf TypeOf aControl Is ComboBox Then
            Dim ctl As ComboBox = DirectCast(aControl, ComboBox)
            ctl.ResetChangeFlag()
        ElseIf TypeOf aControl Is DatePicker Then
            Dim ctl As DatePicker = DirectCast(aControl, DatePicker)
            ctl.ResetChangeFlag()
        ElseIf TypeOf aControl Is ArrayContainerEx Then
            Dim ctl As ArrayContainerEx = DirectCast(aControl, ArrayContainerEx)
        End If

    End Sub

    Private Sub ActionForChange()

    End Sub

    ''' <summary>
    ''' Each field's Validating handler recomputes isChanged for the whole form and then calls
    ''' ActionForChange.
    ''' </summary>
    Private Sub AgentTitle_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles AgentTitle.Validating
        CheckChanges()
        ActionForChange()
    End Sub

    Private Sub AgentFName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles AgentFName.Validating
        CheckChanges()
        ActionForChange()
    End Sub

    Private Sub AgentInitial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles AgentInitial.Validating
        CheckChanges()
        ActionForChange()
    End Sub

    Private Sub AgentLName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles AgentLName.Validating
        CheckChanges()
        ActionForChange()
    End Sub

    Private Sub AgentQualification_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles AgentQualification.Validating
        CheckChanges()
        ActionForChange()
    End Sub

    Private Sub Agency_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Agency.Validating
        CheckChanges()
        ActionForChange()
    End Sub

    Private Sub AgentAddress1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles AgentAddress1.Validating
        CheckChanges()
        ActionForChange()
    End Sub

    Private Sub AgentAddress2_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles AgentAddress2.Validating
        CheckChanges()
        ActionForChange()
    End Sub

    Private Sub AgentAddress3_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles AgentAddress3.Validating
        CheckChanges()
        ActionForChange()
    End Sub

    Private Sub AgentCity_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles AgentCity.Validating
        CheckChanges()
        ActionForChange()
    End Sub

    Private Sub AgentProvince_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles AgentProvince.Validating
        CheckChanges()
        ActionForChange()
    End Sub

    Private Sub AgentPostalCode_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles AgentPostalCode.Validating
        CheckChanges()
        ActionForChange()
    End Sub

    Private Sub AgentBusPhNo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles AgentBusPhNo.Validating
        CheckChanges()
        ActionForChange()
    End Sub

    Private Sub AgentBusPhNoExt_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles AgentBusPhNoExt.Validating
        CheckChanges()
        ActionForChange()
    End Sub

    Private Sub AgentFaxNo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles AgentFaxNo.Validating
        CheckChanges()
        ActionForChange()
    End Sub

    Private Sub AgentCellNo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles AgentCellNo.Validating
        CheckChanges()
        ActionForChange()
    End Sub

    Private Sub AgentHomeNo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles AgentHomeNo.Validating
        CheckChanges()
        ActionForChange()
    End Sub

    Private Sub AgentEmail_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles AgentEmail.Validating
        CheckChanges()
        ActionForChange()
    End Sub

    ''' <summary>
    ''' Lets through only characters IsNumeric accepts and control keys such as Backspace; anything
    ''' else is swallowed by setting Handled. OK still checks the whole code again with
    ''' checkAgentCodeII.
    ''' </summary>
    Private Sub AgentCode_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles AgentCode.KeyPress
        If IsNumeric(e.KeyChar) Then
        ElseIf Char.IsControl(e.KeyChar) Then
        Else
            e.Handled = True
        End If
    End Sub
End Class
