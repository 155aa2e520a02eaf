Option Compare Text

Imports System.ComponentModel
Imports System.Windows.Input

Namespace GUI
''' <summary>
''' View model for the colour pane's navigation bar. It does not switch views itself: it records
''' which button is selected and raises a request event that the host handles.
''' </summary>
Public Class ToolboxNavigationViewModel
    Implements INotifyPropertyChanged


#Region "Properties"

    Private _officeThemeColor As ThemeChange
    ''' <summary>
    ''' Gets or sets the current office theme color.
    ''' </summary>
    ''' <value>Office theme color as <see cref="ThemeChange"/></value>
    Public Property OfficeThemeColor As ThemeChange
        Get
            Return _officeThemeColor
        End Get
        Set(value As ThemeChange)
            _officeThemeColor = value
            OnPropertyChanged("OfficeThemeColor")
        End Set
    End Property

    Private _selectedTargetName As String
    Public Property SelectedTargetName As String
        Get
            Return _selectedTargetName
        End Get
        Set(value As String)

            ' Option Compare Text makes this comparison case-insensitive, and VB treats Nothing
            ' and "" as equal. A name that differs only in case, or Nothing replacing "", raises
            ' no notification.
            If _selectedTargetName <> value Then

                _selectedTargetName = value
                OnPropertyChanged("SelectedTargetName")
                ' The library button's visibility is re-announced with each selection change,
                ' though its getter always returns True.
                OnPropertyChanged("IsLibraryButtonVisible")

            End If
        End Set
    End Property

    ''' <summary>
    ''' Default pointer geometry in path markup: a horizontal line at y=8 from x=10 to x=353.
    ''' </summary>
    Private _PointerData As String = "M10,8 L353,8"
    Public Property PointerData As String
        Get
            Return _PointerData
        End Get
        Set(value As String)
            _PointerData = value
            OnPropertyChanged("PointerData")
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets a value indicating whether the close button is visible.
    ''' </summary>
    ''' <value>Boolean which indicates if the button is visible.</value>
    Public Property ShowCloseButton As Boolean
        Get
            ' The value lives only in My.Settings. The setter discards its argument and just
            ' raises PropertyChanged so bindings re-read the setting.
            Return My.Settings.colorToolsPaneShow
        End Get
        Set(value As Boolean)
            OnPropertyChanged("ShowCloseButton")
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets a value indicating whether the library button is visible.
    ''' </summary>
    ''' <value>Boolean which indicates if the button is visible.</value>
    Public Property IsLibraryButtonVisible As Boolean
        Get
            ' Always visible; the setter exists only to raise a change notification.
            Return True
        End Get
        Set(value As Boolean)
            OnPropertyChanged("IsLibraryButtonVisible")
        End Set
    End Property
#End Region

#Region "RelayCommands"

    ''' <summary>
    ''' Internal command for closing
    ''' </summary>
    Private _CloseCommand As ICommand = New RelayCommand(AddressOf OnClose, Nothing)
    ''' <summary>
    ''' Gets the close command.
    ''' </summary>
    ''' <value>The CloseCommand as <see cref="ICommand"/></value>
    Public ReadOnly Property CloseCommand() As ICommand
        Get
            Return _CloseCommand
        End Get
    End Property

    ''' <summary>
    ''' Internal command for showing the proofing
    ''' </summary>
    Private _ShowProofingCommand As ICommand = New RelayCommand(AddressOf OnShowProofing, Nothing)
    ''' <summary>
    ''' Gets the proofing command.
    ''' </summary>
    ''' <value>The ShowProofingCommand as <see cref="ICommand"/></value>
    Public ReadOnly Property ShowProofingCommand() As ICommand
        Get
            Return _ShowProofingCommand
        End Get
    End Property

    ''' <summary>
    ''' Internal command for showing the guides
    ''' </summary>
    Private _ShowGuidesCommand As ICommand = New RelayCommand(AddressOf OnShowGuides, Nothing)
    ''' <summary>
    ''' Gets the guides command.
    ''' </summary>
    ''' <value>The ShowGuidesCommand as <see cref="ICommand"/></value>
    Public ReadOnly Property ShowGuidesCommand() As ICommand
        Get
            Return _ShowGuidesCommand
        End Get
    End Property

    ''' <summary>
    ''' Internal command for opening the library
    ''' </summary>
    Private _ShowLibraryCommand As ICommand = New RelayCommand(AddressOf OnShowLibrary, Nothing)
    ''' <summary>
    ''' Gets the Library command.
    ''' </summary>
    ''' <value>The LibraryCommand as <see cref="ICommand"/></value>
    Public ReadOnly Property ShowLibraryCommand() As ICommand
        Get
            Return _ShowLibraryCommand
        End Get
    End Property
#End Region

#Region "RelayCommands Methods"

    ''' <summary>
    ''' Run command CloseCommand.
    ''' </summary>
    Private Sub OnClose(ByVal parameter As Object)
        ' With no subscribers RaiseEvent does nothing, so the command is then a no-op.
        RaiseEvent CloseRequested(Me, System.EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Run command ShowProofingCommand.
    ''' </summary>
    Private Sub OnShowProofing(ByVal parameter As Object)
        ShowProofing()
    End Sub

    ''' <summary>
    ''' Run command ShowGuidesCommand.
    ''' </summary>
    Private Sub OnShowGuides(ByVal parameter As Object)
        ShowGuides()
    End Sub

    ''' <summary>
    ''' Run command ShowLibraryCommand.
    ''' </summary>
    Private Sub OnShowLibrary(ByVal parameter As Object)
        ' The flag must be set before ShowLibrary, whose check on it decides whether the library
        ' button becomes selected.
        My.Settings.galleryToolsPaneShow = True
        ShowLibrary()
    End Sub

#End Region

#Region "Methods to show stuff"

    ''' <summary>
    ''' Refreshes the close button
    ''' </summary>
    Public Sub RefreshCloseButton()
        ' Assignment is used only to trigger the notification; the value passed is ignored by the
        ' setter.
        ShowCloseButton = My.Settings.colorToolsPaneShow
    End Sub

    ''' <summary>
    ''' Initializes the Showing of proofing
    ''' </summary>
    Public Sub ShowProofing()
        ' Selection changes before the event, so handlers already see the new target.
        SelectedTargetName = "ProofingButton"
        RaiseEvent ShowProofingRequested(Me, System.EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Initializes the showing of the guides
    ''' </summary>
    Public Sub ShowGuides()
        SelectedTargetName = "GuidesButton"
        RaiseEvent ShowGuidesRequested(Me, System.EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Initializes the showing of the library
    ''' </summary>
    Public Sub ShowLibrary()
        ' Unlike the other views, the event comes first. Selection then depends on
        ' galleryToolsPaneShow as it stands after handlers run; if False, the previous button
        ' stays selected.
        RaiseEvent ShowLibraryRequested(Me, System.EventArgs.Empty)
        If My.Settings.galleryToolsPaneShow AndAlso SelectedTargetName <> "LibraryButton" Then
            SelectedTargetName = "LibraryButton"
        End If
    End Sub

#End Region

#Region "Events"

    ''' <summary>
    ''' Is raised when closing ist requested due command.
    ''' </summary>
    Public Event CloseRequested As EventHandler


    ''' <summary>
    ''' Is raised when proofing due command.
    ''' </summary>
    Public Event ShowProofingRequested As EventHandler

    ''' <summary>
    ''' Is raised when the guides has to be shown
    ''' </summary>
    Public Event ShowGuidesRequested As EventHandler

    ''' <summary>
    ''' Is raised when the library has to be shown
    ''' </summary>
    Public Event ShowLibraryRequested As EventHandler

#End Region

#Region "INotifyPropertyChanged Members"

    ''' <summary>
    ''' Is raised when a value has changed.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Request the change of a specified property.
    ''' </summary>
    ''' <param name="propertyName">The name of the property.</param>
    Protected Sub OnPropertyChanged(ByVal propertyName As String)
        ' Raised synchronously on the calling thread.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

#End Region

End Class
End Namespace
