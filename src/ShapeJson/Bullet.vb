' Holds a bullet's settings as plain auto-properties typed with NetOffice Office enums and has no
' logic of its own. ParagraphData holds one instance of it in its Bullet property.
Imports NetOffice.OfficeApi.Enums

Namespace ShapeJson

    Public Class Bullet
        Public Property Type As MsoBulletType
        Public Property Visible As Boolean
        Public Property Character As Integer
        Public Property Style As MsoNumberedBulletStyle
        Public Property FontName As String
        Public Property FontSize As Single
        Public Property StartValue As Integer
        ''' <summary>
        ''' Both flags are MsoTriState, so they can hold mixed or toggle values as well as true and
        ''' false.
        ''' </summary>
        Public Property UseTextFont As MsoTriState
        Public Property UseTextColor As MsoTriState
        Public Property Color As ColorT
        Public Property RelativeSize As Single
    End Class

End Namespace
