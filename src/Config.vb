' Declares the field and constant layout of a settings dialog, a partial Windows Forms class built
' on the shared DefaultDialog and hidden from COM. WithEvents controls cover notification options
' and a shortcuts reset button. A block of Friend constants fixes values for bullets, tick and
' cross symbols, footers, logging, no-fly margins and sticky notes. Private fields hold the
' working colours, symbols and fonts, plus Boolean flags for footer updates, checking and import.
Imports System.Runtime.InteropServices
Imports NetOffice.OfficeApi.Enums
Imports QuaveVan.CustomControls
Imports QuaveVan.BL.RibbonIcon
Imports QuaveVan.Features

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
<System.Runtime.InteropServices.ComVisible(False)>
Partial Friend Class Config
    Inherits QuaveVan.Common.DefaultDialog
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Declaring controls WithEvents lets Handles clauses bind their events, and assigning a new
    ''' control to one of these fields moves those handlers onto the new instance.
    ''' </summary>
    Friend WithEvents NotificationsOverview As TextBox
    Friend WithEvents ChkNotificationShortcutKey As CheckBox
    Friend WithEvents NudNotificationShortcutRepeat As NumericUpDown
    Friend WithEvents Label66 As Label
    Friend WithEvents CbNotificationLanguage As ComboBox
    Friend WithEvents NudNotificationAutoCloseSecs As NumericUpDown
    Friend WithEvents Label64 As Label
    Friend WithEvents Label61 As Label
    Friend WithEvents NudNotificationStopShowingAfter As NumericUpDown
    Friend WithEvents Label63 As Label
    Friend WithEvents Label67 As Label
    Friend WithEvents Label65 As Label
    Friend WithEvents Label69 As Label
    Friend WithEvents Label68 As Label
    Friend WithEvents Label70 As Label
    Friend WithEvents ButtonShortcutsReset As Button
    Friend WithEvents Label71 As Label
    Friend WithEvents Label72 As Label

    Private nfzOnAtOpen As Boolean
    Private ActiveGB As System.Windows.Forms.GroupBox

    ''' <summary>
    ''' Friend Const values are compiled into every use inside this assembly, so changing one needs
    ''' a rebuild rather than a settings edit.
    ''' </summary>
    Friend Const cFirstBold As Boolean = True
    Friend Const cRestBold As Boolean = False
    Friend Const cFirstFontSize As Integer = 24
    Friend Const cRestFontSize As Integer = 16
    Friend Const cBulletCharacter As Integer = 8226
    Friend Const cBulletFont As String = "Arial"
    Friend Const cBulletColor As Integer = 0
    Friend Const cBulletSize As Integer = 1
    Friend Const cTickCharacter As Integer = 252
    Friend Const cTickFont As String = "Wingdings"
    Friend Const cTickColor As Integer = -12205562
    Friend Const cTickSize As Double = 1.5
    Friend Const cCrossCharacter As Integer = 251
    Friend Const cCrossFont As String = "Wingdings"
    Friend Const cCrossColor As Integer = -65536
    Friend Const cCrossSize As Double = 1.5
    Friend Const cChangeFontWhenSettingBullets As Boolean = True
    Friend Const cApplyBulletsToIndents As Boolean = False
    Friend Const cFooterFont As String = "Arial"
    Friend Const cFooterColor As Integer = 8421504
    Friend Const cFooterSize As Integer = 7
    Friend Const cFooterOffsetX As Integer = 36
    Friend Const cFooterOffsetY As Integer = 13
    Friend Const cCreateLogs As Boolean = True
    Friend Const cAlignShapesToFirstSelected As Boolean = False
    Friend Const cCheckNewVersions As Boolean = True
    Friend Const cShowGallery As Boolean = True
    Friend Const cRedoRepeatShortcut As Boolean = True
    Friend Const cEnableContextMenus As Boolean = True
    Friend Const cCreateDebugLogs As Boolean = False
    Friend Const cDefaultTab As Boolean = True
    Friend Const cContextSensitiveButtons As Boolean = False
    Friend Const cPromptNewVersions As Boolean = True
    Friend Const cRemindBulletsIndent As Boolean = True
    Friend Const cDefaultShortcutList As Integer = 0
    ''' <summary>
    ''' The no-fly margins are symmetric left and right at 35 each, while the top margin of 125 is
    ''' much larger than the bottom margin of 20.
    ''' </summary>
    Friend Const cNoFlyOffsetTop As Integer = 125
    Friend Const cNoFlyOffsetLeft As Integer = 35
    Friend Const cNoFlyOffsetBottom As Integer = 20
    Friend Const cNoFlyOffsetRight As Integer = 35
    Friend Const cNoFlyColorRed As Integer = 255
    Friend Const cNoFlyColorGreen As Integer = 124
    Friend Const cNoFlyColorBlue As Integer = 128
    ''' <summary>
    ''' The last three comma-separated numbers repeat cNoFlyColorRed, cNoFlyColorGreen and
    ''' cNoFlyColorBlue (255, 124, 128), so changing one form without the other leaves them
    ''' disagreeing.
    ''' </summary>
    Friend Const cNoFlyColor As String = "255,255,124,128"
    Friend Const cStickyNoteBackColor As Integer = -265
    Friend Const cStickyNoteFontColor As Integer = -16777216
    ''' <summary>
    ''' This is a .NET custom date format, so the abbreviated month name follows the current
    ''' culture.
    ''' </summary>
    Friend Const cStickyNoteDateFormat As String = "dd-MMM-yy"
    Friend Const cStickyNoteBold As Boolean = False
    Friend Const cStickyNoteShadow As Boolean = False
    Friend Const cStickyNoteFontSize As Integer = 12
    Friend Const cStickyNoteWidth As Integer = 216
    Friend Const cStickyNoteLineWidth As Integer = 0

    ''' <summary>
    ''' These colours are System.Drawing.Color, while footerColor, tickColor and crossColor below
    ''' are strings and the matching constants are integers, so moving values between them needs a
    ''' conversion.
    ''' </summary>
    Private stickyNoteFontColor As System.Drawing.Color
    Private stickyNoteLineColor As System.Drawing.Color
    Private stickyNoteShapeType As NetOffice.OfficeApi.Enums.MsoAutoShapeType
    Private stickyNoteFontSize As Single
    Private footerColor As String
    Private stickyLeft As Boolean
    Private tickColor As String
    Private crossColor As String
    Private tickSymbol As String
    Private crossSymbol As String
    Private tickFont As String
    Private crossFont As String
    ''' <summary>
    ''' These flags start as False whenever the dialog is constructed, because Boolean fields
    ''' default to False in .NET.
    ''' </summary>
    Private runUpdateFooter As Boolean
    Private checkingInProgress As Boolean
    Private importInProgress As Boolean
End Class
