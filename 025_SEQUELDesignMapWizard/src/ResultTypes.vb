''' <summary>
''' Success, failure or canceled outcomes for finishing a process and for auto-complete.
''' </summary>
Public Enum FinishProcessResultType
    Success
    Failure
    Canceled
End Enum


Public Enum AutoCompleteResultType
    Success
    Failure
    Canceled
End Enum
