Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports System.Text
Imports System.Drawing


<ComVisible(False)>
Module StringExtensions

    <Extension()>
    Public Function ContainsAny(source As String, ParamArray values() As String) As Boolean
        ' False for an empty list. String.Contains compares ordinally and case-sensitively.
        Return values.Any(Function(s) source.Contains(s))
    End Function

    <Extension()>
    Public Function StartsWithAny(source As String, ParamArray values() As String) As Boolean
        ' String.StartsWith(String) compares with the current culture.
        Return values.Any(Function(s) source.StartsWith(s))
    End Function
    <Extension()>
    Public Function CleanText(str As String) As String
        ' Chr(11) is PowerPoint's line break. One pass halves space runs: four spaces become two,
        ' so longer gaps can remain.
        Return Trim(str.Replace(Chr(11), " ").Replace(vbLf, " ").Replace(vbCr, " ").Replace("  ", " "))
    End Function

    '4.1 check if the text exceeds maxlength default is 20 Add ... if width is exceeding the Limit
    <Extension()>
    Function Truncate(input As String, Optional maxLength As Integer = 20, Optional showEllipsis As Boolean = True) As String
        ' With the ellipsis the result is exactly maxLength long: 25 characters and maxLength 20
        ' give 17 characters plus "...". maxLength must be at least 3 then.
        If input.Length > maxLength Then
            If showEllipsis Then
                'Truncate and add ellipsis at the end of the string
                Return input.Substring(0, maxLength - 3) + "..."
            Else
                'Truncate and dont add ellipsis
                Return input.Substring(0, maxLength)
            End If

        Else
            'No need to truncate
            Return input
        End If
    End Function

    <Extension()>
    Function TruncateMiddle(input As String, Optional maxLength As Integer = 21, Optional ellipsis As String = "...", Optional showEllipsis As Boolean = True) As String
        If input.Length > maxLength Then
            If showEllipsis Then
                ' Math.Round rounds halves to even: maxLength 21 gives sides of 9 (9 + 3 + 9 =
                ' 21); maxLength 20 gives 8.5, rounded to 8, so 19 characters.
                Dim sideLength As Double = Math.Round((maxLength - ellipsis.Length) / 2)
                Dim r As String = input.Substring(input.Length - sideLength)
                Return input.Substring(0, sideLength) + ellipsis + r
            Else
                ' maxLength 21 gives 10.5, rounded to 10, so 20 characters.
                Dim sideLength As Double = Math.Round(maxLength / 2)
                Return input.Substring(0, sideLength) + input.Substring(input.Length - sideLength)
            End If

        Else
            Return input
        End If
    End Function

    ''' <summary>
    ''' Maps the listed accented letters, then drops everything outside ASCII letters, digits,
    ''' underscore, hyphen and space: "Grüße!" becomes "Gruesse"; unlisted letters such as "ø"
    ''' vanish.
    ''' </summary>
    <Extension()>
    Public Function ConvertToPlainText(input As String) As String
        'Ersetze Umlaute (nur für die Komponente oes)
        Dim replacements As New Dictionary(Of Char, String) From {
            {"ä"c, "ae"},
            {"ö"c, "oe"},
            {"ü"c, "ue"},
            {"Ä"c, "Ae"},
            {"Ö"c, "Oe"},
            {"Ü"c, "Ue"},
            {"ß"c, "ss"},
            {"é"c, "e"},
            {"è"c, "e"},
            {"ê"c, "e"},
            {"ë"c, "e"},
            {"á"c, "a"},
            {"à"c, "a"},
            {"â"c, "a"},
            {"å"c, "a"},
            {"ç"c, "c"},
            {"ñ"c, "n"},
            {"í"c, "i"},
            {"ì"c, "i"},
            {"î"c, "i"},
            {"ï"c, "i"},
            {"ó"c, "o"},
            {"ò"c, "o"},
            {"ô"c, "o"},
            {"õ"c, "o"},
            {"ú"c, "u"},
            {"ù"c, "u"},
            {"û"c, "u"}
        }

        Dim result As New StringBuilder()

        For Each c As Char In input
            If replacements.ContainsKey(c) Then
                result.Append(replacements(c))
            Else
                result.Append(c)
            End If
        Next

        Return Regex.Replace(result.ToString(), "[^a-zA-Z0-9_\- ]", "")
    End Function

    ''' <summary>
    ''' Text is upper-cased first, so this is the width of the capitalised string. The GDI+ font
    ''' size is in points.
    ''' </summary>
    <Extension()>
    Public Function MeasureTextWidthInPoints(tr As NetOffice.OfficeApi.TextRange2) As Single

        ' Holen Sie sich den aktuellen Text und die Schrifteigenschaften
        Dim text As String = tr.Text.ToUpper()

        ' Erstellen Sie ein Font-Objekt mit den Eigenschaften Ihrer Präsentationsschriftart
        Using font As New Font(tr.Font.Name, tr.Font.Size)
            Dim textWidth As Single = 0
            Using bitmap As New Bitmap(1, 1)
                Using g As Graphics = Graphics.FromImage(bitmap)
                    ' Messen Sie die Breite des Textes in Pixel
                    Dim sizeText As SizeF = g.MeasureString(text, font)
                    ' MeasureString returns pixels; dividing by DpiX/72 gives points. At 96 dpi
                    ' the factor is 1.333, so 133 px is about 100 pt.
                    Dim dpi As Single = (g.DpiX / 72)
                    textWidth = sizeText.Width / dpi
                End Using
            End Using
            Dim additionalSpacing As Single = 0
            If text.Length > 1 Then
                ' One spacing per gap between characters: 5 characters at 1.5 pt spacing add 6 pt.
                additionalSpacing = (text.Length - 1) * tr.Font.Spacing ' Gesamten Abstand zwischen Buchstaben
            End If

            ' Fügen Sie die zusätzliche Abstandsgröße zur Textbreite hinzu
            Dim totalWidth As Single = textWidth + additionalSpacing

            ' Jetzt enthält 'totalWidth' die gesamte Breite des Textes in Punkten einschließlich Abstand
            Return totalWidth
        End Using

    End Function

    ''' <summary>
    ''' Same measurement, but the letter spacing comes from the caller instead of the range's font.
    ''' </summary>
    <Extension()>
    Public Function MeasureTextWidthInPoints(tr As NetOffice.PowerPointApi.TextRange, Optional letterSpacingPt As Single = 0) As Single
        ' Holen Sie sich den aktuellen Text und die Schrifteigenschaften
        Dim text As String = tr.Text.ToUpper()

        ' Erstellen Sie ein Font-Objekt mit den Eigenschaften Ihrer Präsentationsschriftart
        Using font As New Font(tr.Font.Name, tr.Font.Size)
            Dim textWidth As Single = 0
            Using bitmap As New Bitmap(1, 1)
                Using g As Graphics = Graphics.FromImage(bitmap)
                    ' Messen Sie die Breite des Textes in Pixel
                    Dim sizeText As SizeF = g.MeasureString(text, font)
                    Dim dpi As Single = (g.DpiX / 72)
                    textWidth = sizeText.Width / dpi
                End Using
            End Using
            Dim additionalSpacing As Single = 0
            If text.Length > 1 Then additionalSpacing = (text.Length - 1) * letterSpacingPt 'gesamter Abstand zwischen Buchstaben

            ' Fügen Sie die zusätzliche Abstandsgröße zur Textbreite hinzu
            Dim totalWidth As Single = textWidth + additionalSpacing

            ' Jetzt enthält 'totalWidth' die gesamte Breite des Textes in Punkten einschließlich Abstand
            Return totalWidth
        End Using

    End Function
End Module
