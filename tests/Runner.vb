''' <summary>
''' Runs the [Fact] methods of this assembly under Mono, each in a process of its own, since the
''' program keeps its state in modules and ends with Application.Exit. "tests.exe Name" runs the
''' tests whose Class.Method contains Name; "tests.exe --one Class.Method" runs one in-process.
''' </summary>
Public Module Runner
    <STAThread>
    Public Function Main(ByVal args As String()) As Integer
        Dim facts = From t In GetType(Runner).Assembly.GetTypes() From m In t.GetMethods()
                    Where m.GetCustomAttributes(GetType(FactAttribute), True).Any() Select m
        If args.Length = 2 AndAlso args(0) = "--one" Then
            Dim m = facts.First(Function(x) x.DeclaringType.Name & "." & x.Name = args(1))
            Try
                m.Invoke(Activator.CreateInstance(m.DeclaringType), Nothing)
                Return 0
            Catch ex As Reflection.TargetInvocationException
                Console.WriteLine(ex.InnerException.ToString())
                Return 1
            End Try
        End If
        Dim passed = 0, failed = 0
        For Each m In facts
            Dim name = m.DeclaringType.Name & "." & m.Name
            If args.Length > 0 AndAlso Not name.Contains(args(0)) Then Continue For
            Dim p = Process.Start(New ProcessStartInfo("mono", "--debug """ & GetType(Runner).Assembly.Location & """ --one " & name) With {
                .UseShellExecute = False, .RedirectStandardOutput = True})
            Dim output = p.StandardOutput.ReadToEndAsync()
            Dim ok = p.WaitForExit(180000) AndAlso p.ExitCode = 0
            If Not p.HasExited Then p.Kill()
            If ok Then passed += 1 Else failed += 1
            Console.WriteLine(If(ok, "PASS ", "FAIL ") & name)
            If Not ok Then Console.WriteLine(output.Result)
        Next
        Console.WriteLine(passed & " passed, " & failed & " failed")
        Return If(failed = 0 AndAlso passed > 0, 0, 1)
    End Function
End Module
