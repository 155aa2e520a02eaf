Option Compare Text

Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums

''' <summary>
''' The slide numbering dialog and its engine. A numbered presentation carries its settings in
''' presentation tags (format, hidden slides skipped, title slides unnumbered, applied to all); each
''' numbered slide carries the slide numbering tag and a number text box tagged the same, which are
''' renumbered when slides are added, moved or deleted and before saving or printing.
''' </summary>
Public Class SlideNumbering
    Inherits Common.DefaultDialog

    Private Shared ReadOnly PresentationTags() As String = {TagConstants.SlideNumbering_TagSlideNumberOn, TagConstants.SlideNumbering_TagSlideNumberApplyAll,
        TagConstants.SlideNumbering_TagSlideNumberFormat, TagConstants.SlideNumbering_TagSkipHiddenSlide, TagConstants.SlideNumbering_TagSlideNumberHidden}

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The presentation the next call works on; Nothing means the active presentation.
    ''' </summary>
    Public Shared Property CurrentPresentation As Presentation

    ''' <summary>
    ''' False while slides are being inserted in bulk, so change events do not renumber each one.
    ''' </summary>
    Public Property UpdateDuringEvents As Boolean = True

    Private Shared ReadOnly Property TargetPresentation As Presentation
        Get
            If CurrentPresentation IsNot Nothing Then Return CurrentPresentation
            If AddinCore.Appl Is Nothing OrElse AddinCore.Appl.Presentations.Count = 0 Then Return Nothing
            Return AddinCore.Appl.ActivePresentation
        End Get
    End Property

    ''' <summary>
    ''' True when the target presentation has been numbered with this dialog.
    ''' </summary>
    Public Shared ReadOnly Property ActiveTaggedPres As Boolean
        Get
            Try
                Dim pres As Presentation = TargetPresentation
                Return pres IsNot Nothing AndAlso pres.Tags(TagConstants.SlideNumbering_TagSlideNumberOn) = "Y"
            Catch ex As Exception
                Return False
            End Try
        End Get
    End Property

    Private Sub SlideNumbering_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim pres As Presentation = TargetPresentation
        If pres Is Nothing Then Exit Sub
        ' A numbered presentation opens with its own settings, any other with the defaults in Settings.
        Dim tagged As Boolean = ActiveTaggedPres
        cbFormat.Text = If(tagged, pres.Tags(TagConstants.SlideNumbering_TagSlideNumberFormat), My.Settings.slideNumberFormatDefault)
        chkShowOnTitle.Checked = If(tagged, pres.Tags(TagConstants.SlideNumbering_TagSlideNumberHidden) <> "Y", CBool(My.Settings.slideNumberShowOnTitleDefault))
        chkSkipHidden.Checked = If(tagged, pres.Tags(TagConstants.SlideNumbering_TagSkipHiddenSlide) = "Y", My.Settings.slideNumberSkipHiddenSlidesDefault)
        btnRemove.Enabled = tagged
    End Sub

    Private Sub btnApplyAll_Click(sender As Object, e As EventArgs) Handles btnApplyAll.Click
        Apply(UpdateMode.ApplyAll, Nothing)
        Close()
    End Sub

    Private Sub btnApplySelected_Click(sender As Object, e As EventArgs) Handles btnApplySelected.Click
        Dim range As SlideRange = Nothing
        Try
            range = AddinCore.Appl.ActiveWindow.Selection.SlideRange
        Catch ex As Exception
        End Try
        Apply(UpdateMode.ApplySelected, range)
        Close()
    End Sub

    Private Sub btnRemove_Click(sender As Object, e As EventArgs) Handles btnRemove.Click
        Dim pres As Presentation = TargetPresentation
        If pres Is Nothing Then Exit Sub
        For i As Integer = 1 To pres.Slides.Count
            pres.Slides(i).Tags.Delete(TagConstants.SlideNumbering_TagPrefix)
            RemoveNumberShape(pres.Slides(i))
        Next
        For Each name As String In PresentationTags
            pres.Tags.Delete(name)
        Next
        Close()
    End Sub

    ''' <summary>
    ''' ApplyAll numbers every slide and ApplySelected the slides in slides (a SlideRange), with
    ''' the dialog's settings; the other modes renumber the slides already numbered, the event
    ''' modes only while automatic updates are on in Settings.
    ''' </summary>
    Public Sub Apply(source As UpdateMode, slides As Object)
        Dim pres As Presentation = TargetPresentation
        If pres Is Nothing Then Exit Sub
        Select Case source
            Case UpdateMode.ApplyAll, UpdateMode.ApplySelected
                Dim selected As New HashSet(Of Integer)
                Dim range As SlideRange = TryCast(slides, SlideRange)
                If range IsNot Nothing Then
                    For i As Integer = 1 To range.Count
                        selected.Add(range(i).SlideID)
                    Next
                End If
                pres.Tags.Add(TagConstants.SlideNumbering_TagSlideNumberOn, "Y")
                pres.Tags.Add(TagConstants.SlideNumbering_TagSlideNumberApplyAll, If(source = UpdateMode.ApplyAll, "Y", "N"))
                pres.Tags.Add(TagConstants.SlideNumbering_TagSlideNumberFormat, cbFormat.Text)
                pres.Tags.Add(TagConstants.SlideNumbering_TagSkipHiddenSlide, If(chkSkipHidden.Checked, "Y", "N"))
                pres.Tags.Add(TagConstants.SlideNumbering_TagSlideNumberHidden, If(chkShowOnTitle.Checked, "N", "Y"))
                For i As Integer = 1 To pres.Slides.Count
                    Dim sl As Slide = pres.Slides(i)
                    If source = UpdateMode.ApplyAll OrElse selected.Contains(sl.SlideID) Then
                        sl.Tags.Add(TagConstants.SlideNumbering_TagPrefix, "Y")
                    ElseIf source = UpdateMode.ApplySelected AndAlso selected.Count > 0 Then
                        sl.Tags.Delete(TagConstants.SlideNumbering_TagPrefix)
                    End If
                Next
            Case UpdateMode.OnChangeEvent, UpdateMode.OnOpenEvent
                If Not UpdateDuringEvents OrElse Not My.Settings.slideNumberAutoUpdate Then Exit Sub
        End Select
        Renumber(pres)
    End Sub

    ''' <summary>
    ''' Numbers slides added to a presentation numbered in full, then renumbers it.
    ''' </summary>
    Public Sub ApplySlideNumber(presentation As Presentation)
        Dim pres As Presentation = If(presentation, TargetPresentation)
        If pres Is Nothing OrElse pres.Tags(TagConstants.SlideNumbering_TagSlideNumberOn) <> "Y" Then Exit Sub
        If pres.Tags(TagConstants.SlideNumbering_TagSlideNumberApplyAll) = "Y" Then
            For i As Integer = 1 To pres.Slides.Count
                pres.Slides(i).Tags.Add(TagConstants.SlideNumbering_TagPrefix, "Y")
            Next
        End If
        Renumber(pres)
    End Sub

    ''' <summary>
    ''' Writes each numbered slide's number from its position in the format, # standing for the
    ''' slide's number and ## for the total. Skipped hidden slides are left out of both and show
    ''' no number; title slides show none unless the title-slide choice says so.
    ''' </summary>
    Private Shared Sub Renumber(pres As Presentation)
        Dim fmt As String = pres.Tags(TagConstants.SlideNumbering_TagSlideNumberFormat)
        Dim skipHidden As Boolean = pres.Tags(TagConstants.SlideNumbering_TagSkipHiddenSlide) = "Y"
        Dim showOnTitle As Boolean = pres.Tags(TagConstants.SlideNumbering_TagSlideNumberHidden) <> "Y"
        Dim counted As New List(Of Integer)
        For i As Integer = 1 To pres.Slides.Count
            If Not (skipHidden AndAlso pres.Slides(i).SlideShowTransition.Hidden = MsoTriState.msoTrue) Then counted.Add(i)
        Next
        For i As Integer = 1 To pres.Slides.Count
            Dim sl As Slide = pres.Slides(i)
            Dim n As Integer = counted.IndexOf(i)
            If sl.Tags(TagConstants.SlideNumbering_TagPrefix) = "Y" AndAlso n >= 0 AndAlso (showOnTitle OrElse sl.Layout <> PpSlideLayout.ppLayoutTitle) Then
                Dim text As String = fmt.Replace("##", CStr(counted.Count)).Replace("#", CStr(n + 1))
                Dim shp As Shape = FindNumberShape(sl)
                If shp Is Nothing Then shp = AddNumberShape(pres, sl)
                If shp.TextFrame.TextRange.Text <> text Then shp.TextFrame.TextRange.Text = text
            Else
                RemoveNumberShape(sl)
            End If
        Next
    End Sub

    Private Shared Function FindNumberShape(sl As Slide) As Shape
        For i As Integer = 1 To sl.Shapes.Count
            If sl.Shapes(i).Tags(TagConstants.SlideNumbering_TagPrefix) = "Y" Then Return sl.Shapes(i)
        Next
        Return Nothing
    End Function

    Private Shared Sub RemoveNumberShape(sl As Slide)
        For i As Integer = sl.Shapes.Count To 1 Step -1
            If sl.Shapes(i).Tags(TagConstants.SlideNumbering_TagPrefix) = "Y" Then sl.Shapes(i).Delete()
        Next
    End Sub

    Private Shared Function AddNumberShape(pres As Presentation, sl As Slide) As Shape
        Dim w As Single = 120
        Dim h As Single = 24
        Dim shp As Shape = sl.Shapes.AddTextbox(MsoTextOrientation.msoTextOrientationHorizontal, pres.PageSetup.SlideWidth - w - 24, pres.PageSetup.SlideHeight - h - 12, w, h)
        shp.Name = "Slide Number"
        shp.Tags.Add(TagConstants.SlideNumbering_TagPrefix, "Y")
        shp.TextFrame.WordWrap = MsoTriState.msoFalse
        shp.TextFrame.TextRange.ParagraphFormat.Alignment = PpParagraphAlignment.ppAlignRight
        shp.TextFrame.TextRange.Font.Size = 12
        Return shp
    End Function
End Class
