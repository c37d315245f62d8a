' A form that lists the controls held in a RedFlagList so the user can jump to one. The
' constructor copies each item's control into a keyed Collection. Load fills a details ListView
' with a row per control: its name, a caption from the Access Captions table, its current text and
' a message from BizRules. It then sets the form title and the column headers. Double-clicking a
' row or pressing the button stores that row's control in aControl and closes the form, so the
' caller reads aControl afterwards. DatabasePath, Password, Language and QuoteID must be set
' before the form loads. Option Compare Text makes the = string tests below case-insensitive, so
' "French" matches "french".
Option Compare Text

Imports System.Data.OleDb
Imports System.Type
Imports System.Runtime.InteropServices

Public Class SoftLanding
    Public SoftLandingErrors As New Collection
    Public aControl As Control

    ''' <summary>
    ''' Private, so the form is only built through the RedFlagList constructor, which chains here to
    ''' run the designer setup.
    ''' </summary>
    Private Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Linear scan that returns the first control whose Name equals key, or Nothing. String.Equals
    ''' is ordinal and ignores Option Compare Text, so this match is case-sensitive.
    ''' </summary>
    Private Function FindControlByKey(ByVal key As String, ByRef cc() As Control) As Control
        Dim c As Control
        For Each c In cc
            If c.Name.Equals(key) Then
                Return c
            End If
        Next
        Return Nothing
    End Function
    Private _RedFlagList As RedFlagList
    ''' <summary>
    ''' Each enumerated entry is a DictionaryEntry with a string key and a RedFlagItem value. The
    ''' key becomes the Collection key, and the entries keep the enumeration order.
    ''' </summary>
    Public Sub New(ByRef rfl As RedFlagList)

        Me.New()
        _RedFlagList = rfl
        Dim key As String
        Dim c As Control
        Dim rfi As RedFlagItem

        Dim list As IEnumerator = _RedFlagList.GetEnumerator
        While list.MoveNext
            Dim entryObject As DictionaryEntry = list.Current
            key = CType(entryObject.Key, String)
            entryObject = list.Current
            rfi = CType(entryObject.Value, RedFlagItem)
            c = rfi.Control
            ' Items without a control are skipped, so the Collection can hold fewer entries than
            ' the list. Adding a key that is already present makes Collection.Add throw.
            If Not c Is Nothing Then
                SoftLandingErrors.Add(c, key, Nothing, Nothing)
            End If
        End While
    End Sub


#Region " Properties "
    Private _Password As String
    Public Property Password() As String
        Get
            Return _Password
        End Get
        Set(ByVal Value As String)
            _Password = Value
        End Set
    End Property

    Private _DatabasePath As String
    Public Property DatabasePath() As String
        Get
            Return _DatabasePath
        End Get
        Set(ByVal Value As String)
            _DatabasePath = Value
        End Set
    End Property

    Private _Language As String
    Public Property Language() As String
        Get
            Return _Language
        End Get
        Set(ByVal Value As String)
            _Language = Value
        End Set
    End Property
    Private _QuoteID As String
    Public Property QuoteID() As String
        Get
            Return _QuoteID
        End Get
        Set(ByVal Value As String)
            _QuoteID = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Builds a Jet 4.0 connection string by joining the path and password directly into the text.
    ''' </summary>
    Private Function CreateOleDbConnection() As String
        Dim Conn As String
        Conn = "Provider=Microsoft.Jet.OLEDB.4.0;"
        Conn &= "Data Source=" & _DatabasePath
        Conn &= ";Jet OLEDB:database Password=" & _Password & ";"
        Return Conn
    End Function

    ''' <summary>
    ''' Returns the French or English cell of the first Captions row matching the control name and
    ''' form name. It returns an empty string when no row matches. Any language value other than
    ''' "french" gives English.
    ''' </summary>
    Private Function GetTitle(ByVal contolName As String, _
                              ByVal language As String, ByVal formName As String) As String

        Dim cmd As OleDbCommand
        Dim con As OleDbConnection
        Dim req As String
        Dim rea As OleDbDataReader
        Dim s As String = ""
        Dim conn As String = CreateOleDbConnection()
        con = New OleDbConnection()
        con.ConnectionString = conn
        con.Open()
        Try
            req = "Select * from Captions where control = ? and FormName = ?"
            cmd = New OleDbCommand(req, con)
            ' OleDb binds ? placeholders by position, so these two Add calls must stay in this
            ' order. If() turns a Nothing argument into an empty string.
            cmd.Parameters.AddWithValue("@control", If(contolName, ""))
            cmd.Parameters.AddWithValue("@FormName", If(formName, ""))
            rea = cmd.ExecuteReader()
            If rea.Read() Then
                If language = "french" Then
                    s = CStr(rea.GetValue(rea.GetOrdinal("French")))
                Else
                    s = CStr(rea.GetValue(rea.GetOrdinal("English")))
                End If
            End If
        Finally
            If rea IsNot Nothing Then rea.Close()
            con.Close()
        End Try
        rea = Nothing
        cmd = Nothing
        con = Nothing
        Return s
    End Function

    ''' <summary>
    ''' Passes formName to both placeholders, so it finds the Captions row whose Control column
    ''' equals the form name. It returns the first column of that row, or an empty string when no
    ''' row matches.
    ''' </summary>
    Public Function GetFormCaption(ByVal formName As String, ByVal language As String) As String
        Dim connection As New OleDbConnection
        Dim req As String
        Dim cmd As OleDbCommand
        Dim dtr As OleDbDataReader
        Dim s As String = ""
        If language = "french" Then
            req = "Select french from Captions"
            req &= " Where FormName = ?"
            req &= " AND Control = ?"
        Else
            req = "Select english from Captions"
            req &= " Where FormName = ?"
            req &= " AND Control = ?"
        End If
        connection.ConnectionString = CreateOleDbConnection()
        connection.Open()
        Try
            cmd = New OleDbCommand(req, connection)
            cmd.Parameters.AddWithValue("@FormName", If(formName, ""))
            cmd.Parameters.AddWithValue("@Control", If(formName, ""))
            dtr = cmd.ExecuteReader

            If dtr.Read Then
                s = CStr(dtr.GetValue(0))
            End If
        Finally
            If dtr IsNot Nothing Then dtr.Close()
            connection.Close()
        End Try
        Return s

    End Function

    Private Sub SoftLanding_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        Dim i As Integer
        Dim Desc As String
        Dim Biz As New BizRules
        Dim ErrorDesc As String

        ' The details view with grid lines shows the four subitems added per row as columns.
        ListView1.View = View.Details
        ListView1.GridLines = True

        Dim ItemX As ListViewItem
        ' Collection indexes start at 1, so the loop runs from 1 to Count. The .name and .text
        ' lookups on items are late-bound.
        For i = 1 To SoftLandingErrors.Count 'increased i by 1
            ItemX = New ListViewItem(SoftLandingErrors(i).name.ToString())
            ' QuoteID is passed as the form name, so captions are looked up by quote rather than
            ' by this form's name.
            Desc = GetTitle(SoftLandingErrors(i).name.ToString(), _Language, _QuoteID)
            ' If no caption is found, the control's own name is shown instead.
            If Desc = "" Then
                Desc = SoftLandingErrors(i).name.ToString
            End If
            ' A caption of "Yes" or "No" is replaced by a fixed "Client 2" description and prompt,
            ' and BizRules is not called for that row.
            If Desc = "Yes" Or Desc = "No" Then
                Desc = "Client 2"
                ErrorDesc = "Select Client 2 Yes/No"
                ItemX.SubItems.Add(Desc)
                ItemX.SubItems.Add(SoftLandingErrors(i).text)
                ItemX.SubItems.Add(ErrorDesc)
                ListView1.Items.AddRange(New ListViewItem() {ItemX})
            Else
                ItemX.SubItems.Add(Desc)
                ItemX.SubItems.Add(SoftLandingErrors(i).text)
                ErrorDesc = Biz.GetMessage(SoftLandingErrors(i), _DatabasePath, _Password, _QuoteID, _Language)
                ItemX.SubItems.Add(ErrorDesc)
                ListView1.Items.AddRange(New ListViewItem() {ItemX})
            End If

        Next
        ' Selects the first row only when there is one, so the button works at once without a
        ' click.
        If SoftLandingErrors.Count > 0 Then
            ListView1.Items(0).Selected = True
        End If
        GetCaptions()
    End Sub

    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick

        ' ListView indices start at 0 and Collection indices at 1. Rows were added in Collection
        ' order, so row n maps to item n+1; for example, the first row (index 0) gives item 1.
        aControl = SoftLandingErrors(ListView1.SelectedIndices(0) + 1)

        Me.Close()
    End Sub

    Private Sub btnGoToError_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGoToError.Click
        ' Closes only when a row is selected. Otherwise the form stays open and aControl keeps its
        ' earlier value.
        If ListView1.SelectedIndices.Count >= 1 Then
            aControl = SoftLandingErrors(ListView1.SelectedIndices(0) + 1)
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Sets the form title from Captions using the form's own name. Exactly "english"
    ''' (case-insensitive) gives English headers. Any other Language value, including empty or
    ''' Nothing, gives French headers.
    ''' </summary>
    Private Sub GetCaptions()
        Me.Text = GetFormCaption(Me.Name, _Language)
        If _Language = "english" Then
            ListView1.Columns.Item(0).Text = "Input Field"
            ListView1.Columns.Item(1).Text = "Input Field"
            ListView1.Columns.Item(2).Text = "Entered Value"
            ListView1.Columns.Item(3).Text = "Description"
        Else
            ListView1.Columns.Item(0).Text = "Zone"
            ListView1.Columns.Item(1).Text = "Zone"
            ListView1.Columns.Item(2).Text = "Valeur"
            ListView1.Columns.Item(3).Text = "Description"
        End If
    End Sub
End Class
