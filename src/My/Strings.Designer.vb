Option Strict On
Option Explicit On


Namespace My
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Strings
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("QuaveVan.Strings", GetType(Strings).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Public Shared ReadOnly Property BuildTabShapeSnapping() As String
            Get
                Return ResourceManager.GetString("BuildTabShapeSnapping", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property ButtonChangeShortcut() As String
            Get
                Return ResourceManager.GetString("ButtonChangeShortcut", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property ButtonClose() As String
            Get
                Return ResourceManager.GetString("ButtonClose", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property ButtonDontShow() As String
            Get
                Return ResourceManager.GetString("ButtonDontShow", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property ButtonGotoSettings() As String
            Get
                Return ResourceManager.GetString("ButtonGotoSettings", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property ButtonOK() As String
            Get
                Return ResourceManager.GetString("ButtonOK", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property ButtonTryShortcut() As String
            Get
                Return ResourceManager.GetString("ButtonTryShortcut", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property ChangeLanguage() As String
            Get
                Return ResourceManager.GetString("ChangeLanguage", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property DontShowAgain() As String
            Get
                Return ResourceManager.GetString("DontShowAgain", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property ExplainColorToolbarSize() As String
            Get
                Return ResourceManager.GetString("ExplainColorToolbarSize", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property ExplainGuides() As String
            Get
                Return ResourceManager.GetString("ExplainGuides", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property ExplainHarveyBall() As String
            Get
                Return ResourceManager.GetString("ExplainHarveyBall", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property ExplainNFZ() As String
            Get
                Return ResourceManager.GetString("ExplainNFZ", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property ExplainNudge() As String
            Get
                Return ResourceManager.GetString("ExplainNudge", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property ExplainSetPosition() As String
            Get
                Return ResourceManager.GetString("ExplainSetPosition", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property ExplainStatusIndicator() As String
            Get
                Return ResourceManager.GetString("ExplainStatusIndicator", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property GuideChangesTemp() As String
            Get
                Return ResourceManager.GetString("GuideChangesTemp", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property JoinShapesError() As String
            Get
                Return ResourceManager.GetString("JoinShapesError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property ResetDontShowAgain() As String
            Get
                Return ResourceManager.GetString("ResetDontShowAgain", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property ShapeToolbarResizeExplain() As String
            Get
                Return ResourceManager.GetString("ShapeToolbarResizeExplain", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property ShortcutKeyTitle() As String
            Get
                Return ResourceManager.GetString("ShortcutKeyTitle", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property ShortcutsAddIxraTraFootnote() As String
            Get
                Return ResourceManager.GetString("ShortcutsAddIxraTraFootnote", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property SlideElementCannotUpdate() As String
            Get
                Return ResourceManager.GetString("SlideElementCannotUpdate", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property SlideElementFactoryDefaultRestored() As String
            Get
                Return ResourceManager.GetString("SlideElementFactoryDefaultRestored", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property SlideElementFirstUse() As String
            Get
                Return ResourceManager.GetString("SlideElementFirstUse", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property SlideElementProgressBarTooltip() As String
            Get
                Return ResourceManager.GetString("SlideElementProgressBarTooltip", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property SlideElementReapplyFormat() As String
            Get
                Return ResourceManager.GetString("SlideElementReapplyFormat", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property SlideElementSelectShape() As String
            Get
                Return ResourceManager.GetString("SlideElementSelectShape", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property SlideElementSelectSimpleShape() As String
            Get
                Return ResourceManager.GetString("SlideElementSelectSimpleShape", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property SlideElementStickyFYI() As String
            Get
                Return ResourceManager.GetString("SlideElementStickyFYI", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property SlideElementUpdate() As String
            Get
                Return ResourceManager.GetString("SlideElementUpdate", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property SlideElementUpdated() As String
            Get
                Return ResourceManager.GetString("SlideElementUpdated", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property TableDecontructLines() As String
            Get
                Return ResourceManager.GetString("TableDecontructLines", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
