Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

''' <summary>
''' Plays the streaming server on loopback: takes one source, answers its password line with
''' "OK2" and CR, and keeps every byte that follows. The port below it takes title requests.
''' </summary>
Public Class FakeServer
    Implements IDisposable
    ''' <summary>
    ''' Accepts the single streaming source; the system picks its port, and that choice decides
    ''' where Admin has to listen.
    ''' </summary>
    Private Listener As TcpListener
    ''' <summary>
    ''' Bound to the port just below Listener's, where title requests arrive; each connection is
    ''' read to its end.
    ''' </summary>
    Private Admin As TcpListener
    ''' <summary>
    ''' Written by the ServeAdmin thread and read by the Requests getter, so every access locks on
    ''' it.
    ''' </summary>
    Private AdminText As New StringBuilder
    Private Client As TcpClient
    ''' <summary>
    ''' Filled by the Serve thread and read by Received and Count, all under a lock on the list
    ''' itself.
    ''' </summary>
    Private Data As New List(Of Byte)
    ''' <summary>
    ''' Set by the Serve thread once the first CR LF line has arrived, so it stays Nothing until the
    ''' source has connected.
    ''' </summary>
    Public Password As String

    Public Sub New()
        ' Retries until a free port P is found whose neighbour P - 1 is free too; e.g. if the
        ' system hands out 50001 but 50000 is taken, Admin.Start throws, Listener is stopped and a
        ' fresh port is drawn.
        Do
            Listener = New TcpListener(IPAddress.Loopback, 0)
            Listener.Start()
            Try
                Admin = New TcpListener(IPAddress.Loopback, Port - 1)
                Admin.Start()
                Exit Do
            Catch e As SocketException
                Listener.Stop()
            End Try
        Loop
        ' Both accept loops run on background threads, so an Accept that is still blocked does not
        ' keep the test process alive.
        For Each work As ThreadStart In New ThreadStart() {AddressOf Serve, AddressOf ServeAdmin}
            Dim t As New Thread(work)
            t.IsBackground = True
            t.Start()
        Next
    End Sub

    Private Sub ServeAdmin()
        Try
            Do
                ' ReadToEnd waits for the client to close its side, so each request is appended
                ' whole; Admin.Stop makes Accept throw, and the empty Catch ends the loop.
                Using c As TcpClient = Admin.AcceptTcpClient()
                    Dim request As String = New IO.StreamReader(c.GetStream(), Encoding.ASCII).ReadToEnd()
                    SyncLock AdminText
                        AdminText.Append(request)
                    End SyncLock
                End Using
            Loop
        Catch
        End Try
    End Sub

    ''' <summary>The title requests received so far.</summary>
    Public ReadOnly Property Requests As String
        Get
            SyncLock AdminText
                Return AdminText.ToString()
            End SyncLock
        End Get
    End Property

    Public ReadOnly Property Port As Integer
        Get
            Return CType(Listener.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    Private Sub Serve()
        Try
            ' Only one source is accepted; a second connection would never be answered.
            Client = Listener.AcceptTcpClient()
            Dim s As NetworkStream = Client.GetStream()
            Dim line As New StringBuilder
            ' Reads one byte at a time up to and including CR LF, so no stream bytes after the
            ' password are consumed here.
            Do Until line.ToString.EndsWith(vbCrLf)
                line.Append(ChrW(s.ReadByte()))
            Loop
            ' TrimEnd drops the CR LF; e.g. "pa ss" plus CR LF becomes "pa ss", and the inner
            ' space is kept.
            Password = line.ToString.TrimEnd()
            ' Exactly four bytes go out: O, K, 2 and CR.
            s.Write(Encoding.ASCII.GetBytes("OK2" & vbCr), 0, 4)
            Dim buf(65535) As Byte
            ' Read returns 0 when the source closes, which ends the loop; a reset connection
            ' throws and is swallowed below.
            Dim n As Integer = s.Read(buf, 0, buf.Length)
            Do While n > 0
                SyncLock Data
                    Data.AddRange(buf.Take(n))
                End SyncLock
                n = s.Read(buf, 0, buf.Length)
            Loop
        Catch
        End Try
    End Sub

    ''' <summary>What the source sent after its password line, once it has held still a while.</summary>
    Public Function Received(Optional ByVal quiet As Integer = 300) As Byte()
        ' Polls until the count is unchanged across one quiet period; e.g. with the default 300
        ' ms, readings of 0, 4000 and 4000 return after about 900 ms, and a source that sends
        ' nothing gives an empty array after about 600 ms.
        Dim last As Integer = -1
        Do
            Thread.Sleep(quiet)
            SyncLock Data
                If Data.Count = last Then Return Data.ToArray()
                last = Data.Count
            End SyncLock
        Loop
    End Function

    Public ReadOnly Property Count As Integer
        Get
            ' Unlike Received, this returns at once without waiting for the stream to settle.
            SyncLock Data
                Return Data.Count
            End SyncLock
        End Get
    End Property

    Public Function Text(Optional ByVal quiet As Integer = 300) As String
        ' ASCII decoding turns any byte above 127 into a question mark.
        Return Encoding.ASCII.GetString(Received(quiet))
    End Function

    ''' <summary>A file of the given size in the temporary folder, its bytes counting up.</summary>
    Public Shared Function MakeFile(ByVal name As String, ByVal size As Integer) As String
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), name)
        ' Byte i holds i Mod 251; e.g. bytes 0 to 250 hold 0 to 250, byte 251 holds 0 and byte 300
        ' holds 49.
        IO.File.WriteAllBytes(path, Enumerable.Range(0, size).Select(Function(i) CByte(i Mod 251)).ToArray())
        Return path
    End Function

    ''' <summary>Waits up to ten seconds for done to hold, handling the form's messages meanwhile.</summary>
    Public Shared Sub WaitUntil(ByVal done As Func(Of Boolean))
        ' On timeout this returns without failing, so callers assert the condition again
        ' afterwards.
        Dim deadline As Date = Now.AddSeconds(10)
        Do Until done() OrElse Now > deadline
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
    End Sub

    Public Shared Function FreePort() As Integer
        ' Port 0 lets the system choose a free port; stopping the listener straight away leaves
        ' that port with nothing listening.
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        FreePort = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Stopping both listeners makes any blocked Accept throw, which ends both threads; closing
        ' Client ends Serve's read and drops the source's connection.
        Listener.Stop()
        Admin.Stop()
        If Client IsNot Nothing Then Client.Close()
    End Sub
End Class
