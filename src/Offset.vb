Imports NetOffice.PowerPointApi.Enums
Imports QuaveVan.Margins.BL

''' <summary>
''' Estimates the slide's content margins (the No-Fly-Zone) from the active presentation's slide
''' master.
''' </summary>
<Runtime.InteropServices.ComVisible(False)>
Public Class Offset

    ''' <summary>
    ''' The content area is the master's body placeholder: its top gives the top margin (below the
    ''' title), its bottom the bottom margin, and the outermost left and right edges of the title and
    ''' body placeholders the side margins. Nothing when there is no presentation or no body
    ''' placeholder on the master.
    ''' </summary>
    Public Shared Function GetMasterSlideMargins() As MarginsNew
        Try
            Dim pres = AddinCore.Appl.ActivePresentation
            If pres Is Nothing Then Return Nothing
            Dim master = pres.SlideMaster
            Dim body As NetOffice.PowerPointApi.Shape = Nothing
            Dim title As NetOffice.PowerPointApi.Shape = Nothing
            For i As Integer = 1 To master.Shapes.Count
                Dim shp = master.Shapes(i)
                If shp.Type <> NetOffice.OfficeApi.Enums.MsoShapeType.msoPlaceholder Then Continue For
                Select Case shp.PlaceholderFormat.Type
                    Case PpPlaceholderType.ppPlaceholderBody, PpPlaceholderType.ppPlaceholderObject
                        If body Is Nothing Then body = shp
                    Case PpPlaceholderType.ppPlaceholderTitle, PpPlaceholderType.ppPlaceholderCenterTitle
                        If title Is Nothing Then title = shp
                End Select
            Next
            If body Is Nothing Then Return Nothing

            Dim left As Single = body.Left
            Dim right As Single = body.Left + body.Width
            If title IsNot Nothing Then
                left = Math.Min(left, title.Left)
                right = Math.Max(right, title.Left + title.Width)
            End If
            Return New MarginsNew(body.Top, pres.PageSetup.SlideHeight - (body.Top + body.Height), left, pres.PageSetup.SlideWidth - right)
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
        Return Nothing
    End Function

End Class
