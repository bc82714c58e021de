' Shows one image, picked by which value range holds the current Double value, on top of a copy of
' whatever the parent control paints beneath it. Setting Value or CustomImages runs the range
' lookup. That lookup stores the chosen bitmap and invalidates only when the bitmap changes.
' OnPaint then draws the parent's background and stretches the stored bitmap over the client area.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Partial Friend Class CustomImageDoubleControl
    Implements ICustomImageControl(Of Double)

#Region " Constructors "
    Public Sub New()
        InitializeComponent()

        ' User painting with all painting in WM_PAINT sends every draw through OnPaint, which
        ' paints the parent's background itself to look transparent; double buffering hides that
        ' two-pass draw.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        ' The bitmap is stretched to the client area, so every resize has to repaint.
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        Me.ResizeRedraw = True
    End Sub
#End Region

#Region " Member Variables "
    ''' <summary>
    ''' The first item, in list order, whose range contains _value decides which bitmap _bitmap
    ''' holds.
    ''' </summary>
    Private _customImages As CustomImageItemCollection(Of Double) = New CustomImageItemCollection(Of Double)()
    Private _value As Double
    Private _bitmap As Bitmap
#End Region

#Region " Properties "
    <Category("Behavior")> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property CustomImages() As CustomImageItemCollection(Of Double) Implements ICustomImageControl(Of Double).CustomImages
        Get
            ' If Nothing was assigned through the setter, an empty collection replaces it here on
            ' the next read.
            If Me._customImages Is Nothing Then
                Me._customImages = New CustomImageItemCollection(Of Double)
            End If
            Return Me._customImages
        End Get
        Set(ByVal value As CustomImageItemCollection(Of Double))
            Me._customImages = value
            SetVisibleImage()
        End Set
    End Property
    Public Property Value() As Double Implements ICustomImageControl(Of Double).Value
        Get
            Return Me._value
        End Get
        Set(ByVal value As Double)
            Me._value = value
            SetVisibleImage()
        End Set
    End Property

    Private Sub SetVisibleImage()
        If Me._customImages IsNot Nothing Then
            Dim showedCustomImage As Boolean
            ' Items are tested in list order, so where ranges overlap the earlier item wins: with
            ' items 0–10 and 5–20 and a value of 7, the first item's image is shown.
            For Each item As CustomImageDoubleItem In Me._customImages
                If item.IsInRange(_value) Then
                    ShowCustomimage(item)
                    showedCustomImage = True
                    Exit For
                End If
            Next
            ' When no range matches, the image is cleared and only the background remains.
            If Not showedCustomImage Then
                showNoImage()
            End If
        End If
    End Sub

#End Region

#Region " Show/Hide Images "
    Private Sub ShowCustomimage(ByVal showCustomImage As ICustomImageItem(Of Double))
        ' The reference comparison skips a repaint when the value moves within a range that keeps
        ' the same bitmap.
        If Not Me._bitmap Is showCustomImage.Image.Bitmap Then
            Me._bitmap = showCustomImage.Image.Bitmap
            Invalidate()
        End If
    End Sub
    Private Sub showNoImage()
        Me._bitmap = Nothing
        Invalidate()
    End Sub
#End Region

#Region " Inherited Methods "
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)

        Dim clientRectangle As Rectangle = Me.ClientRectangle

        ' The parent's background goes down first so that transparent pixels in the image show
        ' what lies behind the control.
        PaintTransparentBackground(e.Graphics, e.ClipRectangle)

        If Me._bitmap IsNot Nothing Then
            e.Graphics.DrawImage(Me._bitmap, clientRectangle)
        End If
    End Sub
    Protected Sub PaintTransparentBackground(ByVal g As Graphics, ByVal clipRect As Rectangle)
        If Me.Parent IsNot Nothing Then
            ' The clip is moved into parent coordinates and the origin is shifted back by the
            ' control's location, so the parent paints exactly the region under this control.
            clipRect.Offset(Me.Location)
            Dim e As New PaintEventArgs(g, clipRect)
            Dim state As GraphicsState = g.Save()
            g.SmoothingMode = SmoothingMode.HighSpeed

            Try
                g.TranslateTransform(-Me.Location.X, -Me.Location.Y)

                Me.InvokePaintBackground(Me.Parent, e)
                Me.InvokePaint(Me.Parent, e)

            Finally
                ' Restoring the saved state undoes the translation and the smoothing change before
                ' the control's own image is drawn.
                g.Restore(state)
                clipRect.Offset(-Me.Location.X, -Me.Location.Y)
            End Try
        Else
            ' Without a parent there is nothing to copy, so a vertical light gradient serves as
            ' the background.
            Dim myBrush As New LinearGradientBrush(Me.Bounds, SystemColors.ControlLightLight, SystemColors.ControlLight, LinearGradientMode.Vertical)
            g.FillRectangle(myBrush, Me.Bounds)
            myBrush.Dispose()
        End If
    End Sub
#End Region

End Class
