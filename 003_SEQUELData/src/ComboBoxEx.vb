''' <summary>
''' Draws an ImageList image before each item's text. OnDrawItem is only called when DrawMode is
''' owner-drawn.
''' </summary>
Friend Class ComboBoxEx
	Inherits System.Windows.Forms.ComboBox

#Region "ComboBoxEx Stuff"

	' *********************************************
	'  Private vars
	' *********************************************

	Private mvarimageList As ImageList

	' *********************************************
	'  Public vars
	' *********************************************

	Public Property ImageList() As ImageList
		Get
			Return Me.mvarimageList
		End Get
		Set(ByVal Value As ImageList)
			Me.mvarimageList = Value
		End Set
	End Property

	' *********************************************
	'  Event overrides
	' *********************************************

	Protected Overrides Sub OnDrawItem(ByVal ea As System.Windows.Forms.DrawItemEventArgs)

		' This is the DrawItem Event used by ComboBoxEX for showing images and/or 
		' text in a specific style.

		' Remember to turn on the "Owner Drawn" property of the combobox when 
		' simply copying this as your template.

		If Me.mvarimageList Is Nothing Then
			' Without an image list, drawing falls back to the base behaviour.
			MyBase.OnDrawItem(ea)
			Return
		End If

		' *** Local Vars
		Dim item As ComboBoxExItem
		Dim sizeImage As Size
		Dim rectItem As Rectangle
		Dim intIndentation As Integer

		' *** Erase the space
		ea.DrawBackground()

		' *** If it has the focus of the user, then draw the cute dotted
		'     rectangle to represent as such.
		ea.DrawFocusRectangle()

		' *** Get Image ImageSize
		sizeImage = Me.ImageList.ImageSize

		' *** Get the rectangle of the item we are working with
		rectItem = ea.Bounds

		' *** Init indentation so only indent when it makes sense
		intIndentation = 0

		' *** See if there is an available ComboBoxEx item at this location if any
		'     This line of code may fail if my ComboBox redrew before my own Items
		'     collection was updated. So I have to place it into a Try / Catch to 
		'     solve.
		If Not ea.Index = -1 Then

			Using brushFore As New SolidBrush(ea.ForeColor)
			Try

				item = CType(Me.Items(ea.Index), ComboBoxExItem)

				' *** Indent if this is not the dropdown list at the origin.
				If rectItem.Top > rectItem.Height - 1 Then
					intIndentation = item.Indentation * 8
				End If

				' *** Draw image and text
				If Not item.ImageIndex = -1 Then

					' Draw the image
					Me.ImageList.Draw(ea.Graphics, rectItem.Left + intIndentation, rectItem.Top, item.ImageIndex)

					' Leave border for the picture and then draw the text AWAY from the top; may crop descenders.
					ea.Graphics.DrawString(item.Text, ea.Font, brushFore, rectItem.Left + intIndentation + sizeImage.Width, rectItem.Top)

				Else

					' Leave boarder for the picture place holder and then draw the text centered
					ea.Graphics.DrawString(item.Text, ea.Font, brushFore, rectItem.Left, rectItem.Top)

				End If

			Catch

				' Falls back to the item's ToString, which for a ComboBoxExItem is its Text.
				If ea.Index < Me.Items.Count Then
					' We were unable to retrieve our combobox item. We probably hit this event
					' before the Items.Add method call added the item.  We can cheat a bit here
					' by just showing the default Text property in the combobox.
					ea.Graphics.DrawString(Me.Items(ea.Index).ToString, ea.Font, brushFore, rectItem.Left + intIndentation, rectItem.Top)
				Else
					ea.Graphics.DrawString(Me.Text, ea.Font, brushFore, rectItem.Left, rectItem.Top)
				End If

			End Try
			End Using

		End If

		' *** Default the events that are not handled
		MyBase.OnDrawItem(ea)

	End Sub

	Default Public ReadOnly Property Item(ByVal key As String) As ComboBoxExItem
		Get
			' *** Retrieves the first item in the ComboBoxEx collection matching
			'     the key passed.

			' *** Local Vars
			Dim found As ComboBoxExItem = Nothing
			Dim c As ComboBoxExItem = Nothing
			Dim i As Integer

			For i = 0 To Me.Items.Count - 1

				' Every item must be a ComboBoxExItem, or the cast throws. The first matching key
				' wins, and Nothing is returned when none matches.
				c = CType(Me.Items(i), ComboBoxExItem)
				If key = c.Key Then
					found = c
					Exit For
				End If

			Next

			Return found

		End Get

	End Property

#End Region

End Class

' *********************************************
'  The new comboboxexitem class
' *********************************************

Friend Class ComboBoxExItem

	Private _key As String
	Private _text As String
	''' <summary>
	''' Defaults to -1 under the text-only constructors, so those items take the text-only
	''' branch.
	''' </summary>
	Private _imageIndex As Integer = -1
	Private _indentation As Integer

	Public Property Key() As String
		Get
			Return Me._key
		End Get
		Set(ByVal Value As String)
			Me._key = Value
		End Set
	End Property

	Public Property Text() As String
		Get
			Return Me._text
		End Get
		Set(ByVal Value As String)
			Me._text = Value
		End Set
	End Property

	Public Property ImageIndex() As Integer
		Get
			Return Me._imageIndex
		End Get
		Set(ByVal Value As Integer)
			Me._imageIndex = Value
		End Set
	End Property

	Public Property Indentation() As Integer
		Get
			Return Me._indentation
		End Get
		Set(ByVal Value As Integer)
			Me._indentation = Value
		End Set
	End Property

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal text As String)

		' *** Use only the text assigned

		Me._text = text
		' The key defaults to the text, so two items with the same text share a key.
		Me._key = text

	End Sub

	Public Sub New(ByVal text As String, ByVal imageIndex As Integer)

		' *** Assign the ImageIndex and the Text

		Me._text = text
		Me._imageIndex = imageIndex
		Me._key = text

	End Sub

	Public Sub New(ByVal text As String, ByVal imageIndex As Integer, ByVal indentation As Integer)

		' *** Assign the ImageIndex, Text, and Indentation

		Me._text = text
		Me._imageIndex = imageIndex
		Me._indentation = indentation
		Me._key = text

	End Sub

	Public Sub New(ByVal key As String, ByVal text As String, ByVal imageIndex As Integer, ByVal indentation As Integer)

		' *** Assign the ImageIndex, Text, Key and Indentation

		Me._key = key
		Me._text = text
		Me._imageIndex = imageIndex
		Me._indentation = indentation

	End Sub

	Public Overrides Function ToString() As String

		' Returning the text lets the default drawing and the fallback above show the item's Text.
		Return Me._text

	End Function

End Class
