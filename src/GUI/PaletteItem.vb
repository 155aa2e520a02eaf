' Describes one palette swatch: its name, type, colour, theme index, tint position, brightness,
' display flags and the GUID that ties a base to its tints. The colour lives in a nested ColorXML
' object, which XmlSerializer stores as the Color element with separate A, R, G and B values,
' while the WPF Color property is skipped. Tint members are computed from SDColorThemeBase and the
' tint index through ColorHelper, and FixItemBrightnessTintName re-derives Brightness and Name
' from them; IsVisible combines the Show flag with the shared palette's flags and user settings.
' Palette2pt0 loads a colorpalette.xml whose root is a plain list of items. Option Compare Text
' makes string comparisons case-insensitive.
Option Compare Text

Imports Newtonsoft.Json
Imports System.Windows.Media
Imports QuaveVan.BL
Imports QuaveVan.Features.Colors.ColorHelper
Imports Office = NetOffice.OfficeApi.Enums

Namespace GUI

    ''' <summary>
    ''' Equals is not overridden here, so Palette's IndexOf and Remove calls match items by
    ''' reference.
    ''' </summary>
    <Runtime.InteropServices.ComVisible(False)>
    Public Class PaletteItem

        ''' <summary>
        ''' Gets or sets the neutral color for icons
        ''' </summary>
        ''' <returns></returns>
        ' Held as Object (a WPF Color) so the item loads where WPF is missing.
        Public Shared IconNeutralColor As Object = Color.FromRgb(0, 0, 0)

        ''' <summary>
        ''' Gets or sets if this item is preceded by a divider line
        ''' </summary>
        ''' <returns></returns>
        Public Property DividerBefore As Boolean

        ''' <summary>
        ''' Gets or sets the name of this custom color
        ''' </summary>
        ''' <returns></returns>
        Public Property Name As String

        ''' <summary>
        ''' Gets or sets the type of the palette item
        ''' </summary>
        ''' <returns></returns>
        Public Property Type As PaletteItemType

        ''' <summary>
        ''' Gets or sets the color of the palette item
        ''' </summary>
        ''' <returns></returns>
        <Xml.Serialization.XmlIgnore> Public Property Color As Color
            Set(value As Color)
                ' The setter writes into the existing ColorX in WPF-colour mode rather than
                ' replacing it; the getter reads back whichever mode ColorX is in.
                _colorx.SetColor(value)
            End Set
            Get
                Return _colorx.GetWMColor
            End Get
        End Property

        ''' <summary>
        ''' Base colour the tints are derived from; not persisted, so after loading it holds the
        ''' default System.Drawing.Color until FixItemBrightnessTintName(True) or Palette fills it.
        ''' </summary>
        <Xml.Serialization.XmlIgnore> Public Property SDColorThemeBase As System.Drawing.Color


        ''' <summary>
        ''' Gets or sets the color of the palette item
        ''' </summary>
        ''' <returns></returns>
        <Xml.Serialization.XmlElement("Color")> <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)> <ComponentModel.Browsable(False)> Public Property ColorX As New ColorXML

        ''' <summary>
        ''' Gets or sets the ThemeColor associated to this PaletteItem
        ''' </summary>
        ''' <returns></returns>
        Public Property ThemeColorIndex As Office.MsoThemeColorIndex

        ''' <summary>
        ''' Gets or sets the Brightness of the ThemeColor sent to backend. This property does not save the actual color of the palette item.
        ''' </summary>
        ''' <returns></returns>
        Public Property Brightness As Single

        ''' <summary>
        ''' Gets or sets if the custom color is visible in PalettePicker form
        ''' </summary>
        ''' <returns></returns>
        Public Property Show As Boolean = True

        ''' <summary>
        ''' Gets or sets if the custom color is visible in small text within the palette form
        ''' </summary>
        ''' <returns></returns>
        Public Property Small As Boolean = False

        ''' <summary>
        ''' Gets or sets the GUID of the palette item
        ''' </summary>
        ''' <returns></returns>
        Public Property GUID As Guid?

        ''' <summary>
        ''' Parameterless constructor for XmlSerializer; such an item starts with TintIndex -1
        ''' unless the file supplies one.
        ''' </summary>
        Sub New()
        End Sub

        ''' <summary>
        ''' -1 means not yet assigned, which Palette.UpgradePaletteWithTintsAndFixBrightness fills
        ''' in; 0 is the base swatch and 1 to 5 its variants. Every constructor with arguments sets
        ''' it.
        ''' </summary>
        Public Property TintIndex As Integer = -1

        ''' <summary>
        ''' Hidden when Show is off. For theme items the base needs ShowThemeColors plus the group
        ''' setting (accents or text/background), tints 1 to 3 also need the tints setting and 4 to
        ''' 5 the shades setting. A TintIndex outside 0 to 5, indexes 11 and 12, and any other
        ''' unlisted index end up visible. Among non-theme items only Standard2 depends on
        ''' ShowStandardColors. The flags come from coreColorTools._palette.
        ''' </summary>
        Public Function IsVisible() As Boolean

            If Not Show Then Return False

            Select Case ThemeColorIndex

                Case 5 To 10
                    Select Case TintIndex

                        Case 0
                            Return coreColorTools._palette.ShowThemeColors AndAlso My.Settings.ColorToolbarExpandThemeShowAccent1to6
                        Case 1, 2, 3
                            Return coreColorTools._palette.ShowThemeColors AndAlso My.Settings.ColorToolbarExpandThemeShowAccent1to6 AndAlso My.Settings.ColorToolbarExpandThemeShowAccentTints
                        Case 4, 5
                            Return coreColorTools._palette.ShowThemeColors AndAlso My.Settings.ColorToolbarExpandThemeShowAccent1to6 AndAlso My.Settings.ColorToolbarExpandThemeShowAccentShades

                    End Select

                ' Text entries in both enums (13 and 15, scheme 1 and 3); the next case applies
                ' the same rules to the background indexes.
                Case 13, 15, 1, 3

                    Select Case TintIndex

                        Case 0
                            Return coreColorTools._palette.ShowThemeColors AndAlso My.Settings.ColorToolbarExpandThemeShowTextBackground
                        Case 1, 2, 3
                            Return coreColorTools._palette.ShowThemeColors AndAlso My.Settings.ColorToolbarExpandThemeShowTextBackground AndAlso My.Settings.ColorToolbarExpandThemeShowTextBackgroundTints
                        Case 4, 5
                            Return coreColorTools._palette.ShowThemeColors AndAlso My.Settings.ColorToolbarExpandThemeShowTextBackground AndAlso My.Settings.ColorToolbarExpandThemeShowTextBackgroundShades

                    End Select

                Case 14, 16, 2, 4

                    Select Case TintIndex

                        Case 0
                            Return coreColorTools._palette.ShowThemeColors AndAlso My.Settings.ColorToolbarExpandThemeShowTextBackground
                        Case 1, 2, 3
                            Return coreColorTools._palette.ShowThemeColors AndAlso My.Settings.ColorToolbarExpandThemeShowTextBackground AndAlso My.Settings.ColorToolbarExpandThemeShowTextBackgroundTints
                        Case 4, 5
                            Return coreColorTools._palette.ShowThemeColors AndAlso My.Settings.ColorToolbarExpandThemeShowTextBackground AndAlso My.Settings.ColorToolbarExpandThemeShowTextBackgroundShades

                    End Select

                Case 0
                    If Type = PaletteItemType.Standard2 Then
                        Return coreColorTools._palette.ShowStandardColors
                    Else
                        Return True
                    End If
            End Select

            Return True
        End Function


        ''' <summary>
        ''' Always returns -1.
        ''' </summary>
        ''' <returns></returns>
        Public Function GenerateTintIndex(Optional baseColorRGB As Long = -9999999) As Integer

            Return -1

        End Function

        ''' <summary>
        ''' Verifies the Theme Base Color and the Color associated to this item and updates the name to keep in sync according to brightness.  This function also verifies and updates the Brightness and TintIndex values. Returns true if Color associated is different than ThemeColor (RGB values are different). To update the Theme Picture Base Color back into the Color associated, call the ColorReplace command parameters (ThemeColor, ThemePictureBaseColor). 
        ''' </summary>
        Public Function FixItemBrightnessTintName(Optional updateSDColor As Boolean = True) As Boolean

            With Me
                Dim differentColor As Boolean

                If .ThemeColorIndex > 0 Then 'theme color

                    If updateSDColor Then 'only update the SD color if it is the theme base color
                        If .SDColorThemeBase.A = 0 AndAlso .SDColorThemeBase.R = 0 AndAlso .SDColorThemeBase.G = 0 AndAlso .SDColorThemeBase.B = 0 Then
                            .SDColorThemeBase = GetThemeSDColor(.ThemeColorIndex, 0)
                        Else
                            If .SDColorThemeBase <> GetThemeSDColor(.ThemeColorIndex, 0) Then .SDColorThemeBase = GetThemeSDColor(.ThemeColorIndex, 0)
                        End If
                    End If

                    If .TintIndex <> -1 Then 'we can update based on the tint index
                        'get the brightness from the pic's rgb color in the ColorThemeBase value
                        Dim bri As Single = GetBrightnessFromColor(.SDColorThemeBase, .TintIndex)
                        'get the color from the colorthemebase value 
                        Dim actualColor As System.Drawing.Color = RGBToColorWithAlpha(GetThemeVariationFromRGB(.SDColorThemeBase.ToRGB, .TintIndex))
                        Dim pcolor = .Color.ToDrawingColor

                        ' differentColor is raised when the colour derived from the theme base no
                        ' longer matches the stored colour by hex. Alpha is not compared.
                        If actualColor.ToHex <> .Color.ToHex Then differentColor = True
                        ' The Single is converted to Boolean here, so a computed brightness of 0
                        ' counts as False. The base swatch then keeps its stored Brightness.
                        If bri AndAlso bri <> .Brightness Then
                            .Brightness = bri
                        End If
                        ' The name follows the theme index, not the old name, so any custom name
                        ' is replaced by the fixed name plus a tint suffix.
                        .Name = .GenerateNameUsingBrightness
                    End If
                End If

                Return differentColor
            End With

        End Function

        ''' <summary>
        ''' Names theme items by index: scheme indexes 1 to 4 and colour indexes 13 to 16 share the
        ''' text/background names, hyperlink indexes 11 and 12 get an empty name, and anything else
        ''' gets the closest named colour to Color.ToString, which for a WPF colour is "#AARRGGBB".
        ''' Tints (TintIndex above 0) get GetTintName's suffix for their Brightness appended.
        ''' </summary>
        Private Function GenerateNameUsingBrightness(Optional addBrightness As Boolean = True) As String

            With Me
                Dim newName As String = ""

                Select Case .ThemeColorIndex

                    Case 5 : newName = "Accent 1"
                    Case 6 : newName = "Accent 2"
                    Case 7 : newName = "Accent 3"
                    Case 8 : newName = "Accent 4"
                    Case 9 : newName = "Accent 5"
                    Case 10 : newName = "Accent 6"
                    Case 1, 13 : newName = "Text 1"
                    Case 2, 14 : newName = "Background 1"
                    Case 3, 15 : newName = "Text 2"
                    Case 4, 16 : newName = "Background 2"
                    Case 11, 12
                    Case Else : newName = ColorFinder.GetClosestColorName(.Color.ToString, True)

                End Select

                If addBrightness Then
                    If .TintIndex > 0 Then newName &= GetTintName(._Brightness)
                End If

                Return newName

            End With

        End Function

        ''' <summary>
        ''' Finds a tint position from fixed brightness values, using one ladder for Background
        ''' 1/Light 1, one for Background 2/Light 2 and a third for all other indexes. Matching is
        ''' exact on Single values, so anything off the ladder, such as 0.55, returns 0. Example: an
        ''' accent with Brightness 0.6 gives 2 and -0.25 gives 4.
        ''' </summary>
        Public Function OldTintIndex() As Integer

            With Me
                Select Case .ThemeColorIndex

                    Case Office.MsoThemeColorIndex.msoThemeColorBackground1, Office.MsoThemeColorIndex.msoThemeColorLight1

                        Select Case .Brightness
                            Case 0 : Return 0
                            Case -0.05F : Return 1
                            Case -0.15F : Return 2
                            Case -0.25F : Return 3
                            Case -0.35F : Return 4
                            Case -0.5F : Return 5
                            Case Else : Return 0

                        End Select

                    Case Office.MsoThemeColorIndex.msoThemeColorBackground2, Office.MsoThemeColorIndex.msoThemeColorLight2

                        Select Case .Brightness
                            Case 0 : Return 0
                            Case -0.1F : Return 1
                            Case -0.25F : Return 2
                            Case -0.5F : Return 3
                            Case -0.75F : Return 4
                            Case -0.9F : Return 5
                            Case Else : Return 0

                        End Select

                    Case Else

                        Select Case .Brightness
                            Case 0 : Return 0
                            Case 0.8F : Return 1
                            Case 0.6F : Return 2
                            Case 0.4F : Return 3
                            Case -0.25F : Return 4
                            Case -0.5F : Return 5
                            Case Else : Return 0

                        End Select

                End Select
            End With
        End Function

        ''' <summary>
        ''' Plain single colour: tint 0, no theme index, Brightness 0 and no GUID.
        ''' </summary>
        Public Sub New(ByVal name As String, ByVal type As PaletteItemType, ByVal color As Color, ByVal showDivider As Boolean, ByVal smaller As Boolean)
            With Me
                ._Name = name
                ._Type = type
                .Color = color
                .DividerBefore = showDivider
                .Small = smaller
                ._TintIndex = 0
            End With
        End Sub

        ''' <summary>
        ''' Used by Palette for the standard colours and the No color/Black/White trio;
        ''' SDColorThemeBase is looked up for tci with tint 0, and Small stays False.
        ''' </summary>
        Public Sub New(ByVal name As String, ByVal type As PaletteItemType, ByVal color As Color, ByVal tci As Office.MsoThemeColorIndex, ByVal dividerBefore As Boolean, ByVal show As Boolean)
            With Me
                ._Name = name
                ._Type = type
                .Color = color
                ._ThemeColorIndex = tci
                ._Brightness = 0

                ._DividerBefore = dividerBefore
                ._Show = show

                ._GUID = GUID

                ._TintIndex = 0
                ._SDColorThemeBase = GetThemeSDColor(._ThemeColorIndex, 0)
            End With
        End Sub

        ''' <summary>
        ''' Builds one member of a theme group. The colour comes from the current theme for tci and
        ''' tintIndex; for a tint, Brightness is derived from the theme base and the name gets a
        ''' suffix, e.g. "Accent 1" with Brightness -0.25 becomes "Accent 1, Darker 25%" and with
        ''' 0.5 "Accent 1, Lighter 50%". The base keeps the plain name.
        ''' </summary>
        Public Sub New(ByVal name As String, ByVal type As PaletteItemType, ByVal tci As Office.MsoThemeColorIndex, ByVal dividerBefore As Boolean, ByVal show As Boolean, ByVal small As Boolean, ByVal guid As Guid, tintIndex As Integer)
            With Me
                .SDColorThemeBase = GetThemeSDColor(tci, 0)
                ._TintIndex = tintIndex
                .Color = GetThemeWMColor(tci, ._TintIndex)

                ._Type = type
                ._ThemeColorIndex = tci

                If ._TintIndex > 0 Then
                    ._Brightness = GetBrightnessFromColor(.SDColorThemeBase, ._TintIndex)
                    ._Name = String.Format("{0}, {1} {2}%", name, If(._Brightness < 0, "Darker", "Lighter"), Math.Abs(._Brightness) * 100)
                Else
                    ._Brightness = 0
                    ._Name = name
                End If
                ._DividerBefore = dividerBefore
                ._Show = show
                ._Small = small
                ._GUID = guid

            End With

        End Sub


        ''' <summary>
        ''' Same as the theme overload, but base and variants come from the RGB value passed in,
        ''' which Palette uses for locked palettes and user colours; CInt requires the value to fit
        ''' in an Integer.
        ''' </summary>
        Public Sub New(ByVal name As String, ByVal type As PaletteItemType, ByVal RGB As Long, ByVal tci As Office.MsoThemeColorIndex, ByVal dividerBefore As Boolean, ByVal show As Boolean, ByVal small As Boolean, ByVal guid As Guid, tintIndex As Integer)
            With Me
                .SDColorThemeBase = System.Drawing.Color.FromArgb(CInt(RGB))
                ._TintIndex = tintIndex
                .Color = GetThemeWMColor(RGB, tintIndex)

                ._Type = type
                ._ThemeColorIndex = tci

                If ._TintIndex > 0 Then
                    ._Brightness = GetBrightnessFromRGB(RGB, ._TintIndex)
                    ._Name = String.Format("{0}, {1} {2}%", name, If(._Brightness < 0, "Darker", "Lighter"), Math.Abs(._Brightness) * 100)
                Else
                    ._Brightness = 0
                    ._Name = name
                End If
                ._DividerBefore = dividerBefore
                ._Show = show
                ._Small = small
                ._GUID = guid
            End With

        End Sub


        ''' <summary>
        ''' Takes brightness as given and sets tint 0, leaving SDColorThemeBase and GUID at their
        ''' defaults.
        ''' </summary>
        Public Sub New(ByVal name As String, ByVal type As PaletteItemType, ByVal color As Color, ByVal tci As Office.MsoThemeColorIndex, ByVal brightness As Single, ByVal dividerBefore As Boolean)
            With Me
                ._Name = name
                ._Type = type
                .Color = color
                ._ThemeColorIndex = tci
                ._Brightness = brightness
                ._DividerBefore = dividerBefore
                ._TintIndex = 0
            End With
        End Sub

        ''' <summary>
        ''' Holds a colour in one of two modes: a WPF Color (isColor True, set by SetColor(Color)
        ''' and at construction) or four separate bytes (set by SetColor(System.Drawing.Color) or
        ''' any A, R, G, B setter). XmlSerializer reads and writes the public A, R, G, B properties,
        ''' so deserializing always ends in byte mode. GetSDColor reads the byte fields in either
        ''' mode.
        ''' </summary>
        <Runtime.InteropServices.ComVisible(False)>
        Public Class ColorXML

            Public Sub SetColor(ByVal col As Color)
                Color = col
            End Sub

            ''' <summary>
            ''' Writes the byte fields and leaves colour mode, so GetSDColor, GetWMColor, ToString
            ''' and A to B all return the new value.
            ''' </summary>
            Public Sub SetColor(ByVal col As System.Drawing.Color)
                _A = col.A
                _R = col.R
                _G = col.G
                _B = col.B
                isColor = False
            End Sub

            Public Function GetWMColor() As Color
                Return Color
            End Function

            Public Function GetSDColor() As System.Drawing.Color
                Return System.Drawing.Color.FromArgb(_A, _R, _G, _B)
            End Function

            Private _A As Byte
            Private _R As Byte
            Private _G As Byte
            Private _B As Byte

            Private __color As Color
            Private isColor As Boolean = True
            ''' <summary>
            ''' Private property: the getter picks the mode, and assigning it switches back to
            ''' colour mode.
            ''' </summary>
            Private Property Color As Color
                Get
                    If isColor Then
                        Return __color
                    Else
                        Return Color.FromArgb(A, R, G, B)
                    End If
                End Get
                Set(value As Color)
                    __color = value
                    isColor = True
                End Set
            End Property

            ''' <summary>
            ''' Each byte setter switches to byte mode but writes only its own byte, so setting A
            ''' alone after a colour was stored leaves R, G and B at their earlier byte values
            ''' rather than the colour's.
            ''' </summary>
            Property A As Byte
                Get
                    If isColor Then Return __color.A Else Return _A
                End Get
                Set(value As Byte)
                    _A = value
                    isColor = False
                End Set
            End Property

            Property R As Byte
                Get
                    If isColor Then Return __color.R Else Return _R
                End Get
                Set(value As Byte)
                    _R = value
                    isColor = False
                End Set
            End Property

            Property G As Byte
                Get
                    If isColor Then Return __color.G Else Return _G
                End Get
                Set(value As Byte)
                    _G = value
                    isColor = False
                End Set
            End Property

            Property B As Byte
                Get
                    If isColor Then Return __color.B Else Return _B
                End Get
                Set(value As Byte)
                    _B = value
                    isColor = False
                End Set
            End Property

            Public Function AsColorXML() As ColorXML
                Return Me
            End Function

            ''' <summary>
            ''' Equals is not overridden, so these operators compare references; color1 must not be
            ''' Nothing.
            ''' </summary>
            Public Overloads Shared Operator =(ByVal color1 As ColorXML, ByVal color2 As ColorXML) As Boolean
                Return color1.Equals(color2)
            End Operator

            Public Overloads Shared Operator <>(ByVal color1 As ColorXML, ByVal color2 As ColorXML) As Boolean
                Return Not color1.Equals(color2)
            End Operator

            Public Overrides Function ToString() As String
                If isColor Then
                    Return $"{__color.A},{__color.R},{__color.G},{__color.B}"
                Else
                    Return $"{A},{R},{G},{B}"
                End If
            End Function

            ''' <summary>
            ''' Lower-case "#rrggbb" without alpha; e.g. R=255, G=128, B=0 gives "#ff8000".
            ''' </summary>
            Public Function ToHex() As String
                Return "#" & String.Concat(R.ToString("X2"), G.ToString("X2"), B.ToString("X2")).ToLower
            End Function

        End Class

        ''' <summary>
        ''' Counterpart of ColorXML for System.Drawing.Color with the same two modes, but A, R, G
        ''' and B are private, so XmlSerializer finds no public colour members to write.
        ''' </summary>
        <Runtime.InteropServices.ComVisible(False)>
        Public Class ColorARGB

            Public Function GetSDColor() As System.Drawing.Color
                If isColor Then
                    Return __color
                Else
                    Return System.Drawing.Color.FromArgb(_A, _R, _G, _B)
                End If
            End Function

            Public Sub SetColor(ByVal col As System.Drawing.Color)
                __color = col
                isColor = True
            End Sub

            Private _A As Byte
            Private _R As Byte
            Private _G As Byte
            Private _B As Byte
            Private __color As System.Drawing.Color
            Private isColor As Boolean = True

            Public Sub New()

            End Sub

            Private Property A As Byte
                Get
                    If isColor Then Return __color.A Else Return _A
                End Get
                Set(value As Byte)
                    _A = value
                    isColor = False
                End Set
            End Property

            Private Property R As Byte
                Get
                    If isColor Then Return __color.R Else Return _R
                End Get
                Set(value As Byte)
                    _R = value
                    isColor = False
                End Set
            End Property

            Private Property G As Byte
                Get
                    If isColor Then Return __color.G Else Return _G
                End Get
                Set(value As Byte)
                    _G = value
                    isColor = False
                End Set
            End Property

            Private Property B As Byte
                Get
                    If isColor Then Return __color.B Else Return _B
                End Get
                Set(value As Byte)
                    _B = value
                    isColor = False
                End Set
            End Property

            ''' <summary>
            ''' Reads the stored colour field whatever the mode.
            ''' </summary>
            Public Function RGB() As Integer
                Return __color.ToRGB
            End Function

            Public Function AsColorARGB() As ColorARGB
                Return Me
            End Function

            Public Overloads Shared Operator =(ByVal color1 As ColorARGB, ByVal color2 As ColorARGB) As Boolean
                Return color1.Equals(color2)
            End Operator

            Public Overloads Shared Operator <>(ByVal color1 As ColorARGB, ByVal color2 As ColorARGB) As Boolean
                Return Not color1.Equals(color2)
            End Operator

            Public Overrides Function ToString() As String
                If isColor Then
                    Return $"{__color.A},{__color.R},{__color.G},{__color.B}"
                Else
                    Return $"{A},{R},{G},{B}"
                End If
            End Function

            ''' <summary>
            ''' Replaces the stored colour field from the string via ColorDef but leaves the mode
            ''' unchanged, so the value shows only while in colour mode.
            ''' </summary>
            Protected Friend Sub FromString(ByVal value As String)
                __color = New Features.Colors.ColorExtensions.ColorDef(value).Colour
            End Sub


        End Class

    End Class

    ''' <summary>
    ''' Because it inherits List(Of PaletteItem), XmlSerializer reads the file's items straight into
    ''' an instance of it.
    ''' </summary>
    <Runtime.InteropServices.ComVisible(False)>
    Public Class Palette2pt0
        Inherits List(Of PaletteItem)

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Path of colorpalette.xml in CommonDataFolder, a different file from the palette.xml that
        ''' Palette uses.
        ''' </summary>
        Private ReadOnly Property DefaultLocation
            Get
                Return My.Computer.FileSystem.CombinePath(CommonDataFolder, "colorpalette.xml")

            End Get

        End Property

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
        ''' Errors are ignored without logging.
        ''' </summary>
        Friend Sub DeleteFile()
            Try
                If ColorPaletteExists Then My.Computer.FileSystem.DeleteFile(DefaultLocation)

            Catch ex As Exception

            End Try
        End Sub


        ''' <summary>
        ''' Import old palette to a new palette (without color xml)
        ''' </summary>
        ''' <param name="fromFile"></param>
        ''' <returns></returns>
        Friend Function ImportLegacy(Optional fromFile As String = "") As List(Of PaletteItem)
            ' Returns Nothing when no path is given and the default file is missing, or on any
            ' read error, which is logged; otherwise a new list holding the loaded items. The file
            ' is opened read-only.
            Dim newPalette As New List(Of PaletteItem)

            Try
                If fromFile = "" Then
                    If ColorPaletteExists Then
                        fromFile = DefaultLocation
                    Else : Return Nothing
                    End If
                End If

                Dim serializer As New Xml.Serialization.XmlSerializer(Me.GetType)
                Dim palette As Palette2pt0

                Using fs As New IO.FileStream(fromFile, IO.FileMode.Open, IO.FileAccess.Read)
                    palette = CType(serializer.Deserialize(fs), Palette2pt0)
                End Using

                newPalette.Clear()
                For Each item As PaletteItem In palette
                    newPalette.Add(item)
                Next

                Return newPalette

            Catch ex As Exception
                SaveLog("ERROR", LogType.LogError, ex.ToString, False)
                Return Nothing

            End Try

        End Function

    End Class


End Namespace
