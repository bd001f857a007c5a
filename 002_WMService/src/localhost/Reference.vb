' Client-side SOAP proxy for a remote player-control service. Each remote operation appears three
' times: a blocking method, a Begin method and an End method. All three hand an operation name and
' a positional argument array to the SoapHttpClientProtocol base class, which serializes the
' request, posts it to Url and deserializes the reply. Only the blocking method carries the
' SoapRpcMethodAttribute, and the Begin/End pair reaches that metadata by passing the same name
' string. Every wrapper reads the single return value from slot 0 of the result array and casts it
' to the declared type. A Begin call's result is read by passing its IAsyncResult to the End
' method of the same operation.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace localhost
    
    ''' <summary>
    ''' DesignerCategory("code") keeps design tools from opening this class in a visual designer,
    ''' and DebuggerStepThrough makes the debugger step over its members. The binding name and the
    ''' escaped namespace string name the service binding the server publishes. The percent
    ''' sequences are part of the namespace value, so they should not be unescaped when edited.
    ''' </summary>
    <System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="WMPControllerBinding", [Namespace]:="http://schemas.microsoft.com/clr/nsassem/WMService/WMService%2C%20Version%3D1.0.1318.1720"& _ 
        "8%2C%20Culture%3Dneutral%2C%20PublicKeyToken%3Dnull")>  _
    Public Class WMPControllerService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' The constructor only chooses the endpoint. Timeout, credentials and proxy settings keep
        ''' the base class defaults until a caller changes them on the instance.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' This sets a fixed default endpoint. To reach another host, assign Url after
            ' construction and before starting calls, because each request is sent to whatever Url
            ' holds at that moment.
            Me.Url = "http://localhost:81/WMPController.soap"
        End Sub
        
        ''' <summary>
        ''' The RPC-style attribute gives the SOAP action and the request and response namespaces
        ''' for the operation named after this method. The return type is Object, so callers get
        ''' whatever the deserializer produced and must cast it themselves.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#Initi"& _ 
            "alizeLifetimeService", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function InitializeLifetimeService() As <System.Xml.Serialization.SoapElementAttribute("return")> Object
            ' New Object(-1) {} is an empty array: an upper bound of -1 gives length 0, so the
            ' request body carries no parameters, matching the parameterless signature. The name
            ' string must equal this method's name, since Invoke looks up the attributed method by
            ' that name; rename both together or neither.
            Dim results() As Object = Me.Invoke("InitializeLifetimeService", New Object(-1) {})
            ' The base class puts the return value first in the results array, followed by any
            ' ByRef values. None exist here, so only slot 0 is read. The cast to Object changes
            ' nothing and is kept only to follow the same pattern as the typed wrappers.
            Return CType(results(0),Object)
        End Function
        
        ''' <summary>
        ''' This starts the same operation without blocking the caller. The callback runs when the
        ''' reply arrives, and asyncState is handed back through the IAsyncResult rather than sent
        ''' to the server. The name string must match the synchronous method, whose attribute
        ''' supplies the SOAP action.
        ''' </summary>
        Public Function BeginInitializeLifetimeService(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("InitializeLifetimeService", New Object(-1) {}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' This waits if needed for the call begun by BeginInitializeLifetimeService and then
        ''' returns its slot-0 value. A SOAP fault or transport error raised during the call
        ''' surfaces here as an exception, not from the Begin method.
        ''' </summary>
        Public Function EndInitializeLifetimeService(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Object)
        End Function
        
        ''' <summary>
        ''' This operation takes a string and a Boolean and replies with a string array. The
        ''' attribute's action string ends with the operation name, which is split across two source
        ''' lines only for length.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#GetMedi"& _ 
            "aList", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function GetMediaList(ByVal MediaType As String, ByVal AutoOn As Boolean) As <System.Xml.Serialization.SoapElementAttribute("return")> String()
            ' Array order must follow the parameter order of the declaration above, because Invoke
            ' pairs values with parameters by position, not by name. Here index 0 is MediaType and
            ' index 1 is AutoOn, boxed as a Boolean.
            Dim results() As Object = Me.Invoke("GetMediaList", New Object() {MediaType, AutoOn})
            ' CType to String() passes Nothing through unchanged. Callers should therefore allow
            ' for Nothing as well as for an array of length 0.
            Return CType(results(0),String())
        End Function
        
        ''' <summary>
        ''' The first two arguments mirror GetMediaList in the same order. The base class consumes
        ''' callback and asyncState, which never reach the server.
        ''' </summary>
        Public Function BeginGetMediaList(ByVal MediaType As String, ByVal AutoOn As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetMediaList", New Object() {MediaType, AutoOn}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' This casts slot 0 to String() exactly like the blocking version, so both paths give the
        ''' same shape of result.
        ''' </summary>
        Public Function EndGetMediaList(ByVal asyncResult As System.IAsyncResult) As String()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String())
        End Function
        
        ''' <summary>
        ''' This parameterless query returns a single string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#GetCurr"& _ 
            "entPlayList", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function GetCurrentPlayList() As <System.Xml.Serialization.SoapElementAttribute("return")> String
            ' The empty argument array matches the parameterless declaration. Adding a parameter
            ' on one side only would make the request disagree with the attributed signature.
            Dim results() As Object = Me.Invoke("GetCurrentPlayList", New Object(-1) {})
            ' If slot 0 is Nothing, the cast to String keeps it Nothing instead of turning it into
            ' an empty string.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' This is the non-blocking counterpart of GetCurrentPlayList. Pair it with
        ''' EndGetCurrentPlayList on the returned IAsyncResult.
        ''' </summary>
        Public Function BeginGetCurrentPlayList(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetCurrentPlayList", New Object(-1) {}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' This returns the same String value the blocking call would have produced, and rethrows
        ''' any failure from the call.
        ''' </summary>
        Public Function EndGetCurrentPlayList(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' This parameterless query replies with a string array rather than the single string
        ''' returned by GetCurrentPlayList.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#GetCurr"& _ 
            "entPlayListItems", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function GetCurrentPlayListItems() As <System.Xml.Serialization.SoapElementAttribute("return")> String()
            ' The request again carries no parameters. The operation name string selects both the
            ' SOAP action and the expected array return type.
            Dim results() As Object = Me.Invoke("GetCurrentPlayListItems", New Object(-1) {})
            ' The result may be Nothing or an empty array. Both pass through the cast untouched.
            Return CType(results(0),String())
        End Function
        
        ''' <summary>
        ''' This starts GetCurrentPlayListItems asynchronously. The returned IAsyncResult is the
        ''' only handle for collecting the array later.
        ''' </summary>
        Public Function BeginGetCurrentPlayListItems(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetCurrentPlayListItems", New Object(-1) {}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' This completes the asynchronous GetCurrentPlayListItems call and casts slot 0 to
        ''' String().
        ''' </summary>
        Public Function EndGetCurrentPlayListItems(ByVal asyncResult As System.IAsyncResult) As String()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String())
        End Function
        
        ''' <summary>
        ''' This operation takes two strings and replies with a string array.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#GetMedi"& _ 
            "aItems", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function GetMediaItems(ByVal MediaType As String, ByVal MediaList As String) As <System.Xml.Serialization.SoapElementAttribute("return")> String()
            ' The two strings are placed at indexes 0 and 1 in declaration order. Swapping them
            ' here would silently send each value under the other parameter's name.
            Dim results() As Object = Me.Invoke("GetMediaItems", New Object() {MediaType, MediaList})
            ' The cast to String() keeps a Nothing reply as Nothing.
            Return CType(results(0),String())
        End Function
        
        ''' <summary>
        ''' The argument array is built the same way as in GetMediaItems, so both paths send
        ''' identical requests.
        ''' </summary>
        Public Function BeginGetMediaItems(ByVal MediaType As String, ByVal MediaList As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetMediaItems", New Object() {MediaType, MediaList}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' This collects the GetMediaItems reply started by BeginGetMediaItems. Any fault raised by
        ''' the server appears here.
        ''' </summary>
        Public Function EndGetMediaItems(ByVal asyncResult As System.IAsyncResult) As String()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String())
        End Function
        
        ''' <summary>
        ''' strInclude is forwarded unchanged as the only parameter, and the server decides how it
        ''' affects the returned string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#GetCurr"& _ 
            "entTrackName", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function GetCurrentTrackName(ByVal strInclude As String) As <System.Xml.Serialization.SoapElementAttribute("return")> String
            ' A one-element array is built, with strInclude at index 0. A Nothing argument is
            ' still sent as that single parameter.
            Dim results() As Object = Me.Invoke("GetCurrentTrackName", New Object() {strInclude})
            ' This reads the single string reply from slot 0.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' strInclude comes before the two async parameters, following the same ordering rule as
        ''' every Begin method here.
        ''' </summary>
        Public Function BeginGetCurrentTrackName(ByVal strInclude As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetCurrentTrackName", New Object() {strInclude}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' This ends the asynchronous GetCurrentTrackName call and casts its slot-0 value to
        ''' String.
        ''' </summary>
        Public Function EndGetCurrentTrackName(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' This parameterless query is typed as Integer. The proxy does not interpret the number;
        ''' it returns it as received.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#GetPlay"& _ 
            "erStatus", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function GetPlayerStatus() As <System.Xml.Serialization.SoapElementAttribute("return")> Integer
            ' The request carries no parameters.
            Dim results() As Object = Me.Invoke("GetPlayerStatus", New Object(-1) {})
            ' For example, a reply of 3 arrives as a boxed Integer in slot 0 and the cast yields
            ' 3. A Nothing in slot 0 would become 0 under VB's CType rather than throwing, so 0
            ' cannot be told apart from an absent value.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' This starts GetPlayerStatus without blocking. The Integer only becomes available through
        ''' EndGetPlayerStatus.
        ''' </summary>
        Public Function BeginGetPlayerStatus(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetPlayerStatus", New Object(-1) {}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' This unboxes the slot-0 value to Integer with the same Nothing-to-0 behavior as the
        ''' blocking call.
        ''' </summary>
        Public Function EndGetPlayerStatus(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' This query replies with a Boolean.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#GetPlay"& _ 
            "erShuffleStatus", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function GetPlayerShuffleStatus() As <System.Xml.Serialization.SoapElementAttribute("return")> Boolean
            ' The empty argument array matches the parameterless declaration.
            Dim results() As Object = Me.Invoke("GetPlayerShuffleStatus", New Object(-1) {})
            ' VB's CType would turn a Nothing here into False, so a missing value reads the same
            ' as a reply of False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' This is the asynchronous form of GetPlayerShuffleStatus. Pair it with
        ''' EndGetPlayerShuffleStatus.
        ''' </summary>
        Public Function BeginGetPlayerShuffleStatus(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetPlayerShuffleStatus", New Object(-1) {}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' This returns the Boolean from slot 0 once the asynchronous call has finished.
        ''' </summary>
        Public Function EndGetPlayerShuffleStatus(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' This parameterless query returns an Integer. The type states no unit, so the number's
        ''' scale is whatever the server sends.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#GetCurr"& _ 
            "entTrackLength", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function GetCurrentTrackLength() As <System.Xml.Serialization.SoapElementAttribute("return")> Integer
            ' The request carries no parameters.
            Dim results() As Object = Me.Invoke("GetCurrentTrackLength", New Object(-1) {})
            ' Unboxing to Integer yields 0 if slot 0 is Nothing.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' This begins GetCurrentTrackLength asynchronously.
        ''' </summary>
        Public Function BeginGetCurrentTrackLength(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetCurrentTrackLength", New Object(-1) {}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' This finishes GetCurrentTrackLength and unboxes its Integer result.
        ''' </summary>
        Public Function EndGetCurrentTrackLength(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' This parameterless query also replies with a plain Integer whose unit the signature does
        ''' not state.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#GetCurr"& _ 
            "entTrackTime", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function GetCurrentTrackTime() As <System.Xml.Serialization.SoapElementAttribute("return")> Integer
            ' The request carries no parameters.
            Dim results() As Object = Me.Invoke("GetCurrentTrackTime", New Object(-1) {})
            ' This reads and unboxes the single Integer reply.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' This begins GetCurrentTrackTime asynchronously.
        ''' </summary>
        Public Function BeginGetCurrentTrackTime(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetCurrentTrackTime", New Object(-1) {}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' This ends GetCurrentTrackTime and returns the unboxed Integer.
        ''' </summary>
        Public Function EndGetCurrentTrackTime(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' This sends one Integer and returns the reply untyped. The proxy applies no range check,
        ''' so any Integer value is passed to the server as is.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#SetCurr"& _ 
            "entTrackTime", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function SetCurrentTrackTime(ByVal intTrackTime As Integer) As <System.Xml.Serialization.SoapElementAttribute("return")> Object
            ' intTrackTime is boxed into a one-element array at index 0.
            Dim results() As Object = Me.Invoke("SetCurrentTrackTime", New Object() {intTrackTime})
            ' The untyped reply is returned without inspection. A server-side failure still
            ' arrives as an exception from Invoke rather than through this value.
            Return CType(results(0),Object)
        End Function
        
        ''' <summary>
        ''' The Integer argument comes first, followed by the async parameters, as in the blocking
        ''' signature.
        ''' </summary>
        Public Function BeginSetCurrentTrackTime(ByVal intTrackTime As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SetCurrentTrackTime", New Object() {intTrackTime}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' This completes SetCurrentTrackTime and returns its untyped slot-0 value.
        ''' </summary>
        Public Function EndSetCurrentTrackTime(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Object)
        End Function
        
        ''' <summary>
        ''' This sends a single Integer. The proxy neither clamps nor validates it, so range rules,
        ''' if any, are enforced by the server.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#ChangeV"& _ 
            "ol", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function ChangeVol(ByVal intVolume As Integer) As <System.Xml.Serialization.SoapElementAttribute("return")> Object
            ' intVolume is boxed as the only element of the argument array.
            Dim results() As Object = Me.Invoke("ChangeVol", New Object() {intVolume})
            ' This returns the reply as an untyped Object.
            Return CType(results(0),Object)
        End Function
        
        ''' <summary>
        ''' This is the non-blocking form of ChangeVol, with the same single Integer argument.
        ''' </summary>
        Public Function BeginChangeVol(ByVal intVolume As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ChangeVol", New Object() {intVolume}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' This finishes the ChangeVol call and returns the untyped result.
        ''' </summary>
        Public Function EndChangeVol(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Object)
        End Function
        
        ''' <summary>
        ''' This parameterless query returns an Integer.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#GetCurr"& _ 
            "entVol", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function GetCurrentVol() As <System.Xml.Serialization.SoapElementAttribute("return")> Integer
            ' The request carries no parameters.
            Dim results() As Object = Me.Invoke("GetCurrentVol", New Object(-1) {})
            ' A Nothing in slot 0 would be converted to 0.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' This starts GetCurrentVol asynchronously.
        ''' </summary>
        Public Function BeginGetCurrentVol(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetCurrentVol", New Object(-1) {}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' This collects the Integer reply from GetCurrentVol.
        ''' </summary>
        Public Function EndGetCurrentVol(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' This is a parameterless command with an untyped reply. Callers that only need the
        ''' command delivered can discard the return value, since faults are raised as exceptions.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#PlayerSt"& _ 
            "op", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function PlayerStop() As <System.Xml.Serialization.SoapElementAttribute("return")> Object
            ' An empty argument array is sent.
            Dim results() As Object = Me.Invoke("PlayerStop", New Object(-1) {})
            ' This returns slot 0 unchanged.
            Return CType(results(0),Object)
        End Function
        
        ''' <summary>
        ''' This starts PlayerStop without waiting for the server.
        ''' </summary>
        Public Function BeginPlayerStop(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("PlayerStop", New Object(-1) {}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Calling this is how a caller learns whether the asynchronous PlayerStop failed.
        ''' </summary>
        Public Function EndPlayerStop(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Object)
        End Function
        
        ''' <summary>
        ''' This is another parameterless command returning an untyped Object.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#PlayerPa"& _ 
            "use", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function PlayerPause() As <System.Xml.Serialization.SoapElementAttribute("return")> Object
            ' An empty argument array is sent.
            Dim results() As Object = Me.Invoke("PlayerPause", New Object(-1) {})
            ' This returns slot 0 unchanged.
            Return CType(results(0),Object)
        End Function
        
        ''' <summary>
        ''' This starts PlayerPause asynchronously.
        ''' </summary>
        Public Function BeginPlayerPause(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("PlayerPause", New Object(-1) {}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' This ends PlayerPause and surfaces any error from the call.
        ''' </summary>
        Public Function EndPlayerPause(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Object)
        End Function
        
        ''' <summary>
        ''' This parameterless command has the same shape as PlayerPause and PlayerStop; only the
        ''' operation name differs.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#PlayerRe"& _ 
            "sume", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function PlayerResume() As <System.Xml.Serialization.SoapElementAttribute("return")> Object
            ' An empty argument array is sent under the PlayerResume name.
            Dim results() As Object = Me.Invoke("PlayerResume", New Object(-1) {})
            ' This returns slot 0 unchanged.
            Return CType(results(0),Object)
        End Function
        
        ''' <summary>
        ''' This starts PlayerResume asynchronously.
        ''' </summary>
        Public Function BeginPlayerResume(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("PlayerResume", New Object(-1) {}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' This ends PlayerResume and returns its untyped reply.
        ''' </summary>
        Public Function EndPlayerResume(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Object)
        End Function
        
        ''' <summary>
        ''' This is a parameterless command whose effect is decided entirely by the server.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#PlayerNe"& _ 
            "xt", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function PlayerNext() As <System.Xml.Serialization.SoapElementAttribute("return")> Object
            ' An empty argument array is sent under the PlayerNext name.
            Dim results() As Object = Me.Invoke("PlayerNext", New Object(-1) {})
            ' This returns slot 0 unchanged.
            Return CType(results(0),Object)
        End Function
        
        ''' <summary>
        ''' This starts PlayerNext asynchronously.
        ''' </summary>
        Public Function BeginPlayerNext(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("PlayerNext", New Object(-1) {}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' This ends PlayerNext and returns its untyped reply.
        ''' </summary>
        Public Function EndPlayerNext(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Object)
        End Function
        
        ''' <summary>
        ''' This is a parameterless command returning an untyped Object.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#PlayerPr"& _ 
            "evious", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function PlayerPrevious() As <System.Xml.Serialization.SoapElementAttribute("return")> Object
            ' An empty argument array is sent under the PlayerPrevious name.
            Dim results() As Object = Me.Invoke("PlayerPrevious", New Object(-1) {})
            ' This returns slot 0 unchanged.
            Return CType(results(0),Object)
        End Function
        
        ''' <summary>
        ''' This starts PlayerPrevious asynchronously.
        ''' </summary>
        Public Function BeginPlayerPrevious(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("PlayerPrevious", New Object(-1) {}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' This ends PlayerPrevious and returns its untyped reply.
        ''' </summary>
        Public Function EndPlayerPrevious(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Object)
        End Function
        
        ''' <summary>
        ''' This takes three strings, the most parameters of any operation in the class. Its first
        ''' two parameter names match those of GetMediaItems.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#PlayerPl"& _ 
            "ay", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function PlayerPlay(ByVal MediaType As String, ByVal MediaList As String, ByVal MediaItem As String) As <System.Xml.Serialization.SoapElementAttribute("return")> Object
            ' Positions are fixed: index 0 is MediaType, 1 is MediaList and 2 is MediaItem.
            ' Reordering the array without reordering the declaration would mislabel the values in
            ' the request.
            Dim results() As Object = Me.Invoke("PlayerPlay", New Object() {MediaType, MediaList, MediaItem})
            ' This returns the untyped reply from slot 0.
            Return CType(results(0),Object)
        End Function
        
        ''' <summary>
        ''' The three strings precede callback and asyncState in the same order as the blocking
        ''' call.
        ''' </summary>
        Public Function BeginPlayerPlay(ByVal MediaType As String, ByVal MediaList As String, ByVal MediaItem As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("PlayerPlay", New Object() {MediaType, MediaList, MediaItem}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' This completes PlayerPlay and returns its untyped result.
        ''' </summary>
        Public Function EndPlayerPlay(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Object)
        End Function
        
        ''' <summary>
        ''' This sends one string and returns an untyped reply. The proxy does not check the
        ''' string's format before sending it.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#PlayerPl"& _ 
            "ayURL", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function PlayerPlayURL(ByVal strURL As String) As <System.Xml.Serialization.SoapElementAttribute("return")> Object
            ' strURL is the only element of the argument array.
            Dim results() As Object = Me.Invoke("PlayerPlayURL", New Object() {strURL})
            ' This returns slot 0 unchanged.
            Return CType(results(0),Object)
        End Function
        
        ''' <summary>
        ''' This begins PlayerPlayURL asynchronously with the same single string.
        ''' </summary>
        Public Function BeginPlayerPlayURL(ByVal strURL As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("PlayerPlayURL", New Object() {strURL}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' This ends PlayerPlayURL and surfaces any fault.
        ''' </summary>
        Public Function EndPlayerPlayURL(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Object)
        End Function
        
        ''' <summary>
        ''' This sends a Boolean. The matching read is GetPlayerShuffleStatus.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#PlayerSh"& _ 
            "uffle", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function PlayerShuffle(ByVal Shuffle As Boolean) As <System.Xml.Serialization.SoapElementAttribute("return")> Object
            ' Shuffle is boxed as the single parameter.
            Dim results() As Object = Me.Invoke("PlayerShuffle", New Object() {Shuffle})
            ' This returns the untyped reply.
            Return CType(results(0),Object)
        End Function
        
        ''' <summary>
        ''' This starts PlayerShuffle asynchronously.
        ''' </summary>
        Public Function BeginPlayerShuffle(ByVal Shuffle As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("PlayerShuffle", New Object() {Shuffle}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' This completes PlayerShuffle.
        ''' </summary>
        Public Function EndPlayerShuffle(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Object)
        End Function
        
        ''' <summary>
        ''' This sends a Boolean. The matching read is GetPlayerMute.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#PlayerMu"& _ 
            "te", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function PlayerMute(ByVal Mute As Boolean) As <System.Xml.Serialization.SoapElementAttribute("return")> Object
            ' Mute is boxed as the single parameter.
            Dim results() As Object = Me.Invoke("PlayerMute", New Object() {Mute})
            ' This returns the untyped reply.
            Return CType(results(0),Object)
        End Function
        
        ''' <summary>
        ''' This starts PlayerMute asynchronously.
        ''' </summary>
        Public Function BeginPlayerMute(ByVal Mute As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("PlayerMute", New Object() {Mute}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' This completes PlayerMute.
        ''' </summary>
        Public Function EndPlayerMute(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Object)
        End Function
        
        ''' <summary>
        ''' This parameterless query returns a Boolean.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#GetPlay"& _ 
            "erMute", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function GetPlayerMute() As <System.Xml.Serialization.SoapElementAttribute("return")> Boolean
            ' The request carries no parameters.
            Dim results() As Object = Me.Invoke("GetPlayerMute", New Object(-1) {})
            ' A Nothing in slot 0 becomes False under CType.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' This starts GetPlayerMute asynchronously.
        ''' </summary>
        Public Function BeginGetPlayerMute(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetPlayerMute", New Object(-1) {}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' This returns the Boolean once the asynchronous GetPlayerMute call finishes.
        ''' </summary>
        Public Function EndGetPlayerMute(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' This sends two Integers and replies with a single string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#MediaIma"& _ 
            "ge", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function MediaImage(ByVal intX As Integer, ByVal intY As Integer) As <System.Xml.Serialization.SoapElementAttribute("return")> String
            ' intX is placed at index 0 and intY at index 1. Swapping them would exchange the two
            ' values the server receives.
            Dim results() As Object = Me.Invoke("MediaImage", New Object() {intX, intY})
            ' This reads the string reply; it stays Nothing if slot 0 is Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' The two Integers keep the blocking call's order before the async parameters.
        ''' </summary>
        Public Function BeginMediaImage(ByVal intX As Integer, ByVal intY As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("MediaImage", New Object() {intX, intY}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' This completes MediaImage and casts slot 0 to String.
        ''' </summary>
        Public Function EndMediaImage(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' This sends one string and returns a string. The Password argument is serialized into the
        ''' SOAP body like every other parameter, and this proxy adds no credentials of its own.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService#GetVersi"& _ 
            "on", RequestNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService", ResponseNamespace:="http://schemas.microsoft.com/clr/nsassem/WMService.WMPController/WMService")>  _
        Public Function GetVersion(ByVal Password As String) As <System.Xml.Serialization.SoapElementAttribute("return")> String
            ' Password is the only element of the argument array.
            Dim results() As Object = Me.Invoke("GetVersion", New Object() {Password})
            ' This reads the single string reply.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' This begins GetVersion asynchronously with the same single argument.
        ''' </summary>
        Public Function BeginGetVersion(ByVal Password As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetVersion", New Object() {Password}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' This completes GetVersion and returns its string.
        ''' </summary>
        Public Function EndGetVersion(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
    End Class
    
End Namespace
