Namespace Global.SEQUEL.UI

    ''' <summary>
    ''' Shows the forms of a component that stay open beside their host's windows (not modal), so
    ''' the host goes on taking input while they are open.
    ''' </summary>
    Friend Class FormManager

        Public Sub ShowForm(ByVal form As Form)
            form.Show()
        End Sub

    End Class

End Namespace
