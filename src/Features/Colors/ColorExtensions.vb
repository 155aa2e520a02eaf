' Pairs an Office theme colour scheme and one of its colour slots with a shade correction level,
' and works out the colour lazily. Each read of Colour looks up the slot's Win32 colour in the
' scheme, converts it, and passes it with the level to CorrectColourShade.
Imports NetOffice.OfficeApi.Enums
Imports System.Windows.Forms

Namespace Features.Colors
    Partial Module ColorExtensions
        Class ColorDef

            Public theme As NetOffice.OfficeApi.ThemeColorScheme
            Public ThemeIndex As MsoThemeColorIndex

            Public Property CorrectionLevel As Integer
            Public Property isPureRGB_NotUsed() As Boolean
            ''' <summary>
            ''' True whenever a non-zero correction level is set, whether it is positive or
            ''' negative.
            ''' </summary>
            Public ReadOnly Property HasCorrects As Boolean
                Get
                    Return Me.CorrectionLevel <> 0
                End Get
            End Property
            ''' <summary>
            ''' Recomputed on every read, so it follows later changes to theme, ThemeIndex or
            ''' CorrectionLevel.
            ''' </summary>
            Public ReadOnly Property Colour As System.Drawing.Color
                Get
                    Return ColourCorrected
                End Get
            End Property


            Public Sub New(theme As NetOffice.OfficeApi.ThemeColorScheme, themeInd As MsoThemeColorIndex, correctionLevel As Integer)
                Me.theme = theme
                Me.ThemeIndex = themeInd
                Me.CorrectionLevel = correctionLevel

            End Sub

            Public ReadOnly Property ColourCorrected As System.Drawing.Color
                Get
                    'return the theme colour after prepping
                    Dim winCol As Integer? = theme?.Colors(ThemeIndex)
                    Dim drawingColor As System.Drawing.Color
                    ' A missing scheme makes winCol Nothing, and the property then yields the
                    ' default empty Color instead of throwing.
                    If winCol IsNot Nothing Then
                        drawingColor = System.Drawing.ColorTranslator.FromWin32(CType(winCol, Integer))
                    Else
                        Return Nothing
                    End If
                    Dim colPrepped = Features.Colors.ColorExtensions.CorrectColourShade(drawingColor, CorrectionLevel, 0.4)

                    Return colPrepped
                End Get
            End Property

        End Class
    End Module

End Namespace
