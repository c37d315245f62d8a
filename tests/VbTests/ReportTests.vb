Imports System.IO
Imports Mono.Data.Sqlite
Imports Xunit

' 008 ReportCaller: the report file filled by ReportBridgeII, the PDF from the report engine stand-in, the report language.
Public Class ReportTests

    ' A copy of the shipped report file (config RBName) in a folder of its own.
    Private Shared Function ReportFolder() As String
        ' A fresh GUID-named folder per test keeps each test's copy of the report file apart, so
        ' one test's writes never show up in another's queries.
        Dim dir As String = Path.Combine(Path.GetTempPath(), "rep" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Reports", "MapleRB.mdb"), Path.Combine(dir, "MapleRB.mdb"))
        Return dir
    End Function

    ' Rows as "a|b|c", joined by ";".
    Private Shared Function Query(ByVal dir As String, ByVal sql As String) As String
        Dim rows As New List(Of String)
        ' The copied report file is opened through the SQLite provider, whatever its extension
        ' says.
        Using cn As New SqliteConnection("Data Source=" & Path.Combine(dir, "MapleRB.mdb"))
            cn.Open()
            Using cmd As New SqliteCommand(sql, cn), rd As SqliteDataReader = cmd.ExecuteReader()
                While rd.Read()
                    Dim v(rd.FieldCount - 1) As String
                    For i As Integer = 0 To rd.FieldCount - 1
                        ' Converting with the invariant culture keeps numbers and dates in the
                        ' expected strings the same on any machine culture.
                        v(i) = Convert.ToString(rd.GetValue(i), Globalization.CultureInfo.InvariantCulture)
                    Next
                    rows.Add(String.Join("|", v))
                End While
            End Using
        End Using
        ' A query with no rows yields an empty string, so a missing table row fails the equality
        ' assertions visibly.
        Return String.Join(";", rows)
    End Function

    ' The report list as 004's CreateReportList builds it: the form's control list and the agent's keys.
    Private Shared Function CaseList() As SortedList
        ' SortedList.Add throws on a duplicate key, so each control name may appear only once
        ' here.
        Dim l As New SortedList()
        l.Add("txtClFName", "Ann") : l.Add("txtClLName", "Lee") : l.Add("txtClAge2", "55")
        l.Add("txtClAge_Date", New Date(1970, 6, 15)) : l.Add("chkSpDOB", "False") : l.Add("cboClProv", "C_Ontario")
        l.Add("rdoAccumPayout", "True") : l.Add("dpIPDDpstStartDate", New Date(2025, 1, 15))
        l.Add("dpDepositStartDate", New Date(2025, 1, 15)) : l.Add("dpIncomeStartDate", New Date(2035, 1, 15))
        l.Add("cboAccPrd", "C_RRSP") : l.Add("txtSubDepAmt", "1000") : l.Add("cboSubDepFreq", "C_Monthly")
        l.Add("txtSubDepEndAge", "64") : l.Add("txtSubDepIndRt", "0") : l.Add("rdoDollars", "True")
        l.Add("cboLWAType", "C_LWA_Single_Tier") : l.Add("cboPOPrd", "C_RRIF") : l.Add("cboInitInc", "C_Specify")
        l.Add("txtIncAmt", "5000") : l.Add("cboPOFreq", "C_Monthly") : l.Add("txtIncIndRt", "2") : l.Add("txtIncAtAge", "65")
        l.Add("txtCurrSav", "100000") : l.Add("txtClMTR", "30")
        l.Add("AgentFName", "Bob") : l.Add("AgentLName", "Young") : l.Add("AgentEmail", "bob@example.com")
        Return l
    End Function

    <Fact>
    Public Sub CreatePDFFillsTheReportFileAndWritesThePdf()
        Dim dir As String = ReportFolder()
        ' One results table per scenario, each 111 by 24 (indices 0 to 110 and 0 to 23), with only
        ' rows 1 to 3 filled below.
        Dim results(2)(,) As Double
        For s As Integer = 0 To 2
            results(s) = New Double(110, 23) {}
            For y As Integer = 1 To 3
                results(s)(y, 1) = y : results(s)(y, 2) = 2024 + y : results(s)(y, 3) = 54 + y
                ' Column 6 is 100000 + 1000·y·(s+1); scenario 0, year 3 gives 103000, as does
                ' scenario 2, year 1, which the PDF check for "103,000" relies on.
                results(s)(y, 4) = If(y = 1, 100000, 12000) : results(s)(y, 6) = 100000 + 1000 * y * (s + 1)
            Next
        Next

        Dim wnd As Integer = 0
        Dim rc As New MiteTix.Reports.ReportCaller()
        ' The final assertions expect the PDF in dir as 7.pdf, the name given by the last
        ' argument, and GUIVersion to hold the "1.0" passed here.
        rc.CreatePDF(wnd, CaseList(), results(0), results(1), results(2), dir, "MapleRB.mdb", dir, dir, "English", "1.0", "iiReport.ReportEngine", "7")

        ' The Client table keeps the birth date from the case list, 1970-06-15, as text "Jun. 15,
        ' 1970", while Client_Product below stores it as 19700615.
        Assert.Equal("1|1|Ann|Lee|55|Jun. 15, 1970", Query(dir, "select QuoteID, ClientId, FirstName, LastName, Age, DateOfBirth from Client"))
        Assert.Equal("1|Bob|Young|bob@example.com", Query(dir, "select AgentID, AgentFName, AgentLName, Email from Agent"))
        Assert.Equal("C_Ontario|3|Jan. 15, 2025|Jan. 15|Jan. 15, 2035|1.0", Query(dir, "select Province, SolveTypeScenario1, PolicyIssueDate, PolicyAnniversaryDate, PayoutStartDate, GUIVersion from Policy"))
        ' Product 1 carries the RRSP deposit of 1000 with monthly frequency as 12 and end age 64
        ' as Duration; product 2 carries the RRIF income of 5000, also 12.
        Assert.Equal("1|C_RRSP|1000|12|64;2|C_RRIF|5000|12|100", Query(dir, "select ProductID, ProductName, Face, ProdStbl1, Duration from Product order by ProductID"))
        Assert.Equal("1|1|55|19700615;2|1|55|19700615", Query(dir, "select ProductID, ClientId, Age, DateOfBirth from Client_Product order by ProductID"))
        ' ISO-8859-1 maps every byte to one character, so the binary PDF reads without decoding
        ' errors and its plain-text runs can be searched.
        Dim pdf As String = File.ReadAllText(Path.Combine(dir, "7.pdf"), Text.Encoding.GetEncoding("iso-8859-1"))
        Assert.StartsWith("%PDF-", pdf)
        Assert.Contains("Ann Lee", pdf)
        Assert.Contains("Bob Young", pdf)
        Assert.Contains("103,000", pdf)
    End Sub

    <Fact>
    Public Sub SetRepLanguageChangesTheReportLanguage()
        Dim dir As String = ReportFolder()
        ' Call lets a method be invoked on a newly constructed object as a standalone statement.
        Call New MiteTix.Reports.ReportCaller().SetRepLanguage(dir, "MapleRB.mdb", "French")
        ' The language is stored as the Value of the Misc row keyed ReptLan.
        Assert.Equal("French", Query(dir, "select Value from Misc where Key = 'ReptLan'"))
    End Sub

End Class
