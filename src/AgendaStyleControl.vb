' Hosts one style thumbnail button (StyleButton1) with a caption label: the style name and type
' are stored on the button, the name is mirrored into Label1, and TriggerStyleChange raises
' AgendaStyleChanged. The constructor gives the button a reference back to this control.
Option Compare Text

Public Class AgendaStyleControl
    Inherits System.Windows.Forms.UserControl
    Friend ParentControl As Features.AgendaControl

    Public Sub New()
        MyBase.New()

        'The Me.InitializeComponent call is required for Windows Forms designer support.
        Me.InitializeComponent()
        StyleButton1.ParentControl = Me
    End Sub

    Friend Property StyleName As String
        Get
            Return StyleButton1.StyleName
        End Get
        Set(value As String)
            ' Option Compare Text makes this comparison case-insensitive, so changing "Agenda" to
            ' "agenda" leaves both the button and Label1 unchanged.
            If StyleButton1.StyleName <> value Then
                StyleButton1.StyleName = value
                Label1.Text = value
            End If
        End Set
    End Property

    Friend Property StyleType As AgendaStyleThumbnail.StyleType
        Get
            Return StyleButton1.StyleType
        End Get
        Set(value As AgendaStyleThumbnail.StyleType)
            StyleButton1.StyleType = value
        End Set
    End Property

    Friend Sub UpdateThumbnail()
        StyleButton1.UpdateThumbnail()
    End Sub

    Public Event AgendaStyleChanged As EventHandler
    Friend Sub TriggerStyleChange()
        RaiseEvent AgendaStyleChanged(Me, New EventArgs())
    End Sub
End Class
