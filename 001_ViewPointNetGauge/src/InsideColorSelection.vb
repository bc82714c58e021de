' A user control for choosing a gauge's inside fill, either as a color from a combo box or as an
' image file with a stretch option. It exposes these choices as properties and turns each control
' change into its own event. If the user picks the image color entry while no file path has been
' entered, the control raises the same event as the browse button. ShowCustomInsideFile and
' HideCustomInsideFile enable or disable the file box, the browse button and the stretch check box
' together.
Imports SEQUEL.Common.Controls

Friend Class InsideColorSelection

    Inherits System.Windows.Forms.UserControl


    Public Sub New()
        InitializeComponent()
        ImageFileLabel.Text = My.Resources.LabelImageFile
        CustomInsideColorLabel.Text = My.Resources.LabelInsideColor
    End Sub

#Region "Events"

   
    Public Event InsideColorChanged As EventHandler
    Public Event InsideFileChanged As EventHandler
    Public Event BrowseInsideImageSelected As EventHandler
    Public Event StrechFileChanged As EventHandler
#End Region

#Region "Public members"

    Public Property InsideColor() As ColorWrapper


        Get
            ' Returns Nothing when nothing is selected or the item is not a ColorWrapper.
            Return TryCast(CustomInsideColor.SelectedItem, ColorWrapper)
        End Get


        Set(ByVal value As ColorWrapper)
            ' Setting this in code raises InsideColorChanged through SelectedIndexChanged whenever
            ' the index actually changes.
            CustomInsideColor.SelectedItem = value
        End Set


    End Property

    Public Property ImageFile() As String


        Get
            Return ImageFileTextBox.Text
        End Get
        Set(ByVal value As String)
            ImageFileTextBox.Text = value
        End Set
    End Property

    Public Property StretchFile() As Boolean
        Get
            Return StretchImageCheckBox.Checked
        End Get
        Set(ByVal value As Boolean)
            ' A change made here also raises StrechFileChanged through the CheckedChanged handler.
            StretchImageCheckBox.Checked = value
        End Set
    End Property


    Private Sub ImageFileTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImageFileTextBox.TextChanged
        ' Fires on every keystroke and also when ImageFile is set in code.
        RaiseEvent InsideFileChanged(Me, New EventArgs())
    End Sub

    Private Sub BrowseInsideImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrowseInsideImage.Click
        RaiseEvent BrowseInsideImageSelected(Me, New EventArgs())
    End Sub

    Public Sub ShowCustomInsideFile()
        ToggleFileInfo(True)
    End Sub

    Public Sub HideCustomInsideFile()
        ToggleFileInfo(False)
    End Sub

    ''' <summary>
    ''' Only changes whether the controls are enabled. The path and the stretch setting keep their
    ''' values while disabled.
    ''' </summary>
    Private Sub ToggleFileInfo(ByVal enabled As Boolean)
        ImageFileTextBox.Enabled = enabled
        BrowseInsideImage.Enabled = enabled
        StretchImageCheckBox.Enabled = enabled
    End Sub

#End Region

#Region "Methods"



    Private Sub CustomInsideColor_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CustomInsideColor.SelectedIndexChanged
        ' Listeners hear about the new color before any browse prompt is raised.
        RaiseEvent InsideColorChanged(Me, New EventArgs())
        CheckForInsideImage()
    End Sub
#End Region

#Region "Helper Methods"

    Private Sub CheckForInsideImage()
        Dim selectedInsideColor As ColorWrapper = TryCast(CustomInsideColor.SelectedItem, ColorWrapper)
        ' Compares references with the object from GetImageColor, so an equal but separate wrapper
        ' does not trigger the prompt. A path already entered also suppresses it.
        If (Not selectedInsideColor Is Nothing) AndAlso String.IsNullOrEmpty(ImageFileTextBox.Text) AndAlso selectedInsideColor Is ColorListWithDefaultAndImage.GetImageColor() Then
            RaiseEvent BrowseInsideImageSelected(Me, New EventArgs())
        End If
    End Sub

    Private Sub StretchImageCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StretchImageCheckBox.CheckedChanged
        RaiseEvent StrechFileChanged(Me, New EventArgs())
    End Sub
#End Region


End Class
