' Decodes a base64 string from a binding into a WPF BitmapImage for display. Non-string input,
' empty text and data that fails to decode or load all give Nothing, so the bound image is simply
' left blank. The conversion is one-way.
Imports System.Globalization
Imports System.IO
Imports System.Windows.Data
Imports System.Windows.Media.Imaging

Namespace Guides
    Public Class Base64ToImageConverter
        Implements IValueConverter

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
            Dim base64String As String = TryCast(value, String)
            If String.IsNullOrEmpty(base64String) Then Return Nothing

            Try
                Dim bytes As Byte() = System.Convert.FromBase64String(base64String)
                Dim image As New BitmapImage()

                Using stream As New MemoryStream(bytes)
                    image.BeginInit()
                    ' OnLoad makes EndInit read all pixel data at once, which lets the Using block
                    ' dispose the stream straight afterwards without leaving the bitmap tied to a
                    ' closed stream.
                    image.CacheOption = BitmapCacheOption.OnLoad
                    image.StreamSource = stream
                    image.EndInit()
                End Using

                Return image
            Catch ex As Exception
                ' Handle conversion errors
                Return Nothing
            End Try
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
