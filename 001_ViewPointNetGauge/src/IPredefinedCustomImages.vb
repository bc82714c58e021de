''' <summary>
''' Callers get CustomImage objects from a single GetList call that returns an IList.
''' </summary>
Public Interface IPredefinedCustomImages

    Function GetList() As IList(Of CustomImage)
End Interface
