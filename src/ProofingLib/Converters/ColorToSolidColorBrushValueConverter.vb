' Turns several color representations into WPF SolidColorBrush objects for data binding: WPF Color
' values, GDI System.Drawing.Color values, ColorExtensions.ColorDef wrappers, existing brushes,
' and ThemeChange objects whose color is picked by the converter parameter. Option Compare Text
' makes every string comparison against the parameter ignore letter case, both the "BGR" test and
' the ThemeChange Select Case. Only the forward direction works, because ConvertBack throws.
Option Compare Text
Imports System.Windows.Data
Imports QuaveVan.Features.Colors
Imports System.Windows.Media

Namespace ProofingLib.Converters
    <System.Runtime.InteropServices.ComVisible(False)>
    Public Class ColorToSolidColorBrushValueConverter
        Implements IValueConverter

        ''' <summary>
        ''' Checks the input type in a fixed order and returns on the first match. Only a WPF Color
        ''' keeps its own alpha. GDI, ColorDef and ThemeChange inputs are rebuilt with alpha 255, so
        ''' any transparency in those sources is dropped.
        ''' </summary>
        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
            ' A null source yields Nothing and so never reaches the unsupported-type exception at
            ' the end.
            If value Is Nothing Then
                Return Nothing
            End If
            If TypeOf value Is Color Then
                ' Handle WPF system colors.
                Return New SolidColorBrush(CType(value, Color))
            End If
            If TypeOf value Is System.Drawing.Color Then
                ' Handle GDI System.Drawing colors.
                Dim systemColor As System.Drawing.Color = CType(value, System.Drawing.Color)

                ' WPF Color struct and System.Drawing.Color have same ARGB component (byte) order
                Dim color As Color = Color.FromArgb(255, systemColor.R, systemColor.G, systemColor.B)
                ' With parameter "BGR" the red and blue channels are swapped: a source of R=10,
                ' G=20, B=30 gives a brush with R=30, G=20, B=10. Any other parameter string keeps
                ' the channels in place.
                If parameter = "BGR" Then
                    color = Color.FromArgb(255, systemColor.B, systemColor.G, systemColor.R)
                End If
                Return New SolidColorBrush(color)
            End If
            ' An existing brush is handed back as the same instance, not a copy.
            If TypeOf value Is SolidColorBrush Then
                Return value
            End If

            ' A ColorDef goes through the same steps as a GDI color, reading its Colour property,
            ' including the "BGR" swap and the forced alpha of 255.
            If TypeOf value Is ColorExtensions.ColorDef Then
                Dim systemColor As System.Drawing.Color = CType(value, ColorExtensions.ColorDef).Colour
                Dim color As Color = Color.FromArgb(255, systemColor.R, systemColor.G, systemColor.B)
                If parameter = "BGR" Then
                    color = Color.FromArgb(255, systemColor.B, systemColor.G, systemColor.R)
                End If
                Return New SolidColorBrush(color)
            End If

            ' The parameter names which ThemeChange color to use, so one theme object can feed
            ' many bindings that differ only in their ConverterParameter.
            If TypeOf value Is ThemeChange Then
                Dim t As ThemeChange = CType(value, ThemeChange)
                ' Bisque is the fallback: a parameter that matches no case ends in Case Else and
                ' yields a Bisque brush rather than an error.
                Dim c As System.Drawing.Color = System.Drawing.Color.Bisque
                Select Case parameter
                    Case "BackgroundColor"
                        c = t.BackgroundColor

                    Case "BackgroundColorMenuHover"
                        c = t.BackgroundColorMenuHover
                    Case "BackgroundColorMenuNoHover"
                        c = t.BackgroundColorMenuNoHover
                    Case "BackgroundColorTabHover"
                        c = t.BackgroundColorTabHover
                    Case "BackgroundColorRibbon"
                        c = t.BackgroundColorRibbon
                    Case "BackgroundColorTextEntry"
                        c = t.BackgroundColorTextEntry
                    Case "BackgroundColorTextEntryListView"
                        c = t.BackgroundColorTextEntryListView
                    Case "BackgroundColorSidePanes"
                        c = t.BackgroundColorSidePanes
                    Case "RibbonButtonColorHover"
                        c = t.RibbonButtonColorHover
                    Case "BackgroundHighlighter"
                        c = t.BackgroundHighlighter

                    Case "ButtonBackground"
                        c = t.ButtonBackground
                    Case "ButtonBackgroundHover"
                        c = t.ButtonBackgroundHover
                    Case "ButtonBackgroundClick"
                        c = t.ButtonBackgroundClick
                    Case "ButtonBackgroundClickWindows"
                        c = t.ButtonBackgroundClickWindows
                    Case "ButtonBorder"
                        c = t.ButtonBorder

                    Case "Scrollbar"
                        c = t.Scrollbar
                    Case "ScrollbarHover"
                        c = t.ScrollbarHover

                    Case "ForegroundColor"
                        c = t.ForegroundColor
                    Case "ForegroundColorDisabled"
                        c = t.ForegroundColorDisabled
                    Case "ForegroundColorHeading"
                        c = t.ForegroundColorHeading
                    Case "ForegroundColorHyperlink"
                        c = t.ForegroundColorHyperlink
                    Case "ForegroundColorRibbon"
                        c = t.ForegroundColorRibbon
                    Case "ForegroundColorPickerButton"
                        c = t.ForegroundColorPickerButton
                    Case "ForegroundColorMenu"
                        c = t.ForegroundColorMenu

                    Case "ImageBorderContrast"
                        c = t.ImageBorderContrast

                    Case "ButtonForeground"
                        ' ButtonForeground inverts under the Simple and Colorful themes and takes
                        ' the theme's background color; every other theme uses its foreground
                        ' color.
                        If t.CurrentTheme = ThemeChange.OfficeThemeColors.Simple Or t.CurrentTheme = ThemeChange.OfficeThemeColors.Colorful Then
                            c = t.BackgroundColor
                        Else
                            c = t.ForegroundColor
                        End If

                    ' Primary is not read from the ThemeChange properties: the Black theme gets
                    ' CommonBL.ColorPPPBlueDarkMode, and any other theme gets
                    ' CommonBL.ColorPPPBlue.
                    Case "Primary"
                        Select Case t.CurrentTheme
                            Case ThemeChange.OfficeThemeColors.Black
                                c = CommonBL.ColorPPPBlueDarkMode
                            Case Else
                                c = CommonBL.ColorPPPBlue
                        End Select

                    ' These four cases and White are fixed GDI named colors and ignore the current
                    ' theme.
                    Case "BackgroundColorR"
                        c = System.Drawing.Color.Red
                    Case "BackgroundColorO"
                        c = System.Drawing.Color.Orange
                    Case "BackgroundColorG"
                        c = System.Drawing.Color.Green
                    Case "BackgroundColorP"
                        c = System.Drawing.Color.Purple

                    Case "White"
                        c = System.Drawing.Color.White

                    Case Else
                        c = System.Drawing.Color.Bisque
                End Select
                Return New SolidColorBrush(Color.FromArgb(255, c.R, c.G, c.B))
            End If

            ' Unsupported type.
            Dim type As Type = value.GetType()
            ' Any other type is rejected with its type name in the message, so a wrongly bound
            ' source surfaces as an exception rather than a silent default.
            Throw New InvalidOperationException("Unsupported type [" & type.Name & "]")
        End Function

        ''' <summary>
        ''' Brushes cannot be turned back into colors here, so this converter suits only one-way
        ''' bindings.
        ''' </summary>
        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
