' Declares the designer-managed controls and private state of a colour picker drop-down built on
' DefaultDialog: flow-layout panels for theme, standard and recent colours, labels used as menu
' entries, LineControl separators between sections, and a ColorDialog.
Imports System.Threading.Thread
Imports QuaveVan.Features.Colors.ColorExtensions
Imports QuaveVan.Features.Colors.ColorExtensions.Colors


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Global.System.Runtime.InteropServices.ComVisible(False)> _
Partial Public Class ColorPickerDropDown
    Inherits QuaveVan.Common.DefaultDialog

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets event handlers for this icon be attached through Handles clauses.
    ''' </summary>
    Friend WithEvents Recent15 As QuaveVan.ColorPickerColorIcon
    Friend WithEvents ThemeColorPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents StandardColorPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents RecentColorPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents MenuAddCustomColors As System.Windows.Forms.Label
    ''' <summary>
    ''' Standard Windows Forms colour dialog, which lets the user choose a colour outside the preset
    ''' panels.
    ''' </summary>
    Friend WithEvents dlgColour As System.Windows.Forms.ColorDialog
    Friend WithEvents LineControlUnderThemeColors As LineControl
    Friend WithEvents LineControUnderStandardColors As LineControl
    Friend WithEvents LineControlUnderValviLorColors As LineControl
    Friend WithEvents LineControlUnderRecentPresentationColors As LineControl
    Friend WithEvents MenuAddValviLorColor As System.Windows.Forms.Label
    Friend WithEvents MenuNoFill As System.Windows.Forms.Label
    Friend WithEvents LineControlUnderCustomColors As LineControl

    Private _parentButton As ColorPickerButton 'The button control that owns this Colour Picker
    Private _selectedColor As QuaveVan.Features.Colors.ColorExtensions.ColorDef
    Private allowClose As Boolean
    Private selectedIcon As ColorPickerColorIcon
    Private _Style As QuaveVan.ColorPickerButton.ColorType
    ''' <summary>
    ''' These three display flags start as False, the Boolean default, until code assigns them.
    ''' </summary>
    Private _ShowRecentPPTFileCustomColors As Boolean
    Private _ShowQuaveVanColorToolbarColors As Boolean
    Private _ShowNoFillMenu As Boolean

End Class
