' Code-behind for a modal WPF dialog that edits one color and a few display flags. Views bind to
' these flags. One public constructor takes a bare color and shows every option unchecked. The
' other takes a PaletteItem and chooses which options are visible from the item's type. After
' setting the flags and the Office theme brushes, both constructors raise PropertyChanged by hand,
' because the properties are plain auto-properties. OK sets DialogResult to True and Cancel leaves
' it unset, so the caller reads SelectedColor and the flags after ShowDialog returns. The eye
' dropper passes the color to and from a ColorPicker window through the shared RGB field.
Imports System.ComponentModel
Imports System.Windows.Media

Namespace GUI
    <System.Runtime.InteropServices.ComVisible(False)>
    Public Class EditColorWindow
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' This field is shared by every instance. It is written only through RGB_Value and read
        ''' back by EyeDropperClick after the picker closes.
        ''' </summary>
        Public Shared RGB As Color

        ''' <summary>
        ''' These auto-properties raise no notification themselves. Any code that changes one after
        ''' construction must raise PropertyChanged itself for bindings to update.
        ''' </summary>
        Public Property SelectedColor As Color

        Public Property DividerVisible As Boolean

        Public Property SmallVisible As Boolean

        Public Property ShowDividerLine As Boolean

        Public Property Small As Boolean

        Public Property AddVariantsVisible As Boolean
        Public Property AddVariants As Boolean

        ''' <summary>
        ''' These brushes are rebuilt from the Office theme colors in each public constructor.
        ''' </summary>
        Property BackGroundColor As SolidColorBrush
        Property ForeGroundColor As SolidColorBrush


        ''' <summary>
        ''' The parameterless constructor is private, so every instance goes through a public
        ''' constructor that sets all the flags and brushes. InitializeComponent loads the XAML.
        ''' </summary>
        Private Sub New()
            InitializeComponent()
        End Sub

        Public Sub New(ByVal color As Color)
            Me.New()

            Me.SelectedColor = color
            Me.DividerVisible = True
            Me.ShowDividerLine = False
            Me.SmallVisible = True
            Me.Small = False
            Me.AddVariantsVisible = True
            Me.AddVariants = False

            Dim background, foreground As System.Drawing.Color

            ' The notifications are raised after all assignments, so bindings read the final
            ' values.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("SelectedColor"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("DividerVisible"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("SmallVisible"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ShowDividerLine"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Small"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("AddVariants"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("AddVariantsVisible"))

            ' Copies the System.Drawing color into a WPF color channel by channel, keeping alpha.
            background = AddinCore.OfficeThemeColor.BackgroundColor
            BackGroundColor = New SolidColorBrush(System.Windows.Media.Color.FromArgb(background.A, background.R, background.G, background.B))
            foreground = AddinCore.OfficeThemeColor.ForegroundColor
            ForeGroundColor = New SolidColorBrush(System.Windows.Media.Color.FromArgb(foreground.A, foreground.R, foreground.G, foreground.B))

            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("BackGroundColor"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ForeGroundColor"))
        End Sub

        Public Sub New(ByVal item As PaletteItem, ByVal showVariants As Boolean, ByVal checkVariants As Boolean, ByVal smaller As Boolean?)
            Me.New()

            Me.SelectedColor = item.Color
            ' The divider option is shown only for UserDefined items.
            Me.DividerVisible = {PaletteItemType.UserDefined}.Contains(item.Type)
            Me.ShowDividerLine = item.DividerBefore
            ' The Small option is shown for UserDefined and Standard2 items.
            Me.SmallVisible = {PaletteItemType.UserDefined, PaletteItemType.Standard2}.Contains(item.Type)
            ' A non-Nothing smaller overrides the item's own value. For example, smaller = Nothing
            ' with item.Small = True gives True, while smaller = False gives False.
            Me.Small = If(smaller, item.Small)
            Me.AddVariantsVisible = showVariants
            ' When the option is hidden, it is forced unchecked, so a True checkVariants cannot
            ' come back unseen.
            Me.AddVariants = If(showVariants, checkVariants, False)

            Dim background, foreground As System.Drawing.Color

            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("SelectedColor"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("DividerVisible"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("SmallVisible"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ShowDividerLine"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Small"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("AddVariants"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("AddVariantsVisible"))

            background = AddinCore.OfficeThemeColor.BackgroundColor
            BackGroundColor = New SolidColorBrush(System.Windows.Media.Color.FromArgb(background.A, background.R, background.G, background.B))
            foreground = AddinCore.OfficeThemeColor.ForegroundColor
            ForeGroundColor = New SolidColorBrush(System.Windows.Media.Color.FromArgb(foreground.A, foreground.R, foreground.G, foreground.B))

            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("BackGroundColor"))
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ForeGroundColor"))
        End Sub

        Private Sub ButtonOkClick(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
            ' DialogResult True makes ShowDialog return True, which marks the edits as accepted.
            Me.DialogResult = True
            Me.Close()
        End Sub

        Private Sub ButtonCancelClick(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
            ' DialogResult stays unset, so ShowDialog returns False and the caller should ignore
            ' the edits.
            Me.Close()
        End Sub

        Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

        Public Shared Sub RGB_Value(RGB_X As Color)
            RGB = RGB_X

        End Sub
        ''' <summary>
        ''' ShowDialog blocks until the picker closes. SelectedColor then takes the shared RGB,
        ''' which still holds the current color if the picker stored none.
        ''' </summary>
        Private Sub EyeDropperClick(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
            ' Seeds the shared field with the current color before the picker opens.
            RGB_Value(SelectedColor)
            Dim ColorPickr As New ColorPicker
            ColorPickr.ShowDialog()
            SelectedColor = RGB
            ' A manual notification is needed because SelectedColor does not raise one itself.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("SelectedColor"))
        End Sub

    End Class
End Namespace
