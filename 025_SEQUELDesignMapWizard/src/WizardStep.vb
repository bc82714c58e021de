''' <summary>
''' Identifiers for the wizard's steps, covering system and address selection, text, markers,
''' scripts, views and finishing.
''' </summary>
Public Enum WizardStep
    SelectSystem
    SelectAddress
    ViewMenu
    SelectBalloonText
    SelectMoreText
    SelectStandardMarkerSize
    SelectStandardMarkerId
    SelectColorMarker
    SelectCustomMarker
    SelectScriptOptions
    SaveScript
    EditText
    SaveView
    ScriptMenu
    Finish
End Enum
