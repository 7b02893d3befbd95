''' <summary>
''' Start and the options kept in the INI file.
''' </summary>
Public Class FormTests

    <Fact>
    Public Sub Start_ShowsCaptionCombosAndSavedOptions()
        ' The Handshake value is not in the list and StopBits has no key, so both combos must keep
        ' their defaults.
        File.WriteAllLines(FormHost.IniFile, {"[Server]", "Port=50123", "[Client]", "NoDelay=False",
                                              "[COM]", "PortName=/dev/ttyS90", "BaudRate=19200", "Parity=Even", "Handshake=Bogus"})
        Using host As New FormHost
            Dim f As Form1 = host.Form
            host.Ui(Sub()
                        ' The window caption the form sets at start.
                        Assert.Equal("TalviTo 1.0", f.Text)
                        Assert.NotEmpty(f.cmb_PortName.Items)
                        ' Item counts for data bits, parity, stop bits and handshake, in that
                        ' order.
                        Assert.Equal({2, 5, 4, 4}, {f.cmb_DataBits.Items.Count, f.cmb_Parity.Items.Count,
                                                    f.cmb_StopBits.Items.Count, f.cmb_Handshake.Items.Count})
                        Assert.Equal("50123", f.txt_ServerPort.Text)
                        Assert.False(f.chk_ClientNoDelay.Checked)
                        Assert.Equal("Even", f.cmb_Parity.Text)
                        ' A value that is not in the list leaves the combo as it was; so does a missing key.
                        Assert.Equal("None", f.cmb_Handshake.Text)
                        Assert.Equal("One", f.cmb_StopBits.Text)
                        ' The saved COM port is opened at start with the saved baud rate and
                        ' parity.
                        Dim port As IO.Ports.SerialPort = host.Member("ComPort")
                        Assert.True(port.IsOpen)
                        Assert.Equal("/dev/ttyS90", port.PortName)
                        Assert.Equal(19200, port.BaudRate)
                        Assert.Equal(IO.Ports.Parity.Even, port.Parity)
                    End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub Options_AreBackAfterRestart()
        ' The first form saves the options when Dispose closes it; the second form reads them back
        ' from the same file.
        File.Delete(FormHost.IniFile)
        Using host As New FormHost
            Dim f As Form1 = host.Form
            host.Ui(Sub()
                        f.txt_ServerAddr.Text = "127.0.0.2"
                        f.txt_ServerTimeout.Text = "500"
                        f.chk_ServerNoDelay.Checked = False
                        f.txt_ClientPort.Text = "50999"
                        f.txt_BaudRate.Text = "115200"
                        ' Index 1 is "7" and index 2 is "Two", as the checks after the restart
                        ' show.
                        f.cmb_DataBits.SelectedIndex = 1
                        f.cmb_StopBits.SelectedIndex = 2
                    End Sub)
        End Using
        Using host As New FormHost
            Dim f As Form1 = host.Form
            host.Ui(Sub()
                        Assert.Equal("127.0.0.2", f.txt_ServerAddr.Text)
                        Assert.Equal("500", f.txt_ServerTimeout.Text)
                        Assert.False(f.chk_ServerNoDelay.Checked)
                        Assert.Equal("50999", f.txt_ClientPort.Text)
                        Assert.Equal("115200", f.txt_BaudRate.Text)
                        Assert.Equal("7", f.cmb_DataBits.Text)
                        Assert.Equal("Two", f.cmb_StopBits.Text)
                    End Sub)
        End Using
    End Sub

End Class
