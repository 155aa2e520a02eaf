Option Compare Text

Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums
Imports QuaveVan.Features

Partial Public Class PTRibbon

    ''' <summary>
    ''' What SetLineFormat changes: one step up or down the line-weight ladder, or the next dash
    ''' style.
    ''' </summary>
    Public Enum LineType
        WeightInc
        WeightDec
        ToggleDash
    End Enum

#Region "Selection helpers"

    ''' <summary>
    ''' The selected shapes (the shape holding the text for a text selection), with groups opened
    ''' into their items when openGroups is set. Empty for slide or no selection.
    ''' </summary>
    Private Function SelectedShapes(Optional openGroups As Boolean = False) As List(Of Shape)
        Dim result As New List(Of Shape)
        Try
            Dim sel = app.ActiveWindow.Selection
            If Not SelectionExtensions.IsShapeOrText(sel) Then Return result
            For i As Integer = 1 To sel.ShapeRange.Count
                Dim shp As Shape = sel.ShapeRange(i)
                If openGroups AndAlso shp.Type = MsoShapeType.msoGroup Then
                    For j As Integer = 1 To shp.GroupItems.Count
                        result.Add(shp.GroupItems(j))
                    Next
                Else
                    result.Add(shp)
                End If
            Next
        Catch ex As Exception
        End Try
        Return result
    End Function

    ''' <summary>
    ''' The selected shapes, or every shape of the selected slides when slides (or nothing) are
    ''' selected.
    ''' </summary>
    Private Function SelectedShapesOrSlideShapes() As List(Of Shape)
        Dim result = SelectedShapes(True)
        If result.Count > 0 Then Return result
        For Each idx In GetSelectedSlideIndex()
            Dim sld = app.ActivePresentation.Slides(idx)
            For i As Integer = 1 To sld.Shapes.Count
                result.Add(sld.Shapes(i))
            Next
        Next
        Return result
    End Function

#End Region

#Region "Line format"

    ''' <summary>
    ''' Steps the line weight or dash style of the selected shapes. The first shape with a visible
    ''' line takes the step and the others are given its result (the saved last weight or dash),
    ''' so a mixed selection ends up uniform. A single shape's hidden line is made visible.
    ''' </summary>
    Friend Sub SetLineFormat(mode As LineType)
        Try
            If Not CommonBL.CheckWindowIsOpen(False, True, False) Then Exit Sub
            Dim shapes = SelectedShapes(True)
            If shapes.Count = 0 Then
                CommonBL.MyMsgBox("Please select at least one shape or line.", MsgBoxStyle.Information, "", False, False)
                Exit Sub
            End If

            Dim forceVisible As Boolean = shapes.Count = 1
            Dim stepped As Boolean = False
            For Each shp In shapes
                Try
                    If shp.HasTable = MsoTriState.msoTrue Then Continue For
                    Dim lf As LineFormat = shp.Line
                    Dim visible As Boolean = forceVisible OrElse (lf.Visible <> MsoTriState.msoFalse AndAlso lf.Transparency <> 1)
                    SetLineFormat(lf, forceVisible, stepped, mode)
                    If visible Then stepped = True
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            CommonBL.SaveLog("Line Format " & mode.ToString, LogType.Action, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Cycles the arrowheads of the selected lines: none, end, begin, both, none. The first line
    ''' decides the next state for all.
    ''' </summary>
    Protected Friend Sub SetArrows()
        Try
            If Not CommonBL.CheckWindowIsOpen(False, True, False) Then Exit Sub
            Dim shapes = SelectedShapes(True)
            If shapes.Count = 0 Then
                CommonBL.MyMsgBox("Please select at least one line.", MsgBoxStyle.Information, "", False, False)
                Exit Sub
            End If

            Dim first As LineFormat = shapes(0).Line
            Dim hasBegin = first.BeginArrowheadStyle > MsoArrowheadStyle.msoArrowheadNone
            Dim hasEnd = first.EndArrowheadStyle > MsoArrowheadStyle.msoArrowheadNone
            Dim newBegin, newEnd As Boolean
            If Not hasBegin AndAlso Not hasEnd Then
                newEnd = True
            ElseIf hasEnd AndAlso Not hasBegin Then
                newBegin = True
            ElseIf hasBegin AndAlso Not hasEnd Then
                newBegin = True : newEnd = True
            End If

            For Each shp In shapes
                With shp.Line
                    .BeginArrowheadStyle = If(newBegin, MsoArrowheadStyle.msoArrowheadTriangle, MsoArrowheadStyle.msoArrowheadNone)
                    .EndArrowheadStyle = If(newEnd, MsoArrowheadStyle.msoArrowheadTriangle, MsoArrowheadStyle.msoArrowheadNone)
                End With
            Next
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            CommonBL.SaveLog("Set Arrows", LogType.Action, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Gives the selected chevrons, arrows and rounded shapes the angle (or corner) of the first
    ''' selected shape.
    ''' </summary>
    Protected Friend Sub MakeSameAngle()
        Try
            If Not CommonBL.CheckWindowIsOpen(False, True, False) Then Exit Sub
            Dim shapes = SelectedShapes(False)
            If shapes.Count < 2 Then
                CommonBL.MyMsgBox("Please select two or more shapes. The first selected shape sets the angle.", MsgBoxStyle.Information, "", False, False)
                Exit Sub
            End If
            For i As Integer = 1 To shapes.Count - 1
                Painter.AdjustShapeCorner(shapes(i), Nothing, shapes(0))
            Next
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            CommonBL.SaveLog("Same Angle", LogType.Action, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the black-and-white print mode of the selected shapes, or of every shape on the
    ''' selected slides, to grayscale.
    ''' </summary>
    Protected Friend Sub SetGreyscale()
        Try
            If Not CommonBL.CheckWindowIsOpen(False, True, False) Then Exit Sub
            Dim shapes = SelectedShapesOrSlideShapes()
            If shapes.Count = 0 Then Exit Sub
            For Each shp In shapes
                Try
                    shp.BlackWhiteMode = MsoBlackWhiteMode.msoBlackWhiteGrayScale
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            CommonBL.SaveLog("Set Greyscale", LogType.Action, "", False)
        End Try
    End Sub

#End Region

#Region "Text frame"

    ''' <summary>
    ''' Sets word wrap on every selected shape with a text frame.
    ''' </summary>
    Protected Friend Sub SetWrap(wrap As MsoTriState)
        Try
            If Not CommonBL.CheckWindowIsOpen(False, True, False) Then Exit Sub
            For Each shp In SelectedShapes(True)
                If shp.HasTextFrame = MsoTriState.msoTrue AndAlso shp.HasTable <> MsoTriState.msoTrue Then shp.TextFrame.WordWrap = wrap
            Next
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            CommonBL.SaveLog("Set WordWrap", LogType.Action, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the autofit mode on every selected shape with a text frame.
    ''' </summary>
    Protected Friend Sub SetAutoSize(mode As PpAutoSize)
        Try
            If Not CommonBL.CheckWindowIsOpen(False, True, False) Then Exit Sub
            For Each shp In SelectedShapes(True)
                If shp.HasTextFrame = MsoTriState.msoTrue AndAlso shp.HasTable <> MsoTriState.msoTrue Then shp.TextFrame.AutoSize = mode
            Next
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            CommonBL.SaveLog("Set AutoSize", LogType.Action, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Pastes the clipboard's text without its formatting: into the selected text (taking the
    ''' format there), at the end of the selected shape's text, or as a new text box on the slide.
    ''' </summary>
    Protected Friend Sub PasteUnformattedText()
        Try
            If Not CommonBL.CheckWindowIsOpen(False, True, False) Then Exit Sub
            Dim txt As String = ""
            Try
                If System.Windows.Forms.Clipboard.ContainsText() Then txt = System.Windows.Forms.Clipboard.GetText()
            Catch ex As Exception
            End Try
            If txt = "" Then
                CommonBL.MyMsgBox("There is no text on the clipboard to paste.", MsgBoxStyle.Information, "", False, False)
                Exit Sub
            End If

            Dim sel = app.ActiveWindow.Selection
            Select Case sel.Type
                Case PpSelectionType.ppSelectionText
                    sel.TextRange.Text = txt
                Case PpSelectionType.ppSelectionShapes
                    Dim shp As Shape = sel.ShapeRange(1)
                    If shp.HasTextFrame = MsoTriState.msoTrue AndAlso shp.HasTable <> MsoTriState.msoTrue Then
                        shp.TextFrame.TextRange.InsertAfter(txt)
                    End If
                Case Else
                    Dim sld = SelectionExtensions.GetSelectedSlide(sel, True)
                    If sld Is Nothing Then Exit Sub
                    Dim ps = app.ActivePresentation.PageSetup
                    Dim tb = sld.Shapes.AddTextbox(MsoTextOrientation.msoTextOrientationHorizontal, ps.SlideWidth / 4, ps.SlideHeight / 4, ps.SlideWidth / 2, 50)
                    tb.TextFrame.TextRange.Text = txt
                    tb.Select()
            End Select
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            CommonBL.SaveLog("Paste Unformatted Text", LogType.Action, "", False)
        End Try
    End Sub

#End Region

#Region "Position and size"

    ''' <summary>
    ''' Aligns the selected shapes to the top of the topmost one and groups them.
    ''' </summary>
    Protected Friend Sub AlignTopAndGroup()
        Try
            If Not CommonBL.CheckWindowIsOpen(False, True, False) Then Exit Sub
            Dim sel = app.ActiveWindow.Selection
            If SelectionExtensions.ShapeCount(sel) < 2 Then
                CommonBL.MyMsgBox("Please select two or more shapes to align and group.", MsgBoxStyle.Information, "", False, False)
                Exit Sub
            End If
            Dim sr = sel.ShapeRange
            Dim top As Single = Single.MaxValue
            For i As Integer = 1 To sr.Count
                top = Math.Min(top, sr(i).Top)
            Next
            For i As Integer = 1 To sr.Count
                sr(i).Top = top
            Next
            sr.Group().Select()
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            CommonBL.SaveLog("Align Top and Group", LogType.Action, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Remembers the position and size of each selected shape, the column widths and row heights
    ''' of selected tables, and picks up the first shape's format, for SetObjectAttributes.
    ''' </summary>
    Protected Friend Sub GetObjectAttributes()
        Try
            If Not CommonBL.CheckWindowIsOpen(False, True, False) Then Exit Sub
            Dim shapes = SelectedShapes(False)
            If shapes.Count = 0 Then
                CommonBL.MyMsgBox("Please select the shape(s) or table whose position, size and format should be remembered.", MsgBoxStyle.Information, "", False, False)
                Exit Sub
            End If
            SavedShapes.Clear()
            SavedTables.Clear()
            For Each shp In shapes
                Dim r As New RectangleSingle With {.Top = shp.Top, .Left = shp.Left, .Height = shp.Height, .Width = shp.Width}
                Try
                    If shp.Adjustments.Count > 0 Then r.Adjustment1 = shp.Adjustments(1)
                Catch ex As Exception
                End Try
                SavedShapes.Add(r)

                Dim sizes As New List(Of Single)
                If shp.HasTable = MsoTriState.msoTrue Then
                    ' The column count first, then the column widths, then the row heights.
                    sizes.Add(shp.Table.Columns.Count)
                    For c As Integer = 1 To shp.Table.Columns.Count
                        sizes.Add(shp.Table.Columns(c).Width)
                    Next
                    For rw As Integer = 1 To shp.Table.Rows.Count
                        sizes.Add(shp.Table.Rows(rw).Height)
                    Next
                End If
                SavedTables.Add(sizes)
            Next
            Try
                shapes(0).PickUp()
            Catch ex As Exception
            End Try
            attributesSaved = True
            InvalidateControlWrapper("SetPosition")
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            CommonBL.SaveLog("Remember Position", LogType.Action, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Gives the selected shapes the remembered position, size and (picked-up) format, in selection
    ''' order; when more shapes are selected than were remembered, the last remembered one is used
    ''' for the rest. Tables also get the remembered column widths and row heights.
    ''' </summary>
    Protected Friend Sub SetObjectAttributes()
        Try
            If Not CommonBL.CheckWindowIsOpen(False, True, False) Then Exit Sub
            If Not attributesSaved OrElse SavedShapes.Count = 0 Then Exit Sub
            Dim shapes = SelectedShapes(False)
            For i As Integer = 0 To shapes.Count - 1
                Dim shp = shapes(i)
                Dim k = Math.Min(i, SavedShapes.Count - 1)
                Dim r = SavedShapes(k)

                If shp.HasTable = MsoTriState.msoTrue Then
                    Dim sizes = SavedTables(k)
                    If sizes.Count > 0 Then
                        Dim cols = CInt(sizes(0))
                        For c As Integer = 1 To Math.Min(cols, shp.Table.Columns.Count)
                            shp.Table.Columns(c).Width = sizes(c)
                        Next
                        For rw As Integer = 1 To Math.Min(sizes.Count - 1 - cols, shp.Table.Rows.Count)
                            shp.Table.Rows(rw).Height = sizes(cols + rw)
                        Next
                    End If
                Else
                    Try
                        shp.Apply()
                    Catch ex As Exception
                    End Try
                    shp.Width = r.Width
                    shp.Height = r.Height
                    Painter.AdjustShapeCorner(shp, r.Adjustment1, Nothing)
                End If
                shp.Left = r.Left
                shp.Top = r.Top
            Next
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            CommonBL.SaveLog("Set Position", LogType.Action, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Rescales the selected shapes: percent 0 opens the Rescale dialog, any other value scales
    ''' by that percentage at once.
    ''' </summary>
    Protected Friend Sub Rescale(percent As Integer)
        Try
            If Not CommonBL.CheckWindowIsOpen(False, True, False) Then Exit Sub
            Using frm As New QuaveVan.Rescale(app)
                If Not frm.SetSelection() Then Exit Sub
                If percent = 0 Then
                    frm.ShowDialog()
                Else
                    frm.SilentScale(percent)
                End If
            End Using
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            CommonBL.SaveLog("Rescale " & percent, LogType.Action, "", False)
        End Try
    End Sub

#End Region

#Region "Stamps, camouflage, filename tags"

    ''' <summary>
    ''' Adds (or, where it is already there, removes) the stamp on the selected slides. True when
    ''' the stamp was applied, so its ribbon button is redrawn.
    ''' </summary>
    Protected Friend Function AddStamp(icon As BL.RibbonIcon.Icon) As Boolean
        Try
            If Not CommonBL.CheckWindowIsOpen(False, True, False) Then Return False
            If Not BL.RibbonIcon.Stamps.ContainsKey(icon) Then Return False
            BL.RibbonIcon.Stamps(icon).Apply(False, False, "", CInt(icon))
            My.Settings.ShapeFormatLastStamp = icon.ToString
            Return True
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            CommonBL.SaveLog("Add Stamp", LogType.Action, icon.ToString, False)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Deletes every stamp from every slide of the presentation.
    ''' </summary>
    Protected Friend Sub DeleteStamps()
        Try
            If Not CommonBL.CheckWindowIsOpen(False, True, False) Then Exit Sub
            BL.RibbonIcon.RemoveAllStampsAllSlides()
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            CommonBL.SaveLog("Delete Stamps", LogType.Action, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Adds (turnOn) or removes a near-white overlay on each slide master and on the first slide,
    ''' hiding the template's identifying design. The presentation's CAMOUFLAGE tag records the
    ''' state for the toggle button.
    ''' </summary>
    Protected Friend Sub SetCamouflage(turnOn As Boolean)
        Try
            If Not CommonBL.CheckWindowIsOpen(False, False, True) Then Exit Sub
            Dim pres = app.ActivePresentation
            Dim targets As New List(Of Shapes)
            For i As Integer = 1 To pres.Designs.Count
                targets.Add(pres.Designs(i).SlideMaster.Shapes)
            Next
            If pres.Slides.Count > 0 Then targets.Add(pres.Slides(1).Shapes)

            For Each shps In targets
                For i As Integer = shps.Count To 1 Step -1
                    If shps(i).Tags(TagConstants.Camouflage_Shape) <> "" Then shps(i).Delete()
                Next
                If turnOn Then
                    Dim cover = shps.AddShape(MsoAutoShapeType.msoShapeRectangle, 0, 0, pres.PageSetup.SlideWidth, pres.PageSetup.SlideHeight)
                    cover.Name = TagConstants.Camouflage_Shape
                    cover.Fill.ForeColor.RGB = RGB(255, 255, 255)
                    cover.Fill.Transparency = My.Settings.camouflageTransparency
                    cover.Fill.Solid()
                    cover.Line.Visible = MsoTriState.msoFalse
                    cover.Tags.Add(TagConstants.Camouflage_Shape, "Y")
                    cover.ZOrder(MsoZOrderCmd.msoBringToFront)
                End If
            Next

            If turnOn Then
                pres.Tags.Add(TagConstants.Camouflage_Shape, "Y")
            Else
                pres.Tags.Delete(TagConstants.Camouflage_Shape)
            End If
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            CommonBL.SaveLog("Camouflage " & If(turnOn, "On", "Off"), LogType.Action, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the file name and slide number as a small note at the top left of each selected slide
    ''' (the full path with Ctrl held), or removes it where the first selected slide has one. The
    ''' slide is tagged with the same text for SelectFilenameTaggedSlides.
    ''' </summary>
    Protected Friend Sub SetFilename()
        Try
            If Not CommonBL.CheckWindowIsOpen(False, True, False) Then Exit Sub
            Dim pres = app.ActivePresentation
            Dim fileName = If(IsControlKeyDown(LeftKeyOrRightKey), pres.FullName, pres.Name)
            Dim indexes = GetSelectedSlideIndex()
            If indexes.Length = 0 Then Exit Sub
            Dim remove = pres.Slides(indexes(0)).Tags(cShapeName) <> ""

            For Each idx In indexes
                Dim sld = pres.Slides(idx)
                For i As Integer = sld.Shapes.Count To 1 Step -1
                    If sld.Shapes(i).Name = cShapeName Then sld.Shapes(i).Delete()
                Next
                If remove Then
                    sld.Tags.Delete(cShapeName)
                Else
                    Dim stampText = $"{fileName} - slide {sld.SlideNumber}"
                    Dim tb = sld.Shapes.AddTextbox(MsoTextOrientation.msoTextOrientationHorizontal, 0, 0, pres.PageSetup.SlideWidth / 2, 12)
                    tb.Name = cShapeName
                    tb.TextFrame.WordWrap = MsoTriState.msoFalse
                    With tb.TextFrame.TextRange
                        .Text = stampText
                        .Font.Size = 8
                        .Font.Color.RGB = RGB(128, 128, 128)
                    End With
                    sld.Tags.Add(cShapeName, stampText)
                End If
            Next
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            CommonBL.SaveLog("Set Filename", LogType.Action, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Selects every slide tagged by SetFilename.
    ''' </summary>
    Protected Friend Sub SelectFilenameTaggedSlides()
        Try
            If Not CommonBL.CheckWindowIsOpen(False, True, False) Then Exit Sub
            Dim pres = app.ActivePresentation
            Dim tagged As New List(Of Integer)
            For i As Integer = 1 To pres.Slides.Count
                If pres.Slides(i).Tags(cShapeName) <> "" Then tagged.Add(i)
            Next
            If tagged.Count = 0 Then
                CommonBL.MyMsgBox("No slides are tagged with their filename.", MsgBoxStyle.Information, "", False, False)
                Exit Sub
            End If
            pres.Slides.Range(tagged.ToArray()).Select()
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            CommonBL.SaveLog("Select Filename Tagged Slides", LogType.Action, "", False)
        End Try
    End Sub

#End Region

End Class
