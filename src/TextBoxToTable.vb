' Dialog that collects the options for turning delimited text into a table: the delimiter, equal
' row height, whether to replace the text box, and whether to keep formatting. The caller can run
' determineDelimiter on the text before showing the form, and Load then preselects the matching
' radio button. Each radio button, checkbox and the custom-character box copies its state into a
' Friend field as it changes. OK and Cancel both only hide the form, so the caller reads the
' fields after the dialog closes.
Option Compare Text

<System.Runtime.InteropServices.ComVisible(False)> _
Friend Class TextBoxToTable
    Inherits Common.DefaultDialog
    ''' <summary>
    ''' Delimiter picked by the user; an empty string means no delimiter.
    ''' </summary>
    Friend delimCharacter As String
    Friend sameHeight As Boolean
    Friend replaceTextBox As Boolean
    Friend keepFormat As Boolean
    ''' <summary>
    ''' Delimiter guessed from the input text, read by Load to choose the initial radio button.
    ''' </summary>
    Friend inputDelimiter As String
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click

        Try
            Me.Hide()

        Catch ex As Exception

        End Try
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click

        Try
            Me.Hide()

        Catch ex As Exception

        End Try
    End Sub

    Friend Sub determineDelimiter(ByVal inputTxt As String)

        ' Tab is tested before comma, so "a<tab>b,c" picks tab. With limit -1 Split returns every
        ' piece, and a length above 1 means the character occurs at least once.
        If Split(inputTxt, Chr(9), -1, CompareMethod.Text).Length > 1 Then
            inputDelimiter = Chr(9)
        ElseIf Split(inputTxt, ",", -1, CompareMethod.Text).Length > 1 Then
            inputDelimiter = ","
        Else
            ' Neither tab nor comma was found, so Load will select None.
            inputDelimiter = ""
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OtherChar.TextChanged

        Try
            ' Typing a custom character switches to Other, and clearing the box falls back to
            ' None.
            If OtherChar.TextLength > 0 Then
                RadioOther.Checked = True
                delimCharacter = OtherChar.Text
            Else
                RadioNone.Checked = True
                delimCharacter = ""
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub Other_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioOther.CheckedChanged

        delimCharacter = OtherChar.Text
    End Sub

    Private Sub RadioButton5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioNone.CheckedChanged

        delimCharacter = ""
    End Sub

    Private Sub RadioTab_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioTab.CheckedChanged

        delimCharacter = Chr(9)
    End Sub

    Private Sub RadioComma_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioComma.CheckedChanged

        delimCharacter = ","
    End Sub

    Private Sub keepSameHeight_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles keepSameHeight.CheckedChanged
        sameHeight = keepSameHeight.Checked
    End Sub

    Private Sub ReplaceTextbox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkReplaceTextbox.CheckedChanged
        replaceTextBox = chkReplaceTextbox.Checked
    End Sub

    Private Sub KeepFormatting_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKeepFormatting.CheckedChanged
        keepFormat = chkKeepFormatting.Checked
    End Sub

    Private Sub TextBoxToTable_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Any value other than comma, empty or tab is treated as a custom character and shown in
        ' the Other box.
        Select Case inputDelimiter
            Case ","
                RadioComma.Checked = True
            Case ""
                RadioNone.Checked = True
            Case Chr(9)
                RadioTab.Checked = True
            Case Else
                RadioOther.Checked = True
                OtherChar.Text = inputDelimiter
        End Select

    End Sub

    Private Sub linkLearnMore_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkLearnMore.LinkClicked
        ' Hands the help URL to the shell, which opens it in the default handler.
        System.Diagnostics.Process.Start(CommonBL.convertTextToTableURL)
    End Sub
End Class
