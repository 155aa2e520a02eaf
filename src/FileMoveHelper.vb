Friend NotInheritable Class FileMoveHelper

    '===================================================================================================
    ' Constructor: FileMoveHelper()
    ' Purpose:
    '     Prevents direct instantiation of FileMoveHelper.
    '
    ' Returns:
    '     Nothing.
    '
    ' Notes:
    '     - FileMoveHelper exposes shared methods only.
    '===================================================================================================
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Reads a collection of FileMoveRule instances and processes files in the oldFolder.
    ''' Destination folder is newFolder (created if it doesn't exist).
    ''' </summary>
    ''' <param name="oldFolder">The source folder (legacy folder).</param>
    ''' <param name="newFolder">The destination folder.</param>
    ''' <param name="rules">Enumerable collection of FileMoveRule objects.</param>
    '===================================================================================================
    ' Shared Sub: ProcessFiles
    ' Purpose:
    '     Applies the requested file conflict rules while moving files from a legacy folder into
    '     a destination folder.
    '
    ' Parameters:
    '     oldFolder (String):
    '         Source legacy folder path.
    '
    '     newFolder (String):
    '         Destination folder path. It is created if it does not already exist.
    '
    '     rules (IEnumerable(Of FileMoveRule)):
    '         Enumerable collection of file conflict rules to process in sequence.
    '
    ' Returns:
    '     Nothing.
    '
    ' Notes:
    '     - Each rule is processed independently so one problematic file does not stop processing of
    '       the remaining rules.
    '     - Conflict handling behavior is deterministic and driven by FileConflictAction.
    '===================================================================================================
    Public Shared Sub ProcessFiles(oldFolder As String, _
                             newFolder As String, _
                             rules As IEnumerable(Of FileMoveRule))

        ' A blank folder or a Nothing rules argument exits without logging. Only exceptions reach
        ' the debug log.
        Try
            If String.IsNullOrWhiteSpace(oldFolder) Then Exit Sub
            If String.IsNullOrWhiteSpace(newFolder) Then Exit Sub
            If rules Is Nothing Then Exit Sub

            ' Only newFolder itself is created here. Any subfolder named inside a rule's FileName
            ' must already exist under newFolder, or the Move for that rule throws and is logged.
            If Not IO.Directory.Exists(newFolder) Then
                IO.Directory.CreateDirectory(newFolder)
            End If

            ' Each rule has its own Try, so one failing file is logged and the loop continues.
            ' Rules run in the given order, and a later rule for the same FileName sees the result
            ' of an earlier one.
            For Each rule In rules
                Try
                    If rule Is Nothing Then Continue For
                    If String.IsNullOrWhiteSpace(rule.FileName) Then Continue For

                    Select Case rule.Action
                        Case FileConflictAction.VersionAndKeepLatestUntimestamped
                            ProcessVersionAndKeepLatestUntimestamped(oldFolder, newFolder, rule.FileName)

                        Case FileConflictAction.MergeContentsKeepMergedResultOnly
                            ProcessMergeContentsKeepMergedResultOnly(oldFolder, newFolder, rule)

                        Case FileConflictAction.KeepLatestOnlyNoVersion
                            ProcessKeepLatestOnlyNoVersion(oldFolder, newFolder, rule.FileName)

                        ' Any other enum value leaves the legacy file untouched and only logs.
                        Case Else
                            CommonBL.DelayWriteDebugSettingsIssue("Unknown file conflict action for file: " & rule.FileName)
                    End Select
                Catch ex As Exception
                    CommonBL.DelayWriteDebugSettingsIssue("Error processing file '" & rule.FileName & "': " & ex.Message)
                End Try
            Next

        Catch ex As Exception
            CommonBL.DelayWriteDebugSettingsIssue("Error in FileMoveHelper.ProcessFiles: " & ex.Message)
        End Try
    End Sub

    '===================================================================================================
    ' Shared Sub: ProcessVersionAndKeepLatestUntimestamped
    ' Purpose:
    '     Handles unresolved conflicts by versioning both the existing destination file and the
    '     incoming legacy file before keeping the later copy at the original target path.
    '
    ' Parameters:
    '     oldFolder (String):
    '         Source legacy folder path.
    '
    '     newFolder (String):
    '         Destination folder path.
    '
    '     fileName (String):
    '         Relative legacy file name being processed.
    '
    ' Returns:
    '     Nothing.
    '
    ' Notes:
    '     - If the destination file does not exist, the source file is simply moved.
    '     - If both files exist, both timestamps are compared and the newer file path is copied back
    '       to the original destination file path.
    '===================================================================================================
    Private Shared Sub ProcessVersionAndKeepLatestUntimestamped(oldFolder As String, _
                                                          newFolder As String, _
                                                          fileName As String)
        Try
            ' Both paths use the same relative FileName, so the file keeps its relative position
            ' in the destination folder.
            Dim sourceFilePath As String = IO.Path.Combine(oldFolder, fileName)
            Dim destinationFilePath As String = IO.Path.Combine(newFolder, fileName)

            If Not IO.File.Exists(sourceFilePath) Then
                CommonBL.DelayWriteDebugSettingsIssue("Source file does not exist: " & sourceFilePath)
                Exit Sub
            End If

            ' With no conflict, a plain Move is done. No versioned copies are created and the
            ' timestamp is left as it is.
            If Not IO.File.Exists(destinationFilePath) Then
                IO.File.Move(sourceFilePath, destinationFilePath)
                CommonBL.DelayWriteDebugSettingsIssue("File moved to: " & destinationFilePath)
                Exit Sub
            End If

            ' Both times are read before either file is moved, because the moves below could
            ' otherwise affect which copy is taken as newest.
            Dim sourceTimestamp As DateTime = IO.File.GetLastWriteTime(sourceFilePath)
            Dim destinationTimestamp As DateTime = IO.File.GetLastWriteTime(destinationFilePath)
            ' The destination must be renamed before the source's versioned name is computed. If
            ' both files share the same second, the source then gets a "_1" suffix instead of
            ' colliding, e.g. settings_<stamp>.xml and settings_<stamp>_1.xml.
            Dim destinationTimestampedPath As String = GetTimestampedFilePath(newFolder, fileName, destinationTimestamp)

            IO.File.Move(destinationFilePath, destinationTimestampedPath)
            CommonBL.DelayWriteDebugSettingsIssue("Existing destination file versioned to: " & destinationTimestampedPath)

            Dim sourceTimestampedPath As String = GetTimestampedFilePath(newFolder, fileName, sourceTimestamp)
            IO.File.Move(sourceFilePath, sourceTimestampedPath)
            CommonBL.DelayWriteDebugSettingsIssue("Incoming source file versioned to: " & sourceTimestampedPath)

            Dim latestVersionedPath As String
            Dim latestTimestamp As DateTime
            ' A tie goes to the incoming legacy copy.
            If sourceTimestamp >= destinationTimestamp Then
                latestVersionedPath = sourceTimestampedPath
                latestTimestamp = sourceTimestamp
            Else
                latestVersionedPath = destinationTimestampedPath
                latestTimestamp = destinationTimestamp
            End If

            ' Copy, not Move, so both versioned files stay next to the current file. The write
            ' time is then set explicitly, so the current file carries the winning copy's
            ' timestamp.
            IO.File.Copy(latestVersionedPath, destinationFilePath, True)
            IO.File.SetLastWriteTime(destinationFilePath, latestTimestamp)
            CommonBL.DelayWriteDebugSettingsIssue("Latest file copied to current path: " & destinationFilePath)

        Catch ex As Exception
            CommonBL.DelayWriteDebugSettingsIssue("Error in ProcessVersionAndKeepLatestUntimestamped for '" & fileName & "': " & ex.Message)
        End Try
    End Sub

    '===================================================================================================
    ' Shared Sub: ProcessKeepLatestOnlyNoVersion
    ' Purpose:
    '     Resolves conflicts by keeping only the most recent version of the file at the destination
    '     and deleting the older source copy.
    '
    ' Parameters:
    '     oldFolder (String):
    '         Source legacy folder path.
    '
    '     newFolder (String):
    '         Destination folder path.
    '
    '     fileName (String):
    '         Relative legacy file name being processed.
    '
    ' Returns:
    '     Nothing.
    '
    ' Notes:
    '     - If the destination file does not exist, the source file is simply moved.
    '     - If the destination file is newer, the source file is removed.
    '     - If the source file is newer or equal, it overwrites the destination file.
    '===================================================================================================
    Private Shared Sub ProcessKeepLatestOnlyNoVersion(oldFolder As String, _
                                                     newFolder As String, _
                                                     fileName As String)
        Try
            Dim sourceFilePath As String = IO.Path.Combine(oldFolder, fileName)
            Dim destinationFilePath As String = IO.Path.Combine(newFolder, fileName)

            If Not IO.File.Exists(sourceFilePath) Then
                CommonBL.DelayWriteDebugSettingsIssue("Source file does not exist: " & sourceFilePath)
                Exit Sub
            End If

            If Not IO.File.Exists(destinationFilePath) Then
                IO.File.Move(sourceFilePath, destinationFilePath)
                CommonBL.DelayWriteDebugSettingsIssue("File moved to: " & destinationFilePath)
                Exit Sub
            End If

            Dim sourceTimestamp As DateTime = IO.File.GetLastWriteTime(sourceFilePath)
            Dim destinationTimestamp As DateTime = IO.File.GetLastWriteTime(destinationFilePath)

            ' A tie goes to the legacy copy, as in the versioning action.
            If sourceTimestamp >= destinationTimestamp Then
                ' Copy with overwrite, then Delete, because File.Move in .NET Framework cannot
                ' replace an existing file. The source is deleted only after the copy and
                ' timestamp have succeeded.
                IO.File.Copy(sourceFilePath, destinationFilePath, True)
                IO.File.SetLastWriteTime(destinationFilePath, sourceTimestamp)
                IO.File.Delete(sourceFilePath)
                CommonBL.DelayWriteDebugSettingsIssue("Latest source file overwrote destination: " & destinationFilePath)
            Else
                ' The older legacy copy is discarded with no backup.
                IO.File.Delete(sourceFilePath)
                CommonBL.DelayWriteDebugSettingsIssue("Destination is newer. Source deleted: " & sourceFilePath)
            End If

        Catch ex As Exception
            CommonBL.DelayWriteDebugSettingsIssue("Error in ProcessKeepLatestOnlyNoVersion for '" & fileName & "': " & ex.Message)
        End Try
    End Sub

    '===================================================================================================
    ' Shared Sub: ProcessMergeContentsKeepMergedResultOnly
    ' Purpose:
    '     Merges the legacy file content with the destination file content using the caller-supplied
    '     merge delegate while retaining only the consolidated destination file.
    '
    ' Parameters:
    '     oldFolder (String):
    '         Source legacy folder path.
    '
    '     newFolder (String):
    '         Destination folder path.
    '
    '     rule (FileMoveRule):
    '         The rule describing which file should be merged and which merge function to use.
    '
    ' Returns:
    '     Nothing.
    '
    ' Notes:
    '     - If the destination file does not exist, the legacy file is simply moved.
    '     - If merge content is generated, the merged result is written to the destination file.
    '     - The legacy source file is deleted after a successful merge.
    '===================================================================================================
    Private Shared Sub ProcessMergeContentsKeepMergedResultOnly(oldFolder As String, _
                                                          newFolder As String, _
                                                          rule As FileMoveRule)
        Try
            Dim fileName As String = rule.FileName
            Dim sourceFilePath As String = IO.Path.Combine(oldFolder, fileName)
            Dim destinationFilePath As String = IO.Path.Combine(newFolder, fileName)

            If Not IO.File.Exists(sourceFilePath) Then
                CommonBL.DelayWriteDebugSettingsIssue("Source file does not exist: " & sourceFilePath)
                Exit Sub
            End If

            ' This check comes before the conflict test. Without a delegate the file is not even
            ' moved, and it stays in the legacy folder.
            If rule.MergeFunc Is Nothing Then
                CommonBL.DelayWriteDebugSettingsIssue("No merge function supplied for file: " & fileName)
                Exit Sub
            End If

            If Not IO.File.Exists(destinationFilePath) Then
                IO.File.Move(sourceFilePath, destinationFilePath)
                CommonBL.DelayWriteDebugSettingsIssue("File moved to: " & destinationFilePath)
                Exit Sub
            End If

            Dim sourceTimestamp As DateTime = IO.File.GetLastWriteTime(sourceFilePath)
            Dim destinationTimestamp As DateTime = IO.File.GetLastWriteTime(destinationFilePath)

            Dim sourceText As String = IO.File.ReadAllText(sourceFilePath)
            Dim destinationText As String = IO.File.ReadAllText(destinationFilePath)
            ' Argument order is (legacy, destination). MergeTextFilesUniqueLines depends on this
            ' order to put destination lines first.
            Dim mergedText As String = rule.MergeFunc(sourceText, destinationText)

            ' ReadAllText detects the encoding, but WriteAllText writes UTF-8 without a BOM
            ' whatever the original encoding was.
            IO.File.WriteAllText(destinationFilePath, mergedText)

            ' The merged file takes the newer of the two write times, so the merge does not show
            ' up as "newer" than either input.
            Dim finalTimestamp As DateTime = If(sourceTimestamp >= destinationTimestamp, sourceTimestamp, destinationTimestamp)
            IO.File.SetLastWriteTime(destinationFilePath, finalTimestamp)
            ' The legacy file is deleted last. Any failure before this point leaves it in place.
            IO.File.Delete(sourceFilePath)

            CommonBL.DelayWriteDebugSettingsIssue("Merged source and destination into: " & destinationFilePath)
        Catch ex As Exception
            CommonBL.DelayWriteDebugSettingsIssue("Error in ProcessMergeContentsKeepMergedResultOnly for '" & rule.FileName & "': " & ex.Message)
        End Try
    End Sub

    '===================================================================================================
    ' Shared Function: GetTimestampedFilePath
    ' Purpose:
    '     Produces a timestamped file path so a conflicting file can be preserved before replacement.
    '
    ' Parameters:
    '     folderPath (String):
    '         The destination folder path where the timestamped file should live.
    '
    '     fileName (String):
    '         The relative file name being versioned.
    '
    '     fileTimestamp (DateTime):
    '         The timestamp used to build the versioned file name.
    '
    ' Returns:
    '     String:
    '         A full file path pointing to a safe timestamped file name.
    '
    ' Notes:
    '     - Adds a numeric suffix if the timestamped file name already exists.
    '===================================================================================================
    Private Shared Function GetTimestampedFilePath(folderPath As String, _
                                            fileName As String, _
                                            fileTimestamp As DateTime) As String
        ' Only the bare name and extension are used, so "sub\config.xml" is versioned as
        ' config_<stamp>.xml directly in folderPath.
        Dim baseFileName As String = IO.Path.GetFileNameWithoutExtension(fileName)
        Dim extension As String = IO.Path.GetExtension(fileName)
        ' The stamp has one-second resolution, e.g. settings.xml becomes
        ' settings_yyyyMMdd_HHmmss.xml. Two writes in the same second need the suffix loop below.
        Dim timestampText As String = fileTimestamp.ToString("yyyyMMdd_HHmmss")

        Dim versionedFileName As String = baseFileName & "_" & timestampText & extension
        Dim versionedFilePath As String = IO.Path.Combine(folderPath, versionedFileName)

        Dim iteration As Integer = 1
        ' Suffixes count up from 1 until a free name is found: settings_<stamp>_1.xml, then _2,
        ' and so on. An existing file is never overwritten.
        Do While IO.File.Exists(versionedFilePath)
            versionedFileName = baseFileName & "_" & timestampText & "_" & iteration.ToString() & extension
            versionedFilePath = IO.Path.Combine(folderPath, versionedFileName)
            iteration += 1
        Loop

        Return versionedFilePath
    End Function

    '===================================================================================================
    ' Shared Function: MergeTextFilesUniqueLines
    ' Purpose:
    '     Produces a deterministic merged text payload containing the unique lines of two text files.
    '
    ' Parameters:
    '     sourceContent (String):
    '         Content from the legacy version of the file.
    '
    '     destContent (String):
    '         Content from the current destination version of the file.
    '
    ' Returns:
    '     String:
    '         A merged text payload containing unique lines from both files.
    '
    ' Notes:
    '     - Blank lines are removed.
    '     - Lines are trimmed and compared case-insensitively (ordinal).
    '     - The merged result preserves the original relative order after de-duplication,
    '       with destination lines appearing before source lines.
    '===================================================================================================
    Protected Friend Shared Function MergeTextFilesUniqueLines(sourceContent As String, _
                                        destContent As String) As String
        Dim combinedLines As New List(Of String)

        ' Destination lines are added first. Because Distinct keeps the first occurrence, the
        ' destination's order and spelling win over a case-only duplicate from the legacy file.
        combinedLines.AddRange(SplitLines(destContent))
        combinedLines.AddRange(SplitLines(sourceContent))

        ' Whitespace-only lines are dropped before trimming. For example, destination "A", "b" and
        ' legacy "", "B", " c" give A, b, c, joined as "A\r\nb\r\nc" with no trailing newline.
        Dim uniqueLines As List(Of String) = combinedLines.
                                            Where(Function(line) Not String.IsNullOrWhiteSpace(line)).
                                            Select(Function(line) line.Trim()).
                                            Distinct(StringComparer.OrdinalIgnoreCase).
                                            ToList()

        Return String.Join(Environment.NewLine, uniqueLines)
    End Function

    '===================================================================================================
    ' Shared Function: SplitLines
    ' Purpose:
    '     Converts raw text content into normalized line enumerable values.
    '
    ' Parameters:
    '     content (String):
    '         The raw text content to split.
    '
    ' Returns:
    '     IEnumerable(Of String):
    '         An enumerable of individual lines with any carriage returns normalized.
    '
    ' Notes:
    '     - Preserves empty lines in the split result.
    '     - Returns an empty enumerable for Nothing or empty input.
    '===================================================================================================
    Private Shared Function SplitLines(content As String) As IEnumerable(Of String)
        ' Nothing or "" yields no lines, so a missing side merges to just the other side's lines.
        If String.IsNullOrEmpty(content) Then Return Enumerable.Empty(Of String)()

        ' CRLF must be replaced before a lone CR. Otherwise "\r\n" would become two breaks and
        ' leave an empty line. "a\r\nb\rc\n" gives a, b, c, "" (a trailing break gives a final
        ' empty element).
        Return content.Replace(vbCrLf, vbLf).
                       Replace(vbCr, vbLf).
                       Split(New String() {vbLf}, StringSplitOptions.None)
    End Function

    '===================================================================================================
    ' Shared Sub: MoveFoldersContainingOnlyCorporateGallery
    ' Purpose:
    '     Moves top-level subfolders from a legacy root folder into a destination root folder when
    '     each folder contains exactly one file and that file is corporategallery.pptx.
    '
    ' Parameters:
    '     baseFolder (String):
    '         The root folder whose immediate child folders should be examined and potentially moved.
    '
    '     destinationParentFolder (String):
    '         The root folder in which matching child folders should be recreated/moved.
    '
    ' Returns:
    '     Nothing.
    '
    ' Notes:
    '     - Only immediate child folders are examined.
    '     - If a matching folder already exists in the destination root, the file-level handling is
    '       delegated to the corporategallery.pptx conflict logic.
    '     - Source folders are deleted after successful handling.
    '===================================================================================================
    Public Shared Sub MoveFoldersContainingOnlyCorporateGallery(baseFolder As String, _
                                                                destinationParentFolder As String)
        Try
            If String.IsNullOrWhiteSpace(baseFolder) Then Exit Sub
            If String.IsNullOrWhiteSpace(destinationParentFolder) Then Exit Sub
            If Not IO.Directory.Exists(baseFolder) Then Exit Sub

            If Not IO.Directory.Exists(destinationParentFolder) Then
                IO.Directory.CreateDirectory(destinationParentFolder)
            End If

            ' GetDirectories returns an array taken before any folder is moved, so moving children
            ' does not disturb the loop.
            For Each sourceFolderPath In IO.Directory.GetDirectories(baseFolder, "*", IO.SearchOption.TopDirectoryOnly)
                Try
                    ' ProcessCorporateGalleryFolder catches its own exceptions, so this catch is
                    ' reached only if something escapes that handler.
                    ProcessCorporateGalleryFolder(sourceFolderPath, destinationParentFolder)
                Catch ex As Exception
                    'Risky to log in the context of this functionality (e.g. when closing the Addin),
                    'so silently skip any problematic folder.
                End Try
            Next

        Catch ex As Exception
            'Same as above, with avoidance of writing to the Debug log within this functionality
        End Try
    End Sub

    '===================================================================================================
    ' Shared Sub: ProcessCorporateGalleryFolder
    ' Purpose:
    '     Evaluates a single child folder and determines whether it contains only corporategallery.pptx.
    '
    ' Parameters:
    '     sourceFolder (String):
    '         The candidate child folder to inspect.
    '
    '     destinationParentFolder (String):
    '         The root folder in which the child folder may need to be recreated.
    '
    ' Returns:
    '     Nothing.
    '
    ' Notes:
    '     - Folder must contain exactly one file and no subfolders.
    '     - The single file must be corporategallery.pptx.
    '     - If the destination child folder already exists, file conflict logic is delegated to
    '       ResolveCorporateGalleryFolderConflict.
    '===================================================================================================
    Private Shared Sub ProcessCorporateGalleryFolder(sourceFolder As String, _
                                                     destinationParentFolder As String)
        Try
            If String.IsNullOrWhiteSpace(sourceFolder) Then
                Exit Sub
            End If

            If String.IsNullOrWhiteSpace(destinationParentFolder) Then
                Exit Sub
            End If

            If Not IO.Directory.Exists(sourceFolder) Then
                Exit Sub
            End If

            Dim filePaths As String() = IO.Directory.GetFiles(sourceFolder, "*", IO.SearchOption.TopDirectoryOnly)
            ' The exact-one-file test runs before the subfolder test. Empty folders and folders
            ' with extra files are left where they are.
            If filePaths.Length <> 1 Then
                Exit Sub
            End If

            Dim subFolders As String() = IO.Directory.GetDirectories(sourceFolder, "*", IO.SearchOption.TopDirectoryOnly)
            If subFolders.Length > 0 Then
                Exit Sub
            End If

            ' The file name is compared case-insensitively, so "CorporateGallery.PPTX" also
            ' qualifies.
            If Not String.Equals(IO.Path.GetFileName(filePaths(0)), _
                                 "corporategallery.pptx", _
                                 StringComparison.OrdinalIgnoreCase) Then
                Exit Sub
            End If

            ' The trailing separator is trimmed first. Otherwise GetFileName on "...\Name\"
            ' returns an empty string, and the folder would be combined as the destination root
            ' itself.
            Dim folderName As String = IO.Path.GetFileName(sourceFolder.TrimEnd(IO.Path.DirectorySeparatorChar, _
                                                                                IO.Path.AltDirectorySeparatorChar))
            Dim destinationFolderPath As String = IO.Path.Combine(destinationParentFolder, folderName)

            If Not IO.Directory.Exists(destinationFolderPath) Then
                ' Directory.Move fails across volumes and when the target already exists. The
                ' Exists test handles the second case, and failures of the first kind are skipped
                ' silently.
                IO.Directory.Move(sourceFolder, destinationFolderPath)
                Exit Sub
            End If

            ResolveCorporateGalleryFolderConflict(sourceFolder, destinationFolderPath)
        Catch ex As Exception
            'Risky to log in the context of this functionality (e.g. when closing the Addin),
            'so silently skip any problematic operation.
        End Try
    End Sub

    '===================================================================================================
    ' Shared Sub: ResolveCorporateGalleryFolderConflict
    ' Purpose:
    '     Applies the approved conflict-handling flow for corporategallery.pptx when a matching
    '     destination subfolder already exists.
    '
    ' Parameters:
    '     sourceFolder (String):
    '         The source legacy child folder containing corporategallery.pptx.
    '
    '     destinationFolderPath (String):
    '         The already-existing destination child folder with the same relative name.
    '
    ' Returns:
    '     Nothing.
    '
    ' Notes:
    '     - If the destination file does not exist, the source file is moved to the destination folder.
    '     - If both files are identical, the source folder is discarded.
    '     - Otherwise the newer file is promoted as "corporategallery.pptx" after versioning
    '       both files with timestamps.
    '     - Source folders are deleted after successful handling.
    '===================================================================================================
    Private Shared Sub ResolveCorporateGalleryFolderConflict(sourceFolder As String, _
                                                             destinationFolderPath As String)
        Try
            Dim sourceFilePath As String = IO.Path.Combine(sourceFolder, "corporategallery.pptx")
            Dim destinationFilePath As String = IO.Path.Combine(destinationFolderPath, "corporategallery.pptx")

            If Not IO.File.Exists(sourceFilePath) Then
                Exit Sub
            End If

            If Not IO.Directory.Exists(destinationFolderPath) Then
                IO.Directory.CreateDirectory(destinationFolderPath)
            End If

            ' If the destination folder exists but lacks the file, the file is moved in, and the
            ' now-empty legacy folder is removed.
            If Not IO.File.Exists(destinationFilePath) Then
                Dim movedFilePath As String = IO.Path.Combine(destinationFolderPath, "corporategallery.pptx")
                IO.File.Move(sourceFilePath, movedFilePath)
                DeleteFolderIfEmpty(sourceFolder)
                Exit Sub
            End If

            ' For identical content, the whole legacy folder is deleted recursively. The
            ' destination file and its timestamp are left unchanged.
            If FilesAreIdentical(sourceFilePath, destinationFilePath) Then
                'if they're identical we'll discard the source folder and file,
                'and we're done.
                IO.Directory.Delete(sourceFolder, True)
                Exit Sub
            End If

            Dim sourceTimestamp As DateTime = IO.File.GetLastWriteTime(sourceFilePath)
            Dim destinationTimestamp As DateTime = IO.File.GetLastWriteTime(destinationFilePath)

            ' This follows the same sequence as ProcessVersionAndKeepLatestUntimestamped: the
            ' destination is versioned first, then the source, and the newer copy is copied back.
            ' A tie goes to the legacy copy.
            Dim destinationTimestampedPath As String = GetTimestampedFilePath(destinationFolderPath, _
                                                                              "corporategallery.pptx", _
                                                                              destinationTimestamp)

            IO.File.Move(destinationFilePath, destinationTimestampedPath)

            Dim sourceTimestampedPath As String = GetTimestampedFilePath(destinationFolderPath, _
                                                                         "corporategallery.pptx", _
                                                                         sourceTimestamp)
            IO.File.Move(sourceFilePath, sourceTimestampedPath)

            Dim latestVersionedPath As String
            Dim latestTimestamp As DateTime

            If sourceTimestamp >= destinationTimestamp Then
                latestVersionedPath = sourceTimestampedPath
                latestTimestamp = sourceTimestamp
            Else
                latestVersionedPath = destinationTimestampedPath
                latestTimestamp = destinationTimestamp
            End If

            IO.File.Copy(latestVersionedPath, destinationFilePath, True)
            IO.File.SetLastWriteTime(destinationFilePath, latestTimestamp)

            ' The folder held only the gallery file, which was moved out above, so it is normally
            ' empty here.
            DeleteFolderIfEmpty(sourceFolder)
        Catch ex As Exception
            'Risky to log in the context of this functionality (e.g. when closing the Addin),
            'so silently skip any problematic operation.
        End Try
    End Sub

    '===================================================================================================
    ' Shared Function: FilesAreIdentical
    ' Purpose:
    '     Determines whether two files have identical content using file length and SHA-256 hashes.
    '
    ' Parameters:
    '     filePath1 (String):
    '         The first file path to compare.
    '
    '     filePath2 (String):
    '         The second file path to compare.
    '
    ' Returns:
    '     Boolean:
    '         True if the files appear to have identical content; otherwise, False.
    '
    ' Notes:
    '     - Returns False if either path is invalid or either file does not exist.
    '     - Returns False on comparison failure to avoid false positives.
    '===================================================================================================
    Private Shared Function FilesAreIdentical(filePath1 As String, _
                                              filePath2 As String) As Boolean
        Try
            Dim fileInfo1 As New IO.FileInfo(filePath1)
            Dim fileInfo2 As New IO.FileInfo(filePath2)

            ' The length check is cheap and avoids hashing two files that cannot match.
            If fileInfo1.Length <> fileInfo2.Length Then Return False

            Using sha256 As Security.Cryptography.SHA256 = Security.Cryptography.SHA256.Create()
                ' If either file cannot be opened (for example it is locked by another process),
                ' the result is False. The caller then takes the versioning path instead of
                ' deleting anything.
                Using stream1 As IO.FileStream = IO.File.OpenRead(filePath1)
                    Using stream2 As IO.FileStream = IO.File.OpenRead(filePath2)
                        Dim hash1 As Byte() = sha256.ComputeHash(stream1)
                        Dim hash2 As Byte() = sha256.ComputeHash(stream2)
                        Return Enumerable.SequenceEqual(hash1, hash2)
                    End Using
                End Using
            End Using

        Catch ex As Exception
            Return False
        End Try
    End Function

    '===================================================================================================
    ' Shared Sub: DeleteFolderIfEmpty
    ' Purpose:
    '     Deletes a folder once its content has been handled.
    '
    ' Parameters:
    '     folderPath (String):
    '         The path of the folder to inspect and delete.
    '
    ' Returns:
    '     Nothing.
    '
    ' Notes:
    '     - Only inspects immediate files and immediate subfolders.
    '     - An empty folder is deleted non-recursively; otherwise the folder is deleted recursively.
    '     - Safe to call after moving a single file out of a folder.
    '===================================================================================================
    Private Shared Sub DeleteFolderIfEmpty(folderPath As String)
        Try
            If String.IsNullOrWhiteSpace(folderPath) Then
                Exit Sub
            End If

            If Not IO.Directory.Exists(folderPath) Then
                Exit Sub
            End If

            ' Only the top level is counted, but a non-empty folder is still deleted recursively.
            ' Callers must pass only folders whose content has already been handled.
            Dim fileCount As Integer = IO.Directory.GetFiles(folderPath, "*", IO.SearchOption.TopDirectoryOnly).Length
            Dim folderCount As Integer = IO.Directory.GetDirectories(folderPath, "*", IO.SearchOption.TopDirectoryOnly).Length

            If fileCount = 0 AndAlso folderCount = 0 Then
                IO.Directory.Delete(folderPath, False)
            Else
                IO.Directory.Delete(folderPath, True)
            End If
        Catch ex As Exception
            'Risky to log in the context of this functionality (e.g. when closing the Addin),
            'so silently skip any problematic operation.
        End Try
    End Sub

End Class
