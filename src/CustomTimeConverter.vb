Imports Newtonsoft.Json

Public Class CustomTimeConverter
    Inherits JsonConverter(Of DateTime)

    ''' <summary>
    ''' Day-first and dot-separated, with dots also between time parts. "d", "M" and "H" accept one
    ''' or two digits, while "dd" and "MM" require two.
    ''' </summary>
    Private Shared ReadOnly Formats As String() = {
        "d.M.yyyy H.mm.ss",    ' Wenn die Zahlen 1-stellig sind
        "d.M.yyyy H.mm",       ' Wenn die Zahlen 1-stellig sind
        "dd.MM.yyyy H.mm.ss",  ' Wenn die Zahlen 2-stellig sind
        "dd.MM.yyyy H.mm"      ' Wenn die Zahlen 2-stellig sind
    }

    Public Overrides Function ReadJson(reader As JsonReader, objectType As Type, existingValue As DateTime, hasExistingValue As Boolean, serializer As JsonSerializer) As DateTime
        Dim dateString = TryCast(reader.Value, String)
        ' Null, blank and non-string tokens all read as DateTime.MinValue.
        If String.IsNullOrWhiteSpace(dateString) Then
            Return DateTime.MinValue
        End If

        Dim parsedDate As DateTime
        ' On a mismatch it falls back to the current culture, which throws FormatException for
        ' text it cannot parse.
        If DateTime.TryParseExact(dateString, Formats, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, parsedDate) Then
            Return parsedDate
        End If

        ' Fallback, falls das Format unerwartet geändert wurde
        Return DateTime.Parse(dateString, Globalization.CultureInfo.CurrentCulture)
    End Function

    Public Overrides Sub WriteJson(writer As JsonWriter, value As DateTime, serializer As JsonSerializer)
        ' Writes the first pattern, so ReadJson reads it back exactly. Fractions of a second are
        ' dropped.
        writer.WriteValue(value.ToString("d.M.yyyy H.mm.ss", Globalization.CultureInfo.InvariantCulture))
    End Sub
End Class
