Option Compare Text

Imports System.Runtime.InteropServices
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums

''' <summary>
''' Mirrors slide layouts from left to right (for right-to-left languages), and moves the selection
''' to a neighbouring shape.
''' </summary>
<ComVisible(False)>
Public NotInheritable Class SlideFlip

    Public Enum FlipType
        ShapeLocation
        ImageDirection
        TextDirection
    End Enum

    Public Enum Direction
        Up
        Down
        Left
        Right
    End Enum

    ''' <summary>
    ''' Flips the selected shapes, or every shape of the selected slides: their places across the
    ''' slide, the pictures (mirrored) or the text direction. With all, a location flip also mirrors
    ''' the pictures and turns the text direction.
    ''' </summary>
    Public Shared Sub Flip(type As FlipType, all As Boolean)
        Dim shapes As New List(Of Shape)
        Try
            Dim sel = AddinCore.Appl.ActiveWindow.Selection
            If sel.Type = PpSelectionType.ppSelectionShapes OrElse sel.Type = PpSelectionType.ppSelectionText Then
                ' Shapes or text selected takes the selected shapes. Selected slides take all
                ' their shapes. If reading the selection fails, the list stays empty and the
                ' message below is shown.
                shapes.AddRange(sel.ShapeRange.Cast(Of Shape))
            ElseIf sel.Type = PpSelectionType.ppSelectionSlides Then
                For Each sld As Slide In sel.SlideRange
                    shapes.AddRange(sld.Shapes.Cast(Of Shape))
                Next
            End If
        Catch ex As Exception
            SaveLog("ERROR", LogType.ShapeTools, ex.ToString, False)
        End Try
        If shapes.Count = 0 Then
            MyMsgBox("Please select the slides or shapes to flip", MsgBoxStyle.Information)
            Exit Sub
        End If
        If My.Settings.showSlideFlipThinkCellWarning AndAlso shapes.Any(Function(s) s.IsThinkCellObject()) Then
            Dim showAgain As Boolean = True
            MyMsgBox("think-cell objects are moved but not mirrored; please check them after the flip.", MsgBoxStyle.Information, "Flip", True, showAgain)
            ' Unticking "show again" in the message turns the warning off and saves the settings.
            If Not showAgain Then
                My.Settings.showSlideFlipThinkCellWarning = False
                SaveMySettings(False)
            End If
        End If
        Dim slideWidth = AddinCore.Appl.ActivePresentation.PageSetup.SlideWidth
        For Each shp In shapes
            ' Mirrors the horizontal position. Example: slide width 960, Left 100 and Width 200
            ' give Left 660, so the right edge lands 100 points from the right side.
            If type = FlipType.ShapeLocation Then shp.Left = slideWidth - shp.Left - shp.Width
            If type = FlipType.ImageDirection OrElse all Then MirrorImage(shp)
            If type = FlipType.TextDirection OrElse all Then FlipText(shp)
        Next
        SaveLog("Slide Flip " & type.ToString, LogType.Action, "", False)
    End Sub

    Private Shared Sub MirrorImage(shp As Shape)
        ' Only pictures are mirrored; all other shape types are left as they are.
        If shp.Type = MsoShapeType.msoPicture Then shp.Flip(MsoFlipCmd.msoFlipHorizontal)
    End Sub

    ''' <summary>Turns each paragraph's direction and swaps its left/right alignment.</summary>
    Private Const LeftToRight As PpDirection = CType(1, PpDirection) ' ppDirectionLeftToRight

    ''' <summary>
    ''' Shapes without text are skipped. Every paragraph that is not right-to-left becomes
    ''' right-to-left, and right-to-left becomes left-to-right. Left and right alignment swap, while
    ''' centred or justified text is left alone.
    ''' </summary>
    Private Shared Sub FlipText(shp As Shape)
        Try
            If shp.HasTextFrame <> MsoTriState.msoTrue OrElse shp.TextFrame.HasText <> MsoTriState.msoTrue Then Exit Sub
            With shp.TextFrame.TextRange
                For i As Integer = 1 To .Paragraphs.Count
                    With .Paragraphs(i).ParagraphFormat
                        .TextDirection = If(.TextDirection = PpDirection.ppDirectionRightToLeft, LeftToRight, PpDirection.ppDirectionRightToLeft)
                        If .Alignment = PpParagraphAlignment.ppAlignLeft Then
                            .Alignment = PpParagraphAlignment.ppAlignRight
                        ElseIf .Alignment = PpParagraphAlignment.ppAlignRight Then
                            .Alignment = PpParagraphAlignment.ppAlignLeft
                        End If
                    End With
                Next
            End With
        Catch ex As Exception
            SaveLog("ERROR", LogType.ShapeTools, ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' Selects the nearest shape on the given side of the selected shape (the last one of several):
    ''' the distance along that side counts once, the offset across it twice.
    ''' </summary>
    Public Shared Sub SelectRelativeShape(towards As Direction)
        Dim current As Shape
        Try
            ' An empty selection or one without shapes throws here, which shows the message
            ' instead.
            current = AddinCore.Appl.ActiveWindow.Selection.ShapeRange.Cast(Of Shape).Last
        Catch ex As Exception
            MyMsgBox("Please select a shape first", MsgBoxStyle.Information)
            Exit Sub
        End Try
        Dim cx = current.Left + current.Width / 2, cy = current.Top + current.Height / 2
        Dim best As Shape = Nothing
        Dim bestScore As Single = Single.MaxValue
        For Each shp As Shape In CType(AddinCore.Appl.ActiveWindow.View.Slide, Slide).Shapes
            ' The current shape and hidden shapes are never candidates.
            If shp.Id = current.Id OrElse shp.Visible <> MsoTriState.msoTrue Then Continue For
            Dim dx = shp.Left + shp.Width / 2 - cx, dy = shp.Top + shp.Height / 2 - cy
            Dim along, across As Single
            Select Case towards
                Case Direction.Up : along = -dy : across = dx
                Case Direction.Down : along = dy : across = dx
                Case Direction.Left : along = -dx : across = dy
                Case Else : along = dx : across = dy
            End Select
            ' Only shapes strictly ahead in the chosen direction count (along > 0). Example,
            ' towards Right: dx 100, dy 30 scores 160 and beats dx 50, dy 80 at 210. On equal
            ' scores the first shape found wins.
            Dim score = along + 2 * Math.Abs(across)
            If along > 0 AndAlso score < bestScore Then best = shp : bestScore = score
        Next
        ' With no candidate the selection stays unchanged.
        If best IsNot Nothing Then best.Select()
    End Sub

    ''' <summary>True when a right-to-left input language (Arabic, Hebrew, ...) is installed.</summary>
    Public Shared Function CheckForRightToLeftLanguage() As Boolean
        Try
            For Each language As InputLanguage In InputLanguage.InstalledInputLanguages
                ' Any single installed right-to-left input language is enough. Errors are logged
                ' and give False.
                If language.Culture.TextInfo.IsRightToLeft Then Return True
            Next
        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
        Return False
    End Function

End Class
