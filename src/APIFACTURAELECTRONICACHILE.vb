' Wraps a remote SOAP service as a client class. Each remote operation gets a blocking method that
' calls Invoke and casts the first returned part to ArregloDeEstructuras, plus a pair of Async
' overloads that call InvokeAsync and later raise a matching Completed event. Every argument is a
' String sent by position, so each argument array must match both its method's parameter list and
' the service's message parts. The constructor reads the endpoint address from application
' settings. The Url and UseDefaultCredentials properties share one flag that decides whether
' leaving a local endpoint turns default credentials back off.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization


''' <summary>
''' The binding attribute names the SOAP binding this client serves, and the SoapRpcMethod attribute
''' on each operation gives the action, namespaces and style the base class uses to build that
''' message. DebuggerStepThrough makes the debugger step over these members. XmlInclude(Array)
''' registers Array with the XML serializer that reads and writes the messages.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
 System.Xml.Serialization.XmlIncludeAttribute(GetType(Array)),  _
 System.Web.Services.WebServiceBindingAttribute(Name:="API FACTURA ELECTRONICA CHILEBinding", [Namespace]:="http://www.evreria.cl"),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class APIFACTURAELECTRONICACHILE
    Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
    
    ''' <summary>
    ''' There is one SendOrPostCallback per operation. Each stays Nothing until the first matching
    ''' XxxAsync call assigns it, and is then reused for every later call on this instance.
    ''' InvokeAsync posts it back through the synchronization context captured when the call
    ''' started, so in a UI application the completion handler runs on the UI thread.
    ''' </summary>
    Private ObtenerTokenOperationCompleted As System.Threading.SendOrPostCallback
    
    Private ValidarTokenExtOperationCompleted As System.Threading.SendOrPostCallback
    
    Private ProcesaDteOperationCompleted As System.Threading.SendOrPostCallback
    
    Private ConsultaPdfOperationCompleted As System.Threading.SendOrPostCallback
    
    Private ConsultaPdfRecepcionOperationCompleted As System.Threading.SendOrPostCallback
    
    Private ConsultaPdfBoletaOperationCompleted As System.Threading.SendOrPostCallback
    
    Private ConsultaXmlOperationCompleted As System.Threading.SendOrPostCallback
    
    Private ConsultaEstadoDteOperationCompleted As System.Threading.SendOrPostCallback
    
    Private NotificaDteOperationCompleted As System.Threading.SendOrPostCallback
    
    Private CargaFolioOperationCompleted As System.Threading.SendOrPostCallback
    
    Private ConsultaFoliosOperationCompleted As System.Threading.SendOrPostCallback
    
    Private GenerarLibroBoletasOperationCompleted As System.Threading.SendOrPostCallback
    
    Private ConsultaDtesEmitidosOperationCompleted As System.Threading.SendOrPostCallback
    
    Private ConsultaDtesRecibidosOperationCompleted As System.Threading.SendOrPostCallback
    
    Private ProcesaEventoRecepcionOperationCompleted As System.Threading.SendOrPostCallback
    
    Private ConsultaCasillaRecepcionOperationCompleted As System.Threading.SendOrPostCallback
    
    Private EliminarDteOperationCompleted As System.Threading.SendOrPostCallback
    
    Private AnularGuiaDeDespachoOperationCompleted As System.Threading.SendOrPostCallback
    
    Private ConsultaEstadoRcofOperationCompleted As System.Threading.SendOrPostCallback
    
    Private ProcesarNuevoRcofOperationCompleted As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' This flag is False only while default credentials reflect the constructor's automatic choice
    ''' for a local endpoint. Any assignment through the UseDefaultCredentials property sets it
    ''' True. The Url setter reads it to decide whether it may undo the automatic choice.
    ''' </summary>
    Private useDefaultCredentialsSetExplicitly As Boolean
    
    ''' <summary>
    ''' Taking the endpoint from application settings lets the address change without code changes.
    ''' When that address counts as local under IsLocalFileSystemWebService, the current user's
    ''' default credentials are switched on.
    ''' </summary>
    Public Sub New()
        MyBase.New
        Me.Url = My.MySettings.Default.LibreriaEvreRia_apife_API_FACTURA_ELECTRONICA_CHILE
        If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
            ' This assignment goes through the shadowing property, which sets the flag to True.
            ' The next line must therefore come after it to mark the choice as automatic. Swapping
            ' the two lines would leave the flag True, and the Url setter would then never revert
            ' the credentials.
            Me.UseDefaultCredentials = true
            Me.useDefaultCredentialsSetExplicitly = false
        Else
            ' A non-local starting address marks the credentials setting as already decided, so
            ' later Url changes never alter it automatically.
            Me.useDefaultCredentialsSetExplicitly = true
        End If
    End Sub
    
    ''' <summary>
    ''' The base Url is shadowed only to add the credentials rule on assignment; reads go straight
    ''' to the base property.
    ''' </summary>
    Public Shadows Property Url() As String
        Get
            Return MyBase.Url
        End Get
        Set
            ' Credentials are turned off only when all three conditions hold: the current address
            ' is local, the constructor rather than a caller chose the credentials, and the new
            ' address is not local. Example: settings give host localhost on port 8080, so
            ' credentials are True and the flag is False, and assigning a remote address then
            ' resets credentials to False. If a caller had set UseDefaultCredentials before that,
            ' the flag is True and the caller's value survives the change.
            If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                        AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                        AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                ' This writes the base property directly so the automatic change is not recorded
                ' as an explicit caller choice.
                MyBase.UseDefaultCredentials = false
            End If
            ' The assignment comes after the check because the check compares the old address in
            ' MyBase.Url with the incoming value.
            MyBase.Url = value
        End Set
    End Property
    
    ''' <summary>
    ''' Shadowing the base property makes every caller assignment count as explicit, which keeps
    ''' that value from being reset by the Url setter.
    ''' </summary>
    Public Shadows Property UseDefaultCredentials() As Boolean
        Get
            Return MyBase.UseDefaultCredentials
        End Get
        Set
            MyBase.UseDefaultCredentials = value
            Me.useDefaultCredentialsSetExplicitly = true
        End Set
    End Property
    
    ''' <summary>
    ''' There is one Completed event per operation, raised from the matching OnXxxOperationCompleted
    ''' handler. Visual Basic exposes each event's handler list as a hidden XxxCompletedEvent field,
    ''' and those handlers test it for Nothing before building event args.
    ''' </summary>
    Public Event ObtenerTokenCompleted As ObtenerTokenCompletedEventHandler
    
    Public Event ValidarTokenExtCompleted As ValidarTokenExtCompletedEventHandler
    
    Public Event ProcesaDteCompleted As ProcesaDteCompletedEventHandler
    
    Public Event ConsultaPdfCompleted As ConsultaPdfCompletedEventHandler
    
    Public Event ConsultaPdfRecepcionCompleted As ConsultaPdfRecepcionCompletedEventHandler
    
    Public Event ConsultaPdfBoletaCompleted As ConsultaPdfBoletaCompletedEventHandler
    
    Public Event ConsultaXmlCompleted As ConsultaXmlCompletedEventHandler
    
    Public Event ConsultaEstadoDteCompleted As ConsultaEstadoDteCompletedEventHandler
    
    Public Event NotificaDteCompleted As NotificaDteCompletedEventHandler
    
    Public Event CargaFolioCompleted As CargaFolioCompletedEventHandler
    
    Public Event ConsultaFoliosCompleted As ConsultaFoliosCompletedEventHandler
    
    Public Event GenerarLibroBoletasCompleted As GenerarLibroBoletasCompletedEventHandler
    
    Public Event ConsultaDtesEmitidosCompleted As ConsultaDtesEmitidosCompletedEventHandler
    
    Public Event ConsultaDtesRecibidosCompleted As ConsultaDtesRecibidosCompletedEventHandler
    
    Public Event ProcesaEventoRecepcionCompleted As ProcesaEventoRecepcionCompletedEventHandler
    
    Public Event ConsultaCasillaRecepcionCompleted As ConsultaCasillaRecepcionCompletedEventHandler
    
    Public Event EliminarDteCompleted As EliminarDteCompletedEventHandler
    
    Public Event AnularGuiaDeDespachoCompleted As AnularGuiaDeDespachoCompletedEventHandler
    
    Public Event ConsultaEstadoRcofCompleted As ConsultaEstadoRcofCompletedEventHandler
    
    Public Event ProcesarNuevoRcofCompleted As ProcesarNuevoRcofCompletedEventHandler
    
    ''' <summary>
    ''' The attribute makes this an RPC-style call with literal use: the parts are wrapped in a
    ''' request element named after the operation, and the result is read from an element named
    ''' return. The two access values go out as ordinary string parts in this order. ObtenerToken is
    ''' the only operation in this class without a TOKEN parameter.
    ''' </summary>
    <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://www.evreria.cl/ws/WebService.php/ObtenerToken", RequestNamespace:="http://www.evreria.cl", ResponseNamespace:="http://www.evreria.cl", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
    Public Function ObtenerToken(ByVal RUTACCESOAPI As String, ByVal PASSWORDACCESOAPI As String) As <System.Xml.Serialization.XmlElementAttribute("return")> ArregloDeEstructuras
        ' Invoke blocks until the response arrives. A SOAP fault surfaces as SoapException and a
        ' transport failure as WebException, never as a return value. The name string must equal
        ' this method's name, because the base class looks up the method's serialization metadata
        ' by that name.
        Dim results() As Object = Me.Invoke("ObtenerToken", New Object() {RUTACCESOAPI, PASSWORDACCESOAPI})
        ' results(0) holds the single return part. CType passes Nothing through unchanged when
        ' that part came back nil, and throws InvalidCastException if the part deserialized to
        ' another type.
        Return CType(results(0), ArregloDeEstructuras)
    End Function
    
    ''' <summary>
    ''' This overload has no state object, so the Completed event reports UserState as Nothing.
    ''' </summary>
    Public Overloads Sub ObtenerTokenAsync(ByVal RUTACCESOAPI As String, ByVal PASSWORDACCESOAPI As String)
        Me.ObtenerTokenAsync(RUTACCESOAPI, PASSWORDACCESOAPI, Nothing)
    End Sub
    
    Public Overloads Sub ObtenerTokenAsync(ByVal RUTACCESOAPI As String, ByVal PASSWORDACCESOAPI As String, ByVal userState As Object)
        ' The delegate is built once per instance and reused; the check-and-assign is not locked,
        ' but every delegate stored here points to the same handler.
        If (Me.ObtenerTokenOperationCompleted Is Nothing) Then
            Me.ObtenerTokenOperationCompleted = AddressOf Me.OnObtenerTokenOperationCompleted
        End If
        ' InvokeAsync returns at once. userState is handed back unchanged in the event args, which
        ' lets a handler tell overlapping calls apart and lets CancelAsync target this particular
        ' call.
        Me.InvokeAsync("ObtenerToken", New Object() {RUTACCESOAPI, PASSWORDACCESOAPI}, Me.ObtenerTokenOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' This runs when the call finishes, whether it succeeded, failed or was cancelled. With no
    ''' subscriber it does nothing, so the result or error of that call is dropped silently.
    ''' </summary>
    Private Sub OnObtenerTokenOperationCompleted(ByVal arg As Object)
        If (Not (Me.ObtenerTokenCompletedEvent) Is Nothing) Then
            ' arg is typed as Object because of the SendOrPostCallback signature; InvokeAsync
            ' supplies an InvokeCompletedEventArgs.
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' The whole Results array, the Error (set on fault or transport failure), the
            ' Cancelled flag and the caller's state are passed on. A handler should check Error
            ' and Cancelled before using the results.
            RaiseEvent ObtenerTokenCompleted(Me, New ObtenerTokenCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Only the TOKEN part is sent. As with every operation here, the returned ArregloDeEstructuras
    ''' is the only outcome apart from an exception, so the caller reads whatever the service
    ''' reports from that structure.
    ''' </summary>
    <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://www.evreria.cl/ws/WebService.php/ValidarTokenExt", RequestNamespace:="http://www.evreria.cl", ResponseNamespace:="http://www.evreria.cl", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
    Public Function ValidarTokenExt(ByVal TOKEN As String) As <System.Xml.Serialization.XmlElementAttribute("return")> ArregloDeEstructuras
        ' The array has one element but keeps the same Invoke shape as the other operations, so
        ' the return is still taken from index 0.
        Dim results() As Object = Me.Invoke("ValidarTokenExt", New Object() {TOKEN})
        Return CType(results(0), ArregloDeEstructuras)
    End Function
    
    Public Overloads Sub ValidarTokenExtAsync(ByVal TOKEN As String)
        Me.ValidarTokenExtAsync(TOKEN, Nothing)
    End Sub
    
    ''' <summary>
    ''' The same lazy-callback pattern as ObtenerTokenAsync applies here. The delegate field is
    ''' separate per operation, so starting ValidarTokenExt never reuses another operation's
    ''' handler.
    ''' </summary>
    Public Overloads Sub ValidarTokenExtAsync(ByVal TOKEN As String, ByVal userState As Object)
        If (Me.ValidarTokenExtOperationCompleted Is Nothing) Then
            Me.ValidarTokenExtOperationCompleted = AddressOf Me.OnValidarTokenExtOperationCompleted
        End If
        Me.InvokeAsync("ValidarTokenExt", New Object() {TOKEN}, Me.ValidarTokenExtOperationCompleted, userState)
    End Sub
    
    Private Sub OnValidarTokenExtOperationCompleted(ByVal arg As Object)
        ' Testing the hidden event field first avoids building event args when no handler is
        ' attached.
        If (Not (Me.ValidarTokenExtCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent ValidarTokenExtCompleted(Me, New ValidarTokenExtCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Six string parts go out in this fixed order: STRINGXML, STRINGXMLADICIONAL, ASIGNAFOLIO,
    ''' TIPOIMPRESO, AMBIENTE, TOKEN. The proxy does no validation. STRINGXML travels as string
    ''' content, so the serializer escapes its markup characters inside the part instead of
    ''' embedding them as elements.
    ''' </summary>
    <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://www.evreria.cl/ws/WebService.php/ProcesaDte", RequestNamespace:="http://www.evreria.cl", ResponseNamespace:="http://www.evreria.cl", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
    Public Function ProcesaDte(ByVal STRINGXML As String, ByVal STRINGXMLADICIONAL As String, ByVal ASIGNAFOLIO As String, ByVal TIPOIMPRESO As String, ByVal AMBIENTE As String, ByVal TOKEN As String) As <System.Xml.Serialization.XmlElementAttribute("return")> ArregloDeEstructuras
        ' The array order must follow the parameter list. Swapping ASIGNAFOLIO and TIPOIMPRESO
        ' here would still compile and would send each value under the other's part name.
        Dim results() As Object = Me.Invoke("ProcesaDte", New Object() {STRINGXML, STRINGXMLADICIONAL, ASIGNAFOLIO, TIPOIMPRESO, AMBIENTE, TOKEN})
        Return CType(results(0), ArregloDeEstructuras)
    End Function
    
    Public Overloads Sub ProcesaDteAsync(ByVal STRINGXML As String, ByVal STRINGXMLADICIONAL As String, ByVal ASIGNAFOLIO As String, ByVal TIPOIMPRESO As String, ByVal AMBIENTE As String, ByVal TOKEN As String)
        Me.ProcesaDteAsync(STRINGXML, STRINGXMLADICIONAL, ASIGNAFOLIO, TIPOIMPRESO, AMBIENTE, TOKEN, Nothing)
    End Sub
    
    ''' <summary>
    ''' The async array repeats the blocking call's order but is written out separately, so any
    ''' change to the parameter order must be made in both places.
    ''' </summary>
    Public Overloads Sub ProcesaDteAsync(ByVal STRINGXML As String, ByVal STRINGXMLADICIONAL As String, ByVal ASIGNAFOLIO As String, ByVal TIPOIMPRESO As String, ByVal AMBIENTE As String, ByVal TOKEN As String, ByVal userState As Object)
        If (Me.ProcesaDteOperationCompleted Is Nothing) Then
            Me.ProcesaDteOperationCompleted = AddressOf Me.OnProcesaDteOperationCompleted
        End If
        Me.InvokeAsync("ProcesaDte", New Object() {STRINGXML, STRINGXMLADICIONAL, ASIGNAFOLIO, TIPOIMPRESO, AMBIENTE, TOKEN}, Me.ProcesaDteOperationCompleted, userState)
    End Sub
    
    Private Sub OnProcesaDteOperationCompleted(ByVal arg As Object)
        If (Not (Me.ProcesaDteCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' The handler raises ProcesaDteCompleted only; results from this call never reach
            ' another operation's event, because each async call stores its own delegate.
            RaiseEvent ProcesaDteCompleted(Me, New ProcesaDteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' The target is identified by TIPODTE and FOLIODTE. Both are strings, so a numeric folio such
    ''' as 123 must be formatted by the caller, and any leading zeros or spaces are sent exactly as
    ''' given.
    ''' </summary>
    <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://www.evreria.cl/ws/WebService.php/ConsultaPdf", RequestNamespace:="http://www.evreria.cl", ResponseNamespace:="http://www.evreria.cl", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
    Public Function ConsultaPdf(ByVal TIPODTE As String, ByVal FOLIODTE As String, ByVal AMBIENTE As String, ByVal TOKEN As String) As <System.Xml.Serialization.XmlElementAttribute("return")> ArregloDeEstructuras
        ' There are four parts, with AMBIENTE third and TOKEN last, matching the parameter list.
        Dim results() As Object = Me.Invoke("ConsultaPdf", New Object() {TIPODTE, FOLIODTE, AMBIENTE, TOKEN})
        Return CType(results(0), ArregloDeEstructuras)
    End Function
    
    Public Overloads Sub ConsultaPdfAsync(ByVal TIPODTE As String, ByVal FOLIODTE As String, ByVal AMBIENTE As String, ByVal TOKEN As String)
        Me.ConsultaPdfAsync(TIPODTE, FOLIODTE, AMBIENTE, TOKEN, Nothing)
    End Sub
    
    Public Overloads Sub ConsultaPdfAsync(ByVal TIPODTE As String, ByVal FOLIODTE As String, ByVal AMBIENTE As String, ByVal TOKEN As String, ByVal userState As Object)
        If (Me.ConsultaPdfOperationCompleted Is Nothing) Then
            Me.ConsultaPdfOperationCompleted = AddressOf Me.OnConsultaPdfOperationCompleted
        End If
        ' Overlapping calls to this operation share one callback delegate. They are told apart
        ' only by the userState each caller supplies.
        Me.InvokeAsync("ConsultaPdf", New Object() {TIPODTE, FOLIODTE, AMBIENTE, TOKEN}, Me.ConsultaPdfOperationCompleted, userState)
    End Sub
    
    Private Sub OnConsultaPdfOperationCompleted(ByVal arg As Object)
        If (Not (Me.ConsultaPdfCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent ConsultaPdfCompleted(Me, New ConsultaPdfCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' RUTEMISOR is added in front of the ConsultaPdf parameters, giving five parts. A caller
    ''' moving from ConsultaPdf must insert it first rather than append it, or every later part
    ''' shifts one place.
    ''' </summary>
    <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://www.evreria.cl/ws/WebService.php/ConsultaPdfRecepcion", RequestNamespace:="http://www.evreria.cl", ResponseNamespace:="http://www.evreria.cl", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
    Public Function ConsultaPdfRecepcion(ByVal RUTEMISOR As String, ByVal TIPODTE As String, ByVal FOLIODTE As String, ByVal AMBIENTE As String, ByVal TOKEN As String) As <System.Xml.Serialization.XmlElementAttribute("return")> ArregloDeEstructuras
        ' Index 0 is RUTEMISOR. TIPODTE, FOLIODTE, AMBIENTE and TOKEN keep their relative order
        ' from ConsultaPdf.
        Dim results() As Object = Me.Invoke("ConsultaPdfRecepcion", New Object() {RUTEMISOR, TIPODTE, FOLIODTE, AMBIENTE, TOKEN})
        Return CType(results(0), ArregloDeEstructuras)
    End Function
    
    Public Overloads Sub ConsultaPdfRecepcionAsync(ByVal RUTEMISOR As String, ByVal TIPODTE As String, ByVal FOLIODTE As String, ByVal AMBIENTE As String, ByVal TOKEN As String)
        Me.ConsultaPdfRecepcionAsync(RUTEMISOR, TIPODTE, FOLIODTE, AMBIENTE, TOKEN, Nothing)
    End Sub
    
    Public Overloads Sub ConsultaPdfRecepcionAsync(ByVal RUTEMISOR As String, ByVal TIPODTE As String, ByVal FOLIODTE As String, ByVal AMBIENTE As String, ByVal TOKEN As String, ByVal userState As Object)
        If (Me.ConsultaPdfRecepcionOperationCompleted Is Nothing) Then
            Me.ConsultaPdfRecepcionOperationCompleted = AddressOf Me.OnConsultaPdfRecepcionOperationCompleted
        End If
        Me.InvokeAsync("ConsultaPdfRecepcion", New Object() {RUTEMISOR, TIPODTE, FOLIODTE, AMBIENTE, TOKEN}, Me.ConsultaPdfRecepcionOperationCompleted, userState)
    End Sub
    
    Private Sub OnConsultaPdfRecepcionOperationCompleted(ByVal arg As Object)
        If (Not (Me.ConsultaPdfRecepcionCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Like every completion handler here, this one wraps the base results in the
            ' operation's own args type before raising the event.
            RaiseEvent ConsultaPdfRecepcionCompleted(Me, New ConsultaPdfRecepcionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' This is the longest argument list here, with seven parts: RUTEMISOR, FECHADTE, MONTODTE,
    ''' TIPODTE, FOLIODTE, AMBIENTE, TOKEN. The date and the amount travel as strings, so their
    ''' format is whatever text the caller produces. A value formatted with the current culture can
    ''' therefore differ from one machine to another.
    ''' </summary>
    <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://www.evreria.cl/ws/WebService.php/ConsultaPdfBoleta", RequestNamespace:="http://www.evreria.cl", ResponseNamespace:="http://www.evreria.cl", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
    Public Function ConsultaPdfBoleta(ByVal RUTEMISOR As String, ByVal FECHADTE As String, ByVal MONTODTE As String, ByVal TIPODTE As String, ByVal FOLIODTE As String, ByVal AMBIENTE As String, ByVal TOKEN As String) As <System.Xml.Serialization.XmlElementAttribute("return")> ArregloDeEstructuras
        ' Index 1 is FECHADTE and index 2 is MONTODTE. Because both are strings, swapping them
        ' compiles and fails only at the service.
        Dim results() As Object = Me.Invoke("ConsultaPdfBoleta", New Object() {RUTEMISOR, FECHADTE, MONTODTE, TIPODTE, FOLIODTE, AMBIENTE, TOKEN})
        Return CType(results(0), ArregloDeEstructuras)
    End Function
    
    Public Overloads Sub ConsultaPdfBoletaAsync(ByVal RUTEMISOR As String, ByVal FECHADTE As String, ByVal MONTODTE As String, ByVal TIPODTE As String, ByVal FOLIODTE As String, ByVal AMBIENTE As String, ByVal TOKEN As String)
        Me.ConsultaPdfBoletaAsync(RUTEMISOR, FECHADTE, MONTODTE, TIPODTE, FOLIODTE, AMBIENTE, TOKEN, Nothing)
    End Sub
    
    Public Overloads Sub ConsultaPdfBoletaAsync(ByVal RUTEMISOR As String, ByVal FECHADTE As String, ByVal MONTODTE As String, ByVal TIPODTE As String, ByVal FOLIODTE As String, ByVal AMBIENTE As String, ByVal TOKEN As String, ByVal userState As Object)
        If (Me.ConsultaPdfBoletaOperationCompleted Is Nothing) Then
            Me.ConsultaPdfBoletaOperationCompleted = AddressOf Me.OnConsultaPdfBoletaOperationCompleted
        End If
        ' The seven-element async array must stay in step with the blocking call above; neither
        ' list is derived from the other.
        Me.InvokeAsync("ConsultaPdfBoleta", New Object() {RUTEMISOR, FECHADTE, MONTODTE, TIPODTE, FOLIODTE, AMBIENTE, TOKEN}, Me.ConsultaPdfBoletaOperationCompleted, userState)
    End Sub
    
    Private Sub OnConsultaPdfBoletaOperationCompleted(ByVal arg As Object)
        If (Not (Me.ConsultaPdfBoletaCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent ConsultaPdfBoletaCompleted(Me, New ConsultaPdfBoletaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' ConsultaXml has the same four parameters, in the same order, as ConsultaPdf and
    ''' ConsultaEstadoDte; only the operation name sent differs. Moving a call between these three
    ''' changes only which operation the service runs.
    ''' </summary>
    <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://www.evreria.cl/ws/WebService.php/ConsultaXml", RequestNamespace:="http://www.evreria.cl", ResponseNamespace:="http://www.evreria.cl", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
    Public Function ConsultaXml(ByVal TIPODTE As String, ByVal FOLIODTE As String, ByVal AMBIENTE As String, ByVal TOKEN As String) As <System.Xml.Serialization.XmlElementAttribute("return")> ArregloDeEstructuras
        ' The operation name string here is the only thing telling the base class which message to
        ' build. A mismatch with the method name breaks the metadata lookup at run time, not at
        ' compile time.
        Dim results() As Object = Me.Invoke("ConsultaXml", New Object() {TIPODTE, FOLIODTE, AMBIENTE, TOKEN})
        Return CType(results(0), ArregloDeEstructuras)
    End Function
    
    Public Overloads Sub ConsultaXmlAsync(ByVal TIPODTE As String, ByVal FOLIODTE As String, ByVal AMBIENTE As String, ByVal TOKEN As String)
        Me.ConsultaXmlAsync(TIPODTE, FOLIODTE, AMBIENTE, TOKEN, Nothing)
    End Sub
    
    Public Overloads Sub ConsultaXmlAsync(ByVal TIPODTE As String, ByVal FOLIODTE As String, ByVal AMBIENTE As String, ByVal TOKEN As String, ByVal userState As Object)
        If (Me.ConsultaXmlOperationCompleted Is Nothing) Then
            Me.ConsultaXmlOperationCompleted = AddressOf Me.OnConsultaXmlOperationCompleted
        End If
        Me.InvokeAsync("ConsultaXml", New Object() {TIPODTE, FOLIODTE, AMBIENTE, TOKEN}, Me.ConsultaXmlOperationCompleted, userState)
    End Sub
    
    Private Sub OnConsultaXmlOperationCompleted(ByVal arg As Object)
        ' If no handler is attached when the call completes, the fetched result is discarded.
        If (Not (Me.ConsultaXmlCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent ConsultaXmlCompleted(Me, New ConsultaXmlCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' The arguments are the same as ConsultaXml's, in the same order; the return is read the same
    ''' way, from results(0).
    ''' </summary>
    <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://www.evreria.cl/ws/WebService.php/ConsultaEstadoDte", RequestNamespace:="http://www.evreria.cl", ResponseNamespace:="http://www.evreria.cl", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
    Public Function ConsultaEstadoDte(ByVal TIPODTE As String, ByVal FOLIODTE As String, ByVal AMBIENTE As String, ByVal TOKEN As String) As <System.Xml.Serialization.XmlElementAttribute("return")> ArregloDeEstructuras
        Dim results() As Object = Me.Invoke("ConsultaEstadoDte", New Object() {TIPODTE, FOLIODTE, AMBIENTE, TOKEN})
        Return CType(results(0), ArregloDeEstructuras)
    End Function
    
    Public Overloads Sub ConsultaEstadoDteAsync(ByVal TIPODTE As String, ByVal FOLIODTE As String, ByVal AMBIENTE As String, ByVal TOKEN As String)
        Me.ConsultaEstadoDteAsync(TIPODTE, FOLIODTE, AMBIENTE, TOKEN, Nothing)
    End Sub
    
    Public Overloads Sub ConsultaEstadoDteAsync(ByVal TIPODTE As String, ByVal FOLIODTE As String, ByVal AMBIENTE As String, ByVal TOKEN As String, ByVal userState As Object)
        If (Me.ConsultaEstadoDteOperationCompleted Is Nothing) Then
            Me.ConsultaEstadoDteOperationCompleted = AddressOf Me.OnConsultaEstadoDteOperationCompleted
        End If
        ' A userState already in use by a pending call on this instance should not be reused,
        ' since CancelAsync and the event args identify calls by that object.
        Me.InvokeAsync("ConsultaEstadoDte", New Object() {TIPODTE, FOLIODTE, AMBIENTE, TOKEN}, Me.ConsultaEstadoDteOperationCompleted, userState)
    End Sub
    
    Private Sub OnConsultaEstadoDteOperationCompleted(ByVal arg As Object)
        If (Not (Me.ConsultaEstadoDteCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent ConsultaEstadoDteCompleted(Me, New ConsultaEstadoDteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' This operation has no AMBIENTE part; ADJUNTARPDF and EMAILCC sit between FOLIODTE and TOKEN.
    ''' The flag and the address list are both plain strings, so the caller chooses their textual
    ''' form and the proxy forwards them unchanged.
    ''' </summary>
    <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://www.evreria.cl/ws/WebService.php/NotificaDte", RequestNamespace:="http://www.evreria.cl", ResponseNamespace:="http://www.evreria.cl", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
    Public Function NotificaDte(ByVal TIPODTE As String, ByVal FOLIODTE As String, ByVal ADJUNTARPDF As String, ByVal EMAILCC As String, ByVal TOKEN As String) As <System.Xml.Serialization.XmlElementAttribute("return")> ArregloDeEstructuras
        ' There are five parts, with TOKEN at index 4.
        Dim results() As Object = Me.Invoke("NotificaDte", New Object() {TIPODTE, FOLIODTE, ADJUNTARPDF, EMAILCC, TOKEN})
        Return CType(results(0), ArregloDeEstructuras)
    End Function
    
    Public Overloads Sub NotificaDteAsync(ByVal TIPODTE As String, ByVal FOLIODTE As String, ByVal ADJUNTARPDF As String, ByVal EMAILCC As String, ByVal TOKEN As String)
        Me.NotificaDteAsync(TIPODTE, FOLIODTE, ADJUNTARPDF, EMAILCC, TOKEN, Nothing)
    End Sub
    
    Public Overloads Sub NotificaDteAsync(ByVal TIPODTE As String, ByVal FOLIODTE As String, ByVal ADJUNTARPDF As String, ByVal EMAILCC As String, ByVal TOKEN As String, ByVal userState As Object)
        If (Me.NotificaDteOperationCompleted Is Nothing) Then
            Me.NotificaDteOperationCompleted = AddressOf Me.OnNotificaDteOperationCompleted
        End If
        Me.InvokeAsync("NotificaDte", New Object() {TIPODTE, FOLIODTE, ADJUNTARPDF, EMAILCC, TOKEN}, Me.NotificaDteOperationCompleted, userState)
    End Sub
    
    Private Sub OnNotificaDteOperationCompleted(ByVal arg As Object)
        If (Not (Me.NotificaDteCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent NotificaDteCompleted(Me, New NotificaDteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' There are three parts with STRINGCAF first. Its whole content travels as one string part, so
    ''' its length sets the size of the request.
    ''' </summary>
    <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://www.evreria.cl/ws/WebService.php/CargaFolio", RequestNamespace:="http://www.evreria.cl", ResponseNamespace:="http://www.evreria.cl", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
    Public Function CargaFolio(ByVal STRINGCAF As String, ByVal AMBIENTE As String, ByVal TOKEN As String) As <System.Xml.Serialization.XmlElementAttribute("return")> ArregloDeEstructuras
        ' Invoke blocks for the full upload and response, so a large STRINGCAF holds the calling
        ' thread for longer; CargaFolioAsync avoids blocking the caller.
        Dim results() As Object = Me.Invoke("CargaFolio", New Object() {STRINGCAF, AMBIENTE, TOKEN})
        Return CType(results(0), ArregloDeEstructuras)
    End Function
    
    Public Overloads Sub CargaFolioAsync(ByVal STRINGCAF As String, ByVal AMBIENTE As String, ByVal TOKEN As String)
        Me.CargaFolioAsync(STRINGCAF, AMBIENTE, TOKEN, Nothing)
    End Sub
    
    Public Overloads Sub CargaFolioAsync(ByVal STRINGCAF As String, ByVal AMBIENTE As String, ByVal TOKEN As String, ByVal userState As Object)
        If (Me.CargaFolioOperationCompleted Is Nothing) Then
            Me.CargaFolioOperationCompleted = AddressOf Me.OnCargaFolioOperationCompleted
        End If
        Me.InvokeAsync("CargaFolio", New Object() {STRINGCAF, AMBIENTE, TOKEN}, Me.CargaFolioOperationCompleted, userState)
    End Sub
    
    Private Sub OnCargaFolioOperationCompleted(ByVal arg As Object)
        If (Not (Me.CargaFolioCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent CargaFolioCompleted(Me, New CargaFolioCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' TIPODTE, AMBIENTE and TOKEN are sent in that order, the same shape as CargaFolio but with
    ''' TIPODTE where STRINGCAF stood.
    ''' </summary>
    <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://www.evreria.cl/ws/WebService.php/ConsultaFolios", RequestNamespace:="http://www.evreria.cl", ResponseNamespace:="http://www.evreria.cl", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
    Public Function ConsultaFolios(ByVal TIPODTE As String, ByVal AMBIENTE As String, ByVal TOKEN As String) As <System.Xml.Serialization.XmlElementAttribute("return")> ArregloDeEstructuras
        Dim results() As Object = Me.Invoke("ConsultaFolios", New Object() {TIPODTE, AMBIENTE, TOKEN})
        Return CType(results(0), ArregloDeEstructuras)
    End Function
    
    Public Overloads Sub ConsultaFoliosAsync(ByVal TIPODTE As String, ByVal AMBIENTE As String, ByVal TOKEN As String)
        Me.ConsultaFoliosAsync(TIPODTE, AMBIENTE, TOKEN, Nothing)
    End Sub
    
    Public Overloads Sub ConsultaFoliosAsync(ByVal TIPODTE As String, ByVal AMBIENTE As String, ByVal TOKEN As String, ByVal userState As Object)
        If (Me.ConsultaFoliosOperationCompleted Is Nothing) Then
            Me.ConsultaFoliosOperationCompleted = AddressOf Me.OnConsultaFoliosOperationCompleted
        End If
        Me.InvokeAsync("ConsultaFolios", New Object() {TIPODTE, AMBIENTE, TOKEN}, Me.ConsultaFoliosOperationCompleted, userState)
    End Sub
    
    Private Sub OnConsultaFoliosOperationCompleted(ByVal arg As Object)
        If (Not (Me.ConsultaFoliosCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent ConsultaFoliosCompleted(Me, New ConsultaFoliosCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' PERIODO is sent first, exactly as supplied; the proxy imposes no period format.
    ''' </summary>
    <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://www.evreria.cl/ws/WebService.php/GenerarLibroBoletas", RequestNamespace:="http://www.evreria.cl", ResponseNamespace:="http://www.evreria.cl", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
    Public Function GenerarLibroBoletas(ByVal PERIODO As String, ByVal AMBIENTE As String, ByVal TOKEN As String) As <System.Xml.Serialization.XmlElementAttribute("return")> ArregloDeEstructuras
        Dim results() As Object = Me.Invoke("GenerarLibroBoletas", New Object() {PERIODO, AMBIENTE, TOKEN})
        Return CType(results(0), ArregloDeEstructuras)
    End Function
    
    Public Overloads Sub GenerarLibroBoletasAsync(ByVal PERIODO As String, ByVal AMBIENTE As String, ByVal TOKEN As String)
        Me.GenerarLibroBoletasAsync(PERIODO, AMBIENTE, TOKEN, Nothing)
    End Sub
    
    Public Overloads Sub GenerarLibroBoletasAsync(ByVal PERIODO As String, ByVal AMBIENTE As String, ByVal TOKEN As String, ByVal userState As Object)
        If (Me.GenerarLibroBoletasOperationCompleted Is Nothing) Then
            Me.GenerarLibroBoletasOperationCompleted = AddressOf Me.OnGenerarLibroBoletasOperationCompleted
        End If
        ' The three-part async array mirrors the blocking call, with PERIODO at index 0.
        Me.InvokeAsync("GenerarLibroBoletas", New Object() {PERIODO, AMBIENTE, TOKEN}, Me.GenerarLibroBoletasOperationCompleted, userState)
    End Sub
    
    Private Sub OnGenerarLibroBoletasOperationCompleted(ByVal arg As Object)
        If (Not (Me.GenerarLibroBoletasCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GenerarLibroBoletasCompleted(Me, New GenerarLibroBoletasCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' The range bounds are sent as given. The proxy neither checks that FECHAINICIO precedes
    ''' FECHATERMINO nor formats dates, so swapped bounds reach the service unchanged.
    ''' </summary>
    <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://www.evreria.cl/ws/WebService.php/ConsultaDtesEmitidos", RequestNamespace:="http://www.evreria.cl", ResponseNamespace:="http://www.evreria.cl", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
    Public Function ConsultaDtesEmitidos(ByVal FECHAINICIO As String, ByVal FECHATERMINO As String, ByVal AMBIENTE As String, ByVal TOKEN As String) As <System.Xml.Serialization.XmlElementAttribute("return")> ArregloDeEstructuras
        ' Index 0 is the start and index 1 the end; AMBIENTE and TOKEN follow.
        Dim results() As Object = Me.Invoke("ConsultaDtesEmitidos", New Object() {FECHAINICIO, FECHATERMINO, AMBIENTE, TOKEN})
        Return CType(results(0), ArregloDeEstructuras)
    End Function
    
    Public Overloads Sub ConsultaDtesEmitidosAsync(ByVal FECHAINICIO As String, ByVal FECHATERMINO As String, ByVal AMBIENTE As String, ByVal TOKEN As String)
        Me.ConsultaDtesEmitidosAsync(FECHAINICIO, FECHATERMINO, AMBIENTE, TOKEN, Nothing)
    End Sub
    
    Public Overloads Sub ConsultaDtesEmitidosAsync(ByVal FECHAINICIO As String, ByVal FECHATERMINO As String, ByVal AMBIENTE As String, ByVal TOKEN As String, ByVal userState As Object)
        If (Me.ConsultaDtesEmitidosOperationCompleted Is Nothing) Then
            Me.ConsultaDtesEmitidosOperationCompleted = AddressOf Me.OnConsultaDtesEmitidosOperationCompleted
        End If
        Me.InvokeAsync("ConsultaDtesEmitidos", New Object() {FECHAINICIO, FECHATERMINO, AMBIENTE, TOKEN}, Me.ConsultaDtesEmitidosOperationCompleted, userState)
    End Sub
    
    Private Sub OnConsultaDtesEmitidosOperationCompleted(ByVal arg As Object)
        If (Not (Me.ConsultaDtesEmitidosCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent ConsultaDtesEmitidosCompleted(Me, New ConsultaDtesEmitidosCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' The parameter list and order match ConsultaDtesEmitidos, so a call can switch between issued
    ''' and received queries by changing only the method called.
    ''' </summary>
    <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://www.evreria.cl/ws/WebService.php/ConsultaDtesRecibidos", RequestNamespace:="http://www.evreria.cl", ResponseNamespace:="http://www.evreria.cl", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
    Public Function ConsultaDtesRecibidos(ByVal FECHAINICIO As String, ByVal FECHATERMINO As String, ByVal AMBIENTE As String, ByVal TOKEN As String) As <System.Xml.Serialization.XmlElementAttribute("return")> ArregloDeEstructuras
        Dim results() As Object = Me.Invoke("ConsultaDtesRecibidos", New Object() {FECHAINICIO, FECHATERMINO, AMBIENTE, TOKEN})
        Return CType(results(0), ArregloDeEstructuras)
    End Function
    
    Public Overloads Sub ConsultaDtesRecibidosAsync(ByVal FECHAINICIO As String, ByVal FECHATERMINO As String, ByVal AMBIENTE As String, ByVal TOKEN As String)
        Me.ConsultaDtesRecibidosAsync(FECHAINICIO, FECHATERMINO, AMBIENTE, TOKEN, Nothing)
    End Sub
    
    Public Overloads Sub ConsultaDtesRecibidosAsync(ByVal FECHAINICIO As String, ByVal FECHATERMINO As String, ByVal AMBIENTE As String, ByVal TOKEN As String, ByVal userState As Object)
        If (Me.ConsultaDtesRecibidosOperationCompleted Is Nothing) Then
            Me.ConsultaDtesRecibidosOperationCompleted = AddressOf Me.OnConsultaDtesRecibidosOperationCompleted
        End If
        ' The async array keeps the same start-then-end order as the blocking call.
        Me.InvokeAsync("ConsultaDtesRecibidos", New Object() {FECHAINICIO, FECHATERMINO, AMBIENTE, TOKEN}, Me.ConsultaDtesRecibidosOperationCompleted, userState)
    End Sub
    
    Private Sub OnConsultaDtesRecibidosOperationCompleted(ByVal arg As Object)
        If (Not (Me.ConsultaDtesRecibidosCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent ConsultaDtesRecibidosCompleted(Me, New ConsultaDtesRecibidosCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Takes AMBIENTE first, as ConsultaCasillaRecepcion does. The array below follows that order,
    ''' and reordering either list without the other would send values under the wrong parts.
    ''' </summary>
    <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://www.evreria.cl/ws/WebService.php/ProcesaEventoRecepcion", RequestNamespace:="http://www.evreria.cl", ResponseNamespace:="http://www.evreria.cl", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
    Public Function ProcesaEventoRecepcion(ByVal AMBIENTE As String, ByVal TIPODTE As String, ByVal FOLIODTE As String, ByVal RUTEMISOR As String, ByVal ESTADO As String, ByVal TOKEN As String) As <System.Xml.Serialization.XmlElementAttribute("return")> ArregloDeEstructuras
        ' ESTADO is fifth and TOKEN last; RUTEMISOR sits fourth here, unlike ConsultaPdfRecepcion
        ' and ConsultaPdfBoleta, where it comes first.
        Dim results() As Object = Me.Invoke("ProcesaEventoRecepcion", New Object() {AMBIENTE, TIPODTE, FOLIODTE, RUTEMISOR, ESTADO, TOKEN})
        Return CType(results(0), ArregloDeEstructuras)
    End Function
    
    Public Overloads Sub ProcesaEventoRecepcionAsync(ByVal AMBIENTE As String, ByVal TIPODTE As String, ByVal FOLIODTE As String, ByVal RUTEMISOR As String, ByVal ESTADO As String, ByVal TOKEN As String)
        Me.ProcesaEventoRecepcionAsync(AMBIENTE, TIPODTE, FOLIODTE, RUTEMISOR, ESTADO, TOKEN, Nothing)
    End Sub
    
    Public Overloads Sub ProcesaEventoRecepcionAsync(ByVal AMBIENTE As String, ByVal TIPODTE As String, ByVal FOLIODTE As String, ByVal RUTEMISOR As String, ByVal ESTADO As String, ByVal TOKEN As String, ByVal userState As Object)
        If (Me.ProcesaEventoRecepcionOperationCompleted Is Nothing) Then
            Me.ProcesaEventoRecepcionOperationCompleted = AddressOf Me.OnProcesaEventoRecepcionOperationCompleted
        End If
        ' This async array repeats the AMBIENTE-first order of the blocking call, so a change to
        ' one list must also be made in the other.
        Me.InvokeAsync("ProcesaEventoRecepcion", New Object() {AMBIENTE, TIPODTE, FOLIODTE, RUTEMISOR, ESTADO, TOKEN}, Me.ProcesaEventoRecepcionOperationCompleted, userState)
    End Sub
    
    Private Sub OnProcesaEventoRecepcionOperationCompleted(ByVal arg As Object)
        If (Not (Me.ProcesaEventoRecepcionCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent ProcesaEventoRecepcionCompleted(Me, New ProcesaEventoRecepcionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Only AMBIENTE and TOKEN are sent, AMBIENTE first, in the same leading position as in
    ''' ProcesaEventoRecepcion.
    ''' </summary>
    <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://www.evreria.cl/ws/WebService.php/ConsultaCasillaRecepcion", RequestNamespace:="http://www.evreria.cl", ResponseNamespace:="http://www.evreria.cl", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
    Public Function ConsultaCasillaRecepcion(ByVal AMBIENTE As String, ByVal TOKEN As String) As <System.Xml.Serialization.XmlElementAttribute("return")> ArregloDeEstructuras
        Dim results() As Object = Me.Invoke("ConsultaCasillaRecepcion", New Object() {AMBIENTE, TOKEN})
        Return CType(results(0), ArregloDeEstructuras)
    End Function
    
    Public Overloads Sub ConsultaCasillaRecepcionAsync(ByVal AMBIENTE As String, ByVal TOKEN As String)
        Me.ConsultaCasillaRecepcionAsync(AMBIENTE, TOKEN, Nothing)
    End Sub
    
    Public Overloads Sub ConsultaCasillaRecepcionAsync(ByVal AMBIENTE As String, ByVal TOKEN As String, ByVal userState As Object)
        If (Me.ConsultaCasillaRecepcionOperationCompleted Is Nothing) Then
            Me.ConsultaCasillaRecepcionOperationCompleted = AddressOf Me.OnConsultaCasillaRecepcionOperationCompleted
        End If
        Me.InvokeAsync("ConsultaCasillaRecepcion", New Object() {AMBIENTE, TOKEN}, Me.ConsultaCasillaRecepcionOperationCompleted, userState)
    End Sub
    
    Private Sub OnConsultaCasillaRecepcionOperationCompleted(ByVal arg As Object)
        If (Not (Me.ConsultaCasillaRecepcionCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent ConsultaCasillaRecepcionCompleted(Me, New ConsultaCasillaRecepcionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' The four parts follow the ConsultaPdf order: TIPODTE, FOLIODTE, AMBIENTE, TOKEN.
    ''' </summary>
    <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://www.evreria.cl/ws/WebService.php/EliminarDte", RequestNamespace:="http://www.evreria.cl", ResponseNamespace:="http://www.evreria.cl", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
    Public Function EliminarDte(ByVal TIPODTE As String, ByVal FOLIODTE As String, ByVal AMBIENTE As String, ByVal TOKEN As String) As <System.Xml.Serialization.XmlElementAttribute("return")> ArregloDeEstructuras
        Dim results() As Object = Me.Invoke("EliminarDte", New Object() {TIPODTE, FOLIODTE, AMBIENTE, TOKEN})
        Return CType(results(0), ArregloDeEstructuras)
    End Function
    
    Public Overloads Sub EliminarDteAsync(ByVal TIPODTE As String, ByVal FOLIODTE As String, ByVal AMBIENTE As String, ByVal TOKEN As String)
        Me.EliminarDteAsync(TIPODTE, FOLIODTE, AMBIENTE, TOKEN, Nothing)
    End Sub
    
    Public Overloads Sub EliminarDteAsync(ByVal TIPODTE As String, ByVal FOLIODTE As String, ByVal AMBIENTE As String, ByVal TOKEN As String, ByVal userState As Object)
        If (Me.EliminarDteOperationCompleted Is Nothing) Then
            Me.EliminarDteOperationCompleted = AddressOf Me.OnEliminarDteOperationCompleted
        End If
        Me.InvokeAsync("EliminarDte", New Object() {TIPODTE, FOLIODTE, AMBIENTE, TOKEN}, Me.EliminarDteOperationCompleted, userState)
    End Sub
    
    Private Sub OnEliminarDteOperationCompleted(ByVal arg As Object)
        If (Not (Me.EliminarDteCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' A failed request reaches the handler through Error rather than as an exception
            ' thrown on the calling thread.
            RaiseEvent EliminarDteCompleted(Me, New EliminarDteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' FOLIODTE is taken with no TIPODTE part, unlike EliminarDte; the three parts are FOLIODTE,
    ''' AMBIENTE, TOKEN.
    ''' </summary>
    <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://www.evreria.cl/ws/WebService.php/AnularGuiaDeDespacho", RequestNamespace:="http://www.evreria.cl", ResponseNamespace:="http://www.evreria.cl", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
    Public Function AnularGuiaDeDespacho(ByVal FOLIODTE As String, ByVal AMBIENTE As String, ByVal TOKEN As String) As <System.Xml.Serialization.XmlElementAttribute("return")> ArregloDeEstructuras
        Dim results() As Object = Me.Invoke("AnularGuiaDeDespacho", New Object() {FOLIODTE, AMBIENTE, TOKEN})
        Return CType(results(0), ArregloDeEstructuras)
    End Function
    
    Public Overloads Sub AnularGuiaDeDespachoAsync(ByVal FOLIODTE As String, ByVal AMBIENTE As String, ByVal TOKEN As String)
        Me.AnularGuiaDeDespachoAsync(FOLIODTE, AMBIENTE, TOKEN, Nothing)
    End Sub
    
    Public Overloads Sub AnularGuiaDeDespachoAsync(ByVal FOLIODTE As String, ByVal AMBIENTE As String, ByVal TOKEN As String, ByVal userState As Object)
        If (Me.AnularGuiaDeDespachoOperationCompleted Is Nothing) Then
            Me.AnularGuiaDeDespachoOperationCompleted = AddressOf Me.OnAnularGuiaDeDespachoOperationCompleted
        End If
        ' Index 0 is FOLIODTE; a caller adapting an EliminarDte call must drop TIPODTE rather than
        ' pass it here.
        Me.InvokeAsync("AnularGuiaDeDespacho", New Object() {FOLIODTE, AMBIENTE, TOKEN}, Me.AnularGuiaDeDespachoOperationCompleted, userState)
    End Sub
    
    Private Sub OnAnularGuiaDeDespachoOperationCompleted(ByVal arg As Object)
        If (Not (Me.AnularGuiaDeDespachoCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent AnularGuiaDeDespachoCompleted(Me, New AnularGuiaDeDespachoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Only FECHA and TOKEN are sent, with no AMBIENTE part. ProcesarNuevoRcof has the same shape,
    ''' so the two differ only by operation name.
    ''' </summary>
    <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://www.evreria.cl/ws/WebService.php/ConsultaEstadoRcof", RequestNamespace:="http://www.evreria.cl", ResponseNamespace:="http://www.evreria.cl", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
    Public Function ConsultaEstadoRcof(ByVal FECHA As String, ByVal TOKEN As String) As <System.Xml.Serialization.XmlElementAttribute("return")> ArregloDeEstructuras
        Dim results() As Object = Me.Invoke("ConsultaEstadoRcof", New Object() {FECHA, TOKEN})
        Return CType(results(0), ArregloDeEstructuras)
    End Function
    
    Public Overloads Sub ConsultaEstadoRcofAsync(ByVal FECHA As String, ByVal TOKEN As String)
        Me.ConsultaEstadoRcofAsync(FECHA, TOKEN, Nothing)
    End Sub
    
    Public Overloads Sub ConsultaEstadoRcofAsync(ByVal FECHA As String, ByVal TOKEN As String, ByVal userState As Object)
        If (Me.ConsultaEstadoRcofOperationCompleted Is Nothing) Then
            Me.ConsultaEstadoRcofOperationCompleted = AddressOf Me.OnConsultaEstadoRcofOperationCompleted
        End If
        ' The state object passed here is what CancelAsync must receive to cancel this query.
        Me.InvokeAsync("ConsultaEstadoRcof", New Object() {FECHA, TOKEN}, Me.ConsultaEstadoRcofOperationCompleted, userState)
    End Sub
    
    Private Sub OnConsultaEstadoRcofOperationCompleted(ByVal arg As Object)
        If (Not (Me.ConsultaEstadoRcofCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent ConsultaEstadoRcofCompleted(Me, New ConsultaEstadoRcofCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' FECHA is sent as text in whatever form the caller built; the proxy does not parse or check
    ''' it.
    ''' </summary>
    <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://www.evreria.cl/ws/WebService.php/ProcesarNuevoRcof", RequestNamespace:="http://www.evreria.cl", ResponseNamespace:="http://www.evreria.cl", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>  _
    Public Function ProcesarNuevoRcof(ByVal FECHA As String, ByVal TOKEN As String) As <System.Xml.Serialization.XmlElementAttribute("return")> ArregloDeEstructuras
        Dim results() As Object = Me.Invoke("ProcesarNuevoRcof", New Object() {FECHA, TOKEN})
        Return CType(results(0), ArregloDeEstructuras)
    End Function
    
    Public Overloads Sub ProcesarNuevoRcofAsync(ByVal FECHA As String, ByVal TOKEN As String)
        Me.ProcesarNuevoRcofAsync(FECHA, TOKEN, Nothing)
    End Sub
    
    Public Overloads Sub ProcesarNuevoRcofAsync(ByVal FECHA As String, ByVal TOKEN As String, ByVal userState As Object)
        If (Me.ProcesarNuevoRcofOperationCompleted Is Nothing) Then
            Me.ProcesarNuevoRcofOperationCompleted = AddressOf Me.OnProcesarNuevoRcofOperationCompleted
        End If
        ' This is the last operation; like the others, it keeps one callback field and one
        ' Completed event of its own.
        Me.InvokeAsync("ProcesarNuevoRcof", New Object() {FECHA, TOKEN}, Me.ProcesarNuevoRcofOperationCompleted, userState)
    End Sub
    
    Private Sub OnProcesarNuevoRcofOperationCompleted(ByVal arg As Object)
        If (Not (Me.ProcesarNuevoRcofCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent ProcesarNuevoRcofCompleted(Me, New ProcesarNuevoRcofCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' CancelAsync shadows the base only to expose it on this type. It asks the base class to
    ''' cancel the pending asynchronous call started with this same userState, and that call's
    ''' Completed event then reports Cancelled. Blocking calls made through Invoke are not affected.
    ''' </summary>
    Public Shadows Sub CancelAsync(ByVal userState As Object)
        MyBase.CancelAsync(userState)
    End Sub
    
    ''' <summary>
    ''' Locality is decided from the host name and port alone. The result is True when the host is
    ''' localhost in any letter case and the port is 1024 or higher.
    ''' </summary>
    Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
        ' Nothing and empty strings count as not local, which also keeps them away from the Uri
        ' constructor below.
        If ((url Is Nothing)  _
                    OrElse (url Is String.Empty)) Then
            Return false
        End If
        ' A relative or malformed address throws UriFormatException here, and that exception
        ' propagates out of the constructor or the Url setter.
        Dim wsUri As System.Uri = New System.Uri(url)
        If ((wsUri.Port >= 1024)  _
                    AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
            Return true
        End If
        Return false
    End Function
End Class
