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

    ' What a program of this machine prints, once it has ended.
    Friend Function Output(program As String, args As String) As String
        Dim info As New ProcessStartInfo(program, args) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p As Process = Process.Start(info)
            Dim text As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return text
        End Using
    End Function

    Friend Function Xdotool(args As String) As String
        Return Output("xdotool", args).Trim()
    End Function

    ' The page of each picture in a PDF file (poppler's pdfimages).
    Friend Function PdfImagePages(pdf As String) As String()
        Return Output("pdfimages", "-list """ & pdf & """").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Skip(2).Select(Function(l) l.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)(0)).ToArray()
    End Function

    ' Pumps the forms' messages until done, doing again every second (first at once); fails with message after seconds.
    Friend Sub WaitUntil(done As Func(Of Boolean), again As Action, seconds As Integer, message As String)
        For i As Integer = 0 To seconds * 10 - 1
            If i Mod 10 = 0 Then again()
            Application.DoEvents()
            If done() Then Return
            Threading.Thread.Sleep(100)
        Next
        Throw New Exception(message)
    End Sub

    Private Failure As Exception

    ' Runs work on the first open form of type T (that fits) once it shows, e.g. inside a ShowDialog that the
    ' test starts through Handle. Should work fail, the form is closed and Handle throws its exception.
    Friend Sub OnForm(Of T As Form)(work As Action(Of T), Optional fits As Func(Of T, Boolean) = Nothing)
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   Dim f As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Visible AndAlso (fits Is Nothing OrElse fits(x)))
                                   If f Is Nothing Then Return
                                   timer.Stop()
                                   Try
                                       work(f)
                                   Catch ex As Exception
                                       Failure = ex
                                       f.Close()
                                   End Try
                               End Sub
        timer.Start()
    End Sub

    ' Answers the next file dialog (Mono's own dialog form) with path, or with Cancel when path is Nothing.
    Friend Sub OnFileDialog(path As String)
        OnForm(Of Form)(Sub(f)
                            If path IsNot Nothing Then f.Controls.OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                            f.Controls.OfType(Of Button)().First(Function(b) If(path Is Nothing, b.Text = "Cancel", b.Text = "Save" OrElse b.Text = "Open")).PerformClick()
                        End Sub, Function(f) f.GetType().Name = "DialogForm")
    End Sub

    ' Runs the action while a timer closes each message box that it opens; gives their texts.
    Friend Function Answered(action As Action) As String()
        Dim texts As New List(Of String)
        Using t As New Timer With {.Interval = 200}
            AddHandler t.Tick, Sub()
                                   For Each box In Application.OpenForms.OfType(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm").ToArray()
                                       texts.Add(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box))
                                       box.Close()
                                   Next
                               End Sub
            t.Start()
            action()
        End Using
        Return texts.ToArray()
    End Function

    ' Calls a form's private event handler as the control's event would. A message box that it shows fails the test.
    Friend Function Handle(target As Object, handler As String, Optional e As EventArgs = Nothing) As Object
        Failure = Nothing
        Dim result As Object = Nothing
        Dim boxes As String() = Answered(Sub() result = target.GetType().GetMethod(handler, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).Invoke(target, {target, e}))
        If Failure IsNot Nothing Then Throw Failure
        Assert.Empty(boxes)
        Return result
    End Function
End Module
