Imports System.Diagnostics
Imports System.Net.Sockets
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' WMService's files copied to a folder of their own and started as a user starts them, as a
''' service under mono-service or INTERACTIVE, from that folder or another, with the client's
''' proxy pointed at it.
''' </summary>
Public Class ServiceProcess
    Implements IDisposable

    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "wmservice-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Proxy As New mediacontrol.wmremote.WMPControllerService
    Private ReadOnly host As Process

    Public Sub New(ByVal port As Integer, ByVal interactive As Boolean, Optional ByVal debug As Boolean = False, Optional ByVal workingDirectory As String = Nothing)
        Directory.CreateDirectory(Folder)
        For Each file As String In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory)
            IO.File.Copy(file, Path.Combine(Folder, Path.GetFileName(file)))
        Next
        Dim config As String = Path.Combine(Folder, "WMService.exe.config")
        IO.File.WriteAllText(config, IO.File.ReadAllText(config).Replace("port=""81""", "port=""" & port & """").Replace("""debug"" value=""False""", """debug"" value=""" & debug & """"))
        Dim program As String = Path.Combine(Folder, "WMService.exe")
        Dim start As New ProcessStartInfo(If(interactive, "mono", "mono-service"), If(interactive, program & " INTERACTIVE", "--no-daemon -l:" & Path.Combine(Folder, "service.lock") & " " & program))
        start.WorkingDirectory = If(workingDirectory, Folder)
        start.UseShellExecute = False
        start.EnvironmentVariables("MONO_IOMAP") = "all"
        host = Process.Start(start)
        Proxy.Url = "http://localhost:" & port & "/WMPController.soap"
        Dim deadline As DateTime = DateTime.Now.AddSeconds(30)
        Do
            Try
                Using client As New TcpClient("localhost", port)
                End Using
                Exit Do
            Catch ex As SocketException When DateTime.Now < deadline
                Thread.Sleep(200)
            End Try
        Loop
        ' Interactive, the tray is built after the channel opens; Mono's forms are not safe to
        ' build on two threads at once, so the first call waits for it as a user would.
        If interactive Then Thread.Sleep(2000)
    End Sub

    Public ReadOnly Property Running() As Boolean
        Get
            Return Not host.HasExited
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not host.HasExited Then host.Kill()
        host.WaitForExit()
        Directory.Delete(Folder, True)
    End Sub
End Class

''' <summary>
''' The service on port 81, where the client's settings point, shared by the remote call and client
''' tests.
''' </summary>
Public Class ServiceFixture
    Inherits ServiceProcess

    Public Sub New()
        MyBase.New(81, False)
    End Sub
End Class

<CollectionDefinition("service")>
Public Class ServiceCollection
    Implements ICollectionFixture(Of ServiceFixture)
End Class

Public Module Harness

    Private playerThread As Thread

    ''' <summary>
    ''' As in the tray program, WMPController is first built on a thread that then runs a message
    ''' loop for its playback window. This comes before any SOAP client runs here, since after one
    ''' Mono's ConfigurationSettings reads no appSettings in this process, so the tests that build
    ''' WMService's controller here run in a process of their own.
    ''' </summary>
    Public Sub StartPlayerThread()
        If playerThread IsNot Nothing Then Return
        Dim ready As New ManualResetEvent(False)
        playerThread = New Thread(
            Sub()
                Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(GetType(WMService.WMPController).TypeHandle)
                ready.Set()
                Application.Run()
            End Sub)
        playerThread.IsBackground = True
        playerThread.Start()
        ready.WaitOne()
    End Sub

    Public Function Run(ByVal fileName As String, ByVal arguments As String, ByVal ParamArray environment() As String) As String
        Dim start As New ProcessStartInfo(fileName, arguments)
        start.UseShellExecute = False
        start.RedirectStandardOutput = True
        start.EnvironmentVariables("MONO_IOMAP") = "all"
        For i As Integer = 0 To environment.Length - 1 Step 2
            start.EnvironmentVariables(environment(i)) = environment(i + 1)
        Next
        Using child As Process = Process.Start(start)
            Dim output As String = child.StandardOutput.ReadToEnd()
            child.WaitForExit()
            Return output
        End Using
    End Function

    ''' <summary>
    ''' Waits on another thread for a visible form of this type, such as the one a modal
    ''' MsgBox or ShowDialog opens, and runs the action on it on the form's own thread.
    ''' </summary>
    Public Sub WhenShown(ByVal typeName As String, ByVal action As Action(Of Form))
        Dim watcher As New Thread(
            Sub()
                Dim deadline As DateTime = DateTime.Now.AddSeconds(20)
                Do While DateTime.Now < deadline
                    Try
                        For Each shown As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                            If shown.GetType().Name = typeName AndAlso shown.Visible Then
                                shown.Invoke(action, shown)
                                Return
                            End If
                        Next
                    Catch ex As InvalidOperationException
                    End Try
                    Thread.Sleep(100)
                Loop
            End Sub)
        watcher.IsBackground = True
        watcher.Start()
    End Sub

    Public Sub Answer(ByVal result As DialogResult)
        WhenShown("MessageBoxForm", Sub(box) box.DialogResult = result)
    End Sub

    Private Const Everything As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.NonPublic Or BindingFlags.Public

    ''' <summary>
    ''' A field or property of an object, or of a type for a shared one, whatever its access.
    ''' </summary>
    Public Function Member(ByVal target As Object, ByVal name As String) As Object
        Dim type As Type = If(TypeOf target Is Type, CType(target, Type), target.GetType())
        Dim field As FieldInfo = type.GetField(name, Everything)
        If field IsNot Nothing Then Return field.GetValue(target)
        Return type.GetProperty(name, Everything).GetValue(target, Nothing)
    End Function

    Public Sub SetMember(ByVal target As Object, ByVal name As String, ByVal value As Object)
        Dim type As Type = If(TypeOf target Is Type, CType(target, Type), target.GetType())
        type.GetField(name, Everything).SetValue(target, value)
    End Sub

    Public Function CallMember(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Dim type As Type = If(TypeOf target Is Type, CType(target, Type), target.GetType())
        Return type.GetMethod(name, Everything).Invoke(target, args)
    End Function

    ''' <summary>
    ''' The client's module of settings and shared state.
    ''' </summary>
    Public ReadOnly ClientLibrary As Type = GetType(mediacontrol.ppcremote).Assembly.GetType("mediacontrol.library")

    ''' <summary>
    ''' Pumps the form's messages until the condition holds or 10 seconds pass.
    ''' </summary>
    Public Function WaitFor(ByVal condition As Func(Of Boolean)) As Boolean
        Dim deadline As DateTime = DateTime.Now.AddSeconds(10)
        Do Until condition()
            If DateTime.Now > deadline Then Return False
            Application.DoEvents()
            Thread.Sleep(50)
        Loop
        Return True
    End Function

End Module
