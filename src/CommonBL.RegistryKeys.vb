' Walks a directory tree lazily, yielding files that match a pattern while skipping junctions,
' symbolic links and any folder that cannot be read; it also declares a units enum and the names
' of registry values.
Imports System.IO
Imports System.Runtime.InteropServices

Partial Public Class CommonBL

    ''' <summary>
    ''' A path naming a file yields that one file whatever the pattern; a missing path yields
    ''' nothing. Folders come off a stack, so the walk is depth-first and each folder's files are
    ''' yielded before its subfolders are queued.
    ''' </summary>
    Protected Friend Shared Iterator Function EnumerateFilesSafe(path As String, Optional file_pattern As String = "*.*", Optional recurse As Boolean = False) As IEnumerable(Of FileInfo)
        If String.IsNullOrEmpty(path) Then Return

        If File.Exists(path) Then
            Yield New FileInfo(path)
            Return
        End If

        If Not Directory.Exists(path) Then Return

        Dim dirs As New Stack(Of DirectoryInfo)
        dirs.Push(New DirectoryInfo(path))

        While dirs.Count > 0
            Dim curDir As DirectoryInfo = dirs.Pop()
            Try
                ' skip junctions and symbolic links
                If (curDir.Attributes And FileAttributes.ReparsePoint) <> 0 Then Continue While
            Catch ex As Exception
                Continue While
            End Try

            ' If listing fails part-way, files already yielded stay yielded, and the Continue
            ' skips the rest of this folder including its subfolders.
            Try
                For Each fi As FileInfo In curDir.EnumerateFiles(file_pattern, SearchOption.TopDirectoryOnly)
                    Yield fi
                Next
            Catch ex As UnauthorizedAccessException
                Continue While
            Catch ex As IOException
                Continue While
            Catch ex As System.Security.SecurityException
                Continue While
            End Try

            If recurse Then
                Dim subDirs As IEnumerable(Of DirectoryInfo) = Nothing
                Try
                    subDirs = curDir.EnumerateDirectories("*", SearchOption.TopDirectoryOnly)
                Catch ex As Exception
                    Continue While
                End Try

                For Each subDir As DirectoryInfo In subDirs
                    Try
                        ' Reading Attributes is a probe: if it throws, the subfolder is never
                        ' pushed and is left out of the walk.
                        Dim attr As FileAttributes = subDir.Attributes
                        dirs.Push(subDir)
                    Catch ex As Exception

                    End Try
                Next
            End If
        End While
    End Function

    <ComVisible(False)>
    Public Enum Measurement As Integer
        Windows = 0
        Metric = 1
        US = 2
    End Enum

    Friend Structure RegistryKeys
        Public Const SettingsPath As String = "SettingsPath"
        Public Const AllowUserUpgradeChecks As String = "AllowUserUpgradeChecks"
        Public Const AllowSystemUpgradeChecks As String = "AllowSystemUpgradeChecks"
    End Structure

End Class
