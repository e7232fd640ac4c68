Imports System.IO
Imports System.Threading
Imports System.Text

Public Class IVideo
    Public Event VideoEnded()
    Public Event Refresh()
    Public File As String
    Public TotalBytes As Long
    Public CurrentPos As Long
    Public State As VidState = VidState.Stoped
    Private FileStream As BinaryReader
    Private pStream As System.Net.Sockets.NetworkStream
    Private MyThread As Thread
    ''' <summary>
    ''' Pacing is one BufferSize chunk per Sleep milliseconds. For example, 10000 bytes every 250 ms
    ''' gives at most 40000 bytes/s (320 kbit/s).
    ''' </summary>
    Public BufferSize As Integer = 10000
    Public Sleep As Integer = 250
    Public Function Play(ByVal OutStream As NetStream, ByVal FileName As String) As IVideo
        pStream = OutStream.pStream
        File = FileName
        If System.IO.File.Exists(FileName) Then
            Try
                ' If the open fails, FileStream stays Nothing, so no streaming thread starts.
                FileStream = New BinaryReader(System.IO.File.Open(FileName, FileMode.Open))
            Catch e As Exception
            End Try
        Else
            OutStream.StreamError(Nothing, Me, "File Does Not Exist")
        End If
        If Not FileStream Is Nothing Then
            If Not pStream Is Nothing Then
                If pStream.CanWrite Then
                    ' This is written once before the file data. A failed write does not stop
                    ' playback.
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
            End If
            OutStream.StreamError(Nothing, Me, "Not Connected to Remote Host")
        End If
    End Function
    Public Function Pause()
        If MyThread Is Nothing Then Exit Function
        MyThread.Suspend()
        State = VidState.Paused
    End Function
    Public Function Reseme()
        If MyThread Is Nothing Then Exit Function
        MyThread.Resume()
        State = VidState.Playing
    End Function
    Public Function x()
        If MyThread Is Nothing Then Exit Function
        ' A suspended thread must be resumed before Abort can stop it. The short sleep lets it run
        ' first.
        If State = VidState.Paused Then MyThread.Resume()
        Thread.CurrentThread.Sleep(100)
        MyThread.Abort()
        FileStream.Close()
        State = VidState.Stoped
    End Function
    Private Sub Stream()
        TotalBytes = FileStream.BaseStream.Length
        CurrentPos = FileStream.BaseStream.Position
        ' Only full chunks are sent, and the loop stops once a full chunk would reach the end. For
        ' example, a 25000-byte file sends two 10000-byte chunks.
        Do Until FileStream.BaseStream.Position + Me.BufferSize >= FileStream.BaseStream.Length
            Try
                pStream.Write(FileStream.ReadBytes(BufferSize), 0, BufferSize)
                ' Refresh and VideoEnded fire on the streaming thread, not the UI thread.
                RaiseEvent Refresh()
                Thread.CurrentThread.Sleep(Sleep)
                CurrentPos += BufferSize
            Catch
            End Try
        Loop
        State = VidState.Stoped
        FileStream.Close()
        RaiseEvent VideoEnded()
    End Sub

End Class
