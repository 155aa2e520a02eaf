' Stand-in for OpenXmlPowerTools.PresentationBuilder: writes a new presentation made of the chosen slide
' ranges of the sources, in list order, with their layouts, masters and notes. The first source's file is the
' base (its masters, theme and settings stay); slides of the other sources are copied in with the parts they
' refer to, their master coming along unless the built file already holds the very same master, theme and layout.
Imports DocumentFormat.OpenXml.Packaging
Imports P = DocumentFormat.OpenXml.Presentation
Imports P14 = DocumentFormat.OpenXml.Office2010.PowerPoint

Namespace OpenXmlPowerTools
    Public Class PresentationBuilder

        Public Shared Sub BuildPresentation(sources As List(Of SlideSource), fileName As String)
            Using stream As New MemoryStream()
                Dim baseBytes = sources(0).PmlDocument.DocumentByteArray
                stream.Write(baseBytes, 0, baseBytes.Length)
                Using target = PresentationDocument.Open(stream, True)
                    Dim pres = target.PresentationPart
                    If pres.Presentation.SlideIdList Is Nothing Then pres.Presentation.SlideIdList = New P.SlideIdList()
                    Dim ids = pres.Presentation.SlideIdList.Elements(Of P.SlideId)().ToList()
                    For i = 0 To ids.Count - 1
                        If Not sources(0).Includes(i) Then RemoveSlide(pres, ids(i))
                    Next
                    For Each source In sources.Skip(1)
                        AppendSlides(target, source)
                    Next
                    pres.Presentation.Save()
                End Using
                File.WriteAllBytes(fileName, stream.ToArray())
            End Using
        End Sub

        Private Shared Sub RemoveSlide(pres As PresentationPart, slideId As P.SlideId)
            Dim relId = slideId.RelationshipId.Value
            ' Sections name the slide by its id, custom shows by its relationship id.
            For Each entry In pres.Presentation.Descendants(Of P14.SectionSlideIdListEntry)().Where(Function(e) e.Id.Value = slideId.Id.Value).ToList()
                entry.Remove()
            Next
            For Each entry In pres.Presentation.Descendants(Of P.SlideListEntry)().Where(Function(e) e.Id.Value = relId).ToList()
                entry.Remove()
            Next
            slideId.Remove()
            pres.DeletePart(relId)
        End Sub

        Private Shared Sub AppendSlides(target As PresentationDocument, source As SlideSource)
            Dim pres = target.PresentationPart
            Using stream As New MemoryStream(source.PmlDocument.DocumentByteArray, False)
                Using doc = PresentationDocument.Open(stream, False)
                    Dim srcPres = doc.PresentationPart
                    If srcPres.Presentation.SlideIdList Is Nothing Then Return
                    Dim ids = srcPres.Presentation.SlideIdList.Elements(Of P.SlideId)().ToList()
                    For i = 0 To ids.Count - 1
                        If source.Includes(i) Then
                            CopySlide(target, CType(srcPres.GetPartById(ids(i).RelationshipId.Value), SlidePart), source.KeepMaster)
                        End If
                    Next
                End Using
            End Using
        End Sub

        Private Shared Sub CopySlide(target As PresentationDocument, srcSlide As SlidePart, keepMaster As Boolean)
            Dim pres = target.PresentationPart
            Dim slide = pres.AddNewPart(Of SlidePart)()
            Using s = srcSlide.GetStream()
                slide.FeedData(s)
            End Using
            CopyRelationships(target, srcSlide, slide)
            slide.AddPart(TargetLayout(pres, srcSlide.SlideLayoutPart, keepMaster), srcSlide.GetIdOfPart(srcSlide.SlideLayoutPart))

            Dim srcNotes = srcSlide.NotesSlidePart
            If srcNotes IsNot Nothing Then
                Dim notes = slide.AddNewPart(Of NotesSlidePart)(srcSlide.GetIdOfPart(srcNotes))
                Using s = srcNotes.GetStream()
                    notes.FeedData(s)
                End Using
                CopyRelationships(target, srcNotes, notes)
                notes.AddPart(slide, srcNotes.GetIdOfPart(srcSlide))
                If srcNotes.NotesMasterPart IsNot Nothing Then
                    notes.AddPart(TargetNotesMaster(pres, srcNotes.NotesMasterPart), srcNotes.GetIdOfPart(srcNotes.NotesMasterPart))
                End If
            End If

            Dim list = pres.Presentation.SlideIdList
            Dim newId = Math.Max(256UI, list.Elements(Of P.SlideId)().Select(Function(e) e.Id.Value + 1UI).DefaultIfEmpty(0UI).Max())
            list.Append(New P.SlideId With {.Id = newId, .RelationshipId = pres.GetIdOfPart(slide)})
            ' With sections, every slide must be in one: the new slide joins the last.
            Dim section = pres.Presentation.Descendants(Of P14.Section)().LastOrDefault()
            If section IsNot Nothing Then
                If section.SectionSlideIdList Is Nothing Then section.SectionSlideIdList = New P14.SectionSlideIdList()
                section.SectionSlideIdList.Append(New P14.SectionSlideIdListEntry With {.Id = newId})
            End If
        End Sub

        ' Copies the parts and links a slide or notes page refers to, except the layout, masters and slides,
        ' which the caller joins up within the built file.
        Private Shared Sub CopyRelationships(target As PresentationDocument, src As OpenXmlPart, dst As OpenXmlPart)
            For Each pair In src.Parts
                Dim part = pair.OpenXmlPart
                If TypeOf part Is SlideLayoutPart OrElse TypeOf part Is SlidePart OrElse TypeOf part Is NotesSlidePart OrElse TypeOf part Is NotesMasterPart Then Continue For
                dst.AddPart(part, pair.RelationshipId)
            Next
            For Each r In src.ExternalRelationships
                dst.AddExternalRelationship(r.RelationshipType, r.Uri, r.Id)
            Next
            For Each r In src.HyperlinkRelationships
                dst.AddHyperlinkRelationship(r.Uri, r.IsExternal, r.Id)
            Next
            Dim slide = TryCast(dst, SlidePart)
            If slide Is Nothing Then Return
            For Each r In src.DataPartReferenceRelationships
                Dim media = target.CreateMediaDataPart(r.DataPart.ContentType)
                Using s = r.DataPart.GetStream()
                    media.FeedData(s)
                End Using
                If TypeOf r Is VideoReferenceRelationship Then
                    slide.AddVideoReferenceRelationship(media, r.Id)
                ElseIf TypeOf r Is AudioReferenceRelationship Then
                    slide.AddAudioReferenceRelationship(media, r.Id)
                Else
                    slide.AddMediaReferenceRelationship(media, r.Id)
                End If
            Next
        End Sub

        ' The layout the copied slide uses in the built file: with keepMaster, the same layout of the same master
        ' and theme if the file already holds them (as when slides of one file are joined again), else a copy of the source
        ' master with its theme and layouts; without keepMaster, the built file's layout of the same name if
        ' there is one, else that copy too.
        Private Shared Function TargetLayout(pres As PresentationPart, srcLayout As SlideLayoutPart, keepMaster As Boolean) As SlideLayoutPart
            Dim srcMaster = srcLayout.SlideMasterPart
            Dim layoutId = srcMaster.GetIdOfPart(srcLayout)
            For Each master In pres.SlideMasterParts
                For Each pair In master.Parts
                    Dim layout = TryCast(pair.OpenXmlPart, SlideLayoutPart)
                    If layout Is Nothing Then Continue For
                    If keepMaster Then
                        If pair.RelationshipId = layoutId AndAlso layout.SlideLayout.OuterXml = srcLayout.SlideLayout.OuterXml AndAlso
                           MasterXml(master) = MasterXml(srcMaster) AndAlso master.ThemePart?.Theme?.OuterXml = srcMaster.ThemePart?.Theme?.OuterXml Then Return layout
                    ElseIf layout.SlideLayout.CommonSlideData?.Name?.Value = srcLayout.SlideLayout.CommonSlideData?.Name?.Value Then
                        Return layout
                    End If
                Next
            Next
            Dim copy = pres.AddPart(srcMaster)
            ' Master and layout ids share one range from 2147483648 and may not repeat in a presentation.
            Dim nextId = pres.Presentation.SlideMasterIdList.Elements(Of P.SlideMasterId)().Select(Function(m) m.Id.Value).Concat(
                pres.SlideMasterParts.Where(Function(m) m IsNot copy).SelectMany(Function(m) m.SlideMaster.SlideLayoutIdList.Elements(Of P.SlideLayoutId)().Select(Function(l) l.Id.Value))).
                DefaultIfEmpty(2147483647UI).Max()
            nextId += 1UI
            pres.Presentation.SlideMasterIdList.Append(New P.SlideMasterId With {.Id = nextId, .RelationshipId = pres.GetIdOfPart(copy)})
            For Each l In copy.SlideMaster.SlideLayoutIdList.Elements(Of P.SlideLayoutId)()
                nextId += 1UI
                l.Id = nextId
            Next
            Return CType(copy.GetPartById(layoutId), SlideLayoutPart)
        End Function

        ' A master's markup apart from its layout ids, which are renumbered when a master is copied in.
        Private Shared Function MasterXml(master As SlideMasterPart) As String
            Dim x = CType(master.SlideMaster.CloneNode(True), P.SlideMaster)
            For Each l In x.Descendants(Of P.SlideLayoutId)()
                l.Id = Nothing
            Next
            Return x.OuterXml
        End Function

        Private Shared Function TargetNotesMaster(pres As PresentationPart, srcNotesMaster As NotesMasterPart) As NotesMasterPart
            If pres.NotesMasterPart IsNot Nothing Then Return pres.NotesMasterPart
            Dim copy = pres.AddPart(srcNotesMaster)
            pres.Presentation.NotesMasterIdList = New P.NotesMasterIdList(New P.NotesMasterId With {.Id = pres.GetIdOfPart(copy)})
            Return copy
        End Function
    End Class
End Namespace
