' Stand-in for NetOffice 1.7.3 add-in plumbing: PowerPointApi.Tools.COMAddin, the Office ribbon and task pane
' interfaces (IRibbonExtensibility, ICustomTaskPaneConsumer, IRibbonControl, IRibbonUI), ICTPFactory,
' _CustomTaskPane and OfficeApi.Tools.ITaskPane. The host program (stubs/PowerPoint) plays PowerPoint's part:
' it calls the Host* methods of COMAddin in PowerPoint's order and implements IRibbonUI/IRibbonControl.

Namespace NetOffice.OfficeApi

    Public Interface IRibbonExtensibility
        Function GetCustomUI(RibbonID As String) As String
    End Interface

    Public Interface ICustomTaskPaneConsumer
        Sub CTPFactoryAvailable(CTPFactoryInst As Object)
    End Interface

    Public Interface IRibbonControl
        ReadOnly Property Id As String
        ReadOnly Property Tag As String
    End Interface

    Public Interface IRibbonUI
        Sub Invalidate()
        Sub InvalidateControl(ControlID As String)
        Sub ActivateTab(ControlID As String)
        Sub ActivateTabMso(ControlID As String)
    End Interface

    ''' <summary>Creates custom task panes: finds the control class by its ProgId and hosts it in a window.</summary>
    Public Class ICTPFactory
        Inherits NetOffice.COMObject

        Public Sub New(parentObject As NetOffice.COMObject, comProxy As Object)
            Me.ParentObject = parentObject
            Me.ComProxy = comProxy
        End Sub

        Public ReadOnly Property ComProxy As Object

        ''' <summary>
        ''' Unlike Office, which hosts the ActiveX control found by its ProgID in a pane docked to
        ''' the application window, this stub looks the ProgId up among loaded .NET types and puts a
        ''' new instance in a separate floating WinForms form; cTPParentWindow is only stored.
        ''' </summary>
        Public Function CreateCTP(cTPAxID As String, cTPTitle As String, cTPParentWindow As Object) As _CustomTaskPane
            Dim ctlType As Type = FindProgIdType(cTPAxID)
            If ctlType Is Nothing Then
                Throw New System.Runtime.InteropServices.COMException("Class not registered: " & cTPAxID)
            End If
            Dim pane = NewChild(Of CustomTaskPane)()
            pane.Title = cTPTitle
            pane.Window = cTPParentWindow
            pane.SetContent(Activator.CreateInstance(ctlType))
            Return pane
        End Function

        Friend Shared Function FindProgIdType(progId As String) As Type
            For Each asm In AppDomain.CurrentDomain.GetAssemblies()
                Dim types As Type()
                Try
                    types = asm.GetTypes()
                Catch ex As System.Reflection.ReflectionTypeLoadException
                    types = ex.Types.Where(Function(t) t IsNot Nothing).ToArray()
                Catch
                    Continue For
                End Try
                For Each t In types
                    Dim a = CType(Attribute.GetCustomAttribute(t, GetType(System.Runtime.InteropServices.ProgIdAttribute)), System.Runtime.InteropServices.ProgIdAttribute)
                    If a IsNot Nothing AndAlso String.Equals(a.Value, progId, StringComparison.OrdinalIgnoreCase) Then Return t
                Next
            Next
            Return Nothing
        End Function
    End Class

    ''' <summary>A custom task pane: a WinForms window holding the content control; Visible shows and hides it.</summary>
    Public Class _CustomTaskPane
        Inherits NetOffice.COMObject

        Private _form As System.Windows.Forms.Form
        Private _visible As Boolean
        Private _width As Integer = 300
        Private _height As Integer = 400
        Private _dock As NetOffice.OfficeApi.Enums.MsoCTPDockPosition = NetOffice.OfficeApi.Enums.MsoCTPDockPosition.msoCTPDockPositionRight

        Public Property Title As String
        Public Property Window As Object
        Public ReadOnly Property ContentControl As Object
        Public Property DockPositionRestrict As NetOffice.OfficeApi.Enums.MsoCTPDockPositionRestrict

        Friend Sub SetContent(content As Object)
            _ContentControl = content
        End Sub

        Public Property DockPosition As NetOffice.OfficeApi.Enums.MsoCTPDockPosition
            Get
                Return _dock
            End Get
            Set(value As NetOffice.OfficeApi.Enums.MsoCTPDockPosition)
                ' Only the stored value changes and the content is told; unlike Office, the pane
                ' itself does not move.
                _dock = value
                Dim tp = TryCast(_ContentControl, NetOffice.OfficeApi.Tools.ITaskPane)
                If tp IsNot Nothing Then tp.OnDockPositionChanged(value)
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return _width
            End Get
            Set(value As Integer)
                _width = value
                If _form IsNot Nothing Then _form.Width = value
            End Set
        End Property

        Public Property Height As Integer
            Get
                Return _height
            End Get
            Set(value As Integer)
                _height = value
                If _form IsNot Nothing Then _form.Height = value
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                If value = _visible Then Return
                _visible = value
                If value Then
                    If _form Is Nothing OrElse _form.IsDisposed Then
                        _form = New System.Windows.Forms.Form() With {.Text = Title, .Width = _width, .Height = _height, .ShowInTaskbar = False}
                        Dim ctl = TryCast(_ContentControl, System.Windows.Forms.Control)
                        If ctl IsNot Nothing Then
                            ctl.Dock = System.Windows.Forms.DockStyle.Fill
                            _form.Controls.Add(ctl)
                        End If
                        AddHandler _form.FormClosing, Sub(s, e)
                                                          If e.CloseReason = System.Windows.Forms.CloseReason.UserClosing Then
                                                              e.Cancel = True
                                                              Visible = False
                                                          End If
                                                      End Sub
                    End If
                    _form.Show()
                Else
                    If _form IsNot Nothing AndAlso Not _form.IsDisposed Then _form.Hide()
                End If
                Dim tp = TryCast(_ContentControl, NetOffice.OfficeApi.Tools.ITaskPane)
                If tp IsNot Nothing Then tp.OnVisibleStateChanged(value)
            End Set
        End Property

        Public Sub Delete()
            If _form IsNot Nothing AndAlso Not _form.IsDisposed Then
                _form.Controls.Clear()
                _form.Dispose()
            End If
            _form = Nothing
            _visible = False
        End Sub

        Public Overrides Sub Dispose()
            Delete()
            MyBase.Dispose()
        End Sub
    End Class

    Public Class CustomTaskPane
        Inherits _CustomTaskPane
    End Class

End Namespace

Namespace NetOffice.OfficeApi.Tools

    Public Interface ITaskPane
        Sub OnConnection(application As NetOffice.COMObject, parentPane As NetOffice.OfficeApi._CustomTaskPane, customArguments As Object())
        Sub OnDisconnection()
        Sub OnDockPositionChanged(position As NetOffice.OfficeApi.Enums.MsoCTPDockPosition)
        Sub OnVisibleStateChanged(visible As Boolean)
    End Interface

End Namespace

Namespace NetOffice.PowerPointApi.Tools

    ''' <summary>Base of a PowerPoint COM add-in. The host calls HostConnection, CTPFactoryAvailable,
    ''' HostStartupComplete, GetCustomUI, ... as PowerPoint does; each Host* method raises the matching event.</summary>
    Public Class COMAddin
        Inherits NetOffice.COMObject
        Implements NetOffice.OfficeApi.IRibbonExtensibility, NetOffice.OfficeApi.ICustomTaskPaneConsumer

        Public Event OnConnection As NetOffice.Tools.OnConnectionEventHandler
        Public Event OnStartupComplete As NetOffice.Tools.OnStartupCompleteEventHandler
        Public Event OnAddInsUpdate As NetOffice.Tools.OnAddInsUpdateEventHandler
        Public Event OnBeginShutdown As NetOffice.Tools.OnBeginShutdownEventHandler
        Public Event OnDisconnection As NetOffice.Tools.OnDisconnectionEventHandler

        Private _application As NetOffice.PowerPointApi.Application

        Public ReadOnly Property Application As NetOffice.PowerPointApi.Application
            Get
                Return _application
            End Get
        End Property

        Public Property TaskPaneFactory As NetOffice.OfficeApi.ICTPFactory

        Public Overridable Function GetCustomUI(RibbonID As String) As String Implements NetOffice.OfficeApi.IRibbonExtensibility.GetCustomUI
            ' Unlike NetOffice's COMAddin, which loads the ribbon markup named by the add-in's
            ' CustomUI attribute, this stub returns an empty string unless overridden.
            Return ""
        End Function

        Public Overridable Sub CTPFactoryAvailable(CTPFactoryInst As Object) Implements NetOffice.OfficeApi.ICustomTaskPaneConsumer.CTPFactoryAvailable
            ' Only keeps the factory; NetOffice's COMAddin also creates the add-in's declared task
            ' panes here, so in this stub panes come only through TaskPaneFactory.
            TaskPaneFactory = New NetOffice.OfficeApi.ICTPFactory(_application, CTPFactoryInst)
        End Sub

        ' ---- called by the host (PowerPoint's IDTExtensibility2 calls) ----

        Public Sub HostConnection(application As Object, connectMode As NetOffice.Tools.ext_ConnectMode, addInInst As Object, ByRef custom As Array)
            ' A raw COM application object leaves Application as Nothing, since the stub casts
            ' where NetOffice wraps it.
            _application = TryCast(application, NetOffice.PowerPointApi.Application)
            RaiseEvent OnConnection(application, connectMode, addInInst, custom)
        End Sub

        Public Sub HostStartupComplete(ByRef custom As Array)
            RaiseEvent OnStartupComplete(custom)
        End Sub

        Public Sub HostAddInsUpdate(ByRef custom As Array)
            RaiseEvent OnAddInsUpdate(custom)
        End Sub

        Public Sub HostBeginShutdown(ByRef custom As Array)
            RaiseEvent OnBeginShutdown(custom)
        End Sub

        Public Sub HostDisconnection(removeMode As NetOffice.Tools.ext_DisconnectMode, ByRef custom As Array)
            RaiseEvent OnDisconnection(removeMode, custom)
        End Sub

    End Class

End Namespace
