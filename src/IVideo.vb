' Streams a local file to the network socket held by a NetStream, on a background thread. Play
' opens the file, checks the NetStream's socket, writes a fixed ASCII marker and starts Stream,
' which writes BufferSize-byte chunks with a Sleep-millisecond pause after each and raises Refresh
' per chunk. Pause, Resume and Stop act on that thread and set State. Errors are reported through
' the NetStream's StreamError, so they reach listeners as that object's events. VideoEnded is
' raised only when the file is read to its end, not after a lost connection or a Stop.
Imports System.IO
Imports System.Threading
Imports System.Text

Public Class IVideo
    Public Event VideoEnded()
    Public Event Refresh()
    Public File As String
    Public TotalBytes As Long
    Public CurrentPos As Long
    ''' <summary>
    ''' Set to Playing only once the streaming thread has started; Stream sets it back to Stoped
    ''' when the file ends or the connection is lost.
    ''' </summary>
    Public State As VidState = VidState.Stoped
    Private FileStream As BinaryReader
    Private pStream As System.Net.Sockets.NetworkStream
    Private MyThread As Thread
    Private Server As NetStream
    ''' <summary>
    ''' At the defaults, output is paced to 10000 bytes per 250 ms, roughly 40000 bytes a second
    ''' plus write time.
    ''' </summary>
    Public BufferSize As Integer = 10000
    Public Sleep As Integer = 250
    Public Function Play(ByVal OutStream As NetStream, ByVal FileName As String) As IVideo
        pStream = OutStream.pStream
        Server = OutStream
        File = FileName
        If System.IO.File.Exists(FileName) Then
            Try
                ' If the open fails, the error is reported and no streaming thread starts.
                FileStream = New BinaryReader(System.IO.File.Open(FileName, FileMode.Open, FileAccess.Read))
            Catch e As Exception
                OutStream.StreamError(e, Me, "File Could Not Be Opened")
                Exit Function
            End Try
        Else
            OutStream.StreamError(Nothing, Me, "File Does Not Exist")
            Exit Function
        End If
        If Not FileStream Is Nothing Then
            If Not pStream Is Nothing Then
                If pStream.CanWrite Then
                    ' Written once before the thread starts; a failed write is ignored and
                    ' playback still begins.
                    Dim preIVMpak() As Byte = System.Text.ASCIIEncoding.ASCII.GetBytes("   |  -=NSVM VideoMixer=-  |   Stream    |   ")
                    Try
                        pStream.Write(preIVMpak, 0, preIVMpak.Length)
                    Catch
                    End Try
                    MyThread = New Thread(AddressOf Me.Stream)
                    MyThread.Start()
                    State = VidState.Playing
                    Exit Function
                End If
                OutStream.StreamError(Nothing, Me, "Stream not Writable")
            Else
                OutStream.StreamError(Nothing, Me, "Not Connected to Remote Host")
            End If
            ' Reached only when the socket is missing or not writable, so the file opened above is
            ' closed here.
            FileStream.Close()
        End If
    End Function
    Public Function Pause()
        If MyThread Is Nothing OrElse Not MyThread.IsAlive Then Exit Function
        MyThread.Suspend()
        State = VidState.Paused
    End Function
    Public Function [Resume]()
        If MyThread Is Nothing Then Exit Function
        MyThread.Resume()
        State = VidState.Playing
    End Function
    Public Function [Stop]()
        If MyThread Is Nothing Then Exit Function
        ' A paused thread is resumed before it is aborted, and the file is closed afterwards.
        If State = VidState.Paused Then MyThread.Resume()
        Thread.Sleep(100)
        MyThread.Abort()
        FileStream.Close()
        State = VidState.Stoped
    End Function
    Private Sub Stream()
        TotalBytes = FileStream.BaseStream.Length
        CurrentPos = FileStream.BaseStream.Position
        ' The file is sent in BufferSize chunks to its end. For example, a 25000-byte file sends two
        ' 10000-byte chunks and one of 5000.
        Do Until FileStream.BaseStream.Position >= FileStream.BaseStream.Length
            ' Exceptions other than IOException are swallowed, and the loop carries on from the
            ' reader's current position.
            Try
                Dim Chunk() As Byte = FileStream.ReadBytes(BufferSize)
                pStream.Write(Chunk, 0, Chunk.Length)
                RaiseEvent Refresh()
                Thread.Sleep(Sleep)
                CurrentPos += BufferSize
            Catch e As IOException
                ' The connection is lost: it is reported, and the video stops without the end that
                ' would hand on to the next row.
                State = VidState.Stoped
                FileStream.Close()
                Server.StreamError(e, Me, "Connection Lost")
                Exit Sub
            Catch
            End Try
        Loop
        ' Normal completion at end of file; this is the only place VideoEnded is raised.
        State = VidState.Stoped
        FileStream.Close()
        RaiseEvent VideoEnded()
    End Sub

End Class
