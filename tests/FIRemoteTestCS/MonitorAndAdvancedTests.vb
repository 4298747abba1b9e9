Imports System.Windows.Forms
Imports FIRemoteTestCS

''' <summary>
''' Jobs 13 to 15: the Monitor tab, the Advanced tab and the shutdown that the instrument's window asks for.
''' </summary>
Public Class MonitorAndAdvancedTests

    ''' <summary>
    ''' Tests the Monitor tab, the startup and window choices on the Advanced tab, the instrument's
    ''' own window and the program's shutdown. Monitoring builds a form with the given number of
    ''' systems, commits a baseline on R-1 and brings the Monitor tab forward, pumping messages so
    ''' the tab change is handled before the test goes on; the other tests use a bare FormDriver.
    ''' Monitoring results and autosaved rows arrive over time, so those tests poll with
    ''' FormDriver.WaitFor. A WaitFor whose condition is always False works as a one-second pause
    ''' that still pumps messages.
    ''' </summary>
    Private Shared Function Monitoring(ByVal systems As Integer) As FormDriver
        Dim theDriver As New FormDriver(systems:=systems)
        theDriver.Pick("R-1")
        theDriver.CommitBaseline()
        theDriver.Form.TabControlCommandCategories.SelectedTab = theDriver.Form.TabPageMonitor
        Application.DoEvents()
        Return theDriver
    End Function

    <Fact>
    Public Sub MonitoringShowsLiveResultsAndAutosaves()
        ' The base path has no extension; autosave writes the base plus .csv, which is deleted
        ' after Using.
        Dim theBase As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Using theDriver As FormDriver = Monitoring(1)
            Dim theForm As FormFIRemote = theDriver.Form
            ' With the Monitor tab in front, the combo lists only the system and not R-1.
            Assert.Equal({"System 1 - Monitor-1"}, theForm.ComboMeasChannel.Items.Cast(Of String)())
            theForm.CheckBoxMonitorAutoSave.Checked = True
            theForm.TextBoxMonitorAutoSaveBase.Text = theBase
            ' Autosave is applied with its own button before Start, so the first results are
            ' already saved.
            Assert.Empty(theDriver.Click(theForm.ButtonMonitorSetAutoSave))
            Assert.Empty(theDriver.Click(theForm.ButtonStartMonitoring))
            ' The results arrive off the form's thread and reach the controls through Invoke.
            Assert.True(FormDriver.WaitFor(Function() theForm.TextBoxMonitorResults.Text = "Channel #1: 500" AndAlso File.Exists(theBase & ".csv")))
            ' Once results have arrived, the elapsed time has moved past zero.
            Assert.True(Single.Parse(theForm.LabelMonitorElapsedTime.Text) > 0)
            ' Each autosaved row carries the default sample and operator IDs and the thickness
            ' with one decimal.
            Assert.Contains(",Sample,Operator,500.0", File.ReadAllText(theBase & ".csv"))

            ' While a system monitors, recipe mode changes are refused, yet Measure still answers
            ' from the running system.
            Assert.Equal("Recipes can't be changed while a system monitors.", theDriver.ClickMessage(theForm.ButtonRecipeSetModeToThickness))
            Assert.Empty(theDriver.Click(theForm.ButtonMeasure))
            Assert.Contains("thickness = 500.0 nm", theForm.RichTextBoxResults.Text)

            theForm.TabControlCommandCategories.SelectedTab = theForm.TabPageMonitor
            Assert.Empty(theDriver.Click(theForm.ButtonStop))
            ' The line count is taken after Stop. A one-second pump then leaves it unchanged,
            ' which shows that no further rows are written.
            Dim theLines As Integer = File.ReadAllLines(theBase & ".csv").Length
            FormDriver.WaitFor(Function() False, 1)
            Assert.Equal(theLines, File.ReadAllLines(theBase & ".csv").Length)
        End Using
        File.Delete(theBase & ".csv")
    End Sub

    <Fact>
    Public Sub WithTwoSystemsOnlyTheSelectedOneMonitors()
        Using theDriver As FormDriver = Monitoring(2)
            Dim theForm As FormFIRemote = theDriver.Form
            ' Only System 2 is started. Measuring on it works, while System 1 still reports it is
            ' not monitoring.
            theDriver.Pick("System 2 - Monitor-2")
            Assert.Empty(theDriver.Click(theForm.ButtonStartMonitoring))
            Assert.Empty(theDriver.Click(theForm.ButtonMeasure))
            Assert.Contains("thickness = 500.0 nm", theForm.RichTextBoxResults.Text)
            theDriver.Pick("System 1 - Monitor-1")
            Assert.Contains("The system is not monitoring.", theDriver.ClickMessage(theForm.ButtonMeasure))
        End Using
    End Sub

    <Fact>
    Public Sub MonitoringNeedsACommittedBaseline()
        Using theDriver As New FormDriver()
            ' Starting without a committed baseline is refused.
            Assert.Contains("committed baseline before monitoring", theDriver.ClickMessage(theDriver.Form.ButtonStartMonitoring))
        End Using
    End Sub

    <Fact>
    Public Sub UserInterfaceChoicesAreSavedAndReadAtTheNextStart()
        Try
            Using theDriver As New FormDriver()
                Dim theForm As FormFIRemote = theDriver.Form
                ' A fresh form starts with the user interface shown and the sample ID button
                ' enabled.
                Assert.True(theForm.ButtonSetSampleID.Enabled AndAlso theForm.CheckBoxFIRemoteShowUserInterface.Checked)
                theForm.CheckBoxFIRemoteGUIVisibleAtStartup.Checked = False
                theForm.ComboBoxFIRemoteUIStartupState.SelectedItem = "Maximized"
                theForm.CheckBoxStartupNoFIRemoteGUI.Checked = True
            End Using
            ' Disposing the first form closed it, and the choices were saved then. Reload rereads
            ' them, so the asserted integers are what was written and not values held in memory.
            Global.FIRemoteTestCS.Properties.Settings.Default.Reload()
            With Global.FIRemoteTestCS.Properties.Settings.Default
                Assert.Equal({1, 1, 2}, {.StartupFIRemoteGUIInterfaceType, .StartupFIRemoteGUIState, .StartupFIRemoteGUIWindowState})
            End With

            ' The second form reads the saved choices at start: the boxes come back as set, the
            ' startup controls and the ID button are disabled, and no window titled FIRemote is
            ' open.
            Using theDriver As New FormDriver()
                Dim theForm As FormFIRemote = theDriver.Form
                Assert.True(theForm.CheckBoxStartupNoFIRemoteGUI.Checked)
                Assert.False(theForm.CheckBoxFIRemoteGUIVisibleAtStartup.Checked)
                Assert.Equal("Maximized", theForm.ComboBoxFIRemoteUIStartupState.SelectedItem)
                Assert.False(theForm.ComboBoxFIRemoteUIStartupState.Enabled OrElse theForm.CheckBoxFIRemoteShowUserInterface.Enabled OrElse
                             theForm.CheckBoxFIRemoteShowUserInterface.Checked OrElse theForm.ButtonSetSampleID.Enabled)
                Assert.Null(FormDriver.InstrumentWindow())
            End Using
        Finally
            ' Writes zeros back and saves them, so later tests, whose forms read these settings at
            ' start, do not inherit this test's choices.
            With Global.FIRemoteTestCS.Properties.Settings.Default
                .StartupFIRemoteGUIInterfaceType = 0
                .StartupFIRemoteGUIState = 0
                .StartupFIRemoteGUIWindowState = 0
                .Save()
            End With
        End Try
    End Sub

    <Fact>
    Public Sub InstrumentWindowShowsAndCountsTheHistory()
        Using theDriver As New FormDriver()
            Dim theForm As FormFIRemote = theDriver.Form
            theDriver.Pick("R-1")
            theDriver.CommitBaseline()
            theDriver.Click(theForm.ButtonMeasure)
            Dim theWindow As Form = FormDriver.InstrumentWindow()
            ' The instrument window's first control ends with the history count: 1 after Measure,
            ' and 0 after clearing.
            Assert.EndsWith("Results in history: 1", theWindow.Controls(0).Text)
            theDriver.Click(theForm.ButtonClearHistory)
            Assert.EndsWith("Results in history: 0", theWindow.Controls(0).Text)
            ' The show-UI checkbox hides and shows the same window without closing it.
            theForm.CheckBoxFIRemoteShowUserInterface.Checked = False
            Assert.False(theWindow.Visible)
            theForm.CheckBoxFIRemoteShowUserInterface.Checked = True
            Assert.True(theWindow.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub GeneralPurposeIOReadsBackTheByteSet()
        Using theDriver As New FormDriver()
            Dim theForm As FormFIRemote = theDriver.Form
            theDriver.Pick("R-1")
            theForm.TextBoxGenIONewVal.Text = "300"
            ' 300 is refused by the form as not a byte. 7 is then written and read back as text.
            Assert.Equal("Invalid value - Not a byte value", theDriver.ClickMessage(theForm.ButtonSetGenIO))
            theForm.TextBoxGenIONewVal.Text = "7"
            Assert.Empty(theDriver.Click(theForm.ButtonSetGenIO))
            theDriver.Click(theForm.ButtonReadGenIO)
            Assert.Equal("7", theForm.LabelGenIOResult.Text)
        End Using
    End Sub

    <Fact>
    Public Sub DiagnosticsComeFromTheSettingsAndTheLastBaseline()
        Using theDriver As New FormDriver()
            Dim theForm As FormFIRemote = theDriver.Form
            ' Before any baseline, the diagnostics report no reference material.
            Assert.Contains("Reference Material = <Nothing>", theDriver.ClickMessage(theForm.ButtonShowDiagnostics))
            theDriver.CommitBaseline()
            Dim theText As String = theDriver.ClickMessage(theForm.ButtonShowDiagnostics)
            Assert.Contains("Integration time = 5.000 ms", theText)
            Assert.Contains("Reference Material = BK7", theText)
            ' Either decimal separator is accepted, and the peak must lie between 600 and 699 nm.
            Assert.Matches("Peak Raw Reference = \d+[.,]\d at 6\d\d", theText)
            ' Choosing the extended range splits the report into the two spectrometers.
            theForm.RadioButtonAcqSettingExtRangeWavelen.Checked = True
            theText = theDriver.ClickMessage(theForm.ButtonShowDiagnostics)
            Assert.Contains("Short Wavelength Spectrometer:", theText)
            Assert.Contains("Long Wavelength Spectrometer:", theText)
        End Using
    End Sub

    <Fact>
    Public Sub RecipeAndMaterialPathsAreSetAndRead()
        Using theDriver As New FormDriver()
            Dim theForm As FormFIRemote = theDriver.Form
            ' The recipe path starts empty while its tooltip ends with Recipes.
            Assert.Equal(String.Empty, theForm.TextBoxRecipePath.Text)
            Assert.EndsWith("Recipes", theForm.ToolTip1.GetToolTip(theForm.TextBoxRecipePath))
            theForm.TextBoxRecipePath.Text = "/data/recipes"
            theForm.TextBoxMaterialPath.Text = "/data/materials"
            theDriver.Click(theForm.ButtonSetRecipePath)
            theDriver.Click(theForm.ButtonSetMaterialPath)
            ' The boxes are cleared before the Get clicks, so the final values come back through
            ' those buttons and not from the typed text.
            theForm.TextBoxRecipePath.Text = String.Empty
            theForm.TextBoxMaterialPath.Text = String.Empty
            theDriver.Click(theForm.ButtonGetRecipePath)
            theDriver.Click(theForm.ButtonGetMaterialPath)
            Assert.Equal({"/data/recipes", "/data/materials"}, {theForm.TextBoxRecipePath.Text, theForm.TextBoxMaterialPath.Text})
            ' The material path's tooltip is rewritten with the path on its last line.
            Assert.EndsWith(Environment.NewLine & "/data/materials", theForm.ToolTip1.GetToolTip(theForm.TextBoxMaterialPath))
        End Using
    End Sub

    <Fact>
    Public Sub ClosingTheInstrumentWindowAsksThenClosesTheProgram()
        Using theDriver As New FormDriver()
            ' The queued answer clicks No on the shutdown question, so the program keeps running.
            theDriver.Answer(Nothing, "No")
            FormDriver.InstrumentWindow().Close()
            ' Closing the window raises the question in a modal box; WaitFor pumps messages until
            ' the timer has recorded it.
            Assert.True(FormDriver.WaitFor(Function() theDriver.Messages.Count = 1))
            Assert.Equal("Are you sure you want to shut down the Elviria software?", theDriver.Messages(0))
            Assert.NotNull(FormDriver.InstrumentWindow())
            Assert.False(theDriver.Form.IsDisposed)

            ' With no answer queued, FormDriver clicks Yes by default, so this close goes through
            ' and the form ends up disposed; Dispose then skips its own Close.
            FormDriver.InstrumentWindow().Close()
            Assert.True(FormDriver.WaitFor(Function() theDriver.Form.IsDisposed))
            Assert.Null(FormDriver.InstrumentWindow())
        End Using
    End Sub

    <Fact>
    Public Sub ClosingTheProgramDisposesTheInstrument()
        Using theDriver As FormDriver = Monitoring(1)
            Assert.Empty(theDriver.Click(theDriver.Form.ButtonStartMonitoring))
            ' Closing the form while a system monitors also removes the instrument window.
            theDriver.Form.Close()
            Assert.Null(FormDriver.InstrumentWindow())
            ' The elapsed label is read after the close. A one-second pump that leaves it
            ' unchanged shows that monitoring stopped with the program.
            Dim theLabel As String = theDriver.Form.LabelMonitorElapsedTime.Text
            FormDriver.WaitFor(Function() False, 1)
            Assert.Equal(theLabel, theDriver.Form.LabelMonitorElapsedTime.Text)
        End Using
    End Sub

End Class
