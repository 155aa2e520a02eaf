' Stand-in for PowerPoint's ribbon (Fluent UI) over the add-in's customUI XML: the IRibbonUI handed to the
' onLoad callback, the IRibbonControl handed to each callback, and the calls PowerPoint makes by the callback
' names written in the XML (getLabel, getEnabled, getPressed, onAction, getContent, getItemID), found on the
' add-in by reflection as PowerPoint finds them through IDispatch (names ignore case).

Imports System.Reflection

''' <summary>The control PowerPoint passes to a callback: its id (or idMso) and tag from the XML.</summary>
Public Class HostRibbonControl
    Implements NetOffice.OfficeApi.IRibbonControl

    Public Sub New(element As XElement)
        Me.Element = element
    End Sub

    Public ReadOnly Property Element As XElement

    Public ReadOnly Property Id As String Implements NetOffice.OfficeApi.IRibbonControl.Id
        Get
            Return If(Element.Attribute("id")?.Value, Element.Attribute("idMso")?.Value)
        End Get
    End Property

    Public ReadOnly Property Tag As String Implements NetOffice.OfficeApi.IRibbonControl.Tag
        Get
            Return If(Element.Attribute("tag")?.Value, "")
        End Get
    End Property
End Class

''' <summary>The IRibbonUI given to the add-in's onLoad callback: records and prints what it is asked.</summary>
Public Class HostRibbonUI
    Implements NetOffice.OfficeApi.IRibbonUI

    Public ReadOnly Property Requests As New List(Of String)

    Private Sub Record(request As String)
        Requests.Add(request)
        Console.WriteLine("[ribbon] " & request)
    End Sub

    Public Sub Invalidate() Implements NetOffice.OfficeApi.IRibbonUI.Invalidate
        Record("Invalidate")
    End Sub

    Public Sub InvalidateControl(ControlID As String) Implements NetOffice.OfficeApi.IRibbonUI.InvalidateControl
        Record("InvalidateControl " & ControlID)
    End Sub

    Public Sub ActivateTab(ControlID As String) Implements NetOffice.OfficeApi.IRibbonUI.ActivateTab
        Record("ActivateTab " & ControlID)
    End Sub

    Public Sub ActivateTabMso(ControlID As String) Implements NetOffice.OfficeApi.IRibbonUI.ActivateTabMso
        Record("ActivateTabMso " & ControlID)
    End Sub
End Class

''' <summary>The add-in's ribbon as PowerPoint reads it: the XML from GetCustomUI and the callbacks it names.</summary>
Public Class HostRibbon

    Private ReadOnly _addin As Object
    Private ReadOnly _xml As XDocument
    Private ReadOnly _pressed As New Dictionary(Of String, Boolean)
    Public ReadOnly Property UI As New HostRibbonUI()

    Public Sub New(addin As Object, customUI As String)
        _addin = addin
        _xml = XDocument.Parse(customUI)
        Console.WriteLine("ribbon XML: " & Controls(_xml.Root).Count() & " controls")
    End Sub

    ''' <summary>Calls the customUI onLoad callback with the IRibbonUI.</summary>
    Public Sub Load()
        Dim onLoad = _xml.Root.Attribute("onLoad")?.Value
        If onLoad Is Nothing Then Return
        CallBack(onLoad, UI)
        Console.WriteLine("ribbon loaded (" & onLoad & ")")
    End Sub

    ''' <summary>Elements with an id, and the built-in commands the add-in repurposes (command idMso).</summary>
    Private Shared Function Controls(root As XElement) As IEnumerable(Of XElement)
        Return root.Descendants().Where(Function(e) e.Attribute("id") IsNot Nothing OrElse
                                            (e.Attribute("idMso") IsNot Nothing AndAlso e.Attribute("onAction") IsNot Nothing))
    End Function

    Private Shared Function Named(e As XElement, name As String) As String
        Return e.Attribute(name)?.Value
    End Function

    ''' <summary>Prints every control with its label, enabled and pressed state, from the add-in's callbacks;
    ''' a dynamicMenu's items come from its getContent callback.</summary>
    Public Sub List()
        For Each e In Controls(_xml.Root)
            WriteControl(e, "")
            If e.Name.LocalName = "dynamicMenu" Then
                Dim content = DynamicContent(e)
                If content IsNot Nothing Then
                    For Each item In Controls(content)
                        WriteControl(item, "    ")
                    Next
                End If
            End If
        Next
    End Sub

    Private Sub WriteControl(e As XElement, indent As String)
        Dim ctl As New HostRibbonControl(e)
        Dim text = indent & e.Name.LocalName & " " & ctl.Id
        Try
            Dim getLabel = Named(e, "getLabel")
            Dim label = If(getLabel IsNot Nothing, CStr(CallBack(getLabel, ctl)), e.Attribute("label")?.Value)
            If label IsNot Nothing Then text &= " """ & label & """"
            Dim getEnabled = Named(e, "getEnabled")
            Dim enabled = If(getEnabled IsNot Nothing, CBool(CallBack(getEnabled, ctl)), e.Attribute("enabled")?.Value <> "false")
            text &= If(enabled, " enabled", " disabled")
            Dim getVisible = Named(e, "getVisible")
            If Not If(getVisible IsNot Nothing, CBool(CallBack(getVisible, ctl)), e.Attribute("visible")?.Value <> "false") Then text &= " hidden"
            If IsToggle(e) OrElse Named(e, "getPressed") IsNot Nothing Then
                text &= If(Pressed(e, ctl), " pressed", " not-pressed")
            End If
        Catch ex As Exception
            Console.Write(text & " ")
            Program.Report(ex)
            Return
        End Try
        Console.WriteLine(text)
    End Sub

    Private Shared Function IsToggle(e As XElement) As Boolean
        Return e.Name.LocalName = "toggleButton" OrElse e.Name.LocalName = "checkBox"
    End Function

    Private Function Pressed(e As XElement, ctl As HostRibbonControl) As Boolean
        Dim getPressed = Named(e, "getPressed")
        If getPressed IsNot Nothing Then Return CBool(CallBack(getPressed, ctl))
        If e.Name.LocalName = "command" Then Return Program.App.CommandBars.GetPressedMso(ctl.Id)
        Dim held As Boolean
        Return _pressed.TryGetValue(ctl.Id, held) AndAlso held
    End Function

    Private Function DynamicContent(e As XElement) As XElement
        Dim getContent = Named(e, "getContent")
        If getContent Is Nothing Then Return Nothing
        Try
            Return XElement.Parse(CStr(CallBack(getContent, New HostRibbonControl(e))))
        Catch ex As Exception
            Console.Write("  getContent of " & e.Attribute("id")?.Value & ": ")
            Program.Report(ex)
            Return Nothing
        End Try
    End Function

    Private Function Find(id As String) As XElement
        Dim match = Function(c As XElement) String.Equals(New HostRibbonControl(c).Id, id, StringComparison.OrdinalIgnoreCase)
        ' The add-in's own control comes before a built-in command it repurposes under the same name
        ' (PowerPoint keeps id and idMso apart).
        Dim found = Controls(_xml.Root).OrderBy(Function(c) If(c.Attribute("id") Is Nothing, 1, 0)).FirstOrDefault(match)
        If found IsNot Nothing Then Return found
        For Each menu In _xml.Root.Descendants().Where(Function(d) d.Name.LocalName = "dynamicMenu")
            Dim content = DynamicContent(menu)
            If content IsNot Nothing Then found = Controls(content).FirstOrDefault(match)
            If found IsNot Nothing Then Return found
        Next
        Return _xml.Root.Descendants().FirstOrDefault(Function(d) String.Equals(d.Attribute("idMso")?.Value, id, StringComparison.OrdinalIgnoreCase))
    End Function

    ''' <summary>A click on the control: its onAction callback with the control (a toggle or checkbox with its new
    ''' pressed state, a gallery or drop-down with the chosen item); a built-in control, or a repurposed command
    ''' the add-in does not cancel, runs PowerPoint's own command.</summary>
    Public Sub Click(id As String, itemIndex As Integer)
        Dim e = Find(id)
        If e Is Nothing Then
            Console.WriteLine("no control " & id & " in the ribbon")
            Return
        End If
        Dim ctl As New HostRibbonControl(e)
        If Named(e, "getEnabled") IsNot Nothing AndAlso Not CBool(CallBack(Named(e, "getEnabled"), ctl)) Then
            Console.WriteLine(ctl.Id & " is disabled; the click does nothing")
            Return
        End If
        Dim onAction = Named(e, "onAction")
        If onAction Is Nothing Then
            If e.Attribute("idMso") IsNot Nothing Then RunBuiltIn(ctl.Id) Else Console.WriteLine(ctl.Id & " has no onAction")
            Return
        End If
        Dim method = FindMethod(onAction)
        Dim params = method.GetParameters()
        Dim args(params.Length - 1) As Object
        Dim newPressed = Not Pressed(e, ctl)
        Dim selectedId As String = Nothing
        For i = 0 To params.Length - 1
            Dim t = params(i).ParameterType
            If i = 0 Then
                args(i) = ctl
            ElseIf t.IsByRef Then
                args(i) = False
            ElseIf t Is GetType(Boolean) Then
                args(i) = newPressed
            ElseIf t Is GetType(String) Then
                selectedId = ItemId(e, ctl, itemIndex)
                args(i) = selectedId
            Else
                args(i) = itemIndex
            End If
        Next
        Console.WriteLine("calling " & method.Name & "(" & ctl.Id & ", tag """ & ctl.Tag & """" &
                          String.Concat(args.Skip(1).Select(Function(a) ", " & CStr(a))) & ")")
        method.Invoke(_addin, args)
        If IsToggle(e) Then _pressed(ctl.Id) = newPressed
        Console.WriteLine(method.Name & " returned")
        If e.Name.LocalName = "command" Then
            Dim cancelDefault = params.Length > 1 AndAlso params.Last().ParameterType.IsByRef AndAlso CBool(args.Last())
            If cancelDefault Then Console.WriteLine("the add-in cancelled the built-in " & ctl.Id) Else RunBuiltIn(ctl.Id)
        End If
    End Sub

    Private Function ItemId(e As XElement, ctl As HostRibbonControl, index As Integer) As String
        Dim items = e.Elements().Where(Function(i) i.Name.LocalName = "item").ToList()
        If index < items.Count Then Return items(index).Attribute("id")?.Value
        ' PowerPoint shows a dynamic gallery's items, so that one can be clicked, after asking their count.
        Dim getItemCount = Named(e, "getItemCount")
        If getItemCount IsNot Nothing Then Console.WriteLine(ctl.Id & " has " & CStr(CallBack(getItemCount, ctl)) & " items")
        Dim getItemID = Named(e, "getItemID")
        If getItemID IsNot Nothing Then Return CStr(CallBack(getItemID, ctl, index))
        Return ""
    End Function

    Private Shared Sub RunBuiltIn(idMso As String)
        Program.App.CommandBars.ExecuteMso(idMso)
        Console.WriteLine("PowerPoint ran its built-in " & idMso)
    End Sub

    Private Function FindMethod(name As String, Optional argCount As Integer = -1) As MethodInfo
        Dim m = _addin.GetType().GetMethods(BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic).
            Where(Function(x) String.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase)).
            OrderBy(Function(x) If(x.GetParameters().Length = argCount, 0, 1)).FirstOrDefault()
        If m Is Nothing Then Throw New MissingMethodException(_addin.GetType().FullName, name)
        Return m
    End Function

    ''' <summary>Calls the add-in's callback of that name with the arguments PowerPoint passes.</summary>
    Private Function CallBack(name As String, ParamArray args As Object()) As Object
        Return FindMethod(name, args.Length).Invoke(_addin, args)
    End Function

End Class
