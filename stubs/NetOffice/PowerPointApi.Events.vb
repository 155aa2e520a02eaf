' Stand-in for NetOffice 1.7.3 PowerPointApi.Application events (the Application_*EventHandler delegates and
' the *Event events). The model raises them through the Raise* methods, as PowerPoint fires its events; the host
' starts and ends a slide show through HostSlideShowBegin/HostSlideShowEnd.

Namespace NetOffice.PowerPointApi

    Public Delegate Sub Application_WindowSelectionChangeEventHandler(Sel As Selection)
    Public Delegate Sub Application_SlideSelectionChangedEventHandler(SldRange As SlideRange)
    Public Delegate Sub Application_WindowActivateEventHandler(Pres As Presentation, Wn As DocumentWindow)
    Public Delegate Sub Application_WindowDeactivateEventHandler(Pres As Presentation, Wn As DocumentWindow)
    Public Delegate Sub Application_AfterNewPresentationEventHandler(Pres As Presentation)
    Public Delegate Sub Application_AfterPresentationOpenEventHandler(Pres As Presentation)
    Public Delegate Sub Application_NewPresentationEventHandler(Pres As Presentation)
    Public Delegate Sub Application_PresentationOpenEventHandler(Pres As Presentation)
    Public Delegate Sub Application_PresentationSaveEventHandler(Pres As Presentation)
    Public Delegate Sub Application_PresentationPrintEventHandler(Pres As Presentation)
    Public Delegate Sub Application_PresentationCloseEventHandler(Pres As Presentation)
    Public Delegate Sub Application_PresentationCloseFinalEventHandler(Pres As Presentation)
    Public Delegate Sub Application_SlideShowEndEventHandler(Pres As Presentation)
    Public Delegate Sub Application_PresentationBeforeSaveEventHandler(Pres As Presentation, ByRef Cancel As Boolean)
    Public Delegate Sub Application_PresentationSyncEventHandler(Pres As Presentation, SyncEventType As NetOffice.OfficeApi.Enums.MsoSyncEventType)
    Public Delegate Sub Application_AfterDragDropOnSlideEventHandler(Sld As Slide, X As Single, Y As Single)
    Public Delegate Sub Application_SlideShowBeginEventHandler(Wn As SlideShowWindow)
    Public Delegate Sub Application_ProtectedViewWindowActivateEventHandler(ProtViewWindow As ProtectedViewWindow)

    Partial Public Class Application
        ''' <summary>
        ''' Only these events exist here. PowerPoint's other application events, such as
        ''' SlideShowNextSlide and PresentationNewSlide, have no event here to attach a handler to.
        ''' </summary>
        Public Event WindowSelectionChangeEvent As Application_WindowSelectionChangeEventHandler
        Public Event SlideSelectionChangedEvent As Application_SlideSelectionChangedEventHandler
        Public Event WindowActivateEvent As Application_WindowActivateEventHandler
        Public Event WindowDeactivateEvent As Application_WindowDeactivateEventHandler
        Public Event AfterNewPresentationEvent As Application_AfterNewPresentationEventHandler
        Public Event AfterPresentationOpenEvent As Application_AfterPresentationOpenEventHandler
        Public Event NewPresentationEvent As Application_NewPresentationEventHandler
        Public Event PresentationOpenEvent As Application_PresentationOpenEventHandler
        Public Event PresentationSaveEvent As Application_PresentationSaveEventHandler
        Public Event PresentationPrintEvent As Application_PresentationPrintEventHandler
        Public Event PresentationCloseEvent As Application_PresentationCloseEventHandler
        Public Event PresentationCloseFinalEvent As Application_PresentationCloseFinalEventHandler
        Public Event SlideShowEndEvent As Application_SlideShowEndEventHandler
        Public Event PresentationBeforeSaveEvent As Application_PresentationBeforeSaveEventHandler
        Public Event PresentationSyncEvent As Application_PresentationSyncEventHandler
        Public Event AfterDragDropOnSlideEvent As Application_AfterDragDropOnSlideEventHandler
        Public Event SlideShowBeginEvent As Application_SlideShowBeginEventHandler
        Public Event ProtectedViewWindowActivateEvent As Application_ProtectedViewWindowActivateEventHandler

        ''' <summary>
        ''' Calls each handler on its own, as PowerPoint calls each connected sink: a handler that throws
        ''' is reported and the others still run.
        ''' </summary>
        Private Shared Sub Fire(handlers As [Delegate], ParamArray args As Object())
            If handlers Is Nothing Then Return
            For Each h In handlers.GetInvocationList()
                Try
                    h.DynamicInvoke(args)
                Catch ex As System.Reflection.TargetInvocationException
                    Console.Error.WriteLine("[event] " & h.Method.Name & ": " & ex.InnerException.GetType().Name & ": " & ex.InnerException.Message)
                End Try
            Next
        End Sub

        Public Sub RaiseWindowSelectionChangeEvent(Sel As Selection)
            Fire(WindowSelectionChangeEventEvent, Sel)
        End Sub

        Public Sub RaiseSlideSelectionChangedEvent(SldRange As SlideRange)
            Fire(SlideSelectionChangedEventEvent, SldRange)
        End Sub

        Public Sub RaiseWindowActivateEvent(Pres As Presentation, Wn As DocumentWindow)
            Fire(WindowActivateEventEvent, Pres, Wn)
        End Sub

        Public Sub RaiseWindowDeactivateEvent(Pres As Presentation, Wn As DocumentWindow)
            Fire(WindowDeactivateEventEvent, Pres, Wn)
        End Sub

        Public Sub RaiseAfterNewPresentationEvent(Pres As Presentation)
            Fire(AfterNewPresentationEventEvent, Pres)
        End Sub

        Public Sub RaiseAfterPresentationOpenEvent(Pres As Presentation)
            Fire(AfterPresentationOpenEventEvent, Pres)
        End Sub

        Public Sub RaiseNewPresentationEvent(Pres As Presentation)
            Fire(NewPresentationEventEvent, Pres)
        End Sub

        Public Sub RaisePresentationOpenEvent(Pres As Presentation)
            Fire(PresentationOpenEventEvent, Pres)
        End Sub

        Public Sub RaisePresentationSaveEvent(Pres As Presentation)
            Fire(PresentationSaveEventEvent, Pres)
        End Sub

        Public Sub RaisePresentationPrintEvent(Pres As Presentation)
            Fire(PresentationPrintEventEvent, Pres)
        End Sub

        Public Sub RaisePresentationCloseEvent(Pres As Presentation)
            Fire(PresentationCloseEventEvent, Pres)
        End Sub

        Public Sub RaisePresentationCloseFinalEvent(Pres As Presentation)
            Fire(PresentationCloseFinalEventEvent, Pres)
        End Sub

        Public Sub RaiseSlideShowEndEvent(Pres As Presentation)
            Fire(SlideShowEndEventEvent, Pres)
        End Sub

        Public Sub RaisePresentationBeforeSaveEvent(Pres As Presentation, ByRef Cancel As Boolean)
            Dim args As Object() = {Pres, Cancel}
            Fire(PresentationBeforeSaveEventEvent, args)
            Cancel = CBool(args(1))
        End Sub

        Public Sub RaisePresentationSyncEvent(Pres As Presentation, SyncEventType As NetOffice.OfficeApi.Enums.MsoSyncEventType)
            Fire(PresentationSyncEventEvent, Pres, SyncEventType)
        End Sub

        Public Sub RaiseAfterDragDropOnSlideEvent(Sld As Slide, X As Single, Y As Single)
            Fire(AfterDragDropOnSlideEventEvent, Sld, X, Y)
        End Sub

        Public Sub RaiseSlideShowBeginEvent(Wn As SlideShowWindow)
            Fire(SlideShowBeginEventEvent, Wn)
        End Sub

        Public Sub RaiseProtectedViewWindowActivateEvent(ProtViewWindow As ProtectedViewWindow)
            Fire(ProtectedViewWindowActivateEventEvent, ProtViewWindow)
        End Sub

    End Class

    Partial Public Class _Application
        ''' <summary>For the host: a slide show of pres starts in a window of its own (SlideShowBegin).</summary>
        Public Function HostSlideShowBegin(pres As Presentation) As SlideShowWindow
            Dim wn = SlideShowWindows.NewChild(Of SlideShowWindow)()
            wn.Pres = pres
            SlideShowWindows.InnerList.Add(wn)
            TryCast(Me, Application)?.RaiseSlideShowBeginEvent(wn)
            Return wn
        End Function

        ''' <summary>For the host: the last slide show ends (SlideShowEnd) and its deck's window shows its selection again.</summary>
        Public Sub HostSlideShowEnd()
            If SlideShowWindows.Count = 0 Then Return
            Dim wn = DirectCast(SlideShowWindows.InnerList.Last(), SlideShowWindow)
            SlideShowWindows.InnerList.Remove(wn)
            TryCast(Me, Application)?.RaiseSlideShowEndEvent(wn.Pres)
            Dim w = wn.Pres.Windows.InnerList.Cast(Of DocumentWindow)().FirstOrDefault()
            If w IsNot Nothing Then SelectionChanged(w, False)
        End Sub
    End Class

    Partial Public Class SlideShowWindow
        Friend Pres As Presentation
    End Class

End Namespace
