' Lets a DataGridView cell be edited through a combo box whose list is replaced by a custom popup,
' a ctlFilterTestValueDropdown hosted in a ToolStripDropDown and anchored under the cell. The grid
' drives the control through the IDataGridViewEditingControl members, and
' PrepareEditingControlForEdit loads the cell text into the combo box. Opening the combo box, or
' entering edit with the mouse near the cell's right edge, closes the native list and builds a
' fresh popup for the row's field. A shared redFlag suppresses one reopen after the popup closes
' while the combo box has focus. Typing writes straight back to the grid cell, and the caret logic
' selects whole placeholder tokens.
Option Explicit On
Imports System.Windows.Forms
Imports SEQUEL.Data.clsDataFieldProperty

Namespace SEQUEL.TemplateWizard
Public Class ctlFilterTestValue
    Implements IDataGridViewEditingControl

#Region "Variable Declarations"


    ''' <summary>
    ''' Used with BeginInvoke so that the native list is closed only after the DropDown event has
    ''' finished, because setting DroppedDown inside the event itself would be too early.
    ''' </summary>
    Friend Delegate Sub DelCloseDropDown(ByVal cmbControl As System.Windows.Forms.ComboBox)

    Dim dataGridViewControl As DataGridView
    Dim valueIsChanged As Boolean = False
    Dim rowIndexNum As Integer

    ''' <summary>
    ''' Holds only what was last assigned through Value. Typing in the combo box changes the cell
    ''' and Text but not this field.
    ''' </summary>
    Public mvarValue As String = ""
    ''' <summary>
    ''' Rebuilt on each ShowDropDownControl call and set to Nothing once the hosting dropdown hides.
    ''' </summary>
    Public TestValuePopup As ctlFilterTestValueDropdown

#End Region

#Region "IDataGridViewEditingControl methods and properties"

    'These tasks include passing the user input value to the editing control, repositioning the editing control when the column width or row height is modified, overriding the properties.

    Property EditingControlFormattedValue() As Object Implements IDataGridViewEditingControl.EditingControlFormattedValue
        Get
            Return Value
        End Get
        Set(ByVal newValue As Object)
            Value = CStr(newValue)

        End Set
    End Property

    Function GetEditingControlFormattedValue( _
        ByVal context As DataGridViewDataErrorContexts) As Object _
        Implements IDataGridViewEditingControl.GetEditingControlFormattedValue
        Return Value
    End Function

    Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle As _
        DataGridViewCellStyle) Implements _
        IDataGridViewEditingControl.ApplyCellStyleToEditingControl
        ' Use the same font that is used by the DataGridView.
        Me.Font = dataGridViewCellStyle.Font
    End Sub

    Property EditingControlRowIndex() As Integer _
        Implements IDataGridViewEditingControl.EditingControlRowIndex
        Get
            Return rowIndexNum
        End Get
        Set(ByVal value As Integer)
            rowIndexNum = value
        End Set
    End Property

    Function EditingControlWantsInputKey( _
        ByVal key As Keys, _
        ByVal dataGridViewWantsInputKey As Boolean) As Boolean _
        Implements _
        IDataGridViewEditingControl.EditingControlWantsInputKey
        ' Let the DataGridView handle the keys listed.
        Select Case key And Keys.KeyCode
            ' Returning True keeps these navigation keys inside the editing control, so arrow and
            ' paging keys move the caret instead of the grid's current cell.
            Case Keys.Down, Keys.Up, Keys.Left, Keys.Right, _
                Keys.Home, Keys.End, Keys.PageDown, Keys.PageUp
                Return True
            Case Else
                ' For any other key the control claims it only when the grid does not want it.
                Return Not dataGridViewWantsInputKey
        End Select
    End Function

    Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) _
        Implements IDataGridViewEditingControl.PrepareEditingControlForEdit

        ' Assumes the grid has a current cell, because this runs when that cell enters edit mode.
        cboFilterValue.Text = dataGridViewControl.CurrentCell.Value

        Dim mousePos As Point = dataGridViewControl.PointToClient( _
            New Point(MousePosition.X, MousePosition.Y))
        ' Show dropdown if the mouse is over the dropdown area of the cell.

        Dim rect As Rectangle = dataGridViewControl.GetCellDisplayRectangle(dataGridViewControl.CurrentCell.ColumnIndex, dataGridViewControl.CurrentCell.RowIndex, False)
        ' The hit area starts one cell-height in from the right edge. For example, with Right 300
        ' and Height 20 it begins at X 280, so an entering click near the right edge opens the
        ' popup at once.
        Dim rect2 As New Rectangle(rect.Right - rect.Height, rect.Top, rect.Right - rect.Height, rect.Height)

        If rect2.Contains(mousePos) Then
            ShowDropDownControl()

        End If
    End Sub

    Public ReadOnly Property RepositionEditingControlOnValueChange() As Boolean _
        Implements IDataGridViewEditingControl.RepositionEditingControlOnValueChange
        Get
            Return False
        End Get
    End Property

    Public Property EditingControlDataGridView() As _
        DataGridView Implements _
        IDataGridViewEditingControl.EditingControlDataGridView
        Get
            Return dataGridViewControl
        End Get
        Set(ByVal value As DataGridView)
            dataGridViewControl = value
        End Set
    End Property

    Public Property EditingControlValueChanged() As Boolean Implements IDataGridViewEditingControl.EditingControlValueChanged
        Get
            Return valueIsChanged
        End Get
        Set(ByVal value As Boolean)
            valueIsChanged = value
        End Set
    End Property

    Public ReadOnly Property EditingPanelCursor() As Cursor _
        Implements IDataGridViewEditingControl.EditingPanelCursor
        Get
            Return MyBase.Cursor
        End Get
    End Property

    Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
        ' Notify the DataGridView that the contents of the cell 
        ' have changed.
        valueIsChanged = True
        ' Marks the cell dirty so the grid commits the edit when the user leaves the cell.
        Me.EditingControlDataGridView.NotifyCurrentCellDirty(True)
        MyBase.OnTextChanged(e)
    End Sub

    Public Overrides Property Text() As String
        Get
            Return cboFilterValue.Text
        End Get
        Set(ByVal value As String)
            cboFilterValue.Text = value
        End Set
    End Property

    Public Property Value() As String
        Get
            Return mvarValue
        End Get
        Set(ByVal Value As String)
            ' Setting the combo text also fires cboFilterValue_TextChanged, which copies the text
            ' into the current cell.
            cboFilterValue.Text = Value
            mvarValue = Value

        End Set
    End Property
#End Region

#Region "Combobox Drop Down methods and properties"
    Private Sub cboFilterValue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFilterValue.Click
        ' A direct click clears any pending suppression, so the next dropdown request always shows
        ' the popup.
        redFlag = False
    End Sub

    Private Sub cboFilterValueType_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFilterValue.DropDown

        ' Queued rather than called directly, so the native list shown by this event is closed
        ' right after it opens and only the custom popup remains.
        Me.BeginInvoke(New DelCloseDropDown(AddressOf CloseDropDown), Me.cboFilterValue)

        ShowDropDownControl()

    End Sub

    Public WithEvents toolDrop As ToolStripDropDown
    Dim WithEvents toolHost As ToolStripControlHost

    Private Sub ShowDropDownControl()

        ' Consumes a suppression set by toolDrop_VisibleChanged. This stops a click that closed
        ' the popup over the combo box from reopening it straight away.
        If redFlag = True Then
            redFlag = False
            Exit Sub
        End If


        ' A new popup is built on every show. The previous dropdown, with its hosted popup, is
        ' disposed first.
        If Me.toolDrop IsNot Nothing Then
            Me.toolDrop.Dispose()
        End If
        TestValuePopup = New ctlFilterTestValueDropdown(Me)

        Dim dgRow As DataGridViewRow = Me.dataGridViewControl.Rows(Me.dataGridViewControl.CurrentCell.RowIndex)
        ' The row's Tag serves as the key into baseViewFieldsList. This chooses which field the
        ' popup edits.
        Dim fldView As view_field = baseViewFieldsList(dgRow.Tag)

        TestValuePopup.Field = fldView
        TestValuePopup.Value = Me.dataGridViewControl.CurrentCell.Value

        Dim p As Point
        Dim rect As Rectangle = dataGridViewControl.GetCellDisplayRectangle(dataGridViewControl.CurrentCell.ColumnIndex, dataGridViewControl.CurrentCell.RowIndex, False)
        ' The popup is right-aligned 3 pixels in from the cell's right edge, in grid coordinates.
        ' For example, with cell Right 300 and popup Width 200, X is 97 and Y is the cell bottom.
        p.X = (rect.Right - (TestValuePopup.Width + 3))
        p.Y = (rect.Bottom)

        Me.toolDrop = New ToolStripDropDown
        Me.toolHost = New ToolStripControlHost(TestValuePopup)

        ' Setting both MinimumSize and Size keeps the host from shrinking the popup below its
        ' designed size.
        Me.toolHost.Control.MinimumSize = TestValuePopup.Size
        Me.toolHost.Control.Size = TestValuePopup.Size

        Me.toolHost.Margin = New Padding(0)
        Me.toolHost.Padding = New Padding(0)

        Me.toolDrop.Items.Add(Me.toolHost)

        ' Shown relative to the grid, which matches the grid-relative rectangle used to compute p.
        Me.toolDrop.Show(Me.dataGridViewControl, p)

    End Sub

    Friend Sub CloseDropDown(ByVal cmbControl As System.Windows.Forms.ComboBox)
        If Not IsNothing(cmbControl) Then
            cmbControl.DroppedDown = False
        End If
    End Sub

    Dim redFlag As Boolean = False

    Private Sub toolDrop_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles toolDrop.VisibleChanged


        ' Runs on both show and hide. If the combo box is focused, the next ShowDropDownControl
        ' call is skipped once.
        If Me.ActiveControl Is cboFilterValue Then
            redFlag = True
        End If

        If Not Me.toolDrop.Visible Then
            If Not TestValuePopup Is Nothing Then
                TestValuePopup = Nothing
            End If
        End If


    End Sub

#End Region

#Region "Textbox methods"

    Private Sub cboFilterValue_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFilterValue.GotFocus
        highlightKeyword()
    End Sub

    Private Sub cboFilterValue_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboFilterValue.KeyUp
        highlightKeyword()
    End Sub

    Private Sub cboFilterValue_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cboFilterValue.MouseClick
        highlightKeyword()
    End Sub

    Private Sub highlightKeyword()
        With Me.cboFilterValue

            ' When the whole text is selected, as on entry, the selection collapses to a caret at
            ' index 1 so that the token check below can act on it.
            If .SelectionStart = 0 And .SelectionLength = .Text.Length Then
                .SelectionStart = 1
                .SelectionLength = 0
            End If

            Dim rgx As New System.Text.RegularExpressions.Regex("<character>|<number>")
            Dim matches As System.Text.RegularExpressions.MatchCollection = rgx.Matches(.Text)

            For Each m As System.Text.RegularExpressions.Match In matches
                ' The end bound is inclusive, so a caret just after a token still selects it. For
                ' example, with "<number>" at index 4 (length 8), any caret from 4 to 12 selects
                ' indices 4 through 11.
                If .SelectionStart >= m.Index And .SelectionStart <= (m.Index + m.Length) Then
                    .SelectionStart = m.Index
                    .SelectionLength = m.Length
                    Exit Sub
                End If
            Next
        End With
    End Sub
#End Region

    Private Sub cboFilterValue_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cboFilterValue.MouseUp

    End Sub

    Private Sub ctlFilterTestValue_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub cboFilterValue_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFilterValue.SelectedIndexChanged
    End Sub

    Private Sub cboFilterValue_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFilterValue.TextChanged

        ' Pushes every keystroke into the cell value at once, instead of waiting for the grid to
        ' read the formatted value on commit.
        dataGridViewControl.CurrentCell.Value = cboFilterValue.Text

    End Sub
End Class
End Namespace
