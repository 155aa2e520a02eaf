' Turns a bound value into a Visibility by parsing its text as a Double. A positive number shows
' the element, while zero, a negative number, Nothing or unparsable text collapses it. Binding
' back is not supported.
Imports System.Windows.Data
Imports System.Windows
Imports System.Globalization

Public Class DoubleToVisibilityConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
        Try
            Dim result As Double = 0
            If value IsNot Nothing Then
                ' When parsing fails, TryParse sets result to 0, so "abc" collapses the element
                ' and "2.5" shows it.
                Double.TryParse(value.ToString(), result)
            End If

            Return If(result > 0, Visibility.Visible, Visibility.Collapsed)
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.Connect, "DoubleToVisibilityConverter " & ex.ToString, False)
        End Try
        ' This line is reached only after a logged exception, and it falls back to Visible.
        Return Visibility.Visible
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        Throw New NotSupportedException()
    End Function
End Class
