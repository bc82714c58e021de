''' <summary>
''' The gauge control as its hosts use it (needs a display: xvfb-run): the wizard that sets it up,
''' its saved configuration, and the values the host sends it.
''' </summary>
Public Class ViewPointGaugeTests

    ''' <summary>
    ''' Lets the windows work until the condition holds or five seconds have passed.
    ''' </summary>
    Private Shared Function WaitFor(ByVal condition As Func(Of Boolean)) As Boolean
        ' Pumps this thread's messages between checks, because the wizard and the gauge run on the
        ' test thread; the condition is checked once more after the deadline and that result is
        ' returned.
        Dim watch As Stopwatch = Stopwatch.StartNew()
        While Not condition() AndAlso watch.ElapsedMilliseconds < 5000
            Application.DoEvents()
            Thread.Sleep(10)
        End While
        Return condition()
    End Function

    Private Shared Function OpenWizard() As Form
        Dim wizard As Form = Nothing
        WaitFor(Function()
                    ' The wizard is matched by its Name and visibility; the lambda stores the
                    ' match in the captured variable.
                    wizard = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Name = "WizardView" AndAlso f.Visible)
                    Return wizard IsNot Nothing
                End Function)
        Assert.NotNull(wizard)
        Return wizard
    End Function

    Private Shared Function Find(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        ' Searches all descendants; Single fails the test if no control, or more than one, has the
        ' name.
        Return DirectCast(parent.Controls.Find(name, True).Single(), T)
    End Function

    ''' <summary>
    ''' A form holding a gauge whose host answers every value request with 42, as a dashboard does
    ''' from its grid.
    ''' </summary>
    Private Shared Function HostGauge(ByVal host As Form) As ViewPointGauge
        Dim gauge As New ViewPointGauge()
        host.Controls.Add(gauge)
        ' The handler answers each request at once with "42", passing back the same key type and
        ' key, so the wizard's checks of a main value receive a number.
        AddHandler gauge.ValueRequested, Sub(keyType, valueKey, value) gauge.RequestValueResults(keyType, "42", valueKey)
        host.Show()
        ' Lets the host show and lay out the gauge before the test uses it.
        Application.DoEvents()
        Return gauge
    End Function

    <Fact>
    Public Sub WizardSetsUpTheGaugeStepByStep()
        Using host As New Form()
            Dim gauge As ViewPointGauge = HostGauge(host)
            Dim finished As New ManualResetEvent(False)
            ' Starts True, so the test passes only if the event is raised with False.
            Dim cancelled As Boolean = True
            AddHandler gauge.WizardFinished, Sub(cancel)
                                                 cancelled = cancel
                                                 finished.Set()
                                             End Sub

            gauge.ShowWizard()
            Dim wizard As Form = OpenWizard()
            Dim tabs As TabControl = Find(Of TabControl)(wizard, "Tab")
            Dim nextButton As Button = Find(Of Button)(wizard, "NextButton")

            Find(Of RadioButton)(wizard, "optHorizontal").PerformClick()
            ' The style is chosen by the item's Tag; selecting it leaves the wizard on the type
            ' tab.
            Find(Of ListView)(wizard, "lvwHorizontal").Items.Cast(Of ListViewItem)().Single(Function(i) CStr(i.Tag) = "Thermometer02").Selected = True
            Assert.Equal("tabType", tabs.SelectedTab.Name)

            nextButton.PerformClick()
            Assert.Equal("tabValues", tabs.SelectedTab.Name)
            Find(Of TextBox)(wizard, "MainValueText").Text = "Sheet/1/2:1|2|1|2"
            Find(Of TextBox)(wizard, "MaxValueText").Text = "250"
            Dim finishButton As Button = Find(Of Button)(wizard, "FinishButton")
            ' Finish turns on only after the host's "42" answer for the typed key arrives, which
            ' WaitFor pumps messages for.
            Assert.True(WaitFor(Function() finishButton.Enabled), "the host's value makes the main value valid")

            Dim steps As New List(Of String)
            ' Steps forward until Next is disabled, recording each tab, so any extra or skipped
            ' page changes the list.
            While nextButton.Enabled
                nextButton.PerformClick()
                steps.Add(tabs.SelectedTab.Name)
            End While
            Assert.Equal({"tabLabels", "tabRanges", "tabColors", "TabFormat"}, steps)

            finishButton.PerformClick()
            Assert.True(WaitFor(Function() finished.WaitOne(0)), "WizardFinished is raised")
            Assert.False(cancelled)
            Assert.False(wizard.Visible)
            Assert.Equal("Horizontal", gauge.GaugeTypeString)
            Assert.Equal("Thermometer02", gauge.GaugeStyleString)
            ' The saved key gets a trailing colon: "Sheet/1/2:1|2|1|2" entered becomes
            ' "Sheet/1/2:1|2|1|2:".
            Assert.Equal("Sheet/1/2:1|2|1|2:", gauge.MainValueKey)
            Assert.Contains("<STYLE>Thermometer02</STYLE>", gauge.PropertyString)
            Assert.Contains("<MAX>250</MAX>", gauge.PropertyString)
            Dim horizontal As HorizontalGauge = gauge.Controls.OfType(Of HorizontalGauge)().Single()
            Assert.True(horizontal.Visible)
            ' The 250 typed as the maximum sets the horizontal scale.
            Assert.Equal(250.0, horizontal.MainScale.Max)
        End Using
    End Sub

    <Fact>
    Public Sub CancelledWizardLeavesTheConfiguration()
        Using host As New Form()
            Dim gauge As ViewPointGauge = HostGauge(host)
            gauge.GaugeTypeString = "Vertical"
            ' The configuration is saved before the wizard opens, so the snapshot taken next is
            ' what cancelling must preserve.
            gauge.SaveConfiguration()
            Dim savedProperties As String = gauge.PropertyString
            Dim finished As New ManualResetEvent(False)
            ' Starts False, so the test passes only if the event is raised with True.
            Dim cancelled As Boolean = False
            AddHandler gauge.WizardFinished, Sub(cancel)
                                                 cancelled = cancel
                                                 finished.Set()
                                             End Sub

            gauge.ShowWizard()
            Dim wizard As Form = OpenWizard()
            ' Changes the type and moves a page before cancelling, so there are changes that must
            ' be discarded.
            Find(Of RadioButton)(wizard, "optDigital").PerformClick()
            Find(Of Button)(wizard, "NextButton").PerformClick()
            Find(Of Button)(wizard, "Cancel").PerformClick()

            Assert.True(WaitFor(Function() finished.WaitOne(0)), "WizardFinished is raised")
            Assert.True(cancelled)
            Assert.False(wizard.Visible)
            Assert.Equal("Vertical", gauge.GaugeTypeString)
            Assert.Equal(savedProperties, gauge.PropertyString)
        End Using
    End Sub

    <Fact>
    Public Sub PropertiesEditTheGaugeOnAnyTab()
        Using host As New Form()
            Dim gauge As ViewPointGauge = HostGauge(host)
            gauge.GaugeTypeString = "Vertical"
            Dim finished As New ManualResetEvent(False)
            AddHandler gauge.WizardFinished, Sub(cancel) finished.Set()

            ' The same wizard form opens in a properties mode: Next is hidden, Finish reads OK,
            ' and any tab can be chosen directly.
            gauge.ShowProperties()
            Dim wizard As Form = OpenWizard()
            Dim tabs As TabControl = Find(Of TabControl)(wizard, "Tab")
            Dim okButton As Button = Find(Of Button)(wizard, "FinishButton")
            Assert.False(Find(Of Button)(wizard, "NextButton").Visible)
            Assert.Equal("OK", okButton.Text)

            tabs.SelectedTab = tabs.TabPages("TabFormat")
            ' Choosing a tab directly also updates the banner.
            Assert.Equal("Format", Find(Of Label)(wizard, "BannerTextMajor").Text)
            Find(Of CheckBox)(wizard, "ShowBorder").Checked = True
            Assert.True(WaitFor(Function() okButton.Enabled))
            okButton.PerformClick()

            Assert.True(WaitFor(Function() finished.WaitOne(0)), "WizardFinished is raised")
            Assert.Equal("Vertical", gauge.GaugeTypeString)
            ' BorderShown on the gauge turns into a Fixed3D border.
            Assert.True(gauge.BorderShown)
            Assert.Equal(BorderStyle.Fixed3D, gauge.BorderStyle)
        End Using
    End Sub

    <Fact>
    Public Sub WizardFinishedReachesEveryHostHandlerOnTheWindowThread()
        Using host As New Form()
            Dim gauge As ViewPointGauge = HostGauge(host)
            Dim threads As New List(Of Integer)
            ' Two handlers check that the event reaches every subscriber, not just the first.
            AddHandler gauge.WizardFinished, Sub(cancel) threads.Add(Thread.CurrentThread.ManagedThreadId)
            AddHandler gauge.WizardFinished, Sub(cancel) threads.Add(Thread.CurrentThread.ManagedThreadId)

            gauge.ShowWizard()
            Find(Of Button)(OpenWizard(), "Cancel").PerformClick()

            Assert.True(WaitFor(Function() threads.Count = 2), "both handlers are called")
            ' Every recorded id is the test thread, which created the windows.
            Assert.All(threads, Sub(id) Assert.Equal(Thread.CurrentThread.ManagedThreadId, id))
        End Using
    End Sub

    <Fact>
    Public Sub PropertiesKeepTheGaugesOwnColours()
        Using host As New Form()
            Dim gauge As ViewPointGauge = HostGauge(host)
            gauge.GaugeTypeString = "Vertical"
            Dim vertical As VerticalGauge = gauge.Controls.OfType(Of VerticalGauge)().Single()
            Dim borderColor As System.Drawing.Color = System.Drawing.Color.FromArgb(255, 1, 2, 3)
            Dim insideColor As System.Drawing.Color = System.Drawing.Color.FromArgb(255, 4, 5, 6)
            ' Distinctive colours are set directly on the child gauge and then saved, so the
            ' properties dialog must carry them through rather than replace them.
            vertical.Border.Color = borderColor
            vertical.Border.InsideColor = insideColor
            gauge.SaveConfiguration()
            Dim finished As New ManualResetEvent(False)
            AddHandler gauge.WizardFinished, Sub(cancel) finished.Set()

            gauge.ShowProperties()
            Dim okButton As Button = Find(Of Button)(OpenWizard(), "FinishButton")
            Assert.True(WaitFor(Function() okButton.Enabled))
            okButton.PerformClick()

            Assert.True(WaitFor(Function() finished.WaitOne(0)), "WizardFinished is raised")
            ' Looked up again, because finishing may replace the child gauge.
            vertical = gauge.Controls.OfType(Of VerticalGauge)().Single()
            ' Compared by ToArgb, because Color equality also depends on how the colour was
            ' created, not only on its channel values.
            Assert.Equal(borderColor.ToArgb(), vertical.Border.Color.ToArgb())
            Assert.Equal(insideColor.ToArgb(), vertical.Border.InsideColor.ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub DigitalGaugeShowsItsDecimalsUnderACommaCulture()
        ' Mono runs posted window calls in the default thread culture, so both are set.
        Dim culture As Globalization.CultureInfo = Thread.CurrentThread.CurrentCulture
        ' The current culture is saved first and restored in Finally, so other tests run under
        ' their own culture.
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Globalization.CultureInfo.DefaultThreadCurrentCulture = Thread.CurrentThread.CurrentCulture
        Try
            Using host As New Form()
                Dim gauge As ViewPointGauge = HostGauge(host)
                Dim finished As New ManualResetEvent(False)
                AddHandler gauge.WizardFinished, Sub(cancel) finished.Set()

                gauge.ShowWizard()
                Dim wizard As Form = OpenWizard()
                Find(Of RadioButton)(wizard, "optDigital").PerformClick()
                Find(Of Button)(wizard, "NextButton").PerformClick()
                Find(Of TextBox)(wizard, "MainValueText").Text = "Sheet/1/2:1|2|1|2"
                Dim finishButton As Button = Find(Of Button)(wizard, "FinishButton")
                Assert.True(WaitFor(Function() finishButton.Enabled))
                finishButton.PerformClick()

                Assert.True(WaitFor(Function() finished.WaitOne(0)), "WizardFinished is raised")
                Dim digital As DigitalPanel = gauge.Controls.OfType(Of DigitalPanel)().Single()
                ' Under de-DE the format gives a comma separator and two decimals: 42.0 becomes
                ' "42,00".
                Assert.Equal("42,00", 42.0.ToString(digital.ValueFormat))
            End Using
        Finally
            Globalization.CultureInfo.DefaultThreadCurrentCulture = Nothing
            Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    <Fact>
    Public Sub SavedConfigurationLoadsIntoANewGauge()
        Dim saved As String
        Using first As New ViewPointGauge()
            first.GaugeTypeString = "Vertical"
            first.GaugeStyleString = "Thermometer02"
            ' Numeric key text serves as fixed limits: after loading, the scale reads 10 to 250.
            first.MinValueKey = "10"
            first.MaxValueKey = "250"
            first.SaveConfiguration()
            saved = first.PropertyString
        End Using
        Assert.Contains("<MAX>250</MAX>", saved)

        Using second As New ViewPointGauge()
            ' The type is set before the properties load, so the VerticalGauge found below exists
            ' to receive them.
            second.GaugeTypeString = "Vertical"
            second.PropertyString = saved
            Dim vertical As VerticalGauge = second.Controls.OfType(Of VerticalGauge)().Single()
            Assert.Equal("Thermometer02", vertical.Border.Style.Name)
            Assert.Equal(10.0, vertical.MainScale.Min)
            Assert.Equal(250.0, vertical.MainScale.Max)
            second.SaveConfiguration()
            ' Saving the loaded gauge again reproduces exactly the same string, so the load loses
            ' nothing.
            Assert.Equal(saved, second.PropertyString)
        End Using
    End Sub

    <Fact>
    Public Sub PushedMinimumWithoutAMinimumKeyLeavesTheScaleAuto()
        Using gauge As New ViewPointGauge()
            gauge.MinValue = "10"
            gauge.MaxValue = "250"

            Dim radial As RadialGauge = gauge.Controls.OfType(Of RadialGauge)().Single()
            ' Without a minimum key the pushed 10 and 250 are ignored, and a new gauge's default
            ' RadialGauge keeps its 0 to 100 scale.
            Assert.Equal(0.0, radial.MainScale.Min)
            Assert.Equal(100.0, radial.MainScale.Max)
        End Using
    End Sub

    <Fact>
    Public Sub ValueResultForTheMainKeyMovesTheGauge()
        Using gauge As New ViewPointGauge()
            gauge.MainValueKey = "Sheet/1/2:1|2|1|2:Sum"
            gauge.RequestValueResults(ValueRequestedKeyType.MainValue, "42", "Sheet/1/2:1|2|1|2:Sum")
            ' A result for a different key is ignored, so "7" does not overwrite the 42.
            gauge.RequestValueResults(ValueRequestedKeyType.MainValue, "7", "another key")

            Assert.Equal("42", gauge.MainValue)
            Assert.False(gauge.ShowingInvalidData)
            Assert.Equal(42.0, CDbl(gauge.Controls.OfType(Of RadialGauge)().Single().MainValue))
        End Using
    End Sub

    <Fact>
    Public Sub InvalidValueResultShowsTheGaugeInvalid()
        Using gauge As New ViewPointGauge()
            gauge.MainValueKey = "k"
            gauge.RequestValueResults(ValueRequestedKeyType.MainValue, "42", "k")
            ' A valid 42 comes first, so the assertions show that "Invalid" switches an already
            ' valid gauge to the invalid display.
            gauge.RequestValueResults(ValueRequestedKeyType.MainValue, "Invalid", "k")

            Assert.True(gauge.ShowingInvalidData)
            Assert.True(gauge.Controls.Find("InvalidDataLabel", True).Single().Visible)
        End Using
    End Sub
End Class
