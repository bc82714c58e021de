''' <summary>
''' Reports whether running a view succeeded, returned no records, or failed.
''' </summary>
Public Enum RunViewProxyResultStatus
    Success
    NoRecords
    Failed
End Enum
