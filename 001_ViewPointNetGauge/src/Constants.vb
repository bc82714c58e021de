' Defines event-argument types and a controller for a modal label-editing dialog. The controller
' copies the labels it is given, hands the copy to an EditLabelsView shown modally over a
' WizardView, and, when the view reports OK or Cancel, closes it and raises Closed with an
' EditLabelsClosedArgs. OK passes on the view's labels, while Cancel only sets the Cancelled flag.
' ValueRequestedEventArgs is exposed to COM and carries a key type, key, numeric value and cancel
' flag, all of them settable.
Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

Public Class DebugPrintEventArgs
    Inherits System.EventArgs

    Private _message As String
    Public Property Message() As String
        Get
            Return _message
        End Get
        Set(ByVal setMessage As String)
            _message = setMessage
        End Set
    End Property

    Public Sub New(ByVal setMessage As String)
        _message = setMessage
    End Sub
End Class

Class EditLabelsClosedArgs
    Inherits EventArgs

    Private _cancelled As Boolean
    ''' <summary>
    ''' Stays Nothing unless it is assigned, which is the case for the args raised on cancel.
    ''' </summary>
    Private _customLabels As CustomLabelCollection

    Public Sub New()

    End Sub

    Public Sub New(ByVal setCancelled As Boolean)
        ' Chains to the parameterless constructor before storing the flag.
        Me.New()
        _cancelled = setCancelled
    End Sub

    Public ReadOnly Property Cancelled() As Boolean
        Get
            Return _cancelled
        End Get
    End Property

    Public Property CustomLabels() As CustomLabelCollection
        Get
            Return _customLabels
        End Get
        Set(ByVal setLabels As CustomLabelCollection)
            _customLabels = setLabels
        End Set
    End Property
End Class


Class EditLabelsViewController
    Implements IDisposable

    Private _customLabels As CustomLabelCollection
    Private _editLabelsView As EditLabelsView

    Public Event Closed(ByVal sender As Object, ByVal e As EventArgs)

    '
    ' Constructors
    '
    Public Sub New(ByVal showCustomLabels As CustomLabelCollection)
        ' Make a copy of the custom labels.
        _customLabels = New CustomLabelCollection()

        For Each customLabel As CustomLabel In showCustomLabels
            ' Builds new CustomLabel objects, so edits made in the dialog do not reach the
            ' caller's collection, and cancelling leaves the originals untouched.
            _customLabels.Add(New CustomLabel(customLabel.ScaleValue, customLabel.CustomLabel, customLabel.DisplayScaleValue))
        Next
    End Sub

    '
    ' Public methods
    '
    Public Sub Show(ByRef parent As WizardView)
        ' Show must run before OkButtonClicked or CancelButtonClicked, because both use
        ' _editLabelsView. ShowDialog blocks until the view is closed.
        _editLabelsView = New EditLabelsView(Me)
        _editLabelsView.SetCustomLabels(_customLabels)
        _editLabelsView.ShowDialog(parent)
    End Sub

    Public Sub OkButtonClicked()
        Dim retArgs As New EditLabelsClosedArgs(False)

        ' The labels are read before Close, while the view is still open.
        retArgs.CustomLabels = _editLabelsView.CustomLabels
        _editLabelsView.Close()

        ' Closed is raised only after the dialog has been closed, so handlers see the final state.
        RaiseEvent Closed(Me, retArgs)
    End Sub

    Public Sub CancelButtonClicked()
        _editLabelsView.Close()
        ' Cancelled args leave CustomLabels as Nothing.
        RaiseEvent Closed(Me, New EditLabelsClosedArgs(True))
    End Sub

    Private disposedValue As Boolean = False        ' No need to dispose more than once.

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' free other state (managed objects).
                _customLabels = Nothing
                ' The view exists only if Show was called, hence the Nothing check.
                If _editLabelsView IsNot Nothing Then _editLabelsView.Dispose()
                _editLabelsView = Nothing
            End If
        End If
        ' The flag is set even when disposing is False, so a second call does nothing.
        Me.disposedValue = True
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        ' do not change this code.  put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Me.Dispose(True)
        ' Finalization is suppressed because cleanup has already been done here.
        GC.SuppressFinalize(Me)
    End Sub


End Class

''' <summary>
''' ComClass generates COM interfaces so that COM clients can receive these args.
''' </summary>
<ComVisible(True)> _
<Microsoft.VisualBasic.ComClass()> _
Public Class ValueRequestedEventArgs
    Inherits EventArgs

#Region "Fields"
    ' Local variable(s) to hold property value(s)
    Private _keyType As ValueRequestedKeyType
    Private _valueKey As String
    Private _doubleValue As Double
    Private _cancel As Boolean
#End Region

    Public Sub New()

    End Sub

    '
    ' Public Properties
    '

#Region "Public Properties"
    Public Property KeyType() As ValueRequestedKeyType
        Get
            Return _keyType
        End Get
        Set(ByVal Value As ValueRequestedKeyType)
            _keyType = Value
        End Set
    End Property

    Public Property ValueKey() As String
        Get
            Return _valueKey
        End Get
        Set(ByVal Value As String)
            _valueKey = Value
        End Set
    End Property

    Public Property Value() As Double
        Get
            Return _doubleValue
        End Get
        Set(ByVal Value As Double)
            _doubleValue = Value
        End Set
    End Property

    Public Property Cancel() As Boolean
        Get
            Return _cancel
        End Get
        Set(ByVal Value As Boolean)
            _cancel = Value
        End Set
    End Property
#End Region
End Class
