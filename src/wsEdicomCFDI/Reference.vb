' Defines the SOAP message contracts and XML data types for a web service whose elements all live
' in one XML namespace. Each operation has a Request class carrying its arguments, mostly a user,
' a password and a payload, and a Response class carrying a single return member. IsWrapped makes
' each message body one element named after the operation, and the MessageBodyMember Order values
' fix the sequence of its child elements. Byte arrays travel as base64 text. CFDiException and
' CancelaResponse are plain data types with property-change notification, and CancelaResponse is
' the payload of both cancel responses.
Imports System
Imports System.Diagnostics
Imports System.Xml.Serialization
Imports System.ComponentModel
Imports System.ServiceModel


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
        ''' Holds a numeric code and a text, serialized as XML elements in that order. codField
        ''' starts at 0 and is changed only through the cod property, which also raises
        ''' PropertyChanged.
        ''' </summary>
        Private codField As Integer
        
        ''' <summary>
        ''' Backing store for text; it is Nothing until set.
        ''' </summary>
        Private textField As String
        
        ''' <summary>
        ''' Order 0 places cod before text. The setter raises PropertyChanged on every assignment,
        ''' even when the value is unchanged.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property cod() As Integer
            Get
                Return Me.codField
            End Get
            Set
                Me.codField = value
                Me.RaisePropertyChanged("cod")
            End Set
        End Property
        
        ''' <summary>
        ''' IsNullable lets a text of Nothing be written as a nil element rather than left out, so a
        ''' reader can tell an empty slot from a missing one.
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
        
        ''' <summary>
        ''' Raised by RaisePropertyChanged with the name passed from the setters, either 'cod' or
        ''' 'text'.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The delegate is copied into a local first, so a handler removed on another thread
            ' between the check and the call cannot leave a Nothing delegate to invoke.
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
        ''' Message body of the getUUID operation: user, password and file are written as elements
        ''' in Order 0, 1 and 2 inside a getUUID wrapper element. These are public fields serialized
        ''' directly, with no setter logic and no change notification.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://cfdi.service.ediwinws.edicom.com", Order:=0)>  _
        Public user As String
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://cfdi.service.ediwinws.edicom.com", Order:=1)>  _
        Public password As String
        
        ''' <summary>
        ''' The base64Binary data type makes the byte array travel as base64 text inside the file
        ''' element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://cfdi.service.ediwinws.edicom.com", Order:=2),  _
         System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
        Public file() As Byte
        
        ''' <summary>
        ''' The parameterless constructor lets the serializer create an instance before filling its
        ''' fields; every field stays Nothing until set.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Stores the array reference as given rather than a copy, so later changes to the caller's
        ''' array are seen through this request.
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
        ''' Single string return value of getUUID, the only element inside the getUUIDResponse
        ''' wrapper.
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
        ''' Same three-member layout as getUUIDRequest, under a getCfdi wrapper. Only the wrapper
        ''' name tells the two bodies apart.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://cfdi.service.ediwinws.edicom.com", Order:=0)>  _
        Public user As String
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://cfdi.service.ediwinws.edicom.com", Order:=1)>  _
        Public password As String
        
        ''' <summary>
        ''' Payload bytes go out as base64 text, in third position after user and password.
        ''' </summary>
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
        ''' getCfdi returns bytes rather than text, read from base64 in the single wrapped element.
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
        ''' Request for getTimbreCfdi, again with user, password and base64 file in that order.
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
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=true, WrapperName:="getTimbreCfdiResponse", WrapperNamespace:="http://cfdi.service.ediwinws.edicom.com"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Public Class getTimbreCfdiResponse
        
        ''' <summary>
        ''' Namespace is written here without brackets, which the attribute syntax accepts just like
        ''' [Namespace] in the classes above; the resulting element namespace is the same.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://cfdi.service.ediwinws.edicom.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
        Public getTimbreCfdiReturn() As Byte
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal getTimbreCfdiReturn() As Byte)
            MyBase.New
            Me.getTimbreCfdiReturn = getTimbreCfdiReturn
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.33440"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://cfdi.service.ediwinws.edicom.com")>  _
    Partial Public Class CancelaResponse
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds an ack string, a text and an array of uuids, serialized in that order. All three
        ''' start as Nothing.
        ''' </summary>
        Private ackField As String
        
        Private textField As String
        
        ''' <summary>
        ''' Backing array for uuids. The property hands out and stores this same reference, so
        ''' editing individual items raises no PropertyChanged.
        ''' </summary>
        Private uuidsField() As String
        
        ''' <summary>
        ''' IsNullable lets an ack of Nothing be written as a nil element instead of being left out.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=0)>  _
        Public Property ack() As String
            Get
                Return Me.ackField
            End Get
            Set
                Me.ackField = value
                Me.RaisePropertyChanged("ack")
            End Set
        End Property
        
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
        
        ''' <summary>
        ''' Serialized as a wrapper element whose children are each named item. The wrapper itself
        ''' may be nil, but IsNullable is false on XmlArrayItem, so Nothing items are not written as
        ''' nil elements.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true, Order:=2),  _
         System.Xml.Serialization.XmlArrayItemAttribute("item", IsNullable:=false)>  _
        Public Property uuids() As String()
            Get
                Return Me.uuidsField
            End Get
            Set
                Me.uuidsField = value
                Me.RaisePropertyChanged("uuids")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' RaiseEvent does nothing when no handler is attached, so this needs no separate
            ' Nothing check, unlike CFDiException.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=true, WrapperName:="cancelaCFDi", WrapperNamespace:="http://cfdi.service.ediwinws.edicom.com"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Public Class cancelaCFDiRequest
        
        ''' <summary>
        ''' Request for cancelaCFDi with six members in Order 0 to 5: user, password, rfc, the uuid
        ''' list, the pfx bytes and pfxPassword.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://cfdi.service.ediwinws.edicom.com", Order:=0)>  _
        Public user As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://cfdi.service.ediwinws.edicom.com", Order:=1)>  _
        Public password As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://cfdi.service.ediwinws.edicom.com", Order:=2)>  _
        Public rfc As String
        
        ''' <summary>
        ''' Naming the XmlElementAttribute uuid on an array writes one uuid element per item
        ''' directly in the body, with no surrounding list element. An empty array writes none.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://cfdi.service.ediwinws.edicom.com", Order:=3),  _
         System.Xml.Serialization.XmlElementAttribute("uuid")>  _
        Public uuid() As String
        
        ''' <summary>
        ''' Raw bytes are sent as base64 text, and pfxPassword follows as a separate plain string
        ''' element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://cfdi.service.ediwinws.edicom.com", Order:=4),  _
         System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
        Public pfx() As Byte
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://cfdi.service.ediwinws.edicom.com", Order:=5)>  _
        Public pfxPassword As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Arguments are stored as given, so both arrays keep the caller's references.
        ''' </summary>
        Public Sub New(ByVal user As String, ByVal password As String, ByVal rfc As String, ByVal uuid() As String, ByVal pfx() As Byte, ByVal pfxPassword As String)
            MyBase.New
            Me.user = user
            Me.password = password
            Me.rfc = rfc
            Me.uuid = uuid
            Me.pfx = pfx
            Me.pfxPassword = pfxPassword
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=true, WrapperName:="cancelaCFDiResponse", WrapperNamespace:="http://cfdi.service.ediwinws.edicom.com"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Public Class cancelaCFDiResponse
        
        ''' <summary>
        ''' Carries the CancelaResponse data type as its only element, so ack, text and uuids arrive
        ''' nested inside cancelaCFDiReturn.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://cfdi.service.ediwinws.edicom.com", Order:=0)>  _
        Public cancelaCFDiReturn As CancelaResponse
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal cancelaCFDiReturn As CancelaResponse)
            MyBase.New
            Me.cancelaCFDiReturn = cancelaCFDiReturn
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=true, WrapperName:="getCfdiTest", WrapperNamespace:="http://cfdi.service.ediwinws.edicom.com"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Public Class getCfdiTestRequest
        
        ''' <summary>
        ''' Request for getCfdiTest, matching getCfdiRequest field for field; only the wrapper name
        ''' differs.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://cfdi.service.ediwinws.edicom.com", Order:=0)>  _
        Public user As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://cfdi.service.ediwinws.edicom.com", Order:=1)>  _
        Public password As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://cfdi.service.ediwinws.edicom.com", Order:=2),  _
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
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=true, WrapperName:="getCfdiTestResponse", WrapperNamespace:="http://cfdi.service.ediwinws.edicom.com"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Public Class getCfdiTestResponse
        
        ''' <summary>
        ''' Bytes returned by getCfdiTest, decoded from base64 text in the single wrapped element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://cfdi.service.ediwinws.edicom.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
        Public getCfdiTestReturn() As Byte
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal getCfdiTestReturn() As Byte)
            MyBase.New
            Me.getCfdiTestReturn = getCfdiTestReturn
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=true, WrapperName:="getTimbreCfdiTest", WrapperNamespace:="http://cfdi.service.ediwinws.edicom.com"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Public Class getTimbreCfdiTestRequest
        
        ''' <summary>
        ''' Request for getTimbreCfdiTest, with the same user, password and file layout as
        ''' getTimbreCfdiRequest.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://cfdi.service.ediwinws.edicom.com", Order:=0)>  _
        Public user As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://cfdi.service.ediwinws.edicom.com", Order:=1)>  _
        Public password As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://cfdi.service.ediwinws.edicom.com", Order:=2),  _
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
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=true, WrapperName:="getTimbreCfdiTestResponse", WrapperNamespace:="http://cfdi.service.ediwinws.edicom.com"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Public Class getTimbreCfdiTestResponse
        
        ''' <summary>
        ''' Bytes returned by getTimbreCfdiTest, read from base64 in the same way as the other
        ''' byte-array returns.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://cfdi.service.ediwinws.edicom.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
        Public getTimbreCfdiTestReturn() As Byte
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal getTimbreCfdiTestReturn() As Byte)
            MyBase.New
            Me.getTimbreCfdiTestReturn = getTimbreCfdiTestReturn
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=true, WrapperName:="getUUIDTest", WrapperNamespace:="http://cfdi.service.ediwinws.edicom.com"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Public Class getUUIDTestRequest
        
        ''' <summary>
        ''' Request for getUUIDTest, laid out like getUUIDRequest.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://cfdi.service.ediwinws.edicom.com", Order:=0)>  _
        Public user As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://cfdi.service.ediwinws.edicom.com", Order:=1)>  _
        Public password As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://cfdi.service.ediwinws.edicom.com", Order:=2),  _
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
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=true, WrapperName:="getUUIDTestResponse", WrapperNamespace:="http://cfdi.service.ediwinws.edicom.com"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Public Class getUUIDTestResponse
        
        ''' <summary>
        ''' String return of getUUIDTest, the only element inside its wrapper.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://cfdi.service.ediwinws.edicom.com", Order:=0)>  _
        Public getUUIDTestReturn As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal getUUIDTestReturn As String)
            MyBase.New
            Me.getUUIDTestReturn = getUUIDTestReturn
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=true, WrapperName:="cancelaCFDiSigned", WrapperNamespace:="http://cfdi.service.ediwinws.edicom.com"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Public Class cancelaCFDiSignedRequest
        
        ''' <summary>
        ''' Request for cancelaCFDiSigned: user and password followed by sign bytes, in place of the
        ''' rfc, uuid and pfx members of cancelaCFDiRequest.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://cfdi.service.ediwinws.edicom.com", Order:=0)>  _
        Public user As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://cfdi.service.ediwinws.edicom.com", Order:=1)>  _
        Public password As String
        
        ''' <summary>
        ''' The sign bytes go out as base64 text in third position.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://cfdi.service.ediwinws.edicom.com", Order:=2),  _
         System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
        Public sign() As Byte
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal user As String, ByVal password As String, ByVal sign() As Byte)
            MyBase.New
            Me.user = user
            Me.password = password
            Me.sign = sign
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=true, WrapperName:="cancelaCFDiSignedResponse", WrapperNamespace:="http://cfdi.service.ediwinws.edicom.com"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Public Class cancelaCFDiSignedResponse
        
        ''' <summary>
        ''' Returns the same CancelaResponse type as cancelaCFDiResponse, so code reading ack, text
        ''' and uuids can serve both cancel operations.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://cfdi.service.ediwinws.edicom.com", Order:=0)>  _
        Public cancelaCFDiSignedReturn As CancelaResponse
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal cancelaCFDiSignedReturn As CancelaResponse)
            MyBase.New
            Me.cancelaCFDiSignedReturn = cancelaCFDiSignedReturn
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=true, WrapperName:="getCfdiAck", WrapperNamespace:="http://cfdi.service.ediwinws.edicom.com"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Public Class getCfdiAckRequest
        
        ''' <summary>
        ''' Request for getCfdiAck: user, password and a uuid list, with no rfc member.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://cfdi.service.ediwinws.edicom.com", Order:=0)>  _
        Public user As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://cfdi.service.ediwinws.edicom.com", Order:=1)>  _
        Public password As String
        
        ''' <summary>
        ''' Each uuid becomes its own repeated element, as in cancelaCFDiRequest.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://cfdi.service.ediwinws.edicom.com", Order:=2),  _
         System.Xml.Serialization.XmlElementAttribute("uuid")>  _
        Public uuid() As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal user As String, ByVal password As String, ByVal uuid() As String)
            MyBase.New
            Me.user = user
            Me.password = password
            Me.uuid = uuid
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=true, WrapperName:="getCfdiAckResponse", WrapperNamespace:="http://cfdi.service.ediwinws.edicom.com"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Public Class getCfdiAckResponse
        
        ''' <summary>
        ''' Bytes returned by getCfdiAck, read from base64 text.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://cfdi.service.ediwinws.edicom.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
        Public getCfdiAckReturn() As Byte
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal getCfdiAckReturn() As Byte)
            MyBase.New
            Me.getCfdiAckReturn = getCfdiAckReturn
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=true, WrapperName:="getCfdiFromUUID", WrapperNamespace:="http://cfdi.service.ediwinws.edicom.com"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Public Class getCfdiFromUUIDRequest
        
        ''' <summary>
        ''' Request for getCfdiFromUUID: user, password, rfc and repeated uuid elements, in Order 0
        ''' to 3.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://cfdi.service.ediwinws.edicom.com", Order:=0)>  _
        Public user As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://cfdi.service.ediwinws.edicom.com", Order:=1)>  _
        Public password As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://cfdi.service.ediwinws.edicom.com", Order:=2)>  _
        Public rfc As String
        
        ''' <summary>
        ''' One uuid element per array item, placed directly after rfc.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://cfdi.service.ediwinws.edicom.com", Order:=3),  _
         System.Xml.Serialization.XmlElementAttribute("uuid")>  _
        Public uuid() As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal user As String, ByVal password As String, ByVal rfc As String, ByVal uuid() As String)
            MyBase.New
            Me.user = user
            Me.password = password
            Me.rfc = rfc
            Me.uuid = uuid
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=true, WrapperName:="getCfdiFromUUIDResponse", WrapperNamespace:="http://cfdi.service.ediwinws.edicom.com"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Public Class getCfdiFromUUIDResponse
        
        ''' <summary>
        ''' Bytes returned by getCfdiFromUUID, read from base64 text.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://cfdi.service.ediwinws.edicom.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
        Public getCfdiFromUUIDReturn() As Byte
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal getCfdiFromUUIDReturn() As Byte)
            MyBase.New
            Me.getCfdiFromUUIDReturn = getCfdiFromUUIDReturn
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=true, WrapperName:="exportCfdi", WrapperNamespace:="http://cfdi.service.ediwinws.edicom.com"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Public Class exportCfdiRequest
        
        ''' <summary>
        ''' Request for exportCfdi: user, password, rfc and a date range, in Order 0 to 4.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://cfdi.service.ediwinws.edicom.com", Order:=0)>  _
        Public user As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://cfdi.service.ediwinws.edicom.com", Order:=1)>  _
        Public password As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://cfdi.service.ediwinws.edicom.com", Order:=2)>  _
        Public rfc As String
        
        ''' <summary>
        ''' Date is a value type, so a request built with the parameterless constructor sends
        ''' Date.MinValue here rather than leaving the element out.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://cfdi.service.ediwinws.edicom.com", Order:=3)>  _
        Public iniDate As Date
        
        ''' <summary>
        ''' endDate is sent independently of iniDate; nothing here checks their order.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://cfdi.service.ediwinws.edicom.com", Order:=4)>  _
        Public endDate As Date
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal user As String, ByVal password As String, ByVal rfc As String, ByVal iniDate As Date, ByVal endDate As Date)
            MyBase.New
            Me.user = user
            Me.password = password
            Me.rfc = rfc
            Me.iniDate = iniDate
            Me.endDate = endDate
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=true, WrapperName:="exportCfdiResponse", WrapperNamespace:="http://cfdi.service.ediwinws.edicom.com"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Public Class exportCfdiResponse
        
        ''' <summary>
        ''' Result of exportCfdi as bytes read from base64 text in the single wrapped element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://cfdi.service.ediwinws.edicom.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
        Public exportCfdiReturn() As Byte
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal exportCfdiReturn() As Byte)
            MyBase.New
            Me.exportCfdiReturn = exportCfdiReturn
        End Sub
    End Class
    
End Namespace
