Imports Filmetrics

Partial Public Class FormFIRemote
    Inherits Form

    Private Sub ButtonSetN_Click( ByVal sender As Object,  ByVal e As EventArgs)
        'Sets the current user index value for the selected layer.

        Dim userIndexValue As Single = 0.0F
        Dim layerID As Integer = 0
        Try
            ' Both inputs are parsed with the current culture, so the decimal separator follows
            ' the regional settings. The index is checked before the layer ID, so when both are
            ' bad only the index message shows.
            If (  _
            Single.TryParse(TextBoxRefractiveIndex.Text, userIndexValue) ) Then
                If (  _
                Integer.TryParse(TextBoxLayerID.Text, layerID) ) Then
                    If (mHasMultipleMeasurementChannels) Then
                        mFIRemote.SetN(mSelectedMeasChannelOrSystemGuid, layerID, userIndexValue)
                    Else
                        mFIRemote.SetN(layerID, userIndexValue)
                    End If
                Else 
                    System.Windows.Forms.MessageBox.Show("Invalid layerID - Not a number")
                End If
            Else 
                System.Windows.Forms.MessageBox.Show("Invalid index value - Not a number")
            End If

        Catch fre As FIRemote.ArgumentException
            System.Windows.Forms.MessageBox.Show("Invalid function argument. FIRemoteFunction parameter " + _
                                                fre.ParamName + " has the following error: " + fre.Message)
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("Exception caught in ButtonSetN_Click " + ex.ToString)
        End Try
    End Sub

    Private Sub ButtonSetAnalysisWavelengthRange_Click( ByVal sender As Object,  ByVal e As EventArgs)
        'Sets the analysis wavelength range to be used during measurements and spectrum analyses.

        Try
            Dim startWavelength As Single = 0.0F
            Dim endWavelength As Single = 0.0F
            ' Start is checked before end, and their order is not compared here.
            If (  _
           Single.TryParse(TextBoxStartWavelength.Text, startWavelength) ) Then
                If (  _
               Single.TryParse(TextBoxEndWavelength.Text, endWavelength) ) Then
                    If (mHasMultipleMeasurementChannels) Then
                        mFIRemote.SetAnalysisWavelengthRange(mSelectedMeasChannelOrSystemGuid, startWavelength, endWavelength)
                    Else
                        mFIRemote.SetAnalysisWavelengthRange(startWavelength, endWavelength)
                    End If
                Else 
                    System.Windows.Forms.MessageBox.Show("Invalid endWavelength - Not a number")
                End If
            Else 
                System.Windows.Forms.MessageBox.Show("Invalid startWavelength value - Not a number")
            End If
        Catch fre As FIRemote.ArgumentException
            System.Windows.Forms.MessageBox.Show("Invalid function argument. FIRemoteFunction parameter " + _
                                                fre.ParamName + " has the following error: " + fre.Message)
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("Exception caught in ButtonSetAnalysisWavelengthRange_Click " + ex.ToString)
        End Try
    End Sub

    Private Sub ButtonSetRecipe_Click( ByVal sender As Object,  ByVal e As EventArgs)
        'Sets the recipe

        Dim newRecipeName As String = Nothing
        ' newRecipeName is declared before the Try so the FileNotFoundException handler can name
        ' the recipe.
        Try
            newRecipeName = TextBoxRecipeName.Text

            'Decide which flavor of setrecipe to use.
            If (mHasMultipleMeasurementChannels) Then
                ' When neither recipe type radio is checked, the plain SetRecipe overload is used.
                If (RadioButtonRecipeTypeSpectrumAnalysis.Checked) Then
                    mFIRemote.SetRecipeSpectrumAnalysis(mSelectedMeasChannelOrSystemGuid, newRecipeName)
                ElseIf (RadioButtonRecipeTypeThickness.Checked) Then
                    mFIRemote.SetRecipeThickness(mSelectedMeasChannelOrSystemGuid, newRecipeName)
                Else
                    mFIRemote.SetRecipe(mSelectedMeasChannelOrSystemGuid, newRecipeName)
                End If
            Else
                If (RadioButtonRecipeTypeSpectrumAnalysis.Checked) Then
                    mFIRemote.SetRecipeSpectrumAnalysis(newRecipeName)
                ElseIf (RadioButtonRecipeTypeThickness.Checked) Then
                    mFIRemote.SetRecipeThickness(newRecipeName)
                Else
                    mFIRemote.SetRecipe(newRecipeName)
                End If
            End If

            'Show a dialog when there's an error:
        Catch irce As FIRemote.IllegalCommandException
            System.Windows.Forms.MessageBox.Show(irce.Message, "Error")

        Catch fnfe As FIRemote.FileNotFoundException
            System.Windows.Forms.MessageBox.Show("Recipe " + newRecipeName + " is missing. Unable to set recipe.", "Error")

            'Catch other exceptions to do something reasonable...
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("Exception caught in ButtonSetRecipe_Click " + ex.ToString)
        End Try
    End Sub

    Private Sub ButtonRecipeSetMode_Click( ByVal sender As Object,  ByVal e As EventArgs)
        'Sets the recipe mode to spectrum analysis or thickness depending on
        'which button was clicked.
        Try
            ' Shared by both mode buttons. Any sender other than
            ' ButtonRecipeSetModeToSpectrumAnalysis sets thickness mode. These calls take no Guid,
            ' even with several channels.
            If (sender Is ButtonRecipeSetModeToSpectrumAnalysis) Then
                mFIRemote.SetRecipeModeToSpectrumAnalysis()
            Else
                mFIRemote.SetRecipeModeToThickness()
            End If

            'Show a dialog when there's an error:
        Catch irce As FIRemote.IllegalCommandException
            System.Windows.Forms.MessageBox.Show(irce.Message, "Error")

            'Catch other exceptions to do something reasonable...
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("Exception caught in ButtonRecipeSetMode_Click " + ex.ToString)
        End Try
    End Sub

    Private Sub ButtonSetRoughness_Click( ByVal sender As Object,  ByVal e As EventArgs)
        'Sets the current user roughness value for the selected layer.

        Dim roughnessValue As Single = 0.0F
        Dim layerID As Integer = 0
        Try
            ' Same order as SetN: the roughness value is reported before the layer ID.
            If (  _
            Single.TryParse(TextBoxRoughness.Text, roughnessValue) ) Then
                If (  _
                Integer.TryParse(TextBoxLayerID.Text, layerID) ) Then
                    If (mHasMultipleMeasurementChannels) Then
                        mFIRemote.SetRoughness(mSelectedMeasChannelOrSystemGuid, layerID, roughnessValue)
                    Else
                        mFIRemote.SetRoughness(layerID, roughnessValue)
                    End If
                Else 
                    System.Windows.Forms.MessageBox.Show("Invalid layerID - Not a number")
                End If
            Else 
                System.Windows.Forms.MessageBox.Show("Invalid roughness value - Not a number")
            End If

        Catch fre As FIRemote.ArgumentException
            System.Windows.Forms.MessageBox.Show("Invalid function argument. FIRemoteFunction parameter " + _
                                                fre.ParamName + " has the following error: " + fre.Message)
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("Exception caught in ButtonSetRoughness_Click " + ex.ToString)
        End Try
    End Sub


    Private Sub ButtonSetThickness_Click( ByVal sender As Object,  ByVal e As EventArgs)
        'Sets the current user thickness value for the selected layer.

        Dim thicknessValue As Single = 0.0F
        Dim layerID As Integer = 0
        Try
            ' Same order as SetN: the thickness value is reported before the layer ID.
            If (  _
            Single.TryParse(TextBoxThickness.Text, thicknessValue) ) Then
                If (  _
                Integer.TryParse(TextBoxLayerID.Text, layerID) ) Then
                    If (mHasMultipleMeasurementChannels) Then
                        mFIRemote.SetThickness(mSelectedMeasChannelOrSystemGuid, layerID, thicknessValue)
                    Else
                        mFIRemote.SetThickness(layerID, thicknessValue)
                    End If
                Else 
                    System.Windows.Forms.MessageBox.Show("Invalid layerID - Not a number")
                End If
            Else 
                System.Windows.Forms.MessageBox.Show("Invalid thickness value - Not a number")
            End If

        Catch fre As FIRemote.ArgumentException
            System.Windows.Forms.MessageBox.Show("Invalid function argument. FIRemoteFunction parameter " + _
                                                fre.ParamName + " has the following error: " + fre.Message)
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("Exception caught in ButtonSetThickness_Click " + ex.ToString)
        End Try
    End Sub


    Private Sub ButtonShowRecipeInfo_Click( ByVal sender As Object,  ByVal e As EventArgs)
        'Displays the current recipe so user knows what recipe is active.
        Try
            System.Windows.Forms.MessageBox.Show(mFIRemote.RecipeInfo.ToString())
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("Exception caught in ButtonShowRecipeInfo_Click " + ex.ToString)
        End Try
    End Sub


    Private Sub ButtonAnalyze_Click( ByVal sender As Object,  ByVal e As EventArgs)
        'Prompts the underlying instrument to analyze the current spectrum.
        Try
            ' The outer Finally restores the cursor even when an exception escapes the inner
            ' handlers.
            Try
                Me.Cursor = Cursors.WaitCursor

                'Invoke an FIRemote function to analyze the spectrum for the 
                'selected spectrometer. 
                Dim theResults As FIRemote.FIMeasResults = Nothing
                If (mHasMultipleMeasurementChannels) Then
                    theResults = mFIRemote.AnalyzeSpectrum(mSelectedMeasChannelOrSystemGuid, True)
                Else
                    theResults = mFIRemote.AnalyzeSpectrum(True)
                End If

                'After spectrum analysis is complete, the results are obtained from the
                'FIMeasResults instance returned by the AnalyzeSpectrum function by getting
                'the ResultsSummary
                RichTextBoxResults.Rtf = theResults.ResultsSummary

                'For this trivial example allow any exceptions to be caught here 
                'and displayed to the user.
            Catch sae As FIRemote.SpectrumAnalysisException
                System.Windows.Forms.MessageBox.Show("Error attempting to analyze spectrum. Error message is:" + _
                                Environment.NewLine + Environment.NewLine + sae.Message)

            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show("Exception caught! " + _
                                ex.ToString)
            End Try
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Measures the selected system through SystemMeasure and its monitor settings, or the selected
    ''' spectrometer channel through Measure, depending on mSelectedGuidIsForASystem.
    ''' </summary>
    Private Sub ButtonMeasure_Click( ByVal sender As Object,  ByVal e As EventArgs)
        Try
            Try
                Me.Cursor = Cursors.WaitCursor
                'Depending on whether the user wants to use values that are 
                'being monitored/measured for a system or a spectrometer 
                'channel for sample properties, one of two actions is 
                'required at this point.
                If (mSelectedGuidIsForASystem) Then
                    'If results for a system are desired, then the SystemMeasure
                    'function is used.
                    Dim currentResults As FIRemote.FIMeasResultValuesOnly = Nothing
                    ' Try/Finally clears the flag even when SystemMeasure throws. While the flag
                    ' is set, SystemMeasurementCompletedHandler ignores completion events.
                    Try
                        'Flag that a single system measure is in process
                        mSingleSystemMeasureInProcess = True

                        'Invoke an FIRemote function to use the monitor settings 
                        'for a selected Vis or UVNIR system to measure sample 
                        'properties via the FIRemote.SystemMeasure(...) function. 
                        'Note that a system must be actively monitoring in order
                        'for the SystemMeasure(...) function to obtain results.
                        If (mHasMultipleMeasurementSystems) Then
                            'For instruments with more than one system (i.e. the FIR) obtain 
                            'the current results for the user selected system. 
                            currentResults = mFIRemote.SystemMeasure(mSelectedMeasChannelOrSystemGuid)
                        Else
                            'For instruments with only one system obtain the 
                            'current results for the single system.
                            currentResults = mFIRemote.SystemMeasure()
                        End If
                    Finally
                        'Reset the single system measure in process flag.
                        mSingleSystemMeasureInProcess = False
                    End Try

                    'After measure is the results are obtained from the
                    'FIMeasResultValuesOnly instance returned by the SystemMeasure 
                    'function by getting the ResultsSummary. Note that passing
                    'True to the GetResultsSummary routine specifies that a 
                    'reparameterized ResultsSummary should be returned.  This 
                    'means that the ResultsSummary will display reflectance,
                    'transmission, logR or logT as appropriately specified by 
                    'the instrument configuration.
                    RichTextBoxResults.Rtf = currentResults.GetResultsSummary(True)
                Else
                    'If results for a spectrometer channel are desired, then the
                    'Measure function is used.
                    Dim theResults As FIRemote.FIMeasResults = Nothing

                    'Invoke an FIRemote function to acquire and analyze the 
                    'spectrum for the selected spectrometer. 
                    If (mHasMultipleMeasurementChannels) Then
                        theResults = mFIRemote.Measure(mSelectedMeasChannelOrSystemGuid, True)
                    Else
                        theResults = mFIRemote.Measure(True)
                    End If

                    'After measure is the results are obtained from the
                    'FIMeasResults instance returned by the Measure function 
                    'by getting the ResultsSummary
                    RichTextBoxResults.Rtf = theResults.ResultsSummary
                End If

                'For this trivial example allow any exceptions to be caught here 
                'and displayed to the user.
            Catch ae As FIRemote.AcquisitionException
                ' Only the three listed types show a message. UnknownAcquisitionError uses a fixed
                ' text when the exception message is empty and shows the message otherwise.
                If (ae.Type = FIRemote.AcquisitionException.ExceptionType.SpectrometerSaturation) Then
                    System.Windows.Forms.MessageBox.Show("Spectrometer saturation. Repeat baseline or reduce integration time if acquisition settings measurement timing is set to manual.")
                ElseIf (ae.Type = FIRemote.AcquisitionException.ExceptionType.InvalidAcquisitionSettings) Then
                    System.Windows.Forms.MessageBox.Show("Invalid acquisition settings. Verify that a valid baseline has been established.")
                ElseIf (ae.Type = FIRemote.AcquisitionException.ExceptionType.UnknownAcquisitionError) Then
                    If (String.IsNullOrEmpty(ae.Message)) Then
                        System.Windows.Forms.MessageBox.Show("Unknown acquisition error.")
                    Else
                        System.Windows.Forms.MessageBox.Show("Error attempting to measure. Exception message is: " + Environment.NewLine + ae.Message)
                    End If
                End If

            Catch sae As FIRemote.SpectrumAnalysisException
                System.Windows.Forms.MessageBox.Show("Error attempting to analyze spectrum. Error message is:" + _
                                Environment.NewLine + Environment.NewLine + sae.Message)
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show("Exception caught! " + _
                                ex.ToString())
            End Try
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub ButtonOpenSpectrum_Click( ByVal sender As Object,  ByVal e As EventArgs)
        'Opens the spectrum from a file.
        Try
            ' A new dialog is made each click, so FileName starts empty and stays empty on Cancel.
            ' The check below then skips the open.
            Dim myOpenFileDialog As New OpenFileDialog()
            myOpenFileDialog.Filter = "Elviria Spectrum (*.fmspe, *.spe, *.txt, *.csv)|*.fmspe;*.spe;*.txt;*.csv"
            myOpenFileDialog.ShowDialog()
            If (Not String.IsNullOrEmpty(myOpenFileDialog.FileName)) Then
                'Open the spectrum
                mFIRemote.OpenSpectrum(myOpenFileDialog.FileName)

            End If

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("Exception caught! " + _
                            ex.ToString())
        End Try
    End Sub

    Private Sub ButtonSaveSpectrum_Click( ByVal sender As Object,  ByVal e As EventArgs)
        'Saves the current spectrum to a file.

        Try
            Dim mySaveFileDialog As New SaveFileDialog()
            ' FilterIndex starts at 1, so a name typed without an extension gets .fmspe unless
            ' another filter is picked.
            mySaveFileDialog.Filter = "Elviria Spectrum (*.fmspe)|*.fmspe|Old Spectrum (*.spe)|*.spe|Text Format (*.txt)|*.txt|Comma Separated Values (*.csv)|*.csv"
            mySaveFileDialog.ShowDialog()
            If (Not String.IsNullOrEmpty(mySaveFileDialog.FileName)) Then
                'Save the spectrum
                mFIRemote.SaveSpectrum(mySaveFileDialog.FileName)

            End If

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("Exception caught! " + _
                            ex.ToString())
        End Try
    End Sub


    Private Sub RadioButtonMeasureSample_CheckedChanged( ByVal sender As Object,  ByVal e As EventArgs)
        UpdateSampleMeasControlsEnable()
    End Sub


    Private Sub RadioButtonSkipSampleMeas_CheckedChanged( ByVal sender As Object,  ByVal e As EventArgs)
        UpdateSampleMeasControlsEnable()
    End Sub

    ''' <summary>
    ''' The sample acquisition button follows the measure radio, and the three skip-measurement
    ''' controls follow the skip radio.
    ''' </summary>
    Private Sub UpdateSampleMeasControlsEnable()
        'Updates the enable state of the controls on the Sample Spectrum Measurement
        'tab based upon the value of the RadioButtonMeasureSample check box.

        ButtonAcquireSample.Enabled = RadioButtonMeasureSample.Checked
        RadioButtonSpecifySampleReflectance.Enabled = RadioButtonSkipSampleMeas.Checked
        RadioButtonUseOldSampleSpec.Enabled = RadioButtonSkipSampleMeas.Checked
        TextBoxUserSpecifiedSampleReflectance.Enabled = RadioButtonSkipSampleMeas.Checked

    End Sub

    ''' <summary>
    ''' Rebuilds the combo and its two parallel lists. Systems are always listed first, then
    ''' spectrometer channels, and combo position N maps to entry N of mChannelOrSystemGuids and of
    ''' mChannelOrSystemGuidIsForASystem, so all three must be cleared and filled together.
    ''' </summary>
    Private Sub UpdateChannelOrSystemComboBox()
        'Updates the combo box that allows selecting which of multiple channels is 
        'going to be targeted by the spectrum acquisition functions.

        Dim channelOrSystemGuid As Guid = Nothing
        Dim channelName As String = Nothing
        Dim highSystemID As Integer = 0

        'Get the guid of the currently selected combo... 
        'before we zap the contents of the combo box
        'that list is being rebuilt. If that process results in
        'the combo select to be changed, then that would eventually
        'cause SelectedIndexChanged event to be fired. Handlers for
        'this event need to know which guid was active before the
        'this change.
        Dim currentSelectedMeasChannelOrSystemGuid As Guid = Nothing
        If (ComboMeasChannel.SelectedIndex >= 0) Then
            ' Read before the lists are replaced, because the old index only has meaning against
            ' the old lists.
            currentSelectedMeasChannelOrSystemGuid = mChannelOrSystemGuids(ComboMeasChannel.SelectedIndex)
        End If

        'Clear any existing entries from the combo box
        ComboMeasChannel.Items.Clear()

        'And clear the cached guid information
        mChannelOrSystemGuids = New System.Collections.ObjectModel.Collection(Of Guid)
        mChannelOrSystemGuidIsForASystem = New System.Collections.ObjectModel.Collection(Of Boolean)

        'The combobox may be used to track monitoring on systems as well as for 
        'targeting the spectrum acquisition functions in FIRemote to a single
        'channel when more than one channel is present.
        'Loop through the systems and check to see if there are any
        'displayable entries for trending systems.
        highSystemID = mFIRemote.NumberOfSystems - 1
        ' With one system highSystemID is 0 and this is False. With no systems it is -1 and the
        ' loop below does not run.
        mHasMultipleMeasurementSystems = (highSystemID > 0)
        Dim currentMeasurementSystem As Integer = 0
        While (currentMeasurementSystem <= highSystemID)

            'As before, we need to retrieve the channel guid, so there 
            'is a way to map the combo box index to a guid.

            'The Guids for the systems can be obtained via the use of the
            'FIRemote.MeasSystemGuid(ByVal systemIndex As Integer) function.
            'This function returns a Guid for the system that is associated with 
            'the systemIndex. The scope of valid systemIndex is 
            '0 - (FIRemote.NumberOfSystems - 1).
            channelOrSystemGuid = mFIRemote.MeasSystemGuid(currentMeasurementSystem)

            'The system name and hardware name can be obtained using the GUID for
            'the system.
            channelName = mFIRemote.MeasSystemName(channelOrSystemGuid)
            'A dash separates the system name from the hardware name when
            'the system name is not blank, so that it remains easy to tell
            'which name belongs to which part
            If (Not String.IsNullOrEmpty(channelName)) Then
                channelName = channelName & " - "
            End If

            'Since system and spectrometer channels can both be targets for the
            'various FIRemote methods, a naming convention allows users to keep
            'track of which channel is represented. Channel names can be changed
            'by the user to make them more meaningful, but the hardware serial
            'number is a unique identifier so that operations are targeting the
            'desired hardware.
            'The hardware name for the system can be obtained using the GUID for
            'the system using the FIRemote.MeasSystemHWName(...) function.
            channelName = channelName & mFIRemote.MeasSystemHWName(channelOrSystemGuid)

            'The name of this channel is added to the combo box as well as the
            'guid and an indication that this entry is for a system
            ComboMeasChannel.Items.Add(channelName)
            ' Added to all three collections at once so combo position stays aligned with both
            ' lists.
            mChannelOrSystemGuids.Add(channelOrSystemGuid)
            mChannelOrSystemGuidIsForASystem.Add(True)

            'Increment the channel of systems.
            currentMeasurementSystem = currentMeasurementSystem + 1
        End While

        'Get the spectrometer channel information
        Dim highSpecChannelID As Integer = 0
        Dim currentSpecChannel As Integer = 0
        ' Spectrometer channels are left out while the Monitor tab is showing, so only systems can
        ' be picked there. mHasMultipleMeasurementChannels then keeps whatever value an earlier
        ' rebuild gave it.
        If (TabControlCommandCategories.SelectedTab IsNot TabPageMonitor) Then

            ' For example, 2 channels give 1 here, so the loop visits indexes 0 and 1 and the
            ' multi-channel flag below becomes True.
            highSpecChannelID = mFIRemote.NumberOfChannels - 1

            While (currentSpecChannel <= highSpecChannelID)

                'This is an indirect way to loop through the available 
                'spectrometer channels. This is done in a manner that
                'allows the code to work whether the spectrometer
                'has only one channel or multiple channels.

                'The Guids for the channels can be obtained via the use of the
                'FIRemote.MeasChannelGuid(ByVal HWChannelIndex As Integer) function.
                'This function returns a Guid for the channel that is associated with 
                'the HWChannelIndex. The scope of valid channelIndex is 
                '0 - (FIRemote.NumberOfChannels - 1).
                channelOrSystemGuid = mFIRemote.MeasChannelGuid(currentSpecChannel)

                'The channel name and hardware name can be obtained using the GUID for
                'the channel. The channel name can however be blank.
                channelName = mFIRemote.MeasChannelName(channelOrSystemGuid)
                'A dash separates the channel name from the hardware name when
                'the channel name is not blank, so that it remains easy to tell
                'which name belongs to which part
                If (Not String.IsNullOrEmpty(channelName)) Then
                    channelName = channelName & " - "
                End If

                'Since system and spectrometer channels can both be targets for the
                'various FIRemote methods, a naming convention allows users to keep
                'track of which channel is represented. Channel names can be changed
                'by the user to make them more meaningful, but the hardware serial
                'number is a unique identifier so that operations are targeting the
                'desired hardware.
                'The hardware name for the channel can be obtained using the GUID for
                'the channel using the FIRemote.MeasChannelHWName(...) function.
                channelName = channelName & mFIRemote.MeasChannelHWName(channelOrSystemGuid)

                'The name of this channel is added to the combo box as well as the
                'guid and an indication that this entry is for a channel
                ComboMeasChannel.Items.Add(channelName)
                mChannelOrSystemGuids.Add(channelOrSystemGuid)
                mChannelOrSystemGuidIsForASystem.Add(False)

                'Increment the channel index.
                currentSpecChannel = currentSpecChannel + 1
            End While

            'Capture whether or not this instrument has multiple spectrometer
            'channels. If there are multiple channels, then certain commands
            'need information to target the correct channel.
            mHasMultipleMeasurementChannels = (highSpecChannelID > 0)
        End If

        'Select the request channel from the combo box if possible to minimize change.
        Dim targetChannelOrSystemIndex As Integer = mChannelOrSystemGuids.IndexOf(currentSelectedMeasChannelOrSystemGuid)

        ' Items.Clear left SelectedIndex at -1, so either assignment below changes it and raises
        ' SelectedIndexChanged. That handler reads both rebuilt lists by the new index, so this
        ' step must stay after both loops.
        If (targetChannelOrSystemIndex >= 0) Then
            'Select the original channel or system regardless as to how many systems and/or 
            'channels where found in the above loops.
            ComboMeasChannel.SelectedIndex = targetChannelOrSystemIndex
        Else
            'Select the first channel or system regardless as to how many systems and/or 
            'channels where found in the above loops.
            ComboMeasChannel.SelectedIndex = 0
        End If

        'Display the group box if there are measurement channels or systems. Since the 
        'index of the last system will be -1, this means there are no systems
        GroupBoxActiveRemoteMeasChannel.Visible = (mHasMultipleMeasurementChannels OrElse highSystemID >= 0)

    End Sub 'UpdateChannelOrSystemComboBox

    ''' <summary>
    ''' Lists every configuration from ReflectionProbe upward, in enum order. The group shows only
    ''' when the current configuration is in that range; otherwise the whole group is hidden.
    ''' </summary>
    Private Sub SetupOpticsConfigComboBox()
        'Configures the combo box for optics configuration when present.

        ComboBoxOpticsConfig.Items.Clear()

        'Add all possible options sequentally into the combo
        'then verify the options are valid later
        For Each opticsType As FIRemote.OpticsConfigSystemTypes In [Enum].GetValues(GetType(FIRemote.OpticsConfigSystemTypes))
            If (opticsType >= FIRemote.OpticsConfigSystemTypes.ReflectionProbe) Then
                ComboBoxOpticsConfig.Items.Add(OpticsConfigurationString(opticsType))
            End If
        Next opticsType

        Dim opticsPresent As Boolean = False
        If (mHasMultipleMeasurementChannels) Then
            opticsPresent = (mFIRemote.OpticsConfiguration(mSelectedMeasChannelOrSystemGuid) >= FIRemote.OpticsConfigSystemTypes.ReflectionProbe)
        Else
            opticsPresent = (mFIRemote.OpticsConfiguration >= FIRemote.OpticsConfigSystemTypes.ReflectionProbe)
        End If

        If (opticsPresent) Then
            If (mHasMultipleMeasurementChannels) Then
                ' The combo position is used as the numeric value of the configuration.
                ' ButtonSetOpticsConfig_Click reads it back the same way.
                ComboBoxOpticsConfig.SelectedIndex = mFIRemote.OpticsConfiguration(mSelectedMeasChannelOrSystemGuid)
            Else
                ComboBoxOpticsConfig.SelectedIndex = mFIRemote.OpticsConfiguration
            End If
            ' ButtonAquireReferenceT is hidden only when optics are present. In the other branch
            ' it is left as it was, inside the hidden group.
            ButtonAquireReferenceT.Visible = False
        Else
            GroupBoxOpticsConfig.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Any value not listed here returns "Invalid or Unknown".
    ''' </summary>
    Private Function OpticsConfigurationString(ByVal opticsType As FIRemote.OpticsConfigSystemTypes) As String
        'Returns a string to represent the OpticsConfigSystemTypes passed
        If (opticsType = FIRemote.OpticsConfigSystemTypes.ReflectionTransmission) Then
            Return "Reflectance and Transmittance"
        ElseIf (opticsType = FIRemote.OpticsConfigSystemTypes.ReflectionProbe) Then
            Return "Reflectance Probe"
        ElseIf (opticsType = FIRemote.OpticsConfigSystemTypes.TransmissionStage) Then
            Return "Transmission Stage"
        ElseIf (opticsType = FIRemote.OpticsConfigSystemTypes.MicroscopeReflection) Then
            Return "Microscope Reflectance"
        ElseIf (opticsType = FIRemote.OpticsConfigSystemTypes.MicroscopeTransmission) Then
            Return "Microscope Transmission"
        ElseIf (opticsType = FIRemote.OpticsConfigSystemTypes.ContactProbe) Then
            Return "Contact Probe"
        ElseIf (opticsType = FIRemote.OpticsConfigSystemTypes.ContactProbeAutoBaseline) Then
            Return "Contact Probe (Auto Baseline)"
        ElseIf (opticsType = FIRemote.OpticsConfigSystemTypes.ContactStage) Then
            Return "Contact Stage"
        ElseIf (opticsType = FIRemote.OpticsConfigSystemTypes.ContactStageAutoBaseline) Then
            Return "Contact Stage (Auto Baseline)"
        ElseIf (opticsType = FIRemote.OpticsConfigSystemTypes.CTMProbe) Then
            Return "CTM Probe"
        Else
            Return "Invalid or Unknown"
        End If
    End Function

    ''' <summary>
    ''' Runs on every combo selection change, including the one UpdateChannelOrSystemComboBox
    ''' causes. Both lists are read at the same position, so they must match the combo items one for
    ''' one.
    ''' </summary>
    Private Sub ComboMeasChannel_SelectedIndexChanged( ByVal sender As Object,  ByVal e As EventArgs)
        Dim enableChannelSerialNumberDisplay As Boolean = False
        Try
            'Update the selected meas system for FIRemote as well as take any
            'actions that are necessary.
            mSelectedMeasChannelOrSystemGuid = mChannelOrSystemGuids(ComboMeasChannel.SelectedIndex)
            mSelectedGuidIsForASystem = mChannelOrSystemGuidIsForASystem(ComboMeasChannel.SelectedIndex)

            If (mSelectedGuidIsForASystem) Then
                ' Systems choose between the Guid and no-argument overloads by
                ' mHasMultipleMeasurementSystems, not by the channel flag.
                If (mHasMultipleMeasurementSystems) Then
                    mFIRemote.ActivateMonitorDisplayTab(mSelectedMeasChannelOrSystemGuid)
                    'Obtain and update monitor autosave settings for the newly
                    'selected system.
                    CheckBoxMonitorAutoSave.Checked = mFIRemote.SystemAutoSave(mSelectedMeasChannelOrSystemGuid)
                    TextBoxMonitorAutoSaveBase.Text = mFIRemote.SystemAutoSaveBaseFileNameAndPath(mSelectedMeasChannelOrSystemGuid)
                Else
                    mFIRemote.ActivateMonitorDisplayTab()
                    'Obtain and update monitor autosave settings for the single system (and thus channel)
                    CheckBoxMonitorAutoSave.Checked = mFIRemote.SystemAutoSave
                    TextBoxMonitorAutoSaveBase.Text = mFIRemote.SystemAutoSaveBaseFileNameAndPath
                End If
                enableChannelSerialNumberDisplay = False
            Else
                'When a spectrometer channel is selected, then a single call 
                'to activate the display tab for that channel is required.
                Dim channelIndex As Integer = 0
                Dim channelsDisplayTabAlreadyActive As Boolean = False

                'In this example, a listbox is used to display the serial numbers 
                'for all the sub systems so first empty the list box.
                ListBoxChannelSerialNumbers.Items.Clear()

                'Now initialize and loop for the total number of channels 
                channelIndex = mFIRemote.NumberOfSubSystems(mSelectedMeasChannelOrSystemGuid) - 1
                ' channelIndex holds the last sub system index. For example, three sub systems
                ' give 2, and the list below shows Sub System 1 to 3, each asked for with sensor
                ' index 0.
                If Not (channelsDisplayTabAlreadyActive) Then
                    mFIRemote.ActivateChannelDisplayTab(mSelectedMeasChannelOrSystemGuid)
                End If

                'The serial # for a spectrometer channel can be obtained using the
                'FIRemote.MeasChannelHWSerialNumber(ByVal guid As Guid, ByVal HWChannelIndex As Integer, ByVal SensorIndex As Integer)
                'function. A guid is used to specify the channel, and an HWChannelIndex specifies which sub system within 
                'that channel. The SensorIndex is generally used to select the sensor for which the serial number is 
                'requested, but it is ignored for the serial numbers of the controller or spectrometer channel elements. The scope 
                'for the channelIndex is 0 to (FIRemote.NumberOfSubSystems(myGuid) - 1] where myGuid targets a specific spectrometer channel. 
                For currChannelIndex As Integer = 0 To channelIndex
                    'Add the values to the listbox
                    ListBoxChannelSerialNumbers.Items.Add(("Sub System " & CStr(currChannelIndex + 1) & ": " & mFIRemote.MeasChannelHWSerialNumber(mSelectedMeasChannelOrSystemGuid, currChannelIndex, 0)))
                Next currChannelIndex
                enableChannelSerialNumberDisplay = True

                'Channels that support General Purpose IO can display their GPIO controls 
                'if the channel type supports it. GPIO controls are usually provided on 
                'channels that are connected to special hardware that permit their use. 
                'If this channel has GPIO controls, they can be enabled. 
                'If not, hide the GPIO controls.
                GroupBoxGeneralPurposeIO.Visible = (mFIRemote.GeneralPurposeIOIsSupported)
            End If

            ' Hide serial number information for system channels, show for spectrometers
            LabelSerialNumber.Visible = enableChannelSerialNumberDisplay
            ListBoxChannelSerialNumbers.Visible = enableChannelSerialNumberDisplay


            'Those controls which only apply to spectrometer channels must now be enabled and disabled depending
            'on whether the selected channel is for a system or a spectrometer channel
            ButtonAcquire.Enabled = Not mSelectedGuidIsForASystem
            ButtonAnalyze.Enabled = Not mSelectedGuidIsForASystem
            ButtonAcquireAndMeasure.Enabled = Not mSelectedGuidIsForASystem
            ButtonAcquireOnly.Enabled = Not mSelectedGuidIsForASystem

            'update measurement timing settings for newly selected channel/system
            UpdateMeasTiming()

            'Update the spectrum type members for each channel.
            UpdateSpecType()

            'Sample (or reference) specification is cleared in FIRemote when the 
            'channel is changed or when the current reference is changed, so make 
            'sure that the advanced sample spec measurement options are configured 
            'correctly.
            ComboBoxAcqManualTimingSpecIndex.SelectedIndex = 0

        Catch fre As FIRemote.ArgumentException
            System.Windows.Forms.MessageBox.Show("Invalid function argument. FIRemoteFunction parameter " + _
                                                fre.ParamName + " has the following error: " + fre.Message)
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("Exception caught! " + _
                            ex.ToString())
        End Try
    End Sub

    Private Sub ButtonSetOpticsConfig_Click(ByVal sender As Object, ByVal e As EventArgs)
        'Set and display the current reflection System Type
        Try
            If (mHasMultipleMeasurementChannels) Then
                ' This path maps the combo position through Enum.GetValues, which returns values
                ' sorted by value. The single-channel path below casts the position itself.
                mFIRemote.OpticsConfiguration(mSelectedMeasChannelOrSystemGuid) = CType([Enum].GetValues(GetType(FIRemote.OpticsConfigSystemTypes)).GetValue(ComboBoxOpticsConfig.SelectedIndex), FIRemote.OpticsConfigSystemTypes)
            Else
                mFIRemote.OpticsConfiguration = CType(ComboBoxOpticsConfig.SelectedIndex, FIRemote.OpticsConfigSystemTypes)
            End If
        Catch icase As FIRemote.IncompatibleHardwareException
            System.Windows.Forms.MessageBox.Show(icase.Message)
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("Exception caught! " + _
                ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Times repeated AcquireSpectrum calls on the selected channel and keeps each spectrum2 in
    ''' aggregatedData.
    ''' </summary>
    Private Sub ButtonAcquireOnly_Click(ByVal sender As Object, ByVal e As EventArgs)
        'Acquire spectrum from the instrument(s)
        Try
            Try
                Dim spectrum1 As Single() = Nothing
                Dim spectrum2 As Single() = Nothing

                Dim aggregatedData As New System.Collections.ObjectModel.Collection(Of Single())

                'Get the number of operations
                Dim numberOfOperations As Integer = 0
                ' InputBox returns an empty string on Cancel, which the check below turns into a
                ' quiet exit.
                Dim userInput = InputBox("Enter # spectra to acquire for test", "Acquisition Speed Test Setup", "100")

                If (String.IsNullOrEmpty(userInput.Trim())) Then
                    Exit Sub
                End If

                ' Parsed with the current culture. A non-integer entry shows a message and leaves
                ' before any acquisition.
                If Not (Integer.TryParse(userInput, numberOfOperations)) Then
                    MessageBox.Show("Invalid entry")
                    Exit Sub
                End If

                ' The outer Finally restores the cursor on every exit path, including the Exit Sub
                ' calls above.
                Me.Cursor = Cursors.WaitCursor
                Dim endTime As Date = Nothing
                ' The clock starts after the input dialog closes, so time spent in it is not
                ' counted.
                Dim startTime As Date = Date.Now()

                Dim currentAcquire As Integer = 0
                While (currentAcquire < numberOfOperations)
                    ' Cleared each pass so an array from an earlier pass is not carried into this
                    ' call.
                    spectrum2 = Nothing

                    If (mHasMultipleMeasurementChannels) Then
                        'For instruments with more than one channel (i.e. the FIR) obtain 
                        'an acquisition for just the user selected channel. 
                        mFIRemote.AcquireSpectrum(mSelectedMeasChannelOrSystemGuid, spectrum1, spectrum2, False)
                    Else
                        'For instruments with only one channel obtain an acquisition.
                        mFIRemote.AcquireSpectrum(spectrum1, spectrum2, False)
                    End If

                    'spectrum2 is retained for each acquisition.

                    aggregatedData.Add(spectrum2)

                    currentAcquire = currentAcquire + 1
                End While
                endTime = Date.Now()

                ' For example, 100 spectra in 2.5 s show 2.50 seconds, 25.0 ms per spectrum and
                ' 40.0 spectra per second. With 0 entered the loop is skipped, and the Double
                ' divisions give NaN or Infinity rather than an exception.
                MessageBox.Show(numberOfOperations.ToString() + " spectra have been successfully acquired. Total time to acquire spectra is " + endTime.Subtract(startTime).TotalSeconds.ToString("0.00") + " seconds. This works out to " + (endTime.Subtract(startTime).TotalMilliseconds / numberOfOperations).ToString("0.0") + " ms per spectrum or " + (numberOfOperations / endTime.Subtract(startTime).TotalSeconds).ToString("0.0") + " spectra per second.")

            Catch ae As FIRemote.AcquisitionException
                'Show a dialog when there's a problem acquiring data:
                If (ae.Type = FIRemote.AcquisitionException.ExceptionType.SpectrometerSaturation) Then
                    System.Windows.Forms.MessageBox.Show("Spectrometer saturation. Repeat baseline or reduce integration time if acquisition settings measurement timing is set to manual.")
                ElseIf (ae.Type = FIRemote.AcquisitionException.ExceptionType.InvalidAcquisitionSettings) Then
                    System.Windows.Forms.MessageBox.Show("Invalid acquisition settings. Verify that a valid baseline has been established.")
                ElseIf (ae.Type = FIRemote.AcquisitionException.ExceptionType.UnknownAcquisitionError) Then
                    System.Windows.Forms.MessageBox.Show("Unknown acquisition error.")
                End If

            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show("Exception caught! " + _
                                ex.ToString())
            End Try
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub 'ButtonAcquireOnly_Click


    ''' <summary>
    ''' Times repeated Measure calls on the selected channel and keeps every FIMeasResults in
    ''' allMeasResults.
    ''' </summary>
    Private Sub ButtonAcquireAndMeasure_Click( ByVal sender As Object,  ByVal e As EventArgs)
        'Acquire a spectrum into the active channel and measure it, repetitively
        Try
            Try
                Dim thisMeasResults As FIRemote.FIMeasResults = Nothing
                Dim allMeasResults As New System.Collections.ObjectModel.Collection(Of FIRemote.FIMeasResults)

                'Get the number of operations
                Dim numberOfOperations As Integer = 0
                Dim userInput = InputBox("Enter # measurements to perform for test", "Measurement Speed Test Setup", "20")

                If (String.IsNullOrEmpty(userInput.Trim())) Then
                    Exit Sub
                End If

                If Not (Integer.TryParse(userInput, numberOfOperations)) Then
                    MessageBox.Show("Invalid entry")
                    Exit Sub
                End If

                Me.Cursor = Cursors.WaitCursor

                'Authenticate the reflectance and background so data is retained
                '  in FIRemote in case the user wants to save it.
                Try
                    ' An IllegalCommandException here is swallowed, so the timing run still goes
                    ' ahead when authentication is refused.
                    If (mHasMultipleMeasurementChannels) Then
                        'For instruments with more than one channel (i.e. the FIR) 
                        'authenticate just the user selected channel. 
                        mFIRemote.AuthenticateRefBac(mSelectedMeasChannelOrSystemGuid)
                    Else
                        'For instruments with only one channel.
                        mFIRemote.AuthenticateRefBac()
                    End If
                Catch ice As FIRemote.IllegalCommandException
                End Try

                Dim endTime As Date = Nothing
                ' Taken after authentication, so that call is not part of the timed figures.
                Dim startTime As Date = Date.Now()

                Dim currentMeas As Integer = 0
                While (currentMeas < numberOfOperations)

                    If (mHasMultipleMeasurementChannels) Then
                        'For instruments with more than one channel (i.e. the FIR) perform 
                        'a measurement for just the user selected channel. The parameters 
                        '(false, false, false) are supplied to tell this measurement to 
                        ' not authenticate the data and also to not regrab the baseline 
                        ' (ignoring settings). This improves the measurement time.
                        thisMeasResults = mFIRemote.Measure(mSelectedMeasChannelOrSystemGuid, False, False, False)
                    Else
                        'For instruments with only one channel
                        thisMeasResults = mFIRemote.Measure(False, False, False)
                    End If

                    ' Store the data if desired
                    allMeasResults.Add(thisMeasResults)

                    currentMeas = currentMeas + 1
                End While

                endTime = Date.Now()

                ' For example, 20 measurements in 4 s show 4.00 seconds, 200.0 ms per measurement
                ' and 5.0 measurements per second.
                MessageBox.Show(numberOfOperations.ToString() + " measurements have been successfully performed. Total time to perform measurements is " + endTime.Subtract(startTime).TotalSeconds.ToString("0.00") + " seconds. This works out to " + (endTime.Subtract(startTime).TotalMilliseconds / numberOfOperations).ToString("0.0") + " ms per measurement or " + (numberOfOperations / endTime.Subtract(startTime).TotalSeconds).ToString("0.0") + " measurements per second.")


            Catch ae As FIRemote.AcquisitionException
                'Show a dialog when there's a problem acquiring data:
                If (ae.Type = FIRemote.AcquisitionException.ExceptionType.SpectrometerSaturation) Then
                    System.Windows.Forms.MessageBox.Show("Spectrometer saturation. Repeat baseline or reduce integration time if acquisition settings measurement timing is set to manual.")
                ElseIf (ae.Type = FIRemote.AcquisitionException.ExceptionType.InvalidAcquisitionSettings) Then
                    System.Windows.Forms.MessageBox.Show("Invalid acquisition settings. Verify that a valid baseline has been established.")
                ElseIf (ae.Type = FIRemote.AcquisitionException.ExceptionType.UnknownAcquisitionError) Then
                    System.Windows.Forms.MessageBox.Show("Unknown acquisition error.")
                End If

            Catch sae As FIRemote.SpectrumAnalysisException
                System.Windows.Forms.MessageBox.Show("Error attempting to analyze spectrum. Error message is:" + _
                                Environment.NewLine + Environment.NewLine + sae.Message)
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show("Exception caught! " + _
                                ex.ToString())
            End Try
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub 'ButtonAcquireAndMeasure_Click


    Private Sub RadioButtonUseOldSampleSpec_CheckedChanged( ByVal sender As Object,  ByVal e As EventArgs)
        ' The two radios are kept exclusive by hand here. Clearing one raises its CheckedChanged
        ' with Checked False, which does nothing, so there is no loop.
        If (RadioButtonUseOldSampleSpec.Checked) Then
            RadioButtonSpecifySampleReflectance.Checked = False
        End If
    End Sub

    Private Sub RadioButtonSpecifySampleReflectance_CheckedChanged( ByVal sender As Object,  ByVal e As EventArgs)
        If (RadioButtonSpecifySampleReflectance.Checked) Then
            RadioButtonUseOldSampleSpec.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Start and stop choose their overload by the number of systems, not channels.
    ''' </summary>
    Private Sub ButtonStartMonitoring_Click( ByVal sender As Object,  ByVal e As EventArgs)
        Try
            If (mHasMultipleMeasurementSystems) Then
                 mFIRemote.SystemStartMonitoring(mSelectedMeasChannelOrSystemGuid)
            Else
                 mFIRemote.SystemStartMonitoring()
            End If
        Catch ex As Exception
            MessageBox.Show("Exception caught! " + ex.ToString())
        End Try
    End Sub

    Private Sub ButtonStop_Click( ByVal sender As Object,  ByVal e As EventArgs)
        Try
            If (mHasMultipleMeasurementSystems) Then
                 mFIRemote.SystemStopMonitoring(mSelectedMeasChannelOrSystemGuid)
            Else
                mFIRemote.SystemStopMonitoring()
            End If
        Catch ex As Exception
            MessageBox.Show("Exception caught! " + ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Handles completed system measurements and can be called off the form's thread. It shows the
    ''' elapsed time and the first value of each channel in the monitor controls.
    ''' </summary>
    Private Sub SystemMeasurementCompletedHandler(ByVal systemGuid As Guid, ByVal theResults As FIRemote.FIMeasResultValuesOnly)
        'This method handles the trending completion event,

        'Since this example allows for spectrometer acquisition via the active 
        'spectrometer channel results will sometimes be generated directly via
        'a call to measure. This may happen while this event is firing. Since 
        'this code cannot cancel the call to measure responsible for a measurement
        ' resulting in a call to this handler, this code skips/ignores updates 
        'to the UI while a single system measure is in process.
        If (mSingleSystemMeasureInProcess) Then
            ' mSingleSystemMeasureInProcess is set only inside ButtonMeasure_Click and cleared in
            ' its Finally, so an exception from SystemMeasure cannot leave these updates
            ' suppressed.
            Exit Sub
        End If

        'Handle updating the form on the right thread
        If (Me.InvokeRequired()) Then
            'Build a delegate to get onto the form's thread.
            Dim theMethod As New SystemMeasurementCompletedHandlerDelegate(AddressOf SystemMeasurementCompletedHandler)
            ' VB array bounds are inclusive, so parameters(1) has two slots, 0 and 1, one for each
            ' handler argument. Invoke waits until the call has run on the form's thread, where it
            ' re-enters this method with InvokeRequired False.
            Dim parameters(1) As Object

            'Populate the parameters for the method call
            parameters(0) = systemGuid
            parameters(1) = theResults

            'Invoke the method on the forms thread.
            Invoke(theMethod, parameters)

            'Our work in this method is complete
            Exit Sub
        End If
        ' ------------------END OF CROSS THREAD CALL PROTECTION -------------------------

        ' Allow the results to update the display
        Dim index As Integer = theResults.ParamValues.Count - 1
        ' When ParamValues is empty, index is -1, the loop is skipped, and the results box is set
        ' to an empty string.
        Dim output As String = String.Empty
        Dim channelIndex As Integer

        ' Display the time of this measurement to show trending
        LabelMonitorElapsedTime.Text = theResults.ElapsedTime.ToString("0.0")

        ' Display the new thicknesses.
        For channelIndex = 0 To index
            ' The newline goes between entries and never before the first. Two channels show
            ' "Channel #1: …" and "Channel #2: …" on separate lines.
            If String.IsNullOrEmpty(output) = False Then
                output = output & Environment.NewLine
            End If
            ' Only element 0 of each channel's value array is shown.
            output = output & "Channel #" & (channelIndex + 1).ToString() & ": " & theResults.ParamValues(channelIndex)(0).ToString()
        Next

        TextBoxMonitorResults.Text = output
    End Sub

    Private Sub ButtonShowBaselineDialog_Click( ByVal sender As Object,  ByVal e As EventArgs)
        'Shows the baseline dialog to allow users to set the baseline and configure
        'any custom acquisition settings
        Try
            Dim showDialogResult As Boolean = False
            mFIRemote.BaselineShowDialog(showDialogResult)
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("Exception caught! " + _
                ex.ToString)
        End Try
    End Sub
End Class
