' Started at boot by the Run value: starts symeria.exe from its own folder whenever none runs.
Module huphelper
    ReadOnly program As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "symeria.exe")

    Sub Main()
        Do
            If Not Running() Then Process.Start(program)
            Threading.Thread.Sleep(3000)
        Loop
    End Sub

    ' Mono names another managed program after its runtime (mono-sgen): there the program is known by its module.
    Function Running() As Boolean
        For Each p In Process.GetProcessesByName("symeria").Concat(Process.GetProcessesByName("mono-sgen"))
            Try
                If p.Modules.Cast(Of ProcessModule).Any(Function(m) m.FileName = program) Then Return True
            Catch ex As InvalidOperationException
                ' it has ended meanwhile
            End Try
        Next
        Return False
    End Function
End Module
