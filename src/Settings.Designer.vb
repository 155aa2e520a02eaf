<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "16.4.0.0")> _
Friend NotInheritable Class Settings
    Inherits Global.System.Configuration.ApplicationSettingsBase

    Private Shared defaultInstance As Settings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New Settings), Settings)

#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
    Private Shared addedHandler As Boolean

    Private Shared addedHandlerLockObject As New Object

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
        If My.Application.SaveMySettingsOnExit Then
            My.Settings.Save()
        End If
    End Sub
#End If
#End Region

    Public Shared ReadOnly Property [Default]() As Settings
        Get

#If _MyType = "WindowsForms" Then
                   If Not addedHandler Then
                        SyncLock addedHandlerLockObject
                            If Not addedHandler Then
                                AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                                addedHandler = True
                            End If
                        End SyncLock
                    End If
#End If
            Return defaultInstance
        End Get
    End Property

    <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("slidetools.example")> _
    Public ReadOnly Property websiteURL() As String
        Get
            Return CType(Me("websiteURL"), String)
        End Get
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property Username() As String
        Get
            Return CType(Me("Username"), String)
        End Get
        Set(value As String)
            Me("Username") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property Enddate() As String
        Get
            Return CType(Me("Enddate"), String)
        End Get
        Set(value As String)
            Me("Enddate") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property Licencekey() As String
        Get
            Return CType(Me("Licencekey"), String)
        End Get
        Set(value As String)
            Me("Licencekey") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property Checkcode() As String
        Get
            Return CType(Me("Checkcode"), String)
        End Get
        Set(value As String)
            Me("Checkcode") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("0")> _
    Public Property Licencetype() As Integer
        Get
            Return CType(Me("Licencetype"), Integer)
        End Get
        Set(value As Integer)
            Me("Licencetype") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("Off")> _
    Public Property FooterMode() As String
        Get
            Return CType(Me("FooterMode"), String)
        End Get
        Set(value As String)
            Me("FooterMode") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("Center")> _
    Public Property VerticalMode() As String
        Get
            Return CType(Me("VerticalMode"), String)
        End Get
        Set(value As String)
            Me("VerticalMode") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("Center")> _
    Public Property HorizontalMode() As String
        Get
            Return CType(Me("HorizontalMode"), String)
        End Get
        Set(value As String)
            Me("HorizontalMode") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("Arial")> _
    Public Property BulletFont() As String
        Get
            Return CType(Me("BulletFont"), String)
        End Get
        Set(value As String)
            Me("BulletFont") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("1")> _
    Public Property BulletSize() As String
        Get
            Return CType(Me("BulletSize"), String)
        End Get
        Set(value As String)
            Me("BulletSize") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("0")> _
    Public Property BulletColor() As String
        Get
            Return CType(Me("BulletColor"), String)
        End Get
        Set(value As String)
            Me("BulletColor") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("8226")> _
    Public Property BulletCharacter() As String
        Get
            Return CType(Me("BulletCharacter"), String)
        End Get
        Set(value As String)
            Me("BulletCharacter") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("Wingdings")> _
    Public Property TickFont() As String
        Get
            Return CType(Me("TickFont"), String)
        End Get
        Set(value As String)
            Me("TickFont") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("1.5")> _
    Public Property TickSize() As String
        Get
            Return CType(Me("TickSize"), String)
        End Get
        Set(value As String)
            Me("TickSize") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("4571654")> _
    Public Property TickColor() As String
        Get
            Return CType(Me("TickColor"), String)
        End Get
        Set(value As String)
            Me("TickColor") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("252")> _
    Public Property TickCharacter() As String
        Get
            Return CType(Me("TickCharacter"), String)
        End Get
        Set(value As String)
            Me("TickCharacter") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("Wingdings")> _
    Public Property CrossFont() As String
        Get
            Return CType(Me("CrossFont"), String)
        End Get
        Set(value As String)
            Me("CrossFont") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("1.5")> _
    Public Property CrossSize() As String
        Get
            Return CType(Me("CrossSize"), String)
        End Get
        Set(value As String)
            Me("CrossSize") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("5060")> _
    Public Property CrossColor() As Integer
        Get
            Return CType(Me("CrossColor"), Integer)
        End Get
        Set(value As Integer)
            Me("CrossColor") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("251")> _
    Public Property CrossCharacter() As String
        Get
            Return CType(Me("CrossCharacter"), String)
        End Get
        Set(value As String)
            Me("CrossCharacter") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("Arial")> _
    Public Property FooterFont() As String
        Get
            Return CType(Me("FooterFont"), String)
        End Get
        Set(value As String)
            Me("FooterFont") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("7")> _
    Public Property FooterSize() As String
        Get
            Return CType(Me("FooterSize"), String)
        End Get
        Set(value As String)
            Me("FooterSize") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("8421504")> _
    Public Property FooterColor() As String
        Get
            Return CType(Me("FooterColor"), String)
        End Get
        Set(value As String)
            Me("FooterColor") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("36")> _
    Public Property FooterOffsetX() As Integer
        Get
            Return CType(Me("FooterOffsetX"), Integer)
        End Get
        Set(value As Integer)
            Me("FooterOffsetX") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("13")> _
    Public Property FooterOffsetY() As Integer
        Get
            Return CType(Me("FooterOffsetY"), Integer)
        End Get
        Set(value As Integer)
            Me("FooterOffsetY") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("True")> _
    Public Property CreateLogs() As Boolean
        Get
            Return CType(Me("CreateLogs"), Boolean)
        End Get
        Set(value As Boolean)
            Me("CreateLogs") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("True")> _
    Public Property CheckNewVersions() As Boolean
        Get
            Return CType(Me("CheckNewVersions"), Boolean)
        End Get
        Set(value As Boolean)
            Me("CheckNewVersions") = value
        End Set
    End Property

    <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("error.alert@slidetools.example")> _
    Public ReadOnly Property ExtEmailContact() As String
        Get
            Return CType(Me("ExtEmailContact"), String)
        End Get
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("True")> _
    Public Property ShowErrors() As Boolean
        Get
            Return CType(Me("ShowErrors"), Boolean)
        End Get
        Set(value As Boolean)
            Me("ShowErrors") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("-16777216")> _
    Public Property TableHeaderUnderlineColor() As Integer
        Get
            Return CType(Me("TableHeaderUnderlineColor"), Integer)
        End Get
        Set(value As Integer)
            Me("TableHeaderUnderlineColor") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("-15238313")> _
    Public Property TableFirstColumnColor() As Integer
        Get
            Return CType(Me("TableFirstColumnColor"), Integer)
        End Get
        Set(value As Integer)
            Me("TableFirstColumnColor") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("0.04")> _
    Public Property camouflageTransparency() As Single
        Get
            Return CType(Me("camouflageTransparency"), Single)
        End Get
        Set(value As Single)
            Me("camouflageTransparency") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("FooterSimple")> _
    Public Property footerName() As String
        Get
            Return CType(Me("footerName"), String)
        End Get
        Set(value As String)
            Me("footerName") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Property lastCheck() As Date
        Get
            Return CType(Me("lastCheck"), Date)
        End Get
        Set(value As Date)
            Me("lastCheck") = value
        End Set
    End Property

    <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("24")> _
    Public ReadOnly Property checkUpdatePeriod() As Integer
        Get
            Return CType(Me("checkUpdatePeriod"), Integer)
        End Get
    End Property

    <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("12")> _
    Public ReadOnly Property checkValidity() As Integer
        Get
            Return CType(Me("checkValidity"), Integer)
        End Get
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Property lastValidityCheck() As Date
        Get
            Return CType(Me("lastValidityCheck"), Date)
        End Get
        Set(value As Date)
            Me("lastValidityCheck") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Property lastPageCheck() As Date
        Get
            Return CType(Me("lastPageCheck"), Date)
        End Get
        Set(value As Date)
            Me("lastPageCheck") = value
        End Set
    End Property

    <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("87")> _
    Public ReadOnly Property checkPage() As Integer
        Get
            Return CType(Me("checkPage"), Integer)
        End Get
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("Small Icons")> _
    Public Property taskPaneIcons() As String
        Get
            Return CType(Me("taskPaneIcons"), String)
        End Get
        Set(value As String)
            Me("taskPaneIcons") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("0, 0, 0, 236")> _
    Public Property galleryToolsPaneSize() As Rectangle
        Get
            Return CType(Me("galleryToolsPaneSize"), Rectangle)
        End Get
        Set(value As Rectangle)
            Me("galleryToolsPaneSize") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("msoCTPDockPositionRight")> _
    Public Property galleryToolsDockPosition() As NetOffice.OfficeApi.Enums.MsoCTPDockPosition
        Get
            Return CType(Me("galleryToolsDockPosition"), NetOffice.OfficeApi.Enums.MsoCTPDockPosition)
        End Get
        Set(value As NetOffice.OfficeApi.Enums.MsoCTPDockPosition)
            Me("galleryToolsDockPosition") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Property lastUL() As Date
        Get
            Return CType(Me("lastUL"), Date)
        End Get
        Set(value As Date)
            Me("lastUL") = value
        End Set
    End Property

    <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("42")> _
    Public ReadOnly Property checkUL() As Integer
        Get
            Return CType(Me("checkUL"), Integer)
        End Get
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("True")> _
    Public Property mustUpgrade() As Boolean
        Get
            Return CType(Me("mustUpgrade"), Boolean)
        End Get
        Set(value As Boolean)
            Me("mustUpgrade") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("True")> _
    Public Property enableGallery() As Boolean
        Get
            Return CType(Me("enableGallery"), Boolean)
        End Get
        Set(value As Boolean)
            Me("enableGallery") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("False")> _
    Public Property logDebugs() As Boolean
        Get
            Return CType(Me("logDebugs"), Boolean)
        End Get
        Set(value As Boolean)
            Me("logDebugs") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("False")> _
    Public Property validLicense() As Boolean
        Get
            Return CType(Me("validLicense"), Boolean)
        End Get
        Set(value As Boolean)
            Me("validLicense") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property versionUploadedOnInstall() As String
        Get
            Return CType(Me("versionUploadedOnInstall"), String)
        End Get
        Set(value As String)
            Me("versionUploadedOnInstall") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("0")> _
    Public Property prodCode() As Integer
        Get
            Return CType(Me("prodCode"), Integer)
        End Get
        Set(value As Integer)
            Me("prodCode") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("24")> _
    Public Property firstTitleFontSize() As String
        Get
            Return CType(Me("firstTitleFontSize"), String)
        End Get
        Set(value As String)
            Me("firstTitleFontSize") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("16")> _
    Public Property restTitleFontSize() As String
        Get
            Return CType(Me("restTitleFontSize"), String)
        End Get
        Set(value As String)
            Me("restTitleFontSize") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("True")> _
    Public Property firstTitleBold() As Boolean
        Get
            Return CType(Me("firstTitleBold"), Boolean)
        End Get
        Set(value As Boolean)
            Me("firstTitleBold") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("False")> _
    Public Property restTitleBold() As Boolean
        Get
            Return CType(Me("restTitleBold"), Boolean)
        End Get
        Set(value As Boolean)
            Me("restTitleBold") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Property lastCorpGalleryServerCheck() As Date
        Get
            Return CType(Me("lastCorpGalleryServerCheck"), Date)
        End Get
        Set(value As Date)
            Me("lastCorpGalleryServerCheck") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Property checkCorpGalleryServer() As Boolean
        Get
            Return CType(Me("checkCorpGalleryServer"), Boolean)
        End Get
        Set(value As Boolean)
            Me("checkCorpGalleryServer") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("168")> _
    Public Property checkCorpGalleryServerHours() As Integer
        Get
            Return CType(Me("checkCorpGalleryServerHours"), Integer)
        End Get
        Set(value As Integer)
            Me("checkCorpGalleryServerHours") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Property lastCorpGalleryFileSave() As Date
        Get
            Return CType(Me("lastCorpGalleryFileSave"), Date)
        End Get
        Set(value As Date)
            Me("lastCorpGalleryFileSave") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property corpGalleryServerLocation() As String
        Get
            Return CType(Me("corpGalleryServerLocation"), String)
        End Get
        Set(value As String)
            Me("corpGalleryServerLocation") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("True")> _
    Public Property showCorpGalleryMsg() As Boolean
        Get
            Return CType(Me("showCorpGalleryMsg"), Boolean)
        End Get
        Set(value As Boolean)
            Me("showCorpGalleryMsg") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("True")> _
    Public Property galleryAdministrator() As Boolean
        Get
            Return CType(Me("galleryAdministrator"), Boolean)
        End Get
        Set(value As Boolean)
            Me("galleryAdministrator") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("False")> _
    Public Property updatesFromCorpIT() As Boolean
        Get
            Return CType(Me("updatesFromCorpIT"), Boolean)
        End Get
        Set(value As Boolean)
            Me("updatesFromCorpIT") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property proxyu() As String
        Get
            Return CType(Me("proxyu"), String)
        End Get
        Set(value As String)
            Me("proxyu") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property proxyp() As String
        Get
            Return CType(Me("proxyp"), String)
        End Get
        Set(value As String)
            Me("proxyp") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property proxyd() As String
        Get
            Return CType(Me("proxyd"), String)
        End Get
        Set(value As String)
            Me("proxyd") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Property proxyr() As Boolean
        Get
            Return CType(Me("proxyr"), Boolean)
        End Get
        Set(value As Boolean)
            Me("proxyr") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property checksum() As String
        Get
            Return CType(Me("checksum"), String)
        End Get
        Set(value As String)
            Me("checksum") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Property configXMLlastUpdated() As Date
        Get
            Return CType(Me("configXMLlastUpdated"), Date)
        End Get
        Set(value As Date)
            Me("configXMLlastUpdated") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("False")> _
    Public Property logAction() As Boolean
        Get
            Return CType(Me("logAction"), Boolean)
        End Get
        Set(value As Boolean)
            Me("logAction") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("False")> _
    Public Property logConfig() As Boolean
        Get
            Return CType(Me("logConfig"), Boolean)
        End Get
        Set(value As Boolean)
            Me("logConfig") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("False")> _
    Public Property logConnect() As Boolean
        Get
            Return CType(Me("logConnect"), Boolean)
        End Get
        Set(value As Boolean)
            Me("logConnect") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("False")> _
    Public Property logEvents() As Boolean
        Get
            Return CType(Me("logEvents"), Boolean)
        End Get
        Set(value As Boolean)
            Me("logEvents") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("False")> _
    Public Property logLicense() As Boolean
        Get
            Return CType(Me("logLicense"), Boolean)
        End Get
        Set(value As Boolean)
            Me("logLicense") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("False")> _
    Public Property logRibbon() As Boolean
        Get
            Return CType(Me("logRibbon"), Boolean)
        End Get
        Set(value As Boolean)
            Me("logRibbon") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("False")> _
    Public Property logShapeGallery() As Boolean
        Get
            Return CType(Me("logShapeGallery"), Boolean)
        End Get
        Set(value As Boolean)
            Me("logShapeGallery") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("False")> _
    Public Property logUpgrade() As Boolean
        Get
            Return CType(Me("logUpgrade"), Boolean)
        End Get
        Set(value As Boolean)
            Me("logUpgrade") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("False")> _
    Public Property logWeb() As Boolean
        Get
            Return CType(Me("logWeb"), Boolean)
        End Get
        Set(value As Boolean)
            Me("logWeb") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("False")> _
    Public Property logAll() As Boolean
        Get
            Return CType(Me("logAll"), Boolean)
        End Get
        Set(value As Boolean)
            Me("logAll") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("False")> _
    Public Property logSettings() As Boolean
        Get
            Return CType(Me("logSettings"), Boolean)
        End Get
        Set(value As Boolean)
            Me("logSettings") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("False")> _
    Public Property logTest() As Boolean
        Get
            Return CType(Me("logTest"), Boolean)
        End Get
        Set(value As Boolean)
            Me("logTest") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property selectedGallery() As String
        Get
            Return CType(Me("selectedGallery"), String)
        End Get
        Set(value As String)
            Me("selectedGallery") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("0")> _
    Public Property autoActivationFailures() As Integer
        Get
            Return CType(Me("autoActivationFailures"), Integer)
        End Get
        Set(value As Integer)
            Me("autoActivationFailures") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Property lastSplashDisplay() As Date
        Get
            Return CType(Me("lastSplashDisplay"), Date)
        End Get
        Set(value As Date)
            Me("lastSplashDisplay") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Property lastUpgradeNotice() As Date
        Get
            Return CType(Me("lastUpgradeNotice"), Date)
        End Get
        Set(value As Date)
            Me("lastUpgradeNotice") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("False")> _
    Public Property toolStripBetaMsgShown() As Boolean
        Get
            Return CType(Me("toolStripBetaMsgShown"), Boolean)
        End Get
        Set(value As Boolean)
            Me("toolStripBetaMsgShown") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("msoCTPDockPositionRight")> _
    Public Property colorToolsDockPosition() As NetOffice.OfficeApi.Enums.MsoCTPDockPosition
        Get
            Return CType(Me("colorToolsDockPosition"), NetOffice.OfficeApi.Enums.MsoCTPDockPosition)
        End Get
        Set(value As NetOffice.OfficeApi.Enums.MsoCTPDockPosition)
            Me("colorToolsDockPosition") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("0, 0, 0, 93")> _
    Public Property colorToolsPaneSize() As Rectangle
        Get
            Return CType(Me("colorToolsPaneSize"), Rectangle)
        End Get
        Set(value As Rectangle)
            Me("colorToolsPaneSize") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("msoCTPDockPositionLeft")> _
    Public Property shapeToolsDockPosition() As NetOffice.OfficeApi.Enums.MsoCTPDockPosition
        Get
            Return CType(Me("shapeToolsDockPosition"), NetOffice.OfficeApi.Enums.MsoCTPDockPosition)
        End Get
        Set(value As NetOffice.OfficeApi.Enums.MsoCTPDockPosition)
            Me("shapeToolsDockPosition") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("0, 0, 0, 82")> _
    Public Property shapeToolsPaneSize() As Rectangle
        Get
            Return CType(Me("shapeToolsPaneSize"), Rectangle)
        End Get
        Set(value As Rectangle)
            Me("shapeToolsPaneSize") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("True")> _
    Public Property colorToolsPaneShow() As Boolean
        Get
            Return CType(Me("colorToolsPaneShow"), Boolean)
        End Get
        Set(value As Boolean)
            Me("colorToolsPaneShow") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("True")> _
    Public Property shapeToolsPaneShow() As Boolean
        Get
            Return CType(Me("shapeToolsPaneShow"), Boolean)
        End Get
        Set(value As Boolean)
            Me("shapeToolsPaneShow") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("True")> _
    Public Property galleryToolsPaneShow() As Boolean
        Get
            Return CType(Me("galleryToolsPaneShow"), Boolean)
        End Get
        Set(value As Boolean)
            Me("galleryToolsPaneShow") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("True")> _
    Public Property shapeToolsPaneShowableView() As Boolean
        Get
            Return CType(Me("shapeToolsPaneShowableView"), Boolean)
        End Get
        Set(value As Boolean)
            Me("shapeToolsPaneShowableView") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("True")> _
    Public Property galleryToolsPaneShowableView() As Boolean
        Get
            Return CType(Me("galleryToolsPaneShowableView"), Boolean)
        End Get
        Set(value As Boolean)
            Me("galleryToolsPaneShowableView") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("True")> _
    Public Property colorToolsPaneShowableView() As String
        Get
            Return CType(Me("colorToolsPaneShowableView"), String)
        End Get
        Set(value As String)
            Me("colorToolsPaneShowableView") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("0")> _
    Public Property bulletsSaved() As Integer
        Get
            Return CType(Me("bulletsSaved"), Integer)
        End Get
        Set(value As Integer)
            Me("bulletsSaved") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Property lastExpiredCheck() As Date
        Get
            Return CType(Me("lastExpiredCheck"), Date)
        End Get
        Set(value As Date)
            Me("lastExpiredCheck") = value
        End Set
    End Property

    <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("7")> _
    Public ReadOnly Property expiredRecheckPeriod() As Integer
        Get
            Return CType(Me("expiredRecheckPeriod"), Integer)
        End Get
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Property lastPreexpiredCheck() As Date
        Get
            Return CType(Me("lastPreexpiredCheck"), Date)
        End Get
        Set(value As Date)
            Me("lastPreexpiredCheck") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("1")> _
    Public Property preexpiredRecheckPeriod() As Integer
        Get
            Return CType(Me("preexpiredRecheckPeriod"), Integer)
        End Get
        Set(value As Integer)
            Me("preexpiredRecheckPeriod") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Property lastLicenseXMLdate() As Date
        Get
            Return CType(Me("lastLicenseXMLdate"), Date)
        End Get
        Set(value As Date)
            Me("lastLicenseXMLdate") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("125")> _
    Public Property noFlyZoneTopOffset() As Single
        Get
            Return CType(Me("noFlyZoneTopOffset"), Single)
        End Get
        Set(value As Single)
            Me("noFlyZoneTopOffset") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("35")> _
    Public Property noFlyZoneLeftOffset() As Single
        Get
            Return CType(Me("noFlyZoneLeftOffset"), Single)
        End Get
        Set(value As Single)
            Me("noFlyZoneLeftOffset") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("20")> _
    Public Property noFlyZoneBottomOffset() As Single
        Get
            Return CType(Me("noFlyZoneBottomOffset"), Single)
        End Get
        Set(value As Single)
            Me("noFlyZoneBottomOffset") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("35")> _
    Public Property noFlyZoneRightOffset() As Single
        Get
            Return CType(Me("noFlyZoneRightOffset"), Single)
        End Get
        Set(value As Single)
            Me("noFlyZoneRightOffset") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("255")> _
    Public Property noFlyZoneColorR() As Integer
        Get
            Return CType(Me("noFlyZoneColorR"), Integer)
        End Get
        Set(value As Integer)
            Me("noFlyZoneColorR") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("124")> _
    Public Property noFlyZoneColorG() As Integer
        Get
            Return CType(Me("noFlyZoneColorG"), Integer)
        End Get
        Set(value As Integer)
            Me("noFlyZoneColorG") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("128")> _
    Public Property noFlyZoneColorB() As Integer
        Get
            Return CType(Me("noFlyZoneColorB"), Integer)
        End Get
        Set(value As Integer)
            Me("noFlyZoneColorB") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property bullets() As String
        Get
            Return CType(Me("bullets"), String)
        End Get
        Set(value As String)
            Me("bullets") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Property lastDashStyle() As NetOffice.OfficeApi.Enums.MsoLineDashStyle
        Get
            Return CType(Me("lastDashStyle"), NetOffice.OfficeApi.Enums.MsoLineDashStyle)
        End Get
        Set(value As NetOffice.OfficeApi.Enums.MsoLineDashStyle)
            Me("lastDashStyle") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("False")> _
    Public Property defaultPPPTab() As Boolean
        Get
            Return CType(Me("defaultPPPTab"), Boolean)
        End Get
        Set(value As Boolean)
            Me("defaultPPPTab") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("True")> _
    Public Property contextSensitiveButtonEnabled() As Boolean
        Get
            Return CType(Me("contextSensitiveButtonEnabled"), Boolean)
        End Get
        Set(value As Boolean)
            Me("contextSensitiveButtonEnabled") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("True")> _
    Public Property PanelVisible() As Boolean
        Get
            Return CType(Me("PanelVisible"), Boolean)
        End Get
        Set(value As Boolean)
            Me("PanelVisible") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("Medium")> _
    Public Property PanelIconsSize() As GUI.PanelIconsSizes
        Get
            Return CType(Me("PanelIconsSize"), GUI.PanelIconsSizes)
        End Get
        Set(value As GUI.PanelIconsSizes)
            Me("PanelIconsSize") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("False")> _
    Public Property FillAndOutlineTogether() As Boolean
        Get
            Return CType(Me("FillAndOutlineTogether"), Boolean)
        End Get
        Set(value As Boolean)
            Me("FillAndOutlineTogether") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Property Margins() As Global.QuaveVan.Margins.BL.MarginsSettings
        Get
            Return CType(Me("Margins"), Global.QuaveVan.Margins.BL.MarginsSettings)
        End Get
        Set(value As Global.QuaveVan.Margins.BL.MarginsSettings)
            Me("Margins") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Property CustomMargins() As Global.QuaveVan.Margins.BL.Margins
        Get
            Return CType(Me("CustomMargins"), Global.QuaveVan.Margins.BL.Margins)
        End Get
        Set(value As Global.QuaveVan.Margins.BL.Margins)
            Me("CustomMargins") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("True")> _
    Public Property AutoSavePalette() As Boolean
        Get
            Return CType(Me("AutoSavePalette"), Boolean)
        End Get
        Set(value As Boolean)
            Me("AutoSavePalette") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Property Palette() As GUI.Palette
        Get
            Return CType(Me("Palette"), GUI.Palette)
        End Get
        Set(value As GUI.Palette)
            Me("Palette") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("msoCTPDockPositionRight")> _
    Public Property PanelPosition() As String
        Get
            Return CType(Me("PanelPosition"), String)
        End Get
        Set(value As String)
            Me("PanelPosition") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("Letter Pro Layout")> _
    Public Property galleryToDefault() As String
        Get
            Return CType(Me("galleryToDefault"), String)
        End Get
        Set(value As String)
            Me("galleryToDefault") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("True")> _
    Public Property useServerSideVersionChecks() As Boolean
        Get
            Return CType(Me("useServerSideVersionChecks"), Boolean)
        End Get
        Set(value As Boolean)
            Me("useServerSideVersionChecks") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("0")> _
    Public Property functionsUsed() As Integer
        Get
            Return CType(Me("functionsUsed"), Integer)
        End Get
        Set(value As Integer)
            Me("functionsUsed") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Property firstUse() As Date
        Get
            Return CType(Me("firstUse"), Date)
        End Get
        Set(value As Date)
            Me("firstUse") = value
        End Set
    End Property

    <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("1")> _
    Public ReadOnly Property minTime() As Integer
        Get
            Return CType(Me("minTime"), Integer)
        End Get
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("10")> _
    Public Property minUsage() As Integer
        Get
            Return CType(Me("minUsage"), Integer)
        End Get
        Set(value As Integer)
            Me("minUsage") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("False")> _
    Public Property trial() As Boolean
        Get
            Return CType(Me("trial"), Boolean)
        End Get
        Set(value As Boolean)
            Me("trial") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("False")> _
    Public Property discountOffered() As Boolean
        Get
            Return CType(Me("discountOffered"), Boolean)
        End Get
        Set(value As Boolean)
            Me("discountOffered") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("Small")> _
    Public Property ShapeToolsIconsSize() As GUI.PanelIconsSizes
        Get
            Return CType(Me("ShapeToolsIconsSize"), GUI.PanelIconsSizes)
        End Get
        Set(value As GUI.PanelIconsSizes)
            Me("ShapeToolsIconsSize") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("True")> _
    Public Property promptForUpdates() As Boolean
        Get
            Return CType(Me("promptForUpdates"), Boolean)
        End Get
        Set(value As Boolean)
            Me("promptForUpdates") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("True")> _
    Public Property changeFontWhenSettingBullets() As Boolean
        Get
            Return CType(Me("changeFontWhenSettingBullets"), Boolean)
        End Get
        Set(value As Boolean)
            Me("changeFontWhenSettingBullets") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("0.25")> _
    Public Property lastLineWeight() As Single
        Get
            Return CType(Me("lastLineWeight"), Single)
        End Get
        Set(value As Single)
            Me("lastLineWeight") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("msoCTPDockPositionRight")> _
    Public Property chartToolsDockPosition() As NetOffice.OfficeApi.Enums.MsoCTPDockPosition
        Get
            Return CType(Me("chartToolsDockPosition"), NetOffice.OfficeApi.Enums.MsoCTPDockPosition)
        End Get
        Set(value As NetOffice.OfficeApi.Enums.MsoCTPDockPosition)
            Me("chartToolsDockPosition") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("True")> _
    Public Property chartToolsPaneShow() As Boolean
        Get
            Return CType(Me("chartToolsPaneShow"), Boolean)
        End Get
        Set(value As Boolean)
            Me("chartToolsPaneShow") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("True")> _
    Public Property chartToolsPaneShowableView() As Boolean
        Get
            Return CType(Me("chartToolsPaneShowableView"), Boolean)
        End Get
        Set(value As Boolean)
            Me("chartToolsPaneShowableView") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("0, 0, 0, 100")> _
    Public Property chartToolsPaneSize() As Rectangle
        Get
            Return CType(Me("chartToolsPaneSize"), Rectangle)
        End Get
        Set(value As Rectangle)
            Me("chartToolsPaneSize") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property emailMethod() As String
        Get
            Return CType(Me("emailMethod"), String)
        End Get
        Set(value As String)
            Me("emailMethod") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("True")> _
    Public Property enableShortcuts() As Boolean
        Get
            Return CType(Me("enableShortcuts"), Boolean)
        End Get
        Set(value As Boolean)
            Me("enableShortcuts") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("True")> _
    Public Property shortcutFormShowAtStartup() As Boolean
        Get
            Return CType(Me("shortcutFormShowAtStartup"), Boolean)
        End Get
        Set(value As Boolean)
            Me("shortcutFormShowAtStartup") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("0")> _
    Public Property shortcutsRunTotal() As Long
        Get
            Return CType(Me("shortcutsRunTotal"), Long)
        End Get
        Set(value As Long)
            Me("shortcutsRunTotal") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("0")> _
    Public Property shortcutOboardTotalTimesPresoOpened() As Long
        Get
            Return CType(Me("shortcutOboardTotalTimesPresoOpened"), Long)
        End Get
        Set(value As Long)
            Me("shortcutOboardTotalTimesPresoOpened") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property shortcutsAsXML() As String
        Get
            Return CType(Me("shortcutsAsXML"), String)
        End Get
        Set(value As String)
            Me("shortcutsAsXML") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property functionsUsedAsXML() As String
        Get
            Return CType(Me("functionsUsedAsXML"), String)
        End Get
        Set(value As String)
            Me("functionsUsedAsXML") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property shortcutsUsedAsXML() As String
        Get
            Return CType(Me("shortcutsUsedAsXML"), String)
        End Get
        Set(value As String)
            Me("shortcutsUsedAsXML") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("False")> _
    Public Property shapeToolsPaneFirstDisplayed() As Boolean
        Get
            Return CType(Me("shapeToolsPaneFirstDisplayed"), Boolean)
        End Get
        Set(value As Boolean)
            Me("shapeToolsPaneFirstDisplayed") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("Yellow")> _
    Public Property stickyNoteBackgroundColor() As Color
        Get
            Return CType(Me("stickyNoteBackgroundColor"), Color)
        End Get
        Set(value As Color)
            Me("stickyNoteBackgroundColor") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("reset")> _
    Public Property stickyNoteInitials() As String
        Get
            Return CType(Me("stickyNoteInitials"), String)
        End Get
        Set(value As String)
            Me("stickyNoteInitials") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("dd-MMM-yy")> _
    Public Property stickyNoteDateFormat() As String
        Get
            Return CType(Me("stickyNoteDateFormat"), String)
        End Get
        Set(value As String)
            Me("stickyNoteDateFormat") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("Black")> _
    Public Property stickyNoteFontColor() As Color
        Get
            Return CType(Me("stickyNoteFontColor"), Color)
        End Get
        Set(value As Color)
            Me("stickyNoteFontColor") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("False")> _
    Public Property shortcutsInitiated() As Boolean
        Get
            Return CType(Me("shortcutsInitiated"), Boolean)
        End Get
        Set(value As Boolean)
            Me("shortcutsInitiated") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("False")> _
    Public Property galleryUseSourceFormatting() As Boolean
        Get
            Return CType(Me("galleryUseSourceFormatting"), Boolean)
        End Get
        Set(value As Boolean)
            Me("galleryUseSourceFormatting") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("0")> _
    Public Property bulkDefaultImageType() As Integer
        Get
            Return CType(Me("bulkDefaultImageType"), Integer)
        End Get
        Set(value As Integer)
            Me("bulkDefaultImageType") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property galleryFilterListJson() As String
        Get
            Return CType(Me("galleryFilterListJson"), String)
        End Get
        Set(value As String)
            Me("galleryFilterListJson") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("False")> _
    Public Property galleryFilterListSelectAll() As Boolean
        Get
            Return CType(Me("galleryFilterListSelectAll"), Boolean)
        End Get
        Set(value As Boolean)
            Me("galleryFilterListSelectAll") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("false")> _
    Public Property AlignShapesOverrideToFirstSelected() As String
        Get
            Return CType(Me("AlignShapesOverrideToFirstSelected"), String)
        End Get
        Set(value As String)
            Me("AlignShapesOverrideToFirstSelected") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property galleryLastSyncFileListJson() As String
        Get
            Return CType(Me("galleryLastSyncFileListJson"), String)
        End Get
        Set(value As String)
            Me("galleryLastSyncFileListJson") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "<ArrayOfString xmlns:xsi=""http://www.w3.o" & _
        "rg/2001/XMLSchema-instance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema"" />")> _
    Public Property gallerySearchHistory() As Specialized.StringCollection
        Get
            Return CType(Me("gallerySearchHistory"), Specialized.StringCollection)
        End Get
        Set(value As Specialized.StringCollection)
            Me("gallerySearchHistory") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "<ArrayOfString xmlns:xsi=""http://www.w3.o" & _
        "rg/2001/XMLSchema-instance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema"" />")> _
    Public Property gallerySearchUnused() As Specialized.StringCollection
        Get
            Return CType(Me("gallerySearchUnused"), Specialized.StringCollection)
        End Get
        Set(value As Specialized.StringCollection)
            Me("gallerySearchUnused") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "<ArrayOfString xmlns:xsi=""http://www.w3.o" & _
        "rg/2001/XMLSchema-instance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema"" />")> _
    Public Property gallerySearchUsed() As Specialized.StringCollection
        Get
            Return CType(Me("gallerySearchUsed"), Specialized.StringCollection)
        End Get
        Set(value As Specialized.StringCollection)
            Me("gallerySearchUsed") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("False")> _
    Public Property galleryPPPAlertNew() As Boolean
        Get
            Return CType(Me("galleryPPPAlertNew"), Boolean)
        End Get
        Set(value As Boolean)
            Me("galleryPPPAlertNew") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("False")> _
    Public Property galleryPPPAlertChanges() As Boolean
        Get
            Return CType(Me("galleryPPPAlertChanges"), Boolean)
        End Get
        Set(value As Boolean)
            Me("galleryPPPAlertChanges") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Property galleryPPPAlertLastCheckedUTC() As Date
        Get
            Return CType(Me("galleryPPPAlertLastCheckedUTC"), Date)
        End Get
        Set(value As Date)
            Me("galleryPPPAlertLastCheckedUTC") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("24")> _
    Public Property galleryPPPAlertMinCheckPeriod() As Integer
        Get
            Return CType(Me("galleryPPPAlertMinCheckPeriod"), Integer)
        End Get
        Set(value As Integer)
            Me("galleryPPPAlertMinCheckPeriod") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("True")> _
    Public Property galleryPPPAlert() As Boolean
        Get
            Return CType(Me("galleryPPPAlert"), Boolean)
        End Get
        Set(value As Boolean)
            Me("galleryPPPAlert") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Property galleryPPPAlertLastNotificationActionedUTC() As Date
        Get
            Return CType(Me("galleryPPPAlertLastNotificationActionedUTC"), Date)
        End Get
        Set(value As Date)
            Me("galleryPPPAlertLastNotificationActionedUTC") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Property galleryPPPAlertLastDownloadCompleteUTC() As Date
        Get
            Return CType(Me("galleryPPPAlertLastDownloadCompleteUTC"), Date)
        End Get
        Set(value As Date)
            Me("galleryPPPAlertLastDownloadCompleteUTC") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property galleryPPPFileHash() As String
        Get
            Return CType(Me("galleryPPPFileHash"), String)
        End Get
        Set(value As String)
            Me("galleryPPPFileHash") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property galleryFilesLoadedJson() As String
        Get
            Return CType(Me("galleryFilesLoadedJson"), String)
        End Get
        Set(value As String)
            Me("galleryFilesLoadedJson") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Property templatePinnedItemsList() As Specialized.StringCollection
        Get
            Return CType(Me("templatePinnedItemsList"), Specialized.StringCollection)
        End Get
        Set(value As Specialized.StringCollection)
            Me("templatePinnedItemsList") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Property templateRecentItems() As Specialized.StringCollection
        Get
            Return CType(Me("templateRecentItems"), Specialized.StringCollection)
        End Get
        Set(value As Specialized.StringCollection)
            Me("templateRecentItems") = value
        End Set
    End Property
End Class
