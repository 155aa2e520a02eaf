' Models a colour that is either an Office theme slot with a tint step or a fixed colour value,
' and applies it to PowerPoint ColorFormat objects through extension methods. Every ColorDef
' constructor ends in SetAttributes or SetThemeAttributes, which turn theme slots into concrete
' RGB and Color values through ColorHelper and mark the object set. The ColorDef overload of
' SetColor writes the theme index and brightness when a scheme index is present, and otherwise
' writes the RGB from GetColor. The plain output of ToText has the same shapes the string
' constructor parses, such as "Accent2,3" or "255,10,20,30". Option Compare Text makes string
' comparisons in this file case-insensitive, including the colour-name Select Case.
Option Compare Text
Imports System.Security.Cryptography
Imports Microsoft.Office.Interop
Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Windows
Imports System.Runtime.InteropServices
Imports Path = System.IO.Path
Imports Application = NetOffice.PowerPointApi.Application
Imports NetOffice.PowerPointApi
Imports NetOffice.OfficeApi.Enums

Namespace Features

    Namespace Colors

        Namespace ColorExtensions

            <System.Runtime.InteropServices.ComVisible(False)>
            Public Module ColorFormatExtensions
                ''' <summary>
                ''' Writes the number straight to ColorFormat.RGB, so the caller must supply the
                ''' value in the order Office expects.
                ''' </summary>
                <Extension()>
                Public Sub SetColor(cf As ColorFormat, rgb As Long)
                    cf.RGB = rgb
                End Sub
                ''' <summary>
                ''' Links the format to a theme slot instead of a fixed colour, so the shape follows
                ''' the presentation theme.
                ''' </summary>
                <Extension()>
                Public Sub SetColor(cf As ColorFormat, csi As NetOffice.OfficeApi.Enums.MsoThemeColorSchemeIndex)
                    cf.ObjectThemeColor = csi
                End Sub
                ''' <summary>
                ''' A null ColorDef leaves the format untouched. A scheme index above zero takes the
                ''' theme path. Any other value, including one built from an MsoThemeColorIndex,
                ''' takes the RGB path.
                ''' </summary>
                <System.Runtime.CompilerServices.Extension>
                Public Sub SetColor(cf As ColorFormat, cd As ColorDef)
                    If cd IsNot Nothing Then
                        If cd.ThemeColorSchemeIndex > 0 Then
                            cf.ObjectThemeColor = cd.ThemeColorSchemeIndex
                            ' Maps tint steps 1 to 3 to lighter brightness values and 4 to 5 to
                            ' darker ones. Any other step, including 0, resets brightness to 0.
                            ' For example, "Accent1,4" sets Accent1 with brightness -0.25.
                            Select Case cd.Brightness
                                Case 1
                                    cf.Brightness = 0.8
                                Case 2
                                    cf.Brightness = 0.6
                                Case 3
                                    cf.Brightness = 0.4
                                Case 4
                                    cf.Brightness = -0.25
                                Case 5
                                    cf.Brightness = -0.5
                                Case Else
                                    cf.Brightness = 0
                            End Select
                        Else
                            ' For a colour built from a Color, GetColor converts the stored ARGB
                            ' integer to OLE order. Opaque red (FF0000 as ARGB) becomes 255, which
                            ' Office reads as red.
                            cf.RGB = cd.GetColor.RGB
                        End If
                    End If
                End Sub
            End Module


            ''' <summary>
            ''' Holds either a theme scheme slot with a tint step, or a plain colour kept both as a
            ''' number (_RGB) and as a Color (_Colour). _IsSet tells a real colour from an empty
            ''' one.
            ''' </summary>
            <System.Runtime.InteropServices.ComVisible(False)>
            Public Class ColorDef
                Private _IsSet As Boolean
                Private _RGB As Long
                Private _ThemeColorSchemeIndex As NetOffice.OfficeApi.Enums.MsoThemeColorSchemeIndex
                Private _ThemeColorIndex As NetOffice.OfficeApi.Enums.MsoThemeColorIndex
                Private _Colour As Color
                Private _Brightness As Integer

                Sub New()
                    _IsSet = False
                End Sub

                ''' <summary>
                ''' When the flag is False, rgbColor is read as an OLE colour number and stored
                ''' through the Color path. Otherwise the number itself becomes _RGB.
                ''' </summary>
                Sub New(rgbColor As Long, Optional RGB As Boolean = True)
                    If RGB Then
                        ' Nothing for a Color parameter is Color.Empty, so SetAttributes takes its
                        ' number branch. A rgbColor of 0 gives opaque black there.
                        SetAttributes(0, 0, rgbColor, Nothing)
                    Else
                        Dim color As Color = ColorTranslator.FromOle(rgbColor)
                        SetAttributes(0, 0, 0, color)
                    End If
                End Sub

                ''' <summary>
                ''' Uses the four-argument SetAttributes, so the tint is 0 and the colour comes from
                ''' ColorHelper's default theme, with no design involved.
                ''' </summary>
                Sub New(ci As NetOffice.OfficeApi.Enums.MsoThemeColorSchemeIndex)
                    SetAttributes(ci, 0, 0, Nothing)
                End Sub

                ''' <summary>
                ''' With a design, the colour values come from that design's slide master theme
                ''' instead of the default lookup. A single-argument call resolves to the simpler
                ''' overload above.
                ''' </summary>
                Sub New(ci As NetOffice.OfficeApi.Enums.MsoThemeColorSchemeIndex, Optional design As Design = Nothing, Optional tintIdx As Integer = 0)
                    SetAttributes(ci, tintIdx, design)
                End Sub

                ''' <summary>
                ''' Fills _ThemeColorIndex, not _ThemeColorSchemeIndex. SetColor, IsEqual and ToText
                ''' therefore treat the result as a plain RGB colour.
                ''' </summary>
                Sub New(tci As NetOffice.OfficeApi.Enums.MsoThemeColorIndex)
                    SetAttributes(tci, 0)
                End Sub

                ''' <summary>
                ''' Resolves the slot against the theme colour scheme passed in, not the default
                ''' theme.
                ''' </summary>
                Sub New(theme As NetOffice.OfficeApi.ThemeColorScheme, tci As NetOffice.OfficeApi.Enums.MsoThemeColorIndex, Optional tintIndex As Integer = 0)
                    SetThemeAttributes(theme, tci, tintIndex)
                End Sub

                Sub New(ci As NetOffice.OfficeApi.Enums.MsoThemeColorSchemeIndex, tintIndex As Integer)
                    SetAttributes(ci, tintIndex, 0, Nothing)
                End Sub

                ''' <summary>
                ''' A positive scheme index wins and rgbColor is ignored. With index 0 the number is
                ''' stored instead.
                ''' </summary>
                Sub New(rgbColor As Long, ci As NetOffice.OfficeApi.Enums.MsoThemeColorSchemeIndex)
                    SetAttributes(ci, 0, rgbColor, Nothing)
                End Sub

                ''' <summary>
                ''' Alpha comes first, so (0, 255, 0, 0) is a fully transparent red, and
                ''' IsTransparent reports it as transparent.
                ''' </summary>
                Sub New(A As Integer, R As Integer, G As Integer, B As Integer)
                    SetAttributes(0, 0, 0, Color.FromArgb(A, R, G, B))
                End Sub

                Sub New(color As Color)
                    SetAttributes(0, 0, 0, color)
                End Sub

                ''' <summary>
                ''' Accepts a raw number, a theme slot name with an optional tint ("Accent2,3"),
                ''' "Transparent", an HTML "#" colour, a known colour name, "R,G,B" or "A,R,G,B".
                ''' Any other input leaves IsEmpty True instead of throwing.
                ''' </summary>
                Sub New(textColor As String)
                    Try
                        ' Set first because some branches only clear it on failure. Every parse
                        ' that succeeds also goes through SetAttributes, which sets it again.
                        _IsSet = True
                        Dim sArgb() As String = textColor.Split(",")
                        Dim args() = sArgb.Select(Function(s) s.Trim).ToArray
                        ' A single numeric item is passed as the colour number. A value outside
                        ' the Integer range makes CInt throw, and the outer Catch marks the object
                        ' empty.
                        If args.Length = 1 AndAlso IsNumeric(textColor) Then
                            '"90999088"
                            SetAttributes(0, 0, CInt(textColor), Nothing)
                        ElseIf args.Length = 1 Or args.Length = 2 Then
                            'Transparent
                            Dim tintIdx As Integer = If(args.Length = 2, CInt(args(1)), 0)
                            ' Option Compare Text makes these names match in any case, so
                            ' "accent1" selects msoThemeAccent1.
                            Select Case args(0)
                                Case "Transparent"
                                    SetAttributes(0, 0, 0, Color.Transparent)
                                Case "Dark1"
                                    SetAttributes(MsoThemeColorSchemeIndex.msoThemeDark1, tintIdx, 0, Nothing)
                                Case "Light1"
                                    SetAttributes(MsoThemeColorSchemeIndex.msoThemeLight1, tintIdx, 0, Nothing)
                                Case "Dark2"
                                    SetAttributes(MsoThemeColorSchemeIndex.msoThemeDark2, tintIdx, 0, Nothing)
                                Case "Light2"
                                    SetAttributes(MsoThemeColorSchemeIndex.msoThemeLight2, tintIdx, 0, Nothing)
                                Case "Accent1"
                                    SetAttributes(MsoThemeColorSchemeIndex.msoThemeAccent1, tintIdx, 0, Nothing)
                                Case "Accent2"
                                    SetAttributes(MsoThemeColorSchemeIndex.msoThemeAccent2, tintIdx, 0, Nothing)
                                Case "Accent3"
                                    SetAttributes(MsoThemeColorSchemeIndex.msoThemeAccent3, tintIdx, 0, Nothing)
                                Case "Accent4"
                                    SetAttributes(MsoThemeColorSchemeIndex.msoThemeAccent4, tintIdx, 0, Nothing)
                                Case "Accent5"
                                    SetAttributes(MsoThemeColorSchemeIndex.msoThemeAccent5, tintIdx, 0, Nothing)
                                Case "Accent6"
                                    SetAttributes(MsoThemeColorSchemeIndex.msoThemeAccent6, tintIdx, 0, Nothing)
                                Case "Hyperlink"
                                    SetAttributes(MsoThemeColorSchemeIndex.msoThemeHyperlink, tintIdx, 0, Nothing)
                                Case "FollowedHyperlink"
                                    SetAttributes(MsoThemeColorSchemeIndex.msoThemeFollowedHyperlink, tintIdx, 0, Nothing)
                                Case Else
                                    Try
                                        ' An empty text reaches here as one empty item. Substring
                                        ' then throws, and the inner Catch marks the object unset.
                                        If args(0).Substring(0, 1) = "#" Then
                                            SetAttributes(0, 0, 0, ColorTranslator.FromHtml(args(0)))
                                        Else
                                            ' Color.FromName returns a colour with ARGB 0 that
                                            ' keeps the given name when the name is unknown. This
                                            ' test uses that to reject unknown names.
                                            Dim c As Color = Color.FromName(args(0))
                                            If c.ToArgb() = 0 AndAlso c.Name = args(0) Then
                                                _RGB = 0
                                                _IsSet = False
                                            Else
                                                SetAttributes(0, 0, 0, c)
                                            End If
                                        End If
                                    Catch ex As Exception
                                        ' Reached when FromHtml cannot parse the "#" value, and
                                        ' also for the empty-item case above.
                                        _RGB = 0
                                        _IsSet = False
                                    End Try
                            End Select
                        ElseIf args.Length = 3 AndAlso IsNumeric(args(0)) AndAlso IsNumeric(args(1)) AndAlso IsNumeric(args(2)) Then
                            ' The string items convert implicitly to Integer. A component outside
                            ' 0 to 255 makes FromArgb throw, and the outer Catch leaves the object
                            ' empty.
                            SetAttributes(0, 0, 0, Color.FromArgb(args(0), args(1), args(2)))
                        ElseIf args.Length = 4 AndAlso IsNumeric(args(0)) AndAlso IsNumeric(args(1)) AndAlso IsNumeric(args(2)) AndAlso IsNumeric(args(3)) Then
                            ' With four items the first is alpha, which matches the A,R,G,B text
                            ' that ToText writes.
                            SetAttributes(0, 0, 0, Color.FromArgb(args(0), args(1), args(2), args(3)))
                        Else
                            ' Any other count, or a non-numeric component, gives an empty colour.
                            _IsSet = False
                        End If
                    Catch ex As Exception
                        _IsSet = False
                    End Try
                End Sub

                Protected Friend ReadOnly Property IsSet As Boolean
                    Get
                        Return _IsSet
                    End Get
                End Property

                ''' <summary>
                ''' Holds whatever SetAttributes stored: the number passed in, a theme value from
                ''' ColorHelper, or Color.ToArgb with alpha in the top byte. How to read it depends
                ''' on how the object was built.
                ''' </summary>
                Protected Friend ReadOnly Property RGB As Long
                    Get
                        Return _RGB
                    End Get
                End Property

                ''' <summary>
                ''' Drops the top byte and swaps the low and high bytes of the remaining 24 bits.
                ''' For example, &amp;H123456 gives n2=&amp;H56, n3=&amp;H34, n4=&amp;H12, and the
                ''' result is &amp;H563412. The masks make the divisions exact.
                ''' </summary>
                Protected Friend ReadOnly Property BGR As Integer
                    Get
                        Dim n As Integer = RGB And &HFFFFFF
                        Dim n2 As Integer = n And &HFF
                        Dim n3 As Integer = (n And &HFF00) / &H100
                        Dim n4 As Integer = (n And &HFF0000) / &H10000
                        Return n4 + n3 * &H100 + n2 * &H10000
                    End Get
                End Property

                ''' <summary>
                ''' Built from _Colour, not _RGB, so alpha is not included. For opaque red the
                ''' default gives "255,0,0".
                ''' </summary>
                Protected Friend ReadOnly Property RGBString(Optional sep As String = ",") As String
                    Get
                        Return String.Format("{0}{1}{2}{3}{4}", _Colour.R, sep, _Colour.G, sep, _Colour.B)
                    End Get
                End Property

                ''' <summary>
                ''' Default property, so cd(";") returns "R;G;B" through RGBString.
                ''' </summary>
                Default Protected Friend ReadOnly Property Item(sep As String) As String
                    Get
                        Return RGBString(sep)
                    End Get
                End Property

                Protected Friend ReadOnly Property ARGBString As String
                    Get
                        Return String.Format("{0},{1},{2},{3}", _Colour.A, _Colour.R, _Colour.G, _Colour.B)
                    End Get
                End Property

                Protected Friend ReadOnly Property TextString As String
                    Get
                        Return ToText()
                    End Get
                End Property

                Protected Friend ReadOnly Property ThemeColorSchemeIndex As NetOffice.OfficeApi.Enums.MsoThemeColorSchemeIndex
                    Get
                        Return _ThemeColorSchemeIndex
                    End Get
                End Property

                Protected Friend ReadOnly Property ThemeColorIndex As NetOffice.OfficeApi.Enums.MsoThemeColorIndex
                    Get
                        Return _ThemeColorIndex
                    End Get
                End Property

                Protected Friend ReadOnly Property Colour As Color
                    Get
                        Return _Colour
                    End Get
                End Property

                Protected Friend ReadOnly Property Brightness As Integer
                    Get
                        Return _Brightness
                    End Get
                End Property

                ''' <summary>
                ''' Only a non-theme colour with SlideOutput True is rebuilt. A transparent one
                ''' becomes a Color.Transparent ColorDef, and any other becomes one holding the OLE
                ''' number. Theme colours, and calls with SlideOutput False, return this same
                ''' object.
                ''' </summary>
                Protected Friend Function GetColor(Optional SlideOutput As Boolean = True) As ColorDef
                    If SlideOutput AndAlso ThemeColorSchemeIndex = 0 Then
                        If IsTransparent() Then
                            Return New ColorDef(Color.Transparent)
                        Else
                            Return New ColorDef(ColorTranslator.ToOle(Color.FromArgb(RGB)))
                        End If
                    Else
                        Return Me
                    End If
                End Function

                ''' <summary>
                ''' Reads _RGB as an OLE colour number, whatever form it was stored in.
                ''' </summary>
                Protected Friend Shadows Function FromOle() As Color
                    Return ColorTranslator.FromOle(RGB)
                End Function

                Protected Friend Shadows Function GetOleColor(RGB As Object) As Color
                    Return ColorTranslator.FromOle(RGB)
                End Function

                ''' <summary>
                ''' The WPF colour is built from R, G and B only, so alpha is lost and the result is
                ''' always opaque.
                ''' </summary>
                Protected Friend Function WMColor() As System.Windows.Media.Color
                    Return System.Windows.Media.Color.FromRgb(_Colour.R, _Colour.G, _Colour.B)
                End Function

                Protected Friend Function IsEmpty() As Boolean
                    Return Not IsSet
                End Function

                ''' <summary>
                ''' Theme colours are equal when slot and tint match, even if they resolved to
                ''' different RGB values under different designs. Non-theme colours compare the raw
                ''' numbers and also require the other object to be set.
                ''' </summary>
                Public Function IsEqual(colorDef2 As ColorDef)
                    If colorDef2 Is Nothing Then Return False
                    If Me.ThemeColorSchemeIndex > 0 Then
                        Return Me.ThemeColorSchemeIndex = colorDef2.ThemeColorSchemeIndex AndAlso Me.Brightness = colorDef2.Brightness
                    Else
                        Return Me.RGB = colorDef2.RGB And colorDef2.IsSet
                    End If
                End Function

                ''' <summary>
                ''' An empty object counts as transparent. The Color comparison also checks
                ''' known-colour identity, so an ARGB value equal to Transparent but built from
                ''' components still reaches the alpha test. With that test on, any colour with
                ''' alpha 0 counts as transparent.
                ''' </summary>
                Protected Friend Function IsTransparent(Optional checkTransparencyAlpha As Boolean = True) As Boolean
                    If IsEmpty() Then
                        Return True
                    End If
                    If Colour <> Color.Transparent Then
                        If checkTransparencyAlpha Then
                            Return Colour.A = Color.Transparent.A
                        Else
                            Return False
                        End If
                    Else
                        Return True
                    End If
                End Function

                ''' <summary>
                ''' Priority is a positive scheme index first, then a non-zero number or an empty
                ''' Color, and then the Color. Every path marks the object set.
                ''' </summary>
                Private Sub SetAttributes(tcsi As NetOffice.OfficeApi.Enums.MsoThemeColorSchemeIndex, tintIdx As Integer, colorRGB As Long, color As Color)
                    If tcsi > 0 Then
                        _ThemeColorSchemeIndex = tcsi
                        _Brightness = tintIdx
                        _RGB = ColorHelper.GetThemeVariationRGBFromTheme(tcsi, tintIdx)
                        _Colour = ColorHelper.GetThemeColor(tcsi, tintIdx)
                    ElseIf Not colorRGB = 0 OrElse color.IsEmpty Then
                        _RGB = colorRGB
                        ' The number 0 is black, not a colour with alpha 0.
                        _Colour = If(colorRGB = 0, Color.FromArgb(255, 0, 0, 0), ColorHelper.RGBToColor(Me.RGB))
                        _ThemeColorSchemeIndex = 0
                        _Brightness = 0
                    Else
                        _Colour = color
                        ' _RGB then holds the ARGB integer, so opaque red is stored as &HFFFF0000
                        ' and not as an OLE number.
                        _RGB = color.ToArgb()
                        _ThemeColorSchemeIndex = 0
                        _Brightness = 0
                    End If
                    _IsSet = True
                End Sub

                Private Sub SetAttributes(tcsi As NetOffice.OfficeApi.Enums.MsoThemeColorSchemeIndex, Optional tintIdx As Integer = 0, Optional design As Design = Nothing)
                    ' A slot that is not positive leaves every value at its default but still
                    ' marks the object set. With a design, its own theme gives the colour.
                    If tcsi > 0 Then
                        _ThemeColorSchemeIndex = tcsi
                        _Brightness = tintIdx
                        ' Both values come from the same source, either the design's slide master
                        ' theme or the default lookup, so RGB and Colour agree.
                        _RGB = If(design Is Nothing, ColorHelper.GetThemeVariationRGBFromTheme(tcsi, tintIdx), ColorHelper.GetThemeVariationRGBFromTheme(design.SlideMaster.Theme.ThemeColorScheme, tcsi, tintIdx))
                        _Colour = If(design Is Nothing, ColorHelper.GetThemeColor(tcsi, tintIdx), ColorHelper.GetThemeColor(design.SlideMaster.Theme.ThemeColorScheme, tcsi, tintIdx))
                    End If
                    _IsSet = True
                End Sub

                ''' <summary>
                ''' Like the scheme index overload, this marks the object set, so an object built
                ''' from an MsoThemeColorIndex is not IsEmpty.
                ''' </summary>
                Private Sub SetAttributes(tci As NetOffice.OfficeApi.Enums.MsoThemeColorIndex, tintIdx As Integer)
                    If tci > 0 Then
                        ' Only _ThemeColorIndex is written, so ThemeColorSchemeIndex stays 0 for
                        ' objects built this way.
                        _ThemeColorIndex = tci
                        _Brightness = tintIdx
                        _RGB = ColorHelper.GetThemeVariationRGBFromTheme(tci, tintIdx)
                        _Colour = ColorHelper.GetThemeColor(tci, tintIdx)
                    End If
                    _IsSet = True
                End Sub

                ''' <summary>
                ''' Like the MsoThemeColorIndex overload, this marks the object set.
                ''' </summary>
                Private Sub SetThemeAttributes(theme As NetOffice.OfficeApi.ThemeColorScheme, tci As NetOffice.OfficeApi.Enums.MsoThemeColorIndex, tintIdx As Integer)
                    If tci > 0 Then
                        _ThemeColorIndex = tci
                        _Brightness = tintIdx
                        _RGB = ColorHelper.GetThemeVariationRGBFromTheme(theme, tci, tintIdx)
                        _Colour = ColorHelper.GetThemeColor(theme, tci, tintIdx)
                    End If
                    _IsSet = True
                End Sub


                ''' <summary>
                ''' Empty gives "" and transparent gives "Transparent" before any other formatting.
                ''' The pretty form is for display and adds the tint name and the nearest colour
                ''' name. The plain form uses the shapes the string constructor parses.
                ''' </summary>
                Public Function ToText(Optional pretty As Boolean = False, Optional multiline As Boolean = False, Optional checkTransparencyAlpha As Boolean = True) As String
                    If IsEmpty() Then
                        Return ""
                    ElseIf IsTransparent(checkTransparencyAlpha) Then
                        Return "Transparent"
                    End If
                    ' Built from _Colour, so it shows the resolved components even for theme
                    ' colours.
                    Dim colorStr As String = String.Format("RGB: {0},{1},{2}", Colour.R, Colour.G, Colour.B)
                    If (ThemeColorSchemeIndex > 0) Then
                        Dim dt1 As String = ""
                        Dim dt2 As String = ""
                        Select Case ThemeColorSchemeIndex
                            Case MsoThemeColorSchemeIndex.msoThemeDark1
                                dt2 = "Text 1"
                                dt1 = "Dark1"
                            Case MsoThemeColorSchemeIndex.msoThemeLight1
                                dt2 = "Background 1"
                                dt1 = "Light1"
                            Case MsoThemeColorSchemeIndex.msoThemeDark2
                                dt2 = "Text 2"
                                dt1 = "Dark2"
                            Case MsoThemeColorSchemeIndex.msoThemeLight2
                                dt2 = "Background 2"
                                dt1 = "Light2"
                            Case MsoThemeColorSchemeIndex.msoThemeAccent1
                                dt2 = "Accent 1"
                                dt1 = "Accent1"
                            Case MsoThemeColorSchemeIndex.msoThemeAccent2
                                dt2 = "Accent 2"
                                dt1 = "Accent2"
                            Case MsoThemeColorSchemeIndex.msoThemeAccent3
                                dt2 = "Accent 3"
                                dt1 = "Accent3"
                            Case MsoThemeColorSchemeIndex.msoThemeAccent4
                                dt2 = "Accent 4"
                                dt1 = "Accent4"
                            Case MsoThemeColorSchemeIndex.msoThemeAccent5
                                dt2 = "Accent 5"
                                dt1 = "Accent5"
                            Case MsoThemeColorSchemeIndex.msoThemeAccent6
                                dt2 = "Accent 6"
                                dt1 = "Accent6"
                            Case MsoThemeColorSchemeIndex.msoThemeHyperlink
                                dt2 = "Hyperlink"
                                dt1 = "Hyperlink"
                            Case MsoThemeColorSchemeIndex.msoThemeFollowedHyperlink
                                dt2 = "Followed Hyperlink"
                                dt1 = "FollowedHyperlink"
                        End Select

                        ' Only the pretty forms use this tint name. The plain form writes the raw
                        ' step number instead.
                        Dim brightnessName As String = ColorHelper.GetTintName(_Brightness)
                        ' A scheme index outside the listed slots leaves dt1 empty, and the method
                        ' returns "" even though the object is set.
                        If Not dt1 = "" Then
                            If pretty Then
                                Dim closestColorName As String = BL.ColorFinder.GetClosestColorName(Colour, True)
                                If multiline Then
                                    Return String.Format("{0}{1}{2}Color: {3}{4}{5}", dt2, brightnessName, vbCrLf, closestColorName, vbCrLf, colorStr)
                                Else
                                    Return String.Format("{0}{1}, Color: {2} ({3})", dt2, brightnessName, closestColorName, colorStr)
                                End If
                            Else
                                ' A tint of 0 or below is left out, so Accent1 with no tint gives
                                ' "Accent1", and with tint 2 gives "Accent1,2".
                                If _Brightness > 0 Then
                                    Return String.Format("{0},{1}", dt1, _Brightness)
                                Else
                                    Return String.Format("{0}", dt1)
                                End If
                            End If
                        Else
                            Return ""
                        End If
                    Else
                        If pretty Then
                            Return String.Format("{0} ({1})", BL.ColorFinder.GetClosestColorName(Colour, True), colorStr)
                        Else
                            ' Without the alpha check the alpha byte is dropped. With the check,
                            ' opaque red gives "255,255,0,0", which the string constructor reads
                            ' back as A,R,G,B.
                            If Not checkTransparencyAlpha Then
                                Return String.Format("{0},{1},{2}", Colour.R, Colour.G, Colour.B)
                            Else
                                Return String.Format("{0},{1},{2},{3}", Colour.A, Colour.R, Colour.G, Colour.B)
                            End If
                        End If

                    End If
                End Function

            End Class
        End Namespace
    End Namespace
End Namespace
