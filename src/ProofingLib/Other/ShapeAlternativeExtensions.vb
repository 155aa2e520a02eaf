Imports NetOffice.PowerPointApi

''' <summary>
''' Shape type as a number; -1 where the shape can no longer be read.
''' </summary>
<Runtime.InteropServices.ComVisible(False)>
Public NotInheritable Class ShapeAlternativeExtensions
    Public Shared Function [Type](shp As Shape) As Integer
        Try
            Return CInt(shp.Type)
        Catch ex As Exception
            Return -1
        End Try
    End Function
End Class
