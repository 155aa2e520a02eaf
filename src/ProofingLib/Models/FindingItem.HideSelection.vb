Namespace ProofingLib.Models
    Partial Public Class FindingItem
        Private _hideSelection As Boolean
        ''' <summary>
        ''' Set on findings whose text range is shown without selecting its shape.
        ''' </summary>
        Public Property HideSelection As Boolean
            Get
                Return _hideSelection
            End Get
            Set(value As Boolean)
                _hideSelection = value
                OnPropertyChanged("HideSelection")
            End Set
        End Property
    End Class
End Namespace
