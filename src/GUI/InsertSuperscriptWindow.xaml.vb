Imports System
Imports System.Windows
Imports System.Windows.Controls

Namespace GUI
	''' <summary>
	''' Interaction logic for InsertSuperscriptWindow.xaml
	''' </summary>
	Partial Public Class InsertSuperscriptWindow
        Private _Text As String

		''' <summary>
		''' Constructor.
		''' </summary>
		Public Sub New()
			InitializeComponent()
		End Sub

        ''' <summary>
        ''' No change notification: the binding writes each keystroke here, but later assignments
        ''' won't show in the box.
        ''' </summary>
        Public Property Text As String
            Get
                Return _Text
            End Get

            Set(ByVal value As String)
                _Text = value
            End Set
        End Property

        ''' <summary>
        ''' Gère le click sur le bouton OK.
        ''' </summary>
        ''' <param name="sender">Source de l'évènement.</param>
        ''' <param name="e">Evènement.</param>
        Private Sub ButtonOkClick(ByVal sender As Object, ByVal e As RoutedEventArgs)
            ' Throws unless shown with ShowDialog; True tells the caller to read Text.
            Me.DialogResult = True
            Me.Close()
        End Sub

        ''' <summary>
        ''' Gère le click sur le bouton Cancel.
        ''' </summary>
        ''' <param name="sender">Source de l'évènement.</param>
        ''' <param name="e">Evènement.</param>
        Private Sub ButtonCancelClick(ByVal sender As Object, ByVal e As RoutedEventArgs)
            ' Text keeps typed input even on Cancel; callers must check the dialog result.
            Me.Close()
        End Sub

    End Class
End Namespace
