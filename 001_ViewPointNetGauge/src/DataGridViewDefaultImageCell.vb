''' <summary>
''' DataGridViewDefaultImageCell controls no image by default.
''' </summary>
''' <remarks>The DataGridViewImageCell in the toolbox defaults to a 
''' red X on a white background, which doesn't go well with a system
''' preference image or No Images message.</remarks>
Friend Class DataGridViewDefaultImageCell
    Inherits DataGridViewImageCell
#Region " Properties "
    ''' <summary>
    ''' New rows show no image instead of the default placeholder described above.
    ''' </summary>
    Public Overrides ReadOnly Property DefaultNewRowValue() As Object
        Get
            Return Nothing
        End Get
    End Property

#End Region

End Class
