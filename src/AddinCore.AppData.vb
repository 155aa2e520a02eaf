' Runs ribbon commands and the add-in's load-time setup for AddinCore, along with shared state
' they use. RunRibbonCommand executes a built-in Office command by its Mso id, but first checks
' that a window is open and that there is a selection. It logs the outcome, and it has a fallback
' chain when a text box insert fails. ReadConfigAndLicenseDetails runs the startup sequence: it
' reads the old config, trims the log, imports settings after an upgrade, and runs one-time
' updates. It then rechecks the licence when the product version changed, sets the justInstalled
' flags, and starts background processes for licence type 2.
Option Compare Text

Imports NetOffice.OfficeApi.Enums
Imports NetOffice
Imports WinForms = System.Windows.Forms
Imports System.Runtime.InteropServices
Imports System.IO
Imports QuaveVan.Constants
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums
Imports NetOffice.OfficeApi
Imports QuaveVan.ActivePane
Imports QuaveVan.features
Imports QuaveVan.ShapeTaskpane.BL

Partial Public Class AddinCore

    'Ribbon
    Friend Shared myRibbon As IRibbonUI

#Region "Addin Globals"

    ''' <summary>
    ''' Every ribbon command goes through this shared application reference, so it must be assigned
    ''' before RunRibbonCommand runs.
    ''' </summary>
    Friend Shared Property Appl As PowerPointApi.Application

    ''' <summary>
    ''' Set by ReadConfigAndLicenseDetails after a settings upgrade; a later non-zero licence type
    ''' moves the not-licensed flag over to licensed.
    ''' </summary>
    Friend Shared justInstalledNotLicensed As Boolean
    Friend Shared justInstalledLicensed As Boolean
    ''' <summary>
    ''' True only while RunRibbonCommand is executing an Mso command; its Finally block clears it on
    ''' every exit, including the early Exit Sub.
    ''' </summary>
    Protected Friend Shared CommandInProgress As Boolean

#End Region

#Region "create RUN methods"

    ''' <summary>
    ''' Passing checkWindowOpen as False skips the window check entirely; allowWhenNoSlides is
    ''' forwarded to that check.
    ''' </summary>
    Protected Friend Shared Sub RunRibbonCommand(msoCmdName As String, Optional checkWindowOpen As Boolean = True, Optional allowWhenNoSlides As Boolean = False)
        Try
            If checkWindowOpen AndAlso CommonBL.CheckWindowIsOpen(False, True, allowWhenNoSlides) = False Then
                Exit Sub
            End If
            ' When nothing is selected, the nearest slide is selected so the command has a
            ' context; empty presentations skip this because there is no slide to pick.
            If Appl.ActiveWindow.Presentation.Slides.Count > 0 Then
                If Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionNone Then
                    Appl.ActiveWindow.Selection.SelectNearestSlide(True)
                End If
            End If
            ' A disabled command is not run; both its enabled and visible states are logged
            ' instead.
            If Appl.CommandBars.GetEnabledMso(msoCmdName) Then
                CommandInProgress = True
                Appl.CommandBars.ExecuteMso(msoCmdName)

                ' Every executed command except ViewDisplayInColor is logged as an action.
                If Not msoCmdName = "ViewDisplayInColor" Then
                    CommonBL.SaveLog(msoCmdName, LogType.Action, "", False)
                End If
            Else
                CommonBL.SaveLog("ERROR", LogType.ShapeTools, msoCmdName & " disabled - GetEnabledMso:" & Appl.CommandBars.GetEnabledMso(msoCmdName) & " GetVisibleMso:" & Appl.CommandBars.GetVisibleMso(msoCmdName), False)
            End If
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.ShapeTools, msoCmdName & " GetEnabledMso:" & Appl.CommandBars.GetEnabledMso(msoCmdName) & " GetVisibleMso:" & Appl.CommandBars.GetVisibleMso(msoCmdName) & " " & ex.ToString, False)
            ' If TextBoxInsert throws, TextBoxInsertHorizontal is tried; if that throws as well, a
            ' plain rectangle is inserted and its styles removed.
            If msoCmdName = "TextBoxInsert" Then
                Try
                    CommandInProgress = True
                    Appl.CommandBars.ExecuteMso("TextBoxInsertHorizontal")
                    CommonBL.SaveLog("ERROR", LogType.ShapeTools, "TextBoxInsertHorizontal success - " & Appl.CommandBars.GetVisibleMso("TextBoxInsertHorizontal") & Appl.CommandBars.GetEnabledMso("TextBoxInsertHorizontal"), False)
                Catch e As Exception
                    CommonBL.SaveLog("ERROR", LogType.ShapeTools, "TextBoxInsertHorizontal GetEnabledMso: " & Appl.CommandBars.GetEnabledMso(msoCmdName) & " GetVisibleMso:" & Appl.CommandBars.GetVisibleMso(msoCmdName) & " " & e.ToString, False)
                    Dim shpNew = coreShapeTools.InsertShape(MsoAutoShapeType.msoShapeRectangle)
                    coreShapeTools.RemoveStyles(shpNew)
                    CommonBL.SaveLog("InsertShapeRectangle", LogType.ShapeTools, "", False)
                End Try
            Else
                CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
            End If
        Finally
            CommandInProgress = False
        End Try

    End Sub
#End Region

#Region "handle Ribbon Button clicks"

#End Region

#Region "One off actions after upgrade"

    Private Sub truncateLongLogFiles()
        Try
            ' The log is deleted outright once it exceeds 1,000,000 bytes; any file error is
            ' swallowed.
            If My.Computer.FileSystem.FileExists(CommonBL.LogFileFullPath) AndAlso My.Computer.FileSystem.GetFileInfo(CommonBL.LogFileFullPath).Length > 1000000 Then
                My.Computer.FileSystem.DeleteFile(CommonBL.LogFileFullPath)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub SetupAppDataFolder()
        Try
            ' The log entry is only written when the folder had to be created; failures are
            ' ignored.
            If Not My.Computer.FileSystem.DirectoryExists(CommonBL.CommonDataFolder) Then
                My.Computer.FileSystem.CreateDirectory(CommonBL.CommonDataFolder)
                CommonBL.SaveLog("DEBUG", LogType.Connect, "OnConnection  - creating CommonDataFolder for log files", False)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns a boxed Boolean, which the caller converts with CBool: True whenever an upgrade was
    ''' attempted, even a failed one.
    ''' </summary>
    Private Function ImportSettingsOnUpgrade() As Object
        Try
            If My.Settings.mustUpgrade Then
                Try
                    My.Settings.Upgrade()
                    ' Schedules the next admin alert MinAdminAlertMonths after the upgrade.
                    My.Settings.UpgradeNextAdminAlert = Now.AddMonths(CommonBL.MinAdminAlertMonths)
                    My.Settings.UpgradeLast = Now
                Catch ex As Exception
                    CommonBL.SaveLog("DEBUG", LogType.Upgrade, "ImportSettingsOnUpgrade:  " & ex.ToString, False)
                End Try
                ' Clearing and saving mustUpgrade makes the import run once, whether or not
                ' Upgrade succeeded.
                My.Settings.mustUpgrade = False
                CommonBL.SaveMySettings(False)
                Return True
            End If
            Return False
        Catch ex As Exception
            ' On an outer failure the flag is still cleared and True returned, so the caller
            ' treats it as an upgrade.
            My.Settings.mustUpgrade = False
            CommonBL.SaveMySettings(False)
            CommonBL.SaveLog("ERROR SILENT", LogType.Upgrade, "ImportSettingsOnUpgrade: " & ex.ToString, False)
            Return True
        End Try
    End Function
#End Region

    Public Sub ReadConfigAndLicenseDetails()
        CommonBL.WriteDebugLogAll("ReadConfigAndLicenseDetails start")
        Try
            CommonBL.SaveLog("DEBUG", LogType.Connect, "readConfigAndLicenseDetails - Start", False)
            ReadOldConfigXML()
            truncateLongLogFiles()
            If My.Settings.ShowErrors Then
                My.Settings.ShowErrors = False
                CommonBL.SaveMySettings(False)
            End If
            ' The literal "reset" marks initials to be recomputed from the user.
            If My.Settings.stickyNoteInitials = "reset" Then
                My.Settings.stickyNoteInitials = CommonBL.GetUserInitials()
            End If
            If CBool(ImportSettingsOnUpgrade()) Then
                ' A valid licence sets justInstalledLicensed; otherwise the not-licensed flag is
                ' set only when the licence type is 0.
                If My.Settings.validLicense Then
                    justInstalledLicensed = True
                ElseIf My.Settings.Licencetype = 0 Then
                    justInstalledNotLicensed = True
                End If
            Else
                CommonBL.SaveLog("DEBUG", LogType.Connect, "OnLoad - no upgrade", False)
            End If
            OneTimeUpdates()
            CommonBL.WriteDebugLogAll("ReadConfigAndLicenseDetails check version start")
            ' An empty stored install version skips the upgrade path. A stored version that
            ' differs from ProductVersion marks installed files writable and rechecks the licence
            ' with an "Upgrade from … to …" reason. It also invalidates the ribbon if it is
            ' loaded. Otherwise the config and full settings are exported.
            If My.Settings.versionUploadedOnInstall <> "" AndAlso My.Settings.versionUploadedOnInstall <> CommonBL.ProductVersion Then
                My.Settings.installedFilesWritable = True
                LicenceMgt.CheckForLicenceValidity(False, True, "", "Upgrade from " & My.Settings.versionUploadedOnInstall & " to " & CommonBL.ProductVersion, False, False)
                If Not IsNothing(PTRibbon.myRibbon) Then
                    PTRibbon.InvalidateWrapper()
                End If
            Else
                ExportSettings(Contents.SettingsConfig Or Contents.SettingsFull, False)
            End If
            CommonBL.WriteDebugLogAll("ReadConfigAndLicenseDetails check version end ")
            LicenceMgt.SetLicenceType(False, False)
            ' A user flagged not licensed whose licence type is now non-zero is reclassified as
            ' just installed and licensed.
            If justInstalledNotLicensed AndAlso My.Settings.Licencetype <> 0 Then
                justInstalledLicensed = True
                justInstalledNotLicensed = False
            End If
            CommonBL.SaveLog("DEBUG", LogType.Connect, "OnLoad - license type after:" & LicenceMgt.licenceType, False)
            ' Only licence type 2 starts background processes.
            Select Case LicenceMgt.licenceType
                Case 2
                    PTR.RunBackgroundProcesses()
            End Select
        Catch ex As Exception
            ' Errors are logged silently, and the Finally block still writes both end markers.
            CommonBL.SaveLog("ERROR SILENT", LogType.Connect, ex.ToString, False)
        Finally
            CommonBL.SaveLog("DEBUG", LogType.Connect, "OnLoad - End", False)
            CommonBL.WriteDebugLogAll("ReadConfigAndLicenseDetails end")
        End Try
    End Sub

End Class
