Partial Class FormFIRemote
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ButtonAcquire = New System.Windows.Forms.Button
        Me.GroupBoxExistingBaseline = New System.Windows.Forms.GroupBox
        Me.ButtonRecover = New System.Windows.Forms.Button
        Me.GroupBoxNewBaseline = New System.Windows.Forms.GroupBox
        Me.RadioButtonSkipSampleMeas = New System.Windows.Forms.RadioButton
        Me.RadioButtonMeasureSample = New System.Windows.Forms.RadioButton
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel
        Me.GroupBoxMeasureSample = New System.Windows.Forms.GroupBox
        Me.ButtonAcquireSample = New System.Windows.Forms.Button
        Me.ButtonBaselineCommit = New System.Windows.Forms.Button
        Me.ButtonAquireReferenceT = New System.Windows.Forms.Button
        Me.ButtonAcquireBackground = New System.Windows.Forms.Button
        Me.GroupBoxSkipSampleMeas = New System.Windows.Forms.GroupBox
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel
        Me.TableLayoutPanel7 = New System.Windows.Forms.TableLayoutPanel
        Me.Label1 = New System.Windows.Forms.Label
        Me.RadioButtonSpecifySampleReflectance = New System.Windows.Forms.RadioButton
        Me.TextBoxUserSpecifiedSampleReflectance = New System.Windows.Forms.TextBox
        Me.RadioButtonUseOldSampleSpec = New System.Windows.Forms.RadioButton
        Me.ButtonAcquireReference = New System.Windows.Forms.Button
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel
        Me.LabelRefMat = New System.Windows.Forms.Label
        Me.TextBoxRefMat = New System.Windows.Forms.TextBox
        Me.GroupBoxAcquisition = New System.Windows.Forms.GroupBox
        Me.GroupBoxMeasurement = New System.Windows.Forms.GroupBox
        Me.ButtonAnalyze = New System.Windows.Forms.Button
        Me.LabelResults = New System.Windows.Forms.Label
        Me.RichTextBoxResults = New System.Windows.Forms.RichTextBox
        Me.ButtonMeasure = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextBoxLayerID = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TextBoxThickness = New System.Windows.Forms.TextBox
        Me.ButtonSetThickness = New System.Windows.Forms.Button
        Me.GroupBoxLayerParams = New System.Windows.Forms.GroupBox
        Me.ButtonSetN = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.TextBoxRefractiveIndex = New System.Windows.Forms.TextBox
        Me.ButtonSetMaterial = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.TextBoxMaterial = New System.Windows.Forms.TextBox
        Me.ButtonSetRoughness = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.TextBoxRoughness = New System.Windows.Forms.TextBox
        Me.TabControlCommandCategories = New System.Windows.Forms.TabControl
        Me.TabPageRecipe = New System.Windows.Forms.TabPage
        Me.TabControlRecipe = New System.Windows.Forms.TabControl
        Me.TabPageAnalyze = New System.Windows.Forms.TabPage
        Me.GroupBoxAnalysisOptions = New System.Windows.Forms.GroupBox
        Me.ButtonSetAnalysisWavelengthRange = New System.Windows.Forms.Button
        Me.Label11 = New System.Windows.Forms.Label
        Me.TextBoxEndWavelength = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.TextBoxStartWavelength = New System.Windows.Forms.TextBox
        Me.TabPageAcq = New System.Windows.Forms.TabPage
        Me.GroupBoxStandardBackground = New System.Windows.Forms.GroupBox
        Me.CheckBoxSubtractBackground = New System.Windows.Forms.CheckBox
        Me.CheckBoxUseStandard = New System.Windows.Forms.CheckBox
        Me.ButtonApplyStandardBackground = New System.Windows.Forms.Button
        Me.GroupBoxSpectrometerType = New System.Windows.Forms.GroupBox
        Me.ButtonSpecTypeRefresh = New System.Windows.Forms.Button
        Me.RadioButtonAcqSettingExtRangeWavelen = New System.Windows.Forms.RadioButton
        Me.RadioButtonAcqSettingAnyWavelen = New System.Windows.Forms.RadioButton
        Me.RadioButtonAcqSettingLongWavelen = New System.Windows.Forms.RadioButton
        Me.RadioButtonAcqSettingShortWavelen = New System.Windows.Forms.RadioButton
        Me.GroupBoxMeasTiming = New System.Windows.Forms.GroupBox
        Me.ButtonMeasTimingRefresh = New System.Windows.Forms.Button
        Me.ButtonSetMaxSamplingTime = New System.Windows.Forms.Button
        Me.TextBoxMaxSamplingTime = New System.Windows.Forms.TextBox
        Me.ButtonSetManualIntTiming = New System.Windows.Forms.Button
        Me.TextBoxNumIntegrationCycles = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.TextBoxIntegrationTime = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.RadioButtonAcqTimingRecommended = New System.Windows.Forms.RadioButton
        Me.ComboBoxAcqManualTimingSpecIndex = New System.Windows.Forms.ComboBox
        Me.RadioButtonAcqTimingMaximum = New System.Windows.Forms.RadioButton
        Me.RadioButtonAcqTimingManual = New System.Windows.Forms.RadioButton
        Me.GroupBoxOpticsConfig = New System.Windows.Forms.GroupBox
        Me.ComboBoxOpticsConfig = New System.Windows.Forms.ComboBox
        Me.ButtonSetOpticsConfig = New System.Windows.Forms.Button
        Me.ButtonRecipeSetModeToThickness = New System.Windows.Forms.Button
        Me.ButtonRecipeSetModeToSpectrumAnalysis = New System.Windows.Forms.Button
        Me.ButtonShowRecipeInfo = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.RadioButtonRecipeTypeThickness = New System.Windows.Forms.RadioButton
        Me.RadioButtonRecipeTypeSpectrumAnalysis = New System.Windows.Forms.RadioButton
        Me.RadioButtonRecipeTypeNoChange = New System.Windows.Forms.RadioButton
        Me.LabelRecipe = New System.Windows.Forms.Label
        Me.TextBoxRecipeName = New System.Windows.Forms.TextBox
        Me.ButtonSetRecipe = New System.Windows.Forms.Button
        Me.TabPageBaseline = New System.Windows.Forms.TabPage
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel
        Me.GroupBoxBaselineHardwareAdjustments = New System.Windows.Forms.GroupBox
        Me.CheckBoxBaselineHardwareAdjustRequested = New System.Windows.Forms.CheckBox
        Me.CheckBoxBaselineHardwareAdjustInhibit = New System.Windows.Forms.CheckBox
        Me.ButtonGetBaselineHardwareAdjustStatus = New System.Windows.Forms.Button
        Me.ButtonShowBaselineDialog = New System.Windows.Forms.Button
        Me.TabPageAcquireAnalyze = New System.Windows.Forms.TabPage
        Me.GroupBoxSettings = New System.Windows.Forms.GroupBox
        Me.ButtonSetOperatorID = New System.Windows.Forms.Button
        Me.ButtonSetSampleID = New System.Windows.Forms.Button
        Me.TextBoxOperatorID = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.TextBoxSampleID = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.GroupBoxOpenSave = New System.Windows.Forms.GroupBox
        Me.ButtonSaveSpectrum = New System.Windows.Forms.Button
        Me.ButtonOpenSpectrum = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.ButtonAcquireAndMeasure = New System.Windows.Forms.Button
        Me.ButtonAcquireOnly = New System.Windows.Forms.Button
        Me.TabPageMonitor = New System.Windows.Forms.TabPage
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.LabelMonitorElapsedTime = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.TextBoxMonitorResults = New System.Windows.Forms.TextBox
        Me.GroupBoxMonitorActions = New System.Windows.Forms.GroupBox
        Me.ButtonMonitorSetAutoSave = New System.Windows.Forms.Button
        Me.TextBoxMonitorAutoSaveBase = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.CheckBoxMonitorAutoSave = New System.Windows.Forms.CheckBox
        Me.ButtonStop = New System.Windows.Forms.Button
        Me.ButtonStartMonitoring = New System.Windows.Forms.Button
        Me.TabPageAdvanced = New System.Windows.Forms.TabPage
        Me.GroupBoxPaths = New System.Windows.Forms.GroupBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.ButtonGetMaterialPath = New System.Windows.Forms.Button
        Me.ButtonSetMaterialPath = New System.Windows.Forms.Button
        Me.TextBoxMaterialPath = New System.Windows.Forms.TextBox
        Me.ButtonGetRecipePath = New System.Windows.Forms.Button
        Me.ButtonSetRecipePath = New System.Windows.Forms.Button
        Me.TextBoxRecipePath = New System.Windows.Forms.TextBox
        Me.GroupBoxDiagnostics = New System.Windows.Forms.GroupBox
        Me.ButtonShowDiagnostics = New System.Windows.Forms.Button
        Me.GroupBoxGeneralPurposeIO = New System.Windows.Forms.GroupBox
        Me.LabelGenIOResult = New System.Windows.Forms.Label
        Me.ButtonReadGenIO = New System.Windows.Forms.Button
        Me.ButtonSetGenIO = New System.Windows.Forms.Button
        Me.TextBoxGenIONewVal = New System.Windows.Forms.TextBox
        Me.GroupBoxHistory = New System.Windows.Forms.GroupBox
        Me.ButtonClearHistory = New System.Windows.Forms.Button
        Me.GroupBoxFIRemoteGuiSettings = New System.Windows.Forms.GroupBox
        Me.CheckBoxFIRemoteShowUserInterface = New System.Windows.Forms.CheckBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.ComboBoxFIRemoteUIStartupState = New System.Windows.Forms.ComboBox
        Me.CheckBoxStartupNoFIRemoteGUI = New System.Windows.Forms.CheckBox
        Me.CheckBoxFIRemoteGUIVisibleAtStartup = New System.Windows.Forms.CheckBox
        Me.GroupBoxAdvanced = New System.Windows.Forms.GroupBox
        Me.ButtonSaveSpectrumToBuffer = New System.Windows.Forms.Button
        Me.ButtonRetrieveSpecFromBuffer = New System.Windows.Forms.Button
        Me.ComboBoxRetrieveSpecID = New System.Windows.Forms.ComboBox
        Me.LabelIDNum = New System.Windows.Forms.Label
        Me.ComboMeasChannel = New System.Windows.Forms.ComboBox
        Me.LabelSerialNumber = New System.Windows.Forms.Label
        Me.GroupBoxActiveRemoteMeasChannel = New System.Windows.Forms.GroupBox
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.ListBoxChannelSerialNumbers = New System.Windows.Forms.ListBox
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBoxExistingBaseline.SuspendLayout()
        Me.GroupBoxNewBaseline.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.GroupBoxMeasureSample.SuspendLayout()
        Me.GroupBoxSkipSampleMeas.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        Me.TableLayoutPanel7.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.GroupBoxAcquisition.SuspendLayout()
        Me.GroupBoxMeasurement.SuspendLayout()
        Me.GroupBoxLayerParams.SuspendLayout()
        Me.TabControlCommandCategories.SuspendLayout()
        Me.TabPageRecipe.SuspendLayout()
        Me.TabControlRecipe.SuspendLayout()
        Me.TabPageAnalyze.SuspendLayout()
        Me.GroupBoxAnalysisOptions.SuspendLayout()
        Me.TabPageAcq.SuspendLayout()
        Me.GroupBoxStandardBackground.SuspendLayout()
        Me.GroupBoxSpectrometerType.SuspendLayout()
        Me.GroupBoxMeasTiming.SuspendLayout()
        Me.GroupBoxOpticsConfig.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TabPageBaseline.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.GroupBoxBaselineHardwareAdjustments.SuspendLayout()
        Me.TabPageAcquireAnalyze.SuspendLayout()
        Me.GroupBoxSettings.SuspendLayout()
        Me.GroupBoxOpenSave.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPageMonitor.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBoxMonitorActions.SuspendLayout()
        Me.TabPageAdvanced.SuspendLayout()
        Me.GroupBoxPaths.SuspendLayout()
        Me.GroupBoxDiagnostics.SuspendLayout()
        Me.GroupBoxGeneralPurposeIO.SuspendLayout()
        Me.GroupBoxHistory.SuspendLayout()
        Me.GroupBoxFIRemoteGuiSettings.SuspendLayout()
        Me.GroupBoxAdvanced.SuspendLayout()
        Me.GroupBoxActiveRemoteMeasChannel.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonAcquire
        '
        Me.ButtonAcquire.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonAcquire.Location = New System.Drawing.Point(62, 19)
        Me.ButtonAcquire.Name = "ButtonAcquire"
        Me.ButtonAcquire.Size = New System.Drawing.Size(149, 30)
        Me.ButtonAcquire.TabIndex = 0
        Me.ButtonAcquire.Text = "Acquire Spectrum"
        Me.ButtonAcquire.UseVisualStyleBackColor = True
        '
        'GroupBoxExistingBaseline
        '
        Me.GroupBoxExistingBaseline.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.GroupBoxExistingBaseline.Controls.Add(Me.ButtonRecover)
        Me.GroupBoxExistingBaseline.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxExistingBaseline.Location = New System.Drawing.Point(12, 357)
        Me.GroupBoxExistingBaseline.Name = "GroupBoxExistingBaseline"
        Me.GroupBoxExistingBaseline.Size = New System.Drawing.Size(272, 58)
        Me.GroupBoxExistingBaseline.TabIndex = 1
        Me.GroupBoxExistingBaseline.TabStop = False
        Me.GroupBoxExistingBaseline.Text = "Existing Baseline"
        '
        'ButtonRecover
        '
        Me.ButtonRecover.Location = New System.Drawing.Point(58, 18)
        Me.ButtonRecover.Name = "ButtonRecover"
        Me.ButtonRecover.Size = New System.Drawing.Size(159, 31)
        Me.ButtonRecover.TabIndex = 4
        Me.ButtonRecover.Text = "Recover Old Baseline"
        Me.ButtonRecover.UseVisualStyleBackColor = True
        '
        'GroupBoxNewBaseline
        '
        Me.GroupBoxNewBaseline.AutoSize = True
        Me.GroupBoxNewBaseline.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBoxNewBaseline.Controls.Add(Me.RadioButtonSkipSampleMeas)
        Me.GroupBoxNewBaseline.Controls.Add(Me.RadioButtonMeasureSample)
        Me.GroupBoxNewBaseline.Controls.Add(Me.TableLayoutPanel3)
        Me.GroupBoxNewBaseline.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBoxNewBaseline.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxNewBaseline.Location = New System.Drawing.Point(3, 3)
        Me.GroupBoxNewBaseline.Name = "GroupBoxNewBaseline"
        Me.GroupBoxNewBaseline.Padding = New System.Windows.Forms.Padding(3, 3, 3, 6)
        Me.GroupBoxNewBaseline.Size = New System.Drawing.Size(290, 348)
        Me.GroupBoxNewBaseline.TabIndex = 0
        Me.GroupBoxNewBaseline.TabStop = False
        Me.GroupBoxNewBaseline.Text = "New Baseline"
        '
        'RadioButtonSkipSampleMeas
        '
        Me.RadioButtonSkipSampleMeas.AutoSize = True
        Me.RadioButtonSkipSampleMeas.Location = New System.Drawing.Point(20, 85)
        Me.RadioButtonSkipSampleMeas.Name = "RadioButtonSkipSampleMeas"
        Me.RadioButtonSkipSampleMeas.Size = New System.Drawing.Size(151, 17)
        Me.RadioButtonSkipSampleMeas.TabIndex = 8
        Me.RadioButtonSkipSampleMeas.Text = "Skip Sample Measurement"
        Me.RadioButtonSkipSampleMeas.UseVisualStyleBackColor = True
        '
        'RadioButtonMeasureSample
        '
        Me.RadioButtonMeasureSample.AutoSize = True
        Me.RadioButtonMeasureSample.Checked = True
        Me.RadioButtonMeasureSample.Location = New System.Drawing.Point(20, 18)
        Me.RadioButtonMeasureSample.Name = "RadioButtonMeasureSample"
        Me.RadioButtonMeasureSample.Size = New System.Drawing.Size(104, 17)
        Me.RadioButtonMeasureSample.TabIndex = 6
        Me.RadioButtonMeasureSample.TabStop = True
        Me.RadioButtonMeasureSample.Text = "Measure Sample"
        Me.RadioButtonMeasureSample.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.AutoSize = True
        Me.TableLayoutPanel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel3.ColumnCount = 1
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel3.Controls.Add(Me.GroupBoxMeasureSample, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.ButtonBaselineCommit, 0, 6)
        Me.TableLayoutPanel3.Controls.Add(Me.ButtonAquireReferenceT, 0, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.ButtonAcquireBackground, 0, 5)
        Me.TableLayoutPanel3.Controls.Add(Me.GroupBoxSkipSampleMeas, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.ButtonAcquireReference, 0, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.TableLayoutPanel4, 0, 2)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 16)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 7
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(284, 326)
        Me.TableLayoutPanel3.TabIndex = 10
        '
        'GroupBoxMeasureSample
        '
        Me.GroupBoxMeasureSample.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.GroupBoxMeasureSample.Controls.Add(Me.ButtonAcquireSample)
        Me.GroupBoxMeasureSample.Location = New System.Drawing.Point(15, 3)
        Me.GroupBoxMeasureSample.Name = "GroupBoxMeasureSample"
        Me.GroupBoxMeasureSample.Size = New System.Drawing.Size(253, 61)
        Me.GroupBoxMeasureSample.TabIndex = 5
        Me.GroupBoxMeasureSample.TabStop = False
        '
        'ButtonAcquireSample
        '
        Me.ButtonAcquireSample.Location = New System.Drawing.Point(50, 19)
        Me.ButtonAcquireSample.Name = "ButtonAcquireSample"
        Me.ButtonAcquireSample.Size = New System.Drawing.Size(159, 31)
        Me.ButtonAcquireSample.TabIndex = 0
        Me.ButtonAcquireSample.Text = "Acquire R/T From Sample"
        Me.ButtonAcquireSample.UseVisualStyleBackColor = True
        '
        'ButtonBaselineCommit
        '
        Me.ButtonBaselineCommit.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ButtonBaselineCommit.Location = New System.Drawing.Point(62, 292)
        Me.ButtonBaselineCommit.Name = "ButtonBaselineCommit"
        Me.ButtonBaselineCommit.Size = New System.Drawing.Size(159, 31)
        Me.ButtonBaselineCommit.TabIndex = 3
        Me.ButtonBaselineCommit.Text = "Commit New Baseline"
        Me.ToolTip1.SetToolTip(Me.ButtonBaselineCommit, "Finalize baseline process and commit spectra as new Reference and Background")
        Me.ButtonBaselineCommit.UseVisualStyleBackColor = True
        '
        'ButtonAquireReferenceT
        '
        Me.ButtonAquireReferenceT.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ButtonAquireReferenceT.Location = New System.Drawing.Point(62, 218)
        Me.ButtonAquireReferenceT.Name = "ButtonAquireReferenceT"
        Me.ButtonAquireReferenceT.Size = New System.Drawing.Size(159, 31)
        Me.ButtonAquireReferenceT.TabIndex = 9
        Me.ButtonAquireReferenceT.Text = "Acquire Reference T"
        Me.ToolTip1.SetToolTip(Me.ButtonAquireReferenceT, "Click with no sample in place")
        Me.ButtonAquireReferenceT.UseVisualStyleBackColor = True
        '
        'ButtonAcquireBackground
        '
        Me.ButtonAcquireBackground.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ButtonAcquireBackground.Location = New System.Drawing.Point(62, 255)
        Me.ButtonAcquireBackground.Name = "ButtonAcquireBackground"
        Me.ButtonAcquireBackground.Size = New System.Drawing.Size(159, 31)
        Me.ButtonAcquireBackground.TabIndex = 2
        Me.ButtonAcquireBackground.Text = "Acquire Background"
        Me.ToolTip1.SetToolTip(Me.ButtonAcquireBackground, "Click when ready to acquire background spectrum")
        Me.ButtonAcquireBackground.UseVisualStyleBackColor = True
        '
        'GroupBoxSkipSampleMeas
        '
        Me.GroupBoxSkipSampleMeas.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.GroupBoxSkipSampleMeas.Controls.Add(Me.TableLayoutPanel6)
        Me.GroupBoxSkipSampleMeas.Location = New System.Drawing.Point(15, 70)
        Me.GroupBoxSkipSampleMeas.Name = "GroupBoxSkipSampleMeas"
        Me.GroupBoxSkipSampleMeas.Size = New System.Drawing.Size(253, 73)
        Me.GroupBoxSkipSampleMeas.TabIndex = 7
        Me.GroupBoxSkipSampleMeas.TabStop = False
        '
        'TableLayoutPanel6
        '
        Me.TableLayoutPanel6.AutoSize = True
        Me.TableLayoutPanel6.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel6.ColumnCount = 1
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel6.Controls.Add(Me.TableLayoutPanel7, 0, 1)
        Me.TableLayoutPanel6.Controls.Add(Me.RadioButtonUseOldSampleSpec, 0, 0)
        Me.TableLayoutPanel6.Location = New System.Drawing.Point(10, 17)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        Me.TableLayoutPanel6.RowCount = 2
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel6.Size = New System.Drawing.Size(226, 49)
        Me.TableLayoutPanel6.TabIndex = 17
        '
        'TableLayoutPanel7
        '
        Me.TableLayoutPanel7.AutoSize = True
        Me.TableLayoutPanel7.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel7.ColumnCount = 3
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel7.Controls.Add(Me.Label1, 2, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.RadioButtonSpecifySampleReflectance, 0, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.TextBoxUserSpecifiedSampleReflectance, 1, 0)
        Me.TableLayoutPanel7.Location = New System.Drawing.Point(0, 26)
        Me.TableLayoutPanel7.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.TableLayoutPanel7.Name = "TableLayoutPanel7"
        Me.TableLayoutPanel7.RowCount = 1
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel7.Size = New System.Drawing.Size(223, 20)
        Me.TableLayoutPanel7.TabIndex = 18
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(205, 3)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(15, 13)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "%"
        '
        'RadioButtonSpecifySampleReflectance
        '
        Me.RadioButtonSpecifySampleReflectance.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.RadioButtonSpecifySampleReflectance.AutoSize = True
        Me.RadioButtonSpecifySampleReflectance.Location = New System.Drawing.Point(3, 0)
        Me.RadioButtonSpecifySampleReflectance.Margin = New System.Windows.Forms.Padding(3, 0, 0, 3)
        Me.RadioButtonSpecifySampleReflectance.Name = "RadioButtonSpecifySampleReflectance"
        Me.RadioButtonSpecifySampleReflectance.Size = New System.Drawing.Size(162, 17)
        Me.RadioButtonSpecifySampleReflectance.TabIndex = 10
        Me.RadioButtonSpecifySampleReflectance.TabStop = True
        Me.RadioButtonSpecifySampleReflectance.Text = "Specify Sample Reflectance:"
        Me.RadioButtonSpecifySampleReflectance.UseVisualStyleBackColor = True
        '
        'TextBoxUserSpecifiedSampleReflectance
        '
        Me.TextBoxUserSpecifiedSampleReflectance.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TextBoxUserSpecifiedSampleReflectance.Location = New System.Drawing.Point(165, 0)
        Me.TextBoxUserSpecifiedSampleReflectance.Margin = New System.Windows.Forms.Padding(0)
        Me.TextBoxUserSpecifiedSampleReflectance.Name = "TextBoxUserSpecifiedSampleReflectance"
        Me.TextBoxUserSpecifiedSampleReflectance.Size = New System.Drawing.Size(40, 20)
        Me.TextBoxUserSpecifiedSampleReflectance.TabIndex = 4
        Me.TextBoxUserSpecifiedSampleReflectance.Text = "33"
        '
        'RadioButtonUseOldSampleSpec
        '
        Me.RadioButtonUseOldSampleSpec.AutoSize = True
        Me.RadioButtonUseOldSampleSpec.Checked = True
        Me.RadioButtonUseOldSampleSpec.Location = New System.Drawing.Point(3, 3)
        Me.RadioButtonUseOldSampleSpec.Name = "RadioButtonUseOldSampleSpec"
        Me.RadioButtonUseOldSampleSpec.Size = New System.Drawing.Size(149, 17)
        Me.RadioButtonUseOldSampleSpec.TabIndex = 9
        Me.RadioButtonUseOldSampleSpec.TabStop = True
        Me.RadioButtonUseOldSampleSpec.Text = "Use Old Sample Spectrum"
        Me.RadioButtonUseOldSampleSpec.UseVisualStyleBackColor = True
        '
        'ButtonAcquireReference
        '
        Me.ButtonAcquireReference.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ButtonAcquireReference.Location = New System.Drawing.Point(62, 181)
        Me.ButtonAcquireReference.Name = "ButtonAcquireReference"
        Me.ButtonAcquireReference.Size = New System.Drawing.Size(159, 31)
        Me.ButtonAcquireReference.TabIndex = 1
        Me.ButtonAcquireReference.Text = "Acquire Reference"
        Me.ToolTip1.SetToolTip(Me.ButtonAcquireReference, "Click after placing reference sample in place")
        Me.ButtonAcquireReference.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TableLayoutPanel4.AutoSize = True
        Me.TableLayoutPanel4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel4.ColumnCount = 2
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.LabelRefMat, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.TextBoxRefMat, 1, 0)
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(39, 149)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 1
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(206, 26)
        Me.TableLayoutPanel4.TabIndex = 10
        '
        'LabelRefMat
        '
        Me.LabelRefMat.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LabelRefMat.AutoSize = True
        Me.LabelRefMat.Location = New System.Drawing.Point(3, 6)
        Me.LabelRefMat.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.LabelRefMat.Name = "LabelRefMat"
        Me.LabelRefMat.Size = New System.Drawing.Size(100, 13)
        Me.LabelRefMat.TabIndex = 4
        Me.LabelRefMat.Text = "Reference Material:"
        '
        'TextBoxRefMat
        '
        Me.TextBoxRefMat.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.TextBoxRefMat.Location = New System.Drawing.Point(106, 3)
        Me.TextBoxRefMat.Name = "TextBoxRefMat"
        Me.TextBoxRefMat.Size = New System.Drawing.Size(75, 20)
        Me.TextBoxRefMat.TabIndex = 4
        Me.TextBoxRefMat.Text = "BK7"
        '
        'GroupBoxAcquisition
        '
        Me.GroupBoxAcquisition.Controls.Add(Me.ButtonAcquire)
        Me.GroupBoxAcquisition.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxAcquisition.Location = New System.Drawing.Point(15, 3)
        Me.GroupBoxAcquisition.Name = "GroupBoxAcquisition"
        Me.GroupBoxAcquisition.Size = New System.Drawing.Size(272, 58)
        Me.GroupBoxAcquisition.TabIndex = 2
        Me.GroupBoxAcquisition.TabStop = False
        Me.GroupBoxAcquisition.Text = "Data Acquisition"
        '
        'GroupBoxMeasurement
        '
        Me.GroupBoxMeasurement.Controls.Add(Me.ButtonAnalyze)
        Me.GroupBoxMeasurement.Controls.Add(Me.LabelResults)
        Me.GroupBoxMeasurement.Controls.Add(Me.RichTextBoxResults)
        Me.GroupBoxMeasurement.Controls.Add(Me.ButtonMeasure)
        Me.GroupBoxMeasurement.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxMeasurement.Location = New System.Drawing.Point(15, 203)
        Me.GroupBoxMeasurement.Name = "GroupBoxMeasurement"
        Me.GroupBoxMeasurement.Size = New System.Drawing.Size(272, 226)
        Me.GroupBoxMeasurement.TabIndex = 3
        Me.GroupBoxMeasurement.TabStop = False
        Me.GroupBoxMeasurement.Text = "Measure/Analyze"
        '
        'ButtonAnalyze
        '
        Me.ButtonAnalyze.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonAnalyze.Location = New System.Drawing.Point(144, 19)
        Me.ButtonAnalyze.Name = "ButtonAnalyze"
        Me.ButtonAnalyze.Size = New System.Drawing.Size(96, 30)
        Me.ButtonAnalyze.TabIndex = 4
        Me.ButtonAnalyze.Text = "Analyze"
        Me.ButtonAnalyze.UseVisualStyleBackColor = True
        '
        'LabelResults
        '
        Me.LabelResults.AutoSize = True
        Me.LabelResults.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelResults.Location = New System.Drawing.Point(9, 59)
        Me.LabelResults.Name = "LabelResults"
        Me.LabelResults.Size = New System.Drawing.Size(45, 13)
        Me.LabelResults.TabIndex = 3
        Me.LabelResults.Text = "Results:"
        '
        'RichTextBoxResults
        '
        Me.RichTextBoxResults.Location = New System.Drawing.Point(10, 80)
        Me.RichTextBoxResults.Name = "RichTextBoxResults"
        Me.RichTextBoxResults.Size = New System.Drawing.Size(253, 133)
        Me.RichTextBoxResults.TabIndex = 2
        Me.RichTextBoxResults.Text = ""
        '
        'ButtonMeasure
        '
        Me.ButtonMeasure.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonMeasure.Location = New System.Drawing.Point(32, 19)
        Me.ButtonMeasure.Name = "ButtonMeasure"
        Me.ButtonMeasure.Size = New System.Drawing.Size(96, 30)
        Me.ButtonMeasure.TabIndex = 1
        Me.ButtonMeasure.Text = "Measure"
        Me.ButtonMeasure.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(92, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Layer #:"
        '
        'TextBoxLayerID
        '
        Me.TextBoxLayerID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxLayerID.Location = New System.Drawing.Point(140, 13)
        Me.TextBoxLayerID.Name = "TextBoxLayerID"
        Me.TextBoxLayerID.Size = New System.Drawing.Size(24, 20)
        Me.TextBoxLayerID.TabIndex = 4
        Me.TextBoxLayerID.Text = "1"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(48, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(82, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Thickness (nm):"
        '
        'TextBoxThickness
        '
        Me.TextBoxThickness.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxThickness.Location = New System.Drawing.Point(132, 45)
        Me.TextBoxThickness.Name = "TextBoxThickness"
        Me.TextBoxThickness.Size = New System.Drawing.Size(41, 20)
        Me.TextBoxThickness.TabIndex = 6
        Me.TextBoxThickness.Text = "500"
        '
        'ButtonSetThickness
        '
        Me.ButtonSetThickness.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonSetThickness.Location = New System.Drawing.Point(179, 44)
        Me.ButtonSetThickness.Name = "ButtonSetThickness"
        Me.ButtonSetThickness.Size = New System.Drawing.Size(44, 22)
        Me.ButtonSetThickness.TabIndex = 8
        Me.ButtonSetThickness.Text = "Set"
        Me.ButtonSetThickness.UseVisualStyleBackColor = True
        '
        'GroupBoxLayerParams
        '
        Me.GroupBoxLayerParams.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBoxLayerParams.Controls.Add(Me.ButtonSetN)
        Me.GroupBoxLayerParams.Controls.Add(Me.Label8)
        Me.GroupBoxLayerParams.Controls.Add(Me.TextBoxRefractiveIndex)
        Me.GroupBoxLayerParams.Controls.Add(Me.ButtonSetMaterial)
        Me.GroupBoxLayerParams.Controls.Add(Me.Label7)
        Me.GroupBoxLayerParams.Controls.Add(Me.TextBoxMaterial)
        Me.GroupBoxLayerParams.Controls.Add(Me.ButtonSetRoughness)
        Me.GroupBoxLayerParams.Controls.Add(Me.Label4)
        Me.GroupBoxLayerParams.Controls.Add(Me.TextBoxRoughness)
        Me.GroupBoxLayerParams.Controls.Add(Me.ButtonSetThickness)
        Me.GroupBoxLayerParams.Controls.Add(Me.Label3)
        Me.GroupBoxLayerParams.Controls.Add(Me.TextBoxLayerID)
        Me.GroupBoxLayerParams.Controls.Add(Me.Label2)
        Me.GroupBoxLayerParams.Controls.Add(Me.TextBoxThickness)
        Me.GroupBoxLayerParams.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxLayerParams.Location = New System.Drawing.Point(6, 6)
        Me.GroupBoxLayerParams.Name = "GroupBoxLayerParams"
        Me.GroupBoxLayerParams.Size = New System.Drawing.Size(272, 159)
        Me.GroupBoxLayerParams.TabIndex = 4
        Me.GroupBoxLayerParams.TabStop = False
        Me.GroupBoxLayerParams.Text = "Layer Parameters"
        '
        'ButtonSetN
        '
        Me.ButtonSetN.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonSetN.Location = New System.Drawing.Point(180, 127)
        Me.ButtonSetN.Name = "ButtonSetN"
        Me.ButtonSetN.Size = New System.Drawing.Size(44, 22)
        Me.ButtonSetN.TabIndex = 17
        Me.ButtonSetN.Text = "Set"
        Me.ButtonSetN.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(44, 131)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(88, 13)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "Refractive Index:"
        '
        'TextBoxRefractiveIndex
        '
        Me.TextBoxRefractiveIndex.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxRefractiveIndex.Location = New System.Drawing.Point(133, 128)
        Me.TextBoxRefractiveIndex.Name = "TextBoxRefractiveIndex"
        Me.TextBoxRefractiveIndex.Size = New System.Drawing.Size(41, 20)
        Me.TextBoxRefractiveIndex.TabIndex = 15
        Me.TextBoxRefractiveIndex.Text = "1.5"
        '
        'ButtonSetMaterial
        '
        Me.ButtonSetMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonSetMaterial.Location = New System.Drawing.Point(179, 99)
        Me.ButtonSetMaterial.Name = "ButtonSetMaterial"
        Me.ButtonSetMaterial.Size = New System.Drawing.Size(44, 22)
        Me.ButtonSetMaterial.TabIndex = 14
        Me.ButtonSetMaterial.Text = "Set"
        Me.ButtonSetMaterial.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(4, 103)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(47, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Material:"
        '
        'TextBoxMaterial
        '
        Me.TextBoxMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxMaterial.Location = New System.Drawing.Point(53, 100)
        Me.TextBoxMaterial.Name = "TextBoxMaterial"
        Me.TextBoxMaterial.Size = New System.Drawing.Size(120, 20)
        Me.TextBoxMaterial.TabIndex = 12
        Me.TextBoxMaterial.Text = "SiO2"
        '
        'ButtonSetRoughness
        '
        Me.ButtonSetRoughness.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonSetRoughness.Location = New System.Drawing.Point(179, 71)
        Me.ButtonSetRoughness.Name = "ButtonSetRoughness"
        Me.ButtonSetRoughness.Size = New System.Drawing.Size(44, 22)
        Me.ButtonSetRoughness.TabIndex = 11
        Me.ButtonSetRoughness.Text = "Set"
        Me.ButtonSetRoughness.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(43, 75)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(87, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Roughness (nm):"
        '
        'TextBoxRoughness
        '
        Me.TextBoxRoughness.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxRoughness.Location = New System.Drawing.Point(132, 72)
        Me.TextBoxRoughness.Name = "TextBoxRoughness"
        Me.TextBoxRoughness.Size = New System.Drawing.Size(41, 20)
        Me.TextBoxRoughness.TabIndex = 9
        Me.TextBoxRoughness.Text = "1"
        '
        'TabControlCommandCategories
        '
        Me.TabControlCommandCategories.Controls.Add(Me.TabPageRecipe)
        Me.TabControlCommandCategories.Controls.Add(Me.TabPageBaseline)
        Me.TabControlCommandCategories.Controls.Add(Me.TabPageAcquireAnalyze)
        Me.TabControlCommandCategories.Controls.Add(Me.TabPageMonitor)
        Me.TabControlCommandCategories.Controls.Add(Me.TabPageAdvanced)
        Me.TabControlCommandCategories.Location = New System.Drawing.Point(3, 104)
        Me.TabControlCommandCategories.Name = "TabControlCommandCategories"
        Me.TabControlCommandCategories.SelectedIndex = 0
        Me.TabControlCommandCategories.Size = New System.Drawing.Size(310, 615)
        Me.TabControlCommandCategories.TabIndex = 5
        '
        'TabPageRecipe
        '
        Me.TabPageRecipe.Controls.Add(Me.TabControlRecipe)
        Me.TabPageRecipe.Controls.Add(Me.ButtonRecipeSetModeToThickness)
        Me.TabPageRecipe.Controls.Add(Me.ButtonRecipeSetModeToSpectrumAnalysis)
        Me.TabPageRecipe.Controls.Add(Me.ButtonShowRecipeInfo)
        Me.TabPageRecipe.Controls.Add(Me.GroupBox3)
        Me.TabPageRecipe.Location = New System.Drawing.Point(4, 22)
        Me.TabPageRecipe.Name = "TabPageRecipe"
        Me.TabPageRecipe.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageRecipe.Size = New System.Drawing.Size(302, 589)
        Me.TabPageRecipe.TabIndex = 1
        Me.TabPageRecipe.Text = "Recipe"
        Me.TabPageRecipe.UseVisualStyleBackColor = True
        '
        'TabControlRecipe
        '
        Me.TabControlRecipe.Controls.Add(Me.TabPageAnalyze)
        Me.TabControlRecipe.Controls.Add(Me.TabPageAcq)
        Me.TabControlRecipe.Location = New System.Drawing.Point(7, 160)
        Me.TabControlRecipe.Name = "TabControlRecipe"
        Me.TabControlRecipe.SelectedIndex = 0
        Me.TabControlRecipe.Size = New System.Drawing.Size(289, 425)
        Me.TabControlRecipe.TabIndex = 23
        '
        'TabPageAnalyze
        '
        Me.TabPageAnalyze.Controls.Add(Me.GroupBoxLayerParams)
        Me.TabPageAnalyze.Controls.Add(Me.GroupBoxAnalysisOptions)
        Me.TabPageAnalyze.Location = New System.Drawing.Point(4, 22)
        Me.TabPageAnalyze.Name = "TabPageAnalyze"
        Me.TabPageAnalyze.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageAnalyze.Size = New System.Drawing.Size(281, 399)
        Me.TabPageAnalyze.TabIndex = 0
        Me.TabPageAnalyze.Text = "Analyze"
        Me.TabPageAnalyze.UseVisualStyleBackColor = True
        '
        'GroupBoxAnalysisOptions
        '
        Me.GroupBoxAnalysisOptions.Controls.Add(Me.ButtonSetAnalysisWavelengthRange)
        Me.GroupBoxAnalysisOptions.Controls.Add(Me.Label11)
        Me.GroupBoxAnalysisOptions.Controls.Add(Me.TextBoxEndWavelength)
        Me.GroupBoxAnalysisOptions.Controls.Add(Me.Label10)
        Me.GroupBoxAnalysisOptions.Controls.Add(Me.Label9)
        Me.GroupBoxAnalysisOptions.Controls.Add(Me.TextBoxStartWavelength)
        Me.GroupBoxAnalysisOptions.Location = New System.Drawing.Point(6, 171)
        Me.GroupBoxAnalysisOptions.Name = "GroupBoxAnalysisOptions"
        Me.GroupBoxAnalysisOptions.Size = New System.Drawing.Size(272, 71)
        Me.GroupBoxAnalysisOptions.TabIndex = 7
        Me.GroupBoxAnalysisOptions.TabStop = False
        Me.GroupBoxAnalysisOptions.Text = "Analysis Options"
        '
        'ButtonSetAnalysisWavelengthRange
        '
        Me.ButtonSetAnalysisWavelengthRange.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonSetAnalysisWavelengthRange.Location = New System.Drawing.Point(180, 35)
        Me.ButtonSetAnalysisWavelengthRange.Name = "ButtonSetAnalysisWavelengthRange"
        Me.ButtonSetAnalysisWavelengthRange.Size = New System.Drawing.Size(44, 22)
        Me.ButtonSetAnalysisWavelengthRange.TabIndex = 18
        Me.ButtonSetAnalysisWavelengthRange.Text = "Set"
        Me.ButtonSetAnalysisWavelengthRange.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(101, 39)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(29, 13)
        Me.Label11.TabIndex = 12
        Me.Label11.Text = "End:"
        '
        'TextBoxEndWavelength
        '
        Me.TextBoxEndWavelength.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxEndWavelength.Location = New System.Drawing.Point(132, 36)
        Me.TextBoxEndWavelength.Name = "TextBoxEndWavelength"
        Me.TextBoxEndWavelength.Size = New System.Drawing.Size(41, 20)
        Me.TextBoxEndWavelength.TabIndex = 11
        Me.TextBoxEndWavelength.Text = "1000"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(13, 38)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(32, 13)
        Me.Label10.TabIndex = 10
        Me.Label10.Text = "Start:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(10, 20)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(123, 13)
        Me.Label9.TabIndex = 9
        Me.Label9.Text = "Wavelength Range (nm)"
        '
        'TextBoxStartWavelength
        '
        Me.TextBoxStartWavelength.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxStartWavelength.Location = New System.Drawing.Point(47, 35)
        Me.TextBoxStartWavelength.Name = "TextBoxStartWavelength"
        Me.TextBoxStartWavelength.Size = New System.Drawing.Size(41, 20)
        Me.TextBoxStartWavelength.TabIndex = 8
        Me.TextBoxStartWavelength.Text = "450"
        '
        'TabPageAcq
        '
        Me.TabPageAcq.Controls.Add(Me.GroupBoxStandardBackground)
        Me.TabPageAcq.Controls.Add(Me.GroupBoxSpectrometerType)
        Me.TabPageAcq.Controls.Add(Me.GroupBoxMeasTiming)
        Me.TabPageAcq.Controls.Add(Me.GroupBoxOpticsConfig)
        Me.TabPageAcq.Location = New System.Drawing.Point(4, 22)
        Me.TabPageAcq.Name = "TabPageAcq"
        Me.TabPageAcq.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageAcq.Size = New System.Drawing.Size(281, 399)
        Me.TabPageAcq.TabIndex = 1
        Me.TabPageAcq.Text = "Acquisition Settings"
        Me.TabPageAcq.UseVisualStyleBackColor = True
        '
        'GroupBoxStandardBackground
        '
        Me.GroupBoxStandardBackground.Controls.Add(Me.CheckBoxSubtractBackground)
        Me.GroupBoxStandardBackground.Controls.Add(Me.CheckBoxUseStandard)
        Me.GroupBoxStandardBackground.Controls.Add(Me.ButtonApplyStandardBackground)
        Me.GroupBoxStandardBackground.Location = New System.Drawing.Point(4, 334)
        Me.GroupBoxStandardBackground.Name = "GroupBoxStandardBackground"
        Me.GroupBoxStandardBackground.Size = New System.Drawing.Size(270, 60)
        Me.GroupBoxStandardBackground.TabIndex = 29
        Me.GroupBoxStandardBackground.TabStop = False
        Me.GroupBoxStandardBackground.Text = "Standard/Background"
        '
        'CheckBoxSubtractBackground
        '
        Me.CheckBoxSubtractBackground.AutoSize = True
        Me.CheckBoxSubtractBackground.Location = New System.Drawing.Point(50, 39)
        Me.CheckBoxSubtractBackground.Name = "CheckBoxSubtractBackground"
        Me.CheckBoxSubtractBackground.Size = New System.Drawing.Size(127, 17)
        Me.CheckBoxSubtractBackground.TabIndex = 30
        Me.CheckBoxSubtractBackground.Text = "Subtract Background"
        Me.CheckBoxSubtractBackground.UseVisualStyleBackColor = True
        '
        'CheckBoxUseStandard
        '
        Me.CheckBoxUseStandard.AutoSize = True
        Me.CheckBoxUseStandard.Location = New System.Drawing.Point(50, 19)
        Me.CheckBoxUseStandard.Name = "CheckBoxUseStandard"
        Me.CheckBoxUseStandard.Size = New System.Drawing.Size(91, 17)
        Me.CheckBoxUseStandard.TabIndex = 29
        Me.CheckBoxUseStandard.Text = "Use Standard"
        Me.CheckBoxUseStandard.UseVisualStyleBackColor = True
        '
        'ButtonApplyStandardBackground
        '
        Me.ButtonApplyStandardBackground.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonApplyStandardBackground.Location = New System.Drawing.Point(193, 23)
        Me.ButtonApplyStandardBackground.Name = "ButtonApplyStandardBackground"
        Me.ButtonApplyStandardBackground.Size = New System.Drawing.Size(52, 22)
        Me.ButtonApplyStandardBackground.TabIndex = 28
        Me.ButtonApplyStandardBackground.Text = "Apply"
        Me.ButtonApplyStandardBackground.UseVisualStyleBackColor = True
        '
        'GroupBoxSpectrometerType
        '
        Me.GroupBoxSpectrometerType.Controls.Add(Me.ButtonSpecTypeRefresh)
        Me.GroupBoxSpectrometerType.Controls.Add(Me.RadioButtonAcqSettingExtRangeWavelen)
        Me.GroupBoxSpectrometerType.Controls.Add(Me.RadioButtonAcqSettingAnyWavelen)
        Me.GroupBoxSpectrometerType.Controls.Add(Me.RadioButtonAcqSettingLongWavelen)
        Me.GroupBoxSpectrometerType.Controls.Add(Me.RadioButtonAcqSettingShortWavelen)
        Me.GroupBoxSpectrometerType.Location = New System.Drawing.Point(5, 265)
        Me.GroupBoxSpectrometerType.Name = "GroupBoxSpectrometerType"
        Me.GroupBoxSpectrometerType.Size = New System.Drawing.Size(270, 66)
        Me.GroupBoxSpectrometerType.TabIndex = 26
        Me.GroupBoxSpectrometerType.TabStop = False
        Me.GroupBoxSpectrometerType.Text = "Spectrometer Type (Wavelength Range)"
        '
        'ButtonSpecTypeRefresh
        '
        Me.ButtonSpecTypeRefresh.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonSpecTypeRefresh.Location = New System.Drawing.Point(211, 19)
        Me.ButtonSpecTypeRefresh.Name = "ButtonSpecTypeRefresh"
        Me.ButtonSpecTypeRefresh.Size = New System.Drawing.Size(52, 22)
        Me.ButtonSpecTypeRefresh.TabIndex = 28
        Me.ButtonSpecTypeRefresh.Text = "Refresh"
        Me.ButtonSpecTypeRefresh.UseVisualStyleBackColor = True
        '
        'RadioButtonAcqSettingExtRangeWavelen
        '
        Me.RadioButtonAcqSettingExtRangeWavelen.AutoSize = True
        Me.RadioButtonAcqSettingExtRangeWavelen.Location = New System.Drawing.Point(85, 42)
        Me.RadioButtonAcqSettingExtRangeWavelen.Name = "RadioButtonAcqSettingExtRangeWavelen"
        Me.RadioButtonAcqSettingExtRangeWavelen.Size = New System.Drawing.Size(141, 17)
        Me.RadioButtonAcqSettingExtRangeWavelen.TabIndex = 21
        Me.RadioButtonAcqSettingExtRangeWavelen.TabStop = True
        Me.RadioButtonAcqSettingExtRangeWavelen.Text = "Extended (All Spectrom.)"
        Me.RadioButtonAcqSettingExtRangeWavelen.UseVisualStyleBackColor = True
        '
        'RadioButtonAcqSettingAnyWavelen
        '
        Me.RadioButtonAcqSettingAnyWavelen.AutoSize = True
        Me.RadioButtonAcqSettingAnyWavelen.Location = New System.Drawing.Point(85, 19)
        Me.RadioButtonAcqSettingAnyWavelen.Name = "RadioButtonAcqSettingAnyWavelen"
        Me.RadioButtonAcqSettingAnyWavelen.Size = New System.Drawing.Size(43, 17)
        Me.RadioButtonAcqSettingAnyWavelen.TabIndex = 20
        Me.RadioButtonAcqSettingAnyWavelen.TabStop = True
        Me.RadioButtonAcqSettingAnyWavelen.Text = "Any"
        Me.RadioButtonAcqSettingAnyWavelen.UseVisualStyleBackColor = True
        '
        'RadioButtonAcqSettingLongWavelen
        '
        Me.RadioButtonAcqSettingLongWavelen.AutoSize = True
        Me.RadioButtonAcqSettingLongWavelen.Location = New System.Drawing.Point(6, 42)
        Me.RadioButtonAcqSettingLongWavelen.Name = "RadioButtonAcqSettingLongWavelen"
        Me.RadioButtonAcqSettingLongWavelen.Size = New System.Drawing.Size(49, 17)
        Me.RadioButtonAcqSettingLongWavelen.TabIndex = 19
        Me.RadioButtonAcqSettingLongWavelen.TabStop = True
        Me.RadioButtonAcqSettingLongWavelen.Text = "Long"
        Me.RadioButtonAcqSettingLongWavelen.UseVisualStyleBackColor = True
        '
        'RadioButtonAcqSettingShortWavelen
        '
        Me.RadioButtonAcqSettingShortWavelen.AutoSize = True
        Me.RadioButtonAcqSettingShortWavelen.Location = New System.Drawing.Point(6, 19)
        Me.RadioButtonAcqSettingShortWavelen.Name = "RadioButtonAcqSettingShortWavelen"
        Me.RadioButtonAcqSettingShortWavelen.Size = New System.Drawing.Size(50, 17)
        Me.RadioButtonAcqSettingShortWavelen.TabIndex = 18
        Me.RadioButtonAcqSettingShortWavelen.TabStop = True
        Me.RadioButtonAcqSettingShortWavelen.Text = "Short"
        Me.RadioButtonAcqSettingShortWavelen.UseVisualStyleBackColor = True
        '
        'GroupBoxMeasTiming
        '
        Me.GroupBoxMeasTiming.Controls.Add(Me.ButtonMeasTimingRefresh)
        Me.GroupBoxMeasTiming.Controls.Add(Me.ButtonSetMaxSamplingTime)
        Me.GroupBoxMeasTiming.Controls.Add(Me.TextBoxMaxSamplingTime)
        Me.GroupBoxMeasTiming.Controls.Add(Me.ButtonSetManualIntTiming)
        Me.GroupBoxMeasTiming.Controls.Add(Me.TextBoxNumIntegrationCycles)
        Me.GroupBoxMeasTiming.Controls.Add(Me.Label14)
        Me.GroupBoxMeasTiming.Controls.Add(Me.TextBoxIntegrationTime)
        Me.GroupBoxMeasTiming.Controls.Add(Me.Label13)
        Me.GroupBoxMeasTiming.Controls.Add(Me.RadioButtonAcqTimingRecommended)
        Me.GroupBoxMeasTiming.Controls.Add(Me.ComboBoxAcqManualTimingSpecIndex)
        Me.GroupBoxMeasTiming.Controls.Add(Me.RadioButtonAcqTimingMaximum)
        Me.GroupBoxMeasTiming.Controls.Add(Me.RadioButtonAcqTimingManual)
        Me.GroupBoxMeasTiming.Location = New System.Drawing.Point(5, 82)
        Me.GroupBoxMeasTiming.Name = "GroupBoxMeasTiming"
        Me.GroupBoxMeasTiming.Size = New System.Drawing.Size(270, 177)
        Me.GroupBoxMeasTiming.TabIndex = 25
        Me.GroupBoxMeasTiming.TabStop = False
        Me.GroupBoxMeasTiming.Text = "Measurement Timing"
        '
        'ButtonMeasTimingRefresh
        '
        Me.ButtonMeasTimingRefresh.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonMeasTimingRefresh.Location = New System.Drawing.Point(10, 19)
        Me.ButtonMeasTimingRefresh.Name = "ButtonMeasTimingRefresh"
        Me.ButtonMeasTimingRefresh.Size = New System.Drawing.Size(52, 22)
        Me.ButtonMeasTimingRefresh.TabIndex = 27
        Me.ButtonMeasTimingRefresh.Text = "Refresh"
        Me.ButtonMeasTimingRefresh.UseVisualStyleBackColor = True
        '
        'ButtonSetMaxSamplingTime
        '
        Me.ButtonSetMaxSamplingTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonSetMaxSamplingTime.Location = New System.Drawing.Point(219, 39)
        Me.ButtonSetMaxSamplingTime.Name = "ButtonSetMaxSamplingTime"
        Me.ButtonSetMaxSamplingTime.Size = New System.Drawing.Size(44, 22)
        Me.ButtonSetMaxSamplingTime.TabIndex = 26
        Me.ButtonSetMaxSamplingTime.Text = "Set"
        Me.ButtonSetMaxSamplingTime.UseVisualStyleBackColor = True
        '
        'TextBoxMaxSamplingTime
        '
        Me.TextBoxMaxSamplingTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxMaxSamplingTime.Location = New System.Drawing.Point(166, 41)
        Me.TextBoxMaxSamplingTime.Name = "TextBoxMaxSamplingTime"
        Me.TextBoxMaxSamplingTime.Size = New System.Drawing.Size(47, 20)
        Me.TextBoxMaxSamplingTime.TabIndex = 25
        Me.TextBoxMaxSamplingTime.Text = "250"
        '
        'ButtonSetManualIntTiming
        '
        Me.ButtonSetManualIntTiming.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonSetManualIntTiming.Location = New System.Drawing.Point(200, 132)
        Me.ButtonSetManualIntTiming.Name = "ButtonSetManualIntTiming"
        Me.ButtonSetManualIntTiming.Size = New System.Drawing.Size(44, 22)
        Me.ButtonSetManualIntTiming.TabIndex = 3
        Me.ButtonSetManualIntTiming.Text = "Set"
        Me.ButtonSetManualIntTiming.UseVisualStyleBackColor = True
        '
        'TextBoxNumIntegrationCycles
        '
        Me.TextBoxNumIntegrationCycles.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxNumIntegrationCycles.Location = New System.Drawing.Point(129, 147)
        Me.TextBoxNumIntegrationCycles.Name = "TextBoxNumIntegrationCycles"
        Me.TextBoxNumIntegrationCycles.Size = New System.Drawing.Size(47, 20)
        Me.TextBoxNumIntegrationCycles.TabIndex = 23
        Me.TextBoxNumIntegrationCycles.Text = "1"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(22, 150)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(104, 13)
        Me.Label14.TabIndex = 24
        Me.Label14.Text = "# Integration Cycles:"
        '
        'TextBoxIntegrationTime
        '
        Me.TextBoxIntegrationTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxIntegrationTime.Location = New System.Drawing.Point(129, 119)
        Me.TextBoxIntegrationTime.Name = "TextBoxIntegrationTime"
        Me.TextBoxIntegrationTime.Size = New System.Drawing.Size(47, 20)
        Me.TextBoxIntegrationTime.TabIndex = 21
        Me.TextBoxIntegrationTime.Text = "5"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(18, 122)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(108, 13)
        Me.Label13.TabIndex = 22
        Me.Label13.Text = "Integration Time (ms):"
        '
        'RadioButtonAcqTimingRecommended
        '
        Me.RadioButtonAcqTimingRecommended.AutoSize = True
        Me.RadioButtonAcqTimingRecommended.Location = New System.Drawing.Point(91, 19)
        Me.RadioButtonAcqTimingRecommended.Name = "RadioButtonAcqTimingRecommended"
        Me.RadioButtonAcqTimingRecommended.Size = New System.Drawing.Size(97, 17)
        Me.RadioButtonAcqTimingRecommended.TabIndex = 17
        Me.RadioButtonAcqTimingRecommended.TabStop = True
        Me.RadioButtonAcqTimingRecommended.Text = "Recommended"
        Me.RadioButtonAcqTimingRecommended.UseVisualStyleBackColor = True
        '
        'ComboBoxAcqManualTimingSpecIndex
        '
        Me.ComboBoxAcqManualTimingSpecIndex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxAcqManualTimingSpecIndex.FormattingEnabled = True
        Me.ComboBoxAcqManualTimingSpecIndex.Items.AddRange(New Object() {"ShortWavelength", "LongWavelength"})
        Me.ComboBoxAcqManualTimingSpecIndex.Location = New System.Drawing.Point(65, 88)
        Me.ComboBoxAcqManualTimingSpecIndex.Name = "ComboBoxAcqManualTimingSpecIndex"
        Me.ComboBoxAcqManualTimingSpecIndex.Size = New System.Drawing.Size(153, 21)
        Me.ComboBoxAcqManualTimingSpecIndex.TabIndex = 20
        '
        'RadioButtonAcqTimingMaximum
        '
        Me.RadioButtonAcqTimingMaximum.AutoSize = True
        Me.RadioButtonAcqTimingMaximum.Location = New System.Drawing.Point(91, 42)
        Me.RadioButtonAcqTimingMaximum.Name = "RadioButtonAcqTimingMaximum"
        Me.RadioButtonAcqTimingMaximum.Size = New System.Drawing.Size(69, 17)
        Me.RadioButtonAcqTimingMaximum.TabIndex = 18
        Me.RadioButtonAcqTimingMaximum.TabStop = True
        Me.RadioButtonAcqTimingMaximum.Text = "Maximum"
        Me.RadioButtonAcqTimingMaximum.UseVisualStyleBackColor = True
        '
        'RadioButtonAcqTimingManual
        '
        Me.RadioButtonAcqTimingManual.AutoSize = True
        Me.RadioButtonAcqTimingManual.Location = New System.Drawing.Point(91, 65)
        Me.RadioButtonAcqTimingManual.Name = "RadioButtonAcqTimingManual"
        Me.RadioButtonAcqTimingManual.Size = New System.Drawing.Size(60, 17)
        Me.RadioButtonAcqTimingManual.TabIndex = 19
        Me.RadioButtonAcqTimingManual.TabStop = True
        Me.RadioButtonAcqTimingManual.Text = "Manual"
        Me.RadioButtonAcqTimingManual.UseVisualStyleBackColor = True
        '
        'GroupBoxOpticsConfig
        '
        Me.GroupBoxOpticsConfig.Controls.Add(Me.ComboBoxOpticsConfig)
        Me.GroupBoxOpticsConfig.Controls.Add(Me.ButtonSetOpticsConfig)
        Me.GroupBoxOpticsConfig.Location = New System.Drawing.Point(5, 6)
        Me.GroupBoxOpticsConfig.Name = "GroupBoxOpticsConfig"
        Me.GroupBoxOpticsConfig.Size = New System.Drawing.Size(270, 72)
        Me.GroupBoxOpticsConfig.TabIndex = 16
        Me.GroupBoxOpticsConfig.TabStop = False
        Me.GroupBoxOpticsConfig.Text = "Optics Configuration"
        '
        'ComboBoxOpticsConfig
        '
        Me.ComboBoxOpticsConfig.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxOpticsConfig.FormattingEnabled = True
        Me.ComboBoxOpticsConfig.Location = New System.Drawing.Point(10, 29)
        Me.ComboBoxOpticsConfig.Name = "ComboBoxOpticsConfig"
        Me.ComboBoxOpticsConfig.Size = New System.Drawing.Size(199, 21)
        Me.ComboBoxOpticsConfig.TabIndex = 0
        '
        'ButtonSetOpticsConfig
        '
        Me.ButtonSetOpticsConfig.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonSetOpticsConfig.Location = New System.Drawing.Point(215, 29)
        Me.ButtonSetOpticsConfig.Name = "ButtonSetOpticsConfig"
        Me.ButtonSetOpticsConfig.Size = New System.Drawing.Size(44, 22)
        Me.ButtonSetOpticsConfig.TabIndex = 2
        Me.ButtonSetOpticsConfig.Text = "Set"
        Me.ButtonSetOpticsConfig.UseVisualStyleBackColor = True
        '
        'ButtonRecipeSetModeToThickness
        '
        Me.ButtonRecipeSetModeToThickness.AutoSize = True
        Me.ButtonRecipeSetModeToThickness.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonRecipeSetModeToThickness.Location = New System.Drawing.Point(135, 131)
        Me.ButtonRecipeSetModeToThickness.Name = "ButtonRecipeSetModeToThickness"
        Me.ButtonRecipeSetModeToThickness.Size = New System.Drawing.Size(115, 23)
        Me.ButtonRecipeSetModeToThickness.TabIndex = 22
        Me.ButtonRecipeSetModeToThickness.Text = "Set Thickness Mode"
        Me.ButtonRecipeSetModeToThickness.UseVisualStyleBackColor = True
        '
        'ButtonRecipeSetModeToSpectrumAnalysis
        '
        Me.ButtonRecipeSetModeToSpectrumAnalysis.AutoSize = True
        Me.ButtonRecipeSetModeToSpectrumAnalysis.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonRecipeSetModeToSpectrumAnalysis.Location = New System.Drawing.Point(135, 106)
        Me.ButtonRecipeSetModeToSpectrumAnalysis.Name = "ButtonRecipeSetModeToSpectrumAnalysis"
        Me.ButtonRecipeSetModeToSpectrumAnalysis.Size = New System.Drawing.Size(152, 23)
        Me.ButtonRecipeSetModeToSpectrumAnalysis.TabIndex = 21
        Me.ButtonRecipeSetModeToSpectrumAnalysis.Text = "Set Spectrum Analysis Mode"
        Me.ButtonRecipeSetModeToSpectrumAnalysis.UseVisualStyleBackColor = True
        '
        'ButtonShowRecipeInfo
        '
        Me.ButtonShowRecipeInfo.AutoSize = True
        Me.ButtonShowRecipeInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonShowRecipeInfo.Location = New System.Drawing.Point(15, 115)
        Me.ButtonShowRecipeInfo.Name = "ButtonShowRecipeInfo"
        Me.ButtonShowRecipeInfo.Size = New System.Drawing.Size(111, 23)
        Me.ButtonShowRecipeInfo.TabIndex = 18
        Me.ButtonShowRecipeInfo.Text = "Show Recipe Info..."
        Me.ButtonShowRecipeInfo.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RadioButtonRecipeTypeThickness)
        Me.GroupBox3.Controls.Add(Me.RadioButtonRecipeTypeSpectrumAnalysis)
        Me.GroupBox3.Controls.Add(Me.RadioButtonRecipeTypeNoChange)
        Me.GroupBox3.Controls.Add(Me.LabelRecipe)
        Me.GroupBox3.Controls.Add(Me.TextBoxRecipeName)
        Me.GroupBox3.Controls.Add(Me.ButtonSetRecipe)
        Me.GroupBox3.Location = New System.Drawing.Point(15, 4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(272, 100)
        Me.GroupBox3.TabIndex = 14
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Recipe Name"
        '
        'RadioButtonRecipeTypeThickness
        '
        Me.RadioButtonRecipeTypeThickness.AutoSize = True
        Me.RadioButtonRecipeTypeThickness.Location = New System.Drawing.Point(57, 74)
        Me.RadioButtonRecipeTypeThickness.Name = "RadioButtonRecipeTypeThickness"
        Me.RadioButtonRecipeTypeThickness.Size = New System.Drawing.Size(158, 17)
        Me.RadioButtonRecipeTypeThickness.TabIndex = 20
        Me.RadioButtonRecipeTypeThickness.Text = "Switch to Thickness Recipe"
        Me.RadioButtonRecipeTypeThickness.UseVisualStyleBackColor = True
        '
        'RadioButtonRecipeTypeSpectrumAnalysis
        '
        Me.RadioButtonRecipeTypeSpectrumAnalysis.AutoSize = True
        Me.RadioButtonRecipeTypeSpectrumAnalysis.Location = New System.Drawing.Point(57, 57)
        Me.RadioButtonRecipeTypeSpectrumAnalysis.Name = "RadioButtonRecipeTypeSpectrumAnalysis"
        Me.RadioButtonRecipeTypeSpectrumAnalysis.Size = New System.Drawing.Size(158, 17)
        Me.RadioButtonRecipeTypeSpectrumAnalysis.TabIndex = 19
        Me.RadioButtonRecipeTypeSpectrumAnalysis.Text = "Switch to Spectrum Analysis"
        Me.RadioButtonRecipeTypeSpectrumAnalysis.UseVisualStyleBackColor = True
        '
        'RadioButtonRecipeTypeNoChange
        '
        Me.RadioButtonRecipeTypeNoChange.AutoSize = True
        Me.RadioButtonRecipeTypeNoChange.Checked = True
        Me.RadioButtonRecipeTypeNoChange.Location = New System.Drawing.Point(57, 40)
        Me.RadioButtonRecipeTypeNoChange.Name = "RadioButtonRecipeTypeNoChange"
        Me.RadioButtonRecipeTypeNoChange.Size = New System.Drawing.Size(145, 17)
        Me.RadioButtonRecipeTypeNoChange.TabIndex = 18
        Me.RadioButtonRecipeTypeNoChange.TabStop = True
        Me.RadioButtonRecipeTypeNoChange.Text = "Do not switch recipe type"
        Me.RadioButtonRecipeTypeNoChange.UseVisualStyleBackColor = True
        '
        'LabelRecipe
        '
        Me.LabelRecipe.AutoSize = True
        Me.LabelRecipe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelRecipe.Location = New System.Drawing.Point(6, 18)
        Me.LabelRecipe.Name = "LabelRecipe"
        Me.LabelRecipe.Size = New System.Drawing.Size(44, 13)
        Me.LabelRecipe.TabIndex = 16
        Me.LabelRecipe.Text = "Recipe:"
        '
        'TextBoxRecipeName
        '
        Me.TextBoxRecipeName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxRecipeName.Location = New System.Drawing.Point(52, 15)
        Me.TextBoxRecipeName.Name = "TextBoxRecipeName"
        Me.TextBoxRecipeName.Size = New System.Drawing.Size(165, 20)
        Me.TextBoxRecipeName.TabIndex = 15
        Me.TextBoxRecipeName.Text = "SiO2 on Si"
        '
        'ButtonSetRecipe
        '
        Me.ButtonSetRecipe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonSetRecipe.Location = New System.Drawing.Point(223, 14)
        Me.ButtonSetRecipe.Name = "ButtonSetRecipe"
        Me.ButtonSetRecipe.Size = New System.Drawing.Size(44, 22)
        Me.ButtonSetRecipe.TabIndex = 14
        Me.ButtonSetRecipe.Text = "Set"
        Me.ButtonSetRecipe.UseVisualStyleBackColor = True
        '
        'TabPageBaseline
        '
        Me.TabPageBaseline.Controls.Add(Me.TableLayoutPanel5)
        Me.TabPageBaseline.Location = New System.Drawing.Point(4, 22)
        Me.TabPageBaseline.Name = "TabPageBaseline"
        Me.TabPageBaseline.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageBaseline.Size = New System.Drawing.Size(302, 589)
        Me.TabPageBaseline.TabIndex = 0
        Me.TabPageBaseline.Text = "Baseline"
        Me.TabPageBaseline.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.AutoSize = True
        Me.TableLayoutPanel5.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel5.ColumnCount = 1
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel5.Controls.Add(Me.GroupBoxBaselineHardwareAdjustments, 0, 2)
        Me.TableLayoutPanel5.Controls.Add(Me.GroupBoxExistingBaseline, 0, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.GroupBoxNewBaseline, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.ButtonShowBaselineDialog, 0, 3)
        Me.TableLayoutPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 4
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(296, 583)
        Me.TableLayoutPanel5.TabIndex = 0
        '
        'GroupBoxBaselineHardwareAdjustments
        '
        Me.GroupBoxBaselineHardwareAdjustments.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.GroupBoxBaselineHardwareAdjustments.Controls.Add(Me.CheckBoxBaselineHardwareAdjustRequested)
        Me.GroupBoxBaselineHardwareAdjustments.Controls.Add(Me.CheckBoxBaselineHardwareAdjustInhibit)
        Me.GroupBoxBaselineHardwareAdjustments.Controls.Add(Me.ButtonGetBaselineHardwareAdjustStatus)
        Me.GroupBoxBaselineHardwareAdjustments.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxBaselineHardwareAdjustments.Location = New System.Drawing.Point(12, 421)
        Me.GroupBoxBaselineHardwareAdjustments.Name = "GroupBoxBaselineHardwareAdjustments"
        Me.GroupBoxBaselineHardwareAdjustments.Size = New System.Drawing.Size(272, 58)
        Me.GroupBoxBaselineHardwareAdjustments.TabIndex = 16
        Me.GroupBoxBaselineHardwareAdjustments.TabStop = False
        Me.GroupBoxBaselineHardwareAdjustments.Text = "Hardware Adjustments"
        '
        'CheckBoxBaselineHardwareAdjustRequested
        '
        Me.CheckBoxBaselineHardwareAdjustRequested.AutoSize = True
        Me.CheckBoxBaselineHardwareAdjustRequested.Location = New System.Drawing.Point(132, 12)
        Me.CheckBoxBaselineHardwareAdjustRequested.Name = "CheckBoxBaselineHardwareAdjustRequested"
        Me.CheckBoxBaselineHardwareAdjustRequested.Size = New System.Drawing.Size(126, 17)
        Me.CheckBoxBaselineHardwareAdjustRequested.TabIndex = 6
        Me.CheckBoxBaselineHardwareAdjustRequested.Text = "Request Adjustments"
        Me.CheckBoxBaselineHardwareAdjustRequested.UseVisualStyleBackColor = True
        '
        'CheckBoxBaselineHardwareAdjustInhibit
        '
        Me.CheckBoxBaselineHardwareAdjustInhibit.AutoSize = True
        Me.CheckBoxBaselineHardwareAdjustInhibit.Location = New System.Drawing.Point(132, 35)
        Me.CheckBoxBaselineHardwareAdjustInhibit.Name = "CheckBoxBaselineHardwareAdjustInhibit"
        Me.CheckBoxBaselineHardwareAdjustInhibit.Size = New System.Drawing.Size(114, 17)
        Me.CheckBoxBaselineHardwareAdjustInhibit.TabIndex = 5
        Me.CheckBoxBaselineHardwareAdjustInhibit.Text = "Inhibit Adjustments"
        Me.CheckBoxBaselineHardwareAdjustInhibit.UseVisualStyleBackColor = True
        '
        'ButtonGetBaselineHardwareAdjustStatus
        '
        Me.ButtonGetBaselineHardwareAdjustStatus.Location = New System.Drawing.Point(32, 19)
        Me.ButtonGetBaselineHardwareAdjustStatus.Name = "ButtonGetBaselineHardwareAdjustStatus"
        Me.ButtonGetBaselineHardwareAdjustStatus.Size = New System.Drawing.Size(78, 31)
        Me.ButtonGetBaselineHardwareAdjustStatus.TabIndex = 4
        Me.ButtonGetBaselineHardwareAdjustStatus.Text = "Get Status"
        Me.ButtonGetBaselineHardwareAdjustStatus.UseVisualStyleBackColor = True
        '
        'ButtonShowBaselineDialog
        '
        Me.ButtonShowBaselineDialog.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ButtonShowBaselineDialog.Location = New System.Drawing.Point(68, 517)
        Me.ButtonShowBaselineDialog.Name = "ButtonShowBaselineDialog"
        Me.ButtonShowBaselineDialog.Size = New System.Drawing.Size(159, 31)
        Me.ButtonShowBaselineDialog.TabIndex = 5
        Me.ButtonShowBaselineDialog.Text = "Show Baseline Dialog..."
        Me.ButtonShowBaselineDialog.UseVisualStyleBackColor = True
        '
        'TabPageAcquireAnalyze
        '
        Me.TabPageAcquireAnalyze.Controls.Add(Me.GroupBoxSettings)
        Me.TabPageAcquireAnalyze.Controls.Add(Me.GroupBoxOpenSave)
        Me.TabPageAcquireAnalyze.Controls.Add(Me.GroupBox1)
        Me.TabPageAcquireAnalyze.Controls.Add(Me.GroupBoxAcquisition)
        Me.TabPageAcquireAnalyze.Controls.Add(Me.GroupBoxMeasurement)
        Me.TabPageAcquireAnalyze.Location = New System.Drawing.Point(4, 22)
        Me.TabPageAcquireAnalyze.Name = "TabPageAcquireAnalyze"
        Me.TabPageAcquireAnalyze.Size = New System.Drawing.Size(302, 589)
        Me.TabPageAcquireAnalyze.TabIndex = 2
        Me.TabPageAcquireAnalyze.Text = "Measure"
        Me.TabPageAcquireAnalyze.UseVisualStyleBackColor = True
        '
        'GroupBoxSettings
        '
        Me.GroupBoxSettings.Controls.Add(Me.ButtonSetOperatorID)
        Me.GroupBoxSettings.Controls.Add(Me.ButtonSetSampleID)
        Me.GroupBoxSettings.Controls.Add(Me.TextBoxOperatorID)
        Me.GroupBoxSettings.Controls.Add(Me.Label16)
        Me.GroupBoxSettings.Controls.Add(Me.TextBoxSampleID)
        Me.GroupBoxSettings.Controls.Add(Me.Label15)
        Me.GroupBoxSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxSettings.Location = New System.Drawing.Point(15, 3)
        Me.GroupBoxSettings.Name = "GroupBoxSettings"
        Me.GroupBoxSettings.Size = New System.Drawing.Size(272, 64)
        Me.GroupBoxSettings.TabIndex = 6
        Me.GroupBoxSettings.TabStop = False
        Me.GroupBoxSettings.Text = "Settings"
        '
        'ButtonSetOperatorID
        '
        Me.ButtonSetOperatorID.Enabled = False
        Me.ButtonSetOperatorID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonSetOperatorID.Location = New System.Drawing.Point(222, 36)
        Me.ButtonSetOperatorID.Name = "ButtonSetOperatorID"
        Me.ButtonSetOperatorID.Size = New System.Drawing.Size(44, 22)
        Me.ButtonSetOperatorID.TabIndex = 16
        Me.ButtonSetOperatorID.Text = "Set"
        Me.ButtonSetOperatorID.UseVisualStyleBackColor = True
        '
        'ButtonSetSampleID
        '
        Me.ButtonSetSampleID.Enabled = False
        Me.ButtonSetSampleID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonSetSampleID.Location = New System.Drawing.Point(222, 12)
        Me.ButtonSetSampleID.Name = "ButtonSetSampleID"
        Me.ButtonSetSampleID.Size = New System.Drawing.Size(44, 22)
        Me.ButtonSetSampleID.TabIndex = 15
        Me.ButtonSetSampleID.Text = "Set"
        Me.ButtonSetSampleID.UseVisualStyleBackColor = True
        '
        'TextBoxOperatorID
        '
        Me.TextBoxOperatorID.Location = New System.Drawing.Point(79, 38)
        Me.TextBoxOperatorID.Name = "TextBoxOperatorID"
        Me.TextBoxOperatorID.Size = New System.Drawing.Size(138, 20)
        Me.TextBoxOperatorID.TabIndex = 10
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(15, 41)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(65, 13)
        Me.Label16.TabIndex = 9
        Me.Label16.Text = "Operator ID:"
        '
        'TextBoxSampleID
        '
        Me.TextBoxSampleID.Location = New System.Drawing.Point(79, 14)
        Me.TextBoxSampleID.Name = "TextBoxSampleID"
        Me.TextBoxSampleID.Size = New System.Drawing.Size(138, 20)
        Me.TextBoxSampleID.TabIndex = 8
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(21, 17)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(59, 13)
        Me.Label15.TabIndex = 7
        Me.Label15.Text = "Sample ID:"
        '
        'GroupBoxOpenSave
        '
        Me.GroupBoxOpenSave.Controls.Add(Me.ButtonSaveSpectrum)
        Me.GroupBoxOpenSave.Controls.Add(Me.ButtonOpenSpectrum)
        Me.GroupBoxOpenSave.Location = New System.Drawing.Point(15, 137)
        Me.GroupBoxOpenSave.Name = "GroupBoxOpenSave"
        Me.GroupBoxOpenSave.Size = New System.Drawing.Size(272, 60)
        Me.GroupBoxOpenSave.TabIndex = 5
        Me.GroupBoxOpenSave.TabStop = False
        Me.GroupBoxOpenSave.Text = "Open/Save Spectrum"
        '
        'ButtonSaveSpectrum
        '
        Me.ButtonSaveSpectrum.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonSaveSpectrum.Location = New System.Drawing.Point(144, 21)
        Me.ButtonSaveSpectrum.Name = "ButtonSaveSpectrum"
        Me.ButtonSaveSpectrum.Size = New System.Drawing.Size(96, 30)
        Me.ButtonSaveSpectrum.TabIndex = 3
        Me.ButtonSaveSpectrum.Text = "Save..."
        Me.ButtonSaveSpectrum.UseVisualStyleBackColor = True
        '
        'ButtonOpenSpectrum
        '
        Me.ButtonOpenSpectrum.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonOpenSpectrum.Location = New System.Drawing.Point(32, 21)
        Me.ButtonOpenSpectrum.Name = "ButtonOpenSpectrum"
        Me.ButtonOpenSpectrum.Size = New System.Drawing.Size(96, 30)
        Me.ButtonOpenSpectrum.TabIndex = 2
        Me.ButtonOpenSpectrum.Text = "Open..."
        Me.ButtonOpenSpectrum.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ButtonAcquireAndMeasure)
        Me.GroupBox1.Controls.Add(Me.ButtonAcquireOnly)
        Me.GroupBox1.Location = New System.Drawing.Point(15, 435)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(272, 57)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Speed Testing"
        '
        'ButtonAcquireAndMeasure
        '
        Me.ButtonAcquireAndMeasure.Location = New System.Drawing.Point(127, 21)
        Me.ButtonAcquireAndMeasure.Name = "ButtonAcquireAndMeasure"
        Me.ButtonAcquireAndMeasure.Size = New System.Drawing.Size(128, 25)
        Me.ButtonAcquireAndMeasure.TabIndex = 5
        Me.ButtonAcquireAndMeasure.Text = "Acquire and Measure..."
        Me.ButtonAcquireAndMeasure.UseVisualStyleBackColor = True
        '
        'ButtonAcquireOnly
        '
        Me.ButtonAcquireOnly.Location = New System.Drawing.Point(18, 21)
        Me.ButtonAcquireOnly.Name = "ButtonAcquireOnly"
        Me.ButtonAcquireOnly.Size = New System.Drawing.Size(94, 25)
        Me.ButtonAcquireOnly.TabIndex = 4
        Me.ButtonAcquireOnly.Text = "Acquire Only..."
        Me.ButtonAcquireOnly.UseVisualStyleBackColor = True
        '
        'TabPageMonitor
        '
        Me.TabPageMonitor.Controls.Add(Me.GroupBox2)
        Me.TabPageMonitor.Controls.Add(Me.GroupBoxMonitorActions)
        Me.TabPageMonitor.Location = New System.Drawing.Point(4, 22)
        Me.TabPageMonitor.Name = "TabPageMonitor"
        Me.TabPageMonitor.Size = New System.Drawing.Size(302, 589)
        Me.TabPageMonitor.TabIndex = 3
        Me.TabPageMonitor.Text = "Monitor"
        Me.TabPageMonitor.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.LabelMonitorElapsedTime)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.TextBoxMonitorResults)
        Me.GroupBox2.Location = New System.Drawing.Point(11, 177)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(280, 171)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Most Recent Result"
        '
        'LabelMonitorElapsedTime
        '
        Me.LabelMonitorElapsedTime.AutoSize = True
        Me.LabelMonitorElapsedTime.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelMonitorElapsedTime.Location = New System.Drawing.Point(167, 30)
        Me.LabelMonitorElapsedTime.Name = "LabelMonitorElapsedTime"
        Me.LabelMonitorElapsedTime.Size = New System.Drawing.Size(2, 15)
        Me.LabelMonitorElapsedTime.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(73, 30)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(88, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Elapsed Time (s):"
        '
        'TextBoxMonitorResults
        '
        Me.TextBoxMonitorResults.Location = New System.Drawing.Point(6, 54)
        Me.TextBoxMonitorResults.Multiline = True
        Me.TextBoxMonitorResults.Name = "TextBoxMonitorResults"
        Me.TextBoxMonitorResults.Size = New System.Drawing.Size(268, 98)
        Me.TextBoxMonitorResults.TabIndex = 0
        '
        'GroupBoxMonitorActions
        '
        Me.GroupBoxMonitorActions.Controls.Add(Me.ButtonMonitorSetAutoSave)
        Me.GroupBoxMonitorActions.Controls.Add(Me.TextBoxMonitorAutoSaveBase)
        Me.GroupBoxMonitorActions.Controls.Add(Me.Label6)
        Me.GroupBoxMonitorActions.Controls.Add(Me.CheckBoxMonitorAutoSave)
        Me.GroupBoxMonitorActions.Controls.Add(Me.ButtonStop)
        Me.GroupBoxMonitorActions.Controls.Add(Me.ButtonStartMonitoring)
        Me.GroupBoxMonitorActions.Location = New System.Drawing.Point(11, 3)
        Me.GroupBoxMonitorActions.Name = "GroupBoxMonitorActions"
        Me.GroupBoxMonitorActions.Size = New System.Drawing.Size(280, 165)
        Me.GroupBoxMonitorActions.TabIndex = 3
        Me.GroupBoxMonitorActions.TabStop = False
        Me.GroupBoxMonitorActions.Text = "Actions"
        '
        'ButtonMonitorSetAutoSave
        '
        Me.ButtonMonitorSetAutoSave.Location = New System.Drawing.Point(76, 127)
        Me.ButtonMonitorSetAutoSave.Name = "ButtonMonitorSetAutoSave"
        Me.ButtonMonitorSetAutoSave.Size = New System.Drawing.Size(137, 25)
        Me.ButtonMonitorSetAutoSave.TabIndex = 7
        Me.ButtonMonitorSetAutoSave.Text = "Set AutoSave Settings"
        Me.ButtonMonitorSetAutoSave.UseVisualStyleBackColor = True
        '
        'TextBoxMonitorAutoSaveBase
        '
        Me.TextBoxMonitorAutoSaveBase.Location = New System.Drawing.Point(93, 100)
        Me.TextBoxMonitorAutoSaveBase.Name = "TextBoxMonitorAutoSaveBase"
        Me.TextBoxMonitorAutoSaveBase.Size = New System.Drawing.Size(181, 20)
        Me.TextBoxMonitorAutoSaveBase.TabIndex = 6
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 103)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(81, 13)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "AutoSaveBase:"
        '
        'CheckBoxMonitorAutoSave
        '
        Me.CheckBoxMonitorAutoSave.AutoSize = True
        Me.CheckBoxMonitorAutoSave.Location = New System.Drawing.Point(104, 80)
        Me.CheckBoxMonitorAutoSave.Name = "CheckBoxMonitorAutoSave"
        Me.CheckBoxMonitorAutoSave.Size = New System.Drawing.Size(73, 17)
        Me.CheckBoxMonitorAutoSave.TabIndex = 4
        Me.CheckBoxMonitorAutoSave.Text = "AutoSave"
        Me.CheckBoxMonitorAutoSave.UseVisualStyleBackColor = True
        '
        'ButtonStop
        '
        Me.ButtonStop.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonStop.Location = New System.Drawing.Point(155, 32)
        Me.ButtonStop.Name = "ButtonStop"
        Me.ButtonStop.Size = New System.Drawing.Size(96, 38)
        Me.ButtonStop.TabIndex = 3
        Me.ButtonStop.Text = "Stop"
        Me.ButtonStop.UseVisualStyleBackColor = True
        '
        'ButtonStartMonitoring
        '
        Me.ButtonStartMonitoring.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonStartMonitoring.Location = New System.Drawing.Point(30, 32)
        Me.ButtonStartMonitoring.Name = "ButtonStartMonitoring"
        Me.ButtonStartMonitoring.Size = New System.Drawing.Size(96, 38)
        Me.ButtonStartMonitoring.TabIndex = 2
        Me.ButtonStartMonitoring.Text = "Start"
        Me.ButtonStartMonitoring.UseVisualStyleBackColor = True
        '
        'TabPageAdvanced
        '
        Me.TabPageAdvanced.Controls.Add(Me.GroupBoxPaths)
        Me.TabPageAdvanced.Controls.Add(Me.GroupBoxDiagnostics)
        Me.TabPageAdvanced.Controls.Add(Me.GroupBoxGeneralPurposeIO)
        Me.TabPageAdvanced.Controls.Add(Me.GroupBoxHistory)
        Me.TabPageAdvanced.Controls.Add(Me.GroupBoxFIRemoteGuiSettings)
        Me.TabPageAdvanced.Controls.Add(Me.GroupBoxAdvanced)
        Me.TabPageAdvanced.Location = New System.Drawing.Point(4, 22)
        Me.TabPageAdvanced.Name = "TabPageAdvanced"
        Me.TabPageAdvanced.Size = New System.Drawing.Size(302, 589)
        Me.TabPageAdvanced.TabIndex = 4
        Me.TabPageAdvanced.Text = "Other"
        Me.TabPageAdvanced.UseVisualStyleBackColor = True
        '
        'GroupBoxPaths
        '
        Me.GroupBoxPaths.Controls.Add(Me.Label18)
        Me.GroupBoxPaths.Controls.Add(Me.Label17)
        Me.GroupBoxPaths.Controls.Add(Me.ButtonGetMaterialPath)
        Me.GroupBoxPaths.Controls.Add(Me.ButtonSetMaterialPath)
        Me.GroupBoxPaths.Controls.Add(Me.TextBoxMaterialPath)
        Me.GroupBoxPaths.Controls.Add(Me.ButtonGetRecipePath)
        Me.GroupBoxPaths.Controls.Add(Me.ButtonSetRecipePath)
        Me.GroupBoxPaths.Controls.Add(Me.TextBoxRecipePath)
        Me.GroupBoxPaths.Location = New System.Drawing.Point(20, 438)
        Me.GroupBoxPaths.Name = "GroupBoxPaths"
        Me.GroupBoxPaths.Size = New System.Drawing.Size(261, 94)
        Me.GroupBoxPaths.TabIndex = 25
        Me.GroupBoxPaths.TabStop = False
        Me.GroupBoxPaths.Text = "Custom Recipe/Material Folders"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(6, 14)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(93, 13)
        Me.Label18.TabIndex = 27
        Me.Label18.Text = "Recipe Files Path:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(3, 53)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(96, 13)
        Me.Label17.TabIndex = 26
        Me.Label17.Text = "Material Files Path:"
        '
        'ButtonGetMaterialPath
        '
        Me.ButtonGetMaterialPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonGetMaterialPath.Location = New System.Drawing.Point(6, 67)
        Me.ButtonGetMaterialPath.Name = "ButtonGetMaterialPath"
        Me.ButtonGetMaterialPath.Size = New System.Drawing.Size(44, 22)
        Me.ButtonGetMaterialPath.TabIndex = 25
        Me.ButtonGetMaterialPath.Text = "Get"
        Me.ButtonGetMaterialPath.UseVisualStyleBackColor = True
        '
        'ButtonSetMaterialPath
        '
        Me.ButtonSetMaterialPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonSetMaterialPath.Location = New System.Drawing.Point(213, 67)
        Me.ButtonSetMaterialPath.Name = "ButtonSetMaterialPath"
        Me.ButtonSetMaterialPath.Size = New System.Drawing.Size(44, 22)
        Me.ButtonSetMaterialPath.TabIndex = 24
        Me.ButtonSetMaterialPath.Text = "Set"
        Me.ButtonSetMaterialPath.UseVisualStyleBackColor = True
        '
        'TextBoxMaterialPath
        '
        Me.TextBoxMaterialPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxMaterialPath.Location = New System.Drawing.Point(54, 69)
        Me.TextBoxMaterialPath.Name = "TextBoxMaterialPath"
        Me.TextBoxMaterialPath.Size = New System.Drawing.Size(155, 20)
        Me.TextBoxMaterialPath.TabIndex = 23
        Me.TextBoxMaterialPath.Text = "Unknown"
        '
        'ButtonGetRecipePath
        '
        Me.ButtonGetRecipePath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonGetRecipePath.Location = New System.Drawing.Point(6, 28)
        Me.ButtonGetRecipePath.Name = "ButtonGetRecipePath"
        Me.ButtonGetRecipePath.Size = New System.Drawing.Size(44, 22)
        Me.ButtonGetRecipePath.TabIndex = 22
        Me.ButtonGetRecipePath.Text = "Get"
        Me.ButtonGetRecipePath.UseVisualStyleBackColor = True
        '
        'ButtonSetRecipePath
        '
        Me.ButtonSetRecipePath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonSetRecipePath.Location = New System.Drawing.Point(213, 28)
        Me.ButtonSetRecipePath.Name = "ButtonSetRecipePath"
        Me.ButtonSetRecipePath.Size = New System.Drawing.Size(44, 22)
        Me.ButtonSetRecipePath.TabIndex = 21
        Me.ButtonSetRecipePath.Text = "Set"
        Me.ButtonSetRecipePath.UseVisualStyleBackColor = True
        '
        'TextBoxRecipePath
        '
        Me.TextBoxRecipePath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxRecipePath.Location = New System.Drawing.Point(54, 30)
        Me.TextBoxRecipePath.Name = "TextBoxRecipePath"
        Me.TextBoxRecipePath.Size = New System.Drawing.Size(155, 20)
        Me.TextBoxRecipePath.TabIndex = 16
        Me.TextBoxRecipePath.Text = "Unknown"
        '
        'GroupBoxDiagnostics
        '
        Me.GroupBoxDiagnostics.Controls.Add(Me.ButtonShowDiagnostics)
        Me.GroupBoxDiagnostics.Location = New System.Drawing.Point(20, 207)
        Me.GroupBoxDiagnostics.Name = "GroupBoxDiagnostics"
        Me.GroupBoxDiagnostics.Size = New System.Drawing.Size(261, 55)
        Me.GroupBoxDiagnostics.TabIndex = 22
        Me.GroupBoxDiagnostics.TabStop = False
        Me.GroupBoxDiagnostics.Text = "Diagnostics"
        '
        'ButtonShowDiagnostics
        '
        Me.ButtonShowDiagnostics.AutoSize = True
        Me.ButtonShowDiagnostics.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonShowDiagnostics.Location = New System.Drawing.Point(104, 19)
        Me.ButtonShowDiagnostics.Name = "ButtonShowDiagnostics"
        Me.ButtonShowDiagnostics.Size = New System.Drawing.Size(53, 23)
        Me.ButtonShowDiagnostics.TabIndex = 9
        Me.ButtonShowDiagnostics.Text = "Show..."
        Me.ButtonShowDiagnostics.UseVisualStyleBackColor = True
        '
        'GroupBoxGeneralPurposeIO
        '
        Me.GroupBoxGeneralPurposeIO.Controls.Add(Me.LabelGenIOResult)
        Me.GroupBoxGeneralPurposeIO.Controls.Add(Me.ButtonReadGenIO)
        Me.GroupBoxGeneralPurposeIO.Controls.Add(Me.ButtonSetGenIO)
        Me.GroupBoxGeneralPurposeIO.Controls.Add(Me.TextBoxGenIONewVal)
        Me.GroupBoxGeneralPurposeIO.Location = New System.Drawing.Point(20, 268)
        Me.GroupBoxGeneralPurposeIO.Name = "GroupBoxGeneralPurposeIO"
        Me.GroupBoxGeneralPurposeIO.Size = New System.Drawing.Size(261, 55)
        Me.GroupBoxGeneralPurposeIO.TabIndex = 21
        Me.GroupBoxGeneralPurposeIO.TabStop = False
        Me.GroupBoxGeneralPurposeIO.Text = "General Purpose IO"
        Me.GroupBoxGeneralPurposeIO.Visible = False
        '
        'LabelGenIOResult
        '
        Me.LabelGenIOResult.AutoSize = True
        Me.LabelGenIOResult.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelGenIOResult.Location = New System.Drawing.Point(193, 24)
        Me.LabelGenIOResult.Name = "LabelGenIOResult"
        Me.LabelGenIOResult.Size = New System.Drawing.Size(55, 15)
        Me.LabelGenIOResult.TabIndex = 11
        Me.LabelGenIOResult.Text = "Unknown"
        '
        'ButtonReadGenIO
        '
        Me.ButtonReadGenIO.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonReadGenIO.Location = New System.Drawing.Point(143, 19)
        Me.ButtonReadGenIO.Name = "ButtonReadGenIO"
        Me.ButtonReadGenIO.Size = New System.Drawing.Size(44, 22)
        Me.ButtonReadGenIO.TabIndex = 10
        Me.ButtonReadGenIO.Text = "Read"
        Me.ButtonReadGenIO.UseVisualStyleBackColor = True
        '
        'ButtonSetGenIO
        '
        Me.ButtonSetGenIO.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonSetGenIO.Location = New System.Drawing.Point(17, 19)
        Me.ButtonSetGenIO.Name = "ButtonSetGenIO"
        Me.ButtonSetGenIO.Size = New System.Drawing.Size(44, 22)
        Me.ButtonSetGenIO.TabIndex = 9
        Me.ButtonSetGenIO.Text = "Set"
        Me.ButtonSetGenIO.UseVisualStyleBackColor = True
        '
        'TextBoxGenIONewVal
        '
        Me.TextBoxGenIONewVal.Location = New System.Drawing.Point(67, 21)
        Me.TextBoxGenIONewVal.Name = "TextBoxGenIONewVal"
        Me.TextBoxGenIONewVal.Size = New System.Drawing.Size(40, 20)
        Me.TextBoxGenIONewVal.TabIndex = 0
        '
        'GroupBoxHistory
        '
        Me.GroupBoxHistory.Controls.Add(Me.ButtonClearHistory)
        Me.GroupBoxHistory.Location = New System.Drawing.Point(20, 143)
        Me.GroupBoxHistory.Name = "GroupBoxHistory"
        Me.GroupBoxHistory.Size = New System.Drawing.Size(261, 58)
        Me.GroupBoxHistory.TabIndex = 20
        Me.GroupBoxHistory.TabStop = False
        Me.GroupBoxHistory.Text = "Measurement History"
        '
        'ButtonClearHistory
        '
        Me.ButtonClearHistory.Location = New System.Drawing.Point(88, 19)
        Me.ButtonClearHistory.Name = "ButtonClearHistory"
        Me.ButtonClearHistory.Size = New System.Drawing.Size(85, 30)
        Me.ButtonClearHistory.TabIndex = 4
        Me.ButtonClearHistory.Text = "Delete All"
        Me.ToolTip1.SetToolTip(Me.ButtonClearHistory, "Clicking button will delete all measurement results from History Tab Page.")
        Me.ButtonClearHistory.UseVisualStyleBackColor = True
        '
        'GroupBoxFIRemoteGuiSettings
        '
        Me.GroupBoxFIRemoteGuiSettings.Controls.Add(Me.CheckBoxFIRemoteShowUserInterface)
        Me.GroupBoxFIRemoteGuiSettings.Controls.Add(Me.Label12)
        Me.GroupBoxFIRemoteGuiSettings.Controls.Add(Me.ComboBoxFIRemoteUIStartupState)
        Me.GroupBoxFIRemoteGuiSettings.Controls.Add(Me.CheckBoxStartupNoFIRemoteGUI)
        Me.GroupBoxFIRemoteGuiSettings.Controls.Add(Me.CheckBoxFIRemoteGUIVisibleAtStartup)
        Me.GroupBoxFIRemoteGuiSettings.Location = New System.Drawing.Point(20, 15)
        Me.GroupBoxFIRemoteGuiSettings.Name = "GroupBoxFIRemoteGuiSettings"
        Me.GroupBoxFIRemoteGuiSettings.Size = New System.Drawing.Size(261, 122)
        Me.GroupBoxFIRemoteGuiSettings.TabIndex = 19
        Me.GroupBoxFIRemoteGuiSettings.TabStop = False
        Me.GroupBoxFIRemoteGuiSettings.Text = "FIRemote User Interface Settings"
        '
        'CheckBoxFIRemoteShowUserInterface
        '
        Me.CheckBoxFIRemoteShowUserInterface.AutoSize = True
        Me.CheckBoxFIRemoteShowUserInterface.Enabled = False
        Me.CheckBoxFIRemoteShowUserInterface.Location = New System.Drawing.Point(35, 92)
        Me.CheckBoxFIRemoteShowUserInterface.Name = "CheckBoxFIRemoteShowUserInterface"
        Me.CheckBoxFIRemoteShowUserInterface.Size = New System.Drawing.Size(53, 17)
        Me.CheckBoxFIRemoteShowUserInterface.TabIndex = 21
        Me.CheckBoxFIRemoteShowUserInterface.Text = "Show"
        Me.CheckBoxFIRemoteShowUserInterface.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(32, 68)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(89, 13)
        Me.Label12.TabIndex = 20
        Me.Label12.Text = "Startup: UI State:"
        '
        'ComboBoxFIRemoteUIStartupState
        '
        Me.ComboBoxFIRemoteUIStartupState.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxFIRemoteUIStartupState.FormattingEnabled = True
        Me.ComboBoxFIRemoteUIStartupState.Location = New System.Drawing.Point(122, 65)
        Me.ComboBoxFIRemoteUIStartupState.Name = "ComboBoxFIRemoteUIStartupState"
        Me.ComboBoxFIRemoteUIStartupState.Size = New System.Drawing.Size(100, 21)
        Me.ComboBoxFIRemoteUIStartupState.TabIndex = 18
        '
        'CheckBoxStartupNoFIRemoteGUI
        '
        Me.CheckBoxStartupNoFIRemoteGUI.AutoSize = True
        Me.CheckBoxStartupNoFIRemoteGUI.Location = New System.Drawing.Point(35, 19)
        Me.CheckBoxStartupNoFIRemoteGUI.Name = "CheckBoxStartupNoFIRemoteGUI"
        Me.CheckBoxStartupNoFIRemoteGUI.Size = New System.Drawing.Size(150, 17)
        Me.CheckBoxStartupNoFIRemoteGUI.TabIndex = 16
        Me.CheckBoxStartupNoFIRemoteGUI.Text = "Startup: No User Interface"
        Me.CheckBoxStartupNoFIRemoteGUI.UseVisualStyleBackColor = True
        '
        'CheckBoxFIRemoteGUIVisibleAtStartup
        '
        Me.CheckBoxFIRemoteGUIVisibleAtStartup.AutoSize = True
        Me.CheckBoxFIRemoteGUIVisibleAtStartup.Location = New System.Drawing.Point(35, 42)
        Me.CheckBoxFIRemoteGUIVisibleAtStartup.Name = "CheckBoxFIRemoteGUIVisibleAtStartup"
        Me.CheckBoxFIRemoteGUIVisibleAtStartup.Size = New System.Drawing.Size(166, 17)
        Me.CheckBoxFIRemoteGUIVisibleAtStartup.TabIndex = 17
        Me.CheckBoxFIRemoteGUIVisibleAtStartup.Text = "Startup: User Interface Visible"
        Me.CheckBoxFIRemoteGUIVisibleAtStartup.UseVisualStyleBackColor = True
        '
        'GroupBoxAdvanced
        '
        Me.GroupBoxAdvanced.Controls.Add(Me.ButtonSaveSpectrumToBuffer)
        Me.GroupBoxAdvanced.Controls.Add(Me.ButtonRetrieveSpecFromBuffer)
        Me.GroupBoxAdvanced.Controls.Add(Me.ComboBoxRetrieveSpecID)
        Me.GroupBoxAdvanced.Controls.Add(Me.LabelIDNum)
        Me.GroupBoxAdvanced.Location = New System.Drawing.Point(20, 330)
        Me.GroupBoxAdvanced.Name = "GroupBoxAdvanced"
        Me.GroupBoxAdvanced.Size = New System.Drawing.Size(261, 102)
        Me.GroupBoxAdvanced.TabIndex = 18
        Me.GroupBoxAdvanced.TabStop = False
        Me.GroupBoxAdvanced.Text = "Advanced"
        '
        'ButtonSaveSpectrumToBuffer
        '
        Me.ButtonSaveSpectrumToBuffer.Location = New System.Drawing.Point(21, 19)
        Me.ButtonSaveSpectrumToBuffer.Name = "ButtonSaveSpectrumToBuffer"
        Me.ButtonSaveSpectrumToBuffer.Size = New System.Drawing.Size(85, 30)
        Me.ButtonSaveSpectrumToBuffer.TabIndex = 0
        Me.ButtonSaveSpectrumToBuffer.Text = "Save to Buffer"
        Me.ToolTip1.SetToolTip(Me.ButtonSaveSpectrumToBuffer, "Save most recently acquired spectrum into a collection using the SaveSpectrumToBu" & _
                "ffer command.")
        Me.ButtonSaveSpectrumToBuffer.UseVisualStyleBackColor = True
        '
        'ButtonRetrieveSpecFromBuffer
        '
        Me.ButtonRetrieveSpecFromBuffer.Location = New System.Drawing.Point(21, 60)
        Me.ButtonRetrieveSpecFromBuffer.Name = "ButtonRetrieveSpecFromBuffer"
        Me.ButtonRetrieveSpecFromBuffer.Size = New System.Drawing.Size(121, 30)
        Me.ButtonRetrieveSpecFromBuffer.TabIndex = 1
        Me.ButtonRetrieveSpecFromBuffer.Text = "Retrieve From Buffer"
        Me.ToolTip1.SetToolTip(Me.ButtonRetrieveSpecFromBuffer, "Remove spectrum from collection and load it as most recent spectrum using OpenSpe" & _
                "ctrumFromBuffer command.")
        Me.ButtonRetrieveSpecFromBuffer.UseVisualStyleBackColor = True
        '
        'ComboBoxRetrieveSpecID
        '
        Me.ComboBoxRetrieveSpecID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxRetrieveSpecID.FormattingEnabled = True
        Me.ComboBoxRetrieveSpecID.Location = New System.Drawing.Point(194, 66)
        Me.ComboBoxRetrieveSpecID.Name = "ComboBoxRetrieveSpecID"
        Me.ComboBoxRetrieveSpecID.Size = New System.Drawing.Size(46, 21)
        Me.ComboBoxRetrieveSpecID.TabIndex = 2
        '
        'LabelIDNum
        '
        Me.LabelIDNum.AutoSize = True
        Me.LabelIDNum.Location = New System.Drawing.Point(156, 69)
        Me.LabelIDNum.Name = "LabelIDNum"
        Me.LabelIDNum.Size = New System.Drawing.Size(31, 13)
        Me.LabelIDNum.TabIndex = 3
        Me.LabelIDNum.Text = "ID #:"
        '
        'ComboMeasChannel
        '
        Me.ComboMeasChannel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TableLayoutPanel2.SetColumnSpan(Me.ComboMeasChannel, 2)
        Me.ComboMeasChannel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboMeasChannel.FormattingEnabled = True
        Me.ComboMeasChannel.Location = New System.Drawing.Point(82, 3)
        Me.ComboMeasChannel.Name = "ComboMeasChannel"
        Me.ComboMeasChannel.Size = New System.Drawing.Size(140, 21)
        Me.ComboMeasChannel.TabIndex = 6
        '
        'LabelSerialNumber
        '
        Me.LabelSerialNumber.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelSerialNumber.AutoSize = True
        Me.LabelSerialNumber.Location = New System.Drawing.Point(3, 27)
        Me.LabelSerialNumber.Name = "LabelSerialNumber"
        Me.LabelSerialNumber.Size = New System.Drawing.Size(87, 13)
        Me.LabelSerialNumber.TabIndex = 13
        Me.LabelSerialNumber.Text = "Serial Number(s):"
        '
        'GroupBoxActiveRemoteMeasChannel
        '
        Me.GroupBoxActiveRemoteMeasChannel.AutoSize = True
        Me.GroupBoxActiveRemoteMeasChannel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBoxActiveRemoteMeasChannel.Controls.Add(Me.TableLayoutPanel2)
        Me.GroupBoxActiveRemoteMeasChannel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBoxActiveRemoteMeasChannel.Location = New System.Drawing.Point(3, 3)
        Me.GroupBoxActiveRemoteMeasChannel.Name = "GroupBoxActiveRemoteMeasChannel"
        Me.GroupBoxActiveRemoteMeasChannel.Size = New System.Drawing.Size(310, 95)
        Me.GroupBoxActiveRemoteMeasChannel.TabIndex = 14
        Me.GroupBoxActiveRemoteMeasChannel.TabStop = False
        Me.GroupBoxActiveRemoteMeasChannel.Text = "Active Measurement Channel"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.Controls.Add(Me.ComboMeasChannel, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.ListBoxChannelSerialNumbers, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.LabelSerialNumber, 0, 1)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 16)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(304, 76)
        Me.TableLayoutPanel2.TabIndex = 15
        '
        'ListBoxChannelSerialNumbers
        '
        Me.ListBoxChannelSerialNumbers.FormattingEnabled = True
        Me.ListBoxChannelSerialNumbers.Location = New System.Drawing.Point(96, 30)
        Me.ListBoxChannelSerialNumbers.Name = "ListBoxChannelSerialNumbers"
        Me.ListBoxChannelSerialNumbers.Size = New System.Drawing.Size(180, 43)
        Me.ListBoxChannelSerialNumbers.TabIndex = 14
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBoxActiveRemoteMeasChannel, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TabControlCommandCategories, 0, 1)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(6, 11)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(316, 722)
        Me.TableLayoutPanel1.TabIndex = 15
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 5000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        '
        'FormFIRemote
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(327, 670)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Location = New System.Drawing.Point(32, 32)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormFIRemote"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "FIRemote Test"
        Me.GroupBoxExistingBaseline.ResumeLayout(False)
        Me.GroupBoxNewBaseline.ResumeLayout(False)
        Me.GroupBoxNewBaseline.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.GroupBoxMeasureSample.ResumeLayout(False)
        Me.GroupBoxSkipSampleMeas.ResumeLayout(False)
        Me.GroupBoxSkipSampleMeas.PerformLayout()
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.TableLayoutPanel6.PerformLayout()
        Me.TableLayoutPanel7.ResumeLayout(False)
        Me.TableLayoutPanel7.PerformLayout()
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.GroupBoxAcquisition.ResumeLayout(False)
        Me.GroupBoxMeasurement.ResumeLayout(False)
        Me.GroupBoxMeasurement.PerformLayout()
        Me.GroupBoxLayerParams.ResumeLayout(False)
        Me.GroupBoxLayerParams.PerformLayout()
        Me.TabControlCommandCategories.ResumeLayout(False)
        Me.TabPageRecipe.ResumeLayout(False)
        Me.TabPageRecipe.PerformLayout()
        Me.TabControlRecipe.ResumeLayout(False)
        Me.TabPageAnalyze.ResumeLayout(False)
        Me.GroupBoxAnalysisOptions.ResumeLayout(False)
        Me.GroupBoxAnalysisOptions.PerformLayout()
        Me.TabPageAcq.ResumeLayout(False)
        Me.GroupBoxStandardBackground.ResumeLayout(False)
        Me.GroupBoxStandardBackground.PerformLayout()
        Me.GroupBoxSpectrometerType.ResumeLayout(False)
        Me.GroupBoxSpectrometerType.PerformLayout()
        Me.GroupBoxMeasTiming.ResumeLayout(False)
        Me.GroupBoxMeasTiming.PerformLayout()
        Me.GroupBoxOpticsConfig.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.TabPageBaseline.ResumeLayout(False)
        Me.TabPageBaseline.PerformLayout()
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        Me.GroupBoxBaselineHardwareAdjustments.ResumeLayout(False)
        Me.GroupBoxBaselineHardwareAdjustments.PerformLayout()
        Me.TabPageAcquireAnalyze.ResumeLayout(False)
        Me.GroupBoxSettings.ResumeLayout(False)
        Me.GroupBoxSettings.PerformLayout()
        Me.GroupBoxOpenSave.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.TabPageMonitor.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBoxMonitorActions.ResumeLayout(False)
        Me.GroupBoxMonitorActions.PerformLayout()
        Me.TabPageAdvanced.ResumeLayout(False)
        Me.GroupBoxPaths.ResumeLayout(False)
        Me.GroupBoxPaths.PerformLayout()
        Me.GroupBoxDiagnostics.ResumeLayout(False)
        Me.GroupBoxDiagnostics.PerformLayout()
        Me.GroupBoxGeneralPurposeIO.ResumeLayout(False)
        Me.GroupBoxGeneralPurposeIO.PerformLayout()
        Me.GroupBoxHistory.ResumeLayout(False)
        Me.GroupBoxFIRemoteGuiSettings.ResumeLayout(False)
        Me.GroupBoxFIRemoteGuiSettings.PerformLayout()
        Me.GroupBoxAdvanced.ResumeLayout(False)
        Me.GroupBoxAdvanced.PerformLayout()
        Me.GroupBoxActiveRemoteMeasChannel.ResumeLayout(False)
        Me.GroupBoxActiveRemoteMeasChannel.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
