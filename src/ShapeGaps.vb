' Evens out the spacing between the shapes selected in the PowerPoint window, stacking them top to
' bottom or left to right in their original order. SetGaps captures each shape's starting
' geometry, lays the shapes out once and shows the dialog modally. Each later change to the gap
' value or the resize option restores that captured geometry and lays out again, so changes never
' compound. Cancel writes the captured geometry back, while OK leaves the result in place. By
' default each layout stores the gap and resize option in the user settings, and the constructor
' reads them back.
Option Explicit On
Imports System.Runtime.InteropServices
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi

''' <summary>
''' ShapesToGap and StartingShapeRange are parallel lists: index i of one holds a shape and index i
''' of the other holds that shape's geometry at capture time. The sort order values index into both.
''' </summary>
<ComVisible(False)>
Public Class ShapeGaps
    Inherits Common.DefaultDialog
    ''' <summary>
    ''' Horizontal runs SetSameGapsHorizontal, and any other value runs the vertical pass.
    ''' </summary>
    <ComVisible(False)>
    Public Enum Mode
        Vertical
        Horizontal
    End Enum
    ''' <summary>
    ''' The integer value of each member is what SetGapLastGapMode stores, so reordering the members
    ''' changes how saved settings are read back.
    ''' </summary>
    <ComVisible(False)>
    Public Enum ResizeMode
        ChangeShapeSize
        EqualShapeSize
        ChangeGapSize
    End Enum

    <ComVisible(False)>
    Public Structure Rect
        Public Top As Single
        Public Left As Single
        Public Height As Single
        Public Width As Single
    End Structure

    ''' <summary>
    ''' Passing useSettingsGap as False keeps the designer's gap value but still restores the saved
    ''' resize mode.
    ''' </summary>
    Public Sub New(Optional useSettingsGap As Boolean = True)

        ' This call is required by the designer.
        InitializeComponent()

        ' Initialised is still False here, so setting Gap or ResizeShapes fires no relayout
        ' through the change handlers, and this UpdateLayout call returns at once.
        If Gap = My.Settings.SetGapLastGapValue AndAlso CInt(Me.ResizeShapes) = My.Settings.SetGapLastGapMode Then
            UpdateLayout()
        Else
            If useSettingsGap Then
                Gap = My.Settings.SetGapLastGapValue
            End If
            Me.ResizeShapes = CType(My.Settings.SetGapLastGapMode, ResizeMode)
        End If
        
        ' From here on, control changes trigger a relayout.
        Initialised = True
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' The value is held by the numeric control, so setting a value outside its Minimum and Maximum
    ''' raises an error.
    ''' </summary>
    Public Property Gap As Single
        Get
            Return CSng(Me.nudGap.Value)
        End Get
        Set(value As Single)
            Me.nudGap.Value = CDec(value)
        End Set
    End Property

    ''' <summary>
    ''' This is captured by SaveStartingPositions, and both layout passes exit while it is Nothing.
    ''' </summary>
    Protected friend SelectedShapeRange As ShapeRange
    Protected Friend ActiveMode As Mode
    ''' <summary>
    ''' This holds the geometry at capture time, in the same order as ShapesToGap.
    ''' </summary>
    Private ReadOnly StartingShapeRange As New Collections.Generic.List(Of ShapeExtensions.RectangleSingle)
    Private ReadOnly ShapesToGap As New Collections.Generic.List(Of Shape)
    ''' <summary>
    ''' This flag keeps the change handlers and UpdateLayout inactive until construction finishes.
    ''' </summary>
    Protected friend Initialised As Boolean = False
    ''' <summary>
    ''' When True, the layout passes compute Gap from the current spread instead of using the
    ''' entered value.
    ''' </summary>
    Protected friend AutoGapDistribute As Boolean = False
    Private _resizeShapes As ResizeMode

    ''' <summary>
    ''' The setter also checks the matching radio button, whereas the click handlers write
    ''' _resizeShapes directly so they don't re-check their own button.
    ''' </summary>
    Public Property ResizeShapes As ResizeMode
        Get
            Return Me._resizeShapes
        End Get
        Set(value As ResizeMode)
            Me._resizeShapes = value
            Select Case value
                Case ResizeMode.ChangeShapeSize
                    Me.rbChangeShapeSize.Checked = True
                Case ResizeMode.EqualShapeSize
                    Me.rbEqualShapeSize.Checked = True
                Case ResizeMode.ChangeGapSize
                    Me.rbChangeGapSize.Checked = True
            End Select
        End Set
    End Property

    ''' <summary>
    ''' This only hides the dialog, leaving the last layout on the slide.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.Hide()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' This writes back the geometry captured before the dialog opened, undoing every layout
        ' change.
        Me.RestoreStartingPositions()
    End Sub

    ''' <summary>
    ''' Geometry must be captured before the first layout so that Cancel and later relayouts have a
    ''' baseline. ShowDialog then blocks until the dialog closes.
    ''' </summary>
    Protected friend Sub SetGaps(inputMode As Mode)
        Me.ActiveMode = inputMode
        Me.SaveStartingPositions()
        Me.UpdateLayout()
        Me.ShowDialog()
    End Sub

    Private Sub SaveStartingPositions()

        Me.SelectedShapeRange = AddinCore.Appl.ActiveWindow.Selection.ShapeRange
        ' The late-bound Object lets one loop walk either a ShapeRange or GroupItems.
        Dim shapeExpr As Object = Nothing
        Dim iMult As Object
        If Not Me.SelectedShapeRange Is Nothing Then
            ' A single selected group is spaced by its members rather than moved as one block.
            If Me.SelectedShapeRange.Count = 1 AndAlso Me.SelectedShapeRange.Type = MsoShapeType.msoGroup Then
                shapeExpr = Me.SelectedShapeRange.GroupItems
            Else
                shapeExpr = Me.SelectedShapeRange
            End If

            If Not shapeExpr Is Nothing Then
                ' Both lists are cleared together so that their indexes stay paired.
                Me.ShapesToGap.Clear()
                With Me.StartingShapeRange
                    .Clear()
                    ' The COM collections are indexed from 1, while the lists fill from index 0.
                    For iMult = 1 To shapeExpr.Count
                        Dim NewItem As New ShapeExtensions.RectangleSingle
                        NewItem.Top = shapeExpr(iMult).Top
                        NewItem.Left = shapeExpr(iMult).Left
                        NewItem.Height = shapeExpr(iMult).Height
                        NewItem.Width = shapeExpr(iMult).Width
                        Me.StartingShapeRange.Add(NewItem)
                        Me.ShapesToGap.Add(shapeExpr(iMult))
                    Next
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' Size is written before position, so the saved Top and Left are the last values set on each
    ''' shape.
    ''' </summary>
    Private Sub RestoreStartingPositions()

        ' Before any capture, this does nothing.
        If Not Me.SelectedShapeRange Is Nothing Then
            For i As Integer = 0 To Me.ShapesToGap.Count - 1
                Me.ShapesToGap(i).Height = Me.StartingShapeRange.Item(i).Height
                Me.ShapesToGap(i).Width = Me.StartingShapeRange.Item(i).Width
                Me.ShapesToGap(i).Top = Me.StartingShapeRange.Item(i).Top
                Me.ShapesToGap(i).Left = Me.StartingShapeRange.Item(i).Left

            Next

        End If
    End Sub

    ''' <summary>
    ''' This handles TextChanged, so it runs on each edit. Restoring first applies the new gap to
    ''' the original shapes instead of to the previous layout.
    ''' </summary>
    Private Sub nudGap_ValueChanged(sender As Object, e As EventArgs) Handles nudGap.TextChanged
        If Me.Initialised Then
            Me.RestoreStartingPositions()
            Me.UpdateLayout()
        End If
    End Sub

    ''' <summary>
    ''' This handles Click, so it runs only on user action. The two handlers below follow the same
    ''' pattern.
    ''' </summary>
    Private Sub rbChangeShapeSize_ValueChanged(sender As Object, e As EventArgs) Handles rbChangeShapeSize.Click
        If Me.Initialised Then
            Me._resizeShapes = ResizeMode.ChangeShapeSize
            Me.RestoreStartingPositions()
            Me.UpdateLayout()
        End If
    End Sub
    Private Sub rbEqualShapeSize_ValueChanged(sender As Object, e As EventArgs) Handles rbEqualShapeSize.Click
        If Me.Initialised Then
            Me._resizeShapes = ResizeMode.EqualShapeSize
            Me.RestoreStartingPositions()
            Me.UpdateLayout()
        End If
    End Sub
    Private Sub rbChangeGapSize_ValueChanged(sender As Object, e As EventArgs) Handles rbChangeGapSize.Click
        If Me.Initialised Then
            Me._resizeShapes = ResizeMode.ChangeGapSize
            Me.RestoreStartingPositions()
            Me.UpdateLayout()
        End If
    End Sub

    ''' <summary>
    ''' With saveSettings False, the current selection is re-captured as a new baseline and no
    ''' settings are written. With True, the layout uses the existing baseline and the gap and mode
    ''' are saved.
    ''' </summary>
    Protected friend Sub UpdateLayout(Optional saveSettings As Boolean = True)
        'Updates as the user changes the details
        'Also updates at initialization
        Try
            If Not Me.Initialised Then
                Exit Sub
            End If
            If Not saveSettings Then
                Me.SaveStartingPositions()
            End If
            If Me.ActiveMode = Mode.Horizontal Then
                Me.SetSameGapsHorizontal()
            Else
                Me.SetSameGapsVertical()
            End If
            If saveSettings Then
                ' Gap is stored as an integer, so a gap of 7.6 comes back as 8.
                My.Settings.SetGapLastGapValue = CInt(Me.Gap)
                My.Settings.SetGapLastGapMode = CInt(Me.ResizeShapes)
                CommonBL.SaveMySettings(False)
            End If
        Catch ex As Exception
            ' Errors are logged and not raised to the caller.
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub


    Protected friend Sub SetSameGapsVertical()
        Try
            If Me.SelectedShapeRange Is Nothing Then Exit Sub

            ' minTop starts at a large value and maxBottom at 0, so the loop finds the real
            ' vertical span of the shapes.
            Dim minTop As Single = 999999, maxBottom As Single = 0, totalAvailableSpace As Single = 0, totalShapeHeight As Single = 0
            ' Each element of this order is used as an index into ShapesToGap, so the shapes keep
            ' their captured top-to-bottom sequence.
            Dim startTopSortOrder = SortHelper.HeapSort(SortHelper.GetTopPositionValues(Me.StartingShapeRange))
            Dim allArrows As Boolean = True
            Dim totalArrowHeadVisibleLength As Single = 0
            Dim shapeStartingSizes As New Collections.Generic.List(Of ShapeExtensions.RectangleSingle)

            For i As Integer = 0 To Me.ShapesToGap.Count - 1
                ' RotatedCoords gives the visible box. The callers in this class restore or
                ' capture first, so these sizes are the starting ones.
                shapeStartingSizes.Add(ShapeExtensions.RotatedCoords(Me.ShapesToGap(i)))
                minTop = Math.Min(minTop, shapeStartingSizes.Item(i).Top)
                maxBottom = Math.Max(maxBottom, shapeStartingSizes.Item(i).Top + shapeStartingSizes.Item(i).Height)
                totalShapeHeight += shapeStartingSizes.Item(i).Height
                ' Arrow handling applies only while every shape seen so far is a chevron or
                ' pentagon pointing up or down. One other shape clears the flag for the rest of
                ' the loop.
                allArrows = allArrows AndAlso (Me.ShapesToGap(i).AutoShapeType = MsoAutoShapeType.msoShapeChevron OrElse
                                              Me.ShapesToGap(i).AutoShapeType = MsoAutoShapeType.msoShapePentagon) AndAlso
                                              {90, -90, 270}.Contains(CInt(Me.ShapesToGap(i).Rotation))
                ' The head lengths of all arrows except the last are summed, each being
                ' Adjustments(1) times the shorter side; for example, 0.5 × 40 = 20 points.
                If allArrows AndAlso i < Me.ShapesToGap.Count - 1 Then
                    totalArrowHeadVisibleLength += Me.ShapesToGap(i).Adjustments(1) * Math.Min(Me.ShapesToGap(i).Height, Me.ShapesToGap(i).Width)
                End If
            Next
            ' Head lengths counted before a non-arrow shape appeared are dropped.
            If Not allArrows Then totalArrowHeadVisibleLength = 0
            Dim currentPosition As Single = minTop
            Dim totalGapSpace As Single
            ' In auto mode the gap is whatever span is left after the shapes, shared over count −
            ' 1 gaps. A span of 0 to 300 with three 60-point shapes gives 120, so Gap is 60. With
            ' one shape this divides by zero, and the error raised when Gap is set is caught
            ' below.
            If Me.AutoGapDistribute Then
                totalGapSpace = maxBottom - minTop - totalShapeHeight
                Me.Gap = totalGapSpace / (Me.ShapesToGap.Count - 1)
            Else
                ' For example, four shapes at a Gap of 10 need 30 points of gap space.
                totalGapSpace = (Me.ShapesToGap.Count - 1) * Me.Gap
            End If

            Dim iMult As Integer = (Me.ShapesToGap.Count - 1) * 2

            For iShp = 0 To UBound(startTopSortOrder)
                Dim shp = CInt(startTopSortOrder(iShp))
                Dim startingRectangle = Me.ShapesToGap.Item(shp)
                ' The next line reassigns thisGap to totalGapSpace divided by the count, for
                ' example 20 / 2 = 10, which is the amount each resized shape gives up.
                Dim thisGap As Single = CSng(If(iShp = 0 OrElse iShp = UBound(startTopSortOrder), 1, 2) / iMult * totalGapSpace)
                'Test whether resizing is possible
                thisGap = totalGapSpace / Me.ShapesToGap.Count
                If Me.ResizeShapes = ResizeMode.ChangeShapeSize Then
                    Dim thisShapesRotation As Integer
                    ' DivRem keeps the sign of the rotation, so 0 and 180 give 0, while 90 and 270
                    ' give 90. A rotation of −90 gives −90 and falls through to the branch that
                    ' leaves the size unchanged.
                    Math.DivRem(CInt(Me.ShapesToGap.Item(shp).Rotation), 180, thisShapesRotation)
                    ' Arrows overlap by their head length, so the available span grows by the
                    ' summed heads.
                    totalAvailableSpace = maxBottom - minTop + totalArrowHeadVisibleLength
                    If thisShapesRotation = 0 Then
                        ' For example, a span of 300 with starting heights 100 and 50 and a gap
                        ' space of 20 gives 300×100/150−10 = 190 and 300×50/150−10 = 90. Together
                        ' with the 20-point gap, these fill the 300.
                        Me.ShapesToGap.Item(shp).Height = totalAvailableSpace * (shapeStartingSizes.Item(shp).Height / totalShapeHeight) - thisGap
                    ElseIf thisShapesRotation = 90 Then
                        ' At 90 degrees, Width is the side that shows vertically.
                        Me.ShapesToGap.Item(shp).Width = totalAvailableSpace * (shapeStartingSizes.Item(shp).Height / totalShapeHeight) - thisGap
                    Else
                        'Don't try to change this shape's size
                    End If
                ElseIf Me.ResizeShapes = ResizeMode.EqualShapeSize Then
                    Dim thisShapesRotation As Integer
                    Math.DivRem(CInt(Me.ShapesToGap.Item(shp).Rotation), 180, thisShapesRotation)
                    totalAvailableSpace = maxBottom - minTop + totalArrowHeadVisibleLength
                    If thisShapesRotation = 0 Then
                        ' For example, a span of 300 with a gap space of 20 and two shapes gives
                        ' 140 each.
                        Me.ShapesToGap.Item(shp).Height = (totalAvailableSpace - totalGapSpace) / Me.ShapesToGap.Count
                        Me.ShapesToGap.Item(shp).Top = minTop + (shp - 1) * Me.ShapesToGap.Item(shp).Height
                    ElseIf thisShapesRotation = 90 Then
                        Me.ShapesToGap.Item(shp).Width = (totalAvailableSpace - totalGapSpace) / Me.ShapesToGap.Count
                    Else
                        'Don't try to change this shape's size
                    End If
                End If
                Dim thisShapeRC = ShapeExtensions.RotatedCoords(Me.ShapesToGap.Item(shp))
                ' Top and Height refer to the unrotated frame, which shares its centre with the
                ' visible box. Offsetting by half their difference puts the visible top at
                ' currentPosition, and for unrotated shapes the offset is zero.
                Me.ShapesToGap.Item(shp).Top = CSng(currentPosition + thisShapeRC.Height / 2 - startingRectangle.Height / 2)
                Dim thisEndRC = ShapeExtensions.RotatedCoords(Me.ShapesToGap.Item(shp))
                ' Geometry is re-read after the move so that the next position follows the shape's
                ' actual visible bottom.
                Dim adjustment As Single = If(allArrows, startingRectangle.Adjustments.Item(1) * Math.Min(thisEndRC.Height, thisEndRC.Width), 0)
                ' For example, a bottom at 150 with a 15-point head and a Gap of 10 starts the
                ' next shape at 145.
                currentPosition = CSng(thisEndRC.Top + thisEndRC.Height - adjustment + Me.Gap)
            Next

        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            ' The action is logged whether or not the layout succeeded.
            CommonBL.SaveLog("Set Same Gaps Vertical", LogType.Action, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' This mirrors SetSameGapsVertical along the x axis, with Left and Width taking the place of
    ''' Top and Height.
    ''' </summary>
    Protected friend Sub SetSameGapsHorizontal()
        Try
            If Me.SelectedShapeRange Is Nothing Then Exit Sub

            Dim minLeft As Single = 999999, maxRight As Single = 0, totalAvailableSpace As Single = 0, totalWidth As Single = 0
            ' The captured Left values keep the shapes in their original left-to-right order.
            Dim startLeftSortOrder = SortHelper.HeapSort(SortHelper.GetLeftPositionValues(Me.StartingShapeRange))
            Dim allArrowsOrRectangles As Boolean = True
            Dim totalArrowHeadVisibleLength As Single = 0
            Dim shapeStartingSizes As New Collections.Generic.List(Of ShapeExtensions.RectangleSingle)

            For i As Integer = 0 To Me.ShapesToGap.Count - 1
                shapeStartingSizes.Add(ShapeExtensions.RotatedCoords(Me.ShapesToGap(i)))
                minLeft = Math.Min(minLeft, shapeStartingSizes.Item(i).Left)
                maxRight = Math.Max(maxRight, shapeStartingSizes.Item(i).Left + shapeStartingSizes.Item(i).Width)
                totalWidth += shapeStartingSizes.Item(i).Width
                ' Only chevrons and pentagons pointing left or right count, mirroring the
                ' vertical pass.
                allArrowsOrRectangles = allArrowsOrRectangles AndAlso
                    (Me.ShapesToGap(i).AutoShapeType = MsoAutoShapeType.msoShapeChevron OrElse
                     Me.ShapesToGap(i).AutoShapeType = MsoAutoShapeType.msoShapePentagon) AndAlso
                    {0, 180, -180}.Contains(CInt(Me.ShapesToGap(i).Rotation))
                ' Heads are summed in the same way as in the vertical pass.
                If allArrowsOrRectangles AndAlso i < Me.ShapesToGap.Count - 1 Then
                    totalArrowHeadVisibleLength += Me.ShapesToGap(i).Adjustments(1) * Math.Min(Me.ShapesToGap(i).Height, Me.ShapesToGap(i).Width)
                End If
            Next
            If Not allArrowsOrRectangles Then totalArrowHeadVisibleLength = 0
            Dim currentPosition As Single = minLeft
            Dim totalGapSpace As Single
            ' The choice between auto and fixed gaps works as in the vertical pass, using the
            ' horizontal span.
            If Me.AutoGapDistribute Then
                totalGapSpace = maxRight - minLeft - totalWidth
                Me.Gap = totalGapSpace / (Me.ShapesToGap.Count - 1)
            Else
                totalGapSpace = (Me.ShapesToGap.Count - 1) * Me.Gap
            End If

            Dim iMult As Integer = (Me.ShapesToGap.Count - 1) * 2

            For iShp = 0 To UBound(startLeftSortOrder)
                Dim shp = CInt(startLeftSortOrder(iShp))
                Dim startingRectangle = Me.ShapesToGap.Item(shp)
                Dim thisGap As Single = CSng(If(iShp = 0 OrElse iShp = UBound(startLeftSortOrder), 1, 2) / iMult * totalGapSpace)
                'Test whether resizing is possible
                thisGap = totalGapSpace / Me.ShapesToGap.Count
                If Me.ResizeShapes = ResizeMode.ChangeShapeSize Then
                    Dim thisShapesRotation As Integer
                    Math.DivRem(CInt(Me.ShapesToGap.Item(shp).Rotation), 180, thisShapesRotation)
                    totalAvailableSpace = maxRight - minLeft + totalArrowHeadVisibleLength
                    If thisShapesRotation = 0 Then
                        ' At 0 or 180 degrees, Width is the visible horizontal size, and at 90 it
                        ' is Height. DivRem leaves −90 unchanged, so such shapes keep their size.
                        Me.ShapesToGap.Item(shp).Width = totalAvailableSpace * (shapeStartingSizes.Item(shp).Width / totalWidth) - thisGap
                    ElseIf thisShapesRotation = 90 Then
                        Me.ShapesToGap.Item(shp).Height = totalAvailableSpace * (shapeStartingSizes.Item(shp).Width / totalWidth) - thisGap
                    Else
                        'Don't try to change this shape's size
                    End If
                ElseIf Me.ResizeShapes = ResizeMode.EqualShapeSize Then
                    Dim thisShapesRotation As Integer
                    Math.DivRem(CInt(Me.ShapesToGap.Item(shp).Rotation), 180, thisShapesRotation)
                    totalAvailableSpace = maxRight - minLeft + totalArrowHeadVisibleLength
                    If thisShapesRotation = 0 Then
                        ' Each shape gets an equal share of the span left after the gaps.
                        Me.ShapesToGap.Item(shp).Width = (totalAvailableSpace - totalGapSpace) / Me.ShapesToGap.Count
                        Me.ShapesToGap.Item(shp).Left = minLeft + (shp - 1) * Me.ShapesToGap.Item(shp).Width
                    ElseIf thisShapesRotation = 90 Then
                        Me.ShapesToGap.Item(shp).Height = (totalAvailableSpace - totalGapSpace) / Me.ShapesToGap.Count
                        Me.ShapesToGap.Item(shp).Left = minLeft + (shp - 1) * Me.ShapesToGap.Item(shp).Width
                    Else
                        'Don't try to change this shape's size
                    End If
                End If
                Dim thisShapeRC = ShapeExtensions.RotatedCoords(Me.ShapesToGap.Item(shp))
                ' Left is shifted by half the difference between the visible and frame widths, so
                ' the visible left edge lands on currentPosition.
                Me.ShapesToGap.Item(shp).Left = CSng(currentPosition + thisShapeRC.Width / 2 - startingRectangle.Width / 2)
                Dim thisEndRC = ShapeExtensions.RotatedCoords(Me.ShapesToGap.Item(shp))
                Dim adjustment As Single = If(allArrowsOrRectangles, startingRectangle.Adjustments.Item(1) * Math.Min(thisEndRC.Height, thisEndRC.Width), 0)
                ' The next shape starts at the visible right edge plus Gap, pulled back by the
                ' head length when every shape is an arrow.
                currentPosition = CSng(thisEndRC.Left + thisEndRC.Width - adjustment + Me.Gap)

            Next

        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            ' The action is logged whether or not the layout succeeded.
            CommonBL.SaveLog("Set Same Gaps Horizontal", LogType.Action, "", False)
        End Try
    End Sub

End Class
