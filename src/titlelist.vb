' Manages an owner-drawn list of video rows. Each row is a ListItem that builds its own panel of
' controls and wraps an IVideo player, and every row streams through the one NetStream held in
' RemoteServer. A click on a row's state icon opens a menu that calls VidPlay, VidPause or
' VidStop. VidPlay pauses the other rows, sends the title to the server and starts or resumes this
' row, then records it in CurrentlyPlaying and its predecessor in Prevous. When a video ends, the
' row goes back to its predecessor if it is a commercial, or moves to the next row when PlayNext
' is on. SaveList and LoadList keep one row per text line, using ListItem.ToString and FromString.
Imports System.IO

Public Class TitleList

    ''' <summary>
    ''' RemoteServer is created after InitializeComponent, and rows read Parent.TitleToolTip in
    ''' their constructor, so rows must only be added after this constructor has run.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        RemoteServer = New NetStream

    End Sub

    ''' <summary>
    ''' A single server is shared by all rows. Its events are handled at the end of this class, and
    ''' ShutDown disposes it.
    ''' </summary>
    Public WithEvents RemoteServer As NetStream

#Region " ListItem Class "


    ''' <summary>
    ''' The list control stores ListItem objects themselves. Each row owns a BackPanel holding all
    ''' of its child controls, which List_DrawItem lays over the item's bounds.
    ''' </summary>
    Private Class ListItem
        Inherits Object

        Public BitDsp As Label

        Public WithEvents BackPanel As Panel
        Public WithEvents Title As LinkLabel
        Public WithEvents Check As CheckBox
        Public WithEvents Comercial As CheckBox
        Public WithEvents Progress As ProgressBar
        Public WithEvents CurrentState As PictureBox
        Public WithEvents BitRateControlBuffer As NumericUpDown
        Public WithEvents BitRateControlInterval As NumericUpDown
        Public WithEvents BitRateControlBufferDisp As Label
        Public WithEvents BitRateControlIntervalDisp As Label
        Public WithEvents Mnu As ContextMenu
        Public WithEvents MNUPlay As MenuItem
        Public WithEvents MNUPause As MenuItem
        Public WithEvents MNUStop As MenuItem
        ''' <summary>
        ''' The field is Private, but other ListItem instances still reach it as itm.vid in
        ''' PauseOthers, because Private access is granted per class.
        ''' </summary>
        Private WithEvents vid As IVideo
        Public Parent As TitleList
        ''' <summary>
        ''' This is the row that was CurrentlyPlaying when this one started. A commercial returns to
        ''' it when it ends.
        ''' </summary>
        Public Prevous As ListItem
        Sub New(ByVal newParent As TitleList)
            MyBase.New()
            BackPanel = New Panel
            Title = New LinkLabel
            Check = New CheckBox
            Comercial = New CheckBox
            Progress = New ProgressBar
            CurrentState = New PictureBox
            BitRateControlBuffer = New NumericUpDown
            BitRateControlInterval = New NumericUpDown
            BitRateControlBufferDisp = New Label
            BitRateControlIntervalDisp = New Label
            BitDsp = New Label
            Mnu = New ContextMenu
            MNUPlay = New MenuItem
            MNUPause = New MenuItem
            MNUStop = New MenuItem
            vid = New IVideo
            'Set Parent
            Parent = newParent
            'Add Controls
            BackPanel.Controls.Add(Check)
            BackPanel.Controls.Add(CurrentState)
            BackPanel.Controls.Add(Comercial)
            BackPanel.Controls.Add(BitRateControlBuffer)
            BackPanel.Controls.Add(BitRateControlInterval)
            BackPanel.Controls.Add(BitRateControlBufferDisp)
            BackPanel.Controls.Add(BitRateControlIntervalDisp)
            BackPanel.Controls.Add(Title)
            BackPanel.Controls.Add(BitDsp)
            BackPanel.Controls.Add(Progress)
            'Set Controls Attributes
            BackPanel.BorderStyle = BorderStyle.Fixed3D
            ' Pixel layout inside the panel: checkbox at 2, commercial flag at 14, state icon at
            ' 40, progress bar at 60, and the bitrate text from 130 on the first line, with the
            ' title link below at top 22.
            Check.Left = 2
            Check.Width = 10
            Parent.TitleToolTip.SetToolTip(Check, "Select/Deslect Stream for playing or deleting")
            Comercial.Left = 14
            Comercial.Width = 30
            Comercial.Text = ""
            Comercial.TextAlign = ContentAlignment.MiddleLeft
            Parent.TitleToolTip.SetToolTip(Comercial, "Set Stream as Comercial")
            CurrentState.Left = 40
            CurrentState.Height = 16
            CurrentState.Width = 16
            CurrentState.Top = 4
            Parent.TitleToolTip.SetToolTip(CurrentState, "Playing/Paused/Stopped")
            Progress.Left = 60
            Progress.Top = 4
            Progress.Height = 16
            Progress.Width = 64
            Parent.TitleToolTip.SetToolTip(Progress, "Progress of streamed video(Not realtime to viewer)")
            BitDsp.Left = 130
            BitDsp.Top = 4
            BitDsp.Height = 16
            BitDsp.Width = 140
            BitDsp.BackColor = Color.Transparent
            BitDsp.ForeColor = Color.Black
            Parent.TitleToolTip.SetToolTip(BitDsp, "Bitrate to brodcast at determined by" & vbCrLf & "Size and Interval, Changes in realtime, try to set to data rate of file.")
            BitRateControlBuffer.Left = 265
            BitRateControlBuffer.Height = 32
            BitRateControlBuffer.Width = 16
            ' A NumericUpDown throws ArgumentOutOfRangeException when Value is set outside
            ' Minimum..Maximum, so values loaded into this control must lie between 500 and
            ' 1000000.
            BitRateControlBuffer.Maximum = 1000000
            BitRateControlBuffer.Minimum = 500
            BitRateControlBuffer.Increment = 300
            BitRateControlBuffer.Value = vid.BufferSize
            BitRateControlBufferDisp.Left = 284
            BitRateControlBufferDisp.Width = 96
            Parent.TitleToolTip.SetToolTip(BitRateControlBufferDisp, "Size of Data Chunks to stream")
            BitRateControlInterval.Left = 382
            BitRateControlInterval.Height = 32
            BitRateControlInterval.Width = 16
            BitRateControlInterval.Maximum = 5000
            BitRateControlInterval.Minimum = 10
            BitRateControlInterval.Increment = 30
            BitRateControlInterval.Value = vid.Sleep
            BitRateControlIntervalDisp.Left = 400
            BitRateControlIntervalDisp.Width = 96
            Parent.TitleToolTip.SetToolTip(BitRateControlIntervalDisp, "Number of milliseconds between Data Chunks")
            Title.Top = 22
            Title.Left = 60
            Title.Width = 400
            Title.Height = 28
            Parent.TitleToolTip.SetToolTip(Title, "Click to open video file")
            'Create and aasign menu items
            MNUPlay.OwnerDraw = True
            MNUPause.OwnerDraw = True
            MNUStop.OwnerDraw = True
            Mnu.MenuItems.Add(MNUPlay)
            Mnu.MenuItems.Add(MNUPause)
            Mnu.MenuItems.Add(MNUStop)

            ' Copies the control values into vid and sets the bandwidth text and the state icon
            ' before the row is first drawn.
            UpdateBuffer()

        End Sub
        ''' <summary>
        ''' Returns the panel that List_DrawItem reparents and positions.
        ''' </summary>
        Public Function GetControl() As Control
            GetControl = BackPanel
        End Function
        ''' <summary>
        ''' Only Title.Text changes here. That text is the path later passed to vid.Play and
        ''' ChangeTitle. Cancelling the dialog leaves the text unchanged.
        ''' </summary>
        Private Sub Title_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Title.Click
            Dim FileBox As New OpenFileDialog
            FileBox.Filter = "Video Files(*.NSV)|*.NSV|All files (*.*)|*.*"
            FileBox.Title = "Select Video To Open"
            Dim FileBoxResult As DialogResult = FileBox.ShowDialog
            If FileBoxResult = DialogResult.OK Then
                Title.Text = FileBox.FileName
            End If
        End Sub
        Private Sub MNUPlay_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles MNUPlay.DrawItem
            ' Loads the embedded resource named relative to this type's namespace, and disposes
            ' the icon after each paint.
            Using Ico As New Icon(Me.GetType, "Play.ico")
                e.Graphics.DrawIcon(Ico, e.Bounds.Left, e.Bounds.Top)
            End Using
        End Sub
        Private Sub MNUPause_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles MNUPause.DrawItem
            Using Ico As New Icon(Me.GetType, "Pause.ico")
                e.Graphics.DrawIcon(Ico, e.Bounds.Left, e.Bounds.Top)
            End Using
        End Sub
        Private Sub MNUStop_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles MNUStop.DrawItem
            Using Ico As New Icon(Me.GetType, "Stop.ico")
                e.Graphics.DrawIcon(Ico, e.Bounds.Left, e.Bounds.Top)
            End Using
        End Sub
        Private Sub CurrentState_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CurrentState.Click
            ' Opens the menu at the icon's bottom-right corner, since the icon is 16x16.
            Mnu.Show(CurrentState, New Point(16, 16))
        End Sub
        Private Sub MNUPlay_MeasureItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles MNUPlay.MeasureItem
            e.ItemHeight = 16
            e.ItemWidth = 16
        End Sub
        Private Sub MNUPause_MeasureItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles MNUPause.MeasureItem
            e.ItemHeight = 16
            e.ItemWidth = 16
        End Sub
        Private Sub MNUStop_MeasureItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles MNUStop.MeasureItem
            e.ItemHeight = 16
            e.ItemWidth = 16
        End Sub
        Private Sub MNUPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MNUPlay.Click
            VidPlay()
        End Sub
        Public Sub VidPlay()
            ' In play-next mode with selected-only on, an unchecked non-commercial item is skipped
            ' by acting as if it had ended, which hands on to the next item. Where no row is checked
            ' or a commercial, nothing would stop the skipping, so nothing plays.
            If Parent.PlayNext = True Then
                If Parent.PlaySelectedOnly = True Then
                    If Comercial.Checked = False Then
                        If Check.Checked = False Then
                            For Each itm As ListItem In Parent.List.Items
                                If itm.Check.Checked Or itm.Comercial.Checked Then vid_VideoEnded() : Exit Sub
                            Next
                            Exit Sub
                        End If
                    End If
                End If
            End If
            ' A stopped row starts its file from the beginning and a paused row resumes. A row
            ' that is already playing matches neither branch and only refreshes its display.
            If vid.State = VidState.Stoped Then
                ' Other rows are paused before this one starts, so at most one stream feeds the
                ' server.
                PauseOthers()
                Parent.RemoteServer.ChangeTitle(Title.Text, Parent.RemoteServer.Pswd)
                vid.Play(Parent.RemoteServer, Title.Text)
                ' Prevous must be read before CurrentlyPlaying is overwritten on the next line.
                Prevous = Parent.CurrentlyPlaying
                Parent.CurrentlyPlaying = Me
                ' State is set to 1 when a row starts and to 0 by VidStop or at a video's end.
                Parent.State = 1
            End If
            If vid.State = VidState.Paused Then
                PauseOthers()
                Parent.RemoteServer.ChangeTitle(Title.Text, Parent.RemoteServer.Pswd)
                vid.Resume()
                Prevous = Parent.CurrentlyPlaying
                Parent.CurrentlyPlaying = Me
                Parent.State = 1
            End If
            UpdateBuffer()
        End Sub
        ''' <summary>
        ''' Pauses every playing row and refreshes each row's icon, then calls StreamNull on the
        ''' shared server once.
        ''' </summary>
        Private Sub PauseOthers()
            For Each itm As ListItem In Parent.List.Items
                If itm.vid.State = VidState.Playing Then
                    itm.vid.Pause()
                End If
                itm.UpdateBuffer()
            Next
            Parent.RemoteServer.StreamNull(10)
        End Sub
        Private Sub MNUStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MNUStop.Click
            VidStop()
        End Sub
        ''' <summary>
        ''' Stops the row whatever its state. CurrentlyPlaying is left unchanged.
        ''' </summary>
        Public Sub VidStop()
            vid.Stop()
            UpdateBuffer()
            Parent.State = 0
        End Sub
        Private Sub MNUPause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MNUPause.Click
            VidPause()
        End Sub
        Public Sub VidPause()
            ' Pause is skipped when the video is already stopped or paused. The icon is refreshed
            ' either way.
            If Not (vid.State = VidState.Stoped Or vid.State = VidState.Paused) Then
                vid.Pause()
            End If
            UpdateBuffer()
        End Sub
        Private Sub vid_VideoEnded() Handles vid.VideoEnded
            ' VideoEnded may be raised off the UI thread. The handler re-queues itself on the
            ' form's thread and returns, so the rest of the body runs only on the UI thread.
            If Parent.InvokeRequired Then
                Parent.BeginInvoke(New MethodInvoker(AddressOf vid_VideoEnded))
                Exit Sub
            End If
            UpdateBuffer()
            Parent.State = 0
            ' A commercial hands back to the row that was playing before it. That row was paused
            ' by PauseOthers, so its VidPlay resumes it.
            If Comercial.Checked = True AndAlso Prevous IsNot Nothing Then
                Prevous.VidPlay()
                Exit Sub
            End If
            If Parent.PlayNext = True Then
                ' Wraps around. With 3 rows and this row at index 2, nextIndex is 3, which is more
                ' than 2, so playback goes back to 0. A single row replays itself.
                Dim nextIndex As Integer = Parent.List.Items.IndexOf(Me) + 1
                Dim listSize As Integer = Parent.List.Items.Count
                If nextIndex > listSize - 1 Then
                    nextIndex = 0
                End If
                Dim searchItem As ListItem = Parent.List.Items(nextIndex)
                If searchItem IsNot Nothing Then
                    searchItem.VidPlay()
                End If
            End If
        End Sub
        ''' <summary>
        ''' Pushes both control values into vid and derives the labels. With BufferSize 3000 and
        ''' Sleep 100, the size reads 3000/1000*8 = 24 K bits, and the bandwidth reads 3000*8 / 0.1
        ''' / 1000 = 240 KBPS. Sleep comes from a control whose minimum is 10, so the divisor is
        ''' never zero.
        ''' </summary>
        Private Sub UpdateBuffer()
            vid.BufferSize = Convert.ToInt32(BitRateControlBuffer.Value)
            vid.Sleep = Convert.ToInt32(BitRateControlInterval.Value)
            BitRateControlIntervalDisp.Text = "Interval: " & vid.Sleep & "ms"
            BitRateControlBufferDisp.Text = "Size: " & (vid.BufferSize / 1000) * 8 & "K bits"
            BitDsp.Text = "Bandwith: " & Convert.ToSingle((vid.BufferSize * 8) / (vid.Sleep / 1000) / 1000) & " KBPS"
            BitDsp.Refresh()
            Dim OldImage As Image = CurrentState.Image
            ' Each call builds a new bitmap from the embedded icon that matches the state.
            Select Case vid.State
                Case VidState.Paused : CurrentState.Image = New Icon(Me.GetType, "Pause.ico").ToBitmap
                Case VidState.Playing : CurrentState.Image = New Icon(Me.GetType, "Play.ico").ToBitmap
                Case VidState.Stoped : CurrentState.Image = New Icon(Me.GetType, "Stop.ico").ToBitmap
            End Select
            ' The replaced state image is disposed.
            If OldImage IsNot Nothing Then OldImage.Dispose()
        End Sub
        ''' <summary>
        ''' Maximum is set before Value so the new position fits the new range. ProgressBar throws
        ''' if Value lies outside Minimum..Maximum.
        ''' </summary>
        Private Sub vid_Refresh() Handles vid.Refresh
            Progress.Maximum = vid.TotalBytes
            Progress.Value = vid.CurrentPos
        End Sub
        ''' <summary>
        ''' Checked commercials show a "C" so they stand out in the list.
        ''' </summary>
        Private Sub Comercial_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Comercial.CheckedChanged
            If Comercial.Checked = True Then
                Comercial.Text = "C"
            Else
                Comercial.Text = ""
            End If
        End Sub
        ''' <summary>
        ''' Produces one saved line, for example: Checked=`True` C=`False` BufferSize=`3000`
        ''' Interval=`100` FileName=`a.nsv`. The Booleans print as True/False, which CBool in
        ''' FromString reads back.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim Prams As String
            Prams = "Checked=`" & Check.Checked & "`" & " " & _
                            "C=`" & Comercial.Checked & "`" & " " & _
                            "BufferSize=`" & vid.BufferSize & "`" & " " & _
                            "Interval=`" & vid.Sleep & "`" & " " & _
                            "FileName=`" & Title.Text & "`"
            Return Prams
        End Function
        ''' <summary>
        ''' Splitting on both ` and = makes tokens run key, value, blank; a key token is remembered
        ''' in Key and the next non-blank token is its value. Values must not contain ` or = and
        ''' must not equal a key name.
        ''' </summary>
        Public Function FromString(ByVal Prams As String)
            Dim seperator As String = "`="
            Dim sepers As Char() = seperator.ToCharArray
            Dim vals As String()
            ' "Checked=`True` C=`False`" splits into "Checked", "", "True", " C", "", "False", "".
            ' Trim removes the leading space from " C", and the empty tokens are skipped.
            vals = Prams.Split(sepers)
            Dim item As String
            Dim Key As String
            Dim Token As String
            For Each item In vals
                Token = UCase(item).Trim
                If Token = "CHECKED" Then
                    Key = item
                ElseIf Token = "C" Then
                    Key = item
                ElseIf Token = "BUFFERSIZE" Then
                    Key = item
                ElseIf Token = "INTERVAL" Then
                    Key = item
                ElseIf Token = "FILENAME" Then
                    Key = item
                Else
                    If Token <> "" Then
                        ' Key starts as Nothing, and UCase of Nothing gives "", so a value that
                        ' comes before any key matches no case and is ignored.
                        Select Case UCase(Key).Trim
                            Case "CHECKED"
                                ' CBool throws InvalidCastException on text that is not a Boolean,
                                ' which ends the parse at that token.
                                Check.Checked = CBool(item)
                                Key = ""
                            Case "FILENAME"
                                Title.Text = item
                                Key = ""
                            Case "C"
                                Comercial.Checked = CBool(item)
                                Key = ""
                            Case "BUFFERSIZE"
                                ' Setting Value raises ValueChanged, which calls UpdateBuffer, so
                                ' vid picks up the loaded size. A value outside the control's
                                ' range throws.
                                BitRateControlBuffer.Value = CDec(item)
                                Key = ""
                            Case "INTERVAL"
                                BitRateControlInterval.Value = CDec(item)
                                Key = ""
                        End Select
                    End If
                End If
            Next

        End Function
        ''' <summary>
        ''' Both handlers recompute, so vid takes the new chunk size or interval as soon as either
        ''' control changes, including during playback.
        ''' </summary>
        Private Sub BitRateControlBuffer_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BitRateControlBuffer.ValueChanged
            UpdateBuffer()
        End Sub
        Private Sub BitRateControlInterval_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BitRateControlInterval.ValueChanged
            UpdateBuffer()
        End Sub
    End Class
#End Region
    ''' <summary>
    ''' Raised from RemoteServer_ConnectionChanged with readable text for the host form.
    ''' </summary>
    Public Event RemoteMessage(ByVal Message As String)
    Public PlayNext As Boolean
    Public PlaySelectedOnly As Boolean
    ''' <summary>
    ''' Typed Object because ListItem is private. Only VidPlay assigns it, with the last row started
    ''' or resumed.
    ''' </summary>
    Public CurrentlyPlaying As Object
    ''' <summary>
    ''' A 1-based position in the commercial rotation kept by PlayCheckedComercialObj.
    ''' </summary>
    Public CCount As Integer
    Public State As Integer

    ''' <summary>
    ''' Nothing is painted here. The row's panel is made a child of List and moved onto the item's
    ''' bounds. Index is -1 when there is no item to draw.
    ''' </summary>
    Private Sub List_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles List.DrawItem
        If e.Index >= 0 Then
            Dim itm As ListItem = List.Items(e.Index)
            If itm IsNot Nothing Then
                itm.GetControl.Parent = List
                itm.GetControl.Top = e.Bounds.Top
                itm.GetControl.Left = e.Bounds.Left
                itm.GetControl.Height = e.Bounds.Height
                itm.GetControl.Width = e.Bounds.Width
                itm.GetControl.Refresh()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Title is set first, but FromString overwrites it whenever the saved line contains FileName.
    ''' LoadList passes "New" here.
    ''' </summary>
    Public Function AddItem(ByVal Title As String, ByVal Prams As String)
        Dim aitm As New ListItem(Me)
        aitm.Title.Text = Title
        aitm.FromString(Prams)
        List.Items.Add(aitm)
    End Function
    ''' <summary>
    ''' Removes only the first checked row. Exit For is required because changing List.Items during
    ''' For Each invalidates the enumerator. The row is stopped before removal, and its panel is
    ''' disposed to free the child controls.
    ''' </summary>
    Public Function DeleteSelected()
        For Each itm As ListItem In List.Items
            If itm.Check.Checked = True Then
                itm.VidStop()
                List.Items.Remove(itm)
                itm.BackPanel.Dispose()
                itm = Nothing
                List.Refresh()
                Exit For
            End If
        Next
    End Function
    ''' <summary>
    ''' Returns the first checked row in list order, or Nothing if none is checked.
    ''' </summary>
    Public Function GetCheckedItemObj()
        For Each itm As ListItem In List.Items
            If itm.Check.Checked = True Then
                Return itm
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Gathers the checked commercials in list order into a 1-based Collection and advances CCount,
    ''' wrapping around. With 3 commercials and CCount 3, CCount becomes 4, which is more than 3, so
    ''' it resets to 1 and the first commercial plays. The wrap also covers a list that has shrunk.
    ''' </summary>
    Public Function PlayCheckedComercialObj()
        Dim Comercials As New Collection
        Dim litm As ListItem
        For Each itm As ListItem In List.Items
            If itm.Comercial.Checked = True Then
                Comercials.Add(itm)
            End If
        Next
        If Comercials.Count > 0 Then
            CCount += 1
            If CCount > Comercials.Count Then
                CCount = 1
            End If
            litm = Comercials.Item(CCount)
            litm.VidPlay()
        End If
    End Function
    ''' <summary>
    ''' Every row is stopped before the shared server is disposed.
    ''' </summary>
    Public Function ShutDown()
        For Each itm As ListItem In List.Items
            itm.VidStop()
        Next
        RemoteServer.Dispose()
    End Function

    ''' <summary>
    ''' Writes one ToString line per row, replacing any existing file.
    ''' </summary>
    Public Function SaveList(ByVal FileName As String)
        Dim strmw As New StreamWriter(FileName)
        For Each itm As ListItem In List.Items
            strmw.WriteLine(itm.ToString)
        Next
        strmw.Close()
    End Function
    ''' <summary>
    ''' Appends rows to the current list without clearing it. The loop ends when ReadLine returns
    ''' Nothing at end of file.
    ''' </summary>
    Public Function LoadList(ByVal FileName As String)
        Dim strmr As New StreamReader(FileName)
        Dim TextLine As String
        Do Until strmr.BaseStream.Position > strmr.BaseStream.Length
            TextLine = strmr.ReadLine
            If TextLine Is Nothing Then
                Exit Do
            End If
            AddItem("New", TextLine)
        Loop
        strmr.Close()
    End Function

    Private Sub RemoteServer_ConnectionChanged(ByVal Status As String) Handles RemoteServer.ConnectionChanged
        ' "OK2" followed by a carriage return is reported as connected, a bare carriage return as
        ' terminated, and any other status is forwarded with a prefix.
        Select Case Status
            Case "OK2" & Chr(13)
                RaiseEvent RemoteMessage("Connection Successfull")
            Case Chr(13)
                RaiseEvent RemoteMessage("Connection Terminated")
            Case Else
                RaiseEvent RemoteMessage("Message: " & Status)
        End Select
    End Sub

    Private Sub RemoteServer_ExceptionError(ByVal e As System.Exception) Handles RemoteServer.ExceptionError
        If e IsNot Nothing Then
            ' Appends to Errorlog.txt, a path relative to the current working directory.
            Dim Writer As New StreamWriter("Errorlog.txt", True)
            Writer.Write(e.ToString)
            Writer.Close()
        End If
    End Sub

End Class
