''' <summary>
''' Row item bound to the wizard's image grid, which reads its bitmap and replaces its CustomImage.
''' </summary>
Public Interface ICustomImageFileItem
    ReadOnly Property Bitmap As System.Drawing.Bitmap

    Property Image As CustomImage
End Interface
