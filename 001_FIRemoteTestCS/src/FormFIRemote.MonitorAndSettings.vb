' Connects the controls of a test form to the mFIRemote object. The handlers push control values
' into its properties, while the Update and refresh helpers read its state back into the controls.
' While the helpers write to the radio buttons, mSuspendCount stays raised so the radio handlers
' do not send the same values straight back. The spectrum buffer list and ComboBoxRetrieveSpecID
' are kept the same length. A shutdown request is confirmed on the UI thread, and Close then
' reaches the form through a pool thread and a second marshal.
Imports Filmetrics

Partial Public Class FormFIRemote
    Inherits System.Windows.Forms.Form

#Region "Initializations"

#End Region

#Region "Monitor Control functions & handlers"

    ''' <summary>
    ''' Runs on every tab change, but it only acts when the Monitor tab is entered or left.
    ''' </summary>
    Private Sub TabControlCommandCategories_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim lIsMonitorTabSelected As Boolean = (TabControlCommandCategories.SelectedTab Is TabPageMonitor)

            ' The channel/system combo is refreshed only when the Monitor state flips. Moving
            ' between two non-Monitor tabs compares False with False and skips the refresh.
            If mLastActiveTabWasMonitor <> lIsMonitorTabSelected Then
                UpdateChannelOrSystemComboBox()
            End If

            If lIsMonitorTabSelected Then
                ' With several measurement systems, the monitor display is opened for the
                ' currently selected Guid. Otherwise the parameterless overload is used.
                If mHasMultipleMeasurementSystems Then
                    mFIRemote.ActivateMonitorDisplayTab(mSelectedMeasChannelOrSystemGuid)
                Else
                    mFIRemote.ActivateMonitorDisplayTab()
                End If
            End If

            ' Stored after the work so the next tab change can compare against this one. If
            ' anything above throws, the old value is kept.
            mLastActiveTabWasMonitor = lIsMonitorTabSelected
        Catch lException As Exception
            MessageBox.Show("Exception caught! " & lException.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' The checkbox and the base name take effect only here, and both together. Toggling the
    ''' checkbox alone changes nothing in mFIRemote.
    ''' </summary>
    Private Sub ButtonMonitorSetAutoSave_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            mFIRemote.SystemAutoSave = CheckBoxMonitorAutoSave.Checked
            mFIRemote.SystemAutoSaveBaseFileNameAndPath = TextBoxMonitorAutoSaveBase.Text
        Catch lException As Exception
            MessageBox.Show("Exception caught! " & lException.ToString())
        End Try
    End Sub

    Private Sub ButtonSaveSpectrumToBuffer_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Each saved spectrum is appended, so the newest is always last in mSpectraBufferColl.
            mSpectraBufferColl.Add(mFIRemote.SaveSpectrumToBuffer())
            ' Combo labels are the one-based count after the add. After a third save the combo
            ' gains item 3, and index 2 is selected.
            ComboBoxRetrieveSpecID.Items.Add(mSpectraBufferColl.Count)
            ComboBoxRetrieveSpecID.SelectedIndex = mSpectraBufferColl.Count - 1
        Catch lException As Exception
            MessageBox.Show("Exception caught! " & lException.ToString())
        End Try
    End Sub

    Private Sub ButtonRetrieveSpecFromBuffer_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The selected combo index is used directly as the position in mSpectraBufferColl.
            Dim lSpecBuffer As Byte() = mSpectraBufferColl.Item(ComboBoxRetrieveSpecID.SelectedIndex)
            mFIRemote.OpenSpectrumFromBuffer(lSpecBuffer)
            ' The buffer is removed by value, not by position. The buffer is loaded into mFIRemote
            ' before removal, so a failed load leaves it stored.
            mSpectraBufferColl.Remove(lSpecBuffer)
            ' The last combo item is removed rather than the selected one, which keeps the labels
            ' as 1..Count. For example, retrieving item 1 of 3 leaves labels 1 and 2, which now
            ' point at the former second and third buffers.
            ComboBoxRetrieveSpecID.Items.RemoveAt(ComboBoxRetrieveSpecID.Items.Count - 1)
        Catch lException As Exception
            MessageBox.Show("Exception caught! " & lException.ToString())
        End Try
    End Sub


    ''' <summary>
    ''' Persists the chosen startup window state. The combo text is parsed as a FormWindowState name
    ''' and stored as its integer value, so "Maximized" is saved as 2.
    ''' </summary>
    Private Sub ComboBoxFIRemoteUIStartupState_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' No setting is written while mFIRemote is Nothing.
            If mFIRemote Is Nothing Then Return

            FIRemoteTestCS.Properties.Settings.Default.StartupFIRemoteGUIWindowState = Convert.ToInt32([Enum].Parse(GetType(FormWindowState), ComboBoxFIRemoteUIStartupState.SelectedItem.ToString()))
            FIRemoteTestCS.Properties.Settings.Default.Save()
        Catch lException As Exception
            MessageBox.Show("Exception caught! " & lException.ToString())
        End Try
    End Sub

    Private Sub CheckBoxStartupNoFIRemoteGUI_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The dependent controls are enabled or disabled before the Nothing check, so they
            ' follow the checkbox even when nothing is saved.
            CheckBoxFIRemoteGUIVisibleAtStartup.Enabled = Not CheckBoxStartupNoFIRemoteGUI.Checked
            ComboBoxFIRemoteUIStartupState.Enabled = Not CheckBoxStartupNoFIRemoteGUI.Checked

            If mFIRemote Is Nothing Then Return

            ' Checked stores interface type 1 and unchecked stores 0, and the setting is saved at
            ' once.
            If CheckBoxStartupNoFIRemoteGUI.Checked Then
                FIRemoteTestCS.Properties.Settings.Default.StartupFIRemoteGUIInterfaceType = 1
            Else
                FIRemoteTestCS.Properties.Settings.Default.StartupFIRemoteGUIInterfaceType = 0
            End If
            FIRemoteTestCS.Properties.Settings.Default.Save()
        Catch lException As Exception
            MessageBox.Show("Exception caught! " & lException.ToString())
        End Try
    End Sub

    Private Sub CheckBoxFIRemoteGUIVisibleAtStartup_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If mFIRemote Is Nothing Then Return

            ' The stored value runs opposite to the checkbox: visible stores 0 and hidden stores
            ' 1.
            If CheckBoxFIRemoteGUIVisibleAtStartup.Checked Then
                FIRemoteTestCS.Properties.Settings.Default.StartupFIRemoteGUIState = 0
            Else
                FIRemoteTestCS.Properties.Settings.Default.StartupFIRemoteGUIState = 1
            End If
            FIRemoteTestCS.Properties.Settings.Default.Save()
        Catch lException As Exception
            MessageBox.Show("Exception caught! " & lException.ToString())
        End Try
    End Sub

    Private Sub CheckBoxFIRemoteShowUserInterface_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If mFIRemote Is Nothing Then Return

            mFIRemote.GUIVisible = CheckBoxFIRemoteShowUserInterface.Checked

            ' Activate brings this form back to the front after the remote interface window has
            ' been shown or hidden.
            Activate()
        Catch lException As Exception
            MessageBox.Show("Exception caught! " & lException.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Can be raised on a thread other than the UI thread. It then re-enters itself through the
    ''' synchronous Invoke, so the same e object carries the user's Cancel answer back when Invoke
    ''' returns.
    ''' </summary>
    Private Sub mFIRemote_ShutdownRequested(ByVal e As System.Windows.Forms.FormClosingEventArgs)
        If Me.InvokeRequired Then
            Dim lDelegate As New FIRemote.ShutdownRequestedHandler(AddressOf mFIRemote_ShutdownRequested)
            Dim lArgs(0) As Object
            lArgs(0) = e
            Invoke(lDelegate, lArgs)
            Return
        End If

        Try
            Activate()
            ' Answering No sets e.Cancel. Answering Yes leaves Cancel unset and starts the close.
            If MessageBox.Show("Are you sure you want to shut down the Elviria software?", String.Empty, MessageBoxButtons.YesNo) = DialogResult.No Then
                e.Cancel = True
            Else
                ' Close is not called from inside the handler. The pool thread's Invoke must wait
                ' for the UI thread, so Close runs only after this handler has returned to the
                ' code that raised the event.
                Threading.ThreadPool.QueueUserWorkItem(AddressOf ShutDownSoftware)
            End If
        Catch lException As Exception
            MessageBox.Show("Exception caught in mFIRemote_ShutdownRequested." & Environment.NewLine & lException.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Has the same Object-argument signature as ShutDownSoftware, so the same method serves both
    ''' as the queued work item and as the Invoke target.
    ''' </summary>
    Private Delegate Sub ShutDownSoftwareHandler(ByVal theArgs As Object)

    Private Delegate Sub SystemMeasurementCompletedHandlerDelegate(ByVal systemGuid As Guid, ByVal theResults As FIRemote.FIMeasResultValuesOnly)

    ''' <summary>
    ''' Entered on a thread-pool thread, then re-entered on the UI thread, where Close is finally
    ''' called. The argument is only passed through.
    ''' </summary>
    Private Overloads Sub ShutDownSoftware(ByVal theArgs As Object)
        If Me.InvokeRequired Then
            Dim lDelegate As New ShutDownSoftwareHandler(AddressOf ShutDownSoftware)
            Dim lArgs(0) As Object
            lArgs(0) = theArgs
            Invoke(lDelegate, lArgs)
            Return
        End If

        Close()
    End Sub

    Private Sub ButtonClearHistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        mFIRemote.HistoryDeleteAllResults()
    End Sub

    Private Sub ButtonSetGenIO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim lValue As Byte = 0
        ' Byte.TryParse accepts only whole numbers from 0 to 255. Text such as "300", "-1" or ""
        ' shows the message, and nothing is sent.
        If Byte.TryParse(TextBoxGenIONewVal.Text, lValue) Then
            mFIRemote.GeneralPurposeIOSetValue(lValue)
        Else
            MessageBox.Show("Invalid value - Not a byte value")
        End If
    End Sub

    Private Sub ButtonReadGenIO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Reads the current general-purpose IO value and shows it as decimal text.
        LabelGenIOResult.Text = mFIRemote.GeneralPurposeIOReadValue().ToString
    End Sub

    Private Sub ButtonShowDiagnostics_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Holds one entry per sub-spectrometer of the active channel.
        Dim lSpectrometerDiagnostics As FIRemote.FISpecDiagnosticsInfo() = mFIRemote.SpectrometerDiagnostics

        Dim lString As String = Nothing
        Dim lRefMatStr As String

        For Each lSubChannelDiag As FIRemote.FISpecDiagnosticsInfo In lSpectrometerDiagnostics
            ' A blank line separates one sub-spectrometer's block from the next. The first block
            ' gets no leading newline because lString is still Nothing.
            If Not String.IsNullOrEmpty(lString) Then
                lString &= Environment.NewLine()
            End If

            ' Headings are added only when there is more than one entry. The first entry, matched
            ' by reference, is labelled short wavelength, and every later entry is labelled long
            ' wavelength.
            If lSpectrometerDiagnostics.Length > 1 Then
                If lSubChannelDiag Is lSpectrometerDiagnostics(0) Then
                    lString &= "Short Wavelength Spectrometer:" & Environment.NewLine()
                Else
                    lString &= "Long Wavelength Spectrometer:" & Environment.NewLine()
                End If
            End If

            lString &= "Integration time = " & lSubChannelDiag.IntegrationTime_ms.ToString("0.000") & " ms" & Environment.NewLine
            lString &= "Max. Sampling time = " & lSubChannelDiag.IntegrationTimeSample_ms.ToString("0.000") & " ms" & Environment.NewLine
            lString &= "# cycles in sampling time = " & lSubChannelDiag.NumberOfCyclesToAverage.ToString() & Environment.NewLine
            lString &= "Peak Raw Sample = " & lSubChannelDiag.PeakRawSample.ToString("0.0") & " at " & lSubChannelDiag.PeakRawSampleWave & " nm" & Environment.NewLine
            ' Only the first reference peak, index 0, is reported, even though the reference peak
            ' values are held per index.
            lString &= "Peak Raw Reference = " & lSubChannelDiag.PeakRawReference(0).ToString("0.0") & " at " & lSubChannelDiag.PeakRawReferenceWave(0) & " nm" & Environment.NewLine
            lString &= "Peak Raw Background = " & lSubChannelDiag.PeakRawBackground.ToString("0.0") & " at " & lSubChannelDiag.PeakRawBackgroundWave & " nm" & Environment.NewLine
            ' The TransCurvedR line appears only when its peak is greater than zero. A zero or
            ' negative value omits the line.
            If lSubChannelDiag.PeakRawTransCurvedR > 0.0 Then
                lString &= "Peak Raw TransCurvedR = " & lSubChannelDiag.PeakRawTransCurvedR.ToString("0.0") & " at " & lSubChannelDiag.PeakRawTransCurvedRWave & " nm" & Environment.NewLine
            End If
            lRefMatStr = lSubChannelDiag.ReferenceMaterial
            ' A null or empty reference material is shown as "<Nothing>" rather than as a blank
            ' value.
            If String.IsNullOrEmpty(lRefMatStr) Then
                lRefMatStr = "<Nothing>"
            End If
            lString &= "Reference Material = " & lRefMatStr & Environment.NewLine
            ' The temperature lines are written only when the matching sensor flag is set.
            If lSubChannelDiag.HasDetectorTemperatureSensor Then
                lString &= "Detector Temperature = " & lSubChannelDiag.DetectorTemperature.ToString("0.0") & " deg. C" & Environment.NewLine
            End If
            If lSubChannelDiag.HasSpectrometerTemperatureSensor Then
                lString &= "Spectrometer Temperature = " & lSubChannelDiag.SpectrometerTemperature.ToString("0.0") & " deg. C" & Environment.NewLine
            End If
        Next
        MessageBox.Show(lString)
    End Sub

#End Region

#Region "Control helper functions"

    ''' <summary>
    ''' Uses a counter instead of a Boolean so nested suspend/resume pairs work. After two suspends
    ''' and one resume the count is 1, and updating is still suspended.
    ''' </summary>
    Private Sub SuspendUpdatingFromForm()
        mSuspendCount += 1
    End Sub

    Private Sub ResumeUpdatingFromForm()
        mSuspendCount -= 1
    End Sub

    Private Function UpdatingFromFormIsSuspended() As Boolean
        ' Checked by the radio handlers. It stays True while any suspend has not yet been matched
        ' by a resume.
        Return mSuspendCount > 0
    End Function

#End Region

#Region "Measurement Timing Controls Handlers"

    Private Sub ComboBoxAcqManualTimingSpecIndex_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            UpdateManualIntTimeControls()
        Catch lException As Exception
            MessageBox.Show("Exception caught! " & lException.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Shared by the three timing radio buttons. The sender is compared by reference to decide
    ''' which mode to send.
    ''' </summary>
    Private Sub RadioButtonAcqTimingRecommended_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Ignores changes made by UpdateMeasTiming while it copies mFIRemote's mode into the
            ' radios.
            If UpdatingFromFormIsSuspended() Then Return

            Dim lRadioButtonSelected As RadioButton = DirectCast(sender, RadioButton)

            ' Switching radios raises the event for the button that was unchecked as well. Only
            ' the newly checked one proceeds, so the mode is set once per switch.
            If lRadioButtonSelected.Checked = False Then Return

            If lRadioButtonSelected Is RadioButtonAcqTimingRecommended Then
                mFIRemote.MeasurementTimingMode = FIRemote.MeasurementTimingModes.Recommended
            ElseIf lRadioButtonSelected Is RadioButtonAcqTimingMaximum Then
                mFIRemote.MeasurementTimingMode = FIRemote.MeasurementTimingModes.Maximum
            ElseIf lRadioButtonSelected Is RadioButtonAcqTimingManual Then
                mFIRemote.MeasurementTimingMode = FIRemote.MeasurementTimingModes.Manual
            End If
        Catch lException As Exception
            MessageBox.Show("Exception caught! " & lException.ToString())
        End Try
    End Sub

#End Region

#Region "Measurement SpecType Controls Handlers"


    ''' <summary>
    ''' Shared by the four spectrometer-type radios and filtered the same way as the timing radios.
    ''' Suspended updates and uncheck events are dropped, and only the checked sender is mapped to a
    ''' type.
    ''' </summary>
    Private Sub RadioButtonAcqSettingShortWavelen_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If UpdatingFromFormIsSuspended() Then Return

            Dim lRadioButtonSelected As RadioButton = DirectCast(sender, RadioButton)

            If lRadioButtonSelected.Checked = False Then Return

            If lRadioButtonSelected Is RadioButtonAcqSettingShortWavelen Then
                mFIRemote.SpectrometerType = FIRemote.SpectrometerTypes.ShortWavelength
            ElseIf lRadioButtonSelected Is RadioButtonAcqSettingLongWavelen Then
                mFIRemote.SpectrometerType = FIRemote.SpectrometerTypes.LongWavelength
            ElseIf lRadioButtonSelected Is RadioButtonAcqSettingAnyWavelen Then
                mFIRemote.SpectrometerType = FIRemote.SpectrometerTypes.AnyWavelength
            ElseIf lRadioButtonSelected Is RadioButtonAcqSettingExtRangeWavelen Then
                mFIRemote.SpectrometerType = FIRemote.SpectrometerTypes.ExtendedRange
            End If
        Catch lException As Exception
            MessageBox.Show("Exception caught! " & lException.ToString())
        End Try
    End Sub

    Private Sub ButtonSetManualIntTiming_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Integration time is applied before the cycle count. If the cycle text fails
            ' Convert.ToInt32, the new time has already been set when the exception is shown.
            mFIRemote.IntegrationTime_ms = Convert.ToDouble(TextBoxIntegrationTime.Text)
            mFIRemote.IntegrationCycles = Convert.ToInt32(TextBoxNumIntegrationCycles.Text)
        Catch lException As Exception
            MessageBox.Show("Exception caught! " & lException.ToString())
        End Try
    End Sub

    Private Sub ButtonSetMaxSamplingTime_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            mFIRemote.MaximumSamplingTime = Convert.ToDouble(TextBoxMaxSamplingTime.Text)
        Catch lException As Exception
            MessageBox.Show("Exception caught! " & lException.ToString())
        End Try
    End Sub

    Private Sub UpdateMeasTiming()
        ' Suspension keeps the radio CheckedChanged handlers from writing the mode just read back
        ' into mFIRemote.
        SuspendUpdatingFromForm()
        Try
            Select Case mFIRemote.MeasurementTimingMode
                Case FIRemote.MeasurementTimingModes.Recommended
                    RadioButtonAcqTimingRecommended.Checked = True
                Case FIRemote.MeasurementTimingModes.Maximum
                    RadioButtonAcqTimingMaximum.Checked = True
                Case FIRemote.MeasurementTimingModes.Manual
                    RadioButtonAcqTimingManual.Checked = True
            End Select

            TextBoxMaxSamplingTime.Text = mFIRemote.MaximumSamplingTime.ToString
        Finally
            ' Resuming in Finally restores the counter even if reading a property throws.
            ' Otherwise every later radio change would be ignored.
            ResumeUpdatingFromForm()
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors mFIRemote.SpectrometerType into the four radios under suspension. A value outside
    ''' the four listed cases leaves the radios unchanged.
    ''' </summary>
    Private Sub UpdateSpecType()
        SuspendUpdatingFromForm()

        Try
            Select Case mFIRemote.SpectrometerType
                Case FIRemote.SpectrometerTypes.AnyWavelength
                    RadioButtonAcqSettingAnyWavelen.Checked = True
                Case FIRemote.SpectrometerTypes.ShortWavelength
                    RadioButtonAcqSettingShortWavelen.Checked = True
                Case FIRemote.SpectrometerTypes.LongWavelength
                    RadioButtonAcqSettingLongWavelen.Checked = True
                Case FIRemote.SpectrometerTypes.ExtendedRange
                    RadioButtonAcqSettingExtRangeWavelen.Checked = True
            End Select
        Finally
            ResumeUpdatingFromForm()
        End Try

    End Sub

    Private Sub UpdateManualIntTimeControls()
        ' The combo index is cast directly to SpectrometerIndex, so the combo's item order must
        ' match the enum's numeric values.
        Dim lSpecIndex As FIRemote.SpectrometerIndex = DirectCast(ComboBoxAcqManualTimingSpecIndex.SelectedIndex, FIRemote.SpectrometerIndex)
        ' Both values are read for the selected channel or system before the counter is raised, so
        ' a failing read leaves mSuspendCount unchanged.
        Dim lNumIntegrationCycles As Integer = mFIRemote.IntegrationCycles(mSelectedMeasChannelOrSystemGuid, lSpecIndex)
        Dim lIntegrationTime As Double = mFIRemote.IntegrationTime_ms(mSelectedMeasChannelOrSystemGuid, lSpecIndex)

        SuspendUpdatingFromForm()
        Try
            TextBoxIntegrationTime.Text = lIntegrationTime.ToString
            TextBoxNumIntegrationCycles.Text = lNumIntegrationCycles.ToString
        Finally
            ResumeUpdatingFromForm()
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the timing mode, the maximum sampling time and the manual time and cycle values
    ''' for the selected spectrometer index.
    ''' </summary>
    Private Sub ButtonMeasTimingRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            UpdateMeasTiming()
            UpdateManualIntTimeControls()
        Catch lException As Exception
            MessageBox.Show("Exception caught! " & lException.ToString())
        End Try
    End Sub

    Private Sub ButtonSpecTypeRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            UpdateSpecType()
        Catch lException As Exception
            MessageBox.Show("Exception caught! " & lException.ToString())
        End Try
    End Sub


#End Region

#Region "Background & Standard Handlers"

    Private Sub ButtonApplyStandardBackground_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Sends both checkbox states in a single call, so they are always applied together.
            mFIRemote.SetUseStandardAndBackground(CheckBoxUseStandard.Checked, CheckBoxSubtractBackground.Checked)
        Catch lException As Exception
            MessageBox.Show("Exception caught! " & lException.ToString())
        End Try
    End Sub

#End Region

#Region "SampleID & OperatorID Handlers"

    Private Sub ButtonSetSampleID_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            mFIRemote.SampleID = TextBoxSampleID.Text
        Catch lException As Exception
            MessageBox.Show("Exception caught! " & lException.ToString())
        End Try
    End Sub

    Private Sub ButtonSetOperatorID_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            mFIRemote.OperatorID = TextBoxOperatorID.Text
        Catch lException As Exception
            MessageBox.Show("Exception caught! " & lException.ToString())
        End Try
    End Sub

#End Region

#Region "Custom Path Handlers"
    ''' <summary>
    ''' The text box shows only the custom recipe path. The tooltip shows RecipePath, the path
    ''' reported as currently in effect.
    ''' </summary>
    Private Sub UpdateCustomRecipePath()
        TextBoxRecipePath.Text = mFIRemote.RecipePathCustom
        ToolTip1.SetToolTip(TextBoxRecipePath, ("Current Recipe files path is:" & (Environment.NewLine & mFIRemote.RecipePath)))
    End Sub

    Private Sub ButtonGetRecipePath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            UpdateCustomRecipePath()
        Catch lException As Exception
            MessageBox.Show("Exception caught! " & lException.ToString())
        End Try
    End Sub

    Private Sub ButtonSetRecipePath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Sets the custom path only. The text box and tooltip are not re-read, so pressing the
            ' Get button shows the resulting effective path.
            mFIRemote.RecipePathCustom = TextBoxRecipePath.Text
        Catch lException As Exception
            MessageBox.Show("Exception caught! " & lException.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Works the same way as the recipe path: the custom material path goes in the text box and
    ''' MaterialPath in the tooltip.
    ''' </summary>
    Private Sub UpdateCustomMaterialPath()
        TextBoxMaterialPath.Text = mFIRemote.MaterialPathCustom
        ToolTip1.SetToolTip(TextBoxMaterialPath, ("Current Material files path is:" & (Environment.NewLine & mFIRemote.MaterialPath)))
    End Sub

    Private Sub ButtonGetMaterialPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            UpdateCustomMaterialPath()
        Catch lException As Exception
            MessageBox.Show("Exception caught! " & lException.ToString())
        End Try
    End Sub

    Private Sub ButtonSetMaterialPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            mFIRemote.MaterialPathCustom = TextBoxMaterialPath.Text
        Catch lException As Exception
            MessageBox.Show("Exception caught! " & lException.ToString())
        End Try
    End Sub
#End Region

#Region "Default Form Instance pattern & run-once code subscribed to events"
    ''' <summary>
    ''' Creates the form on first read and returns that same instance on every later read while
    ''' _DefaultInstance stays set.
    ''' </summary>
    Public Shared ReadOnly Property DefaultInstance() As FormFIRemote
        Get
            If _DefaultInstance Is Nothing Then
                _DefaultInstance = New FormFIRemote
            End If

            Return _DefaultInstance
        End Get
    End Property

    Private Sub SubscribeToEvents()
        ' EventsSubscribed makes the AddHandler run once. Repeated calls would otherwise attach
        ' the handler again and show the shutdown question once per attachment.
        If EventsSubscribed Then
            Return
        End If

        EventsSubscribed = True

        AddHandler mFIRemote.ShutdownRequested, AddressOf mFIRemote_ShutdownRequested
    End Sub

#End Region

#Region "Shutdown methods as Dispose"
    ''' <summary>
    ''' Disposes the designer components only when disposing is True. Base disposal sits in Finally,
    ''' so it runs even if disposing the components throws.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

#End Region
End Class
