Imports System.Printing

Public Class Form1
    ' The jobs that Timer1 has found: False until Timer2 has asked for their password.
    Dim seen As New Hashtable

    ''' <summary>
    ''' Admin rights and the saved printer list are read first. Both timers start only when usewmi
    ''' is on and at least one printer is protected, so with an empty list no job is ever paused.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        hasadminrights = New Security.Principal.WindowsPrincipal(Security.Principal.WindowsIdentity.GetCurrent()).IsInRole(Security.Principal.WindowsBuiltInRole.Administrator)
        load_protected_printers()
        If usewmi And protected_printers_count > 0 Then
            Timer1.Enabled = True
            Timer2.Enabled = True
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' With no saved admin password (p1 empty) the console opens at once. Otherwise Dialog5
        ' must return exactly p1, and a Cancel, which empties TextBox3, counts as a wrong
        ' password.
        Dim p1 As String = ReadFromRegistry("p1")
        If p1 <> "" Then
            Dialog5.TextBox2.Text = "ADMIN PASSWORD"
            Dialog5.TextBox3.Text = ""
            Dialog5.ShowDialog()
            If Dialog5.TextBox3.Text <> p1 Then
                MsgBox("Wrong ADMIN password!", MsgBoxStyle.Information)
                Exit Sub
            End If
        End If
        Dialog2.ShowDialog()
        Dialog2.Dispose()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim pserver As New LocalPrintServer
        Dim k As String
        For Each queue In pserver.GetPrintQueues()
            ' protected_printers is filled from index 1 to protected_printers_count, so the search
            ' starts at 1 and any match is above 0.
            If Array.IndexOf(protected_printers, queue.Name, 1, protected_printers_count) > 0 Then
                For Each job In queue.GetPrintJobInfoCollection()
                    k = queue.Name & ", " & job.JobIdentifier
                    ' Each job is paused only once. Its key enters seen as False so Timer2 will
                    ' ask for it, and later ticks skip it even after it has been resumed.
                    If Not seen.ContainsKey(k) Then
                        job.Pause()
                        held_jobs(k) = job.JobIdentifier
                        seen(k) = False
                    End If
                Next
            End If
        Next
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ' The tick is skipped while a password prompt is already up, so prompts never stack.
        If Dialog5.Visible Then Exit Sub
        Dim pserver As New LocalPrintServer
        Dim printer As String
        ' Timer2 stops itself while its modal prompts are open, so no tick can run during a
        ' prompt, and it restarts at the end.
        Timer2.Enabled = False
        ' The keys are copied because a right password removes the entry from held_jobs inside the
        ' loop.
        For Each k As String In New ArrayList(held_jobs.Keys)
            If Not seen(k) Then
                ' The job is marked as asked before the prompt opens, so a wrong or cancelled
                ' password leaves it held and it is never asked for again.
                seen(k) = True
                printer = held_printer(k)
                Dialog5.TextBox2.Text = printer & ": " & pserver.GetPrintQueue(printer).GetJob(held_jobs(k)).Name
                Dialog5.TextBox3.Text = ""
                Dialog5.ShowDialog()
                For a As Integer = 1 To protected_printers_count
                    ' A job is resumed only when the typed text equals the password saved for that
                    ' same printer.
                    If protected_printers(a) = printer And protected_passwords(a) = Dialog5.TextBox3.Text Then
                        resumejob(k, held_jobs(k))
                        held_jobs.Remove(k)
                    End If
                Next
            End If
        Next
        Timer2.Enabled = True
    End Sub
End Class
