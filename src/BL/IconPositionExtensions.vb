' Extension methods that turn a stamp's anchor, border dash style and offset into short display
' strings and parse them back. ToFriendlyString writes a vertical word (Middle, Top, Bottom)
' followed by a horizontal word (Center, Left, Right), and FromAnchorString rebuilds the flags by
' searching for those same words. Border dash names map to NetOffice line dash styles in both
' directions. Offset strings are stripped of braces, letters and equals signs before their two
' comma-separated integers are parsed. Option Compare Text makes the Select Case name matches
' ignore letter case.
Option Compare Text
Imports System.Drawing.Drawing2D
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms


Namespace BL
Module IconPositionExtensions

    <Extension()>
    Function ToFriendlyString(anchor As AnchorStyles) As String
        ' Both Top and Bottom read as Middle, and both Left and Right as Center: Top Or Left gives
        ' "Top Left", Left Or Right alone gives "Center", and no flags give an empty string.
        Dim str As String = ""
        If anchor.HasFlag(AnchorStyles.Top) AndAlso anchor.HasFlag(AnchorStyles.Bottom) Then
            str = "Middle"
        ElseIf anchor.HasFlag(AnchorStyles.Top) Then
            str = "Top"
        ElseIf anchor.HasFlag(AnchorStyles.Bottom) Then
            str = "Bottom"
        End If

        If anchor.HasFlag(AnchorStyles.Left) AndAlso anchor.HasFlag(AnchorStyles.Right) Then
            If str <> "" Then str &= " "
            str &= "Center"
        ElseIf anchor.HasFlag(AnchorStyles.Left) Then
            If str <> "" Then str &= " "
            str &= "Left"
        ElseIf anchor.HasFlag(AnchorStyles.Right) Then
            If str <> "" Then str &= " "
            str &= "Right"
        End If

        Return str
    End Function

    <Extension()>
    Function FromAnchorString(str As String) As AnchorStyles
        ' Middle is tested before Top and Bottom, and Center before Left and Right, so "Middle
        ' Center" yields all four flags. A string with none of the words yields no flags.
        ' String.Contains is case-sensitive, unlike the Select Case matches below.
        Dim anchor As AnchorStyles
        If str.Contains("Middle") Then
            anchor = AnchorStyles.Top Or AnchorStyles.Bottom
        ElseIf str.Contains("Top") Then
            anchor = AnchorStyles.Top
        ElseIf str.Contains("Bottom") Then
            anchor = AnchorStyles.Bottom
        End If

        If str.Contains("Center") Then
            anchor = anchor Or AnchorStyles.Left Or AnchorStyles.Right
        ElseIf str.Contains("Left") Then
            anchor = anchor Or AnchorStyles.Left
        ElseIf str.Contains("Right") Then
            anchor = anchor Or AnchorStyles.Right
        End If
        Return anchor
    End Function

    <Extension()>
    Public Function FromBorderDashString(str As String) As NetOffice.OfficeApi.Enums.MsoLineDashStyle
        ' None and any unknown name both fall back to solid; whether a border is drawn at all is
        ' held separately in Stamp.Border.
        Select Case str
            Case "Dash"
                Return NetOffice.OfficeApi.Enums.MsoLineDashStyle.msoLineDash
            Case "Solid"
                Return NetOffice.OfficeApi.Enums.MsoLineDashStyle.msoLineSolid
            Case "Dotted"
                Return NetOffice.OfficeApi.Enums.MsoLineDashStyle.msoLineSquareDot
            Case "None"
                Return NetOffice.OfficeApi.Enums.MsoLineDashStyle.msoLineSolid
            Case Else
                Return NetOffice.OfficeApi.Enums.MsoLineDashStyle.msoLineSolid
        End Select
    End Function

    <Extension()>
    Public Function ToBorderDashString(stmp As Stamp)
        ' Returns None whenever Border is not msoTrue, whatever BorderStyle holds, so the border
        ' switch and dash style collapse into one string. Dash styles other than the three named
        ' ones also become None.
        If stmp.Border = NetOffice.OfficeApi.Enums.MsoTriState.msoTrue Then
            Select Case stmp.BorderStyle
                Case NetOffice.OfficeApi.Enums.MsoLineDashStyle.msoLineDash
                    Return "Dash"
                Case NetOffice.OfficeApi.Enums.MsoLineDashStyle.msoLineSolid
                    Return "Solid"
                Case NetOffice.OfficeApi.Enums.MsoLineDashStyle.msoLineSquareDot
                    Return "Dotted"
                Case Else
                    Return "None"
            End Select
        Else
            Return "None"
        End If
    End Function

    <Extension>
    Public Function FromOffsetString(str As String) As MarginOffset
        ' Removing braces, ASCII letters and '=' turns "{X=5,Y=-3}" into "5,-3"; the minus sign
        ' survives, and input with fewer than two parts makes the indexing throw.
        Dim str2 As String() = System.Text.RegularExpressions.Regex.Replace(str, "[\{\}a-zA-Z=]", "").Split(","c)
        Return New MarginOffset(Integer.Parse(str2(0)), Integer.Parse(str2(1)))
    End Function

    <Extension>
    Public Function ParseOffset(str As String) As String
        ' Same cleanup as FromOffsetString, but it returns the normalized "x,y" text instead of a
        ' MarginOffset; Integer.Parse throws on anything left that is not an integer.
        Dim str2 As String() = System.Text.RegularExpressions.Regex.Replace(str, "[\{\}a-zA-Z=]", "").Split(","c)
        Return Integer.Parse(str2(0)) & "," & Integer.Parse(str2(1))
    End Function


End Module
End Namespace
