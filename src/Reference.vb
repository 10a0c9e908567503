' Maps a SOAP-encoded array onto objects and wraps the outcome of each asynchronous web service
' call for its completion handler. Array mirrors the SOAP encoding Array type and keeps every
' child element and every unmapped attribute as raw XML. ArregloDeEstructuras is the subtype that
' every operation result is read as. For each operation, a delegate is paired with an
' AsyncCompletedEventArgs subclass: code in this assembly builds the args from the returned object
' array, any exception, a cancel flag and the user state, then passes them to the handler. Result
' on every args class rethrows a stored failure or cancellation before it casts the first returned
' object.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization


''' <summary>
''' XmlType in the SOAP encoding namespace lets XmlSerializer match elements typed as that schema's
''' Array. XmlInclude registers ArregloDeEstructuras, so an instance of that subtype, or an xsi:type
''' naming it, is handled as the derived class instead of being rejected as an unexpected type.
''' </summary>
<  _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 Global.System.SerializableAttribute(),  _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.Xml.Serialization.XmlInclude(GetType(ArregloDeEstructuras)),  _
 Global.System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.xmlsoap.org/soap/encoding/")>  _
Public Class Array
    
    ''' <summary>
    ''' Backing store for Any; it holds the array's item elements as untyped XmlElement nodes, so
    ''' callers must walk the XML themselves to read the values.
    ''' </summary>
    Private anyField() As System.Xml.XmlElement
    
    ''' <summary>
    ''' Text of the arrayType attribute exactly as received; it is never parsed here, so the
    ''' declared item type and length are not checked against the elements in Any.
    ''' </summary>
    Private arrayTypeField As String
    
    ''' <summary>
    ''' Kept as raw text; it reaches the XML only when offsetFieldSpecified is True.
    ''' </summary>
    Private offsetField As String
    
    ''' <summary>
    ''' Paired with offsetField by the XmlSerializer "Specified" naming rule. Set it to True when
    ''' assigning offset if the attribute should be written. Read it after deserialization to tell
    ''' an absent attribute from an empty one.
    ''' </summary>
    Private offsetFieldSpecified As Boolean
    
    ''' <summary>
    ''' id and href carry SOAP encoding multi-reference values: an element with an id can be pointed
    ''' at by another element's href. Nothing in this class resolves such references.
    ''' </summary>
    Private idField As String
    
    Private hrefField As String
    
    ''' <summary>
    ''' Catch-all for attributes that match no declared property, so extra encoding or schema
    ''' attributes survive a read and write instead of being dropped.
    ''' </summary>
    Private anyAttrField() As System.Xml.XmlAttribute
    
    ''' <summary>
    ''' XmlAnyElement with no name takes every child element that no other member claims. No member
    ''' here maps child elements, so all of them land in this array.
    ''' </summary>
    <System.Xml.Serialization.XmlAnyElementAttribute()>  _
    Public Property Any() As System.Xml.XmlElement()
        Get
            Return Me.anyField
        End Get
        Set
            Me.anyField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Form Qualified makes the attribute carry its namespace prefix, which is how the SOAP
    ''' encoding schema declares arrayType; an unqualified attribute with the same local name does
    ''' not bind here.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Qualified)>  _
    Public Property arrayType() As String
        Get
            Return Me.arrayTypeField
        End Get
        Set
            Me.arrayTypeField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Written only while offsetSpecified is True; assigning a value alone leaves the attribute out
    ''' of the serialized XML.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Qualified)>  _
    Public Property offset() As String
        Get
            Return Me.offsetField
        End Get
        Set
            Me.offsetField = value
        End Set
    End Property
    
    ''' <summary>
    ''' XmlIgnore keeps this flag out of the XML itself; the serializer consults it by name when it
    ''' decides whether to write offset.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property offsetSpecified() As Boolean
        Get
            Return Me.offsetFieldSpecified
        End Get
        Set
            Me.offsetFieldSpecified = value
        End Set
    End Property
    
    ''' <summary>
    ''' DataType ID types the value as xsd:ID, which in SOAP encoding names this element so that
    ''' another element's href can refer to it.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute(DataType:="ID")>  _
    Public Property id() As String
        Get
            Return Me.idField
        End Get
        Set
            Me.idField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Typed as anyURI; in SOAP encoding a value such as "#id1" refers to the element whose id
    ''' attribute is "id1".
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute(DataType:="anyURI")>  _
    Public Property href() As String
        Get
            Return Me.hrefField
        End Get
        Set
            Me.hrefField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Receives whatever attributes remain after arrayType, offset, id and href are bound.
    ''' </summary>
    <System.Xml.Serialization.XmlAnyAttributeAttribute()>  _
    Public Property AnyAttr() As System.Xml.XmlAttribute()
        Get
            Return Me.anyAttrField
        End Get
        Set
            Me.anyAttrField = value
        End Set
    End Property
End Class

''' <summary>
''' Adds no members, so it serializes exactly like Array but under its own XML type name and
''' namespace. Every Result property below casts to it, so a response whose first return value has
''' another type fails at that cast.
''' </summary>
<  _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 Global.System.SerializableAttribute(),  _
 Global.System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.evreria.cl"),  _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class ArregloDeEstructuras
    Inherits Array
End Class

''' <summary>
''' Handler signature for a finished ObtenerToken call; e carries either the ArregloDeEstructuras
''' result or the failure.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
Public Delegate Sub ObtenerTokenCompletedEventHandler(ByVal sender As Object, ByVal e As ObtenerTokenCompletedEventArgs)

''' <summary>
''' Completion data for ObtenerToken. Error, Cancelled and UserState come from
''' AsyncCompletedEventArgs; only the returned values are added here.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class ObtenerTokenCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Return values of the call in response order; only index 0 is ever read.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' Friend keeps construction inside this assembly, so handlers elsewhere only receive
    ''' instances. The array reference is stored as passed, so later changes to that array show
    ''' through Result.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        ' The base constructor records exception, cancelled and userState, which
        ' RaiseExceptionIfNecessary checks later.
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    ''' <summary>
    ''' Reading this after a failed or cancelled call throws instead of returning. Check e.Error and
    ''' e.Cancelled first when a throw is unwanted.
    ''' </summary>
    Public ReadOnly Property Result() As ArregloDeEstructuras
        Get
            ' Must run before the index. A stored exception then surfaces wrapped in
            ' TargetInvocationException, with the original as InnerException, rather than as an
            ' index or null error from the cast below.
            Me.RaiseExceptionIfNecessary
            ' CType returns Nothing when results(0) is Nothing and throws InvalidCastException
            ' when it holds any other type. An empty array throws IndexOutOfRangeException.
            Return CType(Me.results(0),ArregloDeEstructuras)
        End Get
    End Property
End Class

''' <summary>
''' Handler for a finished ValidarTokenExt call; its args follow the same Result rules as
''' ObtenerToken.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
Public Delegate Sub ValidarTokenExtCompletedEventHandler(ByVal sender As Object, ByVal e As ValidarTokenExtCompletedEventArgs)

''' <summary>
''' Holds a finished ValidarTokenExt call; Result rethrows any stored error before returning the
''' first response value.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class ValidarTokenExtCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As ArregloDeEstructuras
        Get
            Me.RaiseExceptionIfNecessary
            ' Only results(0) is read; any further returned values cannot be reached through this
            ' class.
            Return CType(Me.results(0),ArregloDeEstructuras)
        End Get
    End Property
End Class

''' <summary>
''' Invoked once a ProcesaDte call ends, whether it succeeded, failed or was cancelled.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
Public Delegate Sub ProcesaDteCompletedEventHandler(ByVal sender As Object, ByVal e As ProcesaDteCompletedEventArgs)

''' <summary>
''' Args for ProcesaDte. UserState lets one handler tell apart several concurrent ProcesaDte calls
''' that were started with different state objects.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class ProcesaDteCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As ArregloDeEstructuras
        Get
            ' When the call was cancelled and no error was stored, this throws
            ' InvalidOperationException instead.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),ArregloDeEstructuras)
        End Get
    End Property
End Class

''' <summary>
''' Handler signature for ConsultaPdf completion.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
Public Delegate Sub ConsultaPdfCompletedEventHandler(ByVal sender As Object, ByVal e As ConsultaPdfCompletedEventArgs)

''' <summary>
''' ConsultaPdf outcome. Its content is reached through the raw XML in Result.Any, because
''' ArregloDeEstructuras declares no typed fields.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class ConsultaPdfCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As ArregloDeEstructuras
        Get
            Me.RaiseExceptionIfNecessary
            ' Yields Nothing when the first returned value was Nothing; callers should test for
            ' that before using Any.
            Return CType(Me.results(0),ArregloDeEstructuras)
        End Get
    End Property
End Class

''' <summary>
''' Handler signature for ConsultaPdfRecepcion completion.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
Public Delegate Sub ConsultaPdfRecepcionCompletedEventHandler(ByVal sender As Object, ByVal e As ConsultaPdfRecepcionCompletedEventArgs)

''' <summary>
''' ConsultaPdfRecepcion outcome, built only inside this assembly through the Friend constructor.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class ConsultaPdfRecepcionCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As ArregloDeEstructuras
        Get
            ' Same guard as the other args: a stored Error takes precedence over Cancelled when
            ' both are set.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),ArregloDeEstructuras)
        End Get
    End Property
End Class

''' <summary>
''' Handler signature for ConsultaPdfBoleta completion.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
Public Delegate Sub ConsultaPdfBoletaCompletedEventHandler(ByVal sender As Object, ByVal e As ConsultaPdfBoletaCompletedEventArgs)

''' <summary>
''' ConsultaPdfBoleta outcome; the response array is held as given and read lazily when Result is
''' accessed.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class ConsultaPdfBoletaCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As ArregloDeEstructuras
        Get
            ' Each access repeats the check and the cast, so reading Result twice on a failed call
            ' throws twice.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),ArregloDeEstructuras)
        End Get
    End Property
End Class

''' <summary>
''' Handler signature for ConsultaXml completion.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
Public Delegate Sub ConsultaXmlCompletedEventHandler(ByVal sender As Object, ByVal e As ConsultaXmlCompletedEventArgs)

''' <summary>
''' ConsultaXml outcome; the returned structure arrives as ArregloDeEstructuras like every other
''' operation here.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class ConsultaXmlCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As ArregloDeEstructuras
        Get
            ' Throws before the cast, so the contents of results are never inspected after a
            ' failure.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),ArregloDeEstructuras)
        End Get
    End Property
End Class

''' <summary>
''' Handler signature for ConsultaEstadoDte completion.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
Public Delegate Sub ConsultaEstadoDteCompletedEventHandler(ByVal sender As Object, ByVal e As ConsultaEstadoDteCompletedEventArgs)

''' <summary>
''' ConsultaEstadoDte outcome, with the same single-value Result contract as the other operations.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class ConsultaEstadoDteCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As ArregloDeEstructuras
        Get
            Me.RaiseExceptionIfNecessary
            ' InvalidCastException here means the first returned object was not deserialized as
            ' ArregloDeEstructuras.
            Return CType(Me.results(0),ArregloDeEstructuras)
        End Get
    End Property
End Class

''' <summary>
''' Handler signature for NotificaDte completion.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
Public Delegate Sub NotificaDteCompletedEventHandler(ByVal sender As Object, ByVal e As NotificaDteCompletedEventArgs)

''' <summary>
''' NotificaDte outcome; Error, Cancelled and UserState are inherited, and only the returned values
''' are stored here.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class NotificaDteCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As ArregloDeEstructuras
        Get
            ' Guard against reading a result that was never produced.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),ArregloDeEstructuras)
        End Get
    End Property
End Class

''' <summary>
''' Handler signature for CargaFolio completion.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
Public Delegate Sub CargaFolioCompletedEventHandler(ByVal sender As Object, ByVal e As CargaFolioCompletedEventArgs)

''' <summary>
''' CargaFolio outcome; Result exposes only the first element of the returned values.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class CargaFolioCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As ArregloDeEstructuras
        Get
            ' Error takes precedence: a failed call throws here even if Cancelled is also True.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),ArregloDeEstructuras)
        End Get
    End Property
End Class

''' <summary>
''' Handler signature for ConsultaFolios completion.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
Public Delegate Sub ConsultaFoliosCompletedEventHandler(ByVal sender As Object, ByVal e As ConsultaFoliosCompletedEventArgs)

''' <summary>
''' ConsultaFolios outcome, read through Result after checking Error or Cancelled.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class ConsultaFoliosCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As ArregloDeEstructuras
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),ArregloDeEstructuras)
        End Get
    End Property
End Class

''' <summary>
''' Handler signature for GenerarLibroBoletas completion.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
Public Delegate Sub GenerarLibroBoletasCompletedEventHandler(ByVal sender As Object, ByVal e As GenerarLibroBoletasCompletedEventArgs)

''' <summary>
''' GenerarLibroBoletas outcome; the first returned value is cast to ArregloDeEstructuras on each
''' Result access.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class GenerarLibroBoletasCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As ArregloDeEstructuras
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),ArregloDeEstructuras)
        End Get
    End Property
End Class

''' <summary>
''' Handler signature for ConsultaDtesEmitidos completion.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
Public Delegate Sub ConsultaDtesEmitidosCompletedEventHandler(ByVal sender As Object, ByVal e As ConsultaDtesEmitidosCompletedEventArgs)

''' <summary>
''' ConsultaDtesEmitidos outcome; any collection of items in the reply comes back as child elements
''' in Result.Any.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class ConsultaDtesEmitidosCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As ArregloDeEstructuras
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),ArregloDeEstructuras)
        End Get
    End Property
End Class

''' <summary>
''' Handler signature for ConsultaDtesRecibidos completion.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
Public Delegate Sub ConsultaDtesRecibidosCompletedEventHandler(ByVal sender As Object, ByVal e As ConsultaDtesRecibidosCompletedEventArgs)

''' <summary>
''' ConsultaDtesRecibidos outcome, with the same failure and cancellation rules on Result.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class ConsultaDtesRecibidosCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As ArregloDeEstructuras
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),ArregloDeEstructuras)
        End Get
    End Property
End Class

''' <summary>
''' Handler signature for ProcesaEventoRecepcion completion.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
Public Delegate Sub ProcesaEventoRecepcionCompletedEventHandler(ByVal sender As Object, ByVal e As ProcesaEventoRecepcionCompletedEventArgs)

''' <summary>
''' ProcesaEventoRecepcion outcome; UserState returns whatever object was supplied when the call
''' started.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class ProcesaEventoRecepcionCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As ArregloDeEstructuras
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),ArregloDeEstructuras)
        End Get
    End Property
End Class

''' <summary>
''' Handler signature for ConsultaCasillaRecepcion completion.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
Public Delegate Sub ConsultaCasillaRecepcionCompletedEventHandler(ByVal sender As Object, ByVal e As ConsultaCasillaRecepcionCompletedEventArgs)

''' <summary>
''' ConsultaCasillaRecepcion outcome, read through the shared Result pattern.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class ConsultaCasillaRecepcionCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As ArregloDeEstructuras
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),ArregloDeEstructuras)
        End Get
    End Property
End Class

''' <summary>
''' Handler signature for EliminarDte completion.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
Public Delegate Sub EliminarDteCompletedEventHandler(ByVal sender As Object, ByVal e As EliminarDteCompletedEventArgs)

''' <summary>
''' EliminarDte outcome; a successful reply still has to be read from Result.Any.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class EliminarDteCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As ArregloDeEstructuras
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),ArregloDeEstructuras)
        End Get
    End Property
End Class

''' <summary>
''' Handler signature for AnularGuiaDeDespacho completion.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
Public Delegate Sub AnularGuiaDeDespachoCompletedEventHandler(ByVal sender As Object, ByVal e As AnularGuiaDeDespachoCompletedEventArgs)

''' <summary>
''' AnularGuiaDeDespacho outcome, with the same single-value Result contract.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class AnularGuiaDeDespachoCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As ArregloDeEstructuras
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),ArregloDeEstructuras)
        End Get
    End Property
End Class

''' <summary>
''' Handler signature for ConsultaEstadoRcof completion.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
Public Delegate Sub ConsultaEstadoRcofCompletedEventHandler(ByVal sender As Object, ByVal e As ConsultaEstadoRcofCompletedEventArgs)

''' <summary>
''' ConsultaEstadoRcof outcome; Result throws on failure and casts the first returned value
''' otherwise.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class ConsultaEstadoRcofCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As ArregloDeEstructuras
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),ArregloDeEstructuras)
        End Get
    End Property
End Class

''' <summary>
''' Handler signature for ProcesarNuevoRcof completion.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
Public Delegate Sub ProcesarNuevoRcofCompletedEventHandler(ByVal sender As Object, ByVal e As ProcesarNuevoRcofCompletedEventArgs)

''' <summary>
''' ProcesarNuevoRcof outcome, the last operation pair here, built the same way as every other args
''' class.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class ProcesarNuevoRcofCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As ArregloDeEstructuras
        Get
            Me.RaiseExceptionIfNecessary
            ' As in every other Result, an empty results array throws IndexOutOfRangeException,
            ' and a null array throws NullReferenceException.
            Return CType(Me.results(0),ArregloDeEstructuras)
        End Get
    End Property
End Class
