Option Compare Text

Imports Newtonsoft.Json.Linq
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums

''' <summary>
''' The slide numbering dialog and its engine. A numbered presentation carries its settings in a
''' presentation tag; each numbered slide carries a slide tag and a number text box, which are
''' renumbered when slides are added, moved or deleted and before saving or printing.
''' </summary>
Public Class SlideNumbering
    Inherits Common.DefaultDialog

    Friend Const PresentationTag As String = "PPSLIDENUMBERING"
    Friend Const SlideTag As String = "PPSLIDENUMBERED"
    Friend Const ShapeTag As String = "PPSLIDENUMBER"
    Private Shared ReadOnly Formats() As String = {"{0}", "{0} / {1}", "{0} of {1}", "Page {0}", "Page {0} of {1}"}

    Public Sub New()
        InitializeComponent()
        cbFormat.SelectedIndex = 0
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
                Return pres IsNot Nothing AndAlso pres.Tags(PresentationTag) <> ""
            Catch ex As Exception
                Return False
            End Try
        End Get
    End Property

    Private Shared Function ReadSettings(pres As Presentation) As JObject
        Dim json As String = pres.Tags(PresentationTag)
        If json <> "" Then
            Try
                Return JObject.Parse(json)
            Catch ex As Exception
            End Try
        End If
        Return New JObject From {{"Format", 0}, {"Start", 1}, {"SkipFirst", False}, {"AutoUpdate", True}, {"Mode", "All"}}
    End Function

    Private Sub SlideNumbering_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim pres As Presentation = TargetPresentation
        If pres Is Nothing Then Exit Sub
        Dim settings As JObject = ReadSettings(pres)
        cbFormat.SelectedIndex = Math.Max(0, Math.Min(Formats.Length - 1, CInt(settings("Format"))))
        nudStart.Value = Math.Max(nudStart.Minimum, Math.Min(nudStart.Maximum, CInt(settings("Start"))))
        chkSkipFirst.Checked = CBool(settings("SkipFirst"))
        chkAutoUpdate.Checked = CBool(settings("AutoUpdate"))
        btnRemove.Enabled = ActiveTaggedPres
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
            pres.Slides(i).Tags.Delete(SlideTag)
            RemoveNumberShape(pres.Slides(i))
        Next
        pres.Tags.Delete(PresentationTag)
        Close()
    End Sub

    ''' <summary>
    ''' ApplyAll numbers every slide and ApplySelected the slides in slides (a SlideRange), with
    ''' the dialog's settings; the other modes renumber the slides already numbered, the event
    ''' modes only while automatic updates are on.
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
                Dim settings As New JObject From {{"Format", Math.Max(0, cbFormat.SelectedIndex)}, {"Start", CInt(nudStart.Value)}, {"SkipFirst", chkSkipFirst.Checked},
                    {"AutoUpdate", chkAutoUpdate.Checked}, {"Mode", If(source = UpdateMode.ApplyAll, "All", "Selected")}}
                pres.Tags.Add(PresentationTag, settings.ToString(Newtonsoft.Json.Formatting.None))
                For i As Integer = 1 To pres.Slides.Count
                    Dim sl As Slide = pres.Slides(i)
                    If source = UpdateMode.ApplyAll OrElse selected.Contains(sl.SlideID) Then
                        sl.Tags.Add(SlideTag, "Y")
                    ElseIf source = UpdateMode.ApplySelected AndAlso selected.Count > 0 Then
                        sl.Tags.Delete(SlideTag)
                    End If
                Next
            Case UpdateMode.OnChangeEvent, UpdateMode.OnOpenEvent
                If Not UpdateDuringEvents OrElse Not CBool(ReadSettings(pres)("AutoUpdate")) Then Exit Sub
        End Select
        Renumber(pres)
    End Sub

    ''' <summary>
    ''' Numbers slides added to a presentation numbered in full, then renumbers it.
    ''' </summary>
    Public Sub ApplySlideNumber(presentation As Presentation)
        Dim pres As Presentation = If(presentation, TargetPresentation)
        If pres Is Nothing OrElse pres.Tags(PresentationTag) = "" Then Exit Sub
        If CStr(ReadSettings(pres)("Mode")) = "All" Then
            For i As Integer = 1 To pres.Slides.Count
                pres.Slides(i).Tags.Add(SlideTag, "Y")
            Next
        End If
        Renumber(pres)
    End Sub

    ''' <summary>
    ''' Writes each numbered slide's number from its position: slide i shows i + start - 1, with
    ''' the total counted the same way. With SkipFirst the first slide shows no number.
    ''' </summary>
    Private Shared Sub Renumber(pres As Presentation)
        Dim settings As JObject = ReadSettings(pres)
        Dim fmt As String = Formats(Math.Max(0, Math.Min(Formats.Length - 1, CInt(settings("Format")))))
        Dim start As Integer = CInt(settings("Start"))
        Dim skipFirst As Boolean = CBool(settings("SkipFirst"))
        Dim total As Integer = pres.Slides.Count + start - 1
        For i As Integer = 1 To pres.Slides.Count
            Dim sl As Slide = pres.Slides(i)
            If sl.Tags(SlideTag) = "Y" AndAlso Not (skipFirst AndAlso i = 1) Then
                Dim text As String = String.Format(fmt, i + start - 1, total)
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
            If sl.Shapes(i).Tags(ShapeTag) = "Y" Then Return sl.Shapes(i)
        Next
        Return Nothing
    End Function

    Private Shared Sub RemoveNumberShape(sl As Slide)
        For i As Integer = sl.Shapes.Count To 1 Step -1
            If sl.Shapes(i).Tags(ShapeTag) = "Y" Then sl.Shapes(i).Delete()
        Next
    End Sub

    Private Shared Function AddNumberShape(pres As Presentation, sl As Slide) As Shape
        Dim w As Single = 120
        Dim h As Single = 24
        Dim shp As Shape = sl.Shapes.AddTextbox(MsoTextOrientation.msoTextOrientationHorizontal, pres.PageSetup.SlideWidth - w - 24, pres.PageSetup.SlideHeight - h - 12, w, h)
        shp.Name = "Slide Number"
        shp.Tags.Add(ShapeTag, "Y")
        shp.TextFrame.WordWrap = MsoTriState.msoFalse
        shp.TextFrame.TextRange.ParagraphFormat.Alignment = PpParagraphAlignment.ppAlignRight
        shp.TextFrame.TextRange.Font.Size = 12
        Return shp
    End Function
End Class
