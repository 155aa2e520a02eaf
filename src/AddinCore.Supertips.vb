' Supplies the supertip (hover help) text for the add-in's ribbon buttons as part of the AddinCore
' partial class. GetSupertip takes the ribbon control, matches its Id in one large Select Case,
' and builds the text in one of three ways: from a fixed literal, from state read at the moment of
' the call (saved bullet styles, the palette lock flag, the active presentation's default
' language, the product name), or from RibbonIcon for the stamp buttons. Every path, including an
' unmatched Id, then passes the Id and text to Hotkeys.UpdateToolTip before returning, so that
' call is the single shared exit step. Option Compare Text makes every string comparison in the
' file case-insensitive, including the Case matching on control Ids.
Option Compare Text

Imports System.Drawing
Imports System.IO
Imports System.Runtime.InteropServices
Imports QuaveVan.BL

Partial Public Class AddinCore

    ''' <summary>
    ''' Takes a ribbon control and returns a String, the shape the ribbon's getSupertip callback
    ''' uses. No other context is passed in, so any text that depends on state must be read here
    ''' from members such as PTR, coreColorTools, Appl and CommonBL each time the method runs.
    ''' Nothing is cached between calls.
    ''' </summary>
    Public Function GetSupertip(ByVal control As NetOffice.OfficeApi.IRibbonControl) As String

        ' Every branch assigns this before the final Hotkeys call, including both arms of the
        ' LockPalette If and Case Else.
        Dim returnvalue As String

        ' Under Option Compare Text, "setBullets4" and "SetBullets4" match the same Case. Cases
        ' are tried top to bottom and the first match wins, so an Id listed in two Cases only ever
        ' reaches the first one. Comma-separated values in a Case match if any one of them equals
        ' the Id.
        Select Case control.Id


            ' The three vertical text alignment buttons get fixed literals that do not depend on
            ' the selection or on any saved state.
            Case "TextAlignTop"
                returnvalue = "Vertically align text To Top"
            Case "TextAlignMiddleVertical"
                returnvalue = "Vertically align text To Middle"
            Case "TextAlignBottom"
                returnvalue = "Vertically align text To Bottom"


            ' The bullet buttons map their trailing digit to a zero-based slot. For example,
            ' SetBullets1 reads savedBullets(0) and setBullets9 reads savedBullets(8). The text is
            ' produced by Supertip(False) on whatever style is stored in that slot when the ribbon
            ' asks, so it follows changes to the saved styles.
            Case "SetBullets1"
                returnvalue = PTR.savedBullets(0).Supertip(False)
            Case "SetBullets2"
                returnvalue = PTR.savedBullets(1).Supertip(False)
            Case "SetBullets3"
                returnvalue = PTR.savedBullets(2).Supertip(False)
            ' These Ids start with a lower-case "s", unlike SetBullets1 to 3, but still match
            ' either spelling because comparison is case-insensitive.
            Case "setBullets4"
                returnvalue = PTR.savedBullets(3).Supertip(False)
            Case "setBullets5"
                returnvalue = PTR.savedBullets(4).Supertip(False)
            Case "setBullets6"
                returnvalue = PTR.savedBullets(5).Supertip(False)
            Case "setBullets7"
                returnvalue = PTR.savedBullets(6).Supertip(False)
            Case "setBullets8"
                returnvalue = PTR.savedBullets(7).Supertip(False)
            Case "setBullets9"
                returnvalue = PTR.savedBullets(8).Supertip(False)


            ' Build tools tab
            Case "Agenda", "Agenda_GroupMeetingsToolAppointmentShow"
                ' Both Agenda Ids share one description, so the same tip appears wherever either
                ' control is placed.
                returnvalue = "Create Or update an Agenda Or Table Of Content"


            ' All eight Colors Bold Text variants, the default and the six accents, share one
            ' description. The accent shown by the button is not mentioned in the tip.
            Case "ColorBoldText", "ColorBoldTextDefault", "ColorBoldTextAccent1", "ColorBoldTextAccent2", "ColorBoldTextAccent3", "ColorBoldTextAccent4", "ColorBoldTextAccent5", "ColorBoldTextAccent6"

                ' String.Format puts the five vbCrLf arguments into {0} to {4} in order. This
                ' places a line break after the opening sentence and after each of the first four
                ' dash items, and the fifth item ends the text. Because each placeholder is
                ' followed by a space, each new line begins with a space. The argument list must
                ' reach the highest placeholder index, or Format throws a FormatException.
                returnvalue = String.Format(
                    "Colors bold text In selected shapes/table cells{0} " &
                    "- If text Is selected And none Is bold, toggles On bold, colored text{1} " &
                    "- If text Is selected And some text Is bold, color the bold text only{2} " &
                    "- If shapes are selected, colors any bold text within the shapes{3} " &
                    "- If no shapes are selected, applies To all shapes On the slide. " &
                    "Avoids any text that would become the same color As the shape Or slide background{4} " &
                    "- If multiple slides are selected, applies To all shapes On all slides",
                    vbCrLf, vbCrLf, vbCrLf, vbCrLf, vbCrLf)


            ' Fixed texts for the theme colour tools. None of them reads the current palette.
            Case "CycleAccentColor"
                returnvalue = "Cycles through the theme colors from Colors Bold Text "
            Case "AssignColorPaletteAsPresentationTheme"
                returnvalue = "Imports the color palette theme colors from the Color Toolbar to the currently selected presentation"

            ' Fixed text; the palette that is actually output is not named in the tip.
            Case "AddShapesWithAllColorTintsAndShades"

                returnvalue = "Outputs the current color theme palette to the slide"


            Case "IndentOverride"
                ' CommonBL.ProductName is read on every call and joined into the sentence, so the
                ' tip follows whatever that property returns at the time.
                returnvalue = "Override PowerPoint's Increase/Decrease Indent function (or Alt+Shift+Left/Right Arrow keyboard shortcut) to apply " & CommonBL.ProductName & " saved Paragraph Styles"
            Case "RememberBullets"
                returnvalue = "Update paragraph styles using the paragraphs from the selected shape. Ctrl+Click key to clear the saved paragraph style settings"

            ' The toggle's tip lists its three-step cycle in order. The three Ids below each
            ' describe one step of that cycle on its own.
            Case "AutosizeToggle"
                returnvalue = "Autosize shape toggle: Do not autofit -> Shrink text -> Resize shape"
            Case "AutosizeNone"
                returnvalue = "Allow text to flow outside the shape's border"
            Case "AutosizeSizeShapeToFitText"
                returnvalue = "Resize the shape to fit all text"
            Case "AutosizeTextToFitShape"
                returnvalue = "Shrink text to fit within the border of the shape"
            Case "SetWrapButton"
                returnvalue = "Toggle 'wrap text in shape' attribute for selected shapes"

            ' Fixed texts with no size step stated; how much the font changes is not decided here.
            Case "FontSizeIncrease"
                returnvalue = "Make your text a bit bigger"
            Case "FontSizeDecrease"
                returnvalue = "Make your text a bit smaller"

            ' The matching, stretching and filling tips all describe the first selected shape as
            ' the reference the other shapes are measured against.
            Case "SameHeight"
                returnvalue = "Set all shapes to the same height as the first selected shape"
            Case "SameWidth"
                returnvalue = "Set all shapes to the same width as the first selected shape "
            Case "SameHeightWidth"
                returnvalue = "Set all shapes to the same height and width as the first selected shape "

            Case "StretchTop"
                returnvalue = "Stretch all shapes to the top of the first selected shape"
            Case "StretchRight"
                returnvalue = "Stretch all shapes to the right of the first selected shape"
            Case "StretchBottom"
                returnvalue = "Stretch all shapes to the bottom of the first selected shape"
            Case "StretchLeft"
                returnvalue = "Stretch all shapes to the left of the first selected shape"

            ' The Fill tips describe growing each shape up to the opposite edge of the first
            ' selected shape. Stretch, above, describes growing to the same edge.
            Case "FillTop"
                returnvalue = "Fill the space of all shapes up to the bottom of the first selected shape"
            Case "FillRight"
                returnvalue = "Fill the space of all shapes across to the right of the first selected shape"
            Case "FillBottom"
                returnvalue = "Fill the space of all shapes down to the top of the first selected shape"
            Case "FillLeft"
                returnvalue = "Fill the space of all shapes across to the left of the first selected shape"

            ' Spacing tips for the vertical axis. The three lock Ids on the next Case share one
            ' text covering all three anchor points.
            Case "VerticalSpacingIncrease"
                returnvalue = "Expand vertical spacing between selected shapes"
            Case "VerticalSpacingDecrease"
                returnvalue = "Squeeze vertical spacing between selected shapes"
            Case "ObjectsLockMiddleVertical", "ObjectsLockTop", "ObjectsLockBottom"
                returnvalue = "Lock the anchor point of selected shapes to expand/collapse from the center, top or bottom point."
            Case "HorizontalSpacingIncrease"
                returnvalue = "Expand horizontal spacing between selected shapes"
            Case "HorizontalSpacingDecrease"
                returnvalue = "Squeeze horizontal spacing between selected shapes"
            ' The horizontal counterpart of the vertical lock Case. One text is shared by the
            ' centre, left and right anchor Ids.
            Case "ObjectsLockCenterHorizontal", "ObjectsLockLeft", "ObjectsLockRight"
                returnvalue = "Lock the anchor point of selected shapes to expand/collapse from the centre, left or right point."

            'Table tools 

            Case "ConvertTextBoxToTable"
                ' Describes the conversion flow (one row per paragraph, an optional delimiter to
                ' create columns, then a replace-or-add prompt) as one fixed string.
                returnvalue = "Convert each paragraph of the selected shape into separate rows of a new table. Optionally choose a text delimiter to create columns. Prompts to replace the selected shape or add as a new table."

            ' Sort tips are fixed. The secondary-column and re-sort variants describe adding to or
            ' reusing earlier sort criteria, which this method neither reads nor checks.
            Case "SortTableAscending"
                returnvalue = "Sort table ascending"
            Case "SortTableDescending"
                returnvalue = "Sort table descending"
            Case "SortTableChangeBackgroundFormat"
                returnvalue = "Move cell background/border format during sort"
            Case "SortTableReSortExistingCriteria"
                returnvalue = "Re-sort table using last column sort criteria"
            Case "SortTableBasedBasedOnSelectionAscending"
                returnvalue = "Sort table using the selected column(s) ascending"
            Case "SortTableBasedBasedOnSelectionDescending"
                returnvalue = "Sort table using the selected column(s) descending"
            Case "SortTableAddSecondaryColumnAscending"
                returnvalue = "Re-sort table adding this as secondary criteria ascending"
            Case "SortTableAddSecondaryColumnDescending"
                returnvalue = "Re-sort table adding this as secondary criteria descending"


            ' This is the only Case whose text is chosen by a branch on live state.
            Case "LockPalette"
                ' IsLocked is read at call time. When it is True, the tip describes unlocking.
                ' When it is False, the tip describes locking to the current theme. The on-screen
                ' text changes only when the ribbon calls this method again for LockPalette.
                If coreColorTools._palette.IsLocked Then
                    returnvalue = "Color Palette locked. Click to unlock and always sync with presentation design theme."
                Else
                    returnvalue = "Color Palette changes with presentation design theme. Click to lock color palette to the current design theme."
                End If

            Case "TableInsertGallery"
                returnvalue = "Insert Table"
            ' ExpressFormat and SplitButton2 share one text, while SplitButton2__mnu is a distinct
            ' Id with its own, longer description.
            Case "ExpressFormat", "SplitButton2"
                returnvalue = "Set the selected table to a customised format"
            Case "DefaultFormat"
                returnvalue = "Sets the table to the default format setting - header row and column gaps"
            Case "SplitButton2__mnu"
                returnvalue = "Change table format. Add stripes, header rows, columns gaps, rows gaps and more"
            Case "CustomFormat"
                returnvalue = "Sets the table to a customised format"

            Case "OptimiseTableLayout"
                returnvalue = "Squeeze empty space from a table and resize columns to minimise the table height on a slide. Sets each column to an optimal width."
            Case "PasteDataAsATable"
                ' Two vbCrLf join the two parts, leaving a blank line between the paste
                ' description and the rules for where the pasted data lands.
                returnvalue = "Pastes data in table format without applying any other source formats. Data may be from Excel/HTML/CSV (comma, tab, or semicolon separated data). Ctrl+click to specify your own delimiter." & vbCrLf & vbCrLf &
                    "Clipboard data is added to the selected table at the selected cell. If required, table rows/columns are added to fit the data. If a subset of table cells are selected, data is only updated in those cells. Creates a new table in the default table style if no table is selected."

            Case "ExportShapesTextOnly"
                returnvalue = "Exports multiple shapes as text, keeping rows and columns"
            Case "ExportShapesTextAndBackground"
                returnvalue = "Exports multiple shapes as formatted text, keeping rows and columns"
            Case "ImportExcelOrTabularTextToShapes"
                ' A doubled quote inside a VB string literal yields one quote character, so the
                ' tip shows "box table" in quotation marks.
                returnvalue = "Import from clipboard - Excel (or tabular) data and arrange into the current selection of shapes, usually arranged as table of shapes, aka ""box table"""
            Case "ExportShapesTabularTextToExcel"
                returnvalue = "Exports content from a table or selected shapes (aka ""box table"") for use in Excel/tabular format. Paste to Excel, etc or other box tables in your presentation"


            Case "GroupTable"
                ' Two vbCrLf put a blank line between the description of a single selection and
                ' the description of a multi-slide selection.
                returnvalue = "Constructs individual shapes into table format, as if they were grouped as shapes but with all the flexibility of a table." & vbCrLf & vbCrLf & "If one or more slides are selected, each slide will be checked to find all shapes that are co-located and group each set of shapes into a table."
            ' Three ungroup Ids share one description, so the same tip appears in every place
            ' those controls are placed.
            Case "UnGroupTable", "UnGroupTable2", "UnGroupTable3"
                returnvalue = "Deconstruct the selected table(s) to ungroup each table cell into the same format but as individual textbox shapes"
            Case "EquallyDistribute"
                returnvalue = "Equally distribute the columns in the table. To distribute a subset of columns, simply select two or more column cells first"


            Case "Camouflage"
                ' Fixed text. The Shift-key behaviour it describes is handled elsewhere, not in
                ' this method.
                returnvalue = "Adds a white overlay on the master slide and front slide to remove many identifying features. Click the toggle button again to remove. To automatically activate, hold down the Shift key while a presentation is opening."

            Case "MoveShapesToMultipleSlides"
                returnvalue = "Move multiple shapes from each selected slide to its own individual slide"

            Case "Noflyzone"
                returnvalue = "Sets a 'no fly zone' boundary to guide where main text on slide should be placed. Click toggle button again to remove. Edit boundary in Settings > No Fly Zone"
            Case "SendMailWithSubject"
                returnvalue = "Attach selected slides to a new email. Uses the filename as the email Subject"
            Case "Purchase", "PurchaseFull"
                returnvalue = "Open the purchase page to extend this license, multiple currencies available for payment"
            Case "RelaunchRequired"
                ' ProductName is read on each call, so the relaunch message names whatever that
                ' property returns.
                returnvalue = CommonBL.ProductName & " has been updated with a new version, relaunch PowerPoint to access all the latest features"
            Case "ShowConfigForm", "ShowConfigForm2"
                returnvalue = "Configure all options, including footer placement, colours/fonts for ticks and crosses, and more"
            Case "PrintSelected"
                returnvalue = "Prints selected slides 'silently' without a popup window i.e. print selected slide(s) with current print settings"
            Case "SetLanguageAll"
                ' The If operator only evaluates its second operand when the condition is True, so
                ' ActivePresentation is not read while no presentation is open. With none open,
                ' the language part becomes an empty string and the tip reads "...on all slides
                ' and Master slides to  - your presentation Proofing Language", with two spaces.
                returnvalue = "Set the language for all text and slides notes on all slides and Master slides to " & If(Appl.Presentations.Count > 0, CommonBL.LanguageAsString(Appl.ActivePresentation.DefaultLanguageID), "") & " - your presentation Proofing Language"
            Case "SetLanguageSelected"
                ' Same guard as SetLanguageAll. The language name comes from
                ' CommonBL.LanguageAsString applied to the active presentation's
                ' DefaultLanguageID.
                returnvalue = "Set the language for all text on the selected shapes to " & If(Appl.Presentations.Count > 0, CommonBL.LanguageAsString(Appl.ActivePresentation.DefaultLanguageID), "") & " - your presentation Proofing Language"
            Case "SetLanguageSlide", "SetLanguageSlide2"
                ' Same guard again; both slide-level Ids share this text.
                returnvalue = "Set the language for all text and slides notes on selected slide(s) to " & If(Appl.Presentations.Count > 0, CommonBL.LanguageAsString(Appl.ActivePresentation.DefaultLanguageID), "") & " - your presentation Proofing Language"
            ' Four Ids from different ribbon locations share one slide-numbering description.
            Case "SlideNumbering", "SlideNumberingRibbonInsert", "SlideNumberingMenuThumbnail", "SlideNumberingMenuSlideSorter"
                returnvalue = "Configure and update slide numbering and slide totals"
            Case "SlideNumberingMenuAgendaAddCover"
                returnvalue = "Add to list of Agenda Cover styles"
            Case "SlideNumberingMenuAgendaAddDivider"
                returnvalue = "Add to list of Agenda Divider styles"
            Case "SaveSelected"
                returnvalue = "Saves selected slides to a New file, prompting for the filename"
            Case "CreateSummarySlidesFromSelectedLeadins"
                returnvalue = "Create a Summary Slide Using text from the titles Of all selected slides"
            Case "ColGaps"
                returnvalue = "Set/unset extra columns gaps between columns"
            Case "RowGaps"
                returnvalue = "Set/unset extra row gaps between rows"
            Case "Stripes"
                ' The mention of Ctrl to reprompt is only text; no key state is read here.
                returnvalue = "Set/unset stripes on table. A prompt for header row will appear If Not defined for the table, or hold Ctrl key down to reprompt"
            Case "SetFootnotesButton"
                returnvalue = "Quickly enlarge the footnote to check format, spelling and accuracy. Select one or many slides to review In bulk and toggle this button to switch between all enlarged and all normal."
            Case "FormatTitle"
                ' The Ctrl+click options listed in this tip are carried out elsewhere. This method
                ' only describes them.
                returnvalue = "Separately format titles of selected slides to a desired font size and boldness. Ctrl+click to also remove Italics and Underline, and set Sentence Case. Customize settings in Help->Settings->Format Title"
            ' The pane toggles all return fixed Show/hide texts and do not reflect whether the
            ' pane is currently visible.
            Case "ShapesPaneToggle"
                returnvalue = "Show/hide Format shapes"
            Case "GalleryPaneToggle"
                returnvalue = "Show/hide Slide Library"
            Case "ColorPaneToggle"
                returnvalue = "Show/hide the Color Pane"
            Case "ChartPaneToggle", "ChartPaneToggle2"
                returnvalue = "Show/hide Chart Formatting"
            Case "ShowClipboardToggle"
                returnvalue = "Show/hide the Clipboard Pane"
            Case "GuidesToggle"
                returnvalue = "Show/hide the Builder Tab"
            Case "SelectionPaneToggle"
                returnvalue = "Show/hide the Selection Pane"
            Case "SwapHorizontal"
                ' The edge-based swaps point to the centre-based variants through Ctrl+Click or a
                ' mapped shortcut. Those variants have their own Ids and texts below.
                returnvalue = "Swap position of two selected shapes horizontally using the outside edges as reference. To swap using center point as reference, Ctrl+Click or map a shortcut key to function named 'Swap Horizontally Center'. "
            Case "SwapVertical"
                returnvalue = "Swap position of two selected shapes vertically using the outside edges as reference. To swap using center point as reference, Ctrl+Click or map a shortcut key to function named 'Swap Vertically Center'."
            Case "SwapHorizontalUsingCenters"
                returnvalue = "Swap position of two selected shapes horizontally using center point as reference."
            Case "SwapVerticalUsingCenters"
                returnvalue = "Swap position of two selected shapes vertically using center point as reference. "
            Case "SwapUsingCenters"
                returnvalue = "Swap position of two selected shapes using center point as reference. "
            Case "ResizeShape"
                returnvalue = "Resize selected shapes ..."
            Case "ResizeShapeSmaller"
                ' The 10% figures are text only. The resize step is not set or read here.
                returnvalue = "Resize all selected shapes down by 10%"
            Case "ResizeShapeLarger"
                returnvalue = "Resize all selected shapes up by 10%"
            Case "MarginsToggle"
                returnvalue = "Toggle Margins"

            Case "LockShapes", "LockShapesSM", "LockShapesDirect", "LockShapesDirectSM"
                ' The underscore continuations join one expression. Each pair of vbCrLf makes a
                ' blank line between paragraphs, and the numbered notes start on their own lines.
                ' ProductName appears twice and is read on each use.
                returnvalue = "Locks each selected shape on the current slide or slide master so it cannot be moved, resized, rotated or grouped until it is Unlocked." _
                    & vbCrLf & vbCrLf _
                    & "Locks apply for all users of the PPTX presentation, including users without " & CommonBL.ProductName & "." _
                    & vbCrLf & vbCrLf _
                    & "To unlock, use the 'Unlock Shapes on Slide' button in " & CommonBL.ProductName & "." _
                    & vbCrLf & vbCrLf _
                    & "Note: " _
                    & vbCrLf & "1) The presentation will be saved, closed and reopened - as PowerPoint doesn't support adding locks but does adhere to (most) settings once applied to the PPTX file." _
                    & vbCrLf & vbCrLf & "2) To allow text editing but lock all other features, lock the Textbox or Autoshape" _
                    & vbCrLf & vbCrLf & "3) To fully lock a shape and its text, use a 1x1 table (or use our Convert Shape to a Table feature) as PowerPoint prevents all changes to a locked table. Or capture the shape as an image and lock the image."

            Case "LockShapesRemove", "LockShapesRemoveSM"
                ' Built the same way as the lock tip. Note 1 describes the same save-close-reopen
                ' behaviour, applied here to removing locks.
                returnvalue = "Unlock all shapes locked on the selected slide(s)." _
                    & vbCrLf & vbCrLf _
                    & "To unlock a subset of shapes on a slide, unlock the slide, then reapply the lock to desired subset of shapes." _
                    & vbCrLf & vbCrLf _
                    & "Note: " _
                    & vbCrLf & "1) The presentation will be saved, closed and reopened - as PowerPoint doesn't support removing locks but does adhere to (most) settings once applied to the PPTX file."
            Case "Inspect", "Inspect1"
                returnvalue = "Review presentation formatting and alignment to rules"
            Case "LineWeightIncrease"
                returnvalue = "Increase Line Weight"
            Case "LineWeightDecrease"
                returnvalue = "Decrease Line Weight"
            Case "ToggleDashedBorders"
                returnvalue = "Toggle Dashed Borders"
            Case "SplitJoin"
                ' One Id covers three behaviours, chosen by the selection (text cursor, one shape,
                ' several shapes). The tip describes all three, because the choice is made
                ' elsewhere.
                returnvalue = "If text is selected, splits the shape at the cursor. If one shape is selected, splits the textbox into multiple shapes, or if more than one is selected, merges their text in the order shapes were selected, and preserves all formatting"
            Case "MergeText"
                returnvalue = "Merge text from selected shapes into the first selected shape"

            Case "SetSuperscript"
                returnvalue = "Toggles selected text to superscript and back to normal text. Prompts for the superscript text if none is selected"
            Case "DeleteText"
                returnvalue = "Delete or replace all text from selected slide(s), shape(s) or table"
            Case "RememberPosition"
                returnvalue = "Remember the position, size, fill, line (and for tables, the size and format). Then use the 'Format Painter' to select some or all attributes to update."
            Case "SetPosition"
                returnvalue = "Updates the position, size, fill, line (and for tables, the size and format) of selected shape or table using 'Format Painter Pickup'. "
            Case "Swap"
                returnvalue = "Swap position of two selected shapes using the top left point as reference. To swap using center point as reference, Ctrl+Click or map a shortcut key to function named 'Swap Centers'."
            Case "SameSize"
                ' The three Select Same tips say the reference shape is the selected one, or the
                ' last one when several are selected, and that Ctrl adds to the selection.
                returnvalue = "Select shapes matching the size of selected shape (or last when multiple shapes). Add to selected shapes by holding down the Ctrl key."
            Case "SameColor"
                returnvalue = "Select shapes matching the color of selected shape (or last when multiple shapes). Add to selected shapes by holding down the Ctrl key."
            Case "SameAttributes"
                returnvalue = "Select shapes matching the attributes of selected shape (or last when multiple shapes). Add to selected shapes by holding down the Ctrl key."
            Case "SameAngle"
                returnvalue = "Set angles of selected chevron/valuechain/arrow to the same as the first selected shape"

            Case "BlackAndWhiteGrayscale"
                returnvalue = "Set the grayscale attributes of the selected shapes/slides for optimized B&W printing"

            Case "FooterUpdate", "FooterUpdateRibbonInsert"
                ' Both footer Ids share one text describing the update on Save, Save As and Print,
                ' and the toggle-off behaviour.
                returnvalue = "Automatically add/update the footer with the filename on Save, Save As, and Print. If no footer is found, it is added automatically. Click button again to toggle off to remove."

            Case "SetFilename"
                ' The tip mentions the CTRL variant that uses the full path. No key state is
                ' checked in this method.
                returnvalue = "Add/remove the current filename and slide number stamp to selected slides to track where slides have moved in this or other files. Hold down the CTRL key to use the full path rather than just filename"
            Case "SelectFilenameTaggedSlides"
                returnvalue = "Selects all slides tagged with the 'Tag Slide' button. This allows easy selection to move slides to another file or even print"

            ' The help, licence and activation buttons below all return fixed strings with no
            ' state checks.
            Case "GetHelp"
                returnvalue = "Open PDF help file - slidekit.example"
            Case "GetStarted"
                returnvalue = "Check out our quick start guide- slidekit.example"
            Case "OpenOverview"
                returnvalue = "Open PDF overview summary - slidekit.example"
            Case "OpenDemo"
                returnvalue = "Book personal demo - slidekit.example"
            Case "WatchDemo"
                returnvalue = "Watch pre-recorded demo - slidekit.example"
            Case "SendFeedback"
                returnvalue = "Email hello@slidekit.example"
            Case "CheckVersion"
                returnvalue = "Check and apply the latest software updates"
            Case "CheckLicense"
                returnvalue = "Check for license updates and extensions"
            Case "ShowLicenceWindow"
                returnvalue = "Update your license using an activation code"
            Case "ReferFriend"
                returnvalue = "Extend your trial by referring a colleague or friend - slidekit.example"
            Case "ReleaseNotes"
                returnvalue = "View latest release notes - slidekit.example"
            Case "Upgrade"
                returnvalue = "Click to find out how to upgrade the toolbar to enable all features"

            Case "OverrideAutoActivateExceeded"
                returnvalue = "Click to begin auto activation of this product"
            Case "ForgetMe"
                ' Fixed warning text for the reset action. The reset itself is performed
                ' elsewhere.
                returnvalue = "Click to reset settings back to installation defaults, including your registration details."

            ' The tick and cross buttons share a sentence pattern, differing only in the icon
            ' named.
            Case "SetTick"
                returnvalue = "Add/remove the tick icon (as a bullet) for selected text, shapes or table cells"
            Case "SetCross"
                returnvalue = "Add/remove the cross icon (as a bullet) for selected text, shapes or table cells"
            Case "ChangeCase"
                returnvalue = "Toggle case for selected text/shape"

            Case "StackHorizontal"
                returnvalue = "Stack Horizontally"
            Case "StackVertical"
                returnvalue = "Stack Vertically"
            Case "ShapeSlice"
                ' Slice and Multiply describe opposite operations. Slice fits the new shapes into
                ' the original shape's area, while Multiply duplicates the shape into rows and
                ' columns.
                returnvalue = "Slice a shape into rows and columns, fitting the new smaller shapes into the area of the original shape"
            Case "ShapeMultiply"
                returnvalue = "Duplicate a shape into multiple rows and columns"

            Case "UpdateShapeElement"
                returnvalue = "Updates the Slide Element in the Build tab"
            Case "ResetShapeElement"
                returnvalue = "Resets the Slide Element in the Build tab to factory default"
            Case "AlignShapesToTable"
                returnvalue = "Align Shapes over Table"
            Case "AlignShapesToTableCol"
                returnvalue = "Align Shapes over Table columns"
            Case "AlignShapesToTableRow"
                returnvalue = "Align Shapes over Table rows"

            Case "Margins"
                returnvalue = "Change margins of selected Shape or Table cells"
            Case "Gallery"
                returnvalue = "Insert Library item"
            Case "HarveyBallMenu"
                ' The percentages listed are the standard Harvey ball steps named in the text. The
                ' menu tip also covers replacing a Harvey ball that is already selected.
                returnvalue = "Adds a standard Harvey ball (0%, 25%, 50%, 75%, 100%) or customised Harvey ball to the slide. If a Harvey ball is already selected, it changes it to the new harvey ball"
            Case "HarveyBallToggle"
                returnvalue = "Cycle between standard Harvey ball sizes (0%, 25%, 50%, 75%, 100%). If no shapes are selected, it adds a new Harvey Ball 0%"

            Case "ToggleShape"
                returnvalue = "Toggle the select shapes to the next option (eg Harvey ball size)"

            ' Each of the four insert Ids has its own literal, describing both the no-selection
            ' case (end of table) and the selected-cell case.
            Case "InsertColumn"
                returnvalue = "Insert Column on right of table. If a cell is selected, the column is inserted as the column to the right"
            Case "InsertColumnRight"
                returnvalue = "Insert Column on right of table. If a cell is selected, the column is inserted as the column to the left"
            Case "InsertRowAbove"
                returnvalue = "Insert Row at the end of the table. If a cell is selected, the row is inserted as the row above"
            Case "InsertRowBelow"
                returnvalue = "Insert Row at the end of the table. If a cell is selected, the row is inserted as the row below"

            Case "CenterTable"
                returnvalue = "Center table horizontally on slide"
            Case "PictureCrop"
                returnvalue = "Crop your picture to remove any unwanted areas"
            Case "PicturesCompress"
                returnvalue = "Compress pictures in your document to reduce its size"

            ' Twelve sticky-note Ids, in plain and "a" suffixed forms, share one description. The
            ' colour tied to each button is not part of the tip.
            Case "AddStickyNote", "AddStickyNote2", "AddStickyNote3", "AddStickyNote4", "AddStickyNote5", "AddStickyNote6", "AddStickyNote1a", "AddStickyNote2a", "AddStickyNote3a", "AddStickyNote4a", "AddStickyNote5a", "AddStickyNote6a"

                ' The trailing underscore continues the statement onto the next line, and vbCrLf
                ' puts the settings hint on its own line.
                returnvalue = "Add a next sticky note to the current slide. " & vbCrLf & _
                " - Use Settings > Sticky Notes, or the Notes dialog launcher (arrow below icon), to change colors"
            Case "AddStamp1"
                ' Each AddStampN passes RibbonIcon.Icon.StampN with the same digit, so stamp tips
                ' come from RibbonIcon rather than from literals in this method.
                returnvalue = RibbonIcon.GetSuperTip(RibbonIcon.Icon.Stamp1)
            Case "AddStamp2"
                returnvalue = RibbonIcon.GetSuperTip(RibbonIcon.Icon.Stamp2)
            Case "AddStamp3"
                returnvalue = RibbonIcon.GetSuperTip(RibbonIcon.Icon.Stamp3)
            Case "AddStamp4"
                returnvalue = RibbonIcon.GetSuperTip(RibbonIcon.Icon.Stamp4)
            Case "AddStamp5"
                returnvalue = RibbonIcon.GetSuperTip(RibbonIcon.Icon.Stamp5)
            Case "AddStamp6"
                returnvalue = RibbonIcon.GetSuperTip(RibbonIcon.Icon.Stamp6)
            Case "AddStamp7"
                returnvalue = RibbonIcon.GetSuperTip(RibbonIcon.Icon.Stamp7)
            Case "AddStamp8"
                returnvalue = RibbonIcon.GetSuperTip(RibbonIcon.Icon.Stamp8)
            Case "DeleteStamp"
                ' Fixed text covering all slides of the current presentation; no presentation
                ' state is read for it.
                returnvalue = "Delete all stamps from all slides in the current presentation"
            Case "ConfigureStamps"
                returnvalue = "Configure stamp format, content, color, rotation, and location"

            ' The sticky-note navigation and management tips are fixed and do not depend on how
            ' many notes exist.
            Case "FindPreviousStickyNote"
                returnvalue = "Find the previous sticky note in this presentation"
            Case "FindNextStickyNote"
                returnvalue = "Find the next sticky note in this presentation"
            Case "DeleteStickyNote"
                returnvalue = "Delete all sticky notes in this presentation"
            Case "ConfigureStickyNotes"
                returnvalue = "Configure Sticky Note color and format"

            Case "ConfigureAutoFooter", "ConfigureAutoFooterRibbonInsert"
                returnvalue = "Configure Auto Footer options"
            Case "MailPdf"
                returnvalue = "Email selected slides to PDF"
            Case "ExportPdf"
                returnvalue = "Export selected slides to PDF"

            Case "FileNewTemplate"
                returnvalue = "Start a new presentation from template, and set default template ..."

            Case "CreateMiniSlide"
                ' A long fixed description of the mini-slide paste. The Tile or Cascade choice and
                ' the overwrite prompt it mentions are decided elsewhere.
                returnvalue = "Paste clipboard content as picture of miniature slide(s). Pictures are arranged in an auto-sized Tile layout (or Cascade layout if Ctrl+click), based on the number of slides on the clipboard and within the No Fly Zone area. To replace the current selected shape, Ctrl+click to overwrite without prompting. Note: Pasting multiple slides will use this file's slide design."

            ' StartFreeTrial and ActivateByUsername return identical text; ActivateProduct adds a
            ' reference to the order confirmation details.
            Case "StartFreeTrial"
                returnvalue = "Click to begin activation of this product"
            Case "ActivateByUsername"
                returnvalue = "Click to begin activation of this product"
            Case "ActivateProduct"
                returnvalue = "Click to begin activation of this product, using the details contained in the Order Confirmation email"

            Case "AlignLeft"
                returnvalue = "Aligns your text to the Left"
            Case "AlignCenter"
                returnvalue = "Aligns your text to the Center"
            Case "AlignRight"
                returnvalue = "Aligns your text to the Right"

            Case "SendToAppendix"
                returnvalue = "Send selected slides to Appendix, adding a divider slide if it doesn't already exist"

            ' Shortcut configuration tips; ShowShortcutConfig and ShowShortcutConfig2 share one
            ' text.
            Case "EditShortcuts"
                returnvalue = "Add, change or remove custom shortcuts"
            Case "ShowShortcutConfig", "ShowShortcutConfig2"
                returnvalue = "Change Settings for Shortcut Keys"
            Case "EnableMcKShortcuts"
                returnvalue = "Toggle McKinsey shortcut keys on/off"
            Case "EnableBainShortcuts"
                returnvalue = "Toggle Bain shortcut keys on/off"
            Case "ShowShortcutOutput"
                returnvalue = "Generate a customized shortcut guide for all your assigned keyboard shortcuts"
            Case "ShortcutHelp"
                returnvalue = "A quick 5-step guide to setup and use Shortcut Keys"

            ' Any Id not listed gets an empty string, which still goes through the Hotkeys call
            ' below like every other result.
            Case Else
                returnvalue = ""

        End Select

        'This last call catches any control added to the .Xml file that has not had 
        'a tooltip entered above, or needs a dynamic updates, eg start/stop recording
        Hotkeys.UpdateToolTip(control.Id, returnvalue, True, True)


        ' Returns returnvalue as it stands once the Hotkeys call has run, so that call is the last
        ' step before the ribbon receives the text.
        Return returnvalue

    End Function

End Class
