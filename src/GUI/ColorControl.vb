' Hosts a color palette, a proofing/guides view and a gallery inside one task pane, and keeps them
' in step with the pane's size, dock position and the Office theme. Most palette calls are passed
' on to ColorPanelControl, and their exceptions are logged through CommonBL.SaveLog instead of
' being thrown. The Resize handler does most of the work: it sizes the hosts for the current dock
' position and records widths so it can tell a pane resize from a window resize. When it sees a
' first run, a new icon size or a new dock position, it refreshes the palette, saves settings and
' invalidates the ribbon. UpdateThemeColor pushes the current theme into the WinForms controls,
' the WPF palette and each view model, and the Sync methods forward to the guides view model only
' while the guides view is shown.
Option Compare Text
Imports D = System.Drawing
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Windows
Imports System.Windows.Media
Imports System.Security.Permissions
Imports System.Runtime.InteropServices
Imports QuaveVan.GUI
Imports QuaveVan.ColorTaskpane.BL

Namespace GUI
Partial Public Class ColorControl
    Implements NetOffice.OfficeApi.Tools.ITaskPane

#Region "Variables"
    ''' <summary>
    ''' Width of this control at the last baseline; zero means no baseline yet, which the Resize
    ''' handler tests by comparing with Nothing.
    ''' </summary>
    Private _oldToolbarWidth As Single
    ''' <summary>
    ''' Width of the active application window at the last baseline, used to tell whether a resize
    ''' came from the whole window or from the pane alone.
    ''' </summary>
    Private _oldAppWidth As Single
    ''' <summary>
    ''' Minus one means no icon size recorded yet, so the first measured size is stored without
    ''' forcing a refresh.
    ''' </summary>
    Private lastIconSize As PanelIconsSizes = -1
    Private _OfficeThemeColor As QuaveVan.ThemeChange

    ''' <summary>
    ''' Cached copy of the palette's full theme color string, updated only after RefreshPalette
    ''' succeeds.
    ''' </summary>
    Friend FullCurrentThemeAsString As String
#End Region

#Region "Control"

    ''' <summary>
    ''' ProofingHost holds one child at a time, so showing proofing replaces the toolbox view and
    ''' the other way round.
    ''' </summary>
    Private Sub ToolboxNavigation_ShowProofing(sender As Object, e As EventArgs)
        ProofingHost.Child = UcProofing
    End Sub

    Private Sub ToolboxNavigation_ShowToolbox(sender As Object, e As EventArgs)
        ProofingHost.Child = UcToolbox
    End Sub
#End Region

#Region "Properties"
    Public Sub New()
        ' required call for any windows form
        MyBase.New()

        ' Failures here are logged, not rethrown, so the control is still created even if
        ' InitializeComponent or the width setup fails.
        Try
            CommonBL.WriteDebugLogAll("ColorControl New()")

            InitializeComponent()

            CommonBL.WriteDebugLogAll("ColorControl InitializeComponent complete()")

            ' The palette host starts at the shared width held by the core object.
            ElementHost.Width = AddinCore.coreColorTools.ColorHostWidth

        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try

        CommonBL.WriteDebugLogAll("ColorControl Eleemnt.Width set")

    End Sub

    Public Sub OnDockPositionChanged(position As NetOffice.OfficeApi.Enums.MsoCTPDockPosition) Implements NetOffice.OfficeApi.Tools.ITaskPane.OnDockPositionChanged


    End Sub

    Public Sub OnVisibleStateChanged(visible As Boolean) Implements NetOffice.OfficeApi.Tools.ITaskPane.OnVisibleStateChanged
    End Sub

    ''' <summary>
    ''' sets one common palette object, Critical to assure one single palette version throughout the application
    ''' </summary>
    ''' <param name="paletteObject"></param>
    ''' <remarks></remarks>
    Friend Sub SetPaletteObject(ByRef paletteObject As Palette)
        Try
            ColorPanelControl.SetPaletteObject(paletteObject)
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' sets one common core object, Critical to assure one single version throughout the application
    ''' </summary>
    ''' <param name="core"></param>
    ''' <remarks></remarks>
    Friend Sub SetCoreObject(ByRef core As CoreColorTools)
        Try
            ColorPanelControl.SetCoreObject(core)
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' Forwards the software-only rendering choice to the palette control.
    ''' </summary>
    Friend Sub SetRenderModeL2(ForceSoftwareOnly As Boolean)
        ColorPanelControl.SetRenderModeL3(ForceSoftwareOnly)
    End Sub

    Public Property OfficeThemeColor As QuaveVan.ThemeChange
        Get
            Return _OfficeThemeColor
        End Get
        Set(value As QuaveVan.ThemeChange)
            _OfficeThemeColor = value
        End Set
    End Property


    Friend ReadOnly Property Palette As Palette
        Get
            Return ColorPanelControl.GetPaletteObject
        End Get
    End Property

    ''' <summary>
    ''' finalizes initialisation of colors (by making the Palette object available)
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub RefreshPalette(Optional pal As Palette = Nothing, Optional force As Boolean = False)
        ' FullCurrentThemeAsString is read only after the palette refresh, so it matches the
        ' refreshed palette; if the refresh throws, the old string is kept.
        Try
            ColorPanelControl.RefreshPalette(pal, force)
            Me.FullCurrentThemeAsString = ColorPanelControl.FullThemeColorString
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

    Friend Function CurrentVersion() As Long
        Return ColorPanelControl.Version
    End Function

    Protected Friend Property ProofingVisible As Boolean
        Get
            ' Reports true only when the host is visible and the proofing view is the visible one
            ' inside it.
            Return ProofingHost.Visible AndAlso UcProofing.Visibility = Windows.Visibility.Visible
        End Get
        Set(value As Boolean)
            ProofingHost.Visible = value
            UcProofing.Visibility = Visibility.Visible
        End Set
    End Property

    Protected Friend Property GuidesVisible As Boolean
        Get
            ' Same test as ProofingVisible, but for the toolbox view.
            Return ProofingHost.Visible AndAlso UcToolbox.Visibility = Windows.Visibility.Visible
        End Get
        Set(value As Boolean)
            ProofingHost.Visible = value
            UcToolbox.Visibility = Visibility.Visible

        End Set
    End Property

    Protected Friend Property GalleryVisible As Boolean
        Get
            ' Reads the gallery setting rather than the host's Visible flag, and returns false
            ' when the host or gallery has not been created.
            Return HostWinForms IsNot Nothing AndAlso UcGallery IsNot Nothing AndAlso My.Settings.galleryToolsPaneShow
        End Get
        Set(value As Boolean)
            HostWinForms.Visible = value
            ' The gallery may not exist, so only the host is guaranteed to be updated.
            If UcGallery IsNot Nothing Then
                UcGallery.Visible = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' refresh shape elements (to be replayed outside runtime)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property refreshShapeElements As Boolean = False
    Public Property shapeElementsInitiated As Boolean = False


#End Region

#Region "Attribute Helper"
    ''' <summary>
    ''' Consumes the flag, so one request causes one slide element reload however many times this is
    ''' called.
    ''' </summary>
    Protected Friend Sub CheckShapeElementRefresh()
        If refreshShapeElements Then
            Me.SyncSlideElements()
            refreshShapeElements = False
        End If
    End Sub

    Friend Sub PaletteInitialised()
        Try
            ColorPanelControl.PaletteInitialised()
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub
#End Region

#Region "Event Handler"

    ''' <summary>
    ''' Makes the first resize that passes all checks refresh the palette and save settings, even
    ''' when no size or dock change was detected.
    ''' </summary>
    Private FirstRun As Boolean = True

    Friend Sub OnConnection(application As NetOffice.COMObject, parentPane As NetOffice.OfficeApi._CustomTaskPane, customArguments As Object()) Implements NetOffice.OfficeApi.Tools.ITaskPane.OnConnection

    End Sub
    Friend Sub OnDisconnection() Implements NetOffice.OfficeApi.Tools.ITaskPane.OnDisconnection

    End Sub

    Private Sub ColorControl_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        Try
            CommonBL.WriteDebugLogAll("ColorControl_Resize start")

            ' Skipped while the task pane is still being created; when coreColorTools is Nothing
            ' the null comparison counts as false, so the block is skipped as well.
            If AddinCore.coreColorTools?.bCreatingtaskPane <> True Then
                Dim tp As NetOffice.OfficeApi._CustomTaskPane = AddinCore.coreColorTools.GetActiveWindowTaskPane()
                Dim iNewHeight As Integer
                Dim bForcePaletteRefresh As Boolean = False
                'can occur that no active presentation
                If tp IsNot Nothing AndAlso CommonBL.IsActiveWindow() Then

                    ' For top or bottom docking the pane's height is the relevant dimension, and
                    ' the host's height is set to the same shared width value.
                    If tp.DockPosition = NetOffice.OfficeApi.Enums.MsoCTPDockPosition.msoCTPDockPositionBottom OrElse tp.DockPosition = NetOffice.OfficeApi.Enums.MsoCTPDockPosition.msoCTPDockPositionTop Then
                        'if bottom, the height neeeds to be correct. Good side effect the app crashes less often if the height is correct
                        iNewHeight = sender.height
                        ElementHost.Height = AddinCore.coreColorTools.ColorHostWidth
                    Else
                        ' For side or floating docking the pane's width is used, and the pane is
                        ' widened if it is narrower than the palette.
                        iNewHeight = sender.width
                        'ensure the colortools pane is never smaller than Color elements pane
                        SizePaneToColorToolbarWidth(tp)
                        If Not ElementHost.AutoSize Then ElementHost.AutoSize = True
                        ' AndAlso binds tighter than OrElse. The left panel shows when color tools
                        ' are hidden, or when they are shown and the pane is over 140 wide; at
                        ' width 120 with color tools shown it is hidden.
                        Me.LeftPanel.Visible = If(sender.width > 140 AndAlso My.Settings.colorToolsPaneShow OrElse Not My.Settings.colorToolsPaneShow, True, False)

                        ' The theme must be loaded before its side pane background is read on the
                        ' next line.
                        If OfficeThemeColor Is Nothing Then
                            Me.UpdateThemeColor()
                        End If
                        Me.OuterPanel.BackColor = OfficeThemeColor.BackgroundColorSidePanes

                        If My.Settings.colorToolsPaneShow AndAlso My.Settings.ProofingToolsShow = False AndAlso My.Settings.GuidesShow = False Then
                        End If
                    End If

                    ' On the first pass the current sizes only become the baseline; nothing is
                    ' compared.
                    If _oldToolbarWidth = Nothing Then
                        _oldToolbarWidth = sender.width
                        _oldAppWidth = AddinCore.Appl.ActiveWindow.Width
                    Else
                        ' Are we resizing the ColorTools pane or the whole Powerpoint window?
                        If _oldAppWidth <> AddinCore.Appl.ActiveWindow.Width Then
                            ' When the application window has changed width, the new sizes become
                            ' the baseline and no icon-size check is made.
                            _oldToolbarWidth = sender.width
                            _oldAppWidth = AddinCore.Appl.ActiveWindow.Width
                        ElseIf iNewHeight Then
                            ' invalidate ribbon if needed, if the icon size has changed
                            Dim newIconSize As PanelIconsSizes = ColorPanelControl.GetIconSize()
                            ' Reached when the pane alone was resized and iNewHeight is non-zero;
                            ' a change in icon size forces a palette refresh and a ribbon update.
                            If lastIconSize = -1 Then
                                lastIconSize = newIconSize
                            ElseIf newIconSize <> lastIconSize Then
                                lastIconSize = newIconSize
                                bForcePaletteRefresh = True
                            End If
                        End If
                    End If

                    'check if position changed, then colors to be reloaded
                    If My.Settings.colorToolsDockPosition <> tp.DockPosition Then
                        My.Settings.colorToolsDockPosition = tp.DockPosition
                        bForcePaletteRefresh = True
                    End If

                    ' Docks the palette host to the same side as the pane before layout is redone.
                    SetupProofingLocation(tp)

                    'List of actions that require the palette info data is set?
                    If FirstRun OrElse bForcePaletteRefresh Then
                        ' The settings save follows the refresh, so the stored dock position is
                        ' written once the palette has been rebuilt.
                        AddinCore.coreColorTools.RefreshPalette(True, False, False)
                        FirstRun = False
                        CommonBL.SaveMySettings(False)

                    End If
                    ' Redraw and relayout run on every pass that reaches here, whether or not the
                    ' palette was refreshed.
                    ColorPanelControl.InvalidateVisual()
                    OuterPanel.PerformLayout()

                    ' The ribbon is invalidated only when the icon size or dock position changed.
                    If bForcePaletteRefresh Then PTRibbon.InvalidateWrapper()
                End If
            End If
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try

        CommonBL.WriteDebugLogAll("ColorControl_Resize end")
    End Sub

#End Region

#Region "API Functions"

    Protected Friend Sub SetColorToolbarWidth()
        ' The palette grid's computed scrollbar state decides whether the system scrollbar width
        ' is subtracted.
        Dim vScrollBarVisibility As System.Windows.Visibility = CType(Me.ElementHost.Child, ColorPanelControl2).PaletteGridArea.ComputedVerticalScrollBarVisibility
        ' With a host width of 200 and a system scrollbar width of 17, the result is 183 when the
        ' scrollbar is hidden and 200 when it is shown.
        Dim newWidth As Integer = AddinCore.coreColorTools.ColorHostWidth - If(vScrollBarVisibility = Visibility.Visible, 0, Windows.Forms.SystemInformation.VerticalScrollBarWidth)
        If Me.ElementHost.Width <> newWidth Then
            Me.ElementHost.Width = newWidth
        End If
    End Sub

    ''' <summary>
    ''' Uses the same formula as SetColorToolbarWidth but only returns the width, so the two must
    ''' stay in step.
    ''' </summary>
    Protected Friend Function GetColorToolbarWidth() As Integer
        Dim vScrollBarVisibility As Visibility = CType(Me.ElementHost.Child, ColorPanelControl2).PaletteGridArea.ComputedVerticalScrollBarVisibility
        Return AddinCore.coreColorTools.ColorHostWidth - If(vScrollBarVisibility = Visibility.Visible, 0, Windows.Forms.SystemInformation.VerticalScrollBarWidth)
    End Function

    ''' <summary>
    ''' Only ever widens the pane; with a toolbar width of 183 the pane is kept at least 200 wide.
    ''' Errors, including the lack of an active pane, are ignored.
    ''' </summary>
    Protected Friend Sub SizePaneToColorToolbarWidth(pane As NetOffice.OfficeApi._CustomTaskPane)
        Try
            If pane Is Nothing Then pane = AddinCore.coreColorTools.GetActiveWindowTaskPane
            Dim minPaneSize As Integer = GetColorToolbarWidth() + 17
            If pane.Width < minPaneSize Then pane.Width = minPaneSize
        Catch ex As Exception
        End Try
    End Sub

    Friend Sub SetupProofingLocation(pane As NetOffice.OfficeApi._CustomTaskPane)
        ' The palette host docks to the same side as the pane; a floating pane is treated like
        ' right docking.
        Select Case pane.DockPosition

            Case NetOffice.OfficeApi.Enums.MsoCTPDockPosition.msoCTPDockPositionLeft
                ElementHost.Dock = System.Windows.Forms.DockStyle.Left
            Case NetOffice.OfficeApi.Enums.MsoCTPDockPosition.msoCTPDockPositionTop
                ElementHost.Dock = System.Windows.Forms.DockStyle.Top
            Case NetOffice.OfficeApi.Enums.MsoCTPDockPosition.msoCTPDockPositionRight
                ElementHost.Dock = System.Windows.Forms.DockStyle.Right
            Case NetOffice.OfficeApi.Enums.MsoCTPDockPosition.msoCTPDockPositionBottom
                ElementHost.Dock = System.Windows.Forms.DockStyle.Bottom
            Case NetOffice.OfficeApi.Enums.MsoCTPDockPosition.msoCTPDockPositionFloating
                ElementHost.Dock = System.Windows.Forms.DockStyle.Right
        End Select
    End Sub

    Friend Sub UpdateThemeColor()
        Try

            Dim ToolBar As ColorPanelControl2 = CType(ElementHost.Child, ColorPanelControl2)
            ' Theme colors are reapplied only when none are cached or the palette's background no
            ' longer matches the cached ribbon background.
            If OfficeThemeColor Is Nothing OrElse Not ToolBar.BackgroundColorAsColor.Equals(OfficeThemeColor.BackgroundColorRibbon) Then
                ' The theme is reloaded first, so the following comparisons use the current Office
                ' theme.
                OfficeThemeColor = AddinCore.OfficeThemeColor()

                Me.BackColor = OfficeThemeColor.BackgroundColorSidePanes
                Me.ForeColor = OfficeThemeColor.ForegroundColor
                ElementHost.BackColor = OfficeThemeColor.BackgroundColorSidePanes
                LeftPanel.BackColor = OfficeThemeColor.BackgroundColorSidePanes

                'Update palette control
                ToolBar.ColorPanelRoundedCornerBackground.Background = AddinCore.OfficeThemeColor.BackgroundColorRibbon.ToSolidColorBrush
                ToolBar.ColorPanelRoundedCornerBackground.BorderBrush = AddinCore.OfficeThemeColor.BackgroundColorMenuHover.ToSolidColorBrush
                ToolBar.ScrollbarColor = AddinCore.OfficeThemeColor.Scrollbar.ToSolidColorBrush
                ToolBar.ScrollbarHoverColor = AddinCore.OfficeThemeColor.ScrollbarHover.ToSolidColorBrush

                ' Computed before the background is replaced, so it records whether the palette's
                ' old background differs from the new ribbon color.
                Dim bChangeColourMood As Boolean = Not ToolBar.BackgroundColorAsColor.Equals(OfficeThemeColor.BackgroundColorRibbon)
                ToolBar.BackgroundColor = OfficeThemeColor.BackgroundColorRibbon.ToSolidColorBrush

                ' A changed background forces a palette refresh, which also updates
                ' FullCurrentThemeAsString.
                If bChangeColourMood Then RefreshPalette(, True)

                'Update Color tools
                QuaveVan.Common.DefaultControl.SetColors(Me, False)
                ' Whichever view is in ProofingHost is reached through the host, the other through
                ' its field, so both view models get the theme.
                If TypeOf (ProofingHost.Child) Is ucProofing Then
                    Dim proofingView As ucProofing = Me.ProofingHost.Child
                    If proofingView.DataContext IsNot Nothing Then
                        CType(proofingView.DataContext, ProofingLib.ViewModels.vmProofing).OfficeThemeColor = AddinCore.OfficeThemeColor
                    End If
                    If UcToolbox.DataContext IsNot Nothing Then
                        CType(UcToolbox.DataContext, QuaveVan.Guides.GuidesViewModel).OfficeThemeColor = AddinCore.OfficeThemeColor
                    End If
                ElseIf TypeOf (ProofingHost.Child) Is GuidesView Then
                    Dim guidesView As GuidesView = Me.ProofingHost.Child
                    If guidesView.DataContext IsNot Nothing Then
                        CType(guidesView.DataContext, QuaveVan.Guides.GuidesViewModel).OfficeThemeColor = AddinCore.OfficeThemeColor
                    End If
                    If UcProofing.DataContext IsNot Nothing Then
                        CType(UcProofing.DataContext, QuaveVan.ProofingLib.ViewModels.vmProofing).OfficeThemeColor = AddinCore.OfficeThemeColor
                    End If
                End If

                If HostWinForms.Controls.Count > 0 Then
                End If
                ' The navigation view model is updated only when the navigation host actually
                ' holds that view type.
                If TypeOf (toolboxNavigationHost.Child) Is ToolboxNavigationView Then
                    Dim tbExtender As ToolboxNavigationView = toolboxNavigationHost.Child
                    If tbExtender.DataContext IsNot Nothing Then
                        CType(tbExtender.DataContext, ToolboxNavigationViewModel).OfficeThemeColor = AddinCore.OfficeThemeColor
                    End If

                End If


            End If
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, "ColorControl.UpdateThemeColor:" & ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads guides only while the guides view is shown; errors are ignored.
    ''' </summary>
    Friend Sub SyncGuides()
        Try
            If TypeOf (ProofingHost.Child) Is GuidesView Then
                Dim guidesView As GuidesView = Me.ProofingHost.Child

                If guidesView.DataContext IsNot Nothing Then
                    CType(guidesView.DataContext, QuaveVan.Guides.GuidesViewModel).GetGuides()
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Friend Sub SyncGuidesVisibility(newState As Boolean)
        Try
            If TypeOf (ProofingHost.Child) Is GuidesView Then
                Dim guidesView As GuidesView = Me.ProofingHost.Child

                If guidesView.DataContext IsNot Nothing Then
                    Dim viewModel As QuaveVan.Guides.GuidesViewModel = CType(guidesView.DataContext, QuaveVan.Guides.GuidesViewModel)
                    ' The flag is cleared only while IsGuidesOn is set and restored before the
                    ' guides are reloaded.
                    viewModel.UpdateShowGuidesOnRibbon = False
                    viewModel.IsGuidesOn = newState
                    viewModel.UpdateShowGuidesOnRibbon = True
                    viewModel.GetGuides()
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' updates the Slide elements according to shape presence
    ''' </summary>
    Friend Sub SyncSlideElements()
        ' Thumbnails are reloaded only while the guides view is shown and has a view model; errors
        ' are ignored.
        Try
            If TypeOf (ProofingHost.Child) Is GuidesView Then
                Dim guidesView As GuidesView = Me.ProofingHost.Child

                If guidesView.DataContext IsNot Nothing Then
                    CType(guidesView.DataContext, QuaveVan.Guides.GuidesViewModel).ReloadThumbnails()

                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region

End Class

End Namespace
