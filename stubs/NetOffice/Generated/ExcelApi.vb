' Stand-in for NetOffice 1.7.3 (ExcelApi): the members the add-in calls, holding their state in memory.
' Generated from the add-in's use of NetOffice; hand-written behaviour is in the Partial classes beside this folder.
Namespace NetOffice.ExcelApi

    Partial Public Class Application
        Inherits NetOffice.ExcelApi._Application
    End Class

    Partial Public Class Range
        Inherits NetOffice.COMObject
        Friend ReadOnly Items As New System.Collections.Generic.List(Of Object)
        Private m_Cells As NetOffice.ExcelApi.Range
        Public Property Cells As NetOffice.ExcelApi.Range
            Get
                If m_Cells Is Nothing Then m_Cells = NewChild(Of NetOffice.ExcelApi.Range)()
                Return m_Cells
            End Get
            Set(value As NetOffice.ExcelApi.Range)
                m_Cells = value
            End Set
        End Property
        Public Function ClearFormats() As Object
            Return Nothing
        End Function
        Private m_Columns As NetOffice.ExcelApi.Range
        Public Property Columns As NetOffice.ExcelApi.Range
            Get
                If m_Columns Is Nothing Then m_Columns = NewChild(Of NetOffice.ExcelApi.Range)()
                Return m_Columns
            End Get
            Set(value As NetOffice.ExcelApi.Range)
                m_Columns = value
            End Set
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property
        Public Function Delete(shift As Object) As Object
            Return Nothing
        End Function
        Public Function Delete() As Object
            Return Nothing
        End Function
        Public Property Formula As Object
        Private m_Rows As NetOffice.ExcelApi.Range
        Public Property Rows As NetOffice.ExcelApi.Range
            Get
                If m_Rows Is Nothing Then m_Rows = NewChild(Of NetOffice.ExcelApi.Range)()
                Return m_Rows
            End Get
            Set(value As NetOffice.ExcelApi.Range)
                m_Rows = value
            End Set
        End Property
        Public Property Text As Object
        Public Property Value As Object
        Public Property Value2 As Object
    End Class

    Partial Public Class Sheets
        Inherits NetOffice.COMObject
    End Class

    Partial Public Class Workbook
        Inherits NetOffice.ExcelApi._Workbook
    End Class

    Partial Public Class Worksheet
        Inherits NetOffice.ExcelApi._Worksheet
    End Class

    Partial Public Class _Application
        Inherits NetOffice.COMObject
        Public Property EnableEvents As Boolean
        Public Property ScreenUpdating As Boolean
    End Class

    Partial Public Class _Workbook
        Inherits NetOffice.COMObject
        Private m_Worksheets As NetOffice.ExcelApi.Sheets
        Public Property Worksheets As NetOffice.ExcelApi.Sheets
            Get
                If m_Worksheets Is Nothing Then m_Worksheets = NewChild(Of NetOffice.ExcelApi.Sheets)()
                Return m_Worksheets
            End Get
            Set(value As NetOffice.ExcelApi.Sheets)
                m_Worksheets = value
            End Set
        End Property
    End Class

    Partial Public Class _Worksheet
        Inherits NetOffice.COMObject
        Private m_Application As NetOffice.ExcelApi.Application
        Public Property Application As NetOffice.ExcelApi.Application
            Get
                If m_Application Is Nothing Then m_Application = NewChild(Of NetOffice.ExcelApi.Application)()
                Return m_Application
            End Get
            Set(value As NetOffice.ExcelApi.Application)
                m_Application = value
            End Set
        End Property
        Private m_Cells As NetOffice.ExcelApi.Range
        Public Property Cells As NetOffice.ExcelApi.Range
            Get
                If m_Cells Is Nothing Then m_Cells = NewChild(Of NetOffice.ExcelApi.Range)()
                Return m_Cells
            End Get
            Set(value As NetOffice.ExcelApi.Range)
                m_Cells = value
            End Set
        End Property
        Public Property Name As String
        Public Function Range(cell1 As Object, cell2 As Object) As NetOffice.ExcelApi.Range
            Return Nothing
        End Function
        Public Function Range(cell1 As Object) As NetOffice.ExcelApi.Range
            Return Nothing
        End Function
        Private m_UsedRange As NetOffice.ExcelApi.Range
        Public Property UsedRange As NetOffice.ExcelApi.Range
            Get
                If m_UsedRange Is Nothing Then m_UsedRange = NewChild(Of NetOffice.ExcelApi.Range)()
                Return m_UsedRange
            End Get
            Set(value As NetOffice.ExcelApi.Range)
                m_UsedRange = value
            End Set
        End Property
    End Class

End Namespace

Namespace NetOffice.ExcelApi.Enums

    Public Enum XlDeleteShiftDirection
        xlShiftToLeft = -4159
    End Enum

End Namespace
