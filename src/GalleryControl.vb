' A COM-visible WinForms user control for a PowerPoint gallery pane, holding the PowerPoint
' application and ribbon references through NetOffice. The constructor builds the child controls,
' applies the saved icons-only setting and the corporate gallery mode, sets up tooltips and sizes
' the icons, logging any failure instead of throwing. Option Compare Text makes every string
' comparison in this file case-insensitive, including the filename check in PinCount.
Option Compare Text

Imports QuaveVan.CommonBL

<System.Runtime.InteropServices.ComVisible(True), System.Runtime.InteropServices.ProgId("QuaveVan.GalleryControl")>
Partial Public Class GalleryControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' ScreenInfo is built with this control as its argument, and WithEvents lets this class handle
    ''' its events.
    ''' </summary>
    Private WithEvents ScreenInfo As ScreenInfo = New ScreenInfo(Me)

    ''' <summary>
    ''' These flags are strings, not Booleans: CStr(False) gives "False" and CStr(True) gives
    ''' "True".
    ''' </summary>
    Private encryptCacheContents As String = CStr(False)
    Private encryptCacheFile As String = CStr(True)
    Private _application As NetOffice.PowerPointApi.Application
    Private _ribbon As NetOffice.OfficeApi.IRibbonUI

    Private dataReloadInProgress As Boolean = False
    Private sortAndFilterInProgress As Boolean = False
    Private galleryPaneInitiated As Boolean = False
    Private _showNotification As Boolean = False
    Private initialised As Boolean = False
    Private initialisedSecondTime As Boolean = False

    Private lastFilterText As String = ""
    ''' <summary>
    ''' Dim at class level declares a private field, the same as the Private members around it.
    ''' </summary>
    Dim ListViewItemsFiltered As New List(Of ListViewItem)
    Private bulkProcessing As Boolean = False

    Public WithEvents tbSearch As System.Windows.Forms.ComboBox
    Friend WithEvents ManageShapes As System.Windows.Forms.Button
    Friend WithEvents lblFilter As System.Windows.Forms.Label
    Friend WithEvents btFavouriteSort As System.Windows.Forms.Button
    Friend WithEvents btOldestSort As System.Windows.Forms.Button
    Friend WithEvents cbShapes As System.Windows.Forms.CheckBox
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ddLayout As System.Windows.Forms.ComboBox
    Friend WithEvents lblGallery As System.Windows.Forms.Label
    Friend WithEvents cbPersonal As System.Windows.Forms.CheckBox
    Friend WithEvents cbCorporate As System.Windows.Forms.CheckBox
    Friend WithEvents Separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MoveToCorp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents copyToCorporate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents moveToCorporate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ddCorpShapes As System.Windows.Forms.ComboBox
    Friend WithEvents BtnSelectGallery As System.Windows.Forms.Button
    Friend WithEvents BtnDownloadValviLorGalleries As System.Windows.Forms.Button
    Friend WithEvents cbSlides As System.Windows.Forms.CheckBox
    Friend WithEvents MenuPasteSourceFormat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pbX As System.Windows.Forms.PictureBox
    Public WithEvents ShapeGallery As System.Windows.Forms.ListView
    Friend WithEvents cbUseSourceFormatting As System.Windows.Forms.CheckBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents pbNotification As System.Windows.Forms.PictureBox
    Friend WithEvents BackgroundWorkerCheckGalleryUpdates As System.ComponentModel.BackgroundWorker
    Friend WithEvents MenuPin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents IconSizeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AutoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SmallToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MediumToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LargeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExtraLargeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChkIconsOnly As System.Windows.Forms.CheckBox
    Friend WithEvents SelectLibraryFlowPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip

    Public Shared Event AllDownloadsCompleted As EventHandler

    ''' <summary>
    ''' Counts only the leading run of taskShapes whose Filename matches the favourites file,
    ''' stopping at the first mismatch. For example, [favourite, favourite, other, favourite] gives
    ''' 2, not 3. An empty array has an upper bound one below its lower bound, so the loop never
    ''' runs and the result is 0.
    ''' </summary>
    Protected Friend Shared ReadOnly Property PinCount As Integer
        Get
            Dim count As Integer = 0
            For i As Integer = CommonBL.taskShapes.GetLowerBound(0) To CommonBL.taskShapes.GetUpperBound(0)
                If CommonBL.taskShapes(i).Filename <> CommonBL.favoriteGalleryPathPPTFile Then
                    Exit For
                End If
                count += 1
            Next
            ' Assigning to the property name sets the value that the getter returns.
            PinCount = count
        End Get
    End Property

    ''' <summary>
    ''' InitializeComponent must run first so that ChkIconsOnly and the other controls exist before
    ''' they are set. Errors are logged and swallowed, so the control is still created even when
    ''' setup fails.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Try
            ChkIconsOnly.Checked = My.Settings.GalleryPPPIconsOnly
            SetCorporateGalleryMode()
            InitialiseAndFixToolTipsBug()
            SetIconsSize(True)
        Catch ex As System.IO.DirectoryNotFoundException
            ' A missing data folder is logged with a fixed message rather than the exception text.
            CommonBL.SaveLog("ERROR", LogType.LogError, "Your application data folder cannot be found", False)
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.GalleryTools, ex.ToString(), False)
        End Try
    End Sub

    Protected Overrides ReadOnly Property CreateParams As System.Windows.Forms.CreateParams
        Get
            Dim cp As System.Windows.Forms.CreateParams = MyBase.CreateParams
            ' &H2000000 is the Win32 WS_EX_COMPOSITED style, which paints the control and its
            ' children together with double buffering to cut down flicker.
            cp.ExStyle = cp.ExStyle Or &H2000000
            Return cp
        End Get
    End Property

    ''' <summary>
    ''' Stores the PowerPoint application and ribbon for this control's later calls; it only saves
    ''' the references and makes no calls of its own.
    ''' </summary>
    Protected Friend Sub SetContext(application As NetOffice.PowerPointApi.Application, ribbon As NetOffice.OfficeApi.IRibbonUI)
        _application = application
        _ribbon = ribbon
    End Sub

End Class
