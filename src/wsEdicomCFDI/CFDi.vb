' Declares a SOAP client for a remote CFDi service. It consists of an operation contract interface
' and a ClientBase-derived proxy class that implements it. Each operation has a synchronous method
' and a Task-returning twin, and the proxy forwards both to the WCF channel that ClientBase
' builds, either from configuration or from a binding and address supplied in code. For operations
' that take a request object, the proxy adds flat overloads. These fill the request's fields from
' plain arguments and call the interface member. The synchronous ones also unwrap the single
' return field. All calls on one proxy instance share that instance's channel and its state.
Imports System.ServiceModel

Namespace wsEdicomCFDI
    
    ''' <summary>
    ''' ConfigurationName is the string that a client endpoint's contract attribute in the
    ''' configuration file must equal, so the constructors that read configuration can find this
    ''' contract. The Namespace value sets the XML namespace of every message element. It must stay
    ''' equal to the one the service uses, or the server will not recognise the elements.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(Namespace:="http://cfdi.service.ediwinws.edicom.com", ConfigurationName:="wsEdicomCFDI.CFDi")>  _
    Public Interface CFDi
        
        ''' <summary>
        ''' Takes its three strings as separate message parts rather than a request object, so the
        ''' proxy needs no flat overload for it. XmlSerializerFormat makes XmlSerializer shape the
        ''' messages, and SupportFaults lets the same serializer read fault details. A SOAP fault
        ''' whose detail is named fault reaches the caller as FaultException(Of CFDiException), and
        ''' other SOAP faults arrive as plain FaultException. The Boolean result is read from the
        ''' changePasswordReturn element.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.FaultContractAttribute(GetType(wsEdicomCFDI.CFDiException), Action:="", Name:="fault")>  _
        Function changePassword(ByVal user As String, ByVal password As String, ByVal newPassword As String) As <System.ServiceModel.MessageParameterAttribute(Name:="changePasswordReturn")> Boolean
        
        ''' <summary>
        ''' WCF treats a Task-returning method named after a synchronous one plus the Async suffix
        ''' as the same operation. Its parameters and return element name must therefore stay in
        ''' step with changePassword.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function changePasswordAsync(ByVal user As String, ByVal password As String, ByVal newPassword As String) As <System.ServiceModel.MessageParameterAttribute(Name:="changePasswordReturn")> System.Threading.Tasks.Task(Of Boolean)
        
        ''' <summary>
        ''' Sends one request object and returns one response object. The proxy's flat overload
        ''' shows the fields it fills: user, password and file. It reads the result as a string from
        ''' getUUIDReturn. Serializer and fault settings are the same as on changePassword.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.FaultContractAttribute(GetType(wsEdicomCFDI.CFDiException), Action:="", Name:="fault")>  _
        Function getUUID(ByVal request As wsEdicomCFDI.getUUIDRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="getUUIDReturn")> wsEdicomCFDI.getUUIDResponse
        
        ''' <summary>
        ''' Paired by name with getUUID, so its request and response types must stay identical to
        ''' the synchronous member's. It carries only the operation attribute.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function getUUIDAsync(ByVal request As wsEdicomCFDI.getUUIDRequest) As System.Threading.Tasks.Task(Of wsEdicomCFDI.getUUIDResponse)
        
        ''' <summary>
        ''' The request carries user, password and file bytes, and the response's getCfdiReturn
        ''' field holds a byte array.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.FaultContractAttribute(GetType(wsEdicomCFDI.CFDiException), Action:="", Name:="fault")>  _
        Function getCfdi(ByVal request As wsEdicomCFDI.getCfdiRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="getCfdiReturn")> wsEdicomCFDI.getCfdiResponse
        
        ''' <summary>
        ''' Task-returning twin of getCfdi, with the same request and response types.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function getCfdiAsync(ByVal request As wsEdicomCFDI.getCfdiRequest) As System.Threading.Tasks.Task(Of wsEdicomCFDI.getCfdiResponse)
        
        ''' <summary>
        ''' Same input shape as getCfdi, but it is a separate operation on the service. Which of the
        ''' two runs depends only on the method called. The result is a byte array in
        ''' getTimbreCfdiReturn.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.FaultContractAttribute(GetType(wsEdicomCFDI.CFDiException), Action:="", Name:="fault")>  _
        Function getTimbreCfdi(ByVal request As wsEdicomCFDI.getTimbreCfdiRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="getTimbreCfdiReturn")> wsEdicomCFDI.getTimbreCfdiResponse
        
        ''' <summary>
        ''' Task-returning twin of getTimbreCfdi.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function getTimbreCfdiAsync(ByVal request As wsEdicomCFDI.getTimbreCfdiRequest) As System.Threading.Tasks.Task(Of wsEdicomCFDI.getTimbreCfdiResponse)
        
        ''' <summary>
        ''' Besides credentials, the request carries rfc, an array of uuid strings, pfx bytes and
        ''' pfxPassword. The response wraps a CancelaResponse object rather than a simple value.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.FaultContractAttribute(GetType(wsEdicomCFDI.CFDiException), Action:="", Name:="fault")>  _
        Function cancelaCFDi(ByVal request As wsEdicomCFDI.cancelaCFDiRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="cancelaCFDiReturn")> wsEdicomCFDI.cancelaCFDiResponse
        
        ''' <summary>
        ''' Task-returning twin of cancelaCFDi. Its result still has to be unwrapped from
        ''' cancelaCFDiResponse by the caller.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function cancelaCFDiAsync(ByVal request As wsEdicomCFDI.cancelaCFDiRequest) As System.Threading.Tasks.Task(Of wsEdicomCFDI.cancelaCFDiResponse)
        
        ''' <summary>
        ''' Same inputs and byte-array result as getCfdi, but addressed as its own operation,
        ''' getCfdiTest. Switching between the two means switching method, not request content.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.FaultContractAttribute(GetType(wsEdicomCFDI.CFDiException), Action:="", Name:="fault")>  _
        Function getCfdiTest(ByVal request As wsEdicomCFDI.getCfdiTestRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="getCfdiTestReturn")> wsEdicomCFDI.getCfdiTestResponse
        
        ''' <summary>
        ''' Task-returning twin of getCfdiTest.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function getCfdiTestAsync(ByVal request As wsEdicomCFDI.getCfdiTestRequest) As System.Threading.Tasks.Task(Of wsEdicomCFDI.getCfdiTestResponse)
        
        ''' <summary>
        ''' Mirrors getTimbreCfdi's inputs and output as a separate operation whose result element
        ''' is getTimbreCfdiTestReturn.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.FaultContractAttribute(GetType(wsEdicomCFDI.CFDiException), Action:="", Name:="fault")>  _
        Function getTimbreCfdiTest(ByVal request As wsEdicomCFDI.getTimbreCfdiTestRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="getTimbreCfdiTestReturn")> wsEdicomCFDI.getTimbreCfdiTestResponse
        
        ''' <summary>
        ''' Task-returning twin of getTimbreCfdiTest.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function getTimbreCfdiTestAsync(ByVal request As wsEdicomCFDI.getTimbreCfdiTestRequest) As System.Threading.Tasks.Task(Of wsEdicomCFDI.getTimbreCfdiTestResponse)
        
        ''' <summary>
        ''' Mirrors getUUID as a separate operation, returning a string in getUUIDTestReturn.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.FaultContractAttribute(GetType(wsEdicomCFDI.CFDiException), Action:="", Name:="fault")>  _
        Function getUUIDTest(ByVal request As wsEdicomCFDI.getUUIDTestRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="getUUIDTestReturn")> wsEdicomCFDI.getUUIDTestResponse
        
        ''' <summary>
        ''' Task-returning twin of getUUIDTest.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function getUUIDTestAsync(ByVal request As wsEdicomCFDI.getUUIDTestRequest) As System.Threading.Tasks.Task(Of wsEdicomCFDI.getUUIDTestResponse)
        
        ''' <summary>
        ''' Unlike cancelaCFDi, the request holds only credentials and one sign byte array: no rfc,
        ''' uuid or pfx fields. The response still wraps a CancelaResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.FaultContractAttribute(GetType(wsEdicomCFDI.CFDiException), Action:="", Name:="fault")>  _
        Function cancelaCFDiSigned(ByVal request As wsEdicomCFDI.cancelaCFDiSignedRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="cancelaCFDiSignedReturn")> wsEdicomCFDI.cancelaCFDiSignedResponse
        
        ''' <summary>
        ''' Task-returning twin of cancelaCFDiSigned.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function cancelaCFDiSignedAsync(ByVal request As wsEdicomCFDI.cancelaCFDiSignedRequest) As System.Threading.Tasks.Task(Of wsEdicomCFDI.cancelaCFDiSignedResponse)
        
        ''' <summary>
        ''' The request carries credentials and a uuid string array. A single byte array comes back
        ''' in getCfdiAckReturn, however many uuid values were sent.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.FaultContractAttribute(GetType(wsEdicomCFDI.CFDiException), Action:="", Name:="fault")>  _
        Function getCfdiAck(ByVal request As wsEdicomCFDI.getCfdiAckRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="getCfdiAckReturn")> wsEdicomCFDI.getCfdiAckResponse
        
        ''' <summary>
        ''' Task-returning twin of getCfdiAck.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function getCfdiAckAsync(ByVal request As wsEdicomCFDI.getCfdiAckRequest) As System.Threading.Tasks.Task(Of wsEdicomCFDI.getCfdiAckResponse)
        
        ''' <summary>
        ''' Like getCfdiAck, but the request also carries an rfc string next to the uuid array. The
        ''' result is one byte array.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.FaultContractAttribute(GetType(wsEdicomCFDI.CFDiException), Action:="", Name:="fault")>  _
        Function getCfdiFromUUID(ByVal request As wsEdicomCFDI.getCfdiFromUUIDRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="getCfdiFromUUIDReturn")> wsEdicomCFDI.getCfdiFromUUIDResponse
        
        ''' <summary>
        ''' Task-returning twin of getCfdiFromUUID.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function getCfdiFromUUIDAsync(ByVal request As wsEdicomCFDI.getCfdiFromUUIDRequest) As System.Threading.Tasks.Task(Of wsEdicomCFDI.getCfdiFromUUIDResponse)
        
        ''' <summary>
        ''' The request carries credentials, an rfc string and two Date values, iniDate and endDate.
        ''' The result is one byte array in exportCfdiReturn.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.FaultContractAttribute(GetType(wsEdicomCFDI.CFDiException), Action:="", Name:="fault")>  _
        Function exportCfdi(ByVal request As wsEdicomCFDI.exportCfdiRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="exportCfdiReturn")> wsEdicomCFDI.exportCfdiResponse
        
        ''' <summary>
        ''' Task-returning twin of exportCfdi.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function exportCfdiAsync(ByVal request As wsEdicomCFDI.exportCfdiRequest) As System.Threading.Tasks.Task(Of wsEdicomCFDI.exportCfdiResponse)
    End Interface
    
    ''' <summary>
    ''' ClientBase owns one channel per proxy instance. The first call through Channel opens it if
    ''' Open was not called. A faulted instance cannot be used again and must be aborted and
    ''' replaced, and Close or Dispose ends its use. DebuggerStepThrough makes the debugger step
    ''' over these forwarding members. Every method here either forwards to Channel or builds a
    ''' request object and calls the matching interface member.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class CFDiClient
        Inherits System.ServiceModel.ClientBase(Of wsEdicomCFDI.CFDi)
        Implements wsEdicomCFDI.CFDi
        
        ''' <summary>
        ''' Uses the single client endpoint in the application configuration whose contract matches
        ''' the interface's ConfigurationName. If there is no such endpoint, or more than one,
        ''' ClientBase throws InvalidOperationException.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Picks the configured client endpoint whose name attribute equals
        ''' endpointConfigurationName and takes both its binding and its address from configuration.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Keeps the named endpoint's binding but replaces its address with remoteAddress. The
        ''' string is turned into an EndpointAddress, so it has to be a valid absolute URI.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Same as the string overload, but takes a ready EndpointAddress. That object can also
        ''' carry an identity or headers.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Needs no configuration file. Binding and address come entirely from code, so the
        ''' binding's transport and security settings must agree with the service's.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Forwards the three strings to the channel unchanged. A declared fault arrives as
        ''' FaultException(Of CFDiException), and any other communication error propagates to the
        ''' caller as is.
        ''' </summary>
        Public Function changePassword(ByVal user As String, ByVal password As String, ByVal newPassword As String) As Boolean Implements wsEdicomCFDI.CFDi.changePassword
            Return MyBase.Channel.changePassword(user, password, newPassword)
        End Function
        
        ''' <summary>
        ''' Returns the channel's task without awaiting it, so service faults surface when the
        ''' caller awaits the task, not at this call.
        ''' </summary>
        Public Function changePasswordAsync(ByVal user As String, ByVal password As String, ByVal newPassword As String) As System.Threading.Tasks.Task(Of Boolean) Implements wsEdicomCFDI.CFDi.changePasswordAsync
            Return MyBase.Channel.changePasswordAsync(user, password, newPassword)
        End Function
        
        ''' <summary>
        ''' Implements the interface member by forwarding the request object to Channel.
        ''' EditorBrowsable Advanced hides it from IntelliSense in favour of the flat overload
        ''' below. It is still callable, because a VB method with no access modifier is Public.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function getUUID(ByVal request As wsEdicomCFDI.getUUIDRequest) As wsEdicomCFDI.getUUIDResponse Implements wsEdicomCFDI.CFDi.getUUID
            Return MyBase.Channel.getUUID(request)
        End Function
        
        ''' <summary>
        ''' Builds a getUUIDRequest from three arguments and returns only the string in
        ''' getUUIDReturn, dropping the rest of the response. The file array goes into the request
        ''' by reference, not as a copy.
        ''' </summary>
        Public Function getUUID(ByVal user As String, ByVal password As String, ByVal file() As Byte) As String
            Dim inValue As wsEdicomCFDI.getUUIDRequest = New wsEdicomCFDI.getUUIDRequest()
            inValue.user = user
            inValue.password = password
            inValue.file = file
            ' The cast routes the call through the interface member, which forwards to Channel. If
            ' that throws, the next line never runs, so no partial result is returned.
            Dim retVal As wsEdicomCFDI.getUUIDResponse = CType(Me,wsEdicomCFDI.CFDi).getUUID(inValue)
            Return retVal.getUUIDReturn
        End Function
        
        ''' <summary>
        ''' Interface implementation that passes the request straight to the channel's task-based
        ''' call.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function getUUIDAsync(ByVal request As wsEdicomCFDI.getUUIDRequest) As System.Threading.Tasks.Task(Of wsEdicomCFDI.getUUIDResponse) Implements wsEdicomCFDI.CFDi.getUUIDAsync
            Return MyBase.Channel.getUUIDAsync(request)
        End Function
        
        ''' <summary>
        ''' Unlike the synchronous overload, this returns a task of the whole getUUIDResponse. After
        ''' awaiting it, the caller reads getUUIDReturn itself.
        ''' </summary>
        Public Function getUUIDAsync(ByVal user As String, ByVal password As String, ByVal file() As Byte) As System.Threading.Tasks.Task(Of wsEdicomCFDI.getUUIDResponse)
            Dim inValue As wsEdicomCFDI.getUUIDRequest = New wsEdicomCFDI.getUUIDRequest()
            inValue.user = user
            inValue.password = password
            inValue.file = file
            Return CType(Me,wsEdicomCFDI.CFDi).getUUIDAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function getCfdi(ByVal request As wsEdicomCFDI.getCfdiRequest) As wsEdicomCFDI.getCfdiResponse Implements wsEdicomCFDI.CFDi.getCfdi
            Return MyBase.Channel.getCfdi(request)
        End Function
        
        ''' <summary>
        ''' Returns the byte array from getCfdiReturn. The file bytes go into the request unchanged,
        ''' so producing the right bytes is the caller's job.
        ''' </summary>
        Public Function getCfdi(ByVal user As String, ByVal password As String, ByVal file() As Byte) As Byte()
            Dim inValue As wsEdicomCFDI.getCfdiRequest = New wsEdicomCFDI.getCfdiRequest()
            inValue.user = user
            inValue.password = password
            inValue.file = file
            Dim retVal As wsEdicomCFDI.getCfdiResponse = CType(Me,wsEdicomCFDI.CFDi).getCfdi(inValue)
            Return retVal.getCfdiReturn
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function getCfdiAsync(ByVal request As wsEdicomCFDI.getCfdiRequest) As System.Threading.Tasks.Task(Of wsEdicomCFDI.getCfdiResponse) Implements wsEdicomCFDI.CFDi.getCfdiAsync
            Return MyBase.Channel.getCfdiAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns a task of the full getCfdiResponse. The byte array sits in its getCfdiReturn
        ''' field once the task completes.
        ''' </summary>
        Public Function getCfdiAsync(ByVal user As String, ByVal password As String, ByVal file() As Byte) As System.Threading.Tasks.Task(Of wsEdicomCFDI.getCfdiResponse)
            Dim inValue As wsEdicomCFDI.getCfdiRequest = New wsEdicomCFDI.getCfdiRequest()
            inValue.user = user
            inValue.password = password
            inValue.file = file
            Return CType(Me,wsEdicomCFDI.CFDi).getCfdiAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function getTimbreCfdi(ByVal request As wsEdicomCFDI.getTimbreCfdiRequest) As wsEdicomCFDI.getTimbreCfdiResponse Implements wsEdicomCFDI.CFDi.getTimbreCfdi
            Return MyBase.Channel.getTimbreCfdi(request)
        End Function
        
        ''' <summary>
        ''' Same shape as the flat getCfdi overload but calls the getTimbreCfdi operation, returning
        ''' getTimbreCfdiReturn.
        ''' </summary>
        Public Function getTimbreCfdi(ByVal user As String, ByVal password As String, ByVal file() As Byte) As Byte()
            Dim inValue As wsEdicomCFDI.getTimbreCfdiRequest = New wsEdicomCFDI.getTimbreCfdiRequest()
            inValue.user = user
            inValue.password = password
            inValue.file = file
            Dim retVal As wsEdicomCFDI.getTimbreCfdiResponse = CType(Me,wsEdicomCFDI.CFDi).getTimbreCfdi(inValue)
            Return retVal.getTimbreCfdiReturn
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function getTimbreCfdiAsync(ByVal request As wsEdicomCFDI.getTimbreCfdiRequest) As System.Threading.Tasks.Task(Of wsEdicomCFDI.getTimbreCfdiResponse) Implements wsEdicomCFDI.CFDi.getTimbreCfdiAsync
            Return MyBase.Channel.getTimbreCfdiAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns a task of the full getTimbreCfdiResponse rather than the unwrapped byte array.
        ''' </summary>
        Public Function getTimbreCfdiAsync(ByVal user As String, ByVal password As String, ByVal file() As Byte) As System.Threading.Tasks.Task(Of wsEdicomCFDI.getTimbreCfdiResponse)
            Dim inValue As wsEdicomCFDI.getTimbreCfdiRequest = New wsEdicomCFDI.getTimbreCfdiRequest()
            inValue.user = user
            inValue.password = password
            inValue.file = file
            Return CType(Me,wsEdicomCFDI.CFDi).getTimbreCfdiAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function cancelaCFDi(ByVal request As wsEdicomCFDI.cancelaCFDiRequest) As wsEdicomCFDI.cancelaCFDiResponse Implements wsEdicomCFDI.CFDi.cancelaCFDi
            Return MyBase.Channel.cancelaCFDi(request)
        End Function
        
        ''' <summary>
        ''' Copies six arguments into the request. The uuid array and pfx bytes are stored by
        ''' reference, so changing them before the call completes changes what the request holds.
        ''' Several uuid values can go in one call because the field is an array. The
        ''' CancelaResponse object is returned as the service produced it.
        ''' </summary>
        Public Function cancelaCFDi(ByVal user As String, ByVal password As String, ByVal rfc As String, ByVal uuid() As String, ByVal pfx() As Byte, ByVal pfxPassword As String) As wsEdicomCFDI.CancelaResponse
            Dim inValue As wsEdicomCFDI.cancelaCFDiRequest = New wsEdicomCFDI.cancelaCFDiRequest()
            inValue.user = user
            inValue.password = password
            inValue.rfc = rfc
            inValue.uuid = uuid
            inValue.pfx = pfx
            inValue.pfxPassword = pfxPassword
            ' Goes through the interface member to Channel. A declared service fault stops here as
            ' FaultException(Of CFDiException) before any CancelaResponse is read.
            Dim retVal As wsEdicomCFDI.cancelaCFDiResponse = CType(Me,wsEdicomCFDI.CFDi).cancelaCFDi(inValue)
            Return retVal.cancelaCFDiReturn
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function cancelaCFDiAsync(ByVal request As wsEdicomCFDI.cancelaCFDiRequest) As System.Threading.Tasks.Task(Of wsEdicomCFDI.cancelaCFDiResponse) Implements wsEdicomCFDI.CFDi.cancelaCFDiAsync
            Return MyBase.Channel.cancelaCFDiAsync(request)
        End Function
        
        ''' <summary>
        ''' Fills the same six fields as the synchronous overload but returns a task of
        ''' cancelaCFDiResponse. The CancelaResponse is in its cancelaCFDiReturn field.
        ''' </summary>
        Public Function cancelaCFDiAsync(ByVal user As String, ByVal password As String, ByVal rfc As String, ByVal uuid() As String, ByVal pfx() As Byte, ByVal pfxPassword As String) As System.Threading.Tasks.Task(Of wsEdicomCFDI.cancelaCFDiResponse)
            Dim inValue As wsEdicomCFDI.cancelaCFDiRequest = New wsEdicomCFDI.cancelaCFDiRequest()
            inValue.user = user
            inValue.password = password
            inValue.rfc = rfc
            inValue.uuid = uuid
            inValue.pfx = pfx
            inValue.pfxPassword = pfxPassword
            Return CType(Me,wsEdicomCFDI.CFDi).cancelaCFDiAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function getCfdiTest(ByVal request As wsEdicomCFDI.getCfdiTestRequest) As wsEdicomCFDI.getCfdiTestResponse Implements wsEdicomCFDI.CFDi.getCfdiTest
            Return MyBase.Channel.getCfdiTest(request)
        End Function
        
        ''' <summary>
        ''' Identical steps to the flat getCfdi overload, but the request type and operation are
        ''' getCfdiTest, and the result comes from getCfdiTestReturn.
        ''' </summary>
        Public Function getCfdiTest(ByVal user As String, ByVal password As String, ByVal file() As Byte) As Byte()
            Dim inValue As wsEdicomCFDI.getCfdiTestRequest = New wsEdicomCFDI.getCfdiTestRequest()
            inValue.user = user
            inValue.password = password
            inValue.file = file
            Dim retVal As wsEdicomCFDI.getCfdiTestResponse = CType(Me,wsEdicomCFDI.CFDi).getCfdiTest(inValue)
            Return retVal.getCfdiTestReturn
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function getCfdiTestAsync(ByVal request As wsEdicomCFDI.getCfdiTestRequest) As System.Threading.Tasks.Task(Of wsEdicomCFDI.getCfdiTestResponse) Implements wsEdicomCFDI.CFDi.getCfdiTestAsync
            Return MyBase.Channel.getCfdiTestAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns a task of the whole getCfdiTestResponse.
        ''' </summary>
        Public Function getCfdiTestAsync(ByVal user As String, ByVal password As String, ByVal file() As Byte) As System.Threading.Tasks.Task(Of wsEdicomCFDI.getCfdiTestResponse)
            Dim inValue As wsEdicomCFDI.getCfdiTestRequest = New wsEdicomCFDI.getCfdiTestRequest()
            inValue.user = user
            inValue.password = password
            inValue.file = file
            Return CType(Me,wsEdicomCFDI.CFDi).getCfdiTestAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function getTimbreCfdiTest(ByVal request As wsEdicomCFDI.getTimbreCfdiTestRequest) As wsEdicomCFDI.getTimbreCfdiTestResponse Implements wsEdicomCFDI.CFDi.getTimbreCfdiTest
            Return MyBase.Channel.getTimbreCfdiTest(request)
        End Function
        
        ''' <summary>
        ''' Fills a getTimbreCfdiTestRequest the same way as getTimbreCfdi and returns the byte
        ''' array from getTimbreCfdiTestReturn.
        ''' </summary>
        Public Function getTimbreCfdiTest(ByVal user As String, ByVal password As String, ByVal file() As Byte) As Byte()
            Dim inValue As wsEdicomCFDI.getTimbreCfdiTestRequest = New wsEdicomCFDI.getTimbreCfdiTestRequest()
            inValue.user = user
            inValue.password = password
            inValue.file = file
            Dim retVal As wsEdicomCFDI.getTimbreCfdiTestResponse = CType(Me,wsEdicomCFDI.CFDi).getTimbreCfdiTest(inValue)
            Return retVal.getTimbreCfdiTestReturn
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function getTimbreCfdiTestAsync(ByVal request As wsEdicomCFDI.getTimbreCfdiTestRequest) As System.Threading.Tasks.Task(Of wsEdicomCFDI.getTimbreCfdiTestResponse) Implements wsEdicomCFDI.CFDi.getTimbreCfdiTestAsync
            Return MyBase.Channel.getTimbreCfdiTestAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns a task of the whole getTimbreCfdiTestResponse, left for the caller to unwrap.
        ''' </summary>
        Public Function getTimbreCfdiTestAsync(ByVal user As String, ByVal password As String, ByVal file() As Byte) As System.Threading.Tasks.Task(Of wsEdicomCFDI.getTimbreCfdiTestResponse)
            Dim inValue As wsEdicomCFDI.getTimbreCfdiTestRequest = New wsEdicomCFDI.getTimbreCfdiTestRequest()
            inValue.user = user
            inValue.password = password
            inValue.file = file
            Return CType(Me,wsEdicomCFDI.CFDi).getTimbreCfdiTestAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function getUUIDTest(ByVal request As wsEdicomCFDI.getUUIDTestRequest) As wsEdicomCFDI.getUUIDTestResponse Implements wsEdicomCFDI.CFDi.getUUIDTest
            Return MyBase.Channel.getUUIDTest(request)
        End Function
        
        ''' <summary>
        ''' Like the flat getUUID overload, but it targets getUUIDTest and returns the string from
        ''' getUUIDTestReturn.
        ''' </summary>
        Public Function getUUIDTest(ByVal user As String, ByVal password As String, ByVal file() As Byte) As String
            Dim inValue As wsEdicomCFDI.getUUIDTestRequest = New wsEdicomCFDI.getUUIDTestRequest()
            inValue.user = user
            inValue.password = password
            inValue.file = file
            Dim retVal As wsEdicomCFDI.getUUIDTestResponse = CType(Me,wsEdicomCFDI.CFDi).getUUIDTest(inValue)
            Return retVal.getUUIDTestReturn
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function getUUIDTestAsync(ByVal request As wsEdicomCFDI.getUUIDTestRequest) As System.Threading.Tasks.Task(Of wsEdicomCFDI.getUUIDTestResponse) Implements wsEdicomCFDI.CFDi.getUUIDTestAsync
            Return MyBase.Channel.getUUIDTestAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns a task of the whole getUUIDTestResponse.
        ''' </summary>
        Public Function getUUIDTestAsync(ByVal user As String, ByVal password As String, ByVal file() As Byte) As System.Threading.Tasks.Task(Of wsEdicomCFDI.getUUIDTestResponse)
            Dim inValue As wsEdicomCFDI.getUUIDTestRequest = New wsEdicomCFDI.getUUIDTestRequest()
            inValue.user = user
            inValue.password = password
            inValue.file = file
            Return CType(Me,wsEdicomCFDI.CFDi).getUUIDTestAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function cancelaCFDiSigned(ByVal request As wsEdicomCFDI.cancelaCFDiSignedRequest) As wsEdicomCFDI.cancelaCFDiSignedResponse Implements wsEdicomCFDI.CFDi.cancelaCFDiSigned
            Return MyBase.Channel.cancelaCFDiSigned(request)
        End Function
        
        ''' <summary>
        ''' Sets only user, password and sign. Unlike cancelaCFDi, no rfc, uuid or pfx values are
        ''' sent. The CancelaResponse is returned as is.
        ''' </summary>
        Public Function cancelaCFDiSigned(ByVal user As String, ByVal password As String, ByVal sign() As Byte) As wsEdicomCFDI.CancelaResponse
            Dim inValue As wsEdicomCFDI.cancelaCFDiSignedRequest = New wsEdicomCFDI.cancelaCFDiSignedRequest()
            inValue.user = user
            inValue.password = password
            inValue.sign = sign
            Dim retVal As wsEdicomCFDI.cancelaCFDiSignedResponse = CType(Me,wsEdicomCFDI.CFDi).cancelaCFDiSigned(inValue)
            Return retVal.cancelaCFDiSignedReturn
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function cancelaCFDiSignedAsync(ByVal request As wsEdicomCFDI.cancelaCFDiSignedRequest) As System.Threading.Tasks.Task(Of wsEdicomCFDI.cancelaCFDiSignedResponse) Implements wsEdicomCFDI.CFDi.cancelaCFDiSignedAsync
            Return MyBase.Channel.cancelaCFDiSignedAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns a task of cancelaCFDiSignedResponse. The CancelaResponse must be read from its
        ''' cancelaCFDiSignedReturn field.
        ''' </summary>
        Public Function cancelaCFDiSignedAsync(ByVal user As String, ByVal password As String, ByVal sign() As Byte) As System.Threading.Tasks.Task(Of wsEdicomCFDI.cancelaCFDiSignedResponse)
            Dim inValue As wsEdicomCFDI.cancelaCFDiSignedRequest = New wsEdicomCFDI.cancelaCFDiSignedRequest()
            inValue.user = user
            inValue.password = password
            inValue.sign = sign
            Return CType(Me,wsEdicomCFDI.CFDi).cancelaCFDiSignedAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function getCfdiAck(ByVal request As wsEdicomCFDI.getCfdiAckRequest) As wsEdicomCFDI.getCfdiAckResponse Implements wsEdicomCFDI.CFDi.getCfdiAck
            Return MyBase.Channel.getCfdiAck(request)
        End Function
        
        ''' <summary>
        ''' Sends the whole uuid array in one request and returns the single byte array from
        ''' getCfdiAckReturn. A Nothing or empty array is passed on without any check here.
        ''' </summary>
        Public Function getCfdiAck(ByVal user As String, ByVal password As String, ByVal uuid() As String) As Byte()
            Dim inValue As wsEdicomCFDI.getCfdiAckRequest = New wsEdicomCFDI.getCfdiAckRequest()
            inValue.user = user
            inValue.password = password
            inValue.uuid = uuid
            Dim retVal As wsEdicomCFDI.getCfdiAckResponse = CType(Me,wsEdicomCFDI.CFDi).getCfdiAck(inValue)
            Return retVal.getCfdiAckReturn
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function getCfdiAckAsync(ByVal request As wsEdicomCFDI.getCfdiAckRequest) As System.Threading.Tasks.Task(Of wsEdicomCFDI.getCfdiAckResponse) Implements wsEdicomCFDI.CFDi.getCfdiAckAsync
            Return MyBase.Channel.getCfdiAckAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns a task of the whole getCfdiAckResponse.
        ''' </summary>
        Public Function getCfdiAckAsync(ByVal user As String, ByVal password As String, ByVal uuid() As String) As System.Threading.Tasks.Task(Of wsEdicomCFDI.getCfdiAckResponse)
            Dim inValue As wsEdicomCFDI.getCfdiAckRequest = New wsEdicomCFDI.getCfdiAckRequest()
            inValue.user = user
            inValue.password = password
            inValue.uuid = uuid
            Return CType(Me,wsEdicomCFDI.CFDi).getCfdiAckAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function getCfdiFromUUID(ByVal request As wsEdicomCFDI.getCfdiFromUUIDRequest) As wsEdicomCFDI.getCfdiFromUUIDResponse Implements wsEdicomCFDI.CFDi.getCfdiFromUUID
            Return MyBase.Channel.getCfdiFromUUID(request)
        End Function
        
        ''' <summary>
        ''' Adds rfc to the credentials and uuid array, then returns the single byte array from
        ''' getCfdiFromUUIDReturn. None of the values are checked before sending.
        ''' </summary>
        Public Function getCfdiFromUUID(ByVal user As String, ByVal password As String, ByVal rfc As String, ByVal uuid() As String) As Byte()
            Dim inValue As wsEdicomCFDI.getCfdiFromUUIDRequest = New wsEdicomCFDI.getCfdiFromUUIDRequest()
            inValue.user = user
            inValue.password = password
            inValue.rfc = rfc
            inValue.uuid = uuid
            Dim retVal As wsEdicomCFDI.getCfdiFromUUIDResponse = CType(Me,wsEdicomCFDI.CFDi).getCfdiFromUUID(inValue)
            Return retVal.getCfdiFromUUIDReturn
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function getCfdiFromUUIDAsync(ByVal request As wsEdicomCFDI.getCfdiFromUUIDRequest) As System.Threading.Tasks.Task(Of wsEdicomCFDI.getCfdiFromUUIDResponse) Implements wsEdicomCFDI.CFDi.getCfdiFromUUIDAsync
            Return MyBase.Channel.getCfdiFromUUIDAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns a task of the whole getCfdiFromUUIDResponse.
        ''' </summary>
        Public Function getCfdiFromUUIDAsync(ByVal user As String, ByVal password As String, ByVal rfc As String, ByVal uuid() As String) As System.Threading.Tasks.Task(Of wsEdicomCFDI.getCfdiFromUUIDResponse)
            Dim inValue As wsEdicomCFDI.getCfdiFromUUIDRequest = New wsEdicomCFDI.getCfdiFromUUIDRequest()
            inValue.user = user
            inValue.password = password
            inValue.rfc = rfc
            inValue.uuid = uuid
            Return CType(Me,wsEdicomCFDI.CFDi).getCfdiFromUUIDAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function exportCfdi(ByVal request As wsEdicomCFDI.exportCfdiRequest) As wsEdicomCFDI.exportCfdiResponse Implements wsEdicomCFDI.CFDi.exportCfdi
            Return MyBase.Channel.exportCfdi(request)
        End Function
        
        ''' <summary>
        ''' Passes iniDate and endDate by value, including their Kind, and nothing here checks that
        ''' iniDate comes before endDate. The byte array is read from exportCfdiReturn.
        ''' </summary>
        Public Function exportCfdi(ByVal user As String, ByVal password As String, ByVal rfc As String, ByVal iniDate As Date, ByVal endDate As Date) As Byte()
            Dim inValue As wsEdicomCFDI.exportCfdiRequest = New wsEdicomCFDI.exportCfdiRequest()
            inValue.user = user
            inValue.password = password
            inValue.rfc = rfc
            inValue.iniDate = iniDate
            inValue.endDate = endDate
            Dim retVal As wsEdicomCFDI.exportCfdiResponse = CType(Me,wsEdicomCFDI.CFDi).exportCfdi(inValue)
            Return retVal.exportCfdiReturn
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function exportCfdiAsync(ByVal request As wsEdicomCFDI.exportCfdiRequest) As System.Threading.Tasks.Task(Of wsEdicomCFDI.exportCfdiResponse) Implements wsEdicomCFDI.CFDi.exportCfdiAsync
            Return MyBase.Channel.exportCfdiAsync(request)
        End Function
        
        ''' <summary>
        ''' Fills the same five fields as the synchronous overload and returns a task of the whole
        ''' exportCfdiResponse, whose exportCfdiReturn holds the bytes.
        ''' </summary>
        Public Function exportCfdiAsync(ByVal user As String, ByVal password As String, ByVal rfc As String, ByVal iniDate As Date, ByVal endDate As Date) As System.Threading.Tasks.Task(Of wsEdicomCFDI.exportCfdiResponse)
            Dim inValue As wsEdicomCFDI.exportCfdiRequest = New wsEdicomCFDI.exportCfdiRequest()
            inValue.user = user
            inValue.password = password
            inValue.rfc = rfc
            inValue.iniDate = iniDate
            inValue.endDate = endDate
            Return CType(Me,wsEdicomCFDI.CFDi).exportCfdiAsync(inValue)
        End Function
    End Class
End Namespace
