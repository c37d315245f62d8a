' A Windows Forms text box that holds a Double, shows it formatted for en-CA or fr-CA, and checks
' it against optional minimum and maximum limits. On Enter the formatted text is replaced with the
' raw number. KeyPress and TextChanged filter what is typed, and Validating parses the text back,
' enforces the limits, commits or rejects the value, reformats it and records failures in a shared
' red-flag list keyed by the control's Name. Every assignment the control makes to Text is wrapped
' in IgnoreEvents = True/False so TextChanged leaves it alone. Many methods set the thread's
' CurrentCulture, so parsing and formatting follow Language.
Option Strict Off

Imports System.Text.RegularExpressions
Imports System.ComponentModel
Imports MiteTix.Misc

''' <summary>
''' The IRedFlagable members below delegate their stored settings to _RedFlagImpl and add this
''' control's own value and limits.
''' </summary>
<Serializable()> Public Class TextBoxNumber
    Inherits System.Windows.Forms.TextBox
    Implements IRedFlagable
#Region "        Constructor"

    'Fire when validates started (on validating).
    Public Delegate Sub ErrorActionDel(ByVal sender As Object, ByVal e As System.EventArgs)
    'Fire when validates successfully finished (on validated).
    Public Delegate Sub SuccessActionDel(ByVal sender As Object, ByVal e As System.EventArgs)
    'Fire when value changed
    Public Delegate Sub ValueChangeActionDel()
    ''' <summary>
    ''' Holds RedFlagListID, ContainerName and Description, and builds red-flag items on request.
    ''' </summary>
    Private _RedFlagImpl As New RedFlagImpl()

#Region "Session Variables"
    ''' <summary>
    ''' Records whether Enter or Click came last, so only the first click after gaining focus
    ''' reapplies the selection.
    ''' </summary>
    Private lastEvent As LastEventType
    Private IsFirstTimeEnter As Boolean = True
    ''' <summary>
    ''' Starts True, so TextChanged filters nothing until a method such as FormatText or
    ''' UnFormatText first resets it to False.
    ''' </summary>
    Private IgnoreEvents As Boolean = True ' true if it is in the process of setting new text
    ''' <summary>
    ''' The number shown in the box. It matches ValueValue after a successful validation, but after
    ''' a failed one it holds the rejected number so that number stays visible in ErrorForeColor.
    ''' </summary>
    Private DisplayValue As Double
    ''' <summary>
    ''' Shown by DisableWithSymbol. ValidateMinMax2 skips it, and Enable and EnabledChanged clear it
    ''' when the control is enabled again.
    ''' </summary>
    Public TargetSymbol As String = "???" '??? store value when empty
    Public RegularForeColor As System.Drawing.Color = SystemColors.WindowText
    Public ErrorForeColor As System.Drawing.Color = Color.Red
    Public InactiveForeColor As System.Drawing.Color = SystemColors.WindowText
    Public RegularBackColor As System.Drawing.Color = SystemColors.Window
    Public BackColorBackup As System.Drawing.Color

#End Region
    ' Public Events
    <Description("Fires when the Text property is set to a value which is valid regarding the current partial regular expression pattern."), _
     Category("MiteTix")> Public Event ValidationSucceeded As SuccessActionDel
    <Description("Fires when the Text property is set to a value which is not valid against the current partial regular expression pattern."), _
     Category("MiteTix")> Public Event ValidationFailed As SuccessActionDel
    <Category("MiteTix"), _
     Description("Fires when the Text property is set to a value which is not valid against the current partial regular expression pattern.")> Public Event ValueChanged As ValueChangeActionDel

    Public OwnerForm As System.Windows.Forms.Form
    ' protected Session Variables
    Protected HasMinValue As Boolean = True
    Protected HasMaxValue As Boolean = True
    ''' <summary>
    ''' With HasMin and HasMax both True by default, a new control accepts only values from 0 to
    ''' 100000 inclusive.
    ''' </summary>
    Protected MinValueValue As Double = 0
    Protected MaxValueValue As Double = 100000
    Protected FormatStringValue As String = ""
    ''' <summary>
    ''' Digits after the decimal separator, kept in 0..10 by the DecimalPoint property. It drives
    ''' the format string, the KeyPress pattern and the rounding done in Validating.
    ''' </summary>
    Protected DecimalPointValue As Integer = 0
    ''' <summary>
    ''' The committed value, changed only by Value, ValueSlient, a successful Validating, Enable and
    ''' the reset methods.
    ''' </summary>
    Protected ValueValue As Double
    ''' <summary>
    ''' Copy of the last committed value; Enable and EnabledChanged restore it when RetainValue is
    ''' True. The reset methods save the old value here before zeroing ValueValue.
    ''' </summary>
    Protected BackupValue As Double
    ''' <summary>
    ''' The value before the last commit; IsChanged compares it with ValueValue.
    ''' </summary>
    Protected PreviousValueValue As Double
    Protected NumberTypeValue As NumericalTypes
    Protected AllowEmptyValue As Boolean = False '1 = yes ; 0 = no
    Protected AllowValidateValue As Boolean = True '1 = yes ; 0 = no
    Protected IsChangedValue As Boolean = False
    Protected IsShowingSameValue As Boolean = False
    Protected AutoHighlightValue As Boolean = True
    Protected RegularExpressionValue As String = ""
    Protected PromptMessageValue As String = ""
    Protected ValidationErrorMessageValue As String = ""
    Protected F1HelpMessageValue As String = ""
    Protected StatusBarControlObject As Control
    Protected LanguageValue As LanguageTypes = LanguageTypes.English
    Protected HasErrorValue As Boolean = False
    Protected CaptionValue As String = ""
    Private ShowPromptMessageIIValue As Boolean = True
    Protected RetainValueValue As Boolean = False
    Protected ControlTypeValue As ControlType
    ''' <summary>
    ''' Strings substituted into the prompt: element 0 replaces "{1}", element 1 replaces "{2}", and
    ''' so on.
    ''' </summary>
    Protected PromptValuesValue() As String

    Public Sub New()
        MyBase.New()
        RegularExpressionValue = ""
        ' An empty ContextMenu takes the place of the text box's built-in Cut/Copy/Paste menu.
        Me.ContextMenu = New ContextMenu()
        ' Picks the input pattern for the default language and decimal count.
        SetInputFormat()
        ' Captures the back color the base TextBox starts with.
        BackColorBackup = Me.BackColor
    End Sub

#End Region
    <Description("Errors List ID"), Category("MiteTix"), DefaultValue("main")> Public Property RedFlagListID() As String Implements IRedFlagable.RedFlagListID
        Get
            Return _RedFlagImpl.RedFlagListID
        End Get
        Set(ByVal value As String)
            _RedFlagImpl.RedFlagListID = value
        End Set
    End Property
    <Category("MiteTix"), Description("Container")> Public Property ContainerName() As String Implements IRedFlagable.ContainerName
        Get
            Return _RedFlagImpl.ContainerName
        End Get
        Set(ByVal value As String)
            _RedFlagImpl.ContainerName = value
        End Set
    End Property
    <Category("MiteTix"), Description("Control Description")> Public Property Description() As String Implements IRedFlagable.Description
        Get
            Return _RedFlagImpl.Description
        End Get
        Set(ByVal value As String)
            _RedFlagImpl.Description = value
        End Set
    End Property
    ''' <summary>
    ''' An empty list ID gives Nothing, and Validating then skips all red-flag work.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> Public Function GetRedFlagList() As RedFlagList Implements IRedFlagable.GetRedFlagList
        Dim list As RedFlagList = Nothing
        If Me.RedFlagListID.Length > 0 Then
            list = RedFlagListManager.GetList(Me.RedFlagListID)
        End If
        Return list
    End Function
    Public Function CreateRedFlagItem() As RedFlagItem Implements IRedFlagable.CreateRedFlagItem
        ' Passes the committed Value, not the typed text; Validating overwrites the item's
        ' CurrentValue with the rejected number.
        Return _RedFlagImpl.CreateRedFlagItem(Me.Name, Me.ContainerName, Me.Description, CType(Me.Value, String), CType(MaxValue, String), CType(MinValue, String), 0, Me)
    End Function
    ''' <summary>
    ''' Checks the current text, not the committed Value, and sets HasErrorValue as a side effect.
    ''' Non-numeric text parses to 0, so "abc" counts as valid whenever 0 lies within the limits.
    ''' </summary>
    Public Function IsValueValid() As Boolean Implements IRedFlagable.IsValueValid
        Try
            Dim tmpValue As Double = ConvertTextToDouble()
            Return ValidateMinMax(tmpValue)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Red-flag checks apply only while the control is both enabled and visible.
    ''' </summary>
    Public Function IsRedFlagEnabled() As Boolean Implements IRedFlagable.IsRedFlagEnabled
        Return (Me.Enabled AndAlso Me.Visible)
    End Function

    <Description(""), DefaultValue(0), Category("MiteTix"), Browsable(True)> Public Property ControlType() As ControlType
        Get
            Return ControlTypeValue
        End Get
        Set(ByVal Value As ControlType)
            ControlTypeValue = Value
        End Set
    End Property
    <Description(""), DefaultValue(False), Category("MiteTix"), Browsable(True)> Public Property RetainValue() As Boolean
        Get
            Return RetainValueValue
        End Get
        Set(ByVal Value As Boolean)
            RetainValueValue = Value
        End Set
    End Property
    <Browsable(False)> Public Property Caption() As String
        Get
            Return CaptionValue
        End Get
        Set(ByVal Value As String)
            CaptionValue = Value
        End Set
    End Property
    <Category("MiteTix"), Description("Indicate whether the control's text is highlighted when focused."), DefaultValue(True)> Public Property AutoHighlight() As Boolean
        Get
            Return AutoHighlightValue
        End Get
        Set(ByVal Value As Boolean)
            AutoHighlightValue = Value
        End Set
    End Property
    <Category("MiteTix"), Description("Language Setting"), DefaultValue(True)> Public Property Language() As LanguageTypes
        Get
            Return LanguageValue
        End Get
        Set(ByVal Value As LanguageTypes)
            LanguageValue = Value
            ' The culture is set on the whole current thread, so other code running on the UI
            ' thread sees it as well. The input pattern is then rebuilt and DisplayValue is
            ' reformatted.
            System.Threading.Thread.CurrentThread.CurrentCulture = GetCultureInfo(Language)
            SetInputFormat()
            FormatText()
        End Set
    End Property
    <Category("MiteTix"), Description("Show PromptMessageII (Limit Value)"), DefaultValue(True)> Public Property ShowPromptMessageII() As Boolean
        Get
            Return ShowPromptMessageIIValue
        End Get
        Set(ByVal Value As Boolean)
            ShowPromptMessageIIValue = Value
        End Set
    End Property
    <Category("MiteTix"), Description("Validate Switch"), DefaultValue(True)> Public Property AllowValidate() As Boolean
        Get
            Return AllowValidateValue
        End Get
        Set(ByVal Value As Boolean)
            AllowValidateValue = Value
        End Set
    End Property
    <Category("MiteTix"), Description("Control Numerical Type"), DefaultValue(0)> Public Property NumberType() As NumericalTypes
        Get
            Return NumberTypeValue
        End Get
        Set(ByVal Value As NumericalTypes)
            ' Reformats right away: in English with two decimals, 1234.5 becomes "$ 1,234.50" once
            ' the type is Monetary.
            NumberTypeValue = Value
            SetInputFormat()
            FormatText()
        End Set
    End Property
    <Category("MiteTix"), Description("If want to allow empty value, set it true"), _
    DefaultValue(False)> Public Property AllowEmpty() As Boolean
        Get
            Return AllowEmptyValue
        End Get
        Set(ByVal Value As Boolean)
            AllowEmptyValue = Value
        End Set
    End Property
    <DefaultValue(""), Description("FormatString. #,###"), _
     Category("MiteTix"), System.ComponentModel.Browsable(False)> Public Property FormatString() As String
        Get
            Return FormatStringValue
        End Get
        Set(ByVal Value As String)
            FormatStringValue = Value
        End Set
    End Property
    ''' <summary>
    ''' Hidden from the designer; reads and writes go straight to the base TextBox.
    ''' </summary>
    <System.ComponentModel.Browsable(False), Description(""), DefaultValue(""), Category("MiteTix")> Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal Value As String)
            MyBase.Text = Value
        End Set
    End Property
    <DefaultValue(True), Category("MiteTix"), Description("If want to validate minimum value, set this true")> Public Property HasMin() As Boolean
        'Pre : none
        'Post : return Always Min validation flag.
        Get
            Return HasMinValue
        End Get
        Set(ByVal Value As Boolean)
            HasMinValue = Value
        End Set
    End Property
    <DefaultValue(True), Category("MiteTix"), Description("If want to validate maximum value, set this true")> Public Property HasMax() As Boolean
        'Pre : none
        'Post : return Always Max validation flag.
        Get
            Return HasMaxValue
        End Get
        Set(ByVal Value As Boolean)
            HasMaxValue = Value
        End Set
    End Property
    <DefaultValue(0), Category("MiteTix"), Description("Minimum Value")> Public Property MinValue() As Double
        'Pre : none
        'Post : return Always Min value.
        Get
            Return MinValueValue
        End Get
        Set(ByVal Value As Double)
            MinValueValue = Value
        End Set
    End Property
    <DefaultValue(100000), Description("Maximum Value"), Category("MiteTix")> Public Property MaxValue() As Double
        'Pre : none
        'Post : return Always Max value.
        Get
            Return MaxValueValue
        End Get
        Set(ByVal Value As Double)
            MaxValueValue = Value
        End Set
    End Property
    <DefaultValue(0), Description("Number of Digit of Decimal Point"), _
        Category("MiteTix")> Public Property DecimalPoint() As Integer
        'Pre : none
        'Post :  returns current set decimalpoint value is. It should be 0 <= x <= 10
        Get
            Return DecimalPointValue
        End Get
        Set(ByVal Value As Integer)
            ' Clamps the input, so 12 gives 10 and -3 gives 0. The shown text keeps its old
            ' decimals until the next FormatText call.
            DecimalPointValue = Math.Max(Math.Min(10, Value), 0)
            If DecimalPointValue = 0 Then
                RegularExpressionValue = "[0-9\b\x20]" 'get rid of the decimal point
            Else
                RegularExpressionValue = "[0-9/.\b\x20]"
            End If
        End Set
    End Property
    <Category("MiteTix"), Description("Change Value and update text format"), DefaultValue(0)> Public Property Value() As Double
        'Pre : none
        'Post :  returns current Double value.
        'update the value property with new Double value
        Get
            Return ValueValue
        End Get
        Set(ByVal Value As Double)
            ' An out-of-range value is ignored, and the old Value and text remain, but HasError
            ' becomes True. For example, 150000 against the default MaxValue of 100000. Unlike
            ' Validating, no rounding is done here.
            If ValidateMinMax(Value) Then
                PreviousValueValue = ValueValue
                ValueValue = Value
                BackupValue = ValueValue
                DisplayValue = ValueValue
                FormatText()
            End If
        End Set
    End Property
    <Category("MiteTix"), Description("Behind Current Value (double)"), DefaultValue(0), Browsable(False)> Public Property ValueSlient() As Double
        'Pre : none
        'Post :  returns current Double value.
        'update the value property with new Double value
        Get
            Return ValueValue
        End Get
        Set(ByVal Value As Double)
            ' Same as Value, but Text is not reformatted; the box keeps showing its old text until
            ' the next format or Enter.
            If ValidateMinMax(Value) Then
                PreviousValueValue = ValueValue
                ValueValue = Value
                BackupValue = ValueValue
                DisplayValue = ValueValue
            End If
        End Set
    End Property
    <Category("MiteTix"), Description("Behind Value (double)"), DefaultValue(0)> Public ReadOnly Property PreviousValue() As Double
        'Pre : none
        'Post :  returns current Double value.
        Get
            Return PreviousValueValue
        End Get
    End Property
    ''' <summary>
    ''' Recomputed on each read. If Value is 5 and the user types 7 and leaves, Previous becomes 5
    ''' and Value 7, giving True. Leaving again without edits gives Previous 7 and Value 7, so
    ''' False.
    ''' </summary>
    <Category("MiteTix"), Description("Is Value Changed "), DefaultValue(True)> Public ReadOnly Property IsChanged() As Boolean
        Get
            Return CheckValueChange()
        End Get
    End Property
    <Category("MiteTix"), Description("is Showing Same value as value behind"), DefaultValue(True)> Public ReadOnly Property IsShowingSame() As Boolean
        Get
            Return IsShowingSameValue
        End Get
    End Property
    <Category("MiteTix"), Description("is Showing Same value as value behind"), DefaultValue(True), Browsable(False)> Public ReadOnly Property HasError() As Boolean
        Get
            Return HasErrorValue
        End Get
    End Property
    <Category("MiteTix"), Description("StatusBar Control"), DefaultValue("")> Public Property StatusBarControl() As Control
        Get
            Return StatusBarControlObject
        End Get
        Set(ByVal Value As Control)
            StatusBarControlObject = Value
        End Set
    End Property
    <Category("MiteTix"), Description("Regular Expression"), DefaultValue("")> Public Property RegularExpression() As String
        'Pre : none
        'Post : Gets/sets Regular Expression String.
        Get
            Return RegularExpressionValue
        End Get
        Set(ByVal Value As String)
            RegularExpressionValue = Value
        End Set
    End Property
    <Category("MiteTix"), Description("Prompt Message. This value is used for message on status bar."), _
        DefaultValue("")> Public Property PromptMessage() As String
        Get
            Return PromptMessageValue
        End Get
        Set(ByVal Value As String)
            PromptMessageValue = Value
        End Set
    End Property
    <Category("MiteTix"), Description("")> Public ReadOnly Property PromptMessageII() As String
        Get
            Dim str As String = MessagePrompt()
            Return str
        End Get

    End Property
    <Category("MiteTix"), Description("")> Public Property PromptValues() As String()
        Get
            Return PromptValuesValue
        End Get
        Set(ByVal Value As String())
            PromptValuesValue = Value
        End Set
    End Property
    <Category("MiteTix"), Description("Validation Error Message. This value is used for message on status bar."), _
    DefaultValue("")> Public Property ValidationErrorMessage() As String
        Get
            Return ValidationErrorMessageValue
        End Get
        Set(ByVal Value As String)
            ValidationErrorMessageValue = Value
        End Set
    End Property
    <Category("MiteTix"), Description("F1 Help message. This value shows when click F1."), _
     DefaultValue("")> Public Property F1HelpMessage() As String
        Get
            Return F1HelpMessageValue
        End Get
        Set(ByVal Value As String)
            F1HelpMessageValue = Value
        End Set
    End Property
    ' Convert language 
    Private Function GetCultureInfo(ByVal l As LanguageTypes) As System.Globalization.CultureInfo
        ' Passing False ignores the Windows user's regional overrides, so separators come only
        ' from the culture's defaults. Any language other than English gets fr-CA.
        If l = LanguageTypes.English Then
            Return New System.Globalization.CultureInfo("en-CA", False) '(Basically give en-CA default currency and date format  =>  10,000.00)
        Else
            Return New System.Globalization.CultureInfo("fr-CA", False)  '(Basically give fr-CA default currency and date format  =>  10 000,00)
        End If
    End Function
    'Validate the value in the range.
    Public Sub ValidateMinMax2()
        ' On failure only the color and DisplayValue change; Text and ValueValue are left as they
        ' are. On success the text is rewritten from DisplayValue, which this method does not
        ' update from the parsed text.
        If Me.Text.Length > 0 Then
            If Text = TargetSymbol Then Exit Sub
            Dim isValid As Boolean = True
            Dim tmpString As Double = ConvertTextToDouble()
            isValid = ValidateMinMax(tmpString)
            If isValid Then
                Me.ForeColor = RegularForeColor
                Me.FormatText()
            Else
                Me.ForeColor = ErrorForeColor
                DisplayValue = tmpString
            End If
        End If
    End Sub
    ' should be pass validating regular expression, and if it pass expression, just do double value checking
    Private Sub ValidateOnEvent()
        ValidateMinMax()
    End Sub
    'Validate the value in the range.
    Private Function ValidateMinMax() As Boolean
        ' With AllowEmpty, blank text passes without parsing; otherwise blank text parses to 0 and
        ' is range-checked. When AllowValidate is False, this returns True and leaves
        ' HasErrorValue untouched.
        Dim isValid As Boolean = True
        If (AllowValidateValue) Then
            If AllowEmptyValue And (Text.Trim().Length = 0) Then Return isValid
            Dim tmpString As Double = ConvertTextToDouble()
            isValid = ValidateMinMax(tmpString)
        End If
        Return isValid
    End Function
    'Validate the value in the range.
    Private Function ValidateMinMax(ByVal number As Double) As Boolean
        ' Here AllowValidate False also clears HasErrorValue. With Min 10 and Max 20, 25 passes
        ' the minimum check but fails the maximum check, so the result is False and HasError
        ' becomes True.
        Dim isValid As Boolean = True
        If (AllowValidateValue) Then
            isValid = ValidateMin(number)
            isValid = isValid And ValidateMax(number)
        End If
        If isValid Then
            Me.HasErrorValue = False
        Else
            Me.HasErrorValue = True
        End If
        Return isValid
    End Function

    'Validate the value in the range of Minimum
    Private Function ValidateMin(ByVal number As Double) As Boolean
        ' The minimum is inclusive: with MinValue 0, a value of 0 passes. When HasMin is False,
        ' every number passes.
        Dim isValid As Boolean = False
        If HasMin Then
            If number >= MinValueValue Then
                isValid = True
            Else
                isValid = False
            End If
        Else
            isValid = True
        End If
        Return isValid
    End Function

    'Validate the value in the range of Maximum
    Private Function ValidateMax(ByVal number As Double) As Boolean
        Dim isValid As Boolean = False
        If HasMax Then
            If number <= MaxValueValue Then
                isValid = True
            Else
                isValid = False
            End If
        Else
            isValid = True
        End If
        Return isValid
    End Function
#Region "Convert Display String to Double"
    'Support format :10,000 $,   10 ,  $10, 000
    ' 1. Convert the String to double value
    ' 2. Format the double
    'Delete space and $,
    Private Function ConvertTextToDouble() As Double
        Return ConvertTextToDouble(Text)
    End Function
    ''' <summary>
    ''' Strips "%" and "$", then parses in the Language's culture. Text that IsNumeric rejects gives
    ''' 0 without raising an error, so callers cannot tell "abc" from "0".
    ''' </summary>
    Private Function ConvertTextToDouble(ByVal tmpString As String) As Double
        Dim value As Double = 0
        If Not tmpString Is Nothing Then
            tmpString = tmpString.Trim()
            If tmpString.Length > 0 Then
                tmpString = UnFormatString(tmpString)
                System.Threading.Thread.CurrentThread.CurrentCulture = GetCultureInfo(Language)
                ' In English, "$ 40" reaches here as "40" and "12.5 %" as "12.5".
                If IsNumeric(tmpString) Then
                    value = CDbl(tmpString)
                End If
            End If
        End If
        ' Applies to blank text too, where 0 stays 0. "12.5 %" gives 12.5, then 0.125 for
        ' PercentRatio.
        If NumberTypeValue = NumericalTypes.PercentRatio Then
            value = value / 100
        End If
        Return value
    End Function
#End Region
    'Set Value and update text format
    Private Sub FormatText()
        'Pre :  current value should be a legal.
        'Post :  
        'Update the value to the text box and format the text
        IgnoreEvents = True
        ' Shows DisplayValue, not ValueValue. The flag keeps TextChanged's backspace filtering off
        ' the formatted text this control writes.
        Me.Text = GetFormatText(Me.DisplayValue)
        IgnoreEvents = False
    End Sub
    ''' <summary>
    ''' Separators come from en-CA or fr-CA. English Monetary with two decimals turns 1234.5 into "$
    ''' 1,234.50". French Monetary first formats as "$ 1 234,50", then moves the symbol to the end.
    ''' A Language that matches neither case yields an empty string.
    ''' </summary>
    Private Function GetFormatText(ByVal v As Double) As String
        Dim FormatText As String = String.Empty
        Select Case LanguageValue
            Case LanguageTypes.English
                System.Threading.Thread.CurrentThread.CurrentCulture = GetCultureInfo(Language)
                FormatText = Format(v, GetFormatString)
            Case LanguageTypes.French
                System.Threading.Thread.CurrentThread.CurrentCulture = GetCultureInfo(Language)
                FormatText = Me.ConvertToFrenchFormat(Format(v, GetFormatString))
        End Select
        Return FormatText
    End Function
    'Prev : None
    'post : Unformat the text
    Public Sub UnFormatText()
        IgnoreEvents = True
        ' Shows DisplayValue in the current culture with no formatting: 12345.6 appears as
        ' "12345.6" or "12345,6". For PercentRatio this is the percent (15 for a stored ratio
        ' of 0.15), as shown when formatted.
        If NumberTypeValue = NumericalTypes.PercentRatio Then
            Me.Text = (DisplayValue * 100).ToString
        Else
            Me.Text = DisplayValue.ToString
        End If
        IgnoreEvents = False
    End Sub
    'Pre : str = string for unformatting
    'Post :  return value = string after formatting
    Private Function UnFormatString(ByVal s As String) As String
        ' Only "%" and "$" are removed. Group and decimal separators stay, for IsNumeric and CDbl
        ' to interpret in the current culture.
        Dim tmpString As String = ""
        If Not s Is Nothing Then
            tmpString = Trim$(s)
            tmpString = Replace(tmpString, "%", "")
            tmpString = Trim$(tmpString)
            tmpString = Replace(tmpString, "$", "")
            tmpString = Trim$(tmpString)
        End If
        Return tmpString
    End Function
    'Pre : none
    'Post : remove anything except numbers and decimal point
    Private Function RremoveNonNumberString(ByVal s As String) As String
        ' Keeps digits and "." whatever the culture: "$1,234.5" becomes "1234.5", and "1 234,5"
        ' becomes "12345".
        Dim i As Integer = 0
        Dim tmpString As String = ""
        Dim tmpChar As String = ""
        System.Threading.Thread.CurrentThread.CurrentCulture = GetCultureInfo(Language)
        For i = 1 To s.Length
            tmpChar = Mid(s, i, 1)
            If IsNumeric(tmpChar) Then
                tmpString += tmpChar
            Else
                If tmpChar = "." Then
                    tmpString += tmpChar
                End If
            End If
        Next
        Return tmpString
    End Function
    ' get double value base on DecimalPointValue
    'Pre : DecimalPointValue between 0 and 10
    '       Language=english (LanguageValue = 0) or French (LanguageValue = 1)
    'Post : return formated double number
    Private Function GetFormatString() As String
        ' Builds a .NET custom format. For example, Number with two decimals gives "#,##0.00", and
        ' Monetary with zero decimals gives "$ #,##0".
        Dim DefaultFormat As String = String.Empty
        Select Case NumberTypeValue
            'like "#,###.00"
            Case NumericalTypes.Number, NumericalTypes.PercentRatio, NumericalTypes.Percent100
                DefaultFormat = "#,##0"
            Case NumericalTypes.Monetary
                DefaultFormat = "$ #,##0"
        End Select

        ' Each decimal adds a fixed "0", so trailing zeros always show: 3 with two decimals reads
        ' "3.00".
        If (DecimalPointValue > 0) Then
            DefaultFormat += "."

            For n As Integer = 1 To DecimalPointValue
                DefaultFormat += "0"
            Next
        End If
        ' An unescaped "%" multiplies by 100 when formatting, so PercentRatio 0.125 with two
        ' decimals shows "12.50 %". The escaped "\%" in Percent100 is a literal sign, so 12.5
        ' shows "12.50 %" without scaling.
        Select Case NumberTypeValue
            Case NumericalTypes.PercentRatio
                DefaultFormat += " %"
            Case NumericalTypes.Percent100
                DefaultFormat += " \%"
        End Select
        Return DefaultFormat
    End Function
    'Pre : value is in the form like "xxx $". This function converts the value into French format "xxx $ ".
    'Post : Converted to French format.
    Private Function ConvertToFrenchFormat(ByVal formattedText As String) As String
        ' Only Monetary text is changed: "$ 1 234,50" becomes "1 234,50 $". Other types pass
        ' through as they are.
        ConvertToFrenchFormat = formattedText
        If NumberTypeValue = NumericalTypes.Monetary Then
            ConvertToFrenchFormat = Replace(ConvertToFrenchFormat, "$", "")
            ConvertToFrenchFormat = ConvertToFrenchFormat.Trim
            ConvertToFrenchFormat += " $" 'put whitespace - between number and $ symbol - .
        End If
    End Function
    ' check the value change , 
    Private Function CheckValueChange() As Boolean
        'follow the IsChange function , to check if value changed: previousvalue<>value,return true, else, return false.
        If Not ValueValue = PreviousValueValue Then
            ' Also caches the result in IsChangedValue.
            IsChangedValue = True
        Else
            IsChangedValue = False
        End If
        Return IsChangedValue
    End Function

    ''' <summary>
    ''' Reads column index 1 of the first row returned by Select(""). A DBNull gives empty text, and
    ''' no rows gives "0". Only Text is set; Value changes at the next Validating.
    ''' </summary>
    Public Sub GetText(ByVal dt As DataTable)
        Dim rws() As DataRow
        Dim rw As DataRow
        rws = dt.Select("")
        'If the datatable is not empty get the data from the data table.
        IgnoreEvents = True
        If rws.Length > 0 Then
            rw = rws(0)
            ' ItemArray(1) needs at least two columns in the table.
            If IsDBNull(rw.ItemArray(1)) Then
                Me.Text = ""
            Else
                Me.Text = rw.ItemArray(1)
            End If
        Else
            Me.Text = "0"
        End If
        IgnoreEvents = False

    End Sub
    ''' <summary>
    ''' Both languages get the same pattern; only DecimalPointValue decides whether "." is included.
    ''' </summary>
    Private Sub SetInputFormat()
        Select Case LanguageValue
            Case LanguageTypes.English
                If (DecimalPointValue > 0) Then
                    RegularExpressionValue = "[0-9/.\b\x20]"
                Else
                    RegularExpressionValue = "[0-9/\b\x20]"
                End If

            Case LanguageTypes.French
                If (DecimalPointValue > 0) Then
                    RegularExpressionValue = "[0-9/.\b\x20]"
                Else
                    RegularExpressionValue = "[0-9/\b\x20]"
                End If
        End Select
    End Sub
    'Prev : None
    'post : Return prompt message with limits
    Private Function MessagePrompt() As String
        ' With PromptMessage "Enter {1}", PromptValues {"rate"} and the default limits in English,
        ' this gives "Enter rate  Limits (0 - 100,000)". The double space comes from joining with
        ' " " to a limits string that starts with a space.
        Dim message As String = PromptMessageValue
        If (ShowPromptMessageIIValue) Then
            Dim limites As String = GetLimitsHelpString()
            If limites IsNot Nothing AndAlso limites.Length > 0 Then
                message += " " & limites
            End If
            ' Placeholders are replaced only when ShowPromptMessageII is True; otherwise the raw
            ' PromptMessage, with any "{1}" left in it, is returned.
            If Not PromptValuesValue Is Nothing Then
                For i As Integer = 1 To PromptValuesValue.Length
                    Dim sField = "{" & i.ToString & "}"
                    If InStr(message, sField) > 0 Then
                        message = Replace(message, sField, PromptValuesValue(i - 1))
                    End If
                Next
            End If
        End If
        Return message
    End Function
    'Prev : None
    'Post : empty whole control.
    Public Sub Empty()
        ' Zeroes the committed value but first saves it in BackupValue, so a later Enable with
        ' RetainValue can bring it back. Zeroing PreviousValue too makes IsChanged read False.
        HasErrorValue = False
        PreviousValueValue = 0
        BackupValue = ValueValue
        ValueValue = 0
        DisplayValue = 0
        IgnoreEvents = True
        Me.Text = ""
        IgnoreEvents = False

    End Sub
    ' re-initiate whole control - except user input texts 
    Public Sub Init()
        ' Like Empty, but also drops both limits: HasMin and HasMax become False, so any number
        ' passes until limits are set again.
        HasErrorValue = False
        PreviousValueValue = 0
        BackupValue = ValueValue
        ValueValue = 0
        DisplayValue = 0
        MinValue = 0
        MaxValue = 0
        HasMax = False
        HasMin = False
        IgnoreEvents = True
        Me.Text = ""
        IgnoreEvents = False
    End Sub
    'The textbox is empty but enabled, so just make it empty , not disable it, not change anything else, just empty the textbox.
    Public Sub EmptyFake()
        ' Only Text is cleared. Value and DisplayValue stay, so the next Enter puts DisplayValue
        ' back into the box through UnFormatText.
        IgnoreEvents = True
        Me.Text = ""
        IgnoreEvents = False
    End Sub
    ''' <summary>
    ''' The value is cleared before disabling. If the parent is also disabled, EnabledChanged then
    ''' runs its own reset and copies the already-zeroed value into BackupValue.
    ''' </summary>
    Public Sub DisableAndEmpty()
        HasErrorValue = False
        PreviousValueValue = 0
        BackupValue = ValueValue
        ValueValue = 0
        DisplayValue = 0
        IgnoreEvents = True
        Me.Text = ""
        IgnoreEvents = False
        Me.Enabled = False
    End Sub
    ''' <summary>
    ''' Enabled is set before the symbol is written, so any reset in EnabledChanged happens first,
    ''' and the symbol is what remains shown.
    ''' </summary>
    Public Sub DisableWithSymbol()
        HasErrorValue = False
        PreviousValueValue = 0
        BackupValue = ValueValue
        ValueValue = 0
        DisplayValue = 0
        Me.Enabled = False
        IgnoreEvents = True
        Me.Text = Me.TargetSymbol
        IgnoreEvents = False
    End Sub
    ' when call this function , the control already disabled, now wants to enable it. 
    Public Sub Enable()
        ' Setting Enabled to True at the end fires EnabledChanged. Unless the form-disable flag is
        ' set, that handler repeats the same restore from BackupValue and the same symbol
        ' clearing.
        If Me.Enabled = False Then
            ' get back current value 
            If RetainValueValue Then
                ValueValue = BackupValue
                DisplayValue = ValueValue
                FormatText()
            End If
            ' check the Text is the TargetSymbol "???" - ???? is disabled.
            If (Me.Text = Me.TargetSymbol) Then
                IgnoreEvents = True
                Me.Text = ""
                IgnoreEvents = False
            End If

            Me.Enabled = True
        End If

    End Sub
    ''' <summary>
    ''' Keeps Value and Text, unless EnabledChanged's disabled-parent branch clears them.
    ''' </summary>
    Public Sub Disable()
        Me.HasErrorValue = False
        Me.Enabled = False
    End Sub
    Public Sub ResetChangeFlag()
        ' original value = current value; value show change = false.
        IsChangedValue = False
        ' Makes the current value the new baseline, so IsChanged reads False until a later commit
        ' changes Value.
        PreviousValueValue = ValueValue
    End Sub
    'Pre : none
    'Post :Return LimitsHelpString
    Private Function GetLimitsHelpString() As String
        ' Both bounds are formatted like the value itself. With only a minimum of 5 in English,
        ' this returns " Limits (5 - )".
        Dim helpString As String = String.Empty
        If HasMin = False And HasMax = False Then Return helpString
        Dim minText As String = ""
        Dim maxText As String = ""
        If LanguageValue = LanguageTypes.English Then
            helpString = " Limits "
        Else
            helpString = " Limites "
        End If

        If HasMin Then
            minText = GetFormatText(MinValueValue)
        End If
        If HasMax Then
            maxText = GetFormatText(MaxValueValue)
        End If
        'Limits (10,000 $ - 20,000,000 $)
        helpString += "(" + minText + " - " + maxText + ")"
        Return helpString
    End Function

#Region "Event Handlers"
    Private Sub TextBoxNumber_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Enter
        Me.ForeColor = RegularForeColor
        Try
            ' With no StatusBarControl set, the NullReferenceException is swallowed, so the status
            ' bar is optional.
            StatusBarControlObject.Text = MessagePrompt()
        Catch ex As Exception
            'Do nothing
        End Try
        ' Replaces the formatted text with the plain number for editing: PercentRatio 0.15 shows
        ' "15", and French shows a comma as the decimal separator.
        UnFormatText()
        If (AutoHighlightValue) Then
            Me.SelectAll()
        Else
            Me.Select(Me.Text.Length, 0)
        End If
        lastEvent = LastEventType.Enter
    End Sub

    ''' <summary>
    ''' Runs on every focus loss and never sets e.Cancel, so focus moves on even when the value is
    ''' rejected. Blank text parses to 0 here, and this handler does not check AllowEmpty.
    ''' </summary>
    Private Sub TextBoxNumber_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Validating
        Dim isValid As Boolean = True
        Dim targetValue As Double = ConvertTextToDouble()
        isValid = ValidateMinMax(targetValue)
        Dim list As RedFlagList = GetRedFlagList()
        ' Any earlier flag for this control is removed first, so the list holds at most the latest
        ' failure.
        If Not list Is Nothing AndAlso list.Contains(Name) Then
            list.Remove(Name)
        End If
        If isValid Then
            Me.ForeColor = RegularForeColor
            PreviousValueValue = ValueValue
            ' Rounds to DecimalPoint digits with Math.Round's default to-even rule, so 2.5 with
            ' zero decimals commits as 2.
            ValueValue = Math.Round(targetValue, DecimalPointValue)
            BackupValue = ValueValue
            DisplayValue = ValueValue
            FormatText()
            RaiseEvent ValidationSucceeded(sender, e)

        Else
            Me.ForeColor = ErrorForeColor
            ' The committed value is kept; only the display shows the rejected number, formatted
            ' and in red, until corrected.
            DisplayValue = targetValue
            FormatText()
            If list IsNot Nothing Then
                Dim item = CreateRedFlagItem()
                item.CurrentValue = CStr(targetValue)
                list.Add(item)
            End If
            RaiseEvent ValidationFailed(sender, e)
        End If
        CheckValueChange()
    End Sub

    Private Sub TextBoxNumber_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Validated
        Try
            StatusBarControlObject.Text = ""
        Catch ex As Exception
            'Do Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Builds the text as it would look after this key, with any selection replaced and the
    ''' character inserted at the caret, then rejects the key if that text fails the pattern. Pasted
    ''' text does not pass through KeyPress.
    ''' </summary>
    Private Sub TextBoxNumber_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        'Pre : None
        'Post : Allow only number, (+, -) and  '$'
        Dim listAllow As String = String.Empty

        'Check for Decimal points
        If Me.Language = LanguageTypes.English Then
            listAllow = CType(IIf(Me.DecimalPointValue > 0, String.Format("\.?[\b]?([0-9]){{0,{0}}}[\b]?", Me.DecimalPointValue), ""), String)
        ElseIf Me.Language = LanguageTypes.French Then
            listAllow = CType(IIf(Me.DecimalPointValue > 0, String.Format(",?[\b]?([0-9]){{0,{0}}}[\b]?", Me.DecimalPointValue), ""), String)

        End If

        'If the current input is right, then text will not change 
        'build validate text, 
        'Check the current input char is accepted or not.
        Dim validationText As String
        ' Typing over a selection replaces it, so the selected characters are removed before the
        ' key is inserted.
        If Me.SelectionLength > 0 Then
            validationText = Me.Text.Remove(Me.SelectionStart, Me.SelectionLength)
        Else
            validationText = Me.Text
        End If

        If Me.SelectionStart < validationText.Length Then
            validationText = validationText.Insert(Me.SelectionStart, CType(e.KeyChar, String))
        Else
            validationText = validationText + CType(e.KeyChar, String)
        End If

        ' English with two decimals gives ^[\b]?[+|-]?\b?[0-9\b]*\.?[\b]?([0-9]){0,2}[\b]?$, so
        ' typing "3" at the end of "12.45" is rejected. Inside brackets \b is the backspace
        ' character, which lets the Backspace key's KeyChar through; outside brackets it is a word
        ' boundary.
        Dim DecimalPointMatcher As String = String.Format("^[\b]?[+|-]?\b?[0-9\b]*{0}$", listAllow)

        If Not Regex.IsMatch(validationText, DecimalPointMatcher) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Acts only on user edits. When the text does not start with "-" and is not numeric in the
    ''' current culture, a simulated Backspace deletes the character before the caret: "12a" typed
    ''' at the end goes back to "12".
    ''' </summary>
    Private Sub TextBoxNumber_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.TextChanged
        'Post : Only accepts '$' at the end of value
        If Not IgnoreEvents Then
            System.Threading.Thread.CurrentThread.CurrentCulture = GetCultureInfo(Me.Language)
            Dim senderText As String = sender.Text
            ' A lone "-" passes, so a sign can be typed first. Empty text fails IsNumeric, so
            ' clearing the box sends one backspace that has nothing to delete.
            If (senderText.Length > 0 AndAlso senderText.Substring(0, 1) = "-") OrElse IsNumeric(senderText) Then
                'no thousands separator in English: remove the comma just typed
                If Me.Language = LanguageTypes.English AndAlso Me.SelectionStart > 0 AndAlso Me.Text.Substring(Me.SelectionStart - 1, 1) = "," Then
                    Try
                        ' Deletes a comma just left of the caret in English: "1," becomes "1".
                        System.Windows.Forms.SendKeys.SendWait("{BS}")
                    Catch ex As Exception
                        'Do Nothing
                    End Try
                    Return
                End If
            Else
                Try
                    System.Windows.Forms.SendKeys.SendWait("{BS}")
                Catch ex As Exception
                    'Do nothing
                End Try
            End If
        End If
    End Sub
    Private Sub TextBoxNumber_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' The help window is shown non-modally, 10 pixels right of the control's left edge and 3
        ' pixels below its bottom edge, in screen coordinates. Nothing appears when F1HelpMessage
        ' is empty.
        If e.KeyCode = Keys.F1 Then
            If F1HelpMessageValue.Length > 0 Then
                Dim msg As New F1HelpWindow
                msg.F1HelpMessage = F1HelpMessageValue
                msg.Location = Me.PointToScreen(New Point(10, Me.Height + 3))
                msg.Show()
                msg.Focus()
            End If
        ElseIf e.KeyCode = Keys.Back Then
        End If
    End Sub
    Private Sub TextBoxNumber_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        ' A mouse click moves the caret after Enter has set the selection, so the first click
        ' reapplies select-all or caret-at-end. Later clicks are left alone.
        If lastEvent = LastEventType.Enter Then
            If AutoHighlightValue Then
                Me.SelectAll()
            Else
                Me.Select(Me.Text.Length, 0)
            End If
        End If
        lastEvent = LastEventType.Click
    End Sub

    ''' <summary>
    ''' Set while the whole form is disabled because it shows a modal dialog (Mono disables the
    ''' owner form itself); the value is kept through it.
    ''' </summary>
    Private disabledWithForm As Boolean

    ''' <summary>
    ''' Handles five cases. Disabled because the form is disabled: remember that and keep
    ''' everything. Disabled with a disabled parent: clear the value as Empty does. Otherwise
    ''' disabled: nothing. Re-enabled after a form-disable: clear the flag and skip the restore.
    ''' Otherwise re-enabled: restore and clear the symbol.
    ''' </summary>
    Private Sub TextBoxNumber_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.EnabledChanged
        ' if the textbox is disabled
        If Not Me.Enabled Then
            ' Checked before the parent, so a modal dialog that disables the form never clears the
            ' value, even when the parent is disabled too.
            If FindForm() IsNot Nothing AndAlso Not FindForm().Enabled Then
                disabledWithForm = True
            ' start disable, if the parent is also disabled, empty and disable the number textbox
            ElseIf Not Me.Parent Is Nothing AndAlso Not Me.Parent.Enabled Then
                ' The same reset as Empty: BackupValue keeps the old value before ValueValue and
                ' Text are cleared.
                HasErrorValue = False
                PreviousValueValue = 0
                BackupValue = ValueValue
                ValueValue = 0
                DisplayValue = 0
                IgnoreEvents = True
                Me.Text = ""
                IgnoreEvents = False
            End If
        ElseIf disabledWithForm Then
            ' Ending a form-wide disable leaves Value and Text exactly as they were.
            disabledWithForm = False
        Else ' start enable. 
            ' With RetainValue, the value saved in BackupValue by the last commit or reset is
            ' shown again.
            If RetainValueValue Then
                ValueValue = BackupValue
                DisplayValue = ValueValue
                FormatText()
            End If
            ' check the Text is the TargetSymbol "???" - ???? is disabled.
            If (Me.Text = Me.TargetSymbol) Then
                IgnoreEvents = True
                Me.Text = ""
                IgnoreEvents = False
            End If
            Me.Enabled = True
        End If
    End Sub
#End Region
End Class
