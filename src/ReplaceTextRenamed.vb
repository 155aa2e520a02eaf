' A settings dialog that chooses how shape text is replaced: with nothing, "...", custom text or a
' redaction character. It can also skip shapes without text and keep shapes the same size. On load
' it restores saved preferences and checks the matching option. Each option's CheckedChanged
' handler then sets Mode and calls UpdateLayout. After OK, callers read the choice through the
' read-only properties, and preferences are saved only when SetAsDefault is checked.
Imports System.Runtime.InteropServices

<ComVisible(False)> _
Public Class ReplaceTextRenamed
Inherits Common.DefaultDialog
    <ComVisible(False)> _
    Protected Friend Enum TextTo
        ''' <summary>
        ''' These numeric values are what is stored in and cast back from
        ''' My.Settings.ReplaceTextMode, so renumbering them changes the meaning of saved
        ''' preferences.
        ''' </summary>
        Blanks = 1
        Dots = 2
        Custom = 3
        Redact = 4
    End Enum

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Mode is shared by ReplacementText, UpdateLayout and btnOK_Click, and stays Blanks until Load
    ''' reads the saved setting.
    ''' </summary>
    Private Mode As TextTo = TextTo.Blanks

    Protected Friend ReadOnly Property ReplacementText() As String
        Get
            Select Case Mode
                Case TextTo.Dots
                    Return "..."
                Case TextTo.Custom
                    Return CustomText.Text
                Case TextTo.Redact
                    Return RedactCharacter.Text
                ' Blanks yields an empty string, as does any integer cast in from settings that
                ' matches no member.
                Case Else
                    Return ""
            End Select
        End Get

    End Property

    ''' <summary>
    ''' This reads the Redact control directly rather than Mode, though both agree once its handler
    ''' has run.
    ''' </summary>
    Protected Friend ReadOnly Property RedactMode() As Boolean
        Get
            Return Redact.Checked
        End Get
    End Property

    Protected Friend ReadOnly Property OnlyShapesWithSomeText() As Boolean
        Get
            Return OnlyShapesWithText.Checked
        End Get
    End Property

    Protected Friend ReadOnly Property KeepShapesSameSize() As Boolean
        Get
            Return ChkKeepShapeSameSize.Checked
        End Get
    End Property

    Private Sub ReplaceText_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' CType does not reject an unknown stored number, so the Select below then checks no
        ' option.
        Mode = CType(My.Settings.ReplaceTextMode, TextTo)
        OnlyShapesWithText.Checked = My.Settings.ReplaceTextExcludeEmpty
        ChkKeepShapeSameSize.Checked = My.Settings.ReplaceTextKeepSameSize
        CustomText.Text = My.Settings.ReplaceTextCustom
        RedactCharacter.Text = My.Settings.ReplaceTextRedactChar
        ' Setting Checked raises the matching CheckedChanged handler, which reassigns Mode to the
        ' same value and runs UpdateLayout once more.
        Select Case Mode
            Case TextTo.Blanks
                TextToBlank.Checked = True
            Case TextTo.Dots
                TextToDots.Checked = True
            Case TextTo.Custom
                TextToCustom.Checked = True
            Case TextTo.Redact
                Redact.Checked = True
        End Select
        UpdateLayout()
    End Sub

    Private Sub UpdateLayout()
        CustomText.Enabled = (Mode = TextTo.Custom)
        ' The option's top plus the panel's top gives form coordinates, and the height terms shift
        ' the box against the option. With panel top 10, option top 40, box height 20, option
        ' height 17 and margin 3, the result is 10+40+10-8.5-3 = 48.5, which CInt rounds to 48.
        CustomText.Top = CInt(FlowLayoutPanel1.Top + TextToCustom.Top + CustomText.Height / 2 - TextToCustom.Height / 2 - TextToCustom.Margin.Top)
        CustomText.Left = FlowLayoutPanel1.Left + TextToCustom.Left + TextToCustom.Width + TextToCustom.Margin.Left + CustomText.Margin.Right
        RedactCharacter.Enabled = (Mode = TextTo.Redact)
        RedactCharacter.Top = CInt(FlowLayoutPanel1.Top + Redact.Top + RedactCharacter.Height / 2 - Redact.Height / 2 - Redact.Margin.Top)
        RedactCharacter.Left = FlowLayoutPanel1.Left + Redact.Left + Redact.Width + Redact.Margin.Left + RedactCharacter.Margin.Right
        ' The form is kept large enough to show the Cancel button with 15 pixels to spare on the
        ' right and below.
        MinimumSize = New Size(btnCancel.Left + btnCancel.Width + 15, btnCancel.Top + btnCancel.Height + 15)
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If SetAsDefault.Checked Then
            My.Settings.ReplaceTextMode = Mode
            My.Settings.ReplaceTextExcludeEmpty = OnlyShapesWithText.Checked
            My.Settings.ReplaceTextKeepSameSize = ChkKeepShapeSameSize.Checked
            ' The custom text and redaction character are saved only when their mode is active, so
            ' other modes leave earlier saved values untouched.
            If Mode = TextTo.Custom Then My.Settings.ReplaceTextCustom = CustomText.Text
            If Mode = TextTo.Redact Then My.Settings.ReplaceTextRedactChar = RedactCharacter.Text
        End If
        ' Only OK sets DialogResult, so callers can tell it apart from Cancel or a plain close.
        DialogResult = Windows.Forms.DialogResult.OK

        Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Close()
    End Sub

    Private Sub TextToDots_Checked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextToDots.CheckedChanged
        ' CheckedChanged fires on both uncheck and check, and this guard lets only the newly
        ' selected option update Mode.
        If TextToDots.Checked Then
            Mode = TextTo.Dots
            UpdateLayout()
        End If
    End Sub

    Private Sub TextToBlank_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextToBlank.CheckedChanged
        If TextToBlank.Checked Then
            Mode = TextTo.Blanks
            UpdateLayout()
        End If
    End Sub

    Private Sub TextToCustom_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextToCustom.CheckedChanged
        If TextToCustom.Checked Then
            Mode = TextTo.Custom
            UpdateLayout()
        End If
    End Sub

    Private Sub Redact_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Redact.CheckedChanged
        If Redact.Checked Then
            Mode = TextTo.Redact
            UpdateLayout()
        End If
    End Sub
End Class
