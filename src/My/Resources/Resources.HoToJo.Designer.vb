Option Strict On
Option Explicit On

Imports System

Namespace My.Resources

    Partial Friend Module Resources

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HorizontalSpacingEqual24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HorizontalSpacingEqual24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HorizontalSpacingEqual32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HorizontalSpacingEqual32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HorizontalSpacingIncrease16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HorizontalSpacingIncrease16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HorizontalSpacingIncrease24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HorizontalSpacingIncrease24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HorizontalSpacingIncrease32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HorizontalSpacingIncrease32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IconAdd() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IconAdd", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconalignbottom() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconalignbottom", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconalignbottombold() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconalignbottombold", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconalignbottomorange() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconalignbottomorange", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconaligncenter() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconaligncenter", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconaligncenterbold() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconaligncenterbold", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconalignleft() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconalignleft", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconalignleftbold() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconalignleftbold", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconalignmiddle() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconalignmiddle", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconalignmiddlebold() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconalignmiddlebold", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconalignright() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconalignright", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconalignrightbold() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconalignrightbold", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconaligntop() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconaligntop", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconaligntopbold() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconaligntopbold", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconbringtofront() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconbringtofront", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconbringtofront1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconbringtofront1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconbringtofront16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconbringtofront16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconbringtofront16x161() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconbringtofront16x161", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IconCustomMargins() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IconCustomMargins", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IconDelete() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IconDelete", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconditributehori() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconditributehori", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconditributehoriblack() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconditributehoriblack", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconditributevert() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconditributevert", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconditributevertblack() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconditributevertblack", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IconEdit() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IconEdit", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconexpandhori() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconexpandhori", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconexpandhori16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconexpandhori16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconexpandvert16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconexpandvert16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IconExport() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IconExport", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IconFill() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IconFill", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IconFill1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IconFill1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IconFill10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IconFill10", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IconFill13() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IconFill13", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IconFill8() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IconFill8", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IconFont() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IconFont", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IconFont10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IconFont10", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IconFont13() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IconFont13", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IconFont8() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IconFont8", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IconImport() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IconImport", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IconLocked() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IconLocked", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IconMarginNarrow() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IconMarginNarrow", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IconMarginNone() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IconMarginNone", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IconMarginNormal() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IconMarginNormal", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IconMarginWide() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IconMarginWide", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IconNoFill() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IconNoFill", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IconNoFill1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IconNoFill1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IconNoFill10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IconNoFill10", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IconNoFill13() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IconNoFill13", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IconNoFont() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IconNoFont", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IconNoFont1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IconNoFont1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IconNoFont10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IconNoFont10", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IconNoFont13() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IconNoFont13", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IconNoOutline() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IconNoOutline", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IconNoOutline1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IconNoOutline1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IconNoOutline10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IconNoOutline10", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IconNoOutline13() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IconNoOutline13", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IconOutline() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IconOutline", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IconOutline1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IconOutline1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IconOutline10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IconOutline10", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IconOutline101() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IconOutline101", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IconOutline13() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IconOutline13", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IconOutline131() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IconOutline131", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IconOutline8() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IconOutline8", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IconPalette() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IconPalette", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IconPdf() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IconPdf", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IconPdfMail() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IconPdfMail", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property icons8_plus_key_50() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("icons8_plus_key_50", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconsameheight() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconsameheight", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconsamewidth() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconsamewidth", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconsamewidthheight() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconsamewidthheight", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconsendtoback() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconsendtoback", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconsendtoback1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconsendtoback1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconsendtoback16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconsendtoback16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconsendtoback16x161() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconsendtoback16x161", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IconSeparator() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IconSeparator", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconsetinteractions() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconsetinteractions", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconsetinteractions1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconsetinteractions1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconsetinteractionsblack() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconsetinteractionsblack", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconsqueezehori16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconsqueezehori16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconsqueezevert16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconsqueezevert16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconstackhori() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconstackhori", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconstackhori2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconstackhori2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconstackvert() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconstackvert", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconstackvert2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconstackvert2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconswaphori() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconswaphori", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconswaphori1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconswaphori1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconswaphoriblack() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconswaphoriblack", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconswapvert() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconswapvert", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconswapvert1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconswapvert1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iconswapvertblack() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconswapvertblack", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IconUnlocked() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IconUnlocked", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property idMso2007() As String
            Get
                Return ResourceManager.GetString("idMso2007", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property idMso2010() As String
            Get
                Return ResourceManager.GetString("idMso2010", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property idMso2013() As String
            Get
                Return ResourceManager.GetString("idMso2013", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property idMso2016() As String
            Get
                Return ResourceManager.GetString("idMso2016", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property idMso2019() As String
            Get
                Return ResourceManager.GetString("idMso2019", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property idMsos() As String
            Get
                Return ResourceManager.GetString("idMsos", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property idMsos1() As String
            Get
                Return ResourceManager.GetString("idMsos1", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ImportExcelOrTabularTextToShapes() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ImportExcelOrTabularTextToShapes", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property increase1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("increase1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property InsertColumn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("InsertColumn", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property InsertColumnRight() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("InsertColumnRight", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property InsertRoundedRectangularCallout16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("InsertRoundedRectangularCallout16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property InsertRoundedRectangularCallout24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("InsertRoundedRectangularCallout24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property InsertRoundedRectangularCallout32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("InsertRoundedRectangularCallout32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property InsertRowAbove() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("InsertRowAbove", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property InsertRowBelow() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("InsertRowBelow", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property JotInsertElbowLineDoubleArrow16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("JotInsertElbowLineDoubleArrow16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property JotInsertElbowLineDoubleArrow24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("JotInsertElbowLineDoubleArrow24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property JotInsertElbowLineDoubleArrow32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("JotInsertElbowLineDoubleArrow32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property JotInsertElbowLineNoArrow16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("JotInsertElbowLineNoArrow16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property JotInsertElbowLineNoArrow24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("JotInsertElbowLineNoArrow24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property JotInsertElbowLineNoArrow32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("JotInsertElbowLineNoArrow32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
