' A four-step onboarding view model that lets the user try colour palette options live and then
' keep or undo them. The constructor takes a snapshot of the current settings from My.Settings and
' coreColorTools._palette. Each command writes new values to the same places, raises change
' notifications, calls coreColorTools.RefreshPalette and ends with Appl.Activate. IsChanges
' compares the live values with the snapshot, and on page 4 that choice shows either the Undo
' button or the Got It button. RunUndo writes the snapshot back, and RunClose only asks the owner
' to close by raising OnRequestClose.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports NetOffice.PowerPointApi.Enums
Imports System.Runtime.InteropServices

Namespace Onboarding


    <ComVisible(False)>
    Public Class PaletteUpgradeViewModel : Inherits CloseableViewModel : Implements INotifyPropertyChanged
        ''' <summary>
        ''' Raised only by RunClose. The host view must subscribe and do the closing itself; with no
        ''' subscriber, RaiseEvent does nothing.
        ''' </summary>
        Public Event OnRequestClose As EventHandler

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        ''' <summary>
        ''' CallerMemberName fills in the caller's name when no argument is given, but every call in
        ''' this class passes the property name explicitly.
        ''' </summary>
        Protected Sub OnPropertyChanged(<CallerMemberName> Optional ByVal propertyName As String = Nothing)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub
        ''' <summary>
        ''' The snapshot must be taken here, before any command runs, because IsChanges compares
        ''' against these fields and RunUndo restores them.
        ''' </summary>
        Public Sub New()
            MyBase.New
            _pageNumber = 1
            
            _beforeAccent = My.Settings.ColorToolbarExpandThemeShowAccent1to6
            _beforeAccentShades = My.Settings.ColorToolbarExpandThemeShowAccentShades
            _beforeAccentTints = My.Settings.ColorToolbarExpandThemeShowAccentTints
            _beforeBackground = My.Settings.ColorToolbarExpandThemeShowTextBackground
            _beforeBackgroundShades = My.Settings.ColorToolbarExpandThemeShowTextBackgroundShades
            _beforeBackgroundTint = My.Settings.ColorToolbarExpandThemeShowTextBackgroundTints
            _beforeStandardColors = coreColorTools._palette.ShowStandardColors
            _beforeLocked = coreColorTools._palette.IsLocked
            _beforeSyncPres = My.Settings.ColorToolbarUsePresentationTheme
        End Sub

        ''' <summary>
        ''' The setter notifies only on a real change, and it also notifies StepText and the two
        ''' page-4 button flags, since all three are computed from PageNumber.
        ''' </summary>
        Private _pageNumber As Integer = 1
        Public Property PageNumber As Integer
            Get
                Return _pageNumber
            End Get
            Set(value As Integer)
                If _pageNumber <> value Then
                    _pageNumber = value
                    OnPropertyChanged("PageNumber")
                    OnPropertyChanged("StepText")
                    OnPropertyChanged("ShowUndoChangesButton")
                    OnPropertyChanged("ShowGotItButton")
                End If


            End Set

        End Property

        ''' <summary>
        ''' On page 4 exactly one of ShowUndoChangesButton and ShowGotItButton is True, decided by
        ''' IsChanges; on every other page both are False.
        ''' </summary>
        Public ReadOnly Property ShowUndoChangesButton As Boolean
            Get
                Return IsChanges AndAlso PageNumber = 4
            End Get
        End Property

        Public ReadOnly Property ShowGotItButton As Boolean
            Get
                Return IsChanges = False AndAlso PageNumber = 4
            End Get
        End Property

        Public ReadOnly Property IsStandardColors As Boolean
            Get
                Return coreColorTools._palette.ShowStandardColors
            End Get
        End Property

        Public ReadOnly Property IsLocked As Boolean
            Get
                Return coreColorTools._palette.IsLocked
            End Get
        End Property
        ''' <summary>
        ''' Two stored flags map to three sync modes. Locked means IsLocked is True, and then
        ''' IsSyncSlide and IsSyncPresentation are both False whatever the theme setting says.
        ''' Unlocked with the presentation-theme setting False is slide mode; unlocked with it True
        ''' is presentation mode.
        ''' </summary>
        Public ReadOnly Property IsSyncSlide As Boolean
            Get
                Return (coreColorTools._palette.IsLocked = False) AndAlso (My.Settings.ColorToolbarUsePresentationTheme = False)
            End Get
        End Property

        Public ReadOnly Property IsSyncPresentation As Boolean
            Get
                Return (coreColorTools._palette.IsLocked = False) AndAlso (My.Settings.ColorToolbarUsePresentationTheme = True)
            End Get
        End Property

        ''' <summary>
        ''' Shades add 1 and tints add 2, so none is 0, shades only (VariantsDark) is 1, tints only
        ''' (VariantsLight) is 2, and both (VariantsLightDark) is 3. The Accent1to6 setting is not
        ''' part of this value.
        ''' </summary>
        Public ReadOnly Property AccentVariantMode As Integer
            Get
                Return If(My.Settings.ColorToolbarExpandThemeShowAccentShades, 1, 0) + If(My.Settings.ColorToolbarExpandThemeShowAccentTints, 2, 0)
            End Get
        End Property

        Public ReadOnly Property StepText As String
            Get
                Return $"Step {PageNumber} of 4"
            End Get
        End Property


        ''' <summary>
        ''' Snapshot values from the constructor; they are read by IsChanges and by RunUndo and
        ''' never rewritten afterwards.
        ''' </summary>
        Dim _beforeAccent As Boolean
        Dim _beforeAccentShades As Boolean
        Dim _beforeAccentTints As Boolean
        Dim _beforeBackground As Boolean
        Dim _beforeBackgroundShades As Boolean
        Dim _beforeBackgroundTint As Boolean
        Dim _beforeStandardColors As Boolean
        Dim _beforeLocked As Boolean
        Dim _beforeSyncPres As Boolean


        Dim _changes As Boolean

        ''' <summary>
        ''' Compares the live values with the snapshot, so changing a setting and then switching it
        ''' back yields False again. For example, VariantsDark followed by a return to the original
        ''' variant gives False.
        ''' </summary>
        Public ReadOnly Property IsChanges As Boolean
            Get
                Return ((My.Settings.ColorToolbarExpandThemeShowAccent1to6 <> _beforeAccent OrElse
                         My.Settings.ColorToolbarExpandThemeShowAccentShades <> _beforeAccentShades) OrElse _
                        (My.Settings.ColorToolbarExpandThemeShowAccentTints <> _beforeAccentTints) OrElse
                    coreColorTools._palette.ShowStandardColors <> _beforeStandardColors OrElse
                    coreColorTools._palette.IsLocked <> _beforeLocked OrElse
                    (My.Settings.ColorToolbarUsePresentationTheme <> _beforeSyncPres))

            End Get

        End Property

        ''' <summary>
        ''' Each command is built once per instance by a field initializer. It calls its private
        ''' method and ignores the command parameter.
        ''' </summary>
        Private _NoStandardColorsCommand As System.Windows.Input.ICommand = New RelayCommand(Sub(a) NoStandardColors, Nothing)

        Public ReadOnly Property NoStandardColorsCommand() As System.Windows.Input.ICommand
            Get
                Return _NoStandardColorsCommand
            End Get

        End Property

        Private _StandardColorsCommand As System.Windows.Input.ICommand = New RelayCommand(Sub(a) StandardColors, Nothing)

        Public ReadOnly Property StandardColorsCommand() As System.Windows.Input.ICommand
            Get
                Return _StandardColorsCommand
            End Get

        End Property
        Private _VariantsNoneCommand As System.Windows.Input.ICommand = New RelayCommand(Sub(a) VariantsNone, Nothing)

        Public ReadOnly Property VariantsNoneCommand() As System.Windows.Input.ICommand
            Get
                Return _VariantsNoneCommand
            End Get

        End Property
        Private _VariantsDarkCommand As System.Windows.Input.ICommand = New RelayCommand(Sub(a) VariantsDark, Nothing)

        Public ReadOnly Property VariantsDarkCommand() As System.Windows.Input.ICommand
            Get
                Return _VariantsDarkCommand
            End Get

        End Property
        Private _VariantsLightCommand As System.Windows.Input.ICommand = New RelayCommand(Sub(a) VariantsLight, Nothing)

        Public ReadOnly Property VariantsLightCommand() As System.Windows.Input.ICommand
            Get
                Return _VariantsLightCommand
            End Get

        End Property
        Private _VariantsLightDarkCommand As System.Windows.Input.ICommand = New RelayCommand(Sub(a) VariantsLightDark, Nothing)

        Public ReadOnly Property VariantsLightDarkCommand() As System.Windows.Input.ICommand
            Get
                Return _VariantsLightDarkCommand
            End Get

        End Property

        ''' <summary>
        ''' These three command properties have no Command suffix, and UpdateSyncButtons also raises
        ''' change notifications under these exact names.
        ''' </summary>
        Private _SyncSlide As System.Windows.Input.ICommand = New RelayCommand(Sub(a) RunSyncSlide, Nothing)

        Public ReadOnly Property SyncSlide() As System.Windows.Input.ICommand
            Get
                Return _SyncSlide
            End Get

        End Property

        Private _SyncPresentation As System.Windows.Input.ICommand = New RelayCommand(Sub(a) RunSyncPresentation, Nothing)

        Public ReadOnly Property SyncPresentation() As System.Windows.Input.ICommand
            Get
                Return _SyncPresentation
            End Get

        End Property

        Private _SyncLocked As System.Windows.Input.ICommand = New RelayCommand(Sub(a) RunSyncLocked, Nothing)

        Public ReadOnly Property SyncLocked() As System.Windows.Input.ICommand
            Get
                Return _SyncLocked
            End Get

        End Property

        Private _PrevCommand As System.Windows.Input.ICommand = New RelayCommand(Sub(a) RunPrevious, Nothing)

        Public ReadOnly Property PrevCommand() As System.Windows.Input.ICommand
            Get
                Return _PrevCommand
            End Get

        End Property

        Private _NextCommand As System.Windows.Input.ICommand = New RelayCommand(Sub(a) RunNext, Nothing)

        Public ReadOnly Property NextCommand() As System.Windows.Input.ICommand
            Get
                Return _NextCommand
            End Get

        End Property

        Private _CloseCommand As System.Windows.Input.ICommand = New RelayCommand(Sub(a) RunClose, Nothing)

        Public ReadOnly Property CloseCommand() As System.Windows.Input.ICommand
            Get
                Return _CloseCommand
            End Get

        End Property

        Private _UndoCommand As System.Windows.Input.ICommand = New RelayCommand(Sub(a) RunUndo, Nothing)

        Public ReadOnly Property UndoCommand() As System.Windows.Input.ICommand
            Get
                Return _UndoCommand
            End Get

        End Property

        Private _OpenUrlCommand As System.Windows.Input.ICommand = New RelayCommand(Sub(a) OpenUrl, Nothing)

        Public ReadOnly Property OpenUrlCommand() As System.Windows.Input.ICommand
            Get
                Return _OpenUrlCommand
            End Get

        End Property


        ''' <summary>
        ''' The page range is not checked here. The PageNumber setter refreshes StepText and the
        ''' page-4 buttons.
        ''' </summary>
        Private Sub RunNext()
            PageNumber += 1
            Appl.Activate()
        End Sub

        Private Sub RunPrevious()
            PageNumber -= 1
            Appl.Activate()
        End Sub

        ''' <summary>
        ''' All four variant handlers keep Accent1to6 True and choose one shades/tints pair. They
        ''' notify AccentVariantMode and IsChanges before refreshing the palette, so the bindings
        ''' and the palette update in the same action.
        ''' </summary>
        Private Sub VariantsNone()
            My.Settings.ColorToolbarExpandThemeShowAccent1to6 = True
            My.Settings.ColorToolbarExpandThemeShowAccentShades = False
            My.Settings.ColorToolbarExpandThemeShowAccentTints = False
            UpdateVariantButtons()
            coreColorTools.RefreshPalette(True, False, False)
            Appl.Activate()
        End Sub

        Private Sub VariantsLight()
            My.Settings.ColorToolbarExpandThemeShowAccent1to6 = True
            My.Settings.ColorToolbarExpandThemeShowAccentShades = False
            My.Settings.ColorToolbarExpandThemeShowAccentTints = True
            UpdateVariantButtons()
            coreColorTools.RefreshPalette(True, False, False)
            Appl.Activate()
        End Sub

        Private Sub VariantsLightDark()
            My.Settings.ColorToolbarExpandThemeShowAccent1to6 = True
            My.Settings.ColorToolbarExpandThemeShowAccentShades = True
            My.Settings.ColorToolbarExpandThemeShowAccentTints = True
            UpdateVariantButtons()
            coreColorTools.RefreshPalette(True, False, False)
            Appl.Activate()
        End Sub
        Private Sub VariantsDark()
            My.Settings.ColorToolbarExpandThemeShowAccent1to6 = True
            My.Settings.ColorToolbarExpandThemeShowAccentShades = True
            My.Settings.ColorToolbarExpandThemeShowAccentTints = False
            UpdateVariantButtons()
            coreColorTools.RefreshPalette(True, False, False)
            Appl.Activate()
        End Sub
        ''' <summary>
        ''' The standard-colour handlers pass True as the third RefreshPalette argument, where the
        ''' variant and sync handlers pass False.
        ''' </summary>
        Private Sub StandardColors()
            coreColorTools._palette.ShowStandardColors = True
            UpdateStandardButtons()
            coreColorTools.RefreshPalette(True, False, True)
            Appl.Activate()
        End Sub

        Private Sub NoStandardColors()
            coreColorTools._palette.ShowStandardColors = False
            UpdateStandardButtons()
            coreColorTools.RefreshPalette(True, False, True)
            Appl.Activate()
        End Sub

        ''' <summary>
        ''' Every Update helper ends with UpdateChanges, because any setting change can flip
        ''' IsChanges and with it which page-4 button is visible.
        ''' </summary>
        Public Sub UpdateStandardButtons()
            OnPropertyChanged("IsStandardColors")
            UpdateChanges()
        End Sub

        Public Sub UpdateChanges()
            OnPropertyChanged("IsChanges")
            OnPropertyChanged("ShowUndoChangesButton")
            OnPropertyChanged("ShowGotItButton")
        End Sub
        Public Sub UpdateVariantButtons()

            OnPropertyChanged("AccentVariantMode")
            UpdateChanges()
        End Sub

        ''' <summary>
        ''' Notifies both the sync command properties and the three state properties computed from
        ''' IsLocked and the presentation-theme setting.
        ''' </summary>
        Public Sub UpdateSyncButtons()
            OnPropertyChanged("SyncLocked")
            OnPropertyChanged("SyncSlide")
            OnPropertyChanged("SyncPresentation")
            OnPropertyChanged("IsLocked")
            OnPropertyChanged("IsSyncPresentation")
            OnPropertyChanged("IsSyncSlide")
            UpdateChanges()
        End Sub

        ''' <summary>
        ''' Each sync handler writes both IsLocked and the presentation-theme flag, so the result is
        ''' a single mode whatever the previous state. RunSyncLocked also clears the theme flag.
        ''' </summary>
        Private Sub RunSyncSlide()

            coreColorTools._palette.IsLocked = False
            My.Settings.ColorToolbarUsePresentationTheme = False
            UpdateSyncButtons()
            coreColorTools.RefreshPalette(True, False, False)
            Appl.Activate()
        End Sub

        Private Sub RunSyncPresentation()

            coreColorTools._palette.IsLocked = False
            My.Settings.ColorToolbarUsePresentationTheme = True
            UpdateSyncButtons()
            coreColorTools.RefreshPalette(True, False, False)
            Appl.Activate()
        End Sub

        Private Sub RunSyncLocked()

            coreColorTools._palette.IsLocked = True
            My.Settings.ColorToolbarUsePresentationTheme = False
            UpdateSyncButtons()
            coreColorTools.RefreshPalette(True, False, False)
            Appl.Activate()
        End Sub

        ''' <summary>
        ''' The window is not closed here; closing is left to the OnRequestClose subscribers.
        ''' </summary>
        Private Sub RunClose()

            RaiseEvent OnRequestClose(Me, EventArgs.Empty)

        End Sub

        ''' <summary>
        ''' The URL goes into ProcessStartInfo as the file name, and any exception from
        ''' Process.Start propagates to whatever executed the command.
        ''' </summary>
        Private Sub OpenUrl()

            Process.Start(New ProcessStartInfo(CommonBL.colorPaletteURL))

        End Sub

        ''' <summary>
        ''' Writes every snapshotted value back, which makes IsChanges False, so on page 4 Got It
        ''' replaces Undo.
        ''' </summary>
        Private Sub RunUndo()
            My.Settings.ColorToolbarExpandThemeShowAccent1to6 = _beforeAccent
            My.Settings.ColorToolbarExpandThemeShowAccentShades = _beforeAccentShades
            My.Settings.ColorToolbarExpandThemeShowAccentTints = _beforeAccentTints
            coreColorTools._palette.ShowStandardColors = _beforeStandardColors
            coreColorTools._palette.IsLocked = _beforeLocked
            My.Settings.ColorToolbarUsePresentationTheme = _beforeSyncPres
            Dim _cke = IsChanges
            ' All notification groups are raised because the restore may have changed variant,
            ' standard-colour and sync values together.
            UpdateSyncButtons()
            UpdateVariantButtons()
            UpdateStandardButtons()
            UpdateChanges()
            ' The palette is refreshed once, after all settings have been restored.
            coreColorTools.RefreshPalette(True, False, False)
            Appl.Activate()
        End Sub

    End Class

End Namespace
