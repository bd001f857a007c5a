' Runs the program from the system tray. The constructor hides the form and builds a NotifyIcon
' whose right-click menu opens the config and about forms as modal dialogs, or exits. Hovering
' over the icon sets its tooltip to the artist from a WMPController kept for the form's lifetime.
Partial Public Class frmSysTray
    Inherits System.Windows.Forms.Form

    Private tempobjPlayer As New WMPController
    ''' <summary>
    ''' The icon loads from the current working directory while the form is constructed, so if the
    ''' file is missing there, creating the form throws.
    ''' </summary>
    Private icoMediaControl As New System.Drawing.Icon(System.IO.Directory.GetCurrentDirectory & "\mediacontrol.ico")

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        Me.Hide()
        Initializenotifyicon()
    End Sub
    Private Sub Initializenotifyicon()

        Me.notifyicon = New System.Windows.Forms.NotifyIcon()
        Me.notifyicon.Icon = icoMediaControl
        Me.notifyicon.Text = "Right Click for the menu"
        Me.notifyicon.Visible = True

        'This code creates a shortcutmenu that displays 3 options when you 
        'right-click(clickor ) the mouse over the tray icon.  
        Dim mymenu(3) As System.Windows.Forms.MenuItem
        mymenu(0) = New System.Windows.Forms.MenuItem("Config", New System.EventHandler(AddressOf ShowFormSelect))
        mymenu(0).DefaultItem = True
        mymenu(1) = New System.Windows.Forms.MenuItem("About", New System.EventHandler(AddressOf ShowFormAbout))
        ' A "-" caption draws a separator line between About and Exit.
        mymenu(2) = New System.Windows.Forms.MenuItem("-")
        mymenu(3) = New System.Windows.Forms.MenuItem("Exit", New System.EventHandler(AddressOf ExitSelect))

        'Assigns the shortcutmenu to the notifyicon.
        Dim contextmenu As New System.Windows.Forms.ContextMenu(mymenu)
        Me.notifyicon.ContextMenu = contextmenu
    End Sub

    Public Sub ShowFormSelect(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim f As New frmConfig
        f.ShowDialog()
    End Sub
    Public Sub ShowFormAbout(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim f As New frmAbout
        f.ShowDialog()
    End Sub


    ' This Exit Option exits this sample, but will not shut down 
    ' other Applications that have ran through this Notify Icon
    Public Sub ExitSelect(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Hiding the icon first removes it from the tray at once instead of leaving it until the
        ' mouse next passes over it.
        Me.notifyicon.Visible = False
        Me.Close()
    End Sub

    Public Sub VideoSelect(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim f As New frmMediaPlayback
        ' ShowDialog makes the form modal, so its OnFormClosing lets a user's close go through
        ' instead of minimizing.
        f.ShowDialog()
    End Sub

    Private Sub notifyicon_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles notifyicon.MouseMove
        Try
            ' Tooltip text over 63 characters throws, so the name is cut; a 70-character name
            ' keeps its first 63. Any exception keeps the previous tooltip.
            notifyicon.Text = Strings.Left(tempobjPlayer.GetCurrentTrackName("Artist"), 63)
            If notifyicon.Text = "" Then
                notifyicon.Text = "Right Click for the menu"
            End If
        Catch
        End Try
    End Sub

    Private Sub frmSysTray_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

    End Sub

End Class
