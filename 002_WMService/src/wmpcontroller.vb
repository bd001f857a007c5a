Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Imaging
''' <summary>
''' Drives one Windows Media Player control that all instances share, and exposes library browsing,
''' playback, volume, shuffle, mute and cover art as plain string, integer and Boolean results. Most
''' public members catch failures and log them through WriteDebug instead of raising them, so a
''' caller sees Nothing, zero or False rather than an exception.
''' </summary>
Public Class WMPController
    Inherits MarshalByRefObject

    ''' <summary>
    ''' GetVersion joins this and BuildNumber into a dotted string, here "1.42".
    ''' </summary>
    Public Const MajorVersion As String = "1"
    Public Const BuildNumber As String = "42"

    ''' <summary>
    ''' Read once, when the type is first used. A missing key yields Nothing, which Visual Basic
    ''' treats as equal to "", so the test short-circuits to False. Any other value goes through
    ''' CBool, so "True" or "1" turns logging on.
    ''' </summary>
    Public Shared bolDebug As Boolean = System.Configuration.ConfigurationSettings.AppSettings("debug") <> "" AndAlso CBool(System.Configuration.ConfigurationSettings.AppSettings("debug"))

    ''' <summary>
    ''' Decides how the constructor gets the player. True hosts it on the hidden playback form so
    ''' video can be shown; False creates a bare control. The field is shared, so it also governs
    ''' the window checks in GetPlayerStatus and PlayerPlayV2 for every instance.
    ''' </summary>
    Public Shared bolInteractive As Boolean = True

    ''' <summary>
    ''' Shared log writer. The first instance constructed with debugging on opens it, and only
    ''' WriteDebug writes to it.
    ''' </summary>
    Public Shared sr As StreamWriter
    'Define a handler so the class doesn't try to renew lease
    Public Overrides Function InitializeLifetimeService() As Object
        Return Nothing
    End Function

    ''' <summary>
    ''' Shared by all instances. Each constructor call rebinds it, so every method acts on whichever
    ''' player was bound last.
    ''' </summary>
    Public Shared objPlayer As AxMicrosoft.MediaPlayer.Interop.AxWindowsMediaPlayer
    ''' <summary>
    ''' Created during type initialization on whatever thread first touches the class, which is why
    ''' ShowPlayback marshals visibility changes back to that thread.
    ''' </summary>
    Public Shared frmMediaPlayback As frmMediaPlayback = New frmMediaPlayback

    ''' <summary>
    ''' Prepares the shared log and player. The log file is created only once, because later
    ''' constructions find sr already set. With debugging on, "debug.txt" is created in the working
    ''' directory and any earlier content is replaced.
    ''' </summary>
    Public Sub New()
        If bolDebug And sr Is Nothing Then
            sr = File.CreateText("debug.txt")
        End If
        If bolInteractive = False Then
            ' Non-interactive mode creates a standalone control that is not placed on the playback
            ' form.
            objPlayer = New AxMicrosoft.MediaPlayer.Interop.AxWindowsMediaPlayer
        Else
            ' Interactive mode keeps the form hidden and borrows its embedded player. "invisible"
            ' hides the player's own controls until a video request in PlayerPlayV2 switches
            ' uiMode to "none" and shows the form.
            frmMediaPlayback.Visible = False
            objPlayer = frmMediaPlayback.AxWindowsMediaPlayer1
            objPlayer.uiMode = "invisible"
        End If
        If bolDebug Then
            WriteDebug("Player Version " & objPlayer.versionInfo, "New")
        End If

    End Sub

    'Convert an Arraylist to String List to outout to Web service.
    Private Function ToStringArray(ByRef List As ArrayList) As String()
        Dim intIndex As Integer
        ' With zero items, List.Count - 1 is -1, which declares a zero-length array rather than
        ' failing.
        Dim ArrayTemp(List.Count - 1) As String
        Dim item As String

        For Each item In List
            ArrayTemp(intIndex) = item
            intIndex += 1
        Next

        ' intIndex counts the copied items, so zero here means the input was empty.
        If intIndex = 0 Then
            Dim sEmptyArray(0) As String
            sEmptyArray(0) = "[Empty]"
            ArrayTemp = sEmptyArray
        End If

        ToStringArray = ArrayTemp

        Exit Function
    End Function

    'Provided a media type, output a list of matching names.
    Public Function GetMediaListV2(ByVal MediaType As String) As String()
        Dim ArrayTemp As ArrayList = New ArrayList
        Dim mySongList As Microsoft.MediaPlayer.Interop.IWMPPlaylist
        Dim myPlaylists As Microsoft.MediaPlayer.Interop.IWMPPlaylistArray
        Dim myCollection As Microsoft.MediaPlayer.Interop.IWMPStringCollection
        Dim i As Integer

        Select Case MediaType
            Case "My Playlists"
                WriteDebug("Getting PlayLists", "GetMediaList()")
                Try
                    ' getAll returns every playlist, ordinary and auto alike; the loop below
                    ' separates them by the PlaylistType attribute.
                    myPlaylists = objPlayer.playlistCollection.getAll
                Catch
                    WriteDebug("WMPController.objPlayer.playlistCollection.getAll failed", "GetMediaList()")
                End Try
                ArrayTemp.Add("All")
                For i = 0 To myPlaylists.count - 1
                    Try
                        mySongList = myPlaylists.Item(i)
                        ' Keeps only playlists whose PlaylistType is not "Auto". The next case
                        ' keeps the opposite set, so between them each readable playlist lands in
                        ' exactly one list.
                        If mySongList.getItemInfo("PlaylistType") <> "Auto" Then
                            ArrayTemp.Add(mySongList.name)
                        End If
                        WriteDebug("Added PlayList" & mySongList.name, "GetMediaList()")
                    Catch
                        WriteDebug("Corrupt PlayList (" & i & ") detected", "GetMediaList()")
                    End Try
                Next
            Case "Auto Playlists"
                WriteDebug("Getting PlayLists", "GetMediaList()")
                Try
                    myPlaylists = objPlayer.playlistCollection.getAll
                Catch
                    WriteDebug("WMPController.objPlayer.playlistCollection.getAll failed", "GetMediaList()")
                End Try
                ArrayTemp.Add("All")
                For i = 0 To myPlaylists.count - 1
                    Try
                        mySongList = myPlaylists.Item(i)
                        ' The inverse of the filter in "My Playlists": only playlists marked
                        ' "Auto" are kept.
                        If mySongList.getItemInfo("PlaylistType") = "Auto" Then
                            ArrayTemp.Add(mySongList.name)
                        End If
                        WriteDebug("Added PlayList" & mySongList.name, "GetMediaList()")
                    Catch
                        WriteDebug("Corrupt PlayList (" & i & ") detected", "GetMediaList()")
                    End Try
                Next
            Case "Artist"
                ' Lists the Artist values across audio items. Unlike the playlist cases, this
                ' branch has no Try, so a failure here propagates to the caller.
                myCollection = objPlayer.mediaCollection.getAttributeStringCollection("Artist", "audio")
                ArrayTemp.Add("All")
                For i = 0 To myCollection.count - 1
                    ArrayTemp.Add(myCollection.Item(i))
                Next
            Case "Album"
                myCollection = objPlayer.mediaCollection.getAttributeStringCollection("Album", "audio")
                ArrayTemp.Add("All")
                For i = 0 To myCollection.count - 1
                    ArrayTemp.Add(myCollection.Item(i))
                Next
            Case "Genre"
                myCollection = objPlayer.mediaCollection.getAttributeStringCollection("Genre", "audio")
                ArrayTemp.Add("All")
                For i = 0 To myCollection.count - 1
                    ArrayTemp.Add(myCollection.Item(i))
                Next
            Case "All Video"
                ' Videos are listed by track name rather than by a grouping value, and no "All"
                ' entry is added.
                mySongList = objPlayer.mediaCollection.getByAttribute("MediaType", "Video")
                For i = 0 To mySongList.count - 1
                    Try
                        ArrayTemp.Add(mySongList.Item(i).name)
                        WriteDebug("Added PlayList" + mySongList.Item(i).name, "GetMediaList()")
                    Catch
                        WriteDebug("Corrupt Video (" & i & ") detected", "GetMediaList()")
                    End Try
                Next
            Case Else
        End Select

        ' Every case, including Case Else, reaches this conversion, so the caller always gets an
        ' array.
        GetMediaListV2 = ToStringArray(ArrayTemp)

        Exit Function

    End Function

    'Provided a media type, output a list of matching names.
    Public Function GetMediaList(ByVal MediaType As String, ByVal AutoOn As Boolean) As String()
        Dim ArrayTemp As ArrayList = New ArrayList
        Dim mySongList As Microsoft.MediaPlayer.Interop.IWMPPlaylist
        Dim myPlaylists As Microsoft.MediaPlayer.Interop.IWMPPlaylistArray
        Dim myCollection As Microsoft.MediaPlayer.Interop.IWMPStringCollection
        Dim i As Integer

        Select Case MediaType
            Case "PlayLists"
                WriteDebug("Getting PlayLists", "GetMediaList()")
                Try
                    myPlaylists = objPlayer.playlistCollection.getAll
                Catch
                    WriteDebug("WMPController.objPlayer.playlistCollection.getAll failed", "GetMediaList()")
                End Try
                ArrayTemp.Add("All")
                For i = 0 To myPlaylists.count - 1
                    Try
                        mySongList = myPlaylists.Item(i)
                        ' With AutoOn True every playlist is listed; with False, those whose
                        ' PlaylistType is "Auto" are left out.
                        If AutoOn = True Then
                            ArrayTemp.Add(mySongList.name)
                        Else
                            If Not mySongList.getItemInfo("PlaylistType") = "Auto" Then
                                ArrayTemp.Add(mySongList.name)
                            End If
                        End If
                        WriteDebug("Added PlayList" & mySongList.name, "GetMediaList()")
                    Catch
                        WriteDebug("Corrupt PlayList (" & i & ") detected", "GetMediaList()")
                    End Try
                Next
            Case "Artists"
                myCollection = objPlayer.mediaCollection.getAttributeStringCollection("Artist", "audio")
                ArrayTemp.Add("All")
                For i = 0 To myCollection.count - 1
                    ArrayTemp.Add(myCollection.Item(i))
                Next
            Case "Albums"
                myCollection = objPlayer.mediaCollection.getAttributeStringCollection("Album", "audio")
                ArrayTemp.Add("All")
                For i = 0 To myCollection.count - 1
                    ArrayTemp.Add(myCollection.Item(i))
                Next
            Case "Genres"
                myCollection = objPlayer.mediaCollection.getAttributeStringCollection("Genre", "audio")
                ArrayTemp.Add("All")
                For i = 0 To myCollection.count - 1
                    ArrayTemp.Add(myCollection.Item(i))
                Next
            Case "Videos"
                mySongList = objPlayer.mediaCollection.getByAttribute("MediaType", "Video")
                For i = 0 To mySongList.count - 1
                    Try
                        ArrayTemp.Add(mySongList.Item(i).name)
                        WriteDebug("Added PlayList" & mySongList.Item(i).name, "GetMediaList()")
                    Catch
                        WriteDebug("Corrupt Video (" & i & ") detected", "GetMediaList()")
                    End Try
                Next
            Case Else
        End Select

        GetMediaList = ToStringArray(ArrayTemp)

        Exit Function

    End Function


    'Obtain the current playlist name if the player is playing
    Public Function GetCurrentPlayList() As String

        On Error GoTo LocalErrorHandler


        If objPlayer.playState = Microsoft.MediaPlayer.Interop.WMPPlayState.wmppsPlaying Then
            Dim objTemp As Microsoft.MediaPlayer.Interop.IWMPPlaylist = objPlayer.currentPlaylist
            GetCurrentPlayList = objTemp.name
        Else
            GetCurrentPlayList = "[None]"
        End If

        Exit Function

LocalErrorHandler:
        WriteDebug("Error", "GetCurrentPlayList()")

    End Function

    'Obtain array of items in current list
    Public Function GetCurrentPlayListItems() As String()

        On Error GoTo LocalErrorHandler

        Dim Index As Integer
        Dim ArrayTemp As ArrayList = New ArrayList

        If objPlayer.playState = Microsoft.MediaPlayer.Interop.WMPPlayState.wmppsPlaying Then
            Dim objTempList As Microsoft.MediaPlayer.Interop.IWMPPlaylist = objPlayer.currentPlaylist
            Dim objTemp As Microsoft.MediaPlayer.Interop.IWMPMedia
            For Index = 0 To objTempList.count - 1
                objTemp = objTempList.Item(Index)
                ArrayTemp.Add(objTemp.name)
            Next
        End If

        GetCurrentPlayListItems = ToStringArray(ArrayTemp)

        Exit Function

LocalErrorHandler:
        WriteDebug("Error", "GetCurrentPlayListItems()")

    End Function

    'Obtain array of items for use in menu, media specific.
    Public Function GetMediaItems(ByVal MediaType As String, ByVal MediaList As String, ByVal MediaScope As String) As String()

        On Error GoTo LocalErrorHandler


        Dim Index As Integer
        Dim ArrayTemp As ArrayList = New ArrayList

        Dim objTemp As Microsoft.MediaPlayer.Interop.IWMPMedia
        Dim objTempList As Microsoft.MediaPlayer.Interop.IWMPPlaylist
        Dim objTempLists As Microsoft.MediaPlayer.Interop.IWMPPlaylistArray
        If MediaList = "All" Then
            objTempList = objPlayer.mediaCollection.getAll
            For Index = 0 To objTempList.count - 1
                objTemp = objTempList.Item(Index)
                ArrayTemp.Add(objTemp.name)
            Next
        Else
            Select Case MediaType
                Case "PlayList"
                    ' getByName can match several playlists with the same name; only the first
                    ' match is listed.
                    objTempLists = objPlayer.playlistCollection.getByName(MediaList)
                    If Not (objTempLists Is Nothing) Then
                        objTempList = objTempLists.Item(0)
                        For Index = 0 To objTempList.count - 1
                            objTemp = objTempList.Item(Index)
                            ArrayTemp.Add(objTemp.name)
                        Next
                    End If
                Case "Artist"
                    objTempList = objPlayer.mediaCollection.getByAttribute("Artist", MediaList)
                    If Not (objTempList Is Nothing) Then
                        For Index = 0 To objTempList.count - 1
                            objTemp = objTempList.Item(Index)
                            ArrayTemp.Add(objTemp.name)
                        Next
                    End If
                Case "Album"
                    ' getByAlbum matches on the album title alone, which is why MediaScope can
                    ' narrow the result by artist below.
                    objTempList = objPlayer.mediaCollection.getByAlbum(MediaList)
                    If Not (objTempList Is Nothing) Then
                        For Index = 0 To objTempList.count - 1
                            objTemp = objTempList.Item(Index)
                            ' A non-empty MediaScope keeps only tracks whose Artist equals it, so
                            ' albums of the same title by different artists can be told apart.
                            If MediaScope <> "" Then
                                If objTemp.getItemInfo("Artist") = MediaScope Then
                                    ArrayTemp.Add(objTemp.name)
                                End If
                            Else
                                ArrayTemp.Add(objTemp.name)
                            End If
                        Next
                    End If
                ' Returns album names rather than tracks. Each track's Album is added once, so
                ' tracks on albums A, A and B produce {A, B}.
                Case "ArtistAlbum"
                    objTempList = objPlayer.mediaCollection.getByAttribute("Artist", MediaList)
                    If Not (objTempList Is Nothing) Then
                        For Index = 0 To objTempList.count - 1
                            objTemp = objTempList.Item(Index)
                            If Not ArrayTemp.Contains(objTemp.getItemInfo("Album")) Then
                                ArrayTemp.Add(objTemp.getItemInfo("Album"))
                            End If
                        Next
                    End If
                Case "Genre"
                    objTempList = objPlayer.mediaCollection.getByAttribute("Genre", MediaList)
                    If Not (objTempList Is Nothing) Then
                        For Index = 0 To objTempList.count - 1
                            objTemp = objTempList.Item(Index)
                            ArrayTemp.Add(objTemp.name)
                        Next
                    End If
                ' MediaList plays no part in matching here; every video item is listed.
                Case "Videos"
                    objTempList = objPlayer.mediaCollection.getByAttribute("MediaType", "Video")
                    If Not (objTempList Is Nothing) Then
                        For Index = 0 To objTempList.count - 1
                            objTemp = objTempList.Item(Index)
                            ArrayTemp.Add(objTemp.name)
                        Next
                    End If
            End Select
        End If

        GetMediaItems = ToStringArray(ArrayTemp)

        Exit Function

LocalErrorHandler:
        WriteDebug("Error", "GetMediaItems()")

    End Function


    'Input "Artist" and the artist and track will be returned, otherwise just the track.
    Public Function GetCurrentTrackName(ByVal strInclude As String) As String
        On Error GoTo LocalErrorHandler

        If strInclude = "Artist" Then
            WriteDebug("Calling WMPController.objPlayer.currentMedia.getItemInfo('Artist') and WMPController.objPlayer.currentMedia.name", "GetCurrentTrackName()")
            GetCurrentTrackName = objPlayer.currentMedia.getItemInfo("Artist") & " - " & objPlayer.currentMedia.name
            WriteDebug("GetCurrentTrackName returned - " & GetCurrentTrackName, "GetCurrentTrackName()")
        Else
            WriteDebug("Calling WMPController.objPlayer.currentMedia.name()", "GetCurrentTrackName()")
            GetCurrentTrackName = objPlayer.currentMedia.name
            WriteDebug("GetCurrentTrackName returned " & GetCurrentTrackName, "GetCurrentTrackName()")
        End If
        Exit Function

LocalErrorHandler:
        WriteDebug("Error", "GetCurrentTrackName()")
    End Function


    'Obtain the numeric play state of the player.
    Public Function GetPlayerStatus() As Integer
        On Error GoTo LocalErrorHandler

        If Not objPlayer Is Nothing Then
            'See if Player object is defined.
            WriteDebug("Calling WMPController.objPlayer.playState", "GetPlayerStaus()")
            ' The result is assigned before the window checks, so a failure in those checks still
            ' returns the state already read.
            GetPlayerStatus = CInt(objPlayer.playState)
            If bolInteractive = True Then
                ' In the WMPPlayState enumeration, the values below wmppsPaused are undefined and
                ' stopped. The window is therefore hidden when nothing is playing or when the
                ' player reports ready.
                If GetPlayerStatus < Microsoft.MediaPlayer.Interop.WMPPlayState.wmppsPaused Or GetPlayerStatus = Microsoft.MediaPlayer.Interop.WMPPlayState.wmppsReady Then
                    If frmMediaPlayback.Visible = True Then
                        ShowPlayback(False)
                    End If
                End If

                ' Only video shows the window, and only in states above wmppsStopped. Those
                ' include paused and buffering as well as playing.
                If objPlayer.currentMedia.getItemInfo("MediaType") = "video" Then
                    If GetPlayerStatus > Microsoft.MediaPlayer.Interop.WMPPlayState.wmppsStopped Then
                        If frmMediaPlayback.Visible = False Then
                            ShowPlayback(True)
                        End If
                    End If
                End If
            End If
            WriteDebug("WMPController.objPlayer.playState returned " & Str(GetPlayerStatus), "GetPlayerStatus()")
        End If
        Exit Function

LocalErrorHandler:
        WriteDebug("Error", "GetPlayerStatus()")
    End Function


    ''' <summary>
    ''' Reads the player's Shuffle mode. Returns False when there is no player or the read fails.
    ''' </summary>
    Public Function GetPlayerShuffleStatus() As Boolean
        On Error GoTo LocalErrorHandler
        If Not objPlayer Is Nothing Then
            GetPlayerShuffleStatus = objPlayer.settings.getMode("Shuffle")
        End If
        Exit Function

LocalErrorHandler:
        WriteDebug("Error", "GetPlayerShuffleStatus()")
    End Function

    ''' <summary>
    ''' duration is a Double in seconds, and CInt rounds it, so 215.4 seconds becomes 215. With no
    ''' current media, the handler returns 0.
    ''' </summary>
    Public Function GetCurrentTrackLength() As Integer
        On Error GoTo LocalErrorHandler

        WriteDebug("Calling WMPController.objPlayer.currentMedia.duration", "GetCurrentTrackLength()")
        GetCurrentTrackLength = CInt(objPlayer.currentMedia.duration)
        WriteDebug("WMPController.objPlayer.currentMedia.duration returned " & CStr(GetCurrentTrackLength), "GetCurrentTrackLength()")
        Exit Function

LocalErrorHandler:
        GetCurrentTrackLength = 0
        WriteDebug("Error", "GetCurrentTrackLength()")
    End Function

    'Return the time of the song in seconds
    Public Function GetCurrentTrackTime() As Integer
        On Error GoTo LocalErrorHandler

        WriteDebug("Checking player state via WMPController.objPlayer.playState", "GetCurrentTrackTime()")
        If objPlayer.playState = Microsoft.MediaPlayer.Interop.WMPPlayState.wmppsPlaying Then
            WriteDebug("Calling WMPController.objPlayer.controls.currentPosition", "GetCurrentTrackTime()")
            GetCurrentTrackTime = CInt(objPlayer.Ctlcontrols.currentPosition)
            WriteDebug("WMPController.objPlayer.controls.currentPosition returned " & CStr(GetCurrentTrackTime), "GetCurrentTrackTime()")
        End If
        Exit Function

LocalErrorHandler:
        WriteDebug("Error", "GetCurrentTrackTime()")
    End Function

    'Set current position of song in seconds (no ff or rew yet)
    Public Function SetCurrentTrackTime(ByVal intTrackTime As Integer)
        On Error GoTo LocalErrorHandler

        If objPlayer.playState = Microsoft.MediaPlayer.Interop.WMPPlayState.wmppsPlaying Then
            objPlayer.Ctlcontrols.currentPosition = intTrackTime
        End If

        Exit Function

LocalErrorHandler:
        WriteDebug("Error", "SetCurrentTrackTime()")
    End Function


    Public Function ChangeVol(ByVal intVolume As Integer)

        On Error GoTo LocalErrorHandler

        If Not objPlayer Is Nothing Then
            ' The range check is inclusive: 0 and 100 are applied, while -1 or 150 are ignored
            ' with no log entry.
            If intVolume >= 0 And intVolume <= 100 Then
                objPlayer.settings.volume = intVolume
            End If
        End If

        Exit Function

LocalErrorHandler:
        WriteDebug("Error", "ChangeVol()")
    End Function

    ''' <summary>
    ''' Returns 0 when there is no player or the read fails.
    ''' </summary>
    Public Function GetCurrentVol() As Integer
        On Error GoTo LocalErrorHandler

        If Not objPlayer Is Nothing Then
            GetCurrentVol = objPlayer.settings.volume
        End If

        Exit Function

LocalErrorHandler:
        WriteDebug("Error", "GetCurrentVol()")
    End Function

    Public Function PlayerStop()

        On Error GoTo LocalErrorHandler

        If Not objPlayer Is Nothing Then
            objPlayer.Ctlcontrols.stop()
        End If

        Exit Function

LocalErrorHandler:
        WriteDebug("Error", "PlayerStop()")
    End Function

    Public Function PlayerPause()

        On Error GoTo LocalErrorHandler

        If Not objPlayer Is Nothing Then
            objPlayer.Ctlcontrols.pause()
        End If

        Exit Function

LocalErrorHandler:
        WriteDebug("Error", "PlayerPause()")
    End Function

    Public Function PlayerResume()

        On Error GoTo LocalErrorHandler

        If Not objPlayer Is Nothing Then
            objPlayer.Ctlcontrols.play()
        End If

        Exit Function

LocalErrorHandler:
        WriteDebug("Error", "PlayerResume()")
    End Function

    Public Function PlayerNext()

        On Error GoTo LocalErrorHandler

        If Not objPlayer Is Nothing Then
            objPlayer.Ctlcontrols.next()
        End If

        Exit Function

LocalErrorHandler:
        WriteDebug("Error", "PlayerNext()")
    End Function


    ''' <summary>
    ''' Behaves like a typical previous button. More than 5 seconds into a track, it rewinds to the
    ''' start; otherwise it moves to the previous item. At 12 seconds the track restarts, and at 3
    ''' seconds the previous track plays.
    ''' </summary>
    Public Function PlayerPrevious()
        Dim intTempCurrent As Integer
        Dim intRebase As Integer

        On Error GoTo LocalErrorHandler
        intRebase = 0
        If Not objPlayer Is Nothing Then
            ' CInt rounds the position, so 5.4 seconds counts as 5 and moves back a track, while
            ' 5.6 counts as 6 and restarts the track.
            intTempCurrent = CInt(objPlayer.Ctlcontrols.currentPosition)
            If intTempCurrent > 5 Then
                objPlayer.Ctlcontrols.currentPosition = intRebase
            Else
                objPlayer.Ctlcontrols.previous()
            End If
        End If

        Exit Function

LocalErrorHandler:
        WriteDebug("Error", "PlayerPrevious()")

    End Function


    'Provided a type and name play
    Public Function PlayerPlayV2(ByVal MediaType As String, ByVal MediaList As String, ByVal MediaItem As String)

        On Error GoTo LocalErrorHandler
        Dim objTempList As Microsoft.MediaPlayer.Interop.IWMPPlaylist
        Dim objTempLists As Microsoft.MediaPlayer.Interop.IWMPPlaylistArray
        Dim objTempItem As Microsoft.MediaPlayer.Interop.IWMPMedia

        Dim Index As Integer

        If Not objPlayer Is Nothing Then
            If MediaList = "All" Then
                WriteDebug("Playing Playlist - All", "PlayerPlay()")
                objTempList = objPlayer.mediaCollection.getAll
            Else
                Select Case MediaType
                    Case "My Playlists"
                        WriteDebug("Playing PlayList " & MediaList, "PlayerPlay()")
                        ' Only the first playlist carrying the given name is used.
                        objTempLists = objPlayer.playlistCollection.getByName(MediaList)
                        If Not (objTempLists Is Nothing) Then
                            objTempList = objTempLists.Item(0)
                        End If
                    Case "Auto Playlists"
                        WriteDebug("Playing PlayList " & MediaList, "PlayerPlay()")
                        objTempLists = objPlayer.playlistCollection.getByName(MediaList)
                        If Not (objTempLists Is Nothing) Then
                            objTempList = objTempLists.Item(0)
                        End If
                    Case "Artist"
                        WriteDebug("Playing Artist " & MediaList, "PlayerPlay()")
                        objTempList = objPlayer.mediaCollection.getByAttribute("Artist", MediaList)
                    Case "Album"
                        WriteDebug("Playing Album " & MediaList, "PlayerPlay()")
                        objTempList = objPlayer.mediaCollection.getByAlbum(MediaList)
                    Case "Genre"
                        WriteDebug("Playing Genre " & MediaList, "PlayerPlay()")
                        objTempList = objPlayer.mediaCollection.getByAttribute("Genre", MediaList)
                    Case "All Video"
                        WriteDebug("Playing Video " & MediaList, "PlayerPlay()")
                        ' Video is the only case that makes the playback window visible and
                        ' replaces the "invisible" UI mode with "none". It does so before the list
                        ' is loaded.
                        If bolInteractive = True Then
                            objPlayer.uiMode = "none"
                            ShowPlayback(True)
                        End If
                        objTempList = objPlayer.mediaCollection.getByAttribute("MediaType", "video")
                End Select
            End If
            If Not (objTempList Is Nothing) Then
                WriteDebug("Starting Play with WMPController.objPlayer.currentPlaylist", "PlayerPlay()")
                ' The list is handed to the player before the item search, so playItem below
                ' selects within the list just loaded.
                objPlayer.currentPlaylist = objTempList
                If MediaItem <> "" Then
                    ' If nothing matches, the For loop ends with Index equal to count, and the
                    ' test below relies on that to tell a found item from none. With three entries
                    ' and a match at 1, Index is 1 and that item plays. With no match, Index is 3
                    ' and only the list assignment takes effect.
                    For Index = 0 To objTempList.count - 1
                        objTempItem = objTempList.Item(Index)
                        If objTempItem.name = MediaItem Then
                            Exit For
                        End If
                    Next
                    WriteDebug("Specific item requested also " & MediaItem, "PlayerPlay()")
                    If Index < objTempList.count Then objPlayer.Ctlcontrols.playItem(objTempItem)
                End If
            End If
        End If

        Exit Function

LocalErrorHandler:
        WriteDebug("Error", "PlayerPlay()")
    End Function


    ''' <summary>
    ''' Follows the same flow as PlayerPlayV2 for the plural category names used by GetMediaList.
    ''' Its "Videos" case neither changes the UI mode nor shows the playback window.
    ''' </summary>
    Public Function PlayerPlay(ByVal MediaType As String, ByVal MediaList As String, ByVal MediaItem As String)

        On Error GoTo LocalErrorHandler
        Dim objTempList As Microsoft.MediaPlayer.Interop.IWMPPlaylist
        Dim objTempLists As Microsoft.MediaPlayer.Interop.IWMPPlaylistArray
        Dim objTempItem As Microsoft.MediaPlayer.Interop.IWMPMedia

        Dim Index As Integer

        If Not objPlayer Is Nothing Then
            If MediaList = "All" Then
                WriteDebug("Playing Playlist - All", "PlayerPlay()")
                objTempList = objPlayer.mediaCollection.getAll
            Else
                Select Case MediaType
                    Case "PlayLists"
                        WriteDebug("Playing PlayList " & MediaList, "PlayerPlay()")
                        objTempLists = objPlayer.playlistCollection.getByName(MediaList)
                        If Not (objTempLists Is Nothing) Then
                            objTempList = objTempLists.Item(0)
                        End If
                    Case "Artists"
                        WriteDebug("Playing Artist " & MediaList, "PlayerPlay()")
                        objTempList = objPlayer.mediaCollection.getByAttribute("Artist", MediaList)
                    Case "Albums"
                        WriteDebug("Playing Album " & MediaList, "PlayerPlay()")
                        objTempList = objPlayer.mediaCollection.getByAlbum(MediaList)
                    Case "Genres"
                        WriteDebug("Playing Genre " & MediaList, "PlayerPlay()")
                        objTempList = objPlayer.mediaCollection.getByAttribute("Genre", MediaList)
                    Case "Videos"
                        WriteDebug("Playing Video " & MediaList, "PlayerPlay()")
                        objTempList = objPlayer.mediaCollection.getByAttribute("MediaType", "Video")
                End Select
            End If
            If Not (objTempList Is Nothing) Then
                WriteDebug("Starting Play with WMPController.objPlayer.currentPlaylist", "PlayerPlay()")
                objPlayer.currentPlaylist = objTempList
                If MediaItem <> "" Then
                    For Index = 0 To objTempList.count - 1
                        objTempItem = objTempList.Item(Index)
                        If objTempItem.name = MediaItem Then
                            Exit For
                        End If
                    Next
                    WriteDebug("Specific item requested also " & MediaItem, "PlayerPlay()")
                    If Index < objTempList.count Then objPlayer.Ctlcontrols.playItem(objTempItem)
                End If
            End If
        End If

        Exit Function

LocalErrorHandler:
        WriteDebug("Error", "PlayerPlay()")
    End Function


    ''' <summary>
    ''' Assigning URL replaces the player's current media with the given address.
    ''' </summary>
    Public Function PlayerPlayURL(ByVal strURL As String)
        On Error GoTo LocalErrorHandler

        If Not objPlayer Is Nothing Then
            objPlayer.URL = strURL
        End If

        Exit Function

LocalErrorHandler:
        WriteDebug("Error", "PlayerPlayURL()")
    End Function

    ''' <summary>
    ''' Sets the Shuffle mode from the argument, whereas PlayerMute toggles.
    ''' </summary>
    Public Function PlayerShuffle(ByVal Shuffle As Boolean)

        On Error GoTo LocalErrorHandler

        If Not objPlayer Is Nothing Then
            objPlayer.settings.setMode("Shuffle", Shuffle)
        End If

        Exit Function

LocalErrorHandler:
        WriteDebug("Error", "PlayerShuffle()")
    End Function

    ''' <summary>
    ''' Each call flips the current mute setting, so two calls in a row leave it as it was.
    ''' </summary>
    Public Function PlayerMute(ByVal Mute As Boolean)

        On Error GoTo LocalErrorHandler

        If Not objPlayer Is Nothing Then
            If objPlayer.settings.mute = True Then
                objPlayer.settings.mute = False
            Else
                objPlayer.settings.mute = True
            End If
        End If

        Exit Function

LocalErrorHandler:
        WriteDebug("Error", "PlayerMute()")
    End Function


    Public Function GetPlayerMute() As Boolean

        On Error GoTo LocalErrorHandler

        If Not objPlayer Is Nothing Then
            GetPlayerMute = objPlayer.settings.mute
        End If

        Exit Function

LocalErrorHandler:
        WriteDebug("Error", "GetPlayerMute()")
    End Function


    'Return the folder image of the current media, resized, as a Base64 JPEG.
    Public Function MediaImage(ByVal intX As Integer, ByVal intY As Integer) As String
        Dim objImgTemp As Image
        Dim objImgTemp2 As Image
        Dim objStream As System.IO.MemoryStream = New System.IO.MemoryStream()
        Try
            If Not objPlayer Is Nothing Then
                WriteDebug("Calling WMPController.objPlayer.currentMedia.sourceURL", "MediaImage()")
                Dim strTemp As String = objPlayer.currentMedia.sourceURL
                WriteDebug("Returned strTemp " & strTemp & " in ", "MediaImage()")
                ' The length expression reduces to the position of the last backslash, so Left
                ' keeps the path up to and including it. For "C:\Music\a.mp3" the position is 9,
                ' and the kept text is "C:\Music\".
                strTemp = Left(strTemp, Len(strTemp) - (Len(strTemp) - InStrRev(strTemp, "\", -1, CompareMethod.Binary)))
                strTemp = strTemp & "\folder.jpg"
                WriteDebug("strTemp now " & strTemp & " in ", "MediaImage()")
                Try
                    objImgTemp = New Bitmap(strTemp)
                Catch
                    ' nothing.jpg is opened by a relative path, so it is looked up in the
                    ' process's working directory.
                    objImgTemp = New System.Drawing.Bitmap("nothing.jpg")
                End Try
                WriteDebug("Building image in ", "MediaImage()")
                objImgTemp2 = New System.Drawing.Bitmap(objImgTemp, New Size(intX, intY))
                objImgTemp2.Save(objStream, ImageFormat.Jpeg)
                ' Both bitmaps are disposed once encoded, which releases the lock that a
                ' file-based Bitmap holds on its source image.
                objImgTemp2.Dispose()
                objImgTemp.Dispose()
                MediaImage = Convert.ToBase64String(objStream.ToArray())
                WriteDebug("Image sent in ", "MediaImage()")
            End If
        Catch
            WriteDebug("Error", "MediaImage()")
        End Try
    End Function


    ''' <summary>
    ''' Returns the version either way. The password only decides whether " Bad Password" is
    ''' appended, giving "1.42" or "1.42 Bad Password".
    ''' </summary>
    Public Function GetVersion(ByVal Password As String) As String
        On Error GoTo LocalErrorHandler

        If Password = System.Configuration.ConfigurationSettings.AppSettings("password") Then
            GetVersion = WMPController.MajorVersion & "." & WMPController.BuildNumber
        Else
            GetVersion = WMPController.MajorVersion & "." & WMPController.BuildNumber & " Bad Password"
        End If

        Exit Function

LocalErrorHandler:
        WriteDebug("Error", "GetVersion()")

    End Function


    'The playback window belongs to the thread that built it; remote calls come on other threads.
    Private Sub ShowPlayback(ByVal bolVisible As Boolean)
        If frmMediaPlayback.InvokeRequired Then
            frmMediaPlayback.BeginInvoke(New MethodInvoker(Sub() frmMediaPlayback.Visible = bolVisible))
        Else
            frmMediaPlayback.Visible = bolVisible
        End If
    End Sub

    ''' <summary>
    ''' Writes one line, the message followed by the routine name, only when debugging is on; the
    ''' constructor sets sr under the same flag.
    ''' </summary>
    Private Sub WriteDebug(ByVal strDebugInfo As String, ByVal strCallingRoutine As String)


        If bolDebug Then
            sr.WriteLine(strDebugInfo & " - " & strCallingRoutine)
            ' Turning AutoFlush on pushes each line to the file as it is written, so the log stays
            ' current even if the process ends abruptly.
            sr.AutoFlush = True
        End If

        If bolInteractive Then
        End If


    End Sub


End Class
