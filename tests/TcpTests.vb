Imports System.Net

''' <summary>
''' Server and client mode on the TCP side: the bytes, the counters and the status box.
''' </summary>
Public Class TcpTests

    <Fact>
    Public Sub Server_CountsBothWaysAndStopsListening()
        ' With no INI file the server address stays at its default, which the status below shows
        ' as 127.0.0.1.
        File.Delete(FormHost.IniFile)
        Using host As New FormHost
            Dim f As Form1 = host.Form
            host.Ui(Sub()
                        f.txt_ServerPort.Text = "50311"
                        f.btn_Server.PerformClick()
                    End Sub)
            host.WaitForStatus("Listening on 127.0.0.1:50311")
            Using peer As New TcpClient("127.0.0.1", 50311)
                host.WaitForStatus("Client connected")
                ' Five bytes from the peer raise dataReceived, and the RX counter shows 5.
                peer.GetStream.Write({1, 2, 3, 4, 5}, 0, 5)
                host.WaitFor(Function() f.lbl_RxData.Text = "5", "RX bytes 5")
                ' A count of 3 sends only the first three bytes, so the trailing 0 never reaches
                ' the peer and TX shows 3.
                host.Member("sockServer").SendData(New Byte() {7, 8, 9, 0}, 3)
                Assert.Equal(New Byte() {7, 8, 9}, FormHost.ReadBytes(peer.GetStream, 3))
                host.WaitFor(Function() f.lbl_TxData.Text = "3", "TX bytes 3")
            End Using
            ' Closing the peer makes the pending read end with 0 bytes; Disconnected logs this and
            ' accepts again, so the next client can connect.
            host.WaitForStatus("Client disconnected")
            ' The next client is accepted once the first has gone.
            Using peer As New TcpClient("127.0.0.1", 50311)
                host.WaitForStatus("Client connected")
            End Using
            host.WaitForStatus("Client disconnected")
            ' The second click stops the server: the listener is closed, so a new connection is
            ' refused.
            host.Ui(Sub() f.btn_Server.PerformClick())
            host.WaitForStatus("Server stopped")
            Assert.Throws(Of SocketException)(Function() New TcpClient("127.0.0.1", 50311))
        End Using
    End Sub

    <Fact>
    Public Sub Server_PortInUse_IsLogged()
        File.Delete(FormHost.IniFile)
        ' The other listener holds the port, so Bind fails; Start catches the error and logs it.
        Dim other As New TcpListener(IPAddress.Loopback, 50313)
        other.Start()
        Try
            Using host As New FormHost
                host.Ui(Sub()
                            host.Form.txt_ServerPort.Text = "50313"
                            host.Form.btn_Server.PerformClick()
                        End Sub)
                host.WaitForStatus("Server error")
            End Using
        Finally
            other.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub Client_RetriesUntilServerListens_CountsBothWaysAndStops()
        File.Delete(FormHost.IniFile)
        Using host As New FormHost
            Dim f As Form1 = host.Form
            host.Ui(Sub()
                        f.txt_ClientPort.Text = "50312"
                        f.btn_Client.PerformClick()
                    End Sub)
            ' No server is listening yet, so the connection is refused and serverNotReachable is
            ' raised; the form connects again until the listener below starts.
            host.WaitForStatus("Server not reachable")
            Dim server As New TcpListener(IPAddress.Loopback, 50312)
            server.Start()
            Try
                ' Accept waits up to 10 s, which covers several retries of 1000 ms each.
                Using peer As TcpClient = FormHost.Accept(server)
                    host.WaitForStatus("Connected to 127.0.0.1:50312")
                    peer.GetStream.Write({1, 2, 3, 4}, 0, 4)
                    host.WaitFor(Function() f.lbl_RxData.Text = "4", "RX bytes 4")
                    host.Member("sockClient").SendData(New Byte() {5, 6}, 2)
                    Assert.Equal(New Byte() {5, 6}, FormHost.ReadBytes(peer.GetStream, 2))
                    host.WaitFor(Function() f.lbl_TxData.Text = "2", "TX bytes 2")
                End Using
                ' A lost connection counts as not reachable: the client connects again.
                host.WaitForStatus("Connection closed")
                ' After the peer closed, Disconnected raised serverNotReachable, so the client
                ' connects again without a click.
                Using again As TcpClient = FormHost.Accept(server)
                    host.WaitForStatus("Connected to 127.0.0.1:50312")
                    host.Ui(Sub() f.btn_Client.PerformClick())
                    host.WaitForStatus("Client stopped")
                    ' A read of 0 bytes shows that stopping the client closed its socket.
                    Assert.Equal(0, again.GetStream.Read(New Byte(0) {}, 0, 1))
                End Using
                ' 2500 ms is longer than two retry delays of 1000 ms, so an empty queue of pending
                ' connections means no retry ran after the stop.
                Thread.Sleep(2500)
                Assert.False(server.Pending, "the client went on retrying after it was stopped")
            Finally
                server.Stop()
            End Try
        End Using
    End Sub

End Class
