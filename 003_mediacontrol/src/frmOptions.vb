' Edits the connection settings and display flags kept in shared globals: it loads them with
' ReadConfig when the form opens and writes them back to mediacontrol.xml in the application
' folder. Each edit handler asks CheckSaveOK whether every required field is valid and, if so,
' enables Save. The enabled state of Save also serves as the unsaved-changes flag that the closing
' handler checks. Saving rebuilds the XML from the controls, reloads the globals, rebuilds the
' player URL and closes the form. Any text box showing focus raises the on-screen input panel, and
' closing hides it.
Option Strict Off
Option Explicit On 
Imports  Microsoft.WindowsCE.Forms
Public Class frmOptions

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call
		
	End Sub

    Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' ReadConfig must fill the globals before they are copied into the controls. Setting each
        ' Text fires its TextChanged handler, which may enable Save. Save is therefore disabled
        ' last, so an untouched form starts with nothing to save.
        Call ReadConfig()

        'Set the Form fields with values from the config file
        txtServerName.Text = gstrServerName
        txtIISVDir.Text = gstrIISVDir
        txtServiceName.Text = gstrServiceName
        txtRefreshTime.Text = gstrRefreshTime
        txtPassword.Text = gstrPassword

        chkTrackRemaining.Checked = gbTrackRemainingDisplay
        chkAdvancedUI.Checked = gbAdvancedUI
        chkAutoPlayLists.Checked = gbAutoPlaylistOn

        btnSave.Enabled = False

    End Sub

    Private Sub SaveConfig()

        Dim xmlDoc As Xml.XmlDocument
        Dim xmlNode As Xml.XmlNode

        xmlDoc = New Xml.XmlDocument

        ' Root Node
        xmlNode = xmlDoc.AppendChild(xmlDoc.CreateElement("PPCRemoteConfig"))

        ' Each attribute is created and attached first, then fetched by name to set its value.
        ' With Option Strict Off, the check box booleans are written as their string form, "True"
        ' or "False".
        xmlNode.Attributes.SetNamedItem(xmlDoc.CreateAttribute("ServerName"))
        xmlNode.Attributes.GetNamedItem("ServerName").Value = txtServerName.Text
        xmlNode.Attributes.SetNamedItem(xmlDoc.CreateAttribute("IISVDir"))
        xmlNode.Attributes.GetNamedItem("IISVDir").Value = txtIISVDir.Text
        xmlNode.Attributes.SetNamedItem(xmlDoc.CreateAttribute("ServiceName"))
        xmlNode.Attributes.GetNamedItem("ServiceName").Value = txtServiceName.Text
        xmlNode.Attributes.SetNamedItem(xmlDoc.CreateAttribute("RefreshTime"))
        xmlNode.Attributes.GetNamedItem("RefreshTime").Value = txtRefreshTime.Text
        xmlNode.Attributes.SetNamedItem(xmlDoc.CreateAttribute("Password"))
        xmlNode.Attributes.GetNamedItem("Password").Value = txtPassword.Text
        xmlNode.Attributes.SetNamedItem(xmlDoc.CreateAttribute("TrackTimeRemaining"))
        xmlNode.Attributes.GetNamedItem("TrackTimeRemaining").Value = chkTrackRemaining.Checked
        xmlNode.Attributes.SetNamedItem(xmlDoc.CreateAttribute("AdvancedUI"))
        xmlNode.Attributes.GetNamedItem("AdvancedUI").Value = chkAdvancedUI.Checked
        xmlNode.Attributes.SetNamedItem(xmlDoc.CreateAttribute("AutoPlayListOn"))
        xmlNode.Attributes.GetNamedItem("AutoPlayListOn").Value = chkAutoPlayLists.Checked

        ' gstrAppPath is joined directly to the file name, so it must already end with a path
        ' separator.
        xmlDoc.Save(gstrAppPath & "mediacontrol.xml")
        ' Save is disabled before Me.Close, so the Closing handler sees no pending changes and
        ' does not ask to save again.
        btnSave.Enabled = False
        Call ReadConfig() 'To update other forms

        ' Update the global player URL from the current config
        gstrPlayerURL = "http://" & gstrServerName & ":" & gstrIISVDir & "/" & gstrServiceName

        Me.Close()

    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        SaveConfig()
    End Sub

    Private Sub txtRefreshTime_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRefreshTime.TextChanged

        ' Val gives 0 for empty or non-numeric text, so such input also disables Save. The message
        ' appears only when Save was enabled, so editing "1500" to "150" warns once and not on
        ' every later keystroke.
        If Val(txtRefreshTime.Text) < 1000 Then
            If btnSave.Enabled = True Then
                MsgBox("Refresh Time must be a number greater than 1000")
            End If
            btnSave.Enabled = False
        Else
            If CheckSaveOK() Then btnSave.Enabled = True
        End If

    End Sub

    Private Sub txtServerName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtServerName.TextChanged

        If txtServerName.Text = "" Then
            btnSave.Enabled = False
        Else
            If CheckSaveOK() Then btnSave.Enabled = True
        End If
        'Force a re-load
        gMediaListPlayLists = Nothing
        gMediaListArtists = Nothing
        gMediaListAlbums = Nothing
        gMediaListGenres = Nothing
    End Sub

    Private Sub txtIISVDir_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtIISVDir.TextChanged

        If txtIISVDir.Text = "" Then
            btnSave.Enabled = False
        Else
            If CheckSaveOK() Then btnSave.Enabled = True
        End If
    End Sub

    Private Sub txtServiceName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtServiceName.TextChanged

        If txtServiceName.Text = "" Then
            btnSave.Enabled = False
        Else
            If CheckSaveOK() Then btnSave.Enabled = True
        End If
    End Sub

	''' <summary>
	''' Has no declared return type, so it returns a Boolean inside an Object. For example, a
	''' refresh time of "999" makes it False even when every text field is filled.
	''' </summary>
	Function CheckSaveOK()

        CheckSaveOK = True

        If txtServerName.Text = "" Then CheckSaveOK = False
        If txtIISVDir.Text = "" Then CheckSaveOK = False
        If txtServiceName.Text = "" Then CheckSaveOK = False
        If Val(txtRefreshTime.Text) < 1000 Then CheckSaveOK = False

	End Function

    Private Sub chkTrackRemaining_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTrackRemaining.CheckStateChanged
        ' This flag changes the global at once, while the other settings reach the globals only
        ' after a save. Like every handler here, it can only enable Save, so toggling a box back
        ' does not disable it.
        gbTrackRemainingDisplay = chkTrackRemaining.Checked
        If CheckSaveOK() Then btnSave.Enabled = True
    End Sub

    Private Sub txtPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPassword.TextChanged
        If CheckSaveOK() Then btnSave.Enabled = True
    End Sub

    Private Sub chkAutoPlayLists_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAutoPlayLists.CheckStateChanged

        ' CheckSaveOK already rejects an empty service name, so this first test only adds the
        ' explicit disable.
        If txtServiceName.Text = "" Then
            btnSave.Enabled = False
        Else
            If CheckSaveOK() Then btnSave.Enabled = True
        End If

    End Sub

    Private Sub chkAdvancedUI_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAdvancedUI.CheckStateChanged
        If CheckSaveOK() Then btnSave.Enabled = True
    End Sub


    Private Sub nudConnectAttempts_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If CheckSaveOK() Then btnSave.Enabled = True
    End Sub

    Private Sub frmOptions_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim result As MsgBoxResult

        ' When Save is disabled, result keeps its default value, which is not Yes, so nothing is
        ' saved.
        If btnSave.Enabled = True Then
            result = MsgBox("Do you wish to save changes", MsgBoxStyle.YesNo)
        End If
        If result = MsgBoxResult.Yes Then
            SaveConfig()
        End If

        InputPanel1.Enabled = False
    End Sub

    Private Sub txtPassword_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPassword.GotFocus
        InputPanel1.Enabled = True
    End Sub

    Private Sub txtRefreshTime_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRefreshTime.GotFocus
        InputPanel1.Enabled = True
    End Sub

    Private Sub txtServerName_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtServerName.GotFocus
        InputPanel1.Enabled = True
    End Sub

    Private Sub txtIISVDir_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIISVDir.GotFocus
        InputPanel1.Enabled = True
    End Sub

    Private Sub txtServiceName_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtServiceName.GotFocus
        InputPanel1.Enabled = True

    End Sub


End Class
