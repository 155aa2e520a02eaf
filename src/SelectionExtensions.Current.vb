Imports NetOffice.PowerPointApi

Partial Public Module SelectionExtensions

    Partial Public Class CurrentSelection

        ''' <summary>
        ''' The active window's selection, read where CurrentSelection is named as a type.
        ''' </summary>
        Private Shared ReadOnly Property ActiveSelection As Selection
            Get
                Return AddinCore.Appl.ActiveWindow.Selection
            End Get
        End Property

        ''' <summary>
        ''' True when shapes or text are selected in the active window.
        ''' </summary>
        Public Shared Function IsShapeOrText() As Boolean
            Return SelectionExtensions.IsShapeOrText(ActiveSelection)
        End Function

        ''' <summary>
        ''' The shapes selected in the active window.
        ''' </summary>
        Public Shared ReadOnly Property ShapeRange As ShapeRange
            Get
                Return ActiveSelection.ShapeRange
            End Get
        End Property

        ''' <summary>
        ''' The slides selected in the active window.
        ''' </summary>
        Public Shared ReadOnly Property SlideRange As SlideRange
            Get
                Return ActiveSelection.SlideRange
            End Get
        End Property

    End Class

End Module
