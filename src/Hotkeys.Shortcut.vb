' Defines the Shortcut record, which pairs a modifier-and-key combination with an action name,
' along with Hotkeys helpers that read live modifier-key state, list ribbon control suggestions
' and apply one-off shortcut upgrades. A Shortcut built with its full constructor works out its
' combined key code, display text and colour-qualified action from its arguments. The upgrade
' functions build such Shortcuts and pass them to Add, UpdateShortcut or IsExistingMatch, and
' several of them first look the combination up in shortcutsByKeyCode so that an occupied key is
' left alone. Upgrade blocks run only for version strings found in the shared OneOffUpgrade list,
' so that list must be filled before CheckHotKeyUpgrades is called. Option Compare Text makes this
' file's string operator comparisons case-insensitive.
Option Compare Text

Imports System.Runtime.InteropServices
Imports System.Xml.Serialization

Partial Public Class Hotkeys

#Region "Class"

    ''' <summary>
    ''' One key binding. Its members are public read/write properties so XmlSerializer can
    ''' round-trip it, but Color is kept out of the XML by XmlIgnore.
    ''' </summary>
    <ComVisible(False)>
    Public Class Shortcut
        ''' <summary>
        ''' When the constructor finds a non-zero Colortype, it appends the code from GetColorCode
        ''' to the action name stored here.
        ''' </summary>
        Public Property Action As String
        Public Property Alt As Boolean
        <XmlIgnore>
        Public Property Color As System.Windows.Media.Color
            Get
                ' Returns the default Color value until a colour has been stored through the
                ' setter or LoadColor.
                Return If(_color Is Nothing, Nothing, CType(_color, System.Windows.Media.Color))
            End Get
            Set(value As System.Windows.Media.Color)
                _color = value
            End Set
        End Property
        ' The two colour values are held as Object so a Shortcut can be made where WPF is missing.
        Private _color As Object
        Private _colorTag As Object
        ''' <summary>
        ''' Holds the color tag a shortcut submits
        ''' </summary>
        ''' <returns></returns>
        Public Property ColorTag As GUI.ChangeColorInfo
            Get
                ' Stays Nothing until LoadColorTag accepts a tag whose Type is set.
                Return If(_colorTag Is Nothing, Nothing, CType(_colorTag, GUI.ChangeColorInfo))
            End Get
            Set(value As GUI.ChangeColorInfo)
                _colorTag = value
            End Set
        End Property
        ''' <summary>
        ''' Identifies type of THE addin color type (only) of an action that uses ColorTag. 
        ''' *Applies only to this one action (not the shortcut)
        ''' </summary>
        ''' <returns></returns>
        Public Property Colortype As Integer
        ''' <summary>
        ''' Ctrl, Alt and Shift record the modifiers separately, while KeyCode holds them combined
        ''' with the key.
        ''' </summary>
        Public Property Ctrl As Boolean
        Public Property FunctionalDescription As String
        ''' <summary>
        ''' Comes from the constructor's _system argument, which defaults to False.
        ''' </summary>
        Public Property IsSystemShortCut As Boolean
        ''' <summary>
        ''' Virtual Key Code
        ''' Keycode (0x12, 0x05, 0x42)
        ''' Character Code (ALT+, SHIFT+, B)
        ''' </summary>
        ''' <returns></returns>

        Public Property KeyCode As Integer
        ''' <summary>
        ''' Holds either the ribbon text passed to the constructor or a description computed from
        ''' the modifiers and key.
        ''' </summary>
        Public Property KeyComboDescription As String
        ''' <summary>
        ''' The bare key without modifiers. The constructor fills it and KeyCode from the same _key
        ''' value.
        ''' </summary>
        Public Property IndividualKey As System.Windows.Forms.Keys
        Public Property Shift As Boolean
        Public Property IsRibbonShortCut As Boolean
        Public Property IsUserDefined As Boolean
        ''' <summary>
        ''' Keeps its default value unless the constructor is given a non-empty guidId.
        ''' </summary>
        Public Property Guid As Guid

        ''' <summary>
        ''' Leaves every property at its default. XmlSerializer needs a public parameterless
        ''' constructor to rebuild instances.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Fills the key fields first, then the description, then the colour tag, because the final
        ''' Action depends on the Colortype that LoadColorTag sets.
        ''' </summary>
        Public Sub New(_ctrl As Boolean, _alt As Boolean, _shift As Boolean, _key As Integer, _action As String, Optional _system As Boolean = False,
                       Optional _colortag As Object = Nothing, Optional _ribbonsc As String = "", Optional _userDefined As Boolean = False, Optional guidId As Guid = Nothing)
            Me.Ctrl = _ctrl
            Me.Alt = _alt
            Me.Shift = _shift
            Me.IndividualKey = _key
            ' The combining helper takes Alt before Ctrl, the reverse of this constructor's
            ' parameter order, so the arguments are swapped on purpose.
            Me.KeyCode = GetKeyComboCodeAltCtrlShift(_alt, _ctrl, _shift, _key)
            ' The description is the ribbon label text for the action, and the colour tag is
            ' passed along with it.
            Me.FunctionalDescription = AddinCore.GetRibbonLabelText(_action, False, _colortag)
            Me.IsSystemShortCut = _system

            ' In VB string comparison Nothing equals "", so leaving out the ribbon text or passing
            ' Nothing both lead to the computed description.
            If _ribbonsc <> "" Then
                Me.IsRibbonShortCut = True
                Me.KeyComboDescription = _ribbonsc
            Else
                Me.IsRibbonShortCut = False
                Me.KeyComboDescription = GetKeyComboDescription(_alt, _ctrl, _shift, _key)
            End If

            Me.IsUserDefined = _userDefined
            ' Must run before the Colortype test below. If the tag is Nothing, is rejected or
            ' fails to load, Colortype stays 0 and Action keeps the plain name.
            LoadColorTag(_colortag)
            If Colortype = 0 Then
                Me.Action = _action
            Else
                Dim s As String = ""
                AddinCore.SplitControlComponents(_action, s)
                ' For example, an action "Fill" with a non-zero Colortype is stored as "Fill"
                ' followed by whatever GetColorCode returns for the tag.
                Me.Action = _action & GetColorCode(ColorTag)
            End If

            ' The optional parameter's default of Nothing is Guid.Empty, so when no guid is passed
            ' the Guid property is left untouched.
            If guidId <> System.Guid.Empty Then
                Me.Guid = guidId
            End If

        End Sub

        ''' <summary>
        ''' Accepts a tag only if it casts to ChangeColorInfo and its Type differs from the default.
        ''' It then stores the tag, the colour and the type, in that order. Any exception is logged
        ''' and swallowed. If LoadColor throws, ColorTag is already set but Colortype is not, so the
        ''' constructor treats the shortcut as uncoloured.
        ''' </summary>
        Public Sub LoadColorTag(_colorTag As Object)
            If IsNothing(_colorTag) = False Then
                Try
                    Dim ctag As GUI.ChangeColorInfo = CType(_colorTag, GUI.ChangeColorInfo)
                    If ctag.Type <> Nothing Then
                        Me.ColorTag = CType(_colorTag, GUI.ChangeColorInfo)
                        LoadColor(ctag)
                        Me.Colortype = ctag.Type
                        SaveLog("DEBUG", LogType.LogError, "New _colortag " &
                                    Me._Action & " Colortype: " & Me.Colortype.ToString, False)
                    End If
                Catch ex As Exception
                    SaveLog("DEBUG", LogType.LogError, "New " &
                                    Me._Action & " Error: " & ex.ToString, False)
                End Try
            End If
        End Sub

        ''' <summary>
        ''' The WPF colour step of LoadColorTag, in a method of its own so a Shortcut can be made
        ''' where WPF is missing.
        ''' </summary>
        Private Sub LoadColor(ctag As GUI.ChangeColorInfo)
            ' The colour comes from the tag's palette item.
            Me.Color = ctag.PaletteItem.Color
            SaveLog("DEBUG", LogType.LogError, "New _colortag " &
                        Me._Action & " Color: " & Me.Color.ToString, False)
        End Sub

    End Class

#End Region

    <ComVisible(False)>
    Public Enum Configuration
        ''' <summary>
        ''' The values are implicit (PPP = 0, Ixratra = 1), so inserting or reordering members
        ''' changes the stored numbers.
        ''' </summary>
        PPP 'Note: Should not change values below, since they are saved and used to compare
        Ixratra
    End Enum

    ''' <summary>
    ''' GetKeyState sets the high-order bit while a key is down and uses the lowest bit for its
    ''' toggle state. Masking with &amp;HFF80 keeps the former and drops the latter, so an up key
    ''' whose toggle bit is 1 gives 1 And &amp;HFF80 = 0, which reads as not down.
    ''' </summary>
    Private Const KEY_MASK As Integer = &HFF80 'Ignore the Toggle part of the key state

    ''' <summary>
    ''' Shared list of version strings whose one-off upgrades are still due. CheckHotKeyUpgrades
    ''' calls Contains on it, so it must be assigned before that call.
    ''' </summary>
    Protected Friend Shared OneOffUpgrade As List(Of String)

    ''' <summary>
    ''' Builds the display list of suggested controls from the comma-separated text GetIdMso
    ''' returns. It stays empty when Enabled is off.
    ''' </summary>
    Friend Shared Function GetIdMsoList() As List(Of String)

        Dim IdMso As New List(Of String)
        SaveLog("DEBUG", LogType.Ribbon, "GetIdMsoProperties: Top" & IsNothing(Enabled), False)
        If Enabled Then
            Dim idMso0 As String = GetIdMso(True)
            ' Splitting on both characters of the newline separately leaves an empty entry between
            ' CR and LF, and RemoveEmptyEntries drops it.
            Dim idMsoLines As String() = idMso0.Split(ControlChars.NewLine.ToCharArray, options:=System.StringSplitOptions.RemoveEmptyEntries)
            For Each idMsoLine As String In idMsoLines
                Dim items As String() = idMsoLine.Split(",")
                ' Each line needs at least three comma-separated fields, because the indexing here
                ' sits outside the Try. Field 1 must pass AllowedMsoControl, and field 2 must be
                ' non-blank and not "(No suggestion)", compared case-insensitively.
                If AllowedMsoControl(items(1), False) AndAlso items(2) <> "" AndAlso items(2) <> "(No suggestion)" Then
                    Try
                        ' A line "a,b,c" that passes the checks becomes "c  [a]", with two spaces
                        ' before the bracket.
                        IdMso.Add(items(2) & "  [" & items(0) & "]")
                    Catch ex As Exception
                        SaveLog("DEBUG", LogType.Ribbon, ex.ToString, False)
                    End Try

                End If
            Next

        End If
        SaveLog("DEBUG", LogType.Ribbon, "GetIdMsoProperties: Bottom " & IdMso.Count, False)
        Return IdMso
    End Function

    ''' <summary>
    ''' Turning cancellation on lets BackgroundWorker.CancelAsync be used on the shared worker;
    ''' otherwise that call throws InvalidOperationException.
    ''' </summary>
    Public Sub New()
        Hotkeys.BackgroundWorkerHotkeys.WorkerSupportsCancellation = True
    End Sub

#Region "Key Management"
#Region "Key Combos"

    ''' <summary>
    ''' Checks all shift keys are down. Does not check whether other keys are down.
    ''' </summary>
    ''' <param name="LeftOrRightKey">
    ''' 0: Checks Left+Right Shift.
    ''' 1: Checks only LEFT shift key is down. Does not check whether other keys are down.
    ''' 2: Checks RIGHT shift key... Does not check whether other keys are down.
    ''' 3: Checks EITHER Left or Right Shift. </param>
    ''' <returns></returns>
    Public Shared Function IsShiftKeyDown(Optional LeftOrRightKey As Long = 3) As Boolean

        ' The masked Integer converts to Boolean as True when non-zero. Any value other than 0, 1
        ' or 2 falls to the either-key case.
        Select Case LeftOrRightKey
            Case 1 ' Left

                Return (CommonBL.NativeMethods.GetKeyState(Keys.LShiftKey) And KEY_MASK)
            Case 2 ' Right

                Return (CommonBL.NativeMethods.GetKeyState(Keys.RShiftKey) And KEY_MASK)
            Case 0 ' Be explicit changed from Case Else

                ' A bitwise And of both states, so the result is non-zero only when both keys have
                ' the high bit set.
                Return (CommonBL.NativeMethods.GetKeyState(Keys.LShiftKey) And CommonBL.NativeMethods.GetKeyState(Keys.RShiftKey) And KEY_MASK)
            Case Else ' Default to either
                ' Or-ing the two states first means either key being down is enough to survive the
                ' mask.
                Return ((CommonBL.NativeMethods.GetKeyState(Keys.LShiftKey) Or CommonBL.NativeMethods.GetKeyState(Keys.RShiftKey)) And KEY_MASK)
        End Select
    End Function

    ''' <summary>
    ''' Same checks as IsShiftKeyDown, but computed into keyState so that a missing GetKeyState can
    ''' fall back to WinForms' Control.ModifierKeys. That fallback cannot tell left from right and
    ''' reports whether any Ctrl is down, whatever LeftOrRightKey is.
    ''' </summary>
    Public Shared Function IsControlKeyDown(Optional LeftOrRightKey As Long = 3) As Boolean
        Dim keyState As Long
        Try

            Select Case LeftOrRightKey
                Case 1 ' Left

                    keyState = (CommonBL.NativeMethods.GetKeyState(Keys.LControlKey) And KEY_MASK)
                Case 2 ' Right

                    keyState = (CommonBL.NativeMethods.GetKeyState(Keys.RControlKey) And KEY_MASK)
                Case 0 ' Be explicit changed from Case Else

                    keyState = (CommonBL.NativeMethods.GetKeyState(Keys.LControlKey) And CommonBL.NativeMethods.GetKeyState(Keys.RControlKey) And KEY_MASK)
                Case Else ' Default to either
                    keyState = ((CommonBL.NativeMethods.GetKeyState(Keys.LControlKey) Or CommonBL.NativeMethods.GetKeyState(Keys.RControlKey)) And KEY_MASK)
            End Select

        Catch ex As TypeLoadException
            ' No user32 GetKeyState (the stand-in host on Mono): the Ctrl key state WinForms keeps.
            keyState = Control.ModifierKeys And Keys.Control
        Catch ex As Exception
            IsControlKeyDown = keyState
        Finally
            ' The result is assigned in Finally, so every path returns keyState converted to
            ' Boolean. If another exception interrupts the computation, keyState is still 0 and
            ' the answer is False.
            IsControlKeyDown = keyState
        End Try
    End Function

    ''' <summary>
    ''' Checks if the key parameter is down or not. Does not check among other keys.
    ''' </summary>
    ''' <param name="key"></param>
    ''' <returns></returns>
    Public Shared Function IsKeyDown(key As Integer) As Boolean
        ' key is a raw virtual-key code, and the state is compared with 0 explicitly instead of
        ' relying on conversion.
        Return (CommonBL.NativeMethods.GetKeyState(key) And KEY_MASK) <> 0
    End Function

    ''' <summary>
    ''' Checks ALL alt keys are down. Does not check whether other keys are down.
    ''' </summary>
    ''' <param name="LeftOrRightKey">
    ''' 0: Checks Left+Right Alt.
    ''' 1: Checks only LEFT alt key is down. Does not check whether other keys are down.
    ''' 2: Checks RIGHT alt key... Does not check whether other keys are down.
    ''' 3: Checks EITHER Left or Right Alt. </param>
    ''' <returns></returns>
    Public Shared Function IsAltKeyDown(Optional LeftOrRightKey As Long = 3) As Boolean

        ' Keys.LMenu and Keys.RMenu are the left and right Alt keys. The cases mirror
        ' IsShiftKeyDown.
        Select Case LeftOrRightKey

            Case 1 ' Left
                Return (CommonBL.NativeMethods.GetKeyState(Keys.LMenu) And KEY_MASK)
            Case 2 ' Right
                Return (CommonBL.NativeMethods.GetKeyState(Keys.RMenu) And KEY_MASK)
            Case 0 ' Be explicit changed from Case Else

                Return (CommonBL.NativeMethods.GetKeyState(Keys.LMenu) And CommonBL.NativeMethods.GetKeyState(Keys.RMenu) And KEY_MASK)
            Case Else ' Default to either
                Return ((CommonBL.NativeMethods.GetKeyState(Keys.LMenu) Or CommonBL.NativeMethods.GetKeyState(Keys.RMenu)) And KEY_MASK)
        End Select
    End Function

#End Region

#End Region


#Region "Upgrading Shortcuts"
    ''' <summary>
    ''' Runs every upgrade block whose version string is in OneOffUpgrade and returns True if any of
    ''' them set IsHotKeyUpgraded. Some blocks also set My.Settings flags.
    ''' </summary>
    Friend Shared Function CheckHotKeyUpgrades() As Boolean
        ' Declared as Object but only ever given Boolean values, which are converted on return.
        Dim IsHotKeyUpgraded As Object = False

        If OneOffUpgrade.Contains("3.1.0.9040") Then
            ' This block and the 9742 block call UpdateShortcut without first checking
            ' shortcutsByKeyCode, and they set IsHotKeyUpgraded whatever UpdateShortcut does.
            UpdateShortcut(New Shortcut(True, False, True, Keys.Oemplus, "Tick", False, Nothing), False, False)
            UpdateShortcut(New Shortcut(True, False, True, Keys.OemMinus, "Cross", False), False, False)
            UpdateShortcut(New Shortcut(True, False, False, Keys.Oemplus, "Plus", False), False, False)
            UpdateShortcut(New Shortcut(True, False, False, Keys.OemMinus, "Minus", False), False, False)
            IsHotKeyUpgraded = True
        End If

        ' Always False here. If set to True, each block would run whether or not its version is
        ' listed.
        Dim forceUpgrade As Object = False

        ' added IxraTra only shortcut for SplitJoin if it doesn't exist
        If (forceUpgrade OrElse OneOffUpgrade.Contains("3.1.0.9532")) AndAlso
            Config.IxraTraKeys AndAlso
            shortcutsByKeyCode.ContainsKey(GetKeyComboCodeAltCtrlShift(True, True, False, Keys.J)) = False Then

            ' Added only when IxraTra keys are on and Ctrl+Alt+J is still free.
            Add(New Shortcut(True, True, False, Keys.J, "SplitJoin"), "", False, True, False)
            IsHotKeyUpgraded = True
        End If

        If forceUpgrade OrElse OneOffUpgrade.Contains("3.1.0.9742") Then
            UpdateShortcut(New Shortcut(True, False, True, Keys.G, "ObjectsUngroup", False, Nothing), True, True)
            IsHotKeyUpgraded = True
        End If

        If (forceUpgrade OrElse OneOffUpgrade.Contains("3.1.0.11501")) AndAlso
            Config.IxraTraKeys Then
            ' add Alt+Shift+A for cycle accent color

            If shortcutsByKeyCode.ContainsKey(GetKeyComboCodeCtrlAltShift(False, True, True, Keys.A)) = False Then
                Add(New Shortcut(False, True, True, Keys.A, "CycleAccentColor"), "", False, True, False)
                IsHotKeyUpgraded = True
                MyMsgBox(String.Format("New feature available in IxraTra Shortcuts {0}{1}Cycle Accent Color is available, use shortcut key: Alt+Shift+A", vbNewLine, vbNewLine), MsgBoxStyle.Information, "New IxraTra Shortcut available", False, False)
            Else
                Dim infomsg As String = String.Format("A new IxraTra feature is available: Cycle Accent Colors will cycle through all {0}Accent and Background theme Fill colors. {1}{2}Do you wish to enable the IxraTra shortcut key: Alt+Shift+A?{3}{4}Note: You can always update it later in Shortcut Keys > Manage", vbNewLine, vbNewLine, vbNewLine, vbNewLine, vbNewLine)
                ' When Alt+Shift+A is already taken, the binding is replaced only if the user
                ' answers Yes. Answering No leaves IsHotKeyUpgraded unchanged.
                If MyMsgBox(infomsg, MsgBoxStyle.Information + MsgBoxStyle.YesNo, "New IxraTra Shortcut available", False, False) = DialogResult.Yes Then
                    UpdateShortcut(New Shortcut(False, True, True, Keys.A, "CycleAccentColor"), True, True)
                    IsHotKeyUpgraded = True
                End If
            End If
        End If

        If forceUpgrade OrElse OneOffUpgrade.Contains("3.1.0.17146") Then
            Dim isShortcutsAdded As Boolean = False
            ' The four Alt+arrow bindings are added only when the think-cell add-in is not
            ' connected, and each one only if its combination is free.
            If AddinCore.IsThinkCellAddinConnected(False) = False Then     ' User does not have think-cell installed
                ' not already assigned
                If shortcutsByKeyCode.ContainsKey(GetKeyComboCodeAltCtrlShift(True, False, False, Keys.Up)) = False Then
                    Add(New Shortcut(False, True, False, Keys.Up, "SelectShapeUpAbove"), "", False, True, False)
                    isShortcutsAdded = True
                End If

                If shortcutsByKeyCode.ContainsKey(GetKeyComboCodeAltCtrlShift(True, False, False, Keys.Down)) = False Then
                    Add(New Shortcut(False, True, False, Keys.Down, "SelectShapeDownBelow"), "", False, True, False)
                    isShortcutsAdded = True
                End If

                If shortcutsByKeyCode.ContainsKey(GetKeyComboCodeAltCtrlShift(True, False, False, Keys.Left)) = False Then
                    Add(New Shortcut(False, True, False, Keys.Left, "SelectShapeLeft"), "", False, True, False)
                    isShortcutsAdded = True
                End If

                If shortcutsByKeyCode.ContainsKey(GetKeyComboCodeAltCtrlShift(True, False, False, Keys.Right)) = False Then
                    Add(New Shortcut(False, True, False, Keys.Right, "SelectShapeRight"), "", False, True, False)
                    isShortcutsAdded = True
                End If
            End If

            ' The print-message flag is set only if at least one arrow binding was actually added.
            If isShortcutsAdded = True Then
                IsHotKeyUpgraded = True
                My.Settings.doShortcutkeysPrintMsg = True
            End If

            ' Ctrl+Alt+Q is handled separately from the arrow keys: it needs IxraTra keys but does
            ' not depend on think-cell.
            If Config.IxraTraKeys AndAlso
               shortcutsByKeyCode.ContainsKey(GetKeyComboCodeAltCtrlShift(True, True, False, Keys.Q)) = False Then
                Add(New Shortcut(True, True, False, Keys.Q, "ShowShortcutOutput"), "", False, True, False)
                IsHotKeyUpgraded = True
                My.Settings.doAltArrowUpgradeMsg = True
            End If
        End If

        ' In the Alt-first helper, (False, True, False) means Ctrl alone, matching the Ctrl+T
        ' binding added below.
        If (forceUpgrade OrElse OneOffUpgrade.Contains("3.1.0.17980")) AndAlso
   Config.IxraTraKeys AndAlso
   shortcutsByKeyCode.ContainsKey(GetKeyComboCodeAltCtrlShift(False, True, False, Keys.T)) = False Then
            Add(New Shortcut(True, False, False, Keys.T, "ToggleShape"), "", False, True, False)
            My.Settings.doCtrlTUpgradeMsg = True
            IsHotKeyUpgraded = True
        End If

        ' Changes no binding. It only sets a settings flag and reports an upgrade.
        If (forceUpgrade OrElse OneOffUpgrade.Contains("3.1.0.20864")) AndAlso
                Config.IxraTraKeys Then
            IsHotKeyUpgraded = True
            My.Settings.doIxraTraFootnoteMap = True
        End If

        Return IsHotKeyUpgraded
    End Function
#End Region

#Region "Upgrading IxraTra Shortcuts"

    ''' <summary>
    ''' This is a one-off conversion guarded by doValvaRenShortcutKeysRemappingCheck. It rebinds the
    ''' "...OfFirstSelected" alignment actions to the "...Smart" actions on the same keys.
    ''' </summary>
    Friend Shared Function ConvertIxraTraShortcuts_3_1_0_13871() As Boolean
        ' Returns True if any alignment binding was rebound.
        Dim IsShortcutsConverted As Boolean = False

        ' Every exception is swallowed. If one occurs before the flag is cleared, the check flag
        ' stays set and the conversion runs again on the next call, while the return value
        ' reflects only the rebinds done so far.
        Try
            If My.Settings.doValvaRenShortcutKeysRemappingCheck = True Then
                Dim AlignToShapeType As Integer = My.Settings.AlignToShape

                ' All six matches are looked up before any rebind, so no UpdateShortcut below
                ' affects the lookups. Each one uses Ctrl+Alt with the key shown.
                Dim FoundAlignLeft As Boolean = IsExistingMatch(New Shortcut(True, True, False, Keys.Left, "ObjectsAlignLeftOfFirstSelected"))
                Dim FoundAlignRight As Boolean = IsExistingMatch(New Shortcut(True, True, False, Keys.Right, "ObjectsAlignRightOfFirstSelected"))
                Dim FoundAlignMiddle As Boolean = IsExistingMatch(New Shortcut(True, True, False, Keys.M, "ObjectsAlignMiddleVerticalOfFirstSelected"))
                Dim FoundAlignTop As Boolean = IsExistingMatch(New Shortcut(True, True, False, Keys.Up, "ObjectsAlignTopOfFirstSelected"))
                Dim FoundAlignBottom As Boolean = IsExistingMatch(New Shortcut(True, True, False, Keys.Down, "ObjectsAlignBottomOfFirstSelected"))
                Dim FoundAlignCenter As Boolean = IsExistingMatch(New Shortcut(True, True, False, Keys.C, "ObjectsAlignCenterHorizontalOfFirstSelected"))

                ' Without IxraTra keys nothing is converted, but the check flag is still cleared
                ' below, so the conversion never runs later.
                If Config.IxraTraKeys = True Then
                    ' Only the bindings that still point to a "...OfFirstSelected" action are
                    ' rebound. The same key is given the matching "...Smart" action.
                    If FoundAlignLeft = True OrElse FoundAlignRight = True OrElse FoundAlignMiddle = True OrElse FoundAlignTop = True OrElse FoundAlignBottom = True OrElse FoundAlignCenter = True Then

                        If FoundAlignLeft = True Then
                            UpdateShortcut(New Shortcut(True, True, False, Keys.Left, "ObjectsAlignLeftSmart"), True, True)
                            IsShortcutsConverted = True
                        End If

                        If FoundAlignRight = True Then
                            UpdateShortcut(New Shortcut(True, True, False, Keys.Right, "ObjectsAlignRightSmart"), True, True)
                            IsShortcutsConverted = True
                        End If

                        If FoundAlignMiddle = True Then
                            UpdateShortcut(New Shortcut(True, True, False, Keys.M, "ObjectsAlignMiddleVerticalSmart"), True, True)
                            IsShortcutsConverted = True
                        End If

                        If FoundAlignTop = True Then
                            UpdateShortcut(New Shortcut(True, True, False, Keys.Up, "ObjectsAlignTopSmart"), True, True)
                            IsShortcutsConverted = True
                        End If

                        If FoundAlignBottom = True Then
                            UpdateShortcut(New Shortcut(True, True, False, Keys.Down, "ObjectsAlignBottomSmart"), True, True)
                            IsShortcutsConverted = True
                        End If

                        If FoundAlignCenter = True Then
                            UpdateShortcut(New Shortcut(True, True, False, Keys.C, "ObjectsAlignCenterHorizontalSmart"), True, True)
                            IsShortcutsConverted = True
                        End If
                        Dim AlignDescription1 As String = GetAlignmentDescription()

                        Dim noteupdate As String

                        If My.Settings.AlignToShape = 1 Then
                            noteupdate = String.Format("As you already have the alignment anchor set to 'First Selected', you will not notice any changes.{0}{1}Note: You can change your Alignment Anchor at any time: click on the Anchor icon in the Format Pane.", vbNewLine, vbNewLine)
                        Else
                            noteupdate = String.Format("That means your current setting to align multiple shapes to '{0}' will now be used rather than 'First Selected'.{1}{2}Note: You can change your Alignment Anchor at any time by clicking on the Anchor icon in the Format Pane.", AlignDescription1, vbNewLine, vbNewLine)
                        End If
                    End If
                End If


                My.Settings.doValvaRenShortcutKeysRemappingCheck = False
                SaveMySettings(False)
            End If

        Catch ex As Exception

        End Try
        Return IsShortcutsConverted
    End Function


#End Region

    ''' <summary>
    ''' The parameter list has the shape of a Windows low-level keyboard hook callback: a hook code
    ''' followed by the wParam and lParam message values.
    ''' </summary>
    Private Delegate Function LowLevelKeyboardProcDelegate(nCode As Integer, wParam As IntPtr, lParam As IntPtr) As IntPtr

End Class
