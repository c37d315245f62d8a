''' <summary>
''' One case of a regression case list: its ID, its case file name and whether it is run.
''' </summary>
Public Structure CaseInfo
    Public sCaseID As String
    Public sCaseName As String
    Public bCaseIncluded As Boolean
End Structure
