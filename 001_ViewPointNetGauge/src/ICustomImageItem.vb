Imports System.Runtime.InteropServices

''' <summary>
''' This interface exposes a method to test if the passed value falls within
''' the range of a CustomImageFileFormatter
''' </summary>
''' <typeparam name="T">Numeric Type of the tested value</typeparam>
<ComVisible(False)> _
Public Interface ICustomImageItem(Of T)
    ''' <summary>
    ''' True when checkValue falls in this item's range. Whether the bounds are inclusive is up to
    ''' the implementer.
    ''' </summary>
    Function IsInRange(ByVal checkValue As T) As Boolean
    Property LowValue() As T
    Property HighValue() As T
    Property Image() As CustomImage
End Interface
