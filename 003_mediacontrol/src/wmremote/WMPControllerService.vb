' Acts as a client proxy that turns ordinary method calls into RPC-style SOAP requests sent over
' HTTP to a remote media player controller service. Each remote operation appears three times. A
' blocking method calls Invoke, a Begin method starts the same request with BeginInvoke, and an
' End method collects the reply with EndInvoke. All three rely on the message description carried
' by the attribute on the blocking method, so that method must keep its name and attribute even
' when only the asynchronous pair is used. Each reply arrives as an object array, and its first
' element is cast to the declared return type.
Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wmremote
    
    ''' <summary>
    ''' The binding name ties this class to a SOAP binding in the service description.
    ''' DebuggerStepThrough makes the debugger step over these members, and DesignerCategory("code")
    ''' makes the design environment open the class as code rather than in a visual designer.
    ''' Inheriting SoapHttpClientProtocol supplies Url, Timeout, credentials and the Invoke,
    ''' BeginInvoke and EndInvoke machinery that every method below depends on.
    ''' </summary>
    <System.Web.Services.WebServiceBindingAttribute(Name:="WMPControllerBinding", [Namespace]:="http://schemas.microsoft.com/clr/nsassem/WMService/WMService%2C%20Version%3D1.0.1672.2012"& _ 
        "7%2C%20Culture%3Dneutral%2C%20PublicKeyToken%3Dnull"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class WMPControllerService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Builds a proxy pointed at a fixed endpoint. No network traffic happens until the first
        ''' remote method runs, so callers can replace Url, or set Timeout and credentials, on the
        ''' new instance before making calls.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' Requests are sent to whatever Url holds at call time. Assigning a different value
            ' later redirects subsequent calls without creating a new proxy.
            Me.Url = "http://wmp-host.example:81/WMPController.soap"
        End Sub
        
        ''' <summary>
        ''' The action string is split across two literals joined with &amp;. The joined text must
        ''' read as the service namespace, then a #, then the operation name. Request and response
        ''' elements are qualified with the same namespace. The SoapElementAttribute on the return
        ''' type names the reply element return, which is how the serializer locates the value that
        ''' ends up in results(0).
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#InitializeLif"& _ 
            "etimeService", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function InitializeLifetimeService() As <System.Xml.Serialization.SoapElementAttribute("return")> Object
            ' New Object(-1) {} is a zero-length array because VB takes the upper bound rather
            ' than the count. With -1 the array has 0 elements, while New Object(0) {} would hold
            ' one Nothing and send an extra argument. Invoke looks up this method by the name
            ' passed as its first argument and reads its attributes and parameters, so the string
            ' must match the VB method name exactly.
            Dim results() As Object = Me.Invoke("InitializeLifetimeService", New Object(-1) {})
            ' With a single return element the value sits at index 0. Casting to Object changes
            ' nothing, so callers get whatever the serializer produced, which may be Nothing.
            Return CType(results(0),Object)
        End Function
        
        ''' <summary>
        ''' Starts the same request without blocking. The callback runs when the reply arrives, and
        ''' asyncState comes back through the result's AsyncState so a shared callback can tell
        ''' calls apart. The name given to BeginInvoke points at the blocking method above, whose
        ''' attribute still describes the message.
        ''' </summary>
        Public Function BeginInitializeLifetimeService(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("InitializeLifetimeService", New Object(-1) {}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Must be given the IAsyncResult returned by the matching Begin call. EndInvoke waits if
        ''' the reply has not yet arrived. A SOAP fault or transport failure surfaces here as an
        ''' exception, not in the Begin call.
        ''' </summary>
        Public Function EndInitializeLifetimeService(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Object)
        End Function
        
        ''' <summary>
        ''' Sends one string and expects an array of strings back. It takes the same MediaType
        ''' argument as GetMediaList but without the Boolean, and it is a separate remote operation
        ''' with its own action.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#GetM"& _ 
            "ediaListV2", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function [GetMediaListV2](ByVal MediaType As String) As <System.Xml.Serialization.SoapElementAttribute("return")> String()
            ' The argument array must follow the method's parameter order, because the serializer
            ' pairs array entries with parameters by position.
            Dim results() As Object = Me.Invoke("GetMediaListV2", New Object() {MediaType})
            ' If the reply carries no array, results(0) is Nothing and CType passes Nothing
            ' through rather than producing an empty array, so callers must check before
            ' iterating. An element of an incompatible type raises InvalidCastException.
            Return CType(results(0),String())
        End Function
        
        ''' <summary>
        ''' Packs MediaType into the argument array exactly as the blocking call does, so both forms
        ''' produce identical requests.
        ''' </summary>
        Public Function BeginGetMediaListV2(ByVal MediaType As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetMediaListV2", New Object() {MediaType}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Applies the same cast as the blocking form, so the case where a missing array comes back
        ''' as Nothing applies here too.
        ''' </summary>
        Public Function EndGetMediaListV2(ByVal asyncResult As System.IAsyncResult) As String()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String())
        End Function
        
        ''' <summary>
        ''' Differs from GetMediaListV2 only by the extra Boolean, which is serialized as the second
        ''' positional argument.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#GetM"& _ 
            "ediaList", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function [GetMediaList](ByVal MediaType As String, ByVal AutoOn As Boolean) As <System.Xml.Serialization.SoapElementAttribute("return")> String()
            ' AutoOn is boxed into the Object array after MediaType. Swapping the two entries
            ' would send a Boolean where the message expects a string.
            Dim results() As Object = Me.Invoke("GetMediaList", New Object() {MediaType, AutoOn})
            Return CType(results(0),String())
        End Function
        
        Public Function BeginGetMediaList(ByVal MediaType As String, ByVal AutoOn As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetMediaList", New Object() {MediaType, AutoOn}, callback, asyncState)
        End Function
        
        Public Function EndGetMediaList(ByVal asyncResult As System.IAsyncResult) As String()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String())
        End Function
        
        ''' <summary>
        ''' Takes no arguments and returns a single string. GetCurrentPlayListItems, by contrast,
        ''' returns an array of strings.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#GetC"& _ 
            "urrentPlayList", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function [GetCurrentPlayList]() As <System.Xml.Serialization.SoapElementAttribute("return")> String
            ' The argument array is empty because the operation declares no parameters. Passing
            ' any entries would add unexpected elements to the request.
            Dim results() As Object = Me.Invoke("GetCurrentPlayList", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        Public Function BeginGetCurrentPlayList(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetCurrentPlayList", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndGetCurrentPlayList(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Returns an array of strings. A reply that decodes to Nothing is passed through unchanged
        ''' by CType, so callers should handle Nothing as well as a zero-length array.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#GetC"& _ 
            "urrentPlayListItems", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function [GetCurrentPlayListItems]() As <System.Xml.Serialization.SoapElementAttribute("return")> String()
            Dim results() As Object = Me.Invoke("GetCurrentPlayListItems", New Object(-1) {})
            Return CType(results(0),String())
        End Function
        
        Public Function BeginGetCurrentPlayListItems(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetCurrentPlayListItems", New Object(-1) {}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Finishes the asynchronous items request with the same String() cast and the same Nothing
        ''' case as the blocking form.
        ''' </summary>
        Public Function EndGetCurrentPlayListItems(ByVal asyncResult As System.IAsyncResult) As String()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String())
        End Function
        
        ''' <summary>
        ''' Sends three strings in the order MediaType, MediaList, MediaScope. PlayerPlay and
        ''' PlayerPlayV2 also start with MediaType and MediaList but end with MediaItem, so the
        ''' third position carries a different parameter in those calls.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#GetM"& _ 
            "ediaItems", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function [GetMediaItems](ByVal MediaType As String, ByVal MediaList As String, ByVal MediaScope As String) As <System.Xml.Serialization.SoapElementAttribute("return")> String()
            ' The array order mirrors the parameter list. Reordering the parameters without
            ' reordering this array would silently send each value under the wrong name.
            Dim results() As Object = Me.Invoke("GetMediaItems", New Object() {MediaType, MediaList, MediaScope})
            Return CType(results(0),String())
        End Function
        
        Public Function BeginGetMediaItems(ByVal MediaType As String, ByVal MediaList As String, ByVal MediaScope As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetMediaItems", New Object() {MediaType, MediaList, MediaScope}, callback, asyncState)
        End Function
        
        Public Function EndGetMediaItems(ByVal asyncResult As System.IAsyncResult) As String()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String())
        End Function
        
        ''' <summary>
        ''' strInclude is forwarded as the only argument without any processing here. Its effect on
        ''' the returned string is decided entirely by the service.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#GetC"& _ 
            "urrentTrackName", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function [GetCurrentTrackName](ByVal strInclude As String) As <System.Xml.Serialization.SoapElementAttribute("return")> String
            Dim results() As Object = Me.Invoke("GetCurrentTrackName", New Object() {strInclude})
            Return CType(results(0),String)
        End Function
        
        Public Function BeginGetCurrentTrackName(ByVal strInclude As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetCurrentTrackName", New Object() {strInclude}, callback, asyncState)
        End Function
        
        Public Function EndGetCurrentTrackName(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Returns an Integer status whose meaning is defined by the service, not by this class.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#GetP"& _ 
            "layerStatus", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function [GetPlayerStatus]() As <System.Xml.Serialization.SoapElementAttribute("return")> Integer
            Dim results() As Object = Me.Invoke("GetPlayerStatus", New Object(-1) {})
            ' If results(0) is Nothing, CType to Integer yields 0, so a missing value cannot be
            ' told apart from a real 0. A value that cannot be converted to Integer raises
            ' InvalidCastException.
            Return CType(results(0),Integer)
        End Function
        
        Public Function BeginGetPlayerStatus(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetPlayerStatus", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndGetPlayerStatus(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Reads the remote shuffle flag that PlayerShuffle sets.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#GetP"& _ 
            "layerShuffleStatus", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function [GetPlayerShuffleStatus]() As <System.Xml.Serialization.SoapElementAttribute("return")> Boolean
            Dim results() As Object = Me.Invoke("GetPlayerShuffleStatus", New Object(-1) {})
            ' A Nothing reply becomes False under CType, so a missing flag reads as shuffle off.
            Return CType(results(0),Boolean)
        End Function
        
        Public Function BeginGetPlayerShuffleStatus(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetPlayerShuffleStatus", New Object(-1) {}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Uses the same Boolean conversion as the blocking form, including False for a missing
        ''' value.
        ''' </summary>
        Public Function EndGetPlayerShuffleStatus(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Returns an Integer whose unit is set by the service. Like the other Integer getters, a
        ''' missing value comes back as 0.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#GetC"& _ 
            "urrentTrackLength", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function [GetCurrentTrackLength]() As <System.Xml.Serialization.SoapElementAttribute("return")> Integer
            Dim results() As Object = Me.Invoke("GetCurrentTrackLength", New Object(-1) {})
            Return CType(results(0),Integer)
        End Function
        
        Public Function BeginGetCurrentTrackLength(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetCurrentTrackLength", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndGetCurrentTrackLength(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Reports the position as an Integer. SetCurrentTrackTime sends an Integer of the same
        ''' kind, so a value read here can be passed back unchanged to seek to that spot.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#GetC"& _ 
            "urrentTrackTime", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function [GetCurrentTrackTime]() As <System.Xml.Serialization.SoapElementAttribute("return")> Integer
            Dim results() As Object = Me.Invoke("GetCurrentTrackTime", New Object(-1) {})
            Return CType(results(0),Integer)
        End Function
        
        Public Function BeginGetCurrentTrackTime(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetCurrentTrackTime", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndGetCurrentTrackTime(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Sends intTrackTime as the only argument. The reply slot is typed Object, so callers
        ''' receive whatever the reply holds, possibly Nothing, with no conversion.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#SetCu"& _ 
            "rrentTrackTime", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function [SetCurrentTrackTime](ByVal intTrackTime As Integer) As <System.Xml.Serialization.SoapElementAttribute("return")> Object
            Dim results() As Object = Me.Invoke("SetCurrentTrackTime", New Object() {intTrackTime})
            Return CType(results(0),Object)
        End Function
        
        Public Function BeginSetCurrentTrackTime(ByVal intTrackTime As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SetCurrentTrackTime", New Object() {intTrackTime}, callback, asyncState)
        End Function
        
        Public Function EndSetCurrentTrackTime(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Object)
        End Function
        
        ''' <summary>
        ''' Sends one Integer. The proxy does no range check, so any Integer value, including a
        ''' negative one, reaches the service as is. GetCurrentVol reads the level back.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#Chang"& _ 
            "eVol", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function [ChangeVol](ByVal intVolume As Integer) As <System.Xml.Serialization.SoapElementAttribute("return")> Object
            Dim results() As Object = Me.Invoke("ChangeVol", New Object() {intVolume})
            Return CType(results(0),Object)
        End Function
        
        Public Function BeginChangeVol(ByVal intVolume As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ChangeVol", New Object() {intVolume}, callback, asyncState)
        End Function
        
        Public Function EndChangeVol(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Object)
        End Function
        
        ''' <summary>
        ''' Returns the volume as an Integer. A missing value becomes 0 through CType, which looks
        ''' the same as a real zero level.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#GetC"& _ 
            "urrentVol", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function [GetCurrentVol]() As <System.Xml.Serialization.SoapElementAttribute("return")> Integer
            Dim results() As Object = Me.Invoke("GetCurrentVol", New Object(-1) {})
            Return CType(results(0),Integer)
        End Function
        
        Public Function BeginGetCurrentVol(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetCurrentVol", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndGetCurrentVol(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' The commands from here through PlayerPrevious take no arguments and return Object. Each
        ''' differs only in the operation name in its action string and in the name passed to Invoke
        ''' and BeginInvoke, so renaming one means changing all of these places together.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#Player"& _ 
            "Stop", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function [PlayerStop]() As <System.Xml.Serialization.SoapElementAttribute("return")> Object
            Dim results() As Object = Me.Invoke("PlayerStop", New Object(-1) {})
            Return CType(results(0),Object)
        End Function
        
        Public Function BeginPlayerStop(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("PlayerStop", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndPlayerStop(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Object)
        End Function
        
        ''' <summary>
        ''' A separate remote action from PlayerStop. PlayerResume is the matching call that
        ''' continues playback from the paused state.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#Player"& _ 
            "Pause", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function [PlayerPause]() As <System.Xml.Serialization.SoapElementAttribute("return")> Object
            Dim results() As Object = Me.Invoke("PlayerPause", New Object(-1) {})
            Return CType(results(0),Object)
        End Function
        
        Public Function BeginPlayerPause(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("PlayerPause", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndPlayerPause(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Object)
        End Function
        
        ''' <summary>
        ''' Like the other parameterless commands, it sends an empty argument array, and its Object
        ''' result carries nothing the proxy interprets.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#Player"& _ 
            "Resume", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function [PlayerResume]() As <System.Xml.Serialization.SoapElementAttribute("return")> Object
            Dim results() As Object = Me.Invoke("PlayerResume", New Object(-1) {})
            Return CType(results(0),Object)
        End Function
        
        Public Function BeginPlayerResume(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("PlayerResume", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndPlayerResume(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Object)
        End Function
        
        ''' <summary>
        ''' PlayerNext and PlayerPrevious are distinct actions with no arguments, so the server
        ''' alone decides which item becomes current.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#Player"& _ 
            "Next", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function [PlayerNext]() As <System.Xml.Serialization.SoapElementAttribute("return")> Object
            Dim results() As Object = Me.Invoke("PlayerNext", New Object(-1) {})
            Return CType(results(0),Object)
        End Function
        
        Public Function BeginPlayerNext(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("PlayerNext", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndPlayerNext(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Object)
        End Function
        
        ''' <summary>
        ''' Its asynchronous pair below passes the same operation name, so the Begin and End methods
        ''' stay tied to this method's attribute.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#Player"& _ 
            "Previous", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function [PlayerPrevious]() As <System.Xml.Serialization.SoapElementAttribute("return")> Object
            Dim results() As Object = Me.Invoke("PlayerPrevious", New Object(-1) {})
            Return CType(results(0),Object)
        End Function
        
        Public Function BeginPlayerPrevious(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("PlayerPrevious", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndPlayerPrevious(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Object)
        End Function
        
        ''' <summary>
        ''' Sends the same three strings in the same order as PlayerPlay but under a different
        ''' action. Choosing between the two only changes the action and operation name in the
        ''' request, not the argument layout.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#Player"& _ 
            "PlayV2", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function [PlayerPlayV2](ByVal MediaType As String, ByVal MediaList As String, ByVal MediaItem As String) As <System.Xml.Serialization.SoapElementAttribute("return")> Object
            Dim results() As Object = Me.Invoke("PlayerPlayV2", New Object() {MediaType, MediaList, MediaItem})
            Return CType(results(0),Object)
        End Function
        
        Public Function BeginPlayerPlayV2(ByVal MediaType As String, ByVal MediaList As String, ByVal MediaItem As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("PlayerPlayV2", New Object() {MediaType, MediaList, MediaItem}, callback, asyncState)
        End Function
        
        Public Function EndPlayerPlayV2(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Object)
        End Function
        
        ''' <summary>
        ''' Arguments go in the order MediaType, MediaList, MediaItem. The first two occupy the same
        ''' positions as in GetMediaItems, which makes it easy to pass the same values to both
        ''' calls.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#Player"& _ 
            "Play", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function [PlayerPlay](ByVal MediaType As String, ByVal MediaList As String, ByVal MediaItem As String) As <System.Xml.Serialization.SoapElementAttribute("return")> Object
            Dim results() As Object = Me.Invoke("PlayerPlay", New Object() {MediaType, MediaList, MediaItem})
            Return CType(results(0),Object)
        End Function
        
        Public Function BeginPlayerPlay(ByVal MediaType As String, ByVal MediaList As String, ByVal MediaItem As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("PlayerPlay", New Object() {MediaType, MediaList, MediaItem}, callback, asyncState)
        End Function
        
        Public Function EndPlayerPlay(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Object)
        End Function
        
        ''' <summary>
        ''' strURL is sent as a plain string. No parsing or validation happens on this side, so a
        ''' malformed value is only detected, if at all, by the service.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#Player"& _ 
            "PlayURL", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function [PlayerPlayURL](ByVal strURL As String) As <System.Xml.Serialization.SoapElementAttribute("return")> Object
            Dim results() As Object = Me.Invoke("PlayerPlayURL", New Object() {strURL})
            Return CType(results(0),Object)
        End Function
        
        Public Function BeginPlayerPlayURL(ByVal strURL As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("PlayerPlayURL", New Object() {strURL}, callback, asyncState)
        End Function
        
        Public Function EndPlayerPlayURL(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Object)
        End Function
        
        ''' <summary>
        ''' Sets the flag that GetPlayerShuffleStatus reads back. The Boolean is boxed into the
        ''' single-entry argument array.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#Player"& _ 
            "Shuffle", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function [PlayerShuffle](ByVal Shuffle As Boolean) As <System.Xml.Serialization.SoapElementAttribute("return")> Object
            Dim results() As Object = Me.Invoke("PlayerShuffle", New Object() {Shuffle})
            Return CType(results(0),Object)
        End Function
        
        Public Function BeginPlayerShuffle(ByVal Shuffle As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("PlayerShuffle", New Object() {Shuffle}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the Object reply slot unchanged, as the blocking form does.
        ''' </summary>
        Public Function EndPlayerShuffle(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Object)
        End Function
        
        ''' <summary>
        ''' Sets the mute flag that GetPlayerMute returns.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#Player"& _ 
            "Mute", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function [PlayerMute](ByVal Mute As Boolean) As <System.Xml.Serialization.SoapElementAttribute("return")> Object
            Dim results() As Object = Me.Invoke("PlayerMute", New Object() {Mute})
            Return CType(results(0),Object)
        End Function
        
        Public Function BeginPlayerMute(ByVal Mute As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("PlayerMute", New Object() {Mute}, callback, asyncState)
        End Function
        
        Public Function EndPlayerMute(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Object)
        End Function
        
        ''' <summary>
        ''' Reads the mute flag. A reply of Nothing converts to False, so a missing value looks the
        ''' same as not muted.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#GetP"& _ 
            "layerMute", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function [GetPlayerMute]() As <System.Xml.Serialization.SoapElementAttribute("return")> Boolean
            Dim results() As Object = Me.Invoke("GetPlayerMute", New Object(-1) {})
            Return CType(results(0),Boolean)
        End Function
        
        Public Function BeginGetPlayerMute(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetPlayerMute", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndGetPlayerMute(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Sends two Integers in the order intX, intY and gets back a single string. The content
        ''' and encoding of that string are left entirely to the service.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#Media"& _ 
            "Image", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function [MediaImage](ByVal intX As Integer, ByVal intY As Integer) As <System.Xml.Serialization.SoapElementAttribute("return")> String
            ' Swapping intX and intY in this array would swap the two values the service receives,
            ' because parameters are matched by position.
            Dim results() As Object = Me.Invoke("MediaImage", New Object() {intX, intY})
            Return CType(results(0),String)
        End Function
        
        Public Function BeginMediaImage(ByVal intX As Integer, ByVal intY As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("MediaImage", New Object() {intX, intY}, callback, asyncState)
        End Function
        
        Public Function EndMediaImage(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' The Password argument is serialized into the SOAP body like any other string parameter,
        ''' and the proxy does nothing else with it.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#GetV"& _ 
            "ersion", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function [GetVersion](ByVal Password As String) As <System.Xml.Serialization.SoapElementAttribute("return")> String
            ' Passes Password as the only entry in the argument array. A reply of Nothing comes
            ' back from CType as Nothing, not as an empty string.
            Dim results() As Object = Me.Invoke("GetVersion", New Object() {Password})
            Return CType(results(0),String)
        End Function
        
        Public Function BeginGetVersion(ByVal Password As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetVersion", New Object() {Password}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' A fault raised by the service for this call is rethrown here by EndInvoke, not in
        ''' BeginGetVersion, so error handling for the asynchronous path belongs around this call.
        ''' </summary>
        Public Function EndGetVersion(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
    End Class
    
End Namespace
