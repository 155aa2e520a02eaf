' Holds the ConfigReader sections that move add-in options between the live stores and
' XML-serializable properties. The live stores are the shape alignment modes in CoreShapeTools and
' the sticky-note, tick/cross and bullet options in My.Settings. Each section's Export copies the
' current live values into its attribute properties so the object can be written out, and its
' SaveSettings does the reverse after the object has been filled from XML. Colours travel as text
' in the XML and are turned back into colour values through ColorDef on save. Export has to run
' before serializing and SaveSettings after deserializing, and neither calls the other.
Option Compare Text

Imports System.Runtime.InteropServices
Imports System.Xml.Serialization
Imports NetOffice.OfficeApi.Enums
Imports Newtonsoft.Json
Imports QuaveVan.BulletsModel
Imports QuaveVan.Features.Colors.ColorExtensions
Imports QuaveVan.ShapeTaskpane.BL
Imports QuaveVan.Taskpane.BL
Imports Process = System.Diagnostics.Process

Partial Public Class ConfigReader
    Partial Public Class XmlConfigShapeAlignment
        Inherits XmlBase

        Public Sub Export()
            ' Each line assigns the result of comparing the current option with one enum value, so
            ' a flag is True only for the option now in force; with AlignToShape set to Slide,
            ' only AlignShapesOverrideToSlide is True and the other six are False.
            AlignShapesOverrideToSlide = CoreShapeTools.AlignToShape = CoreShapeTools.AlignToShapeOptions.Slide
            AlignShapesOverrideToNFZ = CoreShapeTools.AlignToShape = CoreShapeTools.AlignToShapeOptions.NoFlyZone
            AlignShapesOverrideToLastSelected = CoreShapeTools.AlignToShape = CoreShapeTools.AlignToShapeOptions.LastSelected
            AlignShapesOverrideToFirstSelected = CoreShapeTools.AlignToShape = CoreShapeTools.AlignToShapeOptions.FirstSelected
            AlignShapesToOutermostSelected = CoreShapeTools.AlignToShape = CoreShapeTools.AlignToShapeOptions.Outermost
            AlignShapesOverrideToTableCellBorder = CoreShapeTools.AlignToShape = CoreShapeTools.AlignToShapeOptions.OverTableCellBorders
            AlignShapesOverrideToTableCellMargin = CoreShapeTools.AlignToShape = CoreShapeTools.AlignToShapeOptions.OverTableCellMargins

            ' The two slide flags mirror AlignToSlide the same way, so at most one of them is True
            ' after Export.
            AlignShapeOverrideToNFZ = CoreShapeTools.AlignToSlide = CoreShapeTools.AlignToSlideOptions.NoFlyZone
            AlignShapeToSlide = CoreShapeTools.AlignToSlide = CoreShapeTools.AlignToSlideOptions.Slide
        End Sub

        ''' <summary>
        ''' Reverses Export by testing the flags in a fixed priority order and setting the matching
        ''' CoreShapeTools option.
        ''' </summary>
        Public Sub SaveSettings()
            ' Order matters when more than one flag is True, as in a hand-edited file: with both
            ' AlignShapesOverrideToNFZ and AlignShapesOverrideToSlide set, NoFlyZone wins because
            ' it is tested first.
            If AlignShapesToOutermostSelected Then
                CoreShapeTools.AlignToShape = CoreShapeTools.AlignToShapeOptions.Outermost
            ElseIf AlignShapesOverrideToFirstSelected Then
                CoreShapeTools.AlignToShape = CoreShapeTools.AlignToShapeOptions.FirstSelected
            ElseIf AlignShapesOverrideToNFZ Then
                CoreShapeTools.AlignToShape = CoreShapeTools.AlignToShapeOptions.NoFlyZone
            ElseIf AlignShapesOverrideToSlide Then
                CoreShapeTools.AlignToShape = CoreShapeTools.AlignToShapeOptions.Slide
            ElseIf AlignShapesOverrideToTableCellBorder Then
                CoreShapeTools.AlignToShape = CoreShapeTools.AlignToShapeOptions.OverTableCellBorders
            ElseIf AlignShapesOverrideToTableCellMargin Then
                CoreShapeTools.AlignToShape = CoreShapeTools.AlignToShapeOptions.OverTableCellMargins
            Else
                ' Reached when none of the six tested flags is True, so a file with every flag
                ' False, or with only AlignShapesOverrideToLastSelected True, yields LastSelected.
                CoreShapeTools.AlignToShape = CoreShapeTools.AlignToShapeOptions.LastSelected
            End If

            ' Only AlignShapeToSlide is consulted; when it is False the slide option becomes
            ' NoFlyZone whatever AlignShapeOverrideToNFZ holds.
            If AlignShapeToSlide Then
                CoreShapeTools.AlignToSlide = CoreShapeTools.AlignToSlideOptions.Slide
            Else
                CoreShapeTools.AlignToSlide = CoreShapeTools.AlignToSlideOptions.NoFlyZone
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Sticky-note appearance options, each stored as an XML attribute; ComVisible(False) keeps the
    ''' type out of COM interop.
    ''' </summary>
    <Serializable, ComVisible(False)>
    Public Class XmlConfigStickyNotes
        Inherits XmlBase

        ''' <summary>
        ''' This 216 survives deserialization when the stickyNoteWidth attribute is absent, and it
        ''' lies inside the 50 to 300 range that SaveSettings accepts.
        ''' </summary>
        Public Sub New()
            StickyNoteWidth = 216
        End Sub

        <XmlAttribute("dateFormat")>
        Public Property StickyNoteDateFormat As String

        <XmlAttribute("fontColor")>
        Public Property StickyNoteFontColor As String

        <XmlAttribute("fontSize")>
        Public Property StickyNoteFontSize As Single

        <XmlAttribute("lineWidth")>
        Public Property StickyNoteLineWidth As Single

        <XmlAttribute("lineColor")>
        Public Property StickyNoteLineColor As String

        <XmlAttribute("shapeType")>
        Public Property StickyNoteShapeType As String

        <XmlAttribute("scaleWidth")>
        Public Property StickyNoteScaleWidth As Boolean

        <XmlAttribute("bold")>
        Public Property StickyNoteBold As Boolean

        <XmlAttribute("shadow")>
        Public Property StickyNoteShadow As Boolean

        <XmlAttribute("backgroundColor1")>
        Public Property StickyNoteBackgroundColor1 As String

        <XmlAttribute("backgroundColor2")>
        Public Property StickyNoteBackgroundColor2 As String

        <XmlAttribute("backgroundColor3")>
        Public Property StickyNoteBackgroundColor3 As String

        <XmlAttribute("backgroundColor4")>
        Public Property StickyNoteBackgroundColor4 As String

        <XmlAttribute("backgroundColor5")>
        Public Property StickyNoteBackgroundColor5 As String

        <XmlAttribute("backgroundColor6")>
        Public Property StickyNoteBackgroundColor6 As String

        <XmlAttribute("positionLeft")>
        Public Property StickyNotePositionLeft As Boolean

        <XmlAttribute("stickyNoteWidth")>
        Public Property StickyNoteWidth As Integer

        ''' <summary>
        ''' Held as Integer rather than Boolean: Export writes CInt of the callout setting, so True
        ''' becomes -1, and SaveSettings treats any nonzero value as True.
        ''' </summary>
        <XmlAttribute("showCallout")>
        Public Property StickyNoteShowCallout As Integer

        ''' <summary>
        ''' Copies My.Settings into the attribute properties, converting colours to text and the
        ''' shape type enum to its number.
        ''' </summary>
        Public Sub Export()
            StickyNoteDateFormat = My.Settings.stickyNoteDateFormat
            ' Colours are written as text produced by ColorDef so the ColorDef string constructor
            ' in SaveSettings can read them back.
            StickyNoteFontColor = New ColorDef(My.Settings.stickyNoteFontColor).ToText(False, False, True)
            StickyNoteFontSize = My.Settings.stickyNoteFontSize
            StickyNoteLineWidth = My.Settings.stickyNoteLineWidth
            StickyNoteLineColor = New ColorDef(My.Settings.stickyNoteLineColor).ToText(False, False, True)
            ' The shape type enum is stored as its numeric value in text form, so SaveSettings can
            ' convert it straight back to MsoAutoShapeType; a non-numeric string would make that
            ' conversion throw.
            StickyNoteShapeType = CStr(CInt(My.Settings.stickyNoteShapeType))
            StickyNoteScaleWidth = My.Settings.StickyNoteScaleWidth
            StickyNoteBold = CInt(My.Settings.stickyNoteBold)
            StickyNoteShadow = CInt(My.Settings.stickyNoteShadow)
            StickyNoteBackgroundColor1 = New ColorDef(My.Settings.stickyNoteBackgroundColor1).ToText(False, False, True)
            StickyNoteBackgroundColor2 = New ColorDef(My.Settings.stickyNoteBackgroundColor2).ToText(False, False, True)
            StickyNoteBackgroundColor3 = New ColorDef(My.Settings.stickyNoteBackgroundColor3).ToText(False, False, True)
            StickyNoteBackgroundColor4 = New ColorDef(My.Settings.stickyNoteBackgroundColor4).ToText(False, False, True)
            StickyNoteBackgroundColor5 = New ColorDef(My.Settings.stickyNoteBackgroundColor5).ToText(False, False, True)
            StickyNoteBackgroundColor6 = New ColorDef(My.Settings.stickyNoteBackgroundColor6).ToText(False, False, True)
            StickyNotePositionLeft = My.Settings.StickyNotePositionLeft
            StickyNoteWidth = My.Settings.stickyNoteWidth
            StickyNoteShowCallout = CInt(My.Settings.stickyNoteAddCallout)
        End Sub

        ''' <summary>
        ''' Writes each property back into My.Settings, parsing colour text through ColorDef; apart
        ''' from background colours 5 and 6 and the width, every value is written unconditionally.
        ''' </summary>
        Public Sub SaveSettings()
            My.Settings.stickyNoteDateFormat = StickyNoteDateFormat
            My.Settings.stickyNoteFontColor = New ColorDef(StickyNoteFontColor).Colour
            My.Settings.stickyNoteFontSize = StickyNoteFontSize
            My.Settings.stickyNoteLineWidth = StickyNoteLineWidth
            My.Settings.stickyNoteLineColor = New ColorDef(StickyNoteLineColor).Colour
            My.Settings.stickyNoteShapeType = CType(StickyNoteShapeType, MsoAutoShapeType)
            My.Settings.StickyNoteScaleWidth = StickyNoteScaleWidth
            My.Settings.stickyNoteBold = StickyNoteBold
            My.Settings.stickyNoteShadow = StickyNoteShadow
            My.Settings.stickyNoteBackgroundColor1 = New ColorDef(StickyNoteBackgroundColor1).Colour
            My.Settings.stickyNoteBackgroundColor2 = New ColorDef(StickyNoteBackgroundColor2).Colour
            My.Settings.stickyNoteBackgroundColor3 = New ColorDef(StickyNoteBackgroundColor3).Colour
            My.Settings.stickyNoteBackgroundColor4 = New ColorDef(StickyNoteBackgroundColor4).Colour
            ' Background colours 5 and 6 are applied only when their attributes were present; a
            ' missing attribute leaves the property Nothing and the current setting unchanged.
            If Not StickyNoteBackgroundColor5 Is Nothing Then My.Settings.stickyNoteBackgroundColor5 = New ColorDef(StickyNoteBackgroundColor5).Colour
            If Not StickyNoteBackgroundColor6 Is Nothing Then My.Settings.stickyNoteBackgroundColor6 = New ColorDef(StickyNoteBackgroundColor6).Colour
            My.Settings.StickyNotePositionLeft = StickyNotePositionLeft
            ' Widths outside 50 to 300 are dropped and the existing setting kept: 40 or 350
            ' changes nothing, while 216 is stored.
            If StickyNoteWidth >= 50 AndAlso StickyNoteWidth <= 300 Then My.Settings.stickyNoteWidth = StickyNoteWidth
            My.Settings.stickyNoteAddCallout = CBool(StickyNoteShowCallout)
        End Sub

    End Class

    ''' <summary>
    ''' Tick and cross glyph options (font, size, colour, character) plus bullet-related switches;
    ''' sizes and colours are kept as strings in the XML.
    ''' </summary>
    <Serializable, ComVisible(False)>
    Public Class XmlTickCross
        Inherits XmlBase

        Public Sub New()

        End Sub

        <XmlAttribute("tickFont")>
        Public Property TickFont As String

        <XmlAttribute("tickSize")>
        Public Property TickSize As String

        <XmlAttribute("tickColor")>
        Public Property TickColor As String

        <XmlAttribute("tickCharacter")>
        Public Property TickCharacter As String

        <XmlAttribute("crossFont")>
        Public Property CrossFont As String

        <XmlAttribute("crossSize")>
        Public Property CrossSize As String

        <XmlAttribute("crossColor")>
        Public Property CrossColor As String

        <XmlAttribute("crossCharacter")>
        Public Property CrossCharacter As String

        <XmlAttribute("changeFontWhenSettingBullets")>
        Public Property ChangeFontWhenSettingBullets As Boolean

        <XmlAttribute("remindBulletShortcuts")>
        Public Property remindBulletShortcuts As Boolean

        <XmlAttribute("changeBulletLevelsWhenSettingIndents")>
        Public Property ChangeBulletLevelsWhenSettingIndents As Boolean

        Public Sub Export()
            TickFont = My.Settings.TickFont
            ' The size text goes through CommonBL.GetTextNumberAsSingle and back to a string, so
            ' the XML carries the number as CStr formats it for the current culture.
            TickSize = CStr(CommonBL.GetTextNumberAsSingle(My.Settings.TickSize))
            ' An empty TickColor setting falls back to a fixed colour number before conversion;
            ' with Option Compare Text in force the empty-string test is a text comparison. The
            ' number then goes through ColorDef with True and comes out as an ARGB string.
            TickColor = New ColorDef(If(My.Settings.TickColor = "", -12205562L, CLng(My.Settings.TickColor)), True).ARGBString
            TickCharacter = My.Settings.TickCharacter
            CrossFont = My.Settings.CrossFont
            CrossSize = CStr(CommonBL.GetTextNumberAsSingle(My.Settings.CrossSize))
            ' The cross colour has no empty-setting fallback like the tick colour, so CrossColor
            ' must hold a number for CLng to succeed.
            CrossColor = New ColorDef(CLng(My.Settings.CrossColor), True).ARGBString
            CrossCharacter = My.Settings.CrossCharacter


            ' The XML carries False here regardless of any setting.
            ChangeFontWhenSettingBullets = False
            ChangeBulletLevelsWhenSettingIndents = My.Settings.changeBulletLevelsWhenSettingIndents
            ' The reminder flag maps onto the msgBoxIndentInterceptShowAgain setting in both
            ' directions.
            remindBulletShortcuts = My.Settings.msgBoxIndentInterceptShowAgain
        End Sub

        Public Sub SaveSettings()
            My.Settings.TickFont = TickFont
            My.Settings.TickSize = CStr(CommonBL.GetTextNumberAsSingle(TickSize))
            ' The colour is saved as its ARGB integer in text form, the same numeric form that
            ' Export reads back with CLng.
            My.Settings.TickColor = CStr(New ColorDef(TickColor).Colour.ToArgb)
            My.Settings.TickCharacter = TickCharacter

            My.Settings.CrossFont = CrossFont
            My.Settings.CrossSize = CStr(CommonBL.GetTextNumberAsSingle(CrossSize))
            My.Settings.CrossColor = New ColorDef(CrossColor).Colour.ToArgb
            My.Settings.CrossCharacter = CrossCharacter

            ' When the flag is True the five per-attribute switches are turned on; when it is
            ' False they keep their previous values and are not cleared.
            If ChangeFontWhenSettingBullets Then
                My.Settings.changeFontNameWhenSettingBullets = True
                My.Settings.changeFontSizeWhenSettingBullets = True
                My.Settings.changeFontColorWhenSettingBullets = True
                My.Settings.changeFontBoldWhenSettingBullets = True
                My.Settings.changeFontItalicWhenSettingBullets = True
                My.Settings.changeFontWhenSettingBullets = True
            End If

            ' Runs after the If, so changeFontWhenSettingBullets ends False whatever
            ' ChangeFontWhenSettingBullets held.
            My.Settings.changeFontWhenSettingBullets = False
            My.Settings.changeBulletLevelsWhenSettingIndents = ChangeBulletLevelsWhenSettingIndents
            My.Settings.msgBoxIndentInterceptShowAgain = remindBulletShortcuts
        End Sub
    End Class

    <Serializable, ComVisible(False)>
    Partial Public Class XmlConfigBulletList
        Inherits XmlBase

        ''' <summary>
        ''' Starting with an empty list means Bullets is not Nothing on a fresh instance, so callers
        ''' can add items without a null check.
        ''' </summary>
        Public Sub New()
            Bullets = New List(Of BulletItem)
        End Sub

        ''' <summary>
        ''' XmlElement on a list writes each BulletItem as its own repeated bullet element, with no
        ''' wrapping element around them.
        ''' </summary>
        <XmlElement("bullet")>
        Public Property Bullets As List(Of BulletItem)

        <XmlAttribute("changeFontNameWhenSettingBullets")>
        Public Property ChangeFontNameWhenSettingBullets As Boolean

        <XmlAttribute("changeFontSizeWhenSettingBullets")>
        Public Property ChangeFontSizeWhenSettingBullets As Boolean
    End Class


End Class
