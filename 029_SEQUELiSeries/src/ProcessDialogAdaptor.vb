' Keeps one lazily created shared instance and forwards the static ShowProcessing calls to it.
' That instance shows or hides a late-bound progress object, passing an estimated time when it
' shows it. When no progress object is present, only the debug message is written.
Imports SEQUEL.Common.Utilities
Imports VP = SEQUEL.Data.modCommon

Public Class ProcessDialogAdaptor
	Private Sub New()
	End Sub

	Private Shared _processDialogAdaptor As ProcessDialogAdaptor
	''' <summary>
	''' Creates the instance on the first call and returns that same instance on every later call.
	''' </summary>
	Public Shared Function GetObject() As ProcessDialogAdaptor
		If _processDialogAdaptor Is Nothing Then
			_processDialogAdaptor = New ProcessDialogAdaptor()
		End If
		Return _processDialogAdaptor
	End Function

	Private _progress As Object
	Private Shared _msgLevel As Short

       ''' <summary>
       ''' Short form that passes an estimated time of 0.
       ''' </summary>
       Public Shared Sub ShowProcessing(ByRef showForm As Boolean)
           ShowProcessing(showForm, 0)
       End Sub

	Public Shared Sub ShowProcessing(ByRef showForm As Boolean, ByRef estTime As Integer)
		GetObject().InnerShowProcessing(showForm, estTime)
	End Sub

	Private Sub InnerShowProcessing(ByRef showForm As Boolean, ByRef estTime As Integer)
		If showForm Then
			Utility.DebugPrint("ShowProcessing dialog/animation")
		End If

		' Show and Hide are resolved at run time because the field is typed Object; showing also
		' requires the shared message level to be below 3.
		If _progress Is Nothing = False Then
			If showForm Then
				If _msgLevel < 3 Then
					_progress.Show("Processing ViewPoint Request", "ViewPoint", True, estTime)
				End If
			Else
				_progress.Hide()
			End If
		End If
	End Sub
End Class
