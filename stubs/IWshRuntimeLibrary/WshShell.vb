' Stand-in for Windows Script Host's COM library (IWshRuntimeLibrary, ProgId WScript.Shell): only the members the custom action calls.
Imports System.Runtime.InteropServices

Namespace IWshRuntimeLibrary

    Public Interface WshShell
        ReadOnly Property SpecialFolders As IWshCollection
        Function CreateShortcut(ByVal pathLink As String) As Object
    End Interface

    Public Interface IWshCollection
        Function Item(ByVal index As Object) As Object
    End Interface

    Public Interface IWshShortcut
        Property TargetPath As String
        Property Description As String
        Sub Save()
    End Interface

    <ProgId("WScript.Shell")> Public Class WshShellClass
        Implements WshShell

        Public ReadOnly Property SpecialFolders As IWshCollection Implements WshShell.SpecialFolders
            Get
                Return New WshSpecialFolders
            End Get
        End Property

        Public Function CreateShortcut(ByVal pathLink As String) As Object Implements WshShell.CreateShortcut
            Return New WshShortcut(pathLink)
        End Function

        ''' <summary>
        ''' Runs the command line (program, then its arguments, their backslashes kept as on Windows) and, when asked to
        ''' wait, returns its exit code; else 0.
        ''' </summary>
        Public Function Run(ByVal command As String, Optional ByVal windowStyle As Object = Nothing, Optional ByVal waitOnReturn As Object = Nothing) As Integer
            Dim theCommand As String = command.Trim
            Dim theSplitAt As Integer = theCommand.IndexOf(" "c)
            Dim theStartInfo As New Diagnostics.ProcessStartInfo(theCommand, String.Empty)
            If theSplitAt > 0 Then
                theStartInfo = New Diagnostics.ProcessStartInfo(theCommand.Substring(0, theSplitAt), theCommand.Substring(theSplitAt + 1).Replace("\", "\\"))
            End If
            theStartInfo.UseShellExecute = False
            Dim theProcess As Diagnostics.Process = Diagnostics.Process.Start(theStartInfo)
            If waitOnReturn IsNot Nothing AndAlso CBool(waitOnReturn) Then
                theProcess.WaitForExit()
                Return theProcess.ExitCode
            End If
            Return 0
        End Function
    End Class

    Friend Class WshSpecialFolders
        Implements IWshCollection

        ''' <summary>
        ''' Knows the all-users desktop by its Windows Script Host name; any other name gives an empty string.
        ''' </summary>
        Public Function Item(ByVal index As Object) As Object Implements IWshCollection.Item
            If CStr(index) = "AllUsersDesktop" Then
                Return Environment.GetFolderPath(Environment.SpecialFolder.CommonDesktopDirectory)
            End If
            Return String.Empty
        End Function
    End Class

    ''' <summary>
    ''' A shortcut file here is plain text: the target path, then the description.
    ''' </summary>
    Friend Class WshShortcut
        Implements IWshShortcut

        Private mPathLink As String

        Public Sub New(ByVal pathLink As String)
            mPathLink = pathLink
        End Sub

        Public Property TargetPath As String Implements IWshShortcut.TargetPath
        Public Property Description As String Implements IWshShortcut.Description

        Public Sub Save() Implements IWshShortcut.Save
            IO.File.WriteAllLines(mPathLink, New String() {TargetPath, Description})
        End Sub
    End Class

End Namespace
