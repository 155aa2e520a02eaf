' Stand-in for NetOffice 1.7.3 OfficeApi._CommandBars: ExecuteMso records the built-in command asked for
' (PowerPoint's own commands are not rebuilt, but for the font size steps); GetEnabledMso/GetPressedMso/GetVisibleMso answer from that record (Close Master View is enabled only in a master view).
' CommandBar.FindControl gives the bar's control of that id, kept with the caption set on it.

Namespace NetOffice.OfficeApi

    Partial Public Class _CommandBars
        ''' <summary>Built-in commands asked for through ExecuteMso, in order.</summary>
        Public ReadOnly Property ExecutedMso As New List(Of String)
        ''' <summary>Built-in commands currently pressed (toggled by ExecuteMso).</summary>
        Public ReadOnly Property PressedMso As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        ''' <summary>Built-in commands the host reports as disabled.</summary>
        Public ReadOnly Property DisabledMso As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

        Private ReadOnly _bars As New Dictionary(Of String, CommandBar)(StringComparer.OrdinalIgnoreCase)

        Default Public ReadOnly Property Item(index As Object) As NetOffice.OfficeApi.CommandBar
            Get
                Dim key = CStr(index)
                Dim bar As CommandBar = Nothing
                If Not _bars.TryGetValue(key, bar) Then
                    bar = NewChild(Of CommandBar)()
                    _bars(key) = bar
                End If
                Return bar
            End Get
        End Property

        Public Sub ExecuteMso(idMso As String)
            If idMso = "FontSizeIncrease" OrElse idMso = "FontSizeDecrease" Then PowerPointApi.FontSizeSteps.StepSelection(FindParent(Of PowerPointApi._Application)(), idMso = "FontSizeIncrease")
            ExecutedMso.Add(idMso)
            If PressedMso.Contains(idMso) Then PressedMso.Remove(idMso) Else PressedMso.Add(idMso)
        End Sub

        Public Function GetEnabledMso(idMso As String) As Boolean
            ' Closing the master view is offered only while a master view is shown.
            If String.Equals(idMso, "MasterViewClose", StringComparison.OrdinalIgnoreCase) Then Return InMasterView()
            Return Not DisabledMso.Contains(idMso)
        End Function

        Private Function InMasterView() As Boolean
            Dim app = FindParent(Of NetOffice.PowerPointApi._Application)()
            If app Is Nothing OrElse app.Windows.Count = 0 Then Return False
            Select Case app.ActiveWindow.ViewType
                Case PowerPointApi.Enums.PpViewType.ppViewSlideMaster, PowerPointApi.Enums.PpViewType.ppViewTitleMaster, PowerPointApi.Enums.PpViewType.ppViewHandoutMaster,
                     PowerPointApi.Enums.PpViewType.ppViewNotesMaster, PowerPointApi.Enums.PpViewType.ppViewMasterThumbnails
                    Return True
            End Select
            Return False
        End Function

        Public Function GetPressedMso(idMso As String) As Boolean
            Return PressedMso.Contains(idMso)
        End Function

        Public Function GetVisibleMso(idMso As String) As Boolean
            Return True
        End Function
    End Class

    Partial Public Class CommandBar
        Private ReadOnly _controls As New Dictionary(Of String, CommandBarControl)(StringComparer.OrdinalIgnoreCase)

        ''' <summary>The bar's control with that id (made when first asked for, then kept).</summary>
        Public Function FindControl(type As Object, id As Object) As NetOffice.OfficeApi.CommandBarControl
            Dim key = CStr(id)
            Dim ctl As CommandBarControl = Nothing
            If Not _controls.TryGetValue(key, ctl) Then
                ctl = NewChild(Of CommandBarControl)()
                _controls(key) = ctl
            End If
            Return ctl
        End Function
    End Class

End Namespace
