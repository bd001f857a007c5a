Imports System.Diagnostics
Imports System.Drawing
Imports mediacontrol

''' <summary>
''' The client's own forms and menus in this process, against WMService running as a service on
''' port 81, with the client's files in the working directory.
''' </summary>
<Collection("service")>
Public Class ClientTests
    Implements IDisposable

    ''' <summary>
    ''' Proxy to the running service, used to set up and read the player's state on the service side
    ''' of each test.
    ''' </summary>
    Private ReadOnly player As wmremote.WMPControllerService
    ''' <summary>
    ''' The main client form under test; it stays Nothing until Start or a test creates it, and
    ''' Dispose uses that to decide whether there is anything to close.
    ''' </summary>
    Private client As ppcremote

    ''' <summary>
    ''' Every test starts with playback stopped and shuffle off. With shuffle off, the next and
    ''' previous track orders the tests expect (Northbound then Static) are fixed. With shuffle on,
    ''' the stub player would pick another item at random.
    ''' </summary>
    Public Sub New(ByVal service As ServiceFixture)
        player = service.Proxy
        player.PlayerStop()
        player.PlayerShuffle(False)
    End Sub

    ''' <summary>
    ''' The client is marked disconnected before it is closed, so closing does not take the
    ''' connected path. That path asks whether to stop the music, as ClosingAsksToStopTheMusic
    ''' shows.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If client IsNot Nothing Then
            SetMember(ClientLibrary, "gbolConnected", False)
            CloseClient()
        End If
        player.PlayerStop()
    End Sub

    ''' <summary>
    ''' The client's timer is not disposed with its form, so it is stopped here, as the end of the
    ''' program stops it.
    ''' </summary>
    Private Sub CloseClient()
        Member(client, "Timer1").Enabled = False
        ' A test may already have closed and disposed the form, as KeysDriveThePlayer does with
        ' ctrl+q, so Close is only called on a live form.
        If Not client.IsDisposed Then client.Close()
    End Sub

    Private Shared Sub WriteSettings(ByVal server As String, Optional ByVal port As String = "81", Optional ByVal password As String = "", Optional ByVal autoPlaylists As Boolean = False)
        File.WriteAllText("mediacontrol.xml", $"<PPCRemoteConfig ServerName=""{server}"" IISVDir=""{port}"" ServiceName=""WMPController.soap"" RefreshTime=""2000"" Password=""{password}"" TrackTimeRemaining=""False"" AdvancedUI=""True"" AutoPlayListOn=""{autoPlaylists}"" />")
    End Sub

    ''' <summary>
    ''' Writes the config before the form is created, so the form's load reads these settings.
    ''' </summary>
    Private Sub Start(Optional ByVal port As String = "81", Optional ByVal password As String = "", Optional ByVal autoPlaylists As Boolean = False)
        WriteSettings("localhost", port, password, autoPlaylists)
        client = New ppcremote
        client.Show()
    End Sub

    Private Sub MenuConnect()
        ' Calls the menu's click handler by reflection. The same handler connects or disconnects
        ' depending on the current state, and the menu text shows which it will do.
        CallMember(client, "MenuConnect_Click", Nothing, EventArgs.Empty)
    End Sub

    Private Sub Connect()
        MenuConnect()
        ' Waits for intConnectResult to reach zero or more, which the tests treat as the connect
        ' attempt having finished. The Tick after it fills the status labels.
        Assert.True(WaitFor(Function() client.intConnectResult >= 0))
        Tick()
    End Sub

    ''' <summary>
    ''' One tick of the client's timer, waiting for the replies it asked for.
    ''' </summary>
    Private Sub Tick()
        ' gbSkipStatus is cleared before each direct Status call here and in
        ' ShowsThePlayingTrackArtAndTime, so every call does its full work.
        SetMember(ClientLibrary, "gbSkipStatus", False)
        CallMember(client, "Status")
        ' Waits until none of the three request flags is set, meaning the status, track name and
        ' track time replies have all come back. The outcome of this wait is not asserted.
        WaitFor(Function() Not (client.bolClgGetPlayerStatus Or client.bolClgGetCurrentTrackName Or client.bolClgGetCurrentTrackTime))
    End Sub

    Private Function Shown(ByVal usurper As String) As String
        ' Reads the Text of a named control on the client form by reflection.
        Return Member(client, usurper).Text
    End Function

    Private Sub ShowTrack(ByVal name As String)
        ' Keeps ticking until the status label shows the name. The label shows artist and title
        ' joined by " - ", for example "The Lanterns - Static".
        Assert.True(WaitFor(Function()
                                Tick()
                                Return Shown("lblStatusUsurper") = name
                            End Function))
    End Sub

    <Fact>
    Public Sub FirstStartWithoutAServerOpensOptions()
        ' An empty server name makes the shown form open the options dialog and leave the state
        ' label at Disconnected.
        WriteSettings("")
        client = New ppcremote
        client.Show()
        Dim options As frmOptions = Application.OpenForms.OfType(Of frmOptions)().Single()
        Assert.True(options.Visible)
        Assert.Equal("Disconnected", Shown("lblStateUsurper"))
        options.Close()
    End Sub

    <Fact>
    Public Sub SecondStartRaisesTheFirstInsteadOfOpening()
        WriteSettings("localhost")
        ' Runs the client as a separate process under mono, because the single-instance check
        ' needs a second program start.
        Dim start As New ProcessStartInfo("mono", "mediacontrol.exe")
        start.UseShellExecute = False
        Using first As Process = Process.Start(start)
            Try
                ' Waits until a window titled "Media Control" exists, using FindWindow called by
                ' reflection on the client's module.
                Assert.True(WaitFor(Function() CInt(CallMember(ClientLibrary, "FindWindow", Nothing, "Media Control".ToCharArray())) <> 0))
                Using second As Process = Process.Start(start)
                    ' The second start must exit by itself within 15 seconds while the first keeps
                    ' running. The Finally block kills the first process whether or not the
                    ' asserts pass.
                    Assert.True(second.WaitForExit(15000))
                End Using
                Assert.False(first.HasExited)
            Finally
                first.Kill()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub OptionsValidateAndSave()
        WriteSettings("")
        Dim options As New frmOptions
        options.Show()
        Dim save As Button = Member(options, "btnSave")
        ' The port field shows 81 from the config, and Save stays off until a server name is
        ' entered.
        Assert.Equal("81", Member(options, "txtIISVDir").Text)
        Assert.False(save.Enabled)
        Member(options, "txtServerName").Text = "mediapc"
        Assert.True(save.Enabled)
        ' The OK answer is queued before the refresh time is set to 999, because that value puts
        ' up a message box. Save is then off at 999 and on again at 1000, the lowest value
        ' accepted here.
        Answer(DialogResult.OK)
        Member(options, "txtRefreshTime").Text = "999"
        Assert.False(save.Enabled)
        Member(options, "txtRefreshTime").Text = "1000"
        Assert.True(save.Enabled)
        Member(options, "txtServerName").Text = ""
        Assert.False(save.Enabled)
        Member(options, "txtServerName").Text = "mediapc"
        ' A successful save disposes the form, writes the new values to the file and rebuilds
        ' gstrPlayerURL from the server, the port and the service name.
        save.PerformClick()

        Assert.True(options.IsDisposed)
        Dim saved As String = File.ReadAllText("mediacontrol.xml")
        Assert.Contains("ServerName=""mediapc""", saved)
        Assert.Contains("RefreshTime=""1000""", saved)
        Assert.Equal("http://mediapc:81/WMPController.soap", Member(ClientLibrary, "gstrPlayerURL"))
    End Sub

    <Fact>
    Public Sub ClosingOptionsAsksToSaveChanges()
        WriteSettings("localhost")
        Dim options As New frmOptions
        options.Show()
        Member(options, "txtPassword").Text = "pw"
        ' Changing the password and then closing asks whether to save; answering Yes writes the
        ' new password to the file.
        Answer(DialogResult.Yes)
        options.Close()
        Assert.Contains("Password=""pw""", File.ReadAllText("mediacontrol.xml"))
    End Sub

    <Fact>
    Public Sub ReadConfigNeedsTheSettingsFirstAndEveryAttribute()
        WriteSettings("localhost")
        Dim settings As String = File.ReadAllText("mediacontrol.xml")
        ' An XML declaration in front of the settings element makes ReadConfig fail, and so does a
        ' file without the Password attribute. Only the unchanged file is read, setting
        ' gstrServerName.
        File.WriteAllText("mediacontrol.xml", "<?xml version=""1.0""?>" & settings)
        Assert.False(CallMember(ClientLibrary, "ReadConfig"))
        File.WriteAllText("mediacontrol.xml", settings.Replace("Password=""""", ""))
        Assert.False(CallMember(ClientLibrary, "ReadConfig"))
        File.WriteAllText("mediacontrol.xml", settings)
        Assert.True(CallMember(ClientLibrary, "ReadConfig"))
        Assert.Equal("localhost", Member(ClientLibrary, "gstrServerName"))
    End Sub

    <Fact>
    Public Sub ConnectChecksThePasswordAndReadsTheService()
        ' The volume is set on the service before connecting, so a volume slider reading 60 proves
        ' the client read it during connect. Version 1 and build 42 come from the same connect.
        player.ChangeVol(60)
        Start()
        Connect()
        Assert.Equal("Connected", Shown("lblStateUsurper"))
        Assert.Equal("Disconnect", Member(client, "MenuConnect").Text)
        Assert.Equal("1", Member(ClientLibrary, "gstrWSMajorVersion"))
        Assert.Equal("42", Member(ClientLibrary, "gstrWSBuildNumber"))
        Assert.Equal(60, Member(client, "prgVol").Value)
    End Sub

    <Fact>
    Public Sub ConnectStopsAtABadPasswordOrNoServer()
        Start(password:="nope")
        ' The OK answer dismisses the message that a wrong password brings up, after which the
        ' client stays disconnected and the menu still offers Connect.
        Answer(DialogResult.OK)
        MenuConnect()
        Assert.Equal("Disconnected", Shown("lblStateUsurper"))
        Assert.Equal("Connect", Member(client, "MenuConnect").Text)
        CloseClient()

        ' Nothing listens on port 1 here, so connecting there reports the server as not found on
        ' the configured host.
        Start(port:="1")
        MenuConnect()
        Assert.Equal("Server not found on localhost", Shown("lblStateUsurper"))
    End Sub

    <Fact>
    Public Sub DisconnectAsksToStopTheMusic()
        Start()
        Connect()
        player.PlayerPlayV2("Album", "Night Drive", "")
        Answer(DialogResult.Yes)
        MenuConnect()
        ' Answering Yes to the stop question leaves the service stopped (1, wmppsStopped in the
        ' stub enum).
        Assert.Equal(1, player.GetPlayerStatus())
        Assert.Equal("Disconnected", Shown("lblStateUsurper"))
        Assert.Equal("Connect", Member(client, "MenuConnect").Text)

        ' Disconnect after the server has gone away.
        Connect()
        ' The proxy is pointed at a dead port, so the calls made while disconnecting fail; the
        ' client must still end up disconnected.
        client.remote_player.Url = "http://localhost:1/WMPController.soap"
        MenuConnect()
        Assert.Equal("Disconnected", Shown("lblStateUsurper"))
    End Sub

    <Fact>
    Public Sub ShowsThePlayingTrackArtAndTime()
        ' Playback starts at Static, 65 seconds in. The track bar's maximum of 198 is that track's
        ' length, and 176 is the width expected for the album art.
        player.PlayerPlayV2("Album", "Night Drive", "Static")
        player.SetCurrentTrackTime(65)
        Start()
        Connect()
        ShowTrack("The Lanterns - Static")
        Assert.Equal("Playing", Shown("lblStateUsurper"))
        Assert.Equal(198, Member(client, "prgTrackTime").Maximum)
        Assert.Equal(176, Member(client, "pbAlbumArt").Image.Width)
        Tick()
        Tick()
        ' At 65 seconds elapsed the time label reads "01:05" plus the few seconds that have
        ' passed, so only "01:0" is checked.
        Assert.StartsWith("01:0", Shown("lblTimeUsurper"))
        SetMember(ClientLibrary, "gbTrackRemainingDisplay", True)
        Try
            Tick()
            Tick()
            ' In remaining-time mode, 198 − 65 = 133 seconds shows as "02:13" or a little less,
            ' hence the prefix "02:1".
            Assert.StartsWith("02:1", Shown("lblTimeUsurper"))
            ' Ticks with no new time reply between them keep the position.
            client.bolClgGetCurrentTrackTime = True
            For tickCount As Integer = 1 To 2
                SetMember(ClientLibrary, "gbSkipStatus", False)
                CallMember(client, "Status")
            Next
            Assert.StartsWith("02:1", Shown("lblTimeUsurper"))
            Assert.InRange(CInt(Member(client, "prgTrackTime").Value), 65, 75)
        Finally
            SetMember(ClientLibrary, "gbTrackRemainingDisplay", False)
        End Try
    End Sub

    <Fact>
    Public Sub CalcTimeShowsMinutesAndSeconds()
        Dim form As New ppcremote
        ' The seconds are split into zero-padded minutes and seconds, for example 754 gives 12
        ' minutes 34 seconds, "12:34".
        Assert.Equal({"00:05", "00:59", "01:00", "02:05", "12:34"}, {5, 59, 60, 125, 754}.Select(Function(seconds) form.CalcTime(seconds)))
        form.Dispose()
    End Sub

    <Fact>
    Public Sub ButtonsDriveThePlayer()
        Start()
        Connect()
        player.PlayerPlayV2("Album", "Night Drive", "Northbound")
        ' The status codes follow the stub's play states: 2 is paused, 3 playing and 1 stopped.
        ' Next and back move between the album's two tracks in order, because shuffle is off.
        client.ProcessPauseButton(Nothing, Nothing)
        Assert.True(WaitFor(Function() player.GetPlayerStatus() = 2))
        client.ProcessPlayButton(Nothing, Nothing)
        Assert.True(WaitFor(Function() player.GetPlayerStatus() = 3))
        client.ProcessNextButton(Nothing, Nothing)
        Assert.True(WaitFor(Function() player.GetCurrentTrackName("") = "Static"))
        client.ProcessBackButton(Nothing, Nothing)
        Assert.True(WaitFor(Function() player.GetCurrentTrackName("") = "Northbound"))
        client.ProcessStopButton(Nothing, Nothing)
        Assert.True(WaitFor(Function() player.GetPlayerStatus() = 1))
    End Sub

    <Fact>
    Public Sub CaptionedImageButtonKeepsItsPicture()
        Using red As New Bitmap(20, 20), canvas As New Bitmap(20, 20)
            Graphics.FromImage(red).Clear(Color.Red)
            ' The button has a caption and a blue back colour, yet the pixel drawn at (1,1) must
            ' still come from the red image.
            Dim button As New ImageButton With {.Image = red, .PressedImage = red, .DisabledImage = red, .Text = "x", .BackColor = Color.Blue, .Size = New Size(20, 20)}
            button.DrawToBitmap(canvas, New Rectangle(0, 0, 20, 20))
            Assert.Equal(Color.Red.ToArgb(), canvas.GetPixel(1, 1).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub TextSizeTakesOneLineWhereItFits()
        Dim util As Type = ClientLibrary.GetNestedType("ControlUtil")
        ' The width needed for one line is measured with a wide limit of 1000. Any limit at least
        ' that wide gives the same size. Half that width plus one wraps to two lines at exactly
        ' the limit: a one-line size of 100 by 13 would give 51 by 26.
        Dim oneLine As Size = CallMember(util, "GetSize", "Media Control", 1000, Nothing)
        Assert.Equal(oneLine, CallMember(util, "GetSize", "Media Control", oneLine.Width + 1, Nothing))
        Assert.Equal(New Size(oneLine.Width \ 2 + 1, oneLine.Height * 2), CallMember(util, "GetSize", "Media Control", oneLine.Width \ 2 + 1, Nothing))
    End Sub

    <Fact>
    Public Sub KeysDriveThePlayer()
        player.ChangeVol(50)
        Start()
        Connect()
        player.PlayerPlayV2("Album", "Night Drive", "Northbound")
        ' xdotool types each key into the shown form; it goes, as a keyboard's does, to the control
        ' that holds the focus.
        Dim press As Action(Of String) = Sub(keys) Run("xdotool", "windowfocus --sync " & client.Handle.ToString() & " key " & keys)
        ' Return toggles between pause and play, Right and Left move to the next and previous
        ' track, and Up and Down change the volume by 5, from 50 to 55 and back.
        press("Return")
        Assert.True(WaitFor(Function() player.GetPlayerStatus() = 2))
        press("Return")
        Assert.True(WaitFor(Function() player.GetPlayerStatus() = 3))
        press("Right")
        Assert.True(WaitFor(Function() player.GetCurrentTrackName("") = "Static"))
        press("Left")
        Assert.True(WaitFor(Function() player.GetCurrentTrackName("") = "Northbound"))
        press("Up")
        Assert.True(WaitFor(Function() player.GetCurrentVol() = 55))
        press("Down")
        Assert.True(WaitFor(Function() player.GetCurrentVol() = 50))
        ' Answering No to the question that ctrl+q raises quits the client but leaves the music
        ' playing, status 3.
        Answer(DialogResult.No)
        press("ctrl+q")
        Assert.True(WaitFor(Function() client.IsDisposed))
        Assert.Equal(3, player.GetPlayerStatus())
    End Sub

    <Fact>
    Public Sub SlidersSetTheVolumeAndSeek()
        Start()
        Connect()
        player.PlayerPlayV2("Album", "Night Drive", "Static")
        ShowTrack("The Lanterns - Static")
        ' Setting the volume slider sends the new volume to the service by itself. The track bar
        ' needs its stylus-up handler before it seeks, and the range 150 to 152 allows for playing
        ' time passing.
        Member(client, "prgVol").Value = 30
        Assert.True(WaitFor(Function() player.GetCurrentVol() = 30))
        Member(client, "prgTrackTime").Value = 150
        CallMember(client, "prgTrackTime_StylusUp")
        Assert.InRange(player.GetCurrentTrackTime(), 150, 152)

        ' A volume change whose reply fails, as when the network drops, leaves the client running.
        client.remote_player.Url = "http://localhost:1/WMPController.soap"
        ' The volume change goes to a dead port. After a second's wait the form must not have been
        ' disposed by the failed reply.
        Member(client, "prgVol").Value = 20
        Thread.Sleep(1000)
        Assert.False(client.IsDisposed)
    End Sub

    <Fact>
    Public Sub MuteAndShuffleButtonsToggleTheService()
        Start()
        Connect()
        ' Mute is checked against its starting value, so the test holds whichever mute state the
        ' service starts in; two presses must return it to that state.
        Dim muted As Boolean = player.GetPlayerMute()
        client.ProcessMuteButton(Nothing, Nothing)
        Assert.Equal(Not muted, player.GetPlayerMute())
        client.ProcessMuteButton(Nothing, Nothing)
        Assert.Equal(muted, player.GetPlayerMute())
        client.ProcessShuffleButton(Nothing, Nothing)
        Assert.True(player.GetPlayerShuffleStatus())
        client.ProcessShuffleButton(Nothing, Nothing)
        Assert.False(player.GetPlayerShuffleStatus())
    End Sub

    ''' <summary>
    ''' Selects a node of the media tree and lets its timer add what the service answered.
    ''' </summary>
    Private Shared Function Open(ByVal tree As frmTreeMedia, ByVal node As TreeNode) As String()
        ' Selecting the node starts the request for its children, and the tree's callback timer
        ' tick adds them once the reply is in. The wait's outcome is not asserted; the caller's
        ' assert on the returned texts catches an empty node.
        node.TreeView.SelectedNode = node
        WaitFor(Function()
                    CallMember(tree, "CallBackTimer_Tick", Nothing, EventArgs.Empty)
                    Return node.Nodes.Count > 0
                End Function)
        Return node.Nodes.Cast(Of TreeNode)().Select(Function(child) child.Text).ToArray()
    End Function

    <Fact>
    Public Sub MediaTreeBrowsesDownToATrackAndPlaysIt()
        Start()
        Connect()
        Dim tree As New frmTreeMedia
        tree.Show()
        Dim view As TreeView = Member(tree, "tvMediaList")
        Assert.Equal({"All Music", "My Playlists", "All Video"}, view.Nodes.Cast(Of TreeNode)().Select(Function(node) node.Text))
        ' The first child of All Music lists the artists, with "All" first; index 2 is The
        ' Lanterns, then its one album and that album's two tracks.
        Dim artists As TreeNode = view.Nodes(0).Nodes(0)
        Assert.Equal({"All", "Anna Reed", "The Lanterns"}, Open(tree, artists))
        Assert.Equal({"Night Drive"}, Open(tree, artists.Nodes(2)))
        Assert.Equal({"Northbound", "Static"}, Open(tree, artists.Nodes(2).Nodes(0)))

        ' Another node selected while a list is on its way: the list goes where it was asked for.
        Dim albums As TreeNode = view.Nodes(0).Nodes(1)
        ' Albums is selected and the artist is selected at once afterwards, before the first reply
        ' is in. Albums must get its own three entries, and the artist must keep just its one
        ' album instead of receiving the album list.
        view.SelectedNode = albums
        view.SelectedNode = artists.Nodes(2)
        WaitFor(Function()
                    CallMember(tree, "CallBackTimer_Tick", Nothing, EventArgs.Empty)
                    Return albums.Nodes.Count > 0 OrElse artists.Nodes(2).Nodes.Count > 1
                End Function)
        Assert.Equal(3, albums.Nodes.Count)
        Assert.Equal(1, artists.Nodes(2).Nodes.Count)

        ' Play stays off on a root with nothing under it yet.
        view.SelectedNode = artists.Nodes(2).Nodes(0).Nodes(1)
        ' My Playlists has no children loaded yet, so Play does nothing and the form stays open.
        view.SelectedNode = view.Nodes(1)
        Member(tree, "btnPlay").PerformClick()
        Assert.True(tree.Visible)

        view.SelectedNode = artists.Nodes(2).Nodes(0).Nodes(1)
        ' Playing a track starts it on the service inside a playlist named after its album, and
        ' the form hides.
        Member(tree, "btnPlay").PerformClick()
        Assert.Equal("Static", player.GetCurrentTrackName(""))
        Assert.Equal("Night Drive", player.GetCurrentPlayList())
        Assert.False(tree.Visible)

        ' A blank album name is shown as Unknown and played by its blank name.
        tree.Show()
        ' A node shown as Unknown stands for an album with a blank name; playing it must ask the
        ' service for that blank album, whose track here is Harbour Walk.
        tree.addnode("Unknown", 1, albums)
        view.SelectedNode = albums.LastNode
        Member(tree, "btnPlay").PerformClick()
        Assert.Equal("Harbour Walk", player.GetCurrentTrackName(""))
        tree.Close()
    End Sub

    <Fact>
    Public Sub MediaTreePlaysAnAutoPlaylist()
        Start(autoPlaylists:=True)
        Connect()
        Dim tree As New frmTreeMedia
        tree.Show()
        Dim view As TreeView = Member(tree, "tvMediaList")
        ' With AutoPlayListOn in the config, the third root node holds the auto playlists. Its
        ' first child is "All" and then one entry for each auto playlist.
        Dim autoPlaylists As TreeNode = view.Nodes(2)
        Assert.Equal({"All", "Rock Tracks"}, Open(tree, autoPlaylists))
        Assert.Equal({"Northbound", "Static"}, Open(tree, autoPlaylists.Nodes(1)))
        Member(tree, "btnPlay").PerformClick()
        Assert.Equal("Rock Tracks", player.GetCurrentPlayList())
        tree.Close()
    End Sub

    <Fact>
    Public Sub AboutShowsTheServiceVersion()
        Start()
        Connect()
        Dim about As New frmAbout
        about.Show()
        ' The label combines the major version and build number read by the connect, 1 and 42.
        Assert.Contains("Service Version: 1.42", Member(about, "lblAbout").Text)
        Member(about, "btnOK").PerformClick()
        Assert.True(about.IsDisposed)
    End Sub

    <Fact>
    Public Sub ClosingAsksToStopTheMusic()
        Start()
        Connect()
        player.PlayerPlayV2("Album", "Night Drive", "")
        ' The Yes answer to the stop question is queued before closing, and afterwards the service
        ' must report stopped, status 1.
        Answer(DialogResult.Yes)
        CloseClient()
        Assert.Equal(1, player.GetPlayerStatus())
    End Sub
End Class
