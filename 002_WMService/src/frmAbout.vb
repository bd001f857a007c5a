''' <summary>
''' About dialog that, on load, fills two labels with the web service version from WMPController and
''' the player's version info, then closes when Button1 is clicked.
''' </summary>
Public Class frmAbout
    Inherits System.Windows.Forms.Form
    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put version in label
        lblService.Text = "Web Service Version: " & WMPController.MajorVersion & "." & WMPController.BuildNumber
        ' The shared WMPController.objPlayer must already be set when this form loads, because
        ' versionInfo is read from it.
        lblWMPVersion.Text = "Windows Media Player Version: " & WMPController.objPlayer.versionInfo
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub pbLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbLogo.Click

    End Sub
End Class
