Imports System.Reflection
Imports System.Runtime.CompilerServices

' Mono takes Application.StartupPath from the process's first argument, so each test runs its job
' again in a process started as this assembly in the test output folder, which is laid out as the
' programs' folder.
Module InProgram
    Dim child As Boolean

    Sub Main(args() As String)
        child = True
        IO.Directory.SetCurrentDirectory(Application.StartupPath)
        CallByName(Activator.CreateInstance(Type.GetType(args(0))), args(1), CallType.Method)
        ' Mono's Windows Forms fails in the finalizer of a form left open, so none is.
        For Each f In Application.OpenForms.Cast(Of Form).ToArray()
            f.Dispose()
        Next
    End Sub

    ' In the test host: runs the calling test in a new process and fails with what it printed.
    Function Spawned(test As Object, <CallerMemberName> Optional job As String = "") As Boolean
        If child Then Return False
        Dim p = Process.Start(New ProcessStartInfo("mono", """" & New Uri(Assembly.GetExecutingAssembly().CodeBase).LocalPath & """ " & test.GetType().FullName & " " & job) With {.UseShellExecute = False, .RedirectStandardError = True})
        Dim err = p.StandardError.ReadToEndAsync()
        If Not p.WaitForExit(120000) Then p.Kill()
        p.WaitForExit()
        Assert.True(p.ExitCode = 0, err.Result)
        Return True
    End Function

    ' Raises a control's event through its protected On<event> method, as Windows Forms does.
    Sub Raise(control As Control, name As String, e As EventArgs)
        control.GetType().GetMethod("On" & name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {e})
    End Sub

    ' Raises a command as the map page would, through the WebBrowser's own Navigating event.
    Sub Command(browser As WebBrowser, url As String)
        Raise(browser, "Navigating", New WebBrowserNavigatingEventArgs(New Uri(url), ""))
    End Sub

    ' Runs action and answers each modal dialog that it opens with result; gives their titles.
    Function Answer(result As DialogResult, action As Action) As List(Of String)
        Dim seen As New List(Of String)
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               For Each d As Form In Application.OpenForms
                                   If d.Modal AndAlso d.DialogResult = DialogResult.None Then
                                       seen.Add(d.Text)
                                       d.DialogResult = result
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
        action()
        t.Stop()
        Return seen
    End Function

    ' Waits for what a program that the job started writes into file.
    Sub WaitFor(file As String, text As String)
        For i = 1 To 100
            If IO.File.Exists(file) AndAlso IO.File.ReadAllText(file).Contains(text) Then Return
            Threading.Thread.Sleep(100)
        Next
        Assert.Fail(file & " has no " & text)
    End Sub

    Function Field(form As Object, name As String) As Object
        Return form.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form)
    End Function
End Module
