Namespace WindowsApplication1
Public Class AnalyticsTests

    <Fact>
    Public Sub OptedInStartPostsTheViewThenTheClosingEvent()
        ' Port 0 lets the system choose a free port. The listener is stopped at once so that
        ' HttpListener can claim that port under its prefix.
        Dim objPort As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        objPort.Start()
        Dim strUrl As String = "http://127.0.0.1:" & CType(objPort.LocalEndpoint, Net.IPEndPoint).Port & "/collect/"
        objPort.Stop()
        ' The listener thread and the test thread both use this list, so every access takes
        ' SyncLock on it.
        Dim lstHits As New List(Of String)
        Dim objListener As New Net.HttpListener
        objListener.Prefixes.Add(strUrl)
        objListener.Start()
        ' GetContext blocks until a hit arrives. Stopping or closing the listener makes it throw,
        ' which ends the loop, and IsBackground keeps the thread from holding the process open.
        Dim thrListen As New Threading.Thread(Sub()
                                                 Try
                                                     Do
                                                         Dim objContext As Net.HttpListenerContext = objListener.GetContext()
                                                         Using sr As New IO.StreamReader(objContext.Request.InputStream)
                                                             SyncLock lstHits
                                                                 lstHits.Add(sr.ReadToEnd())
                                                             End SyncLock
                                                         End Using
                                                         ' The body is stored before the response is sent.
                                                         ' Because the post in cUABrowser waits for the
                                                         ' answer, each hit is already in the list when its
                                                         ' post returns.
                                                         objContext.Response.Close()
                                                     Loop
                                                 Catch ex As Exception
                                                     'the listener was stopped
                                                 End Try
                                             End Sub) With {.IsBackground = True}
        thrListen.Start()
        Init()
        ' Deleting the key after Init removes the declined answer that Init stores, which leaves
        ' the program with no choice on record.
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\NORVERIO\CADD\Analytics", False)
        ' With this variable set, the test expects opt-in without any dialog, since no cDialogs is
        ' created before this part.
        Environment.SetEnvironmentVariable("USERDNSDOMAIN", "INTRANET.EXAMPLE")
        ' This points My.Settings.UACollectUrl, the URL the hits are posted to, at the local
        ' listener.
        My.MySettings.Default("UACollectUrl") = strUrl
        Try
            Using frm As frmChangePID = Open()
                Assert.True(frm.Visible)
            End Using
            SyncLock lstHits
                ' Disposing the form at the end of Using produces the second hit. Hit 0 is the
                ' screenview and hit 1 is the closing event for the same page.
                Assert.Equal(2, lstHits.Count)
                Assert.Contains("tid=UA-00000000-0", lstHits(0))
                Assert.Contains("t=screenview&cd=ChangePID.Open", lstHits(0))
                Assert.Contains("t=event&ec=ChangePID.Open", lstHits(1))
            End SyncLock
            Dim keyAnalytics = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\NORVERIO\CADD\Analytics")
            ' The choice is stored as the string "True", not as a Boolean.
            Assert.Equal("True", keyAnalytics.GetValue("boolOptIn"))

            ' Elsewhere the user is asked first; a Yes is stored and the same hits are posted.
            Init()
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\NORVERIO\CADD\Analytics", False)
            ' With the variable cleared, the program asks first, and cDialogs answers Yes.
            Environment.SetEnvironmentVariable("USERDNSDOMAIN", Nothing)
            Dim dlg As New cDialogs(cDialogs.Press("Yes"))
            Using frm As New frmChangePID
                frm.Show()
                Assert.True(dlg.Done)
                Assert.True(frm.Enabled)
            End Using
            SyncLock lstHits
                ' The second run adds its own view and closing event, which makes four hits.
                Assert.Equal(4, lstHits.Count)
            End SyncLock
            keyAnalytics = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\NORVERIO\CADD\Analytics")
            Assert.Equal("True", keyAnalytics.GetValue("boolOptIn"))

            objListener.Stop()
            ' The stopped listener gives no answer at all. send's filter passes that WebException
            ' on, post's Catch swallows it, and isOk stays False.
            Assert.False(registerUA("ChangePID.Open").browser.isOk)
        Finally
            ' The variable is cleared here so that later tests start without the opt-in path.
            ' Closing the listener ends the listener thread.
            Environment.SetEnvironmentVariable("USERDNSDOMAIN", Nothing)
            objListener.Close()
        End Try
    End Sub
End Class
End Namespace
