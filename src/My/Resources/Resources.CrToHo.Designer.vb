Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    Partial Friend Module Resources
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CreateSummarySlidesFromSelectedLeadins() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CreateSummarySlidesFromSelectedLeadins", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CreateSummarySlidesFromSelectedLeadins32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CreateSummarySlidesFromSelectedLeadins32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Cross() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cross", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CustomFormat() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CustomFormat", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CustomMarginsDialog16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CustomMarginsDialog16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CustomMarginsDialog24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CustomMarginsDialog24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CustomMarginsDialog32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CustomMarginsDialog32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CycleAccentColor16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CycleAccentColor16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CycleAccentColor24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CycleAccentColor24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CycleAccentColor32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CycleAccentColor32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DefaultFormat() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DefaultFormat", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property DefaultShapesJson() As String
            Get
                Return ResourceManager.GetString("DefaultShapesJson", resourceCulture)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DeleteStickyNote16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DeleteStickyNote16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DeleteStickyNote32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DeleteStickyNote32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DeleteText() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DeleteText", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DeleteTextOld() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DeleteTextOld", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DoubleArrow16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DoubleArrow16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DoubleArrow24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DoubleArrow24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DoubleArrow32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DoubleArrow32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property EquallyDistribute() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("EquallyDistribute", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ExportPdf() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ExportPdf", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ExportShapesTabularTextToExcel() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ExportShapesTabularTextToExcel", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ExpressFormat() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ExpressFormat", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property eyedropper() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("eyedropper", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property eyeDropperCur() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("eyeDropperCur", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Fill() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Fill", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FillBottom16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FillBottom16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FillBottom24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FillBottom24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FillBottom32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FillBottom32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FillLeft16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FillLeft16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FillLeft24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FillLeft24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FillLeft32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FillLeft32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FillRight16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FillRight16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FillRight24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FillRight24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FillRight32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FillRight32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FillTop16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FillTop16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FillTop24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FillTop24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FillTop32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FillTop32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FindNextStickyNote16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FindNextStickyNote16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FindNextStickyNote32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FindNextStickyNote32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FindPreviousStickyNote16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FindPreviousStickyNote16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FindPreviousStickyNote32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FindPreviousStickyNote32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FlipHorizontal() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FlipHorizontal", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FlipImage16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FlipImage16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FlipVertical() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FlipVertical", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FontColor() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FontColor", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FontSizeDecrease() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FontSizeDecrease", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FontSizeIncrease() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FontSizeIncrease", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property FormatPainter() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("FormatPainter", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FormatPainter16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FormatPainter16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FormatPainterShapeType16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FormatPainterShapeType16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FormatPainterText16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FormatPainterText16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FormatTitle32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FormatTitle32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property greyscale() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("greyscale", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property group() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("group", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GroupColumns() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GroupColumns", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GroupColumns16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GroupColumns16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GroupColumns24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GroupColumns24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GroupColumns32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GroupColumns32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GroupRows() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GroupRows", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GroupRows16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GroupRows16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GroupRows24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GroupRows24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GroupRows32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GroupRows32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property GuidesDefaultConfig() As String
            Get
                Return ResourceManager.GetString("GuidesDefaultConfig", resourceCulture)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property hammericon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("hammericon", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HandDrawnCircleGreen16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HandDrawnCircleGreen16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HandDrawnCircleGreen24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HandDrawnCircleGreen24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HandDrawnCircleGreen32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HandDrawnCircleGreen32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HandDrawnCircleOrange16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HandDrawnCircleOrange16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HandDrawnCircleOrange24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HandDrawnCircleOrange24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HandDrawnCircleOrange32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HandDrawnCircleOrange32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HandDrawnCircleRed16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HandDrawnCircleRed16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HandDrawnCircleRed24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HandDrawnCircleRed24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HandDrawnCircleRed32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HandDrawnCircleRed32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HandDrawnCircleYellow16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HandDrawnCircleYellow16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HandDrawnCircleYellow24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HandDrawnCircleYellow24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HandDrawnCircleYellow32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HandDrawnCircleYellow32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HarveyBall00() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HarveyBall00", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HarveyBall00_old() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HarveyBall00_old", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HarveyBall100() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HarveyBall100", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HarveyBall100_old() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HarveyBall100_old", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HarveyBall25() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HarveyBall25", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HarveyBall25_old() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HarveyBall25_old", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HarveyBall25mirror() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HarveyBall25mirror", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HarveyBall50() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HarveyBall50", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HarveyBall50_old() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HarveyBall50_old", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HarveyBall50bottom() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HarveyBall50bottom", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HarveyBall50mirror() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HarveyBall50mirror", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HarveyBall50top() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HarveyBall50top", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HarveyBall75() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HarveyBall75", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HarveyBall75_old() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HarveyBall75_old", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HarveyBall75mirror() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HarveyBall75mirror", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HarveyBallCustom() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HarveyBallCustom", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HarveyBallCustom_old() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HarveyBallCustom_old", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HarveyBallImg00() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HarveyBallImg00", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HarveyBallImg100() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HarveyBallImg100", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HarveyBallImg25() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HarveyBallImg25", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HarveyBallImg25mirror() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HarveyBallImg25mirror", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HarveyBallImg50() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HarveyBallImg50", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HarveyBallImg50bottom() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HarveyBallImg50bottom", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HarveyBallImg50mirror() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HarveyBallImg50mirror", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HarveyBallImg50top() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HarveyBallImg50top", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HarveyBallImg75() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HarveyBallImg75", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HarveyBallImg75mirror() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HarveyBallImg75mirror", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HarveyBallImgCustom() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HarveyBallImgCustom", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HarveyBallToggle() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HarveyBallToggle", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property help_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("help_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HorizontalGaps16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HorizontalGaps16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HorizontalGaps24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HorizontalGaps24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HorizontalGaps32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HorizontalGaps32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HorizontalSpacingDecrease16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HorizontalSpacingDecrease16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HorizontalSpacingDecrease24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HorizontalSpacingDecrease24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HorizontalSpacingDecrease32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HorizontalSpacingDecrease32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HorizontalSpacingEqual16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HorizontalSpacingEqual16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
