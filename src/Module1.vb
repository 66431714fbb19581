Imports Microsoft.Win32
Imports System.Printing

Module Module1
    Public hasadminrights As Boolean
    Public licenseto As String
    Public usewmi As Boolean = True
    Public loadhelper As Boolean = True
    Public regKey As RegistryKey
    ''' <summary>
    ''' Both arrays are 1-based: index 0 is unused, entries 1 to protected_printers_count are in
    ''' use, and a printer and its password share an index.
    ''' </summary>
    Public protected_printers(), protected_passwords() As String
    Public protected_printers_count As Integer
    ''' <summary>
    ''' Filled with paused jobs by Form1's Timer1. An entry leaves when its printer's password is
    ''' given or when killjobs_pq runs.
    ''' </summary>
    Public held_jobs As New Hashtable

    Sub Main()
        Application.Run(Form1)
    End Sub

    Public Function ReadFromRegistry(ByVal name As String) As String
        Using key = Registry.LocalMachine.OpenSubKey("Software\symeria")
            ' A missing key or value yields "", so callers treat empty as not set.
            If key Is Nothing Then Return ""
            Return key.GetValue(name, "")
        End Using
    End Function

    Public Sub WriteToRegistry(ByVal value As String, ByVal name As String)
        Using key = Registry.LocalMachine.CreateSubKey("Software\symeria")
            key.SetValue(name, value)
        End Using
    End Sub

    Public Sub load_protected_printers()
        Dim a As Integer
        Dim saved As String
        Dim g As String
        Dim m As String
        Dim y As Integer
        Dim password As String
        ' sp holds entries of the form name<*>password, each ended by "!!!!". For example,
        ' "Printer1<*>pw1!!!!Printer3!!!!" gives (Printer1, pw1) and (Printer3, ""). Text after
        ' the last "!!!!" is never stored.
        saved = ReadFromRegistry("sp")
        ' The length of the string bounds the number of entries, so the arrays cannot overflow.
        ReDim protected_printers(Len(saved)), protected_passwords(Len(saved))
        protected_printers_count = 0
        g = ""
        For a = 1 To Len(saved)
            m = Mid(saved, a, 1)
            ' Only a "!" that starts "!!!!" ends an entry. A lone "!" stays part of the name or
            ' password.
            If m = "!" And (Mid(saved, a, 4) = "!!!!") Then
                y = InStr(g, "<*>", CompareMethod.Binary)
                If y Then
                    ' Only the first "<*>" splits the entry, so a password may itself contain
                    ' "<*>".
                    password = Mid(g, y + 3)
                    g = Mid(g, 1, y - 1)
                Else
                    password = ""
                End If
                ' Together with the loop's own step, this skips the rest of "!!!!".
                a = a + 3
                protected_printers_count = protected_printers_count + 1
                protected_printers(protected_printers_count) = g
                protected_passwords(protected_printers_count) = password
                g = ""
            Else
                g = g & m
            End If
        Next
    End Sub

    ' The keys of held_jobs name a held job as "printer, job id"; its value is the job id.
    Public Function held_printer(ByVal key As String) As String
        ' InStrRev finds the last ", ", so a printer name that itself contains ", " comes out
        ' whole. For example, "Printer1, 12" gives "Printer1".
        Return Left(key, InStrRev(key, ", ") - 1)
    End Function

    Public Sub resumejob(ByVal key As String, ByVal value As Integer)
        Dim pserver As New LocalPrintServer
        pserver.GetPrintQueue(held_printer(key)).GetJob(value).Resume()
    End Sub

    ''' <summary>
    ''' Cancels every job on every queue, protected or not, then empties the held list.
    ''' </summary>
    Public Sub killjobs_pq()
        Dim pserver As New LocalPrintServer
        For Each queue In pserver.GetPrintQueues()
            For Each job In queue.GetPrintJobInfoCollection()
                job.Cancel()
            Next
        Next
        held_jobs.Clear()
    End Sub

    ' Mono names another managed program after its runtime (mono-sgen): there the helper is known by its module.
    Public Sub kill_helper()
        For Each helper In Process.GetProcessesByName("huphelper").Concat(Process.GetProcessesByName("mono-sgen"))
            Try
                ' Only processes that have huphelper.exe loaded are killed. Other mono-sgen
                ' processes keep running.
                If helper.Modules.Cast(Of ProcessModule).Any(Function(m) m.ModuleName = "huphelper.exe") Then helper.Kill()
            Catch ex As InvalidOperationException
                ' it has ended meanwhile
            End Try
        Next
    End Sub
End Module
