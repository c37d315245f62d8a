''' <summary>
''' The GMWB modes BizRules chooses its panels by: nothing chosen, accumulation only, payout only,
''' or accumulation followed by payout (GetAccuPayoutType).
''' </summary>
Public Enum accuGuiEnumType As Integer
    None = 0
    Accumulation = 1
    Payout = 2
    AccumulationPayout = 3
End Enum
