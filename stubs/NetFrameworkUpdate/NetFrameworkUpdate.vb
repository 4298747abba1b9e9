' Stand-in for the product's progress window that the installer lays in the target folder: shows the title and
' message it is given with a running bar until the custom action ends it.
' Usage: NetFrameworkUpdate.exe "<title>" "<message>"
Module NetFrameworkUpdate

    Sub Main(ByVal args As String())
        Dim theForm As New Form()
        Dim theLabel As New Label()
        Dim theBar As New ProgressBar()

        theForm.Text = If(args.Length > 0, args(0), String.Empty)
        theLabel.Text = If(args.Length > 1, args(1), String.Empty)
        theLabel.Dock = DockStyle.Fill
        theBar.Style = ProgressBarStyle.Marquee
        theBar.Dock = DockStyle.Bottom
        theForm.Controls.Add(theLabel)
        theForm.Controls.Add(theBar)
        theForm.Width = 420
        theForm.Height = 120
        Application.Run(theForm)
    End Sub

End Module
