' Shows a Palette as a grid of colour buttons, three per palette item (fill, outline and font),
' laid out in columns when the task pane is vertical and in rows when it is horizontal.
' RefreshPalette is the entry point. It keeps one Grid per palette name inside PaletteItemsControl
' and shows a cached grid when it can. Otherwise it builds a new grid through ClearButtons,
' LoadIcons and GenerateButtons, which adds definitions, gradients, separators, buttons and
' padding in that order. The button mouse handlers share _mouseDownControl: a press and release on
' the same button applies the colour, a press followed by a move starts a drag that reorders the
' palette, and a right press opens a small edit panel. Every edit saves the palette and asks _core
' to refresh, and OnRenderSizeChanged forces a rebuild when the orientation changes.
Option Compare Text
Imports System.Runtime.InteropServices
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Shapes
Imports QuaveVan.ColorTaskpane.BL
Imports NetOffice.OfficeApi.Enums

Namespace GUI
''' <summary>
''' Keeps this WPF control out of COM type exposure, even though it lives in an add-in assembly.
''' </summary>
<ComVisible(False)>
Public Class ColorPanelControl2
    Inherits UserControl

    ''' <summary>
    ''' Keys into the control's XAML Resources dictionary, used to style the rows, columns,
    ''' rectangles and buttons created in code below.
    ''' </summary>
    Const StyleGradientColumn As String = "GradientColumn"
    Const StyleGradientRow As String = "GradientRow"
    Const StyleSeparatorRow As String = "SeparatorRow"
    Const StyleSeparatorRowDefinition As String = "SeparatorRowDefinition"
    Const StyleSeparatorColumn As String = "SeparatorColumn"
    Const StyleSeparatorColumnDefinition As String = "SeparatorColumnDefinition"
    Const StyleButtonRow As String = "ButtonRow"
    Const StyleButtonColumn As String = "ButtonColumn"
    Const StylePaletteButton As String = "PaletteButton"
    Const StylePaletteButtonVariantNoGaps As String = "PaletteButtonVariantNoGaps"
    Const StylePaletteButtonVariantFirst As String = "PaletteButtonVariantFirst"
    Const StylePaletteButtonVariantCollapsed As String = "PaletteButtonVariantCollapsed"
    Const StyleEditButtonColumn As String = "EditButtonColumn"
    Const StyleEditButtonRow As String = "EditButtonRow"
    Const StyleEditThemeButtonRow As String = "EditThemeButtonRow"
    Const StyleEditThemeButtonColumn As String = "EditThemeButtonColumn"
    Const StyleDeleteButtonColumn As String = "DeleteButtonColumn"
    Const StyleDeleteButtonRow As String = "DeleteButtonRow"
    ''' <summary>
    ''' Tag placed on separator row and column definitions, so that OnDrop can skip them when it
    ''' turns a pointer position into a palette index.
    ''' </summary>
    Const DividerTag As String = "Divider"

    ''' <summary>
    ''' Asked to redraw the palette after every edit, add, delete or move made from this control.
    ''' </summary>
    Private _core As CoreColorTools
    Private _palette As Palette
    ''' <summary>
    ''' Orientation the current grids were built for. It stays Nothing until the first
    ''' OnRenderSizeChanged call. The edit panel and drop handling read it to choose between rows
    ''' and columns, while a rebuild asks IsVertical directly.
    ''' </summary>
    Private _vertical As Boolean?
    Private _editButton As Button
    Private _deleteButton As Button
    ''' <summary>
    ''' Created once in the constructor and reused by each new edit-panel button. DestroyEditPanel
    ''' clears the button Content so the image can be parented again.
    ''' </summary>
    Private ReadOnly _editImage As Image
    Private ReadOnly _settingsImage As Image
    Private ReadOnly _deleteImage As Image
    ''' <summary>
    ''' Chosen per icon size by LoadIcons; the Small fields hold the next size down and are used for
    ''' items drawn small.
    ''' </summary>
    Private _iconOutline As System.Drawing.Bitmap
    Private _iconFont As System.Drawing.Bitmap
    Private _iconFill As System.Drawing.Bitmap
    Private _iconSmallOutline As System.Drawing.Bitmap
    Private _iconSmallFont As System.Drawing.Bitmap
    Private _iconSmallFill As System.Drawing.Bitmap
    Private _iconNoOutline As System.Drawing.Bitmap
    Private _iconNoFont As System.Drawing.Bitmap
    Private _iconNoFill As System.Drawing.Bitmap
    ''' <summary>
    ''' Built lazily on the first LoadIcons call and kept afterwards, so a later icon-size change
    ''' does not rebuild them.
    ''' </summary>
    Private _dragDropCursorForVertical As Cursor
    Private _dragDropCursorForHorizontal As Cursor
    ''' <summary>
    ''' System.Drawing copy of BackgroundColor, used to test whether a button colour is too close to
    ''' the panel background.
    ''' </summary>
    Protected Friend BackgroundColorAsColor As System.Drawing.Color
    ''' <summary>
    ''' Set to the first cached grid whenever a new grid is built.
    ''' </summary>
    Private ReferencePaletteGrid As Grid
    ''' <summary>
    ''' Grid that every Create* method adds to. RefreshPalette must assign it before any of them
    ''' run.
    ''' </summary>
    Private CurrentPaletteGrid As Grid
    ''' <summary>
    ''' Name of the cached grid that is currently visible.
    ''' </summary>
    Friend Property FullThemeColorString As String
    ''' <summary>
    ''' Last Palette.Version this control built for; it starts at -1 so that it differs from any
    ''' real version.
    ''' </summary>
    Friend Version As Long = -1
    ''' <summary>
    ''' Button under the current left press, or Nothing. HandleMouseUp uses it to recognise a click,
    ''' and OnMouseMove uses it to start a drag.
    ''' </summary>
    Private _mouseDownControl As UserControl = Nothing

    ''' <summary>
    ''' Each of these three properties is registered with UserControl as the owner type and a
    ''' transparent default brush.
    ''' </summary>
    Public Shared ScrollbarColorProperty As DependencyProperty = DependencyProperty.Register("ScrollbarColor", GetType(Brush), GetType(UserControl), New PropertyMetadata(Brushes.Transparent))
    Public Shared ScrollbarHoverColorProperty As DependencyProperty = DependencyProperty.Register("ScrollbarHoverColor", GetType(Brush), GetType(UserControl), New PropertyMetadata(Brushes.Transparent))
    Public Shared BackgroundColorProperty As DependencyProperty = DependencyProperty.Register("BackgroundColor", GetType(Brush), GetType(UserControl), New PropertyMetadata(Brushes.Transparent))
    Public Property ScrollbarColor() As Brush
        Get
            Return DirectCast(GetValue(ScrollbarColorProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            SetValue(ScrollbarColorProperty, value)
        End Set
    End Property
    Public Property ScrollbarHoverColor() As Brush
        Get
            Return DirectCast(GetValue(ScrollbarHoverColorProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            SetValue(ScrollbarHoverColorProperty, value)
        End Set
    End Property
    Public Property BackgroundColor() As Brush
        Get
            Return DirectCast(GetValue(BackgroundColorProperty), Brush)
        End Get
        Set(ByVal value As Brush)
            ' Only assignments through this CLR setter refresh BackgroundColorAsColor. A value
            ' written with SetValue on the dependency property, as bindings and styles do, leaves
            ' the System.Drawing copy unchanged.
            SetValue(BackgroundColorProperty, value)
            Dim c = CObj(TryCast(value, SolidColorBrush)).Color
            BackgroundColorAsColor = System.Drawing.Color.FromArgb(c.A, c.R, c.G, c.B)
        End Set
    End Property

    ''' <summary>
    ''' InitializeComponent must run first so that the named XAML parts and Resources exist before
    ''' any other member uses them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        _editImage = Toolkit.GetIcon(My.Resources.IconEdit)
        _settingsImage = Toolkit.GetIcon(My.Resources.SettingsCog10)
        _deleteImage = Toolkit.GetIcon(My.Resources.IconDelete)
    End Sub
    Public Function IsVerticalScrollBarVisible()
        ' True when the ScrollViewer's content is taller than its visible area, meaning a vertical
        ' scroll bar is needed.
        Return PaletteGridArea.ExtentHeight > PaletteGridArea.ViewportHeight
    End Function
    ''' <summary>
    ''' Drops cached grids built for an older palette version. The text between the first underscore
    ''' of a grid's name and the next underscore is read as that version. The loop runs backwards so
    ''' that RemoveAt never shifts an entry that is still to be visited.
    ''' </summary>
    Private Sub RemoveOldGrids()
        For i As Integer = PaletteItemsControl.Items.Count - 1 To 0 Step -1
            Dim itemGrid = TryCast(PaletteItemsControl.Items(i), Grid)
            If itemGrid IsNot Nothing Then
                Dim s = itemGrid.Name
                Dim iStart = s.IndexOf("_"c) + 1
                Dim iEnd = s.IndexOf("_", iStart + 1)
                Dim n As Integer
                ' For example, the name "P_12_x" gives iStart 2 and iEnd 4, so "12" is parsed;
                ' with Palette.Version 13 the grid is removed. Names whose segment does not parse
                ' are kept.
                If Integer.TryParse(s.Substring(iStart, iEnd - iStart), n) Then
                    If n < Palette.Version Then
                        PaletteItemsControl.Items.RemoveAt(i)
                    End If
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Linear search of the cached grids that returns Nothing when none matches. Under Option
    ''' Compare Text the name comparison ignores case.
    ''' </summary>
    Private Function TryFindGridByName(name As String) As Grid
        For Each entry As Object In PaletteItemsControl.Items
            Dim g = TryCast(entry, Grid)
            If g IsNot Nothing AndAlso g.Name = name Then
                Return g
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Sets up only the cross axis. Vertical layouts get five columns and horizontal layouts five
    ''' rows. Indexes 1 to 3 are Auto-sized for the fill, outline and font buttons, and indexes 0
    ''' and 4 use the default star size, so they split the spare space and centre the buttons.
    ''' </summary>
    Private Sub CreateGridDefinitions(vertical As Boolean)

        ' when vertical, we have 3 buttons for each line: Fill color, outline, font
        ' when horizontal, we have 3 lines of buttons: Fill color, outline, font
        ' needs 5 lines/columns (top padding, 3 lines of buttons, bottom padding)
        If vertical Then
            Dim cols = CurrentPaletteGrid.ColumnDefinitions
            cols.Add(New ColumnDefinition()) ' padding
            Dim d As ColumnDefinition
            d = New ColumnDefinition : d.Width = GridLength.Auto : cols.Add(d) ' Fill
            d = New ColumnDefinition : d.Width = GridLength.Auto : cols.Add(d) ' Outline
            d = New ColumnDefinition : d.Width = GridLength.Auto : cols.Add(d) ' Font
            cols.Add(New ColumnDefinition()) ' padding
        Else
            Dim rows = CurrentPaletteGrid.RowDefinitions
            rows.Add(New RowDefinition()) ' padding
            Dim d As RowDefinition
            d = New RowDefinition : d.Height = GridLength.Auto : rows.Add(d) ' Fill
            d = New RowDefinition : d.Height = GridLength.Auto : rows.Add(d) ' Outline
            d = New RowDefinition : d.Height = GridLength.Auto : rows.Add(d) ' Font
            rows.Add(New RowDefinition()) ' padding
        End If
    End Sub

    ''' <summary>
    ''' Adds the gradient rectangles behind the button lanes. They are added before any button, so
    ''' they sit lowest in the Grid's drawing order. A span of 1000 covers however many rows or
    ''' columns are added later.
    ''' </summary>
    Private Sub CreateGridBackgroundGradients(vertical As Boolean)
        Dim r As Rectangle
        If vertical Then
            ' This first rectangle spans columns 1 to 3, and the next two add a second layer over
            ' columns 2 and 3.
            r = New Rectangle With {.Style = Resources(StyleGradientColumn)}
            Grid.SetColumn(r, 1)
            Grid.SetRowSpan(r, 1000)
            Grid.SetColumnSpan(r, 3)
            CurrentPaletteGrid.Children.Add(r)
            r = New Rectangle With {.Style = Resources(StyleGradientColumn)}
            Grid.SetColumn(r, 2)
            Grid.SetRowSpan(r, 1000)
            CurrentPaletteGrid.Children.Add(r)
            r = New Rectangle With {.Style = Resources(StyleGradientColumn)}
            Grid.SetColumn(r, 3)
            Grid.SetRowSpan(r, 1000)
            CurrentPaletteGrid.Children.Add(r)
        Else
            r = New Rectangle With {.Style = Resources(StyleGradientRow)}
            Grid.SetRow(r, 1)
            Grid.SetColumnSpan(r, 1000)
            CurrentPaletteGrid.Children.Add(r)
            r = New Rectangle With {.Style = Resources(StyleGradientRow)}
            Grid.SetRow(r, 2)
            Grid.SetColumnSpan(r, 1000)
            CurrentPaletteGrid.Children.Add(r)
            r = New Rectangle With {.Style = Resources(StyleGradientRow)}
            Grid.SetRow(r, 3)
            Grid.SetColumnSpan(r, 1000)
            CurrentPaletteGrid.Children.Add(r)
        End If
    End Sub



    ''' <summary>
    ''' Adds a divider definition on the main axis and puts a separator rectangle in it. No
    ''' main-axis definitions exist before GenerateButtons starts, so order must equal the count of
    ''' definitions already added, which GenerateButtons' counter keeps true.
    ''' </summary>
    Private Sub CreateGridSeparator(vertical As Boolean, order As Integer)
        Dim r = New Rectangle
        If vertical Then
            r.Style = Resources(StyleSeparatorRow)
            Dim rd = New RowDefinition With {.Style = Resources(StyleSeparatorRowDefinition), .Tag = DividerTag}
            CurrentPaletteGrid.RowDefinitions.Add(rd)
            ' The rectangle spans only the three button lanes, not the padding.
            Grid.SetColumnSpan(r, 3)
            Grid.SetColumn(r, 1)
            Grid.SetRow(r, order)
        Else
            r.Style = Resources(StyleSeparatorColumn)
            Dim cd = New ColumnDefinition With {.Style = Resources(StyleSeparatorColumnDefinition), .Tag = DividerTag}
            CurrentPaletteGrid.ColumnDefinitions.Add(cd)
            Grid.SetRowSpan(r, 3)
            Grid.SetRow(r, 1)
            Grid.SetColumn(r, order)
        End If
        CurrentPaletteGrid.Children.Add(r)
    End Sub

    ''' <summary>
    ''' With the Auto setting, the size depends on the pane's thickness across its dock: the width
    ''' when docked left, right or floating, and the height when docked top or bottom. For example,
    ''' a right-docked pane 72 wide gives Medium. An unknown dock position leaves v at 0, which
    ''' gives Small.
    ''' </summary>
    Protected Friend Function GetIconSize() As PanelIconsSizes
        If My.Settings.PanelIconsSize = PanelIconsSizes.Auto Then
            Dim palettewindow = AddinCore.coreColorTools.GetActiveWindowTaskPane()
            Dim v
            Select Case palettewindow.DockPosition
                Case MsoCTPDockPosition.msoCTPDockPositionRight, MsoCTPDockPosition.msoCTPDockPositionLeft
                    v = palettewindow.Width
                Case MsoCTPDockPosition.msoCTPDockPositionTop, MsoCTPDockPosition.msoCTPDockPositionBottom
                    v = palettewindow.Height
                Case MsoCTPDockPosition.msoCTPDockPositionFloating
                    v = palettewindow.Width
                Case Else
                    v = 0
            End Select
            If v < 69 Then
                Return PanelIconsSizes.Small
            ElseIf v < 77 Then
                Return PanelIconsSizes.Medium
            Else
                Return PanelIconsSizes.Large
            End If
        Else
            Return My.Settings.PanelIconsSize
        End If

    End Function

    ''' <summary>
    ''' Picks the bitmap set for the current size: a main icon, a small icon one size lower and a
    ''' "no colour" icon. Medium, for example, uses the 13 set as main and the 10 set as small.
    ''' </summary>
    Private Sub LoadIcons()
        Select Case GetIconSize()
            Case PanelIconsSizes.Large
                _iconFill = My.Resources.IconFill
                _iconFont = My.Resources.IconFont
                _iconOutline = My.Resources.IconOutline
                _iconSmallFill = My.Resources.IconFill13
                _iconSmallFont = My.Resources.IconFont13
                _iconSmallOutline = My.Resources.IconOutline13
                _iconNoFill = My.Resources.IconNoFill
                _iconNoFont = My.Resources.IconNoFont
                _iconNoOutline = My.Resources.IconNoOutline
            Case PanelIconsSizes.Medium
                _iconFill = My.Resources.IconFill13
                _iconFont = My.Resources.IconFont13
                _iconOutline = My.Resources.IconOutline13
                _iconSmallFill = My.Resources.IconFill10
                _iconSmallFont = My.Resources.IconFont10
                _iconSmallOutline = My.Resources.IconOutline10
                _iconNoFill = My.Resources.IconNoFill13
                _iconNoFont = My.Resources.IconNoFont13
                _iconNoOutline = My.Resources.IconNoOutline13
            Case PanelIconsSizes.Small
                _iconFill = My.Resources.IconFill10
                _iconFont = My.Resources.IconFont10
                _iconOutline = My.Resources.IconOutline10
                _iconSmallFill = My.Resources.IconFill8
                _iconSmallFont = My.Resources.IconFont8
                _iconSmallOutline = My.Resources.IconOutline8
                _iconNoFill = My.Resources.IconNoFill10
                _iconNoFont = My.Resources.IconNoFont10
                _iconNoOutline = My.Resources.IconNoOutline10
        End Select

        ' Semi-transparent black (alpha 80) used to tint the icons that make up the drag cursors.
        Dim cursorColor = System.Windows.Media.Color.FromArgb(80, 0, 0, 0)
        ' A failure here is logged with the icons involved and otherwise ignored, which leaves the
        ' cursor field Nothing.
        Try
            If _dragDropCursorForHorizontal Is Nothing Then _
                _dragDropCursorForHorizontal = WinFXCursorFromBitmap.CreateCursor(
                    CreateDragDropIcon(
                    Toolkit.GetColorizedIconAsBitmap(cursorColor, _iconFill),
                    Toolkit.GetColorizedIconAsBitmap(cursorColor, _iconOutline),
                    Toolkit.GetColorizedIconAsBitmap(cursorColor, _iconFont), vertical:=False))
            If _dragDropCursorForVertical Is Nothing Then _
                _dragDropCursorForVertical = WinFXCursorFromBitmap.CreateCursor(
                    CreateDragDropIcon(
                    Toolkit.GetColorizedIconAsBitmap(cursorColor, _iconFill),
                    Toolkit.GetColorizedIconAsBitmap(cursorColor, _iconOutline),
                    Toolkit.GetColorizedIconAsBitmap(cursorColor, _iconFont), vertical:=True))
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, "color=" & cursorColor.ToString & " _iconFill=" & _iconFill.ToString & " _iconOutLine=" & _iconOutline.ToString & " _iconFont=" & _iconFont.ToString & " " & ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' Draws the three icons as one bitmap arranged like a palette entry, repeated rows times. In
    ''' the vertical case they sit side by side with 5-pixel gaps, and each repeat moves down by the
    ''' icon height plus 1. With 16-pixel icons and rows 1, the bitmap is 16+5+16+5+16 = 58 wide and
    ''' 17 high. The horizontal case stacks the icons and repeats them across.
    ''' </summary>
    Private Function CreateDragDropIcon(
                        iconFill As System.Drawing.Bitmap, iconOutline As System.Drawing.Bitmap, iconFont As System.Drawing.Bitmap,
                        Optional rows As Integer = 1, Optional vertical As Boolean = True) As System.Drawing.Bitmap
        Dim gap = 5
        If vertical Then
            Dim w As Integer = iconFill.Width + gap + iconOutline.Width + gap + iconFont.Width
            Dim h As Integer = rows * (iconFill.Height + 1)
            Dim bmp As System.Drawing.Bitmap = New System.Drawing.Bitmap(w, h)
            Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bmp)
                For y As Integer = 1 To rows
                    Dim oy = (y - 1) * (iconFill.Height + 1)
                    g.DrawImage(iconFill, 0, oy)
                    g.DrawImage(iconOutline, iconFill.Width + gap, oy)
                    g.DrawImage(iconFont, iconFill.Width + gap + iconOutline.Width + gap, oy)
                Next
            End Using
            Return bmp
        Else
            Dim w As Integer = rows * (iconFill.Width + 1)
            Dim h As Integer = iconFill.Height + gap + iconOutline.Height + gap + iconFont.Height
            Dim bmp As System.Drawing.Bitmap = New System.Drawing.Bitmap(w, h)
            Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bmp)
                For x As Integer = 1 To rows
                    Dim ox = (x - 1) * (iconFill.Width + 1)
                    g.DrawImage(iconFill, ox, 0)
                    g.DrawImage(iconOutline, ox, iconFill.Height + gap)
                    g.DrawImage(iconFont, ox, iconFill.Height + gap + iconOutline.Height + gap)
                Next
            End Using
            Return bmp
        End If
    End Function

    ''' <summary>
    ''' Adds one main-axis definition at position order for the item, then three buttons in
    ''' cross-axis lanes 1 to 3. Each button's Tag carries a ChangeColorInfo naming the action
    ''' (fill, outline or font) and the item, and every mouse handler reads it from there.
    ''' </summary>
    Private Sub CreateGridButtons(vertical As Boolean, order As Integer, item As PaletteItem)
        Try
            If vertical Then
                Dim r = New RowDefinition With {.Style = Resources(StyleButtonRow)}
                CurrentPaletteGrid.RowDefinitions.Add(r)
            Else
                Dim r = New ColumnDefinition With {.Style = Resources(StyleButtonColumn)}
                CurrentPaletteGrid.ColumnDefinitions.Add(r)
            End If
            Dim WMColor = item.Color
            Dim ThemeAColor = System.Drawing.Color.FromArgb(WMColor.A, WMColor.R, WMColor.G, WMColor.B)

            ' The nearest named colour, shown in the tooltip when the item has no name of its own.
            Dim strColorNameClosest As String = BL.ColorFinder.GetClosestColorName(ThemeAColor, True)
            Dim TintIndex = item.TintIndex
            ' A tilde marks a tinted entry (nonzero TintIndex), e.g. "~RGB: 10,20,30  " followed
            ' by the hex form.
            Dim ColorAsString As String = $"{If(TintIndex = 0, "", "~")}RGB: {item.Color.R},{item.Color.G},{item.Color.B}  {item.ColorX.ToHex}"
            Dim themeColor = item.Color
            ' Small icons are used for theme entries with nonzero brightness when the expand-small
            ' setting is on, and for items flagged Small.
            Dim small = (item.Type = PaletteItemType.Theme AndAlso item.Brightness <> 0 AndAlso My.Settings.ColorToolbarExpandThemeSmall) OrElse
                        item.Small

            ' i selects the action (0 fill, 1 outline, 2 font) and also the cross-axis lane, i +
            ' 1.
            For i As Integer = 0 To 2
                ' The inner Try means one failing button is logged and skipped while the other two
                ' are still created.
                Try
                    Dim b As New UserControl
                    Dim ActionName As String = ""
                    Dim ColorUsage As String = ""
                    Select Case item.Color
                        ' Matches when item.Color equals the default value of its type; such items
                        ' get the neutral "no colour" icons instead of coloured ones.
                        Case Nothing
                            Select Case i
                                Case 0
                                    b.Content = Toolkit.GetColorizedIcon(PaletteItem.IconNeutralColor, _iconNoFill)
                                    b.Tag = New ChangeColorInfo(ChangeColorInfoType.Fill, item)
                                    ActionName = "ColorFill" & item.Color.ToString()
                                    ColorUsage = "Fill Color: "
                                Case 1
                                    b.Content = Toolkit.GetColorizedIcon(PaletteItem.IconNeutralColor, _iconNoOutline)
                                    b.Tag = New ChangeColorInfo(ChangeColorInfoType.Outline, item)
                                    ActionName = "ColorOutline" & item.Color.ToString()
                                    ColorUsage = "Outline Color: "
                                Case 2
                                    b.Content = Toolkit.GetColorizedIcon(PaletteItem.IconNeutralColor, _iconNoFont)
                                    b.Tag = New ChangeColorInfo(ChangeColorInfoType.Font, item)
                                    ActionName = "ColorFont" & item.Color.ToString()
                                    ColorUsage = "Font Color: "
                            End Select
                        Case Else
                            Select Case i
                                Case 0
                                    b.Content = CreateOrAssignIcon(themeColor, If(small, _iconSmallFill, _iconFill))
                                    b.Tag = New ChangeColorInfo(ChangeColorInfoType.Fill, item)
                                    ActionName = "ColorFill" & item.Color.ToString()
                                    ColorUsage = "Fill Color: "
                                Case 1
                                    b.Content = CreateOrAssignIcon(themeColor, If(small, _iconSmallOutline, _iconOutline))
                                    b.Tag = New ChangeColorInfo(ChangeColorInfoType.Outline, item)
                                    ActionName = "ColorOutline" & item.Color.ToString()
                                    ColorUsage = "Outline Color: "
                                Case 2
                                    b.Content = CreateOrAssignIcon(themeColor, If(small, _iconSmallFont, _iconFont))
                                    b.Tag = New ChangeColorInfo(ChangeColorInfoType.Font, item)
                                    ActionName = "ColorFont" & item.Color.ToString()
                                    ColorUsage = "Font Color: "
                            End Select
                    End Select
                    ' Gives the button a contrasting grey behind it when its colour would blend
                    ' into the panel background.
                    SetBackgroundNonHoverColor(b, themeColor.ToDrawingColor(), BackgroundColorAsColor)

                    ' AndAlso binds tighter than OrElse, so each line is one alternative. The
                    ' result is true whenever the gaps setting is on or TintIndex is 0, and for
                    ' TintIndex 1 or 4 items under the listed tint and shade setting combinations.
                    ' True selects the normal button style; anything else, e.g. TintIndex 2 with
                    ' gaps off, gets the no-gaps style.
                    Dim [variant] =
                            Not My.Settings.ColorToolbarExpandThemeGaps AndAlso TintIndex = 4 AndAlso CInt(item.ThemeColorIndex) >= 5 AndAlso
                                My.Settings.ColorToolbarExpandThemeShowAccent1to6 AndAlso
                                    Not My.Settings.ColorToolbarExpandThemeShowAccentTints AndAlso My.Settings.ColorToolbarExpandThemeShowAccentShades OrElse
                            TintIndex = 4 AndAlso CInt(item.ThemeColorIndex) < 5 AndAlso
                                My.Settings.ColorToolbarExpandThemeShowTextBackground AndAlso
                                    Not My.Settings.ColorToolbarExpandThemeShowTextBackgroundTints AndAlso My.Settings.ColorToolbarExpandThemeShowTextBackgroundShades OrElse
                            TintIndex = 1 AndAlso CInt(item.ThemeColorIndex) >= 5 AndAlso My.Settings.ColorToolbarExpandThemeShowAccentTints OrElse
                            TintIndex = 1 AndAlso CInt(item.ThemeColorIndex) < 5 AndAlso My.Settings.ColorToolbarExpandThemeShowTextBackgroundTints OrElse
                            My.Settings.ColorToolbarExpandThemeGaps OrElse
                            TintIndex = 0
                    b.Style = If([variant], Resources(StylePaletteButton), Resources(StylePaletteButtonVariantNoGaps))

                    ' Hidden items still get a button and a main-axis definition. The definition
                    ' collapses to zero size, which OnDrop relies on when counting slots.
                    b.Visibility = If(item.IsVisible, Visibility.Visible, Visibility.Collapsed)

                    ' Tooltip format: the usage prefix, then the item name (falling back to the
                    ' closest colour name for Theme, Standard2 and UserDefined), then the RGB
                    ' text. NoColor shows only its name.
                    Dim ActionDisplayNameAndShortcut = ColorUsage
                    Select Case item.Type
                        Case PaletteItemType.Theme
                            ActionDisplayNameAndShortcut &= If(item.Name <> "", item.Name, strColorNameClosest) & " (" & ColorAsString & ")"
                        Case PaletteItemType.NoColor
                            ActionDisplayNameAndShortcut &= item.Name
                        Case PaletteItemType.Standard
                            ActionDisplayNameAndShortcut &= item.Name & " (" & ColorAsString & ")"
                        Case PaletteItemType.Standard2
                            ActionDisplayNameAndShortcut &= If(item.Name <> "", item.Name, strColorNameClosest) & " (" & ColorAsString & ")"
                        Case PaletteItemType.UserDefined
                            ActionDisplayNameAndShortcut &= If(item.Name <> "", item.Name, strColorNameClosest) & " (" & ColorAsString & ")"
                    End Select

                    ' The shortcut is appended only when hotkeys are enabled and a non-empty key
                    ' combo is registered under ActionName, e.g. "ColorFill" followed by the
                    ' colour's string form.
                    If Hotkeys.Enabled AndAlso Hotkeys.shortcutsByAction.ContainsKey(ActionName) AndAlso
                        Hotkeys.shortcutsByAction.Item(ActionName).KeyComboDescription <> "" Then
                        ActionDisplayNameAndShortcut &= "   (" & Hotkeys.shortcutsByAction.Item(ActionName).KeyComboDescription & ")"
                    End If
                    ' The fill button's help text follows FillAndOutlineTogether, matching how
                    ' HandleMouseUp passes the Ctrl state to ChangeColor.
                    If i = 0 Then
                        If My.Settings.FillAndOutlineTogether = True Then
                            ActionDisplayNameAndShortcut &= ControlChars.NewLine &
                                   " - Click To apply Fill And Outline color" & ControlChars.NewLine &
                                   " - Ctrl+click To apply Shape Fill color only" & ControlChars.NewLine &
                                   " - Right click To change color, drag To move" & ControlChars.NewLine &
                                   " - Change 'Set Outline with Fill' in Settings... > Color toolbar"
                        Else
                            ActionDisplayNameAndShortcut &= ControlChars.NewLine &
                                   " - Click to apply Shape Fill color" & ControlChars.NewLine &
                                   " - Ctrl+click to apply both Fill and Outline color" & ControlChars.NewLine &
                                   " - Right click to change color, drag to move" & ControlChars.NewLine &
                                   " - Change 'Set Outline with Fill' in Settings... > Color toolbar"
                        End If
                    Else
                        ActionDisplayNameAndShortcut &= ControlChars.NewLine &
                                " - Click to apply color" & ControlChars.NewLine &
                                " - Right click to change color, drag to move" & ControlChars.NewLine &
                                " - Change 'Set Outline with Fill' in Settings... > Color toolbar"
                    End If
                    b.ToolTip = ActionDisplayNameAndShortcut

                    If vertical Then
                        Grid.SetColumn(b, i + 1)
                        Grid.SetRow(b, order)
                    Else
                        Grid.SetRow(b, i + 1)
                        Grid.SetColumn(b, order)
                    End If
                    CurrentPaletteGrid.Children.Add(b)
                    ' The mouse handlers are attached per button and read the button's Tag, so the
                    ' Tag must be set before any of these events can fire.
                    AddHandler b.MouseDown, AddressOf HandleMouseDown
                    AddHandler b.MouseUp, AddressOf HandleMouseUp
                    AddHandler b.MouseRightButtonDown, AddressOf HandleRightDown
                    AddHandler b.MouseEnter, AddressOf SetBackgroundHoverColor
                    AddHandler b.MouseLeave, AddressOf ClearBackgroundColor
                Catch ex As Exception
                    CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
                End Try
            Next

        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' When the foreground colour is within 9 of the background, the background becomes a grey
    ''' moved 24 away from the background's red component. For example, R 240 gives grey 216, and R
    ''' 30 gives 54. Values above 128 move down and the rest move up, so the byte stays within 0 to
    ''' 255. Any other case, or an exception, falls back to BackgroundColor.
    ''' </summary>
    Private Sub SetBackgroundNonHoverColor(ctrl As UserControl, fgColor As System.Drawing.Color, bgColor As System.Drawing.Color)
        Try
            If Features.Colors.ColorHelper.AreColorsClose(fgColor, bgColor, 9) Then
                Dim componentAdjust As Integer
                Dim component As Byte = bgColor.R
                componentAdjust = 24 * (If(component > 128, -1, 1))

                component += componentAdjust

                ctrl.Background = New SolidColorBrush(System.Windows.Media.Color.FromArgb(bgColor.A, component, component, component))
                Exit Sub
            End If
        Catch ex As Exception
        End Try
        ctrl.Background = BackgroundColor
    End Sub

    Private Function CreateOrAssignIcon(WMColor As System.Windows.Media.Color, icon As System.Drawing.Bitmap) As Image
        Return Toolkit.GetColorizedIcon(WMColor, icon)
    End Function

    ''' <summary>
    ''' Builds a whole grid. The counter i is the main-axis index of the next definition, and each
    ''' separator also takes an index, so buttons and separators line up with their definitions.
    ''' </summary>
    Private Sub GenerateButtons(ByRef pal As Palette, vertical As Boolean)
        SetContainer(vertical)
        CreateGridDefinitions(vertical)
        CreateGridBackgroundGradients(vertical)
        Dim i As Integer = 0
        Dim prevItem As PaletteItem = Nothing
        For Each item In pal.List
            Dim visible = item.IsVisible()
            ' A separator goes before a visible item when it follows a visible item of another
            ' type, when it is a brightness-0 theme entry after a nonzero one, or when
            ' ThemeColorIndex moves into 5..10 from outside it. A visible user-defined item with
            ' DividerBefore gets one even without a previous item.
            If visible AndAlso (Not prevItem Is Nothing AndAlso
                    (prevItem.Type <> item.Type _
                     OrElse (item.Type = PaletteItemType.Theme AndAlso item.Brightness = 0 AndAlso prevItem.Brightness <> 0) _
                     OrElse ((prevItem.ThemeColorIndex < 5 OrElse prevItem.ThemeColorIndex > 10) AndAlso (item.ThemeColorIndex >= 5 AndAlso item.ThemeColorIndex <= 10))) _
               OrElse item.Type = PaletteItemType.UserDefined AndAlso item.DividerBefore) Then
                CreateGridSeparator(vertical, i)
                i += 1
            End If
            CreateGridButtons(vertical, i, item)
            ' Only visible items become prevItem, so hidden entries never trigger or suppress a
            ' separator.
            If visible Then
                prevItem = item
            End If
            i += 1
        Next
        CreateGridPadding(vertical)
    End Sub
    ''' <summary>
    ''' Adds a trailing star-sized definition that takes up the spare space on the main axis.
    ''' </summary>
    Private Sub CreateGridPadding(vertical As Boolean)
        If vertical Then
            Dim r = New RowDefinition
            CurrentPaletteGrid.RowDefinitions.Add(r)
        Else
            Dim r = New ColumnDefinition
            CurrentPaletteGrid.ColumnDefinitions.Add(r)
        End If
    End Sub
    ''' <summary>
    ''' Moves the button strip to match the orientation: docked at the bottom and flowing
    ''' horizontally for a vertical palette, or docked at the right and stacked vertically for a
    ''' horizontal one.
    ''' </summary>
    Private Sub SetContainer(vertical As Boolean)
        If vertical Then
            DockPanel.SetDock(PaletteButtonGrid, Dock.Bottom)
            PaletteButtons.Orientation = Orientation.Horizontal
            PaletteGridArea.VerticalScrollBarVisibility = ScrollBarVisibility.Auto
            PaletteGridArea.HorizontalScrollBarVisibility = ScrollBarVisibility.Auto
            PaletteGridArea.Margin = New Thickness(0, 3, 0, 0)
            PaletteGridArea.HorizontalAlignment = HorizontalAlignment.Center
            PaletteGridArea.VerticalAlignment = VerticalAlignment.Top
            PaletteAddButton.HorizontalAlignment = HorizontalAlignment.Center
        Else
            DockPanel.SetDock(PaletteButtonGrid, Dock.Right)
            PaletteButtons.Orientation = Orientation.Vertical
            PaletteGridArea.Margin = New Thickness(0)
            PaletteGridArea.VerticalScrollBarVisibility = ScrollBarVisibility.Auto
            PaletteGridArea.VerticalAlignment = VerticalAlignment.Top
            PaletteGridArea.HorizontalAlignment = HorizontalAlignment.Left
            PaletteGridArea.HorizontalScrollBarVisibility = ScrollBarVisibility.Auto
            PaletteAddButton.VerticalAlignment = VerticalAlignment.Center
        End If
    End Sub

    ''' <summary>
    ''' Empties CurrentPaletteGrid of children and definitions so GenerateButtons starts from index
    ''' 0.
    ''' </summary>
    Private Sub ClearButtons()
        CurrentPaletteGrid.Children.Clear()
        CurrentPaletteGrid.RowDefinitions.Clear()
        CurrentPaletteGrid.ColumnDefinitions.Clear()
    End Sub

    ''' <summary>
    ''' The edit panel counts as open while either of its buttons exists; DestroyEditPanel resets
    ''' both.
    ''' </summary>
    Private ReadOnly Property IsEditMode As Boolean
        Get
            Return _editButton IsNot Nothing Or _deleteButton IsNot Nothing
        End Get
    End Property

    Private ReadOnly Property AllowDragDrop As Boolean
        Get
            Return My.Settings.ColorToolbarAllowReordering
        End Get
    End Property

    ''' <summary>
    ''' Overlays edit controls on the clicked item's row or column. Standard, Standard2 and
    ''' UserDefined items get a delete button. They also get an edit button, except user-defined
    ''' variants with nonzero brightness. Theme items get a settings cog, and NoColor items get
    ''' nothing. Vertical layouts use lanes 2 and 3; horizontal layouts use lanes 2 and 1.
    ''' </summary>
    Private Sub CreateEditPanel(order As Integer, item As PaletteItem)
        Try
            Select Case item.Type
                Case PaletteItemType.Standard, PaletteItemType.Standard2, PaletteItemType.UserDefined
                    _deleteButton = New Button() With {.Content = _deleteImage, .Tag = item}
                    AddHandler _deleteButton.Click, AddressOf HandleDeleteClick
                    If _vertical Then
                        _deleteButton.Style = Resources(StyleDeleteButtonColumn)
                        Grid.SetColumn(_deleteButton, 2)
                        Grid.SetRow(_deleteButton, order)
                    Else
                        _deleteButton.Style = Resources(StyleDeleteButtonRow)
                        Grid.SetRow(_deleteButton, 2)
                        Grid.SetColumn(_deleteButton, order)
                    End If
                    CurrentPaletteGrid.Children.Add(_deleteButton)
            End Select
            Select Case item.Type
                Case PaletteItemType.Standard, PaletteItemType.Standard2, PaletteItemType.UserDefined
                    If item.Type <> PaletteItemType.UserDefined OrElse item.Brightness = 0 Then
                        _editButton = New Button() With {.Content = _editImage, .Tag = item}
                        AddHandler _editButton.Click, AddressOf HandleEditClick
                        If _vertical Then
                            _editButton.Style = Resources(StyleEditButtonColumn)
                            Grid.SetColumn(_editButton, 3)
                            Grid.SetRow(_editButton, order)
                        Else
                            _editButton.Style = Resources(StyleEditButtonRow)
                            Grid.SetRow(_editButton, 1)
                            Grid.SetColumn(_editButton, order)
                        End If
                        CurrentPaletteGrid.Children.Add(_editButton)
                    End If
                Case PaletteItemType.Theme
                    _editButton = New Button() With {.Content = _settingsImage, .Tag = item}
                    AddHandler _editButton.Click, Sub() OpenSettingsCloseEditPanel()
                    If _vertical Then
                        _editButton.Style = Resources(StyleEditThemeButtonColumn)
                        Grid.SetColumn(_editButton, 3)
                        Grid.SetRow(_editButton, order)
                    Else
                        _editButton.Style = Resources(StyleEditThemeButtonRow)
                        Grid.SetRow(_editButton, 1)
                        Grid.SetColumn(_editButton, order)
                    End If
                    CurrentPaletteGrid.Children.Add(_editButton)
                Case PaletteItemType.NoColor
                    ' do nothing for no color
            End Select
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub
    ''' <summary>
    ''' Removes both overlay buttons and sets their Content to Nothing. This detaches the shared
    ''' images so the next edit panel can use them as content again.
    ''' </summary>
    Private Sub DestroyEditPanel()
        Try
            If _editButton IsNot Nothing Then
                CurrentPaletteGrid.Children.Remove(_editButton)
                _editButton.Content = Nothing
            End If
            If _deleteButton IsNot Nothing Then
                CurrentPaletteGrid.Children.Remove(_deleteButton)
                _deleteButton.Content = Nothing
            End If
            _editButton = Nothing
            _deleteButton = Nothing
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub
    ''' <summary>
    ''' Theme items only open settings. Any other item opens the edit dialog, which is told whether
    ''' a following variant exists and whether it is small. Only a confirmed dialog changes, saves
    ''' and redraws the palette.
    ''' </summary>
    Private Sub HandleEditClick(sender As Object, e As RoutedEventArgs)
        Dim item = DirectCast(DirectCast(sender, Button).Tag, PaletteItem)
        If item.Type = PaletteItemType.Theme Then
            DestroyEditPanel()
            OpenSettings()
            Exit Sub
        End If
        Dim nextVariantItem = _palette.NextVariant(item)
        Dim nextVariantExists = nextVariantItem IsNot Nothing
        Dim nextVariantSmall = nextVariantItem?.Small
        Dim win = New EditColorWindow(item, item.Type = PaletteItemType.UserDefined,
                                          nextVariantExists, nextVariantSmall)
        ' ShowDialog returns a nullable Boolean; a Nothing result counts as False here, so nothing
        ' changes.
        If win.ShowDialog() Then
            DestroyEditPanel()
            _palette.ChangeColor(item, win.SelectedColor, win.ShowDividerLine, win.Small, win.AddVariants)
            _palette.Save(True)
            _core.RefreshPalette(True, False, False)
        End If
    End Sub
    Private Sub OpenSettingsCloseEditPanel()
        Try
            DestroyEditPanel()
            AddinCore.PTR.ShowConfigForm(Config.Tabs.ColorToolbar, False)
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub
    Private Sub OpenSettings()
        Try
            AddinCore.PTR.ShowConfigForm(Config.Tabs.ColorToolbar, False)
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub
    Private Sub HandleSettingsClick(sender As Object, e As RoutedEventArgs)
        OpenSettings()
    End Sub
    ''' <summary>
    ''' Opens the colour dialog preset to pure red. The palette is saved and redrawn only when
    ''' AddUserColor reports that it accepted the colour; otherwise the user is told it already
    ''' exists.
    ''' </summary>
    Private Sub HandleAddClick(sender As Object, e As RoutedEventArgs)
        Try
            Dim win As New EditColorWindow(System.Windows.Media.Color.FromRgb(255, 0, 0))
            If win.ShowDialog Then
                DestroyEditPanel()
                If _palette.AddUserColor(win.SelectedColor,
                             PaletteItemType.UserDefined, win.ShowDividerLine, win.Small, win.AddVariants, -1) Then
                    _palette.Save(True)
                    _core.RefreshPalette(True, False, False)
                Else
                    CommonBL.MyMsgBox("This color already exists in the palette", MsgBoxStyle.OkOnly, "", False, False)
                End If
            End If
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub
    ''' <summary>
    ''' Deleting a user-defined base colour (brightness 0) that is still in the list also removes
    ''' its associated variants. Any other item is removed on its own.
    ''' </summary>
    Private Sub HandleDeleteClick(sender As Object, e As RoutedEventArgs)
        Try
            Dim item = DirectCast(DirectCast(sender, Button).Tag, PaletteItem)
            Dim index As Integer
            DestroyEditPanel()
            index = _palette.List.IndexOf(item)
            If index >= 0 AndAlso item.Type = PaletteItemType.UserDefined AndAlso item.Brightness = 0 Then
                _palette.DeleteAssociatedUserDefinedVariants(item, index)
            Else
                _palette.Remove(item)
            End If
            _palette.Save(True)
            _core.RefreshPalette(True, False, False)
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' Leaving the whole control closes an open edit panel.
    ''' </summary>
    Protected Overrides Sub OnMouseLeave(e As MouseEventArgs)
        MyBase.OnMouseLeave(e)
        If IsEditMode Then
            DestroyEditPanel()
        End If
    End Sub

    Friend Function PaletteInitialised() As Boolean
        Return _palette IsNot Nothing
    End Function
    Friend Function GetPaletteObject() As Palette
        Return _palette
    End Function

    ''' <summary>
    ''' Passing pal replaces the stored palette first. Without force, a cached grid for the current
    ''' name is shown and the others are collapsed. With force, or when no grid matches, older grids
    ''' are dropped and a new one is built, added and made the only visible grid. Nothing happens
    ''' while no palette is set.
    ''' </summary>
    Friend Sub RefreshPalette(Optional pal As Palette = Nothing, Optional force As Boolean = False)
        If pal IsNot Nothing Then _palette = pal
        If _palette IsNot Nothing Then
            ' The palette's default indexer, called with the current version, gives the grid name
            ' that identifies this build.
            Dim paletteName As String = _palette(Palette.Version)
            Dim foundGrid As Grid = TryFindGridByName(paletteName)
            If Not force AndAlso foundGrid IsNot Nothing Then
                CurrentPaletteGrid = foundGrid
                For Each Item As Grid In PaletteItemsControl.Items
                    If Item IsNot Nothing Then
                        If Not Item.Name = paletteName Then
                            If Item.Visibility <> Visibility.Collapsed Then Item.Visibility = Visibility.Collapsed
                        Else
                            If Item.Visibility <> Visibility.Visible Then Item.Visibility = Visibility.Visible
                            FullThemeColorString = paletteName
                        End If
                    End If
                Next
            Else
                RemoveOldGrids()
                ReferencePaletteGrid = If(PaletteItemsControl.Items.Count > 0, PaletteItemsControl.Items(0), Nothing)
                CurrentPaletteGrid = New Grid With {.Name = paletteName}
                FullThemeColorString = paletteName
                PaletteItemsControl.Items.Add(CurrentPaletteGrid)

                ClearButtons()
                LoadIcons()
                ' The orientation is read fresh from the task pane here, not from _vertical.
                GenerateButtons(_palette, IsVertical)

                For Each Item As Grid In PaletteItemsControl.Items
                    If Item IsNot Nothing Then
                        If Item.Name <> paletteName Then
                            Item.Visibility = Visibility.Collapsed
                        End If
                    End If
                Next

                If Version <> Palette.Version Then Version = Palette.Version
            End If
        End If
    End Sub

    ''' <summary>
    ''' Left and right docks are vertical and top and bottom docks are horizontal. A floating pane
    ''' is vertical when it is at least as tall as it is wide, so 200×300 is vertical. A missing
    ''' pane or any other position also counts as vertical.
    ''' </summary>
    Protected Friend Function IsVertical() As Boolean
        Dim palettewindow = AddinCore.coreColorTools.GetActiveWindowTaskPane()
        Select Case palettewindow?.DockPosition
            Case MsoCTPDockPosition.msoCTPDockPositionBottom, MsoCTPDockPosition.msoCTPDockPositionTop
                Return False
            Case MsoCTPDockPosition.msoCTPDockPositionLeft, MsoCTPDockPosition.msoCTPDockPositionRight
                Return True
            Case MsoCTPDockPosition.msoCTPDockPositionFloating
                Return palettewindow.Height >= palettewindow.Width
            Case Else
                Return True
        End Select
    End Function

    Friend Sub SetPaletteObject(ByRef pal As Palette)
        _palette = pal
    End Sub

    Friend Sub SetCoreObject(ByRef core As CoreColorTools)
        _core = core
    End Sub

    ''' <summary>
    ''' Switches WPF rendering for this control's window between software-only and default. The
    ''' control must already be attached to an HwndSource.
    ''' </summary>
    Friend Sub SetRenderModeL3(ForceSoftwareOnly As Boolean)
        Dim target = TryCast(PresentationSource.FromVisual(Me), Interop.HwndSource).CompositionTarget
        If ForceSoftwareOnly Then
            target.RenderMode = Interop.RenderMode.SoftwareOnly
        Else
            target.RenderMode = Interop.RenderMode.Default
        End If
    End Sub

    ''' <summary>
    ''' Closes any open panel and opens a new one on the clicked button's main-axis index, which is
    ''' its row when vertical and its column when horizontal.
    ''' </summary>
    Private Sub HandleRightDown(sender As Object, e As MouseButtonEventArgs)
        Try
            If IsEditMode Then DestroyEditPanel()
            Dim ctrl = DirectCast(sender, UserControl)
            Dim item = DirectCast(ctrl.Tag, ChangeColorInfo)
            If _vertical Then
                CreateEditPanel(Grid.GetRow(ctrl), item.PaletteItem)
            Else
                CreateEditPanel(Grid.GetColumn(ctrl), item.PaletteItem)
            End If
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' The first call records the orientation and builds right away only when it is horizontal.
    ''' Later calls act only when the orientation flips. In that case every cached grid is
    ''' discarded, since they were laid out for the other axis, a rebuild is forced, and then
    ''' _vertical is updated.
    ''' </summary>
    Protected Overrides Sub OnRenderSizeChanged(sizeInfo As SizeChangedInfo)
        MyBase.OnRenderSizeChanged(sizeInfo)

        Dim vertical = IsVertical()
        If Not _vertical.HasValue Then
            _vertical = vertical
            If Not _vertical Then RefreshPalette()
        ElseIf vertical <> _vertical Then
            PaletteItemsControl.Items.Clear()
            RefreshPalette(force:=True)
            _vertical = vertical
        End If
    End Sub

    ''' <summary>
    ''' Hover look: a light blue fill with a dark blue border, replaced by ClearBackgroundColor on
    ''' leave.
    ''' </summary>
    Private Sub SetBackgroundHoverColor(sender As Object, e As System.Windows.Input.MouseEventArgs)
        Try
            Dim b = DirectCast(sender, UserControl)
            Dim lightblue As New SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 179, 215, 243))
            Dim darkblue As New SolidColorBrush(System.Windows.Media.Color.FromArgb(255, 0, 120, 215))

            b.Background = lightblue
            b.BorderBrush = darkblue
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' When the control's background converts to transparent, clears a local BackgroundProperty
    ''' value on the brush object.
    ''' </summary>
    Private Sub SetBackgroundTransparencyColor(ByRef ctrl As UserControl)
        If ctrl.Background.ToDrawingColor = System.Drawing.Color.Transparent Then
            ctrl.Background.ClearValue(BackgroundProperty)
        End If
    End Sub

    ''' <summary>
    ''' Restores the contrast-aware resting background for the button's colour and removes the hover
    ''' border.
    ''' </summary>
    Private Sub ClearBackgroundColor(sender As Object, e As System.Windows.Input.MouseEventArgs)
        Try
            Dim ctrl = DirectCast(sender, UserControl)
            Dim item = DirectCast(ctrl.Tag, ChangeColorInfo)
            SetBackgroundNonHoverColor(ctrl, item.PaletteItem.Color.ToDrawingColor, BackgroundColorAsColor)

            ctrl.BorderBrush = Brushes.Transparent
            ctrl.BorderThickness = New Thickness(0)
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' Records only left presses; any other button clears the record, so a later release is not
    ''' taken as a click.
    ''' </summary>
    Private Sub HandleMouseDown(sender As Object, e As MouseEventArgs)
        Try
            If e.LeftButton = MouseButtonState.Pressed Then
                _mouseDownControl = DirectCast(sender, UserControl)
            Else
                _mouseDownControl = Nothing
            End If
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub
    ''' <summary>
    ''' A left release on the same button that was pressed counts as a click. An undo point is saved
    ''' on every left release, even one that is not a click. Shift-click opens the shortcut dialog,
    ''' and a shortcut assigned there replaces applying the colour. Otherwise the colour is applied,
    ''' with Ctrl passed along, unless the edit panel is open; in that case the click only closes
    ''' the panel.
    ''' </summary>
    Private Sub HandleMouseUp(sender As Object, e As MouseEventArgs)
        Try
            If e.LeftButton = MouseButtonState.Released Then
                CommonBL.SaveUndo()
                If ReferenceEquals(_mouseDownControl, sender) Then

                    Dim AssignHotkey As Boolean = False
                    If Keyboard.IsKeyDown(Key.LeftShift) Or Keyboard.IsKeyDown(Key.RightShift) Then
                        Dim info = DirectCast(DirectCast(sender, UserControl).Tag, ChangeColorInfo)
                        AssignHotkey = Hotkeys.ShowShortcutKeyMappingDialog(CoreColorTools.ChangeColorInfoName(info.Type), info, False, True, Nothing)
                    End If
                    If Not AssignHotkey And Not IsEditMode Then
                        ' When the window check fails, the click is dropped and the pressed-button
                        ' record is cleared.
                        If CommonBL.CheckWindowIsOpen(False, False, False) = False Then
                            _mouseDownControl = Nothing
                            Exit Sub
                        End If
                        Dim item = DirectCast(DirectCast(sender, UserControl).Tag, ChangeColorInfo)

                        AddinCore.coreColorTools.ChangeColor(item, Keyboard.IsKeyDown(Key.LeftCtrl) Or Keyboard.IsKeyDown(Key.RightCtrl))
                        Addin.LastPPPCommand = CoreColorTools.ChangeColorInfoName(item.Type) & item.PaletteItem.Color.ToString
                    Else
                        DestroyEditPanel()
                    End If
                End If
                _mouseDownControl = Nothing
            End If
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' A held press followed by movement starts a move drag carrying the pressed button, keyed by
    ''' this control's type. The drag also starts when reordering is off but the cursor setting is
    ''' on, so the drop can explain why nothing moved. DoDragDrop returns only when the drag ends,
    ''' and the record is cleared afterwards.
    ''' </summary>
    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        If e.LeftButton <> MouseButtonState.Pressed Then _mouseDownControl = Nothing
        If _mouseDownControl IsNot Nothing And Not IsEditMode Then
            If AllowDragDrop OrElse My.Settings.ColorToolbarChangeMouseCursorWhenDragDropOff Then
                Dim data As New DataObject
                data.SetData(Me.GetType(), _mouseDownControl)
                DragDrop.DoDragDrop(Me, data, DragDropEffects.Move)
                _mouseDownControl = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rejects drags whose data was not keyed by this control's type.
    ''' </summary>
    Protected Overrides Sub OnDragEnter(e As DragEventArgs)
        MyBase.OnDragEnter(e)
        If Not e.Data.GetDataPresent(Me.GetType()) Then
            e.Effects = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' Maps the drop point to a palette index and then either applies the colour, explains that
    ''' reordering is off, or moves the item.
    ''' </summary>
    Protected Overrides Sub OnDrop(e As DragEventArgs)
        MyBase.OnDrop(e)

        If e.Data.GetDataPresent(Me.GetType()) Then
            _mouseDownControl = Nothing
            Dim p = e.GetPosition(CurrentPaletteGrid)
            ' calculate which "slot" the mouse cursor is, and get the corresponding palette item
            Dim info = DirectCast(DirectCast(e.Data.GetData(Me.GetType()), UserControl).Tag, ChangeColorInfo)
            Dim sourceIndex = _palette.List.IndexOf(info.PaletteItem)

            Dim destVisibleIndex = 0
            For Each itm In _palette.List
                If itm.IsVisible Then
                    If itm.Equals(info.PaletteItem) Then Exit For
                    destVisibleIndex += 1
                End If
            Next

            Dim destinationGridIndex As Integer = 0
            Dim destinationPaletteIndex As Integer = 0
            Dim destinationFound As Boolean = False
            Dim RowColWidthActualSize As Integer = 0
            ' Walks the main-axis definitions, adding up their sizes until one contains the
            ' pointer. Each non-divider definition passed counts as one palette entry, including
            ' zero-size hidden ones. For example, vertical rows of 20, 20, divider 6 and 20 with Y
            ' = 50 stop in the fourth row, giving destinationPaletteIndex 2.
            If _vertical Then
                For Each rowDef In CurrentPaletteGrid.RowDefinitions
                    If Not destinationFound Then
                        If p.Y < RowColWidthActualSize + rowDef.ActualHeight Then
                            destinationFound = True
                            Exit For
                        End If
                        ' Untagged definitions have Tag Nothing, which compares unequal to
                        ' DividerTag, so only separators are skipped.
                        If rowDef.Tag <> DividerTag Then
                            destinationPaletteIndex += 1
                            If rowDef.ActualHeight > 0 Then destinationGridIndex += 1
                        End If
                        RowColWidthActualSize += rowDef.ActualHeight
                    End If
                Next
            Else
                For Each ColDefinition In CurrentPaletteGrid.ColumnDefinitions
                    If Not destinationFound Then
                        If p.X < RowColWidthActualSize + ColDefinition.ActualWidth Then
                            destinationFound = True
                            Exit For
                        End If
                        If ColDefinition.Tag <> DividerTag Then
                            destinationPaletteIndex += 1
                            If ColDefinition.ActualWidth > 0 Then destinationGridIndex += 1
                        End If
                        RowColWidthActualSize += ColDefinition.ActualWidth
                    End If
                Next
            End If
            ' Dropping back on its own slot acts as a click and applies the colour.
            If sourceIndex = destinationPaletteIndex Then
                AddinCore.coreColorTools.ChangeColor(info, Keyboard.IsKeyDown(Key.LeftCtrl) Or Keyboard.IsKeyDown(Key.RightCtrl))
            ElseIf Not AllowDragDrop Then
                Dim changeCursor As Boolean = My.Settings.ColorToolbarChangeMouseCursorWhenDragDropOff
                CommonBL.MyMsgBox("Drag/drop to reorder is turned off." & ControlChars.NewLine &
                                                ControlChars.NewLine &
                                                "Turn on drag/drop reordering via Settings > Color Toolbar.",
                                                MsgBoxStyle.Information,
                                                "Palette reordering is not enabled",
                                                My.Settings.ColorToolbarChangeMouseCursorWhenDragDropOff,
                                                changeCursor)
                If My.Settings.ColorToolbarChangeMouseCursorWhenDragDropOff <> changeCursor Then My.Settings.ColorToolbarChangeMouseCursorWhenDragDropOff = changeCursor
                _mouseDownControl = Nothing
            Else
                ' Moves the item from its source index to the computed one, then saves and
                ' redraws.
                If AllowDragDrop Then
                    _palette.MoveItem(info.PaletteItem, sourceIndex, destinationPaletteIndex)
                    _palette.Save(True)
                    _core.RefreshPalette(True, False, False)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' During a move drag, shows the icon-strip cursor. The cursor is chosen by this control's own
    ''' aspect ratio rather than _vertical. Any other effect uses the system cursors.
    ''' </summary>
    Protected Overrides Sub OnGiveFeedback(e As GiveFeedbackEventArgs)
        e.Handled = True
        If e.Effects = DragDropEffects.Move Then
            e.UseDefaultCursors = False
            Mouse.SetCursor(If(ActualHeight >= ActualWidth, _dragDropCursorForVertical, _dragDropCursorForHorizontal))
        Else e.UseDefaultCursors = True
        End If
    End Sub

End Class
End Namespace
