Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Design

Imports SEQUEL.Common.Utilities
Imports SEQUEL.Data

''' <summary>
''' Adds keyword-aware caret, selection and drop handling to one monitored control. Keywords
''' must be assigned before any event fires, and no handler is attached until DragAndDropAdaptor
''' is set.
''' </summary>
<CLSCompliant(False)> _
Public Class KeywordExtender

#Region "Properties"
    ''' <summary>
    ''' used to check that words being highlighted match keywords.
    ''' </summary>
    Private _keywords As IList(Of String)

    ''' <summary>
    ''' remembers position after dropping expression
    ''' </summary>
    Private _saveSelectionStart As Integer

    ''' <summary>
    ''' The control that this Highlighter monitors
    ''' </summary>
    Private _ctrl As Windows.Forms.Control

    ''' <summary>
    ''' The DragAndDrop object, if null expects a string type object, with records delimited by
    ''' [ and ], otherwise uses defined adaptor to handle drop object.
    ''' </summary>
    Private _dragAndDropAdaptor As IDragAndDropAdaptor

    ''' <summary>
    ''' Indicates to form that key has been handled and form should not handle keypress
    ''' </summary>
    Private _keyHandled As Boolean

#End Region

    ''' <summary>
    ''' Creates an HilightExpressionExtension which monitors the passed control.
    ''' </summary>
    ''' <param name="monitorControl">The Control to be monitored</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal monitorControl As Windows.Forms.Control)
        ' The constructor wires no events. They are attached only when DragAndDropAdaptor or
        ' Ctrl is assigned later.
        If Not monitorControl Is Nothing Then
            _ctrl = monitorControl
        Else
            Throw New ArgumentNullException(My.Resources.ExceptionMonitorNull)
        End If
    End Sub

    ''' <summary>
    ''' Gets or sets the monitored control. If the value is set to a new control, the highlight
    ''' and drop event handlers are wired up with the new control.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Ctrl() As Windows.Forms.Control
        Get
            Return _ctrl
        End Get
        Set(ByVal value As Windows.Forms.Control)
            ' Assigning the same control again returns early, so no handlers are added a
            ' second time.
            If _ctrl Is value Then
                Return
            End If
            RemoveEvents()
            _ctrl = value
            WireUpEvents()
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the DragAndDrop object. If the value is set then the drop event handlers
    ''' are wired up.
    ''' </summary>
    ''' <value>
    ''' The DragAndDrop object used to determine whether an item can be dropped onto this
    ''' control, and to extract the text to be inserted as the highlighted expression.
    ''' </value>
    ''' <returns>
    ''' The DragAndDrop object used to determine whether an item can be dropped onto this
    ''' control, and to extract the text to be inserted as the highlighted expression.
    ''' </returns>
    ''' <remarks></remarks>
    Public Property DragAndDropAdaptor() As IDragAndDropAdaptor
        Get
            Return _dragAndDropAdaptor
        End Get
        Set(ByVal value As IDragAndDropAdaptor)
            If _dragAndDropAdaptor Is value Then
                Return
            End If
            _dragAndDropAdaptor = value
            WireUpEvents()
        End Set
    End Property

    ''' <summary>
    ''' Indicates to form that key has been handled and form should not handle keypress
    ''' </summary>
    Public Property KeyHandled() As Boolean
        Get
            Return _keyHandled
        End Get
        Set(ByVal value As Boolean)
            _keyHandled = value
        End Set
    End Property

#Region "Add Columns"
    ''' <summary>
    ''' Adds the fields of the provided expressions Selects into the Keywords
    ''' </summary>
    ''' <param name="columns">
    ''' The expressions to add.
    ''' </param>
    ''' <remarks></remarks>
    Public Sub AddColumns(ByVal columns As IList(Of SEQUELcolumn))
        ' DragAndDropAdaptor must be set. DragAndDropDataFound is passed as the callback, so
        ' any text the adaptor reports is inserted the same way as dropped data.
        _dragAndDropAdaptor.GetDropData(_ctrl, columns, AddressOf DragAndDropDataFound)
    End Sub
#End Region

#Region "Event Handlers"
    ''' <summary>
    ''' Wires up the events for the TextBox control.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub WireUpEvents()
        If Ctrl Is Nothing Then
            Return
        End If
        ' Every handler, the keyboard ones included, is attached only while an adaptor is set.
        ' Assigning Nothing removes them all.
        RemoveEvents()
        If _dragAndDropAdaptor IsNot Nothing Then
            AddHandler Ctrl.DragEnter, AddressOf OnDragEnter
            AddHandler Ctrl.DragDrop, AddressOf OnDragDrop
            AddHandler Ctrl.LostFocus, AddressOf OnLostFocus
            AddHandler Ctrl.DragLeave, AddressOf OnDragLeave
            AddHandler Ctrl.DragOver, AddressOf OnDragOver
            AddHandler Ctrl.Click, AddressOf OnClick
            AddHandler Ctrl.KeyDown, AddressOf OnKeyDown
            AddHandler Ctrl.KeyPress, AddressOf OnKeyPress
            AddHandler Ctrl.KeyUp, AddressOf OnKeyUp
        End If
    End Sub

    Private Sub RemoveEvents()
        If Ctrl Is Nothing Then
            Return
        End If
        RemoveHandler Ctrl.DragEnter, AddressOf OnDragEnter
        RemoveHandler Ctrl.DragDrop, AddressOf OnDragDrop
        RemoveHandler Ctrl.LostFocus, AddressOf OnLostFocus
        RemoveHandler Ctrl.DragLeave, AddressOf OnDragLeave
        RemoveHandler Ctrl.DragOver, AddressOf OnDragOver
        RemoveHandler Ctrl.Click, AddressOf OnClick
        RemoveHandler Ctrl.KeyDown, AddressOf OnKeyDown
        RemoveHandler Ctrl.KeyPress, AddressOf OnKeyPress
        RemoveHandler Ctrl.KeyUp, AddressOf OnKeyUp
    End Sub

    ''' <summary>
    ''' Handles the DragEnter event for the monitored control. If the allowed object is found,
    ''' the DragDropEffect is set to Copy.
    ''' </summary>
    ''' <param name="sender">The keywordextender item being entered</param>
    ''' <param name="e">The arguments provided by the entry</param>
    ''' <remarks></remarks>
    Protected Sub OnDragEnter(ByVal sender As Object, _
        ByVal e As Windows.Forms.DragEventArgs)
        Dim extenderControl As IKeywordExtenderItem = TryCast(sender, IKeywordExtenderItem)

        ' If the sender is not a drop-enabled keyword item, Effect is left unchanged.
        If Not extenderControl Is Nothing AndAlso _
            extenderControl.AllowDrop Then
            Dim senderControl As Windows.Forms.Control = _
                TryCast(extenderControl, Windows.Forms.Control)


            If IsAcceptableData(e) Then
                'If accepting the drop, give the control the focus - this causes the
                'LostFocus event to be handled, which updates _saveSelectionStart with the current
                'caret location
                senderControl.Select()
                e.Effect = DragDropEffects.Copy
                ' Enables caret tracking in MoveCaret until DragLeave or DragDrop clears it.
                _doingDrag = True
            Else
                e.Effect = DragDropEffects.None
                _doingDrag = False
            End If
        End If
    End Sub
    Dim _controlHideSelection As Boolean
    Private _doingDrag As Boolean

    Protected Sub OnDragLeave(ByVal sender As Object, ByVal e As EventArgs)
        _doingDrag = False
    End Sub

    Protected Sub OnDragOver(ByVal sender As Object, ByVal e As Windows.Forms.DragEventArgs)
        If e IsNot Nothing Then
            MoveCaret(e.X, e.Y)
        End If
    End Sub

    Private Sub MoveCaret(ByVal x As Integer, ByVal y As Integer)
        Dim textBoxBaseCtrl As Windows.Forms.TextBoxBase = _
            TryCast(Ctrl, Windows.Forms.TextBoxBase)
        If textBoxBaseCtrl IsNot Nothing AndAlso _
            _doingDrag Then
            ' DragEventArgs coordinates are screen coordinates, so they are converted to the
            ' control's client area before the character lookup.
            Dim loc As Point = textBoxBaseCtrl.PointToClient(New Point(x, y))
            Dim charIndex As Integer = textBoxBaseCtrl.GetCharIndexFromPosition(loc)
            textBoxBaseCtrl.SelectionStart = GetNewCaretLocation(charIndex)
            ' A zero-length selection makes the later SelectedText assignment insert at the
            ' caret instead of replacing text.
            textBoxBaseCtrl.SelectionLength = 0
        End If
    End Sub


    ''' <summary>
    ''' Only called from MoveCaret, which has already confirmed that Ctrl is a TextBoxBase.
    ''' Moves the insertion point to a keyword's start or end so a drop never lands inside a
    ''' keyword.
    ''' </summary>
    Private Function GetNewCaretLocation(ByVal charIndex As Integer) As Integer

        Dim tb As Windows.Forms.TextBoxBase = TryCast(Ctrl, Windows.Forms.TextBoxBase)

        Dim text As String = tb.Text
        Dim newCaretLocation As Integer = charIndex

        ' Index 0, and indexes at or past the end, are returned unchanged.
        If (charIndex > 0) AndAlso (charIndex < text.Length) Then
            ' Searching backward from charIndex, inclusive, finds the nearest start marker.
            ' The span runs from there to the end of the next end marker. When a marker is
            ' missing, the span stretches to the start or end of the text. Only a span equal
            ' to a keyword entry moves the caret.
            Dim startIndex As Integer = text.LastIndexOf(_dragAndDropAdaptor.StartString, charIndex)
            Dim endIndex As Integer = text.IndexOf(_dragAndDropAdaptor.EndString, charIndex)
            If endIndex = -1 Then
                endIndex = text.Length
            Else
                endIndex += _dragAndDropAdaptor.EndString.Length
            End If
            If startIndex = -1 Then
                startIndex = 0
            End If

            Dim part As String = text.Substring(startIndex, endIndex - startIndex)
            If _keywords.Contains(part) Then
                ' Part.Length() / 2 is floating division, so the caret snaps to the nearer end
                ' of the keyword. Example: a keyword spanning 10 to 17 (length 7) has its
                ' midpoint at 13.5. charIndex 14 moves the caret to 17, and charIndex 13 moves
                ' it to 10.
                If charIndex > (startIndex + part.Length() / 2) Then
                    'we are in position to break the string after the highlighted keyword
                    newCaretLocation = endIndex
                Else
                    'we are in position to break the string before the highlighted keyword
                    newCaretLocation = startIndex
                End If
            End If
        End If

        Return newCaretLocation
    End Function
    ''' <summary>
    ''' Handles the DragDrop event for the monitored control.
    ''' </summary>
    ''' <param name="sender">The keywordextender item being dropped</param>
    ''' <param name="e">The arguments provided by the drop</param>
    ''' <remarks></remarks>
    Protected Sub OnDragDrop(ByVal sender As Object, _
        ByVal e As Windows.Forms.DragEventArgs)
        If TypeOf sender Is Windows.Forms.Control Then
            _dragAndDropAdaptor.GetDropData(sender, e, AddressOf DragAndDropDataFound)
        End If
        ' Cleared after every drop, even when the sender was not a Control.
        _doingDrag = False
    End Sub

    ''' <summary>
    ''' Causes the caret location to be saved if the monitored control is an IKeywordExtenderItem
    ''' </summary>
    ''' <param name="sender">The extender item to save</param>
    ''' <param name="e">Arguments provided by the loss of focus</param>
    Protected Sub OnLostFocus(ByVal sender As Object, ByVal e As EventArgs)
        Dim keywordExtender As IKeywordExtenderItem
        keywordExtender = TryCast(sender, IKeywordExtenderItem)

        If keywordExtender IsNot Nothing Then
            ' Saved so that data arriving while the item is unfocused is inserted where the
            ' caret last was.
            _saveSelectionStart = keywordExtender.SelectionStart
        End If
    End Sub

    ''' <summary>
    ''' Called when drop data is found by the DragAndDropAdaptor. Writes foundKeyword into the
    ''' text box of KeywordExtender item and increments _saveSelectionStart to take account of the
    ''' extra characters added to the text box. Also calls AddKeyword.
    ''' </summary>
    ''' <param name="sender">The KeywordExtender item provided by the DragAndDropAdaptor</param>
    ''' <param name="foundKeyword">
    ''' The keyword extracted by the DragAndDropAdaptor from the dropped DragEventArgs
    ''' object. Wrapped if necessary by the DragAndDropAdaptor.
    ''' </param>
    ''' <remarks></remarks>
    Private Sub DragAndDropDataFound(ByVal sender As Object, _
        ByVal foundKeyword As String)

        Dim senderItem As IKeywordExtenderItem = TryCast(sender, IKeywordExtenderItem)

        If senderItem Is Nothing Then
            Return
        End If

        With senderItem
            ' A focused item supplies its live caret. Otherwise the position saved by
            ' OnLostFocus is used.
            If .ContainsFocus Then
                _saveSelectionStart = .SelectionStart
            End If
            ' Clamped because the text may have shrunk since the position was saved.
            If _saveSelectionStart > .Text.Length Then
                _saveSelectionStart = .Text.Length
            End If
            ' Replaces the item's current selection, or inserts at the caret when nothing is
            ' selected.
            .SelectedText = foundKeyword
            ' Example: a saved position of 4 and a 6-character keyword leave the caret at 10,
            ' just after the inserted text.
            _saveSelectionStart += foundKeyword.Length
            .SelectionStart = _saveSelectionStart
            .AddKeyword(foundKeyword)
        End With
    End Sub

    ''' <summary>
    ''' Uses the DragAndDrop object, if provided, to determine whether the data to be dropped
    ''' can be accepted by the drop target.
    ''' </summary>
    ''' <param name="e">The DragEventArgs for the drop event</param>
    ''' <returns>
    ''' The output of the DragAndDropAdaptor.IsAcceptableData function if it is set, otherwise
    ''' an ArgumentNullException is thrown.
    ''' </returns>
    ''' <remarks></remarks>
    Private Function IsAcceptableData(ByVal e As Windows.Forms.DragEventArgs) As Boolean
        If Not _dragAndDropAdaptor Is Nothing Then
            Return _dragAndDropAdaptor.IsAcceptableData(e)
        End If

        Throw New ArgumentNullException("Drag and drop adaptor not initialated")
    End Function

    ''' <summary>
    ''' Called when a click is made in a text application control.
    ''' Checks or resets the selected text.
    ''' </summary>
    Protected Sub OnClick(ByVal sender As Object, ByVal e As EventArgs)
        HighlightExpKeyword()
    End Sub

    ''' <summary>
    ''' On key events.
    ''' </summary>
    Protected Sub OnKeyDown(ByVal sender As Object, _
        ByVal e As Windows.Forms.KeyEventArgs)
        If e Is Nothing Then
            Return
        End If

        ' Reset on every KeyDown so that a suppression left over from the previous key does
        ' not swallow this key's character.
        _keyHandled = False
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Tab
                OnKeyDownTab(e)

            Case Windows.Forms.Keys.Left
                OnKeyDownLeft(e)
            Case Windows.Forms.Keys.Right
                OnKeyDownRight(e)
            Case Windows.Forms.Keys.Back
                OnKeyDownBackspace(e)

            Case Windows.Forms.Keys.Delete
                OnKeyDownDelete(e)
        End Select
    End Sub

    Private Sub OnKeyDownTab(ByVal e As Windows.Forms.KeyEventArgs)
        ' e.Handled is set only when a next keyword exists; otherwise focus moves forward
        ' through tab stops, wrapping at the end. _keyHandled is set either way, so the Tab
        ' character is never inserted.
        If HighlightNextExpKeyword() Then
            e.Handled = True
        Else
            'the following function will work because the
            'UserControl containing the RichTextBox must be a ContainerControl.
            Ctrl.FindForm.SelectNextControl(Ctrl, True, True, True, True)
        End If
        _keyHandled = True
    End Sub

    Private Sub OnKeyDownLeft(ByVal e As Windows.Forms.KeyEventArgs)
        Dim textBoxBaseCtrl As Windows.Forms.TextBoxBase = _
            TryCast(Ctrl, Windows.Forms.TextBoxBase)
        If textBoxBaseCtrl IsNot Nothing AndAlso _
            IsKeywordHighlighted() Then
            ' Collapsing the selection leaves the caret at the keyword's start. Marking the
            ' key handled keeps the arrow from moving one more character.
            textBoxBaseCtrl.SelectionLength = 0
            e.Handled = True
            _keyHandled = True
        End If
    End Sub

    Private Sub OnKeyDownRight(ByVal e As Windows.Forms.KeyEventArgs)
        Dim textBoxBaseCtrl As Windows.Forms.TextBoxBase = _
            TryCast(Ctrl, Windows.Forms.TextBoxBase)
        If textBoxBaseCtrl IsNot Nothing AndAlso _
            IsKeywordHighlighted() Then
            ' Moves the caret to just after the keyword before collapsing the selection.
            textBoxBaseCtrl.SelectionStart += textBoxBaseCtrl.SelectionLength
            textBoxBaseCtrl.SelectionLength = 0
            e.Handled = True
            _keyHandled = True
        End If
    End Sub

    Private Sub OnKeyDownBackspace(ByVal e As Windows.Forms.KeyEventArgs)
        Dim textBoxBaseCtrl As Windows.Forms.TextBoxBase = _
            TryCast(Ctrl, Windows.Forms.TextBoxBase)
        If textBoxBaseCtrl IsNot Nothing Then
            ' Checks the character before the caret. IsInKeyword returns empty for index 0, so
            ' Backspace with the caret at 0 or 1 always falls through to normal handling.
            Dim keywd As String = IsInKeyword(textBoxBaseCtrl.SelectionStart - 1)
            If Not String.IsNullOrEmpty(keywd) Then
                ' The keyword is only selected here. _keyHandled stays False, so OnKeyPress
                ' does not suppress the Backspace character that follows.
                textBoxBaseCtrl.SelectionStart -= keywd.Length
                textBoxBaseCtrl.SelectionLength = keywd.Length
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub OnKeyDownDelete(ByVal e As Windows.Forms.KeyEventArgs)
        Dim textBoxBaseCtrl As Windows.Forms.TextBoxBase = _
            TryCast(Ctrl, Windows.Forms.TextBoxBase)
        If textBoxBaseCtrl IsNot Nothing Then
            ' Checks the character at the caret. A keyword is removed only when IsInKeyword
            ' finds one covering that index, and index 0 never matches.
            Dim keywd As String = IsInKeyword(textBoxBaseCtrl.SelectionStart)
            If Not String.IsNullOrEmpty(keywd) Then
                Dim startPos As Integer = textBoxBaseCtrl.SelectionStart
                ' Assigning Text resets the caret, so its position is kept in startPos and
                ' restored afterwards.
                textBoxBaseCtrl.Text = textBoxBaseCtrl.Text.Remove(textBoxBaseCtrl.SelectionStart, keywd.Length)
                textBoxBaseCtrl.SelectionStart = startPos
                e.Handled = True
                _keyHandled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Check _keyHandled is set and if it is, marked event as handled and don't process this key.
    ''' </summary>
    ''' <param name="sender">parameter not used</param>
    ''' <param name="e">KeyPressEventArgs - to set handled property if _keyHandled is set</param>
    ''' <remarks></remarks>
    Protected Sub OnKeyPress(ByVal sender As Object, _
        ByVal e As Windows.Forms.KeyPressEventArgs)
        ' Setting Handled in KeyDown does not stop the matching KeyPress in Windows Forms.
        ' Keys consumed in OnKeyDown are therefore also suppressed here, through _keyHandled.
        If _keyHandled AndAlso Not e Is Nothing Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Checks or resets the selected text.
    ''' </summary>
    Protected Sub OnKeyUp(ByVal sender As Object, ByVal e As Windows.Forms.KeyEventArgs)
        ' Runs after every key, so any arrow or typed character that puts the caret inside a
        ' keyword selects the whole keyword.
        HighlightExpKeyword()
    End Sub

#End Region

#Region "Keywords"
    Private Function HighlightNextExpKeyword() As Boolean

        Dim textBoxBaseCtrl As Windows.Forms.TextBoxBase = _
            TryCast(Ctrl, Windows.Forms.TextBoxBase)

        If textBoxBaseCtrl IsNot Nothing Then
            ' Unlike IndexOf, the array returned is sorted so remains in a logical order.
            Dim keywdArray As IList(Of KeyLocation) = getKeywordArray(Ctrl.Text)
            For Each keywd As KeyLocation In keywdArray
                ' The list is sorted by Start, so the first hit is the nearest keyword beyond
                ' the caret. Keywords starting at the caret, or one character after it, are
                ' skipped. Example: with the caret at 5, a keyword at 6 is skipped and one at
                ' 7 is selected.
                If keywd.Start > textBoxBaseCtrl.SelectionStart + 1 Then
                    textBoxBaseCtrl.SelectionStart = keywd.Start
                    textBoxBaseCtrl.SelectionLength = keywd.Length
                    Return True
                End If
            Next
        End If

        Return False
    End Function

    '' <summary>
    ''Checks whether we are highlighting a keyword. If so, selects the whole keyword.
    ''</summary>
    Public Sub HighlightExpKeyword()

        Dim startPos As Integer
        Dim startIndex As Integer

        Dim textBoxBaseCtrl As Windows.Forms.TextBoxBase = _
            TryCast(Ctrl, Windows.Forms.TextBoxBase)
        If textBoxBaseCtrl IsNot Nothing AndAlso _
            Not My.Computer.Keyboard.ShiftKeyDown Then

            ' The first keyword containing the caret wins, so list order decides between
            ' overlapping keywords. Keywords must already be assigned, because _keywords
            ' starts as Nothing.
            For Each keywd As String In _keywords

                ' A regular keypress adds the character and moves the caret forward. That is
                ' equivalent to expanding the highlight by one character. So to find out whether
                ' we are now within a keywd, we need to search for keywd length chars back from
                ' the caret.
                startPos = textBoxBaseCtrl.SelectionStart - keywd.Length
                ' Also clamps negative values, which IndexOf would reject with an exception.
                If startPos < 1 Then startPos = 0

                ' IndexOf finds only the first occurrence at or after startPos, compared using
                ' the current culture.
                startIndex = textBoxBaseCtrl.Text.IndexOf(keywd, startPos)

                ' True only when the caret is strictly inside the keyword: after its first
                ' character and before its end. Example: a length-3 keyword found at 4 matches
                ' caret 5 or 6, but not 4 or 7.
                If startIndex > -1 AndAlso _
                    startIndex <= textBoxBaseCtrl.SelectionStart - 1 AndAlso _
                    textBoxBaseCtrl.SelectionStart < startIndex + keywd.Length Then
                    'this keywd contains start of selection

                    If textBoxBaseCtrl.SelectionStart = startIndex AndAlso _
                        textBoxBaseCtrl.SelectionLength = keywd.Length Then
                        'this keywd is already highlighted with the full keyword selected

                        SetHideSelection(False)
                        Return

                    ElseIf textBoxBaseCtrl.SelectionStart <> startIndex - 1 Then
                        'this keywd has just been highlighted, so check now
                        'that it is completely highlighted
                        textBoxBaseCtrl.SelectionStart = startIndex
                        textBoxBaseCtrl.SelectionLength = keywd.Length

                        SetHideSelection(False)

                        Return
                    Else
                        SetHideSelection(True)
                        Return
                    End If
                Else
                    ' Each non-matching keyword sets HideSelection to True. A later match in
                    ' the loop sets it back to False.
                    SetHideSelection(True)
                End If
            Next
        End If
    End Sub

    Private Function getKeywordArray(ByVal txt As String) As IList(Of KeyLocation)
        Dim keywdArray As New List(Of KeyLocation)
        For Each keywd As String In _keywords
            Dim startIndex As Integer
            Dim offset As Integer = 0
            Do
                ' This search is case-insensitive, while the other keyword checks use
                ' Keywords.Contains. Restarting one character past each hit finds every
                ' occurrence, including overlapping ones.
                startIndex = txt.IndexOf(keywd, offset, StringComparison.CurrentCultureIgnoreCase)
                If startIndex > -1 Then
                    keywdArray.Add(New KeyLocation(keywd, startIndex, keywd.Length))
                    offset = startIndex + 1
                End If
            Loop Until startIndex = -1
        Next

        ' Entries with equal Start can come out in any order, since List.Sort is not stable.
        keywdArray.Sort(New KeyLocationComparer())
        Return keywdArray
    End Function

    Public Property Keywords() As IList(Of String)
        Get
            Return _keywords
        End Get
        Set(ByVal value As IList(Of String))
            _keywords = value
        End Set
    End Property

    Public Sub AddKeywords(ByVal keyword As String)
        ' Duplicates are ignored. Keywords must be assigned first.
        If Not _keywords.Contains(keyword) Then
            _keywords.Add(keyword)
        End If
    End Sub

    Private Sub SetHideSelection(ByVal setHideSelection As Boolean)
        ' HideSelection is touched only when ControlHideSelection is True; otherwise the
        ' control keeps its own setting.
        If _controlHideSelection Then
            Dim textBoxBaseCtrl As Windows.Forms.TextBoxBase = _
                TryCast(Ctrl, Windows.Forms.TextBoxBase)

            If textBoxBaseCtrl IsNot Nothing Then
                textBoxBaseCtrl.HideSelection = setHideSelection
            End If
        End If
    End Sub

    Public Property ControlHideSelection() As Boolean
        Get
            Return _controlHideSelection
        End Get
        Set(ByVal value As Boolean)
            _controlHideSelection = value
        End Set
    End Property
#End Region

#Region "IsKeyword..."
    Private Function IsKeywordHighlighted() As Boolean
        Dim tb As Windows.Forms.TextBoxBase = TryCast(Ctrl, Windows.Forms.TextBoxBase)
        If Not tb Is Nothing Then
            ' Only an exact selection of a whole keyword counts.
            Return _keywords.Contains(tb.SelectedText)
        End If
        Return False
    End Function

    Private Function IsInKeyword(ByVal charIndex As Integer) As String
        Dim partRet As String = String.Empty
        Dim text As String = TryCast(Ctrl, Windows.Forms.TextBoxBase).Text
        ' Returns String.Empty for index 0, for indexes at or past the end, and when the span
        ' around the index is not a keyword. Uses the same span rules as GetNewCaretLocation.
        If (charIndex > 0) AndAlso (charIndex < text.Length) Then
            Dim startIndex As Integer = text.LastIndexOf(_dragAndDropAdaptor.StartString, charIndex)
            Dim endIndex As Integer = text.IndexOf(_dragAndDropAdaptor.EndString, charIndex)
            If endIndex = -1 Then
                endIndex = text.Length
            Else
                endIndex += _dragAndDropAdaptor.EndString.Length
            End If
            If startIndex = -1 Then
                startIndex = 0
            End If

            Dim part As String = text.Substring(startIndex, endIndex - startIndex)
            If _keywords.Contains(part) Then
                partRet = part
            Else
                partRet = String.Empty
            End If
        End If
        Return partRet
    End Function

#End Region

End Class

''' <summary>
''' Records one occurrence of a keyword in the text: the keyword, its start index and its
''' length.
''' </summary>
Public Class KeyLocation
    Private _key As String
    Private _start As Integer
    Private _length As Integer

    Public Sub New()

    End Sub

    Public Sub New(ByVal setKey As String, ByVal setStart As Integer, ByVal setLength As Integer)
        _key = setKey
        _start = setStart
        _length = setLength
    End Sub

    Public Property Key() As String
        Get
            Return _key
        End Get
        Set(ByVal value As String)
            _key = value
        End Set
    End Property

    Public Property Start() As Integer
        Get
            Return _start
        End Get
        Set(ByVal value As Integer)
            _start = value
        End Set
    End Property

    Public Property Length() As Integer
        Get
            Return _length
        End Get
        Set(ByVal value As Integer)
            _length = value
        End Set
    End Property
End Class

Public Class KeyLocationComparer
    Implements IComparer(Of KeyLocation)

    ''' <summary>
    ''' Nothing sorts before any KeyLocation. Otherwise ordering is by Start only; Key and
    ''' Length have no effect.
    ''' </summary>
    Public Function Compare(ByVal x As KeyLocation, ByVal y As KeyLocation) As Integer _
        Implements System.Collections.Generic.IComparer(Of KeyLocation).Compare
        If x Is Nothing Then
            If y Is Nothing Then
                ' If x is Nothing and y is Nothing, they're
                ' equal. 
                Return 0
            Else
                ' If x is Nothing and y is not Nothing, y
                ' is greater. 
                Return -1
            End If
        Else
            ' If x is not Nothing...
            '
            If y Is Nothing Then
                ' ...and y is Nothing, x is greater.
                Return 1
            Else
                ' ...and y is not Nothing, compare the 
                ' two start positions.
                '
                Return x.Start.CompareTo(y.Start)
            End If
        End If
    End Function
End Class

''' <summary>
''' Tracks the last entered keyword control and keyword container under a ContainerControl. When
''' the active control is hidden, it falls back to the active container's default control.
''' </summary>
<CLSCompliant(False)> _
Public Class KeywordContainerTracker
    Implements IDisposable

    Public Sub New()

    End Sub
    Public Sub New(ByVal setTrackedControl As ContainerControl)
        TrackedControl = setTrackedControl
    End Sub

    Private _activeControl As IKeywordControl
    Private _activeContainer As IKeywordControlContainer
    Private WithEvents _trackedControl As ContainerControl

    ''' <summary>
    ''' Gets or sets the active keyword control.
    ''' </summary>
    ''' <value>
    ''' The last keyword control to be entered.
    ''' </value>
    ''' <returns>
    ''' The active keyword control.
    ''' </returns>
    ''' <remarks>
    ''' If the last keyword control to be entered subsequently becomes invisible and there
    ''' is no visible control owned by the active container, the active control will be
    ''' nothing.
    ''' </remarks>
    Public Property ActiveControl() As IKeywordControl
        Get
            Return _activeControl
        End Get
        Set(ByVal value As IKeywordControl)
            _activeControl = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the active container.
    ''' </summary>
    ''' <value>
    ''' The last keyword control container to be entered.
    ''' </value>
    ''' <returns>
    ''' The active keyword control container.
    ''' </returns>
    ''' <remarks>
    ''' If the last container to be entered subsequently becomes invisible, the active
    ''' container will be nothing.
    ''' </remarks>
    Public Property ActiveContainer() As IKeywordControlContainer
        Get
            Return _activeContainer
        End Get
        Set(ByVal value As IKeywordControlContainer)
            If _activeContainer Is value Then
                Return
            End If
            _activeContainer = value
            CheckContainerForActiveControl()
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the tracked control. If the value is set to a new control, the enter
    ''' and visiblechanged event handlers are wired for the new control's child controls 
    ''' which implement IKeywordControl. 
    ''' </summary>
    ''' <value>
    ''' The Control to be tracked.
    ''' </value>
    ''' <returns>
    ''' The Control being tracked.
    ''' </returns>
    ''' <remarks></remarks>
    Public Property TrackedControl() As ContainerControl
        Get
            Return _trackedControl
        End Get
        Set(ByVal value As ContainerControl)
            If _trackedControl Is value Then
                Return
            End If
            ' The old tree is unhooked before the new one is hooked, so controls under the
            ' previous container stop updating the active control.
            DisconnectTrackedControl(_trackedControl)
            _trackedControl = value
            ConnectTrackedControl(_trackedControl)
        End Set
    End Property

#Region "Form Control Enter/Leave Handlers"
    ''' <summary>
    ''' recursive procedure to connect the contols
    ''' </summary>
    ''' <param name="trackedContainer">
    ''' Container to connect
    ''' </param>
    Private Sub ConnectTrackedControl(ByVal trackedContainer As ContainerControl)
        If trackedContainer Is Nothing Then
            Return
        End If
        ConnectTrackedControl(trackedContainer.Controls)
    End Sub
    ''' <summary>
    ''' recursive procedure to connect the contols
    ''' </summary>
    ''' <param name="trackedContainer">
    ''' Container to connect
    ''' </param>
    Private Sub ConnectTrackedControl(ByVal trackedContainer As Control.ControlCollection)
        If trackedContainer Is Nothing Then
            Return
        End If
        ' Wiring covers the control tree as it is when TrackedControl is set. Children of an
        ' IKeywordControl are not searched; other controls with children are searched
        ' recursively.
        For Each childControl As Control In trackedContainer
            If TypeOf childControl Is IKeywordControl Then
                AddHandler childControl.Enter, AddressOf OnControlEnter
                AddHandler childControl.VisibleChanged, AddressOf OnControlVisibleChanged
            ElseIf childControl.Controls.Count > 0 Then
                'we need to recurse into the chiold container tto look for keyword controls
                ConnectTrackedControl(childControl.Controls)
            End If

            ' A control can be both a keyword control and a container, in which case it gets
            ' both sets of handlers.
            If TypeOf childControl Is IKeywordControlContainer Then
                AddHandler childControl.Enter, AddressOf OnContainerEnter
                AddHandler childControl.VisibleChanged, AddressOf OnContainerVisibleChanged
            End If
        Next
    End Sub
    ''' <summary>
    ''' recursive procedure to disconnect the contols
    ''' </summary>
    ''' <param name="trackedContainer">
    ''' Container to disconnect
    ''' </param>
    Private Sub DisconnectTrackedControl(ByVal trackedContainer As ContainerControl)
        If trackedContainer Is Nothing Then
            Return
        End If
        DisconnectTrackedControl(trackedContainer.Controls)
    End Sub

    ''' <summary>
    ''' recursive procedure to disconnect the contols
    ''' </summary>
    ''' <param name="trackedContainer">
    ''' Container to disconnect
    ''' </param>
    Private Sub DisconnectTrackedControl(ByVal trackedContainer As Control.ControlCollection)
        If trackedContainer Is Nothing Then
            Return
        End If
        For Each childControl As Control In trackedContainer
            If TypeOf childControl Is IKeywordControl Then
                RemoveHandler childControl.Enter, AddressOf OnControlEnter
                RemoveHandler childControl.VisibleChanged, AddressOf OnControlVisibleChanged
            ElseIf childControl.Controls.Count > 0 Then
                'we need to recurse into the chiold container tto look for keyword controls
                DisconnectTrackedControl(childControl.Controls)
            End If

            If TypeOf childControl Is IKeywordControlContainer Then
                RemoveHandler childControl.Enter, AddressOf OnContainerEnter
                RemoveHandler childControl.VisibleChanged, AddressOf OnContainerVisibleChanged
            End If
        Next
    End Sub

    ''' <summary>
    ''' Called when the child control of tracked control is entered. 
    ''' Sets the active control to this control
    ''' </summary>
    ''' <param name="sender">Control causing the event</param>
    ''' <param name="e">Event arguments</param>
    Private Sub OnControlEnter(ByVal sender As Object, ByVal e As EventArgs)
        ' CType cannot fail here, because this handler is attached only to IKeywordControl
        ' children.
        _activeControl = CType(sender, IKeywordControl)
    End Sub

    ''' <summary>
    ''' Called when the child control is made visible. 
    ''' If the control is no longer visible and the active control, 
    ''' sets the active control to Nothing.
    ''' </summary>
    ''' <param name="sender">control causing the event</param>
    ''' <param name="e">Event arguments</param>
    ''' <remarks></remarks>
    Private Sub OnControlVisibleChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Only the active control becoming hidden matters. The active container then supplies
        ' a replacement.
        If sender Is _activeControl Then
            Dim keywdControl As IKeywordControl = TryCast(sender, IKeywordControl)

            If Not keywdControl Is Nothing AndAlso Not keywdControl.Visible Then
                _activeControl = Nothing
                CheckContainerForActiveControl()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Called when the child IKeywordControlContainer is entered. 
    ''' Sets the active container to this container.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub OnContainerEnter(ByVal sender As Object, ByVal e As EventArgs)
        ActiveContainer = CType(sender, IKeywordControlContainer)
        ' The ActiveContainer setter returns early when the same container is entered again.
        ' This explicit check still replaces a missing or hidden active control in that case.
        CheckContainerForActiveControl()
    End Sub

    ''' <summary>
    ''' Called when an IKeywordControlContainer is made visible.
    ''' If it is the active container and now invisible, sets the active container to nothing.
    ''' </summary>
    ''' <param name="sender">IKeywordControlContainer causing the event</param>
    ''' <param name="e">Event arguments</param>
    Private Sub OnContainerVisibleChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim senderControl As Control = TryCast(sender, Control)

        If senderControl IsNot Nothing Then
            ' A container becoming visible takes over only when there is no active container
            ' or the active one is hidden.
            If senderControl.Visible Then
                'now visible
                CheckVisibleContainerForActive(senderControl)
            Else
                'just made invisible
                If senderControl Is ActiveContainer Then
                    ActiveContainer = Nothing
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks how the active control determines it is visible, and, if runtime tests for
    ''' visibility fail, finds a keyword control on the currently active container.
    ''' </summary>
    Private Sub CheckContainerForActiveControl()
        'following normal practice for arranging code for SHALL compliance (running tests on the control 
        ' to see if it is visible) breaks in a mixed environment where a control's visibility is not
        '  set programmatically but depends on the property settings of the control and its parent. 
        ' Under normal running, these property settings will have an effect, and be updated and detected 
        '  accordingly; however in a SHALL test this will not happen, as the control's visibility is set 
        ' programmatically and supercedes all other settings
        If _activeControl Is Nothing OrElse Not _activeControl.Visible Then
            ' Reached only when there is no active control or it is hidden. A visible active
            ' control is kept even if the container changed.
            If ActiveContainer IsNot Nothing Then
                _activeControl = ActiveContainer.GetDefaultKeywordControl()
            Else
                _activeControl = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks whether the active container contains a visible control and if not sets it to
    ''' the the just-made-visible container.
    ''' </summary>
    Private Sub CheckVisibleContainerForActive(ByVal control As Control)
        If ActiveContainer Is Nothing Then
            ' TryCast gives Nothing when the control is not an IKeywordControlContainer, which
            ' leaves no active container.
            ActiveContainer = TryCast(control, IKeywordControlContainer)
            Return
        End If

        If Not ActiveContainer.Visible Then
            ActiveContainer = TryCast(control, IKeywordControlContainer)
        End If
    End Sub
#End Region

#Region " IDisposable Support "
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            ' The tracked tree is unhooked and the two references are cleared; TrackedControl
            ' is left as set.
            DisconnectTrackedControl(_trackedControl)
            _activeContainer = Nothing
            _activeControl = Nothing
        End If
        Me.disposedValue = True
    End Sub

    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean).
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region
End Class
