' Hosts the agenda editor in a dialog: on load it gives the editor its parent, lays it out, sets a
' scaled height and resizes its controls, and it redoes the layout on each resize. Key presses are
' routed here: Escape closes (with a prompt if changes are pending), and editing hotkeys act only
' while the edit page is shown.
Imports QuaveVan.Features

Public Class AgendaWindow
    Inherits Common.DefaultDialog

    Private Sub AgendaWindow_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CreateAgenda.SetParent(Me)
        Label1.ForeColor = ColorPPPBlue
        CreateAgenda.UpdateLayout(False)
        ' The base height of 600 is scaled and then rounded by CInt; for example, a scale of 1.25
        ' gives 750.
        Me.Height = CInt(600.0F * GetScaledSize(1.0F))
        CreateAgenda.ResizeControls()
    End Sub

    Public Function FindFocussedControl(ctr As Control) As Control
        ' Walks down the ActiveControl chain until it reaches a non-container control; if any
        ' ActiveControl is Nothing, the TypeOf test fails and Nothing is returned.
        Do While TypeOf ctr Is ContainerControl
            ctr = DirectCast(ctr, ContainerControl).ActiveControl
        Loop
        Return ctr
    End Function

    Private Sub Form1_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            If CreateAgenda.ChangesPending Then
                ' DefaultButton2 makes No the default, so pressing Enter keeps the window open; No
                ' and Cancel both leave it showing.
                If MyMsgBox($"Agenda changes have not been applied to the presentation. {vbCrLf}{vbCrLf}Close the Agenda Wizard without making any changes to the presentation?",
                        MsgBoxStyle.YesNoCancel Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Exclamation, "", False, False) = MsgBoxResult.Yes Then
                    Hide()

                End If
            Else
                Hide()
            End If
        ElseIf CreateAgenda.Page = CreateAgenda.EditPage Then   'Some editing hotkeys are not used if the CreateAgenda Editor is not active
            If e.KeyCode = Keys.Delete Then
                ' The key passes through whenever SelectedRowsDelete returns False.
                e.SuppressKeyPress = CreateAgenda.SelectedRowsDelete(True)
            ElseIf e.KeyCode = Keys.A AndAlso e.Modifiers = Keys.Control Then
                CreateAgenda.ExtendSelection(e.KeyCode)
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.C AndAlso e.Modifiers = Keys.Control Then
                Dim focussed = FindFocussedControl(ActiveControl)
                ' A TextBox with selected text keeps its normal copy; otherwise the editor's own
                ' Copy runs.
                If TypeOf focussed Is TextBox AndAlso CType(focussed, TextBox).SelectionLength > 0 Then
                    'Let the standard Copy happen
                Else
                    e.SuppressKeyPress = True
                    CreateAgenda.Copy(Nothing)
                End If
            ElseIf (e.KeyCode = Keys.V AndAlso e.Modifiers = Keys.Control) OrElse (e.KeyCode = Keys.Insert AndAlso e.Modifiers = Keys.Shift) AndAlso (CreateAgenda.Page = CreateAgenda.EditPage) Then
                Dim text = Clipboard.GetText
                ' Only text with line breaks or a leading tab is imported; any other text is
                ' pasted normally into the focused control.
                If text.Contains(vbCr) OrElse text.StartsWith(vbTab) Then
                    CreateAgenda.ImportFromText(Nothing, "", True, False)
                    e.SuppressKeyPress = True
                End If
            ElseIf e.KeyCode = Keys.Up OrElse e.KeyCode = Keys.Down Then
                If e.Modifiers = Keys.Shift Then
                    CreateAgenda.ExtendSelection(e.KeyCode)
                    e.SuppressKeyPress = True
                End If
            End If
        End If
    End Sub

    Private Sub AgendaWindow_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Resize can fire before the designer has created CreateAgenda.
        If CreateAgenda Is Nothing Then Exit Sub
        CreateAgenda.UpdateLayout(True)
        ' Keeps equal left and right margins; for example, a client width of 500 and Left of 10
        ' give 480.
        CreateAgenda.Width = Me.ClientSize.Width - (CreateAgenda.Left * 2)    'This is incase horizontal autoscale is implemented later
        CreateAgenda.ResizeControls()
    End Sub

    Private Sub CreateAgenda_Load(sender As Object, e As EventArgs) Handles CreateAgenda.Load

    End Sub
End Class
