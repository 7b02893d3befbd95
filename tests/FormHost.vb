Imports System.Reflection
Imports System.Threading.Tasks

' The forms share one INI file and the TCP ports, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs Form1 as the program's start does, in Application.Run's message loop, on a thread of its
''' own so that the test can drive it from outside.
''' </summary>
Public Class FormHost
    Implements IDisposable

    Public Form As Form1
    Private ReadOnly m_Thread As Thread

    Public Shared ReadOnly IniFile As String = Path.Combine(Application.StartupPath, "TalviTo.ini")

    Public Sub New()
        Dim shown As New ManualResetEventSlim
        m_Thread = New Thread(Sub()
                                  Form = New Form1
                                  AddHandler Form.Shown, Sub() shown.Set()
                                  Application.Run(Form)
                              End Sub)
        m_Thread.SetApartmentState(ApartmentState.STA)
        m_Thread.Start()
        Assert.True(shown.Wait(20000), "Form1 did not open")
    End Sub

    ''' <summary>Runs f on the form's thread, as a click would, and returns its result.</summary>
    Public Function Ui(Of T)(ByVal f As Func(Of T)) As T
        Return CType(Form.Invoke(f), T)
    End Function

    Public Sub Ui(ByVal a As Action)
        Form.Invoke(a)
    End Sub

    ''' <summary>Waits up to 10 s for cond to hold on the form's thread.</summary>
    Public Sub WaitFor(ByVal cond As Func(Of Boolean), ByVal what As String)
        Dim deadline As Date = Now.AddSeconds(10)
        Do Until Ui(cond)
            If Now > deadline Then Assert.Fail("Timed out waiting for " & what & "; status: " & Ui(Function() Form.txt_Status.Text))
            Thread.Sleep(50)
        Loop
    End Sub

    Public Sub WaitForStatus(ByVal text As String)
        WaitFor(Function() Form.txt_Status.Text.Contains(text), "status '" & text & "'")
    End Sub

    ''' <summary>A private member of the form, such as its socket or COM port.</summary>
    Public Function Member(ByVal name As String) As Object
        Return GetType(Form1).GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Form)
    End Function

    ''' <summary>
    ''' Closes the window as its close box does; the form closes its COM port.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If m_Thread.IsAlive Then Ui(Sub() Form.Close())
        Assert.True(m_Thread.Join(20000), "Form1 did not close")
    End Sub

    ''' <summary>Reads count bytes from a socket or a serial port, 10 s at most.</summary>
    Public Shared Function ReadBytes(ByVal stream As Stream, ByVal count As Integer) As Byte()
        stream.ReadTimeout = 10000
        Dim data(count - 1) As Byte
        Dim got As Integer = 0
        While got < count
            Dim n As Integer = stream.Read(data, got, count - got)
            Assert.True(n > 0, "connection closed")
            got += n
        End While
        Return data
    End Function

    Public Shared Function Accept(ByVal server As TcpListener) As TcpClient
        Dim accepted As Task(Of TcpClient) = server.AcceptTcpClientAsync()
        Assert.True(accepted.Wait(10000), "the client did not connect")
        Return accepted.Result
    End Function

End Class
