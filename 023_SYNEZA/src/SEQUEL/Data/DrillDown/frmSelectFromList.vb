Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Namespace SEQUEL.Data.DrillDown
Friend Class frmSelectFromList
	Inherits System.Windows.Forms.Form
	
	'Variables used to create selection box
	'This form is used in two fashions, either for fromat selection or for member selection in a calc
	'This enum is used to determine which way the form is used
	Enum enum_ListType
		members_e
		formats_e
		fields_e
		regroup_e
	End Enum
	''' <summary>
	''' Must be set before the form loads, because Load reads it.
	''' </summary>
	Public listType As enum_ListType 'Flag for the instantiating form
	Public selectedObject As String 'What the user selected
	Dim m_objlist() As String
	Dim m_objtype() As String
	Dim m_objfilterlist() As Boolean
	
	Private _cancelAddFileFlag As Boolean 'flag used to indicating tha the use cancled the add file instance
	Private _okClosing As Boolean 'set when the form is closed through the OK button
	
	Public Property CancelAddFileFlag() As Boolean
		Get
			Return _cancelAddFileFlag
		End Get
		Set(ByVal Value As Boolean)
			_cancelAddFileFlag = Value
		End Set
	End Property
	
	Private Sub frmSelectFromList_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Select Case listType 'change form characteristics based on whether the form's being used for format selection or member selection
			Case enum_ListType.regroup_e 'creating a regroup column
				lstMultiselect.Visible = True
				txtObject.Visible = False
				lstObject.Visible = False
				' Only regroup mode widens the form, here doubling it; other list types keep the
				' designer layout.
				Width = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(Width) * 2)
				loadRegroupFields()
		End Select
	End Sub
	
	Private Sub frmSelectFromList_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Dim Cancel As Boolean = eventArgs.Cancel
		Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
		' This is the only place the flag is set, and the form never clears it; the close itself
		' is never cancelled.
		If UnloadMode = System.Windows.Forms.CloseReason.UserClosing AndAlso Not _okClosing Then
			CancelAddFileFlag = True
		End If
		eventArgs.Cancel = Cancel
	End Sub
	
	Private Sub frmSelectFromList_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
		' Each control spans the client width minus its left offset on both sides. Example: client
		' 144 and left 4 give width 136.
		lblInstruct.Width = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(ClientRectangle.Width) - VB6.PixelsToTwipsX(lblInstruct.Left) * 2)
		lblFile.Width = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(ClientRectangle.Width) - VB6.PixelsToTwipsX(lblFile.Left) * 2)
		txtObject.Width = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(ClientRectangle.Width) - VB6.PixelsToTwipsX(txtObject.Left) * 2)
		lstObject.Width = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(ClientRectangle.Width) - VB6.PixelsToTwipsX(lstObject.Left) * 2)
		lstMultiselect.Width = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(ClientRectangle.Width) - VB6.PixelsToTwipsX(lstMultiselect.Left) * 2)
		' The OK button keeps a bottom-right margin equal to lstObject.Left, and the checked list
		' fills the space above it.
		cmdOK.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(ClientRectangle.Width) - VB6.PixelsToTwipsX(cmdOK.Width) - VB6.PixelsToTwipsX(lstObject.Left))
		cmdOK.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(ClientRectangle.Height) - VB6.PixelsToTwipsY(cmdOK.Height) - VB6.PixelsToTwipsX(lstObject.Left))
		lstMultiselect.Height = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(cmdOK.Top) - VB6.PixelsToTwipsY(lstMultiselect.Top) - VB6.PixelsToTwipsX(lstObject.Left))
	End Sub
	
	Private Sub lstobject_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstObject.SelectedIndexChanged
		txtObject.Text = VB6.GetItemString(lstObject, lstObject.SelectedIndex)
		txtObject.SelectionStart = 0
		txtObject.SelectionLength = Len(txtObject.Text)
	End Sub
	
	Private Sub lstobject_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstObject.DoubleClick
		cmdOK_Click(cmdOK, New System.EventArgs())
	End Sub
	
	Private Sub lstobject_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstObject.Enter
		txtObject.SelectionStart = 0
		txtObject.SelectionLength = Len(txtObject.Text)
	End Sub
	
	Private Sub lstobject_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles lstObject.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		' Search after the current item first, then wrap to the top. Example: with Apple, Avocado,
		' Banana and Avocado selected, pressing "a" finds nothing below and wraps to Apple.
		If Not FindItemInCbo(KeyAscii, False) Then
			FindItemInCbo(KeyAscii, True)
		End If
		' The key is always swallowed, so the ListBox's own letter search cannot move the
		' selection a second time.
		KeyAscii = 0
		txtObject.SelectionStart = 0
		txtObject.SelectionLength = Len(lstObject.Text)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	''' <summary>
	''' Returns True only when an item whose first character matches the key, ignoring case, was
	''' selected; leaves the selection alone otherwise.
	''' </summary>
	Function FindItemInCbo(ByRef KeyAscii As Short, ByRef StartAtBeginning As Boolean) As Boolean
		Dim i As Short
		
		If StartAtBeginning Then
			For i = 0 To lstObject.Items.Count - 1
				If UCase(VB.Left(VB6.GetItemString(lstObject, i), 1)) = UCase(Chr(KeyAscii)) Then
					lstObject.SelectedIndex = i
					FindItemInCbo = True
					Exit Function
				End If
			Next i
		Else
			' A SelectedIndex of -1 makes this scan start at item 0.
			For i = lstObject.SelectedIndex + 1 To lstObject.Items.Count - 1
				If UCase(VB.Left(VB6.GetItemString(lstObject, i), 1)) = UCase(Chr(KeyAscii)) Then
					lstObject.SelectedIndex = i
					FindItemInCbo = True
					Exit Function
				End If
			Next i
		End If
	End Function
	
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		selectedObject = lstObject.Text

        ' The regroup names are appended to the text stored just above.
        If Me.listType = enum_ListType.regroup_e Then
            Me.saveRegroupFields()
        End If

		_okClosing = True
		Me.Close()
		_okClosing = False
	End Sub
	
	Private Sub txtObject_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtObject.Enter
		' The text box only shows the choice; focus always goes back to the list.
		lstObject.Focus()
	End Sub
	
	Public Property objlist() As String()
		Get
			Return VB6.CopyArray(m_objlist)
		End Get
		Set(ByVal vNewValue As String())
			m_objlist = VB6.CopyArray(vNewValue)
		End Set
	End Property
	
	Public Property objType() As String()
		Get
			Return VB6.CopyArray(m_objtype)
		End Get
		Set(ByVal vNewValue As String())
			m_objtype = VB6.CopyArray(vNewValue)
		End Set
	End Property
	
	Public Property objfilterlist() As Boolean()
		Get
			Return VB6.CopyArray(m_objfilterlist)
		End Get
		Set(ByVal vNewValue As Boolean())
			m_objfilterlist = VB6.CopyArray(vNewValue)
		End Set
	End Property
	
	
	'Procedure that fills the form with regroup fields
	Private Sub loadRegroupFields()
		Dim i As Short
		Dim tempType As Integer
		
		' m_objlist and m_objfilterlist must be set before the form loads, and the filter array
		' must be at least as long as the list; a shorter or missing type array falls back to 0.
		For i = 0 To UBound(m_objlist)
            If Me.m_objfilterlist(i) = False Then 'if the field is not filtered
                If Not m_objtype Is Nothing AndAlso m_objtype.Length > CInt(i) Then
                    tempType = CInt(m_objtype(i))
                Else
                    tempType = 0
                End If
                lstMultiselect.Items.Add(New VB6.ListBoxItem(m_objlist(i), tempType))
            End If
		Next 'loop through fields array
    End Sub

    'Procedure that saves the form with regroup fields
    Private Sub saveRegroupFields()
        Dim i As Short

        For i = 0 To lstMultiselect.Items.Count - 1
            If lstMultiselect.GetItemChecked(i) Then 'store field if checked
                ' ControlChars.Cr goes only between names, never before the first. Example: checked
                ' A and C with an empty start give "A" & ControlChars.Cr & "C".
                If Len(selectedObject) > 0 Then
                    selectedObject = selectedObject & ControlChars.Cr
                End If
                selectedObject = selectedObject & lstMultiselect.Items(i).ToString()
            End If
        Next 'loop through checkboxes
    End Sub
End Class
End Namespace
