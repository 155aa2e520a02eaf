' Supplies the text-margin presets for PowerPoint shapes, both as ribbon gallery images and as
' operations on the current selection. Each preset is keyed by a string id; GetMargins resolves an
' id or a MarginTypes value to centimetre values stored in My.Settings.MarginsNew, and UnitsCm
' converts those to points before they are written to text frames or table cells. SetMargins,
' SetCustomMargins and ToggleMargins walk the selected shapes, descending into groups and tables.
' UpdateLastUsed records the chosen button. SetDefaultSettings must have filled MarginsNew before
' any lookup returns usable values. Option Compare Text makes every id comparison, including
' Select Case, case-insensitive.
Option Compare Text

Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Windows.Forms
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums
Imports Microsoft.Win32

Namespace Margins.BL
<System.Runtime.InteropServices.ComVisible(False)>
Public Class MarginsLogic

    ''' <summary>
    ''' Points per centimetre (72 / 2.54); stored margins are in cm, and text frame margins are in
    ''' points.
    ''' </summary>
    Protected Friend Const UnitsCm As Single = 28.346457
    Protected Friend Const UnitsIn As Single = 11.16

    ''' <summary>
    ''' Gallery item ids, which double as button names; GetText, GetIcon, GetButtonName and
    ''' GetMargins each map these same strings.
    ''' </summary>
    Protected Friend Const IdNormal As String = "MarginsNormal"
    Protected Friend Const IdNone As String = "MarginsNone"
    Protected Friend Const IdNarrow As String = "MarginsNarrow"
    Protected Friend Const IdWide As String = "MarginsWide"
    Protected Friend Const IdCustom As String = "MarginsCustom"
    Protected Friend Const IdCustomDialog As String = "MarginsCustomDialog"

    Protected Friend Const IdMarginsPrefix As String = "Margins"

    ''' <summary>
    ''' Unscaled pixel size of a rendered gallery item, multiplied by the display scale in
    ''' RenderItemImage.
    ''' </summary>
    Protected Friend Const IdRenderDefaultWidth As Integer = 242
    Protected Friend Const IdRenderDefaultHeight As Integer = 64

    Private Const CaptionTop As String = "Top:"
    Private Const CaptionBottom As String = "Bottom:"
    Private Const CaptionLeft As String = "Left:"
    Private Const CaptionRight As String = "Right:"

    ''' <summary>
    ''' Up to two decimals with trailing zeros dropped: 0.13 gives "0.13 cm", 0 gives "0 cm", 0.125
    ''' rounds to "0.13 cm".
    ''' </summary>
    Private Const SizeFormatCm As String = "0.## cm"
    Private Const SizeFormatIn As String = "0.## in"

    Private Const UnscaledFontSize As Single = 9
    ''' <summary>
    ''' Shared across all renders and never disposed, unlike the fonts and StringFormat created per
    ''' call.
    ''' </summary>
    Private Shared ReadOnly BlackBrush As New SolidBrush(Color.Black)

    Private Shared Function FormatSize(value As Decimal) As String
        Return value.ToString(MarginsLogic.SizeFormatCm)
    End Function

    ''' <summary>
    ''' Draws one gallery item on a transparent 32-bit bitmap: the title in bold at the top, the
    ''' icon on the left, and a two-column table of the four margins. The return type is undeclared,
    ''' so callers cast the result to Bitmap.
    ''' </summary>
    Private Shared Function RenderItemImage(title As String, icon As Image, margins As MarginsNew)
        ' Every coordinate below is a design-time pixel value multiplied by this factor; at 1.5
        ' the bitmap becomes 363 x 96.
        Dim scale As Single = CommonBL.GetScaledSize(1)

        Dim ftTitle As New Drawing.Font("Segoe UI", UnscaledFontSize, FontStyle.Bold, GraphicsUnit.Point)
        Dim ftRegular As New Drawing.Font("Segoe UI", UnscaledFontSize, FontStyle.Regular, GraphicsUnit.Point)
        Dim sfRight As New StringFormat
        sfRight.Alignment = StringAlignment.Far

        Dim result As Bitmap = New Bitmap(CInt(IdRenderDefaultWidth * scale), CInt(IdRenderDefaultHeight * scale), Imaging.PixelFormat.Format32bppArgb)

        Using g As Graphics = Graphics.FromImage(result)
            g.TextRenderingHint = TextRenderingHint.AntiAliasGridFit
            g.Clear(Color.Transparent)

            g.DrawString(title, ftTitle, BlackBrush, 50 * scale, 4 * scale)

            ' Icon is Nothing for ids without a resource, such as the custom-dialog id; those
            ' items render with text only.
            If icon IsNot Nothing Then
                ' The icon starts at x = 4 and y = 20, so a 32-pixel icon ends at x = 36, left of
                ' the text column that starts at x = 50.
                g.DrawImage(icon, New Rectangle(CInt(4 * scale), CInt(20 * scale), CInt(icon.Width * scale), CInt(icon.Height * scale)))
            End If

            ' Left and Right captions sit at x = 50, with their values right-aligned to x = 140;
            ' Top and Bottom sit at x = 145, with values ending at x = 245. The rows are at y = 20
            ' and y = 36.
            g.DrawString(CaptionLeft, ftRegular, BlackBrush, 50 * scale, 20 * scale)
            g.DrawString(MarginsLogic.FormatSize(margins.Left), ftRegular, BlackBrush, 140 * scale, 20 * scale, sfRight)
            g.DrawString(CaptionRight, ftRegular, BlackBrush, 50 * scale, 36 * scale)
            g.DrawString(MarginsLogic.FormatSize(margins.Right), ftRegular, BlackBrush, 140 * scale, 36 * scale, sfRight)

            g.DrawString(CaptionTop, ftRegular, BlackBrush, 145 * scale, 20 * scale)
            g.DrawString(MarginsLogic.FormatSize(margins.Top), ftRegular, BlackBrush, 245 * scale, 20 * scale, sfRight)
            g.DrawString(CaptionBottom, ftRegular, BlackBrush, 145 * scale, 36 * scale)
            g.DrawString(MarginsLogic.FormatSize(margins.Bottom), ftRegular, BlackBrush, 245 * scale, 36 * scale, sfRight)
        End Using

        ' Disposed only after the Using block, because the Graphics object draws with them until
        ' it closes.
        ftTitle.Dispose()
        ftRegular.Dispose()
        sfRight.Dispose()

        Return result
    End Function

    ''' <summary>
    ''' Display title for a preset id; unknown ids, including the custom-dialog id, give Nothing.
    ''' </summary>
    Private Shared Function GetText(id As String) As String
        Select Case id
            Case IdNormal : Return "Normal"
            Case IdNone : Return "None"
            Case IdNarrow : Return "Narrow"
            Case IdWide : Return "Wide"
            Case IdCustom : Return "Custom"
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Maps an id to the name stored as the last-used button; unknown ids give an empty string.
    ''' </summary>
    Private Shared Function GetButtonName(id As String) As String
        Select Case id
            Case IdNormal : Return IdNormal
            Case IdNone : Return IdNone
            Case IdNarrow : Return IdNarrow
            Case IdWide : Return IdWide
            Case IdCustom : Return IdCustom
            Case IdCustomDialog : Return IdCustomDialog
        End Select
        Return ""
    End Function

    Private Shared Function GetIcon(id As String) As Bitmap
        Select Case id
            Case IdNormal : Return My.Resources.MarginsNormal32
            Case IdNone : Return My.Resources.MarginsNone32
            Case IdNarrow : Return My.Resources.MarginsNarrow32
            Case IdWide : Return My.Resources.MarginsWide32
            Case IdCustom : Return My.Resources.MarginsCustom32
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Both custom ids share the single Custom preset, so the dialog and the Custom button apply
    ''' the same stored values. Unknown ids return Nothing.
    ''' </summary>
    Protected Friend Shared Function GetMargins(id As String) As MarginsNew
        Select Case id
            Case IdNormal : Return My.Settings.MarginsNew.Normal
            Case IdNone : Return My.Settings.MarginsNew.None
            Case IdNarrow : Return My.Settings.MarginsNew.Narrow
            Case IdWide : Return My.Settings.MarginsNew.Wide
            Case IdCustom, IdCustomDialog : Return My.Settings.MarginsNew.Custom
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns Nothing for values with no case here, such as Mixed.
    ''' </summary>
    Protected Friend Shared Function GetMargins(marginType As MarginTypes) As MarginsNew
        Select Case marginType
            Case MarginTypes.Normal : Return My.Settings.MarginsNew.Normal
            Case MarginTypes.None : Return My.Settings.MarginsNew.None
            Case MarginTypes.Narrow : Return My.Settings.MarginsNew.Narrow
            Case MarginTypes.Wide : Return My.Settings.MarginsNew.Wide
            Case MarginTypes.Custom : Return My.Settings.MarginsNew.Custom
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' GetText, GetIcon and GetMargins are each looked up from the same id, so all three must
    ''' recognise it for a complete image.
    ''' </summary>
    Friend Shared Function GetItemImage(id As String) As Bitmap
        Return CType(RenderItemImage(GetText(id), GetIcon(id), GetMargins(id)), Bitmap)
    End Function

    ''' <summary>
    ''' Five, one for each preset id that GetText names.
    ''' </summary>
    Friend Shared Function GetItemCount() As Object
        Return 5
    End Function

    ''' <summary>
    ''' Recursive helper that increments count, passed by reference, for the first shape that can
    ''' carry margins. It stops descending a group as soon as count is positive.
    ''' </summary>
    Private Shared Sub IsSetMarginsEnabledStep(shape As Shape, ByRef count As Integer)
        If shape.Type = MsoShapeType.msoGroup Then
            For Each groupShape As Shape In shape.GroupItems
                IsSetMarginsEnabledStep(groupShape, count)
                If count > 0 Then Exit Sub
            Next
        Else
            ' Auto shapes, placeholders and tables qualify; pictures, lines and other types inside
            ' a group do not.
            If shape.Type = MsoShapeType.msoAutoShape Or shape.Type = MsoShapeType.msoPlaceholder Or shape.Type = MsoShapeType.msoTable Or shape.HasTable Then count += 1
        End If
    End Sub
    ''' <summary>
    ''' Enables the margin commands when the selection holds at least one qualifying shape. Any
    ''' exception, for example when there is no active window, makes the result False.
    ''' </summary>
    Friend Shared Function IsSetMarginsEnabled() As Boolean
        Try
            Dim selection As Selection = AddinCore.Appl.ActiveWindow.Selection
            If selection.Type = PpSelectionType.ppSelectionShapes Or selection.Type = PpSelectionType.ppSelectionText Then
                Dim count As Integer = 0
                For Each shape As Shape In ColorTaskpane.BL.Toolkit.GetShapeRangeFromSelection(selection)
                    IsSetMarginsEnabledStep(shape, count)
                    If count > 0 Then Exit For
                Next
                Return count > 0
            End If
        Catch
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Writes 0.25 cm on the sides and 0.125 cm top and bottom, about 7.09 pt and 3.54 pt. Shapes
    ''' without a text frame are left unchanged.
    ''' </summary>
    Friend Shared Sub SetMarginDefault(oShape As Shape)
        If oShape.HasTextFrame = MsoTriState.msoTrue Then
            With oShape.TextFrame
                .MarginLeft = 0.25 * UnitsCm
                .MarginRight = 0.25 * UnitsCm
                .MarginTop = 0.125 * UnitsCm
                .MarginBottom = 0.125 * UnitsCm
            End With
        End If
    End Sub

    ''' <summary>
    ''' Converts each cm value to points: Normal's left margin of 0.25 becomes 0.25 × 28.346457 ≈
    ''' 7.09 pt. scaleFactor multiplies all four margins.
    ''' </summary>
    Protected Friend Shared Sub SetMargin(shape As Shape, margins As MarginsNew, Optional scaleFactor As Single = 1)
        shape.TextFrame.MarginLeft = CSng(margins.Left * UnitsCm * scaleFactor)
        shape.TextFrame.MarginRight = CSng(margins.Right * UnitsCm * scaleFactor)
        shape.TextFrame.MarginTop = CSng(margins.Top * UnitsCm * scaleFactor)
        shape.TextFrame.MarginBottom = CSng(margins.Bottom * UnitsCm * scaleFactor)
    End Sub
    ''' <summary>
    ''' Applies one preset to a shape: groups recurse, text-frame shapes are set directly, and
    ''' tables are set cell by cell.
    ''' </summary>
    Friend Shared Sub SetMarginStep(shape As Shape, margins As MarginsNew, Optional scaleFactor As Single = 1)
        If shape.Type = MsoShapeType.msoGroup Then
            For Each groupShape As Shape In shape.GroupItems
                ' Group members receive a scale factor of 1, not the caller's scaleFactor.
                SetMarginStep(groupShape, margins, 1)
            Next
        Else
            ' Checked before the table test, so any shape that reports a text frame takes this
            ' branch.
            If shape.HasTextFrame = MsoTriState.msoTrue Then
                SetMargin(shape, margins, scaleFactor)
            ElseIf shape.Type = MsoShapeType.msoTable Or shape.HasTable Then
                With shape.Table
                    ' With several shapes selected every cell is changed; with a single table
                    ' selected, only its selected cells are changed.
                    Dim selectionCount As Boolean = AddinCore.Appl.ActiveWindow.Selection.ShapeCount > 1
                    For X As Integer = 1 To .Rows.Count
                        For Y As Integer = 1 To .Columns.Count
                            If selectionCount OrElse .Cell(X, Y).Selected Then
                                With .Cell(X, Y).Shape.TextFrame
                                    .MarginLeft = margins.Left * UnitsCm * scaleFactor
                                    .MarginRight = margins.Right * UnitsCm * scaleFactor
                                    .MarginTop = margins.Top * UnitsCm * scaleFactor
                                    .MarginBottom = margins.Bottom * UnitsCm * scaleFactor
                                End With
                            End If
                        Next
                    Next
                End With
            End If
        End If
    End Sub
    ''' <summary>
    ''' Applies the preset for id to every selected shape. The last-used button is updated and the
    ''' action logged even when the selection is not shapes or text; exceptions are logged, not
    ''' raised.
    ''' </summary>
    Friend Shared Sub SetMargins(id As String)
        Try
            If CommonBL.CheckWindowIsOpen(False, False, False) = False Then Exit Sub
            Dim selection As Selection = AddinCore.Appl.ActiveWindow.Selection
            If selection.Type = PpSelectionType.ppSelectionShapes Or selection.Type = PpSelectionType.ppSelectionText Then
                For Each shape As Shape In ColorTaskpane.BL.Toolkit.GetShapeRangeFromSelection(selection)
                    SetMarginStep(shape, GetMargins(id), 1)
                Next
            End If

            UpdateLastUsed(id)

            CommonBL.SaveLog(IdMarginsPrefix, LogType.Action, "", False)
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub
    ''' <summary>
    ''' Single-shape variant: it sets the text frame directly, without group or table handling, and
    ''' does not touch the last-used setting.
    ''' </summary>
    Friend Shared Sub SetMargins(id As String, shape As Shape)
        Try
            If CommonBL.CheckWindowIsOpen(False, True, False) = False Then Exit Sub

            SetMargin(shape, GetMargins(id), 1)

            CommonBL.SaveLog(IdMarginsPrefix, LogType.Action, "", False)
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the button name only when it differs from the saved one (compared case-insensitively)
    ''' and then asks coreShapeTools, when present, to refresh.
    ''' </summary>
    Friend Shared Sub UpdateLastUsed(id As String)
        Dim buttonName As String = GetButtonName(id)

        If My.Settings.MarginsLastUsed <> buttonName Then
            My.Settings.MarginsLastUsed = buttonName
            If AddinCore.coreShapeTools IsNot Nothing Then AddinCore.coreShapeTools.MarginsUpdateLastUsed()
        End If
    End Sub

    ''' <summary>
    ''' Opens the custom-margins dialog for the current shape or text selection. On OK the dialog's
    ''' values become the stored Custom preset and are saved before the shapes are changed.
    ''' Otherwise a message is shown.
    ''' </summary>
    Friend Shared Sub SetCustomMargins(core As ColorTaskpane.BL.CoreColorTools)
        Try
            If CommonBL.CheckWindowIsOpen(False, False, False) = False Then Exit Sub

            Dim selection As Selection = core._application.ActiveWindow.Selection
            If selection.Type = PpSelectionType.ppSelectionShapes Or selection.Type = PpSelectionType.ppSelectionText Then
                ' The dialog edits this Clone result; the stored preset is replaced only after OK.
                Dim customMargins As MarginsNew = CType(My.Settings.MarginsNew.Custom.Clone, MarginsNew)
                With New CustomShapeMargins(customMargins)
                    If .ShowDialog = DialogResult.OK Then
                        My.Settings.MarginsNew.Custom = .CustomMargins
                        CommonBL.SaveMySettings(False)

                        For Each shape As Shape In ColorTaskpane.BL.Toolkit.GetShapeRangeFromSelection(selection)
                            SetMarginStep(shape, customMargins, 1)
                        Next

                        ' The dialog id is recorded, not IdCustom, so the gallery can tell which
                        ' command was used last.
                        UpdateLastUsed(IdCustomDialog)
                    End If
                End With
            Else
                CommonBL.MyMsgBox("To change shape margins, select one or more shapes first", MsgBoxStyle.OkOnly, "", False, False)
            End If
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            ' In Finally, so the action is logged after OK, Cancel and errors alike.
            CommonBL.SaveLog("Custom Margin", LogType.Action, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Classifies the current margins and returns the next preset in the cycle Custom → None →
    ''' Narrow → Normal → Wide → Custom. Margins that match no preset (Mixed) restart at Normal.
    ''' </summary>
    Private Shared Function GetToggledMargins(margins As MarginsNew) As MarginsNew
        Dim marginType As MarginTypes = My.Settings.MarginsNew.GetMarginType(margins)
        Dim marginTypeChanged As MarginTypes = MarginTypes.Normal
        Select Case marginType
            Case MarginTypes.Custom : marginTypeChanged = MarginTypes.None
            Case MarginTypes.None : marginTypeChanged = MarginTypes.Narrow
            Case MarginTypes.Narrow : marginTypeChanged = MarginTypes.Normal
            Case MarginTypes.Normal : marginTypeChanged = MarginTypes.Wide
            Case MarginTypes.Wide : marginTypeChanged = MarginTypes.Custom
            Case MarginTypes.Mixed : marginTypeChanged = MarginTypes.Normal
        End Select
        Return My.Settings.MarginsNew.GetMargins(marginTypeChanged)
    End Function

    ''' <summary>
    ''' True when GetMarginType matches the margins to any preset, including Custom.
    ''' </summary>
    Protected Friend Shared Function IsPresetMargins(margins As MarginsNew) As Boolean
        Return My.Settings.MarginsNew.GetMarginType(margins) <> MarginTypes.Mixed
    End Function

    ''' <summary>
    ''' Advances each text frame or selected table cell one step through the preset cycle. Each
    ''' cell's own current margins are read back to cm and classified, so cells with different
    ''' margins can land on different presets. Each call has its own Try, so a failing shape is
    ''' logged and its siblings still run.
    ''' </summary>
    Private Shared Sub ToggleMarginsStep(shape As Shape, level As Integer)
        Try
            ' Recursion stops once level reaches 5; a group at that depth goes to the text-frame
            ' branch instead of being descended.
            If shape.Type = MsoShapeType.msoGroup And level < 5 Then
                level += 1
                For Each groupeditem As Shape In shape.GroupItems
                    ToggleMarginsStep(groupeditem, level)
                Next
            Else
                If shape.Type = MsoShapeType.msoTable Or shape.HasTable Then
                    With shape.Table
                        For x As Integer = 1 To .Rows.Count
                            For y As Integer = 1 To .Columns.Count
                                ' Only selected cells are toggled, even when several shapes are
                                ' selected.
                                If .Cell(x, y).Selected Then
                                    With .Cell(x, y).Shape.TextFrame
                                        ' The constructor order is top, bottom, left, right.
                                        ' Example: 3.685 pt top and bottom and 7.087 pt left and
                                        ' right divide back to 0.13 and 0.25 cm, and
                                        ' GetToggledMargins then selects the preset that follows.
                                        Dim margins As New MarginsNew(.MarginTop / UnitsCm, .MarginBottom / UnitsCm, .MarginLeft / UnitsCm, .MarginRight / UnitsCm)
                                        margins = GetToggledMargins(margins)
                                        .MarginLeft = margins.Left * UnitsCm
                                        .MarginRight = margins.Right * UnitsCm
                                        .MarginTop = margins.Top * UnitsCm
                                        .MarginBottom = margins.Bottom * UnitsCm
                                    End With
                                End If
                            Next
                        Next
                    End With
                Else
                    With shape.TextFrame
                        Dim margins As New MarginsNew(.MarginTop / UnitsCm, .MarginBottom / UnitsCm, .MarginLeft / UnitsCm, .MarginRight / UnitsCm)
                        margins = GetToggledMargins(margins)
                        .MarginLeft = margins.Left * UnitsCm
                        .MarginRight = margins.Right * UnitsCm
                        .MarginTop = margins.Top * UnitsCm
                        .MarginBottom = margins.Bottom * UnitsCm
                    End With
                End If
            End If
        Catch e As Exception
            CommonBL.SaveLog("DEBUG", LogType.LogError, e.ToString, False)
        End Try
    End Sub
    ''' <summary>
    ''' Entry point for the toggle command; it starts each selected shape at level 1 and logs even
    ''' when nothing was toggled.
    ''' </summary>
    Friend Shared Sub ToggleMargins(core As ColorTaskpane.BL.CoreColorTools)
        If CommonBL.CheckWindowIsOpen(False, False, False) = False Then Exit Sub
        Dim selection As Selection = core._application.ActiveWindow.Selection
        If selection.Type = PpSelectionType.ppSelectionShapes Or selection.Type = PpSelectionType.ppSelectionText Then
            For Each shape As Shape In ColorTaskpane.BL.Toolkit.GetShapeRangeFromSelection(selection)
                ToggleMarginsStep(shape, 1)
            Next
        End If

        CommonBL.SaveLog("Margins Toggle", LogType.Action, "", False)
    End Sub

    ''' <summary>
    ''' Writes the built-in presets when MarginsNew is missing, when Normal, Narrow, Wide and Custom
    ''' are all empty, or when force is set. Rebuilding replaces the whole MarginsNew object, so a
    ''' saved Custom preset is overwritten too.
    ''' </summary>
    Friend Shared Sub SetDefaultSettings(Optional force As Boolean = False)
        If My.Settings.MarginsNew Is Nothing OrElse
            (My.Settings.MarginsNew.Normal.IsEmpty AndAlso My.Settings.MarginsNew.Narrow.IsEmpty AndAlso My.Settings.MarginsNew.Wide.IsEmpty AndAlso My.Settings.MarginsNew.Custom.IsEmpty) OrElse
            force Then
            ' With logging enabled, the before and after states of all three margin settings are
            ' recorded as XML so the reset can be traced.
            If CommonBL.LogMsgs Then
                CommonBL.SaveLog("Margins at startup", LogType.Action, XmlTools.ToXmlString(My.Settings.Margins), False)
                CommonBL.SaveLog("MarginsNew at startup", LogType.Action, XmlTools.ToXmlString(My.Settings.MarginsNew), False)
                CommonBL.SaveLog("Custom Margins at startup", LogType.Action, XmlTools.ToXmlString(My.Settings.CustomMargins), False)
            End If
            Dim marginsSettingsNew As New MarginsSettingsNew
            ' Defaults in cm: None 0, Narrow 0.13 all round, Normal 0.13 top and bottom with 0.25
            ' sides, Wide 0.38, Custom 0.05.
            With marginsSettingsNew.None
                .Bottom = 0
                .Top = 0
                .Left = 0
                .Right = 0
            End With
            With marginsSettingsNew.Narrow
                .Bottom = 0.13
                .Top = 0.13
                .Left = 0.13
                .Right = 0.13
            End With
            With marginsSettingsNew.Normal
                .Bottom = 0.13
                .Top = 0.13
                .Left = 0.25
                .Right = 0.25
            End With
            With marginsSettingsNew.Wide
                .Bottom = 0.38
                .Top = 0.38
                .Left = 0.38
                .Right = 0.38
            End With
            With marginsSettingsNew.Custom
                .Bottom = 0.05
                .Top = 0.05
                .Left = 0.05
                .Right = 0.05
            End With
            My.Settings.MarginsNew = marginsSettingsNew
            CommonBL.SaveMySettings(False)

            ' The separate CustomMargins setting is reset only when it is missing or when forced,
            ' independently of MarginsNew.
            If My.Settings.CustomMargins Is Nothing OrElse force Then
                My.Settings.CustomMargins = New Margins
                CommonBL.SaveMySettings(False)
            End If

            If CommonBL.LogMsgs Then
                CommonBL.SaveLog("Margins after setdefault", LogType.Action, XmlTools.ToXmlString(My.Settings.Margins), False)
                CommonBL.SaveLog("MarginsNew after setdefault", LogType.Action, XmlTools.ToXmlString(My.Settings.MarginsNew), False)
                CommonBL.SaveLog("Custom Margins after setdefault", LogType.Action, XmlTools.ToXmlString(My.Settings.CustomMargins), False)
            End If
        End If
    End Sub
End Class
End Namespace
