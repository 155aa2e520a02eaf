' Pairs two colors and computes, once in the constructor, their Euclidean distance over the R, G
' and B channels, ignoring alpha.
Namespace BL
<System.Runtime.InteropServices.ComVisible(False)>
Public Class ColorDistance
    Public Color As Color
    Public TestColor As Color

    Public Distance As Double = 0

    Public Sub New(ByVal knownColor As Color, ByVal colorToTest As Color)
        Color = knownColor
        TestColor = colorToTest

        ' CInt lets a channel difference go negative before squaring; for example, R values of 10
        ' and 250 add 57600.
        Distance = ((CInt(TestColor.R) - CInt(Color.R)) ^ 2)
        Distance += ((CInt(TestColor.G) - CInt(Color.G)) ^ 2)
        Distance += ((CInt(TestColor.B) - CInt(Color.B)) ^ 2)
        Distance = Math.Sqrt(Distance)
    End Sub
End Class
End Namespace
