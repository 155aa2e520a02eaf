' Keeps the eight ribbon stamp definitions and draws the small ribbon images for stamps and sticky
' notes. At start-up a background task loads the stamps, either from a one-time import file or
' from the ribbonIcons setting. It then paints every icon bitmap into a shared cache, marks
' Generated, and refreshes the task pane if one was Waiting. Stamp JSON is read token by token by
' ReadStampsJson and completed to eight entries by DeserializeStamps, which fills gaps from
' defaults that GetDefaultStamps builds from the stampDefaultsv2 setting or from built-in JSON.
' Changes go through SaveIconSettings, which stores the JSON only when it differs and then uploads
' it on a background task; export, share and import move the same JSON through files. Option
' Compare Text makes every string comparison with = or <> here case-insensitive.
Option Compare Text

Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Runtime.Serialization
Imports Newtonsoft.Json
Imports QuaveVan.Common.Hwnd
Imports QuaveVan.Features
Imports QuaveVan.Features.Colors
Imports QuaveVan.Features.Colors.ColorExtensions
Imports QuaveVan.Common.Extensions

Namespace BL
''' <summary>
''' Used to define and control sub and menu buttons
''' </summary>
<ComVisible(False)> _
<DataContract(Name:="RibbonIcons", Namespace:="http://schemas.datacontract.org/2004/07/QuaveVan")> _
Public Class RibbonIcon

    ''' <summary>
    ''' Starts loading on a pool thread and returns at once, so a caller cannot assume Stamps or the
    ''' icon cache is ready; Generated turns True when RunInitialise finishes. Only an exception
    ''' from Task.Run itself reaches the Catch below.
    ''' </summary>
    Public Sub New()
        Try
            Task.Run(Sub() RunInitialise())

        Catch ex As Exception
            CommonBL.SaveLog("DEBUG", LogType.GalleryTools, ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: icons are painted from Stamps, so stamps are loaded first, and Generated is
    ''' set only after the cache is full. When Waiting was set before this point, the active
    ''' window's task pane, if any, reloads its ribbon icons and Waiting is cleared, so that refresh
    ''' happens once.
    ''' </summary>
    Protected Friend Shared Sub RunInitialise()
        ImportOrLoadStamps()
        GenerateIconImages()
        Generated = True
        If Waiting Then
            Dim tmpTaskPane As ShapeControl = AddinCore.coreShapeTools.GetActiveWindowTaskPaneControl()
            If Not IsNothing(tmpTaskPane) Then
                tmpTaskPane.UpdateRibbonIcons()
            End If
            Waiting = False
        End If
    End Sub

    ''' <summary>
    ''' Scales the FontColor resource by CommonBL.GetScaledSize(1.0) and recolors it, swapping only
    ''' pixels that are exactly opaque red (255, 255, 0, 0) for the given color. With ignoreAlpha
    ''' the new color is forced fully opaque, so a choice with alpha 128 still draws solid.
    ''' </summary>
    Protected Friend Shared Function GenerateFontIcon(color As Color, Optional ignoreAlpha As Boolean = True) As Bitmap
        Dim HeightScale As Single = CommonBL.GetScaledSize(1.0)
        Dim map As New Bitmap(My.Resources.FontColor, New Size(My.Resources.FontColor.Width * HeightScale, My.Resources.FontColor.Height * HeightScale))
        Try
            ' Create ColorMap to remap red icon background to selected font color. 
            Dim colorMap(0) As Imaging.ColorMap
            colorMap(0) = New Imaging.ColorMap() With {.OldColor = Color.FromArgb(255, 255, 0, 0), .NewColor = Color.FromArgb(If(ignoreAlpha, 255, color.A), color.R, color.G, color.B)}
            Dim Attr As New Imaging.ImageAttributes()
            Attr.SetRemapTable(colorMap)

            ' Remap font icon to the selected font color. This should show saved "font" when hovering over the ribbon buttons
            Dim rect As Rectangle = New Rectangle(0, 0, map.Width, map.Height)
            Using gp As Graphics = Graphics.FromImage(map)
                ' Draws the bitmap onto itself through the remap attributes, recoloring it in
                ' place without a second bitmap.
                gp.DrawImage(map, rect, 0, 0, rect.Width, rect.Height, GraphicsUnit.Pixel, Attr)
                gp.Save()
            End Using
        Catch ex As Exception
            ' On any failure the unscaled, unrecolored resource is returned instead.
            map = My.Resources.FontColor
        End Try
        Return map
    End Function

    ''' <summary>
    ''' Serializes either the given dictionary or the shared Stamps and compares the result with the
    ''' ribbonIcons setting. Only a difference writes the setting, logs the JSON and starts a
    ''' background upload. Because of Option Compare Text the comparison ignores letter case, so
    ''' changing only the case of a stamp's text counts as no change. Errors are logged, never
    ''' thrown.
    ''' </summary>
    Protected Friend Shared Sub SaveIconSettings(Optional newStamps As Dictionary(Of Icon, Stamp) = Nothing)
        Try
            Dim jsonStamps As String
            If newStamps Is Nothing Then
                jsonStamps = JsonConvert.SerializeObject(Stamps)
            Else
                jsonStamps = JsonConvert.SerializeObject(newStamps)
            End If

            If My.Settings.ribbonIcons <> jsonStamps Then
                CommonBL.SaveLog("DEBUG", LogType.GalleryTools, "SaveIconSettings ribbonIcons " & jsonStamps, False)
                My.Settings.ribbonIcons = jsonStamps
                ' Upload serializes the shared Stamps itself when its task runs, not the JSON
                ' built here.
                UploadAsync()
            End If

        Catch ex As Exception
            CommonBL.SaveLog("DEBUG", LogType.GalleryTools, ex.ToString, False)
        End Try
    End Sub


#Region "Stamps"

#Region "Properties"

    ''' <summary>
    ''' Set once RunInitialise has loaded the stamps and filled the icon cache.
    ''' </summary>
    Protected Friend Shared Property Generated As Boolean
    ''' <summary>
    ''' Read by RunInitialise after icon generation; when True, the active task pane gets its icons
    ''' refreshed and the flag is reset.
    ''' </summary>
    Protected Friend Shared Property Waiting As Boolean

    ''' <summary>
    ''' Replaces Stamps from JSON text and returns True on success. Empty text or "{}" means nothing
    ''' is saved yet, so the defaults become Stamps and are saved at once, which writes ribbonIcons
    ''' and starts an upload. A FormatException only shows a message and leaves the cleared, empty
    ''' dictionary in Stamps. Other exceptions are logged, fall back to defaults and return False.
    ''' </summary>
    Private Shared Function LoadStampsFromJsonText(ribbonIconsJson As String) As Boolean
        If ribbonIconsJson <> "" And ribbonIconsJson <> "{}" Then
            Try
                ' Clears the dictionary object currently held in Stamps before the new one is
                ' assigned, so any other holder of that same object sees it emptied.
                Stamps.Clear()
                ' enableMissingItems is False, so a stamp absent from the user's JSON is filled
                ' from defaults but hidden from the ribbon.
                Stamps = DeserializeStamps(ribbonIconsJson, False)
                Return True
            Catch exFormat As System.FormatException
                CommonBL.MyMsgBox("Error loading file, expecting " & CStr(maxStamps) & " stamps to be defined", MsgBoxStyle.Information, "", False, False)
                Return Nothing
            Catch ex As Exception
                CommonBL.SaveLog("DEBUG", LogType.GalleryTools, ex.ToString, False)
                Stamps = GetDefaultStamps()
            End Try
        Else
            Stamps = GetDefaultStamps()
            SaveIconSettings()
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' A stamps file at DefaultLocationPath is treated as a one-time import. Its stamps become the
    ''' current Stamps and, as clones, the stampDefaultsv2 defaults; then the settings are saved and
    ''' the file is deleted, so the next start reads the ribbonIcons setting instead.
    ''' </summary>
    Private Shared Sub ImportOrLoadStamps()
        If My.Computer.FileSystem.FileExists(DefaultLocationPath) Then
            Dim json As String = IO.File.ReadAllText(DefaultLocationPath)
            LoadStampsFromJsonText(json)
            ' Clones each entry from Stamp1 to Stamp8, so the stored defaults are serialized from
            ' copies rather than from the live Stamps objects.
            Dim tmpJson As New Dictionary(Of Icon, Stamp) From {
                {Icon.Stamp1, CType(Stamps(Icon.Stamp1).Clone(), Stamp)},
                {Icon.Stamp2, CType(Stamps(Icon.Stamp2).Clone(), Stamp)},
                {Icon.Stamp3, CType(Stamps(Icon.Stamp3).Clone(), Stamp)},
                {Icon.Stamp4, CType(Stamps(Icon.Stamp4).Clone, Stamp)},
                {Icon.Stamp5, CType(Stamps(Icon.Stamp5).Clone, Stamp)},
                {Icon.Stamp6, CType(Stamps(Icon.Stamp6).Clone, Stamp)},
                {Icon.Stamp7, CType(Stamps(Icon.Stamp7).Clone, Stamp)},
                {Icon.Stamp8, CType(Stamps(Icon.Stamp8).Clone, Stamp)}
            }
            My.Settings.stampDefaultsv2 = CStr(SerializeStamps(tmpJson, ""))
            CommonBL.SaveMySettings(False)
            ' Deleting the file stops the import from repeating on the next start.
            My.Computer.FileSystem.DeleteFile(DefaultLocationPath)
        Else
            ' With no import file, the stamps saved in ribbonIcons are used; an empty setting
            ' falls back to defaults inside LoadStampsFromJsonText.
            LoadStampsFromJsonText(My.Settings.ribbonIcons)
        End If
    End Sub


    ''' <summary>
    ''' The maximum number of stamp layouts
    ''' </summary>
    Private Const maxStamps As Integer = 5

#Region "Dialog Filter and Default Paths"

    ''' <summary>
    '''     The default filter
    ''' </summary>
    Private Shared DefaultFilter As String = "JSON files (*.json)|*.json"

    ''' <summary>
    '''     The default extension
    ''' </summary>
    Private Shared DefaultExt As String = ".json"

    ''' <summary>
    '''     The default name for the layouts file
    ''' </summary>
    Private Shared DefaultFileName As String = CommonBL.jsonStampsFilename

    ''' <summary>
    '''     The default path for the layouts file
    ''' </summary>
    Private Shared DefaultLocationPath As String = CommonBL.jsonStampsFilePath

#End Region

#End Region

#Region "Properties"


    ''' <summary>
    ''' Builds a full set of default stamps, first from the stampDefaultsv2 setting, which the file
    ''' import writes. When that setting is empty or fails to parse, it uses the built-in
    ''' StampDefaultsPPP text instead. Both parses pass enableMissingItems True, so any stamp filled
    ''' in as missing stays shown on the ribbon. If even the built-in parse throws, the error is
    ''' logged and an empty dictionary is returned.
    ''' </summary>
    Protected Friend Shared Function GetDefaultStamps() As Dictionary(Of Icon, Stamp)
        Dim jsonStamps As New Dictionary(Of Icon, Stamp)
        Try
            If My.Settings.stampDefaultsv2 <> "" Then
                Try
                    ' Stamps missing from stampDefaultsv2 are taken from the built-in ones, as
                    ' filling them from here again would never end.
                    Dim unset = DefaultStamps Is Nothing
                    If unset Then DefaultStamps = DeserializeStamps(StampDefaultsPPP, True)
                    jsonStamps = DeserializeStamps(My.Settings.stampDefaultsv2, True)
                    ' Reset only when it was set here, so a cache that DeserializeStamps was
                    ' already filling is left in place, and later lookups rebuild from the current
                    ' setting.
                    If unset Then DefaultStamps = Nothing
                    CommonBL.SaveLog("DEBUG", LogType.GalleryTools, "GetDefaultStamps stampDefaultsv2 " & My.Settings.stampDefaultsv2, False)
                    CommonBL.SaveLog("DEBUG", LogType.GalleryTools, "GetDefaultStamps ribbonIcons " & My.Settings.ribbonIcons, False)
                    Return jsonStamps
                Catch ex As Exception
                    CommonBL.SaveLog("ERROR", LogType.GalleryTools, ex.ToString, False)
                End Try
            End If
            CommonBL.SaveLog("DEBUG", LogType.GalleryTools, "stampDefaults " & StampDefaultsPPP, False)
            ' StampDefaultsPPP defines all eight stamps, so this parse never needs DefaultStamps
            ' and cannot call back into this method even while DefaultStamps is Nothing.
            jsonStamps = DeserializeStamps(StampDefaultsPPP, True)
            Return jsonStamps
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.GalleryTools, ex.ToString, False)
        End Try
        Return jsonStamps
    End Function

    ''' <summary>
    ''' Collection of Stamp Layouts which are persisted
    ''' </summary>
    <DataMember(Name:="Stamps")> _
    Public Shared Property Stamps As New Dictionary(Of Icon, Stamp)

    ''' <summary>
    ''' Fallback filled on demand by DeserializeStamps for absent stamps; GetDefaultStamps also sets
    ''' it for the duration of a single parse.
    ''' </summary>
    Private Shared DefaultStamps As Dictionary(Of Icon, Stamp)

#End Region

#Region "PowerPoint Common Icon Variables"

    ''' <summary>
    ''' Each read wraps the stored _Hwnd in a new WindowWrapper, usable as a dialog owner.
    ''' </summary>
    Friend Shared ReadOnly Property ApplicationWindow As IWin32Window
        Get
            Return New WindowWrapper(_Hwnd)
        End Get
    End Property

    ''' <summary>
    ''' The name of the stamp group wrapper when the group is ungrouped.
    ''' </summary>
    Protected Friend Shared ReadOnly StampName As String = "PPT-Productivity-Stamp"

    '''<summary>
    '''  The PowerPoint instance's unique ID (Handle)
    '''<para>This is used for OpenFileDialog windows</para></summary>
    Protected Friend Shared _Hwnd As Int64

    ''' <summary>
    ''' Backgroundworker for Shortcut Upload.
    ''' </summary>
    Private Shared WithEvents BackgroundWorkerStamps As New System.ComponentModel.BackgroundWorker

#End Region

#Region "Default Icons"
    ''' <summary>
    ''' Eight Stamp instances built directly in code, one field per stamp slot, each with its own
    ''' colors, Arial font, label and layout values. The defaults that GetDefaultStamps parses come
    ''' from the StampDefaultsPPP text instead.
    ''' </summary>
    <ComVisible(False)>
    Public Class DefaultIcons
        Public Stamp1 As Object = New Stamp(Color.FromArgb(204, 0, 0), Color.White, New Font("Arial", 14, FontStyle.Bold), "To Do", 10, AnchorStyles.Top Or AnchorStyles.Right, New MarginOffset(5, 5), Color.White, NetOffice.OfficeApi.Enums.MsoLineDashStyle.msoLineSolid, True, 0, True)
        Public Stamp2 As Object = New Stamp(Color.White, Color.Red, New Font("Arial", 14, FontStyle.Bold), "Draft", 10, AnchorStyles.Top Or AnchorStyles.Right, New MarginOffset(5, 5), Color.Red, NetOffice.OfficeApi.Enums.MsoLineDashStyle.msoLineDash, True, 0, True)
        Public Stamp3 As Object = New Stamp(Color.FromArgb(238, 166, 50), Color.Black, New Font("Arial", 24, FontStyle.Bold), "Work in progress", 10, AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Bottom Or AnchorStyles.Right, New MarginOffset(0, 0), Color.Black, NetOffice.OfficeApi.Enums.MsoLineDashStyle.msoLineSolid, True, 0, True)
        Public Stamp4 As Object = New Stamp(Color.Yellow, Color.Black, New Font("Arial", 14, FontStyle.Regular), "New", 10, AnchorStyles.Top Or AnchorStyles.Right, New MarginOffset(5, 5), Color.Yellow, NetOffice.OfficeApi.Enums.MsoLineDashStyle.msoLineSolid, False, 0, True)
        Public Stamp5 As Object = New Stamp(Color.Green, Color.White, New Font("Arial", 14, FontStyle.Bold), "Updated", 10, AnchorStyles.Top Or AnchorStyles.Right, New MarginOffset(5, 5), Color.Green, NetOffice.OfficeApi.Enums.MsoLineDashStyle.msoLineSolid, False, 0, True)
        Public Stamp6 As Object = New Stamp(Color.FromArgb(255, 0, 128), Color.White, New Font("Arial", 26, FontStyle.Bold), "Remove", 0, AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Bottom Or AnchorStyles.Right, New MarginOffset(0, 0), Color.White, NetOffice.OfficeApi.Enums.MsoLineDashStyle.msoLineSolid, False, 0, True)
        Public Stamp7 As Object = New Stamp(Color.White, Color.Red, New Font("Arial", 22, FontStyle.Bold), "Out of Date", 10, AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right, New MarginOffset(5, 25), Color.Red, NetOffice.OfficeApi.Enums.MsoLineDashStyle.msoLineSolid, False, 100, True)
        Public Stamp8 As Object = New Stamp(Color.FromArgb(0, 128, 255), Color.White, New Font("Arial", 20, FontStyle.Regular), "On Hold", 0, AnchorStyles.Top Or AnchorStyles.Left, New MarginOffset(0, 0), Color.White, NetOffice.OfficeApi.Enums.MsoLineDashStyle.msoLineDash, False, 0, True)
    End Class

#End Region

#Region "Stamp Layout Dialog Load, Save, Import And Export"
    ''' <summary>
    ''' Built-in defaults for all eight stamps, in the JSON shape ReadStampsJson understands. Colors
    ''' are names or "R, G, B" text, the offset is a nested object with X and Y, and rotation,
    ''' anchor, border style, border and transparency are whole numbers. The font is colon-separated
    ''' FontSerialize text.
    ''' </summary>
    Private Shared Property StampDefaultsPPP As String = "{""Stamp1"":{""BackgroundColor"":""Red"",""TextColor"":""White"",""Text"":""Confidential"",""DegreesRotation"":10,""Anchor"":9,""Offset"":{""X"":5,""Y"":5},""BorderColor"":""White"",""BorderStyle"":1,""Border"":0,""FillTransparency"":0,""FontSerialize"":""Arial:14:1""},""Stamp2"":{""BackgroundColor"":""White"",""TextColor"":""Red"",""Text"":""Draft"",""DegreesRotation"":10,""Anchor"":9,""Offset"":{""X"":5,""Y"":5},""BorderColor"":""Red"",""BorderStyle"":1,""Border"":0,""FillTransparency"":100,""FontSerialize"":""Arial:14:1""},""Stamp3"":{""BackgroundColor"":""255, 140, 85"",""TextColor"":""White"",""Text"":""Work in progress"",""DegreesRotation"":10,""Anchor"":15,""Offset"":{""X"":0,""Y"":0},""BorderColor"":""Black"",""BorderStyle"":1,""Border"":0,""FillTransparency"":0,""FontSerialize"":""Arial:24:0""},""Stamp4"":{""BackgroundColor"":""255, 255, 128"",""TextColor"":""Black"",""Text"":""New"",""DegreesRotation"":10,""Anchor"":9,""Offset"":{""X"":5,""Y"":5},""BorderColor"":""Yellow"",""BorderStyle"":1,""Border"":0,""FillTransparency"":0,""FontSerialize"":""Arial:14:0""},""Stamp5"":{""BackgroundColor"":""128, 255, 128"",""TextColor"":""Black"",""Text"":""Updated"",""DegreesRotation"":0,""Anchor"":13,""Offset"":{""X"":5,""Y"":5},""BorderColor"":""Green"",""BorderStyle"":1,""Border"":0,""FillTransparency"":0,""FontSerialize"":""Arial:14:0""},""Stamp6"":{""BackgroundColor"":""255, 0, 128"",""TextColor"":""White"",""Text"":""Remove"",""DegreesRotation"":0,""Anchor"":15,""Offset"":{""X"":0,""Y"":0},""BorderColor"":""White"",""BorderStyle"":1,""Border"":0,""FillTransparency"":0,""FontSerialize"":""Arial:26:1""},""Stamp7"":{""BackgroundColor"":""White"",""TextColor"":""Red"",""Text"":""Out of Date"",""DegreesRotation"":10,""Anchor"":13,""Offset"":{""X"":5,""Y"":25},""BorderColor"":""Red"",""BorderStyle"":1,""Border"":0,""FillTransparency"":100,""FontSerialize"":""Arial:22:1""},""Stamp8"":{""BackgroundColor"":""0, 128, 255"",""TextColor"":""White"",""Text"":""On Hold"",""DegreesRotation"":0,""Anchor"":5,""Offset"":{""X"":0,""Y"":0},""BorderColor"":""White"",""BorderStyle"":4,""Border"":-1,""FillTransparency"":0,""FontSerialize"":""Arial:20:0""}}"
    ''' <summary>
    ''' Pull parser over Newtonsoft tokens, keyed only by nesting depth in section. Depth 1 is the
    ''' root, whose property names are stamp keys such as "Stamp3"; depth 2 is a stamp object, whose
    ''' names pick the field to fill; depth 3 is the nested Offset. Unknown names and token types
    ''' are skipped, and under Option Compare Text "textcolor" matches as well as "TextColor".
    ''' </summary>
    Private Shared Function ReadStampsJson(json As String) As Dictionary(Of Icon, Stamp)
        Dim jsonName As String = ""
        Dim jsonStamps As New Dictionary(Of Icon, Stamp)
        Dim curStamp As Stamp = Nothing
        Dim namePath As String = ""
        Dim lastOffset As New MarginOffset(0, 0)
        ' Depth counter, raised on each StartObject and lowered on each EndObject, so it is 0
        ' outside the JSON.
        Dim section As Integer = 0
        Using sReader As StringReader = New StringReader(json)
            Using reader As New JsonTextReader(sReader)
                While reader.Read()
                    If reader.TokenType = Newtonsoft.Json.JsonToken.PropertyName Then
                        If section = 1 Then
                            ' Remembered until the stamp object closes, where it becomes the Icon
                            ' key.
                            namePath = reader.Value.ToString
                        ElseIf section >= 2 Then
                            jsonName = reader.Value.ToString
                        End If
                    ElseIf reader.TokenType = JsonToken.String Then
                        If jsonName = "BackgroundColor" Then
                            ' ColorDef converts the stored text, which in the built-in JSON is
                            ' either a color name or an "R, G, B" triple, into the Colour assigned
                            ' here.
                            Dim tmpcolor As ColorDef = New ColorDef(reader.Value.ToString)
                            curStamp.BackgroundColor = tmpcolor.Colour
                        ElseIf jsonName = "TextColor" Then
                            Dim tmpcolor As ColorDef = New ColorDef(reader.Value.ToString)
                            curStamp.TextColor = tmpcolor.Colour
                        ElseIf jsonName = "Text" Then
                            curStamp.Text = reader.Value.ToString
                        ElseIf jsonName = "BorderColor" Then
                            Dim tmpcolor As ColorDef = New ColorDef(reader.Value.ToString)
                            curStamp.BorderColor = tmpcolor.Colour
                        ElseIf jsonName = "FontSerialize" Then
                            curStamp.FontSerialize = reader.Value.ToString
                        End If
                    ElseIf reader.TokenType = JsonToken.Integer Then
                        If jsonName = "DegreesRotation" Then
                            ' Integer values are re-parsed from their text with CInt, so a number
                            ' outside the Int32 range throws an OverflowException and aborts the
                            ' whole read.
                            curStamp.DegreesRotation = CInt(reader.Value.ToString)
                        ElseIf jsonName = "Anchor" Then
                            curStamp.Anchor = CInt(reader.Value.ToString)
                        ElseIf (jsonName = "OffsetX" And section = 2) OrElse (jsonName = "X" And section = 3) Then
                            lastOffset.X = CInt(reader.Value.ToString)
                        ElseIf (jsonName = "OffsetY" And section = 2) OrElse (jsonName = "Y" And section = 3) Then
                            lastOffset.Y = CInt(reader.Value.ToString)
                        ElseIf jsonName = "BorderStyle" Then
                            curStamp.BorderStyle = CInt(reader.Value.ToString)
                        ElseIf jsonName = "Border" Then
                            curStamp.Border = CInt(reader.Value.ToString)
                        ElseIf jsonName = "FillTransparency" Then
                            curStamp.FillTransparency = CInt(reader.Value.ToString)
                        End If
                    ElseIf reader.TokenType = JsonToken.StartObject Then
                        section = section + 1
                        If section = 2 Then
                            ' A fresh Stamp for each stamp object, so fields absent from the JSON
                            ' keep whatever values the Stamp constructor gives.
                            curStamp = New Stamp
                        ElseIf section = 3 Then
                            ' jsonName still holds the property that introduced this nested
                            ' object, so only an Offset object resets the pending offset to 0,0.
                            If jsonName = "Offset" Then
                                lastOffset = New MarginOffset(0, 0)
                            End If
                        End If
                    ElseIf reader.TokenType = JsonToken.EndObject Then
                        If section = 2 Then
                            Dim result As Icon
                            ' Names such as "Stamp3", or the number "3", map to an Icon. An
                            ' unrecognised key leaves result at 0, so a repeated key, or a second
                            ' unrecognised one, makes Add throw on the duplicate.
                            [Enum].TryParse(namePath, result)
                            ' A clone is stored, keeping the entry separate from the working
                            ' curStamp object.
                            jsonStamps.Add(result, CType(curStamp.Clone(), Stamp))
                        ElseIf section = 3 Then
                            ' The offset is copied when its nested object closes. jsonName is then
                            ' the last name read inside it, X or Y, or Offset itself for an empty
                            ' {}.
                            If {"X", "Y", "Offset"}.Contains(jsonName) Then
                                curStamp.Offset = lastOffset
                            End If
                        End If
                        section = section - 1
                    ElseIf reader.TokenType = JsonToken.Null Then
                        ' A null Offset resets the pending offset to 0,0 without assigning it to
                        ' the stamp.
                        If section = 2 Then
                            If jsonName = "Offset" Then
                                lastOffset = New MarginOffset(0, 0)
                            End If
                        End If
                    End If
                End While
            End Using
        End Using

        Return jsonStamps
    End Function
    ''' <summary>
    ''' Writes the given stamps as JSON to the file the user picks; cancelling writes nothing. The
    ''' dialog is owned by the window behind _Hwnd.
    ''' </summary>
    Protected Friend Shared Sub ExportStamps(ByVal tmpStamps As Dictionary(Of Icon, Stamp))
        Using dialog As New SaveFileDialog
            dialog.Title = "Export Stamp configuration"
            dialog.Filter = DefaultFilter
            dialog.DefaultExt = DefaultExt
            dialog.FileName = DefaultFileName

            If dialog.ShowDialog(New WindowWrapper(_Hwnd)) = DialogResult.OK Then
                SerializeStamps(tmpStamps, dialog.FileName)
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Writes the stamps to the shared temp path, the same file Upload writes, then passes that
    ''' path to SendMail with a ready-made subject and a body that refers to it as the attached
    ''' file.
    ''' </summary>
    Protected Friend Shared Sub ShareStamps(ByVal tmpStamps As Dictionary(Of Icon, Stamp))
        Dim filename As String = CommonBL.jsonStampsTempFilePath
        SerializeStamps(tmpStamps, filename)

        Dim strSubject As String = CommonBL.ProductName & " Stamp configuration"
        Dim strBody As String = "Hi there," & vbCrLf & vbCrLf
        strBody = strBody & "I wanted to share my " & CommonBL.ProductName & " Stamp settings. Stamps within " & CommonBL.ProductName & " allow you to quickly add Draft, WIP, Confidential, etc stamps/stickers. They are also easy to share with colleagues." & vbCrLf & vbCrLf
        strBody = strBody & "To add these stamp settings into " & CommonBL.ProductName & ":" & vbCrLf & " 1. If you haven't already, <a href=""https://www.addin-downloads.example/try"">download and install</a> " & CommonBL.ProductName & " from https://www.addin-downloads.example/try" & vbCrLf & " 2. Open PowerPoint, click the " & CommonBL.ProductName & " Tab, click Settings > Stamps" & vbCrLf & " 3. Drag And drop the attached file, or save the attachment and click Import ... and select the attachment's file location" & vbCrLf & vbCrLf
        strBody = strBody & "Regards"

        AddinCore.PTR.SendMail(filename, strSubject, "", strBody)
    End Sub

    ''' <summary>
    ''' Serializes with Newtonsoft's default settings, writes to disk only when a filename is given,
    ''' and returns the JSON either way. With no declared return type the result comes back as
    ''' Object, hence the CStr in ImportOrLoadStamps.
    ''' </summary>
    Private Shared Function SerializeStamps(ByVal tmpStamps As Dictionary(Of Icon, Stamp), Optional ByVal filename As String = "")
        Dim jsonStamps As String = JsonConvert.SerializeObject(tmpStamps)

        If filename <> "" Then
            IO.File.WriteAllText(filename, jsonStamps)
        End If
        Return jsonStamps
    End Function

    ''' <summary>
    ''' Always tries to return all eight stamps, Stamp1 to Stamp8. A stamp missing from the JSON is
    ''' taken from DefaultStamps and gets ShowOnRibbon = enableMissingItems: hidden when loading
    ''' user settings (False), shown when building defaults (True). Any exception is passed on to
    ''' the caller.
    ''' </summary>
    Protected Friend Shared Function DeserializeStamps(ByVal Json As String, enableMissingItems As Boolean) As Dictionary(Of Icon, Stamp)
        Dim tmpStamps As New Dictionary(Of Icon, Stamp)
        Try
            Dim jsonStamps As Dictionary(Of Icon, Stamp) = ReadStampsJson(Json)
            Dim updatedFont As Boolean = False

            If jsonStamps.ContainsKey(Icon.Stamp1) Then
                tmpStamps.Add(Icon.Stamp1, jsonStamps(Icon.Stamp1))
            Else
                ' DefaultStamps is fetched only when the first missing stamp is met, so complete
                ' JSON never triggers GetDefaultStamps.
                If DefaultStamps Is Nothing Then
                    DefaultStamps = GetDefaultStamps()
                End If
                tmpStamps.Add(Icon.Stamp1, DefaultStamps(Icon.Stamp1))
                tmpStamps(Icon.Stamp1).ShowOnRibbon = enableMissingItems
            End If
            If jsonStamps.ContainsKey(Icon.Stamp2) Then
                tmpStamps.Add(Icon.Stamp2, jsonStamps(Icon.Stamp2))
            Else
                If DefaultStamps Is Nothing Then
                    DefaultStamps = GetDefaultStamps()
                End If
                tmpStamps.Add(Icon.Stamp2, DefaultStamps(Icon.Stamp2))
                tmpStamps(Icon.Stamp2).ShowOnRibbon = enableMissingItems
            End If
            If jsonStamps.ContainsKey(Icon.Stamp3) Then
                tmpStamps.Add(Icon.Stamp3, jsonStamps(Icon.Stamp3))
            Else
                If DefaultStamps Is Nothing Then
                    DefaultStamps = GetDefaultStamps()
                End If
                tmpStamps.Add(Icon.Stamp3, DefaultStamps(Icon.Stamp3))
                tmpStamps(Icon.Stamp3).ShowOnRibbon = enableMissingItems
            End If
            If jsonStamps.ContainsKey(Icon.Stamp4) Then
                tmpStamps.Add(Icon.Stamp4, jsonStamps(Icon.Stamp4))
            Else
                If DefaultStamps Is Nothing Then
                    DefaultStamps = GetDefaultStamps()
                End If
                tmpStamps.Add(Icon.Stamp4, DefaultStamps(Icon.Stamp4))
                tmpStamps(Icon.Stamp4).ShowOnRibbon = enableMissingItems
            End If
            If jsonStamps.ContainsKey(Icon.Stamp5) Then
                ' A size above 500 is read as the older stored form, a hundred times too large:
                ' 1400 becomes 14 points, and 14 is used if the conversion fails. Only Stamp5 is
                ' checked for this.
                If jsonStamps(Icon.Stamp5).Font.Size > 500 Then
                    'Small decimal points, suggesting old version of font storage. Update.
                    Dim scaledFontSize As Integer = 0
                    With jsonStamps(Icon.Stamp5)
                        Try
                            scaledFontSize = CInt(.Font.Size / 100)
                        Catch ex As Exception
                            scaledFontSize = 14
                        End Try
                        ' The Font is replaced rather than resized, keeping its name and style.
                        .Font = New Font(.Font.Name, scaledFontSize, .Font.Style)
                    End With
                    updatedFont = True
                End If
                tmpStamps.Add(Icon.Stamp5, jsonStamps(Icon.Stamp5))
            Else
                If DefaultStamps Is Nothing Then
                    DefaultStamps = GetDefaultStamps()
                End If
                tmpStamps.Add(Icon.Stamp5, DefaultStamps(Icon.Stamp5))
                tmpStamps(Icon.Stamp5).ShowOnRibbon = enableMissingItems
            End If
            If jsonStamps.ContainsKey(Icon.Stamp6) Then
                tmpStamps.Add(Icon.Stamp6, jsonStamps(Icon.Stamp6))
            Else
                If DefaultStamps Is Nothing Then
                    DefaultStamps = GetDefaultStamps()
                End If
                tmpStamps.Add(Icon.Stamp6, DefaultStamps(Icon.Stamp6))
                tmpStamps(Icon.Stamp6).ShowOnRibbon = enableMissingItems
            End If
            If jsonStamps.ContainsKey(Icon.Stamp7) Then
                tmpStamps.Add(Icon.Stamp7, jsonStamps(Icon.Stamp7))
            Else
                If DefaultStamps Is Nothing Then
                    DefaultStamps = GetDefaultStamps()
                End If
                tmpStamps.Add(Icon.Stamp7, DefaultStamps(Icon.Stamp7))
                tmpStamps(Icon.Stamp7).ShowOnRibbon = enableMissingItems
            End If
            If jsonStamps.ContainsKey(Icon.Stamp8) Then
                tmpStamps.Add(Icon.Stamp8, jsonStamps(Icon.Stamp8))
            Else
                If DefaultStamps Is Nothing Then
                    DefaultStamps = GetDefaultStamps()
                End If
                tmpStamps.Add(Icon.Stamp8, DefaultStamps(Icon.Stamp8))
                tmpStamps(Icon.Stamp8).ShowOnRibbon = enableMissingItems
            End If
            ' A rescaled font is written back at once, so the conversion runs a single time. It
            ' goes through SaveIconSettings, which also starts an upload when the JSON changed.
            If updatedFont Then SaveIconSettings(tmpStamps)
        Catch ex As Exception
            ' Rethrows unchanged, so FormatException and other errors reach the callers' own Catch
            ' blocks.
            Throw
        End Try

        Return tmpStamps
    End Function

    ''' <summary>
    ''' Asks for a file and delegates to the filename overload; a cancelled dialog returns False and
    ''' leaves tmpStamps untouched.
    ''' </summary>
    Protected Friend Shared Function ImportStampsFromFile(ByRef tmpStamps As Dictionary(Of Icon, Stamp)) As Boolean
        Using dialog As New OpenFileDialog
            dialog.Title = "Import Stamp configuration"
            dialog.Filter = DefaultFilter
            dialog.DefaultExt = DefaultExt
            dialog.FileName = DefaultFileName

            If dialog.ShowDialog(New WindowWrapper(_Hwnd)) = DialogResult.OK Then
                Return ImportStampsFromFile(dialog.FileName, tmpStamps)
            End If
        End Using
        Return False
    End Function

    ''' <summary>
    ''' Loads stamps from a file into the caller's variable. The parse runs before anything is
    ''' changed, so a bad file leaves tmpStamps as it was. A missing file or any error returns
    ''' False, and a message is shown for errors. Stamps missing from the file are filled from
    ''' defaults but hidden from the ribbon.
    ''' </summary>
    Protected Friend Shared Function ImportStampsFromFile(filename As String, ByRef tmpStamps As Dictionary(Of Icon, Stamp)) As Boolean
        If My.Computer.FileSystem.FileExists(filename) Then
            Try
                Dim newStamps As Dictionary(Of Icon, Stamp) = DeserializeStamps(IO.File.ReadAllText(filename), False)

                ' Empties the caller's old dictionary before the variable is pointed at the new
                ' one, so any other reference to that old object sees it cleared too.
                tmpStamps.Clear()
                tmpStamps = newStamps
                If tmpStamps.Count > 0 Then
                    Return True
                Else
                    Return False
                End If
            Catch exFormat As FormatException
                CommonBL.MyMsgBox("Error loading file, expecting " & CStr(maxStamps) & " stamps to be defined", MsgBoxStyle.Information, "", False, False)
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
                CommonBL.MyMsgBox("Error loading file, unexpected file configuration", MsgBoxStyle.Information, "", False, False)
            End Try
        End If
        Return False
    End Function

#End Region

#End Region


#Region "Stamp and Sticky Note Icon Generator"

    ''' <summary>
    ''' Returns the name for the note icon
    ''' </summary>
    Protected Friend Shared Function GetRibbonLabel(IconId As Icon) As String
        ' Indexes Stamps directly, so an IconId with no entry, such as a sticky note, throws
        ' KeyNotFoundException.
        GetRibbonLabel = Stamps(IconId).Text
    End Function

    ''' <summary>
    ''' Unlike GetRibbonLabel, an unknown IconId gives an empty string rather than an exception.
    ''' </summary>
    Protected Friend Shared Function GetSuperTip(IconId As Icon) As String
        Dim strStampCommand As String = ""
        If Stamps.ContainsKey(IconId) Then
            strStampCommand = "Toggle the '" & Stamps(IconId).Text & "' stamp on/off"
            strStampCommand &= vbCrLf
            strStampCommand &= vbCrLf & " - Apply to one or many selected slides"
            strStampCommand &= vbCrLf & " - Use Settings > Stamps, or the Stamps dialog launcher (arrow below icon), to change text, color, size, location, and rotation"
            strStampCommand &= vbCrLf & " - Ctrl+click to change settings"
            strStampCommand &= vbCrLf & " - Note: Stamps are temporary and can be deleted at any time using the Delete Stamps button. Use the Library instead to apply permanent shapes for the final version (e.g. Footnotes, Copyright notices, background watermarks, and other page markers)"
        End If
        Return strStampCommand
    End Function

    ''' <summary>
    ''' Stores the various generated Bitmaps, for recall by GetIconImage
    ''' </summary>
    Private Shared Images As New Dictionary(Of String, Bitmap)

    ''' <summary>
    ''' Rebuilds the cache for the current display scale only, with one font size computed once and
    ''' shared by all stamp icons. The cache is cleared first so the Add calls cannot hit existing
    ''' keys. Stamp1 to Stamp5 are painted unconditionally, Stamp6 to Stamp8 only when present, and
    ''' the six sticky notes use their colors from settings.
    ''' </summary>
    Protected Friend Shared Sub GenerateIconImages()
        Dim scale As Single = CommonBL.GetScaledSize(100)
        Dim fontSize As Single = GetFontSize(New Size(16, 16), scale)
        Images.Clear()
        Images.Add(GetScaledName(Icon.Stamp1, scale), PaintStampIcon(Icon.Stamp1, scale, fontSize))
        Images.Add(GetScaledName(Icon.Stamp2, scale), PaintStampIcon(Icon.Stamp2, scale, fontSize))
        Images.Add(GetScaledName(Icon.Stamp3, scale), PaintStampIcon(Icon.Stamp3, scale, fontSize))
        Images.Add(GetScaledName(Icon.Stamp4, scale), PaintStampIcon(Icon.Stamp4, scale, fontSize))
        Images.Add(GetScaledName(Icon.Stamp5, scale), PaintStampIcon(Icon.Stamp5, scale, fontSize))
        If Stamps.ContainsKey(Icon.Stamp6) Then Images.Add(GetScaledName(Icon.Stamp6, scale), PaintStampIcon(Icon.Stamp6, scale, fontSize))
        If Stamps.ContainsKey(Icon.Stamp7) Then Images.Add(GetScaledName(Icon.Stamp7, scale), PaintStampIcon(Icon.Stamp7, scale, fontSize))
        If Stamps.ContainsKey(Icon.Stamp8) Then Images.Add(GetScaledName(Icon.Stamp8, scale), PaintStampIcon(Icon.Stamp8, scale, fontSize))

        Images.Add(GetScaledName(Icon.Sticky1, scale), PaintStickyNoteIcon(Icon.Sticky1, scale))
        Images.Add(GetScaledName(Icon.Sticky2, scale), PaintStickyNoteIcon(Icon.Sticky2, scale))
        Images.Add(GetScaledName(Icon.Sticky3, scale), PaintStickyNoteIcon(Icon.Sticky3, scale))
        Images.Add(GetScaledName(Icon.Sticky4, scale), PaintStickyNoteIcon(Icon.Sticky4, scale))
        Images.Add(GetScaledName(Icon.Sticky5, scale), PaintStickyNoteIcon(Icon.Sticky5, scale))
        Images.Add(GetScaledName(Icon.Sticky6, scale), PaintStickyNoteIcon(Icon.Sticky6, scale))

    End Sub

    ''' <summary>
    ''' Returns the cached bitmap for this icon and scale, painting it on first request; Regenerate
    ''' repaints an existing entry. A scaleSize of -1 means the current display scale.
    ''' </summary>
    Protected Friend Function GetStampIcon(IconId As Icon, Optional Regenerate As Boolean = False, Optional scaleSize As Integer = -1) As Object
        If scaleSize = -1 Then scaleSize = CommonBL.GetScaledSize(100)
        Dim IconName As String = GetScaledName(IconId, scaleSize)
        If Not Images.ContainsKey(IconName) Then
            Dim fontSize As Single = GetFontSize(New Size(16, 16), scaleSize)
            Images.Add(IconName, PaintStampIcon(IconId, scaleSize, fontSize))
        ElseIf Regenerate Then
            Dim fontSize As Single = GetFontSize(New Size(16, 16), scaleSize)
            Images.Item(IconName) = PaintStampIcon(IconId, scaleSize, fontSize)
        End If
        Return Images.Item(IconName)
    End Function

    ''' <summary>
    ''' Same caching scheme as GetStampIcon but paints sticky-note bitmaps. Both methods share the
    ''' Images cache, and distinct Icon values keep their keys apart.
    ''' </summary>
    Protected Friend Function GetStickyIcon(IconId As Icon, Optional Regenerate As Boolean = False, Optional scaleSize As Integer = -1) As Object
        If scaleSize = -1 Then scaleSize = CommonBL.GetScaledSize(100)
        Dim IconName As String = GetScaledName(IconId, scaleSize)
        If Not Images.ContainsKey(IconName) Then
            Images.Add(IconName, PaintStickyNoteIcon(IconId, scaleSize))
        ElseIf Regenerate Then
            Images.Item(IconName) = PaintStickyNoteIcon(IconId, scaleSize)
        End If
        Return Images.Item(IconName)
    End Function

    ''' <summary>
    ''' Return string version for any Icon and scale combinations
    ''' </summary>
    Public Overloads Shared Function GetScaledName(icn As Icon, scale As Single) As String
        ' CStr of the enum yields its number, so Stamp3 at scale 125 gives "3_125" and Sticky1
        ' gives "101_125"; stamp and sticky keys therefore never clash.
        Return CStr(icn) & "_" & CStr(scale)
    End Function

    ''' <summary>
    ''' Draws "S" followed by the first character of the given text, or just "S" for empty text, on
    ''' a transparent square 16 pixels wide at scale 100. Text is black except under the Black
    ''' Office theme, where it is light gray. A Nothing argument fails at Length and produces the
    ''' "?" image on white.
    ''' </summary>
    Protected Friend Shared Function PaintCharIcon(character As String, Optional scale As Single = 100, Optional fontSize As Single = 7) As Bitmap
        Dim scaledSize As Single = 16 * (scale / 100)
        Try
            Dim textColor As Color = Color.Black
            Select Case AddinCore.OfficeThemeColor.CurrentTheme
                Case ThemeChange.OfficeThemeColors.DarkGray
                    textColor = Color.Black
                Case ThemeChange.OfficeThemeColors.Black
                    textColor = Color.LightGray
            End Select

            Dim newText As String = "S"
            Dim addText As String = character
            If addText.Length >= 1 Then
                newText = newText & addText.Substring(0, 1)
            End If
            Return DrawTextImage(newText, New Font("Segoe UI", fontSize, FontStyle.Bold), textColor, Color.Transparent, New Size(scaledSize, scaledSize), False)
        Catch ex As Exception
            CommonBL.SaveLog("DEBUG", LogType.GalleryTools, ex.ToString, False)
            Return DrawTextImage("?", New Font("Segoe UI", fontSize, FontStyle.Bold), Color.Black, Color.White, New Size(scaledSize, scaledSize), False)
        End Try
    End Function

    Public Shared Function PaintStampIcon(IconId As Icon, Optional scale As Single = 100, Optional fontSize As Single = 7) As Bitmap
        ' Square edge in pixels, for example 16 at scale 100, 20 at 125 and 24 at 150.
        Dim scaledSize As Single = 16 * scale / 100
        Try
            Dim FirstLetter As String = ""
            ' Only the first character of the trimmed stamp text is drawn, e.g. "D" for " Draft";
            ' empty text draws just the colored box.
            Dim addText As String = Trim(Stamps(IconId).Text)
            If addText.Length >= 1 Then
                FirstLetter = addText.Substring(0, 1)
            End If
            Return DrawTextImage(FirstLetter, New Font("Arial", fontSize, FontStyle.Bold), Stamps(IconId).TextColor, Stamps(IconId).BackgroundColor, New Size(scaledSize, scaledSize), True)
        Catch ex As Exception
            CommonBL.SaveLog("DEBUG", LogType.GalleryTools, ex.ToString, False)
            ' A missing stamp or a drawing failure gives a "?" on white instead.
            Return DrawTextImage("?", New Font("Arial", fontSize, FontStyle.Bold), Color.Black, Color.White, New Size(scaledSize, scaledSize), True)
        End Try
    End Function


    ''' <summary>
    ''' Uses the AddStickyNote32 resource from scale 124 upwards and AddStickyNote16 below, resized
    ''' by scaleSize percent; at 150 the 32 resource is scaled by 1.5. Pixels that are exactly (255,
    ''' 250, 250, 250) are then remapped to the note's background color from settings. On failure
    ''' the unscaled 16 resource is returned.
    ''' </summary>
    Public Shared Function PaintStickyNoteIcon(iconId As Icon, Optional scaleSize As Integer = 100) As Bitmap
        Dim map As Bitmap
        Select Case scaleSize
            Case 124 To 199
                map = New Bitmap(My.Resources.AddStickyNote32, New Size(My.Resources.AddStickyNote32.Width * scaleSize / 100, My.Resources.AddStickyNote32.Height * scaleSize / 100))
            Case 200 To 9999
                map = New Bitmap(My.Resources.AddStickyNote32, New Size(My.Resources.AddStickyNote32.Width * scaleSize / 100, My.Resources.AddStickyNote32.Height * scaleSize / 100))
            Case Else
                map = New Bitmap(My.Resources.AddStickyNote16, New Size(My.Resources.AddStickyNote16.Width * scaleSize / 100, My.Resources.AddStickyNote16.Height * scaleSize / 100))
        End Select

        Try
            Dim backgroundColor As Color
            Select Case iconId
                Case Icon.Sticky1
                    backgroundColor = My.Settings.stickyNoteBackgroundColor1
                Case Icon.Sticky2
                    backgroundColor = My.Settings.stickyNoteBackgroundColor2
                Case Icon.Sticky3
                    backgroundColor = My.Settings.stickyNoteBackgroundColor3
                Case Icon.Sticky4
                    backgroundColor = My.Settings.stickyNoteBackgroundColor4
                Case Icon.Sticky5
                    backgroundColor = My.Settings.stickyNoteBackgroundColor5
                Case Icon.Sticky6
                    backgroundColor = My.Settings.stickyNoteBackgroundColor6
                Case Else ' should not be seeing this
                    backgroundColor = Color.White
            End Select

            ' Create ColorMap to remap the light icon background to the selected note color.
            Dim colorMap(0) As Imaging.ColorMap
            colorMap(0) = New Imaging.ColorMap() With {.OldColor = Color.FromArgb(255, 250, 250, 250), .NewColor = backgroundColor}
            Dim Attr As New Imaging.ImageAttributes()
            Attr.SetRemapTable(colorMap)

            ' Remap the note icon to the selected note color.
            Dim rect As Rectangle = New Rectangle(0, 0, map.Width, map.Height)
            Using gp As Graphics = Graphics.FromImage(map)
                ' Redraws the bitmap onto itself through the remap table, recoloring it in place.
                gp.DrawImage(map, rect, 0, 0, rect.Width, rect.Height, GraphicsUnit.Pixel, Attr)
            End Using
        Catch ex As Exception
            map = My.Resources.AddStickyNote16
        End Try
        Return map
    End Function

    ''' <summary>
    ''' Returns either black or white, to use as best contrast to given color
    ''' </summary>
    Protected Friend Shared Function ContrastColor(color As Drawing.Color) As Drawing.Color
        ' Counting the perceptive luminance - human eye favors green color...
        Dim luminosity As Double = ColorHelper.LuminanceSimple(color, 255)
        ' 0.5 is middle gray. Change based on personal preference.
        If luminosity > 0.5 Then
            Return Color.FromArgb(0, 0, 0) ' Bright colors - black font
        Else
            Return Color.FromArgb(254, 254, 253) ' Dark colors - white font
        End If
    End Function

    ''' <summary>
    ''' True when the two colors' LuminanceSimple values differ by more than 0.33, which is taken
    ''' here as enough contrast between them.
    ''' </summary>
    Protected Friend Shared Function ContrastColors(color As Drawing.Color, color2 As Drawing.Color) As Boolean
        ' Counting the perceptive luminance - human eye favors green color...
        Dim luminosity As Double = ColorHelper.LuminanceSimple(color, 255)
        Dim luminosity2 As Double = ColorHelper.LuminanceSimple(color2, 255)
        ' 0.33 is middle alpha. Change based on personal preference.
        Return (Math.Abs(luminosity - luminosity2) > 0.33)

    End Function

    ''' <summary>
    ''' Instance overload that forwards with an empty minimum size and the default background fill.
    ''' </summary>
    Private Overloads Function DrawTextImage(characters As String, font As Font, textColor As Color, backColor As Color) As Image
        Return DrawTextImage(characters:=characters, font:=font, textColor:=textColor, backColor:=backColor, minSize:=Size.Empty)
    End Function

    ''' <summary>
    ''' Finds the font size for icon text. It starts at 7 points times scale/100 and steps down by
    ''' 0.5 until an Arial Bold "W" fits within the text area. That area is minSize less 2 pixels in
    ''' width and 5 in height, then scaled; at scale 100 with 16x16 it is 14 by 11 pixels.
    ''' </summary>
    Private Shared Function GetFontSize(minSize As Size, scale As Single) As Single
        Using font As New Font("Arial", 7 * If(scale = 0, 100, scale) / 100, FontStyle.Bold)
        Dim fontSize As SizeF
        Dim minWidth As Single = (minSize.Width - 2) * scale / 100
        Dim minHeight As Single = (minSize.Height - 5) * scale / 100
        Dim workingFontSize As Single = font.Size
        Dim sizeSet As Boolean = False
        Using img As Image = New Bitmap(1, 1)
            Using g As Graphics = Graphics.FromImage(img)
                While Not sizeSet
                    Using measureFont As New Font(font.FontFamily, workingFontSize, font.Style)
                        ' Measured on the Graphics of a 1x1 bitmap, used only to get text metrics.
                        fontSize = g.MeasureString("W", measureFont)
                    End Using
                    If Not minSize.IsEmpty Then
                        If fontSize.Width > minWidth Or fontSize.Height > minHeight Then
                            workingFontSize = workingFontSize - 0.5
                        Else
                            Return workingFontSize
                        End If
                    End If
                End While
            End Using
        End Using
        End Using
        Return 5
    End Function

    ''' <summary>
    ''' Draws the characters centered on a new transparent bitmap of minSize. With fillBackground, a
    ''' dark gray frame is painted from y 1, and backColor fills the area inside it, inset by 1
    ''' pixel; a Transparent backColor becomes WhiteSmoke so the box stays visible. For 16x16 the
    ''' inner box is 14 by 11 at (1, 2), and the text centre (8, 7.5) is the middle of that box.
    ''' </summary>
    Private Overloads Shared Function DrawTextImage(characters As String, font As Font, textColor As Color, backColor As Color, minSize As Size, Optional fillBackground As Boolean = True) As Image
        Dim minWidth As Single = (minSize.Width - 2)
        Dim minHeight As Single = (minSize.Height - 5)
        Dim workingFontSize As Single = font.Size

        Dim drawingBitmap As New Bitmap(minSize.Width, minSize.Height)
        Using drawing = Graphics.FromImage(drawingBitmap)
            drawing.Clear(Color.Transparent)

            ' Fill Background including 1 Sheild
            If fillBackground Then
                drawing.FillRectangle(New SolidBrush(Color.FromArgb(53, 53, 51)), 0, 1, minSize.Width + 1, minSize.Height - 3)
                If backColor = Color.Transparent Then
                    backColor = Color.WhiteSmoke
                End If
                drawing.FillRectangle(New SolidBrush(backColor), 1, 2, minSize.Width - 2, minSize.Height - 5)
            End If

            drawing.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAliasGridFit
            Dim strformat As New StringFormat With {.LineAlignment = StringAlignment.Center, .Alignment = StringAlignment.Center}
            Using brush As New SolidBrush(textColor)
                ' The Font built here takes the given font's family, style and size, since
                ' workingFontSize is never changed.
                drawing.DrawString(characters, New Font(font.FontFamily, workingFontSize, font.Style), brush, New PointF(minSize.Width / 2, 2 + (minSize.Height - 5) / 2), strformat)
                drawing.Save()
            End Using
        End Using
        Return drawingBitmap

    End Function

    ''' <summary>
    ''' Deletes every shape that ShapeExtensions.IsStamp recognises on every slide of the active
    ''' presentation. Shapes are visited from last to first, so a deletion does not shift the
    ''' indexes still to be visited. Failures are swallowed at shape, slide and whole-run level, so
    ''' one bad shape does not stop the rest.
    ''' </summary>
    Protected Friend Shared Sub RemoveAllStampsAllSlides()
        Try
            For slideIndex As Integer = 1 To AddinCore.Appl.ActivePresentation.Slides.Count
                Try
                    Dim selectedIndex As Integer = CInt(AddinCore.Appl.ActivePresentation.Slides(slideIndex).SlideIndex)
                    For shapeIndex As Integer = AddinCore.Appl.ActivePresentation.Slides(selectedIndex).Shapes.Count To 1 Step -1
                        Try
                            Dim shp As NetOffice.PowerPointApi.Shape = AddinCore.Appl.ActivePresentation.Slides(selectedIndex).Shapes(shapeIndex)
                            If ShapeExtensions.IsStamp(shp) Then shp.Delete()
                        Catch exShape As Exception
                            'Do nothing, just continue
                        End Try
                    Next
                Catch ex As Exception
                    'Do nothing. Just harmless problems.
                End Try
            Next
        Catch ex As Exception
            'Do nothing. Just harmless problems.
        End Try
    End Sub
#End Region

#Region "Shortcut uploads"
    ''' <summary>
    ''' Starts a new task for saving the stamp settings file and uploading it.
    ''' </summary>
    Friend Shared Sub UploadAsync()
        ' Fire-and-forget: the task is not awaited, and Upload logs its own errors.
        Task.Run(Sub() Upload())
    End Sub

    ''' <summary>
    ''' Runs the same Upload whenever the BackgroundWorker is started.
    ''' </summary>
    Private Shared Sub BackgroundWorkerShortcuts_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorkerStamps.DoWork
        Upload()
    End Sub

    ''' <summary>
    ''' Writes the current Stamps to the temp JSON file, then posts it as a multipart field named
    ''' "stamps" to the first upload address and blocks on the response. The posted file name joins
    ''' the username, domain, user, the time in "u" format and the temp file name. A non-OK status
    ''' is only logged; errors are logged and never thrown.
    ''' </summary>
    Private Shared Sub Upload()
        Try
            ' _Stamps is the backing field of the Stamps auto-property.
            SerializeStamps(_Stamps, CommonBL.jsonStampsTempFilePath)

            If IO.File.Exists(CommonBL.jsonStampsTempFilePath) Then
                ' FileShare.ReadWrite lets other handles read or write the file while this stream
                ' has it open.
                Dim file As New System.IO.FileStream(CommonBL.jsonStampsTempFilePath, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
                Try
                    ' Build upload data
                    Dim postData As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
                    ' Colons in the time are replaced with underscores because Windows file names
                    ' cannot contain them.
                    postData.Add("stamps", New FormFile With {.name = "stamps", .contentType = "application/json", .filePath = "Stamps_" & My.Settings.Username & "_" & AddinCore.Domain.ConvertToPlainText() & "_" & AddinCore.User.ConvertToPlainText() & "_" & Now.ToString("u").Replace(":", "_") & "_" & System.IO.Path.GetFileName(CommonBL.jsonStampsTempFilePath), .stream = file})
                    ' Send request
                    Dim post As Task(Of Net.Http.HttpResponseMessage) = RequestHelper.PostMultipart(CommonBL.uploadURL(0), postData)

                    ' Get the contents of the response
                    post.Result.Content.ReadAsStringAsync()

                    ' Get the status code of the response
                    If post.Result.StatusCode <> Net.HttpStatusCode.OK Then
                        CommonBL.SaveLog("DEBUG", LogType.ShapeTools, "Shortcut response code " & post.Result.StatusCode, False)
                    End If
                Catch ex As Exception
                    CommonBL.SaveLog("DEBUG", LogType.LogError, ex.ToString, False)
                Finally
                    ' Closes the stream whether or not the post succeeds.
                    file.Dispose()
                End Try
            End If

        Catch ex As Exception
            CommonBL.SaveLog("DEBUG", LogType.LogError, "ERROR:" & ex.ToString, False)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Stamps use 1 to 8 and sticky notes 101 to 106. These numbers appear in the cache keys built
    ''' by GetScaledName, and ReadStampsJson accepts them as keys besides the names.
    ''' </summary>
    <ComVisible(False)>
    Public Enum Icon As Integer
        Stamp1 = 1
        Stamp2 = 2
        Stamp3 = 3
        Stamp4 = 4
        Stamp5 = 5
        Stamp6 = 6
        Stamp7 = 7
        Stamp8 = 8
        Sticky1 = 101
        Sticky2 = 102
        Sticky3 = 103
        Sticky4 = 104
        Sticky5 = 105
        Sticky6 = 106
    End Enum

End Class

End Namespace
