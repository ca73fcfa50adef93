' Helpers of the tests: run a program of bin/ as a user starts it, find its windows, and work a modal form.

Friend Module TestUi
    Friend ReadOnly BinDir As String = AppDomain.CurrentDomain.BaseDirectory

    Friend Function StartProgram(exe As String, args As String) As Process
        Dim info As New ProcessStartInfo("mono", exe & " " & args) With {.WorkingDirectory = BinDir, .UseShellExecute = False}
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        Return Process.Start(info)
    End Function

    ' The id of a visible window whose title is exactly title, or "" when none shows within the time.
    Friend Function WaitForWindow(title As String, Optional seconds As Integer = 20) As String
        For i As Integer = 1 To seconds * 2
            Dim found As String = Xdotool("search --onlyvisible --name ^" & title & "$").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).FirstOrDefault()
            If found IsNot Nothing Then Return found
            Threading.Thread.Sleep(500)
        Next
        Return ""
    End Function

    Friend Function Xdotool(args As String) As String
        Dim info As New ProcessStartInfo("xdotool", args) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p As Process = Process.Start(info)
            Dim output As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return output.Trim()
        End Using
    End Function

    ' Runs work on the first open form of type T once it shows (e.g. inside a ShowDialog the test started).
    Friend Sub OnForm(Of T As Form)(work As Action(Of T))
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   Dim f As T = Application.OpenForms.OfType(Of T)().FirstOrDefault()
                                   If f Is Nothing OrElse Not f.Visible Then Return
                                   timer.Stop()
                                   work(f)
                               End Sub
        timer.Start()
    End Sub

    ' Calls a form's private event handler as the control's event would.
    Friend Function Handle(target As Object, handler As String, Optional e As EventArgs = Nothing) As Object
        Return target.GetType().GetMethod(handler, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).Invoke(target, {target, e})
    End Function
End Module
