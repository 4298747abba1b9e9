' Packs a folder tree into one binary file and unpacks it again. PackFolder walks the tree, reads
' every file that is not omitted fully into memory as an entry holding its absolute path, length,
' UTC write time and bytes, and writes the entries after a version header, with the source root at
' the end. UnpackFolder reads the entries back, then SetPathsAndCreateDir rewrites each stored
' absolute path under the target folder and rejects any path that resolves outside it. Only after
' that does ExtractFile write each file and restore its write time, because stored paths still
' point at the source location until they are rewritten.
Imports System.Collections.ObjectModel
Imports CustomActions.Exceptions.File


Namespace UtilFileNS
Class CombinedFileInfo

    Private mFileNamePath As String
    Private mFileLength As Long
    Private mFileModDateUtc As Date

    ''' <summary>
    ''' Holds the whole file content. It stays Nothing until GetFileData or ReadFromCombinedFile
    ''' fills it.
    ''' </summary>
    Public Data() As Byte

    ''' <summary>
    ''' These strings follow the file-dialog filter form "description|pattern".
    ''' </summary>
    Public Const PackedFolderFilter As String = "FI Packed Folder (*.fibpf)|*.fibpf"
    Public Const ZipFolderFilter As String = "Zip folder (*.zip)|*.zip"

    Public Enum CombinedFileFormat
        Fibpf
        Zip
    End Enum


    ''' <summary>
    ''' Written as the file version, and also the highest compatibility version that
    ''' ReadFromCombinedFile accepts.
    ''' </summary>
    Const mkFileVer As Integer = 2

    Public Property FileNamePath As String
        Get
            Return mFileNamePath
        End Get
        Set(value As String)
            mFileNamePath = value
        End Set
    End Property

    Public Property FileLength As Long
        Get
            Return mFileLength
        End Get
        Set(value As Long)
            mFileLength = value
        End Set
    End Property


    Public Property ModDateUtc As Date
        Get
            Return mFileModDateUtc
        End Get
        Set(value As Date)
            mFileModDateUtc = value
        End Set
    End Property

    ''' <summary>
    ''' Reads the whole file in one call. CInt throws OverflowException for files of 2 GiB or more.
    ''' </summary>
    Public Sub GetFileData()
        Using fs As New System.IO.FileStream(mFileNamePath, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            Using br = New System.IO.BinaryReader(fs)
                Me.Data = br.ReadBytes(CInt(br.BaseStream.Length))
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Passes folderPath as the root, so that unpacking can rebuild the relative layout under
    ''' another folder.
    ''' </summary>
    Public Shared Sub PackFolder(folderPath As String, packedFilename As String, omittedFilenames As String(), omittedFolders As String())
        Dim combFiInfoColl As New Collection(Of CombinedFileInfo)
        AddFolderToCollection(folderPath, combFiInfoColl, omittedFilenames, omittedFolders)
        WriteIntoCombinedFile(packedFilename, combFiInfoColl, folderPath)
    End Sub

    Public Shared Sub UnpackFolder(packedFilename As String, targetFolderName As String)
        Dim sourcePathRoot As String = ""
        Dim combFiInfoColl As Collection(Of CombinedFileInfo) = ReadFromCombinedFile(packedFilename, sourcePathRoot)
        ' An empty archive gives the range 0 to -1, so the loop inside does nothing.
        SetPathsAndCreateDir(combFiInfoColl, 0, combFiInfoColl.Count - 1, sourcePathRoot, targetFolderName)

        For Each cfInfo As CombinedFileInfo In combFiInfoColl
            ExtractFile(cfInfo)
        Next
    End Sub

    ''' <summary>
    ''' Recurses into subfolders before adding the current folder's files. Unlike omittedFilenames,
    ''' omittedFolders is iterated without a Nothing check, so callers must pass an array, even if
    ''' it is empty.
    ''' </summary>
    Public Shared Sub AddFolderToCollection(folderPath As String, filesInfoColl As Collection(Of CombinedFileInfo),
                                            omittedFilenames As String(), omittedFolders As String())
        Dim diInfo As New System.IO.DirectoryInfo(folderPath)
        Dim isOmitted As Boolean

        For Each dirInfo As System.IO.DirectoryInfo In diInfo.GetDirectories()
            isOmitted = False
            For Each omittedFolder As String In omittedFolders
                ' Matches against the full path, case-insensitively, so an omitted folder drops
                ' its whole subtree, and entries must be given as full paths.
                If String.Compare(dirInfo.FullName, omittedFolder, StringComparison.OrdinalIgnoreCase) = 0 Then
                    isOmitted = True
                    Exit For
                End If
            Next

            If Not isOmitted Then
                AddFolderToCollection(dirInfo.FullName, filesInfoColl, omittedFilenames, omittedFolders)
            End If
        Next

        For Each FiInfo As System.IO.FileInfo In diInfo.GetFiles()
            isOmitted = False
            If omittedFilenames IsNot Nothing Then
                For Each omittedFilename As String In omittedFilenames
                    ' Matches on the name only, so an omitted name is skipped in every folder of
                    ' the tree.
                    If FiInfo.Name.Equals(omittedFilename, StringComparison.OrdinalIgnoreCase) Then
                        isOmitted = True
                        Exit For
                    End If
                Next
            End If

            If Not isOmitted Then
                AddToCollection(FiInfo, filesInfoColl)
            End If
        Next
    End Sub


    Public Shared Sub AddToCollection(sourceFileInfo As System.IO.FileInfo, filesInfoColl As Collection(Of CombinedFileInfo))
        Dim cfInfo As New CombinedFileInfo
        With sourceFileInfo
            cfInfo.FileNamePath = .FullName
            cfInfo.ModDateUtc = .LastWriteTimeUtc
        End With
        cfInfo.GetFileData()
        ' The length comes from the bytes actually read rather than from FileInfo.Length, so it
        ' always agrees with Data.
        cfInfo.FileLength = cfInfo.Data.Length
        filesInfoColl.Add(cfInfo)
    End Sub

    Public Shared Sub AddToCollection(sourceFileNamePath As String, filesInfoColl As Collection(Of CombinedFileInfo))
        AddToCollection(New System.IO.FileInfo(sourceFileNamePath), filesInfoColl)
    End Sub

    Public Shared Function ReadFromCombinedFile(sourceFile As String) As Collection(Of CombinedFileInfo)
        Dim sourcePathRoot As String = Nothing
        Return ReadFromCombinedFile(sourceFile, sourcePathRoot)
    End Function

    ''' <summary>
    ''' Returns the entries and sets rootPath to the stored root, or to "" for version 1 files.
    ''' </summary>
    Public Shared Function ReadFromCombinedFile(sourceFile As String, ByRef rootPath As String) As Collection(Of CombinedFileInfo)
        Dim filesInfoColl As New Collection(Of CombinedFileInfo)
        Dim compatVer As Int32
        Dim fileVer As Int32

        Using fs As New System.IO.FileStream(sourceFile, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            Using br = New System.IO.BinaryReader(fs)
                fileVer = br.ReadInt32()
                compatVer = br.ReadInt32()
                ' Files written here carry fileVer 2 and compatVer 1, so 1 <= 2 passes. A file
                ' declaring compatVer 3 would be rejected before any entries are read.
                If compatVer > mkFileVer Then
                    Throw New Exceptions.File.IncompatibleFileFormat("Incompatible file format in ReadFromCombinedFile. Newer software version is required to read this file. FileVer=" & fileVer.ToString(System.Globalization.CultureInfo.InvariantCulture) & ", CompatVer=" & compatVer.ToString(System.Globalization.CultureInfo.InvariantCulture))
                End If

                Dim nrFiles As Int32 = br.ReadInt32()

                For n As Integer = 0 To nrFiles - 1
                    Dim fiInfo As New CombinedFileInfo
                    With fiInfo
                        .FileNamePath = br.ReadString()
                        .FileLength = br.ReadInt64()
                        .ModDateUtc = Date.FromBinary(br.ReadInt64())
                        ' The length read just before decides how many following bytes belong to
                        ' this entry, so field order must match WriteIntoCombinedFile exactly.
                        .Data = br.ReadBytes(CInt(.FileLength))
                    End With
                    filesInfoColl.Add(fiInfo)
                Next
                ' Version 1 files end after the entries, so no root is read. An empty root makes
                ' SetPathsAndCreateDir place every file directly in the target folder.
                If fileVer >= 2 Then
                    rootPath = br.ReadString()
                Else
                    rootPath = ""
                End If

            End Using
        End Using
        Return filesInfoColl
    End Function

    Public Shared Sub WriteIntoCombinedFile(targetFile As String, fileArr As Collection(Of CombinedFileInfo))
        WriteIntoCombinedFile(targetFile, fileArr, String.Empty)
    End Sub

    Public Shared Sub WriteIntoCombinedFile(targetFile As String, fileArr As Collection(Of CombinedFileInfo), rootPath As String)
        Using fs As New System.IO.FileStream(targetFile, System.IO.FileMode.Create, System.IO.FileAccess.ReadWrite)
            Using bw = New System.IO.BinaryWriter(fs)
                bw.Write(mkFileVer)
                ' This is the compatibility version. Any reader whose own version is 1 or higher
                ' accepts the file.
                bw.Write(1)
                bw.Write(fileArr.Count)
                For n As Integer = 0 To fileArr.Count - 1
                    Dim FIInfo As CombinedFileInfo = fileArr(n)
                    ' BinaryWriter writes a length-prefixed string, which is the form
                    ' BinaryReader.ReadString expects.
                    bw.Write(FIInfo.FileNamePath)
                    bw.Write(FIInfo.FileLength)
                    ' ToBinary keeps the DateTime Kind, and Date.FromBinary restores it on
                    ' reading.
                    bw.Write(FIInfo.ModDateUtc.ToBinary)
                    For m As Integer = 0 To FIInfo.Data.Length - 1
                        bw.Write(FIInfo.Data(m))
                    Next
                Next
                ' BinaryWriter.Write(String) throws on Nothing, so a missing root is stored as
                ' empty and read back as "".
                If rootPath Is Nothing Then
                    rootPath = String.Empty
                End If
                bw.Write(rootPath)
            End Using
        End Using
    End Sub

    Public Shared Sub SetPathsAndCreateDir(theCombinedFileColl As Collection(Of CombinedFileInfo), firstIdx As Integer,
                                           lastIdx As Integer, targetPath As String)
        SetPathsAndCreateDir(theCombinedFileColl, firstIdx, lastIdx, "", targetPath)
    End Sub

    ''' <summary>
    ''' Rewrites FileNamePath for entries firstIdx to lastIdx in place, so ExtractFile writes them
    ''' under targetPath.
    ''' </summary>
    Public Shared Sub SetPathsAndCreateDir(theCombinedFileColl As Collection(Of CombinedFileInfo), firstIdx As Integer,
                                           lastIdx As Integer, sourcePathRoot As String, targetPath As String)
        Dim cfInfo As CombinedFileInfo

        ' The trailing backslash makes Substring drop the separator as well: with root C:\src,
        ' C:\src\a\b.txt becomes a\b.txt and then targetPath\a\b.txt.
        If (Not String.IsNullOrEmpty(sourcePathRoot)) AndAlso (sourcePathRoot.EndsWith("\") = False) Then
            sourcePathRoot = sourcePathRoot & "\"
        End If

        For ix As Integer = firstIdx To lastIdx
            cfInfo = theCombinedFileColl(ix)
            With cfInfo
                Dim sourceFolderName As String

                ' Without a root the folder structure is flattened. Files with the same name from
                ' different folders map to one path, and the later entry overwrites the earlier
                ' one during extraction.
                If String.IsNullOrEmpty(sourcePathRoot) Then
                    .FileNamePath = System.IO.Path.Combine(targetPath, System.IO.Path.GetFileName(.FileNamePath))
                    If Not IsInsideFolder(targetPath, .FileNamePath) Then
                        Throw New System.IO.IOException("Packed file entry lies outside the target folder: " & .FileNamePath)
                    End If

                    If Not System.IO.Directory.Exists(targetPath) Then
                        System.IO.Directory.CreateDirectory(targetPath)
                    End If
                Else
                    ' Cuts by length only, without comparing text, so it relies on every stored
                    ' path starting with the root written at pack time.
                    sourceFolderName = .FileNamePath.Substring(sourcePathRoot.Length)
                    .FileNamePath = System.IO.Path.Combine(targetPath, sourceFolderName)
                    ' The check runs before this entry's folders are created, so a rejected entry
                    ' creates nothing of its own.
                    If Not IsInsideFolder(targetPath, .FileNamePath) Then
                        Throw New System.IO.IOException("Packed file entry lies outside the target folder: " & .FileNamePath)
                    End If
                    UtilFile.CreateFolderNodes(targetPath, sourceFolderName)
                End If
            End With
        Next
    End Sub

    ''' <summary>
    ''' Both paths are normalised with GetFullPath, so ".." segments are resolved before comparing.
    ''' The appended separator stops C:\out from matching C:\output\x. An empty folderPath means the
    ''' current directory.
    ''' </summary>
    Private Shared Function IsInsideFolder(folderPath As String, filePath As String) As Boolean
        Dim basePath As String = If(String.IsNullOrEmpty(folderPath), System.IO.Directory.GetCurrentDirectory(), System.IO.Path.GetFullPath(folderPath))
        basePath = basePath.TrimEnd(System.IO.Path.DirectorySeparatorChar, System.IO.Path.AltDirectorySeparatorChar) & System.IO.Path.DirectorySeparatorChar
        Dim fullPath As String = System.IO.Path.GetFullPath(filePath)
        Return fullPath.StartsWith(basePath, StringComparison.OrdinalIgnoreCase)
    End Function

    Public Shared Sub ExtractFile(cfInfo As CombinedFileInfo)
        ' FileMode.Create overwrites any existing file at that path.
        Using fs As New System.IO.FileStream(cfInfo.FileNamePath, System.IO.FileMode.Create)
            Using bw = New System.IO.BinaryWriter(fs)
                For n As Integer = 0 To cfInfo.Data.Length - 1
                    bw.Write(cfInfo.Data(n))
                Next
            End Using
        End Using
        If System.IO.File.Exists(cfInfo.FileNamePath) Then
            ' The stored time is UTC, and SetLastWriteTime expects local time, so it is converted
            ' first.
            System.IO.File.SetLastWriteTime(cfInfo.FileNamePath, cfInfo.ModDateUtc.ToLocalTime)
        End If
    End Sub

End Class
End Namespace
