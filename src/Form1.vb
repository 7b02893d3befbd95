' Bridges a serial port and one TCP connection, where the form acts as either a TCP server or a
' TCP client. Bytes read from the serial port go to whichever socket object is set, and bytes
' received over TCP are written to the serial port when it is open. The options live in an INI
' file beside the program: they are read into the controls at load and written back on closing,
' through a single table that maps each key to its control. Counters and the status box are
' updated through Invoke whenever a caller is off the UI thread, as the serial DataReceived event
' always is.
Imports System.IO
Imports System.IO.Ports
Imports System.Net.Sockets


Public Class Form1

#Region " Load "

    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Text = AppTitleAndVersion(False)

        ' The combos must be filled first, because Load_INI selects a saved combo value with
        ' FindStringExact, which finds nothing in an empty list.
        InitAllCombo()
        Load_INI()

        ' Opens the port with the loaded options. A failure only colours the port combo, so
        ' loading still completes.
        ComPort_Init()

        ' Set last, so DropDownClosed cannot reopen the port while the options are still being
        ' set.
        EventsAreEnabled = True
    End Sub

    ' False while the form loads, so the combo events do not act on half-set options.
    Private EventsAreEnabled As Boolean

    ''' <summary>
    ''' The program's title and version: major.minor, or all four parts when fullVersion is set.
    ''' </summary>
    Private Function AppTitleAndVersion(ByVal fullVersion As Boolean) As String
        Dim ver As Version = GetType(Form1).Assembly.GetName.Version
        Return Me.ProductName & " " & ver.ToString(If(fullVersion, 4, 2))
    End Function

    Private Sub Form_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Save the options in the INI file
        Save_INI()

        ' DiscardInBuffer throws on a closed port, but Close does not, so only the discard is
        ' guarded.
        If ComPort.IsOpen Then ComPort.DiscardInBuffer()
        ComPort.Close()

        ' Close TCP client
        If sockClient IsNot Nothing Then
            sockClient.StopClient()
            sockClient = Nothing
        End If

        ' Close TCP server
        If sockServer IsNot Nothing Then
            sockServer.StopListener()
            sockServer = Nothing
        End If

    End Sub

#End Region

#Region " INI file "

    ' The options kept in the INI file, as "Section/Key" and the control that shows each.
    Private Function IniOptions() As Dictionary(Of String, Control)
        ' Save_INI writes a section header each time the prefix before "/" changes while it walks
        ' this table, so keep each section's entries together to get one header per section.
        Return New Dictionary(Of String, Control) From {
            {"Server/Address", txt_ServerAddr}, {"Server/Port", txt_ServerPort},
            {"Server/Timeout", txt_ServerTimeout}, {"Server/NoDelay", chk_ServerNoDelay},
            {"Client/Address", txt_ClientAddr}, {"Client/Port", txt_ClientPort},
            {"Client/Timeout", txt_ClientTimeout}, {"Client/NoDelay", chk_ClientNoDelay},
            {"COM/PortName", cmb_PortName}, {"COM/BaudRate", txt_BaudRate},
            {"COM/DataBits", cmb_DataBits}, {"COM/Parity", cmb_Parity},
            {"COM/StopBits", cmb_StopBits}, {"COM/Handshake", cmb_Handshake}}
    End Function

    Private Function IniFile() As String
        ' The file sits in the program's own folder.
        Return Path.Combine(Application.StartupPath, "TalviTo.ini")
    End Function

    ''' <summary>
    ''' Shows the saved options. A missing file or key leaves the control as it is, and so does a
    ''' combo value that is not in its list.
    ''' </summary>
    Private Sub Load_INI()
        If Not File.Exists(IniFile()) Then Exit Sub
        Dim values As New Dictionary(Of String, String)
        Dim section As String = ""
        ' Lines that come before any header get section "", which matches no option. A repeated
        ' key keeps its last value.
        For Each line As String In File.ReadAllLines(IniFile())
            line = line.Trim
            If line.StartsWith("[") AndAlso line.EndsWith("]") Then
                section = line.Substring(1, line.Length - 2)
            ElseIf line.Contains("=") Then
                Dim eq As Integer = line.IndexOf("=")
                ' The line splits at the first "=", so "BaudRate = 115200" under "[COM]" stores
                ' "COM/BaudRate" as "115200", and a value may itself contain "=".
                values(section & "/" & line.Substring(0, eq).Trim) = line.Substring(eq + 1).Trim
            End If
        Next
        For Each opt As KeyValuePair(Of String, Control) In IniOptions()
            If Not values.ContainsKey(opt.Key) Then Continue For
            Dim value As String = values(opt.Key)
            If TypeOf opt.Value Is CheckBox Then
                ' Only the exact text "True" checks the box, which is what Save_INI writes. Any
                ' other text, "true" included, leaves it unchecked.
                CType(opt.Value, CheckBox).Checked = (value = Boolean.TrueString)
            ElseIf TypeOf opt.Value Is ComboBox Then
                Dim index As Integer = CType(opt.Value, ComboBox).FindStringExact(value)
                If index >= 0 Then CType(opt.Value, ComboBox).SelectedIndex = index
            Else
                opt.Value.Text = value
            End If
        Next
    End Sub

    Private Sub Save_INI()
        Dim section As String = ""
        ' Opening the writer this way replaces the whole file, so any key that is not in
        ' IniOptions is lost.
        Using writer As New StreamWriter(IniFile())
            For Each opt As KeyValuePair(Of String, Control) In IniOptions()
                Dim key() As String = opt.Key.Split("/"c)
                If key(0) <> section Then
                    section = key(0)
                    writer.WriteLine("[" & section & "]")
                End If
                If TypeOf opt.Value Is CheckBox Then
                    ' Concatenating a Boolean gives "True" or "False", which matches the
                    ' TrueString test in Load_INI.
                    writer.WriteLine(key(1) & "=" & CType(opt.Value, CheckBox).Checked)
                Else
                    writer.WriteLine(key(1) & "=" & opt.Value.Text)
                End If
            Next
        End Using
    End Sub

#End Region

#Region " Initialize Combos "

    Private Sub InitAllCombo()
        InitComboPortNames()
        InitComboDatabits()
        InitComboParity()
        InitComboStopBits()
        InitComboHandshake()
    End Sub

    Private Sub InitComboPortNames()
        cmb_PortName.Items.Clear()
        For Each port As String In SerialPort.GetPortNames
            cmb_PortName.Items.Add(port)
        Next
        ' The placeholder keeps SelectedIndex = 0 valid. Opening a port by that name fails, and
        ' ComPort_Init then shows the failure colour.
        If cmb_PortName.Items.Count = 0 Then cmb_PortName.Items.Add("No ports")
        cmb_PortName.SelectedIndex = 0
    End Sub

    Private Sub InitComboDatabits()
        cmb_DataBits.Items.Clear()
        ' These are strings that SetComOptions turns into numbers with Val.
        cmb_DataBits.Items.Add("8")
        cmb_DataBits.Items.Add("7")
        cmb_DataBits.SelectedIndex = 0
    End Sub

    Private Sub InitComboParity()
        cmb_Parity.Items.Clear()
        ' GetNames sorts by value, so index 0 is None.
        For Each str As String In System.Enum.GetNames(GetType(IO.Ports.Parity))
            cmb_Parity.Items.Add(str)
        Next
        cmb_Parity.SelectedIndex = 0
    End Sub

    Private Sub InitComboStopBits()
        cmb_StopBits.Items.Clear()
        For Each str As String In System.Enum.GetNames(GetType(IO.Ports.StopBits))
            cmb_StopBits.Items.Add(str)
        Next
        ' Index 1 is One, because StopBits names sort as None, One, Two, OnePointFive. SerialPort
        ' refuses StopBits.None.
        cmb_StopBits.SelectedIndex = 1
    End Sub

    Private Sub InitComboHandshake()
        cmb_Handshake.Items.Clear()
        For Each str As String In System.Enum.GetNames(GetType(IO.Ports.Handshake))
            cmb_Handshake.Items.Add(str)
        Next
        cmb_Handshake.SelectedIndex = 0
    End Sub

#End Region

#Region " Update dynamically "

    Delegate Sub Update_RXData_Delegate(ByVal val As Integer)
    Private Sub UpdateRxData(ByVal dataReceived As Integer)
        ' Invoke is synchronous, so a socket or serial thread waits here until the UI thread has
        ' updated the label.
        If Me.InvokeRequired Then
            Dim d As New Update_RXData_Delegate(AddressOf UpdateRxData)
            Me.Invoke(d, dataReceived)
        Else
            ' The label text is the running total. Val reads "120" as 120, so adding 30 shows
            ' "150", and an empty label counts as 0.
            lbl_RxData.Text = CInt(Val(lbl_RxData.Text)) + dataReceived
        End If
    End Sub
    Delegate Sub Update_TXData_Delegate(ByVal val As Integer)
    Private Sub UpdateTxData(ByVal dataTransmitted As Integer)
        If Me.InvokeRequired Then
            Dim d As New Update_TXData_Delegate(AddressOf UpdateTxData)
            Me.Invoke(d, dataTransmitted)
        Else
            lbl_TxData.Text = CInt(Val(lbl_TxData.Text)) + dataTransmitted
        End If
    End Sub
    Delegate Sub Update_Status_Delegate(ByVal str As String)
    Private Sub UpdateStatus(ByVal str As String)
        If Me.InvokeRequired Then
            Dim d As New Update_Status_Delegate(AddressOf UpdateStatus)
            Me.Invoke(d, str)
        Else
            txt_Status.Text = str
        End If
    End Sub

#End Region

#Region " Server + Client open/Close "

    Private WithEvents sockServer As AsynchronousServer
    Private WithEvents sockClient As AsynchronousClient

    Private Sub Server_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Server.Click
        ' The button toggles the server, and server and client are never open together: opening
        ' one first closes the other.
        If sockServer Is Nothing Then
            CloseClient()
            OpenServer()
        Else
            CloseServer()
        End If
    End Sub
    Private Sub Client_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Client.Click
        If sockClient Is Nothing Then
            CloseServer()
            OpenClient()
        Else
            CloseClient()
        End If
    End Sub


    Private Sub OpenServer()
        If sockServer IsNot Nothing Then CloseServer()
        ' Val returns 0 for text that does not start with a number, so such a port text is passed
        ' on as 0.
        sockServer = New AsynchronousServer(txt_ServerAddr.Text, Val(txt_ServerPort.Text))
        sockServer.m_SendTimeout = Val(txt_ServerTimeout.Text)
        sockServer.m_fNoDelay = chk_ServerNoDelay.Checked
        sockServer.Start()
        ' Orange marks the mode that is currently active.
        btn_Server.BackColor = Color.Orange
        btn_Client.BackColor = Color.FloralWhite
    End Sub

    Private Sub CloseServer()
        If sockServer Is Nothing Then Exit Sub
        sockServer.StopListener()
        sockServer = Nothing
        btn_Server.BackColor = Color.FloralWhite
        btn_Client.BackColor = Color.FloralWhite
    End Sub

    Private Sub OpenClient()
        If sockClient IsNot Nothing Then CloseClient()
        sockClient = New AsynchronousClient(txt_ClientAddr.Text, Val(txt_ClientPort.Text))
        sockClient.m_SendTimeout = Val(txt_ClientTimeout.Text)
        sockClient.m_fNoDelay = chk_ClientNoDelay.Checked
        sockClient.Start()
        btn_Server.BackColor = Color.FloralWhite
        btn_Client.BackColor = Color.Orange
    End Sub

    Private Sub CloseClient()
        If sockClient Is Nothing Then Exit Sub
        sockClient.StopClient()
        sockClient = Nothing
        btn_Server.BackColor = Color.FloralWhite
        btn_Client.BackColor = Color.FloralWhite
    End Sub

#End Region

#Region " TCP events "

    Private Sub sockServer_dataReceived(ByVal buffer() As Byte, ByVal bytesReceived As Int32) Handles sockServer.dataReceived
        UpdateRxData(bytesReceived)
        ' If the serial port is closed, the bytes are still counted but are not forwarded.
        If ComPort.IsOpen Then ComPort.Write(buffer, 0, bytesReceived)
    End Sub
    Private Sub sockServer_dataSent(ByVal buffer() As Byte, ByVal bytesSent As Int32) Handles sockServer.dataSent
        UpdateTxData(bytesSent)
    End Sub
    Private Sub sockServer_logEntry(ByVal strData As String) Handles sockServer.logEntry
        Debug.Print(strData)
        UpdateStatus(strData)
    End Sub

    Private Sub sockClient_dataReceived(ByVal buffer() As Byte, ByVal bytesReceived As Int32) Handles sockClient.dataReceived
        UpdateRxData(bytesReceived)
        If ComPort.IsOpen Then ComPort.Write(buffer, 0, bytesReceived)
    End Sub
    Private Sub sockClient_serverNotReachable(ByVal sSocket As Socket) Handles sockClient.serverNotReachable
        ' The "?." skips the retry when the client has already been closed and cleared.
        sockClient?.RetryConnection()
    End Sub
    Private Sub sockClient_dataSent(ByVal buffer() As Byte, ByVal bytesSent As Int32) Handles sockClient.dataSent
        UpdateTxData(bytesSent)
    End Sub
    Private Sub sockClient_logEntry(ByVal strData As String) Handles sockClient.logEntry
        Debug.Print(strData)
        UpdateStatus(strData)
    End Sub

#End Region

#Region " COM port events "

    Private WithEvents ComPort As New SerialPort

    Private Sub cmb_PortName_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_PortName.DropDown
        ' The list is rebuilt on each drop-down so newly attached ports appear. This resets the
        ' selection to the first entry.
        InitComboPortNames()
    End Sub
    Private Sub cmb_PortName_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_PortName.DropDownClosed
        ' The closing of the drop-down reopens the port with whatever port is now selected.
        If Not EventsAreEnabled Then Exit Sub
        ComPort_Init()
    End Sub

    Private Sub ComPort_Init()
        ' Close port in case it is open
        ComPort.Close()
        SetComOptions()
        ' Open port
        Try
            ' Any error is swallowed, for example when the port name is wrong or the port is in
            ' use. The outcome is shown only by the colour below.
            ComPort.Open()
        Catch
        End Try
        If ComPort.IsOpen Then
            cmb_PortName.BackColor = Color.White
        Else
            ' Orange marks a port that is not open.
            cmb_PortName.BackColor = Color.FromArgb(255, 150, 60)
        End If
    End Sub

    Private Sub SetComOptions()
        ComPort.PortName = cmb_PortName.Text
        Dim bd As Integer = Val(txt_BaudRate.Text)
        ' Text that is out of range or not a number falls back to 9600 and is written back. For
        ' example, "abc" gives 0, which becomes 9600.
        If bd < 1 Or bd > 99000000 Then
            bd = 9600
            txt_BaudRate.Text = bd.ToString
        End If
        ComPort.BaudRate = bd
        ComPort.DataBits = Val(cmb_DataBits.Text)
        ' The combos hold only enum names, and Load_INI selects only existing items, so the text
        ' normally parses.
        ComPort.Parity = [Enum].Parse(GetType(Parity), cmb_Parity.Text)
        ComPort.StopBits = [Enum].Parse(GetType(StopBits), cmb_StopBits.Text)
        ComPort.Handshake = [Enum].Parse(GetType(Handshake), cmb_Handshake.Text)

        ' Reads and writes wait as long as needed.
        ComPort.ReadTimeout = SerialPort.InfiniteTimeout
        ComPort.WriteTimeout = SerialPort.InfiniteTimeout
    End Sub

#Region " Data Received "
    Private Sub serialPort_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) _
                                        Handles ComPort.DataReceived
        Do
            ' An upper bound of 5000 gives 5001 bytes. The bytes are read one at a time until the
            ' input is empty or the buffer is full. With 12000 bytes waiting, the chunks sent are
            ' 5001, 5001 and 1998.
            Dim buffer(5000) As Byte
            Dim numBytesRead As Int32 = 0
            While ComPort.BytesToRead > 0 AndAlso numBytesRead < buffer.Length
                buffer(numBytesRead) = ComPort.ReadByte
                numBytesRead += 1
            End While
            ' Only numBytesRead bytes are sent. The click handlers keep at most one of the two
            ' sockets set, and when neither is set the bytes read are discarded.
            sockServer?.SendData(buffer, numBytesRead)
            sockClient?.SendData(buffer, numBytesRead)
        Loop While ComPort.BytesToRead > 0
    End Sub
#End Region

#End Region

#Region " Show dialog to activate virtual COM "

    Private Sub btn_VirtualCom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_VirtualCom.Click
        ' Looks for the virtual COM setup program in both Program Files folders. If it is not
        ' found, the installers folder under the program's folder is opened instead.
        Dim FileName As String = "C:\Program Files (x86)\com0com\setupg.exe"
        If Not IO.File.Exists(FileName) Then FileName = "C:\Program Files\com0com\setupg.exe"
        If IO.File.Exists(FileName) Then
            Process.Start(FileName)
        Else
            Process.Start(Application.StartupPath & "\com0com\Installers")
        End If
    End Sub


#End Region

End Class
