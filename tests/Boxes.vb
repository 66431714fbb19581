Imports Program = symeria.My.MyProject

' Test helpers: answer the program's modal boxes, wait while its timers run, and ask CUPS about jobs.
Module Boxes
    ' What each box that came up said: a message box's text, else the form's name.
    Public Said As New List(Of String)
    Dim answerer As Timer

    ' Answers the modal boxes in turn from a WinForms timer on the test's thread; a box beyond the steps is closed.
    Sub Answer(ByVal ParamArray steps() As Action(Of Form))
        Dim pending As New Queue(Of Action(Of Form))(steps)
        Dim busy As Form = Nothing
        If answerer IsNot Nothing Then answerer.Dispose()
        Said.Clear()
        answerer = New Timer With {.Interval = 200, .Enabled = True}
        AddHandler answerer.Tick,
            Sub()
                Dim box = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
                If box Is Nothing OrElse box Is busy Then Return
                busy = box
                Dim text = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Said.Add(If(text Is Nothing, box.Name, text.GetValue(box)))
                Dim answer = If(pending.Count > 0, pending.Dequeue(), Sub(f As Form) f.Close())
                box.BeginInvoke(Sub()
                                    answer(box)
                                    busy = Nothing
                                End Sub)
            End Sub
    End Sub

    ReadOnly Property Yes As Action(Of Form) = Sub(f) f.DialogResult = DialogResult.Yes
    ReadOnly Property No As Action(Of Form) = Sub(f) f.DialogResult = DialogResult.No
    ReadOnly Property Ok As Action(Of Form) = Sub(f) f.Close()

    ' Types a password into Dialog5 and presses OK.
    Function Type(ByVal password As String) As Action(Of Form)
        Return Sub(f)
                   Program.Forms.Dialog5.TextBox3.Text = password
                   Program.Forms.Dialog5.OK_Button.PerformClick()
               End Sub
    End Function

    Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 20) As Boolean
        Dim limit = Now.AddSeconds(seconds)
        Do Until condition() OrElse Now > limit
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
        Return condition()
    End Function

    Function Run(ByVal tool As String, ByVal arguments As String) As String
        Dim p = Process.Start(New ProcessStartInfo(tool, arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim output = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return output
    End Function

    ' Sends a print job and returns its id, as "Printer1-12".
    Function Print(ByVal printer As String, ByVal title As String, Optional ByVal hold As String = "") As String
        Return Run("lp", "-d " & printer & " -t " & title & hold & " /etc/hostname").Split(" "c)(3)
    End Function

    Function JobNumber(ByVal job As String) As Integer
        Return CInt(job.Substring(job.LastIndexOf("-"c) + 1))
    End Function

    Function Waiting() As String()
        Return Run("lpstat", "-o").Split(ChrW(10)).Where(Function(l) l <> "").Select(Function(l) l.Split(" "c)(0)).ToArray()
    End Function

    Function Held() As String()
        Dim lines = Run("lpstat", "-l -o").Split(ChrW(10))
        Return Enumerable.Range(1, lines.Length - 1).Where(Function(i) lines(i).Contains("job-hold-until-specified")).Select(Function(i) lines(i - 1).Split(" "c)(0)).ToArray()
    End Function

    Function Pids(ByVal commandLine As String) As String
        Return Run("pgrep", "-f " & commandLine)
    End Function

    ' Run as a child process by the shut-down and uninstall tests, since the program's End ends its whole process:
    ' opens the console, presses the button named by its argument and answers Yes.
    Function Main(ByVal args() As String) As Integer
        Program.Forms.Form1.Show()
        Program.Forms.Dialog2.Show()
        Answer(Yes)
        CType(Program.Forms.Dialog2.Controls(args(0)), Button).PerformClick()
        Return 1
    End Function
End Module
