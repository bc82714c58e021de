' A tab control that, when visual styles are off, draws each tab itself with a vertical gradient,
' an optional 16x16 image and left-aligned text. Selected tabs use the ForeColor pair and the rest
' use the BackColor pair. A border in ForeColorBottom is then drawn around the current page. The
' four colour properties are only read during OnDrawItem.
Partial Public Class TabControlGradient
    Inherits System.Windows.Forms.TabControl

#Region " Variables "

    Private _foreColorTop As Color = SystemColors.ControlLightLight
    Private _foreColorBottom As Color = SystemColors.Control
    Private _backColorTop As Color = SystemColors.Control
    Private _backColorBottom As Color = SystemColors.InactiveBorder

#End Region

#Region " Properties "

    Public Property ForeColorTop() As Color
        Get
            Return _foreColorTop
        End Get
        Set(ByVal Value As Color)
            _foreColorTop = Value
        End Set
    End Property

    Public Property ForeColorBottom() As Color
        Get
            Return _foreColorBottom
        End Get
        Set(ByVal Value As Color)
            _foreColorBottom = Value
        End Set
    End Property

    Public Property BackColorTop() As Color
        Get
            Return _backColorTop
        End Get
        Set(ByVal Value As Color)
            _backColorTop = Value
        End Set
    End Property

    Public Property BackColorBottom() As Color
        Get
            Return _backColorBottom
        End Get
        Set(ByVal Value As Color)
            _backColorBottom = Value
        End Set
    End Property

#End Region

#Region " Overrides "
    ''' <summary>
    ''' Runs only in an owner-draw mode, which the constructor picks when visual styles are off; it
    ''' is called once per tab.
    ''' </summary>
    Protected Overrides Sub OnDrawItem(ByVal e As System.Windows.Forms.DrawItemEventArgs)
        MyBase.OnDrawItem(e)

        Dim graph As Graphics = e.Graphics
        Dim tabFormat As StringFormat = New StringFormat()
        Dim backgroundBrush As Brush

        ' Determine Rectangles
        Dim tabArea As RectangleF = New RectangleF(e.Bounds.X + 2, e.Bounds.Y + 2, e.Bounds.Width, e.Bounds.Height)

        'Write background and Border
        tabFormat.Alignment = StringAlignment.Center

        ' The tab being drawn is the selected one, so it gets the ForeColorTop to ForeColorBottom
        ' gradient.
        If SelectedIndex = e.Index Then
            backgroundBrush = New Drawing2D.LinearGradientBrush(tabArea, ForeColorTop, ForeColorBottom, Drawing2D.LinearGradientMode.Vertical)
            graph.FillRectangle(backgroundBrush, e.Bounds)
        Else
            backgroundBrush = New Drawing2D.LinearGradientBrush(tabArea, BackColorTop, BackColorBottom, Drawing2D.LinearGradientMode.Vertical)
            graph.FillRectangle(backgroundBrush, e.Bounds)
        End If
        ' Both GDI+ objects are released here because they are created on every draw.
        backgroundBrush.Dispose()
        tabFormat.Dispose()

        'Paint Image
        PaintTabImage(graph, e.Index)

        'Paint Text
        PaintTabText(graph, e.Index)

        ' Uses TabPages(0) if nothing is selected; Inflate(1,1) puts the border just outside the
        ' page area.
        If (Me.TabCount > 0) Then
            Dim pageRect As Rectangle = TabPages(0).Bounds
            If (Not Me.SelectedTab Is Nothing) Then pageRect = Me.SelectedTab.Bounds
            pageRect.Inflate(1, 1)
            ControlPaint.DrawBorder(e.Graphics, pageRect, ForeColorBottom, ButtonBorderStyle.Solid)
        End If

    End Sub

    Private Sub PaintTabImage(ByVal graph As Graphics, ByVal index As Integer)
        ' Obtain the image. It can reside in Index or a Key.
        Dim tabImage As Image = Nothing

        ' Check for image index (index in image list)
        If TabPages(index).ImageIndex > -1 AndAlso _
           ImageList IsNot Nothing Then
            tabImage = ImageList.Images(TabPages(index).ImageIndex)
        ElseIf TabPages(index).ImageKey.Trim.Length > 0 AndAlso _
            ImageList IsNot Nothing Then
            tabImage = ImageList.Images(TabPages(index).ImageKey)
        End If

        ' Draw image if it exists
        If Not tabImage Is Nothing Then

            Dim rect As Rectangle = Me.GetTabRect(index)


            ' Draw the image on the left side of the tab.
            graph.DrawImage(tabImage, rect.Left + 4, rect.Top + 4, 16, 16)
        End If
    End Sub

    Private Sub PaintTabText(ByVal graph As Graphics, ByVal index As Integer)
        Dim rect As Rectangle = MyBase.GetTabRect(index)

        ' The rectangle that fills the tab page except the picture.
        Dim textRect As New Rectangle( _
            rect.Left + 19, _
            rect.Top, _
            rect.Width - 17, _
            rect.Height)

        ' The text.
        Dim tabText As String = MyBase.TabPages(index).Text

        ' String format (left aligned, vertically centered).
        Dim textFormat As New StringFormat()
        textFormat.Alignment = StringAlignment.Near
        textFormat.LineAlignment = StringAlignment.Center
        textFormat.Trimming = StringTrimming.EllipsisCharacter

        ' Brush to draw the text.
        Dim textBrush As Brush = Nothing

        ' A disabled page gets the ControlDark system colour for its caption.
        If Not MyBase.TabPages(index).Enabled Then

            ' Disabled text.
            textBrush = SystemBrushes.ControlDark
        Else
            ' Enabled text.
            textBrush = SystemBrushes.ControlText
        End If

        Dim tabFont As Font = MyBase.Font

        ' Draw text.
        graph.DrawString(tabText, tabFont, textBrush, textRect, textFormat)
    End Sub

    Public Sub New()
        ' Owner drawing only happens without visual styles; with them, the base control draws the
        ' tabs and the gradient colours have no effect.
        If Application.RenderWithVisualStyles Then
            DrawMode = TabDrawMode.Normal
        Else
            DrawMode = TabDrawMode.OwnerDrawFixed
        End If
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

#End Region

End Class
