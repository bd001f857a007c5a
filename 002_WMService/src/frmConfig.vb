Partial Public Class frmConfig
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' This is set by either edit and decides whether Save writes anything.
    ''' </summary>
    Dim Changed As Boolean

    Private Sub frmConfig_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        txtPassword.Text = ReadSetting("password")
        ' This expects the "True" or "False" text that CStr writes on save; no debug key yet is off.
        Dim strDebug As String = ReadSetting("debug")
        chkDebug.Checked = strDebug <> "" AndAlso CBool(strDebug)
        ' Filling the fields above raises both change handlers, so the flag and the button caption
        ' are reset after them.
        Me.Changed = False
        btnClose.Text = "&Close"
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub txtPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPassword.TextChanged
        Me.Changed = True
        btnClose.Text = "&Save"
    End Sub
    Private Sub chkDebug_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDebug.CheckStateChanged
        Me.Changed = True
        btnClose.Text = "&Save"
    End Sub

    ''' <summary>
    ''' Settings are written only when something changed. Cancel never writes.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        If Me.Changed Then
            Me.SaveSetting("password", Me.txtPassword.Text)
            Me.SaveSetting("debug", CStr(Me.chkDebug.Checked))
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' This edits the config file next to the running assembly, for example app.exe becomes
    ''' app.exe.config. It updates the matching add key under /configuration/appSettings, or appends
    ''' one, and then rewrites the whole file. That appSettings node must already exist.
    ''' </summary>
    Public Sub SaveSetting(ByVal key As String, ByVal value As String)

        Dim FileName As String = Reflection.Assembly.GetExecutingAssembly.Location & ".config"
        Dim appSettingsNode As System.Xml.XmlNode 'This will hold the appSettings node.

        ' Open
        Dim xmlDoc As System.Xml.XmlDocument = New System.Xml.XmlDocument()
        ' With no resolver, loading fetches no external DTD or entity.
        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(FileName)

        'Fill the appSettingsNode variable with the appSettings node.
        appSettingsNode = xmlDoc.SelectSingleNode("/configuration/appSettings")

        'Look for the add node. With an XPath Expression you can set the key you are looking for.
        Dim settingsNode As System.Xml.XmlNode = appSettingsNode.SelectSingleNode("add[@key='" & key & "']")

        'If the key has been found, change the value, if not, add the key and the value.
        If Not settingsNode Is Nothing Then
            'Replace the old key value with the new one.
            settingsNode.Attributes("value").Value = value
        Else 'The key was not found. We now have to add a new key.
            Dim newKeyNode As System.Xml.XmlElement = xmlDoc.CreateElement("add")
            newKeyNode.SetAttribute("key", key)
            newKeyNode.SetAttribute("value", value)
            xmlDoc.SelectSingleNode("/configuration/appSettings").AppendChild(newKeyNode)
        End If

        xmlDoc.Save(FileName)

    End Sub

    ''' <summary>
    ''' Returns "" when the key is absent, and reads the same file SaveSetting writes.
    ''' </summary>
    Public Function ReadSetting(ByVal key As String) As String
        Dim FileName As String = Reflection.Assembly.GetExecutingAssembly.Location & ".config"
        Dim appSettingsNode As System.Xml.XmlNode

        Dim xmlDoc As System.Xml.XmlDocument = New System.Xml.XmlDocument()
        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(FileName)

        'Fill the appSettingsNode variable with the appSettings node.
        appSettingsNode = xmlDoc.SelectSingleNode("/configuration/appSettings")

        'This time we don't need to find the key value, we must return the node so we find it with an XPath expression
        Dim settingsNode As System.Xml.XmlNode = appSettingsNode.SelectSingleNode("add[@key='" & key & "']")

        If Not settingsNode Is Nothing Then
            Return settingsNode.Attributes("value").Value
        Else
            Return ""
        End If

    End Function

End Class
