Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi.Enums
Imports System.Drawing
Imports System.Windows.Media
Imports System.Windows
Imports System.Collections.Generic
Imports System.Windows.Forms

<System.Runtime.InteropServices.ComVisible(False)> 'Hides these features from VBA
Module RGBColorExtensions


    ''' <summary>
    ''' Converts your red, green, blue and alpha component to the rgb value for javascript calls
    ''' </summary>
    ''' <param name="col">The color variable that you wish to convert</param>
    ''' <returns>The updated rgb value int</returns>
    <System.Runtime.CompilerServices.Extension()>
    Function ToRGB(col As System.Drawing.Color) As Integer
        ' Packed as &HAARRGGBB, so opaque colours are negative. Opaque red gives -65536.
        Return col.ToArgb
    End Function

    ''' <summary>
    ''' Converts the color into a VBA style RGB integer
    ''' </summary>
    ''' <param name="col">A classical color object</param>
    ''' <returns>An integer representation with format &amp;H00BBGGRR</returns>
    <System.Runtime.CompilerServices.Extension()>
    Function ToRGBDirect(col As System.Drawing.Color) As Integer
        'ToArgb has the bg switched for direct comparison
        Return RGB(col.R, col.G, col.B)
    End Function

    ''' <summary>
    ''' Converts your red, green and blue components to the hexadecimal (with # prefix) value for javascript calls
    ''' </summary>
    ''' <param name="col">The color variable that you wish to convert</param>
    ''' <returns>The updated rgb value hex</returns>
    <System.Runtime.CompilerServices.Extension()>
    Function ToHex(col As System.Drawing.Color) As String
        ' The result is always seven lower-case characters and alpha is dropped. Example: R 10, G
        ' 200, B 255 gives "#0ac8ff".
        Return "#" & (col.R.ToString("X2") & col.G.ToString("X2") & col.B.ToString("X2")).ToLower()
    End Function
    ''' <summary>
    ''' Same format as the Drawing overload, and alpha is likewise dropped.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Function ToHex(col As System.Windows.Media.Color) As String
        Return "#" & (col.R.ToString("X2") & col.G.ToString("X2") & col.B.ToString("X2")).ToLower()
    End Function


    ''' <summary>
    ''' Give a string fingerprint with version of the palette and theme colors
    ''' </summary>
    ''' <param name="theme"></param>
    ''' <returns></returns>
    <System.Runtime.CompilerServices.Extension()>
    Friend Function ToFullThemeColorString(theme As NetOffice.OfficeApi.ThemeColorScheme) As String
        ' The version is padded to five digits (12 becomes "00012"). The same theme under
        ' different palette versions therefore gives different strings.
        Dim result As String = "Version_" & GUI.Palette.Version.ToString("D5") & "_Theme_"
        ' A Nothing theme returns only the prefix.
        If theme IsNot Nothing Then

            Dim lst As New SortedDictionary(Of MsoThemeColorIndex, System.Drawing.Color)
            ' Theme slots 1 to 10 are each read with correction level 0.
            For i As MsoThemeColorIndex = 1 To 10
                Dim colorDef As New Features.Colors.ColorExtensions.ColorDef(theme, i, 0)
                ' Each index is added once, so Add never meets a duplicate key. Sorting keeps the
                ' output in ascending index order.
                lst.Add(i, colorDef.Colour)
            Next

            For Each kvp In lst
                ' Example: red 255,0,0 adds "_255_0_0_". Neighbouring entries therefore join with
                ' a double underscore.
                result &= String.Format("_{0}_{1}_{2}_", kvp.Value.R, kvp.Value.G, kvp.Value.B)
            Next

        End If
        Return result
    End Function


    ''' <summary>
    ''' Converts the color object to long argb representation
    ''' </summary>
    ''' <param name="col"></param>
    ''' <returns></returns>
    <System.Runtime.CompilerServices.Extension()>
    Public Function ToARGB(col As System.Windows.Media.Color) As Long

        ' Widened to Long and masked to 32 bits so the result is never negative. Opaque red gives
        ' 4294901760 (&HFFFF0000), where the Drawing ToRGB gives -65536.
        Return (CLng(col.R) << 16 Or CLng(col.G) << 8 Or CLng(col.B) Or CLng(col.A) << 24) And &HFFFFFFFFL

    End Function

    ''' <summary>
    ''' Converts the WPF color to a BGR integer
    ''' </summary>
    ''' <param name="col"></param>
    ''' <returns></returns>
    <System.Runtime.CompilerServices.Extension()>
    Function ToRGB(col As System.Windows.Media.Color) As Integer
        Return ColorTaskpane.BL.Toolkit.GetBgrIntegerFromColor(col)
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Function ToDrawingColor(col As System.Windows.Media.Color) As System.Drawing.Color
        Return ColorTranslator.FromWin32(ColorTaskpane.BL.Toolkit.GetBgrIntegerFromColor(col))
    End Function

    ''' <summary>
    ''' Converts a system draw color (RGB or BGR) to a soliColorBrush 
    ''' </summary>
    ''' <param name="clr"></param>
    ''' <param name="isRGB"></param>
    ''' <returns></returns>
    <System.Runtime.CompilerServices.Extension()>
    Function ToSolidColorBrush(clr As System.Drawing.Color, Optional isRGB As Boolean = True, Optional alpha As Integer = 255) As System.Windows.Media.SolidColorBrush
        ' With isRGB False, R and B are swapped for a Color whose channels hold BGR. clr.A is
        ' ignored. An alpha outside 0 to 255 throws OverflowException in CByte.
        Dim col As System.Windows.Media.Color = Windows.Media.Color.FromArgb(CByte(alpha), If(isRGB, clr.R, clr.B), clr.G, If(isRGB, clr.B, clr.R))
        Dim brsh As New SolidColorBrush(col)
        Return brsh
    End Function


    ''' <summary>
    ''' Converts the Drawing color to a WPF color object, needed to use PICkers
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Function ToWMColor(sdColor As System.Drawing.Color) As System.Windows.Media.Color
        ' FromRgb makes the result fully opaque, so the source alpha is lost.
        Return System.Windows.Media.Color.FromRgb(sdColor.R, sdColor.G, sdColor.B)
    End Function

    ''' <summary>
    ''' Returns Nothing if brush is not a SolidColorBrush since then there is no color
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Function ToDrawingColor(brush As System.Windows.Media.Brush) As System.Drawing.Color?
        ' Nothing and non-solid brushes such as gradients give Nothing. For a solid brush, alpha
        ' is kept.
        Dim scb As System.Windows.Media.SolidColorBrush = TryCast(brush, SolidColorBrush)
        If scb Is Nothing Then Return Nothing
        Dim wColor As Windows.Media.Color = scb.Color
        Return System.Drawing.Color.FromArgb(wColor.A, wColor.R, wColor.G, wColor.B)
    End Function

    ''' <summary>
    ''' Comparison of WPF media color of a color swatch for textfield or border color in gallery
    ''' </summary>
    ''' <returns></returns>
    <System.Runtime.CompilerServices.Extension()>
    Function CompareColorToBrush(ByVal targetColor As System.Windows.Media.Color, brush As Windows.Media.Brush) As Boolean
        Dim scb As System.Windows.Media.SolidColorBrush = TryCast(brush, SolidColorBrush)
        If scb Is Nothing Then Return False
        Dim compCol As System.Windows.Media.Color = scb.Color
        ' All four channels, including alpha, must match. Nothing or a non-solid brush never
        ' matches.
        If compCol.A = targetColor.A AndAlso compCol.R = targetColor.R AndAlso compCol.G = targetColor.G AndAlso compCol.B = targetColor.B Then
            Return True
        Else
            Return False
        End If
    End Function

End Module
