Option Compare Text

Imports System.ComponentModel
Imports System.IO
Imports System.IO.Compression
Imports System.Threading

''' <summary>
''' Downloads library zip files one after the other (FileData: download address -> library) with
''' FileCatelog.DownloadClient and unpacks each into its library folder under the data folder.
''' DownloadCompleted is raised after each file (UserState.Task.AsyncState is the address as a
''' Uri) and AllDownloadsCompleted after the last, on the thread that called DownloadAsync, as
''' WebClient does.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class GalleryDownloadAsync
    ''' <summary>
    ''' Maps each download address (parsed as a Uri for the event state) to the entry whose
    ''' DirectoryName names the target folder under CommonBL.CommonDataFolder.
    ''' </summary>
    Public FileData As Dictionary(Of String, CheckedListBox.GalleryData)
    Public Event DownloadCompleted As AsyncCompletedEventHandler
    Public Event AllDownloadsCompleted As AsyncCompletedEventHandler

    Public Sub New(fileData As Dictionary(Of String, CheckedListBox.GalleryData))
        Me.FileData = fileData
    End Sub

    Public Sub DownloadAsync()
        ' Captured on the calling thread before Task.Run, so the events can be marshalled back to
        ' it; with no context, handlers run on the worker thread instead.
        Dim context As SynchronizationContext = SynchronizationContext.Current
        Dim raise = Sub(allDone As Boolean, e As AsyncCompletedEventArgs)
                        Dim d As SendOrPostCallback = Sub(state)
                                                          If allDone Then
                                                              RaiseEvent AllDownloadsCompleted(Me, e)
                                                          Else
                                                              RaiseEvent DownloadCompleted(Me, e)
                                                          End If
                                                      End Sub
                        Try
                            ' Send is synchronous, so the worker waits for the handlers to finish
                            ' before starting the next download; any exception from a handler is
                            ' logged here and the loop carries on.
                            If context Is Nothing Then d(Nothing) Else context.Send(d, Nothing)
                        Catch ex As Exception
                            CommonBL.SaveLog("ERROR", LogType.GalleryTools, "GalleryDownloadAsync " & ex.ToString, False)
                        End Try
                    End Sub
        Task.Run(Sub()
                     Dim client As New FileCatelog.DownloadClient()
                     ' ToList takes a snapshot, so iterating does not depend on later changes to
                     ' FileData.
                     For Each item In FileData.ToList()
                         Dim state As New TaskCompletionSource(Of Boolean)(New Uri(item.Key))
                         Dim err As Exception = Nothing
                         Try
                             Dim folder As String = Path.Combine(CommonBL.CommonDataFolder, item.Value.DirectoryName)
                             Dim zipFile As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName() & ".zip")
                             ' Wait blocks this worker thread until the file is on disk; a failure
                             ' surfaces as an AggregateException, which the catch below unwraps.
                             client.DownloadFileAsync(item.Key, New Progress(Of Double), CancellationToken.None, zipFile).Wait()
                             Directory.CreateDirectory(folder)
                             Using zip = System.IO.Compression.ZipFile.OpenRead(zipFile)
                                 For Each entry In zip.Entries
                                     ' Entries with an empty Name are folder entries and are
                                     ' skipped; only the bare file name is kept, so files with the
                                     ' same name from different zip subfolders overwrite each
                                     ' other and the last one wins.
                                     If entry.Name <> "" Then entry.ExtractToFile(Path.Combine(folder, entry.Name), True)
                                 Next
                             End Using
                             File.Delete(zipFile)
                             state.SetResult(True)
                         Catch ex As Exception
                             err = If(TypeOf ex Is AggregateException, ex.InnerException, ex)
                             state.SetResult(False)
                         End Try
                         ' Raised once per item, whether it succeeded or failed; Cancelled is
                         ' always False.
                         raise(False, New AsyncCompletedEventArgs(err, False, state))
                     Next
                     ' Carries no error even if some files failed, so callers must check each
                     ' DownloadCompleted event.
                     raise(True, New AsyncCompletedEventArgs(Nothing, False, Nothing))
                 End Sub)
    End Sub
End Class
