' Tracks the PowerPoint gallery files found under the common data folder and the subset the user
' has selected as a filter, which is saved as JSON in application settings. The available list is
' cached per instance. A FileSystemWatcher marks the cache dirty, EnsureCacheFresh rescans under a
' reader-writer lock with a cooldown and a fingerprint check, and GetGalleries builds the
' dictionary. The selection lives in the shared _selectedItems. CurrentFilteredGalleries rebuilds
' it from the saved JSON, drops missing files, falls back to one available gallery, and writes it
' back when it changed; FillSelectedItems loads it once, and the Add methods extend and save it.
' Option Compare Text makes the = string comparisons below case-insensitive.
Option Compare Text

Imports System.Collections.Generic
Imports Newtonsoft.Json
Imports System.Threading
Imports System.IO
Imports QuaveVan.CheckedListBox

<System.Runtime.InteropServices.ComVisible(False)>
Public Class Gallery
    ''' <summary>
    ''' Shared holder for the last value of galleryFilesLoadedJson; it is replaced on every read of
    ''' SavedFilteredGalleries.
    ''' </summary>
    Private Shared _galleryItems As New Dictionary(Of String, GalleryData)
    ''' <summary>
    ''' Shared by all instances and keyed by full file path. CurrentFilteredGalleries clears and
    ''' refills this same object, so anyone holding the reference sees those changes.
    ''' </summary>
    Private Shared _selectedItems As New Dictionary(Of String, GalleryData)
    ''' <summary>
    ''' Once True it never resets, so FillSelectedItems loads the selection at most once per
    ''' process, even if the selection later becomes empty.
    ''' </summary>
    Private Shared _selectedItemsFilled As Boolean = False

    ''' <summary>
    ''' Available galleries that are not in the selection, narrowed to keys that
    ''' GalleryShape.IsIconLibraryName accepts; a new dictionary is returned each time.
    ''' </summary>
    Protected Friend ReadOnly Property IconGalleriesUnselected As Dictionary(Of String, GalleryData)

        'only make sure the local cache is in sync
        Get
            Dim _unselected As New Dictionary(Of String, GalleryData)()
            ' Loads the saved selection on first use, so the ContainsKey test below is made
            ' against the saved filter rather than an empty dictionary.
            Me.FillSelectedItems()

            ' Reads the _allAvailable field directly, without EnsureCacheFresh or the read lock,
            ' so the result reflects the last refresh.
            For Each pair In _allAvailable
                Dim key = pair.Key
                Dim value = pair.Value
                If Not _selectedItems.ContainsKey(key) Then
                    _unselected.Add(key, value)
                End If
            Next

            ' The icon-name filter is applied after the difference. ToDictionary returns a copy,
            ' so callers can change the result without touching the cache.
            Return _unselected.
            Where(Function(pair) GalleryShape.IsIconLibraryName(pair.Key)).
            ToDictionary(Function(pair) pair.Key, Function(pair) pair.Value)
        End Get
    End Property

    ''' <summary>
    ''' Selected galleries whose key passes GalleryShape.IsIconLibraryName, returned as a new
    ''' dictionary built from the shared selection.
    ''' </summary>
    Protected Friend ReadOnly Property IconGalleriesSelected As Dictionary(Of String, GalleryData)

        'only make sure the local cache is in sync
        Get
            Me.FillSelectedItems()
            Return _selectedItems.
            Where(Function(pair) GalleryShape.IsIconLibraryName(pair.Key)).
            ToDictionary(Function(pair) pair.Key, Function(pair) pair.Value)
        End Get

    End Property

    ''' <summary>
    ''' Adds every unselected icon gallery to the selection and saves the whole selection. Existing
    ''' entries keep their values because MergeDictionaries skips keys that are already present.
    ''' </summary>
    Protected Friend Sub AddUnselectedIconGalleries()
        Me.MergeDictionaries(_selectedItems, IconGalleriesUnselected)
        My.Settings.galleryFilterListJson = JsonConvert.SerializeObject(_selectedItems)
        CommonBL.SaveMySettings(False)
    End Sub
    ''' <summary>
    ''' Mutates sourceDict in place, and on a duplicate key the source entry wins. Example: source
    ''' {A:1} merged with {A:2, B:3} gives {A:1, B:3}.
    ''' </summary>
    Public Sub MergeDictionaries(sourceDict As Dictionary(Of String, GalleryData), mergeDict As Dictionary(Of String, GalleryData))
        For Each mergeItem In mergeDict
            If Not sourceDict.ContainsKey(mergeItem.Key) Then
                sourceDict.Add(mergeItem.Key, mergeItem.Value)
            End If
        Next
    End Sub

    ' Watcher: listen for changes in the PPT base folder
    Private _watcher As FileSystemWatcher = Nothing
    Private Sub InitWatcher(rootPath As String)

        ' The watcher is created once per instance; later calls return here even when rootPath
        ' differs from the watched folder.
        If _watcher IsNot Nothing Then Exit Sub
        ' With no folder there is no watcher, and this check repeats on each EnsureCacheFresh
        ' until the folder exists.
        If String.IsNullOrEmpty(rootPath) OrElse Not Directory.Exists(rootPath) Then Exit Sub

        Dim w As New FileSystemWatcher(rootPath)
        w.IncludeSubdirectories = True
        ' Covers creating, deleting and renaming files and folders, plus size and write-time
        ' changes. Together with IncludeSubdirectories and *.*, every subfolder is watched.
        w.NotifyFilter = NotifyFilters.FileName Or NotifyFilters.DirectoryName Or NotifyFilters.Size Or NotifyFilters.LastWrite
        w.Filter = "*.*"
        AddHandler w.Changed, AddressOf OnFsChanged
        AddHandler w.Created, AddressOf OnFsChanged
        AddHandler w.Deleted, AddressOf OnFsChanged
        AddHandler w.Renamed, AddressOf OnFsRenamed
        ' An Error event means notifications may have been dropped, so it also marks the cache
        ' dirty.
        AddHandler w.Error, AddressOf OnFsError
        w.EnableRaisingEvents = True
        _watcher = w
    End Sub
    ''' <summary>
    ''' Watcher events arrive on pool threads, so the handlers only raise the flag; the rescan
    ''' happens on the next read through EnsureCacheFresh.
    ''' </summary>
    Private Sub OnFsChanged(sender As Object, e As FileSystemEventArgs)
        Thread.VolatileWrite(_dirty, 1)
    End Sub
    Private Sub OnFsRenamed(sender As Object, e As RenamedEventArgs)
        Thread.VolatileWrite(_dirty, 1)
    End Sub
    Private Sub OnFsError(sender As Object, e As ErrorEventArgs)
        Thread.VolatileWrite(_dirty, 1)
    End Sub
    ''' <summary>
    ''' Hashes the uppercased full paths and lengths in array order. Write times are not included,
    ''' so an edit that keeps the size yields the same value, while the same files in a different
    ''' order yield a different one.
    ''' </summary>
    Private Shared Function ComputeFingerprint(files As FileInfo()) As Long
        Using md5 = System.Security.Cryptography.MD5.Create()
            Dim sb As New System.Text.StringBuilder(256)
            For Each fi In files
                sb.Append(fi.FullName.ToUpperInvariant()).Append("|")
                sb.Append(fi.Length).Append("|")
            Next
            Dim bytes = System.Text.Encoding.UTF8.GetBytes(sb.ToString())
            Dim hash = md5.ComputeHash(bytes)
            ' Folds the 16-byte MD5 into 64 bits by xoring its two halves.
            Dim h1 As ULong = BitConverter.ToUInt64(hash, 0)
            Dim h2 As ULong = BitConverter.ToUInt64(hash, 8)
            ' The mask clears the top bit, so CLng never overflows and the result is non-negative;
            ' a xor of &HFFFFFFFFFFFFFFFF becomes &H7FFFFFFFFFFFFFFF.
            Dim vh As Long = CLng((h1 Xor h2) And &H7FFFFFFFFFFFFFFFUL)
            Return vh
        End Using
    End Function
    ''' <summary>
    ''' Decides whether the available-gallery cache must be rebuilt. It returns early when the cache
    ''' is clean or was refreshed within the cooldown, rescans the folder under an upgradeable lock,
    ''' skips the rebuild when the fingerprint matches, and otherwise swaps in GetGalleries' result
    ''' under the write lock.
    ''' </summary>
    Private Sub EnsureCacheFresh()

        Me.InitWatcher(CommonBL.CommonDataFolder)
        If Thread.VolatileRead(_dirty) = 0 Then Return

        Dim nowTicks As Long = DateTime.UtcNow.Ticks
        Dim lastTicks As Long = Interlocked.Read(_lastRefreshTicks)

        ' Example: after a refresh at time t, a call at t+200 ms returns here with the dirty flag
        ' still set, so the first call after t+500 ms rescans. _lastRefreshTicks starts at 0, so
        ' the first call passes.
        If (nowTicks - lastTicks) < TimeSpan.FromMilliseconds(_cooldownMs).Ticks Then
            Return
        End If

        ' Only one thread at a time can hold the upgradeable lock, so concurrent refreshers queue
        ' here while plain readers continue until the write lock is taken.
        _rw.EnterUpgradeableReadLock()
        Try
            ' Checked again because a thread that held the lock before us may have finished the
            ' refresh.
            If Thread.VolatileRead(_dirty) = 0 Then Return

            Dim folder As String = CommonBL.CommonDataFolder

            ' Howto: organize by subfolders and NOT WITH MULTIPLE files
            ' Folder IO:
            Dim pptFilesInScope As FileInfo() = QuaveVan.CommonBL.GetFiles(folder,
                                                                            QuaveVan.CommonBL.corporateGalleryPPTFile,
                                                                            True)

            Dim mainPptFile As FileInfo() = QuaveVan.CommonBL.GetFiles(folder,
                                                                             QuaveVan.CommonBL.shapesGalleryPPTFile,
                                                                            False)

            Dim files As FileInfo()
            ' The main file is appended last and only when exactly one is found, so the list
            ' order, and with it the fingerprint, stays stable.
            If mainPptFile IsNot Nothing AndAlso mainPptFile.Length = 1 Then
                Dim ffl = New List(Of FileInfo)()
                For Each f In pptFilesInScope
                    ffl.Add(f)
                Next
                ffl.Add(mainPptFile(0))
                files = ffl.ToArray()
            Else
                files = pptFilesInScope
            End If

            Dim fp As Long = ComputeFingerprint(files)

            ' Skips the rebuild only when the fingerprint and all counts agree. A first run
            ' (_oldList Nothing) always rebuilds. So does a cache whose entry count differs from
            ' the files found, for instance a subfolder rejected by FilenameIsAllowed, each time
            ' the cache is dirty.
            If fp = _fingerprint AndAlso _oldList IsNot Nothing AndAlso _oldList.Length = files.Length AndAlso _allAvailable.Count = _oldList.Length Then
                _oldList = files
                Interlocked.Exchange(_lastRefreshTicks, nowTicks)
                Thread.VolatileWrite(_dirty, 0)
                Return
            End If

            ' Upgrading to the write lock blocks readers in GetAllGalleries while the related
            ' fields change together.
            _rw.EnterWriteLock()
            Try
                ' A failed read (Nothing) keeps the last cache and leaves it dirty.
                Dim galleries = Me.GetGalleries()
                ' This Return leaves through both Finally blocks, releasing both locks. _dirty
                ' stays 1 and the refresh time is not updated, so the next call past the cooldown
                ' retries.
                If galleries Is Nothing Then Return
                ' The new dictionary comes from GetGalleries and uses the default case-sensitive
                ' key comparer, not the OrdinalIgnoreCase comparer of the field's initializer.
                _allAvailable = galleries
                _oldList = files
                _fingerprint = fp
                Interlocked.Exchange(_lastRefreshTicks, nowTicks)
                Thread.VolatileWrite(_dirty, 0)
            Finally
                _rw.ExitWriteLock()
            End Try
        Finally
            _rw.ExitUpgradeableReadLock()
        End Try
    End Sub
    ''' <summary>
    ''' Instance cache of available galleries keyed by file path. EnsureCacheFresh replaces it
    ''' whole, and CurrentFilteredGalleries also assigns it.
    ''' </summary>
    Private _allAvailable As New Dictionary(Of String, GalleryData)(StringComparer.OrdinalIgnoreCase)
    ''' <summary>
    ''' File list from the last refresh, compared by count in the skip test of EnsureCacheFresh.
    ''' </summary>
    Private _oldList As FileInfo() = Nothing
    Private _fingerprint As Long = 0
    ''' <summary>
    ''' UTC ticks of the last completed refresh, read and written through Interlocked so that 64-bit
    ''' access is atomic.
    ''' </summary>
    Private _lastRefreshTicks As Long = 0
    ''' <summary>
    ''' Minimum gap, in milliseconds, between two rescans.
    ''' </summary>
    Private _cooldownMs As Integer = 500
    ''' <summary>
    ''' 1 means a rescan is needed. It starts at 1 so the first read scans, and it is an Integer so
    ''' the Thread.Volatile helpers can be used.
    ''' </summary>
    Private _dirty As Integer = 1
    ''' <summary>
    ''' Guards swaps of _allAvailable: GetAllGalleries reads under it and EnsureCacheFresh writes
    ''' under it.
    ''' </summary>
    Private ReadOnly _rw As New System.Threading.ReaderWriterLockSlim()

    ' Accessor:
    Protected Friend ReadOnly Property GetAllGalleries(Optional ByVal forceRefresh As Boolean = False) As Dictionary(Of String, GalleryData)
        Get
            If forceRefresh Then _dirty = 1
            Me.EnsureCacheFresh()
            _rw.EnterReadLock()
            Try
                ' Returns the live dictionary. The read lock covers only fetching the reference,
                ' not the caller's later use of it.
                Return _allAvailable
            Finally
                _rw.ExitReadLock()
            End Try
        End Get
    End Property

    ''' <summary>
    ''' The convenience function to read the filtered galleries.
    ''' This is for GalleriesCheckListBox.
    ''' NON-empty text is required prior so it's done in CurrentFilteredGalleries.
    ''' </summary>
    ''' <param name="useCache"></param>
    ''' <returns></returns>
    Protected Friend Property SavedFilteredGalleries(Optional ByVal useCache As Boolean = False) As Dictionary(Of String, GalleryData)
        Get
            ' Deserialized again on every read; when the result is Nothing, a new empty dictionary
            ' is returned, so callers never receive Nothing. The setter stores the JSON in
            ' My.Settings without calling SaveMySettings.
            _galleryItems = JsonConvert.DeserializeObject(Of Dictionary(Of String, GalleryData))(My.Settings.galleryFilesLoadedJson)
            If _galleryItems Is Nothing Then
                Return New Dictionary(Of String, GalleryData)()
            Else
                Return _galleryItems
            End If
        End Get
        Set(value As Dictionary(Of String, GalleryData))
            _galleryItems = value
            My.Settings.galleryFilesLoadedJson = JsonConvert.SerializeObject(_galleryItems)
        End Set
    End Property

    ''' <summary>
    ''' Size and last write time of one file, used by GalleryFilesIdentical to compare two scans.
    ''' </summary>
    Private Structure FileSig
        Public Length As Long
        Public WriteTicks As Long
        Public Sub New(len As Long, ticks As Long)
            Length = len : WriteTicks = ticks
        End Sub
    End Structure

    Private Shared Function BuildSignature(files As FileInfo()) As Dictionary(Of String, FileSig)
        ' Capacity is twice the file count with a floor of 4; three files give 6.
        Dim cap As Integer = Math.Max(4, files.Length * 2)
        Dim map As New Dictionary(Of String, FileSig)(cap, StringComparer.OrdinalIgnoreCase)
        For Each fi In files
            ' The indexer overwrites an existing key, so a duplicate full name keeps its last
            ' entry instead of throwing.
            map(fi.FullName) = New FileSig(fi.Length, fi.LastWriteTimeUtc.Ticks) 'SLOW!
        Next
        Return map
    End Function

    ''' <summary>
    ''' Rescans the folder as EnsureCacheFresh does and reports whether it matches oldList. oldList
    ''' is replaced by the new scan on every path that reaches the comparison, and filesFound
    ''' receives the count. The result is True only when the counts match and every new path was in
    ''' the old list with the same length.
    ''' </summary>
    Private Function GalleryFilesIdentical(ByRef oldList As FileInfo(), ByRef filesFound As Integer) As Boolean
        Dim folder As String = CommonBL.CommonDataFolder

        Dim pptFilesInScope As FileInfo() = QuaveVan.CommonBL.GetFiles(folder,
                                                                            QuaveVan.CommonBL.corporateGalleryPPTFile,
                                                                            True)

        Dim mainPptFile As FileInfo() = QuaveVan.CommonBL.GetFiles(folder,
                                                                         QuaveVan.CommonBL.shapesGalleryPPTFile,
                                                                         False)

        Dim files As FileInfo()
        If mainPptFile IsNot Nothing AndAlso mainPptFile.Length = 1 Then
            Dim ffl = New List(Of FileInfo)()
            For Each f In pptFilesInScope
                ffl.Add(f)
            Next
            ffl.Add(mainPptFile(0))
            files = ffl.ToArray()
        Else
            files = pptFilesInScope
        End If

        ' Zero when the scan returned Nothing.
        filesFound = If(files Is Nothing, 0, files.Length)

        If oldList Is Nothing Then
            oldList = files
            Return False 'first call
        End If

        ' A different count means a change, whatever the names are.
        If oldList.Length <> files.Length Then
            oldList = files
            Return False
        End If

        ' The maps match paths case-insensitively. Write times are stored but only lengths are
        ' compared, so a same-size rewrite counts as identical.
        Dim oldMap = BuildSignature(oldList)
        Dim newMap = BuildSignature(files)
        For Each kv In newMap
            Dim prev As FileSig
            If Not oldMap.TryGetValue(kv.Key, prev) Then
                oldList = files : Return False 'not found the same file
            End If
            If prev.Length <> kv.Value.Length Then
                oldList = files : Return False
            End If
        Next
        oldList = files
        Return True
    End Function

    ''' <summary>
    ''' Returns all available galleries when no filter is saved or select-all is on, unless getAsIs
    ''' is set. Otherwise it rebuilds the shared selection from the saved JSON in this order:
    ''' favorite, shapes, corporate, then the rest. It removes files that no longer exist and,
    ''' without getAsIs, picks one available gallery when nothing is left. The settings are saved
    ''' only when the selection changed. Errors are logged and whatever _selectedItems holds is
    ''' returned.
    ''' </summary>
    Public Function CurrentFilteredGalleries(Optional ByVal getAsIs As Boolean = False) As Dictionary(Of String, GalleryData)
        ' Always work with all galleries in the Windows folder:
        Try
            ' Goes through GetAllGalleries, so the cache is refreshed first when dirty.
            _allAvailable = Me.GetAllGalleries
            ' Serialize current settings if / else empty:
            If Not getAsIs AndAlso My.Settings.galleryFilterListJson = "" Then
                Return _allAvailable
            End If
            ' Both early returns leave _selectedItems untouched and hand back the cache itself.
            If Not getAsIs AndAlso My.Settings.galleryFilterListSelectAll Then
                Return _allAvailable
            End If

            ' We access the raw file: The settings actually contain exactly what we need:
            Dim savedGalleries As Dictionary(Of String, GalleryData) = New Dictionary(Of String, GalleryData)()
            Try
                savedGalleries = JsonConvert.DeserializeObject(Of Dictionary(Of String, GalleryData))(
                           My.Settings.galleryFilterListJson)
            Catch ex As Exception
                ' Unreadable JSON is cleared and saved. savedGalleries then stays the empty dictionary,
                ' so the selection falls through to the fallback below.
                My.Settings.galleryFilterListJson = ""
                CommonBL.SaveMySettings(False)
            End Try

            ' Make sure that we yield (and return) the same namespaces as avaiable in the folders:
            _selectedItems.Clear()

            ' savedGalleries is Nothing when the JSON deserializes to null; the selection then
            ' stays empty and reaches the fallback below.
            If savedGalleries IsNot Nothing Then
                If getAsIs Then
                    ' With getAsIs, saved entries are copied unchanged, the favorite only if it was
                    ' saved. Without getAsIs, each entry is rebuilt from the file on disk and named
                    ' after its parent folder.
                    If savedGalleries.ContainsKey(CommonBL.favoriteGalleryPathPPTFile) Then _selectedItems.Add(CommonBL.favoriteGalleryPathPPTFile, savedGalleries(CommonBL.favoriteGalleryPathPPTFile))
                ElseIf My.Computer.FileSystem.FileExists(CommonBL.favoriteGalleryPathPPTFile) Then
                    ' Rebuilt entry. GetDirectoryInfo on the file path makes Parent the folder
                    ' holding the file: for ...\Icons\Brand\file.pptx, DirectoryName is
                    ' ...\Icons\Brand and DisplayName is Brand. FilesizeBytes is left unset.
                    Dim myFile As New FileInfo(CommonBL.favoriteGalleryPathPPTFile)
                    _selectedItems.Add(CommonBL.favoriteGalleryPathPPTFile, New GalleryData() With {
                                       .DirectoryName = My.Computer.FileSystem.GetDirectoryInfo(CommonBL.favoriteGalleryPathPPTFile).Parent.FullName,
                                       .Filesize = CommonBL.FormatFileSizeMB(myFile.Length, 2),
                                       .ModifiedDate = CommonBL.DatetimeToUnix(myFile.LastWriteTimeUtc),
                                       .DisplayName = My.Computer.FileSystem.GetDirectoryInfo(CommonBL.favoriteGalleryPathPPTFile).Parent.Name})
                End If

                ' Add throws on a key that is already present; the outer Catch then logs the error
                ' and the partly filled selection is returned.
                If savedGalleries.ContainsKey(CommonBL.shapesGalleryPathPPTFile) Then
                    If getAsIs Then
                        _selectedItems.Add(CommonBL.shapesGalleryPathPPTFile, savedGalleries(CommonBL.shapesGalleryPathPPTFile))
                    ElseIf My.Computer.FileSystem.FileExists(CommonBL.shapesGalleryPathPPTFile) Then
                        Dim myFile As New FileInfo(CommonBL.shapesGalleryPathPPTFile)
                        _selectedItems.Add(CommonBL.shapesGalleryPathPPTFile, New GalleryData() With {
                                           .DirectoryName = My.Computer.FileSystem.GetDirectoryInfo(CommonBL.shapesGalleryPathPPTFile).Parent.FullName,
                                           .Filesize = CommonBL.FormatFileSizeMB(myFile.Length, 2),
                                           .ModifiedDate = CommonBL.DatetimeToUnix(myFile.LastWriteTimeUtc),
                                           .DisplayName = My.Computer.FileSystem.GetDirectoryInfo(CommonBL.shapesGalleryPathPPTFile).Parent.Name})
                    End If
                End If

                If savedGalleries.ContainsKey(CommonBL.corporateGalleryPathPPTFile) Then
                    If getAsIs Then
                        _selectedItems.Add(CommonBL.corporateGalleryPathPPTFile, savedGalleries(CommonBL.corporateGalleryPathPPTFile))
                    ElseIf My.Computer.FileSystem.FileExists(CommonBL.corporateGalleryPathPPTFile) Then
                        Dim myFile As New FileInfo(CommonBL.corporateGalleryPathPPTFile)
                        _selectedItems.Add(CommonBL.corporateGalleryPathPPTFile, New GalleryData() With {
                                           .DirectoryName = My.Computer.FileSystem.GetDirectoryInfo(CommonBL.corporateGalleryPathPPTFile).Parent.FullName,
                                           .Filesize = CommonBL.FormatFileSizeMB(myFile.Length, 2),
                                           .ModifiedDate = CommonBL.DatetimeToUnix(myFile.LastWriteTimeUtc),
                                           .DisplayName = My.Computer.FileSystem.GetDirectoryInfo(CommonBL.corporateGalleryPathPPTFile).Parent.Name})
                    End If
                End If

                ' Add the others because they could be selected:
                For Each pptFile In savedGalleries.Keys
                    ' The favorite, shapes and corporate entries were handled above.
                    If Not (pptFile = CommonBL.favoriteGalleryPathPPTFile Or pptFile = CommonBL.shapesGalleryPathPPTFile Or pptFile = CommonBL.corporateGalleryPathPPTFile) Then
                        If getAsIs Then
                            _selectedItems.Add(pptFile, savedGalleries(pptFile))
                        ElseIf My.Computer.FileSystem.FileExists(pptFile) Then
                            Dim myFile As New FileInfo(pptFile)
                            _selectedItems.Add(pptFile, New GalleryData() With {
                                               .DirectoryName = My.Computer.FileSystem.GetDirectoryInfo(pptFile).Parent.FullName,
                                               .Filesize = CommonBL.FormatFileSizeMB(myFile.Length, 2),
                                               .ModifiedDate = CommonBL.DatetimeToUnix(myFile.LastWriteTimeUtc),
                                               .DisplayName = My.Computer.FileSystem.GetDirectoryInfo(pptFile).Parent.Name})
                        End If
                    End If
                Next
            End If


            ' Safety valve: Make sure only existing files are yielded:
            ' This will also remove deleted files.
            CommonBL.SaveLog("DEBUG", LogType.GalleryTools, "GetFilteredGalleries _selectedItems.count4=" & _selectedItems.Count, False)
            ' Records whether the selection differs from what was loaded, which decides the
            ' write-back below.
            Dim selectedItemsMutated As Boolean = False
            ' ToList takes a snapshot, so removing keys inside the loop does not break the
            ' enumeration.
            For Each selItem As String In _selectedItems.Keys.ToList
                CommonBL.SaveLog("DEBUG", LogType.GalleryTools, "GetFilteredGalleries key " & selItem, False)
                ' Entries copied unchanged with getAsIs were never checked for existence, so this
                ' is where their missing files are dropped.
                If Not File.Exists(selItem) Then
                    CommonBL.SaveLog("DEBUG", LogType.GalleryTools, "GetFilteredGalleries removing " & selItem, False)
                    _selectedItems.Remove(selItem)
                    selectedItemsMutated = True
                End If
            Next

            ' At least one (This will also unselect something retained because it was removed (or is empty):
            CommonBL.SaveLog("DEBUG", LogType.GalleryTools, "GetFilteredGalleries _selectedItems.count5=" & _selectedItems.Count, False)
            ' Takes only the first entry that _allAvailable enumerates; when no gallery is
            ' available, the selection stays empty.
            If Not getAsIs AndAlso _selectedItems.Count = 0 Then
                For Each pptFile In _allAvailable.Keys
                    _selectedItems.Add(pptFile, _allAvailable(pptFile))
                    selectedItemsMutated = True
                    Exit For
                Next
            End If
            CommonBL.SaveLog("DEBUG", LogType.GalleryTools, "GetFilteredGalleries _selectedItems.count6=" & _selectedItems.Count, False)

            ' A call that only copies existing entries writes nothing to the settings.
            If selectedItemsMutated Then
                My.Settings.galleryFilterListJson = JsonConvert.SerializeObject(_selectedItems)
                CommonBL.SaveMySettings(False)
            End If

            Return _selectedItems
        Catch ex As Exception
            QuaveVan.CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
        ' Reached after a logged exception, with _selectedItems in whatever state the failure left
        ' it.
        Return _selectedItems
    End Function

    ''' <summary>
    ''' Reloads the selection, adds filename if absent and saves. Here DisplayName and DirectoryName
    ''' are both the last path segment, so ...\Brand\file.pptx gives "file.pptx". A missing file
    ''' makes FileInfo.Length throw, which is logged and saves nothing.
    ''' </summary>
    Public Sub AddGalleryToFilter(filename As String, Optional ByVal getAsIs As Boolean = False)
        Try
            ' Without getAsIs, and with no saved filter or select-all on, the result is the
            ' available-gallery cache rather than a saved selection.
            _selectedItems = Me.CurrentFilteredGalleries(getAsIs)
            If Not _selectedItems.ContainsKey(filename) Then
                _selectedItems.Add(filename, New GalleryData() With {
                                      .DisplayName = My.Computer.FileSystem.GetDirectoryInfo(filename).Name,
                                     .DirectoryName = My.Computer.FileSystem.GetDirectoryInfo(filename).Name,
                                     .Filesize = CommonBL.FormatFileSizeMB(My.Computer.FileSystem.GetFileInfo(filename).Length, 2),
                                     .ModifiedDate = CommonBL.DatetimeToUnix(My.Computer.FileSystem.GetFileInfo(filename).LastWriteTimeUtc)})
                My.Settings.galleryFilterListJson = JsonConvert.SerializeObject(_selectedItems)
                CommonBL.SaveMySettings(False)
                CommonBL.SaveLog("DEBUG", LogType.GalleryTools, "AddGalleryToFilter My.Settings.galleryFilterListJson:" & My.Settings.galleryFilterListJson, False)
            End If
        Catch ex As Exception
            QuaveVan.CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' The convenience function to add more files to an EXISTING filter and save it to JSON settings:
    ''' </summary>
    ''' <param name="filenames"></param>
    ''' <param name="getAsIs"></param>
    Public Sub AddGalleriesToFilter(filenames As List(Of String), Optional ByVal getAsIs As Boolean = False)
        Try
            _selectedItems = Me.CurrentFilteredGalleries(getAsIs)
            ' All serves as a loop; the lambda always returns True, so every filename is visited.
            ' An exception on one file stops at that file, and the earlier additions stay in
            ' memory but are not saved.
            filenames.All(Function(filename)
                              If Not _selectedItems.ContainsKey(filename) Then
                                  _selectedItems.Add(filename, New GalleryData() With {
                                                        .DisplayName = My.Computer.FileSystem.GetDirectoryInfo(filename).Name,
                                                       .DirectoryName = My.Computer.FileSystem.GetDirectoryInfo(filename).Name,
                                                       .Filesize = CommonBL.FormatFileSizeMB(My.Computer.FileSystem.GetFileInfo(filename).Length, 2),
                                                       .ModifiedDate = CommonBL.DatetimeToUnix(My.Computer.FileSystem.GetFileInfo(filename).LastWriteTimeUtc)})
                              End If
                              Return True
                          End Function)
            ' Saved even when every filename was already selected.
            My.Settings.galleryFilterListJson = JsonConvert.SerializeObject(_selectedItems)
            CommonBL.SaveMySettings(False)

        Catch ex As Exception
            QuaveVan.CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the filter selector as a modal dialog and reports its ListChanged flag; the dialog is
    ''' disposed when the Using block ends.
    ''' </summary>
    Protected Friend Function ChangeFilter() As Boolean
        Dim listChange As Boolean
        Try
            Using selectForm As New GalleryFilterSelector()
                selectForm.ShowDialog()
                listChange = selectForm.ListChanged
            End Using
            Return listChange
        Catch ex As Exception
            QuaveVan.CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
            Return CInt(listChange) = 1
        End Try

    End Function

    ''' <summary>
    ''' Returns if the gallery with the specified name is selected in the filter
    ''' (and the filter is not "Select all")
    ''' </summary>
    ''' <param name="galleryName"></param>
    ''' <returns></returns>
    Public Function IsSelected(galleryName As String) As Boolean
        ' Select-all answers True without loading anything. Otherwise the lookup is by the exact
        ' stored key, normally the full file path.
        Dim result As Boolean
        If My.Settings.galleryFilterListSelectAll Then
            result = True
        Else
            Me.FillSelectedItems()
            result = _selectedItems.ContainsKey(galleryName)
        End If
        Return result
    End Function

    Friend Sub FillSelectedItems()
        ' Runs at most once per process. If CurrentFilteredGalleries returns the cache (no filter
        ' or select-all), _selectedItems then points at the available-gallery dictionary.
        If _selectedItems.Count = 0 AndAlso Not _selectedItemsFilled Then
            _selectedItems = Me.CurrentFilteredGalleries()
            _selectedItemsFilled = True
        End If
    End Sub

    ''' <summary>
    ''' Get iconfiles in USERPROFILE\AppData\Local\Microsoft\Windows\PowerPoint Icons\...
    ''' </summary>
    ''' <returns> List of Provider Icon and DisplayName of icons galleries</returns>
    Friend Function GetGalleries(Optional ByVal _PPPOnly As Boolean = False) As Dictionary(Of String, GalleryData)
        Try
            ' This local hides the field of the same name, so the cache is untouched until the
            ' caller assigns the result.
            Dim _allAvailable As New Dictionary(Of String, GalleryData)
            If Not _PPPOnly Then
                If My.Computer.FileSystem.FileExists(CommonBL.shapesGalleryPathPPTFile) Then
                    ' For the fixed files, DirectoryName holds the file path itself and
                    ' FilesizeBytes is not set, unlike the folder entries below.
                    _allAvailable.Add(CommonBL.shapesGalleryPathPPTFile, New GalleryData() With {.DisplayName = "Personal", .DirectoryName = CommonBL.shapesGalleryPathPPTFile, .Filesize = CommonBL.FormatFileSizeMB(My.Computer.FileSystem.GetFileInfo(CommonBL.shapesGalleryPathPPTFile).Length, 2), .ModifiedDate = CommonBL.DatetimeToUnix(My.Computer.FileSystem.GetFileInfo(CommonBL.shapesGalleryPathPPTFile).LastWriteTimeUtc)})
                End If
                If My.Computer.FileSystem.FileExists(CommonBL.corporateGalleryPathPPTFile) Then
                    _allAvailable.Add(CommonBL.corporateGalleryPathPPTFile, New GalleryData() With {.DisplayName = "Corporate", .DirectoryName = CommonBL.corporateGalleryPathPPTFile, .Filesize = CommonBL.FormatFileSizeMB(My.Computer.FileSystem.GetFileInfo(CommonBL.corporateGalleryPathPPTFile).Length, 2), .ModifiedDate = CommonBL.DatetimeToUnix(My.Computer.FileSystem.GetFileInfo(CommonBL.corporateGalleryPathPPTFile).LastWriteTimeUtc)})
                End If
            End If
            If My.Computer.FileSystem.DirectoryExists(CommonBL.CommonDataFolder) Then
                Dim DirNames As System.Collections.ObjectModel.ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetDirectories(CommonBL.CommonDataFolder)
                For i As Integer = 0 To DirNames.Count - 1 Step 1
                    Dim foldername As String = My.Computer.FileSystem.GetDirectoryInfo(DirNames(i)).Name
                    If CommonBL.FilenameIsAllowed(foldername) Then
                        Dim pptFile = My.Computer.FileSystem.CombinePath(DirNames(i), CommonBL.corporateGalleryPPTFile)
                        If My.Computer.FileSystem.FileExists(pptFile) Then
                            ' Add throws on a path already present; the Catch then turns the whole
                            ' result into Nothing.
                            _allAvailable.Add(pptFile, New GalleryData() With {.DisplayName = foldername, .DirectoryName = DirNames(i), .Filesize = CommonBL.FormatFileSizeMB(My.Computer.FileSystem.GetFileInfo(pptFile).Length, 2), .FilesizeBytes = My.Computer.FileSystem.GetFileInfo(pptFile).Length, .ModifiedDate = CommonBL.DatetimeToUnix(My.Computer.FileSystem.GetFileInfo(pptFile).LastWriteTimeUtc)})
                        End If
                    End If
                Next
            End If
            Return _allAvailable
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is logged at DEBUG level instead of ERROR.
            CommonBL.SaveLog("DEBUG", LogType.LogError, ex.ToString, False)
            Return Nothing
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
            Return Nothing
        End Try
    End Function
End Class
