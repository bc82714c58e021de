' Translate returns nothing, so any result must be written into the target object passed in.
Imports System.Runtime.InteropServices

<ComVisible(False)> _
Public Interface ITranslator(Of fromType, toType)
    Sub Translate(ByVal fromParameter As fromType, ByVal toParameter As toType)
End Interface
