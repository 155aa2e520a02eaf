Option Compare Text

Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Xml.Linq
Imports DocumentFormat.OpenXml.Packaging
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums

''' <summary>
''' Locks shapes against moving, resizing, rotating and grouping. PowerPoint keeps such locks but
''' cannot set them, so the presentation is saved, closed, the locks written into the .pptx file,
''' and the file opened again.
''' </summary>
<ComVisible(False)>
Public NotInheritable Class ShapeLocker

    Private Shared ReadOnly NsA As XNamespace = "http://schemas.openxmlformats.org/drawingml/2006/main"
    Private Shared ReadOnly NsP As XNamespace = "http://schemas.openxmlformats.org/presentationml/2006/main"

    ''' <summary>The lock element each kind of non-visual shape properties takes, and its attributes.</summary>
    Private Shared ReadOnly LockKinds As New Dictionary(Of String, (Name As String, Attributes As String())) From {
        {"cNvSpPr", ("spLocks", {"noGrp", "noRot", "noMove", "noResize"})},
        {"cNvPicPr", ("picLocks", {"noGrp", "noRot", "noMove", "noResize", "noCrop"})},
        {"cNvGraphicFramePr", ("graphicFrameLocks", {"noGrp", "noMove", "noResize"})},
        {"cNvGrpSpPr", ("grpSpLocks", {"noGrp", "noUngrp", "noRot", "noMove", "noResize"})},
        {"cNvCxnSpPr", ("cxnSpLocks", {"noGrp", "noRot", "noMove", "noResize"})}}

    Public Shared Sub LockSelectedShapes(app As Application)
        Dim ids As New List(Of Integer)
        Dim slideIndex As Integer
        Dim master As Object = Nothing
        Try
            Dim sel = app.ActiveWindow.Selection
            If sel.Type = PpSelectionType.ppSelectionShapes OrElse sel.Type = PpSelectionType.ppSelectionText Then
                For Each shp As Shape In sel.ShapeRange
                    ids.Add(shp.Id)
                Next
                master = EditedMaster(app)
                If master Is Nothing Then slideIndex = sel.SlideRange(1).SlideIndex
            End If
        Catch ex As Exception
            SaveLog("ERROR", LogType.ShapeTools, ex.ToString, False)
        End Try
        If ids.Count = 0 Then
            MyMsgBox("Please select the shapes to lock", MsgBoxStyle.Information)
            Exit Sub
        End If
        Rewrite(app, {slideIndex}, master, Sub(slide) SetLocks(slide, ids))
        SaveLog("Lock Shapes", LogType.Action, "", False)
    End Sub

    ''' <summary>Unlocks the selected slides, or in Slide Master view the layout or master being edited.</summary>
    Public Shared Sub UnlockSelectedSlide(app As Application)
        Dim slideIndexes As New List(Of Integer)
        Dim master As Object = Nothing
        Try
            master = EditedMaster(app)
            If master Is Nothing Then
                For Each sld As Slide In app.ActiveWindow.Selection.SlideRange
                    slideIndexes.Add(sld.SlideIndex)
                Next
            End If
        Catch ex As Exception
            SaveLog("ERROR", LogType.ShapeTools, ex.ToString, False)
        End Try
        If slideIndexes.Count = 0 AndAlso master Is Nothing Then
            MyMsgBox("Please select the slides to unlock", MsgBoxStyle.Information)
            Exit Sub
        End If
        Rewrite(app, slideIndexes, master, Sub(slide) SetLocks(slide, Nothing))
        SaveLog("Unlock Shapes", LogType.Action, "", False)
    End Sub

    ''' <summary>The layout or master being edited in Slide Master view; Nothing in the other views.</summary>
    Private Shared Function EditedMaster(app As Application) As Object
        If app.ActiveWindow.ViewType <> PpViewType.ppViewSlideMaster Then Return Nothing
        Return app.ActiveWindow.View.Slide
    End Function

    ''' <summary>
    ''' The file's part for a layout or master: the masters stand in the order of the designs, and
    ''' each master's layouts in the order of its CustomLayouts.
    ''' </summary>
    Private Shared Function MasterPart(pp As PresentationPart, master As Object) As OpenXmlPart
        Dim layout = TryCast(master, CustomLayout)
        Dim design = If(layout Is Nothing, DirectCast(master, Master).Design, layout.Design)
        Dim masterId = pp.Presentation.SlideMasterIdList.Elements(Of DocumentFormat.OpenXml.Presentation.SlideMasterId)().ElementAt(design.Index - 1)
        Dim masterOfDesign = CType(pp.GetPartById(masterId.RelationshipId), SlideMasterPart)
        If layout Is Nothing Then Return masterOfDesign
        Dim layoutId = masterOfDesign.SlideMaster.SlideLayoutIdList.Elements(Of DocumentFormat.OpenXml.Presentation.SlideLayoutId)().ElementAt(layout.Index - 1)
        Return masterOfDesign.GetPartById(layoutId.RelationshipId)
    End Function

    ''' <summary>
    ''' Saves and closes the active presentation, changes the given slides' XML (or the layout's or
    ''' master's) in the file and opens it again at the first of those slides.
    ''' </summary>
    Private Shared Sub Rewrite(app As Application, slideIndexes As IEnumerable(Of Integer), master As Object, change As Action(Of XDocument))
        Dim pres = app.ActivePresentation
        If pres.Path = "" Then
            MyMsgBox("Please save the presentation first", MsgBoxStyle.Information)
            Exit Sub
        End If
        If My.Settings.promptForShapeLocking Then
            Dim askAgain As Boolean = True
            If MyMsgBox("The presentation will be saved, closed and reopened. Continue?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Lock Shapes", True, askAgain) <> MsgBoxResult.Yes Then Exit Sub
            If Not askAgain Then
                My.Settings.promptForShapeLocking = False
                SaveMySettings(False)
            End If
        End If
        Dim fileName = pres.FullName
        pres.Save()
        pres.Close()
        Using doc = PresentationDocument.Open(fileName, True)
            Dim slideParts = doc.PresentationPart.Presentation.SlideIdList.Elements(Of DocumentFormat.OpenXml.Presentation.SlideId)().
                Select(Function(id) CType(doc.PresentationPart.GetPartById(id.RelationshipId), OpenXmlPart)).ToList()
            Dim parts = If(master Is Nothing, slideIndexes.Select(Function(index) slideParts(index - 1)), {MasterPart(doc.PresentationPart, master)})
            For Each part In parts
                Dim xml As XDocument
                Using stream = part.GetStream()
                    xml = XDocument.Load(stream)
                End Using
                change(xml)
                Using stream = part.GetStream(FileMode.Create)
                    xml.Save(stream)
                End Using
            Next
        End Using
        app.Presentations.Open(fileName)
        If master Is Nothing Then app.ActiveWindow.View.GotoSlide(slideIndexes.First)
    End Sub

    ''' <summary>
    ''' Locks the shapes with the given ids (the others keep their locks), or with Nothing removes
    ''' every lock of the slide.
    ''' </summary>
    Private Shared Sub SetLocks(slide As XDocument, ids As List(Of Integer))
        For Each cNvPr In slide.Descendants(NsP + "cNvPr").ToList()
            Dim properties = TryCast(cNvPr.NextNode, XElement)
            If properties Is Nothing OrElse Not LockKinds.ContainsKey(properties.Name.LocalName) Then Continue For
            If ids IsNot Nothing AndAlso Not ids.Contains(CInt(cNvPr.Attribute("id"))) Then Continue For
            Dim kind = LockKinds(properties.Name.LocalName)
            properties.Elements(NsA + kind.Name).Remove()
            If ids IsNot Nothing Then
                properties.AddFirst(New XElement(NsA + kind.Name, kind.Attributes.Select(Function(a) New XAttribute(a, "1"))))
            End If
        Next
    End Sub

End Class
