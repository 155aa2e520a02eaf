' Implements text-formatting commands for PowerPoint: autosize and word-wrap toggles, tick and
' cross bullets, case cycling, vertical alignment and recolouring of bold text. Each command first
' calls CommonBL.CheckWindowIsOpen. It then branches on the active window's selection type (text,
' shapes, or slides/none) and applies the change to the selected text range, to each shape with a
' text frame, or to the selected table cells. Toggles read the state of the first eligible shape
' or cell and force every later one to the same result, so a mixed selection ends up uniform.
' Errors go to CommonBL.SaveLog, and a Finally block logs the action name even after an early
' return. Option Compare Text makes every string comparison in this file ignore case.
Option Compare Text

Imports System.Drawing
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums
Imports Microsoft.VisualBasic

''' <summary>
''' Excluded from COM type export, so its shared members are reachable only from .NET code in the
''' add-in.
''' </summary>
<Runtime.InteropServices.ComVisible(False)>
Public Class TextFunctions

    'Cases are toggled through 
    Friend Shared iLastCase As Integer
    ''' <summary>
    ''' Shared reference to the PowerPoint application, taken from AddinCore.Appl once when the
    ''' class is first initialized.
    ''' </summary>
    Private Shared ReadOnly app As NetOffice.PowerPointApi.Application = AddinCore.Appl

    ''' <summary>
    ''' Toggle autosize right – none
    ''' </summary>
    Protected Friend Shared Sub ToggleAutosize(mode As MsoAutoSize?)
        ' A Nothing mode cycles the first shape's autosize through GetNextAutoSizeState, and a
        ' value sets that mode directly. Under a text selection only the first shape of the range
        ' changes. Under a shape selection the first shape with a text frame decides the target,
        ' and each later shape with a text frame is set to the same value.
        Try
            Dim bFirstShape As Boolean
            Dim eAutosize As MsoAutoSize
            bFirstShape = True

            ' Returning here still runs the Finally block, so the action is logged even when no
            ' window is open.
            If Not CommonBL.CheckWindowIsOpen(False, False, False) Then Return

            'Get selection 
            If AddinCore.Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionText Then
                With AddinCore.Appl.ActiveWindow.Selection
                    ' Not applies to the whole comparison, so this reads as "the range is not a
                    ' table"; a cursor inside a table cell therefore changes nothing.
                    If Not .ShapeRange.HasTable = True Then
                        'Make sure we can handle tables
                        .ShapeRange(1).TextFrame2.AutoSize = If(mode Is Nothing, GetNextAutoSizeState(.ShapeRange(1).TextFrame2.AutoSize), mode)
                    End If
                End With
            ElseIf AddinCore.Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionShapes Then
                'Find out which state the first shape is in 
                With AddinCore.Appl.ActiveWindow.Selection
                    ' Besides excluding tables, the whole range must report a text frame before
                    ' the loop runs; inside the loop, shapes without one are still skipped
                    ' individually.
                    If Not .ShapeRange.HasTable = True AndAlso CBool(.ShapeRange.HasTextFrame) Then
                        Dim i As Integer
                        For i = 1 To .ShapeRange.Count
                            If CBool(.ShapeRange(i).HasTextFrame) Then
                                ' Only the first shape with a text frame fixes eAutosize. For
                                ' example, with mode Nothing and a first shape at msoAutoSizeNone,
                                ' every text shape becomes msoAutoSizeTextToFitShape, whatever its
                                ' own state.
                                If bFirstShape Then
                                    eAutosize = If(mode Is Nothing, GetNextAutoSizeState(.ShapeRange(i).TextFrame2.AutoSize), mode)
                                    bFirstShape = False
                                End If
                                ' The property is written only when it differs, so shapes already
                                ' in the target state are not touched.
                                If .ShapeRange(i).TextFrame2.AutoSize <> eAutosize Then .ShapeRange(i).TextFrame2.AutoSize = eAutosize
                            End If
                        Next
                    End If
                End With
            Else
                ' Reached for slide, empty or any other selection type.
                CommonBL.MyMsgBox("Please select at least one shape to toggle the Autosize.", MsgBoxStyle.Information, "", False, False)
            End If

        Catch ex As Exception
            'Return error message 
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            ' mode is nullable. When it is Nothing, each comparison yields Nothing, which If
            ' treats as false, so the Toggle message is logged. The values 0, 1 and 2 are
            ' msoAutoSizeNone, msoAutoSizeShapeToFitText and msoAutoSizeTextToFitShape.
            If mode = 0 Then
                CommonBL.SaveLog("Autosize None", LogType.Action, "", False)
            ElseIf mode = 1 Then
                CommonBL.SaveLog("Autosize Shape To Fit Text", LogType.Action, "", False)
            ElseIf mode = 2 Then
                CommonBL.SaveLog("Autosize Text To Fit Shape", LogType.Action, "", False)
            Else
                CommonBL.SaveLog("Autosize Toggle", LogType.Action, "", False)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Cycle order is None, TextToFitShape, ShapeToFitText, then back to None. Any other value,
    ''' such as a mixed state, also maps to None, so repeated calls always settle into the
    ''' three-step cycle.
    ''' </summary>
    Private Shared Function GetNextAutoSizeState(current As MsoAutoSize) As MsoAutoSize
        If current = MsoAutoSize.msoAutoSizeNone Then
            Return MsoAutoSize.msoAutoSizeTextToFitShape
        ElseIf current = MsoAutoSize.msoAutoSizeTextToFitShape Then
            Return MsoAutoSize.msoAutoSizeShapeToFitText
        Else
            Return MsoAutoSize.msoAutoSizeNone
        End If
    End Function


    ''' <summary>
    ''' Toggle word wrap left - X
    ''' </summary>
    Protected Friend Shared Sub ToggleWrap()
        ' Inverts word wrap. Under a text selection only the first shape of the range changes.
        ' Under a shape selection, every text shape gets the inverse of the first text shape's
        ' wrap state.
        Try
            Dim bFirstShape, bWrap As Boolean
            bFirstShape = True

            If Not CommonBL.CheckWindowIsOpen(False, False, False) Then Return

            'Get selection 
            If AddinCore.Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionText Then
                With AddinCore.Appl.ActiveWindow.Selection
                    If Not .ShapeRange.HasTable = True Then
                        'Make sure we can handle tables 
                        If .ShapeRange(1).TextFrame.WordWrap = True Then
                            .ShapeRange(1).TextFrame.WordWrap = MsoTriState.msoFalse
                        Else
                            .ShapeRange(1).TextFrame.WordWrap = MsoTriState.msoTrue
                        End If
                    End If
                End With
            ElseIf AddinCore.Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionShapes Then
                Dim i As Integer
                Dim oSR As NetOffice.PowerPointApi.ShapeRange
                Dim oTR As NetOffice.PowerPointApi.TextFrame
                oSR = AddinCore.Appl.ActiveWindow.Selection.ShapeRange
                ' Requires a non-table range that reports a text frame, the same gate as in
                ' ToggleAutosize.
                If Not oSR.HasTable = True AndAlso CBool(oSR.HasTextFrame) = True Then
                    For i = 1 To AddinCore.Appl.ActiveWindow.Selection.ShapeRange.Count
                        If CBool(AddinCore.Appl.ActiveWindow.Selection.ShapeRange(i).HasTextFrame) = True Then
                            oTR = AddinCore.Appl.ActiveWindow.Selection.ShapeRange(i).TextFrame
                            If bFirstShape = True Then
                                ' bWrap holds the target, the opposite of the first text shape's
                                ' current wrap. For example, a first shape that wraps gives bWrap
                                ' False, and wrapping is switched off for every text shape.
                                bWrap = If(CBool(oTR.WordWrap) = True, False, True)
                                bFirstShape = False
                            End If
                            If bWrap = False Then
                                oTR.WordWrap = MsoTriState.msoFalse
                            Else
                                oTR.WordWrap = MsoTriState.msoTrue
                            End If
                        End If
                    Next
                End If
                oSR = Nothing
                oTR = Nothing
            Else
                CommonBL.MyMsgBox("Please select at least one shape, cell or paragraph to apply/unapply word wrapping.", MsgBoxStyle.Information, "", False, False)
            End If
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            ' Logged on every exit, including the early return and caught errors.
            CommonBL.SaveLog("Set WordWrap", LogType.Action, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Add cross as bullet point left - -
    ''' </summary>
    Protected Friend Shared Sub SetCross()
        ' Adds or removes a bullet whose character, font, colour and relative size come from the
        ' Cross settings. Whether it adds or removes is decided by the first selected text, cell
        ' or shape, and every other target follows that decision.
        Try
            Dim b, bFirstRun As Boolean
            bFirstRun = True

            If Not CommonBL.CheckWindowIsOpen(False, False, False) Then Return

            'Make sure size is appropriate
            If My.Settings.CrossSize < 0.25 Then
                ' CrossSize is clamped to 0.25–4 and saved back before use; for example, a stored
                ' 5 becomes 4 and is used as RelativeSize.
                My.Settings.CrossSize = 0.25
                CommonBL.SaveMySettings(False)
            ElseIf My.Settings.CrossSize > 4 Then
                My.Settings.CrossSize = 4
                CommonBL.SaveMySettings(False)
            End If

            'Get selection 
            If AddinCore.Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionText Then
                With AddinCore.Appl.ActiveWindow.Selection.TextRange
                    ' A cross counts as present only when the bullet is visible and uses the
                    ' configured character. Otherwise the bullet is replaced, even if a different
                    ' bullet is showing.
                    If .ParagraphFormat.Bullet.Visible And .ParagraphFormat.Bullet.Character = My.Settings.CrossCharacter Then
                        .ParagraphFormat.Bullet.Visible = False
                        'Remove indent 
                        If .IndentLevel <= 1 And AddinCore.Appl.ActiveWindow.Selection.ShapeRange.HasTable = True Then
                            ' In a table cell at level 1 or below, removal resets the selected
                            ' cells' ruler margins to 0 at the paragraph's current level.
                            ' Otherwise a level-2 paragraph is moved up to level 1, and other
                            ' levels keep their indent.
                            Dim oTabl As NetOffice.PowerPointApi.Table = AddinCore.Appl.ActiveWindow.Selection.ShapeRange(1).Table
                            ChangeIndentForSelectedCell(oTabl, 0, 0, .IndentLevel)
                        ElseIf .IndentLevel = 2 Then
                            .IndentLevel -= 1
                        End If
                    Else
                        'Add indent 
                        If .IndentLevel <= 1 And AddinCore.Appl.ActiveWindow.Selection.ShapeRange.HasTable = True Then
                            Dim oTabl As NetOffice.PowerPointApi.Table = AddinCore.Appl.ActiveWindow.Selection.ShapeRange(1).Table
                            ' When adding inside a table, the ruler level of the selected cells
                            ' gets a 10-point left margin with the first line at 0, before the
                            ' bullet is set.
                            ChangeIndentForSelectedCell(oTabl, 10, 0, .IndentLevel)
                        End If
                        'Add Cross 
                        With .ParagraphFormat.Bullet
                            .Visible = MsoTriState.msoTrue
                            .Type = PpBulletType.ppBulletUnnumbered
                            .Character = My.Settings.CrossCharacter
                            With .Font
                                ' The CrossColor setting is converted to an integer and passed
                                ' through BGR, because Office's RGB property keeps red in the low
                                ' byte.
                                .Color.RGB = BGR(Convert.ToInt32(My.Settings.CrossColor))
                                .Name = My.Settings.CrossFont
                            End With
                            'Check if size selected works 
                            Try
                                ' PowerPoint can reject a RelativeSize value. If it throws, 1.5 is
                                ' used so the bullet still gets a size.
                                .RelativeSize = My.Settings.CrossSize
                            Catch ex As Exception
                                .RelativeSize = 1.5
                            End Try
                        End With
                    End If
                End With
            ElseIf AddinCore.Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionShapes Then
                With AddinCore.Appl.ActiveWindow.Selection.ShapeRange
                    Dim oTabl As NetOffice.PowerPointApi.Table
                    ' A table is a single shape, so its selected cells are found by scanning every
                    ' cell's Selected flag.
                    If .HasTable = True Then
                        'Find out if we have to remove for the active (first) cell first 
                        Dim i, j As Integer
                        For i = 1 To .Table.Columns.Count
                            For j = 1 To .Table.Columns(i).Cells.Count
                                Try
                                    ' Cells whose Selected flag cannot be read are skipped. Any
                                    ' exception is logged per cell, so the scan moves on to the
                                    ' next cell.
                                    If Not CBool(IsError(.Table.Columns(i).Cells(j).Selected)) AndAlso .Table.Columns(i).Cells(j).Selected = True Then
                                        With AddinCore.Appl.ActiveWindow.Selection.ShapeRange.Table.Columns(i).Cells(j).Shape.TextFrame.TextRange
                                            ' The first selected cell sets b for the whole scan.
                                            ' False removes its cross from every selected cell,
                                            ' and True applies a cross to each one.
                                            If bFirstRun Then
                                                If .ParagraphFormat.Bullet.Visible And .ParagraphFormat.Bullet.Character = My.Settings.CrossCharacter Then
                                                    b = False
                                                Else
                                                    b = True
                                                End If
                                                bFirstRun = False
                                            End If
                                            'Remove or add 
                                            If Not b Then
                                                .ParagraphFormat.Bullet.Visible = False
                                            Else
                                                With .ParagraphFormat.Bullet
                                                    .Visible = MsoTriState.msoTrue
                                                    .Type = PpBulletType.ppBulletUnnumbered
                                                    .Character = My.Settings.CrossCharacter
                                                    With .Font
                                                        .Color.RGB = BGR(Convert.ToInt32(My.Settings.CrossColor))
                                                        .Name = My.Settings.CrossFont
                                                    End With
                                                    'Check if size selected works 
                                                    Try
                                                        .RelativeSize = My.Settings.CrossSize
                                                    Catch ex As Exception
                                                        .RelativeSize = 1.5
                                                    End Try
                                                End With
                                            End If
                                        End With
                                    End If
                                Catch ex As Exception
                                    CommonBL.SaveLog("ERRORLOG", LogType.LogError, ex.ToString, False)
                                End Try
                            Next
                        Next
                        'Add indent first 
                        oTabl = AddinCore.Appl.ActiveWindow.Selection.ShapeRange(1).Table
                        ' Margins are applied after the bullets, at ruler level 1 for all selected
                        ' cells: 10 points when crosses were added, 0 when removed.
                        If b Then
                            ChangeIndentForSelectedCell(oTabl, 10, 0, 1)
                        Else
                            ChangeIndentForSelectedCell(oTabl, 0, 0, 1)
                        End If
                    ElseIf CBool(.HasTextFrame) Then
                        'Here we deal with shapes. Handled slightly differently. 
                        With AddinCore.Appl.ActiveWindow.Selection.ShapeRange
                            Dim i As Integer
                            ' Shapes without a text frame are skipped, and the first text shape
                            ' decides b as in the table branch. Ordinary shapes get no indent
                            ' change.
                            For i = 1 To AddinCore.Appl.ActiveWindow.Selection.ShapeRange.Count
                                If Not CBool(AddinCore.Appl.ActiveWindow.Selection.ShapeRange(i).HasTextFrame) Then Continue For
                                With AddinCore.Appl.ActiveWindow.Selection.ShapeRange(i).TextFrame.TextRange
                                    If bFirstRun Then
                                        If .ParagraphFormat.Bullet.Visible And .ParagraphFormat.Bullet.Character = My.Settings.CrossCharacter Then
                                            b = False
                                        Else
                                            b = True
                                        End If
                                        bFirstRun = False
                                    End If
                                    'Remove or add 
                                    If Not b Then
                                        .ParagraphFormat.Bullet.Visible = False
                                    Else
                                        With .ParagraphFormat.Bullet
                                            .Visible = MsoTriState.msoTrue
                                            Try
                                                ' In this branch RelativeSize is set right after
                                                ' Visible, before the character and font, with the
                                                ' same 1.5 fallback.
                                                .RelativeSize = My.Settings.CrossSize
                                            Catch ex As Exception
                                                .RelativeSize = 1.5
                                            End Try
                                            .Type = PpBulletType.ppBulletUnnumbered
                                            .Character = My.Settings.CrossCharacter
                                            With .Font
                                                .Color.RGB = BGR(Convert.ToInt32(My.Settings.CrossColor))
                                                .Name = My.Settings.CrossFont
                                            End With
                                        End With
                                    End If
                                End With
                            Next
                        End With
                    End If
                End With
            Else
                CommonBL.MyMsgBox("Select the text you wish to add a cross", MsgBoxStyle.Information, "", False, False)
            End If
        Catch ex As Exception
            'Return error message 
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            CommonBL.SaveLog("Set Cross", LogType.Action, "", False)
        End Try
    End Sub


    ''' <summary>
    ''' Add tick as bullet point left - -
    ''' </summary>
    Protected Friend Shared Sub SetTick()
        ' Mirrors SetCross using the Tick settings. Removal inside a table always resets ruler
        ' level 1 rather than the paragraph's own level.
        Try
            Dim b, bFirstRun As Boolean
            bFirstRun = True

            If Not CommonBL.CheckWindowIsOpen(False, False, False) Then Return

            'Make sure size is appropriate
            If My.Settings.TickSize < 0.25 Then
                ' Same 0.25–4 clamp and save as for CrossSize.
                My.Settings.TickSize = 0.25
                CommonBL.SaveMySettings(False)
            ElseIf My.Settings.TickSize > 4 Then
                My.Settings.TickSize = 4
                CommonBL.SaveMySettings(False)
            End If

            'Get selection 
            If AddinCore.Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionText Then
                'Handle text sellection
                'Get the textrange 
                With AddinCore.Appl.ActiveWindow.Selection.TextRange
                    'If this text part has been set as a tick remove it 
                    If .ParagraphFormat.Bullet.Visible And .ParagraphFormat.Bullet.Character = My.Settings.TickCharacter Then
                        .ParagraphFormat.Bullet.Visible = False
                        'Remove indent 
                        If .IndentLevel <= 1 And AddinCore.Appl.ActiveWindow.Selection.ShapeRange.HasTable = True Then
                            Dim oTabl As NetOffice.PowerPointApi.Table = AddinCore.Appl.ActiveWindow.Selection.ShapeRange(1).Table
                            ' Level 1 is passed here, where SetCross passes the paragraph's
                            ' IndentLevel.
                            ChangeIndentForSelectedCell(oTabl, 0, 0, 1)
                        ElseIf .IndentLevel = 2 Then
                            .IndentLevel -= 1
                        End If
                    Else
                        'Otherwise add tick 
                        'Add indent first 
                        If .IndentLevel <= 1 And AddinCore.Appl.ActiveWindow.Selection.ShapeRange.HasTable = True Then
                            Dim oTabl As NetOffice.PowerPointApi.Table = AddinCore.Appl.ActiveWindow.Selection.ShapeRange(1).Table
                            ChangeIndentForSelectedCell(oTabl, 10, 0, 1)
                        End If
                        'Add tick 
                        With .ParagraphFormat.Bullet
                            .Type = PpBulletType.ppBulletUnnumbered
                            .Visible = MsoTriState.msoTrue
                            .Character = My.Settings.TickCharacter
                            With .Font
                                .Color.RGB = BGR(Convert.ToInt32(My.Settings.TickColor))
                                .Name = My.Settings.TickFont
                            End With
                            ' There is no fallback size here. A value PowerPoint rejects throws
                            ' after the type, visibility, character and font are already set, and
                            ' the exception reaches the outer Catch.
                            .RelativeSize = My.Settings.TickSize
                        End With
                    End If
                End With
            ElseIf AddinCore.Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionShapes Then
                'Handle shape selection 
                'Get list of shapes selected 
                With AddinCore.Appl.ActiveWindow.Selection.ShapeRange
                    Dim oTabl As NetOffice.PowerPointApi.Table
                    ' As in SetCross, the table's selected cells are found by scanning, and the
                    ' first selected cell decides add or remove for all of them.
                    If .HasTable = True Then
                        'Here we deal with tables. Handle differently because when you add a table the whole table is one shape 
                        'Find out if we have to remove for the active (first) cell first 
                        Dim i, j As Integer
                        For i = 1 To .Table.Columns.Count

                            For j = 1 To .Table.Columns(i).Cells.Count
                                Try
                                    If CBool(IsError(.Table.Columns(i).Cells(j).Selected)) = False AndAlso .Table.Columns(i).Cells(j).Selected = True Then
                                        With AddinCore.Appl.ActiveWindow.Selection.ShapeRange.Table.Columns(i).Cells(j).Shape.TextFrame.TextRange
                                            If bFirstRun Then
                                                If .ParagraphFormat.Bullet.Visible And .ParagraphFormat.Bullet.Character = My.Settings.TickCharacter Then
                                                    b = False
                                                Else
                                                    b = True
                                                End If
                                                bFirstRun = False
                                            End If
                                            'Remove or add 
                                            If Not b Then
                                                .ParagraphFormat.Bullet.Visible = False
                                            Else
                                                With .ParagraphFormat.Bullet
                                                    .Visible = MsoTriState.msoTrue
                                                    .Type = PpBulletType.ppBulletUnnumbered
                                                    .Character = My.Settings.TickCharacter
                                                    With .Font
                                                        .Color.RGB = BGR(Convert.ToInt32(My.Settings.TickColor))
                                                        .Name = My.Settings.TickFont
                                                    End With
                                                    ' An exception here is caught per cell and logged,
                                                    ' so the scan continues with the next cell.
                                                    .RelativeSize = My.Settings.TickSize
                                                End With
                                            End If
                                        End With
                                    End If
                                Catch ex As Exception
                                    CommonBL.SaveLog("ERRORLOG", LogType.LogError, ex.ToString, False)
                                End Try
                            Next
                        Next
                        'Add indent to the cell/table first 
                        oTabl = AddinCore.Appl.ActiveWindow.Selection.ShapeRange(1).Table
                        ' Ruler margins for the selected cells follow b: 10 points when ticks were
                        ' added, 0 when removed.
                        If b Then ChangeIndentForSelectedCell(oTabl, 10, 0, 1) Else ChangeIndentForSelectedCell(oTabl, 0, 0, 1)
                    ElseIf CBool(.HasTextFrame) Then
                        'Here we deal with shapes. Handled slightly differently. 
                        With AddinCore.Appl.ActiveWindow.Selection.ShapeRange
                            Dim i As Integer
                            ' Every shape with a text frame gets the first text shape's decision.
                            ' A failing RelativeSize here ends the loop through the outer Catch.
                            For i = 1 To AddinCore.Appl.ActiveWindow.Selection.ShapeRange.Count
                                If Not CBool(AddinCore.Appl.ActiveWindow.Selection.ShapeRange(i).HasTextFrame) Then Continue For
                                With AddinCore.Appl.ActiveWindow.Selection.ShapeRange(i).TextFrame.TextRange
                                    If bFirstRun Then
                                        If .ParagraphFormat.Bullet.Visible And .ParagraphFormat.Bullet.Character = My.Settings.TickCharacter Then
                                            b = False
                                        Else
                                            b = True
                                        End If
                                        bFirstRun = False
                                    End If
                                    'Remove or add 
                                    If Not b Then
                                        .ParagraphFormat.Bullet.Visible = False
                                    Else
                                        With .ParagraphFormat.Bullet
                                            .Visible = MsoTriState.msoTrue
                                            .Type = PpBulletType.ppBulletUnnumbered
                                            .Character = My.Settings.TickCharacter
                                            With .Font
                                                .Color.RGB = BGR(Convert.ToInt32(My.Settings.TickColor))
                                                .Name = My.Settings.TickFont
                                            End With
                                            .RelativeSize = My.Settings.TickSize
                                        End With
                                    End If
                                End With
                            Next
                        End With
                    End If
                End With
            Else
                CommonBL.MyMsgBox("Select the text you wish to add a tick", MsgBoxStyle.Information, "", False, False)
            End If

        Catch ex As Exception
            'Return error message 
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            ' Logged under "Get Tick" on every exit.
            CommonBL.SaveLog("Get Tick", LogType.Action, "", False)
        End Try
    End Sub


    ''' <summary>
    ''' Switch case left - X
    ''' </summary>
    Protected Friend Shared Sub ChangeCase()
        ' Advances iLastCase once per call and applies it to the selection: the whole text of each
        ' selected shape, only the selected cells of tables, or the selected text. Other selection
        ' types change nothing and leave iLastCase as it is.
        Try
            If Not CommonBL.CheckWindowIsOpen(False, False, False) Then Return
            Select Case AddinCore.Appl.ActiveWindow.Selection.Type
                Case PpSelectionType.ppSelectionShapes
                    Dim i As Integer
                    ' Mod 5 + 1 cycles 1 to 5: 0 gives 1, 4 gives 5, and 5 gives 1. The number is
                    ' passed to TextRange.ChangeCase, where PpChangeCase defines 1 to 5 as
                    ' sentence, lower, upper, title and toggle case.
                    iLastCase = iLastCase Mod 5 + 1
                    With AddinCore.Appl.ActiveWindow.Selection
                        For i = 1 To .ShapeRange.Count
                            With .ShapeRange(i)
                                'Handle tables
                                If .HasTable = True Then
                                    Dim j, k As Integer
                                    For j = 1 To .Table.Columns.Count
                                        For k = 1 To .Table.Columns(j).Cells.Count
                                            ' Only cells whose Selected flag is readable and true
                                            ' are changed. There is no per-cell Catch, so an
                                            ' exception from one cell ends the whole command.
                                            If Not CBool(IsError(.Table.Columns(j).Cells(k).Selected)) AndAlso .Table.Columns(j).Cells(k).Selected = True Then
                                                .Table.Columns(j).Cells(k).Shape.TextFrame.TextRange.ChangeCase(iLastCase)
                                            End If
                                        Next
                                    Next
                                ElseIf CBool(.HasTextFrame) Then
                                    .TextFrame.TextRange.ChangeCase(iLastCase)
                                Else
                                    ' Shown once for each selected shape that has neither a table
                                    ' nor a text frame, after earlier shapes in the loop have
                                    ' already been changed.
                                    CommonBL.MyMsgBox("Please select an object with text to change its case.", MsgBoxStyle.Information, "", False, False)
                                End If
                            End With
                        Next
                    End With
                Case PpSelectionType.ppSelectionText
                    ' Same advance as in the shape branch, so switching between selection types
                    ' still moves along one shared cycle.
                    iLastCase = iLastCase Mod 5 + 1
                    AddinCore.Appl.ActiveWindow.Selection.TextRange.ChangeCase(iLastCase)
            End Select
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            CommonBL.SaveLog("Change Case", LogType.Action, "", False)
        End Try
    End Sub


    ''' <summary>
    ''' Align text vertically
    ''' </summary>
    Protected Friend Shared Sub SetVerticalAlign(newAlign As MsoVerticalAnchor)
        ' Sets the vertical anchor of each selected shape with a text frame; under a text
        ' selection this is the shape holding the text. Table shapes are aligned through
        ' PowerPoint's own ribbon commands instead.
        Try
            Dim i As Integer

            If Not CommonBL.CheckWindowIsOpen(False, False, False) Then Return

            If AddinCore.Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionShapes Or AddinCore.Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionText Then
                With AddinCore.Appl.ActiveWindow.Selection.ShapeRange
                    For i = 1 To .Count
                        With .Item(i)
                            ' Shapes reporting a text frame are anchored directly unless they are
                            ' tables. A table shape that reports no text frame goes to the ElseIf.
                            If CBool(.HasTextFrame) Then
                                'Handle shapes
                                If Not .HasTable = True Then
                                    .TextFrame.VerticalAnchor = newAlign
                                End If
                            ElseIf CBool(.HasTable) Then
                                'handle table cells
                                Select Case newAlign
                                    ' The built-in ribbon command acts on PowerPoint's current
                                    ' cell selection, not specifically on shape i. Anchors other
                                    ' than top, middle and bottom leave tables unchanged.
                                    Case MsoVerticalAnchor.msoAnchorTop
                                        AddinCore.RunRibbonCommand("TableCellAlignTop", True, False)
                                    Case MsoVerticalAnchor.msoAnchorMiddle
                                        AddinCore.RunRibbonCommand("TableCellAlignCenterVertically", True, False)
                                    Case MsoVerticalAnchor.msoAnchorBottom
                                        AddinCore.RunRibbonCommand("TableCellAlignBottom", True, False)
                                End Select
                            End If
                        End With
                    Next
                End With
            Else
                CommonBL.MyMsgBox("Please select at least one shape, cell or paragraph to apply vertical alignment.", MsgBoxStyle.Information, "", False, False)
            End If
        Catch ex As Exception
            'Then show the reason of error 
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            CommonBL.SaveLog("Set Vertical Alignment", LogType.Action, "", False)
        End Try
    End Sub


    ''' <summary>
    ''' Recolours bold runs with the colour described by colorString, which is parsed into a
    ''' ColorDef. Under a shape selection, every selected shape except the slide title is coloured.
    ''' A text selection colours bold runs in the selected text, in a table under the cursor, or in
    ''' the whole text frame. Slide or empty selections colour all non-title shapes on each selected
    ''' slide.
    ''' </summary>
    Protected Friend Shared Sub ColorBoldText(colorString As String)
        Try
            If Not CommonBL.CheckWindowIsOpen(False, True, False) Then Return

            'Create the the color definition
            Dim coldef As New QuaveVan.Features.Colors.ColorExtensions.ColorDef(colorString)

            If AddinCore.Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionShapes Then
                'Get the slide 
                Dim sld As NetOffice.PowerPointApi.Slide = AddinCore.Appl.ActiveWindow.Selection.SlideRange(1)

                'Cycle through all the shapes in the selection
                Dim i As Integer
                For i = 1 To AddinCore.Appl.ActiveWindow.Selection.ShapeRange.Count
                    Dim oShp As NetOffice.PowerPointApi.Shape = AddinCore.Appl.ActiveWindow.Selection.ShapeRange(i)
                    ' Titles are skipped: the test passes when the slide has no title or when this
                    ' shape is not the title.
                    If Not sld.Shapes.HasTitle = True OrElse Not oShp = sld.Shapes.Title Then
                        ChangeBoldToColorShape(sld, oShp, coldef)
                    End If
                Next
            ElseIf AddinCore.Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionText Then
                Try
                    ' With characters selected, the runs are checked for bold. If none is bold,
                    ' the whole selection is bolded first so that it gets coloured; for example, a
                    ' plain selected word becomes bold and coloured. If any run is bold, only the
                    ' bold runs change.
                    If AddinCore.Appl.ActiveWindow.Selection.TextRange.Characters().Count > 0 Then
                        Dim bChanged As Boolean = False
                        For x As Integer = 1 To AddinCore.Appl.ActiveWindow.Selection.TextRange.Runs().Count
                            If CBool(AddinCore.Appl.ActiveWindow.Selection.TextRange.Runs(x).Font.Bold) = True Then
                                bChanged = True
                                Exit For
                            End If
                        Next
                        If bChanged = False Then
                            AddinCore.Appl.ActiveWindow.Selection.TextRange.Font.Bold = MsoTriState.msoTrue
                        End If
                        ChangeBoldToColorTextRange(AddinCore.Appl.ActiveWindow.Selection.TextRange, coldef)
                    ElseIf CBool(AddinCore.Appl.ActiveWindow.Selection.ShapeRange.HasTable) = True Then
                        ChangeBoldToColorShape(AddinCore.Appl.ActiveWindow.Selection.SlideRange(1), AddinCore.Appl.ActiveWindow.Selection.ShapeRange(1), coldef)
                    Else
                        ' Otherwise the shape holding the cursor has its whole text frame
                        ' recoloured. The fill-versus-colour check used for shapes is not applied
                        ' here.
                        ChangeBoldToColorTextRange(AddinCore.Appl.ActiveWindow.Selection.ShapeRange.TextFrame.TextRange, coldef)
                    End If
                Catch ex As Exception
                    CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
                End Try
            ElseIf AddinCore.Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionSlides OrElse AddinCore.Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionNone Then
                'Change all in Slides 
                'Get the slide 
                Dim i, n As Integer
                For i = 1 To AddinCore.Appl.ActiveWindow.Selection.SlideRange.Count
                    ' Walks all shapes on every selected slide, skipping each slide's title, and
                    ' colours them through the same shape routine.
                    For n = 1 To AddinCore.Appl.ActiveWindow.Selection.SlideRange(i).Shapes.Count
                        Dim oShp As NetOffice.PowerPointApi.Shape = AddinCore.Appl.ActiveWindow.Selection.SlideRange(i).Shapes.Item(n)
                        If Not AddinCore.Appl.ActiveWindow.Selection.SlideRange(i).Shapes.HasTitle = True OrElse Not oShp = AddinCore.Appl.ActiveWindow.Selection.SlideRange(i).Shapes.Title Then
                            ChangeBoldToColorShape(AddinCore.Appl.ActiveWindow.Selection.SlideRange(i), oShp, coldef)
                        End If
                    Next
                Next
            End If

            ' Under Option Compare Text, a colour string that differs only in case is not stored
            ' again. A real change is stored and the ColorBoldText ribbon control is invalidated
            ' so it refreshes.
            If Not My.Settings.ColourBoldTextLast = colorString Then
                My.Settings.ColourBoldTextLast = colorString
                PTRibbon.InvalidateControlWrapper("ColorBoldText")
            End If


        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            CommonBL.SaveLog("Color Bold Text", LogType.Action, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Returns False when the target colour exactly equals what lies behind the text, so the colour
    ''' is not applied there. That covers a solid or background-type fill whose fore colour matches,
    ''' and a pattern whose fore and back colours both match. It also covers a shape with no visible
    ''' fill on a solid slide background that matches. Each case needs a transparency of 0.1 or
    ''' less. Anything else, including colours one unit apart, returns True.
    ''' </summary>
    Private Shared Function DifferentColorTextAndBackground(sld As NetOffice.PowerPointApi.Slide, oshp As NetOffice.PowerPointApi.Shape, colordef As QuaveVan.Features.Colors.ColorExtensions.ColorDef) As Boolean
        ' Uses the same choice of colordef.RGB or colordef.BGR as curCol in
        ' ChangeBoldToColorTextRange, compared against Office RGB values.
        Dim iRGB As Integer = If(colordef.ThemeColorSchemeIndex > 0, colordef.RGB, colordef.BGR)
        If oshp.Fill.Visible = True AndAlso oshp.Fill.Type = MsoFillType.msoFillSolid AndAlso oshp.Fill.ForeColor.RGB = iRGB AndAlso oshp.Fill.Transparency <= 0.1 Then
            Return False
        ElseIf oshp.Fill.Visible = True AndAlso oshp.Fill.Type = MsoFillType.msoFillBackground AndAlso oshp.Fill.ForeColor.RGB = iRGB AndAlso oshp.Fill.Transparency <= 0.1 Then
            Return False
        ElseIf oshp.Fill.Visible = True AndAlso oshp.Fill.Type = MsoFillType.msoFillPatterned AndAlso oshp.Fill.BackColor.RGB = iRGB AndAlso oshp.Fill.ForeColor.RGB = iRGB AndAlso oshp.Fill.Transparency <= 0.1 Then
            Return False
        ElseIf CBool(oshp.Fill.Visible) = False AndAlso sld.Background.Fill.Type = MsoFillType.msoFillSolid AndAlso sld.Background.Fill.ForeColor.RGB = iRGB AndAlso sld.Background.Fill.Transparency <= 0.1 Then
            Return False
        End If
        Return True
    End Function


    ''' <summary>
    ''' Passes one shape on to ChangeBoldToColorTextRange. Groups recurse into each member, tables
    ''' colour qualifying cells checked against each cell's own fill, and text shapes with text are
    ''' coloured when their fill does not match. Every exception is swallowed, so a failing shape is
    ''' left unchanged and the caller continues.
    ''' </summary>
    Private Shared Sub ChangeBoldToColorShape(sld As NetOffice.PowerPointApi.Slide, oShp As NetOffice.PowerPointApi.Shape, colordef As QuaveVan.Features.Colors.ColorExtensions.ColorDef)
        Try
            'If shape is a group do recursion
            If oShp.Type = MsoShapeType.msoGroup AndAlso oShp.GroupItems.Count > 0 Then
                ' Members are processed with the group's slide, so an unfilled member is compared
                ' against that slide's background; nested groups recurse further.
                For x As Integer = 1 To oShp.GroupItems.Count
                    ChangeBoldToColorShape(sld, oShp.GroupItems(x), colordef)
                Next
            ElseIf oShp.HasTable = True Then
                'Handle tables
                Dim i, j As Integer
                'Cycle through cells
                For i = 1 To oShp.Table.Columns.Count
                    For j = 1 To oShp.Table.Columns(i).Cells.Count
                        If Not CBool(IsError(oShp.Table.Columns(i).Cells(j).Selected)) Then
                            ' A cell qualifies when it is selected, or when the selection is
                            ' slides or none, or when a text selection holds no characters. In the
                            ' latter cases every readable cell is coloured.
                            If oShp.Table.Columns(i).Cells(j).Selected OrElse
                               AddinCore.Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionNone OrElse
                               AddinCore.Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionSlides OrElse
                               (AddinCore.Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionText AndAlso
                               AddinCore.Appl.ActiveWindow.Selection.TextRange.Characters().Count = 0) Then
                                'Check wether the fill color and the selected font color aren't close 
                                If DifferentColorTextAndBackground(sld, oShp.Table.Columns(i).Cells(j).Shape, colordef) Then ChangeBoldToColorTextRange(oShp.Table.Columns(i).Cells(j).Shape.TextFrame.TextRange, colordef)
                            End If
                        End If
                    Next
                Next
            ElseIf CBool(oShp.HasTextFrame) AndAlso CBool(oShp.TextFrame.HasText) AndAlso DifferentColorTextAndBackground(sld, oShp, colordef) Then
                ChangeBoldToColorTextRange(oShp.TextFrame.TextRange, colordef)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Colours each bold run of tr. A theme index above 0 sets ObjectThemeColor, so the run follows
    ''' the theme; otherwise the RGB value is set. Non-bold runs keep their colour, a Nothing range
    ''' does nothing, and exceptions are swallowed.
    ''' </summary>
    Private Shared Sub ChangeBoldToColorTextRange(tr As NetOffice.PowerPointApi.TextRange, colordef As QuaveVan.Features.Colors.ColorExtensions.ColorDef)
        Try
            Dim curCol As Integer = If(colordef.ThemeColorSchemeIndex > 0, colordef.RGB, colordef.BGR)
            If tr IsNot Nothing Then
                ' Runs are visited from last to first, so a recoloured run merging with a
                ' neighbour cannot shift the indices of runs not yet visited.
                With tr
                    'Loop backwards 
                    For x As Long = .Runs().Count To 1 Step -1
                        'Set to color
                        If CBool(.Runs(x).Font.Bold) = True Then
                            If colordef.ThemeColorSchemeIndex > 0 Then
                                .Runs(x).Font.Color.ObjectThemeColor = colordef.ThemeColorSchemeIndex
                            Else
                                .Runs(x).Font.Color.RGB = curCol
                            End If
                        End If
                    Next
                End With
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Changes indents for selected cell of the pTable.
    ''' </summary>
    Protected Friend Shared Sub ChangeIndentForSelectedCell(oTabl As NetOffice.PowerPointApi.Table, pLeftMargin As Single, pFirstMargin As Single, Optional level As Integer = 1)
        ' Records whether a space was inserted into the current empty cell, so it can be removed
        ' again after the ruler change.
        Dim FillerText As Boolean
        ' For each selected, readable cell of oTabl, sets the text's indent level and that ruler
        ' level's left and first-line margins in points. For example, (10, 0, 1) puts level 1 at a
        ' 10-point left margin. Errors inside a cell are swallowed and the next cell is tried;
        ' only a failure outside the cell loop is logged.
        Try
            Dim i, j As Integer
            For i = 1 To oTabl.Columns.Count
                For j = 1 To oTabl.Columns(i).Cells.Count
                    Try
                        'We can check if there is an error by seeing if it doesn't know if the cell is selected
                        If Not CBool(IsError(oTabl.Columns(i).Cells(j).Selected)) AndAlso CBool(oTabl.Columns(i).Cells(j).Selected) Then
                            ' Due to PPT idiosyncracies, fill blank cell with invisible text
                            If oTabl.Columns(i).Cells(j).Shape.TextFrame.TextRange.Text = "" Then
                                ' An empty cell briefly gets a single space so the indent and
                                ' ruler settings have text to apply to; the space is cleared again
                                ' below.
                                oTabl.Columns(i).Cells(j).Shape.TextFrame.TextRange.Text = " "
                                FillerText = True
                            Else
                                FillerText = False
                            End If

                            'Adjust the ruler
                            With oTabl.Columns(i).Cells(j).Shape.TextFrame
                                ' The indent level is set before the ruler level of the same
                                ' number, so the margins written are the ones this text uses.
                                .TextRange.IndentLevel = level
                                .Ruler.Levels(level).LeftMargin = pLeftMargin
                                .Ruler.Levels(level).FirstMargin = pFirstMargin
                            End With

                            'Remove filler text
                            If FillerText Then
                                ' Only the inserted filler is cleared; a cell that already held
                                ' text keeps it.
                                oTabl.Columns(i).Cells(j).Shape.TextFrame.TextRange.Text = ""
                            End If

                        End If
                    Catch ex As Exception
                    End Try
                Next
            Next
        Catch ex As Exception
            'Return error message 
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' Packs a Color with red in the low byte, as Office expects: R + 256·G + 65536·B. For example,
    ''' R=255, G=128, B=0 gives 33023 (&amp;H0080FF). Alpha is dropped.
    ''' </summary>
    Protected Friend Shared Function BGR(color As Color) As Integer
        Return CInt(color.R + (256 * color.G) + (65536 * color.B))
    End Function

    ''' <summary>
    ''' Swaps the red and blue bytes of a packed colour and drops the top (alpha) byte, so applying
    ''' it twice gives back the original 24 bits.
    ''' </summary>
    Protected Friend Shared Function BGR(ARGB As Integer) As Integer
        Dim newColor As Integer = ARGB And &HFFFFFF
        ' Worked example: &HFFFF8000 masks to &HFF8000, which gives B=0, G=128 and R=255, and a
        ' result of 255 + 128·256 = 33023.
        Dim B As Integer = (newColor And 255L)
        ' The / operator is floating-point division, but the masks leave exact multiples of 256
        ' and 65536, so each quotient is a whole number before it becomes an Integer.
        Dim G As Integer = ((newColor And 65280L) / 256)
        Dim R As Integer = (newColor And 16711680) / 65536
        Return R + (G * 256) + (B * 65536)
    End Function

End Class
