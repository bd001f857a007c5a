' Stand-in for the desktop media player's ActiveX control and its interop types (there is no COM
' or ActiveX here). It holds only the members that WMService calls. The media library is read from
' WMPLibrary.xml in the working directory; playback state is computed from the calls and the
' clock, and no sound is made.
Imports System.Collections.Generic
Imports System.IO
Imports System.Xml

Namespace Microsoft.MediaPlayer.Interop

    Public Enum WMPPlayState
        wmppsUndefined = 0
        wmppsStopped = 1
        wmppsPaused = 2
        wmppsPlaying = 3
        wmppsScanForward = 4
        wmppsScanReverse = 5
        wmppsBuffering = 6
        wmppsWaiting = 7
        wmppsMediaEnded = 8
        wmppsTransitioning = 9
        wmppsReady = 10
        wmppsReconnecting = 11
    End Enum

    Public Interface IWMPMedia
        ReadOnly Property name() As String
        ReadOnly Property sourceURL() As String
        ReadOnly Property duration() As Double
        Function getItemInfo(ByVal bstrItemName As String) As String
    End Interface

    Public Interface IWMPPlaylist
        ReadOnly Property name() As String
        ReadOnly Property count() As Integer
        ReadOnly Property Item(ByVal lIndex As Integer) As IWMPMedia
        Function getItemInfo(ByVal bstrName As String) As String
    End Interface

    Public Interface IWMPPlaylistArray
        ReadOnly Property count() As Integer
        ReadOnly Property Item(ByVal lIndex As Integer) As IWMPPlaylist
    End Interface

    Public Interface IWMPStringCollection
        ReadOnly Property count() As Integer
        ReadOnly Property Item(ByVal lIndex As Integer) As String
    End Interface

    ''' <summary>
    ''' A media item or a playlist: its attributes answer getItemInfo, without regard to case.
    ''' </summary>
    Friend Class ItemInfo
        Friend ReadOnly Info As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        Friend Sub New(ByVal element As XmlElement)
            If element Is Nothing Then Return
            For Each attribute As XmlAttribute In element.Attributes
                Info(attribute.Name) = attribute.Value
            Next
        End Sub

        Public Function getItemInfo(ByVal bstrItemName As String) As String
            Dim value As String = Nothing
            If Info.TryGetValue(bstrItemName, value) Then Return value
            Return ""
        End Function

        Public ReadOnly Property name() As String
            Get
                Return getItemInfo("name")
            End Get
        End Property
    End Class

    Friend Class Media
        Inherits ItemInfo
        Implements IWMPMedia

        Friend Sub New(ByVal element As XmlElement)
            MyBase.New(element)
        End Sub

        Public ReadOnly Property mediaName() As String Implements IWMPMedia.name
            Get
                Return name
            End Get
        End Property

        Public ReadOnly Property sourceURL() As String Implements IWMPMedia.sourceURL
            Get
                Return getItemInfo("sourceURL")
            End Get
        End Property

        Public ReadOnly Property duration() As Double Implements IWMPMedia.duration
            Get
                Return Val(getItemInfo("duration"))
            End Get
        End Property

        Public Function mediaInfo(ByVal bstrItemName As String) As String Implements IWMPMedia.getItemInfo
            Return getItemInfo(bstrItemName)
        End Function
    End Class

    Friend Class Playlist
        Inherits ItemInfo
        Implements IWMPPlaylist

        Friend ReadOnly Items As New List(Of IWMPMedia)

        Friend Sub New(ByVal element As XmlElement, ByVal listName As String)
            MyBase.New(element)
            If listName IsNot Nothing Then Info("name") = listName
        End Sub

        Public ReadOnly Property listName() As String Implements IWMPPlaylist.name
            Get
                Return name
            End Get
        End Property

        Public ReadOnly Property count() As Integer Implements IWMPPlaylist.count
            Get
                Return Items.Count
            End Get
        End Property

        Public ReadOnly Property Item(ByVal lIndex As Integer) As IWMPMedia Implements IWMPPlaylist.Item
            Get
                Return Items(lIndex)
            End Get
        End Property

        Public Function listInfo(ByVal bstrName As String) As String Implements IWMPPlaylist.getItemInfo
            Return getItemInfo(bstrName)
        End Function
    End Class

    Friend Class PlaylistArray
        Implements IWMPPlaylistArray

        Friend ReadOnly Lists As New List(Of IWMPPlaylist)

        Public ReadOnly Property count() As Integer Implements IWMPPlaylistArray.count
            Get
                Return Lists.Count
            End Get
        End Property

        Public ReadOnly Property Item(ByVal lIndex As Integer) As IWMPPlaylist Implements IWMPPlaylistArray.Item
            Get
                Return Lists(lIndex)
            End Get
        End Property
    End Class

    Friend Class StringCollection
        Implements IWMPStringCollection

        Friend ReadOnly Strings As New List(Of String)

        Public ReadOnly Property count() As Integer Implements IWMPStringCollection.count
            Get
                Return Strings.Count
            End Get
        End Property

        Public ReadOnly Property Item(ByVal lIndex As Integer) As String Implements IWMPStringCollection.Item
            Get
                Return Strings(lIndex)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The media and playlists of WMPLibrary.xml, read from the working directory on first use. A
    ''' missing file gives an empty library.
    ''' </summary>
    Public Class WMPLibrary
        Friend ReadOnly AllMedia As New List(Of Media)
        Friend ReadOnly Playlists As New List(Of Playlist)

        Friend Sub New(ByVal fileName As String)
            If Not File.Exists(fileName) Then Return
            Dim doc As New XmlDocument
            doc.Load(fileName)
            For Each element As XmlElement In doc.DocumentElement.SelectNodes("media")
                AllMedia.Add(New Media(element))
            Next
            For Each element As XmlElement In doc.DocumentElement.SelectNodes("playlist")
                Dim list As New Playlist(element, Nothing)
                For Each entry As XmlElement In element.SelectNodes("media")
                    Dim media As Media = AllMedia.Find(Function(m) String.Equals(m.name, entry.GetAttribute("name"), StringComparison.OrdinalIgnoreCase))
                    If media IsNot Nothing Then list.Items.Add(media)
                Next
                Playlists.Add(list)
            Next
        End Sub

        Friend Function Matching(ByVal listName As String, ByVal attribute As String, ByVal value As String) As IWMPPlaylist
            Dim list As New Playlist(Nothing, listName)
            For Each media As Media In AllMedia
                If attribute Is Nothing OrElse String.Equals(media.getItemInfo(attribute), value, StringComparison.OrdinalIgnoreCase) Then
                    list.Items.Add(media)
                End If
            Next
            Return list
        End Function
    End Class

    Public Class WMPMediaCollection
        Private ReadOnly library As WMPLibrary

        Friend Sub New(ByVal library As WMPLibrary)
            Me.library = library
        End Sub

        Public Function getAll() As IWMPPlaylist
            Return library.Matching("All Music", Nothing, Nothing)
        End Function

        Public Function getByAttribute(ByVal bstrAttribName As String, ByVal bstrAttribVal As String) As IWMPPlaylist
            Return library.Matching(bstrAttribVal, bstrAttribName, bstrAttribVal)
        End Function

        Public Function getByAlbum(ByVal bstrAlbum As String) As IWMPPlaylist
            Return getByAttribute("Album", bstrAlbum)
        End Function

        ''' <summary>
        ''' The distinct values of an attribute among the media of one type.
        ''' </summary>
        Public Function getAttributeStringCollection(ByVal bstrAttribute As String, ByVal bstrMediaType As String) As IWMPStringCollection
            Dim values As New StringCollection
            Dim seen As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            For Each media As Media In library.AllMedia
                Dim value As String = media.getItemInfo(bstrAttribute)
                If String.Equals(media.getItemInfo("MediaType"), bstrMediaType, StringComparison.OrdinalIgnoreCase) AndAlso seen.Add(value) Then
                    values.Strings.Add(value)
                End If
            Next
            Return values
        End Function
    End Class

    Public Class WMPPlaylistCollection
        Private ReadOnly library As WMPLibrary

        Friend Sub New(ByVal library As WMPLibrary)
            Me.library = library
        End Sub

        Public Function getAll() As IWMPPlaylistArray
            Return getByName(Nothing)
        End Function

        Public Function getByName(ByVal bstrName As String) As IWMPPlaylistArray
            Dim lists As New PlaylistArray
            For Each list As Playlist In library.Playlists
                If bstrName Is Nothing OrElse String.Equals(list.name, bstrName, StringComparison.OrdinalIgnoreCase) Then lists.Lists.Add(list)
            Next
            Return lists
        End Function
    End Class

    Public Class WMPSettings
        Private _volume As Integer = 50
        Private ReadOnly modes As New Dictionary(Of String, Boolean)(StringComparer.OrdinalIgnoreCase)

        Public Property volume() As Integer
            Get
                Return _volume
            End Get
            Set(ByVal value As Integer)
                _volume = Math.Max(0, Math.Min(100, value))
            End Set
        End Property

        Public Property mute() As Boolean

        Public Function getMode(ByVal bstrMode As String) As Boolean
            Dim value As Boolean
            modes.TryGetValue(bstrMode, value)
            Return value
        End Function

        Public Sub setMode(ByVal bstrMode As String, ByVal varMode As Boolean)
            modes(bstrMode) = varMode
        End Sub
    End Class

    ''' <summary>
    ''' The transport controls; each call changes the player's state.
    ''' </summary>
    Public Class WMPControls
        Private ReadOnly player As AxMicrosoft.MediaPlayer.Interop.AxWindowsMediaPlayer

        Friend Sub New(ByVal player As AxMicrosoft.MediaPlayer.Interop.AxWindowsMediaPlayer)
            Me.player = player
        End Sub

        Public Property currentPosition() As Double
            Get
                Return player.Position
            End Get
            Set(ByVal value As Double)
                player.Seek(value)
            End Set
        End Property

        Public Sub play()
            player.Play()
        End Sub

        Public Sub pause()
            player.Pause()
        End Sub

        Public Sub [stop]()
            player.StopPlaying()
        End Sub

        Public Sub [next]()
            player.MoveTo(player.NextIndex(True))
        End Sub

        Public Sub previous()
            player.MoveTo(Math.Max(0, player.CurrentIndex - 1))
        End Sub

        Public Sub playItem(ByVal pIWMPMedia As IWMPMedia)
            player.MoveTo(player.IndexOf(pIWMPMedia))
        End Sub
    End Class

End Namespace

Namespace AxMicrosoft.MediaPlayer.Interop

    Public Class _WMPOCXEvents_PlayStateChangeEvent
        Public newState As Integer

        Public Sub New(ByVal newState As Integer)
            Me.newState = newState
        End Sub
    End Class

    Public Delegate Sub _WMPOCXEvents_PlayStateChangeEventHandler(ByVal sender As Object, ByVal e As _WMPOCXEvents_PlayStateChangeEvent)

    ''' <summary>
    ''' The player control: a plain WinForms control that keeps the playback state. The position
    ''' runs with the clock while playing; at the end of an item play goes on to the next (another
    ''' at random with shuffle on) and stops after the last.
    ''' </summary>
    Public Class AxWindowsMediaPlayer
        Inherits System.Windows.Forms.Control
        Implements System.ComponentModel.ISupportInitialize

        Public Event PlayStateChange As _WMPOCXEvents_PlayStateChangeEventHandler

        Private ReadOnly sync As New Object
        Private _library As Microsoft.MediaPlayer.Interop.WMPLibrary
        Private _playlist As Microsoft.MediaPlayer.Interop.IWMPPlaylist
        Private _index As Integer
        Private _state As Microsoft.MediaPlayer.Interop.WMPPlayState = Microsoft.MediaPlayer.Interop.WMPPlayState.wmppsUndefined
        ' The position at _since; while playing, the time since then is added.
        Private _position As Double
        Private _since As DateTime
        Private ReadOnly _random As New Random
        Private ReadOnly _settings As New Microsoft.MediaPlayer.Interop.WMPSettings
        Private ReadOnly _controls As Microsoft.MediaPlayer.Interop.WMPControls

        Public Sub New()
            _controls = New Microsoft.MediaPlayer.Interop.WMPControls(Me)
        End Sub

        ''' <summary>
        ''' Only stored and never read here, whereas the real AxHost applies this saved state to the
        ''' ActiveX control it creates.
        ''' </summary>
        Public Property OcxState() As System.Windows.Forms.AxHost.State
        Public Property uiMode() As String = "full"
        Public Property fullScreen() As Boolean

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        ''' <summary>
        ''' As the ActiveX host does, the window that holds the player, its form's, is made here, on
        ''' the thread that builds the form.
        ''' </summary>
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            Dim hostWindow As IntPtr = If(Parent, Me).Handle
        End Sub

        Public ReadOnly Property versionInfo() As String
            Get
                ' Gives this stub assembly's version rather than the version of the installed
                ' Windows Media Player, which is what the real control reports.
                Return GetType(AxWindowsMediaPlayer).Assembly.GetName().Version.ToString()
            End Get
        End Property

        Private ReadOnly Property Library() As Microsoft.MediaPlayer.Interop.WMPLibrary
            Get
                SyncLock sync
                    If _library Is Nothing Then _library = New Microsoft.MediaPlayer.Interop.WMPLibrary("WMPLibrary.xml")
                    Return _library
                End SyncLock
            End Get
        End Property

        Public ReadOnly Property mediaCollection() As Microsoft.MediaPlayer.Interop.WMPMediaCollection
            Get
                Return New Microsoft.MediaPlayer.Interop.WMPMediaCollection(Library)
            End Get
        End Property

        Public ReadOnly Property playlistCollection() As Microsoft.MediaPlayer.Interop.WMPPlaylistCollection
            Get
                Return New Microsoft.MediaPlayer.Interop.WMPPlaylistCollection(Library)
            End Get
        End Property

        Public ReadOnly Property settings() As Microsoft.MediaPlayer.Interop.WMPSettings
            Get
                Return _settings
            End Get
        End Property

        Public ReadOnly Property Ctlcontrols() As Microsoft.MediaPlayer.Interop.WMPControls
            Get
                Return _controls
            End Get
        End Property

        Public ReadOnly Property playState() As Microsoft.MediaPlayer.Interop.WMPPlayState
            Get
                Advance()
                Return _state
            End Get
        End Property

        Public ReadOnly Property currentMedia() As Microsoft.MediaPlayer.Interop.IWMPMedia
            Get
                Advance()
                If _playlist Is Nothing OrElse _playlist.count = 0 Then Return Nothing
                Return _playlist.Item(_index)
            End Get
        End Property

        ''' <summary>
        ''' Setting a playlist starts playing its first item; an empty one stops the player.
        ''' </summary>
        Public Property currentPlaylist() As Microsoft.MediaPlayer.Interop.IWMPPlaylist
            Get
                Return _playlist
            End Get
            Set(ByVal value As Microsoft.MediaPlayer.Interop.IWMPPlaylist)
                SyncLock sync
                    _playlist = value
                End SyncLock
                MoveTo(0)
                If value IsNot Nothing AndAlso value.count = 0 Then StopPlaying()
            End Set
        End Property

        ''' <summary>
        ''' Plays the library item with this sourceURL, or else a new item named after the file.
        ''' </summary>
        Public Property URL() As String
            Get
                Dim media As Microsoft.MediaPlayer.Interop.IWMPMedia = currentMedia
                If media Is Nothing Then Return ""
                Return media.sourceURL
            End Get
            Set(ByVal value As String)
                Dim list As Microsoft.MediaPlayer.Interop.IWMPPlaylist = mediaCollection.getByAttribute("sourceURL", value)
                If list.count = 0 Then
                    Dim element As XmlElement = New XmlDocument().CreateElement("media")
                    element.SetAttribute("name", Path.GetFileNameWithoutExtension(value.Replace("\"c, "/"c)))
                    element.SetAttribute("sourceURL", value)
                    CType(list, Microsoft.MediaPlayer.Interop.Playlist).Items.Add(New Microsoft.MediaPlayer.Interop.Media(element))
                End If
                currentPlaylist = list
            End Set
        End Property

        Friend ReadOnly Property CurrentIndex() As Integer
            Get
                Advance()
                Return _index
            End Get
        End Property

        Friend ReadOnly Property Position() As Double
            Get
                Advance()
                SyncLock sync
                    If _state = Microsoft.MediaPlayer.Interop.WMPPlayState.wmppsPlaying Then Return _position + (DateTime.UtcNow - _since).TotalSeconds
                    Return _position
                End SyncLock
            End Get
        End Property

        Friend Function IndexOf(ByVal media As Microsoft.MediaPlayer.Interop.IWMPMedia) As Integer
            For i As Integer = 0 To _playlist.count - 1
                If _playlist.Item(i) Is media Then Return i
            Next
            Return _index
        End Function

        ''' <summary>
        ''' The item after the current one: another at random with shuffle on, else the next in
        ''' order, wrapping round when asked to, else -1 after the last.
        ''' </summary>
        Friend Function NextIndex(ByVal wrap As Boolean) As Integer
            If _playlist Is Nothing OrElse _playlist.count = 0 Then Return -1
            If _settings.getMode("shuffle") AndAlso _playlist.count > 1 Then
                Dim other As Integer = _random.Next(_playlist.count - 1)
                If other >= _index Then other += 1
                Return other
            End If
            If _index + 1 < _playlist.count Then Return _index + 1
            If wrap Then Return 0
            Return -1
        End Function

        ''' <summary>
        ''' Starts the item at this index of the current playlist from its beginning.
        ''' </summary>
        Friend Sub MoveTo(ByVal index As Integer)
            SyncLock sync
                If _playlist Is Nothing OrElse _playlist.count = 0 OrElse index < 0 Then Return
                _index = index
                _position = 0
                _since = DateTime.UtcNow
            End SyncLock
            ChangeState(Microsoft.MediaPlayer.Interop.WMPPlayState.wmppsPlaying)
        End Sub

        Friend Sub Play()
            SyncLock sync
                If _playlist Is Nothing OrElse _playlist.count = 0 OrElse _state = Microsoft.MediaPlayer.Interop.WMPPlayState.wmppsPlaying Then Return
                _since = DateTime.UtcNow
            End SyncLock
            ChangeState(Microsoft.MediaPlayer.Interop.WMPPlayState.wmppsPlaying)
        End Sub

        Friend Sub Pause()
            SyncLock sync
                If _state <> Microsoft.MediaPlayer.Interop.WMPPlayState.wmppsPlaying Then Return
                _position = Position
            End SyncLock
            ChangeState(Microsoft.MediaPlayer.Interop.WMPPlayState.wmppsPaused)
        End Sub

        Friend Sub StopPlaying()
            SyncLock sync
                If _playlist Is Nothing Then Return
                _position = 0
            End SyncLock
            ChangeState(Microsoft.MediaPlayer.Interop.WMPPlayState.wmppsStopped)
        End Sub

        Friend Sub Seek(ByVal seconds As Double)
            Dim media As Microsoft.MediaPlayer.Interop.IWMPMedia = currentMedia
            If media Is Nothing Then Return
            SyncLock sync
                _position = Math.Max(0, If(media.duration > 0, Math.Min(media.duration, seconds), seconds))
                _since = DateTime.UtcNow
            End SyncLock
            Advance()
        End Sub

        ''' <summary>
        ''' Moves playback on past every item whose duration the clock has run through.
        ''' </summary>
        Private Sub Advance()
            Do
                Dim ended As Boolean = False
                SyncLock sync
                    If _state <> Microsoft.MediaPlayer.Interop.WMPPlayState.wmppsPlaying Then Return
                    ' An item of unknown length plays until it is stopped.
                    Dim length As Double = _playlist.Item(_index).duration
                    Dim elapsed As Double = _position + (DateTime.UtcNow - _since).TotalSeconds
                    If length <= 0 OrElse elapsed < length Then Return
                    Dim following As Integer = NextIndex(False)
                    _since = _since.AddSeconds(length - _position)
                    _position = 0
                    If following < 0 Then
                        _state = Microsoft.MediaPlayer.Interop.WMPPlayState.wmppsStopped
                        ended = True
                    Else
                        _index = following
                    End If
                End SyncLock
                RaiseEvent PlayStateChange(Me, New _WMPOCXEvents_PlayStateChangeEvent(Microsoft.MediaPlayer.Interop.WMPPlayState.wmppsMediaEnded))
                If ended Then
                    RaiseEvent PlayStateChange(Me, New _WMPOCXEvents_PlayStateChangeEvent(Microsoft.MediaPlayer.Interop.WMPPlayState.wmppsStopped))
                    Return
                End If
                RaiseEvent PlayStateChange(Me, New _WMPOCXEvents_PlayStateChangeEvent(Microsoft.MediaPlayer.Interop.WMPPlayState.wmppsPlaying))
            Loop
        End Sub

        Private Sub ChangeState(ByVal state As Microsoft.MediaPlayer.Interop.WMPPlayState)
            SyncLock sync
                _state = state
            End SyncLock
            RaiseEvent PlayStateChange(Me, New _WMPOCXEvents_PlayStateChangeEvent(state))
        End Sub
    End Class

End Namespace
