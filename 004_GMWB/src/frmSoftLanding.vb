' Shows a list of input fields that failed checks and lets the user pick one to return to. The
' caller passes a Hashtable of entries keyed by field name, each value being the field's control.
' On load, InitGui unpacks the message file, sets up TitleEx1 and the column headers, and then
' InitListView adds one row per entry. Choosing a row by button or double-click stores that
' entry's control in aControl and closes the form, while Exit clears aControl, so the caller reads
' aControl afterwards to learn where to move.
Option Compare Text
Option Explicit On

Imports MiteTix.Controls
Imports MiteTix.Utilities

Public Class frmSoftLanding

    ''' <summary>
    ''' Set only by the two button handlers and read by the caller once the form is done; Nothing
    ''' means no field was chosen.
    ''' </summary>
    Public aControl As Control         'Control On User Exit
    ''' <summary>
    ''' Keys are the names used for the hidden column and for prompt lookups; values must be Control
    ''' instances, since GetTitle, GetDescription and btnGoToError cast them that way.
    ''' </summary>
    Public SoftLandingErrors As New Hashtable
    Public Language As LanguageTypes = LanguageTypes.English
    ''' <summary>
    ''' Default used only by the parameterless constructor; the other constructor replaces it with
    ''' the caller's string.
    ''' </summary>
    Friend connectionString As String = _
      "Provider=Microsoft.Jet.OLEDB.4.0; " & _
      "Data Source=" & Application.StartupPath.ToString & "\mfs.tmp; " & _
      "Jet OLEDB:database Password=YOUR_DB_PASSWORD;"
    ''' <summary>
    ''' Folder that receives the unpacked mfs.tmp while InitGui runs.
    ''' </summary>
    Friend TempFolder As String
    ''' <summary>
    ''' File name of the packed message file, looked up in the application's startup folder.
    ''' </summary>
    Friend MFSName As String

    Public Sub New(ByVal language As MiteTix.Controls.LanguageTypes, ByVal connectionString As String, ByVal TempFolder As String, ByVal MFSName As String, ByVal SoftLandingErrors As Hashtable)


        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Me.Language = language
        Me.connectionString = connectionString
        Me.TempFolder = TempFolder
        Me.MFSName = MFSName
        ' Keeps the caller's own Hashtable object rather than a copy.
        Me.SoftLandingErrors = SoftLandingErrors
    End Sub
    Public Sub New()


        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' InitGui must run first so that TitleEx1 has its language and connection set before
    ''' GetDescription calls it.
    ''' </summary>
    Private Sub SoftLanding_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call InitGui()
        Call InitListView()

        ' Items(0) would throw on an empty list, so a row is selected only when there is at least
        ' one entry.
        If SoftLandingErrors.Count > 0 Then
            ListView1.Items(0).Selected = True
        End If

    End Sub

    Public Sub InitListViewx()


        Dim text As String = String.Empty

        ListView1.View = View.Details
        ListView1.GridLines = True

        For row As Integer = 1 To SoftLandingErrors.Count
            Dim lvItem As New ListViewItem(SoftLandingErrors(row).name.ToString)
            Dim title As String = GetTitle(SoftLandingErrors(row))
            If title = "" Then title = "no info"
            lvItem.SubItems.Add(title)
            lvItem.SubItems.Add(SoftLandingErrors(row).text)
            lvItem.SubItems.Add(text)
            ListView1.Items.AddRange(New ListViewItem() {lvItem})
        Next

    End Sub

    ''' <summary>
    ''' Returns "" for ComboBox, RadioButton and any other type, because only the four listed
    ''' control types are read.
    ''' </summary>
    Public Function GetEnteredValue(ByVal ctrl As Object) As String

        Dim value As String = ""

        If TypeOf ctrl Is DatePicker Then
            Dim c As DatePicker = CType(ctrl, DatePicker)
            value = c.DateFieldText

        ElseIf TypeOf ctrl Is DatePicker2 Then
            Dim c As DatePicker2 = CType(ctrl, DatePicker2)
            value = c.DateFieldText

        ElseIf TypeOf ctrl Is TextBoxNumber Then
            Dim c As TextBoxNumber = CType(ctrl, TextBoxNumber)
            value = c.Text

        ElseIf TypeOf ctrl Is TextBoxString Then
            Dim c As TextBoxString = CType(ctrl, TextBoxString)
            value = c.Text

        End If
        Return value

    End Function

    ''' <summary>
    ''' Day 5, month 3 and year 987 give "05/03/0987", because every part is zero-padded to its
    ''' fixed width.
    ''' </summary>
    Public Function GetDDMMYYYY(ByVal dd As Date) As String
        '--------------------------------------------------
        'format a date as dd/mm/yyyy
        '--------------------------------------------------
        Dim str As String = String.Format("{0:D2}/{1:D2}/{2:D4}", _
                                  dd.Day, _
                                  dd.Month, _
                                  dd.Year)
        Return str

    End Function

    Public Sub InitListView()

        Dim title As String
        Dim value As String
        Dim descr As String

        ListView1.View = View.Details
        ListView1.GridLines = True

        ' Rows appear in the Hashtable's own enumeration order, not in the order the entries were
        ' added.
        For Each row As Object In SoftLandingErrors.Keys
            Dim lvItem As New ListViewItem(SoftLandingErrors(row).ToString)
            title = GetTitle(SoftLandingErrors(row))
            If title = "" Then title = "no info"
            lvItem.SubItems.Add(title)
            value = GetEnteredValue(SoftLandingErrors(row))
            lvItem.SubItems.Add(value)
            descr = GetDescription(SoftLandingErrors(row), row.ToString)
            lvItem.SubItems.Add(descr)
            ' This fifth cell holds the key so that btnGoToError can find the entry again once a
            ' row is picked.
            lvItem.SubItems.Add(row.ToString)
            ListView1.Items.AddRange(New ListViewItem() {lvItem})
        Next
    End Sub

    Public Sub InitGui()

        CMyXCeed.XCeedInit()
        ' The message file is unpacked only for as long as TitleEx1 loads its captions, and it is
        ' deleted again before the list is built.
        CMyXCeed.DoDecompress(Application.StartupPath & "\" & MFSName, TempFolder & "\mfs.tmp")
        Call LinkMessageTables(Application.StartupPath, TempFolder)

        TitleEx1.Language = Language
        TitleEx1.ConnectionString = connectionString
        TitleEx1.formName = Me.Name
        TitleEx1.GetCaptionSet()
        TitleEx1.RefreshCaptions()
        TitleEx1.RefreshItems()
        Me.Text = TitleEx1.GetFormCaption

        IO.File.Delete(TempFolder & "\mfs.tmp")

        If Language = MiteTix.Controls.LanguageTypes.English Then
            ListView1.Columns(0).Text = "Input Field"
            ListView1.Columns(1).Text = "Input Field"
            ListView1.Columns(2).Text = "Entered Value"
            ListView1.Columns(3).Text = "Description"
        Else
            ListView1.Columns(0).Text = "Zone"
            ListView1.Columns(1).Text = "Zone"
            ListView1.Columns(2).Text = "Valeur"
            ListView1.Columns(3).Text = "Description"
        End If

        ' Width 0 hides the key column from the user while leaving its text readable in code.
        ListView1.Columns(4).Width = 0

    End Sub

    Private Function GetDescription(ByVal aControl As Control, ByVal key As String) As String


        Dim descr As String = ""

        ' When the key differs from the control's name, the prompt is looked up by key through
        ' TitleEx1; otherwise it comes from the control itself.
        If aControl.Name <> key Then
            descr = TitleEx1.GetPromptMsg(key)
        Else
            If TypeOf aControl Is DatePicker Then
                Dim ctrl As DatePicker = CType(aControl, DatePicker)
                descr = ctrl.PromptMessage
            ElseIf TypeOf aControl Is DatePicker2 Then
                Dim ctrl As DatePicker2 = CType(aControl, DatePicker2)
                descr = ctrl.PromptMessage
            ElseIf TypeOf aControl Is TextBoxNumber Then
                Dim ctrl As TextBoxNumber = CType(aControl, TextBoxNumber)
                ' TextBoxNumber takes its prompt from PromptMessageII rather than PromptMessage.
                descr = ctrl.PromptMessageII
            ElseIf TypeOf aControl Is TextBoxString Then
                Dim ctrl As TextBoxString = CType(aControl, TextBoxString)
                descr = ctrl.PromptMessage
            ElseIf TypeOf aControl Is ComboBox Then
                Dim ctrl As ComboBox = CType(aControl, ComboBox)
                descr = ctrl.PromptMessage
            End If
        End If

        Return descr

    End Function

    ''' <summary>
    ''' Returns "" for any unlisted control type, and InitListView shows "no info" in that case.
    ''' </summary>
    Private Function GetTitle(ByVal aControl As Control) As String

        Dim title As String = ""

        If TypeOf aControl Is DatePicker Then
            Dim ctrl As DatePicker = CType(aControl, DatePicker)
            title = ctrl.Caption
        ElseIf TypeOf aControl Is DatePicker2 Then
            Dim ctrl As DatePicker2 = CType(aControl, DatePicker2)
            title = ctrl.Caption
        ElseIf TypeOf aControl Is TextBoxNumber Then
            Dim ctrl As TextBoxNumber = CType(aControl, TextBoxNumber)
            title = ctrl.Caption
        ElseIf TypeOf aControl Is TextBoxString Then
            Dim ctrl As TextBoxString = CType(aControl, TextBoxString)
            title = ctrl.Caption
        ElseIf TypeOf aControl Is ComboBox Then
            Dim ctrl As ComboBox = CType(aControl, ComboBox)
            title = ctrl.Caption
        ElseIf TypeOf aControl Is RadioButton Then
            Dim ctrl As RadioButton = CType(aControl, RadioButton)
            title = ctrl.Caption
        End If

        Return title
    End Function

    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        ' Double-clicking a row does the same thing as pressing the go-to button.
        Call btnGoToError_Click(sender, e)
    End Sub

    Private Sub btnGoToError_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGoToError.Click

        Dim lvSubItem As ListViewItem
        ' With no row selected, nothing happens and the form stays open.
        If ListView1.SelectedIndices.Count < 1 Then
        Else
            ' Only the first selected row is used.
            lvSubItem = ListView1.Items(ListView1.SelectedIndices(0))
            ' The hidden fifth column holds the entry's key, so this finds the entry stored under
            ' that key.
            aControl = CType(SoftLandingErrors(lvSubItem.SubItems(4).Text), Control)
            Me.Close()
        End If

    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        ' Clearing aControl tells the caller that no field was chosen; this handler does not close
        ' the form itself.
        aControl = Nothing
    End Sub


End Class
