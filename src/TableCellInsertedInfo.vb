Imports System.Globalization

''' <summary>
''' Carries the target table while the Column elements of Excel "XML Spreadsheet" clipboard data
''' are walked, so each one can set the width of its table column (SetColumnWidth is handed to
''' List.ForEach as an Action(Of XElement)).
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class TableCellInsertedInfo
    ''' <summary>
    ''' Holder whose Table member is the PowerPoint table being filled.
    ''' </summary>
    Public Property TableData As Object
    ''' <summary>
    ''' Points added to each spreadsheet column width.
    ''' </summary>
    Public Property Offset As Integer
    ''' <summary>
    ''' The spreadsheet namespace in "{uri}" form, put before attribute names.
    ''' </summary>
    Public Property NamespaceName As String = ""
    ''' <summary>
    ''' The 1-based table column the next Column element applies to.
    ''' </summary>
    Public Property ColumnIndex As Integer = 1

    ''' <summary>
    ''' Applies one Column element: ss:Index moves to that column, ss:Width (points) sets the width
    ''' and ss:Span repeats it for that many further columns. Columns past the table's end are
    ''' ignored; a Column without a width keeps the table's width.
    ''' </summary>
    Public Sub SetColumnWidth(column As XElement)
        Dim indexAttr = column.Attribute(XName.Get(NamespaceName & "Index"))
        If indexAttr IsNot Nothing Then ColumnIndex = CInt(indexAttr.Value)
        Dim widthAttr = column.Attribute(XName.Get(NamespaceName & "Width"))
        Dim spanAttr = column.Attribute(XName.Get(NamespaceName & "Span"))
        Dim span As Integer = If(spanAttr Is Nothing, 0, CInt(spanAttr.Value))
        Dim table = TableData.Table
        For i As Integer = 0 To span
            If widthAttr IsNot Nothing AndAlso ColumnIndex <= table.Columns.Count Then
                table.Columns(ColumnIndex).Width = CSng(Double.Parse(widthAttr.Value, CultureInfo.InvariantCulture)) + Offset
            End If
            ColumnIndex += 1
        Next
    End Sub
End Class
