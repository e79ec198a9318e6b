' Stand-in for the Anritsu MT8852B tester (a device): listens on TCP port VISA_PORT_BASE + N of
' VISA_HOST for GPIB addresses N = 27 (the tester), 26 (the tester's own signal generator) and 28 (an
' MG3700A identity). A command arrives as one line ending in LF; a command that produces output is
' answered as an IEEE 488.2 definite-length block #<n><length><bytes> with no terminator.
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Public Class Server
    Private ReadOnly portBase As Integer
    Private ReadOnly listeners As New List(Of TcpListener)
    Private ReadOnly clients As New List(Of TcpClient)
    Private ReadOnly tester As Tester

    ''' <summary>Firmware version answered in *IDN?.</summary>
    Public Property Version As String = "5.00.019"
    ''' <summary>OPTSTATUS? text: BLE (27), DLE (34), LE 2M (60), long range (36), CTE (37).</summary>
    Public Property Options As String = "27,34,60,36,37"
    ''' <summary>What the simulated device under test transmits.</summary>
    Public ReadOnly Property DUT As New Transmitter
    ''' <summary>What the tester's generator transmits.</summary>
    Public ReadOnly Property Generator As New Transmitter

    Public Sub New(ByVal portBase As Integer)
        Me.portBase = portBase
        tester = New Tester(Me)
    End Sub

    Friend Shared ReadOnly Property Host As String
        Get
            Dim h As String = Environment.GetEnvironmentVariable("VISA_HOST")
            Return If(String.IsNullOrEmpty(h), "127.0.0.1", h)
        End Get
    End Property

    ''' <summary>Listens on port base + 26, + 27 and + 28.</summary>
    Public Sub Start()
        Dim ip As IPAddress = Dns.GetHostAddresses(Host).First(Function(a) a.AddressFamily = AddressFamily.InterNetwork)
        For Each address As Integer In {26, 27, 28}
            Dim listener As New TcpListener(ip, portBase + address)
            listener.Start()
            listeners.Add(listener)
            Dim gpib As Integer = address
            Background(Sub() Accept(listener, gpib))
        Next
    End Sub

    Public Sub [Stop]()
        For Each listener As TcpListener In listeners
            listener.Stop()
        Next
        SyncLock clients
            For Each client As TcpClient In clients
                client.Close()
            Next
            clients.Clear()
        End SyncLock
    End Sub

    ''' <summary>A port base where ports base+0 to base+30 are all free.</summary>
    Public Shared Function FreePortBase() As Integer
        Dim random As New Random
        Do
            Dim base As Integer = random.Next(20000, 60000)
            If Enumerable.Range(base, 31).All(AddressOf PortFree) Then Return base
        Loop
    End Function

    Private Shared Function PortFree(ByVal port As Integer) As Boolean
        Try
            Dim probe As New TcpListener(IPAddress.Loopback, port)
            probe.Start()
            probe.Stop()
            Return True
        Catch ex As SocketException
            Return False
        End Try
    End Function

    Private Shared Sub Background(ByVal work As ThreadStart)
        Dim thread As New Thread(work) With {.IsBackground = True}
        thread.Start()
    End Sub

    Private Sub Accept(ByVal listener As TcpListener, ByVal address As Integer)
        Try
            Do
                Dim client As TcpClient = listener.AcceptTcpClient()
                SyncLock clients
                    clients.Add(client)
                End SyncLock
                Background(Sub() Serve(client, address))
            Loop
        Catch ex As Exception
            ' The listener was stopped.
        End Try
    End Sub

    ''' <summary>Answers the commands of one connection, line by line, until it closes.</summary>
    Private Sub Serve(ByVal client As TcpClient, ByVal address As Integer)
        Dim latin1 As Text.Encoding = Text.Encoding.GetEncoding(28591)
        Dim pending As String = ""
        Dim buffer(4095) As Byte
        Try
            Dim stream As NetworkStream = client.GetStream
            Do
                Dim n As Integer = stream.Read(buffer, 0, buffer.Length)
                If n = 0 Then Exit Do
                pending &= latin1.GetString(buffer, 0, n)
                Dim lf As Integer = pending.IndexOf(ControlChars.Lf)
                While lf >= 0
                    Dim reply As String = tester.Handle(address, pending.Substring(0, lf))
                    pending = pending.Substring(lf + 1)
                    If reply IsNot Nothing Then
                        Dim data As Byte() = latin1.GetBytes("#" & reply.Length.ToString.Length & reply.Length & reply)
                        stream.Write(data, 0, data.Length)
                    End If
                    lf = pending.IndexOf(ControlChars.Lf)
                End While
            Loop
        Catch ex As Exception
            ' The connection was closed.
        Finally
            client.Close()
            SyncLock clients
                clients.Remove(client)
            End SyncLock
        End Try
    End Sub
End Class

Module Program
    ''' <summary>Options: --port-base N --version X --options "...". Runs until killed.</summary>
    Sub Main(ByVal args As String())
        Dim given As New Dictionary(Of String, String)
        For i As Integer = 0 To args.Length - 2 Step 2
            given(args(i)) = args(i + 1)
        Next
        Dim portBase As String = Environment.GetEnvironmentVariable("VISA_PORT_BASE")
        If given.ContainsKey("--port-base") Then portBase = given("--port-base")
        If String.IsNullOrEmpty(portBase) Then portBase = "5000"
        Dim server As New Server(CInt(portBase))
        If given.ContainsKey("--version") Then server.Version = given("--version")
        If given.ContainsKey("--options") Then server.Options = given("--options")
        server.Start()
        Console.WriteLine("MT8852B stand-in, version " & server.Version & ", options " & server.Options & ": GPIB addresses 26, 27, 28 on " &
                          Server.Host & " ports " & (CInt(portBase) + 26) & "-" & (CInt(portBase) + 28))
        Thread.Sleep(Timeout.Infinite)
    End Sub
End Module
