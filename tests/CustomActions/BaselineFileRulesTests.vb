Imports System.Collections.ObjectModel
Imports CustomActions

''' <summary>
''' The rules that Install's baseline copy and its newer-file checks rest on.
''' </summary>
Public Class BaselineFileRulesTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own empty folder. The
    ''' trailing separator is needed because Lay and the methods under test join file names to it by
    ''' plain concatenation.
    ''' </summary>
    Private ReadOnly mFolder As String = Path.Combine(Path.GetTempPath(), "bl-" & Guid.NewGuid().ToString("N")) & "/"

    Public Sub New()
        Directory.CreateDirectory(mFolder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The recursive delete clears whatever a test laid and whatever the code under test left
        ' behind.
        Directory.Delete(mFolder, True)
    End Sub

    Private Sub Lay(ByVal ParamArray theNames As String())
        For Each theName As String In theNames
            ' Each file's content is just its own name, because only the names matter to these
            ' rules.
            File.WriteAllText(mFolder & theName, theName)
        Next
    End Sub

    Private Function Names() As String()
        ' Ordinal order keeps the expected arrays fixed. For example, "Con_" sorts before "Spec_",
        ' and "Spec_G2_0" sorts before "Spec_G_0" because '2' comes before '_'.
        Return Directory.GetFiles(mFolder).Select(AddressOf Path.GetFileName).OrderBy(Function(n) n, StringComparer.Ordinal).ToArray()
    End Function

    <Fact>
    Public Sub SerialNumberAndDefaultNameFollowTheFileType()
        Dim theSpec As New UtilBaselineFile(UtilBaselineFile.FileType.Spectrometer)
        Dim theController As New UtilBaselineFile(UtilBaselineFile.FileType.Controller)

        ' For both file types, the serial number is expected to be the field after the first
        ' underscore.
        Assert.Equal("SN1", theSpec.GetSerialNumberFromFilename("Spec_SN1_Blue_0.fmsdf"))
        Assert.Equal("SN1", theController.GetSerialNumberFromFilename("Con_SN1.fmcdf"))
        ' The default member accepts a spectrometer name with only serial and index, and rejects
        ' one with a baseline name between them. The controller form accepts extra underscore
        ' fields.
        Assert.True(theSpec("Spec_SN1_0.fmsdf"))
        Assert.False(theSpec("Spec_SN1_Blue_0.fmsdf"))
        Assert.True(theController("Con_SN_x_y.fmcdf"))
        Assert.Equal("Blue", UtilBaselineFile.GetBaselineNameFromFilename("Spec_SN1_Blue_0.fmsdf", "SN1"))
        ' A name with nothing between serial and index maps to DefaultStoredBaselineName.
        Assert.Equal(UtilBaselineFile.DefaultStoredBaselineName, UtilBaselineFile.GetBaselineNameFromFilename("Spec_SN1_0.fmsdf", "SN1"))
    End Sub

    <Fact>
    Public Sub SearchPatternsByTypeSerialAndName()
        Assert.Equal("*.fmsdf", UtilBaselineFile.FileSearchPattern(UtilBaselineFile.FileType.Spectrometer))
        ' Serial and baseline name are joined with underscores, and the wildcard goes just before
        ' the extension.
        Assert.Equal("Spec_SN_Blue*.fmsdf", UtilBaselineFile.FileSearchPattern(UtilBaselineFile.FileType.Spectrometer, "SN", "Blue"))
        Assert.Equal("PD_SN*.fmpdf", UtilBaselineFile.FileSearchPatternBySerialNumber(UtilBaselineFile.FileType.Photodiode, "SN"))
        ' The default name is expected to yield a doubled wildcard, so the pattern matches every
        ' spectrometer file.
        Assert.Equal("Spec_**.fmsdf", UtilBaselineFile.FileSearchPatternByBaselineName(UtilBaselineFile.FileType.Spectrometer, UtilBaselineFile.DefaultStoredBaselineName))
        ' Asking for a pending extension for the controller type is expected to throw.
        Assert.Throws(Of Global.CustomActions.Exceptions.File.InvalidFileTypeException)(Function() UtilBaselineFile.PendingFileExt(UtilBaselineFile.FileType.Controller))
    End Sub

    <Fact>
    Public Sub ValidBaselineFilesAreConsecutiveIndexesFromZero()
        Dim theSpec As New UtilBaselineFile(UtilBaselineFile.FileType.Spectrometer)
        Dim theFiles As Collection(Of FileInfo) = Nothing
        ' The default set has indexes 0, 1 and 3, with 2 missing. Blue has only index 0, and Red
        ' has only index 1.
        Lay("Spec_G_0.fmsdf", "Spec_G_1.fmsdf", "Spec_G_3.fmsdf", "Spec_G_Blue_0.fmsdf", "Spec_G_Red_1.fmsdf")

        theSpec.GetMoreValidBaselineFiles("G", "", mFolder, True, theFiles)
        ' Only 0 and 1 come back: the run of indexes stops at the first gap, and named files do
        ' not count for the empty name.
        Assert.Equal({"Spec_G_0.fmsdf", "Spec_G_1.fmsdf"}, theFiles.Select(Function(f) f.Name))

        ' The variable is cleared before each call, so the next assertion sees only that call's
        ' files.
        theFiles = Nothing
        theSpec.AddValidBaselineFiles("Blue", mFolder, False, New List(Of BaselineDeviceIDData)({New BaselineDeviceIDData("G")}), theFiles)
        Assert.Equal({"Spec_G_Blue_0.fmsdf"}, theFiles.Select(Function(f) f.Name))

        theFiles = Nothing
        theSpec.GetMoreValidBaselineFiles("G", "Red", mFolder, False, theFiles)
        ' Red has no index 0, so none of its files is valid, and the result is an empty collection
        ' rather than Nothing.
        Assert.Empty(theFiles)
    End Sub

    <Fact>
    Public Sub DeleteOldBaselineFileKeepsTheOtherKind()
        Dim theSpec As New UtilBaselineFile(UtilBaselineFile.FileType.Spectrometer)
        ' Serial G2 and baseline name BlueGreen start as G and Blue do, and are not theirs.
        Lay("Spec_G_0.fmsdf", "Spec_G_1.fmsdf", "Spec_G_Blue_0.fmsdf", "Spec_G_Blue_1.fmsdf", "Spec_G_BlueGreen_0.fmsdf", "Spec_G2_0.fmsdf", "Spec_H_0.fmsdf")

        theSpec.DeleteOldBaselineFile(mFolder, "Spec_G_0.fmsdf")
        ' A default-set file takes every default file of serial G with it, including index 1. The
        ' named sets, serial G2 and serial H stay.
        Assert.Equal({"Spec_G2_0.fmsdf", "Spec_G_BlueGreen_0.fmsdf", "Spec_G_Blue_0.fmsdf", "Spec_G_Blue_1.fmsdf", "Spec_H_0.fmsdf"}, Names())

        theSpec.DeleteOldBaselineFile(mFolder, "Spec_G_Blue_0.fmsdf")
        ' A Blue file removes the whole Blue set but not BlueGreen.
        Assert.Equal({"Spec_G2_0.fmsdf", "Spec_G_BlueGreen_0.fmsdf", "Spec_H_0.fmsdf"}, Names())

        Lay("Con_G.fmcdf", "Con_H.fmcdf")
        Call New UtilBaselineFile(UtilBaselineFile.FileType.Controller).DeleteOldBaselineFile(mFolder, "Con_G.fmcdf")
        ' For the controller type, only the one serial's file goes, and the spectrometer files are
        ' untouched.
        Assert.Equal({"Con_H.fmcdf", "Spec_G2_0.fmsdf", "Spec_G_BlueGreen_0.fmsdf", "Spec_H_0.fmsdf"}, Names())
    End Sub

    <Fact>
    Public Sub ModificationTimesWithin2Point1SecondsAreTheSame()
        Dim theTime As New DateTime(2026, 1, 1, 10, 0, 0)
        ' Two seconds apart counts as the same time, and 2.2 seconds the other way counts as
        ' different, so the tolerance lies between them.
        Assert.False(UtilFile.FileModDatesDiffer(theTime, theTime.AddSeconds(2)))
        Assert.True(UtilFile.FileModDatesDiffer(theTime, theTime.AddSeconds(-2.2)))
    End Sub

End Class
