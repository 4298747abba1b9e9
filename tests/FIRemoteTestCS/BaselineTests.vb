Imports FIRemoteTestCS

''' <summary>
''' Jobs 3 to 5: the baseline steps, the baseline hardware adjustments and the acquisition that a baseline allows.
''' </summary>
Public Class BaselineTests

    ''' <summary>
    ''' Drives the form through FormDriver, clicking the baseline buttons in different orders. Each
    ''' check reads either the last message box a click raised or an empty list, which means the
    ''' click opened no window. Each test opens its own form inside Using, and Dispose closes that
    ''' form, so no baseline carries over from one test to the next. Together the tests pin the
    ''' order the form demands: sample (or a skip choice), reference, background, then commit, after
    ''' which Acquire succeeds. On R-and-T hardware a second reference comes between the reference
    ''' and the background.
    ''' </summary>
    <Fact>
    Public Sub CommittedBaselineLetsTheChannelAcquire()
        Using theDriver As New FormDriver()
            theDriver.Pick("R-1")
            ' Before any commit Acquire is refused, so the later success can only come from
            ' CommitBaseline.
            Assert.StartsWith("Invalid acquisition settings.", theDriver.ClickMessage(theDriver.Form.ButtonAcquire))
            theDriver.CommitBaseline()
            ' The pattern accepts either decimal separator, so it passes under any culture. It
            ' pins the center wavelength to 640 to 649 nm and the reflectance to exactly two
            ' decimals.
            Assert.Matches("^Reflectance spectrum successfully acquired\. Center data point is Wavelength=64\d[.,]\d+ nm, Reflectance=\d+[.,]\d\d%$",
                           theDriver.ClickMessage(theDriver.Form.ButtonAcquire))
        End Using
    End Sub

    <Fact>
    Public Sub ReferenceNeedsASampleAnEarlierSampleOrAGivenReflectance()
        Using theDriver As New FormDriver()
            Dim theForm As FormFIRemote = theDriver.Form
            ' With the default sample choice, Reference without an acquired sample is refused.
            Assert.Contains("acquire the sample first", theDriver.ClickMessage(theForm.ButtonAcquireReference))

            theForm.RadioButtonSkipSampleMeas.Checked = True
            ' Skipping the sample still needs an earlier sample spectrum, and this fresh form has
            ' none.
            Assert.Contains("No earlier sample spectrum", theDriver.ClickMessage(theForm.ButtonAcquireReference))

            theForm.RadioButtonSpecifySampleReflectance.Checked = True
            ' The sample radios exclude each other, so choosing a given reflectance clears the
            ' earlier-sample choice.
            Assert.False(theForm.RadioButtonUseOldSampleSpec.Checked)
            theForm.TextBoxUserSpecifiedSampleReflectance.Text = "150"
            ' 150 is refused and the message names the argument. 33 then passes with no message,
            ' so a typed reflectance replaces a measured sample.
            Assert.Contains("Offending argument is: sampleReflectance", theDriver.ClickMessage(theForm.ButtonAcquireReference))
            theForm.TextBoxUserSpecifiedSampleReflectance.Text = "33"
            Assert.Empty(theDriver.Click(theForm.ButtonAcquireReference))

            ' An empty reference material name is refused, even right after the reference
            ' succeeded.
            theForm.TextBoxRefMat.Text = ""
            Assert.Contains("Offending argument is: refMat", theDriver.ClickMessage(theForm.ButtonAcquireReference))
        End Using
    End Sub

    <Fact>
    Public Sub SampleRadiosEnableTheirOwnControls()
        Using theDriver As New FormDriver()
            Dim theForm As FormFIRemote = theDriver.Form
            Assert.True(theForm.ButtonAcquireSample.Enabled)
            Assert.False(theForm.TextBoxUserSpecifiedSampleReflectance.Enabled)
            theForm.RadioButtonSkipSampleMeas.Checked = True
            ' Skipping the sample disables its acquire button and enables both sub-choices and the
            ' reflectance box.
            Assert.False(theForm.ButtonAcquireSample.Enabled)
            Assert.True(theForm.RadioButtonUseOldSampleSpec.Enabled AndAlso theForm.RadioButtonSpecifySampleReflectance.Enabled AndAlso theForm.TextBoxUserSpecifiedSampleReflectance.Enabled)
            theForm.RadioButtonUseOldSampleSpec.Checked = True
            Assert.False(theForm.RadioButtonSpecifySampleReflectance.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub ReferenceTOnRAndTHardwareGivesTheSecondSpectrum()
        ' The "rt" string reaches the instrument through FIREMOTE_HW, which FormDriver sets before
        ' the form is built.
        Using theDriver As New FormDriver(hardware:="rt")
            Dim theForm As FormFIRemote = theDriver.Form
            theDriver.Pick("RT-1")
            ' On this hardware the optics configuration group stays hidden.
            Assert.False(theForm.GroupBoxOpticsConfig.Visible)
            ' The transmittance reference is refused until the reflectance reference exists.
            Assert.Contains("Acquire the reference first", theDriver.ClickMessage(theForm.ButtonAquireReferenceT))
            Assert.Empty(theDriver.Click(theForm.ButtonAcquireSample))
            Assert.Empty(theDriver.Click(theForm.ButtonAcquireReference))
            Assert.Empty(theDriver.Click(theForm.ButtonAquireReferenceT))
            Assert.Empty(theDriver.Click(theForm.ButtonAcquireBackground))
            Assert.Empty(theDriver.Click(theForm.ButtonBaselineCommit))
            ' One click gives a two-line message: reflectance on the first line, transmittance on
            ' the second.
            Dim theLines As String() = theDriver.ClickMessage(theForm.ButtonAcquire).Split({Environment.NewLine}, StringSplitOptions.None)
            Assert.StartsWith("Reflectance spectrum successfully acquired.", theLines(0))
            Assert.StartsWith("Transmittance spectrum successfully acquired.", theLines(1))
        End Using
    End Sub

    <Fact>
    Public Sub CommitNeedsReferenceAndBackgroundAndRecoverACommittedBaseline()
        Using theDriver As New FormDriver()
            Dim theForm As FormFIRemote = theDriver.Form
            ' The exact text is compared, so any change of wording in this error breaks the test.
            Assert.Equal("Error: There is no committed baseline to recover.", theDriver.ClickMessage(theForm.ButtonRecover))
            ' A background before the reference is refused.
            Assert.Contains("acquire the reference first", theDriver.ClickMessage(theForm.ButtonAcquireBackground))
            Assert.Empty(theDriver.Click(theForm.ButtonAcquireSample))
            Assert.Empty(theDriver.Click(theForm.ButtonAcquireReference))
            ' With a reference but no background, commit is refused.
            Assert.Contains("needs a reference and a background", theDriver.ClickMessage(theForm.ButtonBaselineCommit))
            Assert.Empty(theDriver.Click(theForm.ButtonAcquireBackground))
            Assert.Empty(theDriver.Click(theForm.ButtonBaselineCommit))
            Assert.Empty(theDriver.Click(theForm.ButtonRecover))
            ' Recover raises no window. The baseline dialog is not a message box, so FormDriver
            ' records only its title, "Baseline".
            Assert.Equal({"Baseline"}, theDriver.Click(theForm.ButtonShowBaselineDialog))
        End Using
    End Sub

    <Fact>
    Public Sub HardwareAdjustStatusFollowsTheCommitAndTheTwoBoxes()
        Using theDriver As New FormDriver()
            Dim theForm As FormFIRemote = theDriver.Form
            ' Before any commit the status asks for a periodic adjustment and recommends one, but
            ' does not require it.
            Dim theStatus As String = theDriver.ClickMessage(theForm.ButtonGetBaselineHardwareAdjustStatus)
            Assert.Contains("NeedsPeriodicAdjustment=True", theStatus)
            Assert.Contains("AdjustmentRecommendedNow=True", theStatus)
            Assert.Contains("AdjustmentRequiredNow=False", theStatus)

            ' After a commit with both boxes checked, the periodic need and the recommendation
            ' clear, an adjustment becomes required, and the period reads 24 hours.
            theDriver.CommitBaseline()
            theForm.CheckBoxBaselineHardwareAdjustRequested.Checked = True
            theForm.CheckBoxBaselineHardwareAdjustInhibit.Checked = True
            theStatus = theDriver.ClickMessage(theForm.ButtonGetBaselineHardwareAdjustStatus)
            Assert.Contains("NeedsPeriodicAdjustment=False", theStatus)
            Assert.Contains("AdjustmentRequiredNow=True", theStatus)
            Assert.Contains("AdjustmentRecommendedNow=False", theStatus)
            Assert.Contains("AdjustmentPeriodHours=24", theStatus)
        End Using
    End Sub

End Class
