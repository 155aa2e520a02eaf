' Migrates a legacy colour palette setting into the newer palette-variation format, and uploads
' add-in data as a multipart form. ExportSettings sends a Contents value to one of two background
' workers. Each worker's DoWork copies and clears shared pending fields, then SaveAndBackup builds
' palette, settings and beta parts and posts them in one request. The completed handlers restart a
' worker when a request arrived during its run, so later calls collapse into at most one queued
' run per worker with the latest values. The rest covers startup logging, version comparisons and
' COM add-in connection checks, and Option Compare Text makes = and <> on strings here
' case-insensitive.
Option Compare Text
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Net.Http
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Threading.Tasks
Imports System.Windows.Forms
Imports System.Xaml
Imports System.Xml
Imports QuaveVan.My
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Serialization
Imports Xceed.Wpf.Toolkit
Imports PowerPoint = NetOffice.PowerPointApi

Partial Public Class AddinCore

#Region "Run when file is loaded to set starting values"

    ''' <summary>
    ''' Runs when an old-style Palette string exists but PaletteVariations is still empty, or
    ''' whenever force is set; because VB treats Nothing = "" as true, a Nothing PaletteVariations
    ''' also counts as empty. The palette is loaded and its flags and the toolbar expand settings
    ''' are derived from it. It is then saved, the default palette is stored as XML, and the live
    ''' palette is refreshed if a tools instance exists. Last, the palette is queued for upload.
    ''' </summary>
    Protected Friend Shared Sub ConvertOldColorPaletteToNew(force As Boolean)
        If (My.Settings.Palette IsNot Nothing AndAlso My.Settings.Palette <> "" AndAlso My.Settings.PaletteVariations = "") OrElse force Then
            CommonBL.WriteDebug("GetPalette Convert old to new 1")
            Dim new1 = ColorTaskpane.BL.CoreColorTools.GetPalette(My.Settings.Palette)
            ' The count is taken from the list as loaded, before UpdateColors runs, and it drives
            ' the thresholds below.
            Dim colorCount = new1.List.Count
            ' Switched on before UpdateColors, then overwritten after grouping by whether any
            ' Theme item exists.
            new1.ShowThemeColors = True
            new1.UpdateColors(Nothing, GUI.Palette.ResetMode.None, True)
            ' Groups items by type and counts each group, but only key presence is used: standard
            ' colours show when any Standard2 item exists, and theme colours when any Theme item
            ' exists.
            Dim grouped = new1.List.GroupBy(Function(item As GUI.PaletteItem)
                                                Return item.Type
                                            End Function).ToDictionary(Function(group As IGrouping(Of GUI.PaletteItemType, GUI.PaletteItem))
                                                                           Return group.Key
                                                                       End Function, Function(group As IGrouping(Of GUI.PaletteItemType, GUI.PaletteItem))
                                                                                         Return group.Count
                                                                                     End Function)
            new1.ShowStandardColors = grouped.ContainsKey(GUI.PaletteItemType.Standard2)
            new1.ShowThemeColors = grouped.ContainsKey(GUI.PaletteItemType.Theme)
            ' A locked palette turns off reordering in the toolbar.
            My.Settings.ColorToolbarAllowReordering = Not new1.IsLocked
            ' Three bands by colour count, with larger palettes hiding more theme rows. For
            ' example, 45 colours hide shades and tints, 35 hide only shades, and 25 show accents
            ' with both shades and tints. Text/background tints stay off in every band.
            If colorCount > 40 Then
                My.Settings.ColorToolbarExpandThemeShowAccent1to6 = True
                My.Settings.ColorToolbarExpandThemeShowAccentShades = False
                My.Settings.ColorToolbarExpandThemeShowAccentTints = False
                My.Settings.ColorToolbarExpandThemeShowTextBackground = True
                My.Settings.ColorToolbarExpandThemeShowTextBackgroundTints = False
                My.Settings.ColorToolbarExpandThemeShowTextBackgroundTints = False
            ElseIf colorCount > 30 Then
                My.Settings.ColorToolbarExpandThemeShowAccent1to6 = True
                My.Settings.ColorToolbarExpandThemeShowAccentShades = False
                My.Settings.ColorToolbarExpandThemeShowAccentTints = True
                My.Settings.ColorToolbarExpandThemeShowTextBackground = True
                My.Settings.ColorToolbarExpandThemeShowTextBackgroundTints = False
                My.Settings.ColorToolbarExpandThemeShowTextBackgroundTints = False
            Else
                My.Settings.ColorToolbarExpandThemeShowAccent1to6 = True
                My.Settings.ColorToolbarExpandThemeShowAccentShades = True
                My.Settings.ColorToolbarExpandThemeShowAccentTints = True
                My.Settings.ColorToolbarExpandThemeShowTextBackground = True
                My.Settings.ColorToolbarExpandThemeShowTextBackgroundTints = False
                My.Settings.ColorToolbarExpandThemeShowTextBackgroundTints = False
            End If
            new1.Save(True)
            ' The default palette is converted only when one is stored. It is kept as an XML
            ' string rather than going through Save, and settings are persisted at once.
            If My.Settings.PaletteDefault IsNot Nothing AndAlso My.Settings.PaletteDefault <> "" Then
                CommonBL.WriteDebug("GetPalette Convert old to new 2")
                Dim new2 = ColorTaskpane.BL.CoreColorTools.GetPalette(My.Settings.PaletteDefault)
                My.Settings.PaletteVariationsDefault = XmlTools.ToXmlString(new2)
                CommonBL.SaveMySettings(False)
            End If
            ' Skipped when no tools instance exists; the converted palette has already been saved
            ' above either way.
            If coreColorTools IsNot Nothing Then
                coreColorTools.InitializePalette()
                coreColorTools.RefreshPalette(True, False, False)
            End If
            ' Palette alone does not carry both settings flags, so this request goes to worker 2,
            ' and force passes through to SaveAndBackup.
            ExportSettings(Contents.Palette, True)
        End If
    End Sub

#End Region

#Region "Export Settings to disk"

    ''' <summary>
    ''' Two independent workers: worker 1 takes the combined settings export and worker 2 everything
    ''' else, so one can run while the other is busy.
    ''' </summary>
    Private Shared WithEvents BackgroundWorker1 As New BackgroundWorker
    Private Shared WithEvents BackgroundWorker2 As New BackgroundWorker
    ''' <summary>
    ''' Pending force flag and content for each worker. ExportSettings writes them, and the matching
    ''' DoWork reads and then clears them; a non-zero pending content at completion triggers another
    ''' run.
    ''' </summary>
    Private Shared forceUpload1 As Boolean
    Private Shared forceUpload2 As Boolean
    Private Shared loadContents1 As Contents
    Private Shared loadContents2 As Contents
    ''' <summary>
    ''' HasFlag with the combined value is true only when both SettingsConfig and SettingsFull are
    ''' set, and only that content goes to worker 1. Everything else, including Palette and Beta,
    ''' goes to worker 2. When a worker is busy, the new content and force flag overwrite its shared
    ''' fields and a cancellation is requested; the run for them starts when the busy one completes.
    ''' </summary>
    Friend Shared Sub ExportSettings(content As Contents, Optional force As Boolean = False)
        If content.HasFlag(Contents.SettingsConfig Or Contents.SettingsFull) Then
            forceUpload1 = force
            loadContents1 = content
            If BackgroundWorker1.IsBusy Then
                ' CancelAsync throws unless cancellation is supported, so the flag is enabled
                ' first. The request only sets CancellationPending, which the DoWork handlers here
                ' do not read, so the current SaveAndBackup call runs to its end.
                BackgroundWorker1.WorkerSupportsCancellation = True
                BackgroundWorker1.CancelAsync()
            Else
                BackgroundWorker1.RunWorkerAsync()
            End If
        Else
            forceUpload2 = force
            loadContents2 = content
            If BackgroundWorker2.IsBusy Then
                BackgroundWorker2.WorkerSupportsCancellation = True
                BackgroundWorker2.CancelAsync()
            Else
                BackgroundWorker2.RunWorkerAsync()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Copies the pending values to locals and clears the fields before working, so anything
    ''' written during the upload is seen as a new request by the completed handler. Clearing sets
    ''' force to False and content to 0.
    ''' </summary>
    Private Shared Sub BackgroundWorker_DoWork(sender As Object, e As DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim content = loadContents1
        Dim force = forceUpload1
        forceUpload1 = Nothing
        loadContents1 = Nothing
        SaveAndBackup(content, force)
    End Sub
    ''' <summary>
    ''' Same copy-and-clear pattern as worker 1, using the worker 2 fields.
    ''' </summary>
    Private Shared Sub BackgroundWorker2_DoWork(sender As Object, e As DoWorkEventArgs) Handles BackgroundWorker2.DoWork
        Dim content = loadContents2
        Dim force = forceUpload2
        forceUpload2 = Nothing
        loadContents2 = Nothing
        SaveAndBackup(content, force)
    End Sub
    ''' <summary>
    ''' Restarts when ExportSettings left non-zero content during the run. Several calls in that
    ''' window become one run with the last values written.
    ''' </summary>
    Private Shared Sub BackgroundWorker1_ExportCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        If loadContents1 <> Nothing Then BackgroundWorker1.RunWorkerAsync()
    End Sub
    ''' <summary>
    ''' Same restart rule for worker 2.
    ''' </summary>
    Private Shared Sub BackgroundWorker2_ExportCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BackgroundWorker2.RunWorkerCompleted
        If loadContents2 <> Nothing Then BackgroundWorker2.RunWorkerAsync()
    End Sub
    ''' <summary>
    ''' Builds a multipart form from the parts selected by content and posts it in one request, but
    ''' only when the network check passes. Each part is built inside its own Try with an empty
    ''' Catch, so a failing part is left out and the others still go. Errors outside the parts are
    ''' logged and never reach the worker.
    ''' </summary>
    Private Shared Sub SaveAndBackup(content As Contents, Optional force As Boolean = False)
        Try
            CommonBL.WriteDebugLogAll("SAB Start")
            Dim formDataContent As New Dictionary(Of String, Object)
            Dim memoryStream1 As Stream = Nothing
            Dim memoryStream2 As Stream = Nothing
            Dim memoryStream3 As Stream = Nothing
            Dim memoryStream4 As Stream = Nothing
            ' Without network nothing is built or posted and SettingsLastUpdate stays unchanged,
            ' so the monthly settings upload can still happen on a later call.
            If NativeMethods.IsNetworkAvailableFast Then
                'Palette
                If content.HasFlag(Contents.Palette) Then
                    Try
                        ' Each character is encoded on its own with the system default code page,
                        ' then a CRLF is appended. The bytes back a MemoryStream that the form
                        ' part reads.
                        Dim list As New List(Of Byte)
                        For Each s As String In My.Settings.PaletteVariations
                            list.AddRange(Encoding.Default.GetBytes(s))
                        Next
                        list.AddRange(Encoding.Default.GetBytes(vbCrLf))
                        memoryStream1 = New MemoryStream(list.ToArray())
                        ' The file name starts with the universal sortable timestamp with ':'
                        ' replaced by '_', so 12:30:05 becomes 12_30_05. It continues with the
                        ' licence user name, user@domain, the product version and a fixed suffix.
                        formDataContent.Add("paletteVariations", New FormFile With {
                            .Name = "paletteVariations",
                            .ContentType = "text/plain",
                            .FilePath = $"{Now.ToString("u").Replace(":", "_")} {My.Settings.Username} {User.ConvertToPlainText()}@{Domain.ConvertToPlainText()} {CommonBL.ProductVersion} paletteVariations.xml",
                            .Stream = memoryStream1
                        })
                    Catch ex As Exception

                    End Try
                    ' The old Palette string is sent as a second part alongside the variations.
                    Try
                        Dim list As New List(Of Byte)
                        For Each s As String In My.Settings.Palette
                            list.AddRange(Encoding.Default.GetBytes(s))
                        Next
                        list.AddRange(Encoding.Default.GetBytes(vbCrLf))
                        memoryStream2 = New MemoryStream(list.ToArray())
                        formDataContent.Add("palette", New FormFile With {
                            .Name = "palette",
                            .ContentType = "text/plain",
                            .FilePath = $"{Now.ToString("u").Replace(":", "_")} {My.Settings.Username} {User.ConvertToPlainText()}@{Domain.ConvertToPlainText()} {CommonBL.ProductVersion} palette.xml",
                            .Stream = memoryStream2
                        })
                    Catch ex As Exception

                    End Try
                End If
                'Settings
                If content.HasFlag(Contents.SettingsConfig Or Contents.SettingsFull) AndAlso (CType(My.Settings.SettingsLastUpdate, Date?) Is Nothing OrElse My.Settings.SettingsLastUpdate.Month <> Date.Today.Month OrElse My.Settings.SettingsLastUpdate.Year <> Date.Today.Year OrElse force) Then 'option upload once a month
                    Try
                        Dim json As New SortedDictionary(Of String, Object)
                        ' The gate above requires both flags, so here the config is always
                        ' included and the full settings are always appended.
                        If content.HasFlag(Contents.SettingsConfig) Then json = GetInitialConfig()
                        If content.HasFlag(Contents.SettingsFull) Then
                            For Each setting As System.Configuration.SettingsPropertyValue In My.Settings.PropertyValues
                                ' Settings whose value is XML text, such as stored palettes, are
                                ' left out, while null values are kept. The Settings. prefix keeps
                                ' these keys apart from the Config. keys, so Add does not hit a
                                ' duplicate.
                                If setting.PropertyValue Is Nothing OrElse Not setting.PropertyValue.ToString.StartsWith("<?xml") Then
                                    json.Add($"Settings.{setting.Name}", setting.PropertyValue)
                                End If
                            Next
                        End If
                        ' Indented JSON. A member that fails to serialize is skipped by
                        ' HandleSerializationError instead of aborting the part.
                        Dim jsonString As String = SerializeToJson(json)
                        Dim list As New List(Of Byte)
                        For Each s As String In jsonString
                            list.AddRange(Encoding.Default.GetBytes(s))
                        Next
                        memoryStream3 = New MemoryStream(list.ToArray())
                        formDataContent.Add("settings", New FormFile With {
                            .Name = "settings",
                            .ContentType = "text/plain",
                            .FilePath = $"{Now.ToString("u").Replace(":", "_")} {My.Settings.Username} {User.ConvertToPlainText()}@{Domain.ConvertToPlainText()} {CommonBL.ProductVersion} settings.txt",
                            .Stream = memoryStream3
                        })
                    Catch ex As Exception

                    End Try
                End If
                ' The beta part ignores the monthly gate: whenever Beta is in content, the config
                ' plus the two beta settings are sent.
                If content.HasFlag(Contents.Beta) Then
                    Try
                        Dim json As New SortedDictionary(Of String, Object)
                        json = GetInitialConfig()
                        json.Add("Settings.BetaProgram", My.Settings.BetaProgram)
                        json.Add("Settings.BetaEmail", My.Settings.BetaEmail)
                        Dim jsonString As String = SerializeToJson(json)
                        Dim list As New List(Of Byte)
                        For Each s As String In jsonString
                            list.AddRange(Encoding.Default.GetBytes(s))
                        Next
                        memoryStream4 = New MemoryStream(list.ToArray())
                        formDataContent.Add("beta", New FormFile With {
                            .Name = "beta",
                            .ContentType = "text/plain",
                            .FilePath = $"{Now.ToString("u").Replace(":", "_")} {My.Settings.Username} {User.ConvertToPlainText()}@{Domain.ConvertToPlainText()} {CommonBL.ProductVersion} beta.txt",
                            .Stream = memoryStream4
                        })
                    Catch ex As Exception

                    End Try
                End If
                ' Nothing is posted when every part was skipped or failed. response.Result blocks
                ' this worker thread until the post completes, and Using disposes the response
                ' message afterwards.
                If formDataContent.Count > 0 Then
                    Try
                    Dim response = RequestHelper.PostMultipart(CommonBL.uploadURL(0), formDataContent)
                    Using response.Result
                    If response.Result IsNot Nothing Then
                        response.Result.Content.ReadAsStringAsync()
                        Dim statusCode = response.Result.StatusCode
                        ' A 200 and any other status are handled alike: the streams are disposed,
                        ' and if the settings part was built, SettingsLastUpdate is stamped. A
                        ' failed post therefore still counts as this month's upload. When Result
                        ' is Nothing, nothing is stamped.
                        If statusCode = 200 Then
                            memoryStream1?.Dispose()
                            memoryStream2?.Dispose()
                            If memoryStream3 IsNot Nothing Then
                                My.Settings.SettingsLastUpdate = Now
                                memoryStream3.Dispose()
                            End If
                            memoryStream4?.Dispose()
                        Else
                            CommonBL.SaveLog("DEBUG", LogType.Events, response.Result.ToString, False)
                            memoryStream1?.Dispose()
                            memoryStream2?.Dispose()
                            If memoryStream3 IsNot Nothing Then
                                My.Settings.SettingsLastUpdate = Now
                                memoryStream3.Dispose()
                            End If
                            memoryStream4?.Dispose()
                        End If
                    End If
                    End Using
                    Finally
                        ' Streams are disposed here as well, so they are released even when the
                        ' post throws; disposing a MemoryStream more than once is harmless.
                        memoryStream1?.Dispose()
                        memoryStream2?.Dispose()
                        memoryStream3?.Dispose()
                        memoryStream4?.Dispose()
                    End Try
                End If
            End If
        Catch ex As Exception
            ' Any exception outside the per-part Try blocks, including one from the post, is
            ' logged as an error entry instead of becoming the worker's error result.
            CommonBL.SaveLog("DEBUG", LogType.LogError, $"ERROR:{ex.ToString}", False)
        End Try
        CommonBL.WriteDebugLogAll("SAB End")
    End Sub
    ''' <summary>
    ''' Collects environment, licence, version and registry values into a SortedDictionary, so keys
    ''' serialize in sorted order. Add-ins are recorded as ProgId to Connect; a COM failure or a
    ''' repeated ProgId stops that loop but keeps the entries added so far. Domain and User are
    ''' stored raw here, while file names pass them through ConvertToPlainText.
    ''' </summary>
    Private Shared Function GetInitialConfig()
        Dim addins As New Dictionary(Of String, Boolean)
        Try
            For Each addin As NetOffice.OfficeApi.COMAddIn In Appl.COMAddIns
                addins.Add(addin.ProgId, addin.Connect)
            Next
        Catch ex As Exception
        End Try
        Dim config = New SortedDictionary(Of String, Object) From {
            {"Config.Application.CurrentDatetime", Now.ToString("u")},
            {"Config.Application.DirectoryPath", My.Application.Info.DirectoryPath.ToString},
            {"Config.Application.LicenseEnddate", My.Settings.Enddate},
            {"Config.Application.LicenseKey", My.Settings.Licencekey},
            {"Config.Application.LicenseUsername", My.Settings.Username},
            {"Config.Application.WindowsDomainName", Domain},
            {"Config.Application.WindowsUserName", User},
            {"Config.Common.VersionCurrentProduct", CommonBL.ProductVersion},
            {"Config.Common.VersionOfficeProduct", CommonBL.OfficeVersionRegistry},
            {"Config.Common.VersionValviLoruct", CommonBL.PPTVersion},
            {"Config.Common.VersionOfficeBitness", CommonBL.officeBitness},
            {"Config.Common.QuaveVanName", "QuaveVan"},
            {"Config.Common.CommonDataFolder", CommonBL.CommonDataFolder},
            {"Config.Common.ScaledSizeResolution", CommonBL.GetScaledSize(100)},
            {"Config.Registry.AllowSystemUpgradeChecks", CommonBL.AllowSystemUpgradeChecks},
            {"Config.Registry.AllowUserUpgradeChecks", CommonBL.AllowUserUpgradeChecks},
            {"Config.Registry.SettingsPath", CommonBL.ReadRegistryCUthenLM("SettingsPath", "SOFTWARE\QuaveVan")},
            {"Config.Registry.UITheme", OfficeThemeColor.CurrentTheme},
            {"Config.Registry.ProductIds", CommonBL.OfficeProductReleaseIds},
            {"Config.Registry.Platform", CommonBL.OfficePlatform},
            {"Config.Registry.Addins", addins}
        }
        Return config
    End Function
    ''' <summary>
    ''' Formatting defaults to indented. The Error callback marks each error handled, which makes
    ''' Json.NET skip the failing member and continue, so a property that throws on read does not
    ''' stop the export.
    ''' </summary>
    Protected Friend Shared Function SerializeToJson(data As Object, Optional formatting As Newtonsoft.Json.Formatting = Newtonsoft.Json.Formatting.Indented) As String
        Dim m_jsonSerializerSettings1 As New JsonSerializerSettings With {
            .Formatting = formatting,
            .Error = AddressOf HandleSerializationError
        }
        Return JsonConvert.SerializeObject(data, m_jsonSerializerSettings1)
    End Function
    Protected Friend Shared Sub HandleSerializationError(ByVal sender As Object, ByVal e As Newtonsoft.Json.Serialization.ErrorEventArgs)
        e.ErrorContext.Handled = True
    End Sub
#End Region

#Region "Log Addin startup"

    ''' <summary>
    ''' Writes the startup entry synchronously, then hands the rest to a pool thread so the caller
    ''' does not wait. Nothing happens without network, and every exception is swallowed.
    ''' </summary>
    Friend Shared Sub LogStartup(comment As String)
        If NativeMethods.IsNetworkAvailableFast Then
            Try
                CommonBL.SaveLog(comment, LogType.Settings, "", False)
                Task.Run(Sub()
                             Try
                                 ' PTRibbon.Log runs only when a log file exists. If that call
                                 ' leaves the file gone, a new entry listing each COM add-in as
                                 ' ProgId to Connect is written, and Log runs once more for it.
                                 If File.Exists(CommonBL.LogFileFullPath) Then
                                     PTRibbon.Log(True)
                                     If Not File.Exists(CommonBL.LogFileFullPath) Then
                                         Dim ac As New Dictionary(Of String, Boolean)
                                         For Each addin As NetOffice.OfficeApi.COMAddIn In Appl.COMAddIns
                                             ac.Add(addin.ProgId, addin.Connect)
                                         Next
                                         CommonBL.SaveLog($"Addins: {JsonConvert.SerializeObject(ac)}", LogType.Settings, "", False)
                                         PTRibbon.Log(True)
                                     End If
                                 End If
                             Catch ex As Exception
                             End Try
                         End Sub)
            Catch ex As Exception
            End Try
        End If
    End Sub

#End Region

#Region "Upgrade Reminder after update"

    Friend Shared Sub OpenPresAsync()
    End Sub

    ''' <summary>
    ''' The release notes open only with network and a ping reply; when Open returns Nothing, the
    ''' window is put back to normal state. Every path that completes sets
    ''' ShapeFormatUpgradePopupNeedsToDisplay to the string "False", and only an exception leaves it
    ''' unchanged.
    ''' </summary>
    Private Shared Sub BackgroundWorkerOpenPres_DoWork(sender As Object, e As DoWorkEventArgs)
        Try
            If NativeMethods.IsNetworkAvailableFast AndAlso My.Computer.Network.Ping("quavevan.example") Then
                If Appl.Presentations.Open(CommonBL.urlShapeFormatToolbarReleaseNotes) IsNot Nothing Then
                    My.Settings.ShapeFormatUpgradePopupNeedsToDisplay = "False"
                Else
                    Appl.WindowState = PowerPoint.Enums.PpWindowState.ppWindowNormal
                    My.Settings.ShapeFormatUpgradePopupNeedsToDisplay = "False"
                End If
            Else
                My.Settings.ShapeFormatUpgradePopupNeedsToDisplay = "False"
            End If
        Catch ex As Exception
        End Try
    End Sub

    Protected Friend Shared Function IsUpgradePoint(strVersion As String) As Boolean
        Try
            Dim currVersionBeforeInstall As New Version(If(My.Settings.versionUploadedOnInstall = "", "0.0.0.0", My.Settings.versionUploadedOnInstall))
            Dim currVersion As New Version(CommonBL.ProductVersion)
            Dim targetVersion As New Version(strVersion)

            If currVersionBeforeInstall.CompareTo(targetVersion) < 0 AndAlso currVersion.CompareTo(targetVersion) >= 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.Ribbon, "IsUpgradePoint: " & ex.ToString, False)
        End Try
        Return False
    End Function

#End Region

#Region "Version compare"

    ''' <summary>
    ''' Compares the running product version with strVersion. A string that cannot be parsed yields
    ''' 0, the same value as equal versions.
    ''' </summary>
    Protected Friend Shared Function VersionCompare(strVersion As String) As Integer
        'If the value returned by CompareTo is less than zero, this instance of Version is less than value.
        'If the value returned by CompareTo is equal to zero, this instance of Version is equal to value.
        'If the value returned by CompareTo is greater than zero, this instance of Version is greater than value.
        Try
            Dim currVersion As New Version(CommonBL.ProductVersion)
            Dim targetVersion As New Version(strVersion)
            Return currVersion.CompareTo(targetVersion)
        Catch ex As Exception
        End Try
        Return 0
    End Function
    ''' <summary>
    ''' Same comparison on two given strings. Omitted components rank below zero, so ("1.2",
    ''' "1.2.0") returns a negative value. Parts compare as numbers, not text, so ("1.10", "1.9")
    ''' returns a positive one.
    ''' </summary>
    Protected Friend Shared Function VersionCompare(currVersion As String, targetString As String) As Integer
        'If the value returned by CompareTo is less than zero, this instance of Version is less than value.
        'If the value returned by CompareTo is equal to zero, this instance of Version is equal to value.
        'If the value returned by CompareTo is greater than zero, this instance of Version is greater than value.
        Try
            Dim curVersion As New Version(currVersion)
            Dim targetVersion As New Version(targetString)
            Return curVersion.CompareTo(targetVersion)
        Catch ex As Exception
        End Try
        Return 0
    End Function

#End Region

#Region "Taskpanes"

    ''' <summary>
    ''' Returns the Connect state of the first add-in whose ProgId and Guid both match.
    ''' String.Equals here is ordinal and case-sensitive, and Option Compare Text does not affect
    ''' it. No match or a COM error gives False.
    ''' </summary>
    Protected Friend Shared Function IsThisAddinConnected(name As String, guid As String, connect As Boolean) As Boolean
        Try
            For Each addin As NetOffice.OfficeApi.COMAddIn In Appl.COMAddIns
                If addin.ProgId.Equals(name) AndAlso addin.Guid.Equals(guid) Then
                    Return addin.Connect
                End If
            Next
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Cached results, where Nothing means not checked yet.
    ''' </summary>
    Private Shared thinkCellConnected As Boolean?
    Private Shared thinkCellInstalled As Boolean?
    ''' <summary>
    ''' Refreshes when forced or when neither cache has a value; when only one has a value, no
    ''' refresh runs. The returned value relies on the refresh call having set the connected cache.
    ''' </summary>
    Protected Friend Shared Function IsThinkCellAddinConnected(Optional forceRefresh As Boolean = False) As Boolean
        If forceRefresh OrElse (Not thinkCellConnected.HasValue AndAlso Not thinkCellInstalled.HasValue) Then
            ThinkCellAddinRefreshState()
        End If
        Return thinkCellConnected.Value
    End Function

#End Region

    ''' <summary>
    ''' Read once when the class is initialised and reused for every upload file name and config
    ''' entry.
    ''' </summary>
    Protected Friend Shared ReadOnly Domain As String = Environment.UserDomainName
    Protected Friend Shared ReadOnly User As String = Environment.UserName

End Class
