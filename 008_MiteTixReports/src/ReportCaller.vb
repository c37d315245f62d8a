' Prepares report data and drives a late-bound report engine, created from the ProgID string in
' iiReport_Engine, to show, print or web-generate reports. Each public path first writes the combo
' list and first array into an Access database through ReportBridgeII, drops the bridge and forces
' garbage collection, then opens the engine on that same database. DoRep and CreatePDF share a
' window handle passed ByRef: a positive handle gets a message and is reset to zero before a new
' engine starts. The engine calls follow a fixed order: SetMiscellaneous, Init, three SetArrayData
' calls, GenerateReport, then display or print.
Imports System.io 'used to read a text file.

Public Class ReportCaller
    ''' <summary>
    ''' Message id sent to an earlier report window before a new report engine is started.
    ''' </summary>
    Const MSG_FOR_RPT As Integer = 1104
    ''' <summary>
    ''' DoRep keeps the engine here after it returns, so the displayed report stays referenced;
    ''' CreatePDFWeb uses a local of the same name instead.
    ''' </summary>
    Public objRep As Object
    ''' <summary>
    ''' Used instead of a plain send so an unresponsive report window delays the caller by at most
    ''' uTimeout milliseconds.
    ''' </summary>
    Declare Function SendMessageTimeout Lib "user32" (ByVal hwnd As Integer, ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer, ByVal fuFlags As Integer, ByVal uTimeout As Integer, ByVal lpdwResult As Integer) As Long

    ''' <summary>
    ''' Exceptions from the engine are only written to debug output, so the caller sees no failure
    ''' and m_wndRep stays 0.
    ''' </summary>
    Public Sub DoRep(ByRef m_wndRep As Integer, ByVal ComboLst As System.Collections.SortedList, ByVal dArr1(,) As Double, ByVal dArr2(,) As Double, ByVal dArr3(,) As Double, ByVal strCSRPath As String, ByVal RBName As String, ByVal RBFolder As String, ByVal sPDFFolder As String, ByVal sLang As String, ByVal versionNumber As String, ByVal iiReport_Engine As String)

        Dim reportBridgeII As ReportBridgeII
        Dim shtType As Short
        Dim lPtr As Long

        reportBridgeII = New ReportBridgeII(RBFolder, RBName)
        reportBridgeII.TempFolder = strCSRPath
        reportBridgeII.WriteToMapleRB(ComboLst, dArr1, versionNumber, sLang, RBName)

        ' Waiting for finalizers lets anything the bridge frees only on finalization be released
        ' before the engine opens the same database.
        reportBridgeII = Nothing
        GC.Collect()
        GC.WaitForPendingFinalizers()

        ''kill the last instance
        If m_wndRep > 0 Then
            ' Resetting to 0 right away means a failed engine creation below leaves no stale
            ' handle.
            SendMessageTimeout(m_wndRep, MSG_FOR_RPT, 0, 0, 0, 100, lPtr)
            m_wndRep = 0
        End If

        Try

            objRep = CreateObject(iiReport_Engine)

            'can send error.messages to report.dll
            objRep.SetMiscellaneous(sPDFFolder, strCSRPath, RBFolder, "0", "10050")

            ' The connection string points the Access ODBC driver at RBFolder\RBName, the database
            ' the bridge just wrote.
            shtType = objRep.Init(sLang, sLang, strCSRPath, "", "", "", "Driver={Microsoft Access Driver (*.mdb)};DBQ=" & RBFolder & "\" & RBName & ";PWD=YOUR_DB_PASSWORD", "", "YOUR_DB_PASSWORD", "iiReportMaple.ini")

            ' Set up the various arrays.
            objRep.SetArrayData(dArr1, 1)
            ' Arrays are registered under slots 1 to 3; dArr1 also went to the database above.
            objRep.SetArrayData(dArr2, 2)
            objRep.SetArrayData(dArr3, 3)

            objRep.GenerateReport()
            ' Stored before display so the next DoRep or CreatePDF call can close this window.
            m_wndRep = objRep.ServerHandle()
            objRep.DisplayWindow(True)

        Catch ex As Exception
            Debug.WriteLine(ex.Message)
        End Try

        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub

    ''' <summary>
    ''' Returns 0 on success and -1 when WebCreateReport gives a negative value; exceptions are
    ''' rethrown. For location "C:\out" and number "42" the file is "C:\out\42.pdf", deleted first
    ''' so an old file is not taken for new output.
    ''' </summary>
    Public Function CreatePDFWeb(ByVal ComboLst As System.Collections.SortedList, ByRef strPDFOutPutLocation As String, ByRef strRepPath As String, ByVal RBName As String, ByVal TempFolder As String, ByRef arr1CalcResult(,) As Double, ByRef arr2CalcResult(,) As Double, ByVal sLang As String, ByVal versionNumber As String, ByVal iiReport_Engine As String, ByVal sPdfFileNumber As String) As Integer

        CreatePDFWeb = 0
        Dim iReportInt As Integer
        Dim objRep

        Dim strWebPDFFilePath As String = strPDFOutPutLocation & "\" & sPdfFileNumber & ".pdf"

        If File.Exists(strWebPDFFilePath) Then
            File.Delete(strWebPDFFilePath)
        End If

        Dim reportBridgeII As ReportBridgeII
        ' The bridge is built on TempFolder, but its TempFolder property is set to strRepPath; the
        ' connection string below also uses TempFolder\RBName.
        reportBridgeII = New ReportBridgeII(TempFolder, RBName)
        reportBridgeII.TempFolder = strRepPath
        reportBridgeII.WriteToMapleRB(ComboLst, arr1CalcResult, versionNumber, sLang, RBName)
        reportBridgeII = Nothing
        GC.Collect()
        GC.WaitForPendingFinalizers()


        objRep = CreateObject(iiReport_Engine)
        Try
            ' Only arr2CalcResult reaches the engine here; arr1CalcResult went to the database.
            iReportInt = objRep.WebCreateReport(sPdfFileNumber, strPDFOutPutLocation, "", "", "", "", sLang, sLang, strRepPath, "", "", "", "Driver={Microsoft Access Driver (*.mdb)};DBQ=" & TempFolder & "\" & RBName & ";PWD=YOUR_DB_PASSWORD", "", "YOUR_DB_PASSWORD", "iiReportMaple.ini", arr2CalcResult, 1)
            If iReportInt < 0 Then Return -1

        Catch ex As Exception
            objRep = Nothing
            Throw ''CAll Upon Caller
        End Try
        objRep = Nothing
    End Function

    ''' <summary>
    ''' Like DoRep but prints instead of displaying, has no Try, so engine errors reach the caller,
    ''' and never stores a new handle, so m_wndRep ends at 0.
    ''' </summary>
    Public Sub CreatePDF(ByRef m_wndRep As Integer, ByVal ComboLst As System.Collections.SortedList, ByVal dArr1(,) As Double, ByVal dArr2(,) As Double, ByVal dArr3(,) As Double, ByVal strCSRPath As String, ByVal RBName As String, ByVal RBFolder As String, ByVal sPDFFolder As String, ByVal sLang As String, ByVal versionNumber As String, ByVal iiReport_Engine As String, ByVal sPdfFileNumber As String)

        Dim reportBridgeII As ReportBridgeII
        Dim shtType As Short
        Dim lPtr As Long
        Dim strPDFFilePath As String = sPDFFolder & "\" & sPdfFileNumber & ".pdf"

        If File.Exists(strPDFFilePath) Then
            File.Delete(strPDFFilePath)
        End If

        reportBridgeII = New ReportBridgeII(RBFolder, RBName)
        reportBridgeII.TempFolder = strCSRPath
        reportBridgeII.WriteToMapleRB(ComboLst, dArr1, versionNumber, sLang, RBName)
        reportBridgeII = Nothing
        GC.Collect()
        GC.WaitForPendingFinalizers()

        ''kill the last instance
        If m_wndRep > 0 Then
            SendMessageTimeout(m_wndRep, MSG_FOR_RPT, 0, 0, 0, 100, lPtr)
            m_wndRep = 0
        End If

        objRep = CreateObject(iiReport_Engine)

        'can send error.messages to report.dll
        objRep.WebSetUserId(sPdfFileNumber)
        objRep.SetMiscellaneous(sPDFFolder, strCSRPath, RBFolder, "0", "10050")
        shtType = objRep.Init(sLang, sLang, strCSRPath, "", "", "", "Driver={Microsoft Access Driver (*.mdb)};DBQ=" & RBFolder & "\" & RBName & ";PWD=YOUR_DB_PASSWORD", "", "YOUR_DB_PASSWORD", "iiReportMaple.ini")

        ' Set up the various arrays.
        objRep.SetArrayData(dArr1, 1)
        objRep.SetArrayData(dArr2, 2)
        objRep.SetArrayData(dArr3, 3)
        objRep.GenerateReport()
        objRep.PrintTheReport()
        objRep = Nothing
        GC.Collect()
        GC.WaitForPendingFinalizers()

    End Sub

    ''' <summary>
    ''' Returns the current process's main window handle as a string, "0" when it has no main
    ''' window; the process array only serves as a holder.
    ''' </summary>
    Public Function GetHandle() As String

        Dim procinfo = Process.GetProcesses()
        procinfo(0) = Process.GetCurrentProcess()
        Return procinfo(0).MainWindowHandle.ToString()


    End Function

    Private Sub PrintProcess()

        Dim procinfo = Process.GetProcesses()
        Dim ctr As Integer
        For ctr = 0 To procinfo.Length - 1
            Debug.WriteLine(procinfo(ctr).ProcessName)
        Next

    End Sub
    ''' <summary>
    ''' Opens the bridge on the database only to set its language, with the same release-and-collect
    ''' pattern.
    ''' </summary>
    Public Sub SetRepLanguage(ByVal RBFolder As String, ByVal RBName As String, ByVal language As String)

        Dim reportBridgeII As ReportBridgeII
        reportBridgeII = New ReportBridgeII(RBFolder, RBName)
        reportBridgeII.SetReportLanguage(language)
        reportBridgeII = Nothing
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub


End Class
