Imports Microsoft.Win32
Imports Program = symeria.My.MyProject

' Each test starts from no saved passwords, no Run value, no held job and empty queues.
Public Class JobsTests
    Implements IDisposable

    ''' <summary>
    ''' The path ends with "/", so file names can be appended directly.
    ''' </summary>
    ReadOnly bin As String = IO.Path.GetDirectoryName(GetType(JobsTests).Assembly.Location) & "/"

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this constructor clears both saved passwords,
    ''' the startup value, held_jobs and every CUPS job before each test.
    ''' </summary>
    Sub New()
        WriteToRegistry("", "p1")
        WriteToRegistry("", "sp")
        SetRunValue(Nothing)
        held_jobs.Clear()
        Run("cancel", "-a")
    End Sub

    Sub Dispose() Implements IDisposable.Dispose
        ' With no steps, Answer leaves a timer that closes any box still open. The default forms
        ' are cleared so the next test gets new instances.
        Answer()
        Program.Forms.Form1 = Nothing
        Program.Forms.Dialog2 = Nothing
    End Sub

    ' The key is closed each time, so that the program's other processes see the change and this one theirs.
    Shared Function RunValue() As Object
        Using key = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run")
            Return key.GetValue("PrintLock")
        End Using
    End Function

    Shared Sub SetRunValue(ByVal value As String)
        Using key = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", True)
            ' Passing False to DeleteValue means an absent value raises no error.
            If value Is Nothing Then key.DeleteValue("PrintLock", False) Else key.SetValue("PrintLock", value)
        End Using
    End Sub

    Function OpenConsole() As Dialog2
        ' Form1 is shown first so that its Load has read admin rights and the saved printers
        ' before the console opens.
        Program.Forms.Form1.Show()
        Program.Forms.Dialog2.Show()
        Return Program.Forms.Dialog2
    End Function

    ' As a click does: the item's check changes, then it is selected.
    Shared Sub Tick(ByVal console As Dialog2, ByVal index As Integer, ByVal checked As Boolean)
        console.CheckedListBox1.SetItemChecked(index, checked)
        console.CheckedListBox1.SelectedIndex = index
    End Sub

    <Fact>
    Sub StartLoadsTheSavedPrintersAndStartsTheWatch()
        ' Two entries in sp's format give a count of 2 and fill indices 1 and 2 of both arrays.
        WriteToRegistry("Printer1<*>pw1!!!!Printer3<*>pw3!!!!", "sp")
        Program.Forms.Form1.Show()
        Assert.True(hasadminrights)
        Assert.Equal(2, protected_printers_count)
        Assert.Equal({"Printer1", "pw1", "Printer3", "pw3"}, {protected_printers(1), protected_passwords(1), protected_printers(2), protected_passwords(2)})
        Assert.True(Program.Forms.Form1.Timer1.Enabled And Program.Forms.Form1.Timer2.Enabled)
    End Sub

    <Fact>
    Sub StartWithNoPrinterProtectedLeavesTheWatchOff()
        ' The constructor emptied sp, so protected_printers_count is 0 and Load leaves both timers
        ' off.
        Program.Forms.Form1.Show()
        Assert.False(Program.Forms.Form1.Timer1.Enabled Or Program.Forms.Form1.Timer2.Enabled)
    End Sub

    <Fact>
    Sub ConsoleAsksForTheAdminPasswordOnceOneIsSaved()
        Program.Forms.Form1.Show()
        ' With no admin password saved, the console opens straight away and Dialog2 is the only
        ' box.
        Answer(Ok)
        Program.Forms.Form1.Button1.PerformClick()
        Assert.Equal({"Dialog2"}, Said)
        WriteToRegistry("admin", "p1")
        ' Once p1 is set, Dialog5 comes first. A wrong answer brings up the message box and the
        ' console never opens.
        Answer(Type("wrong"), Ok)
        Program.Forms.Form1.Button1.PerformClick()
        Assert.Equal({"Dialog5", "Wrong ADMIN password!"}, Said)
        Answer(Type("admin"), Ok)
        Program.Forms.Form1.Button1.PerformClick()
        Assert.Equal({"Dialog5", "Dialog2"}, Said)
    End Sub

    <Fact>
    Sub ConsoleListsTheQueuesAndTicksTheProtectedOnes()
        WriteToRegistry("Printer2<*>secret!!!!", "sp")
        Dim console = OpenConsole()
        Dim printers = console.CheckedListBox1.Items.Cast(Of String).ToList()
        ' Both lists are compared sorted, since the console's order need not match lpstat's.
        Assert.Equal(Run("lpstat", "-e").Split({ChrW(10)}, StringSplitOptions.RemoveEmptyEntries).OrderBy(Function(p) p), printers.OrderBy(Function(p) p))
        ' Only Printer2 is ticked, and ListBox1 holds its password at the same index as the
        ' printer.
        Assert.Equal({printers.IndexOf("Printer2")}, console.CheckedListBox1.CheckedIndices.Cast(Of Integer))
        Assert.Equal("secret", console.ListBox1.Items(printers.IndexOf("Printer2")))
        Assert.Equal("ENABLE PRINTLOCK IN SYSTEM STARTUP", console.Button3.Text)
    End Sub

    <Fact>
    Sub TickingAPrinterAsksForItsPasswordAndUntickingClearsIt()
        Dim console = OpenConsole()
        ' The second printer gets an empty password, and the next assertions show that this leaves
        ' it unticked.
        Answer(Type("pw"), Type(""))
        Tick(console, 0, True)
        Tick(console, 1, True)
        Assert.Equal({"Dialog5", "Dialog5"}, Said)
        Assert.Equal({0}, console.CheckedListBox1.CheckedIndices.Cast(Of Integer))
        Assert.Equal({"pw", ""}, {console.ListBox1.Items(0), console.ListBox1.Items(1)})
        ' Unticking a printer clears its stored password.
        Tick(console, 0, False)
        Assert.Equal("", console.ListBox1.Items(0))
    End Sub

    <Fact>
    Sub SaveStoresThePasswordsAndStartsTheWatch()
        Dim console = OpenConsole()
        Dim printer = console.CheckedListBox1.Items(1)
        ' Only the check is set, with no selection, and the only box that comes up is the save
        ' message.
        console.CheckedListBox1.SetItemChecked(1, True)
        console.ListBox1.Items(1) = "pw"
        console.TextBox1.Text = "admin"
        console.TextBox4.Text = "admin"
        Answer(Ok)
        console.OK_Button.PerformClick()
        Assert.Equal({"Password Data Saved - Print Lock loaded and ready!"}, Said)
        ' Saving writes sp in the format that load_protected_printers reads back,
        ' printer<*>pw!!!!, and reloads the arrays at once.
        Assert.Equal({"admin", printer & "<*>pw!!!!"}, {ReadFromRegistry("p1"), ReadFromRegistry("sp")})
        Assert.Equal({printer, "pw"}, {protected_printers(1), protected_passwords(1)})
        Assert.True(Program.Forms.Form1.Timer1.Enabled And Program.Forms.Form1.Timer2.Enabled)
        Assert.False(console.Visible)
    End Sub

    <Fact>
    Sub SaveRefusesAMissingOrDifferingAdminPasswordAndNoPrinter()
        Dim console = OpenConsole()
        ' Three presses give three refusals in turn: an empty admin password, two passwords that
        ' differ, then no printer ticked. p1 stays empty throughout.
        Answer(Ok, Ok, Ok)
        console.OK_Button.PerformClick()
        console.TextBox1.Text = "a"
        console.TextBox4.Text = "b"
        console.OK_Button.PerformClick()
        console.TextBox4.Text = "a"
        console.OK_Button.PerformClick()
        Assert.Equal({"You must provide ADMIN Password!", "ADMIN PSWDs do not match!", "ALERT: You did not select any printers to be password protected"}, Said)
        Assert.Equal("", ReadFromRegistry("p1"))
    End Sub

    <Fact>
    Sub WithoutAdminRightsTheConsoleSavesNothingAndHidesStartupAndUninstall()
        Program.Forms.Form1.Show()
        ' Set after Load, because Load would otherwise take it from the real account.
        hasadminrights = False
        Dim console = OpenConsole()
        Assert.False(console.Button3.Visible Or console.Button5.Visible)
        console.CheckedListBox1.SetItemChecked(0, True)
        console.TextBox1.Text = "admin"
        console.TextBox4.Text = "admin"
        Answer(Ok, Ok)
        ' Without admin rights, Button4 answers with a refusal message instead of asking to shut
        ' down.
        console.Button4.PerformClick()
        console.OK_Button.PerformClick()
        Assert.Equal({"You must have WINDOWS admin rights to use this feature!", "Changes will not be saved, must be logged in under a user with Windows ADMIN rights!"}, Said)
        Assert.Equal("", ReadFromRegistry("p1"))
    End Sub

    <Fact>
    Sub TheWatchHoldsEveryNewJobOnAProtectedPrinter()
        WriteToRegistry("Printer1<*>pw!!!!", "sp")
        ' Two jobs go to the protected printer and one to an unprotected printer. Only the first
        ' two may be held.
        Dim jobs = {Print("Printer1", "one"), Print("Printer1", "two")}
        Print("Printer2", "three")
        ' With no steps, Answer closes any password prompt that Timer2 opens, so the test is not
        ' blocked.
        Answer()
        Program.Forms.Form1.Show()
        ' WaitFor pumps messages, which lets the form's timers tick on this thread.
        Assert.True(WaitFor(Function() held_jobs.Count = 2))
        Assert.Equal(jobs, Held())
        ' The values in held_jobs are bare CUPS job numbers. For example, "Printer1-12" gives 12.
        Assert.Equal(jobs.Select(AddressOf JobNumber), held_jobs.Values.Cast(Of Integer).OrderBy(Function(n) n))
    End Sub

    <Fact>
    Sub ThePrintersPasswordReleasesAHeldJobAndAWrongOneLeavesItHeld()
        WriteToRegistry("Printer1<*>pw!!!!", "sp")
        Dim asked = ""
        ' The prompt's text is recorded before answering, to check that it reads "printer: job
        ' name".
        Answer(Sub(f)
                   asked = Program.Forms.Dialog5.TextBox2.Text
                   Type("pw")(f)
               End Sub)
        Dim job = Print("Printer1", "letter")
        Program.Forms.Form1.Show()
        ' With the right password, the job is resumed and leaves held_jobs after a single prompt.
        Assert.True(WaitFor(Function() Said.Count = 1 And held_jobs.Count = 0))
        Assert.Equal("Printer1: letter", asked)
        Assert.Empty(Held())
        Answer(Type("wrong"))
        job = Print("Printer1", "memo")
        ' A wrong password is asked for once only. No second prompt comes up within five seconds,
        ' the job stays held, and its entry remains.
        Assert.False(WaitFor(Function() Said.Count > 1, 5))
        Assert.Equal({"Dialog5"}, Said)
        Assert.Equal({job}, Held())
        Assert.Equal(1, held_jobs.Count)
    End Sub

    <Fact>
    Sub CancelAllJobsEmptiesEveryQueueAndTheHeldList()
        Print("Printer1", "one")
        ' " -H hold" is appended to the lp arguments, so this job starts out held.
        Print("Printer2", "two", " -H hold")
        ' This entry matches no job. killjobs_pq must empty the table whatever it holds.
        held_jobs.Add("Printer2, 0", 0)
        OpenConsole().Button1.PerformClick()
        Assert.Empty(Waiting())
        Assert.Empty(held_jobs)
    End Sub

    <Fact>
    Sub PrintAllJobsResumesEveryHeldJob()
        WriteToRegistry("Printer1<*>pw!!!!Printer2<*>pw!!!!", "sp")
        Dim jobs = {Print("Printer1", "one"), Print("Printer1", "two"), Print("Printer2", "three")}
        Answer()
        Program.Forms.Form1.Show()
        ' All three jobs, on two protected printers, must be held before the console resumes them.
        Assert.True(WaitFor(Function() held_jobs.Count = 3))
        Program.Forms.Form1.Timer1.Enabled = False
        OpenConsole().Button2.PerformClick()
        Assert.Empty(Held())
        ' Resumed jobs stay queued in CUPS, so Waiting lists them in the order they were sent.
        Assert.Equal(jobs, Waiting())
        Assert.Empty(held_jobs)
    End Sub

    <Fact>
    Sub RegisterShowsTheUnregisteredWindow()
        Dim console = OpenConsole()
        Dim status = ""
        Answer(Sub(f)
                   status = Program.Forms.Dialog4.fstatus.Text
                   Program.Forms.Dialog4.OK_Button.PerformClick()
               End Sub)
        ' The button is made visible first, since PerformClick does nothing on a hidden button.
        console.Button6.Visible = True
        console.Button6.PerformClick()
        Assert.Equal({"Dialog4"}, Said)
        Assert.Equal("UNREGISTERED", status)
    End Sub

    <Fact>
    Sub StartupButtonAddsAndRemovesTheRunValue()
        Dim console = OpenConsole()
        Answer(Ok)
        console.Button3.PerformClick()
        Assert.Equal("file:" & bin.TrimEnd("/"c) & "\huphelper.exe", RunValue())
        Assert.Equal("DISABLE PRINTLOCK IN SYSTEM STARTUP", console.Button3.Text)
        ' Removal asks first. Yes confirms it, and Ok closes the message that follows.
        Answer(Yes, Ok)
        console.Button3.PerformClick()
        Assert.Null(RunValue())
        Assert.Equal("ENABLE PRINTLOCK IN SYSTEM STARTUP", console.Button3.Text)
    End Sub

    <Fact>
    Sub HelperStartsTheProgramAndStartsItAgainWhenEnded()
        ' In a folder of its own: the helper must not take this test's process for the program.
        Dim folder = IO.Path.Combine(IO.Path.GetTempPath(), "symeria-helper")
        ' The program, the helper and the printing library are copied together, since the helper
        ' starts symeria.exe from its own folder.
        IO.Directory.CreateDirectory(folder)
        For Each file In {"symeria.exe", "huphelper.exe", "System.Printing.dll"}
            IO.File.Copy(bin & file, IO.Path.Combine(folder, file), True)
        Next
        Dim program = IO.Path.Combine(folder, "symeria.exe")
        Process.Start("mono", IO.Path.Combine(folder, "huphelper.exe"))
        Try
            ' A few helper periods on, exactly one copy runs: a pid and its line end.
            Threading.Thread.Sleep(10000)
            ' Ten seconds covers about three of the helper's three-second checks.
            Dim first = Pids(program)
            Assert.Matches("^\d+\n$", first)
            ' After this kill, the helper's loop must find no copy running and start one with a
            ' new pid.
            Run("kill", first)
            Threading.Thread.Sleep(10000)
            Assert.Matches("^\d+\n$", Pids(program))
            Assert.NotEqual(first, Pids(program))
        Finally
            ' The helper is killed first, or it would start the program again after pkill.
            kill_helper()
            Run("pkill", "-f " & program)
            IO.Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Sub ShutDownAsksThenEndsTheHelperAndTheProgram()
        Dim helper = Process.Start("mono", bin & "huphelper.exe")
        ' Answering No must leave everything running, the helper included.
        Answer(No)
        OpenConsole().Button4.PerformClick()
        Assert.Equal({"Are you sure you wish to close PRINTLOCK? "}, Said)
        Assert.False(helper.HasExited)
        ' Yes is tested in a child process because the program's End ends its whole process. Exit
        ' code 0 shows that End ran, since Main would otherwise return 1.
        Dim child = Process.Start("mono", bin & "symeria.Tests.exe Button4")
        Assert.True(child.WaitForExit(30000))
        Assert.Equal(0, child.ExitCode)
        Assert.True(helper.HasExited)
    End Sub

    <Fact>
    Sub UninstallRemovesTheRunValueCallsTheInstallerAndEndsBoth()
        ' The log is removed so that its line count reflects only this test's two uninstalls.
        IO.File.Delete("/tmp/msiexec.log")
        ' The test runs once with the Run value present and once without it. Both runs must end
        ' with the value absent.
        For Each startup In {True, False}
            If startup Then SetRunValue(bin & "huphelper.exe")
            Dim helper = Process.Start("mono", bin & "huphelper.exe")
            Dim child = Process.Start("mono", bin & "symeria.Tests.exe Button5")
            Assert.True(child.WaitForExit(30000))
            Assert.Equal(0, child.ExitCode)
            Assert.True(helper.HasExited)
            Assert.Null(RunValue())
        Next
        ' The log is polled, since it may be written after the children have exited.
        Assert.True(WaitFor(Function() IO.File.Exists("/tmp/msiexec.log") AndAlso IO.File.ReadAllLines("/tmp/msiexec.log").Length = 2))
        ' Each of the two lines must be the same /X option string.
        Assert.All(IO.File.ReadAllLines("/tmp/msiexec.log"), Sub(options) Assert.Equal("/X{CD97A3D8-EA4D-4792-8DB5-5D5B4A7A918D}", options))
    End Sub
End Class
