' Reads PowerPoint theme colours, derives their lighter and darker variants, and measures the
' luminance, contrast and closeness of colours. Most colour values are Long or Integer OLE RGB
' numbers with red in the low byte. A variant is made by converting the value to the HSL
' structure, moving its lightness by a factor taken from the Shades table (chosen by the colour's
' lightness band and a tint index 0–5), and converting back. Base colours come either from a given
' slide's design master or from the active presentation, after MapSchemeIndex has remapped the
' Text and Background indices.
Option Compare Text
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums
Imports NetOffice.OfficeApi
Imports NetOffice.OfficeApi.Enums
Imports QuaveVan.GUI


Namespace Features.Colors

<ComVisible(False)> Public Class ColorHelper

    ''' <summary>
    ''' ThemeRGB fills this once, on its first call, with the untinted colour of every
    ''' MsoThemeColorSchemeIndex value; it is never cleared, so ThemeRGB does not see later theme
    ''' changes.
    ''' </summary>
    Private Shared ReadOnly _themeRGBs As New Dictionary(Of MsoThemeColorSchemeIndex, Long)

    ''' <summary>Get contrast ratio   according to W3C standards</summary>
    ''' <param name="fillColorRGB"></param>
    ''' <param name="fontColorRGB"></param>
    ''' <returns></returns>
    Public Shared Function GetContrastRatio(fillColorRGB As Integer, fontColorRGB As Integer) As Single
        ' Both luminances are 0–1 and the larger one is always the numerator, so the ratio runs
        ' from 1 for equal colours to 21; white 1.0 against black 0.0 gives 1.05 / 0.05 = 21.
        Dim l1 As Single = GetLuminance(fillColorRGB)
        Dim l2 As Single = GetLuminance(fontColorRGB)

        Return CSng(Math.Round(If(l1 > l2, (l1 + 0.05) / (l2 + 0.05), (l2 + 0.05) / (l1 + 0.05)),
               2))
    End Function

    ''' <summary>
    ''' Simple function to get luminance from a simple color in System.Drawing
    ''' </summary>
    ''' <param name="color"></param>
    ''' <param name="divisor"></param>
    ''' <returns>Defaults to a number from 0-1</returns>
    Protected Friend Shared Function LuminanceSimple(color As Color, Optional divisor As Integer = 255) As Double
        ' The weights sum to 1, so with the default divisor white gives 255 / 255 = 1 and black
        ' gives 0; a divisor of 1 gives 0–255 instead.
        Return (0.299 * color.R + 0.587 * color.G + 0.114 * color.B) / divisor
    End Function

    ''' <summary>Better retrieving luminance that uses the relative luminance &amp;) 2) convert linear RGB to Lab* - where L* is perceptive luminance (for which we want a number representing perceptive luminance from 0 (dark) to 100 (light) on the scale
    ''' </summary>
    ''' <param name="color"></param>
    ''' <returns></returns>
    Protected Friend Shared Function GetPerceivedLuminance(color As NetOffice.PowerPointApi.ColorFormat) As Integer
        '1) get luminance
        Dim y As Single = GetLuminance(color.RGB)

        '2) get perceptive luminance
        If y <= (216 / 24389) Then '   Y <= (6/29)^3    (6/29)^3 = (216/24389)
            ' Below the threshold the L* curve is linear: a luminance of 216/24389 gives 216/27 =
            ' 8, which is exactly where the cube-root branch starts.
            Return CInt(y * (24389 / 27)) ' T = Y * (29/3)^3    (29/3)^3 = (24389/27)
        Else
            ' Cube-root branch: white (y = 1) gives 116 − 16 = 100, and CInt rounds the result to
            ' a whole number.
            Return CInt((y ^ (1 / 3) * 116) - 16)
        End If
    End Function

    ''' <summary>This is the one that follows the new standards from W3.org
    ''' </summary>
    ''' <param name="RGBcolor"></param>
    ''' <returns></returns>
    Private Shared Function GetLuminance(RGBcolor As Integer) As Single
        ' The mask keeps only the low 24 bits, so an alpha or high byte, or a negative value, does
        ' not change the result.
        RGBcolor = RGBcolor And &HFFFFFF

        ' The low byte, scaled to 0–1, gets the 0.2126 weight below, the middle byte 0.7152 and
        ' the high byte 0.0722; this matches an OLE value, where red is the low byte.
        Dim B As Double = (RGBcolor And &HFF) / &HFF
        Dim G As Double = (RGBcolor And &HFF00&) / &H100& / &HFF
        Dim R As Double = (RGBcolor And &HFF0000) / &H10000 / &HFF

        ' Each channel is linearised by sRGBtoLin before weighting, so the result is relative
        ' luminance from 0 (black) to 1 (white).
        Return CSng(CType(0.2126 * sRGBtoLin(B) + 0.7152 * sRGBtoLin(G) + 0.0722 * sRGBtoLin(R), Single))
    End Function

    ''' <summary>
    ''' Compares the squared Euclidean distance in 0–255 RGB space with the squared threshold, so no
    ''' square root is needed, and ignores alpha. For example, (255,0,0) against (225,30,20) gives
    ''' 900 + 900 + 400 = 2200, which is below 2500, so the colours are close at the default
    ''' threshold of 50.
    ''' </summary>
    Public Shared Function AreColorsClose(ByVal c1 As Color, ByVal c2 As Color, Optional closenessThreshold As Double = 50) As Boolean
        Dim dR As Integer = CInt(c1.R) - CInt(c2.R)
        Dim dG As Integer = CInt(c1.G) - CInt(c2.G)
        Dim dB As Integer = CInt(c1.B) - CInt(c2.B)

        Dim dSQ As Double = dR * dR + dG * dG + dB * dB
        Dim cT As Double = closenessThreshold * closenessThreshold

        ' The comparison is strict: colours exactly at the threshold distance are not close, and a
        ' threshold of 0 never matches.
        Return dSQ < cT
    End Function


    ''' <summary>
    ''' The parameter and result are Object, so the comparison and the arithmetic are late bound.
    ''' For example, 0.5 is above 0.04045, so the result is (0.555 / 1.055) ^ 2.4 ≈ 0.214.
    ''' </summary>
    Private Shared Function sRGBtoLin(ByVal colorChannel As Object) As Object
        ' Send this function a decimal sRGB gamma encoded color value
        ' between 0.0 and 1.0, and it returns a linearized value.

        If colorChannel <= 0.04045 Then
            Return colorChannel / 12.92
        Else
            Return CDbl((colorChannel + 0.055) / (1.055)) ^ 2.4
        End If
    End Function

    ' return ThemeColorScheme
    Public Shared Function ThemeColorScheme(Optional ByVal useRecent As Boolean = False) As ThemeColorScheme
        Dim pres As Presentation = AddinCore.Appl.ActivePresentation

        ' With useRecent, reads the master of the last design in Designs; otherwise reads the
        ' presentation's SlideMaster. If ActivePresentation yields Nothing, the result is Nothing.
        If useRecent Then
            Return pres?.Designs.Item(pres.Designs.Count).SlideMaster.Theme.ThemeColorScheme
        Else
            Return pres?.SlideMaster.Theme.ThemeColorScheme
        End If

    End Function


    ''' <summary>
    ''' Draws two grids of 25-point squares on the selected slide, with the 12 theme scheme indices
    ''' as columns and tint indices 0–5 as rows. The grid at y = 100 is filled with RGB computed
    ''' here. The grid at y = 300 gets the same colour and is then switched to Office's own theme
    ''' colour and brightness, so each computed swatch sits 200 points above Office's rendering of
    ''' the same pair.
    ''' </summary>
    Public Shared Sub AddShapesWithAllColorTintsAndShades()

        Dim slide = AddinCore.Appl.ActiveWindow.Selection.GetSelectedSlide(False)
        ' Uses the active presentation's default master, not the selected slide's design.
        Dim themeColors As ThemeColorScheme = ThemeColorScheme()

        Dim i As Integer, c As Integer
        For i = 0 To 11
            Dim origRGBColor As Long = themeColors.Colors(CType(i + 1, MsoThemeColorSchemeIndex)).RGB
            For c = 0 To 5
                Dim hslColor = RGBtoHSL(origRGBColor)

                Dim tintOrShade As Double = SelectTintOrShade(hslColor, c)
                Dim newHslColor = ApplyTintAndShade(hslColor, tintOrShade)

                Dim newRGBColor = HSLtoRGB(newHslColor)
                CreateShape(slide, i, c, newRGBColor)
            Next
        Next

        For i = 0 To 11
            Dim origRGBColor As Long = themeColors.Colors(CType(i + 1, MsoThemeColorSchemeIndex)).RGB
            For c = 0 To 5
                Dim hslColor = RGBtoHSL(origRGBColor)

                Dim tintOrShade As Double = SelectTintOrShade(hslColor, c)
                Dim newHslColor = ApplyTintAndShade(hslColor, tintOrShade)

                Dim newRGBColor = HSLtoRGB(newHslColor)
                Dim newShape = CreateShape(slide, i, c, newRGBColor, 100, 300)
                ' The same number, 1–12, is cast to MsoThemeColorIndex, and Brightness receives
                ' the exact table factor used for the upper swatch.
                newShape.Fill.ForeColor.ObjectThemeColor = CType(i + 1, NetOffice.OfficeApi.Enums.MsoThemeColorIndex)
                newShape.Fill.ForeColor.Brightness = CSng((tintOrShade))

            Next
        Next
    End Sub

    ''' <summary>    Utility function for quick compatibility between 2013 and prior. Use ONLY slide themecolors
    '''   Only works for 2013, but 2007+2013 &#39;kind&#39; of works with other functions here for conversion processes.
    '''   Needs improvement and understand.
    '''   </summary>
    ''' <param name="schemeIndex">A reference for identifying the conversion matching a scheme color index in the slide master.</param>
    ''' <returns>A Int32 for a modified, point-derived (correct) value of the scheme color index).</returns>
    ''' <remarks></remarks>
    Protected Friend Shared Function MapSchemeIndex(ByRef schemeIndex As Int32) As Integer

        ' Only the four Text and Background values change: Text1 becomes 2, Text2 becomes 4,
        ' Background1 becomes 1 and Background2 becomes 3. Any other value passes through
        ' unchanged. Because the parameter is ByRef, the caller's variable is overwritten as well
        ' as returned.
        Select Case schemeIndex
            Case MsoThemeColorIndex.msoThemeColorText1
                schemeIndex = 2
            Case MsoThemeColorIndex.msoThemeColorText2
                schemeIndex = 4
            Case MsoThemeColorIndex.msoThemeColorBackground1
                schemeIndex = 1
            Case MsoThemeColorIndex.msoThemeColorBackground2
                schemeIndex = 3
        End Select
        Return schemeIndex
    End Function

    Public Shared Function GetSlideThemeColor(ByVal slide As Slide,
                                              ByVal schemeIndex As MsoThemeColorSchemeIndex,
                                              Optional tintIndex As Integer = 0) As Color
        ' FromOle reads red from the low byte, which matches the OLE value that GetSlideThemeRGB
        ' returns.
        Return ColorTranslator.FromOle(GetSlideThemeRGB(slide, schemeIndex, tintIndex))
    End Function

    Public Shared Sub AssignColorPaletteAsColorThemeForCurrentPresentation(slide As Slide)

        ' Only base palette entries are written: items without a theme index (0) and items with a
        ' tint are skipped, because variants are derived from the bases through the shade table.
        For Each oItem As PaletteItem In AddinCore.coreColorTools._palette.List.Where _
            (Function(item As PaletteItem) item.ThemeColorIndex <> 0 AndAlso item.TintIndex = 0)

            With slide.Design.SlideMaster.Theme.ThemeColorScheme
                ' Writes into the theme of the given slide's design master, at the slot given by
                ' the mapped index.
                .Colors(MapSchemeIndex(oItem.ThemeColorIndex)).RGB = oItem.Color.ToRGB
            End With
        Next

    End Sub


    Public Shared Function GetSlideThemeRGB(ByVal slide As Slide,
                                             ByVal schemeIndex As MsoThemeColorSchemeIndex,
                                             Optional ByVal tintIndex As Integer = 0) As Long

        Try
            ' The return value is ignored; the mapped value reaches schemeIndex through the ByRef
            ' write-back.
            MapSchemeIndex(schemeIndex)

            ' A zero or negative index falls through to the Transparent result.
            If schemeIndex > 0 Then
                Dim originalRGBColor As Long _
                    = slide.Design.SlideMaster.Theme.ThemeColorScheme.Colors(schemeIndex).RGB

                If tintIndex = 0 Then
                    Return originalRGBColor
                End If

                Dim hslColor = RGBtoHSL(originalRGBColor)
                ' A tintIndex outside 0–5 throws here; the Catch below then sends the call to the
                ' active-presentation overload.
                Dim tintOrShade As Double = SelectTintOrShade(hslColor, tintIndex)

                ' apply tint/shade (BASED ON LUMINANCE AND TINSMOD - or tintIndex 
                Dim newHslColor = ApplyTintAndShade(hslColor, tintOrShade)
                Return HSLtoRGB(newHslColor)
            End If

            ' Color.Transparent.ToArgb is &H00FFFFFF, which FromOle in the callers turns into
            ' white.
            Return Color.Transparent.ToArgb
        Catch ex As Exception
            ' Any failure, such as a slide with no design, falls back to the active presentation's
            ' default master. schemeIndex is already mapped here, and mapping leaves the mapped
            ' values 1–4 unchanged.
            Return GetThemeVariationRGBFromTheme(schemeIndex, tintIndex)
        End Try

    End Function

    Public Shared Function GetThemeVariationRGBFromTheme(schemeIndex As MsoThemeColorSchemeIndex, Optional tintIndex As Integer = 0) As Long
        ' With no presentation open there is no theme to read, so the Transparent value is
        ' returned.
        If AddinCore.Appl.Presentations.Count > 0 Then
            ' Held as Object, so Colors and RGB are late bound.
            Dim schemeColors As Object = ThemeColorScheme()
            If schemeIndex > 0 Then
                'works for default theme only
                schemeIndex = MapSchemeIndex(schemeIndex)
                Dim originalRGBColor As Long = schemeColors.Colors(schemeIndex).RGB
                If tintIndex = 0 Then
                    Return originalRGBColor
                End If

                ' Example: a grey &H808080 with tintIndex 1 has L ≈ 0.502, so it falls in band 2
                ' with factor 0.8. L then becomes ≈ 0.900, and the result is &HE6E6E6.
                Dim hslColor = RGBtoHSL(originalRGBColor)
                Dim tintOrShade As Double = SelectTintOrShade(hslColor, tintIndex)

                ' apply tint/shade (BASED ON LUMINANCE AND TINSMOD - or tintIndex 
                Dim newHslColor = ApplyTintAndShade(hslColor, tintOrShade)
                Return HSLtoRGB(newHslColor)
            End If

            Return Color.Transparent.ToArgb
        End If

        Return Color.Transparent.ToArgb
    End Function


    Public Shared Function GetThemeVariationRGBFromTheme(schemeColors As ThemeColorScheme, schemeIndex As MsoThemeColorSchemeIndex, Optional tintIndex As Integer = 0) As Long

        ' Works like the active-presentation overload but reads the scheme passed in, so it needs
        ' no open presentation; it has no exception handling.
        If schemeIndex >= 1 Then
            'works for default theme only
            Dim originalRGBColor As Long = schemeColors.Colors(MapSchemeIndex(schemeIndex)).RGB

            If tintIndex = 0 Then
                Return originalRGBColor
            End If

            Dim hslColor = RGBtoHSL(originalRGBColor)
            Dim tintOrShade As Double = SelectTintOrShade(hslColor, tintIndex)

            ' apply tint/shade (BASED ON LUMINANCE AND TINSMOD - or tintIndex 
            Dim newHslColor = ApplyTintAndShade(hslColor, tintOrShade)
            Return HSLtoRGB(newHslColor)
        End If

        Return Color.Transparent.ToArgb
    End Function

    ''' <summary>
    ''' Applies the same lightness shift to any OLE RGB value instead of a theme slot; tint index 0
    ''' returns the input unchanged.
    ''' </summary>
    Public Shared Function GetThemeVariationFromRGB(RGBcolor As Long, Optional tintIndex As Integer = 0) As Long

        If tintIndex = 0 Then
            Return RGBcolor
        End If

        Dim hslColor = RGBtoHSL(RGBcolor)
        Dim tintOrShade As Double = SelectTintOrShade(hslColor, tintIndex)

        ' apply tint/shade (BASED ON LUMINANCE AND TINSMOD - or tintIndex 
        Dim newHslColor = ApplyTintAndShade(hslColor, tintOrShade)
        Return HSLtoRGB(newHslColor)
    End Function

    ' get brightness from RGB
    Public Shared Function GetBrightnessFromRGB(ByVal RGBcolor As Long, ByVal tintIndex As Integer) As Double
        ' Returns the shade factor itself (−0.9 to 0.9), not a colour; this is the kind of value
        ' that Office's Brightness property takes.
        Return (SelectTintOrShade(RGBtoHSL(RGBcolor), tintIndex))
    End Function

    ' get brightness from color
    Public Shared Function GetBrightnessFromColor(ByVal color As Color, ByVal tintIndex As Integer) As Double
        Return SelectTintOrShade(RGBtoHSL(color.ToRGB), tintIndex)
    End Function

    ''' <summary>
    ''' For new color format
    ''' </summary>
    ''' <param name="baseRGBColor"></param>
    ''' <param name="tintIndex"></param>
    ''' <returns></returns>
    Public Shared Function NewBrightness(baseRGBColor As Long, tintIndex As Integer) As Single
        ' Uses the same lightness bands as SelectTintOrShade but reads the public Shades array, so
        ' both give the same factor. hslIndex is untyped, so the indexing is late bound.
        Dim hslColor = RGB2HSL(baseRGBColor)
        Dim hslIndex
        With hslColor
            If .L < 0.001 Then
                hslIndex = 0
            ElseIf .L < 0.2 Then
                hslIndex = 1
            ElseIf .L < 0.8 Then
                hslIndex = 2
            ElseIf .L < 0.999 Then
                hslIndex = 3
            Else
                hslIndex = 4
            End If
        End With
        ' tintIndex must be 0–5. For example, a white colour (L ≥ 0.999) uses row 4, so index 2
        ' gives −0.15.
        Return Shades(hslIndex)(tintIndex)
    End Function


    Public Shared Function GetThemeColor(schemeIndex As MsoThemeColorSchemeIndex, Optional tintIndex As Integer = 0) As Color
        Return ColorTranslator.FromOle(GetThemeVariationRGBFromTheme(schemeIndex, tintIndex))
    End Function

    Public Shared Function GetThemeColor(theme As ThemeColorScheme, schemeIndex As MsoThemeColorSchemeIndex, Optional tintIndex As Integer = 0) As Color
        Return ColorTranslator.FromOle(GetThemeVariationRGBFromTheme(theme, schemeIndex, tintIndex))
    End Function

    Public Shared Function GetThemeWMColor(schemeIndex As MsoThemeColorSchemeIndex, Optional tintIndex As Integer = 0) As System.Windows.Media.Color
        Dim rgbColor As Long = GetThemeVariationRGBFromTheme(schemeIndex, tintIndex)
        Dim color As Color = ColorTranslator.FromOle(rgbColor)
        ' FromOle sets alpha to 255, so the WPF colour is opaque.
        Return System.Windows.Media.Color.FromArgb(color.A, color.R, color.G, color.B)
    End Function

    Public Shared Function GetThemeSDColor(schemeIndex As MsoThemeColorSchemeIndex, Optional tintIndex As Integer = 0) As Color
        Return ColorTranslator.FromOle(GetThemeVariationRGBFromTheme(schemeIndex, tintIndex))
    End Function

    Public Shared Function GetThemeWMColor(RGBcolor As Long, Optional tintIndex As Integer = 0) As System.Windows.Media.Color
        Dim color As Color = ColorTranslator.FromOle(GetThemeVariationFromRGB(RGBcolor, tintIndex))
        Return System.Windows.Media.Color.FromArgb(color.A, color.R, color.G, color.B)
    End Function


    Public Shared Function GetTintName(ByVal _Brightness As Single) As String
        ' Example: −0.25 gives ", Darker 25%", 0.5 gives ", Lighter 50%" and 0 gives an empty
        ' string, so the result can be appended straight to a colour name.
        Return If(_Brightness <> 0, String.Format(", {0} {1}%", If(_Brightness < 0, "Darker", "Lighter"), Math.Abs(_Brightness) * 100), "")
    End Function

    Public Shared Function RGBToColor(rgb As Long) As Color
        ' FromArgb reads the Integer as ARGB (high byte alpha, then red, green, and blue in the
        ' low byte), so &HFF gives alpha 0 and blue 255.
        Return Color.FromArgb(CInt(rgb))
    End Function

    Public Shared Function RGBToColorWithAlpha(rgb As Long) As Color
        ' Reads the channels the same way as RGBToColor but forces alpha to 255.
        Return Color.FromArgb(255, Color.FromArgb(CInt(rgb)))
    End Function

    Public Shared ReadOnly Property ThemeRGB(colorSchemeIndex As NetOffice.OfficeApi.Enums.MsoThemeColorSchemeIndex) As Long
        Get
            ' The fill runs only while the cache is empty, against whichever presentation is
            ' active at that moment; with none open, every entry stores the Transparent value.
            If _themeRGBs.Count = 0 Then
                ' if not initialized then initialize
                For Each schemeIndex As MsoThemeColorSchemeIndex In [Enum].GetValues(GetType(MsoThemeColorSchemeIndex))
                    ' Every enum value is stored, so any defined index passed to the getter is
                    ' found.
                    _themeRGBs.Add(schemeIndex, GetThemeVariationRGBFromTheme(schemeIndex))
                Next
            End If

            Return _themeRGBs(colorSchemeIndex)
        End Get

    End Property

    ''' <summary>
    ''' Rows are lightness bands (0 near black, 1 dark, 2 mid, 3 light, 4 near white) and columns
    ''' are tint indices 0–5. Positive factors lighten and negative ones darken, as applied by
    ''' ApplyTintAndShade.
    ''' </summary>
    Private Shared _shades As Single()() = InitializeShades()

    Private Shared Function InitializeShades() As Single()()
        Dim _shades(4)() As Single
        ' Near-black colours only lighten and near-white colours only darken; mid colours lighten
        ' for indices 1–3 and darken for indices 4–5.
        _shades(0) = New Single() {0, 0.5F, 0.35F, 0.25F, 0.15F, 0.05F}
        _shades(1) = New Single() {0, 0.9F, 0.75F, 0.5F, 0.25F, 0.1F}
        _shades(2) = New Single() {0, 0.8F, 0.6F, 0.4F, -0.25F, -0.5F}
        _shades(3) = New Single() {0, -0.1F, -0.25F, -0.5F, -0.75F, -0.9F}
        _shades(4) = New Single() {0, -0.05F, -0.15F, -0.25F, -0.35F, -0.5F}
        Return _shades
    End Function

    Public Shared ReadOnly Property Shades() As Single()()
        Get
            ' Returns the shared array itself, so writing into it changes every later lookup.
            Return _shades
        End Get
    End Property


    ''' <summary>
    ''' Bands are L &lt; 0.001, &lt; 0.2, &lt; 0.8, &lt; 0.999, and everything else. For example, L
    ''' = 0.5 with tintIndex 4 gives −0.25. A tintIndex outside 0–5 throws IndexOutOfRangeException.
    ''' </summary>
    Private Shared Function SelectTintOrShade(hslColor As HSL, tintIndex As Integer) As Double
        With hslColor
            If .L < 0.001 Then
                Return _shades(0)(tintIndex)
            ElseIf .L < 0.2 Then
                Return _shades(1)(tintIndex)
            ElseIf .L < 0.8 Then
                Return _shades(2)(tintIndex)
            ElseIf .L < 0.999 Then
                Return _shades(3)(tintIndex)
            Else
                Return _shades(4)(tintIndex)
            End If
        End With
    End Function

    Private Shared Function ApplyTintAndShade(hc As HSL, TintAndShade As Double) As HSL
        ' A positive factor moves L that fraction of the way toward 1; zero or a negative factor
        ' scales L toward 0. For example, L = 0.5 gives 0.7 with 0.4 and 0.375 with −0.25. HSL is
        ' a structure, so the caller's copy is untouched.
        If TintAndShade > 0 Then
            hc.L = hc.L + (1 - hc.L) * TintAndShade
        Else
            hc.L = hc.L + hc.L * TintAndShade
        End If
        Return hc
    End Function

    Private Shared Function CreateShape(slide As Slide, xIndex As Integer, yIndex As Integer,
                                         color As Long, Optional xStart As Integer = 100, Optional yStart As Integer = 100) As NetOffice.PowerPointApi.Shape

        ' Squares are 25 points wide on a 30-point pitch, which leaves 5-point gaps; square (x, y)
        ' sits at xStart + 30x, yStart + 30y.
        Dim offsetX As Integer = 30
        Dim offsetY As Integer = 30
        Dim width As Integer = 25
        Dim height As Integer = 25

        Dim newShape As NetOffice.PowerPointApi.Shape = slide.Shapes.AddShape(
                 MsoAutoShapeType.msoShapeRectangle,
                 xStart + offsetX * xIndex, yStart + offsetY * yIndex, width, height)

        ' The Long is narrowed by CInt. Both fill colours use the same value, and the outline is
        ' black (0).
        newShape.Fill.BackColor.RGB = CInt(color)
        newShape.Fill.ForeColor.RGB = CInt(color)
        newShape.Line.ForeColor.RGB = 0
        newShape.Line.BackColor.RGB = 0

        Return newShape
    End Function

    Protected Friend Shared Function RGB2HSL(RGB As Long) As HSL
        Return RGBtoHSL(RGB)
    End Function

    Private Shared Function RGBtoHSL(RGB As Long) As HSL 'From Easy RGB
        ' Hex$ is padded and cut to 8 digits, so only the low 32 bits count. Red comes from the
        ' last two digits (the low byte), green from the middle pair and blue from the pair before
        ' it. For example, 255 gives "000000FF", which is pure red.
        Dim hexValue As String = Right$("0000000" & Hex$(RGB), 8)

        Dim R As Double = CDbl("&H" & Mid$(hexValue, 7, 2)) / 255
        Dim G As Double = CDbl("&H" & Mid$(hexValue, 5, 2)) / 255
        Dim B As Double = CDbl("&H" & Mid$(hexValue, 3, 2)) / 255
        Dim MX As Double = R

        If G > MX Then
            MX = G
        End If

        If B > MX Then
            MX = B
        End If

        Dim MN As Double = R

        If G < MN Then
            MN = G
        End If

        If B < MN Then
            MN = B
        End If

        Dim DL As Double = MX - MN

        ' The function name serves as the result variable, and its fields start at 0.
        RGBtoHSL.L = (MX + MN) / 2

        ' A grey has no hue or saturation, so L alone carries the colour.
        If DL = 0 Then
            RGBtoHSL.S = 0
            RGBtoHSL.h = 0
        Else
            ' Select Case takes the first matching channel, so when two channels tie for the
            ' maximum, R wins over G and G over B.
            Select Case MX
                Case R
                    ' In VB, True converts to −1, so subtracting (G < B) adds 1 whenever the hue
                    ' would be negative. For example, R = 1, G = 0, B = 0.5 gives −1/12 + 1 =
                    ' 11/12.
                    RGBtoHSL.h = 1 / 6 * (G - B) / DL - (G < B)

                Case G
                    RGBtoHSL.h = 1 / 6 * (B - R) / DL + 1 / 3

                Case B
                    RGBtoHSL.h = 1 / 6 * (R - G) / DL + 2 / 3
            End Select

            ' Dividing by the distance to the nearer end of the lightness range keeps S within
            ' 0–1.
            If RGBtoHSL.L < 0.5 Then
                RGBtoHSL.S = DL / (2 * RGBtoHSL.L)
            Else
                RGBtoHSL.S = DL / (2 - 2 * RGBtoHSL.L)
            End If
        End If
    End Function

    Private Shared Function HSLtoRGB(ByRef HSL As HSL) As Long 'From Easy RGB
        Dim R As Double
        Dim G As Double
        Dim B As Double

        If HSL.S = 0 Then
            R = HSL.L
            G = HSL.L
            B = HSL.L
        Else
            Dim T1 As Double

            ' T1 and T2 are the upper and lower channel bounds for this lightness and saturation;
            ' H2C receives them as X and Y.
            If HSL.L < 0.5 Then
                T1 = HSL.L * (1 + HSL.S)
            Else
                T1 = HSL.L + HSL.S - HSL.L * HSL.S
            End If

            Dim T2 As Double = 2 * HSL.L - T1

            ' Red and blue use the hue shifted by +1/3 and −1/3, wrapped back into 0–1.
            R = H2C(T1, T2, CDbl(IIf(HSL.h > 2 / 3, HSL.h - 2 / 3, HSL.h + 1 / 3)))
            G = H2C(T1, T2, HSL.h)
            B = H2C(T1, T2, CDbl(IIf(HSL.h < 1 / 3, HSL.h + 2 / 3, HSL.h - 1 / 3)))
        End If

        ' The digits are joined as BB GG RR after "&H00", which puts red in the low byte, the
        ' order RGBtoHSL reads. Math.Round rounds halves to even. For example, H = 0, S = 1, L =
        ' 0.5 gives T1 = 1 and T2 = 0, so red is 1 and the result is 255.
        Return CLng("&H00" & Right$("0" & Hex$(Math.Round(B * 255)), 2) &
                                Right$("0" & Hex$(Math.Round(G * 255)), 2) &
                                Right$("0" & Hex$(Math.Round(R * 255)), 2))
    End Function

    ''' <summary>
    ''' Builds a piecewise hue ramp with hc in 0–1: the channel rises from Y to X over the first
    ''' sixth, stays at X until one half, falls back to Y by two thirds, and stays at Y after that.
    ''' </summary>
    Private Shared Function H2C(X As Double, Y As Double, hc As Double) As Double
        Select Case hc
            Case Is < 1 / 6
                Return Y + (X - Y) * 6 * hc

            Case Is < 1 / 2
                Return X

            Case Is < 2 / 3
                Return Y + (X - Y) * (2 / 3 - hc) * 6

            Case Else
                Return Y
        End Select
    End Function

    ''' <summary>
    ''' Hue, saturation and lightness, each as a fraction from 0 to 1, with hue as a fraction of the
    ''' full circle.
    ''' </summary>
    Protected Friend Structure HSL
        Public h, S, L As Double
    End Structure

    Private Structure RGB
        Dim R, G, B As Byte
    End Structure

End Class

End Namespace
