' Holds the shared settings for the CommonBL class: shapes pane sizes, colours, help and service
' addresses, file and folder names, and XML key names, plus small helpers for window styles and
' font lists. Most members are Shared fields that their initialisers set when the class is first
' used. Within this part they run in the order they appear, so a field built from another must
' stay below the one it reads, such as the temp paths, the corporate shape pattern and the
' rewritten service addresses. PointServiceAt runs during that start-up and rewrites the service
' address arrays in place from an environment variable. The font functions keep process-wide
' caches that later calls reuse, and FontListAll can rebuild its cache on request.
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums
Imports System.IO
Imports System.Reflection
Imports pbr = System.Web.HttpUtility
Imports System.Xml
Imports Newtonsoft.Json
Imports OfficeApi = NetOffice.OfficeApi
Imports System.Drawing
Imports System.Net.Http
Imports System.Threading
Imports PPTCore
Imports PPTNetwork
Imports NetOffice.OutlookApi.Enums
Imports System.Collections.Generic
Imports System.Text
Imports PPTBusinessLogic
Imports ConfigurationManager = System.Configuration.ConfigurationManager
Imports EC = System.Windows.Automation.ExpandCollapsePattern
Imports Reg = Microsoft.Win32.Registry
Imports Microsoft.Win32
Imports RegKey = Microsoft.Win32.RegistryKey
Imports System.Timers
Imports OpenXmlPowerTools
Imports System.Web
Imports System.Drawing.Text
Imports System.Security.Cryptography

Partial Public Class CommonBL
#Region "Starting Core"

    ''' <summary>
    ''' to determine if the startUpComplete function has ever run
    ''' to reduce the chance this routine is run more than once
    ''' </summary>
    ''' 
    Shared startUpComplete As Boolean = False

#End Region

#Region "UpgradePaleMoonToDoList"

#End Region

#Region "View Status Report"

#End Region

#Region "Shapes Pane Helper Functions"


#End Region

#Region "Upload Format Update"

#End Region

#Region "System Information Functions"

#End Region

#Region "Registration, Upgrade and Expiration"

#End Region

#Region "CommandBar Control Routines"

#End Region

#Region "Command Icon Loading"

    ''' <summary>
    ''' Widths for the shapes pane at each icon size. The Grouped set is wider at every size,
    ''' running from 204 to 382 against 72 to 133 for the single set, and it has a fifth Jumbo
    ''' width.
    ''' </summary>
    Shared ShapeSmallPaneWidth As Integer = 72
    Shared ShapeMediumPaneWidth As Integer = 84
    Shared ShapeLargePaneWidth As Integer = 110
    Shared ShapeExtraLargePaneWidth As Integer = 133
    Shared ShapeGroupedSmallPaneWidth As Integer = 204
    Shared ShapeGroupedMediumPaneWidth As Integer = 246
    Shared ShapeGroupedLargePaneWidth As Integer = 310
    Shared ShapeGroupedExtraLargePaneWidth As Integer = 342
    Shared ShapeGroupedJumboPaneWidth As Integer = 382

    ''' <summary>
    ''' Heights exist for four sizes only, so there is no height to pair with
    ''' ShapeGroupedJumboPaneWidth.
    ''' </summary>
    Shared ShapeSmallPaneHeight As Integer = 439
    Shared ShapeMediumPaneHeight As Integer = 528
    Shared ShapeLargePaneHeight As Integer = 687
    Shared ShapeExtraLargePaneHeight As Integer = 800

    Friend Shared ButtonGap As Integer = 6

    ''' <summary>
    ''' RGB packs red + green*256 + blue*65536, so this holds 0 + 70*256 + 255*65536 = 16729600.
    ''' </summary>
    Friend Shared PrimaryBlue As Integer = RGB(0, 70, 255)


#End Region

#Region "Controls"


#End Region

#Region "Logging"

    Shared logBuffer As String = String.Empty

    ''' <summary>
    ''' Get the Mac Address to use in loggin
    ''' </summary>
    Shared macAddress As String = String.Empty
    Shared cpu As String = String.Empty

    ''' <summary>
    ''' One lock instance for the whole class, so every thread that takes it waits on the same
    ''' object no matter which method it enters through.
    ''' </summary>
    Shared logLock As New ReaderWriterLockSlim
#End Region

#Region "Hyperlinks"

    Friend Shared XMLSpreadsheet As String = "XML Spreadsheet"

#End Region

#Region "Converters"
#End Region

#Region "Encoding Swapchar"

    Friend Shared ourEmailAddress As String = "hello@addin-vendor.example"

    ''' <summary>
    ''' to hold a copy of the cryptography used to validate keys for the registration process
    ''' </summary>
    Shared cc As CommsCrypto = New CommsCrypto


#End Region

#Region "Master Gallery"

#End Region

#Region "Special Versions"

    ''' <summary>
    ''' Ends at "utm_content=" with no value, so any text appended to it becomes that parameter's
    ''' value.
    ''' </summary>
    Friend Shared remoteUTM As String = "utm_source=browserlink&utm_medium=app&utm_campaign=remote&utm_term=&utm_content="

    ''' <summary>
    ''' Inserted between host and path in every service address below. Those strings are built once
    ''' while the initialisers run, so assigning env later does not rebuild them.
    ''' </summary>
    Shared env As String = ""

    ''' <summary>
    ''' Single-string forms of the service addresses. PointServiceAt rewrites these too, by
    ''' reassigning each field.
    ''' </summary>
    Shared remoteActivationURL As String = "https://addin-vendor.example" & env & "/v3/activate"
    Shared remoteRegisterURL As String = "https://addin-vendor.example" & env & "/v3/register"
    Shared remoteUpdateURL As String = "https://addin-vendor.example" & env & "/v3/update"
    Shared remoteValidationURL As String = "https://addin-vendor.example" & env & "/v3/validate"

    ''' <summary>
    ''' Each array holds two entries for one endpoint: index 0 is the direct address and index 1 is
    ''' the relay form, which carries the same direct address inside its q parameter.
    ''' </summary>
    Friend Shared activateURL As String() = {"https://lu.addin-vendor.example" & env & "/v3/activate", _
    "https://relay-host.example/p.php?hl=e0&q=https://lu.addin-vendor.example" & env & "/v3/activate"}
    Friend Shared registerURL As String() = {"https://lu.addin-vendor.example" & env & "/v3/register", _
    "https://relay-host.example/p.php?hl=e0&q=https://lu.addin-vendor.example" & env & "/v3/register"}
    Friend Shared updateURL As String() = {"https://lu.addin-vendor.example" & env & "/v3/update", _
    "https://relay-host.example/p.php?hl=e0&q=https://lu.addin-vendor.example" & env & "/v3/update"}
    Friend Shared validateURL As String() = {"https://lu.addin-vendor.example" & env & "/v3/validate", _
    "https://relay-host.example/p.php?hl=e0&q=https://lu.addin-vendor.example" & env & "/v3/validate"}
    Friend Shared listGalleryURL As String() = {"https://lu.addin-vendor.example" & env & "/v3/list-gallery", _
        "https://relay-host.example/p.php?hl=e0&q=https://lu.addin-vendor.example" & env & "/v3/list-gallery"}
    Friend Shared uploadURL As String() = {"https://lu.addin-vendor.example" & env & "/v3/verify", _
       "https://relay-host.example/p.php?hl=e0&q=https://lu.addin-vendor.example" & env & "/v3/verify"}

    ''' <summary>
    ''' The environment variable QUAVEVAN_SERVICE_URL (e.g. http://127.0.0.1:8085) puts its host in
    ''' place of the service and relay hosts in the addresses above; the paths stay. Unset, they
    ''' stay as written. Declared after them, so it runs once they are set.
    ''' </summary>
    Shared serviceURL As String = PointServiceAt(Environment.GetEnvironmentVariable("QUAVEVAN_SERVICE_URL"))

    ''' <summary>
    ''' Replaces the service, relay and bare site hosts in every listed address with baseURL and
    ''' keeps each path and query. For a value "X/", every array entry starts with "X" afterwards,
    ''' and the relay entry also has its embedded q address rewritten, so both entries point at X.
    ''' It returns the trimmed base, which is stored in serviceURL.
    ''' </summary>
    Private Shared Function PointServiceAt(baseURL As String) As String
        ' An unset or empty variable leaves every address as declared, and serviceURL stays
        ' Nothing.
        If String.IsNullOrEmpty(baseURL) Then Return Nothing
        ' TrimEnd strips every trailing slash, so "X//" becomes "X" and a rewritten address reads
        ' "X/v3/activate" rather than "X//v3/activate".
        baseURL = baseURL.TrimEnd("/"c)
        ' String.Replace changes every occurrence, which is why the address nested inside a relay
        ' entry's query is rewritten as well. The bare host with its scheme is not a substring of
        ' the service host form, so the order of the three replacements does not change the
        ' result.
        Dim local As Func(Of String, String) = Function(url) url.Replace("https://lu.addin-vendor.example", baseURL).Replace("https://relay-host.example", baseURL).Replace("https://addin-vendor.example", baseURL)
        ' Arrays are reference objects, so writing urls(i) changes the shared array that the
        ' Friend field points to, and no field reassignment is needed. getRedirectURL, discountURL
        ' and the download and help addresses are not in this list and keep their hosts.
        For Each urls In {activateURL, registerURL, updateURL, validateURL, listGalleryURL, uploadURL}
            For i As Integer = 0 To urls.Length - 1
                urls(i) = local(urls(i))
            Next
        Next
        ' Strings cannot be changed in place, so unlike the arrays these fields must be reassigned
        ' with the rewritten value.
        remoteActivationURL = local(remoteActivationURL)
        remoteRegisterURL = local(remoteRegisterURL)
        remoteUpdateURL = local(remoteUpdateURL)
        remoteValidationURL = local(remoteValidationURL)
        Return baseURL
    End Function

#End Region

#Region "Download locations"
    ''' <summary>
    ''' These three are instance fields, not Shared, so they exist only on a CommonBL instance.
    ''' downloadUTM starts with "?", so it must be appended to a path that has no query yet.
    ''' </summary>
    Friend downloadUTM As String = "?utm_source=download&utm_medium=app&utm_campaign=newversionprompt&utm_term=&utm_content=update"
    Friend downloadLocation As String() = {"https://addin-vendor.example/install32" & downloadUTM}
    Friend downloadLocation64 As String() = {"https://addin-vendor.example/install64" & downloadUTM}
#End Region

    ''' <summary>
    ''' Help page addresses carry fixed tracking queries that differ only in campaign and content
    ''' values. Callers use them as complete addresses.
    ''' </summary>
    Shared galleryUserGuideHelpURL As String = "https://addin-vendor.example/powerpoint-addin/create-faster/slide-shape-library?utm_source=help&utm_medium=app&utm_campaign=gallerytoolbar&utm_term=&utm_content=userguide"
    Friend Shared gallerySettingsGalleryPPPHelpURL As String = "https://addin-vendor.example/powerpoint-addin/create-faster/slide-shape-library?utm_source=help&utm_medium=app&utm_campaign=config&utm_term=&utm_content=help_galleryppp"
    Friend Shared gallerySettingsGalleryHelpURL As String = "https://addin-vendor.example/powerpoint-addin/teams/slide-shape-library-teams?utm_source=help&utm_medium=app&utm_campaign=config&utm_term=&utm_content=help_gallery"
    Friend Shared fullHelpURL As String = "https://addin-vendor.example/files/Help.pdf?utm_source=help&utm_medium=app&utm_campaign=help_menu&utm_term=&utm_content=help"
    Friend Shared overviewHelpURL As String = "https://addin-vendor.example/files/Overview.pdf?utm_source=help&utm_medium=app&utm_campaign=help_menu&utm_term=&utm_content=overview"


    Friend Shared shapeAlignmentHelpURL As String = "https://addin-vendor.example/powerpoint-addin/create-faster/arrange-align-shapes/align-by-first-selected?utm_source=help&utm_medium=app&utm_campaign=config&utm_term=&utm_content=shape_alignment"
    Friend Shared HarveyBallURL As String = "https://addin-vendor.example/powerpoint-addin/create-faster/insert-shapes/harvey-balls?utm_source=help&utm_medium=app&utm_campaign=config&utm_term=&utm_content=harvey_balls"
    Friend Shared bulletsHelpURL As String = "https://addin-vendor.example/powerpoint-addin/create-faster/manage-bullets-paragraph-styles?utm_source=help&utm_medium=app&utm_campaign=config&utm_term=&utm_content=help_bullets"

    Friend Shared feedbackURL As String = "https://addin-vendor.example/feedback?utm_source=help&utm_medium=app&utm_campaign=help_menu&utm_term=&utm_content=feedback"
    Friend Shared upgradeCMURL As String = "https://addin-vendor.example/upgrade?utm_source=help&utm_medium=app&utm_campaign=ribbon_button&utm_term=&utm_content=upgrade"
    Shared shareURL As String = "https://addin-vendor.example/?utm_source=help&utm_medium=app&utm_campaign=coolmacros&utm_term=&utm_content=share"
    Shared sendGalleryURL As String = "https://addin-vendor.example/try?utm_source=email&utm_medium=app&utm_campaign=sharegallery&utm_term=&utm_content=sendgallery"

    Friend Shared demoURL As String = "https://addin-vendor.example/demo?utm_source=help&utm_medium=app&utm_campaign=help_menu&utm_term=&utm_content=demo"

    Shared fixSlideNumberingURL As String = "https://addin-vendor.example/fix-slide-numbering?utm_source=help&utm_medium=app&utm_campaign=help_menu&utm_term=&utm_content=slide-numbering"
    Friend Shared slideNumberingOverviewURL As String = "https://addin-vendor.example/slide-numbering-overview?utm_source=help&utm_medium=app&utm_campaign=help_menu&utm_term=&utm_content=slide-numbering"

    Friend Shared proofingToolsURL As String = "https://addin-vendor.example/powerpoint-addin/refine-easier/powerpoint-proofing-tools-check-slides?utm_source=help&utm_medium=app&utm_campaign=proofing&utm_term=&utm_content=proofing"
    Friend Shared proofingToolsFeedbackURL As String = "https://addin-vendor.example/survey/proofing?utm_source=button&utm_medium=app&utm_campaign=proofing-feedback&utm_term=&utm_content=proofing"

    Friend Shared findAndReplaceFeedbackURL As String = "https://addin-vendor.example/survey/find-and-replace-font?utm_source=button&utm_medium=app&utm_campaign=replace-font-feedback&utm_term=&utm_content=find-and-replace-font"


    Shared insertShapeHelpURL As String = "https://addin-vendor.example/powerpoint-addin/create-faster/slide-layout-builder/slide-elements-toolbox?utm_source=button&utm_medium=app&utm_campaign=slide-elements&utm_term=&utm_content=insert-shape"
    Shared insertGuidesHelpURL As String = "https://addin-vendor.example/powerpoint-addin/create-faster/slide-layout-builder/smart-guides-powerpoint-slide-layout?utm_source=button&utm_medium=app&utm_campaign=guides&utm_term=&utm_content=insert-guides"

    Friend Shared colorPaletteURL As String = "https://addin-vendor.example/training/color-toolbar-for-powerpoint-overview?utm_source=help&utm_medium=app&utm_campaign=help_menu&utm_term=&utm_content=color-palette"
    Friend Shared replaceFontURL As String = "https://addin-vendor.example/powerpoint-addin/refine-easier/replace-fonts-powerpoint/replace-fonts-slides-simple?utm_source=help&utm_medium=app&utm_campaign=help_menu&utm_term=&utm_content=color-palette"
    Friend Shared replaceFontAdvancedURL As String = "https://addin-vendor.example/powerpoint-addin/refine-easier/replace-fonts-powerpoint/replace-fonts-slides-advanced?utm_source=help&utm_medium=app&utm_campaign=help_menu&utm_term=&utm_content=color-palette"
    Friend Shared settingsURL As String = "https://addin-vendor.example/powerpoint-addin/teams/share-powerpoint-settings-configure?utm_source=help&utm_medium=app&utm_campaign=help_menu&utm_term=&utm_content=settings-general"
    Friend Shared emailURL As String = "https://addin-vendor.example/powerpoint-addin/teams/share-slides-ppt-pdf-format?utm_source=help&utm_medium=app&utm_campaign=help_menu&utm_term=&utm_content=email-method"

    Friend Shared formatURL As String = "https://addin-vendor.example/powerpoint-addin/create-faster/format-shapes-toolbar-overview?utm_source=help&utm_medium=app&utm_campaign=help_menu&utm_term=&utm_content=format-toolbar"

    Friend Shared slideTitleURL As String = "https://addin-vendor.example/powerpoint-addin/refine-easier/refine-slides/format-slide-title?utm_source=help&utm_medium=app&utm_campaign=help_menu&utm_term=&utm_content=slide-title"
    Friend Shared shortcutsURL As String = "https://addin-vendor.example/powerpoint-addin/create-faster/customizable-shortcut-keys?utm_source=help&utm_medium=app&utm_campaign=help_menu&utm_term=&utm_content=shortcuts"
    Friend Shared autoFooterURL As String = "https://addin-vendor.example/powerpoint-addin/refine-easier/footers-update-automatically-magnify/update-footer-automatically-filename?utm_source=help&utm_medium=app&utm_campaign=help_menu&utm_term=&utm_content=slide-numbering"

    Friend Shared convertTextToTableURL As String = "https://addin-vendor.example/convert-text-to-table?utm_source=help&utm_medium=app&utm_campaign=help_menu&utm_term=&utm_content=convert-text-to-table"

    Shared shapeToolsUpgradeURL As String = "https://addin-vendor.example/shape-format-upgrade?utm_source=upgrade&utm_medium=app&utm_campaign=upgrade&utm_term=&utm_content=shape-format-toolbar"

    Friend Shared AgendaHelpURL As String = "https://addin-vendor.example/powerpoint-addin/create-faster/agenda-slide-table-of-contents?utm_source=upgrade&utm_medium=app&utm_campaign=upgrade&utm_term=&utm_content=shape-format-toolbar"

    Friend Shared TrainingPageURL As String = "https://addin-vendor.example/training?utm_source=install&utm_medium=app&utm_campaign=install&utm_term=&utm_content=training"

    Friend Shared GettingStartedURL As String = "https://addin-vendor.example/blog/getting-started-ppt-productivity-powerpoint-add-in?utm_source=install&utm_medium=app&utm_campaign=install&utm_term=&utm_content=gettingstarted"

    Friend Shared SlideLibraryAddHelpURL As String = "https://addin-vendor.example/powerpoint-addin/create-faster/slide-shape-library/save-slides-powerpoint-slide-library?utm_source=help&utm_medium=app&utm_campaign=add-shape&utm_term=&utm_content=add-shape-help"

    Friend Shared FormatPainterHelpURL As String = "https://addin-vendor.example/powerpoint-addin/create-faster/format-painter-ppt?utm_source=help&utm_medium=app&utm_campaign=format-painter&utm_term=&utm_content=format-painter-help"

    Friend Shared ShapeMarginsHelpURL As String = "https://addin-vendor.example/powerpoint-addin/create-faster/edit-shape-format/toggle-adjust-margins-padding?utm_source=help&utm_medium=app&utm_campaign=config&utm_term=&utm_content=help_shapemargins"
    Friend Shared ColorDefaultsHelpURL As String = "https://addin-vendor.example/powerpoint-addin/create-faster/insert-shapes/status-indicators-arrows?utm_source=help&utm_medium=app&utm_campaign=config&utm_term=&utm_content=help_colors"
    Friend Shared NFZHelpURL As String = "https://addin-vendor.example/powerpoint-addin/refine-easier/refine-slides/no-fly-zone-slide-layout?utm_source=help&utm_medium=app&utm_campaign=config&utm_term=&utm_content=help_nfz"
    Shared LibraryHelpURL As String = "https://addin-vendor.example/powerpoint-addin/teams/slide-shape-library-teams?utm_source=help&utm_medium=app&utm_campaign=config&utm_term=&utm_content=help_library"

    Friend Shared StickyNotesHelpURL As String = "https://addin-vendor.example/powerpoint-addin/teams/review-slides/add-sticky-notes?utm_source=help&utm_medium=app&utm_campaign=config&utm_term=&utm_content=help_nfz"

    Friend Shared StampsHelpURL As String = "https://addin-vendor.example/powerpoint-addin/teams/review-slides/add-status-stamp-draft-confidential-wip?utm_source=help&utm_medium=app&utm_campaign=config&utm_term=&utm_content=help_stamps"
    Friend Shared TickCrossHelpURL As String = "https://addin-vendor.example/powerpoint-addin/create-faster/format-text/tick-check-mark-cross-styles?utm_source=help&utm_medium=app&utm_campaign=config&utm_term=&utm_content=help_tickcross"

    Friend Shared TemplateLocationsHelpURL As String = "https://addin-vendor.example/powerpoint-addin/create-faster/manage-templates/set-default-custom-template?utm_source=help&utm_medium=app&utm_campaign=config&utm_term=&utm_content=help_templates"

    ''' <summary>
    ''' Points straight at a file and carries no tracking query.
    ''' </summary>
    Friend Shared urlShapeFormatToolbarReleaseNotes As String = "https://addin-vendor.example/help/release-notes/ppt-productivity-upgrade-shape-format-toolbar.pptx"

    Shared pptFeatureListURL As String = "https://addin-vendor.example/create-faster?utm_source=app&utm_medium=app&utm_campaign=shape-toolbar&utm_term=&utm_content=logo"


    ''' <summary>
    ''' Starts with "?", so it is appended to a bare path. It is the same query that
    ''' pptFeatureListURL already carries.
    ''' </summary>
    Friend Shared pptHelpListUTM As String = "?utm_source=app&utm_medium=app&utm_campaign=shape-toolbar&utm_term=&utm_content=logo"

    Friend Shared websitehttpsURL As String = "https://" & My.Settings.websiteURL & "/"

    ''' <summary>
    ''' Not in the PointServiceAt list and built without env, so the environment variable override
    ''' never reaches these entries.
    ''' </summary>
    Shared getRedirectURL = {"https://lu.addin-vendor.example/v3/getredirect", _
     "https://relay-host.example/p.php?hl=e0&q=https://lu.addin-vendor.example/v3/getredirect"}

    Shared discountURL As String = "https://lu.addin-vendor.example/v3/offer"

    Friend Shared AddinAPIKey As String = "YOUR_ADDIN_API_KEY"

    ''' <summary>
    ''' Base address and query for an IP location lookup. The fields parameter asks only for the
    ''' country name.
    ''' </summary>
    Shared IpGeoUrl As String = "https://api.ipregistry.co/"
    Shared IpGeoQueryString As String = "key=YOUR_IPREGISTRY_KEY&fields=location.country.name"


    Friend Shared EULAUrl As String = "https://addin-vendor.example/EULA"



#Region "Colour Definition"

    Public Shared ColorPPPBlueDarkMode As Color = Color.FromArgb(&H99, &HC5, &HFF)
    Public Shared ColorPPPBlueLightest As Color = Color.FromArgb(&HF9, &HFC, &HFF)
    Public Shared ColorPPPBlueLight As Color = Color.FromArgb(&HE5, &HF0, &HFF)
    Public Shared ColorPPPBlueMid As Color = Color.FromArgb(&H66, &HA9, &HFF)
    Public Shared ColorPPPBlue As Color = Color.FromArgb(0, &H70, &HFF)
    Public Shared ColorPPPWhite As Color = Color.White
    Public Shared ColorPPPBlack As Color = Color.FromArgb(0, 0, 0)
    Public Shared ColorPPPGreyText As Color = Color.FromArgb(&H3A, &H3A, &H3A)
    ''' <summary>
    ''' Kept as an Integer colour value derived from ColorPPPBlueMid. That field is declared above,
    ''' so it is already set when this initialiser runs.
    ''' </summary>
    Public Shared MidBlue As Integer = BGR(ColorPPPBlueMid.ToRGB)

    Public Shared ColorPPPGreenLight As Color = Color.FromArgb(&HF0, &HFF, &HE5)
    Public Shared ColorPPPRedLight As Color = Color.FromArgb(&HFF, &HE5, &HF0)


    Public Shared ColorPaletteGreen As Color = ColorTranslator.FromHtml("#6ab04c") '  RGB(106, 176, 76)
    Public Shared ColorPalettePurple As Color = ColorTranslator.FromHtml("#9c88ff") '  RGB(156, 136, 255)
    Public Shared ColorPaletteRed As Color = ColorTranslator.FromHtml("#ff6b81") '  RGB(255, 107, 129)
    Public Shared ColorPaletteOrange As Color = ColorTranslator.FromHtml("#f0932b") '  RGB(240, 147, 43)
    Public Shared ColorPaletteYellow As Color = ColorTranslator.FromHtml("#f9ca24") '  RGB(249, 202, 36)
    Public Shared ColorPaletteRedClay As Color = ColorTranslator.FromHtml("#b0604c") '  RGB(176, 96, 76)
    Public Shared ColorPaletteEmeraldWave As Color = ColorTranslator.FromHtml("#4cb0a6") '  RGB(76, 176, 166)
    Public Shared ColorPaletteSoaringEagle As Color = ColorTranslator.FromHtml("#95afc0") '  RGB(149, 175, 192)
    Public Shared ColorPaletteMidBlue As Color = ColorTranslator.FromHtml("#7ed6df") '  RGB(126, 214, 223)
    Public Shared ColorPaletteCarminePink As Color = ColorTranslator.FromHtml("#eb4d4b") '  RGB(235, 77, 75)
    Public Shared ColorPaletteSteelPink As Color = ColorTranslator.FromHtml("#be2edd") '  RGB(190, 46, 221)
    Public Shared ColorPalettePink As Color = ColorTranslator.FromHtml("#e056fd") '  RGB(224, 86, 253)
    Public Shared ColorPaletteMidPurple As Color = ColorTranslator.FromHtml("#30336b") '  RGB(48, 51, 107)
    Public Shared ColorPaletteAqua As Color = ColorTranslator.FromHtml("#22a6b3") '  RGB(34, 166, 179)
    Public Shared ColorPaletteBluePurple As Color = ColorTranslator.FromHtml("#4834d4") '  RGB(72, 52, 212)
    Public Shared ColorPaletteGrey As Color = ColorTranslator.FromHtml("#535c68") '  RGB(83, 92, 104)
    Public Shared ColorPaletteRose As Color = ColorTranslator.FromHtml("#ff96c2") ' RGB(255, 150, 194)
    Public Shared ColorPaletteLightGreen As Color = ColorTranslator.FromHtml("#badc58") ' RGB(186, 220, 88)
    Public Shared ColorPaletteLightBlue As Color = ColorTranslator.FromHtml("#686de0") ' RGB(104, 109, 224)


    ''' <summary>
    ''' Both greys are fully opaque because alpha is given explicitly as 255.
    ''' </summary>
    Public Shared ColorPalette2016Swap As Color = Color.FromArgb(255, 114, 114, 114)
    Public Shared ColorPalette365Swap As Color = Color.FromArgb(255, 58, 58, 56)

#End Region

#Region "Loading"

    Friend Shared MaxFailedWriteFolderRetries As Integer = 3
    Friend Shared MaxDaysBeforeAutoRetryFailed As Integer = 7

    Shared templateLocations = "templateLocations"

#End Region

#Region "Language"
    ''' <summary>
    ''' Suffixes FontListAll appends to the theme font names. A major font named X is listed as "X
    ''' (Heading)", and a minor font named Y as "Y (Body)".
    ''' </summary>
    Friend Shared bodyTextIdentifier As String = " (Body)"
    Friend Shared headingTextIdentifier As String = " (Heading)"
#End Region

#Region "Measuring Helpers"

    ''' <summary>
    ''' The metric suffix has a leading space and the imperial one is a single double-quote
    ''' character, so 2.5 reads "2.5 cm" or 2.5 followed by the inch mark.
    ''' </summary>
    Friend Shared MetricString As String = " cm"
    Friend Shared ImperialString As String = """"

    ''' <summary>
    ''' Word form of the imperial unit, with no leading space.
    ''' </summary>
    Friend Shared ImperialStringWord As String = "in"

#End Region

#Region "Print Numbers"

#End Region

#Region "Import of license key file"

#End Region

#Region "Load Proxy Configuration"
#End Region

#Region "Autocorrect Via Menu"

#End Region

#Region "AutoCorrect via Menu Properties"


#End Region

#Region "Data Validation"

#End Region

#Region "CheckAbove"

#End Region

#Region "Pivot Table Formats"


#End Region

#Region "Component Registration"

#End Region

#Region "Library Functions"

#End Region

#Region "Screenshot Functions"

#End Region

    Shared firstLog As Boolean = False
    Shared firstLogFinished As Boolean = False

    ''' <summary>
    ''' Bare file names with no folder; callers combine them with a location.
    ''' </summary>
    Shared commonlicenceFile As String = "license.xml"
    Shared configFile As String = "config.xml"

    Shared toolboxGalleryPPTFile As String = "toolboxgallery.pptx"


    Friend Shared shapesGalleryPPTFile As String = "shapesgallery.pptx"
    Friend Shared corporateGalleryPPTFile As String = "corporategallery.pptx"
    Shared agendaCoverPPTFile As String = "agendacover.pptx"
    Shared agendaDividerPPTFile As String = "agendadivider.pptx"
    Shared favoriteGalleryPPTFile As String = "favoritegallery.pptx"

    ''' <summary>
    ''' XML companions to the shapes and corporate gallery presentations named above.
    ''' </summary>
    Shared shapesGalleryXMLFile As String = "shapesgallery.xml"
    Shared corporateGalleryXMLFile As String = "corporategallery.xml"
    Shared templatesGalleryFolder As String = "Templates"

    ''' <summary>
    ''' Roaming application data folder plus "Microsoft\Templates\". The trailing backslash is part
    ''' of the value.
    ''' </summary>
    Friend Shared defaultOfficeTemplatesPath As String = My.Computer.FileSystem.CombinePath _
        (System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Microsoft\Templates\")

    ''' <summary>
    ''' Built from defaultOfficeTemplatesPath, so this line must stay below it.
    ''' </summary>
    Shared officeTemplatesDefaultPotxFilePath As String = My.Computer.FileSystem.CombinePath _
        (defaultOfficeTemplatesPath, "blank.potx")

    ''' <summary>
    ''' The prefix and extension are kept apart, so callers can put text between them to build
    ''' distinct temporary gallery names.
    ''' </summary>
    Friend Shared shapesGalleryTempFilePrefix As String = "shapesgallerytmpoutput"
    Friend Shared shapesGalleryTempFileExt As String = ".pptx"

    ''' <summary>
    ''' Path.GetTempPath returns the user's temp folder. The three paths below read this field, so
    ''' it must stay above them or they would be combined before it holds a value.
    ''' </summary>
    Shared tempFileFolder As String = System.IO.Path.GetTempPath
    Friend Shared shapesGalleryTempFilePathPrefix As String = My.Computer.FileSystem.CombinePath _
        (tempFileFolder, shapesGalleryTempFilePrefix)

    ''' <summary>
    ''' The temp copy keeps the same file name as the corporate gallery presentation.
    ''' </summary>
    Shared corporateGalleryTempPathPPTFile As String = My.Computer.FileSystem.CombinePath _
        (tempFileFolder, corporateGalleryPPTFile)

    Friend Shared jsonStampsFilename As String = "stamps.json"
    ''' <summary>
    ''' Fixed file name inside the temp folder, so every run uses the same stamps path.
    ''' </summary>
    Friend Shared jsonStampsTempFilePath As String = My.Computer.FileSystem.CombinePath(tempFileFolder, jsonStampsFilename)

    Shared galleryCacheFile As String = "gallery.cache"
    Shared additionalImageListLoaded As Boolean = False
    Shared additionalImageListLoading As Boolean = False
    Shared shapePrefix As String = ("shape")
    Shared fileSuffix As String = ".gif"
    ''' <summary>
    ''' Works out to 5 + 4 + 4 = 13, which is the length of a name like "shape1234.gif", with four
    ''' characters between prefix and suffix.
    ''' </summary>
    Shared corpShapeFilenameLength = shapePrefix.Length + 4 + fileSuffix.Length

    ''' <summary>
    ''' Wildcard patterns for the file types a gallery folder can hold.
    ''' </summary>
    Shared galleryPattern As String() = {"*.pptx", "*.xml", "*.ppt", "*.gif"}
    ''' <summary>
    ''' "?" matches exactly one character, so shape1???.gif matches only 13-character names from
    ''' shape1 plus three characters to .gif. That agrees with corpShapeFilenameLength.
    ''' </summary>
    Shared galleryCorporatePattern As String() = {corporateGalleryPPTFile, corporateGalleryXMLFile, shapePrefix & "1???.gif"}

#Region "Shapes Pane"

    Shared myComment As String = "_Comment"
    Shared myNewComment As String = "PPT-Productivity-Comment"

#End Region

    'The log times for the upgrade notification and other
    Shared logFileName As String = "PT.log"

    ''' <summary>
    ''' Parent folder of the running assembly's file, resolved once when the class initialises.
    ''' </summary>
    Friend Shared MasterDLLFolder As String = My.Computer.FileSystem.GetParentPath _
        (System.Reflection.Assembly.GetExecutingAssembly.Location)

    ''' <summary>
    ''' One list shared by all callers for the life of the process.
    ''' </summary>
    Shared ListViewItemsCache As New List(Of Windows.Forms.ListViewItem)
    Shared threadLoopSleepTime As Integer = 0
    Shared initialThreadSleepTime As Integer = 0

    ''' <summary>
    ''' By the RGB packing, orange is 255 + 204*256 = 52479 and yellow is 255 + 255*256 = 65535.
    ''' </summary>
    Shared orangeBG As Integer = RGB(255, 204, 0)
    Shared yellowBG As Integer = RGB(255, 255, 0)

#Region "write format change to registry"


#End Region
#Region "Check Version"


#End Region

    Shared _writeLogsCached As Boolean = False

    ''' <summary>
    ''' Frequency LogCheck proc to run in seconds
    ''' </summary>
    ''' 
    Shared LogCheckIntervalSeconds As Integer = posMinShapes

#Region "Get License Reference"

#End Region

    Shared msoString As String = ""
    Shared msoStringNew As String = ""


    ''' <summary>
    ''' AutoReset False makes Elapsed fire once, 800 ms after each Start, rather than repeating.
    ''' </summary>
    Friend Shared _saveTimer As New System.Timers.Timer() With {.Interval = 800, .AutoReset = False}
    ''' <summary>
    ''' A plain object that serves only as a lock target.
    ''' </summary>
    Shared _saveLock As New Object()


#Region "Checksum Verify"


#End Region

    Friend Shared LogMsgs As Boolean = False

    ''' <summary>
    ''' The DPI that Windows treats as 100% scaling. A 144 DPI screen is 144 / 96 = 1.5 times this
    ''' baseline.
    ''' </summary>
    Friend Shared HundredPercentPixelDPI As Integer = 96


#Region "Windows Helpers"


#End Region

#Region "Ribbon UI Image formats"
#End Region

#Region "Missing Commands"

#End Region

#Region "Migrate Regitry Key Values to Current User"

#End Region

#Region "Registry/XML Configuration Files"

    ''' <summary>
    ''' Name strings for the licence and configuration data. These are instance fields, so they are
    ''' read through a CommonBL object rather than the class.
    ''' </summary>
    Public xmltoplevel As String = "quavevan"
    Public xmlLicense As String = "license"
    Public xmlUsername As String = "username"
    Public xmlEnddate As String = "enddate"
    Public xmlKey As String = "key"
    Public xmlForce As String = "force"
    Public xmlChecksum As String = "activation_checksum"
    Public xmlProdCode As String = "prodcode"

    Public xmlupgradeNotes As String = "release"
    Public xmlupgradeFile As String = "file"


    Public xmlConfig As String = "config"
    Public xmlLogAll As String = "logAll"
    Public xmlLogAction As String = "logAction"
    Public xmlLogConfig As String = "logconfig"
    Public xmlLogConnect As String = "logConnect"
    Public xmlLogEvents As String = "logEvents"
    Public xmlLogLicense As String = "logLicense"
    Public xmlLogRibbon As String = "logRibbon"
    Public xmlLogSettings As String = "logSettings"
    Public xmlLogShapeGallery As String = "logShapeGallery"
    Public xmlLogTest As String = "logTest"
    Public xmLogUpgrade As String = "logUpgrade"

    Public xmlTitleFirstFontSize As String = "titleFirstFontSize"
    Public xmlTitleRemFontSize As String = "titleRemainingFontSize"
    Public xmlTitleFirstBold As String = "titleFirstBold"
    Public xmlTitleRemainingBold As String = "titleRemainingBold"

    Public xmlBulletFont As String = "bulletFont"
    Public xmlBulletRelSize As String = "bulletRelSize"
    Public xmlBulletColor As String = "bulletColor"
    Public xmlBulletChar As String = "bulletChar"

    Public xmlTickFont As String = "tickFont"
    Public xmlTickRelSize As String = "tickRelSize"
    Public xmlTickColor As String = "tickColor"
    Public xmlTickChar As String = "tickChar"

    Public xmlCrossFont As String = "crossFont"
    Public xmlCrossRelSize As String = "crossRelSize"
    Public xmlCrossColor As String = "crossColor"
    Public xmlCrossChar As String = "crossChar"

    Public xmlchangeFontWhenSettingBullets As String = "changeFontWhenSettingBullets"

    Public xmlFooterFont As String = "footerFont"
    Public xmlFooterFontSize As String = "footerFontSize"
    Public xmlFooterLeftOffset As String = "footerLeftOffset"
    Public xmlFooterBottomOffset As String = "footerBottomOffset"


    Public xmlcgEnabled As String = "galleryEnabled"
    Public xmlcgCentralLocation As String = "galleryCentralLocation"
    Public xmlcgCheckPeriod As String = "galleryCheckPeriod"
    Public xmlcgShowMsgs As String = "galleryShowMsgs"

    Public xmlNoFlyZoneTopOffset As String = "noFlyZoneTopOffset"
    Public xmlNoFlyZoneLeftOffset As String = "noFlyZoneLeftOffset"
    Public xmlNoFlyZoneBottomOffset As String = "noFlyZoneBottomOffset"
    Public xmlNoFlyZoneRightOffset As String = "noFlyZoneRightOffset"
    Public xmlNoFlyZoneColorR As String = "noFlyZoneColorR"
    Public xmlNoFlyZoneColorG As String = "noFlyZoneColorG"
    Public xmlNoFlyZoneColorB As String = "noFlyZoneColorB"

    Public xmlStickyNoteBAckColor As String = "stickyNoteBackColor"
    Public xmlStickyNoteFontColor As String = "stickyNoteFontColor"
    Public xmlStickyNoteInitial As String = "stickyNoteInitial"
    Public xmlStickyNoteDateFormat As String = "stickyNoteDateFormat"
    Public xmlStickyNoteBold As String = "stickyNoteBold"
    Public xmlStickyNoteShadow As String = "stickyNoteShadow"

    Public xmlCreateLogs As String = "createLogs"
    Public xmlCreateDetailedLogs As String = "createDetailedLogs"
    Public xmlSelectValviLorTabOnOpen As String = "selectValviLorTabOnOpen"
    Public xmlContextSensitiveButtons As String = "contextSensitiveButtons"
    Public xmlPromptForUpdates As String = "promptForUpdates"


    Public xmlMarginsNormalTop As String = "marginsNormalTop"
    Public xmlMarginsNormalLeft As String = "marginsNormalLeft"
    Public xmlMarginsNormalRight As String = "marginsNormalRight"
    Public xmlMarginsNormalBottom As String = "marginsNormalBottom"

    Public xmlMarginsNarrowTop As String = "marginsNarrowTop"
    Public xmlMarginsNarrowLeft As String = "marginsNarrowLeft"
    Public xmlMarginsNarrowRight As String = "marginsNarrowRight"
    Public xmlMarginsNarrowBottom As String = "marginsNarrowBottom"

    Public xmlMarginsWideTop As String = "marginsWideTop"
    Public xmlMarginsWideLeft As String = "marginsWideLeft"
    Public xmlMarginsWideRight As String = "marginsWideRight"
    Public xmlMarginsWideBottom As String = "marginsWideBottom"

    Public xmlColorPaneSetLineWithFill As String = "colorPaneSetLineWithFill"
    Public xmlColorPaneAutoSaveConfig As String = "colorPaneAutoSaveConfig"
    Public xmlColorPaneIconSize As String = "colorPaneIconSize"

    Public xmlShapePaneIconSize As String = "shapePaneIconSize"


    Public xmlGalleryAdministrator As String = "galleryAdministrator"

    ''' <summary>
    ''' Office major version numbers held as text, so comparisons against them are string
    ''' comparisons.
    ''' </summary>
    Public office2007ver As String = "12"
    Public office2013ver As String = "15"

    ''' <summary>
    ''' An instance field, unlike the Shared retry limits above.
    ''' </summary>
    Public maxAutoActivationFailureLimit As Integer = 3

    ''' <summary>
    ''' One writer shared by the whole class; it stays Nothing until something opens it.
    ''' </summary>
    Shared logFile As StreamWriter
#End Region


#Region "Save XML Registry Changes"

#End Region


#Region "New Convert Reg"
#End Region

#Region "Windows Functions"


    ''' <summary>
    ''' Win32 index of a window's extended style bits, passed to both calls below.
    ''' </summary>
    Private Const GwlExstyle As Integer = -20
    ''' <summary>
    ''' EntryPoint binds this method name to the Win32 GetWindowLong, which returns the style as a
    ''' 32-bit Integer.
    ''' </summary>
    <Runtime.InteropServices.DllImport("user32.dll", EntryPoint:="GetWindowLong")>
    Private Shared Function GetWindowLong32(hWnd As IntPtr, nIndex As Integer) As Integer
    End Function
    <Runtime.InteropServices.DllImport("user32.dll")>
    Private Shared Function SetWindowLong(hWnd As IntPtr, nIndex As Integer, dwNewLong As UInteger) As Integer
    End Function

    ''' <summary>
    ''' Reads the window's extended style, adds the tool-window bit and writes the result back.
    ''' Windows leaves tool windows out of the Alt+Tab list, and the other style bits are unchanged.
    ''' </summary>
    Friend Shared Sub RemoveFromAltTab(hwnd As IntPtr)
        Dim style = CType(GetWindowLong32(hwnd, GwlExstyle), UInteger)
        ' OR only sets the &H80 bit, so an existing style of &H100 becomes &H180, and calling this
        ' twice gives the same result.
        style = style Or &H80UL
        SetWindowLong(hwnd, GwlExstyle, style)
    End Sub


    ''' <summary>
    ''' WindowInteropHelper.Handle is IntPtr.Zero until the WPF window has a native handle. Call
    ''' this after the window has been created or shown, or the style change reaches no window.
    ''' </summary>
    Friend Shared Sub RemoveFromAltTab(w As Windows.Window)
        RemoveFromAltTab(New System.Windows.Interop.WindowInteropHelper(w).Handle)
    End Sub

#End Region

#Region "Theme Fonts"

    ''' <summary>
    ''' Process-wide caches. Nothing means the list has not been built yet, or that FontListAll
    ''' cleared it after a failure.
    ''' </summary>
    Private Shared systemFonts As List(Of String)
    Private Shared cloudFonts As List(Of String)
    Private Shared allFonts As List(Of String)

    ''' <summary>
    ''' Builds the installed font list on the first call and returns the same list instance
    ''' afterwards. Callers that want to change it should copy it first, as FontListUnused does.
    ''' </summary>
    Private Shared Function GetSystemFonts() As List(Of String)
        Try
            If systemFonts Is Nothing Then
                systemFonts = New List(Of String)
                ' Takes only family names, so each installed family adds one entry.
                systemFonts.AddRange((From f In Drawing.FontFamily.Families Select f.Name).ToList())
            End If
        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, $"GetSystemFonts {ex.ToString()}", False)
        End Try
        Return systemFonts
    End Function

    ''' <summary>
    ''' Caches the result of FontListCloud on the first call and returns that same instance later.
    ''' Any exception is logged and the current cache is returned.
    ''' </summary>
    Private Shared Function GetCloudFonts() As List(Of String)
        Try
            If cloudFonts Is Nothing Then
                cloudFonts = New List(Of String)
                cloudFonts = FontListCloud()
            End If
        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, $"GetCloudFonts {ex.ToString()}", False)
        End Try
        Return cloudFonts
    End Function

    ''' <summary>
    ''' Returns presentation, installed and cloud fonts as one sorted list with duplicates removed.
    ''' The active theme's heading and body fonts come first, carrying their suffixes. The result is
    ''' cached until refreshFonts is True or a failure clears it. On failure the caller gets a new
    ''' empty list, not the cache.
    ''' </summary>
    Friend Shared Function FontListAll(Optional refreshFonts As Boolean = False) As List(Of String)
        Try
            If allFonts Is Nothing OrElse refreshFonts Then
                ' allFonts is set to an empty list before it is filled. If anything below throws,
                ' for example when there is no active presentation, the cache is cleared so the
                ' next call builds the list again.
                allFonts = New List(Of String)
                Dim temp As New List(Of String)
                ' Theme Latin fonts used by the presentation are merged with the installed and
                ' cloud fonts. The same name may appear in more than one source at this point.
                temp.AddRange(FontListPresentation(MsoFontLanguageIndex.msoThemeLatin))
                temp.AddRange(GetSystemFonts())
                temp.AddRange(GetCloudFonts())
                ' Sorting happens before the theme entries are inserted, so those two stay at the
                ' top and out of alphabetical order.
                temp.Sort()
                ' Reads the theme through ActivePresentation. With no presentation open this
                ' throws, and the catch below handles it.
                Dim themeFont As OfficeApi.ThemeFontScheme = AddinCore.Appl.ActivePresentation.SlideMaster.Theme.ThemeFontScheme
                temp.Insert(0, themeFont.MajorFont(MsoFontLanguageIndex.msoThemeLatin).Name & headingTextIdentifier)
                temp.Insert(1, themeFont.MinorFont(MsoFontLanguageIndex.msoThemeLatin).Name & bodyTextIdentifier)
                ' Distinct keeps the first occurrence of each name, so a font in both the
                ' presentation and the system list appears once. The suffixed theme entries remain
                ' at positions 0 and 1 because no plain font name matches them.
                allFonts = temp.Distinct.ToList
            End If
        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, $"FontListAll {ex.ToString()}", False)
            ' Returning a fresh empty list keeps callers from holding the cleared cache.
            allFonts = Nothing
            Return New List(Of String)
        End Try
        Return allFonts
    End Function

    ''' <summary>
    ''' Installed fonts that the presentation's theme Latin fonts do not use. Cloud fonts are not
    ''' considered.
    ''' </summary>
    Friend Shared Function FontListUnused(Optional refreshPresentationFonts As Boolean = True) As List(Of String)
        Dim temp As New List(Of String)
        temp.AddRange(GetSystemFonts())
        ' Except uses set semantics, so it also drops repeated names from the installed list as it
        ' removes the ones the presentation uses.
        Return temp.Except(FontListPresentation(MsoFontLanguageIndex.msoThemeLatin)).ToList
    End Function

    ''' <summary>
    ''' Returns the font scheme of the first design's slide master. FontListAll reads the
    ''' presentation's SlideMaster theme instead.
    ''' </summary>
    Friend Shared Function FontListTheme() As OfficeApi.ThemeFontScheme
        Dim p As NetOffice.PowerPointApi.Presentation = AddinCore.Appl.ActivePresentation
        ' With no active presentation, "?." makes the result Nothing instead of throwing. Designs
        ' is indexed from 1.
        Return p?.Designs(1).SlideMaster.Theme.ThemeFontScheme
    End Function

#End Region


End Class
