' Recolours bitmap icons by shifting each RGB channel by a fixed amount, chosen from a lookup of
' named commands. A shared dictionary, filled lazily on the first Map call by Load, pairs each
' command key with the colour drawn in the source image and a target colour read from application
' settings or theme accents. RecolorImage with a command asks Map for the pair and hands it to the
' colour overload, which builds a GDI+ colour matrix from CalcColorSwap offsets and redraws the
' image. Reload must be called after the colour settings change, because most targets are captured
' only once, when the dictionary is filled.
Option Compare Text
Option Strict Off
Option Explicit On 
Imports System.Runtime.InteropServices
Imports System
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
#Region "Colour mapper"

''' <summary>
''' Useful class for colour mapping and conversion
''' </summary>
''' <remarks></remarks>
<ComVisible(False)>
Friend Class ColorMapper
    ''' <summary>
    ''' Value type holding the colour to find and the colour to put in its place; because it is a
    ''' structure, Map hands out copies, so adjusting ToColor there never alters the stored entry.
    ''' </summary>
    Friend Structure FromTo
        Dim FromColor As Color
        Dim ToColor As Color
    End Structure
    ''' <summary>
    ''' Shared by all callers and keyed by command name with the default comparer, so lookups are
    ''' case-sensitive; it stays empty until the first Map or Reload.
    ''' </summary>
    Private Shared _mapping As New Generic.Dictionary(Of String, FromTo)
    ''' <summary>
    ''' Returns the pair for a command, or the default FromTo with two empty colours when the key is
    ''' unknown, which RecolorImage treats as no mapping.
    ''' </summary>
    Protected Friend Shared Function Map(key As String) As FromTo
        Load()
        If _mapping.ContainsKey(key) Then
            Dim color = _mapping(key)
            ' Under Option Compare Text this Select Case ignores case, but only keys that already
            ' passed the case-sensitive ContainsKey reach it. The bold text targets are re-read
            ' here on every call, so they follow current settings and accents without Reload,
            ' unlike the other keys.
            Select Case key
                Case "ColorBoldText"
                    color.ToColor = New Features.Colors.ColorExtensions.ColorDef(My.MySettings.Default.ColourBoldTextLast).Colour
                Case "ColorBoldTextDefault"
                    color.ToColor = New Features.Colors.ColorExtensions.ColorDef(My.MySettings.Default.ColourBoldText).Colour
                Case "ColorBoldTextAccent1"
                    color.ToColor = New Features.Colors.ColorExtensions.ColorDef("Accent1").Colour
                Case "ColorBoldTextAccent2"
                    color.ToColor = New Features.Colors.ColorExtensions.ColorDef("Accent2").Colour
                Case "ColorBoldTextAccent3"
                    color.ToColor = New Features.Colors.ColorExtensions.ColorDef("Accent3").Colour
                Case "ColorBoldTextAccent4"
                    color.ToColor = New Features.Colors.ColorExtensions.ColorDef("Accent4").Colour
                Case "ColorBoldTextAccent5"
                    color.ToColor = New Features.Colors.ColorExtensions.ColorDef("Accent5").Colour
                Case "ColorBoldTextAccent6"
                    color.ToColor = New Features.Colors.ColorExtensions.ColorDef("Accent6").Colour
            End Select
            Return color
        Else
            Return Nothing 'We dont map it
        End If
    End Function
    '''<summary>
    ''' Clears the dictionary and reloads.
    ''' Should be used when updating the colour options
    ''' </summary>
    ''' <remarks></remarks>
    Protected Friend Shared Sub Reload()
        ' Clearing first is what makes Load refill: without it the count stays non-zero, Load does
        ' nothing and targets read from settings keep their old values.
        _mapping.Clear()
        Load()
    End Sub

    Private Shared Sub Load()
        ' Guard against filling twice, since Dictionary.Add throws on a duplicate key; every key
        ' listed below must also be unique.
        If _mapping.Count = 0 Then
            ' Source colour for the plain circles: with black as the base, black pixels land
            ' exactly on the target and lighter pixels are raised by the same amount.
            Dim noColor As Color = Color.Black
            _mapping.Add("Arrow1", New FromTo With {.FromColor = Color.FromArgb(255, 57, 119, 81), .ToColor = New Features.Colors.ColorExtensions.ColorDef(My.MySettings.Default.DefaultColorGreen).Colour})
            _mapping.Add("Arrow2", New FromTo With {.FromColor = Color.FromArgb(255, 57, 119, 81), .ToColor = New Features.Colors.ColorExtensions.ColorDef(My.MySettings.Default.DefaultColorGreen).Colour})
            _mapping.Add("Arrow3", New FromTo With {.FromColor = Color.FromArgb(255, 168, 164, 0), .ToColor = New Features.Colors.ColorExtensions.ColorDef(My.MySettings.Default.DefaultColorAmber).Colour})
            _mapping.Add("Arrow4", New FromTo With {.FromColor = Color.FromArgb(255, 192, 0, 0), .ToColor = New Features.Colors.ColorExtensions.ColorDef(My.MySettings.Default.DefaultColorRed).Colour})
            _mapping.Add("Arrow5", New FromTo With {.FromColor = Color.FromArgb(255, 192, 0, 0), .ToColor = New Features.Colors.ColorExtensions.ColorDef(My.MySettings.Default.DefaultColorRed).Colour})
            _mapping.Add("Tick", New FromTo With {.FromColor = Color.FromArgb(255, 6, 194, 69), .ToColor = New Features.Colors.ColorExtensions.ColorDef(My.MySettings.Default.DefaultColorGreen).Colour})
            _mapping.Add("Cross", New FromTo With {.FromColor = Color.FromArgb(255, 204, 0, 0), .ToColor = New Features.Colors.ColorExtensions.ColorDef(My.MySettings.Default.DefaultColorRed).Colour})
            _mapping.Add("Plus", New FromTo With {.FromColor = Color.FromArgb(255, 6, 194, 69), .ToColor = New Features.Colors.ColorExtensions.ColorDef(My.MySettings.Default.DefaultColorGreen).Colour})
            _mapping.Add("Minus", New FromTo With {.FromColor = Color.FromArgb(255, 196, 19, 0), .ToColor = New Features.Colors.ColorExtensions.ColorDef(My.MySettings.Default.DefaultColorRed).Colour})
            _mapping.Add("CircleRed", New FromTo With {.FromColor = noColor, .ToColor = New Features.Colors.ColorExtensions.ColorDef(My.MySettings.Default.DefaultColorRed).Colour})
            _mapping.Add("CircleAmber", New FromTo With {.FromColor = noColor, .ToColor = New Features.Colors.ColorExtensions.ColorDef(My.MySettings.Default.DefaultColorAmber).Colour})
            _mapping.Add("CircleGreen", New FromTo With {.FromColor = noColor, .ToColor = New Features.Colors.ColorExtensions.ColorDef(My.MySettings.Default.DefaultColorGreen).Colour})
            _mapping.Add("ColorBoldText", New FromTo With {.FromColor = Color.White, .ToColor = New Features.Colors.ColorExtensions.ColorDef(My.MySettings.Default.ColourBoldTextLast).Colour})
            _mapping.Add("ColorBoldTextDefault", New FromTo With {.FromColor = Color.White, .ToColor = New Features.Colors.ColorExtensions.ColorDef(My.MySettings.Default.ColourBoldText).Colour})
            _mapping.Add("ColorBoldTextAccent1", New FromTo With {.FromColor = Color.White, .ToColor = New Features.Colors.ColorExtensions.ColorDef("Accent1").Colour})
            _mapping.Add("ColorBoldTextAccent2", New FromTo With {.FromColor = Color.White, .ToColor = New Features.Colors.ColorExtensions.ColorDef("Accent2").Colour})
            _mapping.Add("ColorBoldTextAccent3", New FromTo With {.FromColor = Color.White, .ToColor = New Features.Colors.ColorExtensions.ColorDef("Accent3").Colour})
            _mapping.Add("ColorBoldTextAccent4", New FromTo With {.FromColor = Color.White, .ToColor = New Features.Colors.ColorExtensions.ColorDef("Accent4").Colour})
            _mapping.Add("ColorBoldTextAccent5", New FromTo With {.FromColor = Color.White, .ToColor = New Features.Colors.ColorExtensions.ColorDef("Accent5").Colour})
            _mapping.Add("ColorBoldTextAccent6", New FromTo With {.FromColor = Color.White, .ToColor = New Features.Colors.ColorExtensions.ColorDef("Accent6").Colour})
            ' With pure red as the base, red moves by (target R - 255)/255 while green and blue
            ' rise by the target's own values; a target of 0,128,0 gives offsets -1, about 0.502
            ' and 0, turning red pixels into exactly 0,128,0.
            _mapping.Add("HandDrawnCircleRed", New FromTo With {.FromColor = Color.Red, .ToColor = New Features.Colors.ColorExtensions.ColorDef(My.MySettings.Default.DefaultHanddrawnCircleRedColor).Colour})
            _mapping.Add("HandDrawnCircleOrange", New FromTo With {.FromColor = Color.Red, .ToColor = New Features.Colors.ColorExtensions.ColorDef(My.MySettings.Default.DefaultHanddrawnCircleAmberColor).Colour})
            _mapping.Add("HandDrawnCircleYellow", New FromTo With {.FromColor = Color.Red, .ToColor = New Features.Colors.ColorExtensions.ColorDef(My.MySettings.Default.DefaultHanddrawnCircleYellowColor).Colour})
            _mapping.Add("HandDrawnCircleGreen", New FromTo With {.FromColor = Color.Red, .ToColor = New Features.Colors.ColorExtensions.ColorDef(My.MySettings.Default.DefaultHanddrawnCircleGreenColor).Colour})

            ' Keys ending in 16, 24 and 32 carry the same pairs as the matching keys without a
            ' suffix.
            _mapping.Add("HandDrawnCircleRed16", New FromTo With {.FromColor = Color.Red, .ToColor = New Features.Colors.ColorExtensions.ColorDef(My.MySettings.Default.DefaultHanddrawnCircleRedColor).Colour})
            _mapping.Add("HandDrawnCircleOrange16", New FromTo With {.FromColor = Color.Red, .ToColor = New Features.Colors.ColorExtensions.ColorDef(My.MySettings.Default.DefaultHanddrawnCircleAmberColor).Colour})
            _mapping.Add("HandDrawnCircleYellow16", New FromTo With {.FromColor = Color.Red, .ToColor = New Features.Colors.ColorExtensions.ColorDef(My.MySettings.Default.DefaultHanddrawnCircleYellowColor).Colour})
            _mapping.Add("HandDrawnCircleGreen16", New FromTo With {.FromColor = Color.Red, .ToColor = New Features.Colors.ColorExtensions.ColorDef(My.MySettings.Default.DefaultHanddrawnCircleGreenColor).Colour})

            _mapping.Add("HandDrawnCircleRed24", New FromTo With {.FromColor = Color.Red, .ToColor = New Features.Colors.ColorExtensions.ColorDef(My.MySettings.Default.DefaultHanddrawnCircleRedColor).Colour})
            _mapping.Add("HandDrawnCircleOrange24", New FromTo With {.FromColor = Color.Red, .ToColor = New Features.Colors.ColorExtensions.ColorDef(My.MySettings.Default.DefaultHanddrawnCircleAmberColor).Colour})
            _mapping.Add("HandDrawnCircleYellow24", New FromTo With {.FromColor = Color.Red, .ToColor = New Features.Colors.ColorExtensions.ColorDef(My.MySettings.Default.DefaultHanddrawnCircleYellowColor).Colour})
            _mapping.Add("HandDrawnCircleGreen24", New FromTo With {.FromColor = Color.Red, .ToColor = New Features.Colors.ColorExtensions.ColorDef(My.MySettings.Default.DefaultHanddrawnCircleGreenColor).Colour})

            _mapping.Add("HandDrawnCircleRed32", New FromTo With {.FromColor = Color.Red, .ToColor = New Features.Colors.ColorExtensions.ColorDef(My.MySettings.Default.DefaultHanddrawnCircleRedColor).Colour})
            _mapping.Add("HandDrawnCircleOrange32", New FromTo With {.FromColor = Color.Red, .ToColor = New Features.Colors.ColorExtensions.ColorDef(My.MySettings.Default.DefaultHanddrawnCircleAmberColor).Colour})
            _mapping.Add("HandDrawnCircleYellow32", New FromTo With {.FromColor = Color.Red, .ToColor = New Features.Colors.ColorExtensions.ColorDef(My.MySettings.Default.DefaultHanddrawnCircleYellowColor).Colour})
            _mapping.Add("HandDrawnCircleGreen32", New FromTo With {.FromColor = Color.Red, .ToColor = New Features.Colors.ColorExtensions.ColorDef(My.MySettings.Default.DefaultHanddrawnCircleGreenColor).Colour})
        End If
    End Sub

    ''' <summary>
    ''' Recolours only when a mapping exists and its two colours differ; otherwise the input bitmap
    ''' itself is returned, so the caller cannot assume it received a new image it alone owns.
    ''' </summary>
    Protected Friend Shared Function RecolorImage(inBMP As Bitmap, command As String) As Bitmap
        Dim cols As ColorMapper.FromTo = Map(command)
        ' Nothing here becomes the default FromTo, and the structure comparison matches it field
        ' by field, which is how an unknown command is detected.
        If Not cols.Equals(Nothing) AndAlso Not cols.FromColor.Equals(cols.ToColor) Then
            Return RecolorImage(inBMP, cols.FromColor, cols.ToColor)
        Else
            Return inBMP
        End If
    End Function

    ''' <summary>
    ''' Shifts every pixel, not only those equal to baseColor, by the per-channel difference between
    ''' the two colours; alpha is left as is, so transparent areas stay transparent and only pixels
    ''' at baseColor land exactly on newColor.
    ''' </summary>
    Protected Friend Shared Function RecolorImage(inBMP As Bitmap, baseColor As Color, newColor As Color) As Bitmap
        If baseColor.Equals(newColor) Then
            Return inBMP
        End If

        Dim newImage As New Bitmap(inBMP.Width, inBMP.Height)

        ' The identity rows pass each channel through and the fifth row adds a constant, with
        ' results clamped to 0..1. White as base and 31,73,125 as target gives offsets of about
        ' -0.878, -0.714 and -0.510, so white becomes 31,73,125 and black stays black.
        Dim colorMatrix As New ColorMatrix(New Single()() {
                New Single() {1.0F, 0.0F, 0.0F, 0.0F, 0.0F},
                New Single() {0.0F, 1.0F, 0.0F, 0.0F, 0.0F},
                New Single() {0.0F, 0.0F, 1.0F, 0.0F, 0.0F},
                New Single() {0.0F, 0.0F, 0.0F, 1.0F, 0.0F},
                New Single() {CalcColorSwap(baseColor.R, newColor.R), CalcColorSwap(baseColor.G, newColor.G), CalcColorSwap(baseColor.B, newColor.B), 0.0F, 1.0F}
        })

        Dim attributes As New ImageAttributes()
        attributes.SetColorMatrix(colorMatrix)

        Using gfx As Graphics = Graphics.FromImage(newImage)
            gfx.CompositingQuality = CompositingQuality.HighQuality
            gfx.SmoothingMode = SmoothingMode.HighQuality
            gfx.InterpolationMode = InterpolationMode.HighQualityBicubic

            ' Source and destination rectangles have the same size, so the image is drawn one to
            ' one and only the colour matrix changes it.
            gfx.DrawImage(inBMP, New Rectangle(0, 0, inBMP.Width, inBMP.Height), 0, 0, inBMP.Width, inBMP.Height, GraphicsUnit.Pixel, attributes)
        End Using
        ' Disposed only after DrawImage, which reads the matrix from these attributes.
        attributes.Dispose()
        Return newImage
    End Function

    'Helper methods'

    Private Shared Function CalcColorSwap(_base As Byte, _new As Byte) As Single
        ' Both bytes are widened to Integer first because a Byte subtraction with a negative
        ' result would overflow; dividing by 255 gives an offset between -1 and 1, e.g. 57 to 0
        ' gives about -0.224.
        Return (CInt(_new) - CInt(_base)) / 255.0F
    End Function

End Class

#End Region
