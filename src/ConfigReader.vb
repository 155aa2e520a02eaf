' Snapshot classes copy the application's settings (mostly My.Settings, plus template locations
' and footer state) into XML-serializable properties in Export. In SaveSettings they write those
' values back. Folder paths are stored with environment variables substituted on export and
' expanded again on save. Position matters in the list-based sections, because SaveSettings reads
' entries by index in the order Export appended them. SettingsXML.Export empties whichever
' sections of its first Config entry the filters exclude, then serializes the whole object graph
' to a file with XmlSerializer. It reports failures with a message box and a log entry.
Option Explicit On
Option Infer On

Imports System.ComponentModel
Imports System.IO
Imports System.Xml.Serialization

Imports Newtonsoft.Json

Imports QuaveVan.Features.Colors

Partial Public Class ConfigReader
#Region "XML classes"
    ' In order to preserve backwards compatibility and to
    ' maintain some control over the structure of the XML
    ' file these classes do not expose properties for the
    ' Serialization class to read/write directly
    ' Instead the remapping classes expose properties for
    ' persisting to XML whilst maintaing control and allowing
    ' fields to be removed

    <System.Runtime.Serialization.DataContract(), System.Runtime.InteropServices.ComVisible(False)>
    Public Class XmlBase
        ''' <summary>
        ''' Passing Me.GetType() makes Json.NET serialize the runtime type, so a derived section's
        ''' own properties appear in the indented output rather than only those of XmlBase.
        ''' </summary>
        Public Function ToJsonString() As String
            Dim s As New JsonSerializerSettings
            s.Formatting = Formatting.Indented
            Return JsonConvert.SerializeObject(Me, Me.GetType(), Formatting.Indented, s)
        End Function
    End Class

    ''' <summary>
    ''' General options, each persisted as an XML attribute on one element; DisplayName supplies the
    ''' caption shown wherever these properties are listed.
    ''' </summary>
    <Serializable(), System.Runtime.InteropServices.ComVisible(False)>
    Public Class XmlConfigGeneral
        Inherits XmlBase

        <XmlAttribute("defaultTab"), DisplayName("Default Tab")>
        Public Property DefaultTab As Boolean
        <XmlAttribute("allowRedo"), DisplayName("AllowRedo")>
        Public Property AllowRedo As Boolean
        ''' <summary>
        ''' The True initializer is the value kept when deserialized XML has no
        ''' showValviLorContextMenus attribute, because XmlSerializer leaves absent attributes at
        ''' their constructed value.
        ''' </summary>
        <XmlAttribute("showValviLorContextMenus"), DisplayName("Show Context Menus")>
        Public Property ShowValviLorContextMenus As Boolean = True
        <XmlAttribute("promptNewVersions"), DisplayName("Prompt New Verions")>
        Public Property PromptNewVersions As Boolean
        <XmlAttribute("configLocation"), DisplayName("Config Location")>
        Public Property ConfigLocation As String

        ''' <summary>
        ''' Fills this instance from the live settings so it can be serialized; SaveSettings
        ''' performs the same mapping in the opposite direction.
        ''' </summary>
        Public Sub Export()
            Me.DefaultTab = My.Settings.defaultPPPTab
            Me.AllowRedo = My.Settings.redoRepeatShortcutEnabled
            Me.ShowValviLorContextMenus = My.Settings.ShowValviLorContextMenus
            Me.PromptNewVersions = My.Settings.promptForUpdates
            ' The data folder is passed through ReplaceWithEnvironmentVars before storage, and
            ' SaveSettings runs ExpandEnvironmentVariables on it so any %VAR% tokens resolve on
            ' the importing machine.
            Me.ConfigLocation = ReplaceWithEnvironmentVars(CommonBL.CommonDataFolder)
        End Sub
        Public Sub SaveSettings()
            My.Settings.defaultPPPTab = Me.DefaultTab
            My.Settings.redoRepeatShortcutEnabled = Me.AllowRedo
            My.Settings.ShowValviLorContextMenus = Me.ShowValviLorContextMenus
            My.Settings.promptForUpdates = Me.PromptNewVersions
            ' ConfigLocation needs a value here, since Environment.ExpandEnvironmentVariables
            ' throws ArgumentNullException when given Nothing.
            CommonBL.CommonDataFolder = Environment.ExpandEnvironmentVariables(Me.ConfigLocation)
        End Sub
    End Class

    ''' <summary>
    ''' User template folders, written as repeated location elements whose list index maps to a
    ''' TemplateLocations.Source value.
    ''' </summary>
    <Serializable(), System.Runtime.InteropServices.ComVisible(False)>
    Public Class XmlConfigTemplateLocations
        Inherits XmlBase

        ''' <summary>
        ''' User template locations
        ''' </summary>
        <XmlElement("location")>
        Public Property Location As New List(Of TemplateData)

        ''' <summary>
        ''' Clearing first means calling Export twice on the same instance does not duplicate
        ''' entries.
        ''' </summary>
        Public Sub Export()
            ' persist the locations
            Location.Clear()
            If TemplateLocations.Locations IsNot Nothing Then
                For i As Integer = 0 To TemplateLocations.Locations.Count - 1
                    ' Entries are fetched by casting the loop counter to Source, so the export
                    ' follows Source order 0 through Count-1.
                    Dim loc As TemplateData = TemplateLocations.Locations(CType(i, TemplateLocations.Source))
                    ' The folder is rewritten in environment-variable form on the TemplateData
                    ' object before it is added.
                    loc.Folder = ReplaceWithEnvironmentVars(loc.Folder)
                    Location.Add(loc)
                Next
            End If
        End Sub
        Public Sub SaveSettings()
            ' An empty list leaves the current template locations untouched instead of wiping
            ' them.
            If Location.Count > 0 Then
                TemplateLocations.Locations.Clear()
                ' The upper bound is capped at index 3, so at most four locations are restored;
                ' with six entries, only indices 0 to 3 are added, under Source values 0 to 3.
                For i As Integer = 0 To Math.Min(Location.Count - 1, 3)
                    Dim l As TemplateData = Location(i)
                    l.Folder = Environment.ExpandEnvironmentVariables(l.Folder)
                    TemplateLocations.Locations.Add(CType(i, TemplateLocations.Source), l)
                Next i
                ' Persists the rebuilt locations only after every entry has been added.
                TemplateLocations.SaveTemplateLocations()
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Automatic footer options; the colour travels as an ARGB string while My.Settings holds it as
    ''' a numeric string.
    ''' </summary>
    <Serializable(), System.Runtime.InteropServices.ComVisible(False)>
    Public Class XmlConfigFooter
        Inherits XmlBase

        <XmlAttribute("font")>
        Public Property Font As String
        <XmlAttribute("fontSize")>
        Public Property FontSize As Single
        <XmlAttribute("fontColor")>
        Public Property FontColor As String
        <XmlAttribute("leftOffset")>
        Public Property LeftOffset As Single
        <XmlAttribute("bottomOffset")>
        Public Property BottomOffset As Single
        <XmlAttribute("autoUpdate")>
        Public Property AutoUpdate As Boolean
        <XmlAttribute("slideNumberAutoUpdate")>
        Public Property SlideNumberAutoUpdate As Boolean
        ''' <summary>
        ''' Defaults to 1 when the attribute is absent; SaveSettings casts this integer to
        ''' FooterFileName.Location.
        ''' </summary>
        <XmlAttribute("location")>
        Public Property Location As Integer = 1

        Public Sub Export()
            Me.Font = My.Settings.FooterFont
            Me.FontSize = CSng(My.Settings.FooterSize)
            ' The stored colour string is converted to Long and wrapped in ColorDef so it can be
            ' written in ARGB string form.
            Dim col As New ColorExtensions.ColorDef(CLng(My.Settings.FooterColor), True)
            Me.FontColor = col.ARGBString
            Me.LeftOffset = My.Settings.FooterOffsetX
            Me.BottomOffset = My.Settings.FooterOffsetY
            Me.AutoUpdate = FooterFileName.AutoUpdate
            Me.SlideNumberAutoUpdate = My.Settings.slideNumberAutoUpdate
            Me.Location = My.Settings.FooterPosition
        End Sub
        Public Sub SaveSettings()
            My.Settings.FooterFont = Me.Font
            My.Settings.FooterSize = CStr(Me.FontSize)
            ' The reverse conversion: the ARGB string is parsed by ColorDef, and the Color's
            ' ToArgb integer is stored back as a string.
            My.Settings.FooterColor = CStr(New ColorExtensions.ColorDef(Me.FontColor).Colour.ToArgb)
            ' CInt rounds half to even, so a LeftOffset of 2.5 is stored as 2 and 3.5 as 4.
            My.Settings.FooterOffsetX = CInt(Me.LeftOffset)
            My.Settings.FooterOffsetY = CInt(Me.BottomOffset)
            FooterFileName.AutoUpdate = Me.AutoUpdate
            FooterFileName.Position = CType(Me.Location, FooterFileName.Location)
            My.Settings.slideNumberAutoUpdate = Me.SlideNumberAutoUpdate
        End Sub
    End Class

    ''' <summary>
    ''' Colour defaults kept as positional lists of strings, one XML element per entry.
    ''' </summary>
    <Serializable(), System.Runtime.InteropServices.ComVisible(False)>
    Public Class XmlConfigColors
        Inherits XmlBase

        ''' <summary>
        ''' The status indicator colours (traffic light)
        ''' </summary>
        <XmlElement("statusIndicators")>
        Public Property StatusIndicators As New List(Of String)
        ''' <summary>
        ''' The handdrawn circles
        ''' </summary>
        <XmlElement("handdrawnCircles")>
        Public Property HanddrawnCircles As New List(Of String)
        ''' <summary>
        ''' The bold text
        ''' </summary>
        <XmlElement("colorBoldText")>
        Public Property ColorBoldText As New List(Of String)
        <XmlElement("harveyBall")>
        Public Property HarveyBalls As New List(Of String)

        ''' <summary>
        ''' Values are appended without clearing the lists, so each Export call on the same instance
        ''' adds another full set.
        ''' </summary>
        Public Sub Export()
            ' Status Indicators
            Me.StatusIndicators.Add(My.Settings.DefaultColorGreen)
            Me.StatusIndicators.Add(My.Settings.DefaultColorAmber)
            Me.StatusIndicators.Add(My.Settings.DefaultColorRed)
            ' Handdrawn circles
            Me.HanddrawnCircles.Add(My.Settings.DefaultHanddrawnCircleRedColor)
            Me.HanddrawnCircles.Add(My.Settings.DefaultHanddrawnCircleAmberColor)
            Me.HanddrawnCircles.Add(My.Settings.DefaultHanddrawnCircleYellowColor)
            Me.HanddrawnCircles.Add(My.Settings.DefaultHanddrawnCircleGreenColor)
            ' Bold text
            Me.ColorBoldText.Add(My.Settings.ColourBoldText)
            ' Harvey ball
            Me.HarveyBalls.Add(My.Settings.HarveyBallFillColour)
        End Sub
        Public Sub SaveSettings()
            ' Each assignment is guarded by the list length, so a short list updates only its
            ' leading entries; two statusIndicators set green and amber and leave red unchanged.
            If Me.StatusIndicators.Count > 0 Then My.Settings.DefaultColorGreen = Me.StatusIndicators(0)
            If Me.StatusIndicators.Count > 1 Then My.Settings.DefaultColorAmber = Me.StatusIndicators(1)
            If Me.StatusIndicators.Count > 2 Then My.Settings.DefaultColorRed = Me.StatusIndicators(2)
            If Me.HanddrawnCircles.Count > 0 Then My.Settings.DefaultHanddrawnCircleRedColor = Me.HanddrawnCircles(0)
            If Me.HanddrawnCircles.Count > 1 Then My.Settings.DefaultHanddrawnCircleAmberColor = Me.HanddrawnCircles(1)
            If Me.HanddrawnCircles.Count > 2 Then My.Settings.DefaultHanddrawnCircleYellowColor = Me.HanddrawnCircles(2)
            If Me.HanddrawnCircles.Count > 3 Then My.Settings.DefaultHanddrawnCircleGreenColor = Me.HanddrawnCircles(3)
            If Me.ColorBoldText.Count > 0 Then My.Settings.ColourBoldText = Me.ColorBoldText(0)
            If Me.HarveyBalls.Count > 0 Then My.Settings.HarveyBallFillColour = Me.HarveyBalls(0)
        End Sub
    End Class

    ''' <summary>
    ''' Email method, always stored in lower case.
    ''' </summary>
    <Serializable(), System.Runtime.InteropServices.ComVisible(False)>
    Public Class XmlConfigEmail
        Inherits XmlBase

        <XmlAttribute("method")>
        Public Property Method As String

        Public Sub Export()
            Me.Method = My.Settings.emailMethod.ToLower
        End Sub
        Public Sub SaveSettings()
            ' A missing method attribute leaves Method as Nothing, and the existing setting is
            ' then kept.
            If Me.Method IsNot Nothing Then
                My.Settings.emailMethod = Me.Method.ToLower
            End If
        End Sub
    End Class

    <Serializable(), System.Runtime.InteropServices.ComVisible(False)>
    Partial Public Class XmlConfigColorToolbar

        ''' <summary>
        ''' Colour toolbar and palette display options; the initializers are the values used when
        ''' the XML omits an attribute.
        ''' </summary>
        <XmlAttribute("setOutlineWithFill")>
        Public Property SetOutlineWithFill As Boolean
        ''' <summary>
        ''' dont serialize this settings, used only at runtime
        ''' </summary>
        <XmlIgnore(), XmlAttribute("autoSavePaleteConfig")>
        Public Property AutoSavePaleteConfig As Boolean
        <XmlAttribute("paletteIconSize")>
        Public Property PaletteIconSize As Single
        <XmlAttribute("expandThemeShowAccent1to6")>
        Public Property ExpandThemeShowAccent1to6 As Boolean = True
        <XmlAttribute("expandThemeShowShades")>
        Public Property ExpandThemeShowAccentShades As Boolean = False
        <XmlAttribute("expandThemeShowTints")>
        Public Property ExpandThemeShowAccentTints As Boolean = False
        <XmlAttribute("expandThemeShowTextBackground")>
        Public Property ExpandThemeShowTextBackground As Boolean = True
        <XmlAttribute("expandThemeShowTextBackgroundShades")>
        Public Property ExpandThemeShowTextBackgroundShades As Boolean = False
        <XmlAttribute("expandThemeShowTextBackgroundTints")>
        Public Property ExpandThemeShowTextBackgroundTints As Boolean = False
        <XmlAttribute("expandThemeSmall")>
        Public Property ExpandThemeSmall As Boolean = True
        <XmlAttribute("expandThemeGaps")>
        Public Property ExpandThemeGaps As Boolean = True
        <XmlAttribute("usePresentationTheme")>
        Public Property UsePresentationTheme As Boolean = True
        <XmlAttribute("allowReordering")>
        Public Property AllowReordering As Boolean = True

        Public Sub Export()
            Me.SetOutlineWithFill = My.Settings.FillAndOutlineTogether
            ' The palette icon size comes from the setting named PanelIconsSize.
            Me.PaletteIconSize = My.Settings.PanelIconsSize
            Me.ExpandThemeShowAccent1to6 = My.Settings.ColorToolbarExpandThemeShowAccent1to6
            Me.ExpandThemeShowAccentShades = My.Settings.ColorToolbarExpandThemeShowAccentShades
            Me.ExpandThemeShowAccentTints = My.Settings.ColorToolbarExpandThemeShowAccentTints
            Me.ExpandThemeShowTextBackground = My.Settings.ColorToolbarExpandThemeShowTextBackground
            Me.ExpandThemeShowTextBackgroundShades = My.Settings.ColorToolbarExpandThemeShowTextBackgroundShades
            Me.ExpandThemeShowTextBackgroundTints = My.Settings.ColorToolbarExpandThemeShowTextBackgroundTints
            Me.ExpandThemeSmall = My.Settings.ColorToolbarExpandThemeSmall
            Me.ExpandThemeGaps = My.Settings.ColorToolbarExpandThemeGaps
            Me.UsePresentationTheme = My.Settings.ColorToolbarUsePresentationTheme
            Me.AllowReordering = My.Settings.ColorToolbarAllowReordering
        End Sub
    End Class
#End Region

    Partial Public Class SettingsXML
        Inherits XmlBase

        ''' <summary>
        ''' Export the settings to a file
        ''' </summary>
        ''' <param name="file">The file to export the data to</param>
        ''' <param name="Filters">A collection of items to be exported</param>
        ''' <returns>
        ''' True if the export was successful else false
        ''' </returns>
        Protected Friend Function Export(ByVal file As String,
                                         Optional Filters As Dictionary(Of ConfigReader.ItemFilter, Boolean) = Nothing) As Boolean
            ' The filters are applied by emptying sections of Me.Config(0) in place before
            ' serializing, so this object no longer holds the removed sections after the call.
            Try
                ' A section is removed only when its filter key is present with the value False;
                ' absent keys mean the section is exported. The lambda runs only inside the
                ' Nothing check below.
                Dim RemoveSetting = Function(item As ItemFilter) Filters.ContainsKey(item) AndAlso Not Filters(item)
                ' if we have specific filters in place
                If Filters IsNot Nothing AndAlso
                    Filters.Count > 0 Then
                    ' remove restricted settings
                    If RemoveSetting(ItemFilter.GeneralSettings) Then Me.Config(0).General.Clear()
                    ' Each section collection is cleared rather than removed, so the serializer
                    ' emits nothing for it.
                    If RemoveSetting(ItemFilter.AutoFooter) Then Me.Config(0).AutoFooter.Clear()
                    If RemoveSetting(ItemFilter.ColoredShapes) Then Me.Config(0).ColoredShapes.Clear()
                    If RemoveSetting(ItemFilter.ColorToolbar) Then Me.Config(0).ColorToolbar.Clear()
                    ' Palette handling: if both custom and theme/standard are excluded, the
                    ' palette list is emptied, and the palette element itself is also dropped when
                    ' ColorToolbar is excluded. For {ColorToolbarCustom: False,
                    ' ColorToolbarThemeAndStandard: True}, only the first ElseIf applies, and the
                    ' list becomes GetSubList(False).
                    If RemoveSetting(ItemFilter.ColorToolbarCustom) AndAlso
                        RemoveSetting(ItemFilter.ColorToolbarThemeAndStandard) Then
                        ' This indexes Config(0) and ColorPalette(0), so an empty collection
                        ' throws here and is reported through the Catch block as an export
                        ' failure.
                        Me.Config(0).ColorPalette(0).List.Clear()
                        If RemoveSetting(ItemFilter.ColorToolbar) Then
                            ' remove color palette xml element when Color toolbar use case is not selected
                            Me.Config(0).ColorPalette.Clear()
                        End If
                    ElseIf RemoveSetting(ItemFilter.ColorToolbarCustom) Then
                        Me.Config(0).ColorPalette(0).List = Me.Config(0).ColorPalette(0).GetSubList(False)
                    ElseIf RemoveSetting(ItemFilter.ColorToolbarThemeAndStandard) Then
                        ' Reached only when theme/standard is excluded but custom is not.
                        Me.Config(0).ColorPalette(0).List = Me.Config(0).ColorPalette(0).GetSubList(True)
                    End If

                    If RemoveSetting(ItemFilter.Email) Then Me.Config(0).Email.Clear()
                    If RemoveSetting(ItemFilter.FormatToolbar) Then Me.Config(0).FormatToolbar.Clear()
                    If RemoveSetting(ItemFilter.FormatTitle) Then Me.Config(0).FormatTitle.Clear()
                    If RemoveSetting(ItemFilter.SlideLibrary) Then Me.Config(0).SlideLibrary.Clear()
                    If RemoveSetting(ItemFilter.KeyboardShortcutSettings) Then Me.Config(0).KeyboardShortcutSettings.Clear()
                    If RemoveSetting(ItemFilter.KeyboardShortcutMapping) Then Me.Config(0).KeyboardShortcutsMapping.Clear()
                    If RemoveSetting(ItemFilter.NoFlyZone) Then Me.Config(0).NoFlyZone.Clear()
                    If RemoveSetting(ItemFilter.ShapeAlignment) Then Me.Config(0).ShapeAlignment.Clear()
                    If RemoveSetting(ItemFilter.StickyNotes) Then Me.Config(0).StickyNotes.Clear()
                    If RemoveSetting(ItemFilter.TickCross) Then Me.Config(0).TickCross.Clear()
                    If RemoveSetting(ItemFilter.TemplateLocations) Then Me.Config(0).TemplateLocations.Clear()
                    If RemoveSetting(ItemFilter.Margins) Then Me.Config(0).Margins.Clear()
                    If RemoveSetting(ItemFilter.ParagraphStyles) Then Me.Config(0).ParagraphStyles.Clear()
                    If RemoveSetting(ItemFilter.ProofingSettings) Then Me.Config(0).ProofingSettings.Clear()
                    If RemoveSetting(ItemFilter.StampStyles) Then Me.Config(0).Stamps.Clear()

                End If

                ' serialize
                Dim ser As New System.Xml.Serialization.XmlSerializer(GetType(SettingsXML))
                ' StreamWriter creates or overwrites the target file. Using closes it even if
                ' Serialize throws, which can leave a partially written file.
                Using sr As New System.IO.StreamWriter(file)
                    ser.Serialize(sr, Me)
                End Using

                ' True is returned only after the writer has been disposed, so the file is
                ' complete.
                Return True
            Catch ex As Exception
                ' strip out the inner exceptions
                While ex.InnerException IsNot Nothing
                    ' XmlSerializer wraps serialization errors in InvalidOperationException, so
                    ' walking to the innermost exception gives the user the underlying message.
                    ex = ex.InnerException
                End While

                ' Two line breaks separate the heading from the innermost exception message.
                CommonBL.MyMsgBox(String.Format("Export failed: {0}{1}{2}", vbCrLf, vbCrLf, ex.Message),
                           MsgBoxStyle.Critical,
                           "", False, False)

                ' The full ToString of the innermost exception, including its stack trace, goes to
                ' the log, while the user sees only its message.
                CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
                Return False
            Finally
                ' Runs after both success and failure, including after the palette list was
                ' replaced or cleared above.
                AddinCore.coreColorTools.InitializePalette()
            End Try
        End Function

    End Class

End Class
