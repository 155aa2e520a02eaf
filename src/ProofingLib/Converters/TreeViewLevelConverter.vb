' Returns a nesting depth for tree elements: 0 for the TreeView itself, 1 for an item whose
' logical Parent is not a TreeViewItem, and 2 for any deeper item. Grandchildren and below also
' get 2.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data

Namespace ProofingLib.Converters
    <System.Runtime.InteropServices.ComVisible(False)>
    Public Class TreeViewLevelConverter
        Implements IValueConverter

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
            Try
                If TypeOf value Is TreeView Then
                    Return 0
                ElseIf TypeOf value Is TreeViewItem Then
                    Dim item = TryCast(value, TreeViewItem)
                    If item IsNot Nothing Then
                        ' Parent is the logical parent, so an item counts as nested only when that
                        ' parent is itself a TreeViewItem.
                        Return If(TypeOf item.Parent Is TreeViewItem, 2, 1)
                    End If
                End If

                ' Any other value, including Nothing, gives 0 from inside the Try.
                Return 0
            Catch
            End Try

            ' Runs only when the Try block throws. A FrameworkElement then gets 2, and anything
            ' else gets Nothing.
            If TypeOf value Is FrameworkElement Then
                Dim item = DirectCast(value, FrameworkElement)
                Dim level As Integer = 0
                Return 2
            End If

            Return Nothing
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
            Throw New NotSupportedException()
        End Function
    End Class
End Namespace
