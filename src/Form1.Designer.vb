<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.btn_Server = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.btn_Client = New System.Windows.Forms.Button
        Me.txt_ServerPort = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txt_ServerAddr = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.cmb_PortName = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmb_Parity = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmb_StopBits = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.cmb_Handshake = New System.Windows.Forms.ComboBox
        Me.txt_BaudRate = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cmb_DataBits = New System.Windows.Forms.ComboBox
        Me.btn_VirtualCom = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.txt_ClientPort = New System.Windows.Forms.TextBox
        Me.txt_ClientTimeout = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.chk_ClientNoDelay = New System.Windows.Forms.CheckBox
        Me.txt_ClientAddr = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.txt_ServerTimeout = New System.Windows.Forms.TextBox
        Me.chk_ServerNoDelay = New System.Windows.Forms.CheckBox
        Me.lbl_RxData = New System.Windows.Forms.Label
        Me.lbl_TxData = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.txt_Status = New System.Windows.Forms.TextBox
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_Server
        '
        Me.btn_Server.Location = New System.Drawing.Point(13, 148)
        Me.btn_Server.Name = "btn_Server"
        Me.btn_Server.Size = New System.Drawing.Size(108, 29)
        Me.btn_Server.TabIndex = 1
        Me.btn_Server.Text = "Server"
        Me.btn_Server.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(29, 69)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(26, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Port"
        '
        'btn_Client
        '
        Me.btn_Client.Location = New System.Drawing.Point(131, 148)
        Me.btn_Client.Name = "btn_Client"
        Me.btn_Client.Size = New System.Drawing.Size(108, 29)
        Me.btn_Client.TabIndex = 0
        Me.btn_Client.Text = "Client"
        Me.btn_Client.UseVisualStyleBackColor = True
        '
        'txt_ServerPort
        '
        Me.txt_ServerPort.Location = New System.Drawing.Point(60, 67)
        Me.txt_ServerPort.Name = "txt_ServerPort"
        Me.txt_ServerPort.Size = New System.Drawing.Size(58, 20)
        Me.txt_ServerPort.TabIndex = 13
        Me.txt_ServerPort.Text = "50000"
        Me.txt_ServerPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(36, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 13)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Server addr "
        '
        'txt_ServerAddr
        '
        Me.txt_ServerAddr.Location = New System.Drawing.Point(15, 41)
        Me.txt_ServerAddr.Name = "txt_ServerAddr"
        Me.txt_ServerAddr.Size = New System.Drawing.Size(104, 20)
        Me.txt_ServerAddr.TabIndex = 11
        Me.txt_ServerAddr.Text = "127.0.0.1"
        Me.txt_ServerAddr.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(338, 50)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(50, 13)
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "RX bytes"
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(338, 23)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(49, 13)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "TX bytes"
        '
        'cmb_PortName
        '
        Me.cmb_PortName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_PortName.FormattingEnabled = True
        Me.cmb_PortName.Location = New System.Drawing.Point(84, 23)
        Me.cmb_PortName.Name = "cmb_PortName"
        Me.cmb_PortName.Size = New System.Drawing.Size(121, 21)
        Me.cmb_PortName.TabIndex = 16
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(16, 27)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 13)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Port"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(16, 52)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(62, 13)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "Baud Rate"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(16, 111)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(62, 13)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "Parity"
        '
        'cmb_Parity
        '
        Me.cmb_Parity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Parity.FormattingEnabled = True
        Me.cmb_Parity.Location = New System.Drawing.Point(84, 107)
        Me.cmb_Parity.Name = "cmb_Parity"
        Me.cmb_Parity.Size = New System.Drawing.Size(121, 21)
        Me.cmb_Parity.TabIndex = 20
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(16, 137)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(62, 13)
        Me.Label6.TabIndex = 25
        Me.Label6.Text = "Stop Bits"
        '
        'cmb_StopBits
        '
        Me.cmb_StopBits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_StopBits.FormattingEnabled = True
        Me.cmb_StopBits.Location = New System.Drawing.Point(84, 132)
        Me.cmb_StopBits.Name = "cmb_StopBits"
        Me.cmb_StopBits.Size = New System.Drawing.Size(121, 21)
        Me.cmb_StopBits.TabIndex = 24
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(16, 87)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(62, 13)
        Me.Label7.TabIndex = 23
        Me.Label7.Text = "Data Bits"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(16, 161)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(62, 13)
        Me.Label8.TabIndex = 27
        Me.Label8.Text = "Handshake"
        '
        'cmb_Handshake
        '
        Me.cmb_Handshake.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Handshake.FormattingEnabled = True
        Me.cmb_Handshake.Location = New System.Drawing.Point(84, 157)
        Me.cmb_Handshake.Name = "cmb_Handshake"
        Me.cmb_Handshake.Size = New System.Drawing.Size(121, 21)
        Me.cmb_Handshake.TabIndex = 26
        '
        'txt_BaudRate
        '
        Me.txt_BaudRate.Location = New System.Drawing.Point(84, 48)
        Me.txt_BaudRate.Name = "txt_BaudRate"
        Me.txt_BaudRate.Size = New System.Drawing.Size(121, 20)
        Me.txt_BaudRate.TabIndex = 28
        Me.txt_BaudRate.Text = "9600"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.FloralWhite
        Me.GroupBox2.Controls.Add(Me.cmb_DataBits)
        Me.GroupBox2.Controls.Add(Me.btn_VirtualCom)
        Me.GroupBox2.Controls.Add(Me.cmb_PortName)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.txt_BaudRate)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.cmb_Parity)
        Me.GroupBox2.Controls.Add(Me.cmb_Handshake)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.cmb_StopBits)
        Me.GroupBox2.Location = New System.Drawing.Point(272, 10)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(220, 191)
        Me.GroupBox2.TabIndex = 30
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "COM Properties"
        '
        'cmb_DataBits
        '
        Me.cmb_DataBits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_DataBits.FormattingEnabled = True
        Me.cmb_DataBits.Location = New System.Drawing.Point(84, 82)
        Me.cmb_DataBits.Name = "cmb_DataBits"
        Me.cmb_DataBits.Size = New System.Drawing.Size(121, 21)
        Me.cmb_DataBits.TabIndex = 31
        '
        'btn_VirtualCom
        '
        Me.btn_VirtualCom.Location = New System.Drawing.Point(103, -2)
        Me.btn_VirtualCom.Name = "btn_VirtualCom"
        Me.btn_VirtualCom.Size = New System.Drawing.Size(102, 22)
        Me.btn_VirtualCom.TabIndex = 30
        Me.btn_VirtualCom.Text = "Virtual ports Setup "
        Me.btn_VirtualCom.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.FloralWhite
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.txt_ClientPort)
        Me.GroupBox1.Controls.Add(Me.txt_ClientTimeout)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.chk_ClientNoDelay)
        Me.GroupBox1.Controls.Add(Me.txt_ClientAddr)
        Me.GroupBox1.Controls.Add(Me.btn_Server)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.btn_Client)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.txt_ServerPort)
        Me.GroupBox1.Controls.Add(Me.txt_ServerTimeout)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.chk_ServerNoDelay)
        Me.GroupBox1.Controls.Add(Me.txt_ServerAddr)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 10)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(249, 191)
        Me.GroupBox1.TabIndex = 33
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "TCP Settings"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(148, 69)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(26, 13)
        Me.Label13.TabIndex = 22
        Me.Label13.Text = "Port"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(144, 119)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(51, 13)
        Me.Label14.TabIndex = 18
        Me.Label14.Text = "No Delay"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(132, 91)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(45, 13)
        Me.Label15.TabIndex = 17
        Me.Label15.Text = "Timeout"
        '
        'txt_ClientPort
        '
        Me.txt_ClientPort.Location = New System.Drawing.Point(179, 67)
        Me.txt_ClientPort.Name = "txt_ClientPort"
        Me.txt_ClientPort.Size = New System.Drawing.Size(58, 20)
        Me.txt_ClientPort.TabIndex = 21
        Me.txt_ClientPort.Text = "50000"
        Me.txt_ClientPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_ClientTimeout
        '
        Me.txt_ClientTimeout.Location = New System.Drawing.Point(179, 88)
        Me.txt_ClientTimeout.Name = "txt_ClientTimeout"
        Me.txt_ClientTimeout.Size = New System.Drawing.Size(58, 20)
        Me.txt_ClientTimeout.TabIndex = 16
        Me.txt_ClientTimeout.Text = "30000"
        Me.txt_ClientTimeout.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(155, 25)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(60, 13)
        Me.Label16.TabIndex = 20
        Me.Label16.Text = "Client addr "
        '
        'chk_ClientNoDelay
        '
        Me.chk_ClientNoDelay.AutoSize = True
        Me.chk_ClientNoDelay.Checked = True
        Me.chk_ClientNoDelay.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_ClientNoDelay.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_ClientNoDelay.Location = New System.Drawing.Point(203, 120)
        Me.chk_ClientNoDelay.Name = "chk_ClientNoDelay"
        Me.chk_ClientNoDelay.Size = New System.Drawing.Size(15, 14)
        Me.chk_ClientNoDelay.TabIndex = 15
        Me.chk_ClientNoDelay.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chk_ClientNoDelay.UseVisualStyleBackColor = True
        '
        'txt_ClientAddr
        '
        Me.txt_ClientAddr.Location = New System.Drawing.Point(134, 41)
        Me.txt_ClientAddr.Name = "txt_ClientAddr"
        Me.txt_ClientAddr.Size = New System.Drawing.Size(104, 20)
        Me.txt_ClientAddr.TabIndex = 19
        Me.txt_ClientAddr.Text = "127.0.0.1"
        Me.txt_ClientAddr.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(26, 119)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(51, 13)
        Me.Label11.TabIndex = 4
        Me.Label11.Text = "No Delay"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(13, 91)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(45, 13)
        Me.Label12.TabIndex = 3
        Me.Label12.Text = "Timeout"
        '
        'txt_ServerTimeout
        '
        Me.txt_ServerTimeout.Location = New System.Drawing.Point(60, 88)
        Me.txt_ServerTimeout.Name = "txt_ServerTimeout"
        Me.txt_ServerTimeout.Size = New System.Drawing.Size(58, 20)
        Me.txt_ServerTimeout.TabIndex = 2
        Me.txt_ServerTimeout.Text = "30000"
        Me.txt_ServerTimeout.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chk_ServerNoDelay
        '
        Me.chk_ServerNoDelay.AutoSize = True
        Me.chk_ServerNoDelay.Checked = True
        Me.chk_ServerNoDelay.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_ServerNoDelay.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_ServerNoDelay.Location = New System.Drawing.Point(84, 120)
        Me.chk_ServerNoDelay.Name = "chk_ServerNoDelay"
        Me.chk_ServerNoDelay.Size = New System.Drawing.Size(15, 14)
        Me.chk_ServerNoDelay.TabIndex = 1
        Me.chk_ServerNoDelay.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chk_ServerNoDelay.UseVisualStyleBackColor = True
        '
        'lbl_RxData
        '
        Me.lbl_RxData.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_RxData.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_RxData.Location = New System.Drawing.Point(389, 47)
        Me.lbl_RxData.Name = "lbl_RxData"
        Me.lbl_RxData.Size = New System.Drawing.Size(74, 19)
        Me.lbl_RxData.TabIndex = 35
        Me.lbl_RxData.Text = "0"
        Me.lbl_RxData.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_TxData
        '
        Me.lbl_TxData.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_TxData.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_TxData.Location = New System.Drawing.Point(389, 20)
        Me.lbl_TxData.Name = "lbl_TxData"
        Me.lbl_TxData.Size = New System.Drawing.Size(74, 19)
        Me.lbl_TxData.TabIndex = 36
        Me.lbl_TxData.Text = "0"
        Me.lbl_TxData.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.BackColor = System.Drawing.Color.FloralWhite
        Me.GroupBox3.Controls.Add(Me.txt_Status)
        Me.GroupBox3.Controls.Add(Me.lbl_RxData)
        Me.GroupBox3.Controls.Add(Me.lbl_TxData)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 207)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(480, 81)
        Me.GroupBox3.TabIndex = 37
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Status"
        '
        'txt_Status
        '
        Me.txt_Status.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_Status.BackColor = System.Drawing.Color.FloralWhite
        Me.txt_Status.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_Status.Location = New System.Drawing.Point(12, 20)
        Me.txt_Status.Multiline = True
        Me.txt_Status.Name = "txt_Status"
        Me.txt_Status.ReadOnly = True
        Me.txt_Status.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txt_Status.Size = New System.Drawing.Size(312, 48)
        Me.txt_Status.TabIndex = 37
        '
        'Form1
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Cornsilk
        Me.ClientSize = New System.Drawing.Size(502, 299)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Pribevel ComByTcp"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_Server As System.Windows.Forms.Button
    Friend WithEvents btn_Client As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_ServerPort As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_ServerAddr As System.Windows.Forms.TextBox
    Friend WithEvents cmb_PortName As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmb_Parity As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmb_StopBits As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmb_Handshake As System.Windows.Forms.ComboBox
    Friend WithEvents txt_BaudRate As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txt_ServerTimeout As System.Windows.Forms.TextBox
    Friend WithEvents chk_ServerNoDelay As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_RxData As System.Windows.Forms.Label
    Friend WithEvents lbl_TxData As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txt_Status As System.Windows.Forms.TextBox
    Friend WithEvents btn_VirtualCom As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txt_ClientPort As System.Windows.Forms.TextBox
    Friend WithEvents txt_ClientTimeout As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents chk_ClientNoDelay As System.Windows.Forms.CheckBox
    Friend WithEvents txt_ClientAddr As System.Windows.Forms.TextBox
    Friend WithEvents cmb_DataBits As System.Windows.Forms.ComboBox

End Class
