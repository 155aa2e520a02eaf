''' <summary>
''' A heading label whose font and colour follow a named style.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class FormattedLabel
    Inherits Label

    Public Enum LabelStyle
        Normal
        H1
        H2
    End Enum

    Private _style As LabelStyle = LabelStyle.Normal

    ''' <summary>
    ''' Normal matches no case below, so it leaves Font and ForeColor as they are; switching a label
    ''' from H1 back to Normal keeps the H1 font and colour.
    ''' </summary>
    Public Property Style As LabelStyle
        Get
            Return _style
        End Get
        Set(value As LabelStyle)
            _style = value
            Select Case value
                Case LabelStyle.H1
                    Font = New Font("Segoe UI", 12.0F, FontStyle.Regular)
                    ForeColor = CommonBL.ColorPPPBlue
                Case LabelStyle.H2
                    ' H2 is smaller than H1 but bold.
                    Font = New Font("Segoe UI", 10.25F, FontStyle.Bold)
                    ForeColor = CommonBL.ColorPPPBlue
            End Select
        End Set
    End Property
End Class
