Imports NetOffice.PowerPointApi.Enums

''' <summary>
''' Slide display helpers.
''' </summary>
<Runtime.InteropServices.ComVisible(False)>
Public Class Slidefeatures

    ''' <summary>
    ''' Redraws the slide shown in the active window (after its master changed), by going to it
    ''' again. Does nothing when no window or slide is shown.
    ''' </summary>
    Public Shared Sub RefreshSlide()
        Try
            If AddinCore.Appl.Windows.Count = 0 Then Exit Sub
            Dim wn = AddinCore.Appl.ActiveWindow
            If wn.ViewType <> PpViewType.ppViewNormal AndAlso wn.ViewType <> PpViewType.ppViewSlide Then Exit Sub
            Dim sel = wn.Selection
            If sel.Type = PpSelectionType.ppSelectionNone OrElse sel.SlideRange.Count = 0 Then Exit Sub
            wn.View.GotoSlide(sel.SlideRange(1).SlideIndex)
        Catch ex As Exception
        End Try
    End Sub

End Class
