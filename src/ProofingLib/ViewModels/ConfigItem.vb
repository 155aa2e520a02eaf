Option Compare Text
Imports System.ComponentModel

Namespace ProofingLib.ViewModels

    ''' <summary>
    ''' One editable row of the proofing settings list. ValueType picks the editor
    ''' (ConfigTemplateSelector); Value holds the setting as text, as ConfigDictionary does.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(False)>
    Public Class ConfigItem
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' Only the properties with written-out setters raise this; the auto-properties from Key to
        ''' ConfigCommand never do, so they must be set before the row is bound.
        ''' </summary>
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Private Sub OnPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Public Property Key As String
        Public Property Label As String
        Public Property Tooltip As String
        Public Property RuleName As String
        Public Property GroupTitle As String
        Public Property GapBefore As Boolean
        Public Property GapAfter As Boolean
        Public Property ValueType As Type
        Public Property StringType As String
        Public Property ImagePrefix As String
        Public Property Suffix As String
        ''' <summary>
        ''' Minimum and Maximum start at 0 while Increment starts at 1; a numeric row needs all
        ''' three set to get a usable range.
        ''' </summary>
        Public Property Minimum As Single
        Public Property Maximum As Single
        Public Property Increment As Single = 1
        Public Property ConfigCommand As System.Windows.Input.ICommand

        ''' <summary>
        ''' Starts True, so a row is editable unless something turns it off.
        ''' </summary>
        Private _isEnabled As Boolean = True
        Public Property IsEnabled As Boolean
            Get
                Return _isEnabled
            End Get
            Set(value As Boolean)
                _isEnabled = value
                OnPropertyChanged("IsEnabled")
            End Set
        End Property

        ''' <summary>
        ''' Replacing the whole list raises a change; adding to or removing from the same list
        ''' object does not.
        ''' </summary>
        Private _options As List(Of String)
        Public Property Options As List(Of String)
            Get
                Return _options
            End Get
            Set(value As List(Of String))
                _options = value
                OnPropertyChanged("Options")
            End Set
        End Property

        Private _value As String
        ''' <summary>
        ''' Stored exactly as given, with no parsing or check against ValueType, Options, Minimum or
        ''' Maximum.
        ''' </summary>
        Public Property Value As String
            Get
                Return _value
            End Get
            Set(value As String)
                _value = value
                OnPropertyChanged("Value")
            End Set
        End Property

        ' Held as Object so the class itself loads where WPF is absent.
        Private _backgroundBrush As Object
        Public Property BackgroundBrush As System.Windows.Media.SolidColorBrush
            Get
                ' The Object field is converted back to SolidColorBrush on each read; an unset
                ' field yields Nothing.
                Return _backgroundBrush
            End Get
            Set(value As System.Windows.Media.SolidColorBrush)
                _backgroundBrush = value
                OnPropertyChanged("BackgroundBrush")
            End Set
        End Property

        Private _margins As String
        ''' <summary>
        ''' Kept as text, with no parsing or checking here.
        ''' </summary>
        Public Property Margins As String
            Get
                Return _margins
            End Get
            Set(value As String)
                _margins = value
                OnPropertyChanged("Margins")
            End Set
        End Property
    End Class

End Namespace
