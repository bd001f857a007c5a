Option Explicit On
Imports Microsoft.VisualBasic
Imports System
Imports System.Runtime.InteropServices
Imports System.Diagnostics
Imports System.ComponentModel
Imports System.Threading

<System.ComponentModel.RunInstaller(True)> Public Class ActiveSyncInstaller
    Inherits System.Configuration.Install.Installer

    Private strVersion As String
#Region " Component Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'Installer overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not (components Is Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Component Designer
    ' It can be modified using the Component Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
    End Sub

#End Region

#Region " Class Level Variables "

    'Type that holds all of the version information about the device
    Public Structure CEOSVERSIONINFO
        Dim dwOSVersionInfoSize As Integer
        Dim dwMajorVersion As Integer
        Dim dwMinorVersion As Integer
        Dim dwBuildNumber As Integer
        Dim dwPlatformId As Integer
        ''' <summary>
        ''' Fixed inline buffer of 128 characters, which is 256 bytes with the Unicode declaration.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=128)> Dim szCSDVersion As String
    End Structure

    'This is used for the initial connection to the device
    Public Structure RAPIINIT
        Dim cbSize As Integer
        Dim heRapiInit As Integer
        Dim hrRapiInit As Integer
    End Structure

#End Region

#Region " External Functions "

    ' Purpose: 
    '           Get the device information about the currently connected
    '           PPC device.
    ' Accepts:
    '           C-like structure
    ' Returns:
    '           true/false
    ' Notes:
    '           Note the call is Unicode
    Declare Unicode Function CeGetVersionEx Lib "rapi.dll" Alias "CeGetVersionEx" (ByRef lpVersionInformation As CEOSVERSIONINFO) As Boolean

    ' Purpose: 
    '           Initializes the RAPI library and establishes a connection 
    '           with the CE device.
    ' Accepts:
    '           C-ISH structure
    ' Returns:
    '           long/ harRapi - 1 for handle value used in the call.  But
    '           we are ignoring it for now.
    ' Notes:
    '           Note the call is Unicode
    Private Declare Unicode Function CeRapiInitEx Lib "rapi.dll" Alias "CeRapiInitEx" (ByRef prapiinit As RAPIINIT) As Long

    ' Purpose: 
    '           Shuts down the RAPI library and terminates the
    '           communication channel.
    ' Accepts:
    '           void
    ' Returns:
    '           long
    ' Notes:
    '           Note the call is Unicode
    Declare Unicode Function CeRapiUninit Lib "rapi.dll" Alias "CeRapiUninit" () As Long


#End Region

#Region " Methods "

    Public Overrides Sub Install(ByVal stateSaver As System.Collections.IDictionary)
        MyBase.Install(stateSaver)

        ' Every failure, including a missing application manager, is swallowed, so the install
        ' itself never fails here.
        Try
            Dim strCommand As String
            Dim strVersion As String
            Dim pn As New Process
            ConnectToDevice()
            strVersion = GetVersion()
            UninitDevice()
            ' Paths contain spaces, so each is wrapped in double quotes; several packages are
            ' passed to the application manager separated by spaces.
            strCommand = Chr(34) & "C:\Program Files\Microsoft ActiveSync\PrireRex\Media Control\mediacontrol.ini" & Chr(34)

            ' Any major version other than "3", including an empty result when the version could
            ' not be read, also queues the compact runtime package.
            If strVersion <> "3" Then 'Windows Mobile 2003
                strCommand = strCommand & " " & Chr(34) & "C:\Program Files\Microsoft ActiveSync\PrireRex\Media Control\netcf.ini" & Chr(34)
            End If


            pn.StartInfo.FileName = "C:\Program Files\Microsoft ActiveSync\CEAPPMGR.EXE"
            pn.StartInfo.Arguments = strCommand
            pn.Start()
        Catch
        End Try

    End Sub

    Public Sub ConnectToDevice()
        Try
            If InitDevice() Then
                Dim hndTimerCheck As New hndTimer
                Dim hndTimerOveride As New hndTimer
                Dim CallbackCheck As New TimerCallback(AddressOf timerCheckTick)
                Dim CallbackOveride As New TimerCallback(AddressOf timerOverideTick)

                Dim timerCheck As Timer = New Timer(CallbackCheck, hndTimerCheck, 1000, 1000)
                Dim timerOveride As Timer = New Timer(CallbackOveride, hndTimerOveride, 5000, 5000)

                ' Handles are filled after the timers start; the first tick comes at least 1000 ms
                ' later.
                hndTimerCheck.tmTimer = timerCheck
                hndTimerOveride.tmTimer = timerOveride

                ' Waits until either timer clears its handle: the check tick does so once a
                ' version is read (polled every 1000 ms), the override tick after 5000 ms, so the
                ' wait lasts at most about 5 seconds. Sleep(0) only yields the time slice.
                While hndTimerOveride.tmTimer Is Nothing = False And hndTimerCheck.tmTimer Is Nothing = False
                    Thread.Sleep(0)
                End While
                Try
                    ' The tick callback may already have disposed and cleared this handle, so the
                    ' Dispose call can throw on Nothing; the Try absorbs that.
                    hndTimerCheck.tmTimer.Dispose()
                    hndTimerCheck.tmTimer = Nothing
                Catch
                End Try
                Try
                    hndTimerOveride.tmTimer.Dispose()
                    hndTimerOveride.tmTimer = Nothing
                Catch
                End Try

            End If
        Catch
        End Try

    End Sub

    Public Sub timerCheckTick(ByVal state As Object)
        Dim hndTimerCheck As hndTimer = CType(state, hndTimer)
        Dim strDeviceVersion As String
        strDeviceVersion = GetVersion()
        ' GetVersion returns "" on a failed call and Nothing after an exception; both compare
        ' equal to "", so polling continues.
        If strDeviceVersion <> "" Then
            ' Taken and cleared in one step: the waiting thread or a later tick may have cleared it.
            Dim tmCheck As Timer = Interlocked.Exchange(hndTimerCheck.tmTimer, Nothing)
            If Not tmCheck Is Nothing Then tmCheck.Dispose()

        End If


    End Sub

    Public Sub timerOverideTick(ByVal state As Object)
        Dim hndTimerOveride As hndTimer = CType(state, hndTimer)
        Dim tmOveride As Timer = Interlocked.Exchange(hndTimerOveride.tmTimer, Nothing)
        If Not tmOveride Is Nothing Then tmOveride.Dispose()


    End Sub

    ' Purpose: 
    '           This connects your PPC to PC
    ' Accepts:
    '           none
    ' Returns:
    '           true/false
    Function InitDevice()
        Dim rapiInitInfo As RAPIINIT
        Try
            ' The structure size must be set before the call; three Integers give 12 bytes.
            rapiInitInfo.cbSize = Len(rapiInitInfo)
            ' The result is ignored, so this returns True unless the call throws.
            CeRapiInitEx(rapiInitInfo)
            Return True
        Catch
            Return False
        End Try

    End Function


    ' Purpose: 
    '           This disconnects your PPC to PC
    ' Accepts:
    '           none
    ' Returns:
    '           none
    Function UninitDevice()
        Try
            CeRapiUninit()
        Catch
        End Try

    End Function


    ' Purpose: 
    '           Get the OS version of the attached device
    ' Accepts:
    '           none
    ' Returns:
    '           string
    Function GetVersion() As String
        Dim vi As CEOSVERSIONINFO

        Try
            vi.dwOSVersionInfoSize = Len(vi)

            If CeGetVersionEx(vi) Then
                Return CStr(vi.dwMajorVersion)
            Else
                Return ""
            End If
        Catch
        End Try
    End Function

#End Region
End Class


''' <summary>
''' Shared holder lets a callback clear the timer reference that the waiting loop watches.
''' </summary>
Class hndTimer
    Public tmTimer As System.Threading.Timer
End Class
