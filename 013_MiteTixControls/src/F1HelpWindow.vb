' Shows a help message in a small window sized to its text. Setting F1HelpMessage splits the text
' at each | into separate lines, wraps each line at word boundaries near MaxLength characters, and
' sizes RichTextBox1 from the widest measured line and the line count. Load then fits the panel
' and form to that box and moves the form back onto the primary screen. A key press, a click in
' the text, or focus settling outside the window closes it, and closingValue, set in FormClosing,
' stops the focus handlers from requesting a second close.
Option Strict On
Partial Public Class F1HelpWindow
    ''' <summary>
    ''' Column limit for SplitByWord; each break falls at the last space at or before this index.
    ''' </summary>
    Private MaxLength As Integer = 60
    Private NEW_LINE As String = Environment.NewLine
    ''' <summary>
    ''' A | in the message forces a line break, and each part is wrapped on its own.
    ''' </summary>
    Private SEPARATOR As String = "|"
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected F1HelpMessageValue As String
    Public Property F1HelpMessage() As String
        Get
            Return Me.F1HelpMessageValue
        End Get
        Set(ByVal Value As String)
            Me.F1HelpMessageValue = Value
            ' The text is set before GetSize because GetSize measures RichTextBox1.Lines, which
            ' reflects the text just assigned.
            Me.RichTextBox1.Text = SplitHelpMessage(F1HelpMessageValue)
            Me.RichTextBox1.Size = GetSize()
        End Set
    End Property
    ''' <summary>
    ''' Joins space-separated words with no space between them and ends a line once the joined text
    ''' passes 30 characters; for example, words of 20 and 15 characters become one 35-character
    ''' line.
    ''' </summary>
    Private Function ChopChop(ByVal value As String) As String
        Dim i As Int16
        Dim strPart As String = String.Empty
        Dim strFinal As String = String.Empty
        Dim arrStr() As String = Split(value)
        For i = 0 To CShort(arrStr.Length - 1)
            strPart &= arrStr(i)
            If strPart.Length > 30 Then
                strFinal &= strPart & vbCrLf
                strPart = ""
            End If
        Next i
        Return strFinal
    End Function
    Private Function SplitHelpMessage(ByVal strOrig As String) As String
        Dim currLine As String
        ' Every part ends with NEW_LINE, including an empty part from a leading, trailing or
        ' doubled |. "a|b" gives a, a line break, b and another line break, and an empty message
        ' gives a single line break.
        Dim arrStr() As String = strOrig.Split(CChar(SEPARATOR))
        Dim strFinal As String = ""
        For Each currLine In arrStr
            strFinal &= SplitByWord(currLine)
        Next

        Return strFinal
    End Function
    ''' <summary>
    ''' Breaks a line at the last space found at index MaxLength or lower, and the remainder keeps
    ''' that space at its start. With spaces at 55 and 65 in a 70-character line, the first line is
    ''' characters 0 to 54. Text with no usable space within its first 61 characters is broken at
    ''' MaxLength.
    ''' </summary>
    Private Function SplitByWord(ByVal str As String) As String
        Dim finalString As String
        Dim tempStr As String
        tempStr = str
        finalString = ""
        Dim strTemp As String = tempStr
        While tempStr.Length > MaxLength
            strTemp = tempStr
            While strTemp.LastIndexOf(" ") > MaxLength
                strTemp = strTemp.Substring(0, strTemp.LastIndexOf(" "))
            End While
            Dim cut As Integer = strTemp.LastIndexOf(" ")
            ' A cut at 0 would take no text and leave tempStr unchanged, so the loop would never
            ' end; falling back to MaxLength removes 60 characters on that pass. A remainder whose
            ' only space is the leading one left by the previous cut also lands here.
            If cut <= 0 Then cut = MaxLength
            strTemp = strTemp.Substring(0, cut)
            finalString += strTemp & NEW_LINE
            tempStr = tempStr.Substring(strTemp.Length)
        End While
        finalString += tempStr & NEW_LINE
        Return finalString
    End Function
    Private Function SuggestHeight(ByVal value As String) As Integer
        Dim arrLines() As String = Split(value, vbCrLf)
    End Function
    ''' <summary>
    ''' Counts each line of RichTextBox1.Lines as ceil(length / 65) rows and clamps the total to 2
    ''' to 20 rows. Lines of 130 and 10 characters make 3 rows; with a 13-pixel font (14-pixel rows)
    ''' that is 42, inside the range of 28 to 280.
    ''' </summary>
    Private Function GetPreferredHeight(ByVal value() As String) As Integer
        Dim iLine As Integer
        Dim totalRows As Integer = 0
        Dim minLines As Integer = 2
        Dim maxLines As Integer = 20
        Dim singleRowHeight As Integer = Me.RichTextBox1.Font.Height + 1
        Dim maxCharsPerLine As Integer = 65
        For iLine = 0 To RichTextBox1.Lines.Length - 1
            totalRows += CInt(Math.Ceiling(RichTextBox1.Lines(iLine).Length / maxCharsPerLine))
        Next iLine
        totalRows = Math.Min(Math.Max(totalRows * singleRowHeight, singleRowHeight * minLines), singleRowHeight * maxLines)
        Return totalRows
    End Function
    ''' <summary>
    ''' Width is the widest line measured in the box's font, capped at 400 pixels. Height is the
    ''' line count times the font height plus one, with no cap; 3 lines in a 15-pixel font give 48
    ''' pixels.
    ''' </summary>
    Private Function GetSize() As System.Drawing.Size
        Dim prefSize As System.Drawing.Size = New Drawing.Size(0, 0)
        Dim maxWidth As Integer = 0
        Dim iLine As Integer
        Dim totalRows As Integer = 0
        Dim minLines As Integer = 1
        Dim maxLines As Integer = 20
        Dim singleRowHeight As Integer = Me.RichTextBox1.Font.Height + 1
        Dim theGraph As System.Drawing.Graphics = Me.RichTextBox1.CreateGraphics()
        For iLine = 0 To RichTextBox1.Lines.Length - 1
            maxWidth = CInt(System.Math.Max(maxWidth, theGraph.MeasureString(RichTextBox1.Lines(iLine), Me.RichTextBox1.Font).Width))
        Next iLine
        theGraph.Dispose()
        prefSize.Width = Math.Min(maxWidth, 400)

        prefSize.Height = RichTextBox1.Lines.Length * singleRowHeight
        Return prefSize
    End Function

    Private Sub F1HelpWindow_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' An empty context menu means a right-click offers no items.
        RichTextBox1.ContextMenu = New ContextMenu()
        ' The panel and form take the box size computed when F1HelpMessage was set, so the message
        ' must be assigned before the form loads.
        Panel1.Height = RichTextBox1.Height
        Panel1.Width = RichTextBox1.Width
        Me.Height = RichTextBox1.Height
        Me.Width = RichTextBox1.Width
        ' Focus goes to the text so that clicking elsewhere raises the LostFocus handlers that
        ' close the window.
        RichTextBox1.Focus()

        '-------------------------------------------------------------------------------
        'Make tooltip appear in screen and not outside of it
        '-------------------------------------------------------------------------------
        Dim New_Left As Integer
        Dim New_Top As Integer
        Dim MaxScreenHeight As Integer
        Dim MaxScreenWidth As Integer = Screen.PrimaryScreen.Bounds.Width
        ' A form spilling past the right edge is moved left. On a 1024-pixel screen, Left 900 and
        ' Width 300 give a new Left of 724; Math.Max stops at 0 for a form wider than the screen.
        ' Only the primary screen's bounds are used.
        If Me.Left + Me.Width > MaxScreenWidth Then
            New_Left = Math.Max(MaxScreenWidth - Me.Width, 0)
            Me.Left = New_Left
        End If
        MaxScreenHeight = Screen.PrimaryScreen.Bounds.Height
        If Me.Top + Me.Height > MaxScreenHeight Then
            ' The same applies at the bottom, with 5 extra pixels of margin: screen height 768,
            ' Top 600 and Height 200 give 563. A form taller than the screen ends at -5.
            New_Top = Math.Max(MaxScreenHeight - Me.Height, 0) - 5
            Me.Top = New_Top
        End If
    End Sub
    Private Sub F1HelpWindow_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LostFocus
        Try
            If Not RichTextBox1.Focused AndAlso Not closingValue Then
                ' BeginInvoke defers the check until the current focus change has finished, so
                ' CloseUnlessFocused sees where the focus settled. Exceptions from BeginInvoke,
                ' such as when the handle is gone, are swallowed.
                BeginInvoke(New MethodInvoker(AddressOf CloseUnlessFocused))
            End If
        Catch ex As Exception
        End Try

    End Sub
    Private Sub Label1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub F1HelpWindow_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Me.Close()
    End Sub

    Private Sub F1HelpWindow_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' A message set to an empty string closes the window on its first paint.
        If F1HelpMessage.Length = 0 Then Me.Close()
    End Sub

    Private Sub F1HelpWindow_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Leave

    End Sub
    Private Sub RichTextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Me.Close()
    End Sub

    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub

    Private Sub RichTextBox1_TextChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles RichTextBox1.TextChanged

    End Sub

    Private Sub RichTextBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RichTextBox1.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Under Mono the text box and the window also lose the focus to each other (Focus after Show),
    ''' so the window closes once the focus has settled outside it.
    ''' </summary>
    Private Sub RichTextBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles RichTextBox1.LostFocus
        If Not closingValue Then BeginInvoke(New MethodInvoker(AddressOf CloseUnlessFocused))
    End Sub
    Private Sub CloseUnlessFocused()
        ' ContainsFocus is True while the form or any of its children has focus, so focus moving
        ' between the form and RichTextBox1 does not close the window.
        If Not closingValue AndAlso Not ContainsFocus Then Me.Close()
    End Sub

    ' Closing moves the focus, which raises LostFocus again (under Mono); the window closes once.
    Private closingValue As Boolean
    Private Sub F1HelpWindow_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        closingValue = True
    End Sub
    Function ScreenResolution() As String
        Dim intWidth As Integer = Screen.PrimaryScreen.Bounds.Width
        Dim intHeight As Integer = Screen.PrimaryScreen.Bounds.Height
        ' Formats the result as width X height, for example 1024 X 768.
        Return intWidth & " X " & intHeight
    End Function
End Class
