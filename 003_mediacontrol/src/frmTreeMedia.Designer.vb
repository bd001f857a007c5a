Partial Class frmTreeMedia
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnPlay As System.Windows.Forms.Button
    Friend WithEvents tvMediaList As System.Windows.Forms.TreeView
    Friend WithEvents CallBackTimer As System.Windows.Forms.Timer
    Friend WithEvents MainMenu As System.Windows.Forms.MainMenu
    Friend WithEvents ImageList As System.Windows.Forms.ImageList
    Friend WithEvents pbStatus As System.Windows.Forms.ProgressBar
    Friend WithEvents lblStatus As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tvMediaList = New System.Windows.Forms.TreeView
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnPlay = New System.Windows.Forms.Button
        Me.CallBackTimer = New System.Windows.Forms.Timer
        Me.MainMenu = New System.Windows.Forms.MainMenu
        Me.ImageList = New System.Windows.Forms.ImageList
        Me.pbStatus = New System.Windows.Forms.ProgressBar
        Me.lblStatus = New System.Windows.Forms.Label
        '
        'tvMediaList
        '
        Me.tvMediaList.ImageIndex = -1
        Me.tvMediaList.Location = New System.Drawing.Point(0, 8)
        Me.tvMediaList.SelectedImageIndex = -1
        Me.tvMediaList.Size = New System.Drawing.Size(240, 224)
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(168, 240)
        Me.btnCancel.Size = New System.Drawing.Size(64, 20)
        Me.btnCancel.Text = "Cancel"
        '
        'btnPlay
        '
        Me.btnPlay.Enabled = False
        Me.btnPlay.Location = New System.Drawing.Point(96, 240)
        Me.btnPlay.Size = New System.Drawing.Size(64, 20)
        Me.btnPlay.Text = "Play"
        '
        'CallBackTimer
        '
        Me.CallBackTimer.Enabled = True
        '
        'ImageList
        '
        Me.ImageList.ImageSize = New System.Drawing.Size(16, 16)
        '
        'pbStatus
        '
        Me.pbStatus.Location = New System.Drawing.Point(0, 216)
        Me.pbStatus.Size = New System.Drawing.Size(240, 16)
        Me.pbStatus.Visible = False
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(8, 240)
        Me.lblStatus.Size = New System.Drawing.Size(88, 20)
        '
        'frmTreeMedia
        '
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.pbStatus)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnPlay)
        Me.Controls.Add(Me.tvMediaList)
        Me.Menu = Me.MainMenu
        Me.Text = "Media"

    End Sub

End Class
