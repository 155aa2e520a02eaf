' Stand-in for NetOffice 1.7.3 OutlookApi (Application.CreateItem, MailItem, Attachments): there is no mail
' program here, so showing or sending a message writes it (recipients, subject, body format, body and the
' attached files) as a text file in the user's temp folder and prints where.

Namespace NetOffice.OutlookApi

    Partial Public Class _Application
        Public Function CreateItem(itemType As NetOffice.OutlookApi.Enums.OlItemType) As Object
            If CInt(itemType) <> 0 Then Throw New System.Runtime.InteropServices.COMException("CreateItem : only mail items can be created.")
            Return NewChild(Of MailItem)()
        End Function
    End Class

    Partial Public Class Attachments
        Friend ReadOnly Paths As New List(Of String)

        Public Function Add(source As Object) As Attachment
            Dim p = CStr(source)
            If Not System.IO.File.Exists(p) Then Throw New System.Runtime.InteropServices.COMException("Attachments.Add : cannot find the file " & p & ".")
            Paths.Add(System.IO.Path.GetFullPath(p))
            Return NewChild(Of Attachment)()
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return Paths.Count
            End Get
        End Property
    End Class

    Partial Public Class _MailItem
        Public Property Body As String

        ''' <summary>Writes the message to a file in the temp folder; returns its path.</summary>
        Friend Function WriteOut(action As String) As String
            Dim file = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "mail-" & DateTime.Now.ToString("yyyyMMdd-HHmmss-fff") & ".txt")
            Dim sb As New System.Text.StringBuilder
            sb.AppendLine("Action: " & action)
            sb.AppendLine("To: " & [To])
            sb.AppendLine("Subject: " & Subject)
            sb.AppendLine("BodyFormat: " & BodyFormat.ToString())
            For Each a In Attachments.Paths
                sb.AppendLine("Attachment: " & a)
            Next
            sb.AppendLine()
            sb.AppendLine(If(HTMLBody, Body))
            System.IO.File.WriteAllText(file, sb.ToString())
            Console.WriteLine("Mail message (" & action & ") written to " & file)
            Return file
        End Function

        Public Sub Display()
            WriteOut("Display")
        End Sub

        Public Sub Display(modal As Object)
            WriteOut("Display")
        End Sub

        Public Sub Send()
            WriteOut("Send")
        End Sub
    End Class

End Namespace
