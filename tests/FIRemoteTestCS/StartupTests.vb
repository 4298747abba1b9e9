Imports System.Reflection
Imports System.Windows.Forms
Imports FIRemoteTestCS

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test starts the application either as the VB runtime would or through FormDriver, supplying
''' hardware and system and channel counts. Each then checks the measurement-channel list and
''' whether the Monitor tab is present. Parallel test execution is disabled for the assembly because
''' environment variables are shared across the whole process.
''' </summary>
Public Class StartupTests

    <Fact>
    Public Sub MyApplicationOpensTheDefaultFormOnTheInstrumentsSystemsAndChannels()
        ' Two channels and one system give the three expected items: the system entry, then R-1
        ' and R-2.
        Environment.SetEnvironmentVariable("FIREMOTE_CHANNELS", "2")
        Environment.SetEnvironmentVariable("FIREMOTE_SYSTEMS", "1")
        Environment.SetEnvironmentVariable("FIREMOTE_HW", "reflectance")
        Dim theApplication As New Global.FIRemoteTestCS.My.MyApplication()
        ' OnCreateMainForm and MainForm are non-public, so reflection runs this startup step and
        ' reads back the form it picked.
        theApplication.GetType().GetMethod("OnCreateMainForm", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(theApplication, Nothing)
        Dim theForm As FormFIRemote = DirectCast(theApplication.GetType().GetProperty("MainForm", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(theApplication), FormFIRemote)
        Assert.Same(FormFIRemote.DefaultInstance, theForm)
        Try
            theForm.Show()
            Assert.Equal({"System 1 - Monitor-1", "R-1", "R-2"}, theForm.ComboMeasChannel.Items.Cast(Of String)())
            Assert.Contains(theForm.TabPageMonitor, theForm.TabControlCommandCategories.TabPages.Cast(Of TabPage)())
            Assert.Equal("Active Measurement Channel Or System", theForm.GroupBoxActiveRemoteMeasChannel.Text)
        Finally
            ' Closing in Finally disposes the shown form even when an assertion fails.
            theForm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub UnknownHardwareShowsTheConstructorWarning()
        Using theDriver As New FormDriver(hardware:="laser")
            Assert.Equal({"Startup warning. Message is: Unknown hardware 'laser': using reflectance hardware."}, theDriver.Messages)
            ' After the reflectance fallback, index 1 holds the first channel, R-1.
            Assert.Equal("R-1", theDriver.Form.ComboMeasChannel.Items(1))
        End Using
    End Sub

    <Fact>
    Public Sub WithoutASystemTheMonitorTabIsHidden()
        Using theDriver As New FormDriver(systems:=0)
            ' With zero systems, no system entry comes before R-1.
            Assert.Equal({"R-1"}, theDriver.Form.ComboMeasChannel.Items.Cast(Of String)())
            Assert.DoesNotContain(theDriver.Form.TabPageMonitor, theDriver.Form.TabControlCommandCategories.TabPages.Cast(Of TabPage)())
        End Using
    End Sub

End Class
