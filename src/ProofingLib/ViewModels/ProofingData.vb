Option Compare Text
Imports NetOffice.OfficeApi
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums

Namespace ProofingLib.ViewModels

    ''' <summary>
    ''' The indents found for one bullet type and level on a slide, and the indents the settings
    ''' ask for. Kept as the finding's Metadata so the fix can apply or restore them.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(False)>
    Public Class ParagraphIndents
        Public Property Slide As Slide
        Public Property Shapes As List(Of Shape)
        Public Property BulletType As MsoBulletType
        Public Property IndentLevel As Integer
        Public Property CurrentLeftIndent As Single
        Public Property CurrentFirstLineIndent As Single
        Public Property TargetLeftIndent As Single
        Public Property TargetFirstLineIndent As Single
        Public Property TextRange As TextRange
        Public Property Paragraph As Integer
        Public Property Count As Integer

        ''' <summary>
        ''' The recorded paragraph of the first shape, read through TextFrame2 for its indents.
        ''' </summary>
        Public ReadOnly Property TextRange2 As TextRange2
            Get
                If Shapes Is Nothing OrElse Shapes.Count = 0 Then Return Nothing
                Return Shapes(0).TextFrame2.TextRange.Paragraphs(Paragraph)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' One table cell border as found, so a fix can be undone.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(False)>
    Public Class TableBorderAttributes
        Public Property Cell As Cell
        Public Property Border As PpBorderType
        Public Property Weight As Single
        Public Property DashType As MsoLineDashStyle
    End Class

    ''' <summary>
    ''' Groups table borders by dash style and weight; equal values give equal keys.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(False)>
    Public Structure DashTypeWeightKey
        Public ReadOnly Property DashType As MsoLineDashStyle
        Public ReadOnly Property Weight As Single

        Public Sub New(dashType As MsoLineDashStyle, weight As Single)
            Me.DashType = dashType
            Me.Weight = weight
        End Sub

        Public Overrides Function Equals(obj As Object) As Boolean
            If Not TypeOf obj Is DashTypeWeightKey Then Return False
            Dim other = DirectCast(obj, DashTypeWeightKey)
            Return other.DashType = DashType AndAlso other.Weight = Weight
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return CInt(DashType) * 397 Xor Weight.GetHashCode()
        End Function
    End Structure

    ''' <summary>
    ''' A stretch of text in one font, with where it sits.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(False)>
    Public Class FontItem
        Public Property Name As String
        Public Property Run As TextRange
        Public Property SlideId As Integer
        Public Property Slide As Slide
        Public Property Shape As Shape
        Public Property IsTitleShape As Boolean
    End Class

End Namespace
