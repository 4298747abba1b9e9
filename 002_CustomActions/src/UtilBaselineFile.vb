' Names, finds, deletes and copies baseline data files in the SpecData folder, and defines small
' identity types for tracking stored devices and baselines. Each UtilBaselineFile instance is
' bound to one FileType, which picks a file prefix and extension. Spectrometer and photodiode
' files are named prefix, serial, optional baseline name and a numeric index, joined by
' underscores. Controller, persistent spectrometer and linearity files are read as prefix, serial
' and extension, with no index. AddValidBaselineFiles and GetPreservedSpecDataFiles gather
' FileInfo collections of the kind DeleteAndCopyBaselineFiles takes, and that method clears
' conflicting files before copying. The three identity classes compare and hash only on their GUID
' or baseline name.
Imports CustomActions.Exceptions
Imports CustomActions.Exceptions.File

Friend Class UtilBaselineFile
    ''' <summary>
    ''' The numeric values matter: PendingFileExt writes CInt of the type into its exception
    ''' message, and any value outside these five makes FileExt and FilePrefix return Nothing.
    ''' </summary>
    Public Enum FileType
        Spectrometer = 0
        Photodiode = 1
        Controller = 2
        PersistentSpectrometer = 3
        SpectrometerLinearity = 4
    End Enum

    ' Related FOMS folder and files
    Private Const mkFolderPartialPath As String = "SpecData\"
    ''' <summary>
    ''' Each FileType pairs one extension with one prefix, and every prefix ends in an underscore,
    ''' so the prefix itself is the first of the underscore-separated parts counted by
    ''' FileNameIsDefault and DeleteOldBaselineFile; only the spectrometer has a pending extension.
    ''' </summary>
    Private Const mkSpecBaselineDataFileExt As String = ".fmsdf" 'FOMS Spectrometer Data File
    Private Const mkSpecPendingBaselineDataFileExt As String = ".fibpb" 'FOMS Instrument Baseline Pending
    Private Const mkSpecFilePrefix As String = "Spec_"
    Private Const mkSpecPersistentBaselineDataFileExt As String = ".fmspdf" 'FOMS persistent Spectrometer Data File
    Private Const mkSpecPersistentFilePrefix As String = "PersistSpec_"
    Private Const mkSpecLinFilePrefix As String = "SpecLin_"
    Private Const mkSpecLinBaselineDataFileExt As String = ".fmslb"
    Private Const mkPDBaselineDataFileExt As String = ".fmpdf" 'FOMS Photodiode Data File
    Private Const mkPDFilePrefix As String = "PD_"
    Private Const mkControllerBaselineDataFileExt As String = ".fmcdf" 'FOMS Controller Data File
    Private Const mkControllerFilePrefix As String = "Con_"

    ''' <summary>
    ''' Set once by the constructor; chooses the prefix and extension for instance members, and
    ''' whether files are handled as one file per serial (Controller, PersistentSpectrometer,
    ''' SpectrometerLinearity) or as indexed, optionally named sets (Spectrometer, Photodiode).
    ''' </summary>
    Private mMyType As FileType

    ''' <summary>
    ''' FileSearchPatternByBaselineName turns this name into an empty string, and
    ''' GetBaselineNameFromFilename returns it when a filename has no name part.
    ''' </summary>
    Public Const DefaultStoredBaselineName As String = "<Default>"
    Public Const DefaultRefMatName As String = "<Default>"

    Public Sub New(ByVal theFileType As FileType)
        mMyType = theFileType
    End Sub


    Public ReadOnly Property FileExt As String
        Get
            Return FileExt(mMyType)
        End Get
    End Property
    ''' <summary>
    ''' For an undefined value this returns Nothing, which acts as an empty string when
    ''' concatenated, so FileSearchPattern would then yield just "*".
    ''' </summary>
    Public Shared ReadOnly Property FileExt(ByVal aFileType As FileType) As String
        Get
            Select Case aFileType
                Case FileType.Spectrometer
                    Return mkSpecBaselineDataFileExt
                Case FileType.Photodiode
                    Return mkPDBaselineDataFileExt
                Case FileType.Controller
                    Return mkControllerBaselineDataFileExt
                Case FileType.PersistentSpectrometer
                    Return mkSpecPersistentBaselineDataFileExt
                Case FileType.SpectrometerLinearity
                    Return mkSpecLinBaselineDataFileExt
                Case Else
                    Return Nothing
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Every type except Spectrometer throws InvalidFileTypeException whose message carries the
    ''' numeric value, e.g. "aFileType=1" for Photodiode.
    ''' </summary>
    Public Shared ReadOnly Property PendingFileExt(ByVal aFileType As FileType) As String
        Get
            Select Case aFileType
                Case FileType.Spectrometer
                    Return mkSpecPendingBaselineDataFileExt
                Case Else
                    Throw New InvalidFileTypeException("Unsupported PendingFileExt FileType. aFileType=" + CInt(aFileType).ToString)
            End Select
        End Get
    End Property
    Public ReadOnly Property FilePrefix As String
        Get
            Return FilePrefix(mMyType)
        End Get
    End Property
    Public Shared ReadOnly Property FilePrefix(ByVal aFileType As FileType) As String
        Get
            Select Case aFileType
                Case FileType.Spectrometer
                    Return mkSpecFilePrefix
                Case FileType.Photodiode
                    Return mkPDFilePrefix
                Case FileType.Controller
                    Return mkControllerFilePrefix
                Case FileType.PersistentSpectrometer
                    Return mkSpecPersistentFilePrefix
                Case FileType.SpectrometerLinearity
                    Return mkSpecLinFilePrefix
                Case Else
                    Return Nothing
            End Select
        End Get
    End Property

    ''' <summary>
    ''' With both arguments Nothing the result is only "*" plus the extension, e.g. "*.fmpdf", with
    ''' no prefix.
    ''' </summary>
    Public Shared ReadOnly Property FileSearchPattern(ByVal aFileType As FileType) As String
        Get
            Return FileSearchPattern(aFileType, Nothing, Nothing)
        End Get
    End Property
    ''' <summary>
    ''' "&lt;Default&gt;" becomes an empty string rather than Nothing, so FileSearchPattern still
    ''' treats a baseline as given: with no serial, Spectrometer yields "Spec_**.fmsdf".
    ''' </summary>
    Public Shared ReadOnly Property FileSearchPatternByBaselineName(ByVal aFileType As FileType, ByVal baselineName As String) As String
        Get
            If baselineName = DefaultStoredBaselineName Then
                baselineName = String.Empty
            End If

            Return FileSearchPattern(aFileType, Nothing, baselineName)
        End Get
    End Property
    ''' <summary>
    ''' With a Nothing baseline the serial joins the wildcard directly, e.g. serial "123" gives
    ''' "Spec_123*.fmsdf" for Spectrometer.
    ''' </summary>
    Public Shared ReadOnly Property FileSearchPatternBySerialNumber(ByVal aFileType As FileType, ByVal serialNumber As String) As String
        Get
            Return FileSearchPattern(aFileType, serialNumber, Nothing)
        End Get
    End Property
    ''' <summary>
    ''' Default indexed property, so an instance can be indexed with a filename. It is always True
    ''' for single-file types. For the other types it is True only when the name splits into exactly
    ''' three parts on "_", i.e. prefix, serial and "index.ext": "Spec_SN_0.fmsdf" is True,
    ''' "Spec_SN_Blue_0.fmsdf" is False. An underscore inside a serial or baseline name changes the
    ''' count.
    ''' </summary>
    Default Public ReadOnly Property FileNameIsDefault(ByVal filename As String) As Boolean
        Get
            Dim CurrFNSplit() As String
            CurrFNSplit = filename.Split("_")
            If CurrFNSplit.Length = 3 OrElse mMyType = FileType.Controller OrElse mMyType = FileType.PersistentSpectrometer _
                OrElse mMyType = FileType.SpectrometerLinearity Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    ''' <summary>
    ''' Builds the pattern right to left onto "*" plus the extension, adding the prefix only when a
    ''' serial or baseline is given. For Spectrometer, serial "123" with baseline "Blue" gives
    ''' "Spec_123_Blue*.fmsdf", "Blue" alone gives "Spec_*Blue*.fmsdf", the serial alone gives
    ''' "Spec_123*.fmsdf", and neither gives "*.fmsdf". An empty serial counts as absent, but an
    ''' empty baseline counts as present.
    ''' </summary>
    Public Shared ReadOnly Property FileSearchPattern(ByVal aFileType As FileType, ByVal serialNumber As String, ByVal baselineName As String) As String
        Get
            Dim theSearchPattern As String
            Dim nullBl, hasSn As Boolean

            theSearchPattern = "*" + FileExt(aFileType)
            nullBl = baselineName Is Nothing
            hasSn = Not String.IsNullOrEmpty(serialNumber)

            If Not nullBl Then
                theSearchPattern = baselineName + theSearchPattern
            End If

            If hasSn Then
                If Not nullBl Then
                    theSearchPattern = serialNumber + "_" + theSearchPattern
                Else
                    theSearchPattern = serialNumber + theSearchPattern
                End If
            ElseIf Not nullBl Then
                theSearchPattern = "*" + theSearchPattern
            End If

            If Not nullBl OrElse hasSn Then
                theSearchPattern = FilePrefix(aFileType) + theSearchPattern
            End If

            Return theSearchPattern
        End Get
    End Property


    ' Return spec data path in the FOMS data folder, either pre-existing or needing to be created.
    Public Shared ReadOnly Property FolderPartialPath As String
        Get
            Return mkFolderPartialPath
        End Get
    End Property
    ''' <summary>
    ''' The result ends with a separator because the partial path ends in a backslash;
    ''' DeleteAndCopyBaselineFiles appends file names directly to its target path.
    ''' </summary>
    Public Shared Function SpecDataPath() As String
        Return UtilFile.AllUsersDataPath() + "\" + FolderPartialPath
    End Function

    ''' <summary>
    ''' All deletions run before any copy. If they were interleaved, the deletion for a later source
    ''' could erase a file just copied: for sources "Spec_SN_Blue_0" and "Spec_SN_Blue_1", the
    ''' second pattern "Spec_SN_Blue_*.fmsdf" would remove the copied index 0. targetPath must end
    ''' in a directory separator.
    ''' </summary>
    Public Sub DeleteAndCopyBaselineFiles(ByVal sfiles As System.Collections.ObjectModel.Collection(Of System.IO.FileInfo), _
                                          ByVal targetPath As String)

        Dim currFile As IO.FileInfo

        ' Make sure the target path exists
        If Not IO.Directory.Exists(targetPath) Then IO.Directory.CreateDirectory(targetPath)

        ' To better protect FOMS against issues resulting from multiple baseline
        ' files existing for the same device serial number and baseline name,
        ' delete the old file before copying any others.
        For Each currFile In sfiles
            ' DeleteOldBaselineFile lists the folder with DirectoryInfo.GetFiles, which throws on
            ' a missing directory, so the folder creation above must come first.
            DeleteOldBaselineFile(targetPath, currFile.Name)
        Next

        ' Copy each file in the source input over to the target/
        For Each currFile In sfiles
            ' Overwrite is True, so a same-named file in the target is replaced; a failed copy
            ' raises with the old files already deleted and earlier sources already copied.
            IO.File.Copy(currFile.FullName, targetPath + currFile.Name, True)
        Next

    End Sub

    ''' <summary>
    ''' sourceFilename is a bare name without a directory, and filePath must exist. For single-file
    ''' types the source name itself is the search pattern. For indexed types the pattern depends on
    ''' whether the source is a default or a named baseline.
    ''' </summary>
    Public Sub DeleteOldBaselineFile(ByVal filePath As String, _
                                     ByVal sourceFilename As String)

        Dim dirInfo As New System.IO.DirectoryInfo(filePath)
        Dim currFileInfoArr() As System.IO.FileInfo
        Dim searchPattern As String
        Dim useDefaultBaselineNoBrackets As Boolean
        Dim testFilenameAryI As Integer
        Dim deleteBFile As IO.FileInfo
        Dim FNSplit() As String

        If mMyType = FileType.Controller OrElse mMyType = FileType.PersistentSpectrometer _
            OrElse mMyType = FileType.SpectrometerLinearity Then

            ' Do not allow multiple System Information baseline files for the same System
            ' Get rid of existing files 
            ' Should not need '*' on serial for controller because not combined with baseline id
            searchPattern = sourceFilename
            ' Without wildcards in the name, this matches only the file of the same name.
            currFileInfoArr = dirInfo.GetFiles(searchPattern) ' Files are sorted ascending by name

            For Each deleteBFile In currFileInfoArr
                ' File.Delete fails on read-only files, so any non-Normal attributes, such as
                ' ReadOnly, are reset first.
                If deleteBFile.Attributes <> IO.FileAttributes.Normal Then deleteBFile.Attributes = IO.FileAttributes.Normal
                IO.File.Delete(deleteBFile.FullName)
            Next
        Else
            ' Do not allow one Spec and baseline to have both a defaut and non-deault file.
            ' If the source is default, remove any non-default files.
            ' If it is not default, remove any default files.

            ' Remove any old Device Info Data files to be replaced.
            FNSplit = sourceFilename.Split("_")

            ' Three parts means a default baseline, e.g. "Spec_SN_0.fmsdf" gives the pattern
            ' "Spec_SN_*.fmsdf". That pattern also matches named files such as
            ' "Spec_SN_Blue_0.fmsdf", so below only three-part matches are deleted and named
            ' baselines for the serial are kept.
            If FNSplit.Length = 3 Then
                searchPattern = FNSplit(0) + "_" + FNSplit(1) + "_*" + FileExt
                useDefaultBaselineNoBrackets = True
            Else
                ' A named source such as "Spec_SN_Blue_0.fmsdf" gives "Spec_SN_Blue_*.fmsdf",
                ' which removes every index of that baseline. A source name with fewer than
                ' three parts throws here.
                searchPattern = FNSplit(0) + "_" + FNSplit(1) + "_" + FNSplit(2) + "_*" + FileExt
                useDefaultBaselineNoBrackets = False
            End If

            currFileInfoArr = dirInfo.GetFiles(searchPattern) ' Files are sorted ascending by name

            For Each deleteBFile In currFileInfoArr
                ' Attributes are reset on every match, including named baselines that the
                ' three-part check below then keeps.
                If deleteBFile.Attributes <> IO.FileAttributes.Normal Then deleteBFile.Attributes = IO.FileAttributes.Normal

                If useDefaultBaselineNoBrackets Then
                    ' The matched name is counted, not the source, so "Spec_SN_Blue_0.fmsdf" (four
                    ' parts) survives while "Spec_SN_1.fmsdf" (three parts) is deleted.
                    testFilenameAryI = deleteBFile.Name.Split("_").Length
                    If testFilenameAryI = 3 Then ' Includes only baseline name
                        IO.File.Delete(deleteBFile.FullName)
                    End If
                Else
                    IO.File.Delete(deleteBFile.FullName)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Only persistent spectrometer and linearity files are preservable; for every other type
    ''' GetPreservedSpecDataFiles adds nothing.
    ''' </summary>
    Public Function BaselineTypeIsPreservable() As Boolean
        If mMyType = FileType.PersistentSpectrometer OrElse _
                            mMyType = FileType.SpectrometerLinearity Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Collects every file of this type in filePath, for any serial, with a pattern such as
    ''' "PersistSpec_*.fmspdf". The collection is created before the early return, so the caller
    ''' always gets a non-null collection even when the folder is missing. Existing entries are kept
    ''' and new files appended.
    ''' </summary>
    Public Sub GetPreservedSpecDataFiles(ByVal filePath As String, _
                                        ByRef preservedBaselineFiles As System.Collections.ObjectModel.Collection(Of System.IO.FileInfo))
        Dim currFileInfo As System.IO.FileInfo
        Dim searchPattern As String
        Dim currBaselineDirInfo As System.IO.DirectoryInfo

        If preservedBaselineFiles Is Nothing Then preservedBaselineFiles = New System.Collections.ObjectModel.Collection(Of System.IO.FileInfo)

        If Not IO.Directory.Exists(filePath) OrElse Not BaselineTypeIsPreservable() Then Return

        searchPattern = FilePrefix + "*" + FileExt
        currBaselineDirInfo = New System.IO.DirectoryInfo(filePath)
        For Each currFileInfo In currBaselineDirInfo.GetFiles(searchPattern)
            preservedBaselineFiles.Add(currFileInfo)
        Next
    End Sub

    ''' <summary>
    ''' Appends the files for one device GUID. Indexed types take a run of files with indices 0, 1,
    ''' 2 and so on, stopping at the first missing index: indices 0, 1 and 3 yield only 0 and 1, and
    ''' a set without index 0 yields nothing. defaultFile selects three-part default files and
    ''' ignores baselineName; otherwise only baselineName's files are used.
    ''' </summary>
    Public Sub GetMoreValidBaselineFiles(ByVal aSystemGuid As String, ByVal baselineName As String, ByVal filePath As String, _
                                            ByVal defaultFile As Boolean, ByRef baselineFiles As System.Collections.ObjectModel.Collection(Of System.IO.FileInfo))

        Dim searchPattern As String
        Dim currFileInfoArr() As System.IO.FileInfo
        Dim matchingFileInfoArr() As System.IO.FileInfo
        Dim currFileInfo As System.IO.FileInfo
        Dim currDefaultFileInfoI, idx, maxI As Integer
        Dim currBaselineDirInfo As System.IO.DirectoryInfo
        Dim foundFile As Boolean

        If baselineFiles Is Nothing Then baselineFiles = New System.Collections.ObjectModel.Collection(Of System.IO.FileInfo)

        If Not IO.Directory.Exists(filePath) Then Return

        ' An exact pattern, e.g. GUID "G1" for Controller gives "Con_G1.fmcdf".
        If mMyType = FileType.Controller OrElse mMyType = FileType.PersistentSpectrometer _
            OrElse mMyType = FileType.SpectrometerLinearity Then
            ' Add the one baseline file for the controller since not combined with baseline id 
            searchPattern = FilePrefix + aSystemGuid.ToString + FileExt
            currBaselineDirInfo = New System.IO.DirectoryInfo(filePath)
            For Each currFileInfo In currBaselineDirInfo.GetFiles(searchPattern)
                baselineFiles.Add(currFileInfo)
            Next
        Else ' Spectrometer or Photdiode File
            idx = 0
            Dim currFNSplit() As String
            If defaultFile Then
                ' "Spec_G1_*.fmsdf" also matches named files such as "Spec_G1_Blue_0.fmsdf", hence
                ' the three-part filter below.
                searchPattern = FilePrefix + aSystemGuid.ToString + "_*" + FileExt
                currBaselineDirInfo = New System.IO.DirectoryInfo(filePath)
                currFileInfoArr = currBaselineDirInfo.GetFiles(searchPattern)
                ' Sized to all matches but filled only with three-part names; maxI limits the scan
                ' to the filled slots. With no matches, GetUpperBound(0) is -1 and the array is
                ' empty.
                ReDim matchingFileInfoArr(currFileInfoArr.GetUpperBound(0))
                currDefaultFileInfoI = 0
                For Each currFileInfo In currFileInfoArr
                    currFNSplit = currFileInfo.Name.Split("_")
                    If currFNSplit.Length = 3 Then
                        matchingFileInfoArr(currDefaultFileInfoI) = currFileInfo
                        currDefaultFileInfoI += 1
                    End If
                Next
                maxI = currDefaultFileInfoI
            Else
                ' E.g. "Spec_G1_Blue_*.fmsdf"; every match is a candidate as found.
                searchPattern = FilePrefix + aSystemGuid.ToString + "_" + baselineName + "_*" + FileExt
                currBaselineDirInfo = New System.IO.DirectoryInfo(filePath)
                matchingFileInfoArr = currBaselineDirInfo.GetFiles(searchPattern)
                maxI = matchingFileInfoArr.Length
            End If

            idx = 0
            ' Each pass looks for the current index and adds the first candidate carrying it, so
            ' if two files share an index only the earlier one in array order is taken. Results
            ' end up in index order.
            Do
                foundFile = False
                For currDefaultFileInfoI = 0 To maxI - 1
                    ' Check if currFile is the data product with the index we are looking for
                    currFileInfo = matchingFileInfoArr(currDefaultFileInfoI)
                    If BaselineFileHasIdx(currFileInfo.Name, idx) Then
                        baselineFiles.Add(currFileInfo)
                        foundFile = True
                        Exit For
                    End If
                Next
                idx += 1
            Loop While foundFile
        End If
    End Sub

    ''' <summary>
    ''' Returns the text between the underscore after the first occurrence of serialNumber and the
    ''' last underscore. For "Spec_SN1_Blue_0.fmsdf" with "SN1", start is 5+3+1=9 and the last "_"
    ''' is at 13, so the length is 4, giving "Blue". For "Spec_SN1_0.fmsdf" the last "_" is at 8, so
    ''' the length is -1, giving "&lt;Default&gt;". A name not containing the serial gives Nothing.
    ''' </summary>
    Public Shared Function GetBaselineNameFromFilename(ByVal theFilename As String, _
                                                       ByVal serialNumber As String) As String
        Dim baselineNameLen As Int32
        Dim baselineNameIdx As Int32

        If theFilename.Contains(serialNumber) Then
            baselineNameIdx = theFilename.IndexOf(serialNumber) + serialNumber.Length + 1
            baselineNameLen = theFilename.LastIndexOf("_") - baselineNameIdx
            If baselineNameLen > 0 Then
                Return theFilename.Substring(baselineNameIdx, baselineNameLen)
            Else
                Return DefaultStoredBaselineName
            End If
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Takes the text after the first underscore (end of the prefix), up to the next "." for
    ''' single-file types or the next "_" otherwise: "Con_G1.fmcdf" gives "G1" and
    ''' "Spec_SN1_Blue_0.fmsdf" gives "SN1". If that terminator is missing, IndexOf returns -1 and
    ''' Substring throws ArgumentOutOfRangeException.
    ''' </summary>
    Public Function GetSerialNumberFromFilename(ByVal theFilename As String) As String
        Dim serialNumberLen As Int32
        Dim theBaselineFileNameAfterPrefix As String
        Dim theUnderscoreStr As String

        theBaselineFileNameAfterPrefix = theFilename.Substring(theFilename.IndexOf("_") + 1)

        If mMyType = FileType.Controller OrElse mMyType = FileType.PersistentSpectrometer _
                    OrElse mMyType = FileType.SpectrometerLinearity Then
            theUnderscoreStr = "."
        Else
            theUnderscoreStr = "_"
        End If
        serialNumberLen = theBaselineFileNameAfterPrefix.IndexOf(theUnderscoreStr)
        Return theBaselineFileNameAfterPrefix.Substring(0, serialNumberLen)
    End Function
    ''' <summary>
    ''' The index is the text after the last underscore of the name without extension, e.g.
    ''' "Spec_SN_Blue_12.fmsdf" gives 12. Text that does not parse as Int32 never matches. A name
    ''' with no underscore is parsed whole.
    ''' </summary>
    Private Function BaselineFileHasIdx(ByVal fileName As String, ByVal soughtIdx As Int32) As Boolean
        Dim filenameNoExt As String
        Dim foundIdx As Int32

        filenameNoExt = System.IO.Path.GetFileNameWithoutExtension(fileName)

        If Not Int32.TryParse(filenameNoExt.Substring(filenameNoExt.LastIndexOf("_") + 1), foundIdx) OrElse _
            foundIdx <> soughtIdx Then
            Return False
        End If


        Return True
    End Function
    ''' <summary>
    ''' Calls GetMoreValidBaselineFiles for each device GUID in list order with the same name and
    ''' default flag, so results are grouped by device and index-ordered within each. The collection
    ''' is created before the Nothing check, so callers always get a non-null result.
    ''' </summary>
    Public Sub AddValidBaselineFiles( _
                         ByVal baselineName As String, ByVal filePath As String, _
                         ByVal defaultFile As Boolean, ByVal deviceIDList As System.Collections.Generic.List(Of BaselineDeviceIDData), _
                         ByRef baselineFiles As System.Collections.ObjectModel.Collection(Of System.IO.FileInfo))

        If baselineFiles Is Nothing Then baselineFiles = New System.Collections.ObjectModel.Collection(Of System.IO.FileInfo)

        If deviceIDList Is Nothing Then Return

        For devIDIdx As Integer = 0 To deviceIDList.Count - 1
            GetMoreValidBaselineFiles(deviceIDList(devIDIdx).DeviceGuid, baselineName, filePath, defaultFile, baselineFiles)
        Next
    End Sub
End Class

''' <summary>
''' Equality, hash and both operators use only the GUID, so entries differing only in submodule or
''' device index are equal. The typed Equals dereferences other, so comparing with Nothing through
''' it, = or &lt;&gt; throws NullReferenceException, while the Object overload returns False for
''' Nothing.
''' </summary>
Friend Class BaselineDeviceIDData
    Implements IEquatable(Of BaselineDeviceIDData)

    Private mDeviceGuid As String
    Private mDeviceSubmoduleIdx As Int32
    Private mDeviceIdx As Int32

    ''' <summary>
    ''' Neither constructor sets this, so it stays Nothing until a caller assigns a list.
    ''' </summary>
    Public ChannelIdxs As List(Of Int32)

    ''' <summary>
    ''' Submodule and device indices default to 0.
    ''' </summary>
    Public Sub New(ByVal theGuid As String)
        Me.New(theGuid, 0, 0)
    End Sub
    Public Sub New(ByVal theGuid As String, ByVal theSubmoduleIdx As Int32, ByVal theDevIdx As Int32)
        mDeviceGuid = theGuid
        mDeviceSubmoduleIdx = theSubmoduleIdx
        mDeviceIdx = theDevIdx
    End Sub

    Public Overloads Function Equals(ByVal other As BaselineDeviceIDData) As Boolean Implements IEquatable(Of BaselineDeviceIDData).Equals
        Return other.DeviceGuid = mDeviceGuid
    End Function
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If obj Is Nothing Then Return MyBase.Equals(obj)

        If Not TypeOf obj Is BaselineDeviceIDData Then Return False

        Return Equals(DirectCast(obj, BaselineDeviceIDData))
    End Function
    ''' <summary>
    ''' Hashing the GUID keeps hash codes consistent with GUID-only equality; a Nothing GUID makes
    ''' this throw.
    ''' </summary>
    Public Overrides Function GetHashCode() As Integer
        Return mDeviceGuid.GetHashCode
    End Function
    Public Shared Operator =(ByVal devIDData1 As BaselineDeviceIDData, ByVal devIDData2 As BaselineDeviceIDData) As Boolean
        Return devIDData1.Equals(devIDData2)
    End Operator
    Public Shared Operator <>(ByVal devIDData1 As BaselineDeviceIDData, ByVal devIDData2 As BaselineDeviceIDData) As Boolean
        Return Not devIDData1.Equals(devIDData2)
    End Operator

    Public ReadOnly Property DeviceGuid() As String
        Get
            Return mDeviceGuid
        End Get
    End Property
    Public ReadOnly Property DeviceIdx() As Int32
        Get
            Return mDeviceIdx
        End Get
    End Property
    Public ReadOnly Property DeviceSubmoduleIdx() As Int32
        Get
            Return mDeviceSubmoduleIdx
        End Get
    End Property
End Class

''' <summary>
''' Equality, hash and operators use only the baseline name, with the same Nothing behaviour as
''' BaselineDeviceIDData; ToString also returns the name.
''' </summary>
Friend Class StoredBaselineRefMatInfo
    Implements IEquatable(Of StoredBaselineRefMatInfo)

    Private mBaselineName As String

    Public RefMats As List(Of String)

    ''' <summary>
    ''' EqualityComparisonOnly builds a bare key with no RefMats list, enough for Equals-based
    ''' lookups such as List.Contains; General pre-seeds the list.
    ''' </summary>
    Public Enum Purpose
        EqualityComparisonOnly
        General
    End Enum
    Public Sub New(ByVal theBaselineName As String)
        Me.New(theBaselineName, Purpose.General)
    End Sub
    ''' <summary>
    ''' With General the list starts with one entry, "&lt;Default&gt;"; with EqualityComparisonOnly
    ''' RefMats stays Nothing, so readers must check it.
    ''' </summary>
    Public Sub New(ByVal theBaselineName As String, ByVal thePurpose As Purpose)
        mBaselineName = theBaselineName
        If Not thePurpose = Purpose.EqualityComparisonOnly Then
            RefMats = New List(Of String)
            RefMats.Add(UtilBaselineFile.DefaultRefMatName)
        End If
    End Sub

    Public Overloads Function Equals(ByVal other As StoredBaselineRefMatInfo) As Boolean Implements IEquatable(Of StoredBaselineRefMatInfo).Equals
        Return other.BaselineName = mBaselineName
    End Function
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If obj Is Nothing Then Return MyBase.Equals(obj)

        If Not TypeOf obj Is StoredBaselineRefMatInfo Then Return False

        Return Equals(DirectCast(obj, StoredBaselineRefMatInfo))
    End Function
    Public Overrides Function GetHashCode() As Integer
        Return mBaselineName.GetHashCode
    End Function

    Public Overrides Function ToString() As String
        Return mBaselineName
    End Function
    Public Shared Operator =(ByVal sbRefmatInfo1 As StoredBaselineRefMatInfo, ByVal sbRefmatInfo2 As StoredBaselineRefMatInfo) As Boolean
        Return sbRefmatInfo1.Equals(sbRefmatInfo2)
    End Operator
    Public Shared Operator <>(ByVal sbRefmatInfo1 As StoredBaselineRefMatInfo, ByVal sbRefmatInfo2 As StoredBaselineRefMatInfo) As Boolean
        Return Not sbRefmatInfo1.Equals(sbRefmatInfo2)
    End Operator

    Public ReadOnly Property BaselineName() As String
        Get
            Return mBaselineName
        End Get
    End Property
End Class

''' <summary>
''' Groups stored baselines per device; identity is the GUID only, with the same Nothing behaviour
''' as the two classes above.
''' </summary>
Friend Class DeviceStoredBaselineInfo
    Implements IEquatable(Of DeviceStoredBaselineInfo)

    Private mDeviceGuid As String

    Public RefMatsInfo As List(Of StoredBaselineRefMatInfo)

    Public Enum Purpose
        EqualityComparisonOnly
        General
    End Enum
    Public Sub New(ByVal theDeviceGuid As String)
        Me.New(theDeviceGuid, Purpose.General)
    End Sub
    ''' <summary>
    ''' General starts RefMatsInfo with a "&lt;Default&gt;" baseline entry, which itself starts with
    ''' a "&lt;Default&gt;" reference material; EqualityComparisonOnly leaves RefMatsInfo Nothing.
    ''' </summary>
    Public Sub New(ByVal theDeviceGuid As String, ByVal thePurpose As Purpose)
        mDeviceGuid = theDeviceGuid
        If thePurpose = Purpose.General Then
            RefMatsInfo = New List(Of StoredBaselineRefMatInfo)
            RefMatsInfo.Add(New StoredBaselineRefMatInfo(UtilBaselineFile.DefaultStoredBaselineName))
        End If
    End Sub

    Public Overloads Function Equals(ByVal other As DeviceStoredBaselineInfo) As Boolean Implements IEquatable(Of DeviceStoredBaselineInfo).Equals
        Return other.DeviceGuid = mDeviceGuid
    End Function
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If obj Is Nothing Then Return MyBase.Equals(obj)

        If Not TypeOf obj Is DeviceStoredBaselineInfo Then Return False

        Return Equals(DirectCast(obj, DeviceStoredBaselineInfo))
    End Function
    Public Overrides Function GetHashCode() As Integer
        Return mDeviceGuid.GetHashCode
    End Function
    Public Shared Operator =(ByVal sbInfo1 As DeviceStoredBaselineInfo, ByVal sbInfo2 As DeviceStoredBaselineInfo) As Boolean
        Return sbInfo1.Equals(sbInfo2)
    End Operator
    Public Shared Operator <>(ByVal sbInfo1 As DeviceStoredBaselineInfo, ByVal sbInfo2 As DeviceStoredBaselineInfo) As Boolean
        Return Not sbInfo1.Equals(sbInfo2)
    End Operator

    Public ReadOnly Property DeviceGuid() As String
        Get
            Return mDeviceGuid
        End Get
    End Property
End Class
