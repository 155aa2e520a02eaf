' Draws a "no fly zone" onto PowerPoint slide masters and keeps guides at its edges. The zone is a
' patterned full-slide rectangle with a solid white rectangle over the allowed content area, both
' placed behind other master shapes. The four edges come either from margins read once from the
' master and then cached, or from offsets stored in user settings; AutoLocation picks which, and
' Top/Right/Bottom/Left, AsRectangle and Margin all route through that choice. Enable and Disable
' add or remove the shapes and then call UpdateGuides, which tracks the guides it created through
' presentation tags. Option Compare Text makes every string "=" here case-insensitive, including
' the shape-name prefix test and the tag value checks.
Option Compare Text
Imports System.Runtime.InteropServices
Imports QuaveVan.ShapeExtensions
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums
Imports QuaveVan.Features.Colors

Imports QuaveVan.Margins.BL
Namespace Features
<ComVisible(False)> Public Class NoFlyZone
    ''' <summary>
    ''' Shared cache of the automatic margins, filled on first read of AutoMargin and cleared only
    ''' by Reset, so it stays the same across presentations until then.
    ''' </summary>
    Private Shared _AutoMargin As MarginsNew
    Private _StaticMargin As MarginsNew

    ''' <summary>
    ''' Guide tag keys are built as prefix_orientation_position, for example
    ''' "NOFLYZONE_Guide_ppGuideVertical_54", so each tagged guide is identified by its orientation
    ''' and whole-point position.
    ''' </summary>
    Private Const GuidePrefix As String = "NOFLYZONE_Guide"
    Private Shared ReadOnly GuideValue As String = "Y"

    ''' <summary>
    ''' One shared instance that AsRectangle overwrites on every access, so a caller holding it sees
    ''' later recalculations.
    ''' </summary>
    Private Shared _asRectangle As RectangleSingle = Nothing

    ''' <summary>
    ''' White, in the OLE integer form produced by RGB; used as the pattern back colour of the outer
    ''' frame and as the fill of the inner frame.
    ''' </summary>
    Protected Friend Shared ReadOnly ForegroundColor As Integer = RGB(255, 255, 255)

    Protected Friend Enum DisablePrompt
        None
        Print
        Email
        [Save]
        Presenter
        ShapeSucker
        MiniSlides
    End Enum


    Friend Shared Property AutoLocation() As Boolean
        Get
            Return My.Settings.AutoNoFlyZone
        End Get
        Set(value As Boolean)
            My.Settings.AutoNoFlyZone = value
        End Set
    End Property


    ''' <summary>
    ''' The getter follows AutoLocation, but the setter always writes the static setting, so a value
    ''' set here only shows once AutoLocation is False.
    ''' </summary>
    Friend Shared Property Top() As Single
        Get
            If Not AutoLocation Then Return StaticMargin.Top
            Return AutoMargin.Top
        End Get
        Set(value As Single)
            My.Settings.noFlyZoneTopOffset = value
        End Set
    End Property
    Friend Shared Property Right() As Single
        Get
            If Not AutoLocation Then Return StaticMargin.Right
            Return AutoMargin.Right
        End Get
        Set(value As Single)
            My.Settings.noFlyZoneRightOffset = value
        End Set
    End Property

    ''' <summary>
    ''' X coordinate of the zone's right edge on the active window's slide, e.g. a 960-wide slide
    ''' with Right 45 gives 915.
    ''' </summary>
    Friend Shared ReadOnly Property RightFromLeft() As Single
        Get
            Return Appl.ActiveWindow.Presentation.PageSetup.SlideWidth - Right
        End Get
    End Property

    Friend Shared ReadOnly Property BottomFromTop() As Single
        Get
            Return Appl.ActiveWindow.Presentation.PageSetup.SlideHeight - Bottom
        End Get
    End Property

    Friend Shared Property Bottom() As Single
        Get
            If Not AutoLocation Then Return StaticMargin.Bottom
            Return AutoMargin.Bottom
        End Get
        Set(value As Single)
            My.Settings.noFlyZoneBottomOffset = value
        End Set
    End Property
    Friend Shared Property Left() As Single
        Get
            If Not AutoLocation Then Return StaticMargin.Left
            Return AutoMargin.Left
        End Get
        Set(value As Single)
            My.Settings.noFlyZoneLeftOffset = value
        End Set
    End Property
    ''' <summary>
    ''' Recomputed on each read from the current margins and slide size. With a 960x540 slide and
    ''' the fallback margins (125, 45, 45, 53.61), this gives Left 53.61, Top 125, Width 861.39 and
    ''' Height 370.
    ''' </summary>
    Friend Shared ReadOnly Property AsRectangle() As RectangleSingle
        Get

            If _asRectangle Is Nothing Then _asRectangle = New RectangleSingle()
            _asRectangle.Top = Top
            _asRectangle.Left = Left
            _asRectangle.Width = Appl.ActiveWindow.Presentation.PageSetup.SlideWidth - Left - Right
            _asRectangle.Height = Appl.ActiveWindow.Presentation.PageSetup.SlideHeight - Top - Bottom
            Return _asRectangle
        End Get
    End Property
    Friend Shared Property GuidesAddNFZ() As Boolean
        Get
            Return My.Settings.NoFlyZoneGuidesAdd
        End Get
        Set(value As Boolean)
            My.Settings.NoFlyZoneGuidesAdd = value
        End Set
    End Property
    ''' <summary>
    ''' The setter converts Boolean to MsoTriState, so True becomes -1 (msoTrue) and False becomes 0
    ''' (msoFalse).
    ''' </summary>
    Friend Shared Property GuidesDisplayPowerPoint() As Boolean
        Get
            Return Appl.DisplayGuides
        End Get
        Set(value As Boolean)
            Appl.DisplayGuides = CType(value, MsoTriState)
        End Set
    End Property

    ''' <summary>
    ''' Stored inverted: the setting means "keep guides on", and this property means "show guides
    ''' only with the zone".
    ''' </summary>
    Friend Shared Property GuidesDisplayOnlyNFZ() As Boolean
        Get
            Return Not My.Settings.NoFlyZoneGuidesKeepOn
        End Get
        Set(value As Boolean)

            My.Settings.NoFlyZoneGuidesKeepOn = Not value
        End Set
    End Property

    Protected Friend Shared ReadOnly Property Margin() As MarginsNew
        Get
            If Not AutoLocation Then Return StaticMargin
            Return AutoMargin
        End Get

    End Property

    ''' <summary>
    ''' Each shape is aligned inside its own Try, so one failing shape does not stop the rest; a
    ''' single log entry is written after the loop.
    ''' </summary>
    Protected Friend Shared Sub AlignSelection(ByVal cmd As MsoAlignCmd)

        For cnt As Integer = 1 To Appl.ActiveWindow.Selection.ShapeRange.Count
            Try
                Align(Appl.ActiveWindow.Selection.ShapeRange(cnt), cmd)
            Catch ex As Exception

            End Try
        Next
        SaveLog("Align Shapes NFZ", LogType.Action)

    End Sub

    ''' <summary>
    ''' The width and height from RotatedCoords are treated as a box centred on the shape's centre,
    ''' and the shape is moved so that this box, not the unrotated frame, touches the zone edge. For
    ''' example, msoAlignLefts with a box width of 40 and a shape width of 100 sets Left to zone
    ''' Left minus 30. Centres and middles use the midpoint of the two edge-aligned positions.
    ''' </summary>
    Protected Friend Shared Sub Align(ByVal shp As Shape, ByVal cmd As MsoAlignCmd)
        Dim rectShape As RectangleSingle = RotatedCoords(shp)
        Select Case cmd

            Case MsoAlignCmd.msoAlignLefts
                shp.Left = Left + (rectShape.Width - shp.Width) / 2

            Case MsoAlignCmd.msoAlignCenters
                Dim leftPos As Single = Left + (rectShape.Width - shp.Width) / 2
                Dim rightPos As Single = Appl.ActiveWindow.Presentation.PageSetup.SlideWidth - Right - rectShape.Width / 2 - shp.Width / 2
                shp.Left = leftPos + (rightPos - leftPos) / 2

            Case MsoAlignCmd.msoAlignRights
                ' Places the box's centre half its width inside the right edge, so its right side
                ' lies on SlideWidth - Right.
                shp.Left = Appl.ActiveWindow.Presentation.PageSetup.SlideWidth - Right - rectShape.Width / 2 - shp.Width / 2

            Case MsoAlignCmd.msoAlignTops
                shp.Top = Top + (rectShape.Height - shp.Height) / 2

            Case MsoAlignCmd.msoAlignMiddles
                Dim topPos As Single = Top + (rectShape.Height - shp.Height) / 2
                Dim bottomPos As Single = Appl.ActiveWindow.Presentation.PageSetup.SlideHeight - Bottom - rectShape.Height / 2 - shp.Height / 2
                shp.Top = topPos + (bottomPos - topPos) / 2

            Case MsoAlignCmd.msoAlignBottoms
                shp.Top = Appl.ActiveWindow.Presentation.PageSetup.SlideHeight - Bottom - rectShape.Height / 2 - shp.Height / 2
        End Select
    End Sub

    ''' <summary>
    ''' Reads the master-derived margins once and rounds each to two decimals. If none come back, it
    ''' falls back to fixed constants. Either result stays cached until Reset.
    ''' </summary>
    Private Shared ReadOnly Property AutoMargin() As MarginsNew
        Get
            If _AutoMargin Is Nothing Then
                _AutoMargin = Offset.GetMasterSlideMargins()
                If _AutoMargin IsNot Nothing Then
                    _AutoMargin.Top = Math.Round(_AutoMargin.Top, 2)
                    _AutoMargin.Right = Math.Round(_AutoMargin.Right, 2)
                    _AutoMargin.Bottom = Math.Round(_AutoMargin.Bottom, 2)
                    _AutoMargin.Left = Math.Round(_AutoMargin.Left, 2)
                Else
                    _AutoMargin = New MarginsNew()
                    _AutoMargin.Top = 125
                    _AutoMargin.Right = 45
                    _AutoMargin.Bottom = 45
                    _AutoMargin.Left = 53.61
                End If
            End If
            Return _AutoMargin
        End Get
    End Property

    ''' <summary>
    ''' The getter builds a new object on each read, so changing the returned object does not
    ''' persist; assign it back through the setter. Constructor arguments go in top, bottom, left,
    ''' right order.
    ''' </summary>
    Protected Friend Shared Property StaticMargin() As MarginsNew
        Get

            Return New MarginsNew(My.Settings.noFlyZoneTopOffset, My.Settings.noFlyZoneBottomOffset, My.Settings.noFlyZoneLeftOffset, My.Settings.noFlyZoneRightOffset)
        End Get
        Set(value As MarginsNew)
            My.Settings.noFlyZoneTopOffset = value.Top
            My.Settings.noFlyZoneBottomOffset = value.Bottom
            My.Settings.noFlyZoneLeftOffset = value.Left
            My.Settings.noFlyZoneRightOffset = value.Right

        End Set
    End Property

    Protected Friend Shared Property BackgroundColorDef() As ColorExtensions.ColorDef
        Get

            ' Alpha is always 255; the setter keeps only R, G and B.
            Return New ColorExtensions.ColorDef(255, My.Settings.noFlyZoneColorR, My.Settings.noFlyZoneColorG, My.Settings.noFlyZoneColorB)
        End Get
        Set(ByVal value As ColorExtensions.ColorDef)

            My.Settings.noFlyZoneColorR = value.Colour.R
            My.Settings.noFlyZoneColorG = value.Colour.G
            My.Settings.noFlyZoneColorB = value.Colour.B

        End Set
    End Property
    ''' <summary>
    ''' Uses VB's RGB packing, R + G*256 + B*65536, which is what the PowerPoint fill and line RGB
    ''' properties take.
    ''' </summary>
    Protected Friend Shared Property BackgroundColor() As Integer
        Get

            Return RGB(My.Settings.noFlyZoneColorR, My.Settings.noFlyZoneColorG, My.Settings.noFlyZoneColorB)
        End Get
        Set(ByVal value As Integer)
            ' The value is read as an OLE colour and split back into its three channel settings.
            Dim clr As New ColorExtensions.ColorDef(CLng(value), True)
            If clr Is Nothing Then Return
            My.Settings.noFlyZoneColorR = clr.FromOle().R
            My.Settings.noFlyZoneColorG = clr.FromOle().G
            My.Settings.noFlyZoneColorB = clr.FromOle().B

        End Set
    End Property
    Protected Friend Shared Sub Toggle()
        If Enabled() Then
            Disable()
        Else
            ' Passes previewMode False, so with AutoLocation on, the automatic margins are re-read
            ' from the master on enable.
            Enable(False, False)
        End If
    End Sub

    Protected Friend Shared Sub ToggleOn()
        If Not Enabled() Then Enable(False, False)
    End Sub

    ''' <summary>
    ''' Only drops the cached automatic margins; the next AutoMargin read derives them again.
    ''' </summary>
    Protected Friend Shared Sub Reset()
        _AutoMargin = Nothing


    End Sub

    Private Shared Function IsNoFlyZoneShape(ByVal shp As Shape) As Boolean
        ' The length guard prevents Substring from throwing on short names. Any shape whose name
        ' starts with the prefix in any letter case matches, not only the two frames this class
        ' creates.
        Return shp.Name.Length >= 9 AndAlso shp.Name.Substring(0, 9) = "NoFlyZone"
    End Function

    ''' <summary>
    ''' Tests whether at least half of a shape's area lies in the full-width band from the zone
    ''' bottom edge to the slide bottom. If Bottom is 0, or larger than a quarter of the slide
    ''' height, the band starts at 80% of the height instead. For example, with height 540 and
    ''' Bottom 45 the band starts at 495; a shape with Top 480 and Height 40 overlaps by 25 of 40,
    ''' or 0.625, so the result is True.
    ''' </summary>
    Protected Friend Shared Function IsBelowNFZ(ByVal sh As Shape) As Boolean
        Try
            Dim ps As PageSetup = Appl.ActiveWindow.Presentation.PageSetup
            Dim y As Single = ps.SlideHeight - NoFlyZone.Bottom
            If NoFlyZone.Bottom = 0 OrElse ps.SlideHeight / NoFlyZone.Bottom < 4 Then y = CSng(ps.SlideHeight * 0.8) ' 80%

            ' x holds the band top and cy its height, so x + cy is always the slide height.
            Dim x As Single = y
            Dim px As Single = 0
            Dim cx As Single = ps.SlideWidth
            Dim cy As Single = ps.SlideHeight - y

            Dim x1 As Single = System.Math.Max(px, sh.Left)
            Dim y1 As Single = System.Math.Max(x, sh.Top)
            Dim x2 As Single = System.Math.Min(px + cx, sh.Left + sh.Width)
            Dim y2 As Single = System.Math.Min(x + cy, sh.Top + sh.Height)
            If (x2 > x1) And (y2 > y1) Then
                Dim area As Single = (x2 - x1) * (y2 - y1)
                Dim shapeArea = sh.Width * sh.Height
                If area / shapeArea >= 0.5 Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, ex.ToString())
            Return False
        End Try
        Return False
    End Function

    Protected Friend Shared Sub Disable(Optional ByVal createLogEntry As Boolean = False, Optional ByVal moveGuides As Boolean = False, Optional ByVal prompt As NoFlyZone.DisablePrompt = NoFlyZone.DisablePrompt.None)
        Try
            If Not CheckWindowIsOpen() Then Exit Sub

            ' Leaves guides visible only if PowerPoint guides are on and the user did not limit
            ' guides to the zone.
            Appl.DisplayGuides = GuidesDisplayPowerPoint AndAlso Not GuidesDisplayOnlyNFZ

            For Each des As Design In Appl.ActivePresentation.Designs

                Dim master As Master = des.SlideMaster

                ' Loops from last to first, because deleting a shape shifts the indexes of those
                ' after it.
                For shpCount As Integer = master.Shapes.Count To 1 Step -1
                    Dim shp As Shape = master.Shapes(shpCount)
                    If IsNoFlyZoneShape(shp) Then shp.Delete()
                Next

            Next
            ' Removes the presentation marker that Enable adds.
            Appl.ActivePresentation.Tags.Delete("NOFLYZONE")

            ' check all custom layouts ... and their shapes
            For Each des As Design In Appl.ActivePresentation.Designs
                For Each cl As CustomLayout In des.SlideMaster.CustomLayouts
                    For shpCount As Integer = cl.Shapes.Count To 1 Step -1
                        Dim shp As Shape = cl.Shapes(shpCount)
                        Try
                            If IsNoFlyZoneShape(shp) Then shp.Delete()
                        Catch ex As Exception

                        End Try


                    Next
                Next
            Next
            ' Rebuilds the tagged guides now that the frames are gone; Enabled is then False, so
            ' only deletion happens.
            UpdateGuides()

        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, "NFZ.Disable():" & ex.ToString())
        Finally

            ' Runs in Finally, so the log entry and the control refresh happen even when removal
            ' failed partway.
            If createLogEntry Then SaveLog("NoFlyZone Off", LogType.Action)
            InvalidateControlWrapper("Noflyzone")

        End Try
    End Sub

    ''' <summary>
    ''' Deletes only guides whose orientation and position match a tag this class wrote, and removes
    ''' that tag too; other guides stay. Iterating backwards keeps the indexes valid while deleting.
    ''' </summary>
    Private Shared Sub DeleteAllOurGuides(ByVal master As Master)
        ' delete defunct guides trawled from presentation
        For g As Integer = master.Guides.Count To 1 Step -1
            Dim key = String.Format("{0}_{1}_{2}", GuidePrefix, master.Guides(g).Orientation, master.Guides(g).Position)
            If Appl.ActivePresentation.Tags(key) = GuideValue Then
                master.Guides(g).Delete()
                Appl.ActivePresentation.Tags.Delete(key)
            End If


        Next
    End Sub

    ''' <summary>
    ''' For each design's master, adds the outer patterned frame and the inner solid frame, then
    ''' tags the presentation and refreshes the guides. previewMode True keeps the cached automatic
    ''' margins; False with AutoLocation re-reads them before each master's frames are sized.
    ''' </summary>
    Protected Friend Shared Sub Enable(Optional ByVal createLogEntry As Boolean = False, Optional ByVal previewMode As Boolean = True)

        Try
            If Not CheckWindowIsOpen() Then Exit Sub

            Appl.DisplayGuides = GuidesDisplayPowerPoint OrElse GuidesDisplayOnlyNFZ
            For Each des As Design In Appl.ActivePresentation.Designs
                Dim master As Master = des.SlideMaster

                Dim frame As Shape = master.Shapes.AddShape(MsoAutoShapeType.msoShapeRectangle, 0, 0, Appl.ActivePresentation.PageSetup.SlideWidth, Appl.ActivePresentation.PageSetup.SlideHeight)

                frame.Name = "NoFlyZoneOutsideFrame"
                frame.Fill.Visible = MsoTriState.msoTrue
                frame.Fill.Transparency = 0
                frame.Fill.Patterned(MsoPatternType.msoPattern20Percent)

                frame.Fill.ForeColor.RGB = BackgroundColor
                frame.Fill.BackColor.RGB = ForegroundColor
                frame.Line.Visible = MsoTriState.msoFalse


                ' Sent to the back so existing master content stays above it.
                frame.ZOrder(MsoZOrderCmd.msoSendToBack)

                If AutoLocation And Not previewMode Then
                    NoFlyZone.Reset()
                End If
                ' get constants
                Dim noFlyLeft = NoFlyZone.Left
                Dim noFlyRight = NoFlyZone.Right
                Dim noFlyTop = NoFlyZone.Top
                Dim noFlyBottom = NoFlyZone.Bottom

                ' If the margins exceed the slide width, both sides are set to (width - 10) / 2,
                ' leaving a 10-point inner frame; a 960-wide slide gives 475 on each side.
                If Appl.ActivePresentation.PageSetup.SlideWidth - NoFlyZone.Left - NoFlyZone.Right < 0 Then
                    noFlyLeft = (Appl.ActivePresentation.PageSetup.SlideWidth - 10) / 2
                    noFlyRight = noFlyLeft
                End If

                If Appl.ActivePresentation.PageSetup.SlideHeight - NoFlyZone.Top - NoFlyZone.Bottom < 0 Then


                    ' The same 10-point clamp is applied vertically when top plus bottom exceeds
                    ' the slide height.
                    noFlyTop = (Appl.ActivePresentation.PageSetup.SlideHeight - 10) / 2
                    noFlyBottom = noFlyTop
                End If


                Dim newFrame As Shape = master.Shapes.AddShape(MsoAutoShapeType.msoShapeRectangle, noFlyLeft, noFlyTop, Appl.ActivePresentation.PageSetup.SlideWidth - noFlyLeft - noFlyRight, Appl.ActivePresentation.PageSetup.SlideHeight - noFlyTop - noFlyBottom)

                newFrame.Name = "NoFlyZoneInsideFrame"
                newFrame.Fill.Visible = MsoTriState.msoTrue
                newFrame.Fill.Transparency = 0

                newFrame.Fill.ForeColor.RGB = ForegroundColor
                newFrame.Fill.Solid()

                newFrame.Line.Visible = MsoTriState.msoTrue
                newFrame.Line.Transparency = 0
                newFrame.Line.ForeColor.RGB = BackgroundColor
                newFrame.Line.Style = MsoLineStyle.msoLineSingle
                newFrame.Line.Weight = 0.75

                ' First sent to the very back, then moved forward one step, so it sits directly
                ' above the outer frame and below everything else.
                newFrame.ZOrder(MsoZOrderCmd.msoSendToBack)


                newFrame.ZOrder(MsoZOrderCmd.msoBringForward)


            Next

            Appl.ActivePresentation.Tags.Add("NOFLYZONE", "Y")
            ' Adds guides at the new edges and sets guide display before the explanatory
            ' notification is shown.
            UpdateGuides()
            PopupNotification("ExplainNFZ", ToastMessageType.Settings, AddAction("ConfigureNFZ"))
        Catch ex As Exception

            SaveLog("ERROR", LogType.LogError, "NFZ.Enable():" & ex.ToString())
        Finally

            If createLogEntry Then SaveLog("NoFlyZone On", LogType.Action)
            InvalidateControlWrapper("Noflyzone")

        End Try


    End Sub

    ''' <summary>
    ''' Works only on the active presentation's slide master. When guide adding is on, it removes
    ''' all tagged guides and, if the zone is present, adds four guides at the edges rounded to
    ''' whole points. Any error is swallowed without logging.
    ''' </summary>
    Protected Friend Shared Sub UpdateGuides()

        Try
            If Appl.Presentations.Count > 0 Then
                Dim master As Master = Appl.ActivePresentation.SlideMaster


                If GuidesAddNFZ Then
                    Dim guidesEnabled = master.Guides.Count > 0
                    DeleteAllOurGuides(master)
                    If Enabled() Then


                    AddGuide(master, PpGuideOrientation.ppGuideVertical, CInt(Math.Round(Left, 0)))
                    ' The right and bottom guides go at slide size minus margin, e.g. 960 - 45 =
                    ' 915.
                    AddGuide(master, PpGuideOrientation.ppGuideVertical, CInt(Math.Round((Appl.ActivePresentation.PageSetup.SlideWidth - Right), 0)))
                    AddGuide(master, PpGuideOrientation.ppGuideHorizontal, CInt(Math.Round(Top, 0)))
                    AddGuide(master, PpGuideOrientation.ppGuideHorizontal, CInt(Math.Round(Appl.ActivePresentation.PageSetup.SlideHeight - Bottom, 0)))
                    End If


                End If
            End If


            ' Show guides if options turned on or noflyzone visible and option set to show guides
            Appl.DisplayGuides = GuidesDisplayPowerPoint OrElse (GuidesDisplayOnlyNFZ AndAlso Enabled())
        Catch
        End Try


    End Sub

    ''' <summary>
    ''' A tag is written only if the guide count actually rose, so a guide the host did not add is
    ''' never marked as one of ours.
    ''' </summary>
    Private Shared Sub AddGuide(ByVal master As Master, ByVal orientation As PpGuideOrientation, ByVal location As Integer)
        Dim currentCount As Integer = master.Guides.Count
        master.Guides.Add(orientation, location)
        If currentCount <> master.Guides.Count Then
            Appl.ActivePresentation.Tags.Add(String.Format("{0}_{1}_{2}", GuidePrefix, orientation, location), GuideValue)

        End If
    End Sub

    ''' <summary>
    ''' Removes at most one guide: the first match from the end that also carries our tag.
    ''' </summary>
    Private Shared Sub DeleteGuide(ByVal master As Master, ByVal orientation As PpGuideOrientation, ByVal position As Integer)


        For g As Integer = master.Guides.Count To 1 Step -1
            If master.Guides(g).Orientation = orientation AndAlso master.Guides(g).Position = position Then
                Dim key = String.Format("{0}_{1}_{2}", GuidePrefix, orientation, position)
                If Appl.ActivePresentation.Tags(key) = GuideValue Then
                    master.Guides(g).Delete()
                    Appl.ActivePresentation.Tags.Delete(key)
                    Exit Sub
                End If

            End If
        Next

    End Sub


    ''' <summary>
    ''' Reports the zone as on if the active presentation's slide master has any shape with the zone
    ''' name prefix. It does not read the presentation tag. Returns False when no presentation is
    ''' open or on error, which is logged.
    ''' </summary>
    Protected Friend Shared Function Enabled() As Boolean
        Try
            If Appl.Presentations.Count > 0 Then
                Dim master As Master = Appl.ActivePresentation.SlideMaster

                For shpCount As Integer = master.Shapes.Count To 1 Step -1
                    Dim shp As Shape = master.Shapes(shpCount)
                    If IsNoFlyZoneShape(shp) Then Return True
                Next

            End If
            Return False
        Catch ex As Exception

            SaveLog("ERROR", LogType.LogError, ex.ToString)
            Return False
        Finally
        End Try


    End Function


End Class
End Namespace
