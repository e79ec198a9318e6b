' Stand-in for NI-VISA .NET (NationalInstruments.VisaNS), which no package registry serves: only the
' members the program calls. GPIB primary address N is TCP port VISA_PORT_BASE + N on VISA_HOST
' (environment settings; defaults 127.0.0.1 and 5000). A command goes as one line ending in LF; an
' answer comes back as an IEEE 488.2 definite-length block #<n><length><bytes>.
Imports System.Net.Sockets

Public Class VisaException
    Inherits Exception

    Public Const ErrorTimeout As Integer = &HBFFF0015

    Public ReadOnly Property ErrorCode As Integer

    Public Sub New(ByVal message As String, ByVal code As Integer)
        MyBase.New(message)
        ErrorCode = code
    End Sub
End Class

Public Class ResourceManager

    Public Shared Function GetLocalManager() As ResourceManager
        Return New ResourceManager
    End Function

    Friend Shared ReadOnly Property Host As String
        Get
            Dim h As String = Environment.GetEnvironmentVariable("VISA_HOST")
            Return If(String.IsNullOrEmpty(h), "127.0.0.1", h)
        End Get
    End Property

    Friend Shared ReadOnly Property PortBase As Integer
        Get
            Dim p As String = Environment.GetEnvironmentVariable("VISA_PORT_BASE")
            Return If(String.IsNullOrEmpty(p), 5000, CInt(p))
        End Get
    End Property

    ''' <summary>Opens "GPIB0::N::INSTR" as a message-based session on port base + N.</summary>
    Public Function Open(ByVal resourceName As String) As Session
        Dim address As Integer = CInt(Val(Split(resourceName, "::")(1)))
        Dim client As New TcpClient
        Try
            client.Connect(Host, PortBase + address)
        Catch ex As SocketException
            Throw New VisaException("VI_ERROR_RSRC_NFOUND: " & resourceName, &HBFFF0011)
        End Try
        Return New MessageBasedSession(resourceName, client)
    End Function

    ''' <summary>
    ''' Lists the GPIB addresses 0-30 that accept a connection. A refused one fails at once; the
    ''' first connect in a process can take over 200 ms, so each waits up to 2 s.
    ''' </summary>
    Public Function FindResources(ByVal expression As String) As String()
        Dim found As New List(Of String)
        For address As Integer = 0 To 30
            Using client As New TcpClient
                Try
                    If client.ConnectAsync(Host, PortBase + address).Wait(2000) AndAlso client.Connected Then
                        found.Add("GPIB0::" & address & "::INSTR")
                    End If
                Catch ex As AggregateException
                End Try
            End Using
        Next
        Return found.ToArray
    End Function
End Class

Public Class Session
    Implements IDisposable

    Protected client As TcpClient
    Public ReadOnly Property ResourceName As String
    ''' <summary>Read timeout in milliseconds.</summary>
    Public Property Timeout As Integer = 2000

    Friend Sub New(ByVal resource As String, ByVal connection As TcpClient)
        ResourceName = resource
        client = connection
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        client.Close()
    End Sub
End Class

Public Class MessageBasedSession
    Inherits Session

    Friend Sub New(ByVal resource As String, ByVal connection As TcpClient)
        MyBase.New(resource, connection)
    End Sub

    Public Sub Write(ByVal command As String)
        Dim data As Byte() = Text.Encoding.ASCII.GetBytes(command.TrimEnd(ControlChars.Lf) & ControlChars.Lf)
        client.GetStream.Write(data, 0, data.Length)
    End Sub

    Public Function Query(ByVal command As String) As String
        Write(command)
        Return ReadString()
    End Function

    Public Function ReadString() As String
        Return Text.Encoding.ASCII.GetString(ReadByteArray())
    End Function

    ''' <summary>Reads one definite-length block and returns its bytes.</summary>
    Public Function ReadByteArray() As Byte()
        Dim head As Byte() = ReadExactly(2)
        If head(0) <> AscW("#"c) Then Throw New VisaException("VI_ERROR_IO: bad block header", &HBFFF003E)
        Dim digits As Integer = head(1) - AscW("0"c)
        Dim length As Integer = CInt(Text.Encoding.ASCII.GetString(ReadExactly(digits)))
        Return ReadExactly(length)
    End Function

    ''' <summary>Device clear: discards reply bytes not yet read.</summary>
    Public Sub Clear()
        Dim stream As NetworkStream = client.GetStream
        Dim buffer(4095) As Byte
        Threading.Thread.Sleep(20)
        While stream.DataAvailable
            stream.Read(buffer, 0, buffer.Length)
        End While
    End Sub

    Private Function ReadExactly(ByVal count As Integer) As Byte()
        Dim data(count - 1) As Byte
        Dim done As Integer = 0
        Dim stream As NetworkStream = client.GetStream
        Dim deadline As Date = Now.AddMilliseconds(Timeout)
        While done < count
            Dim remaining As Integer = CInt((deadline - Now).TotalMilliseconds)
            If remaining <= 0 Then Throw New VisaException("VI_ERROR_TMO: Timeout expired before operation completed.", VisaException.ErrorTimeout)
            If Not client.Client.Poll(remaining * 1000, SelectMode.SelectRead) Then
                Throw New VisaException("VI_ERROR_TMO: Timeout expired before operation completed.", VisaException.ErrorTimeout)
            End If
            Dim n As Integer = stream.Read(data, done, count - done)
            If n = 0 Then Throw New VisaException("VI_ERROR_CONN_LOST: " & ResourceName, &HBFFF00A6)
            done += n
        End While
        Return data
    End Function
End Class
