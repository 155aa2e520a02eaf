Imports System.Runtime.InteropServices

''' <summary>
''' The edge of the selected shapes that Stretch and FillSpace work on.
''' </summary>
<ComVisible(False)>
Public Enum Boundary
    Top
    Right
    Bottom
    Left
End Enum

''' <summary>
''' Which Ctrl key Hotkeys.IsControlKeyDown reads: 1 left, 2 right, 3 either (its default), 0 both.
''' </summary>
<ComVisible(False)>
Public Enum ControlKeys As Long
    Both = 0
    Left = 1
    Right = 2
    Any = 3
End Enum

''' <summary>
''' What the gap commands do with the last object when a gap is set. Stored as an Integer in
''' My.Settings.SetGapLastGapMode, which the gap dialog also reads as ShapeGaps.ResizeMode, so the
''' numbers match that enum: resizing is ChangeShapeSize (0), moving only is ChangeGapSize (2).
''' </summary>
<ComVisible(False)>
Public Enum SetGapLastGapModes
    ResizeLastObjectToMaintainGap = 0
    MoveAllObjectsAfterLastObjectToMaintainGap = 2
End Enum

''' <summary>
''' The attributes the "Select Shapes by Attributes" dialog can match on.
''' </summary>
<ComVisible(False)>
Public Enum ShapeAttributeTypes
    Height
    Width
    Shape
    Font
    FontSize
    LineColor
    FillColor
    Shadow
    TextAlignVertical
    TextAlignHorizontal
    FontColor
    Boldness
    Italics
End Enum
