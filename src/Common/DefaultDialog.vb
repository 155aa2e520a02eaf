' Themes a dialog with the current Office colours and keeps it in step with theme changes. The
' constructor subscribes to system preference changes, which ask the theme object to check for a
' change. Handle creation registers the WM_MSO_BROADCASTCHANGE window message and tints the title
' bar through DWM. OnLoad and each arrival of that message run CheckAndUpdateThemeColor, which
' refreshes the theme and, when the dialog's colours differ from it, recolours every descendant
' through SetColors and SetColor. SetColor keeps the rule order of DefaultControl.SetColor on
' instance tables but also recolours ListView items and has no type-name rule.
' InitialiseProductName uses GetControls to replace a product name in the controls' text.
Option Compare Text

Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

Namespace Common
''' <summary>
''' Replacement dialog for default ones. Gives more control over colours.
''' </summary>
<ComVisibleAttribute(False)>
Public Class DefaultDialog

    ''' <summary>
    ''' attr takes one of the DWMWA_ ids below, and attrValue carries a COLORREF packed into an
    ''' Integer, with its size in bytes in attrSize.
    ''' </summary>
    Private Declare Function DwmSetWindowAttribute Lib "dwmapi.dll" (ByVal hwnd As IntPtr, ByVal attr As Integer, ByRef attrValue As Integer, ByVal attrSize As Integer) As Integer

    Const DWMWA_BORDER_COLOR As Integer = 34
    Const DWMWA_CAPTION_COLOR As Integer = 35
    Const DWMWA_TEXT_COLOR As Integer = 36

    ''' <summary>
    ''' Instance copies of the type tables that SetColor matches against the exact runtime type, so
    ''' subclasses of the listed types do not match.
    ''' </summary>
    Private controlsWithGreyBackgroundsRequiringBlackText() As Type = New Type() {GetType(Windows.Forms.TextBox), GetType(ListBox), GetType(ComboBox), GetType(CheckedListBox)}
    Private controlsWithGreyBackgroundsRequiringBlackTextListView() As Type = New Type() {GetType(ListView)}
    Private controlsWithForegroundChangeOnly() As Type = New Type() {GetType(Label), GetType(GroupBox)}
    Private controlsWithBackgroundChangeOnly() As Type = New Type() {GetType(Panel), GetType(TableLayoutPanel), GetType(RichTextBox)}
    Private controlsWithForeAndBackground() As Type = New Type() {GetType(Form), GetType(TabControl)}
    Private ControlsWithButton() As Type = New Type() {GetType(Button)}
    Private ControlsWithColorPickerButton() As Type = New Type() {GetType(ColorPickerButton)}
    Private controlsWithMenu() As Type = New Type() {GetType(ColorPickerDropDown)}
    Private controlsWithHeading() As Type = New Type() {GetType(Label), GetType(FormattedLabel)}

    Protected Overrides Sub OnHandleCreated(e As EventArgs)
        MyBase.OnHandleCreated(e)

        Try
            ' RegisterWindowMessage returns the same id for the same string in every process, and
            ' storing it in the shared field lets WndProc recognise the broadcast.
            CommonBL.NativeMethods.WM_MSO_BROADCASTCHANGE = CommonBL.NativeMethods.RegisterWindowMessage("WM_MSO_BROADCASTCHANGE")
        Catch ex As TypeLoadException
            ' No user32 (Dll/EntryPointNotFound: the stand-in host on Mono): no broadcast message to listen for.
        End Try

        ' Set the title bar text color based on background color
        Try
            ' Any exception from the theme lookup or the DWM calls is discarded, so handle
            ' creation still completes with the default title bar.
            SetTitleBarColors(AddinCore.OfficeThemeColor?.BackgroundColor, AddinCore.OfficeThemeColor?.ForegroundColor(True))
        Catch ex As Exception

        End Try

    End Sub

    Private Sub SetTitleBarColors(ByVal captionColor As Color, ByVal textColor As Color)
        ' ColorTranslator.ToWin32 packs red into the low byte, the COLORREF layout DWM takes; pure
        ' red, RGB(255,0,0), becomes &H0000FF.
        Dim iCaptionColor As Integer = ColorTranslator.ToWin32(captionColor)

        Dim iTextColor As Integer = ColorTranslator.ToWin32(textColor)
        ' The HRESULT results are ignored, so a system without these attributes keeps its usual
        ' title bar.
        DwmSetWindowAttribute(Me.Handle, DWMWA_CAPTION_COLOR, iCaptionColor, Marshal.SizeOf(iCaptionColor))
        DwmSetWindowAttribute(Me.Handle, DWMWA_TEXT_COLOR, iTextColor, Marshal.SizeOf(iTextColor))
    End Sub

    Protected Overrides Sub WndProc(ByRef m As Message)
        ' The broadcast message is handled here and not passed to the base WndProc; every other
        ' message goes through normally.
        If m.Msg = CommonBL.NativeMethods.WM_MSO_BROADCASTCHANGE Then
            CheckAndUpdateThemeColor(Me)
        Else
            MyBase.WndProc(m)
        End If
    End Sub


    Public Sub InitialiseProductName()
        ' Change product name in dialog
        Dim x As Control = Me
        Dim vControls As List(Of Control) = GetControls(x)
        ' All is used only as a loop: the lambda always returns True, so every control is visited,
        ' and a failure on one control is swallowed without stopping the rest. String.Contains and
        ' Replace compare ordinally, so only the exact casing "QuaveVan" is replaced; e.g. "About
        ' QuaveVan" becomes "About " followed by the product name. The dialog's own Text is not in
        ' the list and keeps its value.
        vControls.All(Function(Control)
                          Try
                              ' Enumerating web browser controls throws an exception, so ignore this type.
                              If Not TypeOf Control Is WebBrowser Then
                                  If Control.Text.Contains("QuaveVan") Then Control.Text = Control.Text.Replace("QuaveVan", CommonBL.ProductName)
                              End If
                          Catch ex As Exception

                          End Try

                          Return True
                      End Function)
    End Sub

    ''' <summary>
    ''' Walks the tree with an explicit stack instead of recursion and returns every descendant but
    ''' not parent itself. Example: parent holds A (with child A1) and B; popping parent adds A and
    ''' B and pushes A, then popping A adds A1, giving A, B, A1.
    ''' </summary>
    Public Function GetControls(ByRef parent As Control) As List(Of Control)
        Dim returnControls As New List(Of Control)
        Dim enumerateControls As New Stack(Of Control)()
        enumerateControls.Push(parent)

        While enumerateControls.Count > 0
            For Each ctrl As Control In enumerateControls.Pop().Controls
                ' Only controls with children are pushed, so leaves are added but never popped.
                If ctrl.HasChildren Then
                    enumerateControls.Push(ctrl)
                End If

                returnControls.Add(ctrl)
            Next
        End While

        Return returnControls
    End Function

    ''' <summary>
    ''' InitializeComponent builds the child controls before the handler can fire or OnLoad themes
    ''' them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        ' Register for change of user theme settings.
        AddHandler SystemEvents.UserPreferenceChanged, AddressOf UserPreferenceChangedHandler
    End Sub

    Private Sub UserPreferenceChangedHandler(sender As Object, e As UserPreferenceChangedEventArgs)
        ' This only refreshes the theme object and does not repaint; the dialog is recoloured
        ' later, on OnLoad or the broadcast message.
        If e.Category = UserPreferenceCategory.General Then
            ' When user preference changes, get the UI color again and see if theme has changed.
            AddinCore.OfficeThemeColor.CheckCurrentThemeChanged()
        End If
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        ' The base OnLoad raises Load first, so controls added by Load handlers are themed as
        ' well.
        MyBase.OnLoad(e)

        CheckAndUpdateThemeColor(Me)
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
    End Sub

    Protected Friend Sub CheckAndUpdateThemeColor(ctrl As Control)
        ' If in design mode in IDE, then skip this.
        If LicenseManager.UsageMode = LicenseUsageMode.Runtime Then
            ' The theme is refreshed first so that UpdateThemeColor compares against current
            ' colours.
            AddinCore.OfficeThemeColor.CheckCurrentThemeChanged()
            UpdateThemeColor(ctrl)
        End If
    End Sub

    ''' <summary>
    ''' The decision uses the dialog's own colours, not ctrl's: once they match the theme, further
    ''' calls do nothing until the theme changes. Example: the theme turns dark while the dialog is
    ''' still light, so BackColor differs, the dialog is recoloured and the descendants of ctrl are
    ''' repainted; an immediate second call finds equal colours and returns.
    ''' </summary>
    Protected Friend Sub UpdateThemeColor(ctrl As Control)
        ' If the background color has changed, paint control with new colors.
        If BackColor <> AddinCore.OfficeThemeColor.BackgroundColor OrElse
           ForeColor <> AddinCore.OfficeThemeColor.ForegroundColor Then
            Me.BackColor = AddinCore.OfficeThemeColor.BackgroundColor
            Me.ForeColor = AddinCore.OfficeThemeColor.ForegroundColor

            Try
                ' Layout stays suspended while many colour properties change; ResumeLayout(False)
                ' resumes without forcing a layout pass.
                ctrl.SuspendLayout()
                ' False skips ctrl itself; when ctrl is the dialog, its colours were set just
                ' above.
                SetColors(ctrl, False)
                ctrl.ResumeLayout(False)
            Catch ex As Exception

            End Try

        End If

    End Sub

    Protected Friend Sub UpdateControl(ctrl As Control)
    End Sub

    ''' <summary>
    ''' Unlike DefaultControl.SetColors there is no design-time check here; inside this class it is
    ''' reached only through UpdateThemeColor.
    ''' </summary>
    Private Sub SetColors(ByVal control As Control, Optional ByVal changeCurrentControl As Boolean = True)

        If changeCurrentControl Then
            ' do the control
            SetColor(control)
        End If
        For Each childControl As Control In control.Controls
            SetColors(childControl, True)
        Next
    End Sub

    ''' <summary>
    ''' Same first-match order as DefaultControl.SetColor, but with no ContextMenuStrip or
    ''' StickyLabel name rule, so those controls are themed here only if another rule matches them.
    ''' </summary>
    Private Sub SetColor(ByVal ctrl As Control)

        ' Named Exclusions
        If ctrl.AccessibleName = "IGNORE-UI-COLOR-THEME-CHANGE" Then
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
            If controlsWithForeAndBackground.Contains(ctrl.GetType) Then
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

            If ControlsWithColorPickerButton.Contains(ctrl.GetType) Then

                Dim control = CType(ctrl, Button)
                control.UseVisualStyleBackColor = True
                control.ForeColor = AddinCore.OfficeThemeColor.ForegroundColorPickerButton(False)
                Return
            End If

            ' add check for forms, tables, else rich text boxes
            If controlsWithBackgroundChangeOnly.Contains(ctrl.GetType) Then
                ctrl.BackColor = AddinCore.OfficeThemeColor.BackgroundColor
                Return
            End If

            If TypeOf ctrl Is LinkLabel Then
                Dim LinkLabel = CType(ctrl, LinkLabel)
                LinkLabel.LinkColor = AddinCore.OfficeThemeColor.ForegroundColorHyperlink
                LinkLabel.VisitedLinkColor = AddinCore.OfficeThemeColor.ForegroundColorHyperlink
                LinkLabel.ActiveLinkColor = AddinCore.OfficeThemeColor.ForegroundColorHyperlink
                LinkLabel.DisabledLinkColor = AddinCore.OfficeThemeColor.ForegroundColorDisabled
                Return
            End If

            If controlsWithHeading.Contains(ctrl.GetType) Then
                ' Only check headers in font size 10 or above, or in royal blue
                If ctrl.Font.Size >= 10 OrElse ctrl.ForeColor = Color.RoyalBlue Then
                    ctrl.ForeColor = AddinCore.OfficeThemeColor.ForegroundColorHeading
                    Return
                End If
            End If

            If controlsWithForegroundChangeOnly.Contains(ctrl.GetType) Then
                ctrl.ForeColor = AddinCore.OfficeThemeColor.ForegroundColor
                Return
            End If

            If TypeOf ctrl Is RadioButton Then
                Dim radiocontrol = CType(ctrl, RadioButton)
                radiocontrol.ForeColor = AddinCore.OfficeThemeColor.ForegroundColor
                Return
            End If
            If TypeOf ctrl Is CheckBox Then
                Dim CheckBoxcontrol = CType(ctrl, CheckBox)
                CheckBoxcontrol.ForeColor = AddinCore.OfficeThemeColor.ForegroundColor
                Return
            End If
            If controlsWithMenu.Contains(ctrl.GetType) Then
                ' Unhighlighted
                ctrl.BackColor = AddinCore.OfficeThemeColor.BackgroundColorMenuNoHover
                ctrl.ForeColor = AddinCore.OfficeThemeColor.ForegroundColor
                Return
            End If

            If controlsWithGreyBackgroundsRequiringBlackText.Contains(ctrl.GetType) Then
                ctrl.BackColor = AddinCore.OfficeThemeColor.BackgroundColorTextEntry
                ctrl.ForeColor = AddinCore.OfficeThemeColor.ForegroundColor(True)
                Return
            End If

            If controlsWithGreyBackgroundsRequiringBlackTextListView.Contains(ctrl.GetType) Then
                ctrl.BackColor = AddinCore.OfficeThemeColor.BackgroundColorTextEntryListView
                ctrl.ForeColor = AddinCore.OfficeThemeColor.ForegroundColor(True)

                ' Enumerate the items and set backcolor to entry listview background color
                Dim control = CType(ctrl, ListView)
                ' Each ListViewItem holds its own BackColor and ForeColor, so items are set one by
                ' one; an empty list gives the range 0 To -1, and the body never runs.
                For ind = 0 To control.Items.Count - 1
                    control.Items(ind).BackColor = AddinCore.OfficeThemeColor.BackgroundColorTextEntryListView
                    control.Items(ind).ForeColor = AddinCore.OfficeThemeColor.ForegroundColor(True)
                Next
                Return
            End If

        End If
    End Sub

End Class
End Namespace
