Imports System.Windows.Forms

Namespace Features
Partial Class AgendaControl
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents lblStep1 As Label
    Friend WithEvents Underline As LineControl
    Friend WithEvents PanelTabs As Panel
    Friend WithEvents btnPromote As Button
    Friend WithEvents btnDemote As Button
    Friend WithEvents btnMoveDown As Button
    Friend WithEvents btnMoveUp As Button
    Friend WithEvents btnDelete As Button
    Friend WithEvents FlowLayoutPanel6 As FlowLayoutPanel
    Friend WithEvents ColorFontSecondaryDivider As ColorPickerButton
    Friend WithEvents ColorFontPrimaryDivider As ColorPickerButton
    Friend WithEvents ColorFillPrimaryDivider As ColorPickerButton
    Friend WithEvents ColorFillSecondaryDivider As ColorPickerButton
    Friend WithEvents TableLayoutPanel4 As TableLayoutPanel
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents cbCollapseRows As CheckBox
    Friend WithEvents cbCreateSections As CheckBox
    Friend WithEvents ContextMenuAgendaActions As ContextMenuStrip
    Friend WithEvents SelectAll As ToolStripMenuItem
    Friend WithEvents DeleteAll As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents menuToClipboard As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents lblFontSize As Label
    Friend WithEvents cbFontSize As ComboBox
    Friend WithEvents btnSaveSettings As Button
    Friend WithEvents Page2CoverSlide As Panel
    Friend WithEvents chkCreateDividerSlides As CheckBox
    Friend WithEvents DividerSlideLayout As SlideLayoutControl
    Friend WithEvents chkCreateCover As CheckBox
    Friend WithEvents ColorLayoutPanel As TableLayoutPanel
    Friend WithEvents ColorFillPrimaryCover As ColorPickerButton
    Friend WithEvents Label16 As Label
    Friend WithEvents ColorFontPrimaryCover As ColorPickerButton
    Friend WithEvents Label9 As Label
    Friend WithEvents CoverSlideLayout As SlideLayoutControl
    Friend WithEvents Label24 As Label
    Friend WithEvents CoverStyleControl As AgendaStyleControl
    Friend WithEvents DividerStyleControl As AgendaStyleControl
    Friend WithEvents chkSameAsDividerSlide As CheckBox
    Friend WithEvents FlowLayoutPanel7 As FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel9 As FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel10 As FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel14 As FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel15 As FlowLayoutPanel
    Friend WithEvents FormattedLabel1 As FormattedLabel
    Friend WithEvents FormattedLabel2 As FormattedLabel
    Friend WithEvents btnImportData As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents FlowLayoutPanel8 As FlowLayoutPanel

End Class
End Namespace
