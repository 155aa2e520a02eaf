' Declares the agenda feature's contract. IAgenda gathers the cover and divider style and colour
' settings, the text and layout settings, the slide-creation switches and the commands for editing
' agenda lines. Two enums name the default colour slots and the kinds of divider. The interface
' holds no code, so behaviour, call order and shared state all belong to its implementers; it
' fixes member signatures and the defaults of optional arguments.
Imports System.Runtime.InteropServices
Imports QuaveVan.Features.Colors.ColorExtensions
Imports QuaveVan.AgendaControl

Namespace Features
<ComVisible(False)> _
Public Enum DefaultItem
    ''' <summary>
    ''' Font and fill slots each come as a primary and secondary pair, matching the four ColorDef
    ''' properties kept for the cover and for the divider below.
    ''' </summary>
    PrimaryFont = 0
    SecondaryFont = 1
    PrimaryFill = 2
    SecondaryFill = 3
End Enum

<ComVisible(False)> _
Public Enum DividerType
    ''' <summary>
    ''' None is 0, so a DividerType field that was never set means no divider.
    ''' </summary>
    None = 0
    RepeatAgenda = 1
    SingleItem = 2
End Enum

Public Interface IAgenda

#Region "COLOURS"
    Property CoverStyleName As String
    Property DividerStyleName As String
    Property CoverCustomLayoutName As String
    Property CoverSlideMasterName As String
    Property DividerCustomLayoutName As String
    Property DividerSlideMasterName As String
    Property StyleGenerateAll As Boolean
    Property PrimaryFontColorCover As ColorDef
    Property SecondaryFontColorCover As ColorDef
    Property SecondaryFillColorCover As ColorDef
    Property PrimaryFillColorCover As ColorDef
    Property PrimaryFontColorDivider As ColorDef
    Property SecondaryFontColorDivider As ColorDef
    Property PrimaryFillColorDivider As ColorDef
    Property SecondaryFillColorDivider As ColorDef
#End Region 'COLOURS

#Region "SETTINGS"
    Property FontSize As Single
    Property FontSizeAutofit As Boolean
    Property SpacingBetweenLines As Single
    ''' <summary>
    ''' Read-only through the interface, so callers can query slide-number display here but cannot
    ''' set it.
    ''' </summary>
    ReadOnly Property SlideNumbersChecked As Boolean
    Property PresentersChecked As Boolean
    Property TimeSlotsChecked As Boolean
    Property ShowIndexNumbersField As Boolean

#End Region 'SETTINGS

#Region "SLIDES"
    Property CreateCoverSlide As Boolean
    Property CreateDividerSlides As Boolean
    Property CoverSameAsDivider As Boolean
    Property DividerSlideStyleType As AgendaStyleThumbnail.StyleType
    Property RefreshCoverSlides As Boolean
    Property RefreshDividerSlides As Boolean
    Property LinkCover As Boolean
    Property ShowSlideTitle As Boolean
    Property AgendaTitleText As String
    Property AgendaTitleUseAgendaItems As Boolean

#End Region 'SLIDES

#Region "AGENDALINES"
    Property Level1 As AgendaControl.LevelFormat
    Property Separator As String
    Property StartNumbering As Integer
    Property CollapseRows As Boolean
    Property AgendaContentAllJson As String
    Property AgendaConfigJson As String
    Property CreateSections As Agenda.SectionAction


    ''' <summary>
    ''' Every argument is optional: a bare call passes Nothing as the line, asks for focus, uses
    ''' insertion index -1 and updates the screen layout.
    ''' </summary>
    Sub AddNewLine(Optional ByVal newline As AgendaLine = Nothing, Optional ByVal requireFocus As Boolean = True, Optional ByVal insertionIndex As Integer = -1, Optional ByVal updateScreenLayout As Boolean = True)
    Function Copy(ByVal current As AgendaLine) As Boolean
    Function ImportFromText(ByVal current As AgendaLine, Optional ByVal pastedText As String = "", Optional ByVal populateLines As Boolean = True, Optional addNewLineFirst As Boolean = True) As String
    Sub NavigateRow(down As Boolean, setFocus As Boolean)


    Sub AutoIndex()
    Sub MoveUp()
    Sub MoveDown()
    Sub Promote()
    Sub Demote()

    Sub Initialise(ByVal agenda As Agenda)
    Sub Build(createMode As Boolean)
    Sub Delete_Line(ByVal current As AgendaLine, Optional ByVal bDeleteSlides As Boolean = False)
    ''' <summary>
    ''' The parameters match the Windows Forms DragEventHandler signature, so an implementation can
    ''' be attached straight to a control's DragDrop event.
    ''' </summary>
    Sub Drag_Drop(sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
    Sub UpdateItemStatus(ByVal current As AgendaLine, removeSelectedItemsHighlighted As Boolean, Optional ByVal status As AgendaLine.Status = AgendaLine.Status.Inactive)
    Sub SelectRows(ByVal line As AgendaLine)
    Function SelectedRowsDelete(ByVal showPrompt As Boolean) As Boolean
    Sub ExtendSelection(ByVal key As System.Windows.Forms.Keys)
    Sub SetParent(ByVal parent As System.Windows.Forms.Form)


    Sub UpdateSectionInfo(itemIndex As Integer, SectionID As String, slideID As Integer)
    Sub SyncChanges(ByVal syncUp As Boolean)

#End Region 'AGENDALINES


End Interface
End Namespace
