' Stand-in for PowerPoint's colours and formats behind NetOffice 1.7.3 PowerPointApi.ColorFormat/FillFormat and
' OfficeApi.ColorFormat/FillFormat/GradientStops/ThemeColorScheme/ThemeFontScheme: a colour is an RGB value (Office BGR order,
' R + G*256 + B*65536) or a theme colour taken from the presentation's theme (the default Office palette),
' lightened or darkened by Brightness. A fill is solid, patterned (fore colour on back colour) or a gradient (stops of
' colour, position and transparency in a style's direction or at an angle).

Imports NetOffice.OfficeApi.Enums

Namespace NetOffice.PowerPointApi

    ''' <summary>One colour setting.</summary>
    Friend Class ColorData
        Public RGB As Integer
        Public ThemeColor As Integer
        Public SchemeColor As Integer
        Public Brightness As Single
        Public TintAndShade As Single

        Public Function Clone() As ColorData
            Return DirectCast(MemberwiseClone(), ColorData)
        End Function

        Public Function SameAs(o As ColorData) As Boolean
            Return RGB = o.RGB AndAlso ThemeColor = o.ThemeColor AndAlso Brightness = o.Brightness AndAlso TintAndShade = o.TintAndShade
        End Function
    End Class

    ''' <summary>Colour arithmetic shared by PowerPoint's and Office's ColorFormat.</summary>
    Friend Module ColorLogic
        ''' <summary>The default Office theme: Dark1, Light1, Dark2, Light2, Accent1-6, Hyperlink, Followed hyperlink (RRGGBB).</summary>
        Public ReadOnly DefaultPalette As String() = {"000000", "FFFFFF", "44546A", "E7E6E6", "4472C4", "ED7D31", "A5A5A5", "FFC000", "5B9BD5", "70AD47", "0563C1", "954F72"}

        Public Function HexToRgb(hex As String) As Integer
            Dim v = Convert.ToInt32(hex, 16)
            Return ((v >> 16) And 255) + ((v >> 8) And 255) * 256 + (v And 255) * 65536
        End Function

        Public Function RgbToHex(rgb As Integer) As String
            Return String.Format("{0:X2}{1:X2}{2:X2}", rgb And 255, (rgb >> 8) And 255, (rgb >> 16) And 255)
        End Function

        ''' <summary>MsoThemeColorIndex (Text1, Background1, ... too) to the scheme index 1-12.</summary>
        Public Function SchemeIndex(themeColor As Integer) As Integer
            Select Case themeColor
                Case 13 : Return 1
                Case 14 : Return 2
                Case 15 : Return 3
                Case 16 : Return 4
                Case Else : Return themeColor
            End Select
        End Function

        Public Function ThemeRgb(context As NetOffice.COMObject, themeColor As Integer) As Integer
            Dim idx = SchemeIndex(themeColor)
            If idx < 1 OrElse idx > 12 Then Return 0
            Dim pres = If(context Is Nothing, Nothing, context.FindParent(Of _Presentation)())
            If pres IsNot Nothing Then Return pres.SlideMaster.Theme.ThemeColorScheme.Colors(CType(idx, MsoThemeColorSchemeIndex)).RGB
            Return HexToRgb(DefaultPalette(idx - 1))
        End Function

        Public Function ApplyBrightness(rgb As Integer, b As Single) As Integer
            If b = 0 Then Return rgb
            Dim parts = {rgb And 255, (rgb >> 8) And 255, (rgb >> 16) And 255}
            For i = 0 To 2
                parts(i) = CInt(If(b > 0, parts(i) + (255 - parts(i)) * b, parts(i) * (1 + b)))
                parts(i) = Math.Max(0, Math.Min(255, parts(i)))
            Next
            Return parts(0) + parts(1) * 256 + parts(2) * 65536
        End Function

        Public Function EffectiveRgb(context As NetOffice.COMObject, d As ColorData) As Integer
            Dim baseRgb = If(d.ThemeColor <> 0, ThemeRgb(context, d.ThemeColor), d.RGB)
            Return ApplyBrightness(baseRgb, If(d.Brightness <> 0, d.Brightness, d.TintAndShade))
        End Function

        ''' <summary>PpColorSchemeIndex (ppBackground, ppForeground, ppShadow, ppTitle, ppFill, ppAccent1-3) to the theme colour.</summary>
        Public Function SchemeToTheme(scheme As Integer) As Integer
            Dim map = {0, 2, 1, 3, 1, 5, 6, 11, 12}
            Return If(scheme >= 1 AndAlso scheme <= 8, map(scheme), 0)
        End Function
    End Module

    ''' <summary>A colour of a fill, line, shadow or text (Targets: the settings it reads and writes).</summary>
    Partial Public Class ColorFormat
        Inherits NetOffice.COMObject

        Friend Targets As Func(Of List(Of ColorData))
        Private ReadOnly _own As New ColorData

        Friend Function All() As List(Of ColorData)
            If Targets IsNot Nothing Then Return Targets()
            Return New List(Of ColorData) From {_own}
        End Function

        Friend Sub CopyFrom(other As ColorFormat)
            Dim src = other.All()(0)
            For Each d In All()
                d.RGB = src.RGB : d.ThemeColor = src.ThemeColor : d.SchemeColor = src.SchemeColor
                d.Brightness = src.Brightness : d.TintAndShade = src.TintAndShade
            Next
        End Sub

        Public Property RGB As Integer
            Get
                Return EffectiveRgb(Me, All()(0))
            End Get
            Set(value As Integer)
                For Each d In All()
                    d.RGB = value : d.ThemeColor = 0 : d.SchemeColor = 0 : d.Brightness = 0 : d.TintAndShade = 0
                Next
            End Set
        End Property

        Public Property ObjectThemeColor As MsoThemeColorIndex
            Get
                Return CType(All()(0).ThemeColor, MsoThemeColorIndex)
            End Get
            Set(value As MsoThemeColorIndex)
                For Each d In All()
                    d.ThemeColor = value : d.SchemeColor = 0 : d.Brightness = 0 : d.TintAndShade = 0
                    d.RGB = ThemeRgb(Me, value)
                Next
            End Set
        End Property

        Public Property SchemeColor As NetOffice.PowerPointApi.Enums.PpColorSchemeIndex
            Get
                Return CType(All()(0).SchemeColor, NetOffice.PowerPointApi.Enums.PpColorSchemeIndex)
            End Get
            Set(value As NetOffice.PowerPointApi.Enums.PpColorSchemeIndex)
                ObjectThemeColor = CType(SchemeToTheme(value), MsoThemeColorIndex)
                For Each d In All()
                    d.SchemeColor = value
                Next
            End Set
        End Property

        Public Property Type As MsoColorType
            Get
                Return CType(If(All()(0).ThemeColor <> 0, 2, 1), MsoColorType)
            End Get
            Set(value As MsoColorType)
            End Set
        End Property

        Public Property Brightness As Single
            Get
                Return All()(0).Brightness
            End Get
            Set(value As Single)
                For Each d In All()
                    d.Brightness = value
                Next
            End Set
        End Property

        Public Property TintAndShade As Single
            Get
                Return All()(0).TintAndShade
            End Get
            Set(value As Single)
                For Each d In All()
                    d.TintAndShade = value
                Next
            End Set
        End Property

        Public Property Parent As Object
            Get
                Return ParentObject
            End Get
            Set(value As Object)
                ParentObject = value
            End Set
        End Property
    End Class

    Partial Public Class FillFormat
        ''' <summary>A plain fill in the fore colour.</summary>
        Public Sub Solid()
            Visible = MsoTriState.msoTrue
            Type = MsoFillType.msoFillSolid
        End Sub

        ''' <summary>The fill shows the slide background.</summary>
        Public Sub Background()
            Type = MsoFillType.msoFillBackground
        End Sub

        Public Sub UserPicture(pictureFile As String)
            Visible = MsoTriState.msoTrue
            Type = MsoFillType.msoFillPicture
            PictureFile = pictureFile
        End Sub

        Public Property PictureFile As String

        ''' <summary>A pattern in the fore colour on the back colour.</summary>
        Public Sub Patterned(pattern As MsoPatternType)
            Visible = MsoTriState.msoTrue
            Type = MsoFillType.msoFillPatterned
            Me.Pattern = pattern
        End Sub

        ''' <summary>A texture by kind, held in memory only (the texture pictures aren't had here; the file keeps the fore colour).</summary>
        Public Sub PresetTextured(presetTexture As MsoPresetTexture)
            Visible = MsoTriState.msoTrue
            Type = MsoFillType.msoFillTextured
            Me.PresetTexture = presetTexture
        End Sub

        ''' <summary>Linear angles (degrees) of the gradient styles horizontal, vertical, diagonal up and diagonal down.</summary>
        Friend Shared ReadOnly StyleAngles As Integer() = {90, 0, 45, 135}

        ''' <summary>A gradient of the fore colour and its shade: darker towards black below degree 0.5, lighter towards white above.</summary>
        Public Sub OneColorGradient(style As MsoGradientStyle, [variant] As Integer, degree As Single)
            Dim shade As New ColorFormat
            shade.RGB = ApplyBrightness(ForeColor.RGB, degree * 2 - 1)
            Gradient(style, [variant], MsoGradientColorType.msoGradientOneColor, ForeColor, shade)
            GradientDegree = degree
        End Sub

        ''' <summary>A gradient of the fore and the back colour.</summary>
        Public Sub TwoColorGradient(style As MsoGradientStyle, [variant] As Integer)
            Gradient(style, [variant], MsoGradientColorType.msoGradientTwoColors, ForeColor, BackColor)
        End Sub

        ''' <summary>A preset gradient by kind; its own colours aren't had here, so the fore and back colours stand in for them.</summary>
        Public Sub PresetGradient(style As MsoGradientStyle, [variant] As Integer, presetGradientType As MsoPresetGradientType)
            Gradient(style, [variant], MsoGradientColorType.msoGradientPresetColors, ForeColor, BackColor)
            Me.PresetGradientType = presetGradientType
        End Sub

        ''' <summary>New stops of two colours in the style's direction: variants 2 and 4 begin with the second colour, 3 and 4 mirror
        ''' the two about the middle.</summary>
        Private Sub Gradient(style As MsoGradientStyle, [variant] As Integer, colorType As MsoGradientColorType, first As ColorFormat, second As ColorFormat)
            Visible = MsoTriState.msoTrue
            Type = MsoFillType.msoFillGradient
            GradientStyle = style : GradientVariant = [variant] : GradientColorType = colorType
            If style >= 1 AndAlso style <= 4 Then GradientAngle = StyleAngles(style - 1)
            Dim order = If([variant] Mod 2 = 0, {second, first}, {first, second})
            If [variant] >= 3 Then order = {order(0), order(1), order(0)}
            GradientStops.Items.Clear()
            For i = 0 To order.Length - 1
                GradientStops.Append(CSng(i / (order.Length - 1)), 0).Color.Inner.CopyFrom(order(i))
            Next
        End Sub

        Friend Sub CopyFrom(o As FillFormat)
            Visible = o.Visible : Type = o.Type : Transparency = o.Transparency : PictureFile = o.PictureFile
            ForeColor.CopyFrom(o.ForeColor) : BackColor.CopyFrom(o.BackColor)
            Pattern = o.Pattern : PresetTexture = o.PresetTexture : PresetGradientType = o.PresetGradientType
            GradientStyle = o.GradientStyle : GradientVariant = o.GradientVariant : GradientColorType = o.GradientColorType
            GradientDegree = o.GradientDegree : GradientAngle = o.GradientAngle
            GradientStops.Items.Clear()
            For Each g In o.GradientStops.Items
                GradientStops.Append(g.Position, g.Transparency).Color.Inner.CopyFrom(g.Color.Inner)
            Next
        End Sub
    End Class

    Partial Public Class LineFormat
        ''' <summary>A line is drawn solid, without arrowheads (medium sized when one is chosen), until set otherwise.</summary>
        Public Sub New()
            DashStyle = MsoLineDashStyle.msoLineSolid
            BeginArrowheadStyle = MsoArrowheadStyle.msoArrowheadNone : EndArrowheadStyle = MsoArrowheadStyle.msoArrowheadNone
            BeginArrowheadLength = MsoArrowheadLength.msoArrowheadLengthMedium : EndArrowheadLength = MsoArrowheadLength.msoArrowheadLengthMedium
            BeginArrowheadWidth = MsoArrowheadWidth.msoArrowheadWidthMedium : EndArrowheadWidth = MsoArrowheadWidth.msoArrowheadWidthMedium
        End Sub

        Friend Sub CopyFrom(o As LineFormat)
            Visible = o.Visible : Weight = o.Weight : DashStyle = o.DashStyle : Style = o.Style : Transparency = o.Transparency
            BeginArrowheadStyle = o.BeginArrowheadStyle : EndArrowheadStyle = o.EndArrowheadStyle
            BeginArrowheadLength = o.BeginArrowheadLength : EndArrowheadLength = o.EndArrowheadLength
            BeginArrowheadWidth = o.BeginArrowheadWidth : EndArrowheadWidth = o.EndArrowheadWidth
            ForeColor.CopyFrom(o.ForeColor) : BackColor.CopyFrom(o.BackColor)
        End Sub
    End Class

End Namespace

Namespace NetOffice.OfficeApi

    ''' <summary>Office's colour object: the same colour settings as PowerPoint's ColorFormat.</summary>
    Partial Public Class ColorFormat
        Inherits NetOffice.COMObject

        Friend Inner As New NetOffice.PowerPointApi.ColorFormat

        Public Sub New()
            Inner.ParentObject = Me
        End Sub

        Public Property RGB As Integer
            Get
                Return Inner.RGB
            End Get
            Set(value As Integer)
                Inner.RGB = value
            End Set
        End Property

        Public Property ObjectThemeColor As MsoThemeColorIndex
            Get
                Return Inner.ObjectThemeColor
            End Get
            Set(value As MsoThemeColorIndex)
                Inner.ObjectThemeColor = value
            End Set
        End Property

        Public Property SchemeColor As Integer
            Get
                Return Inner.SchemeColor
            End Get
            Set(value As Integer)
                Inner.SchemeColor = CType(value, NetOffice.PowerPointApi.Enums.PpColorSchemeIndex)
            End Set
        End Property

        Public Property Type As MsoColorType
            Get
                Return Inner.Type
            End Get
            Set(value As MsoColorType)
            End Set
        End Property

        Public Property Brightness As Single
            Get
                Return Inner.Brightness
            End Get
            Set(value As Single)
                Inner.Brightness = value
            End Set
        End Property

        Public Property TintAndShade As Single
            Get
                Return Inner.TintAndShade
            End Get
            Set(value As Single)
                Inner.TintAndShade = value
            End Set
        End Property

        Public Property Parent As Object
            Get
                Return ParentObject
            End Get
            Set(value As Object)
                ParentObject = value
            End Set
        End Property
    End Class

    Partial Public Class FillFormat
        ''' <summary>For a font's fill: the text colour it stands for.</summary>
        Friend TextColor As NetOffice.PowerPointApi.ColorFormat
        Private _fore As ColorFormat

        Public ReadOnly Property ForeColor As ColorFormat
            Get
                If _fore Is Nothing Then
                    _fore = NewChild(Of ColorFormat)()
                    If TextColor IsNot Nothing Then _fore.Inner = TextColor
                End If
                Return _fore
            End Get
        End Property

        Public Property Visible As MsoTriState = MsoTriState.msoTrue
        Public Property Transparency As Single

        Public Sub Solid()
            Visible = MsoTriState.msoTrue
        End Sub
    End Class

    ''' <summary>A fill's gradient stops, in the order they were laid down.</summary>
    Partial Public Class GradientStops
        Friend Function Append(position As Single, transparency As Single) As GradientStop
            Dim g = NewChild(Of GradientStop)()
            g.Position = position
            g.Transparency = transparency
            Items.Add(g)
            Return g
        End Function

        ''' <summary>A stop of the RGB colour after the others (as with no index given).</summary>
        Public Sub Insert(rGB As Integer, position As Single, transparency As Object)
            Append(position, CSng(If(transparency, 0F))).Color.RGB = rGB
        End Sub
    End Class

    ''' <summary>The theme's twelve colours, from the default Office palette until changed.</summary>
    Partial Public Class ThemeColorScheme
        Private ReadOnly _colors As New Dictionary(Of Integer, ThemeColor)

        Public Function Colors(index As MsoThemeColorSchemeIndex) As ThemeColor
            Dim c As ThemeColor = Nothing
            If Not _colors.TryGetValue(index, c) Then
                c = NewChild(Of ThemeColor)()
                c.ThemeColorSchemeIndex = index
                If index >= 1 AndAlso index <= 12 Then c.RGB = NetOffice.PowerPointApi.ColorLogic.HexToRgb(NetOffice.PowerPointApi.ColorLogic.DefaultPalette(index - 1))
                _colors(index) = c
            End If
            Return c
        End Function
    End Class

    ''' <summary>The theme's heading (major) and body (minor) fonts: Calibri Light and Calibri until changed.</summary>
    Partial Public Class ThemeFontScheme
        Private _major As ThemeFonts
        Private _minor As ThemeFonts

        Public ReadOnly Property MajorFont As ThemeFonts
            Get
                If _major Is Nothing Then
                    _major = NewChild(Of ThemeFonts)()
                    _major(MsoFontLanguageIndex.msoThemeLatin).Name = "Calibri Light"
                End If
                Return _major
            End Get
        End Property

        Public ReadOnly Property MinorFont As ThemeFonts
            Get
                If _minor Is Nothing Then
                    _minor = NewChild(Of ThemeFonts)()
                    _minor(MsoFontLanguageIndex.msoThemeLatin).Name = "Calibri"
                End If
                Return _minor
            End Get
        End Property
    End Class

End Namespace
