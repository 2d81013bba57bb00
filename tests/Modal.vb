' Gives the tests two helpers: CloseModal, which reads and dismisses the modal window an action
' opens, and FreePort, which finds an unused loopback port. Parallel test runs are turned off
' because the tests share settings, the registry key, the console and the open-forms list.
Imports System.Net
Imports System.Net.Sockets

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Modal

    ' Runs action, which opens a modal window (a message box or a dialog); reads that window's title
    ' and the texts it shows, closes it, and returns them (title first).
    Function CloseModal(ByVal action As Action) As List(Of String)
        Dim seen As List(Of String) = Nothing
        Dim opened = Application.OpenForms.Count
        Using watch As New Timer With {.Interval = 100}
            AddHandler watch.Tick,
                Sub()
                    ' The timer's Tick is delivered while the modal window pumps messages; a new
                    ' window is detected when OpenForms grows past the count taken before action.
                    If Application.OpenForms.Count <= opened Then Exit Sub
                    watch.Stop()
                    Dim window = Application.OpenForms(Application.OpenForms.Count - 1)
                    seen = New List(Of String) From {window.Text}
                    ' Only when the window's type has a private msgbox_text field is its value
                    ' added as the message text.
                    Dim message = window.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    If message IsNot Nothing Then seen.Add(message.GetValue(window))
                    For Each control As Control In window.Controls
                        seen.Add(control.Text)
                    Next
                    window.Close()
                End Sub
            watch.Start()
            action()
        End Using
        ' If no window ever opened, seen is still Nothing here and the test fails.
        Assert.NotNull(seen)
        Return seen
    End Function

    Function FreePort() As Integer
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        FreePort = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
    End Function
End Module
