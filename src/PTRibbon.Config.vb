Option Compare Text

Imports NetOffice.OfficeApi.Enums

Partial Public Class PTRibbon

    ''' <summary>
    ''' Opens the Settings dialog at the given page (Config.Tabs), or at the page last shown when
    ''' lastPage is True.
    ''' </summary>
    Friend Sub ShowConfigForm(page As Integer, Optional lastPage As Boolean = False)
        Try
            If lastPage Then page = My.Settings.SettingsSelectedIndex
            Using cf As New Config(page)
                cf.ShowDialog()
            End Using
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the keyboard shortcuts quick start guide. With onboard, when a presentation opens, it
    ''' is shown only once after it was (re)enabled in Settings, and not at all when switched off.
    ''' </summary>
    Friend Sub ShowHotKeysForm(Optional onboard As Boolean = False)
        Try
            If onboard Then
                If Not My.Settings.shortcutFormShowAtStartup OrElse My.Settings.shortcutOboardTotalTimesPresoOpened > 0 Then Return
                My.Settings.shortcutOboardTotalTimesPresoOpened += 1
                CommonBL.SaveMySettings(False)
            End If
            Dim hk As New HotKeyWelcome With {.Onboard = onboard}
            hk.Show()
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' New presentation from a template: the user picks a template in the template folders set in
    ''' Settings > Template Locations (the first one opens, the others are listed as places).
    ''' </summary>
    Friend Shared Sub ShowTemplates(application As NetOffice.PowerPointApi.Application)
        Try
            Using ofd As New OpenFileDialog With {
                .Title = "New presentation from template",
                .Filter = "PowerPoint templates and presentations (*.potx;*.potm;*.pot;*.pptx;*.pptm;*.ppt)|*.potx;*.potm;*.pot;*.pptx;*.pptm;*.ppt|All files (*.*)|*.*",
                .CheckFileExists = True}
                For Each folder As String In TemplateLocations.LocationList
                    If Not My.Computer.FileSystem.DirectoryExists(folder) Then Continue For
                    If ofd.InitialDirectory = "" Then ofd.InitialDirectory = folder
                    ofd.CustomPlaces.Add(folder)
                Next
                If ofd.ShowDialog() = DialogResult.OK Then NewFromTemplate(application, ofd.FileName)
            End Using
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the template as a new, untitled presentation, leaving the template file as it is.
    ''' </summary>
    Friend Shared Function NewFromTemplate(application As NetOffice.PowerPointApi.Application, templateFile As String) As NetOffice.PowerPointApi.Presentation
        Return application.Presentations.Open(templateFile, MsoTriState.msoFalse, MsoTriState.msoTrue)
    End Function

End Class
