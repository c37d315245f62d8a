' Declares UsageType, four values numbered from FindInTab (0) to RedFlag (3).
Imports System.Runtime.Serialization.Formatters.Binary

Public Enum UsageType
    FindInTab
    Validation
    Mandatory
    RedFlag
End Enum
