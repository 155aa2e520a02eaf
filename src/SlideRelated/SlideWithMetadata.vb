Imports NetOffice.PowerPointApi

Namespace SlideRelated
    ''' <summary>
    ''' A slide for a proofing run, with its shape lists read once and whether the user selected it.
    ''' </summary>
    <Runtime.InteropServices.ComVisible(False)>
    Public Class SlideWithMetadata
        Private _slideShapes As List(Of Shape)
        Private _shapes As List(Of Shape)
        Private _shapesCells As List(Of Shape)

        Public Sub New(slide As Slide)
            Me.Slide = slide
        End Sub

        Public Property IsSelected As Boolean
        Public Property Slide As Slide

        Public ReadOnly Property PPTSlide As Slide
            Get
                Return Slide
            End Get
        End Property

        ''' <summary>
        ''' The slide's own shapes (groups as one shape), including the add-in's shapes.
        ''' </summary>
        Public ReadOnly Property SlideShapes As List(Of Shape)
            Get
                If _slideShapes Is Nothing Then _slideShapes = Slide.AllShapes(False, True, True)
                Return _slideShapes
            End Get
        End Property

        ''' <summary>
        ''' Every shape with group members in place of their groups, without the add-in's shapes.
        ''' </summary>
        Public ReadOnly Property Shapes As List(Of Shape)
            Get
                If _shapes Is Nothing Then _shapes = Slide.AllShapes(True, False, False)
                Return _shapes
            End Get
        End Property

        ''' <summary>
        ''' As Shapes, followed by the shape of every table cell.
        ''' </summary>
        Public ReadOnly Property SlideShapesCellsExclPPP As List(Of Shape)
            Get
                If _shapesCells Is Nothing Then
                    _shapesCells = New List(Of Shape)(Shapes)
                    _shapesCells.AddRange(Slide.AllCellShapes())
                End If
                Return _shapesCells
            End Get
        End Property

        ''' <summary>
        ''' The text of the slide's title, or "" when it has none.
        ''' </summary>
        Public ReadOnly Property SlideTitle As String
            Get
                Try
                    If Slide.Shapes.HasTitle = NetOffice.OfficeApi.Enums.MsoTriState.msoTrue Then Return Slide.Shapes.Title.TextFrame.TextRange.Text
                Catch ex As Exception
                End Try
                Return ""
            End Get
        End Property
    End Class
End Namespace
