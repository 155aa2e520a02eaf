' Value type pairing a ChangeColorInfoType with a PaletteItem; the constructor sets both and the
' read-only properties expose them, while a default instance leaves both at their defaults.
Imports System.Runtime.InteropServices

Namespace GUI
<ComVisibleAttribute(False)>
Public Structure ChangeColorInfo

    Public Sub New(ByVal type As ChangeColorInfoType, ByVal paletteItem As PaletteItem)
        _type = type
        _paletteItem = paletteItem
    End Sub

    Private _paletteItem As PaletteItem
    Public ReadOnly Property PaletteItem As PaletteItem
        Get
            Return _paletteItem
        End Get
    End Property

    Private ReadOnly _type As ChangeColorInfoType
    ''' <summary>
    ''' Type of change color info.
    ''' </summary>
    Public ReadOnly Property Type As ChangeColorInfoType
        Get
            Return _type
        End Get
    End Property

End Structure
End Namespace
