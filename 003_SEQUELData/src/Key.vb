Imports System.Threading

''' <summary>
''' Key -- used to lock a code block (i.e. prevent concurrent execution)
''' 
''' Based on existing code, so it uses System.Threading.Monitor.
''' </summary>
Public Class Key
	Implements IDisposable
	Private padlock As Object

	''' <summary>
	''' This does not take the lock; the thread that disposes must already hold it on this object.
	''' </summary>
	Public Sub New(locker As Object)
		padlock = locker
	End Sub

	Public Sub Dispose() Implements IDisposable.Dispose
		' Errors from Exit, such as a lock this thread does not hold, are ignored.
		Try
			System.Threading.Monitor.Exit(padlock)
		Catch ex As Exception

		End Try
	End Sub
End Class
