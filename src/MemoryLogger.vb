' Builds a plain-text memory report covering the machine's physical memory and every running
' process with a given name, and returns it as a string or writes it to a file. CaptureToDebug and
' CaptureToFile both go through Capture. Capture takes a system snapshot, then per-process
' snapshots, and formats each byte count through FmtBytes. Each process property is read through
' SafeGet or SafeGetStr, so one unreadable value becomes 0 or "n/a" and the report still
' completes.
Option Compare Text

Imports System.Diagnostics
Imports System.Text
Imports System.IO
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.Devices

Public NotInheritable Class MemoryLogger

    ''' <summary>
    ''' The private constructor prevents instances, since every member is Shared.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Captures a multi-line message with current process and system memory info.
    ''' </summary>
    Public Shared Function Capture(Optional processName As String = "POWERPNT") As String
        ' 1024 is only an initial capacity, and the builder grows past it for long process lists.
        Dim sb As New StringBuilder(1024)
        Dim timestamp As String
        Dim sysSnap As SystemMemorySnapshot
        Dim list As List(Of ProcessMemorySnapshot)

        Try
            timestamp = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")
            sb.AppendLine($"[Memory][Timestamp] {timestamp}")

            ' System / Device memory
            sysSnap = GetSystemMemorySnapshot()
            ' Used% is shown with one decimal, so 12 GB used of 16 GB prints "75.0%".
            sb.AppendLine($"[Memory][System] Total: {FmtBytes(sysSnap.TotalPhysicalBytes)}  Available: {FmtBytes(sysSnap.AvailablePhysicalBytes)}  Used: {FmtBytes(sysSnap.UsedPhysicalBytes)}  Used%: {sysSnap.UsedPercent:0.0}%")

            ' Process memory(ies)
            list = GetProcessSnapshots(processName)
            ' When nothing matches, the report gets a single line and no totals.
            If list.Count = 0 Then
                sb.AppendLine($"[Memory][Process] No running process found with name '{processName}'.")
            Else
                If list.Count > 1 Then sb.AppendLine($"[Memory][Process] Found {list.Count} '{processName}' processes. Listing each and totals.")

                ' If multiple processes, list each and then totals
                Dim total As Long = 0
                Dim PrivateBytes As Long = 0
                Dim peakSum As Long = 0

                ' The list arrives sorted by peak working set, largest first, so lines print in
                ' that order while the totals accumulate.
                For Each p As ProcessMemorySnapshot In list
                    sb.AppendLine($"[Memory][Process:{p.ProcessName}][PID:{p.PID}] " &
                                  $"WorkingSet: {FmtBytes(p.WorkingSet64)}  PrivateBytes: {FmtBytes(p.PrivateBytes)}  PeakWorkingSet: {FmtBytes(p.PeakWorkingSet64)}  Start: {p.StartInfo}")
                    total += p.WorkingSet64
                    PrivateBytes += p.PrivateBytes
                    peakSum += p.PeakWorkingSet64
                Next

                If list.Count > 1 Then
                    ' The peak figure adds each process's own peak, and those peaks may have
                    ' happened at different times.
                    sb.AppendLine($"[Memory][Process:{processName}][Totals] WorkingSet: {FmtBytes(total)}  PrivateBytes: {FmtBytes(PrivateBytes)}  PeakWorkingSet(sum): {FmtBytes(peakSum)}")
                End If
            End If

        Catch ex As Exception
            ' An exception stops the report early, but the lines already appended are kept and the
            ' error message is added after them.
            sb.AppendLine($"[Memory][Error] {ex.Message}")
        End Try

        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Captures the memory info for debugging.
    ''' </summary>
    Public Shared Sub CaptureToDebug(Optional processName As String = "POWERPNT")
        Dim message As String
        message = Capture(processName)
    End Sub

    ''' <summary>
    ''' Appends the memory info to a text file (creates the file if it doesn't exist).
    ''' </summary>
    Public Shared Sub CaptureToFile(filePath As String, Optional processName As String = "POWERPNT", Optional append As Boolean = True)
        Dim content As String
        content = Capture(processName)

        If append Then
            ' Capture's lines already end in a newline, so the extra NewLine leaves a blank line
            ' between appended reports. File errors are not caught here and reach the caller.
            File.AppendAllText(filePath, content & Environment.NewLine, Encoding.UTF8)
        Else
            File.WriteAllText(filePath, content & Environment.NewLine, Encoding.UTF8)
        End If
    End Sub

    ' === Helpers ===

    Private Shared Function GetSystemMemorySnapshot() As SystemMemorySnapshot
        Dim ci As New ComputerInfo()
        Dim total As Long = CLng(ci.TotalPhysicalMemory)
        Dim avail As Long = CLng(ci.AvailablePhysicalMemory)
        ' Clamping keeps Used at zero or above if the available figure reads higher than the
        ' total.
        Dim used As Long = Math.Max(0, total - avail)
        ' Guards against a zero total. For example, 8 GB total with 2 GB available gives 6/8*100 =
        ' 75.0.
        Dim pct As Double = If(total > 0, (used / total) * 100.0, 0.0)

        Return New SystemMemorySnapshot() With {
                .TotalPhysicalBytes = total,
                .AvailablePhysicalBytes = avail,
                .UsedPhysicalBytes = used,
                .UsedPercent = pct
            }
    End Function

    Private Shared Function GetProcessSnapshots(processName As String) As List(Of ProcessMemorySnapshot)
        Dim list As New List(Of ProcessMemorySnapshot)()

        Try

            ' A Nothing or empty name selects every process on the machine; any other name selects
            ' only processes with that name.
            Dim procs = If(processName Is Nothing OrElse processName = "", Process.GetProcesses(), Process.GetProcessesByName(processName))

            For Each p In procs
                Try
                    ' Some properties may temporarily throw for system processes; wrap individually
                    Dim ws = SafeGet(Function() p.WorkingSet64)
                    Dim pm = SafeGet(Function() p.PrivateMemorySize64)
                    Dim peak = SafeGet(Function() p.PeakWorkingSet64)
                    ' A failed start-time read yields "", which is replaced with "n/a" below.
                    Dim st = SafeGetStr(Function() p.StartTime.ToString("yyyy-MM-dd HH:mm:ss"))

                    list.Add(New ProcessMemorySnapshot() With {
                        .ProcessName = p.ProcessName,
                        .PID = p.Id,
                        .WorkingSet64 = ws,
                        .PrivateBytes = pm,
                        .PeakWorkingSet64 = peak,
                        .StartInfo = If(String.IsNullOrEmpty(st), "n/a", st)
                    })
                Catch
                    ' Ignore individual process access issues
                Finally
                    ' Each Process object is disposed whether or not its snapshot was added, after
                    ' the needed values have been copied.
                    p.Dispose()
                End Try
            Next

            ' Comparing b to a sorts descending by peak working set.
            list.Sort(Function(a, b) b.PeakWorkingSet64.CompareTo(a.PeakWorkingSet64))
        Catch
            ' Return whatever we gathered so far
        End Try

        ' If enumeration or sorting threw, this holds whatever was gathered before the failure,
        ' possibly unsorted.
        Return list
    End Function

    Private Shared Function FmtBytes(bytes As Long) As String
        ' Uses 1024-based units: 1_572_864 bytes gives 1_572_864 / 1_048_576 = "1.50 MB". Values
        ' under 1024 print as a raw byte count.
        If bytes >= 1_073_741_824 Then
            Return $"{bytes / 1_073_741_824.0:0.00} GB"
        ElseIf bytes >= 1_048_576 Then
            Return $"{bytes / 1_048_576.0:0.00} MB"
        ElseIf bytes >= 1024 Then
            Return $"{bytes / 1024.0:0.00} KB"
        Else
            Return $"{bytes} B"
        End If
    End Function

    Private Shared Function SafeGet(Of T)(getter As Func(Of T)) As T
        Try
            Return getter.Invoke()
        Catch
            ' Nothing becomes the default of T, so a failed Long read returns 0, which looks the
            ' same as a real zero.
            Return Nothing
        End Try
    End Function

    Private Shared Function SafeGetStr(getter As Func(Of String)) As String
        Try
            Return getter.Invoke()
        Catch
            ' The empty string lets the caller substitute "n/a".
            Return ""
        End Try
    End Function

    ' === DTOs ===

    Private Class SystemMemorySnapshot
        Public Property TotalPhysicalBytes As Long
        Public Property AvailablePhysicalBytes As Long
        Public Property UsedPhysicalBytes As Long
        ''' <summary>
        ''' Percent of total memory in use, or 0 when the total is zero.
        ''' </summary>
        Public Property UsedPercent As Double
    End Class

    Private Class ProcessMemorySnapshot
        Public Property ProcessName As String
        Public Property PID As Integer
        Public Property WorkingSet64 As Long
        Public Property PrivateBytes As Long
        Public Property PeakWorkingSet64 As Long
        ''' <summary>
        ''' Holds the formatted start time, or "n/a" when it could not be read.
        ''' </summary>
        Public Property StartInfo As String
    End Class
End Class
