' Edits one stamp's text, font, colours, border, position, offset, rotation, transparency and
' ribbon visibility through this form. Setting Stamp or showing the form calls UpdatePreview,
' which copies the stamp's values into the controls, applies the stamp as a preview and may move
' the form off it. Each control's handler writes its new value into the stamp and calls
' UpdatePreview again, so the controls mirror the stamp. A re-entrancy flag stops the control
' changes made inside UpdatePreview from starting a nested refresh.
Option Compare Text
Imports System.Drawing
Imports NetOffice
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports QuaveVan.BL

Public Class StampDialog
    Private _Stamp As BL.Stamp

    ''' <summary>
    ''' Assigning a stamp refreshes the controls and the preview at once, so the form redraws
    ''' whenever a new stamp is set.
    ''' </summary>
    Protected Friend Property Stamp As BL.Stamp
        Get
            Return _Stamp
        End Get
        Set(value As BL.Stamp)
            _Stamp = value

            UpdatePreview()
        End Set
    End Property
    ''' <summary>
    ''' Passed unchanged as the last argument to Stamp.Apply in UpdatePreview.
    ''' </summary>
    Protected Friend Property StampId As Integer

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        dlgColour.AnyColor = True
        dlgColour.FullOpen = True
        ' Sixteen preset values for the colour dialog's custom-colour slots, shared by the
        ' background and border colour pickers.
        Dim aryCustomColors() As Integer = {16777215, 16761024, 16769216, 16777152, 12648384, 12648447, 12632319, 16761087, 14737632, 16744576, 16760960, 16777088, 8454016, 8454143, 8421631, 16744703}

        dlgColour.CustomColors = aryCustomColors

    End Sub

    ''' <summary>
    ''' OK and Cancel both just close the form, because the change handlers have already written
    ''' each edit into the stamp.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles BtnCancel.Click, BtnOK.Click
        Me.Close()
    End Sub

    Const PreviewTagContent As String = "Preview-Tag-Content"
    ''' <summary>
    ''' True while UpdatePreview runs; its own assignments to text boxes, numeric boxes and the
    ''' checkbox raise change events whose handlers call UpdatePreview, and this flag makes those
    ''' nested calls return at once.
    ''' </summary>
    Dim updatingPreviewing As Boolean = False

    Private Sub UpdatePreview()
        If updatingPreviewing = False Then
            updatingPreviewing = True
            ' Layout is resumed and the flag cleared in Finally, so an exception cannot leave
            ' layout suspended or block later refreshes.
            Me.SuspendLayout()
            Try

            TxtStamp.Text = Stamp.Text

            BtnStampFont.Image = Stamp.FontIcon
            BtnStampBackground.BackColor = Stamp.BackgroundColor
            BtnStampBorderColor.BackColor = Stamp.BorderColor
            CbStampBorderDashStyle1.Text = Stamp.ToBorderDashString

            ' Buttons Position1 to Position9 hold an anchor name in Tag; the one matching the
            ' stamp's anchor turns grey and the others white.
            Dim i As Integer = 1
            Dim btn As Button
            Do While i <= 9
                btn = Controls.Find("Position" & i.ToString, True).FirstOrDefault
                If btn.Tag = Stamp.Anchor.ToFriendlyString Then
                    btn.BackColor = Color.Gray
                Else
                    btn.BackColor = Color.White
                End If
                i += 1
            Loop

            NudVertical.Value = Stamp.Offset.Y
            NudHorizontal.Value = Stamp.Offset.X

            ' The border colour controls are visible only when Border is msoTrue, which the
            ' dash-style handler clears when "None" is chosen.
            If Stamp.Border = MsoTriState.msoTrue Then
                BtnStampBorderColor.Visible = True
                LblBorderColor.Visible = True
            Else
                BtnStampBorderColor.Visible = False
                LblBorderColor.Visible = False
            End If
            NudStampRotation.Value = Stamp.DegreesRotation
            NudStampTransparency.Value = Stamp.FillTransparency

            ' Pushes the current settings out through Stamp.Apply, then checks whether the form
            ' now covers the stamp at its anchor.
            Stamp.Apply(True, False, "", StampId)

            RepositionScreenToAvoidTagPreview(Me._Stamp.Anchor.ToFriendlyString)

            ' Setting cbShow raises CheckedChanged, but that handler finds ShowOnRibbon unchanged,
            ' so it does not refresh again. When ShowOnRibbon is False the editing controls and
            ' position buttons below are disabled and cbShow stays enabled.
            cbShow.Checked = Stamp.ShowOnRibbon
            Dim vis = Stamp.ShowOnRibbon

            TxtStamp.Enabled = vis
            BtnStampFont.Enabled = vis
            BtnStampBackground.Enabled = vis
            BtnStampBorderColor.Enabled = vis
            CbStampBorderDashStyle1.Enabled = vis
            NudVertical.Enabled = vis
            NudHorizontal.Enabled = vis
            BtnStampBorderColor.Enabled = vis
            LblBorderColor.Enabled = vis
            NudStampRotation.Enabled = vis
            NudStampTransparency.Enabled = vis

            i = 1
            Do While i <= 9
                Dim l As Control = Controls.Find("Position" & i.ToString, True).FirstOrDefault
                l.Enabled = vis
                i += 1
            Loop

            Finally
            Me.ResumeLayout(False)
            Me.PerformLayout()
            updatingPreviewing = False
            End Try
        End If
    End Sub

    Private Sub TxtStamp1_TextChanged(sender As Object, e As EventArgs) Handles TxtStamp.TextChanged
        ' Ordinal comparison is needed because Option Compare Text would treat a case-only edit as
        ' no change and drop it.
        If Stamp IsNot Nothing AndAlso Not String.Equals(Stamp.Text, TxtStamp.Text, StringComparison.Ordinal) Then
            Stamp.Text = TxtStamp.Text
            UpdatePreview()
        End If
    End Sub

    Private Sub BtnStampFont1_Click(sender As Object, e As EventArgs) Handles BtnStampFont.Click
        With FontDialog1
            .ShowColor = True
            .ShowEffects = True
            .Font = Stamp.Font
            .Color = Stamp.TextColor

            If .ShowDialog <> DialogResult.Cancel Then
                Stamp.Font = .Font
                Stamp.TextColor = .Color
                UpdatePreview()
            End If
        End With
    End Sub

    Private Sub BtnStampBackground1_Click(sender As Object, e As EventArgs) Handles BtnStampBackground.Click
        With dlgColour
            .Color = Stamp.BackgroundColor

            If .ShowDialog <> DialogResult.Cancel Then
                Stamp.BackgroundColor = .Color
                ' A fill at 100% transparency would hide the new colour, so it is reset to 0 with
                ' a notice; any lower value is kept.
                If Stamp.FillTransparency = 100 Then
                    Stamp.FillTransparency = 0
                    MyMsgBox("Transparency was 100%, now set to 0% so background color is visible", MsgBoxStyle.Information, "", False, False)
                End If
                UpdatePreview()
            End If
        End With
    End Sub

    Private Sub BtnStampBorderColor1_Click(sender As Object, e As EventArgs) Handles BtnStampBorderColor.Click
        With dlgColour
            .Color = Stamp.BorderColor
            If .ShowDialog <> DialogResult.Cancel Then
                Stamp.BorderColor = .Color
                UpdatePreview()
            End If
        End With
    End Sub


    Private Sub CbStampBorderDashStyle1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CbStampBorderDashStyle1.SelectedIndexChanged
        If Stamp IsNot Nothing Then
            ' The combo text is converted to a border style, and "None" also clears Border, which
            ' hides the border colour controls on the next refresh.
            Stamp.BorderStyle = FromBorderDashString(sender.text)

            If sender.text = "None" Then
                Stamp.Border = False
            Else
                Stamp.Border = True
            End If

            UpdatePreview()
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Position1.Click, Position2.Click, Position3.Click, Position4.Click, Position5.Click, Position6.Click, Position7.Click, Position8.Click, Position9.Click
        ' All nine position buttons share this handler, and the clicked button's Tag supplies the
        ' anchor name.
        Stamp.Anchor = FromAnchorString(sender.tag)

        RepositionScreenToAvoidTagPreview(sender.tag)

        UpdatePreview()
    End Sub

    ''' <summary>
    ''' Acts only when the form overlaps the rectangle built from Appl's Left, Top, Width and
    ''' Height. The stamp is treated as a fixed 200x200 area, and only the centre and middle-left
    ''' anchors are handled.
    ''' </summary>
    Private Sub RepositionScreenToAvoidTagPreview(tag As String)
        If IsShapeOverlap(Me.Bounds, New Rectangle(Appl.Left, Appl.Top, Appl.Width, Appl.Height)) Then
            Dim tagSize = New Size(200, 200)
            Dim screenBounds As Rectangle = Screen.FromControl(Me).Bounds

            If tag = "Middle Center" Then
                ' The centre zone is the 200x200 box in the middle of the screen. On a 1920x1080
                ' screen at the origin it spans (860,440) to (1060,640), and a form overlapping it
                ' moves to Left = 192, which is 10% in from the left edge.
                Dim centerOfFrmOnScrn = New System.Drawing.Point(screenBounds.Left + CInt((screenBounds.Width - tagSize.Width) / 2), screenBounds.Top + CInt((screenBounds.Height - tagSize.Height) / 2))
                Dim noGoZone = New Rectangle(centerOfFrmOnScrn, tagSize)
                If IsShapeOverlap(noGoZone, Me.Bounds) Then
                    Me.Left = screenBounds.Left + screenBounds.Width * 0.1
                End If
            ElseIf tag = "Middle Left" Then
                ' The middle-left zone starts 10% in from the left edge and is centred vertically;
                ' if the form covers it, the form is centred horizontally instead.
                Dim centerOfFrmOnScrn = New System.Drawing.Point(screenBounds.Left + CInt(screenBounds.Width * 0.1), screenBounds.Top + CInt((screenBounds.Height - tagSize.Height) / 2))
                Dim noGoZone = New Rectangle(centerOfFrmOnScrn, tagSize)
                If IsShapeOverlap(noGoZone, Me.Bounds) Then
                    Me.Left = screenBounds.Left + (screenBounds.Width - Me.Width) / 2
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses strict comparisons, so rectangles that only share an edge do not overlap. For example,
    ''' (0,0,100,100) and (100,0,50,50) fail the test, because the first Right of 100 is not greater
    ''' than the second Left of 100.
    ''' </summary>
    Public Function IsShapeOverlap(ByVal noGoZone As Rectangle, ByVal frmArea As Rectangle) As Boolean
        'Rectangle structure has Left, Right, Top, Bottom properties & therefore childBounds.Right = childBounds.Left + childBounds.Width
        Return ((noGoZone.Left < frmArea.Right) AndAlso
                (noGoZone.Right > frmArea.Left) AndAlso
                (noGoZone.Top < frmArea.Bottom) AndAlso
                (noGoZone.Bottom > frmArea.Top))
    End Function
    Private Sub NudStampRotation1_ValueChanged(sender As Object, e As EventArgs) Handles NudStampRotation.ValueChanged
        If Stamp IsNot Nothing Then
            ' Writes back only when the value differs, so values set by UpdatePreview cause no
            ' further work. The offset and transparency handlers below follow the same rule.
            If Stamp.DegreesRotation <> sender.value Then
                Stamp.DegreesRotation = sender.value
                UpdatePreview()
            End If
        End If
    End Sub


    Private Sub TrackBarVertical_Scroll(sender As Object, e As EventArgs) Handles NudVertical.ValueChanged
        If Stamp IsNot Nothing Then
            If Stamp.Offset.Y <> sender.value Then
                Stamp.Offset.Y = sender.value
                UpdatePreview()
            End If
        End If
    End Sub

    Private Sub NudHorizontal_ValueChanged(sender As Object, e As EventArgs) Handles NudHorizontal.ValueChanged
        If Stamp IsNot Nothing Then
            If Stamp.Offset.X <> sender.value Then
                Stamp.Offset.X = sender.value
                UpdatePreview()
            End If
        End If
    End Sub

    Private Sub NupStampTransparency_ValueChanged(sender As Object, e As EventArgs) Handles NudStampTransparency.ValueChanged
        If Stamp IsNot Nothing Then
            If Stamp.FillTransparency <> sender.value Then
                Stamp.FillTransparency = sender.value
                UpdatePreview()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Refreshes after the form is on screen, so the overlap check uses the form's shown bounds.
    ''' </summary>
    Private Sub StampDialog_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        UpdatePreview()
    End Sub

    Private Sub cbShow_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cbShow.CheckedChanged
        If Stamp IsNot Nothing Then
            ' Clearing the checkbox disables the editing controls on refresh, and checking it
            ' enables them again.
            If Stamp.ShowOnRibbon <> cbShow.Checked Then
                Stamp.ShowOnRibbon = cbShow.Checked
                UpdatePreview()
            End If
        End If
    End Sub
End Class
