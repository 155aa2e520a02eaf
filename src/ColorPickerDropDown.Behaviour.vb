Imports QuaveVan.Features.Colors.ColorExtensions

''' <summary>
''' Behaviour of the colour drop-down: the swatches are filled from the active presentation's
''' theme when it opens, a pick is reported to the owning ColorPickerButton. Colours added
''' through "Add more colors" are the active presentation's custom colours (PowerPoint's extra
''' colours, saved with it); those added through "Add Color" go to the QuaveVan colour toolbar.
''' </summary>
Partial Public Class ColorPickerDropDown

    Public Sub New()
        InitializeComponent()
    End Sub

    Friend Sub New(parentButton As ColorPickerButton)
        Me.New()
        _parentButton = parentButton
        _Style = parentButton.Style
        _ShowNoFillMenu = parentButton.ShowNoFillMenu
        _ShowRecentPPTFileCustomColors = True
        _ShowQuaveVanColorToolbarColors = True
        _selectedColor = parentButton.ColorDef
    End Sub

    Protected Friend ReadOnly Property SelectedColor As ColorDef
        Get
            Return _selectedColor
        End Get
    End Property

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        FillSwatches()
        If _parentButton IsNot Nothing Then SetLocation()
    End Sub

    Private Iterator Function AllIcons() As IEnumerable(Of ColorPickerColorIcon)
        For Each panel In {ThemeColorPanel, StandardColorPanel, CustomColorPanel, RecentColorPanel}
            For Each ctrl As Control In panel.Controls
                If TypeOf ctrl Is ColorPickerColorIcon Then Yield CType(ctrl, ColorPickerColorIcon)
            Next
        Next
    End Function

    Private Sub FillSwatches()
        For Each swatch In AllIcons()
            swatch.ParentDropdown = Me
            swatch.ResolveValue()
        Next
        Dim recentColors = PresentationColors()
        ShowColors(RecentColorPanel, recentColors)
        ' The palette is WPF: where it cannot load, the toolbar's section stays empty.
        Try
            ShowColors(CustomColorPanel, ToolbarColors())
        Catch ex As Exception
            ShowColors(CustomColorPanel, New List(Of ColorDef))
        End Try
        lblRecent.Visible = _ShowRecentPPTFileCustomColors
        RecentColorPanel.Visible = _ShowRecentPPTFileCustomColors AndAlso recentColors.Count > 0
        MenuAddCustomColors.Visible = _ShowRecentPPTFileCustomColors
        LineControlUnderRecentPresentationColors.Visible = _ShowRecentPPTFileCustomColors
        lblValviLorColors.Visible = _ShowQuaveVanColorToolbarColors
        CustomColorPanel.Visible = _ShowQuaveVanColorToolbarColors
        MenuAddValviLorColor.Visible = _ShowQuaveVanColorToolbarColors
        LineControlUnderValviLorColors.Visible = _ShowQuaveVanColorToolbarColors
        MenuNoFill.Visible = _ShowNoFillMenu
        MenuNoFill.Text = If(_Style = ColorPickerButton.ColorType.Fill, "&No Fill", If(_Style = ColorPickerButton.ColorType.Font, "&Automatic", "&No Outline"))
        LineControlUnderCustomColors.Visible = _ShowNoFillMenu
        ' The swatch matching the button's colour is marked.
        For Each swatch In AllIcons()
            swatch.Selected = swatch.HasColor AndAlso swatch.ColorDef.IsEqual(_selectedColor)
            If swatch.Selected Then selectedIcon = swatch
        Next
    End Sub

    Private Shared Sub ShowColors(panel As FlowLayoutPanel, colors As List(Of ColorDef))
        Dim icons = panel.Controls.OfType(Of ColorPickerColorIcon).ToList()
        For i As Integer = 0 To icons.Count - 1
            icons(i).ColorDef = If(i < colors.Count, colors(i), Nothing)
            icons(i).Visible = i < colors.Count
        Next
    End Sub

    ''' <summary>
    ''' The active presentation's custom colours; none without a presentation.
    ''' </summary>
    Private Shared Function PresentationColors() As List(Of ColorDef)
        Try
            Dim extra = AddinCore.Appl.ActivePresentation.ExtraColors
            Return Enumerable.Range(1, extra.Count).Select(Function(i) New ColorDef(ColorTranslator.FromOle(extra(i)))).ToList()
        Catch ex As Exception
            Return New List(Of ColorDef)
        End Try
    End Function

    ''' <summary>
    ''' The user-defined colours of the QuaveVan colour toolbar (not their variants), at most 50.
    ''' </summary>
    Private Shared Function ToolbarColors() As List(Of ColorDef)
        Return coreColorTools._palette.GetSubList(True).Where(Function(item) item.Brightness = 0).Take(50).Select(Function(item) New ColorDef(item.Color.ToDrawingColor)).ToList()
    End Function

    ''' <summary>
    ''' Opens below the button, or above it when there is no room below.
    ''' </summary>
    Private Sub SetLocation()
        Dim currentScreen = Screen.FromControl(_parentButton)
        Dim locateOnScreen = _parentButton.PointToScreen(Point.Empty)
        Dim loc As Point
        If locateOnScreen.Y + _parentButton.Height + Me.Height > currentScreen.Bounds.Bottom Then
            loc.Y = locateOnScreen.Y - Me.Height
        Else
            loc.Y = locateOnScreen.Y + _parentButton.Height
        End If
        If locateOnScreen.X + Me.Width > currentScreen.Bounds.Right Then
            loc.X = locateOnScreen.X + _parentButton.Width - Me.Width
        Else
            loc.X = locateOnScreen.X
        End If
        Me.Location = loc
    End Sub

    ''' <summary>
    ''' Called by a swatch when it is clicked.
    ''' </summary>
    Protected Friend Sub PickColor(swatch As ColorPickerColorIcon)
        selectedIcon = swatch
        ReportColor(swatch.ColorDef)
    End Sub

    Private Sub ReportColor(cd As ColorDef)
        _selectedColor = cd
        If _parentButton IsNot Nothing Then
            _parentButton.SetColorFromDropdown(cd)
            _parentButton.CloseForm()
        Else
            Close()
        End If
    End Sub

    Private Sub MenuNoFill_Click(sender As Object, e As EventArgs) Handles MenuNoFill.Click
        selectedIcon = Nothing
        ReportColor(New ColorDef(Color.Transparent))
    End Sub

    ''' <summary>
    ''' The colour dialog's colour (Nothing when cancelled), starting from the button's.
    ''' </summary>
    Private Function AskColor() As ColorDef
        ' ColorDialog keeps custom colours as BGR integers (ToOle order).
        dlgColour.CustomColors = PresentationColors().Select(Function(c) ColorTranslator.ToOle(c.Colour)).ToArray()
        If _selectedColor IsNot Nothing AndAlso Not _selectedColor.IsEmpty() Then dlgColour.Color = _selectedColor.Colour
        allowClose = False
        Try
            If dlgColour.ShowDialog(Me) <> DialogResult.OK Then Return Nothing
            Return New ColorDef(Color.FromArgb(255, dlgColour.Color))
        Finally
            allowClose = True
        End Try
    End Function

    ''' <summary>
    ''' Any colour from the colour dialog becomes a custom colour of the presentation and the pick.
    ''' </summary>
    Private Sub MenuAddCustomColors_Click(sender As Object, e As EventArgs) Handles MenuAddCustomColors.Click
        Dim cd = AskColor()
        If cd Is Nothing Then Return
        Try
            AddinCore.Appl.ActivePresentation.ExtraColors.Add(ColorTranslator.ToOle(cd.Colour))
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.ColorTools, "AddCustomColor " & ex.ToString, False)
        End Try
        ReportColor(cd)
    End Sub

    ''' <summary>
    ''' Any colour from the colour dialog becomes a user-defined colour of the QuaveVan colour
    ''' toolbar (for every presentation) and the pick.
    ''' </summary>
    Private Sub MenuAddValviLorColor_Click(sender As Object, e As EventArgs) Handles MenuAddValviLorColor.Click
        Dim cd = AskColor()
        If cd Is Nothing Then Return
        Try
            AddToolbarColor(cd.Colour)
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.ColorTools, "AddToolbarColor " & ex.ToString, False)
        End Try
        ReportColor(cd)
    End Sub

    ''' <summary>The step on the (WPF) palette in a method of its own.</summary>
    Private Shared Sub AddToolbarColor(c As Color)
        coreColorTools._palette.AddUserColor(c.ToWMColor, GUI.PaletteItemType.UserDefined, False, False)
        coreColorTools.RefreshPalette(True, True, True)
    End Sub

    Private Sub ColorPickerDropDown_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            If _parentButton IsNot Nothing Then _parentButton.CloseForm() Else Close()
        End If
    End Sub

    ''' <summary>
    ''' Once shown, a click anywhere else closes the drop-down, except while the colour dialog is
    ''' open.
    ''' </summary>
    Protected Overrides Sub OnShown(e As EventArgs)
        MyBase.OnShown(e)
        allowClose = True
    End Sub

    Private Sub ColorPickerDropDown_Deactivate(sender As Object, e As EventArgs) Handles Me.Deactivate
        If allowClose AndAlso _parentButton IsNot Nothing AndAlso _parentButton.showingForm Then
            _parentButton.CloseForm()
        End If
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
