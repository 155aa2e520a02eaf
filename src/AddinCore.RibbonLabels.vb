' Builds the text that ribbon controls show as labels, plus their sizes, for a PowerPoint add-in
' built on NetOffice. GetRibbonLabelText first turns the id the ribbon sends into a real control
' id with GetSenderId and SplitControlComponents. It then picks a label by id, mostly the
' Labelname entry in FunctionNames.Controls, sometimes with live state added: settings, the
' current selection, the clipboard format, alignment mode or palette lock. The colour and palette
' labels live in separate helpers. The instance callbacks for height, width and image pass
' control.Id on to shared overloads; the size overloads return numbers as String and the callbacks
' convert them back with CInt.
Option Compare Text

Imports System
Imports System.Threading
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports Microsoft.VisualBasic
Imports System.Xaml.Schema
Imports NetOffice.OfficeApi.Tools.Utils
Imports Newtonsoft.Json.Converters
Imports NetOffice.ExcelApi.Tools
Imports System.Xml.Serialization
Imports QuaveVan.ColorPicker

Partial Public Class AddinCore


    ''' <summary>
    ''' Returns the label for a ribbon control id, and "" when a lookup fails. Many cases Return
    ''' straight away; the others set labelText and fall through to the optional tooltip update at
    ''' the end, so only those reach Hotkeys.UpdateToolTip. Any exception is logged with the id, and
    ''' whatever labelText held at that moment is returned.
    ''' </summary>
    Public Shared Function GetRibbonLabelText(controlid As String, Optional updateShortCutString As Boolean = False, Optional controltag As Object = Nothing) As String

        ' Starting at "" means a failed case, or a branch that never assigns, gives an empty label
        ' rather than Nothing.
        Dim labelText As String = ""
        Dim action As String = ""
        Try
            ' Hotkey variants are resolved next; afterwards the action variable holds whatever
            ' suffix that step left, and only the shape insert case reads it.
            controlid = GetSenderId(controlid)

            'if the control is a hotkey control, it needs to change the control id sent by the ribbon into the actual control id for proper operation
            SplitControlComponents(controlid, action)


            ' Under Option Compare Text these Case string matches ignore case, so "format" also
            ' selects the "Format" branch.
            Select Case controlid
                Case "ResetShapeElement", "UpdateShapeElement" 'added 2022.10.13
                    Dim lastClickedIndex As Integer = -1
                    ' Shows the name of the last clicked thumbnail in the label. For example,
                    ' Labelname "Update" and an item named "Logo" give "Update 'Logo'"; with no
                    ' item, the plain label is returned.
                    Dim lastClickedItem As Guides.GuidesModel.ThumbnailItem = Toolbox.Guides.GetSelectedItemThumbnail(lastClickedIndex, 500)
                    Dim control_label_text As String = FunctionNames.Controls(controlid).Labelname
                    If lastClickedItem IsNot Nothing Then
                        Return String.Format("{0} '{1}'", control_label_text, lastClickedItem.Name)
                    Else
                        Return control_label_text
                    End If


                ' Shape insert controls carry an action suffix. A label registered under the
                ' combined key wins, and unknown combinations fall back to a built label.
                Case FunctionNames.IdInsertShape
                    If action <> "" Then
                        Try
                            ' This indexer throws for a key that is not registered, and the Catch
                            ' below relies on that to reach the fallback.
                            labelText = FunctionNames.Controls(controlid & action).Labelname
                            Return labelText
                        Catch ex As Exception
                            ' If there is a undefined callout shape then we will define in FunctionText and make sure control is added in Ribbon
                            labelText = FunctionNames.Controls(controlid).Labelname & " - " & action.Trim("#"c)
                            Return labelText

                        End Try

                    Else
                        labelText = FunctionNames.Controls(controlid).Labelname
                        Return labelText
                    End If

                Case "Format"
                    labelText = "Format Toolbar"
                    Return labelText

                Case "SlideMasterQuaveVan", "InsertTextQuaveVan", "GroupColors"
                    Return CommonBL.ProductName

                Case "registerGroup" 'update label to include YY.MM version
                    Return "Initial Setup [" & CommonBL.ProductVersion & "]"

                Case "QuaveVanContextMenus"
                    ' The toggle label names the opposite of the current setting, so it reads as
                    ' the action a click performs.
                    If My.Settings.ShowValviLorContextMenus Then
                        Return "Hide QuaveVan features"
                    Else
                        Return "Show QuaveVan features"
                    End If

                Case "helpGroup" 'update label to include YY.MM version
                    labelText = "v" & CommonBL.ProductVersion & ""
                    Return labelText
                Case "ColorFill", "ColorFill", "ColorOutline"
                    ' The result is kept rather than returned, so colour controls still get their
                    ' tooltip updated below.
                    labelText = ColorLabelText(controlid, controltag)

                Case "AddStickyNote", "AddStickyNote1a", "AddStickyNote1"
                    ' The colour name for this sticky note slot is worked out once from the stored
                    ' colour and cached in the setting; later calls skip the lookup. Without a
                    ' registered label, labelText stays "".
                    If My.Settings.stickyNoteBackgroundColor1Name = "" Then My.Settings.stickyNoteBackgroundColor1Name = BL.ColorFinder.GetClosestColorName(My.Settings.stickyNoteBackgroundColor1, True)

                    If FunctionNames.Controls.ContainsKey(controlid) Then
                        labelText = FunctionNames.Controls(controlid).Labelname & ": " & My.Settings.stickyNoteBackgroundColor1Name
                    End If

                ' Same lazy naming as slot 1, but with the slot 2 colour and name settings; slots
                ' 3 to 6 below follow this pattern too.
                Case "AddStickyNote2", "AddStickyNote2a"

                    If My.Settings.stickyNoteBackgroundColor2Name = "" Then My.Settings.stickyNoteBackgroundColor2Name = BL.ColorFinder.GetClosestColorName(My.Settings.stickyNoteBackgroundColor2, True)

                    If FunctionNames.Controls.ContainsKey(controlid) Then
                        labelText = FunctionNames.Controls(controlid).Labelname & ": " & My.Settings.stickyNoteBackgroundColor2Name
                    End If
                Case "AddStickyNote3", "AddStickyNote3a"
                    If My.Settings.stickyNoteBackgroundColor3Name = "" Then My.Settings.stickyNoteBackgroundColor3Name = BL.ColorFinder.GetClosestColorName(My.Settings.stickyNoteBackgroundColor3, True)

                    If FunctionNames.Controls.ContainsKey(controlid) Then
                        labelText = FunctionNames.Controls(controlid).Labelname & ": " & My.Settings.stickyNoteBackgroundColor3Name
                    End If
                Case "AddStickyNote4", "AddStickyNote4a"
                    If My.Settings.stickyNoteBackgroundColor4Name = "" Then My.Settings.stickyNoteBackgroundColor4Name = BL.ColorFinder.GetClosestColorName(My.Settings.stickyNoteBackgroundColor4, True)

                    If FunctionNames.Controls.ContainsKey(controlid) Then
                        labelText = FunctionNames.Controls(controlid).Labelname & ": " & My.Settings.stickyNoteBackgroundColor4Name
                    End If
                Case "AddStickyNote5", "AddStickyNote5a"
                    If My.Settings.stickyNoteBackgroundColor5Name = "" Then My.Settings.stickyNoteBackgroundColor5Name = BL.ColorFinder.GetClosestColorName(My.Settings.stickyNoteBackgroundColor5, True)

                    If FunctionNames.Controls.ContainsKey(controlid) Then
                        labelText = FunctionNames.Controls(controlid).Labelname & ": " & My.Settings.stickyNoteBackgroundColor5Name
                    End If
                Case "AddStickyNote6", "AddStickyNote6a"
                    If My.Settings.stickyNoteBackgroundColor6Name = "" Then My.Settings.stickyNoteBackgroundColor6Name = BL.ColorFinder.GetClosestColorName(My.Settings.stickyNoteBackgroundColor6, True)

                    If FunctionNames.Controls.ContainsKey(controlid) Then
                        labelText = FunctionNames.Controls(controlid).Labelname & ": " & My.Settings.stickyNoteBackgroundColor6Name
                    End If
                Case "HandDrawnCircleRed"
                    ' Hand-drawn circle slots 1 to 4 take their first name from the default red,
                    ' amber, yellow and green colours. The Orange control uses the amber default.
                    If My.Settings.HandDrawnCircleColorName1 = "" Then My.Settings.HandDrawnCircleColorName1 = BL.ColorFinder.GetClosestColorName(My.Settings.DefaultHanddrawnCircleRedColor, True)

                    If FunctionNames.Controls.ContainsKey(controlid) Then
                        labelText = FunctionNames.Controls(controlid).Labelname & ": " & My.Settings.HandDrawnCircleColorName1
                    End If
                Case "HandDrawnCircleOrange"
                    If My.Settings.HandDrawnCircleColorName2 = "" Then My.Settings.HandDrawnCircleColorName2 = BL.ColorFinder.GetClosestColorName(My.Settings.DefaultHanddrawnCircleAmberColor, True)

                    If FunctionNames.Controls.ContainsKey(controlid) Then
                        labelText = FunctionNames.Controls(controlid).Labelname & ": " & My.Settings.HandDrawnCircleColorName2
                    End If
                Case "HandDrawnCircleYellow"
                    If My.Settings.HandDrawnCircleColorName3 = "" Then My.Settings.HandDrawnCircleColorName3 = BL.ColorFinder.GetClosestColorName(My.Settings.DefaultHanddrawnCircleYellowColor, True)

                    If FunctionNames.Controls.ContainsKey(controlid) Then
                        labelText = FunctionNames.Controls(controlid).Labelname & ": " & My.Settings.HandDrawnCircleColorName3
                    End If
                Case "HandDrawnCircleGreen"
                    If My.Settings.HandDrawnCircleColorName4 = "" Then My.Settings.HandDrawnCircleColorName4 = BL.ColorFinder.GetClosestColorName(My.Settings.DefaultHanddrawnCircleGreenColor, True)

                    If FunctionNames.Controls.ContainsKey(controlid) Then
                        labelText = FunctionNames.Controls(controlid).Labelname & ": " & My.Settings.HandDrawnCircleColorName4
                    End If
                Case "LockPalette"
                    ' Kept in its own method; see the summary there.
                    labelText = LockPaletteLabelText()
                Case "ContextMenuTableButtonPasteTableWithSourceFormatting", "ContextMenuTableWholeButtonPasteTableWithSourceFormatting", "ContextMenuTextEditButtonPasteTableWithSourceFormatting", "ContextMenuFrameButtonPasteTableWithSourceFormatting", "ContextMenuShapeButtonPasteTableWithSourceFormatting"
                    ' The clipboard format string decides the wording. Nothing means an unknown
                    ' format, a single character is a separator, and longer values are compared
                    ' with the CSV and spreadsheet format names or shown as they are.
                    Dim clipboardData As String = CommonBL.GetClipboardTableDataFormat(False, True)

                    ' A table counts as the target both when its shape is selected and when the
                    ' text cursor is in it. Those cases say "into table"; any other selection says
                    ' "as new table".
                    If (Appl.ActiveWindow.Selection.Type = NetOffice.PowerPointApi.Enums.PpSelectionType.ppSelectionShapes AndAlso Appl.ActiveWindow.Selection.ShapeRange.HasTable) _
                        OrElse (Appl.ActiveWindow.Selection.Type = NetOffice.PowerPointApi.Enums.PpSelectionType.ppSelectionText AndAlso Appl.ActiveWindow.Selection.ShapeRange.HasTable) Then
                        If clipboardData IsNot Nothing Then
                            ' vbTab is one character long, so it must be tested before the length
                            ' check, or the label would hold a raw tab instead of 'Tab'.
                            If clipboardData = vbTab Then
                                labelText = "Paste 'Tab' separated data into table - no formatting"
                            Else
                                If clipboardData.Length = 1 Then
                                    ' Any other one-character separator is shown quoted; for
                                    ' example ";" gives "Paste ';' separated data into table - no
                                    ' formatting".
                                    labelText = "Paste '" & clipboardData & "' separated data into table - no formatting"
                                Else
                                    If clipboardData = DataFormats.CommaSeparatedValue Then
                                        labelText = "Paste CSV data into table - no formatting"
                                    ElseIf clipboardData = CommonBL.XMLSpreadsheet Then
                                        labelText = "Paste Excel data into table - no formatting"
                                    Else
                                        labelText = "Paste " & clipboardData & " data into table - no formatting"
                                    End If

                                End If
                            End If

                        Else
                            labelText = "Paste data into table - no formatting"
                        End If
                    Else
                        If clipboardData IsNot Nothing Then
                            ' Same order of checks as the table branch above: tab first, then
                            ' single character, then named formats.
                            If clipboardData = vbTab Then
                                labelText = "Paste 'Tab' separated data as new table"
                            Else

                                If clipboardData.Length = 1 Then
                                    labelText = "Paste '" & clipboardData & "' separated data as new table"
                                Else
                                    If clipboardData = DataFormats.CommaSeparatedValue Then
                                        labelText = "Paste CSV data as new table"
                                    ElseIf clipboardData = CommonBL.XMLSpreadsheet Then
                                        labelText = "Paste Excel data as new table"
                                    Else
                                        labelText = "Paste " & clipboardData & " data as new table"
                                    End If
                                End If
                            End If

                        Else
                            labelText = "Paste data as new table"
                        End If
                    End If

                Case "Bullets"
                    ' The order of the Case arms matters: values above 5 give "Paragraph Styles",
                    ' values 3 to 5 give "Para Styles", and anything lower uses the registered
                    ' label. A count of 4 therefore shows "Para Styles".
                    Select Case My.Settings.bulletsSaved
                        Case Is > 5
                            labelText = "Paragraph Styles"
                        Case Is > 2
                            labelText = "Para Styles"
                        Case Else
                            labelText = FunctionNames.Controls(controlid).Labelname
                    End Select
                Case "EnableMcKShortcuts"
                    ' Both shortcut-set toggles add "[Inactive]" while their Config flag is off.
                    labelText = If(Config.McKinseyKeys = True, "McKinsey shortcut keys", "McKinsey shortcut keys [Inactive]")
                Case "EnableBainShortcuts"
                    labelText = If(Config.BainKeys = True, "Bain shortcut keys", "Bain shortcut keys [Inactive]")
                Case "AlignMenuSingle"
                    Dim align_to_text As String = ""

                    ' Only two slide alignment options have text; any other value leaves
                    ' align_to_text empty, and the label is then just "Align to ".
                    Select Case ShapeTaskpane.BL.CoreShapeTools.AlignToSlide
                        Case ShapeTaskpane.BL.CoreShapeTools.AlignToSlideOptions.NoFlyZone
                            align_to_text = "No Fly Zone"
                        Case ShapeTaskpane.BL.CoreShapeTools.AlignToSlideOptions.Slide
                            align_to_text = "Slide"
                    End Select
                    Return String.Format("Align to {0}", align_to_text)
                Case "AlignMenuMultiple"
                    Dim align_to_text As String = ""

                    ' Each shape alignment option maps to one phrase, and values not listed give
                    ' an empty suffix, as in the slide case above.
                    Select Case ShapeTaskpane.BL.CoreShapeTools.AlignToShape
                        Case ShapeTaskpane.BL.CoreShapeTools.AlignToShapeOptions.FirstSelected
                            align_to_text = "First Selected"
                        Case ShapeTaskpane.BL.CoreShapeTools.AlignToShapeOptions.Outermost
                            align_to_text = "Outermost"
                        Case ShapeTaskpane.BL.CoreShapeTools.AlignToShapeOptions.LastSelected
                            align_to_text = "Last Selected"
                        Case ShapeTaskpane.BL.CoreShapeTools.AlignToShapeOptions.NoFlyZone
                            align_to_text = "No Fly Zone"
                        Case ShapeTaskpane.BL.CoreShapeTools.AlignToShapeOptions.Slide
                            align_to_text = "Slide"
                        Case ShapeTaskpane.BL.CoreShapeTools.AlignToShapeOptions.OverTableCellMargins
                            align_to_text = "Table Cell Margins"
                        Case ShapeTaskpane.BL.CoreShapeTools.AlignToShapeOptions.OverTableCellBorders
                            align_to_text = "Table Cell Borders"
                    End Select
                    Return String.Format("Align to {0}", align_to_text)
                Case "AddStamp1"
                    ' Stamp labels come from the ribbon icon definitions and return early,
                    ' skipping the tooltip update.
                    Return BL.RibbonIcon.GetRibbonLabel(BL.RibbonIcon.Icon.Stamp1)
                Case "AddStamp2"
                    Return BL.RibbonIcon.GetRibbonLabel(BL.RibbonIcon.Icon.Stamp2)
                Case "AddStamp3"
                    Return BL.RibbonIcon.GetRibbonLabel(BL.RibbonIcon.Icon.Stamp3)
                Case "AddStamp4"
                    Return BL.RibbonIcon.GetRibbonLabel(BL.RibbonIcon.Icon.Stamp4)
                Case "AddStamp5"
                    Return BL.RibbonIcon.GetRibbonLabel(BL.RibbonIcon.Icon.Stamp5)
                Case "AddStamp6"
                    Return BL.RibbonIcon.GetRibbonLabel(BL.RibbonIcon.Icon.Stamp6)
                Case "AddStamp7"
                    Return BL.RibbonIcon.GetRibbonLabel(BL.RibbonIcon.Icon.Stamp7)
                Case "AddStamp8"
                    Return BL.RibbonIcon.GetRibbonLabel(BL.RibbonIcon.Icon.Stamp8)
                Case "SortTableReSortExistingCriteria"
                    Dim sortdesc As String = Features.Tables.GetSortOrderDescription(Nothing, 3)
                    ' ": " and the description are appended only when a sort description exists;
                    ' otherwise the plain label is used.
                    labelText = FunctionNames.Controls(controlid).Labelname & If(sortdesc <> "", ": " & sortdesc, "")
                Case "SortTableBasedBasedOnSelectionAscending", "SortTableBasedBasedOnSelectionDescending", "SortTableAddSecondaryColumnAscending", "SortTableAddSecondaryColumnDescending", "SortTableAscending", "SortTableDescending"
                    ' Column numbers appear only when a sorted table shape is found; with none,
                    ' both column strings stay empty.
                    Dim shape As NetOffice.PowerPointApi.Shape = Features.Tables.GetShapeIfSorted(Nothing, True)
                    Dim column_list As String = ""
                    Dim column_plural As String = ""
                    If shape IsNot Nothing Then
                        Dim selected_columns As List(Of Integer) = shape.Table.GetSelectedColumns
                        column_list = Features.Tables.GetColumnNumberListText(selected_columns, 3)
                        column_plural = If(selected_columns.Count > 1, "s", "")
                    End If

                    ' String.Replace changes every "Column" in the label. If the list text were
                    ' "2, 3" for two selected columns, "Sort Column Ascending" would become "Sort
                    ' Columns 2, 3 Ascending".
                    labelText = FunctionNames.Controls(controlid).Labelname.Replace("Column", String.Format("Column{0} ", column_plural) & If(column_list <> "", column_list, ""))
                Case Else
                    ' Registered ids get their label; any other id is shown as it is, so an
                    ' unregistered control still displays its own id, and an empty id shows "".
                    If (controlid <> "") AndAlso FunctionNames.Controls.ContainsKey(controlid) Then
                        labelText = FunctionNames.Controls(controlid).Labelname
                    Else
                        labelText = controlid
                    End If

            End Select
            ' Only cases that fell through reach this point; the early Returns above never refresh
            ' the tooltip.
            If updateShortCutString Then Hotkeys.UpdateToolTip(controlid, labelText, False, False)

        Catch ex As Exception
            ' Errors are logged under the id, and the method still returns the label built so far.
            CommonBL.SaveLog("ERROR", LogType.LogError, $"{controlid} " & ex.ToString, False)

        End Try
        Return labelText
    End Function

    ''' <summary>The colour label's palette step (WPF-typed) in a method of its own, so the other labels are read without WPF.</summary>
    Private Shared Function ColorLabelText(controlid As String, controltag As Object) As String
        Dim labelText As String = ""
        Try
            ' A Nothing tag falls back to a new ChangeColorInfo. A tag of any other type fails the
            ' conversion to ChangeColorInfo, is logged at DEBUG level, and "" is returned.
            Dim colorInfo As GUI.ChangeColorInfo = If(controltag, New GUI.ChangeColorInfo)

            If FunctionNames.Controls.ContainsKey(controlid) Then
                ' The palette item name is appended only when it is not empty, giving labels like
                ' "Fill - Blue".
                If (colorInfo.PaletteItem.Name <> "") Then
                    labelText = FunctionNames.Controls(controlid).Labelname & " - " & colorInfo.PaletteItem.Name
                Else
                    labelText = FunctionNames.Controls(controlid).Labelname
                End If
            End If
        Catch ex As Exception
            CommonBL.SaveLog("DEBUG", LogType.Ribbon, ex.ToString, False)
        End Try
        Return labelText
    End Function

    ''' <summary>The palette lock label (the palette is WPF-typed) in a method of its own.</summary>
    Private Shared Function LockPaletteLabelText() As String
        Dim labelText As String = ""
        ' Three outcomes: locked gives the unlock text, unlocked gives the lock text, and no
        ' coreColorTools instance gives "".
        If coreColorTools IsNot Nothing AndAlso coreColorTools._palette.IsLocked Then
            labelText = "Unlock and sync Color Palette"
        ElseIf coreColorTools IsNot Nothing Then
            labelText = "Lock Color Palette"
        End If
        Return labelText
    End Function

    Public Function GetItemHeight(control As NetOffice.OfficeApi.IRibbonControl) As Integer
        ' The shared overload returns the size as a String, and CInt turns it back into the
        ' Integer the ribbon callback needs.
        Return CInt(GetItemHeight(control.Id))
    End Function

    Public Function GetItemWidth(control As NetOffice.OfficeApi.IRibbonControl) As Integer
        Return CInt(GetItemWidth(control.Id))
    End Function

    Public Function GetRibbonImage(control As NetOffice.OfficeApi.IRibbonControl) As System.Drawing.Bitmap
        ' Forwards the ribbon's control id to the shared image lookup by id.
        Return GetRibbonImage(control.Id)
    End Function

    Public Shared Function GetItemHeight(controlid As String) As String
        ' String.StartsWith is a .NET method that Option Compare Text does not affect, so the
        ' "Margins" prefix must match case exactly; those controls get 64 high and 242 wide.
        If controlid.StartsWith("Margins") Then
            ' The Integer literal is implicitly converted to the String return type, so the caller
            ' receives "64" and turns it back with CInt.
            Return 64
        Else
            Return 32
        End If
    End Function

    Public Shared Function GetItemWidth(controlid As String) As String
        ' Matches the height rule above: "Margins" controls are 242 wide and every other control
        ' is 32.
        If controlid.StartsWith("Margins") Then
            Return 242
        Else
            Return 32
        End If
    End Function
End Class
