' Shows a collection of SEQUELcolumn objects as rows of a details-view list and can start a drag
' that carries the selected columns. Assigning AvailableFields clears and rebuilds every row, and
' each row is a ListViewFieldsItem that keeps its source column, so GetSelectedFields and
' GetAllFields can map rows back to columns. Mouse-down records the click count, which mouse-move
' checks before it starts a drag.
Imports SEQUEL.Data

Public Class ListViewFields
	Inherits ListView

	Private _availableFields As SEQUELcolumns
	Private _allowDragAndDrop As Boolean

	Public Sub New()
		Me.View = View.Details
		Me.FullRowSelect = True
		Me.CheckBoxes = False

		InitializeColumns()
	End Sub

	''' <summary>
	''' Width 0 hides the Image, Type and AltName columns, and -2 sizes Name and Text to their
	''' headers; the order must match the subitems added in ListViewFieldsItem.InitializeItem.
	''' </summary>
	Public Sub InitializeColumns()
		Me.Columns.Add(My.Resources.ListCaptionImage, 0, HorizontalAlignment.Left)
		Me.Columns.Add(My.Resources.ListCaptionName, -2, HorizontalAlignment.Left)
		Me.Columns.Add(My.Resources.ListCaptionType, 0, HorizontalAlignment.Left)
		Me.Columns.Add(My.Resources.ListCaptionAltName, 0, HorizontalAlignment.Left)
		Me.Columns.Add(My.Resources.ListCaptionText, -2, HorizontalAlignment.Left)
	End Sub

	Public Property AllowDragAndDrop() As Boolean
		Get
			Return _allowDragAndDrop
		End Get
		Set(ByVal value As Boolean)
			_allowDragAndDrop = value
		End Set
	End Property

	Public Property AvailableFields() As SEQUELcolumns
		Get
			Return _availableFields
		End Get
		Set(ByVal value As SEQUELcolumns)
			_availableFields = value
			loadFields()
		End Set
	End Property

	''' <summary>
	''' An empty or Nothing collection leaves the list empty rather than keeping the old rows.
	''' </summary>
	Private Sub loadFields()
		Me.Items.Clear()

		If _availableFields IsNot Nothing Then
			Dim fieldColumn As SEQUELcolumn
			For Each fieldColumn In _availableFields
				Me.Items.Add(New ListViewFieldsItem(fieldColumn))
			Next fieldColumn
		End If
	End Sub

#Region " Drag & Drop Handling "

	Private _lastClicks As Integer

	Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
		MyBase.OnMouseDown(e)
		_lastClicks = e.Clicks
	End Sub

	Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
		MyBase.OnMouseMove(e)
		If _allowDragAndDrop Then
			' The left-button bit is tested with a mask, so other buttons held at the same time
			' still allow a drag; a click count of 2 or more means the press belonged to a
			' double-click, so no drag starts.
			If ((e.Button And MouseButtons.Left) = MouseButtons.Left) AndAlso (_lastClicks < 2) Then
				Dim selectedFields As IList(Of SEQUELcolumn) = GetSelectedFields()
				' The payload is an IList(Of SEQUELcolumn), so a drop target must ask for that
				' type; with nothing selected, an empty list is still dragged.
				DoDragDrop(selectedFields, DragDropEffects.Copy Or DragDropEffects.Move)
			End If
		End If
	End Sub

#End Region

	Protected Overrides Sub OnDoubleClick(ByVal e As System.EventArgs)
		MyBase.OnDoubleClick(e)
	End Sub

	Public Function GetSelectedFields() As IList(Of SEQUELcolumn)

		Dim result As IList(Of SEQUELcolumn) = New List(Of SEQUELcolumn)

		Dim selectedItem As ListViewFieldsItem
		' The typed loop variable casts every selected item, so any item that is not a
		' ListViewFieldsItem throws an InvalidCastException.
		For Each selectedItem In SelectedItems
			result.Add(selectedItem.SEQUELColumn)
		Next selectedItem

		Return result
	End Function

	Public Function GetAllFields() As IList(Of SEQUELcolumn)

		Dim result As IList(Of SEQUELcolumn) = New List(Of SEQUELcolumn)

		Dim fieldsItem As ListViewFieldsItem
		For Each fieldsItem In Items
			result.Add(fieldsItem.SEQUELColumn)
		Next fieldsItem

		Return result
	End Function

End Class

<Serializable()> _
Public Class ListViewFieldsItem
	Inherits ListViewItem

	Public Sub New(ByVal setColumn As SEQUELcolumn)
		_SEQUELColumn = setColumn
		InitializeItem()
	End Sub

	''' <summary>
	''' The item's own text stays empty and fills the hidden first column, and the four subitems
	''' fill Name, Type, AltName and Text in that order; Name is the key for lookups in Items.
	''' </summary>
	Private Sub InitializeItem()
		Me.Name = _SEQUELColumn.ColumnName
		Me.SubItems.Add(getColumnName())
		Me.SubItems.Add(_SEQUELColumn.ColumnTypeA)
		Me.SubItems.Add(_SEQUELColumn.ColumnAltName)
		Me.SubItems.Add(_SEQUELColumn.ColumnText)
	End Sub

	''' <summary>
	''' Returns the alias if it has text, otherwise the alt name, otherwise the column name; for
	''' example, an empty alias and the alt name "Customer" give "Customer".
	''' </summary>
	Private Function getColumnName() As String

		If Not String.IsNullOrEmpty(_SEQUELColumn.ColumnAlias) Then
			Return _SEQUELColumn.ColumnAlias
		ElseIf Not String.IsNullOrEmpty(_SEQUELColumn.ColumnAltName) Then
			Return _SEQUELColumn.ColumnAltName
		Else
			Return _SEQUELColumn.ColumnName
		End If

	End Function

	Private _SEQUELColumn As SEQUELcolumn
	Public Property SEQUELColumn() As SEQUELcolumn
		Get
			Return _SEQUELColumn
		End Get
		Set(ByVal value As SEQUELcolumn)
			_SEQUELColumn = value
		End Set
	End Property

End Class
