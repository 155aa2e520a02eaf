Imports QuaveVan.CustomControls
Imports QuaveVan.Common

Partial Friend Class Config
    Inherits DefaultDialog

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Config))
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkSetLineWithFill = New System.Windows.Forms.CheckBox()
        Me.tbLeftOffset = New QuaveVan.CustomControls.NumericUpDownLength()
        Me.tbBottomOffset = New QuaveVan.CustomControls.NumericUpDownLength()
        Me.tbRightOffset = New QuaveVan.CustomControls.NumericUpDownLength()
        Me.tbTopOffset = New QuaveVan.CustomControls.NumericUpDownLength()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.ColorFillNoFlyZone = New QuaveVan.ColorPickerButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.numTickSize = New System.Windows.Forms.NumericUpDown()
        Me.numCrossSize = New System.Windows.Forms.NumericUpDown()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.btnCrossColor = New System.Windows.Forms.Button()
        Me.btnTickColor = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnCrossSymbol = New System.Windows.Forms.Button()
        Me.btnTickSymbol = New System.Windows.Forms.Button()
        Me.txtCrossPreview = New System.Windows.Forms.Label()
        Me.txtTickPreview = New System.Windows.Forms.Label()
        Me.lbCross = New System.Windows.Forms.Label()
        Me.lbTick = New System.Windows.Forms.Label()
        Me.logLabel = New System.Windows.Forms.Label()
        Me.txtLogPath = New System.Windows.Forms.TextBox()
        Me.chkNewVersions = New System.Windows.Forms.CheckBox()
        Me.chkDebug = New System.Windows.Forms.CheckBox()
        Me.cbForgetProxyXXX = New System.Windows.Forms.CheckBox()
        Me.chkEnableSlideGallery = New System.Windows.Forms.CheckBox()
        Me.chkCreateLogs = New System.Windows.Forms.CheckBox()
        Me.chkPromptNewVersions = New System.Windows.Forms.CheckBox()
        Me.chkContextSensitiveButtons = New System.Windows.Forms.CheckBox()
        Me.chkMakeDefaultTab = New System.Windows.Forms.CheckBox()
        Me.txtFirstFontSize = New System.Windows.Forms.NumericUpDown()
        Me.txtRestFontSize = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblFirstSentence = New System.Windows.Forms.Label()
        Me.lblReminaingSentences = New System.Windows.Forms.Label()
        Me.lblFontSize = New System.Windows.Forms.Label()
        Me.lblBold = New System.Windows.Forms.Label()
        Me.chkRestBold = New System.Windows.Forms.CheckBox()
        Me.chkFirstBold = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnFooterColor = New System.Windows.Forms.Button()
        Me.txtFooterOffsetY = New System.Windows.Forms.TextBox()
        Me.txtFooterOffsetX = New System.Windows.Forms.TextBox()
        Me.txtFooterSize = New System.Windows.Forms.TextBox()
        Me.txtFooterFont = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.btnSyncNow = New System.Windows.Forms.Button()
        Me.tbCorpGalleryLocation = New System.Windows.Forms.TextBox()
        Me.btnChange = New System.Windows.Forms.Button()
        Me.lblLocation = New System.Windows.Forms.Label()
        Me.lblMinPeriod = New System.Windows.Forms.Label()
        Me.numCorpGalleryMinPeriod = New System.Windows.Forms.NumericUpDown()
        Me.cbCorpGalleryShowMsg = New System.Windows.Forms.CheckBox()
        Me.cbCheckCorpGalleryUpdates = New System.Windows.Forms.CheckBox()
        Me.btnReset = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.dlgColour = New System.Windows.Forms.ColorDialog()
        Me.ListOfSettings = New System.Windows.Forms.ListBox()
        Me.gbFormatTitle = New System.Windows.Forms.GroupBox()
        Me.TextBox17 = New System.Windows.Forms.TextBox()
        Me.LabelFormatTitle = New System.Windows.Forms.LinkLabel()
        Me.gbDisplay = New System.Windows.Forms.GroupBox()
        Me.txtBetaProgramEmail = New System.Windows.Forms.TextBox()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.btnRelocate = New System.Windows.Forms.Button()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtConfigFolder = New System.Windows.Forms.TextBox()
        Me.chkEnableContextMenus = New System.Windows.Forms.CheckBox()
        Me.chkRedoRepeatShortcut = New System.Windows.Forms.CheckBox()
        Me.chkBetaProgram = New System.Windows.Forms.CheckBox()
        Me.gbCorporateGallery = New System.Windows.Forms.GroupBox()
        Me.hyperGalleryCorp = New System.Windows.Forms.LinkLabel()
        Me.tbCorpGalleryDescription = New System.Windows.Forms.TextBox()
        Me.gbFormatToolbar = New System.Windows.Forms.GroupBox()
        Me.TextBox16 = New System.Windows.Forms.TextBox()
        Me.LabelFormat = New System.Windows.Forms.LinkLabel()
        Me.rbShapeIconJumbo = New System.Windows.Forms.RadioButton()
        Me.rbShapeIconExtraLarge = New System.Windows.Forms.RadioButton()
        Me.rbShapeIconLarge = New System.Windows.Forms.RadioButton()
        Me.rbShapeIconMedium = New System.Windows.Forms.RadioButton()
        Me.rbShapeIconAuto = New System.Windows.Forms.RadioButton()
        Me.rbShapeIconSmall = New System.Windows.Forms.RadioButton()
        Me.gbAutoFooter = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanelFooterPosition = New System.Windows.Forms.FlowLayoutPanel()
        Me.RbFooterPositionAuto = New System.Windows.Forms.RadioButton()
        Me.RbFooterPositionManual = New System.Windows.Forms.RadioButton()
        Me.RbFooterPositionPlaceholder = New System.Windows.Forms.RadioButton()
        Me.LinkAutoFooterFilename = New System.Windows.Forms.LinkLabel()
        Me.chkFilenameAutoUpdate = New System.Windows.Forms.CheckBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.linkLearnMore = New System.Windows.Forms.LinkLabel()
        Me.chkSlideNumbersAutoUpdate = New System.Windows.Forms.CheckBox()
        Me.gbColorToolbar = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.cbShowThemeColors = New System.Windows.Forms.CheckBox()
        Me.FlowLayoutPanel5 = New System.Windows.Forms.FlowLayoutPanel()
        Me.RbColorThemeVariantNone = New System.Windows.Forms.RadioButton()
        Me.RbColorThemeVariantDefault = New System.Windows.Forms.RadioButton()
        Me.RbColorThemeVariantsCustom = New System.Windows.Forms.RadioButton()
        Me.LivePreviewColorToolbar = New System.Windows.Forms.CheckBox()
        Me.cbShowStandardColors = New System.Windows.Forms.CheckBox()
        Me.rbColourIconLarge = New System.Windows.Forms.RadioButton()
        Me.rbColourIconMedium = New System.Windows.Forms.RadioButton()
        Me.rbColourIconAuto = New System.Windows.Forms.RadioButton()
        Me.IconFitPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.chkVariationSmall = New System.Windows.Forms.CheckBox()
        Me.chkVariationPadding = New System.Windows.Forms.CheckBox()
        Me.rbColourIconSmall = New System.Windows.Forms.RadioButton()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.RbPresColorTheme = New System.Windows.Forms.RadioButton()
        Me.RbSlideColorTheme = New System.Windows.Forms.RadioButton()
        Me.RbLockColorScheme = New System.Windows.Forms.RadioButton()
        Me.FlowLayoutAccent1to6 = New System.Windows.Forms.FlowLayoutPanel()
        Me.chkVariationAccent1to6 = New System.Windows.Forms.CheckBox()
        Me.FlowLayoutAccentVariations = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label50a = New System.Windows.Forms.Label()
        Me.chkVariationTintsAccent = New System.Windows.Forms.CheckBox()
        Me.chkVariationShadesAccent = New System.Windows.Forms.CheckBox()
        Me.chkVariationTextBackground = New System.Windows.Forms.CheckBox()
        Me.FlowLayouttextBackgroundVariations = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label49a = New System.Windows.Forms.Label()
        Me.chkVariationTintsTextBackround = New System.Windows.Forms.CheckBox()
        Me.chkVariationShadesTextBackround = New System.Windows.Forms.CheckBox()
        Me.ColorToolbarAllowRearrange = New System.Windows.Forms.CheckBox()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.gbNoFlyZone = New System.Windows.Forms.GroupBox()
        Me.LinkNFZ = New System.Windows.Forms.LinkLabel()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.RbGuidesHide = New System.Windows.Forms.RadioButton()
        Me.RbGuidesNFZOnly = New System.Windows.Forms.RadioButton()
        Me.RbGuidesShowAlways = New System.Windows.Forms.RadioButton()
        Me.ChkGuidesAdd = New System.Windows.Forms.CheckBox()
        Me.btnImportNFZ = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.RbNFZManual = New System.Windows.Forms.RadioButton()
        Me.RbNFZAuto = New System.Windows.Forms.RadioButton()
        Me.ChkPreview = New System.Windows.Forms.CheckBox()
        Me.gbTicks = New System.Windows.Forms.GroupBox()
        Me.LinkTickCross = New System.Windows.Forms.LinkLabel()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.LinkParagraphs = New System.Windows.Forms.LinkLabel()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.chkRemindBulletShortcuts = New System.Windows.Forms.CheckBox()
        Me.chkApplyBulletsToIndents = New System.Windows.Forms.CheckBox()
        Me.gbLogs = New System.Windows.Forms.GroupBox()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.btnUploadLog = New System.Windows.Forms.Button()
        Me.btnEmailLogs = New System.Windows.Forms.Button()
        Me.btnOpenLocation = New System.Windows.Forms.Button()
        Me.gbEmail = New System.Windows.Forms.GroupBox()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.LabelEmail = New System.Windows.Forms.LinkLabel()
        Me.rbMailtoBrowser = New System.Windows.Forms.RadioButton()
        Me.rbMAPI = New System.Windows.Forms.RadioButton()
        Me.rbOutlook = New System.Windows.Forms.RadioButton()
        Me.rbAutomatic = New System.Windows.Forms.RadioButton()
        Me.gbShortcuts = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel8 = New System.Windows.Forms.FlowLayoutPanel()
        Me.RbMckShortcuts = New System.Windows.Forms.RadioButton()
        Me.RbBainShortcuts = New System.Windows.Forms.RadioButton()
        Me.RbNoAdditionalShortcuts = New System.Windows.Forms.RadioButton()
        Me.TextBox18 = New System.Windows.Forms.TextBox()
        Me.LabelShortcuts = New System.Windows.Forms.LinkLabel()
        Me.chkRedoRepeatShortcut2 = New System.Windows.Forms.CheckBox()
        Me.cbShowHowToUseAtStartup = New System.Windows.Forms.CheckBox()
        Me.btnEditShortcuts = New System.Windows.Forms.Button()
        Me.cbShortcutEnabled = New System.Windows.Forms.CheckBox()
        Me.gbAdmin = New System.Windows.Forms.GroupBox()
        Me.tbNextUpgradeCheck = New System.Windows.Forms.TextBox()
        Me.BtnReleaseNotes = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel7 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.RbMeasurementWindows = New System.Windows.Forms.RadioButton()
        Me.RbMeasurementMetric = New System.Windows.Forms.RadioButton()
        Me.RbMeasurementUS = New System.Windows.Forms.RadioButton()
        Me.BtnOnboard = New System.Windows.Forms.Button()
        Me.BtnConvertOldPalette = New System.Windows.Forms.Button()
        Me.ShowGalleryBell = New System.Windows.Forms.CheckBox()
        Me.cbBlockInternet = New System.Windows.Forms.CheckBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.CheckBoxH = New System.Windows.Forms.CheckBox()
        Me.CheckBoxF = New System.Windows.Forms.CheckBox()
        Me.CheckBoxC = New System.Windows.Forms.CheckBox()
        Me.CheckBoxB = New System.Windows.Forms.CheckBox()
        Me.btnChangeVersion = New System.Windows.Forms.Button()
        Me.btnRemoveLicense = New System.Windows.Forms.Button()
        Me.btnResetSettings = New System.Windows.Forms.Button()
        Me.btnAdminResetShortcuts = New System.Windows.Forms.Button()
        Me.gbStickyNotes = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel6 = New System.Windows.Forms.FlowLayoutPanel()
        Me.RbStickyLeft = New System.Windows.Forms.RadioButton()
        Me.RbStickyRight = New System.Windows.Forms.RadioButton()
        Me.LinkStickyNotes = New System.Windows.Forms.LinkLabel()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.chkScaleStickyNotes = New System.Windows.Forms.CheckBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.NumStickyWidth = New System.Windows.Forms.NumericUpDown()
        Me.numFontSize = New System.Windows.Forms.NumericUpDown()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.lblFontSizeStickyNote = New System.Windows.Forms.Label()
        Me.cbStickyNoteShapeType = New System.Windows.Forms.ComboBox()
        Me.cbStickyNoteBorderWidth = New System.Windows.Forms.ComboBox()
        Me.lblBorderColor = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.lblBorderWidth = New System.Windows.Forms.Label()
        Me.tbStickyNotePreview = New System.Windows.Forms.TextBox()
        Me.tbStickyNoteShadow = New System.Windows.Forms.TextBox()
        Me.ChkStickyCallout = New System.Windows.Forms.CheckBox()
        Me.chkStickyNoteBold = New System.Windows.Forms.CheckBox()
        Me.chkStickyNoteShadow = New System.Windows.Forms.CheckBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.lblStickNoteBold = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.lblStickNoteShadow = New System.Windows.Forms.Label()
        Me.tbUserInitials = New System.Windows.Forms.TextBox()
        Me.cbDateFormat = New System.Windows.Forms.ComboBox()
        Me.lblStickyNoteDateFormat = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.btnStickyNoteBorderColor = New System.Windows.Forms.Button()
        Me.btnStickyNoteColor6 = New System.Windows.Forms.Button()
        Me.btnStickyNoteColor5 = New System.Windows.Forms.Button()
        Me.btnStickyNoteColor4 = New System.Windows.Forms.Button()
        Me.btnStickyNoteColor3 = New System.Windows.Forms.Button()
        Me.btnStickyNoteColor2 = New System.Windows.Forms.Button()
        Me.btnStickyNoteColor1 = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.rbAlignFirstSelectedOverride = New System.Windows.Forms.RadioButton()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.gbShapeAlignment = New System.Windows.Forms.GroupBox()
        Me.Label51a = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.cbAlignSlide = New System.Windows.Forms.RadioButton()
        Me.cbAlignNFZ = New System.Windows.Forms.RadioButton()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.rbAlignOutermostSelected = New System.Windows.Forms.RadioButton()
        Me.rbAlignLastSelectedOverride = New System.Windows.Forms.RadioButton()
        Me.rbAlignSlideSelectedOverride = New System.Windows.Forms.RadioButton()
        Me.rbAlignNFZSelectedOverride = New System.Windows.Forms.RadioButton()
        Me.rbAlignTableCellBorderSelectedOverride = New System.Windows.Forms.RadioButton()
        Me.rbAlignTableCellMarginSelectedOverride = New System.Windows.Forms.RadioButton()
        Me.hyperShapeAlignment = New System.Windows.Forms.LinkLabel()
        Me.gbGalleryPPP = New System.Windows.Forms.GroupBox()
        Me.hyperGalleryPPP = New System.Windows.Forms.LinkLabel()
        Me.btnPPPGalleryDownload = New System.Windows.Forms.Button()
        Me.numPPPGalleryMinCheckDays = New System.Windows.Forms.NumericUpDown()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cbPPPGalleryNotify = New System.Windows.Forms.CheckBox()
        Me.tbPPPGalleryDescription = New System.Windows.Forms.TextBox()
        Me.gbStamps = New System.Windows.Forms.GroupBox()
        Me.LinkStamps = New System.Windows.Forms.LinkLabel()
        Me.LblStampTextFormat = New System.Windows.Forms.Label()
        Me.BtnEditStamp8 = New System.Windows.Forms.Button()
        Me.BtnEditStamp7 = New System.Windows.Forms.Button()
        Me.BtnEditStamp6 = New System.Windows.Forms.Button()
        Me.BtnEditStamp5 = New System.Windows.Forms.Button()
        Me.BtnEditStamp4 = New System.Windows.Forms.Button()
        Me.BtnEditStamp3 = New System.Windows.Forms.Button()
        Me.BtnEditStamp2 = New System.Windows.Forms.Button()
        Me.BtnEditStamp1 = New System.Windows.Forms.Button()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.StampText8 = New System.Windows.Forms.TextBox()
        Me.StampText7 = New System.Windows.Forms.TextBox()
        Me.StampText6 = New System.Windows.Forms.TextBox()
        Me.StampText5 = New System.Windows.Forms.TextBox()
        Me.StampText4 = New System.Windows.Forms.TextBox()
        Me.StampText3 = New System.Windows.Forms.TextBox()
        Me.StampText2 = New System.Windows.Forms.TextBox()
        Me.StampText1 = New System.Windows.Forms.TextBox()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.gbNotifications = New System.Windows.Forms.GroupBox()
        Me.NudNotificationShortcutRepeat = New System.Windows.Forms.NumericUpDown()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.ChkNotificationShortcutKey = New System.Windows.Forms.CheckBox()
        Me.LblShowPopupNotifications = New System.Windows.Forms.Label()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.NudNotificationAutoCloseSecs = New System.Windows.Forms.NumericUpDown()
        Me.CbNotificationLanguage = New System.Windows.Forms.ComboBox()
        Me.NudNotificationStopShowingAfter = New System.Windows.Forms.NumericUpDown()
        Me.NudNotificationMaxPerDay = New System.Windows.Forms.NumericUpDown()
        Me.NudNotificationMinMinsBetweenTips = New System.Windows.Forms.NumericUpDown()
        Me.ButtonShortcutsReset = New System.Windows.Forms.Button()
        Me.ButtonNotificationResetHidden = New System.Windows.Forms.Button()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.NotificationsOverview = New System.Windows.Forms.TextBox()
        Me.ChkNotificationHintsTips = New System.Windows.Forms.CheckBox()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.gbMargins = New System.Windows.Forms.GroupBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.CustomRight = New QuaveVan.CustomControls.NumericUpDownLength()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.WideRight = New QuaveVan.CustomControls.NumericUpDownLength()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.CustomBottom = New QuaveVan.CustomControls.NumericUpDownLength()
        Me.NarrowRight = New QuaveVan.CustomControls.NumericUpDownLength()
        Me.WideBottom = New QuaveVan.CustomControls.NumericUpDownLength()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CustomLeft = New QuaveVan.CustomControls.NumericUpDownLength()
        Me.NarrowBottom = New QuaveVan.CustomControls.NumericUpDownLength()
        Me.WideLeft = New QuaveVan.CustomControls.NumericUpDownLength()
        Me.NormalRight = New QuaveVan.CustomControls.NumericUpDownLength()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.NarrowLeft = New QuaveVan.CustomControls.NumericUpDownLength()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.NormalBottom = New QuaveVan.CustomControls.NumericUpDownLength()
        Me.CustomTop = New QuaveVan.CustomControls.NumericUpDownLength()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.WideTop = New QuaveVan.CustomControls.NumericUpDownLength()
        Me.NormalLeft = New QuaveVan.CustomControls.NumericUpDownLength()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.NarrowTop = New QuaveVan.CustomControls.NumericUpDownLength()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.NormalTop = New QuaveVan.CustomControls.NumericUpDownLength()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.NarrowTopLabel = New System.Windows.Forms.Label()
        Me.LinkShapeMargins = New System.Windows.Forms.LinkLabel()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.gbColorDefaults = New System.Windows.Forms.GroupBox()
        Me.LinkColorDefaults = New System.Windows.Forms.LinkLabel()
        Me.lblColorThemeMessage = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.HandDrawnColorYellow = New QuaveVan.ColorPickerButton()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.HandDrawnColorRed = New QuaveVan.ColorPickerButton()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.HandDrawnColorAmber = New QuaveVan.ColorPickerButton()
        Me.ColorPickerRed = New QuaveVan.ColorPickerButton()
        Me.ColorBoldText = New QuaveVan.ColorPickerButton()
        Me.HandDrawnColorGreen = New QuaveVan.ColorPickerButton()
        Me.ColorPickerAmber = New QuaveVan.ColorPickerButton()
        Me.ColorPickerGreen = New QuaveVan.ColorPickerButton()
        Me.gbHarveyBalls = New System.Windows.Forms.GroupBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.HarveyBallColorPicker = New QuaveVan.ColorPickerButton()
        Me.LinkHarveyBall = New System.Windows.Forms.LinkLabel()
        Me.gbParagraphs = New System.Windows.Forms.GroupBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.ParagraphTextOptionsPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.ParagraphChangeFontName = New System.Windows.Forms.CheckBox()
        Me.ParagraphChangeFontSize = New System.Windows.Forms.CheckBox()
        Me.ParagraphChangeFontColor = New System.Windows.Forms.CheckBox()
        Me.ParagraphChangeFontBold = New System.Windows.Forms.CheckBox()
        Me.ParagraphChangeFontItalics = New System.Windows.Forms.CheckBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.BtnSaveParagraphStyles = New System.Windows.Forms.Button()
        Me.gbTemplateLocations = New System.Windows.Forms.GroupBox()
        Me.LinkTemplateLocations = New System.Windows.Forms.LinkLabel()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.BtnTemplateLocations = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.BtnExport = New System.Windows.Forms.Button()
        Me.BtnImport = New System.Windows.Forms.Button()
        Me.UpgradeToEnableLink = New System.Windows.Forms.Label()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        CType(Me.tbLeftOffset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbBottomOffset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbRightOffset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbTopOffset, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.numTickSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numCrossSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFirstFontSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRestFontSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numCorpGalleryMinPeriod, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbFormatTitle.SuspendLayout()
        Me.gbDisplay.SuspendLayout()
        Me.gbCorporateGallery.SuspendLayout()
        Me.gbFormatToolbar.SuspendLayout()
        Me.gbAutoFooter.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.FlowLayoutPanelFooterPosition.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.gbColorToolbar.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.FlowLayoutPanel5.SuspendLayout()
        Me.IconFitPanel.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.FlowLayoutAccent1to6.SuspendLayout()
        Me.FlowLayoutAccentVariations.SuspendLayout()
        Me.FlowLayouttextBackgroundVariations.SuspendLayout()
        Me.gbNoFlyZone.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.gbTicks.SuspendLayout()
        Me.gbLogs.SuspendLayout()
        Me.gbEmail.SuspendLayout()
        Me.gbShortcuts.SuspendLayout()
        Me.FlowLayoutPanel8.SuspendLayout()
        Me.gbAdmin.SuspendLayout()
        Me.FlowLayoutPanel7.SuspendLayout()
        Me.gbStickyNotes.SuspendLayout()
        Me.FlowLayoutPanel6.SuspendLayout()
        CType(Me.NumStickyWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numFontSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbShapeAlignment.SuspendLayout()
        Me.FlowLayoutPanel4.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.gbGalleryPPP.SuspendLayout()
        CType(Me.numPPPGalleryMinCheckDays, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbStamps.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.gbNotifications.SuspendLayout()
        CType(Me.NudNotificationShortcutRepeat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NudNotificationAutoCloseSecs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NudNotificationStopShowingAfter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NudNotificationMaxPerDay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NudNotificationMinMinsBetweenTips, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbMargins.SuspendLayout()
        CType(Me.CustomRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WideRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CustomBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NarrowRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WideBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CustomLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NarrowBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WideLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NormalRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NarrowLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NormalBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CustomTop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WideTop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NormalLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NarrowTop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NormalTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbColorDefaults.SuspendLayout()
        Me.gbHarveyBalls.SuspendLayout()
        Me.gbParagraphs.SuspendLayout()
        Me.ParagraphTextOptionsPanel.SuspendLayout()
        Me.gbTemplateLocations.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label16.Location = New System.Drawing.Point(cFooterOffsetY, 101)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(55, 15)
        Me.Label16.TabIndex = 5
        Me.Label16.Text = "Icon size:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label5.Location = New System.Drawing.Point(5, cNoFlyOffsetBottom)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(87, 15)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Palette tile size:"
        '
        'chkSetLineWithFill
        '
        Me.chkSetLineWithFill.AutoSize = True
        Me.chkSetLineWithFill.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.chkSetLineWithFill.Location = New System.Drawing.Point(14, 96)
        Me.chkSetLineWithFill.Name = "chkSetLineWithFill"
        Me.chkSetLineWithFill.Size = New System.Drawing.Size(317, 19)
        Me.chkSetLineWithFill.TabIndex = 0
        Me.chkSetLineWithFill.Text = "Set Outline color to match Fill color when filling shapes"
        Me.chkSetLineWithFill.UseVisualStyleBackColor = True
        '
        'tbLeftOffset
        '
        Me.tbLeftOffset.DecimalPlaces = 2
        Me.tbLeftOffset.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.tbLeftOffset.IncrementNonMetric = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.tbLeftOffset.Location = New System.Drawing.Point(7, 48)
        Me.tbLeftOffset.Maximum = New Decimal(New Integer() {5588, 0, 0, 131072})
        Me.tbLeftOffset.Name = "tbLeftOffset"
        Me.tbLeftOffset.ShowLength = True
        Me.tbLeftOffset.Size = New System.Drawing.Size(66, 23)
        Me.tbLeftOffset.TabIndex = 1
        Me.tbLeftOffset.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.tbLeftOffset.ValueInCm = 0!
        Me.tbLeftOffset.ValueInPts = 0!
        '
        'tbBottomOffset
        '
        Me.tbBottomOffset.DecimalPlaces = 2
        Me.tbBottomOffset.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.tbBottomOffset.IncrementNonMetric = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.tbBottomOffset.Location = New System.Drawing.Point(97, 92)
        Me.tbBottomOffset.Maximum = New Decimal(New Integer() {5588, 0, 0, 131072})
        Me.tbBottomOffset.Name = "tbBottomOffset"
        Me.tbBottomOffset.ShowLength = True
        Me.tbBottomOffset.Size = New System.Drawing.Size(66, 23)
        Me.tbBottomOffset.TabIndex = 1
        Me.tbBottomOffset.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.tbBottomOffset.ValueInCm = 0!
        Me.tbBottomOffset.ValueInPts = 0!
        '
        'tbRightOffset
        '
        Me.tbRightOffset.DecimalPlaces = 2
        Me.tbRightOffset.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.tbRightOffset.IncrementNonMetric = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.tbRightOffset.Location = New System.Drawing.Point(187, 48)
        Me.tbRightOffset.Maximum = New Decimal(New Integer() {5588, 0, 0, 131072})
        Me.tbRightOffset.Name = "tbRightOffset"
        Me.tbRightOffset.ShowLength = True
        Me.tbRightOffset.Size = New System.Drawing.Size(66, 23)
        Me.tbRightOffset.TabIndex = 1
        Me.tbRightOffset.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.tbRightOffset.ValueInCm = 0!
        Me.tbRightOffset.ValueInPts = 0!
        '
        'tbTopOffset
        '
        Me.tbTopOffset.DecimalPlaces = 2
        Me.tbTopOffset.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.tbTopOffset.IncrementNonMetric = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.tbTopOffset.Location = New System.Drawing.Point(97, 5)
        Me.tbTopOffset.Maximum = New Decimal(New Integer() {5588, 0, 0, 131072})
        Me.tbTopOffset.Name = "tbTopOffset"
        Me.tbTopOffset.ShowLength = True
        Me.tbTopOffset.Size = New System.Drawing.Size(66, 23)
        Me.tbTopOffset.TabIndex = 1
        Me.tbTopOffset.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.tbTopOffset.ValueInCm = 0!
        Me.tbTopOffset.ValueInPts = 0!
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.ForeColor = System.Drawing.Color.White
        Me.Panel2.Location = New System.Drawing.Point(80, 33)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(100, 54)
        Me.Panel2.TabIndex = 1
        '
        'ColorFillNoFlyZone
        '
        Me.ColorFillNoFlyZone.AutoSize = True
        Me.ColorFillNoFlyZone.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ColorFillNoFlyZone.Image = CType(resources.GetObject("ColorFillNoFlyZone.Image"), System.Drawing.Image)
        Me.ColorFillNoFlyZone.Location = New System.Drawing.Point(33, 217)
        Me.ColorFillNoFlyZone.Name = "ColorFillNoFlyZone"
        Me.ColorFillNoFlyZone.Padding = New System.Windows.Forms.Padding(8, 3, 3, 3)
        Me.ColorFillNoFlyZone.ShowText = False
        Me.ColorFillNoFlyZone.Size = New System.Drawing.Size(61, 52)
        Me.ColorFillNoFlyZone.TabIndex = 19
        Me.ColorFillNoFlyZone.Text = "Fill"
        Me.ColorFillNoFlyZone.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ColorFillNoFlyZone.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Panel1
        '
        Me.Panel1.AccessibleName = "IGNORE-UI-COLOR-THEME-CHANGE"
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(cNoFlyColorRed, Byte), Integer), CType(CType(cNoFlyColorGreen, Byte), Integer), CType(CType(cNoFlyColorBlue, Byte), Integer))
        Me.Panel1.Controls.Add(Me.tbLeftOffset)
        Me.Panel1.Controls.Add(Me.tbTopOffset)
        Me.Panel1.Controls.Add(Me.tbRightOffset)
        Me.Panel1.Controls.Add(Me.tbBottomOffset)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Location = New System.Drawing.Point(cStickyNoteWidth, 115)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(260, 122)
        Me.Panel1.TabIndex = 1
        '
        'numTickSize
        '
        Me.numTickSize.DecimalPlaces = 1
        Me.numTickSize.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.numTickSize.Location = New System.Drawing.Point(246, 130)
        Me.numTickSize.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.numTickSize.Minimum = New Decimal(New Integer() {25, 0, 0, 131072})
        Me.numTickSize.Name = "numTickSize"
        Me.numTickSize.Size = New System.Drawing.Size(69, 23)
        Me.numTickSize.TabIndex = 9
        Me.numTickSize.Value = New Decimal(New Integer() {10, 0, 0, 65536})
        '
        'numCrossSize
        '
        Me.numCrossSize.DecimalPlaces = 1
        Me.numCrossSize.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.numCrossSize.Location = New System.Drawing.Point(246, 169)
        Me.numCrossSize.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.numCrossSize.Minimum = New Decimal(New Integer() {25, 0, 0, 131072})
        Me.numCrossSize.Name = "numCrossSize"
        Me.numCrossSize.Size = New System.Drawing.Size(69, 23)
        Me.numCrossSize.TabIndex = 9
        Me.numCrossSize.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(191, 105)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(cFooterOffsetX, 15)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "Color"
        '
        'btnCrossColor
        '
        Me.btnCrossColor.AccessibleName = "IGNORE-UI-COLOR-THEME-CHANGE"
        Me.btnCrossColor.BackColor = System.Drawing.Color.Transparent
        Me.btnCrossColor.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnCrossColor.Location = New System.Drawing.Point(197, 165)
        Me.btnCrossColor.Name = "btnCrossColor"
        Me.btnCrossColor.Size = New System.Drawing.Size(cFirstFontSize, 27)
        Me.btnCrossColor.TabIndex = 4
        Me.btnCrossColor.UseVisualStyleBackColor = False
        '
        'btnTickColor
        '
        Me.btnTickColor.AccessibleName = "IGNORE-UI-COLOR-THEME-CHANGE"
        Me.btnTickColor.BackColor = System.Drawing.Color.Transparent
        Me.btnTickColor.Location = New System.Drawing.Point(197, 126)
        Me.btnTickColor.Name = "btnTickColor"
        Me.btnTickColor.Size = New System.Drawing.Size(cFirstFontSize, 27)
        Me.btnTickColor.TabIndex = 1
        Me.btnTickColor.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(340, 105)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(48, 15)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "Preview"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(241, 105)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(70, 15)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Relative size"
        '
        'btnCrossSymbol
        '
        Me.btnCrossSymbol.Location = New System.Drawing.Point(82, 167)
        Me.btnCrossSymbol.Name = "btnCrossSymbol"
        Me.btnCrossSymbol.Size = New System.Drawing.Size(87, 27)
        Me.btnCrossSymbol.TabIndex = 3
        Me.btnCrossSymbol.Text = "Symbol ..."
        Me.btnCrossSymbol.UseVisualStyleBackColor = True
        '
        'btnTickSymbol
        '
        Me.btnTickSymbol.Location = New System.Drawing.Point(82, 126)
        Me.btnTickSymbol.Name = "btnTickSymbol"
        Me.btnTickSymbol.Size = New System.Drawing.Size(87, 27)
        Me.btnTickSymbol.TabIndex = 0
        Me.btnTickSymbol.Text = "Symbol ..."
        Me.btnTickSymbol.UseVisualStyleBackColor = True
        '
        'txtCrossPreview
        '
        Me.txtCrossPreview.AccessibleName = "IGNORE-UI-COLOR-THEME-CHANGE"
        Me.txtCrossPreview.Location = New System.Drawing.Point(340, 159)
        Me.txtCrossPreview.Name = "txtCrossPreview"
        Me.txtCrossPreview.Size = New System.Drawing.Size(45, 46)
        Me.txtCrossPreview.TabIndex = 3
        Me.txtCrossPreview.Text = "..."
        Me.txtCrossPreview.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTickPreview
        '
        Me.txtTickPreview.AccessibleName = "IGNORE-UI-COLOR-THEME-CHANGE"
        Me.txtTickPreview.Location = New System.Drawing.Point(340, 119)
        Me.txtTickPreview.Name = "txtTickPreview"
        Me.txtTickPreview.Size = New System.Drawing.Size(45, 39)
        Me.txtTickPreview.TabIndex = 3
        Me.txtTickPreview.Text = "..."
        Me.txtTickPreview.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbCross
        '
        Me.lbCross.AutoSize = True
        Me.lbCross.Location = New System.Drawing.Point(11, 175)
        Me.lbCross.Name = "lbCross"
        Me.lbCross.Size = New System.Drawing.Size(39, 15)
        Me.lbCross.TabIndex = 0
        Me.lbCross.Text = "Cross:"
        '
        'lbTick
        '
        Me.lbTick.AutoSize = True
        Me.lbTick.Location = New System.Drawing.Point(17, 132)
        Me.lbTick.Name = "lbTick"
        Me.lbTick.Size = New System.Drawing.Size(32, 15)
        Me.lbTick.TabIndex = 0
        Me.lbTick.Text = "Tick:"
        '
        'logLabel
        '
        Me.logLabel.AutoSize = True
        Me.logLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.logLabel.Location = New System.Drawing.Point(5, 156)
        Me.logLabel.Name = "logLabel"
        Me.logLabel.Size = New System.Drawing.Size(76, 15)
        Me.logLabel.TabIndex = 2
        Me.logLabel.Text = "Log location:"
        '
        'txtLogPath
        '
        Me.txtLogPath.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.txtLogPath.Location = New System.Drawing.Point(87, 153)
        Me.txtLogPath.Multiline = True
        Me.txtLogPath.Name = "txtLogPath"
        Me.txtLogPath.ReadOnly = True
        Me.txtLogPath.Size = New System.Drawing.Size(383, 30)
        Me.txtLogPath.TabIndex = 1
        '
        'chkNewVersions
        '
        Me.chkNewVersions.AutoSize = True
        Me.chkNewVersions.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.chkNewVersions.Location = New System.Drawing.Point(cStickyNoteWidth, 266)
        Me.chkNewVersions.Name = "chkNewVersions"
        Me.chkNewVersions.Size = New System.Drawing.Size(148, 19)
        Me.chkNewVersions.TabIndex = 0
        Me.chkNewVersions.Text = "Check for new versions"
        Me.chkNewVersions.UseVisualStyleBackColor = True
        Me.chkNewVersions.Visible = False
        '
        'chkDebug
        '
        Me.chkDebug.AutoSize = True
        Me.chkDebug.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.chkDebug.Location = New System.Drawing.Point(6, 123)
        Me.chkDebug.Name = "chkDebug"
        Me.chkDebug.Size = New System.Drawing.Size(130, 19)
        Me.chkDebug.TabIndex = 0
        Me.chkDebug.Text = "Create detailed logs"
        Me.chkDebug.UseVisualStyleBackColor = True
        '
        'cbForgetProxyXXX
        '
        Me.cbForgetProxyXXX.AutoSize = True
        Me.cbForgetProxyXXX.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.cbForgetProxyXXX.Location = New System.Drawing.Point(39, 241)
        Me.cbForgetProxyXXX.Name = "cbForgetProxyXXX"
        Me.cbForgetProxyXXX.Size = New System.Drawing.Size(152, 19)
        Me.cbForgetProxyXXX.TabIndex = 0
        Me.cbForgetProxyXXX.Text = "Forget proxy credentials"
        Me.cbForgetProxyXXX.UseVisualStyleBackColor = True
        '
        'chkEnableSlideGallery
        '
        Me.chkEnableSlideGallery.AutoSize = True
        Me.chkEnableSlideGallery.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.chkEnableSlideGallery.Location = New System.Drawing.Point(cStickyNoteWidth, 241)
        Me.chkEnableSlideGallery.Name = "chkEnableSlideGallery"
        Me.chkEnableSlideGallery.Size = New System.Drawing.Size(cNoFlyColorBlue, 19)
        Me.chkEnableSlideGallery.TabIndex = 0
        Me.chkEnableSlideGallery.Text = "Enable Slide Gallery"
        Me.chkEnableSlideGallery.UseVisualStyleBackColor = True
        Me.chkEnableSlideGallery.Visible = False
        '
        'chkCreateLogs
        '
        Me.chkCreateLogs.AutoSize = True
        Me.chkCreateLogs.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.chkCreateLogs.Location = New System.Drawing.Point(6, 97)
        Me.chkCreateLogs.Name = "chkCreateLogs"
        Me.chkCreateLogs.Size = New System.Drawing.Size(85, 19)
        Me.chkCreateLogs.TabIndex = 0
        Me.chkCreateLogs.Text = "Create logs"
        Me.chkCreateLogs.UseVisualStyleBackColor = True
        '
        'chkPromptNewVersions
        '
        Me.chkPromptNewVersions.AutoSize = True
        Me.chkPromptNewVersions.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPromptNewVersions.Location = New System.Drawing.Point(8, 120)
        Me.chkPromptNewVersions.Name = "chkPromptNewVersions"
        Me.chkPromptNewVersions.Size = New System.Drawing.Size(311, 19)
        Me.chkPromptNewVersions.TabIndex = 1
        Me.chkPromptNewVersions.Text = "Prompt when new versions are available for download"
        Me.chkPromptNewVersions.UseVisualStyleBackColor = True
        '
        'chkContextSensitiveButtons
        '
        Me.chkContextSensitiveButtons.AutoSize = True
        Me.chkContextSensitiveButtons.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkContextSensitiveButtons.Location = New System.Drawing.Point(14, 195)
        Me.chkContextSensitiveButtons.Name = "chkContextSensitiveButtons"
        Me.chkContextSensitiveButtons.Size = New System.Drawing.Size(181, 34)
        Me.chkContextSensitiveButtons.TabIndex = 5
        Me.chkContextSensitiveButtons.Text = "Context sensitive enabling of " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ribbon and pane buttons"
        Me.chkContextSensitiveButtons.UseVisualStyleBackColor = True
        '
        'chkMakeDefaultTab
        '
        Me.chkMakeDefaultTab.AutoSize = True
        Me.chkMakeDefaultTab.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMakeDefaultTab.Location = New System.Drawing.Point(8, 95)
        Me.chkMakeDefaultTab.Name = "chkMakeDefaultTab"
        Me.chkMakeDefaultTab.Size = New System.Drawing.Size(242, 19)
        Me.chkMakeDefaultTab.TabIndex = 0
        Me.chkMakeDefaultTab.Text = "Select QuaveVan as the default tab"
        Me.chkMakeDefaultTab.UseVisualStyleBackColor = True
        '
        'txtFirstFontSize
        '
        Me.txtFirstFontSize.DecimalPlaces = 1
        Me.txtFirstFontSize.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.txtFirstFontSize.Location = New System.Drawing.Point(175, 159)
        Me.txtFirstFontSize.Name = "txtFirstFontSize"
        Me.txtFirstFontSize.Size = New System.Drawing.Size(58, 23)
        Me.txtFirstFontSize.TabIndex = 4
        '
        'txtRestFontSize
        '
        Me.txtRestFontSize.DecimalPlaces = 1
        Me.txtRestFontSize.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.txtRestFontSize.Location = New System.Drawing.Point(278, 159)
        Me.txtRestFontSize.Name = "txtRestFontSize"
        Me.txtRestFontSize.Size = New System.Drawing.Size(58, 23)
        Me.txtRestFontSize.TabIndex = 4
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label8.Location = New System.Drawing.Point(16, 97)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(166, 15)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "Format Title function settings:"
        '
        'lblFirstSentence
        '
        Me.lblFirstSentence.AutoSize = True
        Me.lblFirstSentence.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lblFirstSentence.Location = New System.Drawing.Point(171, 120)
        Me.lblFirstSentence.Name = "lblFirstSentence"
        Me.lblFirstSentence.Size = New System.Drawing.Size(54, 30)
        Me.lblFirstSentence.TabIndex = 3
        Me.lblFirstSentence.Text = "First " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "sentence"
        '
        'lblReminaingSentences
        '
        Me.lblReminaingSentences.AutoSize = True
        Me.lblReminaingSentences.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lblReminaingSentences.Location = New System.Drawing.Point(275, 120)
        Me.lblReminaingSentences.Name = "lblReminaingSentences"
        Me.lblReminaingSentences.Size = New System.Drawing.Size(64, 30)
        Me.lblReminaingSentences.TabIndex = 3
        Me.lblReminaingSentences.Text = "Remaining" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "sentences"
        '
        'lblFontSize
        '
        Me.lblFontSize.AutoSize = True
        Me.lblFontSize.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lblFontSize.Location = New System.Drawing.Point(93, 161)
        Me.lblFontSize.Name = "lblFontSize"
        Me.lblFontSize.Size = New System.Drawing.Size(56, 15)
        Me.lblFontSize.TabIndex = 2
        Me.lblFontSize.Text = "Font size:"
        '
        'lblBold
        '
        Me.lblBold.AutoSize = True
        Me.lblBold.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lblBold.Location = New System.Drawing.Point(117, 203)
        Me.lblBold.Name = "lblBold"
        Me.lblBold.Size = New System.Drawing.Size(34, 15)
        Me.lblBold.TabIndex = 2
        Me.lblBold.Text = "Bold:"
        '
        'chkRestBold
        '
        Me.chkRestBold.AutoSize = True
        Me.chkRestBold.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.chkRestBold.Location = New System.Drawing.Point(278, 202)
        Me.chkRestBold.Name = "chkRestBold"
        Me.chkRestBold.Size = New System.Drawing.Size(15, 14)
        Me.chkRestBold.TabIndex = 1
        Me.chkRestBold.UseVisualStyleBackColor = True
        '
        'chkFirstBold
        '
        Me.chkFirstBold.AutoSize = True
        Me.chkFirstBold.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.chkFirstBold.Location = New System.Drawing.Point(175, 203)
        Me.chkFirstBold.Name = "chkFirstBold"
        Me.chkFirstBold.Size = New System.Drawing.Size(15, 14)
        Me.chkFirstBold.TabIndex = 0
        Me.chkFirstBold.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(18, 107)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(66, 15)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "Font Color:"
        '
        'btnFooterColor
        '
        Me.btnFooterColor.AccessibleName = "IGNORE-UI-COLOR-THEME-CHANGE"
        Me.btnFooterColor.Location = New System.Drawing.Point(90, 103)
        Me.btnFooterColor.Name = "btnFooterColor"
        Me.btnFooterColor.Size = New System.Drawing.Size(cFirstFontSize, 23)
        Me.btnFooterColor.TabIndex = 4
        Me.btnFooterColor.UseVisualStyleBackColor = True
        '
        'txtFooterOffsetY
        '
        Me.txtFooterOffsetY.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.txtFooterOffsetY.Location = New System.Drawing.Point(382, 126)
        Me.txtFooterOffsetY.Name = "txtFooterOffsetY"
        Me.txtFooterOffsetY.Size = New System.Drawing.Size(45, 23)
        Me.txtFooterOffsetY.TabIndex = 3
        '
        'txtFooterOffsetX
        '
        Me.txtFooterOffsetX.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.txtFooterOffsetX.Location = New System.Drawing.Point(382, 96)
        Me.txtFooterOffsetX.Name = "txtFooterOffsetX"
        Me.txtFooterOffsetX.Size = New System.Drawing.Size(45, 23)
        Me.txtFooterOffsetX.TabIndex = 1
        '
        'txtFooterSize
        '
        Me.txtFooterSize.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.txtFooterSize.Location = New System.Drawing.Point(90, 74)
        Me.txtFooterSize.Name = "txtFooterSize"
        Me.txtFooterSize.Size = New System.Drawing.Size(45, 23)
        Me.txtFooterSize.TabIndex = 2
        '
        'txtFooterFont
        '
        Me.txtFooterFont.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.txtFooterFont.Location = New System.Drawing.Point(90, 45)
        Me.txtFooterFont.Name = "txtFooterFont"
        Me.txtFooterFont.Size = New System.Drawing.Size(95, 23)
        Me.txtFooterFont.TabIndex = 0
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label15.Location = New System.Drawing.Point(294, 130)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(85, 15)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Bottom Offset:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label14.Location = New System.Drawing.Point(314, 99)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(65, 15)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Left Offset:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label13.Location = New System.Drawing.Point(29, 78)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(57, 15)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Font Size:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label12.Location = New System.Drawing.Point(53, 47)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(34, 15)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Font:"
        '
        'btnSyncNow
        '
        Me.btnSyncNow.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.btnSyncNow.Location = New System.Drawing.Point(339, 207)
        Me.btnSyncNow.Name = "btnSyncNow"
        Me.btnSyncNow.Size = New System.Drawing.Size(108, 25)
        Me.btnSyncNow.TabIndex = 6
        Me.btnSyncNow.Text = "Download now"
        Me.btnSyncNow.UseVisualStyleBackColor = True
        '
        'tbCorpGalleryLocation
        '
        Me.tbCorpGalleryLocation.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tbCorpGalleryLocation.Location = New System.Drawing.Point(9, 147)
        Me.tbCorpGalleryLocation.Name = "tbCorpGalleryLocation"
        Me.tbCorpGalleryLocation.ReadOnly = True
        Me.tbCorpGalleryLocation.Size = New System.Drawing.Size(343, 23)
        Me.tbCorpGalleryLocation.TabIndex = 1
        '
        'btnChange
        '
        Me.btnChange.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.btnChange.Location = New System.Drawing.Point(358, 146)
        Me.btnChange.Name = "btnChange"
        Me.btnChange.Size = New System.Drawing.Size(87, 25)
        Me.btnChange.TabIndex = 2
        Me.btnChange.Text = "Change..."
        Me.btnChange.UseVisualStyleBackColor = True
        '
        'lblLocation
        '
        Me.lblLocation.AutoSize = True
        Me.lblLocation.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lblLocation.Location = New System.Drawing.Point(6, 129)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.Size = New System.Drawing.Size(265, 15)
        Me.lblLocation.TabIndex = 5
        Me.lblLocation.Text = "Source location to download Corporate Libraries:"
        '
        'lblMinPeriod
        '
        Me.lblMinPeriod.AutoSize = True
        Me.lblMinPeriod.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lblMinPeriod.Location = New System.Drawing.Point(63, 184)
        Me.lblMinPeriod.Name = "lblMinPeriod"
        Me.lblMinPeriod.Size = New System.Drawing.Size(219, 15)
        Me.lblMinPeriod.TabIndex = 4
        Me.lblMinPeriod.Text = "Minimum period (days) between checks"
        '
        'numCorpGalleryMinPeriod
        '
        Me.numCorpGalleryMinPeriod.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.numCorpGalleryMinPeriod.Location = New System.Drawing.Point(9, 182)
        Me.numCorpGalleryMinPeriod.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.numCorpGalleryMinPeriod.Name = "numCorpGalleryMinPeriod"
        Me.numCorpGalleryMinPeriod.Size = New System.Drawing.Size(47, 23)
        Me.numCorpGalleryMinPeriod.TabIndex = 3
        Me.numCorpGalleryMinPeriod.Value = New Decimal(New Integer() {7, 0, 0, 0})
        '
        'cbCorpGalleryShowMsg
        '
        Me.cbCorpGalleryShowMsg.AutoSize = True
        Me.cbCorpGalleryShowMsg.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.cbCorpGalleryShowMsg.Location = New System.Drawing.Point(8, 211)
        Me.cbCorpGalleryShowMsg.Name = "cbCorpGalleryShowMsg"
        Me.cbCorpGalleryShowMsg.Size = New System.Drawing.Size(288, 19)
        Me.cbCorpGalleryShowMsg.TabIndex = 4
        Me.cbCorpGalleryShowMsg.Text = "Show message when new shapes are downloaded"
        Me.cbCorpGalleryShowMsg.UseVisualStyleBackColor = True
        '
        'cbCheckCorpGalleryUpdates
        '
        Me.cbCheckCorpGalleryUpdates.AutoSize = True
        Me.cbCheckCorpGalleryUpdates.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.cbCheckCorpGalleryUpdates.Location = New System.Drawing.Point(9, 101)
        Me.cbCheckCorpGalleryUpdates.Name = "cbCheckCorpGalleryUpdates"
        Me.cbCheckCorpGalleryUpdates.Size = New System.Drawing.Size(268, 19)
        Me.cbCheckCorpGalleryUpdates.TabIndex = 0
        Me.cbCheckCorpGalleryUpdates.Text = "Automatically download Slide Library updates"
        Me.cbCheckCorpGalleryUpdates.UseVisualStyleBackColor = True
        '
        'btnReset
        '
        Me.btnReset.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnReset.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.btnReset.Location = New System.Drawing.Point(19, 454)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(110, 27)
        Me.btnReset.TabIndex = 2
        Me.btnReset.Text = "Reset Defaults ..."
        Me.btnReset.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.btnOK.Location = New System.Drawing.Point(479, 454)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(87, 27)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.CausesValidation = False
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.btnCancel.Location = New System.Drawing.Point(574, 454)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(6)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(87, 27)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'ListOfSettings
        '
        Me.ListOfSettings.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ListOfSettings.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ListOfSettings.FormattingEnabled = True
        Me.ListOfSettings.ItemHeight = 15
        Me.ListOfSettings.Items.AddRange(New Object() {"General", "Auto Footer", "Colors", "Color Toolbar", "Email", "Format Toolbar", "Format Title", "Keyboard Shortcuts", "Harvey Balls", "No Fly Zone", "Notifications", "Paragraph Styles", "Shape Alignment", "Shape Margins", "Slide Library - Team", "Slide Library - QuaveVan", "Stamps", "Sticky Notes", "Template Locations", "Tick/Cross", "Logs", "Admin"})
        Me.ListOfSettings.Location = New System.Drawing.Point(14, 15)
        Me.ListOfSettings.Name = "ListOfSettings"
        Me.ListOfSettings.Size = New System.Drawing.Size(150, 409)
        Me.ListOfSettings.TabIndex = 0
        '
        'gbFormatTitle
        '
        Me.gbFormatTitle.Controls.Add(Me.TextBox17)
        Me.gbFormatTitle.Controls.Add(Me.LabelFormatTitle)
        Me.gbFormatTitle.Controls.Add(Me.txtFirstFontSize)
        Me.gbFormatTitle.Controls.Add(Me.Label8)
        Me.gbFormatTitle.Controls.Add(Me.txtRestFontSize)
        Me.gbFormatTitle.Controls.Add(Me.chkFirstBold)
        Me.gbFormatTitle.Controls.Add(Me.chkRestBold)
        Me.gbFormatTitle.Controls.Add(Me.lblFirstSentence)
        Me.gbFormatTitle.Controls.Add(Me.lblBold)
        Me.gbFormatTitle.Controls.Add(Me.lblReminaingSentences)
        Me.gbFormatTitle.Controls.Add(Me.lblFontSize)
        Me.gbFormatTitle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.gbFormatTitle.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.gbFormatTitle.Location = New System.Drawing.Point(3, 2863)
        Me.gbFormatTitle.Name = "gbFormatTitle"
        Me.gbFormatTitle.Size = New System.Drawing.Size(491, 296)
        Me.gbFormatTitle.TabIndex = 7
        Me.gbFormatTitle.TabStop = False
        Me.gbFormatTitle.Text = "Format Title"
        Me.gbFormatTitle.Visible = False
        '
        'TextBox17
        '
        Me.TextBox17.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox17.Cursor = System.Windows.Forms.Cursors.Default
        Me.TextBox17.Location = New System.Drawing.Point(6, 22)
        Me.TextBox17.Multiline = True
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.ReadOnly = True
        Me.TextBox17.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox17.Size = New System.Drawing.Size(464, 59)
        Me.TextBox17.TabIndex = cNoFlyOffsetBottom
        Me.TextBox17.Text = "Format your slide title consistently using the following settings"
        '
        'LabelFormatTitle
        '
        Me.LabelFormatTitle.AutoSize = True
        Me.LabelFormatTitle.Location = New System.Drawing.Point(391, 87)
        Me.LabelFormatTitle.Name = "LabelFormatTitle"
        Me.LabelFormatTitle.Size = New System.Drawing.Size(79, 15)
        Me.LabelFormatTitle.TabIndex = 19
        Me.LabelFormatTitle.TabStop = True
        Me.LabelFormatTitle.Text = "Learn more ..."
        '
        'remainder of definitions are in Partial Files
        '
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
    End Sub


End Class
