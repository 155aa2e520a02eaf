Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  用於查詢當地語系化字串等的強型別資源類別。
    '''</summary>
    Partial Friend Module Resources
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeChevron24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeChevron24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeChevron32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeChevron32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeCloudCallout16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeCloudCallout16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeCloudCallout24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeCloudCallout24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeCloudCallout32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeCloudCallout32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeDownArrow16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeDownArrow16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeDownArrow24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeDownArrow24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeDownArrow32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeDownArrow32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeElbowConnector16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeElbowConnector16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeElbowConnector24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeElbowConnector24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeElbowConnector32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeElbowConnector32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeElbowConnectorArrow16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeElbowConnectorArrow16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeElbowConnectorArrow24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeElbowConnectorArrow24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeElbowConnectorArrow32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeElbowConnectorArrow32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeIsoscelesTriangle16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeIsoscelesTriangle16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeIsoscelesTriangle16_old() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeIsoscelesTriangle16_old", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeIsoscelesTriangle24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeIsoscelesTriangle24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeIsoscelesTriangle24_old() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeIsoscelesTriangle24_old", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeIsoscelesTriangle32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeIsoscelesTriangle32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeIsoscelesTriangle32_old() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeIsoscelesTriangle32_old", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeLeftArrow16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeLeftArrow16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeLeftArrow24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeLeftArrow24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeLeftArrow32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeLeftArrow32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeLeftBrace16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeLeftBrace16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeLeftBrace24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeLeftBrace24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeLeftBrace32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeLeftBrace32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeLineCallout216() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeLineCallout216", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeLineCallout224() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeLineCallout224", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeLineCallout232() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeLineCallout232", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeLineCallout316() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeLineCallout316", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeLineCallout324() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeLineCallout324", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeLineCallout332() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeLineCallout332", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeLineCallout416() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeLineCallout416", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeLineCallout424() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeLineCallout424", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeLineCallout432() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeLineCallout432", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeMultiply() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeMultiply", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeOval16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeOval16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeOval24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeOval24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeOval32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeOval32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeOvalCallout16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeOvalCallout16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeOvalCallout24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeOvalCallout24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeOvalCallout32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeOvalCallout32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapePentagon16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapePentagon16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapePentagon24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapePentagon24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapePentagon24_old() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapePentagon24_old", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapePentagon32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapePentagon32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeRectangle16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeRectangle16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeRectangle24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeRectangle24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeRectangle32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeRectangle32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeRectangularCallout16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeRectangularCallout16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeRectangularCallout24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeRectangularCallout24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeRectangularCallout32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeRectangularCallout32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeRightArrow16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeRightArrow16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeRightArrow161() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeRightArrow161", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeRightArrow24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeRightArrow24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeRightArrow32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeRightArrow32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeRightBrace16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeRightBrace16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeRightBrace16_old() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeRightBrace16_old", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeRightBrace24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeRightBrace24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeRightBrace24_old() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeRightBrace24_old", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeRightBrace32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeRightBrace32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeRightBrace32_old() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeRightBrace32_old", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeRightTriangle16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeRightTriangle16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeRightTriangle24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeRightTriangle24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeRightTriangle32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeRightTriangle32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeRoundedRectangle16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeRoundedRectangle16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeRoundedRectangle24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeRoundedRectangle24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeRoundedRectangle32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeRoundedRectangle32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeRoundedRectanglurCallout24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeRoundedRectanglurCallout24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeRoundedRectanglurCallout32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeRoundedRectanglurCallout32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeRoundedRectangularCallout16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeRoundedRectangularCallout16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeRoundedRectangularCallout24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeRoundedRectangularCallout24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeRoundedRectangularCallout32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeRoundedRectangularCallout32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeSlice() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeSlice", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeStar16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeStar16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeStar24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeStar24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeStar32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeStar32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeStraightConnector16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeStraightConnector16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeStraightConnector24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeStraightConnector24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeStraightConnector32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeStraightConnector32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeStraightConnectorArrow16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeStraightConnectorArrow16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeStraightConnectorArrow24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeStraightConnectorArrow24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeStraightConnectorArrow32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeStraightConnectorArrow32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeUpArrow16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeUpArrow16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeUpArrow24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeUpArrow24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property ShapeUpArrow32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ShapeUpArrow32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property shortcuts() As String
            Get
                Return ResourceManager.GetString("shortcuts", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property shortcuts1() As String
            Get
                Return ResourceManager.GetString("shortcuts1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property shortcuts2() As String
            Get
                Return ResourceManager.GetString("shortcuts2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property SlideFlipAll16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SlideFlipAll16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property SlideFlipImage16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SlideFlipImage16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property SlideFlipImageMirror16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SlideFlipImageMirror16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property SlideFlipImageMirror24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SlideFlipImageMirror24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property SlideFlipImageMirror32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SlideFlipImageMirror32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property SlideFlipShapeLocation16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SlideFlipShapeLocation16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property SlideFlipShapeLocation24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SlideFlipShapeLocation24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property SlideFlipShapeLocation32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SlideFlipShapeLocation32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property SlideFlipTextDirection16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SlideFlipTextDirection16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property SlideFlipTextDirection24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SlideFlipTextDirection24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property SlideFlipTextDirection32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SlideFlipTextDirection32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property SlideSingle() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SlideSingle", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property SmartArtResizeShape1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SmartArtResizeShape1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property SmartArtRightToLeft16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SmartArtRightToLeft16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property SmartArtRightToLeft24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SmartArtRightToLeft24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property SmartArtRightToLeft32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SmartArtRightToLeft32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property SplitJoin() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SplitJoin", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property SplitJoin16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SplitJoin16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property SplitJoin24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SplitJoin24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property SplitJoin32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SplitJoin32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property StackHorizontal16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("StackHorizontal16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查詢類似 (內容為圖示) 的 System.Drawing.Bitmap 類型資源。
        '''</summary>
        Friend ReadOnly Property StackHorizontal24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("StackHorizontal24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
