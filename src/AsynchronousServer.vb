Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' TCP server mode: listens on an address and port and serves one client at a time. When the
''' client goes, the next one is accepted.
''' </summary>
Public Class AsynchronousServer
    Inherits AsynchronousSocket

    Private m_Listener As Socket

    Public Sub New(ByVal address As String, ByVal port As Integer)
        MyBase.New(address, port)
    End Sub

    ''' <summary>
    ''' Listens and accepts in the background. An error, such as a port in use, is logged.
    ''' </summary>
    Public Sub Start()
        Try
            Dim ip As IPAddress = IPAddress.Parse(m_Address)
            m_Listener = New Socket(ip.AddressFamily, SocketType.Stream, ProtocolType.Tcp)
            m_Listener.Bind(New IPEndPoint(ip, m_Port))
            m_Listener.Listen(1)
            Log("Listening on " & m_Address & ":" & m_Port)
            Accept()
        Catch ex As Exception
            Log("Server error: " & ex.Message)
        End Try
    End Sub

    Private Sub Accept()
        m_Listener.BeginAccept(AddressOf Accepted, Nothing)
    End Sub

    Private Sub Accepted(ByVal ar As IAsyncResult)
        If m_Stopped Then Exit Sub
        Try
            Dim client As Socket = m_Listener.EndAccept(ar)
            Log("Client connected: " & client.RemoteEndPoint.ToString)
            Receive(client)
        Catch ex As Exception
            Log("Server error: " & ex.Message)
        End Try
    End Sub

    Protected Overrides Sub Disconnected(ByVal sock As Socket)
        Log("Client disconnected")
        Accept()
    End Sub

    Public Sub StopListener()
        Close("Server stopped")
        If m_Listener IsNot Nothing Then m_Listener.Close()
    End Sub

End Class
