''' <summary>
''' Lists two colour picker choices for split buttons: system colours or web colours.
''' </summary>
Public Enum SplitButtonColorPickerType
    SystemColors
    WebColors
End Enum
