Imports System.Globalization
Imports System.IO
Imports Microsoft.VisualBasic.FileIO
Imports System.Reflection
Imports System.Collections.ObjectModel

Friend Class UtilFile

    Public Const ExtCsv As String = ".csv"
    Public Const FileFilterDescripCsv As String = "Comma Separated Values (*.csv)"
    Public Const FileFilterPatternCsv As String = "*.csv"

    Public Const ExtTxt As String = ".txt"
    Public Const FileFilterDescripTxt As String = "Text Files (*.txt)"
    Public Const FileFilterPatternTxt As String = "*.txt"

    Private Const mkElviria As String = "Elviria"
    Private Shared mAllUsersDataPath As String
    Private Shared mCurrentUserDataPath As String

    Public Const IndexedFileSeparator As String = "_"
    Private Const mkCharBitMask1 As Byte = &H96 'binary 10010110
    Private Const mkCharBitMask2 As Byte = &H69 'binary 01101001

    ''' <summary>
    ''' Cached after the first call. The name comes from the executing assembly, which is this
    ''' one, so every caller gets the same folder whatever assembly called it.
    ''' </summary>
    Shared Function AllUsersDataPath() As String
        If String.IsNullOrEmpty(mAllUsersDataPath) Then
            mAllUsersDataPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) &
                                "\" & mkElviria & "\" & Assembly.GetExecutingAssembly().GetName().Name
        End If
        Return mAllUsersDataPath
    End Function

    'This is a version of AllUsersDataPath used by FM6.
    'This path should be used only when locating data files other than AllUsersDataPath data files.
    Shared Function AllUsersDataPathFM6() As String
        Return Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\" &
                mkElviria & "\" & Assembly.GetExecutingAssembly().GetName().Name
    End Function

    'This method returns the path's parent folder and contains all sub folders for various existing software
    Shared Function AllUsersElviriaPath() As String
        Dim workPath As String

        workPath = AllUsersDataPath()
        'Get rid of the last components of user data path
        workPath = workPath.Substring(0, workPath.LastIndexOf("\"))
        workPath = workPath.Substring(0, workPath.LastIndexOf("\"))
        Return workPath & "\" & mkElviria
    End Function

    'This method returns the path to the CommonSettings folder for ALL (FM, FV or F10 and future) installed software.
    Shared Function AllUsersElviriaCommonSettingsPathFM6() As String
        Return AllUsersElviriaPath() & "\CommonSettings"
    End Function

    'See comments for AllUsersElviriaCommonSettingsPathFM6.
    Shared Function AllUsersElviriaHelpPathFM6() As String
        Return AllUsersElviriaPath() & "\Help"
    End Function

    Shared Function CurrentUserDataPathFM6() As String
        Return Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\" &
                mkElviria & "\" & Assembly.GetExecutingAssembly().GetName().Name
    End Function

    Shared Function AllUsersElviriaCommonSettingsPath() As String
        Return AllUsersElviriaPath() & "\CommonSettings"
    End Function

    Shared Function AllUsersElviriaHelpPath() As String
        Return AllUsersElviriaPath() & "\Help"
    End Function

    Shared Function AllUsersTempPath() As String
        Return AllUsersDataPath() & "\Temp"
    End Function

    Shared Function AllUsersLogPath() As String
        Return AllUsersDataPath() & "\Logs"
    End Function


    Shared Function MachinePartialPath() As String
        Return "Machine\"
    End Function

    ''' <summary>
    ''' The partial path ends in a backslash, so the result does too, and file names can be
    ''' appended directly.
    ''' </summary>
    Shared Function AllUsersMachinePath() As String
        Return System.IO.Path.Combine(AllUsersDataPath(), MachinePartialPath())
    End Function

    Shared Function CurrentUserDataPath() As String
        If String.IsNullOrEmpty(mCurrentUserDataPath) Then
            mCurrentUserDataPath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\" &
                                    mkElviria & "\" & Assembly.GetExecutingAssembly().GetName().Name
        End If
        Return mCurrentUserDataPath
    End Function

    ''' <summary>
    ''' Only segments followed by a backslash are created, so a trailing file name is never made
    ''' into a folder. Example: root C:\Data with A\B\f.txt creates C:\Data\A and C:\Data\A\B. A
    ''' relative path ending in a backslash creates every segment.
    ''' </summary>
    Shared Sub CreateFolderNodes(ByVal rootPath As String, ByVal aRelativePath As String)
        Dim indexOfSlash As Integer
        Dim newRoot As String

        ' A root that is Nothing or empty makes the path relative to the current directory.
        If Not String.IsNullOrEmpty(rootPath) AndAlso Not rootPath.EndsWith("\") Then
            rootPath &= "\"
        End If
        If aRelativePath.StartsWith("\") Then
            aRelativePath = aRelativePath.Substring(1)
        End If
        If aRelativePath.Contains("\") Then
            indexOfSlash = aRelativePath.IndexOf("\")
            newRoot = rootPath & aRelativePath.Substring(0, indexOfSlash)
            If Not IO.Directory.Exists(newRoot) Then
                IO.Directory.CreateDirectory(newRoot)
            End If
            CreateFolderNodes(newRoot, aRelativePath.Substring(indexOfSlash + 1))
        End If
    End Sub

    Shared Function MyDocumentsDataPath() As String
        Return My.Computer.FileSystem.SpecialDirectories.MyDocuments
    End Function

    ''' <summary>
    ''' Example: 10:00:00 against 10:00:02 differs by 2 seconds, which is within 2.1, so they
    ''' count as the same time.
    ''' </summary>
    Shared Function FileModDatesDiffer(ByVal file1ModDate As DateTime, ByVal file2ModDate As DateTime) As Boolean

        'We need to account for the DateTime precision difference between Windows XP and Windows 7; at least
        '2 seconds. So the lowest common denominator is 2.1 seconds.
        Return Math.Abs(file1ModDate.Subtract(file2ModDate).TotalSeconds) > 2.1F
    End Function

    Shared Function AppendDateAndTimeToFilenameFullPath(ByVal aFileNamePath As String, ByVal aTime As DateTime) As String

        Return IO.Path.GetDirectoryName(aFileNamePath) & "\" & AppendDateAndTimeToFilename(aFileNamePath, aTime)
    End Function

    'Note that this function does not include the time's milliseconds as output.
    Shared Function AppendDateAndTimeNoFractionalSecondsToFilename(ByVal aFileNameOrFullPath As String, ByVal aTime As DateTime) As String

        Return AppendDateAndTimeToFilename(aFileNameOrFullPath, aTime, True)
    End Function

    Shared Function AppendDateAndTimeToFilename(ByVal aFileNameOrFullPath As String, ByVal aTime As DateTime) As String

        Return AppendDateAndTimeToFilename(aFileNameOrFullPath, aTime, False)
    End Function

    ''' <summary>
    ''' Result pattern: name, a space, year_month_day-hour_minute_second, a dot and the
    ''' milliseconds unless omitted, then the original extension. Any directory is dropped;
    ''' AppendDateAndTimeToFilenameFullPath adds it back.
    ''' </summary>
    Private Shared Function AppendDateAndTimeToFilename(ByVal aFileNameOrFullPath As String, ByVal aTime As DateTime, _
                ByVal omitMilliSeconds As Boolean) As String

        Dim millisecondsString As String

        If Not omitMilliSeconds Then
            millisecondsString = "." & FIToStr.ToStr(aTime.Millisecond, "000")
        Else
            millisecondsString = String.Empty
        End If
        Return IO.Path.GetFileNameWithoutExtension(aFileNameOrFullPath) & " " & FIToStr.ToStr(aTime.Year) & "_" & _
                    FIToStr.ToStr(aTime.Month, "00") & "_" & FIToStr.ToStr(aTime.Day, "00") & "-" & _
                    FIToStr.ToStr(aTime.Hour, "00") & "_" & FIToStr.ToStr(aTime.Minute, "00") & "_" & _
                    FIToStr.ToStr(aTime.Second, "00") & millisecondsString & System.IO.Path.GetExtension(aFileNameOrFullPath)
    End Function

    ''' <summary>
    ''' existingFiles is always replaced with a new collection, even when nothing is found. It
    ''' holds bare file names, one for each extension whose file exists.
    ''' </summary>
    Shared Function FilesExist(ByVal fullFilenamePath As String, ByVal extensions As String(),
                        ByRef existingFiles As Collection(Of String)) As Boolean

        Dim resultFilenameAndPath As String
        existingFiles = New Collection(Of String)()
        For Each extension As String In extensions
            resultFilenameAndPath = System.IO.Path.ChangeExtension(fullFilenamePath, extension)
            If System.IO.File.Exists(resultFilenameAndPath) Then
                existingFiles.Add(System.IO.Path.GetFileName(resultFilenameAndPath))
            End If
        Next

        Return existingFiles.Count > 0
    End Function

    ''' <summary>
    ''' Returns the text from stringPtr up to the next CR and advances past CR LF, two
    ''' characters. dataStr must hold a CR at or after stringPtr.
    ''' </summary>
    Shared Function LineInputStr(ByRef stringPtr As Integer, ByVal dataStr As String) As String

        Dim result As String

        result = dataStr.Substring(stringPtr, dataStr.Substring(stringPtr).IndexOf(ControlChars.Cr))
        stringPtr += result.Length + 2
        Return result
    End Function

    Overloads Shared Sub InputStr(ByRef stringPtr As Integer, ByVal dataStr As String, ByRef result As String)

        Call InputStr(stringPtr, dataStr, result, False)
    End Sub

    Overloads Shared Sub InputStr(ByRef stringPtr As Integer, ByVal dataStr As String, ByVal separator As String, ByRef result As String)

        Dim EOLencountered As Boolean

        Call InputStr(stringPtr, dataStr, result, False, separator, EOLencountered)
    End Sub

    Overloads Shared Sub InputStr(ByRef stringPtr As Integer, ByVal dataStr As String, ByRef result As String, ByVal doubleQuoteIsEscapeSequence As Boolean)

        Dim EOLencountered As Boolean

        Call InputStr(stringPtr, dataStr, result, doubleQuoteIsEscapeSequence, ",", EOLencountered)
    End Sub

    Overloads Shared Sub InputStr(ByRef stringPtr As Integer, ByVal dataStr As String, ByRef result As String, ByVal doubleQuoteIsEscapeSequence As Boolean, ByVal separator As String)

        Dim EOLencountered As Boolean

        Call InputStr(stringPtr, dataStr, result, doubleQuoteIsEscapeSequence, separator, EOLencountered)
    End Sub

    ''' <summary>
    ''' Example with ",": for "1,2" CR LF "3", the first call returns "1" with the pointer at 2.
    ''' The second returns "2" with endOfLineEncountered True and the pointer at 5, the start of
    ''' the next line.
    ''' </summary>
    Overloads Shared Sub InputStr(ByRef stringPtr As Integer, ByVal dataStr As String, ByRef result As String, ByVal doubleQuoteIsEscapeSequence As Boolean, ByRef endOfLineEncountered As Boolean)

        Call InputStr(stringPtr, dataStr, result, doubleQuoteIsEscapeSequence, ",", endOfLineEncountered)
    End Sub

    Overloads Shared Sub InputStr(ByRef stringPtr As Integer, ByVal dataStr As String, ByRef result As String, ByVal doubleQuoteIsEscapeSequence As Boolean, _
                        ByVal separator As String, ByRef endOfLineEncountered As Boolean)

        Dim c As Char
        Dim secondQuotePosn As Integer
        Dim endOfInnerString As Integer

        result = ""
        ' On an exhausted pointer the result is empty and endOfLineEncountered is left as the
        ' caller had it. The overloads that use a local flag always see False here.
        If stringPtr >= dataStr.Length Then
            Exit Sub
        End If

        ' The separator is a String compared with a Char, so only a one-character separator
        ' can ever match. A longer separator is never found, and the field runs on to a quote,
        ' a CR or the end of dataStr.
        Do 'Go until new line, a quotation mark (even if it is preceded by a comma), or the end of the string (input
            'string contains no comma and no quotes).
            c = dataStr.Chars(stringPtr)
            result &= c
            stringPtr += 1
        Loop Until c = ControlChars.Cr OrElse c = """" _
                    OrElse c = separator OrElse stringPtr >= dataStr.Length
        'We are either at the end of a field, start of a field with a preceeding quote, at the end of a
        'string field (which should be a quote but will be CR if data is corrupted or is the string is the last field),
        'the end of the line (CR), or at the end of the dataStr.
        'We also accept special cases of the separator being other than a comma.
        If c = """" Then
            ' Doubled quotes inside a quoted field collapse to one quote. For "a""b", the loop
            ' takes a" and then b, and the field value is a"b.
            If doubleQuoteIsEscapeSequence Then
                Dim findingLastQuote As Boolean = False
                result = ""
                Do
                    endOfInnerString = dataStr.IndexOf("""", stringPtr)
                    ' The pointer now sits just after the opening quote. Each pass copies up
                    ' to the next quote, and keeps that quote only when another quote follows
                    ' it.
                    If dataStr.Substring(endOfInnerString + 1, 1) = """" Then
                        result &= dataStr.Substring(stringPtr, endOfInnerString - stringPtr + 1)
                        stringPtr = endOfInnerString + 2
                    Else
                        result &= dataStr.Substring(stringPtr, endOfInnerString - stringPtr)
                        stringPtr = endOfInnerString + 1
                        findingLastQuote = True
                    End If
                Loop Until findingLastQuote
            Else
                'In this section we are in the middle of a field with a trailing quote, i.e. this is the end of
                'a string field in a multi-field input. We will simply find the second quote mark (the first is
                'at the current string pointer location) and add the information in between the quotemarks to the
                'result variable. These substrings can contain commas, but no quote marks.
                'We don't worry if there are characters between the last quote and
                'the next comma - corrupted data to be ignored. We will also not check that
                'the string parsed is more or less than the length of the string, i.e. string overflow could occur.
                secondQuotePosn = dataStr.IndexOf("""", stringPtr) - stringPtr
                result = dataStr.Substring(stringPtr, secondQuotePosn)
                stringPtr += secondQuotePosn
            End If

            ' Skips the closing quote and anything after it, up to and including the next
            ' separator or CR. This assumes one of them follows, because Chars throws at the
            ' end of dataStr.
            Do
                'Move stringPtr past the next comma separator or past a CRLF unit.
                c = dataStr.Chars(stringPtr)
                stringPtr += 1
                If c = ControlChars.Cr Then
                    Exit Do
                End If
            Loop While c <> separator
        Else
            'This is an non-string field. It could start at the end of a previous field (stringPtr is at the end
            'of a previous field's trailing quote mark. stringPtr could also be at the start of a new line or at
            'the next comma after the quote that started the field).
            'We remove the last character (the separator) from the result, unless the string pointer is past the
            'end of the string.
            If stringPtr < dataStr.Length Then
                result = result.Substring(0, result.Length - 1).Trim()
            End If
        End If

        ' A CR ends the line, and the extra step skips the LF, so lines must end in CR LF.
        If c = ControlChars.Cr Then
            endOfLineEncountered = True
            stringPtr += 1
        Else
            endOfLineEncountered = False
        End If
    End Sub

    ''' <summary>
    ''' targetFolderPath must end with a backslash, because the file name is appended directly.
    ''' </summary>
    Shared Sub ImportFileCore(ByVal sourceFilenameAndPath As String, ByVal targetFolderPath As String,
                                ByVal uncorruptedTextFileContents As String)
        Dim targetFilenameAndPath As String

        targetFilenameAndPath = targetFolderPath & System.IO.Path.GetFileName(sourceFilenameAndPath)

        If Not System.IO.Directory.Exists(targetFolderPath) Then
            System.IO.Directory.CreateDirectory(targetFolderPath)
        End If

        'If you copy a file to itself it is removed from the system (at least using the copy method
        'below). We will now check if the paths set and file names are the same, but the capitalization
        'is different (as would happen if you imported to the user data path directly, and the data is
        'also saved to the user data path. If that is the case, then just copy the rename file so the correct
        'capitalization is present.
        If targetFilenameAndPath.ToLower <> sourceFilenameAndPath.ToLower _
                OrElse Not String.IsNullOrEmpty(uncorruptedTextFileContents) Then
            'This condition code should be ok for text files too because they'll be written to target from
            'uncorruptedTextFileContents.
            If File.Exists(targetFilenameAndPath) Then
                My.Computer.FileSystem.DeleteFile(targetFilenameAndPath)
            End If
            If String.IsNullOrEmpty(uncorruptedTextFileContents) Then
                File.Copy(sourceFilenameAndPath, targetFilenameAndPath)
            Else
                File.WriteAllText(targetFilenameAndPath, uncorruptedTextFileContents)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Divides by 2^30. Example: 1610612736 bytes gives 1.5.
    ''' </summary>
    Shared Function GbSizeFromByteSize(ByVal sizeBytes As Long) As Double

        Return sizeBytes / 1073741824.0
    End Function

    ''' <summary>
    ''' Divides by 2^20. Example: 3145728 bytes gives 3.
    ''' </summary>
    Shared Function MbSizeFromByteSize(ByVal sizeBytes As Long) As Double

        Return sizeBytes / 1048576.0
    End Function

    Overloads Shared Sub OpenFileToByteAr(ByVal strFileNamePath As String, ByRef bytData As Byte())

        bytData = File.ReadAllBytes(strFileNamePath)
    End Sub

    ''' <summary>
    ''' Passing False and 0 means there is no limit, so every matching numbered file is
    ''' returned.
    ''' </summary>
    Shared Function GetOverwrittenNumberedFiles(ByVal fileNameAndPath As String) As Collection(Of String)
        Return GetOverwrittenNumberedFiles(fileNameAndPath, False, 0)   'this causes all items to be returned.
    End Function

    ''' <summary>
    ''' Names are kept when every character after "base_" is a digit. For base "Test",
    ''' Test_1.csv and Test_12.csv match, but Test_a.csv and Test_1_2.csv do not. Test_.csv also
    ''' matches because no characters are checked.
    ''' </summary>
    Shared Function GetOverwrittenNumberedFiles(ByVal fileNameAndPath As String, ByVal limitNumItemsReturned As Boolean, ByVal maxNumItemsReturned As Integer) As Collection(Of String)

        ' This method will examine all the files in a directory and check if they are of the same file type as fileNameAndPath
        ' and that they have NUMBERED INDEXES. The fileNameAndPath must NOT have a numbered index.
        ' TESpect will save test results with numbered indexes when date and time is not appended.
        ' Then we need to ensure that a previous test result is not overwritten.
        'This method presumes the filenameAndPath does not have a date time appended.
        Dim baseFileName As String
        Dim i As Integer
        Dim lastIndexCharIndex As Integer
        Dim fileContainsFollowingIndexNumbersOnly As Boolean
        Dim fileExtension As String
        Dim fileNames As String()
        Dim separatorStartIndex As Integer
        Dim pastTestIndexedByNumberFile As Collection(Of String)

        baseFileName = IO.Path.GetFileNameWithoutExtension(fileNameAndPath)
        fileExtension = IO.Path.GetExtension(fileNameAndPath)
        fileNames = System.IO.Directory.GetFiles(System.IO.Path.GetDirectoryName(fileNameAndPath),
                                                    baseFileName & "_*" & fileExtension)
        ' Skips the base name and the separator. This only works because the search pattern
        ' guarantees every returned name starts with them.
        separatorStartIndex = baseFileName.Length + 1
        pastTestIndexedByNumberFile = New Collection(Of String)
        For Each aFileName As String In fileNames
            fileContainsFollowingIndexNumbersOnly = True
            baseFileName = IO.Path.GetFileNameWithoutExtension(aFileName)
            lastIndexCharIndex = baseFileName.Length - 1
            For i = separatorStartIndex To lastIndexCharIndex
                If Not Char.IsNumber(baseFileName(i)) Then
                    fileContainsFollowingIndexNumbersOnly = False
                    Exit For
                End If
            Next
            If fileContainsFollowingIndexNumbersOnly Then
                ' The returned names use the extension of fileNameAndPath, not the extension
                ' found on disk, and carry no directory.
                pastTestIndexedByNumberFile.Add(baseFileName & fileExtension)
                ' The loop stops only once the count exceeds the limit, so up to
                ' maxNumItemsReturned + 1 names can come back.
                If limitNumItemsReturned AndAlso pastTestIndexedByNumberFile.Count > maxNumItemsReturned Then
                    Exit For
                End If
            End If
        Next
        Return pastTestIndexedByNumberFile
    End Function

    ''' <summary>
    ''' The original name is tried first, then _1, _2 and so on; the first missing name wins.
    ''' Example: with Report.csv and Report_1.csv present, the result is Report_2.csv. Any gap
    ''' lower down is filled before higher numbers.
    ''' </summary>
    Shared Function NextAvailableIndexedFilename(ByVal origFilename As String) As String

        'Assume files are always scanned from index number 1 to the last available. If user deletes something
        '   then there might be an odd gap.

        Dim i As Integer
        Dim newFilename As String

        i = 1
        newFilename = origFilename
        Do While IO.File.Exists(newFilename)
            newFilename = Path.GetDirectoryName(origFilename) & "\" & Path.GetFileNameWithoutExtension(origFilename) & _
                            IndexedFileSeparator & i.ToString & Path.GetExtension(origFilename)
            i += 1
        Loop

        Return newFilename
    End Function

    ''' <summary>
    ''' Text files use tab. CSV uses semicolon when the current culture's decimal separator
    ''' isn't a period, for example a comma, so numbers and fields don't collide. Any other
    ''' extension uses comma.
    ''' </summary>
    Shared Function TextFileFieldDelimiterChar(ByVal fullPath As String) As Char
        Dim result As Char
        Dim extension As String

        extension = Path.GetExtension(fullPath).ToLower()
        If extension = ExtTxt Then
            result = ControlChars.Tab
        ElseIf _
        Path.GetExtension(fullPath).ToLower() = ExtCsv _
        AndAlso Not System.Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.NumberDecimalSeparator = "." Then
            result = ";"c
        Else
            result = ","c
        End If

        Return result
    End Function

    Shared Sub WriteByteArToFile(ByRef strFileNamePath As String, ByRef bytData As Byte())

        File.WriteAllBytes(strFileNamePath, bytData)
    End Sub

    Delegate Sub ReadObjectDataFromBinaryFile(ByVal fileReader As BinaryReader, ByVal blockFileVer As Integer)

    ''' <summary>
    ''' Reads one block written by WriteObjectToBinaryFile. The block's end position comes
    ''' first, then the block version and the compatibility version, each Int32.
    ''' </summary>
    Shared Sub ReadObjectFromBinaryFile(ByVal fileReader As BinaryReader, ByVal fileReadFunc As ReadObjectDataFromBinaryFile,
                                        ByVal fileTypeName As String, ByVal maxValidFileVer As Integer)
        Dim pointerToNextFile As Long
        Dim blockFileVer As Integer
        Dim compatFileVer As Integer

        pointerToNextFile = fileReader.ReadInt64()
        blockFileVer = fileReader.ReadInt32()
        compatFileVer = fileReader.ReadInt32()
        ' Only the compatibility version decides whether the block can be read. The block
        ' version is passed to the callback so it can tell which fields the block holds. If
        ' the compatibility version is too high, this throws with the stream left just after
        ' the 16-byte header.
        If compatFileVer <= maxValidFileVer Then
            fileReadFunc(fileReader, blockFileVer)
        Else
            Throw New Exceptions.File.IncompatibleFileFormat(fileTypeName & " maximum compatible block file version is " &
                        FIToStr.ToStr(maxValidFileVer) & " compatible version in file we are attempting to read is " &
                        FIToStr.ToStr(compatFileVer) & ". Software update is required in order to read file.")
        End If
        ' The stored value is an absolute stream position, so this seek skips anything the
        ' callback did not read, such as fields from a newer but still compatible block
        ' version.
        fileReader.BaseStream.Seek(pointerToNextFile, SeekOrigin.Begin)
    End Sub

    Delegate Sub WriteObjectDataToBinaryFile(ByVal fileWriter As BinaryWriter)

    ''' <summary>
    ''' Block layout: Int64 end position, Int32 block version, Int32 compatibility version, then
    ''' the payload. Example: a block starting at position 100 with 40 payload bytes ends at
    ''' 156, and 156 is stored at position 100.
    ''' </summary>
    Shared Sub WriteObjectToBinaryFile(ByVal fileWriter As BinaryWriter, ByVal fileWriteFunc As WriteObjectDataToBinaryFile,
                                        ByVal blockFileVer As Integer, ByVal compatFileVer As Integer)
        Dim currentFilePointer As Long
        Dim pointerToNextFile As Long

        currentFilePointer = fileWriter.BaseStream.Position
        ' This first value only reserves the eight bytes. It is overwritten with the end
        ' position once the payload length is known.
        fileWriter.Write(currentFilePointer)
        fileWriter.Write(blockFileVer)
        fileWriter.Write(compatFileVer)
        fileWriteFunc(fileWriter)
        pointerToNextFile = fileWriter.BaseStream.Position
        ' Needs a seekable stream. After patching the header the writer goes back to the end,
        ' so the next block follows this one.
        fileWriter.BaseStream.Seek(currentFilePointer, SeekOrigin.Begin)
        fileWriter.Write(pointerToNextFile)
        fileWriter.BaseStream.Seek(pointerToNextFile, SeekOrigin.Begin)
    End Sub

    ''' <summary>
    ''' A count of zero, as written for both Nothing and an empty array, reads back as Nothing.
    ''' An existing array of the same length is reused in place instead of reallocated.
    ''' </summary>
    Overloads Shared Sub ReadBinaryElement(ByRef outputArray As Single(), ByVal fileReader As BinaryReader)
        Dim arrayLen As Integer
        Dim j As Integer

        arrayLen = fileReader.ReadInt32()
        If arrayLen > 0 Then
            If outputArray Is Nothing OrElse outputArray.GetUpperBound(0) <> arrayLen - 1 Then
                ReDim outputArray(arrayLen - 1)
            End If
            For j = 0 To arrayLen - 1
                outputArray(j) = fileReader.ReadSingle()
            Next
        Else
            outputArray = Nothing
        End If
    End Sub

    Overloads Shared Sub ReadBinaryElement(ByRef outputArray As Double(), ByVal fileReader As BinaryReader)
        Dim arrayLen As Integer
        Dim j As Integer

        arrayLen = fileReader.ReadInt32()
        If arrayLen > 0 Then
            If outputArray Is Nothing OrElse outputArray.GetUpperBound(0) <> arrayLen - 1 Then
                ReDim outputArray(arrayLen - 1)
            End If
            For j = 0 To arrayLen - 1
                outputArray(j) = fileReader.ReadDouble()
            Next
        Else
            outputArray = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Format is a Boolean presence flag, a count, then each array in the plain array format.
    ''' So a Nothing collection round-trips as Nothing and an empty one as empty. An empty or
    ''' Nothing element comes back as Nothing.
    ''' </summary>
    Overloads Shared Sub ReadBinaryElement(ByRef outputColl As Collection(Of Single()), ByVal fileReader As BinaryReader)
        Dim singleArray As Single()
        Dim collLen As Integer
        Dim i As Integer

        outputColl = Nothing
        If fileReader.ReadBoolean() Then
            collLen = fileReader.ReadInt32()
            outputColl = New Collection(Of Single())()
            For i = 0 To collLen - 1
                singleArray = Nothing
                ReadBinaryElement(singleArray, fileReader)
                outputColl.Add(singleArray)
            Next
        End If
    End Sub

    Overloads Shared Sub ReadBinaryElement(ByRef outputColl As Collection(Of Double), ByVal fileReader As BinaryReader)
        Dim singleArrayLen As Integer
        Dim i As Integer

        outputColl = Nothing
        If fileReader.ReadBoolean() Then
            singleArrayLen = fileReader.ReadInt32()
            outputColl = New Collection(Of Double)()
            For i = 0 To singleArrayLen - 1
                outputColl.Add(fileReader.ReadDouble())
            Next
        End If
    End Sub

    ''' <summary>
    ''' A zero count gives Nothing even if the caller passed a list. Otherwise an existing list
    ''' is cleared and refilled, so other references to it see the new contents.
    ''' </summary>
    Overloads Shared Sub ReadBinaryElement(ByRef outputList As List(Of Single), ByVal fileReader As BinaryReader)
        Dim listRecs As Integer
        Dim i As Integer


        listRecs = fileReader.ReadInt32()
        If listRecs > 0 Then
            If outputList Is Nothing Then
                outputList = New List(Of Single)()
            Else
                outputList.Clear()
                outputList.TrimExcess()
            End If
            For i = 1 To listRecs
                outputList.Add(fileReader.ReadSingle())
            Next
        Else
            outputList = Nothing
        End If
    End Sub

    Overloads Shared Sub ReadBinaryElement(ByRef outputList As List(Of Double), ByVal fileReader As BinaryReader)
        Dim listRecs As Integer
        Dim i As Integer

        listRecs = fileReader.ReadInt32()
        If listRecs > 0 Then
            If outputList Is Nothing Then
                outputList = New List(Of Double)()
            Else
                outputList.Clear()
                outputList.TrimExcess()
            End If
            For i = 1 To listRecs
                outputList.Add(fileReader.ReadDouble())
            Next
        Else
            outputList = Nothing
        End If
    End Sub

    Private Overloads Sub WriteBinaryElement(ByVal inputArray As Integer(), ByVal filewriter As BinaryWriter)

        Dim value As Integer
        If inputArray IsNot Nothing Then
            Call filewriter.Write(inputArray.Length)
            For Each value In inputArray
                Call filewriter.Write(value)
            Next
        Else
            filewriter.Write(0)
        End If
    End Sub

    Overloads Shared Sub WriteBinaryElement(ByVal inputList As List(Of Single), ByVal filewriter As BinaryWriter)

        Dim value As Single

        If inputList IsNot Nothing Then
            filewriter.Write(inputList.Count)
            For Each value In inputList
                filewriter.Write(value)
            Next
        Else
            filewriter.Write(0)
        End If
    End Sub

    Overloads Shared Sub WriteBinaryElement(ByVal inputList As List(Of Double), ByVal filewriter As BinaryWriter)

        Dim value As Double

        If inputList IsNot Nothing Then
            filewriter.Write(inputList.Count)
            For Each value In inputList
                filewriter.Write(value)
            Next
        Else
            filewriter.Write(0)
        End If
    End Sub

    Overloads Shared Sub WriteBinaryElement(ByVal inputArray As Single(), ByVal filewriter As BinaryWriter)
        Dim value As Single

        If inputArray IsNot Nothing Then
            Call filewriter.Write(inputArray.Length)
            For Each value In inputArray
                Call filewriter.Write(value)
            Next
        Else
            filewriter.Write(0)
        End If
    End Sub

    Overloads Shared Sub WriteBinaryElement(ByVal inputArray As Double(), ByVal filewriter As BinaryWriter)
        Dim value As Double

        If inputArray IsNot Nothing Then
            Call filewriter.Write(inputArray.Length)
            For Each value In inputArray
                Call filewriter.Write(value)
            Next
        Else
            filewriter.Write(0)
        End If
    End Sub

    ''' <summary>
    ''' Nothing entries are replaced with String.Empty in the caller's array itself, because
    ''' BinaryWriter.Write(String) can't write Nothing.
    ''' </summary>
    Private Overloads Sub WriteBinaryElement(ByVal inputArray As String(), ByVal filewriter As BinaryWriter)

        Dim i As Integer
        Dim lenOfArray As Integer

        If inputArray IsNot Nothing Then
            lenOfArray = inputArray.Length
            filewriter.Write(lenOfArray)
            For i = 0 To lenOfArray - 1
                If inputArray(i) Is Nothing Then inputArray(i) = String.Empty
                filewriter.Write(inputArray(i))
            Next
        Else
            filewriter.Write(0)
        End If
    End Sub

    ''' <summary>
    ''' Writes the presence flag and count that ReadBinaryElement for Collection(Of Single())
    ''' expects. Each element uses the array format, where Nothing and empty both become a zero
    ''' count.
    ''' </summary>
    Overloads Shared Sub WriteBinaryElement(ByVal inputColl As Collection(Of Single()), ByVal filewriter As BinaryWriter)
        Dim i As Integer

        If inputColl IsNot Nothing Then
            filewriter.Write(True)
            filewriter.Write(inputColl.Count)
            For i = 0 To inputColl.Count - 1
                WriteBinaryElement(inputColl.Item(i), filewriter)
            Next
        Else
            filewriter.Write(False)
        End If
    End Sub

    Overloads Shared Sub WriteBinaryElement(ByVal inputColl As Collection(Of Double), ByVal filewriter As BinaryWriter)
        Dim i As Integer

        If inputColl IsNot Nothing Then
            filewriter.Write(True)
            filewriter.Write(inputColl.Count)
            For i = 0 To inputColl.Count - 1
                filewriter.Write(inputColl.Item(i))
            Next
        Else
            filewriter.Write(False)
        End If
    End Sub

    ''' <summary>
    ''' Every character invalid in a file name becomes a tilde, including path separators, so
    ''' this suits a bare name but not a full path. Example: a/b?.txt becomes a~b~.txt.
    ''' </summary>
    Shared Function MakeValidFilename(ByVal aFilename As String) As String

        If aFilename Is Nothing Then
            Return Nothing
        End If

        'Replace all invalid file name chars with a tilde (~)
        Dim invalidFileNameChars() As Char
        invalidFileNameChars = Path.GetInvalidFileNameChars()
        MakeValidFilename = aFilename
        Dim upperBound As Integer = invalidFileNameChars.GetUpperBound(0)
        For i As Integer = 0 To upperBound
            MakeValidFilename = MakeValidFilename.Replace(invalidFileNameChars(i), "~"c)
        Next
    End Function

    ''' <summary>
    ''' Uses the file-name character set, so any string holding a backslash or colon fails,
    ''' including full paths.
    ''' </summary>
    Shared Function ValidFilename(ByVal theFilename As String) As Boolean

        Dim invalidFileNameChars() As Char
        invalidFileNameChars = Path.GetInvalidFileNameChars()
        For Each invalidChar As Char In invalidFileNameChars
            If theFilename.Contains(invalidChar) Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Append mode leaves an existing file's contents unchanged and creates a missing one. The
    ''' file is deleted afterwards only if this call created it.
    ''' </summary>
    Shared Function ValidWritableFile(ByVal theFilename As String) As Boolean

        Dim fileStreamWriter As StreamWriter = Nothing
        Dim fileExistedAlreadyFlag As Boolean
        Dim writeAccessWasPossible As Boolean

        Try
            fileExistedAlreadyFlag = File.Exists(theFilename)
            'Setting the file type to System.TextEncoding.UTF8 might reduce the probability that the code will find
            'that a file is locked. UTF-8 creates a BOM header with each file, and BOM header creation requires write
            'access to be allowed initially.
            fileStreamWriter = New StreamWriter(File.Open(theFilename, FileMode.Append, FileAccess.Write), System.Text.Encoding.UTF8)
            writeAccessWasPossible = True
        Catch e As Exception
            ' Finally still runs after this return, so the stream is closed either way.
            Return False
        Finally
            If fileStreamWriter IsNot Nothing Then
                fileStreamWriter.Close()
            End If
            If Not fileExistedAlreadyFlag AndAlso writeAccessWasPossible Then
                'Now we can attempt a more risky operation, by deleting.
                'However if the file is already locked on the system then we will not lock the checked file.
                File.Delete(theFilename)
            End If
        End Try
        Return True
    End Function

    ''' <summary>
    ''' The root is matched without regard to case and must end on a folder boundary. Example:
    ''' C:\Data\A\b.txt with root C:\Data\ gives A\b.txt. Root C:\Dat throws, and so does a
    ''' fullPath equal to the root.
    ''' </summary>
    Shared Function PartialPath(ByVal fullPath As String, ByVal rootPath As String) As String

        'This function assumes file access security has already been established

        Dim result As String

        If Not fullPath.ToUpper.StartsWith(rootPath.ToUpper) Then
            Throw New System.IO.DirectoryNotFoundException("fullPath does not start with rootDir")
        End If

        If rootPath.EndsWith("\") Then
            rootPath = rootPath.Substring(0, rootPath.Length - 1)
        End If

        result = fullPath.Substring(rootPath.Length)
        If Not result.StartsWith("\") Then
            Throw New System.IO.DirectoryNotFoundException("rootDir is not a directory in fullPath")
        End If

        Return result.Substring(1)
    End Function

    ''' <summary>
    ''' Results are appended to theFiles and never cleared. Stripping the extension cuts at the
    ''' last dot of the partial path.
    ''' </summary>
    Shared Sub GetFilePartialPaths(ByVal currentSearchDir As String, ByVal rootPath As String, ByVal theExtension As String,
                                        ByVal recursive As Boolean, ByVal deleteExtensions As Boolean, ByRef theFiles As List(Of String))

        Dim workFile As String
        Dim subDir As String
        Dim fileName As String

        If theFiles Is Nothing Then
            theFiles = New List(Of String)
        End If
        For Each fileName In System.IO.Directory.GetFiles(currentSearchDir, "*" & theExtension)
            workFile = UtilFile.PartialPath(fileName, rootPath)
            If deleteExtensions Then
                workFile = workFile.Substring(0, workFile.LastIndexOf("."c))
            End If
            theFiles.Add(workFile)
        Next

        For Each subDir In System.IO.Directory.GetDirectories(currentSearchDir)
            If recursive Then
                UtilFile.GetFilePartialPaths(subDir, rootPath, theExtension, True, deleteExtensions, theFiles)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Keeps the drive prefix up to the first backslash. Example: C:\Windows\system32 gives
    ''' C:\.
    ''' </summary>
    Private Shared Function GetSystemRootFolder() As String

        Dim result As String

        result = Environment.GetFolderPath(Environment.SpecialFolder.System)
        Return result.Substring(0, result.IndexOf("\"c) + 1)
    End Function

    Shared Function GetDialogInitDirectory(ByVal proposedDirectory As String) As String

        'This is a utility to be used primarily by just about any class that uses Open or Save file
        'dialogs to create a logical initial directory.
        If Directory.Exists(proposedDirectory) Then
            Return proposedDirectory
        ElseIf Directory.Exists(MyDocumentsDataPath()) Then
            Return MyDocumentsDataPath()
        Else
            Return GetSystemRootFolder()
        End If
    End Function

    ''' <summary>
    ''' Works on byte pairs. The two masks are complementary, with no shared bits and together
    ''' all eight, so each output byte takes the masked bits of one byte and the opposite masked
    ''' bits of the other. An offset cycling 1, 2, 3 is then added.
    ''' </summary>
    Shared Function EncodeAsciiStringToScrambledBytes(ByVal stringToScramble As String) As Byte()

        'This function takes an Ascii string and scrambles it so that it cannot be recognized
        'or decoded by an uninformed user, but can be easily decoded by this code. It would still be
        'decodable by an expert, etc.

        Dim byte1 As Byte
        Dim byte2 As Byte
        Dim result As Byte()
        Dim i As Integer
        Dim stringLen As Integer
        Dim firstScrambledByte As Byte
        Dim secondScrambledByte As Byte
        Dim encoding As System.Text.ASCIIEncoding
        Dim stringByteArray As Byte()
        Dim offsets As Byte() = {1, 2, 3}
        Dim offsetIndex As Integer

        ' Nothing and empty both give Nothing, and decoding Nothing gives an empty string, so
        ' an empty input comes back as an empty string.
        If String.IsNullOrEmpty(stringToScramble) Then
            Return Nothing
        End If
        offsetIndex = 0
        encoding = New System.Text.ASCIIEncoding()
        ' ASCIIEncoding yields bytes no higher than 127, and characters outside ASCII become
        ' "?". So each combined byte plus an offset of at most 3 stays within a Byte.
        stringByteArray = encoding.GetBytes(stringToScramble)
        stringLen = stringByteArray.GetUpperBound(0)
        ReDim result(stringByteArray.GetUpperBound(0))
        For i = 0 To stringLen
            byte1 = stringByteArray(i)
            If i + 1 <= stringLen Then
                byte2 = stringByteArray(i + 1)
                firstScrambledByte = CType((byte1 And mkCharBitMask1) + (byte2 And mkCharBitMask2) + offsets(offsetIndex), Byte)
                offsetIndex += 1
                If offsetIndex = 3 Then
                    offsetIndex = 0
                End If
                secondScrambledByte = CType((byte1 And mkCharBitMask2) + (byte2 And mkCharBitMask1) + offsets(offsetIndex), Byte)
                offsetIndex += 1
                If offsetIndex = 3 Then
                    offsetIndex = 0
                End If
                result(i) = firstScrambledByte
                ' Stepping the loop variable here makes each pass consume a whole pair.
                i += 1
                result(i) = secondScrambledByte
            Else
                'If we have an odd number of chars, the last char does not need to be encoded as
                'it will not be recognizable.
                result(i) = byte1
            End If
        Next
        Return result
    End Function

    ''' <summary>
    ''' Must stay in step with EncodeAsciiStringToScrambledBytes: same masks, same offset order,
    ''' and offsets advanced only on pairs. Subtracting the offsets undoes the encoding: masking
    ''' the two results with the opposite masks and adding them rebuilds each original byte.
    ''' </summary>
    Shared Function DecodeScrambledBytesToAsciiString(ByVal bytesToUnscramble As Byte()) As String

        'This function uses the inverese theory to the above function so allow a  string that was
        'scrambled using the above technique to now be descrambled, guaranteeing REX may access 
        'a password that was coded as described above.

        Dim byte1 As Byte
        Dim byte2 As Byte
        Dim i As Integer
        Dim stringLen As Integer
        Dim firstUnscrambledByte As Byte
        Dim secondUnscrambledByte As Byte
        Dim encoding As System.Text.ASCIIEncoding
        Dim byteArray As Byte()
        Dim offsets As Byte() = {1, 2, 3}
        Dim offsetIndex As Integer

        If bytesToUnscramble Is Nothing Then
            Return ""
        End If
        offsetIndex = 0
        encoding = New System.Text.ASCIIEncoding()
        stringLen = bytesToUnscramble.GetUpperBound(0)
        i = 0
        ReDim byteArray(bytesToUnscramble.GetUpperBound(0))
        While i <= stringLen
            byte1 = bytesToUnscramble(i)
            If i + 1 <= stringLen Then
                byte2 = bytesToUnscramble(i + 1)
                byte1 = CType((byte1 - offsets(offsetIndex)), Byte)
                offsetIndex += 1
                If offsetIndex = 3 Then
                    offsetIndex = 0
                End If
                byte2 = CType((byte2 - offsets(offsetIndex)), Byte)
                offsetIndex += 1
                If offsetIndex = 3 Then
                    offsetIndex = 0
                End If
                firstUnscrambledByte = CType((byte1 And mkCharBitMask1) + (byte2 And mkCharBitMask2), Byte)
                secondUnscrambledByte = CType((byte1 And mkCharBitMask2) + (byte2 And mkCharBitMask1), Byte)
                byteArray(i) = firstUnscrambledByte
                i += 1
                byteArray(i) = secondUnscrambledByte
            Else
                ' An odd trailing byte was stored unchanged by the encoder, so it is copied as
                ' is.
                byteArray(i) = byte1
            End If
            i += 1
        End While
        Return encoding.GetString(byteArray)
    End Function

    ''' <summary>
    ''' Moves by copying with the newer-only rule and then deleting the whole source tree.
    ''' Source files skipped because the target was newer are removed too.
    ''' </summary>
    Shared Sub MoveFolderContentsWithSmartReplace(ByVal sourcePath As String, ByVal targetPath As String)

        Dim fi As FileInfo
        Dim di As DirectoryInfo
        Dim aDirInfo As DirectoryInfo
        Dim aSubDirInfo() As DirectoryInfo
        Dim aFileInfo() As FileInfo

        If Not Directory.Exists(sourcePath) Then Exit Sub
        aDirInfo = New DirectoryInfo(sourcePath)
        aSubDirInfo = aDirInfo.GetDirectories()
        aFileInfo = aDirInfo.GetFiles()
        If Not Directory.Exists(targetPath) Then
            Directory.CreateDirectory(targetPath)
        End If
        'Store files in main folder into destination.
        For Each fi In aFileInfo
            'Added Nov 8, 2011 to deal with Source tree folders that may have all normal attributes set
            'in the Application and User source, but where at least on file in a child directory has a
            'ReadOnly attribute. If this occurs then the foloder will not be deleted after all files are copied
            'from it, including its parent. Just copying the source with a ReadOnly attrib will not resolve the
            'issue. Therefore we force a Normal attribute on the source before copying.
            If System.IO.File.GetAttributes(fi.FullName) <> FileAttributes.Normal Then
                System.IO.File.SetAttributes(fi.FullName, FileAttributes.Normal)
            End If
            CopyFileWithSmartReplace(sourcePath, targetPath, fi.Name)
        Next
        'Store subfolders of source in destination.
        For Each di In aSubDirInfo
            ' Subfolders are handled after the files at this level. Each recursive call
            ' deletes its own source subfolder, so the delete below removes a tree that is
            ' already mostly empty.
            MoveFolderContentsWithSmartReplace(di.FullName, targetPath & "\" & di.Name)
        Next
        'Delete source directory
        If Directory.Exists(sourcePath) Then
            My.Computer.FileSystem.DeleteDirectory(sourcePath, DeleteDirectoryOption.DeleteAllContents)
        End If
    End Sub

    Shared Sub CopyFolderContents(ByVal sourcePath As String, ByVal targetPath As String)

        CopyFolderContentsWithSmartReplace(sourcePath, targetPath, False)
    End Sub

    Shared Sub CopyFolderContentsWithSmartReplace(ByVal sourcePath As String, ByVal targetPath As String)

        CopyFolderContentsWithSmartReplace(sourcePath, targetPath, True)
    End Sub

    ''' <summary>
    ''' With smartReplace False every file is copied with overwrite. With True only missing or
    ''' newer files are copied. In both cases the source is left in place apart from its
    ''' attributes.
    ''' </summary>
    Private Shared Sub CopyFolderContentsWithSmartReplace(ByVal sourcePath As String, ByVal targetPath As String,
                                                            ByVal smartReplace As Boolean)

        Dim fi As FileInfo
        Dim di As DirectoryInfo
        Dim aDirInfo As DirectoryInfo
        Dim aSubDirInfo() As DirectoryInfo
        Dim aFileInfo() As FileInfo

        If Not Directory.Exists(sourcePath) Then Exit Sub
        aDirInfo = New DirectoryInfo(sourcePath)
        aSubDirInfo = aDirInfo.GetDirectories()
        aFileInfo = aDirInfo.GetFiles()
        If Not Directory.Exists(targetPath) Then
            Directory.CreateDirectory(targetPath)
        End If
        'Store files in main folder into destination.
        For Each fi In aFileInfo
            'Added Nov 8, 2011 to deal with Source tree folders that may have all normal attributes set
            'in the Application and User source, but where at least on file in a child directory has a
            'ReadOnly attribute. If this occurs then the foloder will not be deleted after all files are copied
            'from it, including its parent. Just copying the source with a ReadOnly attrib will not resolve the
            'issue. Therefore we force a Normal attribute on the source before copying.
            If System.IO.File.GetAttributes(fi.FullName) <> FileAttributes.Normal Then
                System.IO.File.SetAttributes(fi.FullName, FileAttributes.Normal)
            End If
            If smartReplace Then
                CopyFileWithSmartReplace(sourcePath, targetPath, fi.Name)
            Else
                File.Copy(sourcePath & "\" & fi.Name, targetPath & "\" & fi.Name, True)
            End If
        Next
        'Store subfolders of source in destination.
        For Each di In aSubDirInfo
            CopyFolderContentsWithSmartReplace(di.FullName, targetPath & "\" & di.Name, smartReplace)
        Next
    End Sub

    Shared Sub CopyFileWithSmartReplace(ByVal sourcePath As String, ByVal targetPath As String, ByVal fileName As String)

        Dim targetFullname As String
        Dim sourceFullName As String
        Dim targetDateTimeUtc As DateTime
        Dim sourceDateTimeUtc As DateTime
        Dim fileExists As Boolean

        targetFullname = targetPath & "\" & fileName
        sourceFullName = sourcePath & "\" & fileName
        fileExists = File.Exists(targetFullname)
        ' targetDateTimeUtc is only set and used when the target exists; the OrElse below
        ' never reads it otherwise.
        If fileExists Then
            targetDateTimeUtc = File.GetLastWriteTimeUtc(targetFullname)
        End If
        sourceDateTimeUtc = File.GetLastWriteTimeUtc(sourceFullName)
        'If target corresponding file is missing add  it, or if
        'file in solutions path is newer than the existing one, replace the existing file with it.
        If Not fileExists OrElse (FileModDatesDiffer(targetDateTimeUtc, sourceDateTimeUtc) AndAlso _
                targetDateTimeUtc < sourceDateTimeUtc) Then
            'Overwrite existing file with copied file.
            File.Copy(sourceFullName, targetFullname, True)
        End If
    End Sub

    ''' <summary>
    ''' The source file is deleted even when the copy was skipped because the target was as new
    ''' or newer.
    ''' </summary>
    Shared Sub MoveFileWithSmartReplace(ByVal sourcePath As String, ByVal targetPath As String, ByVal fileName As String)
        If File.Exists(sourcePath & "\" & fileName) Then
            CopyFileWithSmartReplace(sourcePath, targetPath, fileName)
            File.Delete(sourcePath & "\" & fileName)
        End If
    End Sub

    ''' <summary>
    ''' The order of tests matters. Times within 2.1 seconds count as equal. An existing file
    ''' more than 26 hours newer counts as newer without checking its contents. Any other pair,
    ''' including an existing file that is older, is judged by length and then byte content.
    ''' </summary>
    Shared Function ExistingFileIsEqualOrNewer(ByVal existingFilePath As String, ByVal newFileInfo As UtilFileNS.CombinedFileInfo) As Boolean

        'Returns true if newFileName is identical or newer than existing indicated by existingPath.

        Dim existingFileInfo As FileInfo
        Dim fileDateUtc As DateTime

        existingFileInfo = New FileInfo(existingFilePath)
        fileDateUtc = existingFileInfo.LastWriteTimeUtc()
        If Not FileModDatesDiffer(fileDateUtc, newFileInfo.ModDateUtc) Then
            Return True
        End If
        If fileDateUtc.Subtract(newFileInfo.ModDateUtc).TotalHours > 26 Then
            Return True
        End If
        If existingFileInfo.Length <> newFileInfo.FileLength Then
            Return False
        End If
        Return FileContentsAreEqual(existingFileInfo.FullName, newFileInfo.Data)
    End Function

    ''' <summary>
    ''' The whole file is read into memory and compared byte by byte.
    ''' </summary>
    Private Shared Function FileContentsAreEqual(ByVal existingFilePath As String, ByVal newFileContents() As Byte) As Boolean

        Dim aFileReader As BinaryReader = Nothing
        Dim i As Integer
        Dim len As Integer
        Dim aFileStream As FileStream = Nothing
        Dim existingFileData As Byte()

        Try
            aFileStream = New FileStream(existingFilePath, FileMode.Open, FileAccess.Read)
            aFileReader = New BinaryReader(aFileStream)
            existingFileData = aFileReader.ReadBytes(CInt(aFileReader.BaseStream.Length))
        Finally
            If aFileReader IsNot Nothing Then aFileReader.Close()
            If aFileStream IsNot Nothing Then aFileStream.Close()
        End Try
        len = existingFileData.Length
        If len <> newFileContents.Length Then
            Return False
        End If
        For i = 0 To len - 1
            If existingFileData(i) <> newFileContents(i) Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Array.Sort with keys orders the paths by last write time in UTC, oldest first. Entries
    ''' with equal times may come in any order. An empty folder gives an empty array.
    ''' </summary>
    Shared Function GetFileNamesSortedByDate(ByVal filePath As String) As String()

        Dim theDirInfo As DirectoryInfo
        Dim theFileInfo As FileInfo()
        Dim dates As DateTime()
        Dim paths As String()
        Dim lastIndex As Integer

        theDirInfo = New DirectoryInfo(filePath)
        theFileInfo = theDirInfo.GetFiles()
        lastIndex = theFileInfo.Length - 1
        ReDim dates(lastIndex)
        ReDim paths(lastIndex)
        For i As Integer = 0 To lastIndex
            dates(i) = theFileInfo(i).LastWriteTimeUtc()
            paths(i) = theFileInfo(i).FullName()
        Next
        Array.Sort(dates, paths)
        Return paths
    End Function

    Shared Function GetFolderNamesSortedByDate(ByVal filePath As String) As String()

        Dim theDirInfo As DirectoryInfo
        Dim theDirs As DirectoryInfo()
        Dim dates As DateTime()
        Dim paths As String()
        Dim lastIndex As Integer

        theDirInfo = New DirectoryInfo(filePath)
        theDirs = theDirInfo.GetDirectories()
        lastIndex = theDirs.Length - 1
        ReDim dates(lastIndex)
        ReDim paths(lastIndex)
        For i As Integer = 0 To lastIndex
            dates(i) = theDirs(i).LastWriteTimeUtc()
            paths(i) = theDirs(i).FullName()
        Next
        Array.Sort(dates, paths)
        Return paths
    End Function

    ''' <summary>
    ''' includeFolders means recurse into subfolders. Folders themselves add no size.
    ''' </summary>
    Shared Function GetFolderSize_Bytes(ByVal dirPath As String, ByVal includeFolders As Boolean) As Long

        Dim theDirInfo As New DirectoryInfo(dirPath)
        Dim fileSize As Long

        For Each aFile As FileInfo In theDirInfo.GetFiles()
            fileSize += aFile.Length
        Next
        If includeFolders Then
            For Each subDir As DirectoryInfo In theDirInfo.GetDirectories()
                fileSize += GetFolderSize_Bytes(subDir.FullName, includeFolders)
            Next
        End If
        Return fileSize
    End Function


    Shared Function GetFolderSize_MBytes(ByVal dirPath As String, ByVal includeFolders As Boolean) As Double

        Return UtilFile.MbSizeFromByteSize(GetFolderSize_Bytes(dirPath, includeFolders))
    End Function

    ''' <summary>
    ''' The first line is always discarded as a header. Fields are split at the first comma
    ''' whatever TextFileFieldDelimiterChar would pick, and numbers parse with the invariant
    ''' culture, so a period is the decimal mark. Blank lines are skipped. The output arrays are
    ''' assigned only after every line parsed, so on an exception the caller's arrays stay as
    ''' they were.
    ''' </summary>
    Public Shared Sub ReadCommaSeparatedXYDataFile(ByVal theFileFullName As String, ByRef xData() As Double,
                                                ByRef yData() As Double)

        Dim sr As StreamReader = Nothing
        Dim oneLine As String
        Dim posnOfSep As Integer
        Dim tempDouble As Double
        Dim xList As List(Of Double)
        Dim yList As List(Of Double)

        Try
            If Not File.Exists(theFileFullName) Then
                Throw New FileNotFoundException(theFileFullName & " is missing.")
            End If
            sr = New StreamReader(theFileFullName)
            'First line is a header line.
            'The commaChar is assumed to have already been determined by a different step,
            'i.e. the file has at least one data line with the correct separator.
            oneLine = sr.ReadLine() 'skip first line
            xList = New List(Of Double)
            yList = New List(Of Double)
            While Not sr.EndOfStream
                oneLine = sr.ReadLine.Trim()
                If Not String.IsNullOrEmpty(oneLine) Then
                    With oneLine
                        posnOfSep = .IndexOf(",")
                        If posnOfSep < 0 OrElse Not Double.TryParse(.Substring(0, posnOfSep), NumberStyles.Float, CultureInfo.InvariantCulture, tempDouble) Then
                            Throw New Exceptions.File.CorruptedFileException(theFileFullName & " can't be read because it doesn't have the correct format.")
                        End If
                        xList.Add(tempDouble)

                        ' Everything after the first comma is the y value, so a third column
                        ' makes the parse fail.
                        If Not Double.TryParse(.Substring(posnOfSep + 1, .Length - posnOfSep - 1), NumberStyles.Float, CultureInfo.InvariantCulture, tempDouble) Then
                            Throw New Exceptions.File.CorruptedFileException(theFileFullName & " can't be read because it doesn't have the correct format.")
                        End If
                        yList.Add(tempDouble)
                    End With
                End If
            End While

            xData = xList.ToArray
            yData = yList.ToArray
        Finally
            If sr IsNot Nothing Then
                sr.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same rules as ReadCommaSeparatedXYDataFile. y1 lies between the first and last comma and
    ''' y2 after the last, so extra columns end up in y1 and make its parse fail.
    ''' </summary>
    Public Shared Sub ReadCommaSeparatedXY1Y2DataFile(ByVal theFileFullName As String, ByRef xData() As Double,
                                        ByRef y1Data() As Double, ByRef y2Data() As Double)

        Dim sr As StreamReader = Nothing
        Dim oneLine As String
        Dim posnOfSep1 As Integer
        Dim posnOfSep2 As Integer
        Dim tempDouble As Double
        Dim xList As List(Of Double)
        Dim y1List As List(Of Double)
        Dim y2List As List(Of Double)

        Try
            If Not File.Exists(theFileFullName) Then
                Throw New FileNotFoundException(theFileFullName & " is missing.")
            End If
            sr = New StreamReader(theFileFullName)
            'First line is a header line.
            'The commaChar is assumed to have already been determined by a different step,
            'i.e. the file has at least one data line with the correct separator.
            oneLine = sr.ReadLine() 'skip first line
            xList = New List(Of Double)
            y1List = New List(Of Double)
            y2List = New List(Of Double)
            While Not sr.EndOfStream
                oneLine = sr.ReadLine.Trim()
                If Not String.IsNullOrEmpty(oneLine) Then
                    With oneLine
                        posnOfSep1 = .IndexOf(",")
                        posnOfSep2 = .LastIndexOf(",")
                        If Not Double.TryParse(.Substring(0, posnOfSep1), NumberStyles.Float, CultureInfo.InvariantCulture, tempDouble) Then
                            Throw New Exceptions.File.CorruptedFileException(theFileFullName & " can't be read because it doesn't have the correct format.")
                        End If
                        xList.Add(tempDouble)

                        If Not Double.TryParse(.Substring(posnOfSep1 + 1, posnOfSep2 - posnOfSep1 - 1), NumberStyles.Float, CultureInfo.InvariantCulture, tempDouble) Then
                            Throw New Exceptions.File.CorruptedFileException(theFileFullName & " can't be read because it doesn't have the correct format.")
                        End If
                        y1List.Add(tempDouble)

                        If Not Double.TryParse(.Substring(posnOfSep2 + 1, .Length - posnOfSep2 - 1), NumberStyles.Float, CultureInfo.InvariantCulture, tempDouble) Then
                            Throw New Exceptions.File.CorruptedFileException(theFileFullName & " can't be read because it doesn't have the correct format.")
                        End If
                        y2List.Add(tempDouble)

                    End With
                End If
            End While
            xData = xList.ToArray
            y1Data = y1List.ToArray
            y2Data = y2List.ToArray

        Finally
            If sr IsNot Nothing Then
                sr.Close()
            End If
        End Try
    End Sub

End Class
