''' <summary>
''' Carries one column and its suggestion list from AutoCompleteLoaded. For cached results the
''' collection is the controller's own cached instance, so handlers share it.
''' </summary>
Public Class AutoCompleteEventArgs : Inherits EventArgs : Implements IDisposable

    Public Sub New(ByVal setColumn As Data.SEQUELcolumn, ByVal setCollection As System.Windows.Forms.AutoCompleteStringCollection)
        _column = setColumn
        _collection = setCollection
    End Sub

    Private _column As Data.SEQUELcolumn
    Private _collection As System.Windows.Forms.AutoCompleteStringCollection
    Public Property Column() As Data.SEQUELcolumn
        Get
            Return _column
        End Get
        Set(ByVal value As Data.SEQUELcolumn)
            _column = value
        End Set
    End Property

    Public ReadOnly Property Collection() As System.Windows.Forms.AutoCompleteStringCollection
        Get
            Return _collection
        End Get
    End Property

#Region "IDisposable Support"
    ''' <summary>
    ''' Only drops the references. The collection is not cleared, so the controller's cached
    ''' copy stays usable.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            ' free shared unmanaged resources

            _column = Nothing
            _collection = Nothing
        End If
        Me.disposedValue = True
    End Sub

    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
