Option Compare Text

Imports System.IO

''' <summary>
''' The corporate (shared) library check behind GalleryControl.cg: copies each library file
''' (corporategallery.pptx) found in the corporate library folder (My.Settings.
''' corpGalleryServerLocation) or its subfolders into a folder of the same name under the data
''' folder, where the Library pane finds it, when it is new or differs in size or date.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class CorporateGallery

    ''' <param name="showMsg">Tell the user the outcome.</param>
    ''' <param name="forceCheck">Check now, even if checking is off or the check period has not passed.</param>
    ''' <returns>The number of library files copied.</returns>
    Public Function RunCorporateGalleryCheck(showMsg As Boolean, forceCheck As Boolean) As Integer
        Dim copied As Integer = 0
        Dim copiedFiles As New List(Of String)
        Try
            Dim source As String = My.Settings.corpGalleryServerLocation
            If Not forceCheck AndAlso (Not My.Settings.checkCorpGalleryServer OrElse
                My.Settings.lastCorpGalleryServerCheck.AddHours(My.Settings.checkCorpGalleryServerHours) > Date.Now) Then Return 0
            If String.IsNullOrEmpty(source) OrElse Not CommonBL.CanIterateFolder(source, showMsg AndAlso forceCheck) Then Return 0

            For Each libraryFile As FileInfo In CommonBL.GetFiles(source, CommonBL.corporateGalleryPPTFile, True)
                Dim target As String = Path.Combine(CommonBL.CommonDataFolder, libraryFile.Directory.Name, libraryFile.Name)
                Dim existing As New FileInfo(target)
                If Not existing.Exists OrElse existing.Length <> libraryFile.Length OrElse existing.LastWriteTimeUtc < libraryFile.LastWriteTimeUtc Then
                    Directory.CreateDirectory(existing.DirectoryName)
                    libraryFile.CopyTo(target, True)
                    copied += 1
                    copiedFiles.Add(target)
                End If
            Next
            My.Settings.lastCorpGalleryServerCheck = Date.Now
            CommonBL.SaveMySettings(False)

            ' A library copied in joins the library filter, as a downloaded one does.
            If copied > 0 Then GalleryControl.galleryHelper.AddGalleriesToFilter(copiedFiles, False)
            If copied > 0 AndAlso AddinCore.coreGalleryTools IsNot Nothing Then
                AddinCore.coreGalleryTools.SetRefreshFlagForAllShapeGalleries(True)
                AddinCore.coreGalleryTools.SetupShapeGallery(True, True, Nothing)
            End If
            ' The automatic (unforced) check tells only of libraries copied in: not of an unreadable folder, nor that none changed.
            If showMsg AndAlso (forceCheck OrElse copied > 0) Then
                CommonBL.MyMsgBox(If(copied = 0, "The Corporate Library is up to date.", $"{copied} Corporate Library file(s) updated."), MsgBoxStyle.Information, "", False, False)
            End If
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.GalleryTools, "RunCorporateGalleryCheck " & ex.ToString, False)
        End Try
        Return copied
    End Function
End Class
