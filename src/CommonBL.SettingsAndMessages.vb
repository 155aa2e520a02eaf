' Holds shared CommonBL helpers for saving user settings, writing the log file, showing message
' boxes and toast notifications, and downloading or checking files and folders. Settings saves are
' debounced: SaveMySettings marks a save pending and restarts _saveTimer, and DoSave later writes
' My.Settings once under _saveLock, but only after SaveMySettingsFlag has set startUpComplete.
' SaveLog filters entries by type flags in My.Settings and appends lines to LogFileFullPath under
' logLock, and other methods report failures through it and MyMsgBox. Every PopupNotification
' overload funnels into one six-argument form that records LastNotification, applies the daily tip
' limits and calls ShowToast. Option Compare Text makes the = and <> string comparisons here
' case-insensitive, so the checks against "DEBUG" match any casing.
Option Compare Text

Imports System.IO
Imports System.Net
Imports System.Threading
Imports System.Reflection
Imports QuaveVan.Features.Painter

Partial Public Class CommonBL

    '------------------------------------------------------------
    'GENERIC FUNCTIONS
    '------------------------------------------------------------
    Friend Shared Function GetUsersSystemListSeparator() As String
        ' Nothing marks "not found", so the Finally block can tell when the registry gave no
        ' value.
        Dim listSeparator As String = Nothing
        Try

            ' Registry.GetValue returns Nothing when the key or value is missing, and an exception
            ' here is swallowed, which also leaves listSeparator as Nothing.
            listSeparator = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Control Panel\International", "sList", Nothing))
        Catch ex As Exception
        Finally
            ' Finally runs whether or not the read failed, so a missing registry value always
            ' falls back to the current culture's separator.
            If listSeparator Is Nothing Then listSeparator = Globalization.CultureInfo.CurrentCulture.TextInfo.ListSeparator
        End Try
        Return listSeparator
    End Function

    ''' <summary>
    ''' Guards InitialiseSettings so the Elapsed handler is attached to _saveTimer once; attaching
    ''' it twice would run DoSave twice per tick.
    ''' </summary>
    Private Shared _initialised As Boolean

    ''' <summary>
    ''' True when a debounced save was requested but not yet written; it is set and cleared only
    ''' while holding _saveLock.
    ''' </summary>
    Private Shared _pending As Boolean

    ''' <summary>
    ''' Called before each timer restart in SaveMySettings; after the first call the flag makes it
    ''' do nothing.
    ''' </summary>
    Private Shared Sub InitialiseSettings()
        If _initialised = False Then

            AddHandler _saveTimer.Elapsed, AddressOf DoSave

            _initialised = True
        End If
    End Sub

    ''' <summary>
    ''' Takes and clears the pending flag in one locked step, so a burst of SaveMySettings calls
    ''' yields a single write; any exception during the save is swallowed.
    ''' </summary>
    Protected Friend Shared Sub DoSave(sender As Object, e As Timers.ElapsedEventArgs)
        Try
            Dim pending As Boolean
            SyncLock _saveLock
                pending = _pending
                _pending = False
            End SyncLock

            ' No request arrived since the last timer write, so there is nothing to save.
            If pending = False Then
                Exit Sub
            End If

            ' If startup has not been flagged, the request is dropped, because _pending was
            ' already cleared above.
            If startUpComplete Then
                SyncLock _saveLock
                    My.Settings.Save()
                End SyncLock
            End If

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' immediate is an Object, so the If converts it to Boolean at run time; True writes at once on
    ''' the caller's thread, while the default schedules a debounced save.
    ''' </summary>
    Friend Shared Sub SaveMySettings(Optional immediate As Object = False)
        If immediate Then
            ' The same lock as the timer's save, so two saves never write the file at once.
            SyncLock _saveLock
                My.Settings.Save()
            End SyncLock
        Else
            ' Set up a timer to save the changes in .5 second's time.
            ' If SaveMySettings is called again before the timer elapses
            ' then the timer is reset to the new .5 second's time.
            ' This means that a whole string of settings changes only 
            ' trigger one save to disk and that save takes place only
            ' .5 second's after the last change.
            If startUpComplete Then
                InitialiseSettings()
                SyncLock _saveLock
                    ' The flag is set and the timer restarted inside the same lock DoSave uses, so
                    ' a tick cannot clear the flag halfway through this step.
                    _pending = True
                    _saveTimer.Stop()
                    _saveTimer.Start()
                End SyncLock
            End If
        End If
    End Sub

    ''' <summary>
    ''' Until this runs, both the deferred path of SaveMySettings and DoSave skip saving, so changes
    ''' made during startup are not written by the timer.
    ''' </summary>
    Friend Shared Sub SaveMySettingsFlag()
        startUpComplete = True
    End Sub

    Public Shared Function GetContext() As String
        Dim MyStackTrace As New StackTrace()
        ' Frame 0 is GetContext itself and frame 1 its caller, so frame 2 is the method that
        ' called the caller; GetFrame gives Nothing when the stack is shallower, and the ?. turns
        ' that into "Unknown".
        Dim MyStackFrame As StackFrame = MyStackTrace.GetFrame(2)
        Dim MyMethodBase As MethodBase = MyStackFrame?.GetMethod()
        If MyMethodBase Is Nothing Then
            Return "Unknown"
        End If

        Return MyMethodBase.Name
    End Function

    ''' <summary>
    ''' Appends one line of the form user#MAC,timestamp,function,value to LogFileFullPath. pFunction
    ''' works as a level: DEBUG entries pass only when logAll or the switch for their functiontype
    ''' is on, while any other pFunction is written whenever CreateLogs is set.
    ''' </summary>
    Friend Shared Sub SaveLog(pFunction As String, functiontype As LogType, Optional pValue As String = "", Optional keepCRLF As Boolean = False)
        ' logAll is recomputed from the clock on every call, so it is true only until the start of
        ' a fixed day and false afterwards, overriding whatever was stored.
        My.Settings.logAll = Date.Now <= New Date(year:=2026, month:=4, day:=22)
        Dim logString As String

        Try
            ' A tag longer than five characters that starts with DEBUG is folded to plain DEBUG,
            ' and so filtered, unless the username matches one of the two listed patterns; for
            ' those users it keeps its full text and skips the filter below.
            If pFunction.Length > 5 AndAlso
                Left(pFunction, 5) = "DEBUG" AndAlso
                Not My.Settings.Username.ToLower().Contains("devuser") AndAlso Not My.Settings.Username.ToLower().Contains("@vendor.example") Then

                pFunction = "DEBUG"
            End If

            ' With logAll off, a DEBUG entry is dropped unless its type's switch is set; several
            ' types share logAction, and a type not listed is always dropped.
            If Not My.Settings.logAll AndAlso
                pFunction = "DEBUG" Then

                Select Case functiontype
                    Case LogType.Action
                        If Not My.Settings.logAction Then Return
                    Case LogType.Agenda
                        If Not My.Settings.logAction Then Return
                    Case LogType.ChartTools
                        If Not My.Settings.logAction Then Return
                    Case LogType.ColorTools
                        If Not My.Settings.logAction Then Return
                    Case LogType.Config
                        If Not My.Settings.logConfig Then Return
                    Case LogType.Connect ' Starting a sequence of events or processing data
                        If Not My.Settings.logConnect Then Return ' these log messages can be turned off due to file size.
                    Case LogType.Events ' Mouse related events that may occur multiple times for one action.
                        If Not My.Settings.logEvents Then Return
                    Case LogType.GalleryTools
                        If My.Settings.logShapeGallery = False Then Return
                    Case LogType.License
                        If Not My.Settings.logLicense Then Return
                    Case LogType.LogError
                        If Not My.Settings.logAction Then Return
                    Case LogType.Ribbon ' Internal ribbon processing
                        If Not My.Settings.logRibbon Then Return '  these log messages can be turned off due to file size.
                    Case LogType.Settings
                        If Not My.Settings.logSettings Then Return
                    Case LogType.ShapeTools
                        If Not My.Settings.logAction Then Return
                    Case LogType.Test
                        If Not My.Settings.logAction Then Return
                    Case LogType.Upgrade
                        If Not My.Settings.logUpgrade Then Return
                    Case LogType.Web
                        If Not My.Settings.logWeb Then Return
                    Case Else
                        Return
                End Select
            End If

            Try
                ' When LogMsgs is false the data folder is created if missing, and a failure there
                ' ends the call without writing anything.
                If Not LogMsgs Then
                    If _CommonDataFolder IsNot Nothing AndAlso Not My.Computer.FileSystem.DirectoryExists(_CommonDataFolder) Then
                        My.Computer.FileSystem.CreateDirectory(_CommonDataFolder)
                    End If
                End If
            Catch ex As Exception
                Exit Sub
            End Try

            ' CreateLogs is the master switch: when it is off nothing is written, not even ERROR
            ' entries.
            If My.Settings.CreateLogs Then

                'Create a new log if the file doesn't exist.

                If IsAdminEmail("") OrElse PerfMonitor.Enabled Then
                    ' Only admin or performance-monitoring sessions get the current stack appended
                    ' to ERROR entries; String.Contains is ordinal and ignores Option Compare
                    ' Text, so a lowercase "error" does not match.
                    If pFunction.Contains("ERROR") Then
                        pValue &= vbCrLf & "Stacktrace: " & Environment.StackTrace
                    End If

                    If IsSuperAdminEmail("") OrElse PerfMonitor.Enabled Then
                        ' Super-admin lines use the round-trip "o" timestamp with fractional
                        ' seconds and remove line breaks unless keepCRLF is set, while other admin
                        ' lines use "u" and keep pValue unchanged, stack trace and line breaks
                        ' included.
                        logString = My.Settings.Username & "#" & getMacAddressv2() & "," & Now.ToString("o") & "," & pFunction & "," & If(keepCRLF, pValue, Replace(pValue, vbCrLf, ""))
                    Else
                        logString = My.Settings.Username & "#" & getMacAddressv2() & "," & Now.ToString("u") & "," & pFunction & "," & pValue
                    End If
                Else
                    ' Non-admin lines replace each CRLF with a space rather than removing it, so
                    ' words on either side stay apart on one line.
                    logString = My.Settings.Username & "#" & getMacAddressv2() & "," & Now.ToString("u") & "," & pFunction & "," & If(keepCRLF, pValue, Replace(pValue, vbCrLf, " "))
                End If

                ' The write lock serialises appends from every thread that uses logLock; any text
                ' held in logBuffer is written ahead of the new line so it keeps its order in the
                ' file.
                logLock.EnterWriteLock()
                Try
                    ' Use StreamWriter to write text to the file with proper file sharing
                    Using sw As New StreamWriter(LogFileFullPath, True)
                        If logBuffer <> "" Then
                            sw.WriteLine(logBuffer)
                        End If
                        sw.WriteLine(logString)  ' Append the log string to the file
                    End Using
                Finally
                    logLock.ExitWriteLock()
                    logBuffer = ""
                End Try
            End If
        Catch ex1 As ThreadAbortException
            'Thread aborts occur deliberately, do not recurse.
        Catch ex As Exception
            ' On any failure the error is logged as a single ERROR line with line breaks removed;
            ' if that write also fails the entry is lost, and the empty Catch keeps SaveLog from
            ' throwing.
            logLock.EnterWriteLock()
            Try
                ' Incase this is caused by permission issues.
                logString = My.Settings.Username & "#" & getMacAddressv2() & "," & Now.ToString("u") & "," & "ERROR" & "," & Replace("Error in SaveLog while writing original exception: " & pFunction & ": " & pValue & ". New exception: " & ex.ToString, vbCrLf, "")

                Using sw As New StreamWriter(LogFileFullPath, True)
                    sw.WriteLine(logString)
                End Using
            Catch
                ' The log file itself cannot be written, so the entry is dropped.
            Finally
                logLock.ExitWriteLock()
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Offers a MsgBox-style signature over FlexibleMessageBox: it splits pButtons into default
    ''' button, icon and buttons, prefixes the title with ProductName, and passes the checkbox
    ''' arguments through.
    ''' </summary>
    Friend Shared Function MyMsgBox(ByVal pPrompt As String, Optional pButtons As MsgBoxStyle = MsgBoxStyle.Information, Optional pTitle As String = "", Optional ByRef showCheckbox As Boolean = False, Optional ByRef checkboxResult As Boolean = False) As MsgBoxResult
        Try
            ' MsgBoxStyle packs three fields, decoded from the top down. For example, YesNo (4) +
            ' Question (32) + DefaultButton2 (256) = 292. (292 \ 256) * 256 gives 256 (Button2),
            ' leaving 36. (36 \ 16) * 16 gives 32 (Question), leaving 4. 4 Mod 8 gives 4 (YesNo).
            ' The Windows Forms enums use the same numbers.
            Dim msgBoxDefaultButton As MessageBoxDefaultButton = CType((pButtons \ 256) * 256, MessageBoxDefaultButton)
            pButtons = CType(pButtons - msgBoxDefaultButton, MsgBoxStyle)
            Dim iconSelection As MessageBoxIcon = CType((pButtons \ 16) * 16, MessageBoxIcon)
            pButtons = CType(pButtons - iconSelection, MsgBoxStyle)
            Dim buttons As MessageBoxButtons = CType(pButtons Mod 8, MessageBoxButtons)
            Dim title = ProductName
            ' An empty pTitle leaves just ProductName; otherwise the title reads "ProductName -
            ' pTitle".
            If Len(pTitle) > 0 Then title &= " - " & pTitle
            Return FlexibleMessageBox.Show(pPrompt, title, buttons, iconSelection, msgBoxDefaultButton, showCheckbox, checkboxResult)
        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, ex.ToString)
            Return "" ' no match
        End Try
    End Function

    ''' <summary>
    ''' Builds an action=name fragment; string interpolation formats the object, so Nothing gives
    ''' "action=" with an empty value.
    ''' </summary>
    Public Shared Function AddAction(buttonActionname As Object) As String
        Return $"action={buttonActionname}"
    End Function

    ''' <summary>
    ''' Holds the arguments of the latest six-argument PopupNotification call; it is set before the
    ''' tip limits are checked, so RepopLastNotification can replay even a tip that was suppressed.
    ''' </summary>
    Protected Friend Shared LastNotification As NotificationParms

    Friend Shared Function PopupNotification(messageKey As String) As Boolean
        ' These overloads fill in whatever the caller left out (no title, Tip type, no images, the
        ' TipsTimeToAutoClose setting) and forward to the six-argument form.
        Return PopupNotification(messageKey, Nothing, ToastMessageType.Tip, Nothing, My.Settings.TipsTimeToAutoClose)
    End Function

    Friend Shared Function PopupNotification(messageKey As String, messageType As ToastMessageType) As Boolean
        Return PopupNotification(messageKey, Nothing, messageType, Nothing, My.Settings.TipsTimeToAutoClose)
    End Function

    Friend Shared Function PopupNotification(messageKey As String, messageType As ToastMessageType, timeToAutoClose As Integer) As Boolean
        Return PopupNotification(messageKey, Nothing, messageType, Nothing, timeToAutoClose)
    End Function

    Friend Shared Function PopupNotification(messageKey As String, messageType As ToastMessageType, ParamArray args As Object()) As Boolean
        Return PopupNotification(messageKey, Nothing, messageType, Nothing, My.Settings.TipsTimeToAutoClose, args)
    End Function

    Friend Shared Function PopupNotification(messageKey As String, ParamArray args As Object()) As Boolean
        Return PopupNotification(messageKey, Nothing, ToastMessageType.Tip, Nothing, My.Settings.TipsTimeToAutoClose, args)
    End Function

    Friend Shared Function PopupNotification(messageKey As String, images As Bitmap()) As Boolean
        Return PopupNotification(messageKey, Nothing, ToastMessageType.Tip, images, My.Settings.TipsTimeToAutoClose)
    End Function


    Friend Shared Function PopupNotification(messageKey As String, titleKey As String, messageType As ToastMessageType, ParamArray args As Object()) As Boolean
        Return PopupNotification(messageKey, titleKey, messageType, Nothing, My.Settings.TipsTimeToAutoClose, args)
    End Function

    Friend Shared Function PopupNotification(messageKey As String, titleKey As String, ParamArray args As Object()) As Boolean
        Return PopupNotification(messageKey, titleKey, ToastMessageType.Tip, Nothing, My.Settings.TipsTimeToAutoClose, args)
    End Function

    Friend Shared Function PopupNotification(messageKey As String, titleKey As String, images As Bitmap(), ParamArray args As Object()) As Boolean
        Return PopupNotification(messageKey, titleKey, ToastMessageType.Tip, images, My.Settings.TipsTimeToAutoClose, args)
    End Function

    Friend Shared Sub RepopLastNotification()
        Try

            If LastNotification IsNot Nothing Then

                ' Replaying goes through the full path again, so the replay is subject to and
                ' counted against the daily tip limits.
                PopupNotification(LastNotification)
            End If
        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, "RepopLastNotification " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Unpacks a stored NotificationParms into the six-argument overload; Nothing is ignored and
    ''' any error is swallowed.
    ''' </summary>
    Friend Shared Sub PopupNotification(notification As NotificationParms)
        Try
            If notification IsNot Nothing Then
                PopupNotification(notification.MessageKey, notification.TitleKey, notification.MessageType, notification.Images, notification.TimeToAutoClose, notification.Args)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Records the request, picks theme colours, enforces the per-day count and minimum spacing for
    ''' Tip and Settings toasts, then shows the toast; it returns False when a limit blocks it or an
    ''' exception occurs, otherwise ShowToast's result.
    ''' </summary>
    Friend Shared Function PopupNotification(messageKey As String, titleKey As String, messageType As ToastMessageType, images As Bitmap(), timeToAutoClose As Integer, ParamArray args As Object()) As Boolean

        Try
            ' save a copy of the notification so it can be reshown if needed.
            LastNotification = New NotificationParms With {
                .MessageKey = messageKey,
                .TitleKey = titleKey,
                .MessageType = messageType,
                .Images = images,
                .TimeToAutoClose = timeToAutoClose,
                .Args = args
            }

            Dim backColor = AddinCore.OfficeThemeColor.BackgroundColor.ToHex
            Dim foreColor = AddinCore.OfficeThemeColor.ForegroundColor(False).ToHex
            Dim foreColorTitle = AddinCore.OfficeThemeColor.ForegroundColor(False).ToHex
            Dim ButtonBackgroundHover = AddinCore.OfficeThemeColor.ButtonBackgroundHover.ToHex


            ' The theme switch replaces only the body colour; the title keeps the theme foreground
            ' read above.
            Select Case AddinCore.OfficeThemeColor.CurrentTheme
                Case ThemeChange.OfficeThemeColors.White, ThemeChange.OfficeThemeColors.Colorful
                    foreColor = ColorPPPBlueLightest.ToHex
                Case Else
                    foreColor = ColorPPPBlue.ToHex
            End Select

            ' Only check max/days if it is a 'tip' and ensure time since last is done
            ' this timer is different to the timeout period i.e time tip is readable
            If {ToastMessageType.Tip, ToastMessageType.Settings}.Contains(messageType) Then
                ' On the first tip of a new day the counter resets and TipsLastShown is set to
                ' midnight. With TipsMaxMinsShownSinceLast at 30, a tip shown at 09:00 blocks
                ' others until after 09:30, and on a new day tips are blocked until after 00:30.
                If My.Settings.TipsDate <> Date.Today Then
                    My.Settings.TipsDate = Date.Today ' set to today
                    My.Settings.TipsCountToday = 0
                    My.Settings.TipsLastShown = Date.Today
                End If
                ' Admin mode skips both limits, but the tip is still counted and timed below.
                If Not My.Settings.TipsAdminMode AndAlso My.Settings.TipsCountToday >= My.Settings.TipsMaxPerDay Then
                    Return False ' exceeded value
                End If
                If Not My.Settings.TipsAdminMode AndAlso My.Settings.TipsLastShown.AddMinutes(My.Settings.TipsMaxMinsShownSinceLast) >= Date.Now Then
                    Return False
                End If
                ' Valid so play the game
                My.Settings.TipsCountToday += 1
                ' The counters are saved through the debounced path before the toast is shown, so
                ' they are updated even if ShowToast then returns False.
                My.Settings.TipsLastShown = Date.Now
                SaveMySettings()
            End If

            Return ShowToast(messageType, messageKey, titleKey, timeToAutoClose, backColor, foreColor, foreColorTitle, ButtonBackgroundHover, images, args)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>The toast itself is WPF: it stands in a method of its own so the checks above run everywhere.</summary>
    Private Shared Function ShowToast(messageType As ToastMessageType, messageKey As String, titleKey As String, timeToAutoClose As Integer, backColor As String, foreColor As String, foreColorTitle As String, ButtonBackgroundHover As String, images As Bitmap(), args As Object()) As Boolean
        Return ToastNotification.Show(messageType, messageKey, titleKey, timeToAutoClose,
              ToastNotification.ToastPosition.BottomRight, backColor, foreColor, foreColorTitle, ButtonBackgroundHover, 5, False, False, images, args)
    End Function

    Friend Shared Sub ResetNotificationsUsed()
        NotificationsUsed.Clear()
    End Sub

    ''' <summary>
    ''' Keyed by string with an integer per key; in this file it is only cleared, by
    ''' ResetNotificationsUsed.
    ''' </summary>
    Private Shared NotificationsUsed As Dictionary(Of String, Integer)

    '------------------------------------------------------------
    'CONSTANTS
    '------------------------------------------------------------



    Public Shared Function DownloadUrlsInParallel(urls As List(Of String)) As List(Of String)
        ' Each URL travels as the task state and is saved under a random file name in the temp
        ' folder, whose path is returned in the URL's place.
        Dim tasks = urls.[Select](Function(url) Task.Factory.StartNew(Function(state)
                                                                          Using client As WebClient = New WebClient()
                                                                              Dim myUrl As String = CType(state, String)
                                                                              ' Each task draws its own random suffix from
                                                                              ' GetRandom(100000, 999999), so files in one batch
                                                                              ' normally get different names.
                                                                              Dim myFile As String = Path.Combine(Path.GetTempPath(), $"MyFilename{GetRandom(100000, 999999)}.txt")
                                                                              client.DownloadFile(New Uri(myUrl), myFile)
                                                                              Return myFile
                                                                          End Using
                                                                      End Function, url)).ToArray()

        ' WaitAll blocks until every download ends and throws an AggregateException if any failed,
        ' so the caller gets either all paths, in the order of urls, or an exception.
        Task.WaitAll(tasks)
        Dim datas As List(Of String) = New List(Of String)()

        For Each downloadTask In tasks
            ' Result is the path of the file the URL was saved to.
            datas.Add(downloadTask.Result)
        Next

        Return datas
    End Function

    ''' <summary>
    ''' Creates the folder part of filename when it is missing; a bare file name gives an empty
    ''' directory (and a root path gives Nothing, which VB compares equal to ""), so both are left
    ''' alone.
    ''' </summary>
    Public Shared Sub CheckFolderExists(filename As String)
        Dim folderName = Path.GetDirectoryName(filename)
        If folderName <> "" Then
            If Not My.Computer.FileSystem.DirectoryExists(folderName) Then
                My.Computer.FileSystem.CreateDirectory(folderName)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates target's folder, then downloads url to it; it returns True, or logs and rethrows,
    ''' showing a box first only when showMsg is set. With async the call returns as soon as the
    ''' transfer has started, so True does not mean the file is complete.
    ''' </summary>
    Friend Shared Function DownloadFile(url As String, target As String, [async] As Boolean, Optional showMsg As Boolean = True) As Boolean

        Try
            CommonBL.SaveLog("DEBUG", LogType.LogError, "DownloadFile: Downloading " & url & " to " & target)

            CheckFolderExists(target)
            Using client As WebClient = New WebClient()
                If [async] Then
                    client.DownloadFileAsync(New Uri(url), target)
                Else
                    client.DownloadFile(New Uri(url), target)
                End If
            End Using
            Return True
        Catch ex As WebException
            If showMsg Then
                MyMsgBox(ex.Message & vbCrLf & vbCrLf & "Cannot access website or file not accessible for " & url)
            End If
            ' A WebException is logged only as DEBUG, which the type filter in SaveLog may drop,
            ' while other exceptions are logged as ERROR.
            CommonBL.SaveLog("DEBUG", LogType.LogError, "DownloadFile: WebException " & ex.ToString)
            Throw
        Catch ex As Exception
            If showMsg Then
                MyMsgBox(ex.Message)
            End If
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Downloads url as text and splits it into lines, accepting CRLF, LF or CR endings and
    ''' dropping blank lines; for example "a" CRLF CRLF "b" gives "a" and "b". On failure it returns
    ''' Nothing instead of throwing.
    ''' </summary>
    Friend Shared Function DownloadFile(url As String, Optional showErrors As Boolean = True) As String()
        Dim result As String

        Try
            Using client As WebClient = New WebClient()
                result = client.DownloadString(url)

                CommonBL.SaveLog("DEBUG", LogType.GalleryTools, "DownloadFile downloadString: " & result)
                Return result.Split({vbCrLf, vbLf, vbCr}, StringSplitOptions.RemoveEmptyEntries)
            End Using
        Catch ex As WebException
            If showErrors Then
                MyMsgBox(ex.Message & vbCrLf & vbCrLf & "Cannot access website or file not accessible for " & url)
            End If
            Return Nothing
        Catch ex As Exception
            If showErrors Then
                MyMsgBox(ex.Message)
            End If
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString)
            Return Nothing
        End Try
    End Function

    Public Shared Function UrlChecker(url As String) As Boolean

        ' https://www.codeproject.com/Questions/359043/How-do-I-check-if-URL-exists-or-not
        Dim uriResult As Uri = Nothing
        ' True only for a well-formed absolute http or https address; nothing is requested from
        ' the server.
        Dim result As Boolean = Uri.TryCreate(url, UriKind.Absolute, uriResult) AndAlso (uriResult.Scheme = Uri.UriSchemeHttp OrElse uriResult.Scheme = Uri.UriSchemeHttps)

        Return result
    End Function

    ''' <summary>
    ''' Decides whether a path can serve as a library source: it must be a file URI to an existing
    ''' folder in which GetFiles finds corporateGalleryPPTFile, shapesGalleryPPTFile or
    ''' settings-import.xml, checked in that order, unless allowEmptyDirectory accepts the folder
    ''' anyway.
    ''' </summary>
    Public Shared Function CanIterateFolder(uri As String, Optional showMsg As Boolean = False, Optional allowEmptyDirectory As Boolean = False) As Boolean
        Dim uriRep As Uri = Nothing
        Try
            uriRep = New Uri(uri)
            ' The diagnostics sit in their own Try because File.GetAttributes throws for a missing
            ' path, and that must not stop the checks below.
            Try
                SaveLog("DEBUG", LogType.GalleryTools, uriRep.ToString)
                SaveLog("DEBUG", LogType.GalleryTools, "Uri " & If(uriRep.IsUnc, "is", "is not") & " a UNC path")
                SaveLog("DEBUG", LogType.GalleryTools, "Uri " & If(uriRep.IsLoopback, "is", "is not") & " a local host")
                SaveLog("DEBUG", LogType.GalleryTools, "Uri " & If(uriRep.IsFile, "is", "is not") & " a file")
                SaveLog("DEBUG", LogType.GalleryTools, "Uri " & If(UrlChecker(uriRep.ToString), "is", "is not") & " a URL")
                SaveLog("DEBUG", LogType.GalleryTools, "Uri File.Exists " & My.Computer.FileSystem.CombinePath(uri, corporateGalleryPPTFile) & " " & File.Exists(My.Computer.FileSystem.CombinePath(uri, corporateGalleryPPTFile)))
                SaveLog("DEBUG", LogType.GalleryTools, "Uri Directory.Exists " & Directory.Exists(uri))
                SaveLog("DEBUG", LogType.GalleryTools, "Uri directory " & If((File.GetAttributes(uri.ToString) And FileAttributes.Directory) = FileAttributes.Directory, "exists", "doesn't exist") & " ")
            Catch ex As Exception
            End Try

            ' Applies if downloading from libraries
            If uriRep.IsFile Then
                If Directory.Exists(uri) Then
                    Dim iterator = GetFiles(uri, corporateGalleryPPTFile, True)
                    ' The first file found is enough, since the loop returns on its first item; an
                    ' empty result falls through to the next check.
                    For Each foundFile As FileInfo In iterator
                        CommonBL.SaveLog("DEBUG", LogType.GalleryTools, $"Found:{foundFile}")
                        Return True
                    Next

                    ' Corporate style library found
                    If GetFiles(uri, shapesGalleryPPTFile, True).Any() Then
                        Return True
                    End If

                    ' User library found
                    If GetFiles(uri, "settings-import.xml", False).Any() Then
                        Return True
                    End If

                    If allowEmptyDirectory Then
                        CommonBL.SaveLog("DEBUG", LogType.GalleryTools, "Found 3")
                        Return True
                    End If


                    If showMsg Then MyMsgBox($"To download Corporate Libraries, at least one {corporateGalleryPPTFile} file must exist within {vbCrLf}'{uri}' or a subfolder")

                    Return False
                Else
                    If showMsg Then MyMsgBox("Cannot access " & uri)
                    Return False
                End If
            Else
                ' Anything that is not a file URI, such as an http address, is rejected here.
                If showMsg Then MyMsgBox("Cannot use location " & uri)
                Return False
            End If
        Catch ex As Exception
            ' A malformed string makes New Uri throw, which lands here and ends in False.
            SaveLog("ERROR", LogType.LogError, "Can iterate " & ex.ToString)
        End Try
        Return False
    End Function

End Class
