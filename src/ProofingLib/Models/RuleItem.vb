' Models one proofing rule as a bindable object whose setters mostly raise change notifications
' through the BaseModel OnPropertyChanged, and each instance takes a sequential number from a
' shared counter when constructed. The rule's check and fix work lives in stored ICommand objects:
' reading FindingCommand, the default CheckCommand or FixingCommand executes the stored command
' and then returns it. PopulateFindings runs the check command only when RunRule is set. Findings,
' commands and the parent link are marked JsonIgnore, so JSON output carries the rule's settings
' but not its results or wiring. Option Compare Text makes string comparisons in this file
' case-insensitive, including the PropertyName test.
Option Compare Text
Imports Newtonsoft.Json
Namespace ProofingLib.Models
    <System.Runtime.InteropServices.ComVisible(False)> Public Class RuleItem
        Inherits BaseModel
        ''' <summary>
        ''' Shared by every RuleItem and holding the last number handed out, so numbering is global
        ''' rather than per category.
        ''' </summary>
        Private Shared NextRuleNumber As Integer
        Private _RuleNumber As Integer
        Public ReadOnly Property RuleNumber As Integer
            Get
                Return _RuleNumber
            End Get
        End Property

        ''' <summary>
        ''' Increments the shared counter before copying it, so the first rule after a reset gets 1;
        ''' after ResetRuleNumber, three constructions give 1, 2 and 3.
        ''' </summary>
        Public Sub New()
            NextRuleNumber = NextRuleNumber + 1
            _RuleNumber = NextRuleNumber
        End Sub
        ''' <summary>
        ''' Only sets the counter back to zero, so numbers already assigned to existing rules stay
        ''' as they were and may repeat in rules built afterwards.
        ''' </summary>
        Public Shared Sub ResetRuleNumber()
            NextRuleNumber = 0
        End Sub


        Private _autoFix As Boolean
        Public Property AutoFix() As Boolean
            Get
                Return _autoFix
            End Get
            Set(ByVal value As Boolean)
                _autoFix = value
                OnPropertyChanged("AutoFix")
            End Set
        End Property

        Private _configurable As Boolean
        Public Property Configurable() As Boolean
            Get
                Return _configurable
            End Get
            Set(ByVal value As Boolean)
                _configurable = value
                OnPropertyChanged("Configurable")
            End Set
        End Property

        Private _resultGroupName As String
        Public Property ResultGroupName() As String
            Get
                Return _resultGroupName
            End Get
            Set(ByVal value As String)
                _resultGroupName = value
                OnPropertyChanged("ResultGroupName")
            End Set
        End Property

        ''' <summary>
        ''' Starts as True, while the other flags in this class start as False.
        ''' </summary>
        Private _allowFixAll As Boolean = True
        Public Property AllowFixAll() As Boolean
            Get
                Return _allowFixAll
            End Get
            Set(ByVal value As Boolean)
                _allowFixAll = value
                OnPropertyChanged("AllowFixAll")
            End Set
        End Property

        Private _run As Boolean
        Public Property RunRule() As Boolean
            Get
                Return _run
            End Get
            Set(ByVal value As Boolean)
                _run = value
                OnPropertyChanged("RunRule")
            End Set
        End Property

        Private _HasConfig As Boolean
        Public Property HasConfig() As Boolean
            Get
                Return _HasConfig
            End Get
            Set(ByVal value As Boolean)
                _HasConfig = value
            End Set
        End Property

        <System.Runtime.InteropServices.ComVisible(False)>
        Public Enum RuleItemType
            Slide
            SlideDesign
            Presentation
        End Enum
        ''' <summary>
        ''' A new rule counts as a slide-level rule until this is set.
        ''' </summary>
        Private _RuleItemType As RuleItemType = RuleItemType.Slide
        Public Property RuleItemItemType() As RuleItemType
            Get
                Return _RuleItemType
            End Get
            Set(ByVal value As RuleItemType)
                _RuleItemType = value
                OnPropertyChanged("RuleItemItemType")
            End Set
        End Property

        Private _priority As Priority
        Public Property Priority() As Priority
            Get
                Return _priority
            End Get
            Set(ByVal value As Priority)
                _priority = value
                OnPropertyChanged("Priority")
            End Set
        End Property
        <JsonIgnore()> Public Property Parent As RuleCategory
        Public Property RuleVariant As RuleVariant

        ''' <summary>
        ''' Starts as an empty category so callers can read findings before any check has run; it
        ''' becomes Nothing only if the setter assigns Nothing.
        ''' </summary>
        Private _Findings As New FindingCategory
        <JsonIgnore()> Public Property Findings As FindingCategory
            Get
                Return _Findings
            End Get
            Set(value As FindingCategory)
                _Findings = value
            End Set
        End Property

        Private _FindingsItems As New List(Of FindingItem)
        <JsonIgnore()> Public Property FindingsItems As List(Of FindingItem)
            Get
                Return _FindingsItems
            End Get
            Set(value As List(Of FindingItem))
                _FindingsItems = value
            End Set
        End Property

        ''' <summary>
        ''' Backs both FindingCommand and the default CheckCommand property, so setting either one
        ''' replaces the check command for both.
        ''' </summary>
        Private _CheckCommand As System.Windows.Input.ICommand
        ''' <summary>
        ''' Each read executes the check command with a Nothing parameter before returning it, so a
        ''' binding or any other read of this property starts a check run.
        ''' </summary>
        <JsonIgnore()> Public Property FindingCommand As System.Windows.Input.ICommand
            Get
                If _CheckCommand IsNot Nothing Then
                    _CheckCommand.Execute(Nothing)
                    Return _CheckCommand
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal Value As System.Windows.Input.ICommand)
                _CheckCommand = Value
            End Set
        End Property
        ''' <summary>
        ''' As the default property, rule(rs) executes the check command with the given RuleSlides
        ''' and then returns it; it yields Nothing when no command is stored.
        ''' </summary>
        <JsonIgnore()> Default Public Property CheckCommand(rs As RuleSlides) As System.Windows.Input.ICommand
            Get
                If _CheckCommand IsNot Nothing Then
                    _CheckCommand.Execute(rs)
                    Return _CheckCommand
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal Value As System.Windows.Input.ICommand)
                _CheckCommand = Value
            End Set
        End Property
        Private Sub UpdateParent()
            If Parent IsNot Nothing Then
                Parent.SyncCheckbox()
            End If
        End Sub

        Private _FixingCommand As System.Windows.Input.ICommand
        ''' <summary>
        ''' Holds a separate command from the check command; reading FixingCommand(rs) executes the
        ''' fix with rs and returns the command.
        ''' </summary>
        <JsonIgnore()> Public Property FixingCommand(rs As RuleSlides) As System.Windows.Input.ICommand
            Get
                If _FixingCommand IsNot Nothing Then
                    _FixingCommand.Execute(rs)
                    Return _FixingCommand
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal Value As System.Windows.Input.ICommand)
                _FixingCommand = Value
            End Set
        End Property

        ''' <summary>
        ''' Unlike the property getters, this also respects RunRule and returns nothing, so a
        ''' disabled rule or one with no command is skipped silently.
        ''' </summary>
        Public Sub PopulateFindings(rs As RuleSlides)
            If RunRule AndAlso _CheckCommand IsNot Nothing Then
                _CheckCommand.Execute(rs)
            End If
        End Sub
        Private Sub RuleItem_PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs) Handles Me.PropertyChanged
            If e.PropertyName = "AutoFix" Then
                Dim x = TryCast(sender, RuleItem)
                Dim y = x.AutoFix
            End If
        End Sub

    End Class

End Namespace
