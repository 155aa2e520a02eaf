' Collects a description and a layout choice before a slide or its selected shapes are added to a
' library. The description can be filled from several text sources, passed in as a dictionary
' keyed by TextSource values. The radio buttons copy the matching text into the Description box
' and record the choice in the shared Source field, so a later dialog preselects the same source.
' Four image/button pairs set ItemSelected to 1–4. OK closes only when both a description and a
' layout are given, while Cancel sets Cancelled and hides the form. Option Compare Text makes the
' sender-name comparisons in the click handlers case-insensitive.
Option Compare Text

Imports System.Windows.Forms

<System.Runtime.InteropServices.ComVisible(False)> _
Public Class ImageChooser
    Inherits Common.DefaultDialog

    ''' <summary>
    ''' Zero means no layout has been chosen yet, and OK_Click refuses to close while it stays zero.
    ''' The four image handlers set it to 1, 2, 3 or 4.
    ''' </summary>
    Public ItemSelected As Integer = 0
    Private _descriptionText As String
    Private _bulkProcessing As Boolean = False
    Private _bulkEnabled As Boolean = False
    ''' <summary>
    ''' Keys are TextSource values stored as integers. The radio handlers look up their own key here
    ''' and clear Description when it is absent.
    ''' </summary>
    Private _DescriptionSource As New Dictionary(Of Integer, String)

    <System.Runtime.InteropServices.ComVisible(False)> _
    Public Enum TextSource
        ''' <summary>
        ''' These numbers double as dictionary keys, and the fallback in the DescriptionSource
        ''' setter compares CInt of the first key against them.
        ''' </summary>
        Metadata = 1
        SelectedShapes = 2
        NotesField = 3
        SlideTitle = 4
        TextOnSlide = 5
    End Enum

    ''' <summary>
    ''' Only Cancel_Click sets this to True, and ImageChooser_Load resets it. OK closes without
    ''' touching it, so a caller can read False after a valid OK.
    ''' </summary>
    Public Cancelled As Boolean = False
    ''' <summary>
    ''' Shared, so the last source picked in any instance carries over to the next dialog in the
    ''' same process and drives preselection in the DescriptionSource setter.
    ''' </summary>
    Protected Friend Shared Source As TextSource
    Private _showShapes As Boolean

    ''' <summary>
    ''' Besides storing the flag, the setter enables or disables the shape options and rewrites the
    ''' title and comment label to match.
    ''' </summary>
    Public Property showShapes As Boolean
        Get
            Return _showShapes
        End Get
        Set(value As Boolean)
            _showShapes = value
            If value Then
                Me.gbSaveShapes.Enabled = True
                Me.lblComment.Text = ""
                Me.Text = "Enter Shape or Slide details for the Library"
            Else
                Me.gbSaveShapes.Enabled = False
                Me.Text = "Enter Slide details for the Library"
                Me.lblComment.Text = "As no shapes are selected, the whole slide will be added to the Library"
                Me.lblComment.Visible = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter pushes the value into the checkbox, and CbBulkImportSameSettings_CheckedChanged
    ''' pushes user changes back, so the field and the box stay equal.
    ''' </summary>
    Public Property BulkProcessing As Boolean
        Get
            Return _bulkProcessing
        End Get
        Set(value As Boolean)
            _bulkProcessing = value
            Me.cbBulkImportSameSettings.Checked = value
        End Set
    End Property

    Public Property DescriptionSource() As Dictionary(Of Integer, String)
        Get
            Return _DescriptionSource
        End Get
        Set(value As Dictionary(Of Integer, String))
            ' Becomes True only when the remembered Source has a key in the new dictionary. The
            ' fallback below uses it to decide whether to pick another entry.
            Dim found As Boolean
            _DescriptionSource = value

            ' Checking a radio button here also raises its CheckedChanged handler, which sets
            ' Description.Text and Source too.
            If value.ContainsKey(TextSource.TextOnSlide) Then
                RbTextOnSlide.Text = "Slide text "
                RbTextOnSlide.Visible = True
                If Source = TextSource.TextOnSlide Then
                    RbTextOnSlide.Checked = True
                    Description.Text = value.Item(TextSource.TextOnSlide)
                    found = True
                End If
            Else
                RbTextOnSlide.Visible = False
            End If

            If value.ContainsKey(TextSource.SlideTitle) Then
                RbSlideTitle.Text = "Slide title "
                RbSlideTitle.Visible = True
                If Source = TextSource.SlideTitle Then
                    RbSlideTitle.Checked = True
                    Description.Text = value.Item(TextSource.SlideTitle)
                    found = True
                End If
            Else
                RbSlideTitle.Visible = False
            End If

            If value.ContainsKey(TextSource.NotesField) Then
                RbNotesField.Text = "Notes field "
                RbNotesField.Visible = True
                If Source = TextSource.NotesField Then
                    RbNotesField.Checked = True
                    Description.Text = value.Item(TextSource.NotesField)
                    found = True
                End If
            Else
                RbNotesField.Visible = False
            End If

            If value.ContainsKey(TextSource.SelectedShapes) Then
                rbSelectedShapes.Text = "Selected shape text"
                rbSelectedShapes.Visible = True
                If Source = TextSource.SelectedShapes Then
                    rbSelectedShapes.Checked = True
                    Description.Text = value.Item(TextSource.SelectedShapes)
                    found = True
                End If
            Else
                rbSelectedShapes.Visible = False
            End If

            If value.ContainsKey(TextSource.Metadata) Then
                RbMetadata.Text = "Existing library item text"
                RbMetadata.Visible = True
                If Source = TextSource.Metadata Then
                    RbMetadata.Checked = True
                    Description.Text = value.Item(TextSource.Metadata)
                    found = True
                End If
            Else
                RbMetadata.Visible = False
            End If

            ' This runs after the per-key blocks, so every button except rbSelectedShapes ends up
            ' visible whatever keys were passed. rbSelectedShapes keeps the visibility chosen
            ' above.
            RbTextOnSlide.Visible = True
            RbTextOnSlide.Text = "Slide text "
            RbSlideTitle.Visible = True
            RbSlideTitle.Text = "Slide title "
            rbSelectedShapes.Text = "Selected shape text"
            RbNotesField.Visible = True
            RbNotesField.Text = "Notes field "
            RbMetadata.Visible = True
            RbMetadata.Text = "Existing library item text"

            FlowLayoutPanel4.Visible = True


            ' When the remembered source has no entry, the first entry the dictionary enumerates
            ' is preselected. For example, with entries {2:"x", 4:"y"} and Source = 5,
            ' rbSelectedShapes is checked and Description becomes "x". An empty dictionary leaves
            ' the form untouched.
            If Not found AndAlso value.Count > 0 Then
                Select Case CInt(value.First.Key)
                    Case TextSource.Metadata
                        RbMetadata.Checked = True
                        Description.Text = value.Item(TextSource.Metadata)

                    Case TextSource.SelectedShapes
                        rbSelectedShapes.Checked = True
                        Description.Text = value.Item(TextSource.SelectedShapes)
                    Case TextSource.NotesField
                        RbNotesField.Checked = True
                        Description.Text = value.Item(TextSource.NotesField)
                    Case TextSource.SlideTitle
                        RbSlideTitle.Checked = True
                        Description.Text = value.Item(TextSource.SlideTitle)
                    Case TextSource.TextOnSlide
                        RbTextOnSlide.Checked = True
                        Description.Text = value.Item(TextSource.TextOnSlide)
                    Case Else
                End Select
            End If
            Dim ct As Integer = value.Count
        End Set
    End Property

    ''' <summary>
    ''' The getter reflects user edits as well, because Description_TextChanged copies the box's
    ''' text back into the backing field.
    ''' </summary>
    Public Property DescriptionText As String
        Get
            Return _descriptionText
        End Get
        Set(value As String)
            _descriptionText = value
            Description.Text = value
        End Set
    End Property

    Public Property BulkEnabled() As Boolean
        Get
            Return _bulkEnabled
        End Get
        Set(ByVal value As Boolean)
            _bulkEnabled = value
            ' The bulk checkbox is shown only when bulk import is possible.
            cbBulkImportSameSettings.Visible = value
            If value Then
                lblComment.Text = ""
            End If
        End Set
    End Property

    ''' <summary>
    ''' Checks the description before the layout, so an empty description is reported first even
    ''' when no layout is chosen.
    ''' </summary>
    Private Sub OK_Click(sender As Object, e As EventArgs) Handles OK.Click
        If String.IsNullOrEmpty(Me.Description.Text) Then
            CommonBL.MyMsgBox("Please enter a description for this image", MsgBoxStyle.Information, "", False, False)
            ' Puts focus back in the empty box so the user can type straight away.
            Me.Description.Select()
        ElseIf Me.ItemSelected = 0 Then
            CommonBL.MyMsgBox("Please select an image set to use as icons", MsgBoxStyle.Information, "", False, False)
        Else
            CommonBL.SaveLog("DEBUG", LogType.GalleryTools, "ItemSelected - set to " & ItemSelected, False)
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Hides rather than closes, so the caller can still read Cancelled and the other fields from
    ''' the same instance.
    ''' </summary>
    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
        Me.Cancelled = True
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Handles both the picture and its radio button. sender.name is late-bound and compared
    ''' case-insensitively. The button is checked only when the picture was clicked, since a click
    ''' on the button already checks it.
    ''' </summary>
    Private Sub Image1_Click(sender As Object, e As EventArgs) Handles buttonFullPage.Click, Image1.Click, Image1.DoubleClick
        If (sender.name <> "buttonFullPage") Then
            buttonFullPage.Checked = True
        End If
        ' buttonWhole is unchecked by hand here, and Image4_Click unchecks the other three buttons
        ' the same way.
        buttonWhole.Checked = False
        ' The raised 3D border marks the chosen picture, and the other three get a flat border.
        Image1.BorderStyle = BorderStyle.Fixed3D
        Image2.BorderStyle = BorderStyle.FixedSingle
        Image3.BorderStyle = BorderStyle.FixedSingle
        Image4.BorderStyle = BorderStyle.FixedSingle
        Me.ItemSelected = 1
        CommonBL.SaveLog("DEBUG", LogType.GalleryTools, "ItemSelected - set to " & ItemSelected, False)

    End Sub

    ''' <summary>
    ''' Same pattern as Image1_Click for layout 2.
    ''' </summary>
    Private Sub Image2_Click(sender As Object, e As EventArgs) Handles Image2.Click, buttonShapeOnly.Click, Image2.DoubleClick
        If (sender.name <> "buttonShapeOnly") Then
            buttonShapeOnly.Checked = True
        End If
        buttonWhole.Checked = False
        Image1.BorderStyle = BorderStyle.FixedSingle
        Image2.BorderStyle = BorderStyle.Fixed3D
        Image3.BorderStyle = BorderStyle.FixedSingle
        Image4.BorderStyle = BorderStyle.FixedSingle
        Me.ItemSelected = 2
        CommonBL.SaveLog("DEBUG", LogType.GalleryTools, "ItemSelected - set to " & ItemSelected, False)
    End Sub

    ''' <summary>
    ''' Same pattern as Image1_Click for layout 3.
    ''' </summary>
    Private Sub Image3_Click(sender As Object, e As EventArgs) Handles Image3.Click, buttonQuarter.Click, Image3.DoubleClick
        If (sender.name <> "buttonQuarter") Then
            buttonQuarter.Checked = True
        End If
        buttonWhole.Checked = False
        Image1.BorderStyle = BorderStyle.FixedSingle
        Image2.BorderStyle = BorderStyle.FixedSingle
        Image3.BorderStyle = BorderStyle.Fixed3D
        Image4.BorderStyle = BorderStyle.FixedSingle
        Me.ItemSelected = 3
        CommonBL.SaveLog("DEBUG", LogType.GalleryTools, "ItemSelected - set to " & ItemSelected, False)
    End Sub

    ''' <summary>
    ''' Layout 4 clears the other three buttons explicitly and checks buttonWhole if a picture click
    ''' left it unchecked.
    ''' </summary>
    Private Sub Image4_Click(sender As Object, e As EventArgs) Handles Image4.Click, buttonWhole.Click, Image4.DoubleClick
        buttonQuarter.Checked = False
        buttonShapeOnly.Checked = False
        buttonFullPage.Checked = False
        If Not buttonWhole.Checked Then
            buttonWhole.Checked = True
        End If
        Image1.BorderStyle = BorderStyle.FixedSingle
        Image2.BorderStyle = BorderStyle.FixedSingle
        Image3.BorderStyle = BorderStyle.FixedSingle
        Image4.BorderStyle = BorderStyle.Fixed3D
        Me.ItemSelected = 4
        CommonBL.SaveLog("DEBUG", LogType.GalleryTools, "ItemSelected - set to " & ItemSelected, False)
    End Sub

    ''' <summary>
    ''' A hidden dialog shown again starts out not cancelled.
    ''' </summary>
    Private Sub ImageChooser_Load(sender As Object, e As EventArgs) Handles Me.Load
        Cancelled = False
    End Sub

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.buttonShapeOnly.Select()
        ' Description is selected last, so it keeps the focus when the form opens.
        Me.Description.Select()
    End Sub

    Private Sub Description_TextChanged(sender As Object, e As EventArgs) Handles Description.TextChanged
        Me._descriptionText = Description.Text
    End Sub

    Private Sub CbBulkImportSameSettings_CheckedChanged(sender As Object, e As EventArgs) Handles cbBulkImportSameSettings.CheckedChanged
        _bulkProcessing = cbBulkImportSameSettings.Checked
    End Sub

    ''' <summary>
    ''' Runs whenever Checked changes in either direction, so it also rewrites Description and
    ''' Source when this button is unchecked. The same holds for the four handlers below.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RbMetadata.CheckedChanged
        If _DescriptionSource.ContainsKey(TextSource.Metadata) Then
            Description.Text = _DescriptionSource.Item(TextSource.Metadata)
        Else
            Description.Text = ""
        End If
        Source = TextSource.Metadata
    End Sub

    Private Sub RadioButton2_CheckedChanged(sender As Object, e As EventArgs) Handles rbSelectedShapes.CheckedChanged
        If _DescriptionSource.ContainsKey(TextSource.SelectedShapes) Then
            Description.Text = DescriptionSource.Item(TextSource.SelectedShapes)
        Else
            Description.Text = ""
        End If
        Source = TextSource.SelectedShapes
    End Sub

    Private Sub RadioButton3_CheckedChanged(sender As Object, e As EventArgs) Handles RbNotesField.CheckedChanged
        If _DescriptionSource.ContainsKey(TextSource.NotesField) Then
            Description.Text = DescriptionSource.Item(TextSource.NotesField)
        Else
            Description.Text = ""
        End If
        Source = TextSource.NotesField
    End Sub

    Private Sub RadioButton4_CheckedChanged(sender As Object, e As EventArgs) Handles RbSlideTitle.CheckedChanged
        If _DescriptionSource.ContainsKey(TextSource.SlideTitle) Then
            Description.Text = DescriptionSource.Item(TextSource.SlideTitle)
        Else
            Description.Text = ""
        End If
        Source = TextSource.SlideTitle
    End Sub

    Private Sub RadioButton5_CheckedChanged(sender As Object, e As EventArgs) Handles RbTextOnSlide.CheckedChanged
        If _DescriptionSource.ContainsKey(TextSource.TextOnSlide) Then
            Description.Text = DescriptionSource.Item(TextSource.TextOnSlide)
        Else
            Description.Text = ""
        End If
        Source = TextSource.TextOnSlide
    End Sub

    Private Sub ImageChooser_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Sizes the form to fit the table plus room for two button heights. For example, with a
        ' table top of 10, a table height of 300 and an OK height of 23, the form height is
        ' 10+300+46+20 = 376.
        Me.Height = TableLayoutPanel1.Top + TableLayoutPanel1.Height + 2 * OK.Height + 20
        Me.Width = TableLayoutPanel1.Left + TableLayoutPanel1.Width + 15
        ' Prevents the user from shrinking the form below the size just computed.
        Me.MinimumSize = New Size(Me.Width, Me.Height)
    End Sub

    Private Sub linkLearnMore_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles linkLearnMore.LinkClicked
        ' Passes the help address to the shell, which opens it with the default handler for that
        ' kind of link.
        System.Diagnostics.Process.Start(CommonBL.SlideLibraryAddHelpURL)
    End Sub
End Class
