Imports QuaveVan.Features.Colors.ColorExtensions

''' <summary>
''' Behaviour of the colour drop-down: the swatches are filled from the active presentation's
''' theme when it opens, a pick is reported to the owning ColorPickerButton, and colours added
''' through "Add more colors" are kept as recent colours for every drop-down of the session.
''' </summary>
Partial Public Class ColorPickerDropDown

    ''' <summary>
    ''' Most recent first; at most as many as there are Recent swatches.
    ''' </summary>
    Private Shared ReadOnly RecentColors As New List(Of ColorDef)

    Public Sub New()
        InitializeComponent()
    End Sub

    Friend Sub New(parentButton As ColorPickerButton)
        Me.New()
        _parentButton = parentButton
        _Style = parentButton.Style
        _ShowNoFillMenu = parentButton.ShowNoFillMenu
        _ShowRecentPPTFileCustomColors = True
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
        Dim recentIcons = RecentColorPanel.Controls.OfType(Of ColorPickerColorIcon).ToList()
        For i As Integer = 0 To recentIcons.Count - 1
            recentIcons(i).ColorDef = If(i < RecentColors.Count, RecentColors(i), Nothing)
            recentIcons(i).Visible = i < RecentColors.Count
        Next
        lblRecent.Visible = _ShowRecentPPTFileCustomColors
        RecentColorPanel.Visible = _ShowRecentPPTFileCustomColors AndAlso RecentColors.Count > 0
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
    ''' Any colour from the colour dialog becomes the first recent colour and the pick.
    ''' </summary>
    Private Sub MenuAddCustomColors_Click(sender As Object, e As EventArgs) Handles MenuAddCustomColors.Click
        ' ColorDialog keeps custom colours as BGR integers (ToOle order).
        dlgColour.CustomColors = RecentColors.Select(Function(c) ColorTranslator.ToOle(c.Colour)).ToArray()
        If _selectedColor IsNot Nothing AndAlso Not _selectedColor.IsEmpty() Then dlgColour.Color = _selectedColor.Colour
        allowClose = False
        If dlgColour.ShowDialog(Me) = DialogResult.OK Then
            Dim cd As New ColorDef(Color.FromArgb(255, dlgColour.Color))
            AddRecentColor(cd)
            ReportColor(cd)
        End If
        allowClose = True
    End Sub

    Protected Friend Shared Sub AddRecentColor(cd As ColorDef)
        RecentColors.RemoveAll(Function(c) c.IsEqual(cd))
        RecentColors.Insert(0, cd)
        While RecentColors.Count > 20
            RecentColors.RemoveAt(RecentColors.Count - 1)
        End While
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
