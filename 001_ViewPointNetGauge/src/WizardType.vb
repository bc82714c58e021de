''' <summary>
''' Integer flag used only inside the assembly, with two modes: Wizard is 0 and Properties is 1.
''' </summary>
Friend Enum WizardType As Integer
    Wizard = 0
    Properties = 1
End Enum
