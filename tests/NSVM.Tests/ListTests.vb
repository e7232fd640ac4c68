Imports System.IO
Imports System.Reflection
Imports System.Threading

Public Class ListTests
    ''' <summary>The row's own video, which the row keeps private.</summary>
    Private Shared Function VidOf(ByVal row As Object) As IVideo
        ' Reads the non-public instance property vid by reflection; under late binding the Object
        ' result converts to IVideo on return.
        Return row.GetType().GetProperty("vid", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(row)
    End Function

    <Fact>
    Public Sub RowControlsSetLabelsAndPacingAndDeleteTakesFirstChecked()
        Dim form As New VideoMixer
        form.Show()
        For i As Integer = 1 To 3
            form.BAdd.PerformClick()
        Next
        Dim rows As ListBox.ObjectCollection = form.TitleList1.List.Items
        ' 20000 bytes is 160K bits; sent every 100 ms that gives 160 × 10 = 1600 KBPS, and the
        ' video's BufferSize and Sleep take the same two values.
        rows(0).BitRateControlBuffer.Value = 20000
        rows(0).BitRateControlInterval.Value = 100
        Assert.Equal("Size: 160K bits", rows(0).BitRateControlBufferDisp.Text)
        Assert.Equal("Interval: 100ms", rows(0).BitRateControlIntervalDisp.Text)
        Assert.Equal("Bandwith: 1600 KBPS", rows(0).BitDsp.Text)
        Assert.Equal(20000, VidOf(rows(0)).BufferSize)
        Assert.Equal(100, VidOf(rows(0)).Sleep)

        ' Kept to show that Delete removes only the first checked row: rows(1) goes, and rows(2)
        ' stays checked and moves to index 1.
        Dim second As Object = rows(1)
        rows(1).Check.Checked = True
        rows(2).Check.Checked = True
        form.BDelete.PerformClick()
        Assert.Equal(2, rows.Count)
        Assert.DoesNotContain(second, rows.Cast(Of Object))
        Assert.True(rows(1).Check.Checked)
        form.Close()
    End Sub

    <Fact>
    Public Sub PlayPausesTheOtherPauseHoldsPlayResumesStopEnds()
        ' 400000 bytes sent 500 at a time every 10 ms makes about 800 sends, roughly 8 s, so both
        ' files are still streaming throughout the test.
        Dim path As String = FakeServer.MakeFile("long.nsv", 400000), other As String = FakeServer.MakeFile("other.nsv", 400000)
        Dim list As New TitleList
        Using server As New FakeServer
            list.RemoteServer.OpenConnection("127.0.0.1", server.Port, "changeme")
            ' Rows are built from backtick-quoted settings; the title comes first.
            list.AddItem("a", "BufferSize=`500` Interval=`10` FileName=`" & path & "`")
            list.AddItem("b", "BufferSize=`500` Interval=`10` FileName=`" & other & "`")
            Dim a As Object = list.List.Items(0), b As Object = list.List.Items(1)
            a.VidPlay()
            Assert.Equal(VidState.Playing, VidOf(a).State)
            ' list.State reads 1 while a row streams and 0 after it stops or ends.
            Assert.Equal(1, list.State)
            ' Playing a second row pauses the first rather than stopping it, so the two do not
            ' stream together.
            b.VidPlay()
            Assert.Equal(VidState.Paused, VidOf(a).State)
            Assert.Equal(VidState.Playing, VidOf(b).State)

            b.VidPause()
            Assert.Equal(VidState.Paused, VidOf(b).State)
            ' Received waits for the stream to settle, so held is the byte total once the pause
            ' has taken effect; 300 ms later the total must not have grown.
            Dim held As Integer = server.Received().Length
            Thread.Sleep(300)
            Assert.Equal(held, server.Count)
            b.VidPlay()
            Assert.Equal(VidState.Playing, VidOf(b).State)
            ' Resuming must bring more bytes within the ten-second wait.
            FakeServer.WaitUntil(Function() server.Count > held)
            Assert.True(server.Count > held)

            b.VidStop()
            Assert.Equal(VidState.Stoped, VidOf(b).State)
            Assert.Equal(0, list.State)
            ' After Stop the total settles and stays put, so no further sends happen.
            Dim stopped As Integer = server.Received().Length
            Thread.Sleep(300)
            Assert.Equal(stopped, server.Count)
        End Using
        list.ShutDown()
    End Sub

    <Fact>
    Public Sub PlayNextWrapsAndPassesOverUncheckedRows()
        Dim path As String = FakeServer.MakeFile("short.nsv", 25000)
        Dim form As New VideoMixer
        form.Show()
        Dim list As TitleList = form.TitleList1
        Dim messages As New List(Of String)
        AddHandler list.RemoteMessage, Sub(m) messages.Add(m)
        Using server As New FakeServer
            list.RemoteServer.OpenConnection("127.0.0.1", server.Port, "changeme")
            ' PlayNext starts another row when one ends; PlaySelectedOnly limits that to checked
            ' rows.
            list.PlayNext = True
            list.PlaySelectedOnly = True
            ' Row 0 is checked but missing, row 1 is checked and real, and row 2 is unchecked and
            ' missing.
            list.AddItem("x", "Checked=`True` FileName=`/no/first.nsv`")
            list.AddItem("x", "Checked=`True` BufferSize=`10000` Interval=`10` FileName=`" & path & "`")
            list.AddItem("x", "Checked=`False` FileName=`/no/skipped.nsv`")
            ' Row 1 sends its 25000 bytes as 10000, 10000 and 5000, then the next pick passes over
            ' unchecked row 2 and wraps to row 0, whose missing file gives the second message; no
            ' third message arrives in the following 200 ms.
            list.List.Items(1).VidPlay()
            FakeServer.WaitUntil(Function() messages.Count > 1)
            Thread.Sleep(200)
            ' The first message comes from OpenConnection, because the handler was attached before
            ' connecting.
            Assert.Equal({"Connection Successfull", "Message: Error Processing Stream From File  /no/first.nsv Reason: File Does Not Exist"}, messages)
        End Using

        ' No row checked or a commercial: the passing over ends, and nothing plays.
        list.List.Items(0).Check.Checked = False
        list.List.Items(1).Check.Checked = False
        ' Even this direct play of row 2, whose file does not exist, must add no message.
        list.List.Items(2).VidPlay()
        Assert.Equal(2, messages.Count)
        form.Close()
    End Sub

    <Fact>
    Public Sub CommercialsPlayInTurnAndHandBack()
        Dim main As String = FakeServer.MakeFile("main.nsv", 400000)
        Dim advert As String = FakeServer.MakeFile("advert.nsv", 25000)
        Dim list As New TitleList
        Dim messages As New List(Of String)
        AddHandler list.RemoteMessage, Sub(m) messages.Add(m)
        ' Rows with C=`True` are commercials; nothing is connected here, so each play only reports
        ' its missing file.
        list.AddItem("x", "C=`True` FileName=`/no/c1.nsv`")
        list.AddItem("x", "C=`False` FileName=`/no/main.nsv`")
        list.AddItem("x", "C=`True` FileName=`/no/c2.nsv`")
        For i As Integer = 1 To 3
            ' Three calls take the commercials in list order, pass over row 1 and wrap: c1, c2,
            ' c1.
            list.PlayCheckedComercialObj()
        Next
        ' Each message is cut to the file's base name: the text after the last slash and before
        ' the first dot.
        Assert.Equal({"c1", "c2", "c1"}, messages.Select(Function(m) m.Split("/"c).Last().Split("."c)(0)))
        list.ShutDown()

        list = New TitleList
        Using server As New FakeServer
            list.RemoteServer.OpenConnection("127.0.0.1", server.Port, "changeme")
            list.AddItem("x", "BufferSize=`500` Interval=`10` FileName=`" & main & "`")
            list.AddItem("x", "C=`True` BufferSize=`10000` Interval=`10` FileName=`" & advert & "`")
            Dim show As Object = list.List.Items(0)
            show.VidPlay()
            ' A commercial call pauses the playing show and streams the 25000-byte advert, then
            ' resumes the show and leaves the advert stopped.
            list.PlayCheckedComercialObj()
            Assert.Equal(VidState.Paused, VidOf(show).State)
            FakeServer.WaitUntil(Function() VidOf(show).State = VidState.Playing)
            Assert.Equal(VidState.Playing, VidOf(show).State)
            Assert.Equal(VidState.Stoped, VidOf(list.List.Items(1)).State)
        End Using
        list.ShutDown()
    End Sub

    <Fact>
    Public Sub AutoCommercialTimerFollowsMinutesAndCheckBox()
        Dim form As New VideoMixer
        form.Show()
        form.TComercialMinutes.Text = "2"
        form.CAutoComercial.Checked = True
        ' The interval is the minutes × 60000 ms, so 2 gives 120000.
        Assert.Equal(120000, form.TimKeeper.Interval)
        Assert.True(form.TimKeeper.Enabled)
        ' Text that is not a number, or a value of zero or less, leaves the last good interval in
        ' place.
        form.TComercialMinutes.Text = "soon"
        form.TComercialMinutes.Text = "-1"
        form.TComercialMinutes.Text = "0"
        Assert.Equal(120000, form.TimKeeper.Interval)
        form.CAutoComercial.Checked = False
        Assert.False(form.TimKeeper.Enabled)
        form.Close()
    End Sub

    <Fact>
    Public Sub PlaylistSavesRowsAndLoadAppendsThem()
        Dim file As String = Path.GetTempFileName()
        Dim list As New TitleList
        list.AddItem("x", "Checked=`True` C=`False` BufferSize=`20000` Interval=`100` FileName=`/v/one.nsv`")
        list.AddItem("x", "C=`True` BufferSize=`10000` Interval=`250`")
        ' Each row saves as one line holding Checked, C, BufferSize, Interval and FileName in that
        ' order; absent flags save as False, and an absent file name saves as the row's title.
        list.SaveList(file)
        Assert.Equal({"Checked=`True` C=`False` BufferSize=`20000` Interval=`100` FileName=`/v/one.nsv`",
                      "Checked=`False` C=`True` BufferSize=`10000` Interval=`250` FileName=`x`"}, IO.File.ReadAllLines(file))

        ' The extra line ends with LF only and has no C or FileName.
        IO.File.AppendAllText(file, "Checked=`True` BufferSize=`600` Interval=`20`" & vbLf)
        ' LoadList appends rather than replaces, giving 2 + 2 + 1 = 5 rows.
        list.LoadList(file)
        Dim rows As ListBox.ObjectCollection = list.List.Items
        Assert.Equal(5, rows.Count)
        Assert.Equal(rows(0).ToString(), rows(2).ToString())
        Assert.Equal(rows(1).ToString(), rows(3).ToString())
        ' The row loaded without a file name gets `New`, and its absent C becomes False.
        Assert.Equal("Checked=`True` C=`False` BufferSize=`600` Interval=`20` FileName=`New`", rows(4).ToString())
        list.ShutDown()
    End Sub

    <Fact>
    Public Sub ClosingStopsRowsAndKeepsSettings()
        Dim path As String = FakeServer.MakeFile("closing.nsv", 400000)
        Try
            Dim form As New VideoMixer
            form.Show()
            Using server As New FakeServer
                form.RemotePort.Text = CStr(server.Port)
                form.BConnect.PerformClick()
                form.TitleList1.AddItem("x", "BufferSize=`500` Interval=`10` FileName=`" & path & "`")
                Dim row As Object = form.TitleList1.List.Items(0)
                row.VidPlay()
                form.TGenre.Text = "Comedy"
                form.CPublic.Checked = True
                form.ToolTipEnabled.Checked = False
                ' Closing the form must stop the playing row, end the connection's poller thread
                ' and save the settings a new form reads back.
                form.Close()
                Assert.Equal(VidState.Stoped, VidOf(row).State)
                ' ConThread is a private field of NetStream, read here by reflection; Join
                ' returning True means the thread ended within 2 s.
                Dim poller As Thread = GetType(NetStream).GetField("ConThread", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form.TitleList1.RemoteServer)
                Assert.True(poller.Join(2000))
            End Using

            Dim again As New VideoMixer
            again.Show()
            Assert.Equal(form.RemotePort.Text, again.RemotePort.Text)
            Assert.Equal("Comedy", again.TGenre.Text)
            Assert.True(again.CPublic.Checked)
            Assert.False(again.ToolTipEnabled.Checked)
            again.Close()
        Finally
            ' Removes the saved settings so no later test starts from them.
            DeleteSetting("VideoMixer")
        End Try
    End Sub

    <Fact>
    Public Sub ChannelInfoAndToolTipSwitches()
        Dim form As New VideoMixer
        form.Show()
        ' The channel options box starts hidden and follows CShowMeta, and ToolTipEnabled switches
        ' both the form's tooltip and the list's.
        Assert.False(form.GChannelOptions.Visible)
        form.CShowMeta.Checked = True
        Assert.True(form.GChannelOptions.Visible)
        form.CShowMeta.Checked = False
        Assert.False(form.GChannelOptions.Visible)
        form.ToolTipEnabled.Checked = False
        Assert.False(form.MixerToolTip.Active)
        Assert.False(form.TitleList1.TitleToolTip.Active)
        form.ToolTipEnabled.Checked = True
        Assert.True(form.MixerToolTip.Active)
        Assert.True(form.TitleList1.TitleToolTip.Active)
        form.Close()
    End Sub
End Class
