''' <summary>
''' A tool strip split button whose drop-down lists colours as swatch items, each carrying its Color
''' in Tag and its name as item Name. Clicking an item, or assigning Color, makes that item the
''' button's image, text and default item. A colour not yet listed is appended as a new swatch
''' first.
''' </summary>
Public Class SplitButtonColorPicker
    Inherits ToolStripSplitButton

#Region " Class Variables "
    Private _dropDownColumnCountValue As Integer = 4

    ''' <summary>
    ''' Read by PopulateDropDown, so the second constructor assigns it before InitializeClass builds
    ''' the menu.
    ''' </summary>
    Private _colorType As SplitButtonColorPickerType = Controls.SplitButtonColorPickerType.WebColors

    Private _color As Color
#End Region

#Region " Constructors "
    Public Sub New()
        MyBase.New()
        InitializeClass()
    End Sub

    Public Sub New(ByVal colorType As SplitButtonColorPickerType)
        MyBase.New()
        _colorType = colorType
        InitializeClass()
    End Sub

    Private Sub InitializeClass()
        DropDown = CreateToolStripDropDownMenu()
    End Sub
#End Region

#Region " Private Methods "
    Private Function CreateToolStripDropDownMenu() As ToolStripDropDownMenu
        Dim newDropDown As New ToolStripDropDownMenu
        PopulateDropDown(newDropDown)
        Return newDropDown
    End Function

    ''' <summary>
    ''' Only WebColors has a case; any other type leaves the drop-down empty.
    ''' </summary>
    Private Sub PopulateDropDown(ByVal colorDropDown As ToolStripDropDown)
        'Allow for different color types
        Select Case _colorType
            Case SplitButtonColorPickerType.WebColors
                PopulateDropDownWebColors(colorDropDown)
        End Select
    End Sub

    Private Shared Sub PopulateDropDownWebColors(ByVal colorDropDown As ToolStripDropDown)
        For Each currentColor As Color In GetWebColors()
            AddColorToDropdown(colorDropDown, currentColor)
        Next
    End Sub

    ''' <summary>
    ''' Adds a color to a dropdown
    ''' </summary>
    ''' <param name="colorDropDown">DropDown that will get the color added</param>
    ''' <param name="currentColor">Color to be added</param>
    ''' <returns>Index of where the color was added</returns>
    Private Shared Function AddColorToDropdown(ByVal colorDropDown As ToolStripDropDown, ByVal currentColor As Color) As Integer
        ' 32x32 swatch; the outline uses Width-1 and Height-1 because DrawRectangle paints one
        ' pixel past its size, so this keeps the border inside the bitmap.
        Dim colorIcon As New Bitmap(32, 32)
        ' Make Image
        Using g As Graphics = Graphics.FromImage(colorIcon)
            g.Clear(currentColor)
            g.DrawRectangle(SystemPens.ControlText, 0, 0, colorIcon.Width - 1, colorIcon.Height - 1)
        End Using
        ' Create toolstrip entry
        Dim item As New ToolStripMenuItem
        ' Name is set to the colour name so that Items.Find in SetColor can locate the swatch by
        ' key.
        item.Name = currentColor.Name
        item.Image = colorIcon
        item.Text = currentColor.Name
        ' Storing the Color in a item’s Tag is easiest solution
        item.Tag = currentColor
        ' The index returned here lets SetColor select an item it has just appended.
        Return colorDropDown.Items.Add(item)
    End Function

    Private Shared Function GetWebColors() As IList(Of Color)
        Dim colors As New List(Of Color)
        colors.Add(Color.Black)
        colors.Add(Color.Blue)
        colors.Add(Color.Cyan)
        colors.Add(Color.Gray)
        colors.Add(Color.Green)
        colors.Add(Color.Lime)
        colors.Add(Color.Magenta)
        colors.Add(Color.Maroon)
        colors.Add(Color.Navy)
        colors.Add(Color.Olive)
        colors.Add(Color.Purple)
        colors.Add(Color.Red)
        colors.Add(Color.Silver)
        colors.Add(Color.Teal)
        colors.Add(Color.White)
        colors.Add(Color.Yellow)
        Return colors
    End Function

#End Region

#Region " Methods "
    ''' <summary>
    ''' The colour is set before the base raises its click, so handlers already see the new Color.
    ''' </summary>
    Protected Overrides Sub OnDropDownItemClicked(ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)
        SetColorByItem(e.ClickedItem)
        MyBase.OnDropDownItemClicked(e)
    End Sub

    Private Sub SetColor(ByVal newColor As Color)
        ' Looks only at top-level items, matching by Name. A named colour such as Red reuses its
        ' swatch; a colour with no existing swatch gets a new item appended.
        Dim ColorInColorList() As ToolStripItem = Me.DropDown.Items.Find(newColor.Name, False)

        If ColorInColorList.Length > 0 Then
            SetColorByItem(ColorInColorList(0))
        Else
            Dim newColorIndexInColorList As Integer
            newColorIndexInColorList = AddColorToDropdown(Me.DropDown, newColor)
            SetColorByItem(Me.DropDown.Items(newColorIndexInColorList))
        End If
    End Sub


    Private Sub SetColorByItem(ByVal item As ToolStripItem)
        _color = DirectCast(item.Tag, Color)
        Image = item.Image
        Text = item.Text
        ' Becoming DefaultItem makes a click on the button part of the control refer to the chosen
        ' colour.
        Me.DefaultItem = item
    End Sub
#End Region

#Region " Properties "
    Public Property Color() As Color
        Get
            Return _color
        End Get
        Set(ByVal Value As Color)
            ' Assigning the current colour does nothing, which avoids re-searching or adding
            ' items.
            If _color <> Value Then
                SetColor(Value)
            End If
        End Set
    End Property

    Public Property DropDownColumnCount() As Integer
        Get
            Return _dropDownColumnCountValue
        End Get
        Set(ByVal Value As Integer)
            _dropDownColumnCountValue = Value
        End Set
    End Property
#End Region

End Class
