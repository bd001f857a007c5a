Partial Class frmOptions
    Inherits System.Windows.Forms.Form

	'Required by the Windows Form Designer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents txtRefreshTime As System.Windows.Forms.TextBox
    Friend WithEvents lblRefreshTime As System.Windows.Forms.Label
    Friend WithEvents txtServerName As System.Windows.Forms.TextBox
    Friend WithEvents txtIISVDir As System.Windows.Forms.TextBox
    Friend WithEvents txtServiceName As System.Windows.Forms.TextBox
    Friend WithEvents lblIISVDir As System.Windows.Forms.Label
    Friend WithEvents lblServiceName As System.Windows.Forms.Label
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents chkTrackRemaining As System.Windows.Forms.CheckBox
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents chkAutoPlayLists As System.Windows.Forms.CheckBox
    Friend WithEvents chkAdvancedUI As System.Windows.Forms.CheckBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.txtServerName = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnSave = New System.Windows.Forms.Button
        Me.txtRefreshTime = New System.Windows.Forms.TextBox
        Me.lblRefreshTime = New System.Windows.Forms.Label
        Me.txtIISVDir = New System.Windows.Forms.TextBox
        Me.txtServiceName = New System.Windows.Forms.TextBox
        Me.lblIISVDir = New System.Windows.Forms.Label
        Me.lblServiceName = New System.Windows.Forms.Label
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.chkTrackRemaining = New System.Windows.Forms.CheckBox
        Me.lblPassword = New System.Windows.Forms.Label
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.chkAdvancedUI = New System.Windows.Forms.CheckBox
        Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel
        Me.chkAutoPlayLists = New System.Windows.Forms.CheckBox
        '
        'txtServerName
        '
        Me.txtServerName.Location = New System.Drawing.Point(112, 16)
        Me.txtServerName.Size = New System.Drawing.Size(112, 22)
        Me.txtServerName.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Text = "Media Computer"
        '
        'btnSave
        '
        Me.btnSave.Enabled = False
        Me.btnSave.Location = New System.Drawing.Point(152, 232)
        Me.btnSave.Text = "Save"
        '
        'txtRefreshTime
        '
        Me.txtRefreshTime.Location = New System.Drawing.Point(112, 112)
        Me.txtRefreshTime.Size = New System.Drawing.Size(112, 22)
        Me.txtRefreshTime.Text = ""
        '
        'lblRefreshTime
        '
        Me.lblRefreshTime.Location = New System.Drawing.Point(8, 112)
        Me.lblRefreshTime.Size = New System.Drawing.Size(128, 23)
        Me.lblRefreshTime.Text = "Refresh Time (ms)"
        '
        'txtIISVDir
        '
        Me.txtIISVDir.Location = New System.Drawing.Point(112, 48)
        Me.txtIISVDir.ReadOnly = True
        Me.txtIISVDir.Size = New System.Drawing.Size(112, 22)
        Me.txtIISVDir.Text = ""
        '
        'txtServiceName
        '
        Me.txtServiceName.Location = New System.Drawing.Point(112, 80)
        Me.txtServiceName.ReadOnly = True
        Me.txtServiceName.Size = New System.Drawing.Size(112, 22)
        Me.txtServiceName.Text = ""
        '
        'lblIISVDir
        '
        Me.lblIISVDir.Location = New System.Drawing.Point(8, 48)
        Me.lblIISVDir.Text = "TCP Port"
        '
        'lblServiceName
        '
        Me.lblServiceName.Location = New System.Drawing.Point(8, 80)
        Me.lblServiceName.Text = "Service Name"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.Add(Me.MenuItem1)
        '
        'MenuItem1
        '
        Me.MenuItem1.Text = ""
        '
        'chkTrackRemaining
        '
        Me.chkTrackRemaining.Location = New System.Drawing.Point(8, 232)
        Me.chkTrackRemaining.Size = New System.Drawing.Size(136, 24)
        Me.chkTrackRemaining.Text = "Tracktime Remaining"
        '
        'lblPassword
        '
        Me.lblPassword.Location = New System.Drawing.Point(8, 144)
        Me.lblPassword.Size = New System.Drawing.Size(104, 23)
        Me.lblPassword.Text = "Service Password"
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(112, 144)
        Me.txtPassword.Size = New System.Drawing.Size(112, 22)
        Me.txtPassword.Text = ""
        '
        'chkAdvancedUI
        '
        Me.chkAdvancedUI.Enabled = False
        Me.chkAdvancedUI.Location = New System.Drawing.Point(8, 184)
        Me.chkAdvancedUI.Size = New System.Drawing.Size(160, 20)
        Me.chkAdvancedUI.Text = "Advanced UI"
        '
        'chkAutoPlayLists
        '
        Me.chkAutoPlayLists.Location = New System.Drawing.Point(8, 208)
        Me.chkAutoPlayLists.Size = New System.Drawing.Size(168, 24)
        Me.chkAutoPlayLists.Text = "Include Auto PlayLists"
        '
        'frmOptions
        '
        Me.ClientSize = New System.Drawing.Size(234, 263)
        Me.Controls.Add(Me.chkAutoPlayLists)
        Me.Controls.Add(Me.chkAdvancedUI)
        Me.Controls.Add(Me.chkTrackRemaining)
        Me.Controls.Add(Me.lblServiceName)
        Me.Controls.Add(Me.lblIISVDir)
        Me.Controls.Add(Me.txtServiceName)
        Me.Controls.Add(Me.txtIISVDir)
        Me.Controls.Add(Me.txtServerName)
        Me.Controls.Add(Me.txtRefreshTime)
        Me.Controls.Add(Me.lblRefreshTime)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblPassword)
        Me.Controls.Add(Me.txtPassword)
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Text = "Options"

    End Sub

End Class
