Option Compare Text
Imports NetOffice.OfficeApi
Imports NetOffice.PowerPointApi
Imports QuaveVan.ColorTaskpane.BL
Imports QuaveVan.ShapeTaskpane.BL
Imports QuaveVan.GalleryTaskpane.BL

''' <summary>
''' Start-up and shutdown of the add-in core and the ribbon plumbing that Addin hands on.
''' </summary>
Partial Public Class AddinCore

    Friend Shared myTaskPaneFactory As ICTPFactory
    Private Shared _addinInstance As Addin

    ''' <summary>
    ''' The Office UI theme the panes and dialogs paint with.
    ''' </summary>
    Friend Shared Property OfficeThemeColor As ThemeChange
    Friend Shared StyleSheet As StyleSheet
    ''' <summary>
    ''' Hidden window that takes the suite's theme broadcast; closed by PTRibbon.StopTasks.
    ''' </summary>
    Friend Shared UIThemeChangeMonitor As ThemeChangeCatcher

    ''' <summary>
    ''' Lets the add-in take over built-in commands and run them on the user's behalf.
    ''' </summary>
    Friend Shared CommandInterceptAllowed As Boolean = True
    Friend Shared justRanInsertShapeCommand As Boolean
    Friend Shared LastCommand As String = ""

    Friend Shared ReadOnly Property CurrentSelection As Selection
        Get
            Return Appl.ActiveWindow.Selection
        End Get
    End Property

    Public Sub OnConnection(application As NetOffice.PowerPointApi.Application, connectMode As NetOffice.Tools.ext_ConnectMode, addInInst As Object, ByRef custom As Array, taskPaneFactory As ICTPFactory, addin As Addin)
        CommonBL.WriteDebugLogAll("OnConnection start")
        Appl = application
        _addinInstance = addin
        SetupAppDataFolder()
        Try
            OfficeThemeColor = New ThemeChange()
            AddHandler OfficeThemeColor.OfficeColorThemeChanged, AddressOf OfficeThemeColor_OfficeColorThemeChanged
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.Connect, "OnConnection theme " & ex.ToString, False)
        End Try
        StyleSheet = New StyleSheet()
        StyleSheet.Initiate()
        ' PTRibbon takes Appl into its WithEvents app, which wires its application handlers.
        PTR = New PTRibbon()
        ToolboxGuides = New Toolbox.Guides()
        ReadConfigAndLicenseDetails()
        Try
            My.Strings.Culture = New Globalization.CultureInfo(My.Settings.LanguageNotifications)
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.Connect, "OnConnection notification language " & ex.ToString, False)
        End Try
        Try
            UIThemeChangeMonitor = New ThemeChangeCatcher()
            UIThemeChangeMonitor.CreateControl()
            Dim handle As IntPtr = UIThemeChangeMonitor.Handle
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.Connect, "OnConnection theme monitor " & ex.ToString, False)
        End Try
        If taskPaneFactory IsNot Nothing Then SetupTaskPanes(taskPaneFactory, True)
        CommonBL.WriteDebugLogAll("OnConnection end")
    End Sub

    ''' <summary>
    ''' Runs at start-up and again whenever the add-in list changes.
    ''' </summary>
    Public Sub OnStartupComplete(ByRef custom As Array, application As NetOffice.PowerPointApi.Application, taskPaneFactory As ICTPFactory, addin As Addin)
        If Appl Is Nothing Then Appl = application
        If _addinInstance Is Nothing Then _addinInstance = addin
        If PTR Is Nothing Then PTR = New PTRibbon()
        If taskPaneFactory IsNot Nothing Then myTaskPaneFactory = taskPaneFactory
        If coreShapeTools Is Nothing AndAlso myTaskPaneFactory IsNot Nothing Then SetupTaskPanes(myTaskPaneFactory, True)
        If ribbonIcons Is Nothing Then ribbonIcons = New BL.RibbonIcon()
        Try
            InitialiseSnapTimer()
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.Connect, "OnStartupComplete snap " & ex.ToString, False)
        End Try
        Hotkeys.Initiate(False)
        CommonBL.SaveMySettingsFlag()
        Margins.BL.MarginsLogic.SetDefaultSettings(False)
    End Sub

    ''' <summary>
    ''' Creates the four pane cores once; with a document window open, its panes are created
    ''' (each shows as its setting and the licence allow). Later windows get theirs on activation.
    ''' </summary>
    Protected Friend Shared Sub SetupTaskPanes(factory As ICTPFactory, startup As Boolean)
        If factory Is Nothing Then Return
        myTaskPaneFactory = factory
        ' Each core in its own step: one that cannot be created leaves the others standing.
        For Each create As Action In {Sub() If coreColorTools Is Nothing Then coreColorTools = New CoreColorTools(_addinInstance, Appl, factory),
                                      Sub() If coreShapeTools Is Nothing Then coreShapeTools = New CoreShapeTools(_addinInstance, Appl, factory),
                                      Sub() If coreGalleryTools Is Nothing Then coreGalleryTools = New CoreGalleryTools(_addinInstance, Appl, factory),
                                      Sub() If coreChartTools Is Nothing Then coreChartTools = New CoreChartTools(_addinInstance, Appl, factory)}
            Try
                create()
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.Connect, "SetupTaskPanes " & ex.ToString, False)
            End Try
        Next
        If taskPaneStateReadingView Is Nothing Then taskPaneStateReadingView = New Dictionary(Of Long, WindowState)
        If myRibbon IsNot Nothing Then SetPaneRibbons(myRibbon)
        If Appl.Windows.Count = 0 Then Return
        For Each refresh As Action In {Sub() coreColorTools.RefreshPane(), Sub() coreShapeTools.refreshPane(),
                                       Sub() coreGalleryTools.RefreshPane(), Sub() coreChartTools.RefreshPane()}
            Try
                refresh()
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.Connect, "SetupTaskPanes " & ex.ToString, False)
            End Try
        Next
    End Sub

    Private Shared Sub SetPaneRibbons(ribbon As IRibbonUI)
        For Each pane As Common.Taskpane In {coreColorTools, coreShapeTools, coreGalleryTools, coreChartTools}
            If pane IsNot Nothing Then pane.SetRibbon(ribbon)
        Next
    End Sub

    Public Sub RibbonLoaded(ribbon As IRibbonUI)
        myRibbon = ribbon
        If PTR Is Nothing Then PTR = New PTRibbon()
        PTR.SetContext(Appl, ribbon)
        SetPaneRibbons(ribbon)
    End Sub

    Public Function SetRibbonName(control As IRibbonControl) As String
        Return CommonBL.ProductName
    End Function

    ''' <summary>
    ''' The activation commands show only while no licence is active, the context-menu entries
    ''' only while ShowValviLorContextMenus is on, RelaunchRequired only while an upgrade is pending.
    ''' </summary>
    Public Function GetVisible(control As IRibbonControl) As Boolean
        Select Case GetSenderId(control.Id)
            Case "ActivateByUsername", "ActivateProduct", "StartFreeTrial"
                Return LicenceMgt.licenceFeatures <= LicenceMods.None
            Case "ContextMenuTableButtonPasteTableWithSourceFormatting", "ContextMenuTableWholeButtonPasteTableWithSourceFormatting",
                 "ContextMenuTextEditButtonPasteTableWithSourceFormatting", "ContextMenuFrameButtonPasteTableWithSourceFormatting",
                 "ContextMenuShapeButtonPasteTableWithSourceFormatting", "UnGroupTable2", "UnGroupTable3", "Charts4", "Charts5",
                 "SlideNumberingMenuThumbnail", "SetLanguageSlide2", "SlideNumberingMenuSlideSorter"
                Return My.Settings.ShowValviLorContextMenus
            Case "RelaunchRequired"
                Return My.Settings.upgradePending
            Case Else
                Return True
        End Select
    End Function

    Public Sub OnRibbonAction(control As IRibbonControl)
        ButtonActions(control.Id, control.Tag, False, True, Nothing, False)
    End Sub

    Public Sub StopTasks()
        PTR?.StopTasks()
    End Sub

    Protected Friend Shared Sub InvalidateControlWrapper(controlName As String)
        PTRibbon.InvalidateControlWrapper(controlName)
    End Sub

    Protected Friend Shared Sub InvalidateWrapper()
        PTRibbon.InvalidateWrapper()
    End Sub

    ''' <summary>
    ''' Text that narrows the enabled ribbon buttons to those whose label holds it ("" shows all).
    ''' </summary>
    Friend Shared SearchText As String = ""

    Friend Shared Function MatchSearchText(senderId As String) As Boolean
        Dim props As FunctionNames.ControlProperties = Nothing
        Dim label As String = If(FunctionNames.Controls.TryGetValue(senderId, props), props.Labelname, senderId)
        Return label.IndexOf(SearchText, StringComparison.OrdinalIgnoreCase) >= 0
    End Function

    ''' <summary>
    ''' Imports the settings of an older version's config.xml from the data folder once, then keeps
    ''' it as config.xml.old.
    ''' </summary>
    Private Shared Sub ReadOldConfigXML()
        Dim oldFile As String = CommonBL.configPathXMLFile
        If Not IO.File.Exists(oldFile) Then Return
        Dim reader As New ConfigReader()
        If reader.LoadFile(oldFile) = DialogResult.OK Then
            reader.Settings.SaveSettings(False, ConfigFilter.ProcessMode.Import, Nothing, IO.Path.GetDirectoryName(oldFile))
        End If
        IO.File.Move(oldFile, oldFile & ".old")
    End Sub

End Class
