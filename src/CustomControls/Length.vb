' Holds a length as millimetres and converts it to and from points, inches and centimetres, at 72
' points and 25.4 mm per inch. GetValueFromText reads typed text with an optional unit suffix into
' cm when CommonBL.IsMetric is set and inches otherwise. GetTextString formats in that same unit.
Namespace CustomControls
<Runtime.InteropServices.ComVisible(False)> _
Public Class Length

    ' Millimetre Constants.   
    Protected Friend Const InchToCm As Single = 2.54
    Protected Friend Const PointsToInch As Single = 72
    Protected Friend Const PointsToCm As Single = 28.346457
    Protected Friend Const MillimetersPerInch As Double = 25.4F
    ' Internal value.         
    Private _Millimeters As Double

    Public Shared Function GetValueFromText(ByVal txt As String) As Decimal

        Dim Value As Double = 0
        Try
            txt = Trim(txt)
            ' True when the number is in inches: it ends in "in" or a quote, or, in imperial mode,
            ' it has any ending other than cm or mm, so a bare number counts as the current unit.
            Dim suffixIsUnits As Boolean = txt.EndsWith("in") OrElse txt.EndsWith("""") OrElse (Not CommonBL.IsMetric AndAlso Not txt.EndsWith("cm") AndAlso Not txt.EndsWith("mm"))
            ' Only digits, minus signs, dots and commas are kept for parsing, so suffixes and
            ' spaces are dropped.
            Value = CommonBL.GetTextNumberAsSingle(System.Text.RegularExpressions.Regex.Replace(txt, "[^\d-.,]", ""))

            If txt.EndsWith("mm") Then
                Value /= 10
            ElseIf txt.EndsWith("pt") OrElse txt.EndsWith("pts") Then
                ' Points go straight to the current unit, and the check below then leaves them
                ' alone.
                Value /= If(CommonBL.IsMetric, Length.PointsToCm, Length.PointsToInch)
            End If

            ' If the suffix does not match the current units then convert.

            If CommonBL.IsMetric AndAlso suffixIsUnits Then
                ' Example: in metric mode, "1in" becomes 1 × 2.54 = 2.54 cm.
                Value *= Length.MillimetersPerInch / 10
            ElseIf Not CommonBL.IsMetric AndAlso Not suffixIsUnits Then
                ' Example: in imperial mode, "25.4mm" becomes 2.54 above, then 2.54 / 2.54 = 1
                ' inch.
                Value /= Length.MillimetersPerInch / 10
            End If

        Catch ex As Exception ' If text does not follow format or culture then nothing can be done.                                           
        End Try

        ' If parsing throws, Value is still 0, so text that can't be read gives 0.
        Return Value
    End Function

    Public Shared Function IsDecimal(ByVal str As String) As Boolean
        Dim culture As System.Globalization.CultureInfo = System.Globalization.CultureInfo.InvariantCulture
        Dim ret As Boolean = True
        Try
            ' With the invariant culture a comma is a thousands separator, so "1,5" parses and
            ' returns True. Nothing or an out-of-range number still throws, since only
            ' FormatException is caught.
            Decimal.Parse(str, culture)
        Catch ex As FormatException
            ret = False
        End Try
        Return ret
    End Function

    Public Shared Function FromPoints(ByVal points As Double) As Length
        Return New Length() With {._Millimeters = points * Length.MillimetersPerInch / 72}
    End Function

    Public Shared Function FromMillimeters(ByVal mm As Double) As Length
        Return New Length() With {._Millimeters = mm}
    End Function

    Public Shared Function FromCentimetres(ByVal cm As Double) As Length
        Return New Length() With {._Millimeters = cm * 10}
    End Function

    Public Shared Function FromInch(ByVal inch As Double) As Length
        Return New Length() With {._Millimeters = inch * Length.MillimetersPerInch}
    End Function

    Public ReadOnly Property Points() As Double
        Get
            Return (_Millimeters / Length.MillimetersPerInch) * 72
        End Get
    End Property

    Public ReadOnly Property Inch() As Double
        Get
            Return _Millimeters / Length.MillimetersPerInch
        End Get
    End Property

    Public ReadOnly Property Millimeters() As Double
        Get
            Return _Millimeters
        End Get
    End Property

    Public ReadOnly Property Centimeters() As Double
        Get
            Return _Millimeters / 10
        End Get
    End Property

    ''' <summary>
    ''' The number is in cm when CommonBL.IsMetric is set, otherwise inches, and the suffix
    ''' follows CommonBL.IsMetric too.
    ''' </summary>
    Public ReadOnly Property GetTextString(Optional ByVal dec As Int32 = 2, Optional ByVal showUnits As Boolean = True) As String
        Get
            ' Math.Round needs dec from 0 to 15. Example: 25.4 mm in metric mode with dec 2 gives
            ' "2.54" and the trimmed metric suffix.
            Return (Math.Round(If(CommonBL.IsMetric, Centimeters, Inch), dec) / 1).ToString & _
                     If(showUnits, If(CommonBL.IsMetric, Trim(CommonBL.MetricString), CommonBL.ImperialString), "")
        End Get
    End Property

End Class
End Namespace
