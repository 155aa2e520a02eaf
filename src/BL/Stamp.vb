' Stamp holds the look of a text label (colors, font, text, rotation, anchor, offset, border, fill
' transparency) and places it on PowerPoint slides through NetOffice as a tagged rectangle. Each
' color lives in a ColorARGB store exposed twice: as a Color for code and as a string for XML. The
' font travels as text through FontSerialize. Apply walks the selected slides and uses whether the
' first one already carries the stamp to decide between adding, removing or replacing it on each.
' Stamp shapes are matched by two tags, a tag value and a stamp number, which ApplyStampToSlide
' writes last; MarginOffset holds the distance from the anchored slide edge.
Option Compare Text
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Windows.Forms
Imports Newtonsoft.Json
Imports QuaveVan.GUI.PaletteItem
Imports NetOffice

Namespace BL
<Runtime.InteropServices.ComVisible(False)>
Public Class Stamp
    Implements ICloneable

    #Region "Properties"

    ''' <summary>
    ''' Single backing store read and written by both BackgroundColor (for code, hidden from XML)
    ''' and BackgroundColorXML (written as the BackgroundColor element).
    ''' </summary>
    Private _BackgroundColorARGB As New ColorARGB
    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property BackgroundColor As Color
        Get
            Return _BackgroundColorARGB.GetSDColor
        End Get
        Set(value As Color)
            _BackgroundColorARGB.SetColor(value)
        End Set
    End Property

    ''' <summary>
    ''' String form for XML serialization; setting it parses through ColorARGB.FromString into the
    ''' same store that BackgroundColor reads.
    ''' </summary>
    <System.Xml.Serialization.XmlElement("BackgroundColor")>
    <EditorBrowsable(EditorBrowsableState.Never), Browsable(False)>
    Public Property BackgroundColorXML As String
        Get
            Return _BackgroundColorARGB.ToString()
        End Get
        Set(value As String)
            _BackgroundColorARGB.FromString(value)
        End Set
    End Property

    ''' <summary>
    ''' Same Color/XML-string pairing as the background color, applied to the text.
    ''' </summary>
    Private _TextColorARGB As New ColorARGB
    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property TextColor As Color
        Get
            Return _TextColorARGB.GetSDColor
        End Get
        Set(value As Color)
            _TextColorARGB.SetColor(value)
        End Set
    End Property

    <System.Xml.Serialization.XmlElement("TextColor")>
    <EditorBrowsable(EditorBrowsableState.Never), Browsable(False)>
    Public Property TextColorXML As String
        Get
            Return _TextColorARGB.ToString()
        End Get
        Set(value As String)
            _TextColorARGB.FromString(value)
        End Set
    End Property

    Private _Font As Font

    ''' <summary>
    ''' Font is kept out of XML, data contract and JSON output; FontSerialize carries it instead as
    ''' a family:size:style string.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>
    <IgnoreDataMember, JsonIgnore>
    Public Property Font As Font
        Get
            Return _Font
        End Get
        Set(value As Font)
            _Font = value
        End Set
    End Property

    Private _Text As String
    Public Property Text As String
        Get
            Return _Text
        End Get
        Set(value As String)
            _Text = value
        End Set
    End Property

    Private _DegreesRotation As Integer
    Public Property DegreesRotation As Integer
        Get
            Return _DegreesRotation
        End Get
        Set(value As Integer)
            _DegreesRotation = value
        End Set
    End Property

    Private _Anchor As AnchorStyles
    Public Property Anchor As AnchorStyles
        Get
            Return _Anchor
        End Get
        Set(value As AnchorStyles)
            _Anchor = value
        End Set
    End Property

    ''' <summary>
    ''' XML stores the offset through OffsetX and OffsetY, while JSON stores Offset itself and skips
    ''' those two.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property Offset As New MarginOffset

    <JsonIgnore>
    <EditorBrowsable(EditorBrowsableState.Never), Browsable(False)>
    Public Property OffsetX As Integer
        Get
            ' The getter reports 0 when Offset is Nothing, but the setter writes straight into
            ' Offset, so Offset must exist before OffsetX or OffsetY is set. The auto-property
            ' starts with a new MarginOffset.
            If Offset IsNot Nothing Then
                Return Offset.X
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            Offset.X = value
        End Set
    End Property

    <JsonIgnore>
    <EditorBrowsable(EditorBrowsableState.Never), Browsable(False)>
    Public Property OffsetY As Integer
        Get
            If Offset IsNot Nothing Then
                Return Offset.Y
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            Offset.Y = value
        End Set
    End Property

    ''' <summary>
    ''' Border color uses the same Color/XML-string pairing as the other colors.
    ''' </summary>
    Private _BorderColorARGB As New ColorARGB
    <System.Xml.Serialization.XmlIgnore>
    Public Property BorderColor As Color
        Get
            Return _BorderColorARGB.GetSDColor
        End Get
        Set(value As Color)
            _BorderColorARGB.SetColor(value)
        End Set
    End Property

    <System.Xml.Serialization.XmlElement("BorderColor")>
    <EditorBrowsable(EditorBrowsableState.Never), Browsable(False)>
    Public Property BorderColorXML As String
        Get
            Return _BorderColorARGB.ToString()
        End Get
        Set(value As String)
            _BorderColorARGB.FromString(value)
        End Set
    End Property

    ''' <summary>
    ''' Dash style is used only when Border is msoTrue; see ToBorderDashString and
    ''' ApplyStampToSlide.
    ''' </summary>
    Private _BorderStyle As NetOffice.OfficeApi.Enums.MsoLineDashStyle
    Public Property BorderStyle As NetOffice.OfficeApi.Enums.MsoLineDashStyle
        Get
            Return _BorderStyle
        End Get
        Set(value As NetOffice.OfficeApi.Enums.MsoLineDashStyle)
            _BorderStyle = value
        End Set
    End Property

    ''' <summary>
    ''' msoTrue draws a 0.75pt line; any other value gets zero line weight, and the value itself is
    ''' assigned to Line.Visible.
    ''' </summary>
    Private _Border As NetOffice.OfficeApi.Enums.MsoTriState
    Public Property Border As NetOffice.OfficeApi.Enums.MsoTriState
        Get
            Return _Border
        End Get
        Set(value As NetOffice.OfficeApi.Enums.MsoTriState)
            _Border = value
        End Set
    End Property

    ''' <summary>
    ''' Percentage: ApplyStampToSlide divides it by 100, so 0 gives an opaque fill and 100 a fully
    ''' transparent one.
    ''' </summary>
    Private _FillTransparency As Integer
    Public Property FillTransparency As Integer
        Get
            Return _FillTransparency
        End Get
        Set(value As Integer)
            _FillTransparency = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to True, so a stamp built with the parameterless constructor shows on the ribbon
    ''' unless told otherwise.
    ''' </summary>
    Private _ShowOnRibbon As Boolean = True
    Public Property ShowOnRibbon As Boolean
        Get
            Return _ShowOnRibbon
        End Get
        Set(value As Boolean)
            _ShowOnRibbon = value
        End Set
    End Property

    #End Region

    ''' <summary>
    ''' Base rectangle size in points before ApplyStampToSlide scales it by font size and text
    ''' length.
    ''' </summary>
    Private defaultWidth As Single = 100
    Private defaultHeight As Single = 30

    ''' <summary>
    ''' Round-trips Font through FontSerializationHelper. The getter needs Font to be set, and the
    ''' setter replaces Font with a newly built instance.
    ''' </summary>
    Public Property FontSerialize As String
        Get
            Return FontSerializationHelper.ToString(Font)
        End Get
        Set(value As String)
            Font = FontSerializationHelper.FromString(value)
        End Set
    End Property

    ''' <summary>
    ''' Parameterless constructor used by serializers. Field defaults stay in place: fresh ColorARGB
    ''' stores, a new MarginOffset, ShowOnRibbon True and no Font.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Assigns every value through its property setter, so colors land in the ColorARGB stores. The
    ''' given MarginOffset instance is kept by reference.
    ''' </summary>
    Public Sub New(backgroundColor As Color, textColor As Color, font As Font, text As String, degreesRotation As Integer, anchor As AnchorStyles, offset As MarginOffset, bordercolor As Color, borderDashStyle As NetOffice.OfficeApi.Enums.MsoLineDashStyle, border As NetOffice.OfficeApi.Enums.MsoTriState, fillTransparency As Integer, showOnRibbon As Boolean)
        Me.BackgroundColor = backgroundColor
        Me.TextColor = textColor
        Me.Font = font
        Me.Text = text
        Me.DegreesRotation = degreesRotation
        Me.Anchor = anchor
        Me.Offset = offset
        Me.BorderColor = bordercolor
        Me.BorderStyle = borderDashStyle
        Me.Border = border
        Me.FillTransparency = fillTransparency
        Me.ShowOnRibbon = showOnRibbon
    End Sub

    ''' <summary>
    ''' Shallow copy: the clone shares the same Font and MarginOffset objects with the original, so
    ''' changing Offset.X in place on one changes it on both.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        Return MemberwiseClone()
    End Function

    ''' <summary>
    ''' Order matters here. Left and top are computed for the unrotated shape, overlaps are resolved
    ''' at that position, and rotation is applied last. GetLeft and GetTop already allow for the
    ''' rotated bounding box.
    ''' </summary>
    Private Sub PositionAndRotate(ByRef oShape As PowerPointApi.Shape)
        oShape.Left = GetLeft(oShape)
        oShape.Top = GetTop(oShape)
        RemoveOverlaps(oShape)
        oShape.Rotation = DegreesRotation
    End Sub

    ''' <summary>
    ''' Pushes the shape down 20 points for each other stamp found on its slide at exactly the same
    ''' top and left. Shapes are scanned once in index order, so a shifted position is compared only
    ''' with shapes visited afterwards. Any exception ends the scan silently.
    ''' </summary>
    Private Sub RemoveOverlaps(ByRef oShape As PowerPointApi.Shape)
        Try
            Dim oSlide As PowerPointApi.Slide = oShape.Parent
            For i As Integer = 1 To oSlide.Shapes.Count
                Dim sh As PowerPointApi.Shape = oSlide.Shapes(i)
                If sh.IsStamp AndAlso sh.Top = oShape.Top AndAlso sh.Left = oShape.Left AndAlso sh.Id <> oShape.Id Then
                    oShape.Top += 20
                End If
                sh = Nothing
            Next
        Catch ex As Exception

        End Try
    End Sub

    Private Function GetLeft(ByRef oShape As PowerPointApi.Shape) As Single
        ' newWidth is the rotated bounding box's width. For a 100x30 shape at 90°, cos is 0 and
        ' sin is 1, so newWidth is 30. With Left anchoring and Offset.X 10, Left is 10 + 15 - 50 =
        ' -25; because PowerPoint rotates around the centre (x = 25), the visible box spans 10 to
        ' 40.
        Dim rads As Single = Math.PI * DegreesRotation / 180
        Dim newWidth As Single = oShape.Width * Math.Abs(Math.Cos(rads)) + oShape.Height * Math.Abs(Math.Sin(rads))
        ' The Center case ignores rotation and centers the unrotated shape, shifted by Offset.X.
        ' Right placement is the fallback, also when neither Left nor Right is set.
        If Anchor.HasFlag(AnchorStyles.Left) AndAlso Anchor.HasFlag(AnchorStyles.Right) Then
            Return Offset.X + (Appl.ActiveWindow.Presentation.PageSetup.SlideWidth - oShape.Width) / 2
        ElseIf Anchor.HasFlag(AnchorStyles.Left) Then
            Return Offset.X + newWidth / 2 - oShape.Width / 2
        Else
            ' Mirrors the left case from the slide's right edge. On a 960pt-wide slide with
            ' Offset.X 10 and no rotation, a 100pt-wide shape gets 960 - 10 - 50 - 50 = 850, so
            ' its right edge sits 10pt in.
            Return Appl.ActiveWindow.Presentation.PageSetup.SlideWidth - Offset.X - newWidth / 2 - oShape.Width / 2
        End If
    End Function

    Private Function GetTop(ByRef oShape As PowerPointApi.Shape) As Single
        ' Same geometry as GetLeft on the vertical axis. Middle ignores rotation, and top
        ' placement is the fallback when neither Top nor Bottom is set.
        Dim rads As Single = Math.PI * DegreesRotation / 180
        Dim newHeight As Single = oShape.Width * Math.Abs(Math.Sin(rads)) + oShape.Height * Math.Abs(Math.Cos(rads))
        If Anchor.HasFlag(AnchorStyles.Top) AndAlso Anchor.HasFlag(AnchorStyles.Bottom) Then
            Return Offset.Y + (Appl.ActiveWindow.Presentation.PageSetup.SlideHeight - oShape.Height) / 2
        ElseIf Anchor.HasFlag(AnchorStyles.Bottom) Then
            Return Appl.ActiveWindow.Presentation.PageSetup.SlideHeight - Offset.Y - newHeight / 2 - oShape.Height / 2
        Else
            ' A 100x30 shape turned 90° has newHeight 100, so with Offset.Y 0 its Top is 0 + 50 -
            ' 15 = 35. That puts the centre at 50 and the rotated box's upper edge on the slide
            ' top.
            Return Offset.Y + newHeight / 2 - oShape.Height / 2
        End If
    End Function

    Sub Apply(Optional updateStamp As Boolean = False, Optional deleteStamp As Boolean = False, Optional tagValue As String = "", Optional stampNumber As Integer = 0)
        ' Only the first selected slide decides the mode. If it lacks this stamp, the stamp is
        ' added to every selected slide; if it has it, the stamp is removed everywhere and
        ' re-added when updateStamp is set. deleteStamp removes in any case. An exception is
        ' logged and stops work on the remaining slides.
        Try
            Dim selShapes As NetOffice.PowerPointApi.Selection = Appl.ActiveWindow.Selection
            selShapes.SelectNearestSlide(True)
            Dim stampIsOnFirstSlide As Boolean = False
            For i As Integer = 1 To selShapes.SlideRange.Count
                Dim slideIndex As Integer = selShapes.SlideRange(i).SlideIndex
                If i = 1 Then
                    stampIsOnFirstSlide = Me.IsStampOnSlide(slideIndex, tagValue, stampNumber)
                End If

                If deleteStamp Then
                    DeleteStampOnSlide(slideIndex, tagValue, stampNumber)
                ElseIf Not stampIsOnFirstSlide Then
                    ApplyStampToSlide(slideIndex, tagValue, stampNumber)
                Else
                    DeleteStampOnSlide(slideIndex, tagValue, stampNumber)
                    If updateStamp Then
                        ApplyStampToSlide(slideIndex, tagValue, stampNumber)
                    End If
                End If
            Next
            selShapes = Nothing
        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' With slideIndex -1 the first selected slide is checked, and False is returned when no slide
    ''' is selected. A match needs both tags. Under Option Compare Text the tag value is compared
    ''' without regard to case. Any exception ends the search with False.
    ''' </summary>
    Protected Friend Function IsStampOnSlide(Optional ByVal slideIndex As Integer = -1, Optional ByVal tagValue As String = "", Optional stampNumber As Integer = 0) As Boolean
        Try
            If slideIndex = -1 Then
                If Appl.ActiveWindow.Selection.SlideRange.Count > 0 Then
                    slideIndex = Appl.ActiveWindow.Selection.SlideRange(1).SlideIndex
                Else
                    Return False
                End If
            End If
            For i As Integer = 1 To Appl.ActivePresentation.Slides(slideIndex).Shapes.Count
                Dim sh As PowerPointApi.Shape = Appl.ActivePresentation.Slides(slideIndex).Shapes(i)
                If sh.IsStamp AndAlso sh.Tags.Count > 0 AndAlso sh.Tags("PPT-Productivity-stamp") = tagValue AndAlso sh.Tags("PPT-Productivity-stamp-id") = stampNumber Then
                    Return True
                End If
                sh = Nothing
            Next
        Catch ex As Exception

        End Try
        Return False
    End Function

    Private Function DeleteStampOnSlide(ByVal slideIndex As Integer, Optional ByVal tagValue As String = "", Optional stampNumber As Integer = 0)
        Try
            ' Walks shapes from last to first so deleting one does not shift the indexes still to
            ' be visited. The result is always False and Apply ignores it; an exception silently
            ' stops the remaining deletions.
            For i As Integer = Appl.ActivePresentation.Slides(slideIndex).Shapes.Count To 1 Step -1
                Dim sh As PowerPointApi.Shape = Appl.ActivePresentation.Slides(slideIndex).Shapes(i)
                If sh.IsStamp AndAlso sh.Tags.Count > 0 AndAlso sh.Tags("PPT-Productivity-stamp") = tagValue AndAlso sh.Tags("PPT-Productivity-stamp-id") = stampNumber Then
                    sh.Delete()
                End If
                sh = Nothing
            Next
        Catch ex As Exception

        End Try
        Return False
    End Function

    Private Sub ApplyStampToSlide(ByVal slideIndex As Integer, Optional ByVal tagValue As String = "", Optional stampNumber As Integer = 0)
        ' Styling, sizing, positioning and tagging run in that order. If a step throws, the error
        ' is logged and the partly built shape stays on the slide without its tags.
        Try
            ' Scale starts at 1 and grows with font size above 14 and text length above 12
            ' characters. For example, 28pt text of 24 characters gives 2 * 2 = 4, a 400x120
            ' starting rectangle.
            Dim factor As Single = 1
            If Font.Size > 14 Then
                factor = Font.Size / 14
            End If

            If Text.Length > 12 Then
                factor *= (Text.Length / 12)
            End If

            Dim newShape As PowerPointApi.Shape = Appl.ActivePresentation.Slides(slideIndex).Shapes.AddShape(NetOffice.OfficeApi.Enums.MsoAutoShapeType.msoShapeRectangle, 0, 0, defaultWidth * factor, defaultHeight * factor)
            With newShape
                ' Effects are reset in their own Try so that a failure here does not stop the
                ' stamp being built; the first failing reset skips the ones after it.
                Try
                    .Glow.Radius = 0 ' Remove glow on shape
                    .Rotation = 0
                    .LockAspectRatio = False
                    .SoftEdge.Type = False
                    .ThreeD.Visible = False
                    .Reflection.Type = NetOffice.OfficeApi.Enums.MsoReflectionType.msoReflectionTypeNone
                Catch ex As Exception

                End Try


                .TextFrame.TextRange.Text = Me.Text
                .Visible = NetOffice.OfficeApi.Enums.MsoTriState.msoTrue
                ' RGB keeps only red, green and blue, so the background's own alpha is dropped;
                ' translucency comes only from FillTransparency.
                .Fill.ForeColor.RGB = RGB(BackgroundColor.R, BackgroundColor.G, BackgroundColor.B)
                .Fill.Transparency = FillTransparency / 100
                .Fill.Solid()
                .Fill.Visible = NetOffice.OfficeApi.Enums.MsoTriState.msoTrue
                .Name = RibbonIcon.StampName

                ' Only pure bottom anchoring puts the text at the bottom of the frame; Middle and
                ' top anchors use the top.
                If Anchor.HasFlag(AnchorStyles.Bottom) AndAlso Not Anchor.HasFlag(AnchorStyles.Top) Then
                    .TextFrame2.VerticalAnchor = NetOffice.OfficeApi.Enums.MsoVerticalAnchor.msoAnchorBottom
                Else
                    .TextFrame2.VerticalAnchor = NetOffice.OfficeApi.Enums.MsoVerticalAnchor.msoAnchorTop
                End If
                .TextFrame2.WordWrap = NetOffice.OfficeApi.Enums.MsoTriState.msoTrue
                ' With word wrap on, AutoSize refits the shape height to the text. This replaces
                ' the scaled starting height before positioning reads it.
                .TextFrame2.AutoSize = NetOffice.OfficeApi.Enums.MsoAutoSize.msoAutoSizeShapeToFitText
                .TextFrame.TextRange.Font.Size = Font.Size
                .TextFrame.TextRange.Font.Name = Font.Name
                .TextFrame.TextRange.Font.Italic = Font.Italic
                .TextFrame.TextRange.Font.Underline = Font.Underline
                .TextFrame.TextRange.Paragraphs().Font.Bold = Font.Bold
                .TextFrame.TextRange.Paragraphs().ParagraphFormat.SpaceBefore = 0
                .TextFrame.TextRange.Paragraphs().ParagraphFormat.SpaceAfter = 0
                .TextFrame.TextRange.Font.Color.RGB = RGB(TextColor.R, TextColor.G, TextColor.B)
                ' Text is left-aligned only for bottom-left, non-centered, unrotated stamps; every
                ' other combination centers it.
                If Anchor.HasFlag(AnchorStyles.Bottom) AndAlso Anchor.HasFlag(AnchorStyles.Left) AndAlso Not Anchor.HasFlag(AnchorStyles.Right) AndAlso DegreesRotation = 0 Then
                    .TextFrame.TextRange.ParagraphFormat.Alignment = PowerPointApi.Enums.PpParagraphAlignment.ppAlignLeft
                Else
                    .TextFrame.TextRange.ParagraphFormat.Alignment = PowerPointApi.Enums.PpParagraphAlignment.ppAlignCenter
                End If
                .TextFrame.TextRange.ParagraphFormat.Bullet.Type = PowerPointApi.Enums.PpBulletType.ppBulletNone
                Try
                    .TextFrame2.TextRange.Paragraphs.ParagraphFormat.LeftIndent = 0
                    .TextFrame2.TextRange.Paragraphs.ParagraphFormat.FirstLineIndent = 0
                Catch ex As Exception
                    SaveLog("DEBUG", LogType.LogError, ex.ToString, False)
                End Try

                ' Line.Visible receives Border itself, so a non-true Border hides the line as well
                ' as zeroing its weight.
                If Border = NetOffice.OfficeApi.Enums.MsoTriState.msoTrue Then
                    .Line.Weight = 0.75
                    .Line.Visible = Border
                    .Line.ForeColor.RGB = RGB(BorderColor.R, BorderColor.G, BorderColor.B)
                    .Line.Style = NetOffice.OfficeApi.Enums.MsoLineStyle.msoLineSingle
                    .Line.DashStyle = BorderStyle
                Else
                    .Line.Weight = 0
                    .Line.Visible = Border
                End If

                .Shadow.Visible = False
                ' Positioning follows every sizing step (text, font, autosize, margins) because
                ' GetLeft and GetTop read the shape's final Width and Height.
                Margins.BL.MarginsLogic.SetMarginDefault(newShape)
                PositionAndRotate(newShape)
                ' These two tags are what IsStampOnSlide and DeleteStampOnSlide match on; the
                ' stamp number is stored as text.
                .Tags.Add("PPT-Productivity-stamp", tagValue)
                .Tags.Add("PPT-Productivity-stamp-id", CStr(stampNumber))
            End With
        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' Ribbon preview bitmap built from the text color alone.
    ''' </summary>
    Protected Friend ReadOnly Property FontIcon As Bitmap
        Get
            Return RibbonIcon.GenerateFontIcon(TextColor, True)
        End Get
    End Property

End Class

<Runtime.InteropServices.ComVisible(False)>
Public Class MarginOffset

    Private _X As Integer
    Public Property X As Integer
        Get
            Return _X
        End Get
        Set(value As Integer)
            _X = value
        End Set
    End Property

    Private _Y As Integer
    Public Property Y As Integer
        Get
            Return _Y
        End Get
        Set(value As Integer)
            _Y = value
        End Set
    End Property

    ''' <summary>
    ''' _empty starts True, and the two-argument constructor leaves it True only for (0,0). IsEmpty
    ''' also needs X and Y to still be 0: a default offset later given X = 5 is not empty, and (5,0)
    ''' later reset to (0,0) stays non-empty.
    ''' </summary>
    Private _empty As Boolean = True

    Public Sub New()

    End Sub

    Public Sub New(x As Integer, y As Integer)
        Me.X = x
        Me.Y = y
        _empty = (x = 0 AndAlso y = 0)
    End Sub

    Public Function IsEmpty() As Boolean
        Return (_empty AndAlso X = 0 AndAlso Y = 0)
    End Function

    Public Overrides Function ToString() As String
        ' Writes "x,y" such as "-3,7", the form ParseOffset produces and FromOffsetString reads
        ' back.
        Return X & "," & Y
    End Function

End Class
End Namespace
