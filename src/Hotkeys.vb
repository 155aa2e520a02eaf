' Saves, uploads and imports the shortcut configuration. It also opens the shortcut manager
' window, counts mouse use of functions to show shortcut tips, and ranks actions by ribbon group.
' The shared dictionaries hold the shortcut tables and usage counts that these methods read and
' write. Saving serializes both shortcut tables to the config path and then posts that file.
' Importing validates the XML against an embedded schema before it replaces the config file.
' Option Compare Text makes "=" and Select Case string comparisons here case-insensitive,
' including the group names in getSortOrder.
Option Compare Text

Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Win32

Imports NetOffice.OpenXmlApi
Imports OpenXmlPowerTools
Imports OpenXmlPowerTools.HtmlConverter

Imports System.Collections.Generic
Imports System.Collections.Specialized
Imports System.Diagnostics
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Xml
Imports System.Xml.Schema
Imports System.Xml.Serialization
Imports System.Windows

Imports VBPowerPointAuto

Partial Public Class Hotkeys

#Region "Declarations"

    ''' <summary>
    ''' Shortcut lookup by key code; it is saved together with shortcutsByAction as one Shortcuts
    ''' object.
    ''' </summary>
    Protected Friend Shared shortcutsByKeyCode As Dictionary(Of Integer, Shortcut)
    ''' <summary>
    ''' Shortcut lookup by action name; UpdateFunctionCount offers a tip only when the entry here
    ''' has a KeyCode above zero.
    ''' </summary>
    Protected Friend Shared shortcutsByAction As Dictionary(Of String, Shortcut)
    ''' <summary>
    ''' Per-function shortcut counts; a positive value for a function stops any further tips for it.
    ''' </summary>
    <ComVisible(False)>
    Private Shared ShortcutsUsage As StringDictionary
    ''' <summary>
    ''' Per-function mouse-use counts, stored as strings; keyboard use resets a count to 0.
    ''' </summary>
    <ComVisible(False)>
    Private Shared FunctionUsage As StringDictionary
    ''' <summary>
    ''' Time the last tip was shown for each function; it drives both the MinimumTimeGap throttle
    ''' and the daily count reset.
    ''' </summary>
    <ComVisible(False)>
    Private Shared FunctionUsageAlert As Dictionary(Of String, DateTime)
    ''' <summary>
    ''' Minimum number of seconds between shortcut usage alerts
    ''' </summary>
    Protected Friend Shared MinimumTimeGap As Integer
    ''' <summary>
    ''' Validation errors when validating shortcut file
    ''' </summary>
    <ComVisible(False)>
    Private Shared validationErrors As String
    ''' <summary>
    ''' One window that is reused; EditShortcuts creates a new one only when this is Nothing or
    ''' disposed.
    ''' </summary>
    <ComVisible(False)>
    Private Shared shortcutManager As ShortcutManager

#End Region

#Region "Import settings from file"

    ''' <summary>
    ''' Serializes both shortcut tables to the config path, then posts that file as a multipart form
    ''' file to the first uploadURL entry. The inner Try keeps upload failures apart from save
    ''' failures, so a failed post is logged and the save still counts as done.
    ''' </summary>
    Private Shared Sub SaveAndBackupShortcuts()
        Try
            Dim scFile As String = ShortcutConfigFileFullPath
            SaveLog("DEBUG", LogType.Ribbon, $"{scFile} exists = {My.Computer.FileSystem.FileExists(scFile)}")

            Dim shortcutSet As New Shortcuts With {.KeyCode = shortcutsByKeyCode, .Action = shortcutsByAction}
            shortcutSet.Serialize(scFile)
            SaveLog("DEBUG", LogType.Ribbon, $"{scFile} exists = Exported shortcutsByAction.Count={shortcutsByAction.Count} shortcutsByKeyCode.Count= {shortcutsByKeyCode.Count}")

            If System.IO.File.Exists(ShortcutConfigFileFullPath) Then
                ' FileShare.ReadWrite lets the file be opened while other handles hold it. The
                ' stream stays open until the response Result has been read inside this block.
                Using scfs As New FileStream(ShortcutConfigFileFullPath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)

                    Try
                        ' The URL of the API endpoint to which we are going to make the request.
                        Dim url As String = uploadURL(0)
                        ' A dictionary containing the data we want to send in the request.
                        Dim data As New Dictionary(Of String, Object)
                        ' The upload name joins Username, the plain-text Domain and User, the "u"
                        ' timestamp and the config file name with underscores. Colons in the
                        ' timestamp become underscores, but its space is kept.
                        data.Add("shortcuts", New FormFile() With {.Name = "shortcuts", .ContentType = "application/xml", .FilePath = "Shortcuts_" + My.Settings.Username + "_" + AddinCore.Domain.ConvertToPlainText + "_" + AddinCore.User.ConvertToPlainText + "_" + Now.ToString("u").Replace(":", "_") + "_" + Path.GetFileName(ShortcutConfigFileFullPath), .Stream = scfs})

                        ' Making an asynchronous POST request to the API endpoint, also including the multipart content containing our data.
                        Dim response = RequestHelper.PostMultipart(url, data)
                        response.Result.Content.ReadAsStringAsync()
                        ' A status other than 200 is only logged, never raised.
                        If response.Result.StatusCode <> HttpStatusCode.OK Then
                            SaveLog("DEBUG", LogType.ShapeTools, "Shortcut response code " & response.Result.StatusCode, False)
                        End If
                    Catch ex As Exception
                        SaveLog("DEBUG", LogType.LogError, ex.ToString())
                    End Try
                End Using

            End If

            SaveLog("DEBUG", LogType.Ribbon, "backupShortcuts complete")
        Catch ex As Exception
            SaveLog("DEBUG", LogType.LogError, "ERROR:" & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the chosen file and validates it against the schema resource, and only then replaces
    ''' the config file. It writes the file only and does not touch the in-memory shortcut tables.
    ''' </summary>
    Private Shared Sub ImportShortcutsFromFile(ByVal scFile As String)
        Try
            Dim strXml As String = File.ReadAllText(scFile)
            Dim strXsd As String = My.Resources.shortcuts1

            Try
                validationErrors = XsdValidateXml(strXml, strXsd)
                ' Comparing a String to Nothing with "=" also matches an empty string, so the
                ' import goes ahead whenever the handler added no message.
                If validationErrors = Nothing Then
                    ' Any current config is renamed to a timestamped backup before the imported
                    ' XML replaces it. Spaces and colons in the timestamp are replaced by
                    ' underscores.
                    If System.IO.File.Exists(ShortcutConfigFileFullPath) Then
                        ' The backup name is the full config path, extension included, with a
                        ' timestamp appended. That timestamp is in "u" form with colons and the
                        ' space turned into underscores.
                        My.Computer.FileSystem.MoveFile(ShortcutConfigFileFullPath, ShortcutConfigFileFullPath & Now().ToString("u").Replace(":", "_").Replace(" ", "_"))
                        WriteDebugSettingsIssue(String.Format("ImportShortcutsFromFile MoveFile {0}", ShortcutConfigFileFullPath & Now().ToString("u").Replace(":", "_").Replace(" ", "_")))
                    End If
                    File.WriteAllText(ShortcutConfigFileFullPath, strXml)
                    WriteDebugSettingsIssue(String.Format("ImportShortcutsFromFile {0} to {1}", scFile, ShortcutConfigFileFullPath))
                Else
                    MyMsgBox("Invalid file format, please use file format as exported from " & ProductName, MsgBoxStyle.Critical)
                End If
            Catch ex As Exception
                SaveLog("ERROR", LogType.LogError, ex.ToString())
                ' LoadXml throws on malformed XML, which lands here and gets the same message as a
                ' schema failure, but is logged as ERROR.
                MyMsgBox("Invalid file format, please use the file format as exported from " & ProductName, MsgBoxStyle.Critical)
            End Try

        Catch ex As Exception
            SaveLog("DEBUG", LogType.LogError, "ERROR:" & ex.ToString)
        End Try
    End Sub

    ' Validates the XML data against the schema
    ' returns Nothing if successful and error description otherwise

    Private Shared Function XsdValidateXml(ByVal strXml As String, ByVal strXsd As String)
        ' Resets the shared validationErrors, runs Validate synchronously and returns whatever
        ' ValidationEventHandler gathered, so Nothing means no events were raised. LoadXml
        ' exceptions go to the caller; the return type is Object because none is declared.
        Dim xmlDoc As New XmlDocument()
        xmlDoc.LoadXml(strXml)

        Dim xsdReader As XmlReader = XmlReader.Create(New StringReader(strXsd))
        xmlDoc.Schemas.Add("", xsdReader)
        validationErrors = Nothing
        xmlDoc.Validate(AddressOf ValidationEventHandler)
        Return validationErrors
    End Function

    Private Shared Sub ValidationEventHandler(ByVal sender As Object, ByVal e As ValidationEventArgs)
        ' Appends each message with a blank line after it. Severity is not checked, so a warning
        ' alone also makes the import reject the file.
        validationErrors = validationErrors & e.Message & vbCrLf & vbCrLf
    End Sub

#End Region

#Region "Edit/Delete Shortcuts"

    ''' <summary>
    ''' The license check comes first. If shortcuts are off, the user can enable them; No or Cancel,
    ''' and Cancel is the default button, leaves the window closed.
    ''' </summary>
    Protected Friend Shared Sub EditShortcuts()

        If IsUserLicensedForHotkeys Then
            If Not Enabled Then
                Dim answer = MyMsgBox($"Shortcut keys are not enabled.{vbCrLf}{vbCrLf} Would you like to enable shortcuts so they can be viewed?" _
                    , MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, "")

                If answer = MsgBoxResult.Yes Then
                    Enabled = True
                End If
            End If

            If Enabled Then
                If IsNothing(shortcutManager) OrElse shortcutManager.IsDisposed Then shortcutManager = New ShortcutManager
                shortcutManager.ShowSearch = True
                ShortcutManager.singleCommand = ""
                shortcutManager.DoFilterWork()
                shortcutManager.Show()
                shortcutManager.Activate()
            End If
        Else
            MyMsgBox("Shortcut keys are not available for your license", MsgBoxStyle.Information)
        End If

    End Sub

#End Region

#Region "Shortcut Usage Count"

    ''' <summary>
    ''' Keyboard use (fromMouse False) sets the function's count to 0 and returns. Mouse use adds 1,
    ''' and a tip pops up when the count lies within [After, After + Stop] and MinimumTimeGap has
    ''' passed. No positive ShortcutsUsage count may be recorded, and the action must have a key
    ''' assigned. Example: with TipsShowShortcutTipsAfter 3 and TipsStopShortcutTipsAfter 2, only
    ''' counts 3, 4 and 5 can show a tip.
    ''' </summary>
    Protected Friend Shared Sub UpdateFunctionCount(ByVal func As String, Optional ByVal fromMouse As Boolean = False)
        Try
            WriteDebugDetailed("UpdateFunctionCount - start")
            If Not fromMouse Then
                WriteDebugDetailed("UpdateFunctionCount - not from mouse")
                If FunctionUsage.ContainsKey(func) Then

                    FunctionUsage.Item(func) = 0
                Else
                    FunctionUsage.Add(func, 0)
                End If
                WriteDebugDetailed("UpdateFunctionCount - added")
                Return

            Else
                WriteDebugDetailed("UpdateFunctionCount - from mouse")
                ' When the last tip was shown before today, the count is reset, so the increment
                ' below starts it again at 1.
                If FunctionUsageAlert.ContainsKey(func) Then
                    If FunctionUsageAlert.Item(func).Date < Date.Today Then
                        FunctionUsage.Item(func) = 0
                        WriteDebugDetailed("UpdateFunctionCount - reset today")
                    End If
                End If
                ' With no earlier tip, lasttime is DateTime.MinValue, so the time-gap check always
                ' passes.
                Dim lasttime As DateTime = If(FunctionUsageAlert.ContainsKey(func), FunctionUsageAlert.Item(func), Nothing)
                WriteDebugDetailed("UpdateFunctionCount - lasttime")
                ' StringDictionary holds strings, so the stored count is converted with CDbl
                ' before adding 1.
                FunctionUsage.Item(func) = If(FunctionUsage.ContainsKey(func), CDbl(FunctionUsage.Item(func)) + 1, 1)
                If FunctionUsage.Item(func) >= My.Settings.TipsShowShortcutTipsAfter AndAlso
                        FunctionUsage.Item(func) <= My.Settings.TipsShowShortcutTipsAfter + My.Settings.TipsStopShortcutTipsAfter AndAlso
                    Date.Now >= lasttime.AddSeconds(MinimumTimeGap) Then

                    If Not (ShortcutsUsage.ContainsKey(func) AndAlso ShortcutsUsage.Item(func) > 0) Then
                        If shortcutsByAction.ContainsKey(func) AndAlso shortcutsByAction.Item(func).KeyCode > 0 Then
                            WriteDebugDetailed("UpdateFunctionCount - usage alert")
                            ' The label from FunctionNames is used if one exists; otherwise the
                            ' raw action name is shown.
                            Dim shorcutName As String = If(FunctionNames.Controls.ContainsKey(shortcutsByAction.Item(func).Action),
                                                           FunctionNames.Controls.Item(shortcutsByAction.Item(func).Action).Labelname,
                                                           $"{shortcutsByAction.Item(func).Action}")
                            ' The tip time is saved before the popup, so the gap and the daily
                            ' reset apply even if the popup throws.
                            FunctionUsageAlert.Item(func) = Date.Now
                            WriteDebugDetailed("UpdateFunctionCount - before popup")
                            PopupNotification(shorcutName, "ButtonTryShortcut", ToastMessageType.ShortcutKey, shortcutsByAction.Item(func))
                            WriteDebugDetailed("UpdateFunctionCount - after popup")
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, ex.ToString())
        End Try
        WriteDebugDetailed("UpdateFunctionCount - start")
        Return
    End Sub

    Private Shared Sub UpdateShortcutCount(ByVal func As String)
        Try
            Task.Run(
                     Sub()
                     End Sub)
        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Returns a rank for ordering actions. Unknown actions and names with "#" get 130, which puts
    ''' them between Color Toolbar (120) and File Group (200). Groups not listed get 410, after
    ''' PowerPoint (400).
    ''' </summary>
    Protected Friend Shared Function getSortOrder(action) As Integer
        If Not FunctionNames.Controls.ContainsKey(action) Or action.Contains("#") Then Return 130
        Select Case FunctionNames.Controls.Item(action).Group
            Case FunctionNames.GrpTab
                Return 10
            Case "Format Toolbar"
                Return 100
            Case "Slide Library"
                Return 110
            Case "Color Toolbar"
                Return 120
            Case "File Group"
                Return 200
            Case "Styles Group"
                Return 210
            Case "Text Group"
                Return 220
            Case "Shapes Group"
                Return 230
            Case "Table Group"
                Return 240
            Case "Notes Group"
                Return 250
            Case "Slides Group"
                Return 260
            Case "Footer Group"
                Return 265
            Case "Stamps Group"
                Return 270
            Case "Shortcuts Group"
                Return 280
            Case "Help Group"
                Return 290
            Case "View Tab"
                Return 300
            Case "PowerPoint"
                Return 400
            ' The right-click groups (310, 320) rank before PowerPoint (400) even though they come
            ' after it in this list.
            Case "Slide View Right click"
                Return 310
            Case "Slide Sorter Right click"
                Return 320
            Case Else
                Return 410
        End Select
    End Function

#End Region

End Class
