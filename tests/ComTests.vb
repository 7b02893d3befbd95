Imports System.Drawing
Imports System.Net
Imports System.Reflection

''' <summary>
''' The COM side, on the virtual port pair that stubs/virtual-com.sh starts: the form uses
''' /dev/ttyS90, and the test talks on the pair's other end, /dev/ttyS91.
''' </summary>
Public Class ComTests

    ''' <summary>
    ''' The form's end of the pair; OtherEnd opens the other end, /dev/ttyS91, so the two ports
    ''' exchange bytes between test and form.
    ''' </summary>
    Private Const FormPort As String = "/dev/ttyS90"

    ''' <summary>Raises a combo's event as a click does, so the form's handler runs.</summary>
    Private Shared Sub Raise(ByVal combo As ComboBox, ByVal name As String)
        ' OnDropDown and OnDropDownClosed are protected members of ComboBox, so they are found
        ' with NonPublic binding and invoked with empty arguments; each raises the matching event,
        ' and the form's handler for it runs as it would on a real click.
        GetType(ComboBox).GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(combo, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' The order follows a user: opening the list lets the form fill it, the choice is made, and
    ''' closing the list is what opens the chosen port.
    ''' </summary>
    Private Shared Sub ChoosePort(ByVal f As Form1, ByVal name As String)
        Raise(f.cmb_PortName, "OnDropDown")
        f.cmb_PortName.SelectedIndex = f.cmb_PortName.Items.IndexOf(name)
        Raise(f.cmb_PortName, "OnDropDownClosed")
    End Sub

    Private Shared Function OtherEnd() As IO.Ports.SerialPort
        Dim port As New IO.Ports.SerialPort("/dev/ttyS91")
        port.Open()
        ' Bytes that reached the port before the test are dropped, so every later read holds only
        ' what the test caused.
        port.DiscardInBuffer()
        Return port
    End Function

    <Fact>
    Public Sub Setup_OpensTheChosenPortWithItsOptions()
        ' With no INI file the form starts with its defaults, so earlier tests leave nothing
        ' behind.
        File.Delete(FormHost.IniFile)
        Using host As New FormHost
            Dim f As Form1 = host.Form
            Dim port As IO.Ports.SerialPort = host.Member("ComPort")
            host.Ui(Sub()
                        ' The list is emptied first, so finding /dev/ttyS91 in it afterwards shows
                        ' that the drop-down filled it again.
                        f.cmb_PortName.Items.Clear()
                        f.txt_BaudRate.Text = "57600"
                        f.cmb_DataBits.SelectedItem = "7"
                        f.cmb_Parity.SelectedItem = "Even"
                        f.cmb_StopBits.SelectedItem = "Two"
                        f.cmb_Handshake.SelectedItem = "RequestToSend"
                        ChoosePort(f, FormPort)
                        Assert.Contains("/dev/ttyS91", f.cmb_PortName.Items.Cast(Of String))
                        ' Closing the list opened the form's end with every option taken from the
                        ' controls set above.
                        Assert.True(port.IsOpen)
                        Assert.Equal(FormPort, port.PortName)
                        Assert.Equal({"57600", "7", "Even", "Two", "RequestToSend"},
                                     {port.BaudRate.ToString, port.DataBits.ToString, port.Parity.ToString,
                                      port.StopBits.ToString, port.Handshake.ToString})
                        ' White is the combo's colour once the port has opened.
                        Assert.Equal(Color.White, f.cmb_PortName.BackColor)

                        ' A port that has gone since the list was filled does not open.
                        f.cmb_PortName.SelectedIndex = f.cmb_PortName.Items.Add("/dev/ttyS99")
                        ' Both the port name and the baud rate are bad here; after the failed open
                        ' the port stays closed, the combo takes the colour 255, 150, 60 and the
                        ' baud box is reset to 9600.
                        f.txt_BaudRate.Text = "99000001"
                        Raise(f.cmb_PortName, "OnDropDownClosed")
                        Assert.False(port.IsOpen)
                        Assert.Equal(Color.FromArgb(255, 150, 60), f.cmb_PortName.BackColor)
                        Assert.Equal("9600", f.txt_BaudRate.Text)
                    End Sub)
        End Using
    End Sub

    ''' <summary>
    ''' Bytes from the TCP peer reach the other end of the pair, and a burst from the other end,
    ''' longer than the form's 5001-byte chunk, reaches the TCP peer whole and in order.
    ''' </summary>
    Private Shared Sub AssertBridge(ByVal host As FormHost, ByVal tcp As NetworkStream, ByVal com As IO.Ports.SerialPort)
        Dim f As Form1 = host.Form
        Dim toCom As Byte() = {10, 20, 30, 40, 50, 60, 70, 80, 90, 100}
        ' Ten bytes written by the TCP peer must come out of the other end unchanged, and the RX
        ' counter must show 10.
        tcp.Write(toCom, 0, toCom.Length)
        Assert.Equal(toCom, FormHost.ReadBytes(com.BaseStream, toCom.Length))
        host.WaitFor(Function() f.lbl_RxData.Text = "10", "RX bytes 10")

        ' Values run 0 to 250 and then start again (byte 251 is 0), so a chunk that is lost,
        ' doubled or out of order makes the comparison fail; 12000 bytes in 5001-byte chunks are
        ' 5001, 5001 and 1998.
        Dim burst(11999) As Byte
        For i As Integer = 0 To burst.Length - 1
            burst(i) = CByte(i Mod 251)
        Next
        com.Write(burst, 0, burst.Length)
        Assert.Equal(burst, FormHost.ReadBytes(tcp, burst.Length))
        ' The TX counter adds up every chunk, so it reaches 12000 only when the whole burst was
        ' sent.
        host.WaitFor(Function() f.lbl_TxData.Text = "12000", "TX bytes 12000")
    End Sub

    <Fact>
    Public Sub ServerBridge_PassesBytesBothWays()
        File.Delete(FormHost.IniFile)
        Using host As New FormHost, com As IO.Ports.SerialPort = OtherEnd()
            host.Ui(Sub()
                        ' The COM port is chosen before the server starts, so the bridge is
                        ' complete when the peer connects.
                        ChoosePort(host.Form, FormPort)
                        host.Form.txt_ServerPort.Text = "50321"
                        host.Form.btn_Server.PerformClick()
                    End Sub)
            Using peer As New TcpClient("127.0.0.1", 50321)
                ' The test waits for this status, so the form has taken the connection before any
                ' bytes are written.
                host.WaitForStatus("Client connected")
                AssertBridge(host, peer.GetStream, com)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ClientBridge_PassesBytesBothWays()
        File.Delete(FormHost.IniFile)
        ' Client mode connects at once, so the listener must already be running; the Finally block
        ' stops it even when an assertion fails.
        Dim server As New TcpListener(IPAddress.Loopback, 50322)
        server.Start()
        Try
            Using host As New FormHost, com As IO.Ports.SerialPort = OtherEnd()
                host.Ui(Sub()
                            ChoosePort(host.Form, FormPort)
                            host.Form.txt_ClientPort.Text = "50322"
                            host.Form.btn_Client.PerformClick()
                        End Sub)
                ' FormHost.Accept waits up to 10 s for the form's client to connect.
                Using peer As TcpClient = FormHost.Accept(server)
                    host.WaitForStatus("Connected to")
                    AssertBridge(host, peer.GetStream, com)
                End Using
            End Using
        Finally
            server.Stop()
        End Try
    End Sub

End Class
