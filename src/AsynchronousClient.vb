Imports System.Net.Sockets
Imports System.Threading

''' <summary>
''' TCP client mode: connects to a server's address and port. When the server cannot be reached
''' or the connection is lost, serverNotReachable is raised; RetryConnection tries again.
''' </summary>
Public Class AsynchronousClient
    Inherits AsynchronousSocket

    Public Event serverNotReachable(ByVal sSocket As Socket)

    ' Milliseconds RetryConnection waits before it connects again.
    Private Const RetryDelay As Integer = 1000

    Private m_RetryTimer As Timer

    Public Sub New(ByVal address As String, ByVal port As Integer)
        MyBase.New(address, port)
    End Sub

    ''' <summary>
    ''' Connects in the background.
    ''' </summary>
    Public Sub Start()
        If m_Stopped Then Exit Sub
        Log("Connecting to " & m_Address & ":" & m_Port)
        Dim sock As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
        Try
            sock.BeginConnect(m_Address, m_Port, Sub(ar) Connected(sock, ar), Nothing)
        Catch ex As Exception
            Unreachable(sock, ex)
        End Try
    End Sub

    Private Sub Connected(ByVal sock As Socket, ByVal ar As IAsyncResult)
        Try
            sock.EndConnect(ar)
        Catch ex As Exception
            Unreachable(sock, ex)
            Exit Sub
        End Try
        If m_Stopped Then
            sock.Close()
            Exit Sub
        End If
        Log("Connected to " & m_Address & ":" & m_Port)
        Receive(sock)
    End Sub

    Private Sub Unreachable(ByVal sock As Socket, ByVal ex As Exception)
        sock.Close()
        Log("Server not reachable: " & ex.Message)
        If Not m_Stopped Then RaiseEvent serverNotReachable(sock)
    End Sub

    Protected Overrides Sub Disconnected(ByVal sock As Socket)
        Log("Connection closed")
        RaiseEvent serverNotReachable(sock)
    End Sub

    ''' <summary>
    ''' Connects again after a short wait, unless the client was stopped.
    ''' </summary>
    Public Sub RetryConnection()
        If m_Stopped Then Exit Sub
        m_RetryTimer = New Timer(Sub(state) Start(), Nothing, RetryDelay, Timeout.Infinite)
    End Sub

    Public Sub StopClient()
        Close("Client stopped")
        If m_RetryTimer IsNot Nothing Then m_RetryTimer.Dispose()
    End Sub

End Class
