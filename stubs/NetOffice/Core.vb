' Stand-in for NetOffice 1.7.3 core: NetOffice.COMObject (base of every wrapper object) and NetOffice.Tools
' (add-in event delegates, connect/disconnect modes, registry location attribute).
' Objects here are plain in-memory objects; there is no COM underneath.

Namespace NetOffice

    Public Class COMObject
        Implements IDisposable

        ''' <summary>The object this one belongs to (a shape's slide, a format's shape, ...).</summary>
        Public Property ParentObject As Object

        ''' <summary>The object itself: there is no COM proxy beneath a stand-in object.</summary>
        Public ReadOnly Property UnderlyingObject As Object
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property IsDisposed As Boolean
            Get
                Return _disposed
            End Get
        End Property
        Private _disposed As Boolean

        ''' <summary>Creates a child object whose parent is this object.</summary>
        Protected Friend Function NewChild(Of T As {COMObject, New})() As T
            Dim c As New T()
            c.ParentObject = Me
            Return c
        End Function

        ''' <summary>The nearest object of type T up the parent chain (this object included).</summary>
        Protected Friend Function FindParent(Of T As Class)() As T
            Dim o As Object = Me
            While o IsNot Nothing
                If TypeOf o Is T Then Return DirectCast(o, T)
                Dim c = TryCast(o, COMObject)
                o = If(c Is Nothing, Nothing, c.ParentObject)
            End While
            Return Nothing
        End Function

        ''' <summary>Picks an item from a list by 1-based position or, for a String index, by its Name.</summary>
        Protected Friend Shared Function PickItem(list As IList, index As Object) As Object
            If TypeOf index Is String Then
                For Each o As Object In list
                    Dim p = If(o Is Nothing, Nothing, o.GetType().GetProperty("Name"))
                    If p IsNot Nothing AndAlso p.GetIndexParameters().Length = 0 AndAlso
                       String.Equals(CStr(p.GetValue(o, Nothing)), CStr(index), StringComparison.OrdinalIgnoreCase) Then
                        Return o
                    End If
                Next
                Throw New System.Runtime.InteropServices.COMException("Item " & CStr(index) & " not found in the collection.")
            End If
            Dim i As Integer = CInt(index)
            If i < 1 OrElse i > list.Count Then
                Throw New System.Runtime.InteropServices.COMException("The index into the specified collection is out of bounds.")
            End If
            Return list(i - 1)
        End Function

        ' NetOffice compares wrapper objects with = and <>: the same object is equal to itself.
        Public Shared Operator =(objectA As COMObject, objectB As COMObject) As Boolean
            Return Object.ReferenceEquals(objectA, objectB)
        End Operator

        Public Shared Operator <>(objectA As COMObject, objectB As COMObject) As Boolean
            Return Not Object.ReferenceEquals(objectA, objectB)
        End Operator

        Public Overridable Sub Dispose() Implements IDisposable.Dispose
            _disposed = True
        End Sub

    End Class

End Namespace

Namespace NetOffice.Tools

    Public Enum ext_ConnectMode
        ext_cm_AfterStartup = 0
        ext_cm_Startup = 1
        ext_cm_External = 2
        ext_cm_CommandLine = 3
        ext_cm_Solution = 4
        ext_cm_UISetup = 5
    End Enum

    Public Enum ext_DisconnectMode
        ext_dm_HostShutdown = 0
        ext_dm_UserClosed = 1
        ext_dm_UISetupComplete = 2
        ext_dm_SolutionClosed = 3
    End Enum

    Public Enum RegistrySaveLocation
        LocalMachine = 0
        CurrentUser = 1
    End Enum

    <AttributeUsage(AttributeTargets.Class)>
    Public Class RegistryLocationAttribute
        Inherits Attribute

        Public Sub New(value As RegistrySaveLocation)
            Me.Value = value
        End Sub

        Public ReadOnly Property Value As RegistrySaveLocation
    End Class

    Public Delegate Sub OnConnectionEventHandler(Application As Object, ConnectMode As ext_ConnectMode, AddInInst As Object, ByRef custom As Array)
    Public Delegate Sub OnStartupCompleteEventHandler(ByRef custom As Array)
    Public Delegate Sub OnAddInsUpdateEventHandler(ByRef custom As Array)
    Public Delegate Sub OnBeginShutdownEventHandler(ByRef custom As Array)
    Public Delegate Sub OnDisconnectionEventHandler(RemoveMode As ext_DisconnectMode, ByRef custom As Array)

End Namespace
