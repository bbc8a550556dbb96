' Client proxy for the CancelaCFDISAT SOAP operation. An Input carrying SenderId, SenderPwd and a
' list of UUID strings is sent as a wrapped literal request, and an array of Output entries comes
' back. The reply arrives either from CancelaCFDISAT directly or, through CancelaCFDISATAsync,
' from the Result of the CancelaCFDISATCompleted event. The class derives from
' SoapHttpClientProtocol, reads its endpoint from its own application setting, and switches
' default credentials on and off by the same flag rule as the timbrado proxies.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ReferenceCancelacionPre
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="SatCancellationServiceSoap", [Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SatCancellationService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Created on the first async call and reused afterwards; it routes every completion to
        ''' OnCancelaCFDISATOperationCompleted.
        ''' </summary>
        Private CancelaCFDISATOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only while the constructor's automatic choice of default credentials stands; any
        ''' caller assignment sets it True.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            Me.Url = Global.JaldaRel.My.MySettings.Default.JaldaRel_mx_com_buzone_prepwww_SatCancellationService
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' Must follow the line above, which has just set the flag True, so that the choice
                ' counts as automatic and a later non-local Url can undo it.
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
                ' Clears default credentials only when the old address is local (localhost, port
                ' 1024 or higher), the choice was automatic, and the new address is not local.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    MyBase.UseDefaultCredentials = false
                End If
                ' Written after the check, which needs the old address.
                MyBase.Url = value
            End Set
        End Property
        
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Marks the choice as explicit, whatever the value.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        Public Event CancelaCFDISATCompleted As CancelaCFDISATCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CancelaCFDISAT", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CancelaCFDISAT(ByVal input As Input) As Output()
            ' Wrapped style places input inside an element named after the operation; a SOAP fault
            ' surfaces here as an exception.
            Dim results() As Object = Me.Invoke("CancelaCFDISAT", New Object() {input})
            ' The cast assumes the first return value is an Output array.
            Return CType(results(0),Output())
        End Function
        
        Public Overloads Sub CancelaCFDISATAsync(ByVal input As Input)
            ' No user state is passed, so CancelAsync cannot single this call out.
            Me.CancelaCFDISATAsync(input, Nothing)
        End Sub
        
        Public Overloads Sub CancelaCFDISATAsync(ByVal input As Input, ByVal userState As Object)
            If (Me.CancelaCFDISATOperationCompleted Is Nothing) Then
                Me.CancelaCFDISATOperationCompleted = AddressOf Me.OnCancelaCFDISATOperationCompleted
            End If
            ' Returns at once; userState travels to the completion event and is the key that
            ' CancelAsync matches.
            Me.InvokeAsync("CancelaCFDISAT", New Object() {input}, Me.CancelaCFDISATOperationCompleted, userState)
        End Sub
        
        Private Sub OnCancelaCFDISATOperationCompleted(ByVal arg As Object)
            ' With no handler attached, the result and any error are dropped.
            If (Not (Me.CancelaCFDISATCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CancelaCFDISATCompleted(Me, New CancelaCFDISATCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancels the pending call that was started with the same userState.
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
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class Input
        
        Private senderIdField As String
        
        Private senderPwdField As String
        
        ''' <summary>
        ''' Serialized as a UUIDList element with one child element per entry; a Nothing array is
        ''' left out of the request.
        ''' </summary>
        Private uUIDListField() As String
        
        Public Property SenderId() As String
            Get
                Return Me.senderIdField
            End Get
            Set
                Me.senderIdField = value
            End Set
        End Property
        
        Public Property SenderPwd() As String
            Get
                Return Me.senderPwdField
            End Get
            Set
                Me.senderPwdField = value
            End Set
        End Property
        
        Public Property UUIDList() As String()
            Get
                Return Me.uUIDListField
            End Get
            Set
                Me.uUIDListField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.5420"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class Output
        
        ''' <summary>
        ''' An Integer, so a reply that lacks Status deserializes to 0.
        ''' </summary>
        Private statusField As Integer
        
        Private fieldNameField As String
        
        Private errorDescriptionField As String
        
        Public Property Status() As Integer
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        Public Property FieldName() As String
            Get
                Return Me.fieldNameField
            End Get
            Set
                Me.fieldNameField = value
            End Set
        End Property
        
        Public Property ErrorDescription() As String
            Get
                Return Me.errorDescriptionField
            End Get
            Set
                Me.errorDescriptionField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class CancelaCFDISATCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw reply values; index 0 holds the Output array.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Output()
            Get
                ' Throws if the call failed or was cancelled, so the array is returned only after
                ' success.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Output())
            End Get
        End Property
    End Class
End Namespace
