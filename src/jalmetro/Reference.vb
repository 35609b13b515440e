Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace jalmetro

    ''' <summary>
    ''' Calls a remote SOAP web service from client code, exposing seven operations as ordinary
    ''' methods of a class derived from SoapHttpClientProtocol. Each operation has a blocking form
    ''' that passes its arguments to Invoke and a Begin/End pair that passes them to BeginInvoke and
    ''' EndInvoke, and all three unpack the reply from the first slot of the returned array. The
    ''' endpoint is fixed once, in the constructor, and every later call on the instance goes there.
    ''' Three small classes at the end receive the structured replies through XML serialization,
    ''' while three operations return a plain Object. The debugger steps over the client class
    ''' rather than into it.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Web.Services.WebServiceBindingAttribute(Name:="ServicejalmeTrooap", [Namespace]:="http://tempuri.org/WebServiceJalmetro/Servicevelnetro")> _
    Public Class Servicevelnetro
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' The base constructor must run first, because setting Url on an instance that is not yet
        ''' initialised would fail or be overwritten.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            ' Url comes from formulas.Ajuste, called with two strings, and every Invoke and
            ' BeginInvoke on this instance posts to it; assigning Url again later redirects only
            ' the calls made after that.
            Me.Url = formulas.Ajuste("FENDEVO.jalmetro.Servicevelnetro", "http://servicios.example/WebServiceJalmetro/Servicevelnetro.asmx")
        End Sub

        ''' <summary>
        ''' Literal, wrapped style means the arguments travel as child elements of one element named
        ''' Valida, each named after its VB parameter, so renaming a parameter changes the message
        ''' the service receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/WebServiceJalmetro/Servicevelnetro/Valida", RequestNamespace:="http://tempuri.org/WebServiceJalmetro/Servicevelnetro", ResponseNamespace:="http://tempuri.org/WebServiceJalmetro/Servicevelnetro", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function Valida(ByVal User As String, ByVal Password As String, ByVal Version As String) As validando_type
            ' Invoke finds this method by the name given and reads its attribute and parameters by
            ' reflection, so the name string and the order of the array must match the signature
            ' exactly. A SOAP fault or transport error surfaces here as an exception instead of a
            ' result.
            Dim results() As Object = Me.Invoke("Valida", New Object() {User, Password, Version})
            Return CType(results(0), validando_type)
        End Function

        ''' <summary>
        ''' Starts the same request without blocking. The returned IAsyncResult must later be handed
        ''' to EndValida, and the callback, if any, runs when the reply or error arrives.
        ''' </summary>
        Public Function BeginValida(ByVal User As String, ByVal Password As String, ByVal Version As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Valida", New Object() {User, Password, Version}, callback, asyncState)
        End Function

        ''' <summary>
        ''' EndValida blocks until the call started by BeginValida finishes, then either returns the
        ''' deserialized reply or rethrows the error the call raised.
        ''' </summary>
        Public Function EndValida(ByVal asyncResult As System.IAsyncResult) As validando_type
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), validando_type)
        End Function

        ''' <summary>
        ''' The file content travels as the string Contenido inside the message body, so any binary
        ''' content must already be encoded as text by the caller.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/WebServiceJalmetro/Servicevelnetro/UploadFile", RequestNamespace:="http://tempuri.org/WebServiceJalmetro/Servicevelnetro", ResponseNamespace:="http://tempuri.org/WebServiceJalmetro/Servicevelnetro", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function UploadFile(ByVal User As String, ByVal Password As String, ByVal buzon As String, ByVal NombreArchivo As String, ByVal Contenido As String, ByVal carpeta As String) As UploadFile_Type
            Dim results() As Object = Me.Invoke("UploadFile", New Object() {User, Password, buzon, NombreArchivo, Contenido, carpeta})
            Return CType(results(0), UploadFile_Type)
        End Function

        ''' <summary>
        ''' Same argument order as UploadFile, with the callback and state appended last, which
        ''' BeginInvoke requires.
        ''' </summary>
        Public Function BeginUploadFile(ByVal User As String, ByVal Password As String, ByVal buzon As String, ByVal NombreArchivo As String, ByVal Contenido As String, ByVal carpeta As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("UploadFile", New Object() {User, Password, buzon, NombreArchivo, Contenido, carpeta}, callback, asyncState)
        End Function

        ''' <summary>
        ''' EndUploadFile pairs only with an IAsyncResult from BeginUploadFile, because the result
        ''' is cast to UploadFile_Type.
        ''' </summary>
        Public Function EndUploadFile(ByVal asyncResult As System.IAsyncResult) As UploadFile_Type
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), UploadFile_Type)
        End Function

        ''' <summary>
        ''' tipoC is the only non-string argument here, and it is serialized as an integer element
        ''' in fifth position.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/WebServiceJalmetro/Servicevelnetro/moverA", RequestNamespace:="http://tempuri.org/WebServiceJalmetro/Servicevelnetro", ResponseNamespace:="http://tempuri.org/WebServiceJalmetro/Servicevelnetro", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function moverA(ByVal nombredelosarchivos As String, ByVal buzon As String, ByVal Corigen As String, ByVal Ddestino As String, ByVal tipoC As Integer) As movera_type
            ' The five values are packed in declaration order; reordering them would send each
            ' value under another parameter's element.
            Dim results() As Object = Me.Invoke("moverA", New Object() {nombredelosarchivos, buzon, Corigen, Ddestino, tipoC})
            Return CType(results(0), movera_type)
        End Function

        ''' <summary>
        ''' Asynchronous form of moverA, using the same five arguments before callback and
        ''' asyncState.
        ''' </summary>
        Public Function BeginmoverA(ByVal nombredelosarchivos As String, ByVal buzon As String, ByVal Corigen As String, ByVal Ddestino As String, ByVal tipoC As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("moverA", New Object() {nombredelosarchivos, buzon, Corigen, Ddestino, tipoC}, callback, asyncState)
        End Function

        ''' <summary>
        ''' EndmoverA casts the reply to movera_type, just as the blocking moverA does.
        ''' </summary>
        Public Function EndmoverA(ByVal asyncResult As System.IAsyncResult) As movera_type
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), movera_type)
        End Function

        ''' <summary>
        ''' The return type is Object, so the serializer hands back whatever the reply element holds
        ''' and callers must test its type themselves.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/WebServiceJalmetro/Servicevelnetro/borrar", RequestNamespace:="http://tempuri.org/WebServiceJalmetro/Servicevelnetro", ResponseNamespace:="http://tempuri.org/WebServiceJalmetro/Servicevelnetro", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function borrar(ByVal buzon As String, ByVal carpeta As String, ByVal archivo As String) As Object
            Dim results() As Object = Me.Invoke("borrar", New Object() {buzon, carpeta, archivo})
            ' results(0) is returned uncast, so no InvalidCastException can come from this line.
            Return results(0)
        End Function

        ''' <summary>
        ''' The asynchronous call is begun the same way as for the typed operations, with the three
        ''' strings followed by callback and state.
        ''' </summary>
        Public Function Beginborrar(ByVal buzon As String, ByVal carpeta As String, ByVal archivo As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("borrar", New Object() {buzon, carpeta, archivo}, callback, asyncState)
        End Function

        Public Function Endborrar(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return results(0)
        End Function

        ''' <summary>
        ''' Bdistribucion is serialized as an XML boolean, and the reply is read as a single string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/WebServiceJalmetro/Servicevelnetro/cargar", RequestNamespace:="http://tempuri.org/WebServiceJalmetro/Servicevelnetro", ResponseNamespace:="http://tempuri.org/WebServiceJalmetro/Servicevelnetro", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function cargar(ByVal buzon As String, ByVal nombrearchivo As String, ByVal Oc As String, ByVal cliente As String, ByVal Bdistribucion As Boolean, ByVal carpeta As String) As String
            Dim results() As Object = Me.Invoke("cargar", New Object() {buzon, nombrearchivo, Oc, cliente, Bdistribucion, carpeta})
            ' CType here converts the deserialized reply element, which is expected to be a
            ' string.
            Return CType(results(0), String)
        End Function

        Public Function Begincargar(ByVal buzon As String, ByVal nombrearchivo As String, ByVal Oc As String, ByVal cliente As String, ByVal Bdistribucion As Boolean, ByVal carpeta As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("cargar", New Object() {buzon, nombrearchivo, Oc, cliente, Bdistribucion, carpeta}, callback, asyncState)
        End Function

        Public Function Endcargar(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), String)
        End Function

        ''' <summary>
        ''' Thirteen arguments are sent: twelve strings and the integer indice last, so dates, times
        ''' and amounts travel as text formatted by the caller.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/WebServiceJalmetro/Servicevelnetro/generando_header", RequestNamespace:="http://tempuri.org/WebServiceJalmetro/Servicevelnetro", ResponseNamespace:="http://tempuri.org/WebServiceJalmetro/Servicevelnetro", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function generando_header(ByVal oc As String, ByVal border As String, ByVal localidad As String, ByVal nproveedor As String, ByVal fechacancel As String, ByVal fechat As String, ByVal horat As String, ByVal factura As String, ByVal cantidadt As String, ByVal costototal As String, ByVal totaldecajas As String, ByVal ncliente As String, ByVal indice As Integer) As Object
            ' The array order must follow the parameter list exactly, since wrapped style maps
            ' each position to the matching parameter element.
            Dim results() As Object = Me.Invoke("generando_header", New Object() {oc, border, localidad, nproveedor, fechacancel, fechat, horat, factura, cantidadt, costototal, totaldecajas, ncliente, indice})
            Return results(0)
        End Function

        ''' <summary>
        ''' The same thirteen values precede callback and asyncState, mirroring generando_header.
        ''' </summary>
        Public Function Begingenerando_header(ByVal oc As String, ByVal border As String, ByVal localidad As String, ByVal nproveedor As String, ByVal fechacancel As String, ByVal fechat As String, ByVal horat As String, ByVal factura As String, ByVal cantidadt As String, ByVal costototal As String, ByVal totaldecajas As String, ByVal ncliente As String, ByVal indice As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("generando_header", New Object() {oc, border, localidad, nproveedor, fechacancel, fechat, horat, factura, cantidadt, costototal, totaldecajas, ncliente, indice}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Like borrar, the reply is passed back as an untyped Object.
        ''' </summary>
        Public Function Endgenerando_header(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return results(0)
        End Function

        ''' <summary>
        ''' Sends four strings and returns the reply untyped.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/WebServiceJalmetro/Servicevelnetro/reportaso", RequestNamespace:="http://tempuri.org/WebServiceJalmetro/Servicevelnetro", ResponseNamespace:="http://tempuri.org/WebServiceJalmetro/Servicevelnetro", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function reportaso(ByVal oc As String, ByVal ncliente As String, ByVal buzon As String, ByVal carpeta As String) As Object
            Dim results() As Object = Me.Invoke("reportaso", New Object() {oc, ncliente, buzon, carpeta})
            Return results(0)
        End Function

        ''' <summary>
        ''' Asynchronous form of reportaso; its IAsyncResult must go to Endreportaso.
        ''' </summary>
        Public Function Beginreportaso(ByVal oc As String, ByVal ncliente As String, ByVal buzon As String, ByVal carpeta As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("reportaso", New Object() {oc, ncliente, buzon, carpeta}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Endreportaso completes the call and returns the reply without any conversion.
        ''' </summary>
        Public Function Endreportaso(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return results(0)
        End Function
    End Class

    ''' <summary>
    ''' The namespace must equal the service's response namespace, or the reply elements will not
    ''' bind and the fields stay at their defaults.
    ''' </summary>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/WebServiceJalmetro/Servicevelnetro")> _
    Public Class movera_type
        ''' <summary>
        ''' Public fields bind to reply elements whose names match exactly, because XML names are
        ''' case-sensitive; status here is lower case, unlike Status in UploadFile_Type.
        ''' </summary>
        Public status As Boolean

        ''' <summary>
        ''' Left Nothing when the reply carries no descerr element.
        ''' </summary>
        Public descerr As String
    End Class

    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/WebServiceJalmetro/Servicevelnetro")> _
    Public Class UploadFile_Type
        ''' <summary>
        ''' Capitalised, so it binds only to an element spelled Status.
        ''' </summary>
        Public Status As Boolean

        Public DescErr As String

        ''' <summary>
        ''' Receives the reply's nombre element, if the service sends one.
        ''' </summary>
        Public nombre As String
    End Class



    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/WebServiceJalmetro/Servicevelnetro")> _
    Public Class validando_type
        ''' <summary>
        ''' A Boolean field that stays False when its element is absent from the reply.
        ''' </summary>
        Public status As Boolean

        ''' <summary>
        ''' Stays Nothing if the reply omits the nombre element.
        ''' </summary>
        Public nombre As String
    End Class

End Namespace
