' Two event-argument types that carry a popup form to handlers. PopupClosedEventArgs only exposes
' the form. PopupCancelEventArgs also holds a cursor location and a Cancel flag that starts False.
' Cancel is the only value a handler can change.
Option Strict Off
Option Explicit On 
Namespace vbAccelerator.Components.Controls

Public Class PopupClosedEventArgs
    Inherits EventArgs


#Region "Member Variables"


    Private m_popup As Windows.Forms.Form = Nothing


#End Region

#Region "Constructor"


    Public Sub New(ByVal popup As Windows.Forms.Form)
        Me.m_popup = popup
    End Sub


#End Region

#Region "Public Methods"


    Public ReadOnly Property Popup() As Windows.Forms.Form
        Get
            Popup = m_popup
        End Get
    End Property


#End Region
End Class

Public Class PopupCancelEventArgs
    Inherits EventArgs


#Region "Member Variables"

    Private m_cancel As Boolean = False
    ''' <summary>
    ''' The field shares its name with the constructor parameter, which is why the constructor must
    ''' write Me.location.
    ''' </summary>
    Private location As Drawing.Point
    Private m_popup As Windows.Forms.Form = Nothing


#End Region

#Region "Constructor"


    Public Sub New(ByVal popup As Windows.Forms.Form, ByVal location As Drawing.Point)
        Me.m_popup = popup
        Me.location = location

        ' Every new instance starts with Cancel False, whatever the field initializer says.
        Me.m_cancel = False
    End Sub


#End Region

#Region "Public Methods"


    Public ReadOnly Property Popup() As Windows.Forms.Form
        Get
            Popup = m_popup
        End Get
    End Property

    Public ReadOnly Property CursorLocation() As Drawing.Point
        Get
            CursorLocation = location
        End Get
    End Property

    ''' <summary>
    ''' The only writable member; its value stays on this instance for whoever raised the event to
    ''' read.
    ''' </summary>
    Public Property Cancel() As Boolean
        Get
            Cancel = m_cancel
        End Get
        Set(ByVal Value As Boolean)
            m_cancel = Value
        End Set
    End Property


#End Region
End Class
End Namespace
