#Region "Enums"

''' <summary>
''' Members take implicit values from 0 in declaration order, so inserting or reordering members
''' changes any value that is stored or compared as a number.
''' </summary>
Public Enum NumericalTypes
    Number
    PercentRatio
    Percent100
    Monetary
End Enum

Public Enum MaskedTextBoxType
    Name
    Dateformat
    PlainString
    UserDefine
End Enum

Public Enum StringTextBoxType
    PhoneNumber
    SinNumber
    PostalCode
    Name
    PlainString
    Dateformat
    NumberOnly
End Enum

Public Enum ControlType
    Regular
    System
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
End Enum

Public Enum TabOrderType
    Automatic
    Database
    None
End Enum

#End Region
