' Declares the child controls and the working state of a Windows Forms user control that
' implements IAgenda, and disposes its designer component container before the base control. The
' controls are WithEvents fields, so handlers elsewhere in the partial class can attach to them
' with Handles clauses. Because the fields are Friend, other code in the assembly can read or set
' them directly. The fields after the controls hold state that lasts across page changes, line
' edits and builds, and two of them are Shared, so every instance in the process sees the same
' values.
Option Explicit On
Option Infer Off

Imports System.Runtime.InteropServices
Imports PPTNetOffice = NetOffice.PowerPointApi
Imports PPTNetOffice12 = NetOffice.PowerPointApi
Imports System.ComponentModel
Imports NetOffice.PowerPointApi.Enums
Imports System.Web.UI

Namespace Features
<ComVisible(False)>
Partial Public Class AgendaControl
    Inherits System.Windows.Forms.UserControl
    Implements IAgenda

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes MyBase.Dispose run even when disposing the component container throws,
        ' so the control's own handle and children are still released.
        Try
            ' Managed components are released only when disposing is True, which means an explicit
            ' Dispose call; on the finalizer path other managed objects may already be finalized.
            ' A Nothing container is skipped.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' A WithEvents field can be reassigned at run time, and any Handles-based handler is moved
    ''' from the old control to the new one automatically.
    ''' </summary>
    Friend WithEvents btnCreateAgenda As Button
    Friend WithEvents Page1EditAgenda As FlowLayoutPanel
    Friend WithEvents flowPanel As FlowLayoutPanel
    Friend WithEvents cbLevel2 As ComboBox
    Friend WithEvents cbLevel1 As ComboBox
    Friend WithEvents cbLevel3 As ComboBox
    Friend WithEvents lblLevel1 As Label
    Friend WithEvents lbllevel2 As Label
    Friend WithEvents lblLevel3 As Label
    Friend WithEvents lblStartNumber As Label
    Friend WithEvents nudStartLevel1 As NumericUpDown
    Friend WithEvents lblSeparator As Label
    Friend WithEvents cbSeparator As ComboBox
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents FlowLayoutPanel3 As FlowLayoutPanel
    Friend WithEvents btnCancel As Button
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents lblSampleOutput As Label
    Friend WithEvents txtTitle As TextBox
    Friend WithEvents linkLearnMore As LinkLabel
    Friend WithEvents chkShowSlideNumbers As CheckBox
    Friend WithEvents chkShowAgendaNumber As CheckBox
    Friend WithEvents chkShowPresenter As CheckBox
    Friend WithEvents chkShowTimeslot As CheckBox
    Friend WithEvents chkShowSlideTitle As CheckBox
    Friend WithEvents AgendaSetupTable As TableLayoutPanel
    Friend WithEvents FlowLayoutPanel2 As FlowLayoutPanel
    Friend WithEvents HeadingPanel As System.Windows.Forms.Panel
    Friend WithEvents lblTextInput As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Page5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents FlowLayoutPanel4 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cbTimeFormat As System.Windows.Forms.ComboBox
    Friend WithEvents lblTimeslotStart As System.Windows.Forms.Label
    Friend WithEvents dtpStartTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents FlowLayoutPanel5 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents lblSlideNumbers As System.Windows.Forms.Label
    Friend WithEvents lblTimeslot As System.Windows.Forms.Label
    Friend WithEvents lblPresenter As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lblDuration As System.Windows.Forms.Label
    Friend WithEvents lblCreateDivider As System.Windows.Forms.Label
    Friend WithEvents TimeslotOptions As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel12 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents tbSourceLocation As System.Windows.Forms.TextBox
    Friend WithEvents PageLayoutPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel11 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents rbTOC As System.Windows.Forms.RadioButton
    Friend WithEvents rbAgenda As System.Windows.Forms.RadioButton
    Friend WithEvents lblStep2 As System.Windows.Forms.Label
    Friend WithEvents ColorFontSecondaryCover As ColorPickerButton
    Friend WithEvents ColorFillSecondaryCover As ColorPickerButton
    Friend WithEvents btnPaste As Button
    Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel5 As TableLayoutPanel
    Friend WithEvents Label8 As Label
    Friend WithEvents BtnNext As Button
    Friend WithEvents BtnPrev As Button

#Region "Variable declarations"
    Friend lastLine As AgendaLine
    ''' <summary>
    ''' Nullable, so Nothing can mean that no value has been recorded yet, which is different from
    ''' True or False.
    ''' </summary>
    Private prevPageNumberValue As Boolean?

    Friend initialised As Boolean
    Friend m_agenda As Agenda
    ''' <summary>
    ''' Lines deleted since the last build, whose slides Build keeps or deletes.
    ''' </summary>
    Dim m_DeleteItemsKeepSlides As New List(Of System.Windows.Forms.Control)
    ''' <summary>
    ''' Holds plain Control references, like the list above, so code reading it must cast an entry
    ''' before it can use members of a more specific type.
    ''' </summary>
    Dim m_DeleteItemsWithSlides As New List(Of System.Windows.Forms.Control)
    Dim allowLineItemSyncBack As Boolean

    ''' <summary>
    ''' Tri-state: Nothing leaves the value undecided, while True or False is a definite choice.
    ''' </summary>
    Private SyncSlideNumberCheckToLines As Boolean?
    Dim mPrevDate As DateTime
    Dim mBusy As Boolean
    Friend Page As Integer
    Friend agendaItemPageShown As Boolean
    Private oldControl As Control
    ''' <summary>
    ''' Shared, so the last visible page number is common to all instances of this control for the
    ''' life of the process. It starts at 1, not 0.
    ''' </summary>
    Private Shared _LastPageVisible As Integer = 1
    Private createMode As Boolean
    Private lastSelectedLine As AgendaLine
    Private _parent As Form
    Private originalCreateSections As Boolean
    Private autoCollapseRowsShown As Boolean
    Private originalConfig As String
    Private originalContent As String
    ''' <summary>
    ''' Each PreFill key maps to at most one string. Calling Add with an existing key throws, while
    ''' assigning through the indexer overwrites the old value.
    ''' </summary>
    Friend previewList As New Dictionary(Of PreFill, String)
    ''' <summary>
    ''' Fixed text that other code compares against or shows. As a Const, its value is built into
    ''' each place that uses it.
    ''' </summary>
    Private Const autoFit As String = "Autofit"
    Friend EditPage As Integer 'Required when agenda has two levels and you want to edit the second so need to know which page 2 in order to show the selected number
    ''' <summary>
    ''' Computed once, when the class is first initialised, and shared by all instances. A later
    ''' change in display scaling does not update it unless the field is assigned again.
    ''' </summary>
    Protected Friend Shared scalefactor As Single = CommonBL.GetScaledSize(1.0F) ' use this for sizing anything in Points for PPT

    Private buildInProgress As Boolean
    Dim SelectedColor As System.Drawing.Color
    Dim UnselectedColor As System.Drawing.Color
    Private _pendingchanges As Boolean
    Private _fontSizeAutoFit As Boolean
    Private _SpacingBetweenLines As Single
    Private _RefreshDividerSlides As Boolean
    Private _RefreshCoverSlides As Boolean
    Private _ShowIndexNumbersField As Boolean ' property for connected pages to determine how far user can "Demote" an item
    Private _agendaLayout As Boolean
    ''' <summary>
    ''' Typed by the SectionAction enum nested in Agenda, so it can hold only that enum's members or
    ''' their underlying integer values.
    ''' </summary>
    Private _createSections As Agenda.SectionAction
#End Region

End Class
End Namespace
