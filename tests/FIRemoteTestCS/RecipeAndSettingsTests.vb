Imports System.Windows.Forms
Imports FIRemoteTestCS

''' <summary>
''' Jobs 2, 9 and 10: picking a channel, the recipe commands and the acquisition settings.
''' </summary>
Public Class RecipeAndSettingsTests

    ''' <summary>
    ''' Tests channel picking, per-channel settings and baselines, recipe loading by mode, the
    ''' analysis range, spectrometer and timing settings, the optics configuration and the standard
    ''' and background flags. Each test builds its own FormDriver, whose channels argument sets how
    ''' many R-n entries the combo offers, then drives the form with Pick, CommitBaseline and
    ''' clicks. Checks read control state, the last message a click raised or the recipe info text.
    ''' A setting counts as reaching the instrument when it survives a refresh or a reselection, or
    ''' when it shows in that info.
    ''' </summary>
    <Fact>
    Public Sub PickingAChannelShowsItsSerialNumbersAndSettings()
        Using theDriver As New FormDriver(channels:=2)
            Dim theForm As FormFIRemote = theDriver.Form
            ' In the default range, R-2 lists two sub-system serial numbers.
            theDriver.Pick("R-2")
            Assert.Equal({"Sub System 1: R-2-C", "Sub System 2: R-2-S1"}, theForm.ListBoxChannelSerialNumbers.Items.Cast(Of String)())
            ' The Advanced tab is brought forward because Visible is False for controls on a
            ' hidden tab page.
            theForm.TabControlCommandCategories.SelectedTab = theForm.TabPageAdvanced
            Assert.True(theForm.ListBoxChannelSerialNumbers.Visible AndAlso theForm.GroupBoxGeneralPurposeIO.Visible AndAlso theForm.ButtonAcquire.Enabled)
            ' Manual timing and the extended range are set while R-2 is picked.
            theForm.RadioButtonAcqTimingManual.Checked = True
            theForm.RadioButtonAcqSettingExtRangeWavelen.Checked = True

            theDriver.Pick("R-1")
            ' R-1 shows its own defaults, and picking R-2 again restores its choices, so each
            ' channel keeps its settings.
            Assert.True(theForm.RadioButtonAcqTimingRecommended.Checked AndAlso theForm.RadioButtonAcqSettingShortWavelen.Checked)
            theDriver.Pick("R-2")
            Assert.True(theForm.RadioButtonAcqTimingManual.Checked AndAlso theForm.RadioButtonAcqSettingExtRangeWavelen.Checked)
            ' With the extended range, the list grows to three serial numbers.
            Assert.Equal(3, theForm.ListBoxChannelSerialNumbers.Items.Count)

            theDriver.Pick("System 1 - Monitor-1")
            ' Picking a system hides the serial list and disables Acquire.
            Assert.False(theForm.ListBoxChannelSerialNumbers.Visible OrElse theForm.ButtonAcquire.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub EachChannelKeepsItsOwnBaseline()
        Using theDriver As New FormDriver(channels:=2)
            theDriver.Pick("R-2")
            theDriver.CommitBaseline()
            ' R-2 acquires after its own commit, while R-1, which was never committed, is still
            ' refused.
            Assert.StartsWith("Reflectance spectrum", theDriver.ClickMessage(theDriver.Form.ButtonAcquire))
            theDriver.Pick("R-1")
            Assert.StartsWith("Invalid acquisition settings.", theDriver.ClickMessage(theDriver.Form.ButtonAcquire))
        End Using
    End Sub

    <Fact>
    Public Sub RecipesComeFromTheRecipePathByMode()
        Dim theFolder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(theFolder)
        ' An empty file named Oxide.fitra in a fresh temp folder is all the recipe lookup needs
        ' here. The folder is deleted after Using.
        File.WriteAllText(Path.Combine(theFolder, "Oxide.fitra"), "")
        Using theDriver As New FormDriver()
            Dim theForm As FormFIRemote = theDriver.Form
            theDriver.Pick("R-1")
            theDriver.CommitBaseline()
            theForm.TextBoxRecipePath.Text = theFolder
            theDriver.Click(theForm.ButtonSetRecipePath)
            theForm.TextBoxRecipeName.Text = "Oxide"
            theForm.RadioButtonRecipeTypeThickness.Checked = True
            ' In thickness mode the recipe is reported missing, while spectrum-analysis mode finds
            ' the .fitra file, and the Measure that follows prints a minimum.
            Assert.Equal("Recipe Oxide is missing. Unable to set recipe.", theDriver.ClickMessage(theForm.ButtonSetRecipe))
            theForm.RadioButtonRecipeTypeSpectrumAnalysis.Checked = True
            Assert.Empty(theDriver.Click(theForm.ButtonSetRecipe))
            theDriver.Click(theForm.ButtonMeasure)
            Assert.Contains("Minimum = ", theForm.RichTextBoxResults.Text)

            ' The NoChange type follows the current mode. After switching to thickness, Oxide is
            ' missing again; after switching to spectrum analysis, it loads.
            Assert.Empty(theDriver.Click(theForm.ButtonRecipeSetModeToThickness))
            theForm.RadioButtonRecipeTypeNoChange.Checked = True
            Assert.Equal("Recipe Oxide is missing. Unable to set recipe.", theDriver.ClickMessage(theForm.ButtonSetRecipe))
            Assert.Empty(theDriver.Click(theForm.ButtonRecipeSetModeToSpectrumAnalysis))
            Assert.Empty(theDriver.Click(theForm.ButtonSetRecipe))
            ' The info names both the loaded recipe and the mode it was loaded in.
            Dim theInfo As String = theDriver.ClickMessage(theForm.ButtonShowRecipeInfo)
            Assert.Contains("Recipe: Oxide", theInfo)
            Assert.Contains("Mode: SpectrumAnalysis", theInfo)
        End Using
        Directory.Delete(theFolder, True)
    End Sub

    <Fact>
    Public Sub AnalysisRangeIsCheckedAndShownInTheRecipe()
        Using theDriver As New FormDriver()
            Dim theForm As FormFIRemote = theDriver.Form
            ' The default range is accepted, and the info then shows 450 - 1000 nm.
            Assert.Empty(theDriver.Click(theForm.ButtonSetAnalysisWavelengthRange))
            Assert.Contains("Analysis range: 450 - 1000 nm", theDriver.ClickMessage(theForm.ButtonShowRecipeInfo))
            theForm.TextBoxStartWavelength.Text = "1050"
            ' 1050 parses but is refused by the instrument's argument check. A non-number end is
            ' caught by the form with its own message.
            Assert.StartsWith("Invalid function argument. FIRemoteFunction parameter startWavelength", theDriver.ClickMessage(theForm.ButtonSetAnalysisWavelengthRange))
            theForm.TextBoxEndWavelength.Text = "end"
            Assert.Equal("Invalid endWavelength - Not a number", theDriver.ClickMessage(theForm.ButtonSetAnalysisWavelengthRange))
        End Using
    End Sub

    <Fact>
    Public Sub SpectrometerTypeAndManualTimingReachTheSpectrum()
        Using theDriver As New FormDriver()
            Dim theForm As FormFIRemote = theDriver.Form
            theDriver.Pick("R-1")
            theDriver.CommitBaseline()
            ' Long wavelength stays selected after a refresh, and the spectrum's center moves to
            ' 1299 nm.
            theForm.RadioButtonAcqSettingLongWavelen.Checked = True
            Assert.Empty(theDriver.Click(theForm.ButtonSpecTypeRefresh))
            Assert.True(theForm.RadioButtonAcqSettingLongWavelen.Checked)
            Assert.Contains("Wavelength=1299", theDriver.ClickMessage(theForm.ButtonAcquire))

            theForm.RadioButtonAcqTimingManual.Checked = True
            theForm.TextBoxIntegrationTime.Text = "400"
            theForm.TextBoxNumIntegrationCycles.Text = "3"
            ' A manual timing of 400 with 3 cycles and a maximum sampling time of 300 are each
            ' sent with their buttons.
            Assert.Empty(theDriver.Click(theForm.ButtonSetManualIntTiming))
            theForm.TextBoxMaxSamplingTime.Text = "300"
            Assert.Empty(theDriver.Click(theForm.ButtonSetMaxSamplingTime))
            theForm.TextBoxIntegrationTime.Text = String.Empty
            ' With the integration box cleared, choosing spectrometer index 1 refills both boxes
            ' from the stored timing, 400 and 3.
            theForm.ComboBoxAcqManualTimingSpecIndex.SelectedIndex = 1
            Assert.Equal({"400", "3"}, {theForm.TextBoxIntegrationTime.Text, theForm.TextBoxNumIntegrationCycles.Text})
            ' With that manual timing, Acquire reports saturation.
            Assert.StartsWith("Spectrometer saturation.", theDriver.ClickMessage(theForm.ButtonAcquire))
            theForm.TextBoxMaxSamplingTime.Text = String.Empty
            ' The timing refresh reads 300 back into the emptied box.
            Assert.Empty(theDriver.Click(theForm.ButtonMeasTimingRefresh))
            Assert.Equal("300", theForm.TextBoxMaxSamplingTime.Text)

            theForm.TextBoxIntegrationTime.Text = "long"
            ' A non-numeric integration time raises the form's exception message.
            Assert.StartsWith("Exception caught!", theDriver.ClickMessage(theForm.ButtonSetManualIntTiming))
        End Using
    End Sub

    ''' <summary>
    ''' Runs once with one channel and once with two, so the default optics position and its change
    ''' must hold for R-1 either way.
    ''' </summary>
    <Theory>
    <InlineData(1)>
    <InlineData(2)>
    Public Sub OpticsComboPositionIsTheConfiguration(ByVal channels As Integer)
        Using theDriver As New FormDriver(channels:=channels)
            Dim theForm As FormFIRemote = theDriver.Form
            theDriver.Pick("R-1")
            theDriver.CommitBaseline()
            ' The default position is Reflectance Probe with the second reference button hidden.
            ' Switching to Transmission Stage makes Acquire give a transmittance spectrum.
            Assert.Equal("Reflectance Probe", theForm.ComboBoxOpticsConfig.SelectedItem)
            Assert.False(theForm.ButtonAquireReferenceT.Visible)
            theForm.ComboBoxOpticsConfig.SelectedItem = "Transmission Stage"
            Assert.Empty(theDriver.Click(theForm.ButtonSetOpticsConfig))
            Assert.StartsWith("Transmittance spectrum successfully acquired.", theDriver.ClickMessage(theForm.ButtonAcquire))
        End Using
    End Sub

    <Fact>
    Public Sub StandardAndBackgroundFlagsReachTheInstrument()
        Using theDriver As New FormDriver()
            Dim theForm As FormFIRemote = theDriver.Form
            theForm.CheckBoxUseStandard.Checked = True
            theForm.CheckBoxSubtractBackground.Checked = False
            ' Both flags go out together with one button and are read back in the recipe info.
            Assert.Empty(theDriver.Click(theForm.ButtonApplyStandardBackground))
            Assert.Contains("Use standard: True, subtract background: False", theDriver.ClickMessage(theForm.ButtonShowRecipeInfo))
        End Using
    End Sub

End Class
