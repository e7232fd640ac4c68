Imports System.IO
Imports System.Text
Imports System.Threading

Public Class StreamTests
    <Fact>
    Public Sub ConnectSendsPasswordAndHeaderOrReportsNoHost()
        Dim form As New VideoMixer
        form.Show()
        Using server As New FakeServer
            form.RemotePort.Text = CStr(server.Port)
            form.TStreamName.Text = "My Channel"
            form.TBitRate.Text = "96 kbps"
            form.TGenre.Text = "Comedy"
            form.CPublic.Checked = True
            ' An empty port box gives Bad Port Number.
            form.RemotePort.Text = ""
            form.BConnect.PerformClick()
            Assert.Equal("Message: Bad Port Number", form.LStatus.Text)
            form.RemotePort.Text = CStr(server.Port)
            ' The password line defaults to changeme.
            form.BConnect.PerformClick()
            Assert.Equal("Connection Successfull", form.LStatus.Text)
            Assert.Equal("changeme", server.Password)
            ' Header lines follow the password: icy-pub reads -1 with the box checked, icy-br
            ' keeps only the number from "96 kbps", and three more CR LFs follow the content-type
            ' line.
            Assert.Equal("icy-name:My Channel" & vbCrLf & "icy-genre:Comedy" & vbCrLf & "icy-pub:-1" & vbCrLf &
                         "icy-br:96" & vbCrLf & "icy-url:" & form.TUrl.Text & vbCrLf & "icy-irc:" & form.TIrc.Text & vbCrLf &
                         "icy-icq:" & form.TIca.Text & vbCrLf & "icy-aim:" & form.TAim.Text & vbCrLf & "icy-metadata:1" & vbCrLf &
                         "content-type:video/nsv" & vbCrLf & vbCrLf & vbCrLf & vbCrLf, server.Text())
        End Using

        ' Nothing listening: the status says so, no header is attempted and the exception is logged.
        Dim refused As New VideoMixer
        refused.Show()
        ' FreePort yields a port that nothing listens on, so the connect is refused.
        refused.RemotePort.Text = CStr(FakeServer.FreePort())
        If File.Exists("Errorlog.txt") Then File.Delete("Errorlog.txt")
        refused.BConnect.PerformClick()
        Assert.Equal("Message: Could not Connect to Remote Host", refused.LStatus.Text)
        ' The same text is also set as the error shown against LStatus.
        Assert.Equal(refused.LStatus.Text, refused.VidError.GetError(refused.LStatus))
        Assert.Contains("SocketException", File.ReadAllText("Errorlog.txt"))
        form.Close()
        refused.Close()
        DeleteSetting("VideoMixer")
    End Sub

    <Fact>
    Public Sub RowStreamsTitleFillerMarkerAndWholeFileThenEnds()
        ' 25000 bytes with a 10000-byte buffer go out in three sends.
        Dim path As String = FakeServer.MakeFile("two chunks.nsv", 25000)
        Dim list As New TitleList
        Dim messages As New List(Of String)
        AddHandler list.RemoteMessage, Sub(m) messages.Add(m)
        Using server As New FakeServer
            ' A password with a space shows its escaping in the title request, pa%20ss.
            list.RemoteServer.OpenConnection("127.0.0.1", server.Port, "pa ss")
            list.AddItem("x", "BufferSize=`10000` Interval=`10` FileName=`" & path & "`")
            Dim row As Object = list.List.Items(0)
            row.VidPlay()
            Assert.Equal(1, list.State)
            FakeServer.WaitUntil(Function() list.State <> 1)
            Assert.Equal(0, list.State)
            Dim expected As New List(Of Byte)
            ' Ten zero bytes come first, then the marker text, then the file's bytes unchanged.
            expected.AddRange(New Byte(9) {})
            expected.AddRange(Encoding.ASCII.GetBytes("   |  -=NSVM VideoMixer=-  |   Stream    |   "))
            expected.AddRange(File.ReadAllBytes(path))
            Assert.Equal(expected.ToArray(), server.Received())
            Dim sent As Integer = server.Count
            ' The title request goes to the admin port carrying the password and the escaped path
            ' with .nsv removed.
            Assert.Equal("GET /admin.cgi?pass=pa%20ss&mode=updinfo&song=" & Uri.EscapeDataString(path).Replace(".nsv", "") &
                         " HTTP/1.1" & vbCrLf & "User-agent:Mozilla" & vbCrLf & vbCrLf, server.Requests)

            ' The file is gone when the row is played again: that is reported, and only the filler goes out.
            File.Delete(path)
            row.VidPlay()
            Thread.Sleep(200)
            ' Only the 10 zero bytes are added to the total.
            Assert.Equal(sent + 10, server.Count)
            Assert.Equal("Message: Error Processing Stream From File  " & path & " Reason: File Does Not Exist", messages.Last())
        End Using

        ' The server goes away while a row streams: that is reported, and the row does not end as if played.
        Dim dropped As String = FakeServer.MakeFile("dropped.nsv", 400000)
        list.ShutDown()
        list = New TitleList
        AddHandler list.RemoteMessage, Sub(m) messages.Add(m)
        Using server As New FakeServer
            list.RemoteServer.OpenConnection("127.0.0.1", server.Port, "changeme")
            list.AddItem("x", "BufferSize=`500` Interval=`10` FileName=`" & dropped & "`")
            list.List.Items(0).VidPlay()
            FakeServer.WaitUntil(Function() server.Count > 0)
            ' Disposing drops the source's connection once some bytes are in, so a later send
            ' fails.
            server.Dispose()
            FakeServer.WaitUntil(Function() messages.Last().EndsWith("Lost"))
            Assert.Equal("Message: Error Processing Stream From File  " & dropped & " Reason: Connection Lost", messages.Last())
            ' list.State still reads 1.
            Assert.Equal(1, list.State)
        End Using
        list.ShutDown()
    End Sub

    <Fact>
    Public Sub PlayErrorsReachTheStatus()
        Dim form As New VideoMixer
        form.Show()
        If File.Exists("Errorlog.txt") Then File.Delete("Errorlog.txt")
        ' The row's file is checked before the connection, so a missing file is reported first.
        form.TitleList1.AddItem("x", "FileName=`/no/such/clip.nsv`")
        form.TitleList1.List.Items(0).VidPlay()
        Assert.Equal("Message: Error Processing Stream From File  /no/such/clip.nsv Reason: File Does Not Exist", form.LStatus.Text)

        Dim path As String = FakeServer.MakeFile("unconnected.nsv", 25000)
        form.TitleList1.AddItem("x", "FileName=`" & path & "`")
        form.TitleList1.List.Items(1).VidPlay()
        ' An existing file with no connection reports Not Connected instead.
        Assert.Equal("Message: Error Processing Stream From File  " & path & " Reason: Not Connected to Remote Host", form.LStatus.Text)
        ' Neither failure writes to Errorlog.txt, unlike the refused connect.
        Assert.False(File.Exists("Errorlog.txt"))
        form.Close()
    End Sub

    <Fact>
    Public Sub StreamVideoPlaysTheGivenFile()
        Dim path As String = FakeServer.MakeFile("direct.nsv", 25000)
        Dim net As New NetStream
        Using server As New FakeServer
            net.OpenConnection("127.0.0.1", server.Port, "changeme")
            ' StreamVideo returns a video that is already playing the named file.
            Dim video As IVideo = net.StreamVideo(path)
            Assert.Equal(path, video.File)
            Assert.Equal(VidState.Playing, video.State)
            Dim marker As String = "   |  -=NSVM VideoMixer=-  |   Stream    |   "
            ' Marker then file with no zero-byte filler: marker.Length + 25000 bytes, read with an
            ' 800 ms quiet period.
            Assert.Equal(marker.Length + 25000, server.Received(800).Length)
            FakeServer.WaitUntil(Function() video.State = VidState.Stoped)
            Thread.Sleep(100)
            ' Pausing a video that has already ended leaves it Stoped.
            video.Pause()
            Assert.Equal(VidState.Stoped, video.State)
        End Using
        net.Dispose()
    End Sub
End Class
