Imports QuaveVan.Features
Imports QuaveVan.Features.Colors.ColorExtensions

''' <summary>
''' Table format options for the selected table (Express/Custom Format). Each box is three-state:
''' ticked applies the option, cleared removes it, the grey middle state leaves it as it is. The
''' boxes and colours start from the table's format tags (TagConstants.TableFormat_...), and OK
''' writes those tags back so the ribbon toggles and a later Stripes follow.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class TableFormatOptions
    Inherits Common.DefaultDialog

    ''' <summary>
    ''' Each box is three-state, and Indeterminate means the option is left unchanged.
    ''' </summary>
    Friend WithEvents chkHeader As CheckBox
    Friend WithEvents chkStripes As CheckBox
    Friend WithEvents chkRowGaps As CheckBox
    Friend WithEvents chkColGaps As CheckBox
    Friend WithEvents chkLeftColFill As CheckBox
    Friend WithEvents chkCellBorder As CheckBox
    ''' <summary>
    ''' Uses the Outline style; the column fill picker keeps the default style.
    ''' </summary>
    Friend WithEvents ColorHeaderUnderline As ColorPickerButton
    Friend WithEvents ColorColumnFill As ColorPickerButton
    Friend WithEvents OK As Button
    Friend WithEvents Cancel As Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Dim panel As New FlowLayoutPanel With {.FlowDirection = FlowDirection.TopDown, .AutoSize = True, .Padding = New Padding(10), .Location = New Point(0, 0)}
        chkHeader = NewCheck("Header row", "chkHeader")
        chkStripes = NewCheck("Stripes", "chkStripes")
        chkRowGaps = NewCheck("Row gaps", "chkRowGaps")
        chkColGaps = NewCheck("Column gaps", "chkColGaps")
        chkLeftColFill = NewCheck("Left column fill", "chkLeftColFill")
        chkCellBorder = NewCheck("Cell borders", "chkCellBorder")
        ColorHeaderUnderline = New ColorPickerButton With {.Name = "ColorHeaderUnderline", .Text = "Header line", .Style = ColorPickerButton.ColorType.Outline, .AutoSize = True}
        ColorColumnFill = New ColorPickerButton With {.Name = "ColorColumnFill", .Text = "Column fill", .AutoSize = True}
        OK = New Button With {.Name = "OK", .Text = "OK", .DialogResult = DialogResult.OK}
        Cancel = New Button With {.Name = "Cancel", .Text = "Cancel", .DialogResult = DialogResult.Cancel}
        Dim buttons As New FlowLayoutPanel With {.AutoSize = True}
        buttons.Controls.AddRange({OK, Cancel})
        panel.Controls.AddRange({chkHeader, chkStripes, chkRowGaps, chkColGaps, chkLeftColFill, ColorColumnFill, chkCellBorder, ColorHeaderUnderline, buttons})
        Controls.Add(panel)
        AcceptButton = OK
        CancelButton = Cancel
        AutoSize = True
        AutoSizeMode = AutoSizeMode.GrowAndShrink
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        Name = "TableFormatOptions"
        Text = "Table Format"
    End Sub

    Private Shared Function NewCheck(label As String, ctrlName As String) As CheckBox
        ' A box stays grey until Load sets it from the table's tags.
        Return New CheckBox With {.Name = ctrlName, .Text = label, .ThreeState = True, .AutoSize = True, .CheckState = CheckState.Indeterminate}
    End Function

    ''' <summary>
    ''' Reads the tag from the selected shapes: "1" ticks the box and "0" clears it. Any other
    ''' value, a missing tag, or a failure to read the selection (no window or no shape selected)
    ''' gives ifNone.
    ''' </summary>
    Private Shared Function TagState(tagName As String, Optional ifNone As CheckState = CheckState.Indeterminate) As CheckState
        Try
            Select Case AddinCore.Appl.ActiveWindow.Selection.ShapeRange.Tags(tagName)
                Case "1"
                    Return CheckState.Checked
                Case "0"
                    Return CheckState.Unchecked
            End Select
        Catch ex As Exception
        End Try
        Return ifNone
    End Function

    ''' <summary>
    ''' The colour kept in a tag as an ARGB number, or the named colour when there is none.
    ''' </summary>
    Private Shared Function TagColour(tagName As String, ifNone As String) As ColorDef
        ' The tag holds the colour as a signed ARGB integer, for example "-16777216" for opaque
        ' black. An empty tag, a value that cannot be read, or no selection gives the named
        ' colour.
        Try
            Dim argb = AddinCore.Appl.ActiveWindow.Selection.ShapeRange.Tags(tagName)
            If argb <> "" Then Return New ColorDef(Color.FromArgb(CInt(argb)))
        Catch ex As Exception
        End Try
        Return New ColorDef(ifNone)
    End Function

    Private Sub TableFormatOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Defaults when no tag is set: header ticked, stripes and gaps grey, left column fill and
        ' cell borders cleared.
        chkHeader.CheckState = TagState(TableFormat_Header, CheckState.Checked)
        chkStripes.CheckState = TagState(TableFormat_Stripes)
        chkRowGaps.CheckState = TagState(TableFormat_RowGaps)
        chkColGaps.CheckState = TagState(TableFormat_ColGaps)
        chkLeftColFill.CheckState = TagState(TableFormat_HoriBoxes, CheckState.Unchecked)
        chkCellBorder.CheckState = TagState(TableFormat_CellBorder, CheckState.Unchecked)
        ' The header line colour always starts at Dark1 and is never read from or written to a
        ' tag.
        ColorHeaderUnderline.ColorDef = New ColorDef("Dark1")
        ColorColumnFill.ColorDef = TagColour(TableFormat_ColFillColor, "Light2")
    End Sub

    Private Sub OK_Click(sender As Object, e As EventArgs) Handles OK.Click
        ApplyFormat()
    End Sub

    ''' <summary>
    ''' Formats the selected table with the chosen options and records them in its tags.
    ''' </summary>
    Protected Friend Sub ApplyFormat()
        ' The undo point is saved before the table is changed.
        CommonBL.SaveUndo()
        ' The check states are passed unchanged, so the grey state reaches SetTableFormatAll.
        Tables.SetTableFormatAll(chkHeader.CheckState, chkStripes.CheckState, chkRowGaps.CheckState, chkColGaps.CheckState,
                                 chkLeftColFill.CheckState, ColorHeaderUnderline.ColorDef.Colour, ColorColumnFill.ColorDef.Colour, chkCellBorder.CheckState)
        Try
            Dim tags = AddinCore.Appl.ActiveWindow.Selection.ShapeRange.Tags
            For Each pair In {Tuple.Create(TableFormat_Header, chkHeader.CheckState), Tuple.Create(TableFormat_Stripes, chkStripes.CheckState), Tuple.Create(TableFormat_RowGaps, chkRowGaps.CheckState),
                              Tuple.Create(TableFormat_ColGaps, chkColGaps.CheckState), Tuple.Create(TableFormat_HoriBoxes, chkLeftColFill.CheckState), Tuple.Create(TableFormat_CellBorder, chkCellBorder.CheckState)}
                ' Only ticked or cleared boxes are written, so a grey box leaves its tag as it was
                ' and the next opening shows the earlier state.
                If pair.Item2 <> CheckState.Indeterminate Then tags.Add(pair.Item1, If(pair.Item2 = CheckState.Checked, "1", "0"))
            Next
            ' The fill colour is always written, as a signed ARGB number, in the form TagColour
            ' reads back.
            tags.Add(TableFormat_ColFillColor, ColorColumnFill.ColorDef.Colour.ToArgb.ToString)
        Catch ex As Exception
            ' A failure here only loses the tags; the formatting already applied stays.
            CommonBL.SaveLog("DEBUG", LogType.Connect, "Exception: " & ex.ToString)
        End Try
    End Sub
End Class
