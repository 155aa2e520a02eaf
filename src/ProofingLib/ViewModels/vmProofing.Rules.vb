Option Compare Text

Imports QuaveVan.ProofingLib.Models
Imports QuaveVan.ProofingLib.Other

Namespace ProofingLib.ViewModels
    Partial Public Class vmProofing

        ''' <summary>
        ''' Rule ids are the keys for saved state: SetPriorityRuleSelection looks up each rule's Id
        ''' in the saved priority JSON, and a rule whose Id is missing there stops running, so
        ''' renaming an id drops that rule's stored on/off choice.
        ''' </summary>
        Private Id_RuleLayoutStyles As String = "LayoutStyles"
        Private Id_RuleSlideTransitions As String = "SlideTransitions"

        ''' <summary>
        ''' Adds a rule that runs by default. Its settings rows are those whose RuleName is its Id, so
        ''' HasConfig follows from them.
        ''' </summary>
        Private Sub AddRule(category As RuleCategory, id As String, name As String, sortName As String, tooltip As String, finder As Action(Of Object), Optional resultGroupName As String = Nothing)
            ' HasConfig is computed once, when the rule is added, so Configurations must already
            ' be built by LoadDefaultConfigValues before the categories are created; if it is
            ' still Nothing, the rule shows no settings. Under Option Compare Text, the RuleName
            ' match ignores case. A rule given no resultGroupName reports into the quickFix group.
            ' RunRule starts True, but SetPriorityRuleSelection may later overwrite it from saved
            ' settings.
            category.Items.Add(New RuleItem With {.Id = id, .Name = name, .ResultGroupName = If(resultGroupName, quickFix), .SortName = sortName, .Tooltip = tooltip,
                                                  .Priority = Priority.Level1, .AutoFix = False, .RunRule = True,
                                                  .FindingCommand = New ActionCommand(finder),
                                                  .HasConfig = Configurations IsNot Nothing AndAlso Configurations.Any(Function(c) c.RuleName = id), .Parent = category})
        End Sub

        ''' <summary>
        ''' Each Rules_ builder creates one category and fills it in display order. The caller
        ''' supplies the visible name and the category's sort key, while the category Id is fixed
        ''' here. The result is a RuleCategory typed as Object.
        ''' </summary>
        Public Function Rules_LinesOutlines(categoryName As String, sortName As String) As Object
            Dim category As New RuleCategory() With {.Id = "LinesOutlines", .SortName = sortName, .Name = categoryName}
            ' Within a category, rule sort names step by 100, which leaves room for a new rule
            ' between two others, such as 150 between Lines and Line arrows.
            AddRule(category, Id_RuleLines, "Lines", "100", "Finds lines and connectors whose dash style or weight is not the one in the settings", AddressOf Find_ShapeLine)
            AddRule(category, Id_RuleLineArrows, "Line arrows", "200", "Finds arrowheads whose type or size is not the one in the settings", AddressOf Find_ShapeLineArrow)
            AddRule(category, Id_RuleBorders, "Shape outlines", "300", "Finds shape outlines whose dash style or weight is not the one in the settings", AddressOf Find_ShapeBorder)
            AddRule(category, Id_RuleTableBorders, "Table borders", "400", "Finds table cell borders whose dash style or weight is not the one in the settings", AddressOf Find_TableBorder)
            Return category
        End Function

        ''' <summary>
        ''' This category holds four rules, and the slide-transition rule uses the id declared at
        ''' the top of this file.
        ''' </summary>
        Public Function Rules_LayoutTransitions(categoryName As String, sortName As String) As Object
            Dim category As New RuleCategory() With {.Id = "LayoutTransitions", .SortName = sortName, .Name = categoryName}
            AddRule(category, Id_RuleShapesOutsideBoundary, "Shapes outside boundary", "100", "Finds shapes reaching past the slide or the No Fly Zone (Settings)", AddressOf Find_ColorPaletteConformity)
            AddRule(category, Id_ShapeAlignment, "Shape misalignment", "200", "Finds shape edges that nearly, but not exactly, line up with another shape's edge", AddressOf Find_ShapeAlignment)
            AddRule(category, Id_RuleShapeCorners, "Rounded corners", "300", "Finds rounded rectangles whose corner radius is not the one in the settings", AddressOf Find_ShapeCornerRadius)
            AddRule(category, Id_RuleSlideTransitions, "Slide transitions", "400", "Finds slides with a transition effect", AddressOf Find_SlideTransition)
            Return category
        End Function

        Public Function Rules_PunctuationLanguage(categoryName As String, sortName As String) As Object
            Dim category As New RuleCategory() With {.Id = "PunctuationLanguage", .SortName = sortName, .Name = categoryName}
            AddRule(category, Id_RuleSlideProofingLanguage, "Proofing language", "100", "Finds text whose proofing language is not the presentation text language", AddressOf Find_SlideProofingLanguage)
            ' These three rules share the Find_TextSpacing finder and report into quickFixNoUndo
            ' instead of the default quickFix group.
            AddRule(category, Id_SlashSpacing, "Slash spacing", "200", "Finds slashes between words spaced otherwise than the settings say", AddressOf Find_TextSpacing, quickFixNoUndo)
            AddRule(category, Id_SentenceSpacing, "Sentence spacing", "300", "Finds sentences separated by another number of spaces than the settings say", AddressOf Find_TextSpacing, quickFixNoUndo)
            AddRule(category, Id_ColonSpacing, "Colon spacing between numbers", "400", "Finds colons between numbers spaced otherwise than the settings say", AddressOf Find_TextSpacing, quickFixNoUndo)
            AddRule(category, Id_FullStopBullet, "Full stop at end of bullet points", "500", "Finds bullet points with, or without, a full stop at the end, as the settings say", AddressOf Find_BulletsFullStop)
            Return category
        End Function

        ''' <summary>
        ''' Margin defaults are preset names, not lengths: Normal for shapes and titles, and Narrow
        ''' for table cells.
        ''' </summary>
        Public Function Rules_MarginsBulletsIndents(categoryName As String, sortName As String) As Object
            Dim category As New RuleCategory() With {.Id = "MarginsBulletsIndents", .SortName = sortName, .Name = categoryName}
            AddRule(category, Id_RuleShapeMargins, "Shape margins", "100", "Finds shapes and text boxes whose text margins are not the preset in the settings", AddressOf Find_ColorPaletteConformity)
            AddRule(category, Id_RuleShapeTitleMargins, "Title margins", "200", "Finds slide titles whose text margins are not the preset in the settings", AddressOf Find_ColorPaletteConformity)
            AddRule(category, Id_RuleCellMargins, "Table cell margins", "300", "Finds table cells whose text margins are not the preset in the settings", AddressOf Find_ColorPaletteConformity)
            ' With the default settings of 100 and 150, the tooltip's range keeps a bullet at 120
            ' percent of its text size and reports one at 160 percent.
            AddRule(category, Id_RuleBulletSize, "Bullet size", "400", "Finds bullets outside the min/max size (percent of the text size)", AddressOf Find_ShapeBulletSize)
            ' The indent targets start as point defaults converted to cm or inches, and are
            ' replaced by the slide master's indents when ImportSlideMasterDefaults reads them.
            AddRule(category, Id_RuleIndents, "Indents", "500", "Finds bullet and number indents that are not the ones in the settings", AddressOf Find_ShapeIndents)
            Return category
        End Function

        Public Function Rules_FileSize(categoryName As String, sortName As String) As Object
            Dim category As New RuleCategory() With {.Id = "FileSize", .SortName = sortName, .Name = categoryName}
            ' This is the only rule in its category, and the only rule here that reports into the
            ' investigate group rather than quickFix or quickFixNoUndo.
            AddRule(category, Id_RuleLargeImages, "Large images", "100", "Finds pictures whose image is larger than the size in the settings", AddressOf Find_LargeImages, investigate)
            Return category
        End Function
    End Class
End Namespace
