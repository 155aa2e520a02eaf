Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "17.14.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
        
#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
    Private Shared addedHandler As Boolean

    Private Shared addedHandlerLockObject As New Object

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(sender As Global.System.Object, e As Global.System.EventArgs)
        If My.Application.SaveMySettingsOnExit Then
            My.Settings.Save()
        End If
    End Sub
#End If
#End Region
        
        'Mono's settings provider writes a setting that was not changed as an empty value: each is written as itself.
        Private Sub WriteEachAsItself(sender As Object, e As Global.System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            For Each p As Global.System.Configuration.SettingsProperty In Me.Properties
                Me(p.Name) = Me(p.Name)
            Next
        End Sub
        
        Public Shared ReadOnly Property [Default]() As MySettings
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
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("www.vendor.example")>  _
        Public ReadOnly Property websiteURL() As String
            Get
                Return CType(Me("websiteURL"),String)
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Username() As String
            Get
                Return CType(Me("Username"),String)
            End Get
            Set
                Me("Username") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Enddate() As String
            Get
                Return CType(Me("Enddate"),String)
            End Get
            Set
                Me("Enddate") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Licencekey() As String
            Get
                Return CType(Me("Licencekey"),String)
            End Get
            Set
                Me("Licencekey") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Checkcode() As String
            Get
                Return CType(Me("Checkcode"),String)
            End Get
            Set
                Me("Checkcode") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property Licencetype() As Integer
            Get
                Return CType(Me("Licencetype"),Integer)
            End Get
            Set
                Me("Licencetype") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Off")>  _
        Public Property FooterMode() As String
            Get
                Return CType(Me("FooterMode"),String)
            End Get
            Set
                Me("FooterMode") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Center")>  _
        Public Property VerticalMode() As String
            Get
                Return CType(Me("VerticalMode"),String)
            End Get
            Set
                Me("VerticalMode") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Center")>  _
        Public Property HorizontalMode() As String
            Get
                Return CType(Me("HorizontalMode"),String)
            End Get
            Set
                Me("HorizontalMode") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Arial")>  _
        Public Property BulletFont() As String
            Get
                Return CType(Me("BulletFont"),String)
            End Get
            Set
                Me("BulletFont") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property BulletSize() As String
            Get
                Return CType(Me("BulletSize"),String)
            End Get
            Set
                Me("BulletSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property BulletColor() As String
            Get
                Return CType(Me("BulletColor"),String)
            End Get
            Set
                Me("BulletColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("8226")>  _
        Public Property BulletCharacter() As String
            Get
                Return CType(Me("BulletCharacter"),String)
            End Get
            Set
                Me("BulletCharacter") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Wingdings")>  _
        Public Property TickFont() As String
            Get
                Return CType(Me("TickFont"),String)
            End Get
            Set
                Me("TickFont") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1.5")>  _
        Public Property TickSize() As String
            Get
                Return CType(Me("TickSize"),String)
            End Get
            Set
                Me("TickSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("-12205562")>  _
        Public Property TickColor() As String
            Get
                Return CType(Me("TickColor"),String)
            End Get
            Set
                Me("TickColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("252")>  _
        Public Property TickCharacter() As String
            Get
                Return CType(Me("TickCharacter"),String)
            End Get
            Set
                Me("TickCharacter") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Wingdings")>  _
        Public Property CrossFont() As String
            Get
                Return CType(Me("CrossFont"),String)
            End Get
            Set
                Me("CrossFont") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1.5")>  _
        Public Property CrossSize() As String
            Get
                Return CType(Me("CrossSize"),String)
            End Get
            Set
                Me("CrossSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("-65536")>  _
        Public Property CrossColor() As Integer
            Get
                Return CType(Me("CrossColor"),Integer)
            End Get
            Set
                Me("CrossColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("251")>  _
        Public Property CrossCharacter() As String
            Get
                Return CType(Me("CrossCharacter"),String)
            End Get
            Set
                Me("CrossCharacter") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Arial")>  _
        Public Property FooterFont() As String
            Get
                Return CType(Me("FooterFont"),String)
            End Get
            Set
                Me("FooterFont") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("7")>  _
        Public Property FooterSize() As String
            Get
                Return CType(Me("FooterSize"),String)
            End Get
            Set
                Me("FooterSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("8421504")>  _
        Public Property FooterColor() As String
            Get
                Return CType(Me("FooterColor"),String)
            End Get
            Set
                Me("FooterColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("36")>  _
        Public Property FooterOffsetX() As Integer
            Get
                Return CType(Me("FooterOffsetX"),Integer)
            End Get
            Set
                Me("FooterOffsetX") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("13")>  _
        Public Property FooterOffsetY() As Integer
            Get
                Return CType(Me("FooterOffsetY"),Integer)
            End Get
            Set
                Me("FooterOffsetY") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property CreateLogs() As Boolean
            Get
                Return CType(Me("CreateLogs"),Boolean)
            End Get
            Set
                Me("CreateLogs") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property CheckNewVersions() As Boolean
            Get
                Return CType(Me("CheckNewVersions"),Boolean)
            End Get
            Set
                Me("CheckNewVersions") = value
            End Set
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("error.alert@vendor.example")>  _
        Public ReadOnly Property ExtEmailContact() As String
            Get
                Return CType(Me("ExtEmailContact"),String)
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ShowErrors() As Boolean
            Get
                Return CType(Me("ShowErrors"),Boolean)
            End Get
            Set
                Me("ShowErrors") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("-16777216")>  _
        Public Property TableHeaderUnderlineColor() As Integer
            Get
                Return CType(Me("TableHeaderUnderlineColor"),Integer)
            End Get
            Set
                Me("TableHeaderUnderlineColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("-16759041")>  _
        Public Property TableFirstColumnColor() As Integer
            Get
                Return CType(Me("TableFirstColumnColor"),Integer)
            End Get
            Set
                Me("TableFirstColumnColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0.04")>  _
        Public Property camouflageTransparency() As Single
            Get
                Return CType(Me("camouflageTransparency"),Single)
            End Get
            Set
                Me("camouflageTransparency") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("FooterSimple")>  _
        Public Property footerName() As String
            Get
                Return CType(Me("footerName"),String)
            End Get
            Set
                Me("footerName") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property lastCheck() As Date
            Get
                Return CType(Me("lastCheck"),Date)
            End Get
            Set
                Me("lastCheck") = value
            End Set
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("24")>  _
        Public ReadOnly Property checkUpdatePeriod() As Integer
            Get
                Return CType(Me("checkUpdatePeriod"),Integer)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("12")>  _
        Public ReadOnly Property checkValidity() As Integer
            Get
                Return CType(Me("checkValidity"),Integer)
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property lastValidityCheck() As Date
            Get
                Return CType(Me("lastValidityCheck"),Date)
            End Get
            Set
                Me("lastValidityCheck") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property lastPageCheck() As Date
            Get
                Return CType(Me("lastPageCheck"),Date)
            End Get
            Set
                Me("lastPageCheck") = value
            End Set
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("87")>  _
        Public ReadOnly Property checkPage() As Integer
            Get
                Return CType(Me("checkPage"),Integer)
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Small Icons")>  _
        Public Property taskPaneIcons() As String
            Get
                Return CType(Me("taskPaneIcons"),String)
            End Get
            Set
                Me("taskPaneIcons") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0, 0, 236")>  _
        Public Property galleryToolsPaneSize() As Global.System.Drawing.Rectangle
            Get
                Return CType(Me("galleryToolsPaneSize"),Global.System.Drawing.Rectangle)
            End Get
            Set
                Me("galleryToolsPaneSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("msoCTPDockPositionRight")>  _
        Public Property galleryToolsDockPosition() As Global.NetOffice.OfficeApi.Enums.MsoCTPDockPosition
            Get
                Return CType(Me("galleryToolsDockPosition"),Global.NetOffice.OfficeApi.Enums.MsoCTPDockPosition)
            End Get
            Set
                Me("galleryToolsDockPosition") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property lastUL() As Date
            Get
                Return CType(Me("lastUL"),Date)
            End Get
            Set
                Me("lastUL") = value
            End Set
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("42")>  _
        Public ReadOnly Property checkUL() As Integer
            Get
                Return CType(Me("checkUL"),Integer)
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property mustUpgrade() As Boolean
            Get
                Return CType(Me("mustUpgrade"),Boolean)
            End Get
            Set
                Me("mustUpgrade") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property enableGallery() As Boolean
            Get
                Return CType(Me("enableGallery"),Boolean)
            End Get
            Set
                Me("enableGallery") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property logDebugs() As Boolean
            Get
                Return CType(Me("logDebugs"),Boolean)
            End Get
            Set
                Me("logDebugs") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property validLicense() As Boolean
            Get
                Return CType(Me("validLicense"),Boolean)
            End Get
            Set
                Me("validLicense") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property versionUploadedOnInstall() As String
            Get
                Return CType(Me("versionUploadedOnInstall"),String)
            End Get
            Set
                Me("versionUploadedOnInstall") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property prodCode() As Integer
            Get
                Return CType(Me("prodCode"),Integer)
            End Get
            Set
                Me("prodCode") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("24")>  _
        Public Property firstTitleFontSize() As String
            Get
                Return CType(Me("firstTitleFontSize"),String)
            End Get
            Set
                Me("firstTitleFontSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("16")>  _
        Public Property restTitleFontSize() As String
            Get
                Return CType(Me("restTitleFontSize"),String)
            End Get
            Set
                Me("restTitleFontSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property firstTitleBold() As Boolean
            Get
                Return CType(Me("firstTitleBold"),Boolean)
            End Get
            Set
                Me("firstTitleBold") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property restTitleBold() As Boolean
            Get
                Return CType(Me("restTitleBold"),Boolean)
            End Get
            Set
                Me("restTitleBold") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property lastCorpGalleryServerCheck() As Date
            Get
                Return CType(Me("lastCorpGalleryServerCheck"),Date)
            End Get
            Set
                Me("lastCorpGalleryServerCheck") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property checkCorpGalleryServer() As Boolean
            Get
                Return CType(Me("checkCorpGalleryServer"),Boolean)
            End Get
            Set
                Me("checkCorpGalleryServer") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("168")>  _
        Public Property checkCorpGalleryServerHours() As Integer
            Get
                Return CType(Me("checkCorpGalleryServerHours"),Integer)
            End Get
            Set
                Me("checkCorpGalleryServerHours") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property lastCorpGalleryFileSave() As Date
            Get
                Return CType(Me("lastCorpGalleryFileSave"),Date)
            End Get
            Set
                Me("lastCorpGalleryFileSave") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property corpGalleryServerLocation() As String
            Get
                Return CType(Me("corpGalleryServerLocation"),String)
            End Get
            Set
                Me("corpGalleryServerLocation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property showCorpGalleryMsg() As Boolean
            Get
                Return CType(Me("showCorpGalleryMsg"),Boolean)
            End Get
            Set
                Me("showCorpGalleryMsg") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property galleryAdministrator() As Boolean
            Get
                Return CType(Me("galleryAdministrator"),Boolean)
            End Get
            Set
                Me("galleryAdministrator") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property updatesFromCorpIT() As Boolean
            Get
                Return CType(Me("updatesFromCorpIT"),Boolean)
            End Get
            Set
                Me("updatesFromCorpIT") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property proxyu() As String
            Get
                Return CType(Me("proxyu"),String)
            End Get
            Set
                Me("proxyu") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property proxyp() As String
            Get
                Return CType(Me("proxyp"),String)
            End Get
            Set
                Me("proxyp") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property proxyd() As String
            Get
                Return CType(Me("proxyd"),String)
            End Get
            Set
                Me("proxyd") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property proxyr() As Boolean
            Get
                Return CType(Me("proxyr"),Boolean)
            End Get
            Set
                Me("proxyr") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property checksum() As String
            Get
                Return CType(Me("checksum"),String)
            End Get
            Set
                Me("checksum") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property configXMLlastUpdated() As Date
            Get
                Return CType(Me("configXMLlastUpdated"),Date)
            End Get
            Set
                Me("configXMLlastUpdated") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property logAction() As Boolean
            Get
                Return CType(Me("logAction"),Boolean)
            End Get
            Set
                Me("logAction") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property logConfig() As Boolean
            Get
                Return CType(Me("logConfig"),Boolean)
            End Get
            Set
                Me("logConfig") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property logConnect() As Boolean
            Get
                Return CType(Me("logConnect"),Boolean)
            End Get
            Set
                Me("logConnect") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property logEvents() As Boolean
            Get
                Return CType(Me("logEvents"),Boolean)
            End Get
            Set
                Me("logEvents") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property logLicense() As Boolean
            Get
                Return CType(Me("logLicense"),Boolean)
            End Get
            Set
                Me("logLicense") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property logRibbon() As Boolean
            Get
                Return CType(Me("logRibbon"),Boolean)
            End Get
            Set
                Me("logRibbon") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property logShapeGallery() As Boolean
            Get
                Return CType(Me("logShapeGallery"),Boolean)
            End Get
            Set
                Me("logShapeGallery") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property logUpgrade() As Boolean
            Get
                Return CType(Me("logUpgrade"),Boolean)
            End Get
            Set
                Me("logUpgrade") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property logWeb() As Boolean
            Get
                Return CType(Me("logWeb"),Boolean)
            End Get
            Set
                Me("logWeb") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property logAll() As Boolean
            Get
                Return CType(Me("logAll"),Boolean)
            End Get
            Set
                Me("logAll") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property logSettings() As Boolean
            Get
                Return CType(Me("logSettings"),Boolean)
            End Get
            Set
                Me("logSettings") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property logTest() As Boolean
            Get
                Return CType(Me("logTest"),Boolean)
            End Get
            Set
                Me("logTest") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property selectedGallery() As String
            Get
                Return CType(Me("selectedGallery"),String)
            End Get
            Set
                Me("selectedGallery") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property autoActivationFailures() As Integer
            Get
                Return CType(Me("autoActivationFailures"),Integer)
            End Get
            Set
                Me("autoActivationFailures") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property lastSplashDisplay() As Date
            Get
                Return CType(Me("lastSplashDisplay"),Date)
            End Get
            Set
                Me("lastSplashDisplay") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property lastUpgradeNotice() As Date
            Get
                Return CType(Me("lastUpgradeNotice"),Date)
            End Get
            Set
                Me("lastUpgradeNotice") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property toolStripBetaMsgShown() As Boolean
            Get
                Return CType(Me("toolStripBetaMsgShown"),Boolean)
            End Get
            Set
                Me("toolStripBetaMsgShown") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("msoCTPDockPositionRight")>  _
        Public Property colorToolsDockPosition() As Global.NetOffice.OfficeApi.Enums.MsoCTPDockPosition
            Get
                Return CType(Me("colorToolsDockPosition"),Global.NetOffice.OfficeApi.Enums.MsoCTPDockPosition)
            End Get
            Set
                Me("colorToolsDockPosition") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0, 0, 93")>  _
        Public Property colorToolsPaneSize() As Global.System.Drawing.Rectangle
            Get
                Return CType(Me("colorToolsPaneSize"),Global.System.Drawing.Rectangle)
            End Get
            Set
                Me("colorToolsPaneSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("msoCTPDockPositionLeft")>  _
        Public Property shapeToolsDockPosition() As Global.NetOffice.OfficeApi.Enums.MsoCTPDockPosition
            Get
                Return CType(Me("shapeToolsDockPosition"),Global.NetOffice.OfficeApi.Enums.MsoCTPDockPosition)
            End Get
            Set
                Me("shapeToolsDockPosition") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0, 116, 183")>  _
        Public Property shapeToolsPaneSize() As Global.System.Drawing.Rectangle
            Get
                Return CType(Me("shapeToolsPaneSize"),Global.System.Drawing.Rectangle)
            End Get
            Set
                Me("shapeToolsPaneSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property colorToolsPaneShow() As Boolean
            Get
                Return CType(Me("colorToolsPaneShow"),Boolean)
            End Get
            Set
                Me("colorToolsPaneShow") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property shapeToolsPaneShow() As Boolean
            Get
                Return CType(Me("shapeToolsPaneShow"),Boolean)
            End Get
            Set
                Me("shapeToolsPaneShow") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property galleryToolsPaneShow() As Boolean
            Get
                Return CType(Me("galleryToolsPaneShow"),Boolean)
            End Get
            Set
                Me("galleryToolsPaneShow") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property shapeToolsPaneShowableView() As Boolean
            Get
                Return CType(Me("shapeToolsPaneShowableView"),Boolean)
            End Get
            Set
                Me("shapeToolsPaneShowableView") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property galleryToolsPaneShowableView() As Boolean
            Get
                Return CType(Me("galleryToolsPaneShowableView"),Boolean)
            End Get
            Set
                Me("galleryToolsPaneShowableView") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property colorToolsPaneShowableView() As String
            Get
                Return CType(Me("colorToolsPaneShowableView"),String)
            End Get
            Set
                Me("colorToolsPaneShowableView") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property bulletsSaved() As Integer
            Get
                Return CType(Me("bulletsSaved"),Integer)
            End Get
            Set
                Me("bulletsSaved") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property lastExpiredCheck() As Date
            Get
                Return CType(Me("lastExpiredCheck"),Date)
            End Get
            Set
                Me("lastExpiredCheck") = value
            End Set
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("7")>  _
        Public ReadOnly Property expiredRecheckPeriod() As Integer
            Get
                Return CType(Me("expiredRecheckPeriod"),Integer)
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property lastPreexpiredCheck() As Date
            Get
                Return CType(Me("lastPreexpiredCheck"),Date)
            End Get
            Set
                Me("lastPreexpiredCheck") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property preexpiredRecheckPeriod() As Integer
            Get
                Return CType(Me("preexpiredRecheckPeriod"),Integer)
            End Get
            Set
                Me("preexpiredRecheckPeriod") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property lastLicenseXMLdate() As Date
            Get
                Return CType(Me("lastLicenseXMLdate"),Date)
            End Get
            Set
                Me("lastLicenseXMLdate") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("125")>  _
        Public Property noFlyZoneTopOffset() As Single
            Get
                Return CType(Me("noFlyZoneTopOffset"),Single)
            End Get
            Set
                Me("noFlyZoneTopOffset") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("35")>  _
        Public Property noFlyZoneLeftOffset() As Single
            Get
                Return CType(Me("noFlyZoneLeftOffset"),Single)
            End Get
            Set
                Me("noFlyZoneLeftOffset") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("20")>  _
        Public Property noFlyZoneBottomOffset() As Single
            Get
                Return CType(Me("noFlyZoneBottomOffset"),Single)
            End Get
            Set
                Me("noFlyZoneBottomOffset") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("35")>  _
        Public Property noFlyZoneRightOffset() As Single
            Get
                Return CType(Me("noFlyZoneRightOffset"),Single)
            End Get
            Set
                Me("noFlyZoneRightOffset") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("255")>  _
        Public Property noFlyZoneColorR() As Integer
            Get
                Return CType(Me("noFlyZoneColorR"),Integer)
            End Get
            Set
                Me("noFlyZoneColorR") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("124")>  _
        Public Property noFlyZoneColorG() As Integer
            Get
                Return CType(Me("noFlyZoneColorG"),Integer)
            End Get
            Set
                Me("noFlyZoneColorG") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("128")>  _
        Public Property noFlyZoneColorB() As Integer
            Get
                Return CType(Me("noFlyZoneColorB"),Integer)
            End Get
            Set
                Me("noFlyZoneColorB") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property bullets() As String
            Get
                Return CType(Me("bullets"),String)
            End Get
            Set
                Me("bullets") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("msoLineSolid")>  _
        Public Property lastDashStyle() As Global.NetOffice.OfficeApi.Enums.MsoLineDashStyle
            Get
                Return CType(Me("lastDashStyle"),Global.NetOffice.OfficeApi.Enums.MsoLineDashStyle)
            End Get
            Set
                Me("lastDashStyle") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property defaultPPPTab() As Boolean
            Get
                Return CType(Me("defaultPPPTab"),Boolean)
            End Get
            Set
                Me("defaultPPPTab") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property contextSensitiveButtonEnabled() As Boolean
            Get
                Return CType(Me("contextSensitiveButtonEnabled"),Boolean)
            End Get
            Set
                Me("contextSensitiveButtonEnabled") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property PanelVisible() As Boolean
            Get
                Return CType(Me("PanelVisible"),Boolean)
            End Get
            Set
                Me("PanelVisible") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Medium")>  _
        Public Property PanelIconsSize() As Global.QuaveVan.GUI.PanelIconsSizes
            Get
                Return CType(Me("PanelIconsSize"),Global.QuaveVan.GUI.PanelIconsSizes)
            End Get
            Set
                Me("PanelIconsSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property FillAndOutlineTogether() As Boolean
            Get
                Return CType(Me("FillAndOutlineTogether"),Boolean)
            End Get
            Set
                Me("FillAndOutlineTogether") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Margins() As Global.QuaveVan.Margins.BL.MarginsSettings
            Get
                Return CType(Me("Margins"),Global.QuaveVan.Margins.BL.MarginsSettings)
            End Get
            Set
                Me("Margins") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property CustomMargins() As Global.QuaveVan.Margins.BL.Margins
            Get
                Return CType(Me("CustomMargins"),Global.QuaveVan.Margins.BL.Margins)
            End Get
            Set
                Me("CustomMargins") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property AutoSavePalette() As Boolean
            Get
                Return CType(Me("AutoSavePalette"),Boolean)
            End Get
            Set
                Me("AutoSavePalette") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Palette() As String
            Get
                Return CType(Me("Palette"),String)
            End Get
            Set
                Me("Palette") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("msoCTPDockPositionRight")>  _
        Public Property PanelPosition() As String
            Get
                Return CType(Me("PanelPosition"),String)
            End Get
            Set
                Me("PanelPosition") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Letter Pro Layout")>  _
        Public Property galleryToDefault() As String
            Get
                Return CType(Me("galleryToDefault"),String)
            End Get
            Set
                Me("galleryToDefault") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property useServerSideVersionChecks() As Boolean
            Get
                Return CType(Me("useServerSideVersionChecks"),Boolean)
            End Get
            Set
                Me("useServerSideVersionChecks") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property functionsUsed() As Integer
            Get
                Return CType(Me("functionsUsed"),Integer)
            End Get
            Set
                Me("functionsUsed") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property firstUse() As Date
            Get
                Return CType(Me("firstUse"),Date)
            End Get
            Set
                Me("firstUse") = value
            End Set
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public ReadOnly Property minTime() As Integer
            Get
                Return CType(Me("minTime"),Integer)
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10")>  _
        Public Property minUsage() As Integer
            Get
                Return CType(Me("minUsage"),Integer)
            End Get
            Set
                Me("minUsage") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property trial() As Boolean
            Get
                Return CType(Me("trial"),Boolean)
            End Get
            Set
                Me("trial") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property discountOffered() As Boolean
            Get
                Return CType(Me("discountOffered"),Boolean)
            End Get
            Set
                Me("discountOffered") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("4")>  _
        Public Property ShapeToolsIconsSize() As Global.QuaveVan.GUI.PanelIconsSizes
            Get
                Return CType(Me("ShapeToolsIconsSize"),Global.QuaveVan.GUI.PanelIconsSizes)
            End Get
            Set
                Me("ShapeToolsIconsSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property promptForUpdates() As Boolean
            Get
                Return CType(Me("promptForUpdates"),Boolean)
            End Get
            Set
                Me("promptForUpdates") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property changeFontWhenSettingBullets() As Boolean
            Get
                Return CType(Me("changeFontWhenSettingBullets"),Boolean)
            End Get
            Set
                Me("changeFontWhenSettingBullets") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0.25")>  _
        Public Property lastLineWeight() As Single
            Get
                Return CType(Me("lastLineWeight"),Single)
            End Get
            Set
                Me("lastLineWeight") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("msoCTPDockPositionRight")>  _
        Public Property chartToolsDockPosition() As Global.NetOffice.OfficeApi.Enums.MsoCTPDockPosition
            Get
                Return CType(Me("chartToolsDockPosition"),Global.NetOffice.OfficeApi.Enums.MsoCTPDockPosition)
            End Get
            Set
                Me("chartToolsDockPosition") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property chartToolsPaneShow() As Boolean
            Get
                Return CType(Me("chartToolsPaneShow"),Boolean)
            End Get
            Set
                Me("chartToolsPaneShow") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property chartToolsPaneShowableView() As Boolean
            Get
                Return CType(Me("chartToolsPaneShowableView"),Boolean)
            End Get
            Set
                Me("chartToolsPaneShowableView") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0, 0, 100")>  _
        Public Property chartToolsPaneSize() As Global.System.Drawing.Rectangle
            Get
                Return CType(Me("chartToolsPaneSize"),Global.System.Drawing.Rectangle)
            End Get
            Set
                Me("chartToolsPaneSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("auto")>  _
        Public Property emailMethod() As String
            Get
                Return CType(Me("emailMethod"),String)
            End Get
            Set
                Me("emailMethod") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property enableShortcuts() As Boolean
            Get
                Return CType(Me("enableShortcuts"),Boolean)
            End Get
            Set
                Me("enableShortcuts") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property shortcutFormShowAtStartup() As Boolean
            Get
                Return CType(Me("shortcutFormShowAtStartup"),Boolean)
            End Get
            Set
                Me("shortcutFormShowAtStartup") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property shortcutsRunTotal() As Long
            Get
                Return CType(Me("shortcutsRunTotal"),Long)
            End Get
            Set
                Me("shortcutsRunTotal") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property shortcutOboardTotalTimesPresoOpened() As Long
            Get
                Return CType(Me("shortcutOboardTotalTimesPresoOpened"),Long)
            End Get
            Set
                Me("shortcutOboardTotalTimesPresoOpened") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property shortcutsAsXML() As String
            Get
                Return CType(Me("shortcutsAsXML"),String)
            End Get
            Set
                Me("shortcutsAsXML") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property functionsUsedAsXML() As String
            Get
                Return CType(Me("functionsUsedAsXML"),String)
            End Get
            Set
                Me("functionsUsedAsXML") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property shortcutsUsedAsXML() As String
            Get
                Return CType(Me("shortcutsUsedAsXML"),String)
            End Get
            Set
                Me("shortcutsUsedAsXML") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property shapeToolsPaneFirstDisplayed() As Boolean
            Get
                Return CType(Me("shapeToolsPaneFirstDisplayed"),Boolean)
            End Get
            Set
                Me("shapeToolsPaneFirstDisplayed") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("255, 255, 137")>  _
        Public Property stickyNoteBackgroundColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("stickyNoteBackgroundColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("stickyNoteBackgroundColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("reset")>  _
        Public Property stickyNoteInitials() As String
            Get
                Return CType(Me("stickyNoteInitials"),String)
            End Get
            Set
                Me("stickyNoteInitials") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("dd-MMM-yy")>  _
        Public Property stickyNoteDateFormat() As String
            Get
                Return CType(Me("stickyNoteDateFormat"),String)
            End Get
            Set
                Me("stickyNoteDateFormat") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Black")>  _
        Public Property stickyNoteFontColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("stickyNoteFontColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("stickyNoteFontColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property shortcutsInitiated() As Boolean
            Get
                Return CType(Me("shortcutsInitiated"),Boolean)
            End Get
            Set
                Me("shortcutsInitiated") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property galleryUseSourceFormatting() As Boolean
            Get
                Return CType(Me("galleryUseSourceFormatting"),Boolean)
            End Get
            Set
                Me("galleryUseSourceFormatting") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property bulkDefaultImageType() As Integer
            Get
                Return CType(Me("bulkDefaultImageType"),Integer)
            End Get
            Set
                Me("bulkDefaultImageType") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property galleryFilterListJson() As String
            Get
                Return CType(Me("galleryFilterListJson"),String)
            End Get
            Set
                Me("galleryFilterListJson") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property galleryFilterListSelectAll() As Boolean
            Get
                Return CType(Me("galleryFilterListSelectAll"),Boolean)
            End Get
            Set
                Me("galleryFilterListSelectAll") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("false")>  _
        Public Property AlignShapesOverrideToFirstSelected() As String
            Get
                Return CType(Me("AlignShapesOverrideToFirstSelected"),String)
            End Get
            Set
                Me("AlignShapesOverrideToFirstSelected") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property galleryLastSyncFileListJson() As String
            Get
                Return CType(Me("galleryLastSyncFileListJson"),String)
            End Get
            Set
                Me("galleryLastSyncFileListJson") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "<ArrayOfString xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema"" />")>  _
        Public Property gallerySearchHistory() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("gallerySearchHistory"),Global.System.Collections.Specialized.StringCollection)
            End Get
            Set
                Me("gallerySearchHistory") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "<ArrayOfString xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema"" />")>  _
        Public Property gallerySearchUnused() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("gallerySearchUnused"),Global.System.Collections.Specialized.StringCollection)
            End Get
            Set
                Me("gallerySearchUnused") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "<ArrayOfString xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema"" />")>  _
        Public Property gallerySearchUsed() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("gallerySearchUsed"),Global.System.Collections.Specialized.StringCollection)
            End Get
            Set
                Me("gallerySearchUsed") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property galleryPPPAlertNew() As Boolean
            Get
                Return CType(Me("galleryPPPAlertNew"),Boolean)
            End Get
            Set
                Me("galleryPPPAlertNew") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property galleryPPPAlertChanges() As Boolean
            Get
                Return CType(Me("galleryPPPAlertChanges"),Boolean)
            End Get
            Set
                Me("galleryPPPAlertChanges") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property galleryPPPAlertLastCheckedUTC() As Date
            Get
                Return CType(Me("galleryPPPAlertLastCheckedUTC"),Date)
            End Get
            Set
                Me("galleryPPPAlertLastCheckedUTC") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("164")>  _
        Public Property galleryPPPAlertMinCheckPeriod() As Integer
            Get
                Return CType(Me("galleryPPPAlertMinCheckPeriod"),Integer)
            End Get
            Set
                Me("galleryPPPAlertMinCheckPeriod") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property galleryPPPAlert() As Boolean
            Get
                Return CType(Me("galleryPPPAlert"),Boolean)
            End Get
            Set
                Me("galleryPPPAlert") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property galleryPPPAlertLastNotificationActionedUTC() As Date
            Get
                Return CType(Me("galleryPPPAlertLastNotificationActionedUTC"),Date)
            End Get
            Set
                Me("galleryPPPAlertLastNotificationActionedUTC") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property galleryPPPAlertLastDownloadCompleteUTC() As Date
            Get
                Return CType(Me("galleryPPPAlertLastDownloadCompleteUTC"),Date)
            End Get
            Set
                Me("galleryPPPAlertLastDownloadCompleteUTC") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property galleryPPPFileHash() As String
            Get
                Return CType(Me("galleryPPPFileHash"),String)
            End Get
            Set
                Me("galleryPPPFileHash") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property galleryFilesLoadedJson() As String
            Get
                Return CType(Me("galleryFilesLoadedJson"),String)
            End Get
            Set
                Me("galleryFilesLoadedJson") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property templatePinnedItemsList() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("templatePinnedItemsList"),Global.System.Collections.Specialized.StringCollection)
            End Get
            Set
                Me("templatePinnedItemsList") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property templateRecentItems() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("templateRecentItems"),Global.System.Collections.Specialized.StringCollection)
            End Get
            Set
                Me("templateRecentItems") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property upgradePending() As Boolean
            Get
                Return CType(Me("upgradePending"),Boolean)
            End Get
            Set
                Me("upgradePending") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property upgradePendingChanges() As String
            Get
                Return CType(Me("upgradePendingChanges"),String)
            End Get
            Set
                Me("upgradePendingChanges") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property upgradePendingDownloadRetries() As Integer
            Get
                Return CType(Me("upgradePendingDownloadRetries"),Integer)
            End Get
            Set
                Me("upgradePendingDownloadRetries") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property upgradePendingDownloadReset() As Date
            Get
                Return CType(Me("upgradePendingDownloadReset"),Date)
            End Get
            Set
                Me("upgradePendingDownloadReset") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property installedFilesWritable() As Boolean
            Get
                Return CType(Me("installedFilesWritable"),Boolean)
            End Get
            Set
                Me("installedFilesWritable") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property changeBulletLevelsWhenSettingIndents() As Boolean
            Get
                Return CType(Me("changeBulletLevelsWhenSettingIndents"),Boolean)
            End Get
            Set
                Me("changeBulletLevelsWhenSettingIndents") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property msgBoxIndentInterceptShown() As Boolean
            Get
                Return CType(Me("msgBoxIndentInterceptShown"),Boolean)
            End Get
            Set
                Me("msgBoxIndentInterceptShown") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property msgBoxIndentInterceptShowAgain() As Boolean
            Get
                Return CType(Me("msgBoxIndentInterceptShowAgain"),Boolean)
            End Get
            Set
                Me("msgBoxIndentInterceptShowAgain") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property stickyNoteBold() As Integer
            Get
                Return CType(Me("stickyNoteBold"),Integer)
            End Get
            Set
                Me("stickyNoteBold") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property stickyNoteShadow() As Integer
            Get
                Return CType(Me("stickyNoteShadow"),Integer)
            End Get
            Set
                Me("stickyNoteShadow") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Black")>  _
        Public Property stickyNoteLineColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("stickyNoteLineColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("stickyNoteLineColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property stickyNoteLineWidth() As Single
            Get
                Return CType(Me("stickyNoteLineWidth"),Single)
            End Get
            Set
                Me("stickyNoteLineWidth") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("msoShapeFoldedCorner")>  _
        Public Property stickyNoteShapeType() As Global.NetOffice.OfficeApi.Enums.MsoAutoShapeType
            Get
                Return CType(Me("stickyNoteShapeType"),Global.NetOffice.OfficeApi.Enums.MsoAutoShapeType)
            End Get
            Set
                Me("stickyNoteShapeType") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property redoRepeatShortcutEnabled() As Boolean
            Get
                Return CType(Me("redoRepeatShortcutEnabled"),Boolean)
            End Get
            Set
                Me("redoRepeatShortcutEnabled") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property bugCatchBB() As Boolean
            Get
                Return CType(Me("bugCatchBB"),Boolean)
            End Get
            Set
                Me("bugCatchBB") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property bugCatchCC() As Boolean
            Get
                Return CType(Me("bugCatchCC"),Boolean)
            End Get
            Set
                Me("bugCatchCC") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property bugCatchFF() As Boolean
            Get
                Return CType(Me("bugCatchFF"),Boolean)
            End Get
            Set
                Me("bugCatchFF") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property bugCatchHH() As Boolean
            Get
                Return CType(Me("bugCatchHH"),Boolean)
            End Get
            Set
                Me("bugCatchHH") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("12")>  _
        Public Property stickyNoteFontSize() As Single
            Get
                Return CType(Me("stickyNoteFontSize"),Single)
            End Get
            Set
                Me("stickyNoteFontSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("255, 255, 137")>  _
        Public Property stickyNoteBackgroundColor1() As Global.System.Drawing.Color
            Get
                Return CType(Me("stickyNoteBackgroundColor1"),Global.System.Drawing.Color)
            End Get
            Set
                Me("stickyNoteBackgroundColor1") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("255, 192, 255")>  _
        Public Property stickyNoteBackgroundColor2() As Global.System.Drawing.Color
            Get
                Return CType(Me("stickyNoteBackgroundColor2"),Global.System.Drawing.Color)
            End Get
            Set
                Me("stickyNoteBackgroundColor2") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("192, 255, 192")>  _
        Public Property stickyNoteBackgroundColor3() As Global.System.Drawing.Color
            Get
                Return CType(Me("stickyNoteBackgroundColor3"),Global.System.Drawing.Color)
            End Get
            Set
                Me("stickyNoteBackgroundColor3") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("192, 255, 255")>  _
        Public Property stickyNoteBackgroundColor4() As Global.System.Drawing.Color
            Get
                Return CType(Me("stickyNoteBackgroundColor4"),Global.System.Drawing.Color)
            End Get
            Set
                Me("stickyNoteBackgroundColor4") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ribbonIcons() As String
            Get
                Return CType(Me("ribbonIcons"),String)
            End Get
            Set
                Me("ribbonIcons") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property upgrade_3_1_0_1900_SetDefaultUnderlineDone() As Boolean
            Get
                Return CType(Me("upgrade_3_1_0_1900_SetDefaultUnderlineDone"),Boolean)
            End Get
            Set
                Me("upgrade_3_1_0_1900_SetDefaultUnderlineDone") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("{""Stamp1"":{""BackgroundColor"":""Red"",""TextColor"":""White"",""Text"":""Confidential"",""DegreesRotation"":10,""Anchor"":9,""Offset"":{""X"":5,""Y"":5},""BorderColor"":""White"",""BorderStyle"":1,""Border"":0,""FillTransparency"":0,""FontSerialize"":""Arial:14:1""}," & _
            """Stamp2"":{""BackgroundColor"":""White"",""TextColor"":""Red"",""Text"":""Draft"",""DegreesRotation"":10,""Anchor"":9,""Offset"":{""X"":5,""Y"":5},""BorderColor"":""Red"",""BorderStyle"":1,""Border"":0,""FillTransparency"":100,""FontSerialize"":""Arial:14:1""}," & _
            """Stamp3"":{""BackgroundColor"":""255, 140, 85"",""TextColor"":""White"",""Text"":""Work in progress"",""DegreesRotation"":10,""Anchor"":15,""Offset"":{""X"":0,""Y"":0},""BorderColor"":""Black"",""BorderStyle"":1,""Border"":0,""FillTransparency"":0,""FontSerialize"":""Arial:24:0""}," & _
            """Stamp4"":{""BackgroundColor"":""255, 255, 128"",""TextColor"":""Black"",""Text"":""New"",""DegreesRotation"":10,""Anchor"":9,""Offset"":{""X"":5,""Y"":5},""BorderColor"":""Yellow"",""BorderStyle"":1,""Border"":0,""FillTransparency"":0,""FontSerialize"":""Arial:14:0""}," & _
            """Stamp5"":{""BackgroundColor"":""128, 255, 128"",""TextColor"":""Black"",""Text"":""Updated"",""DegreesRotation"":0,""Anchor"":13,""Offset"":{""X"":5,""Y"":5},""BorderColor"":""Green"",""BorderStyle"":1,""Border"":0,""FillTransparency"":0,""FontSerialize"":""Arial:14:0""}," & _
            """Stamp6"":{""BackgroundColor"":""255, 0, 128"",""TextColor"":""White"",""Text"":""Remove"",""DegreesRotation"":0,""Anchor"":15,""Offset"":{""X"":0,""Y"":0},""BorderColor"":""White"",""BorderStyle"":1,""Border"":0,""FillTransparency"":0,""FontSerialize"":""Arial:26:1""}," & _
            """Stamp7"":{""BackgroundColor"":""White"",""TextColor"":""Red"",""Text"":""Out of Date"",""DegreesRotation"":10,""Anchor"":13,""Offset"":{""X"":5,""Y"":25},""BorderColor"":""Red"",""BorderStyle"":1,""Border"":0,""FillTransparency"":100,""FontSerialize"":""Arial:22:1""}," & _
            """Stamp8"":{""BackgroundColor"":""0, 128, 255"",""TextColor"":""White"",""Text"":""On Hold"",""DegreesRotation"":0,""Anchor"":5,""Offset"":{""X"":0,""Y"":0},""BorderColor"":""White"",""BorderStyle"":4,""Border"":-1,""FillTransparency"":0,""FontSerialize"":""Arial:20:0""}}")>  _
        Public Property stampDefaultsv2() As String
            Get
                Return CType(Me("stampDefaultsv2"),String)
            End Get
            Set
                Me("stampDefaultsv2") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property displayUpgradePopup() As Boolean
            Get
                Return CType(Me("displayUpgradePopup"),Boolean)
            End Get
            Set
                Me("displayUpgradePopup") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property promptForShapeLocking() As Boolean
            Get
                Return CType(Me("promptForShapeLocking"),Boolean)
            End Get
            Set
                Me("promptForShapeLocking") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property shortcutKeysConfiguration() As Integer
            Get
                Return CType(Me("shortcutKeysConfiguration"),Integer)
            End Get
            Set
                Me("shortcutKeysConfiguration") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property shortcutKeysConfigurationCydafen() As Integer
            Get
                Return CType(Me("shortcutKeysConfigurationCydafen"),Integer)
            End Get
            Set
                Me("shortcutKeysConfigurationCydafen") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property TemplateLocations() As String
            Get
                Return CType(Me("TemplateLocations"),String)
            End Get
            Set
                Me("TemplateLocations") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("# of ##")>  _
        Public Property slideNumberFormatDefault() As String
            Get
                Return CType(Me("slideNumberFormatDefault"),String)
            End Get
            Set
                Me("slideNumberFormatDefault") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property slideNumberSkipHiddenSlidesDefault() As Boolean
            Get
                Return CType(Me("slideNumberSkipHiddenSlidesDefault"),Boolean)
            End Get
            Set
                Me("slideNumberSkipHiddenSlidesDefault") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property slideNumberAutoUpdate() As Boolean
            Get
                Return CType(Me("slideNumberAutoUpdate"),Boolean)
            End Get
            Set
                Me("slideNumberAutoUpdate") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property slideNumberShowOnTitleDefault() As String
            Get
                Return CType(Me("slideNumberShowOnTitleDefault"),String)
            End Get
            Set
                Me("slideNumberShowOnTitleDefault") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("5")>  _
        Public Property SetGapLastGapValue() As Integer
            Get
                Return CType(Me("SetGapLastGapValue"),Integer)
            End Get
            Set
                Me("SetGapLastGapValue") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property StickyNoteScaleWidth() As Boolean
            Get
                Return CType(Me("StickyNoteScaleWidth"),Boolean)
            End Get
            Set
                Me("StickyNoteScaleWidth") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("HarveyBall25")>  _
        Public Property ShapeFormatLastHarveyBall() As String
            Get
                Return CType(Me("ShapeFormatLastHarveyBall"),String)
            End Get
            Set
                Me("ShapeFormatLastHarveyBall") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("AddStickyNote")>  _
        Public Property ShapeFormatLastStickyNote() As String
            Get
                Return CType(Me("ShapeFormatLastStickyNote"),String)
            End Get
            Set
                Me("ShapeFormatLastStickyNote") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("AddStamp1")>  _
        Public Property ShapeFormatLastStamp() As String
            Get
                Return CType(Me("ShapeFormatLastStamp"),String)
            End Get
            Set
                Me("ShapeFormatLastStamp") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ShapeFormatGroupLayout() As Boolean
            Get
                Return CType(Me("ShapeFormatGroupLayout"),Boolean)
            End Get
            Set
                Me("ShapeFormatGroupLayout") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("{}")>  _
        Public Property ShapeFormatVisibility() As String
            Get
                Return CType(Me("ShapeFormatVisibility"),String)
            End Get
            Set
                Me("ShapeFormatVisibility") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("{}")>  _
        Public Property ShapeFormatLayout() As String
            Get
                Return CType(Me("ShapeFormatLayout"),String)
            End Get
            Set
                Me("ShapeFormatLayout") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ShapeToolsIconsSizeAuto() As Boolean
            Get
                Return CType(Me("ShapeToolsIconsSizeAuto"),Boolean)
            End Get
            Set
                Me("ShapeToolsIconsSizeAuto") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ShapeFormatNewToolbarUpgradeDone() As Boolean
            Get
                Return CType(Me("ShapeFormatNewToolbarUpgradeDone"),Boolean)
            End Get
            Set
                Me("ShapeFormatNewToolbarUpgradeDone") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property SetGapLastGapResize() As Boolean
            Get
                Return CType(Me("SetGapLastGapResize"),Boolean)
            End Get
            Set
                Me("SetGapLastGapResize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ShapeFormatColouriseGroups() As Boolean
            Get
                Return CType(Me("ShapeFormatColouriseGroups"),Boolean)
            End Get
            Set
                Me("ShapeFormatColouriseGroups") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ShapeFormatShowGroupLabels() As Boolean
            Get
                Return CType(Me("ShapeFormatShowGroupLabels"),Boolean)
            End Get
            Set
                Me("ShapeFormatShowGroupLabels") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("InsertRoundedRectangularCallout")>  _
        Public Property ShapeFormatLastCallout() As String
            Get
                Return CType(Me("ShapeFormatLastCallout"),String)
            End Get
            Set
                Me("ShapeFormatLastCallout") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ShapeFormatUpgradePopupNeedsToDisplay() As String
            Get
                Return CType(Me("ShapeFormatUpgradePopupNeedsToDisplay"),String)
            End Get
            Set
                Me("ShapeFormatUpgradePopupNeedsToDisplay") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("HandDrawnCircleRed")>  _
        Public Property ShapeFormatLastHandDrawnShape() As String
            Get
                Return CType(Me("ShapeFormatLastHandDrawnShape"),String)
            End Get
            Set
                Me("ShapeFormatLastHandDrawnShape") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("4")>  _
        Public Property ShapeFormatLastChevronGapHorizontal() As Single
            Get
                Return CType(Me("ShapeFormatLastChevronGapHorizontal"),Single)
            End Get
            Set
                Me("ShapeFormatLastChevronGapHorizontal") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("4")>  _
        Public Property ShapeFormatLastChevronGapVertical() As Single
            Get
                Return CType(Me("ShapeFormatLastChevronGapVertical"),Single)
            End Get
            Set
                Me("ShapeFormatLastChevronGapVertical") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("TextBoxInsert")>  _
        Public Property ShapeFormatLastDrawingShape() As String
            Get
                Return CType(Me("ShapeFormatLastDrawingShape"),String)
            End Get
            Set
                Me("ShapeFormatLastDrawingShape") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("ShapeStraightConnector")>  _
        Public Property ShapeFormatLastDrawingLine() As String
            Get
                Return CType(Me("ShapeFormatLastDrawingLine"),String)
            End Get
            Set
                Me("ShapeFormatLastDrawingLine") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ConfigBlockConnectivity() As Boolean
            Get
                Return CType(Me("ConfigBlockConnectivity"),Boolean)
            End Get
            Set
                Me("ConfigBlockConnectivity") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Small")>  _
        Public Property galleryIconsSize() As Global.QuaveVan.GUI.PanelIconsSizes
            Get
                Return CType(Me("galleryIconsSize"),Global.QuaveVan.GUI.PanelIconsSizes)
            End Get
            Set
                Me("galleryIconsSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property AgendaTitleUseAgendaItems() As Boolean
            Get
                Return CType(Me("AgendaTitleUseAgendaItems"),Boolean)
            End Get
            Set
                Me("AgendaTitleUseAgendaItems") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property AgendaCreateBackupSlides() As Boolean
            Get
                Return CType(Me("AgendaCreateBackupSlides"),Boolean)
            End Get
            Set
                Me("AgendaCreateBackupSlides") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property AgendaCreateSummarySlide() As Boolean
            Get
                Return CType(Me("AgendaCreateSummarySlide"),Boolean)
            End Get
            Set
                Me("AgendaCreateSummarySlide") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property AgendaShowSlideNumbers() As Boolean
            Get
                Return CType(Me("AgendaShowSlideNumbers"),Boolean)
            End Get
            Set
                Me("AgendaShowSlideNumbers") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Agenda")>  _
        Public Property AgendaTitle() As String
            Get
                Return CType(Me("AgendaTitle"),String)
            End Get
            Set
                Me("AgendaTitle") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property AgendaLevel1() As Integer
            Get
                Return CType(Me("AgendaLevel1"),Integer)
            End Get
            Set
                Me("AgendaLevel1") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property AgendaLevel2() As Integer
            Get
                Return CType(Me("AgendaLevel2"),Integer)
            End Get
            Set
                Me("AgendaLevel2") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property AgendaLevel3() As Integer
            Get
                Return CType(Me("AgendaLevel3"),Integer)
            End Get
            Set
                Me("AgendaLevel3") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property AgendaStartNumbering() As Integer
            Get
                Return CType(Me("AgendaStartNumbering"),Integer)
            End Get
            Set
                Me("AgendaStartNumbering") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute(".")>  _
        Public Property AgendaSeparator() As String
            Get
                Return CType(Me("AgendaSeparator"),String)
            End Get
            Set
                Me("AgendaSeparator") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property AgendaLinkCover() As Boolean
            Get
                Return CType(Me("AgendaLinkCover"),Boolean)
            End Get
            Set
                Me("AgendaLinkCover") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property AgendaShowTitle() As Boolean
            Get
                Return CType(Me("AgendaShowTitle"),Boolean)
            End Get
            Set
                Me("AgendaShowTitle") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property AgendaCreateItemSlides() As Boolean
            Get
                Return CType(Me("AgendaCreateItemSlides"),Boolean)
            End Get
            Set
                Me("AgendaCreateItemSlides") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property AgendaShowPresenter() As Boolean
            Get
                Return CType(Me("AgendaShowPresenter"),Boolean)
            End Get
            Set
                Me("AgendaShowPresenter") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property AgendaShowTimeslot() As Boolean
            Get
                Return CType(Me("AgendaShowTimeslot"),Boolean)
            End Get
            Set
                Me("AgendaShowTimeslot") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property AgendaShowIndexNumbers() As Boolean
            Get
                Return CType(Me("AgendaShowIndexNumbers"),Boolean)
            End Get
            Set
                Me("AgendaShowIndexNumbers") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property AgendaStyleCover() As String
            Get
                Return CType(Me("AgendaStyleCover"),String)
            End Get
            Set
                Me("AgendaStyleCover") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("msoThemeAccent1")>  _
        Public Property AgendaSchemeIndex() As Global.NetOffice.OfficeApi.Enums.MsoThemeColorSchemeIndex
            Get
                Return CType(Me("AgendaSchemeIndex"),Global.NetOffice.OfficeApi.Enums.MsoThemeColorSchemeIndex)
            End Get
            Set
                Me("AgendaSchemeIndex") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("9:00")>  _
        Public Property AgendaStartTime() As String
            Get
                Return CType(Me("AgendaStartTime"),String)
            End Get
            Set
                Me("AgendaStartTime") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("h:mm")>  _
        Public Property AgendaTimeFormat() As String
            Get
                Return CType(Me("AgendaTimeFormat"),String)
            End Get
            Set
                Me("AgendaTimeFormat") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("false")>  _
        Public Property AgendaLayout() As String
            Get
                Return CType(Me("AgendaLayout"),String)
            End Get
            Set
                Me("AgendaLayout") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property AgendaStyleDivider() As String
            Get
                Return CType(Me("AgendaStyleDivider"),String)
            End Get
            Set
                Me("AgendaStyleDivider") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property AgendaDividerStyleType() As Integer
            Get
                Return CType(Me("AgendaDividerStyleType"),Integer)
            End Get
            Set
                Me("AgendaDividerStyleType") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property AgendaCollapseRows() As Boolean
            Get
                Return CType(Me("AgendaCollapseRows"),Boolean)
            End Get
            Set
                Me("AgendaCollapseRows") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property AgendaFontSize() As Single
            Get
                Return CType(Me("AgendaFontSize"),Single)
            End Get
            Set
                Me("AgendaFontSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property AgendaCoverSameAsDivider() As Boolean
            Get
                Return CType(Me("AgendaCoverSameAsDivider"),Boolean)
            End Get
            Set
                Me("AgendaCoverSameAsDivider") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ShowStartupMsg() As Boolean
            Get
                Return CType(Me("ShowStartupMsg"),Boolean)
            End Get
            Set
                Me("ShowStartupMsg") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property CommonDataFolder() As String
            Get
                Return CType(Me("CommonDataFolder"),String)
            End Get
            Set
                Me("CommonDataFolder") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property CommonDataFolderRegistry() As String
            Get
                Return CType(Me("CommonDataFolderRegistry"),String)
            End Get
            Set
                Me("CommonDataFolderRegistry") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("33")>  _
        Public Property HarveyBallCustomPercent() As Integer
            Get
                Return CType(Me("HarveyBallCustomPercent"),Integer)
            End Get
            Set
                Me("HarveyBallCustomPercent") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Accent1")>  _
        Public Property HarveyBallFillColour() As String
            Get
                Return CType(Me("HarveyBallFillColour"),String)
            End Get
            Set
                Me("HarveyBallFillColour") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Arrow2")>  _
        Public Property LastArrowShapeUsed() As String
            Get
                Return CType(Me("LastArrowShapeUsed"),String)
            End Get
            Set
                Me("LastArrowShapeUsed") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("255,0,176,80")>  _
        Public Property DefaultColorGreen() As String
            Get
                Return CType(Me("DefaultColorGreen"),String)
            End Get
            Set
                Me("DefaultColorGreen") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("255,255,192,0")>  _
        Public Property DefaultColorAmber() As String
            Get
                Return CType(Me("DefaultColorAmber"),String)
            End Get
            Set
                Me("DefaultColorAmber") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("255,255,0,0")>  _
        Public Property DefaultColorRed() As String
            Get
                Return CType(Me("DefaultColorRed"),String)
            End Get
            Set
                Me("DefaultColorRed") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Accent1")>  _
        Public Property ColourBoldText() As String
            Get
                Return CType(Me("ColourBoldText"),String)
            End Get
            Set
                Me("ColourBoldText") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("255,255,0,0")>  _
        Public Property DefaultHanddrawnCircleRedColor() As String
            Get
                Return CType(Me("DefaultHanddrawnCircleRedColor"),String)
            End Get
            Set
                Me("DefaultHanddrawnCircleRedColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("255,255,192,0")>  _
        Public Property DefaultHanddrawnCircleAmberColor() As String
            Get
                Return CType(Me("DefaultHanddrawnCircleAmberColor"),String)
            End Get
            Set
                Me("DefaultHanddrawnCircleAmberColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("255,255,255,0")>  _
        Public Property DefaultHanddrawnCircleYellowColor() As String
            Get
                Return CType(Me("DefaultHanddrawnCircleYellowColor"),String)
            End Get
            Set
                Me("DefaultHanddrawnCircleYellowColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("255,0,176,80")>  _
        Public Property DefaultHanddrawnCircleGreenColor() As String
            Get
                Return CType(Me("DefaultHanddrawnCircleGreenColor"),String)
            End Get
            Set
                Me("DefaultHanddrawnCircleGreenColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Accent1")>  _
        Public Property ColourBoldTextLast() As String
            Get
                Return CType(Me("ColourBoldTextLast"),String)
            End Get
            Set
                Me("ColourBoldTextLast") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property GalleryFileHashStamp() As String
            Get
                Return CType(Me("GalleryFileHashStamp"),String)
            End Get
            Set
                Me("GalleryFileHashStamp") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property stickyNoteBackgroundColor1Name() As String
            Get
                Return CType(Me("stickyNoteBackgroundColor1Name"),String)
            End Get
            Set
                Me("stickyNoteBackgroundColor1Name") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property stickyNoteBackgroundColor2Name() As String
            Get
                Return CType(Me("stickyNoteBackgroundColor2Name"),String)
            End Get
            Set
                Me("stickyNoteBackgroundColor2Name") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property stickyNoteBackgroundColor3Name() As String
            Get
                Return CType(Me("stickyNoteBackgroundColor3Name"),String)
            End Get
            Set
                Me("stickyNoteBackgroundColor3Name") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property stickyNoteBackgroundColor4Name() As String
            Get
                Return CType(Me("stickyNoteBackgroundColor4Name"),String)
            End Get
            Set
                Me("stickyNoteBackgroundColor4Name") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ColorToolsShowFixedPPTColors() As Boolean
            Get
                Return CType(Me("ColorToolsShowFixedPPTColors"),Boolean)
            End Get
            Set
                Me("ColorToolsShowFixedPPTColors") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ColorToolsShowThemeColors() As Boolean
            Get
                Return CType(Me("ColorToolsShowThemeColors"),Boolean)
            End Get
            Set
                Me("ColorToolsShowThemeColors") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property PaletteDefault() As String
            Get
                Return CType(Me("PaletteDefault"),String)
            End Get
            Set
                Me("PaletteDefault") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property SettingsSelectedIndex() As Integer
            Get
                Return CType(Me("SettingsSelectedIndex"),Integer)
            End Get
            Set
                Me("SettingsSelectedIndex") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property AutoNoFlyZone() As Boolean
            Get
                Return CType(Me("AutoNoFlyZone"),Boolean)
            End Get
            Set
                Me("AutoNoFlyZone") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property NoFlyZoneGuidesAdd() As Boolean
            Get
                Return CType(Me("NoFlyZoneGuidesAdd"),Boolean)
            End Get
            Set
                Me("NoFlyZoneGuidesAdd") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property NoFlyZoneGuidesKeepOn() As Boolean
            Get
                Return CType(Me("NoFlyZoneGuidesKeepOn"),Boolean)
            End Get
            Set
                Me("NoFlyZoneGuidesKeepOn") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property HandDrawnCircleColorName1() As String
            Get
                Return CType(Me("HandDrawnCircleColorName1"),String)
            End Get
            Set
                Me("HandDrawnCircleColorName1") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property HandDrawnCircleColorName2() As String
            Get
                Return CType(Me("HandDrawnCircleColorName2"),String)
            End Get
            Set
                Me("HandDrawnCircleColorName2") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property HandDrawnCircleColorName3() As String
            Get
                Return CType(Me("HandDrawnCircleColorName3"),String)
            End Get
            Set
                Me("HandDrawnCircleColorName3") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property HandDrawnCircleColorName4() As String
            Get
                Return CType(Me("HandDrawnCircleColorName4"),String)
            End Get
            Set
                Me("HandDrawnCircleColorName4") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("MarginsCustomDialog")>  _
        Public Property MarginsLastUsed() As String
            Get
                Return CType(Me("MarginsLastUsed"),String)
            End Get
            Set
                Me("MarginsLastUsed") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MarginsNew() As Global.QuaveVan.Margins.BL.MarginsSettingsNew
            Get
                Return CType(Me("MarginsNew"),Global.QuaveVan.Margins.BL.MarginsSettingsNew)
            End Get
            Set
                Me("MarginsNew") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ShapeFormatPasteShortcut() As Boolean
            Get
                Return CType(Me("ShapeFormatPasteShortcut"),Boolean)
            End Get
            Set
                Me("ShapeFormatPasteShortcut") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property ReplaceTextMode() As Integer
            Get
                Return CType(Me("ReplaceTextMode"),Integer)
            End Get
            Set
                Me("ReplaceTextMode") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("""""")>  _
        Public Property ReplaceTextCustom() As String
            Get
                Return CType(Me("ReplaceTextCustom"),String)
            End Get
            Set
                Me("ReplaceTextCustom") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ReplaceTextExcludeEmpty() As Boolean
            Get
                Return CType(Me("ReplaceTextExcludeEmpty"),Boolean)
            End Get
            Set
                Me("ReplaceTextExcludeEmpty") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("-1")>  _
        Public Property ShapeFormatPainterDefaults() As Long
            Get
                Return CType(Me("ShapeFormatPainterDefaults"),Long)
            End Get
            Set
                Me("ShapeFormatPainterDefaults") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("9")>  _
        Public Property ShapeFormatPainterDefaultsAlignment() As Integer
            Get
                Return CType(Me("ShapeFormatPainterDefaultsAlignment"),Integer)
            End Get
            Set
                Me("ShapeFormatPainterDefaultsAlignment") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ShapeFormatPainterDefaultsAnimationReplace() As Boolean
            Get
                Return CType(Me("ShapeFormatPainterDefaultsAnimationReplace"),Boolean)
            End Get
            Set
                Me("ShapeFormatPainterDefaultsAnimationReplace") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ShapeFormatPromptSameLocation() As Boolean
            Get
                Return CType(Me("ShapeFormatPromptSameLocation"),Boolean)
            End Get
            Set
                Me("ShapeFormatPromptSameLocation") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ShapeFormatPainterDefaultsSingleSelect() As Boolean
            Get
                Return CType(Me("ShapeFormatPainterDefaultsSingleSelect"),Boolean)
            End Get
            Set
                Me("ShapeFormatPainterDefaultsSingleSelect") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ColorToolbarUsePresentationTheme() As Boolean
            Get
                Return CType(Me("ColorToolbarUsePresentationTheme"),Boolean)
            End Get
            Set
                Me("ColorToolbarUsePresentationTheme") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ReplaceTextKeepSameSize() As Boolean
            Get
                Return CType(Me("ReplaceTextKeepSameSize"),Boolean)
            End Get
            Set
                Me("ReplaceTextKeepSameSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("x")>  _
        Public Property ReplaceTextRedactChar() As String
            Get
                Return CType(Me("ReplaceTextRedactChar"),String)
            End Get
            Set
                Me("ReplaceTextRedactChar") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ColorToolbarExpandThemeShowVariantColors() As Boolean
            Get
                Return CType(Me("ColorToolbarExpandThemeShowVariantColors"),Boolean)
            End Get
            Set
                Me("ColorToolbarExpandThemeShowVariantColors") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ColorToolbarExpandThemeSmall() As Boolean
            Get
                Return CType(Me("ColorToolbarExpandThemeSmall"),Boolean)
            End Get
            Set
                Me("ColorToolbarExpandThemeSmall") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ColorToolbarExpandThemeGaps() As Boolean
            Get
                Return CType(Me("ColorToolbarExpandThemeGaps"),Boolean)
            End Get
            Set
                Me("ColorToolbarExpandThemeGaps") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ColorToolbarExpandThemeShowTextBackground() As Boolean
            Get
                Return CType(Me("ColorToolbarExpandThemeShowTextBackground"),Boolean)
            End Get
            Set
                Me("ColorToolbarExpandThemeShowTextBackground") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ColorToolbarExpandThemeShowAccent1to6() As Boolean
            Get
                Return CType(Me("ColorToolbarExpandThemeShowAccent1to6"),Boolean)
            End Get
            Set
                Me("ColorToolbarExpandThemeShowAccent1to6") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ColorToolbarExpandThemeShowAccentTints() As Boolean
            Get
                Return CType(Me("ColorToolbarExpandThemeShowAccentTints"),Boolean)
            End Get
            Set
                Me("ColorToolbarExpandThemeShowAccentTints") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ColorToolbarExpandThemeShowAccentShades() As Boolean
            Get
                Return CType(Me("ColorToolbarExpandThemeShowAccentShades"),Boolean)
            End Get
            Set
                Me("ColorToolbarExpandThemeShowAccentShades") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ColorToolbarExpandThemeShowTextBackgroundTints() As Boolean
            Get
                Return CType(Me("ColorToolbarExpandThemeShowTextBackgroundTints"),Boolean)
            End Get
            Set
                Me("ColorToolbarExpandThemeShowTextBackgroundTints") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ColorToolbarExpandThemeShowTextBackgroundShades() As Boolean
            Get
                Return CType(Me("ColorToolbarExpandThemeShowTextBackgroundShades"),Boolean)
            End Get
            Set
                Me("ColorToolbarExpandThemeShowTextBackgroundShades") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ColorToolbarAllowReordering() As Boolean
            Get
                Return CType(Me("ColorToolbarAllowReordering"),Boolean)
            End Get
            Set
                Me("ColorToolbarAllowReordering") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property SwapShapesCenterShowMessage() As Boolean
            Get
                Return CType(Me("SwapShapesCenterShowMessage"),Boolean)
            End Get
            Set
                Me("SwapShapesCenterShowMessage") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property SwapShapesCenterMessageRemindLater() As String
            Get
                Return CType(Me("SwapShapesCenterMessageRemindLater"),String)
            End Get
            Set
                Me("SwapShapesCenterMessageRemindLater") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2")>  _
        Public Property SliceRows() As Integer
            Get
                Return CType(Me("SliceRows"),Integer)
            End Get
            Set
                Me("SliceRows") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2")>  _
        Public Property SliceColumns() As Integer
            Get
                Return CType(Me("SliceColumns"),Integer)
            End Get
            Set
                Me("SliceColumns") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("5")>  _
        Public Property SliceGap() As Integer
            Get
                Return CType(Me("SliceGap"),Integer)
            End Get
            Set
                Me("SliceGap") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property AlignToShape() As Integer
            Get
                Return CType(Me("AlignToShape"),Integer)
            End Get
            Set
                Me("AlignToShape") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property AlignToSlide() As Integer
            Get
                Return CType(Me("AlignToSlide"),Integer)
            End Get
            Set
                Me("AlignToSlide") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property PaletteVariations() As String
            Get
                Return CType(Me("PaletteVariations"),String)
            End Get
            Set
                Me("PaletteVariations") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property PaletteVariationsDefault() As String
            Get
                Return CType(Me("PaletteVariationsDefault"),String)
            End Get
            Set
                Me("PaletteVariationsDefault") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ColorToolbarChangeMouseCursorWhenDragDropOff() As Boolean
            Get
                Return CType(Me("ColorToolbarChangeMouseCursorWhenDragDropOff"),Boolean)
            End Get
            Set
                Me("ColorToolbarChangeMouseCursorWhenDragDropOff") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ColorToolbarShowLockUnlockMsgBox() As Boolean
            Get
                Return CType(Me("ColorToolbarShowLockUnlockMsgBox"),Boolean)
            End Get
            Set
                Me("ColorToolbarShowLockUnlockMsgBox") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SettingsLastUpdate() As Date
            Get
                Return CType(Me("SettingsLastUpdate"),Date)
            End Get
            Set
                Me("SettingsLastUpdate") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property BetaProgram() As Boolean
            Get
                Return CType(Me("BetaProgram"),Boolean)
            End Get
            Set
                Me("BetaProgram") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property BetaEmail() As String
            Get
                Return CType(Me("BetaEmail"),String)
            End Get
            Set
                Me("BetaEmail") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ColorToolbarUpgradeOnboardPaletteVariations() As Boolean
            Get
                Return CType(Me("ColorToolbarUpgradeOnboardPaletteVariations"),Boolean)
            End Get
            Set
                Me("ColorToolbarUpgradeOnboardPaletteVariations") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property GalleryPPPIconsOnly() As Boolean
            Get
                Return CType(Me("GalleryPPPIconsOnly"),Boolean)
            End Get
            Set
                Me("GalleryPPPIconsOnly") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property GalleryShowIconSelectionLibraryUnselectedMsg() As Boolean
            Get
                Return CType(Me("GalleryShowIconSelectionLibraryUnselectedMsg"),Boolean)
            End Get
            Set
                Me("GalleryShowIconSelectionLibraryUnselectedMsg") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3.1.0.11361")>  _
        Public Property VersionBeforeUpgrade() As String
            Get
                Return CType(Me("VersionBeforeUpgrade"),String)
            End Get
            Set
                Me("VersionBeforeUpgrade") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property StickyNotePositionLeft() As Boolean
            Get
                Return CType(Me("StickyNotePositionLeft"),Boolean)
            End Get
            Set
                Me("StickyNotePositionLeft") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property FooterPosition() As Integer
            Get
                Return CType(Me("FooterPosition"),Integer)
            End Get
            Set
                Me("FooterPosition") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("255, 192, 192")>  _
        Public Property stickyNoteBackgroundColor5() As Global.System.Drawing.Color
            Get
                Return CType(Me("stickyNoteBackgroundColor5"),Global.System.Drawing.Color)
            End Get
            Set
                Me("stickyNoteBackgroundColor5") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("192, 192, 255")>  _
        Public Property stickyNoteBackgroundColor6() As Global.System.Drawing.Color
            Get
                Return CType(Me("stickyNoteBackgroundColor6"),Global.System.Drawing.Color)
            End Get
            Set
                Me("stickyNoteBackgroundColor6") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property stickyNoteBackgroundColor5Name() As String
            Get
                Return CType(Me("stickyNoteBackgroundColor5Name"),String)
            End Get
            Set
                Me("stickyNoteBackgroundColor5Name") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property stickyNoteBackgroundColor6Name() As String
            Get
                Return CType(Me("stickyNoteBackgroundColor6Name"),String)
            End Get
            Set
                Me("stickyNoteBackgroundColor6Name") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property GalleryImportImagesMsg() As Boolean
            Get
                Return CType(Me("GalleryImportImagesMsg"),Boolean)
            End Get
            Set
                Me("GalleryImportImagesMsg") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("216")>  _
        Public Property stickyNoteWidth() As Integer
            Get
                Return CType(Me("stickyNoteWidth"),Integer)
            End Get
            Set
                Me("stickyNoteWidth") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property stickyNoteAddCallout() As Boolean
            Get
                Return CType(Me("stickyNoteAddCallout"),Boolean)
            End Get
            Set
                Me("stickyNoteAddCallout") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property stickyNoteUpgradeMsg() As Boolean
            Get
                Return CType(Me("stickyNoteUpgradeMsg"),Boolean)
            End Get
            Set
                Me("stickyNoteUpgradeMsg") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property MeasurementSystem() As Integer
            Get
                Return CType(Me("MeasurementSystem"),Integer)
            End Get
            Set
                Me("MeasurementSystem") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Remove")>  _
        Public Property Setting() As String
            Get
                Return CType(Me("Setting"),String)
            End Get
            Set
                Me("Setting") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property doValvaRenShortcutKeysRemappingCheck() As Boolean
            Get
                Return CType(Me("doValvaRenShortcutKeysRemappingCheck"),Boolean)
            End Get
            Set
                Me("doValvaRenShortcutKeysRemappingCheck") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3")>  _
        Public Property TableCellAlignmentLastVertical() As Integer
            Get
                Return CType(Me("TableCellAlignmentLastVertical"),Integer)
            End Get
            Set
                Me("TableCellAlignmentLastVertical") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2")>  _
        Public Property TableCellAlignmentLastHorizontal() As Integer
            Get
                Return CType(Me("TableCellAlignmentLastHorizontal"),Integer)
            End Get
            Set
                Me("TableCellAlignmentLastHorizontal") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property TableCellAlignmentLastAlignMargin() As Integer
            Get
                Return CType(Me("TableCellAlignmentLastAlignMargin"),Integer)
            End Get
            Set
                Me("TableCellAlignmentLastAlignMargin") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0.1")>  _
        Public Property TableCellAlignmentLastAlignCustomX() As Decimal
            Get
                Return CType(Me("TableCellAlignmentLastAlignCustomX"),Decimal)
            End Get
            Set
                Me("TableCellAlignmentLastAlignCustomX") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0.1")>  _
        Public Property TableCellAlignmentLastAlignCustomY() As Decimal
            Get
                Return CType(Me("TableCellAlignmentLastAlignCustomY"),Decimal)
            End Get
            Set
                Me("TableCellAlignmentLastAlignCustomY") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ProofingToolsShow() As Boolean
            Get
                Return CType(Me("ProofingToolsShow"),Boolean)
            End Get
            Set
                Me("ProofingToolsShow") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property VersionAfterUpgrade() As String
            Get
                Return CType(Me("VersionAfterUpgrade"),String)
            End Get
            Set
                Me("VersionAfterUpgrade") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property UpgradeLast() As Date
            Get
                Return CType(Me("UpgradeLast"),Date)
            End Get
            Set
                Me("UpgradeLast") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property UpgradeNextAdminAlert() As Date
            Get
                Return CType(Me("UpgradeNextAdminAlert"),Date)
            End Get
            Set
                Me("UpgradeNextAdminAlert") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ShowExportToExcelMsg() As Boolean
            Get
                Return CType(Me("ShowExportToExcelMsg"),Boolean)
            End Get
            Set
                Me("ShowExportToExcelMsg") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("[]")>  _
        Public Property ProofingConfig() As String
            Get
                Return CType(Me("ProofingConfig"),String)
            End Get
            Set
                Me("ProofingConfig") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ProofingAllSlides() As Boolean
            Get
                Return CType(Me("ProofingAllSlides"),Boolean)
            End Get
            Set
                Me("ProofingAllSlides") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("{}")>  _
        Public Property ProofingConfigPriority() As String
            Get
                Return CType(Me("ProofingConfigPriority"),String)
            End Get
            Set
                Me("ProofingConfigPriority") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("{}")>  _
        Public Property ProofingConfigRulesToRun() As String
            Get
                Return CType(Me("ProofingConfigRulesToRun"),String)
            End Get
            Set
                Me("ProofingConfigRulesToRun") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("{}")>  _
        Public Property ProofingConfigSettings() As String
            Get
                Return CType(Me("ProofingConfigSettings"),String)
            End Get
            Set
                Me("ProofingConfigSettings") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property LastSessionMeasurementMetric() As Boolean
            Get
                Return CType(Me("LastSessionMeasurementMetric"),Boolean)
            End Get
            Set
                Me("LastSessionMeasurementMetric") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ShowValviLorContextMenus() As Boolean
            Get
                Return CType(Me("ShowValviLorContextMenus"),Boolean)
            End Get
            Set
                Me("ShowValviLorContextMenus") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property LastSessionMeasurementMetricSet() As String
            Get
                Return CType(Me("LastSessionMeasurementMetricSet"),String)
            End Get
            Set
                Me("LastSessionMeasurementMetricSet") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property doAltArrowUpgradeMsg() As Boolean
            Get
                Return CType(Me("doAltArrowUpgradeMsg"),Boolean)
            End Get
            Set
                Me("doAltArrowUpgradeMsg") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property doRightToLeftLanguageDetection() As Boolean
            Get
                Return CType(Me("doRightToLeftLanguageDetection"),Boolean)
            End Get
            Set
                Me("doRightToLeftLanguageDetection") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property doShortcutkeysPrintMsg() As Boolean
            Get
                Return CType(Me("doShortcutkeysPrintMsg"),Boolean)
            End Get
            Set
                Me("doShortcutkeysPrintMsg") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property welcomeProofingToolsBetaMessageShown() As Boolean
            Get
                Return CType(Me("welcomeProofingToolsBetaMessageShown"),Boolean)
            End Get
            Set
                Me("welcomeProofingToolsBetaMessageShown") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property showSlideFlipThinkCellWarning() As Boolean
            Get
                Return CType(Me("showSlideFlipThinkCellWarning"),Boolean)
            End Get
            Set
                Me("showSlideFlipThinkCellWarning") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property TableSortFormatMove() As Boolean
            Get
                Return CType(Me("TableSortFormatMove"),Boolean)
            End Get
            Set
                Me("TableSortFormatMove") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property TableSortFormatMovePromptUnused() As Boolean
            Get
                Return CType(Me("TableSortFormatMovePromptUnused"),Boolean)
            End Get
            Set
                Me("TableSortFormatMovePromptUnused") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property changeFontNameWhenSettingBullets() As Boolean
            Get
                Return CType(Me("changeFontNameWhenSettingBullets"),Boolean)
            End Get
            Set
                Me("changeFontNameWhenSettingBullets") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property changeFontColorWhenSettingBullets() As Boolean
            Get
                Return CType(Me("changeFontColorWhenSettingBullets"),Boolean)
            End Get
            Set
                Me("changeFontColorWhenSettingBullets") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property changeFontSizeWhenSettingBullets() As Boolean
            Get
                Return CType(Me("changeFontSizeWhenSettingBullets"),Boolean)
            End Get
            Set
                Me("changeFontSizeWhenSettingBullets") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property changeFontBoldWhenSettingBullets() As Boolean
            Get
                Return CType(Me("changeFontBoldWhenSettingBullets"),Boolean)
            End Get
            Set
                Me("changeFontBoldWhenSettingBullets") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property changeFontItalicWhenSettingBullets() As Boolean
            Get
                Return CType(Me("changeFontItalicWhenSettingBullets"),Boolean)
            End Get
            Set
                Me("changeFontItalicWhenSettingBullets") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property SetGapLastGapMode() As Integer
            Get
                Return CType(Me("SetGapLastGapMode"),Integer)
            End Get
            Set
                Me("SetGapLastGapMode") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property FontReplaceCustomTitleFontName() As String
            Get
                Return CType(Me("FontReplaceCustomTitleFontName"),String)
            End Get
            Set
                Me("FontReplaceCustomTitleFontName") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property FontReplaceSizeDelta() As Single
            Get
                Return CType(Me("FontReplaceSizeDelta"),Single)
            End Get
            Set
                Me("FontReplaceSizeDelta") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property FontReplaceThemeFonts() As Boolean
            Get
                Return CType(Me("FontReplaceThemeFonts"),Boolean)
            End Get
            Set
                Me("FontReplaceThemeFonts") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property FontReplaceUpdateSlideMasters() As Boolean
            Get
                Return CType(Me("FontReplaceUpdateSlideMasters"),Boolean)
            End Get
            Set
                Me("FontReplaceUpdateSlideMasters") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property FontReplaceSelectionMode() As Integer
            Get
                Return CType(Me("FontReplaceSelectionMode"),Integer)
            End Get
            Set
                Me("FontReplaceSelectionMode") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Any")>  _
        Public Property FontReplaceBold() As String
            Get
                Return CType(Me("FontReplaceBold"),String)
            End Get
            Set
                Me("FontReplaceBold") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Any")>  _
        Public Property FontReplaceItalic() As String
            Get
                Return CType(Me("FontReplaceItalic"),String)
            End Get
            Set
                Me("FontReplaceItalic") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property FontReplaceMinimum() As Single
            Get
                Return CType(Me("FontReplaceMinimum"),Single)
            End Get
            Set
                Me("FontReplaceMinimum") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property FontReplaceMaximum() As Single
            Get
                Return CType(Me("FontReplaceMaximum"),Single)
            End Get
            Set
                Me("FontReplaceMaximum") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property FontReplaceLang() As Integer
            Get
                Return CType(Me("FontReplaceLang"),Integer)
            End Get
            Set
                Me("FontReplaceLang") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property FontReplaceTitles() As Boolean
            Get
                Return CType(Me("FontReplaceTitles"),Boolean)
            End Get
            Set
                Me("FontReplaceTitles") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property FontReplaceBody() As Boolean
            Get
                Return CType(Me("FontReplaceBody"),Boolean)
            End Get
            Set
                Me("FontReplaceBody") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property FontReplaceCustomBodyFontName() As String
            Get
                Return CType(Me("FontReplaceCustomBodyFontName"),String)
            End Get
            Set
                Me("FontReplaceCustomBodyFontName") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property FontReplaceIsAbsoluteFont() As Boolean
            Get
                Return CType(Me("FontReplaceIsAbsoluteFont"),Boolean)
            End Get
            Set
                Me("FontReplaceIsAbsoluteFont") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("12")>  _
        Public Property FontReplaceAbsoluteFont() As Single
            Get
                Return CType(Me("FontReplaceAbsoluteFont"),Single)
            End Get
            Set
                Me("FontReplaceAbsoluteFont") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property FontReplaceChangeFontSize() As Boolean
            Get
                Return CType(Me("FontReplaceChangeFontSize"),Boolean)
            End Get
            Set
                Me("FontReplaceChangeFontSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property FontReplaceChangeFontName() As Boolean
            Get
                Return CType(Me("FontReplaceChangeFontName"),Boolean)
            End Get
            Set
                Me("FontReplaceChangeFontName") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property FontReplaceUpdateNoteMaster() As Boolean
            Get
                Return CType(Me("FontReplaceUpdateNoteMaster"),Boolean)
            End Get
            Set
                Me("FontReplaceUpdateNoteMaster") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property FontReplaceUpdateHandoutMaster() As Boolean
            Get
                Return CType(Me("FontReplaceUpdateHandoutMaster"),Boolean)
            End Get
            Set
                Me("FontReplaceUpdateHandoutMaster") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property FontReplaceUpdateSlides() As Boolean
            Get
                Return CType(Me("FontReplaceUpdateSlides"),Boolean)
            End Get
            Set
                Me("FontReplaceUpdateSlides") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property FontReplaceTextStylesAll() As Boolean
            Get
                Return CType(Me("FontReplaceTextStylesAll"),Boolean)
            End Get
            Set
                Me("FontReplaceTextStylesAll") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property FontReplaceAdvanced() As Boolean
            Get
                Return CType(Me("FontReplaceAdvanced"),Boolean)
            End Get
            Set
                Me("FontReplaceAdvanced") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property FontReplaceShowMsg() As Boolean
            Get
                Return CType(Me("FontReplaceShowMsg"),Boolean)
            End Get
            Set
                Me("FontReplaceShowMsg") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("{}")>  _
        Public Property FontReplaceHistory() As String
            Get
                Return CType(Me("FontReplaceHistory"),String)
            End Get
            Set
                Me("FontReplaceHistory") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("[]")>  _
        Public Property FontReplaceSelectedOldFontNames() As String
            Get
                Return CType(Me("FontReplaceSelectedOldFontNames"),String)
            End Get
            Set
                Me("FontReplaceSelectedOldFontNames") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Any")>  _
        Public Property FontReplaceCharacterSet() As String
            Get
                Return CType(Me("FontReplaceCharacterSet"),String)
            End Get
            Set
                Me("FontReplaceCharacterSet") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property doCtrlTUpgradeMsg() As Boolean
            Get
                Return CType(Me("doCtrlTUpgradeMsg"),Boolean)
            End Get
            Set
                Me("doCtrlTUpgradeMsg") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("[]")>  _
        Public Property FontReplaceLastSettings() As String
            Get
                Return CType(Me("FontReplaceLastSettings"),String)
            End Get
            Set
                Me("FontReplaceLastSettings") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property PreviousAlumni() As String
            Get
                Return CType(Me("PreviousAlumni"),String)
            End Get
            Set
                Me("PreviousAlumni") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property showAutoconvertTableMsg() As Boolean
            Get
                Return CType(Me("showAutoconvertTableMsg"),Boolean)
            End Get
            Set
                Me("showAutoconvertTableMsg") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("[]")>  _
        Public Property ToolkitShapes() As String
            Get
                Return CType(Me("ToolkitShapes"),String)
            End Get
            Set
                Me("ToolkitShapes") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ToolboxShow() As Boolean
            Get
                Return CType(Me("ToolboxShow"),Boolean)
            End Get
            Set
                Me("ToolboxShow") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property GuidesShow() As Boolean
            Get
                Return CType(Me("GuidesShow"),Boolean)
            End Get
            Set
                Me("GuidesShow") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property GuidesSnap() As Boolean
            Get
                Return CType(Me("GuidesSnap"),Boolean)
            End Get
            Set
                Me("GuidesSnap") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("300, 0")>  _
        Public Property ProofingPaneSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("ProofingPaneSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("ProofingPaneSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property FindStickiesPopupMsgShow() As Boolean
            Get
                Return CType(Me("FindStickiesPopupMsgShow"),Boolean)
            End Get
            Set
                Me("FindStickiesPopupMsgShow") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property GuidesVariableGutters() As Boolean
            Get
                Return CType(Me("GuidesVariableGutters"),Boolean)
            End Get
            Set
                Me("GuidesVariableGutters") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property GuidesUseNFZMargin() As Boolean
            Get
                Return CType(Me("GuidesUseNFZMargin"),Boolean)
            End Get
            Set
                Me("GuidesUseNFZMargin") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property GuidesFixedGutterSize() As Global.QuaveVan.ShapeExtensions.RectanglePoint
            Get
                Return CType(Me("GuidesFixedGutterSize"),Global.QuaveVan.ShapeExtensions.RectanglePoint)
            End Get
            Set
                Me("GuidesFixedGutterSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property GuidesCustomMargin() As Global.QuaveVan.ShapeExtensions.RectangleSingle
            Get
                Return CType(Me("GuidesCustomMargin"),Global.QuaveVan.ShapeExtensions.RectangleSingle)
            End Get
            Set
                Me("GuidesCustomMargin") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property GuidesSetsJson() As String
            Get
                Return CType(Me("GuidesSetsJson"),String)
            End Get
            Set
                Me("GuidesSetsJson") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property GuidesNFZInitialised() As Boolean
            Get
                Return CType(Me("GuidesNFZInitialised"),Boolean)
            End Get
            Set
                Me("GuidesNFZInitialised") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1c9baa39-7eb4-480b-8b32-ab7ea19e4ec6")>  _
        Public Property GuidesDefaultNew() As String
            Get
                Return CType(Me("GuidesDefaultNew"),String)
            End Get
            Set
                Me("GuidesDefaultNew") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property LanguageNotifications() As String
            Get
                Return CType(Me("LanguageNotifications"),String)
            End Get
            Set
                Me("LanguageNotifications") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("[]")>  _
        Public Property NotificationsDoNotShow() As String
            Get
                Return CType(Me("NotificationsDoNotShow"),String)
            End Get
            Set
                Me("NotificationsDoNotShow") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property TipsCountToday() As Integer
            Get
                Return CType(Me("TipsCountToday"),Integer)
            End Get
            Set
                Me("TipsCountToday") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property TipsDate() As Date
            Get
                Return CType(Me("TipsDate"),Date)
            End Get
            Set
                Me("TipsDate") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("5")>  _
        Public Property TipsMaxPerDay() As Integer
            Get
                Return CType(Me("TipsMaxPerDay"),Integer)
            End Get
            Set
                Me("TipsMaxPerDay") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property TipsLastShown() As Date
            Get
                Return CType(Me("TipsLastShown"),Date)
            End Get
            Set
                Me("TipsLastShown") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property TipsAdminMode() As Boolean
            Get
                Return CType(Me("TipsAdminMode"),Boolean)
            End Get
            Set
                Me("TipsAdminMode") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property doIxraTraFootnoteMap() As Boolean
            Get
                Return CType(Me("doIxraTraFootnoteMap"),Boolean)
            End Get
            Set
                Me("doIxraTraFootnoteMap") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("8")>  _
        Public Property TipsTimeToAutoClose() As Integer
            Get
                Return CType(Me("TipsTimeToAutoClose"),Integer)
            End Get
            Set
                Me("TipsTimeToAutoClose") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10")>  _
        Public Property TipsMaxMinsShownSinceLast() As Integer
            Get
                Return CType(Me("TipsMaxMinsShownSinceLast"),Integer)
            End Get
            Set
                Me("TipsMaxMinsShownSinceLast") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property TipsShowShortcutKeyTips() As Boolean
            Get
                Return CType(Me("TipsShowShortcutKeyTips"),Boolean)
            End Get
            Set
                Me("TipsShowShortcutKeyTips") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("5")>  _
        Public Property TipsShowShortcutTipsAfter() As Integer
            Get
                Return CType(Me("TipsShowShortcutTipsAfter"),Integer)
            End Get
            Set
                Me("TipsShowShortcutTipsAfter") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property TipsStopShortcutTipsAfter() As Integer
            Get
                Return CType(Me("TipsStopShortcutTipsAfter"),Integer)
            End Get
            Set
                Me("TipsStopShortcutTipsAfter") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property TipsShowHintsTips() As Boolean
            Get
                Return CType(Me("TipsShowHintsTips"),Boolean)
            End Get
            Set
                Me("TipsShowHintsTips") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property fixCommonDataFolderSetting() As Boolean
            Get
                Return CType(Me("fixCommonDataFolderSetting"),Boolean)
            End Get
            Set
                Me("fixCommonDataFolderSetting") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property fixCommonDataFolderFiles() As Boolean
            Get
                Return CType(Me("fixCommonDataFolderFiles"),Boolean)
            End Get
            Set
                Me("fixCommonDataFolderFiles") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("[]")>  _
        Public Property LastGalleryList() As String
            Get
                Return CType(Me("LastGalleryList"),String)
            End Get
            Set
                Me("LastGalleryList") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property NewLicenseActivated() As Boolean
            Get
                Return CType(Me("NewLicenseActivated"),Boolean)
            End Get
            Set
                Me("NewLicenseActivated") = value
            End Set
        End Property
    End Class
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.QuaveVan.My.MySettings
            Get
                Return Global.QuaveVan.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
