' Dialog for editing margin settings on a working copy of My.Settings.MarginsNew. The constructor
' fills the icon-size combo dictionary and clones the stored margins before the XAML is loaded. OK
' writes that copy back and persists the settings, while Cancel only closes, so the copy is
' dropped. When CommonBL.LogMsgs is set, the three stored margin settings are serialized to XML
' and logged around loading and saving.
Imports System.Runtime.InteropServices
Imports System.Windows
Imports QuaveVan.Margins.BL

Namespace GUI
<ComVisibleAttribute(False)>
Partial Public Class SettingsWindow
    Inherits Window


    Private _IconsSize As PanelIconsSizes

    Public Property IconsSize() As PanelIconsSizes
        Get
            Return _IconsSize
        End Get
        Set(ByVal value As PanelIconsSizes)
            _IconsSize = value
        End Set
    End Property

    ''' <summary>
    ''' Maps each icon size to the text shown for it in the combo box.
    ''' </summary>
    Private _ComboSource As Dictionary(Of PanelIconsSizes, String)

    Public Property ComboSource() As Dictionary(Of PanelIconsSizes, String)
        Get
            Return _ComboSource
        End Get
        Set(ByVal value As Dictionary(Of PanelIconsSizes, String))
            _ComboSource = value
        End Set
    End Property

    Private _Margins As MarginsSettingsNew

    Public Property Margins() As MarginsSettingsNew
        Get
            Return _Margins
        End Get
        Set(ByVal value As MarginsSettingsNew)
            _Margins = value
        End Set
    End Property

    Public Sub New()
        _ComboSource = New Dictionary(Of PanelIconsSizes, String)
        ' These properties raise no change notifications, so they are filled before
        ' InitializeComponent, which means bindings created there read populated values.
        CreateComboSource()
        LoadValues()
        InitializeComponent()
    End Sub

    Private Sub CreateComboSource()
        ' Clearing first lets this run again without Dictionary.Add throwing on a key that is
        ' already present.
        _ComboSource.Clear()
        _ComboSource.Add(PanelIconsSizes.Small, "Small")
        _ComboSource.Add(PanelIconsSizes.Medium, "Medium")
        _ComboSource.Add(PanelIconsSizes.Large, "Large")
    End Sub

    Private _FillAndOutlineTogether As Boolean

    Public Property FillAndOutlineTogether() As Boolean
        Get
            Return _FillAndOutlineTogether
        End Get
        Set(ByVal value As Boolean)
            _FillAndOutlineTogether = value
        End Set
    End Property

    Private _AutoSavePalette As Boolean

    Public Property AutoSavePalette() As Boolean
        Get
            Return _AutoSavePalette
        End Get
        Set(ByVal value As Boolean)
            _AutoSavePalette = value
        End Set
    End Property


    Private Sub LoadValues()


        ' XML serialization of the three snapshots happens only when logging is enabled, so it
        ' costs nothing otherwise.
        If CommonBL.LogMsgs Then
            CommonBL.SaveLog("Margins before LoadValues", LogType.Action, XmlTools.ToXmlString(Of QuaveVan.Margins.BL.MarginsSettings)(My.Settings.Margins), False)
            CommonBL.SaveLog("MarginsNew before LoadValues", LogType.Action, XmlTools.ToXmlString(Of QuaveVan.Margins.BL.MarginsSettingsNew)(My.Settings.MarginsNew), False)
            CommonBL.SaveLog("Custom Margins before LoadValues", LogType.Action, XmlTools.ToXmlString(Of QuaveVan.Margins.BL.Margins)(My.Settings.CustomMargins), False)

        End If

        ' A clone is edited so that changes made in the window leave the stored settings alone
        ' until SaveValues runs.
        Me.Margins = My.Settings.MarginsNew.Clone()

    End Sub

    Private Sub SaveValues()

        If CommonBL.LogMsgs Then
            CommonBL.SaveLog("Margins before SaveValues", LogType.Action, XmlTools.ToXmlString(Of QuaveVan.Margins.BL.MarginsSettings)(My.Settings.Margins), False)
            CommonBL.SaveLog("MarginsNew before SaveValues", LogType.Action, XmlTools.ToXmlString(Of QuaveVan.Margins.BL.MarginsSettingsNew)(My.Settings.MarginsNew), False)
            CommonBL.SaveLog("Custom Margins before SaveValues", LogType.Action, XmlTools.ToXmlString(Of QuaveVan.Margins.BL.Margins)(My.Settings.CustomMargins), False)

        End If

        ' The edited copy replaces the stored object, so the "after" log below shows the new
        ' values.
        My.Settings.MarginsNew = Me.Margins

        If CommonBL.LogMsgs Then
            CommonBL.SaveLog("Margins after SaveValues", LogType.Action, XmlTools.ToXmlString(Of QuaveVan.Margins.BL.MarginsSettings)(My.Settings.Margins), False)
            CommonBL.SaveLog("MarginsNew after SaveValues", LogType.Action, XmlTools.ToXmlString(Of QuaveVan.Margins.BL.MarginsSettingsNew)(My.Settings.MarginsNew), False)
            CommonBL.SaveLog("Custom Margins after SaveValues", LogType.Action, XmlTools.ToXmlString(Of QuaveVan.Margins.BL.Margins)(My.Settings.CustomMargins), False)

        End If


        ' This is called after the assignment, so the persisted settings include the edited
        ' margins.
        CommonBL.SaveMySettings(False)
    End Sub

    Private Sub ButtonOkClick(sender As Object, e As System.Windows.RoutedEventArgs)
        ' WPF allows DialogResult only on a window opened with ShowDialog, and setting it there
        ' begins closing it; the save below still runs within this handler.
        Me.DialogResult = True
        SaveValues()
        Me.Close()
    End Sub

    Private Sub ButtonCancelClick(sender As Object, e As System.Windows.RoutedEventArgs)
        ' Closing without setting DialogResult makes ShowDialog return False, and the cloned
        ' Margins is discarded unsaved.
        Me.Close()
    End Sub

End Class

End Namespace
