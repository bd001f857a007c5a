Partial Public Class frmSysTray
    Inherits System.Windows.Forms.Form

    Private WithEvents notifyicon As System.Windows.Forms.NotifyIcon

    ' Designer vars
    Private components As System.ComponentModel.IContainer

    Public Overloads Sub Dispose()
        MyBase.Dispose()
        components.Dispose()
    End Sub

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.notifyicon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.notifyicon.Text = ""
        Me.notifyicon.Visible = True
        '
        'frmSysTray
        '
        Me.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(128, 120)
        Me.ControlBox = False
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSysTray"
        Me.Opacity = 0.0R
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual

    End Sub

End Class
