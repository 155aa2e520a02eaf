Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.InteropServices

''' <summary>
''' Holds the tag names and tag values the add-in writes on slides and shapes. Each Description
''' feeds a reverse lookup from tag text to a readable label. ComVisible(False) keeps the module out
''' of the assembly's COM type information.
''' </summary>
<ComVisible(False)>
Public Module TagConstants


    ''' <summary>
    ''' Guide Rows
    ''' </summary>
    <Description("Guide Rows")>
    Public Const GuideRows As String = "GuideRows"

    ''' <summary>
    ''' Guide Columns
    ''' </summary>
    <Description("Guide Columns")>
    Public Const GuideColumns As String = "GuideColumns"

    ''' <summary>
    ''' Guide Margins Top
    ''' </summary>
    <Description("Guide Margins Top")>
    Public Const GuideMarginsTop As String = "GuideMarginsTop"

    ''' <summary>
    ''' Guide Margins Left
    ''' </summary>
    <Description("Guide Margins Left")>
    Public Const GuideMarginsLeft As String = "GuideMarginsLeft"

    ''' <summary>
    ''' Guide Margins Bottom
    ''' </summary>
    <Description("Guide Margins Bottom")>
    Public Const GuideMarginsBottom As String = "GuideMarginsBottom"

    ''' <summary>
    ''' Guide Margins Right
    ''' </summary>
    <Description("Guide Margins Right")>
    Public Const GuideMarginsRight As String = "GuideMarginsRight"

    ''' <summary>
    ''' Guide Vertical Gutter
    ''' </summary>
    <Description("Guide Vertical Gutter")>
    Public Const GuideVerticalGutter As String = "GuideVerticalGutter"

    ''' <summary>
    ''' Guide Horizontal Gutter
    ''' </summary>
    <Description("Guide Horizontal Gutter")>
    Public Const GuideHorizontalGutter As String = "GuideHorizontalGutter"

    ''' <summary>
    ''' Guide Fixed Gutter
    ''' </summary>
    <Description("Guide Fixed Gutter")>
    Public Const GuideFixedGutter As String = "GuideFixedGutter"

    ''' <summary>
    ''' Guide Color
    ''' </summary>
    <Description("Guide Color")>
    Public Const GuideColor As String = "GuideColor"

    ''' <summary>
    ''' Guide Name
    ''' </summary>
    <Description("Guide Name")>
    Public Const GuideName As String = "GuideName"

    ''' <summary>
    ''' Guide Id
    ''' </summary>
    <Description("Guide Id")>
    Public Const GuideId As String = "GuideId"

    ''' <summary>
    ''' Guide Snap
    ''' </summary>
    <Description("Guide Snap")>
    Public Const GuideSnap As String = "GuideSnap"

    ''' <summary>
    ''' Guide Show
    ''' </summary>
    <Description("Guide Show")>
    Public Const GuideShow As String = "GuideShow"

    ''' <summary>
    ''' Rescale Height
    ''' </summary>
    <Description("Rescale Height")>
    Public Const Rescale_Height As String = "PP_HEIGHT"

    ''' <summary>
    ''' Rescale Width
    ''' </summary>
    <Description("Rescale Width")>
    Public Const Rescale_Width As String = "PP_WIDTH"

    ''' <summary>
    ''' Rescale Font
    ''' </summary>
    <Description("Rescale Font")>
    Public Const Rescale_FontSize As String = "PP_FONTSIZE"

    ''' <summary>
    ''' Harvey Ball
    ''' </summary>
    <Description("Harvey Ball")>
    Public Const HarveyBall_Shape As String = "PP_HARVEYBALL"

    ''' <summary>
    ''' Harvey Ball Mirror
    ''' </summary>
    <Description("Harvey Ball Mirror")>
    Public Const HarveyBall_Mirror As String = "PP_HARVEYBALLMIRROR"

    ''' <summary>
    ''' Guide Metadata (Deprecated)
    ''' </summary>
    <Description("Guide Metadata")>
    Public Const GuideMetadata_deprecated As String = "PP_GUIDE_METADATA"

    ''' <summary>
    ''' Guides Metadata
    ''' </summary>
    <Description("Guides Metadata")>
    Public Const GuidesMetadata As String = "PP_GUIDES_METADATA"

    ''' <summary>
    ''' Guides
    ''' </summary>
    <Description("Guides")>
    Public Const Guide As String = "PP_GUIDE"

    ''' <summary>
    ''' Guides
    ''' </summary>
    <Description("Guides")>
    Public Const GuideOld As String = "QuaveVan"

    ''' <summary>
    ''' Takeaway
    ''' </summary>
    <Description("Takeaway")>
    Public Const Takeaway_Shape As String = "{a9636614-4db6-4c02-93e6-215fc024dce3}"

    ''' <summary>
    ''' Section
    ''' </summary>
    <Description("Section")>
    Public Const Section_Shape As String = "{b0e64b3b-f642-4324-9059-3ab0fdc99ae5}"

    ''' <summary>
    ''' Sub Section
    ''' </summary>
    <Description("Sub Section")>
    Public Const SubSection_Shape As String = "{6d3671c0-4bb8-40a7-b1eb-7e053de6d6dc}"

    ''' <summary>
    ''' Insight
    ''' </summary>
    <Description("Insight")>
    Public Const Insight_Shape As String = "{7b0ae25a-31af-45ad-8cc6-5108dd5fd890}"

    ''' <summary>
    ''' Illustrative
    ''' </summary>
    <Description("Illustrative")>
    Public Const Illustrative_Shape As String = "{2f870dfd-c269-415c-ba35-f7d81bf62f40}"

    ''' <summary>
    ''' Row Header
    ''' </summary>
    <Description("Row Header")>
    Public Const RowHeader_Shape As String = "{da87f7da-c0be-4ff7-8444-7949457b32bc}"

    ''' <summary>
    ''' Heading 
    ''' </summary>
    <Description("Heading")>
    Public Const Heading_Shape As String = "{0c9d4da0-3fb4-4cef-b90c-a5edda932025}"

    ''' <summary>
    ''' Percent Circle
    ''' </summary>
    <Description("Percent Circle")>
    Public Const PercentCircle As String = "{74163654-2245-4f3e-983e-3d1943d19262}"


    ''' <summary>
    ''' Right Arrow
    ''' </summary>
    <Description("Right Arrow")>
    Public Const RightArrow_Shape As String = "{3dbc8ef0-eeab-4bdb-b23b-af8881c9883a}"


    ''' <summary>
    ''' Numbered Ball
    ''' </summary>
    <Description("Numbered Ball")>
    Public Const NumberedBall_Shape As String = "{afc1878e-8600-4cdd-9088-e4091d9a765e}"


    ''' <summary>
    ''' Value Chain
    ''' </summary>
    <Description("Value Chain")>
    Public Const ValueChain As String = "{7bcab04c-28cf-4fd3-b966-163bf9ae981c}"

    ''' <summary>
    ''' Align To NFZ
    ''' </summary>
    <Description("Align to NFZ")>
    Public Const AlignNFZ As String = "PP_ALIGN_NFZ"

    ''' <summary>
    ''' Align To Guides
    ''' </summary>
    <Description("Align to Guides")>
    Public Const AlignGuides As String = "PP_ALIGN_GUIDES"
    ''' <summary>
    ''' Align To Guides
    ''' </summary>
    <Description("Align to Guides")>
    Public Const AlignGuidesValueGutter As String = "G"

    ''' <summary>
    ''' Align To Guides
    ''' </summary>
    Public Const AlignGuidesValueTop As String = "T"

    ''' <summary>
    ''' Align To Guides
    ''' </summary>
    Public Const AlignGuidesValueLeft As String = "L"

    ''' <summary>
    ''' Align To Guides
    ''' </summary>
    Public Const AlignGuidesValueRight As String = "R"

    ''' <summary>
    ''' Align To Guides
    ''' </summary>
    Public Const AlignGuidesValueLeftRight As String = "LR"

    ''' <summary>
    ''' Align To Guides
    ''' </summary>
    Public Const AlignGuidesValueAboveTopLeft As String = "A"

    ''' <summary>
    ''' Align To Guides
    ''' </summary>
    Public Const AlignGuidesValueAboveTopRight As String = "B"

    ''' <summary>
    ''' Align To Guides
    ''' </summary>
    Public Const AlignGuidesValueBelowTitleTopLeft As String = "C"

    ''' <summary>
    ''' Align To Guides
    ''' </summary>
    Public Const AlignGuidesValueBelowTitleTopRight As String = "D"

    ''' <summary>
    ''' Align To Guides
    ''' </summary>
    Public Const AlignGuidesValueAboveNFZTopLeft As String = "E"

    ''' <summary>
    ''' Align To Guides
    ''' </summary>
    Public Const AlignGuidesValueAboveNFZTopRight As String = "F"


    ''' <summary>
    ''' Chevron Gap
    ''' </summary>
    <Description("Chevron Gap")>
    Public Const ChevronGap As String = "PP_CHEVRON_GAP"

    ''' <summary>
    ''' GUID
    ''' </summary>
    <Description("GUID")>
    Public Const GuidName As String = "PP_GUID"

    ''' <summary>
    ''' Constants without a Description attribute never enter the description lookup. That covers
    ''' these GUIDs, the single-letter alignment values after "G", EnlargedFootnote_BackColor and
    ''' BorderType. IsDefined finds one of them only when it is a leading part of a described key,
    ''' as "T" is of "TOP".
    ''' </summary>
    Public Const BulletsGuid = "{02519471-dbbd-4c92-9e55-781876fef94e}"

    Public Const StickyGuid = "{b58d073f-bd44-41b7-90fd-a005b73fc8e4}"

    Public Const FootnoteGuid = "{bbe8e30b-83bd-4eab-9567-c31d90844fec}"
    Public Const TableUnformattedGuid = "{8d387068-c730-49c1-9902-dd536dba3503}"

    Public Const LegendGuid = "{3af800e7-1f4b-4273-a4c6-6a1fb248106d}"

    ''' <summary>
    ''' Membership ignores case, so upper- or lower-case GUID text matches, but the braces and
    ''' hyphens must be present. The first entry has the same value as LegendGuid. Being ReadOnly
    ''' rather than Const, this set is not part of the description lookup.
    ''' </summary>
    Public ReadOnly LegendGuids As New HashSet(Of String)(
        {
        "{3af800e7-1f4b-4273-a4c6-6a1fb248106d}",
        "{70af1b5d-6da6-49a6-aed5-8b64694310b0}",
        "{c379c8a4-5220-4610-a019-d29c9c0413f8}",
        "{3503ad72-98e5-4875-9814-7e4bb2696253}",
        "{2aad4418-4cc6-48c9-a90b-5f536a2613c1}",
        "{4f5884a6-ed54-4a32-8799-4620ec8a4f11}"
        },
    StringComparer.OrdinalIgnoreCase
)

    ''' <summary>
    ''' Special Shape
    ''' </summary>
    <Description("Special Shape")>
    Public Const ShapeImageTag As String = "PP_SHAPEIMAGE"

    ''' <summary>
    ''' Special Shape Type
    ''' </summary>
    <Description("Type")>
    Public Const ShapeImageTypeTag As String = "PP_SHAPEIMAGETYPE"

    ''' <summary>
    ''' HandDrawnCircle value for special shape
    ''' </summary>
    <Description("Hand Drawn Circle")>
    Public Const HandDrawnCircle As String = "HanddrawnCircle"

    ''' <summary>
    ''' slide numbering Prefix
    ''' </summary>
    <Description("Slide Numbering")>
    Public Const SlideNumbering_TagPrefix As String = "QUAVEVAN_SLIDE_NUMBERS"

    ''' <summary>
    ''' slide numbering skip hidden slide
    ''' </summary>
    <Description("Slide Numbering Skip Hidden")>
    Public Const SlideNumbering_TagSkipHiddenSlide As String = "QUAVEVAN_SLIDE_NUMBERS_SKIP_HIDDEN"

    ''' <summary>
    ''' slide numbering auto update
    ''' </summary>
    <Description("Slide Numbering Auto Update")>
    Public Const SlideNumbering_TagSlideNumberOn As String = "QUAVEVAN_SLIDE_NUMBERS_AUTOUPDATE"

    ''' <summary>
    ''' slide numbering applied to all slides
    ''' </summary>
    <Description("Slide Numbering Apply All")>
    Public Const SlideNumbering_TagSlideNumberApplyAll As String = "QUAVEVAN_SLIDE_NUMBERS_AUTOUPDATE_APPLY_ALL"

    ''' <summary>
    ''' slide numbering show missing placeholders message
    ''' </summary>
    <Description("Slide Numbering Show Missing Placeholders Message")>
    Public Const SlideNumbering_TagSlideNumberShowMissingPlaceholdersMsg As String = "QUAVEVAN_SLIDE_NUMBERS_SHOW_MISSING_PLACEHOLDERS_MSG"

    ''' <summary>
    ''' slide numbering hide slide number
    ''' </summary>
    <Description("Slide Numbering Hidden")>
    Public Const SlideNumbering_TagSlideNumberHidden As String = "QUAVEVAN_SLIDE_NUMBERS_HIDDEN"

    ''' <summary>
    ''' slide numbering format 
    ''' </summary>
    <Description("Slide Numbering Format")>
    Public Const SlideNumbering_TagSlideNumberFormat As String = "QUAVEVAN_SLIDE_NUMBERS_FORMAT"

    ''' <summary>
    ''' Camouflage
    ''' </summary>
    <Description("Camouflage")>
    Public Const Camouflage_Shape As String = "CAMOUFLAGE"

    ''' <summary>
    ''' No Fly Zone
    ''' </summary>
    <Description("No Fly Zone")>
    Public Const NoFlyZone_Shape As String = "NOFLYZONE"

    ''' <summary>
    ''' Appendix
    ''' </summary>
    <Description("Appendix")>
    Public Const Appendix As String = "APPENDIX"

    ''' <summary>
    ''' Enlarged Footnote
    ''' </summary>
    <Description("Enlarged Footnote")>
    Public Const EnlargedFootnote As String = "ENLARGED_FOOTNOTE"

    ''' <summary>
    ''' Enlarged Footnote Top
    ''' </summary>
    <Description("Enlarged Footnote Top")>
    Public Const EnlargedFootnote_Top As String = "TOP"

    ''' <summary>
    ''' Enlarged Footnote Left
    ''' </summary>
    <Description("Enlarged Footnote Left")>
    Public Const EnlargedFootnote_Left As String = "LEFT"

    ''' <summary>
    ''' Enlarged Footnote Height
    ''' </summary>
    <Description("Enlarged Footnote Height")>
    Public Const EnlargedFootnote_Height As String = "HEIGHT"

    ''' <summary>
    ''' Enlarged Footnote Width
    ''' </summary>
    <Description("Enlarged Footnote Width")>
    Public Const EnlargedFootnote_Width As String = "WIDTH"

    ''' <summary>
    ''' Enlarged Footnote FontSize
    ''' </summary>
    <Description("Enlarged Footnote Font Size")>
    Public Const EnlargedFootnote_FontSize As String = "FONTSIZE"

    ''' <summary>
    ''' Enlarged Footnote BackColor
    ''' </summary>
    Public Const EnlargedFootnote_BackColor As String = "BACKCOLOR"

    ''' <summary>
    ''' Enlarged Footnote Enlarged
    ''' </summary>
    <Description("Enlarged Footnote Enlarged")>
    Public Const EnlargedFootnote_EnlargedFooter As String = "ENLARGEDFOOTER"

    ''' <summary>
    ''' Enlarged Footnote Visible
    ''' </summary>
    <Description("Enlarged Footnote Visible")>
    Public Const EnlargedFootnote_Visible As String = "VISIBLE"

    ''' <summary>
    ''' Table Format Header
    ''' </summary>
    <Description("Table Format Header")>
    Public Const TableFormat_Header As String = "HEADER"

    ''' <summary>
    ''' Table Format Header Color
    ''' </summary>
    <Description("Table Format Header Color")>
    Public Const TableFormat_HeaderColor As String = "HEADERCOLOR"

    ''' <summary>
    ''' Table Format Stripes
    ''' </summary>
    <Description("Table Format Stripes")>
    Public Const TableFormat_Stripes As String = "STRIPES"

    ''' <summary>
    ''' Table Format Col Gaps
    ''' </summary>
    <Description("Table Format Column Gaps")>
    Public Const TableFormat_ColGaps As String = "COLGAPS"

    ''' <summary>
    ''' Table Format Horizontal Boxes
    ''' </summary>
    <Description("Table Format Horizontal Boxes")>
    Public Const TableFormat_HoriBoxes As String = "HORIBOXES"

    ''' <summary>
    ''' Table Format Row Gaps
    ''' </summary>
    <Description("Table Format Row Gaps")>
    Public Const TableFormat_RowGaps As String = "ROWGAPS"

    ''' <summary>
    ''' Table Format Fill Color
    ''' </summary>
    <Description("Table Format Fill Color")>
    Public Const TableFormat_ColFillColor As String = "COLFILLCOLOR"

    ''' <summary>
    ''' Table Format Cell Border
    ''' </summary>
    <Description("Table Format Cell Border")>
    Public Const TableFormat_CellBorder As String = "CELLBORDER"

    ''' <summary>
    ''' Group
    ''' </summary>
    <Description("Group")>
    Public Const MyGroup As String = "MYGROUP"

    ''' <summary>
    ''' Chart
    ''' </summary>
    <Description("Chart")>
    Public Const ChartType As String = "CHARTTYPE"

    ''' <summary>
    ''' Stamp
    ''' </summary>
    <Description("Stamp")>
    Public Const Stamp_TagName As String = "PPT-Productivity-stamp"

    ''' <summary>
    ''' Stamp Id
    ''' </summary>
    <Description("Stamp Id")>
    Public Const Stamp_TagId As String = "PPT-Productivity-stamp-id"

    ''' <summary>
    ''' No Fly Zone Guide
    ''' </summary>
    <Description("No Fly Zone Guide")>
    Public Const GuidePrefix = "NOFLYZONE_Guide"

    ''' <summary>
    ''' Slide Library Icon
    ''' </summary>
    <Description("Slide Library Icon")>
    Public Const Icon As String = "ICON"

    ''' <summary>
    ''' Slide Library Type
    ''' </summary>
    <Description("Slide Library Type")>
    Public Const GalleryType As String = "QUAVEVAN_GALLERY_TYPE"

    ''' <summary>
    ''' Slide Library Name
    ''' </summary>
    <Description("Slide Library Name")>
    Public Const GalleryItemName As String = "QUAVEVAN_GALLERY_NAME"

    ''' <summary>
    ''' Slide Library Image
    ''' </summary>
    <Description("Slide Library Image")>
    Public Const GalleryImage As String = "QUAVEVAN_GALLERY_IMAGE"

    ''' <summary>
    ''' Slide Library Text
    ''' </summary>
    <Description("Slide Library Text")>
    Public Const SlideText As String = "QUAVEVAN_SLIDE_TEXT"

    ''' <summary>
    ''' BorderType has no Description, so an exact lookup of "PP_BorderType" finds nothing.
    ''' </summary>
    Public Const BorderType As String = "PP_BorderType"


    ''' <summary>
    ''' Constants and their Descriptions
    ''' </summary>
    Private _constantDescriptions As Dictionary(Of String, String) = InitializeConstantDescriptions()

    ''' <summary>
    ''' Constants and their Descriptions
    ''' </summary>
    Private Function InitializeConstantDescriptions() As Dictionary(Of String, String)
        ' This reflects over the module's own public shared fields; Const fields appear here as
        ' literal fields.
        Dim fields = GetType(TagConstants).GetFields(Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)

        ' The field is assigned here and the same instance is returned to its initializer, so both
        ' refer to one dictionary.
        _constantDescriptions = New Dictionary(Of String, String)

        For Each field In fields
            ' Only Const fields qualify. The ReadOnly LegendGuids set is init-only and stays out,
            ' as does any constant without a Description attribute.
            If field.IsLiteral AndAlso Not field.IsInitOnly Then
                ' The key is the tag text itself, not the constant's name, so lookups take the
                ' stored tag value.
                Dim constantValue = field.GetRawConstantValue().ToString()
                Dim description As DescriptionAttribute = CType(field.GetCustomAttribute(GetType(DescriptionAttribute)), DescriptionAttribute)

                If description IsNot Nothing Then
                    ' Add throws if two described constants share a value. Because this runs from
                    ' a field initializer, that exception appears when the module is first used.
                    ' Keys compare case-sensitively, so "TOP" and "Top" would count as different
                    ' tags.
                    _constantDescriptions.Add(constantValue, description.Description)
                End If
            End If
        Next

        Return _constantDescriptions
    End Function

    ''' <summary>
    ''' Get the description for the corresponding constant
    ''' </summary>
    ''' <param name="field">Constant type</param>
    ''' <returns>description</returns>
    Public Function GetDescription(ByVal field As System.Reflection.FieldInfo) As String
        Dim attributes As DescriptionAttribute = CType(field.GetCustomAttribute(GetType(DescriptionAttribute)), DescriptionAttribute)
        Return attributes.Description
    End Function

    ''' <summary>
    ''' Check if the tag name is defined in TagConstants class
    ''' </summary>
    Public Function IsDefined(ByVal inputString As String) As Boolean
        ' The exact lookup uses the dictionary's default comparer and so is case-sensitive, unlike
        ' the prefix scan below. "pp_guid" misses here but is still found by the scan. A Nothing
        ' input makes ContainsKey throw ArgumentNullException.
        If _constantDescriptions.ContainsKey(inputString) Then
            Return True
        End If

        ' The fallback matches when a known key begins with the input, ignoring case, so
        ' "PP_GUIDES" finds "PP_GUIDES_METADATA". A longer tag that merely begins with a known key
        ' does not match here. An empty input matches every key, so IsDefined("") is True whenever
        ' any key exists.
        For Each key In _constantDescriptions.Keys
            If key.StartsWith(inputString, StringComparison.OrdinalIgnoreCase) Then
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Get the description for the corresponding tag name
    ''' </summary>
    Public Function GetDescription(ByVal inputString As String) As String
        ' This follows the same two-stage rule as IsDefined: a case-sensitive exact match first,
        ' then a case-insensitive prefix scan. The two therefore agree on which inputs are known.
        If _constantDescriptions.ContainsKey(inputString) Then
            Return _constantDescriptions(inputString)
        End If

        ' When several keys start with the input, the first one the dictionary enumerates wins.
        ' Dictionary does not document its enumeration order. "PP_GUI", for example, is a leading
        ' part of "PP_GUID", "PP_GUIDE" and both metadata keys, so it can return any of their
        ' descriptions.
        For Each key In _constantDescriptions.Keys
            If key.StartsWith(inputString, StringComparison.OrdinalIgnoreCase) Then
                Return _constantDescriptions(key)
            End If
        Next

        ' An unknown tag yields an empty string, so for a non-null input the result is never
        ' Nothing.
        Return String.Empty
    End Function
End Module
