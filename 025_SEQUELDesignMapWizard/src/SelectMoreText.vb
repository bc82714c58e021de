' A user control that holds two keyword-aware text boxes, one for flyover text and one for tab
' text, and exposes each as a string property. Keyword lists passed in through the container
' interface go to both boxes, and both take drag-and-drop through the same adaptor. Each box's
' TextChanged goes to its On...Changed method, which first writes the value to any data binding on
' the matching property name and then raises the public event. The flyover box is the default
' keyword control.
Imports SEQUEL.Common.Controls
Public Class SelectMoreText
    Implements IKeywordControlContainer

    Public Event FlyoverChanged As System.EventHandler
    Public Event TabChanged As System.EventHandler
#Region "Construction"
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.FlyoverLabel.Text = My.Resources.LabelFlyover
        Me.TabTextLabel.Text = My.Resources.LabelTabText
        ' Both boxes get the object returned by GetObject, so either box can take a drop.
        Me.FlyoverText.DragAndDropAdaptor = SEQUELColumnListAdaptor.GetObject
        Me.TabText.DragAndDropAdaptor = SEQUELColumnListAdaptor.GetObject
    End Sub
#End Region

#Region "IKeywordControlContainer"
    Public Sub SetKeywordList(ByVal keywords As System.Collections.Generic.IList(Of String)) Implements Common.Controls.IKeywordControlContainer.SetKeywordList
        Me.FlyoverText.Keywords = keywords
        Me.TabText.Keywords = keywords
    End Sub
#End Region

#Region "Flyover text"
    Public Property Flyover() As String
        Get
            If Me.FlyoverText IsNot Nothing Then
                Return Me.FlyoverText.Text
            Else
                Return String.Empty
            End If
        End Get
        Set(ByVal value As String)
            ' When the box is missing, the set does nothing, and a value equal to the current text
            ' is not assigned again.
            If FlyoverText IsNot Nothing AndAlso Me.FlyoverText.Text <> value Then
                Me.FlyoverText.Text = value
            End If
        End Set
    End Property
    Protected Sub OnFlyoverChanged(ByVal e As System.EventArgs)
        'Tell data binding that we have changed the setting 
        If Me.DataBindings("Flyover") IsNot Nothing Then
            Me.DataBindings("Flyover").WriteValue()
        End If

        RaiseEvent FlyoverChanged(Me, e)
    End Sub
    Private Sub FlyoverText_TextChanged(ByVal sender As Object, _
                                        ByVal e As System.EventArgs) _
                                        Handles FlyoverText.TextChanged
        Me.OnFlyoverChanged(e)
    End Sub
#End Region

#Region "Tab Text"
    Public Property Tab() As String
        Get
            If Me.TabText IsNot Nothing Then
                Return Me.TabText.Text
            Else
                Return String.Empty
            End If
        End Get
        Set(ByVal value As String)
            If TabText IsNot Nothing AndAlso Me.TabText.Text <> value Then
                Me.TabText.Text = value
            End If
        End Set
    End Property
    Protected Sub OnTabChanged(ByVal e As System.EventArgs)
        'Tell data binding that we have changed the setting 
        If Me.DataBindings("Tab") IsNot Nothing Then
            Me.DataBindings("Tab").WriteValue()
        End If

        RaiseEvent TabChanged(Me, e)
    End Sub
    Private Sub TabText_TextChanged(ByVal sender As Object, _
                                        ByVal e As System.EventArgs) _
                                        Handles TabText.TextChanged
        Me.OnTabChanged(e)
    End Sub
#End Region

#Region "IKeywordControlContainer"
    Public Function GetDefaultKeywordControl() As Common.Controls.IKeywordControl Implements Common.Controls.IKeywordControlContainer.GetDefaultKeywordControl
        Return Me.FlyoverText
    End Function
    ''' <summary>
    ''' Shadows hides the base Visible so the interface sees a read-only property, and it returns
    ''' the base value.
    ''' </summary>
    Public Shadows ReadOnly Property Visible() As Boolean Implements Common.Controls.IKeywordControlContainer.Visible
        Get
            Return MyBase.Visible
        End Get
    End Property
#End Region

End Class
