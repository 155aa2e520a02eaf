' Dialog that loads four margins into centimetre fields, writes the edited values back into
' CustomMargins only on OK, and reports the choice through DialogResult.
Imports QuaveVan.Margins.BL

<System.Runtime.InteropServices.ComVisible(False)>
Public Class CustomShapeMargins
	Protected Friend CustomMargins As New MarginsNew

	Public Sub New(margin As MarginsNew)

		' This call is required by the designer.
		InitializeComponent()

		CustomTop.ValueInCm = margin.Top
		CustomRight.ValueInCm = margin.Right
		CustomBottom.ValueInCm = margin.Bottom

		CustomLeft.ValueInCm = margin.Left


		' OK_Click writes the edited values into this object.
		CustomMargins = margin

	End Sub

	Private Sub OK_Click(sender As Object, e As EventArgs) Handles OK.Click
		CustomMargins.Top = CustomTop.ValueInCm
		CustomMargins.Right = CustomRight.ValueInCm
		CustomMargins.Bottom = CustomBottom.ValueInCm
		CustomMargins.Left = CustomLeft.ValueInCm
		' Closes a modal dialog, signalling the caller to read CustomMargins.
		Me.DialogResult = DialogResult.OK
	End Sub

	Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
		' CustomMargins keeps its loaded values.
		Me.DialogResult = DialogResult.Cancel
	End Sub

End Class
