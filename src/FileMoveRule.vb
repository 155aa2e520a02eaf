''' <summary>
''' ProcessFiles skips a rule that is Nothing or whose FileName is blank. MergeFunc is read only by
''' the merge action, and the other actions ignore it.
''' </summary>
Friend NotInheritable Class FileMoveRule
    '===================================================================================================
    ' File: FileMoveRule.vb
    '
    ' Purpose:
    '     Defines a single file-conflict management rule used by FileMoveHelper when relocating files
    '     from a legacy folder into a newer folder path.
    '
    ' Responsibilities:
    '     - Represent the file name to evaluate in the legacy folder.
    '     - Capture which FileConflictAction should be applied when a destination file may already exist.
    '     - Supply an optional merge function for merge-based conflict handling.
    '
    ' Notes:
    '     - FileName represents a relative file name within the legacy folder (not a full path).
    '     - Action determines the deterministic conflict resolution strategy to execute.
    '     - MergeFunc is used only when merge behavior is selected.
    '===================================================================================================

    '===================================================================================================
    ' Property: FileName
    ' Purpose:
    '     Identifies the legacy-folder file to evaluate during a folder move operation.
    '
    ' Notes:
    '     - Expected to be a relative file name, such as "example.txt" or "subfolder\config.xml".
    '     - Does not include the legacy folder path.
    '===================================================================================================
    Public Property FileName As String

    '===================================================================================================
    ' Property: Action
    ' Purpose:
    '     Specifies how to resolve conflicts when the destination file already exists.
    '
    ' Notes:
    '     - Drives the deterministic branch selection in FileMoveHelper.
    '===================================================================================================
    Public Property Action As FileConflictAction

    '===================================================================================================
    ' Property: MergeFunc
    ' Purpose:
    '     Provides an optional merge strategy delegate used when Action is merge-based.
    '
    ' Notes:
    '     - Delegate signature is Func(Of String, String, String).
    '     - The first parameter is legacy file content, second is existing/new destination content.
    '     - Return value is the merged output to persist at the destination file path.
    '     - Typically used with FileConflictAction.MergeContentsKeepMergedResultOnly.
    '     - Can be Nothing for non-merge actions.
    '===================================================================================================
    Public Property MergeFunc As Func(Of String, String, String)

    '===================================================================================================
    ' Constructor: FileMoveRule()
    ' Purpose:
    '     Creates an uninitialized rule instance for object-initializer/property assignment scenarios.
    '
    ' Parameters:
    '     None
    '
    ' Returns:
    '     Nothing.
    '
    ' Notes:
    '     - Useful when callers prefer assigning FileName/Action/MergeFunc explicitly.
    '===================================================================================================
    Public Sub New()
    End Sub

    '===================================================================================================
    ' Constructor: FileMoveRule(fileName, action)
    ' Purpose:
    '     Creates a non-merge rule for a file using a specified conflict action.
    '
    ' Parameters:
    '     fileName (String):
    '         Relative legacy file name to process.
    '
    '     action (FileConflictAction):
    '         Conflict resolution strategy.
    '
    ' Returns:
    '     Nothing.
    '===================================================================================================
    Public Sub New(fileName As String, action As FileConflictAction)
        ' MergeFunc stays Nothing here. If Action is MergeContentsKeepMergedResultOnly, the file
        ' is then logged and left in the legacy folder, even when there is no conflict.
        Me.FileName = fileName
        Me.Action = action
    End Sub

    '===================================================================================================
    ' Constructor: FileMoveRule(fileName, action, mergeFunc)
    ' Purpose:
    '     Creates a rule that can merge legacy and destination content when a conflict occurs.
    '
    ' Parameters:
    '     fileName (String):
    '         Relative legacy file name to process.
    '
    '     action (FileConflictAction):
    '         Conflict resolution strategy.
    '
    '     mergeFunc (Func(Of String, String, String)):
    '         Optional merge strategy with signature (sourceContent, existingDestinationContent).
    '
    ' Returns:
    '     Nothing.
    '===================================================================================================
    Public Sub New(fileName As String, action As FileConflictAction, mergeFunc As Func(Of String, String, String))
        ' The delegate is called as MergeFunc(legacyContent, destinationContent), and its return
        ' value fully replaces the destination file. Nothing checks here that Action is a merge
        ' action, so a delegate paired with another action is never called.
        Me.FileName = fileName
        Me.Action = action
        Me.MergeFunc = mergeFunc
    End Sub
End Class
