' Collects shared enums and small interfaces: logging categories, toast kinds, update modes,
' browser emulation and DPI kinds, accessibility state flags, GUI palette and panel options, and
' proofing fix states, priorities and rule variants. It also declares the COM message filter
' interface with its native layout.
Option Explicit On
Imports System.Drawing
Imports System.ComponentModel
Imports NetOffice.OfficeApi.Enums
Imports System.Windows
Imports QuaveVan.Features.Colors.ColorExtensions
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports NetOffice.PowerPointApi.Enums
Imports QuaveVan.ProofingLib.Models
Imports DocumentFormat.OpenXml.Spreadsheet
Imports QuaveVan.CustomEnums

<ComVisible(False)> _
Public Enum BrowserEmulationVersion
    ''' <summary>
    ''' Every member has an explicit value, so stored or compared numbers must match these values,
    ''' not the order of declaration.
    ''' </summary>
    [Default] = 0
    Version7 = 7000
    Version8 = 8000
    Version8Standards = 8888
    Version9 = 9000
    Version9Standards = 9999
    Version10 = 10000
    Version10Standards = 10001
    Version11 = 11000
    Version11Edge = 11001
End Enum

<ComVisible(False)> _
Public Enum DpiType
    Effective = 0
    Angular = 1
    Raw = 2
End Enum

''' <summary>
''' Numbering starts at 1, so a variable left at its default of 0 holds no named action.
''' </summary>
Friend Enum FileConflictAction
    VersionAndKeepLatestUntimestamped = 1
    MergeContentsKeepMergedResultOnly = 2
    KeepLatestOnlyNoVersion = 3
End Enum

Public Interface IClosable
    Sub Close()
End Interface

''' <summary>
''' The Guid binds this declaration to the existing COM interface with that IID. The methods must
''' stay in this order because COM calls them by vtable slot, and PreserveSig returns their integer
''' results directly instead of turning failure codes into exceptions.
''' </summary>
<ComImport(), Guid("00000016-0000-0000-C000-000000000046"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)> _
Friend Interface IOleMessageFilter
    <PreserveSig()> _
    Function HandleInComingCall(ByVal dwCallType As Integer, ByVal hTaskCaller As IntPtr, ByVal dwTickCount As Integer, ByVal lpInterfaceInfo As IntPtr) As Integer
    <PreserveSig()> _
    Function RetryRejectedCall(ByVal hTaskCallee As IntPtr, ByVal dwTickCount As Integer, ByVal dwRejectType As Integer) As Integer
    <PreserveSig()> _
    Function MessagePending(ByVal hTaskCallee As IntPtr, ByVal dwTickCount As Integer, ByVal dwPendingType As Integer) As Integer
End Interface

<ComVisible(False)> _
Public Enum LogType
    Action 'LOGACTION
    Config 'LOGCONFIG
    Connect 'LOGCONNECT
    LogError 'LOGERROR
    Events 'LOGEVENTS
    License 'LOGLICENSE
    Ribbon 'LOGRIBBON
    Settings 'LOGSETTINGS
    GalleryTools 'LOGGALLERYTOOLS
    ShapeTools 'LOGSHAPETOOL
    Test 'LOGTEST
    Upgrade 'LOGUPGRADE
    Web 'LOGWEB
    ColorTools 'LOGCOLORTOOL
    ChartTools 'LOGCHARTTOOL
    Agenda 'LOGAGENDA
    Proofing 'LOGPROOFING

End Enum

''' <summary>
''' Each member is a single bit, combined with Or and tested with And; NORMAL is 0, the same as no
''' flag at all.
''' </summary>
<Flags()> _
Friend Enum MSAAStateConstants
    STATE_SYSTEM_NORMAL = 0
    STATE_SYSTEM_UNAVAILABLE = 1
    STATE_SYSTEM_SELECTED = 2
    STATE_SYSTEM_FOCUSED = 4
    STATE_SYSTEM_PRESSED = 8
    STATE_SYSTEM_CHECKED = 16
    STATE_SYSTEM_MIXED = 32
    STATE_SYSTEM_READONLY = 64
    STATE_SYSTEM_HOTTRACKED = 128
    STATE_SYSTEM_DEFAULT = 256
    STATE_SYSTEM_EXPANDED = 512
    STATE_SYSTEM_COLLAPSED = 1024
    STATE_SYSTEM_BUSY = 2048
    STATE_SYSTEM_FLOATING = 4096
    STATE_SYSTEM_MARQUEED = 8192
    STATE_SYSTEM_ANIMATED = 16384
    STATE_SYSTEM_INVISIBLE = 32768
    STATE_SYSTEM_OFFSCREEN = 65536
    STATE_SYSTEM_SIZEABLE = 131072
    STATE_SYSTEM_MOVEABLE = 262144
    STATE_SYSTEM_SELFVOICING = 524288
    STATE_SYSTEM_FOCUSABLE = 1048576
    STATE_SYSTEM_SELECTABLE = 2097152
    STATE_SYSTEM_LINKED = 4194304
    STATE_SYSTEM_TRAVERSED = 8388608
    STATE_SYSTEM_MULTISELECTABLE = 16777216
    STATE_SYSTEM_EXTSELECTABLE = 33554432
    STATE_SYSTEM_ALERT_LOW = 67108864
    STATE_SYSTEM_ALERT_MEDIUM = 134217728
    STATE_SYSTEM_ALERT_HIGH = 268435456
    STATE_SYSTEM_HASPOPUP = 1073741824
    ''' <summary>
    ''' VALID is 2^29 − 1, a mask of every bit from UNAVAILABLE through ALERT_HIGH (2^28), which
    ''' leaves HASPOPUP (2^30) outside it.
    ''' </summary>
    STATE_SYSTEM_VALID = 536870911
End Enum

Public Enum ToastMessageType
    Tip = 0
    Info = 1
    Warning = 2
    [Error] = 3
    ShortcutKey = 4
    Settings = 5
    Action = 6
End Enum

<ComVisible(False)> _
Public Enum UpdateMode
    None = 0
    ApplyAll = 1
    ApplySelected = 2
    Reapply = 3
    OnChangeEvent = 4
    OnOpenEvent = 5
    ApplySlideNumber = 6
End Enum

Namespace GUI
<ComVisible(False)> _
Public Enum ChangeColorInfoType
    Fill = 1
    Outline = 2
    Font = 3
End Enum

<ComVisible(False)> _
Public Enum PaletteItemType
    NoColor = 1
    Standard = 2
    Standard2 = 3
    Theme = 4
    UserDefined = 5
End Enum

<ComVisible(False)> _
Public Enum PanelIconsSizes
    Small = 0
    Medium = 1
    Large = 2
    ExtraLarge = 3
    ''' <summary>
    ''' Auto sits at 4, between ExtraLarge and Jumbo, so a numeric test such as size &gt; ExtraLarge
    ''' matches Auto as well as Jumbo.
    ''' </summary>
    [Auto] = 4
    Jumbo = 5
End Enum
End Namespace

Namespace ProofingLib.Models
''' <summary>
''' Values 0 to 13 cover an item's fix states, from no items through fixing and fixed with or
''' without undo to compress.
''' </summary>
Friend Enum FixState
    NoItems = 0
    NotFixed = 1
    Delete = 2
    Deleted = 3
    DeleteAll = 4
    Show = 5
    ShowAll = 6
    Fix = 7
    Fixing = 8
    FixedNoUndo = 9
    FixedUndo = 10
    FixedUndoAll = 11
    FixAll = 12
    Compress = 13
End Enum

<ComVisible(False)> _
Public Enum Priority
    Level1 = 0
    Level2 = 1
    Level3 = 2
End Enum

<ComVisible(False)> _
Public Enum RuleVariant
    ColorConfirmityThemeAsRGB = 0
    ColorConfirmityBW = 1
    ColorConfirmityNonThemeRGB = 2
End Enum
End Namespace
