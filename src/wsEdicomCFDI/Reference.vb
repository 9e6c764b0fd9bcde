Namespace wsEdicomCFDI
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.33440"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://cfdi.service.ediwinws.edicom.com")>  _
    Partial Public Class CFDiException
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Fault detail returned by the service, made up of a numeric code and a message.
        ''' </summary>
        Private codField As Integer
        
        Private textField As String
        
        ''' <summary>
        ''' Order fixes the element sequence, with cod before text. Changing it changes the XML read
        ''' and written.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property cod() As Integer
            Get
                Return Me.codField
            End Get
            Set
                Me.codField = value
                ' The event is raised on every set, even when the value is unchanged.
                Me.RaisePropertyChanged("cod")
            End Set
        End Property
        
        ''' <summary>
        ''' IsNullable sends a Nothing text as an explicit nil element instead of leaving the
        ''' element out.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=1)>  _
        Public Property text() As String
            Get
                Return Me.textField
            End Get
            Set
                Me.textField = value
                Me.RaisePropertyChanged("text")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The handler is copied to a local first, so a listener removed between the test and
            ' the call cannot leave a null delegate to invoke.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="getUUID", WrapperNamespace:="http://cfdi.service.ediwinws.edicom.com", IsWrapped:=true)>  _
    Partial Public Class getUUIDRequest
        
        ''' <summary>
        ''' Wrapped getUUID message with user, password and file in that order. The Order values set
        ''' the element sequence in the body.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://cfdi.service.ediwinws.edicom.com", Order:=0)>  _
        Public user As String
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://cfdi.service.ediwinws.edicom.com", Order:=1)>  _
        Public password As String
        
        ''' <summary>
        ''' The file bytes travel as base64Binary text and are decoded back to bytes on arrival.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://cfdi.service.ediwinws.edicom.com", Order:=2),  _
         System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
        Public file() As Byte
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' The array is stored as given rather than copied, so changes made by the caller after
        ''' construction still reach the request.
        ''' </summary>
        Public Sub New(ByVal user As String, ByVal password As String, ByVal file() As Byte)
            MyBase.New
            Me.user = user
            Me.password = password
            Me.file = file
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="getUUIDResponse", WrapperNamespace:="http://cfdi.service.ediwinws.edicom.com", IsWrapped:=true)>  _
    Partial Public Class getUUIDResponse
        
        ''' <summary>
        ''' The single string result of getUUID.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://cfdi.service.ediwinws.edicom.com", Order:=0)>  _
        Public getUUIDReturn As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal getUUIDReturn As String)
            MyBase.New
            Me.getUUIDReturn = getUUIDReturn
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="getCfdi", WrapperNamespace:="http://cfdi.service.ediwinws.edicom.com", IsWrapped:=true)>  _
    Partial Public Class getCfdiRequest
        
        ''' <summary>
        ''' Same three parts as getUUIDRequest, wrapped as getCfdi.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://cfdi.service.ediwinws.edicom.com", Order:=0)>  _
        Public user As String
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://cfdi.service.ediwinws.edicom.com", Order:=1)>  _
        Public password As String
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://cfdi.service.ediwinws.edicom.com", Order:=2),  _
         System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
        Public file() As Byte
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal user As String, ByVal password As String, ByVal file() As Byte)
            MyBase.New
            Me.user = user
            Me.password = password
            Me.file = file
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="getCfdiResponse", WrapperNamespace:="http://cfdi.service.ediwinws.edicom.com", IsWrapped:=true)>  _
    Partial Public Class getCfdiResponse
        
        ''' <summary>
        ''' The result arrives as base64Binary text and is decoded into this array.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://cfdi.service.ediwinws.edicom.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
        Public getCfdiReturn() As Byte
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal getCfdiReturn() As Byte)
            MyBase.New
            Me.getCfdiReturn = getCfdiReturn
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="getTimbreCfdi", WrapperNamespace:="http://cfdi.service.ediwinws.edicom.com", IsWrapped:=true)>  _
    Partial Public Class getTimbreCfdiRequest
        
        ''' <summary>
        ''' Same three parts again, wrapped as getTimbreCfdi. Only the wrapper name distinguishes
        ''' the three requests on the wire.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://cfdi.service.ediwinws.edicom.com", Order:=0)>  _
        Public user As String
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://cfdi.service.ediwinws.edicom.com", Order:=1)>  _
        Public password As String
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://cfdi.service.ediwinws.edicom.com", Order:=2),  _
         System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
        Public file() As Byte
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal user As String, ByVal password As String, ByVal file() As Byte)
            MyBase.New
            Me.user = user
            Me.password = password
            Me.file = file
        End Sub
    End Class
End Namespace
