''' <summary>
''' Help, training, feedback and purchase links of the ribbon: each opens the page in the default
''' browser. A failure to start the browser is logged with the address.
''' </summary>
Partial Public Class PTRibbon

    Private Shared Sub OpenUrl(url As String)
        Try
            CommonBL.SaveLog("Open link", LogType.Action, url, False)
            Process.Start(url)
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.Web, "Cannot open " & url & " " & ex.Message, False)
        End Try
    End Sub

    Protected Friend Sub GetHelp()
        OpenUrl(CommonBL.fullHelpURL)
    End Sub

    Protected Friend Sub GetStarted()
        OpenUrl(CommonBL.GettingStartedURL)
    End Sub

    Protected Friend Sub OpenOverview()
        OpenUrl(CommonBL.overviewHelpURL)
    End Sub

    Protected Friend Sub OpenDemo()
        OpenUrl(CommonBL.demoURL)
    End Sub

    Protected Friend Sub OpenTrainingVideo()
        OpenUrl(CommonBL.TrainingPageURL)
    End Sub

    Protected Friend Sub ReferFriend()
        OpenUrl(CommonBL.ReferFriendURL)
    End Sub

    Protected Friend Sub SendFeedback()
        OpenUrl(CommonBL.feedbackURL)
    End Sub

    Protected Friend Sub OpenAbout()
        OpenUrl(CommonBL.websitehttpsURL & CommonBL.pptHelpListUTM)
    End Sub

    ''' <summary>
    ''' source names the place the notes were asked from (e.g. "help", "newrelease").
    ''' </summary>
    Protected Friend Sub OpenReleaseNotesWebpage(source As String)
        OpenUrl(CommonBL.websitehttpsURL & "help/release-notes?" & CommonBL.remoteUTM & source)
    End Sub

    ''' <summary>
    ''' The upgrade page, tagged with where it was opened from: campaign (e.g. "config",
    ''' "unauthorized"), term, medium (empty for "app") and content (e.g. "upgrade", "extend").
    ''' </summary>
    Protected Friend Shared Sub OpenPurchasePage(campaign As String, term As String, medium As String, content As String)
        Dim page As String = CommonBL.upgradeCMURL.Split("?"c)(0)
        OpenUrl($"{page}?utm_source=help&utm_medium={If(medium = "", "app", medium)}&utm_campaign={campaign}&utm_term={term}&utm_content={content}")
    End Sub

    ''' <summary>
    ''' Deletes a temporary file after the given number of minutes, so a mail client that opens it
    ''' later still finds it. A file still in use is left for the temp folder's own clean-up.
    ''' </summary>
    Private Shared Sub deleteIt(file As String, minutes As Integer)
        Task.Delay(TimeSpan.FromMinutes(minutes)).ContinueWith(
            Sub(t)
                Try
                    If IO.File.Exists(file) Then IO.File.Delete(file)
                Catch ex As Exception
                    CommonBL.SaveLog("deleteIt", LogType.LogError, ex.Message, False)
                End Try
            End Sub)
    End Sub

End Class
