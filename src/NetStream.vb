' Wraps one TCP source connection to a streaming server. OpenConnection connects, sends the
' password line and reads a short reply that it reports through ConnectionChanged. StreamHeader
' then writes icy- header lines, and StreamVideo hands the same pStream to an IVideo that writes
' file data. ChangeTitle sends an admin request over a separate connection, and StreamNull writes
' zero bytes. CheckRead runs on the constructor's thread and forwards anything the server sends.
' Failures are mostly surfaced as an ExceptionError and a ConnectionChanged pair rather than
' thrown.
Imports System.Net.Sockets
Imports System.IO
Imports System.Threading
Imports System.Text

''' <summary>
''' Starts a background thread on construction that polls the connection once a second. Dispose
''' aborts that thread and closes the connection.
''' </summary>
Public Class NetStream
    Implements IDisposable
    Public Event ExceptionError(ByVal e As Exception)
    Public Event ConnectionChanged(ByVal Status As String)
    Private Connection As TcpClient
    Public Host As String
    Public Port As Integer
    ''' <summary>
    ''' Public so IVideo can write to the same socket; it stays Nothing until OpenConnection
    ''' succeeds, which the other methods check before writing.
    ''' </summary>
    Public pStream As NetworkStream
    Public BitRate As Integer
    Public Pswd As String
    Private ConThread As Thread

    Public Function OpenConnection(ByVal TargetHost As String, ByVal TargetPort As Integer, ByVal pswd As String) As NetworkStream
        ' The password goes out as one CRLF-terminated ASCII line, the first bytes sent on the
        ' connection.
        Dim InitialBytes() As Byte = System.Text.ASCIIEncoding.ASCII.GetBytes(pswd & vbCrLf)
        Host = TargetHost
        Port = TargetPort
        Me.Pswd = pswd
        Try
            Connection = New TcpClient(Host, Port)
            Connection.NoDelay = True
            pStream = Connection.GetStream
            If pStream.CanWrite Then
                pStream.Write(InitialBytes, 0, InitialBytes.Length)
                If pStream.CanRead Then
                    ' rdbytes(3) declares four bytes; a single Read may fill fewer, and unfilled
                    ' bytes stay zero in the string passed to ConnectionChanged.
                    Dim rdbytes(3) As Byte
                    pStream.Read(rdbytes, 0, rdbytes.Length)
                    RaiseEvent ConnectionChanged(System.Text.ASCIIEncoding.ASCII.GetString(rdbytes))
                End If
            Else
                pStream = Nothing
            End If
            pStream = Connection.GetStream
            Return pStream
        Catch e As Exception
            ' On any failure the client is closed and the function returns Nothing, so callers
            ' must check the result.
            If Connection IsNot Nothing Then Connection.Close()
            StreamError(e, Nothing, "Could not Connect to Remote Host")
        End Try
    End Function
    Public Function StreamHeader(ByVal streamname As String, ByVal genre As String, ByVal pub As Long, ByVal Bitrate As String, ByVal url As String, ByVal irc As String, ByVal icq As String, ByVal aim As String) As Boolean
        If pStream Is Nothing OrElse Not pStream.CanWrite Then Return False
        ' The header ends with four CRLF pairs: one closes the content-type line and three follow
        ' as blank lines. pub is written as its decimal number.
        Dim hbyte() As Byte = System.Text.ASCIIEncoding.ASCII.GetBytes("icy-name:" & streamname & vbCrLf & _
        "icy-genre:" & genre & vbCrLf & "icy-pub:" & pub & vbCrLf & "icy-br:" & _
        Bitrate & vbCrLf & "icy-url:" & url & vbCrLf & "icy-irc:" & irc & vbCrLf & _
        "icy-icq:" & icq & vbCrLf & "icy-aim:" & aim & vbCrLf & _
         "icy-metadata:1" & vbCrLf & "content-type:video/nsv" & vbCrLf & vbCrLf & vbCrLf & vbCrLf)
        pStream.Write(hbyte, 0, hbyte.Length)
        ' Bitrate is a String here and is converted on assignment to the Integer field, after the
        ' header has already been written.
        Me.BitRate = Bitrate
        Return True
    End Function
    Public Function StreamVideo(ByVal FileName As String) As IVideo
        Dim FHandel As New IVideo
        ' Play returns once its thread starts or an error is reported, so the returned IVideo may
        ' already be Stoped with no thread, and Pause, Resume and Stop then do nothing.
        FHandel.Play(Me, FileName)
        Return FHandel
    End Function
    Public Function ChangeTitle(ByVal title As String, ByVal Pswd As String)
        ' The check is on the source socket, although the request itself travels over the admin
        ' connection.
        If pStream Is Nothing Then Return False
        If Not pStream.CanWrite Then
            Return False
        Else
            ' The password and title are URL-escaped, and a null value counts as empty. ".nsv" is
            ' removed from the already escaped title. The request goes on a connection of its own to
            ' the server's base port, one below the source port, so it does not enter the stream.
            Dim CmdByte() As Byte = System.Text.ASCIIEncoding.ASCII.GetBytes("GET /admin.cgi?pass=" & Uri.EscapeDataString(If(Pswd, "")) & "&mode=updinfo&song=" & Replace(Uri.EscapeDataString(If(title, "")), ".nsv", "") & " HTTP/1.1" & vbCrLf & "User-agent:Mozilla" & vbCrLf & vbCrLf)
            Try
                Using Admin As New TcpClient(Host, Port - 1)
                    ' No reply is read, and Using closes the connection, so True means only that
                    ' the bytes were written.
                    Admin.GetStream.Write(CmdByte, 0, CmdByte.Length)
                End Using
                Return True
            Catch e As Exception
                RaiseEvent ExceptionError(e)
                RaiseEvent ConnectionChanged("Title Change Error")
            End Try
        End If
    End Function
    Public Sub StreamNull(ByVal Len As Integer)
        If pStream Is Nothing Then Exit Sub
        If pStream.CanWrite Then
            ' Len NUL characters become Len zero bytes; Len 0 writes an empty array.
            Dim nbyte() As Byte = System.Text.ASCIIEncoding.ASCII.GetBytes(New String(vbNullChar, Len))
            Try
                pStream.Write(nbyte, 0, nbyte.Length)
            Catch e As Exception
                RaiseEvent ExceptionError(e)
                RaiseEvent ConnectionChanged("PreBuffer Error")
            End Try
        End If
    End Sub
    Public Sub CheckRead()
        While True
            ' GoTo goes to the one-second sleep, so polling continues before a connection exists
            ' and after it closes, until Dispose aborts the thread.
            If pStream Is Nothing Then GoTo OverChecking
            If Not pStream.CanRead Then GoTo OverChecking
            If pStream.DataAvailable Then
                ' New Byte(1024) gives 1025 bytes, and only the Count bytes actually read are
                ' decoded.
                Dim rdbyte() As Byte = New Byte(1024) {}
                Dim Count As Integer = pStream.Read(rdbyte, 0, rdbyte.Length)
                RaiseEvent ConnectionChanged(System.Text.ASCIIEncoding.ASCII.GetString(rdbyte, 0, Count))
            End If
OverChecking:
            Thread.Sleep(1000)
        End While
    End Sub
    Public Sub New()
        ' Started at construction, before any connection exists; CheckRead waits on pStream until
        ' then.
        ConThread = New Thread(AddressOf Me.CheckRead)
        ConThread.Start()
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        ConThread.Abort()
        If Connection IsNot Nothing Then Connection.Close()
    End Sub
    Public Sub StreamError(ByVal e As Exception, ByVal V As IVideo, ByVal Comment As String)
        RaiseEvent ExceptionError(e)
        ' Without an IVideo the comment is reported as it is; otherwise the file name is added so
        ' listeners can tell which video failed.
        If V Is Nothing Then
            RaiseEvent ConnectionChanged(Comment)
        Else
            RaiseEvent ConnectionChanged("Error Processing Stream From File  " & V.File & " Reason: " & Comment)
        End If
    End Sub
End Class
