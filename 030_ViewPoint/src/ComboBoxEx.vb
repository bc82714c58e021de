Friend Class ComboBoxEx
    Inherits ComboBox
    ''' <summary>
    ''' image list that will display icons in the combo box. the combo box doesnt
    ''' manage indexes to the image list. you must do that. leave the image index of each
    ''' the items empty and this collection wil be ignored.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ImageList() As ImageList
        Get
            Return mvarimageList
        End Get
        Set(ByVal Value As ImageList)
            mvarimageList = Value
        End Set
    End Property
    Private mvarimageList As ImageList

    Public Sub New()
    End Sub

    Protected Overrides Sub OnDrawItem(ByVal ea As DrawItemEventArgs)
        'if no images then just call the base and be done.

        If mvarimageList Is Nothing Then
            MyBase.OnDrawItem(ea)
            Return
        End If

        'draw standard stuff
        ea.DrawBackground()
        ea.DrawFocusRectangle()

        Dim ci As ComboBoxExItem
        Dim imageSize As Size = ImageList.ImageSize
        Dim bounds As Rectangle = ea.Bounds
        Dim ind As Integer = 0
        Dim textBrush As New SolidBrush(ea.ForeColor)
        Try
            'get the combobox item
            ci = CType(Items(ea.Index), ComboBoxExItem)

            'calvulate an indent
            If (bounds.Top > (bounds.Height - 1)) Then
                ' Each level indents by 8 pixels. For example, Indentation 2 gives 16 pixels.
                ind = ci.Indentation * 8
            End If

            'draw the image and string
            If ci.ImageIndex <> -1 Then
                ImageList.Draw(ea.Graphics, bounds.Left + ind, bounds.Top, ci.ImageIndex)
                ' The text starts after the indent and image. For example, an indent of 16 and a
                ' 16-wide image put it at Left+32.
                ea.Graphics.DrawString(ci.Text, ea.Font, textBrush, bounds.Left + ind + imageSize.Width, bounds.Top)
            Else
                ea.Graphics.DrawString(ci.Text, ea.Font, textBrush, bounds.Left, bounds.Top)
            End If
        Catch
            'if control was empty
            If ea.Index <> -1 Then
                ea.Graphics.DrawString(Items(ea.Index).ToString(), ea.Font, _
                textBrush, bounds.Left + ind, bounds.Top)
            Else
                ea.Graphics.DrawString(Me.Text, ea.Font, _
                textBrush, bounds.Left, bounds.Top)
            End If
        Finally
            textBrush.Dispose()
        End Try
        ' The DrawItem event is raised after the custom drawing.
        MyBase.OnDrawItem(ea)
    End Sub


    Private Sub comboBoxEx_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.TextChanged
    End Sub
End Class






Friend Class ComboBoxExItem
    Public Property Text() As String
        Get
            Return _text
        End Get
        Set(ByVal value As String)
            _text = value
        End Set

    End Property
    Public Property ImageIndex() As Integer
        Get
            Return _imageIndex
        End Get
        Set(ByVal value As Integer)
            _imageIndex = value
        End Set

    End Property
    Public Property Indentation() As Integer
        Get
            Return _indentation
        End Get
        Set(ByVal value As Integer)
            _indentation = value
        End Set
    End Property

    Private _text As String
    Private _imageIndex As Integer
    Private _indentation As Integer

    Public Sub New()
        MyBase.New()
    End Sub


    Public Sub New(ByVal text As String)
        Me._text = text
    End Sub
    Public Sub New(ByVal text As String, ByVal imageIndex As Integer)
        Me._text = text
        Me._imageIndex = imageIndex
    End Sub

    Public Sub New(ByVal text As String, ByVal imageIndex As Integer, ByVal indentation As Integer)
        Me._text = text
        Me._imageIndex = imageIndex
        _indentation = indentation
    End Sub

    ''' <summary>
    ''' The list shows this text wherever it displays the item as a string.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return _text
    End Function
End Class
