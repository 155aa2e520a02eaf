' Keeps a shared list of highlight windows, one per added shape, each bound to its own
' MarchingAntsViewModel. Adding to an empty list installs an EventHook whose callback removes
' every window. RemoveAll stops each view model's tracking, closes and drops each window, and then
' unhooks. Show queues a Show call through the caller's synchronization context for each window
' that is neither visible nor closed.
Imports NetOffice.PowerPointApi
Imports QuaveVan.ProofingLib.Models
Imports System.Windows

Namespace MarchingAnts
<System.Runtime.InteropServices.ComVisible(False)> _
Friend Class ShapeHighlighter

    ' The MarchingAntsWindow (WPF) instances, held as Object so the class loads without WPF.
    Protected Friend Shared ShapeWindows As List(Of Object) = New List(Of Object)
    Private Shared deactivateHook As EventHook
    Protected Friend Shared Sub Add(shape As NetOffice.PowerPointApi.Shape, ByRef fixed As Boolean)
        Try
            Dim Window As MarchingAntsWindow = New MarchingAntsWindow
            ' Shape is set before Window and Thickness, so the position is computed while Window
            ' is Nothing, and then again when Thickness is set.
            Dim vm As MarchingAntsViewModel = New MarchingAntsViewModel With {
            .Shape = shape, .Thickness = 2, .Window = Window,
            .Fixed = fixed
            }
            Dim ScaleFactor As Single = CommonBL.GetScaledSize(1)
            Window.DataContext = vm
            ' The view model's values are already divided by the scale and are divided again here;
            ' for example, with scale 1.5, 300 px becomes 200 and then about 133.
            Window.Left = vm.Left / ScaleFactor
            Window.Width = vm.Width / ScaleFactor
            Window.Height = vm.Height / ScaleFactor
            Window.Top = vm.Top / ScaleFactor
            If ShapeWindows.Count = 0 Then
                ' The hook is created only for the first window since the list was last empty.
                deactivateHook = New EventHook(AddressOf OnDeactivate, 3UI)
            End If
            ShapeWindows.Add(Window)
        Catch ex As Exception

        End Try
    End Sub
    Private Shared Sub OnDeactivate(hWinEventHook As IntPtr, eventType As UInteger,
                           hWnd As IntPtr,
                           idObject As Integer, idChild As Integer,
                           dwEventThread As UInteger, dwmsEventTime As UInteger)
        RemoveAll()
    End Sub
    Private Shared Sub MarchingAntsWindow_LostFocus(sender As Object, e As RoutedEventArgs)
    End Sub
    Private Shared Sub HandleMouseDown(sender As Object, e As Input.MouseEventArgs)
    End Sub
    Protected Friend Shared Sub Add(fi As FindingItem)
        Try
            ' Any failure here or in the Add it calls is swallowed, and no window is added.
            Add(fi.Shape, fi.Fixed)
        Catch ex As Exception

        End Try
    End Sub
    Protected Friend Shared Property AllowHighlightNavigate As Boolean = False
    Protected Friend Shared Sub RemoveAll()
        If ShapeWindows Is Nothing OrElse ShapeWindows.Count < 1 Then Exit Sub
        ' The loop runs backward, so RemoveAt does not shift the entries still to visit. A window
        ' whose Close throws stays in the list.
        For i = ShapeWindows.Count - 1 To 0 Step -1
            Try
                Dim window = ShapeWindows(i)
                If window IsNot Nothing Then
                    ' These members are reached by late binding on Object, so errors show up only
                    ' at run time.
                    Dim vm = window.DataContext
                    vm.TrackShapePositionEnd()
                    window.Close()
                End If
                ShapeWindows.RemoveAt(i)
            Catch ex As Exception

            End Try
        Next
        If deactivateHook IsNot Nothing Then
            ' The hook is unhooked but the field is kept. A later Add to the empty list replaces
            ' it.
            deactivateHook.Unhook()
        End If
    End Sub
    Friend Shared Sub Show()
        Try
            ' The context is captured once on the calling thread. If it is Nothing, Post throws,
            ' and the outer Catch ends the whole call.
            Dim synchronizationContext = System.Threading.SynchronizationContext.Current
            For Each window In ShapeWindows
                synchronizationContext.Post(Sub()
                                                Try
                                                    ' Both checks are skipped for windows that are
                                                    ' already showing or already closed. An
                                                    ' InvalidOperationException from Show is ignored per
                                                    ' window.
                                                    If window.Visibility <> Visibility.Visible AndAlso window.IsClosed = False Then
                                                        window.Show()
                                                    End If
                                                Catch ex As InvalidOperationException
                                                End Try
                                            End Sub, Nothing)
            Next
        Catch ex As Exception

        End Try
    End Sub

End Class
End Namespace
