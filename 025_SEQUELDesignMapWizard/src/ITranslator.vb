''' <summary>
''' Generic contract that translates a source value into a supplied target and returns nothing.
''' </summary>
Public Interface ITranslator(Of fromType, toType)

    Sub Translate(ByVal fromValue As fromType, ByVal toValue As toType)

End Interface
