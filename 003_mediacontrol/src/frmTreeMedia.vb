' Shows a remote Windows Media library as a tree and plays the chosen node through the shared
' player service. Selecting a node that has no children yet calls GetMedia or GetMediaItems. These
' record the target node in FetchNode and the icon in intImage, then start an asynchronous call.
' The shared completion callbacks only store MediaList and set CallBackState to 1 or 10.
' CallBackTimer_Tick then adds the results under FetchNode on the UI thread. Each node's image
' index also serves as its category, and both the play handler and the selection handler branch on
' it.
Option Explicit On 

Imports Microsoft.WindowsCE.Forms
Imports mediacontrol.wmremote
Imports System.Threading
Imports mediacontrol.library

Public Class frmTreeMedia

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Result array from the most recent completed fetch, written by a callback and read by the
    ''' timer; GetMediaItems clears it before starting.
    ''' </summary>
    Dim MediaList() As String
    ''' <summary>
    ''' Node selected when the current request began; results are added under it even if the
    ''' selection has since moved.
    ''' </summary>
    Dim FetchNode As TreeNode
    ''' <summary>
    ''' -1 means nothing pending, 1 means MediaList is ready, 10 means the fetch failed; the
    ''' callback thread writes it and the timer resets it.
    ''' </summary>
    Public CallBackState As Integer = -1
    Public remote_player As wmremote.WMPControllerService
    ''' <summary>
    ''' Image index given to every node added from the next result list.
    ''' </summary>
    Public intImage As Integer

    ''' <summary>
    ''' These values are positions in ImageList, so they must match the order of the Images.Add
    ''' calls in Load; they also tag each node's category.
    ''' </summary>
    Private Const conPlaylist As Integer = 0
    Private Const conAlbum As Integer = 1
    Private Const conArtist As Integer = 2
    Private Const conGenre As Integer = 3
    Private Const conMusic As Integer = 4
    Private Const conVideo As Integer = 5
    Private Const conAutoPlaylist As Integer = 6

    Private Sub frmTreeMedia_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
 
        remote_player = library.g_player

        ' Any failure loading a bitmap or adding a node is swallowed, leaving the tree partly
        ' built.
        Try
            ImageList.Images.Add(New Bitmap(gstrAppPath & "IconPlayList.jpg"))
            ImageList.Images.Add(New Bitmap(gstrAppPath & "IconAlbum.jpg"))
            ImageList.Images.Add(New Bitmap(gstrAppPath & "IconArtist.jpg"))
            ImageList.Images.Add(New Bitmap(gstrAppPath & "IconGenre.jpg"))
            ImageList.Images.Add(New Bitmap(gstrAppPath & "IconMusic.jpg"))
            ImageList.Images.Add(New Bitmap(gstrAppPath & "IconVideo.jpg"))
            ImageList.Images.Add(New Bitmap(gstrAppPath & "IconAutoPlayList.jpg"))

            tvMediaList.ImageList = ImageList

            ' All Music is added first so it is Nodes(0), which is where Artist, Album and Genre
            ' are attached below.
            addnode("All Music", conMusic, Nothing)
            addnode("My Playlists", conPlaylist, Nothing)
            If library.gbAutoPlaylistOn = True Then
                addnode("Auto Playlists", conAutoPlaylist, Nothing) 
            End If
            addnode("All Video", conVideo, Nothing)
            addnode("Artist", conArtist, tvMediaList.Nodes(0))
            addnode("Album", conAlbum, tvMediaList.Nodes(0))
            addnode("Genre", conGenre, tvMediaList.Nodes(0))

        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Clears the flag that GotFocus sets, then hides the form rather than closing it, so the
    ''' fetched tree is kept.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        library.gbSkipStatus = False
        Me.Hide()

    End Sub

 
    ''' <summary>
    ''' Fetches the contents of one artist, album, genre or playlist. Begin returns at once, so the
    ''' wait cursor covers only the start of the request.
    ''' </summary>
    Public Sub GetMediaItems(ByVal strMediaType As String, ByVal strMediaList As String, ByVal strMediaScope As String)

        library.ShowWaitCursor(True)

        MediaList = Nothing
 
        ' An ArtistAlbum request returns albums, so they get the album icon; every other request
        ' returns tracks, which get the music icon.
        If strMediaType = "ArtistAlbum" Then
            intImage = conAlbum
        Else
            intImage = conMusic
        End If

        FetchNode = tvMediaList.SelectedNode
        ' Passing Me as the state object lets the shared callback reach this form's fields.
        remote_player.BeginGetMediaItems(strMediaType, strMediaList, strMediaScope, AddressOf GetMediaItems_Complete, Me)
        library.ShowWaitCursor(False)

    End Sub

    ''' <summary>
    ''' Runs on the callback thread, so it touches no controls; it only stores the list and signals
    ''' the timer through CallBackState.
    ''' </summary>
    Public Shared Sub GetMediaItems_Complete(ByVal ar As System.IAsyncResult)

        Dim this As frmTreeMedia = ar.AsyncState
        Dim intIndex As Integer = 0

        Try

            this.MediaList = this.remote_player.EndGetMediaItems(ar)

            ' Only the first empty name is found and renamed; for example {"Rock","","Jazz"}
            ' becomes {"Rock","Unknown","Jazz"}. cmdPlay_Click maps "Unknown" back to an empty
            ' string.
            intIndex = Array.IndexOf(this.MediaList, "", 0, this.MediaList.GetLength(0))

            If intIndex <> -1 Then
                this.MediaList.SetValue("Unknown", intIndex)
            End If

            this.CallBackState = 1

        Catch
            ' Any exception, including GetLength on a Nothing result, is reported as state 10.
            this.CallBackState = 10
        End Try

    End Sub

    ''' <summary>
    ''' Fetches a top-level category's list, such as all artists. A category text not listed below
    ''' leaves intImage unchanged.
    ''' </summary>
    Public Sub GetMedia(ByVal strTemp As String)
  
        library.ShowWaitCursor(True)

        Select Case strTemp
            Case "My Playlists"
                intImage = conPlaylist
            Case "Auto Playlists"
                intImage = conAutoPlaylist
            Case "Artist"
                intImage = conArtist
            Case "Album"
                intImage = conAlbum
            Case "Genre"
                intImage = conGenre
            Case "All Video"
                intImage = conVideo
        End Select

        ' The global gMediaType records the category and is also the list name sent to the host.
        gMediaType = strTemp

        ShowStatus("Fetching...")

        FetchNode = tvMediaList.SelectedNode
        remote_player.BeginGetMediaListV2(gMediaType, AddressOf GetMediaList_Complete, Me)
        library.ShowWaitCursor(False)

    End Sub

    ''' <summary>
    ''' Works like GetMediaItems_Complete, but also sorts the list, whereas item lists keep the
    ''' host's order.
    ''' </summary>
    Public Shared Sub GetMediaList_Complete(ByVal ar As System.IAsyncResult)

        Dim this As frmTreeMedia = ar.AsyncState
        Dim intIndex As Integer = 0

        Try

            this.MediaList = this.remote_player.EndGetMediaList(ar)

            intIndex = Array.IndexOf(this.MediaList, "", 0, this.MediaList.GetLength(0))

            If intIndex <> -1 Then
                this.MediaList.SetValue("Unknown", intIndex)
            End If

            ' Sorting happens after the rename, so "Unknown" takes its alphabetical place among
            ' the names.
            System.Array.Sort(this.MediaList)

            this.CallBackState = 1

        Catch
            this.CallBackState = 10
        End Try

    End Sub

    ''' <summary>
    ''' The timer polls for results on the UI thread, so the tree and progress bar are changed only
    ''' here.
    ''' </summary>
    Private Sub CallBackTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles CallBackTimer.Tick

        'Read and reset the state in one step, since the callback sets it from another thread
        Dim intState As Integer = Interlocked.Exchange(CallBackState, -1)
        ' The status is cleared on every tick, so "Fetching..." set by GetMedia disappears at the
        ' next tick even if the result has not arrived.
        ShowStatus("")

        Select Case (intState)

            Case 1

                If Not MediaList Is Nothing Then
                    Dim strMedia As String

                    ShowStatus("Loading...")
                    ' BeginUpdate stops the tree from redrawing until EndUpdate, while many nodes
                    ' are being added.
                    tvMediaList.BeginUpdate()

                    pbStatus.Value = 0

                    ' The maximum is the full count, and skipped "[Empty]" entries still advance
                    ' the bar, so it ends exactly at the maximum.
                    pbStatus.Maximum = MediaList.Length
                    pbStatus.Visible = True

                    For Each strMedia In MediaList
                        If strMedia <> "[Empty]" Then
                            ' Results go under the node they were asked for. intImage is whatever
                            ' the latest request set.
                            addnode(strMedia, intImage, FetchNode)
                        End If
                        pbStatus.Value = pbStatus.Value + 1
                    Next

                    ' Opens the node that received the results so they are visible at once.
                    FetchNode.Expand()
                    ShowStatus("")
                    tvMediaList.EndUpdate()

                    pbStatus.Value = 0
                    pbStatus.Visible = False
                End If

                tvMediaList.Focus()

            Case 10
                ' Shown when either callback reported state 10.
                MsgBox("An exception occurred getting a playlist from the host")

        End Select

    End Sub

    ''' <summary>
    ''' Reads SelectedNode.Parent.Text, so the selected node needs a parent; AfterSelect disables
    ''' Play for every category node it names.
    ''' </summary>
    Private Sub cmdPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlay.Click

        Dim strTemp As String
        Dim strTemp1 As String

        strTemp = tvMediaList.SelectedNode.Parent.Text
        strTemp1 = tvMediaList.SelectedNode.Text

        If strTemp1 = "Unknown" Then
            strTemp1 = ""
        End If

        ' An album plays by its name alone, even under an artist. Genre, artist and playlist nodes
        ' pass the parent category's text as the type. A video passes its name as the third
        ' argument.
        Select Case tvMediaList.SelectedNode.ImageIndex
            Case conAlbum

                remote_player.PlayerPlayV2("Album", strTemp1, "")

            Case conGenre
                remote_player.PlayerPlayV2(strTemp, strTemp1, "")

            Case conArtist
                remote_player.PlayerPlayV2(strTemp, strTemp1, "")

            Case conVideo
                If strTemp1 <> "All Video" Then
                     remote_player.PlayerPlayV2(strTemp, "", strTemp1)
                End If

            Case conPlaylist, conAutoPlaylist
                remote_player.PlayerPlayV2(strTemp, strTemp1, "")


            ' A track node takes its category from its parent's icon. For example, track "Song"
            ' under playlist "Road" gives ("My Playlists", "Road", "Song"). If the parent's icon
            ' matches none of these, strMediaType stays "".
            Case conMusic

                ' This local variable hides the intImage field for the rest of this case.
                Dim intImage As Integer
                Dim strMediaType As String = ""

                intImage = tvMediaList.SelectedNode.Parent.ImageIndex

                If intImage = conAlbum Then
                    strMediaType = "Album"
                End If

                If intImage = conArtist Then
                    strMediaType = "Artist"
                End If

                If intImage = conGenre Then
                    strMediaType = "Genre"
                End If

                If intImage = conPlaylist Then
                    strMediaType = "My Playlists"
                End If

                If intImage = conAutoPlaylist Then
                    strMediaType = "Auto Playlists"
                End If

                remote_player.PlayerPlayV2(strMediaType, tvMediaList.SelectedNode.Parent.Text, strTemp1)

        End Select

        library.gbSkipStatus = False
        Me.Hide()

    End Sub

    ''' <summary>
    ''' GetNodeCount(True) counts every descendant. A node with none has not been filled yet, so
    ''' selecting it starts a fetch chosen by its position or icon. A node that already has children
    ''' only updates the Play button.
    ''' </summary>
    Private Sub tvMediaList_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvMediaList.AfterSelect

        Dim intTemp As Integer = 0

        Try

            If tvMediaList.SelectedNode.GetNodeCount(True) = 0 Then

                ' Root nodes and the children of All Music are category nodes, so they are fetched
                ' by name through GetMedia.
                If tvMediaList.SelectedNode.Parent Is Nothing Then
                    btnPlay.Enabled = False
                    GetMedia(tvMediaList.SelectedNode.Text)

                ElseIf tvMediaList.SelectedNode.Parent.Text = "All Music" Then
                    btnPlay.Enabled = False
                    GetMedia(tvMediaList.SelectedNode.Text)

                ElseIf tvMediaList.SelectedNode.Text = "All" Then
                    btnPlay.Enabled = True

                Else

                    Select Case tvMediaList.SelectedNode.ImageIndex

                        Case conAlbum
                            btnPlay.Enabled = True
                            ' An album found under an artist passes the artist's name as the scope
                            ' argument.
                            If tvMediaList.SelectedNode.Parent.ImageIndex = conArtist Then
                                GetMediaItems("Album", tvMediaList.SelectedNode.Text, tvMediaList.SelectedNode.Parent.Text)
                            Else
                                GetMediaItems("Album", tvMediaList.SelectedNode.Text, "")
                            End If

                        Case conArtist
                            btnPlay.Enabled = True
                            GetMediaItems("ArtistAlbum", tvMediaList.SelectedNode.Text, "")

                        Case conGenre
                            btnPlay.Enabled = True

                            GetMediaItems("Genre", tvMediaList.SelectedNode.Text, "")

                        Case conPlaylist
                            GetMediaItems("PlayList", tvMediaList.SelectedNode.Text, "")
                            btnPlay.Enabled = True
                        Case conAutoPlaylist
                            GetMediaItems("PlayList", tvMediaList.SelectedNode.Text, "")
                            btnPlay.Enabled = True
                        ' Video and track leaves have nothing beneath them to fetch, so they only
                        ' enable Play.
                        Case conVideo
                            btnPlay.Enabled = True

                        Case conMusic

                            btnPlay.Enabled = True

                    End Select
                End If
            Else

                ' Category nodes that already have children stay unplayable, and any other
                ' populated node can be played.
                Select Case tvMediaList.SelectedNode.Text
                    Case "All Music" : btnPlay.Enabled = False
                    Case "Artist" : btnPlay.Enabled = False
                    Case "Album" : btnPlay.Enabled = False
                    Case "Genre" : btnPlay.Enabled = False
                    Case "My Playlists" : btnPlay.Enabled = False
                    Case "Auto Playlists" : btnPlay.Enabled = False
                    Case "All Video" : btnPlay.Enabled = False
                    Case Else : btnPlay.Enabled = True
                End Select

            End If


        Catch

        End Try

    End Sub

    ''' <summary>
    ''' A Nothing parent adds the node at the root. Setting both image indexes keeps the icon
    ''' unchanged when the node is selected, and keeps its category readable.
    ''' </summary>
    Public Sub addnode(ByVal NodeName As String, ByVal intImage As Integer, ByVal CurrentNode As TreeNode)

        Dim tvnNew As Windows.Forms.TreeNode

        If CurrentNode Is Nothing Then
            tvnNew = tvMediaList.Nodes.Add(NodeName)
        Else
            tvnNew = CurrentNode.Nodes.Add(NodeName)
        End If

        tvnNew.SelectedImageIndex = intImage
        tvnNew.ImageIndex = intImage

    End Sub

    ''' <summary>
    ''' Sets gbSkipStatus to True, and the cancel and play handlers set it back to False before
    ''' hiding.
    ''' </summary>
    Private Sub frmTreeMedia_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus

        tvMediaList.Focus()
        gbSkipStatus = True

    End Sub

    Public Sub ShowStatus(ByVal strStatus As String)

        lblStatus.Text = strStatus
        ' Update repaints the label immediately, so the text shows before the blocking work that
        ' follows, such as the node-loading loop.
        lblStatus.Update()

    End Sub
End Class
