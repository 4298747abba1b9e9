' Stand-in for Windows Installer's part in running the custom action: sets Context from key=value arguments,
' calls Install, Uninstall or Rollback on Installer1 and keeps the saved state between runs.
' Usage: InstallerHost.exe install|uninstall|rollback sourceDir=...\ targetDir=...\ commonDir=...\ allUsers=
Imports System.Collections
Imports System.Linq
Imports System.Configuration.Install
Imports System.Runtime.Serialization.Formatters.Binary

Module InstallerHost

    Function Main(ByVal args As String()) As Integer
        Dim theInstaller As New CustomActions.Installer1()
        Dim theStateFile As String = GetType(CustomActions.Installer1).Assembly.Location & ".InstallState"
        Dim theState As IDictionary = New Hashtable()

        theInstaller.Context = New InstallContext()
        For Each theArg As String In args.Skip(1)
            Dim theSplitAt As Integer = theArg.IndexOf("="c)
            theInstaller.Context.Parameters(theArg.Substring(0, theSplitAt)) = theArg.Substring(theSplitAt + 1)
        Next

        If IO.File.Exists(theStateFile) Then
            Using theStream As IO.Stream = IO.File.OpenRead(theStateFile)
                theState = DirectCast(New BinaryFormatter().Deserialize(theStream), IDictionary)
            End Using
        End If

        Select Case args(0).ToLowerInvariant()
            Case "install"
                theState = New Hashtable()
                theInstaller.Install(theState)
            Case "uninstall"
                theInstaller.Uninstall(theState)
            Case "rollback"
                theInstaller.Rollback(theState)
            Case Else
                Console.Error.WriteLine("Usage: InstallerHost.exe install|uninstall|rollback key=value ...")
                Return 2
        End Select

        Using theStream As IO.Stream = IO.File.Create(theStateFile)
            Call New BinaryFormatter().Serialize(theStream, theState)
        End Using
        Return 0
    End Function

End Module
