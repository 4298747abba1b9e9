' A Windows Forms test panel that drives one FIRemote object. The constructor wires every control
' event to its handler. Load mirrors the saved startup settings into the controls, builds the
' FIRemote object from those settings and prepares the channel or system list, and FormClosing
' disposes the object. Each button handler makes one FIRemote call: it passes
' mSelectedMeasChannelOrSystemGuid when mHasMultipleMeasurementChannels is True, and otherwise
' uses the overload without a GUID. Results and library exceptions are shown in message boxes,
' with specific exception types caught before the general one. Every handler dereferences
' mFIRemote, so Load must have succeeded before any handler runs.
Imports Filmetrics
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FormFIRemote
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The one FIRemote object that all handlers share. Load assigns it and FormClosing disposes
    ''' it. It stays Nothing if the constructor call in Load throws, which is why FormClosing checks
    ''' it before calling Dispose.
    ''' </summary>
    Private mFIRemote As Filmetrics.FIRemote

    ''' <summary>
    ''' GUIDs for the entries of the channel/system combo box, matched index for index with
    ''' mChannelOrSystemGuidIsForASystem. Load reads index 0 of the flag collection right after
    ''' UpdateChannelOrSystemComboBox, so the flags must hold at least one entry by then. Otherwise
    ''' Load fails and closes the form.
    ''' </summary>
    Private mChannelOrSystemGuids As System.Collections.ObjectModel.Collection(Of System.Guid)

    ''' <summary>
    ''' True if corrsponding entry in mChannelOrSystemGuids is for a measurement system; false if its for a measurement channel
    ''' </summary>
    Private mChannelOrSystemGuidIsForASystem As System.Collections.ObjectModel.Collection(Of Boolean)
    ''' <summary>
    ''' Tells whether mSelectedMeasChannelOrSystemGuid names a whole measurement system rather than
    ''' a single channel, so the two are read together.
    ''' </summary>
    Private mSelectedGuidIsForASystem As Boolean
    ''' <summary>
    ''' The GUID passed to every channel-specific FIRemote overload in the handlers below. It is
    ''' only read when mHasMultipleMeasurementChannels is True.
    ''' </summary>
    Private mSelectedMeasChannelOrSystemGuid As System.Guid

    ''' <summary>
    ''' Picks the calling convention in each handler. True calls the overload that takes
    ''' mSelectedMeasChannelOrSystemGuid, and False calls the overload without a GUID. In
    ''' ButtonAcquire_Click the False branch uses the overload that can also return a second (T)
    ''' spectrum.
    ''' </summary>
    Private mHasMultipleMeasurementChannels As Boolean

    ''' <summary>
    ''' True if there are more than one measurement systems installed
    ''' </summary>
    Private mHasMultipleMeasurementSystems As Boolean

    ''' <summary>
    ''' Indicates whether the "monitor" tab or the "custom" command tab were last active
    ''' </summary>
    ''' <remarks>
    ''' The monitor tab and the custom command tab are mutually exclusive. While one is open, the other 
    ''' is not allowed to be opened. Since they are mutually exclusive, when one is being closed and the other 
    ''' being opened, both are disabled. So we need a way to keep track of which one was active before both were 
    ''' disabled. 
    ''' </remarks>
    Private mLastActiveTabWasMonitor As Boolean

    ' For a system, all calls to UI must go from within the call to SystemMeasureAllInstalledMeasChannels. 
    ' Once that function returns, no more calls to the UI are allowed. (It can return either because
    ' measurement all measurement channels completed, or, more likely, because ButtonStop was clicked).
    ' But, SystemMeasureAllInstalledMeasChannels is a long-running function. The UI will be frozen while it 
    ' is executing. So, we launch SystemMeasureAllInstalledMeasChannels as a task, and perform the bulk of the 
    ' program logic within the SystemMeasurementCompletedHandler that is triggered by a SystemMeasurementCompleted
    ' event. mSingleSystemMeasureInProcess is used to keep track of whether the last measure request was a measure
    ' just a single channel or a call to SystemMeasureAllInstalledMeasChannels. Since call to SystemMeasureAllInstalledMeasChannels
    ' can take a lot of time to complete, we keep track of it so we know we shouldn't allow another system measure command
    ' until it completes. 
    Private mSingleSystemMeasureInProcess As Boolean

    Private mSuspendCount As Integer

    Private Shared _DefaultInstance As FormFIRemote

    Private EventsSubscribed As Boolean

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Declared Friend, so only code in this assembly can create the form. InitializeComponent must
    ''' run first because it creates the control fields, and AddHandler on a control field that is
    ''' still Nothing would throw NullReferenceException. Events are wired here by hand rather than
    ''' with Handles clauses, so a new control gets no handler until a line is added to this list.
    ''' </summary>
    Friend Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Each control's event goes to its handler
        AddHandler ButtonAcquireAndMeasure.Click, AddressOf ButtonAcquireAndMeasure_Click
        AddHandler ButtonAcquireBackground.Click, AddressOf ButtonAcquireBackground_Click
        AddHandler ButtonAcquireOnly.Click, AddressOf ButtonAcquireOnly_Click
        AddHandler ButtonAcquireReference.Click, AddressOf ButtonAcquireReference_Click
        AddHandler ButtonAcquireSample.Click, AddressOf ButtonAcquireSample_Click
        AddHandler ButtonAcquire.Click, AddressOf ButtonAcquire_Click
        AddHandler ButtonAnalyze.Click, AddressOf ButtonAnalyze_Click
        AddHandler ButtonApplyStandardBackground.Click, AddressOf ButtonApplyStandardBackground_Click
        AddHandler ButtonAquireReferenceT.Click, AddressOf ButtonAquireReferenceT_Click
        AddHandler ButtonBaselineCommit.Click, AddressOf ButtonBaselineCommit_Click
        AddHandler ButtonClearHistory.Click, AddressOf ButtonClearHistory_Click
        AddHandler ButtonGetBaselineHardwareAdjustStatus.Click, AddressOf ButtonGetBaselineHardwareAdjustStatus_Click
        AddHandler ButtonGetMaterialPath.Click, AddressOf ButtonGetMaterialPath_Click
        AddHandler ButtonGetRecipePath.Click, AddressOf ButtonGetRecipePath_Click
        AddHandler ButtonMeasTimingRefresh.Click, AddressOf ButtonMeasTimingRefresh_Click
        AddHandler ButtonMeasure.Click, AddressOf ButtonMeasure_Click
        AddHandler ButtonMonitorSetAutoSave.Click, AddressOf ButtonMonitorSetAutoSave_Click
        AddHandler ButtonOpenSpectrum.Click, AddressOf ButtonOpenSpectrum_Click
        AddHandler ButtonReadGenIO.Click, AddressOf ButtonReadGenIO_Click
        ' Both recipe-mode buttons share ButtonRecipeSetMode_Click, so that handler receives
        ' clicks from either button and gets the clicked one as sender.
        AddHandler ButtonRecipeSetModeToSpectrumAnalysis.Click, AddressOf ButtonRecipeSetMode_Click
        AddHandler ButtonRecipeSetModeToThickness.Click, AddressOf ButtonRecipeSetMode_Click
        AddHandler ButtonRecover.Click, AddressOf ButtonRecover_Click
        AddHandler ButtonRetrieveSpecFromBuffer.Click, AddressOf ButtonRetrieveSpecFromBuffer_Click
        AddHandler ButtonSaveSpectrumToBuffer.Click, AddressOf ButtonSaveSpectrumToBuffer_Click
        AddHandler ButtonSaveSpectrum.Click, AddressOf ButtonSaveSpectrum_Click
        AddHandler ButtonSetAnalysisWavelengthRange.Click, AddressOf ButtonSetAnalysisWavelengthRange_Click
        AddHandler ButtonSetGenIO.Click, AddressOf ButtonSetGenIO_Click
        AddHandler ButtonSetManualIntTiming.Click, AddressOf ButtonSetManualIntTiming_Click
        AddHandler ButtonSetMaterialPath.Click, AddressOf ButtonSetMaterialPath_Click
        AddHandler ButtonSetMaterial.Click, AddressOf ButtonSetMaterial_Click
        AddHandler ButtonSetMaxSamplingTime.Click, AddressOf ButtonSetMaxSamplingTime_Click
        AddHandler ButtonSetN.Click, AddressOf ButtonSetN_Click
        AddHandler ButtonSetOperatorID.Click, AddressOf ButtonSetOperatorID_Click
        AddHandler ButtonSetOpticsConfig.Click, AddressOf ButtonSetOpticsConfig_Click
        AddHandler ButtonSetRecipePath.Click, AddressOf ButtonSetRecipePath_Click
        AddHandler ButtonSetRecipe.Click, AddressOf ButtonSetRecipe_Click
        AddHandler ButtonSetRoughness.Click, AddressOf ButtonSetRoughness_Click
        AddHandler ButtonSetSampleID.Click, AddressOf ButtonSetSampleID_Click
        AddHandler ButtonSetThickness.Click, AddressOf ButtonSetThickness_Click
        AddHandler ButtonShowBaselineDialog.Click, AddressOf ButtonShowBaselineDialog_Click
        AddHandler ButtonShowDiagnostics.Click, AddressOf ButtonShowDiagnostics_Click
        AddHandler ButtonShowRecipeInfo.Click, AddressOf ButtonShowRecipeInfo_Click
        AddHandler ButtonSpecTypeRefresh.Click, AddressOf ButtonSpecTypeRefresh_Click
        AddHandler ButtonStartMonitoring.Click, AddressOf ButtonStartMonitoring_Click
        AddHandler ButtonStop.Click, AddressOf ButtonStop_Click
        AddHandler CheckBoxBaselineHardwareAdjustInhibit.CheckedChanged, AddressOf CheckBoxBaselineHardwareAdjustInhibit_CheckedChanged
        AddHandler CheckBoxBaselineHardwareAdjustRequested.CheckedChanged, AddressOf CheckBoxBaselineHardwareAdjustRequested_CheckedChanged
        AddHandler CheckBoxFIRemoteGUIVisibleAtStartup.CheckedChanged, AddressOf CheckBoxFIRemoteGUIVisibleAtStartup_CheckedChanged
        AddHandler CheckBoxFIRemoteShowUserInterface.CheckedChanged, AddressOf CheckBoxFIRemoteShowUserInterface_CheckedChanged
        AddHandler CheckBoxStartupNoFIRemoteGUI.CheckedChanged, AddressOf CheckBoxStartupNoFIRemoteGUI_CheckedChanged
        AddHandler ComboBoxAcqManualTimingSpecIndex.SelectedIndexChanged, AddressOf ComboBoxAcqManualTimingSpecIndex_SelectedIndexChanged
        AddHandler ComboBoxFIRemoteUIStartupState.SelectedIndexChanged, AddressOf ComboBoxFIRemoteUIStartupState_SelectedIndexChanged
        AddHandler ComboMeasChannel.SelectedIndexChanged, AddressOf ComboMeasChannel_SelectedIndexChanged
        ' FormClosing and Load are wired here as well. Load therefore runs after this constructor,
        ' when the form is first displayed, and that is where mFIRemote is created.
        AddHandler Me.FormClosing, AddressOf FormFIRemote_FormClosing
        AddHandler Me.Load, AddressOf FormFIRemote_Load
        ' All four wavelength-range radio buttons share one handler. It runs whenever any of them
        ' changes Checked, including when a button is cleared as well as when it is set.
        AddHandler RadioButtonAcqSettingShortWavelen.CheckedChanged, AddressOf RadioButtonAcqSettingShortWavelen_CheckedChanged
        AddHandler RadioButtonAcqSettingLongWavelen.CheckedChanged, AddressOf RadioButtonAcqSettingShortWavelen_CheckedChanged
        AddHandler RadioButtonAcqSettingAnyWavelen.CheckedChanged, AddressOf RadioButtonAcqSettingShortWavelen_CheckedChanged
        AddHandler RadioButtonAcqSettingExtRangeWavelen.CheckedChanged, AddressOf RadioButtonAcqSettingShortWavelen_CheckedChanged
        ' The three timing-mode radio buttons likewise share
        ' RadioButtonAcqTimingRecommended_CheckedChanged, so that handler must read which button
        ' is checked rather than assume it was the recommended one.
        AddHandler RadioButtonAcqTimingRecommended.CheckedChanged, AddressOf RadioButtonAcqTimingRecommended_CheckedChanged
        AddHandler RadioButtonAcqTimingMaximum.CheckedChanged, AddressOf RadioButtonAcqTimingRecommended_CheckedChanged
        AddHandler RadioButtonAcqTimingManual.CheckedChanged, AddressOf RadioButtonAcqTimingRecommended_CheckedChanged
        AddHandler RadioButtonMeasureSample.CheckedChanged, AddressOf RadioButtonMeasureSample_CheckedChanged
        AddHandler RadioButtonSkipSampleMeas.CheckedChanged, AddressOf RadioButtonSkipSampleMeas_CheckedChanged
        AddHandler RadioButtonSpecifySampleReflectance.CheckedChanged, AddressOf RadioButtonSpecifySampleReflectance_CheckedChanged
        AddHandler RadioButtonUseOldSampleSpec.CheckedChanged, AddressOf RadioButtonUseOldSampleSpec_CheckedChanged
        AddHandler TabControlCommandCategories.SelectedIndexChanged, AddressOf TabControlCommandCategories_SelectedIndexChanged

    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Control fields that the constructor expects InitializeComponent to have created. They are
    ''' Friend so other code in the assembly can reach them.
    ''' </summary>
    Friend ButtonAcquire As System.Windows.Forms.Button
    Friend GroupBoxNewBaseline As System.Windows.Forms.GroupBox
    Friend GroupBoxExistingBaseline As System.Windows.Forms.GroupBox
    Friend ButtonRecover As System.Windows.Forms.Button
    Friend GroupBoxAcquisition As System.Windows.Forms.GroupBox
    Friend GroupBoxMeasurement As System.Windows.Forms.GroupBox
    Friend RichTextBoxResults As System.Windows.Forms.RichTextBox
    Friend ButtonMeasure As System.Windows.Forms.Button
    Friend LabelResults As System.Windows.Forms.Label
    Friend ButtonAnalyze As System.Windows.Forms.Button
    Friend Label2 As System.Windows.Forms.Label
    Friend TextBoxLayerID As System.Windows.Forms.TextBox
    Friend GroupBoxLayerParams As System.Windows.Forms.GroupBox
    Friend Label3 As System.Windows.Forms.Label
    Friend TextBoxThickness As System.Windows.Forms.TextBox
    Friend ButtonSetThickness As System.Windows.Forms.Button
    Friend TabControlCommandCategories As System.Windows.Forms.TabControl
    Friend TabPageBaseline As System.Windows.Forms.TabPage
    Friend TabPageRecipe As System.Windows.Forms.TabPage
    Friend TabPageAcquireAnalyze As System.Windows.Forms.TabPage
    Friend ButtonSetRoughness As System.Windows.Forms.Button
    Friend Label4 As System.Windows.Forms.Label
    Friend TextBoxRoughness As System.Windows.Forms.TextBox
    Friend ComboMeasChannel As System.Windows.Forms.ComboBox
    Friend LabelSerialNumber As System.Windows.Forms.Label
    Friend GroupBoxActiveRemoteMeasChannel As System.Windows.Forms.GroupBox
    Friend ListBoxChannelSerialNumbers As System.Windows.Forms.ListBox
    Friend TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend ButtonAcquireOnly As System.Windows.Forms.Button
    Friend GroupBox1 As System.Windows.Forms.GroupBox
    Friend ButtonAcquireAndMeasure As System.Windows.Forms.Button
    Friend ToolTip1 As System.Windows.Forms.ToolTip
    Friend TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend ButtonBaselineCommit As System.Windows.Forms.Button
    Friend ButtonAquireReferenceT As System.Windows.Forms.Button
    Friend ButtonAcquireBackground As System.Windows.Forms.Button
    Friend GroupBoxSkipSampleMeas As System.Windows.Forms.GroupBox
    Friend Label1 As System.Windows.Forms.Label
    Friend RadioButtonSkipSampleMeas As System.Windows.Forms.RadioButton
    Friend TextBoxUserSpecifiedSampleReflectance As System.Windows.Forms.TextBox
    Friend RadioButtonSpecifySampleReflectance As System.Windows.Forms.RadioButton
    Friend RadioButtonUseOldSampleSpec As System.Windows.Forms.RadioButton
    Friend LabelRefMat As System.Windows.Forms.Label
    Friend ButtonAcquireReference As System.Windows.Forms.Button
    Friend RadioButtonMeasureSample As System.Windows.Forms.RadioButton
    Friend ButtonAcquireSample As System.Windows.Forms.Button
    Friend GroupBoxMeasureSample As System.Windows.Forms.GroupBox
    Friend TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend TextBoxRefMat As System.Windows.Forms.TextBox
    Friend TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend TableLayoutPanel6 As System.Windows.Forms.TableLayoutPanel
    Friend TableLayoutPanel7 As System.Windows.Forms.TableLayoutPanel
    Friend TabPageMonitor As System.Windows.Forms.TabPage
    Friend GroupBoxMonitorActions As System.Windows.Forms.GroupBox
    Friend ButtonStartMonitoring As System.Windows.Forms.Button
    Friend GroupBox2 As System.Windows.Forms.GroupBox
    Friend TextBoxMonitorResults As System.Windows.Forms.TextBox
    Friend ButtonStop As System.Windows.Forms.Button
    Friend LabelMonitorElapsedTime As System.Windows.Forms.Label
    Friend Label5 As System.Windows.Forms.Label
    Friend ButtonMonitorSetAutoSave As System.Windows.Forms.Button
    Friend TextBoxMonitorAutoSaveBase As System.Windows.Forms.TextBox
    Friend Label6 As System.Windows.Forms.Label
    Friend CheckBoxMonitorAutoSave As System.Windows.Forms.CheckBox
    Friend GroupBoxOpenSave As System.Windows.Forms.GroupBox
    Friend ButtonOpenSpectrum As System.Windows.Forms.Button
    Friend ButtonSaveSpectrum As System.Windows.Forms.Button
    Friend TabPageAdvanced As System.Windows.Forms.TabPage
    Friend ButtonRetrieveSpecFromBuffer As System.Windows.Forms.Button
    Friend ButtonSaveSpectrumToBuffer As System.Windows.Forms.Button
    Friend LabelIDNum As System.Windows.Forms.Label
    Friend ComboBoxRetrieveSpecID As System.Windows.Forms.ComboBox
    Friend ButtonSetMaterial As System.Windows.Forms.Button
    Friend Label7 As System.Windows.Forms.Label
    Friend TextBoxMaterial As System.Windows.Forms.TextBox
    Friend ButtonSetN As System.Windows.Forms.Button
    Friend Label8 As System.Windows.Forms.Label
    Friend TextBoxRefractiveIndex As System.Windows.Forms.TextBox
    Friend GroupBoxAnalysisOptions As System.Windows.Forms.GroupBox
    Friend ButtonSetAnalysisWavelengthRange As System.Windows.Forms.Button
    Friend Label11 As System.Windows.Forms.Label
    Friend TextBoxEndWavelength As System.Windows.Forms.TextBox
    Friend Label10 As System.Windows.Forms.Label
    Friend Label9 As System.Windows.Forms.Label
    Friend TextBoxStartWavelength As System.Windows.Forms.TextBox
    Friend GroupBoxAdvanced As System.Windows.Forms.GroupBox
    Friend CheckBoxFIRemoteGUIVisibleAtStartup As System.Windows.Forms.CheckBox
    Friend CheckBoxStartupNoFIRemoteGUI As System.Windows.Forms.CheckBox
    Friend GroupBoxFIRemoteGuiSettings As System.Windows.Forms.GroupBox
    Friend Label12 As System.Windows.Forms.Label
    Friend ComboBoxFIRemoteUIStartupState As System.Windows.Forms.ComboBox
    Friend CheckBoxFIRemoteShowUserInterface As System.Windows.Forms.CheckBox
    Friend ButtonShowBaselineDialog As System.Windows.Forms.Button
    Friend GroupBoxHistory As System.Windows.Forms.GroupBox
    Friend ButtonClearHistory As System.Windows.Forms.Button
    Friend GroupBoxGeneralPurposeIO As System.Windows.Forms.GroupBox
    Friend ButtonReadGenIO As System.Windows.Forms.Button
    Friend ButtonSetGenIO As System.Windows.Forms.Button
    Friend TextBoxGenIONewVal As System.Windows.Forms.TextBox
    Friend LabelGenIOResult As System.Windows.Forms.Label
    Friend ButtonShowRecipeInfo As System.Windows.Forms.Button
    Friend GroupBox3 As System.Windows.Forms.GroupBox
    Friend RadioButtonRecipeTypeThickness As System.Windows.Forms.RadioButton
    Friend RadioButtonRecipeTypeSpectrumAnalysis As System.Windows.Forms.RadioButton
    Friend RadioButtonRecipeTypeNoChange As System.Windows.Forms.RadioButton
    Friend LabelRecipe As System.Windows.Forms.Label
    Friend TextBoxRecipeName As System.Windows.Forms.TextBox
    Friend ButtonSetRecipe As System.Windows.Forms.Button
    Friend ButtonRecipeSetModeToSpectrumAnalysis As System.Windows.Forms.Button
    Friend ButtonRecipeSetModeToThickness As System.Windows.Forms.Button
    Friend GroupBoxDiagnostics As System.Windows.Forms.GroupBox
    Friend ButtonShowDiagnostics As System.Windows.Forms.Button
    Friend GroupBoxBaselineHardwareAdjustments As System.Windows.Forms.GroupBox
    Friend CheckBoxBaselineHardwareAdjustInhibit As System.Windows.Forms.CheckBox
    Friend ButtonGetBaselineHardwareAdjustStatus As System.Windows.Forms.Button
    Friend TabControlRecipe As System.Windows.Forms.TabControl
    Friend TabPageAnalyze As System.Windows.Forms.TabPage
    Friend TabPageAcq As System.Windows.Forms.TabPage
    Friend GroupBoxMeasTiming As System.Windows.Forms.GroupBox
    Friend TextBoxNumIntegrationCycles As System.Windows.Forms.TextBox
    Friend Label14 As System.Windows.Forms.Label
    Friend TextBoxIntegrationTime As System.Windows.Forms.TextBox
    Friend Label13 As System.Windows.Forms.Label
    Friend RadioButtonAcqTimingRecommended As System.Windows.Forms.RadioButton
    Friend ComboBoxAcqManualTimingSpecIndex As System.Windows.Forms.ComboBox
    Friend RadioButtonAcqTimingMaximum As System.Windows.Forms.RadioButton
    Friend RadioButtonAcqTimingManual As System.Windows.Forms.RadioButton
    Friend GroupBoxOpticsConfig As System.Windows.Forms.GroupBox
    Friend ComboBoxOpticsConfig As System.Windows.Forms.ComboBox
    Friend ButtonSetOpticsConfig As System.Windows.Forms.Button
    Friend GroupBoxSpectrometerType As System.Windows.Forms.GroupBox
    Friend RadioButtonAcqSettingExtRangeWavelen As System.Windows.Forms.RadioButton
    Friend RadioButtonAcqSettingAnyWavelen As System.Windows.Forms.RadioButton
    Friend RadioButtonAcqSettingLongWavelen As System.Windows.Forms.RadioButton
    Friend RadioButtonAcqSettingShortWavelen As System.Windows.Forms.RadioButton
    Friend ButtonSetManualIntTiming As System.Windows.Forms.Button
    Friend TextBoxMaxSamplingTime As System.Windows.Forms.TextBox
    Friend ButtonSetMaxSamplingTime As System.Windows.Forms.Button
    Friend ButtonSpecTypeRefresh As System.Windows.Forms.Button
    Friend ButtonMeasTimingRefresh As System.Windows.Forms.Button
    Friend GroupBoxStandardBackground As System.Windows.Forms.GroupBox
    Friend CheckBoxSubtractBackground As System.Windows.Forms.CheckBox
    Friend CheckBoxUseStandard As System.Windows.Forms.CheckBox
    Friend ButtonApplyStandardBackground As System.Windows.Forms.Button
    Friend CheckBoxBaselineHardwareAdjustRequested As System.Windows.Forms.CheckBox
    Friend GroupBoxSettings As System.Windows.Forms.GroupBox
    Friend TextBoxOperatorID As System.Windows.Forms.TextBox
    Friend Label16 As System.Windows.Forms.Label
    Friend TextBoxSampleID As System.Windows.Forms.TextBox
    Friend Label15 As System.Windows.Forms.Label
    Friend ButtonSetOperatorID As System.Windows.Forms.Button
    Friend ButtonSetSampleID As System.Windows.Forms.Button
    Friend GroupBoxPaths As System.Windows.Forms.GroupBox
    Friend Label18 As System.Windows.Forms.Label
    Friend Label17 As System.Windows.Forms.Label
    Friend ButtonGetMaterialPath As System.Windows.Forms.Button
    Friend ButtonSetMaterialPath As System.Windows.Forms.Button
    Friend TextBoxMaterialPath As System.Windows.Forms.TextBox
    Friend ButtonGetRecipePath As System.Windows.Forms.Button
    Friend ButtonSetRecipePath As System.Windows.Forms.Button
    Friend TextBoxRecipePath As System.Windows.Forms.TextBox

#End Region

    ''' <summary>
    ''' A collection of byte arrays, one per entry. It is created at its declaration, so unlike
    ''' mFIRemote it already exists before Load or any handler runs.
    ''' </summary>
    Private mSpectraBufferColl As New System.Collections.ObjectModel.Collection(Of Byte())
    ''' <summary>
    ''' Disposes the FIRemote object when the form closes. The Nothing check covers a failed Load:
    ''' Load calls Me.Close before mFIRemote was assigned, which raises this event with nothing to
    ''' dispose. An exception from Dispose is only shown; e.Cancel is never set, so the form closes
    ''' anyway.
    ''' </summary>
    Private Sub FormFIRemote_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        Try
            If Not mFIRemote Is Nothing Then
                mFIRemote.Dispose()
            End If
        Catch ex As Exception
            MessageBox.Show("Exception caught! " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Setup runs in a fixed order. Settings are mirrored into the startup controls, FIRemote is
    ''' built from the same settings, and the Monitor tab and completion handler are set by the
    ''' system count. Then the combo boxes, ID boxes and paths are filled, and SubscribeToEvents
    ''' runs last. Any exception on the way shows its message and closes the form, so FormClosing
    ''' must cope with a partial setup.
    ''' </summary>
    Private Sub FormFIRemote_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim constructorWarning As Filmetrics.FIRemote.ConstructorWarning
            Dim warningMessage As String
            ' Assigning Nothing gives the enum its zero value, which is the value the <> 0 test
            ' below treats as no warning. Both variables go to the FIRemote constructor as its
            ' last two arguments and are read back right after it.
            constructorWarning = Nothing
            warningMessage = String.Empty

            ' Startup FIRemoteGUI - there are two types of FIRemoteGUI
            ' FIRemote GUI Win Forms - the classic FIRemoteGUI which is itself a windows forms application.
            CheckBoxStartupNoFIRemoteGUI.Checked = (Global.FIRemoteTestCS.Properties.Settings.Default.StartupFIRemoteGUIInterfaceType = 1)
            ' A saved GUI state of 0 shows as the visible-at-startup box checked, and a saved
            ' interface type of 1 shows as the no-GUI box checked. Changing Checked here raises
            ' the CheckedChanged handlers wired in the constructor, and this happens before
            ' mFIRemote exists.
            CheckBoxFIRemoteGUIVisibleAtStartup.Checked = (Global.FIRemoteTestCS.Properties.Settings.Default.StartupFIRemoteGUIState = 0)
            ' Add list of possible options to combo box
            For Each stringName As String In [Enum].GetNames(GetType(Windows.Forms.FormWindowState))
                ComboBoxFIRemoteUIStartupState.Items.Add(stringName)
            Next
            ' Enum.GetName turns the saved integer into its member name; for example, 2 becomes
            ' Maximized. An integer with no matching member gives Nothing, which leaves the combo
            ' box with no selection. Setting SelectedItem also raises the combo's
            ' SelectedIndexChanged handler.
            ComboBoxFIRemoteUIStartupState.SelectedItem = [Enum].GetName(GetType(Windows.Forms.FormWindowState), Global.FIRemoteTestCS.Properties.Settings.Default.StartupFIRemoteGUIWindowState)

            ' With interface type 1, both the window-state combo and the show-interface box are
            ' disabled. With any other interface type they are enabled.
            ComboBoxFIRemoteUIStartupState.Enabled = (Global.FIRemoteTestCS.Properties.Settings.Default.StartupFIRemoteGUIInterfaceType <> 1)
            CheckBoxFIRemoteShowUserInterface.Enabled = (Global.FIRemoteTestCS.Properties.Settings.Default.StartupFIRemoteGUIInterfaceType <> 1)
            ' Checked only when the box is enabled and the GUI is set visible at startup.
            ' Interface type 1 therefore always gives False, whatever the saved state is.
            CheckBoxFIRemoteShowUserInterface.Checked = (CheckBoxFIRemoteShowUserInterface.Enabled AndAlso CheckBoxFIRemoteGUIVisibleAtStartup.Checked)

            ' Startup
            '  Determine if GUI should start in minimized or normal or maximized
            mFIRemote = New Filmetrics.FIRemote(DirectCast(Global.FIRemoteTestCS.Properties.Settings.Default.StartupFIRemoteGUIInterfaceType, Filmetrics.FIRemote.GraphicalUserInterfaceType), _
                                                DirectCast(Global.FIRemoteTestCS.Properties.Settings.Default.StartupFIRemoteGUIState, Filmetrics.FIRemote.GraphicalUserInterfaceStartupState), _
                                                DirectCast(Global.FIRemoteTestCS.Properties.Settings.Default.StartupFIRemoteGUIWindowState, System.Windows.Forms.FormWindowState), _
                                                constructorWarning, warningMessage)
            ' The constructor reports non-fatal startup problems through the warning value and its
            ' text rather than by throwing. A nonzero warning is shown, but Load carries on.
            If (constructorWarning <> 0) Then
                MessageBox.Show("Startup warning. Message is: " & warningMessage)
            End If

            ' The completion handler is attached only when at least one system GUID exists. With
            ' zero systems, SystemMeasurementCompletedHandler is never wired and the Monitor tab
            ' that would start system measures is gone.
            If 0 = mFIRemote.MeasSystemGuids.Count Then
                ' This is a single measure channel FIRemote.exe version. Hide the monitor tab
                TabControlCommandCategories.TabPages.Remove(TabPageMonitor)
            Else
                ' add handler for system measure completion
                AddHandler mFIRemote.SystemMeasurementCompleted, AddressOf SystemMeasurementCompletedHandler
            End If

            ' Setup measurement channel combo box with serial numbers. Need to switch to GUID
            ' when a GUID is required to call FIRemote-library functions
            UpdateChannelOrSystemComboBox()

            ' Setup optics config combo box
            SetupOpticsConfigComboBox()

            UpdateSampleMeasControlsEnable()

            ' Index 0 decides the group box title: if the first listed entry is a system, the
            ' title names both channels and systems. An empty flag collection makes this indexer
            ' throw ArgumentOutOfRangeException, which the catch below turns into a message and a
            ' closed form.
            If (mChannelOrSystemGuidIsForASystem(0)) Then
                GroupBoxActiveRemoteMeasChannel.Text = "Active Measurement Channel Or System"
            End If

            ' set sample ID and operator ID
            TextBoxSampleID.Text = mFIRemote.SampleID
            ' Both ID boxes start with the values FIRemote currently holds, so the Set buttons
            ' send back edits of those values.
            TextBoxOperatorID.Text = mFIRemote.OperatorID
            ' With interface type 1 the two Set buttons are left untouched here. With any other
            ' type they are enabled.
            If (Global.FIRemoteTestCS.Properties.Settings.Default.StartupFIRemoteGUIInterfaceType <> 1) Then ' Do not allow SampleID and OperatorID to be changed by this program if interface type is FRemote (ie not connecting specifically to classic FIRemoteGUI)
                ButtonSetSampleID.Enabled = True
                ButtonSetOperatorID.Enabled = True
            End If

            UpdateCustomRecipePath()
            UpdateCustomMaterialPath()

            ' Called last, so it runs only after every earlier step succeeded. An exception before
            ' this point jumps to the catch, and SubscribeToEvents never runs for a form that
            ' failed to load.
            SubscribeToEvents()
        Catch ex As Exception
            ' Load shows only ex.Message, where most handlers show ex.ToString. Me.Close then
            ' raises FormFIRemote_FormClosing, which disposes mFIRemote if it was created.
            MessageBox.Show("Exception caught! " & ex.Message)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Acquires one spectrum and reports its middle data point. With several channels the GUID
    ''' overload returns a single spectrum. Otherwise the overload without a GUID may also return a
    ''' second spectrum in wavelenT and measT, and isReflectance tells whether the first spectrum is
    ''' reflectance. Acquisition errors are turned into advice messages according to their
    ''' ExceptionType.
    ''' </summary>
    Private Sub ButtonAcquire_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim wavelen As Single()
        Dim meas As Single()
        Dim wavelenT As Single()
        Dim measT As Single()
        Dim specValueIndex As Integer
        Dim isReflectance As Boolean = False
        Dim resultMessage As String = Nothing
        Dim measTypeString As String = Nothing
        Dim measTypeStringT As String = "" ' empty as default so that the later function calls will work
        Dim hasSpectrumT As Boolean
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Each array gets one element before the call, so none is Nothing when passed in.
            ReDim wavelen(0)
            ReDim meas(0)
            If mHasMultipleMeasurementChannels Then
                mFIRemote.AcquireSpectrum(mSelectedMeasChannelOrSystemGuid, isReflectance, wavelen, meas)
            Else
                mFIRemote.AcquireSpectrum(wavelen, meas, wavelenT, measT, isReflectance)
            End If
            ' In the multi-channel branch measT is never assigned and stays Nothing. hasSpectrumT
            ' is then False, and only one spectrum is reported.
            hasSpectrumT = (measT IsNot Nothing)
            ' The second spectrum gets the Transmittance label only when the first is Reflectance.
            ' If isReflectance is False, measTypeStringT keeps its empty default even when measT
            ' is present.
            If (isReflectance) Then
                measTypeString = "Reflectance"
                If (hasSpectrumT) Then
                    measTypeStringT = "Transmittance"
                End If
            Else
                measTypeString = "Transmittance"
            End If
            ' Middle index: the upper bound is halved with floating-point division, then
            ' truncated. For 1024 points the bound is 1023, 1023/2 = 511.5, and Truncate gives
            ' 511, whereas CInt alone would round to 512. A one-point array gives index 0.
            specValueIndex = CInt(Math.Truncate(wavelen.GetUpperBound(0) / 2))
            ' Fractions are shown as percentages with two decimals; a value of 0.4567 prints as
            ' 45.67%.
            resultMessage = measTypeString & " spectrum successfully acquired. Center data point is " & _
                "Wavelength=" & wavelen(specValueIndex).ToString & " nm, " & measTypeString & "=" & _
                (meas(specValueIndex) * 100).ToString("0.00") & "%"

            If (hasSpectrumT) Then
                specValueIndex = CInt(Math.Truncate(wavelenT.GetUpperBound(0) / 2))
                resultMessage = resultMessage & System.Environment.NewLine & _
                    measTypeStringT & " spectrum successfully acquired. Center data point is " & _
                    "Wavelength=" & wavelenT(specValueIndex).ToString & " nm, " & measTypeStringT & "=" & _
                    (measT(specValueIndex) * 100).ToString("0.00") & "%"
            End If

            MessageBox.Show(resultMessage)
        Catch ex As Filmetrics.FIRemote.AcquisitionException
            ' Spectrum acquisition exception
            If ex.Type = FIRemote.AcquisitionException.ExceptionType.SpectrometerSaturation Then
                ' Only the three ExceptionType values tested here produce a message. Any other
                ' type ends the handler with just the cursor reset in Finally.
                MessageBox.Show("Spectrometer saturation. Repeat baseline or reduce integration time if acquisition settings measurement timing is set to manual.")
            ElseIf ex.Type = FIRemote.AcquisitionException.ExceptionType.InvalidAcquisitionSettings Then
                MessageBox.Show("Invalid acquisition settings. Verify that a valid baseline has been established.")
            ElseIf ex.Type = FIRemote.AcquisitionException.ExceptionType.SpectrumAcquisitionError Then
                If String.IsNullOrEmpty(ex.Message) Then
                    MessageBox.Show("Spectrum acquisition error.")
                Else
                    MessageBox.Show("Error attempting to acquire spectrum. Exception message is: " & System.Environment.NewLine & ex.Message)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Exception caught! " & ex.ToString)
        Finally
            ' Runs on success and after every caught exception, so the wait cursor set at the
            ' start is always cleared.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Acquires the sample spectrum for the baseline, for the selected channel or system or through
    ''' the overload without a GUID. Only AcquisitionException gets a tailored message, and the
    ''' cursor is restored in Finally.
    ''' </summary>
    Private Sub ButtonAcquireSample_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.Cursor = Cursors.WaitCursor
            If mHasMultipleMeasurementChannels Then
                mFIRemote.BaselineAcquireSpectrumFromSample(mSelectedMeasChannelOrSystemGuid)
            Else
                mFIRemote.BaselineAcquireSpectrumFromSample()
            End If
        Catch ex As Filmetrics.FIRemote.AcquisitionException
            ' Spectrum acquisition exception
            If String.IsNullOrEmpty(ex.Message) Then
                MessageBox.Show("Spectrum acquisition error.")
            Else
                MessageBox.Show("Error attempting to acquire spectrum. Exception message is: " & System.Environment.NewLine & ex.Message)
            End If
        Catch ex As Exception
            MessageBox.Show("Unknown Exception caught! " & ex.ToString)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Sets the reference material from TextBoxRefMat first, so every branch below acquires the
    ''' reference against that material. With RadioButtonSkipSampleMeas checked, the sample reading
    ''' is replaced either by the previous one or by a typed percentage. Otherwise the reference is
    ''' acquired with a sample measurement.
    ''' </summary>
    Private Sub ButtonAcquireReference_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.Cursor = Cursors.WaitCursor
            mFIRemote.BaselineSetRefMat(TextBoxRefMat.Text)
            ' If skip is checked but neither sub-option is checked, only the reference material is
            ' set and no reference is acquired.
            If RadioButtonSkipSampleMeas.Checked Then
                ' skip sample measurement
                If RadioButtonUseOldSampleSpec.Checked Then
                    ' use previous sample reading to compute reference spectrum
                    If mHasMultipleMeasurementChannels Then
                        mFIRemote.BaselineAcquireReferenceUsingOldSampleReflectance(mSelectedMeasChannelOrSystemGuid)
                    Else
                        mFIRemote.BaselineAcquireReferenceUsingOldSampleReflectance()
                    End If
                ElseIf RadioButtonSpecifySampleReflectance.Checked Then
                    ' use user-specified sample reflectance to compute reference spectrum
                    If mHasMultipleMeasurementChannels Then
                        ' The typed value is a percentage, so entering 45 passes 0.45; the same
                        ' conversion is used in the single-channel branch. Text that is not a
                        ' number makes Convert.ToSingle throw FormatException, which falls through
                        ' to the general Exception catch.
                        mFIRemote.BaselineAcquireReference(mSelectedMeasChannelOrSystemGuid, _
                        System.Convert.ToSingle(TextBoxUserSpecifiedSampleReflectance.Text) / 100.0!)
                    Else
                        mFIRemote.BaselineAcquireReference(System.Convert.ToSingle(TextBoxUserSpecifiedSampleReflectance.Text) / 100.0!)
                    End If
                End If
            Else
                ' measure sample
                If mHasMultipleMeasurementChannels Then
                    mFIRemote.BaselineAcquireReference(mSelectedMeasChannelOrSystemGuid)
                Else
                    mFIRemote.BaselineAcquireReference()
                End If
            End If
        Catch ex As Filmetrics.FIRemote.AcquisitionException
            ' Spectrum acquisition exception
            If String.IsNullOrEmpty(ex.Message) Then
                MessageBox.Show("Spectrum acquisition error.")
            Else
                MessageBox.Show("Error attempting to acquire spectrum. Exception message is: " & System.Environment.NewLine & ex.Message)
            End If
        Catch ex As FIRemote.ArgumentException
            ' FIRemote.ArgumentException is the library's own type and is caught before the
            ' general Exception. Its ParamName names the rejected argument, which is shown along
            ' with a hint about transmittance-only mode.
            MessageBox.Show("Bad argument. Exception caught. Message is: " & System.Environment.NewLine & ex.Message & System.Environment.NewLine & "Offending argument is: " & ex.ParamName & _
            System.Environment.NewLine & System.Environment.NewLine & "Note: if acquisition mode is transmittance only, then the reference material should usually be set to 1 in order to avoid this error.")
        Catch ex As Exception
            MessageBox.Show("Exception caught! " & ex.ToString)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Always uses the overload without a GUID, so it never passes mSelectedMeasChannelOrSystemGuid
    ''' even when there are several channels. As in ButtonAcquireReference_Click, the reference
    ''' material is set before acquiring.
    ''' </summary>
    Private Sub ButtonAquireReferenceT_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.Cursor = Cursors.WaitCursor
            mFIRemote.BaselineSetRefMat(TextBoxRefMat.Text)
            mFIRemote.BaselineAcquireReferenceT()
        Catch ex As FIRemote.ArgumentException
            MessageBox.Show("Bad argument. Exception caught. Message is: " & System.Environment.NewLine & ex.Message & System.Environment.NewLine & "Offending argument is: " & ex.ParamName & _
                System.Environment.NewLine & System.Environment.NewLine & "Note: if acquisition mode is transmittance only, then the reference material should usually be set to 1 in order to avoid this error.")
        Catch ex As FIRemote.IncompatibleHardwareException
            ' IncompatibleHardwareException is reported with a note that this button applies to
            ' one particular hardware setup only.
            MessageBox.Show("Exception caught. Message is: " & System.Environment.NewLine & ex.Message & System.Environment.NewLine & System.Environment.NewLine & "Acquire Reference T should only be clicked when system is F10-VC.")
        Catch ex As Exception
            MessageBox.Show("Exception caught! " & ex.ToString)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Acquires the background after the reference, for the selected channel or system or through
    ''' the overload without a GUID. InvalidBackgroundException signals a background nearly
    ''' identical to the reference, and it gets its own message with a titled box.
    ''' </summary>
    Private Sub ButtonAcquireBackground_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.Cursor = Cursors.WaitCursor
            If mHasMultipleMeasurementChannels Then
                mFIRemote.BaselineAcquireBackgroundAfterRef(mSelectedMeasChannelOrSystemGuid)
            Else
                mFIRemote.BaselineAcquireBackgroundAfterRef()
            End If
        Catch ex As Filmetrics.FIRemote.AcquisitionException
            ' Spectrum acquisition exception
            If String.IsNullOrEmpty(ex.Message) Then
                MessageBox.Show("Spectrum acquisition error.")
            Else
                MessageBox.Show("Error attempting to acquire spectrum. Exception message is: " & System.Environment.NewLine & ex.Message)
            End If
        Catch ex As FIRemote.InvalidBackgroundException
            MessageBox.Show("Background spectrum and reference spectrum are almost exactly the same. Please make sure that the reference sample has been removed from the stage and repeat acquisition of the Background spectrum. If this error happens again, you must cancel and start the baseline procedure over from the beginning.", "Error")
        Catch ex As Exception
            MessageBox.Show("Exception caught! " & ex.ToString)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Commits the baseline for the selected channel or system, or through the overload without a
    ''' GUID. No wait cursor is set here, and a TimeOutException shows only its message.
    ''' </summary>
    Private Sub ButtonBaselineCommit_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If mHasMultipleMeasurementChannels Then
                mFIRemote.BaselineCommit(mSelectedMeasChannelOrSystemGuid)
            Else
                mFIRemote.BaselineCommit()
            End If
        Catch ex As Filmetrics.FIRemote.TimeOutException
            MessageBox.Show("Error: " & ex.Message)
        Catch ex As Exception
            MessageBox.Show("Exception caught! " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Calls AuthenticateRefBac for the selected channel or system, or through the overload without
    ''' a GUID. An IllegalCommandException shows only its message, while any other exception shows
    ''' its full text.
    ''' </summary>
    Private Sub ButtonRecover_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If mHasMultipleMeasurementChannels Then
                mFIRemote.AuthenticateRefBac(mSelectedMeasChannelOrSystemGuid)
            Else
                mFIRemote.AuthenticateRefBac()
            End If
        Catch ex As Filmetrics.FIRemote.IllegalCommandException
            MessageBox.Show("Error: " & ex.Message)
        Catch ex As Exception
            MessageBox.Show("Exception caught! " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the status object once and shows its five fields, one per line. It starts as Nothing
    ''' only so that it is defined on every path; both branches replace it before it is read.
    ''' </summary>
    Private Sub ButtonGetBaselineHardwareAdjustStatus_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim baselineHardwareAdjustStatus As Filmetrics.FIRemote.BaselineHardwareAdjustStatus = Nothing

            If mHasMultipleMeasurementChannels Then
                baselineHardwareAdjustStatus = mFIRemote.GetBaselineHardwareAdjustStatus(mSelectedMeasChannelOrSystemGuid)
            Else
                baselineHardwareAdjustStatus = mFIRemote.GetBaselineHardwareAdjustStatus()
            End If

            MessageBox.Show("Baseline Hardware Adj Status:" & Environment.NewLine & "NeedsPeriodicAdjustment=" & baselineHardwareAdjustStatus.NeedsPeriodicAdjustment.ToString & Environment.NewLine & _
                            "AdjustmentRequiredNow=" & baselineHardwareAdjustStatus.AdjustmentRequiredNow.ToString & Environment.NewLine & _
                            "AdjustmentRecommendedNow=" & baselineHardwareAdjustStatus.AdjustmentRecommendedNow.ToString & Environment.NewLine & _
                            "TimeToNextRecommendedAdjustmentHours=" & baselineHardwareAdjustStatus.TimeToNextRecommendedAdjustmentHours.ToString & Environment.NewLine & _
                            "AdjustmentPeriodHours=" & baselineHardwareAdjustStatus.AdjustmentPeriodHours.ToString)
        Catch ex As Exception
            MessageBox.Show("Exception caught! " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Writes the check state straight to the FIRemote property; this call passes no channel GUID.
    ''' CheckedChanged also fires when code sets Checked, so any programmatic change writes the
    ''' property too.
    ''' </summary>
    Private Sub CheckBoxBaselineHardwareAdjustInhibit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            mFIRemote.BaselineHardwareAdjustInhibit = CheckBoxBaselineHardwareAdjustInhibit.Checked
        Catch ex As Exception
            MessageBox.Show("Exception caught! " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the inhibit box: every change of Checked, by the user or by code, is written
    ''' to BaselineHardwareAdjustRequested without a channel GUID.
    ''' </summary>
    Private Sub CheckBoxBaselineHardwareAdjustRequested_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            mFIRemote.BaselineHardwareAdjustRequested = CheckBoxBaselineHardwareAdjustRequested.Checked
        Catch ex As Exception
            MessageBox.Show("Exception caught! " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Parses the layer number first and calls SetMaterial only when parsing succeeds. For example,
    ''' "2" sets layer 2, while "two" or an empty box shows a message and calls nothing. The
    ''' material name is passed exactly as typed, and no range check is made here; a
    ''' FIRemote.ArgumentException from SetMaterial is shown with its ParamName.
    ''' </summary>
    Private Sub ButtonSetMaterial_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim layerID As Integer = 0
        Try
            If Int32.TryParse(TextBoxLayerID.Text, layerID) Then
                If mHasMultipleMeasurementChannels Then
                    mFIRemote.SetMaterial(mSelectedMeasChannelOrSystemGuid, layerID, TextBoxMaterial.Text)
                Else
                    mFIRemote.SetMaterial(layerID, TextBoxMaterial.Text)
                End If
            Else
                MessageBox.Show("Invalid layerID - Not a number")
            End If
        Catch ex As Filmetrics.FIRemote.ArgumentException
            MessageBox.Show("Invalid function argument. FIRemoteFunction parameter " & ex.ParamName & " has the following error: " & ex.Message)
        Catch ex As Exception
            MessageBox.Show("Exception caught in ButtonSetMaterial_Click " & ex.ToString)
        End Try
    End Sub


End Class
