' Gathers shared helpers for the add-in. They cover Win32 declarations, clipboard tabular-format
' detection, DPI scaling, registry reads and writes, file enumeration and number parsing.
' GetClipboardTableDataFormat caches its last result in clipboardHashcode and clipboardSeparator,
' keyed by the clipboard text's hash, so repeated high-level checks of the same text skip
' re-detection. HasScaleChanged keeps the last DPI pair in xScale and yScale, so each call
' compares against the previous call's reading. Most helpers swallow exceptions and return a
' neutral value such as Nothing, 0, False, an empty array or the unscaled input.
Option Compare Text

#Region "Imports"

Imports System.Drawing
Imports System.Globalization
Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Threading
Imports System.Windows.Forms

Imports Microsoft.Win32

Imports NetOffice
Imports NetOffice.ExcelApi
Imports NetOffice.ExcelApi.Enums
Imports NetOffice.ExcelApi.Tools
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.OutlookApi.Enums

Imports Newtonsoft.Json

Imports Ppt = NetOffice.PowerPointApi

Imports stdole

#End Region

Partial Public Class CommonBL

#Region "Win API"

    ''' <summary>
    ''' Holds the P/Invoke declarations; the private constructor keeps the class from being
    ''' instantiated, so members are reached only through the class name.
    ''' </summary>
    Friend NotInheritable Class NativeMethods
        Private Sub New()
        End Sub
        ''' <summary>
        ''' Holds a registered message id; it stays 0 until code assigns it. RegisterWindowMessage
        ''' with the name below returns the same id in every process.
        ''' </summary>
        Friend Shared WM_MSO_BROADCASTCHANGE As Integer = 0
        Friend Const WM_MSO_BROADCAST_NAME As String = "WM_MSO_BROADCASTCHANGE"

        ''' <summary>
        ''' Returns the same nonzero id for the same string system-wide, or 0 on failure with the
        ''' reason available through the last Win32 error.
        ''' </summary>
        <DllImport("user32.dll", CharSet:=CharSet.Auto, SetLastError:=True)>
        Friend Shared Function RegisterWindowMessage(ByVal lpString As String) As Integer
        End Function

        ''' <summary>
        ''' Passing Nothing for either argument matches any class or any title.
        ''' </summary>
        <DllImport("user32.dll", CharSet:=CharSet.Unicode, SetLastError:=True)>
        Friend Shared Function FindWindow(ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr
        End Function

        ''' <summary>
        ''' Only one window can be locked at a time; passing IntPtr.Zero releases the lock.
        ''' </summary>
        <DllImport("user32.dll")>
        Public Shared Function LockWindowUpdate(ByVal hWndLock As IntPtr) As Boolean
        End Function

        <DllImport("user32.dll")>
        Friend Shared Function UpdateWindow(ByVal hwnd As IntPtr) As Boolean
        End Function

        ''' <summary>
        ''' Blocks until the target window's procedure has handled the message.
        ''' </summary>
        <DllImport("user32.dll", CharSet:=CharSet.Auto, SetLastError:=True)>
        Friend Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal wMsg As UInteger, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
        End Function

        ''' <summary>
        ''' The high-order bit of the result is set while the key is down, and the low-order bit
        ''' reflects a toggle key's state.
        ''' </summary>
        <DllImport("user32", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)>
        Friend Shared Function GetKeyState(ByVal nVirtKey As Integer) As Short
        End Function

        'Make a declaration for GetKeyboardState
        <DllImport("user32", CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)>
        Friend Shared Function GetKeyboardState(ByVal lpKeyState As Byte()) As Boolean
        End Function

        <DllImport("urlmon", EntryPoint:="URLDownloadToFileA", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)>
        Private Shared Function URLDownloadToFile(ByVal pCaller As Long, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef szURL As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef szFileName As String, ByVal dwReserved As Long, ByVal lpfnCB As Long) As Long
        End Function

        ''' <summary>
        ''' Field order mirrors the native layout; cbSize must be set to the structure's marshalled
        ''' size before GetMonitorInfo, or the call fails.
        ''' </summary>
        <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)>
        Public Structure MONITORINFO
            Public cbSize As UInteger
            Public rcMonitor As RECT
            Public rcWork As RECT
            Public dwFlags As UInteger
        End Structure

        ''' <summary>
        ''' Right and Bottom are exclusive edges, so width is Right minus Left.
        ''' </summary>
        <StructLayout(LayoutKind.Sequential)>
        Public Structure RECT
            Public Left As Integer
            Public Top As Integer
            Public Right As Integer
            Public Bottom As Integer
        End Structure

        ''' <summary>
        ''' Makes MonitorFromWindow return the monitor nearest the window when the window lies on
        ''' none.
        ''' </summary>
        Public Shared MONITOR_DEFAULTTONEAREST As UInteger = &H2UI

        <DllImport("user32.dll", SetLastError:=True)>
        Public Shared Function MonitorFromWindow(ByVal hWnd As IntPtr, ByVal dwFlags As UInteger) As IntPtr
        End Function

        <DllImport("user32.dll", CharSet:=CharSet.Auto, SetLastError:=True)>
        Public Shared Function GetMonitorInfo(ByVal hMonitor As IntPtr, ByRef lpmi As MONITORINFO) As Boolean
        End Function

        <DllImport("user32.dll", SetLastError:=True)>
        Public Shared Function SetWindowPos(ByVal hWnd As IntPtr, ByVal hWndInsertAfter As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal uFlags As UInteger) As Boolean
        End Function
    End Class

#End Region

#Region "Local Variables"

    ''' <summary>
    ''' Hash of the clipboard text examined last; it is 0 both initially and whenever the clipboard
    ''' holds no text.
    ''' </summary>
    Private Shared clipboardHashcode As Integer
    ''' <summary>
    ''' Result of the last detection, returned as is on a cache hit.
    ''' </summary>
    Private Shared clipboardSeparator As String

    'DPI variables

    Private Shared xScale, yScale As UInteger

#End Region

#Region "Clipboard Data"
    ''' <summary>
    ''' Returns the XMLSpreadsheet format name, the CSV format name, the HTML format name, a
    ''' delimiter string, or Nothing. Formats are checked from richest to plainest, and a delimiter
    ''' is guessed from the text only when no structured format is present.
    ''' </summary>
    Protected Friend Shared Function GetClipboardTableDataFormat(Optional showMsg As Boolean = False, Optional highLevelCheckOnly As Boolean = True) As String

        ' Stays 0 when there is no text, which equals the initial cache value, so a first
        ' high-level call without text returns the cached Nothing.
        Dim textHash As Integer
        ' lastRow and maxCols go to DetectDelimiter and are then tested against 1 to spot
        ' single-row or single-column data.
        Dim lastRow As Integer
        Dim maxCols As Integer

        ' Any exception, such as the clipboard being held by another process, is swallowed, and
        ' the value clipboardSeparator holds at that moment is returned.
        Try
            'detect clipboard data type
            Dim iData As IDataObject = Clipboard.GetDataObject

            If iData IsNot Nothing Then

                Dim text As String = iData.GetData(DataFormats.Text)

                If text IsNot Nothing Then textHash = text.GetHashCode

                ' A matching hash short-circuits only high-level checks; detailed checks always
                ' run detection again.
                If clipboardHashcode = textHash Then
                    If highLevelCheckOnly Then
                        Return clipboardSeparator
                    End If
                End If

                ' Cleared before detection so a stale result can't survive when the text has
                ' changed.
                clipboardSeparator = Nothing
                clipboardHashcode = textHash

                Dim lines() As String = Split(text, vbCrLf)
                Dim sSeparator As String() = {vbTab, ",", ";", "|", ", "}
                Dim sList As String = GetUsersSystemListSeparator()
                ' The user's list separator is handed to AddToA only when it is not already a
                ' candidate, so no candidate is duplicated.
                If Array.IndexOf(sSeparator, sList) = -1 Then
                    AddToA(sSeparator, sList)
                End If

                ' Excel places several formats on the clipboard at once, so the XML spreadsheet
                ' format wins over CSV and HTML.
                If iData.GetDataPresent(XMLSpreadsheet) Then
                    clipboardSeparator = XMLSpreadsheet 'MS Excel xml spreadsheet formatted data 
                ElseIf iData.GetDataPresent(DataFormats.CommaSeparatedValue) Then
                    clipboardSeparator = DataFormats.CommaSeparatedValue
                ElseIf iData.GetDataPresent(DataFormats.Html) Then
                    ' A quick check accepts any HTML. A detailed check accepts it only if the text
                    ' is tab-delimited, and then reports the HTML format name instead of the tab.
                    If highLevelCheckOnly Then
                        clipboardSeparator = DataFormats.Html
                    Else
                        lines = Split(text, vbNewLine)
                        clipboardSeparator = DetectDelimiter(lines, {vbTab}, lastRow, maxCols)
                        If clipboardSeparator IsNot Nothing Then clipboardSeparator = DataFormats.Html
                    End If
                End If

                If clipboardSeparator Is Nothing Then
                    If iData.GetDataPresent(DataFormats.Text) Then
                        lines = Split(text, vbNewLine)
                        clipboardSeparator = DetectDelimiter(lines, sSeparator, lastRow, maxCols)
                        'Validate the detected delimiter
                        Select Case clipboardSeparator
                            ' No delimiter was found, so the result stays Nothing.
                            Case Nothing
                            Case vbTab
                                'Use regular detection
                            Case ", ", ",", "|", ";"
                                'Validate custom delimiters
                                Dim validDelim As Boolean = True
                                ' Any line with an odd number of double quotes rejects the
                                ' delimiter; for example, a,"b has one quote.
                                lines.ToList.ForEach(Sub(line)
                                                         If line.Count(Function(c) c = ChrW(34)) Mod 2 <> 0 Then
                                                             'Unescaped quotes = not a reliable delimited file
                                                             validDelim = False
                                                         End If
                                                     End Sub)

                                If Not validDelim Then clipboardSeparator = Nothing
                                ' In detailed mode a comma found in a single row or single column
                                ' is dropped; for example, one-line text 1,5 would otherwise
                                ' report a comma.
                                If (lastRow = 1 Or maxCols = 1) AndAlso Not highLevelCheckOnly _
                                    AndAlso clipboardSeparator = "," Then clipboardSeparator = Nothing
                            ' Handles delimiters outside the fixed list, such as a system list
                            ' separator added above.
                            Case Else
                                If (lastRow = 1 Or maxCols = 1) AndAlso Not highLevelCheckOnly _
                                    AndAlso (clipboardSeparator) = "," Then
                                    '2024.10.30 Get rid of single index commas in last line or first column
                                    clipboardSeparator = Nothing
                                End If
                        End Select

                    End If
                End If

                ' The message appears only when asked for; callers get Nothing either way.
                If clipboardSeparator Is Nothing Then
                    If showMsg Then MyMsgBox("Clipboard data does not seem to be copied from Excel or tabular data!", MsgBoxStyle.Information, "", False, False)
                End If

            Else
                If showMsg Then MyMsgBox("Clipboard is empty!", MsgBoxStyle.Information, "", False, False)
            End If
        Catch ex As Exception
        End Try

        Return clipboardSeparator
    End Function

#End Region

    ''' <summary>
    ''' Office lock files start with "~$". A file name shorter than two characters is not
    ''' one.
    ''' </summary>
    Protected Friend Shared Function IsTemporaryFilename(filename As String) As Boolean
        ' Path.GetFileName strips the folder, so C:\x\~$book.xlsx is matched; a Nothing filename
        ' gives Nothing and the StartsWith call throws.
        Return Path.GetFileName(filename).StartsWith("~$", StringComparison.Ordinal)
    End Function
    ''' <summary>
    ''' Convert initialCaps to English words 
    ''' </summary>
    ''' <param name="text">camelCaps or PascalCaps Variable name</param>
    ''' <returns></returns>
    ''' <remarks>Inserts a space before each capital letter that starts a new word</remarks>
    Protected Friend Shared Function AddSpacesToSentence(text As String, Optional preserveAcronyms As Boolean = True) As String
        ' Traces: myVar becomes my Var. HTMLParser becomes HTML Parser, because P follows an
        ' uppercase letter and precedes a lowercase one. With preserveAcronyms False, HTMLParser
        ' stays unchanged.
        If String.IsNullOrWhiteSpace(text) Then Return String.Empty
        ' Capacity of twice the length covers the worst case of a space before every character.
        Dim newText As New StringBuilder(text.Length * 2)
        newText.Append(text(0))
        For i As Integer = 1 To text.Length - 1
            If Char.IsUpper(text(i)) Then
                ' AndAlso binds tighter than OrElse. A space goes in after a lowercase or
                ' non-space character, or inside an acronym just before its last capital when that
                ' capital is followed by a lowercase letter. A capital after a space gets no
                ' second space.
                If text(i - 1) <> " "c AndAlso Not Char.IsUpper(text(i - 1)) OrElse
                    preserveAcronyms AndAlso Char.IsUpper(text(i - 1)) AndAlso
                    i < text.Length - 1 AndAlso Not Char.IsUpper(text(i + 1)) Then
                    newText.Append(" "c)
                End If
            End If
            newText.Append(text(i))
        Next i
        Return newText.ToString()
    End Function

    'Read non US.DEF separated number
    Protected Friend Shared Function LocalNumberFormat(inputValue As Object) As Single
        Dim result As Single
        Try
            'Make sure the inputValue can be converted to a single type
            If Not Single.TryParse(inputValue, result) Then

                'If not, replace the decimal point with a comma
                Dim numberDecimalSeparator As String = ","

                ' CSng parses with the current culture after dots become commas, so 1.5 is read as
                ' 1,5. Any failure leaves result at 0.
                result = CSng(inputValue.ToString.Replace(".", numberDecimalSeparator))
            End If

        Catch ex As Exception
        End Try

        ' Returns 0 when both parse attempts fail.
        Return result
    End Function
    ''' <summary>
    ''' Cast textual input to Single value regardless of the system-wide setting for decimal separator
    ''' </summary>
    ''' <param name="input"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Friend Shared Function GetTextNumberAsSingle(input As String) As Single
        ' Normalises the separator to the current culture; for example, with a dot culture, 3,5
        ' becomes 3.5 and parses to 3.5. Input holding both separators, like 1,234.5, ends up with
        ' two of the same separator and throws, as does Nothing.
        If CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator = "." Then
            Return Single.Parse(input.Replace(",", "."))
        Else
            Return Single.Parse(input.Replace(".", ","))
        End If
    End Function

    ''' <summary>
    ''' Returns 0 for an invalid window handle; where the export is missing the call throws, and
    ''' GetScaledSize catches that.
    ''' </summary>
    Friend Declare Function GetDpiForWindow Lib "user32.dll" (hwnd As IntPtr) As UInteger

    ''' <summary>
    ''' Check dialog and balloons scaling and adjust according to DPI settings
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Friend Shared Function GetScaledSize(Optional value As Single = 100) As Single

        ' Scales value by the window DPI relative to HundredPercentPixelDPI; for example, at twice
        ' that DPI, 100 becomes 200. The DPI source falls back from GetDpiForWindow to the
        ' AppliedDPI registry value to the constant.
        Dim sizeScale As Single 'DPI value
        Dim ratio As Single 'the scale factor

        'Get Screen DPI
        Try
            sizeScale = GetDpiForWindow(GetActiveWindowHwnd)
        Catch ex As Exception
            SaveLog("DEBUG", LogType.LogError, "GetScaledSize " & ex.ToString, False)
            Try
                ' GetValue returns the default when the value is missing but Nothing when the key
                ' is missing. Nothing converts to 0, and that leads to the unscaled return below.
                sizeScale = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Control Panel\Desktop\WindowMetrics", "AppliedDPI", HundredPercentPixelDPI)
            Catch iex As Exception
                sizeScale = HundredPercentPixelDPI
            End Try
        End Try

        'Calculate factor
        ratio = value * sizeScale / HundredPercentPixelDPI
        ' A zero DPI, from an invalid window or a missing key, makes the ratio 0, so the input is
        ' returned unchanged.
        If ratio = 0 Then ratio = value
        Return ratio

    End Function

    ''' <summary>
    ''' Get screen scale factor
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Friend Shared Function GetScaledSize2(Optional value As Single = 100) As Single

        ' Uses the raw x DPI from ScreenExtensions as a percentage; for example, 120 with value
        ' 100 returns 120. A failed call leaves scale at 0 and returns value unscaled.
        Dim scale As UInteger
        Try
            Dim m As UInteger
            ScreenExtensions.GetCurrentScreenDpi(AddinCore.Appl, DpiType.Raw, scale, m)
        Catch ex As Exception
        End Try

        If Not scale = 0 Then
            Return scale / 100 * value
        Else
            Return value
        End If
    End Function

    ''' <summary>
    ''' Check if DPI setting has changed
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Friend Shared Function HasScaleChanged() As Boolean
        ' A failed DPI read leaves both values at 0, which counts as a change whenever the stored
        ' pair is nonzero, and the zeros are then stored.
        Dim x, y As UInteger
        Try
            ScreenExtensions.GetCurrentScreenDpi(AddinCore.Appl, DpiType.Raw, x, y)
        Catch ex As Exception
        End Try

        ' The first call reports a change unless the read also yields 0 and 0; only a change
        ' updates the stored pair.
        Dim changed As Boolean = xScale <> x OrElse yScale <> y
        If changed Then
            xScale = x
            yScale = y
        End If
        Return changed

    End Function

    ''' <summary>
    ''' Get the MS Office language version installed
    ''' </summary>
    ''' <param name="lang"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function LanguageAsString(lang As MsoAppLanguageID) As String
        Try
            ' MsoAppLanguageID values are locale ids; an id with no matching culture throws, and
            ' the method then returns an empty string.
            Return New CultureInfo(lang, False).DisplayName
        Catch
        End Try
        Return ""
    End Function

    'Read registry as current user first
    ''' <summary>
    ''' Combine registry reads from CU first then LM
    ''' </summary>
    ''' <param name="name"></param>
    ''' <param name="branch"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Friend Shared Function ReadRegistryCUthenLM(name As String, branch As String) As Object
        ' The function name serves as the return variable; LocalMachine is read only when
        ' CurrentUser yields Nothing, which also covers read errors there.
        ReadRegistryCUthenLM = ReadRegistry(name, branch, Microsoft.Win32.RegistryHive.CurrentUser)
        If ReadRegistryCUthenLM Is Nothing Then _
        ReadRegistryCUthenLM = ReadRegistry(name, branch, Microsoft.Win32.RegistryHive.LocalMachine)
    End Function

    ''' <summary>
    ''' Read value for name in branch and hive. Return Nothing if error
    ''' </summary>
    ''' <param name="name"></param>
    ''' <param name="branch"></param>
    ''' <param name="hive">Microsoft.Win32.RegistryHive.LocalMachine or CurrentUser</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Friend Shared Function ReadRegistry(name As String, branch As String,
         hive As Microsoft.Win32.RegistryHive) As Object
        Try

            'Open the branch of the registry
            Dim regKey As Microsoft.Win32.RegistryKey

            ' The view follows the Office bitness rather than the process bitness, so keys written
            ' by a 64-bit Office are found from a 32-bit host and vice versa.
            If is64bitOfficeEnvironment Then
                regKey = Microsoft.Win32.RegistryKey.OpenBaseKey(hive, Microsoft.Win32.RegistryView.Registry64)
            Else
                regKey = Microsoft.Win32.RegistryKey.OpenBaseKey(hive, Microsoft.Win32.RegistryView.Registry32)
            End If

            ' Opens read-only; a missing branch gives Nothing and falls through to return Nothing.
            Dim sk = regKey.OpenSubKey(branch)

            'Get the key value
            If sk IsNot Nothing Then
                Dim value As Object = sk.GetValue(name, Nothing)
                sk.Close()
                Return value
            End If

        Catch
        End Try

        Return Nothing

    End Function

    ''' <summary>
    ''' Sets name to value in the current user's registry branch
    ''' </summary>
    ''' <param name="name"></param>
    ''' <param name="value">int, decimals are stored as hex DWORD, byte[ ] as binary, the rest goes as string</param>
    ''' <remarks></remarks>
    Protected Friend Shared Sub WriteRegistry(name As String, value As Object)
        Try
            If Registry.CurrentUser IsNot Nothing Then
                ' CreateSubKey opens RegistryBranch under the current user, creating it if absent;
                ' Using disposes the key after the write.
                Using regKey As Microsoft.Win32.RegistryKey = Registry.CurrentUser.CreateSubKey(RegistryBranch,
                    Microsoft.Win32.RegistryKeyPermissionCheck.ReadWriteSubTree)
                If regKey IsNot Nothing Then
                    ' Integer and Decimal are stored as DWORD; a value that doesn't fit throws,
                    ' and the exception is swallowed, so nothing is written.
                    If TypeOf (value) Is Integer Or TypeOf (value) Is Decimal Then
                        regKey.SetValue(name, value, RegistryValueKind.DWord)
                    ElseIf TypeOf (value) Is Byte() Then
                        regKey.SetValue(name, value, RegistryValueKind.Binary)
                    Else
                        ' Without a kind, SetValue infers one, for example a string array as
                        ' multi-string; types it cannot map are stored as their string form.
                        regKey.SetValue(name, value)
                    End If
                End If
                End Using
            End If

        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Reads files from path recursive recurse
    ''' </summary>
    ''' <param name="path"></param>
    ''' <param name="file_pattern">like "*.pptx" or multiple patterns "*.pptx | *.ppt</param>
    ''' <param name="recurse"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Friend Shared Function GetFiles(path As String, Optional file_pattern As String = "*.*", Optional recurse As Boolean = False) As FileInfo()
        Try
            ' Any exception from EnumerateFilesSafe switches to the legacy walk over the same
            ' arguments.
            Return EnumerateFilesSafe(path, file_pattern, recurse).ToArray
        Catch ex As Exception
            Return GetFilesLegacy(path, file_pattern, recurse)
        End Try
    End Function

    Protected Friend Shared Function GetFilesLegacy(path As String, Optional file_pattern As String = "*.*", Optional recurse As Boolean = False) As FileInfo()

        ' Starts empty; a path naming a file returns just that file, since such a path fails the
        ' directory test.
        Dim fileInfos As FileInfo() = {}

        Try
            Dim files As IEnumerable(Of FileInfo)
            Dim sub_dirs As IEnumerable(Of DirectoryInfo)

            If File.Exists(path) Then
                'In case one file was provided
                fileInfos = fileInfos.Concat({New FileInfo(path)}).ToArray()
            End If
            If Not Directory.Exists(path) Then
                Return fileInfos
            End If
            Dim di As New DirectoryInfo(path)
            files = di.EnumerateFiles(file_pattern)

            ' Copies the enumeration into an array, dropping Nothing entries; each index re-walks
            ' the enumeration through ElementAtOrDefault.
            Dim crt_fileinfo = Enumerable.Range(0, files.Count).Select(
                Function(i As Integer) files.ElementAtOrDefault(i)).Where(
                Function(i As FileInfo)
                    If Nothing Is i Then
                        Return False
                    Else
                        Return True
                    End If
                End Function).ToArray()
            If Not recurse Then
                Return crt_fileinfo
            End If
            ' Recurses into every subfolder with the same pattern and appends their results after
            ' the current folder's files.
            sub_dirs = di.EnumerateDirectories(searchPattern:="*")
            Dim dirs_fileinfo = Enumerable.Range(0, sub_dirs.Count()).SelectMany(
                Function(i As Integer) GetFilesLegacy(sub_dirs.ElementAt(i).FullName, file_pattern, recurse))
            If dirs_fileinfo.ToArray().Count > 0 Then
                Return crt_fileinfo.Concat(dirs_fileinfo.ToArray()).ToArray()
            Else
                Return crt_fileinfo
            End If

        Catch
        End Try

        ' Reached when any step throws, such as a folder that can't be read, so files found so far
        ' in this folder are discarded.
        Return fileInfos

    End Function

    'Wait for file with 3 sec timeout
    Public Shared Function WaitForFileToExist(filePath As String, Optional maxWaitTimeInSeconds As Double = 3, Optional checkIntervalInSeconds As Double = 0.1) As Boolean
        ' With the defaults of 3 seconds and 0.1 seconds, this polls at most 30 times, 100 ms
        ' apart, blocking the calling thread.
        Dim maxWaitTimeInMilliseconds As Integer = CInt(maxWaitTimeInSeconds * 1000)
        Dim checkIntervalInMilliseconds As Integer = CInt(checkIntervalInSeconds * 1000)

        Dim totalWaitTime As Integer = 0

        ' Loop until the file exists or the maximum wait time is reached
        While Not File.Exists(filePath) AndAlso totalWaitTime < maxWaitTimeInMilliseconds
            Thread.Sleep(checkIntervalInMilliseconds)
            ' With a zero interval the total never grows, so the loop runs until the file appears.
            totalWaitTime += checkIntervalInMilliseconds
        End While

        ' Return true if the file exists, false if the wait time has exceeded
        Return File.Exists(filePath)
    End Function

    ''' <summary>
    ''' true if a window is active or more windows open (slide show), false otherwise (slide show view)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Friend Shared Function IsActiveWindow() As Boolean
        Try
            ' More than one window counts as active without further checks. A single window, using
            ' Office's 1-based Item, must report msoTrue, and any COM error gives False.
            Return AddinCore.Appl.Windows.Count > 1 OrElse AddinCore.Appl.Windows.Count = 1 AndAlso AddinCore.Appl.Windows.Item(1).Active = MsoTriState.msoTrue
        Catch
        End Try
        Return False
    End Function


    Friend Shared Function ConvertInitialCapsToWord(initialCaps As Object) As Object
        ' \B keeps the first letter from getting a space: myVarName becomes my Var Name, while
        ' HTMLParser becomes H T M L Parser.
        Return Regex.Replace(initialCaps, "(\B[A-Z])", " $1")
    End Function

    Private Declare Function GetGuiResources Lib "user32.dll" (hProcess As IntPtr, uiFlags As Integer) As Integer

    Friend Shared Function GetGDIHandleCount() As Integer
        Using curproc As Process = Process.GetCurrentProcess
            ' Flag 0 asks for the count of GDI objects; Using disposes the Process wrapper after
            ' the read.
            Return Convert.ToInt32(GetGuiResources(curproc.Handle, 0))
        End Using
    End Function

    ''' <summary>
    ''' Carries the settings for one toast notification as plain properties and performs no checks
    ''' of its own.
    ''' </summary>
    Protected Friend Class NotificationParms
        Public Property MessageKey As String
        Public Property TitleKey As String
        Public Property MessageType As ToastMessageType
        Public Property Images As Bitmap()
        Public Property TimeToAutoClose As Integer
        Public Property Args As Object()
    End Class
    ''' <summary>
    ''' Runs FontListAll on the thread pool; any exception is logged and turned into an empty list,
    ''' so callers never receive a faulted task.
    ''' </summary>
    Friend Shared Async Function FontListAllAsync(Optional refreshFonts As Boolean = False) As Task(Of List(Of String))
        Try
            Return Await Task.Run(Function() As List(Of String)
                                      Return FontListAll(refreshFonts)
                                  End Function)
        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, $"FontListAllAsync {ex.ToString()}", False)
            Return New List(Of String)
        End Try
    End Function
End Class
