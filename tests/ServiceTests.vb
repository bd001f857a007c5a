Imports System.Drawing

''' <summary>
''' The remote calls of WMPController through the client's proxy, against WMService started as a
''' service on the example library.
''' </summary>
<Collection("service")>
Public Class ServiceTests
    ''' <summary>
    ''' One fixture is shared by the whole collection, so every test here talks to the same service
    ''' on port 81 and starts from whatever player state earlier tests left. Tests that check tracks
    ''' start their own playback first.
    ''' </summary>
    Private ReadOnly service As ServiceFixture
    Private ReadOnly player As mediacontrol.wmremote.WMPControllerService

    Public Sub New(ByVal service As ServiceFixture)
        Me.service = service
        ' This is the fixture's single proxy object, so its Url and any Timeout set on it apply to
        ' every test in this class.
        player = service.Proxy
    End Sub

    <Fact>
    Public Sub ServiceStartAnswersVersionAndChecksThePassword()
        ' An empty password is accepted. A wrong one still returns the version, followed by " Bad
        ' Password", instead of failing the call.
        Assert.Equal("1.42", player.GetVersion(""))
        Assert.Equal("1.42 Bad Password", player.GetVersion("wrong"))
    End Sub

    <Fact>
    Public Sub InteractiveStartServesTheSameCalls()
        ' Started from another folder, it reads its files from its own.
        Using interactive As New ServiceProcess(8182, True, workingDirectory:="/")
            ' Port 8182 keeps this process apart from the shared service on 81, and the Using
            ' kills it and deletes its folder at the end.
            Dim remote As mediacontrol.wmremote.WMPControllerService = interactive.Proxy
            remote.Timeout = 10000
            Assert.Equal("1.42", remote.GetVersion(""))
            ' A video opens the playback window, and stopping it closes the window again.
            remote.PlayerPlayV2("All Video", "", "Harbour Walk")
            ' Across these tests, status 3 follows a play, 2 a pause and 1 a stop.
            Assert.Equal(3, remote.GetPlayerStatus())
            ' MediaImage returns base64 text, so a non-empty answer means some image came back
            ' while a video plays.
            Assert.False(String.IsNullOrEmpty(remote.MediaImage(8, 8)))
            remote.PlayerStop()
            Assert.Equal(1, remote.GetPlayerStatus())
            ' The process must still be alive after the window has opened and closed.
            Assert.True(interactive.Running)
        End Using
    End Sub

    <Fact>
    Public Sub DebugOnWritesTheLog()
        ' Interactive, the tray's controller and the remote one share the log.
        Using debugging As New ServiceProcess(8181, True, debug:=True)
            Assert.Equal("1.42", debugging.Proxy.GetVersion(""))
            debugging.Proxy.GetCurrentTrackName("Artist")
            Dim log As String
            ' The file is opened with FileShare.ReadWrite because the running service may still
            ' hold debug.txt open for writing.
            Using reader As New StreamReader(New FileStream(Path.Combine(debugging.Folder, "debug.txt"), FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
                log = reader.ReadToEnd()
            End Using
            ' The first entry is expected from startup and the second from the GetCurrentTrackName
            ' call just made.
            Assert.Contains("Player Version", log)
            Assert.Contains("GetCurrentTrackName()", log)
        End Using
    End Sub

    <Fact>
    Public Sub ListsEveryMediaType()
        ' Each V2 list starts with All, except videos, which lists titles directly, and an empty
        ' type, which returns the single [Empty] marker.
        Assert.Equal({"All", "Anna Reed", "The Lanterns"}, player.GetMediaListV2("Artist"))
        Assert.Equal({"All", "Open Fields", "Night Drive"}, player.GetMediaListV2("Album"))
        Assert.Equal({"All", "Folk", "Rock"}, player.GetMediaListV2("Genre"))
        Assert.Equal({"All", "Favourites"}, player.GetMediaListV2("My Playlists"))
        Assert.Equal({"All", "Rock Tracks"}, player.GetMediaListV2("Auto Playlists"))
        Assert.Equal({"Harbour Walk"}, player.GetMediaListV2("All Video"))
        Assert.Equal({"[Empty]"}, player.GetMediaListV2("Podcasts"))
        ' The older call takes plural type names. Its Boolean adds the auto playlists, so True
        ' gives the manual and auto playlists together.
        Assert.Equal({"All", "Favourites"}, player.GetMediaList("PlayLists", False))
        Assert.Equal({"All", "Favourites", "Rock Tracks"}, player.GetMediaList("PlayLists", True))
        Assert.Equal({"All", "Anna Reed", "The Lanterns"}, player.GetMediaList("Artists", False))
        Assert.Equal({"All", "Open Fields", "Night Drive"}, player.GetMediaList("Albums", False))
        Assert.Equal({"All", "Folk", "Rock"}, player.GetMediaList("Genres", False))
        Assert.Equal({"Harbour Walk"}, player.GetMediaList("Videos", False))
    End Sub

    <Fact>
    Public Sub ListsTheItemsOfEachList()
        Assert.Equal({"River Song", "Northbound"}, player.GetMediaItems("PlayList", "Favourites", ""))
        Assert.Equal({"Morning Light", "River Song"}, player.GetMediaItems("Artist", "Anna Reed", ""))
        Assert.Equal({"Northbound", "Static"}, player.GetMediaItems("Album", "Night Drive", ""))
        ' The third argument narrows an album to one artist: the album's own artist gives the same
        ' two items, and another artist gives [Empty].
        Assert.Equal({"Northbound", "Static"}, player.GetMediaItems("Album", "Night Drive", "The Lanterns"))
        Assert.Equal({"[Empty]"}, player.GetMediaItems("Album", "Night Drive", "Anna Reed"))
        Assert.Equal({"Night Drive"}, player.GetMediaItems("ArtistAlbum", "The Lanterns", ""))
        Assert.Equal({"Morning Light", "River Song"}, player.GetMediaItems("Genre", "Folk", ""))
        Assert.Equal({"Harbour Walk"}, player.GetMediaItems("Videos", "Harbour Walk", ""))
        ' All is not a name but spans every track of the genre lists, which is 5 items in the
        ' example library.
        Assert.Equal(5, player.GetMediaItems("Genre", "All", "").Length)
        ' An unknown genre yields [Empty] rather than an error.
        Assert.Equal({"[Empty]"}, player.GetMediaItems("Genre", "Jazz", ""))
    End Sub

    <Fact>
    Public Sub PlaysByTypeListAndItem()
        player.PlayerPlayV2("Artist", "The Lanterns", "Static")
        Assert.Equal(3, player.GetPlayerStatus())
        ' An empty argument gives the bare title, and Artist gives artist, " - ", then title.
        Assert.Equal("Static", player.GetCurrentTrackName(""))
        Assert.Equal("The Lanterns - Static", player.GetCurrentTrackName("Artist"))
        ' The current playlist takes the name of the list played, and its items are that list's
        ' tracks in order.
        Assert.Equal("The Lanterns", player.GetCurrentPlayList())
        Assert.Equal({"Northbound", "Static"}, player.GetCurrentPlayListItems())

        ' An empty item name starts the list at its first track.
        player.PlayerPlay("Albums", "Open Fields", "")
        Assert.Equal("Morning Light", player.GetCurrentTrackName(""))
        player.PlayerPlayV2("My Playlists", "Favourites", "Northbound")
        Assert.Equal("Northbound", player.GetCurrentTrackName(""))
        player.PlayerPlay("PlayLists", "Rock Tracks", "Static")
        Assert.Equal("Static", player.GetCurrentTrackName(""))
    End Sub

    <Fact>
    Public Sub TransportControlsChangeTheState()
        player.PlayerPlayV2("Album", "Night Drive", "")
        Assert.Equal("Northbound", player.GetCurrentTrackName(""))
        player.PlayerPause()
        Assert.Equal(2, player.GetPlayerStatus())
        ' While paused, the current-playlist calls report [None] and [Empty] instead of the paused
        ' list.
        Assert.Equal("[None]", player.GetCurrentPlayList())
        Assert.Equal({"[Empty]"}, player.GetCurrentPlayListItems())
        player.PlayerResume()
        Assert.Equal(3, player.GetPlayerStatus())
        player.PlayerNext()
        Assert.Equal("Static", player.GetCurrentTrackName(""))
        player.PlayerStop()
        Assert.Equal(1, player.GetPlayerStatus())
        ' Stop also resets the position to 0.
        Assert.Equal(0, player.GetCurrentTrackTime())
    End Sub

    <Fact>
    Public Sub PreviousRestartsTheTrackAfterFiveSeconds()
        player.PlayerPlayV2("Album", "Night Drive", "Static")
        player.SetCurrentTrackTime(30)
        ' The 0 to 2 seconds of slack allow for play time between the set and the read.
        Assert.InRange(player.GetCurrentTrackTime(), 30, 32)
        ' At about 30 seconds, Previous restarts the same track. Right after, at 0 to 2 seconds,
        ' it moves back to the album's preceding track.
        player.PlayerPrevious()
        Assert.Equal("Static", player.GetCurrentTrackName(""))
        Assert.InRange(player.GetCurrentTrackTime(), 0, 2)
        player.PlayerPrevious()
        Assert.Equal("Northbound", player.GetCurrentTrackName(""))
    End Sub

    <Fact>
    Public Sub PlaysAnUrl()
        ' A library path reports its artist and title, while a file outside the library reports
        ' its file name without the extension.
        player.PlayerPlayURL("C:\Music\Anna Reed\Open Fields\01 Morning Light.mp3")
        Assert.Equal("Anna Reed - Morning Light", player.GetCurrentTrackName("Artist"))
        player.PlayerPlayURL("C:\Downloads\Fresh Tune.mp3")
        Assert.Equal("Fresh Tune", player.GetCurrentTrackName(""))
        Assert.Equal(3, player.GetPlayerStatus())
    End Sub

    <Fact>
    Public Sub ReportsLengthAndSeeksWithinTheTrack()
        player.PlayerPlayV2("Album", "Night Drive", "Static")
        ' The length uses the same seconds as the position calls.
        Assert.Equal(198, player.GetCurrentTrackLength())
        player.SetCurrentTrackTime(120)
        Thread.Sleep(1500)
        ' After a seek to 120 and 1.5 seconds of play, 121 to 123 shows both that the seek took
        ' effect and that playback continued.
        Assert.InRange(player.GetCurrentTrackTime(), 121, 123)
    End Sub

    <Fact>
    Public Sub VolumeChangesOnlyWithinZeroTo100()
        player.ChangeVol(40)
        Assert.Equal(40, player.GetCurrentVol())
        ' Both 101 and -1 are ignored and leave 40 in place, while 0 and 100 are accepted as the
        ' edges.
        player.ChangeVol(101)
        player.ChangeVol(-1)
        Assert.Equal(40, player.GetCurrentVol())
        player.ChangeVol(100)
        Assert.Equal(100, player.GetCurrentVol())
        player.ChangeVol(0)
        Assert.Equal(0, player.GetCurrentVol())
    End Sub

    <Fact>
    Public Sub MuteTogglesAndShuffleIsSet()
        Dim muted As Boolean = player.GetPlayerMute()
        ' PlayerMute(True) toggles rather than sets, so the test reads the starting state and
        ' expects it flipped, then restored, by two identical calls.
        player.PlayerMute(True)
        Assert.Equal(Not muted, player.GetPlayerMute())
        player.PlayerMute(True)
        Assert.Equal(muted, player.GetPlayerMute())
        ' Unlike mute, shuffle takes the value to set.
        player.PlayerShuffle(True)
        Assert.True(player.GetPlayerShuffleStatus())
        player.PlayerShuffle(False)
        Assert.False(player.GetPlayerShuffleStatus())
    End Sub

    <Fact>
    Public Sub MediaImageSendsFolderJpgElseNothingJpg()
        player.PlayerPlayURL("C:\Music\The Lanterns\Night Drive\02 Static.mp3")
        ' With no folder.jpg beside the track, the centre of the fallback image is expected to be
        ' the dark gray with red 32.
        Assert.Equal(Color.FromArgb(32, 32, 32).R, Picture(40, 30).R, 8)
        ' The service looks beside the media file; a Windows path is one file name here.
        Using folderJpg As New Bitmap(8, 8)
            Graphics.FromImage(folderJpg).Clear(Color.Red)
            ' On this platform the Windows path is not rooted, so Path.Combine keeps the service
            ' folder in front. The image is red, so the next MediaImage call shows whether it was
            ' read.
            folderJpg.Save(Path.Combine(service.Folder, "C:\Music\The Lanterns\Night Drive\\folder.jpg"), Imaging.ImageFormat.Jpeg)
        End Using
        Dim pixel As Color = Picture(40, 30)
        ' JPEG compression shifts exact values, so red is only checked to be above 200, with green
        ' below 60.
        Assert.True(pixel.R > 200 AndAlso pixel.G < 60, pixel.ToString())
    End Sub

    ''' <summary>
    ''' This decodes the service's base64 image, checks that it was scaled to the requested size,
    ''' and returns its centre pixel. For 40 by 30, that is pixel (20, 15).
    ''' </summary>
    Private Function Picture(ByVal width As Integer, ByVal height As Integer) As Color
        Using image As New Bitmap(New MemoryStream(Convert.FromBase64String(player.MediaImage(width, height))))
            Assert.Equal(New Size(width, height), image.Size)
            Return image.GetPixel(width \ 2, height \ 2)
        End Using
    End Function
End Class
