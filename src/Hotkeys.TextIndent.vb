Option Compare Text

Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi.Enums

Partial Public Class Hotkeys

    ''' <summary>
    ''' Increase (+1) or decrease (-1) indent. With the "Override Increase/Decrease Indent" setting
    ''' (and Ctrl not held), each selected paragraph moves one level from its own and gets the
    ''' paragraph style saved for its new level, and True is returned so PowerPoint's own indent command does not run.
    ''' Otherwise False lets it run, after a one-time hint that the override exists.
    ''' </summary>
    Public Shared Function HandleTextIndent(direction As Integer, ctrlDown As Boolean, fromMouseClick As Boolean) As Boolean
        Try
            If Not My.Settings.changeBulletLevelsWhenSettingIndents OrElse ctrlDown Then
                If My.Settings.msgBoxIndentInterceptShowAgain AndAlso Not My.Settings.msgBoxIndentInterceptShown Then
                    My.Settings.msgBoxIndentInterceptShown = True
                    SaveMySettings(False)
                    MyMsgBox("Increase/Decrease Indent can also apply your saved paragraph styles to each level: turn on 'Override Increase/Decrease Indent to apply saved Paragraph styles' in the settings.", MsgBoxStyle.Information)
                End If
                Return False
            End If
            Return AddinCore.PTR.savedBullets.Indent(direction)
        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, ex.ToString, False)
            Return False
        End Try
    End Function

End Class
