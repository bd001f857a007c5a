' Serves as the interactive window. Loading it sets WMPController.bolInteractive. Its menu opens
' the config and about forms without blocking, and both exit paths close it. The button also
' closes and clears WMPController.sr when bolDebug is set.
Partial Public Class frmNotAService
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        ' VB's And evaluates both sides; setting sr to Nothing after Close makes later checks skip
        ' it, so it is not closed twice.
        If WMPController.bolDebug And WMPController.sr IsNot Nothing Then
            WMPController.sr.Close()
            WMPController.sr = Nothing
        End If
        Me.Close()
    End Sub


    Private Sub mnuConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConfig.Click
        ' Show does not block, so several config forms can be open at once; the tray uses
        ' ShowDialog instead.
        Dim frmConfigForm As New frmConfig
        frmConfigForm.Show()

    End Sub

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub


    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        Dim frmAboutForm As New frmAbout
        frmAboutForm.Show()
    End Sub

    Private Sub frmNotAService_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        WMPController.bolInteractive = True
    End Sub
End Class
