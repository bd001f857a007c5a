Imports System.ComponentModel

Partial Public Class frmMediaPlayback
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub frmMediaPlayback_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
    End Sub

    Protected Overrides Sub OnActivated(ByVal e As System.EventArgs)
    End Sub

    Protected Overrides Sub OnDeactivate(ByVal e As System.EventArgs)
    End Sub


    ''' <summary>
    ''' A user's close of the window is cancelled and the form is minimized instead, so the player
    ''' control and its playback survive; a dialog, the program's exit or a shutdown closes it.
    ''' </summary>
    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
        If e.CloseReason = CloseReason.UserClosing And Not Me.Modal Then
            e.Cancel = True
            Me.WindowState = FormWindowState.Minimized
        End If
    End Sub

    Private Sub AxWindowsMediaPlayer1_PlayStateChange(ByVal sender As Object, ByVal e As AxMicrosoft.MediaPlayer.Interop._WMPOCXEvents_PlayStateChangeEvent) Handles AxWindowsMediaPlayer1.PlayStateChange
        ' Full screen is used only while playing video. AndAlso reads currentMedia only when the
        ' state is Playing, so audio stays in the window.
        If AxWindowsMediaPlayer1.playState = Microsoft.MediaPlayer.Interop.WMPPlayState.wmppsPlaying AndAlso AxWindowsMediaPlayer1.currentMedia.getItemInfo("MediaType") = "video" Then
            AxWindowsMediaPlayer1.fullScreen = True
        End If
    End Sub


End Class
