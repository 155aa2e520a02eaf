' Resolves where the add-in keeps its shared data files and reports facts about the running
' PowerPoint and Office install for the rest of CommonBL. The CommonDataFolder getter is the hub.
' On first read it runs one-time migrations tracked by settings flags, applies any SettingsPath
' registry override, falls back through settings and Public Documents, creates the folder and
' caches the result, and every file path property builds on it. Version checks read the shared
' _version field, which stays zero until CacheVersion runs, so all the IsVersion properties return
' False before that call. Font lists come from the active presentation and the local cloud font
' cache, and Office licensing and platform details come from the Click-to-Run registry key.
Option Compare Text

Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports NetOffice.OfficeApi.Enums
Imports System.IO
Imports System.Security.Cryptography
Imports NetOffice.PowerPointApi
Imports NetOffice.OfficeApi
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports System.Globalization
Imports System.Reflection


Partial Public Class CommonBL


#Region "Global Declarations and accessors"

    ''' <summary>
    ''' Default product name when no style sheet override exists, and also the subfolder name that
    ''' data files are moved into under Public Documents.
    ''' </summary>
    Friend Const QuaveVan As String = "QuaveVan"

    ''' <summary>
    ''' Cached result of the CommonDataFolder getter; Nothing means resolution has not run yet, and
    ''' the setter also writes it directly.
    ''' </summary>
    Private Shared _CommonDataFolder As String

    ''' <summary>
    ''' Tri-state cache: Nothing until AllowUserUpgradeChecks is first read, then the registry value
    ''' or the default True.
    ''' </summary>
    Private Shared _AllowUserUpgradeChecks As Boolean?

    ''' <summary>
    ''' Tri-state cache for AllowSystemUpgradeChecks, filled the same way on first read.
    ''' </summary>
    Private Shared _AllowSystemUpgradeChecks As Boolean?

    Friend Shared gallery As String = "gallery"

    ''' <summary>
    ''' Registry subkey passed to ReadRegistryCUthenLM when reading SettingsPath and the two
    ''' upgrade-check switches.
    ''' </summary>
    Friend Const RegistryBranch As String = "SOFTWARE\QuaveVan"

    ''' <summary>
    ''' Passed as the second argument to MyMsgBox in this file and also returned by
    ''' OfficeVersionNumeric as its fallback major version, so a change here affects both.
    ''' </summary>
    Friend Const posQATEnabled As Integer = 16

    ' Flag to check whether we are in the middle of logging the first startup
    ' To prevent recursion between roaming files

    ' Flag to check when first startup logging completed
    ' To prevent recursion between roaming files

    '  Gallery files

#End Region
#Region "Font selection"

    ''' <summary>
    ''' Builds a sorted list of the font names used in the active presentation, with duplicates
    ''' removed. Names starting with "+m" are passed through ReplaceFont.ParseThemeFont, and its
    ''' result is stored in place of the raw name.
    ''' </summary>
    Friend Shared Function FontListPresentation(Optional theme As MsoFontLanguageIndex = MsoFontLanguageIndex.msoThemeLatin) As List(Of String)
        Dim fontArray As New List(Of String)

        Try
            Dim tempFontArray As New List(Of String)
            Dim pptFonts As NetOffice.PowerPointApi.Fonts = CType(AddinCore.Appl.ActivePresentation, _Presentation).Fonts

            Dim numPPTFonts As Integer = pptFonts.Count

            ' Case-insensitive set, so "Arial" and "arial" count once; the first spelling seen is
            ' the one kept.
            Dim fontSet As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

            ' The PowerPoint Fonts collection is indexed from 1, so the loop runs from 1 to Count
            ' inclusive.
            For i = 1 To numPPTFonts
                Dim tempFontName As String = pptFonts(i).Name   ' as we use indexing, we don't need to load the VBA Type libraries
                If tempFontName.StartsWith("+m") Then
                    tempFontName = ReplaceFont.ParseThemeFont(tempFontName, False)
                End If
                fontSet.Add(tempFontName)
            Next

            ' fontArray is only replaced here, so a failure while reading fonts leaves it as the
            ' empty list created above, and that empty list is returned.
            fontArray = fontSet.ToList()
            fontArray.Sort()

        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, $"FontListPresentation {ex.ToString()}", False)
        End Try

        Return fontArray

    End Function

    ''' <summary>
    ''' Lists cloud fonts cached on this machine by treating each subfolder name under
    ''' LocalAppData\Microsoft\FontCache\4\CloudFonts as a font name. Returns an empty list when
    ''' that folder does not exist, and entries come in the order Directory.GetDirectories gives
    ''' them, unsorted.
    ''' </summary>
    Friend Shared Function FontListCloud() As List(Of String)

        Dim os As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
        Dim cloudFontsFolder As String = My.Computer.FileSystem.CombinePath(os, "Microsoft\FontCache\4\CloudFonts\")

        Dim cloudFontsList As New List(Of String)

        'Scan the directory and add each folder as a new font name
        If Directory.Exists(cloudFontsFolder) Then

            For Each subFolder In Directory.GetDirectories(cloudFontsFolder)
                ' Path.GetFileName on a directory path with no trailing separator returns its last
                ' segment, which is the folder name.
                cloudFontsList.Add(Path.GetFileName(subFolder))
            Next

        End If

        Return cloudFontsList

    End Function

#End Region

#Region "Configuration"

    ''' <summary>
    ''' Inserts the stored licence key and end date into the link path and appends fixed campaign
    ''' tracking parameters.
    ''' </summary>
    Friend Shared ReadOnly Property ReferFriendURL As String

        Get
            Return $"https://referral.example/share/{My.Settings.Licencekey}/{My.Settings.Enddate}" &
            "?utm_source=refer&utm_medium=app&utm_campaign=earnbonus&utm_term=&utm_content=referral"
        End Get

    End Property

    Friend Shared ReadOnly Property IsProductNameOriginal As Boolean

        Get
            ' Option Compare Text makes this comparison case-insensitive, so "quavevan"
            ' also counts as the original name.
            Return ProductName = QuaveVan
        End Get

    End Property


    ''' <summary>
    ''' Any exception while reading the style sheet, such as AddinCore.StyleSheet being Nothing, is
    ''' swallowed and the default name is returned.
    ''' </summary>
    Friend Shared ReadOnly Property ProductName As String

        ' Gets the brandable product name if set
        ' Otherwise returns the default product name QuaveVan

        Get

            Try
                ' if the product name is set use it
                If AddinCore.StyleSheet.ProductName IsNot Nothing Then Return AddinCore.StyleSheet.ProductName

            Catch
            End Try

            Return QuaveVan

        End Get

    End Property

    Friend Shared Property MeasurementSystem As Measurement
        Get


            Return CType(My.Settings.MeasurementSystem, Measurement)

        End Get
        Set(value As Measurement)
            My.Settings.MeasurementSystem = value
        End Set
    End Property

    Friend Shared ReadOnly Property IsMetric As Boolean

        Get

            ' Windows defers to the current region's setting, Metric forces True, and every other
            ' value, including an unexpected number stored in settings, is treated as imperial.
            Select Case MeasurementSystem

                Case Measurement.Windows
                    Return RegionInfo.CurrentRegion.IsMetric

                Case Measurement.Metric
                    Return True


                Case Else ' Imperial
                    Return False

            End Select


        End Get

    End Property

    Protected Friend Shared ReadOnly Property MeasurementString As String

        Get

            ' The choice goes through IsMetric, so with MeasurementSystem set to Windows the text
            ' follows the user's regional settings.
            If Not IsMetric Then Return ImperialString

            Return MetricString

        End Get

    End Property


    ''' <summary>
    ''' Lazily resolves the shared data folder the first time it is read and caches it in
    ''' _CommonDataFolder, so later reads skip all the work below. The order is: a remembered
    ''' registry SettingsPath, then the CommonDataFolder setting, then Public Documents plus the
    ''' product name, then the Common Documents shell folder from the registry. The temp folder is
    ''' the last resort when the chosen folder cannot be created.
    ''' </summary>
    Protected Friend Shared Property CommonDataFolder As String


        Get

            ' Captured once the folder is chosen so the outer handler can put ShowStartupMsg back
            ' after its message; it is still False if the failure happened before that point.
            Dim tempShowStartupMsg As Boolean

            Try
                If _CommonDataFolder Is Nothing Then

                    'At startup write debug to local temp debug log so we know what folder we are using

                    If Not My.Settings.fixCommonDataFolderSetting Then

                        'This code removes the need to hack settings.xml to put in path of trouble with security
                        'By enhancing the settings path with QuaveVan subfolder

                        Try
                            Dim commonFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments)
                            DelayWriteDebugSettingsIssue($"Common folder = {commonFolder}")
                            DelayWriteDebugSettingsIssue($"Settings folder = {My.Settings.CommonDataFolder}")

                            ' One-time adjustment: only when the stored folder is exactly Public
                            ' Documents and a QuaveVan subfolder already exists there is the
                            ' setting pointed at that subfolder; otherwise it is left alone.
                            If My.Settings.CommonDataFolder = commonFolder Then

                                ' Assigning through the property setter creates the folder if
                                ' needed and updates both My.Settings.CommonDataFolder and the
                                ' cache; the getter then carries on and recomputes
                                ' _CommonDataFolder from settings further down.
                                Dim ourFolder As String = My.Computer.FileSystem.CombinePath(commonFolder, QuaveVan)
                                If My.Computer.FileSystem.DirectoryExists(ourFolder) Then
                                    'We only completed moving files from old to new location with version 2.21
                                    'So the only ones with issues will have been running legacy beta code at time of upgrade
                                    'So we don't trigger on version number, just look folder exists
                                    'Don't overwrite files otherwise - will cause error next line will trigger if exists
                                    CommonBL.CommonDataFolder = ourFolder
                                    DelayWriteDebugSettingsIssue($"ACTION: New Settings folder set to {My.Settings.CommonDataFolder}")


                                Else 'Nope our fix folder not set up - either not backed up receiving then updating, or in fact fine
                                    DelayWriteDebugSettingsIssue($"ACTION: New folder doesn't exist, skipping ({My.Settings.CommonDataFolder})")

                                End If
                            Else
                                DelayWriteDebugSettingsIssue($"ACTION: No change to Settings folder required ({My.Settings.CommonDataFolder})")


                            End If
                            AddinCore.LogStartup("")

                        Catch ex As Exception
                        End Try

                        ' Set even when the block above threw, because its Catch swallows
                        ' everything, so this adjustment is attempted only once per settings
                        ' store.
                        My.Settings.fixCommonDataFolderSetting = True

                    End If

                    ' every time we upgrade to fix backup files for lost SettingsPath we delete Backup settings files

                    If My.Settings.fixCommonDataFolderSetting Then

                        ' The file move is only considered after the settings flag is set, so the
                        ' folder setting is adjusted before any files are moved.
                        If Not My.Settings.fixCommonDataFolderFiles Then

                            Dim commonFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments)
                            ' Moves files from Public Documents into its "QuaveVan"
                            ' subfolder. The flag below is only set when the move completed, so a
                            ' failed move is tried again on the next run.
                            Try
                                MoveFilesToCorrectFolderFix(commonFolder, My.Computer.FileSystem.CombinePath(commonFolder, QuaveVan))

                                My.Settings.fixCommonDataFolderFiles = True
                            Catch ex As Exception
                                DelayWriteDebugSettingsIssue($"Moving files to {QuaveVan} folder failed: {ex.Message}")
                            End Try
                        End If

                    End If

                    firstLog = True ' LogStartup stops recursion

                    ' Read once and appended as the folder name to every candidate location below,
                    ' so a branded product name gives a differently named data folder.
                    Dim name = ProductName

                    Dim RegistryPath As String = ReadRegistryCUthenLM("SettingsPath", RegistryBranch)

                    ' A registry value that Path.GetFullPath rejects, such as one with illegal
                    ' path characters, is treated as absent by setting it to Nothing.
                    If Not RegistryPath = "" Then
                        Try
                            Path.GetFullPath(RegistryPath)
                        Catch ex As Exception
                            RegistryPath = Nothing
                        End Try
                    End If

                    'If registry is a valid path not equal to the one the settings files knows
                    If RegistryPath IsNot Nothing AndAlso RegistryPath <> My.Settings.CommonDataFolderRegistry Then

                        ' The raw registry text is remembered and saved immediately, so on later
                        ' runs an unchanged registry value skips this block.
                        My.Settings.CommonDataFolderRegistry = RegistryPath
                        SaveMySettings(False)

                        Dim registryNewPath As String = Environment.ExpandEnvironmentVariables(RegistryPath)

                        ' The expanded path gets the product name appended unless it already ends
                        ' with it. For example, a value expanding to D:\Shared becomes
                        ' D:\Shared\QuaveVan, while D:\Shared\QuaveVan\ is kept as it is.
                        If registryNewPath <> "" AndAlso Not (registryNewPath.EndsWith(name) Or registryNewPath.EndsWith(name & "\")) Then
                            Try
                                registryNewPath = My.Computer.FileSystem.CombinePath(Environment.ExpandEnvironmentVariables(registryNewPath), name)

                            Catch ex As Exception

                                ' If combining fails, the user is told and the folder falls back
                                ' to Public Documents plus the product name.
                                MyMsgBox($"Failed to load application settings folder from registry item SettingsPath: {vbCrLf}""{registryNewPath}""", posQATEnabled, $"{ProductName} Startup error", False, False)
                                registryNewPath = My.Computer.FileSystem.CombinePath(Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments), name)

                            End Try
                        End If

                        ' CommonDataFolderRegistry holds the raw registry text at this point, so
                        ' this compares the expanded, name-suffixed path with the unexpanded
                        ' value; they differ whenever expansion or the suffix changed anything,
                        ' and the settings folder is then replaced.
                        If registryNewPath <> My.Settings.CommonDataFolderRegistry Then

                            My.Settings.CommonDataFolderRegistry = RegistryPath

                            If registryNewPath <> "" Then
                                My.Settings.CommonDataFolder = registryNewPath
                            End If


                        End If

                        'Failsafe to avoid constantly checking registry against our settings
                    ElseIf RegistryPath Is Nothing AndAlso My.Settings.CommonDataFolderRegistry <> "" Then
                        ' When the registry value has gone but an older one is still remembered,
                        ' the remembered value is cleared, so the folder below comes from the
                        ' settings value instead of the old registry path.
                        My.Settings.CommonDataFolderRegistry = RegistryPath

                        If RegistryPath <> "" Then
                            My.Settings.CommonDataFolder = RegistryPath
                        End If

                    End If

                    ' A remembered registry path wins over everything else. It is expanded and
                    ' suffixed with the product name again on each resolution, and if expansion
                    ' throws, the plain settings folder is used.
                    If Not My.Settings.CommonDataFolderRegistry = "" Then

                        Dim registryFolder As String
                        Try
                            registryFolder = Environment.ExpandEnvironmentVariables(My.Settings.CommonDataFolderRegistry)
                            If Not (registryFolder.EndsWith(name) Or registryFolder.EndsWith(name & "\")) Then
                                registryFolder = My.Computer.FileSystem.CombinePath(registryFolder, name)
                            End If
                        Catch ex As Exception
                            registryFolder = My.Settings.CommonDataFolder
                        End Try
                        _CommonDataFolder = registryFolder


                    ElseIf Not My.Settings.CommonDataFolder = "" Then

                        _CommonDataFolder = My.Settings.CommonDataFolder

                    ElseIf Not (Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments) = "") Then

                        _CommonDataFolder = My.Computer.FileSystem.CombinePath(Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments), name)


                    Else

                        ' Last resort reads the Common Documents entry from the Explorer Shell
                        ' Folders registry key and appends the product name.
                        _CommonDataFolder = My.Computer.FileSystem.CombinePath(ReadRegistryCUthenLM("Common Documents", "SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders"), name)


                    End If

                    tempShowStartupMsg = My.Settings.ShowStartupMsg

                    Try
                        ' Creating the folder here lets the path properties build on an existing
                        ' directory; when creation fails, the temp folder plus the product name is
                        ' used instead.
                        If Not My.Computer.FileSystem.DirectoryExists(_CommonDataFolder) Then
                            My.Computer.FileSystem.CreateDirectory(_CommonDataFolder)

                            My.Settings.CommonDataFolder = _CommonDataFolder
                        End If

                    Catch ex As Exception
                        Dim tempFolder As String = _CommonDataFolder
                        'This will not fix till next run after change of settings path but log
                        _CommonDataFolder = My.Computer.FileSystem.CombinePath(Path.GetTempPath(), name)
                    End Try

                    ' Whatever folder was finally chosen, including the temp fallback, is written
                    ' back so the setting matches the cached value.
                    If _CommonDataFolder <> My.Settings.CommonDataFolder Then

                        My.Settings.CommonDataFolder = _CommonDataFolder

                    End If

                End If

            Catch ex As Exception

                'Shouldn't ever get here unless Regstry and settings db deleted
                Dim tempFolder = _CommonDataFolder
                'This will not fix till next run after change of settings path but log
                Dim name = ProductName
                ' Reached only when something outside the inner handlers throws; the temp folder
                ' plus the product name becomes the data folder, and settings are saved.
                _CommonDataFolder = My.Computer.FileSystem.CombinePath(Path.GetTempPath(), name)
                SaveMySettings(False) 'Force as new settings
                ' The message names the folder that could not be used; ShowStartupMsg is then
                ' reset to the captured value, whatever MyMsgBox did with it.
                If My.Settings.ShowStartupMsg Then
                    MyMsgBox($"Saving configuration settings to temp folder as {vbCrLf}{tempFolder}{vbCrLf} is not accessible", posQATEnabled, $"{CommonBL.ProductName} Startup error", My.Settings.ShowStartupMsg, tempShowStartupMsg)
                    My.Settings.ShowStartupMsg = tempShowStartupMsg
                End If

            End Try
            ' Set on every read, not only the first one that resolves the folder.
            firstLogFinished = True

            Return _CommonDataFolder

        End Get

        Set(value As String)

            ' The folder is created first, so a path that cannot be created throws before the
            ' setting or the cache changes.
            If Not My.Computer.FileSystem.DirectoryExists(value) Then

                My.Computer.FileSystem.CreateDirectory(value)

            End If

            My.Settings.CommonDataFolder = value

            _CommonDataFolder = value

        End Set


    End Property

    ''' <summary>
    ''' Moves known data files from the old folder into the new one, with a conflict rule for each
    ''' file name; PT.log is merged through MergeTextFilesUniqueLines. Custom gallery folders are
    ''' then moved by FileMoveHelper, and any exception is passed to the caller unchanged.
    ''' </summary>
    Private Shared Sub MoveFilesToCorrectFolderFix(oldFolder As String, newFolder As String)
        Try
            ' 1. Create a list of rules specific to this migration.
            Dim migrationRules As New List(Of FileMoveRule) From {
            New FileMoveRule("shortcuts.xml", FileConflictAction.VersionAndKeepLatestUntimestamped),
            New FileMoveRule("shortcuts-backup.xml", FileConflictAction.VersionAndKeepLatestUntimestamped),
            New FileMoveRule("settings.xml", FileConflictAction.VersionAndKeepLatestUntimestamped),
            New FileMoveRule("license.xml", FileConflictAction.KeepLatestOnlyNoVersion),
            New FileMoveRule("gallery.cache", FileConflictAction.KeepLatestOnlyNoVersion),
            New FileMoveRule("shapesgallery.pptx", FileConflictAction.VersionAndKeepLatestUntimestamped),
            New FileMoveRule("PT.log", FileConflictAction.MergeContentsKeepMergedResultOnly, AddressOf FileMoveHelper.MergeTextFilesUniqueLines)
        }

            ' 2. Call the reusable helper to process all files according to the rules.
            FileMoveHelper.ProcessFiles(oldFolder, newFolder, migrationRules)

            ' 3. Call the specific helper for moving custom gallery folders.
            FileMoveHelper.MoveFoldersContainingOnlyCorporateGallery(oldFolder, newFolder)

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Reads AllowUserUpgradeChecks under RegistryBranch on first access and caches it for the life
    ''' of the process. A missing value means True, and a convertible value decides the result, e.g.
    ''' 0 or "False" gives False. A value CBool cannot convert, such as "abc", throws, and the Catch
    ''' stores True.
    ''' </summary>
    Public Shared ReadOnly Property AllowUserUpgradeChecks As Boolean

        Get
            Try
                If _AllowUserUpgradeChecks Is Nothing Then

                    Dim registryValue As Object = ReadRegistryCUthenLM("AllowUserUpgradeChecks", RegistryBranch)
                    If registryValue Is Nothing Then _AllowUserUpgradeChecks = True Else _AllowUserUpgradeChecks = CBool(registryValue)
                End If

                Return CBool(_AllowUserUpgradeChecks)

            Catch ex As Exception
                'just in case did not handle course C return value
                _AllowUserUpgradeChecks = True
            End Try
            Return CBool(_AllowUserUpgradeChecks)

        End Get

    End Property

    ''' <summary>
    ''' Same caching and defaulting as AllowUserUpgradeChecks, applied to the
    ''' AllowSystemUpgradeChecks registry value.
    ''' </summary>
    Public Shared ReadOnly Property AllowSystemUpgradeChecks As Boolean

        Get
            Try
                If _AllowSystemUpgradeChecks Is Nothing Then

                    Dim registryValue As Object = ReadRegistryCUthenLM("AllowSystemUpgradeChecks", RegistryBranch)
                    If registryValue Is Nothing Then _AllowSystemUpgradeChecks = True Else _AllowSystemUpgradeChecks = CBool(registryValue)
                End If

                Return CBool(_AllowSystemUpgradeChecks)

            Catch ex As Exception
                'just in case did not handle course C return value
                _AllowSystemUpgradeChecks = True
            End Try
            Return CBool(_AllowSystemUpgradeChecks)

        End Get

    End Property


    ' File is writeable or if change location to read from file (e.g. SQL Server or Sharepoint
    Friend Shared ReadOnly Property commonlicencePathXMLFile As String

        Get

            ' Each path property reads CommonDataFolder, so whichever one is used first triggers
            ' the whole folder resolution above.
            Return My.Computer.FileSystem.CombinePath(CommonDataFolder, commonlicenceFile)

        End Get

    End Property

    Friend Shared ReadOnly Property configPathXMLFile As String

        Get

            Return My.Computer.FileSystem.CombinePath(CommonDataFolder, configFile)

        End Get

    End Property


    Friend Shared ReadOnly Property ToolboxGalleryPathPPTFile As String
        'Read-only
        Get
            Return CommonDataFolder & System.IO.Path.DirectorySeparatorChar & toolboxGalleryPPTFile

        End Get

    End Property

    Friend Shared ReadOnly Property shapesGalleryPathPPTFile As String
        'Read-only
        Get
            Return CommonDataFolder & System.IO.Path.DirectorySeparatorChar & shapesGalleryPPTFile

        End Get

    End Property

    Friend Shared ReadOnly Property corporateGalleryPathPPTFile As String
        'Read-only
        Get
            Return CommonDataFolder & System.IO.Path.DirectorySeparatorChar & corporateGalleryPPTFile

        End Get

    End Property

    Friend Shared ReadOnly Property agendaCoverPathPPTFile As String
        'Read-only

        Get
            Return My.Computer.FileSystem.CombinePath(CommonDataFolder, agendaCoverPPTFile)

        End Get
    End Property
    Friend Shared ReadOnly Property agendaDividerPathPPTFile As String
        'Read-only

        Get
            Return My.Computer.FileSystem.CombinePath(CommonDataFolder, agendaDividerPPTFile)

        End Get
    End Property


    Friend Shared ReadOnly Property favoriteGalleryPathPPTFile As String
        'Read-only
        Get
            Return My.Computer.FileSystem.CombinePath(CommonDataFolder, favoriteGalleryPPTFile)

        End Get

    End Property


    Friend Shared ReadOnly Property shapesGalleryPathXMLFile As String
        'Read-only
        Get
            Return My.Computer.FileSystem.CombinePath(CommonDataFolder, shapesGalleryXMLFile)


        End Get

    End Property


    Friend Shared ReadOnly Property corporateGalleryPathXMLFile As String
        'Read-only
        Get
            Return My.Computer.FileSystem.CombinePath(CommonDataFolder, corporateGalleryXMLFile)

        End Get

    End Property


    Friend Shared ReadOnly Property defaultPPPTemplatesGalleryFolderPath As String
        'Read-only
        Get
            Return My.Computer.FileSystem.CombinePath(CommonDataFolder, templatesGalleryFolder)


        End Get

    End Property

    Friend Shared ReadOnly Property jsonStampsFilePath As String
        'Read-only
        Get
            Return My.Computer.FileSystem.CombinePath(CommonDataFolder, jsonStampsFilename)

        End Get

    End Property


    Friend Shared ReadOnly Property galleryCacheFilePath As String
        'Read-only
        Get
            Return My.Computer.FileSystem.CombinePath(CommonDataFolder, galleryCacheFile)

        End Get

    End Property

    Friend Shared ReadOnly Property galleryCacheFilePathOld As String
        'Read-only
        Get
            Return My.Computer.FileSystem.CombinePath(CommonDataFolder, "gallery")

        End Get

    End Property

    Friend Shared ReadOnly Property galleryCacheFilenameZip As String
        'Read-only
        Get
            Return My.Computer.FileSystem.CombinePath(CommonDataFolder, "gallery.cache.zip")

        End Get

    End Property

    Friend Shared ReadOnly Property filePrefix As String
        'Read-only
        Get
            Return My.Computer.FileSystem.CombinePath(CommonDataFolder, shapePrefix)

        End Get

    End Property

    Friend Shared ReadOnly Property LogFileFullPath As String
        'Read-only
        Get
            Return CommonDataFolder & Path.DirectorySeparatorChar & logFileName

        End Get

    End Property


#End Region

#Region "Registry and Version"

    ''' <summary>
    ''' Holds the PowerPoint major version once CacheVersion has filled it in; it stays 0 until
    ''' then.
    ''' </summary>
    Private Shared Property _version As Decimal
    Private Shared Property _productVersion As String


    ''' <summary>
    ''' Cached on first read as the FileVersion of the assembly containing CommonBL, or, if that
    ''' throws, the ProductVersion of the executing assembly.
    ''' </summary>
    Protected Friend Shared ReadOnly Property ProductVersion As String

        Get

            If _productVersion Is Nothing Then

                Try

                    ' this gets the version of the dll and not the version of this subroutine
                    _productVersion = FileVersionInfo.GetVersionInfo(Assembly.GetAssembly(GetType(CommonBL)).Location).FileVersion

                Catch ex As Exception
                    _productVersion = FileVersionInfo.GetVersionInfo(Assembly.GetExecutingAssembly.Location).ProductVersion

                End Try
            End If

            Return _productVersion


        End Get

    End Property

    ''' <summary>
    ''' Declared without a type, so it returns _version boxed as Object.
    ''' </summary>
    Protected Friend Shared ReadOnly Property PPTVersion

        Get
            Return _version
        End Get
    End Property

    Protected Friend Shared Sub CacheVersion()

        Try
            ' For a Decimal, comparing with Nothing means comparing with 0, so the version is
            ' fetched only while it is unset; a 16.x host stores 16.
            If _version = Nothing Then _version = OfficeVersionNumeric
        Catch ex As Exception

        End Try

    End Sub



    ''' <summary>
    ''' The ranges here and below are half-open: 12 is 2007, 13 and 14 count as 2010, 15 is 2013 and
    ''' 16 is 2016. A value of 0, before CacheVersion, matches none of them.
    ''' </summary>
    Protected Friend Shared ReadOnly Property IsVersion2007 As Boolean

        Get
            Return _version >= 12 And _version < 13


        End Get

    End Property

    ''' <summary>
    ''' True for 15 and above, so it is also True whenever IsVersion2016 is.
    ''' </summary>
    Protected Friend Shared ReadOnly Property IsVersion2013orLater As Boolean

        Get
            Return _version >= 15


        End Get

    End Property

    ''' <summary>
    ''' Untyped like PPTVersion, so the Boolean comes back as Object.
    ''' </summary>
    Protected Friend Shared ReadOnly Property IsVersion2010
        Get

            Return _version >= 13 And _version < 15

        End Get
    End Property

    Protected Friend Shared ReadOnly Property IsVersion2013
        Get

            Return _version >= 15 And _version < 16

        End Get
    End Property


    Protected Friend Shared ReadOnly Property IsVersion2016
        Get

            Return _version >= 16 And _version < 17

        End Get
    End Property


    Protected Friend Shared ReadOnly Property OfficeVersionRegistry As String
        Get
            Try
                ' Comma-decimal cultures can report "16,0", and replacing commas gives "16.0". Any
                ' failure returns "16.0", and a Nothing version string passes through as Nothing.
                Return AddinCore.Appl.Version?.Replace(",", ".") 'Local european culture
            Catch ex As Exception
                Return "16.0" 'new default install
            End Try


        End Get
    End Property

    ''' <summary>
    ''' Takes the text before the first comma or period of the application version, so "16.0.1234"
    ''' and "16,0" both give 16. It returns posQATEnabled, which is 16, when there is no
    ''' application, when the major part is not an integer, or when reading throws.
    ''' </summary>
    Protected Friend Shared ReadOnly Property OfficeVersionNumeric As Integer
        Get
            ' return the version of PowerPoint - not this code running
            ' I.E. PowerPoint 2007 with 2010 code version = Powerpoint 2007
            Try
                If Not AddinCore.Appl Is Nothing Then

                    ' On European cultures decimal point is a comma N.B. not China for Region and China for language experience
                    Dim versionParts As String() = AddinCore.Appl.Version.Split({","c, "."c}, StringSplitOptions.None)
                    If versionParts.Length > 0 Then
                        'Go for major QuaveVan uses - not revision e.g. .1234
                        Dim major = versionParts(0)
                        Dim i As Integer
                        If Integer.TryParse(major, i) Then
                            ' CInt parses the same text again; i already holds the same value.
                            Return CInt(major)
                        End If
                    End If

                End If
            Catch ex As Exception
            End Try
            Return posQATEnabled
        End Get
    End Property


    Public Shared ReadOnly Property OfficeProductReleaseIds As String
        Get
            Return CommonBL.GetOfficeProductReleaseIds()
        End Get
    End Property

    ''' <summary>
    ''' Reads ProductReleaseIds from the Click-to-Run configuration key under HKLM. The 64-bit view
    ''' is tried first, the 32-bit view only when that gives blank text, and an empty string is
    ''' returned when both are blank.
    ''' </summary>
    Private Shared Function GetOfficeProductReleaseIds() As String
        Dim subKeyPath As String =
            "SOFTWARE\Microsoft\Office\ClickToRun\Configuration"
        Dim valueName As String = "ProductReleaseIds"

        ' Prefer 64-bit registry view when available, fall back to 32-bit.
        Dim result As String = ReadRegistryString(RegistryHive.LocalMachine, RegistryView.Registry64, subKeyPath, valueName)
        If Not String.IsNullOrWhiteSpace(result) Then Return result

        result = ReadRegistryString(RegistryHive.LocalMachine, RegistryView.Registry32, subKeyPath, valueName)
        If Not String.IsNullOrWhiteSpace(result) Then Return result

        Return ""
    End Function

    ''' <summary>
    ''' Opens the key read-only in the given hive and view. A missing key or value yields "", and
    ''' any exception is logged with the view name and also yields "", so callers only need to test
    ''' for blank text.
    ''' </summary>
    Private Shared Function ReadRegistryString(hive As RegistryHive,
                                               view As RegistryView,
                                               subKey As String,
                                               valueName As String) As String
        Try
            Using baseKey As RegistryKey = RegistryKey.OpenBaseKey(hive, view)
                Using key As RegistryKey = baseKey.OpenSubKey(subKey, writable:=False)
                    If key Is Nothing Then Return ""
                    Dim value As Object = key.GetValue(valueName, "")
                    If value Is Nothing Then Return ""
                    Return Convert.ToString(value)
                End Using
            End Using
        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, $"ReadRegistryString {view.ToString()} {ex.ToString()}", False)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Same two-view lookup as GetOfficeProductReleaseIds but for the Platform value, using the
    ''' overload whose hive is fixed to LocalMachine.
    ''' </summary>
    Public Shared ReadOnly Property OfficePlatform As String
        Get
            Dim subKeyPath As String =
            "SOFTWARE\Microsoft\Office\ClickToRun\Configuration"
            Dim valueName As String = "Platform"

            ' Prefer 64-bit registry view when available, fall back to 32-bit.
            Dim result As String = ReadRegistryString(RegistryView.Registry64, subKeyPath, valueName)
            If Not String.IsNullOrWhiteSpace(result) Then Return result

            result = ReadRegistryString(RegistryView.Registry32, subKeyPath, valueName)
            If Not String.IsNullOrWhiteSpace(result) Then Return result

            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Behaves like the four-argument overload with the hive fixed to LocalMachine; its log entries
    ''' are labelled OfficePlatform.
    ''' </summary>
    Private Shared Function ReadRegistryString(view As RegistryView,
                                               subKey As String,
                                               valueName As String) As String
        Try
            Using baseKey As RegistryKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, view)
                Using key As RegistryKey = baseKey.OpenSubKey(subKey, writable:=False)
                    If key Is Nothing Then Return ""
                    Dim value As Object = key.GetValue(valueName, "")
                    If value Is Nothing Then Return ""
                    Return Convert.ToString(value)
                End Using
            End Using
        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, $"OfficePlatform {view.ToString()} {ex.ToString()}", False)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Caches the outcome of IsOffice365 for the life of the process; Nothing means it has not been
    ''' computed yet.
    ''' </summary>
    Private Shared _isPerpetual As Boolean?
    ''' <summary>
    ''' True when ProductReleaseIds contains "O365" in any letter case, e.g. "O365ProPlusRetail";
    ''' blank or unreadable registry data gives False, and an exception is logged and returns False.
    ''' </summary>
    Public Shared ReadOnly Property IsOffice365 As Boolean
        Get
            Try
                If _isPerpetual Is Nothing Then
                    Dim product As String = OfficeProductReleaseIds

                    If String.IsNullOrWhiteSpace(product) Then
                        _isPerpetual = False
                    Else
                        _isPerpetual = product.IndexOf("O365", StringComparison.OrdinalIgnoreCase) >= 0
                    End If
                End If

                Return _isPerpetual.Value
            Catch ex As Exception
                SaveLog("ERROR", LogType.LogError, $"IsOffice365 {ex.ToString()}", False)
                Return False
            End Try
        End Get
    End Property

    Public Shared ReadOnly Property IsOffice64bit As Boolean
        Get
            ' Pointer size of the current process: 8 bytes in a 64-bit process and 4 in a 32-bit
            ' one.
            Return IntPtr.Size = 8
        End Get
    End Property


    ''' <summary>
    ''' Writes str to the log only when the logAll setting is on, tagged LOGALL with
    ''' LogType.License; failures are logged as errors and never reach the caller.
    ''' </summary>
    Public Shared Sub WriteDebugLogAll(Optional str As String = "")
        Try
            If My.Settings.logAll Then
                SaveLog("LOGALL", LogType.License, $"{str}", False)
            End If
        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, $"WriteDebugPerf {ex.ToString()}", False)

        End Try
    End Sub

#End Region


End Class
