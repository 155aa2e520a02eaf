Option Compare Text

''' <summary>
''' Catalogue of the add-in's commands: each ribbon command id with the label and ribbon group it
''' is listed under in the shortcut manager, tooltips, usage tips and the printed shortcut list.
''' The Id... properties name the command ids that the shortcut code refers to; ShortcutManager
''' reads them by reflection.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class FunctionNames

    ''' <summary>
    ''' The group of the add-in's own ribbon tab; Hotkeys.getSortOrder lists it first.
    ''' </summary>
    Public Const GrpTab As String = "QuaveVan Tab"

    ''' <summary>
    ''' One catalogue entry. IdMso is the command id the entry runs: an add-in command id here, or
    ''' a built-in PowerPoint idMso for the entries AddinCore.GetIdMsoProperties builds.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(False)>
    Public Class ControlProperties
        ''' <summary>
        ''' The text the catalogue shows for a command. It is not unique: "Charts Pane", "Proofing",
        ''' "Settings", "Purchase", "Custom Margins", "Sort Column Ascending" and "Marimekko Chart"
        ''' each appear under more than one key, so code that needs one particular command must go
        ''' by the dictionary key, not by this label. Like the other properties it is settable, and
        ''' because each entry is a single object held in the Shared dictionary, a change made
        ''' through one lookup is seen by every later lookup.
        ''' </summary>
        Public Property Labelname As String
        ''' <summary>
        ''' Free text rather than a constant or enum: entries that spell it alike form one group,
        ''' and any new spelling, even one letter off, starts a group of its own. Only the add-in
        ''' tab's entry takes its group from GrpTab; every other entry passes a literal such as
        ''' "Shapes Group", "Table Group", "Help Group" or "Color Toolbar", and the two
        ''' slide-library entries use "Slide Library".
        ''' </summary>
        Public Property Group As String
        ''' <summary>
        ''' True shows the shortcut keys on the label, False in the supertip (Hotkeys.UpdateToolTip).
        ''' </summary>
        Public Property ShowShortcutOnLabel As Boolean
        ''' <summary>
        ''' In every entry of the Controls initializer this equals the entry's dictionary key, case
        ''' included, so reading the id from an entry or from its key gives the same string. The key
        ''' is fixed when the entry is added; assigning a new IdMso afterwards changes only this
        ''' property, and the entry is still found under its old key.
        ''' </summary>
        Public Property IdMso As String

        ''' <summary>
        ''' Arguments run label, group, flag, id, in that order for every entry of the Controls
        ''' initializer, and every one of those calls passes False for the flag. There is no
        ''' parameterless constructor, so an entry must be built with all four values; none of them
        ''' is checked, so Nothing or an empty string is stored just as given.
        ''' </summary>
        Public Sub New(labelName As String, group As String, showShortcutOnLabel As Boolean, idMso As String)
            ' Visual Basic names ignore case, so inside this constructor the parameter labelName
            ' hides the property Labelname, and group, showShortcutOnLabel and idMso hide theirs
            ' in the same way. The Me. qualifier is what makes each left side the property;
            ' without it these lines would assign each parameter to itself and every new entry
            ' would keep Nothing, False and Nothing.
            Me.Labelname = labelName
            Me.Group = group
            Me.ShowShortcutOnLabel = showShortcutOnLabel
            Me.IdMso = idMso
        End Sub
    End Class

    ''' <summary>
    ''' Each Id... property is a Shared ReadOnly auto-property: its value is set once, when the
    ''' class's shared members are initialised, and cannot be assigned from outside the class.
    ''' Callers refer to the property name; the string is the command id and has to match a
    ''' catalogue key by value, here "InsertShape", listed as "Insert Shape" in Shapes Group.
    ''' Renaming a property keeps its id, while changing a value points it at a different entry or
    ''' at none.
    ''' </summary>
    Public Shared ReadOnly Property IdInsertShape As String = "InsertShape"
    ''' <summary>
    ''' The text after '#' turns the same base id into separate keys; each of the three InsertShape
    ''' keys has its own catalogue entry, this one labelled "Insert Legend" and the next "Insert
    ''' Footnote", all in Shapes Group.
    ''' </summary>
    Public Shared ReadOnly Property IdInsertShapeLegend As String = "InsertShape#Legend"
    Public Shared ReadOnly Property IdInsertShapeFootnote As String = "InsertShape#Footnote"
    ''' <summary>
    ''' The property name and the value differ: the value is the key of the only catalogue entry
    ''' whose group comes from GrpTab rather than from a literal string.
    ''' </summary>
    Public Shared ReadOnly Property IdTabProductivityTools As String = "TabQuaveVan"
    ''' <summary>
    ''' These three ids lead to catalogue entries labelled "Same Height", "Same Width" and "Same
    ''' Height and Width", all in Shapes Group.
    ''' </summary>
    Public Shared ReadOnly Property IdSameHeight As String = "SameHeight"
    Public Shared ReadOnly Property IdSameWidth As String = "SameWidth"
    Public Shared ReadOnly Property IdSameHeightWidth As String = "SameHeightWidth"
    ''' <summary>
    ''' The property names say Scale while the ids say ResizeShape; the catalogue, keyed by the
    ''' string, lists them as "Scale", "Scale Smaller" and "Scale Larger".
    ''' </summary>
    Public Shared ReadOnly Property IdScale As String = "ResizeShape"
    Public Shared ReadOnly Property IdScaleSmaller As String = "ResizeShapeSmaller"
    Public Shared ReadOnly Property IdScaleLarger As String = "ResizeShapeLarger"
    ''' <summary>
    ''' The six object-align ids keep the catalogue's spelling, "Center" and "MiddleVertical", even
    ''' where the property name says Centre or Middle; their entries are labelled "Align Top",
    ''' "Align Middle", "Align Bottom", "Align Left", "Align Center" and "Align Right".
    ''' </summary>
    Public Shared ReadOnly Property IdAlignObjectsTop As String = "ObjectsAlignTop"
    ''' <summary>
    ''' The MiddleVertical suffix is shared with the same axis in TextAlignMiddleVertical and
    ''' ObjectsLockMiddleVertical, so all three families name the vertical centre the same way.
    ''' </summary>
    Public Shared ReadOnly Property IdAlignObjectsMiddle As String = "ObjectsAlignMiddleVertical"
    Public Shared ReadOnly Property IdAlignObjectsBottom As String = "ObjectsAlignBottom"
    Public Shared ReadOnly Property IdAlignObjectsLeft As String = "ObjectsAlignLeft"
    ''' <summary>
    ''' Center in the id, the spelling also used by ObjectsLockCenterHorizontal and by the
    ''' ...OfSlide and ...OfNFZ align keys in the catalogue.
    ''' </summary>
    Public Shared ReadOnly Property IdAlignObjectsCentre As String = "ObjectsAlignCenterHorizontal"
    ''' <summary>
    ''' The catalogue's other shape-align keys extend these six with suffixes: Smart,
    ''' OfFirstSelected, OfLastSelected, OfSlide, OfNFZ, OfTableCellBorder and OfTableCellMargin.
    ''' None of those has an Id property here.
    ''' </summary>
    Public Shared ReadOnly Property IdAlignObjectsRight As String = "ObjectsAlignRight"
    ''' <summary>
    ''' Vertical text placement, listed as "Text Align Top", "Align Text Middle" and "Text Align
    ''' Bottom" in Text Group; the horizontal text-align ids further down use the shorter keys
    ''' AlignLeft, AlignCenter and AlignRight.
    ''' </summary>
    Public Shared ReadOnly Property IdAlignTextTop As String = "TextAlignTop"
    Public Shared ReadOnly Property IdAlignTextMiddle As String = "TextAlignMiddleVertical"
    Public Shared ReadOnly Property IdAlignTextBottom As String = "TextAlignBottom"
    ''' <summary>
    ''' Three swap ids, listed as "Swap Vertical", "Swap Horizontal" and "Swap Positions". The
    ''' catalogue also has a ...UsingCenters key for each of them, and those have no Id property
    ''' here.
    ''' </summary>
    Public Shared ReadOnly Property IdSwapVertically As String = "SwapVertical"
    Public Shared ReadOnly Property IdSwapHorizontally As String = "SwapHorizontal"
    Public Shared ReadOnly Property IdSwap As String = "Swap"
    ''' <summary>
    ''' Listed as "Select Same Color" and "Select Same Size"; the catalogue's SameAttributes entry,
    ''' listed as "Select Same Attributes", has no Id property here.
    ''' </summary>
    Public Shared ReadOnly Property IdSameColor As String = "SameColor"
    Public Shared ReadOnly Property IdSameSize As String = "SameSize"
    ''' <summary>
    ''' Expand and Squeeze in the property names correspond to Increase and Decrease in the ids, for
    ''' both horizontal and vertical spacing; the four catalogue entries carry labels built from the
    ''' ids, such as "Horizontal Spacing Increase".
    ''' </summary>
    Public Shared ReadOnly Property IdExpandHorizontally As String = "HorizontalSpacingIncrease"
    Public Shared ReadOnly Property IdSqueezeHorizontally As String = "HorizontalSpacingDecrease"
    Public Shared ReadOnly Property IdExpandVertically As String = "VerticalSpacingIncrease"
    Public Shared ReadOnly Property IdSqueezeVertically As String = "VerticalSpacingDecrease"
    ''' <summary>
    ''' Shape-insert ids. The catalogue lists "ShapeStraightConnectorArrow" as "Arrow",
    ''' "ShapeStraightConnector" as "Line" and "TextBoxInsert" as "Text Box"; the others carry
    ''' labels such as "Shape Rectangle".
    ''' </summary>
    Public Shared ReadOnly Property IdShapeRectangle As String = "ShapeRectangle"
    Public Shared ReadOnly Property IdShapeOval As String = "ShapeOval"
    ''' <summary>
    ''' A separate key from SetArrows and from Arrow1 to Arrow5 further down, which the catalogue
    ''' lists as "Arrows" and "Arrow 1" to "Arrow 5".
    ''' </summary>
    Public Shared ReadOnly Property IdShapeLineArrow As String = "ShapeStraightConnectorArrow"
    Public Shared ReadOnly Property IdShapeLine As String = "ShapeStraightConnector"
    ''' <summary>
    ''' Listed as "Shape Right Arrow"; the catalogue's ShapeDownArrow entry has no Id property here.
    ''' </summary>
    Public Shared ReadOnly Property IdShapeRightArrow As String = "ShapeRightArrow"
    Public Shared ReadOnly Property IdShapeTextBox As String = "TextBoxInsert"
    Public Shared ReadOnly Property IdShapeStar As String = "ShapeStar"
    ''' <summary>
    ''' Listed as "Shape Right Brace"; the matching ShapeLeftBrace id is further down.
    ''' </summary>
    Public Shared ReadOnly Property IdShapeRightBrace As String = "ShapeRightBrace"
    ''' <summary>
    ''' Send to Back and Bring to Front; the one-step moves ObjectSendBackward and
    ''' ObjectBringForward have their own Id properties further down.
    ''' </summary>
    Public Shared ReadOnly Property IdSendToBack As String = "ObjectSendToBack"
    Public Shared ReadOnly Property IdBringToFront As String = "ObjectBringToFront"
    ''' <summary>
    ''' Listed as "Flip Horizontal" and "Flip Vertical"; the catalogue's SlideFlip... entries in
    ''' Slides Group are separate keys with no Id property here.
    ''' </summary>
    Public Shared ReadOnly Property IdFlipHorizontal As String = "ObjectFlipHorizontal"
    Public Shared ReadOnly Property IdFlipVertical As String = "ObjectFlipVertical"
    ''' <summary>
    ''' The name says clockwise while the id is "ObjectRotateGallery"; its catalogue entry is
    ''' labelled "Rotate Right 90", beside "ObjectRotateLeft90" below, labelled "Rotate Left 90".
    ''' </summary>
    Public Shared ReadOnly Property IdRotateClockwise As String = "ObjectRotateGallery"
    Public Shared ReadOnly Property IdRotateAntiClockwise As String = "ObjectRotateLeft90"
    ''' <summary>
    ''' Group, Ungroup and, further down, Regroup are listed under those words in Shapes Group.
    ''' Table grouping uses the separate keys GroupTable, UnGroupTable, UnGroupTable2 and
    ''' UnGroupTable3, which have no Id property here.
    ''' </summary>
    Public Shared ReadOnly Property IdGroup As String = "ObjectsGroup"
    Public Shared ReadOnly Property IdUngroup As String = "ObjectsUngroup"
    ''' <summary>
    ''' RememberPosition and SetPosition are listed as "Remember Position" and "Set Position" in
    ''' Shapes Group.
    ''' </summary>
    Public Shared ReadOnly Property IdRememberPosition As String = "RememberPosition"
    Public Shared ReadOnly Property IdSetPosition As String = "SetPosition"
    ''' <summary>
    ''' Listed as "Same Angle" in Shapes Group.
    ''' </summary>
    Public Shared ReadOnly Property IdMakeSameAngle As String = "SameAngle"
    ''' <summary>
    ''' Holds the same id as IdBlackAndWhiteGrayscale further down; both properties lead to the one
    ''' catalogue entry, labelled "Greyscale", so changing one value without the other would split
    ''' them.
    ''' </summary>
    Public Shared ReadOnly Property IdSetGreyscale As String = "BlackAndWhiteGrayscale"
    ''' <summary>
    ''' The id speaks of dashed borders while the catalogue label says "Dashed Outline"; the
    ''' property name follows neither exactly.
    ''' </summary>
    Public Shared ReadOnly Property IdSetLineFormatDash As String = "ToggleDashedBorders"
    Public Shared ReadOnly Property IdRegroupShapes As String = "ObjectsRegroup"
    ''' <summary>
    ''' These six hold the same ids as the IdObjectsLock... properties further down (Top,
    ''' MiddleVertical, Bottom, Left, CenterHorizontal, Right); either name reaches the same
    ''' catalogue entry, labelled for example "Objects Lock Top".
    ''' </summary>
    Public Shared ReadOnly Property IdLockObjectsTop As String = "ObjectsLockTop"
    Public Shared ReadOnly Property IdLockObjectsMiddle As String = "ObjectsLockMiddleVertical"
    Public Shared ReadOnly Property IdLockObjectsBottom As String = "ObjectsLockBottom"
    Public Shared ReadOnly Property IdLockObjectsLeft As String = "ObjectsLockLeft"
    Public Shared ReadOnly Property IdLockObjectsCentre As String = "ObjectsLockCenterHorizontal"
    Public Shared ReadOnly Property IdLockObjectsRight As String = "ObjectsLockRight"
    ''' <summary>
    ''' Listed as "Send to Appendix" in Shapes Group, not in Slides Group.
    ''' </summary>
    Public Shared ReadOnly Property IdSendToAppendix As String = "SendToAppendix"
    ''' <summary>
    ''' Width in the property names, Weight in the ids; the catalogue lists them as "Increase Line
    ''' Weight" and "Decrease Line Weight".
    ''' </summary>
    Public Shared ReadOnly Property IdLineWidthInc As String = "LineWeightIncrease"
    Public Shared ReadOnly Property IdLineWidthDec As String = "LineWeightDecrease"
    ''' <summary>
    ''' Listed as "Custom Margins"; the catalogue also has a MarginsCustomDialog entry with the same
    ''' label and a MarginsCustom entry labelled "Margins Custom", so the label alone does not pick
    ''' out this key.
    ''' </summary>
    Public Shared ReadOnly Property IdCustomMargins As String = "CustomMarginsDialog"
    ''' <summary>
    ''' Same id as IdMarginsToggle further down; both reach the entry labelled "Margins Toggle" in
    ''' Shapes Group.
    ''' </summary>
    Public Shared ReadOnly Property IdToggleMargins As String = "MarginsToggle"
    ''' <summary>
    ''' Listed as "Merge Text", "Delete Text" and "Superscript" in Text Group; the catalogue's
    ''' SplitJoin entry, "Split / Join Text", has no Id property here.
    ''' </summary>
    Public Shared ReadOnly Property IdMergeText As String = "MergeText"
    Public Shared ReadOnly Property IdDeleteText As String = "DeleteText"
    Public Shared ReadOnly Property IdSetSuperscript As String = "SetSuperscript"
    ''' <summary>
    ''' Listed as "Vertical Spacing Equal" and "Horizontal Spacing Equal"; the catalogue's
    ''' VerticalGaps and HorizontalGaps entries have no Id property here.
    ''' </summary>
    Public Shared ReadOnly Property IdVerticalSpacingEqual As String = "VerticalSpacingEqual"
    Public Shared ReadOnly Property IdHorizontalSpacingEqual As String = "HorizontalSpacingEqual"
    ''' <summary>
    ''' Listed as "Stack Horizontal" and "Stack Vertical" in Shapes Group.
    ''' </summary>
    Public Shared ReadOnly Property IdStackHorizontal As String = "StackHorizontal"
    Public Shared ReadOnly Property IdStackVertical As String = "StackVertical"
    ''' <summary>
    ''' Listed as "Arrows" in Shapes Group, a separate key from the numbered Arrow1 to Arrow5 ids.
    ''' </summary>
    Public Shared ReadOnly Property IdSetArrows As String = "SetArrows"
    ''' <summary>
    ''' Unlike most ids these keep a btn prefix, and the value has to stay as it is because it is
    ''' the catalogue key; the entries are labelled "Lock Vertical Position" and "Lock Horizontal
    ''' Position".
    ''' </summary>
    Public Shared ReadOnly Property IdVerticalLock As String = "btnVertLock"
    Public Shared ReadOnly Property IdHorizontalLock As String = "btnHoriLock"
    ''' <summary>
    ''' Listed as "Update Footer" in Footer Group; FooterUpdateRibbonInsert carries the same label
    ''' but has no Id property here, so only the key tells the two apart.
    ''' </summary>
    Public Shared ReadOnly Property IdFooterUpdate As String = "FooterUpdate"
    ''' <summary>
    ''' Listed as "Filename in Footer" and "Select Slides with Filename", both in Footer Group.
    ''' </summary>
    Public Shared ReadOnly Property IdSetFilename As String = "SetFilename"
    Public Shared ReadOnly Property IdSelectFilenameTaggedSlides As String = "SelectFilenameTaggedSlides"
    ''' <summary>
    ''' Help Group ids. The ReleaseNotes id is listed as "What's New", matching the property name
    ''' rather than the id; GetHelp is listed as "Get Help".
    ''' </summary>
    Public Shared ReadOnly Property IdGetHelp As String = "GetHelp"
    ''' <summary>
    ''' Listed as "Get Started"; the catalogue's OpenDemo, WatchDemo, OpenOverview and ReferFriend
    ''' entries in the same group have no Id property here.
    ''' </summary>
    Public Shared ReadOnly Property IdGetStarted As String = "GetStarted"
    Public Shared ReadOnly Property IdOpenWhatsNew As String = "ReleaseNotes"
    ''' <summary>
    ''' Listed as "Upgrade" in Help Group.
    ''' </summary>
    Public Shared ReadOnly Property IdUpgrade As String = "Upgrade"
    ''' <summary>
    ''' Listed as "Purchase", the same label as the Purchase id further down; only the key separates
    ''' the two entries.
    ''' </summary>
    Public Shared ReadOnly Property IdPurchaseFull As String = "PurchaseFull"
    ''' <summary>
    ''' Listed as "Override Activation Limit" in Help Group.
    ''' </summary>
    Public Shared ReadOnly Property IdOverrideAutoActivateExceeded As String = "OverrideAutoActivateExceeded"
    ''' <summary>
    ''' Listed as "Forget Me"; the forgetMeGroup id further down is a different string and has no
    ''' catalogue entry.
    ''' </summary>
    Public Shared ReadOnly Property IdForgetMe As String = "ForgetMe"
    ''' <summary>
    ''' Listed as "Tick Bullet" and "Cross Bullet" in Text Group, apart from the catalogue's Tick
    ''' and Cross entries in Shapes Group, which have no Id property here.
    ''' </summary>
    Public Shared ReadOnly Property IdSetTick As String = "SetTick"
    Public Shared ReadOnly Property IdSetCross As String = "SetCross"
    ''' <summary>
    ''' Listed as "Change Case" in Text Group.
    ''' </summary>
    Public Shared ReadOnly Property IdChangeCase As String = "ChangeCase"
    ''' <summary>
    ''' The Controls initializer has no entry under "Margins"; its margin commands use longer keys
    ''' such as MarginsToggle, MarginsNone or MarginsCustom.
    ''' </summary>
    Public Shared ReadOnly Property IdMargins As String = "Margins"
    ''' <summary>
    ''' The Controls initializer has no entry under "HarveyBallMenu"; the Harvey ball entries are
    ''' keyed HarveyBall00 to HarveyBall100 and their variants.
    ''' </summary>
    Public Shared ReadOnly Property IdHarveyBallMenu As String = "HarveyBallMenu"
    ''' <summary>
    ''' Listed as "Insert Column" and "Insert Column Right" in Table Group; the row inserts
    ''' InsertRowAbove and InsertRowBelow have entries but no Id property here.
    ''' </summary>
    Public Shared ReadOnly Property IdInsertColumn As String = "InsertColumn"
    Public Shared ReadOnly Property IdInsertColumnRight As String = "InsertColumnRight"
    ''' <summary>
    ''' Centre in the name, Center in the id, which must match the catalogue key; listed as "Center
    ''' Table" in Table Group.
    ''' </summary>
    Public Shared ReadOnly Property IdCentreTable As String = "CenterTable"
    ''' <summary>
    ''' Sticky-note ids, listed in Notes Group as "Add Sticky Note", "Next Sticky Note", "Delete
    ''' Sticky Note" and "Configure Sticky Notes". The numbered keys AddStickyNote2 to
    ''' AddStickyNote6a have entries but no Id property here.
    ''' </summary>
    Public Shared ReadOnly Property IdAddStickyNote As String = "AddStickyNote"
    ''' <summary>
    ''' FindPreviousStickyNote, listed as "Previous Sticky Note", has an entry but no Id property to
    ''' pair with this one.
    ''' </summary>
    Public Shared ReadOnly Property IdFindNextStickyNote As String = "FindNextStickyNote"
    Public Shared ReadOnly Property IdDeleteStickyNote As String = "DeleteStickyNote"
    Public Shared ReadOnly Property IdConfigureStickyNotes As String = "ConfigureStickyNotes"
    ''' <summary>
    ''' Listed as "Email as PDF" and "Export as PDF" in File Group.
    ''' </summary>
    Public Shared ReadOnly Property IdMailPdf As String = "MailPdf"
    Public Shared ReadOnly Property IdExportPdf As String = "ExportPdf"
    ''' <summary>
    ''' Listed as "Mini Slide" in Slides Group.
    ''' </summary>
    Public Shared ReadOnly Property IdCreateMiniSlide As String = "CreateMiniSlide"
    ''' <summary>
    ''' Listed as "Start Free Trial", "Activate by Email" and "Activate Product" in Help Group; the
    ''' second label says email although the id says username.
    ''' </summary>
    Public Shared ReadOnly Property IdStartFreeTrial As String = "StartFreeTrial"
    Public Shared ReadOnly Property IdActivateByUsername As String = "ActivateByUsername"
    Public Shared ReadOnly Property IdActivateProduct As String = "ActivateProduct"
    ''' <summary>
    ''' Neither "Shapes" nor "GroupColors" has an entry in the Controls initializer.
    ''' </summary>
    Public Shared ReadOnly Property IdShapes As String = "Shapes"
    Public Shared ReadOnly Property IdGroupColors As String = "GroupColors"
    ''' <summary>
    ''' Palette ids in Color Toolbar, listed as "Lock Palette", "Export Palette" and "Import
    ''' Palette"; the catalogue's ResetPalette entry has no Id property here.
    ''' </summary>
    Public Shared ReadOnly Property IdLockPalette As String = "LockPalette"
    Public Shared ReadOnly Property IdExportPalette As String = "ExportPalette"
    Public Shared ReadOnly Property IdImportPalette As String = "ImportPalette"
    ''' <summary>
    ''' Listed as "Toggle Icon Size" in Color Toolbar.
    ''' </summary>
    Public Shared ReadOnly Property IdToggleIconsSize As String = "ToggleIconsSize"
    ''' <summary>
    ''' The lower-case start is part of the value. "forgetMeGroup" has no entry in the Controls
    ''' initializer, and the case-insensitive lookup does not make it match ForgetMe, since the two
    ''' strings differ by more than case.
    ''' </summary>
    Public Shared ReadOnly Property IdforgetMeGroup As String = "forgetMeGroup"
    ''' <summary>
    ''' "Panes" has no entry in the Controls initializer; the four toggles below do.
    ''' </summary>
    Public Shared ReadOnly Property IdPanes As String = "Panes"
    ''' <summary>
    ''' ShapesPaneToggle is listed as "Format Pane" in View Tab, GalleryPaneToggle as "Slide Library
    ''' Pane" in the "Slide Library" group, ColorPaneToggle as "Color Pane" in Color Toolbar and
    ''' ChartPaneToggle as "Charts Pane" in View Tab.
    ''' </summary>
    Public Shared ReadOnly Property IdShapesPaneToggle As String = "ShapesPaneToggle"
    Public Shared ReadOnly Property IdGalleryPaneToggle As String = "GalleryPaneToggle"
    Public Shared ReadOnly Property IdColorPaneToggle As String = "ColorPaneToggle"
    Public Shared ReadOnly Property IdChartPaneToggle As String = "ChartPaneToggle"
    ''' <summary>
    ''' The catalogue lists "Bullets" as "Paragraph Styles" in Text Group.
    ''' </summary>
    Public Shared ReadOnly Property IdBullets As String = "Bullets"
    ''' <summary>
    ''' No catalogue entry is keyed "SetBullets0"; the entries run from SetBullets1 to setBullets9.
    ''' </summary>
    Public Shared ReadOnly Property IdSetBullets0 As String = "SetBullets0"
    ''' <summary>
    ''' SetBullets1 to SetBullets3 start with a capital S and are listed as "Set Bullets 1" to "Set
    ''' Bullets 3".
    ''' </summary>
    Public Shared ReadOnly Property IdSetBullets1 As String = "SetBullets1"
    Public Shared ReadOnly Property IdSetBullets2 As String = "SetBullets2"
    Public Shared ReadOnly Property IdSetBullets3 As String = "SetBullets3"
    ''' <summary>
    ''' The property names put the letter before the digit (Bulletsa1) while the values put it after
    ''' (SetBullets1a); none of these three values has an entry in the Controls initializer.
    ''' </summary>
    Public Shared ReadOnly Property IdSetBulletsa1 As String = "SetBullets1a"
    Public Shared ReadOnly Property IdSetBulletsa2 As String = "SetBullets2a"
    Public Shared ReadOnly Property IdSetBulletsa3 As String = "SetBullets3a"
    ''' <summary>
    ''' From 4 to 9 the ids begin with a lower-case s, and the catalogue keys are spelt the same
    ''' way. Because the dictionary's comparer ignores case, a lookup with "SetBullets4" finds the
    ''' same entry, but the strings themselves differ, so any comparison that respects case treats
    ''' the two spellings as different ids.
    ''' </summary>
    Public Shared ReadOnly Property IdSetBullets4 As String = "setBullets4"
    Public Shared ReadOnly Property IdSetBullets5 As String = "setBullets5"
    Public Shared ReadOnly Property IdSetBullets6 As String = "setBullets6"
    Public Shared ReadOnly Property IdSetBullets7 As String = "setBullets7"
    Public Shared ReadOnly Property IdSetBullets8 As String = "setBullets8"
    Public Shared ReadOnly Property IdSetBullets9 As String = "setBullets9"
    ''' <summary>
    ''' Listed as "Remember Bullets" and "Indent Override" in Text Group; the IndentDecrease and
    ''' IndentIncrease entries have no Id property here.
    ''' </summary>
    Public Shared ReadOnly Property IdRememberBullets As String = "RememberBullets"
    Public Shared ReadOnly Property IdIndentOverride As String = "IndentOverride"
    ''' <summary>
    ''' "Text" has no entry in the Controls initializer.
    ''' </summary>
    Public Shared ReadOnly Property IdText As String = "Text"
    ''' <summary>
    ''' Neither "FontSizeIncrease" nor "FontSizeDecrease" is a key in the Controls initializer.
    ''' </summary>
    Public Shared ReadOnly Property IdFontSizeIncrease As String = "FontSizeIncrease"
    Public Shared ReadOnly Property IdFontSizeDecrease As String = "FontSizeDecrease"
    ''' <summary>
    ''' Listed as "Wrap Text in Shape" and "Footnotes" in Text Group; the catalogue's separate
    ''' WordWrap entry is labelled "Wrap Text".
    ''' </summary>
    Public Shared ReadOnly Property IdSetWrapButton As String = "SetWrapButton"
    Public Shared ReadOnly Property IdSetFootnotesButton As String = "SetFootnotesButton"
    ''' <summary>
    ''' Listed as "Margin Settings" in Shapes Group, although the id itself does not mention
    ''' margins.
    ''' </summary>
    Public Shared ReadOnly Property IdOpenSettings As String = "OpenSettings"
    ''' <summary>
    ''' Same six values as the IdLockObjects... properties above, in a different order; both sets
    ''' name the same catalogue entries, so a value changed in one set and not the other would split
    ''' a command across two ids.
    ''' </summary>
    Public Shared ReadOnly Property IdObjectsLockMiddleVertical As String = "ObjectsLockMiddleVertical"
    Public Shared ReadOnly Property IdObjectsLockTop As String = "ObjectsLockTop"
    Public Shared ReadOnly Property IdObjectsLockBottom As String = "ObjectsLockBottom"
    Public Shared ReadOnly Property IdObjectsLockCenterHorizontal As String = "ObjectsLockCenterHorizontal"
    Public Shared ReadOnly Property IdObjectsLockLeft As String = "ObjectsLockLeft"
    Public Shared ReadOnly Property IdObjectsLockRight As String = "ObjectsLockRight"
    ''' <summary>
    ''' The id spells Grayscale while the catalogue label spells "Greyscale", so a search by id and
    ''' a search by label need different spellings.
    ''' </summary>
    Public Shared ReadOnly Property IdBlackAndWhiteGrayscale As String = "BlackAndWhiteGrayscale"
    ''' <summary>
    ''' Harvey ball fills 0, 25, 50, 75 and 100, listed as "Harvey Ball 0%" up to "Harvey Ball
    ''' 100%"; the zero id is written with two digits, so the key is "HarveyBall00", not
    ''' "HarveyBall0".
    ''' </summary>
    Public Shared ReadOnly Property IdsetHarveyBall00 As String = "HarveyBall00"
    Public Shared ReadOnly Property IdsetHarveyBall25 As String = "HarveyBall25"
    Public Shared ReadOnly Property IdsetHarveyBall50 As String = "HarveyBall50"
    Public Shared ReadOnly Property IdsetHarveyBall75 As String = "HarveyBall75"
    Public Shared ReadOnly Property IdsetHarveyBall100 As String = "HarveyBall100"
    ''' <summary>
    ''' Listed as "Harvey Ball Custom"; the catalogue's HarveyBallToggle, HarveyBallReapply and
    ''' HarveyBallConfig entries have no Id property here.
    ''' </summary>
    Public Shared ReadOnly Property IdsetHarveyBallCustom As String = "HarveyBallCustom"
    ''' <summary>
    ''' The name says generate-all while the id is "HarveyBallAll", listed as "All Harvey Balls".
    ''' </summary>
    Public Shared ReadOnly Property IdgenerateAllHarveyBalls As String = "HarveyBallAll"
    Public Shared ReadOnly Property IdMarginsToggle As String = "MarginsToggle"
    ''' <summary>
    ''' None of the three gridline ids has an entry in the Controls initializer.
    ''' </summary>
    Public Shared ReadOnly Property IdGridlinesWidthGalleryInc As String = "GridlinesWidthGalleryInc"
    Public Shared ReadOnly Property IdGridlinesWidthGalleryDec As String = "GridlinesWidthGalleryDec"
    Public Shared ReadOnly Property IdGridlinesStyleGallery As String = "GridlinesStyleGallery"
    ''' <summary>
    ''' "CellHeightWidth", "Charts" and "Table" have no entry in the Controls initializer.
    ''' </summary>
    Public Shared ReadOnly Property IdCellHeightWidth As String = "CellHeightWidth"
    Public Shared ReadOnly Property IdCharts As String = "Charts"
    Public Shared ReadOnly Property IdTable As String = "Table"
    ''' <summary>
    ''' Listed as "Convert Text Boxes to Table" in Table Group.
    ''' </summary>
    Public Shared ReadOnly Property IdconvertTextBoxToTable As String = "ConvertTextBoxToTable"
    ''' <summary>
    ''' Listed as "Equally Distribute" and "Optimise Table Layout" in Table Group.
    ''' </summary>
    Public Shared ReadOnly Property IdequallyDistribute As String = "EquallyDistribute"
    Public Shared ReadOnly Property IdoptimiseTableLayout As String = "OptimiseTableLayout"
    ''' <summary>
    ''' Of the five ids from here, only CustomFormat and DefaultFormat have catalogue entries;
    ''' SplitButton2, SplitButton2__mnu and customFormat2 have none.
    ''' </summary>
    Public Shared ReadOnly Property IdSplitButton2 As String = "SplitButton2"
    ''' <summary>
    ''' Listed as "Custom Format"; the catalogue's ExpressFormat entry in the same group has no Id
    ''' property here.
    ''' </summary>
    Public Shared ReadOnly Property IdcustomFormat As String = "CustomFormat"
    Public Shared ReadOnly Property IdSplitButton2__mnu As String = "SplitButton2__mnu"
    ''' <summary>
    ''' Listed as "Default Format" in Table Group.
    ''' </summary>
    Public Shared ReadOnly Property IddefaultFormat As String = "DefaultFormat"
    ''' <summary>
    ''' The trailing 2 makes this a different key from CustomFormat even under the case-insensitive
    ''' comparer.
    ''' </summary>
    Public Shared ReadOnly Property IdcustomFormat2 As String = "customFormat2"
    ''' <summary>
    ''' Listed as "Column Gaps", "Row Gaps" and "Stripes" in Table Group.
    ''' </summary>
    Public Shared ReadOnly Property IdColGaps As String = "ColGaps"
    Public Shared ReadOnly Property IdRowGaps As String = "RowGaps"
    Public Shared ReadOnly Property IdStripes As String = "Stripes"
    ''' <summary>
    ''' "Notes", "Image" and "Slides" have no entry in the Controls initializer.
    ''' </summary>
    Public Shared ReadOnly Property IdNotes As String = "Notes"
    Public Shared ReadOnly Property IdImage As String = "Image"
    Public Shared ReadOnly Property IdSlides As String = "Slides"
    ''' <summary>
    ''' File Group ids, listed as "Email Presentation", "Save Selected Slides" and "Print Selected
    ''' Slides".
    ''' </summary>
    Public Shared ReadOnly Property IdSendMailWithSubject As String = "SendMailWithSubject"
    Public Shared ReadOnly Property IdSaveSelected As String = "SaveSelected"
    Public Shared ReadOnly Property IdPrintSelected As String = "PrintSelected"
    ''' <summary>
    ''' Listed as "Summary Slide from Lead-ins" in Slides Group.
    ''' </summary>
    Public Shared ReadOnly Property IdCreateSummarySlidesFromSelectedLeadins As String = "CreateSummarySlidesFromSelectedLeadins"
    ''' <summary>
    ''' Listed as "Format Title", "Camouflage" and "No Fly Zone" in Slides Group; NoflyzoneOn and
    ''' ConfigureNFZ have entries but no Id property here.
    ''' </summary>
    Public Shared ReadOnly Property IdFormatTitle As String = "FormatTitle"
    Public Shared ReadOnly Property IdCamouflage As String = "Camouflage"
    Public Shared ReadOnly Property IdNoflyzone As String = "Noflyzone"
    ''' <summary>
    ''' Neither "helpGroup" nor "Help" has an entry in the Controls initializer; the Help Group
    ''' entries use ids such as GetHelp.
    ''' </summary>
    Public Shared ReadOnly Property IdhelpGroup As String = "helpGroup"
    Public Shared ReadOnly Property IdHelp As String = "Help"
    ''' <summary>
    ''' From here several property names continue in lower case after Id (IdsendFeedback,
    ''' IdshowConfigForm, IdcheckVersion, IdopenAbout); the values start with a capital to match the
    ''' catalogue keys exactly.
    ''' </summary>
    Public Shared ReadOnly Property IdsendFeedback As String = "SendFeedback"
    ''' <summary>
    ''' Listed as "Settings", a label shared with ShowConfigForm2 below.
    ''' </summary>
    Public Shared ReadOnly Property IdshowConfigForm As String = "ShowConfigForm"
    ''' <summary>
    ''' Listed as "Check for Updates", "Check Licence" and "Check Corporate Library for Updates".
    ''' License and Licence both occur, in ids and labels alike; each string must stay as written,
    ''' since keys are matched by value and only case is ignored.
    ''' </summary>
    Public Shared ReadOnly Property IdcheckVersion As String = "CheckVersion"
    Public Shared ReadOnly Property IdcheckLicense As String = "CheckLicense"
    Public Shared ReadOnly Property IdcheckCorpGallery As String = "CheckCorpGallery"
    ''' <summary>
    ''' Listed as "Clear License" and "Licence" in Help Group.
    ''' </summary>
    Public Shared ReadOnly Property IdclearLicense As String = "ClearLicense"
    Public Shared ReadOnly Property IdshowLicenceWindow As String = "ShowLicenceWindow"
    Public Shared ReadOnly Property IdPurchase As String = "Purchase"
    ''' <summary>
    ''' Listed as "About" in Help Group.
    ''' </summary>
    Public Shared ReadOnly Property IdopenAbout As String = "OpenAbout"
    ''' <summary>
    ''' Listed as "Settings", like ShowConfigForm above; only the trailing 2 in the key separates
    ''' the two entries.
    ''' </summary>
    Public Shared ReadOnly Property IdshowConfigForm2 As String = "ShowConfigForm2"
    ''' <summary>
    ''' "Charts2", "Charts3" and "Charts5" have no entry in the Controls initializer, while the
    ''' numbered marimekko and waterfall ids beside them do.
    ''' </summary>
    Public Shared ReadOnly Property IdCharts2 As String = "Charts2"
    ''' <summary>
    ''' Listed as "Marimekko Chart" and "Waterfall Chart" in Chart Group, the same labels as the
    ''' unnumbered marimekko and waterfall entries and the 3 variants; only the key tells them
    ''' apart.
    ''' </summary>
    Public Shared ReadOnly Property Idmarimekko2 As String = "marimekko2"
    Public Shared ReadOnly Property Idwaterfall2 As String = "waterfall2"
    Public Shared ReadOnly Property IdCharts3 As String = "Charts3"
    Public Shared ReadOnly Property Idmarimekko3 As String = "marimekko3"
    Public Shared ReadOnly Property Idwaterfall3 As String = "waterfall3"
    Public Shared ReadOnly Property IdCharts5 As String = "Charts5"
    ''' <summary>
    ''' Listed as "Charts Pane", like ChartPaneToggle above.
    ''' </summary>
    Public Shared ReadOnly Property IdChartPaneToggle2 As String = "ChartPaneToggle2"
    ''' <summary>
    ''' Listed as "Fill Color", "Outline Color" and "Font Color" in Color Toolbar.
    ''' </summary>
    Public Shared ReadOnly Property IdColorFill As String = "ColorFill"
    Public Shared ReadOnly Property IdColorOutline As String = "ColorOutline"
    Public Shared ReadOnly Property IdColorFont As String = "ColorFont"
    ''' <summary>
    ''' The property names add Text, the ids do not: "AlignLeft", "AlignCenter" and "AlignRight" are
    ''' listed as "Align Text Left", "Center Text" and "Align Text Right" in Text Group, apart from
    ''' the ObjectsAlign... ids for shapes.
    ''' </summary>
    Public Shared ReadOnly Property IdTextAlignLeft As String = "AlignLeft"
    Public Shared ReadOnly Property IdTextAlignCenter As String = "AlignCenter"
    Public Shared ReadOnly Property IdTextAlignRight As String = "AlignRight"
    ''' <summary>
    ''' "ShortcutsMenu" has no entry in the Controls initializer; the Shortcuts Group entries below
    ''' do.
    ''' </summary>
    Public Shared ReadOnly Property IdShortcutsMenu As String = "ShortcutsMenu"
    ''' <summary>
    ''' Listed as "Print Shortcuts" in Shortcuts Group.
    ''' </summary>
    Public Shared ReadOnly Property IdShowShortcutOutput As String = "ShowShortcutOutput"
    ''' <summary>
    ''' Listed as "Shortcut Settings", the label ShowShortcutConfig2 also carries; EditShortcuts
    ''' between them is listed as "Manage Shortcuts".
    ''' </summary>
    Public Shared ReadOnly Property IdShowShortcutConfig As String = "ShowShortcutConfig"
    Public Shared ReadOnly Property IdEditShortcuts As String = "EditShortcuts"
    Public Shared ReadOnly Property IdShowShortcutConfig2 As String = "ShowShortcutConfig2"
    ''' <summary>
    ''' Listed as "Shortcut Quick Start".
    ''' </summary>
    Public Shared ReadOnly Property IdShortcutHelp As String = "ShortcutHelp"
    ''' <summary>
    ''' The names drop Toggle, the ids keep it: "SelectionPaneToggle" and "ShowClipboardToggle" are
    ''' listed as "Selection Pane" and "Clipboard" in View Tab.
    ''' </summary>
    Public Shared ReadOnly Property IdSelectionPane As String = "SelectionPaneToggle"
    Public Shared ReadOnly Property IdShowClipboard As String = "ShowClipboardToggle"
    ''' <summary>
    ''' From here to RegisterGroup none of the ids has an entry in the Controls initializer: the
    ''' bullets dialog, the three font ids, the shape galleries and edit menu, outline weight,
    ''' format painter, object format dialog, chart and table insert, picture crop and compress, the
    ''' slide layout gallery and RegisterGroup.
    ''' </summary>
    Public Shared ReadOnly Property IdBulletsAndNumberingBulletsDialog As String = "BulletsAndNumberingBulletsDialog"
    Public Shared ReadOnly Property IdFont As String = "Font"
    Public Shared ReadOnly Property IdFontSize As String = "FontSize"
    Public Shared ReadOnly Property IdFontDialog As String = "FontDialog"
    Public Shared ReadOnly Property IdShapeChangeShapeGallery As String = "ShapeChangeShapeGallery"
    Public Shared ReadOnly Property IdShapesInsertGallery As String = "ShapesInsertGallery"
    Public Shared ReadOnly Property IdObjectEditShapeMenu As String = "ObjectEditShapeMenu"
    Public Shared ReadOnly Property IdOutlineWeightGallery As String = "OutlineWeightGallery"
    Public Shared ReadOnly Property IdFormatPainter As String = "FormatPainter"
    Public Shared ReadOnly Property IdObjectFormatDialog As String = "ObjectFormatDialog"
    Public Shared ReadOnly Property IdChartInsert As String = "ChartInsert"
    Public Shared ReadOnly Property IdTableInsertGallery As String = "TableInsertGallery"
    Public Shared ReadOnly Property IdPictureCrop As String = "PictureCrop"
    Public Shared ReadOnly Property IdPicturesCompress As String = "PicturesCompress"
    Public Shared ReadOnly Property IdSlideLayoutGallery As String = "SlideLayoutGallery"
    Public Shared ReadOnly Property IdRegisterGroup As String = "RegisterGroup"
    ''' <summary>
    ''' Numbered arrow ids, listed as "Arrow 1" to "Arrow 5" in Shapes Group; the catalogue's
    ''' ArrowReapply entry has no Id property here.
    ''' </summary>
    Public Shared ReadOnly Property IdArrow1 As String = "Arrow1"
    Public Shared ReadOnly Property IdArrow2 As String = "Arrow2"
    Public Shared ReadOnly Property IdArrow3 As String = "Arrow3"
    Public Shared ReadOnly Property IdArrow4 As String = "Arrow4"
    Public Shared ReadOnly Property IdArrow5 As String = "Arrow5"
    ''' <summary>
    ''' Harvey ball variants, listed under labels built from the ids, such as "Harvey Ball 75mirror"
    ''' and "Harvey Ball 50top", in Shapes Group.
    ''' </summary>
    Public Shared ReadOnly Property IdsetHarveyBall75mirror As String = "HarveyBall75mirror"
    Public Shared ReadOnly Property IdsetHarveyBall50mirror As String = "HarveyBall50mirror"
    Public Shared ReadOnly Property IdsetHarveyBall25mirror As String = "HarveyBall25mirror"
    Public Shared ReadOnly Property IdsetHarveyBall50top As String = "HarveyBall50top"
    Public Shared ReadOnly Property IdsetHarveyBall50bottom As String = "HarveyBall50bottom"
    ''' <summary>
    ''' One-step layer moves, listed as "Bring Forward" and "Send Backward".
    ''' </summary>
    Public Shared ReadOnly Property IdObjectBringForward As String = "ObjectBringForward"
    Public Shared ReadOnly Property IdObjectSendBackward As String = "ObjectSendBackward"
    ''' <summary>
    ''' Listed as "Shape Left Brace", beside ShapeRightBrace above.
    ''' </summary>
    Public Shared ReadOnly Property IdShapeLeftBrace As String = "ShapeLeftBrace"
    ''' <summary>
    ''' Callout ids, listed as "Shape Line Callout 1" to "Shape Line Callout 4", "Shape Cloud
    ''' Callout", "Shape Oval Callout" and "Shape Rectangular Callout" in Shapes Group.
    ''' </summary>
    Public Shared ReadOnly Property IdShapeLineCallout1 As String = "ShapeLineCallout1"
    Public Shared ReadOnly Property IdShapeLineCallout2 As String = "ShapeLineCallout2"
    Public Shared ReadOnly Property IdShapeLineCallout3 As String = "ShapeLineCallout3"
    Public Shared ReadOnly Property IdShapeLineCallout4 As String = "ShapeLineCallout4"
    Public Shared ReadOnly Property IdShapeCloudCallout As String = "ShapeCloudCallout"
    Public Shared ReadOnly Property IdShapeOvalCallout As String = "ShapeOvalCallout"
    Public Shared ReadOnly Property IdShapeRectangularCallout As String = "ShapeRectangularCallout"
    ''' <summary>
    ''' Listed as "Insert Rounded Rectangular Callout"; the catalogue also has a
    ''' ShapeRoundedRectangularCallout entry with its own label, and that one has no Id property
    ''' here.
    ''' </summary>
    Public Shared ReadOnly Property IdInsertRoundedRectangularCallout As String = "InsertRoundedRectangularCallout"
    ''' <summary>
    ''' Listed as "Hand Drawn Circle" followed by the colour; the catalogue's CircleAmber,
    ''' CircleGreen and CircleRed entries are separate keys with no Id property here.
    ''' </summary>
    Public Shared ReadOnly Property IdHandDrawnCircleRed As String = "HandDrawnCircleRed"
    Public Shared ReadOnly Property IdHandDrawnCircleOrange As String = "HandDrawnCircleOrange"
    Public Shared ReadOnly Property IdHandDrawnCircleYellow As String = "HandDrawnCircleYellow"
    Public Shared ReadOnly Property IdHandDrawnCircleGreen As String = "HandDrawnCircleGreen"
    ''' <summary>
    ''' Listed as "Shape Right Triangle", "Shape Chevron" and "Shape Pentagon" in Shapes Group.
    ''' </summary>
    Public Shared ReadOnly Property IdShapeRightTriangle As String = "ShapeRightTriangle"
    Public Shared ReadOnly Property IdShapeChevron As String = "ShapeChevron"
    Public Shared ReadOnly Property IdShapePentagon As String = "ShapePentagon"
    ''' <summary>
    ''' Listed as "Align Top and Group" in Shapes Group.
    ''' </summary>
    Public Shared ReadOnly Property IdAlignTopAndGroup As String = "AlignTopAndGroup"
    ''' <summary>
    ''' Stamp ids, listed as "Add Stamp 1" to "Add Stamp 8" in Stamps Group; DeleteStamp and
    ''' ConfigureStamps have entries but no Id property here.
    ''' </summary>
    Public Shared ReadOnly Property IdAddStamp1 As String = "AddStamp1"
    Public Shared ReadOnly Property IdAddStamp2 As String = "AddStamp2"
    Public Shared ReadOnly Property IdAddStamp3 As String = "AddStamp3"
    Public Shared ReadOnly Property IdAddStamp4 As String = "AddStamp4"
    Public Shared ReadOnly Property IdAddStamp5 As String = "AddStamp5"
    Public Shared ReadOnly Property IdAddStamp6 As String = "AddStamp6"
    Public Shared ReadOnly Property IdAddStamp7 As String = "AddStamp7"
    Public Shared ReadOnly Property IdAddStamp8 As String = "AddStamp8"
    ''' <summary>
    ''' "BoldToColour" has no entry in the Controls initializer; the bold-text colour entries there
    ''' are keyed ColorBoldText and its variants. Every key in the initializer below must be unique
    ''' ignoring case: a repeat throws while the class's shared members are being initialised, and
    ''' after that every use of FunctionNames fails with a type initialisation error.
    ''' </summary>
    Public Shared ReadOnly Property IdBoldToColour As String = "BoldToColour"

    ''' <summary>
    ''' Keyed by command id, matched regardless of case like the ribbon callbacks' Select Case.
    ''' </summary>
    Public Shared ReadOnly Property Controls As New Dictionary(Of String, ControlProperties)(StringComparer.OrdinalIgnoreCase) From {
            {"LockPalette", New ControlProperties("Lock Palette", "Color Toolbar", False, "LockPalette")},
            {"ExportPalette", New ControlProperties("Export Palette", "Color Toolbar", False, "ExportPalette")},
            {"ImportPalette", New ControlProperties("Import Palette", "Color Toolbar", False, "ImportPalette")},
            {"ResetPalette", New ControlProperties("Reset Palette", "Color Toolbar", False, "ResetPalette")},
            {"ToggleIconsSize", New ControlProperties("Toggle Icon Size", "Color Toolbar", False, "ToggleIconsSize")},
            {"AutosizeToggle", New ControlProperties("Autosize Toggle", "Text Group", False, "AutosizeToggle")},
            {"AutosizeNone", New ControlProperties("Autosize None", "Text Group", False, "AutosizeNone")},
            {"AutosizeSizeShapeToFitText", New ControlProperties("Autosize Size Shape to Fit Text", "Text Group", False, "AutosizeSizeShapeToFitText")},
            {"AutosizeTextToFitShape", New ControlProperties("Autosize Text to Fit Shape", "Text Group", False, "AutosizeTextToFitShape")},
            {"SetWrapButton", New ControlProperties("Wrap Text in Shape", "Text Group", False, "SetWrapButton")},
            {"Camouflage", New ControlProperties("Camouflage", "Slides Group", False, "Camouflage")},
            {"QuaveVanContextMenus", New ControlProperties("Show QuaveVan Context Menus", "Slides Group", False, "QuaveVanContextMenus")},
            {"MoveShapesToMultipleSlides", New ControlProperties("Copy Shapes to Slides", "Slides Group", False, "MoveShapesToMultipleSlides")},
            {"Noflyzone", New ControlProperties("No Fly Zone", "Slides Group", False, "Noflyzone")},
            {"NoflyzoneOn", New ControlProperties("No Fly Zone On", "Slides Group", False, "NoflyzoneOn")},
            {"SetFootnotesButton", New ControlProperties("Footnotes", "Text Group", False, "SetFootnotesButton")},
            {"ShapesPaneToggle", New ControlProperties("Format Pane", "View Tab", False, "ShapesPaneToggle")},
            {"ColorPaneToggle", New ControlProperties("Color Pane", "Color Toolbar", False, "ColorPaneToggle")},
            {"GalleryPaneToggle", New ControlProperties("Slide Library Pane", "Slide Library", False, "GalleryPaneToggle")},
            {"Inspect", New ControlProperties("Proofing", "View Tab", False, "Inspect")},
            {"Inspect1", New ControlProperties("Proofing", "View Tab", False, "Inspect1")},
            {"GuidesToggle", New ControlProperties("Guides", "View Tab", False, "GuidesToggle")},
            {"UpdateShapeElement", New ControlProperties("Update Shape", "Shapes Group", False, "UpdateShapeElement")},
            {"ResetShapeElement", New ControlProperties("Reset Shape", "Shapes Group", False, "ResetShapeElement")},
            {"ReplaceFonts", New ControlProperties("Replace Fonts", "Text Group", False, "ReplaceFonts")},
            {"GalleryPaneSearch", New ControlProperties("Search Slide Library", "Slide Library", False, "GalleryPaneSearch")},
            {"ImportImagesToSlides", New ControlProperties("Import Images to Slides", "File Group", False, "ImportImagesToSlides")},
            {"ChartPaneToggle", New ControlProperties("Charts Pane", "View Tab", False, "ChartPaneToggle")},
            {"ChartPaneToggle2", New ControlProperties("Charts Pane", "View Tab", False, "ChartPaneToggle2")},
            {"ShowClipboardToggle", New ControlProperties("Clipboard", "View Tab", False, "ShowClipboardToggle")},
            {"SelectionPaneToggle", New ControlProperties("Selection Pane", "View Tab", False, "SelectionPaneToggle")},
            {"OverrideAutoActivateExceeded", New ControlProperties("Override Activation Limit", "Help Group", False, "OverrideAutoActivateExceeded")},
            {"ActivateProduct", New ControlProperties("Activate Product", "Help Group", False, "ActivateProduct")},
            {"StartFreeTrial", New ControlProperties("Start Free Trial", "Help Group", False, "StartFreeTrial")},
            {"ActivateByUsername", New ControlProperties("Activate by Email", "Help Group", False, "ActivateByUsername")},
            {"ForgetMe", New ControlProperties("Forget Me", "Help Group", False, "ForgetMe")},
            {"TextAlignTop", New ControlProperties("Text Align Top", "Text Group", False, "TextAlignTop")},
            {"TextAlignMiddleVertical", New ControlProperties("Align Text Middle", "Text Group", False, "TextAlignMiddleVertical")},
            {"TextAlignBottom", New ControlProperties("Text Align Bottom", "Text Group", False, "TextAlignBottom")},
            {"AlignLeft", New ControlProperties("Align Text Left", "Text Group", False, "AlignLeft")},
            {"AlignCenter", New ControlProperties("Center Text", "Text Group", False, "AlignCenter")},
            {"AlignRight", New ControlProperties("Align Text Right", "Text Group", False, "AlignRight")},
            {"SetBullets1", New ControlProperties("Set Bullets 1", "Text Group", False, "SetBullets1")},
            {"SetBullets2", New ControlProperties("Set Bullets 2", "Text Group", False, "SetBullets2")},
            {"SetBullets3", New ControlProperties("Set Bullets 3", "Text Group", False, "SetBullets3")},
            {"setBullets4", New ControlProperties("Set Bullets 4", "Text Group", False, "setBullets4")},
            {"setBullets5", New ControlProperties("Set Bullets 5", "Text Group", False, "setBullets5")},
            {"setBullets6", New ControlProperties("Set Bullets 6", "Text Group", False, "setBullets6")},
            {"setBullets7", New ControlProperties("Set Bullets 7", "Text Group", False, "setBullets7")},
            {"setBullets8", New ControlProperties("Set Bullets 8", "Text Group", False, "setBullets8")},
            {"setBullets9", New ControlProperties("Set Bullets 9", "Text Group", False, "setBullets9")},
            {"RememberBullets", New ControlProperties("Remember Bullets", "Text Group", False, "RememberBullets")},
            {"IndentOverride", New ControlProperties("Indent Override", "Text Group", False, "IndentOverride")},
            {"IndentDecrease", New ControlProperties("Indent Decrease", "Text Group", False, "IndentDecrease")},
            {"IndentIncrease", New ControlProperties("Indent Increase", "Text Group", False, "IndentIncrease")},
            {"SetTick", New ControlProperties("Tick Bullet", "Text Group", False, "SetTick")},
            {"SetCross", New ControlProperties("Cross Bullet", "Text Group", False, "SetCross")},
            {"ChangeCase", New ControlProperties("Change Case", "Text Group", False, "ChangeCase")},
            {"SetSuperscript", New ControlProperties("Superscript", "Text Group", False, "SetSuperscript")},
            {"MergeText", New ControlProperties("Merge Text", "Text Group", False, "MergeText")},
            {"SplitJoin", New ControlProperties("Split / Join Text", "Text Group", False, "SplitJoin")},
            {"DeleteText", New ControlProperties("Delete Text", "Text Group", False, "DeleteText")},
            {"ColorBoldText", New ControlProperties("Color Bold Text", "Text Group", False, "ColorBoldText")},
            {"ColorBoldTextDefault", New ControlProperties("Color Bold Text Default", "Text Group", False, "ColorBoldTextDefault")},
            {"ColorBoldTextAccent1", New ControlProperties("Color Bold Text Accent 1", "Text Group", False, "ColorBoldTextAccent1")},
            {"ColorBoldTextAccent2", New ControlProperties("Color Bold Text Accent 2", "Text Group", False, "ColorBoldTextAccent2")},
            {"ColorBoldTextAccent3", New ControlProperties("Color Bold Text Accent 3", "Text Group", False, "ColorBoldTextAccent3")},
            {"ColorBoldTextAccent4", New ControlProperties("Color Bold Text Accent 4", "Text Group", False, "ColorBoldTextAccent4")},
            {"ColorBoldTextAccent5", New ControlProperties("Color Bold Text Accent 5", "Text Group", False, "ColorBoldTextAccent5")},
            {"ColorBoldTextAccent6", New ControlProperties("Color Bold Text Accent 6", "Text Group", False, "ColorBoldTextAccent6")},
            {"SendMailWithSubject", New ControlProperties("Email Presentation", "File Group", False, "SendMailWithSubject")},
            {"PrintSelected", New ControlProperties("Print Selected Slides", "File Group", False, "PrintSelected")},
            {"SaveSelected", New ControlProperties("Save Selected Slides", "File Group", False, "SaveSelected")},
            {"ExportPdf", New ControlProperties("Export as PDF", "File Group", False, "ExportPdf")},
            {"MailPdf", New ControlProperties("Email as PDF", "File Group", False, "MailPdf")},
            {"FileNewTemplate", New ControlProperties("New from Template", "File Group", False, "FileNewTemplate")},
            {"FileNewDefault", New ControlProperties("New Presentation", "File Group", False, "FileNewDefault")},
            {"AlignOptionSlideEdge", New ControlProperties("Align to Slide Edge", "Shapes Group", False, "AlignOptionSlideEdge")},
            {"AlignOptionSlideNoFlyZone", New ControlProperties("Align to No Fly Zone", "Shapes Group", False, "AlignOptionSlideNoFlyZone")},
            {"AlignOptionShapeOutermost", New ControlProperties("Align Option Shape Outermost", "Shapes Group", False, "AlignOptionShapeOutermost")},
            {"AlignOptionShapeFirstSelected", New ControlProperties("Align Option Shape First Selected", "Shapes Group", False, "AlignOptionShapeFirstSelected")},
            {"AlignOptionShapeLastSelected", New ControlProperties("Align Option Shape Last Selected", "Shapes Group", False, "AlignOptionShapeLastSelected")},
            {"AlignOptionShapeNFZ", New ControlProperties("Align to No Fly Zone", "Shapes Group", False, "AlignOptionShapeNFZ")},
            {"AlignOptionShapeSlide", New ControlProperties("Align Option Shape Slide", "Shapes Group", False, "AlignOptionShapeSlide")},
            {"AlignOptionShapeTableCellMargins", New ControlProperties("Align Option Shape Table Cell Margins", "Shapes Group", False, "AlignOptionShapeTableCellMargins")},
            {"AlignOptionShapeTableCellBorders", New ControlProperties("Align Option Shape Table Cell Borders", "Shapes Group", False, "AlignOptionShapeTableCellBorders")},
            {"ObjectsAlignTop", New ControlProperties("Align Top", "Shapes Group", False, "ObjectsAlignTop")},
            {"ObjectsAlignTopSmart", New ControlProperties("Objects Align Top Smart", "Shapes Group", False, "ObjectsAlignTopSmart")},
            {"ObjectsAlignMiddleVertical", New ControlProperties("Align Middle", "Shapes Group", False, "ObjectsAlignMiddleVertical")},
            {"ObjectsAlignMiddleVerticalSmart", New ControlProperties("Objects Align Middle Vertical Smart", "Shapes Group", False, "ObjectsAlignMiddleVerticalSmart")},
            {"ObjectsAlignBottom", New ControlProperties("Align Bottom", "Shapes Group", False, "ObjectsAlignBottom")},
            {"ObjectsAlignBottomSmart", New ControlProperties("Objects Align Bottom Smart", "Shapes Group", False, "ObjectsAlignBottomSmart")},
            {"ObjectsAlignLeft", New ControlProperties("Align Left", "Shapes Group", False, "ObjectsAlignLeft")},
            {"ObjectsAlignLeftSmart", New ControlProperties("Objects Align Left Smart", "Shapes Group", False, "ObjectsAlignLeftSmart")},
            {"ObjectsAlignCenterHorizontal", New ControlProperties("Align Center", "Shapes Group", False, "ObjectsAlignCenterHorizontal")},
            {"ObjectsAlignCenterHorizontalSmart", New ControlProperties("Objects Align Center Horizontal Smart", "Shapes Group", False, "ObjectsAlignCenterHorizontalSmart")},
            {"ObjectsAlignRight", New ControlProperties("Align Right", "Shapes Group", False, "ObjectsAlignRight")},
            {"ObjectsAlignRightSmart", New ControlProperties("Objects Align Right Smart", "Shapes Group", False, "ObjectsAlignRightSmart")},
            {"ObjectsAlignTopOfFirstSelected", New ControlProperties("Objects Align Top of First Selected", "Shapes Group", False, "ObjectsAlignTopOfFirstSelected")},
            {"ObjectsAlignMiddleVerticalOfFirstSelected", New ControlProperties("Objects Align Middle Vertical of First Selected", "Shapes Group", False, "ObjectsAlignMiddleVerticalOfFirstSelected")},
            {"ObjectsAlignBottomOfFirstSelected", New ControlProperties("Objects Align Bottom of First Selected", "Shapes Group", False, "ObjectsAlignBottomOfFirstSelected")},
            {"ObjectsAlignLeftOfFirstSelected", New ControlProperties("Objects Align Left of First Selected", "Shapes Group", False, "ObjectsAlignLeftOfFirstSelected")},
            {"ObjectsAlignCenterHorizontalOfFirstSelected", New ControlProperties("Objects Align Center Horizontal of First Selected", "Shapes Group", False, "ObjectsAlignCenterHorizontalOfFirstSelected")},
            {"ObjectsAlignRightOfFirstSelected", New ControlProperties("Objects Align Right of First Selected", "Shapes Group", False, "ObjectsAlignRightOfFirstSelected")},
            {"ObjectsAlignTopOfLastSelected", New ControlProperties("Objects Align Top of Last Selected", "Shapes Group", False, "ObjectsAlignTopOfLastSelected")},
            {"ObjectsAlignMiddleVerticalOfLastSelected", New ControlProperties("Objects Align Middle Vertical of Last Selected", "Shapes Group", False, "ObjectsAlignMiddleVerticalOfLastSelected")},
            {"ObjectsAlignBottomOfLastSelected", New ControlProperties("Objects Align Bottom of Last Selected", "Shapes Group", False, "ObjectsAlignBottomOfLastSelected")},
            {"ObjectsAlignLeftOfLastSelected", New ControlProperties("Objects Align Left of Last Selected", "Shapes Group", False, "ObjectsAlignLeftOfLastSelected")},
            {"ObjectsAlignCenterHorizontalOfLastSelected", New ControlProperties("Objects Align Center Horizontal of Last Selected", "Shapes Group", False, "ObjectsAlignCenterHorizontalOfLastSelected")},
            {"ObjectsAlignRightOfLastSelected", New ControlProperties("Objects Align Right of Last Selected", "Shapes Group", False, "ObjectsAlignRightOfLastSelected")},
            {"ObjectsAlignTopOfSlide", New ControlProperties("Objects Align Top of Slide", "Shapes Group", False, "ObjectsAlignTopOfSlide")},
            {"ObjectsAlignBottomOfSlide", New ControlProperties("Objects Align Bottom of Slide", "Shapes Group", False, "ObjectsAlignBottomOfSlide")},
            {"ObjectsAlignLeftOfSlide", New ControlProperties("Objects Align Left of Slide", "Shapes Group", False, "ObjectsAlignLeftOfSlide")},
            {"ObjectsAlignRightOfSlide", New ControlProperties("Objects Align Right of Slide", "Shapes Group", False, "ObjectsAlignRightOfSlide")},
            {"ObjectsAlignCenterHorizontalOfSlide", New ControlProperties("Objects Align Center Horizontal of Slide", "Shapes Group", False, "ObjectsAlignCenterHorizontalOfSlide")},
            {"ObjectsAlignMiddleVerticalOfSlide", New ControlProperties("Objects Align Middle Vertical of Slide", "Shapes Group", False, "ObjectsAlignMiddleVerticalOfSlide")},
            {"ObjectsAlignTopOfNFZ", New ControlProperties("Objects Align Top of NFZ", "Shapes Group", False, "ObjectsAlignTopOfNFZ")},
            {"ObjectsAlignBottomOfNFZ", New ControlProperties("Objects Align Bottom of NFZ", "Shapes Group", False, "ObjectsAlignBottomOfNFZ")},
            {"ObjectsAlignLeftOfNFZ", New ControlProperties("Objects Align Left of NFZ", "Shapes Group", False, "ObjectsAlignLeftOfNFZ")},
            {"ObjectsAlignRightOfNFZ", New ControlProperties("Objects Align Right of NFZ", "Shapes Group", False, "ObjectsAlignRightOfNFZ")},
            {"ObjectsAlignCenterHorizontalOfNFZ", New ControlProperties("Objects Align Center Horizontal of NFZ", "Shapes Group", False, "ObjectsAlignCenterHorizontalOfNFZ")},
            {"ObjectsAlignMiddleVerticalOfNFZ", New ControlProperties("Objects Align Middle Vertical of NFZ", "Shapes Group", False, "ObjectsAlignMiddleVerticalOfNFZ")},
            {"RememberPosition", New ControlProperties("Remember Position", "Shapes Group", False, "RememberPosition")},
            {"SetPosition", New ControlProperties("Set Position", "Shapes Group", False, "SetPosition")},
            {"PaintTableFormat", New ControlProperties("Paint Table Format", "Styles Group", False, "PaintTableFormat")},
            {"PaintStyle", New ControlProperties("Paint Style", "Styles Group", False, "PaintStyle")},
            {"PaintTextFormat", New ControlProperties("Paint Text Format", "Styles Group", False, "PaintTextFormat")},
            {"PaintFormatSizeLocation", New ControlProperties("Paint Format Size Location", "Styles Group", False, "PaintFormatSizeLocation")},
            {"PaintFormatShapeType", New ControlProperties("Paint Format Shape Type", "Styles Group", False, "PaintFormatShapeType")},
            {"PaintChart", New ControlProperties("Paint Chart", "Styles Group", False, "PaintChart")},
            {"PaintAnglesCorners", New ControlProperties("Paint Angles Corners", "Styles Group", False, "PaintAnglesCorners")},
            {"PaintAnimations", New ControlProperties("Paint Animations", "Styles Group", False, "PaintAnimations")},
            {"PaintFormatAdvanced", New ControlProperties("Paint Format Advanced", "Styles Group", False, "PaintFormatAdvanced")},
            {"SetAnglesCorners", New ControlProperties("Set Angles Corners", "Styles Group", False, "SetAnglesCorners")},
            {"StraightenLinesHorizontal", New ControlProperties("Straighten Lines Horizontal", "Shapes Group", False, "StraightenLinesHorizontal")},
            {"StraightenLinesVertical", New ControlProperties("Straighten Lines Vertical", "Shapes Group", False, "StraightenLinesVertical")},
            {"SameColor", New ControlProperties("Select Same Color", "Shapes Group", False, "SameColor")},
            {"SameSize", New ControlProperties("Select Same Size", "Shapes Group", False, "SameSize")},
            {"SameAttributes", New ControlProperties("Select Same Attributes", "Shapes Group", False, "SameAttributes")},
            {"SetArrows", New ControlProperties("Arrows", "Shapes Group", False, "SetArrows")},
            {"SameAngle", New ControlProperties("Same Angle", "Shapes Group", False, "SameAngle")},
            {"ObjectsAlignTopOfTableCellBorder", New ControlProperties("Objects Align Top of Table Cell Border", "Shapes Group", False, "ObjectsAlignTopOfTableCellBorder")},
            {"ObjectsAlignBottomOfTableCellBorder", New ControlProperties("Objects Align Bottom of Table Cell Border", "Shapes Group", False, "ObjectsAlignBottomOfTableCellBorder")},
            {"ObjectsAlignMiddleVerticalOfTableCellBorder", New ControlProperties("Objects Align Middle Vertical of Table Cell Border", "Shapes Group", False, "ObjectsAlignMiddleVerticalOfTableCellBorder")},
            {"ObjectsAlignLeftOfTableCellBorder", New ControlProperties("Objects Align Left of Table Cell Border", "Shapes Group", False, "ObjectsAlignLeftOfTableCellBorder")},
            {"ObjectsAlignRightOfTableCellBorder", New ControlProperties("Objects Align Right of Table Cell Border", "Shapes Group", False, "ObjectsAlignRightOfTableCellBorder")},
            {"ObjectsAlignCenterHorizontalOfTableCellBorder", New ControlProperties("Objects Align Center Horizontal of Table Cell Border", "Shapes Group", False, "ObjectsAlignCenterHorizontalOfTableCellBorder")},
            {"ObjectsAlignTopOfTableCellMargin", New ControlProperties("Objects Align Top of Table Cell Margin", "Shapes Group", False, "ObjectsAlignTopOfTableCellMargin")},
            {"ObjectsAlignBottomOfTableCellMargin", New ControlProperties("Objects Align Bottom of Table Cell Margin", "Shapes Group", False, "ObjectsAlignBottomOfTableCellMargin")},
            {"ObjectsAlignMiddleVerticalOfTableCellMargin", New ControlProperties("Objects Align Middle Vertical of Table Cell Margin", "Shapes Group", False, "ObjectsAlignMiddleVerticalOfTableCellMargin")},
            {"ObjectsAlignLeftOfTableCellMargin", New ControlProperties("Objects Align Left of Table Cell Margin", "Shapes Group", False, "ObjectsAlignLeftOfTableCellMargin")},
            {"ObjectsAlignRightOfTableCellMargin", New ControlProperties("Objects Align Right of Table Cell Margin", "Shapes Group", False, "ObjectsAlignRightOfTableCellMargin")},
            {"ObjectsAlignCenterHorizontalOfTableCellMargin", New ControlProperties("Objects Align Center Horizontal of Table Cell Margin", "Shapes Group", False, "ObjectsAlignCenterHorizontalOfTableCellMargin")},
            {"AlignShapesToTable", New ControlProperties("Align Shapes to Table", "Shapes Group", False, "AlignShapesToTable")},
            {"AlignShapesToTableCol", New ControlProperties("Align Shapes to Table Col", "Shapes Group", False, "AlignShapesToTableCol")},
            {"AlignShapesToTableRow", New ControlProperties("Align Shapes to Table Row", "Shapes Group", False, "AlignShapesToTableRow")},
            {"StackHorizontal", New ControlProperties("Stack Horizontal", "Shapes Group", False, "StackHorizontal")},
            {"StackVertical", New ControlProperties("Stack Vertical", "Shapes Group", False, "StackVertical")},
            {"HorizontalSpacingEqual", New ControlProperties("Horizontal Spacing Equal", "Shapes Group", False, "HorizontalSpacingEqual")},
            {"VerticalSpacingEqual", New ControlProperties("Vertical Spacing Equal", "Shapes Group", False, "VerticalSpacingEqual")},
            {"VerticalGaps", New ControlProperties("Vertical Gaps", "Shapes Group", False, "VerticalGaps")},
            {"HorizontalGaps", New ControlProperties("Horizontal Gaps", "Shapes Group", False, "HorizontalGaps")},
            {"HorizontalSpacingDecrease", New ControlProperties("Horizontal Spacing Decrease", "Shapes Group", False, "HorizontalSpacingDecrease")},
            {"HorizontalSpacingIncrease", New ControlProperties("Horizontal Spacing Increase", "Shapes Group", False, "HorizontalSpacingIncrease")},
            {"VerticalSpacingDecrease", New ControlProperties("Vertical Spacing Decrease", "Shapes Group", False, "VerticalSpacingDecrease")},
            {"VerticalSpacingIncrease", New ControlProperties("Vertical Spacing Increase", "Shapes Group", False, "VerticalSpacingIncrease")},
            {"ObjectsLockMiddleVertical", New ControlProperties("Objects Lock Middle Vertical", "Shapes Group", False, "ObjectsLockMiddleVertical")},
            {"ObjectsLockTop", New ControlProperties("Objects Lock Top", "Shapes Group", False, "ObjectsLockTop")},
            {"ObjectsLockBottom", New ControlProperties("Objects Lock Bottom", "Shapes Group", False, "ObjectsLockBottom")},
            {"ObjectsLockCenterHorizontal", New ControlProperties("Objects Lock Center Horizontal", "Shapes Group", False, "ObjectsLockCenterHorizontal")},
            {"ObjectsLockLeft", New ControlProperties("Objects Lock Left", "Shapes Group", False, "ObjectsLockLeft")},
            {"ObjectsLockRight", New ControlProperties("Objects Lock Right", "Shapes Group", False, "ObjectsLockRight")},
            {"btnVertLock", New ControlProperties("Lock Vertical Position", "Shapes Group", False, "btnVertLock")},
            {"btnHoriLock", New ControlProperties("Lock Horizontal Position", "Shapes Group", False, "btnHoriLock")},
            {"SameHeight", New ControlProperties("Same Height", "Shapes Group", False, "SameHeight")},
            {"SameWidth", New ControlProperties("Same Width", "Shapes Group", False, "SameWidth")},
            {"SameHeightWidth", New ControlProperties("Same Height and Width", "Shapes Group", False, "SameHeightWidth")},
            {"SwapHorizontal", New ControlProperties("Swap Horizontal", "Shapes Group", False, "SwapHorizontal")},
            {"SwapVertical", New ControlProperties("Swap Vertical", "Shapes Group", False, "SwapVertical")},
            {"Swap", New ControlProperties("Swap Positions", "Shapes Group", False, "Swap")},
            {"SwapHorizontalUsingCenters", New ControlProperties("Swap Horizontal Using Centers", "Shapes Group", False, "SwapHorizontalUsingCenters")},
            {"SwapVerticalUsingCenters", New ControlProperties("Swap Vertical Using Centers", "Shapes Group", False, "SwapVerticalUsingCenters")},
            {"SwapUsingCenters", New ControlProperties("Swap Using Centers", "Shapes Group", False, "SwapUsingCenters")},
            {"StretchTop", New ControlProperties("Stretch Top", "Shapes Group", False, "StretchTop")},
            {"StretchRight", New ControlProperties("Stretch Right", "Shapes Group", False, "StretchRight")},
            {"StretchBottom", New ControlProperties("Stretch Bottom", "Shapes Group", False, "StretchBottom")},
            {"StretchLeft", New ControlProperties("Stretch Left", "Shapes Group", False, "StretchLeft")},
            {"FillTop", New ControlProperties("Fill Top", "Shapes Group", False, "FillTop")},
            {"FillRight", New ControlProperties("Fill Right", "Shapes Group", False, "FillRight")},
            {"FillBottom", New ControlProperties("Fill Bottom", "Shapes Group", False, "FillBottom")},
            {"FillLeft", New ControlProperties("Fill Left", "Shapes Group", False, "FillLeft")},
            {"ObjectSendBackward", New ControlProperties("Send Backward", "Shapes Group", False, "ObjectSendBackward")},
            {"ObjectSendToBack", New ControlProperties("Send to Back", "Shapes Group", False, "ObjectSendToBack")},
            {"ObjectBringForward", New ControlProperties("Bring Forward", "Shapes Group", False, "ObjectBringForward")},
            {"ObjectBringToFront", New ControlProperties("Bring to Front", "Shapes Group", False, "ObjectBringToFront")},
            {"ViewSlideView", New ControlProperties("Normal View", "View Tab", False, "ViewSlideView")},
            {"ViewSlideSorterView", New ControlProperties("Slide Sorter View", "View Tab", False, "ViewSlideSorterView")},
            {"FitToWindow", New ControlProperties("Fit to Window", "View Tab", False, "FitToWindow")},
            {"WordWrap", New ControlProperties("Wrap Text", "Text Group", False, "WordWrap")},
            {"NoWordWrap", New ControlProperties("Do Not Wrap Text", "Text Group", False, "NoWordWrap")},
            {"Resize", New ControlProperties("Resize Shape to Fit Text", "Text Group", False, "Resize")},
            {"NoResize", New ControlProperties("Do Not Autofit", "Text Group", False, "NoResize")},
            {"PasteUnformatted", New ControlProperties("Paste Unformatted Text", "Text Group", False, "PasteUnformatted")},
            {"AlignTopAndGroup", New ControlProperties("Align Top and Group", "Shapes Group", False, "AlignTopAndGroup")},
            {"ObjectFlipHorizontal", New ControlProperties("Flip Horizontal", "Shapes Group", False, "ObjectFlipHorizontal")},
            {"ObjectFlipVertical", New ControlProperties("Flip Vertical", "Shapes Group", False, "ObjectFlipVertical")},
            {"ObjectRotateLeft90", New ControlProperties("Rotate Left 90", "Shapes Group", False, "ObjectRotateLeft90")},
            {"ObjectRotateGallery", New ControlProperties("Rotate Right 90", "Shapes Group", False, "ObjectRotateGallery")},
            {"ShapeRectangle", New ControlProperties("Shape Rectangle", "Shapes Group", False, "ShapeRectangle")},
            {"ShapeOval", New ControlProperties("Shape Oval", "Shapes Group", False, "ShapeOval")},
            {"ShapeStraightConnectorArrow", New ControlProperties("Arrow", "Shapes Group", False, "ShapeStraightConnectorArrow")},
            {"ShapeStraightConnector", New ControlProperties("Line", "Shapes Group", False, "ShapeStraightConnector")},
            {"ShapeRightArrow", New ControlProperties("Shape Right Arrow", "Shapes Group", False, "ShapeRightArrow")},
            {"TextBoxInsert", New ControlProperties("Text Box", "Shapes Group", False, "TextBoxInsert")},
            {"ShapeStar", New ControlProperties("Shape Star", "Shapes Group", False, "ShapeStar")},
            {"ShapeRightBrace", New ControlProperties("Shape Right Brace", "Shapes Group", False, "ShapeRightBrace")},
            {"ShapeRoundedRectangle", New ControlProperties("Shape Rounded Rectangle", "Shapes Group", False, "ShapeRoundedRectangle")},
            {"ShapeRoundedRectangularCallout", New ControlProperties("Shape Rounded Rectangular Callout", "Shapes Group", False, "ShapeRoundedRectangularCallout")},
            {"ShapeIsoscelesTriangle", New ControlProperties("Shape Isosceles Triangle", "Shapes Group", False, "ShapeIsoscelesTriangle")},
            {"ShapeElbowConnector", New ControlProperties("Shape Elbow Connector", "Shapes Group", False, "ShapeElbowConnector")},
            {"ShapeElbowConnectorArrow", New ControlProperties("Shape Elbow Connector Arrow", "Shapes Group", False, "ShapeElbowConnectorArrow")},
            {"ShapeDownArrow", New ControlProperties("Shape Down Arrow", "Shapes Group", False, "ShapeDownArrow")},
            {"ShapeLeftBrace", New ControlProperties("Shape Left Brace", "Shapes Group", False, "ShapeLeftBrace")},
            {"ShapeChevron", New ControlProperties("Shape Chevron", "Shapes Group", False, "ShapeChevron")},
            {"HandDrawnCircleRed", New ControlProperties("Hand Drawn Circle Red", "Shapes Group", False, "HandDrawnCircleRed")},
            {"HandDrawnCircleOrange", New ControlProperties("Hand Drawn Circle Orange", "Shapes Group", False, "HandDrawnCircleOrange")},
            {"HandDrawnCircleYellow", New ControlProperties("Hand Drawn Circle Yellow", "Shapes Group", False, "HandDrawnCircleYellow")},
            {"HandDrawnCircleGreen", New ControlProperties("Hand Drawn Circle Green", "Shapes Group", False, "HandDrawnCircleGreen")},
            {"ShapePentagon", New ControlProperties("Shape Pentagon", "Shapes Group", False, "ShapePentagon")},
            {"ShapeRightTriangle", New ControlProperties("Shape Right Triangle", "Shapes Group", False, "ShapeRightTriangle")},
            {"ShapeLineCallout1", New ControlProperties("Shape Line Callout 1", "Shapes Group", False, "ShapeLineCallout1")},
            {"ShapeLineCallout2", New ControlProperties("Shape Line Callout 2", "Shapes Group", False, "ShapeLineCallout2")},
            {"ShapeLineCallout3", New ControlProperties("Shape Line Callout 3", "Shapes Group", False, "ShapeLineCallout3")},
            {"ShapeLineCallout4", New ControlProperties("Shape Line Callout 4", "Shapes Group", False, "ShapeLineCallout4")},
            {"ShapeCloudCallout", New ControlProperties("Shape Cloud Callout", "Shapes Group", False, "ShapeCloudCallout")},
            {"ShapeOvalCallout", New ControlProperties("Shape Oval Callout", "Shapes Group", False, "ShapeOvalCallout")},
            {"ShapeRectangularCallout", New ControlProperties("Shape Rectangular Callout", "Shapes Group", False, "ShapeRectangularCallout")},
            {"InsertRoundedRectangularCallout", New ControlProperties("Insert Rounded Rectangular Callout", "Shapes Group", False, "InsertRoundedRectangularCallout")},
            {"Agenda", New ControlProperties("Agenda", "Slides Group", False, "Agenda")},
            {"Agenda_GroupMeetingsToolAppointmentShow", New ControlProperties("Agenda", "Slides Group", False, "Agenda_GroupMeetingsToolAppointmentShow")},
            {"ObjectsGroup", New ControlProperties("Group", "Shapes Group", False, "ObjectsGroup")},
            {"ObjectsUngroup", New ControlProperties("Ungroup", "Shapes Group", False, "ObjectsUngroup")},
            {"ObjectsRegroup", New ControlProperties("Regroup", "Shapes Group", False, "ObjectsRegroup")},
            {"GroupRows", New ControlProperties("Group Rows", "Shapes Group", False, "GroupRows")},
            {"GroupColumns", New ControlProperties("Group Columns", "Shapes Group", False, "GroupColumns")},
            {"ShapeSlice", New ControlProperties("Slice Shape", "Shapes Group", False, "ShapeSlice")},
            {"ShapeMultiply", New ControlProperties("Multiply Shape", "Shapes Group", False, "ShapeMultiply")},
            {"BlackAndWhiteGrayscale", New ControlProperties("Greyscale", "Shapes Group", False, "BlackAndWhiteGrayscale")},
            {"ToggleDashedBorders", New ControlProperties("Dashed Outline", "Shapes Group", False, "ToggleDashedBorders")},
            {"ResizeShape", New ControlProperties("Scale", "Shapes Group", False, "ResizeShape")},
            {"ResizeShapeSmaller", New ControlProperties("Scale Smaller", "Shapes Group", False, "ResizeShapeSmaller")},
            {"ResizeShapeLarger", New ControlProperties("Scale Larger", "Shapes Group", False, "ResizeShapeLarger")},
            {"SendToAppendix", New ControlProperties("Send to Appendix", "Shapes Group", False, "SendToAppendix")},
            {"MarginsToggle", New ControlProperties("Margins Toggle", "Shapes Group", False, "MarginsToggle")},
            {"MarginsNone", New ControlProperties("Margins None", "Shapes Group", False, "MarginsNone")},
            {"MarginsNarrow", New ControlProperties("Margins Narrow", "Shapes Group", False, "MarginsNarrow")},
            {"MarginsNormal", New ControlProperties("Margins Normal", "Shapes Group", False, "MarginsNormal")},
            {"MarginsWide", New ControlProperties("Margins Wide", "Shapes Group", False, "MarginsWide")},
            {"MarginsCustom", New ControlProperties("Margins Custom", "Shapes Group", False, "MarginsCustom")},
            {"CustomMarginsDialog", New ControlProperties("Custom Margins", "Shapes Group", False, "CustomMarginsDialog")},
            {"MarginsCustomDialog", New ControlProperties("Custom Margins", "Shapes Group", False, "MarginsCustomDialog")},
            {"MarginsReapply", New ControlProperties("Margins Reapply", "Shapes Group", False, "MarginsReapply")},
            {"OpenSettings", New ControlProperties("Margin Settings", "Shapes Group", False, "OpenSettings")},
            {"LineWeightIncrease", New ControlProperties("Increase Line Weight", "Shapes Group", False, "LineWeightIncrease")},
            {"LineWeightDecrease", New ControlProperties("Decrease Line Weight", "Shapes Group", False, "LineWeightDecrease")},
            {"HarveyBall00", New ControlProperties("Harvey Ball 0%", "Shapes Group", False, "HarveyBall00")},
            {"HarveyBall25", New ControlProperties("Harvey Ball 25%", "Shapes Group", False, "HarveyBall25")},
            {"HarveyBall50", New ControlProperties("Harvey Ball 50%", "Shapes Group", False, "HarveyBall50")},
            {"HarveyBall75", New ControlProperties("Harvey Ball 75%", "Shapes Group", False, "HarveyBall75")},
            {"HarveyBall100", New ControlProperties("Harvey Ball 100%", "Shapes Group", False, "HarveyBall100")},
            {"HarveyBall75mirror", New ControlProperties("Harvey Ball 75mirror", "Shapes Group", False, "HarveyBall75mirror")},
            {"HarveyBall50mirror", New ControlProperties("Harvey Ball 50mirror", "Shapes Group", False, "HarveyBall50mirror")},
            {"HarveyBall25mirror", New ControlProperties("Harvey Ball 25mirror", "Shapes Group", False, "HarveyBall25mirror")},
            {"HarveyBall50top", New ControlProperties("Harvey Ball 50top", "Shapes Group", False, "HarveyBall50top")},
            {"HarveyBall50bottom", New ControlProperties("Harvey Ball 50bottom", "Shapes Group", False, "HarveyBall50bottom")},
            {"HarveyBallCustom", New ControlProperties("Harvey Ball Custom", "Shapes Group", False, "HarveyBallCustom")},
            {"HarveyBallAll", New ControlProperties("All Harvey Balls", "Shapes Group", False, "HarveyBallAll")},
            {"HarveyBallToggle", New ControlProperties("Toggle Harvey Ball", "Shapes Group", False, "HarveyBallToggle")},
            {"ToggleShape", New ControlProperties("Toggle Shape", "Shapes Group", False, "ToggleShape")},
            {"HarveyBallReapply", New ControlProperties("Harvey Ball Reapply", "Shapes Group", False, "HarveyBallReapply")},
            {"HarveyBallConfig", New ControlProperties("Harvey Ball Config", "Shapes Group", False, "HarveyBallConfig")},
            {"StatusConfig", New ControlProperties("Status Colors", "Shapes Group", False, "StatusConfig")},
            {"ColorBoldTextConfig", New ControlProperties("Bold Text Color Settings", "Text Group", False, "ColorBoldTextConfig")},
            {"Arrow1", New ControlProperties("Arrow 1", "Shapes Group", False, "Arrow1")},
            {"Arrow2", New ControlProperties("Arrow 2", "Shapes Group", False, "Arrow2")},
            {"Arrow3", New ControlProperties("Arrow 3", "Shapes Group", False, "Arrow3")},
            {"Arrow4", New ControlProperties("Arrow 4", "Shapes Group", False, "Arrow4")},
            {"Arrow5", New ControlProperties("Arrow 5", "Shapes Group", False, "Arrow5")},
            {"Tick", New ControlProperties("Tick", "Shapes Group", False, "Tick")},
            {"Cross", New ControlProperties("Cross", "Shapes Group", False, "Cross")},
            {"Plus", New ControlProperties("Plus", "Shapes Group", False, "Plus")},
            {"Minus", New ControlProperties("Minus", "Shapes Group", False, "Minus")},
            {"CircleAmber", New ControlProperties("Circle Amber", "Shapes Group", False, "CircleAmber")},
            {"CircleGreen", New ControlProperties("Circle Green", "Shapes Group", False, "CircleGreen")},
            {"CircleRed", New ControlProperties("Circle Red", "Shapes Group", False, "CircleRed")},
            {"ArrowReapply", New ControlProperties("Arrow Reapply", "Shapes Group", False, "ArrowReapply")},
            {"SortTableChangeBackgroundFormat", New ControlProperties("Keep Row Formatting", "Table Group", False, "SortTableChangeBackgroundFormat")},
            {"SortTableReSortExistingCriteria", New ControlProperties("Re-sort by Existing Criteria", "Table Group", False, "SortTableReSortExistingCriteria")},
            {"SortTableBasedBasedOnSelectionAscending", New ControlProperties("Sort Column Ascending", "Table Group", False, "SortTableBasedBasedOnSelectionAscending")},
            {"SortTableAscending", New ControlProperties("Sort Column Ascending", "Table Group", False, "SortTableAscending")},
            {"SortTableBasedBasedOnSelectionDescending", New ControlProperties("Sort Column Descending", "Table Group", False, "SortTableBasedBasedOnSelectionDescending")},
            {"SortTableDescending", New ControlProperties("Sort Column Descending", "Table Group", False, "SortTableDescending")},
            {"SortTableAddSecondaryColumnAscending", New ControlProperties("Add Column as Secondary Criteria (Asc)", "Table Group", False, "SortTableAddSecondaryColumnAscending")},
            {"SortTableAddSecondaryColumnDescending", New ControlProperties("Add Column as Secondary Criteria (Desc)", "Table Group", False, "SortTableAddSecondaryColumnDescending")},
            {"SwapTableRowWithFormattingUp", New ControlProperties("Swap Table Row with Formatting Up", "Table Group", False, "SwapTableRowWithFormattingUp")},
            {"SwapTableRowWithFormattingDown", New ControlProperties("Swap Table Row with Formatting Down", "Table Group", False, "SwapTableRowWithFormattingDown")},
            {"SwapTableRowWithFormattingLeft", New ControlProperties("Swap Table Row with Formatting Left", "Table Group", False, "SwapTableRowWithFormattingLeft")},
            {"SwapTableRowWithFormattingRight", New ControlProperties("Swap Table Row with Formatting Right", "Table Group", False, "SwapTableRowWithFormattingRight")},
            {"ConvertTextBoxToTable", New ControlProperties("Convert Text Boxes to Table", "Table Group", False, "ConvertTextBoxToTable")},
            {"RowGaps", New ControlProperties("Row Gaps", "Table Group", False, "RowGaps")},
            {"ColGaps", New ControlProperties("Column Gaps", "Table Group", False, "ColGaps")},
            {"InsertColumn", New ControlProperties("Insert Column", "Table Group", False, "InsertColumn")},
            {"InsertColumnRight", New ControlProperties("Insert Column Right", "Table Group", False, "InsertColumnRight")},
            {"InsertRowAbove", New ControlProperties("Insert Row Above", "Table Group", False, "InsertRowAbove")},
            {"InsertRowBelow", New ControlProperties("Insert Row Below", "Table Group", False, "InsertRowBelow")},
            {"CenterTable", New ControlProperties("Center Table", "Table Group", False, "CenterTable")},
            {"OptimiseTableLayout", New ControlProperties("Optimise Table Layout", "Table Group", False, "OptimiseTableLayout")},
            {"EquallyDistribute", New ControlProperties("Equally Distribute", "Table Group", False, "EquallyDistribute")},
            {"DefaultFormat", New ControlProperties("Default Format", "Table Group", False, "DefaultFormat")},
            {"ExpressFormat", New ControlProperties("Express Format", "Table Group", False, "ExpressFormat")},
            {"CustomFormat", New ControlProperties("Custom Format", "Table Group", False, "CustomFormat")},
            {"Stripes", New ControlProperties("Stripes", "Table Group", False, "Stripes")},
            {"ImportExcelOrTabularTextToShapes", New ControlProperties("Import Excel Or Tabular Text to Shapes", "Table Group", False, "ImportExcelOrTabularTextToShapes")},
            {"ExportShapesTabularTextToExcel", New ControlProperties("Export Shapes Tabular Text to Excel", "Table Group", False, "ExportShapesTabularTextToExcel")},
            {"ExportShapesTextOnly", New ControlProperties("Export Shapes Text Only", "Table Group", False, "ExportShapesTextOnly")},
            {"ExportShapesTextAndBackground", New ControlProperties("Export Shapes Text and Background", "Table Group", False, "ExportShapesTextAndBackground")},
            {"GroupTable", New ControlProperties("Group Table", "Table Group", False, "GroupTable")},
            {"UnGroupTable", New ControlProperties("Un Group Table", "Table Group", False, "UnGroupTable")},
            {"UnGroupTable2", New ControlProperties("Un Group Table 2", "Table Group", False, "UnGroupTable2")},
            {"UnGroupTable3", New ControlProperties("Un Group Table 3", "Table Group", False, "UnGroupTable3")},
            {"LockShapes", New ControlProperties("Lock Shapes", "Shapes Group", False, "LockShapes")},
            {"LockShapesSM", New ControlProperties("Lock Shapes SM", "Shapes Group", False, "LockShapesSM")},
            {"LockShapesDirect", New ControlProperties("Lock Shapes Direct", "Shapes Group", False, "LockShapesDirect")},
            {"LockShapesDirectSM", New ControlProperties("Lock Shapes Direct SM", "Shapes Group", False, "LockShapesDirectSM")},
            {"LockShapesRemove", New ControlProperties("Lock Shapes Remove", "Shapes Group", False, "LockShapesRemove")},
            {"LockShapesRemoveSM", New ControlProperties("Lock Shapes Remove SM", "Shapes Group", False, "LockShapesRemoveSM")},
            {"marimekko", New ControlProperties("Marimekko Chart", "Chart Group", False, "marimekko")},
            {"marimekko2", New ControlProperties("Marimekko Chart", "Chart Group", False, "marimekko2")},
            {"marimekko3", New ControlProperties("Marimekko Chart", "Chart Group", False, "marimekko3")},
            {"waterfall", New ControlProperties("Waterfall Chart", "Chart Group", False, "waterfall")},
            {"waterfall2", New ControlProperties("Waterfall Chart", "Chart Group", False, "waterfall2")},
            {"waterfall3", New ControlProperties("Waterfall Chart", "Chart Group", False, "waterfall3")},
            {"scott", New ControlProperties("Chart", "Chart Group", False, "scott")},
            {"resetChart", New ControlProperties("Reset Chart", "Chart Group", False, "resetChart")},
            {"PasteDataAsATable", New ControlProperties("Paste Data as a Table", "Table Group", False, "PasteDataAsATable")},
            {"ContextMenuTableButtonPasteTableWithSourceFormatting", New ControlProperties("Context Menu Table Button Paste Table with Source Formatting", "Table Group", False, "ContextMenuTableButtonPasteTableWithSourceFormatting")},
            {"ContextMenuTableWholeButtonPasteTableWithSourceFormatting", New ControlProperties("Context Menu Table Whole Button Paste Table with Source Formatting", "Table Group", False, "ContextMenuTableWholeButtonPasteTableWithSourceFormatting")},
            {"ContextMenuTextEditButtonPasteTableWithSourceFormatting", New ControlProperties("Context Menu Text Edit Button Paste Table with Source Formatting", "Table Group", False, "ContextMenuTextEditButtonPasteTableWithSourceFormatting")},
            {"ContextMenuFrameButtonPasteTableWithSourceFormatting", New ControlProperties("Context Menu Frame Button Paste Table with Source Formatting", "Table Group", False, "ContextMenuFrameButtonPasteTableWithSourceFormatting")},
            {"ContextMenuShapeButtonPasteTableWithSourceFormatting", New ControlProperties("Context Menu Shape Button Paste Table with Source Formatting", "Table Group", False, "ContextMenuShapeButtonPasteTableWithSourceFormatting")},
            {"CreateMiniSlide", New ControlProperties("Mini Slide", "Slides Group", False, "CreateMiniSlide")},
            {"CreateSummarySlidesFromSelectedLeadins", New ControlProperties("Summary Slide from Lead-ins", "Slides Group", False, "CreateSummarySlidesFromSelectedLeadins")},
            {"AddStamp1", New ControlProperties("Add Stamp 1", "Stamps Group", False, "AddStamp1")},
            {"AddStamp2", New ControlProperties("Add Stamp 2", "Stamps Group", False, "AddStamp2")},
            {"AddStamp3", New ControlProperties("Add Stamp 3", "Stamps Group", False, "AddStamp3")},
            {"AddStamp4", New ControlProperties("Add Stamp 4", "Stamps Group", False, "AddStamp4")},
            {"AddStamp5", New ControlProperties("Add Stamp 5", "Stamps Group", False, "AddStamp5")},
            {"AddStamp6", New ControlProperties("Add Stamp 6", "Stamps Group", False, "AddStamp6")},
            {"AddStamp7", New ControlProperties("Add Stamp 7", "Stamps Group", False, "AddStamp7")},
            {"AddStamp8", New ControlProperties("Add Stamp 8", "Stamps Group", False, "AddStamp8")},
            {"DeleteStamp", New ControlProperties("Delete Stamp", "Stamps Group", False, "DeleteStamp")},
            {"ConfigureStamps", New ControlProperties("Configure Stamps", "Stamps Group", False, "ConfigureStamps")},
            {"AddStickyNote", New ControlProperties("Add Sticky Note", "Notes Group", False, "AddStickyNote")},
            {"AddStickyNote2", New ControlProperties("Add Sticky Note 2", "Notes Group", False, "AddStickyNote2")},
            {"AddStickyNote3", New ControlProperties("Add Sticky Note 3", "Notes Group", False, "AddStickyNote3")},
            {"AddStickyNote4", New ControlProperties("Add Sticky Note 4", "Notes Group", False, "AddStickyNote4")},
            {"AddStickyNote5", New ControlProperties("Add Sticky Note 5", "Notes Group", False, "AddStickyNote5")},
            {"AddStickyNote6", New ControlProperties("Add Sticky Note 6", "Notes Group", False, "AddStickyNote6")},
            {"AddStickyNote1a", New ControlProperties("Add Sticky Note 1a", "Notes Group", False, "AddStickyNote1a")},
            {"AddStickyNote2a", New ControlProperties("Add Sticky Note 2a", "Notes Group", False, "AddStickyNote2a")},
            {"AddStickyNote3a", New ControlProperties("Add Sticky Note 3a", "Notes Group", False, "AddStickyNote3a")},
            {"AddStickyNote4a", New ControlProperties("Add Sticky Note 4a", "Notes Group", False, "AddStickyNote4a")},
            {"AddStickyNote5a", New ControlProperties("Add Sticky Note 5a", "Notes Group", False, "AddStickyNote5a")},
            {"AddStickyNote6a", New ControlProperties("Add Sticky Note 6a", "Notes Group", False, "AddStickyNote6a")},
            {"FindPreviousStickyNote", New ControlProperties("Previous Sticky Note", "Notes Group", False, "FindPreviousStickyNote")},
            {"FindNextStickyNote", New ControlProperties("Next Sticky Note", "Notes Group", False, "FindNextStickyNote")},
            {"DeleteStickyNote", New ControlProperties("Delete Sticky Note", "Notes Group", False, "DeleteStickyNote")},
            {"ConfigureStickyNotes", New ControlProperties("Configure Sticky Notes", "Notes Group", False, "ConfigureStickyNotes")},
            {"ConfigureNFZ", New ControlProperties("Configure No Fly Zone", "Slides Group", False, "ConfigureNFZ")},
            {"ConfigureAutoFooter", New ControlProperties("Configure Auto Footer", "Footer Group", False, "ConfigureAutoFooter")},
            {"ConfigureAutoFooterRibbonInsert", New ControlProperties("Configure Auto Footer Ribbon Insert", "Footer Group", False, "ConfigureAutoFooterRibbonInsert")},
            {"SetLanguageAll", New ControlProperties("Set Language (All Slides)", "Text Group", False, "SetLanguageAll")},
            {"SetLanguageSelected", New ControlProperties("Set Language (Selection)", "Text Group", False, "SetLanguageSelected")},
            {"SetLanguageSlide", New ControlProperties("Set Language (Slide)", "Text Group", False, "SetLanguageSlide")},
            {"SetLanguageSlide2", New ControlProperties("Set Language (Slide)", "Text Group", False, "SetLanguageSlide2")},
            {"SetFilename", New ControlProperties("Filename in Footer", "Footer Group", False, "SetFilename")},
            {"SelectFilenameTaggedSlides", New ControlProperties("Select Slides with Filename", "Footer Group", False, "SelectFilenameTaggedSlides")},
            {"SlideNumbering", New ControlProperties("Slide Numbering", "Footer Group", False, "SlideNumbering")},
            {"SlideNumberingRibbonInsert", New ControlProperties("Slide Numbering Ribbon Insert", "Footer Group", False, "SlideNumberingRibbonInsert")},
            {"SlideNumberingMenuThumbnail", New ControlProperties("Slide Numbering Menu Thumbnail", "Footer Group", False, "SlideNumberingMenuThumbnail")},
            {"SlideNumberingMenuSlideSorter", New ControlProperties("Slide Numbering Menu Slide Sorter", "Footer Group", False, "SlideNumberingMenuSlideSorter")},
            {"SlideNumberingMenuAgendaAddCover", New ControlProperties("Slide Numbering Menu Agenda Add Cover", "Footer Group", False, "SlideNumberingMenuAgendaAddCover")},
            {"SlideNumberingMenuAgendaAddDivider", New ControlProperties("Slide Numbering Menu Agenda Add Divider", "Footer Group", False, "SlideNumberingMenuAgendaAddDivider")},
            {"FooterUpdate", New ControlProperties("Update Footer", "Footer Group", False, "FooterUpdate")},
            {"FooterUpdateRibbonInsert", New ControlProperties("Update Footer", "Footer Group", False, "FooterUpdateRibbonInsert")},
            {"FormatTitle", New ControlProperties("Format Title", "Slides Group", False, "FormatTitle")},
            {"ReleaseNotes", New ControlProperties("What's New", "Help Group", False, "ReleaseNotes")},
            {"OpenOverview", New ControlProperties("Open Overview", "Help Group", False, "OpenOverview")},
            {"GetHelp", New ControlProperties("Get Help", "Help Group", False, "GetHelp")},
            {"GetStarted", New ControlProperties("Get Started", "Help Group", False, "GetStarted")},
            {"OpenDemo", New ControlProperties("Open Demo", "Help Group", False, "OpenDemo")},
            {"ReferFriend", New ControlProperties("Refer Friend", "Help Group", False, "ReferFriend")},
            {"WatchDemo", New ControlProperties("Watch Demo", "Help Group", False, "WatchDemo")},
            {"ClearLicense", New ControlProperties("Clear License", "Help Group", False, "ClearLicense")},
            {"SendFeedback", New ControlProperties("Send Feedback", "Help Group", False, "SendFeedback")},
            {"ShowConfigForm", New ControlProperties("Settings", "Help Group", False, "ShowConfigForm")},
            {"ShowConfigForm2", New ControlProperties("Settings", "Help Group", False, "ShowConfigForm2")},
            {"ShowLicenceWindow", New ControlProperties("Licence", "Help Group", False, "ShowLicenceWindow")},
            {"RelaunchRequired", New ControlProperties("Relaunch Required", "Help Group", False, "RelaunchRequired")},
            {"Purchase", New ControlProperties("Purchase", "Help Group", False, "Purchase")},
            {"PurchaseFull", New ControlProperties("Purchase", "Help Group", False, "PurchaseFull")},
            {"OpenAbout", New ControlProperties("About", "Help Group", False, "OpenAbout")},
            {"CheckVersion", New ControlProperties("Check for Updates", "Help Group", False, "CheckVersion")},
            {"CheckLicense", New ControlProperties("Check Licence", "Help Group", False, "CheckLicense")},
            {"CheckCorpGallery", New ControlProperties("Check Corporate Library for Updates", "Help Group", False, "CheckCorpGallery")},
            {"SwitchAddinVersion", New ControlProperties("Switch Version", "Help Group", False, "SwitchAddinVersion")},
            {"Upgrade", New ControlProperties("Upgrade", "Help Group", False, "Upgrade")},
            {"ColorFill", New ControlProperties("Fill Color", "Color Toolbar", False, "ColorFill")},
            {"ColorOutline", New ControlProperties("Outline Color", "Color Toolbar", False, "ColorOutline")},
            {"ColorFont", New ControlProperties("Font Color", "Color Toolbar", False, "ColorFont")},
            {"AssignColorPaletteAsPresentationTheme", New ControlProperties("Use Palette as Theme Colors", "Color Toolbar", False, "AssignColorPaletteAsPresentationTheme")},
            {"AddShapesWithAllColorTintsAndShades", New ControlProperties("Add All Tints and Shades", "Color Toolbar", False, "AddShapesWithAllColorTintsAndShades")},
            {"CycleAccentColor", New ControlProperties("Cycle Accent Color", "Color Toolbar", False, "CycleAccentColor")},
            {"SlideFlipShapeLocation", New ControlProperties("Flip Shape Locations", "Slides Group", False, "SlideFlipShapeLocation")},
            {"SlideFlipAll", New ControlProperties("Flip Slide", "Slides Group", False, "SlideFlipAll")},
            {"SlideFlipImageMirror", New ControlProperties("Mirror Images", "Slides Group", False, "SlideFlipImageMirror")},
            {"SlideFlipTextDirection", New ControlProperties("Flip Text Direction", "Slides Group", False, "SlideFlipTextDirection")},
            {"SelectShapeUpAbove", New ControlProperties("Select Shape Above", "Shapes Group", False, "SelectShapeUpAbove")},
            {"SelectShapeDownBelow", New ControlProperties("Select Shape Below", "Shapes Group", False, "SelectShapeDownBelow")},
            {"SelectShapeLeft", New ControlProperties("Select Shape Left", "Shapes Group", False, "SelectShapeLeft")},
            {"SelectShapeRight", New ControlProperties("Select Shape Right", "Shapes Group", False, "SelectShapeRight")},
            {"EditShortcuts", New ControlProperties("Manage Shortcuts", "Shortcuts Group", False, "EditShortcuts")},
            {"ShowShortcutConfig", New ControlProperties("Shortcut Settings", "Shortcuts Group", False, "ShowShortcutConfig")},
            {"ShowShortcutConfig2", New ControlProperties("Shortcut Settings", "Shortcuts Group", False, "ShowShortcutConfig2")},
            {"EnableMcKShortcuts", New ControlProperties("McKinsey shortcut keys", "Shortcuts Group", False, "EnableMcKShortcuts")},
            {"EnableBainShortcuts", New ControlProperties("Bain shortcut keys", "Shortcuts Group", False, "EnableBainShortcuts")},
            {"ShowShortcutOutput", New ControlProperties("Print Shortcuts", "Shortcuts Group", False, "ShowShortcutOutput")},
            {"ShortcutHelp", New ControlProperties("Shortcut Quick Start", "Shortcuts Group", False, "ShortcutHelp")},
            {"TabQuaveVan", New ControlProperties("QuaveVan Tab", GrpTab, False, "TabQuaveVan")},
            {"InsertShape", New ControlProperties("Insert Shape", "Shapes Group", False, "InsertShape")},
            {"InsertShape#Legend", New ControlProperties("Insert Legend", "Shapes Group", False, "InsertShape#Legend")},
            {"InsertShape#Footnote", New ControlProperties("Insert Footnote", "Shapes Group", False, "InsertShape#Footnote")},
            {"Bullets", New ControlProperties("Paragraph Styles", "Text Group", False, "Bullets")}
        }

End Class
