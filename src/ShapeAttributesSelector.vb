' Keeps a list of shape attribute types in step with the dialog's checkboxes and, after every
' toggle, passes the dialog and that list to selectSameAttributes, while the Select button only
' hides the dialog.
Imports QuaveVan.Features
Imports PTRibbon

Public Class ShapeAttributesSelector
    Inherits QuaveVan.Common.DefaultDialog

    ''' <summary>
    ''' Holds the attribute types of the checked boxes in the order they were checked. Each handler
    ''' adds on check and removes on uncheck, so an attribute appears at most once while only these
    ''' handlers change it. The same instance goes to every selectSameAttributes call.
    ''' </summary>
    Private ReadOnly attr As List(Of ShapeAttributeTypes) = New List(Of ShapeAttributeTypes)

    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click
        ' Hide leaves the dialog undisposed, so its checkbox states and the collected attributes
        ' are still in place if the same instance is shown again.
        Me.Hide()
    End Sub

    Private Sub cbHeight_CheckedChanged(sender As Object, e As EventArgs) Handles cbHeight.CheckedChanged
        ' CheckedChanged fires only when the state actually flips, which keeps Add and Remove
        ' alternating. Remove on an absent value just returns False rather than throwing.
        If cbHeight.Checked Then attr.Add(ShapeAttributeTypes.Height) Else attr.Remove(ShapeAttributeTypes.Height)
        ' Reruns with the whole current set after every toggle. For example, checking Height then
        ' Width calls it first with [Height] and then with [Height, Width], and clearing the last
        ' box calls it with an empty list.
        selectSameAttributes(Me, attr)
    End Sub

    Private Sub cbWidth_CheckedChanged(sender As Object, e As EventArgs) Handles cbWidth.CheckedChanged
        If cbWidth.Checked Then attr.Add(ShapeAttributeTypes.Width) Else attr.Remove(ShapeAttributeTypes.Width)
        selectSameAttributes(Me, attr)
    End Sub

    Private Sub cbShape_CheckedChanged(sender As Object, e As EventArgs) Handles cbShape.CheckedChanged
        If cbShape.Checked Then attr.Add(ShapeAttributeTypes.Shape) Else attr.Remove(ShapeAttributeTypes.Shape)
        selectSameAttributes(Me, attr)
    End Sub

    Private Sub cbFont_CheckedChanged(sender As Object, e As EventArgs) Handles cbFont.CheckedChanged
        If cbFont.Checked Then attr.Add(ShapeAttributeTypes.Font) Else attr.Remove(ShapeAttributeTypes.Font)
        selectSameAttributes(Me, attr)
    End Sub

    Private Sub cbFontSize_CheckedChanged(sender As Object, e As EventArgs) Handles cbFontSize.CheckedChanged
        If cbFontSize.Checked Then attr.Add(ShapeAttributeTypes.FontSize) Else attr.Remove(ShapeAttributeTypes.FontSize)
        selectSameAttributes(Me, attr)
    End Sub

    Private Sub cbLineColor_CheckedChanged(sender As Object, e As EventArgs) Handles cbLineColor.CheckedChanged
        If cbLineColor.Checked Then attr.Add(ShapeAttributeTypes.LineColor) Else attr.Remove(ShapeAttributeTypes.LineColor)
        selectSameAttributes(Me, attr)
    End Sub

    Private Sub cbFill_CheckedChanged(sender As Object, e As EventArgs) Handles cbFillColor.CheckedChanged
        ' Follows the same pattern, mapping the fill-color box to FillColor.
        If cbFillColor.Checked Then attr.Add(ShapeAttributeTypes.FillColor) Else attr.Remove(ShapeAttributeTypes.FillColor)
        selectSameAttributes(Me, attr)
    End Sub

    Private Sub cbShadow_CheckedChanged(sender As Object, e As EventArgs) Handles cbShadow.CheckedChanged
        If cbShadow.Checked Then attr.Add(ShapeAttributeTypes.Shadow) Else attr.Remove(ShapeAttributeTypes.Shadow)
        selectSameAttributes(Me, attr)
    End Sub


    Private Sub cbTextVerticalAlignment_CheckedChanged(sender As Object, e As EventArgs) Handles cbTextVerticalAlignment.CheckedChanged
        ' Vertical and horizontal alignment are separate entries, so either can be matched without
        ' the other.
        If cbTextVerticalAlignment.Checked Then attr.Add(ShapeAttributeTypes.TextAlignVertical) Else attr.Remove(ShapeAttributeTypes.TextAlignVertical)
        selectSameAttributes(Me, attr)
    End Sub

    Private Sub cbTextHorizontalAlignment_CheckedChanged(sender As Object, e As EventArgs) Handles cbTextHorizontalAlignment.CheckedChanged
        If cbTextHorizontalAlignment.Checked Then attr.Add(ShapeAttributeTypes.TextAlignHorizontal) Else attr.Remove(ShapeAttributeTypes.TextAlignHorizontal)
        selectSameAttributes(Me, attr)
    End Sub

    Private Sub cbFontColor_CheckedChanged(sender As Object, e As EventArgs) Handles cbFontColor.CheckedChanged
        If cbFontColor.Checked Then attr.Add(ShapeAttributeTypes.FontColor) Else attr.Remove(ShapeAttributeTypes.FontColor)
        selectSameAttributes(Me, attr)
    End Sub

    Private Sub cbBoldness_CheckedChanged(sender As Object, e As EventArgs) Handles cbBoldness.CheckedChanged
        If cbBoldness.Checked Then attr.Add(ShapeAttributeTypes.Boldness) Else attr.Remove(ShapeAttributeTypes.Boldness)
        selectSameAttributes(Me, attr)
    End Sub

    Private Sub cbItalics_CheckedChanged(sender As Object, e As EventArgs) Handles cbItalics.CheckedChanged
        If cbItalics.Checked Then attr.Add(ShapeAttributeTypes.Italics) Else attr.Remove(ShapeAttributeTypes.Italics)
        ' Any further attribute needs its own checkbox handler that follows this
        ' add-or-remove-then-reselect pattern.
        selectSameAttributes(Me, attr)
    End Sub
    Private Sub ToolTip1_Popup(sender As Object, e As PopupEventArgs) Handles ToolTip1.Popup

    End Sub
End Class
