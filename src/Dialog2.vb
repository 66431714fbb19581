Imports System.Threading
Imports System.Management
Imports System.ComponentModel
Imports Microsoft.Win32
Imports System.Printing
Imports System.Drawing.Printing
Imports System.IO

Public Class Dialog2
    ''' <summary>
    ''' Holds the latest MsgBox answer; in Button5_Click it is then overwritten with the process ID
    ''' that Shell returns.
    ''' </summary>
    Dim r As Integer
    ''' <summary>
    ''' Built from the assembly's folder plus the helper executable name; this full path is what
    ''' gets written to the Run registry value.
    ''' </summary>
    Dim newkey As String
    ''' <summary>
    ''' Keeps the folder part of newkey after the file-URI prefix has been removed.
    ''' </summary>
    Dim appdir As String
    ''' <summary>
    ''' Saves the admin password under p1 and the protected-printer list under sp. Each checked
    ''' printer adds "name&lt;*&gt;password!!!!", using the password at the same index in ListBox1.
    ''' For example, HP with password abc and \\srv\Q with x give
    ''' "HP&lt;*&gt;abc!!!!\\srv\Q&lt;*&gt;x!!!!".
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Without Windows admin rights the dialog closes at once, so nothing is written.
        If hasadminrights = False Then
            MsgBox("Changes will not be saved, must be logged in under a user with Windows ADMIN rights!", MsgBoxStyle.Information)
            Me.Close()
            Exit Sub
        End If
        Dim a As Integer
        Dim saved As String
        ' Both password boxes must be filled, and the second one must match the first.
        If TextBox1.Text = "" Or TextBox4.Text = "" Then
            MsgBox("You must provide ADMIN Password!", MsgBoxStyle.Information)
            Exit Sub
        End If
        If TextBox1.Text <> TextBox4.Text Then
            MsgBox("ADMIN PSWDs do not match!", MsgBoxStyle.Information)
            Exit Sub
        End If
        Dim checklist As Boolean
        checklist = False
        For a = 0 To CheckedListBox1.Items.Count - 1
            If CheckedListBox1.GetItemCheckState(a) = CheckState.Checked Then
                ' ListBox1 runs parallel to CheckedListBox1, one entry per printer at the same
                ' index, so a shared index links each printer to its password.
                saved = saved & CheckedListBox1.Items.Item(a).ToString & "<*>" & ListBox1.Items.Item(a) & "!!!!"
                checklist = True
            End If
        Next
        If checklist = False Then
            MsgBox("ALERT: You did not select any printers to be password protected", MsgBoxStyle.Information)
            Exit Sub
        End If
        ' The admin password is written before the printer list, and load_protected_printers runs
        ' only after both writes.
        WriteToRegistry(TextBox1.Text, "p1")
        If saved = "" Then saved = "!!!!"
        WriteToRegistry(saved, "sp")
        load_protected_printers()
        MsgBox("Password Data Saved - Print Lock loaded and ready!", MsgBoxStyle.Information)
        ' Form1's two timers are started only when usewmi is set.
        If usewmi Then
            Form1.Timer1.Enabled = True
            Form1.Timer2.Enabled = True
        Else
        End If
        Me.Close()
    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    ''' <summary>
    ''' Fills the checklist with every installed printer and adds an empty password slot in ListBox1
    ''' for each one. For each printer it then rescans the whole sp string and re-checks the printer
    ''' if its name appears there. Last, it shows or hides the startup and uninstall buttons based
    ''' on admin rights and the Run key.
    ''' </summary>
    Private Sub Dialog2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim startup As String
        Dim saved As String
        Dim dd As String
        Dim uz As String
        Dim y As Integer
        Dim password As String
        Dim installed_printer As String
        If hasadminrights = False Then
            Button3.Visible = False
            Button5.Visible = False
        End If
        ' The admin password is shown in TextBox1 in plain text, but TextBox4 (the confirmation)
        ' is not prefilled. OK_Button_Click therefore makes the user type the password again.
        TextBox1.Text = ReadFromRegistry("p1")
        saved = ReadFromRegistry("sp")
        flicense.Text = "LIC TO: " & licenseto
        CheckedListBox1.Items.Clear()
        dd = ""
        Dim prn As New Drawing.Printing.PrinterSettings
        Dim pserver As New System.Printing.LocalPrintServer
        For Each installed_printer In Drawing.Printing.PrinterSettings.InstalledPrinters
            CheckedListBox1.Items.Add(installed_printer)
            ListBox1.Items.Add("")
            dd = ""
            ' Walks sp one character at a time and collects characters into dd until a "!!!!"
            ' separator is reached. Trace for "HP<*>abc!!!!": dd becomes "HP<*>abc", y=3, password
            ' is "abc" and dd is "HP". If the current printer is HP, it gets checked.
            For zz As Integer = 1 To Len(saved)
                uz = Mid(saved, zz, 1)
                If uz = "!" And (Mid(saved, zz, 4) = "!!!!") Then
                    ' InStr returns 0 when "<*>" is missing, and 0 is false. An entry without it
                    ' keeps its whole text as the name and gets an empty password.
                    y = InStr(dd, "<*>", CompareMethod.Binary)
                    If y Then
                        password = Mid(dd, y + 3)
                        dd = Mid(dd, 1, y - 1)
                    Else
                        password = ""
                    End If
                    If installed_printer = dd Then
                        ' Items.Count - 1 is the index of the printer just added, which is also
                        ' the ListBox1 slot for its password.
                        CheckedListBox1.SetItemChecked(CheckedListBox1.Items.Count - 1, True)
                        ListBox1.Items(CheckedListBox1.Items.Count - 1) = password
                    End If
                    ' Skips the rest of the four-character separator; Next adds the final 1.
                    zz = zz + 3
                    dd = ""
                Else
                    dd = dd & uz
                End If
            Next zz
        Next installed_printer
        If hasadminrights = True Then
            newkey = System.IO.Path.GetDirectoryName(
                System.Reflection.Assembly.GetExecutingAssembly().GetName().CodeBase)
            If newkey.Substring(0, 6) = "file:\" Then
                newkey = newkey.Substring(6)
            End If
            appdir = newkey
            newkey = newkey & "\huphelper.exe"
            regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", True)
            ' A missing value comes back as Nothing, and Nothing = "" is true, so the caption
            ' offers to enable startup.
            startup = regKey.GetValue("PrintLock")
            If startup = "" Then
                Button3.Text = "ENABLE PRINTLOCK IN SYSTEM STARTUP"
            Else
                Button3.Text = "DISABLE PRINTLOCK IN SYSTEM STARTUP"
            End If
            regKey.Close()
        Else
            Button3.Visible = False
        End If
        Exit Sub
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If TextBox1.Text = "" Then
            MsgBox("You must provide BOTH passwords!", MsgBoxStyle.Information)
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
    End Sub
    Private Sub Label8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label8.Click
    End Sub
    Private Sub Label10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    ''' <summary>
    ''' Runs on selection change and looks at the selected item's check state at that moment. A
    ''' checked item opens Dialog5 to ask for its password, and an empty answer unchecks the item
    ''' again.
    ''' </summary>
    Private Sub CheckedListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckedListBox1.SelectedIndexChanged
        Dim password As String
        If CheckedListBox1.GetItemCheckState(CheckedListBox1.SelectedIndex) = CheckState.Checked Then
            Dialog5.TextBox2.Text = ""
            Dialog5.TextBox3.Text = ""
            Dialog5.ShowDialog()
            password = Dialog5.TextBox3.Text
            If password = "" Then
                CheckedListBox1.SetItemChecked(CheckedListBox1.SelectedIndex, False)
            End If
            ListBox1.Items(CheckedListBox1.SelectedIndex) = password
            ' A name starting with "\\" is a UNC path, meaning a shared network printer.
            If Strings.Left(CheckedListBox1.Items(CheckedListBox1.SelectedIndex), 2) = "\\" Then
                MsgBox("IMPORTANT: You are placing a password on a network printer. It is recommended that you access the advanced properties on the 'Shared Printer Server' and select 'Start Printing after last page is spooled'", MsgBoxStyle.Information)
            End If
        Else
            ListBox1.Items(CheckedListBox1.SelectedIndex) = ""
        End If
    End Sub
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        killjobs_pq()
        ' DoEvents lets queued UI messages run after killjobs_pq returns.
        System.Windows.Forms.Application.DoEvents()
        Exit Sub
        Resume Next
    End Sub
    ''' <summary>
    ''' Each held_jobs entry is read through late binding, with .key as the queue name and .value as
    ''' the job. Because of On Error, a failing resumejob call moves on to the next entry instead of
    ''' stopping. The list is cleared afterwards either way.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        On Error GoTo L0
        Dim printn As String
        Dim printqname As String
        For Each i As Object In held_jobs
            printn = i.value
            printqname = i.key
            resumejob(printqname, printn)
        Next
        held_jobs.Clear()
        Exit Sub
L0:
        Resume Next
    End Sub
    ''' <summary>
    ''' The button's caption decides the branch: the DISABLE caption removes the Run value, and any
    ''' other caption adds it.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If hasadminrights = False Then
            MsgBox("You must have WINDOWS admin rights to use this feature!", MsgBoxStyle.Information)
            Exit Sub
        End If
        Dim current As Integer
        Dim startup As String
        If Button3.Text = "DISABLE PRINTLOCK IN SYSTEM STARTUP" Then
            r = MsgBox("Do you wish to remove PrintLock from starting up when PC reboots? ", MsgBoxStyle.YesNo)
            If r = MsgBoxResult.Yes Then
                newkey = System.IO.Path.GetDirectoryName(
                    System.Reflection.Assembly.GetExecutingAssembly().GetName().CodeBase)
                If newkey.Substring(0, 6) = "file:\" Then
                    newkey = newkey.Substring(6)
                End If
                appdir = newkey
                newkey = newkey & "\huphelper.exe"
                regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", True)
                ' DeleteValue without a second argument throws if the value is missing.
                regKey.DeleteValue("PrintLock")
                regKey.Close()
                Beep()
                MsgBox("Print Lock has been removed from start up!", MsgBoxStyle.Information)
            End If
        Else
            newkey = System.IO.Path.GetDirectoryName(
                System.Reflection.Assembly.GetExecutingAssembly().GetName().CodeBase)
            If newkey.Substring(0, 6) = "file:\" Then
                newkey = newkey.Substring(6)
            End If
            appdir = newkey
            newkey = newkey & "\huphelper.exe"
            regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", True)
            ' A missing value reads as Nothing, which converts to 0, so the path is written only
            ' when no value exists.
            current = regKey.GetValue("PrintLock")
            If (current = 0) Then
                regKey.SetValue("PrintLock", newkey)
            End If
            regKey.Close()
            Beep()
            MsgBox("Print Lock has been added to start up!", MsgBoxStyle.Information)
        End If
        ' Reads the Run key again so the caption matches what is now stored, even if the user
        ' answered No.
        newkey = System.IO.Path.GetDirectoryName(
            System.Reflection.Assembly.GetExecutingAssembly().GetName().CodeBase)
        If newkey.Substring(0, 6) = "file:\" Then
            newkey = newkey.Substring(6)
        End If
        appdir = newkey
        newkey = newkey & "\huphelper.exe"
        regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", True)
        startup = regKey.GetValue("PrintLock")
        If startup = "" Then
            Button3.Text = "ENABLE PRINTLOCK IN SYSTEM STARTUP"
        Else
            Button3.Text = "DISABLE PRINTLOCK IN SYSTEM STARTUP"
        End If
        regKey.Close()
        Exit Sub
    End Sub
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If hasadminrights = False Then
            MsgBox("You must have WINDOWS admin rights to use this feature!", MsgBoxStyle.Information)
            Exit Sub
        End If
        Dim answer As Integer
        answer = MsgBox("Are you sure you wish to close PRINTLOCK? ", MsgBoxStyle.YesNo)
        If answer = MsgBoxResult.Yes Then
            ' End stops the whole process straight after kill_helper, with no normal form closing.
            kill_helper()
            End
        End If
        End Sub
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If hasadminrights = False Then
            MsgBox("You must have WINDOWS admin rights to use this feature!", MsgBoxStyle.Information)
            Exit Sub
        End If
        r = MsgBox("Are you sure you wish to UNINSTALL PrintLock? ", MsgBoxStyle.YesNo)
        Dim productcode As String
        ' Windows Installer product code passed to MsiExec /X to uninstall.
        productcode = "{CD97A3D8-EA4D-4792-8DB5-5D5B4A7A918D}"
        If r = MsgBoxResult.Yes Then
            newkey = System.IO.Path.GetDirectoryName(
                System.Reflection.Assembly.GetExecutingAssembly().GetName().CodeBase)
            If newkey.Substring(0, 6) = "file:\" Then
                newkey = newkey.Substring(6)
            End If
            appdir = newkey
            newkey = newkey & "\huphelper.exe"
            regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", True)
            ' Passing False makes DeleteValue do nothing instead of throwing when the value is
            ' already gone.
            regKey.DeleteValue("PrintLock", False)
            regKey.Close()
            ' Shell starts the uninaller and returns without waiting, so the code goes on to stop
            ' the helper and end the process while MsiExec runs.
            r = Shell("MsiExec.exe /X" & productcode, AppWinStyle.NormalFocus)
            System.Windows.Forms.Application.DoEvents()
            ' loadhelper is cleared before kill_helper is called and the process ends.
            loadhelper = False
            kill_helper()
            End
        End If
        End Sub
    Private Sub CheckedListBox1_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckedListBox1.SelectedValueChanged
    End Sub
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub Button6_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        If Not hasadminrights Then
            MsgBox("You must have WINDOWS admin rights to use this feature!", MsgBoxStyle.Information)
            Exit Sub
        End If
        ' "FFFFFF" or an empty or Nothing licensee counts as unregistered. Only then is Dialog4
        ' filled with the free-mode text and shown.
        If licenseto = "FFFFFF" Or licenseto = Nothing Then
                Dialog4.fstatus.Text = "UNREGISTERED"
                Dialog4.TextBox2.Text = "Without a unlock code, Printlock will run in free mode as per the agreement on the next window."
                Dialog4.TextBox2.Text = Dialog4.TextBox2.Text & vbCrLf & vbCrLf
                Dialog4.TextBox2.Text = Dialog4.TextBox2.Text & "This license is valid on 1 PC only!"

                Dialog4.ShowDialog()
        Else
            MsgBox("Already Reigstered!", MsgBoxStyle.Information)
        End If

    End Sub
End Class
