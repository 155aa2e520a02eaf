' Stand-in for Xceed.Wpf.Toolkit.WatermarkComboBox: a ComboBox whose Watermark is shown as its tooltip.
Public Class WatermarkComboBox
    Inherits ComboBox

    Public Property Watermark As Object
        Get
            Return ToolTip
        End Get
        Set(value As Object)
            ToolTip = value
        End Set
    End Property
End Class
