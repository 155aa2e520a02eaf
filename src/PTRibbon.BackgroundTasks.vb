Option Compare Text
Imports System.Threading
Imports System.Runtime.InteropServices
Imports PowerPoint = NetOffice.PowerPointApi
Imports System.Drawing

Imports System.Drawing.Imaging
Imports NetOffice.PowerPointApi.Enums
Imports NetOffice.OfficeApi.Enums
Imports System.IO
Imports System.Net
Imports QuaveVan.Constants
Imports QuaveVan.Features

Imports System.Threading.Tasks

Partial Public Class PTRibbon
    Implements System.IDisposable

    ' Cancellation tokens
#Region " Background processes "

#Region " New version check "
    ''' <summary>
    ''' Updates every file named in filelist in place. Each key is a file name under MasterDLLFolder
    ''' and each value is the source handed to DownloadFile. Each file is downloaded to a ".new"
    ''' copy, the current file is renamed to a timestamped backup, and then the ".new" copy takes
    ''' the original name. Success clears the retry state and calls CleanOldVersions. Failure calls
    ''' UndoCopy. The result is True only if every file was swapped.
    ''' </summary>
    Private Function InlineDownloadAndUpgrade(filelist As Dictionary(Of String, String), showMsg As Boolean, foregroundProcess As Boolean) As Boolean
        Dim filesToUpgrade As Dictionary(Of String, String).Enumerator
        ' One suffix (a dot plus 14 digits from yyyyMMddHHmmss) names everything this run creates.
        ' For key "a.dll", the download is "a.dll<suffix>.new" and the backup is "a.dll<suffix>".
        ' UndoCopy and CleanOldVersions find the files by this same suffix.
        Dim NewProcessed As String = "." & DateTime.Now.ToString("yyyyMMddHHmmss")
        Dim OK As Boolean = True
        Dim dlPath As String = My.Computer.FileSystem.CombinePath(CommonBL.MasterDLLFolder, "output" & NewProcessed)
        ' The writability test creates and deletes "output<suffix>" in the master folder. If it
        ' fails, the method returns before any progress form or download.
        If Not AreInstalledFilesWritable(dlPath, foregroundProcess) Then Return False
        Using fpgb As New MyProgressBar
            Try
                fpgb.ControlBox = False
                fpgb.Text = "New software version check"
                ' There is one step per file plus the final step after the loop.
                fpgb.ProgressBar.Maximum = filelist.Count + 1
                If foregroundProcess Then fpgb.Show()
                fpgb.Label = "Checking for updates ..."
                filesToUpgrade = filelist.GetEnumerator()
                While filesToUpgrade.MoveNext
                    Dim proccFile = filesToUpgrade.Current
                    Dim oldPath As String = My.Computer.FileSystem.CombinePath(CommonBL.MasterDLLFolder, proccFile.Key)
                    Dim newPath As String = My.Computer.FileSystem.CombinePath(CommonBL.MasterDLLFolder, proccFile.Key & NewProcessed & ".new")
                    Dim oldNew As String = proccFile.Key & NewProcessed
                    ' A leftover ".new" from a run in the same second is removed so the download
                    ' starts fresh.
                    If My.Computer.FileSystem.FileExists(newPath) Then My.Computer.FileSystem.DeleteFile(newPath)
                    If foregroundProcess Then fpgb.ProgressBar.PerformStep()
                    ' A failed download stops the loop. Files not yet reached are untouched, and
                    ' UndoCopy restores the ones already swapped.
                    If Not CommonBL.DownloadFile(proccFile.Value, newPath, False, False) Then
                        OK = False : Exit While
                    Else
                        'rename old file
                        If My.Computer.FileSystem.FileExists(oldPath) Then
                            ' RenameFile logs and swallows its own errors, so success is judged
                            ' only by whether the source path still exists.
                            RenameFile(oldPath, CommonBL.MasterDLLFolder & "\" & oldNew)
                            If My.Computer.FileSystem.FileExists(oldPath) Then OK = False : Exit While
                        End If
                        'then move the new one to the old filename
                        If My.Computer.FileSystem.FileExists(newPath) Then
                            RenameFile(newPath, CommonBL.MasterDLLFolder & "\" & proccFile.Key)
                            If My.Computer.FileSystem.FileExists(newPath) Then OK = False : Exit While
                        Else
                            ' DownloadFile reported success, but no file arrived, so the run
                            ' counts as failed.
                            OK = False : Exit While
                        End If
                    End If
                End While
                If foregroundProcess Then fpgb.ProgressBar.PerformStep()
                If OK Then
                    My.Settings.upgradePendingDownloadRetries = 0
                    My.Settings.upgradePendingDownloadReset = Nothing
                    ' Passing this run's suffix keeps this run's backups and deletes older
                    ' timestamped files.
                    CleanOldVersions(filelist, CommonBL.MasterDLLFolder, NewProcessed)
                Else
                    UpdateFailedRetries()
                    UndoCopy(filelist, CommonBL.MasterDLLFolder, NewProcessed)
                End If
            Catch ex As WebException
                ' A web error is logged and undone but not counted in
                ' upgradePendingDownloadRetries.
                CommonBL.SaveLog("DEBUG", LogType.Config, "InlineDownloadAndUpgrade:" & ex.ToString, False)
                OK = False
                UndoCopy(filelist, CommonBL.MasterDLLFolder, NewProcessed)
            Catch ex As Exception
                CommonBL.SaveLog("DEBUG", LogType.Config, "InlineDownloadAndUpgrade Undoing copy", False)
                UpdateFailedRetries()
                OK = False
                'revert to old files
                UndoCopy(filelist, CommonBL.MasterDLLFolder, NewProcessed)
                ' Unlike the steps inside the loop, this step runs whether or not the form is
                ' shown.
                fpgb.ProgressBar.PerformStep()
                CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
                CommonBL.SaveLog("DEBUG", LogType.Config, "InlineDownloadAndUpgrade Returning false", False)
            End Try
        End Using
        Return OK
    End Function

    ''' <summary>
    ''' MoveFile overwrites an existing target. newPath must be a full path. Errors are only logged,
    ''' so callers check afterwards whether oldPath still exists.
    ''' </summary>
    Public Sub RenameFile(oldPath As String, newPath As String)
        Try
            CommonBL.CheckFolderExists(newPath)
            My.Computer.FileSystem.MoveFile(oldPath, newPath, True)
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub
    ''' <summary>
    ''' Check if version and strategy files are writable, and if So whether retry period has expired
    ''' </summary>
    Private Function AreInstalledFilesWritable(testOutputFile As String, foregroundRequest As Boolean) As Boolean
        ' Background checks stop once installedFilesWritable is False. A foreground request always
        ' goes on to the write test.
        Try
            If Not My.Settings.installedFilesWritable AndAlso Not foregroundRequest Then
                Return False
            End If
            ' The test runs while retries are below MaxFailedWriteFolderRetries, or at or above it
            ' once upgradePendingDownloadReset has passed, or for any foreground request. For
            ' example, with a limit of 3, a count of 2 is tested, but a count of 3 waits for the
            ' reset date.
            If My.Settings.upgradePendingDownloadRetries < CommonBL.MaxFailedWriteFolderRetries Or
                (My.Settings.upgradePendingDownloadRetries >= CommonBL.MaxFailedWriteFolderRetries AndAlso
                Not IsNothing(My.Settings.upgradePendingDownloadReset) AndAlso
                DateTime.Compare(DateTime.Now, My.Settings.upgradePendingDownloadReset) > 0) Or foregroundRequest Then
                ' Opening in append mode creates the file when missing. A folder that cannot be
                ' written throws into the Catch, which counts a failed retry.
                Using file As IO.StreamWriter = New IO.StreamWriter(testOutputFile, True)
                    file.WriteLine(" ")
                End Using
                If My.Computer.FileSystem.FileExists(testOutputFile) Then My.Computer.FileSystem.DeleteFile(testOutputFile)
                Return True
            End If
            Return False
        Catch ex As Exception
            UpdateFailedRetries()
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Each failure adds one. Only the failure that makes the count equal
    ''' MaxFailedWriteFolderRetries sets the reset date to MaxDaysBeforeAutoRetryFailed days ahead
    ''' and marks the files unwritable. Later failures leave that date as it is.
    ''' </summary>
    Private Sub UpdateFailedRetries()
        My.Settings.upgradePendingDownloadRetries += 1
        If My.Settings.upgradePendingDownloadRetries = CommonBL.MaxFailedWriteFolderRetries Then
            My.Settings.upgradePendingDownloadReset = New Date
            My.Settings.upgradePendingDownloadReset = DateTime.Now.AddDays(CommonBL.MaxDaysBeforeAutoRetryFailed)
            My.Settings.installedFilesWritable = False
        End If
    End Sub

    ''' <summary>
    ''' Deletes timestamped copies ("*.dll." followed by the current century). With a suffix, every
    ''' match not ending in it is deleted. With an empty suffix, matches at least 3 minutes old are
    ''' deleted. A Nothing filelist becomes one dummy entry so the scan still runs.
    ''' </summary>
    Public Sub CleanOldVersions(filelist As Dictionary(Of String, String), masterFolder As String, timestampSuffix As String)
        Try
            ' The first two digits of the year, for example "20", restrict the pattern to names
            ' with a timestamp suffix. Plain "*.dll" files are left alone.
            Dim year = Left(Date.Now.ToString("yyyy"), 2)
            Dim timeMins As Integer = -3
            Dim findLatestNotThis As Boolean = True
            If filelist Is Nothing Then
                filelist = New Dictionary(Of String, String)
                filelist.Add("*.dll", "")
                findLatestNotThis = True
            End If
            For Each flName In filelist
                'final check so that we are not picking up something stupid
                'e.g. picking version file instead of file.dll of same name
                Dim fl2 As IO.FileInfo() = CommonBL.GetFiles(masterFolder, "*.dll." & year & "*", True)
                Dim files = (From x As IO.FileInfo In fl2 Order By x.CreationTime)
                If files IsNot Nothing AndAlso files.Count >= CInt(findLatestNotThis) Then
                    For i As Integer = 0 To files.Count - 1
                        Dim FileToDelete As IO.FileInfo = files(i)
                        ' A file that cannot be deleted, for example one in use, is skipped so the
                        ' remaining files are still cleaned.
                        Try
                            If timestampSuffix <> "" AndAlso
                                Not FileToDelete.Name.EndsWith(timestampSuffix) Then
                                My.Computer.FileSystem.DeleteFile(FileToDelete.FullName)
                            ElseIf timestampSuffix = "" Then
                                If FileToDelete.CreationTime <= Date.Now.AddMinutes(timeMins) Then
                                    My.Computer.FileSystem.DeleteFile(FileToDelete.FullName)
                                End If
                            End If
                        Catch ex As Exception
                        End Try
                    Next
                End If
            Next
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' Reverses InlineDownloadAndUpgrade for each key. Each file is handled on its own, and errors
    ''' are logged before the next file.
    ''' </summary>
    Public Sub UndoCopy(filelist As Dictionary(Of String, String), masterFolder As String, timestampSuffix As String)
        For Each flName In filelist
            Try
                Dim curFile As String = My.Computer.FileSystem.CombinePath(masterFolder, flName.Key)
                Dim newFile As String = My.Computer.FileSystem.CombinePath(masterFolder, flName.Key & timestampSuffix & ".new")
                Dim oldFile As String = My.Computer.FileSystem.CombinePath(masterFolder, flName.Key & timestampSuffix)
                'revert old file back to filename 
                If My.Computer.FileSystem.FileExists(curFile) Then
                    'original file already copied to new location
                    If My.Computer.FileSystem.FileExists(oldFile) Then
                        My.Computer.FileSystem.DeleteFile(curFile)
                        My.Computer.FileSystem.RenameFile(oldFile, flName.Key)
                    End If
                Else
                    ' The current name is missing, because the swap stopped between its two
                    ' renames. The backup is restored if present, otherwise the downloaded ".new"
                    ' file takes the name.
                    If My.Computer.FileSystem.FileExists(oldFile) Then
                        My.Computer.FileSystem.RenameFile(oldFile, flName.Key)
                    ElseIf My.Computer.FileSystem.FileExists(newFile) Then
                        My.Computer.FileSystem.RenameFile(newFile, flName.Key)
                    End If
                End If
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
            End Try
        Next
    End Sub

#End Region

    Public Sub resetMySettings()
        ' ClearLicense runs only after the user confirms with OK.
        If CommonBL.MyMsgBox("Remove current user details?", MsgBoxStyle.OkCancel, "", False, False) = MsgBoxResult.Ok Then
            ClearLicense(False)
        End If
    End Sub

    ''' <summary>
    ''' Moves the selected slides to the end of the presentation. The first time, it adds a grey
    ''' "Appendix" divider slide in front of them, tagged so later calls reuse it. It then selects
    ''' the slide just before the first moved one.
    ''' </summary>
    Public Sub SendToAppendix()
        Try
            Dim appendixexists As Boolean = False
            If Not CommonBL.CheckWindowIsOpen(False, True, False) Then Exit Sub
            Try
                ' SlideRange throws when the selection holds no slides, so the Catch shows the
                ' same message as a zero count.
                If app.ActiveWindow.Selection.SlideRange.Count = 0 Then
                    CommonBL.MyMsgBox("Please first select a slide to move to the appendix", MsgBoxStyle.Information, "", False, False)
                    Exit Sub
                End If
            Catch ex As Exception
                CommonBL.MyMsgBox("Please first select a slide to move to the appendix", MsgBoxStyle.Information, "", False, False)
                Exit Sub
            End Try

            Dim slidecount As Integer, selectioncount As Integer, j As Integer, selslide As Integer
            slidecount = app.ActivePresentation.Slides.Count
            selectioncount = app.ActiveWindow.Selection.SlideRange.Count
            ' 9999 starts above any real slide index, so the loop leaves the lowest selected
            ' index.
            selslide = 9999
            Dim ar = app.ActiveWindow.Selection.SlideRange.Count
            For j = 1 To ar
                'find the lowest slide index
                If app.ActiveWindow.Selection.SlideRange(j).SlideIndex < selslide Then
                    selslide = app.ActiveWindow.Selection.SlideRange(j).SlideIndex
                End If
            Next
            ' Moving the range to the last position puts the selected slides at the end. For
            ' example, 2 selected slides out of 10 become slides 9 and 10.
            app.ActiveWindow.Selection.SlideRange.MoveTo(slidecount)
            For j = 1 To app.ActivePresentation.Slides.Count
                If app.ActivePresentation.Slides(j).Tags.Count > 0 Then
                    ' Option Compare Text makes this tag comparison case-insensitive.
                    If app.ActivePresentation.Slides(j).Tags("APPENDIX") = "TRUE" Then appendixexists = True
                End If
            Next
            If Not appendixexists Then
                Dim appSld As PowerPoint.Slide
                ' slidecount - selectioncount + 1 is where the first moved slide now sits. With 10
                ' and 2 that is 9, so the divider comes at 9 and the moved slides shift to 10 and
                ' 11.
                appSld = app.ActivePresentation.Slides.Add(slidecount - selectioncount + 1, PowerPoint.Enums.PpSlideLayout.ppLayoutTitleOnly)
                Dim t = app.ActivePresentation.PageSetup.SlideWidth
                Dim h = app.ActivePresentation.PageSetup.SlideHeight
                Dim myHeight As Integer = 80
                ' A full-width band 80 points high, vertically centred. On a 540-point slide the
                ' top is 230.
                With appSld.Shapes.AddShape(MsoAutoShapeType.msoShapeRectangle, 0, (h - myHeight) / 2, t, myHeight)
                    .TextFrame2.TextRange.Text = "Appendix"
                    .TextFrame2.TextRange.Font.Bold = True
                    .TextFrame2.MarginLeft = 50
                    .TextFrame2.VerticalAnchor = MsoVerticalAnchor.msoAnchorMiddle
                    .Fill.Solid()
                    .Fill.ForeColor.RGB = RGB(191, 191, 191)
                    .Line.Visible = MsoTriState.msoFalse
                    .TextFrame.TextRange.ParagraphFormat.Alignment = PpParagraphAlignment.ppAlignLeft
                End With
                appSld.Tags.Add("APPENDIX", "TRUE")
            End If
            ' selslide - 1 is the slide that preceded the selection. When slide 1 was selected,
            ' slide 1 is selected.
            If selslide > 1 Then
                app.ActivePresentation.Slides.Range(selslide - 1).Select()
            Else
                app.ActivePresentation.Slides.Range(1).Select()
            End If
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            ' Runs on every exit, including the early ones, so each use is logged.
            CommonBL.SaveLog("Send To Appendix", LogType.Ribbon, "", False)
        End Try
    End Sub


    Protected Friend Function GetSelectedCell(ByVal oTabl As PowerPoint.Table) As PowerPoint.Cell
        'This function returns the selected cell. CurrentShape should equal the table
        'NOTE: you may select as many cells as you want, but this function only
        'registers the first selected cell
        Dim i As Integer, j As Integer

        Try
            ' Columns form the outer loop. A selected cell in an earlier column is returned before
            ' one in a later column, whatever its row. Cells that throw on Selected are skipped.
            For i = 1 To oTabl.Columns.Count
                For j = 1 To oTabl.Columns(i).Cells.Count
                    Try
                        If Not IsError(oTabl.Columns(i).Cells(j).Selected) Then
                            If oTabl.Columns(i).Cells(j).Selected = True Then
                                Return oTabl.Columns(i).Cells(j)
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                Next
            Next
            Return Nothing
        Catch ex As Exception

            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
            Return Nothing
        End Try
    End Function

#Region "App Handlers"

    ''' <summary>
    ''' Each step writes a debug line, so the log shows how far the close handling got. An exception
    ''' skips the later steps, including saving settings. The ?. calls skip tools that do not exist.
    ''' </summary>
    Private Sub App_PresentationCloseFinalEvent(Pres As PowerPoint.Presentation) Handles app.PresentationCloseFinalEvent
        Dim msg = "App_PresentationCloseFinalEvent - start"
        CommonBL.WriteDebug(msg)
        Try
            InvalidateWrapper()
            msg = "App_PresentationCloseFinalEvent - ribbon invalidated"
            CommonBL.WriteDebug(msg)
            AddinCore.coreShapeTools?.ClearNavigationHistory(True)
            msg = "App_PresentationCloseFinalEvent - cleared nav"
            CommonBL.WriteDebug(msg)
            AddinCore.coreColorTools?.PresentationClosed()
            msg = "App_PresentationCloseFinalEvent - cleared rules"
            CommonBL.WriteDebug(msg)
            CommonBL.SaveMySettings(True)
            msg = $"App_PresentationCloseFinalEvent - settings saved {My.Settings.GuidesSetsJson?.Length}"
            CommonBL.WriteDebug(msg)
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
        msg = "App_PresentationCloseFinalEvent - end"
        CommonBL.WriteDebug(msg)
    End Sub

    ''' <summary>
    ''' Refreshes the navigation buttons after a sync, ignores any error, and records the elapsed
    ''' time.
    ''' </summary>
    Private Sub app_PresentationSyncEvent(Pres As PowerPoint.Presentation, SyncEventType As MsoSyncEventType) Handles app.PresentationSyncEvent
        Dim sw = Stopwatch.StartNew
        Try
            If AddinCore.coreShapeTools IsNot Nothing Then AddinCore.coreShapeTools.UpdateNavButtons()
        Catch ex As Exception

        End Try
        Painter.PerfMonitor.AddTime(System.Reflection.MethodBase.GetCurrentMethod.Name, sw.ElapsedMilliseconds)
    End Sub

    Private Sub app_AfterDragDropOnSlideEvent(Sld As PowerPoint.Slide, X As Single, Y As Single) Handles app.AfterDragDropOnSlideEvent
        Dim sw = Stopwatch.StartNew
        Painter.PerfMonitor.AddTime(System.Reflection.MethodBase.GetCurrentMethod.Name, sw.ElapsedMilliseconds)
    End Sub

    ''' <summary>
    ''' Turning the no-fly zone off and hiding every task pane keeps selection alerts from firing
    ''' during the slide show.
    ''' </summary>
    Private Sub app_SlideShowBeginEvent(Wn As PowerPoint.SlideShowWindow) Handles app.SlideShowBeginEvent
        NoFlyZone.Disable(False, False, NoFlyZone.DisablePrompt.Presenter)
        'disable all selection alerts (to avoid incorrect boundary alerts when dragging onto disabled NFZ)
        AddinCore.HideAllTaskPanes()
    End Sub

    Private Sub app_SlideShowEndEvent(Pres As PowerPoint.Presentation) Handles app.SlideShowEndEvent
    End Sub

#End Region
    ''' <summary>
    ''' Run Background Processes
    ''' </summary>
    Friend Sub RunBackgroundProcesses()
        ' Creates both token sources. This task uses only _cts2, whose cancellation ends the wait
        ' with OperationCanceledException before the update check runs.
        Try
            _cts1 = New CancellationTokenSource()
            _token1 = _cts1.Token
            _cts2 = New CancellationTokenSource()
            _token2 = _cts2.Token

            'version check
            Try
                ' The task is not awaited, so its own Try swallows failures. The outer Catch logs
                ' only errors from starting it.
                Task.Run(Async Function()
                             Try
                                 If CommonBL.IsAdminEmail("") Then
                                     ' Admin users wait 60000 ms before the check, everyone else
                                     ' 300000 ms.
                                     Await Task.Delay(60 * 1000, _cts2.Token)
                                 Else
                                     Await Task.Delay(5 * 60 * 1000, _cts2.Token)
                                 End If
                                 CheckForUpdates(True, False, False, "")
                                 ' Cleared once the check has run.
                                 _cts2 = Nothing
                             Catch ex As OperationCanceledException
                             Catch ex As Exception
                             End Try
                         End Function)
            Catch ex As Exception
                CommonBL.SaveLog("DEBUG", LogType.LogError, ex.ToString, False)
            End Try

        Catch ex As COMException

        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub
#End Region

End Class
