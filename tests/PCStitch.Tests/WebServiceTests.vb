''' <summary>
''' The web-service client against the stand-in server (started in-process on a free loopback
''' port), User Group > Browse through frmPatternSelector, and Share's demo check.
''' </summary>
Public Class WebServiceTests

    ''' <summary>
    ''' The server, the temporary pattern folder and the service address are set once in StartServer
    ''' and shared by every test in the class.
    ''' </summary>
    Private mServer As System.Net.HttpListener
    Private mStore As String
    Private mUrl As String

    ''' <summary>
    ''' Binding to port 0 makes the system choose an unused loopback port. The listener is stopped
    ''' straight away, so the port is only likely to be free, not held.
    ''' </summary>
    Private Shared Function FreePort() As Integer
        Dim l As New System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, 0)
        l.Start()
        FreePort = CType(l.LocalEndpoint, System.Net.IPEndPoint).Port
        l.Stop()
    End Function

    ''' <summary>Pumps messages until cond holds (completions may be posted to this thread's loop).</summary>
    Private Shared Sub WaitFor(ByVal cond As Func(Of Boolean))
        ' Gives up after 15 seconds. The final assertion checks the condition again, so a timeout
        ' fails with "timed out" and does not pass silently.
        Dim lEnd As Date = Now.AddSeconds(15)
        Do Until cond() OrElse Now > lEnd
            Application.DoEvents()
            System.Threading.Thread.Sleep(20)
        Loop
        Assert.That(cond(), "timed out")
    End Sub

    <OneTimeSetUp> Public Sub StartServer()
        ' A GUID keeps each run's folder separate. Rose and Tulip are the only files, which the
        ' list and the share checks rely on.
        mStore = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "PCSStore" & Guid.NewGuid.ToString("N"))
        System.IO.Directory.CreateDirectory(mStore)
        For Each lTitle As String In {"Rose", "Tulip"}
            Dim p As New PCStitch_10.aPattern With {.Title = lTitle, .Author = "Tester", .Width = 10, .Height = 8}
            p.Save(System.IO.Path.Combine(mStore, lTitle & ".pcsx"))
        Next
        Dim lPort As Integer = FreePort()
        mServer = PCSServer.StandInServer.Start(lPort, mStore)
        mUrl = "http://127.0.0.1:" & lPort & "/PCSService.asmx"
    End Sub

    <OneTimeTearDown> Public Sub StopServer()
        ' The server is closed before its folder is deleted.
        mServer.Close()
        System.IO.Directory.Delete(mStore, True)
    End Sub

    <Test> Public Sub AsyncCall_Reply_Error_Cancel()
        Dim c As New PCS.localhost.PCSWebService With {.Url = mUrl}
        Dim lList As PCS.localhost.GetPatternListCompletedEventArgs = Nothing
        AddHandler c.GetPatternListCompleted, Sub(s, e) lList = e
        ' The user state passed here must come back unchanged on the completion arguments.
        c.GetPatternListAsync("reply")
        WaitFor(Function() lList IsNot Nothing)
        Assert.That(lList.UserState, [Is].EqualTo("reply"))
        Assert.That(lList.Result, [Is].EqualTo("Rose.pcsx" & vbLf & "Tulip.pcsx"))

        ' Nothing listens on this port: the call fails and Result throws the call's error.
        c.Url = "http://127.0.0.1:" & FreePort() & "/PCSService.asmx"
        ' Reset so that WaitFor waits for this call's completion and not the earlier reply.
        lList = Nothing
        c.GetPatternListAsync("failed")
        WaitFor(Function() lList IsNot Nothing)
        Assert.That(lList.Error, [Is].InstanceOf(Of System.Net.WebException))
        Dim lFailed = lList
        ' Reading Result on a failed call throws TargetInvocationException, and its inner
        ' exception is the very object held in Error.
        Assert.That(Assert.Throws(Of System.Reflection.TargetInvocationException)(Function() lFailed.Result).InnerException, [Is].SameAs(lFailed.Error))

        ' This listener never answers, so the call is still pending when it is cancelled.
        Dim lSilent As New System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, 0)
        ' The listener accepts connections but never sends a reply, so the request is still open
        ' when CancelAsync runs.
        lSilent.Start()
        Try
            c.Url = "http://127.0.0.1:" & CType(lSilent.LocalEndpoint, System.Net.IPEndPoint).Port & "/PCSService.asmx"
            Dim lFile As PCS.localhost.GetFileCompletedEventArgs = Nothing
            AddHandler c.GetFileCompleted, Sub(s, e) lFile = e
            c.GetFileAsync("Rose.pcsx", "cancel")
            ' Cancellation is matched by the same user state token given to GetFileAsync.
            c.CancelAsync("cancel")
            WaitFor(Function() lFile IsNot Nothing)
            Assert.That(lFile.Cancelled, [Is].True)
            Assert.Throws(Of InvalidOperationException)(Function() lFile.Result)
        Finally
            lSilent.Stop()
        End Try
    End Sub

    <Test> Public Sub Browse_ListsDetailsAndOpens()
        ' Another test may already have built the main window in this process, so it is built only
        ' when it is missing.
        If PCStitch_10.Main.gfrmMainForm Is Nothing Then PCStitch_10.Main.Initialize(New String() {})
        PCStitch_10.Main.gfrmMainForm.Show()
        Dim f As New PCStitch_10.frmPatternSelector
        ' The service address is set before the dialog is shown, so its list request goes to the
        ' local server.
        f.theService.Url = mUrl
        DialogDriver.Answer(Sub() PCStitch_10.ShowPCSDialog(f),
                            Sub(d As Form)
                                WaitFor(Function() f.lstPatterns.Items.Count = 2)
                                f.lstPatterns.SelectedItem = "Tulip.pcsx"
                                WaitFor(Function() f.txtDetails.Text.Contains("Title: Tulip"))
                                f.cmdOpen.PerformClick()
                                ' Once DialogResult is OK the dialog closes and Answer returns,
                                ' which makes the opened pattern available below.
                                WaitFor(Function() f.DialogResult = DialogResult.OK)
                            End Sub)
        Dim p As PCStitch_10.aPattern = PCStitch_10.Main.gActivePattern
        Assert.That(p.Title, [Is].EqualTo("Tulip"))
        Assert.That(System.IO.Path.GetFileName(p.thePath), [Is].EqualTo("Tulip.pcsx"))
        ' Closes the pattern window opened here, so the main window's children do not pile up
        ' across tests.
        PCStitch_10.Main.gfrmMainForm.MdiChildren.OfType(Of PCStitch_10.frmPattern)().Last.Close()
    End Sub

    <Test> Public Sub Share_StopsAtTheDemoCheck()
        ' Share works on the active pattern, so one is loaded from the store.
        PCStitch_10.Main.gActivePattern = PCStitch_10.aPattern.Load(System.IO.Path.Combine(mStore, "Rose.pcsx"))
        Dim lShown As Form = Nothing
        ' Would close (and record) a share dialog if one opened.
        Using t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   lShown = Application.OpenForms.OfType(Of PCStitch_10.frmPatternShare)().FirstOrDefault()
                                   If lShown IsNot Nothing Then lShown.Close()
                               End Sub
            t.Start()
            PCStitch_10.UserGroupFuncs.UserGroupShare()
        End Using
        ' Cleared so that later tests do not find Rose still active.
        PCStitch_10.Main.gActivePattern = Nothing
        Assert.That(PCStitch_10.DemoFuncs.DemoMode(False), [Is].True)
        Assert.That(lShown, [Is].Null, "no share dialog")
        ' Only the two seeded files remain, so no pattern reached the store.
        Assert.That(System.IO.Directory.GetFiles(mStore).Length, [Is].EqualTo(2), "nothing was shared")
    End Sub

End Class
