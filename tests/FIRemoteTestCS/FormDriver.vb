Imports System.Reflection
Imports System.Windows.Forms
Imports FIRemoteTestCS

''' <summary>
''' Opens FormFIRemote on the test's thread as the program does (New, then Show runs Load) on an instrument shaped by
''' the stand-in's environment settings, and answers each modal window that a handler opens: a message box's text (any
''' other window's title) goes to Messages, an input or file box gets the next queued text, then the queued button or
''' else OK, Yes, Save or Open is clicked.
''' </summary>
Friend Class FormDriver
    Implements IDisposable

    Public ReadOnly Form As FormFIRemote
    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly mAnswers As New Queue(Of String())
    Private ReadOnly mTimer As New Timer With {.Interval = 20}

    Public Sub New(Optional ByVal channels As Integer = 1, Optional ByVal systems As Integer = 1, Optional ByVal hardware As String = "reflectance")
        Environment.SetEnvironmentVariable("FIREMOTE_CHANNELS", channels.ToString())
        Environment.SetEnvironmentVariable("FIREMOTE_SYSTEMS", systems.ToString())
        Environment.SetEnvironmentVariable("FIREMOTE_HW", hardware)
        AddHandler mTimer.Tick, AddressOf AnswerDialogs
        mTimer.Start()
        Form = New FormFIRemote()
        Form.Show()
        Application.DoEvents()
    End Sub

    ''' <summary>Queues the answer to the next modal window: text to type (Nothing: none) and the button to click.</summary>
    Public Sub Answer(ByVal typed As String, Optional ByVal button As String = Nothing)
        mAnswers.Enqueue({typed, button})
    End Sub

    ''' <summary>Brings the button's tab pages to the front, clicks it and gives the messages shown meanwhile.</summary>
    Public Function Click(ByVal theButton As Button) As List(Of String)
        Messages.Clear()
        Dim theParent As Control = theButton.Parent
        While theParent IsNot Nothing
            Dim thePage As TabPage = TryCast(theParent, TabPage)
            If thePage IsNot Nothing AndAlso DirectCast(thePage.Parent, TabControl).SelectedTab IsNot thePage Then
                DirectCast(thePage.Parent, TabControl).SelectedTab = thePage
            End If
            theParent = theParent.Parent
        End While
        Application.DoEvents()
        theButton.PerformClick()
        Application.DoEvents()
        Return Messages
    End Function

    ''' <summary>The last message shown by a click, or Nothing.</summary>
    Public Function ClickMessage(ByVal theButton As Button) As String
        Return Click(theButton).LastOrDefault()
    End Function

    ''' <summary>Picks a channel or system by its name in the combo, as a user does.</summary>
    Public Sub Pick(ByVal name As String)
        Form.ComboMeasChannel.SelectedItem = name
        Application.DoEvents()
    End Sub

    ''' <summary>Sample, reference, background and commit on the Baseline tab, for the selected channel.</summary>
    Public Sub CommitBaseline()
        For Each theButton As Button In {Form.ButtonAcquireSample, Form.ButtonAcquireReference, Form.ButtonAcquireBackground, Form.ButtonBaselineCommit}
            Assert.Empty(Click(theButton))
        Next
    End Sub

    ''' <summary>Pumps the form's messages until the condition holds or the time runs out.</summary>
    Public Shared Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 10) As Boolean
        Dim theEnd As DateTime = DateTime.Now.AddSeconds(seconds)
        While Not condition() AndAlso DateTime.Now < theEnd
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Return condition()
    End Function

    ''' <summary>The instrument's own window, while it is open.</summary>
    Public Shared Function InstrumentWindow() As Form
        Return Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Text = "FIRemote")
    End Function

    Private Sub AnswerDialogs(ByVal sender As Object, ByVal e As EventArgs)
        For Each theDialog As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToArray()
            Dim theText As FieldInfo = theDialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            Messages.Add(If(theText Is Nothing, theDialog.Text, CStr(theText.GetValue(theDialog))))
            Dim theAnswer As String() = If(mAnswers.Count > 0, mAnswers.Dequeue(), {Nothing, Nothing})
            Dim theControls As Control() = theDialog.Controls.Cast(Of Control)().ToArray()
            If theAnswer(0) IsNot Nothing Then
                theControls.First(Function(c) TypeOf c Is TextBox OrElse (TypeOf c Is ComboBox AndAlso DirectCast(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown)).Text = theAnswer(0)
            End If
            Dim theButtons As Button() = theControls.OfType(Of Button)().ToArray()
            Dim theButton As Button = If(theButtons.FirstOrDefault(Function(b) b.Text = theAnswer(1)),
                                         theButtons.FirstOrDefault(Function(b) {"OK", "Yes", "Save", "Open"}.Contains(b.Text)))
            theButton.PerformClick()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Form.IsDisposed Then Form.Close()
        Form.Dispose()
        mTimer.Dispose()
        Application.DoEvents()
    End Sub

End Class
