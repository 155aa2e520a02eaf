' Extension methods for PowerPoint text ranges that append a trailing carriage return, optionally
' only if none is there, or delete one.
Imports NetOffice.PowerPointApi

<System.Runtime.InteropServices.ComVisible(False)>
Friend Module TextRangeExtensions
    <Runtime.CompilerServices.Extension> _
    Public Sub AddCarriageReturn(ByRef tr As TextRange, Optional ByVal force As Boolean = True)
        ' An empty range has no last character to insert after, so its text is set instead.
        If tr.Length = 0 Then
            tr.Text = vbCr
            Exit Sub
        End If
        If Not force Then
            If tr.Text.EndsWith(vbCr) Then
                Exit Sub
            End If
        End If
        tr.Characters(tr.Length).InsertAfter(vbCr)
    End Sub

    <Runtime.CompilerServices.Extension> _
    Public Sub RemoveLastCarriageReturn(ByRef tr As TextRange, Optional ByVal force As Boolean = True)
        With tr
            If .Text.EndsWith(vbCr) Then
                .Characters(.Length, 1).Delete()
            End If
        End With
    End Sub
End Module
