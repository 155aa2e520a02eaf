' Runs the agenda wizard only after the window, licence and view checks pass, building an Agenda
' from its dialog and showing that dialog modally, and offers a shared entry that refreshes agenda
' slide numbers and logs any failure.
Namespace Features
<System.Runtime.InteropServices.ComVisible(False)>
Public Class AgendaBuilder

    Friend _agenda As Agenda

    Private _agendaWindow As AgendaWindow

    Public Sub Run()
        If Not CommonBL.CheckWindowIsOpen(False, False, False) Then Exit Sub
        If Not LicenceMgt.IsUserLicensedForPower Then Exit Sub

        If Not CommonBL.CheckViewToProceed("The Agenda Wizard ") Then Exit Sub

        _agendaWindow = New AgendaWindow()
        _agenda = New Agenda(_agendaWindow.CreateAgenda)
        ' For super-admins, initialisation runs outside the Try, so its exceptions propagate; for
        ' other users they are logged and shown only to admins.
        If CommonBL.IsSuperAdminEmail("") Then
            _agenda.Initialise()
        Else
            Try
                _agenda.Initialise()
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.Agenda, ex.ToString, False)
                If CommonBL.IsAdminEmail("") Then
                    CommonBL.MyMsgBox(ex.ToString, MsgBoxStyle.Information, "", False, False)
                End If
            End Try
        End If
        ' The dialog still opens after a caught initialisation failure.
        _agendaWindow.ShowDialog()
    End Sub

    Public Shared Sub UpdateSlideNumbers()
        Try
            Agenda.RefreshSlideNumbers()
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.Agenda, ex.ToString, False)
        End Try
    End Sub

End Class

End Namespace
