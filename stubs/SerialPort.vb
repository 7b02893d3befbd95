' Stand-in for the DataReceived event of System.IO.Ports.SerialPort, which Mono never raises on
' Linux. Built into the program only off Windows (src/TalviTo.vbproj), where Form1's
' "New SerialPort" and "Handles ComPort.DataReceived" bind to this class in the root namespace.
Imports System.IO.Ports
Imports System.Reflection
Imports System.Threading

Public Class SerialPort
    Inherits System.IO.Ports.SerialPort

    Public Shadows Event DataReceived As SerialDataReceivedEventHandler

    ' The reader of the latest Open; a reader that is no longer it ends.
    Private m_Reader As Thread
    ' Held while a reader raises the event, so only one reads at a time, also across a reopen.
    Private ReadOnly m_ReadLock As New Object

    ''' <summary>
    ''' Opens the port and starts a reader that raises DataReceived while bytes wait, for as long
    ''' as the port is open.
    ''' </summary>
    Public Shadows Sub Open()
        MyBase.Open()
        m_Reader = New Thread(AddressOf WatchForData) With {.IsBackground = True}
        m_Reader.Start()
    End Sub

    Private Sub WatchForData()
        Dim e As SerialDataReceivedEventArgs = Activator.CreateInstance(GetType(SerialDataReceivedEventArgs),
            BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, New Object() {SerialData.Chars}, Nothing)
        Do
            SyncLock m_ReadLock
                If m_Reader IsNot Thread.CurrentThread OrElse Not IsOpen Then Exit Do
                Try
                    If BytesToRead > 0 Then
                        RaiseEvent DataReceived(Me, e)
                        Continue Do
                    End If
                Catch ex As InvalidOperationException
                    ' Closed while it was read: the loop ends on its next pass.
                End Try
            End SyncLock
            Thread.Sleep(10)
        Loop
    End Sub

End Class
