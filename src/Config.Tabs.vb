' Handlers for the settings dialog's tabs react to user clicks on color toolbar, beta program,
' measurement, release notes and notification controls, mostly by writing My.Settings values,
' asking for confirmation through MyMsgBox and refreshing the affected controls. Most handlers are
' bound to Click rather than CheckedChanged, so they run only on a user click, and the code can
' set a control's Checked value to undo a choice without re-entering its handler. The beta
' enrollment flow always finishes in SetBetaVisibility, which rebuilds the checkbox and email
' field from the stored settings. The palette import path clears the palette settings, reads a
' file into one of them through ImportFromFile and then saves.
Option Compare Text
Option Explicit On
Option Strict On
Imports System.Runtime.InteropServices

Partial Friend Class Config
    Inherits Common.DefaultDialog

    ''' <summary>
    ''' With no explicit values, the members are numbered 0 to 21 in declaration order, so inserting
    ''' or moving one shifts the integer value of every later member.
    ''' </summary>
    <ComVisible(False)>
    Public Enum Tabs
        General
        AutoFooter
        ColorDefaults
        ColorToolbar
        Email
        FormatToolbar
        FormatTitle
        KeyboardShortcuts
        HarveyBalls
        NoFlyZone
        Notifications
        ParagraphStyles
        ShapeAlignment
        ShapeMargins
        SlideGallery
        PPPGallery
        Stamp
        StickyNote
        TemplateLocations
        TickCross
        Logs
        Admin
    End Enum

    ''' <summary>
    ''' Refresh the color theme checkboxes
    ''' </summary>
    Private Sub RbColorCustom_CheckedChanged_1(sender As Object, e As EventArgs) Handles RbColorThemeVariantsCustom.Click
        ' Runs only when the user clicks the custom variants radio button, not when its state is
        ' changed in code.
        UpdateColorThemeCheckboxes()
    End Sub

    ''' <summary>
    ''' Handle checkbox toolbar option allows reorder of palette or not
    ''' </summary>
    Private Sub ColorToolbarAllowRearrange_CheckedChanged(sender As Object, e As EventArgs) Handles ColorToolbarAllowRearrange.Click
        ' The setting mirrors the checkbox state as it is after the click has toggled it.
        My.Settings.ColorToolbarAllowReordering = ColorToolbarAllowRearrange.Checked
    End Sub

    ''' <summary>
    ''' Enable/disable beta program
    ''' </summary>
    Private Sub chkBetaProgram_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBetaProgram.Click
        Dim msg As String = "By selecting this option, you will join our Beta Program. " & vbCrLf & vbCrLf &
            "As a beta program participant, you will gain access to pre-release versions of our application and be among the first to try out new features. You need to be on installation that allows auto updates (non-admin) and enter your email address so we can contact you with new release details." & vbCrLf & vbCrLf &
            "Please note that beta versions may contain bugs or incomplete functionality. Your feedback and suggestions are valuable in helping us improve the application. " & vbCrLf & vbCrLf &
            "Please enter your work email address to authorize us to send you early release information and opt-in to the program:"
        Dim emailAddress As String
        Dim overrideIniSettings As Boolean = False, removeExistingEmailSettings As Boolean = False

        ' Enrollment needs the network check and the ping to succeed; otherwise the user is told
        ' the site is unreachable and the checkbox is cleared.
        If NativeMethods.IsNetworkAvailableFast AndAlso My.Computer.Network.Ping("quavevan.example") Then
            If chkBetaProgram.Checked = True Then
                ' With Option Compare Text in effect, the empty check below is a text comparison,
                ' and a cancelled InputBox also returns an empty string, so it takes the first
                ' branch.
                emailAddress = InputBox(msg, "Join beta program", "")

                If emailAddress = "" Then
                    MyMsgBox("Enter a valid email address", MsgBoxStyle.Exclamation, "", overrideIniSettings, removeExistingEmailSettings)
                    chkBetaProgram.CheckState = CheckState.Unchecked
                ElseIf CheckEmail.ValidEmail(emailAddress) <> "" Then
                    MyMsgBox("Enter a valid email address", MsgBoxStyle.Exclamation, "", removeExistingEmailSettings, overrideIniSettings)
                    chkBetaProgram.CheckState = CheckState.Unchecked
                Else
                    ' The email and flag are stored and exported before the update check, so the
                    ' check runs with the beta program enabled.
                    My.Settings.BetaEmail = emailAddress
                    My.Settings.BetaProgram = True
                    ExportSettings(Contents.Beta, False)

                    Dim result As MsgBoxResult = MyMsgBox("Did you want to signup permanently to the Beta program?" & vbCrLf & vbCrLf &
                        "Click 'Yes' to always get the latest Beta" & vbCrLf &
                        "Click 'No' to check for Beta then go back to normal subsequent releases",
                        vbYesNo Or vbExclamation, "Beta Enrollment", overrideIniSettings, removeExistingEmailSettings)

                    ' Both answers run the same update check; answering No then turns the flag off
                    ' again and re-exports, making this a one-time beta check.
                    If result = MsgBoxResult.Yes Then
                        PTR.CheckForUpdates(True, True, True, "")
                    Else
                        PTR.CheckForUpdates(True, True, True, "")
                        My.Settings.BetaProgram = False
                        ExportSettings(Contents.Beta, False)
                    End If
                End If
            Else
                ' Unchecking the box only clears the flag; the stored email is kept, but
                ' SetBetaVisibility hides it because the flag is off.
                My.Settings.BetaProgram = False
                ExportSettings(Contents.Beta, False)
            End If
        Else
            MyMsgBox("Cannot access website to enrol in beta program." & vbCrLf & vbCrLf &
                     "Check you are online, quavevan.example is accessiible, " & vbCrLf &
                     "and corporate firewall access rules allow",
                     MsgBoxStyle.Exclamation, "Cannot access website", removeExistingEmailSettings, overrideIniSettings)
            chkBetaProgram.CheckState = CheckState.Unchecked
        End If

        ' Runs on every path, so the checkbox ends up matching the stored settings; after a No
        ' answer, BetaProgram is False and the box is shown unchecked.
        SetBetaVisibility()
    End Sub

    ''' <summary>
    ''' Rebuilds the beta controls from settings; assigning Checked here does not raise the Click
    ''' event that the enrollment handler listens to.
    ''' </summary>
    Private Sub SetBetaVisibility()
        ' The box counts as checked only when the flag is set and an email is stored, e.g.
        ' BetaProgram True with an empty BetaEmail shows it unchecked.
        chkBetaProgram.Checked = My.Settings.BetaProgram AndAlso My.Settings.BetaEmail <> ""
        txtBetaProgramEmail.Visible = chkBetaProgram.Checked
        txtBetaProgramEmail.Text = If(chkBetaProgram.Checked, My.Settings.BetaEmail, "")
    End Sub

    Private Sub BtnConvertOldPalette_Click(sender As Object, e As EventArgs) Handles BtnConvertOldPalette.Click
        ' When IsSuperAdminEmail passes, all four palette strings are cleared before the import,
        ' so any that the import does not fill stay empty when the settings are saved, even if the
        ' import is cancelled.
        If IsSuperAdminEmail("") Then
            My.Settings.Palette = ""
            My.Settings.PaletteDefault = ""
            My.Settings.PaletteVariations = ""
            My.Settings.PaletteVariationsDefault = ""
            ImportFromFile()
            SaveMySettings(False)
        Else
            ' Otherwise the existing palette is converted in place and the color tools page is
            ' redrawn to show the result.
            ConvertOldColorPaletteToNew(True)
            UpdateColorToolsPage()
        End If
    End Sub

    ''' <summary>
    ''' Reads the chosen file's whole text into one palette setting and echoes it back in a message
    ''' box so the user can see what was stored.
    ''' </summary>
    Private Sub ImportFromFile()
        Dim openFileDialog As New OpenFileDialog() With {
            .Filter = "Text files (*.xml)|*.xml",
            .Title = "Import palette to My.Settings.Palette"
        }
        If openFileDialog.ShowDialog() = DialogResult.OK Then
            Dim filePath As String = openFileDialog.FileName
            Try
                ' Yes writes PaletteVariations, No writes Palette; Cancel matches neither case, so
                ' nothing is read or changed.
                Dim fileContents As MsgBoxResult = MyMsgBox("Import to new palette = Yes, old palette = No", MsgBoxStyle.YesNoCancel)
                Select Case fileContents
                    Case MsgBoxResult.Yes
                        My.Settings.PaletteVariations = System.IO.File.ReadAllText(filePath)
                        MyMsgBox("Palette content:" & vbCrLf & My.Settings.PaletteVariations)
                    Case MsgBoxResult.No
                        My.Settings.Palette = System.IO.File.ReadAllText(filePath)
                        MyMsgBox("Palette content:" & vbCrLf & My.Settings.Palette)
                End Select
            Catch ex As Exception
                ' A failed read is reported here, and no palette setting is changed because the
                ' assignment never happens.
                MessageBox.Show("Error reading the file: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Handles the CheckedChanged event for the color theme radio buttons.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The EventArgs that contains the event data.</param>
    Private Sub RbSlideColorTheme_CheckedChanged(sender As Object, e As EventArgs) Handles RbSlideColorTheme.Click
        ' Choosing the slide theme while the palette is locked means unlocking it, so the user is
        ' asked to confirm first.
        If coreColorTools._palette.IsLocked Then
            ' Ask if want to Unlock
            Dim show As Boolean = My.Settings.ColorToolbarShowLockUnlockMsgBox
            ' Defaults to Yes, so when the prompt is turned off the change goes ahead without
            ' asking.
            Dim response As MsgBoxResult = vbYes
            If show Then
                response = MyMsgBox("Unlocking the color palette will sync each presentation's theme colors to the color toolbar." & vbCrLf & vbCrLf &
                           "Do you wish to continue?", vbYesNo Or vbDefaultButton2 Or vbQuestion, "Unlock palette", My.Settings.ColorToolbarShowLockUnlockMsgBox, show)
                ' Whatever value show holds after the MyMsgBox call is written back, which is how
                ' the prompt can be turned off for later clicks.
                My.Settings.ColorToolbarShowLockUnlockMsgBox = show
            End If

            If response = vbYes Then
                UpdatePreviewIfLive()
            Else
                ' Declining puts the selection back on the lock option; because this is set in
                ' code, the lock handler's Click logic does not run.
                RbLockColorScheme.Checked = True
            End If
        Else
            UpdatePreviewIfLive()
        End If
    End Sub

    ''' <summary>
    ''' Handles the CheckedChanged event for the color theme radio buttons.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The EventArgs that contains the event data.</param>
    Private Sub RbPresColorTheme_CheckedChanged_1(sender As Object, e As EventArgs) Handles RbPresColorTheme.Click
        ' Same confirm-before-unlock flow as the slide theme handler, applied when the
        ' presentation theme option is chosen.
        If coreColorTools._palette.IsLocked Then
            ' Ask if want to Unlock
            Dim show As Boolean = My.Settings.ColorToolbarShowLockUnlockMsgBox
            Dim response As MsgBoxResult = vbYes
            If show Then
                response = MyMsgBox("Unlocking the color palette will sync each presentation's theme colors to the color toolbar." & vbCrLf & vbCrLf &
                           "Do you wish to continue?", vbYesNo Or vbDefaultButton2 Or vbQuestion, "Unlock palette", My.Settings.ColorToolbarShowLockUnlockMsgBox, show)
                My.Settings.ColorToolbarShowLockUnlockMsgBox = show
            End If

            If response = vbYes Then
                UpdatePreviewIfLive()
            Else
                ' On refusal, the lock option is reselected so the radio buttons still show the
                ' palette as locked.
                RbLockColorScheme.Checked = True
            End If
        Else
            UpdatePreviewIfLive()
        End If
    End Sub

    ''' <summary>
    ''' Handles the CheckedChanged event for the color theme radio buttons.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The EventArgs that contains the event data.</param>
    Private Sub RbLockColorScheme_CheckedChanged(sender As Object, e As EventArgs) Handles RbLockColorScheme.Click
        ' Acts only when the palette is not locked yet; clicking the lock option while already
        ' locked does nothing.
        If coreColorTools._palette.IsLocked = False Then
            ' Ask if want to lock
            Dim show As Boolean = My.Settings.ColorToolbarShowLockUnlockMsgBox
            Dim response As MsgBoxResult = vbYes
            If show Then
                response = MyMsgBox("Locking the palette will pin theme colors from the current presentation to the color toolbar." & vbCrLf & vbCrLf &
                            "Viewing/editting presentations with different theme colors will no longer synchronize the " & vbCrLf &
                            "color palette, but you can unlock the palette at any time." & vbCrLf &
                            vbCrLf & "Do you wish to continue?", vbYesNo Or vbDefaultButton2 Or vbQuestion, "Unlock palette", My.Settings.ColorToolbarShowLockUnlockMsgBox, show)
                My.Settings.ColorToolbarShowLockUnlockMsgBox = show
            End If

            If response = vbYes Then
                UpdatePreviewIfLive()
            Else
                ' On refusal, the two theme radio buttons are restored from
                ' ColorToolbarUsePresentationTheme, so exactly one of them is checked again.
                RbPresColorTheme.Checked = My.Settings.ColorToolbarUsePresentationTheme
                RbSlideColorTheme.Checked = Not My.Settings.ColorToolbarUsePresentationTheme
            End If
        End If
    End Sub

    Private Sub BtnOnboard_Click(sender As Object, e As EventArgs) Handles BtnOnboard.Click
        ' The message tells the user the onboarding is delayed; the call below only schedules it,
        ' and nothing is shown while the dialog is open.
        MyMsgBox("Onboarding will display after 15 seconds, whenever a slide navigation occurs. Close Settings and continue working.",
                  MsgBoxStyle.OkOnly Or MsgBoxStyle.Information)
        coreColorTools.OnboardPaletteVariationsDelayShow()
    End Sub

    Private Sub Button2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Runs the onboarding at once with True and then redraws the color tools page so it shows
        ' any palette changes.
        coreColorTools.OnboardPaletteVariations(True)
        UpdateColorToolsPage()
    End Sub

    Private Sub NarrowLeft_ValueChanged(sender As Object, e As EventArgs) Handles NarrowLeft.ValueChanged

    End Sub

    Private Sub RbMeasurementWindows_CheckedChanged(sender As Object, e As EventArgs) Handles RbMeasurementWindows.Click
        ' Only informs the user; each measurement choice is read elsewhere, which is why the
        ' dialog must be reopened.
        MyMsgBox("Close and reopen Settings to refresh all measurements", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly)
    End Sub

    Private Sub RbMeasurementMetric_CheckedChanged(sender As Object, e As EventArgs) Handles RbMeasurementMetric.Click
        MyMsgBox("Close and reopen Settings to refresh all measurements", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly)
    End Sub

    Private Sub RbMeasurementUS_CheckedChanged(sender As Object, e As EventArgs) Handles RbMeasurementUS.Click
        MyMsgBox("Close and reopen Settings to refresh all measurements", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly)
    End Sub

    Private Sub BtnReleaseNotes_Click(sender As Object, e As EventArgs) Handles BtnReleaseNotes.Click
        ' The pending flag is raised only for this call to the release window and is always left
        ' False afterwards, whatever it held before.
        My.Settings.upgradePending = True
        PTR.ShowReleaseWindow("admin-popup", True, True)
        My.Settings.upgradePending = False
    End Sub

    Private Sub ButtonNotificationResetHidden_Click(sender As Object, e As EventArgs) Handles ButtonNotificationResetHidden.Click
        ' Clears the hidden notifications on the existing NoShows instance, or creates a new one
        ' when none exists yet.
        If AddinCore.NoShows IsNot Nothing Then
            AddinCore.NoShows.Reset()
        Else
            AddinCore.NoShows = New NoShows()
        End If
    End Sub

    Private Sub ButtonShortcutsResetHidden_Click(sender As Object, e As EventArgs) Handles ButtonShortcutsReset.Click
        ' Resets the per-function usage counts kept by Hotkeys, which the message describes as
        ' daily counters.
        Hotkeys.ResetFunctionUsage()
        MyMsgBox("Daily counters have been reset", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly)
    End Sub

    Private Sub ChkNotificationShortcutKey_CheckedChanged(sender As Object, e As EventArgs) Handles ChkNotificationShortcutKey.CheckedChanged
        UpdateNotificationShortcut()
    End Sub

    Private Sub ChkNotificationHintsTips_CheckedChanged(sender As Object, e As EventArgs) Handles ChkNotificationHintsTips.CheckedChanged
        UpdateNotificationTips()
    End Sub

    ''' <summary>
    ''' Enables the shortcut notification controls only while shortcut notifications are on.
    ''' </summary>
    Private Sub UpdateNotificationShortcut()
        ' Shortcuts
        Label63.Enabled = ChkNotificationShortcutKey.Checked
        Label65.Enabled = ChkNotificationShortcutKey.Checked
        Label66.Enabled = ChkNotificationShortcutKey.Checked
        Label67.Enabled = ChkNotificationShortcutKey.Checked
        Label71.Enabled = ChkNotificationShortcutKey.Checked
        ButtonShortcutsReset.Enabled = ChkNotificationShortcutKey.Checked
        NudNotificationShortcutRepeat.Enabled = ChkNotificationShortcutKey.Checked
        NudNotificationStopShowingAfter.Enabled = ChkNotificationShortcutKey.Checked

        ' The shared label and reset-hidden button stay enabled while either kind of notification
        ' is on, e.g. shortcuts off with tips on still leaves them enabled.
        Label62.Enabled = ChkNotificationHintsTips.Checked OrElse ChkNotificationShortcutKey.Checked
        ButtonNotificationResetHidden.Enabled = ChkNotificationHintsTips.Checked OrElse ChkNotificationShortcutKey.Checked
    End Sub

    ''' <summary>
    ''' Enables the tip pacing controls, the daily maximum and minimum minutes between tips, only
    ''' while tips are on.
    ''' </summary>
    Private Sub UpdateNotificationTips()
        ' Hints
        Label58.Enabled = ChkNotificationHintsTips.Checked
        Label59.Enabled = ChkNotificationHintsTips.Checked
        Label68.Enabled = ChkNotificationHintsTips.Checked
        Label69.Enabled = ChkNotificationHintsTips.Checked
        NudNotificationMaxPerDay.Enabled = ChkNotificationHintsTips.Checked
        NudNotificationMinMinsBetweenTips.Enabled = ChkNotificationHintsTips.Checked

        ' Repeats the shared rule from UpdateNotificationShortcut, so the shared controls stay
        ' correct whichever checkbox changed last.
        Label62.Enabled = ChkNotificationHintsTips.Checked OrElse ChkNotificationShortcutKey.Checked
        ButtonNotificationResetHidden.Enabled = ChkNotificationHintsTips.Checked OrElse ChkNotificationShortcutKey.Checked
    End Sub
End Class
