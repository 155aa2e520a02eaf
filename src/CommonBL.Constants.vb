Partial Public Class CommonBL
    ''' <summary>
    ''' White as an RGB colour value (&amp;H00BBGGRR), the value of the classic VB colour constant.
    ''' </summary>
    Protected Friend Const vbWhite As Integer = &HFFFFFF
End Class
