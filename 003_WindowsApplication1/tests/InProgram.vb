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

    ' Raises a command as the map page would, through the WebBrowser's own Navigating event.
    Sub Command(browser As WebBrowser, url As String)
        GetType(WebBrowser).GetMethod("OnNavigating", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(browser, {New WebBrowserNavigatingEventArgs(New Uri(url), "")})
    End Sub

    ' Runs action and answers the modal dialog that it opens with result; gives the dialog's text.
    Function Answer(result As DialogResult, action As Action) As String
        Dim seen As String = Nothing
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               For Each d As Form In Application.OpenForms
                                   If d.Modal Then
                                       seen = d.Text
                                       d.DialogResult = result
                                       t.Stop()
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
        action()
        t.Stop()
        Return seen
    End Function

    Function Field(form As Object, name As String) As Object
        Return form.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form)
    End Function
End Module
