Imports FIRemoteTestCS

''' <summary>
''' Jobs 6 to 8, 11 and 12: analyze, measure, the speed tests, the layer parameters, the IDs and the
''' spectrum files and buffers, on the simulated 500 nm SiO2 layer.
''' </summary>
Public Class MeasurementTests

    ''' <summary>
    ''' Tests analysis and measurement on the simulated layer, which reports 500.0 nm until its
    ''' thickness is changed. Ready builds the form with the given channel count, picks R-1 and
    ''' commits its baseline, so any test starting from it can acquire at once; the layer-ID error
    ''' test uses a bare FormDriver. Where a button opens an input or file box, the text is queued
    ''' with Answer before the click, because FormDriver's timer dequeues it when the box appears.
    ''' Results are read from the results box or from the last message a click raised.
    ''' </summary>
    Private Shared Function Ready(Optional ByVal channels As Integer = 1) As FormDriver
        Dim theDriver As New FormDriver(channels:=channels)
        theDriver.Pick("R-1")
        theDriver.CommitBaseline()
        Return theDriver
    End Function

    <Fact>
    Public Sub AnalyzeAndMeasureShowTheFittedThickness()
        Using theDriver As FormDriver = Ready()
            Dim theForm As FormFIRemote = theDriver.Form
            ' Analyze needs a spectrum, and none has been acquired yet.
            Assert.Contains("Error attempting to analyze spectrum", theDriver.ClickMessage(theForm.ButtonAnalyze))
            ' Measure acquires and analyzes in one step without raising a message box.
            Assert.Empty(theDriver.Click(theForm.ButtonMeasure))
            Assert.Contains("thickness = 500.0 nm", theForm.RichTextBoxResults.Text)
            ' Clearing the box first means the next Contains can only match text that Analyze
            ' writes, and Analyze now works on the spectrum Measure left behind.
            theForm.RichTextBoxResults.Text = String.Empty
            Assert.Empty(theDriver.Click(theForm.ButtonAnalyze))
            Assert.Contains("thickness = 500.0 nm", theForm.RichTextBoxResults.Text)
        End Using
    End Sub

    <Fact>
    Public Sub MeasureOnASystemNeedsItToMonitor()
        Using theDriver As FormDriver = Ready()
            ' Picking a system moves away from R-1. Measure on a system that was never started is
            ' refused.
            theDriver.Pick("System 1 - Monitor-1")
            Assert.Contains("The system is not monitoring.", theDriver.ClickMessage(theDriver.Form.ButtonMeasure))
        End Using
    End Sub

    <Fact>
    Public Sub SpeedTestsRunTheNumberEntered()
        Using theDriver As FormDriver = Ready()
            ' The queued text is typed into the count box the button opens, and OK is then clicked
            ' by default. "3" gives three spectra and "2" gives two measurements.
            theDriver.Answer("3")
            Assert.StartsWith("3 spectra have been successfully acquired.", theDriver.ClickMessage(theDriver.Form.ButtonAcquireOnly))
            theDriver.Answer("2")
            Assert.StartsWith("2 measurements have been successfully performed.", theDriver.ClickMessage(theDriver.Form.ButtonAcquireAndMeasure))
            ' A non-numeric count is refused with the form's own message.
            theDriver.Answer("many")
            Assert.Equal("Invalid entry", theDriver.ClickMessage(theDriver.Form.ButtonAcquireOnly))
        End Using
    End Sub

    <Fact>
    Public Sub LayerParametersChangeTheSimulatedSample()
        Using theDriver As FormDriver = Ready()
            Dim theForm As FormFIRemote = theDriver.Form
            ' Setting 620 changes what the simulated sample returns, so the next Measure fits
            ' 620.0 nm.
            theForm.TextBoxThickness.Text = "620"
            Assert.Empty(theDriver.Click(theForm.ButtonSetThickness))
            theDriver.Click(theForm.ButtonMeasure)
            Assert.Contains("(SiO2) thickness = 620.0 nm", theForm.RichTextBoxResults.Text)

            ' Material, index and roughness are each sent with their own button. The thickness
            ' stays 620, and only the material name in the result changes.
            theForm.TextBoxMaterial.Text = "Si3N4"
            theForm.TextBoxRefractiveIndex.Text = "2"
            theForm.TextBoxRoughness.Text = "0"
            For Each theButton As Windows.Forms.Button In {theForm.ButtonSetMaterial, theForm.ButtonSetN, theForm.ButtonSetRoughness}
                Assert.Empty(theDriver.Click(theButton))
            Next
            theDriver.Click(theForm.ButtonMeasure)
            Assert.Contains("(Si3N4) thickness = 620.0 nm", theForm.RichTextBoxResults.Text)
        End Using
    End Sub

    <Fact>
    Public Sub LayerParametersReportMistakes()
        Using theDriver As New FormDriver()
            Dim theForm As FormFIRemote = theDriver.Form
            ' A non-numeric layer ID gives the same form message for all four buttons.
            theForm.TextBoxLayerID.Text = "one"
            For Each theButton As Windows.Forms.Button In {theForm.ButtonSetThickness, theForm.ButtonSetN, theForm.ButtonSetRoughness, theForm.ButtonSetMaterial}
                Assert.Equal("Invalid layerID - Not a number", theDriver.ClickMessage(theButton))
            Next
            theForm.TextBoxLayerID.Text = "2"
            ' A numeric ID passes the form's parse, but 2 is refused by the instrument's argument
            ' check.
            Assert.StartsWith("Invalid function argument. FIRemoteFunction parameter layerID", theDriver.ClickMessage(theForm.ButtonSetThickness))
            theForm.TextBoxLayerID.Text = "1"
            theForm.TextBoxRefractiveIndex.Text = "0.5"
            ' The trailing space limits the match to the parameter n alone, not to a longer name
            ' that starts with n.
            Assert.StartsWith("Invalid function argument. FIRemoteFunction parameter n ", theDriver.ClickMessage(theForm.ButtonSetN))
            theForm.TextBoxRoughness.Text = "rough"
            Assert.Equal("Invalid roughness value - Not a number", theDriver.ClickMessage(theForm.ButtonSetRoughness))
            ' An empty material name is refused by the instrument's argument check.
            theForm.TextBoxMaterial.Text = ""
            Assert.StartsWith("Invalid function argument. FIRemoteFunction parameter material", theDriver.ClickMessage(theForm.ButtonSetMaterial))
        End Using
    End Sub

    <Fact>
    Public Sub SampleAndOperatorIDsAppearInTheResults()
        Using theDriver As FormDriver = Ready()
            Dim theForm As FormFIRemote = theDriver.Form
            ' The sample ID box starts as "Sample".
            Assert.Equal("Sample", theForm.TextBoxSampleID.Text)
            theForm.TextBoxSampleID.Text = "Wafer 7"
            theForm.TextBoxOperatorID.Text = "Ann"
            ' Both IDs are sent with their Set buttons before Measure, and each then appears
            ' labeled in the results.
            theDriver.Click(theForm.ButtonSetSampleID)
            theDriver.Click(theForm.ButtonSetOperatorID)
            theDriver.Click(theForm.ButtonMeasure)
            Assert.Contains("Sample ID: Wafer 7", theForm.RichTextBoxResults.Text)
            Assert.Contains("Operator ID: Ann", theForm.RichTextBoxResults.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SpectrumSavedToAFileOpensAndAnalyzesAsSaved()
        ' A fresh name in the temp folder keeps runs apart. The file is deleted after Using, once
        ' the form is closed.
        Dim theFile As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".fmspe")
        Using theDriver As FormDriver = Ready()
            Dim theForm As FormFIRemote = theDriver.Form
            theDriver.Click(theForm.ButtonAcquire)
            ' The queued path is typed into the Save As dialog, whose title is all FormDriver
            ' records, and Save is clicked by default.
            theDriver.Answer(theFile)
            Assert.Equal({"Save As"}, theDriver.Click(theForm.ButtonSaveSpectrum))
            ' The thickness changes to 800 before Open, so a 500.0 nm result can only come from
            ' the saved file and not from a new acquisition.
            theForm.TextBoxThickness.Text = "800"
            theDriver.Click(theForm.ButtonSetThickness)
            theDriver.Answer(theFile)
            theDriver.Click(theForm.ButtonOpenSpectrum)
            theDriver.Click(theForm.ButtonAnalyze)
            Assert.Contains("thickness = 500.0 nm", theForm.RichTextBoxResults.Text)
        End Using
        File.Delete(theFile)
    End Sub

    <Fact>
    Public Sub BuffersAreRenumberedAfterARetrieve()
        Using theDriver As FormDriver = Ready()
            Dim theForm As FormFIRemote = theDriver.Form
            ' Retrieving from an empty buffer raises the form's exception message.
            Assert.Contains("Exception caught!", theDriver.ClickMessage(theForm.ButtonRetrieveSpecFromBuffer))
            theDriver.Click(theForm.ButtonAcquire)
            theDriver.Click(theForm.ButtonSaveSpectrumToBuffer)
            theForm.TextBoxThickness.Text = "700"
            theDriver.Click(theForm.ButtonSetThickness)
            theDriver.Click(theForm.ButtonAcquire)
            theDriver.Click(theForm.ButtonSaveSpectrumToBuffer)
            ' The two saved spectra, at 500 and 700 nm, get IDs 1 and 2.
            Assert.Equal({1, 2}, theForm.ComboBoxRetrieveSpecID.Items.Cast(Of Integer)())

            ' Retrieving ID 1 removes it, and the 700 nm spectrum is renumbered from 2 to 1, so
            ' the combo then holds only 1.
            theForm.ComboBoxRetrieveSpecID.SelectedIndex = 0
            Assert.Empty(theDriver.Click(theForm.ButtonRetrieveSpecFromBuffer))
            Assert.Equal({1}, theForm.ComboBoxRetrieveSpecID.Items.Cast(Of Integer)())
            theDriver.Click(theForm.ButtonAnalyze)
            Assert.Contains("thickness = 500.0 nm", theForm.RichTextBoxResults.Text)

            ' Index 0 now means the 700 nm spectrum, which the next Analyze reports.
            theForm.ComboBoxRetrieveSpecID.SelectedIndex = 0
            theDriver.Click(theForm.ButtonRetrieveSpecFromBuffer)
            theDriver.Click(theForm.ButtonAnalyze)
            Assert.Contains("thickness = 700.0 nm", theForm.RichTextBoxResults.Text)
        End Using
    End Sub

End Class
