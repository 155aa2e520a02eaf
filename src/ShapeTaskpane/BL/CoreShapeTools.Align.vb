Option Compare Text
Imports NetOffice.PowerPointApi
Imports NetOffice.OfficeApi.Enums
Imports QuaveVan.ShapeExtensions
Imports QuaveVan.Features

Namespace ShapeTaskpane.BL
    Partial Public Class CoreShapeTools

        ''' <summary>
        ''' What several selected shapes are aligned to. The numbers are the ones stored in
        ''' My.Settings.AlignToShape (1 = first selected). OptionOn/OptionOff translate the old
        ''' "align to first selected" yes/no setting.
        ''' </summary>
        Public Enum AlignToShapeOptions
            Outermost = 0
            FirstSelected = 1
            NoFlyZone = 2
            LastSelected = 3
            Slide = 4
            OverTableCellMargins = 5
            OverTableCellBorders = 6
            OptionOff = Outermost
            OptionOn = FirstSelected
        End Enum

        ''' <summary>
        ''' What a single selected shape is aligned to (My.Settings.AlignToSlide).
        ''' </summary>
        Public Enum AlignToSlideOptions
            Slide = 0
            NoFlyZone = 1
        End Enum

        ''' <summary>
        ''' Kept for the rescale dialog: the selection it works on and whether it grouped it.
        ''' </summary>
        Protected Friend Shared oSelection As ShapeRange
        Protected Friend Shared oSelectionShape As Shape
        Protected Friend Shared slideSelection As SlideRange
        Protected Friend Shared grouped As Boolean = False

        Protected Friend Shared Property AlignToShape As AlignToShapeOptions
            Get
                Return CType(My.Settings.AlignToShape, AlignToShapeOptions)
            End Get
            Set(value As AlignToShapeOptions)
                My.Settings.AlignToShape = value
            End Set
        End Property

        Protected Friend Shared Property AlignToSlide As AlignToSlideOptions
            Get
                Return CType(My.Settings.AlignToSlide, AlignToSlideOptions)
            End Get
            Set(value As AlignToSlideOptions)
                My.Settings.AlignToSlide = value
            End Set
        End Property

        ''' <summary>
        ''' Stores the option and refreshes the ribbon toggles, menu labels and tooltips that show it.
        ''' </summary>
        Protected Friend Shared Sub SetShapeAlignment(value As AlignToShapeOptions)
            AlignToShape = value
            AlignmentChanged()
        End Sub

        Protected Friend Shared Sub SetSlideAlignment(value As AlignToSlideOptions)
            AlignToSlide = value
            AlignmentChanged()
        End Sub

        Private Shared Sub AlignmentChanged()
            CommonBL.SaveMySettings(False)
            Try
                Hotkeys.UpdateAllHelpText()
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.ShapeTools, ex.ToString, False)
            End Try
            AddinCore.InvalidateWrapper()
        End Sub

#Region "Align commands"
        Protected Friend Shared Sub AlignTop(fromMouseClick As Boolean)
            Align(MsoAlignCmd.msoAlignTops, fromMouseClick)
        End Sub
        Protected Friend Shared Sub AlignBottom(fromMouseClick As Boolean)
            Align(MsoAlignCmd.msoAlignBottoms, fromMouseClick)
        End Sub
        Protected Friend Shared Sub AlignLeft(fromMouseClick As Boolean)
            Align(MsoAlignCmd.msoAlignLefts, fromMouseClick)
        End Sub
        Protected Friend Shared Sub AlignRight(fromMouseClick As Boolean)
            Align(MsoAlignCmd.msoAlignRights, fromMouseClick)
        End Sub
        Protected Friend Shared Sub AlignCenterVert(fromMouseClick As Boolean)
            Align(MsoAlignCmd.msoAlignMiddles, fromMouseClick)
        End Sub
        Protected Friend Shared Sub AlignCenterHori(fromMouseClick As Boolean)
            Align(MsoAlignCmd.msoAlignCenters, fromMouseClick)
        End Sub

        ''' <summary>
        ''' One shape is aligned to the slide or the No Fly Zone (AlignToSlide); several shapes to
        ''' the target chosen in AlignToShape. Ctrl+Click runs PowerPoint's own smart alignment
        ''' instead, as the intercepted built-in buttons do.
        ''' </summary>
        Private Shared Sub Align(cmd As MsoAlignCmd, fromMouseClick As Boolean)
            If fromMouseClick AndAlso Control.ModifierKeys = Keys.Control Then
                AddinCore.RunRibbonCommand("ObjectsAlign" & AlignName(cmd) & "Smart", True, False)
                Return
            End If
            If Not CommonBL.CheckWindowIsOpen(False, False, False) Then Return
            Dim shapes As List(Of Shape) = SelectedShapes()
            If shapes.Count = 0 Then Return
            If shapes.Count = 1 Then
                If AlignToSlide = AlignToSlideOptions.NoFlyZone Then
                    NoFlyZone.AlignSelection(cmd)
                Else
                    AlignSlide(cmd)
                End If
                Return
            End If
            Select Case AlignToShape
                Case AlignToShapeOptions.FirstSelected, AlignToShapeOptions.LastSelected
                    AlignFirstSelected(cmd, AlignToShape)
                Case AlignToShapeOptions.Slide
                    AlignSlide(cmd)
                Case AlignToShapeOptions.NoFlyZone
                    NoFlyZone.AlignSelection(cmd)
                Case AlignToShapeOptions.OverTableCellBorders
                    AddinCore.ButtonActions("ObjectsAlign" & AlignName(cmd) & "OfTableCellBorder", Nothing, False, False, Nothing, True)
                Case AlignToShapeOptions.OverTableCellMargins
                    AddinCore.ButtonActions("ObjectsAlign" & AlignName(cmd) & "OfTableCellMargin", Nothing, False, False, Nothing, True)
                Case Else
                    ' Outermost: the box around all selected shapes.
                    Dim box As New RectangleSingle
                    Dim rects = shapes.Select(Function(s) s.RotatedCoords()).ToList()
                    box.Left = rects.Min(Function(r) r.Left)
                    box.Top = rects.Min(Function(r) r.Top)
                    box.Width = rects.Max(Function(r) r.Left + r.Width) - box.Left
                    box.Height = rects.Max(Function(r) r.Top + r.Height) - box.Top
                    For Each shp In shapes
                        AlignToBox(shp, box, cmd)
                    Next
                    CommonBL.SaveLog("Align Shapes Outermost", LogType.Action)
            End Select
        End Sub

        ''' <summary>
        ''' Aligns the other selected shapes to the first selected one (mode 1, FirstSelected) or
        ''' the last selected one (mode 3, LastSelected); the reference shape does not move.
        ''' </summary>
        Protected Friend Shared Sub AlignFirstSelected(cmd As MsoAlignCmd, mode As Integer)
            If Not CommonBL.CheckWindowIsOpen(False, False, False) Then Return
            Dim shapes As List(Of Shape) = SelectedShapes()
            If shapes.Count < 2 Then Return
            Dim reference As Shape = If(mode = AlignToShapeOptions.LastSelected, shapes(shapes.Count - 1), shapes(0))
            Dim box As RectangleSingle = reference.RotatedCoords()
            For Each shp In shapes
                If shp IsNot reference Then AlignToBox(shp, box, cmd)
            Next
            CommonBL.SaveLog("Align Shapes " & If(mode = AlignToShapeOptions.LastSelected, "LastSelected", "FirstSelected"), LogType.Action)
        End Sub

        ''' <summary>
        ''' Aligns each selected shape to the slide edges.
        ''' </summary>
        Protected Friend Shared Sub AlignSlide(cmd As MsoAlignCmd)
            If Not CommonBL.CheckWindowIsOpen(False, False, False) Then Return
            Dim box As New RectangleSingle
            With AddinCore.Appl.ActiveWindow.Presentation.PageSetup
                box.Width = .SlideWidth
                box.Height = .SlideHeight
            End With
            For Each shp In SelectedShapes()
                AlignToBox(shp, box, cmd)
            Next
            CommonBL.SaveLog("Align Shapes Slide", LogType.Action)
        End Sub

        ''' <summary>
        ''' Moves the shape so the matching edge (or centre) of its visible, rotated box meets
        ''' that of the target box.
        ''' </summary>
        Private Shared Sub AlignToBox(shp As Shape, box As RectangleSingle, cmd As MsoAlignCmd)
            Dim r As RectangleSingle = shp.RotatedCoords()
            Select Case cmd
                Case MsoAlignCmd.msoAlignLefts
                    shp.Left += box.Left - r.Left
                Case MsoAlignCmd.msoAlignCenters
                    shp.Left += box.CenterX - r.CenterX
                Case MsoAlignCmd.msoAlignRights
                    shp.Left += (box.Left + box.Width) - (r.Left + r.Width)
                Case MsoAlignCmd.msoAlignTops
                    shp.Top += box.Top - r.Top
                Case MsoAlignCmd.msoAlignMiddles
                    shp.Top += box.CenterY - r.CenterY
                Case MsoAlignCmd.msoAlignBottoms
                    shp.Top += (box.Top + box.Height) - (r.Top + r.Height)
            End Select
        End Sub

        Private Shared Function AlignName(cmd As MsoAlignCmd) As String
            Select Case cmd
                Case MsoAlignCmd.msoAlignLefts : Return "Left"
                Case MsoAlignCmd.msoAlignCenters : Return "CenterHorizontal"
                Case MsoAlignCmd.msoAlignRights : Return "Right"
                Case MsoAlignCmd.msoAlignTops : Return "Top"
                Case MsoAlignCmd.msoAlignMiddles : Return "MiddleVertical"
                Case Else : Return "Bottom"
            End Select
        End Function
#End Region

#Region "Flip and rotate"
        Protected Friend Shared Sub FlipShape(cmd As MsoFlipCmd)
            If Not CommonBL.CheckWindowIsOpen(False, False, False) Then Return
            For Each shp In SelectedShapes()
                shp.Flip(cmd)
            Next
            CommonBL.SaveLog("FlipShape" & cmd.ToString, LogType.Action)
        End Sub

        ''' <summary>
        ''' Turns each selected shape by the angle (negative = anticlockwise), kept within 0-360.
        ''' </summary>
        Protected Friend Shared Sub RotateIt(angle As Single)
            If Not CommonBL.CheckWindowIsOpen(False, False, False) Then Return
            For Each shp In SelectedShapes()
                Dim newRotation As Single = (shp.Rotation + angle) Mod 360
                If newRotation < 0 Then newRotation += 360
                shp.Rotation = newRotation
            Next
            CommonBL.SaveLog("RotateIt" & angle, LogType.Action)
        End Sub
#End Region

        ''' <summary>
        ''' The selected shapes in selection order; text being edited counts as its shape.
        ''' </summary>
        Private Shared Function SelectedShapes() As List(Of Shape)
            Dim result As New List(Of Shape)
            Dim sel As Selection = AddinCore.Appl.ActiveWindow.Selection
            If sel.Type = Enums.PpSelectionType.ppSelectionShapes OrElse sel.Type = Enums.PpSelectionType.ppSelectionText Then
                For i = 1 To sel.ShapeRange.Count
                    result.Add(sel.ShapeRange(i))
                Next
            End If
            Return result
        End Function
    End Class
End Namespace
