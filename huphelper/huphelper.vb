' Started at boot by the Run value: starts symeria.exe from its own folder whenever none runs.
Module huphelper
    ReadOnly program As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "symeria.exe")

    Sub Main()
        Do
            If Not Running() Then Process.Start(program)
            Threading.Thread.Sleep(3000)
        Loop
    End Sub

    ' Mono names another managed program after its runtime (mono-sgen) and gives the runtime's path for each of its
    ' modules: there the program is known by the files it has mapped.
    Function Running() As Boolean
        For Each p In Process.GetProcessesByName("symeria").Concat(Process.GetProcessesByName("mono-sgen"))
            Try
                If p.Modules.Cast(Of ProcessModule).Any(Function(m) m.FileName = program) OrElse
                    IO.File.ReadAllText("/proc/" & p.Id & "/maps").Contains(" " & program & vbLf) Then Return True
            Catch ex As InvalidOperationException
                ' it has ended meanwhile
            Catch ex As IO.IOException
                ' it has ended meanwhile, or there is no /proc
            End Try
        Next
        Return False
    End Function
End Module
