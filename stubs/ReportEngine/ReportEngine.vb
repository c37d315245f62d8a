' Stand-in for the COM report engine whose ProgID is config key iiREPORT_ENGINE ("iiReport.ReportEngine", data/gz/config.cso.xml), a
' renderer that can't be had. Callers create it late-bound: 008 ReportCaller (DoRep, CreatePDF, CreatePDFWeb) and the
' forms (ShutdownServer). Only the members they call are here. Instead of the report layouts it writes a small PDF
' listing what it was handed: the client, agent, policy and products of the report database named by the connection
' string (DBQ=..., the SQLite file the Jet stand-in wrote) and the yearly values of the result arrays (rows with a
' duration in column 1: column 2 year, 3 age, 4 deposits, 5 withdrawals, 6 fund value; one fund value column per
' array). CreatePDF's PrintTheReport writes <PDF folder>\<user id>.pdf, WebCreateReport <folder>\<number>.pdf,
' DoRep's DisplayWindow <PDF folder>\<user id, or Report>.pdf. ServerHandle is 0: there is no window.
Imports System.Globalization
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
Imports Mono.Data.Sqlite

<ComVisible(True), ProgId("iiReport.ReportEngine"), ClassInterface(ClassInterfaceType.AutoDispatch)>
Public Class ReportEngine

    Private pdfFolder As String = ""
    Private userId As String = "Report"
    Private language As String = ""
    Private connect As String = ""
    Private ReadOnly arrays As New SortedList
    Private lines As New List(Of String)

    Public Sub SetMiscellaneous(ByVal sPDFFolder As String, ByVal csrPath As String, ByVal rbFolder As String, ByVal flag As String, ByVal code As String)
        pdfFolder = sPDFFolder
    End Sub

    Public Function Init(ByVal reportLanguage As String, ByVal guiLanguage As String, ByVal csrPath As String, ByVal a4 As String, ByVal a5 As String,
                         ByVal a6 As String, ByVal connectionString As String, ByVal a8 As String, ByVal dbPassword As String, ByVal iniFile As String) As Short
        language = reportLanguage
        connect = connectionString
        Return 1
    End Function

    Public Sub SetArrayData(ByVal arr As Object, ByVal index As Integer)
        arrays(index) = arr
    End Sub

    Public Sub WebSetUserId(ByVal id As String)
        userId = id
    End Sub

    Public Sub GenerateReport()
        Dim fr As Boolean = language.ToUpper.StartsWith("F")
        lines = New List(Of String)
        lines.Add(If(fr, "Illustration de placement", "Investment illustration"))
        lines.Add("")
        Dim dbFile As String = GetDbFile()
        If File.Exists(dbFile) Then
            Using cn As New SqliteConnection("Data Source=" & dbFile)
                cn.Open()
                AddRows(cn, "select * from Client order by ClientId", If(fr, "Client", "Client"), "FirstName", "LastName", "Age", "DateOfBirth")
                AddRows(cn, "select * from Agent", If(fr, "Conseiller", "Advisor"), "AgentFName", "AgentLName", "AgencyName", "BusinessPhone", "Email")
                AddRows(cn, "select * from Policy", If(fr, "Police", "Policy"), "CaseName", "Province", "PolicyIssueDate", "DepositStartDate", "PayoutStartDate")
                AddRows(cn, "select * from Product order by ProductID", If(fr, "Produit", "Product"), "ProductName", "Face", "Duration")
            End Using
        End If
        lines.Add("")
        Dim head As New StringBuilder
        head.Append(If(fr, "Annee   Age     Depots    Retraits", "Year    Age   Deposits Withdrawals"))
        For Each k As Object In arrays.Keys
            head.Append(String.Format(CultureInfo.InvariantCulture, "{0,14}", If(fr, "Valeur ", "Fund value ") & k.ToString))
        Next
        lines.Add(head.ToString)
        Dim first As Double(,) = If(arrays.Count > 0, TryCast(arrays.GetByIndex(0), Double(,)), Nothing)
        If first Is Nothing Then Return
        For r As Integer = 1 To first.GetUpperBound(0)
            If first.GetUpperBound(1) < 6 OrElse first(r, 1) = 0 Then Continue For
            Dim row As New StringBuilder(String.Format(CultureInfo.InvariantCulture, "{0,4:0} {1,6:0} {2,10:N0} {3,11:N0}", first(r, 2), first(r, 3), first(r, 4), first(r, 5)))
            For Each a As Object In arrays.Values
                Dim d As Double(,) = TryCast(a, Double(,))
                If d IsNot Nothing AndAlso r <= d.GetUpperBound(0) AndAlso d.GetUpperBound(1) >= 6 Then row.Append(String.Format(CultureInfo.InvariantCulture, "{0,14:N0}", d(r, 6)))
            Next
            lines.Add(row.ToString)
        Next
    End Sub

    Public Function ServerHandle() As Integer
        Return 0
    End Function

    Public Sub DisplayWindow(ByVal show As Boolean)
        If show Then WritePdf(pdfFolder & "\" & userId & ".pdf")
    End Sub

    Public Sub PrintTheReport()
        WritePdf(pdfFolder & "\" & userId & ".pdf")
    End Sub

    Public Function WebCreateReport(ByVal fileNumber As String, ByVal outputFolder As String, ByVal a3 As String, ByVal a4 As String, ByVal a5 As String,
                                    ByVal a6 As String, ByVal reportLanguage As String, ByVal guiLanguage As String, ByVal csrPath As String, ByVal a10 As String,
                                    ByVal a11 As String, ByVal a12 As String, ByVal connectionString As String, ByVal a14 As String, ByVal dbPassword As String,
                                    ByVal iniFile As String, ByVal arr As Object, ByVal index As Integer) As Integer
        Init(reportLanguage, guiLanguage, csrPath, a4, a5, a6, connectionString, a14, dbPassword, iniFile)
        SetArrayData(arr, index)
        GenerateReport()
        WritePdf(outputFolder & "\" & fileNumber & ".pdf")
        Return 0
    End Function

    Public Sub ShutdownServer()
        arrays.Clear()
    End Sub

    ' The DBQ= file of the ODBC connection string; the native SQLite library takes "/" only.
    Private Function GetDbFile() As String
        For Each part As String In connect.Split(";"c)
            If part.Trim.ToUpper.StartsWith("DBQ=") Then Return part.Trim.Substring(4).Replace("\", "/")
        Next
        Return ""
    End Function

    ' One line per row: the caption, then the named columns that the table has.
    Private Sub AddRows(ByVal cn As SqliteConnection, ByVal sql As String, ByVal caption As String, ByVal ParamArray columns() As String)
        Using cmd As New SqliteCommand(sql, cn), rd As SqliteDataReader = cmd.ExecuteReader()
            While rd.Read()
                Dim text As New StringBuilder(caption & ":")
                For Each c As String In columns
                    For i As Integer = 0 To rd.FieldCount - 1
                        Dim v As String = If(rd.IsDBNull(i), "", Convert.ToString(rd.GetValue(i), CultureInfo.InvariantCulture).Trim)
                        If String.Equals(rd.GetName(i), c, StringComparison.OrdinalIgnoreCase) AndAlso v <> "" Then text.Append(" " & v)
                    Next
                Next
                lines.Add(text.ToString)
            End While
        End Using
    End Sub

    ' A PDF of Courier text pages, 60 lines a page.
    Private Sub WritePdf(ByVal fileName As String)
        Dim latin As Encoding = Encoding.GetEncoding("iso-8859-1")
        Dim pages As New List(Of String)
        For p As Integer = 0 To Math.Max(0, (lines.Count - 1) \ 60)
            Dim s As New StringBuilder("BT /F1 9 Tf 11 TL 40 760 Td" & vbLf)
            For i As Integer = p * 60 To Math.Min(lines.Count, p * 60 + 60) - 1
                s.Append("(" & lines(i).Replace("\", "\\").Replace("(", "\(").Replace(")", "\)") & ") '" & vbLf)
            Next
            pages.Add(s.Append("ET").ToString)
        Next
        Dim objs As New List(Of String)
        Dim kids As New StringBuilder
        For p As Integer = 0 To pages.Count - 1
            kids.Append(String.Format("{0} 0 R ", 4 + 2 * p))
        Next
        objs.Add("<< /Type /Catalog /Pages 2 0 R >>")
        objs.Add("<< /Type /Pages /Kids [" & kids.ToString & "] /Count " & pages.Count & " >>")
        objs.Add("<< /Type /Font /Subtype /Type1 /BaseFont /Courier /Encoding /WinAnsiEncoding >>")
        For p As Integer = 0 To pages.Count - 1
            objs.Add(String.Format("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 612 792] /Resources << /Font << /F1 3 0 R >> >> /Contents {0} 0 R >>", 5 + 2 * p))
            objs.Add("<< /Length " & latin.GetByteCount(pages(p)) & " >>" & vbLf & "stream" & vbLf & pages(p) & vbLf & "endstream")
        Next
        Using ms As New MemoryStream
            Dim offsets As New List(Of Long)
            Dim put = Sub(t As String)
                          Dim b() As Byte = latin.GetBytes(t)
                          ms.Write(b, 0, b.Length)
                      End Sub
            put("%PDF-1.4" & vbLf)
            For i As Integer = 0 To objs.Count - 1
                offsets.Add(ms.Position)
                put((i + 1) & " 0 obj" & vbLf & objs(i) & vbLf & "endobj" & vbLf)
            Next
            Dim xref As Long = ms.Position
            put("xref" & vbLf & "0 " & (objs.Count + 1) & vbLf & "0000000000 65535 f " & vbLf)
            For Each o As Long In offsets
                put(o.ToString("0000000000") & " 00000 n " & vbLf)
            Next
            put("trailer" & vbLf & "<< /Size " & (objs.Count + 1) & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
            File.WriteAllBytes(fileName, ms.ToArray())
        End Using
    End Sub

End Class
