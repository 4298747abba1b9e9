' Stand-in for the instrument vendor's FIRemote library, which drives the measurement software and its
' spectrometers: it simulates one instrument in memory and computes every answer from what its caller gave it.
' FIREMOTE_CHANNELS (default 1), FIREMOTE_SYSTEMS (default 1) and FIREMOTE_HW (reflectance or rt) shape it.
Imports System.Collections.ObjectModel
Imports System.Globalization
Imports System.Numerics
Imports System.Windows.Forms

Namespace Filmetrics

    Public Class FIRemote
        Implements IDisposable

#Region "Types"

        Public Enum GraphicalUserInterfaceType
            WindowsForms = 0
            NoUserInterface = 1
        End Enum

        Public Enum GraphicalUserInterfaceStartupState
            Visible = 0
            Hidden = 1
        End Enum

        Public Enum ConstructorWarning
            None = 0
            UnknownHardwareSetting = 1
        End Enum

        Public Enum SpectrometerTypes
            AnyWavelength
            ShortWavelength
            LongWavelength
            ExtendedRange
        End Enum

        Public Enum SpectrometerIndex
            ShortWavelength = 0
            LongWavelength = 1
        End Enum

        Public Enum MeasurementTimingModes
            Recommended
            Maximum
            Manual
        End Enum

        Public Enum OpticsConfigSystemTypes
            None = -1
            ReflectionProbe = 0
            ReflectionTransmission
            TransmissionStage
            MicroscopeReflection
            MicroscopeTransmission
            ContactProbe
            ContactProbeAutoBaseline
            ContactStage
            ContactStageAutoBaseline
            CTMProbe
        End Enum

        Public Delegate Sub ShutdownRequestedHandler(ByVal e As FormClosingEventArgs)

        Public Event ShutdownRequested As ShutdownRequestedHandler
        Public Event SystemMeasurementCompleted(ByVal systemGuid As Guid, ByVal theResults As FIMeasResultValuesOnly)

        Public Class ArgumentException : Inherits System.ArgumentException
            Public Sub New(ByVal message As String, ByVal paramName As String)
                MyBase.New(message, paramName)
            End Sub
        End Class

        Public Class AcquisitionException : Inherits Exception
            Public Enum ExceptionType
                UnknownAcquisitionError
                SpectrometerSaturation
                InvalidAcquisitionSettings
                SpectrumAcquisitionError
            End Enum

            Public ReadOnly Property Type As ExceptionType

            Public Sub New(ByVal theType As ExceptionType, ByVal message As String)
                MyBase.New(message)
                Type = theType
            End Sub
        End Class

        Public Class FileNotFoundException : Inherits Exception
            Public Sub New(ByVal message As String)
                MyBase.New(message)
            End Sub
        End Class

        Public Class IllegalCommandException : Inherits Exception
            Public Sub New(ByVal message As String)
                MyBase.New(message)
            End Sub
        End Class

        Public Class IncompatibleHardwareException : Inherits Exception
            Public Sub New(ByVal message As String)
                MyBase.New(message)
            End Sub
        End Class

        ''' <summary>Background equal to the reference: the simulated instrument never raises it.</summary>
        Public Class InvalidBackgroundException : Inherits Exception
        End Class

        Public Class SpectrumAnalysisException : Inherits Exception
            Public Sub New(ByVal message As String)
                MyBase.New(message)
            End Sub
        End Class

        ''' <summary>A time-out: the simulated instrument never raises it.</summary>
        Public Class TimeOutException : Inherits Exception
        End Class

        Public Class FIMeasResults
            Public ReadOnly Property ResultsSummary As String

            Friend Sub New(ByVal summary As String)
                ResultsSummary = summary
            End Sub
        End Class

        Public Class FIMeasResultValuesOnly
            Public ReadOnly Property ElapsedTime As Single
            ''' <summary>One array per channel: its layer thicknesses in nm, top layer first.</summary>
            Public ReadOnly Property ParamValues As ReadOnlyCollection(Of Single())
            Private mSummary As String

            Friend Sub New(ByVal theElapsedTime As Single, ByVal theValues As IList(Of Single()), ByVal summary As String)
                ElapsedTime = theElapsedTime
                ParamValues = New ReadOnlyCollection(Of Single())(theValues)
                mSummary = summary
            End Sub

            Public Function GetResultsSummary(ByVal reparameterized As Boolean) As String
                Return mSummary
            End Function
        End Class

        Public Class FISpecDiagnosticsInfo
            Public IntegrationTime_ms As Double
            Public IntegrationTimeSample_ms As Double
            Public NumberOfCyclesToAverage As Integer
            Public PeakRawSample As Single
            Public PeakRawSampleWave As Single
            Public PeakRawReference As Single()
            Public PeakRawReferenceWave As Single()
            Public PeakRawBackground As Single
            Public PeakRawBackgroundWave As Single
            Public PeakRawTransCurvedR As Single
            Public PeakRawTransCurvedRWave As Single
            Public ReferenceMaterial As String
            Public HasDetectorTemperatureSensor As Boolean
            Public DetectorTemperature As Single
            Public HasSpectrometerTemperatureSensor As Boolean
            Public SpectrometerTemperature As Single
        End Class

        Public Class BaselineHardwareAdjustStatus
            Public Property NeedsPeriodicAdjustment As Boolean
            Public Property AdjustmentRequiredNow As Boolean
            Public Property AdjustmentRecommendedNow As Boolean
            Public Property TimeToNextRecommendedAdjustmentHours As Double
            Public Property AdjustmentPeriodHours As Double
        End Class

        Public Class FIRecipeInfo
            Private mText As String

            Friend Sub New(ByVal theText As String)
                mText = theText
            End Sub

            Public Overrides Function ToString() As String
                Return mText
            End Function
        End Class

        Private Enum RecipeModes
            Thickness
            SpectrumAnalysis
        End Enum

        Private Class Layer
            Public Material As String
            Public Thickness As Single
            Public N As Single
            Public Roughness As Single
        End Class

        Private Class Spectrum
            Public Wavelengths As Single()
            Public Values As Single()
            Public IsReflectance As Boolean = True
            Public WavelengthsT As Single()
            Public ValuesT As Single()
        End Class

        Private Class Channel
            Public Guid As Guid = Guid.NewGuid()
            Public HWName As String
            Public IsRT As Boolean
            Public Optics As OpticsConfigSystemTypes
            Public SpecType As SpectrometerTypes = SpectrometerTypes.ShortWavelength
            Public TimingMode As MeasurementTimingModes = MeasurementTimingModes.Recommended
            Public IntegrationTime_ms As Double() = {5.0, 20.0}
            Public IntegrationCycles As Integer() = {1, 1}
            Public MaximumSamplingTime As Double = 250.0
            Public UseStandard As Boolean
            Public SubtractBackground As Boolean = True
            Public GPIO As Byte
            Public RangeStart As Single = 200.0F
            Public RangeEnd As Single = 1100.0F
            Public RecipeName As String = String.Empty
            Public RecipeMode As RecipeModes = RecipeModes.Thickness
            Public Layers As New List(Of Layer)({New Layer With {.Material = "SiO2", .Thickness = 500.0F, .N = 1.46F, .Roughness = 0.0F}})
            Public Current As Spectrum
            Public History As New List(Of FIMeasResults)
            ' Baseline in progress, then the committed one
            Public RefMat As String = String.Empty
            Public HasSample, HasOldSample, HasReference, HasReferenceT, HasBackground As Boolean
            Public RawSample, RawReference, RawBackground As Single()
            Public Committed As Boolean
            Public CommittedAt As DateTime
            Public CommittedRefMat As String
            Public CommittedRaw As Single()()
            Public AdjustInhibit, AdjustRequested As Boolean
        End Class

        Private Class MeasSystem
            Public Guid As Guid = Guid.NewGuid()
            Public Name As String
            Public HWName As String
            Public AutoSave As Boolean
            Public AutoSaveBase As String = String.Empty
            Public Monitoring As Boolean
            Public Latest As FIMeasResultValuesOnly
            Public Started As Diagnostics.Stopwatch
            Public Timer As Threading.Timer
        End Class

#End Region

        Private Const mkPoints As Integer = 1024
        Private Const mkSubstrateN As Double = 3.88
        Private Const mkCountsPerMs As Double = 400.0
        Private Const mkMaxCounts As Double = 65535.0
        Private Const mkDarkCounts As Double = 120.0
        Private Const mkUnsubtractedOffset As Single = 0.01F
        Private Const mkAdjustPeriodHours As Double = 24.0
        Private Const mkMonitorPeriod_ms As Integer = 500
        Private Const mkMaxThickness As Single = 3000.0F

        Private ReadOnly mLock As New Object
        Private mChannels As New List(Of Channel)
        Private mSystems As New List(Of MeasSystem)
        Private mActiveChannel As Channel
        Private mActiveSystem As MeasSystem
        Private mWindow As Form
        Private mWindowLabel As Label
        Private mDisposed As Boolean

        Public Property SampleID As String = "Sample"
        Public Property OperatorID As String = "Operator"
        Public Property RecipePathCustom As String = String.Empty
        Public Property MaterialPathCustom As String = String.Empty

        Public Sub New(ByVal interfaceType As GraphicalUserInterfaceType, ByVal startupState As GraphicalUserInterfaceStartupState,
                       ByVal windowState As FormWindowState, ByRef warning As ConstructorWarning, ByRef warningMessage As String)
            Dim theHW As String = If(Environment.GetEnvironmentVariable("FIREMOTE_HW"), "reflectance")
            warning = ConstructorWarning.None
            warningMessage = String.Empty
            If theHW <> "reflectance" AndAlso theHW <> "rt" Then
                warning = ConstructorWarning.UnknownHardwareSetting
                warningMessage = "Unknown hardware '" & theHW & "': using reflectance hardware."
                theHW = "reflectance"
            End If

            For theIndex As Integer = 1 To EnvironmentCount("FIREMOTE_CHANNELS", 1, 1)
                mChannels.Add(New Channel With {.HWName = If(theHW = "rt", "RT", "R") & "-" & theIndex.ToString(), .IsRT = (theHW = "rt"),
                                                .Optics = If(theHW = "rt", OpticsConfigSystemTypes.None, OpticsConfigSystemTypes.ReflectionProbe)})
            Next
            For theIndex As Integer = 1 To EnvironmentCount("FIREMOTE_SYSTEMS", 1, 0)
                mSystems.Add(New MeasSystem With {.Name = "System " & theIndex.ToString(), .HWName = "Monitor-" & theIndex.ToString()})
            Next
            mActiveChannel = mChannels(0)
            mActiveSystem = If(mSystems.Count > 0, mSystems(0), Nothing)

            If interfaceType = GraphicalUserInterfaceType.WindowsForms Then
                mWindow = New Form With {.Text = "FIRemote", .Width = 360, .Height = 120, .WindowState = windowState}
                mWindowLabel = New Label With {.Dock = DockStyle.Fill}
                mWindow.Controls.Add(mWindowLabel)
                AddHandler mWindow.FormClosing, AddressOf WindowClosing
                UpdateWindow()
                If startupState = GraphicalUserInterfaceStartupState.Visible Then mWindow.Show()
            End If
        End Sub

        Private Shared Function EnvironmentCount(ByVal name As String, ByVal theDefault As Integer, ByVal theLeast As Integer) As Integer
            Dim theValue As Integer
            If Integer.TryParse(Environment.GetEnvironmentVariable(name), theValue) AndAlso theValue >= theLeast Then Return theValue
            Return theDefault
        End Function

#Region "Channels and systems"

        Public ReadOnly Property NumberOfChannels As Integer
            Get
                Return mChannels.Count
            End Get
        End Property

        Public ReadOnly Property NumberOfSystems As Integer
            Get
                Return mSystems.Count
            End Get
        End Property

        Public ReadOnly Property MeasSystemGuids As ReadOnlyCollection(Of Guid)
            Get
                Return New ReadOnlyCollection(Of Guid)(mSystems.Select(Function(s) s.Guid).ToList())
            End Get
        End Property

        Public Function MeasChannelGuid(ByVal hwChannelIndex As Integer) As Guid
            Return mChannels(hwChannelIndex).Guid
        End Function

        Public Function MeasSystemGuid(ByVal systemIndex As Integer) As Guid
            Return mSystems(systemIndex).Guid
        End Function

        Public Function MeasChannelName(ByVal guid As Guid) As String
            ChannelOf(guid)
            Return String.Empty
        End Function

        Public Function MeasChannelHWName(ByVal guid As Guid) As String
            Return ChannelOf(guid).HWName
        End Function

        Public Function MeasSystemName(ByVal guid As Guid) As String
            Return SystemOf(guid).Name
        End Function

        Public Function MeasSystemHWName(ByVal guid As Guid) As String
            Return SystemOf(guid).HWName
        End Function

        Public Function NumberOfSubSystems(ByVal guid As Guid) As Integer
            Return 1 + SpectrometerCount(ChannelOf(guid))
        End Function

        ''' <summary>Sub system 0 is the controller, the others the spectrometers; the sensor index plays no part.</summary>
        Public Function MeasChannelHWSerialNumber(ByVal guid As Guid, ByVal hwChannelIndex As Integer, ByVal sensorIndex As Integer) As String
            Dim theChannel As Channel = ChannelOf(guid)
            If hwChannelIndex < 0 OrElse hwChannelIndex >= NumberOfSubSystems(guid) Then
                Throw New ArgumentException("No such sub system.", "hwChannelIndex")
            End If
            Return theChannel.HWName & If(hwChannelIndex = 0, "-C", "-S" & hwChannelIndex.ToString())
        End Function

        Public Sub ActivateChannelDisplayTab(ByVal guid As Guid)
            mActiveChannel = ChannelOf(guid)
            UpdateWindow()
        End Sub

        Public Sub ActivateMonitorDisplayTab()
        End Sub

        Public Sub ActivateMonitorDisplayTab(ByVal guid As Guid)
            mActiveSystem = SystemOf(guid)
        End Sub

        Private Function ChannelOf(ByVal guid As Guid) As Channel
            For Each theChannel As Channel In mChannels
                If theChannel.Guid = guid Then Return theChannel
            Next
            SystemOf(guid)
            Return mChannels(0)
        End Function

        Private Function SystemOf(ByVal guid As Guid) As MeasSystem
            For Each theSystem As MeasSystem In mSystems
                If theSystem.Guid = guid Then Return theSystem
            Next
            Throw New ArgumentException("Unknown channel or system " & guid.ToString() & ".", "guid")
        End Function

        Private Shared Function SpectrometerCount(ByVal theChannel As Channel) As Integer
            Return If(theChannel.SpecType = SpectrometerTypes.ExtendedRange, 2, 1)
        End Function

#End Region

#Region "Acquisition settings"

        Public Property SpectrometerType As SpectrometerTypes
            Get
                Return mActiveChannel.SpecType
            End Get
            Set(ByVal value As SpectrometerTypes)
                mActiveChannel.SpecType = value
                mActiveChannel.RangeStart = RangeOf(value)(0)
                mActiveChannel.RangeEnd = RangeOf(value)(1)
            End Set
        End Property

        Public Property MeasurementTimingMode As MeasurementTimingModes
            Get
                Return mActiveChannel.TimingMode
            End Get
            Set(ByVal value As MeasurementTimingModes)
                mActiveChannel.TimingMode = value
            End Set
        End Property

        ''' <summary>Without a spectrometer index: every spectrometer of the active channel.</summary>
        Public WriteOnly Property IntegrationTime_ms As Double
            Set(ByVal value As Double)
                If value <= 0 Then Throw New ArgumentException("The integration time must be above 0 ms.", "IntegrationTime_ms")
                mActiveChannel.IntegrationTime_ms = {value, value}
            End Set
        End Property

        Public ReadOnly Property IntegrationTime_ms(ByVal guid As Guid, ByVal specIndex As SpectrometerIndex) As Double
            Get
                Return ChannelOf(guid).IntegrationTime_ms(CheckedIndex(specIndex))
            End Get
        End Property

        Public WriteOnly Property IntegrationCycles As Integer
            Set(ByVal value As Integer)
                If value < 1 Then Throw New ArgumentException("At least one cycle is needed.", "IntegrationCycles")
                mActiveChannel.IntegrationCycles = {value, value}
            End Set
        End Property

        Public ReadOnly Property IntegrationCycles(ByVal guid As Guid, ByVal specIndex As SpectrometerIndex) As Integer
            Get
                Return ChannelOf(guid).IntegrationCycles(CheckedIndex(specIndex))
            End Get
        End Property

        Private Shared Function CheckedIndex(ByVal specIndex As SpectrometerIndex) As Integer
            If specIndex <> SpectrometerIndex.ShortWavelength AndAlso specIndex <> SpectrometerIndex.LongWavelength Then
                Throw New ArgumentException("No such spectrometer.", "specIndex")
            End If
            Return CInt(specIndex)
        End Function

        Public Property MaximumSamplingTime As Double
            Get
                Return mActiveChannel.MaximumSamplingTime
            End Get
            Set(ByVal value As Double)
                If value <= 0 Then Throw New ArgumentException("The sampling time must be above 0 ms.", "MaximumSamplingTime")
                mActiveChannel.MaximumSamplingTime = value
            End Set
        End Property

        Public Property OpticsConfiguration As OpticsConfigSystemTypes
            Get
                Return mActiveChannel.Optics
            End Get
            Set(ByVal value As OpticsConfigSystemTypes)
                SetOptics(mActiveChannel, value)
            End Set
        End Property

        Public Property OpticsConfiguration(ByVal guid As Guid) As OpticsConfigSystemTypes
            Get
                Return ChannelOf(guid).Optics
            End Get
            Set(ByVal value As OpticsConfigSystemTypes)
                SetOptics(ChannelOf(guid), value)
            End Set
        End Property

        Private Shared Sub SetOptics(ByVal theChannel As Channel, ByVal value As OpticsConfigSystemTypes)
            If theChannel.IsRT Then Throw New IncompatibleHardwareException("The R and T hardware has no optics configuration.")
            If value < OpticsConfigSystemTypes.ReflectionProbe OrElse value > OpticsConfigSystemTypes.CTMProbe Then
                Throw New ArgumentException("Unknown optics configuration.", "value")
            End If
            theChannel.Optics = value
        End Sub

        Public Sub SetUseStandardAndBackground(ByVal useStandard As Boolean, ByVal subtractBackground As Boolean)
            mActiveChannel.UseStandard = useStandard
            mActiveChannel.SubtractBackground = subtractBackground
        End Sub

        Public ReadOnly Property GeneralPurposeIOIsSupported As Boolean
            Get
                Return True
            End Get
        End Property

        Public Sub GeneralPurposeIOSetValue(ByVal value As Byte)
            mActiveChannel.GPIO = value
        End Sub

        Public Function GeneralPurposeIOReadValue() As Byte
            Return mActiveChannel.GPIO
        End Function

#End Region

#Region "Baseline"

        Public Sub BaselineSetRefMat(ByVal refMat As String)
            If String.IsNullOrEmpty(refMat) Then Throw New ArgumentException("The reference material is empty.", "refMat")
            mActiveChannel.RefMat = refMat
        End Sub

        Public Sub BaselineAcquireSpectrumFromSample()
            BaselineAcquireSpectrumFromSample(mActiveChannel.Guid)
        End Sub

        Public Sub BaselineAcquireSpectrumFromSample(ByVal guid As Guid)
            Dim theChannel As Channel = ChannelOf(guid)
            CheckSaturation(theChannel)
            theChannel.RawSample = Raw(theChannel, SimulatedReflectance(theChannel, Wavelengths(theChannel.SpecType)))
            theChannel.HasSample = True
            theChannel.HasOldSample = True
            theChannel.HasReference = False
            theChannel.HasBackground = False
        End Sub

        Public Sub BaselineAcquireReference()
            BaselineAcquireReference(mActiveChannel.Guid)
        End Sub

        Public Sub BaselineAcquireReference(ByVal guid As Guid)
            Dim theChannel As Channel = ChannelOf(guid)
            If Not theChannel.HasSample Then
                Throw New AcquisitionException(AcquisitionException.ExceptionType.SpectrumAcquisitionError, "No sample spectrum in this baseline: acquire the sample first.")
            End If
            AcquireReference(theChannel)
        End Sub

        Public Sub BaselineAcquireReference(ByVal sampleReflectance As Single)
            BaselineAcquireReference(mActiveChannel.Guid, sampleReflectance)
        End Sub

        Public Sub BaselineAcquireReference(ByVal guid As Guid, ByVal sampleReflectance As Single)
            If sampleReflectance < 0 OrElse sampleReflectance > 1 Then
                Throw New ArgumentException("The sample reflectance must lie between 0 and 1.", "sampleReflectance")
            End If
            AcquireReference(ChannelOf(guid))
        End Sub

        Public Sub BaselineAcquireReferenceUsingOldSampleReflectance()
            BaselineAcquireReferenceUsingOldSampleReflectance(mActiveChannel.Guid)
        End Sub

        Public Sub BaselineAcquireReferenceUsingOldSampleReflectance(ByVal guid As Guid)
            Dim theChannel As Channel = ChannelOf(guid)
            If Not theChannel.HasOldSample Then
                Throw New AcquisitionException(AcquisitionException.ExceptionType.SpectrumAcquisitionError, "No earlier sample spectrum to use.")
            End If
            AcquireReference(theChannel)
        End Sub

        Private Sub AcquireReference(ByVal theChannel As Channel)
            CheckSaturation(theChannel)
            Dim theWavelengths As Single() = Wavelengths(theChannel.SpecType)
            theChannel.RawReference = Raw(theChannel, theWavelengths.Select(Function(w) 1.0F).ToArray())
            theChannel.HasReference = True
            theChannel.HasReferenceT = False
            theChannel.HasBackground = False
        End Sub

        Public Sub BaselineAcquireReferenceT()
            If Not mActiveChannel.IsRT Then Throw New IncompatibleHardwareException("Only the R and T hardware acquires a T reference.")
            If Not mActiveChannel.HasReference Then Throw New IllegalCommandException("Acquire the reference first.")
            mActiveChannel.HasReferenceT = True
        End Sub

        Public Sub BaselineAcquireBackgroundAfterRef()
            BaselineAcquireBackgroundAfterRef(mActiveChannel.Guid)
        End Sub

        Public Sub BaselineAcquireBackgroundAfterRef(ByVal guid As Guid)
            Dim theChannel As Channel = ChannelOf(guid)
            If Not theChannel.HasReference Then
                Throw New AcquisitionException(AcquisitionException.ExceptionType.SpectrumAcquisitionError, "No reference spectrum in this baseline: acquire the reference first.")
            End If
            theChannel.RawBackground = Raw(theChannel, Wavelengths(theChannel.SpecType).Select(Function(w) 0.0F).ToArray())
            theChannel.HasBackground = True
        End Sub

        Public Sub BaselineCommit()
            BaselineCommit(mActiveChannel.Guid)
        End Sub

        Public Sub BaselineCommit(ByVal guid As Guid)
            Dim theChannel As Channel = ChannelOf(guid)
            If Not (theChannel.HasReference AndAlso theChannel.HasBackground) Then
                Throw New IllegalCommandException("A baseline needs a reference and a background before it is committed.")
            End If
            theChannel.Committed = True
            theChannel.CommittedAt = DateTime.Now
            theChannel.CommittedRefMat = theChannel.RefMat
            theChannel.CommittedRaw = {theChannel.RawSample, theChannel.RawReference, theChannel.RawBackground}
            theChannel.HasSample = False
            theChannel.HasReference = False
            theChannel.HasBackground = False
            theChannel.AdjustRequested = False
        End Sub

        ''' <summary>Recovers the committed baseline: the steps taken since are dropped.</summary>
        Public Sub AuthenticateRefBac()
            AuthenticateRefBac(mActiveChannel.Guid)
        End Sub

        Public Sub AuthenticateRefBac(ByVal guid As Guid)
            Dim theChannel As Channel = ChannelOf(guid)
            If Not theChannel.Committed Then Throw New IllegalCommandException("There is no committed baseline to recover.")
            theChannel.RefMat = theChannel.CommittedRefMat
            theChannel.RawSample = theChannel.CommittedRaw(0)
            theChannel.RawReference = theChannel.CommittedRaw(1)
            theChannel.RawBackground = theChannel.CommittedRaw(2)
            theChannel.HasSample = False
            theChannel.HasReference = False
            theChannel.HasBackground = False
        End Sub

        Public Sub BaselineShowDialog(ByRef dialogResult As Boolean)
            Dim theChannel As Channel = mActiveChannel
            Using theDialog As New Form With {.Text = "Baseline", .Width = 380, .Height = 200, .FormBorderStyle = FormBorderStyle.FixedDialog}
                Dim theOK As New Button With {.Text = "OK", .DialogResult = Windows.Forms.DialogResult.OK, .Dock = DockStyle.Bottom}
                Dim theCancel As New Button With {.Text = "Cancel", .DialogResult = Windows.Forms.DialogResult.Cancel, .Dock = DockStyle.Bottom}
                theDialog.Controls.Add(New Label With {.Dock = DockStyle.Fill, .Text =
                    "Channel: " & theChannel.HWName & Environment.NewLine &
                    "Reference material: " & theChannel.RefMat & Environment.NewLine &
                    "Sample: " & theChannel.HasSample.ToString() & ", reference: " & theChannel.HasReference.ToString() &
                    ", background: " & theChannel.HasBackground.ToString() & Environment.NewLine &
                    "Committed: " & If(theChannel.Committed, theChannel.CommittedAt.ToString(CultureInfo.InvariantCulture), "no")})
                theDialog.Controls.Add(theOK)
                theDialog.Controls.Add(theCancel)
                theDialog.AcceptButton = theOK
                theDialog.CancelButton = theCancel
                dialogResult = (theDialog.ShowDialog() = Windows.Forms.DialogResult.OK)
            End Using
        End Sub

        Public WriteOnly Property BaselineHardwareAdjustInhibit As Boolean
            Set(ByVal value As Boolean)
                mActiveChannel.AdjustInhibit = value
            End Set
        End Property

        Public WriteOnly Property BaselineHardwareAdjustRequested As Boolean
            Set(ByVal value As Boolean)
                mActiveChannel.AdjustRequested = value
            End Set
        End Property

        Public Function GetBaselineHardwareAdjustStatus() As BaselineHardwareAdjustStatus
            Return GetBaselineHardwareAdjustStatus(mActiveChannel.Guid)
        End Function

        Public Function GetBaselineHardwareAdjustStatus(ByVal guid As Guid) As BaselineHardwareAdjustStatus
            Dim theChannel As Channel = ChannelOf(guid)
            Dim theTimeToNext As Double = 0.0
            If theChannel.Committed Then
                theTimeToNext = Math.Max(0.0, mkAdjustPeriodHours - (DateTime.Now - theChannel.CommittedAt).TotalHours)
            End If
            Return New BaselineHardwareAdjustStatus With {
                .NeedsPeriodicAdjustment = Not theChannel.AdjustInhibit,
                .AdjustmentRequiredNow = theChannel.AdjustRequested,
                .AdjustmentRecommendedNow = Not theChannel.AdjustInhibit AndAlso theTimeToNext <= 0.0,
                .TimeToNextRecommendedAdjustmentHours = theTimeToNext,
                .AdjustmentPeriodHours = mkAdjustPeriodHours}
        End Function

        Public ReadOnly Property SpectrometerDiagnostics As FISpecDiagnosticsInfo()
            Get
                Dim theChannel As Channel = mActiveChannel
                Dim theWavelengths As Single() = Wavelengths(theChannel.SpecType)
                Dim theRaw As Single()() = If(theChannel.CommittedRaw, New Single()() {Nothing, Nothing, Nothing})
                Dim theInfos As New List(Of FISpecDiagnosticsInfo)
                For theIndex As Integer = 0 To SpectrometerCount(theChannel) - 1
                    Dim theSpec As Integer = If(theChannel.SpecType = SpectrometerTypes.LongWavelength, 1, theIndex)
                    Dim theInfo As New FISpecDiagnosticsInfo With {
                        .IntegrationTime_ms = theChannel.IntegrationTime_ms(theSpec),
                        .IntegrationTimeSample_ms = theChannel.MaximumSamplingTime,
                        .NumberOfCyclesToAverage = theChannel.IntegrationCycles(theSpec),
                        .PeakRawReference = {0.0F}, .PeakRawReferenceWave = {0.0F},
                        .ReferenceMaterial = theChannel.CommittedRefMat}
                    Dim theRange As Single() = If(theChannel.SpecType = SpectrometerTypes.ExtendedRange, RangeOf(If(theSpec = 0, SpectrometerTypes.ShortWavelength, SpectrometerTypes.LongWavelength)), RangeOf(theChannel.SpecType))
                    Peak(theRaw(0), theWavelengths, theRange, theInfo.PeakRawSample, theInfo.PeakRawSampleWave)
                    Peak(theRaw(1), theWavelengths, theRange, theInfo.PeakRawReference(0), theInfo.PeakRawReferenceWave(0))
                    Peak(theRaw(2), theWavelengths, theRange, theInfo.PeakRawBackground, theInfo.PeakRawBackgroundWave)
                    theInfos.Add(theInfo)
                Next
                Return theInfos.ToArray()
            End Get
        End Property

        Private Shared Sub Peak(ByVal theRaw As Single(), ByVal theWavelengths As Single(), ByVal theRange As Single(), ByRef thePeak As Single, ByRef theWave As Single)
            If theRaw Is Nothing Then Return
            For theIndex As Integer = 0 To theRaw.Length - 1
                If theRaw(theIndex) > thePeak AndAlso theWavelengths(theIndex) >= theRange(0) AndAlso theWavelengths(theIndex) <= theRange(1) Then
                    thePeak = theRaw(theIndex)
                    theWave = theWavelengths(theIndex)
                End If
            Next
        End Sub

#End Region

#Region "Layers and recipes"

        Public Sub SetThickness(ByVal layerID As Integer, ByVal thickness As Single)
            SetThickness(mActiveChannel.Guid, layerID, thickness)
        End Sub

        Public Sub SetThickness(ByVal guid As Guid, ByVal layerID As Integer, ByVal thickness As Single)
            If thickness < 0 OrElse thickness > mkMaxThickness Then Throw New ArgumentException("The thickness must be from 0 to " & mkMaxThickness.ToString() & " nm.", "thickness")
            LayerOf(guid, layerID).Thickness = thickness
        End Sub

        Public Sub SetN(ByVal layerID As Integer, ByVal n As Single)
            SetN(mActiveChannel.Guid, layerID, n)
        End Sub

        Public Sub SetN(ByVal guid As Guid, ByVal layerID As Integer, ByVal n As Single)
            If n < 1 Then Throw New ArgumentException("The refractive index must be at least 1.", "n")
            LayerOf(guid, layerID).N = n
        End Sub

        Public Sub SetRoughness(ByVal layerID As Integer, ByVal roughness As Single)
            SetRoughness(mActiveChannel.Guid, layerID, roughness)
        End Sub

        Public Sub SetRoughness(ByVal guid As Guid, ByVal layerID As Integer, ByVal roughness As Single)
            If roughness < 0 Then Throw New ArgumentException("The roughness must not be negative.", "roughness")
            LayerOf(guid, layerID).Roughness = roughness
        End Sub

        Public Sub SetMaterial(ByVal layerID As Integer, ByVal material As String)
            SetMaterial(mActiveChannel.Guid, layerID, material)
        End Sub

        Public Sub SetMaterial(ByVal guid As Guid, ByVal layerID As Integer, ByVal material As String)
            If String.IsNullOrEmpty(material) Then Throw New ArgumentException("The material is empty.", "material")
            LayerOf(guid, layerID).Material = material
        End Sub

        Private Function LayerOf(ByVal guid As Guid, ByVal layerID As Integer) As Layer
            Dim theChannel As Channel = ChannelOf(guid)
            If layerID < 1 OrElse layerID > theChannel.Layers.Count Then
                Throw New ArgumentException("There is no layer " & layerID.ToString() & ".", "layerID")
            End If
            Return theChannel.Layers(layerID - 1)
        End Function

        Public Sub SetAnalysisWavelengthRange(ByVal startWavelength As Single, ByVal endWavelength As Single)
            SetAnalysisWavelengthRange(mActiveChannel.Guid, startWavelength, endWavelength)
        End Sub

        Public Sub SetAnalysisWavelengthRange(ByVal guid As Guid, ByVal startWavelength As Single, ByVal endWavelength As Single)
            Dim theChannel As Channel = ChannelOf(guid)
            Dim theRange As Single() = RangeOf(theChannel.SpecType)
            If startWavelength < theRange(0) OrElse startWavelength >= endWavelength Then
                Throw New ArgumentException("The start must lie from " & theRange(0).ToString() & " nm and before the end.", "startWavelength")
            End If
            If endWavelength > theRange(1) Then
                Throw New ArgumentException("The end must lie up to " & theRange(1).ToString() & " nm.", "endWavelength")
            End If
            theChannel.RangeStart = startWavelength
            theChannel.RangeEnd = endWavelength
        End Sub

        Public ReadOnly Property RecipePath As String
            Get
                Return If(String.IsNullOrEmpty(RecipePathCustom), DefaultPath("Recipes"), RecipePathCustom)
            End Get
        End Property

        Public ReadOnly Property MaterialPath As String
            Get
                Return If(String.IsNullOrEmpty(MaterialPathCustom), DefaultPath("Materials"), MaterialPathCustom)
            End Get
        End Property

        Private Shared Function DefaultPath(ByVal theFolder As String) As String
            Return IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "FIRemote", theFolder)
        End Function

        Public Sub SetRecipe(ByVal recipeName As String)
            SetRecipe(mActiveChannel.Guid, recipeName)
        End Sub

        Public Sub SetRecipe(ByVal guid As Guid, ByVal recipeName As String)
            Dim theChannel As Channel = ChannelOf(guid)
            SetRecipe(theChannel, recipeName, theChannel.RecipeMode)
        End Sub

        Public Sub SetRecipeThickness(ByVal recipeName As String)
            SetRecipe(mActiveChannel, recipeName, RecipeModes.Thickness)
        End Sub

        Public Sub SetRecipeThickness(ByVal guid As Guid, ByVal recipeName As String)
            SetRecipe(ChannelOf(guid), recipeName, RecipeModes.Thickness)
        End Sub

        Public Sub SetRecipeSpectrumAnalysis(ByVal recipeName As String)
            SetRecipe(mActiveChannel, recipeName, RecipeModes.SpectrumAnalysis)
        End Sub

        Public Sub SetRecipeSpectrumAnalysis(ByVal guid As Guid, ByVal recipeName As String)
            SetRecipe(ChannelOf(guid), recipeName, RecipeModes.SpectrumAnalysis)
        End Sub

        Private Sub SetRecipe(ByVal theChannel As Channel, ByVal recipeName As String, ByVal theMode As RecipeModes)
            CheckNotMonitoring()
            Dim theFile As String = IO.Path.Combine(RecipePath, recipeName & If(theMode = RecipeModes.Thickness, ".fitrp", ".fitra"))
            If Not IO.File.Exists(theFile) Then Throw New FileNotFoundException("Recipe file " & theFile & " not found.")
            theChannel.RecipeName = recipeName
            theChannel.RecipeMode = theMode
        End Sub

        Public Sub SetRecipeModeToThickness()
            CheckNotMonitoring()
            mActiveChannel.RecipeMode = RecipeModes.Thickness
        End Sub

        Public Sub SetRecipeModeToSpectrumAnalysis()
            CheckNotMonitoring()
            mActiveChannel.RecipeMode = RecipeModes.SpectrumAnalysis
        End Sub

        Private Sub CheckNotMonitoring()
            If mSystems.Any(Function(s) s.Monitoring) Then Throw New IllegalCommandException("Recipes can't be changed while a system monitors.")
        End Sub

        Public ReadOnly Property RecipeInfo As FIRecipeInfo
            Get
                Dim theChannel As Channel = mActiveChannel
                Dim theText As New Text.StringBuilder
                theText.AppendLine("Recipe: " & If(theChannel.RecipeName = String.Empty, "(none)", theChannel.RecipeName))
                theText.AppendLine("Mode: " & theChannel.RecipeMode.ToString())
                For theIndex As Integer = 0 To theChannel.Layers.Count - 1
                    Dim theLayer As Layer = theChannel.Layers(theIndex)
                    theText.AppendLine("Layer " & (theIndex + 1).ToString() & ": " & theLayer.Material & ", " & theLayer.Thickness.ToString("0.0") &
                                       " nm, n=" & theLayer.N.ToString("0.000") & ", roughness " & theLayer.Roughness.ToString("0.0") & " nm")
                Next
                theText.AppendLine("Analysis range: " & theChannel.RangeStart.ToString("0") & " - " & theChannel.RangeEnd.ToString("0") & " nm")
                theText.Append("Use standard: " & theChannel.UseStandard.ToString() & ", subtract background: " & theChannel.SubtractBackground.ToString())
                Return New FIRecipeInfo(theText.ToString())
            End Get
        End Property

#End Region

#Region "Spectra, analysis and measurement"

        Public Sub AcquireSpectrum(ByRef wavelengths As Single(), ByRef values As Single(), ByRef isReflectance As Boolean)
            AcquireSpectrum(mActiveChannel.Guid, wavelengths, values, isReflectance)
        End Sub

        Public Sub AcquireSpectrum(ByVal guid As Guid, ByRef wavelengths As Single(), ByRef values As Single(), ByRef isReflectance As Boolean)
            Dim theSpectrum As Spectrum = Acquire(ChannelOf(guid))
            wavelengths = theSpectrum.Wavelengths
            values = theSpectrum.Values
            isReflectance = theSpectrum.IsReflectance
        End Sub

        Public Sub AcquireSpectrum(ByVal guid As Guid, ByRef isReflectance As Boolean, ByRef wavelengths As Single(), ByRef values As Single())
            AcquireSpectrum(guid, wavelengths, values, isReflectance)
        End Sub

        ''' <summary>The second (T) arrays are filled only where the hardware or optics measure R and T.</summary>
        Public Sub AcquireSpectrum(ByRef wavelengths As Single(), ByRef values As Single(), ByRef wavelengthsT As Single(), ByRef valuesT As Single(), ByRef isReflectance As Boolean)
            Dim theSpectrum As Spectrum = Acquire(mActiveChannel)
            wavelengths = theSpectrum.Wavelengths
            values = theSpectrum.Values
            wavelengthsT = theSpectrum.WavelengthsT
            valuesT = theSpectrum.ValuesT
            isReflectance = theSpectrum.IsReflectance
        End Sub

        Private Function Acquire(ByVal theChannel As Channel) As Spectrum
            If Not theChannel.Committed Then
                Throw New AcquisitionException(AcquisitionException.ExceptionType.InvalidAcquisitionSettings, "No committed baseline.")
            End If
            CheckSaturation(theChannel)
            Dim theSpectrum As New Spectrum With {.Wavelengths = Wavelengths(theChannel.SpecType)}
            Dim theR As Single() = SimulatedReflectance(theChannel, theSpectrum.Wavelengths)
            Dim theOffset As Single = If(theChannel.SubtractBackground, 0.0F, mkUnsubtractedOffset)
            If theChannel.Optics = OpticsConfigSystemTypes.TransmissionStage OrElse theChannel.Optics = OpticsConfigSystemTypes.MicroscopeTransmission Then
                theSpectrum.Values = theR.Select(Function(r) 1.0F - r + theOffset).ToArray()
                theSpectrum.IsReflectance = False
            Else
                theSpectrum.Values = theR.Select(Function(r) r + theOffset).ToArray()
            End If
            If theChannel.IsRT OrElse theChannel.Optics = OpticsConfigSystemTypes.ReflectionTransmission Then
                theSpectrum.WavelengthsT = theSpectrum.Wavelengths
                theSpectrum.ValuesT = theR.Select(Function(r) 1.0F - r + theOffset).ToArray()
            End If
            SyncLock mLock
                theChannel.Current = theSpectrum
            End SyncLock
            Return theSpectrum
        End Function

        Private Shared Sub CheckSaturation(ByVal theChannel As Channel)
            If theChannel.TimingMode = MeasurementTimingModes.Manual AndAlso theChannel.IntegrationTime_ms.Max() * mkCountsPerMs > mkMaxCounts Then
                Throw New AcquisitionException(AcquisitionException.ExceptionType.SpectrometerSaturation, "Spectrometer saturated.")
            End If
        End Sub

        Public Function AnalyzeSpectrum(ByVal authenticate As Boolean) As FIMeasResults
            Return AnalyzeSpectrum(mActiveChannel.Guid, authenticate)
        End Function

        Public Function AnalyzeSpectrum(ByVal guid As Guid, ByVal authenticate As Boolean) As FIMeasResults
            Dim theChannel As Channel = ChannelOf(guid)
            Dim theLines As String() = Nothing
            Analyze(theChannel, theLines)
            Dim theResults As New FIMeasResults(Summary("Channel: " & theChannel.HWName, theLines))
            If authenticate Then
                theChannel.History.Add(theResults)
                UpdateWindow()
            End If
            Return theResults
        End Function

        Public Function Measure(ByVal authenticate As Boolean, Optional ByVal regrabBaseline As Boolean = True, Optional ByVal applySettings As Boolean = True) As FIMeasResults
            Return Measure(mActiveChannel.Guid, authenticate, regrabBaseline, applySettings)
        End Function

        Public Function Measure(ByVal guid As Guid, ByVal authenticate As Boolean, Optional ByVal regrabBaseline As Boolean = True, Optional ByVal applySettings As Boolean = True) As FIMeasResults
            Acquire(ChannelOf(guid))
            Return AnalyzeSpectrum(guid, authenticate)
        End Function

        ''' <summary>
        ''' Thickness mode: the top layer's thickness that fits the current spectrum best over the analysis range, the
        ''' others as they stand, then the goodness of fit. Spectrum analysis mode: minimum, maximum and mean in range.
        ''' </summary>
        Private Function Analyze(ByVal theChannel As Channel, ByRef theLines As String()) As Single()
            Dim theSpectrum As Spectrum
            Dim theLayers As List(Of Layer)
            SyncLock mLock
                theSpectrum = theChannel.Current
                theLayers = theChannel.Layers.Select(Function(l) New Layer With {.Material = l.Material, .Thickness = l.Thickness, .N = l.N, .Roughness = l.Roughness}).ToList()
            End SyncLock
            If theSpectrum Is Nothing Then Throw New SpectrumAnalysisException("There is no spectrum to analyze.")

            Dim theIndexes As Integer() = Enumerable.Range(0, theSpectrum.Wavelengths.Length).Where(
                Function(i) theSpectrum.Wavelengths(i) >= theChannel.RangeStart AndAlso theSpectrum.Wavelengths(i) <= theChannel.RangeEnd).ToArray()
            If theIndexes.Length < 2 Then Throw New SpectrumAnalysisException("The spectrum holds no points in the analysis range.")
            Dim theWavelengths As Single() = theIndexes.Select(Function(i) theSpectrum.Wavelengths(i)).ToArray()
            Dim theValues As Single() = theIndexes.Select(Function(i) theSpectrum.Values(i)).ToArray()

            If theChannel.RecipeMode = RecipeModes.SpectrumAnalysis Then
                Dim theStatistics As Single() = {theValues.Min(), theValues.Max(), theValues.Average()}
                theLines = {"Minimum = " & (theStatistics(0) * 100).ToString("0.00") & " %",
                            "Maximum = " & (theStatistics(1) * 100).ToString("0.00") & " %",
                            "Mean = " & (theStatistics(2) * 100).ToString("0.00") & " %"}
                Return theStatistics
            End If

            Dim theMeasured As Single() = If(theSpectrum.IsReflectance, theValues, theValues.Select(Function(t) 1.0F - t).ToArray())
            Dim theBest As Single = 0.0F
            Dim theBestError As Double = Double.MaxValue
            Dim theStep As Single = 2.0F
            Dim theLow As Single = 0.0F
            Dim theHigh As Single = mkMaxThickness
            For thePass As Integer = 1 To 3
                Dim theThickness As Single = theLow
                While theThickness <= theHigh
                    theLayers(0).Thickness = theThickness
                    Dim theModel As Single() = Reflectance(theLayers, theWavelengths)
                    Dim theError As Double = 0.0
                    For theIndex As Integer = 0 To theModel.Length - 1
                        theError += (CDbl(theModel(theIndex)) - theMeasured(theIndex)) ^ 2
                    Next
                    If theError < theBestError Then
                        theBestError = theError
                        theBest = theThickness
                    End If
                    theThickness += theStep
                End While
                theLow = Math.Max(0.0F, theBest - theStep)
                theHigh = theBest + theStep
                theStep /= 20.0F
            Next
            theLines = {"Layer 1 (" & theLayers(0).Material & ") thickness = " & theBest.ToString("0.0") & " nm",
                        "Goodness of fit = " & Math.Max(0.0, 1.0 - Math.Sqrt(theBestError / theValues.Length) * 10).ToString("0.0000")}
            Return {theBest}
        End Function

        Private Function Summary(ByVal theHeading As String, ByVal theLines As IEnumerable(Of String)) As String
            Dim theText As New Text.StringBuilder("{\rtf1\ansi ")
            For Each theLine As String In {theHeading, "Sample ID: " & SampleID, "Operator ID: " & OperatorID}.Concat(theLines)
                theText.Append(theLine.Replace("\", "\\").Replace("{", "\{").Replace("}", "\}")).Append("\par ")
            Next
            Return theText.Append("}").ToString()
        End Function

        Public Sub SaveSpectrum(ByVal fileName As String)
            IO.File.WriteAllBytes(fileName, SaveSpectrumToBuffer())
        End Sub

        ''' <summary>Plain text: R or T on the first line, then a line per point, wavelength and value.</summary>
        Public Function SaveSpectrumToBuffer() As Byte()
            Dim theSpectrum As Spectrum = mActiveChannel.Current
            If theSpectrum Is Nothing Then Throw New IllegalCommandException("There is no spectrum to save.")
            Dim theText As New Text.StringBuilder(If(theSpectrum.IsReflectance, "R", "T") & ControlChars.Lf)
            For theIndex As Integer = 0 To theSpectrum.Wavelengths.Length - 1
                theText.Append(theSpectrum.Wavelengths(theIndex).ToString("R", CultureInfo.InvariantCulture)).Append(ControlChars.Tab)
                theText.Append(theSpectrum.Values(theIndex).ToString("R", CultureInfo.InvariantCulture)).Append(ControlChars.Lf)
            Next
            Return Text.Encoding.ASCII.GetBytes(theText.ToString())
        End Function

        Public Sub OpenSpectrum(ByVal fileName As String)
            If Not IO.File.Exists(fileName) Then Throw New FileNotFoundException("Spectrum file " & fileName & " not found.")
            OpenSpectrumFromBuffer(IO.File.ReadAllBytes(fileName))
        End Sub

        Public Sub OpenSpectrumFromBuffer(ByVal buffer As Byte())
            Dim theLines As String() = Text.Encoding.ASCII.GetString(buffer).Split({ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            If theLines.Length = 0 OrElse (theLines(0) <> "R" AndAlso theLines(0) <> "T") Then Throw New ArgumentException("Line 1 is not R or T.", "buffer")
            Dim theSpectrum As New Spectrum With {.IsReflectance = (theLines(0) = "R"), .Wavelengths = New Single(theLines.Length - 2) {}, .Values = New Single(theLines.Length - 2) {}}
            For theIndex As Integer = 1 To theLines.Length - 1
                Dim theFields As String() = theLines(theIndex).Split(ControlChars.Tab)
                If theFields.Length <> 2 OrElse
                    Not Single.TryParse(theFields(0), NumberStyles.Float, CultureInfo.InvariantCulture, theSpectrum.Wavelengths(theIndex - 1)) OrElse
                    Not Single.TryParse(theFields(1), NumberStyles.Float, CultureInfo.InvariantCulture, theSpectrum.Values(theIndex - 1)) Then
                    Throw New ArgumentException("Line " & (theIndex + 1).ToString() & " is not a wavelength and a value.", "buffer")
                End If
            Next
            SyncLock mLock
                mActiveChannel.Current = theSpectrum
            End SyncLock
        End Sub

        Public Sub HistoryDeleteAllResults()
            mActiveChannel.History.Clear()
            UpdateWindow()
        End Sub

#End Region

#Region "Monitoring"

        Public Property SystemAutoSave As Boolean
            Get
                Return mActiveSystem.AutoSave
            End Get
            Set(ByVal value As Boolean)
                mActiveSystem.AutoSave = value
            End Set
        End Property

        Public ReadOnly Property SystemAutoSave(ByVal guid As Guid) As Boolean
            Get
                Return SystemOf(guid).AutoSave
            End Get
        End Property

        Public Property SystemAutoSaveBaseFileNameAndPath As String
            Get
                Return mActiveSystem.AutoSaveBase
            End Get
            Set(ByVal value As String)
                mActiveSystem.AutoSaveBase = value
            End Set
        End Property

        Public ReadOnly Property SystemAutoSaveBaseFileNameAndPath(ByVal guid As Guid) As String
            Get
                Return SystemOf(guid).AutoSaveBase
            End Get
        End Property

        Public Sub SystemStartMonitoring()
            SystemStartMonitoring(mActiveSystem.Guid)
        End Sub

        Public Sub SystemStartMonitoring(ByVal guid As Guid)
            Dim theSystem As MeasSystem = SystemOf(guid)
            If mChannels.Any(Function(c) Not c.Committed) Then
                Throw New AcquisitionException(AcquisitionException.ExceptionType.InvalidAcquisitionSettings, "Every channel needs a committed baseline before monitoring.")
            End If
            If theSystem.Monitoring Then Return
            theSystem.Monitoring = True
            theSystem.Started = Diagnostics.Stopwatch.StartNew()
            theSystem.Timer = New Threading.Timer(Sub(state) MonitorTick(theSystem), Nothing, mkMonitorPeriod_ms, mkMonitorPeriod_ms)
        End Sub

        Public Sub SystemStopMonitoring()
            SystemStopMonitoring(mActiveSystem.Guid)
        End Sub

        Public Sub SystemStopMonitoring(ByVal guid As Guid)
            StopMonitoring(SystemOf(guid))
        End Sub

        Private Shared Sub StopMonitoring(ByVal theSystem As MeasSystem)
            theSystem.Monitoring = False
            If theSystem.Timer IsNot Nothing Then theSystem.Timer.Dispose()
            theSystem.Timer = Nothing
        End Sub

        Public Function SystemMeasure() As FIMeasResultValuesOnly
            Return SystemMeasure(mActiveSystem.Guid)
        End Function

        Public Function SystemMeasure(ByVal guid As Guid) As FIMeasResultValuesOnly
            Dim theSystem As MeasSystem = SystemOf(guid)
            If Not theSystem.Monitoring Then Throw New IllegalCommandException("The system is not monitoring.")
            SyncLock theSystem
                If theSystem.Latest Is Nothing Then MonitorMeasure(theSystem)
                Return theSystem.Latest
            End SyncLock
        End Function

        ''' <summary>Measures every channel once; a tick still running makes the next one wait its turn.</summary>
        Private Sub MonitorTick(ByVal theSystem As MeasSystem)
            Dim theResults As FIMeasResultValuesOnly
            If Not Threading.Monitor.TryEnter(theSystem) Then Return
            Try
                If Not theSystem.Monitoring Then Return
                theResults = MonitorMeasure(theSystem)
            Catch theException As Exception
                ' A failed acquisition or analysis drops this tick; monitoring goes on.
                Return
            Finally
                Threading.Monitor.Exit(theSystem)
            End Try
            If theSystem.Monitoring Then RaiseEvent SystemMeasurementCompleted(theSystem.Guid, theResults)
        End Sub

        Private Function MonitorMeasure(ByVal theSystem As MeasSystem) As FIMeasResultValuesOnly
            Dim theValues As New List(Of Single())
            Dim theLines As New List(Of String)
            For Each theChannel As Channel In mChannels
                Acquire(theChannel)
                Dim theChannelLines As String() = Nothing
                theValues.Add(Analyze(theChannel, theChannelLines))
                theLines.Add("Channel: " & theChannel.HWName)
                theLines.AddRange(theChannelLines)
            Next
            Dim theElapsed As Single = CSng(theSystem.Started.Elapsed.TotalSeconds)
            theSystem.Latest = New FIMeasResultValuesOnly(theElapsed, theValues, Summary("System: " & theSystem.HWName, theLines))
            If theSystem.AutoSave Then
                IO.File.AppendAllText(theSystem.AutoSaveBase & ".csv", String.Join(",", {theElapsed.ToString("0.000", CultureInfo.InvariantCulture), SampleID, OperatorID}.Concat(
                    theValues.Select(Function(v) v(0).ToString("0.0", CultureInfo.InvariantCulture)))) & Environment.NewLine)
            End If
            Return theSystem.Latest
        End Function

#End Region

#Region "Simulated sample and spectrometers"

        Private Shared Function RangeOf(ByVal theType As SpectrometerTypes) As Single()
            Select Case theType
                Case SpectrometerTypes.LongWavelength
                    Return {900.0F, 1700.0F}
                Case SpectrometerTypes.ExtendedRange
                    Return {200.0F, 1700.0F}
                Case Else
                    Return {200.0F, 1100.0F}
            End Select
        End Function

        Private Shared Function Wavelengths(ByVal theType As SpectrometerTypes) As Single()
            Dim theRange As Single() = RangeOf(theType)
            Return Enumerable.Range(0, mkPoints).Select(Function(i) theRange(0) + (theRange(1) - theRange(0)) * i / (mkPoints - 1)).ToArray()
        End Function

        Private Function SimulatedReflectance(ByVal theChannel As Channel, ByVal theWavelengths As Single()) As Single()
            SyncLock mLock
                Return Reflectance(theChannel.Layers, theWavelengths)
            End SyncLock
        End Function

        ''' <summary>
        ''' Normal-incidence reflectance of the layer stack (layer 1 on top) on silicon, by thin-film interference with
        ''' a constant n; each layer's roughness damps the reflection at its top surface.
        ''' </summary>
        Private Shared Function Reflectance(ByVal theLayers As IList(Of Layer), ByVal theWavelengths As Single()) As Single()
            Dim theR(theWavelengths.Length - 1) As Single
            For theIndex As Integer = 0 To theWavelengths.Length - 1
                Dim theWave As Double = theWavelengths(theIndex)
                Dim theBelowN As Double = mkSubstrateN
                Dim theAmplitude As Complex = Complex.Zero
                For theLayer As Integer = theLayers.Count - 1 To -1 Step -1
                    Dim theUpperN As Double = If(theLayer >= 0, theLayers(theLayer).N, 1.0)
                    Dim theInterface As Double = (theUpperN - theBelowN) / (theUpperN + theBelowN)
                    If theLayer + 1 < theLayers.Count Then
                        theInterface *= Math.Exp(-2.0 * (2.0 * Math.PI * theUpperN * theLayers(theLayer + 1).Roughness / theWave) ^ 2)
                    End If
                    If theLayer + 1 = theLayers.Count Then
                        theAmplitude = theInterface
                    Else
                        Dim thePhase As Complex = Complex.Exp(New Complex(0.0, 4.0 * Math.PI * theBelowN * theLayers(theLayer + 1).Thickness / theWave))
                        theAmplitude = (theInterface + theAmplitude * thePhase) / (1.0 + theInterface * theAmplitude * thePhase)
                    End If
                    theBelowN = theUpperN
                Next
                theR(theIndex) = CSng(theAmplitude.Magnitude ^ 2)
            Next
            Return theR
        End Function

        ''' <summary>Raw counts: lamp profile of the spectrometer times the integration time, plus the dark counts.</summary>
        Private Shared Function Raw(ByVal theChannel As Channel, ByVal theReflectance As Single()) As Single()
            Dim theWavelengths As Single() = Wavelengths(theChannel.SpecType)
            Return Enumerable.Range(0, theWavelengths.Length).Select(Function(i)
                                                                         Dim theLong As Boolean = theWavelengths(i) > 1100.0F OrElse theChannel.SpecType = SpectrometerTypes.LongWavelength
                                                                         Dim theLamp As Double = Math.Exp(-((theWavelengths(i) - If(theLong, 1300.0, 600.0)) / 300.0) ^ 2)
                                                                         Dim theTime As Double = theChannel.IntegrationTime_ms(If(theLong, 1, 0))
                                                                         Return CSng(Math.Min(mkMaxCounts, mkDarkCounts + mkCountsPerMs * theTime * theLamp * theReflectance(i)))
                                                                     End Function).ToArray()
        End Function

#End Region

#Region "Window"

        Public WriteOnly Property GUIVisible As Boolean
            Set(ByVal value As Boolean)
                If mWindow IsNot Nothing Then mWindow.Visible = value
            End Set
        End Property

        Private Sub UpdateWindow()
            If mWindowLabel Is Nothing Then Return
            mWindowLabel.Text = "Active channel: " & mActiveChannel.HWName & Environment.NewLine & "Results in history: " & mActiveChannel.History.Count.ToString()
        End Sub

        ''' <summary>The user closing the window asks the program to shut down; it stays open when the program cancels.</summary>
        Private Sub WindowClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
            If mDisposed Then Return
            RaiseEvent ShutdownRequested(e)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            mDisposed = True
            For Each theSystem As MeasSystem In mSystems
                StopMonitoring(theSystem)
            Next
            If mWindow IsNot Nothing Then mWindow.Dispose()
        End Sub

#End Region

    End Class

End Namespace
