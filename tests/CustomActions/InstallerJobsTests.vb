Imports System.Collections
Imports System.Configuration.Install
Imports CustomActions

''' <summary>
''' Install, Uninstall and Rollback through Installer1 with Context set as Windows Installer sets it, on a setup
''' folder made here. regsvr32.exe and icacls must be on PATH (the README's test command puts the stand-ins there).
''' </summary>
Public Class InstallerJobsTests
    Implements IDisposable

    ''' <summary>
    ''' Every baseline name laid below uses this fixed serial, so assertions can build the expected
    ''' names.
    ''' </summary>
    Private Const mkGuid As String = "0a1b2c3d-0000-0000-0000-000000000001"
    ''' <summary>
    ''' Setup, target and common folders all sit under one root per test, so Dispose removes them
    ''' with a single delete.
    ''' </summary>
    Private ReadOnly mRoot As String = Path.Combine(Path.GetTempPath(), "ca-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly mSetup As String = Path.Combine(mRoot, "setup")
    Private ReadOnly mTarget As String = Path.Combine(mRoot, "target")
    Private ReadOnly mCommon As String = Path.Combine(mRoot, "common")
    ''' <summary>
    ''' Install's desktop shortcut is expected here. It lies outside mRoot, so Dispose deletes it on
    ''' its own.
    ''' </summary>
    Private ReadOnly mDesktopLink As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Desktop), "MyClient.exe.lnk")

    Public Sub New()
        ' The source tree holds each file kind Install sorts. Each file's content is its relative
        ' path. The baselines have a gap at index 2, a named Blue set and a controller file.
        For Each theFile As String In {"StdRecipes/a.fitrp", "StdMaterials/SiO2.fimat", "ExampleSpectra/ex.fmspe",
                                       "CustomRecipes/c.fitrp", "CustomRecipes/d.fibr", "CustomClient/MyClient.exe",
                                       "CustomClient/FIRemoteTestCS.exe", "Help/Manual.chm", "SpecData/Spec_" & mkGuid & "_0.fmsdf",
                                       "SpecData/Spec_" & mkGuid & "_1.fmsdf", "SpecData/Spec_" & mkGuid & "_3.fmsdf",
                                       "SpecData/Spec_" & mkGuid & "_Blue_0.fmsdf", "SpecData/Con_" & mkGuid & ".fmcdf"}
            Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(mSetup, theFile)))
            File.WriteAllText(Path.Combine(mSetup, theFile), theFile)
        Next
        ' The installer lays the product's files, the progress window among them, before the custom action runs.
        Directory.CreateDirectory(mTarget)
        ' The progress window is copied from the test output. One test deletes it to make Install
        ' log a failure.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "NetFrameworkUpdate.exe"), Path.Combine(mTarget, "NetFrameworkUpdate.exe"))
        Directory.CreateDirectory(Path.GetDirectoryName(mDesktopLink))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' File.Delete does not throw when the file is missing, so tests that make no shortcut
        ' still clean up.
        File.Delete(mDesktopLink)
        Directory.Delete(mRoot, True)
    End Sub

    Private Function NewInstaller() As Installer1
        Dim theInstaller As New Installer1()
        theInstaller.Context = New InstallContext()
        ' Folders end in a backslash, as Windows Installer passes them. commonDir names the same
        ' folder as mCommon.
        theInstaller.Context.Parameters("sourceDir") = mSetup & "\"
        theInstaller.Context.Parameters("targetDir") = mTarget & "\"
        theInstaller.Context.Parameters("commonDir") = mRoot & "\common\"
        theInstaller.Context.Parameters("allUsers") = ""
        Return theInstaller
    End Function

    Private Function Common(ByVal ParamArray theParts As String()) As String
        ' Builds a path under the common folder from the given parts.
        Return Path.Combine({mCommon}.Concat(theParts).ToArray())
    End Function

    <Fact>
    Public Sub Install_LaysEachFileWhereItBelongs()
        ' A recorder put before icacls on PATH keeps the grant that Install asks for.
        Dim thePath As String = Environment.GetEnvironmentVariable("PATH")
        ' The script saves its arguments to mRoot/grant and then runs the real icacls with the old
        ' PATH, so it never calls itself.
        File.WriteAllLines(Path.Combine(mRoot, "icacls"), {"#!/bin/sh", "printf ""%s"" ""$*"" > """ & mRoot & "/grant""", "PATH=""" & thePath & """ exec icacls ""$@"""})
        Diagnostics.Process.Start("chmod", "+x " & Path.Combine(mRoot, "icacls")).WaitForExit()
        ' The colon separator and the chmod above assume a Unix-like host.
        Environment.SetEnvironmentVariable("PATH", mRoot & ":" & thePath)
        Try
            NewInstaller().Install(New Hashtable())
        Finally
            ' Restoring PATH in Finally keeps the recorder off PATH for other tests even if
            ' Install throws.
            Environment.SetEnvironmentVariable("PATH", thePath)
        End Try

        ' Standard and custom .fitrp files both land in Recipes, .fibr goes to ImportRecipes, and
        ' standard materials go to Material.
        Assert.True(File.Exists(Common("Recipes", "a.fitrp")))
        Assert.True(File.Exists(Common("Recipes", "c.fitrp")))
        Assert.True(File.Exists(Common("ImportRecipes", "d.fibr")))
        Assert.True(File.Exists(Common("Material", "SiO2.fimat")))
        Assert.True(File.Exists(Path.Combine(mTarget, "ExampleSpectra", "ex.fmspe")))
        Assert.True(File.Exists(Path.Combine(mTarget, "MyClient.exe")))
        ' A copy of the standard recipes is also kept in the target's InstRpr folder.
        Assert.True(File.Exists(Path.Combine(mTarget, "InstRpr", "StdRecipes", "a.fitrp")))
        ' Baselines: indexes from 0 until the first gap, the named set beside the default one, the controller file.
        Assert.Equal({"Con_" & mkGuid & ".fmcdf", "Spec_" & mkGuid & "_0.fmsdf", "Spec_" & mkGuid & "_1.fmsdf", "Spec_" & mkGuid & "_Blue_0.fmsdf"},
                     Directory.GetFiles(Common("SpecData")).Select(AddressOf Path.GetFileName).OrderBy(Function(n) n, StringComparer.Ordinal))
        ' The stub shortcut's first line is its target path. Here that is the client beside the
        ' target folder.
        Assert.Equal(Path.Combine(mTarget & "\", "MyClient.exe"), File.ReadAllLines(mDesktopLink)(0))
        ' Only one of the two client programs gets a shortcut.
        Assert.False(File.Exists(Path.Combine(Path.GetDirectoryName(mDesktopLink), "FIRemoteTestCS.exe.lnk")))
        ' No step failed, and the folder above the common one, all beneath it too, is writable by the users.
        Assert.False(Directory.Exists(Common("logs")))
        Dim theStat As Diagnostics.Process = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("stat", "-c %A " & Common("Recipes")) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' stat -c %A prints the mode string, and every class is expected to have read, write and
        ' execute.
        Assert.Equal("drwxrwxrwx", theStat.StandardOutput.ReadToEnd().Trim())
        ' The users may change those files, not their rights, and no one else may.
        Assert.Contains(" /grant BUILTIN\Users:(OI)(CI)(M) /T ", File.ReadAllText(Path.Combine(mRoot, "grant")))
    End Sub

    <Fact>
    Public Sub Install_KeepsNewerTargetAndLogsMissingProgressWindow()
        Directory.CreateDirectory(Common("Recipes"))
        File.WriteAllText(Common("Recipes", "a.fitrp"), "edited")
        ' A target copy dated a day ahead counts as newer than the source, so Install keeps it.
        File.SetLastWriteTimeUtc(Common("Recipes", "a.fitrp"), DateTime.UtcNow.AddDays(1))
        NewInstaller().Install(New Hashtable())
        Assert.Equal("edited", File.ReadAllText(Common("Recipes", "a.fitrp")))

        File.Delete(Path.Combine(mTarget, "NetFrameworkUpdate.exe"))
        Directory.Delete(Common("Material"), True)
        NewInstaller().Install(New Hashtable())
        ' Without the progress window, the run is expected not to lay the material file again.
        Assert.False(File.Exists(Common("Material", "SiO2.fimat")))
        NewInstaller().Install(New Hashtable())
        ' The log is named by the assembly version and holds the Context parameters.
        Assert.Contains("sourceDir=", File.ReadAllText(Common("logs", "FM7InstallException_" & GetType(Installer1).Assembly.GetName().Version.ToString() & ".txt")))
        ' The third run renamed the second run's log.
        Assert.Equal(2, Directory.GetFiles(Common("logs")).Length)
    End Sub

    <Fact>
    Public Sub Uninstall_DeletesInstalledCopiesUnlessNewerAndTheRepairFolder()
        ' One Hashtable goes to both Install and Uninstall, since Uninstall works from the state
        ' Install saved.
        Dim theState As New Hashtable()
        NewInstaller().Install(theState)
        File.SetLastWriteTimeUtc(Common("Material", "SiO2.fimat"), DateTime.UtcNow.AddDays(1))

        NewInstaller().Uninstall(theState)

        Assert.False(File.Exists(Common("Recipes", "a.fitrp")))
        Assert.False(File.Exists(Common("ImportRecipes", "d.fibr")))
        Assert.False(File.Exists(Path.Combine(mTarget, "Help", "Manual.chm")))
        ' The material copy made newer after Install survives Uninstall.
        Assert.True(File.Exists(Common("Material", "SiO2.fimat")))
        Assert.False(Directory.Exists(Path.Combine(mTarget, "ExampleSpectra")))
        ' Uninstall removes the example spectra and the repair folder from the target.
        Assert.False(Directory.Exists(Path.Combine(mTarget, "InstRpr")))
    End Sub

    <Fact>
    Public Sub Rollback_TakesTheSavedState()
        Dim theState As New Hashtable()
        NewInstaller().Install(theState)
        ' Rollback takes the state from Install. The test only checks that this completes without
        ' throwing.
        NewInstaller().Rollback(theState)
    End Sub

End Class
