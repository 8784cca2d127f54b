''' <summary>
''' Detail levels passed where StepHolder expects an Integer level.
''' </summary>
Public Enum DetailLevelEnum
    NOT_VERY_DETAILED = 1
    MILD_DETAIL = 2
    SHOW_NO_STEPS = 3
End Enum
