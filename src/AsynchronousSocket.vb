Imports System.Net.Sockets

''' <summary>
''' What AsynchronousServer and AsynchronousClient share: the address and port, and the connected
''' side, which applies the send options, reads the peer's bytes and sends the form's bytes. Its
''' events come from socket threads.
''' </summary>
Public MustInherit Class AsynchronousSocket

    Public m_SendTimeout As Integer
    Public m_fNoDelay As Boolean

    Public Event dataReceived(ByVal buffer() As Byte, ByVal bytesReceived As Int32)
    Public Event dataSent(ByVal buffer() As Byte, ByVal bytesSent As Int32)
    Public Event logEntry(ByVal strData As String)

    ' The address and port to listen on or to connect to.
    Protected ReadOnly m_Address As String
    Protected ReadOnly m_Port As Integer
    ' The connection to the peer, Nothing while there is none.
    Private m_Socket As Socket
    ' Set on stop: from then on no event is raised.
    Protected m_Stopped As Boolean

    Protected Sub New(ByVal address As String, ByVal port As Integer)
        m_Address = address
        m_Port = port
    End Sub

    ''' <summary>
    ''' Called on a socket thread when the peer closes the connection or it fails.
    ''' </summary>
    Protected MustOverride Sub Disconnected(ByVal sock As Socket)

    Protected Sub Log(ByVal str As String)
        If Not m_Stopped Then RaiseEvent logEntry(str)
    End Sub

    ''' <summary>
    ''' Takes a new connection: applies the options and reads from it until it closes.
    ''' </summary>
    Protected Sub Receive(ByVal sock As Socket)
        sock.SendTimeout = m_SendTimeout
        sock.NoDelay = m_fNoDelay
        m_Socket = sock
        Dim buffer(4095) As Byte
        BeginReceive(sock, buffer)
    End Sub

    Private Sub BeginReceive(ByVal sock As Socket, ByVal buffer() As Byte)
        sock.BeginReceive(buffer, 0, buffer.Length, SocketFlags.None, Sub(ar) Received(sock, buffer, ar), Nothing)
    End Sub

    Private Sub Received(ByVal sock As Socket, ByVal buffer() As Byte, ByVal ar As IAsyncResult)
        Try
            Dim bytesReceived As Integer = 0
            Try
                bytesReceived = sock.EndReceive(ar)
            Catch ex As SocketException
                Log("Connection error: " & ex.Message)
            Catch ex As ObjectDisposedException
            End Try
            If m_Stopped Then Exit Sub
            If bytesReceived > 0 Then
                ' The handlers finish with the buffer before it is read into again.
                RaiseEvent dataReceived(buffer, bytesReceived)
                BeginReceive(sock, buffer)
            Else
                sock.Close()
                m_Socket = Nothing
                Disconnected(sock)
            End If
        Catch ex As Exception
            Log("Error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the first count bytes of buffer to the peer. Without a connection they are dropped.
    ''' </summary>
    Public Sub SendData(ByVal buffer() As Byte, ByVal count As Integer)
        Dim sock As Socket = m_Socket
        If sock Is Nothing Then Exit Sub
        Try
            Dim bytesSent As Integer = sock.Send(buffer, 0, count, SocketFlags.None)
            RaiseEvent dataSent(buffer, bytesSent)
        Catch ex As Exception
            Log("Send failed: " & ex.Message)
            ' The pending read then ends, and Disconnected follows.
            sock.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Logs the stop, then closes the connection and silences the events.
    ''' </summary>
    Protected Sub Close(ByVal str As String)
        Log(str)
        m_Stopped = True
        If m_Socket IsNot Nothing Then m_Socket.Close()
    End Sub

End Class
