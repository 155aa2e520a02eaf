' Private shared helpers for named values under the current user's SOFTWARE\QuaveVan registry key;
' both swallow every exception, so a failed read returns Nothing and a failed write is dropped.
Imports Microsoft.Win32

Namespace Common.BL
<System.Runtime.InteropServices.ComVisibleAttribute(False)>
Public Class Config

    ' Add new registry key QuaveVan beneath HKEY_CURRENT_USER \SOFTWARE

    Private Shared Function ReadValue(ByVal name As String) As Object
        Try
            If Registry.CurrentUser IsNot Nothing Then
                Dim Key As RegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\QuaveVan")

                ' A missing key makes OpenSubKey return Nothing; the exception this call then
                ' raises lands in the Catch, so the read returns Nothing just as for a missing
                ' value.
                Dim value = Key.GetValue(name, Nothing)
                Key.Close()
                Return value
            End If
        Catch

        End Try
        Return Nothing
    End Function

    Private Shared Sub WriteValue(ByVal name As String, ByVal value As Object)
        Try
            If Registry.CurrentUser IsNot Nothing Then
                Using Key As RegistryKey = Registry.CurrentUser.CreateSubKey("SOFTWARE\QuaveVan", RegistryKeyPermissionCheck.ReadWriteSubTree)
                If Key IsNot Nothing Then
                    ' Integer and Decimal are stored as DWORD, which the registry API converts to
                    ' a 32-bit integer; other values let the API infer the kind.
                    If TypeOf value Is Integer Or TypeOf value Is Decimal Then
                        Key.SetValue(name, value, RegistryValueKind.DWord)
                    ElseIf TypeOf value Is Byte() Then
                        Key.SetValue(name, value, RegistryValueKind.Binary)
                    Else
                        Key.SetValue(name, value)
                    End If
                End If
                End Using
            End If
        Catch

        End Try
    End Sub
End Class
End Namespace
