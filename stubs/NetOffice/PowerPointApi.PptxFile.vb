' Stand-in for PowerPoint's .pptx reading and writing (Presentations.Open, Presentation.Save/SaveAs/SaveCopyAs,
' Slides.InsertFromFile): the package through DocumentFormat.OpenXml, the part XML through System.Xml.Linq.
' Mapped: slide size, theme colours and fonts, layouts by name, slides, shapes (id, name, position and size,
' rotation, flips, preset geometry, fill and line colour, text paragraphs and runs with font name, size, bold,
' italic, underline, colour and language, alignment, bullets, indent level), lines, groups, pictures, tables (rows,
' columns, cell text and fill), tags (user-tag parts), the notes text (notes slides) and the extra colours
' (presentation properties). Nothing else is kept.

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
                cSld.AddFirst(New XElement(NsP + "bg", New XElement(NsP + "bgRef", New XAttribute("idx", 1001), New XElement(NsA + "schemeClr", New XAttribute("val", "bg1")))))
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
                    WriteXml(sp, SlideXml("sld", s.Shapes, s.Tags, sp, Nothing))
                    If s.Notes IsNot Nothing Then
                        If notesMaster Is Nothing Then
                            notesMaster = pp.AddNewPart(Of NotesMasterPart)()
                            WriteXml(notesMaster.AddNewPart(Of ThemePart)(), ThemeXml(pres))
                            Dim nm = Root(NsP + "notesMaster")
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
            Dim fontEl = Function(n As String, face As String) New XElement(NsA + n, New XElement(NsA + "latin", New XAttribute("typeface", face)),
                New XElement(NsA + "ea", New XAttribute("typeface", "")), New XElement(NsA + "cs", New XAttribute("typeface", "")))
            Dim solid = Function() New XElement(NsA + "solidFill", New XElement(NsA + "schemeClr", New XAttribute("val", "phClr")))
            Dim line = Function(w As Integer) New XElement(NsA + "ln", New XAttribute("w", w), solid())
            Dim three = Function(f As Func(Of XElement)) {f(), f(), f()}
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
                tree.Add(ShapeXml(s, part))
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

        Private Function ColorXml(c As ColorFormat) As XElement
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
            Return el
        End Function

        Private Function FillXml(f As FillFormat) As XElement
            If f.Visible = MsoTriState.msoFalse Then Return New XElement(NsA + "noFill")
            Dim c = ColorXml(f.ForeColor)
            If f.Transparency > 0 Then c.Add(New XElement(NsA + "alpha", New XAttribute("val", CInt((1 - f.Transparency) * 100000))))
            Return New XElement(NsA + "solidFill", c)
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
                    Return New XElement(NsP + "cxnSp", New XElement(NsP + "nvCxnSpPr", CNvPr(s), New XElement(NsP + "cNvCxnSpPr"), NvPr(s, part)),
                        New XElement(NsP + "spPr", Xfrm(s), New XElement(NsA + "prstGeom", New XAttribute("prst", If(s.PresetName, "line")), New XElement(NsA + "avLst")), LineXml(s.Line, "ln")))
                Case MsoShapeType.msoTable
                    Return TableXml(s, part)
                Case MsoShapeType.msoPicture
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
            If s.Type <> MsoShapeType.msoPlaceholder OrElse TypeOf s.ParentObject Is _Slide Then spPr.Add(Xfrm(s))
            spPr.Add(New XElement(NsA + "prstGeom", New XAttribute("prst", prst), av), FillXml(s.Fill), LineXml(s.Line, "ln"))
            Dim cNvSpPr = New XElement(NsP + "cNvSpPr")
            If s.Type = MsoShapeType.msoTextBox Then cNvSpPr.SetAttributeValue("txBox", 1)
            Dim sp = New XElement(NsP + "sp", New XElement(NsP + "nvSpPr", CNvPr(s), cNvSpPr, NvPr(s, part)), spPr)
            If s.HasTextFrame = MsoTriState.msoTrue Then sp.Add(TextXml(s, NsP))
            Return sp
        End Function

        Private Function TextXml(s As Shape, ns As XNamespace) As XElement
            Dim tf = s.TextFrame
            Dim body = New XElement(NsA + "bodyPr", New XAttribute("wrap", If(tf.WordWrap = MsoTriState.msoFalse, "none", "square")), New XAttribute("rtlCol", 0))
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
                    pPr.Add(New XElement(NsA + "buAutoNum", New XAttribute("type", "arabicPeriod")))
                Else
                    pPr.Add(New XElement(NsA + "buFont", New XAttribute("typeface", pf.BulletFont.Name)), New XElement(NsA + "buChar", New XAttribute("char", ChrW(pf.BulletChar))))
                End If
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
                For Each cell In t.Grid(r)
                    Dim tcPr = New XElement(NsA + "tcPr")
                    For Each b In {New With {.n = "lnL", .t = PpBorderType.ppBorderLeft}, New With {.n = "lnR", .t = PpBorderType.ppBorderRight},
                                   New With {.n = "lnT", .t = PpBorderType.ppBorderTop}, New With {.n = "lnB", .t = PpBorderType.ppBorderBottom}}
                        tcPr.Add(LineXml(cell.Borders(b.t), b.n))
                    Next
                    tcPr.Add(FillXml(cell.Shape.Fill))
                    tr.Add(New XElement(NsA + "tc", TextXml(cell.Shape, NsA), tcPr))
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
                    For Each c In ReadXml(pp.PresentationPropertiesPart).Element(NsP + "clrMru")?.Elements(NsA + "srgbClr")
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
                        If Not exists Then ReadTree(lx.Element(NsP + "cSld")?.Element(NsP + "spTree"), lp, l2.Shapes, Nothing)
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
                    ReadTree(x.Element(NsP + "cSld")?.Element(NsP + "spTree"), sp, s.Shapes, layout)
                    ReadTags(x.Element(NsP + "cSld")?.Element(NsP + "custDataLst"), sp, s.Tags)
                    Dim notesBody = If(sp.NotesSlidePart Is Nothing, Nothing, ReadXml(sp.NotesSlidePart).Descendants(NsP + "ph").FirstOrDefault(Function(ph) CStr(ph.Attribute("type")) = "body"))
                    If notesBody IsNot Nothing Then ReadText(notesBody.Parent.Parent.Parent.Element(NsP + "txBody"), s.NotesPage.Shapes.Placeholders(2))
                Next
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
            Dim ph = nvPr?.Element(NsP + "ph")
            If ph IsNot Nothing Then
                s.Type = MsoShapeType.msoPlaceholder
                Dim pt = If(CStr(ph.Attribute("type")), "body")
                Dim kv = Placeholders.FirstOrDefault(Function(p) p.Value = pt)
                s.PlaceholderFormat.Type = CType(If(kv.Value Is Nothing, 7, kv.Key), PpPlaceholderType)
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
                If kv.Value Is Nothing Then s.PresetName = prst
                Dim i = 1
                For Each gd In geom.Descendants(NsA + "gd")
                    Dim f = CStr(gd.Attribute("fmla"))
                    If f IsNot Nothing AndAlso f.StartsWith("val ") Then s.Adjustments(i) = CSng(CLng(f.Substring(4)) / 100000)
                    i += 1
                Next
            End If
            ReadFill(spPr?.Elements().FirstOrDefault(Function(x) x.Name = NsA + "solidFill" OrElse x.Name = NsA + "noFill"), s.Fill)
            ReadLine(spPr?.Element(NsA + "ln"), s.Line)
            Dim style = el.Element(NsP + "style")
            If style IsNot Nothing AndAlso spPr?.Element(NsA + "solidFill") Is Nothing AndAlso spPr?.Element(NsA + "noFill") Is Nothing AndAlso kind = "sp" Then
                s.Fill.Visible = MsoTriState.msoTrue : s.Fill.Type = MsoFillType.msoFillSolid
                ReadColor(style.Element(NsA + "fillRef"), s.Fill.ForeColor)
            End If
            If style IsNot Nothing AndAlso spPr?.Element(NsA + "ln") Is Nothing Then
                s.Line.Visible = MsoTriState.msoTrue : s.Line.Weight = 1
                ReadColor(style.Element(NsA + "lnRef"), s.Line.ForeColor)
            End If
            Dim tx = el.Element(NsP + "txBody")
            If tx IsNot Nothing Then ReadText(tx, s)
            Return s
        End Function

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

        Private Sub ReadFill(el As XElement, f As FillFormat)
            If el Is Nothing Then Return
            If el.Name = NsA + "noFill" Then
                f.Visible = MsoTriState.msoFalse
                Return
            End If
            f.Visible = MsoTriState.msoTrue
            f.Type = MsoFillType.msoFillSolid
            ReadColor(el, f.ForeColor)
            Dim alpha = el.Descendants(NsA + "alpha").FirstOrDefault()
            If alpha IsNot Nothing Then f.Transparency = CSng(1 - CInt(alpha.Attribute("val")) / 100000)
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
                End If
                If pPr?.Element(NsA + "buNone") Is Nothing AndAlso pPr?.Element(NsA + "buChar") Is Nothing AndAlso pPr?.Element(NsA + "buAutoNum") Is Nothing AndAlso
                   s.Type = MsoShapeType.msoPlaceholder AndAlso s.PlaceholderFormat.Type = PpPlaceholderType.ppPlaceholderBody Then
                    pf.BulletVisible = True : pf.BulletType = 1
                End If
                pfs.Add(pf)
                For Each r In p.Elements()
                    Select Case r.Name.LocalName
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
                    Dim tcPr = tc.Element(NsA + "tcPr")
                    If tcPr IsNot Nothing Then
                        ReadFill(tcPr.Elements().FirstOrDefault(Function(x) x.Name = NsA + "solidFill" OrElse x.Name = NsA + "noFill"), cell.Shape.Fill)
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
