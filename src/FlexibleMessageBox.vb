''' <summary>
''' A message box that can be resized, with its text in a scrollable box, behind CommonBL.MyMsgBox.
''' It takes the same buttons, icon and default button as MessageBox.Show and returns the same
''' DialogResult. With showCheckbox set it adds a "don't show again" box: checkboxResult comes in as
''' "show this message" (True leaves the box unticked) and goes out as False once the user ticks it.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class FlexibleMessageBox
    Inherits Common.DefaultDialog

    Private Const DontShowAgainText As String = "Don't show this message again"
    ''' <summary>
    ''' Largest share of the screen's working area the box grows to before the text scrolls.
    ''' </summary>
    Private Const MaxScreenShare As Double = 0.7

    Friend WithEvents TxtMessage As RichTextBox
    Friend WithEvents PicIcon As PictureBox
    Friend WithEvents ChkDontShow As CheckBox
    Friend WithEvents PnlButtons As FlowLayoutPanel

    Public Overloads Shared Function Show(text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon, defaultButton As MessageBoxDefaultButton, ByRef showCheckbox As Boolean, ByRef checkboxResult As Boolean) As DialogResult
        Using box As New FlexibleMessageBox(text, caption, buttons, icon, defaultButton, showCheckbox, checkboxResult)
            Dim result As DialogResult = box.ShowDialog()
            If showCheckbox Then checkboxResult = Not box.ChkDontShow.Checked
            Return result
        End Using
    End Function

    Private Sub New(text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon, defaultButton As MessageBoxDefaultButton, showCheckbox As Boolean, checkboxResult As Boolean)
        Me.Text = caption
        Me.FormBorderStyle = FormBorderStyle.Sizable
        Me.MinimizeBox = False
        Me.MaximizeBox = False
        Me.ShowInTaskbar = False
        Me.TopMost = True
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Padding = New Padding(10)

        PicIcon = New PictureBox With {.Dock = DockStyle.Left, .Width = 44, .SizeMode = PictureBoxSizeMode.CenterImage, .Name = "PicIcon"}
        Dim sysIcon As Icon = IconFor(icon)
        If sysIcon IsNot Nothing Then PicIcon.Image = sysIcon.ToBitmap() Else PicIcon.Visible = False

        Dim message As String = If(text, "")
        TxtMessage = New RichTextBox With {.ReadOnly = True, .BorderStyle = BorderStyle.None,
            .BackColor = SystemColors.Window, .ScrollBars = RichTextBoxScrollBars.Vertical, .Dock = DockStyle.Fill,
            .Text = message, .TabStop = False, .Name = "TxtMessage"}

        ChkDontShow = New CheckBox With {.Text = DontShowAgainText, .AutoSize = True, .Visible = showCheckbox,
            .Checked = showCheckbox AndAlso Not checkboxResult, .Name = "ChkDontShow", .Margin = New Padding(0, 6, 20, 0)}

        PnlButtons = New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft,
            .AutoSize = True, .AutoSizeMode = AutoSizeMode.GrowAndShrink, .Padding = New Padding(0, 8, 0, 0), .Name = "PnlButtons"}

        Dim results As DialogResult() = ButtonsFor(buttons)
        Dim created As New List(Of Button)
        For Each r In results
            Dim btn As New Button With {.Text = ButtonText(r), .DialogResult = r, .Name = "Btn" & r.ToString(), .MinimumSize = New Size(80, 26), .AutoSize = True}
            created.Add(btn)
        Next
        ' Right to left: the last button is added first, so the first sits leftmost.
        For i As Integer = created.Count - 1 To 0 Step -1
            PnlButtons.Controls.Add(created(i))
        Next
        PnlButtons.Controls.Add(ChkDontShow)

        Dim defaultIndex As Integer = CInt(defaultButton) \ 256
        If defaultIndex >= created.Count Then defaultIndex = 0
        AcceptButton = created(defaultIndex)
        ' Escape (and the close box) answer Cancel where there is one, OK for a lone OK button.
        Dim cancelBtn = created.FirstOrDefault(Function(b) b.DialogResult = DialogResult.Cancel)
        If cancelBtn Is Nothing AndAlso created.Count = 1 Then cancelBtn = created(0)
        If cancelBtn IsNot Nothing Then CancelButton = cancelBtn

        Controls.Add(TxtMessage)
        Controls.Add(PicIcon)
        Controls.Add(PnlButtons)

        SizeToText(message)
        ActiveControl = created(defaultIndex)
    End Sub

    ''' <summary>
    ''' Fits the box to the text, up to MaxScreenShare of the working area; the text scrolls beyond.
    ''' </summary>
    Private Sub SizeToText(message As String)
        Dim area As Rectangle = Screen.PrimaryScreen.WorkingArea
        Dim maxWidth As Integer = CInt(area.Width * MaxScreenShare)
        Dim maxHeight As Integer = CInt(area.Height * MaxScreenShare)
        Dim textSize As Size = TextRenderer.MeasureText(message, TxtMessage.Font, New Size(maxWidth - 120, 0), TextFormatFlags.WordBreak)
        Dim buttonsWidth As Integer = PnlButtons.GetPreferredSize(Size.Empty).Width
        Dim width As Integer = Math.Min(maxWidth, Math.Max(textSize.Width + PicIcon.Width + 60, buttonsWidth + 40))
        Dim height As Integer = Math.Min(maxHeight, textSize.Height + PnlButtons.GetPreferredSize(Size.Empty).Height + 60)
        ClientSize = New Size(Math.Max(width, 280), Math.Max(height, 120))
        MinimumSize = New Size(280, 150)
    End Sub

    Private Shared Function ButtonsFor(buttons As MessageBoxButtons) As DialogResult()
        Select Case buttons
            Case MessageBoxButtons.OKCancel
                Return {DialogResult.OK, DialogResult.Cancel}
            Case MessageBoxButtons.AbortRetryIgnore
                Return {DialogResult.Abort, DialogResult.Retry, DialogResult.Ignore}
            Case MessageBoxButtons.YesNoCancel
                Return {DialogResult.Yes, DialogResult.No, DialogResult.Cancel}
            Case MessageBoxButtons.YesNo
                Return {DialogResult.Yes, DialogResult.No}
            Case MessageBoxButtons.RetryCancel
                Return {DialogResult.Retry, DialogResult.Cancel}
            Case Else
                Return {DialogResult.OK}
        End Select
    End Function

    Private Shared Function ButtonText(result As DialogResult) As String
        Select Case result
            Case DialogResult.OK : Return "&OK"
            Case DialogResult.Cancel : Return "&Cancel"
            Case DialogResult.Abort : Return "&Abort"
            Case DialogResult.Retry : Return "&Retry"
            Case DialogResult.Ignore : Return "&Ignore"
            Case DialogResult.Yes : Return "&Yes"
            Case DialogResult.No : Return "&No"
        End Select
        Return result.ToString()
    End Function

    Private Shared Function IconFor(icon As MessageBoxIcon) As Icon
        Select Case icon
            Case MessageBoxIcon.Error : Return SystemIcons.Error
            Case MessageBoxIcon.Question : Return SystemIcons.Question
            Case MessageBoxIcon.Warning : Return SystemIcons.Warning
            Case MessageBoxIcon.Information : Return SystemIcons.Information
        End Select
        Return Nothing
    End Function

End Class
