' Dialog that resizes the current PowerPoint selection by a percentage, with a live preview.
' SetSelection runs first: it stores the selection in the shared CoreShapeTools fields, records
' the original bounds, and tags each selected shape with its height, width and font size. Every
' change to numScale or the radio buttons calls Preview, which rescales from those stored
' originals, so repeated previews never compound. CloseAction does a final Preview that saves the
' value, removes the tags, clears the shared fields and closes. lastValueUsed is Shared, so the
' last confirmed percentage carries over to the next dialog.
Option Compare Text

Imports System.Runtime.InteropServices
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums
<ComVisible(False)>
Partial Public Class Rescale
    Inherits Common.DefaultDialog

    ''' <summary>
    ''' Shared across dialog instances; it is only updated by a Preview with saveValue set, so
    ''' values tried during a preview are not remembered.
    ''' </summary>
    Private Shared lastValueUsed As Integer = 100
    ''' <summary>
    ''' Bounds captured by SetSelection for either the whole ShapeRange or the single text-owning
    ''' shape; Preview multiplies these, not the current size.
    ''' </summary>
    Private originalHeight, originalWidth As Single
    Protected Friend _application As NetOffice.PowerPointApi.Application

    Public Sub New(application As NetOffice.PowerPointApi.Application)
        MyBase.New()
        Me.InitializeComponent()
        Me._application = application
    End Sub


    ''' <summary>
    ''' Assigning numScale.Value raises ValueChanged, which previews the new scale before
    ''' CloseAction commits it; any failure is swallowed silently.
    ''' </summary>
    Public Sub SilentScale(newScale As Decimal)
        Try
            Me.numScale.Value = newScale
            CloseAction()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        CloseAction()

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) _
        Handles btnCancel.Click
        ' Rescaling is always done from the tagged originals, so previewing at 100 puts sizes and
        ' fonts back before the close.
        Me.numScale.Value = 100
        Me.rbSeparately.Checked = True
        CloseAction()
    End Sub

    Public Sub CloseAction()
        Try
            ' Final pass with saveValue True; this is also the only point where a slide selection
            ' is actually resized.
            Me.Preview(True)
            If ShapeTaskpane.BL.CoreShapeTools.oSelection IsNot Nothing Then
                ' Tags must be removed before the shared selection is cleared, or the PP_ tags
                ' would stay saved on the shapes.
                Me.TagSelectedShapes(ShapeTaskpane.BL.CoreShapeTools.oSelection, False)
                If ShapeTaskpane.BL.CoreShapeTools.grouped Then
                    ShapeTaskpane.BL.CoreShapeTools.oSelection.Ungroup()
                    ShapeTaskpane.BL.CoreShapeTools.grouped = False
                End If
                ' Clearing the shared fields stops a later Preview from acting on a selection that
                ' this dialog no longer owns.
                ShapeTaskpane.BL.CoreShapeTools.oSelection = Nothing
            Else
                ShapeTaskpane.BL.CoreShapeTools.oSelectionShape = Nothing
                ShapeTaskpane.BL.CoreShapeTools.slideSelection = Nothing
            End If
            Me.Close()
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

    Private Sub rbSeparately_CheckedChanged(sender As Object, e As EventArgs) _
        Handles rbSeparately.CheckedChanged
        Me.Preview()

    End Sub

    Private Sub rbGroup_CheckedChanged(sender As Object, e As EventArgs) _
        Handles rbGroup.CheckedChanged
        Me.Preview()

    End Sub

    Private Sub numScale_ValueChanged(sender As Object, e As EventArgs) _
        Handles numScale.ValueChanged
        Me.Preview()

    End Sub

    ''' <summary>
    ''' Must succeed before Preview can do anything. It resets grouped, fills one of the three
    ''' shared selection fields, and returns False after showing a message when a table is involved
    ''' or nothing is selected.
    ''' </summary>
    Friend Function SetSelection() As Boolean
        Try
            ShapeTaskpane.BL.CoreShapeTools.grouped = False
            With Me._application.ActiveWindow.Selection
                Select Case .Type
                    Case PpSelectionType.ppSelectionText
                        If .ShapeRange.HasTable = MsoTriState.msoTrue Then
                            CommonBL.MyMsgBox("Please select the text or image shape(s) you want to resize", MsgBoxStyle.Information, "", False, False)
                            Return False
                        End If
                        ' The text selection is resolved up through its parents to the Shape that
                        ' owns the text, so the text path scales that one shape.
                        ShapeTaskpane.BL.CoreShapeTools.oSelectionShape = .TextRange.Parent.parent
                    Case PpSelectionType.ppSelectionShapes
                        ' HasTable is anything other than msoFalse when the range is all tables or
                        ' mixed, so any table in the range rejects the whole selection.
                        If .ShapeRange.Count = 0 OrElse .ShapeRange.HasTable <> MsoTriState.msoFalse Then
                            CommonBL.MyMsgBox("Please select the shape(s) you want to resize", MsgBoxStyle.Information, "", False, False)
                            Return False
                        End If
                        ShapeTaskpane.BL.CoreShapeTools.oSelection = .ShapeRange
                    Case PpSelectionType.ppSelectionSlides
                        ShapeTaskpane.BL.CoreShapeTools.slideSelection = .SlideRange
                    Case PpSelectionType.ppSelectionNone
                End Select

                ' Slide and empty selections need no stored originals; for an empty selection
                ' Preview then finds no target and does nothing.
                If .Type = PpSelectionType.ppSelectionSlides OrElse .Type = PpSelectionType _
                    .ppSelectionNone Then
                    Return True
                Else
                    If ShapeTaskpane.BL.CoreShapeTools.oSelection IsNot Nothing Then
                        ' Tagging happens here, once, so every later preview can rescale from the
                        ' same baseline.
                        Me.TagSelectedShapes(ShapeTaskpane.BL.CoreShapeTools.oSelection, True)
                        originalHeight = ShapeTaskpane.BL.CoreShapeTools.oSelection.Height
                        originalWidth = ShapeTaskpane.BL.CoreShapeTools.oSelection.Width
                    Else
                        originalHeight = ShapeTaskpane.BL.CoreShapeTools.oSelectionShape.Height
                        originalWidth = ShapeTaskpane.BL.CoreShapeTools.oSelectionShape.Width
                    End If

                    Return True
                End If
            End With
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Chooses its target in a fixed order: ShapeRange first, then the single text shape, then
    ''' slides. saveValue is True only from CloseAction.
    ''' </summary>
    Public Sub Preview(Optional ByVal saveValue As Boolean = False)
        Dim sameSizes As Boolean = False

        Try

            ' Keeps the factor between 0.01 and 10; a value of 0 would set zero sizes and font
            ' sizes.
            If numScale.Value < 1 Then
                numScale.Value = 1
            ElseIf numScale.Value > 1000 Then
                numScale.Value = 1000
            End If

            If ShapeTaskpane.BL.CoreShapeTools.oSelection IsNot Nothing Then
                With ShapeTaskpane.BL.CoreShapeTools.oSelection
                    Dim Allsame = rbGroup.Checked And .Count > 1
                    ' A single shape has its bounds set straight from originalHeight and
                    ' originalWidth (for example, 200 at 150% gives 300). Its fonts are then
                    ' scaled with changeSize False, so its size is not set a second time from the
                    ' tags.
                    If .Count = 1 Then
                        If originalHeight > 0 Then
                            .Height = originalHeight * CSng(numScale.Value) / 100
                        End If
                        If originalWidth > 0 Then
                            .Width = originalWidth * CSng(numScale.Value) / 100
                        End If

                        Me.ResizeSelectedShapes(ShapeTaskpane.BL.CoreShapeTools.oSelection, _
                                                CSng(numScale.Value / 100), _
                                                False)

                        If saveValue Then
                            lastValueUsed = CInt(numScale.Value)
                        End If
                    Else
                        ' With several shapes, each shape and group member is resized from its own
                        ' tags rather than the range bounds, so each keeps its own position.
                        Me.ResizeSelectedShapes(ShapeTaskpane.BL.CoreShapeTools.oSelection, _
                                                CSng(numScale.Value / 100), _
                                                True)
                        If saveValue Then
                            lastValueUsed = CInt(numScale.Value)
                        End If
                    End If
                End With
            ElseIf ShapeTaskpane.BL.CoreShapeTools.oSelectionShape IsNot Nothing Then
                With ShapeTaskpane.BL.CoreShapeTools.oSelectionShape
                    If originalHeight > 0 Then
                        .Height = originalHeight * CSng(numScale.Value) / 100
                    End If
                    If originalWidth > 0 Then
                        .Width = originalWidth * CSng(numScale.Value) / 100
                    End If

                    Me.ResizeSelectedShape(ShapeTaskpane.BL.CoreShapeTools.oSelectionShape, _
                                           CSng(numScale.Value / 100), _
                                           False)

                    If saveValue Then
                        lastValueUsed = CInt(numScale.Value)
                    End If
                End With

            ElseIf ShapeTaskpane.BL.CoreShapeTools.slideSelection IsNot Nothing Then

                ' Slides are scaled only on commit, and from their current sizes, because these
                ' shapes carry no tags; lastValueUsed is not updated on this path.
                If saveValue = True Then
                    For Each sl As Slide In ShapeTaskpane.BL.CoreShapeTools.slideSelection
                        For Each sh As Shape In sl.Shapes
                            If sh.Type <> NetOffice.OfficeApi.Enums.MsoShapeType.msoPlaceholder Then
                                Dim shapeCoord = sh.Location
                                If sh.Height > 0 Then
                                    sh.Height *= numScale.Value / 100
                                End If
                                If sh.Width > 0 Then
                                    sh.Width *= numScale.Value / 100
                                End If
                                ' The new position offsets the shape by half the difference from
                                ' shapeCoord's size. With a shapeCoord width of 100 at left 50 and
                                ' a new width of 50, Left becomes 50 + 25 = 75.
                                sh.Top = shapeCoord.Top + ((shapeCoord.Height - sh.Height) / 2)
                                sh.Left = shapeCoord.Left + ((shapeCoord.Width - sh.Width) / 2)
                            End If

                        Next
                    Next
                End If

            End If
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the 1-based COM indexes. Members of a group are tagged as well as the group itself, but
    ''' only one level deep.
    ''' </summary>
    Public Sub TagSelectedShapes(ByVal shapes As ShapeRange, ByVal tag As Boolean)
        'tag is a boolean that tells the sub to add tags (true) or remove them (false)
        Dim totalShapes As Integer = shapes.Count
        For i As Integer = 1 To totalShapes
            If tag = True Then
                Me.TagShape(shapes(i))
            Else
                Me.UnTagShape(shapes(i))
            End If

            If shapes(i).Type = MsoShapeType.msoGroup Then
                Dim totalGroupedShapes As Integer = shapes(i).GroupItems.Count
                For j As Integer = 1 To totalGroupedShapes
                    If tag = True Then
                        Me.TagShape(shapes(i).GroupItems(j))
                    Else
                        Me.UnTagShape(shapes(i).GroupItems(j))
                    End If
                Next
            End If
        Next

    End Sub

    ''' <summary>
    ''' Visits the same shapes that TagSelectedShapes tagged, so each one finds its own stored
    ''' values.
    ''' </summary>
    Public Sub ResizeSelectedShapes(ByVal shapes As ShapeRange, ByVal scale As Single, ByVal changeSize As Boolean)
        Dim totalShapes As Integer = shapes.Count
        For i As Integer = 1 To totalShapes
            Me.ScaleUsingShapeTag(shapes(i), scale, changeSize)

            If shapes(i).Type = MsoShapeType.msoGroup Then
                Dim totalGroupedShapes As Integer = shapes(i).GroupItems.Count
                For j As Integer = 1 To totalGroupedShapes
                    Me.ScaleUsingShapeTag(shapes(i).GroupItems(j), scale, changeSize)
                Next
            End If

        Next

    End Sub

    Public Sub ResizeSelectedShape(ByVal selShape As Shape, ByVal scale As Single, ByVal changeSize As Boolean)
        Me.ScaleUsingShapeTag(selShape, scale, changeSize)

        If selShape.Type = MsoShapeType.msoGroup Then
            Dim totalGroupedShapes As Integer = selShape.GroupItems.Count
            For j As Integer = 1 To totalGroupedShapes
                Me.ScaleUsingShapeTag(selShape.GroupItems(j), scale, changeSize)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Values are stored as strings in the shape's Tags, so they stay on the shape until UnTagShape
    ''' deletes them.
    ''' </summary>
    Public Sub TagShape(ByVal sh As Shape)
        sh.Tags.Add("PP_HEIGHT", CStr(sh.Height))
        sh.Tags.Add("PP_WIDTH", CStr(sh.Width))
        If sh.HasTextFrame = MsoTriState.msoTrue Then
            sh.Tags.Add("PP_FONTSIZE", CStr(sh.TextFrame.TextRange.Font.Size))
        End If
    End Sub

    Public Sub UnTagShape(ByVal sh As Shape)
        sh.Tags.Delete("PP_HEIGHT")
        sh.Tags.Delete("PP_WIDTH")
        sh.Tags.Delete("PP_FONTSIZE")
    End Sub

    ''' <summary>
    ''' Uses scale as a factor, not a percentage (0.5 halves the size). A shape with no tags is left
    ''' untouched.
    ''' </summary>
    Public Sub ScaleUsingShapeTag(ByVal sh As Shape, ByVal scale As Single, ByVal changeSize As Boolean)
        If sh.Tags.Count > 0 Then
            If changeSize = True Then 'for single shapes, if we get to 0-10% in the height/width, ppt will get stuck
                'so that autosizing text shapes won't become too thin
                If CSng(sh.Tags("PP_HEIGHT")) > 1 Then sh.Height = CSng(sh.Tags("PP_HEIGHT")) * scale
                If CSng(sh.Tags("PP_WIDTH")) > 1 Then sh.Width = CSng(sh.Tags("PP_WIDTH")) * scale
            End If
            ' Shapes tagged without a text frame have no PP_FONTSIZE, and the empty check skips
            ' the font step for them.
            If sh.Tags("PP_FONTSIZE") <> "" Then
                If CSng(sh.Tags("PP_FONTSIZE")) > 0 Then
                    If sh.HasTextFrame = MsoTriState.msoTrue Then
                        If sh.TextFrame.HasText = MsoTriState.msoTrue Then
                            ' Scaled font sizes have a floor of 1 point: a 10 pt font at 5% would
                            ' be 0.5, so it is set to 1.
                            If CSng(sh.Tags("PP_FONTSIZE")) * scale > 1 Then
                                sh.TextFrame.TextRange.Font.Size = CSng(sh.Tags("PP_FONTSIZE")) * scale
                            Else
                                sh.TextFrame.TextRange.Font.Size = 1

                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub Rescale_Load(sender As Object, e As EventArgs) _
        Handles MyBase.Load
        ' Starts the dialog at the last confirmed percentage, or 100 on the first use.
        numScale.Value = lastValueUsed
        ' Highlights the first three characters so that typing replaces a value such as 100.
        numScale.Select(0, 3)
    End Sub
End Class
