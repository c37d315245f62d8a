Option Strict Off
Option Explicit On
Imports System.Data.OleDb

''' <summary>
''' Fills a Jet/Access report database with the data of a single quote, taken from a SortedList of
''' form tags, so that reports can be run from it. The constructor builds the connection string from
''' a folder and a file name. WriteToMapleRB sets the language, empties the report tables, may flip
''' the Protected flag on two view_kit rows, and then inserts agent, policy, client, product,
''' product-type and lookup rows in a fixed order. Each write method opens its own connection and
''' disposes it in Finally, so there is no shared transaction: an exception midway leaves the
''' earlier tables filled. Values are concatenated into SQL text through quoting and conversion
''' helpers, and dates go through helpers that read sLanguage, so sLanguage must be set before any
''' of them run. SetReportLanguage works on its own and only updates the Misc table.
''' </summary>
Public Class ReportBridgeII

    ''' <summary>
    ''' Read only by WriteProductType, which stores it with a trailing backslash in every
    ''' ProductType row; if it is still Nothing, only "\" is stored.
    ''' </summary>
    Friend TempFolder As String
    ''' <summary>
    ''' Every inserted row carries quote 1; because CleanUpReportBridge empties the tables first,
    ''' the database holds only one quote at a time.
    ''' </summary>
    Private Const QuoteID As Integer = 1
    ''' <summary>
    ''' The main client is always client 1; WriteClient writes the spouse row with a literal 2
    ''' instead of this constant.
    ''' </summary>
    Private Const ClientID As Integer = 1
    Private ConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0;"
    ''' <summary>
    ''' Set by WriteToMapleRB and read by GetMMM, GetEmpireDate and GetMonDD; calling those before
    ''' it is set throws NullReferenceException on ToUpper.
    ''' </summary>
    Private sLanguage As String

    ''' <summary>
    ''' The file path is joined with a backslash, so strDBPath is expected without a trailing
    ''' separator, e.g. "C:\Rpt" and "x.csm" give "Data Source=C:\Rpt\x.csm".
    ''' </summary>
    Sub New(ByVal strDBPath As String, ByVal RBName As String)
        ConnectionString &= "Jet OLEDB:Database Password=<database-password>;"
        ' Share Deny None lets other connections open the same file while this one has it open.
        ConnectionString &= "Mode=ReadWrite|Share Deny None;"
        ConnectionString = ConnectionString & "Data Source=" & strDBPath & "\" & RBName
    End Sub

    '-----------------------------------------------------
    Public Sub WriteToMapleRB(ByRef TagValLst As SortedList, _
                              ByVal dArr1(,) As Double, _
                              ByVal versionNumber As String, _
                              ByVal sLang As String, _
                              ByVal RBname As String)

        ' Assigned first because WritePolicy and WriteClient format dates through helpers that
        ' read sLanguage.
        sLanguage = sLang
        Dim bIncludeSpouseProduct As Boolean = False
        '' 1) Delete exr table
        CleanUpReportBridge()

        ' The file name comparison ignores case; for any other report file the view_kit flags are
        ' left as they were.
        If (RBname.ToUpper = "iicooprb.csm".ToUpper) Then
            ' With Option Strict Off, this comparison is late-bound; a missing tag returns
            ' Nothing, which compares unequal to the text and leads to NotDisplay2Reports.
            If TagValLst.Item("cboCalcWhat") = "C_ImmediateIncome" Then
                Display2Reports()
            Else
                NotDisplay2Reports()
            End If
        End If

        ' Each step opens its own connection, so a failure stops the remaining steps and leaves
        ' the rows already written in place. The agent row goes first; the policy row refers to it
        ' as AgentId "1".
        WriteAgent(TagValLst)

        Me.WritePolicy(TagValLst, versionNumber)
        Me.WriteClient(TagValLst)
        If bIncludeSpouseProduct Then
            WriteProductGroupWithDeposit(TagValLst, dArr1)
        Else
            Me.WriteProduct(TagValLst)
        End If
        Me.WriteProductType()
        Me.WritePolicyLookUp(TagValLst)

        ' The product IDs it writes (1 and, when there is a payout product, 2) match the IDs
        ' WriteProduct assigns.
        Me.WriteClientProduct(TagValLst)

    End Sub

    ''' <summary>
    ''' Sets Protected to Jet's no literal on the two Inv_Withdrawals view_kit rows; Display2Reports
    ''' sets the same rows to yes.
    ''' </summary>
    Private Sub NotDisplay2Reports()
        Dim OleDbCnn As OleDbConnection = New OleDbConnection(ConnectionString)
        Dim OleDbCmd As OleDbCommand
        Dim TSQL As String

        ' One command is created with empty text and reused: each statement replaces CommandText
        ' before it runs.
        OleDbCmd = New OleDbCommand("", OleDbCnn)

        Try
            ' Open is inside Try so that Finally still disposes the objects if it fails; with no
            ' Catch, the exception reaches the caller of WriteToMapleRB.
            OleDbCnn.Open()

            OleDbCmd.CommandType = CommandType.Text
            OleDbCmd.CommandText = "Update view_kit set Protected=no where CSR_ID='Inv_Withdrawals'"
            OleDbCmd.ExecuteNonQuery()

            OleDbCmd.CommandText = "Update view_kit set Protected=no where CSR_ID='Inv_Withdrawals_IA'"
            OleDbCmd.ExecuteNonQuery()

        Finally
            ' Disposing the connection also closes it; the same cleanup pattern ends every
            ' database method here.
            OleDbCmd.Dispose()
            OleDbCmd = Nothing
            OleDbCnn.Dispose()
            OleDbCnn = Nothing
        End Try
    End Sub

    Private Sub Display2Reports()
        Dim OleDbCnn As OleDbConnection = New OleDbConnection(ConnectionString)
        Dim OleDbCmd As OleDbCommand
        Dim TSQL As String

        OleDbCmd = New OleDbCommand("", OleDbCnn)

        Try
            OleDbCnn.Open()

            OleDbCmd.CommandType = CommandType.Text
            OleDbCmd.CommandText = "Update view_kit set Protected=yes where CSR_ID='Inv_Withdrawals'"
            OleDbCmd.ExecuteNonQuery()

            OleDbCmd.CommandText = "Update view_kit set Protected=yes where CSR_ID='Inv_Withdrawals_IA'"
            OleDbCmd.ExecuteNonQuery()

        Finally
            OleDbCmd.Dispose()
            OleDbCmd = Nothing
            OleDbCnn.Dispose()
            OleDbCnn = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Removes all rows from nine tables using the Access "delete *" form. ProductType, view_kit
    ''' and Misc are not cleared, because other methods update them in place. The fund,
    ''' fundInterestRateLookup and owner tables are emptied, but nothing in this class fills them
    ''' again.
    ''' </summary>
    Private Sub CleanUpReportBridge()
        Dim OleDbCnn As OleDbConnection = New OleDbConnection(ConnectionString)
        Dim OleDbCmd As OleDbCommand
        Dim TSQL As String


        OleDbCmd = New OleDbCommand("", OleDbCnn)

        Try
            OleDbCnn.Open()

            'delete table agent
            OleDbCmd.CommandType = CommandType.Text
            OleDbCmd.CommandText = "delete * from agent"
            OleDbCmd.ExecuteNonQuery()


            'delete table client
            OleDbCmd.CommandText = "delete * from client"
            OleDbCmd.ExecuteNonQuery()


            'delete table client_product 
            OleDbCmd.CommandText = "delete * from client_product"
            OleDbCmd.ExecuteNonQuery()


            'delete table fund
            OleDbCmd.CommandText = "delete * from fund"
            OleDbCmd.ExecuteNonQuery()

            'delete table fundInterestRateLookup
            OleDbCmd.CommandText = "delete * from fundInterestRateLookup"
            OleDbCmd.ExecuteNonQuery()

            'delete table owner
            OleDbCmd.CommandText = "delete * from owner"
            OleDbCmd.ExecuteNonQuery()

            'delete table product
            OleDbCmd.CommandText = "delete * from product"
            OleDbCmd.ExecuteNonQuery()

            'delete table policy
            OleDbCmd.CommandText = "delete * from policy"
            OleDbCmd.ExecuteNonQuery()

            'delete table PolicyLookUp
            OleDbCmd.CommandText = "delete * from PolicyLookUp"
            OleDbCmd.ExecuteNonQuery()


        Finally
            OleDbCmd.Dispose()
            OleDbCmd = Nothing
            OleDbCnn.Dispose()
            OleDbCnn = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Builds one Policy row. Two fields are passed as positional "?" parameters; the rest are
    ''' written into the text as literals. OLE DB binds the parameters by order, not by name:
    ''' Province is added first and GUIVersion second, matching the order of the "?" marks. Any new
    ''' "?" must be added in the same position.
    ''' </summary>
    Private Sub WritePolicy(ByRef TagValueLst As SortedList, ByVal versionNumber As String)
        Dim OleDbCnn As OleDbConnection = New OleDbConnection(ConnectionString)
        Dim OleDbCmd As OleDbCommand
        Dim TSQL As String

        OleDbCmd = New OleDbCommand("", OleDbCnn)

        Try
            OleDbCnn.Open()

            OleDbCmd.CommandType = CommandType.Text

            TSQL = "Insert into Policy ("
            TSQL &= " QuoteID, "
            TSQL &= " Province, "
            TSQL &= " SolveTypeScenario1,SolveTypeScenario2,SolveTypeScenario3,"
            TSQL &= " PolicyIssueDate, "
            TSQL &= " PolicyAnniversaryDate, "
            TSQL &= " DepositStartDate, PayoutStartDate,"
            TSQL &= " AgentId,CaseName,GUIVersion )"

            TSQL &= " Values("
            TSQL &= QuoteID.ToString & ","

            TSQL &= " ?,"
            ' ToString is called on the tag value, so a missing cboClProv key throws
            ' NullReferenceException.
            OleDbCmd.Parameters.AddWithValue("Province", TagValueLst.Item("cboClProv").ToString)

            ' A true rdoAccumPayout gives 3 and anything else gives 2; only the first scenario
            ' varies, and the next line writes the other two as 11.
            TSQL &= GetScenarioType(CBool(TagValueLst.Item("rdoAccumPayout"))).ToString & ","

            TSQL &= "11, 11,"
            ' The issue date and the anniversary date both come from dpIPDDpstStartDate: the full
            ' date in one, month and day only in the other. In English, 5 March 2024 gives "Mar.
            ' 5, 2024" and "Mar. 5". Jet accepts double quotes as string delimiters here. A tag
            ' that cannot be converted to Date throws.
            TSQL &= """" & GetEmpireDate(TagValueLst.Item("dpIPDDpstStartDate")) & ""","
            TSQL &= """" & GetMonDD(TagValueLst.Item("dpIPDDpstStartDate")) & ""","
            TSQL &= """" & GetEmpireDate(TagValueLst.Item("dpDepositStartDate")) & ""","
            TSQL &= """" & GetEmpireDate(TagValueLst.Item("dpIncomeStartDate")) & ""","
            ' AgentId "1" ties the policy to the single agent row that WriteAgent inserts with ID
            ' 1.
            TSQL &= """1"","

            TSQL &= " ""Illustration"", ?)"
            ' If() turns a Nothing version into an empty string before it is bound to the second
            ' "?".
            OleDbCmd.Parameters.AddWithValue("GUIVersion", If(versionNumber, ""))
            OleDbCmd.CommandText = SafeSQL(TSQL)
            OleDbCmd.ExecuteNonQuery()

        Finally
            OleDbCmd.Dispose()
            OleDbCmd = Nothing
            OleDbCnn.Dispose()
            OleDbCnn = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Always writes client 1. It writes a second row, ClientId 2, only when chkSpDOB is present
    ''' and reads "TRUE" in any case. The spouse row leaves Age unset. DateOfBirth is stored as
    ''' formatted text here, unlike Client_Product, which stores an integer in yyyymmdd form.
    ''' </summary>
    Private Sub WriteClient(ByRef TagValueLst As SortedList)
        Dim OleDbCnn As OleDbConnection = New OleDbConnection(ConnectionString)
        Dim OleDbCmd As OleDbCommand
        Dim TSQL As String

        OleDbCmd = New OleDbCommand("", OleDbCnn)

        Try
            OleDbCnn.Open()
            OleDbCmd.CommandType = CommandType.Text

            TSQL = "Insert into Client ("
            TSQL &= " QuoteID,ClientId,FirstName, "
            TSQL &= " LastName, Age, DateOfBirth )"

            TSQL &= " Values("
            TSQL &= QuoteID.ToString & ","
            TSQL &= ClientID.ToString & ","
            TSQL &= " """ & Me.SafeString(TagValueLst.Item("txtClFName")).ToString & ""","
            TSQL &= " """ & Me.SafeString(TagValueLst.Item("txtClLName")).ToString & ""","
            ' Age text that is not numeric becomes 0.
            TSQL &= ConvertToInteger(TagValueLst.Item("txtClAge2")).ToString & ","
            TSQL &= " """ & GetEmpireDate(TagValueLst.Item("txtClAge_Date")) & """)"

            OleDbCmd.CommandText = SafeSQL(TSQL)
            OleDbCmd.ExecuteNonQuery()

            ' 14999 To pick up the data stored on legacy cases
            If Not TagValueLst.Item("chkSpDOB") Is Nothing Then
                If TagValueLst.Item("chkSpDOB").ToString.ToUpper = "TRUE" Then
                    TSQL = "Insert into Client ("
                    TSQL &= " QuoteID,ClientId,FirstName, "
                    TSQL &= " LastName, DateOfBirth )"

                    TSQL &= " Values("
                    TSQL &= QuoteID.ToString & ","
                    TSQL &= "2" & ","
                    TSQL &= " """ & Me.SafeString(TagValueLst.Item("txtSpsFName")).ToString & ""","
                    TSQL &= " """ & Me.SafeString(TagValueLst.Item("txtSpsLName")).ToString & ""","
                    TSQL &= " """ & GetEmpireDate(TagValueLst.Item("txtSpAge_Date")) & """)"

                    OleDbCmd.CommandText = SafeSQL(TSQL)
                    OleDbCmd.ExecuteNonQuery()
                End If
            End If

        Finally
            OleDbCmd.Dispose()
            OleDbCmd = Nothing
            OleDbCnn.Dispose()
            OleDbCnn = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Inserts the single agent row with AgentID 1. Text fields go through SafeString, and the four
    ''' phone and fax numbers go through SafeString4Phone. An empty or missing field is stored as
    ''' one space, not as an empty string. Embedded double quotes are doubled, so they stay inside
    ''' the quoted SQL literal.
    ''' </summary>
    Private Sub WriteAgent(ByRef TagValueLst As SortedList)
        Dim OleDbCnn As OleDbConnection = New OleDbConnection(ConnectionString)
        Dim OleDbCmd As OleDbCommand
        Dim TSQL As String


        OleDbCmd = New OleDbCommand("", OleDbCnn)

        Try
            OleDbCnn.Open()
            OleDbCmd.CommandType = CommandType.Text

            TSQL = "Insert into Agent ("
            TSQL &= " AgentID, AgentFName, AgentLName,"
            TSQL &= " AgentMI, Qualification, Title, BusinessPhone,"
            TSQL &= " Extension, Email, Fax, CellNo, HomeNo,"
            TSQL &= " AgencyName, Address1, Address2, Address3,"
            TSQL &= " City, Province, PostalCode) "

            TSQL &= " Values(1,"
            TSQL &= " """ & Me.SafeString(TagValueLst.Item("AgentFName")).ToString & ""","
            TSQL &= " """ & Me.SafeString(TagValueLst.Item("AgentLName")).ToString & ""","
            TSQL &= " """ & Me.SafeString(TagValueLst.Item("AgentInitial")).ToString & ""","
            TSQL &= " """ & Me.SafeString(TagValueLst.Item("AgentQualification")).ToString & ""","
            TSQL &= " """ & Me.SafeString(TagValueLst.Item("AgentTitle")).ToString & ""","
            ' The parameter is String, so late binding converts the tag first. A masked entry such
            ' as "(123)456-7890" becomes "(123) 456-7890", and an untouched mask that reduces to
            ' "()-" is stored empty.
            TSQL &= " """ & Me.SafeString4Phone(TagValueLst.Item("AgentBusPhNo")).ToString & ""","
            TSQL &= " """ & Me.SafeString(TagValueLst.Item("AgentBusPhNoExt")).ToString & ""","
            TSQL &= " """ & Me.SafeString(TagValueLst.Item("AgentEmail")).ToString & ""","
            TSQL &= " """ & Me.SafeString4Phone(TagValueLst.Item("AgentFaxNo")).ToString & ""","
            TSQL &= " """ & Me.SafeString4Phone(TagValueLst.Item("AgentCellNo")).ToString & ""","
            TSQL &= " """ & Me.SafeString4Phone(TagValueLst.Item("AgentHomeNo")).ToString & ""","
            TSQL &= " """ & Me.SafeString(TagValueLst.Item("AgentAgencyName")).ToString & ""","
            TSQL &= " """ & Me.SafeString(TagValueLst.Item("AgentAddress1")).ToString & ""","
            TSQL &= " """ & Me.SafeString(TagValueLst.Item("AgentAddress2")).ToString & ""","
            TSQL &= " """ & Me.SafeString(TagValueLst.Item("AgentAddress3")).ToString & ""","
            TSQL &= " """ & Me.SafeString(TagValueLst.Item("AgentCity")).ToString & ""","
            TSQL &= " """ & Me.SafeString(TagValueLst.Item("AgentProvince")).ToString & ""","
            TSQL &= " """ & Me.SafeString(TagValueLst.Item("AgentPostalCode")).ToString & """)"

            OleDbCmd.CommandText = SafeSQL(TSQL)
            OleDbCmd.ExecuteNonQuery()

        Finally
            OleDbCmd.Dispose()
            OleDbCmd = Nothing
            OleDbCnn.Dispose()
            OleDbCnn = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Inserts the Client_Product link for client 1 with product 1 and, when cboPOPrd is not empty,
    ''' also with product 2. Both rows use the same age and birth date. Unlike WriteProduct, it does
    ''' not check cboAccPrd, so the product 1 row is written even when no product 1 was inserted.
    ''' </summary>
    Private Sub WriteClientProduct(ByRef TagValueLst As SortedList)
        Dim OleDbCnn As OleDbConnection = New OleDbConnection(ConnectionString)
        Dim OleDbCmd As OleDbCommand
        Dim TSQL As String

        OleDbCmd = New OleDbCommand("", OleDbCnn)
        Try
            OleDbCnn.Open()
            OleDbCmd.CommandType = CommandType.Text
            Dim ProductIDX As Integer = 1

            TSQL = "Insert into Client_Product ("
            TSQL &= " QuoteID, ProductID, ClientId, "
            TSQL &= " Age, DateOfBirth)"

            TSQL &= " Values("
            TSQL &= QuoteID.ToString & ","
            TSQL &= ProductIDX.ToString & ","
            TSQL &= ClientID.ToString & ","
            TSQL &= ConvertToInteger(TagValueLst.Item("txtClAge2")).ToString & ","
            ' FormatDate takes a Date, so the tag is converted by late binding. For example, 5
            ' March 1960 is stored as 19600305.
            TSQL &= FormatDate(TagValueLst.Item("txtClAge_Date")).ToString & ")"

            OleDbCmd.CommandText = SafeSQL(TSQL)
            OleDbCmd.ExecuteNonQuery()
            ' After this step ProductIDX is 2, the ID WriteProduct gives the payout product.
            ProductIDX += 1

            ' VB treats Nothing as equal to "", so a missing cboPOPrd tag skips the second row
            ' just as an empty one does.
            If TagValueLst.Item("cboPOPrd") <> "" Then
                TSQL = "Insert into Client_Product ("
                TSQL &= " QuoteID, ProductID, ClientId, "
                TSQL &= " Age, DateOfBirth)"

                TSQL &= " Values("
                TSQL &= QuoteID.ToString & ","
                TSQL &= ProductIDX.ToString & ","
                TSQL &= ClientID.ToString & ","
                TSQL &= ConvertToInteger(TagValueLst.Item("txtClAge2")).ToString & ","
                TSQL &= FormatDate(TagValueLst.Item("txtClAge_Date")).ToString & ")"

                OleDbCmd.CommandText = SafeSQL(TSQL)
                OleDbCmd.ExecuteNonQuery()
            End If


        Finally
            OleDbCmd.Dispose()
            OleDbCmd = Nothing
            OleDbCnn.Dispose()
            OleDbCnn = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Reached only when bIncludeSpouseProduct is True. It splits the value at dArr1(1, 4) between
    ''' a withdrawal amount (LWA) and a remaining face (EOP), then writes a deposit product and,
    ''' optionally, a payout product. The index needs an array of at least 2 rows and 5 columns; a
    ''' smaller one throws IndexOutOfRangeException.
    ''' </summary>
    Private Sub WriteProductGroupWithDeposit(ByRef TagValueLst As SortedList, ByVal dArr1(,) As Double)
        '' INVESTMENT STREAM DEPOSIT PRODUCT
        'include spouse product in the deposit period
        Dim OleDbCnn As OleDbConnection = New OleDbConnection(ConnectionString)
        Dim OleDbCmd As OleDbCommand
        Dim TSQL As String
        Dim EOP As Double
        Dim LWA As Double
        Dim MAXLWAA As Double

        OleDbCmd = New OleDbCommand("", OleDbCnn)
        Try
            OleDbCnn.Open()
            OleDbCmd.CommandType = CommandType.Text
            Dim ProductIDX As Integer = 1

            Dim R_Type As Boolean = CBool(TagValueLst.Item("rdoDollars"))
            EOP = dArr1(1, 4)

            ProductIDX = 1

            ' In dollar mode, LWA is the smaller of EOP and txtEmplrMax, and EOP keeps the rest.
            ' With EOP 100000 and a maximum of 5000, LWA is 5000 and EOP is 95000; with a maximum
            ' of 120000, LWA is 100000 and EOP is 0.
            If R_Type = True Then
                ' CDbl throws InvalidCastException on text that is not numeric.
                MAXLWAA = CDbl(TagValueLst.Item("txtEmplrMax"))
                If EOP - MAXLWAA >= 0 Then
                    LWA = MAXLWAA
                    EOP = EOP - MAXLWAA
                Else
                    LWA = EOP
                    EOP = 0
                End If
            Else
                ' In percent mode, LWA stores the percentage negated, and EOP is reduced by that
                ' share. With 100000 and "4", LWA is -4 and EOP is 96000; late binding does the
                ' string arithmetic.
                LWA = TagValueLst.Item("txtEmplrMaxPercent") * -1

                'RED=PB*(1-LWAR/100)

                EOP = EOP * (1 - (TagValueLst.Item("txtEmplrMaxPercent") / 100))

            End If
            '' DEPOSIT-PERIOD-PRODUCT
            TSQL = "Insert into Product ("
            TSQL &= " QuoteID,ProductID,ProductName, Face, "
            TSQL &= " ProdStbl1, Duration, DBIncreaseRate, IssueDate,"
            TSQL &= " reserved16, reserved17, CoverageNo, JointType) "

            TSQL &= " Values("
            TSQL &= QuoteID.ToString & ","
            TSQL &= ProductIDX.ToString & ","
            TSQL &= " """ & Me.SafeString(TagValueLst.Item("cboAccPrd")).ToString & ""","
            ' Double.ToString follows the current culture, so the generated SQL expects a period
            ' as the decimal separator.
            TSQL &= EOP.ToString & ","
            TSQL &= " """ & GetFrequency(CStr(TagValueLst.Item("cboSubDepFreq"))).ToString & ""","
            TSQL &= ConvertToInteger(TagValueLst.Item("txtSubDepEndAge")).ToString & ","
            TSQL &= ConvertToDouble(TagValueLst.Item("txtSubDepIndRt")).ToString & ","
            ' Values are matched to the column list by position: IssueDate receives the
            ' percentage, reserved16 the dollar flag and reserved17 LWA, so both lists must change
            ' together.
            TSQL &= ConvertToDouble(TagValueLst.Item("txtEmplrMaxPercent")).ToString & ","
            TSQL &= IIf(CBool(TagValueLst.Item("rdoDollars")), 1, 0).ToString & ","
            TSQL &= LWA.ToString & ","
            TSQL &= """1"", "
            TSQL &= IIf(TagValueLst.Item("cboLWAType") = "C_LWA_Single_Tier", 0, 1).ToString & ")"

            OleDbCmd.CommandText = SafeSQL(TSQL)
            OleDbCmd.ExecuteNonQuery()

            ' 14999 To pick the legacy cases
            If TagValueLst.Item("cboPOPrd") <> "" Then
                ' The payout product becomes ID 2, matching the second Client_Product row.
                ProductIDX += 1
                TSQL = "Insert into Product ("
                TSQL &= " QuoteID,ProductID,ProductName,Face, ProdStbl1,"
                TSQL &= " Duration, DBIncreaseRate, IssueDate, CoverageNo, JointType)"
                TSQL &= " Values("
                TSQL &= QuoteID.ToString & ","
                TSQL &= ProductIDX.ToString & ","
                TSQL &= " """ & Me.SafeString(TagValueLst.Item("cboPOPrd")).ToString & ""","
                ' GetFace gives -1 for C_MAP and the typed amount for C_Specify. Any other choice
                ' falls out of the Select with no Return, so the function returns the Double
                ' default 0.
                TSQL &= GetFace(CDbl(TagValueLst.Item("txtIncAmt")), CStr(TagValueLst.Item("cboInitInc"))).ToString & ","

                TSQL &= " """ & GetFrequency(CStr(TagValueLst.Item("cboPOFreq"))).ToString & ""","
                TSQL &= ConvertToInteger(TagValueLst.Item("txtEndFdAtAge")).ToString & ","
                TSQL &= ConvertToDouble(TagValueLst.Item("txtIncIndRt")).ToString & ","
                ' IssueDate receives the income start age as an integer.
                TSQL &= ConvertToInteger(TagValueLst.Item("txtIncAtAge")).ToString & ","
                TSQL &= """1"", "
                TSQL &= IIf(TagValueLst.Item("cboLWAType") = "C_LWA_Single_Tier", 0, 1).ToString & ")"

                OleDbCmd.CommandText = SafeSQL(TSQL)
                OleDbCmd.ExecuteNonQuery()
            End If

        Finally
            OleDbCmd.Dispose()
            OleDbCmd = Nothing
            OleDbCnn.Dispose()
            OleDbCnn = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Writes the accumulation product as ID 1 only when cboAccPrd is set, and the payout product
    ''' as ID 2 only when cboPOPrd is set. ProductIDX is incremented between them in every case, so
    ''' the payout product keeps ID 2 even when there is no product 1.
    ''' </summary>
    Private Sub WriteProduct(ByRef TagValueLst As SortedList)
        Dim OleDbCnn As OleDbConnection = New OleDbConnection(ConnectionString)
        Dim OleDbCmd As OleDbCommand
        Dim TSQL As String

        Dim ProductIDX As Integer = 1


        OleDbCmd = New OleDbCommand("", OleDbCnn)

        Try
            OleDbCnn.Open()
            OleDbCmd.CommandType = CommandType.Text

            '' INVESTMENT STREAM DEPOSIT PRODUCT

            If TagValueLst.Item("cboAccPrd") <> "" Then
                TSQL = "Insert into Product ("
                TSQL &= " QuoteID, ProductID, ProductName, "
                TSQL &= " Face, ProdStbl1, Duration,"
                TSQL &= " DBIncreaseRate,reserved16,"
                TSQL &= " CoverageNo, JointType)"

                TSQL &= " Values("
                TSQL &= QuoteID.ToString & ","
                TSQL &= ProductIDX.ToString & ","
                TSQL &= " """ & Me.SafeString(TagValueLst.Item("cboAccPrd")).ToString & ""","
                ' Face is the deposit amount; ConvertToDouble turns blank or non-numeric text into
                ' 0.
                TSQL &= ConvertToDouble(TagValueLst.Item("txtSubDepAmt")).ToString & ","
                TSQL &= " """ & GetFrequency(CStr(TagValueLst.Item("cboSubDepFreq"))).ToString & ""","
                TSQL &= ConvertToInteger(TagValueLst.Item("txtSubDepEndAge")).ToString & ","
                TSQL &= ConvertToDouble(TagValueLst.Item("txtSubDepIndRt")).ToString & ","
                ' reserved16 is 1 when rdoDollars is true; CBool throws on text other than a
                ' Boolean or a number.
                TSQL &= IIf(CBool(TagValueLst.Item("rdoDollars")), 1, 0).ToString & ","
                TSQL &= "1, "
                ' JointType is 0 only for C_LWA_Single_Tier; any other value, including a missing
                ' tag, gives 1.
                TSQL &= IIf(TagValueLst.Item("cboLWAType") = "C_LWA_Single_Tier", 0, 1).ToString & ")"

                OleDbCmd.CommandText = SafeSQL(TSQL)
                OleDbCmd.ExecuteNonQuery()
            End If

            ProductIDX += 1

            '' Lifetime Amount Product
            If TagValueLst.Item("cboPOPrd") <> "" Then
                TSQL = "Insert into Product ("
                TSQL &= " QuoteID, ProductID, ProductName, "
                TSQL &= " Face, ProdStbl1, Duration,"
                TSQL &= " DBIncreaseRate, IssueDate, CoverageNo, JointType)"

                TSQL &= " Values("
                TSQL &= QuoteID.ToString & ","
                TSQL &= ProductIDX.ToString & ","
                TSQL &= " """ & Me.SafeString(TagValueLst.Item("cboPOPrd")).ToString & ""","

                ' ToString throws if cboInitInc is missing. Three of the choices write the fixed
                ' Face values -5, -2 and -3; any other choice writes the typed amount from
                ' txtIncAmt.
                Select Case TagValueLst.Item("cboInitInc").ToString
                    Case "C_WM_LifeTimeAmt"
                        TSQL &= "-5,"
                    Case "C_Maximum"
                        TSQL &= "-2,"
                    Case "C_MAP"
                        TSQL &= "-3,"
                    Case Else
                        TSQL &= ConvertToDouble(TagValueLst.Item("txtIncAmt")).ToString & ","
                End Select

                TSQL &= " """ & GetFrequency(CStr(TagValueLst.Item("cboPOFreq"))).ToString & ""","
                ' Duration is written as the fixed value 100 for the payout product.
                TSQL &= "100,"
                TSQL &= ConvertToDouble(TagValueLst.Item("txtIncIndRt")).ToString & ","
                ' The IssueDate column receives the income start age here too.
                TSQL &= ConvertToInteger(TagValueLst.Item("txtIncAtAge")).ToString & ","
                TSQL &= "1, "
                TSQL &= IIf(TagValueLst.Item("cboLWAType") = "C_LWA_Single_Tier", 0, 1).ToString & ")"

                OleDbCmd.CommandText = SafeSQL(TSQL)
                OleDbCmd.ExecuteNonQuery()
            End If

        Finally
            OleDbCmd.Dispose()
            OleDbCmd = Nothing
            OleDbCnn.Dispose()
            OleDbCnn = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' The UPDATE has no WHERE clause, so every ProductType row gets the same CSRPATH: TempFolder
    ''' plus a backslash, bound as a parameter.
    ''' </summary>
    Private Sub WriteProductType()
        Dim OleDbCnn As OleDbConnection = New OleDbConnection(ConnectionString)
        Dim OleDbCmd As OleDbCommand
        Dim TSQL As String

        OleDbCmd = New OleDbCommand("", OleDbCnn)

        Try
            OleDbCnn.Open()
            OleDbCmd.CommandType = CommandType.Text
            TSQL = "Update ProductType Set CSRPATH=?"
            OleDbCmd.Parameters.AddWithValue("CSRPATH", TempFolder & "\")
            OleDbCmd.CommandText = SafeSQL(TSQL)
            OleDbCmd.ExecuteNonQuery()

        Finally
            OleDbCmd.Dispose()
            OleDbCmd = Nothing
            OleDbCnn.Dispose()
            OleDbCnn = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Writes one lookup row for the quote: AddPrem from txtCurrSav, DurYear fixed at 1, and Tax
    ''' from txtClMTR. Blank or non-numeric values become 0.
    ''' </summary>
    Private Sub WritePolicyLookUp(ByRef TagValueLst As SortedList)
        Dim OleDbCnn As OleDbConnection = New OleDbConnection(ConnectionString)
        Dim OleDbCmd As OleDbCommand
        Dim TSQL As String

        OleDbCmd = New OleDbCommand("", OleDbCnn)

        Try
            OleDbCnn.Open()

            OleDbCmd.CommandType = CommandType.Text

            TSQL = "Insert into PolicyLookup ("
            TSQL &= " QuoteID, AddPrem, DurYear,Tax) "

            TSQL &= " Values("
            TSQL &= QuoteID.ToString & ","
            TSQL &= ConvertToDouble(TagValueLst.Item("txtCurrSav")).ToString & ","
            TSQL &= "1,"
            TSQL &= ConvertToDouble(TagValueLst.Item("txtClMTR")).ToString & ")"

            OleDbCmd.CommandText = SafeSQL(TSQL)
            OleDbCmd.ExecuteNonQuery()

        Finally
            OleDbCmd.Dispose()
            OleDbCmd = Nothing
            OleDbCnn.Dispose()
            OleDbCnn = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Returns its argument unchanged, so the executed text is exactly what the caller built;
    ''' quoting of values depends on SafeString and SafeString4Phone.
    ''' </summary>
    Private Function SafeSQL(ByVal S As String) As String
        Return S
    End Function

    ''' <summary>
    ''' Returns -1 for C_MAP and dFace for C_Specify; any other sType reaches End Function and
    ''' returns 0.
    ''' </summary>
    Private Function GetFace(ByVal dFace As Double, ByVal sType As String) As Double

        Select Case sType
            Case "C_MAP"
                Return -1
            Case "C_Specify"
                Return dFace
        End Select
    End Function

    Private Function GetScenarioType(ByVal accuPayoutType As Boolean) As Integer

        If accuPayoutType = True Then
            Return 3
        Else
            Return 2
        End If
    End Function

    ''' <summary>
    ''' Packs a date into an integer in yyyymmdd form. Month and day are padded to two digits but
    ''' the year is not: 5 March 1960 gives "1960"+"03"+"05" = 19600305, while the default Date
    ''' (year 1) gives "1"+"01"+"01" = 10101.
    ''' </summary>
    Private Function FormatDate(ByVal tDate As Date) As Integer
        Dim sDay As String
        Dim sMon As String
        Dim sYear As String
        Dim S As String
        Dim I As Integer

        Dim strReturn As String

        sYear = tDate.Year
        sMon = tDate.Month.ToString
        ' Concatenating the number 0 with the text yields "0" plus the digit, e.g. "03".
        If sMon.Length = 1 Then sMon = 0 & sMon

        sDay = tDate.Day.ToString
        If sDay.Length = 1 Then sDay = 0 & sDay

        S = sYear & sMon & sDay

        I = Convert.ToInt32(S)

        Return I

    End Function
    '/*********************************************************************************************
    '*  Name:	    GetFrequency
    '*********************************************************************************************/
    Private Function GetFrequency(ByVal sfreq As String) As Integer

        ' Maps the frequency choice to a count per year: Monthly 12, Annually 1, Quarterly 4 and
        ' Semi-Annually 2. The leading zeros are only part of the decimal literals. An unmatched
        ' value returns 0. Callers put the result in quotes, so it is stored as text.
        Select Case sfreq
            Case "C_Monthly"
                Return 0012
            Case "C_Annually"
                Return 0001
            Case "C_Quarterly"
                Return 0004
            Case "C_Semi-Annually"
                Return 0002
        End Select

    End Function

    '/*********************************************************************************************
    '*  Name:	    GetAnnualizingFactor
    '**********************************************************************************************
    '*  Calculating number of payments remaining for the acquired year
    '*********************************************************************************************/
    Private Function GetAnnualizingFactor(ByVal sfreq As String) As Integer
        Dim sTemp As String
        Dim iFrequency, iPayments, iRemainingMonths As Integer

        Select Case sfreq
            Case "C_Monthly"
                iFrequency = 0001
            Case "C_Annually"
                iFrequency = 0012
            Case "C_Quarterly"
                iFrequency = 0003
            Case "C_Semi-Annually"
                iFrequency = 0006
        End Select

        iRemainingMonths = 12 - Month(Today()) + 1
        iPayments = Math.Ceiling(iRemainingMonths / iFrequency)
        Return (iPayments)

    End Function

    '/*********************************************************************************************
    '*  Name:	    GetTargetType
    '*********************************************************************************************/
    Private Function GetTargetType(ByVal sTargetType As String) As Integer

        Select Case sTargetType
            Case "C_TargetIncome"
                Return 00
            Case "C_DepositStream"
                Return 01
            Case "C_SavingsGoal"
                Return 02
        End Select

    End Function

    '/*********************************************************************************************
    '*  Name:	    SafeString4Phone
    '*********************************************************************************************/
    Private Function SafeString4Phone(ByVal sValue As String) As String

        ' The result starts as one space, which is what Nothing or empty input returns. Only the
        ' "()-" case below yields a truly empty string.
        SafeString4Phone = " "

		If sValue Is Nothing Then Exit Function
		If IsDBNull(sValue) Then Exit Function
		If sValue = "" Then Exit Function

		SafeString4Phone = sValue

		' Underscores are removed before the "()-" test, so the test sees the mask characters
		' without their placeholders.
		SafeString4Phone = SafeString4Phone.Replace("_", "")			'clears the mask placeholders from the maskedText
        ' Each embedded double quote is doubled so that the value can sit inside the double-quoted
        ' literals built by WriteAgent.
        SafeString4Phone = SafeString4Phone.Replace(Chr(34), Chr(34) & Chr(34))

        'DeptsFuture-1002 If Nothing at all is entered in any of the 3 fields then send a NULL string
        If SafeString4Phone = "()-" Then SafeString4Phone = ""

        'DeptsFuture-1002 Inserting a space after ) so that the area code pattern is similar to that of fax and cell
		SafeString4Phone = SafeString4Phone.Replace(")", ") ")

    End Function
    '/*********************************************************************************************
    '*  Name:	    SafeString
    '*********************************************************************************************/
    Private Function SafeString(ByVal sValue As Object) As String

        ' Returns one space for Nothing, DBNull or empty input; otherwise returns the text with
        ' each double quote doubled, e.g. A"B becomes A""B.
        SafeString = " "

        If sValue Is Nothing Then Exit Function
        If IsDBNull(sValue) Then Exit Function
        If sValue = "" Then Exit Function

        SafeString = CStr(sValue)

        SafeString = SafeString.Replace(Chr(34), Chr(34) & Chr(34))

    End Function

    '/*********************************************************************************************
    '*  Name:	    ConvertToInteger
    '*********************************************************************************************/
    Private Function ConvertToInteger(ByVal sValue As Object) As Integer

        ' Text goes through SafeString, so empty text becomes a space, trims to "", fails
        ' IsNumeric and gives 0. Only whole-number text converts: "12.6" passes IsNumeric, but
        ' Convert.ToInt32 throws FormatException on it. Non-string values go through CInt, which
        ' turns Nothing into 0 and rounds Doubles.
        Dim sTemp As String
        If TypeOf sValue Is String Then
            sTemp = Me.SafeString(sValue)
            sTemp = sTemp.Trim
            If IsNumeric(sTemp) = True Then
                ConvertToInteger = Convert.ToInt32(sTemp)
            Else
                ConvertToInteger = 0
            End If
        Else
            ConvertToInteger = CInt(sValue)
        End If

    End Function

    '/*********************************************************************************************
    '*  Name:	    ConvertToDouble
    '*********************************************************************************************/
    Private Function ConvertToDouble(ByVal sValue As Object) As Double
        ' Same path as ConvertToInteger but for Double: text that is blank or not numeric gives 0,
        ' and Nothing gives 0 through CDbl. Parsing follows the current culture.
        Dim sTemp As String
        If TypeOf sValue Is String Then
            sTemp = Me.SafeString(sValue)
            sTemp = sTemp.Trim
            If IsNumeric(sTemp) = True Then
                ConvertToDouble = Convert.ToDouble(sTemp)
            Else
                ConvertToDouble = 0
            End If
        Else
            ConvertToDouble = CDbl(sValue)
        End If

    End Function

    ''' <summary>
    ''' Returns the abbreviated month name for 1 to 12: English when sLanguage is "ENGLISH" in any
    ''' case, and French for any other language. A number outside 1 to 12 gives an empty string.
    ''' </summary>
    Private Function GetMMM(ByVal m As Integer) As String
        Dim sMMM As String = String.Empty

        'Current Language
        '   Each report will have a the following tbl:  Misc
        '       Key (text)
        '       Value (text)
        'eng = E
        'fre = F    etal.

        If sLanguage.ToUpper = "ENGLISH" Then
            Select Case m
                Case 1
                    sMMM = "Jan."
                Case 2
                    sMMM = "Feb."
                Case 3
                    sMMM = "Mar."
                Case 4
                    sMMM = "Apr."
                Case 5
                    sMMM = "May"
                Case 6
                    sMMM = "Jun."
                Case 7
                    sMMM = "Jul."
                Case 8
                    sMMM = "Aug."
                Case 9
                    sMMM = "Sep."
                Case 10
                    sMMM = "Oct."
                Case 11
                    sMMM = "Nov."
                Case 12
                    sMMM = "Dec."
            End Select
        Else
            Select Case m
                Case 1
                    sMMM = "janv."
                Case 2
                    sMMM = "févr."
                Case 3
                    sMMM = "mars"
                Case 4
                    sMMM = "avr."
                Case 5
                    sMMM = "mai"
                Case 6
                    sMMM = "juin"
                Case 7
                    sMMM = "juil."
                Case 8
                    sMMM = "août"
                Case 9
                    sMMM = "sept."
                Case 10
                    sMMM = "oct."
                Case 11
                    sMMM = "nov."
                Case 12
                    sMMM = "déc."
            End Select
        End If

        Return sMMM
    End Function

    '/*********************************************************************************************
    '*  Name:	    GetEmpireDate
    '**********************************************************************************************
    '*  SYNOPSIS:   Format the date in "MMM DD, yyyy"
    '*********************************************************************************************/
    Private Function GetEmpireDate(ByVal dDate As Date) As String
        Dim sDay As String
        Dim sMon As String
        Dim sYear As String
        Dim S As String

        sYear = Year(dDate).ToString
        sDay = Day(dDate).ToString
        sMon = GetMMM(Month(dDate))

        ' The late-bound comparison treats "1" as the number 1.
        If sYear = 1 Then
            Return ""
        End If

        If sLanguage.ToUpper = "ENGLISH" Then
            Return sMon & " " & sDay & ", " & sYear
        Else
            Return sDay & " " & sMon & " " & sYear
        End If
    End Function


    '/* * * * * * * * * *
    '* 
    '*  SYNOPSIS:   Format the date in "MMM dd"
    '*
    '* * * * * * * * * * */

    Private Function GetMonDD(ByVal dDate As Date) As String
        Dim sDay As String
        Dim sMon As String
        Dim sYear As String
        Dim S As String

        sYear = Year(dDate).ToString
        sDay = Day(dDate).ToString
        sMon = GetMMM(Month(dDate))

        If sYear = 1 Then
            Return ""
        End If

        If sLanguage.ToUpper = "ENGLISH" Then
            Return sMon & " " & sDay
        Else
            Return sDay & " " & sMon
        End If
    End Function

    ''' <summary>
    ''' Stores the language in the Misc row whose Key is ReptLan, with Nothing stored as an empty
    ''' string. It does not change sLanguage, which only WriteToMapleRB sets.
    ''' </summary>
    Friend Sub SetReportLanguage(ByVal language As String)
        Dim OleDbCnn As OleDbConnection = New OleDbConnection(ConnectionString)
        Dim OleDbCmd As OleDbCommand
        Dim TSQL As String

        OleDbCmd = New OleDbCommand("", OleDbCnn)

        Try
            OleDbCnn.Open()

            OleDbCmd.CommandType = CommandType.Text

            TSQL = "UPDATE Misc SET [Value]=?"
            TSQL &= " WHERE Key=""ReptLan"""
            OleDbCmd.Parameters.AddWithValue("Value", If(language, ""))

            ' The inner Catch discards any error from the UPDATE, but a failure to open the
            ' connection still propagates, because Open sits outside it.
            Try
                OleDbCmd.CommandText = SafeSQL(TSQL)
                OleDbCmd.ExecuteNonQuery()
            Catch ex As Exception

            End Try

        Finally
            OleDbCmd.Dispose()
            OleDbCmd = Nothing
            OleDbCnn.Dispose()
            OleDbCnn = Nothing
        End Try

    End Sub


End Class
