' Option Compare Text walks the Active Accessibility tree of a window to find elements by role
' text and name pattern. GetAccessibleObjectFromHandle turns a window handle into a root
' IAccessible. GetAccessibleChildren lists one node's direct children through oleacc. The two
' search methods recurse depth-first over those children, comparing the role and state strings
' built by GetRoleText and GetStateText. Under Option Compare Text the "=" comparisons of role
' text ignore case, but String.Contains stays ordinal and case-sensitive.
Option Compare Text

Imports NetOffice.OfficeApi
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Text.RegularExpressions

Class MSAAHelper
    ''' <summary>
    ''' When accChildCount throws, the count becomes 0, so both arrays are declared with upper bound
    ''' -1 and are empty, and callers' For Each loops do nothing.
    ''' </summary>
    Public Shared Function GetAccessibleChildren(accContainer As IAccessible) As IAccessible()
        Dim iChildCount As Integer = 0
        Try
            iChildCount = accContainer.accChildCount
        Catch ex As Exception
            iChildCount = 0
        End Try
        Dim rawChildren(iChildCount - 1) As Object
        Dim children(iChildCount - 1) As IAccessible
        Dim iObtained As Integer = 0
        ' The native call is made only when there is at least one child to fetch.
        If (iChildCount <> 0) Then
            ' The HRESULT is ignored. Slots past iObtained and simple elements reported as child ids
            ' stay Nothing, and callers rely on their Try blocks to skip them.
            NativeMethods.AccessibleChildren(accContainer, 0, iChildCount, rawChildren, iObtained)
            For i As Integer = 0 To iObtained - 1
                children(i) = TryCast(rawChildren(i), IAccessible)
            Next
        End If
        Return children
    End Function

    ''' <summary>
    ''' Searches depth-first in pre-order and returns the first element whose name matches the regex
    ''' and whose role text equals roleText, or Nothing if none does. An invisible element that is
    ''' skipped also hides its whole subtree.
    ''' </summary>
    Public Shared Function GetAccessibleObjectByNameAndRole(ByVal accContainer As IAccessible, ByVal name As Regex, ByVal roleText As String, ByVal ignoreInvisible As Boolean) As IAccessible
        Dim accObj As IAccessible
        Dim returnObj As IAccessible = Nothing
        If accContainer IsNot Nothing Then
            For Each child In GetAccessibleChildren(accContainer)
                Dim curName As String = Nothing
                Dim curStateText As String = String.Empty
                Dim curRoleText As String = String.Empty
                ' A Nothing slot from GetAccessibleChildren throws here and is skipped, as is any
                ' element whose name, state or role cannot be read, together with its descendants.
                Try
                    curName = child.accName(0)
                    curStateText = GetStateText(child.accState(0))
                    curRoleText = GetRoleText(child.accRole(0))
                Catch ex As Exception
                    Continue For
                End Try
                ' Visibility depends on GetStateText's output containing the lowercase word
                ' "invisible", which is only as reliable as the combinations GetStateText splits
                ' out.
                If Not ignoreInvisible OrElse Not curStateText.Contains("invisible") Then
                    If Not String.IsNullOrEmpty(curName) AndAlso name.Match(curName).Success AndAlso
                curRoleText = roleText Then
                        accObj = child
                        Return accObj
                    End If
                    ' The recursion runs even when this child did not match, so a match deeper in
                    ' the tree is still found.
                    returnObj = GetAccessibleObjectByNameAndRole(child, name, roleText, ignoreInvisible)
                    If returnObj IsNot Nothing Then
                        accObj = returnObj
                        Return accObj
                    End If
                End If
            Next
        End If

        Return returnObj
    End Function

    ''' <summary>
    ''' Fills a 1024-character buffer from oleacc; the returned length is not checked.
    ''' </summary>
    Friend Shared Function GetRoleText(ByVal role As UInteger) As String
        Dim sb As New StringBuilder(1024)
        NativeMethods.GetRoleText(role, sb, CUInt(sb.Capacity))
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Handles four exact state combinations by asking oleacc for each bit separately and joining
    ''' the texts with commas. For example, INVISIBLE Or FOCUSABLE gives the focusable text, a
    ''' comma, then the invisible text. A value with any extra bit set, such as FOCUSED as well,
    ''' fails every equality test and reaches the Else branch.
    ''' </summary>
    Public Shared Function GetStateText(ByVal stateBit As MSAAStateConstants) As String
        Dim maxLen As Integer = 1024
        Dim focusStr As New StringBuilder(maxLen)
        Dim sizeableStr As New StringBuilder(maxLen)
        Dim moveableStr As New StringBuilder(maxLen)
        Dim invisibleStr As New StringBuilder(maxLen)
        Dim unavailableStr As New StringBuilder(maxLen)
        Dim haspopupStr As New StringBuilder(maxLen)
        ' The output order is focusable, sizeable, moveable, whatever order the bits are written
        ' in.
        If stateBit = (MSAAStateConstants.STATE_SYSTEM_SIZEABLE Or MSAAStateConstants.STATE_SYSTEM_MOVEABLE Or MSAAStateConstants.STATE_SYSTEM_FOCUSABLE) Then
            NativeMethods.GetStateText(MSAAStateConstants.STATE_SYSTEM_FOCUSABLE, focusStr, CUInt(focusStr.Capacity))
            NativeMethods.GetStateText(MSAAStateConstants.STATE_SYSTEM_SIZEABLE, sizeableStr, CUInt(sizeableStr.Capacity))
            NativeMethods.GetStateText(MSAAStateConstants.STATE_SYSTEM_MOVEABLE, moveableStr, CUInt(moveableStr.Capacity))
            Return focusStr.ToString() + "," + sizeableStr.ToString() + "," + moveableStr.ToString()
        ElseIf stateBit = (MSAAStateConstants.STATE_SYSTEM_INVISIBLE Or MSAAStateConstants.STATE_SYSTEM_FOCUSABLE) Then
            NativeMethods.GetStateText(MSAAStateConstants.STATE_SYSTEM_FOCUSABLE, focusStr, CUInt(focusStr.Capacity))
            NativeMethods.GetStateText(MSAAStateConstants.STATE_SYSTEM_INVISIBLE, invisibleStr, CUInt(invisibleStr.Capacity))
            Return focusStr.ToString() + "," + invisibleStr.ToString()
        ElseIf stateBit = (MSAAStateConstants.STATE_SYSTEM_UNAVAILABLE Or MSAAStateConstants.STATE_SYSTEM_FOCUSABLE) Then
            NativeMethods.GetStateText(MSAAStateConstants.STATE_SYSTEM_FOCUSABLE, focusStr, CUInt(focusStr.Capacity))
            NativeMethods.GetStateText(MSAAStateConstants.STATE_SYSTEM_UNAVAILABLE, unavailableStr, CUInt(unavailableStr.Capacity))
            Return focusStr.ToString() + "," + unavailableStr.ToString()
        ElseIf stateBit = (MSAAStateConstants.STATE_SYSTEM_UNAVAILABLE Or MSAAStateConstants.STATE_SYSTEM_HASPOPUP) Then
            NativeMethods.GetStateText(MSAAStateConstants.STATE_SYSTEM_HASPOPUP, haspopupStr, CUInt(haspopupStr.Capacity))
            NativeMethods.GetStateText(MSAAStateConstants.STATE_SYSTEM_UNAVAILABLE, unavailableStr, CUInt(unavailableStr.Capacity))
            Return haspopupStr.ToString() + "," + unavailableStr.ToString()
        Else
            ' Any other value, including combinations of several bits, is passed to the native
            ' call unchanged.
            Dim stateText As New StringBuilder(maxLen)
            NativeMethods.GetStateText(stateBit, stateText, CUInt(stateText.Capacity))
            Return stateText.ToString()
        End If
    End Function


    ''' <summary>
    ''' Appends every element whose role text equals roleText to accObjList, parents before their
    ''' descendants. The list must already exist, since the method only calls Add on it.
    ''' </summary>
    Public Shared Sub GetAccessibleObjectListByRole(accContainer As IAccessible, roleText As String, ByRef accObjList As List(Of IAccessible), ignoreInvisible As Boolean)
        If Not accContainer Is Nothing Then
            For Each child In GetAccessibleChildren(accContainer)
                Dim curRoleText As String = Nothing
                Dim curStateText As String = String.Empty
                Try
                    curRoleText = GetRoleText(child.accRole(0))
                    curStateText = GetStateText(child.accState(0))
                Catch ex As Exception
                    Continue For
                End Try
                If Not ignoreInvisible OrElse Not curStateText.Contains("invisible") Then
                    If curRoleText = roleText Then
                        accObjList.Add(child)
                    End If
                    ' Recursion continues below a matching element too, so nested matches are
                    ' collected as well.
                    GetAccessibleObjectListByRole(child, roleText, accObjList, ignoreInvisible)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns Nothing for a zero handle. Object id 0 requests the window object itself, and the
    ''' IID is the 16-byte layout of IAccessible's GUID. The HRESULT is not checked, so callers must
    ''' test the result for Nothing.
    ''' </summary>
    Public Shared Function GetAccessibleObjectFromHandle(hWnd As System.IntPtr) As IAccessible
        Dim accObj As IAccessible = Nothing
        If hWnd <> System.IntPtr.Zero Then
            Dim accGuid As Guid = GetType(IAccessible).GUID
            NativeMethods.AccessibleObjectFromWindow(hWnd, 0, accGuid.ToByteArray(), accObj)
        End If
        Return accObj
    End Function
End Class

Class NativeMethods
    Private Declare Function InternetGetConnectedState Lib "wininet.dll" (ByRef lpdwFlags As Integer, ByVal dwReserved As Integer) As Boolean

    ''' <summary>
    ''' The connection flags that wininet writes into description are discarded; only the Boolean
    ''' result is used.
    ''' </summary>
    Public Shared ReadOnly Property IsNetworkAvailableFast As Boolean
        Get
            Dim description As Integer = 0
            Try
                Return InternetGetConnectedState(description, 0)
            Catch ex As TypeLoadException
                ' No wininet (not Windows): the framework's own check of the network interfaces.
                Return System.Net.NetworkInformation.NetworkInterface.GetIsNetworkAvailable()
            End Try
        End Get
    End Property

    ''' <summary>
    ''' SizeParamIndex 4 points at pcObtained, so the marshaler copies back only as many elements as
    ''' were actually obtained.
    ''' </summary>
    Public Declare Auto Function AccessibleChildren Lib "oleacc.dll" (ByVal paccContainer As IAccessible,
                                                                  ByVal iChildStart As Integer,
                                                                  ByVal cChildren As Integer,
                                                                  <Out, MarshalAs(UnmanagedType.LPArray, SizeParamIndex:=4)> ByVal rgvarChildren() As Object,
                                                                  ByRef pcObtained As Integer) As Integer

    <DllImport("oleacc.dll")>
    Public Shared Function AccessibleObjectFromWindow(ByVal hwnd As IntPtr,
                                                      ByVal dwId As Integer,
                                                      ByVal riid() As Byte,
                                                      ByRef ppvObject As IAccessible) As Integer
    End Function

    ''' <summary>
    ''' The buffer size is given in characters, and Auto picks the Unicode entry point on current
    ''' Windows.
    ''' </summary>
    Public Declare Auto Function GetRoleText Lib "oleacc.dll" (ByVal dwRole As UInteger,
                                                               <Out> ByVal lpszRole As StringBuilder,
                                                               ByVal cchRoleMax As UInteger) As UInteger

    ''' <summary>
    ''' oleacc describes one state bit per call, which is why GetStateText above splits combined
    ''' values before calling this.
    ''' </summary>
    Public Declare Auto Function GetStateText Lib "oleacc.dll" (ByVal dwStateBit As MSAAStateConstants,
                                                                <Out> ByVal lpszStateBit As StringBuilder,
                                                                ByVal cchStateBitMax As UInteger) As UInteger
End Class
