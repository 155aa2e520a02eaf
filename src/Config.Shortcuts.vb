Option Compare Text

Partial Friend Class Config

    ''' <summary>
    ''' The IxraTra key set is the McKinsey set under its other name; both read and write the same
    ''' setting.
    ''' </summary>
    Protected Friend Shared Property IxraTraKeys As Boolean
        Get
            Return McKinseyKeys
        End Get
        Set(value As Boolean)
            McKinseyKeys = value
        End Set
    End Property

    ''' <summary>
    ''' The Cydafen key set is the Bain set under its other name.
    ''' </summary>
    Protected Friend Shared Property CydafenKeys As Boolean
        Get
            Return BainKeys
        End Get
        Set(value As Boolean)
            BainKeys = value
        End Set
    End Property

    ''' <summary>
    ''' The radio buttons of the two key sets, under the names the reset and save code use.
    ''' </summary>
    Friend ReadOnly Property RbValvarenShortcuts As RadioButton
        Get
            Return RbMckShortcuts
        End Get
    End Property

    Friend ReadOnly Property RbCydafenShortcuts As RadioButton
        Get
            Return RbBainShortcuts
        End Get
    End Property

    ''' <summary>
    ''' False while settings are reset, so switching the key sets asks nothing.
    ''' </summary>
    Private showMsg As Boolean = True

    ''' <summary>
    ''' -1 while the "Keyboard Shortcuts" page is left out of the page list (pages after it move up
    ''' one), else 0.
    ''' </summary>
    Private keyboardShortcutsItemOffset As Integer = 0

End Class
