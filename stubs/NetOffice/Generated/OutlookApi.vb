' Stand-in for NetOffice 1.7.3 (OutlookApi): the members the add-in calls, holding their state in memory.
' Generated from the add-in's use of NetOffice; hand-written behaviour is in the Partial classes beside this folder.
Namespace NetOffice.OutlookApi

    Partial Public Class Application
        Inherits NetOffice.OutlookApi._Application
    End Class

    Partial Public Class Attachment
        Inherits NetOffice.COMObject
    End Class

    Partial Public Class Attachments
        Inherits NetOffice.COMObject
    End Class

    Partial Public Class MailItem
        Inherits NetOffice.OutlookApi._MailItem
    End Class

    Partial Public Class _Application
        Inherits NetOffice.COMObject
    End Class

    Partial Public Class _MailItem
        Inherits NetOffice.COMObject
        Private m_Attachments As NetOffice.OutlookApi.Attachments
        Public Property Attachments As NetOffice.OutlookApi.Attachments
            Get
                If m_Attachments Is Nothing Then m_Attachments = NewChild(Of NetOffice.OutlookApi.Attachments)()
                Return m_Attachments
            End Get
            Set(value As NetOffice.OutlookApi.Attachments)
                m_Attachments = value
            End Set
        End Property
        Public Property BodyFormat As NetOffice.OutlookApi.Enums.OlBodyFormat
        Public Property HTMLBody As String
        Public Property Subject As String
        Public Property [To] As String
    End Class

End Namespace

Namespace NetOffice.OutlookApi.Enums

    Public Enum OlBodyFormat
        olFormatHTML = 2
    End Enum

    Public Enum OlItemType
        olMailItem = 0
    End Enum

End Namespace
