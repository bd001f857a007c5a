''' <summary>
''' WMService's forms and controller in this process, on the example library in the working
''' directory.
''' </summary>
Public Class TrayTests
    ''' <summary>
    ''' This is built after StartPlayerThread, so the class's shared state, including its playback
    ''' window, already exists on a thread running a message loop. Each test gets a new instance
    ''' over that shared state.
    ''' </summary>
    Private ReadOnly controller As WMService.WMPController

    Public Sub New()
        StartPlayerThread()
        controller = New WMService.WMPController
    End Sub

    <Fact>
    Public Sub TrayShowsTheTrackAndItsMenuOpensAboutAndConfigAndExits()
        Dim tray As New WMService.frmSysTray
        ' Member reads the form's non-public notifyicon field through reflection.
        Dim icon As NotifyIcon = Member(tray, "notifyicon")
        Dim menu As Menu.MenuItemCollection = icon.ContextMenu.MenuItems
        Assert.Equal({"Config", "About", "-", "Exit"}, menu.Cast(Of MenuItem)().Select(Function(item) item.Text))

        Dim versions As String = Nothing
        ' The watcher must be set up before the click, because the assertion right after the click
        ' needs the labels already read, which means the click returns only after the form has
        ' closed.
        WhenShown("frmAbout", Sub(about)
                                  versions = Member(about, "lblService").Text & "|" & Member(about, "lblWMPVersion").Text
                                  about.Close()
                              End Sub)
        menu(1).PerformClick()
        Assert.Equal("Web Service Version: 1.42|Windows Media Player Version: " & WMService.WMPController.objPlayer.versionInfo, versions)

        Dim configShown As Boolean
        WhenShown("frmConfig", Sub(config)
                                   configShown = True
                                   config.Close()
                               End Sub)
        menu(0).PerformClick()
        Assert.True(configShown)

        controller.PlayerPlayV2("Artist", "Anna Reed", "River Song")
        ' This calls the non-public mouse-move handler with Nothing for sender and arguments, and
        ' that refreshes the tooltip from the track now playing.
        CallMember(tray, "notifyicon_MouseMove", Nothing, Nothing)
        Assert.Equal("Anna Reed - River Song", icon.Text)

        tray.Show()
        menu(3).PerformClick()
        Assert.False(icon.Visible)
        Assert.True(tray.IsDisposed)
    End Sub

    <Fact>
    Public Sub ConfigWritesOnlyWhatChanged()
        Dim file As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "WMService.exe.config")
        ' The test edits the real config in the output folder, so the Finally writes the original
        ' text back even if an assertion fails.
        Dim original As String = IO.File.ReadAllText(file)
        Try
            Dim config As New WMService.frmConfig
            config.Show()
            Member(config, "txtPassword").Text = "secret"
            Member(config, "chkDebug").Checked = True
            ' Cancel discards both edits, so the text must be unchanged.
            Member(config, "btnCancel").PerformClick()
            Assert.Equal(original, IO.File.ReadAllText(file))

            ' A fixed past timestamp shows whether Close with no edits touched the file at all.
            IO.File.SetLastWriteTimeUtc(file, New DateTime(2020, 1, 1))
            config = New WMService.frmConfig
            config.Show()
            Member(config, "btnClose").PerformClick()
            Assert.Equal(New DateTime(2020, 1, 1), IO.File.GetLastWriteTimeUtc(file))

            config = New WMService.frmConfig
            config.Show()
            Member(config, "txtPassword").Text = "secret"
            Member(config, "chkDebug").Checked = True
            Member(config, "btnClose").PerformClick()
            Assert.Equal("secret", config.ReadSetting("password"))
            Assert.Equal("True", config.ReadSetting("debug"))

            ' A file with a password and no debug key yet reads as off, and unchanged.
            IO.File.WriteAllText(file, original.Replace("<add key=""debug"" value=""False"" />", "").Replace("""password"" value=""""", """password"" value=""pw"""))
            config = New WMService.frmConfig
            config.Show()
            ' A missing debug key reads as unchecked, and the caption expected is &Close, with the
            ' ampersand marking its access key.
            Assert.False(Member(config, "chkDebug").Checked)
            Assert.Equal("&Close", Member(config, "btnClose").Text)
            Member(config, "btnCancel").PerformClick()
        Finally
            IO.File.WriteAllText(file, original)
        End Try
    End Sub

    <Fact>
    Public Sub VideoOpensThePlaybackWindowFullScreen()
        ' This is the shared window the controller's class created on the player thread. WaitFor
        ' pumps messages so its show and hide can be seen from here.
        Dim window As WMService.frmMediaPlayback = WMService.WMPController.frmMediaPlayback
        controller.PlayerPlayV2("All Video", "", "Harbour Walk")
        Assert.Equal(3, controller.GetPlayerStatus())
        Assert.True(WaitFor(Function() window.Visible))
        ' Member returns Object, so fullScreen is read late-bound on the player control.
        Assert.True(Member(window, "AxWindowsMediaPlayer1").fullScreen)
        controller.PlayerStop()
        controller.GetPlayerStatus()
        Assert.True(WaitFor(Function() Not window.Visible))

        ' A window of its own shown as a dialog closes, and the dialog returns.
        Dim dialog As New Thread(
            Sub()
                ' A separate window is shown modally on its own thread, and setting DialogResult
                ' on Shown ends ShowDialog. Join fails the test if the dialog is still open after
                ' 10 seconds.
                Dim playback As New WMService.frmMediaPlayback
                AddHandler playback.Shown, Sub() playback.DialogResult = DialogResult.OK
                playback.ShowDialog()
            End Sub)
        dialog.IsBackground = True
        dialog.Start()
        Assert.True(dialog.Join(10000))
    End Sub

    <Fact>
    Public Sub ListsEndAtTheirLastEntry()
        ' The list must end at the last artist, with nothing after it.
        Assert.Equal({"All", "Anna Reed", "The Lanterns"}, controller.GetMediaListV2("Artist"))
    End Sub
End Class
