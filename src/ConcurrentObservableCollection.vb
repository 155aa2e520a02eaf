' Extends ObservableCollection so that WPF bindings can reach it through a private lock. The
' constructor subscribes to WPF's static CollectionRegistering event. When WPF registers this
' instance, the handler turns on collection synchronization and then unsubscribes. AddRange
' appends items copied from another instance.
Imports System.Collections.ObjectModel
Imports System.Windows.Data

<System.Runtime.InteropServices.ComVisible(False)> _
Public Class ConcurrentObservableCollection(Of T)
    Inherits ObservableCollection(Of T)

    Private ReadOnly _syncRoot As Object
    ''' <summary>
    ''' This is the lock handed to WPF, which WPF takes when it reads the collection for bindings.
    ''' </summary>
    Private ReadOnly _syncLock As New Object()
    Public Sub New()
        _syncRoot = New Object()
        ' WPF's binding library may be missing (no WPF view to bind then).
        Try
            HandleCollectionRegistering()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub HandleCollectionRegistering()
        ' The event is static, so this handler sees every collection WPF registers; the handler
        ' then matches on this instance.
        AddHandler BindingOperations.CollectionRegistering, AddressOf BindingOperations_CollectionRegistering
    End Sub

    Public Sub AddRange(oc As ConcurrentObservableCollection(Of T))
        If oc Is Nothing Then Exit Sub
        ' ToList copies the source first, so AddRange(Me) on items {a, b} yields {a, b, a, b}
        ' instead of looping over a list that keeps growing.
        For Each item As T In oc.ToList()
            Me.Add(item)
        Next
    End Sub
    Private Sub BindingOperations_CollectionRegistering(sender As Object, e As CollectionRegisteringEventArgs)
        If Items Is Nothing Then Exit Sub
        Dim list As IList(Of T) = Items
        If Object.Equals(e.Collection, Me) Then
            BindingOperations.EnableCollectionSynchronization(Me, _syncLock)
            ' Unsubscribing after the first match makes the setup happen once per instance.
            RemoveHandler BindingOperations.CollectionRegistering, AddressOf BindingOperations_CollectionRegistering
        End If
    End Sub
End Class
