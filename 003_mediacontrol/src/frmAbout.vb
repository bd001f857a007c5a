''' <summary>
''' Shows an About box whose label and OK button are built in code in the constructor. On Load the
''' label gets the program name and, on a second line, the service version, formed by joining
''' gstrWSMajorVersion and gstrWSBuildNumber with a dot. OK closes the form, which disposes it.
''' </summary>
Public Class frmAbout
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblAbout As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button

    Public Sub New()
        MyBase.New()

        Me.lblAbout = New System.Windows.Forms.Label
        Me.btnOK = New System.Windows.Forms.Button
        Me.lblAbout.Location = New System.Drawing.Point(8, 16)
        Me.lblAbout.Size = New System.Drawing.Size(224, 48)
        Me.btnOK.Location = New System.Drawing.Point(168, 232)
        Me.btnOK.Size = New System.Drawing.Size(64, 20)
        Me.btnOK.Text = "OK"
        Me.ClientSize = New System.Drawing.Size(240, 263)
        Me.Controls.Add(Me.lblAbout)
        Me.Controls.Add(Me.btnOK)
        Me.Text = "About"
    End Sub

    ''' <summary>
    ''' With major version 1 and build 42 the second line reads "Service Version: 1.42", which is
    ''' what AboutShowsTheServiceVersion checks for.
    ''' </summary>
    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The service version is the one the last Connect read.
        lblAbout.Text = "Media Control" & vbCrLf & "Service Version: " & gstrWSMajorVersion & "." & gstrWSBuildNumber
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

End Class
