Imports System.Runtime.InteropServices

''' <summary>
''' A control that shows the image of the first of its custom images whose range holds its value.
''' </summary>
<ComVisible(False)> _
Public Interface ICustomImageControl(Of T)
    Property CustomImages() As CustomImageItemCollection(Of T)
    Property Value() As T
End Interface
