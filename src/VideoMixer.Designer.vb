Partial Class VideoMixer
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents TitleList1 As TitleList
    Friend WithEvents BAdd As System.Windows.Forms.Button
    Friend WithEvents GRemoteServer As System.Windows.Forms.GroupBox
    Friend WithEvents RemoteIPAddress As System.Windows.Forms.TextBox
    Friend WithEvents RemotePort As System.Windows.Forms.TextBox
    Friend WithEvents LURL As System.Windows.Forms.Label
    Friend WithEvents Lcolin As System.Windows.Forms.Label
    Friend WithEvents LStatus As System.Windows.Forms.Label
    Friend WithEvents RemotePswd As System.Windows.Forms.TextBox
    Friend WithEvents BConnect As System.Windows.Forms.Button
    Friend WithEvents GCommands As System.Windows.Forms.GroupBox
    Friend WithEvents BDelete As System.Windows.Forms.Button
    Friend WithEvents TimKeeper As System.Windows.Forms.Timer
    Friend WithEvents SelectLoopFiles As System.Windows.Forms.CheckBox
    Friend WithEvents CPlayCheckedOnly As System.Windows.Forms.CheckBox
    Friend WithEvents TComercialMinutes As System.Windows.Forms.TextBox
    Friend WithEvents CAutoComercial As System.Windows.Forms.CheckBox
    Friend WithEvents GVid As System.Windows.Forms.GroupBox
    Friend WithEvents LImportList As System.Windows.Forms.LinkLabel
    Friend WithEvents BManualComercial As System.Windows.Forms.Button
    Friend WithEvents CShowMeta As System.Windows.Forms.CheckBox
    Friend WithEvents GChannelOptions As System.Windows.Forms.GroupBox
    Friend WithEvents VidError As System.Windows.Forms.ErrorProvider
    Friend WithEvents POpen As System.Windows.Forms.PictureBox
    Friend WithEvents PSave As System.Windows.Forms.PictureBox
    Friend WithEvents TStreamName As System.Windows.Forms.TextBox
    Friend WithEvents TGenre As System.Windows.Forms.TextBox
    Friend WithEvents TBitRate As System.Windows.Forms.TextBox
    Friend WithEvents CPublic As System.Windows.Forms.CheckBox
    Friend WithEvents TUrl As System.Windows.Forms.TextBox
    Friend WithEvents TIrc As System.Windows.Forms.TextBox
    Friend WithEvents TIca As System.Windows.Forms.TextBox
    Friend WithEvents TAim As System.Windows.Forms.TextBox
    Friend WithEvents LStreamName As System.Windows.Forms.Label
    Friend WithEvents LGenre As System.Windows.Forms.Label
    Friend WithEvents LBitrate As System.Windows.Forms.Label
    Friend WithEvents LInfoUrl As System.Windows.Forms.Label
    Friend WithEvents LIrc As System.Windows.Forms.Label
    Friend WithEvents LIca As System.Windows.Forms.Label
    Friend WithEvents LAim As System.Windows.Forms.Label
    Friend WithEvents PAbout As System.Windows.Forms.PictureBox
    Friend WithEvents MixerToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents ToolTipEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents MixerNotifyicon As System.Windows.Forms.NotifyIcon
    Friend WithEvents Status As System.Windows.Forms.Timer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(VideoMixer))
        Me.TitleList1 = New TitleList
        Me.BAdd = New System.Windows.Forms.Button
        Me.GRemoteServer = New System.Windows.Forms.GroupBox
        Me.RemoteIPAddress = New System.Windows.Forms.TextBox
        Me.RemotePswd = New System.Windows.Forms.TextBox
        Me.BConnect = New System.Windows.Forms.Button
        Me.LStatus = New System.Windows.Forms.Label
        Me.Lcolin = New System.Windows.Forms.Label
        Me.LURL = New System.Windows.Forms.Label
        Me.RemotePort = New System.Windows.Forms.TextBox
        Me.GCommands = New System.Windows.Forms.GroupBox
        Me.CShowMeta = New System.Windows.Forms.CheckBox
        Me.TComercialMinutes = New System.Windows.Forms.TextBox
        Me.BManualComercial = New System.Windows.Forms.Button
        Me.CAutoComercial = New System.Windows.Forms.CheckBox
        Me.CPlayCheckedOnly = New System.Windows.Forms.CheckBox
        Me.SelectLoopFiles = New System.Windows.Forms.CheckBox
        Me.BDelete = New System.Windows.Forms.Button
        Me.TimKeeper = New System.Windows.Forms.Timer(Me.components)
        Me.GVid = New System.Windows.Forms.GroupBox
        Me.PSave = New System.Windows.Forms.PictureBox
        Me.POpen = New System.Windows.Forms.PictureBox
        Me.LImportList = New System.Windows.Forms.LinkLabel
        Me.GChannelOptions = New System.Windows.Forms.GroupBox
        Me.ToolTipEnabled = New System.Windows.Forms.CheckBox
        Me.PAbout = New System.Windows.Forms.PictureBox
        Me.LAim = New System.Windows.Forms.Label
        Me.LIca = New System.Windows.Forms.Label
        Me.LIrc = New System.Windows.Forms.Label
        Me.LInfoUrl = New System.Windows.Forms.Label
        Me.LBitrate = New System.Windows.Forms.Label
        Me.LGenre = New System.Windows.Forms.Label
        Me.LStreamName = New System.Windows.Forms.Label
        Me.TAim = New System.Windows.Forms.TextBox
        Me.TIca = New System.Windows.Forms.TextBox
        Me.TIrc = New System.Windows.Forms.TextBox
        Me.TUrl = New System.Windows.Forms.TextBox
        Me.CPublic = New System.Windows.Forms.CheckBox
        Me.TBitRate = New System.Windows.Forms.TextBox
        Me.TGenre = New System.Windows.Forms.TextBox
        Me.TStreamName = New System.Windows.Forms.TextBox
        Me.VidError = New System.Windows.Forms.ErrorProvider
        Me.MixerToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.MixerNotifyicon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.Status = New System.Windows.Forms.Timer(Me.components)
        Me.GRemoteServer.SuspendLayout()
        Me.GCommands.SuspendLayout()
        Me.GVid.SuspendLayout()
        Me.GChannelOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'TitleList1
        '
        Me.TitleList1.Location = New System.Drawing.Point(8, 16)
        Me.TitleList1.Name = "TitleList1"
        Me.TitleList1.Size = New System.Drawing.Size(496, 160)
        Me.TitleList1.TabIndex = 0
        '
        'BAdd
        '
        Me.BAdd.Location = New System.Drawing.Point(8, 24)
        Me.BAdd.Name = "BAdd"
        Me.BAdd.Size = New System.Drawing.Size(112, 24)
        Me.BAdd.TabIndex = 1
        Me.BAdd.Text = "Add Item"
        Me.MixerToolTip.SetToolTip(Me.BAdd, "Add a new stream to the list")
        '
        'GRemoteServer
        '
        Me.GRemoteServer.Controls.Add(Me.RemoteIPAddress)
        Me.GRemoteServer.Controls.Add(Me.RemotePswd)
        Me.GRemoteServer.Controls.Add(Me.BConnect)
        Me.GRemoteServer.Controls.Add(Me.LStatus)
        Me.GRemoteServer.Controls.Add(Me.Lcolin)
        Me.GRemoteServer.Controls.Add(Me.LURL)
        Me.GRemoteServer.Controls.Add(Me.RemotePort)
        Me.GRemoteServer.Location = New System.Drawing.Point(8, 8)
        Me.GRemoteServer.Name = "GRemoteServer"
        Me.GRemoteServer.Size = New System.Drawing.Size(512, 48)
        Me.GRemoteServer.TabIndex = 2
        Me.GRemoteServer.TabStop = False
        Me.GRemoteServer.Text = "Remote Server"
        '
        'RemoteIPAddress
        '
        Me.RemoteIPAddress.CausesValidation = False
        Me.RemoteIPAddress.Location = New System.Drawing.Point(48, 16)
        Me.RemoteIPAddress.Name = "RemoteIPAddress"
        Me.RemoteIPAddress.Size = New System.Drawing.Size(80, 22)
        Me.RemoteIPAddress.TabIndex = 0
        Me.RemoteIPAddress.Text = "127.0.0.1"
        Me.MixerToolTip.SetToolTip(Me.RemoteIPAddress, "Url of Remote Server")
        '
        'RemotePswd
        '
        Me.RemotePswd.Location = New System.Drawing.Point(280, 16)
        Me.RemotePswd.Name = "RemotePswd"
        Me.RemotePswd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.RemotePswd.Size = New System.Drawing.Size(64, 22)
        Me.RemotePswd.TabIndex = 6
        Me.RemotePswd.Text = "changeme"
        Me.MixerToolTip.SetToolTip(Me.RemotePswd, "Password")
        '
        'BConnect
        '
        Me.BConnect.Image = CType(resources.GetObject("BConnect.Image"), System.Drawing.Image)
        Me.BConnect.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BConnect.Location = New System.Drawing.Point(192, 16)
        Me.BConnect.Name = "BConnect"
        Me.BConnect.Size = New System.Drawing.Size(80, 24)
        Me.BConnect.TabIndex = 5
        Me.BConnect.Text = "Connect"
        Me.BConnect.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.MixerToolTip.SetToolTip(Me.BConnect, "Connects to a Remote Server")
        '
        'LStatus
        '
        Me.LStatus.Location = New System.Drawing.Point(352, 16)
        Me.LStatus.Name = "LStatus"
        Me.LStatus.Size = New System.Drawing.Size(128, 24)
        Me.LStatus.TabIndex = 4
        Me.LStatus.Text = ".: Status :."
        Me.LStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MixerToolTip.SetToolTip(Me.LStatus, "Displays status messages")
        '
        'Lcolin
        '
        Me.Lcolin.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lcolin.Location = New System.Drawing.Point(128, 16)
        Me.Lcolin.Name = "Lcolin"
        Me.Lcolin.Size = New System.Drawing.Size(8, 24)
        Me.Lcolin.TabIndex = 3
        Me.Lcolin.Text = ":"
        '
        'LURL
        '
        Me.LURL.BackColor = System.Drawing.Color.Transparent
        Me.LURL.Location = New System.Drawing.Point(8, 16)
        Me.LURL.Name = "LURL"
        Me.LURL.Size = New System.Drawing.Size(40, 24)
        Me.LURL.TabIndex = 2
        Me.LURL.Text = "URL :"
        '
        'RemotePort
        '
        Me.RemotePort.Location = New System.Drawing.Point(144, 16)
        Me.RemotePort.Name = "RemotePort"
        Me.RemotePort.Size = New System.Drawing.Size(40, 22)
        Me.RemotePort.TabIndex = 1
        Me.RemotePort.Text = "8001"
        Me.MixerToolTip.SetToolTip(Me.RemotePort, "Port of Remote Server")
        '
        'GCommands
        '
        Me.GCommands.Controls.Add(Me.CShowMeta)
        Me.GCommands.Controls.Add(Me.TComercialMinutes)
        Me.GCommands.Controls.Add(Me.BManualComercial)
        Me.GCommands.Controls.Add(Me.CAutoComercial)
        Me.GCommands.Controls.Add(Me.CPlayCheckedOnly)
        Me.GCommands.Controls.Add(Me.SelectLoopFiles)
        Me.GCommands.Controls.Add(Me.BDelete)
        Me.GCommands.Controls.Add(Me.BAdd)
        Me.GCommands.Location = New System.Drawing.Point(8, 264)
        Me.GCommands.Name = "GCommands"
        Me.GCommands.Size = New System.Drawing.Size(512, 96)
        Me.GCommands.TabIndex = 3
        Me.GCommands.TabStop = False
        Me.GCommands.Text = "Commands"
        '
        'CShowMeta
        '
        Me.CShowMeta.Location = New System.Drawing.Point(272, 72)
        Me.CShowMeta.Name = "CShowMeta"
        Me.CShowMeta.Size = New System.Drawing.Size(192, 16)
        Me.CShowMeta.TabIndex = 8
        Me.CShowMeta.Text = "Show Channel Info"
        Me.MixerToolTip.SetToolTip(Me.CShowMeta, "Click to display and edit channel info ")
        '
        'TComercialMinutes
        '
        Me.TComercialMinutes.Location = New System.Drawing.Point(432, 48)
        Me.TComercialMinutes.Name = "TComercialMinutes"
        Me.TComercialMinutes.Size = New System.Drawing.Size(24, 22)
        Me.TComercialMinutes.TabIndex = 5
        Me.TComercialMinutes.Text = "1"
        '
        'BManualComercial
        '
        Me.BManualComercial.Location = New System.Drawing.Point(128, 56)
        Me.BManualComercial.Name = "BManualComercial"
        Me.BManualComercial.Size = New System.Drawing.Size(128, 24)
        Me.BManualComercial.TabIndex = 7
        Me.BManualComercial.Text = "Manual Comercial"
        Me.MixerToolTip.SetToolTip(Me.BManualComercial, "Interupt broadcast for a comercial now")
        '
        'CAutoComercial
        '
        Me.CAutoComercial.Location = New System.Drawing.Point(272, 48)
        Me.CAutoComercial.Name = "CAutoComercial"
        Me.CAutoComercial.Size = New System.Drawing.Size(232, 16)
        Me.CAutoComercial.TabIndex = 6
        Me.CAutoComercial.Text = "Auto Comercial  Every            Min  "
        Me.MixerToolTip.SetToolTip(Me.CAutoComercial, "Automaticly interrups a broadcast every _ Min for a comercial ")
        '
        'CPlayCheckedOnly
        '
        Me.CPlayCheckedOnly.Location = New System.Drawing.Point(368, 24)
        Me.CPlayCheckedOnly.Name = "CPlayCheckedOnly"
        Me.CPlayCheckedOnly.Size = New System.Drawing.Size(128, 16)
        Me.CPlayCheckedOnly.TabIndex = 4
        Me.CPlayCheckedOnly.Text = "Play Checked Only"
        Me.MixerToolTip.SetToolTip(Me.CPlayCheckedOnly, "Play only checked videos")
        '
        'SelectLoopFiles
        '
        Me.SelectLoopFiles.Location = New System.Drawing.Point(272, 24)
        Me.SelectLoopFiles.Name = "SelectLoopFiles"
        Me.SelectLoopFiles.Size = New System.Drawing.Size(120, 16)
        Me.SelectLoopFiles.TabIndex = 3
        Me.SelectLoopFiles.Text = "Play Next"
        Me.MixerToolTip.SetToolTip(Me.SelectLoopFiles, "Check to make the next video play after the current stops ")
        '
        'BDelete
        '
        Me.BDelete.Location = New System.Drawing.Point(128, 24)
        Me.BDelete.Name = "BDelete"
        Me.BDelete.Size = New System.Drawing.Size(128, 24)
        Me.BDelete.TabIndex = 2
        Me.BDelete.Text = "Delete Selected"
        Me.MixerToolTip.SetToolTip(Me.BDelete, "Deletes the first checked stream on the list ")
        '
        'TimKeeper
        '
        Me.TimKeeper.Interval = 1000000
        '
        'GVid
        '
        Me.GVid.Controls.Add(Me.PSave)
        Me.GVid.Controls.Add(Me.POpen)
        Me.GVid.Controls.Add(Me.LImportList)
        Me.GVid.Controls.Add(Me.TitleList1)
        Me.GVid.Location = New System.Drawing.Point(8, 56)
        Me.GVid.Name = "GVid"
        Me.GVid.Size = New System.Drawing.Size(512, 208)
        Me.GVid.TabIndex = 4
        Me.GVid.TabStop = False
        Me.GVid.Text = "Video Mixing"
        '
        'PSave
        '
        Me.PSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PSave.Image = CType(resources.GetObject("PSave.Image"), System.Drawing.Image)
        Me.PSave.Location = New System.Drawing.Point(32, 180)
        Me.PSave.Name = "PSave"
        Me.PSave.Size = New System.Drawing.Size(16, 16)
        Me.PSave.TabIndex = 3
        Me.PSave.TabStop = False
        Me.MixerToolTip.SetToolTip(Me.PSave, "Save the current playlist")
        '
        'POpen
        '
        Me.POpen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.POpen.Image = CType(resources.GetObject("POpen.Image"), System.Drawing.Image)
        Me.POpen.Location = New System.Drawing.Point(8, 180)
        Me.POpen.Name = "POpen"
        Me.POpen.Size = New System.Drawing.Size(16, 16)
        Me.POpen.TabIndex = 2
        Me.POpen.TabStop = False
        Me.MixerToolTip.SetToolTip(Me.POpen, "Add a predfined play list")
        '
        'LImportList
        '
        Me.LImportList.Location = New System.Drawing.Point(56, 184)
        Me.LImportList.Name = "LImportList"
        Me.LImportList.Size = New System.Drawing.Size(448, 16)
        Me.LImportList.TabIndex = 1
        Me.LImportList.TabStop = True
        Me.LImportList.Text = "(No List File) "
        Me.MixerToolTip.SetToolTip(Me.LImportList, "Filename of playlist")
        '
        'GChannelOptions
        '
        Me.GChannelOptions.Controls.Add(Me.ToolTipEnabled)
        Me.GChannelOptions.Controls.Add(Me.PAbout)
        Me.GChannelOptions.Controls.Add(Me.LAim)
        Me.GChannelOptions.Controls.Add(Me.LIca)
        Me.GChannelOptions.Controls.Add(Me.LIrc)
        Me.GChannelOptions.Controls.Add(Me.LInfoUrl)
        Me.GChannelOptions.Controls.Add(Me.LBitrate)
        Me.GChannelOptions.Controls.Add(Me.LGenre)
        Me.GChannelOptions.Controls.Add(Me.LStreamName)
        Me.GChannelOptions.Controls.Add(Me.TAim)
        Me.GChannelOptions.Controls.Add(Me.TIca)
        Me.GChannelOptions.Controls.Add(Me.TIrc)
        Me.GChannelOptions.Controls.Add(Me.TUrl)
        Me.GChannelOptions.Controls.Add(Me.CPublic)
        Me.GChannelOptions.Controls.Add(Me.TBitRate)
        Me.GChannelOptions.Controls.Add(Me.TGenre)
        Me.GChannelOptions.Controls.Add(Me.TStreamName)
        Me.GChannelOptions.Location = New System.Drawing.Point(8, 56)
        Me.GChannelOptions.Name = "GChannelOptions"
        Me.GChannelOptions.Size = New System.Drawing.Size(512, 208)
        Me.GChannelOptions.TabIndex = 5
        Me.GChannelOptions.TabStop = False
        Me.GChannelOptions.Text = "Channel Info"
        Me.GChannelOptions.Visible = False
        '
        'ToolTipEnabled
        '
        Me.ToolTipEnabled.Checked = True
        Me.ToolTipEnabled.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolTipEnabled.Location = New System.Drawing.Point(336, 184)
        Me.ToolTipEnabled.Name = "ToolTipEnabled"
        Me.ToolTipEnabled.Size = New System.Drawing.Size(128, 16)
        Me.ToolTipEnabled.TabIndex = 16
        Me.ToolTipEnabled.Text = "Enable Tool Tips"
        Me.MixerToolTip.SetToolTip(Me.ToolTipEnabled, "Enable/Disable tooltips such as this one")
        '
        'PAbout
        '
        Me.PAbout.Image = CType(resources.GetObject("PAbout.Image"), System.Drawing.Image)
        Me.PAbout.Location = New System.Drawing.Point(488, 184)
        Me.PAbout.Name = "PAbout"
        Me.PAbout.Size = New System.Drawing.Size(16, 16)
        Me.PAbout.TabIndex = 15
        Me.PAbout.TabStop = False
        Me.MixerToolTip.SetToolTip(Me.PAbout, "About")
        '
        'LAim
        '
        Me.LAim.Location = New System.Drawing.Point(296, 128)
        Me.LAim.Name = "LAim"
        Me.LAim.Size = New System.Drawing.Size(56, 16)
        Me.LAim.TabIndex = 14
        Me.LAim.Text = "Aim:"
        '
        'LIca
        '
        Me.LIca.Location = New System.Drawing.Point(8, 120)
        Me.LIca.Name = "LIca"
        Me.LIca.Size = New System.Drawing.Size(40, 16)
        Me.LIca.TabIndex = 13
        Me.LIca.Text = "Ica:"
        '
        'LIrc
        '
        Me.LIrc.Location = New System.Drawing.Point(8, 96)
        Me.LIrc.Name = "LIrc"
        Me.LIrc.Size = New System.Drawing.Size(40, 16)
        Me.LIrc.TabIndex = 12
        Me.LIrc.Text = "Irc:"
        '
        'LInfoUrl
        '
        Me.LInfoUrl.Location = New System.Drawing.Point(8, 72)
        Me.LInfoUrl.Name = "LInfoUrl"
        Me.LInfoUrl.Size = New System.Drawing.Size(32, 16)
        Me.LInfoUrl.TabIndex = 11
        Me.LInfoUrl.Text = "Url :"
        '
        'LBitrate
        '
        Me.LBitrate.Location = New System.Drawing.Point(296, 104)
        Me.LBitrate.Name = "LBitrate"
        Me.LBitrate.Size = New System.Drawing.Size(88, 16)
        Me.LBitrate.TabIndex = 10
        Me.LBitrate.Text = "Bitrate (Kbps):"
        '
        'LGenre
        '
        Me.LGenre.Location = New System.Drawing.Point(8, 48)
        Me.LGenre.Name = "LGenre"
        Me.LGenre.Size = New System.Drawing.Size(72, 16)
        Me.LGenre.TabIndex = 9
        Me.LGenre.Text = "Genre :"
        '
        'LStreamName
        '
        Me.LStreamName.Location = New System.Drawing.Point(8, 24)
        Me.LStreamName.Name = "LStreamName"
        Me.LStreamName.Size = New System.Drawing.Size(96, 16)
        Me.LStreamName.TabIndex = 8
        Me.LStreamName.Text = "Stream Name :"
        '
        'TAim
        '
        Me.TAim.Location = New System.Drawing.Point(384, 120)
        Me.TAim.Name = "TAim"
        Me.TAim.Size = New System.Drawing.Size(112, 22)
        Me.TAim.TabIndex = 7
        Me.TAim.Text = "(Aim)"
        '
        'TIca
        '
        Me.TIca.Location = New System.Drawing.Point(104, 120)
        Me.TIca.Name = "TIca"
        Me.TIca.Size = New System.Drawing.Size(176, 22)
        Me.TIca.TabIndex = 6
        Me.TIca.Text = "(Ica)"
        '
        'TIrc
        '
        Me.TIrc.Location = New System.Drawing.Point(104, 96)
        Me.TIrc.Name = "TIrc"
        Me.TIrc.Size = New System.Drawing.Size(176, 22)
        Me.TIrc.TabIndex = 5
        Me.TIrc.Text = "(Irc)"
        '
        'TUrl
        '
        Me.TUrl.Location = New System.Drawing.Point(104, 72)
        Me.TUrl.Name = "TUrl"
        Me.TUrl.Size = New System.Drawing.Size(392, 22)
        Me.TUrl.TabIndex = 4
        Me.TUrl.Text = "(Url)"
        '
        'CPublic
        '
        Me.CPublic.Location = New System.Drawing.Point(424, 24)
        Me.CPublic.Name = "CPublic"
        Me.CPublic.Size = New System.Drawing.Size(72, 16)
        Me.CPublic.TabIndex = 3
        Me.CPublic.Text = "Public "
        Me.MixerToolTip.SetToolTip(Me.CPublic, "If checked Stream is published to the TV listings in Winamp")
        '
        'TBitRate
        '
        Me.TBitRate.Location = New System.Drawing.Point(384, 96)
        Me.TBitRate.Name = "TBitRate"
        Me.TBitRate.Size = New System.Drawing.Size(112, 22)
        Me.TBitRate.TabIndex = 2
        Me.TBitRate.Text = "(Bitrate)"
        '
        'TGenre
        '
        Me.TGenre.Location = New System.Drawing.Point(104, 48)
        Me.TGenre.Name = "TGenre"
        Me.TGenre.Size = New System.Drawing.Size(392, 22)
        Me.TGenre.TabIndex = 1
        Me.TGenre.Text = "(Genre)"
        Me.MixerToolTip.SetToolTip(Me.TGenre, "Genra such as (Comedy, Horror, Music Videos, Etc.)")
        '
        'TStreamName
        '
        Me.TStreamName.Location = New System.Drawing.Point(104, 24)
        Me.TStreamName.Name = "TStreamName"
        Me.TStreamName.Size = New System.Drawing.Size(312, 22)
        Me.TStreamName.TabIndex = 0
        Me.TStreamName.Text = "(Stream Name)"
        Me.MixerToolTip.SetToolTip(Me.TStreamName, "Name of the Stream")
        '
        'VidError
        '
        Me.VidError.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.NeverBlink
        Me.VidError.ContainerControl = Me
        Me.VidError.Icon = CType(resources.GetObject("VidError.Icon"), System.Drawing.Icon)
        '
        'MixerNotifyicon
        '
        Me.MixerNotifyicon.Text = "VideoMixer"
        Me.MixerNotifyicon.Visible = True
        '
        'Status
        '
        Me.Status.Enabled = True
        Me.Status.Interval = 2000
        '
        'VideoMixer
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 15)
        Me.ClientSize = New System.Drawing.Size(528, 365)
        Me.Controls.Add(Me.GChannelOptions)
        Me.Controls.Add(Me.GVid)
        Me.Controls.Add(Me.GCommands)
        Me.Controls.Add(Me.GRemoteServer)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "VideoMixer"
        Me.ShowInTaskbar = False
        Me.Text = "VideoMixer"
        Me.GRemoteServer.ResumeLayout(False)
        Me.GCommands.ResumeLayout(False)
        Me.GVid.ResumeLayout(False)
        Me.GChannelOptions.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
