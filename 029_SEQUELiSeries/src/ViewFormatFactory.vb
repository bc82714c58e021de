''' <summary>
''' Cannot be instantiated; GetViewFormatAdaptor returns a new ViewFormatAdaptor on every call.
''' </summary>
<CLSCompliant(False)> _
Public NotInheritable Class ViewFormatFactory
	Private Sub New()
	End Sub

	Public Shared Function GetViewFormatAdaptor() As IViewFormatAdaptor
		Return New ViewFormatAdaptor
	End Function
End Class
