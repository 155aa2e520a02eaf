Option Compare Text
Option Strict Off
Option Explicit On
Imports PowerPoint = Microsoft.Office.Interop.PowerPoint
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.Collections.Generic
Imports System.Net.Http
Imports Newtonsoft.Json
Imports Microsoft.Office.Core
Imports System.Windows.Forms

Partial Class Hotkeys

    'This is the master dictionary that stores all shortcuts.

    ''' <summary>
    ''' Adds a keyless entry (no modifiers, key 0) so the action is listed in the dictionary without
    ''' any key bound to it. Returns True only when the entry was added. A name already present is
    ''' left alone and gives False.
    ''' </summary>
    Private Shared Function AddUnmappedShortcut(name)
        If Not shortcutsByAction.ContainsKey(name) Then
            'Force a shortcut to be added to the dictionary of keys.  Typically used for custom run functions like Slide Packs
            Add(New Shortcut(False, False, False, 0, name, False, Nothing, "", False, Nothing), "", False, False, False)
            Return True
        End If
        Return False
    End Function

    Protected Friend Shared Sub UpdateShortcut(sc As Shortcut, actionadd As Boolean, Optional mapKey As Boolean = False)
        'Create a list of our shortcuts for the ribbon menu
        If actionadd Then
            If mapKey Then
                Add(sc, "", False, mapKey, False)
            Else
                ' With mapKey off, only the action name is kept, on a keyless shortcut. The action
                ' still appears in the ribbon list, but no key triggers it.
                Add(New Shortcut(False, False, False, 0, sc.Action, False, Nothing, "", False, Nothing), "", False, mapKey, True)
            End If
        Else
            ' Removal hands the full keyed shortcut to RemoveExactMatch whatever mapKey is. The
            ' values passed here must therefore equal the ones the entry was built from. The
            ' default keys it had replaced come back.
            If RemoveExactMatch(sc) Then RestoreDefaultKeys(sc)
        End If
    End Sub

    ''' <summary>
    ''' Alternative alignment set. Key codes are Windows virtual-key codes: 49 to 56 are the digits
    ''' 1 to 8, 79 is O and 86 is V. Calling with actionAdd False removes the same entries.
    ''' </summary>
    Protected Friend Shared Sub SetCydafenShortcuts(Optional actionAdd As Boolean = True)
        ' Read once per call. When off, every action here is still added, but on a keyless
        ' placeholder rather than its Alt Shift key.
        Dim mapKey As Boolean = Config.CydafenKeys

        'Alt Shift shortcuts
        UpdateShortcut(New Shortcut(True, False, True, 49, "ObjectsAlignLeft", False, Nothing, "", False, Nothing), actionAdd, mapKey) 'Alt Shift 1
        UpdateShortcut(New Shortcut(True, False, True, 50, "ObjectsAlignCenterHorizontal", False, Nothing, "", False, Nothing), actionAdd, mapKey) 'Alt Shift 2
        UpdateShortcut(New Shortcut(True, False, True, 51, "ObjectsAlignRight", False, Nothing, "", False, Nothing), actionAdd, mapKey) 'Alt Shift 3
        UpdateShortcut(New Shortcut(True, False, True, 52, "ObjectsAlignTop", False, Nothing, "", False, Nothing), actionAdd, mapKey) 'Alt Shift 4
        UpdateShortcut(New Shortcut(True, False, True, 53, "ObjectsAlignMiddleVertical", False, Nothing, "", False, Nothing), actionAdd, mapKey) 'Alt Shift 5
        UpdateShortcut(New Shortcut(True, False, True, 54, "ObjectsAlignBottom", False, Nothing, "", False, Nothing), actionAdd, mapKey) 'Alt Shift 6
        ' Alt Shift 7 and Alt Shift 8 are the same combinations SetShortcuts gives NoWordWrap and
        ' NoResize. With both sets added, two actions share each key.
        UpdateShortcut(New Shortcut(True, False, True, 55, "VerticalSpacingEqual", False, Nothing, "", False, Nothing), actionAdd, mapKey) 'Alt Shift 7
        UpdateShortcut(New Shortcut(True, False, True, 56, "HorizontalSpacingEqual", False, Nothing, "", False, Nothing), actionAdd, mapKey) 'Alt Shift 8
        UpdateShortcut(New Shortcut(True, False, True, 86, "PasteUnformatted", False, Nothing, "", False, Nothing), actionAdd, mapKey) 'Alt Shift V
        UpdateShortcut(New Shortcut(True, False, True, 79, "AddStickyNote", False, Nothing, "", False, Nothing), actionAdd, mapKey) 'Alt Shift O
    End Sub

    ''' <summary>
    ''' Reports whether an alignment or spacing action's Alt Shift binding is in the dictionary.
    ''' When the set is off in Config it returns False without looking at the dictionary. Under
    ''' Option Compare Text the Select Case match ignores case.
    ''' </summary>
    Protected Friend Shared Function IsCydafen(feature As String) As Boolean

        If Not Config.CydafenKeys Then Return False

        Select Case feature
            ' Each case rebuilds the shortcut SetCydafenShortcuts adds. A key changed there has to
            ' be changed here as well, or the check stops matching.
            Case "ObjectsAlignLeft"
                Return IsExistingMatch(New Shortcut(True, False, True, 49, "ObjectsAlignLeft", False, Nothing, "", False, Nothing)) 'Alt Shift 1
            Case "ObjectsAlignTop"
                Return IsExistingMatch(New Shortcut(True, False, True, 52, "ObjectsAlignTop", False, Nothing, "", False, Nothing)) 'Alt Shift 4
            Case "ObjectsAlignMiddleVertical"
                Return IsExistingMatch(New Shortcut(True, False, True, 53, "ObjectsAlignMiddleVertical", False, Nothing, "", False, Nothing)) 'Alt Shift 5
            Case "ObjectsAlignCenterHorizontal"
                Return IsExistingMatch(New Shortcut(True, False, True, 50, "ObjectsAlignCenterHorizontal", False, Nothing, "", False, Nothing)) 'Alt Shift 2
            Case "ObjectsAlignRight"
                Return IsExistingMatch(New Shortcut(True, False, True, 51, "ObjectsAlignRight", False, Nothing, "", False, Nothing)) 'Alt Shift 3
            Case "ObjectsAlignBottom"
                Return IsExistingMatch(New Shortcut(True, False, True, 54, "ObjectsAlignBottom", False, Nothing, "", False, Nothing)) 'Alt Shift 6
            Case "VerticalSpacingEqual"
                Return IsExistingMatch(New Shortcut(True, False, True, 55, "VerticalSpacingEqual", False, Nothing, "", False, Nothing)) 'Alt Shift 7
            Case "HorizontalSpacingEqual"
                Return IsExistingMatch(New Shortcut(True, False, True, 56, "HorizontalSpacingEqual", False, Nothing, "", False, Nothing)) 'Alt Shift 8
            ' PasteUnformatted and AddStickyNote are added by SetCydafenShortcuts but have no
            ' case, so they land here and report False.
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Standard set. 221 and 219 are the ] and [ keys on a US layout, and 37 to 40 are the Left,
    ''' Up, Right and Down arrows. 48 to 57 are the digits 0 to 9 and 65 to 90 the letters A to Z,
    ''' so Keys.G is 71. Calling with actionAdd False removes the same entries.
    ''' </summary>
    Protected Friend Shared Sub SetShortcuts(Optional actionAdd As Boolean = True)
        ' Read once per call. When off, the actions are listed on keyless placeholders, as in
        ' SetCydafenShortcuts.
        Dim mapKey As Boolean = Config.IxraTraKeys

        'These are the actual shortcuts to override the PowerPoint shortcuts
        UpdateShortcut(New Shortcut(False, True, False, 90, "SameHeightWidth", False, Nothing, "", False, Nothing), actionAdd, mapKey) 'Ctrl z - Same Height Width
        UpdateShortcut(New Shortcut(False, True, False, 221, "ObjectBringForward", False, Nothing, "", False, Nothing), actionAdd, mapKey) 'Ctrl ] - Bring Forward
        UpdateShortcut(New Shortcut(False, True, False, 219, "ObjectSendBackward", False, Nothing, "", False, Nothing), actionAdd, mapKey) 'Ctrl [ - Send Backward
        UpdateShortcut(New Shortcut(False, True, False, 81, "TextBoxInsert", False, Nothing, "", False, Nothing), actionAdd, mapKey) 'Ctrl q - Textbox
        UpdateShortcut(New Shortcut(False, True, False, Keys.G, "AlignTopAndGroup", False, Nothing, "", False, Nothing), actionAdd, mapKey) 'Ctrl g - Magnet

        UpdateShortcut(New Shortcut(False, True, True, 221, "ObjectBringToFront", False, Nothing, "", False, Nothing), actionAdd, mapKey) 'Ctrl Shift ] - Bring to Front
        UpdateShortcut(New Shortcut(False, True, True, 219, "ObjectSendToBack", False, Nothing, "", False, Nothing), actionAdd, mapKey) 'Ctrl Shift [ - Send to Back
        UpdateShortcut(New Shortcut(False, True, True, 65, "CycleAccentColor", False, Nothing, "", False, Nothing), actionAdd, mapKey) 'Ctrl Shift a
        ' HorizontalSpacingEqual and VerticalSpacingEqual also sit on Alt Shift 8 and 7 in the
        ' other set. Each Is function checks only its own set's key, so one can report True while
        ' the other reports False.
        UpdateShortcut(New Shortcut(False, True, True, 72, "HorizontalSpacingEqual", False, Nothing, "", False, Nothing), actionAdd, mapKey) 'Ctrl Shift h
        UpdateShortcut(New Shortcut(False, True, True, 86, "VerticalSpacingEqual", False, Nothing, "", False, Nothing), actionAdd, mapKey) 'Ctrl Shift v


        'Alt shortcuts
        UpdateShortcut(New Shortcut(True, False, False, 48, "AddStickyNote", False, Nothing, "", False, Nothing), actionAdd, mapKey) 'Alt 0 - Sticky Note
        UpdateShortcut(New Shortcut(True, False, False, 49, "RememberPosition", False, Nothing, "", False, Nothing), actionAdd, mapKey) 'Alt 1
        UpdateShortcut(New Shortcut(True, False, False, 50, "SetPosition", False, Nothing, "", False, Nothing), actionAdd, mapKey) 'Alt 2
        UpdateShortcut(New Shortcut(True, False, False, 51, "ViewSlideView", False, Nothing, "", False, Nothing), actionAdd, mapKey) 'Alt 3
        UpdateShortcut(New Shortcut(True, False, False, 52, "ViewSlideSorterView", False, Nothing, "", False, Nothing), actionAdd, mapKey) 'Alt 4
        UpdateShortcut(New Shortcut(True, False, False, 53, "FitToWindow", False, Nothing, "", False, Nothing), actionAdd, mapKey) 'Alt 5
        UpdateShortcut(New Shortcut(True, False, False, 84, "ToggleShape", False, Nothing, "", False, Nothing), actionAdd, mapKey) 'Alt t
        UpdateShortcut(New Shortcut(True, False, False, 55, "WordWrap", False, Nothing, "", False, Nothing), actionAdd, mapKey) 'Alt 7
        UpdateShortcut(New Shortcut(True, False, False, 56, "Resize", False, Nothing, "", False, Nothing), actionAdd, mapKey) 'Alt 8

        'Alt Shift shortcuts
        'Note that these may override some default PPT shortcuts.
        UpdateShortcut(New Shortcut(True, False, True, 55, "NoWordWrap", False, Nothing, "", False, Nothing), actionAdd, mapKey) 'Alt Shift 7
        ' Alt Shift 7 and 8 are also bound by SetCydafenShortcuts to the spacing actions.
        UpdateShortcut(New Shortcut(True, False, True, 56, "NoResize", False, Nothing, "", False, Nothing), actionAdd, mapKey) 'Alt Shift 8
        ' The legend and footnote entries take their action name from FunctionNames. IsIxraTra
        ' uses the same constants as case labels, so both follow any change to them.
        UpdateShortcut(New Shortcut(True, False, True, 76, FunctionNames.IdInsertShapeLegend, False, Nothing, "", False, New Guid("{3af800e7-1f4b-4273-a4c6-6a1fb248106d}")), actionAdd, mapKey) 'Alt + Shift + L
        UpdateShortcut(New Shortcut(True, False, True, 69, "SameHeight", False, Nothing, "", False, Nothing), actionAdd, mapKey) ' Alt Shift E

        'Alt Ctrl shortcuts
        UpdateShortcut(New Shortcut(True, True, False, 69, "SameWidth", False, Nothing, "", False, Nothing), actionAdd, mapKey) ' Alt Ctrl E
        UpdateShortcut(New Shortcut(True, True, False, 67, "ObjectsAlignCenterHorizontalSmart", False, Nothing, "", False, Nothing), actionAdd, mapKey) 'Alt Ctrl C
        UpdateShortcut(New Shortcut(True, True, False, 40, "ObjectsAlignBottomSmart", False, Nothing, "", False, Nothing), actionAdd, mapKey) 'Alt Ctrl Down Arrow
        UpdateShortcut(New Shortcut(True, True, False, 70, FunctionNames.IdInsertShapeFootnote, False, Nothing, "", False, New Guid("{bbe8e30b-83bd-4eab-9567-c31d90844fec}")), actionAdd, mapKey) 'Alt Ctrl F
        UpdateShortcut(New Shortcut(True, True, False, 74, "SplitJoin", False, Nothing, "", False, Nothing), actionAdd, mapKey) 'Alt Ctrl J
        UpdateShortcut(New Shortcut(True, True, False, 37, "ObjectsAlignLeftSmart", False, Nothing, "", False, Nothing), actionAdd, mapKey) 'Alt Ctrl Left arrow
        UpdateShortcut(New Shortcut(True, True, False, 77, "ObjectsAlignMiddleVerticalSmart", False, Nothing, "", False, Nothing), actionAdd, mapKey) 'Alt Ctrl m
        ' Ctrl Q for TextBoxInsert uses the same key code, 81. Only the Alt flag tells the two
        ' entries apart.
        UpdateShortcut(New Shortcut(True, True, False, 81, "ShowShortcutOutput", False, Nothing, "", False, Nothing), actionAdd, mapKey) 'Alt Ctrl Q
        UpdateShortcut(New Shortcut(True, True, False, 39, "ObjectsAlignRightSmart", False, Nothing, "", False, Nothing), actionAdd, mapKey) 'Alt Ctrl Right Arrow
        ' PasteUnformatted is Alt Ctrl T here and Alt Shift V in the alternative set.
        UpdateShortcut(New Shortcut(True, True, False, 84, "PasteUnformatted", False, Nothing, "", False, Nothing), actionAdd, mapKey) 'Alt Ctrl T
        UpdateShortcut(New Shortcut(True, True, False, 38, "ObjectsAlignTopSmart", False, Nothing, "", False, Nothing), actionAdd, mapKey) 'Alt Ctrl Up Arrow
    End Sub

    ''' <summary>
    ''' Reports whether an action's standard-set binding is in the dictionary. It returns False when
    ''' the set is off in Config, without looking at the dictionary. Each case repeats the exact
    ''' shortcut from SetShortcuts, so key codes have to be kept in step in both places.
    ''' </summary>
    Protected Friend Shared Function IsIxraTra(feature As String) As Boolean

        If Not Config.IxraTraKeys Then Return False

        Select Case feature
            Case "SameHeightWidth"
                Return IsExistingMatch(New Shortcut(False, True, False, 90, "SameHeightWidth", False, Nothing, "", False, Nothing)) 'Ctrl z  
            Case "ObjectBringForward"
                Return IsExistingMatch(New Shortcut(False, True, False, 221, "ObjectBringForward", False, Nothing, "", False, Nothing)) 'Ctrl ]  
            Case "ObjectSendBackward"
                Return IsExistingMatch(New Shortcut(False, True, False, 219, "ObjectSendBackward", False, Nothing, "", False, Nothing)) 'Ctrl [ - Send Backward
            Case "TextBoxInsert"
                Return IsExistingMatch(New Shortcut(False, True, False, 81, "TextBoxInsert", False, Nothing, "", False, Nothing)) 'Ctrl q - Textbox
            Case "AlignTopAndGroup"
                ' 71 is the value of Keys.G, which SetShortcuts uses for this entry. The two must
                ' stay equal for the match to hold.
                Return IsExistingMatch(New Shortcut(False, True, False, 71, "AlignTopAndGroup", False, Nothing, "", False, Nothing)) 'Ctrl g - Magnet
            Case "ObjectBringToFront"
                Return IsExistingMatch(New Shortcut(False, True, True, 221, "ObjectBringToFront", False, Nothing, "", False, Nothing)) 'Ctrl Shift ]  
            Case "ObjectSendToBack"
                Return IsExistingMatch(New Shortcut(False, True, True, 219, "ObjectSendToBack", False, Nothing, "", False, Nothing)) 'Ctrl Shift [
            Case "CycleAccentColor"
                Return IsExistingMatch(New Shortcut(False, True, True, 65, "CycleAccentColor", False, Nothing, "", False, Nothing)) 'Ctrl Shift a
            Case "HorizontalSpacingEqual"
                Return IsExistingMatch(New Shortcut(False, True, True, 72, "HorizontalSpacingEqual", False, Nothing, "", False, Nothing)) 'Ctrl Shift h
            Case "VerticalSpacingEqual"
                Return IsExistingMatch(New Shortcut(False, True, True, 86, "VerticalSpacingEqual", False, Nothing, "", False, Nothing)) 'Ctrl Shift v
            Case "AddStickyNote"
                Return IsExistingMatch(New Shortcut(True, False, False, 48, "AddStickyNote", False, Nothing, "", False, Nothing)) 'Alt 0 - Sticky Note
            Case "RememberPosition"
                Return IsExistingMatch(New Shortcut(True, False, False, 49, "RememberPosition", False, Nothing, "", False, Nothing)) 'Alt 1
            Case "SetPosition"
                Return IsExistingMatch(New Shortcut(True, False, False, 50, "SetPosition", False, Nothing, "", False, Nothing)) 'Alt 2
            Case "ViewSlideView"
                Return IsExistingMatch(New Shortcut(True, False, False, 51, "ViewSlideView", False, Nothing, "", False, Nothing)) 'Alt 3
            Case "ViewSlideSorterView"
                Return IsExistingMatch(New Shortcut(True, False, False, 52, "ViewSlideSorterView", False, Nothing, "", False, Nothing)) 'Alt 4
            Case "FitToWindow"
                Return IsExistingMatch(New Shortcut(True, False, False, 53, "FitToWindow", False, Nothing, "", False, Nothing)) 'Alt 5
            Case "ToggleShape"
                Return IsExistingMatch(New Shortcut(True, False, False, 84, "ToggleShape", False, Nothing, "", False, Nothing)) 'Alt t
            Case "WordWrap"
                Return IsExistingMatch(New Shortcut(True, False, False, 55, "WordWrap", False, Nothing, "", False, Nothing))  'Alt 7
            Case "Resize"
                Return IsExistingMatch(New Shortcut(True, False, False, 56, "Resize", False, Nothing, "", False, Nothing))  'Alt 8
            Case "NoWordWrap"
                Return IsExistingMatch(New Shortcut(True, False, True, 55, "NoWordWrap", False, Nothing, "", False, Nothing))  'Alt Shift 7
            Case "NoResize"
                Return IsExistingMatch(New Shortcut(True, False, True, 56, "NoResize", False, Nothing, "", False, Nothing))  'Alt Shift 8
            Case FunctionNames.IdInsertShapeLegend
                Return IsExistingMatch(New Shortcut(True, False, True, 76, FunctionNames.IdInsertShapeLegend, False, Nothing, "", False, Nothing)) 'Alt + Shift + L
            Case "SameHeight"
                Return IsExistingMatch(New Shortcut(True, False, True, 69, "SameHeight", False, Nothing, "", False, Nothing))  'Alt Shift E
            Case "SameWidth"
                Return IsExistingMatch(New Shortcut(True, True, False, 69, "SameWidth", False, Nothing, "", False, Nothing))  'Alt Ctrl E
            Case "ObjectsAlignCenterHorizontalSmart"
                Return IsExistingMatch(New Shortcut(True, True, False, 67, "ObjectsAlignCenterHorizontalSmart", False, Nothing, "", False, Nothing))  'Alt Ctrl C
            Case "ObjectsAlignBottomSmart"
                Return IsExistingMatch(New Shortcut(True, True, False, 40, "ObjectsAlignBottomSmart", False, Nothing, "", False, Nothing))   'Alt Ctrl Down Arrow
            Case FunctionNames.IdInsertShapeFootnote
                Return IsExistingMatch(New Shortcut(True, True, False, 70, FunctionNames.IdInsertShapeFootnote, False, Nothing, "", False, Nothing)) 'Alt Ctrl F
            Case "SplitJoin"
                Return IsExistingMatch(New Shortcut(True, True, False, 74, "SplitJoin", False, Nothing, "", False, Nothing))  'Alt Ctrl J
            Case "ObjectsAlignLeftSmart"
                Return IsExistingMatch(New Shortcut(True, True, False, 37, "ObjectsAlignLeftSmart", False, Nothing, "", False, Nothing))       'Alt Ctrl Left arrow
            Case "ObjectsAlignMiddleVerticalSmart"
                Return IsExistingMatch(New Shortcut(True, True, False, 77, "ObjectsAlignMiddleVerticalSmart", False, Nothing, "", False, Nothing)) 'Alt Ctrl m
            Case "ShowShortcutOutput"
                Return IsExistingMatch(New Shortcut(True, True, False, 81, "ShowShortcutOutput", False, Nothing, "", False, Nothing)) 'Alt Ctrl Q
            Case "ObjectsAlignRightSmart"
                Return IsExistingMatch(New Shortcut(True, True, False, 39, "ObjectsAlignRightSmart", False, Nothing, "", False, Nothing)) 'Alt Ctrl Right Arrow
            Case "PasteUnformatted"
                Return IsExistingMatch(New Shortcut(True, True, False, 84, "PasteUnformatted", False, Nothing, "", False, Nothing)) 'Alt Ctrl T
            Case "ObjectsAlignTopSmart"
                Return IsExistingMatch(New Shortcut(True, True, False, 38, "ObjectsAlignTopSmart", False, Nothing, "", False, Nothing))      'Alt Ctrl Up Arrow
            ' Any action without a case here reports False, including entries added through
            ' AddUnmappedShortcut.
            Case Else
                Return False
        End Select
    End Function

End Class
