' Stand-in for Windows' print spooler API (System.Printing) with only the members that the program calls:
' each call hands the work to CUPS's own tools (lpstat, lpq, lp -H hold / resume, cancel).
Public Class LocalPrintServer
    Public Function GetPrintQueues() As List(Of PrintQueue)
        Dim queues As New List(Of PrintQueue)
        For Each name In Cups("lpstat", "-e").Split(New Char() {ChrW(10)}, StringSplitOptions.RemoveEmptyEntries)
            queues.Add(New PrintQueue(name))
        Next
        Return queues
    End Function

    Public Function GetPrintQueue(ByVal name As String) As PrintQueue
        Return New PrintQueue(name)
    End Function

    Friend Shared Function Cups(ByVal tool As String, ByVal arguments As String) As String
        Dim p = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo(tool, arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim output = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return output
    End Function
End Class

Public Class PrintQueue
    Public ReadOnly Property Name As String

    Friend Sub New(ByVal name As String)
        Me.Name = name
    End Sub

    ' lpq lists each job as: rank, owner, job id, file name (may hold spaces), size, "bytes".
    Public Function GetPrintJobInfoCollection() As List(Of PrintSystemJobInfo)
        Dim jobs As New List(Of PrintSystemJobInfo)
        Dim id As Integer
        For Each line In LocalPrintServer.Cups("lpq", "-P " & Name).Split(ChrW(10))
            Dim f = line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            If f.Length >= 6 AndAlso Integer.TryParse(f(2), id) Then
                jobs.Add(New PrintSystemJobInfo With {.JobIdentifier = id, .Name = String.Join(" ", f, 3, f.Length - 5)})
            End If
        Next
        Return jobs
    End Function

    Public Function GetJob(ByVal jobId As Integer) As PrintSystemJobInfo
        Return GetPrintJobInfoCollection().Find(Function(j) j.JobIdentifier = jobId)
    End Function
End Class

Public Class PrintSystemJobInfo
    Public Property JobIdentifier As Integer
    Public Property Name As String

    Public Sub Pause()
        LocalPrintServer.Cups("lp", "-i " & JobIdentifier & " -H hold")
    End Sub

    Public Sub [Resume]()
        LocalPrintServer.Cups("lp", "-i " & JobIdentifier & " -H resume")
    End Sub

    Public Sub Cancel()
        LocalPrintServer.Cups("cancel", JobIdentifier.ToString())
    End Sub
End Class
