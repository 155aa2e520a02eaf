' Code-behind for a font replacement window whose DataContext is a FontReplacerVM. Lost-focus
' handlers keep the minimum and maximum font sizes consistent and copy the list's ticked fonts
' into the view model. When the window is activated, the view model's selected fonts are copied
' back into the list.
Option Compare Text

Imports System.Runtime.InteropServices
Imports System.Windows
Imports System.Windows.Controls

<ComVisible(False)> _
Public Class FontReplacer
    Private Sub OnMinFontSizeLostFocus(sender As Object, e As RoutedEventArgs)
        ' An empty box reads as 0, so with a minimum of 14 and an empty maximum, the maximum
        ' becomes 14.
        Dim minValue As Single = minFontSize.Value.GetValueOrDefault()
        Dim maxValue As Single = maxFontSize.Value.GetValueOrDefault()
        If minValue > maxValue Then
            maxFontSize.Value = minValue
        End If
    End Sub
    Private Sub OnMaxFontSizeLostFocus(sender As Object, e As RoutedEventArgs)
        Dim minValue As Single = minFontSize.Value.GetValueOrDefault()
        Dim maxValue As Single = maxFontSize.Value.GetValueOrDefault()
        ' For example, if the minimum is 12 and the maximum is changed to 8, the minimum is
        ' lowered to 8.
        If maxValue < minValue Then
            minFontSize.Value = maxValue
        End If
    End Sub

    Private Sub Window_Activated(sender As Object, e As EventArgs)
        ' Any exception is ignored, including one raised when the DataContext is not a
        ' FontReplacerVM.
        Try
            Dim fontReplacerVM As FontReplacerVM = TryCast(Me.DataContext, FontReplacerVM)
            fontReplacerVM.CheckActivePresentationChange()
            ' This only adds fonts that are missing from the list's selection; existing extra
            ' selections stay.
            For Each font In fontReplacerVM.SelectedOldFontNames
                If Not OldFontsListBox.SelectedItems.Contains(font) Then OldFontsListBox.SelectedItems.Add(font)
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The ticked fonts are handed to the view model when the list loses focus (before a button
    ''' click runs); the toolkit stand-in's CheckComboBox has no selected-items property to bind.
    ''' </summary>
    Private Sub OldFontsListBox_LostFocus(sender As Object, e As RoutedEventArgs)
        CType(DataContext, FontReplacerVM).SelectedOldFontNames = New ObjectModel.ObservableCollection(Of String)(OldFontsListBox.SelectedItems.Cast(Of String)())
    End Sub

    Private Sub ComboBox_LostFocus(sender As Object, e As RoutedEventArgs)
        Dim ComboBox As Xceed.Wpf.Toolkit.WatermarkComboBox = CType(sender, Xceed.Wpf.Toolkit.WatermarkComboBox)
        Dim itemList As ItemCollection = ComboBox.Items
        'If not in comboBox item then clear comobox
        If ComboBox.Text <> "" AndAlso Not itemList.Contains(ComboBox.Text) Then
            CommonBL.MyMsgBox("Please select a valid option from the list", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Invalid Input", False, False)
            ComboBox.Text = String.Empty
        End If
    End Sub
End Class
