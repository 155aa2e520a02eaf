' Keeps the colour toolbar's ordered list of PaletteItem swatches together with its show and lock
' flags, and keeps that list in step with the active Office theme. UpdateColors is the central
' path: with a ResetMode it rebuilds the standard and theme blocks or drops user-defined items,
' otherwise AddNewSubColors re-expands each theme swatch into a base plus five tints and a scan
' recolours them from the selected slide or the given scheme. Related swatches sit next to each
' other and share a ThemeColorIndex or a GUID, and the move, delete and variant helpers rely on
' that. The palette is stored as XML, either in palette.xml under CommonDataFolder through Export
' and Import or in settings through Save, which also bumps the shared Version. Option Compare Text
' makes every string comparison here, including Select Case on names and path checks,
' case-insensitive.
Option Compare Text

Imports NetOffice
Imports NetOffice.OfficeApi.Enums
Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports System.Windows.Media
Imports System.Xml.Serialization
Imports QuaveVan.BL
Imports QuaveVan.ColorTaskpane.BL
Imports QuaveVan.Features.Colors

Namespace GUI
''' <summary>
''' XmlSerializer writes the public read/write properties: the three flags become attributes of the
''' root element and List becomes child items, while IsLoadedFromDefaultFile, Version and
''' lastThemeColours are not stored.
''' </summary>
<Serializable()>
<ComVisible(False)>
Public Class Palette
    Inherits XmlBase

    ''' <summary>
    ''' Set only by Import, from whether the file read was the default palette.xml; it is recomputed
    ''' on each import rather than persisted.
    ''' </summary>
    <XmlIgnore>
    Public Property IsLoadedFromDefaultFile As Boolean
    ''' <summary>
    ''' Read by UpdateColors to decide whether the ten Standard2 colours are re-added, and by
    ''' PaletteItem.IsVisible to hide them; a file without this attribute keeps the default True.
    ''' </summary>
    <XmlAttribute("showStandardColors")>
    Public Property ShowStandardColors As Boolean = True
    ''' <summary>
    ''' Gates AddNewSubColors and the re-adding of theme groups in UpdateColors, and is read by
    ''' PaletteItem.IsVisible for every theme swatch.
    ''' </summary>
    <XmlAttribute("showThemeColors")>
    Public Property ShowThemeColors As Boolean = True
    ''' <summary>
    ''' When True, UpdateColors does nothing unless a reset or layout change is requested; in the
    ''' refresh path theme swatches keep their stored colours, and AddNewSubColors rebuilds their
    ''' tints from those colours instead of from the scheme.
    ''' </summary>
    <XmlAttribute("isLocked")>
    Public Property IsLocked As Boolean
    ''' <summary>
    ''' Order is meaningful: a base swatch is followed by its tints, and grouping code looks at
    ''' neighbouring items or at all items sharing a key. Import refills this instance, whereas
    ''' RemoveListStandardAndTheme and RemoveListUserDefined replace it with a new list, so a
    ''' reference taken earlier then points at the old contents.
    ''' </summary>
    Public Property List As List(Of PaletteItem) = New List(Of PaletteItem)

    ''' <summary>
    ''' Shared by every Palette instance and not written by XmlSerializer; Save increments it and
    ''' ToFullThemeColorString formats it into the key string.
    ''' </summary>
    Protected Friend Shared Version As Long

    ''' <summary>
    ''' Untyped (Object) property giving the full path of palette.xml in CommonDataFolder; Export,
    ''' Import and DeleteFile fall back to it when no path is given.
    ''' </summary>
    Private ReadOnly Property DefaultLocation
        Get
            Return My.Computer.FileSystem.CombinePath(CommonDataFolder, "palette.xml")
        End Get
    End Property

    ''' <summary>
    ''' Queries the file system on every read, so the answer follows files created or deleted
    ''' elsewhere.
    ''' </summary>
    Protected Friend ReadOnly Property ColorPaletteExists As Boolean
        Get
            If My.Computer.FileSystem.FileExists(DefaultLocation) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' XmlSerializer calls this parameterless constructor before reading attributes, so any
    ''' attribute missing from a file leaves these defaults in place: both groups shown and
    ''' unlocked.
    ''' </summary>
    Public Sub New()
        Me.ShowThemeColors = True
        Me.ShowStandardColors = True
        Me.IsLocked = False
    End Sub

    ''' <summary>
    ''' Gives theme swatches that lack a TintIndex one, then recomputes brightness and names. For an
    ''' item whose TintIndex is -1, a Brightness of 0 marks a new base (tint 0, and its colour
    ''' becomes the base colour) and each following non-zero item takes the next number: Brightness
    ''' 0, 0.8, 0.6, -0.25 yields tints 0, 1, 2, 3. Items that already have a TintIndex keep it and
    ''' do not advance the counter. Returns True when any item's stored colour differs from the
    ''' colour derived from its base.
    ''' </summary>
    Protected Friend Function UpgradePaletteWithTintsAndFixBrightness() As Boolean
        Dim themeBrightness As Integer = 0
        Dim themeBaseColor As Color = New Color
        Dim isModified As Boolean
        ' The loop is by position because the counter carries from one item to the next; each base
        ' must sit directly before its tints for the numbering to come out right.
        For i = 0 To Me.List.Count - 1
            With Me.List(i)
                Select Case .ThemeColorIndex
                    Case Is <> 0
                        Select Case .ThemeColorIndex
                            Case MsoThemeColorIndex.msoThemeColorBackground1,
                                    MsoThemeColorIndex.msoThemeColorBackground2,
                                    MsoThemeColorIndex.msoThemeColorText1,
                                    MsoThemeColorIndex.msoThemeColorText2
                            Case Else
                        End Select

                        If .TintIndex = -1 Then

                            If .Brightness <> 0 Then
                                themeBrightness += 1
                            Else
                                themeBrightness = 0
                                themeBaseColor = Me.List(i).Color
                            End If
                            .TintIndex = themeBrightness
                        End If


                        ' Every theme item, base included, gets the most recently recorded base
                        ' colour before FixItemBrightnessTintName runs with updateSDColor False,
                        ' so brightness and the derived colour are computed from that stored base
                        ' instead of the current theme.
                        .SDColorThemeBase = themeBaseColor.ToDrawingColor


                        ' A single item reporting a colour mismatch makes the whole call return
                        ' True; items with no theme index are skipped entirely.
                        If .FixItemBrightnessTintName(False) Then
                            isModified = True
                        End If
                    Case 0
                End Select
            End With
        Next
        Return isModified
    End Function

    ''' <summary>
    ''' Assigns a ThemeColorIndex to untinted, unthemed items whose name is exactly one of the ten
    ''' theme names, compared case-insensitively because of Option Compare Text. Names with a tint
    ''' suffix such as "Accent 1, Darker 25%" do not match, and items with an empty name are left
    ''' alone. Returns True when at least one item was mapped; Import calls it right after copying
    ''' loaded items.
    ''' </summary>
    Protected Friend Function UpgradePaletteWithThemeColorIndexes() As Boolean
        Dim somethingReplaced As Boolean = False
        For i = 0 To List.Count - 1

            If Me.List(i).ThemeColorIndex = 0 AndAlso Me.List(i).Brightness = 0 AndAlso Me.List(i).Name <> "" Then
                Dim item As PaletteItem = Me.List(i)
                With item
                    Select Case .Name
                        Case "Accent 6"
                            .ThemeColorIndex = MsoThemeColorIndex.msoThemeColorAccent6
                            somethingReplaced = True
                        Case "Accent 5"
                            .ThemeColorIndex = MsoThemeColorIndex.msoThemeColorAccent5
                            somethingReplaced = True
                        Case "Accent 4"
                            .ThemeColorIndex = MsoThemeColorIndex.msoThemeColorAccent4
                            somethingReplaced = True
                        Case "Accent 3"
                            .ThemeColorIndex = MsoThemeColorIndex.msoThemeColorAccent3
                            somethingReplaced = True
                        Case "Accent 2"
                            .ThemeColorIndex = MsoThemeColorIndex.msoThemeColorAccent2
                            somethingReplaced = True
                        Case "Accent 1"
                            .ThemeColorIndex = MsoThemeColorIndex.msoThemeColorAccent1
                            somethingReplaced = True
                        Case "Text 2"
                            .ThemeColorIndex = MsoThemeColorIndex.msoThemeColorLight2
                            somethingReplaced = True
                        Case "Background 2"
                            .ThemeColorIndex = MsoThemeColorIndex.msoThemeColorDark2
                            somethingReplaced = True
                        Case "Text 1"
                            .ThemeColorIndex = MsoThemeColorIndex.msoThemeColorLight1
                            somethingReplaced = True
                        Case "Background 1"
                            .ThemeColorIndex = MsoThemeColorIndex.msoThemeColorDark1
                            somethingReplaced = True
                    End Select
                    Me.List(i) = item
                End With
            End If
        Next
        Return somethingReplaced
    End Function


    ''' <summary>
    ''' Verifies if the theme is the same as last palette update (shows old theme color list)
    ''' </summary>
    ''' <param name="theme">The active ThemeColorScheme in the presentation</param>
    ''' <returns></returns>
    Friend Function SameTheme(theme As OfficeApi.ThemeColorScheme) As Boolean
        ' Builds a string from scheme entries 5 through 10, the six accent colours in
        ' MsoThemeColorSchemeIndex, writing each as "(B,G,R)," with the components in reverse
        ' order, and compares it with lastThemeColours, which UpdateColors sets at the end of each
        ' run that completes.
        Dim newThemeColours = ""
        For i = 5 To 10
            Dim newColorTheme = ColorHelper.RGBToColor(theme.Colors(i).RGB)
            newThemeColours &= $"({newColorTheme.B},{newColorTheme.G},{newColorTheme.R}),"
        Next
        ' lastThemeColours is Nothing until UpdateColors first completes, and Nothing compares as
        ' an empty string, so the six-entry string cannot match before then.
        Return Me.lastThemeColours = newThemeColours
    End Function

    ''' <summary>
    ''' Entry point for refreshing the palette. A reset rebuilds from scratch: StandardAndTheme
    ''' keeps only user-defined items and inserts the standard and theme blocks in front of them,
    ''' UserDefined drops user items, and All does both in that order, leaving only standard and
    ''' theme items. Without a reset, theme groups are rebuilt and recoloured in place while
    ''' standard and user items stay. Any exception is swallowed, so a failure can leave the list
    ''' partly changed.
    ''' </summary>
    Friend Sub UpdateColors(scheme As NetOffice.OfficeApi.ThemeColorScheme, resetToolbar As ResetMode, Optional changelayout As Boolean = False)

        ' A locked palette is left alone on an ordinary refresh; only an explicit reset or a
        ' layout change gets past this check.
        If resetToolbar <> Palette.ResetMode.None OrElse changelayout OrElse Not IsLocked Then


            Try
                If IsNothing(Me.List) Then
                    Return
                End If


                If resetToolbar <> Palette.ResetMode.None Then

                    If resetToolbar.HasFlag(Palette.ResetMode.StandardAndTheme) Then

                        ' Both calls insert at index 0, so the theme block added second ends up
                        ' first: No color, Black, White, the Background 1, Text 1, Background 2
                        ' and Text 2 groups, Accent 1 to 6 groups, the ten standard colours, then
                        ' the kept user items.
                        RemoveListStandardAndTheme()
                        AddStdColors()
                        AddThemeColors(scheme)
                    End If
                    If resetToolbar.HasFlag(Palette.ResetMode.UserDefined) Then

                        RemoveListUserDefined()
                    End If
                Else
                    ' refresh theme colors only, standard (Custom) & user defined colors do not change

                    AddNewSubColors(scheme)

                    ' Counts Standard2 items, but only while ShowStandardColors is on; zero after
                    ' the scan means the standard block must be re-added.
                    Dim standardColorCount = 0

                    ' Both start indexes use 0 as "not found". Because the scan runs backwards and
                    ' each is set only once, each ends up holding the highest index of its kind,
                    ' so an item sitting at index 0 is indistinguishable from none.
                    Dim themeColorStartIndex = 0
                    Dim standardColorsStartIndex = 0
                    Dim selectedSlide As NetOffice.PowerPointApi.Slide = Nothing

                    ' The selected slide is optional; if the window or selection lookup throws, it
                    ' stays Nothing and the scheme branch below is used instead.
                    Try
                        selectedSlide = AddinCore.Appl.ActiveWindow.Selection.GetSelectedSlide(False)
                    Catch ex As Exception

                    End Try
                    For i = Me.List.Count - 1 To 0 Step -1

                        Select Case Me.List(i).ThemeColorIndex
                            Case Is = 0
                                Select Case Me.List(i).Type
                                    Case Is = PaletteItemType.Standard
                                        If standardColorsStartIndex = 0 Then
                                            standardColorsStartIndex = i
                                        End If
                                    Case Is = PaletteItemType.Standard2
                                        If Me.ShowStandardColors Then
                                            standardColorCount += 1
                                        End If
                                    Case PaletteItemType.UserDefined

                                End Select
                            Case Is > 0
                                Dim materialColorIndex As MsoThemeColorIndex = Me.List(i).ThemeColorIndex
                                Try
                                    ' Locked palettes skip recolouring but still record their
                                    ' theme start index below.
                                    If Not Me.IsLocked Then ' on slide change take in consideration the new theme colors
                                        materialColorIndex = ColorHelper.MapSchemeIndex(materialColorIndex)
                                        ' When the settings say not to use the presentation theme
                                        ' and a slide is selected, the colour comes from that
                                        ' slide's theme for this item's index and tint; otherwise
                                        ' it comes from the passed scheme.
                                        If Not My.Settings.ColorToolbarUsePresentationTheme AndAlso Not IsNothing(selectedSlide) Then
                                            ' The value from GetSlideThemeRGB is treated as a BGR
                                            ' integer: after FromArgb, R and B are swapped when
                                            ' building the WPF colour and alpha is forced to 255.
                                            ' For example &HC47244 gives R=&H44, G=&H72, B=&HC4.
                                            Dim newcolor = System.Drawing.Color.FromArgb(CInt(ColorHelper.GetSlideThemeRGB(selectedSlide, Me.List(i).ThemeColorIndex, Me.List(i).TintIndex)))
                                            Me.List(i).Color = Color.FromArgb(255, newcolor.B, newcolor.G, newcolor.R)
                                        ElseIf Not IsNothing(scheme) Then
                                            ' Refreshing SDColorThemeBase from the current theme
                                            ' first keeps the item's stored base in line with the
                                            ' scheme; the displayed colour is then taken from the
                                            ' scheme entry chosen by the mapped index and the
                                            ' item's tint.
                                            Me.List(i).FixItemBrightnessTintName(True)
                                            Me.List(i).Color = GetColorFromThemeColor(scheme.Colors(materialColorIndex), Me.List(i).TintIndex)
                                        End If
                                    End If
                                    If themeColorStartIndex = 0 Then
                                        themeColorStartIndex = i
                                    End If

                                Catch ex As Exception
                                    ' A failure on one item is logged and the scan moves on to the
                                    ' next item.
                                    SaveLog("ERROR", LogType.LogError, ex.ToString, False)
                                End Try
                            Case Else

                        End Select
                    Next

                    ' Re-adds the standard colours just after whichever comes later of the last
                    ' theme item and the last Standard item, or at 0 when neither was found; e.g.
                    ' last theme item at 68 and last Standard item at 2 gives insertion at 69.
                    If standardColorCount = 0 AndAlso ShowStandardColors Then
                        AddStdColors(If(themeColorStartIndex = 0 AndAlso standardColorsStartIndex = 0, 0, Math.Max(themeColorStartIndex, standardColorsStartIndex) + 1))
                    End If

                    ' Runs only when the scan found no theme item. The No color/Black/White trio
                    ' is added again only when no Standard item was found either.
                    If themeColorStartIndex = 0 AndAlso ShowThemeColors Then
                        Dim themeIndex = If(themeColorStartIndex = 0 AndAlso standardColorsStartIndex = 0, 0, Math.Max(themeColorStartIndex, standardColorsStartIndex) + 1)
                        AddThemeColors(scheme, themeIndex, standardColorsStartIndex = 0)
                    End If

                End If
                ' Stored for SameTheme; skipped when an exception escapes earlier, so the previous
                ' value stays.
                Me.lastThemeColours = ToThemeColorString
            Catch ex As Exception

            End Try

        End If
    End Sub

    ''' <summary>
    ''' The Full Theme Color String
    ''' </summary>
    ''' <param name="paletteVersion">corresponds to the number of tries to change the colors, increases version when the colors are changed manually</param>
    ''' <returns></returns>
    Default Friend ReadOnly Property ToFullThemeColorString(paletteVersion As Long) As String
        Get
            ' Example: version 42 with one base swatch of R=68, G=114, B=196 gives
            ' "Version_00042_Theme__68_114_196_". D5 pads to at least five digits and wider
            ' numbers are not cut.
            Return "Version_" & paletteVersion.ToString("D5") & "_Theme_" & ToThemeColorString
        End Get
    End Property

    ''' <summary>
    ''' Collects the colour of each base swatch (TintIndex 0) with a theme index from 1 to 10 into a
    ''' dictionary sorted by that index, then concatenates "_R_G_B_" for each, giving doubled
    ''' underscores between entries. The scan runs from the end, so if two bases share an index the
    ''' one nearer the end wins. Items with indexes 13 to 16 or no theme index add nothing, and an
    ''' empty list gives an empty string.
    ''' </summary>
    Friend ReadOnly Property ToThemeColorString As String
        Get
            Dim d As SortedDictionary(Of MsoThemeColorIndex, Color) = New SortedDictionary(Of MsoThemeColorIndex, Color)

            For i = Me.List.Count - 1 To 0 Step -1
                If Me.List(i).TintIndex = 0 Then
                    Select Case Me.List(i).ThemeColorIndex
                        Case 1 To 10
                            If Not d.ContainsKey(Me.List(i).ThemeColorIndex) Then
                                d.Add(Me.List(i).ThemeColorIndex, Me.List(i).Color)
                            End If
                    End Select
                End If
            Next
            Dim theme As String = ""
            For Each k In d
                theme &= $"_{k.Value.R}_{k.Value.G}_{k.Value.B}_"
            Next
            Return theme
        End Get
    End Property

    ''' <summary>
    ''' Theme fingerprint from the last completed UpdateColors; held only in memory.
    ''' </summary>
    Private lastThemeColours As String
    ''' <summary>
    ''' Inserts one theme group at index: the base (tint 0, only if addTheme) followed by tints 1 to
    ''' 5, all sharing a new GUID. Tints are inserted 5 down to 1 at the same position so they end
    ''' in ascending order, and the base goes in last so it lands in front. The stored theme index
    ''' is tsci, and each colour comes from the PaletteItem constructor reading the current theme.
    ''' Exceptions are swallowed, which can leave a partial group.
    ''' </summary>
    Private Sub AddThemeSubColors(scheme As OfficeApi.ThemeColorScheme,
                              tsci As MsoThemeColorSchemeIndex,
                              tci As MsoThemeColorIndex,
                              Optional index As Integer = 0, Optional addTheme As Boolean = True)

        Dim name2 = ""
        Dim gid = Guid.NewGuid
        Try
            ' The theme group lighter 40% - 80% used to have fixed set of colors.
            ' Both the lighter and darker now have tints associated making them the same.
            ' This makes it possible to compare items and determine the language independant name (Accent 1 Lighter 40%)
            ' Another method could be accessing the "PaletteItem.ThemeColorIndex + PaletteItem.TintIndex" properties
            With tsci
                ' Case values mix two enums: the MsoThemeColorIndex text and background members
                ' (13 to 16) map to the same names as scheme indexes 1 to 4. Hyperlink indexes
                ' leave the name empty and any other value is named "unknown".
                Select Case tsci
                    Case MsoThemeColorSchemeIndex.msoThemeAccent6
                        name2 = "Accent 6"
                    Case MsoThemeColorSchemeIndex.msoThemeAccent5
                        name2 = "Accent 5"
                    Case MsoThemeColorSchemeIndex.msoThemeAccent4
                        name2 = "Accent 4"
                    Case MsoThemeColorSchemeIndex.msoThemeAccent3
                        name2 = "Accent 3"
                    Case MsoThemeColorSchemeIndex.msoThemeAccent2
                        name2 = "Accent 2"
                    Case MsoThemeColorSchemeIndex.msoThemeAccent1
                        name2 = "Accent 1"
                    Case MsoThemeColorSchemeIndex.msoThemeDark1, MsoThemeColorIndex.msoThemeColorText1
                        name2 = "Text 1"
                    Case MsoThemeColorSchemeIndex.msoThemeLight1, MsoThemeColorIndex.msoThemeColorBackground1
                        name2 = "Background 1"
                    Case MsoThemeColorSchemeIndex.msoThemeDark2, MsoThemeColorIndex.msoThemeColorText2
                        name2 = "Text 2"
                    Case MsoThemeColorSchemeIndex.msoThemeLight2, MsoThemeColorIndex.msoThemeColorBackground2
                        name2 = "Background 2"
                    Case MsoThemeColorSchemeIndex.msoThemeHyperlink, MsoThemeColorSchemeIndex.msoThemeFollowedHyperlink
                        'do nothing
                    Case Else
                        name2 = "unknown"
                End Select
            End With

            For i = 5 To 1 Step -1
                Me.List.Insert(index, New PaletteItem(name2, PaletteItemType.Theme, tsci, False, True, False, gid, i))
            Next
            If addTheme Then
                Me.List.Insert(index, New PaletteItem(name2, PaletteItemType.Theme, tsci, False, True, False, gid, 0))
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same group shape as the scheme overload, but the base colour is the given RGB value rather
    ''' than the theme, and the item type is selectable; AddUserColor uses it with tsci 0 for user
    ''' colours. lineBefore applies only to the base item and smallIcon only to the five tints.
    ''' </summary>
    Private Sub AddThemeSubColors(RGBColor As Long,
                                  tsci As MsoThemeColorSchemeIndex,
                                  Optional index As Integer = 0,
                                  Optional itemType As PaletteItemType = PaletteItemType.Theme,
                                  Optional smallIcon As Boolean = False,
                                  Optional lineBefore As Boolean = False)

        Dim name = ""
        Dim bgr As New ColorExtensions.ColorDef(RGBColor, True)

        Dim bSmallIcon = smallIcon
        Dim bLineBefore = lineBefore
        Dim gid = Guid.NewGuid
        Try
            ' The theme group lighter 40% - 80% used to have fixed set of colors.
            ' Both the lighter and darker now have tints associated making them the same.
            ' This makes it possible to compare items and determine the language independant name (Accent 1 Lighter 40%)
            ' Another method could be accessing the "PaletteItem.ThemeColorIndex + PaletteItem.TintIndex" properties
            With tsci
                Select Case tsci
                    Case MsoThemeColorSchemeIndex.msoThemeAccent6
                        name = "Accent 6"
                    Case MsoThemeColorSchemeIndex.msoThemeAccent5
                        name = "Accent 5"
                    Case MsoThemeColorSchemeIndex.msoThemeAccent4
                        name = "Accent 4"
                    Case MsoThemeColorSchemeIndex.msoThemeAccent3
                        name = "Accent 3"
                    Case MsoThemeColorSchemeIndex.msoThemeAccent2
                        name = "Accent 2"
                    Case MsoThemeColorSchemeIndex.msoThemeAccent1
                        name = "Accent 1"
                    Case MsoThemeColorSchemeIndex.msoThemeDark1, MsoThemeColorIndex.msoThemeColorText1
                        name = "Text 1"
                    Case MsoThemeColorSchemeIndex.msoThemeLight1, MsoThemeColorIndex.msoThemeColorBackground1
                        name = "Background 1"
                    Case MsoThemeColorSchemeIndex.msoThemeDark2, MsoThemeColorIndex.msoThemeColorText2
                        name = "Text 2"
                    Case MsoThemeColorSchemeIndex.msoThemeLight2, MsoThemeColorIndex.msoThemeColorBackground2
                        name = "Background 2"
                    Case MsoThemeColorSchemeIndex.msoThemeHyperlink, MsoThemeColorSchemeIndex.msoThemeFollowedHyperlink
                        'do nothing
                    Case Else
                        ' Non-theme indexes, including 0 from AddUserColor, take the nearest named
                        ' colour for the RGB value, so all six items share that prefix and the
                        ' tints add ", Darker/Lighter N%" in their constructor.
                        name = ColorFinder.GetClosestColorName(ColorHelper.RGBToColor(bgr.BGR), True)
                End Select
            End With

            For i = 5 To 1 Step -1
                Me.List.Insert(index, New PaletteItem(name,
                                                      itemType,
                                                      RGBColor,
                                                      tsci,
                                                      False,
                                                      True,
                                                      bSmallIcon,
                                                      gid,
                                                      i))
            Next
            ' The base goes in last at the same index, putting it ahead of its tints; it always
            ' has tint 0 and Small False.
            Me.List.Insert(index, New PaletteItem(name,
                                                  itemType,
                                                  RGBColor,
                                                  tsci,
                                                  bLineBefore,
                                                  True,
                                               False,
                                               gid,
                                               0))
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds every theme group from its base when theme colours are shown. Items are upgraded
    ''' first, all theme tints (non-zero Brightness) are removed, and each remaining theme item,
    ''' taken from the end, is replaced by a fresh six-item group at its own position. Unlocked
    ''' palettes with a scheme take colours from the theme; otherwise the item's stored colour, as a
    ''' BGR integer, seeds the group, so a locked palette keeps its colours.
    ''' </summary>
    Private Sub AddNewSubColors(scheme As OfficeApi.ThemeColorScheme)
        If ShowThemeColors Then

            Dim themeColorsCount As Integer = 0
            For i = 0 To Me.List.Count - 1
                If Me.List(i).ThemeColorIndex <> MsoThemeColorIndex.msoNotThemeColor AndAlso Me.List(i).Brightness <> 0 Then
                    themeColorsCount += 1
                End If
            Next

            ' Runs before the removal below so that tint indexes and brightness values are
            ' recomputed before Brightness is used to tell tints from bases.
            UpgradePaletteWithTintsAndFixBrightness()

            If themeColorsCount >= 0 AndAlso themeColorsCount < 50 Then
                Me.List.RemoveAll(Function(item As PaletteItem) item.ThemeColorIndex <> 0 AndAlso item.Brightness <> 0)
                ' Walking backwards means the group inserted at i only shifts items already
                ' visited, so the remaining indexes stay valid.
                For i = Me.List.Count - 1 To 0 Step -1
                    If Me.List(i).ThemeColorIndex <> 0 Then
                        Dim themeColorindex = CInt(Me.List(i).ThemeColorIndex)
                        Dim rgbColor As Integer = Toolkit.GetBgrIntegerFromColor(Me.List(i).Color)

                        Me.List.Remove(Me.List(i))
                        ' The theme index is passed as the scheme index; the new group keeps the
                        ' old base's position.
                        If Not IsLocked AndAlso scheme IsNot Nothing Then
                            AddThemeSubColors(scheme, themeColorindex, themeColorindex, index:=i)
                        Else
                            AddThemeSubColors(rgbColor, themeColorindex, index:=i, itemType:=PaletteItemType.Theme)
                        End If
                    End If
                Next

                For i = 0 To Me.List.Count - 1
                    If Me.List(i).ThemeColorIndex <> MsoThemeColorIndex.msoNotThemeColor AndAlso Me.List(i).Brightness <> 0 Then
                        themeColorsCount += 1
                    End If
                Next
            End If

        End If
    End Sub

    ''' <summary>
    ''' Inserts ten theme groups and optionally the No color/Black/White trio, all at the same
    ''' index; each call lands in front of the previous one, so the final order is the trio,
    ''' Background 1, Text 1, Background 2, Text 2, then Accent 1 to Accent 6. addTheme False omits
    ''' every base swatch and keeps only the tints.
    ''' </summary>
    Private Sub AddThemeColors(scheme As OfficeApi.ThemeColorScheme,
                               Optional index As Integer = 0,
                               Optional addOthers As Boolean = True,
                               Optional addTheme As Boolean = True)


        AddThemeSubColors(scheme, MsoThemeColorSchemeIndex.msoThemeAccent6, MsoThemeColorIndex.msoThemeColorAccent6, index:=index, addTheme:=addTheme)
        AddThemeSubColors(scheme, MsoThemeColorSchemeIndex.msoThemeAccent5, MsoThemeColorIndex.msoThemeColorAccent5, index:=index, addTheme:=addTheme)
        AddThemeSubColors(scheme, MsoThemeColorSchemeIndex.msoThemeAccent4, MsoThemeColorIndex.msoThemeColorAccent4, index:=index, addTheme:=addTheme)
        AddThemeSubColors(scheme, MsoThemeColorSchemeIndex.msoThemeAccent3, MsoThemeColorIndex.msoThemeColorAccent3, index:=index, addTheme:=addTheme)
        AddThemeSubColors(scheme, MsoThemeColorSchemeIndex.msoThemeAccent2, MsoThemeColorIndex.msoThemeColorAccent2, index:=index, addTheme:=addTheme)
        AddThemeSubColors(scheme, MsoThemeColorSchemeIndex.msoThemeAccent1, MsoThemeColorIndex.msoThemeColorAccent1, index:=index, addTheme:=addTheme)

        ' Assign the text and background color according to dark or white theme used in PowerPoint
        AddThemeSubColors(scheme, MsoThemeColorSchemeIndex.msoThemeDark2, MsoThemeColorIndex.msoThemeColorText2, index:=index, addTheme:=addTheme)
        AddThemeSubColors(scheme, MsoThemeColorSchemeIndex.msoThemeLight2, MsoThemeColorIndex.msoThemeColorBackground2, index:=index, addTheme:=addTheme)
        AddThemeSubColors(scheme, MsoThemeColorSchemeIndex.msoThemeDark1, MsoThemeColorIndex.msoThemeColorText1, index:=index, addTheme:=addTheme)
        AddThemeSubColors(scheme, MsoThemeColorSchemeIndex.msoThemeLight1, MsoThemeColorIndex.msoThemeColorBackground1, index:=index, addTheme:=addTheme)

        ' Black is created with a divider before it; No color passes Nothing, which for a Color
        ' structure is its default value.
        If addOthers Then
            Me.List.Insert(index, New PaletteItem("White", PaletteItemType.Standard, GetColorFromRgb(255, 255, 255), MsoThemeColorIndex.msoNotThemeColor, False, True))
            Me.List.Insert(index, New PaletteItem("Black", PaletteItemType.Standard, GetColorFromRgb(0, 0, 0), MsoThemeColorIndex.msoNotThemeColor, True, True))
            Me.List.Insert(index, New PaletteItem("No color", PaletteItemType.NoColor, Nothing, MsoThemeColorIndex.msoNotThemeColor, False, True))
        End If

    End Sub

    ''' <summary>
    ''' Keeps only user-defined items, in a new list instance; UpdateColors inserts the standard and
    ''' theme blocks again right after this.
    ''' </summary>
    Friend Sub RemoveListStandardAndTheme()
        Me.List = GetSubList(True)
    End Sub

    ''' <summary>
    ''' Keeps every item that is not user-defined, again as a new list instance.
    ''' </summary>
    Friend Sub RemoveListUserDefined()
        Me.List = GetSubList(False)
    End Sub

    ''' <summary>
    ''' Inserts the ten Standard2 colours at index in reverse, so they read Dark Red, Red, Orange,
    ''' Yellow, Light Green, Green, Light Blue, Blue, Dark Blue, Purple from index onward; none has
    ''' a divider and all are shown.
    ''' </summary>
    Protected Friend Sub AddStdColors(Optional index As Integer = 0)
        Me.List.Insert(index, New PaletteItem("Purple", PaletteItemType.Standard2, GetColorFromRgb(112, 48, 160), MsoThemeColorIndex.msoNotThemeColor, False, True))
        Me.List.Insert(index, New PaletteItem("Dark Blue", PaletteItemType.Standard2, GetColorFromRgb(0, 32, 96), MsoThemeColorIndex.msoNotThemeColor, False, True))
        Me.List.Insert(index, New PaletteItem("Blue", PaletteItemType.Standard2, GetColorFromRgb(0, 112, 192), MsoThemeColorIndex.msoNotThemeColor, False, True))
        Me.List.Insert(index, New PaletteItem("Light Blue", PaletteItemType.Standard2, GetColorFromRgb(0, 176, 240), MsoThemeColorIndex.msoNotThemeColor, False, True))
        Me.List.Insert(index, New PaletteItem("Green", PaletteItemType.Standard2, GetColorFromRgb(0, 176, 80), MsoThemeColorIndex.msoNotThemeColor, False, True))
        Me.List.Insert(index, New PaletteItem("Light Green", PaletteItemType.Standard2, GetColorFromRgb(146, 208, 80), MsoThemeColorIndex.msoNotThemeColor, False, True))
        Me.List.Insert(index, New PaletteItem("Yellow", PaletteItemType.Standard2, GetColorFromRgb(255, 255, 0), MsoThemeColorIndex.msoNotThemeColor, False, True))
        Me.List.Insert(index, New PaletteItem("Orange", PaletteItemType.Standard2, GetColorFromRgb(255, 192, 0), MsoThemeColorIndex.msoNotThemeColor, False, True))
        Me.List.Insert(index, New PaletteItem("Red", PaletteItemType.Standard2, GetColorFromRgb(255, 0, 0), MsoThemeColorIndex.msoNotThemeColor, False, True))
        Me.List.Insert(index, New PaletteItem("Dark Red", PaletteItemType.Standard2, GetColorFromRgb(192, 0, 0), MsoThemeColorIndex.msoNotThemeColor, False, True))
    End Sub

    ''' <summary>
    ''' An empty path means the default palette.xml. FileMode.Create truncates an existing file, and
    ''' the serializer is built for the runtime type of this instance.
    ''' </summary>
    Friend Sub [Export](Optional toFile As String = "")
        If toFile = "" Then
            toFile = DefaultLocation
        End If
        Dim s As XmlSerializer = New XmlSerializer(Me.GetType)

        Using sw As FileStream = New IO.FileStream(toFile, FileMode.Create)
            s.Serialize(sw, Me)
        End Using

    End Sub

    ''' <summary>
    ''' Persists into the PaletteVariations setting, not into palette.xml. Incrementing the shared
    ''' Version first changes the key from ToFullThemeColorString even when the colours are
    ''' unchanged.
    ''' </summary>
    Friend Sub Save(Optional incrementVersion As Boolean = True)
        If incrementVersion Then
            Version += 1
        End If
        My.Settings.PaletteVariations = ToXmlString(Of Palette)(Me)
        CommonBL.SaveMySettings(False)
    End Sub

    ''' <summary>
    ''' userDefined True returns only user-defined items, False all other items; the items are the
    ''' same instances, only the list is new.
    ''' </summary>
    Friend Function GetSubList(userDefined As Boolean) As List(Of PaletteItem)
        GetSubList = (From l In Me.List Where userDefined = (l.Type = PaletteItemType.UserDefined)).ToList
    End Function

    ''' <summary>
    ''' Loads a palette from a file or the default palette.xml and returns False at once if neither
    ''' is available. Loaded items replace the contents of the existing List, names are mapped to
    ''' theme indexes, and the flags are copied, with lockOverride taking precedence over the file's
    ''' isLocked when it has a value. A read failure, including one in the UTF-8 retry, is logged
    ''' when showMsg is set and yields False before the palette is changed.
    ''' </summary>
    Friend Function Import(Optional fromFile As String = "", Optional showMsg As Boolean = True, Optional lockOverride As Boolean? = Nothing) As Boolean
        Try
            If fromFile = "" Then
                If Me.ColorPaletteExists Then
                    fromFile = DefaultLocation
                Else
                    Return False
                End If
            End If

            Dim importedPalette As Palette

            Dim s As XmlSerializer = New XmlSerializer(Me.GetType)
            Try

                ' The first attempt reads the raw stream and lets the serializer detect the
                ' encoding; on any exception the file is read again through a UTF-8 StreamReader.
                Using sw As FileStream = New IO.FileStream(fromFile, FileMode.Open)
                    importedPalette = s.Deserialize(sw)
                End Using
            Catch ex As Exception

                Using sr As IO.StreamReader = New StreamReader(fromFile, System.Text.Encoding.UTF8)
                    importedPalette = s.Deserialize(sr)
                End Using ' gets closed automatically

            End Try


            ' A Nothing result leaves the palette unchanged, yet the function still returns True.
            If Not importedPalette Is Nothing Then
                Me.List.Clear()

                For Each l In importedPalette.List
                    Me.List.Add(l)
                Next
                Me.UpgradePaletteWithThemeColorIndexes()

                Me.ShowStandardColors = importedPalette.ShowStandardColors
                Me.ShowThemeColors = importedPalette.ShowThemeColors
                ' If() with a nullable first operand uses lockOverride's value when it has one and
                ' the file's value otherwise.
                Me.IsLocked = If(lockOverride, importedPalette.IsLocked)
                Me.IsLoadedFromDefaultFile = Me.ColorPaletteExists AndAlso fromFile = DefaultLocation ' we use this flag to filter out the export option in the taskpane

            End If
            Return True
        Catch ex As Exception

            If showMsg Then
                SaveLog("ERROR", LogType.LogError, ex.ToString, False)
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Removes palette.xml if present; errors are logged, not thrown.
    ''' </summary>
    Friend Sub DeleteFile()
        Try
            If Me.ColorPaletteExists Then
                My.Computer.FileSystem.DeleteFile(DefaultLocation)
            End If

        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a user colour at index, or appends it when index is -1. With addFiveVariants it adds a
    ''' six-item group seeded by the colour's RGB value with theme index 0; otherwise one item named
    ''' after the closest known colour, with TintIndex 0 and no GUID. Returns True in every case,
    ''' typed as Object.
    ''' </summary>
    Friend Function AddUserColor(newColor As Color, itemtype As PaletteItemType, dividerline As Boolean, smaller As Boolean, Optional addFiveVariants As Boolean = False, Optional index As Integer = -1)

        If addFiveVariants Then

            AddThemeSubColors(newColor.ToRGB, 0, If(index = -1, Me.List.Count, index), itemtype, smaller, dividerline)
        Else
            Dim bgr As New ColorExtensions.ColorDef(newColor.ToRGB, True)
            Dim newitem = ColorFinder.GetClosestColorName(ColorHelper.RGBToColor(bgr.BGR), True)

            Dim item As New PaletteItem(newitem, itemtype, newColor, dividerline, smaller)
            If index = -1 Then
                Me.List.Add(item)
            Else
                Me.List.Insert(index, item)
            End If
        End If
        Return True

    End Function

    ''' <summary>
    ''' Replaces item in place: the item and, for a user-defined base, its following variants are
    ''' removed, and the new colour is inserted at the item's old index. Only user-defined items may
    ''' get five variants; an item not in the list is ignored.
    ''' </summary>
    Friend Sub ChangeColor(item As PaletteItem, newColor As Color, showDividerLine As Boolean, smaller As Boolean, Optional addFiveVariants As Boolean = False)
        Dim removeIndex = Me.List.IndexOf(item)

        If removeIndex >= 0 Then
            DeleteAssociatedUserDefinedVariants(item, removeIndex)
            AddUserColor(newColor, item.Type, showDividerLine, smaller, If(item.Type = PaletteItemType.UserDefined, addFiveVariants, False), index:=removeIndex)
        End If
    End Sub

    ''' <summary>
    ''' Returns the variant directly after a user-defined base, or Nothing. The next item must share
    ''' the base's GUID or have the same name part before the first comma ("Teal" matches "Teal,
    ''' Darker 25%"), and must itself be user-defined with non-zero Brightness. Any exception also
    ''' yields Nothing.
    ''' </summary>
    Public Function NextVariant(item As PaletteItem) As PaletteItem
        Try
            Dim index = Me.List.IndexOf(item)
            If item.Type = PaletteItemType.UserDefined AndAlso item.Brightness = 0 AndAlso item.Name <> "" Then
                If Not index + 1 > Me.List.Count - 1 AndAlso (item.GUID = Me.List(index + 1).GUID OrElse _
                        (Me.List(index + 1).Name <> "" AndAlso Me.List(index + 1).Name.Contains(",") _
                            AndAlso item.Name.Split(",")(0) = Me.List(index + 1).Name.Split(",")(0))) Then
                    If Me.List(index + 1).Type = PaletteItemType.UserDefined AndAlso
                            Me.List(index + 1).Brightness <> 0 Then

                        Return Me.List(index + 1)
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Removes item and, when it is a named user-defined base, every immediately following
    ''' user-defined item with non-zero Brightness that shares both its GUID and its name prefix
    ''' before the first comma. index must be item's current position. Comparing two Nothing GUIDs
    ''' is not True, so items without a GUID lose no variants; item itself is always removed.
    ''' </summary>
    Public Sub DeleteAssociatedUserDefinedVariants(item As PaletteItem, index As Integer)
        If item.Type = PaletteItemType.UserDefined AndAlso item.Brightness = 0 AndAlso item.Name <> "" Then
            While Not (index + 1 > Me.List.Count - 1 OrElse Me.List(index + 1).Name = "") AndAlso item.GUID = Me.List(index + 1).GUID AndAlso _
                item.Name.Split(",")(0) = Me.List(index + 1).Name.Split(",")(0)
                If Me.List(index + 1).Type = PaletteItemType.UserDefined AndAlso
                        Me.List(index + 1).Brightness <> 0 Then
                    Me.Remove(Me.List(index + 1))
                    Continue While
                End If
                Exit While
            End While
        End If
        Me.Remove(item)
    End Sub

    Friend Sub Remove(item As PaletteItem)
        Me.List.Remove(item)
    End Sub
    ''' <summary>
    ''' Maps a drop position to a list index and item type. Scanning forward, every change of type
    ''' between neighbours after the first group uses up one extra position, and a position landing
    ''' on such a boundary means the end of the previous group. For types A, A, B, B: position 2
    ''' gives target 2 with type A, position 3 gives target 2 with type B. Past the end, target
    ''' equals List.Count with the last group's type. Returns True when target differs from the
    ''' item's index.
    ''' </summary>
    Private Function ItemWasMoved(item As PaletteItem, position As Integer, ByRef target As Integer, ByRef newtype As PaletteItemType) As Boolean
        Dim itemIndex = Me.List.IndexOf(item)
        If itemIndex >= 0 Then
            Dim prevItemType As PaletteItemType = 0
            target = 0
            Dim useEnd As Boolean = False
            While target < List.Count

                ' iterate over all types until reaching chosen position
                If prevItemType = 0 Or Not (prevItemType = List(target).Type) Then
                    ' position > 0 keeps a drop at 0 from being read as the end of a group.
                    If target = position And position > 0 Then

                        useEnd = True
                        Exit While
                    End If
                    If Not prevItemType = 0 Then
                        position -= 1
                    End If
                    prevItemType = List(target).Type
                End If

                If target = position Then

                    SaveLog("DEBUG", LogType.ColorTools, "ItemWasMoved - target = position", False)
                    Exit While
                End If
                target = target + 1
            End While
            If useEnd Or target >= List.Count Then
                newtype = prevItemType
            Else

                newtype = List(target).Type
            End If
            If itemIndex = target Then
                Return False
            Else
                Return True
            End If

        End If
        Return False

    End Function

    ''' <summary>
    ''' Reports only whether a drop at position would move item; the computed target and type are
    ''' discarded.
    ''' </summary>
    Friend Function CheckMoveItem(item As PaletteItem, position As Integer) As Boolean
        Dim target As Integer
        Dim newtype As PaletteItemType
        Return ItemWasMoved(item, position, target, newtype)
    End Function
    ''' <summary>
    ''' Returns the first index of the run containing sourceIndex: for a theme tint, neighbours with
    ''' the same ThemeColorIndex; for a user-defined variant, neighbours with the same GUID; for a
    ''' Standard2 item, the run of Standard2 items. Other items, and theme or user items with
    ''' TintIndex 0, return sourceIndex unchanged. Example: an Accent 1 group at 20 to 25 and
    ''' sourceIndex 23 gives 20. The parameter is Object, so the comparisons are late-bound.
    ''' </summary>
    Friend Function GetNoTintIndex(sourceIndex As Object) As Integer
        If sourceIndex <= Me.List.Count AndAlso
            ((Me.List(sourceIndex).Type = PaletteItemType.Theme AndAlso Me.List(sourceIndex).ThemeColorIndex > 0) OrElse
            Me.List(sourceIndex).Type = PaletteItemType.UserDefined) AndAlso
            Me.List(sourceIndex).TintIndex <> 0 Then

            Dim targetIndex As Integer = sourceIndex

            While targetIndex <> 0 AndAlso (Me.List(sourceIndex).Type = PaletteItemType.Theme AndAlso
               Me.List(targetIndex - 1).ThemeColorIndex = Me.List(sourceIndex).ThemeColorIndex OrElse
               Me.List(sourceIndex).Type = PaletteItemType.UserDefined AndAlso
               Me.List(targetIndex - 1).GUID = Me.List(sourceIndex).GUID)
                targetIndex -= 1
            End While

            Return targetIndex
        ElseIf sourceIndex <= Me.List.Count AndAlso
            Me.List(sourceIndex).Type = PaletteItemType.Standard2 Then
            Dim targetIndex As Integer = sourceIndex

            While targetIndex <> 0 AndAlso Me.List(targetIndex - 1).Type = PaletteItemType.Standard2
                targetIndex -= 1
            End While
            Return targetIndex
        End If
        Return sourceIndex
    End Function

    ''' <summary>
    ''' Moves the whole group at sourceIndex next to the group at targetIndex: moving down places it
    ''' after the target group's last member, moving up before its first member. The copy is
    ''' inserted first and the originals removed afterwards, offset by the group size when the
    ''' insert came before them. Example: a six-item group at 10 to 15 moved onto a single item at 3
    ''' is inserted at 3, and the originals, now at 16 to 21, are removed. Errors are swallowed.
    ''' </summary>
    Friend Sub MoveItem(item As PaletteItem, sourceIndex As Integer, targetIndex As Integer)
        Try
            Dim itemsToMove As List(Of Tuple(Of PaletteItem, Integer)) = GetRelatedItems(sourceIndex)
            Dim targetItemsToMove As List(Of Tuple(Of PaletteItem, Integer)) = GetRelatedItems(targetIndex)

            ' Dropping onto a member of the same group changes nothing.
            If itemsToMove.SequenceEqual(targetItemsToMove) Then
                Return
            End If

            targetIndex = If(targetIndex > sourceIndex, targetItemsToMove(targetItemsToMove.Count - 1).Item2 + 1, targetItemsToMove(0).Item2)
            Me.List.InsertRange(targetIndex, itemsToMove.Select(Function(tuple) tuple.Item1).ToList)
            ' RemoveRange removes itemsToMove.Count items from the first member's index, so the
            ' group must be contiguous in the list.
            Me.List.RemoveRange((If(targetIndex > sourceIndex, 0, itemsToMove.Count)) + itemsToMove(0).Item2, itemsToMove.Count)
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Lists the items that move together with their current indexes, in list order. A theme item
    ''' brings every theme item in the list with the same ThemeColorIndex and a tint from 0 to 5; a
    ''' user-defined item with a GUID brings every user-defined item with that GUID and the same
    ''' name prefix before the first comma, while one without a GUID brings only itself. Any other
    ''' type is a group of one.
    ''' </summary>
    Private Function GetRelatedItems(sourceIndex As Integer) As List(Of Tuple(Of PaletteItem, Integer))
        Dim sourceItem As PaletteItem = Me.List(sourceIndex)

        Dim relatedItems As New List(Of Tuple(Of PaletteItem, Integer))

        Select Case sourceItem.Type
            Case PaletteItemType.Theme
                relatedItems = Me.List.Select(Function(obj, index) Tuple.Create(obj, index)).
                    Where(Function(obj) Enumerable.Range(0, 6).Contains(obj.Item1.TintIndex) _
                          AndAlso obj.Item1.Type = sourceItem.Type _
                          AndAlso obj.Item1.ThemeColorIndex = sourceItem.ThemeColorIndex).
                    Select(Function(obj) Tuple.Create(obj.Item1, obj.Item2)).
                    ToList
            Case PaletteItemType.UserDefined
                relatedItems = Me.List.Select(Function(obj, index) Tuple.Create(obj, index)).
                Where(Function(obj) ((Not sourceItem.GUID.HasValue AndAlso obj.Item2 = sourceIndex) _
                      OrElse (sourceItem.GUID.HasValue AndAlso obj.Item1.GUID.HasValue AndAlso obj.Item1.GUID.Value = sourceItem.GUID)) _
                      AndAlso obj.Item1.Type = sourceItem.Type _
                      AndAlso obj.Item1.Name?.Split(",")(0) = sourceItem.Name?.Split(",")(0)).
                Select(Function(obj) Tuple.Create(obj.Item1, obj.Item2)).
                ToList
            Case Else
                relatedItems.Add(Tuple.Create(sourceItem, sourceIndex))
        End Select

        Return relatedItems

    End Function


    ''' <summary>
    ''' Index-based move: both indexes are first pulled back to the start of their group, and when
    ''' moving down the target is advanced past the target group. Theme moves relocate the whole
    ''' source theme group in tint order; other items move alone, and a non-Standard2 item dropped
    ''' on the Standard2 block is snapped to the block's start.
    ''' </summary>
    Friend Sub MoveItem_old(item As PaletteItem, sourceIndex As Integer, targetIndex As Integer)
        If Me.List(targetIndex).Type = PaletteItemType.Theme OrElse
                Me.List(targetIndex).Type = PaletteItemType.UserDefined Then
            targetIndex = Me.GetNoTintIndex(targetIndex)
        End If
        If Me.List(sourceIndex).Type = PaletteItemType.Theme OrElse
            Me.List(sourceIndex).Type = PaletteItemType.UserDefined Then
            sourceIndex = Me.GetNoTintIndex(sourceIndex)
        End If

        If sourceIndex >= 0 Then
            item = Me.List(sourceIndex)
        End If
        ' After these loops targetIndex is the first index past the target group, or the last
        ' index if that group reaches the end of the list.
        If targetIndex > sourceIndex Then

            Select Case Me.List(targetIndex).Type
                Case PaletteItemType.Theme
                    Dim themeColorIndex = Me.List(targetIndex).ThemeColorIndex
                    For i = targetIndex To Me.List.Count - 1
                        If themeColorIndex = Me.List(i).ThemeColorIndex Then
                            targetIndex = i
                            Continue For
                        End If
                        targetIndex = i
                        Exit For
                    Next

                Case PaletteItemType.UserDefined
                    Dim gid = Me.List(targetIndex).GUID
                    For i = targetIndex To Me.List.Count - 1
                        If gid = Me.List(i).GUID Then
                            targetIndex = i
                            Continue For
                        End If
                        targetIndex = i
                        Exit For
                    Next
                    Exit Select
                Case Else

            End Select
        End If

        If Me.List(targetIndex).ThemeColorIndex > 0 OrElse Me.List(sourceIndex).ThemeColorIndex > 0 Then
            Dim themeColorIndex = Me.List(targetIndex).ThemeColorIndex
            If themeColorIndex <> MsoThemeColorIndex.msoNotThemeColor Then
                ' Walks back to the start of the target theme run; the bound on Count - 1 means no
                ' walk happens when the target is the last item.
                While targetIndex > 0 AndAlso targetIndex < Me.List.Count - 1 AndAlso
                           Me.List(targetIndex - 1).ThemeColorIndex = themeColorIndex
                    targetIndex -= 1
                End While

            End If

            targetIndex = Math.Min(targetIndex, Me.List.Count - 1)

            Dim itemsToMove As New List(Of PaletteItem)
            ' AndAlso binds tighter than OrElse: a theme item selects every theme item with its
            ' theme index and a tint from 0 to 5, any other item selects only the entry at
            ' sourceIndex. OrderBy sorts the selection by tint.
            Dim orderedItems = Me.List.Select(Function(obj, index) New With {.Item = obj, .Index = index}).
                Where(Function(obj) Enumerable.Range(0, 6).Contains(obj.Item.TintIndex) _
                      AndAlso obj.Item.Type = item.Type _
                      AndAlso obj.Item.ThemeColorIndex = item.ThemeColorIndex _
                      AndAlso item.Type = PaletteItemType.Theme OrElse
                      (item.Type <> PaletteItemType.Theme AndAlso obj.Index = sourceIndex)).
                OrderBy(Function(obj) obj.Item.TintIndex)
            Dim itemsLowerThanTarget As Integer = 0
            For i = orderedItems.Count - 1 To 0 Step -1
                Dim obj1 = orderedItems.ElementAtOrDefault(i)

                itemsToMove.Add(obj1.Item)
                If obj1.Index < targetIndex Then
                    itemsLowerThanTarget += 1
                End If

            Next

            ' Removing items that sat before the target shifts it left by their count.
            targetIndex -= itemsLowerThanTarget
            For Each i In itemsToMove

                Me.List.Remove(i)
            Next

            For i = itemsToMove.Count - 1 To 0 Step -1
                Dim o As PaletteItem = itemsToMove(i)
                ' With itemsToMove held from tint 5 down to 0, the reverse loop inserts tint 0 at
                ' targetIndex, tint 1 after it and so on, restoring the group in ascending order.
                Me.List.Insert(targetIndex + o.TintIndex, o)
            Next
            Return

        End If

        ' A non-Standard2 item dropped inside the Standard2 block goes to the block's start, so
        ' the block is not split.
        If Me.List(sourceIndex).Type <> PaletteItemType.Standard2 AndAlso
           Me.List(targetIndex).Type = PaletteItemType.Standard2 Then
            While targetIndex > 0 AndAlso Me.List(targetIndex - 1).Type = PaletteItemType.Standard2
                targetIndex -= 1
            End While
        End If
        Me.List.RemoveAt(sourceIndex)
        If sourceIndex >= targetIndex Then
            sourceIndex += 1
        End If

        Me.List.Insert(targetIndex, item)
    End Sub

    ''' <summary>
    ''' Position-based move: ItemWasMoved picks the target index and the destination group's type,
    ''' the item takes that type, and it is removed and reinserted. target is computed on the list
    ''' before the removal, and a target past the new end appends.
    ''' </summary>
    Friend Sub MoveItem_old(item As PaletteItem, position As Integer)

        Dim target As Integer
        Dim newtype As PaletteItemType

        If ItemWasMoved(item, position, target, newtype) Then
            Dim index = Me.List.IndexOf(item)

            Dim chg As Boolean = item.Type <> PaletteItemType.UserDefined Or newtype <> PaletteItemType.UserDefined
            item.Type = newtype
            Me.List.RemoveAt(index)
            If target > Me.List.Count Then
                Me.List.Insert(Me.List.Count, item)
            Else
                Me.List.Insert(target, item)
            End If

        End If

    End Sub


    ''' <summary>
    ''' Bit flags: All is 3, and UpdateColors tests each bit with HasFlag, so All rebuilds standard
    ''' and theme colours before removing user-defined items.
    ''' </summary>
    <Flags()>
    <ComVisible(False)>
    Public Enum ResetMode
        None = 0
        StandardAndTheme = 1
        UserDefined = 2
        All = StandardAndTheme Or UserDefined
    End Enum


End Class

End Namespace
