''' <summary>
''' Reads a form's field rules from an XML file named after the form. It copies prompt, help and
''' range values into the TextBoxNumber and TextBoxString controls, and recurses into GroupBox and
''' Panel containers. All the work happens in the constructor that takes a control; the
''' parameterless one leaves the table unset. GetItemValue looks a control up by FieldName in the
''' FieldRules table and returns an empty string unless exactly one row matches.
''' </summary>
Public Class MiteTixControlManager
    Dim CaptionDataSet As New DataSet
    Dim CaptionDataTable As DataTable
    Dim ParentControlControl As Form


    Public Sub New(ByVal parentControl As Control)
        ParentControlControl = parentControl
        ' The file name is "ii.", then the control's Name, then ".xml". It has no folder, so it
        ' resolves against the current directory.
        CaptionDataSet.ReadXml("ii." & parentControl.Name.ToString & ".xml")
        CaptionDataTable = CaptionDataSet.Tables("FieldRules")
        UpdateControlMessage(ParentControlControl)
    End Sub
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Update Control Message(PromptMessage and F1 Help Message)
    ''' </summary>
    Private Sub UpdateControlMessage(ByRef myControl As Control)

        Dim i As Integer

        For i = 0 To myControl.Controls.Count - 1
            ' Types are compared exactly, not with TypeOf, so subclasses of GroupBox or Panel are
            ' not searched. Only controls whose run-time type is exactly TextBoxNumber or
            ' TextBoxString are updated.
            If myControl.Controls(i).GetType Is GetType(System.Windows.Forms.GroupBox) Then
                UpdateControlMessage(myControl.Controls(i))
            ElseIf myControl.Controls(i).GetType Is GetType(System.Windows.Forms.Panel) Then
                UpdateControlMessage(myControl.Controls(i))
            ElseIf myControl.Controls(i).GetType Is GetType(System.Windows.Forms.ComboBox) Then
                Continue For
            ElseIf myControl.Controls(i).GetType Is GetType(System.Windows.Forms.TextBox) Then
                Continue For
            ElseIf myControl.Controls(i).GetType Is GetType(System.Windows.Forms.ListView) Then
                Continue For
            ElseIf myControl.Controls(i).GetType Is GetType(TextBoxNumber) Or myControl.Controls(i).GetType Is GetType(TextBoxString) Then
                Dim ctrlTextBox As TextBoxNumber
                ctrlTextBox = myControl.Controls(i)
                ctrlTextBox.PromptMessage = GetItemValue(myControl.Controls(i).Name, "PromptMessage")
                ctrlTextBox.F1HelpMessage = GetItemValue(myControl.Controls(i).Name, "F1HelpMessage")
                ctrlTextBox.MaxValue = GetItemValue(myControl.Controls(i).Name, "MaxValue")
                ctrlTextBox.MinValue = GetItemValue(myControl.Controls(i).Name, "MinValue")
            End If
        Next
    End Sub

    ''' <summary>
    ''' Get Item value from DataSet for given controlName
    ''' </summary>
    Private Function GetItemValue(ByVal controlName As String, ByVal itemName As String) As String
        Dim itemValue As String = ""
        Dim strCriteria As String = "FieldName='" & controlName & "'"
        Dim foundRows() As DataRow
        foundRows = CaptionDataTable.Select(strCriteria)
        ' No match or several matches give an empty string. An itemName that is not a column of
        ' the table throws.
        If foundRows.Length = 1 Then
            itemValue = foundRows(0)(itemName).ToString
        End If
        Return itemValue
    End Function

End Class
