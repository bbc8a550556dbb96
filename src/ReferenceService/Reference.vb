' Client proxy for the timbradoCFD SOAP operation, laid out like the RService proxy but with its
' endpoint read from the JaldaRel_ReferenceService_TimbradoCFDService setting. A caller builds a
' TimbradoRequest, then either calls timbradoCFD and gets a TimbradoResponse back, or calls
' timbradoCFDAsync and reads Result in a timbradoCFDCompleted handler. The constructor switches
' default credentials on for a local endpoint and marks that choice as automatic in a private
' flag. The shadowing Url and UseDefaultCredentials properties read and update that flag so a move
' to a remote endpoint undoes only an automatic choice. The data classes are field-backed
' properties serialized by XmlSerializer in the schema namespace.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ReferenceService
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="TimbradoCFDSoapBinding", [Namespace]:="http://timbrado.buzone.interware.com.mx/TimbradoCFD"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TimbradoError))>  _
    Partial Public Class TimbradoCFDService
        Inherits Microsoft.Web.Services2.WebServicesClientProtocol
        
        ''' <summary>
        ''' Callback for InvokeAsync; it is built once, on the first async call, and shared by every
        ''' later one.
        ''' </summary>
        Private timbradoCFDOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only while default credentials stand as the constructor set them for a local
        ''' endpoint; any caller assignment flips it to True for good.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' Goes through the shadowing setter. Example: a setting naming localhost on port 8080
            ' turns default credentials on with the flag False; a remote host, or a port below
            ' 1024, leaves the base default with the flag True.
            Me.Url = Global.JaldaRel.My.MySettings.Default.JaldaRel_ReferenceService_TimbradoCFDService
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' Must come after the line above, whose setter just set the flag True; resetting
                ' it lets a later non-local Url switch the credentials off.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three must hold: the current address is local, the choice was automatic, and
                ' the new address is not local. Example: localhost:8080 to a remote host clears
                ' credentials; localhost:8080 to localhost:9000 keeps them.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    MyBase.UseDefaultCredentials = false
                End If
                ' Assigned after the check, because the check reads the old address.
                MyBase.Url = value
            End Set
        End Property
        
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Any caller assignment marks the choice explicit, so Url changes stop touching
                ' it.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Raised once per timbradoCFDAsync call, provided a handler is attached when the call
        ''' finishes.
        ''' </summary>
        Public Event timbradoCFDCompleted As timbradoCFDCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function timbradoCFD(<System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://timbrado.buzone.interware.com.mx/TimbradoCFD")> ByVal in0 As TimbradoRequest) As <System.Xml.Serialization.XmlElementAttribute("timbradoCFDReturn", [Namespace]:="http://timbrado.buzone.interware.com.mx/TimbradoCFD")> TimbradoResponse
            ' Sends in0 as a bare literal element and returns the decoded reply values; a SOAP
            ' fault arrives as an exception.
            Dim results() As Object = Me.Invoke("timbradoCFD", New Object() {in0})
            ' Index 0 is the timbradoCFDReturn element, which the cast assumes is a
            ' TimbradoResponse.
            Return CType(results(0),TimbradoResponse)
        End Function
        
        Public Overloads Sub timbradoCFDAsync(ByVal in0 As TimbradoRequest)
            ' Passes no user state, so the completion cannot be matched by UserState or singled
            ' out by CancelAsync.
            Me.timbradoCFDAsync(in0, Nothing)
        End Sub
        
        Public Overloads Sub timbradoCFDAsync(ByVal in0 As TimbradoRequest, ByVal userState As Object)
            ' Lazy creation; later calls reuse the same delegate.
            If (Me.timbradoCFDOperationCompleted Is Nothing) Then
                Me.timbradoCFDOperationCompleted = AddressOf Me.OntimbradoCFDOperationCompleted
            End If
            ' Returns immediately; userState comes back in the completion event and is the key for
            ' CancelAsync.
            Me.InvokeAsync("timbradoCFD", New Object() {in0}, Me.timbradoCFDOperationCompleted, userState)
        End Sub
        
        Private Sub OntimbradoCFDOperationCompleted(ByVal arg As Object)
            ' With no handler attached, the outcome, including any error, is discarded.
            If (Not (Me.timbradoCFDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results are passed along uncast; the cast happens when Result is read.
                RaiseEvent timbradoCFDCompleted(Me, New timbradoCFDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancels the pending call started with the same userState, whose completion then
            ' reports Cancelled.
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.5420"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://timbrado.buzone.interware.com.mx/TimbradoCFD/Schema")>  _
    Partial Public Class TimbradoRequest
        
        ''' <summary>
        ''' Each property maps to an element of the same name; xmlCFD is typed Object and carries
        ''' whatever the caller assigns.
        ''' </summary>
        Private xmlCFDField As Object
        
        Private tituloField As String
        
        Private conectorField As String
        
        Private fileTypeField As String
        
        ''' <summary>
        ''' An Integer, so it is always sent, as 0 when never set.
        ''' </summary>
        Private returnCFDTimbradoField As Integer
        
        Private comentarioField As String
        
        Public Property xmlCFD() As Object
            Get
                Return Me.xmlCFDField
            End Get
            Set
                Me.xmlCFDField = value
            End Set
        End Property
        
        Public Property titulo() As String
            Get
                Return Me.tituloField
            End Get
            Set
                Me.tituloField = value
            End Set
        End Property
        
        Public Property conector() As String
            Get
                Return Me.conectorField
            End Get
            Set
                Me.conectorField = value
            End Set
        End Property
        
        Public Property fileType() As String
            Get
                Return Me.fileTypeField
            End Get
            Set
                Me.fileTypeField = value
            End Set
        End Property
        
        Public Property returnCFDTimbrado() As Integer
            Get
                Return Me.returnCFDTimbradoField
            End Get
            Set
                Me.returnCFDTimbradoField = value
            End Set
        End Property
        
        Public Property comentario() As String
            Get
                Return Me.comentarioField
            End Get
            Set
                Me.comentarioField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.5420"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://timbrado.buzone.interware.com.mx/TimbradoCFD/Schema")>  _
    Partial Public Class TimbradoError
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.5420"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://timbrado.buzone.interware.com.mx/TimbradoCFD/Schema")>  _
    Partial Public Class TimbradoResponse
        
        ''' <summary>
        ''' Filled from the reply; missing elements leave Nothing, or Date.MinValue for
        ''' fechaTimbrado.
        ''' </summary>
        Private xmlCFDTimbradoField As Object
        
        Private uUIDField As String
        
        Private selloSATField As String
        
        Private versionField As String
        
        Private noCertificadoSATField As String
        
        Private selloCFDField As String
        
        Private fechaTimbradoField As Date
        
        Private datosAdicionalesField As TimbradoDatosAdicionales
        
        Public Property xmlCFDTimbrado() As Object
            Get
                Return Me.xmlCFDTimbradoField
            End Get
            Set
                Me.xmlCFDTimbradoField = value
            End Set
        End Property
        
        Public Property UUID() As String
            Get
                Return Me.uUIDField
            End Get
            Set
                Me.uUIDField = value
            End Set
        End Property
        
        Public Property selloSAT() As String
            Get
                Return Me.selloSATField
            End Get
            Set
                Me.selloSATField = value
            End Set
        End Property
        
        Public Property version() As String
            Get
                Return Me.versionField
            End Get
            Set
                Me.versionField = value
            End Set
        End Property
        
        Public Property noCertificadoSAT() As String
            Get
                Return Me.noCertificadoSATField
            End Get
            Set
                Me.noCertificadoSATField = value
            End Set
        End Property
        
        Public Property selloCFD() As String
            Get
                Return Me.selloCFDField
            End Get
            Set
                Me.selloCFDField = value
            End Set
        End Property
        
        Public Property fechaTimbrado() As Date
            Get
                Return Me.fechaTimbradoField
            End Get
            Set
                Me.fechaTimbradoField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Nullable, so a nil element in the reply yields Nothing; check it before reading its
        ''' members.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property datosAdicionales() As TimbradoDatosAdicionales
            Get
                Return Me.datosAdicionalesField
            End Get
            Set
                Me.datosAdicionalesField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.5420"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://timbrado.buzone.interware.com.mx/TimbradoCFD/Schema")>  _
    Partial Public Class TimbradoDatosAdicionales
        
        Private batchIdField As String
        
        Private statusField As String
        
        ''' <summary>
        ''' A nil element arrives as Nothing, and Nothing is written back as an explicit nil
        ''' element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property batchId() As String
            Get
                Return Me.batchIdField
            End Get
            Set
                Me.batchIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property status() As String
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class timbradoCFDCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw reply values from the async call; index 0 holds the response.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As TimbradoResponse
            Get
                ' Throws a TargetInvocationException on failure or an InvalidOperationException on
                ' cancellation before any cast is tried.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),TimbradoResponse)
            End Get
        End Property
    End Class
End Namespace
