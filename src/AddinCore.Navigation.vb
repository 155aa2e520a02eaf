' Switches the PowerPoint window between slide-master view and normal slide view, then selects a
' target slide or custom layout once the switch has actually taken effect. Because the new view
' cannot be used right away, each cross-view request stores its target in a field and starts a 50
' ms WinForms timer. That timer's Tick handler polls CommonBL.IsMasterSlideView, and when the view
' matches it stops the timer, navigates and clears the target. A repeated request unhooks and
' disposes the previous timer first, and exceptions in every step are swallowed.
Imports System.Runtime.InteropServices

<ComVisible(False)>
Public Class Navigate
    Private ReadOnly checkInterval As Integer = 50
    Private _slide As NetOffice.PowerPointApi.Slide
    Private _customLayout As NetOffice.PowerPointApi.CustomLayout
    Private _designlayoutTimer As System.Windows.Forms.Timer
    Private _slideTimer As System.Windows.Forms.Timer

    ''' <summary>
    ''' Returns the timer that performs the deferred navigation; when already in slide view it
    ''' returns whatever timer an earlier call left, possibly Nothing.
    ''' </summary>
    Protected Friend Function ToSlideView(Optional slide As NetOffice.PowerPointApi.Slide = Nothing) As System.Windows.Forms.Timer
        Try
            If (CommonBL.IsMasterSlideView) Then
                CommonBL.CloseSlideMasterView()
                _slide = slide
                ' Unhooking before disposing stops an earlier request's timer from firing
                ' SlideTimer_Tick for a target that has just been replaced.
                If _slideTimer IsNot Nothing Then
                    RemoveHandler _slideTimer.Tick, AddressOf SlideTimer_Tick
                    _slideTimer.Dispose()
                End If
                _slideTimer = New System.Windows.Forms.Timer() With {.Interval = checkInterval, .Enabled = True}
                AddHandler _slideTimer.Tick, AddressOf SlideTimer_Tick
            Else
                ' Already in slide view, so navigation happens at once; a null slide leaves the
                ' view unchanged.
                If slide IsNot Nothing Then
                    AddinCore.Appl.ActiveWindow.View.GotoSlide(slide.SlideIndex)
                End If
            End If
        Catch ex As System.Exception
        End Try
        Return _slideTimer
    End Function

    Protected Friend Sub ToCustomLayout(cl As NetOffice.PowerPointApi.CustomLayout)
        Try
            If CommonBL.IsMasterSlideView Then
                cl.Select()
            Else
                CommonBL.GotoSlideMasterView()
                _customLayout = cl
                If _designlayoutTimer IsNot Nothing Then
                    RemoveHandler _designlayoutTimer.Tick, AddressOf LayoutTimer_Tick
                    _designlayoutTimer.Dispose()
                End If
                _designlayoutTimer = New System.Windows.Forms.Timer() With {.Interval = checkInterval, .Enabled = True}
                AddHandler _designlayoutTimer.Tick, AddressOf LayoutTimer_Tick
            End If
        Catch ex As System.Exception
        End Try
    End Sub

    Protected Friend Sub ToSlideMaster(design As NetOffice.PowerPointApi.Design)
        ' PowerPoint collections are one-based, so this shows the master by selecting its first
        ' layout.
        ToCustomLayout(design.SlideMaster.CustomLayouts(1))
    End Sub

    Private Sub LayoutTimer_Tick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Ticks that arrive before master view is active do nothing, so the timer keeps
            ' polling every 50 ms until the switch completes.
            If _customLayout IsNot Nothing AndAlso _designlayoutTimer IsNot Nothing AndAlso CommonBL.IsMasterSlideView Then
                _designlayoutTimer.Stop()
                _customLayout.Select()
                _customLayout = Nothing
            End If
        Catch ex As System.Exception
        End Try
    End Sub

    Private Sub SlideTimer_Tick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Stopping ends the polling; the stopped timer is disposed only by the next
            ' ToSlideView call.
            If _slideTimer IsNot Nothing AndAlso Not CommonBL.IsMasterSlideView Then
                _slideTimer.Stop()
                If _slide IsNot Nothing Then
                    AddinCore.Appl.ActiveWindow.View.GotoSlide(_slide.SlideIndex)
                End If
                _slide = Nothing
            End If
        Catch ex As System.Exception
        End Try
    End Sub
End Class
