''' <summary>
''' Both installers in their host, Mono's installutil, on the built assemblies.
''' </summary>
Public Class InstallerTests
    ''' <summary>
    ''' Run starts installutil through mono with MONO_IOMAP=all and returns only its standard
    ''' output, so each install test judges it by what it prints and by registry state.
    ''' </summary>
    Private Const InstallUtil As String = "/usr/lib/mono/4.5/installutil.exe"
    Private Const Packages As String = "C:\Program Files\Microsoft ActiveSync\PrireRex\Media Control\"

    <Fact>
    Public Sub ServiceInstallWritesTheDescriptionAndUninstallRuns()
        Dim service As String = "System\\CurrentControlSet\\Services\\" & WMService.WMPService.SVC_NAME
        ' The key is deleted first, and a missing key is no error here, so the Description check
        ' below proves that this install wrote it.
        Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree(service, False)
        Run("mono", InstallUtil & " WMService.exe")
        Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(service)
            Assert.Equal("Windows Media Control Server", key.GetValue("Description"))
        End Using
        Assert.Contains("OnAfterUninstall", Run("mono", InstallUtil & " /u WMService.exe"))
    End Sub

    <Theory>
    <InlineData("3.0.11171", False)>
    <InlineData("4.21.1088", True)>
    <InlineData(Nothing, True)>
    Public Sub DeviceInstallQueuesTheRuntimeUnlessTheHandheldIsVersion3(ByVal deviceVersion As String, ByVal withRuntime As Boolean)
        ' Passing Nothing leaves RAPI_DEVICE_VERSION unset by giving Run an empty pair list. By
        ' these cases, 3.0.11171 queues only mediacontrol.ini, while 4.21.1088 and an unset
        ' version also queue netcf.ini.
        Dim environment() As String = If(deviceVersion Is Nothing, New String() {}, {"RAPI_DEVICE_VERSION", deviceVersion})
        ' Only output lines ending in .ini are kept, in printed order, so the assertion also
        ' requires mediacontrol.ini to come before netcf.ini.
        Dim queued As String() = Run("mono", InstallUtil & " ActiveSyncInstaller.dll", environment).Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Where(Function(line) line.EndsWith(".ini")).ToArray()
        Dim expected As New List(Of String) From {Packages & "mediacontrol.ini"}
        If withRuntime Then expected.Add(Packages & "netcf.ini")
        Assert.Equal(expected, queued)
    End Sub

    <Fact>
    Public Sub DeviceWaitTicksLeaveATimerThatIsAlreadyClearedAlone()
        ' A tick still running when the wait has ended and cleared its timer.
        Dim installer As New ActiveSyncInstaller.ActiveSyncInstaller
        ' A fresh hndTimer is made by reflection with its parameterless constructor. The test
        ' passes as long as neither tick handler throws on it.
        Dim cleared As Object = Activator.CreateInstance(GetType(ActiveSyncInstaller.ActiveSyncInstaller).Assembly.GetType("ActiveSyncInstaller.hndTimer"))
        ' This is set in this process because the handlers run here, not in a child, and the
        ' Finally removes it again so later tests see no version.
        Environment.SetEnvironmentVariable("RAPI_DEVICE_VERSION", "4.21.1088")
        Try
            installer.timerCheckTick(cleared)
            installer.timerOverideTick(cleared)
        Finally
            Environment.SetEnvironmentVariable("RAPI_DEVICE_VERSION", Nothing)
        End Try
    End Sub
End Class
