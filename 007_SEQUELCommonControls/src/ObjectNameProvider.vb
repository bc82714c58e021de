''' <summary>
''' Attaches to an IObjectNameControl and, as the user types, uppercases the text and limits its
''' length: 10 characters, or 12 when the text starts with a quote. It is not hooked up in design
''' mode. Dispose unhooks it.
''' </summary>
Public Class ObjectNameProvider
    Implements IDisposable

    Private _control As IObjectNameControl
    ''' <summary>
    ''' Setting _control.Text raises TextChanged again; this flag stops that nested call from
    ''' reformatting.
    ''' </summary>
    Private _checkingFormat As Boolean

    Public Sub New(ByVal setControl As IObjectNameControl)
        _control = setControl
        WireUpEvents()
    End Sub

    Private Sub WireUpEvents()
        Dim controlAsControl As Control = TryCast(_control, Control)
        If controlAsControl IsNot Nothing AndAlso _
           Not _control.DesignMode Then
            AddHandler controlAsControl.TextChanged, AddressOf OnTextChanged
            AddHandler controlAsControl.KeyPress, AddressOf OnKeyPress
        End If
    End Sub

    Private Sub UnwireEvents()
        Dim controlAsControl As Control = TryCast(_control, Control)
        If controlAsControl IsNot Nothing AndAlso _
           Not _control.DesignMode Then
            RemoveHandler controlAsControl.TextChanged, AddressOf OnTextChanged
            RemoveHandler controlAsControl.KeyPress, AddressOf OnKeyPress
        End If
    End Sub

    Private Sub OnTextChanged(ByVal eventSender As Object, ByVal e As EventArgs)
        FormatObjectName()
    End Sub

    Private Sub OnKeyPress(ByVal eventSender As Object, ByVal e As KeyPressEventArgs)
        ' KeyChar is passed ByRef, so a rejected key comes back as NullChar and is then marked
        ' handled to keep it out of the text box.
        FormatObjectName(e.KeyChar)
        If e.KeyChar = ControlChars.NullChar Then
            e.Handled = True
        End If
    End Sub

    Private Sub FormatObjectName()
        ' NullChar means no pending key, so the text-change path formats the text without cutting
        ' the selection.
        Dim keyPressedDummyValue As Char = ControlChars.NullChar
        FormatObjectName(keyPressedDummyValue)
    End Sub

    Private Sub FormatObjectName(ByRef keyPressed As Char)

        Try
            If _checkingFormat OrElse _control Is Nothing Then
                Exit Sub
            End If

            _checkingFormat = True

            'Don't validate if the user is backspacing or deleting. The methods don't quite handle this properly.
            '  This may possibly be handled later but for now just don't even try.
            If keyPressed = Chr(Keys.Back) OrElse _
               keyPressed = Chr(127) Then
                Exit Sub
            End If

            FormatObjectNameValidKey(keyPressed)
        Finally
            _checkingFormat = False
        End Try
    End Sub

    ''' <summary>
    ''' Works on copies of the text and the caret and writes them back once; the pending key itself
    ''' is inserted afterwards by the text box.
    ''' </summary>
    Private Sub FormatObjectNameValidKey(ByRef keyPressed As Char)
        Dim tmpText As String = _control.Text
        Dim tmpSelStart As Integer = _control.SelectionStart
        Dim tmpSelLength As Integer = _control.SelectionLength

        'Define Max Length
        Dim maxLength As Integer
        If tmpText.StartsWith("""") Then
            maxLength = FormatObjectNameQuoted(keyPressed, tmpSelStart, tmpText)
        Else
            maxLength = FormatObjectNameUnquoted(keyPressed, tmpText)
        End If

        'Remove selected text
        If Not keyPressed = ControlChars.NullChar Then
            Dim tmpFirstPart As String
            ' The selection is cut because the pending key will replace it. For example, "ABCD"
            ' with the selection starting at 1 for 2 characters becomes "A" & "D" = "AD".
            tmpFirstPart = tmpText.Substring(0, tmpSelStart)
            If tmpText.Length - tmpSelStart - tmpSelLength >= 0 Then
                tmpFirstPart = tmpFirstPart & Right(tmpText, tmpText.Length - tmpSelStart - tmpSelLength)
            End If
            tmpText = tmpFirstPart
        End If

        'Restrict text to maxLength
        If tmpText.Length > maxLength Then
            tmpText = tmpText.Substring(0, maxLength)
        End If

        'Reset sel start point
        If tmpSelStart > tmpText.Length Then
            tmpSelStart = tmpText.Length
        End If

        _control.Text = tmpText
        _control.SelectionStart = tmpSelStart
    End Sub

    Private Function FormatObjectNameQuoted(ByRef keyPressed As Char, _
                                            ByVal tmpSelStart As Integer, _
                                            ByRef checkText As String) As Integer
        Dim maxLength As Integer
        maxLength = 12
        If checkText.IndexOf(""""c, 1) > -1 Then
            ' there are two quotes.
            If _control.SelectionStart >= checkText.IndexOf(""""c, 1) Then
                ' the cursor lies to the right of the second quotation mark,
                ' remove any subsequent quote characters.
                keyPressed = ControlChars.NullChar
            End If
            If keyPressed = """"c Then
                'Remove subsequent quote characters.
                keyPressed = ControlChars.NullChar     'Don't add quote, does not accept text after final quote
                Return maxLength
            End If
        Else
            ' there is only one quote, which is the one at the start.
            If tmpSelStart = 11 AndAlso Not keyPressed = """"c Then
                ' quote is selected, if it wasn't a quote character then remove it.
                keyPressed = ControlChars.NullChar
            End If
            If keyPressed = """"c Then
                ' A typed closing quote drops everything after the caret, because checkText is
                ' ByRef and updates the caller's text.
                checkText = checkText.Substring(0, _control.SelectionStart)
            End If
        End If
        Return maxLength
    End Function
    
    Private Function FormatObjectNameUnquoted(ByRef keyPressed As Char, ByRef checkText As String) As Integer        
        Dim maxLength As Integer
        maxLength = 10
        If keyPressed = """"c Then
            ' it is a quote character, maybe add it to the string.
            If _control.SelectionStart = 0 Then
                maxLength = 12  'Is first character, add it and increase length of string
            Else
                keyPressed = ControlChars.NullChar             'Don't add quote, does not accept text after first quote
            End If
        End If

        ' Text that is already too long is cut and the key is refused.
        If checkText.Length > maxLength Then
            checkText = checkText.Substring(0, maxLength)
            keyPressed = ControlChars.NullChar
        End If

        checkText = checkText.ToUpper(My.Application.Culture)

        'shouldn't happen but just to be safe.
        If checkText.IndexOf(""""c) > -1 Then
            checkText = checkText.Replace("""", String.Empty)
        End If

        ' The key is uppercased with the same culture as the text before it is checked against
        ' IsValidNameCharacter.
        keyPressed = Char.ToUpper(keyPressed, My.Application.Culture)
        If Not Utilities.Utility.IsValidNameCharacter(keyPressed) Then
            ' is not a valid character to be added to the string.
            keyPressed = ControlChars.NullChar
        End If
        Return maxLength
    End Function

#Region " IDisposable Support "
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' Unhooks the events so the provider stops editing the control; the Not
                ' disposedValue check makes a second Dispose do nothing.
                UnwireEvents()
                _control = Nothing
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
