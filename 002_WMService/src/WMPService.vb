Option Explicit On 

Imports System
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Tcp
Imports System.ServiceProcess
Public Class WMPService
    Inherits System.ServiceProcess.ServiceBase

    'Service overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer
    Private Shared evt As New EventLog("Application")
    Public Shared SVC_NAME As String = "Media Control Server"
    Private Shared bolAlreadyRunning As Boolean = False

    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub
    <STAThread()> _
    Public Shared Sub Main(ByVal CmdArgs() As String)
        Dim intRunning As Integer
        intRunning = 0
        evt.Source = SVC_NAME
        If CmdArgs.Length > 0 Then
            If CmdArgs(0).ToUpper = "INTERACTIVE" Then
                intRunning = 1
            End If
        End If

        If intRunning = 1 Then

            Dim wmps As New WMPService
            wmps.OnStart(CmdArgs)
            If bolAlreadyRunning = False Then
                Dim sysTry As New frmSysTray
                sysTry.ShowDialog()
            Else
                wmps.Dispose()
                wmps = Nothing
            End If
        Else
            evt.WriteEntry(SVC_NAME & " Service initialising")

            Dim ServicesToRun() As System.ServiceProcess.ServiceBase
            ServicesToRun = New System.ServiceProcess.ServiceBase() {New WMPService}
            System.ServiceProcess.ServiceBase.Run(ServicesToRun)
        End If
    End Sub
    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  
    'Do not modify it using the code editor.
    '
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
        '
        'WMService
        '
        Me.ServiceName = "PPCMediaHost"
    End Sub
    ''' <summary>
    ''' Start the remoting listener object for the service
    ''' </summary>
    ''' <param name="args"></param>
    ''' <remarks></remarks>
    Protected Overloads Overrides Sub OnStart(ByVal args() As String)
        ' Start the windows media player object service
        If args.Length = 0 Then
            evt.WriteEntry(SVC_NAME & " service started, dir: " & Directory.GetCurrentDirectory)
        End If
        ' The service manager starts services in the system folder; the program's files are
        ' beside it.
        Directory.SetCurrentDirectory(AppDomain.CurrentDomain.BaseDirectory)
        RemotingConfiguration.Configure("WMService.exe.config")

    End Sub
    ''' <summary>
    ''' Any tidy up work that may be required
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overloads Overrides Sub OnStop()
        evt.WriteEntry(SVC_NAME & " service stopped")
    End Sub

End Class
