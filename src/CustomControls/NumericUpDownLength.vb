' A NumericUpDown whose Value is in cm when CommonBL.IsMetric is set and in inches otherwise,
' shown with a unit suffix. Typed text with units is read on LostFocus through
' Length.GetValueFromText, clamped and written back. The ValueChanged handler snaps values set in
' code to a 0.01 grid against the previous Value kept in Cm. ValueInCm and ValueInPts convert
' between Value and fixed units in both directions.
Option Compare Text

Namespace CustomControls
<Runtime.InteropServices.ComVisible(False)> _
Public Class NumericUpDownLength
   Inherits System.Windows.Forms.NumericUpDown

   Const MaxInches As Single = 22
   ''' <summary>
   ''' Set from every Value through FromCentimetres, so Cm.Centimeters equals the last Value in
   ''' either unit mode. It stays Nothing until the first ValueChanged, and both handlers wait for
   ''' it.
   ''' </summary>
   Private Cm As Length = Nothing
   ''' <summary>
   ''' Scale 2 on an integer of 1 gives 0.01.
   ''' </summary>
   Private _incrementNonMetric As Decimal = New Decimal(1, 0, 0, False, 2)
   Public Property IncrementNonMetric As Decimal
      Get
         Return Me._incrementNonMetric
      End Get
      Set(ByVal value As Decimal)
         Me._incrementNonMetric = value
      End Set
   End Property

   Protected Overrides Sub OnCreateControl()
      MyBase.OnCreateControl()
      Me.UpdateIncrement()
   End Sub

   Private Sub UpdateIncrement()

      ' In imperial mode this replaces any Increment set elsewhere each time the value changes.
      Me.Increment = If(CommonBL.IsMetric, Me.Increment, Me._incrementNonMetric)

   End Sub

   Protected Overrides Sub OnValueChanged(ByVal e As System.EventArgs)
      MyBase.OnValueChanged(e)
      Me.UpdateIncrement()
   End Sub

   Dim updatingText As Boolean = False

   Private lengthString As String

   Protected Friend WithEvents Tooltip As New System.Windows.Forms.ToolTip

   Public Property ShowLength As Boolean = True

   Public Sub New()
      MyBase.New

      Me.Initialise()

   End Sub

   Private Sub Initialise()

      ' lengthString and Maximum are fixed here, so later changes to ShowLength or IsMetric don't
      ' reach them. Maximum is 22 × 2.54 = 55.88 cm in metric mode, or 22 in.
      lengthString = If(ShowLength, If(CommonBL.IsMetric, CommonBL.MetricString, CommonBL.ImperialString), "")
      Maximum = CType(MaxInches * If(CommonBL.IsMetric, Length.InchToCm, 1), Decimal)

      ' Reaches the private upDownEdit text box by reflection. This handler is added after the
      ' base constructor's own, and resetting Handled lets characters such as unit letters be
      ' typed.
      ' (Mono's NumericUpDown holds the box in its field txtView.)
      AddHandler CType(If(Me.GetType.GetField("upDownEdit", _
                     System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic), Me.GetType.GetField("txtView", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)).GetValue(Me), _
                 System.Windows.Forms.TextBox).KeyPress, AddressOf TextKeypress

   End Sub

   Private Sub TextKeypress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
      e.Handled = False
   End Sub

   Protected Overrides Sub UpdateEditText()
      Try
         If Not updatingText Then
            ' The flag makes any nested call made while Text is being set do nothing. Example: a
            ' Value of 2.546 shows as 2.55 plus the suffix.
            updatingText = True
            Me.Text = (System.Math.Round(Me.Value, 2) / 1).ToString & lengthString
            updatingText = False
         End If
      Catch ex As Exception
      End Try
   End Sub

   Protected Friend Shared Function PtsToText(pts As Single, Optional showSuffix As Boolean = True) As String
      ' Always works in cm with the metric suffix, whatever IsMetric is: 72 pt / 28.346457 gives
      ' "2.54".
      Return GetTextString(pts / Length.PointsToCm, showSuffix)
   End Function

   Private Shared Function GetTextString(valInCm As Single, Optional showSuffix As Boolean = True) As String
      Return (Math.Round(valInCm, 2) / 1).ToString & If(showSuffix, CommonBL.MetricString, "")
   End Function

   Private Sub NumericUpDownLength_ValueChanged(sender As Object, e As EventArgs) Handles Me.ValueChanged
      Try
         ' If the value has been changed by setting myNumUpDwn.Value rather than by user inputation 
         ' then update the CM variable. This is to correct any rounding errors after user edit.    
         If Not Me.UserEdit AndAlso Cm IsNot Nothing Then

            ' The snap is skipped when the new Value is one Increment from the old one, as after a
            ' spin step.
            If (CType(Math.Round(Me.Value, 1) + Me.Increment, Double) <> Cm.Centimeters) _
                  And (CType(Math.Round(Me.Value, 1) - Me.Increment, Double) <> Cm.Centimeters) Then

               Dim Conv As Integer = If(CommonBL.IsMetric, 100, 100)

               If Me.Value < Cm.Centimeters Then
                  ' Example: the old value is 3.00 and the new one is 2.9951. 299.51 rounds to
                  ' 299.5, and Ceiling gives 300, so the Value is 3.00. Setting Value re-enters
                  ' this handler, and since nothing changes there, it stops.
                  Me.Value = CType((Math.Ceiling(Math.Round(Me.Value * Conv, 1))) / Conv, Decimal)

               ElseIf Me.Value > Cm.Centimeters Then
                  Me.Value = CType((Math.Floor(Math.Round(Me.Value * Conv, 1))) / Conv, Decimal)
               End If

            End If

         End If
         Cm = Length.FromCentimetres(CType(Me.Value, Double))
      Catch ex As Exception
      End Try
   End Sub

   Private Sub NumericUpDownLength_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
      Try
         If Cm IsNot Nothing Then
            ' The parsed number is already in Value's unit. If it matches the stored value at
            ' DecimalPlaces, the text and Value are left as they are.
            Dim TextValue As Decimal = Length.GetValueFromText(Me.Text)
            TextValue = Math.Max(Minimum, Math.Min(Maximum, TextValue))
            If CType(Math.Round(TextValue, Me.DecimalPlaces), Double) = Math.Round(Cm.Centimeters, Me.DecimalPlaces) Then
               Exit Sub
            End If
            Me.Value = TextValue
            Me.Value = Math.Max(Minimum, Math.Min(Maximum, Me.Value))
            ' Puts the unit suffix back on the text the user typed.
            UpdateEditText()
         End If
      Catch ex As Exception
      End Try
   End Sub

   Public Property ValueInCm() As Single
      Get
         Return CType(If(CommonBL.IsMetric, CType(Me.Value, Single), CType(Me.Value, Single) * 2.54F), Single)
      End Get
      Set(ByVal value As Single)
         If Not CommonBL.IsMetric Then
            ' Example: in imperial mode, 5.08 cm becomes 2 inches before clamping.
            value = value / 2.54F
         End If
         Me.Value = CType(Math.Max(CType(Me.Minimum, Single), Math.Min(CType(Me.Maximum, Single), value)), Decimal)
      End Set
   End Property

   Private Sub NumericUpDownLength_MouseEnter(sender As Object, e As EventArgs) Handles Me.MouseEnter
      If Tooltip.GetToolTip(Me) = "" Then
         ' Built once on first hover, so later Minimum or Maximum changes don't show. Option
         ' Compare Text makes the empty check case-insensitive.
         Tooltip.SetToolTip(Me, String.Format("Enter a value from {0}{1} to {2}{3}", Math.Round(Me.Minimum, 2), lengthString, Math.Round(Me.Maximum, 2), lengthString))
      End If
   End Sub

   Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
      MyBase.OnPaint(e)
   End Sub

   Public Property ValueInPts() As Single
      Get
         ' Example: in metric mode a Value of 2.54 cm returns 72 points.
         Return CType(If(CommonBL.IsMetric, CType(Me.Value, Single) * Length.PointsToCm, CType(Me.Value, Single) * Length.PointsToInch), Single)
      End Get
      Set(ByVal value As Single)
         Me.Value = CType(Math.Max(CType(Me.Minimum, Single), Math.Min(CType(Me.Maximum, Single), value / If(CommonBL.IsMetric, Length.PointsToCm, Length.PointsToInch))), Decimal)
      End Set
   End Property

End Class
End Namespace
