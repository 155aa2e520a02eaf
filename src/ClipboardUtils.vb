' Saves the clipboard's formats as JSON so they can be rebuilt later, and Execute runs such work
' on an STA thread as clipboard access requires. Backup must come before Restore; Main shows the
' order: back up, overwrite with text, restore. Backup also sets the shared HasContent flag to
' whether any format was kept.
Imports System.Threading
Imports Newtonsoft.Json

Class ClipboardUtils
    Protected Friend Shared HasContent As Boolean

    Protected Friend Shared Sub Main(ByVal args() As String)
        Execute(Sub()
                    Dim clipboardContent As List(Of ClipboardItem) = Backup()
                    System.Windows.Forms.Clipboard.SetText("text")
                    Restore(clipboardContent)
                End Sub)
    End Sub

    Protected Friend Shared Sub Execute(action As Action)
        ' Join blocks the caller until the action has finished on the new thread.
        Dim thread As New Thread(New ThreadStart(AddressOf action.Invoke))

        thread.SetApartmentState(ApartmentState.STA)
        thread.Start()
        thread.Join()
    End Sub

    Protected Friend Shared Function Backup() As List(Of ClipboardItem)
        Dim retVal As New List(Of ClipboardItem)
        Dim clipboardData As IDataObject = Clipboard.GetDataObject()

        ' GetFormats(False) lists only formats stored natively, not ones the clipboard could
        ' convert to.
        Dim dataFormats = clipboardData.GetFormats(False).ToList
        HasContent = False
        dataFormats.ForEach(Sub(f)
                                If clipboardData.GetData(f, False) IsNot Nothing Then
                                    ' Stream-backed formats are skipped and will be missing after
                                    ' Restore.
                                    If Not (TypeOf (clipboardData.GetData(f, False)) Is System.IO.Stream) Then
                                        retVal.Add(New ClipboardItem() With {.Format = f, .ObjectType = clipboardData.GetData(f, False).GetType, .ObjectJson = JsonConvert.SerializeObject(clipboardData.GetData(f, False))})
                                        HasContent = True
                                    End If
                                End If
                            End Sub)

        Return retVal
    End Function

    Protected Friend Shared Sub Restore(backup As List(Of ClipboardItem))
        Dim clipboardData As New DataObject

        ' Deserializing with the recorded ObjectType gives back the original type rather than a
        ' generic JSON object.
        backup.ForEach(Sub(item) clipboardData.SetData(item.Format, JsonConvert.DeserializeObject(item.ObjectJson, item.ObjectType)))
        ' Passing True keeps the data on the clipboard after the application exits.
        Clipboard.SetDataObject(clipboardData, True)
    End Sub

    Public Class ClipboardItem
        Public Property Format As String

        Public Property ObjectType As Type

        Public Property ObjectJson As String
    End Class
End Class
