' Wraps an HTML editor that holds balloon text, with a caption from resources and a drag-and-drop
' adaptor from SEQUELColumnListAdaptor. Edits made in the editor and values assigned through
' BalloonHtml both go through OnBalloonHtmlChanged. That method writes to any BalloonHtml data
' binding and then raises BalloonHtmlChanged.
Imports SEQUEL.Design.Map.Wizard
Namespace Global.SEQUEL.Design.Map.Wizard
Public Class SelectBalloonText
    Implements Common.Controls.IKeywordControlContainer

    Public Event BalloonHtmlChanged As EventHandler

    Public Sub New()
        InitializeComponent()

        Me.BalloonLabel.Text = My.Resources.LabelBalloonText

        Dim dragAndDropAdapter As Common.Controls.IDragAndDropAdaptor = SEQUELColumnListAdaptor.GetObject()
        Me.HtmlEditor.DragAndDropAdaptor = dragAndDropAdapter
    End Sub

    ''' <summary>
    ''' Unlike the SelectAddress properties, this getter returns an empty string rather than Nothing
    ''' when the editor is missing. Setting identical HTML, or setting before the editor exists,
    ''' does nothing.
    ''' </summary>
    Public Property BalloonHtml() As String
        Get
            If Not Me.HtmlEditor Is Nothing Then
                Return Me.HtmlEditor.Html
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.HtmlEditor Is Nothing Then
                If Not (Me.HtmlEditor.Html = value) Then
                    Me.HtmlEditor.Html = value
                    OnBalloonHtmlChanged(EventArgs.Empty)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' The DataBindings indexer returns Nothing when BalloonHtml is unbound, so the write is
    ''' skipped in that case.
    ''' </summary>
    Protected Sub OnBalloonHtmlChanged(ByVal e As EventArgs)
        If Not Me.DataBindings("BalloonHtml") Is Nothing Then
            Me.DataBindings("BalloonHtml").WriteValue()
        End If

        RaiseEvent BalloonHtmlChanged(Me, e)
    End Sub

    Public Sub SetKeywordList(ByVal keywords As System.Collections.Generic.IList(Of String)) Implements Common.Controls.IKeywordControlContainer.SetKeywordList
        Me.HtmlEditor.Keywords = keywords
    End Sub

    ''' <summary>
    ''' Passes on the editor's own event args, whereas the setter passes EventArgs.Empty.
    ''' </summary>
    Private Sub HtmlEditor_HtmlChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HtmlEditor.HtmlChanged
        OnBalloonHtmlChanged(e)
    End Sub

    ''' <summary>
    ''' The editor is the only keyword control here, so it is also the default one.
    ''' </summary>
    Public Function GetDefaultKeywordControl() As SEQUEL.Common.Controls.IKeywordControl Implements SEQUEL.Common.Controls.IKeywordControlContainer.GetDefaultKeywordControl
        Return Me.HtmlEditor
    End Function

    Public Shadows ReadOnly Property Visible() As Boolean Implements Common.Controls.IKeywordControlContainer.Visible
        Get
            Return MyBase.Visible
        End Get
    End Property
End Class
End Namespace
