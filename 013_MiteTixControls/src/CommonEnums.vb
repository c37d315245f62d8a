' Enumerations shared by the control library: numeric formats, masked and plain text box kinds,
' control categories, date-of-birth handling, language, last event, highlighting and tab order.
' Several members are aliases that reuse an earlier member's value, so they are equal to that
' member when compared and cannot be told apart in a Select Case.
#Region "Enums"

Public Enum NumericalTypes
    Number
    PercentRatio
    Percent100
    Monetary
    ''' <summary>
    ''' Members without an initializer number from 0, so Number=0, PercentRatio=1, Percent100=2 and
    ''' Monetary=3; Currency, Money, CanPesosOnly and DollarValues are all 3 as well.
    ''' </summary>
    Currency = Monetary
    Money = Monetary
    CanPesosOnly = Monetary
    [Integer] = Number
    Percent = Percent100
    Percentage = Percent100
    DollarValues = Monetary
    IntegerValue = Number
    Percentages = Percent100
End Enum

Public Enum MaskedTextBoxType
    Name
    Dateformat
    PlainString
    UserDefine
    OfficePhone
    FullDisplay
    PhoneNumber
End Enum

Public Enum StringTextBoxType
    PhoneNumber
    SinNumber
    PostalCode
    Name
    PlainString
    Dateformat
    NumberOnly
    Any
    AreaCode
    FirstName
    FullString
    NameString
    NormalAlphabeticOneCaseUnderscore
    OccupationTypesSpsLName
    [ReadOnly]
    SixDigits
    Title
End Enum

Public Enum ControlType
    Regular
    System
    None
    TransientControl
    UserDefined
    Output
    Normal
    Standard
    Button
    Currency
    HtmlButton
    Numerical
    NumericalDataEntry
    QuestionControl
    Text
    Control
    Detail
    ''' <summary>
    ''' These three share Output's value 5, so ToString on any of them may return another of the
    ''' names that have that value.
    ''' </summary>
    ArrayContainer = Output ' a hidden year table the calculation reads: saved whatever its visibility
    Container = Output ' (004) the hidden lump-sum deposit table, likewise
    LifeContainer = Output ' (004) hidden fields the calculation reads and the lump-sum payout table, likewise
End Enum

Public Enum DOBBehaviorType
    DisableAge
    ClearDOBonAgeChange
    DisableDOBonAgeChange
End Enum

Public Enum LanguageTypes
    English
    French
End Enum

Public Enum LastEventType
    Enter
    Click
End Enum

Public Enum AutoHighlightType
    AutoHighlightOn
    AutoHighlightOff
    NoControl
    ''' <summary>
    ''' Font is AutoHighlightOn, value 0.
    ''' </summary>
    Font = AutoHighlightOn
End Enum

Public Enum TabOrderType
    Automatic
    Database
    None
    ''' <summary>
    ''' BySequence is Database, value 1.
    ''' </summary>
    BySequence = Database
End Enum

#End Region
