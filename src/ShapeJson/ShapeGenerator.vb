Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums
Imports QuaveVan.Guides

Namespace ShapeJson

    ''' <summary>
    ''' Turns selected shapes into ShapeData records (kept as JSON in a slide element) and builds
    ''' shapes and paragraph formats back from them.
    ''' </summary>
    Public Class ShapeGenerator

#Region "Build"
        ''' <summary>
        ''' Builds every shape of the element on the slide, in order, and returns the new shapes.
        ''' Connectors are then joined to the new shapes their ends were joined to.
        ''' </summary>
        Public Shared Function BuildShapesFromJson(item As GuidesModel.ThumbnailItem, slide As Slide) As List(Of Shape)
            ' Each record in item.ShapeData gets one built shape at the same list index. The
            ' connector pass below relies on this, because a stored end position n points at
            ' newShapes(n - 1).
            Dim newShapes As New List(Of Shape)
            For Each sd As ShapeData In item.ShapeData
                newShapes.Add(BuildShape(sd, slide))
            Next
            ' Joining runs as a second pass because a connector may be joined to a shape recorded
            ' after it, and that shape must exist before BeginConnect or EndConnect can use it.
            For i As Integer = 0 To newShapes.Count - 1
                Dim sd As ShapeData = item.ShapeData(i)
                ' ConnectorStart.Shape is the 1-based position written by UpdateThumbnailItem, so
                ' Shape = 3 joins to newShapes(2). When ConnectorStart is Nothing the comparison
                ' yields Nothing, which If treats as False. A stored 0 fails the test too, so
                ' those ends stay unjoined.
                If sd.ConnectorStart?.Shape > 0 Then newShapes(i).ConnectorFormat.BeginConnect(newShapes(sd.ConnectorStart.Shape - 1), sd.ConnectorStart.Site)
                ' Same rule for the far end: a positive position joins it to that built shape at
                ' the recorded connection site.
                If sd.ConnectorEnd?.Shape > 0 Then newShapes(i).ConnectorFormat.EndConnect(newShapes(sd.ConnectorEnd.Shape - 1), sd.ConnectorEnd.Site)
            Next
            Return newShapes
        End Function

        ''' <summary>
        ''' Creates the shape for the record's type, then sets name, geometry, rotation and flip for
        ''' every type. Formatting and text are written only for shapes that are neither groups nor
        ''' tables, and tags are added last. Group members are built by calling this function
        ''' recursively.
        ''' </summary>
        Private Shared Function BuildShape(sd As ShapeData, slide As Slide) As Shape
            Dim shp As Shape
            Select Case sd.ShapeType
                Case MsoShapeType.msoGroup
                    ' The members are built as separate slide shapes first, each with its own
                    ' formatting and tags, and only then grouped.
                    Dim children As List(Of Shape) = sd.ChildShapes.Select(Function(c) BuildShape(c, slide)).ToList
                    ' Shapes.Range takes slide positions, so GetShapeIndex maps the new members to
                    ' their positions by Id. The group's own bounds are then set from the record
                    ' by the common step below.
                    shp = slide.Shapes.Range(GetShapeIndex(children, slide).ToArray).Group()
                Case MsoShapeType.msoTable
                    ' The table is created with the recorded row and column counts and box;
                    ' WriteTable then restores style, sizes, cell contents and merges.
                    shp = slide.Shapes.AddTable(sd.Table.RowCount, sd.Table.ColCount, sd.Left, sd.Top, sd.Width, sd.Height)
                    WriteTable(sd.Table, shp.Table)
                Case MsoShapeType.msoFreeform
                    shp = BuildFreeform(sd, slide)
                Case MsoShapeType.msoTextBox
                    ' A text box record without a text frame has a Nothing Orientation, so the If
                    ' falls back to horizontal text.
                    shp = slide.Shapes.AddTextbox(If(sd.TextFrame?.Orientation, MsoTextOrientation.msoTextOrientationHorizontal), sd.Left, sd.Top, sd.Width, sd.Height)
                Case MsoShapeType.msoLine
                    ' ConnectorType is set by ReadShape only for connectors, so a positive value
                    ' rebuilds a connector and anything else a plain line. Both run from the box's
                    ' top-left to its bottom-right: Left 10, Top 20, Width 100, Height 50 ends at
                    ' (110, 70). The flip below restores other directions.
                    If sd.ConnectorType > 0 Then
                        shp = slide.Shapes.AddConnector(sd.ConnectorType, sd.Left, sd.Top, sd.Left + sd.Width, sd.Top + sd.Height)
                    Else
                        shp = slide.Shapes.AddLine(sd.Left, sd.Top, sd.Left + sd.Width, sd.Top + sd.Height)
                    End If
                Case Else
                    ' Every other type becomes an AutoShape. A non-positive AutoShapeType, as read
                    ' from shapes that are not AutoShapes, falls back to a rectangle.
                    shp = slide.Shapes.AddShape(If(sd.AutoShapeType > 0, sd.AutoShapeType, MsoAutoShapeType.msoShapeRectangle), sd.Left, sd.Top, sd.Width, sd.Height)
            End Select

            ' Name and box are set again for every type, so shapes created without a box, such as
            ' freeforms and groups, take the recorded bounds.
            shp.Name = sd.Name
            shp.Left = sd.Left : shp.Top = sd.Top : shp.Width = sd.Width : shp.Height = sd.Height
            shp.Rotation = sd.Rotation
            shp.LockAspectRatio = sd.LockAspectRatio
            ' The record holds one flip direction. ReadShape writes vertical after horizontal, so
            ' a shape flipped both ways comes back flipped vertically only.
            If sd.Flip = LineInspector.FlipDirection.Horizontal Then shp.Flip(MsoFlipCmd.msoFlipHorizontal)
            If sd.Flip = LineInspector.FlipDirection.Vertical Then shp.Flip(MsoFlipCmd.msoFlipVertical)

            ' Groups and tables skip this block: their look comes from their members or their
            ' cells, and ReadShape leaves these records empty for them.
            If sd.ShapeType <> MsoShapeType.msoGroup AndAlso sd.ShapeType <> MsoShapeType.msoTable Then
                sd.Line?.ApplyTo(shp.Line)
                sd.Fill?.ApplyTo(shp.Fill)
                ' The record keeps adjustments 0-based, while the shape's Adjustments are 1-based,
                ' so value i - 1 goes to adjustment i.
                If sd.Adjustments IsNot Nothing Then
                    For i As Integer = 1 To sd.Adjustments.Values.Count
                        shp.Adjustments(i) = sd.Adjustments.Values(i - 1)
                    Next
                End If
                If sd.Shadow IsNot Nothing Then
                    With shp.Shadow
                        .Visible = sd.Shadow.Visible
                        .Blur = sd.Shadow.Blur : .OffsetX = sd.Shadow.OffsetX : .OffsetY = sd.Shadow.OffsetY
                        .Transparency = sd.Shadow.Transparency
                        sd.Shadow.ForeColor?.ApplyTo(.ForeColor)
                    End With
                End If
                If sd.Glow IsNot Nothing Then shp.Glow.Radius = sd.Glow.Radius : shp.Glow.Transparency = sd.Glow.Transparency : sd.Glow.Color?.ApplyTo(shp.Glow.Color)
                If sd.SoftEdge IsNot Nothing Then shp.SoftEdge.Radius = sd.SoftEdge.Radius
                If sd.Reflection IsNot Nothing Then
                    With shp.Reflection
                        .Type = sd.Reflection.Type
                        .Transparency = sd.Reflection.Transparency : .Size = sd.Reflection.Size
                        .Offset = sd.Reflection.Offset : .Blur = sd.Reflection.Blur
                    End With
                End If
                If sd.ThreeDFormat IsNot Nothing Then
                    With shp.ThreeD
                        .Depth = sd.ThreeDFormat.ExtrusionHeight
                        sd.ThreeDFormat.ExtrusionColor?.ApplyTo(.ExtrusionColor)
                        .BevelTopType = sd.ThreeDFormat.BevelType
                        .RotationX = sd.ThreeDFormat.RotationX : .RotationY = sd.ThreeDFormat.RotationY
                    End With
                End If
                ' Text is written only when the new shape can hold a text frame, so a record with
                ' text never fails on a line or connector.
                If sd.TextFrame IsNot Nothing AndAlso shp.HasTextFrame = MsoTriState.msoTrue Then WriteTextFrame(sd.TextFrame, shp)
            End If

            ' Tags are copied last. They include the GUID tag that UpdateThumbnailItem adds, so
            ' every built copy leads back to its element.
            If sd.Tags IsNot Nothing Then
                For Each t As TagData In sd.Tags
                    shp.Tags.Add(t.Name, t.Value)
                Next
            End If
            Return shp
        End Function

        ''' <summary>
        ''' Draws the freeform from its nodes as PowerPoint's FreeformBuilder does: the first node
        ''' starts it, each next node adds a segment (a curve with its control points).
        ''' </summary>
        Private Shared Function BuildFreeform(sd As ShapeData, slide As Slide) As Shape
            ' The first node starts the path at its point; Nodes must hold at least one entry.
            Dim ff As FreeformBuilder = slide.Shapes.BuildFreeform(sd.Nodes(0).EditingType, sd.Nodes(0).X, sd.Nodes(0).Y)
            For Each n As FreeformNode In sd.Nodes.Skip(1)
                ' A curve node holds its two control points and its end point, in the order
                ' ReadNodes read them. They are passed as the three coordinate pairs of AddNodes
                ' with a corner editing type.
                If n.HasCurveControlPoints Then
                    ff.AddNodes(n.SegmentType, MsoEditingType.msoEditingCorner, n.X, n.Y, n.X2, n.Y2, n.X3, n.Y3)
                Else
                    ' Non-curve segments need only the end point and keep their recorded editing
                    ' type.
                    ff.AddNodes(n.SegmentType, n.EditingType, n.X, n.Y)
                End If
            Next
            ' The finished path becomes a freeform shape; its box is then overwritten by
            ' BuildShape with the recorded bounds.
            Return ff.ConvertToShape()
        End Function

        ''' <summary>
        ''' Writes frame settings first, then all paragraph text at once, then formats each
        ''' paragraph. WriteTable also calls it for table cells.
        ''' </summary>
        Private Shared Sub WriteTextFrame(tfd As TextFrameData, shp As Shape)
            With shp.TextFrame
                .VerticalAnchor = tfd.VerticalAnchor
                .HorizontalAnchor = tfd.HorizontalAnchor
                .MarginLeft = tfd.MarginLeft : .MarginRight = tfd.MarginRight
                .MarginTop = tfd.MarginTop : .MarginBottom = tfd.MarginBottom
                ' WordWrap is kept in the record's own TriState and converted through its integer
                ' value, so the two enums must use the same numbers.
                .WordWrap = CType(CInt(tfd.WordWrap), MsoTriState)
            End With
            shp.TextFrame2.AutoSize = tfd.AutoSize
            ' Without paragraphs only the frame settings are restored, and the new shape's text
            ' stays as created.
            If tfd.Paragraphs Is Nothing OrElse tfd.Paragraphs.Count = 0 Then Exit Sub
            ' Joining with vbCr, the paragraph separator in PowerPoint text, gives one shape
            ' paragraph per record paragraph. ReadTextFrame trims that CR from each stored text,
            ' so none is doubled.
            shp.TextFrame.TextRange.Text = String.Join(vbCr, tfd.Paragraphs.Select(Function(p) p.Text))
            For i As Integer = 1 To tfd.Paragraphs.Count
                ' With useLevels False and level = i, shape paragraph i takes the format of record
                ' paragraph i. isLast marks the final one, so its index is clamped.
                BuildParagraph(tfd, i, 0, shp, i, i = tfd.Paragraphs.Count, False, False)
            Next
        End Sub

        ''' <summary>
        ''' Formats paragraph paraIndex of the shape like the element paragraph that matches level:
        ''' with useLevels, the paragraph of that indent level (or the nearest one, before or after
        ''' as lookBefore says), which also sets the paragraph's indent level; without, the
        ''' paragraph at that position. An index past the last paragraph (the empty line after a
        ''' final return) formats the last one.
        ''' </summary>
        Public Shared Sub BuildParagraph(tfd As TextFrameData, level As Integer, change As Integer, shp As Shape, paraIndex As Integer, isLast As Boolean, useLevels As Boolean, lookBefore As Boolean)
            ' The matching record paragraph is chosen by FindMatchingPara from level, lookBefore
            ' and useLevels.
            Dim pd As ParagraphData = tfd.FindMatchingPara(level, lookBefore, useLevels)
            Dim tr As TextRange = shp.TextFrame.TextRange
            ' For the last paragraph the index is clamped to the existing count: with 3
            ' paragraphs, paraIndex 4 formats paragraph 3. The same paragraph is taken from
            ' TextFrame2 because indents, text direction and the extra font settings are only
            ' there.
            Dim para As TextRange = tr.Paragraphs(If(isLast, Math.Min(paraIndex, tr.Paragraphs.Count), paraIndex))
            Dim para2 = shp.TextFrame2.TextRange.Paragraphs(If(isLast, Math.Min(paraIndex, tr.Paragraphs.Count), paraIndex))

            ' With useLevels the level is clamped to 1–5, so level 7 gives 5 and level 0 gives 1.
            ' Otherwise the record's own indent level is kept.
            para.IndentLevel = If(useLevels, Math.Max(1, Math.Min(5, level)), pd.IndentLevel)
            With para.ParagraphFormat
                .Alignment = pd.Alignment
                .SpaceBefore = pd.SpaceBefore : .SpaceAfter = pd.SpaceAfter : .SpaceWithin = pd.SpaceWithin
                .LineRuleBefore = pd.LineRuleBefore : .LineRuleAfter = pd.LineRuleAfter : .LineRuleWithin = pd.LineRuleWithin
                .HangingPunctuation = pd.HangingPunctuation
                .WordWrap = pd.WordWrap
                .FarEastLineBreakControl = pd.FarEastLineBreakLevel
                If pd.Bullet IsNot Nothing Then
                    With .Bullet
                        .Visible = If(pd.Bullet.Visible, MsoTriState.msoTrue, MsoTriState.msoFalse)
                        ' Bullet type and number style are stored as Mso enums and passed through
                        ' their integer values into the Pp enums PowerPoint expects here.
                        .Type = CType(CInt(pd.Bullet.Type), PpBulletType)
                        ' A Character of 0 is skipped, leaving the bullet character that the type
                        ' already gives.
                        If pd.Bullet.Character > 0 Then .Character = pd.Bullet.Character
                        .Style = CType(CInt(pd.Bullet.Style), PpNumberedBulletStyle)
                        ' StartValue is kept at 1 or more, so a stored 0 becomes 1.
                        .StartValue = Math.Max(1, pd.Bullet.StartValue)
                        .RelativeSize = pd.Bullet.RelativeSize
                        .UseTextFont = pd.Bullet.UseTextFont
                        .UseTextColor = pd.Bullet.UseTextColor
                        If Not String.IsNullOrEmpty(pd.Bullet.FontName) Then .Font.Name = pd.Bullet.FontName
                        ' Bullet colour is written only when the bullet does not follow the text
                        ' colour; otherwise the text colour governs it.
                        If pd.Bullet.UseTextColor <> MsoTriState.msoTrue Then pd.Bullet.Color?.ApplyTo(.Font.Color)
                    End With
                End If
            End With
            ' These paragraph settings exist only on TextFrame2, hence the second paragraph
            ' object.
            With para2.ParagraphFormat
                .FirstLineIndent = pd.FirstLineIndent : .LeftIndent = pd.LeftIndent : .RightIndent = pd.RightIndent
                .BaselineAlignment = pd.BaselineAlignment
                .TextDirection = pd.TextDirection
            End With
            With para.Font
                ' An empty font name or a size of 0 or less is skipped, so the shape keeps its
                ' default name or size.
                If Not String.IsNullOrEmpty(pd.FontName) Then .Name = pd.FontName
                If pd.FontSize > 0 Then .Size = pd.FontSize
                .Bold = pd.FontBold : .Italic = pd.FontItalic : .Underline = pd.FontUnderline
                pd.FontColor?.ApplyTo(.Color)
            End With
            With para2.Font
                .Allcaps = pd.FontTR2Allcaps : .Smallcaps = pd.FontTR2Smallcaps
                .AutorotateNumbers = pd.FontTR2AutorotateNumbers
                .BaselineOffset = pd.FontTR2BaselineOffset
                .Equalize = pd.FontTR2Equalize
                .Kerning = pd.FontTR2Kerning : .Spacing = pd.FontTR2Spacing
                ' Strike and UnderlineStyle are written only when non-zero; a zero keeps the
                ' shape's current value.
                If pd.FontTR2Strike <> 0 Then .Strike = pd.FontTR2Strike
                .StrikeThrough = pd.FontTR2StrikeThrough : .DoubleStrikeThrough = pd.FontTR2DoubleStrikeThrough
                .Superscript = pd.FontTR2Superscript : .Subscript = pd.FontTR2Subscript
                If pd.FontTR2UnderlineStyle <> 0 Then .UnderlineStyle = pd.FontTR2UnderlineStyle
            End With
        End Sub

        ''' <summary>
        ''' The style is applied first, with SaveFormatting False, so the flags, fills, borders and
        ''' text written below land on top of it.
        ''' </summary>
        Private Shared Sub WriteTable(td As Table, tbl As NetOffice.PowerPointApi.Table)
            If Not String.IsNullOrEmpty(td.Style) Then tbl.ApplyStyle(td.Style, False)
            tbl.FirstRow = td.FirstRow : tbl.LastRow = td.LastRow
            tbl.FirstCol = td.FirstCol : tbl.LastCol = td.LastCol
            tbl.HorizBanding = td.HorizBanding : tbl.VertBanding = td.VertBanding
            If td.Cells Is Nothing Then Exit Sub
            For Each kv In td.Cells
                Dim cd As Cell = kv.Value
                ' Column widths come from the cells of row 1 and row heights from column 1, so
                ' each width and height is set once.
                If kv.Key.Row = 1 Then tbl.Columns(kv.Key.Col).Width = cd.Width
                If kv.Key.Col = 1 Then tbl.Rows(kv.Key.Row).Height = cd.Height
                Dim cs As Shape = tbl.Cell(kv.Key.Row, kv.Key.Col).Shape
                cd.Fill?.ApplyTo(cs.Fill)
                If cd.Borders IsNot Nothing Then
                    For Each b In cd.Borders
                        ' Border keys are stored as Integers and cast to PpBorderType. ReadTable
                        ' keeps top and left only on the first row and column, so inner edges are
                        ' written once, as a neighbour's bottom or right.
                        b.Value.ApplyTo(tbl.Cell(kv.Key.Row, kv.Key.Col).Borders(CType(b.Key, PpBorderType)))
                    Next
                End If
                ' Cell text goes through WriteTextFrame on the cell's shape, with the same
                ' paragraph rules as ordinary shapes.
                If cd.TextFrame IsNot Nothing Then WriteTextFrame(cd.TextFrame, cs)
            Next
            ' Each merged block is merged from its first cell to the last one merged into it.
            For Each kv In td.Cells.Where(Function(c) Not c.Value.MergeLeft AndAlso Not c.Value.MergeUp)
                ' From each anchor, a cell merged neither left nor up, the walk goes right while
                ' the next cell is MergeLeft and down while it is MergeUp. For example, (1,2)
                ' MergeLeft and (2,1) MergeUp give the block (1,1)–(2,2).
                Dim lastRow As Integer = kv.Key.Row, lastCol As Integer = kv.Key.Col
                While td.Cells.ContainsKey((kv.Key.Row, lastCol + 1)) AndAlso td.Cells((kv.Key.Row, lastCol + 1)).MergeLeft
                    lastCol += 1
                End While
                While td.Cells.ContainsKey((lastRow + 1, kv.Key.Col)) AndAlso td.Cells((lastRow + 1, kv.Key.Col)).MergeUp
                    lastRow += 1
                End While
                ' A lone cell is left alone. Merging runs after every cell is formatted, so the
                ' anchor's formatting is already in place.
                If lastRow > kv.Key.Row OrElse lastCol > kv.Key.Col Then tbl.Cell(kv.Key.Row, kv.Key.Col).Merge(tbl.Cell(lastRow, lastCol))
            Next
        End Sub
#End Region

#Region "Read"
        ''' <summary>
        ''' Refills the element from the shapes selected now: their ShapeData and icon. The top
        ''' shapes are tagged with the element's GUID so the inserted copies lead back to it. With
        ''' setOverride the element is marked as changed from its factory form; with updateName (or
        ''' when it has none) it takes the first shape's name.
        ''' </summary>
        Public Shared Function UpdateThumbnailItem(item As GuidesModel.ThumbnailItem, setOverride As Boolean, updateName As Boolean) As GuidesModel.ThumbnailItem
            ' The active window's shape selection is read, and sr(1) is used below, so at least
            ' one shape must be selected.
            Dim sr As ShapeRange = AddinCore.Appl.ActiveWindow.Selection.ShapeRange
            Dim data As New List(Of ShapeData)
            ' Ids are gathered in selection order; a shape's place in this list is the position
            ' stored for connector ends and used again by BuildShapesFromJson.
            Dim ids As List(Of Integer) = sr.Cast(Of Shape).Select(Function(s) s.Id).ToList
            For Each shp As Shape In sr
                Dim sd As ShapeData = ReadShape(shp)
                ' A connector's ends keep the 1-based position, among the element's shapes, of the
                ' shape each is joined to (0 when that shape is not in the element).
                If shp.Connector = MsoTriState.msoTrue Then
                    With shp.ConnectorFormat
                        ' IndexOf gives -1 for a shape outside the selection, so the stored
                        ' position becomes 0, which BuildShapesFromJson skips. A shape at list
                        ' index 2 is stored as 3.
                        If .BeginConnected = MsoTriState.msoTrue Then sd.ConnectorStart = New ConnectorSite(ids.IndexOf(.BeginConnectedShape.Id) + 1, .BeginConnectionSite)
                        If .EndConnected = MsoTriState.msoTrue Then sd.ConnectorEnd = New ConnectorSite(ids.IndexOf(.EndConnectedShape.Id) + 1, .EndConnectionSite)
                    End With
                End If
                ' Any GUID tag from an earlier read is removed first, so re-reading a built copy
                ' leaves exactly one GUID tag: the element's, in braced "B" form.
                sd.Tags.RemoveAll(Function(t) t.Name = TagConstants.GuidName)
                sd.Tags.Add(New TagData With {.Name = TagConstants.GuidName, .Value = item.GUID.ToString("B")})
                data.Add(sd)
            Next
            ' The whole record list is replaced, so shapes no longer selected drop out of the
            ' element.
            item.ShapeData = data
            ' The name and icon come from the first selected shape.
            If updateName OrElse String.IsNullOrEmpty(item.Name) Then item.Name = sr(1).Name
            If setOverride Then item.Override = True
            ' When export fails ShapeIcon returns Nothing and the element keeps its previous icon.
            item.Icon = If(ShapeIcon(sr(1)), item.Icon)
            Return item
        End Function

        ''' <summary>
        ''' Exports the shape to a uniquely named PNG in the temp folder and returns its bytes as
        ''' Base64. The Finally deletes the file whether the export succeeded or threw, and Nothing
        ''' is returned on any failure.
        ''' </summary>
        Private Shared Function ShapeIcon(shp As Shape) As String
            Dim file As String = IO.Path.Combine(IO.Path.GetTempPath, Guid.NewGuid.ToString & ".png")
            Try
                shp.Export(file, PpShapeFormat.ppShapeFormatPNG)
                If IO.File.Exists(file) Then Return Convert.ToBase64String(IO.File.ReadAllBytes(file))
            Catch ex As Exception
            Finally
                If IO.File.Exists(file) Then IO.File.Delete(file)
            End Try
            Return Nothing
        End Function

        Private Shared Function ReadShape(shp As Shape) As ShapeData
            ' Tags always starts as an empty list, so UpdateThumbnailItem can remove and add the
            ' GUID tag without a null check.
            Dim sd As New ShapeData With {
                .Name = shp.Name, .Left = shp.Left, .Top = shp.Top, .Width = shp.Width, .Height = shp.Height,
                .Rotation = shp.Rotation, .LockAspectRatio = shp.LockAspectRatio, .ShapeType = shp.Type,
                .AutoShapeType = shp.AutoShapeType, .Tags = New List(Of TagData)}
            If shp.HorizontalFlip = MsoTriState.msoTrue Then sd.Flip = LineInspector.FlipDirection.Horizontal
            If shp.VerticalFlip = MsoTriState.msoTrue Then sd.Flip = LineInspector.FlipDirection.Vertical
            For i As Integer = 1 To shp.Tags.Count
                sd.Tags.Add(New TagData With {.Name = shp.Tags.Name(i), .Value = shp.Tags.Value(i)})
            Next
            ' Only connectors get a ConnectorType, which BuildShape uses to choose a connector
            ' over a plain line.
            If shp.Connector = MsoTriState.msoTrue Then sd.ConnectorType = shp.ConnectorFormat.Type
            If shp.Type = MsoShapeType.msoFreeform Then ReadNodes(shp, sd)

            ' Groups record their members recursively, tables their cells; only other shapes
            ' record line, fill, adjustments, effects and text, matching what BuildShape writes
            ' back.
            If shp.Type = MsoShapeType.msoGroup Then
                sd.ChildShapes = shp.GroupItems.Cast(Of Shape).Select(Function(s) ReadShape(s)).ToList
            ElseIf shp.HasTable = MsoTriState.msoTrue Then
                sd.Table = ReadTable(shp.Table)
            Else
                sd.Line = New Line
                ' SetLine reads the shape's line format into the new Line record.
                sd.Line.SetLine(shp.Line, Nothing)
                sd.Fill = Fill.FromFormat(shp.Fill)
                sd.Adjustments = New Adjustments
                For i As Integer = 1 To shp.Adjustments.Count
                    sd.Adjustments.Values.Add(shp.Adjustments(i))
                Next
                sd.Shadow = New Shadow With {.Visible = shp.Shadow.Visible, .Blur = shp.Shadow.Blur, .OffsetX = shp.Shadow.OffsetX,
                    .OffsetY = shp.Shadow.OffsetY, .Transparency = shp.Shadow.Transparency, .ForeColor = ColorT.FromFormat(shp.Shadow.ForeColor)}
                sd.Glow = New Glow With {.Radius = shp.Glow.Radius, .Transparency = shp.Glow.Transparency, .Color = ColorT.FromFormat(shp.Glow.Color)}
                sd.SoftEdge = New SoftEdges With {.Radius = shp.SoftEdge.Radius}
                sd.Reflection = New Reflection With {.Type = shp.Reflection.Type, .Transparency = shp.Reflection.Transparency,
                    .Size = shp.Reflection.Size, .Offset = shp.Reflection.Offset, .Blur = shp.Reflection.Blur}
                sd.ThreeDFormat = New ThreeDFormat With {.ExtrusionHeight = shp.ThreeD.Depth, .ExtrusionColor = ColorT.FromFormat(shp.ThreeD.ExtrusionColor),
                    .BevelType = shp.ThreeD.BevelTopType, .RotationX = shp.ThreeD.RotationX, .RotationY = shp.ThreeD.RotationY}
                If shp.HasTextFrame = MsoTriState.msoTrue Then sd.TextFrame = ReadTextFrame(shp)
            End If
            Return sd
        End Function

        ''' <summary>
        ''' Reads the freeform's nodes: a curve's two control points and its end are one node of the
        ''' record, every other node one node. The freeform is open unless its last node is back at the first.
        ''' </summary>
        Private Shared Sub ReadNodes(shp As Shape, sd As ShapeData)
            sd.Nodes = New List(Of FreeformNode)
            ' Every node's point is converted to X and Y up front, so a curve can read the points
            ' that follow it.
            Dim pts As List(Of PointF) = Enumerable.Range(1, shp.Nodes.Count).Select(Function(k) LineInspector.GetXYFromPoints(shp.Nodes(k).Points)).ToList
            Dim i As Integer = 0
            While i < pts.Count
                Dim n As ShapeNode = shp.Nodes(i + 1)
                Dim fn As New FreeformNode With {.X = pts(i).X, .Y = pts(i).Y, .SegmentType = n.SegmentType, .EditingType = n.EditingType}
                ' The first node only starts the path and is never taken as a curve. A curve node
                ' takes the current point and the next two, then skips them. With points P1, C1,
                ' C2, P2: i = 0 stores P1; i = 1 stores C1 with C2 and P2; i then becomes 4 and
                ' the loop ends.
                If i > 0 AndAlso n.SegmentType = MsoSegmentType.msoSegmentCurve Then
                    fn.HasCurveControlPoints = True
                    fn.X2 = pts(i + 1).X : fn.Y2 = pts(i + 1).Y : fn.X3 = pts(i + 2).X : fn.Y3 = pts(i + 2).Y
                    i += 2
                End If
                sd.Nodes.Add(fn)
                i += 1
            End While
            ' Fewer than two points count as open; otherwise the path is closed only when the last
            ' point equals the first.
            sd.IsOpen = pts.Count < 2 OrElse pts(0) <> pts.Last
        End Sub

        ''' <summary>
        ''' Reads frame settings and one ParagraphData per paragraph, including bullet and
        ''' TextFrame2 settings. ReadTable also uses it for table cells.
        ''' </summary>
        Private Shared Function ReadTextFrame(shp As Shape) As TextFrameData
            Dim tfd As New TextFrameData With {.Paragraphs = New List(Of ParagraphData)}
            With shp.TextFrame
                tfd.VerticalAnchor = .VerticalAnchor : tfd.HorizontalAnchor = .HorizontalAnchor
                tfd.Orientation = .Orientation
                tfd.MarginLeft = .MarginLeft : tfd.MarginRight = .MarginRight
                tfd.MarginTop = .MarginTop : tfd.MarginBottom = .MarginBottom
                tfd.WordWrap = CType(CInt(.WordWrap), TriState)
            End With
            tfd.AutoSize = shp.TextFrame2.AutoSize
            Dim tr As TextRange = shp.TextFrame.TextRange
            ' Math.Max makes an empty frame still yield one paragraph record, so its formatting is
            ' kept even with no text.
            For i As Integer = 1 To Math.Max(1, tr.Paragraphs.Count)
                Dim p As TextRange = tr.Paragraphs(i)
                Dim p2 = shp.TextFrame2.TextRange.Paragraphs(i)
                ' The trailing CR is trimmed so that WriteTextFrame's vbCr join does not add empty
                ' paragraphs.
                Dim pd As New ParagraphData With {
                    .Text = p.Text.TrimEnd(ChrW(13)), .IndentLevel = p.IndentLevel,
                    .Alignment = p.ParagraphFormat.Alignment,
                    .SpaceBefore = p.ParagraphFormat.SpaceBefore, .SpaceAfter = p.ParagraphFormat.SpaceAfter, .SpaceWithin = p.ParagraphFormat.SpaceWithin,
                    .LineRuleBefore = p.ParagraphFormat.LineRuleBefore, .LineRuleAfter = p.ParagraphFormat.LineRuleAfter, .LineRuleWithin = p.ParagraphFormat.LineRuleWithin,
                    .HangingPunctuation = p.ParagraphFormat.HangingPunctuation, .WordWrap = p.ParagraphFormat.WordWrap,
                    .FarEastLineBreakLevel = p.ParagraphFormat.FarEastLineBreakControl,
                    .FirstLineIndent = p2.ParagraphFormat.FirstLineIndent, .LeftIndent = p2.ParagraphFormat.LeftIndent, .RightIndent = p2.ParagraphFormat.RightIndent,
                    .BaselineAlignment = p2.ParagraphFormat.BaselineAlignment, .TextDirection = p2.ParagraphFormat.TextDirection,
                    .FontName = p.Font.Name, .FontSize = p.Font.Size, .FontBold = p.Font.Bold, .FontItalic = p.Font.Italic,
                    .FontUnderline = p.Font.Underline, .FontColor = ColorT.FromFormat(p.Font.Color),
                    .FontTR2Allcaps = p2.Font.Allcaps, .FontTR2Smallcaps = p2.Font.Smallcaps, .FontTR2AutorotateNumbers = p2.Font.AutorotateNumbers,
                    .FontTR2BaselineOffset = p2.Font.BaselineOffset, .FontTR2Equalize = p2.Font.Equalize,
                    .FontTR2Kerning = p2.Font.Kerning, .FontTR2Spacing = p2.Font.Spacing, .FontTR2Strike = p2.Font.Strike,
                    .FontTR2StrikeThrough = p2.Font.StrikeThrough, .FontTR2DoubleStrikeThrough = p2.Font.DoubleStrikeThrough,
                    .FontTR2Superscript = p2.Font.Superscript, .FontTR2Subscript = p2.Font.Subscript, .FontTR2UnderlineStyle = p2.Font.UnderlineStyle}
                Dim bf As BulletFormat = p.ParagraphFormat.Bullet
                ' Bullet type and style are kept as Mso enums via their integer values;
                ' BuildParagraph casts them back the same way.
                pd.Bullet = New Bullet With {.Visible = (bf.Visible = MsoTriState.msoTrue), .Type = CType(CInt(bf.Type), MsoBulletType),
                    .Character = bf.Character, .Style = CType(CInt(bf.Style), MsoNumberedBulletStyle), .FontName = bf.Font.Name,
                    .StartValue = bf.StartValue, .RelativeSize = bf.RelativeSize, .UseTextFont = bf.UseTextFont, .UseTextColor = bf.UseTextColor,
                    .Color = ColorT.FromFormat(bf.Font.Color)}
                tfd.Paragraphs.Add(pd)
            Next
            Return tfd
        End Function

        Private Shared Function ReadTable(tbl As NetOffice.PowerPointApi.Table) As Table
            ' The style is stored by Id, which WriteTable passes to ApplyStyle.
            Dim td As New Table With {.RowCount = tbl.Rows.Count, .ColCount = tbl.Columns.Count, .Style = tbl.Style.Id,
                .FirstRow = tbl.FirstRow, .LastRow = tbl.LastRow, .FirstCol = tbl.FirstCol, .LastCol = tbl.LastCol,
                .HorizBanding = tbl.HorizBanding, .VertBanding = tbl.VertBanding,
                .Cells = New Dictionary(Of (Row As Integer, Col As Integer), Cell)}
            ' Cells are read row by row, left to right, so the left and upper neighbours used by
            ' the merge test are already in Cells.
            For r As Integer = 1 To td.RowCount
                For c As Integer = 1 To td.ColCount
                    Dim cs As Shape = tbl.Cell(r, c).Shape
                    ' The cells of a merged block all have the block's rectangle: a cell that starts where
                    ' its left (upper) neighbour starts is merged into it.
                    Dim cd As New Cell With {.Width = tbl.Columns(c).Width, .Height = tbl.Rows(r).Height, .Left = cs.Left, .Top = cs.Top,
                        .MergeLeft = c > 1 AndAlso cs.Left = td.Cells((r, c - 1)).Left, .MergeUp = r > 1 AndAlso cs.Top = td.Cells((r - 1, c)).Top,
                        .Fill = Fill.FromFormat(cs.Fill), .TextFrame = ReadTextFrame(cs),
                        .Borders = New Dictionary(Of Integer, Line) From {
                            {PpBorderType.ppBorderTop, New Line}, {PpBorderType.ppBorderLeft, New Line},
                            {PpBorderType.ppBorderBottom, New Line}, {PpBorderType.ppBorderRight, New Line}}}
                    ' Top and left borders are kept only on the first row and column; the others are
                    ' the neighbour's bottom and right.
                    cd.SetBorders(tbl.Cell(r, c).Borders, r = 1, c = 1)
                    If r > 1 Then cd.Borders.Remove(PpBorderType.ppBorderTop)
                    If c > 1 Then cd.Borders.Remove(PpBorderType.ppBorderLeft)
                    ' The (row, column) key is what the merge test, WriteTable's walk and its
                    ' width and height rules look up.
                    td.Cells.Add((r, c), cd)
                Next
            Next
            Return td
        End Function
#End Region

        ''' <summary>
        ''' The 1-based positions on the slide of the given shapes, for Shapes.Range.
        ''' </summary>
        Public Shared Function GetShapeIndex(shapes As List(Of Shape), slide As Slide) As IEnumerable(Of Integer)
            ' Shapes are matched by Id, since the Shape objects alone do not give their slide
            ' positions.
            Dim ids As List(Of Integer) = shapes.Select(Function(s) s.Id).ToList
            ' Every slide position is scanned and those holding a listed Id are kept, so the
            ' result follows slide order rather than list order, and an Id missing from the slide
            ' adds nothing.
            Return Enumerable.Range(1, slide.Shapes.Count).Where(Function(i) ids.Contains(slide.Shapes(i).Id)).ToList
        End Function

    End Class

End Namespace
