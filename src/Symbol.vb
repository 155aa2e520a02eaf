Option Compare Text
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports QuaveVan.Common

''' <summary>
''' Picks the tick or cross symbol: a font (ComboBox1) and one of its characters from a grid.
''' selectedFont and selectedSymbol hold the choice when the dialog closes with OK.
''' </summary>
<ComVisible(False)> Public Class Symbol
    Inherits DefaultDialog

    ''' <summary>
    ''' A drop-down list of the installed font families. Each change of selection rebuilds the
    ''' character grid in that font.
    ''' </summary>
    Friend WithEvents ComboBox1 As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Dock = DockStyle.Top}
    Private WithEvents Grid As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True}
    ''' <summary>
    ''' Shows the chosen character at 24 points in the chosen font.
    ''' </summary>
    Private ReadOnly Preview As New Label With {.Dock = DockStyle.Left, .Width = 60, .TextAlign = ContentAlignment.MiddleCenter}
    Private WithEvents BtnOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Dock = DockStyle.Right}
    Private ReadOnly BtnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Dock = DockStyle.Right}

    Friend selectedFont As String
    Friend selectedSymbol As String

    ''' <summary>
    ''' Codes 33 to 255 give 223 character buttons in the grid.
    ''' </summary>
    Private Const FirstCode As Integer = 33
    Private Const LastCode As Integer = 255

    Public Sub New(fontName As String, charCode As Integer)
        Text = "Symbol"
        ClientSize = New Size(420, 360)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        AcceptButton = BtnOK
        CancelButton = BtnCancel

        Dim bottom As New Panel With {.Dock = DockStyle.Bottom, .Height = 40}
        bottom.Controls.Add(BtnOK)
        bottom.Controls.Add(BtnCancel)
        bottom.Controls.Add(Preview)
        Controls.Add(Grid)
        Controls.Add(ComboBox1)
        Controls.Add(bottom)

        selectedFont = fontName
        ' A code of 0 or less starts with no symbol, so OK stays blocked until a cell is clicked.
        selectedSymbol = If(charCode > 0, ChrW(charCode), "")

        For Each family In System.Drawing.FontFamily.Families
            ComboBox1.Items.Add(family.Name)
        Next
        ' A font that is not installed is put first so that the current choice can still be
        ' selected.
        If Not ComboBox1.Items.Contains(fontName) AndAlso fontName <> "" Then ComboBox1.Items.Insert(0, fontName)
        ComboBox1.SelectedItem = fontName
        ' When fontName matches no item, including an empty name, the first font is used instead.
        ' The grid is built by SelectedIndexChanged.
        If ComboBox1.SelectedIndex < 0 AndAlso ComboBox1.Items.Count > 0 Then ComboBox1.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' The grid is redrawn in the chosen font; the chosen character is kept.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        selectedFont = CStr(ComboBox1.SelectedItem)
        ' Layout is suspended while the buttons are replaced, so the panel lays them out once at
        ' ResumeLayout.
        Grid.SuspendLayout()
        For Each c As Control In Grid.Controls
            c.Dispose()
        Next
        Grid.Controls.Clear()
        ' One 14-point font is shared by every button of this grid.
        Dim glyphFont As New System.Drawing.Font(selectedFont, 14)
        For code As Integer = FirstCode To LastCode
            ' Tag keeps the character code, which Cell_Click reads back.
            Dim cell As New Button With {.Text = ChrW(code), .Font = glyphFont, .Width = 36, .Height = 36, .Tag = code, .Margin = New Padding(1)}
            AddHandler cell.Click, AddressOf Cell_Click
            Grid.Controls.Add(cell)
        Next
        Grid.ResumeLayout()
        Preview.Font = New System.Drawing.Font(selectedFont, 24)
        Preview.Text = selectedSymbol
    End Sub

    Private Sub Cell_Click(sender As Object, e As EventArgs)
        ' A click replaces any earlier choice, and the font stays whatever the list shows.
        selectedSymbol = ChrW(CInt(DirectCast(sender, Button).Tag))
        Preview.Text = selectedSymbol
    End Sub

    ''' <summary>
    ''' OK needs a symbol, since the caller takes the code of its first character.
    ''' </summary>
    Private Sub BtnOK_Click(sender As Object, e As EventArgs) Handles BtnOK.Click
        ' Setting DialogResult to None keeps the dialog open, so an empty symbol never reaches the
        ' caller.
        If String.IsNullOrEmpty(selectedSymbol) Then DialogResult = DialogResult.None
    End Sub

End Class
