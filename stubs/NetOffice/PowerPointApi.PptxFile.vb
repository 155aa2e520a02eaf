' Stand-in for PowerPoint's .pptx reading and writing (Presentations.Open, Presentation.Save/SaveAs/SaveCopyAs,
' Slides.InsertFromFile): the package through DocumentFormat.OpenXml, the part XML through System.Xml.Linq.
' Mapped: slide size, theme colours and fonts, layouts by name (with their shapes), slides (and whether hidden), shapes (id,
' name, locks, position and size, rotation, flips, preset geometry, fill (solid, pattern, gradient) and line colour, text
' paragraphs and runs with font name, size, bold, italic, underline, colour and language, alignment, bullets, indent level,
' tab stops), lines, groups, pictures, tables (rows, columns, cell text and fill, merged cells), tags (user-tag parts), the
' notes text (notes slides), sections and the extra colours (presentation properties); a freeform's nodes as its custom
' geometry, connectors' joined ends, a reflection, the top bevel and the extrusion depth. Nothing else is kept.

Imports System.IO
Imports System.Xml.Linq
Imports DocumentFormat.OpenXml.Packaging
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi.Enums

Namespace NetOffice.PowerPointApi

    Friend Module PptxFile
        Private ReadOnly NsP As XNamespace = "http://schemas.openxmlformats.org/presentationml/2006/main"
        Private ReadOnly NsA As XNamespace = "http://schemas.openxmlformats.org/drawingml/2006/main"
        Private ReadOnly NsR As XNamespace = "http://schemas.openxmlformats.org/officeDocument/2006/relationships"
        Private Const Emu As Double = 12700
        Private ReadOnly SchemeNames As String() = {"dk1", "lt1", "dk2", "lt2", "accent1", "accent2", "accent3", "accent4", "accent5", "accent6", "hlink", "folHlink", "tx1", "bg1", "tx2", "bg2"}
        Private ReadOnly Presets As New Dictionary(Of Integer, String) From {
            {1, "rect"}, {2, "parallelogram"}, {3, "trapezoid"}, {4, "diamond"}, {5, "roundRect"}, {6, "octagon"}, {7, "triangle"},
            {8, "rtTriangle"}, {9, "ellipse"}, {10, "hexagon"}, {11, "plus"}, {12, "pentagon"}, {13, "can"}, {14, "cube"}, {16, "foldedCorner"},
            {21, "heart"}, {25, "arc"}, {33, "rightArrow"}, {34, "leftArrow"}, {35, "upArrow"}, {36, "downArrow"}, {37, "leftRightArrow"},
            {38, "upDownArrow"}, {49, "stripedRightArrow"}, {50, "notchedRightArrow"}, {51, "homePlate"}, {52, "chevron"},
            {105, "wedgeRectCallout"}, {106, "wedgeRoundRectCallout"}, {107, "wedgeEllipseCallout"}, {108, "cloudCallout"},
            {109, "borderCallout1"}, {110, "borderCallout2"}, {111, "borderCallout3"}, {151, "round1Rect"}, {152, "round2SameRect"},
            {153, "round2DiagRect"}, {154, "snipRoundRect"}, {155, "snip1Rect"}, {156, "snip2SameRect"}, {157, "snip2DiagRect"}}
        Private ReadOnly Placeholders As New Dictionary(Of Integer, String) From {
            {1, "title"}, {2, "body"}, {3, "ctrTitle"}, {4, "subTitle"}, {7, "obj"}, {8, "chart"}, {12, "tbl"}, {13, "sldNum"},
            {14, "hdr"}, {15, "ftr"}, {16, "dt"}, {18, "pic"}}
        Private ReadOnly Dashes As String() = {"", "solid", "sysDot", "sysDot", "dash", "dashDot", "lgDashDotDot", "lgDash", "lgDashDot", "lgDashDotDot", "sysDash", "sysDashDot", "sysDashDotDot"}
        Private ReadOnly Arrows As String() = {"", "none", "triangle", "arrow", "stealth", "diamond", "oval"}
        Private ReadOnly Aligns As String() = {"", "l", "ctr", "r", "just", "dist"}
        Private ReadOnly Bevels As String() = {"relaxedInset", "circle", "slope", "cross", "angle", "softRound", "convex", "coolSlant", "divot", "riblet", "hardEdge", "artDeco"}
        Private ReadOnly TabAligns As String() = {"", "l", "ctr", "r", "dec"}
        ''' <summary>MsoPatternType 1-54 as DrawingML's preset patterns.</summary>
        Private ReadOnly Patterns As String() = {"pct5", "pct10", "pct20", "pct25", "pct30", "pct40", "pct50", "pct60", "pct70", "pct75", "pct80",
            "pct90", "dkHorz", "dkVert", "dkDnDiag", "dkUpDiag", "smCheck", "trellis", "ltHorz", "ltVert", "ltDnDiag", "ltUpDiag", "smGrid", "dotDmnd",
            "wdDnDiag", "wdUpDiag", "dashUpDiag", "dashDnDiag", "narVert", "narHorz", "dashVert", "dashHorz", "lgConfetti", "lgGrid", "horzBrick",
            "lgCheck", "smConfetti", "zigZag", "solidDmnd", "diagBrick", "openDmnd", "plaid", "sphere", "weave", "dotGrid", "divot", "shingle", "wave",
            "horz", "vert", "cross", "dnDiag", "upDiag", "diagCross"}
        ''' <summary>The gradient styles from corner, from title and from center as DrawingML's path gradients.</summary>
        Private ReadOnly GradientPaths As String() = {"rect", "shape", "circle"}

        Private Function E(v As Single) As Long
            Return CLng(Math.Round(v * Emu))
        End Function

        Private Function Pt(v As XAttribute, Optional dflt As Single = 0) As Single
            Return If(v Is Nothing, dflt, CSng(CLng(v.Value) / Emu))
        End Function

        Private Function ReadXml(part As OpenXmlPart) As XElement
            Using s = part.GetStream(FileMode.Open, FileAccess.Read)
                Return XDocument.Load(s).Root
            End Using
        End Function

        Private Sub WriteXml(part As OpenXmlPart, root As XElement)
            Using s = part.GetStream(FileMode.Create, FileAccess.Write)
                Call New XDocument(New XDeclaration("1.0", "UTF-8", "yes"), root).Save(s)
            End Using
        End Sub

        Private Function Root(name As XName) As XElement
            Return New XElement(name, New XAttribute(XNamespace.Xmlns + "a", NsA), New XAttribute(XNamespace.Xmlns + "r", NsR), New XAttribute(XNamespace.Xmlns + "p", NsP))
        End Function

        ' ---------------------------------------------------------------- writing

        Public Sub Save(pres As _Presentation, path As String)
            If File.Exists(path) Then File.Delete(path)
            Using doc = PresentationDocument.Create(path, DocumentFormat.OpenXml.PresentationDocumentType.Presentation)
                Dim pp = doc.AddPresentationPart()
                Dim core = doc.AddCoreFilePropertiesPart()
                Dim cp As XNamespace = "http://schemas.openxmlformats.org/package/2006/metadata/core-properties"
                Dim dc As XNamespace = "http://purl.org/dc/elements/1.1/", dct As XNamespace = "http://purl.org/dc/terms/"
                Dim xsi As XNamespace = "http://www.w3.org/2001/XMLSchema-instance"
                Dim now = DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ssZ")
                ' The title is always the file name and the creator the operating-system user.
                ' PowerPoint takes these from the document's own properties and the Office user
                ' name.
                WriteXml(core, New XElement(cp + "coreProperties", New XAttribute(XNamespace.Xmlns + "cp", cp), New XAttribute(XNamespace.Xmlns + "dc", dc),
                    New XAttribute(XNamespace.Xmlns + "dcterms", dct), New XAttribute(XNamespace.Xmlns + "xsi", xsi),
                    New XElement(dc + "title", System.IO.Path.GetFileNameWithoutExtension(path)), New XElement(dc + "creator", Environment.UserName),
                    New XElement(dct + "created", New XAttribute(xsi + "type", "dcterms:W3CDTF"), now),
                    New XElement(dct + "modified", New XAttribute(xsi + "type", "dcterms:W3CDTF"), now)))
                Dim masterPart = pp.AddNewPart(Of SlideMasterPart)()
                Dim themePart = masterPart.AddNewPart(Of ThemePart)()
                pp.AddPart(themePart)
                WriteXml(themePart, ThemeXml(pres))
                Dim layoutParts As New Dictionary(Of CustomLayout, SlideLayoutPart)
                Dim layoutIds As New XElement(NsP + "sldLayoutIdLst")
                Dim nextId = 2147483649L
                For Each l As CustomLayout In pres.SlideMaster.CustomLayouts.InnerList
                    Dim lp = masterPart.AddNewPart(Of SlideLayoutPart)()
                    lp.AddPart(masterPart)
                    layoutParts(l) = lp
                    WriteXml(lp, SlideXml("sldLayout", l.Shapes, Nothing, lp, l.Name))
                    layoutIds.Add(New XElement(NsP + "sldLayoutId", New XAttribute("id", nextId), New XAttribute(NsR + "id", masterPart.GetIdOfPart(lp))))
                    nextId += 1
                Next
                Dim master = Root(NsP + "sldMaster")
                Dim cSld = SlideXml("sldMaster", pres.SlideMaster.Shapes, Nothing, masterPart, Nothing).Element(NsP + "cSld")
                ' The master background is always written as the theme's bg1 reference, whatever
                ' the model's master holds. PowerPoint writes the master's own background.
                cSld.AddFirst(New XElement(NsP + "bg", New XElement(NsP + "bgRef", New XAttribute("idx", 1001), New XElement(NsA + "schemeClr", New XAttribute("val", "bg1")))))
                ' The colour map is always the standard one, with bg1 on lt1, tx1 on dk1 and each
                ' accent on itself, rather than whatever map the master has as in PowerPoint.
                Dim clrMap = New XElement(NsP + "clrMap", {"bg1", "lt1", "tx1", "dk1", "bg2", "lt2", "tx2", "dk2", "accent1", "accent1", "accent2", "accent2",
                    "accent3", "accent3", "accent4", "accent4", "accent5", "accent5", "accent6", "accent6", "hlink", "hlink", "folHlink", "folHlink"}.
                    Select(Function(x, i) New With {x, i}).Where(Function(o) o.i Mod 2 = 0).Select(Function(o) New XAttribute(o.x, {"lt1", "dk1", "lt2", "dk2", "accent1", "accent2", "accent3", "accent4", "accent5", "accent6", "hlink", "folHlink"}(o.i \ 2))))
                master.Add(cSld, clrMap, layoutIds)
                WriteXml(masterPart, master)

                Dim slideIds As New XElement(NsP + "sldIdLst")
                Dim notesMaster As NotesMasterPart = Nothing
                For Each s As Slide In pres.Slides.InnerList
                    Dim sp = pp.AddNewPart(Of SlidePart)()
                    Dim layout = If(s.CustomLayout IsNot Nothing AndAlso layoutParts.ContainsKey(s.CustomLayout), s.CustomLayout, pres.LayoutByName(If(s.CustomLayout?.Name, "Blank")))
                    If Not layoutParts.ContainsKey(layout) Then layout = layoutParts.Keys.First()
                    sp.AddPart(layoutParts(layout))
                    Dim sx = SlideXml("sld", s.Shapes, s.Tags, sp, Nothing)
                    If s.SlideShowTransition.Hidden = MsoTriState.msoTrue Then sx.SetAttributeValue("show", 0)
                    WriteXml(sp, sx)
                    If s.Notes IsNot Nothing Then
                        If notesMaster Is Nothing Then
                            notesMaster = pp.AddNewPart(Of NotesMasterPart)()
                            WriteXml(notesMaster.AddNewPart(Of ThemePart)(), ThemeXml(pres))
                            Dim nm = Root(NsP + "notesMaster")
                            ' The notes master is written with an empty shape tree, unlike
                            ' PowerPoint's, which holds its header, slide image, body, footer and
                            ' other placeholders.
                            nm.Add(SlideXml("notes", New Shapes, Nothing, notesMaster, Nothing).Element(NsP + "cSld"), New XElement(clrMap))
                            WriteXml(notesMaster, nm)
                        End If
                        Dim np = sp.AddNewPart(Of NotesSlidePart)()
                        np.AddPart(sp)
                        np.AddPart(notesMaster)
                        Dim nx = SlideXml("notes", s.Notes.Shapes, Nothing, np, Nothing)
                        nx.Descendants(NsP + "ph").Where(Function(ph) CStr(ph.Attribute("type")) = "title").ToList().ForEach(Sub(ph) ph.SetAttributeValue("type", "sldImg"))
                        WriteXml(np, nx)
                    End If
                    slideIds.Add(New XElement(NsP + "sldId", New XAttribute("id", s.SlideID), New XAttribute(NsR + "id", pp.GetIdOfPart(sp))))
                Next
                Dim presXml = Root(NsP + "presentation")
                presXml.Add(New XElement(NsP + "sldMasterIdLst", New XElement(NsP + "sldMasterId", New XAttribute("id", 2147483648L), New XAttribute(NsR + "id", pp.GetIdOfPart(masterPart)))))
                If notesMaster IsNot Nothing Then presXml.Add(New XElement(NsP + "notesMasterIdLst", New XElement(NsP + "notesMasterId", New XAttribute(NsR + "id", pp.GetIdOfPart(notesMaster)))))
                If slideIds.HasElements Then presXml.Add(slideIds)
                presXml.Add(New XElement(NsP + "sldSz", New XAttribute("cx", E(pres.PageSetup.SlideWidth)), New XAttribute("cy", E(pres.PageSetup.SlideHeight))),
                            New XElement(NsP + "notesSz", New XAttribute("cx", 6858000), New XAttribute("cy", 9144000)))
                Dim tags = TagsXml(pres.Tags, pp)
                If tags IsNot Nothing Then presXml.Add(New XElement(NsP + "custDataLst", tags))
                Dim sections = pres.SectionProperties.ToXml()
                If sections IsNot Nothing Then presXml.Add(New XElement(NsP + "extLst", sections))
                WriteXml(pp, presXml)
                If pres.ExtraColors.Count > 0 Then
                    Dim props = Root(NsP + "presentationPr")
                    props.Add(New XElement(NsP + "clrMru", pres.ExtraColors.Cast(Of Integer).Select(Function(c) New XElement(NsA + "srgbClr", New XAttribute("val", RgbToHex(c))))))
                    WriteXml(pp.AddNewPart(Of PresentationPropertiesPart)(), props)
                End If
            End Using
        End Sub

        Private Function ThemeXml(pres As _Presentation) As XElement
            Dim scheme = pres.SlideMaster.Theme.ThemeColorScheme
            Dim fonts = pres.SlideMaster.Theme.ThemeFontScheme
            Dim clr As New XElement(NsA + "clrScheme", New XAttribute("name", "Office"))
            For i = 1 To 12
                clr.Add(New XElement(NsA + SchemeNames(i - 1), New XElement(NsA + "srgbClr", New XAttribute("val", RgbToHex(scheme.Colors(CType(i, MsoThemeColorSchemeIndex)).RGB)))))
            Next
            ' East Asian and complex-script theme fonts are always written empty, so only the
            ' Latin major and minor faces survive a save.
            Dim fontEl = Function(n As String, face As String) New XElement(NsA + n, New XElement(NsA + "latin", New XAttribute("typeface", face)),
                New XElement(NsA + "ea", New XAttribute("typeface", "")), New XElement(NsA + "cs", New XAttribute("typeface", "")))
            Dim solid = Function() New XElement(NsA + "solidFill", New XElement(NsA + "schemeClr", New XAttribute("val", "phClr")))
            Dim line = Function(w As Integer) New XElement(NsA + "ln", New XAttribute("w", w), solid())
            Dim three = Function(f As Func(Of XElement)) {f(), f(), f()}
            ' The format scheme is a fixed minimum: three solid phClr fills and background fills,
            ' lines of three fixed widths and empty effects. The colour and font schemes are
            ' always named Office, where PowerPoint writes the theme's own styles and names.
            Return New XElement(NsA + "theme", New XAttribute(XNamespace.Xmlns + "a", NsA), New XAttribute("name", pres.Designs.Item(1).Name),
                New XElement(NsA + "themeElements", clr,
                    New XElement(NsA + "fontScheme", New XAttribute("name", "Office"),
                        fontEl("majorFont", fonts.MajorFont(MsoFontLanguageIndex.msoThemeLatin).Name),
                        fontEl("minorFont", fonts.MinorFont(MsoFontLanguageIndex.msoThemeLatin).Name)),
                    New XElement(NsA + "fmtScheme", New XAttribute("name", "Office"),
                        New XElement(NsA + "fillStyleLst", three(solid)),
                        New XElement(NsA + "lnStyleLst", line(6350), line(12700), line(19050)),
                        New XElement(NsA + "effectStyleLst", three(Function() New XElement(NsA + "effectStyle", New XElement(NsA + "effectLst")))),
                        New XElement(NsA + "bgFillStyleLst", three(solid)))))
        End Function

        Private Function SlideXml(kind As String, shapes As Shapes, tags As Tags, part As OpenXmlPart, layoutName As String) As XElement
            Dim tree = New XElement(NsP + "spTree",
                New XElement(NsP + "nvGrpSpPr", New XElement(NsP + "cNvPr", New XAttribute("id", 1), New XAttribute("name", "")), New XElement(NsP + "cNvGrpSpPr"), New XElement(NsP + "nvPr")),
                New XElement(NsP + "grpSpPr", New XElement(NsA + "xfrm", New XElement(NsA + "off", New XAttribute("x", 0), New XAttribute("y", 0)),
                    New XElement(NsA + "ext", New XAttribute("cx", 0), New XAttribute("cy", 0)), New XElement(NsA + "chOff", New XAttribute("x", 0), New XAttribute("y", 0)),
                    New XElement(NsA + "chExt", New XAttribute("cx", 0), New XAttribute("cy", 0)))))
            For Each s In shapes.Items
                tree.Add(WithLocks(ShapeXml(s, part), s))
            Next
            Dim cSld = New XElement(NsP + "cSld", tree)
            If layoutName IsNot Nothing Then cSld.SetAttributeValue("name", layoutName)
            Dim t = If(tags Is Nothing, Nothing, TagsXml(tags, part))
            If t IsNot Nothing Then cSld.Add(New XElement(NsP + "custDataLst", t))
            Dim r = Root(NsP + kind)
            r.Add(cSld)
            If kind <> "sldMaster" Then r.Add(New XElement(NsP + "clrMapOvr", New XElement(NsA + "masterClrMapping")))
            Return r
        End Function

        ''' <summary>A p:tags element pointing at a new user-tags part of part (Nothing when there are no tags).</summary>
        Private Function TagsXml(tags As Tags, part As OpenXmlPart) As XElement
            If tags.Count = 0 Then Return Nothing
            Dim tp = part.AddNewPart(Of UserDefinedTagsPart)()
            Dim lst = Root(NsP + "tagLst")
            For i = 1 To tags.Count
                lst.Add(New XElement(NsP + "tag", New XAttribute("name", tags.Name(i)), New XAttribute("val", tags.Value(i))))
            Next
            WriteXml(tp, lst)
            Return New XElement(NsP + "tags", New XAttribute(NsR + "id", part.GetIdOfPart(tp)))
        End Function

        Private Function ColorXml(c As ColorFormat, Optional transparency As Single = 0) As XElement
            Dim d = c.All()(0)
            Dim el As XElement
            If d.ThemeColor > 0 AndAlso d.ThemeColor <= 16 Then
                el = New XElement(NsA + "schemeClr", New XAttribute("val", SchemeNames(d.ThemeColor - 1)))
            Else
                el = New XElement(NsA + "srgbClr", New XAttribute("val", RgbToHex(d.RGB)))
            End If
            Dim b = If(d.Brightness <> 0, d.Brightness, d.TintAndShade)
            If b > 0 Then
                el.Add(New XElement(NsA + "lumMod", New XAttribute("val", CInt((1 - b) * 100000))), New XElement(NsA + "lumOff", New XAttribute("val", CInt(b * 100000))))
            ElseIf b < 0 Then
                el.Add(New XElement(NsA + "lumMod", New XAttribute("val", CInt((1 + b) * 100000))))
            End If
            If transparency > 0 Then el.Add(New XElement(NsA + "alpha", New XAttribute("val", CInt((1 - transparency) * 100000))))
            Return el
        End Function

        Private Function FillXml(f As FillFormat) As XElement
            If f.Visible = MsoTriState.msoFalse Then Return New XElement(NsA + "noFill")
            Select Case f.Type
                Case MsoFillType.msoFillPatterned
                    Return New XElement(NsA + "pattFill", New XAttribute("prst", Patterns(f.Pattern - 1)),
                        New XElement(NsA + "fgClr", ColorXml(f.ForeColor)), New XElement(NsA + "bgClr", ColorXml(f.BackColor)))
                Case MsoFillType.msoFillGradient
                    Dim stops = f.GradientStops.Items.Select(Function(g) New XElement(NsA + "gs", New XAttribute("pos", CInt(g.Position * 100000)), ColorXml(g.Color.Inner, g.Transparency)))
                    Dim path = CInt(f.GradientStyle) - 5
                    ' No gradient variant is written. A path gradient always centres its fill
                    ' rectangle, and a linear one keeps only its angle, whereas PowerPoint places
                    ' the rectangle by the chosen variant.
                    Dim way = If(path >= 0 AndAlso path < GradientPaths.Length,
                        New XElement(NsA + "path", New XAttribute("path", GradientPaths(path)), New XElement(NsA + "fillToRect", {"l", "t", "r", "b"}.Select(Function(n) New XAttribute(n, 50000)))),
                        New XElement(NsA + "lin", New XAttribute("ang", CLng(f.GradientAngle * 60000)), New XAttribute("scaled", 0)))
                    Return New XElement(NsA + "gradFill", New XAttribute("rotWithShape", 1), New XElement(NsA + "gsLst", stops), way)
            End Select
            Return New XElement(NsA + "solidFill", ColorXml(f.ForeColor, f.Transparency))
        End Function

        Private Function LineXml(l As LineFormat, name As String) As XElement
            If l.Visible = MsoTriState.msoFalse Then Return New XElement(NsA + name, New XElement(NsA + "noFill"))
            Dim el = New XElement(NsA + name, New XAttribute("w", E(l.Weight)), New XElement(NsA + "solidFill", ColorXml(l.ForeColor)))
            If CInt(l.DashStyle) > 1 AndAlso CInt(l.DashStyle) < Dashes.Length Then el.Add(New XElement(NsA + "prstDash", New XAttribute("val", Dashes(l.DashStyle))))
            If CInt(l.BeginArrowheadStyle) > 1 AndAlso CInt(l.BeginArrowheadStyle) < Arrows.Length Then el.Add(New XElement(NsA + "headEnd", New XAttribute("type", Arrows(l.BeginArrowheadStyle))))
            If CInt(l.EndArrowheadStyle) > 1 AndAlso CInt(l.EndArrowheadStyle) < Arrows.Length Then el.Add(New XElement(NsA + "tailEnd", New XAttribute("type", Arrows(l.EndArrowheadStyle))))
            Return el
        End Function

        Private Function Xfrm(s As Shape, Optional ns As XNamespace = Nothing) As XElement
            Dim x = New XElement(If(ns, NsA) + "xfrm",
                New XElement(NsA + "off", New XAttribute("x", E(s.Left)), New XAttribute("y", E(s.Top))),
                New XElement(NsA + "ext", New XAttribute("cx", E(s.Width)), New XAttribute("cy", E(s.Height))))
            If s.Rotation <> 0 Then x.SetAttributeValue("rot", CLng(s.Rotation * 60000))
            If s.HFlip Then x.SetAttributeValue("flipH", 1)
            If s.VFlip Then x.SetAttributeValue("flipV", 1)
            Return x
        End Function

        Private Function NvPr(s As Shape, part As OpenXmlPart) As XElement
            Dim nv = New XElement(NsP + "nvPr")
            If s.Type = MsoShapeType.msoPlaceholder Then
                Dim ph = New XElement(NsP + "ph")
                Dim t = CInt(s.PlaceholderFormat.Type)
                If Placeholders.ContainsKey(t) Then ph.SetAttributeValue("type", Placeholders(t))
                ' The placeholder's idx is the shape's own id, so it need not match the idx of the
                ' layout placeholder it belongs to, as PowerPoint's inheritance by idx expects.
                If t <> 1 AndAlso t <> 3 Then ph.SetAttributeValue("idx", s.Id)
                nv.Add(ph)
            End If
            Dim tags = TagsXml(s.Tags, part)
            If tags IsNot Nothing Then nv.Add(New XElement(NsP + "custDataLst", tags))
            Return nv
        End Function

        Private Function CNvPr(s As Shape) As XElement
            Return New XElement(NsP + "cNvPr", New XAttribute("id", s.Id), New XAttribute("name", If(s.Name, "")))
        End Function

        Private Function ShapeXml(s As Shape, part As OpenXmlPart) As XElement
            Select Case s.Type
                Case MsoShapeType.msoGroup
                    Dim x = Xfrm(s)
                    x.Add(New XElement(NsA + "chOff", New XAttribute("x", E(s.Left)), New XAttribute("y", E(s.Top))),
                          New XElement(NsA + "chExt", New XAttribute("cx", E(s.Width)), New XAttribute("cy", E(s.Height))))
                    Dim g = New XElement(NsP + "grpSp", New XElement(NsP + "nvGrpSpPr", CNvPr(s), New XElement(NsP + "cNvGrpSpPr"), NvPr(s, part)), New XElement(NsP + "grpSpPr", x))
                    For Each c In s.Children
                        g.Add(ShapeXml(c, part))
                    Next
                    Return g
                Case MsoShapeType.msoLine
                    Dim cxn = New XElement(NsP + "cNvCxnSpPr")
                    Dim cf = s.ConnectorFormat
                    If cf.BeginConnected = MsoTriState.msoTrue Then cxn.Add(New XElement(NsA + "stCxn", New XAttribute("id", cf.BeginId), New XAttribute("idx", cf.BeginSite - 1)))
                    If cf.EndConnected = MsoTriState.msoTrue Then cxn.Add(New XElement(NsA + "endCxn", New XAttribute("id", cf.EndId), New XAttribute("idx", cf.EndSite - 1)))
                    Return New XElement(NsP + "cxnSp", New XElement(NsP + "nvCxnSpPr", CNvPr(s), cxn, NvPr(s, part)),
                        New XElement(NsP + "spPr", Xfrm(s), New XElement(NsA + "prstGeom", New XAttribute("prst", If(s.PresetName, "line")), New XElement(NsA + "avLst")), LineXml(s.Line, "ln")))
                Case MsoShapeType.msoTable
                    Return TableXml(s, part)
                Case MsoShapeType.msoPicture
                    ' A picture is embedded only while its source file still exists; otherwise it
                    ' falls through and is written as an autoshape. An extension other than PNG,
                    ' GIF or BMP is declared as JPEG, whereas PowerPoint keeps the image and
                    ' format it embedded.
                    If s.PictureFile IsNot Nothing AndAlso File.Exists(s.PictureFile) Then
                        Dim ext = Path.GetExtension(s.PictureFile).ToLowerInvariant()
                        Dim ip = DirectCast(part, Object).AddImagePart(If(ext = ".png", ImagePartType.Png, If(ext = ".gif", ImagePartType.Gif, If(ext = ".bmp", ImagePartType.Bmp, ImagePartType.Jpeg))))
                        Using fs = File.OpenRead(s.PictureFile)
                            ip.FeedData(fs)
                        End Using
                        Return New XElement(NsP + "pic", New XElement(NsP + "nvPicPr", CNvPr(s), New XElement(NsP + "cNvPicPr", New XElement(NsA + "picLocks", New XAttribute("noChangeAspect", 1))), NvPr(s, part)),
                            New XElement(NsP + "blipFill", New XElement(NsA + "blip", New XAttribute(NsR + "embed", part.GetIdOfPart(ip))), New XElement(NsA + "stretch", New XElement(NsA + "fillRect"))),
                            New XElement(NsP + "spPr", Xfrm(s), New XElement(NsA + "prstGeom", New XAttribute("prst", "rect"), New XElement(NsA + "avLst"))))
                    End If
            End Select
            Dim prst = If(Presets.ContainsKey(CInt(s.AutoShapeType)), Presets(CInt(s.AutoShapeType)), If(s.PresetName, "rect"))
            Dim av = New XElement(NsA + "avLst")
            For i = 1 To If(s.Adjustments.Changed, s.Adjustments.Count, 0)
                av.Add(New XElement(NsA + "gd", New XAttribute("name", If(s.Adjustments.Count = 1, "adj", "adj" & i)), New XAttribute("fmla", "val " & CLng(s.Adjustments(i) * 100000))))
            Next
            Dim spPr = New XElement(NsP + "spPr")
            ' A placeholder that is not on a slide gets no frame, so layout and master
            ' placeholders lose their positions in the file. PowerPoint writes them, and slides
            ' inherit from them.
            If s.Type <> MsoShapeType.msoPlaceholder OrElse TypeOf s.ParentObject Is _Slide Then spPr.Add(Xfrm(s))
            spPr.Add(If(s.Nodes.Count > 0, FreeformXml(s), New XElement(NsA + "prstGeom", New XAttribute("prst", prst), av)), FillXml(s.Fill), LineXml(s.Line, "ln"))
            Dim rf = s.Reflection
            ' Only the reflection's size, blur, transparency and offset come from the model; its
            ' other settings are always written as the same fixed values.
            If rf.Size > 0 Then spPr.Add(New XElement(NsA + "effectLst", New XElement(NsA + "reflection", New XAttribute("blurRad", E(rf.Blur)),
                New XAttribute("stA", CInt((1 - rf.Transparency) * 100000)), New XAttribute("endPos", CInt(rf.Size * 1000)), New XAttribute("dist", E(rf.Offset)),
                New XAttribute("dir", 5400000), New XAttribute("sy", -100000), New XAttribute("algn", "bl"), New XAttribute("rotWithShape", 0))))
            ' Only the top bevel is written, and the extrusion depth only alongside it, so a shape
            ' with depth but no top bevel loses its depth on save.
            If s.ThreeD.BevelTopType > 1 Then spPr.Add(New XElement(NsA + "sp3d", New XAttribute("extrusionH", E(s.ThreeD.Depth)),
                New XElement(NsA + "bevelT", New XAttribute("prst", Bevels(s.ThreeD.BevelTopType - 2)))))
            Dim cNvSpPr = New XElement(NsP + "cNvSpPr")
            If s.Type = MsoShapeType.msoTextBox Then cNvSpPr.SetAttributeValue("txBox", 1)
            Dim sp = New XElement(NsP + "sp", New XElement(NsP + "nvSpPr", CNvPr(s), cNvSpPr, NvPr(s, part)), spPr)
            If s.HasTextFrame = MsoTriState.msoTrue Then sp.Add(TextXml(s, NsP))
            Return sp
        End Function

        ''' <summary>The shape's element with the locks the file it was read from gave it (PowerPoint keeps them).</summary>
        Private Function WithLocks(x As XElement, s As Shape) As XElement
            If s.Locks Is Nothing Then Return x
            Dim properties = x.Elements().First().Elements().ElementAt(1)
            properties.Elements().Where(Function(e) e.Name.LocalName.EndsWith("Locks")).Remove()
            properties.AddFirst(New XElement(s.Locks))
            Return x
        End Function

        ''' <summary>The freeform's nodes as one path in its frame: a line to each node, a curve through its two control points;
        ''' closed when the last node is back at the first.</summary>
        Private Function FreeformXml(s As Shape) As XElement
            Dim w = E(s.Width), h = E(s.Height), nodes = s.Nodes.Items
            Dim pt = Function(n As ShapeNode) New XElement(NsA + "pt", New XAttribute("x", CLng(n.FX * w)), New XAttribute("y", CLng(n.FY * h)))
            Dim path = New XElement(NsA + "path", New XAttribute("w", w), New XAttribute("h", h), New XElement(NsA + "moveTo", pt(nodes(0))))
            Dim i = 1
            While i < nodes.Count
                If nodes(i).SegmentType = MsoSegmentType.msoSegmentCurve Then
                    path.Add(New XElement(NsA + "cubicBezTo", pt(nodes(i)), pt(nodes(i + 1)), pt(nodes(i + 2))))
                    i += 3
                Else
                    path.Add(New XElement(NsA + "lnTo", pt(nodes(i))))
                    i += 1
                End If
            End While
            If nodes.Count > 1 AndAlso nodes(0).FX = nodes.Last().FX AndAlso nodes(0).FY = nodes.Last().FY Then path.Add(New XElement(NsA + "close"))
            Return New XElement(NsA + "custGeom", New XElement(NsA + "pathLst", path))
        End Function

        Private Function TextXml(s As Shape, ns As XNamespace) As XElement
            Dim tf = s.TextFrame
            Dim body = New XElement(NsA + "bodyPr", New XAttribute("wrap", If(tf.WordWrap = MsoTriState.msoFalse, "none", "square")), New XAttribute("rtlCol", 0))
            ' Vertical anchoring is not kept: autoshapes are always centred and other shapes take
            ' the default, whatever the frame's own setting.
            If s.Type = MsoShapeType.msoAutoShape Then body.SetAttributeValue("anchor", "ctr")
            Dim tx = New XElement(ns + "txBody", body, New XElement(NsA + "lstStyle"))
            Dim store = s.TextStore
            Dim paras = store.Units(TextUnit.Paragraph, 0, store.Text.Length)
            If paras.Count = 0 Then paras.Add({0, 0})
            For pi = 0 To paras.Count - 1
                Dim pf = store.Paras(Math.Min(pi, store.Paras.Count - 1))
                Dim pPr = New XElement(NsA + "pPr")
                If pf.IndentLevel > 1 Then pPr.SetAttributeValue("lvl", pf.IndentLevel - 1)
                If pf.Alignment >= 1 AndAlso pf.Alignment < Aligns.Length Then pPr.SetAttributeValue("algn", Aligns(pf.Alignment))
                If Not pf.BulletVisible Then
                    pPr.Add(New XElement(NsA + "buNone"))
                ElseIf pf.BulletType = 2 Then
                    ' Numbered bullets are always written as arabic numbers with a period,
                    ' dropping the numbering style and start value that PowerPoint keeps.
                    pPr.Add(New XElement(NsA + "buAutoNum", New XAttribute("type", "arabicPeriod")))
                Else
                    pPr.Add(New XElement(NsA + "buFont", New XAttribute("typeface", pf.BulletFont.Name)), New XElement(NsA + "buChar", New XAttribute("char", ChrW(pf.BulletChar))))
                End If
                If pf.Tabs.Length > 0 Then pPr.Add(New XElement(NsA + "tabLst", pf.Tabs.Select(Function(t) New XElement(NsA + "tab", New XAttribute("pos", E(t(0))), New XAttribute("algn", TabAligns(CInt(t(1))))))))
                Dim p = New XElement(NsA + "p", pPr)
                Dim pStart = paras(pi)(0), pLen = paras(pi)(1)
                If pLen > 0 AndAlso store.Text(pStart + pLen - 1) = vbCr Then pLen -= 1
                For Each run In store.Units(TextUnit.Run, pStart, pLen)
                    Dim t = store.Text.Substring(run(0), run(1)).TrimEnd(vbCr(0))
                    Dim parts = t.Split(Chr(11))
                    For k = 0 To parts.Length - 1
                        If k > 0 Then p.Add(New XElement(NsA + "br", RunPr(store.Formats(run(0)), "rPr")))
                        If parts(k) <> "" Then p.Add(New XElement(NsA + "r", RunPr(store.Formats(run(0)), "rPr"), New XElement(NsA + "t", parts(k))))
                    Next
                Next
                Dim endFmt = If(pStart + pLen > 0 AndAlso pLen > 0, store.Formats(pStart + pLen - 1), store.FormatAt(pStart))
                p.Add(RunPr(endFmt, "endParaRPr"))
                tx.Add(p)
            Next
            Return tx
        End Function

        ''' <summary>
        ''' Every run, break and paragraph end gets an explicit language (English US when none is
        ''' set), size, colour and Latin face. Nothing is left to inherit from the placeholder,
        ''' layout or master, as PowerPoint's own files often do.
        ''' </summary>
        Private Function RunPr(f As CharFormat, name As String) As XElement
            Dim lang = If(f.Extra.ContainsKey("LanguageID"), CInt(f.Extra("LanguageID")), CInt(MsoLanguageID.msoLanguageIDEnglishUS))
            Dim r = New XElement(NsA + name, New XAttribute("lang", Globalization.CultureInfo.GetCultureInfo(lang).Name), New XAttribute("sz", CInt(f.Size * 100)))
            If f.Bold Then r.SetAttributeValue("b", 1)
            If f.Italic Then r.SetAttributeValue("i", 1)
            If f.Underline Then r.SetAttributeValue("u", "sng")
            r.Add(New XElement(NsA + "solidFill", ColorXml(New ColorFormat With {.Targets = Function() New List(Of ColorData) From {f.Color}})))
            r.Add(New XElement(NsA + "latin", New XAttribute("typeface", f.Name)))
            Return r
        End Function

        Private Function TableXml(s As Shape, part As OpenXmlPart) As XElement
            Dim t = s.TableValue
            Dim tblPr = New XElement(NsA + "tblPr")
            If t.FirstRow Then tblPr.SetAttributeValue("firstRow", 1)
            If t.LastRow Then tblPr.SetAttributeValue("lastRow", 1)
            If t.FirstCol Then tblPr.SetAttributeValue("firstCol", 1)
            If t.LastCol Then tblPr.SetAttributeValue("lastCol", 1)
            If t.HorizBanding Then tblPr.SetAttributeValue("bandRow", 1)
            If t.VertBanding Then tblPr.SetAttributeValue("bandCol", 1)
            If Not String.IsNullOrEmpty(t.Style.Id) Then tblPr.Add(New XElement(NsA + "tableStyleId", t.Style.Id))
            Dim grid = New XElement(NsA + "tblGrid", t.Columns.InnerList.Cast(Of Column)().Select(Function(c) New XElement(NsA + "gridCol", New XAttribute("w", E(c.Width)))))
            Dim tbl = New XElement(NsA + "tbl", tblPr, grid)
            For r = 0 To t.Grid.Count - 1
                Dim tr = New XElement(NsA + "tr", New XAttribute("h", E(DirectCast(t.Rows.InnerList(r), Row).Height)))
                For c = 0 To t.Grid(r).Count - 1
                    Dim cell = t.Grid(r)(c)
                    Dim tcPr = New XElement(NsA + "tcPr")
                    For Each b In {New With {.n = "lnL", .t = PpBorderType.ppBorderLeft}, New With {.n = "lnR", .t = PpBorderType.ppBorderRight},
                                   New With {.n = "lnT", .t = PpBorderType.ppBorderTop}, New With {.n = "lnB", .t = PpBorderType.ppBorderBottom}}
                        tcPr.Add(LineXml(cell.Borders(b.t), b.n))
                    Next
                    tcPr.Add(FillXml(cell.Shape.Fill))
                    Dim tc = New XElement(NsA + "tc", TextXml(cell.Shape, NsA), tcPr)
                    ' A merged block: its first cell spans it, the others are merged into their left or upper neighbour.
                    Dim root = If(cell.MergedInto, cell)
                    Dim cols = t.Grid(r).Where(Function(x) x.MergedInto Is cell).Count(), rows = t.Grid.Where(Function(x) x(c).MergedInto Is cell).Count()
                    If cols > 0 Then tc.SetAttributeValue("gridSpan", cols + 1)
                    If rows > 0 Then tc.SetAttributeValue("rowSpan", rows + 1)
                    If cell.MergedInto IsNot Nothing AndAlso c > 0 AndAlso If(t.Grid(r)(c - 1).MergedInto, t.Grid(r)(c - 1)) Is root Then tc.SetAttributeValue("hMerge", 1)
                    If cell.MergedInto IsNot Nothing AndAlso r > 0 AndAlso If(t.Grid(r - 1)(c).MergedInto, t.Grid(r - 1)(c)) Is root Then tc.SetAttributeValue("vMerge", 1)
                    tr.Add(tc)
                Next
                tbl.Add(tr)
            Next
            Return New XElement(NsP + "graphicFrame",
                New XElement(NsP + "nvGraphicFramePr", CNvPr(s), New XElement(NsP + "cNvGraphicFramePr", New XElement(NsA + "graphicFrameLocks", New XAttribute("noGrp", 1))), NvPr(s, part)),
                Xfrm(s, NsP),
                New XElement(NsA + "graphic", New XElement(NsA + "graphicData", New XAttribute("uri", "http://schemas.openxmlformats.org/drawingml/2006/table"), tbl)))
        End Function

        ' ---------------------------------------------------------------- reading

        Public Sub Load(pres As _Presentation, path As String)
            Using doc = PresentationDocument.Open(path, False)
                Dim pp = doc.PresentationPart
                Dim presXml = ReadXml(pp)
                Dim sz = presXml.Element(NsP + "sldSz")
                If sz IsNot Nothing Then
                    pres.PageSetup.SlideWidth = Pt(sz.Attribute("cx"))
                    pres.PageSetup.SlideHeight = Pt(sz.Attribute("cy"))
                End If
                ReadTags(presXml.Element(NsP + "custDataLst"), pp, pres.Tags)
                If pp.PresentationPropertiesPart IsNot Nothing Then
                    For Each c In ReadXml(pp.PresentationPropertiesPart).Elements(NsP + "clrMru").Elements(NsA + "srgbClr")
                        pres.ExtraColors.Add(HexToRgb(CStr(c.Attribute("val"))))
                    Next
                End If
                ' One design a presentation here: the master (with its theme and layouts) that the first slide uses, else the first.
                Dim first = presXml.Element(NsP + "sldIdLst")?.Element(NsP + "sldId")
                Dim masterPart = If(If(first Is Nothing, Nothing, DirectCast(pp.GetPartById(CStr(first.Attribute(NsR + "id"))), SlidePart).SlideLayoutPart?.SlideMasterPart),
                                    pp.SlideMasterParts.FirstOrDefault())
                If masterPart IsNot Nothing Then
                    If masterPart.ThemePart IsNot Nothing Then ReadTheme(ReadXml(masterPart.ThemePart), pres)
                    Dim m = pres.SlideMaster
                    ReadTree(ReadXml(masterPart).Element(NsP + "cSld")?.Element(NsP + "spTree"), masterPart, m.Shapes, Nothing)
                    For Each lp In masterPart.SlideLayoutParts
                        Dim lx = ReadXml(lp)
                        Dim name = CStr(lx.Element(NsP + "cSld")?.Attribute("name"))
                        If name Is Nothing Then Continue For
                        Dim exists = m.CustomLayouts.InnerList.Cast(Of CustomLayout)().Any(Function(l) l.Name = name)
                        Dim l2 = pres.LayoutByName(name)
                        Dim own = l2.Shapes.Items.ToList()
                        ReadTree(lx.Element(NsP + "cSld")?.Element(NsP + "spTree"), lp, l2.Shapes, Nothing)
                        ' A layout the presentation has keeps its own placeholders (the file gives them no frame) and takes the file's other shapes.
                        If exists Then l2.Shapes.Items.RemoveAll(Function(s) Not own.Contains(s) AndAlso s.Type = MsoShapeType.msoPlaceholder)
                    Next
                End If
                Dim ids = presXml.Element(NsP + "sldIdLst")
                If ids Is Nothing Then Return
                For Each sid In ids.Elements(NsP + "sldId")
                    Dim sp = DirectCast(pp.GetPartById(CStr(sid.Attribute(NsR + "id"))), SlidePart)
                    Dim lname = If(sp.SlideLayoutPart Is Nothing, "Blank", CStr(ReadXml(sp.SlideLayoutPart).Element(NsP + "cSld")?.Attribute("name")))
                    Dim layout = pres.LayoutByName(If(lname, "Blank"))
                    Dim s = pres.Slides.NewSlide(layout)
                    s.SlideIdValue = CInt(sid.Attribute("id"))
                    pres.NextSlideId = Math.Max(pres.NextSlideId, s.SlideIdValue + 1)
                    pres.Slides.InnerList.Add(s)
                    Dim x = ReadXml(sp)
                    If {"0", "false"}.Contains(CStr(x.Attribute("show"))) Then s.SlideShowTransition.Hidden = MsoTriState.msoTrue
                    ReadTree(x.Element(NsP + "cSld")?.Element(NsP + "spTree"), sp, s.Shapes, layout)
                    ReadTags(x.Element(NsP + "cSld")?.Element(NsP + "custDataLst"), sp, s.Tags)
                    Dim notesBody = If(sp.NotesSlidePart Is Nothing, Nothing, ReadXml(sp.NotesSlidePart).Descendants(NsP + "ph").FirstOrDefault(Function(ph) CStr(ph.Attribute("type")) = "body"))
                    If notesBody IsNot Nothing Then ReadText(notesBody.Parent.Parent.Parent.Element(NsP + "txBody"), s.NotesPage.Shapes.Placeholders(2))
                Next
                pres.SectionProperties.FromXml(presXml)
            End Using
        End Sub

        ''' <summary>Inserts slides slideStart..slideEnd (-1: to the last) of a file after slide index; returns how many.</summary>
        Public Function InsertSlides(pres As _Presentation, path As String, index As Integer, slideStart As Integer, slideEnd As Integer) As Integer
            Dim src As New Presentation
            src.InitDefaults()
            Load(src, path)
            Dim last = If(slideEnd < 1, src.Slides.Count, Math.Min(slideEnd, src.Slides.Count))
            Dim pos = index + 1
            Dim n = 0
            For i = Math.Max(1, slideStart) To last
                Dim s = src.Slides.Item(i).CopyInto(pres.Slides)
                pres.Slides.Insert(pos, s)
                pos += 1
                n += 1
            Next
            Return n
        End Function

        Private Sub ReadTheme(x As XElement, pres As _Presentation)
            Dim clr = x.Descendants(NsA + "clrScheme").FirstOrDefault()
            If clr IsNot Nothing Then
                For i = 1 To 12
                    Dim el = clr.Element(NsA + SchemeNames(i - 1))
                    Dim v = el?.Elements().FirstOrDefault()
                    Dim hex = If(v Is Nothing, Nothing, If(CStr(v.Attribute("lastClr")), CStr(v.Attribute("val"))))
                    If hex IsNot Nothing AndAlso hex.Length = 6 Then pres.SlideMaster.Theme.ThemeColorScheme.Colors(CType(i, MsoThemeColorSchemeIndex)).RGB = HexToRgb(hex)
                Next
            End If
            Dim fs = x.Descendants(NsA + "fontScheme").FirstOrDefault()
            If fs IsNot Nothing Then
                Dim mj = CStr(fs.Element(NsA + "majorFont")?.Element(NsA + "latin")?.Attribute("typeface"))
                Dim mn = CStr(fs.Element(NsA + "minorFont")?.Element(NsA + "latin")?.Attribute("typeface"))
                If mj IsNot Nothing Then pres.SlideMaster.Theme.ThemeFontScheme.MajorFont(MsoFontLanguageIndex.msoThemeLatin).Name = mj
                If mn IsNot Nothing Then pres.SlideMaster.Theme.ThemeFontScheme.MinorFont(MsoFontLanguageIndex.msoThemeLatin).Name = mn
            End If
        End Sub

        Private Sub ReadTags(custData As XElement, part As OpenXmlPart, tags As Tags)
            If custData Is Nothing Then Return
            For Each t In custData.Elements(NsP + "tags")
                Dim tp = part.GetPartById(CStr(t.Attribute(NsR + "id")))
                For Each tag In ReadXml(tp).Elements(NsP + "tag")
                    tags.Add(CStr(tag.Attribute("name")), CStr(tag.Attribute("val")))
                Next
            Next
        End Sub

        Private Sub ReadTree(tree As XElement, part As OpenXmlPart, shapes As Shapes, layout As CustomLayout, Optional group As Shape = Nothing)
            If tree Is Nothing Then Return
            For Each el In tree.Elements()
                Dim s = ReadShape(el, part, shapes, layout)
                If s Is Nothing Then Continue For
                If group IsNot Nothing Then
                    shapes.Items.Remove(s)
                    s.ParentGroupShape = group
                    group.Children.Add(s)
                End If
            Next
        End Sub

        Private Function ReadShape(el As XElement, part As OpenXmlPart, shapes As Shapes, layout As CustomLayout) As Shape
            Dim kind = el.Name.LocalName
            If Not {"sp", "cxnSp", "pic", "graphicFrame", "grpSp"}.Contains(kind) Then Return Nothing
            Dim nv = el.Elements().First()
            Dim cNvPr = nv.Element(NsP + "cNvPr")
            Dim nvPr = nv.Element(NsP + "nvPr")
            Dim spPr = If(el.Element(NsP + "spPr"), el.Element(NsP + "grpSpPr"))
            Dim xfrm = If(spPr?.Element(NsA + "xfrm"), el.Element(NsP + "xfrm"))
            Dim s = shapes.NewShape(MsoShapeType.msoAutoShape, MsoAutoShapeType.msoShapeRectangle, "", 0, 0, 0, 0)
            s.IdValue = CInt(cNvPr.Attribute("id"))
            s.Name = CStr(cNvPr.Attribute("name"))
            s.Locks = nv.Elements().ElementAtOrDefault(1)?.Elements().FirstOrDefault(Function(x) x.Name.LocalName.EndsWith("Locks"))
            Dim ph = nvPr?.Element(NsP + "ph")
            If ph IsNot Nothing Then
                s.Type = MsoShapeType.msoPlaceholder
                Dim pt = If(CStr(ph.Attribute("type")), "body")
                Dim kv = Placeholders.FirstOrDefault(Function(p) p.Value = pt)
                ' A placeholder with no type attribute is read as body here, while the schema's
                ' default, which PowerPoint follows, is obj. A type missing from the table becomes
                ' the one mapped to obj.
                s.PlaceholderFormat.Type = CType(If(kv.Value Is Nothing, 7, kv.Key), PpPlaceholderType)
                ' A slide placeholder with no frame of its own takes the frame of the first layout
                ' placeholder of the same type. PowerPoint matches by idx, so here two body
                ' placeholders both get the first one's frame.
                If xfrm Is Nothing AndAlso layout IsNot Nothing Then
                    Dim lph = layout.Shapes.Items.FirstOrDefault(Function(x) x.Type = MsoShapeType.msoPlaceholder AndAlso x.PlaceholderFormat.Type = s.PlaceholderFormat.Type)
                    If lph IsNot Nothing Then s.L = lph.L : s.T = lph.T : s.W = lph.W : s.H = lph.H
                End If
            End If
            If xfrm IsNot Nothing Then
                s.L = Pt(xfrm.Element(NsA + "off")?.Attribute("x")) : s.T = Pt(xfrm.Element(NsA + "off")?.Attribute("y"))
                s.W = Pt(xfrm.Element(NsA + "ext")?.Attribute("cx")) : s.H = Pt(xfrm.Element(NsA + "ext")?.Attribute("cy"))
                s.Rotation = If(xfrm.Attribute("rot") Is Nothing, 0, CSng(CLng(xfrm.Attribute("rot").Value) / 60000))
                s.HFlip = CStr(xfrm.Attribute("flipH")) = "1" : s.VFlip = CStr(xfrm.Attribute("flipV")) = "1"
            End If
            ReadTags(nvPr?.Element(NsP + "custDataLst"), part, s.Tags)
            s.Fill.Visible = MsoTriState.msoFalse
            s.Line.Visible = MsoTriState.msoFalse
            Select Case kind
                Case "grpSp"
                    s.Type = MsoShapeType.msoGroup
                    s.AutoShapeType = CType(-2, MsoAutoShapeType)
                    s.HasTextFrame = MsoTriState.msoFalse
                    ReadTree(el, part, shapes, layout, s)
                    Return s
                Case "cxnSp"
                    s.Type = MsoShapeType.msoLine
                    s.AutoShapeType = CType(-2, MsoAutoShapeType)
                    s.Connector = MsoTriState.msoTrue
                    Dim cxn = nv.Element(NsP + "cNvCxnSpPr"), st = cxn?.Element(NsA + "stCxn"), en = cxn?.Element(NsA + "endCxn")
                    If st IsNot Nothing Then s.ConnectorFormat.BeginId = CInt(st.Attribute("id")) : s.ConnectorFormat.BeginSite = CInt(st.Attribute("idx")) + 1
                    If en IsNot Nothing Then s.ConnectorFormat.EndId = CInt(en.Attribute("id")) : s.ConnectorFormat.EndSite = CInt(en.Attribute("idx")) + 1
                Case "pic"
                    s.Type = MsoShapeType.msoPicture
                    s.AutoShapeType = CType(-2, MsoAutoShapeType)
                    Dim rid = CStr(el.Descendants(NsA + "blip").FirstOrDefault()?.Attribute(NsR + "embed"))
                    If rid IsNot Nothing Then
                        Dim ip = part.GetPartById(rid)
                        Dim file = System.IO.Path.Combine(System.IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & System.IO.Path.GetExtension(ip.Uri.OriginalString))
                        Using src = ip.GetStream(FileMode.Open, FileAccess.Read), dst = System.IO.File.Create(file)
                            src.CopyTo(dst)
                        End Using
                        s.PictureFile = file
                    End If
                Case "graphicFrame"
                    Dim tbl = el.Descendants(NsA + "tbl").FirstOrDefault()
                    If tbl IsNot Nothing Then ReadTable(tbl, s)
                    Return s
                Case Else
                    If CStr(nv.Element(NsP + "cNvSpPr")?.Attribute("txBox")) = "1" Then s.Type = MsoShapeType.msoTextBox
                    s.HasTextFrame = MsoTriState.msoTrue
            End Select
            Dim geom = spPr?.Element(NsA + "prstGeom")
            If geom IsNot Nothing Then
                Dim prst = CStr(geom.Attribute("prst"))
                Dim kv = Presets.FirstOrDefault(Function(p) p.Value = prst)
                If s.Type <> MsoShapeType.msoLine Then s.AutoShapeType = CType(If(kv.Value Is Nothing, 1, kv.Key), MsoAutoShapeType)
                If s.Connector = MsoTriState.msoTrue Then s.ConnectorFormat.Type = If(prst.StartsWith("bent"), MsoConnectorType.msoConnectorElbow, MsoConnectorType.msoConnectorStraight)
                If kv.Value Is Nothing Then s.PresetName = prst
                Dim i = 1
                For Each gd In geom.Descendants(NsA + "gd")
                    Dim f = CStr(gd.Attribute("fmla"))
                    If f IsNot Nothing AndAlso f.StartsWith("val ") Then s.Adjustments(i) = CSng(CLng(f.Substring(4)) / 100000)
                    i += 1
                Next
            End If
            Dim custPath = spPr?.Element(NsA + "custGeom")?.Element(NsA + "pathLst")?.Element(NsA + "path")
            If custPath IsNot Nothing Then ReadFreeform(custPath, s)
            ReadFill(FillOf(spPr), s.Fill)
            ReadLine(spPr?.Element(NsA + "ln"), s.Line)
            Dim rf = spPr?.Element(NsA + "effectLst")?.Element(NsA + "reflection")
            If rf IsNot Nothing Then
                s.Reflection.Blur = Pt(rf.Attribute("blurRad")) : s.Reflection.Offset = Pt(rf.Attribute("dist"))
                s.Reflection.Size = CInt(If(CStr(rf.Attribute("endPos")), "100000")) / 1000.0F
                s.Reflection.Transparency = 1 - CInt(If(CStr(rf.Attribute("stA")), "100000")) / 100000.0F
            End If
            Dim sp3d = spPr?.Element(NsA + "sp3d")
            If sp3d IsNot Nothing Then
                s.ThreeD.Depth = Pt(sp3d.Attribute("extrusionH"))
                s.ThreeD.BevelTopType = CType(Array.IndexOf(Bevels, CStr(sp3d.Element(NsA + "bevelT")?.Attribute("prst"))) + 2, MsoBevelType)
            End If
            Dim style = el.Element(NsP + "style")
            ' Style references are resolved to their colour only: a fillRef always gives a solid
            ' fill. PowerPoint applies the theme fill style the reference's index picks, which may
            ' be a gradient or pattern.
            If style IsNot Nothing AndAlso FillOf(spPr) Is Nothing AndAlso kind = "sp" Then
                s.Fill.Visible = MsoTriState.msoTrue : s.Fill.Type = MsoFillType.msoFillSolid
                ReadColor(style.Element(NsA + "fillRef"), s.Fill.ForeColor)
            End If
            If style IsNot Nothing AndAlso spPr?.Element(NsA + "ln") Is Nothing Then
                ' A line from a style reference always gets a weight of one point. PowerPoint
                ' takes the weight from the theme line style that the lnRef index names.
                s.Line.Visible = MsoTriState.msoTrue : s.Line.Weight = 1
                ReadColor(style.Element(NsA + "lnRef"), s.Line.ForeColor)
            End If
            Dim tx = el.Element(NsP + "txBody")
            If tx IsNot Nothing Then ReadText(tx, s)
            Return s
        End Function

        ''' <summary>A custom geometry's path as a freeform's nodes (a closed path ends back at its first node).</summary>
        Private Sub ReadFreeform(path As XElement, s As Shape)
            s.Type = MsoShapeType.msoFreeform
            s.AutoShapeType = MsoAutoShapeType.msoShapeNotPrimitive
            Dim w = If(path.Attribute("w") Is Nothing, E(s.W), CLng(path.Attribute("w"))), h = If(path.Attribute("h") Is Nothing, E(s.H), CLng(path.Attribute("h")))
            For Each seg In path.Elements()
                Dim curve = seg.Name = NsA + "cubicBezTo"
                For Each p In seg.Elements(NsA + "pt")
                    s.Nodes.Add(If(w = 0, 0, CLng(p.Attribute("x")) / w), If(h = 0, 0, CLng(p.Attribute("y")) / h),
                                If(curve, MsoSegmentType.msoSegmentCurve, MsoSegmentType.msoSegmentLine), MsoEditingType.msoEditingCorner)
                Next
            Next
            Dim first = s.Nodes.Items.FirstOrDefault(), last = s.Nodes.Items.LastOrDefault()
            If path.Element(NsA + "close") IsNot Nothing AndAlso first IsNot Nothing AndAlso (first.FX <> last.FX OrElse first.FY <> last.FY) Then
                s.Nodes.Add(first.FX, first.FY, MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner)
            End If
        End Sub

        Private Sub ReadColor(holder As XElement, c As ColorFormat)
            Dim el = holder?.Elements().FirstOrDefault(Function(x) x.Name = NsA + "srgbClr" OrElse x.Name = NsA + "schemeClr" OrElse x.Name = NsA + "sysClr")
            If el Is Nothing Then Return
            Select Case el.Name.LocalName
                Case "schemeClr"
                    Dim i = Array.IndexOf(SchemeNames, CStr(el.Attribute("val")))
                    If i >= 0 Then c.ObjectThemeColor = CType(i + 1, MsoThemeColorIndex)
                Case "sysClr"
                    c.RGB = HexToRgb(If(CStr(el.Attribute("lastClr")), "000000"))
                Case Else
                    c.RGB = HexToRgb(CStr(el.Attribute("val")))
            End Select
            Dim lumMod = el.Element(NsA + "lumMod"), lumOff = el.Element(NsA + "lumOff")
            If lumOff IsNot Nothing Then
                c.Brightness = CSng(CInt(lumOff.Attribute("val")) / 100000)
            ElseIf lumMod IsNot Nothing Then
                c.Brightness = CSng(CInt(lumMod.Attribute("val")) / 100000 - 1)
            End If
        End Sub

        ''' <summary>The fill among the children of spPr or tcPr.</summary>
        Private Function FillOf(holder As XElement) As XElement
            Return holder?.Elements().FirstOrDefault(Function(x) x.Name.Namespace = NsA AndAlso {"noFill", "solidFill", "gradFill", "pattFill"}.Contains(x.Name.LocalName))
        End Function

        Private Function Transparency(el As XElement) As Single
            Dim alpha = el.Descendants(NsA + "alpha").FirstOrDefault()
            Return If(alpha Is Nothing, 0, CSng(1 - CInt(alpha.Attribute("val")) / 100000))
        End Function

        Private Sub ReadFill(el As XElement, f As FillFormat)
            If el Is Nothing Then Return
            If el.Name = NsA + "noFill" Then
                f.Visible = MsoTriState.msoFalse
                Return
            End If
            f.Visible = MsoTriState.msoTrue
            Select Case el.Name.LocalName
                Case "pattFill"
                    f.Type = MsoFillType.msoFillPatterned
                    f.Pattern = CType(Array.IndexOf(Patterns, CStr(el.Attribute("prst"))) + 1, MsoPatternType)
                    ReadColor(el.Element(NsA + "fgClr"), f.ForeColor)
                    ReadColor(el.Element(NsA + "bgClr"), f.BackColor)
                Case "gradFill"
                    ' A file doesn't tell how its gradient was made: it reads as a multi-colour one, of the style its direction matches.
                    f.Type = MsoFillType.msoFillGradient
                    f.GradientColorType = MsoGradientColorType.msoGradientMultiColor
                    f.GradientVariant = 1
                    For Each gs In el.Descendants(NsA + "gs")
                        ReadColor(gs, f.GradientStops.Append(CSng(CInt(gs.Attribute("pos")) / 100000), Transparency(gs)).Color.Inner)
                    Next
                    f.GradientAngle = CSng(CLng(If(CStr(el.Element(NsA + "lin")?.Attribute("ang")), "0")) / 60000)
                    Dim path = CStr(el.Element(NsA + "path")?.Attribute("path"))
                    Dim style = If(path Is Nothing, Array.IndexOf(FillFormat.StyleAngles, CInt(f.GradientAngle)) + 1, Array.IndexOf(GradientPaths, path) + 5)
                    f.GradientStyle = CType(If(style < 1, -2, style), MsoGradientStyle)
                Case Else
                    f.Type = MsoFillType.msoFillSolid
                    ReadColor(el, f.ForeColor)
                    f.Transparency = Transparency(el)
            End Select
        End Sub

        Private Sub ReadLine(ln As XElement, l As LineFormat)
            If ln Is Nothing Then Return
            If ln.Element(NsA + "noFill") IsNot Nothing Then
                l.Visible = MsoTriState.msoFalse
                Return
            End If
            l.Visible = MsoTriState.msoTrue
            l.Weight = Pt(ln.Attribute("w"), 0.75F)
            ReadColor(ln.Element(NsA + "solidFill"), l.ForeColor)
            Dim dash = CStr(ln.Element(NsA + "prstDash")?.Attribute("val"))
            l.DashStyle = CType(If(dash Is Nothing, 1, Math.Max(1, Array.IndexOf(Dashes, dash))), MsoLineDashStyle)
            Dim head = CStr(ln.Element(NsA + "headEnd")?.Attribute("type")), tail = CStr(ln.Element(NsA + "tailEnd")?.Attribute("type"))
            If head IsNot Nothing Then l.BeginArrowheadStyle = CType(Math.Max(1, Array.IndexOf(Arrows, head)), MsoArrowheadStyle)
            If tail IsNot Nothing Then l.EndArrowheadStyle = CType(Math.Max(1, Array.IndexOf(Arrows, tail)), MsoArrowheadStyle)
        End Sub

        Private Sub ReadText(tx As XElement, s As Shape)
            Dim store = s.TextStore
            Dim body = tx.Element(NsA + "bodyPr")
            If CStr(body?.Attribute("wrap")) = "none" Then s.TextFrame.WordWrap = MsoTriState.msoFalse Else s.TextFrame.WordWrap = MsoTriState.msoTrue
            Dim pres = s.FindParent(Of _Presentation)()
            Dim paras = tx.Elements(NsA + "p").ToList()
            Dim text As New System.Text.StringBuilder
            Dim fmts As New List(Of CharFormat)
            Dim pfs As New List(Of ParaFormat)
            Dim dflt = store.EndFormat
            For pi = 0 To paras.Count - 1
                Dim p = paras(pi)
                Dim pf As New ParaFormat
                Dim pPr = p.Element(NsA + "pPr")
                If pPr IsNot Nothing Then
                    If pPr.Attribute("lvl") IsNot Nothing Then pf.IndentLevel = CInt(pPr.Attribute("lvl")) + 1
                    Dim a = Array.IndexOf(Aligns, CStr(pPr.Attribute("algn")))
                    If a > 0 Then pf.Alignment = a
                    If pPr.Element(NsA + "buChar") IsNot Nothing Then
                        pf.BulletVisible = True : pf.BulletType = 1
                        Dim ch = CStr(pPr.Element(NsA + "buChar").Attribute("char"))
                        If Not String.IsNullOrEmpty(ch) Then pf.BulletChar = AscW(ch)
                        Dim bf = CStr(pPr.Element(NsA + "buFont")?.Attribute("typeface"))
                        If bf IsNot Nothing Then pf.BulletFont.Name = bf
                    ElseIf pPr.Element(NsA + "buAutoNum") IsNot Nothing Then
                        pf.BulletVisible = True : pf.BulletType = 2
                    End If
                    pf.Tabs = pPr.Descendants(NsA + "tab").Select(Function(t) New Single() {Pt(t.Attribute("pos")), Math.Max(1, Array.IndexOf(TabAligns, CStr(t.Attribute("algn"))))}).ToArray()
                End If
                ' Where PowerPoint inherits bullets from the layout, the master or its body text
                ' style, this stub turns bullets on for each body placeholder paragraph that names
                ' none.
                If pPr?.Element(NsA + "buNone") Is Nothing AndAlso pPr?.Element(NsA + "buChar") Is Nothing AndAlso pPr?.Element(NsA + "buAutoNum") Is Nothing AndAlso
                   s.Type = MsoShapeType.msoPlaceholder AndAlso s.PlaceholderFormat.Type = PpPlaceholderType.ppPlaceholderBody Then
                    pf.BulletVisible = True : pf.BulletType = 1
                End If
                pfs.Add(pf)
                For Each r In p.Elements()
                    Select Case r.Name.LocalName
                        ' A field is read as its stored text and is saved back as a plain run, so
                        ' slide numbers and dates become fixed text that no longer updates, unlike
                        ' in PowerPoint.
                        Case "r", "fld"
                            Dim t = CStr(r.Element(NsA + "t"))
                            Dim f = ReadRunPr(r.Element(NsA + "rPr"), dflt, pres)
                            text.Append(t)
                            For i = 1 To If(t, "").Length
                                fmts.Add(f.Clone())
                            Next
                        Case "br"
                            text.Append(Chr(11))
                            fmts.Add(ReadRunPr(r.Element(NsA + "rPr"), dflt, pres))
                        Case "endParaRPr"
                            If pi = paras.Count - 1 Then store.EndFormat = ReadRunPr(r, dflt, pres)
                    End Select
                Next
                If pi < paras.Count - 1 Then
                    text.Append(vbCr)
                    fmts.Add(If(fmts.Count > 0, fmts.Last().Clone(), ReadRunPr(p.Element(NsA + "endParaRPr"), dflt, pres)))
                End If
            Next
            store.Text = text.ToString()
            store.Formats.Clear() : store.Formats.AddRange(fmts)
            store.Paras.Clear() : store.Paras.AddRange(If(pfs.Count = 0, New List(Of ParaFormat) From {New ParaFormat}, pfs))
        End Sub

        Private Function ReadRunPr(rPr As XElement, dflt As CharFormat, pres As _Presentation) As CharFormat
            Dim f = dflt.Clone()
            If rPr Is Nothing Then Return f
            If rPr.Attribute("lang") IsNot Nothing Then f.Extra("LanguageID") = Globalization.CultureInfo.GetCultureInfo(CStr(rPr.Attribute("lang"))).LCID
            If rPr.Attribute("sz") IsNot Nothing Then f.Size = CSng(CInt(rPr.Attribute("sz")) / 100)
            If rPr.Attribute("b") IsNot Nothing Then f.Bold = CStr(rPr.Attribute("b")) = "1"
            If rPr.Attribute("i") IsNot Nothing Then f.Italic = CStr(rPr.Attribute("i")) = "1"
            If rPr.Attribute("u") IsNot Nothing Then f.Underline = CStr(rPr.Attribute("u")) <> "none"
            Dim face = CStr(rPr.Element(NsA + "latin")?.Attribute("typeface"))
            If face IsNot Nothing AndAlso pres IsNot Nothing Then
                If face = "+mj-lt" Then face = pres.SlideMaster.Theme.ThemeFontScheme.MajorFont(MsoFontLanguageIndex.msoThemeLatin).Name
                If face = "+mn-lt" Then face = pres.SlideMaster.Theme.ThemeFontScheme.MinorFont(MsoFontLanguageIndex.msoThemeLatin).Name
            End If
            If face IsNot Nothing Then f.Name = face
            Dim fill = rPr.Element(NsA + "solidFill")
            If fill IsNot Nothing Then
                f.Color = New ColorData
                ReadColor(fill, New ColorFormat With {.Targets = Function() New List(Of ColorData) From {f.Color}})
            End If
            Return f
        End Function

        Private Sub ReadTable(tbl As XElement, s As Shape)
            s.Type = MsoShapeType.msoTable
            s.AutoShapeType = CType(-2, MsoAutoShapeType)
            s.HasTextFrame = MsoTriState.msoFalse
            s.HasTable = MsoTriState.msoTrue
            Dim t As New Table With {.ParentObject = s}
            s.TableValue = t
            Dim tblPr = tbl.Element(NsA + "tblPr")
            t.FirstRow = CStr(tblPr?.Attribute("firstRow")) = "1" : t.LastRow = CStr(tblPr?.Attribute("lastRow")) = "1"
            t.FirstCol = CStr(tblPr?.Attribute("firstCol")) = "1" : t.LastCol = CStr(tblPr?.Attribute("lastCol")) = "1"
            t.HorizBanding = CStr(tblPr?.Attribute("bandRow")) = "1" : t.VertBanding = CStr(tblPr?.Attribute("bandCol")) = "1"
            t.Style.Id = CStr(tblPr?.Element(NsA + "tableStyleId"))
            For Each gc In tbl.Element(NsA + "tblGrid").Elements(NsA + "gridCol")
                t.Columns.AddColumn(Pt(gc.Attribute("w")), t.Columns.Count, False)
            Next
            Dim r = 0
            For Each tr In tbl.Elements(NsA + "tr")
                t.Rows.AddRow(Pt(tr.Attribute("h")), r)
                Dim c = 0
                For Each tc In tr.Elements(NsA + "tc")
                    If c >= t.Grid(r).Count Then Exit For
                    Dim cell = t.Grid(r)(c)
                    If CStr(tc.Attribute("hMerge")) = "1" AndAlso c > 0 Then cell.MergedInto = If(t.Grid(r)(c - 1).MergedInto, t.Grid(r)(c - 1))
                    If CStr(tc.Attribute("vMerge")) = "1" AndAlso r > 0 Then cell.MergedInto = If(t.Grid(r - 1)(c).MergedInto, t.Grid(r - 1)(c))
                    Dim tcPr = tc.Element(NsA + "tcPr")
                    If tcPr IsNot Nothing Then
                        ReadFill(FillOf(tcPr), cell.Shape.Fill)
                        For Each b In {New With {.n = "lnL", .t = PpBorderType.ppBorderLeft}, New With {.n = "lnR", .t = PpBorderType.ppBorderRight},
                                       New With {.n = "lnT", .t = PpBorderType.ppBorderTop}, New With {.n = "lnB", .t = PpBorderType.ppBorderBottom}}
                            ReadLine(tcPr.Element(NsA + b.n), cell.Borders(b.t))
                        Next
                    End If
                    Dim body = tc.Element(NsA + "txBody")
                    If body IsNot Nothing Then ReadText(body, cell.Shape)
                    c += 1
                Next
                r += 1
            Next
        End Sub
    End Module

End Namespace
