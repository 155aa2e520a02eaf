Option Compare Text

Imports Newtonsoft.Json.Linq
Imports QuaveVan.Features.Colors.ColorExtensions

Namespace Features
Partial Public Class AgendaControl
    Inherits UserControl
    Implements IAgenda

    ''' <summary>
    ''' The wizard settings as one JSON object keyed by the AgendaTag codes. It is stored in the
    ''' presentation with the agenda, so the next run of the wizard starts from it.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property AgendaConfigJson As String Implements IAgenda.AgendaConfigJson
        Get
            ' Builds one JSON property per setting, keyed by its AgendaTag code. JObject.Add
            ' throws on a repeated property name, so the codes must all differ. Enum values go in
            ' as integers through CInt, which the setter reads back with CInt and CType. Colours
            ' go in as text through ColorText.
            Dim o As New JObject From {
                {AgendaTag.AgendaTitle, AgendaTitleText},
                {AgendaTag.AgendaShowTitle, ShowSlideTitle},
                {AgendaTag.AgendaTitleUseAgendaItems, AgendaTitleUseAgendaItems},
                {AgendaTag.AgendaCreateSummarySlide, CreateCoverSlide},
                {AgendaTag.AgendaCreateItemSlides, CreateDividerSlides},
                {AgendaTag.AgendaCreateSections, CInt(CreateSections)},
                {AgendaTag.AgendaCoverSameAsDivider, CoverSameAsDivider},
                {AgendaTag.AgendaShowIndex, ShowIndexNumbersField},
                {AgendaTag.AgendaLayout, AgendaMeetingLayout},
                {AgendaTag.AgendaShowTimeslot, TimeSlotsChecked},
                {AgendaTag.AgendaShowPresenter, PresentersChecked},
                {AgendaTag.AgendaShowSlideNumbers, SlideNumbersChecked},
                {AgendaTag.AgendaCollapseRows, CollapseRows},
                {AgendaTag.AgendaTimeFormat, TimeFormat},
                {AgendaTag.AgendaStartTime, StartTime},
                {AgendaTag.AgendaLevel1, CInt(Level1)},
                {AgendaTag.AgendaLevel2, CInt(Level2)},
                {AgendaTag.AgendaLevel3, CInt(Level3)},
                {AgendaTag.AgendaStartNumbering, StartNumbering},
                {AgendaTag.AgendaSeparator, Separator},
                {AgendaTag.AgendaLinkCover, LinkCover},
                {AgendaTag.AgendaCoverCustomLayout, CoverCustomLayoutName},
                {AgendaTag.AgendaCoverSlideMaster, CoverSlideMasterName},
                {AgendaTag.AgendaDividerCustomLayout, DividerCustomLayoutName},
                {AgendaTag.AgendaDividerSlideMaster, DividerSlideMasterName},
                {AgendaTag.AgendaCoverPrimaryFontColor, ColorText(PrimaryFontColorCover)},
                {AgendaTag.AgendaCoverPrimaryFillColor, ColorText(PrimaryFillColorCover)},
                {AgendaTag.AgendaCoverSecondaryFontColor, ColorText(SecondaryFontColorCover)},
                {AgendaTag.AgendaCoverSecondaryFillColor, ColorText(SecondaryFillColorCover)},
                {AgendaTag.AgendaDividerPrimaryFontColor, ColorText(PrimaryFontColorDivider)},
                {AgendaTag.AgendaDividerSecondaryFontColor, ColorText(SecondaryFontColorDivider)},
                {AgendaTag.AgendaDividerPrimaryFillColor, ColorText(PrimaryFillColorDivider)},
                {AgendaTag.AgendaDividerSecondaryFillColor, ColorText(SecondaryFillColorDivider)},
                {AgendaTag.AgendaFontSize, FontSize},
                {AgendaTag.AgendaFontSizeAutofit, FontSizeAutofit},
                {AgendaTag.AgendaCoverStyle, CoverStyleName},
                {AgendaTag.AgendaDividerStyle, DividerStyleName},
                {AgendaTag.AgendaDividerType, CInt(DividerSlideStyleType)}
            }
            ' Formatting.None gives compact single-line JSON, which fits in one presentation tag
            ' string.
            Return o.ToString(Newtonsoft.Json.Formatting.None)
        End Get
        Set(value As String)
            ' Parse throws on malformed text or on a root that is not an object, before any
            ' property is touched. A later conversion failure leaves the keys before it already
            ' applied and the keys after it unapplied. LoadAgendaConfigFromPresentation catches
            ' both cases.
            Dim o As JObject = JObject.Parse(value)
            ' An absent key and a JSON null are treated alike: the current value is kept. For
            ' example, {"x":null} or JSON from an older agenda that lacks a key changes nothing
            ' for that setting.
            Dim has = Function(key As String) o(key) IsNot Nothing AndAlso o(key).Type <> JTokenType.Null
            ' Keys are applied one at a time in this order, each only when has finds it. A key the
            ' getter writes but no line here reads leaves its property untouched.
            If has(AgendaTag.AgendaTitle) Then AgendaTitleText = CStr(o(AgendaTag.AgendaTitle))
            If has(AgendaTag.AgendaShowTitle) Then ShowSlideTitle = CBool(o(AgendaTag.AgendaShowTitle))
            If has(AgendaTag.AgendaCreateSummarySlide) Then CreateCoverSlide = CBool(o(AgendaTag.AgendaCreateSummarySlide))
            If has(AgendaTag.AgendaCreateItemSlides) Then CreateDividerSlides = CBool(o(AgendaTag.AgendaCreateItemSlides))
            ' The stored integer is cast back to Agenda.SectionAction without a range check, so
            ' any integer is accepted.
            If has(AgendaTag.AgendaCreateSections) Then
                Dim sections As Agenda.SectionAction = CType(CInt(o(AgendaTag.AgendaCreateSections)), Agenda.SectionAction)
                ' originalCreateSections is True only when the stored agenda used Add or Sync; any
                ' other SectionAction value makes it False. It is set before CreateSections is
                ' assigned.
                originalCreateSections = sections = Agenda.SectionAction.Add OrElse sections = Agenda.SectionAction.Sync
                CreateSections = sections
            End If
            If has(AgendaTag.AgendaLayout) Then AgendaMeetingLayout = CBool(o(AgendaTag.AgendaLayout))
            If has(AgendaTag.AgendaShowIndex) Then ShowIndexNumbersField = CBool(o(AgendaTag.AgendaShowIndex))
            If has(AgendaTag.AgendaShowTimeslot) Then TimeSlotsChecked = CBool(o(AgendaTag.AgendaShowTimeslot))
            If has(AgendaTag.AgendaShowPresenter) Then PresentersChecked = CBool(o(AgendaTag.AgendaShowPresenter))
            If has(AgendaTag.AgendaShowSlideNumbers) Then ShowSlideNumbersField = CBool(o(AgendaTag.AgendaShowSlideNumbers))
            If has(AgendaTag.AgendaCollapseRows) Then CollapseRows = CBool(o(AgendaTag.AgendaCollapseRows))
            If has(AgendaTag.AgendaTimeFormat) Then TimeFormat = CStr(o(AgendaTag.AgendaTimeFormat))
            If has(AgendaTag.AgendaStartTime) Then StartTime = CStr(o(AgendaTag.AgendaStartTime))
            ' Level integers are cast back to LevelFormat without validation, matching the CInt
            ' written by the getter.
            If has(AgendaTag.AgendaLevel1) Then Level1 = CType(CInt(o(AgendaTag.AgendaLevel1)), LevelFormat)
            If has(AgendaTag.AgendaLevel2) Then Level2 = CType(CInt(o(AgendaTag.AgendaLevel2)), LevelFormat)
            If has(AgendaTag.AgendaLevel3) Then Level3 = CType(CInt(o(AgendaTag.AgendaLevel3)), LevelFormat)
            If has(AgendaTag.AgendaStartNumbering) Then StartNumbering = CInt(o(AgendaTag.AgendaStartNumbering))
            If has(AgendaTag.AgendaSeparator) Then Separator = CStr(o(AgendaTag.AgendaSeparator))
            If has(AgendaTag.AgendaCoverSlideMaster) Then CoverSlideMasterName = CStr(o(AgendaTag.AgendaCoverSlideMaster))
            If has(AgendaTag.AgendaCoverCustomLayout) Then CoverCustomLayoutName = CStr(o(AgendaTag.AgendaCoverCustomLayout))
            If has(AgendaTag.AgendaDividerSlideMaster) Then DividerSlideMasterName = CStr(o(AgendaTag.AgendaDividerSlideMaster))
            If has(AgendaTag.AgendaDividerCustomLayout) Then DividerCustomLayoutName = CStr(o(AgendaTag.AgendaDividerCustomLayout))
            If has(AgendaTag.AgendaCoverStyle) Then CoverStyleName = CStr(o(AgendaTag.AgendaCoverStyle))
            If has(AgendaTag.AgendaDividerStyle) Then DividerStyleName = CStr(o(AgendaTag.AgendaDividerStyle))
            ' The divider type is restored from its integer. LoadDividerStyles may later overwrite
            ' it from the style's DividerStyle.
            If has(AgendaTag.AgendaDividerType) Then DividerSlideStyleType = CType(CInt(o(AgendaTag.AgendaDividerType)), AgendaStyleThumbnail.StyleType)
            ' Colour text written by ColorText is turned back into a ColorDef through its string
            ' constructor.
            If has(AgendaTag.AgendaCoverPrimaryFontColor) Then PrimaryFontColorCover = New ColorDef(CStr(o(AgendaTag.AgendaCoverPrimaryFontColor)))
            If has(AgendaTag.AgendaCoverPrimaryFillColor) Then PrimaryFillColorCover = New ColorDef(CStr(o(AgendaTag.AgendaCoverPrimaryFillColor)))
            If has(AgendaTag.AgendaCoverSecondaryFontColor) Then SecondaryFontColorCover = New ColorDef(CStr(o(AgendaTag.AgendaCoverSecondaryFontColor)))
            If has(AgendaTag.AgendaCoverSecondaryFillColor) Then SecondaryFillColorCover = New ColorDef(CStr(o(AgendaTag.AgendaCoverSecondaryFillColor)))
            If has(AgendaTag.AgendaDividerPrimaryFontColor) Then PrimaryFontColorDivider = New ColorDef(CStr(o(AgendaTag.AgendaDividerPrimaryFontColor)))
            If has(AgendaTag.AgendaDividerSecondaryFontColor) Then SecondaryFontColorDivider = New ColorDef(CStr(o(AgendaTag.AgendaDividerSecondaryFontColor)))
            If has(AgendaTag.AgendaDividerPrimaryFillColor) Then PrimaryFillColorDivider = New ColorDef(CStr(o(AgendaTag.AgendaDividerPrimaryFillColor)))
            If has(AgendaTag.AgendaDividerSecondaryFillColor) Then SecondaryFillColorDivider = New ColorDef(CStr(o(AgendaTag.AgendaDividerSecondaryFillColor)))
            ' CSng reads the number whether the JSON holds it as an integer or a decimal.
            If has(AgendaTag.AgendaFontSize) Then FontSize = CSng(o(AgendaTag.AgendaFontSize))
            If has(AgendaTag.AgendaCoverSameAsDivider) Then CoverSameAsDivider = CBool(o(AgendaTag.AgendaCoverSameAsDivider))
        End Set
    End Property

    ''' <summary>
    ''' A missing colour is written as an empty string rather than a JSON null, so every colour key
    ''' always holds a string.
    ''' </summary>
    Private Shared Function ColorText(cd As ColorDef) As String
        Return If(cd Is Nothing, "", cd.ToText())
    End Function

    ''' <summary>
    ''' Loads the settings stored with the presentation's agenda. Without one, the defaults saved
    ''' with SaveAgendaSettings are loaded and False is returned.
    ''' </summary>
    Private Function LoadAgendaConfigFromPresentation() As Boolean
        ' A presentation without this tag yields an empty string, which sends control straight to
        ' the defaults below.
        Dim json As String = AddinCore.Appl.ActivePresentation.Tags(AgendaTag.AgendaOptions)
        If json <> "" Then
            ' True is returned only after every key has been applied without an exception.
            Try
                AgendaConfigJson = json
                Return True
            Catch ex As Exception
                ' A failed read is logged and then falls through to the defaults. The defaults
                ' overwrite any keys the setter applied before it failed, but only the settings
                ' listed in the block below.
                CommonBL.SaveLog("Agenda", LogType.Agenda, "Stored agenda settings unreadable: " & ex.Message, False)
            End Try
        End If
        ' Without a stored agenda, sections are not treated as previously added or synced.
        originalCreateSections = False
        ' Colours and master and layout names are not part of these defaults, so they keep
        ' whatever values the control already holds.
        With My.Settings
            AgendaTitleText = .AgendaTitle
            ShowSlideTitle = .AgendaShowTitle
            CreateCoverSlide = .AgendaCreateSummarySlide
            CreateDividerSlides = .AgendaCreateItemSlides
            Dim meeting As Boolean
            ' The layout default is stored as text, so it is parsed. "True" gives True, while an
            ' empty or unparsable value gives False instead of throwing.
            AgendaMeetingLayout = Boolean.TryParse(.AgendaLayout, meeting) AndAlso meeting
            ShowIndexNumbersField = .AgendaShowIndexNumbers
            PresentersChecked = .AgendaShowPresenter
            TimeSlotsChecked = .AgendaShowTimeslot
            ShowSlideNumbersField = .AgendaShowSlideNumbers
            CollapseRows = .AgendaCollapseRows
            TimeFormat = .AgendaTimeFormat
            StartTime = .AgendaStartTime
            ' Saved integers are cast straight to LevelFormat, as in the JSON path.
            Level1 = CType(.AgendaLevel1, LevelFormat)
            Level2 = CType(.AgendaLevel2, LevelFormat)
            Level3 = CType(.AgendaLevel3, LevelFormat)
            StartNumbering = .AgendaStartNumbering
            Separator = .AgendaSeparator
            FontSize = .AgendaFontSize
            CoverStyleName = .AgendaStyleCover
            DividerStyleName = .AgendaStyleDivider
            DividerSlideStyleType = CType(.AgendaDividerStyleType, AgendaStyleThumbnail.StyleType)
            CoverSameAsDivider = .AgendaCoverSameAsDivider
        End With
        ' False tells the caller that the defaults were used rather than a stored agenda.
        Return False
    End Function

    ''' <summary>
    ''' Saves the current settings as the defaults of a new agenda.
    ''' </summary>
    Private Sub SaveAgendaSettings()
        ' Writes the same settings that LoadAgendaConfigFromPresentation reads in its defaults
        ' branch, so the next agenda without a stored tag starts from these values.
        With My.Settings
            .AgendaTitle = AgendaTitleText
            .AgendaShowTitle = ShowSlideTitle
            .AgendaCreateSummarySlide = CreateCoverSlide
            .AgendaCreateItemSlides = CreateDividerSlides
            ' Boolean.ToString writes "True" or "False", which the TryParse in
            ' LoadAgendaConfigFromPresentation reads back.
            .AgendaLayout = AgendaMeetingLayout.ToString
            .AgendaShowIndexNumbers = ShowIndexNumbersField
            .AgendaShowPresenter = PresentersChecked
            .AgendaShowTimeslot = TimeSlotsChecked
            ' The slide-number default is taken from SlideNumbersChecked, the same property the
            ' JSON getter uses.
            .AgendaShowSlideNumbers = SlideNumbersChecked
            .AgendaCollapseRows = CollapseRows
            .AgendaTimeFormat = TimeFormat
            .AgendaStartTime = StartTime
            .AgendaLevel1 = Level1
            .AgendaLevel2 = Level2
            .AgendaLevel3 = Level3
            .AgendaStartNumbering = StartNumbering
            .AgendaSeparator = Separator
            .AgendaFontSize = FontSize
            .AgendaStyleCover = CoverStyleName
            .AgendaStyleDivider = DividerStyleName
            .AgendaDividerStyleType = DividerSlideStyleType
            .AgendaCoverSameAsDivider = CoverSameAsDivider
            ' Save persists the user-scoped settings so they survive to later sessions.
            .Save()
        End With
    End Sub

    ''' <summary>
    ''' Applies the cover style's default colours; an unknown style name selects the first style.
    ''' refresh (a style picked) also applies its columns and redraws the style previews and layout:
    ''' a new agenda keeps the columns saved as defaults.
    ''' </summary>
    Private Sub LoadStyleDefaults(refresh As Boolean)
        ' An empty or unknown name is replaced by the first key the Styles dictionary enumerates.
        ' First throws InvalidOperationException if Styles is empty.
        If CoverStyleName = "" OrElse Not StyleDefinition.Styles.ContainsKey(CoverStyleName) Then CoverStyleName = StyleDefinition.Styles.Keys.First
        Dim st As Style = StyleDefinition.Styles(CoverStyleName)
        ' Only non-empty style colours overwrite. A style without a default for a slot keeps the
        ' colour already held, such as one restored from the stored JSON.
        If Not st.DefaultPrimaryFontColor.IsEmpty Then PrimaryFontColorCover = st.DefaultPrimaryFontColor
        If Not st.DefaultPrimaryFillColor.IsEmpty Then PrimaryFillColorCover = st.DefaultPrimaryFillColor
        If Not st.DefaultSecondaryFontColor.IsEmpty Then SecondaryFontColorCover = st.DefaultSecondaryFontColor
        If Not st.DefaultSecondaryFillColor.IsEmpty Then SecondaryFillColorCover = st.DefaultSecondaryFillColor
        ' The columns are set first, and then the preview and layout are redrawn. Without refresh,
        ' the column flags loaded from the JSON or the saved defaults stay as they are.
        If refresh Then
            ApplyStyleColumns(st)
            CoverStyleControl.UpdateThumbnail()
            SetLayout(True)
        End If
    End Sub

    ''' <summary>
    ''' Applies the divider style's default colours and divider type, and when refresh (a style
    ''' picked) its columns, as LoadStyleDefaults.
    ''' </summary>
    Private Sub LoadDividerStyles(refresh As Boolean)
        ' The same fallback as for the cover style: the first enumerated style replaces an empty
        ' or unknown name.
        If DividerStyleName = "" OrElse Not StyleDefinition.Styles.ContainsKey(DividerStyleName) Then DividerStyleName = StyleDefinition.Styles.Keys.First
        Dim st As Style = StyleDefinition.Styles(DividerStyleName)
        ' Divider colours follow the same rule as the cover colours: only non-empty defaults
        ' replace the current value.
        If Not st.DefaultPrimaryFontColor.IsEmpty Then PrimaryFontColorDivider = st.DefaultPrimaryFontColor
        If Not st.DefaultPrimaryFillColor.IsEmpty Then PrimaryFillColorDivider = st.DefaultPrimaryFillColor
        If Not st.DefaultSecondaryFontColor.IsEmpty Then SecondaryFontColorDivider = st.DefaultSecondaryFontColor
        If Not st.DefaultSecondaryFillColor.IsEmpty Then SecondaryFillColorDivider = st.DefaultSecondaryFillColor
        ' DividerSingle is chosen only for DividerType.SingleItem; any other divider type maps to
        ' DividerRepeat. Unlike the colours, this runs whether or not refresh is set, so it
        ' overrides the type restored from the JSON.
        DividerSlideStyleType = If(st.DividerStyle = DividerType.SingleItem, AgendaStyleThumbnail.StyleType.DividerSingle, AgendaStyleThumbnail.StyleType.DividerRepeat)
        ' A picked divider style also resets the shared column flags, the same ones the cover
        ' style sets.
        If refresh Then
            ApplyStyleColumns(st)
            DividerStyleControl.UpdateThumbnail()
            SetLayout(True)
        End If
    End Sub

    ''' <summary>
    ''' Each tri-state acts as an optional override. msoTriStateMixed leaves the column as it is,
    ''' msoTrue checks it, and any other value, such as msoFalse, unchecks it. For example, a style
    ''' with DefaultTimeslotChecked = msoFalse clears TimeSlotsChecked, while msoTriStateMixed keeps
    ''' the user's choice.
    ''' </summary>
    Private Sub ApplyStyleColumns(st As Style)
        If st.DefaultSlideIndexChecked <> NetOffice.OfficeApi.Enums.MsoTriState.msoTriStateMixed Then ShowIndexNumbersField = st.DefaultSlideIndexChecked = NetOffice.OfficeApi.Enums.MsoTriState.msoTrue
        If st.DefaultSlideNumbersChecked <> NetOffice.OfficeApi.Enums.MsoTriState.msoTriStateMixed Then ShowSlideNumbersField = st.DefaultSlideNumbersChecked = NetOffice.OfficeApi.Enums.MsoTriState.msoTrue
        If st.DefaultPresenterChecked <> NetOffice.OfficeApi.Enums.MsoTriState.msoTriStateMixed Then PresentersChecked = st.DefaultPresenterChecked = NetOffice.OfficeApi.Enums.MsoTriState.msoTrue
        If st.DefaultTimeslotChecked <> NetOffice.OfficeApi.Enums.MsoTriState.msoTriStateMixed Then TimeSlotsChecked = st.DefaultTimeslotChecked = NetOffice.OfficeApi.Enums.MsoTriState.msoTrue
    End Sub
End Class
End Namespace
