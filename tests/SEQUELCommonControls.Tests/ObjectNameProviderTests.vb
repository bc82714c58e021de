''' <summary>
''' The object-name rules ObjectNameProvider applies to a TextBoxObjectName as keys are typed into
''' it or text is put into it.
''' </summary>
Public Class ObjectNameProviderTests

    ''' <summary>
    ''' Types as the text box does: the key goes through KeyPress and, unless refused there, replaces
    ''' the selection.
    ''' </summary>
    Private Class TypedObjectNameBox
        Inherits TextBoxObjectName

        Public Sub Type(ByVal keys As String)
            For Each key As Char In keys
                Dim e As New KeyPressEventArgs(key)
                OnKeyPress(e)
                If Not e.Handled Then
                    SelectedText = e.KeyChar
                End If
            Next
        End Sub
    End Class

    <Fact>
    Public Sub TypedNameIsUppercasedAndStopsAtTenCharacters()
        Using box As New TypedObjectNameBox()
            box.Type("custmast01xyz")
            Assert.Equal("CUSTMAST01", box.Text)
        End Using
    End Sub

    <Fact>
    Public Sub KeysThatAreNoNameCharacterAreRefused()
        Using box As New TypedObjectNameBox()
            box.Type("a-b c/d#")
            Assert.Equal("AB CD#", box.Text)
        End Using
    End Sub

    <Fact>
    Public Sub TextTypedBeforeTheOpeningQuoteLosesTheQuote()
        Using box As New TypedObjectNameBox()
            box.Type("""abc""")
            box.SelectionStart = 0
            box.Type("x")
            Assert.Equal("XABC", box.Text)
        End Using
    End Sub

    <Fact>
    Public Sub QuoteOnlyFirstOpensAQuotedNameOfTenAndTheClosingQuote()
        Using box As New TypedObjectNameBox()
            box.Type("ab""c")
            Assert.Equal("ABC", box.Text)
        End Using
        Using box As New TypedObjectNameBox()
            box.Type("""abcdefghijklm""x")
            Assert.Equal("""abcdefghij""", box.Text)
        End Using
    End Sub

    <Fact>
    Public Sub TextPutInIsUppercasedAndCutToTen()
        Using box As New TextBoxObjectName()
            box.Text = "libraryname123"
            Assert.Equal("LIBRARYNAM", box.Text)
        End Using
    End Sub
End Class
