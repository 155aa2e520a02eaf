' Tracks the display scale seen by one control and raises ScaleChange when it differs from the
' stored value, which starts at 1.0. Initialize hooks the control's Resize and Disposed events and
' the static DisplaySettingsChanged event, and both display changes and resizes lead to
' CheckScaleChange. A resize that changes the control's height also invalidates the ribbon.
Option Compare Text
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports Microsoft.Win32

<ComVisible(False)>
Friend Class ScreenInfo
    Public Event ScaleChange(ByVal value As Single)


    Dim _Scale As Single
    Dim _ctrl As Control
    Public Property Scale() As Single
        Get
            Return _Scale
        End Get
        Set(ByVal Value As Single)
            _Scale = Value

        End Set
    End Property

    ''' <summary>
    ''' Starts at zero, so the first resize to any nonzero height counts as a change.
    ''' </summary>
    Dim lastHeight As Single = 0

    Public Sub New(Optional ctrl As Control = Nothing)
        Scale = 1.0

        Try
            If (ctrl IsNot Nothing) Then Initialize(ctrl)
        Catch ex As Exception

        End Try

    End Sub

    Public Sub Initialize(ByRef ctrl As Control)
        Try
            _ctrl = ctrl

            ' Removing before adding keeps a single subscription if Initialize runs again.
            RemoveHandler SystemEvents.DisplaySettingsChanged,
                AddressOf SystemEvents_DisplaySettingsChanged
            AddHandler SystemEvents.DisplaySettingsChanged,
                AddressOf SystemEvents_DisplaySettingsChanged

            AddHandler _ctrl.Resize, AddressOf Resize
            AddHandler _ctrl.Disposed, AddressOf Ctrl_Disposed
        Catch ex As Exception

        End Try
    End Sub

    Public Sub SystemEvents_DisplaySettingsChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            CheckScaleChange()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub Ctrl_Disposed(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' SystemEvents is static and holds on to its subscribers, so the handler is dropped
            ' once the control goes away.
            RemoveHandler SystemEvents.DisplaySettingsChanged,
                AddressOf SystemEvents_DisplaySettingsChanged
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Resize(ByVal sender As Object, ByVal e As EventArgs)
        Try
            CheckScaleChange()
            If sender.height <> lastHeight Then
                'recheck scaling for the Ribbon
                PTRibbon.InvalidateWrapper()
                lastHeight = sender.height
            End If
        Catch ex As Exception

        End Try
    End Sub


    Private Sub CheckScaleChange()
        Try
            ' The scaled size of one unit serves as the factor; a result of 1.5 against a stored
            ' 1.0 raises ScaleChange(1.5).
            Dim newScale = GetScaledSize(1)
            If (newScale <> Scale) Then
                Scale = newScale
                RaiseEvent ScaleChange(Scale)
            End If
        Catch ex As Exception
            SaveLog("ERROR", LogType.GalleryTools, "CheckScaleChange" + ex.ToString(), False)

        End Try
    End Sub

End Class
