' Keeps the settings of a video stream mixer form and passes its buttons, check boxes and timers
' on to the TitleList1 control, which holds the play list and the remote server link. Load reads
' the saved fields back through GetSetting and Closing writes them again after TitleList1 shuts
' down. Connect checks the port, opens the link, and then sends the stream header built from the
' form fields. The TimKeeper timer plays the checked items on a fixed cycle, and the Status timer
' animates the tray icon while TitleList1 reports state 1.
Imports System.IO


Public Class VideoMixer

    ''' <summary>
    ''' Used as the application key of every GetSetting and SaveSetting call, with the form's Name
    ''' as the section, so the keys read in Load match those written in Closing.
    ''' </summary>
    Private AppName As String = "VideoMixer"

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub VideoMixer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Each GetSetting call falls back to the control's designer value when no key has been
        ' saved yet, so the first run keeps the form defaults.
        RemoteIPAddress.Text = GetSetting(AppName, Me.Name, "RemoteHost", RemoteIPAddress.Text)
        RemotePort.Text = GetSetting(AppName, Me.Name, "RemotePort", RemotePort.Text)
        RemotePswd.Text = GetSetting(AppName, Me.Name, "RemotePswd", RemotePswd.Text)

        ' Load last settings
        TStreamName.Text = GetSetting(AppName, Me.Name, "StreamName", TStreamName.Text)
        TGenre.Text = GetSetting(AppName, Me.Name, "Genre", TGenre.Text)
        ' The default is the current Boolean turned to text, and CBool parses the stored "True" or
        ' "False" back.
        CPublic.Checked = CBool(GetSetting(AppName, Me.Name, "Pub", CPublic.Checked))
        TBitRate.Text = GetSetting(AppName, Me.Name, "Bitrate", TBitRate.Text)
        TUrl.Text = GetSetting(AppName, Me.Name, "Url", TUrl.Text)
        TIrc.Text = GetSetting(AppName, Me.Name, "Irc", TIrc.Text)
        TIca.Text = GetSetting(AppName, Me.Name, "Ica", TIca.Text)
        TAim.Text = GetSetting(AppName, Me.Name, "Aim", TAim.Text)
        ' Setting Checked here raises ToolTipEnabled_CheckedChanged when the value changes, so the
        ' saved choice also reaches both tooltips.
        ToolTipEnabled.Checked = CBool(GetSetting(AppName, Me.Name, "Tool_Tip_Enabled", CStr(ToolTipEnabled.Checked)))
        MixerNotifyicon.Icon = Me.Icon
        MixerNotifyicon.Text = Me.Text

    End Sub

    Private Sub BAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BAdd.Click
        ' A new item starts with a property string that gives BufferSize and Interval in backtick
        ' quotes.
        TitleList1.AddItem("(New Video)", "BufferSize=`10000` Interval=`250`")
    End Sub

    Private Sub BConnect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BConnect.Click
        ' The port is checked before OpenConnection, so CInt never gets text that is not numeric.
        If Not IsNumeric(RemotePort.Text) Then
            TitleList1.RemoteServer.StreamError(Nothing, Nothing, "Bad Port Number")
        ElseIf Not (TitleList1.RemoteServer.OpenConnection(RemoteIPAddress.Text, CInt(RemotePort.Text), RemotePswd.Text) Is Nothing) Then
            ' We connected so run useful things
            TitleList1.RemoteServer.BitRate = CInt(Val(TBitRate.Text))
            ' In VB, CInt of a Boolean gives -1 for True and 0 for False, and that number is what
            ' is sent as the public flag.
            TitleList1.RemoteServer.StreamHeader(TStreamName.Text, TGenre.Text, CInt(CPublic.Checked), CStr(TitleList1.RemoteServer.BitRate), TUrl.Text, TIrc.Text, TIca.Text, TAim.Text)
        End If

    End Sub

    Private Sub BDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BDelete.Click
        TitleList1.DeleteSelected()
    End Sub

    Private Sub TimKeeper_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimKeeper.Tick
        ' Makes the same call as the manual commercial button, so a timed run and a click behave
        ' the same way.
        TitleList1.PlayCheckedComercialObj()
    End Sub

    Private Sub TComercialMinutes_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TComercialMinutes.TextChanged
        If IsNumeric(TComercialMinutes.Text) AndAlso CDbl(TComercialMinutes.Text) > 0 Then
            ' The minutes are scaled by 60000, so the default "1" gives an interval of
            ' 60000 ms. The guard keeps non-numeric or non-positive text from reaching the timer.
            TimKeeper.Interval = CInt(CDbl(TComercialMinutes.Text) * 60000)
        End If
    End Sub

    Private Sub CAutoComercial_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CAutoComercial.CheckedChanged
        If IsNumeric(TComercialMinutes.Text) AndAlso CDbl(TComercialMinutes.Text) > 0 Then
            ' The interval is refreshed before the timer is enabled, so it starts with whatever
            ' TComercialMinutes holds now.
            TimKeeper.Interval = CInt(CDbl(TComercialMinutes.Text) * 60000)
        End If
        TimKeeper.Enabled = CAutoComercial.Checked
    End Sub

    Private Sub ManualComercial(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BManualComercial.Click
        TitleList1.PlayCheckedComercialObj()
    End Sub

    Private Sub SelectLoopFiles_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectLoopFiles.CheckedChanged
        ' The check boxes only copy their state into TitleList1 properties, and the list acts on
        ' them.
        TitleList1.PlayNext = SelectLoopFiles.Checked
    End Sub

    Private Sub CPlayCheckedOnly_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CPlayCheckedOnly.CheckedChanged
        TitleList1.PlaySelectedOnly = CPlayCheckedOnly.Checked
    End Sub

    Private Sub VideoMixer_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' TitleList1 is shut down first, and the fields are saved afterwards.
        TitleList1.ShutDown()
        ' Save the infobox entries
        SaveSetting(AppName, Me.Name, "RemoteHost", RemoteIPAddress.Text)
        SaveSetting(AppName, Me.Name, "RemotePort", RemotePort.Text)
        SaveSetting(AppName, Me.Name, "RemotePswd", RemotePswd.Text)
        SaveSetting(AppName, Me.Name, "StreamName", TStreamName.Text)
        SaveSetting(AppName, Me.Name, "Genre", TGenre.Text)
        SaveSetting(AppName, Me.Name, "Pub", CPublic.Checked)
        SaveSetting(AppName, Me.Name, "Bitrate", TBitRate.Text)
        SaveSetting(AppName, Me.Name, "Url", TUrl.Text)
        SaveSetting(AppName, Me.Name, "Irc", TIrc.Text)
        SaveSetting(AppName, Me.Name, "Ica", TIca.Text)
        SaveSetting(AppName, Me.Name, "Aim", TAim.Text)
        SaveSetting(AppName, Me.Name, "Tool_Tip_Enabled", CStr(ToolTipEnabled.Checked))
    End Sub

    Private Sub TitleList1_RemoteMessage(ByVal Message As String) Handles TitleList1.RemoteMessage
        ' Changing LStatus raises LStatus_TextChanged, so each remote message also shows on the
        ' error marker.
        LStatus.Text = Message
    End Sub

    Private Sub CShowMeta_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CShowMeta.CheckedChanged
        GChannelOptions.Visible = CShowMeta.Checked
    End Sub

    Private Sub LStatus_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LStatus.TextChanged
        ' An empty status clears the error marker, and any other text shows it.
        VidError.SetError(LStatus, LStatus.Text)
    End Sub

    Private Sub POpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles POpen.Click
        Dim FSearch As New OpenFileDialog

        FSearch.Filter = "Video Play List Files(*.NVPL)|*.NVPL|" & "All files (*.*)|*.*"
        FSearch.Title = "Select Video Play List"
        FSearch.CheckFileExists = True

        If FSearch.ShowDialog() = DialogResult.OK Then
            ' The file is checked once more after the dialog before the list loads, and the label
            ' is only updated on a successful path.
            If File.Exists(FSearch.FileName) Then
                TitleList1.LoadList(FSearch.FileName)
                LImportList.Text = FSearch.FileName
            End If
        End If

    End Sub

    Private Sub PSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PSave.Click
        Dim FSearch As New SaveFileDialog

        FSearch.Filter = "Video Play List Files(*.NVPL)|*.NVPL|" & "All files (*.*)|*.*"
        FSearch.Title = "Save"
        ' Turned off so that a new file name can be typed for saving.
        FSearch.CheckFileExists = False


        If FSearch.ShowDialog() = DialogResult.OK Then
            TitleList1.SaveList(FSearch.FileName)
        End If
    End Sub


    Private Sub PAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PAbout.Click
        MsgBox(".: Video Mixer :." & vbNewLine & _
               "Written By: Jordan Sample" & vbNewLine & _
               "Provided 'As Is' 2004", MsgBoxStyle.Information, "About:")
    End Sub

    Private Sub ToolTipEnabled_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolTipEnabled.CheckedChanged
        ' The form's tooltip and the list's own tooltip are switched together.
        MixerToolTip.Active = ToolTipEnabled.Checked
        TitleList1.TitleToolTip.Active = ToolTipEnabled.Checked
    End Sub

    Private Sub MixerNotifyicon_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MixerNotifyicon.DoubleClick
        ' Double-clicking the tray icon shows or hides the form.
        If Not (Me.Visible) Then
            Me.Visible = True
        Else
            Me.Visible = False
        End If
    End Sub



    Private Sub Status_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Status.Tick
        Dim OldIcon As Icon = MixerNotifyicon.Icon

        If (TitleList1.State = 1) Then
            ' Cycles the frame number through 1 to 4 to pick the next tray icon. The first tick after start
            ' gives 1.
            TrayFrame = TrayFrame + 1
            If TrayFrame > 4 Then
                TrayFrame = 1
            End If


            ' The resource name is built from the frame, so frame 3 loads "T3.ico" from resources
            ' found next to the form's type.
            MixerNotifyicon.Icon = New Icon(Me.GetType(), "T" + CStr(TrayFrame) + ".ico")

        Else
            ' TrayFrame is not reset here, so the animation picks up from its last frame when
            ' state 1 comes back.
            MixerNotifyicon.Icon = Me.Icon
        End If
        ' A replaced frame is disposed; the form's own icon is kept.
        If OldIcon IsNot Me.Icon AndAlso OldIcon IsNot MixerNotifyicon.Icon Then OldIcon.Dispose()

    End Sub


    ''' <summary>
    ''' Starts at 0 and is only changed by Status_Tick.
    ''' </summary>
    Dim TrayFrame As Integer
End Class
