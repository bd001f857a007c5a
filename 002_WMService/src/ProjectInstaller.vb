Option Explicit On 
Option Strict On


Imports System.ComponentModel
Imports System.ServiceProcess
Imports Microsoft.Win32

<RunInstaller(True)> Public Class ProjectInstaller
    Inherits System.Configuration.Install.Installer

    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'Installer overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ServiceProcessInstaller1 As System.ServiceProcess.ServiceProcessInstaller
    Friend WithEvents ServiceInstaller1 As System.ServiceProcess.ServiceInstaller

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.ServiceProcessInstaller1 = New System.ServiceProcess.ServiceProcessInstaller
        Me.ServiceInstaller1 = New System.ServiceProcess.ServiceInstaller
        '
        'ServiceProcessInstaller1
        '
        Me.ServiceProcessInstaller1.Password = Nothing
        Me.ServiceProcessInstaller1.Username = Nothing
        '
        'ServiceInstaller1
        '
        Me.ServiceInstaller1.StartType = System.ServiceProcess.ServiceStartMode.Automatic
        Me.ServiceInstaller1.ServiceName = WMService.WMPService.SVC_NAME
        '
        'ProjectInstaller
        '
        Me.Installers.AddRange(New System.Configuration.Install.Installer() {Me.ServiceProcessInstaller1, Me.ServiceInstaller1})

    End Sub

    Protected Overrides Sub OnAfterInstall(ByVal savedState As System.Collections.IDictionary)
        MyBase.OnAfterInstall(savedState)
        Try
            Dim sk As RegistryKey
            sk = Registry.LocalMachine.OpenSubKey("System\\CurrentControlSet\\Services\\" & WMService.WMPService.SVC_NAME, True)
            If sk Is Nothing Then
                sk = Registry.LocalMachine.CreateSubKey("System\\CurrentControlSet\\Services\\" & WMService.WMPService.SVC_NAME)
            End If
            If Not (sk Is Nothing) Then
                sk.SetValue("Description", "Windows Media Control Server")
                sk.Close()
            End If
        Catch
        End Try
        Try
            Dim sc As New ServiceController(WMService.WMPService.SVC_NAME)
            ' Start the service once it has been installed
            sc.Start()
        Catch
        End Try
    End Sub
    Public Overrides Sub Uninstall(ByVal savedState As System.Collections.IDictionary)
        Try
            Dim sc As New ServiceController(WMService.WMPService.SVC_NAME)
            sc.Stop()
        Catch
        End Try
        MyBase.Uninstall(savedState)
    End Sub
End Class
