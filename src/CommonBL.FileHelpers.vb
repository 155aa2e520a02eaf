Option Compare Text

Imports System.IO
Imports System.Security.Cryptography
Imports System.Text.RegularExpressions
Imports NetOffice.PowerPointApi
Imports Application = NetOffice.PowerPointApi.Application

Partial Public Class CommonBL

    Friend Const posMinShapes As Integer = 10


    ''' <summary>
    ''' Recurses into every subdirectory; a subdirectory with no files contributes Nothing, sorted
    ''' as MinValue. An empty tree returns Nothing.
    ''' </summary>
    Private Function GetLatestFile(directory As DirectoryInfo) As FileInfo

        If Not directory.Exists Then
            Throw New Exception($"Directory {directory.FullName} does not exist.")
        End If

        Dim files As IEnumerable(Of FileInfo) = GetFiles(directory.FullName, "*.*", False).Union(
            directory.GetDirectories.Select(Function(d) GetLatestFile(d)))

        Return files.OrderByDescending(Function(f) If(f Is Nothing, DateTime.MinValue, f.LastWriteTime)).FirstOrDefault
    End Function


    Public Shared Sub MoveDir(ByVal sourceFolder As String, ByVal destFolder As String)


        If Not Directory.Exists(destFolder) Then
            Directory.CreateDirectory(destFolder)
        End If

        ' Get the files in the source folder. (To recursively iterate through
        ' all subfolders under the current directory, see
        ' "How to: Iterate Through a Directory Tree.")
        Dim files As String() = Directory.GetFiles(sourceFolder)

        ' Copy the files and overwrite destination files if they already exist.
        For Each s In files
            ' Use static Path methods to extract only the file name from the path.
            Dim fileName As String = System.IO.Path.GetFileName(s)
            Dim destFile As String = System.IO.Path.Combine(destFolder, fileName)
            ' Each file is copied with overwrite and then deleted, so a file whose copy fails
            ' stays in the source. Source folders are emptied but not removed.
            Try
                System.IO.File.Copy(s, destFile, True)
                System.IO.File.Delete(s)
            Catch ex As Exception
            End Try
        Next

        ' Copy all subfolders using recursion.
        For Each folder In Directory.GetDirectories(sourceFolder)
            Dim dirName As String = System.IO.Path.GetFileName(folder)
            Dim destDir As String = System.IO.Path.Combine(destFolder, dirName)
            MoveDir(folder, destDir)
        Next

    End Sub
    ''' <summary>
    '''     Returns a hash that can be used to compare two files.
    '''     This is a safer compare that doesn't fall over when modifieddate changes.
    '''     This method is safer than using a modifieddatetime compare. 
    '''     This method is very slow with large files. Expect
    '''     200MB/Second compute speed
    ''' </summary>

    Protected Friend Shared Function ComputeFileHash(ByVal fileName As String) As Byte()

        ' A missing or unreadable file yields this one-byte array instead of Nothing, so it never
        ' matches a 20-byte SHA1 hash, though two such files compare equal to each other.
        Dim newHash(0) As Byte

        If File.Exists(fileName) Then
            Try
                Dim oHash As HashAlgorithm
                oHash = HashAlgorithm.Create("SHA1")
                Using target As New FileStream(fileName, FileMode.Open, FileAccess.Read)
                    newHash = oHash.ComputeHash(target)
                End Using
            Catch ex As IOException
            End Try
        End If

        Return newHash

    End Function


    ''' <summary>
    ''' Reads no content: the text is the UTC last-write time followed by the attribute hash, or an
    ''' empty string when the file is missing.
    ''' </summary>
    Protected Friend Shared Function ComputeFileHashQuick(ByVal filename As String) As String

        Dim strContent As String

        If File.Exists(filename) Then
            strContent = File.GetLastWriteTimeUtc(filename) & File.GetAttributes(filename).GetHashCode
        Else
            strContent = ""
        End If

        Return strContent

    End Function
    Protected Friend Shared Function SameFileContent(ByVal srcFile As String, ByVal destFile As String)
        Dim fileHash1 As Object
        Dim fileHash2 As Object

        fileHash1 = ComputeFileHash(srcFile)
        fileHash2 = ComputeFileHash(destFile)
        If fileHash1 Is Nothing Or fileHash2 Is Nothing Or fileHash1.Length <> fileHash2.Length Then
            Return False
        Else
            For i As Integer = 0 To fileHash1.Length - 1
                If fileHash1(i) <> fileHash2(i) Then
                    Return False
                End If
            Next
            Return True
        End If
    End Function

    Private Function CompareByteHashes(ByVal newHash() As Byte, ByVal oldHash() As Byte) As Boolean

        If newHash Is Nothing Or oldHash Is Nothing Or newHash.Length <> oldHash.Length Then
            Return False
        Else
            For i As Integer = 0 To newHash.Length - 1
                If newHash(i) <> oldHash(i) Then Return False
            Next
            Return True
        End If

    End Function

    ''' <summary>
    ''' True only when every matching source file exists at the same relative path under the target
    ''' with an equal SHA1 hash; extra files in the target are not checked.
    ''' </summary>
    Friend Function SameDirectoryContents(ByVal strDirSource As String, ByVal strDirTarget As String, ByVal checkSubDirs As Boolean, ByRef srcFileList As String(), ParamArray patternMatch As String()) As Boolean
        SaveLog("DEBUG", LogType.GalleryTools, "sameDirectoryContents Testing Src: " & strDirSource)
        SaveLog("DEBUG", LogType.GalleryTools, "sameDirectoryContents Testing Des: " & strDirTarget)
        If Not My.Computer.FileSystem.DirectoryExists(strDirSource) Then
            SaveLog("DEBUG", LogType.GalleryTools, "sameDirectoryContents dir not exists: " & strDirSource)
            Return False
        End If

        If Not My.Computer.FileSystem.DirectoryExists(strDirTarget) Then
            SaveLog("DEBUG", LogType.GalleryTools, "sameDirectoryContents dir not exists: " & strDirTarget)
            Return False
        End If

        Dim bSame As Boolean

        bSame = True

        ' With no patterns passed the loop body never runs, bSame stays True and only
        ' subdirectories are listed.
        For intPattern As Integer = LBound(patternMatch) To UBound(patternMatch)
            SaveLog("DEBUG", LogType.GalleryTools, "sameDirectoryContents Finding files matching: " & patternMatch(intPattern))
            Dim directorySource As New DirectoryInfo(strDirSource)

            Dim files As FileInfo()

            If checkSubDirs Then
                files = GetFiles(strDirSource, patternMatch(intPattern), True)
            Else
                files = GetFiles(strDirSource, patternMatch(intPattern), False)
            End If


            SaveLog("DEBUG", LogType.GalleryTools, "sameDirectoryContents strDirSource         : " & strDirSource)
            SaveLog("DEBUG", LogType.GalleryTools, "sameDirectoryContents File Count           : " & files.Count)

            For intSourceFile = 0 To files.Count - 1
                SaveLog("DEBUG", LogType.GalleryTools, "sameDirectoryContents filename   : " & files(intSourceFile).FullName)

                '===
                'Work out the destination
                Dim strDestination As String
                ' The source root is split off the full name, leaving the relative part, e.g. root
                ' "C:\A" and file "C:\A\sub\x.pptx" give "\sub\x.pptx", which is appended to
                ' strDirTarget.
                Dim strComponents() As String = files(intSourceFile).FullName.Split({strDirSource}, StringSplitOptions.RemoveEmptyEntries)
                strDestination = strDirTarget & strComponents(0)
                ' Every expected destination path goes into srcFileList, including the excluded
                ' shapes file and files that differ, so the caller gets the full list whatever the
                ' result.
                AddToA(srcFileList, strDestination)
                '===
                '#### Exclude the shapes pptfile
                If strDestination = shapesGalleryPathPPTFile Then
                    'Exclude comparison of this file as it changes 
                    'each time a Shapegallery is opened in edit mode which is not a client change that
                    'we question or trapped by the !Unmanaged Change Detection code.
                Else
                    '-----------------
                    SaveLog("DEBUG", LogType.GalleryTools, "sameDirectoryContents destination: " & strDestination)


                    If Not File.Exists(strDestination) Then
                        SaveLog("DEBUG", LogType.GalleryTools, "sameDirectoryContents File doesn't exist")
                        ' No early return: the loop carries on so that srcFileList still collects
                        ' every path.
                        bSame = False
                    ElseIf Not CompareByteHashes(ComputeFileHash(files(intSourceFile).FullName), ComputeFileHash(strDestination)) Then
                        SaveLog("DEBUG", LogType.GalleryTools, "sameDirectoryContents Different Hashes")
                        bSame = False
                    Else

                        SaveLog("DEBUG", LogType.GalleryTools, "sameDirectoryContents Matching files")
                    End If
                End If
            Next
        Next
        'Add the subdirectories too
        Dim basedir As New DirectoryInfo(strDirSource)
        ' Subdirectories are always listed recursively, even when checkSubDirs is False; they are
        ' only recorded, never compared.
        Dim allSubDirs As DirectoryInfo() = basedir.GetDirectories("*", SearchOption.AllDirectories)
        For intsubDir = 0 To allSubDirs.Count - 1

            '===
            'Work out the destination
            Dim strDestinationSD As String
            Dim strComponentsSD() As String = allSubDirs(intsubDir).FullName.Split({strDirSource}, StringSplitOptions.RemoveEmptyEntries)
            strDestinationSD = strDirTarget & strComponentsSD(0)
            AddToA(srcFileList, strDestinationSD)
            '===

        Next

        Return bSame

    End Function

    Friend Function ShowDialogWindow(window As System.Windows.Window) As Boolean?

        Dim helper As New System.Windows.Interop.WindowInteropHelper(window)
        ' Owning the dialog by the active window's handle keeps it modal to and above the host
        ' window.
        helper.Owner = GetActiveWindowHwnd()
        ShowDialogWindow = window.ShowDialog
    End Function

#Region "Validate names"
    Public Shared Function FilenameIsOK(ByVal fileName As String) As Boolean

        'From: http://msdn.microsoft.com/en-us/library/aa365247(VS.85).aspx
        'Use any character in the current code page (IANA) for a name,
        'including Unicode characters and characters in the extended 
        'character set (128-255), except for the following:
        '   <    (less than)
        '   >    (greater than)
        '   :    (colon)
        '   "    (double quote)
        '   /    (forward slash)
        '   \    (backslash)
        '   |    (vertical bar or pipe)
        '   ?    (question mark)
        '   *    (asterisk)

        'Test individually the filename and the destination path.
        ' This will highlight if you havea valid name but path not present.
        Try
            ' A root path makes GetDirectoryName return Nothing, and the Intersect call then
            ' throws, so the result is False; other exceptions from these calls end the same way.
            Dim onlyFilename As String = Path.GetFileName(fileName)
            Dim onlyPathname As String = Path.GetDirectoryName(fileName)

            'OK if we have no files which are in the invalid list then the string is OK 
            Return Not onlyFilename.Intersect(Path.GetInvalidFileNameChars).Any AndAlso Not onlyPathname.Intersect(System.IO.Path.GetInvalidPathChars).Any
        Catch ex As Exception
            Return False
        End Try

    End Function

    Public Shared Function FilenameIsAllowed(ByVal filename As String) As Boolean
        ' Option Compare Text makes these cases case-insensitive, so "personal" is rejected too.
        Select Case System.IO.Path.GetFileName(filename)
            Case "Personal", "Corporate"
                Return False
            Case Else
                Return True
        End Select
    End Function

#End Region

    Protected Friend Shared Function IsTempPresentation() As Boolean
        Try
            ' Matches the prefix anywhere in the full name, ignoring case; no active presentation
            ' or any other error returns False.
            If InStr(CType(AddinCore.Appl.ActivePresentation, NetOffice.PowerPointApi._Presentation).FullName, CommonBL.shapesGalleryTempFilePathPrefix, CompareMethod.Text) > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function


    Public Shared Sub processUsage()
        Try
            Dim rdate As New Date
            rdate = Nothing

            ' String.Contains is case-sensitive regardless of Option Compare Text. The test
            ' account is reset once it reaches posMinShapes uses.
            If My.Settings.Username.Contains("testaccount") AndAlso My.Settings.functionsUsed >= posMinShapes Then     'Reset the usage for the test account - increasing the count of uses.
                My.Settings.functionsUsed = 0
                My.Settings.trial = True
                My.Settings.discountOffered = False
                SaveLog("DEBUG", LogType.License, "process usage - reset functionsused to 0")
            End If


            ' Counted before the offer check, so the call that reaches minUsage can trigger the
            ' offer.
            My.Settings.functionsUsed += 1

            'Update when we first used the add-in
            If My.Settings.firstUse = rdate Then
                My.Settings.firstUse = Now
            End If
            ' "n" measures minutes. The offer shows at most once because discountOffered is set
            ' when accepted.
            If My.Settings.trial AndAlso Not My.Settings.discountOffered AndAlso DateDiff("n", My.Settings.firstUse, Now) >= My.Settings.minTime AndAlso My.Settings.functionsUsed >= My.Settings.minUsage Then
                Dim message As String
                message = "Thanks for trialling " & ProductName & ". " & vbNewLine _
                     & "If you signup in the next 24 hours, you qualify for a discount ." & vbNewLine _
                     & vbNewLine _
                     & "Click 'Yes' to goto the offer and recieve an email so you don't need to decide immediately. " & vbNewLine _
                     & vbNewLine _
                     & "Would you like a discount?"
                If vbYes = MyMsgBox(message, vbYesNo, "Trial signup discount") Then
                    Dim strUnEncrLicense As String
                    strUnEncrLicense = Join({My.Settings.Licencekey,
                                         My.Settings.Username,
                                         My.Settings.Enddate,
                                         Format(Now, "yyyymmddhhmmss")},
                                         "|")
                    SaveLog("DEBUG", LogType.License, "unencrypted URL built for discount offer")
                    Dim strEncrLicense As String
                    strEncrLicense = "?t=" & strUnEncrLicense

                    SaveLog("DEBUG", LogType.License, "URL:  " & discountURL)

                    ' Saved before the browser opens, so a failing Process.Start does not bring
                    ' the offer back.
                    My.Settings.discountOffered = True
                    SaveMySettings(False)

                    'Logic uses a custom page that extracts the license and then auto 
                    'popluates the sign up page
                    Process.Start(discountURL & strEncrLicense)
                End If
            End If
            'Update any data in settings
            SaveMySettings(False)

        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Creates ranges from List of integers
    ''' e.g  Given List of integers groups together into slide ranges 1,3,5-7,8
    ''' </summary>
    ''' <param name="ints">List of integers</param>
    ''' <returns>Array of ranges of integers as Strings</returns>
    Private Shared Function ToRanges(ints As List(Of Integer)) As String()
        ' Sorts the caller's list in place. Callers pass two or more values; with exactly one the
        ' loop never runs and rStarts stays empty, which is why GetSelectedSlideNumberText handles
        ' a single slide itself.
        If ints.Count < 1 Then Return {}
        ints.Sort()
        Dim icnt As Integer = ints.Count
        Dim rStarts As New List(Of Integer)
        Dim rStops As New List(Of Integer)
        For i As Integer = 0 To icnt - 2
            If i = 0 Then rStarts.Add(ints(0))
            ' Only a gap larger than one ends a range, so duplicates stay inside it: {1,3,5,6,7,8}
            ' gives "1","3","5-8" and {3,3,4} gives "3-4".
            If ints(i + 1) > ints(i) + 1 Then
                rStops.Add(ints(i))
                rStarts.Add(ints(i + 1))
            End If
        Next
        rStops.Add(ints(icnt - 1))

        Return Enumerable.Range(0, rStops.Count).Select(Function(i) If(rStarts(i) = rStops(i), $"{rStarts(i)}", $"{rStarts(i)}-{rStops(i)}")).ToArray
    End Function


    ''' <summary>
    ''' Collects slide numbers from the app and returns them as a list
    ''' </summary>
    ''' <returns>List of slide numbers</returns>
    Private Shared Function Collect_SlideNumber() As List(Of Integer)
        ' Any failure, such as no window or no slide selection, returns the numbers collected so
        ' far, possibly none.
        On Error GoTo CantGetSelection

        Dim ict As Integer
        Dim colSlideNumbers As New List(Of Integer)()

        ' Numbers are collected last to first; ToRanges sorts them.
        For ict = AddinCore.Appl.ActiveWindow.Selection.SlideRange.Count To 1 Step -1
            Dim iSlideNumber As Integer = (CType(AddinCore.Appl.ActiveWindow.Selection.SlideRange(ict), _Slide)).SlideNumber
            colSlideNumbers.Add(iSlideNumber)
        Next ict

CantGetSelection:
        Return colSlideNumbers
    End Function

    Public Overloads Shared Function GetSelectedSlideNumberText(ByVal singularPrefix As String)
        Dim sS As List(Of Integer) = CommonBL.Collect_SlideNumber
        ' An empty selection falls through to the plural branch and returns the prefix with "s "
        ' and nothing after it.
        If sS.Count = 1 Then
            Return singularPrefix & " " & AddinCore.Appl.ActiveWindow.Selection.SlideRange.SlideNumber
        Else
            Return singularPrefix & "s " & String.Join(",", ToRanges(sS))
        End If
    End Function

    Friend Overloads Shared Function ActivatePane(ByVal app As Application, ByVal viewType As NetOffice.PowerPointApi.Enums.PpViewType) As Pane
        With app
            Dim i As Integer
            ' Panes are indexed from 1.
            Dim count As Integer = CType(.ActiveWindow.Panes, NetOffice.PowerPointApi.Collection).Count
            For i = 1 To count
                'Access the pane by its index in the count
                If CType(.ActiveWindow.Panes(i), Pane).ViewType = viewType Then
                    If Not CType(.ActiveWindow.Panes(i), Pane).Active Then CType(.ActiveWindow.Panes(i), Pane).Activate()
                    Return CType(.ActiveWindow.Panes(i), Pane)
                End If
            Next
        End With
        ' Nothing when the active window has no pane of this view type.
        Return Nothing
    End Function


    'Strip out HTML from a string
    'Purpose : Removes all HTML tags
    Protected Friend Shared Function StripHTML(ByVal sourcestring As String) As String
        Dim tmp As String = ""
        ' Attribute values in quotes may contain ">", so these do not end the tag early. Tags are
        ' removed with nothing in their place, so text either side of a tag joins up.
        Dim pattern As String = "<(?:[^>=]|='[^']*'|=""[^""]*""|=[^'""][^\s>]*)*>"
        Return Regex.Replace(sourcestring, pattern, tmp, RegexOptions.Singleline Or RegexOptions.Multiline Or RegexOptions.IgnoreCase Or RegexOptions.IgnorePatternWhitespace)
    End Function

    ''' <summary>
    ''' Takes a file size and returns a formatted filesize.
    ''' </summary>
    ''' <param name="lngFileSize">Size of file in bytes</param>
    ''' <param name="outputFormat">Desired format of output eg "#,##0.00" which is the default.</param>
    ''' <returns></returns>
    Protected Friend Shared Function FormatFileSize(ByVal lngFileSize As Long, Optional ByVal outputFormat As String = "#,##0.00") As String
        Dim iteration As Integer

        Dim dblFileSize As Single

        dblFileSize = CType(lngFileSize, Single)

        ' Divides by 1024 until the whole part is below 1000, so 1000 to 1023 bytes show as 0.98
        ' KB, and 1,536,000 bytes becomes 1500 KB, then 1.46 MB. Single precision keeps only about
        ' seven significant digits.
        Do Until Int(dblFileSize) < 1000

            iteration += 1

            dblFileSize /= 1024

        Loop

        dblFileSize = Math.Round(dblFileSize, 2)
        Dim suffix As String
        Select Case iteration
            Case 0
                suffix = "Bytes"
            Case 1
                suffix = "KB"
            Case 2
                suffix = "MB"
            Case 3
                suffix = "GB"
            Case 4
                suffix = "TB"
            Case 5
                suffix = "PB"
            Case 6
                suffix = "EB"
            Case 7
                suffix = "ZB"
            Case 8
                suffix = "YB"
            Case Else
                suffix = "Too big to compute :)"
        End Select
        Return Format(dblFileSize, outputFormat) & " " & suffix
    End Function


    ''' <summary>
    ''' Takes a file size and returns it as a double as MB
    ''' </summary>
    ''' <param name="lngFileSize"></param>
    ''' <returns></returns>
    Protected Friend Shared Function FormatFileSizeMB(ByVal lngFileSize As Long, Optional decimalPoints As Integer = 2) As Double
        ' 1048576 is 1024 * 1024, so 5,242,880 bytes returns 5.
        Return Math.Round(lngFileSize / 1048576, decimalPoints)
    End Function


    Protected Friend Shared Function DatetimeToUnix(inputDateTimeUTC As DateTime) As Integer
        'Can't accurately do UTCNOW style conversions as time zone data isn't known.
        'Assume data is UTC
        Dim dt1970 As New DateTime(1970, 1, 1, 0, 0, 0)
        ' The Double seconds are rounded into an Integer, so the date must lie within about 68
        ' years of 1970 or the conversion throws OverflowException. The Kind of the input is
        ' ignored.
        Return (inputDateTimeUTC - dt1970).TotalSeconds
    End Function
    ''' <summary>
    ''' Converts Unix Timestamp in seconds to UTC Human Datetime
    ''' </summary>
    ''' <param name="uTime">INTEGER in seconds</param>
    ''' <returns>DateTime in UTC format</returns>
    Protected Friend Shared Function UnixToDatetime(uTime As Integer) As DateTime
        ' The result has DateTimeKind.Unspecified even though the value is UTC.
        Dim datetime As New DateTime(1970, 1, 1, 0, 0, 0, 0)
        datetime = datetime.AddSeconds(uTime)
        Return datetime
    End Function

    Protected Friend Shared Function DetectDelimiter(ByVal lines As IEnumerable(Of String), ByVal delimiters As IEnumerable(Of String), ByRef rows As Integer, ByRef cols As Integer) As String
        Try
            ' Treat each delimiter as a Dictionary key and initialize the value to 0
            Dim dictDelimiters As Dictionary(Of String, Integer) = New Dictionary(Of String, Integer)

            ' Check each delimiter and count the number of 
            ' matches in each line of the input file.
            ' If it is not present then the count will be zero
            delimiters.ToList.ForEach(
                Sub(currDelim)
                    ' For each line in the input file count the number of matches, Could be multiple and sum them
                    ' department,user,time
                    ' Sales,Andy,12
                    ' Engineering, "Jenny, Paul & Co", 10
                    ' = there are 5 commas in this data set
                    Dim count = (From line As String In lines Let lineCount = Regex.Matches(line, Regex.Escape(currDelim)).Count Select lineCount).Sum
                    ' A delimiter listed twice makes Add throw, and the method returns Nothing.
                    dictDelimiters.Add(currDelim, count)
                End Sub)

            'In case any nulls have got into the lines, which is annying as theproduce false counts
            Dim lineList As List(Of String) = lines.ToList
            ' Empty lines still count towards the delimiter totals above but not towards rows.
            lineList.RemoveAll(Function(str) String.IsNullOrEmpty(str))

            'Keep those that match then sort in descending order of value so matching first
            Dim Delim = (From f In dictDelimiters Where f.Value > 0 Order By f.Value Descending).ToList

            If Delim.Any Then
                rows = lineList.Count
                ' Average matches per non-empty line, rounded by CInt: 5 commas over 3 rows gives
                ' 1.67, so 2 columns.
                cols = CInt(Delim.First.Value / rows)

                'Multiple delims with same value be careful about , = comma. 
                'if it exists then test for : between ; =semicolon and comma
                If Delim.Count > 1 Then
                    ' Only a tie between the top two counts is checked; when both keys contain a
                    ' comma the literal ", " is returned.
                    If Delim(0).Value = Delim(1).Value Then
                        If Delim(0).Key.Contains(",") AndAlso Delim(1).Key.Contains(",") Then
                            Return ", "
                        End If
                    End If
                End If

                ' Look for system standard and use it as prefernce
                Dim system = (From f In Delim Where f.Key = GetUsersSystemListSeparator()).ToList

                If system.Any Then Return system.First.Key.ToString

                Return Delim.First.Key.ToString
            End If

        Catch ex As Exception
            'Just return nothing
        End Try
        ' Reached when no delimiter matched or an error occurred; rows and cols are then left as
        ' the caller passed them.
        Return Nothing
    End Function

    ''' <summary>
    ''' ByRef lets the caller's variable receive the resized array; other references still point to
    ''' the old one.
    ''' </summary>
    Protected Friend Shared Sub AddToA(ByRef arr As Object, ByVal item As Object)
        If arr Is Nothing Then
            ReDim arr(0)
            arr(0) = item
        Else
            Array.Resize(arr, arr.Length + 1)
        End If
        arr(arr.Length - 1) = item
    End Sub

    Protected Friend Shared Sub AddToA(ByRef arr() As GalleryShape, ByVal item As GalleryShape)
        If arr Is Nothing Then
            ReDim arr(0)
            arr(0) = item
        Else
            Array.Resize(arr, arr.Length + 1)
        End If
        arr(arr.Length - 1) = item
    End Sub


    ''' <summary>
    ''' Assumes a lower bound of 0 in the copies. For 5 elements and index 2 the result has 4: two
    ''' from before the index and two from after. A one-element array becomes empty.
    ''' </summary>
    Protected Friend Shared Function RemoveAAt(ByRef arr As Object(), ByVal index As Integer) As Object
        Dim uBound As Integer = arr.GetUpperBound(0)
        Dim lBound As Integer = arr.GetLowerBound(0)
        Dim arrLen As Integer = uBound - lBound

        If index < lBound OrElse index > uBound Then
            Throw New ArgumentOutOfRangeException(
            String.Format("Index must be from {0} to {1}.", lBound, uBound))
        Else
            ' Create an array 1 element less than the input array.
            Dim outArr(arrLen - 1) As Object
            ' Copy the first part of the input array.
            Array.Copy(arr, 0, outArr, 0, index)
            ' Copy the last part of the input array.
            Array.Copy(arr, index + 1, outArr, index, uBound - index)
            arr = outArr
            Return arr
        End If
    End Function


End Class
