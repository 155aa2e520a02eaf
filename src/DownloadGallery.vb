' Fetches from a server the list of galleries that are new or changed compared with the installed
' ones, turns that list into availability flags and selection lists, and downloads the chosen
' galleries asynchronously behind a progress bar. The constructor runs GetGalleryList, which posts
' the installed galleries as JSON and parses the reply into galItems, and then SetStatus, which
' derives the three Available flags from items modified after a cutoff. ShowGalleries turns
' galItems into a location-keyed dictionary for a mode, and that dictionary is what the download
' method hands to GalleryDownloadAsync, whose events update the shared progress bar and register
' the downloaded folders. Option Compare Text makes "=" string comparisons in this file
' case-insensitive.
Option Compare Text

Imports System.ComponentModel
Imports Newtonsoft.Json
Imports NetOffice.OfficeApi.Enums

Partial Public Class DownloadGallery
    Inherits Common.DefaultDialog

    Private WithEvents Httpclient As Net.WebClient

    Private Shared pbcommon As MyProgressBar
    Private targetPPTFile As String
    Private galleryPath As String

    ''' <summary>
    ''' One Gallery instance shared by every dialog; it reads the installed galleries for the
    ''' request and registers downloaded ones with the filter.
    ''' </summary>
    Private Shared galleryHelper As New Gallery
    ''' <summary>
    ''' Server list of galleries; stays Nothing when the request fails or the reply cannot be
    ''' parsed.
    ''' </summary>
    Protected Friend galItems() As GalleryItems

    ''' <summary>
    ''' After SetStatus, AvailableAllNew is True when every item modified after the cutoff is a new
    ''' gallery (also when there is none), AvailableNew when any such item is new, AvailableChange
    ''' when any such item has found changes.
    ''' </summary>
    Protected Friend AvailableAllNew As Boolean = True
    Protected Friend AvailableNew As Boolean = False
    Protected Friend AvailableChange As Boolean = False
    Public Event AllDownloadsCompleted As EventHandler

    Public Sub New(showMsg As Boolean, onlyChangesSinceUTC As DateTime)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Try
            ' GetGalleryList logs its own errors and returns Nothing, so a failed request still
            ' reaches SetStatus, which then leaves AvailableAllNew True and the other two False.
            galItems = GetGalleryList(showMsg)
            SetStatus(onlyChangesSinceUTC)

        Catch ex As Exception
            AvailableAllNew = False
            AvailableNew = False
            AvailableChange = False
            SetStatus(onlyChangesSinceUTC)
        End Try
    End Sub

    ''' <summary>
    ''' Example: cutoff T, item A new and modified after T, item B changed and modified after T,
    ''' item C modified before T; A sets AvailableNew, B sets AvailableChange and clears
    ''' AvailableAllNew, C is ignored.
    ''' </summary>
    Private Sub SetStatus(onlyChangesSinceUTC As DateTime)

        Dim galleryFilter = New Dictionary(Of String, CheckedListBox.GalleryData)

        Try
            AvailableAllNew = True
            AvailableNew = False
            AvailableChange = False

            If galItems IsNot Nothing Then
                For Each galItem As GalleryItems In galItems
                    Try
                        ' modified holds Unix seconds; an item modified exactly at the cutoff or
                        ' earlier leaves all flags untouched.
                        If CommonBL.UnixToDatetime(galItem.modified) > onlyChangesSinceUTC Then
                            ' new_gallery wins when both flags are set, so such an item never sets
                            ' AvailableChange.
                            If galItem.new_gallery = True Then
                                AvailableNew = True

                            ElseIf galItem.found_changes Then
                                AvailableChange = True
                                AvailableAllNew = False

                            Else
                                ' A recent item that is neither new nor changed still means not
                                ' everything is new.
                                AvailableAllNew = False

                            End If
                        End If
                    Catch ex As Exception
                        ' Per-item Try lets one bad timestamp be logged without stopping the
                        ' remaining items.
                        CommonBL.SaveLog("DEBUG", LogType.LogError, ex.ToString, False)
                    End Try
                Next
            End If
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' None matches no item in ShowGalleries, so it yields an empty dictionary.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(False)> _
    Protected Friend Enum GalleryMode
        None
        Add
        Update
        Both
    End Enum


    ''' <summary>
    '''   Returns the galleries to download for the given mode:
    '''   new galleries, galleries with found changes, or both
    ''' </summary>
    ''' <param name="mode"></param>
    ''' <returns></returns>
    Protected Friend Function ShowGalleries(mode As GalleryMode) As Dictionary(Of String, CheckedListBox.GalleryData)

        Dim galleryFilter = New Dictionary(Of String, CheckedListBox.GalleryData)

        Try
            If galItems IsNot Nothing Then
                For Each galItem As GalleryItems In galItems
                    Try
                        ' Both takes items with either flag, Add only new galleries, Update only
                        ' galleries with found changes.
                        If (mode = GalleryMode.Both AndAlso (galItem.new_gallery OrElse galItem.found_changes)) OrElse ((mode = GalleryMode.Add AndAlso galItem.new_gallery) OrElse (mode = GalleryMode.Update AndAlso galItem.found_changes)) Then
                            ' The gallery name becomes a folder under the data folder, so names
                            ' resolving outside it, such as "..\x", are logged and dropped.
                            If IsInsideDataFolder(galItem.name) Then
                                ' Keyed by server location; a duplicate location makes Add throw,
                                ' the inner Try logs it and the first entry is kept.
                                galleryFilter.Add(galItem.location, New CheckedListBox.GalleryData() With {
                                              .DisplayName = galItem.name,
                                              .DirectoryName = galItem.name,
                                              .Filesize = CommonBL.LocalNumberFormat(galItem.size)
                                              })
                            Else
                                CommonBL.SaveLog("DEBUG", LogType.GalleryTools, "ShowGalleries skipped gallery " & galItem.name, False)
                            End If
                        End If
                    Catch ex As Exception
                        CommonBL.SaveLog("DEBUG", LogType.LogError, ex.ToString, False)
                    End Try
                Next
            End If
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try

        Return galleryFilter
    End Function

    ''' <summary>
    ''' Example: base C:\D and name "..\E" give C:\E, which does not start with C:\D\, so False; an
    ''' empty name gives C:\D without the trailing separator, also False; invalid path characters
    ''' throw and return False.
    ''' </summary>
    Private Shared Function IsInsideDataFolder(directoryName As String) As Boolean
        Try
            Dim baseFolder As String = CommonBL.CommonDataFolder
            If String.IsNullOrEmpty(baseFolder) Then baseFolder = "."
            ' The appended separator stops a sibling such as C:\DX from matching base C:\D.
            Dim baseFull As String = IO.Path.GetFullPath(baseFolder).TrimEnd(IO.Path.DirectorySeparatorChar, IO.Path.AltDirectorySeparatorChar) & IO.Path.DirectorySeparatorChar
            Dim targetFull As String = IO.Path.GetFullPath(IO.Path.Combine(baseFolder, directoryName))
            Return targetFull.StartsWith(baseFull, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    '''   Sends the installed galleries to the server and returns the list of galleries available for download
    ''' </summary>
    ''' <remarks></remarks>
    Private Function GetGalleryList(Optional showMsg As Boolean = False) As GalleryItems()

        Dim result As GalleryItems() = Nothing
        Dim res As String

        Try


            Dim myrequest As New MyWebRequest()
            Dim galleryData As Dictionary(Of String, CheckedListBox.GalleryData) = galleryHelper.GetAllGalleries(False)

            'Don't allow foldername of Shapes Library or Corporate Library else it overwrites the library Path
            If galleryData.ContainsKey(CommonBL.shapesGalleryPathPPTFile) Then galleryData.Remove(CommonBL.shapesGalleryPathPPTFile)
            If galleryData.ContainsKey(CommonBL.corporateGalleryPathPPTFile) Then galleryData.Remove(CommonBL.corporateGalleryPathPPTFile)

            ' The installed galleries go out as a JSON object keyed by gallery path, sent as form
            ' field t.
            Dim json As String = JsonConvert.SerializeObject(galleryData)

            Dim Data As String = "t=" & json
            myrequest.Post(CommonBL.listGalleryURL, Data, "application/x-www-form-urlencoded")

            Dim httpOk As Boolean = False

            Try
                If Not IsNothing(myrequest.httpResponse) Then
                    httpOk = (myrequest.httpResponse.StatusCode = Net.HttpStatusCode.OK)
                    If httpOk Then
                        ' The reply must have at least three "|||"-separated parts; only the
                        ' middle one is JSON, e.g. "a|||[...]|||b" yields "[...]".
                        Dim res_arr() As String = myrequest.responseText.Split(New String() {"|||"}, StringSplitOptions.None)
                        If res_arr.Length >= 3 Then
                            res = res_arr(1)
                            Try
                                result = JsonConvert.DeserializeObject(Of GalleryItems())(res)
                                ' The raw list is cached only after it deserialized without error.
                                My.Settings.LastGalleryList = res
                            Catch ex As Exception
                                CommonBL.SaveLog("DEBUG", LogType.GalleryTools, "GetGalleryList" & ex.ToString, False)
                            End Try
                        End If
                    End If
                End If

                ' The message covers a missing response or a non-OK status; an OK reply with too
                ' few parts or bad JSON only returns Nothing.
                If Not httpOk Then
                    If showMsg Then
                        CommonBL.MyMsgBox("Cannot access quavevan.com to download shapes. " & vbNewLine & vbNewLine & "Ensure you have a network connection and not blocked via your firewall", vbExclamation, "", False, False)
                    End If
                End If

            Catch ex As Exception
                CommonBL.SaveLog("DEBUG", LogType.License, "GetGalleryList Exception, Status=:" & ex.ToString, False)
            End Try

        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, "GetGalleryList Exception " & ex.ToString, False)
        End Try

        Return result
    End Function


    ''' <summary>
    ''' Names queued by the download method in dictionary order; each per-file completion removes
    ''' the head entry, so Count is the number still pending.
    ''' </summary>
    Private Shared DownloadList As New List(Of String)
    Private Shared pb As MyProgressBar


    ''' <summary>
    ''' Final handler: collects the library file path inside each downloaded folder that stays
    ''' within the data folder, registers those paths with the filter, shows the pane, closes the
    ''' progress bar and re-raises the event to this dialog's listeners.
    ''' </summary>
    Private Sub DownloadCompleteAll(sender As Object, e As AsyncCompletedEventArgs)

        pb.PerformStep("Adding Library to filter")
        Dim downloadedFiles As New List(Of String)
        Dim download = TryCast(sender, GalleryDownloadAsync)
        ' The lambda always returns True, so All visits every entry and acts as a loop.
        download.FileData.All(Function(item)
                                       If IsInsideDataFolder(download.FileData.Item(item.Key).DirectoryName) Then
                                           Dim fldr = My.Computer.FileSystem.CombinePath(CommonBL.CommonDataFolder, download.FileData.Item(item.Key).DirectoryName)
                                           downloadedFiles.Add(My.Computer.FileSystem.CombinePath(fldr, CommonBL.corporateGalleryPPTFile))
                                       End If
                                       Return True
                                   End Function)
        galleryHelper.AddGalleriesToFilter(downloadedFiles, False)

        AddinCore.coreGalleryTools.PaneVisible = MsoTriState.msoTrue

        pb.PerformStep("Importing Library data ...")
        pb.CloseOnThread(CloseReason.None)
        RaiseEvent AllDownloadsCompleted(sender, e)
    End Sub

    Private Sub DownloadComplete(sender As Object, e As AsyncCompletedEventArgs)

        ' Removes the head entry whatever file finished, relying on one completion per queued
        ' name.
        DownloadList.RemoveAt(0)
        If DownloadList.Count = 0 Then
            pb.CloseOnThread(CloseReason.FormOwnerClosing)
        Else
            ' UserState is read late-bound; for a URI such as /x/y/My%20Lib/file.zip there are
            ' five segments, and segments(3) "My%20Lib/" is shown as "My Lib".
            If e.UserState IsNot Nothing AndAlso e.UserState.Task.Asyncstate.Segments.length = 5 Then
                pb.PerformStep(String.Format("Downloading {0}", e.UserState.Task.Asyncstate.segments(3).replace("%20", " ").replace("/", "")))
            Else
                pb.PerformStep(String.Format("{0} remaining", DownloadList.Count))
            End If
        End If

        ' A failed file is only logged; the remaining downloads keep running.
        If e.Error IsNot Nothing Then
            CommonBL.SaveLog("ERROR", LogType.LogError, e.Error.ToString, False)
        End If

        If e.Cancelled Then

        End If
    End Sub

    ''' <summary>
    ''' Starts the downloads and returns at once with the initial False; completion is reported
    ''' through DownloadComplete and DownloadCompleteAll.
    ''' </summary>
    Protected Friend Function DownloadValviLorGalleries(filelist As Dictionary(Of String, CheckedListBox.GalleryData)) As Boolean

        'Download a gallery's file if the file is found  on the server located in "QuaveVanDir/DefaultGalleryTitle/GalleryZipFileName"
        Dim success As Boolean = False

        Try
            pb = New MyProgressBar
            pb.ControlBox = True
            pb.Text = "Downloading new shapes and slides ..."
            pb.Show()

            DownloadList.Clear()
            ' The Sum lambda is what fills DownloadList; the Maximum it computes is replaced by
            ' the next statement.
            pb.ProgressBar.Maximum = (filelist.Sum(Function(x)
                                                       DownloadList.Add(x.Value.DirectoryName)
                                                       Return x.Value.Filesize
                                                   End Function) * 1024 * 1024)
            ' One step per file plus room for the extra status steps taken here and in the final
            ' handler.
            pb.ProgressBar.Maximum = filelist.Count + 3

            ' An empty filelist makes First throw; the catch logs it, no download starts and the
            ' progress bar stays open.
            pb.PerformStep(String.Format("Downloading {0}", filelist(filelist.Keys.First).DisplayName))

            Dim syncClient As New GalleryDownloadAsync(filelist)

            ' Handlers are attached before DownloadAsync so no completion event is raised before
            ' they exist.
            AddHandler syncClient.DownloadCompleted, AddressOf DownloadComplete
            AddHandler syncClient.AllDownloadsCompleted, AddressOf DownloadCompleteAll
            syncClient.DownloadAsync()
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try

        Return success
    End Function

    ''' <summary>
    ''' Shape of one server list entry; OptIn binds only fields marked JsonProperty, modified is
    ''' Unix seconds and size is formatted before display.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(False)> _
    <JsonObject(MemberSerialization:=MemberSerialization.OptIn)> _
    Public Class GalleryItems
        <JsonProperty> _
        Public name As String
        <JsonProperty> _
        Public location As String
        <JsonProperty> _
        Public modified As Integer
        <JsonProperty> _
        Public size As String
        <JsonProperty> _
        Public new_gallery As Boolean
        <JsonProperty> _
        Public found_changes As Boolean
    End Class

End Class
