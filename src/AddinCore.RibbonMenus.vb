' Supplies ribbon callbacks for the add-in: label lookup, the dynamic XML for the table-sort menu,
' splitting of control ids that carry a '#' suffix, and a dictionary of built-in Office controls.
' GetTableColsContent reads the current table selection and writes label text into menu XML whose
' buttons call back into GetRibbonLabel, GetEnabled and GetVisible. Option Compare Text makes the
' Visual Basic string functions here, such as InStr, compare text without regard to case.
Option Compare Text
Imports Microsoft.Office.Core
Imports NetOffice.ExcelApi
Imports NetOffice.ExcelApi.Enums
Imports NetOffice.ExcelApi.Tools
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.OutlookApi.Enums
Imports NetOffice.OutlookApi.Tools
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums
Imports QuaveVan.Properties
Imports System.Collections.Generic
Imports System.Diagnostics
Imports System.Linq
Imports System.Net.Mail
Imports System.Runtime.InteropServices
Imports System.Text
Imports TextBox = System.Windows.Forms.TextBox
Partial Public Class AddinCore

#Region "Global Variable"

    ''' <summary>
    ''' Shared, so every AddinCore instance sees the same CommonBL reference.
    ''' </summary>
    Protected Friend Shared com As CommonBL

    ''' <summary>
    ''' Ribbon getLabel callback. It passes the control's id and tag to GetRibbonLabelText so the
    ''' label can depend on both.
    ''' </summary>
    Public Function GetRibbonLabel(ByVal control As NetOffice.OfficeApi.IRibbonControl) As String
        Return GetRibbonLabelText(control.Id, True, control.Tag)
    End Function

    ''' <summary>
    ''' Ribbon getContent callback for a dynamic menu. It returns menu XML through returnedVal, with
    ''' the four sort labels rebuilt on each call from the current column selection.
    ''' </summary>
    Public Sub GetTableColsContent(ByVal ctrl As NetOffice.OfficeApi.IRibbonControl, ByRef returnedVal As String)
        Try
            ' When this returns Nothing, the list text and plural suffix stay empty. Each label
            ' then gets only "Column " in place of "Column".
            Dim currentShape As NetOffice.PowerPointApi.Shape = Features.Tables.GetShapeIfSorted(Nothing, True)
            Dim multiSelectText As String = ""
            Dim columnNameGroup As String = ""
            If currentShape IsNot Nothing Then
                Dim colnumbers = TableExtensions.GetSelectedColumns(currentShape.Table)
                multiSelectText = Features.Tables.GetColumnNumberListText(colnumbers, 3)
                ' Example: with two columns selected, Count is 2, so "Column" in each label
                ' becomes "Columns " followed by the list text for those columns.
                columnNameGroup = If(colnumbers.Count > 1, "s", "")
            End If
            ' String.Replace is the .NET method, so it matches "Column" with case and replaces
            ' every occurrence, whatever Option Compare says.
            Dim textASC = FunctionNames.Controls("SortTableBasedBasedOnSelectionAscending").Labelname.Replace("Column", String.Format("Column{0} ", columnNameGroup) & If(multiSelectText <> "", multiSelectText, ""))  '"Sort Ascending (Current column)"
            Dim textDESC = FunctionNames.Controls("SortTableBasedBasedOnSelectionDescending").Labelname.Replace("Column", String.Format("Column{0} ", columnNameGroup) & If(multiSelectText <> "", multiSelectText, ""))  '"Sort Descending (Current column)"
            Dim textAddAsc = FunctionNames.Controls("SortTableAddSecondaryColumnAscending").Labelname.Replace("Column", String.Format("Column{0} ", columnNameGroup) & If(multiSelectText <> "", multiSelectText, ""))  '"Add Current Column as Secondary Criteria (Asc)"
            Dim textAddDesc = FunctionNames.Controls("SortTableAddSecondaryColumnDescending").Labelname.Replace("Column", String.Format("Column{0} ", columnNameGroup) & If(multiSelectText <> "", multiSelectText, ""))  '"Add Current Column as Secondary Criteria (Desc)"

            Dim sb = New Text.StringBuilder()
            sb.Append("<menu xmlns='http://schemas.microsoft.com/office/2009/07/customui'>")
            sb.Append(String.Format("<button id = ""SortTableBasedBasedOnSelectionAscending"" label=""{0}"" imageMso=""SortAscendingExcel"" onAction=""ButtonActions""   getEnabled=""GetEnabled"" getVisible=""GetVisible"" tag=""032NNNYYN001999NY""/>", textASC))
            sb.Append(String.Format("<button id = ""SortTableBasedBasedOnSelectionDescending"" label=""{0}"" imageMso=""SortDescendingExcel"" onAction=""ButtonActions""   getEnabled=""GetEnabled"" getVisible=""GetVisible"" tag=""032NNNYYN001999NY""/>", textDESC))
            sb.Append("<menuSeparator id = ""SortTableSeparator_0a"" />")
            sb.Append(String.Format("<button id=""SortTableAddSecondaryColumnAscending"" label=""{0}"" imageMso=""SortAscendingExcel"" onAction=""ButtonActions"" getEnabled=""GetEnabled"" getVisible=""GetVisible"" tag=""032NNNYYN001999NY""/>", textAddAsc))
            sb.Append(String.Format("<button id = ""SortTableAddSecondaryColumnDescending"" label=""{0}"" imageMso=""SortDescendingExcel"" onAction=""ButtonActions""   getEnabled=""GetEnabled"" getVisible=""GetVisible"" tag=""032NNNYYN001999NY""/>", textAddDesc))
            sb.Append("<menuSeparator id = ""SortTableSeparator_0b"" />")
            ' These controls have no fixed label and get their text through the getLabel callback,
            ' GetRibbonLabel.
            sb.Append("<button id=""SortTableReSortExistingCriteria"" getLabel=""GetRibbonLabel"" imageMso=""SortDialog"" onAction=""ButtonActions"" getEnabled=""GetEnabled"" getVisible=""GetVisible"" tag=""032NNNYYN001999NY""/>")
            sb.Append("<menuSeparator id = ""SortTableSeparator_0c"" />")
            sb.Append("<toggleButton id=""SortTableChangeBackgroundFormat"" getPressed=""GetButtonPressed"" onAction=""setCheckboxAction"" getLabel=""GetRibbonLabel"" getSupertip=""GetSupertip"" getEnabled=""GetEnabled"" getVisible=""GetVisible"" tag=""574YYYYYY000999N""/>")
            sb.Append("</menu>")
            returnedVal = sb.ToString()
        Catch ex As Exception
            ' On any failure the ribbon still gets well-formed menu XML: a single disabled button
            ' instead of the sort items.
            returnedVal = "<menu xmlns='http://schemas.microsoft.com/office/2009/07/customui'><button id='err' label='Menu unavailable (error)' enabled='false'/></menu>"
        End Try
    End Sub

    ''' <summary>
    ''' Splits at the first '#'. Example: "Abc#12" leaves controlid "Abc" and extraData "#12", so
    ''' the '#' stays in extraData. With no '#', extraData becomes "".
    ''' </summary>
    Protected Friend Shared Sub SplitControlComponents(ByRef controlid As String, Optional ByRef extraData As String = "")
        If InStr(controlid, "#") > 0 Then
            extraData = Mid(controlid, InStr(controlid, "#"))
            controlid = Left(controlid, InStr(controlid, "#") - 1)
        Else
            controlid = controlid
            extraData = ""
        End If
    End Sub

    ''' <summary>
    ''' Returns Nothing when hotkeys are off, so callers must handle a missing dictionary.
    ''' </summary>
    Friend Shared Function GetIdMsoProperties() As Dictionary(Of String, FunctionNames.ControlProperties)
        Dim IdMso As Dictionary(Of String, FunctionNames.ControlProperties) = Nothing
        CommonBL.SaveLog("DEBUG", LogType.Ribbon, "GetIdMsoProperties: Top" & IsNothing(Hotkeys.Enabled), False)
        If Hotkeys.Enabled Then
            IdMso = New Dictionary(Of String, FunctionNames.ControlProperties)
            ' Splitting on both CR and LF with RemoveEmptyEntries keeps each CRLF pair from
            ' producing blank lines.
            Dim applist() As String = CommonBL.GetIdMso(False).Split(vbCrLf.ToCharArray, System.StringSplitOptions.RemoveEmptyEntries)
            For Each prop As String In applist
                ' Each line is comma-separated. Field 0 is the dictionary key, field 1 is checked
                ' by AllowedMsoControl, and field 2 goes to ControlProperties.
                Dim cp As String() = prop.Split(","c)
                If Hotkeys.AllowedMsoControl(cp(1), False) Then
                    ' The empty Catch means a repeated key keeps its first entry, because Add
                    ' throws on duplicates.
                    Try
                        IdMso.Add(cp(0), New FunctionNames.ControlProperties(cp(2), "PowerPoint", True, cp(0)))
                    Catch ex As Exception
                    End Try
                End If
            Next
        End If
        Return IdMso
    End Function

#End Region

End Class
