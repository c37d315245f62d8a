' Exports one quote's inputs and calculated values into a Jet report database over OLE DB.
' WriteToMapleRB is the entry point. It opens the connection and a shared command in InitDB,
' empties the data tables, calls the table writers in a fixed order, and closes the connection.
' Every writer reads string keys from the same SortedList and maps coded choices to numbers
' through the Get helpers. Each one writes through the shared myCommand, mixing literal values
' with positional ? parameters, and every row uses QuoteID 1. The methods ending in x build the
' same rows with a DataAdapter and CommandBuilder, and DisposeDB releases the shared objects
' afterwards.
Imports System.Data.OleDb


Public Class ReportBridge

   ''' <summary>
   ''' These objects are shared across calls. InitDB replaces the connection and command, and any
   ''' writer that reassigns one leaves it in place for the next writer and for DisposeDB.
   ''' </summary>
   Private myConnection As OleDbConnection = New OleDbConnection()
   Private myCommand As OleDbCommand
   Private myDataAdapter As OleDbDataAdapter
   Private myDataSet As DataSet = New DataSet()
   Private myCommdBuild As OleDbCommandBuilder
   Private myDataTable As DataTable

   Friend TempFolder As String ' This temp folder is used to compute the CSRPATH
   ''' <summary>
   ''' Both constants are 1 and only the DataAdapter-based writers read them. The SQL-text writers
   ''' write a literal 1 for the same columns, so changing a constant does not reach those inserts.
   ''' </summary>
   Private Const QuoteID As Integer = 1
   Private Const ClientID As Integer = 1


   ' Purpose: Export data to a ReportBridge database
   ' tTagValueLst: List contains tag and value
   ' dArr1... : Values return from calculation
   Sub WriteToMapleRB(ByRef strDBPath As String, ByVal RBName As String, ByRef TagValLst As SortedList, ByVal dArr1(,) As Double)

      Dim blnGroupRRSP As Boolean = False
      ' The group deposit path is taken only when cboAccPrd is C_GroupRRSP and cboCalcWhat is
      ' C_DepositsRequired or C_DepositEndAge. Any other combination writes the ordinary products.
      If TagValLst.Item("cboAccPrd") = "C_GroupRRSP" Then    'Changes are done for the Group RRSP 
         If TagValLst.Item("cboCalcWhat") = "C_DepositsRequired" Or TagValLst.Item("cboCalcWhat") = "C_DepositEndAge" Then
            blnGroupRRSP = True
         End If
      End If

      ' InitDB must run first: it opens the connection and creates the myCommand that WriteAgent,
      ' WritePolicy, WriteClient and the product writers reuse.
      InitDB(strDBPath, RBName)

      ' Clearing before inserting keeps the fixed QuoteID 1, AgentID 1 and ClientId 1 or 2 rows
      ' from accumulating across exports. ProductType is not cleared, only updated later.
      CleanUpReportBridge()
      WriteAgent(TagValLst)
      WritePolicy(TagValLst)
      WriteClient(TagValLst)
      If blnGroupRRSP Then
         ' dArr1 is read only here, and only at element (1, 4).
         WriteProductGroupWithDeposit(TagValLst, dArr1)
      Else
         WriteProduct(TagValLst)
      End If
      ' WriteProductType replaces myCommand with its own command. WritePolicyLookUp and
      ' WriteClientProduct then run on that object after clearing its parameters and replacing its
      ' text.
      WriteProductType()
      WritePolicyLookUp(TagValLst)
      WriteClientProduct(TagValLst)
      ' If any writer throws, the exception leaves this method before CloseDB, and the connection
      ' stays open until DisposeDB disposes it.
      CloseDB()

   End Sub

   ''' <summary>
   ''' Builds a Jet 4.0 connection string for the file StrDBPath\RBName in read-write mode that lets
   ''' other processes share the file. It opens the connection and creates the general command bound
   ''' to it. StrDBPath is passed ByRef but never changed.
   ''' </summary>
   Private Sub InitDB(ByRef StrDBPath As String, ByVal RBName As String)
      ' Prepare connection string
      Dim sConnStr As String
      sConnStr = "Provider=Microsoft.Jet.OLEDB.4.0;"
      sConnStr &= "Jet OLEDB:Database Password=YOUR_DB_PASSWORD;"
      sConnStr &= "Mode=ReadWrite|Share Deny None;"
      sConnStr &= "Data Source=" & StrDBPath & "\" & RBName

      myConnection = New OleDbConnection(sConnStr)
      myConnection.Open()

      ' This command object is use for general purpose
      myCommand = New OleDbCommand("", myConnection)
   End Sub

   ''' <summary>
   ''' Empties nine tables using Jet's delete * syntax, all through one command object that is
   ''' re-pointed at each statement in turn.
   ''' </summary>
   Private Sub CleanUpReportBridge()
      ' Clean up data in some important tables
      Dim myCmdClear As New OleDbCommand("", myConnection)
      myCmdClear.CommandType = CommandType.Text

      myCmdClear.CommandText = "delete * from agent"
      myCmdClear.ExecuteNonQuery()

      myCmdClear.CommandText = "delete * from client"
      myCmdClear.ExecuteNonQuery()

      myCmdClear.CommandText = "delete * from client_product"
      myCmdClear.ExecuteNonQuery()

      myCmdClear.CommandText = "delete * from fund"
      myCmdClear.ExecuteNonQuery()

      myCmdClear.CommandText = "delete * from fundInterestRateLookup"
      myCmdClear.ExecuteNonQuery()

      myCmdClear.CommandText = "delete * from owner"
      myCmdClear.ExecuteNonQuery()

      myCmdClear.CommandText = "delete * from product"
      myCmdClear.ExecuteNonQuery()

      myCmdClear.CommandText = "delete * from policy"
      myCmdClear.ExecuteNonQuery()

      myCmdClear.CommandText = "delete * from PolicyLookUp"
      myCmdClear.ExecuteNonQuery()
   End Sub

   ''' <summary>
   ''' Loads Policy through a DataAdapter, adds one row by column name, and lets the CommandBuilder
   ''' generate the INSERT on Update. Because columns are set by name, their order does not matter
   ''' here, unlike the SQL text in WritePolicy.
   ''' </summary>
   Private Sub WritePolicyx(ByRef TagValueLst As SortedList)

      ' WritePolicy
      myDataTable = New DataTable()
      myCommand = New OleDbCommand("select * from Policy", myConnection)
      myDataAdapter = New OleDbDataAdapter(myCommand)

      myDataAdapter.Fill(myDataTable)
      Dim row As DataRow
      row = myDataTable.NewRow()
      row("QuoteID") = QuoteID


      ' A txtSavGoal above zero selects the savings goal and its age as the target; otherwise the
      ' end fund value and its age are used.
      If TagValueLst.Item("txtSavGoal") > 0 Then
         row("TargetValue") = TagValueLst.Item("txtSavGoal")
         row("TargetDuration") = TagValueLst.Item("txtSavGoalAge")
      Else
         row("TargetValue") = TagValueLst.Item("txtEndFdVal")
         row("TargetDuration") = TagValueLst.Item("txtEndFdAtAge")
      End If
      'the field Target Type would need to have values of 0,1 or 2  0 would bedesired Target Income, 1 for Max Deposit Stream and 2 for savingsGoal

      row("TargetType") = GetTargetType(TagValueLst.Item("cboCalcKnow"))
      row("Province") = TagValueLst.Item("cboClProv")
      row("SolveTypeScenario1") = GetScenarioType(TagValueLst.Item("cboCalcWhat"))

      row("SolveTypeScenario2") = 11
      row("SolveTypeScenario3") = 11
      row("AgentId") = QuoteID
      row("Reserved8") = TagValueLst.Item("txtInflationRate")
      row("CaseName") = "Illustration"
      row("GUIVersion") = "7.0"
      myDataTable.Rows.Add(row)

      ' The builder must exist before Update, because it supplies the INSERT command the adapter
      ' runs for the added row.
      myCommdBuild = New OleDbCommandBuilder(myDataAdapter)
      myDataAdapter.Update(myDataTable)

   End Sub

   ''' <summary>
   ''' Inserts the single Policy row. OLE DB binds ? markers by position, not by the @ names, so the
   ''' AddWithValue calls must follow the marker order: TargetValue, TargetDuration, then Reserved8.
   ''' </summary>
   Private Sub WritePolicy(ByRef TagValueLst As SortedList)
      Dim sSQL As String

      ' WritePolicy

      sSQL = "Insert into Policy ("
      sSQL &= " QuoteID,TargetValue,TargetDuration, "
      sSQL &= " TargetType, Province, "
      sSQL &= " SolveTypeScenario1,SolveTypeScenario2,SolveTypeScenario3,"
      sSQL &= " AgentId, Reserved8,CaseName,GUIVersion )"
      sSQL &= " Values("
      sSQL &= 1.ToString() & ","


      ' Clearing first drops any parameters an earlier use of the shared command left behind.
      myCommand.Parameters.Clear()
      ' Both branches add the same two markers; only the bound values differ.
      If TagValueLst.Item("txtSavGoal") > 0 Then
         sSQL &= "?,"
         sSQL &= "?,"
         myCommand.Parameters.AddWithValue("@TargetValue", TagValueLst.Item("txtSavGoal"))
         myCommand.Parameters.AddWithValue("@TargetDuration", TagValueLst.Item("txtSavGoalAge"))
      Else
         sSQL &= "?,"
         sSQL &= "?,"
         myCommand.Parameters.AddWithValue("@TargetValue", TagValueLst.Item("txtEndFdVal"))
         myCommand.Parameters.AddWithValue("@TargetDuration", TagValueLst.Item("txtEndFdAtAge"))
      End If

      ' Target and scenario types are embedded as literal numbers. An unmatched code yields 0 from
      ' the helper.
      sSQL &= GetTargetType(TagValueLst.Item("cboCalcKnow")).ToString() & ","


      ' Province is quoted inline with its double quotes doubled, as in SafeString, but an empty
      ' value is not turned into a space.
      sSQL &= " """ & TagValueLst.Item("cboClProv").ToString().Replace("""", """""") & ""","

      sSQL &= GetScenarioType(TagValueLst.Item("cboCalcWhat")).ToString() & ","


      ' Scenarios 2 and 3 are fixed at 11. AgentId is the quoted text "1", matching the AgentID 1
      ' that WriteAgent inserts.
      sSQL &= "11,11,""1"","
      sSQL &= "?,"
      myCommand.Parameters.AddWithValue("@Reserved8", TagValueLst.Item("txtInflationRate"))
      sSQL &= " ""Illustration"",""7.0"")"


      myCommand.CommandText = SafeSQL(sSQL)

      myCommand.ExecuteNonQuery()
      myCommand.Parameters.Clear()

   End Sub

   ''' <summary>
   ''' Maps the cboCalcKnow code to TargetType. A code not listed falls out of the Select without a
   ''' Return, so the function yields Integer's default 0, the same value as C_TargetIncome.
   ''' </summary>
   Private Function GetTargetType(ByVal sTargetType As String) As Integer

      Select Case sTargetType
         Case "C_TargetIncome"
            '   Target Income = ,
            Return 0
         Case "C_DepositStream"
            ' Minimum Deposit Stream = ,
            Return 1
         Case "C_SavingsGoal"
            ' Savings Goal = ,
            Return 2
      End Select

   End Function


   ''' <summary>
   ''' Deletes all Client rows itself before filling, so the loaded table starts empty. It then adds
   ''' the client row and, when chkSpDOB reads TRUE, a spouse row with ClientId 2 and no Age.
   ''' </summary>
   Private Sub WriteClientx(ByRef TagValueLst As SortedList)

      '       Build up a duplicated row
      myDataTable = New DataTable()
      myCommand = New OleDbCommand("Delete * from Client", myConnection)
      myCommand.ExecuteNonQuery()

      myCommand = New OleDbCommand("select * from Client", myConnection)
      myDataAdapter = New OleDbDataAdapter(myCommand)

      myDataAdapter.Fill(myDataTable)
      Dim row As DataRow
      row = myDataTable.NewRow()
      row("QuoteID") = QuoteID
      row("ClientId") = ClientID
      row("FirstName") = TagValueLst.Item("txtClFName")
      row("LastName") = TagValueLst.Item("txtClLName")
      row("Age") = Convert.ToInt16(TagValueLst.Item("txtClAge"))
      row("DateOfBirth") = FormatDate(TagValueLst.Item("txtClAge_Date"))
      myDataTable.Rows.Add(row)

      ' Add spouse when it's required
      If TagValueLst.Item("chkSpDOB").ToString().ToUpper() = "TRUE" Then
         row = myDataTable.NewRow()
         row("QuoteID") = QuoteID
         row("ClientId") = ClientID + 1
         row("FirstName") = "Spouse"
         row("LastName") = " "
         row("DateOfBirth") = FormatDate(TagValueLst.Item("txtSpAge_Date"))
         myDataTable.Rows.Add(row)
      End If

      myCommdBuild = New OleDbCommandBuilder(myDataAdapter)
      myDataAdapter.Update(myDataTable)
   End Sub

   ''' <summary>
   ''' Inserts client row ClientId 1, with names passed through SafeString, the age as a 16-bit
   ''' integer and the birth date as a yyyymmdd number. When chkSpDOB reads TRUE in any letter case,
   ''' it adds a ClientId 2 spouse row.
   ''' </summary>
   Private Sub WriteClient(ByRef TagValueLst As SortedList)
      Dim sSQL As String

      ' Build up a duplicated row
      sSQL = "Insert into Client ("
      sSQL &= " QuoteID,ClientId,FirstName, "
      sSQL &= " LastName, Age, DateOfBirth )"
      sSQL &= " Values("
      sSQL &= 1.ToString() & ","
      sSQL &= 1.ToString() & ","

      sSQL &= " """ & SafeString(TagValueLst.Item("txtClFName")).ToString() & ""","
      sSQL &= " """ & SafeString(TagValueLst.Item("txtClLName")).ToString() & ""","
      ' Convert.ToInt16 throws for text that is not a number or for values outside -32768 to
      ' 32767.
      sSQL &= Convert.ToInt16(TagValueLst.Item("txtClAge")).ToString() & ","
      ' FormatDate returns a number, so DateOfBirth goes in unquoted. The list item is converted
      ' to DateTime on the way in and throws if it cannot be.
      sSQL &= FormatDate(TagValueLst.Item("txtClAge_Date")).ToString() & ")"


      myCommand.CommandText = SafeSQL(sSQL)

      myCommand.ExecuteNonQuery()

      ' Insert a spouse when needed
      If TagValueLst.Item("chkSpDOB").ToString().ToUpper() = "TRUE" Then
         sSQL = "Insert into Client ("
         sSQL &= " QuoteID,ClientId,FirstName, "
         sSQL &= " LastName, DateOfBirth )"
         sSQL &= " Values("
         sSQL &= 1.ToString() & ","
         sSQL &= 2.ToString() & ","

         ' The spouse gets the fixed first name Spouse and a single-space last name, the same text
         ' SafeString produces for empty input.
         sSQL &= " ""Spouse"",""" & " """ & ", "
         sSQL &= FormatDate(TagValueLst.Item("txtSpAge_Date")).ToString() & ")"

         myCommand.CommandText = SafeSQL(sSQL)

         myCommand.ExecuteNonQuery()
      End If
   End Sub
   ''' <summary>
   ''' Assigns the eighteen text columns by name through SafeString, with AgentID fixed at 1.
   ''' </summary>
   Private Sub WriteAgentx(ByRef TagValueLst As SortedList)
      Dim sShortDesc As String

      ' Build up a duplicated row
      myDataTable = New DataTable()
      myCommand = New OleDbCommand("select * from Agent", myConnection)
      myDataAdapter = New OleDbDataAdapter(myCommand)

      myDataAdapter.Fill(myDataTable)
      Dim row As DataRow
      row = myDataTable.NewRow()
      row("AgentID") = 1
      row("AgentFName") = SafeString(TagValueLst("AgentFName"))
      row("AgentLName") = SafeString(TagValueLst("AgentLName"))
      row("AgentMI") = SafeString(TagValueLst("AgentInitial"))
      row("Qualification") = SafeString(TagValueLst("AgentQualification"))
      row("Title") = SafeString(TagValueLst("AgentTitle"))
      row("BusinessPhone") = SafeString(TagValueLst("AgentBusPhNo"))
      row("Extension") = SafeString(TagValueLst("AgentBusPhNoExt"))
      row("Email") = SafeString(TagValueLst("AgentEmail"))
      row("Fax") = SafeString(TagValueLst("AgentFaxNo"))
      row("CellNo") = SafeString(TagValueLst("AgentCellNo"))
      row("HomeNo") = SafeString(TagValueLst("AgentHomeNo"))
      row("AgencyName") = SafeString(TagValueLst("AgentAgencyName"))
      row("Address1") = SafeString(TagValueLst("AgentAddress1"))
      row("Address2") = SafeString(TagValueLst("AgentAddress2"))
      row("City") = SafeString(TagValueLst("AgentCity"))
      row("Province") = SafeString(TagValueLst("AgentProvince"))
      row("PostalCode") = SafeString(TagValueLst("AgentPostalCode"))
      row("Address3") = SafeString(TagValueLst("AgentAddress3"))
      myDataTable.Rows.Add(row)

      myCommdBuild = New OleDbCommandBuilder(myDataAdapter)
      myDataAdapter.Update(myDataTable)

   End Sub

   ''' <summary>
   ''' Inserts the one Agent row with AgentID 1. All eighteen values are quoted literals, so their
   ''' order must match the column list, in which Address3 comes before City.
   ''' </summary>
   Private Sub WriteAgent(ByRef TagValueLst As SortedList)
      Dim sSQL As String = ""
      sSQL = "Insert into Agent ("
      sSQL &= " AgentID, AgentFName, AgentLName, "
      sSQL &= " AgentMI, Qualification, Title, BusinessPhone, "
      sSQL &= " Extension, Email, Fax, CellNo, HomeNo,"
      sSQL &= " AgencyName, Address1, Address2, Address3, "
      sSQL &= " City, Province, PostalCode) "
      sSQL &= " Values(1,"

      sSQL &= " """ & SafeString(TagValueLst.Item("AgentFName")).ToString() & ""","
      sSQL &= " """ & SafeString(TagValueLst.Item("AgentLName")).ToString() & ""","
      sSQL &= " """ & SafeString(TagValueLst.Item("AgentInitial")).ToString() & ""","
      sSQL &= " """ & SafeString(TagValueLst.Item("AgentQualification")).ToString() & ""","
      sSQL &= " """ & SafeString(TagValueLst.Item("AgentTitle")).ToString() & ""","
      sSQL &= " """ & SafeString(TagValueLst.Item("AgentBusPhNo")).ToString() & ""","
      sSQL &= " """ & SafeString(TagValueLst.Item("AgentBusPhNoExt")).ToString() & ""","
      sSQL &= " """ & SafeString(TagValueLst.Item("AgentEmail")).ToString() & ""","
      sSQL &= " """ & SafeString(TagValueLst.Item("AgentFaxNo")).ToString() & ""","
      sSQL &= " """ & SafeString(TagValueLst.Item("AgentCellNo")).ToString() & ""","
      sSQL &= " """ & SafeString(TagValueLst.Item("AgentHomeNo")).ToString() & ""","
      sSQL &= " """ & SafeString(TagValueLst.Item("AgentAgencyName")).ToString() & ""","
      sSQL &= " """ & SafeString(TagValueLst.Item("AgentAddress1")).ToString() & ""","
      sSQL &= " """ & SafeString(TagValueLst.Item("AgentAddress2")).ToString() & ""","
      sSQL &= " """ & SafeString(TagValueLst.Item("AgentAddress3")).ToString() & ""","
      sSQL &= " """ & SafeString(TagValueLst.Item("AgentCity")).ToString() & ""","
      sSQL &= " """ & SafeString(TagValueLst.Item("AgentProvince")).ToString() & ""","
      sSQL &= " """ & SafeString(TagValueLst.Item("AgentPostalCode")).ToString() & """)"

      myCommand.CommandText = SafeSQL(sSQL)
      myCommand.ExecuteNonQuery()

   End Sub

   ''' <summary>
   ''' Prepares text for a double-quoted Jet literal: Nothing or empty becomes a single space, and
   ''' anything else has each double quote doubled. For example, She said "hi" becomes She said
   ''' ""hi"", which the database stores as She said "hi".
   ''' </summary>
   Private Function SafeString(ByVal sValue As String) As String
      ' Process string
      Dim s As String = " "
      If sValue Is Nothing Then
         'NOP
      ElseIf sValue = "" Then
         'NOP
      Else
         s = sValue
         s = s.Replace("""", """""")
      End If
      Return s
   End Function
   ''' <summary>
   ''' Writes link row 1 only when cboAccPrd is non-empty and link row 2 only when cboPOPrd is
   ''' non-empty. Both use client 1 and the client's age and birth date.
   ''' </summary>
   Private Sub WriteClientProductx(ByRef TagValueLst As SortedList)
      Dim iIndex As Integer = 1

      myDataTable = New DataTable()
      myCommand = New OleDbCommand("select * from Client_Product", myConnection)
      myDataAdapter = New OleDbDataAdapter(myCommand)

      myDataAdapter.Fill(myDataTable)
      iIndex = 1
      Dim row1 As DataRow
      Dim row2 As DataRow

      ' Insert Client_Product row 1
      If TagValueLst.Item("cboAccPrd") <> "" Then
         row1 = myDataTable.NewRow()
         row1("QuoteID") = QuoteID
         row1("ProductID") = iIndex
         row1("ClientId") = ClientID
         row1("Age") = Convert.ToInt16(TagValueLst.Item("txtClAge"))
         row1("DateOfBirth") = FormatDate(TagValueLst.Item("txtClAge_Date"))
         myDataTable.Rows.Add(row1)
         iIndex += 1
      End If

      ' Resetting to 2 keeps the second link's ProductID at 2 whether or not the first row was
      ' added.
      iIndex = 2
      'Insert Client_Product row 2
      If TagValueLst.Item("cboPOPrd") <> "" Then
         row2 = myDataTable.NewRow()
         row2("QuoteID") = QuoteID
         row2("ProductID") = iIndex
         row2("ClientId") = ClientID
         row2("Age") = Convert.ToInt16(TagValueLst.Item("txtClAge"))
         row2("DateOfBirth") = FormatDate(TagValueLst.Item("txtClAge_Date"))
         myDataTable.Rows.Add(row2)
      End If

      myCommdBuild = New OleDbCommandBuilder(myDataAdapter)
      myDataAdapter.Update(myDataTable)

   End Sub

   ''' <summary>
   ''' Links client 1 to the products. The ProductID 1 row is written without checking cboAccPrd,
   ''' and the ProductID 2 row only when cboPOPrd is non-empty. These match the IDs WriteProduct
   ''' assigns, and both rows repeat the age and yyyymmdd birth date.
   ''' </summary>
   Private Sub WriteClientProduct(ByRef TagValueLst As SortedList)
      Dim sSQL As String
      Dim iIndex As Integer = 1

      ' Insert Client_Product row 1
      sSQL = "Insert into Client_Product ("
      sSQL &= " QuoteID, ProductID, ClientId, "
      sSQL &= " Age, DateOfBirth)"
      sSQL &= " Values("
      sSQL &= 1.ToString() & ","
      sSQL &= iIndex.ToString() & ","
      sSQL &= 1.ToString() & ","
      sSQL &= Convert.ToInt16(TagValueLst.Item("txtClAge")).ToString() & ","
      sSQL &= FormatDate(TagValueLst.Item("txtClAge_Date")).ToString() & ")"

      myCommand.CommandText = SafeSQL(sSQL)
      myCommand.ExecuteNonQuery()

      ' Moving to 2 here keeps the second link's ProductID equal to the second Product row's ID.
      iIndex += 1


      'Insert Client_Product row 2
      If TagValueLst.Item("cboPOPrd") <> "" Then
         sSQL = "Insert into Client_Product ("
         sSQL &= " QuoteID, ProductID, ClientId, "
         sSQL &= " Age, DateOfBirth)"
         sSQL &= " Values("
         sSQL &= 1.ToString() & ","
         sSQL &= iIndex.ToString() & ","
         sSQL &= 1.ToString() & ","
         sSQL &= Convert.ToInt16(TagValueLst.Item("txtClAge")).ToString() & ","
         sSQL &= FormatDate(TagValueLst.Item("txtClAge_Date")).ToString() & ")"

         myCommand.CommandText = SafeSQL(sSQL)
         myCommand.ExecuteNonQuery()
      End If

   End Sub
   ''' <summary>
   ''' Writes both Product rows for the group deposit case. Row 1 splits the value at dArr1(1, 4)
   ''' into dretFace, stored in reserved17, and the remainder dEndAge, stored in Duration.
   ''' reserved16 records 1 for dollar mode or 0 for percent mode, and row 2 matches the payout row
   ''' WriteProduct writes.
   ''' </summary>
   Private Sub WriteProductGroupWithDeposit(ByRef TagValueLst As SortedList, ByVal dArr1(,) As Double)
      Dim sSQL As String
      Dim iIndex As Integer = 1
      'Insert subscriberDeposit Product
      Dim iProdStbl1 As Integer
      Dim iReservered16 As Integer
      Dim dretFace As Double
      Dim dEndAge As Double
      Dim maxim As Double

      Dim fundvalue As Double
      fundvalue = dArr1(1, 4)
      iIndex = 1
      ' In dollar mode the employer share is capped at txtEmplrMax. With a fund value of 5000
      ' and a max of 2000, dretFace = 2000 and dEndAge = 3000. With a fund value of 1500,
      ' dretFace = 1500 and dEndAge = 0.
      If TagValueLst.Item("rdoDollars") Then
         If (fundvalue - TagValueLst.Item("txtEmplrMax")) >= 0 Then
            dretFace = TagValueLst.Item("txtEmplrMax")
            dEndAge = fundvalue - dretFace
         Else
            dretFace = fundvalue
            dEndAge = 0
         End If

      Else

         ' In percent mode the share is that percentage of the fund value and the remainder is the
         ' rest. A fund value of 5000 at 40 percent gives dretFace 2000 and dEndAge 3000.
         dretFace = fundvalue * TagValueLst.Item("txtEmplrMaxPercent") / 100
         dEndAge = fundvalue * (1 - (TagValueLst.Item("txtEmplrMaxPercent") / 100))

      End If
      sSQL = "Insert into Product ("
      sSQL &= " QuoteID,ProductID,ProductName,Face, ProdStbl1, "
      sSQL &= " Duration, DBIncreaseRate, IssueDate,"
      sSQL &= " reserved16, reserved17, CoverageNo) "
      sSQL &= " Values("
      sSQL &= 1.ToString() & ","
      sSQL &= iIndex.ToString() & ","
      sSQL &= " """ & SafeString(CStr(TagValueLst.Item("cboAccPrd"))).ToString() & ""","
      sSQL &= "?,"
      ' The frequency is written as quoted text into ProdStbl1, for example "12" for C_Monthly,
      ' and an unknown code gives "0".
      sSQL &= " """ & GetFrequency(TagValueLst.Item("cboSubDepFreq")).ToString() & ""","
      ' dEndAge and dretFace are embedded as literal numbers rather than bound as parameters.
      sSQL &= dEndAge.ToString() & ","
      sSQL &= "?,"
      sSQL &= "?,"
      sSQL &= (IIf(TagValueLst.Item("rdoDollars"), 1, 0)).ToString() & ","
      sSQL &= dretFace.ToString() & ","
      sSQL &= """1"")"

      ' The values bind by position to the three ? markers: Face, DBIncreaseRate, then IssueDate,
      ' which receives txtEmplrMaxPercent.
      myCommand.Parameters.Clear()
      myCommand.Parameters.AddWithValue("@Face", TagValueLst.Item("txtSubDepAmt"))
      myCommand.Parameters.AddWithValue("@DBIncreaseRate", TagValueLst.Item("txtSubDepIndRt"))
      myCommand.Parameters.AddWithValue("@IssueDate", TagValueLst.Item("txtEmplrMaxPercent"))
      myCommand.CommandText = SafeSQL(sSQL)

      myCommand.ExecuteNonQuery()
      myCommand.Parameters.Clear()



      iIndex = 2
      sSQL = "Insert into Product ("
      sSQL &= " QuoteID,ProductID,ProductName,Face, ProdStbl1,"
      sSQL &= " Duration, DBIncreaseRate,IssueDate,CoverageNo)"
      sSQL &= " Values("
      sSQL &= 1.ToString() & ","
      sSQL &= iIndex.ToString() & ","
      sSQL &= " """ & SafeString(TagValueLst.Item("cboPOPrd")).ToString() & ""","
      ' GetFace gives -1 for C_MAP, the txtIncAmt value for C_Specify, and 0 for any other
      ' cboInitInc code.
      sSQL &= GetFace(TagValueLst.Item("txtIncAmt"), TagValueLst.Item("cboInitInc")).ToString() & ","
      sSQL &= " """ & GetFrequency(TagValueLst.Item("cboPOFreq")).ToString() & ""","
      sSQL &= "?,"
      sSQL &= "?,"
      sSQL &= "?,"
      sSQL &= """1"")"

      myCommand.Parameters.Clear()
      ' Order follows the markers for Duration, DBIncreaseRate and IssueDate.
      myCommand.Parameters.AddWithValue("@Duration", TagValueLst.Item("txtEndFdAtAge"))
      myCommand.Parameters.AddWithValue("@DBIncreaseRate", TagValueLst.Item("txtIncIndRt"))
      myCommand.Parameters.AddWithValue("@IssueDate", TagValueLst.Item("txtIncAtAge"))
      myCommand.CommandText = SafeSQL(sSQL)

      myCommand.ExecuteNonQuery()
      myCommand.Parameters.Clear()


   End Sub

   ''' <summary>
   ''' Writes product 1 only for a non-empty cboAccPrd and product 2 only for a non-empty cboPOPrd,
   ''' with fixed ProductIDs 1 and 2, assigning every column by name.
   ''' </summary>
   Private Sub WriteProductx(ByRef TagValueLst As SortedList)
      Dim iIndex As Integer = 1

      myDataTable = New DataTable()
      myCommand = New OleDbCommand("select * from Product", myConnection)
      myDataAdapter = New OleDbDataAdapter(myCommand)

      myDataAdapter.Fill(myDataTable)
      iIndex = 1
      Dim row1 As DataRow
      Dim row2 As DataRow

      ' Insert Product row 1
      If TagValueLst.Item("cboAccPrd") <> "" Then
         row1 = myDataTable.NewRow()
         row1("QuoteID") = QuoteID
         row1("ProductID") = iIndex
         row1("ProductName") = TagValueLst.Item("cboAccPrd")     'this should then have values in letter rather 0..or 1
         row1("Face") = TagValueLst.Item("txtSubDepAmt")
         row1("ProdStbl1") = GetFrequency(TagValueLst.Item("cboSubDepFreq"))
         row1("Duration") = TagValueLst.Item("txtSubDepEndAge")
         row1("DBIncreaseRate") = TagValueLst.Item("txtSubDepIndRt")
         row1("reserved2") = TagValueLst.Item("txtEmplrMaxPercent")        ' this would bring the EMPLR MAX PERCENT
         row1("reserved16") = (IIf(TagValueLst.Item("rdoDollars"), 1, 0))
         row1("reserved17") = TagValueLst.Item("txtEmplrMax")
         row1("CoverageNo") = 1
         myDataTable.Rows.Add(row1)
      End If

      iIndex = 2
      'Insert Product row 2
      If TagValueLst.Item("cboPOPrd") <> "" Then
         row2 = myDataTable.NewRow()
         row2("QuoteID") = QuoteID
         row2("ProductID") = iIndex
         row2("ProductName") = TagValueLst.Item("cboPOPrd")
         row2("Face") =
            GetFace(TagValueLst.Item("txtIncAmt"), TagValueLst.Item("cboInitInc"))
         row2("ProdStbl1") = GetFrequency(TagValueLst.Item("cboPOFreq"))
         row2("Duration") = TagValueLst.Item("txtEndFdAtAge")
         row2("DBIncreaseRate") = TagValueLst.Item("txtIncIndRt")
         row2("IssueDate") = TagValueLst.Item("txtIncAtAge")
         row2("CoverageNo") = 1

         myDataTable.Rows.Add(row2)
      End If

      myCommdBuild = New OleDbCommandBuilder(myDataAdapter)
      myDataAdapter.Update(myDataTable)
   End Sub
   ''' <summary>
   ''' Writes up to two Product rows: a deposit product from the cboAccPrd fields and a payout
   ''' product from the cboPOPrd fields, each only when its code is non-empty. Names and coded
   ''' values are embedded, while amounts, ages and rates are bound as positional parameters.
   ''' </summary>
   Private Sub WriteProduct(ByRef TagValueLst As SortedList)
      Dim sSQL As String
      Dim iIndex As Integer = 1
      'Insert subscriberDeposit Product

      If TagValueLst.Item("cboAccPrd") <> "" Then

         sSQL = "Insert into Product ("
         sSQL &= " QuoteID, ProductID, ProductName, "
         sSQL &= " Face, ProdStbl1, Duration,"
         sSQL &= " DBIncreaseRate, reserved2, reserved16,"
         sSQL &= " reserved17, CoverageNo)"
         sSQL &= " Values("
         sSQL &= 1.ToString() & ","
         sSQL &= iIndex.ToString() & ","
         sSQL &= " """ & SafeString(TagValueLst.Item("cboAccPrd")).ToString() & ""","
         sSQL &= "?,"
         sSQL &= " """ & GetFrequency(TagValueLst.Item("cboSubDepFreq")) & ""","
         sSQL &= "?,"
         sSQL &= "?,"
         sSQL &= "?,"

         ' reserved16 stores 1 when rdoDollars converts to True and 0 otherwise.
         sSQL &= (IIf(TagValueLst.Item("rdoDollars"), 1, 0)).ToString() & ","
         sSQL &= "?,1)"

         ' These five calls must stay in marker order: Face, Duration, DBIncreaseRate, reserved2,
         ' reserved17.
         myCommand.Parameters.Clear()
         myCommand.Parameters.AddWithValue("@Face", TagValueLst.Item("txtSubDepAmt"))
         myCommand.Parameters.AddWithValue("@Duration", TagValueLst.Item("txtSubDepEndAge"))
         myCommand.Parameters.AddWithValue("@DBIncreaseRate", TagValueLst.Item("txtSubDepIndRt"))
         myCommand.Parameters.AddWithValue("@reserved2", TagValueLst.Item("txtEmplrMaxPercent"))
         myCommand.Parameters.AddWithValue("@reserved17", TagValueLst.Item("txtEmplrMax"))
         myCommand.CommandText = SafeSQL(sSQL)

         myCommand.ExecuteNonQuery()
         myCommand.Parameters.Clear()

      End If
      ' The increment runs whether or not the first product was written, so the payout product is
      ' always ProductID 2, matching WriteClientProduct's second link.
      iIndex = iIndex + 1
      'Insert Product row 2
      If TagValueLst.Item("cboPOPrd") <> "" Then
         sSQL = "Insert into Product ("
         sSQL &= " QuoteID, ProductID, ProductName, "
         sSQL &= " Face, ProdStbl1, Duration,"
         sSQL &= " DBIncreaseRate, IssueDate, CoverageNo)"
         sSQL &= " Values("
         sSQL &= 1.ToString() & ","
         sSQL &= iIndex.ToString() & ","
         sSQL &= " """ & SafeString(TagValueLst.Item("cboPOPrd")).ToString() & ""","

         sSQL &= GetFace(TagValueLst.Item("txtIncAmt"), TagValueLst.Item("cboInitInc")).ToString() & ","
         sSQL &= " """ & GetFrequency(TagValueLst.Item("cboPOFreq")) & ""","
         sSQL &= "?,"
         sSQL &= "?,"
         sSQL &= "?,"
         sSQL &= "1)"

         myCommand.Parameters.Clear()
         myCommand.Parameters.AddWithValue("@Duration", TagValueLst.Item("txtEndFdAtAge"))
         myCommand.Parameters.AddWithValue("@DBIncreaseRate", TagValueLst.Item("txtIncIndRt"))
         myCommand.Parameters.AddWithValue("@IssueDate", TagValueLst.Item("txtIncAtAge"))
         myCommand.CommandText = SafeSQL(sSQL)

         myCommand.ExecuteNonQuery()
         myCommand.Parameters.Clear()
      End If

   End Sub
   ''' <summary>
   ''' Sets CSRPATH on every ProductType row, since the UPDATE has no WHERE clause, to TempFolder
   ''' with a trailing backslash. TempFolder must be assigned before WriteToMapleRB runs, and this
   ''' method leaves its new command in myCommand.
   ''' </summary>
   Private Sub WriteProductType()
      Dim sSQL As String

      sSQL = "Update ProductType Set CSRPATH=?"

      myCommand = New OleDbCommand(sSQL, myConnection)
      myCommand.Parameters.AddWithValue("@CSRPATH", TempFolder & "\")
      myCommand.ExecuteNonQuery()
      myCommand.Parameters.Clear()

   End Sub
   ''' <summary>
   ''' Closes the connection but keeps the objects for DisposeDB to release.
   ''' </summary>
   Private Sub CloseDB()
      ' Close current connection
      myConnection.Close()
   End Sub

   ''' <summary>
   ''' Disposes each shared object that exists, skipping any that are Nothing. Disposing the
   ''' connection also closes it if an export stopped before CloseDB.
   ''' </summary>
   Public Sub DisposeDB()
      If myCommand Is Nothing Then
      Else
         myCommand.Dispose()
      End If

      If myDataAdapter Is Nothing Then
      Else
         myDataAdapter.Dispose()
      End If

      If myCommdBuild Is Nothing Then
      Else
         myCommdBuild.Dispose()
      End If

      If myConnection Is Nothing Then
      Else
         myConnection.Dispose()
      End If

      If myDataTable Is Nothing Then
      Else
         myDataTable.Dispose()
      End If

      If myDataSet Is Nothing Then
      Else
         myDataSet.Dispose()
      End If

   End Sub

   ''' <summary>
   ''' Chooses the payout product's Face. C_MAP gives -1, C_Specify gives dFace, and any other type
   ''' leaves dReturn at its default 0. The list item is converted to Double before the Select runs,
   ''' so non-numeric input throws even for C_MAP.
   ''' </summary>
   Private Function GetFace(ByVal dFace As Double, ByVal sType As String) As Double
      Dim dReturn As Double

      Select Case sType
         Case "C_MAP"
            dReturn = -1 ' null out Face amount
         Case "C_Specify"
            dReturn = dFace
      End Select
      Return dReturn

   End Function

   ''' <summary>
   ''' Adds one PolicyLookup row by column name. It also casts the ACEAdHocPremium and
   ''' ACEAdHocPayout items to DataTable, which throws if either holds another type.
   ''' </summary>
   Private Sub WritePolicyLookUpx(ByRef TagValueLst As SortedList)
      Dim dt1 As DataTable
      Dim dt2 As DataTable

      myDataTable = New DataTable()
      myCommand = New OleDbCommand("select * from PolicyLookup", myConnection)
      myDataAdapter = New OleDbDataAdapter(myCommand)

      myDataAdapter.Fill(myDataTable)
      Dim row1 As DataRow
      Dim row2(110) As DataRow
      row1 = myDataTable.NewRow()
      row1("QuoteID") = QuoteID
      row1("AddPrem") = TagValueLst.Item("txtCurrSav")
      ' Values needed for enhance sensitivity
      row1("DurYear") = 1
      row1("Tax") = TagValueLst.Item("txtClMTR")

      myDataTable.Rows.Add(row1)

      dt1 = TagValueLst.Item("ACEAdHocPremium")
      dt2 = TagValueLst.Item("ACEAdHocPayout")

      ' Export database
      myCommdBuild = New OleDbCommandBuilder(myDataAdapter)
      myDataAdapter.Update(myDataTable)

   End Sub
   ' Update Current Savings 
   Private Sub WritePolicyLookUp(ByRef TagValueLst As SortedList)
      Dim sSQL As String

      ' Inserts one PolicyLookup row with QuoteID 1 and DurYear 1. The two markers take txtCurrSav
      ' for AddPrem, then txtClMTR for Tax, in that order.
      sSQL = "Insert into PolicyLookup ("
      sSQL &= " QuoteID, AddPrem, DurYear,Tax) "
      sSQL &= " Values("
      sSQL &= 1.ToString() & ","
      sSQL &= "?,"
      sSQL &= "1,"
      sSQL &= "?)"

      myCommand.Parameters.Clear()
      myCommand.Parameters.AddWithValue("@AddPrem", TagValueLst.Item("txtCurrSav"))
      myCommand.Parameters.AddWithValue("@Tax", TagValueLst.Item("txtClMTR"))
      myCommand.CommandText = SafeSQL(sSQL)
      myCommand.ExecuteNonQuery()
      myCommand.Parameters.Clear()

   End Sub
   ''' <summary>
   ''' Returns its argument unchanged, so every command runs exactly the text its caller assembled.
   ''' </summary>
   Private Function SafeSQL(ByVal S As String) As String
      Return S
   End Function

   ''' <summary>
   ''' Maps cboCalcWhat to the Policy solve type. C_ImmediateIncome and C_FutureIncome both give 13,
   ''' and an unlisted code returns 0.
   ''' </summary>
   Private Function GetScenarioType(ByVal sScenario As String) As Integer

      Select Case sScenario
         Case "C_FVofSavings"
            'FV of Savings = 11,
            Return 11
         Case "C_DepositsRequired"
            'Deposits Required = 12,
            Return 12
         Case "C_DepositEndAge"
            ' Final Deposit =14,
            Return 14
         Case "C_ImmediateIncome"
            ' Immediate Income = 13
            Return 13
         Case "C_FutureIncome"
            ' Future Income  = 13
            Return 13
      End Select


   End Function

   ''' <summary>
   ''' Turns a date into a yyyymmdd integer. The year is taken as text, and month and day are padded
   ''' to two digits by prefixing 0, so month 3 and day 7 become 03 and 07 after the year. The
   ''' joined digits are parsed with Convert.ToInt32.
   ''' </summary>
   Private Function FormatDate(ByVal tDate As DateTime) As Integer

      Dim sDate As String
      Dim sMonth As String
      Dim sDay As String
      Dim sRDate As String
      Dim nRDate As Integer

      sDate = tDate.Year
      sMonth = tDate.Month.ToString
      If sMonth.Length = 1 Then sMonth = 0 & sMonth
      sDay = tDate.Day.ToString
      If sDay.Length = 1 Then sDay = 0 & sDay
      sRDate = sDate & sMonth & sDay
      nRDate = Convert.ToInt32(sRDate)

      Return nRDate

   End Function

   ''' <summary>
   ''' Converts a frequency code to payments per year: 12 monthly, 1 annually, 4 quarterly, 2
   ''' semi-annually. Any unlisted code returns 0.
   ''' </summary>
   Private Function GetFrequency(ByVal sfreq As String) As Integer

      Select Case sfreq
         Case "C_Monthly"
            '   Monthly  = ,
            Return 12
         Case "C_Annually"
            ' Annually   = ,
            Return 1
         Case "C_Quarterly"
            ' Quarterly  = ,
            Return 4
         Case "C_Semi-Annually"
            ' Semi-Annually =    ,
            Return 2
      End Select


   End Function

End Class
