Option Explicit On

Public Class ppcremote

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        gstrAppPath = System.Reflection.Assembly.GetExecutingAssembly.GetName.CodeBase

        ' Keeps everything up to and including the last backslash, e.g. "\Apps\mc.exe" becomes
        ' "\Apps\", so file names can be appended directly.
        gstrAppPath = Microsoft.VisualBasic.Left(gstrAppPath, (Len(gstrAppPath) - (Len(gstrAppPath) - InStrRev(gstrAppPath, "\"))))

        lblStatusUsurper = New LabelUsurper(Me.lblStatus)
        lblTimeUsurper = New LabelUsurper(Me.lblTime)
        lblStateUsurper = New LabelUsurper(Me.lblState)

        Me.pbAlbumArt.Image = New Bitmap(gstrAppPath + "logo.jpg")

        Me.ibPlay = New ImageButton
        Me.ibPause = New ImageButton
        Me.ibStop = New ImageButton
        Me.ibBack = New ImageButton
        Me.ibNext = New ImageButton
        Me.ibShuffle = New ImageButton
        Me.ibMute = New ImageButton
        Me.prgTrackTime = New MySlider
        Me.prgVol = New MySlider

        AddHandler prgVol.ValueChanged, AddressOf prgVol_ValueChanged
        AddHandler prgTrackTime.StylusDown, AddressOf prgTrackTime_StylusDown
        AddHandler prgTrackTime.StylusUp, AddressOf prgTrackTime_StylusUp
        AddHandler prgVol.StylusUp, AddressOf prgVol_StylusUp

    End Sub

    Private lblStatusUsurper As LabelUsurper
    Private lblTimeUsurper As LabelUsurper
    Private lblStateUsurper As LabelUsurper
    Private imgbackgroundImage As Image

    Private ibPlay As ImageButton

    Private ibPause As ImageButton
    Private ibStop As ImageButton
    Private ibBack As ImageButton
    Private ibNext As ImageButton
    Private ibShuffle As ImageButton
    Private ibMute As ImageButton

    Private prgTrackTime As MySlider
    Private prgVol As MySlider

    Private gbDebug As Boolean = True

    Private strPlayList As String

    Private frmTreeMedia As frmTreeMedia

    ' intConnectResult is set by ConnectComplete to check the connect back as to wether or not it was successful
    '-1 means no result yet, see comments in that sub
    Public remote_player As mediacontrol.wmremote.WMPControllerService
    ''' <summary>
    ''' -1 means no volume reply yet. Any value of 0 or above is the volume from ConnectComplete and
    ''' starts the handshake in Status.
    ''' </summary>
    Public intConnectResult As Integer = -1


    'As you can see i have way to many variables for this thread but hopefully if i keep them separate then when i 
    'have odd problems they will be easier to trace because it wont be as deep.
    Public strPubCurrentTrack As String = ""
    Public intPubCurrentTime As Integer = 0
    Public intPubStatus As Integer = -1
    ''' <summary>
    ''' One flag per request type keeps at most one call of each kind outstanding. Each flag is
    ''' cleared by its completion routine.
    ''' </summary>
    Public bolClgGetCurrentTrackName As Boolean = False
    Public bolClgGetCurrentTrackTime As Boolean = False
    Public bolClgGetPlayerStatus As Boolean = False

    Private Const PLAYERPAUSED As Integer = 2
    Private Const PLAYERSTOPPED As Integer = 1
    Private Const PLAYERPLAYING As Integer = 3
    Private Const PLAYERREADY As Integer = 10
    Private Const PLAYERBUFFERING As Integer = 6

    Public Shared Sub Main()
        Dim np As Integer
        Dim strT As String

        strT = "Media Control"
        ' Single-instance check. The caption searched for must match Me.Text set in
        ' InitializeComponent, or a second copy starts.
        np = FindWindow(Nothing, strT.ToCharArray)
        If np <> 0 Then
            SetForegroundWindow(np)
        Else
            Application.Run(New ppcremote)
        End If
    End Sub


    ''' <summary>
    ''' Left empty so the background is not erased before OnPaint draws the image over it. OnPaint
    ''' relies on Load having set imgbackgroundImage.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        ' the background is drawn in OnPaint
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        ' DrawImage is used to draw the image on the screen.
        e.Graphics.DrawImage(Me.imgbackgroundImage, 0, 0)
        ' End the method with a call to the base class's OnPaint.
        MyBase.OnPaint(e)
    End Sub

    Private Sub ppcremote_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'no connection yet...
        gbolConnected = False

        'read the settings before we build up the user interface at run time
        Call ReadConfig()

        'load the background image
        Me.imgbackgroundImage = New Bitmap(gstrAppPath + "bkgrd.jpg")
        Call BuildUI()

        'use the refresh time that the user sets up
        If gstrRefreshTime <> "" Then
            ' The setting is in milliseconds. Val reads the leading number, so "1500" polls every
            ' 1.5 seconds.
            Me.Timer1.Interval = CInt(Val(gstrRefreshTime))
        End If


        ' If any of the three parts is missing there is no usable URL, so the options form is
        ' opened.
        If gstrServerName = "" Or gstrIISVDir = "" Or gstrServiceName = "" Then
            Dim nfrmOptions As New frmOptions
            nfrmOptions.Show()
            Call ReadConfig()
        End If


        'setup the public vars
        gstrPlayerURL = "http://" + gstrServerName + ":" + gstrIISVDir + "/" + gstrServiceName

        ' remote_player refers to the shared g_player object, so the Url set in Connect is seen
        ' through both names.
        remote_player = g_player

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If gbSkipStatus = False Then
            Status()
        End If
    End Sub

    ' this checks the connection with the server
    Private Sub Status()

        If gbolConnected = True Then
            Try

                'status is the main thing that keeps our connection with the server
                Call GetPlayerStatusAsync()

                ' intConnectResult still holds the volume from the handshake. It is reset to -1 on
                ' the first tick that has a real status, so the media tree form opens at most once
                ' per connect and only when the player is not playing. While intPubStatus is still
                ' -1 this check repeats.
                If intConnectResult >= 0 Then
                    '1 = stopped
                    '2 = paused
                    '3 = playing
                    '4 = scan forward mode of some kind (REwind or FF)
                    '5 = something to do with walking through item icons
                    '6 = transition state when buffering something 

                    'I actually havent seen all the calls reflected in Windows Media Player 9.0  I would not have believed there where more than 3 possible returns
                    '7 = undocumented 7 and 8 but if i issue them with it buffers a long time and i cant get them to release
                    '8 = media ended
                    '9 = transition state (seems to happen when loading  or changing media)
                    '10 = Media Loaded and ready 

                    If Me.intPubStatus <> PLAYERPLAYING Then
                        If Me.intPubStatus <> -1 Then
                            '-1 represents no sucessful call has occured from the server since it was disconnected and allowed back in.
                            Me.intConnectResult = -1
                            If gbAdvancedUI = True Then
                                If frmTreeMedia Is Nothing = True Then
                                    frmTreeMedia = New frmTreeMedia
                                End If
                                Call frmTreeMedia.Show()
                            End If

                        End If
                    Else
                        Me.intConnectResult = -1
                    End If

                End If

                ' Each state case below compares the status label to strPubCurrentTrack. A
                ' mismatch calls NewTrack, which sets both to the same text, so art and length are
                ' fetched once per track.
                Select Case Me.intPubStatus

                    Case PLAYERPAUSED
                        If lblStateUsurper.Text <> "Paused" Then : RedrawButtons("Paused") : End If
                        If lblStatusUsurper.Text <> Me.strPubCurrentTrack Then
                            Call ShowWaitCursor(False)
                            Call NewTrack(Me.strPubCurrentTrack)
                        End If
                    Case PLAYERSTOPPED
                        If lblStateUsurper.Text <> "Stopped" Then : RedrawButtons("Stopped") : End If
                        If lblStatusUsurper.Text <> Me.strPubCurrentTrack Then
                            Call ShowWaitCursor(False)
                            Call NewTrack(Me.strPubCurrentTrack)
                        End If
                    Case PLAYERPLAYING
                        If lblStateUsurper.Text <> "Playing" Then : RedrawButtons("Playing") : End If
                        If lblStatusUsurper.Text <> Me.strPubCurrentTrack Then
                            Call ShowWaitCursor(False)
                            Call NewTrack(Me.strPubCurrentTrack)
                        Else
                            Call GetCurrentTrackNameAsync()
                        End If
                        Call GetCurrentTrackTimeAsync()

                        ' Only server times inside the slider range are applied. gbChangedByTimer
                        ' then lets the next time reply be stored.
                        If Me.intPubCurrentTime <= prgTrackTime.Maximum And Me.intPubCurrentTime >= prgTrackTime.Minimum Then
                            prgTrackTime.Value = Me.intPubCurrentTime
                            gbChangedByTimer = True
                        End If

                        ' Remaining-time display, e.g. Maximum 240 and current 60 shows 180 as
                        ' "03:00". The position itself is kept for the next tick.
                        Dim intShownTime As Integer = Me.intPubCurrentTime
                        If gbTrackRemainingDisplay Then
                            intShownTime = prgTrackTime.Maximum - Me.intPubCurrentTime
                        End If


                        ' The clamp keeps the value passed to CalcTime within the slider range.
                        If intShownTime > prgTrackTime.Maximum Then : intShownTime = prgTrackTime.Maximum : End If
                        If intShownTime < prgTrackTime.Minimum Then : intShownTime = prgTrackTime.Minimum : End If

                        lblTimeUsurper.Text = CalcTime(intShownTime)


                    Case PLAYERBUFFERING
                        'statuses
                        Me.lblStateUsurper.Text = "Buffering"
                        ' Clearing the track label makes the next Paused, Stopped, Playing or
                        ' Ready tick see a mismatch and reload art and length through NewTrack.
                        Me.lblStatusUsurper.Text = ""

                    Case 9
                        Call ShowWaitCursor(False)
                        Me.lblStateUsurper.Text = "Preparing new media"
                        Me.lblStatusUsurper.Text = ""

                    Case PLAYERREADY

                        If lblStateUsurper.Text <> "Ready" Then
                            prgTrackTime.Value = 0
                            lblTimeUsurper.Text = "00:00"
                            RedrawButtons("Ready")
                        End If
                        If lblStatusUsurper.Text <> Me.strPubCurrentTrack Then
                            Call ShowWaitCursor(False)
                            Call NewTrack(Me.strPubCurrentTrack)
                        End If
                    Case Else
                        Call ShowWaitCursor(False)
                        ' Unrecognised status codes are shown as their number.
                        lblStatus.Text = CStr(Me.intPubStatus)
                End Select

            Catch
                ' Any failure in a tick drops the connection, including the synchronous server
                ' calls inside NewTrack.
                Call Disconnect()
            End Try

        ElseIf Not Me.intConnectResult < 0 Then
            Me.prgVol.Value = Me.intConnectResult
            If remote_player.GetPlayerMute = True Then : Me.ibMute.Image = New Bitmap(gstrAppPath + "MuteButtonPressed.jpg") : Else : Me.ibMute.Image = New Bitmap(gstrAppPath + "MuteButton.jpg") : End If

            Me.MenuConnect.Text = "Disconnect"
            Me.MenuConnect.Enabled = True
            Me.MenuTools.Enabled = True
            lblStateUsurper.Text = "Connected"
            gbolConnected = True
        End If
    End Sub

    Public Sub GetPlayerStatusAsync()
        If Me.bolClgGetPlayerStatus = False Then
            Try
                Me.bolClgGetPlayerStatus = True
                remote_player.BeginGetPlayerStatus(New System.AsyncCallback(AddressOf Me.GetPlayerStatus_Complete), Me)
            Catch
            End Try
        End If
    End Sub

    Public Sub GetPlayerStatus_Complete(ByVal ar As System.IAsyncResult)
        ' The state object is this same form, so results go into its fields. Controls are only
        ' updated by the timer from those fields.
        Dim asyncResultIn As ppcremote = CType(ar.AsyncState, ppcremote)
        Try
            ' While gbSkipStatus is set, a pause, play or stop is in flight. A reply sent before
            ' that command is still ended but thrown away, so it cannot overwrite the state the
            ' button handler set.
            If gbSkipStatus = False Then
                asyncResultIn.intPubStatus = remote_player.EndGetPlayerStatus(ar)
            Else
                remote_player.EndGetPlayerStatus(ar)
            End If
        Catch
        End Try
        ' Cleared outside the Try so a failed or discarded call never blocks later polling.
        asyncResultIn.bolClgGetPlayerStatus = False
    End Sub

    Public Sub GetCurrentTrackNameAsync()
        If Me.bolClgGetCurrentTrackName = False Then
            Try
                Me.bolClgGetCurrentTrackName = True
                remote_player.BeginGetCurrentTrackName("Artist", New System.AsyncCallback(AddressOf Me.GetCurrentTrackName_Complete), Me)
            Catch
            End Try
        End If
    End Sub

    Public Sub GetCurrentTrackName_Complete(ByVal ar As System.IAsyncResult)
        Dim asyncResultIn As ppcremote = CType(ar.AsyncState, ppcremote)
        Try
            ' Names are cut to 45 characters. The status label is later compared against this same
            ' truncated text, which NewTrack copies into it.
            asyncResultIn.strPubCurrentTrack = Microsoft.VisualBasic.Left(remote_player.EndGetCurrentTrackName(ar), 45)
        Catch
        End Try
        asyncResultIn.bolClgGetCurrentTrackName = False
    End Sub

    Public Sub GetCurrentTrackTimeAsync()
        If Me.bolClgGetCurrentTrackTime = False Then
            Try
                Me.bolClgGetCurrentTrackTime = True
                remote_player.BeginGetCurrentTrackTime(New System.AsyncCallback(AddressOf Me.GetCurrentTrackTime_Complete), Me)
            Catch
            End Try
        End If
    End Sub

    Public Sub GetCurrentTrackTime_Complete(ByVal ar As System.IAsyncResult)
        Dim asyncResultIn As ppcremote = CType(ar.AsyncState, ppcremote)
        Try
            'dont care about two million status results that say; stopped and that the time is zero.
            If Not Me.intPubStatus = PLAYERSTOPPED Then
                'it's possible but unwanted that this is changing the timer before a connection is complete  prevent this from happening here
                If gbChangedByTimer Then
                    ' Only taken once Status has set gbChangedByTimer, so a reply from before a
                    ' seek does not overwrite the position set in prgTrackTime_StylusUp.
                    asyncResultIn.intPubCurrentTime = remote_player.EndGetCurrentTrackTime(ar)
                End If
            Else
                remote_player.EndGetCurrentTrackTime(ar)
            End If
        Catch
        End Try
        ' Cleared outside the Try so one failed call does not stop later time requests.
        Me.bolClgGetCurrentTrackTime = False
    End Sub

    Private Sub NewTrack(ByVal strCurrentTrack As String)
        Dim imgPrevious As Image = Me.pbAlbumArt.Image
        Try
            ' The image arrives as Base64 text. An empty or invalid string, or bytes that are not
            ' an image, fall into the Catch and the logo is shown instead.
            Dim mybits() As Byte = Convert.FromBase64String(remote_player.MediaImage(pbAlbumArt.Size.Width, pbAlbumArt.Size.Width))

            Dim memostr As New IO.MemoryStream(mybits)

            Dim Bitmap As New Bitmap(memostr)

            Me.pbAlbumArt.Image = Bitmap
        Catch
            Me.pbAlbumArt.Image = New Bitmap(gstrAppPath + "logo.jpg")
        End Try
        If Not imgPrevious Is Nothing Then imgPrevious.Dispose()

        lblStatusUsurper.Text = strCurrentTrack
        Me.strPubCurrentTrack = strCurrentTrack
        ' This is outside the Try, so a failure here propagates to Status, which disconnects. The
        ' length becomes the slider maximum, in the same seconds that CalcTime formats.
        prgTrackTime.Maximum = remote_player.GetCurrentTrackLength()
        prgTrackTime.Value = 0
        Me.intPubCurrentTime = 0
        lblTimeUsurper.Text = "00:00"
    End Sub

    Private Sub Connect()
        ' Repaints before the blocking GetVersion call so the form does not sit half drawn.
        Me.Refresh()
        Call ShowWaitCursor(True)
        remote_player.Url = gstrPlayerURL
        '---ready the range of the volume bar

        Me.prgVol.Minimum = 0
        Me.prgVol.Maximum = 100

        'error checking must appear here to throw the system back to disconnect
        '---get the version, check connectivity with service password password
        Dim strReturn As String

        Try
            ' Synchronous first contact. Any failure here leaves the client disconnected with a
            ' message naming the server.
            strReturn = remote_player.GetVersion(gstrPassword)
        Catch
            Call ShowWaitCursor(False)
            Me.lblStateUsurper.Text = "Server not found on " + gstrServerName
            Exit Sub
        End Try

        Me.lblStateUsurper.Text = "Connecting to " + gstrServerName

        Dim np As Integer
        ' The password result is read from the version reply text. Any reply containing "Bad
        ' Password" stops the connect.
        np = InStr(strReturn, "Bad Password")
        If np > 0 Then
            Call ShowWaitCursor(False)
            Me.lblStateUsurper.Text = "Disconnected"
            MsgBox("Bad password for the Media Server.  Correct this in the options dialog and try again.")
            Exit Sub
        End If

        ' Splits at the first dot, e.g. "1.2.3" gives major "1" and build "2.3". A reply with no
        ' dot leaves both globals unchanged.
        np = InStr(strReturn, ".")
        If np > 0 Then
            gstrWSMajorVersion = Microsoft.VisualBasic.Left(strReturn, (np - 1))
            gstrWSBuildNumber = Mid(strReturn, (np + 1))
        End If

        Call ShowWaitCursor(False)

        ' at this point we can turn controls on on the actual client settigns be moved to the player instead of just in the app
        MenuSelect.Enabled = True
        MenuConnect.Text = "Disconnect"

        ibMute.Enabled = True
        If remote_player.GetPlayerMute = True Then : Me.ibMute.Image = New Bitmap(gstrAppPath + "MuteButtonPressed.jpg") : Else : Me.ibMute.Image = New Bitmap(gstrAppPath + "MuteButton.jpg") : End If

        ibShuffle.Enabled = True
        If remote_player.GetPlayerShuffleStatus = True Then : Me.ibShuffle.Image = New Bitmap(gstrAppPath + "ShuffleButtonPressed.jpg") : Else : Me.ibShuffle.Image = New Bitmap(gstrAppPath + "ShuffleButton.jpg") : End If

        ibBack.Enabled = True
        ibNext.Enabled = True

        'reset to the logo so when they return to the album view they dont just get a white screen
        Me.pbAlbumArt.Image = New Bitmap(gstrAppPath + "logo.jpg")

        RedrawButtons("")

        ' The last step is asynchronous. gbolConnected is still False here and is set by Status
        ' once ConnectComplete has stored the volume.
        remote_player.BeginGetCurrentVol(New System.AsyncCallback(AddressOf ppcremote.ConnectComplete), Me)
    End Sub


    ''' <summary>
    ''' Shared, so it reaches the form through AsyncState. If the call fails, intConnectResult stays
    ''' -1 and the handshake in Status never completes.
    ''' </summary>
    Public Shared Sub ConnectComplete(ByVal ar As System.IAsyncResult)
        Try
            'set the vol from the end of the async call
            Dim asyncResultIn As ppcremote = CType(ar.AsyncState, ppcremote)
            asyncResultIn.intConnectResult = asyncResultIn.remote_player.EndGetCurrentVol(ar)

        Catch
        End Try
    End Sub

    'this controls the menu
    Private Sub MenuConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuConnect.Click
        ' The menu text doubles as the connection state.
        If MenuConnect.Text = "Connect" Then
            Connect()
        Else
            Try
                If remote_player.GetPlayerStatus = PLAYERPLAYING Then   'if were playing
                    'must ask before stopping
                    Timer1.Enabled = False
                    Dim msgResult As Microsoft.VisualBasic.MsgBoxResult
                    ' 36 is Question (32) plus YesNo (4).
                    msgResult = MsgBox("Do you want to stop the music?", 36, "Media Control")

                    If msgResult = MsgBoxResult.Yes Then
                        Try
                            remote_player.PlayerStop()
                        Catch
                        End Try
                    End If
                    Timer1.Enabled = True
                End If
            Catch
                ' The server has gone away; there is no music to ask about.
            End Try
            Call Disconnect()
        End If
    End Sub

    ''' <summary>
    ''' Formats seconds as mm:ss, e.g. 5 gives "00:05", 125 gives "02:05" and 754 gives "12:34". Str
    ''' puts a leading space before positive numbers, hence Trim.
    ''' </summary>
    Public Function CalcTime(ByVal intTime As Integer) As String
        Dim intMinutes As Integer

        If intTime < 60 Then
            If intTime < 10 Then
                CalcTime = "00:0" + Trim(Str(intTime))
            Else
                CalcTime = "00:" + Trim(Str(intTime))
            End If
        Else
            intMinutes = CInt(Int((intTime) / 60))
            intTime = intTime - (intMinutes * 60)
            If intMinutes < 10 Then
                If intTime < 10 Then
                    CalcTime = "0" + Trim(Str(intMinutes)) + ":0" + Trim(Str(intTime))
                Else
                    CalcTime = "0" + Trim(Str(intMinutes)) + ":" + Trim(Str(intTime))
                End If
            Else
                If intTime < 10 Then
                    CalcTime = Trim(Str(intMinutes)) + ":0" + Trim(Str(intTime))
                Else
                    CalcTime = Trim(Str(intMinutes)) + ":" + Trim(Str(intTime))
                End If
            End If
        End If
    End Function

    Public Sub Disconnect()
        Call ShowWaitCursor(True)
        'stop processing interop info
        gbolConnected = False

        'now that we are disconnected the status is changed 'we should stop processing
        lblStateUsurper.Text = "Disconnected"
        lblTimeUsurper.Text = "00:00"
        prgTrackTime.Value = 0
        lblStatusUsurper.Text = ""
        prgVol.Value = 0


        MenuConnect.Text = "Connect"
        MenuSelect.Enabled = False
        Me.pbAlbumArt.Image = New Bitmap(gstrAppPath + "logo.jpg")

        RedrawButtons("Disconnected")

        Call ShowWaitCursor(False)
    End Sub

    Private Sub MenuOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuOptions.Click
        Dim nfrmOptions As New frmOptions
        Call nfrmOptions.Show()
    End Sub

    Private Sub MenuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuAbout.Click
        Dim nfrmAbout As New frmAbout
        Call nfrmAbout.Show()
    End Sub

    ''' <summary>
    ''' Fires on every change, including the arrow keys in OnKeyDown. Each change sends an
    ''' asynchronous volume request.
    ''' </summary>
    Private Sub prgVol_ValueChanged()
        If gbolConnected = True Then
            'handle the error if we click change on the slider and then disconnect
            Try
                remote_player.BeginChangeVol(Me.prgVol.Value, New System.AsyncCallback(AddressOf Me.ChangeVol_Complete), Me)
            Catch
            End Try

        End If
    End Sub

    Public Sub ChangeVol_Complete(ByVal ar As System.IAsyncResult)
        Try
            remote_player.EndChangeVol(ar)
        Catch
        End Try
    End Sub

    Private Sub prgVol_StylusUp()
        'lastly, make sure the volume is set on the server too
        If gbolConnected = True Then
            Try
                ' The final value is sent synchronously after the drag, so the server ends on the
                ' slider position whatever order the asynchronous requests finish in.
                remote_player.ChangeVol(Me.prgVol.Value)
            Catch
            End Try
        End If
    End Sub

    Private Sub prgTrackTime_StylusDown()
        'this way the mouse use can be whisked across the bar even if the timer is running
        Timer1.Enabled = False
        ' Cleared so that time replies arriving before the next tick are ignored. Status sets it
        ' again once it has written a server time into the slider.
        gbChangedByTimer = False
    End Sub

    Private Sub prgTrackTime_StylusUp()
        If gbolConnected = True Then
            'handle the error if we click change on the slider and then disconnect
            Try
                ' The seek is synchronous. intPubCurrentTime is updated to match so the next tick
                ' does not show the old position.
                remote_player.SetCurrentTrackTime(Me.prgTrackTime.Value)
                Me.intPubCurrentTime = Me.prgTrackTime.Value
            Catch
            End Try
        End If
        Timer1.Enabled = True
        ' Returns focus to the form so arrow and Enter keys reach OnKeyDown after the slider was
        ' used.
        Me.Focus()
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Ctrl+Q closes the form whether connected or not.
        If e.Control And e.KeyCode = Keys.Q Then
            Me.Close()
        End If

        If gbolConnected = True Then
            'volume up and volume down arrow keys
            Select Case e.KeyCode
                Case Keys.Enter
                    ' Enter toggles: resume when the label says Paused, pause otherwise.
                    If lblStateUsurper.Text = "Paused" Then ProcessPlayButton(Nothing, Nothing) Else ProcessPauseButton(Nothing, Nothing)
                Case Keys.Left
                    Try
                        ProcessBackButton(Nothing, Nothing)
                    Catch
                    End Try
                Case Keys.Right
                    Try
                        ProcessNextButton(Nothing, Nothing)
                    Catch
                    End Try
                Case Keys.Up
                    Try
                        ' Steps of 5, clamped, e.g. 97 goes to 100. Setting Value triggers
                        ' prgVol_ValueChanged, which sends the new volume to the server.
                        If prgVol.Value < prgVol.Maximum - 5 Then
                            prgVol.Value = prgVol.Value + 5
                        Else
                            prgVol.Value = prgVol.Maximum
                        End If
                    Catch
                    End Try
                Case Keys.Down
                    Try
                        If prgVol.Value > prgVol.Minimum + 5 Then
                            prgVol.Value = prgVol.Value - 5
                        Else
                            prgVol.Value = prgVol.Minimum
                        End If
                    Catch
                    End Try
            End Select
        End If
    End Sub

    'start of buttons onclick methods 

    Public Sub ProcessPauseButton(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If gbolConnected = True Then
            Try
                'must disable the status update so that it does not come back with an antinode.
                gbSkipStatus = True
                remote_player.BeginPlayerPause(New System.AsyncCallback(AddressOf Me.ProcessPauseButton_Complete), Me) 'long response time called asynchronously
            Catch
                Exit Sub
            End Try

            ' The state is set locally right after sending, without waiting for the reply, so the
            ' buttons change at once.
            intPubStatus = PLAYERPAUSED
            RedrawButtons("Paused")
        End If
    End Sub

    Public Sub ProcessPauseButton_Complete(ByVal ar As System.IAsyncResult)
        Try
            remote_player.EndPlayerPause(ar)
        Catch
        End Try
        gbSkipStatus = False
    End Sub

    Public Sub ProcessPlayButton(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If gbolConnected = True Then
            Try
                'must disable the status update so that it does not come back with an antinode.
                gbSkipStatus = True
                remote_player.BeginPlayerResume(New System.AsyncCallback(AddressOf Me.ProcessPlayButton_Complete), Me) 'long response time called asynchronously
            Catch
                Exit Sub
            End Try

            lblStateUsurper.Text = "Playing"
            intPubStatus = PLAYERPLAYING
            RedrawButtons("Playing")
        End If
    End Sub

    Public Sub ProcessPlayButton_Complete(ByVal ar As System.IAsyncResult)
        Try
            remote_player.EndPlayerResume(ar)
        Catch
        End Try
        gbSkipStatus = False
    End Sub

    Public Sub ProcessStopButton(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If gbolConnected = True Then
            Try
                'must disable the status update so that it does not come back with an antinode.
                gbSkipStatus = True
                remote_player.BeginPlayerStop(New System.AsyncCallback(AddressOf Me.ProcessStopButton_Complete), Me) 'long response time called asynchronously
            Catch
                Exit Sub
            End Try

            lblStateUsurper.Text = "Stopped"
            intPubStatus = PLAYERSTOPPED
            Me.intPubCurrentTime = 0 'this set is not precautionary, it is actually necessary, if left out it has a window of one second to change the time before going to zero by previous status call.
            prgTrackTime.Value = 0
            lblTimeUsurper.Text = "00:00"
            RedrawButtons("Stopped")
        End If
    End Sub

    Public Sub ProcessStopButton_Complete(ByVal ar As System.IAsyncResult)
        Try
            remote_player.EndPlayerStop(ar)
        Catch
        End Try
        gbSkipStatus = False
    End Sub

    Public Sub ProcessBackButton(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If gbolConnected = True Then
            'no need to disable the status update so that it does not come back with an antinode as this is a back -1 command
            Try
                remote_player.BeginPlayerPrevious(New System.AsyncCallback(AddressOf Me.ProcessBackButton_Complete), Me)
            Catch
            End Try
        End If
    End Sub

    Public Sub ProcessBackButton_Complete(ByVal ar As System.IAsyncResult)
        Try
            remote_player.EndPlayerPrevious(ar)
            ' Refreshes the track name right after the reply instead of waiting for the tick.
            GetCurrentTrackNameAsync()
        Catch
        End Try
    End Sub


    Public Sub ProcessNextButton(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If gbolConnected = True Then
            'no need to disable the status update so that it does not come back with an antinode as this is a next +1 command
            remote_player.BeginPlayerNext(New System.AsyncCallback(AddressOf Me.ProcessNextButton_Complete), Me)
        End If
    End Sub

    Public Sub ProcessNextButton_Complete(ByVal ar As System.IAsyncResult)
        Try
            remote_player.EndPlayerNext(ar)
            GetCurrentTrackNameAsync()
        Catch
        End Try
    End Sub

    Public Sub ProcessMuteButton(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'why dont we just set it regardless ? why check, cause there is no reason to ask again
        Try
            ' Always sends True. The image then follows the state read back from the server, not
            ' the value sent.
            remote_player.PlayerMute(True)
            If remote_player.GetPlayerMute = True Then : Me.ibMute.Image = New Bitmap(gstrAppPath + "MuteButtonPressed.jpg") : Else : Me.ibMute.Image = New Bitmap(gstrAppPath + "MuteButton.jpg") : End If
        Catch
        End Try
        RedrawButtons("")

    End Sub

    Public Sub ProcessShuffleButton(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Toggles from the state read from the server, and the image is set to the new state.
            Dim bshufflestate As Boolean = remote_player.GetPlayerShuffleStatus()
            If bshufflestate = True Then
                remote_player.PlayerShuffle(False)
                Me.ibShuffle.Image = New Bitmap(gstrAppPath + "ShuffleButton.jpg")
            Else
                remote_player.PlayerShuffle(True)
                Me.ibShuffle.Image = New Bitmap(gstrAppPath + "ShuffleButtonPressed.jpg")
            End If
        Catch
        End Try
        RedrawButtons("")
    End Sub

    Private Sub ppcremote_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Errors are swallowed so closing goes ahead, including when frmTreeMedia was never
        ' created.
        Try
            If gbolConnected = True Then
                If remote_player.GetPlayerStatus = PLAYERPLAYING Then   'if were playing
                    'must ask before stopping
                    Timer1.Enabled = False
                    Dim msgResult As Microsoft.VisualBasic.MsgBoxResult
                    msgResult = MsgBox("Do you want to stop the music?", 36, "Media Control")

                    If msgResult = MsgBoxResult.Yes Then
                        Try
                            remote_player.PlayerStop()
                        Catch
                        End Try
                    End If
                    Timer1.Enabled = True
                End If

                Call Disconnect()
            End If

            Call frmTreeMedia.Close()
            Me.frmTreeMedia = Nothing

        Catch
        End Try
    End Sub

    'end of button onclick methods

    Private Sub MenuSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSelect.Click

        If gbolConnected = True Then
            If gbAdvancedUI Then
                If frmTreeMedia Is Nothing = True Then
                    frmTreeMedia = New frmTreeMedia
                End If
                Call frmTreeMedia.Show()
            End If
        Else
            MsgBox("Please Connect first", MsgBoxStyle.Information, "Media Control")
        End If

    End Sub


    Private Sub BuildUI()
        LoadButtonImages(ibPlay, "PlayButton")
        LoadButtonImages(ibPause, "PauseButton")
        LoadButtonImages(ibStop, "StopButton")
        LoadButtonImages(ibBack, "BackButton")
        LoadButtonImages(ibNext, "NextButton")
        LoadButtonImages(ibShuffle, "ShuffleButton")
        LoadButtonImages(ibMute, "MuteButton")

        AddHandler ibPlay.Click, AddressOf ProcessPlayButton
        AddHandler ibPause.Click, AddressOf ProcessPauseButton
        AddHandler ibStop.Click, AddressOf ProcessStopButton
        AddHandler ibBack.Click, AddressOf ProcessBackButton
        AddHandler ibNext.Click, AddressOf ProcessNextButton
        AddHandler ibShuffle.Click, AddressOf ProcessShuffleButton
        AddHandler ibMute.Click, AddressOf ProcessMuteButton

        'the play button is in the original place
        ibPlay.Left = 5
        ibPlay.Top = 228
        ibPlay.Width = 36
        ibPlay.Height = 36
        ibPlay.Enabled = False

        ibPause.Left = 5
        ibPause.Top = 228
        ibPause.Width = 36
        ibPause.Height = 36
        ibPause.Visible = False
        ibPause.Enabled = False

        ibStop.Left = 41
        ibStop.Top = 234
        ibStop.Width = 24
        ibStop.Height = 24
        ibStop.Enabled = False

        ibBack.Left = 69
        ibBack.Top = 234
        ibBack.Width = 24
        ibBack.Height = 24
        ibBack.Enabled = False

        ibNext.Left = 94
        ibNext.Top = 234
        ibNext.Width = 24
        ibNext.Height = 24
        ibNext.Enabled = False


        ibShuffle.Left = 121
        ibShuffle.Top = 237
        ibShuffle.Width = 20
        ibShuffle.Height = 20
        ibShuffle.Enabled = False



        ibMute.Left = 141
        ibMute.Top = 237
        ibMute.Width = 20
        ibMute.Height = 20
        ibMute.Enabled = False


        prgTrackTime.Left = 6
        prgTrackTime.Top = 218
        ' 6 + 228 ends at 234, inside the 240-pixel client width.
        prgTrackTime.Width = 228

        prgTrackTime.Height = 9
        prgTrackTime.BarImage = "prgTrackTime_bar.jpg"
        prgTrackTime.SliderImage = "prgTrackTime_slider.jpg"
        prgTrackTime.Invalidate()


        prgVol.Left = 164
        prgVol.Top = 232
        prgVol.Width = 69
        prgVol.Height = 24
        prgVol.BarImage = "prgVolume_bar.jpg"
        prgVol.SliderImage = "prgVolume_slider.jpg"
        prgVol.Invalidate()

        Controls.Add(ibPlay)
        Controls.Add(ibPause)
        Controls.Add(ibStop)
        Controls.Add(ibBack)
        Controls.Add(ibNext)
        Controls.Add(ibShuffle)
        Controls.Add(ibMute)


        Controls.Add(prgTrackTime)
        Controls.Add(prgVol)

    End Sub
    'end build user interface

    Private Sub LoadButtonImages(ByVal button As ImageButton, ByVal imageName As String)
        ' Each button needs three files in the application folder: name.jpg, namePressed.jpg and
        ' nameDisabled.jpg.
        button.Image = LoadButtonImage(imageName)
        button.PressedImage = LoadButtonImage(imageName & "Pressed")
        button.DisabledImage = LoadButtonImage(imageName & "Disabled")
    End Sub

    Private Function LoadButtonImage(ByVal imageName As String) As Image
        Dim image As Image
        ' A missing file makes the Bitmap constructor throw during Load.
        image = New Bitmap(gstrAppPath & imageName & ".jpg")
        Return image
    End Function

    ''' <summary>
    ''' Sets button enablement and visibility for a state name. Any other string, including "",
    ''' matches no Case and only repaints the buttons.
    ''' </summary>
    Private Sub RedrawButtons(ByVal strPlayerState As String)

        Select Case strPlayerState

            Case "Paused"
                lblStateUsurper.Text = "Paused"
                ibPause.Visible = False
                ibPlay.Enabled = True
                ibPlay.Visible = True
            Case "Stopped"
                lblStateUsurper.Text = "Stopped"
                prgTrackTime.Value = 0
                lblTimeUsurper.Text = "00:00"
                ibPlay.Enabled = True
                ibPlay.Visible = True
                ibPause.Visible = False
                ibStop.Enabled = False
            Case "Playing"
                lblStateUsurper.Text = "Playing"
                ibPlay.Visible = False
                ibPause.Enabled = True
                ibPause.Visible = True
                ibStop.Enabled = True
                ibMute.Enabled = True
                ibShuffle.Enabled = True
            Case "Ready"
                lblStateUsurper.Text = "Ready"
                ibPlay.Enabled = True
                ibPlay.Visible = True
                ibPause.Visible = False
                ibStop.Enabled = False
            Case "Disconnected"
                ibPlay.Enabled = False
                ibPlay.Visible = True
                ibPause.Visible = False
                ibStop.Enabled = False
                ibBack.Enabled = False
                ibNext.Enabled = False
                ibMute.Enabled = False
                ibShuffle.Enabled = False
        End Select


        ' Refresh repaints each button immediately instead of waiting for the next paint.
        ibPlay.Refresh()
        ibPause.Refresh()
        ibStop.Refresh()
        ibBack.Refresh()
        ibNext.Refresh()
        ibShuffle.Refresh()
        ibMute.Refresh()

    End Sub

    Protected Overrides Sub OnActivated(ByVal e As System.EventArgs)
        'resume the status updates while the form is active
        gbSkipStatus = False
    End Sub

    ''' <summary>
    ''' Showing the options or tree form puts this form in the background, so polling pauses until
    ''' it is active again.
    ''' </summary>
    Protected Overrides Sub OnDeactivate(ByVal e As System.EventArgs)
        'no status updates while the form is in the background
        gbSkipStatus = True
    End Sub

End Class
