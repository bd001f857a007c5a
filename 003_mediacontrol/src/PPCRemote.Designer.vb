Partial Class ppcremote
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents lblState As System.Windows.Forms.Label
    Friend WithEvents lblTime As System.Windows.Forms.Label
    Friend WithEvents pbAlbumArt As System.Windows.Forms.PictureBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents MenuOptions As System.Windows.Forms.MenuItem
    Friend WithEvents MenuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents MenuSelect As System.Windows.Forms.MenuItem
    Friend WithEvents MenuTools As System.Windows.Forms.MenuItem
    Friend WithEvents MenuConnect As System.Windows.Forms.MenuItem
    Friend WithEvents MenuSeparator As System.Windows.Forms.MenuItem

    Private Sub InitializeComponent()
        Me.Timer1 = New System.Windows.Forms.Timer
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuSelect = New System.Windows.Forms.MenuItem
        Me.MenuTools = New System.Windows.Forms.MenuItem
        Me.MenuAbout = New System.Windows.Forms.MenuItem
        Me.MenuSeparator = New System.Windows.Forms.MenuItem
        Me.MenuOptions = New System.Windows.Forms.MenuItem
        Me.MenuConnect = New System.Windows.Forms.MenuItem
        Me.lblState = New System.Windows.Forms.Label
        Me.lblTime = New System.Windows.Forms.Label
        Me.pbAlbumArt = New System.Windows.Forms.PictureBox
        Me.lblStatus = New System.Windows.Forms.Label
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 2000
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.Add(Me.MenuSelect)
        Me.MainMenu1.MenuItems.Add(Me.MenuTools)
        '
        'MenuSelect
        '
        Me.MenuSelect.Enabled = False
        Me.MenuSelect.Text = "Select"
        '
        'MenuTools
        '
        Me.MenuTools.MenuItems.Add(Me.MenuAbout)
        Me.MenuTools.MenuItems.Add(Me.MenuSeparator)
        Me.MenuTools.MenuItems.Add(Me.MenuOptions)
        Me.MenuTools.MenuItems.Add(Me.MenuConnect)
        Me.MenuTools.Text = "Tools"
        '
        'MenuAbout
        '
        Me.MenuAbout.Text = "About"
        '
        'MenuSeparator
        '
        Me.MenuSeparator.Text = "-"
        '
        'MenuOptions
        '
        Me.MenuOptions.Text = "Options"
        '
        'MenuConnect
        '
        Me.MenuConnect.Text = "Connect"
        '
        'lblState
        '
        Me.lblState.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular)
        Me.lblState.ForeColor = System.Drawing.Color.GreenYellow
        Me.lblState.Location = New System.Drawing.Point(10, 203)
        Me.lblState.Size = New System.Drawing.Size(182, 12)
        Me.lblState.Text = "Disconnected"
        '
        'lblTime
        '
        Me.lblTime.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular)
        Me.lblTime.ForeColor = System.Drawing.Color.GreenYellow
        Me.lblTime.Location = New System.Drawing.Point(206, 203)
        Me.lblTime.Size = New System.Drawing.Size(40, 12)
        Me.lblTime.Text = "00:00"
        '
        'pbAlbumArt
        '
        Me.pbAlbumArt.Location = New System.Drawing.Point(32, 32)
        Me.pbAlbumArt.Size = New System.Drawing.Size(176, 160)
        '
        'lblStatus
        '
        Me.lblStatus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular)
        Me.lblStatus.ForeColor = System.Drawing.Color.GreenYellow
        Me.lblStatus.Location = New System.Drawing.Point(10, 7)
        Me.lblStatus.Size = New System.Drawing.Size(204, 14)
        '
        'ppcremote
        '
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(240, 279)
        Me.Controls.Add(Me.lblState)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.lblTime)
        Me.Controls.Add(Me.pbAlbumArt)
        Me.Menu = Me.MainMenu1
        Me.Text = "Media Control"

    End Sub

End Class
