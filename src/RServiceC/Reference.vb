' SOAP client for a CancelaCFDISAT web operation. A caller fills an Input with a sender id, a
' password and a list of UUIDs, and gets back an array of Output records, each holding a status, a
' field name and an error description. The blocking call goes through Invoke. The async overloads
' go through InvokeAsync and a lazily created callback, which raises CancelaCFDISATCompleted with
' event args whose Result rethrows any failure. The constructor reads the endpoint from
' application settings. Url and UseDefaultCredentials share a flag, so default credentials
' switched on automatically for a localhost endpoint are switched off again when Url moves
' elsewhere, unless a caller set them.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace RServiceC
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="SatCancellationServiceSoap", [Namespace]:="http://tempuri.org/")>  _
    Public Class SatCancellationService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Callback passed to InvokeAsync. It is created on the first async call and reused by
        ''' every later one.
        ''' </summary>
        Private CancelaCFDISATOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only while UseDefaultCredentials was turned on automatically for a local endpoint.
        ''' In that state, moving Url to a non-local address clears the credentials.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            Me.Url = My.MySettings.Default.JaldaRel_RServiceC_SatCancellationService
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' This must follow the line above, because the UseDefaultCredentials setter always
                ' sets the flag to true.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows hides the base property, so this reset logic runs only when the client is used
        ''' through this class's type, not through a SoapHttpClientProtocol reference.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Example: the current URL is localhost:8080, credentials were automatic, and the
                ' new URL is a remote host, so credentials are cleared. If the caller had ever
                ' assigned UseDefaultCredentials, nothing changes.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly, so the explicit-set flag stays false.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Any assignment through this property, even False, counts as an explicit choice, and Url
        ''' changes then leave credentials alone.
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
        
        '''<remarks/>
        Public Event CancelaCFDISATCompleted As CancelaCFDISATCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CancelaCFDISAT", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CancelaCFDISAT(ByVal input As Input) As Output()
            ' The request is wrapped in a CancelaCFDISAT element in the tempuri.org namespace.
            ' Element 0 of the returned parts is the deserialized Output array.
            Dim results() As Object = Me.Invoke("CancelaCFDISAT", New Object() {input})
            Return CType(results(0),Output())
        End Function
        
        '''<remarks/>
        Public Overloads Sub CancelaCFDISATAsync(ByVal input As Input)
            Me.CancelaCFDISATAsync(input, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CancelaCFDISATAsync(ByVal input As Input, ByVal userState As Object)
            ' The delegate is built once and cached, so repeated async calls share one callback.
            If (Me.CancelaCFDISATOperationCompleted Is Nothing) Then
                Me.CancelaCFDISATOperationCompleted = AddressOf Me.OnCancelaCFDISATOperationCompleted
            End If
            ' userState is handed back in the completed event and is the key CancelAsync uses to
            ' cancel this call.
            Me.InvokeAsync("CancelaCFDISAT", New Object() {input}, Me.CancelaCFDISATOperationCompleted, userState)
        End Sub
        
        Private Sub OnCancelaCFDISATOperationCompleted(ByVal arg As Object)
            ' CancelaCFDISATCompletedEvent is the backing field VB generates for the event. With
            ' no handler attached, the result is dropped silently.
            If (Not (Me.CancelaCFDISATCompletedEvent) Is Nothing) Then
                ' InvokeAsync always delivers an InvokeCompletedEventArgs here, so the cast holds.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CancelaCFDISATCompleted(Me, New CancelaCFDISATCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancels the pending async call started with the same userState object.
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' The Uri constructor throws UriFormatException for a relative or malformed string,
            ' and that exception reaches the caller of the constructor or the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    '''<comentarios/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.5420"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class Input
        
        ''' <summary>
        ''' Request body. SenderId and SenderPwd are sent in plain form inside the SOAP message
        ''' along with UUIDList, all as elements in the tempuri.org namespace.
        ''' </summary>
        Private senderIdField As String
        
        Private senderPwdField As String
        
        Private uUIDListField() As String
        
        '''<comentarios/>
        Public Property SenderId() As String
            Get
                Return Me.senderIdField
            End Get
            Set
                Me.senderIdField = value
            End Set
        End Property
        
        '''<comentarios/>
        Public Property SenderPwd() As String
            Get
                Return Me.senderPwdField
            End Get
            Set
                Me.senderPwdField = value
            End Set
        End Property
        
        '''<comentarios/>
        Public Property UUIDList() As String()
            Get
                Return Me.uUIDListField
            End Get
            Set
                Me.uUIDListField = value
            End Set
        End Property
    End Class
    
    '''<comentarios/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.5420"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class Output
        
        ''' <summary>
        ''' Response entry filled by XML deserialization. The integer Status code is defined by the
        ''' service, and FieldName and ErrorDescription carry text about the entry.
        ''' </summary>
        Private statusField As Integer
        
        Private fieldNameField As String
        
        Private errorDescriptionField As String
        
        '''<comentarios/>
        Public Property Status() As Integer
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        '''<comentarios/>
        Public Property FieldName() As String
            Get
                Return Me.fieldNameField
            End Get
            Set
                Me.fieldNameField = value
            End Set
        End Property
        
        '''<comentarios/>
        Public Property ErrorDescription() As String
            Get
                Return Me.errorDescriptionField
            End Get
            Set
                Me.errorDescriptionField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub CancelaCFDISATCompletedEventHandler(ByVal sender As Object, ByVal e As CancelaCFDISATCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CancelaCFDISATCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw result parts from InvokeAsync. Element 0 holds the Output array, and it is null when
        ''' the call failed or was cancelled.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend restricts construction to this assembly, where the completion callback builds it
        ''' from the invoke results.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Output()
            Get
                ' If the call failed, this throws a TargetInvocationException wrapping the error.
                ' If the call was cancelled, it throws InvalidOperationException. Either way, it
                ' throws before the results are cast.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Output())
            End Get
        End Property
    End Class
End Namespace
