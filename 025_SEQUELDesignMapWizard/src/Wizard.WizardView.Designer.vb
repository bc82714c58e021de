<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WizardView
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not (components Is Nothing) Then
            components.Dispose()
            _controller = Nothing
            _tracker.Dispose()
            _wizardData.Dispose()
            _wizardData = Nothing
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.LeftPanel = New System.Windows.Forms.Panel
        Me.LeftLine = New System.Windows.Forms.Label
        Me.BannerTextMajor = New System.Windows.Forms.Label
        Me.BannerTextMinor = New System.Windows.Forms.Label
        Me.BottomLine = New System.Windows.Forms.Label
        Me.ButtonPanel = New System.Windows.Forms.Panel
        Me.ShowHelp = New System.Windows.Forms.Button
        Me.PreviousButton = New System.Windows.Forms.Button
        Me.NextButton = New System.Windows.Forms.Button
        Me.Cancel = New System.Windows.Forms.Button
        Me.WizardStatusStrip = New System.Windows.Forms.StatusStrip
        Me.StatusLabel = New System.Windows.Forms.ToolStripStatusLabel
        Me.FieldStepSplitter = New System.Windows.Forms.SplitContainer
        Me.FieldPicker = New SEQUEL.Design.Map.Wizard.FieldPicker
        Me.SelectBalloonText = New SEQUEL.Design.Map.Wizard.SelectBalloonText
        Me.WizardDataBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.SelectMoreText = New SEQUEL.Design.Map.Wizard.SelectMoreText
        Me.SelectAddress = New SEQUEL.Design.Map.Wizard.SelectAddress
        Me.Button1 = New System.Windows.Forms.Button
        Me.ContentPanel = New System.Windows.Forms.Panel
        Me.SelectSystem = New SEQUEL.Design.Map.Wizard.SelectSystem
        Me.SaveScript = New SEQUEL.Design.Map.Wizard.SaveScript
        Me.SelectScriptOptions = New SEQUEL.Design.Map.Wizard.SelectScriptOptions
        Me.SaveView = New SEQUEL.Design.Map.Wizard.SaveView
        Me.SelectCustomMarker = New SEQUEL.Design.Map.Wizard.SelectCustomMarker
        Me.SelectColorMarker = New SEQUEL.Design.Map.Wizard.SelectColorMarker
        Me.SelectStandardMarkerSize = New SEQUEL.Design.Map.Wizard.SelectStandardSize
        Me.SelectStandardMarkerID = New SEQUEL.Design.Map.Wizard.SelectStandardId
        Me.ScriptMenu = New SEQUEL.Design.Map.Wizard.ScriptMenu
        Me.FinishScript = New SEQUEL.Design.Map.Wizard.FinishPage
        Me.ViewMenu = New SEQUEL.Design.Map.Wizard.ViewMenu
        Me.TopPanel = New System.Windows.Forms.Panel
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.ButtonPanel.SuspendLayout()
        Me.WizardStatusStrip.SuspendLayout()
        Me.FieldStepSplitter.Panel1.SuspendLayout()
        Me.FieldStepSplitter.Panel2.SuspendLayout()
        Me.FieldStepSplitter.SuspendLayout()
        CType(Me.WizardDataBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContentPanel.SuspendLayout()
        Me.TopPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'LeftPanel
        '
        Me.LeftPanel.BackColor = System.Drawing.Color.White
        Me.LeftPanel.BackgroundImage = My.Resources.LeftBannerStandard
        Me.LeftPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.LeftPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftPanel.Location = New System.Drawing.Point(0, 0)
        Me.LeftPanel.Name = "LeftPanel"
        Me.LeftPanel.Size = New System.Drawing.Size(166, 307)
        Me.LeftPanel.TabIndex = 0
        '
        'LeftLine
        '
        Me.LeftLine.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LeftLine.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LeftLine.Location = New System.Drawing.Point(164, 0)
        Me.LeftLine.Margin = New System.Windows.Forms.Padding(0)
        Me.LeftLine.Name = "LeftLine"
        Me.LeftLine.Size = New System.Drawing.Size(0, 307)
        Me.LeftLine.TabIndex = 1
        '
        'BannerTextMajor
        '
        Me.BannerTextMajor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BannerTextMajor.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BannerTextMajor.Location = New System.Drawing.Point(6, 9)
        Me.BannerTextMajor.Name = "BannerTextMajor"
        Me.BannerTextMajor.Size = New System.Drawing.Size(411, 17)
        Me.BannerTextMajor.TabIndex = 9
        Me.BannerTextMajor.Text = "BannerTextMajor"
        '
        'BannerTextMinor
        '
        Me.BannerTextMinor.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BannerTextMinor.Location = New System.Drawing.Point(26, 28)
        Me.BannerTextMinor.Name = "BannerTextMinor"
        Me.BannerTextMinor.Size = New System.Drawing.Size(573, 28)
        Me.BannerTextMinor.TabIndex = 8
        Me.BannerTextMinor.Text = "BannerTextMinor"
        '
        'BottomLine
        '
        Me.BottomLine.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BottomLine.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.BottomLine.Location = New System.Drawing.Point(0, 308)
        Me.BottomLine.Margin = New System.Windows.Forms.Padding(0)
        Me.BottomLine.Name = "BottomLine"
        Me.BottomLine.Size = New System.Drawing.Size(785, 2)
        Me.BottomLine.TabIndex = 2
        '
        'ButtonPanel
        '
        Me.ButtonPanel.BackColor = System.Drawing.Color.Transparent
        Me.ButtonPanel.Controls.Add(Me.ShowHelp)
        Me.ButtonPanel.Controls.Add(Me.PreviousButton)
        Me.ButtonPanel.Controls.Add(Me.NextButton)
        Me.ButtonPanel.Controls.Add(Me.Cancel)
        Me.ButtonPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ButtonPanel.Location = New System.Drawing.Point(0, 307)
        Me.ButtonPanel.Name = "ButtonPanel"
        Me.ButtonPanel.Size = New System.Drawing.Size(777, 62)
        Me.ButtonPanel.TabIndex = 2
        '
        'ShowHelp
        '
        Me.ShowHelp.Location = New System.Drawing.Point(12, 20)
        Me.ShowHelp.Name = "ShowHelp"
        Me.ShowHelp.Size = New System.Drawing.Size(75, 23)
        Me.ShowHelp.TabIndex = 3
        Me.ShowHelp.Text = "Help"
        Me.ShowHelp.UseVisualStyleBackColor = True
        '
        'PreviousButton
        '
        Me.PreviousButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PreviousButton.Location = New System.Drawing.Point(616, 20)
        Me.PreviousButton.Name = "PreviousButton"
        Me.PreviousButton.Size = New System.Drawing.Size(75, 23)
        Me.PreviousButton.TabIndex = 1
        Me.PreviousButton.Text = "< Back"
        Me.PreviousButton.UseVisualStyleBackColor = True
        '
        'NextButton
        '
        Me.NextButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NextButton.Location = New System.Drawing.Point(690, 20)
        Me.NextButton.Name = "NextButton"
        Me.NextButton.Size = New System.Drawing.Size(75, 23)
        Me.NextButton.TabIndex = 0
        Me.NextButton.Text = "Next >"
        Me.NextButton.UseVisualStyleBackColor = True
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.Location = New System.Drawing.Point(535, 20)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(75, 23)
        Me.Cancel.TabIndex = 2
        Me.Cancel.Text = "Cancel"
        Me.Cancel.UseVisualStyleBackColor = True
        '
        'WizardStatusStrip
        '
        Me.WizardStatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel})
        Me.WizardStatusStrip.Location = New System.Drawing.Point(0, 369)
        Me.WizardStatusStrip.Name = "WizardStatusStrip"
        Me.WizardStatusStrip.Size = New System.Drawing.Size(777, 22)
        Me.WizardStatusStrip.TabIndex = 13
        Me.WizardStatusStrip.Text = "StatusStrip1"
        '
        'StatusLabel
        '
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Size = New System.Drawing.Size(0, 17)
        '
        'FieldStepSplitter
        '
        Me.FieldStepSplitter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FieldStepSplitter.Location = New System.Drawing.Point(0, 0)
        Me.FieldStepSplitter.Name = "FieldStepSplitter"
        '
        'FieldStepSplitter.Panel1
        '
        Me.FieldStepSplitter.Panel1.Controls.Add(Me.FieldPicker)
        Me.FieldStepSplitter.Panel1.Padding = New System.Windows.Forms.Padding(3)
        '
        'FieldStepSplitter.Panel2
        '
        Me.FieldStepSplitter.Panel2.Controls.Add(Me.SelectBalloonText)
        Me.FieldStepSplitter.Panel2.Controls.Add(Me.SelectMoreText)
        Me.FieldStepSplitter.Panel2.Controls.Add(Me.SelectAddress)
        Me.FieldStepSplitter.Panel2.Padding = New System.Windows.Forms.Padding(3)
        Me.FieldStepSplitter.Size = New System.Drawing.Size(611, 248)
        Me.FieldStepSplitter.SplitterDistance = 296
        Me.FieldStepSplitter.SplitterWidth = 1
        Me.FieldStepSplitter.TabIndex = 0
        Me.FieldStepSplitter.TabStop = False
        '
        'FieldPicker
        '
        Me.FieldPicker.AvailableFields = Nothing
        Me.FieldPicker.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FieldPicker.Location = New System.Drawing.Point(3, 3)
        Me.FieldPicker.Name = "FieldPicker"
        Me.FieldPicker.Size = New System.Drawing.Size(290, 242)
        Me.FieldPicker.TabIndex = 0
        '
        'SelectBalloonText
        '
        Me.SelectBalloonText.BalloonHtml = ""
        Me.SelectBalloonText.DataBindings.Add(New System.Windows.Forms.Binding("BalloonHTML", Me.WizardDataBindingSource, "BalloonHTML", True))
        Me.SelectBalloonText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SelectBalloonText.Location = New System.Drawing.Point(3, 3)
        Me.SelectBalloonText.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.SelectBalloonText.Name = "SelectBalloonText"
        Me.SelectBalloonText.Padding = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.SelectBalloonText.Size = New System.Drawing.Size(308, 242)
        Me.SelectBalloonText.TabIndex = 1
        '
        'WizardDataBindingSource
        '
        Me.WizardDataBindingSource.DataSource = GetType(SEQUEL.Design.Map.Wizard.WizardData)
        '
        'SelectMoreText
        '
        Me.SelectMoreText.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SelectMoreText.DataBindings.Add(New System.Windows.Forms.Binding("Flyover", Me.WizardDataBindingSource, "FlyoverText", True))
        Me.SelectMoreText.DataBindings.Add(New System.Windows.Forms.Binding("Tab", Me.WizardDataBindingSource, "TabText", True))
        Me.SelectMoreText.Flyover = ""
        Me.SelectMoreText.Location = New System.Drawing.Point(3, 79)
        Me.SelectMoreText.MinimumSize = New System.Drawing.Size(120, 80)
        Me.SelectMoreText.Name = "SelectMoreText"
        Me.SelectMoreText.Padding = New System.Windows.Forms.Padding(3)
        Me.SelectMoreText.Size = New System.Drawing.Size(308, 90)
        Me.SelectMoreText.Tab = ""
        Me.SelectMoreText.TabIndex = 2
        '
        'SelectAddress
        '
        Me.SelectAddress.Address = ""
        Me.SelectAddress.DataBindings.Add(New System.Windows.Forms.Binding("Address", Me.WizardDataBindingSource, "Address", True))
        Me.SelectAddress.DataBindings.Add(New System.Windows.Forms.Binding("Latitude", Me.WizardDataBindingSource, "Latitude", True))
        Me.SelectAddress.DataBindings.Add(New System.Windows.Forms.Binding("Longitude", Me.WizardDataBindingSource, "Longitude", True))
        Me.SelectAddress.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SelectAddress.Latitude = ""
        Me.SelectAddress.Location = New System.Drawing.Point(3, 3)
        Me.SelectAddress.Longitude = ""
        Me.SelectAddress.Name = "SelectAddress"
        Me.SelectAddress.Padding = New System.Windows.Forms.Padding(3)
        Me.SelectAddress.Size = New System.Drawing.Size(308, 242)
        Me.SelectAddress.TabIndex = 0
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(104, 39)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(38, 34)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ContentPanel
        '
        Me.ContentPanel.Controls.Add(Me.FieldStepSplitter)
        Me.ContentPanel.Controls.Add(Me.SelectSystem)
        Me.ContentPanel.Controls.Add(Me.SaveScript)
        Me.ContentPanel.Controls.Add(Me.SelectScriptOptions)
        Me.ContentPanel.Controls.Add(Me.SaveView)
        Me.ContentPanel.Controls.Add(Me.SelectCustomMarker)
        Me.ContentPanel.Controls.Add(Me.SelectColorMarker)
        Me.ContentPanel.Controls.Add(Me.SelectStandardMarkerSize)
        Me.ContentPanel.Controls.Add(Me.SelectStandardMarkerID)
        Me.ContentPanel.Controls.Add(Me.ScriptMenu)
        Me.ContentPanel.Controls.Add(Me.FinishScript)
        Me.ContentPanel.Controls.Add(Me.ViewMenu)
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentPanel.Location = New System.Drawing.Point(166, 59)
        Me.ContentPanel.Name = "ContentPanel"
        Me.ContentPanel.Size = New System.Drawing.Size(611, 248)
        Me.ContentPanel.TabIndex = 2
        '
        'SelectSystem
        '
        Me.SelectSystem.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.SelectSystem.LibraryName = "SEQUELEX"
        Me.SelectSystem.Location = New System.Drawing.Point(98, 63)
        Me.SelectSystem.MinimumSize = New System.Drawing.Size(290, 50)
        Me.SelectSystem.Name = "SelectSystem"
        Me.SelectSystem.Size = New System.Drawing.Size(414, 123)
        Me.SelectSystem.SystemName = "iseries.example"
        Me.SelectSystem.TabIndex = 0
        Me.SelectSystem.ViewName = "CUSTMST"
        '
        'SaveScript
        '
        Me.SaveScript.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.SaveScript.DataBindings.Add(New System.Windows.Forms.Binding("LibraryName", Me.WizardDataBindingSource, "NewScriptLibrary", True))
        Me.SaveScript.DataBindings.Add(New System.Windows.Forms.Binding("RunScript", Me.WizardDataBindingSource, "RunScript", True))
        Me.SaveScript.DataBindings.Add(New System.Windows.Forms.Binding("ScriptName", Me.WizardDataBindingSource, "NewScriptName", True))
        Me.SaveScript.LibraryName = Nothing
        Me.SaveScript.Location = New System.Drawing.Point(98, 70)
        Me.SaveScript.MinimumSize = New System.Drawing.Size(170, 40)
        Me.SaveScript.Name = "SaveScript"
        Me.SaveScript.RunScript = False
        Me.SaveScript.ScriptName = Nothing
        Me.SaveScript.Size = New System.Drawing.Size(414, 108)
        Me.SaveScript.SystemInfo = Nothing
        Me.SaveScript.TabIndex = 13
        '
        'SelectScriptOptions
        '
        Me.SelectScriptOptions.DataBindings.Add(New System.Windows.Forms.Binding("HTMLPage", Me.WizardDataBindingSource, "HTMLPage", True))
        Me.SelectScriptOptions.DataBindings.Add(New System.Windows.Forms.Binding("Password", Me.WizardDataBindingSource, "FtpPassword", True))
        Me.SelectScriptOptions.DataBindings.Add(New System.Windows.Forms.Binding("Server", Me.WizardDataBindingSource, "FtpServer", True))
        Me.SelectScriptOptions.DataBindings.Add(New System.Windows.Forms.Binding("UserName", Me.WizardDataBindingSource, "FtpUsername", True))
        Me.SelectScriptOptions.DataBindings.Add(New System.Windows.Forms.Binding("XMLFile", Me.WizardDataBindingSource, "XmlFileLocation", True))
        Me.SelectScriptOptions.DataBindings.Add(New System.Windows.Forms.Binding("FTPLocation", Me.WizardDataBindingSource, "FtpLocation", True))
        Me.SelectScriptOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SelectScriptOptions.FtpLocation = ""
        Me.SelectScriptOptions.HtmlPage = ""
        Me.SelectScriptOptions.Location = New System.Drawing.Point(0, 0)
        Me.SelectScriptOptions.MinimumSize = New System.Drawing.Size(390, 190)
        Me.SelectScriptOptions.Name = "SelectScriptOptions"
        Me.SelectScriptOptions.Padding = New System.Windows.Forms.Padding(3)
        Me.SelectScriptOptions.Password = ""
        Me.SelectScriptOptions.Server = ""
        Me.SelectScriptOptions.Size = New System.Drawing.Size(611, 248)
        Me.SelectScriptOptions.SystemInfo = Nothing
        Me.SelectScriptOptions.TabIndex = 12
        Me.SelectScriptOptions.UserName = ""
        Me.SelectScriptOptions.XmlFile = ""
        '
        'SaveView
        '
        Me.SaveView.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.SaveView.DataBindings.Add(New System.Windows.Forms.Binding("LibraryName", Me.WizardDataBindingSource, "NewLibraryName", True))
        Me.SaveView.DataBindings.Add(New System.Windows.Forms.Binding("ViewName", Me.WizardDataBindingSource, "NewViewName", True))
        Me.SaveView.LibraryName = Nothing
        Me.SaveView.Location = New System.Drawing.Point(98, 83)
        Me.SaveView.MinimumSize = New System.Drawing.Size(170, 60)
        Me.SaveView.Name = "SaveView"
        Me.SaveView.Size = New System.Drawing.Size(414, 82)
        Me.SaveView.SystemInfo = Nothing
        Me.SaveView.TabIndex = 11
        Me.SaveView.ViewName = Nothing
        '
        'SelectCustomMarker
        '
        Me.SelectCustomMarker.AvailableFields = Nothing
        Me.SelectCustomMarker.CustomConditionField = Nothing
        Me.SelectCustomMarker.CustomConditionList = Nothing
        Me.SelectCustomMarker.CustomImageURL = Nothing
        Me.SelectCustomMarker.DataBindings.Add(New System.Windows.Forms.Binding("CustomConditionField", Me.WizardDataBindingSource, "MarkerCustomField", True))
        Me.SelectCustomMarker.DataBindings.Add(New System.Windows.Forms.Binding("CustomImageURL", Me.WizardDataBindingSource, "CustomMarkerURL", True))
        Me.SelectCustomMarker.DataBindings.Add(New System.Windows.Forms.Binding("CustomConditionList", Me.WizardDataBindingSource, "MarkerCustomList", True))
        Me.SelectCustomMarker.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SelectCustomMarker.Location = New System.Drawing.Point(0, 0)
        Me.SelectCustomMarker.Name = "SelectCustomMarker"
        Me.SelectCustomMarker.Padding = New System.Windows.Forms.Padding(3)
        Me.SelectCustomMarker.Size = New System.Drawing.Size(611, 248)
        Me.SelectCustomMarker.TabIndex = 10
        '
        'SelectColorMarker
        '
        Me.SelectColorMarker.AvailableFields = Nothing
        Me.SelectColorMarker.ColorConditionField = Nothing
        Me.SelectColorMarker.ColorConditionList = Nothing
        Me.SelectColorMarker.DataBindings.Add(New System.Windows.Forms.Binding("ColorConditionList", Me.WizardDataBindingSource, "MarkerColorList", True))
        Me.SelectColorMarker.DataBindings.Add(New System.Windows.Forms.Binding("ColorConditionField", Me.WizardDataBindingSource, "MarkerColorField", True))
        Me.SelectColorMarker.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SelectColorMarker.Location = New System.Drawing.Point(0, 0)
        Me.SelectColorMarker.Name = "SelectColorMarker"
        Me.SelectColorMarker.Padding = New System.Windows.Forms.Padding(3)
        Me.SelectColorMarker.Size = New System.Drawing.Size(611, 248)
        Me.SelectColorMarker.TabIndex = 9
        '
        'SelectStandardMarkerSize
        '
        Me.SelectStandardMarkerSize.AvailableFields = Nothing
        Me.SelectStandardMarkerSize.DataBindings.Add(New System.Windows.Forms.Binding("MarkerSizeList", Me.WizardDataBindingSource, "MarkerSizeList", True))
        Me.SelectStandardMarkerSize.DataBindings.Add(New System.Windows.Forms.Binding("SizeField", Me.WizardDataBindingSource, "MarkerSizeField", True))
        Me.SelectStandardMarkerSize.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SelectStandardMarkerSize.Location = New System.Drawing.Point(0, 0)
        Me.SelectStandardMarkerSize.MarkerSizeList = Nothing
        Me.SelectStandardMarkerSize.Name = "SelectStandardMarkerSize"
        Me.SelectStandardMarkerSize.Padding = New System.Windows.Forms.Padding(3)
        Me.SelectStandardMarkerSize.Size = New System.Drawing.Size(611, 248)
        Me.SelectStandardMarkerSize.SizeField = Nothing
        Me.SelectStandardMarkerSize.TabIndex = 8
        '
        'SelectStandardMarkerID
        '
        Me.SelectStandardMarkerID.AvailableFields = Nothing
        Me.SelectStandardMarkerID.DataBindings.Add(New System.Windows.Forms.Binding("MarkerIDList", Me.WizardDataBindingSource, "MarkerIDList", True))
        Me.SelectStandardMarkerID.DataBindings.Add(New System.Windows.Forms.Binding("IDField", Me.WizardDataBindingSource, "MarkerIDField", True))
        Me.SelectStandardMarkerID.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SelectStandardMarkerID.IdField = Nothing
        Me.SelectStandardMarkerID.Location = New System.Drawing.Point(0, 0)
        Me.SelectStandardMarkerID.MarkerIdList = Nothing
        Me.SelectStandardMarkerID.Name = "SelectStandardMarkerID"
        Me.SelectStandardMarkerID.Padding = New System.Windows.Forms.Padding(3)
        Me.SelectStandardMarkerID.Size = New System.Drawing.Size(611, 248)
        Me.SelectStandardMarkerID.TabIndex = 8
        '
        'ScriptMenu
        '
        Me.ScriptMenu.CreateXml = False
        Me.ScriptMenu.DataBindings.Add(New System.Windows.Forms.Binding("FtpXmlFile", Me.WizardDataBindingSource, "FtpXmlFile", True))
        Me.ScriptMenu.DataBindings.Add(New System.Windows.Forms.Binding("CreateXML", Me.WizardDataBindingSource, "CreateXML", True))
        Me.ScriptMenu.DataBindings.Add(New System.Windows.Forms.Binding("SWIScript", Me.WizardDataBindingSource, "CreateSWIScript", True))
        Me.ScriptMenu.DataBindings.Add(New System.Windows.Forms.Binding("VPScript", Me.WizardDataBindingSource, "CreateVPScript", True))
        Me.ScriptMenu.DataBindings.Add(New System.Windows.Forms.Binding("FtpMapPage", Me.WizardDataBindingSource, "FtpMapPage", True))
        Me.ScriptMenu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScriptMenu.FtpMapPage = False
        Me.ScriptMenu.FtpXmlFile = False
        Me.ScriptMenu.Location = New System.Drawing.Point(0, 0)
        Me.ScriptMenu.MinimumSize = New System.Drawing.Size(300, 45)
        Me.ScriptMenu.Name = "ScriptMenu"
        Me.ScriptMenu.Size = New System.Drawing.Size(611, 248)
        Me.ScriptMenu.SwiScript = False
        Me.ScriptMenu.TabIndex = 14
        Me.ScriptMenu.VPScript = False
        '
        'FinishScript
        '
        Me.FinishScript.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FinishScript.Location = New System.Drawing.Point(0, 0)
        Me.FinishScript.MinimumSize = New System.Drawing.Size(60, 25)
        Me.FinishScript.Name = "FinishScript"
        Me.FinishScript.Size = New System.Drawing.Size(611, 248)
        Me.FinishScript.TabIndex = 15
        '
        'ViewMenu
        '
        Me.ViewMenu.BalloonText = False
        Me.ViewMenu.DataBindings.Add(New System.Windows.Forms.Binding("BalloonText", Me.WizardDataBindingSource, "ChangeBalloonText", True))
        Me.ViewMenu.DataBindings.Add(New System.Windows.Forms.Binding("MarkerColor", Me.WizardDataBindingSource, "ChangeMarkerColor", True))
        Me.ViewMenu.DataBindings.Add(New System.Windows.Forms.Binding("MarkerID", Me.WizardDataBindingSource, "ChangeMarkerID", True))
        Me.ViewMenu.DataBindings.Add(New System.Windows.Forms.Binding("MarkerImage", Me.WizardDataBindingSource, "ChangeMarkerImage", True))
        Me.ViewMenu.DataBindings.Add(New System.Windows.Forms.Binding("MarkerSize", Me.WizardDataBindingSource, "ChangeMarkerSize", True))
        Me.ViewMenu.DataBindings.Add(New System.Windows.Forms.Binding("MoreText", Me.WizardDataBindingSource, "ChangeMoreText", True))
        Me.ViewMenu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ViewMenu.Location = New System.Drawing.Point(0, 0)
        Me.ViewMenu.MarkerColor = False
        Me.ViewMenu.MarkerID = False
        Me.ViewMenu.MarkerImage = False
        Me.ViewMenu.MarkerSize = False
        Me.ViewMenu.MinimumSize = New System.Drawing.Size(300, 45)
        Me.ViewMenu.MoreText = False
        Me.ViewMenu.Name = "ViewMenu"
        Me.ViewMenu.Size = New System.Drawing.Size(611, 248)
        Me.ViewMenu.TabIndex = 16
        '
        'TopPanel
        '
        Me.TopPanel.Controls.Add(Me.BannerTextMajor)
        Me.TopPanel.Controls.Add(Me.BannerTextMinor)
        Me.TopPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopPanel.Location = New System.Drawing.Point(166, 0)
        Me.TopPanel.Name = "TopPanel"
        Me.TopPanel.Size = New System.Drawing.Size(611, 59)
        Me.TopPanel.TabIndex = 1
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "viewpoint.chm"
        '
        'WizardView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(777, 391)
        Me.Controls.Add(Me.LeftLine)
        Me.Controls.Add(Me.ContentPanel)
        Me.Controls.Add(Me.TopPanel)
        Me.Controls.Add(Me.LeftPanel)
        Me.Controls.Add(Me.BottomLine)
        Me.Controls.Add(Me.ButtonPanel)
        Me.Controls.Add(Me.WizardStatusStrip)
        Me.HelpProvider1.SetHelpKeyword(Me, "66")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.MinimumSize = New System.Drawing.Size(425, 385)
        Me.Name = "WizardView"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.Text = "Google Map Wizard"
        Me.ButtonPanel.ResumeLayout(False)
        Me.WizardStatusStrip.ResumeLayout(False)
        Me.WizardStatusStrip.PerformLayout()
        Me.FieldStepSplitter.Panel1.ResumeLayout(False)
        Me.FieldStepSplitter.Panel2.ResumeLayout(False)
        Me.FieldStepSplitter.ResumeLayout(False)
        CType(Me.WizardDataBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContentPanel.ResumeLayout(False)
        Me.TopPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LeftPanel As System.Windows.Forms.Panel
    Friend WithEvents BannerTextMajor As System.Windows.Forms.Label
    Friend WithEvents BannerTextMinor As System.Windows.Forms.Label
    Friend WithEvents BottomLine As System.Windows.Forms.Label
    Friend WithEvents LeftLine As System.Windows.Forms.Label
    Friend WithEvents ButtonPanel As System.Windows.Forms.Panel
    Friend WithEvents ShowHelp As System.Windows.Forms.Button
    Friend WithEvents PreviousButton As System.Windows.Forms.Button
    Friend WithEvents NextButton As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents SelectSystem As SEQUEL.Design.Map.Wizard.SelectSystem
    Friend WithEvents FieldStepSplitter As System.Windows.Forms.SplitContainer
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents SelectAddress As SEQUEL.Design.Map.Wizard.SelectAddress
    Friend WithEvents SelectBalloonText As SEQUEL.Design.Map.Wizard.SelectBalloonText
    Friend WithEvents SelectMoreText As SEQUEL.Design.Map.Wizard.SelectMoreText
    Friend WithEvents SelectStandardMarkerSize As SEQUEL.Design.Map.Wizard.SelectStandardSize
    Friend WithEvents SelectStandardMarkerID As SEQUEL.Design.Map.Wizard.SelectStandardId
    Friend WithEvents SelectColorMarker As SEQUEL.Design.Map.Wizard.SelectColorMarker
    Friend WithEvents SelectCustomMarker As SEQUEL.Design.Map.Wizard.SelectCustomMarker
    Friend WithEvents SaveView As SEQUEL.Design.Map.Wizard.SaveView
    Friend WithEvents SelectScriptOptions As SEQUEL.Design.Map.Wizard.SelectScriptOptions
    Friend WithEvents SaveScript As SEQUEL.Design.Map.Wizard.SaveScript
    Friend WithEvents WizardDataBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents WizardStatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ScriptMenu As SEQUEL.Design.Map.Wizard.ScriptMenu
    Friend WithEvents FinishScript As SEQUEL.Design.Map.Wizard.FinishPage
    Friend WithEvents ViewMenu As SEQUEL.Design.Map.Wizard.ViewMenu
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents TopPanel As System.Windows.Forms.Panel
    Friend WithEvents FieldPicker As SEQUEL.Design.Map.Wizard.FieldPicker
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
End Class
