Imports System.ComponentModel
Imports System.Configuration.Install
Imports IWshRuntimeLibrary
Imports System.Text
Imports System.Runtime.InteropServices

''' <summary>
''' Custom installer action run by Windows Installer through System.Configuration.Install. Install
''' reads the commonDir, targetDir, allUsers and sourceDir context parameters, starts driver setup
''' and a progress window, and mirrors selected setup subfolders into an InstRpr folder under the
''' target directory. It then copies data from that InstRpr copy into the common-files, target and
''' setup-parent folders, overwriting only when the source is newer. Uninstall walks the InstRpr
''' copy to find the installed counterparts, deletes those that are not newer, prunes empty folders
''' and finally removes InstRpr. The mNetFx20Sp1UpdateOnVista field ties
''' CheckAndInstallNetFx2Sp1ForVista to a wait in Install and to process kills in Rollback, and
''' Install and Uninstall log exceptions to text files instead of letting them propagate.
''' </summary>
<RunInstaller(True)> Public Class Installer1
    Inherits Installer

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Standard designer constructor: InitializeComponent creates the components container that
    ''' Dispose later releases.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'Installer overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base installer is disposed even if disposing the
        ' component container throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ' NOTE: The following procedure is required by the Component Designer
    ' It can be modified using the Component Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
    End Sub

    ''' <summary>
    ''' The Dir fragments are matched as substrings against the paths of setup or InstRpr
    ''' subfolders. CopySpecialFolderToInstallRprFolder and Uninstall match with case, while
    ''' CopySpecialFolderFiles matches without case, so a folder is picked up whenever its path
    ''' contains the fragment anywhere.
    ''' </summary>
    Const mkUserRecipesDirFragment As String = "StdRecipes"
    Const mkMaterialsDirFragment As String = "StdMaterials"
    Const mkTemplatesDirFragment As String = "StdTemplates"
    Const mkUpdateDirFragment As String = "StdUpdate"
    Const mkExampleSpectraDirFragment As String = "ExampleSpectra"
    Const mkPrecisionDirFragment As String = "StdPrecision"
    Const mkCustomOpticsDirFragment As String = "CustomOptics"
    Const mkCustomRecipeDirFragment As String = "CustomRecipes"
    Const mkCustomMaterialDirFragment As String = "CustomMaterial"
    Const mkCustomTemplatesDirFragment As String = "CustomTemplates"
    Const mkCustomClientDirFragment As String = "CustomClient"
    Const mkCustomLicenseDirFragment As String = "CustomLicenses"
    ''' <summary>
    ''' The target folder names end in a backslash because callers build file paths by plain
    ''' concatenation, such as common dir + "Licenses\" + file name.
    ''' </summary>
    Const mkTargetLicensesFolder As String = "Licenses\"
    Const mkSourceCodeDirFragment As String = "SourceCode"
    Const mkHelpDirFragment As String = "Help"
    Const mkInstallRepairFolder As String = "InstRpr\"
    Const mkTargetOpticsFolderName As String = "Optics\"
    Const mkTargetMaterialFolderName As String = "Material\"
    Const mkTargetTemplateFolderName As String = "Templates\"
    Const mkTargetTemplateImageFolderName As String = "TemplateImages\"
    Const mkTargetSourceCodeFolderName As String = "SourceCode\"
    Const mkTargetHelpFolderName As String = "Help\"
    Const mkImportRecipesFolderName As String = "ImportRecipes\"
    Const mkTargetPrecisionFolderName As String = "Precision\"
    Const mkCustomTemplatesFolderName As String = "CustomTemplates\"

    Const mkVideoDriverFolderName As String = "VideoDriver"

    ''' <summary>
    ''' Compared against Environment.OSVersion.Version.Major. SetFolderPermissions requires an exact
    ''' match, while the .NET update check, the Wusa wait and Rollback accept this major version or
    ''' any higher one.
    ''' </summary>
    Const mkVistaVersion As Integer = 6
    ''' <summary>
    ''' Compared with the last component of the running runtime's Environment.Version in
    ''' CheckAndInstallNetFx2Sp1ForVista, which acts only when that component is lower.
    ''' </summary>
    Const mkNetFx20Sp1 As Integer = 1433
    ''' <summary>
    ''' Appended to the Program Files special directory, which has no trailing separator, so this
    ''' fragment must start with a backslash and end with one so that driver files can be
    ''' concatenated after it.
    ''' </summary>
    Const mkLogiCameraInstallPath As String = "\Common Files\LogiShrd\DriverStore\"

    Const mkVideoCameraDriverPathX86 As String = "VideoCameraDriver\x86\"
    Const mkVideoCameraDriverPathX64 As String = "VideoCameraDriver\x64\"
    ''' <summary>
    ''' Chosen once per installer instance from the OS bitness, so a 64-bit Windows gives
    ''' "VideoCameraDriver\x64\". Callers append it to the setup folder or the InstRpr folder, and
    ''' both of those must end with a backslash.
    ''' </summary>
    Dim mVideoCameraDriverPath As String = If(Environment.Is64BitOperatingSystem, mkVideoCameraDriverPathX64, mkVideoCameraDriverPathX86)
    Const mkVideoCameraDriverPathFragment As String = "VideoCameraDriver"
    Const mkSpecDataFragment As String = "SpecData"
    Const mkVCRTLibName As String = "vcredist.msi"
    Const mkCameraVersionName As String = "Change Me When You Update to New Driver.txt"

    Const mkInstallExceptionFile As String = "FM7InstallException"
    Const mkLogsFolder As String = "logs\"
    Const mkTargetRecipeFolderName As String = "Recipes\"
    Const mkStdPatternsDirFragment As String = "StdPatterns"
    Const mkCustomPatternsDirFragment As String = "CustomPatterns"
    Const mkStdCalPatternsDirFragment As String = "StdCalPatterns"
    Const mkCustomStageDataDirFragment As String = "CustomStageData"
    Const mkTargetPatternsFolderName As String = "Patterns\"
    Const mkTargetCalPatternsFolderName As String = "CalPatterns\"
    Const mkTargetStageDataName As String = "StageData\"
    ''' <summary>
    ''' Starts False and is set True only by CheckAndInstallNetFx2Sp1ForVista after it launches
    ''' Wusa. Install reads it to decide whether to wait for Wusa, and Rollback reads it to decide
    ''' whether to kill the update processes.
    ''' </summary>
    Dim mNetFx20Sp1UpdateOnVista As Boolean
    ''' <summary>
    ''' Process name without extension. Install polls for it until the driver package installer
    ''' started by InstallFMDriverInShell has exited.
    ''' </summary>
    Dim mkFMDriverInstallProcessName As String = "DPinst"

    ''' <summary>
    ''' Arguments for SHChangeNotify in DeleteShortcut. With the ID-list flag and two zero pointers,
    ''' the call tells the shell that associations changed so that it refreshes its view after a
    ''' shortcut is removed.
    ''' </summary>
    Private Const SHCNE_ASSOCCHANGED As Integer = 134217728 ' &H8000000
    Private Const SHCNF_IDLIST As Integer = &H0

    ''' <summary>
    ''' Platform-invoke declaration of the shell32 export; it returns nothing, so DeleteShortcut
    ''' cannot detect failure.
    ''' </summary>
    Private Declare Sub SHChangeNotify Lib "shell32.dll" (ByVal wEventId As Integer, ByVal uFlags As Integer, ByVal dwItem1 As IntPtr, ByVal dwItem2 As IntPtr)

    ''' <summary>
    ''' Runs in a fixed order: read parameters, rotate the old exception log, start the driver and
    ''' progress processes, rebuild InstRpr, copy every data set from InstRpr, create shortcuts,
    ''' then wait for the helper processes and close the progress window. Every exception is caught
    ''' at the end and only logged, so a failure part-way through skips the remaining steps but does
    ''' not abort the setup.
    ''' </summary>
    Public Overrides Sub Install(ByVal stateSaver As System.Collections.IDictionary)
        Dim theSetupDirectory As String = Nothing
        Dim theCommonFilesDirectory As String = Nothing
        Dim theSetupFolder As String
        Dim theTargetDirectory As String
        Dim theInstallRprDir As String
        Dim theAllUsersInstallFlag As String
        Dim theRecipeTargetFolder As String
        Dim theMaterialTargetFolder As String
        Dim theInstallExceptionFilenameAndPath As String = String.Empty
        Dim thePossibleProgressForm() As System.Diagnostics.Process
        Dim theProgressProcessName As String
        Dim theFMDriverInstallProcessName As String
        Dim theDirName As String
        Dim firstPass As Boolean
        Dim theDirectoryInfo As IO.DirectoryInfo
        Dim theSpecDataDirectories As ObjectModel.ReadOnlyCollection(Of String)
        Dim theDeviceGuidDir2Check As String
        Dim sourceFiles As ObjectModel.Collection(Of IO.FileInfo)
        Dim targetFiles As ObjectModel.Collection(Of IO.FileInfo)
        Dim theBaselineFileType As UtilBaselineFile.FileType
        Dim deviceGuidSerialNumber As BaselineDeviceIDData
        Dim sourceBaselineFiles As ObjectModel.Collection(Of IO.FileInfo)
        Dim theSerialNumberList As ObjectModel.Collection(Of String)
        Dim theIsNewCollectionList As ObjectModel.Collection(Of Boolean)
        Dim theTargetBaselineFolder As String
        Dim deviceGuidSerialNumberList As List(Of BaselineDeviceIDData)
        Dim theSearchBaselineFiles As IO.DirectoryInfo
        Dim theBaselineFiles0() As IO.FileInfo
        Dim theSearchPartialFilename0 As String
        Dim theUtilBaselineFile As UtilBaselineFile
        Dim theBaselineFile0 As IO.FileInfo
        Dim indxI As Integer
        Dim theBaselineFile1 As IO.FileInfo
        Dim theSerialNumber As String
        Dim isNewSerialNumber As Boolean
        Dim theSerialNumberStr As String
        Dim indxJ As Integer
        Dim aSerialNumber As String
        Dim isSerialNumberFound As Boolean
        Dim theCustomClientDir As String
        Dim theCustomClientExeName As String
        Dim onePossibleProgress As System.Diagnostics.Process

        Try
            firstPass = False
            MyBase.Install(stateSaver)

            Dim customActionParameters As Specialized.StringDictionary = Context.Parameters

            ' commonDir is expected to end with a backslash, and a doubled backslash is reduced to
            ' one. If the parameter is missing, the Substring below throws before the log path is
            ' set.
            theCommonFilesDirectory = customActionParameters("commonDir")
            theCommonFilesDirectory = TrimTrailingDoubleBackslash(theCommonFilesDirectory)
            ' Derives the parent of the common folder, for example "C:\Data\App\Common\" becomes
            ' "C:\Data\App\"; the last character is dropped first so GetDirectoryName returns the
            ' parent rather than the folder itself.
            theSetupFolder = IO.Path.GetDirectoryName(theCommonFilesDirectory.Substring(0, theCommonFilesDirectory.Length - 1)) + "\"

            ' Enable the exception log to be created before trying anything else to avoid a problem with the files copied not being correct
            theInstallExceptionFilenameAndPath = theCommonFilesDirectory + mkLogsFolder + mkInstallExceptionFile + "_" + My.Application.Info.Version.ToString + ".txt"
            ' A log left by an earlier run of the same version is renamed to the first free "-1",
            ' "-2" … name, so this run always starts a new file while keeping older ones.
            If IO.File.Exists(theInstallExceptionFilenameAndPath) = True Then
                My.Computer.FileSystem.RenameFile(theInstallExceptionFilenameAndPath, GetInstallExceptionFileName(theInstallExceptionFilenameAndPath))
            End If

            theTargetDirectory = customActionParameters("targetDir")
            ' The repair folder path is built by concatenation, so targetDir must end with a
            ' backslash.
            theTargetDirectory = TrimTrailingDoubleBackslash(theTargetDirectory)
            theInstallRprDir = theTargetDirectory + mkInstallRepairFolder

            ' Passed unchanged to CreateShortCut; an empty value puts shortcuts on the current
            ' user's desktop and any other value uses the all-users desktop.
            theAllUsersInstallFlag = customActionParameters("allUsers")

            If IO.File.Exists(theTargetDirectory + "fmusbint.dll") Then
                My.Computer.FileSystem.DeleteFile(theTargetDirectory + "fmusbint.dll")
            End If

            ' sourceDir may be absent. In that case TrimTrailingDoubleBackslash returns Nothing
            ' and the branch below reinstalls from the existing InstRpr copy instead of the setup
            ' media.
            theSetupDirectory = customActionParameters("sourceDir")
            theSetupDirectory = TrimTrailingDoubleBackslash(theSetupDirectory)

            ' End Custom Action Parameters
            customActionParameters = Nothing

            ' Full path of the progress window executable in the target folder. It is started by
            ' LaunchProgressBar and later killed by process name once the waits below finish.
            theFMDriverInstallProcessName = theTargetDirectory + "NetFrameworkUpdate.exe"

            If (theSetupDirectory IsNot Nothing) Then
                ' Restores a UNC prefix that arrives with one leading backslash, so
                ' "\server\share\" becomes "\\server\share\". A sourceDir shorter than two
                ' characters throws here and ends up in the log.
                If theSetupDirectory.Substring(0, 1) = "\" AndAlso theSetupDirectory.Substring(1, 1) <> "\" Then
                    theSetupDirectory = "\" + theSetupDirectory
                End If

                ' Starts the driver package installer without waiting. GetDpInstallPath returns an
                ' empty path when the DIFx or package folder is missing, and
                ' InstallFMDriverInShell then does nothing.
                InstallFMDriverInShell(theSetupDirectory, GetDpInstallPath(theSetupDirectory, "FIUsbDriverPkg"), "FIUsbDriverPkg")

                ' The old repair copy is deleted before the new one is made, because CopyDirectory
                ' refuses to overwrite existing files. Driver files are made Normal first, since
                ' read-only files would make the recursive delete fail.
                If (IO.Directory.Exists(theInstallRprDir)) Then
                    ChangeVideoDriverFilesAttributes(theInstallRprDir + mVideoCameraDriverPath)
                    My.Computer.FileSystem.DeleteDirectory(theInstallRprDir, FileIO.DeleteDirectoryOption.DeleteAllContents)
                End If
                IO.Directory.CreateDirectory(theInstallRprDir)

                ' From here on the InstRpr copy holds every setup subfolder whose name matches a
                ' known fragment. Its copied driver files are cleared of attributes again because
                ' they keep the attributes they had on the media.
                CopySpecialFolderToInstallRprFolder(theInstallRprDir, theSetupDirectory)

                ChangeVideoDriverFilesAttributes(theInstallRprDir + mVideoCameraDriverPath)
                ' regsvr32 runs silently and is not waited on, so registration may still be
                ' running while the copies below proceed.
                RegisterDll(theTargetDirectory + "FIRemoteCOM.dll")

                ' The progress window is shown before the camera driver setup, which can take up
                ' to three two-minute waits inside InstallVideoCamera.
                LaunchProgressBar(theFMDriverInstallProcessName)
                InstallVideoCamera(theSetupDirectory, theInstallExceptionFilenameAndPath)
                firstPass = True

            ElseIf IO.Directory.Exists(theInstallRprDir + mVideoCameraDriverPath) Then
                ' Without setup media the camera driver is reinstalled from the repair copy, but
                ' only if its driver folder is present; otherwise neither the progress window nor
                ' the driver setup is started.
                LaunchProgressBar(theFMDriverInstallProcessName)
                InstallVideoCamera(theInstallRprDir, theInstallExceptionFilenameAndPath)
                firstPass = True
            End If

            ' Every copy below reads from InstRpr, whichever branch ran, so a repair without the
            ' original media uses the files saved by an earlier install.
            theSetupDirectory = theInstallRprDir
            theRecipeTargetFolder = theCommonFilesDirectory + mkTargetRecipeFolderName
            theMaterialTargetFolder = theCommonFilesDirectory + mkTargetMaterialFolderName

            ' The recipe and material folders in the target folder must exist
            ' before we copy files onto them.  Otherwise files fail to copy.
            If (Not IO.Directory.Exists(theRecipeTargetFolder)) Then
                ' CopyFile below writes into these folders by name, so they must already exist.
                IO.Directory.CreateDirectory(theRecipeTargetFolder)
            End If
            If (Not IO.Directory.Exists(theMaterialTargetFolder)) Then
                IO.Directory.CreateDirectory(theMaterialTargetFolder)
            End If

            ' Ensure the user has the proper permission to access the folder
            theDirName = theCommonFilesDirectory

            ' Reduces the common folder to its parent with a trailing backslash, for example
            ' "C:\Data\App\Common\" becomes "C:\Data\App\". Permissions are therefore granted on
            ' the same folder as theSetupFolder, and SetFolderPermissions strips that backslash
            ' again before quoting the path.
            If theDirName.EndsWith("\") Then
                theDirName = theDirName.Substring(0, theDirName.Length - 1)
            End If
            theDirName = theDirName.Substring(0, theDirName.LastIndexOf("\") + 1)

            SetFolderPermissions(theDirName, theInstallExceptionFilenameAndPath)

            ' Copy user recipes
            ' Copy standard recipes
            Dim theSourceUserRecipeFolder As String = theCommonFilesDirectory + "UserRecipes\"
            ' UserRecipes is read directly from the common folder, not from InstRpr, and its
            ' top-level files are merged into the Recipes folder.
            Dim theFiles() As IO.FileInfo
            Dim theFile As IO.FileInfo
            Dim theDestinationFile As String

            With My.Computer.FileSystem
                ' If the source folder is there, copy it.
                If .DirectoryExists(theSourceUserRecipeFolder) Then
                    theDirectoryInfo = New IO.DirectoryInfo(theSourceUserRecipeFolder)
                    theFiles = theDirectoryInfo.GetFiles()

                    ' Copy the recipes only if the test package file name doesn't exist in the target folder
                    ' or if the test package copy is newer than the recipe copy in the target folder.
                    For Each theFile In theFiles
                        theDestinationFile = theRecipeTargetFolder + theFile.Name

                        ' A recipe is copied when it is missing from the target or when the
                        ' target's UTC write time is earlier than the source's. For example,
                        ' target 10:00 and source 10:05 are replaced, while equal times or a later
                        ' target are kept.
                        If (Not .FileExists(theDestinationFile)) Then
                            ' Copy this file since it doesn't exist in the target folder
                            .CopyFile(theFile.FullName, theDestinationFile, True)

                            ' Source file assmebly match the destination file assembly if last write times are the same.
                        ElseIf Not (.GetFileInfo(theDestinationFile).LastWriteTimeUtc >= theFile.LastWriteTimeUtc) Then
                            ' The source file being installed is newer than the destination file,
                            ' so overwrite the destination file with the newer one.
                            .CopyFile(theFile.FullName, theDestinationFile, True)
                        End If
                    Next
                End If
            End With

            ' Copy the user recipes
            CopySpecialFolderFiles(theSetupDirectory, mkUserRecipesDirFragment, theRecipeTargetFolder)

            ' Copy the material files
            CopySpecialFolderFiles(theSetupDirectory, mkMaterialsDirFragment, theMaterialTargetFolder)

            ' Copy the example spectra
            CopySpecialFolderFiles(theSetupDirectory, mkExampleSpectraDirFragment, theTargetDirectory + mkExampleSpectraDirFragment + "\")

            ' Copy the templates
            CopySpecialFolderFiles(theSetupDirectory, mkTemplatesDirFragment, theCommonFilesDirectory + mkTargetTemplateFolderName)

            ' copy the precision recipes used by the operator during the measurement to the recipe directory
            CopySpecialFolderFiles(theSetupDirectory, mkPrecisionDirFragment, theSetupFolder + mkTargetPrecisionFolderName)

            ' Copy the factory processed baseline files into the Specdata folder with the correct format
            theSpecDataDirectories = My.Computer.FileSystem.GetDirectories(theSetupDirectory)
            ' Baseline handling: each InstRpr subfolder whose path contains "specdata", ignoring
            ' case, is processed once for every value of the FileType enumeration. For each type
            ' the code collects distinct device ids, then distinct serial numbers with a new flag,
            ' and finally copies each serial's files to the common baseline folder when the source
            ' set is newer.
            For Each theDeviceGuidDir2Check In theSpecDataDirectories
                If theDeviceGuidDir2Check.ToLower.Contains(mkSpecDataFragment.ToLower) Then
                    sourceFiles = Nothing
                    targetFiles = Nothing

                    ' Each file type gets fresh device and serial lists, so serials found for one
                    ' type never select files of another type.
                    For Each theBaselineFileType In [Enum].GetValues(GetType(UtilBaselineFile.FileType))
                        theSearchBaselineFiles = New IO.DirectoryInfo(theDeviceGuidDir2Check)
                        deviceGuidSerialNumberList = New List(Of BaselineDeviceIDData)
                        theIsNewCollectionList = New ObjectModel.Collection(Of Boolean)()
                        theSerialNumberList = New ObjectModel.Collection(Of String)()
                        theTargetBaselineFolder = theCommonFilesDirectory + UtilBaselineFile.FolderPartialPath

                        sourceFiles = Nothing
                        targetFiles = Nothing

                        ' This search goes through all subdirectories, while the per-device search
                        ' below looks only at the top level of the SpecData folder.
                        theBaselineFiles0 = theSearchBaselineFiles.GetFiles(UtilBaselineFile.FileSearchPattern(theBaselineFileType), IO.SearchOption.AllDirectories)

                        ' Gets the device id from the source location

                        theUtilBaselineFile = New UtilBaselineFile(theBaselineFileType)

                        For Each theBaselineFile0 In theBaselineFiles0
                            ' Duplicates are dropped with List.Contains, which depends on how
                            ' BaselineDeviceIDData defines equality.
                            deviceGuidSerialNumber = New BaselineDeviceIDData(theUtilBaselineFile.GetSerialNumberFromFilename(theBaselineFile0.Name))
                            If Not deviceGuidSerialNumberList.Contains(deviceGuidSerialNumber) Then
                                deviceGuidSerialNumberList.Add(deviceGuidSerialNumber)
                            End If
                        Next

                        'For the Serial Number and Devide ID list
                        For indxI = 0 To deviceGuidSerialNumberList.Count - 1

                            ' Builds a wildcard of the form "*<device id>*" followed by this
                            ' type's extension, so every top-level file of that device and type is
                            ' matched.
                            theSearchPartialFilename0 = "*" + deviceGuidSerialNumberList(indxI).DeviceGuid + "*" + UtilBaselineFile.FileExt(theBaselineFileType)

                            'Fill the baseline or saved maybe baseline confirmed list with baseline file and its serial numbers
                            theBaselineFiles0 = theSearchBaselineFiles.GetFiles(theSearchPartialFilename0)

                            For Each theBaselineFile1 In theBaselineFiles0
                                ' When the object's default property is True for the name, the
                                ' file has no serial, and it is recorded as an empty serial with
                                ' the new flag set.
                                If theUtilBaselineFile(theBaselineFile1.Name) Then
                                    theSerialNumber = ""
                                    isNewSerialNumber = True
                                Else
                                    ' Otherwise the serial is the segment between the last two
                                    ' underscores, so "A_B_SN7_x.ext" gives "A_B_SN7" and then
                                    ' "SN7". A name without an underscore makes Substring throw,
                                    ' which ends Install through its handler.
                                    theSerialNumber = theBaselineFile1.Name.Substring(0, theBaselineFile1.Name.LastIndexOf("_"))
                                    theSerialNumber = theSerialNumber.Substring(theSerialNumber.LastIndexOf("_") + 1)
                                    isNewSerialNumber = False
                                End If

                                sourceBaselineFiles = Nothing
                                ' sourceBaselineFiles is passed as Nothing and is filled by this
                                ' call; the Count test below reads what it leaves.
                                theUtilBaselineFile.GetMoreValidBaselineFiles(deviceGuidSerialNumberList(indxI).DeviceGuid, theSerialNumber, theDeviceGuidDir2Check, isNewSerialNumber, sourceBaselineFiles)

                                ' Copy the baseline files only if there are more files 
                                'than the baseline files in the destination StdCu2r folder
                                If sourceBaselineFiles.Count > 0 Then
                                    ' Serials are recorded once, compared without case, with the
                                    ' new flag stored at the same index in the parallel list
                                    ' theIsNewCollectionList.
                                    isSerialNumberFound = False

                                    For Each theSerialNumberStr In theSerialNumberList
                                        If String.Compare(theSerialNumberStr, theSerialNumber, True) = 0 Then
                                            isSerialNumberFound = True
                                            Exit For
                                        End If
                                    Next

                                    If Not isSerialNumberFound Then
                                        theSerialNumberList.Add(theSerialNumber)
                                        theIsNewCollectionList.Add(isNewSerialNumber)
                                    End If
                                End If
                            Next
                        Next

                        'For the serial number list
                        For indxJ = 0 To theSerialNumberList.Count - 1

                            aSerialNumber = theSerialNumberList(indxJ)

                            ' sourceFiles and targetFiles are reset to Nothing only once per file
                            ' type, so each serial's call receives the collections as the previous
                            ' serial left them. The source set comes from the SpecData folder and
                            ' the target set from the common baseline folder.
                            theUtilBaselineFile.AddValidBaselineFiles(aSerialNumber, theDeviceGuidDir2Check, theIsNewCollectionList(indxJ), deviceGuidSerialNumberList, sourceFiles)

                            theUtilBaselineFile.AddValidBaselineFiles(aSerialNumber, theTargetBaselineFolder, theIsNewCollectionList(indxJ), deviceGuidSerialNumberList, targetFiles)

                            ' Copying happens only when OKToCopyFiles finds the newest source time
                            ' later than the newest target time and the two differ according to
                            ' UtilFile.
                            If OKToCopyFiles(sourceFiles, targetFiles) Then
                                theUtilBaselineFile.DeleteAndCopyBaselineFiles(sourceFiles, theTargetBaselineFolder)
                            End If
                        Next
                    Next
                End If
            Next

            ' Copy the update files
            CopySpecialFolderFiles(theSetupDirectory, mkUpdateDirFragment, theTargetDirectory)

            ' Copy custom recipe files
            InstallCustomRecipeFolder(theSetupDirectory + mkCustomRecipeDirFragment + "\", theRecipeTargetFolder, theCommonFilesDirectory + mkImportRecipesFolderName)

            ' Copy custom template files
            If IO.Directory.Exists(theSetupDirectory + mkCustomTemplatesFolderName) Then
                ' Both patterns search the CustomTemplates tree recursively and flatten the
                ' matches into one target folder. The images call requires a TemplateImages
                ' subfolder, because only its parent's existence is checked before it.
                CopySelectFolderFiles("*.fmtpe", theSetupDirectory + mkCustomTemplatesFolderName, theCommonFilesDirectory + mkTargetTemplateFolderName)
                CopySelectFolderFiles("*.jpg", theSetupDirectory + mkCustomTemplatesFolderName + mkTargetTemplateImageFolderName, theCommonFilesDirectory + mkTargetTemplateFolderName + mkTargetTemplateImageFolderName)
            End If
            ' Copy custom material files
            CopySpecialFolderFiles(theSetupDirectory, mkCustomMaterialDirFragment, theMaterialTargetFolder)

            ' Copy custom license files
            CopySpecialFolderFiles(theSetupDirectory, mkCustomLicenseDirFragment, theCommonFilesDirectory + mkTargetLicensesFolder)

            ' Copy custom optics files
            CopySpecialFolderFiles(theSetupDirectory, mkCustomOpticsDirFragment, theCommonFilesDirectory + mkTargetOpticsFolderName)

            ' Copy help files
            CopySpecialFolderFiles(theSetupDirectory, mkHelpDirFragment, theTargetDirectory & mkTargetHelpFolderName)

            ' Copy custom client directories to the inst location
            CopySpecialFolderFiles(theSetupDirectory, mkCustomClientDirFragment, theTargetDirectory)

            ' Create short cuts for application
            theSpecDataDirectories = My.Computer.FileSystem.GetDirectories(theSetupDirectory)
            ' Shortcuts are made for top-level .exe files in any InstRpr subfolder whose path
            ' contains "CustomClient", compared with case. These executables were copied straight
            ' into the target folder just above, which is what the shortcut points to.
            For Each theCustomClientDir In theSpecDataDirectories
                If theCustomClientDir.Contains(mkCustomClientDirFragment) Then
                    For Each theCustomClientExeName In GetExeNames(theCustomClientDir)
                        ' Both sides are lowered, so the four excluded test clients are skipped
                        ' regardless of the case of their file names.
                        If theCustomClientExeName.ToLower <> "FIRemoteTest.exe".ToLower AndAlso
                            theCustomClientExeName.ToLower <> "FIRemoteTestCpp.exe".ToLower AndAlso
                            theCustomClientExeName.ToLower <> "FIRemoteTestCS.exe".ToLower AndAlso
                            theCustomClientExeName.ToLower <> "FIRemotePureCpp.exe".ToLower Then
                            CreateShortCut(theTargetDirectory, theCustomClientExeName, theAllUsersInstallFlag)
                        End If
                    Next
                End If
            Next

            ' Copy source code files to the inst location
            CopySpecialFolderFiles(theSetupDirectory, mkSourceCodeDirFragment, theTargetDirectory + mkTargetSourceCodeFolderName)

            ' Polls once a second, without a timeout, until no Wusa process remains, but only on
            ' this OS range and only when this instance launched the update.
            If Environment.OSVersion.Version.Major >= mkVistaVersion AndAlso mNetFx20Sp1UpdateOnVista Then
                Do
                    System.Threading.Thread.Sleep(1000)
                Loop While IsProcessRunning("Wusa")
            End If

            ' make sure that the fm driver's UI finished then close the .Net progress bar
            While IsProcessRunning(mkFMDriverInstallProcessName)
                ' Also has no timeout: Install blocks until every process named DPinst has exited.
                System.Threading.Thread.Sleep(1000)
            End While

            ' fm driver's UI finished; now close .Net progress bar
            theProgressProcessName = "NetFrameworkUpdate.exe".Substring(0, "NetFrameworkUpdate.exe".IndexOf("."))
            ' The process name is the executable name cut at its first dot ("NetFrameworkUpdate"),
            ' and every running instance with that name is killed.
            thePossibleProgressForm = Process.GetProcessesByName(theProgressProcessName)
            If thePossibleProgressForm.Length > 0 Then
                For Each onePossibleProgress In thePossibleProgressForm
                    onePossibleProgress.Kill()
                Next
            End If

        Catch exc As Exception
            ' Two entries are appended: the exception itself, then the setup directory that was in
            ' use. By then that directory may already have been switched to InstRpr.
            LogException(exc, theInstallExceptionFilenameAndPath)
            'The source directory is written into the log file for diagnostic purposes
            LogException(New Exception("sourceDir=""" & theSetupDirectory & """"), theInstallExceptionFilenameAndPath)
        End Try
    End Sub

    ''' <summary>
    ''' Passing sourceDir as both base and source makes the relative part empty, so matching
    ''' folders' top-level files land directly in targetDir.
    ''' </summary>
    Private Sub CopySpecialFolderFiles(ByVal sourceDir As String, ByVal specialFolderNameFragment As String, ByVal targetDir As String)
        CopySpecialFolderFiles(sourceDir, sourceDir, specialFolderNameFragment, targetDir)
    End Sub

    ''' <summary>
    ''' Recursive copy. targetDir is baseTargetDir plus whatever part of sourceDir lies beyond
    ''' baseSourceDir. At the top call the matched folder's own name is dropped, and its subfolders
    ''' keep their relative paths. For example, InstRpr\StdTemplates\Img\a.jpg with target
    ''' "C:\C\Templates\" becomes "C:\C\Templates\Img\a.jpg". baseTargetDir must end with a
    ''' backslash because file paths are concatenated.
    ''' </summary>
    Private Sub CopySpecialFolderFiles(ByVal baseSourceDir As String, ByVal sourceDir As String,
        ByVal specialFolderNameFragment As String, ByVal baseTargetDir As String)
        Dim targetDir As String = IO.Path.Combine(baseTargetDir, sourceDir.Substring(baseSourceDir.Length))
        Dim newTargetFile As Boolean
        Dim searchSourceDirList As ObjectModel.ReadOnlyCollection(Of String)
        Dim specialFolderDirectoryInfo As IO.DirectoryInfo
        Dim theSubSourceDir As String
        Dim targetDirExists As Boolean
        Dim targetFile As String
        Dim aList As ObjectModel.Collection(Of String)

        ' "*.*" marks a recursive call: sourceDir itself is copied instead of scanning its
        ' subfolders for the fragment.
        If specialFolderNameFragment = "*.*" Then
            aList = New ObjectModel.Collection(Of String)()
            aList.Add(sourceDir)
            searchSourceDirList = New ObjectModel.ReadOnlyCollection(Of String)(aList)
        Else
            searchSourceDirList = My.Computer.FileSystem.GetDirectories(sourceDir)
        End If

        Dim oneSourceDirectory As String
        Dim subDirectoryInfo As IO.DirectoryInfo
        Dim fileInfo As IO.FileInfo

        For Each oneSourceDirectory In searchSourceDirList
            ' The fragment is tested against the whole path, not just the last folder name, and
            ' several matching folders all merge into the same targetDir.
            If (oneSourceDirectory.ToLower.Contains(specialFolderNameFragment.ToLower)) OrElse (specialFolderNameFragment = "*.*") Then

                ' The flag limits the existence check and creation of targetDir to the first
                ' matching folder of this call.
                If (Not targetDirExists) Then
                    If (Not My.Computer.FileSystem.DirectoryExists(targetDir)) Then
                        My.Computer.FileSystem.CreateDirectory(targetDir)
                    End If
                    targetDirExists = True
                End If

                ' Now handle all subfolders.
                specialFolderDirectoryInfo = New IO.DirectoryInfo(oneSourceDirectory)

                For Each subDirectoryInfo In specialFolderDirectoryInfo.GetDirectories()
                    If specialFolderNameFragment = "*.*" Then
                        ' At deeper levels the base stays the original matched folder, so relative
                        ' paths accumulate, as in "Img\Sub\". At the first level the matched
                        ' folder itself becomes the base.
                        theSubSourceDir = baseSourceDir
                    Else
                        theSubSourceDir = oneSourceDirectory
                        If Not theSubSourceDir.EndsWith("\") Then
                            theSubSourceDir += "\"
                        End If
                    End If
                    CopySpecialFolderFiles(theSubSourceDir, subDirectoryInfo.FullName + "\", "*.*", baseTargetDir)
                Next

                ' Copy this directory's files.
                For Each fileInfo In specialFolderDirectoryInfo.GetFiles()

                    targetFile = targetDir + fileInfo.Name
                    newTargetFile = True

                    ' The source's attributes are cleared first. File.Copy carries attributes
                    ' over, so the installed copy is not read-only when a later install or
                    ' Uninstall deletes it.
                    IO.File.SetAttributes(fileInfo.FullName, IO.FileAttributes.Normal)

                    If (IO.File.Exists(targetFile)) Then
                        ' An older target is deleted and replaced, while a target with an equal or
                        ' later UTC write time is left alone. For example, target 09:00 and source
                        ' 09:30 are copied, and target 09:30 and source 09:00 are kept.
                        If (IO.File.GetLastWriteTimeUtc(targetFile) < fileInfo.LastWriteTimeUtc) Then
                            ' Delete file so we'll copy over newer file.
                            My.Computer.FileSystem.DeleteFile(targetFile)
                        Else
                            newTargetFile = False
                        End If
                    End If

                    If (newTargetFile) Then
                        IO.File.Copy(fileInfo.FullName, targetFile, True)
                    End If
                Next
            End If
        Next

    End Sub

    ''' <summary>
    ''' Copies each whole top-level folder of the media whose path contains any listed fragment
    ''' (compared with case) into repairDir under its own name. repairDir must end with a backslash
    ''' and must not already hold these folders, because CopyDirectory is called without overwrite.
    ''' </summary>
    Private Sub CopySpecialFolderToInstallRprFolder(ByVal repairDir As String, ByVal sourceDir As String)
        Dim foldersNames() As String = System.IO.Directory.GetDirectories(sourceDir)
        Dim aFolderName As String

        For Each aFolderName In foldersNames
            With aFolderName
                If .Contains(mkUserRecipesDirFragment) OrElse
                    .Contains(mkMaterialsDirFragment) OrElse
                    .Contains(mkExampleSpectraDirFragment) OrElse
                    .Contains(mkTemplatesDirFragment) OrElse
                    .Contains(mkCustomRecipeDirFragment) OrElse
                    .Contains(mkCustomMaterialDirFragment) OrElse
                    .Contains(mkCustomClientDirFragment) OrElse
                    .Contains(mkSourceCodeDirFragment) OrElse
                    .Contains(mkUpdateDirFragment) OrElse
                    .Contains(mkVideoCameraDriverPathFragment) OrElse
                    .Contains(mkSpecDataFragment) OrElse
                    .Contains(mkPrecisionDirFragment) OrElse
                    .Contains(mkCustomTemplatesDirFragment) OrElse
                    .Contains(mkCustomOpticsDirFragment) OrElse
                    .Contains(mkCustomLicenseDirFragment) OrElse
                    .Contains(mkHelpDirFragment) OrElse
                    .Contains(mkStdPatternsDirFragment) OrElse
                    .Contains(mkCustomPatternsDirFragment) OrElse
                    .Contains(mkCustomStageDataDirFragment) OrElse
                    .Contains(mkStdCalPatternsDirFragment) Then
                    My.Computer.FileSystem.CopyDirectory(aFolderName, repairDir + aFolderName.Substring(aFolderName.LastIndexOf("\"c) + 1))
                End If
            End With
        Next

    End Sub

    Private Sub InstallCustomRecipeFolder(ByVal sourceFolder As String,
        ByVal targetFolder As String, ByVal importCustomRecipeFolder As String)
        ' Nothing happens when the folder is missing. .fitr* and .txt files go to the recipe
        ' folder and .fibr* files to the import folder. Uninstall maps only .fitrp and .fitra
        ' names back to the recipe folder and looks up every other file from this source in the
        ' import folder.
        If IO.Directory.Exists(sourceFolder) = True Then
            CopySelectFolderFiles("*.fitr*", sourceFolder, targetFolder)
            CopySelectFolderFiles("*.txt", sourceFolder, targetFolder)
            CopySelectFolderFiles("*.fibr*", sourceFolder, importCustomRecipeFolder)
        End If
    End Sub

    ''' <summary>
    ''' Searches sourceFolder recursively and copies matching files flat into targetFolder by name,
    ''' which must end with a backslash. sourceFolder must exist or GetFiles throws. When two
    ''' subfolders hold the same name, the later one found overwrites the earlier only if it is
    ''' newer.
    ''' </summary>
    Private Sub CopySelectFolderFiles(ByVal searchPattern As String, ByVal sourceFolder As String, ByVal targetFolder As String)
        Dim directoryInfo As New IO.DirectoryInfo(sourceFolder) ' used to retrieve the templates
        Dim fileInfo As IO.FileInfo
        Dim files() As IO.FileInfo
        Dim targetFile As String

        If (Not IO.Directory.Exists(targetFolder)) Then
            IO.Directory.CreateDirectory(targetFolder)
        End If

        files = directoryInfo.GetFiles(searchPattern, IO.SearchOption.AllDirectories)
        For Each fileInfo In files
            ' Copy this file since it doesn't exist in the target folder or
            ' is not the same assembly (using last write time since name is already the same)
            targetFile = targetFolder + fileInfo.Name
            ' Clearing the source attributes keeps the copied file writable, because File.Copy
            ' carries them over.
            IO.File.SetAttributes(fileInfo.FullName, IO.FileAttributes.Normal)
            ' if the test package is newer than the installed one, overwrite the installed one with the newer test package
            If Not IO.File.Exists(targetFile) OrElse
                IO.File.GetLastWriteTimeUtc(targetFile) < fileInfo.LastWriteTimeUtc Then
                IO.File.Copy(fileInfo.FullName, targetFile, True)
            End If
        Next fileInfo
    End Sub

    ''' <summary>
    ''' Grants the local Users group change rights on the folder and its children by running cacls
    ''' on XP (5.1) or icacls on major version 6. Run is called minimized and waits, returning the
    ''' tool's exit code. On any other version no command runs, retCode stays Nothing and CInt gives
    ''' 0. Every failure, including the thrown one, is only logged.
    ''' </summary>
    Private Sub SetFolderPermissions(ByVal commonFilesTargetDir As String, ByVal debugFilenameAndPath As String)
        Try

            Dim winShell As Object
            Dim fullCommonDirPath As String
            Dim ver As Version = Environment.OSVersion.Version
            Dim userName As String
            Dim usersGroupName As String
            Dim retCode As Object

            winShell = CreateObject("WScript.Shell")
            ' Drops the trailing backslash and adds quotes, so "C:\Data\App\" becomes
            ' "\"C:\Data\App\"" and paths with spaces survive the command line.
            fullCommonDirPath = """" & commonFilesTargetDir.Substring(0, commonFilesTargetDir.Length - 1) & """"
            retCode = Nothing

            'Determine users privilege
            Dim usersGroup As New Security.Principal.SecurityIdentifier("S-1-5-32-545")
            ' Translating the well-known Users SID gives the localized account name, so the grant
            ' also works on systems where the group has another name.
            userName = usersGroup.Translate(GetType(Security.Principal.NTAccount)).ToString()

            If ver.Major = 5 AndAlso ver.Minor = 1 Then ' Windows XP
                ' Set C:\Common files child folder Users:Change
                retCode = winShell.run("cacls " + fullCommonDirPath + " /E /T /C /G " + userName + ":C", 2, True)
            ElseIf ver.Major = mkVistaVersion Then ' Windows 7 or Vista
                ' Set C:\Common files child folder Users:Modify
                retCode = winShell.run("icacls " + fullCommonDirPath + " /grant " + userName + ":(OI)(CI)(M) /T /C /L /Q", 2, True)
            End If

            ' Set C:\Common files folder Users:Change or Modify
            If CInt(retCode) Then
                ' A non-zero exit code triggers a second attempt. The account name comes from the
                ' same SID, so the same command is repeated, and if it fails again an exception is
                ' raised and logged.
                Dim users As New Security.Principal.SecurityIdentifier("S-1-5-32-545")
                usersGroupName = users.Translate(GetType(Security.Principal.NTAccount)).ToString()
                If ver.Major = 5 AndAlso ver.Minor = 1 Then ' Windows XP
                    retCode = winShell.run("cacls " + fullCommonDirPath + " /E /T /C /G " + usersGroupName + ":C", 2, True)
                    If CInt(retCode) Then
                        Throw New Exception("Unable to set security permissions")
                    End If
                ElseIf ver.Major = mkVistaVersion Then  ' Windows 7 or Vista
                    retCode = winShell.run("icacls " + fullCommonDirPath + " /grant " + usersGroupName + ":(OI)(CI)(M) /T /C /L /Q", 2, True)
                    If CInt(retCode) Then
                        Throw New Exception("Unable to set security permissions")
                    End If
                End If
            End If

        Catch exc As System.Exception
            LogException(exc, debugFilenameAndPath)
        End Try
    End Sub

    Private Sub CheckAndInstallNetFx2Sp1ForVista(ByVal installPath As String, ByVal dotNetUpdateUIMonitorPath As String)
        Dim aVersion As Version = Environment.OSVersion.Version
        Dim scriptEngine As Object

        ' Acts only on major version 6 or later when the runtime revision is below the constant.
        ' Run is called without a wait, so Wusa continues in the background while the monitor
        ' starts and the flag tells Install to poll for Wusa and Rollback to kill it.
        If aVersion.Major >= mkVistaVersion AndAlso
            GetNetFx20SP1Version() < mkNetFx20Sp1 Then
            scriptEngine = CreateObject("WScript.Shell")
            scriptEngine.run("Wusa.exe " + installPath + " /quiet /norestart")
            Process.Start(dotNetUpdateUIMonitorPath)
            mNetFx20Sp1UpdateOnVista = True
        End If
    End Sub

    ''' <summary>
    ''' Takes a process name without its extension and returns True when at least one process with
    ''' that name exists.
    ''' </summary>
    Private Function IsProcessRunning(ByVal processName As String) As Boolean
        Dim theProcessList() As Process

        theProcessList = Process.GetProcessesByName(processName)

        If theProcessList.Length = 0 Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Returns the last component of the running runtime's version, so "2.0.50727.42" gives 42. A
    ''' non-numeric component would make CInt throw.
    ''' </summary>
    Private Function GetNetFx20SP1Version() As Integer
        Dim strNet2Version As String = Environment.Version.ToString()
        Return CInt(strNet2Version.Substring(strNet2Version.LastIndexOf(".") + 1))
    End Function

    ''' <summary>
    ''' Creates "&lt;exe name&gt;.lnk" on the desktop picked by GetDeskTopPath, for example
    ''' "Client.exe.lnk", targeting the file in the given folder. Any error is written to a fixed
    ''' file in the root of drive C, and that file is overwritten on each failure.
    ''' </summary>
    Private Sub CreateShortCut(ByVal folder As String, ByVal name As String, ByVal allUsers As String)
        Try
            Dim shell As WshShell = New WshShellClass
            Dim targetFileName As String = System.IO.Path.Combine(folder, name)
            Dim desktopPath As String = GetDeskTopPath(shell, allUsers)
            Dim shortcut As String
            shortcut = System.IO.Path.Combine(desktopPath, name & ".lnk")

            Dim link As IWshRuntimeLibrary.IWshShortcut = CType(shell.CreateShortcut(shortcut), IWshRuntimeLibrary.IWshShortcut)
            With link
                .TargetPath = targetFileName
                .Description = "Custom Client Application"
                .Save()
            End With
        Catch ex As System.Exception
            Dim sw As New System.IO.StreamWriter("c:\fm5InstallException.txt")
            sw.WriteLine(ex.ToString)
            sw.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Removes the same "&lt;name&gt;.lnk" that CreateShortCut builds and then notifies the shell
    ''' so the desktop refreshes. Errors overwrite a fixed file in the root of drive C.
    ''' </summary>
    Private Sub DeleteShortcut(ByVal name As String, ByVal allUsers As String)
        Try
            Dim shell As WshShell = New WshShellClass
            Dim desktopPath As String = GetDeskTopPath(shell, allUsers)
            Dim shortcut As String = System.IO.Path.Combine(desktopPath, name & ".lnk")
            If System.IO.File.Exists(shortcut) Then
                System.IO.File.Delete(shortcut)
            End If
            SHChangeNotify(SHCNE_ASSOCCHANGED, SHCNF_IDLIST, IntPtr.Zero, IntPtr.Zero)
        Catch exc As System.Exception
            Dim sw As New System.IO.StreamWriter("c:\fm5UninstallException.txt")
            sw.WriteLine(exc.ToString)
            sw.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Deletes empty folders bottom-up: children are handled first, so a parent whose only content
    ''' was empty subfolders becomes empty and is removed too. For example, A\B with nothing else
    ''' removes B and then A, while a file anywhere keeps A and its path.
    ''' </summary>
    Private Sub DeleteFolderAndSubfoldersIfEmpty(ByVal dirPath As String)
        If Not My.Computer.FileSystem.DirectoryExists(dirPath) Then Exit Sub
        Dim dirs() As String = System.IO.Directory.GetDirectories(dirPath)
        Dim theDirectory As String
        For Each theDirectory In dirs
            DeleteFolderAndSubfoldersIfEmpty(theDirectory)
        Next theDirectory

        If System.IO.Directory.GetFileSystemEntries(dirPath).Length = 0 Then
            My.Computer.FileSystem.DeleteDirectory(dirPath, FileIO.DeleteDirectoryOption.DeleteAllContents)
        End If
    End Sub

    Private Function GetDeskTopPath(ByVal shell As IWshRuntimeLibrary.WshShell, ByVal allUsers As String) As String
        ' allUsers is "" if only this user and "all" if all users will share (use) the application

        Dim desktopPath As String = String.Empty
        ' In VB a Nothing string equals "", so a missing allUsers parameter also selects the
        ' current user's desktop.
        If allUsers = "" Then
            ' Only this user will have the shortcut
            desktopPath = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        Else
            ' all users will be able to use the application
            Dim folders As IWshRuntimeLibrary.IWshCollection = shell.SpecialFolders
            ' The all-users desktop is read from the Windows Script Host special folders
            ' collection.
            desktopPath = folders.Item("AllUsersDesktop").ToString()
        End If
        Return desktopPath
    End Function

    ''' <summary>
    ''' Returns only the file names of top-level .exe files; subfolders are not searched.
    ''' </summary>
    Private Function GetExeNames(ByVal path As String) As ObjectModel.Collection(Of String)
        Dim directoryInfo As New IO.DirectoryInfo(path) ' used to retrieve the templates
        Dim fileInfo As IO.FileInfo
        Dim theExeNameList As New ObjectModel.Collection(Of String)

        For Each fileInfo In directoryInfo.GetFiles("*.exe")
            theExeNameList.Add(fileInfo.Name)
        Next fileInfo
        Return theExeNameList
    End Function

    ''' <summary>
    ''' Works from the InstRpr copy: every file there is mapped back to where Install put it and
    ''' deleted if the installed copy is not newer, then emptied folders are pruned and InstRpr is
    ''' removed. Errors are written to a fixed file in the root of drive C, and the base Uninstall
    ''' runs afterwards in every case.
    ''' </summary>
    Public Overrides Sub Uninstall(ByVal stateSaver As System.Collections.IDictionary)
        Dim allUsers As String
        Dim targetFile As String = ""
        Dim targetFolder As String = mkTargetRecipeFolderName
        Dim targetDir As String
        Dim installRepairFolder As String

        ' Copied from the Install method
        Dim targetExampleSpectraFolder As String
        Dim commonFilesTargetDir As String
        Dim sourceCodeFolder As String
        Dim mySetupFolder As String

        Try
            ' Unlike Install, these parameters are used without TrimTrailingDoubleBackslash, and
            ' all paths are built by concatenation, so targetDir and commonDir must end with a
            ' backslash.
            targetDir = Context.Parameters("targetDir")
            allUsers = Context.Parameters("allUsers")
            installRepairFolder = targetDir & mkInstallRepairFolder

            targetExampleSpectraFolder = targetDir & mkExampleSpectraDirFragment
            commonFilesTargetDir = Context.Parameters("commonDir")
            sourceCodeFolder = targetDir & mkSourceCodeDirFragment
            ' The same parent-folder derivation as theSetupFolder in Install, used for the
            ' Precision and StdPatterns targets.
            mySetupFolder = IO.Path.GetDirectoryName(commonFilesTargetDir.Substring(0, commonFilesTargetDir.Length - 1)) & "\"

            Dim repairFolder As New IO.DirectoryInfo(installRepairFolder)

            ' Both lists are taken once, before anything is deleted. A missing InstRpr folder
            ' throws here, so nothing is removed and control passes to the outer handler.
            Dim subFolders() As IO.DirectoryInfo = repairFolder.GetDirectories("*", IO.SearchOption.AllDirectories)
            Dim fileInfo As IO.FileInfo
            Dim repairFiles() As IO.FileInfo = repairFolder.GetFiles("*", IO.SearchOption.AllDirectories)

            For Each fileInfo In repairFiles
                Try
                    ' Find the target folder
                    Dim fileRelativeName As String = fileInfo.FullName.Substring(installRepairFolder.Length)
                    ' The first path segment with its separator, so "StdMaterials\a.mat" gives
                    ' "StdMaterials\". targetFile is declared outside the loop, so a file whose
                    ' segment matches no branch reuses the previous file's target.
                    Dim fileSource As String = fileRelativeName.Substring(0, fileRelativeName.IndexOf(IO.Path.DirectorySeparatorChar) + 1)
                    ' The first matching branch wins, so the order of these tests decides where a
                    ' folder name that contains several fragments is mapped.
                    If fileSource.Contains(mkUserRecipesDirFragment) Then
                        targetFile = commonFilesTargetDir & targetFolder & fileInfo.Name
                    ElseIf fileSource.Contains(mkMaterialsDirFragment) Then
                        targetFile = commonFilesTargetDir & mkTargetMaterialFolderName & fileInfo.Name
                    ElseIf fileSource.Contains(mkTemplatesDirFragment) Then
                        ' Template files keep their path below the source folder, so
                        ' "StdTemplates\TemplateImages\x.jpg" maps to the Templates\TemplateImages
                        ' folder, mirroring the subfolder handling in CopySpecialFolderFiles.
                        targetFile = commonFilesTargetDir & mkTargetTemplateFolderName + fileRelativeName.Substring(fileRelativeName.IndexOf(IO.Path.DirectorySeparatorChar) + 1)
                    ElseIf fileSource.Contains(mkCustomRecipeDirFragment) Then
                        If fileInfo.Name.EndsWith(".fitrp") OrElse fileInfo.Name.EndsWith(".fitra") Then
                            targetFile = commonFilesTargetDir & targetFolder & fileInfo.Name
                        Else
                            targetFile = commonFilesTargetDir & mkImportRecipesFolderName & fileInfo.Name
                        End If
                    ElseIf fileSource.Contains(mkCustomMaterialDirFragment) Then
                        targetFile = commonFilesTargetDir & mkTargetMaterialFolderName & fileInfo.Name
                    ElseIf fileSource.Contains(mkExampleSpectraDirFragment) Then
                        targetFile = targetDir & mkExampleSpectraDirFragment + "\" & fileInfo.Name
                    ElseIf fileSource.Contains(mkSourceCodeDirFragment) Then
                        ' An empty target never exists, so files from this folder, CustomPatterns
                        ' and CustomStageData are never deleted here.
                        targetFile = ""
                    ElseIf fileSource.Contains(mkHelpDirFragment) Then
                        targetFile = targetDir & mkTargetHelpFolderName & fileInfo.Name
                    ElseIf fileSource.Contains(mkUpdateDirFragment) Then
                        targetFile = targetDir + fileInfo.Name
                    ElseIf fileSource.Contains(mkPrecisionDirFragment) Then
                        targetFile = mySetupFolder + mkTargetPrecisionFolderName & fileInfo.Name
                    ElseIf fileSource.Contains(mkCustomTemplatesDirFragment) Then
                        targetFile = commonFilesTargetDir & mkTargetTemplateFolderName + fileRelativeName.Substring(fileRelativeName.IndexOf(IO.Path.DirectorySeparatorChar) + 1)
                    ElseIf fileSource.Contains(mkStdPatternsDirFragment) Then
                        targetFile = mySetupFolder + mkStdPatternsDirFragment + "\" & fileInfo.Name
                    ElseIf fileSource.Contains(mkCustomPatternsDirFragment) Then
                        targetFile = ""
                    ElseIf fileSource.Contains(mkStdCalPatternsDirFragment) Then
                        targetFile = commonFilesTargetDir & mkStdCalPatternsDirFragment + "\" & fileInfo.Name
                    ElseIf fileSource.Contains(mkCustomStageDataDirFragment) Then
                        targetFile = ""
                    End If
                    If System.IO.File.Exists(targetFile) Then
                        ' The installed file is removed only when its UTC write time is not later
                        ' than the repair copy's, so a file changed after installation survives.
                        ' Its attributes are normalized first so a read-only flag does not block
                        ' the delete.
                        If System.IO.File.GetLastWriteTimeUtc(targetFile) <= fileInfo.LastWriteTimeUtc Then
                            If System.IO.File.GetAttributes(targetFile) <> System.IO.FileAttributes.Normal Then System.IO.File.SetAttributes(targetFile, System.IO.FileAttributes.Normal)
                            My.Computer.FileSystem.DeleteFile(targetFile)
                        End If
                    End If
                Catch exc As System.Exception
                    ' Per-file errors are appended to the log, and the loop continues with the
                    ' next file.
                    Dim sw As New System.IO.StreamWriter("c:\fm5UninstallException.txt", True)
                    sw.WriteLine(exc.ToString)
                    sw.Close()
                End Try
            Next fileInfo

            With My.Computer.FileSystem
                ' ExampleSpectra is removed only once it is empty, and only empty folders are
                ' pruned from the SourceCode tree because its files were left in place above.
                If .DirectoryExists(targetExampleSpectraFolder) AndAlso
                    System.IO.Directory.GetFileSystemEntries(targetExampleSpectraFolder).Length = 0 Then
                    .DeleteDirectory(targetExampleSpectraFolder, FileIO.DeleteDirectoryOption.DeleteAllContents)
                End If

                DeleteFolderAndSubfoldersIfEmpty(sourceCodeFolder)
            End With

            Dim firstPass As Boolean
            Dim firstPassSubFolder As Boolean
            Dim theDir2Delete As String

            ' Each repair subfolder is mapped to an installed folder, which is deleted if empty.
            ' The pass repeats only while it both deleted something and met a non-empty folder,
            ' because removing a child can empty its parent, such as Templates after
            ' Templates\TemplateImages. Folders that map to nothing get an empty path, which never
            ' exists.
            Do
                firstPass = False
                firstPassSubFolder = False

                For Each aFolder In subFolders
                    Dim subFolderRelativeName As String = aFolder.FullName.Substring(installRepairFolder.Length)
                    Dim subFolderSource As String = ""
                    If subFolderRelativeName.Contains(mkUserRecipesDirFragment) Then
                        subFolderSource = commonFilesTargetDir & targetFolder
                    ElseIf subFolderRelativeName.Contains(mkMaterialsDirFragment) Then
                        subFolderSource = commonFilesTargetDir & mkTargetMaterialFolderName
                    ElseIf subFolderRelativeName.Contains(mkHelpDirFragment) Then
                        subFolderSource = targetDir & mkTargetHelpFolderName
                    ElseIf subFolderRelativeName.Contains(mkTemplatesDirFragment) Then
                        ' subFolderRelativeName has no trailing separator, so "StdTemplates" alone
                        ' gives -1 and maps to the Templates folder, while
                        ' "StdTemplates\TemplateImages" keeps "TemplateImages" below it.
                        Dim x As Integer = subFolderRelativeName.IndexOf(IO.Path.DirectorySeparatorChar)
                        If x > 0 Then
                            subFolderSource = commonFilesTargetDir & mkTargetTemplateFolderName & subFolderRelativeName.Substring(subFolderRelativeName.IndexOf(IO.Path.DirectorySeparatorChar) + 1)
                        Else
                            subFolderSource = commonFilesTargetDir & mkTargetTemplateFolderName
                        End If
                    ElseIf subFolderRelativeName.Contains(mkCustomRecipeDirFragment) Then
                        subFolderSource = commonFilesTargetDir & mkImportRecipesFolderName
                    ElseIf subFolderRelativeName.Contains(mkCustomTemplatesDirFragment) Then
                        subFolderSource = commonFilesTargetDir + mkCustomTemplatesFolderName
                    ElseIf subFolderRelativeName.Contains(mkStdPatternsDirFragment) Then
                        subFolderSource = commonFilesTargetDir + mkStdPatternsDirFragment
                    End If
                    theDir2Delete = subFolderSource

                    Try
                        With My.Computer.FileSystem
                            If .DirectoryExists(theDir2Delete) Then
                                If System.IO.Directory.GetFileSystemEntries(theDir2Delete).Length = 0 Then
                                    My.Computer.FileSystem.DeleteDirectory(theDir2Delete, FileIO.DeleteDirectoryOption.DeleteAllContents)
                                    firstPass = True
                                Else
                                    firstPassSubFolder = True
                                End If
                            End If
                        End With

                    Catch exc As System.Exception

                        Dim sw As New System.IO.StreamWriter("c:\fm5UninstallException.txt", True)
                        sw.WriteLine(exc.ToString)
                        sw.Close()
                    End Try
                Next aFolder
            Loop While firstPass AndAlso firstPassSubFolder

            ' Delete any empty directories and files in the InstRpr folder
            If System.IO.Directory.Exists(installRepairFolder) Then
                ' Whatever the pruning left, the whole repair copy is deleted with its contents.
                My.Computer.FileSystem.DeleteDirectory(installRepairFolder, FileIO.DeleteDirectoryOption.DeleteAllContents)
            End If

        Catch exc As System.Exception
            ' This handler opens the log without append, so it replaces the earlier per-file
            ' entries.
            Dim sw As New System.IO.StreamWriter("c:\fm5UninstallException.txt")
            sw.WriteLine(exc.ToString)
            sw.Close()
        End Try

        ' Outside the Try, so the base uninstall runs even when the custom cleanup failed.
        MyBase.Uninstall(stateSaver)
    End Sub

    ''' <summary>
    ''' Runs the base rollback first. If this instance launched the runtime update, it then kills
    ''' the first running progress monitor and the first Wusa process it finds.
    ''' </summary>
    Public Overrides Sub Rollback(ByVal savedState As System.Collections.IDictionary)
        MyBase.Rollback(savedState)
        If Environment.OSVersion.Version.Major >= mkVistaVersion AndAlso mNetFx20Sp1UpdateOnVista Then
            Dim processes() As Process = Process.GetProcessesByName("NetFrameworkUpdate")
            If processes.Length >= 1 Then
                processes(0).Kill()
            End If
            'the .NET Fx V2.0 sp1 installation use the Windows Update Standalone Installer (wusa.exe)
            Dim process2() As Process = Process.GetProcessesByName("Wusa")
            If process2.Length >= 1 Then
                process2(0).Kill()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Replaces the driver store folder under Program Files with a fresh copy of the
    ''' bitness-specific driver folder, then runs three setup executables one after another. Each
    ''' gets two minutes (120000 ms). The Catch is empty, so a timeout or any other error quietly
    ''' skips the remaining steps and nothing is logged.
    ''' </summary>
    Private Sub InstallVideoCamera(ByVal sourceDir As String,
                                   ByVal debugFilenameAndPath As String)
        Try
            ' copy camera folder to program files\common file
            Dim processInfo As New ProcessStartInfo()
            Dim processWaiter As Process
            Dim cameraDriverDirPath As String = My.Computer.FileSystem.SpecialDirectories.ProgramFiles + mkLogiCameraInstallPath

            ' The existing folder is deleted before copying, because CopyDirectory without
            ' overwrite fails on files that already exist.
            If IO.Directory.Exists(cameraDriverDirPath) Then My.Computer.FileSystem.DeleteDirectory(cameraDriverDirPath, FileIO.DeleteDirectoryOption.DeleteAllContents)
            IO.Directory.CreateDirectory(cameraDriverDirPath)
            My.Computer.FileSystem.CopyDirectory(sourceDir + mVideoCameraDriverPath, cameraDriverDirPath)

            With processInfo
                ' Set everything that will be true for all three executables.
                .WindowStyle = ProcessWindowStyle.Hidden
                ' UseShellExecute is False, so the process is started directly from the file name.
                .UseShellExecute = False
                ' Set the FileName and arguments for the first process
                .FileName = cameraDriverDirPath + "LMKRSTPT.exe"
                .Arguments = "/BNRP:" + """" + "Logitech Webcam Driver Installation" + """"
            End With

            processWaiter = Process.Start(processInfo)

            ' This is the same StartInfo object the Process uses. Changing its fields and calling
            ' Start on the same Process object runs the next executable with the new settings.
            Dim theRefProcessInfo As ProcessStartInfo = processWaiter.StartInfo
            ' WaitForExit returns False when the process is still running after the timeout, and
            ' the throw then ends the sequence through the empty handler.
            If processWaiter.WaitForExit(120000) = False Then
                Throw New Exception("Time out while installing video camera")
            End If

            'Replace the arguments of the existing ProcessInfo
            ' structure with those needed for the second process
            theRefProcessInfo.FileName = cameraDriverDirPath + "LDPInst.exe"
            theRefProcessInfo.Arguments = "/L /R:Logitech /P:8a7cc961-b5ca-4e40-a8ec-74acbc81b116,250,800,1000"

            ' Start the second process and have it run until it
            ' has completed.
            processWaiter.Start()
            If processWaiter.WaitForExit(120000) = False Then
                Throw New Exception("Time out while installing video camera")
            End If

            ' Change the arguments for the third and final process
            ' that needs to be run.
            theRefProcessInfo.FileName = cameraDriverDirPath + "LMKRSTPT.exe"
            theRefProcessInfo.Arguments = "/ENRP"
            ' Start the final process and have it run until complete.
            processWaiter.Start()
            If processWaiter.WaitForExit(120000) = False Then
                Throw New Exception("Time out while installing video camera")
            End If

            theRefProcessInfo = Nothing

        Catch exc As System.Exception
        End Try
    End Sub

    ''' <summary>
    ''' Starts the progress window with two quoted arguments, a title and a message, and does not
    ''' wait. Install kills it by name after the driver installer has exited.
    ''' </summary>
    Private Sub LaunchProgressBar(ByVal filePath As String)
        Dim processInfo As New ProcessStartInfo()

        processInfo.FileName = filePath
        processInfo.WindowStyle = ProcessWindowStyle.Normal
        processInfo.UseShellExecute = False
        processInfo.Arguments = """" + "Elviria Custom Install Process" + """" + " " + """" + "Time for this operation varies from 5 seconds to 3 minutes." + """"

        Process.Start(processInfo)

    End Sub

    ''' <summary>
    ''' Finds the newest local LastWriteTime in each collection. An empty collection leaves Date's
    ''' default minimum value, so an empty target set passes the later-than test against any real
    ''' source time. The result is True only when UtilFile.FileModDatesDiffer also reports the two
    ''' times as different. A Nothing collection makes For Each throw.
    ''' </summary>
    Private Function OKToCopyFiles(ByVal sfiles As ObjectModel.Collection(Of IO.FileInfo),
        ByVal tfiles As ObjectModel.Collection(Of IO.FileInfo)) As Boolean
        Dim latestSourceFileTime, latestFilePriorTime As Date
        Dim sfile, tfile As IO.FileInfo

        For Each sfile In sfiles
            If latestSourceFileTime.CompareTo(sfile.LastWriteTime) < 0 Then
                latestSourceFileTime = sfile.LastWriteTime
            End If
        Next

        For Each tfile In tfiles
            If latestFilePriorTime.CompareTo(tfile.LastWriteTime) < 0 Then
                latestFilePriorTime = tfile.LastWriteTime
            End If
        Next tfile

        If UtilFile.FileModDatesDiffer(latestSourceFileTime, latestFilePriorTime) AndAlso _
        latestSourceFileTime > latestFilePriorTime Then
            Return True
        End If
        Return False

    End Function

    ''' <summary>
    ''' Runs regsvr32 silently in a hidden window. The file path is quoted so spaces survive, and
    ''' the call does not wait for registration to finish.
    ''' </summary>
    Private Sub RegisterDll(ByVal filePath As String)
        Dim processInfo As New ProcessStartInfo()

        processInfo.FileName = "regsvr32.exe"
        processInfo.WindowStyle = ProcessWindowStyle.Hidden
        processInfo.Arguments = " /s  " + """" + filePath + """"

        Process.Start(processInfo)
    End Sub
    ''' <summary>
    ''' Reuses one ProcessStartInfo: when the file exists it starts the file with /unregserver, then
    ''' always starts it again with /regserver. Neither run is waited on, so both can overlap. The
    ''' runas verb requests elevation. When the file is missing, FileName stays empty and the second
    ''' Start throws.
    ''' </summary>
    Private Sub RegisterFMSerBuffMult(ByVal filePath As String)
        Dim processInfo As New ProcessStartInfo()

        If IO.File.Exists(filePath) = True Then

            processInfo.FileName = filePath
            processInfo.WindowStyle = ProcessWindowStyle.Hidden
            processInfo.Verb = "runas"
            processInfo.Arguments = " /unregserver"

            Process.Start(processInfo)
        End If

        processInfo.Verb = "runas"
        processInfo.Arguments = " /regserver"

        Process.Start(processInfo)

    End Sub
    ''' <summary>
    ''' Installs the given MSI through msiexec with no user interface (/qn), hidden and without
    ''' waiting for it to finish.
    ''' </summary>
    Private Sub InstallVCRTimeLib(ByVal filePath As String)
        Dim processInfo As New ProcessStartInfo()

        processInfo.FileName = "msiexec.exe"
        processInfo.WindowStyle = ProcessWindowStyle.Hidden
        processInfo.UseShellExecute = False
        processInfo.Arguments = " /i  " + """" + filePath + """" + " /qn"

        Process.Start(processInfo)
    End Sub
    ''' <summary>
    ''' Recursively sets every file under the folder to Normal, clearing read-only and similar
    ''' flags, so that the later recursive delete and copy can replace them. A missing folder is
    ''' simply skipped.
    ''' </summary>
    Private Sub ChangeVideoDriverFilesAttributes(ByVal filePath As String)
        Dim theFiles() As IO.FileInfo
        Dim theDirectories() As IO.DirectoryInfo
        Dim theDirectoryInfo As IO.DirectoryInfo
        Dim theSubDirectoryInfo As IO.DirectoryInfo
        Dim theFileInfo As IO.FileInfo

        If IO.Directory.Exists(filePath) = False Then
            Exit Sub
        End If

        theDirectoryInfo = New IO.DirectoryInfo(filePath)
        theDirectories = theDirectoryInfo.GetDirectories()
        theFiles = theDirectoryInfo.GetFiles()

        ' UnLock all items
        For Each theFileInfo In theFiles

            If (IO.File.GetAttributes(theFileInfo.FullName) <> IO.FileAttributes.Normal) Then
                IO.File.SetAttributes(theFileInfo.FullName, IO.FileAttributes.Normal)
            End If
        Next

        ' Now handle all subfolders.
        For Each theSubDirectoryInfo In theDirectories
            ChangeVideoDriverFilesAttributes(theSubDirectoryInfo.FullName)
        Next
    End Sub

    ''' <summary>
    ''' Returns only a file name, not a path, because FileSystem.RenameFile takes a new name, not a
    ''' new path. Tries "-1", "-2" and so on until a name is free, so "log.txt" becomes "log-1.txt",
    ''' or "log-2.txt" when that is taken.
    ''' </summary>
    Private Function GetInstallExceptionFileName(ByVal debugFilenameAndPath As String) As String
        Dim candidateFilenameAndPath, directory, filename, extension As String
        Dim count As Integer = 1

        directory = IO.Path.GetDirectoryName(debugFilenameAndPath)
        filename = IO.Path.GetFileNameWithoutExtension(debugFilenameAndPath)
        extension = IO.Path.GetExtension(debugFilenameAndPath)
        Do
            candidateFilenameAndPath = directory & "\" & filename & "-" & count.ToString & extension
            If IO.File.Exists(candidateFilenameAndPath) Then
                count += 1
            Else
                Return IO.Path.GetFileName(candidateFilenameAndPath)
            End If
        Loop
    End Function

    ''' <summary>
    ''' Creates the log folder if needed and appends the exception text in ASCII, so characters
    ''' outside ASCII are written as question marks.
    ''' </summary>
    Private Sub LogException(ByVal theException As System.Exception, ByVal debugFilenameAndPath As String)
        ' Create log of exceptions in case we need to backtrace problems
        Dim theDirName As String = IO.Path.GetDirectoryName(debugFilenameAndPath)
        If Not IO.Directory.Exists(theDirName) Then
            IO.Directory.CreateDirectory(theDirName)
        End If
        Dim theStreamWriter As New IO.StreamWriter(debugFilenameAndPath, True, System.Text.Encoding.ASCII)
        theStreamWriter.WriteLine(theException.ToString)
        theStreamWriter.Close()
    End Sub

    Private Function GetDpInstallPath(ByVal sourcePath As String, ByVal driverPkgStr As String) As String

        ' sourcePath must end with a backslash. Both the DIFx folder and the package folder must
        ' exist, otherwise the empty result makes InstallFMDriverInShell skip the driver.
        If (Not IO.Directory.Exists(sourcePath & "DIFx\")) Then Return String.Empty

        If Not IO.Directory.Exists(sourcePath + driverPkgStr) Then Return String.Empty

        Dim theDpInstPath As String

        ' Native 32-bit Windows reports x86 with no PROCESSOR_ARCHITEW6432. A 32-bit process on
        ' 64-bit Windows has that variable set, so it gets the amd64 installer.
        If System.Environment.GetEnvironmentVariable("PROCESSOR_ARCHITECTURE") = "x86" AndAlso
            System.Environment.GetEnvironmentVariable("PROCESSOR_ARCHITEW6432") Is Nothing Then
            theDpInstPath = sourcePath & "DIFx\i386\DPinst.exe"
        Else
            theDpInstPath = sourcePath & "DIFx\amd64\DPinst.exe"
        End If

        Return theDpInstPath
    End Function


    ''' <summary>
    ''' Starts the driver package installer hidden, with the package folder as its quoted path, and
    ''' does not wait; Install later polls for the DPinst process until it exits. An empty installer
    ''' path means nothing is started.
    ''' </summary>
    Private Sub InstallFMDriverInShell(ByVal sourcePath As String, ByVal theDpInstPath As String, ByVal driverPkgStr As String)

        If String.IsNullOrEmpty(theDpInstPath) Then Return

        Dim processInfo As New ProcessStartInfo()
        processInfo.FileName = theDpInstPath
        processInfo.WindowStyle = ProcessWindowStyle.Hidden
        processInfo.Verb = "runas"
        processInfo.UseShellExecute = False
        ' Chr(34) is a double quote. The path ends in two backslashes so the one before the
        ' closing quote does not escape it under standard command-line parsing, and the quote
        ' still closes the argument.
        processInfo.Arguments = " /sw /path " + Chr(34) + sourcePath + driverPkgStr + "\\" + Chr(34)
        Process.Start(processInfo)

    End Sub

    'Removes the trailing double backslash from an assembly path.  If none present, does nothing.
    Private Function TrimTrailingDoubleBackslash(ByVal aPath As String) As String
        ' Removes one character when the path ends in two backslashes, so "C:\App\\" becomes
        ' "C:\App\" and "C:\App\" is returned unchanged; Nothing stays Nothing and "" stays "".
        If aPath Is Nothing Then
            Return Nothing
        End If
        If String.IsNullOrEmpty(aPath) Then
            Return String.Empty
        End If
        If aPath.EndsWith("\\") Then
            Return aPath.Substring(0, aPath.Length - 1)
        End If
        Return aPath
    End Function


End Class
