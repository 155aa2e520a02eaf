Option Compare Text

Imports System.IO
Imports System.Xml.Serialization
Imports QuaveVan.ShapeTaskpane.BL

Partial Public Class ConfigReader

    ''' <summary>
    ''' The settings as sections, filled from My.Settings by Settings.Populate or read from a file.
    ''' </summary>
    Protected Friend Property Settings As New SettingsXML

    ''' <summary>
    ''' The separate file the shortcut keys went to on the last export, or "".
    ''' </summary>
    Protected Friend Property ShortcutsFilename As String = ""

    ''' <summary>
    ''' The user's own reset point: the settings file saved by "Import ... save as reset defaults".
    ''' </summary>
    Protected Friend Shared ReadOnly Property SettingsDefaultLocation As String
        Get
            ' The path is rebuilt from CommonBL.CommonDataFolder on every read, so it always
            ' follows that folder. InteractiveImport overwrites this file when the user chooses to
            ' save an import as the reset defaults.
            Return My.Computer.FileSystem.CombinePath(CommonBL.CommonDataFolder, "settings.xml")
        End Get
    End Property

    ''' <summary>
    ''' Checked afresh on every read, so a reset point saved earlier in the same session is seen at
    ''' once.
    ''' </summary>
    Protected Friend Shared ReadOnly Property SettingsDefaultFileExists As Boolean
        Get
            Return File.Exists(SettingsDefaultLocation)
        End Get
    End Property

    ''' <summary>
    ''' Writes a path under the user's folders with the variable in place of that folder (for
    ''' example %APPDATA%\QuaveVan), so a file exported on one computer imports on another.
    ''' </summary>
    Protected Friend Shared Function ReplaceWithEnvironmentVars(path As String) As String
        ' Nothing and "" come back unchanged, and SaveSettings on the other side then expands an
        ' empty value to nothing.
        If String.IsNullOrEmpty(path) Then Return path
        For Each var As String In {"LOCALAPPDATA", "APPDATA", "USERPROFILE"}
            Dim value As String = Environment.GetEnvironmentVariable(var)
            ' The prefix test ignores case, as Windows paths do. A variable that is unset or empty
            ' is skipped, so it can never match every path.
            If Not String.IsNullOrEmpty(value) AndAlso path.StartsWith(value, StringComparison.OrdinalIgnoreCase) Then
                ' Only the first matching prefix is replaced. The rest of the path, leading
                ' backslash included, is kept as written, and
                ' Environment.ExpandEnvironmentVariables turns it back into a full path on import.
                Return "%" & var & "%" & path.Substring(value.Length)
            End If
        Next
        ' A path under none of the three folders, such as a network share, is written literally
        ' and read back literally.
        Return path
    End Function

#Region "Interactive import, export and reset"

    ''' <summary>
    ''' Asks for a settings file and the sections to import, then applies them. Returns Yes when
    ''' the file was also saved as the new reset point, OK when imported, Cancel when the user
    ''' stopped, No for a file that is not a settings file and None for an empty or missing file.
    ''' </summary>
    Protected Friend Function InteractiveImport() As DialogResult
        ' CheckFileExists makes the dialog reject a name that does not exist. LoadFile still tests
        ' for existence and for a zero length itself.
        Using ofd As New OpenFileDialog With {.Title = "Import settings", .Filter = "Settings files (*.xml)|*.xml", .CheckFileExists = True}
            ' Any way of closing the dialog other than OK maps to Cancel, the same value
            ' ChooseSections returns when its section dialog is dismissed.
            If ofd.ShowDialog() <> DialogResult.OK Then Return DialogResult.Cancel
            ' ChooseSections sets saveAsResetDefaults as a side effect, so the test below must
            ' come after this call.
            Dim result As DialogResult = ChooseSections(ofd.FileName, ConfigFilter.ProcessMode.Import)
            ' Only an import that completed with OK is copied. The whole chosen file, not just the
            ' chosen sections, overwrites any earlier reset point.
            If result = DialogResult.OK AndAlso saveAsResetDefaults Then
                File.Copy(ofd.FileName, SettingsDefaultLocation, True)
                Return DialogResult.Yes
            End If
            Return result
        End Using
    End Function

    ''' <summary>
    ''' Set by ChooseSections from the section dialog and read by InteractiveImport straight
    ''' afterwards. When ChooseSections returns before its dialog closes with OK, the field keeps
    ''' its value from the previous call.
    ''' </summary>
    Private saveAsResetDefaults As Boolean

    ''' <summary>
    ''' Reads the settings file, lets the user choose among the sections it holds and applies the
    ''' chosen ones (import or reset to the user's defaults).
    ''' </summary>
    Protected Friend Function ChooseSections(fromFile As String, mode As ConfigFilter.ProcessMode) As DialogResult
        ' A None or No result from LoadFile is passed straight up without showing the section
        ' dialog, so the caller can tell an empty file from a file that is not a settings file.
        Dim result As DialogResult = LoadFile(fromFile)
        If result <> DialogResult.OK Then Return result
        Using cf As New ConfigFilter(mode)
            ' All filters start False. The loop then sets each one to whether the loaded file
            ' holds that section, so a section the file lacks starts unticked.
            Dim filters = cf.ResetFilters(False)
            ' Every ItemFilter value is visited. Values HasSection has no case for, such as
            ' ColorToolbarCustomAppend, come out False.
            For Each item As ItemFilter In [Enum].GetValues(GetType(ItemFilter))
                filters(item) = Settings.HasSection(item)
            Next
            If cf.ShowDialog() <> DialogResult.OK Then Return DialogResult.Cancel
            ' Read before the sections are applied. SaveSettings catches its own exceptions, so
            ' this method still returns OK when applying a section fails.
            saveAsResetDefaults = cf.ResetDefaults
            ' With showMsg False a failure here is only logged. The file's folder is passed so
            ' that a bare shortcut-file name inside it resolves beside the settings file.
            Settings.SaveSettings(False, mode, cf.Filters, Path.GetDirectoryName(fromFile))
        End Using
        Return DialogResult.OK
    End Function

    ''' <summary>
    ''' Reads a settings file into Settings: OK, None (missing or empty) or No (not a settings file).
    ''' </summary>
    Protected Friend Function LoadFile(fromFile As String) As DialogResult
        ' A missing file and a zero-byte file both give None before the serializer runs. An empty
        ' stream would otherwise throw and be reported as No.
        If Not File.Exists(fromFile) OrElse New FileInfo(fromFile).Length = 0 Then Return DialogResult.None
        Try
            Using sr As New StreamReader(fromFile)
                ' Settings is replaced only when deserialization returns. On an exception the
                ' previous Settings object stays in place.
                Settings = CType(New XmlSerializer(GetType(SettingsXML)).Deserialize(sr), SettingsXML)
            End Using
        Catch ex As Exception
            ' Any failure, such as malformed XML or a root element other than settings, is logged
            ' and reported as No.
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
            Return DialogResult.No
        End Try
        ' A file with a settings root but no config element deserializes to an empty list, and it
        ' counts as None, like an empty file.
        If Settings Is Nothing OrElse Settings.Config.Count = 0 Then Return DialogResult.None
        Return DialogResult.OK
    End Function

    ''' <summary>
    ''' Asks for the sections and the file, then exports. Returns 0 when nothing was exported, 1
    ''' when exported and 2 when the shortcut keys also went to their own file (ShortcutsFilename).
    ''' </summary>
    Protected Friend Function ExportInteractive() As Integer
        ' The dictionary reference is taken inside the Using block and used after the section
        ' dialog has been disposed.
        Dim filters As Dictionary(Of ItemFilter, Boolean)
        Using cf As New ConfigFilter(ConfigFilter.ProcessMode.Export)
            ' Starts from ResetFilters(True), where ChooseSections starts from False and then sets
            ' each filter from the file's content.
            cf.ResetFilters(True)
            ' Cancelling either dialog returns 0, the same result as a failed write.
            If cf.ShowDialog() <> DialogResult.OK Then Return 0
            filters = cf.Filters
        End Using
        Using sfd As New SaveFileDialog With {.Title = "Export settings", .Filter = "Settings files (*.xml)|*.xml", .FileName = "settings-export.xml"}
            If sfd.ShowDialog() <> DialogResult.OK Then Return 0
            Return ExportTo(sfd.FileName, filters)
        End Using
    End Function

    ''' <summary>
    ''' Writes the chosen sections of the current settings to the file; the shortcut keys go to a
    ''' file of their own next to it ("name-shortcuts.xml").
    ''' </summary>
    Protected Friend Function ExportTo(toFile As String, filters As Dictionary(Of ItemFilter, Boolean)) As Integer
        ' The live settings are snapshotted into Settings first. This replaces anything a previous
        ' LoadFile read in, so an export always reflects the current state and never a file
        ' imported earlier.
        Settings.Populate()
        ' Cleared on every export, so a name left over from an earlier export is never reported.
        ShortcutsFilename = ""
        ' The shortcut keys are copied only when their section is chosen and the add-in's own
        ' shortcut file exists. The filters dictionary must contain the KeyboardShortcutMapping
        ' key, because the indexer throws on a missing key.
        If filters(ItemFilter.KeyboardShortcutMapping) AndAlso File.Exists(Hotkeys.ShortcutConfigFileFullPath) Then
            ' Example: a toFile of C:\out\team.xml gives C:\out\team-shortcuts.xml, overwritten if
            ' it already exists.
            ShortcutsFilename = Path.Combine(Path.GetDirectoryName(toFile), Path.GetFileNameWithoutExtension(toFile) & "-shortcuts.xml")
            File.Copy(Hotkeys.ShortcutConfigFileFullPath, ShortcutsFilename, True)
            ' Only the bare file name goes into the settings file, replacing the full path that
            ' Populate stored. On import, XmlConfigKeyboardShortcutsMapping.SaveSettings then
            ' resolves it against the folder of the settings file. This relies on Populate having
            ' just added exactly one configuration with one mapping section.
            Settings.Config(0).KeyboardShortcutsMapping(0).File = Path.GetFileName(ShortcutsFilename)
        End If
        ' The copy and the rewrite of the name happen before this write, so the settings file
        ' written here names the copied shortcut file.
        If Not Settings.Export(toFile, filters) Then Return 0
        ' 2 tells the caller that a second file was written and that its path is in
        ' ShortcutsFilename.
        Return If(ShortcutsFilename <> "", 2, 1)
    End Function

#End Region

#Region "Settings file"

    <XmlRoot("settings")>
    Partial Public Class SettingsXML

        ''' <summary>
        ''' Each config element in the file becomes one XmlConfig. HasSection and SaveSettings look
        ''' only at the first.
        ''' </summary>
        <XmlElement("config")>
        Public Property Config As New List(Of XmlConfig)

        ''' <summary>
        ''' Replaces the content with the current settings, one section of each kind.
        ''' </summary>
        Public Sub Populate()
            ' Clearing first means repeated calls still leave exactly one configuration.
            Config.Clear()
            Dim c As New XmlConfig
            ' Each section object is created, filled from the live settings by its own Export, and
            ' added as the single entry of its list.
            Dim general As New XmlConfigGeneral : general.Export() : c.General.Add(general)
            Dim footer As New XmlConfigFooter : footer.Export() : c.AutoFooter.Add(footer)
            Dim colors As New XmlConfigColors : colors.Export() : c.ColoredShapes.Add(colors)
            Dim toolbar As New XmlConfigColorToolbar : toolbar.Export() : c.ColorToolbar.Add(toolbar)
            ' The live palette object itself is added rather than an exported copy. It is left out
            ' when the colour tools or their palette are not set up, and HasSection then reports
            ' both palette filters False.
            If AddinCore.coreColorTools IsNot Nothing AndAlso AddinCore.coreColorTools._palette IsNot Nothing Then c.ColorPalette.Add(AddinCore.coreColorTools._palette)
            Dim email As New XmlConfigEmail : email.Export() : c.Email.Add(email)
            Dim formatToolbar As New XmlConfigFormatToolbar : formatToolbar.Export() : c.FormatToolbar.Add(formatToolbar)
            Dim formatTitle As New XmlConfigFormatTitle : formatTitle.Export() : c.FormatTitle.Add(formatTitle)
            Dim library As New XmlConfigSlideLibrary : library.Export() : c.SlideLibrary.Add(library)
            Dim keys As New XmlConfigKeyboardShortcutSettings : keys.Export() : c.KeyboardShortcutSettings.Add(keys)
            Dim mapping As New XmlConfigKeyboardShortcutsMapping : mapping.Export() : c.KeyboardShortcutsMapping.Add(mapping)
            Dim nfz As New XmlConfigNoFlyZone : nfz.Export() : c.NoFlyZone.Add(nfz)
            Dim alignment As New XmlConfigShapeAlignment : alignment.Export() : c.ShapeAlignment.Add(alignment)
            Dim notes As New XmlConfigStickyNotes : notes.Export() : c.StickyNotes.Add(notes)
            Dim tickCross As New XmlTickCross : tickCross.Export() : c.TickCross.Add(tickCross)
            Dim templates As New XmlConfigTemplateLocations : templates.Export() : c.TemplateLocations.Add(templates)
            Dim margins As New XmlConfigMargins : margins.Export() : c.Margins.Add(margins)
            ' The bullet list settings go into the ParagraphStyles list and are written as the
            ' paragraphStyles element.
            Dim bullets As New XmlConfigBulletList : bullets.Export() : c.ParagraphStyles.Add(bullets)
            Dim proofing As New XmlProofing : proofing.Export() : c.ProofingSettings.Add(proofing)
            Dim stamps As New XmlConfigStamps : stamps.Export() : c.Stamps.Add(stamps)
            Config.Add(c)
        End Sub

        ''' <summary>
        ''' Whether the (first) configuration holds the section.
        ''' </summary>
        Protected Friend Function HasSection(item As ItemFilter) As Boolean
            ' A settings object with no configuration holds no section at all.
            If Config.Count = 0 Then Return False
            Dim c As XmlConfig = Config(0)
            Select Case item
                Case ItemFilter.GeneralSettings : Return c.General.Count > 0
                Case ItemFilter.AutoFooter : Return c.AutoFooter.Count > 0
                Case ItemFilter.ColoredShapes : Return c.ColoredShapes.Count > 0
                Case ItemFilter.ColorToolbar : Return c.ColorToolbar.Count > 0
                ' Both palette filters share one test: the first palette must exist and hold at
                ' least one colour. The palette is not checked part by part here.
                Case ItemFilter.ColorToolbarCustom, ItemFilter.ColorToolbarThemeAndStandard
                    Return c.ColorPalette.Count > 0 AndAlso c.ColorPalette(0).List.Count > 0
                Case ItemFilter.Email : Return c.Email.Count > 0
                Case ItemFilter.FormatToolbar : Return c.FormatToolbar.Count > 0
                Case ItemFilter.FormatTitle : Return c.FormatTitle.Count > 0
                Case ItemFilter.SlideLibrary : Return c.SlideLibrary.Count > 0
                Case ItemFilter.KeyboardShortcutSettings : Return c.KeyboardShortcutSettings.Count > 0
                Case ItemFilter.KeyboardShortcutMapping : Return c.KeyboardShortcutsMapping.Count > 0
                Case ItemFilter.NoFlyZone : Return c.NoFlyZone.Count > 0
                Case ItemFilter.ShapeAlignment : Return c.ShapeAlignment.Count > 0
                Case ItemFilter.StickyNotes : Return c.StickyNotes.Count > 0
                Case ItemFilter.TickCross : Return c.TickCross.Count > 0
                Case ItemFilter.TemplateLocations : Return c.TemplateLocations.Count > 0
                Case ItemFilter.Margins : Return c.Margins.Count > 0
                Case ItemFilter.ParagraphStyles : Return c.ParagraphStyles.Count > 0
                Case ItemFilter.ProofingSettings : Return c.ProofingSettings.Count > 0
                Case ItemFilter.StampStyles : Return c.Stamps.Count > 0
            End Select
            ' Values with no case above, such as ColorToolbarCustomAppend, report False.
            Return False
        End Function

        ''' <summary>
        ''' Writes the sections into My.Settings: all of them, or those the filters choose.
        ''' fromFolder is where the settings file lies (the shortcut keys file is looked up there).
        ''' </summary>
        Protected Friend Sub SaveSettings(showMsg As Boolean, mode As ConfigFilter.ProcessMode,
                                          Optional filters As Dictionary(Of ItemFilter, Boolean) = Nothing,
                                          Optional fromFolder As String = "")
            ' With no configuration nothing is applied, and My.Settings is not saved either.
            If Config.Count = 0 Then Return
            Dim c As XmlConfig = Config(0)
            ' A filters value of Nothing applies every section. A key missing from a given
            ' dictionary counts as not chosen instead of throwing. Example: a dictionary holding
            ' only Email = True applies the Email section alone.
            Dim chosen = Function(item As ItemFilter) filters Is Nothing OrElse (filters.ContainsKey(item) AndAlso filters(item))
            Try
                ' Each section applies every entry of its list in file order. If a file repeats an
                ' element, the last entry wins for every value it sets without a condition.
                If chosen(ItemFilter.GeneralSettings) Then c.General.ForEach(Sub(x) x.SaveSettings())
                If chosen(ItemFilter.AutoFooter) Then c.AutoFooter.ForEach(Sub(x) x.SaveSettings())
                If chosen(ItemFilter.ColoredShapes) Then c.ColoredShapes.ForEach(Sub(x) x.SaveSettings())
                If chosen(ItemFilter.ColorToolbar) Then c.ColorToolbar.ForEach(Sub(x) x.SaveSettings())
                ' The palette merge runs only when either palette part is chosen, the file holds a
                ' palette and the colour tools exist.
                If (chosen(ItemFilter.ColorToolbarCustom) OrElse chosen(ItemFilter.ColorToolbarThemeAndStandard)) AndAlso
                    c.ColorPalette.Count > 0 AndAlso AddinCore.coreColorTools IsNot Nothing Then
                    ' Only the chosen part comes from the file: theme and standard colours (which
                    ' lock the palette, to keep them), or user-defined colours in place of the
                    ' user's own, or after them with Append.
                    Dim live As GUI.Palette = AddinCore.coreColorTools._palette
                    Dim imported As GUI.Palette = c.ColorPalette(0)
                    ' After Populate, rather than a file load, the palette in Config is the live
                    ' object itself. This test skips merging a palette into itself and also covers
                    ' a missing live palette.
                    If live IsNot Nothing AndAlso Not ReferenceEquals(live, imported) Then
                        ' custom and themeStandard are worked out once, and every step below
                        ' combines the two.
                        Dim custom = chosen(ItemFilter.ColorToolbarCustom), themeStandard = chosen(ItemFilter.ColorToolbarThemeAndStandard)
                        ' GetSubList(True) gives the user colours. They come from the file when
                        ' custom colours are chosen; otherwise the live user colours are kept.
                        Dim users = If(custom, imported, live).GetSubList(True)
                        ' Append is honoured only with an explicit filters dictionary and only
                        ' together with custom. The live user colours go in front of the file's.
                        ' Example: live user colours A, B and file user colours C give A, B, C.
                        If custom AndAlso filters IsNot Nothing AndAlso chosen(ItemFilter.ColorToolbarCustomAppend) Then users.InsertRange(0, live.GetSubList(True))
                        ' The new list is always the other colours followed by the user colours.
                        ' The other colours come from the file when theme and standard is chosen,
                        ' otherwise from the live palette. Example: custom alone keeps the live
                        ' theme colours and follows them with the file's user colours.
                        live.List = If(themeStandard, imported, live).GetSubList(False).Concat(users).ToList()
                        ' Locking is only switched on here. Choosing custom colours alone leaves
                        ' the lock as it was.
                        If themeStandard Then live.IsLocked = True
                        ' Runs after List has been replaced, so the toolbar is redrawn from the
                        ' merged palette.
                        AddinCore.coreColorTools.RefreshPalette(True, True, True)
                    End If
                End If
                If chosen(ItemFilter.Email) Then c.Email.ForEach(Sub(x) x.SaveSettings())
                If chosen(ItemFilter.FormatToolbar) Then c.FormatToolbar.ForEach(Sub(x) x.SaveSettings())
                If chosen(ItemFilter.FormatTitle) Then c.FormatTitle.ForEach(Sub(x) x.SaveSettings())
                If chosen(ItemFilter.SlideLibrary) Then c.SlideLibrary.ForEach(Sub(x) x.SaveSettings())
                If chosen(ItemFilter.KeyboardShortcutSettings) Then c.KeyboardShortcutSettings.ForEach(Sub(x) x.SaveSettings())
                ' Only the shortcut mapping takes fromFolder, so that a bare file name written by
                ' ExportTo resolves beside the settings file.
                If chosen(ItemFilter.KeyboardShortcutMapping) Then c.KeyboardShortcutsMapping.ForEach(Sub(x) x.SaveSettings(fromFolder))
                If chosen(ItemFilter.NoFlyZone) Then c.NoFlyZone.ForEach(Sub(x) x.SaveSettings())
                If chosen(ItemFilter.ShapeAlignment) Then c.ShapeAlignment.ForEach(Sub(x) x.SaveSettings())
                If chosen(ItemFilter.StickyNotes) Then c.StickyNotes.ForEach(Sub(x) x.SaveSettings())
                If chosen(ItemFilter.TickCross) Then c.TickCross.ForEach(Sub(x) x.SaveSettings())
                If chosen(ItemFilter.TemplateLocations) Then c.TemplateLocations.ForEach(Sub(x) x.SaveSettings())
                If chosen(ItemFilter.Margins) Then c.Margins.ForEach(Sub(x) x.SaveSettings())
                If chosen(ItemFilter.ParagraphStyles) Then c.ParagraphStyles.ForEach(Sub(x) x.SaveSettings())
                If chosen(ItemFilter.ProofingSettings) Then c.ProofingSettings.ForEach(Sub(x) x.SaveSettings())
                If chosen(ItemFilter.StampStyles) Then c.Stamps.ForEach(Sub(x) x.SaveSettings())
                ' Called once, after every chosen section has been applied. An exception in any
                ' section jumps to the Catch and skips this call.
                CommonBL.SaveMySettings(False)
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
                ' A message is shown only on request. ChooseSections passes False, so failures
                ' during an import are only logged.
                If showMsg Then CommonBL.MyMsgBox("Settings could not be applied: " & ex.Message, MsgBoxStyle.Critical, "", False, False)
            End Try
        End Sub

    End Class

    ''' <summary>
    ''' One configuration: a list per section, so a file may leave sections out.
    ''' </summary>
    <Serializable(), System.Runtime.InteropServices.ComVisible(False)>
    Public Class XmlConfig
        ''' <summary>
        ''' Every section is a list, so a file that leaves out an element deserializes to an empty
        ''' list, and HasSection reports that section as absent.
        ''' </summary>
        <XmlElement("general")> Public Property General As New List(Of XmlConfigGeneral)
        <XmlElement("autoFooter")> Public Property AutoFooter As New List(Of XmlConfigFooter)
        <XmlElement("coloredShapes")> Public Property ColoredShapes As New List(Of XmlConfigColors)
        <XmlElement("colorToolbar")> Public Property ColorToolbar As New List(Of XmlConfigColorToolbar)
        ''' <summary>
        ''' The palette is serialized as the colour tools' own type, so the object read from a file
        ''' can feed the merge in SaveSettings directly.
        ''' </summary>
        <XmlElement("colorPalette")> Public Property ColorPalette As New List(Of GUI.Palette)
        <XmlElement("email")> Public Property Email As New List(Of XmlConfigEmail)
        <XmlElement("formatToolbar")> Public Property FormatToolbar As New List(Of XmlConfigFormatToolbar)
        <XmlElement("formatTitle")> Public Property FormatTitle As New List(Of XmlConfigFormatTitle)
        <XmlElement("slideLibrary")> Public Property SlideLibrary As New List(Of XmlConfigSlideLibrary)
        <XmlElement("keyboardShortcutSettings")> Public Property KeyboardShortcutSettings As New List(Of XmlConfigKeyboardShortcutSettings)
        <XmlElement("keyboardShortcutsMapping")> Public Property KeyboardShortcutsMapping As New List(Of XmlConfigKeyboardShortcutsMapping)
        <XmlElement("noFlyZone")> Public Property NoFlyZone As New List(Of XmlConfigNoFlyZone)
        <XmlElement("shapeAlignment")> Public Property ShapeAlignment As New List(Of XmlConfigShapeAlignment)
        <XmlElement("stickyNotes")> Public Property StickyNotes As New List(Of XmlConfigStickyNotes)
        <XmlElement("tickCross")> Public Property TickCross As New List(Of XmlTickCross)
        <XmlElement("templateLocations")> Public Property TemplateLocations As New List(Of XmlConfigTemplateLocations)
        <XmlElement("margins")> Public Property Margins As New List(Of XmlConfigMargins)
        ''' <summary>
        ''' The element name paragraphStyles carries the bullet list settings. Files use this name,
        ''' so renaming it stops those files from loading this section.
        ''' </summary>
        <XmlElement("paragraphStyles")> Public Property ParagraphStyles As New List(Of XmlConfigBulletList)
        <XmlElement("proofing")> Public Property ProofingSettings As New List(Of XmlProofing)
        <XmlElement("stamps")> Public Property Stamps As New List(Of XmlConfigStamps)
    End Class

#End Region

#Region "Sections"

    Partial Public Class XmlConfigShapeAlignment
        ''' <summary>
        ''' An attribute missing from the file leaves its Boolean False, because XmlSerializer sets
        ''' only the attributes it finds.
        ''' </summary>
        <XmlAttribute("alignShapesOverrideToSlide")> Public Property AlignShapesOverrideToSlide As Boolean
        <XmlAttribute("alignShapesOverrideToNFZ")> Public Property AlignShapesOverrideToNFZ As Boolean
        <XmlAttribute("alignShapesOverrideToLastSelected")> Public Property AlignShapesOverrideToLastSelected As Boolean
        <XmlAttribute("alignShapesOverrideToFirstSelected")> Public Property AlignShapesOverrideToFirstSelected As Boolean
        <XmlAttribute("alignShapesToOutermostSelected")> Public Property AlignShapesToOutermostSelected As Boolean
        <XmlAttribute("alignShapesOverrideToTableCellBorder")> Public Property AlignShapesOverrideToTableCellBorder As Boolean
        <XmlAttribute("alignShapesOverrideToTableCellMargin")> Public Property AlignShapesOverrideToTableCellMargin As Boolean
        <XmlAttribute("alignShapeOverrideToNFZ")> Public Property AlignShapeOverrideToNFZ As Boolean
        <XmlAttribute("alignShapeToSlide")> Public Property AlignShapeToSlide As Boolean
    End Class

    Partial Public Class XmlConfigColorToolbar
        Public Sub SaveSettings()
            ' The names on this side differ from the My.Settings names: for example,
            ' SetOutlineWithFill writes FillAndOutlineTogether and PaletteIconSize writes
            ' PanelIconsSize.
            My.Settings.FillAndOutlineTogether = Me.SetOutlineWithFill
            My.Settings.PanelIconsSize = Me.PaletteIconSize
            My.Settings.ColorToolbarExpandThemeShowAccent1to6 = Me.ExpandThemeShowAccent1to6
            My.Settings.ColorToolbarExpandThemeShowAccentShades = Me.ExpandThemeShowAccentShades
            My.Settings.ColorToolbarExpandThemeShowAccentTints = Me.ExpandThemeShowAccentTints
            My.Settings.ColorToolbarExpandThemeShowTextBackground = Me.ExpandThemeShowTextBackground
            My.Settings.ColorToolbarExpandThemeShowTextBackgroundShades = Me.ExpandThemeShowTextBackgroundShades
            My.Settings.ColorToolbarExpandThemeShowTextBackgroundTints = Me.ExpandThemeShowTextBackgroundTints
            My.Settings.ColorToolbarExpandThemeSmall = Me.ExpandThemeSmall
            My.Settings.ColorToolbarExpandThemeGaps = Me.ExpandThemeGaps
            My.Settings.ColorToolbarUsePresentationTheme = Me.UsePresentationTheme
            My.Settings.ColorToolbarAllowReordering = Me.AllowReordering
        End Sub
    End Class

    <Serializable(), System.Runtime.InteropServices.ComVisible(False)>
    Public Class XmlConfigFormatToolbar
        Inherits XmlBase
        ''' <summary>
        ''' An Integer attribute that does not parse makes the whole file fail to deserialize, and
        ''' LoadFile then reports it as No.
        ''' </summary>
        <XmlAttribute("shapeIconSize")> Public Property ShapeIconSize As Integer

        Public Sub Export()
            ShapeIconSize = My.Settings.ShapeToolsIconsSize
        End Sub
        Public Sub SaveSettings()
            My.Settings.ShapeToolsIconsSize = ShapeIconSize
        End Sub
    End Class

    <Serializable(), System.Runtime.InteropServices.ComVisible(False)>
    Public Class XmlConfigFormatTitle
        Inherits XmlBase
        ''' <summary>
        ''' The font sizes are kept as strings and copied through without parsing.
        ''' </summary>
        <XmlAttribute("firstFontSize")> Public Property FirstFontSize As String
        <XmlAttribute("restFontSize")> Public Property RestFontSize As String
        <XmlAttribute("firstBold")> Public Property FirstBold As Boolean
        <XmlAttribute("restBold")> Public Property RestBold As Boolean

        Public Sub Export()
            FirstFontSize = My.Settings.firstTitleFontSize
            RestFontSize = My.Settings.restTitleFontSize
            FirstBold = My.Settings.firstTitleBold
            RestBold = My.Settings.restTitleBold
        End Sub
        Public Sub SaveSettings()
            ' A missing font-size attribute leaves its string Nothing, and the current setting is
            ' then kept. The two Boolean values have no such test, so a missing one writes False.
            If FirstFontSize IsNot Nothing Then My.Settings.firstTitleFontSize = FirstFontSize
            If RestFontSize IsNot Nothing Then My.Settings.restTitleFontSize = RestFontSize
            My.Settings.firstTitleBold = FirstBold
            My.Settings.restTitleBold = RestBold
        End Sub
    End Class

    <Serializable(), System.Runtime.InteropServices.ComVisible(False)>
    Public Class XmlConfigSlideLibrary
        Inherits XmlBase
        <XmlAttribute("location")> Public Property Location As String
        <XmlAttribute("checkForUpdates")> Public Property CheckForUpdates As Boolean
        <XmlAttribute("checkHours")> Public Property CheckHours As Integer
        <XmlAttribute("showMessage")> Public Property ShowMessage As Boolean
        <XmlAttribute("notifyNewSlides")> Public Property NotifyNewSlides As Boolean
        <XmlAttribute("notifyMinDays")> Public Property NotifyMinDays As Integer

        Public Sub Export()
            ' User folders are stored as variables by ReplaceWithEnvironmentVars. SaveSettings
            ' reverses this with ExpandEnvironmentVariables, so the location survives moving to
            ' another computer.
            Location = ReplaceWithEnvironmentVars(My.Settings.corpGalleryServerLocation)
            CheckForUpdates = My.Settings.checkCorpGalleryServer
            CheckHours = My.Settings.checkCorpGalleryServerHours
            ShowMessage = My.Settings.showCorpGalleryMsg
            NotifyNewSlides = My.Settings.galleryPPPAlert
            NotifyMinDays = My.Settings.galleryPPPAlertMinCheckPeriod
        End Sub
        Public Sub SaveSettings()
            ' Nothing becomes "", which clears the location. A variable that is unknown on this
            ' computer stays in the text as written, because ExpandEnvironmentVariables leaves
            ' unresolved names unchanged.
            My.Settings.corpGalleryServerLocation = If(Location Is Nothing, "", Environment.ExpandEnvironmentVariables(Location))
            My.Settings.checkCorpGalleryServer = CheckForUpdates
            My.Settings.checkCorpGalleryServerHours = CheckHours
            My.Settings.showCorpGalleryMsg = ShowMessage
            My.Settings.galleryPPPAlert = NotifyNewSlides
            My.Settings.galleryPPPAlertMinCheckPeriod = NotifyMinDays
        End Sub
    End Class

    <Serializable(), System.Runtime.InteropServices.ComVisible(False)>
    Public Class XmlConfigKeyboardShortcutSettings
        Inherits XmlBase
        <XmlAttribute("enabled")> Public Property Enabled As Boolean
        <XmlAttribute("showAtStartup")> Public Property ShowAtStartup As Boolean
        <XmlAttribute("mcKinseyKeys")> Public Property McKinseyKeys As Boolean
        <XmlAttribute("bainKeys")> Public Property BainKeys As Boolean

        Public Sub Export()
            Enabled = My.Settings.enableShortcuts
            ShowAtStartup = My.Settings.shortcutFormShowAtStartup
            ' The two key-set flags are read through Config rather than My.Settings, unlike the
            ' two values above.
            McKinseyKeys = Config.McKinseyKeys
            BainKeys = Config.BainKeys
        End Sub
        Public Sub SaveSettings()
            ' Hotkeys.Enabled is assigned only when its value differs, so importing an unchanged
            ' value does not set it again.
            If Hotkeys.Enabled <> Enabled Then Hotkeys.Enabled = Enabled
            My.Settings.shortcutFormShowAtStartup = ShowAtStartup
            ' The key-set prompts run only when the flag in the file differs from the current one,
            ' and each is called with False as its second argument.
            If Config.McKinseyKeys <> McKinseyKeys Then Hotkeys.PromptMckShortcuts(McKinseyKeys, False)
            If Config.BainKeys <> BainKeys Then Hotkeys.PromptBainShortcuts(BainKeys, False)
        End Sub
    End Class

    ''' <summary>
    ''' The shortcut keys themselves travel in their own file; this names it (beside the settings
    ''' file on export, the add-in's own shortcut file otherwise).
    ''' </summary>
    <Serializable(), System.Runtime.InteropServices.ComVisible(False)>
    Public Class XmlConfigKeyboardShortcutsMapping
        Inherits XmlBase
        <XmlAttribute("file")> Public Property File As String

        Public Sub Export()
            ' Export stores the add-in's own shortcut file path. ExportTo then replaces it with
            ' the bare name of the copy when the shortcut keys are exported.
            File = ReplaceWithEnvironmentVars(Hotkeys.ShortcutConfigFileFullPath)
        End Sub
        Public Sub SaveSettings(Optional fromFolder As String = "")
            ' With no file named, the current shortcut keys are left as they are.
            If String.IsNullOrEmpty(File) Then Return
            Dim scFile As String = Environment.ExpandEnvironmentVariables(File)
            ' A relative name, as written by ExportTo, is resolved against the folder of the
            ' settings file. With no folder it stays relative to the process's current directory.
            If Not IO.Path.IsPathRooted(scFile) AndAlso fromFolder <> "" Then scFile = IO.Path.Combine(fromFolder, scFile)
            ' Two guards apply: the file must exist, and it must not be the add-in's own shortcut
            ' file. The paths are compared after full-path normalisation and ignoring case, so the
            ' own file is never imported into itself.
            If Not IO.File.Exists(scFile) OrElse
                String.Equals(IO.Path.GetFullPath(scFile), IO.Path.GetFullPath(Hotkeys.ShortcutConfigFileFullPath), StringComparison.OrdinalIgnoreCase) Then Return
            ' The keys are imported first. Only after that are the help text updated and
            ' ExportAsync started, and ExportAsync is not awaited here.
            Hotkeys.ImportShortcuts(scFile)
            Hotkeys.UpdateAllHelpText()
            Hotkeys.ExportAsync()
        End Sub
    End Class

    <Serializable(), System.Runtime.InteropServices.ComVisible(False)>
    Public Class XmlConfigNoFlyZone
        Inherits XmlBase
        <XmlAttribute("top")> Public Property Top As Single
        <XmlAttribute("left")> Public Property Left As Single
        <XmlAttribute("bottom")> Public Property Bottom As Single
        <XmlAttribute("right")> Public Property Right As Single
        ''' <summary>
        ''' The colour components are copied without clamping, so whatever numbers the file holds
        ''' reach My.Settings.
        ''' </summary>
        <XmlAttribute("colorR")> Public Property ColorR As Integer
        <XmlAttribute("colorG")> Public Property ColorG As Integer
        <XmlAttribute("colorB")> Public Property ColorB As Integer
        <XmlAttribute("auto")> Public Property Auto As Boolean
        <XmlAttribute("guidesAdd")> Public Property GuidesAdd As Boolean

        Public Sub Export()
            ' Export and SaveSettings map the same nine settings in opposite directions, so
            ' exporting this section and importing it back restores every value.
            Top = My.Settings.noFlyZoneTopOffset
            Left = My.Settings.noFlyZoneLeftOffset
            Bottom = My.Settings.noFlyZoneBottomOffset
            Right = My.Settings.noFlyZoneRightOffset
            ColorR = My.Settings.noFlyZoneColorR
            ColorG = My.Settings.noFlyZoneColorG
            ColorB = My.Settings.noFlyZoneColorB
            Auto = My.Settings.AutoNoFlyZone
            GuidesAdd = My.Settings.NoFlyZoneGuidesAdd
        End Sub
        Public Sub SaveSettings()
            My.Settings.noFlyZoneTopOffset = Top
            My.Settings.noFlyZoneLeftOffset = Left
            My.Settings.noFlyZoneBottomOffset = Bottom
            My.Settings.noFlyZoneRightOffset = Right
            My.Settings.noFlyZoneColorR = ColorR
            My.Settings.noFlyZoneColorG = ColorG
            My.Settings.noFlyZoneColorB = ColorB
            My.Settings.AutoNoFlyZone = Auto
            My.Settings.NoFlyZoneGuidesAdd = GuidesAdd
        End Sub
    End Class

#End Region

End Class
