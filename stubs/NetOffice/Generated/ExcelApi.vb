' Stand-in for NetOffice 1.7.3 (ExcelApi): the members the add-in calls, holding their state in memory.
' Generated from the add-in's use of NetOffice; hand-written behaviour is in the Partial classes beside this folder.
Namespace NetOffice.ExcelApi

    Partial Public Class Application
        Inherits NetOffice.ExcelApi._Application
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
        ''' <summary>
        ''' Both start False here, whereas in Excel they start True.
        ''' </summary>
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
    End Class

End Namespace

Namespace NetOffice.ExcelApi.Enums

    ''' <summary>
    ''' This lacks Excel's xlShiftUp (-4162), which Range.Delete uses as a plain number.
    ''' </summary>
    Public Enum XlDeleteShiftDirection
        xlShiftToLeft = -4159
    End Enum

End Namespace
