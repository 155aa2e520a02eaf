' Applies the current Office theme colours to a control tree at run time. SetColors walks a
' control and its descendants recursively, and SetColor picks colours for one control by testing
' its type against the shared type tables in a fixed order. The first rule that matches sets the
' colours and returns, so rule order decides the result for a type listed in more than one table.
' Controls whose AccessibleName carries the exclusion marker get only the name-based rules
' instead. Option Compare Text makes the = comparisons on AccessibleName and Name
' case-insensitive.
Option Compare Text

Imports System.ComponentModel

Namespace Common
<System.Runtime.InteropServices.ComVisibleAttribute(False)>
Public Class DefaultControl
    Inherits UserControl
    ''' <summary>
    ''' The tables are matched against the exact runtime type through Contains(ctrl.GetType), so a
    ''' subclass of a listed type does not match; only the TypeOf checks in SetColor cover
    ''' subclasses.
    ''' </summary>
    Private Shared ReadOnly ControlsWithGreyBackgroundsRequiringBlackText() As Type = New Type() {GetType(Windows.Forms.TextBox), GetType(ListBox), GetType(ComboBox), GetType(CheckedListBox)}
    Private Shared ReadOnly ControlsWithGreyBackgroundsRequiringBlackTextListView() As Type = New Type() {GetType(ListView)}
    Private Shared ReadOnly ControlsWithForegroundChangeOnly() As Type = New Type() {GetType(Label), GetType(GroupBox)}
    Private Shared ReadOnly ControlsWithBackgroundChangeOnly() As Type = New Type() {GetType(Panel), GetType(TableLayoutPanel), GetType(RichTextBox)}
    Private Shared ReadOnly ControlsWithForeAndBackground() As Type = New Type() {GetType(Form), GetType(TabControl)}
    Private Shared ReadOnly ControlsWithButton() As Type = New Type() {GetType(Button)}
    Private Shared ReadOnly ControlsWithColorPickerButton() As Type = New Type() {GetType(ColorPickerButton)}
    Private Shared ReadOnly ControlsWithMenu() As Type = New Type() {GetType(ColorPickerDropDown)}

    ''' <summary>
    ''' Label is here and also in ControlsWithForegroundChangeOnly; the heading rule is tested
    ''' first, so a Label at 10pt or more, or in RoyalBlue, gets the heading colour, and any other
    ''' Label falls through to the plain foreground rule.
    ''' </summary>
    Private Shared ReadOnly ControlsWithHeading() As Type = New Type() {GetType(Label), GetType(FormattedLabel)}

    ''' <summary>
    ''' Does nothing at design time, so the designer keeps the authored colours. Recursive calls
    ''' pass the default True, so changeCurrentControl = False skips only the root while every
    ''' descendant is still themed.
    ''' </summary>
    Protected Friend Shared Sub SetColors(ByRef control As Control, Optional ByVal changeCurrentControl As Boolean = True)
        If LicenseManager.UsageMode = LicenseUsageMode.Runtime Then

            If changeCurrentControl Then
                ' do the control
                SetColor(control)
            End If
            For Each childControl As Control In control.Controls
                SetColors(childControl)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Colours one control only; the first matching branch returns, and a control that matches no
    ''' rule keeps its colours.
    ''' </summary>
    Private Shared Sub SetColor(ByRef ctrl As Control)

        ' Named Exclusions
        If ctrl.AccessibleName = "IGNORE-UI-COLOR-THEME-CHANGE" Then
            ' An excluded control is themed only by its Name (lblFilter, ColorPickerDropDown,
            ' BorderPanel) or, failing those, because it is a Label or a Label subclass; any other
            ' excluded control is left untouched.
            Debug.WriteLine($"Named Control: {ctrl.Name}")
            ' Ribbon Filter Row
            If ctrl.Name = "lblFilter" Then
                ctrl.BackColor = AddinCore.OfficeThemeColor.BackgroundColorTextEntry
                ctrl.ForeColor = AddinCore.OfficeThemeColor.ForegroundColor
                Return
            End If

            ' Ribbon Border
            If ctrl.Name = "ColorPickerDropDown" Then
                ctrl.BackColor = AddinCore.OfficeThemeColor.BackgroundColorRibbon
                Return
            End If

            If ctrl.Name = "BorderPanel" Then
                ctrl.BackColor = AddinCore.OfficeThemeColor.BackgroundColorMenuNoHover
                ctrl.ForeColor = AddinCore.OfficeThemeColor.ForegroundColorMenu
                Return
            End If

            ' Generic named labels
            If TypeOf ctrl Is Label Then
                ctrl.BackColor = AddinCore.OfficeThemeColor.BackgroundColorMenuNoHover
                ctrl.ForeColor = AddinCore.OfficeThemeColor.ForegroundColorMenu
                Return
            End If

        Else
            If ControlsWithForeAndBackground.Contains(ctrl.GetType) Then
                ctrl.BackColor = AddinCore.OfficeThemeColor.BackgroundColor
                ctrl.ForeColor = AddinCore.OfficeThemeColor.ForegroundColor
                Return
            End If
            If ControlsWithButton.Contains(ctrl.GetType) Then

                Dim control = CType(ctrl, Button)
                control.UseVisualStyleBackColor = True
                control.BackColor = AddinCore.OfficeThemeColor.BackgroundColor
                control.ForeColor = AddinCore.OfficeThemeColor.ForegroundColor
                Return
            End If

            ' The cast requires ColorPickerButton to be a Button; only the foreground is set, so
            ' the picker's own background is kept.
            If ControlsWithColorPickerButton.Contains(ctrl.GetType) Then

                Dim control = CType(ctrl, Button)
                control.UseVisualStyleBackColor = True
                control.ForeColor = AddinCore.OfficeThemeColor.ForegroundColorPickerButton(False)
                Return
            End If

            ' add check for forms, tables, else rich text boxes
            If ControlsWithBackgroundChangeOnly.Contains(ctrl.GetType) Then
                ctrl.BackColor = AddinCore.OfficeThemeColor.BackgroundColor
                Return
            End If

            ' TypeOf also matches subclasses, and a LinkLabel would not match the exact-type Label
            ' entries. Link, visited and active states share one colour.
            If TypeOf ctrl Is LinkLabel Then
                Dim LinkLabel = CType(ctrl, LinkLabel)
                LinkLabel.LinkColor = AddinCore.OfficeThemeColor.ForegroundColorHyperlink
                LinkLabel.VisitedLinkColor = AddinCore.OfficeThemeColor.ForegroundColorHyperlink
                LinkLabel.ActiveLinkColor = AddinCore.OfficeThemeColor.ForegroundColorHyperlink
                LinkLabel.DisabledLinkColor = AddinCore.OfficeThemeColor.ForegroundColorDisabled
                Return
            End If

            ' Example: a 9pt Label in its default colour fails both tests and falls through to the
            ' foreground-only rule, while a FormattedLabel that fails them matches none of the
            ' later tables.
            If ControlsWithHeading.Contains(ctrl.GetType) Then
                ' Only check headers in font size 10 or above, or in royal blue
                If ctrl.Font.Size >= 10 OrElse ctrl.ForeColor = Color.RoyalBlue Then
                    ctrl.ForeColor = AddinCore.OfficeThemeColor.ForegroundColorHeading
                    Return
                End If
            End If

            If ControlsWithForegroundChangeOnly.Contains(ctrl.GetType) Then
                ctrl.ForeColor = AddinCore.OfficeThemeColor.ForegroundColor
                Return
            End If

            If TypeOf ctrl Is RadioButton Then
                CType(ctrl, RadioButton).ForeColor = AddinCore.OfficeThemeColor.ForegroundColor
                Return
            End If
            If TypeOf ctrl Is CheckBox Then
                Dim cb = CType(ctrl, CheckBox)
                cb.ForeColor = AddinCore.OfficeThemeColor.ForegroundColor
                Return
            End If
            If ControlsWithMenu.Contains(ctrl.GetType) Then
                ' Unhighlighted
                ctrl.BackColor = AddinCore.OfficeThemeColor.BackgroundColorMenuNoHover
                ctrl.ForeColor = AddinCore.OfficeThemeColor.ForegroundColor
                Return
            End If

            ' Other Menus
            If {"ContextMenuStrip", "StickyLabel"}.Contains(ctrl.GetType.Name) Then
                ctrl.ForeColor = AddinCore.OfficeThemeColor.ForegroundColorMenu
                ctrl.BackColor = AddinCore.OfficeThemeColor.BackgroundColorMenuNoHover
                Return
            End If

            If ControlsWithGreyBackgroundsRequiringBlackText.Contains(ctrl.GetType) Then
                ctrl.BackColor = AddinCore.OfficeThemeColor.BackgroundColorTextEntry
                ctrl.ForeColor = AddinCore.OfficeThemeColor.ForegroundColor(True)
                Return
            End If

            ' Only the ListView's own colours change here; its items are not touched.
            If ControlsWithGreyBackgroundsRequiringBlackTextListView.Contains(ctrl.GetType) Then
                ctrl.BackColor = AddinCore.OfficeThemeColor.BackgroundColorTextEntryListView
                ctrl.ForeColor = AddinCore.OfficeThemeColor.ForegroundColor(True)
            End If

        End If
    End Sub

End Class
End Namespace
