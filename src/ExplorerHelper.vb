Public Class ExplorerHelper
    '===================================================================================================
    ' Shared Sub: RevealFileInExplorer
    ' Purpose:
    '     Opens a Windows File Explorer window and selects the specified file for interactive focus.
    '
    ' Parameters:
    '     filePath (String): Full path to the file that should be revealed in Explorer.
    '
    ' Notes:
    '     - The file must exist at the provided location.
    '     - Explorer is launched using the /select argument to focus on the file.
    '===================================================================================================
    Public Shared Sub RevealFileInExplorer(filePath As String)
        Try
            ' A missing file exits silently. Any failure to start Explorer is swallowed as well.
            If Not IO.File.Exists(filePath) Then Exit Sub

            ' The path is quoted so paths containing spaces or commas reach /select as one
            ' argument, e.g. /select,"C:\My Files\a.pptx".
            Dim explorerArgs As String = String.Concat("/select,""", filePath, """")
            System.Diagnostics.Process.Start("explorer.exe", explorerArgs)
        Catch ex As Exception
        End Try
    End Sub
End Class
