' Ribbon commands for cycling the panel icon size and for exporting the active presentation to
' PDF, either to a file the user picks or to the temp folder and then into a new mail. Both PDF
' commands call NoFlyZone.Disable first and then share CreatePdfFile, which exports either the
' current slide or the selected slides.
Imports System.IO
Imports System.Windows.Forms
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums

Namespace Misc.BL
<System.Runtime.InteropServices.ComVisible(False)>
Public Class MiscLogic

    Private Const TitleSaveAsPdf As String = "Save As PDF"

    ''' <summary>
    ''' Cycles Small → Large → Medium → Small; Auto also goes to Small. The setting is saved before
    ''' the palette is refreshed so the redraw uses the new size.
    ''' </summary>
    Friend Shared Sub ToggleIconsSize(core As ColorTaskpane.BL.CoreColorTools)
        If CommonBL.CheckWindowIsOpen(False, False, False) = False Then Exit Sub

        Select Case My.Settings.PanelIconsSize
            Case GUI.PanelIconsSizes.Small
                My.Settings.PanelIconsSize = GUI.PanelIconsSizes.Large
            Case GUI.PanelIconsSizes.Large
                My.Settings.PanelIconsSize = GUI.PanelIconsSizes.Medium
            Case GUI.PanelIconsSizes.Medium, GUI.PanelIconsSizes.Auto
                My.Settings.PanelIconsSize = GUI.PanelIconsSizes.Small
        End Select

        CommonBL.SaveMySettings(False)
        core.RefreshPalette(True, False, False)
    End Sub

    ''' <summary>
    ''' Exports the active presentation as a print-intent PDF of slides, without frames or hidden
    ''' slides. The range type is the current slide unless whole slides are selected, in which case
    ''' it is the selection.
    ''' </summary>
    Private Shared Sub CreatePdfFile(fileName As String)
        If CommonBL.CheckWindowIsOpen(False, True, False) = False Then Exit Sub

        Dim selection As Selection = AddinCore.Appl.ActiveWindow.Selection
        Dim printRange As PrintRange = AddinCore.Appl.ActivePresentation.PrintOptions.Ranges.Add(1, 1)
        Dim printRangeType As PpPrintRangeType = PpPrintRangeType.ppPrintCurrent
        If selection.Type = PpSelectionType.ppSelectionSlides Then printRangeType = PpPrintRangeType.ppPrintSelection

        AddinCore.Appl.ActivePresentation.ExportAsFixedFormat(fileName, PpFixedFormatType.ppFixedFormatTypePDF, PpFixedFormatIntent.ppFixedFormatIntentPrint, MsoTriState.msoFalse, PpPrintHandoutOrder.ppPrintHandoutVerticalFirst, PpPrintOutputType.ppPrintOutputSlides, MsoTriState.msoFalse, printRange, printRangeType, Nothing, False, False, False, True, False)
    End Sub

    Friend Shared Sub ExportPdf(core As ColorTaskpane.BL.CoreColorTools)
        If CommonBL.CheckWindowIsOpen(False, True, False) = False Then Exit Sub
        ' Called before the dialog so the Save prompt handling happens before the export reads the
        ' presentation.
        Features.NoFlyZone.Disable(False, False, Features.NoFlyZone.DisablePrompt.Save)

        Using dlg As New SaveFileDialog
            dlg.Title = TitleSaveAsPdf
            dlg.Filter = "PDF files (*.pdf)|*.pdf"
            dlg.DefaultExt = ".pdf"

            If dlg.ShowDialog(core.ApplicationWindow) = DialogResult.OK Then
                CreatePdfFile(dlg.FileName)
            End If
        End Using
        ' Logged whether or not the user confirmed the dialog.
        CommonBL.SaveLog("PDF Export Selected", LogType.Action, "", False)
    End Sub

    Friend Shared Sub MailPdf()
        If CommonBL.CheckWindowIsOpen(False, True, False) = False Then Exit Sub
        Features.NoFlyZone.Disable(False, False, Features.NoFlyZone.DisablePrompt.Email)

        ' The presentation name with a .pdf extension in the temp folder: "Deck.pptx" becomes
        ' "<temp>\Deck.pdf", and an unsaved "Presentation1" becomes "Presentation1.pdf".
        Dim pdfPath As String = Path.Combine(Path.GetTempPath(), Path.ChangeExtension(AddinCore.Appl.ActiveWindow.Presentation.Name, "pdf"))
        CreatePdfFile(pdfPath)
        ' The subject joins the selected-slide text with the quoted file name, for example text
        ' from "Deck".
        Dim subject As String = CStr(CommonBL.GetSelectedSlideNumberText("Slide")) & " from """ & Path.GetFileNameWithoutExtension(pdfPath) & """"
        AddinCore.PTR.SendMail(pdfPath, subject, "", "")
    End Sub

End Class
End Namespace
