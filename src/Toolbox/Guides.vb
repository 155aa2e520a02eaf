' Inserts, resets and updates slide-element shape definitions and applies their paragraph styling;
' the definitions are kept as one JSON list in My.Settings.ToolkitShapes. Every method
' deserializes that list again when it needs it, so each call sees the latest saved state.
' Insertion looks up matching items and passes each one to the item overload of BuildShape. That
' overload builds the shapes on every target slide, positions them and selects text. Reset and
' update replace one entry in the list and write it back through SaveThumbnails, which also flags
' every task pane to reload. Option Compare Text makes the = and <> string comparisons here
' case-insensitive.
Option Compare Text

Imports System.Collections.ObjectModel
Imports System.Drawing
Imports System.Linq
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Windows.Media.Animation

Imports DocumentFormat.OpenXml

Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums

Imports Newtonsoft.Json
Imports Newtonsoft.Json.Converters

Imports QuaveVan.Guides

Namespace Toolbox
    Partial Public Class Guides
        Implements ISnapStrategy

        ''' <summary>
        ''' Finds items by GUID when guidId is set and by name otherwise, because a Nothing Guid
        ''' equals Guid.Empty. Every match is built, since the loop does not exit after a hit.
        ''' Exceptions are swallowed, so a failed lookup inserts nothing and gives no message.
        ''' </summary>
        Friend Sub BuildShape(name As String, Optional guidId As Guid = Nothing, Optional vm As GuidesViewModel = Nothing)

            Try

                ' Nothing is inserted when the window check fails.
                If Not CommonBL.CheckWindowIsOpen(False, False, False) Then Exit Sub

                ' If name starts with # then remove the # else the layout can't be found (# is used to support sorting of the autoshapes menu)
                If name.StartsWith("#") Then
                    name = name.Substring(1)
                End If

                ' The list is read from settings on each call, so shapes saved by
                ' UpdateShapeFavourite or ResetSlideElement take effect at once.
                Dim thumbnailItems As List(Of GuidesModel.ThumbnailItem) = JsonConvert.DeserializeObject(Of List(Of GuidesModel.ThumbnailItem))(My.Settings.ToolkitShapes)

                For Each item In thumbnailItems
                    If guidId <> Nothing Then

                        If guidId = item.GUID Then BuildShape(item)

                    Else

                        If item.Name = name Then BuildShape(item)

                    End If
                Next
            Catch ex As Exception

            End Try

        End Sub

        ''' <summary>
        ''' Builds one item on every target slide. The targets are all slides selected in the
        ''' thumbnail pane, or else the single slide of the current shape or text selection. Each
        ''' slide has its own Try, so a failure on one slide does not stop the others. The Finally
        ''' block records timing and writes the log even when the build fails.
        ''' </summary>
        Friend Sub BuildShape(item As GuidesModel.ThumbnailItem, Optional vm As GuidesViewModel = Nothing)

            Dim sw As Stopwatch = Stopwatch.StartNew

            Try

                ' Called once, before the first slide is changed.
                CommonBL.SaveUndo()

                Dim slds As New List(Of Slide)

                If appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionSlides Then
                    ' A slide is selected or a range of slides is selected in the thumbnails.
                    slds.AddRange(appl.ActiveWindow.Selection.SlideRange.ToList)
                Else
                    ' A shape is selected on the slide, or there is only a text insertion point.
                    slds.Add(appl.ActiveWindow.Selection.GetSelectedSlide(False))
                End If

                ' True only when the user works on one slide in the editing pane. For example, one
                ' shape selected on a slide gives True, but one slide selected in the thumbnails
                ' gives False because the selection type is still slides. This flag decides
                ' whether the selection state is refreshed and whether the new shapes are
                ' selected.
                Dim bSingleSelectedSlideItem As Boolean = (slds.Count = 1 AndAlso appl.ActiveWindow.Selection.Type <> PpSelectionType.ppSelectionSlides)

                Dim sec As Section = Nothing

                ' Called once per call, not once per slide.
                NotifyFirstUse(item)

                For Each Slide As Slide In slds
                    Try
                        ' This is the shape count before insertion, so indices cntr+1 to Count are
                        ' the new shapes. For example, with 5 shapes before and 2 added, the later
                        ' loops visit 7 and then 6.
                        Dim cntr As Integer = Slide.Shapes.Count
                        ' Only these two item GUIDs record section data before the build. Ordinal
                        ' string equality is used here (not Option Compare Text), and
                        ' ToString("B") gives lowercase braces, which the literals match.
                        If {"{b0e64b3b-f642-4324-9059-3ab0fdc99ae5}", "{6d3671c0-4bb8-40a7-b1eb-7e053de6d6dc}"}.Contains(item.GUID.ToString("B")) Then
                            sec = New Section
                            sec.SaveSectionData(Slide)
                        End If

                        Dim newShapes As List(Of Shape) = ShapeJson.ShapeGenerator.BuildShapesFromJson(item, Slide)

                        ' When sec is Nothing the condition evaluates to Nothing, which If treats
                        ' as False.
                        If sec?.HasSection Then
                            sec.ReplaceSection(newShapes)
                        End If

                        ' Text is sized before positioning, because placement depends on the shape
                        ' bounds.
                        For x As Integer = 0 To newShapes.Count - 1
                            SizeText(newShapes.Item(x), True, Slide)
                        Next

                        ' Placement has four routes. A guide-tagged chevron snaps to the gutter.
                        ' An item carrying a PP_ALIGN_GUIDES tag is positioned by guide. A
                        ' horizontal-snap item goes into a free cell. Legend shapes go to a clear
                        ' top-right area, and anything else goes into a relative clear area.
                        If newShapes IsNot Nothing AndAlso newShapes(0).IsAutoShapeType(MsoAutoShapeType.msoShapeChevron) AndAlso newShapes(0).IsTagged("PP_ALIGN_GUIDES", "G") Then
                            SnapToGutter(newShapes(0), newShapes(0).RotatedCoords, True, True)

                            ' Selection state is refreshed only in the single-slide case, and only
                            ' while shapes or text are selected.
                            If bSingleSelectedSlideItem AndAlso {PpSelectionType.ppSelectionShapes, PpSelectionType.ppSelectionText}.Contains(AddinCore.CurrentSelection.Type) Then
                                UpdateLastStatesForSelection(AddinCore.CurrentSelection.ShapeRange, False)
                            End If

                        Else
                            If newShapes IsNot Nothing AndAlso item.HasTag("PP_ALIGN_GUIDES", Nothing) Then
                                ' Guide positioning is skipped for overridden items and when a
                                ' saved section was replaced. If converts a Nothing from
                                ' sec?.HasSection into False.
                                If Not item.Override AndAlso Not If(sec?.HasSection, False) Then
                                    PositionByGuide(newShapes, item.Tags("PP_ALIGN_GUIDES"))
                                End If
                                If bSingleSelectedSlideItem AndAlso {PpSelectionType.ppSelectionShapes, PpSelectionType.ppSelectionText}.Contains(AddinCore.CurrentSelection.Type) Then
                                    UpdateLastStatesForSelection(AddinCore.CurrentSelection.ShapeRange, False)
                                End If
                            Else
                                ' A first shape tagged with this GUID skips cell placement even
                                ' when the item snaps horizontally.
                                If item.SnapHorizontal AndAlso Not newShapes(0).IsTagged("PP_GUID", "{da87f7da-c0be-4ff7-8444-7949457b32bc}") Then
                                    PlaceNewShapesInAvailableCell(Slide, newShapes, item.SnapHorizontal)
                                    If item.SnapHorizontal Then
                                        ' Column-width snapping runs only for single-shape items,
                                        ' and it visits each new shape from the newest down.
                                        If item.ShapeData.Count = 1 Then
                                            For x As Integer = Slide.Shapes.Count To cntr + 1 Step -1
                                                SnapShapeColumnWidth(Slide.Shapes(x), Slide)
                                            Next
                                        End If
                                        ' Text is sized again after cell placement and width
                                        ' snapping, since both can change the shape widths.
                                        For x As Integer = 0 To newShapes.Count - 1
                                            SizeText(newShapes.Item(x), True, Slide)
                                        Next
                                    End If
                                ElseIf newShapes(0).IsTagged({"PP_GUID"}, TagConstants.LegendGuids) Then
                                    ' Legend shapes, recognised by their PP_GUID tag, are placed
                                    ' in a clear area aligned top-right.
                                    FindClearSpaceOnSlide.PositioninClearArea(newShapes, ContentAlignment.TopRight)
                                Else
                                    If Not item.Override Then
                                        ' Overridden items keep the position stored in their
                                        ' definition and are not moved into a relative clear area.
                                        FindClearSpaceOnSlide.PositioninRelativeArea(newShapes)
                                    End If
                                    For x As Integer = Slide.Shapes.Count To cntr + 1 Step -1
                                        ' Every new shape, newest first, is offset when it lands
                                        ' exactly on another shape.
                                        Slide.Shapes(x).OffsetIfExactOverlap(Slide, 1, 0, Nothing, 20, 20)
                                    Next
                                End If
                            End If
                        End If

                        ' The first shape whose text contains TextToSelect gets the text
                        ' selection, and the search stops there. If no shape has it, all new
                        ' shapes are selected. Select(x = 0) passes True (replace the selection)
                        ' only for the first shape, so the later shapes are added to it.
                        If bSingleSelectedSlideItem Then
                            Dim bTokenStringFound As Boolean = False
                            For x As Integer = 0 To newShapes.Count - 1
                                If newShapes.Item(x).SelectText(item.TextToSelect, item.SelectFirstCharacter) Then
                                    bTokenStringFound = True : Exit For
                                End If
                            Next
                            If Not bTokenStringFound Then
                                For x As Integer = 0 To newShapes.Count - 1
                                    newShapes.Item(x).Select(x = 0)
                                Next
                            End If
                        End If

                    Catch ex As Exception

                    End Try
                Next
                ' Checked once per call, after all slides, whatever happened on each slide.
                If item.GUID.ToString("B") = "{b58d073f-bd44-41b7-90fd-a005b73fc8e4}" Then PopupNotification("SlideElementStickyFYI") ' speaker notes logo
            Catch ex As Exception

            Finally
                ' The entry is keyed as "BuildShape - <item name>", because GetCurrentMethod
                ' returns this method's name.
                Features.Painter.PerfMonitor.AddTime(MethodBase.GetCurrentMethod.Name & String.Format(" - {0}", item.Name), sw.ElapsedMilliseconds)
                CommonBL.SaveLog("Slide Elements Insert Shape", LogType.Action, item.Name, False)
            End Try

        End Sub

        ''' <summary>
        ''' The reapply-format notice is shown for single-shape items when the item is overridden or
        ''' when the first-use popup call returns False.
        ''' </summary>
        Private Sub NotifyFirstUse(item As GuidesModel.ThumbnailItem)
            Try
                If item.Override OrElse Not PopupNotification("SlideElementFirstUse", ToastMessageType.Tip) Then
                    If item.ShapeData.Count = 1 Then
                        PopupNotification("SlideElementReapplyFormat")
                    End If
                End If
            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>
        ''' Finds the target in one of three ways. With neither argument, it uses the current
        ''' selection. With an index, it uses the stored entry at that index and ignores any item
        ''' passed in. With an item only, it looks up that item's index by GUID. After the user
        ''' confirms (the default button is the second one), it replaces the entry with the matching
        ''' factory-default item and then saves, notifies and logs.
        ''' </summary>
        Protected Friend Shared Sub ResetSlideElement(Optional item As GuidesModel.ThumbnailItem = Nothing, Optional index As Integer = -1)

            Dim oc As ObservableCollection(Of GuidesModel.ThumbnailItem) = Nothing

            If item Is Nothing AndAlso index < 0 Then
                ' Passing 0 ms forces a fresh lookup from the selection whenever any time has
                ' passed since the last check.
                item = GetSelectedItemThumbnail(index, 0)
            ElseIf index >= 0 Then
                item = JsonConvert.DeserializeObject(Of ObservableCollection(Of GuidesModel.ThumbnailItem))(My.Settings.ToolkitShapes).Item(index)
            Else
                oc = JsonConvert.DeserializeObject(Of ObservableCollection(Of GuidesModel.ThumbnailItem))(My.Settings.ToolkitShapes)
                Dim selectedItem As GuidesModel.ThumbnailItem = oc.FirstOrDefault(Function(i) i.GUID = item.GUID)
                ' The index is -1 when no stored entry has the GUID, and then no replacement
                ' happens below.
                index = oc.IndexOf(selectedItem)
            End If

            ' Exits when the selection held no slide-element shape and no index was found.
            If item Is Nothing AndAlso index < 0 Then Exit Sub

            If vbYes = MyMsgBox("Are you sure you wish to reset the shape style to factory default?", vbYesNoCancel + vbQuestion + vbDefaultButton2, "", False, False) Then

                Dim tkShapes As List(Of GuidesModel.ThumbnailItem) = New List(Of GuidesModel.ThumbnailItem)
                ' The serialize and deserialize round trip creates new ThumbnailItem objects, so
                ' the edits below do not touch FactoryDefaultShapes itself.
                Dim FDS As String = SerializeToJson(FactoryDefaultShapes, Formatting.Indented)

                Try
                    tkShapes = JsonConvert.DeserializeObject(Of List(Of GuidesModel.ThumbnailItem))(FDS)
                Catch ex As Exception

                End Try
                ' The collection is loaded only if the third lookup branch has not already loaded
                ' it.
                If oc Is Nothing Then oc = JsonConvert.DeserializeObject(Of ObservableCollection(Of GuidesModel.ThumbnailItem))(My.Settings.ToolkitShapes)
                If index >= 0 Then
                    For Each ti As GuidesModel.ThumbnailItem In tkShapes
                        ' Only the first factory item with the same GUID is applied. If none
                        ' matches, nothing is saved and no notice is shown.
                        If ti.GUID = item?.GUID Then
                            ti.AdminMode = oc.Item(index).AdminMode ' preserve admin mode for this item
                            ti.SortOrder = oc.Item(index).SortOrder ' preserve sort order and favourite for this item
                            ti.Override = False ' reset the override status for this item
                            oc.Item(index) = ti
                            Guides.SaveThumbnails(oc)
                            PopupNotification("SlideElementFactoryDefaultRestored", ToastMessageType.Info, {oc.Item(index).Name})
                            SaveLog("Slide Elements Restore", LogType.Action, "", False)
                            Exit Sub
                        End If
                    Next
                End If

            End If

        End Sub

        ''' <summary>
        ''' Cache for GetSelectedItemThumbnail: the time of the last check in UTC, plus the item and
        ''' index it found. The default Date makes the first call always do a full lookup.
        ''' </summary>
        Private Shared lastSelectedItemCheck As Date
        Private Shared lastItem As GuidesModel.ThumbnailItem
        Private Shared lastIndex As Integer

        ''' <summary>
        ''' When more than minCheckMilliseconds have passed since the last check, it reads the
        ''' PP_GUID tag of the first selected shape and finds that item in settings. Otherwise it
        ''' returns the cached item and index. The cached path also resets the timestamp, so calls
        ''' every 300 ms with a 500 ms window keep returning the cache. Results of Nothing leave the
        ''' cache and the timestamp unchanged.
        ''' </summary>
        Protected Friend Shared Function GetSelectedItemThumbnail(Optional ByRef index As Integer = -1, Optional minCheckMilliseconds As Integer = 0) As GuidesModel.ThumbnailItem

            If (Date.UtcNow - lastSelectedItemCheck).TotalMilliseconds > minCheckMilliseconds Then

                If appl.ActiveWindow.Selection.IsShapeOrText Then
                    Dim spe As Shape = appl.ActiveWindow.Selection.ShapeRange(1)
                    If spe.IsTagged("PP_GUID", Nothing) Then

                        Dim tg As String = spe.Tags("PP_GUID")

                        If tg <> "" Then

                            ' A malformed tag makes Guid.Parse throw to the caller, because this
                            ' method has no Try.
                            Dim sg As Guid = Guid.Parse(tg)

                            Dim oc As ObservableCollection(Of GuidesModel.ThumbnailItem) = JsonConvert.DeserializeObject(Of ObservableCollection(Of GuidesModel.ThumbnailItem))(My.Settings.ToolkitShapes)
                            Dim selectedItem As GuidesModel.ThumbnailItem = oc.FirstOrDefault(Function(i) i.GUID = sg)
                            ' The index is -1 when no entry has the GUID; a Nothing item and a -1
                            ' index are then cached.
                            index = oc.IndexOf(selectedItem)
                            lastIndex = index
                            lastItem = selectedItem
                            lastSelectedItemCheck = Date.UtcNow
                            Return selectedItem

                        Else
                            Return Nothing
                        End If
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            Else
                index = lastIndex
                lastSelectedItemCheck = Date.UtcNow
                Return lastItem
            End If

        End Function

        ''' <summary>
        ''' Stores the selected shape's current look into its slide-element entry. The entry is the
        ''' given item or, failing that, the one whose GUID is in the selected shape's PP_GUID tag.
        ''' Any exception, including a bad tag in Guid.Parse, is logged and reported by the Catch
        ''' block.
        ''' </summary>
        Protected Friend Shared Sub UpdateShapeFavourite(Optional item As GuidesModel.ThumbnailItem = Nothing)

            Dim itemName As String = item?.Name

            Try
                ' A shape or text selection is required, since the new definition is taken from
                ' it.
                If Not AddinCore.CurrentSelection.IsShapeOrText Then
                    PopupNotification("SlideElementUpdate", ToastMessageType.Warning, {itemName})
                    Exit Sub
                End If

                Dim oc As ObservableCollection(Of GuidesModel.ThumbnailItem)
                Dim oi As GuidesModel.ThumbnailItem
                Dim index As Integer

                If item Is Nothing Then

                    ' get selected item
                    oc = JsonConvert.DeserializeObject(Of ObservableCollection(Of GuidesModel.ThumbnailItem))(My.Settings.ToolkitShapes)
                    If appl.ActiveWindow.Selection.IsShapeOrText Then
                        Dim spe As Shape = appl.ActiveWindow.Selection.ShapeRange(1)
                        If spe.IsTagged("PP_GUID", Nothing) Then
                            Dim sg As Guid = Guid.Parse(spe.Tags("PP_GUID"))
                            item = oc.FirstOrDefault(Function(i) i.GUID = sg)
                            index = oc.IndexOf(item)
                            If item Is Nothing Then
                                PopupNotification("Please select a shape that was created from a Slide Element", ToastMessageType.Error)
                                Exit Sub
                            End If
                            itemName = item.Name
                        End If
                    End If

                    If item Is Nothing Then
                        ' When the selected shape has no PP_GUID tag, it looks for a Nothing entry
                        ' in the list. IndexOf returns -1 when there is none, and a blank item is
                        ' used instead.
                        oi = oc.FirstOrDefault(Function(i) i Is Nothing)
                        index = oc.IndexOf(oi)
                        item = New GuidesModel.ThumbnailItem
                    End If
                Else
                    oc = JsonConvert.DeserializeObject(Of ObservableCollection(Of GuidesModel.ThumbnailItem))(My.Settings.ToolkitShapes)
                    oi = oc.FirstOrDefault(Function(i) i.GUID = item.GUID)
                    index = oc.IndexOf(oi)
                    itemName = item.Name
                End If

                If item Is Nothing Then
                    PopupNotification("Please select a shape that was created from a Slide Element", ToastMessageType.Error)
                    Exit Sub
                End If

                Dim gd As String = item.GUID.ToString("B")
                ' For these item GUIDs, with exactly one shape selected, the update is refused
                ' unless that shape carries the same GUID tag. Array Contains compares strings
                ' ordinally, and the lowercase ToString("B") form matches the literals.
                If {"{0c9d4da0-3fb4-4cef-b90c-a5edda932025}", "{a9636614-4db6-4c02-93e6-215fc024dce3}", "{b0e64b3b-f642-4324-9059-3ab0fdc99ae5}", "{6d3671c0-4bb8-40a7-b1eb-7e053de6d6dc}", "{7b0ae25a-31af-45ad-8cc6-5108dd5fd890}", "{2f870dfd-c269-415c-ba35-f7d81bf62f40}", "{da87f7da-c0be-4ff7-8444-7949457b32bc}", "{0c9d4da0-3fb4-4cef-b90c-a5edda932025}", "{74163654-2245-4f3e-983e-3d1943d19262}", "{3dbc8ef0-eeab-4bdb-b23b-af8881c9883a}", "{afc1878e-8600-4cdd-9088-e4091d9a765e}", "{7bcab04c-28cf-4fd3-b966-163bf9ae981c}"}.Contains(gd) AndAlso _
                                    appl.ActiveWindow.Selection.ShapeCount = 1 AndAlso Not appl.ActiveWindow.Selection.ShapeRange(1).IsTagged("PP_GUID", gd) Then
                    PopupNotification("SlideElementCannotUpdate", ToastMessageType.Warning, {itemName})
                    Exit Sub
                End If

                ' The list is replaced and saved only when a stored position was found.
                If index >= 0 Then
                    oc.Item(index) = ShapeJson.ShapeGenerator.UpdateThumbnailItem(item, True, False)
                    Guides.SaveThumbnails(oc)
                    SaveLog("Slide Elements Update Shape", LogType.Action, "", False)
                End If
                PopupNotification("SlideElementUpdated", ToastMessageType.Info, {itemName})

            Catch ex As Exception
                SaveLog("ERROR", LogType.LogError, ex.ToString, False)
                PopupNotification("The slide element could not be updated", ToastMessageType.Error)
            End Try

        End Sub

        Protected Friend Shared Sub SaveThumbnails(Thumbnails As ObservableCollection(Of GuidesModel.ThumbnailItem))
            ' Stored compactly, without indentation, unlike the indented factory-default text used
            ' in ResetSlideElement.
            My.Settings.ToolkitShapes = SerializeToJson(Thumbnails, Formatting.None)
            SaveMySettings(False)
            SetRefreshFlagForAllPresentations(alsoUpdateCurrentPres:=True)   ' need to save My.Settings before doing this
        End Sub

        ''' <summary>
        ''' With alsoUpdateCurrentPres True, currentPresHwnd stays 0, so every pane takes the
        ''' refresh branch. With False, only the active window's pane has its flag cleared. Each
        ''' pane is handled in its own Try, so one failing pane does not stop the rest.
        ''' </summary>
        Protected Friend Shared Sub SetRefreshFlagForAllPresentations(Optional ByVal alsoUpdateCurrentPres As Boolean = False)
            ' all of the windows share the same ToolkitShapes in My.Settings (since they depend on the current selection state),
            ' so there is no reason to refresh ToolkitShapes for the current presentation, instead just defer refresh to the other windows
            Try
                Dim currentPresHwnd As Int64 = 0
                If Not alsoUpdateCurrentPres Then
                    currentPresHwnd = coreColorTools.GetActiveWindowHwnd()
                End If
                For Each kvp As KeyValuePair(Of Int64, NetOffice.OfficeApi._CustomTaskPane) In coreColorTools._customTaskPanes
                    Try
                        RefreshPaneShapeElements(kvp, alsoUpdateCurrentPres, currentPresHwnd)
                    Catch ex As Exception

                    End Try
                Next
            Catch ex As Exception
                SaveLog("ERROR", LogType.LogError, ex.ToString, False)
            End Try

        End Sub

        ''' <summary>The step on the (WPF-hosting) pane in a method of its own, so the save runs where WPF is missing.</summary>
        Private Shared Sub RefreshPaneShapeElements(kvp As KeyValuePair(Of Int64, NetOffice.OfficeApi._CustomTaskPane), alsoUpdateCurrentPres As Boolean, currentPresHwnd As Int64)
            ' For example, with alsoUpdateCurrentPres False and the pane key equal to the active
            ' window handle, the pane is marked as not needing a refresh. Any other pane is
            ' refreshed.
            If Not alsoUpdateCurrentPres AndAlso kvp.Key = currentPresHwnd Then
                Dim cc As GUI.ColorControl = TryCast(kvp.Value.ContentControl, GUI.ColorControl)
                If cc IsNot Nothing Then
                    cc.refreshShapeElements = False
                End If
            Else
                ' update all of the tool windows except for the current pres, since they are currently displaying the stale My.Settings.ToolkitShapes 
                ' which has just been replaced with newly saved state.
                Dim cc As GUI.ColorControl = TryCast(kvp.Value.ContentControl, GUI.ColorControl)
                If cc IsNot Nothing Then
                    cc.refreshShapeElements = True
                    ' The flag is set before CheckShapeElementRefresh, which is called right away.
                    cc.CheckShapeElementRefresh()
                End If
            End If
        End Sub

#Region "Painter"
        ''' <summary>
        ''' Restyles the selected paragraphs using the first shape definition of the item whose GUID
        ''' string matches guidid. Thanks to Option Compare Text, the match ignores letter case.
        ''' Nothing happens unless text is selected or when no item matches. Errors are swallowed,
        ''' and the debug trace records each stage.
        ''' </summary>
        Friend Sub SetParagraphFormat(paragraphChange As Integer, guidid As String)
            WriteDebugDetailed("SetParagraphFormat - top, paragraphChange:" & paragraphChange & ", guidid:" & guidid)
            Try
                If appl.ActiveWindow.Selection.IsText Then
                    Dim item As GuidesModel.ThumbnailItem = Nothing
                    Dim thumbnails As List(Of GuidesModel.ThumbnailItem) = JsonConvert.DeserializeObject(Of List(Of GuidesModel.ThumbnailItem))(My.Settings.ToolkitShapes)
                    WriteDebugDetailed("SetParagraphFormat - deserialised")
                    ' This is really an exhaustive loop as guid is in general unique
                    For Each thumbnail In thumbnails
                        If guidid = thumbnail.GUID.ToString("B") Then
                            WriteDebugDetailed("SetParagraphFormat - thumnail found: " & guidid)
                            ' Thumbnail found
                            item = thumbnail
                            Exit For
                        End If
                    Next
                    WriteDebugDetailed("SetParagraphFormat - if")
                    If item IsNot Nothing Then
                        Dim plist As List(Of Integer) = GetSelectedParagraphIndices()
                        WriteDebugDetailed("SetParagraphFormat - GetSelectedIndices done")
                        For Each i As Integer In plist
                            ' Build the paragraphs for the textbox with the styling from the shape clicked
                            Dim paragraphLevel As Integer = AddinCore.Appl.ActiveWindow.Selection.ShapeRange(1).TextFrame.TextRange.Paragraphs(i).IndentLevel
                            WriteDebugDetailed("SetParagraphFormat - Build para start")
                            ' The target level is the current indent plus paragraphChange minus 1;
                            ' for example, level 2 with a change of 1 stays at 2. The final flag
                            ' is True for the last paragraph and for the extra index Count+1 that
                            ' GetSelectedParagraphIndices can return.
                            ShapeJson.ShapeGenerator.BuildParagraph(item.ShapeData(0).TextFrame, paragraphLevel + paragraphChange - 1, paragraphChange, AddinCore.Appl.ActiveWindow.Selection.ShapeRange(1), i, i >= AddinCore.Appl.ActiveWindow.Selection.ShapeRange(1).TextFrame.TextRange.Paragraphs.Count, True, True)
                            WriteDebugDetailed("SetParagraphFormat - Build para end")
                        Next
                    End If
                    WriteDebugDetailed("SetParagraphFormat - end if")
                End If
            Catch ex As Exception

            End Try
            WriteDebugDetailed("SetParagraphFormat - end")
        End Sub

        ''' <summary>
        ''' Returns the 1-based indices of the paragraphs that overlap the text selection. The list
        ''' is empty when the selection is not text, and it is {1} when the shape has no text. When
        ''' the caret sits after the last paragraph and that paragraph is empty or ends with a
        ''' return, the result is Count+1, which stands for the line after the last paragraph.
        ''' </summary>
        Friend Function GetSelectedParagraphIndices() As List(Of Integer)
            ' Returns a list of paragraph indices in the selected text or 1 if no text selected

            Dim rv As New List(Of Integer)

            Dim selObj As Selection = AddinCore.Appl.ActiveWindow.Selection

            If selObj.Type <> PpSelectionType.ppSelectionText Then Return rv

            ' Determine start-of-selection TextRangeIndex and end-of-selection TextRangeIndex
            Dim selStart As Integer = selObj.TextRange.Start
            Dim selLen As Integer = selObj.TextRange.Length
            ' The end is inclusive. For example, start 5 with length 3 gives 7, and a caret
            ' (length 0) gives start = end.
            Dim selEnd As Integer = If(selLen > 0, selStart + selLen - 1, selStart)

            ' Default to 1, in case the whole shape is selected
            Dim parCount As Integer = 1
            Dim sh As Shape = selObj.ShapeRange(1)

            If sh.HasTextFrame = MsoTriState.msoTrue AndAlso sh.TextFrame.HasText = MsoTriState.msoTrue Then

                With sh.TextFrame.TextRange
                    parCount = .Paragraphs.Count

                    For i = 1 To parCount
                        ' Cache the current paragraph object
                        With .Paragraphs(i, 1)

                            Dim paraStart As Integer = .Start

                            'There's a strange discrepancy in Ranges that end with a Return, so assume we use the line before the start of the next..
                            Dim paraEnd As Integer = paraStart + .Length - 1

                            ' This is an inclusive range overlap test. For example, paragraphs
                            ' spanning 1-6 and 7-12 with a selection of 5-8 give both 1 and 2.
                            If (paraEnd >= selStart AndAlso paraStart <= selEnd) Then
                                'standard overlap check....
                                rv.Add(i)
                            ElseIf i = parCount AndAlso selStart > paraEnd Then
                                'Last paragraph: special case because of discrepancy in Ranges described above
                                'If we place the cursor at the beginning of the last paragraph, and the last paragraph is
                                'is a return, the start of pararaph = selStart = selEnd. 

                                If .Text = "" Then
                                    'cursor at end of last paragraph that contains no text..
                                    rv.Add(i + 1)
                                ' A trailing return means the caret is on a new empty line, so the
                                ' next index is reported.
                                ElseIf .Text.EndsWith(vbCr) Then
                                    rv.Add(i + 1)
                                Else
                                    ' Otherwise the caret is at the end of the last paragraph's
                                    ' text, which belongs to that paragraph.
                                    rv.Add(i)
                                End If

                            End If

                        End With

                    Next i

                End With

            Else
                ' A shape without text reports its first paragraph.
                rv.Add(1)
            End If

            Return rv

        End Function

#End Region

    End Class

End Namespace
