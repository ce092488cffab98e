' Defines the client side of a SOAP deal service. It has message classes that shape each
' operation's request and response body, a service contract interface listing eleven operations
' with their SOAP actions, and a proxy derived from ClientBase. A caller builds
' DealServiceWithPointPortTypeClient and calls one of its flat-parameter methods. That method
' fills the matching request object, sends it through the interface implementation to the WCF
' channel, and returns only the DealResult held in the response's return member. XmlSerializer
' formats the bodies, so each member's Order and IsNullable decide element order and how Nothing
' is written. Calls on one client instance share its endpoint settings and channel.
Namespace VDServiceAPI

    ''' <summary>
    ''' Request body for the forceCancel operation. IsWrapped:=true puts the four members inside one
    ''' element named forceCancel in the contract namespace, rather than sending them as loose
    ''' siblings in the SOAP body. Unlike the other cancel requests here, it carries two strings,
    ''' reqClassCanceled and reqIdCanceled, instead of a deal number plus a volume.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="forceCancel", WrapperNamespace:="http://services.soap.valuecardservice.com", IsWrapped:=true)>  _
    Public Class forceCancelRequest
        
        ''' <summary>
        ''' Order:=0 puts accessKey first in the wrapper; every request class in this file has it at
        ''' that position. With IsNullable:=true, XmlSerializer writes a Nothing value as an empty
        ''' element marked xsi:nil="true" rather than leaving the element out, so the service still
        ''' sees the element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://services.soap.valuecardservice.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public accessKey As String
        
        ''' <summary>
        ''' DealInfo goes second, as a nested element that XmlSerializer builds from that type's
        ''' public members. If it is Nothing, it goes out as a nil element, like the strings.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://services.soap.valuecardservice.com", Order:=1),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public dealInfo As DealInfo
        
        ''' <summary>
        ''' Order 2 and 3 fix reqClassCanceled before reqIdCanceled on the wire. Swapping the Order
        ''' values would change the XML sequence the service receives, even though the field names
        ''' stay the same.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://services.soap.valuecardservice.com", Order:=2),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public reqClassCanceled As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://services.soap.valuecardservice.com", Order:=3),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public reqIdCanceled As String
        
        ''' <summary>
        ''' XmlSerializer needs a public parameterless constructor to rebuild this object, so this
        ''' overload must stay even though the proxy never calls it. The proxy creates the object
        ''' with New and then sets the fields one by one.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Each parameter has the same name as a field, so Me. is needed to target the field;
        ''' without it, the parameter would be assigned to itself and the field would stay Nothing.
        ''' </summary>
        Public Sub New(ByVal accessKey As String, ByVal dealInfo As DealInfo, ByVal reqClassCanceled As String, ByVal reqIdCanceled As String)
            MyBase.New
            Me.accessKey = accessKey
            Me.dealInfo = dealInfo
            Me.reqClassCanceled = reqClassCanceled
            Me.reqIdCanceled = reqIdCanceled
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply to forceCancel, read from a wrapper element named forceCancelResponse. Its whole body
    ''' is one DealResult, which the proxy's forceCancel overload returns directly.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="forceCancelResponse", WrapperNamespace:="http://services.soap.valuecardservice.com", IsWrapped:=true)>  _
    Public Class forceCancelResponse
        
        ''' <summary>
        ''' The brackets escape the VB keyword Return so the field can be named return and map to a
        ''' return element. Renaming the field would change the element name the serializer expects,
        ''' and the result would no longer be read.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://services.soap.valuecardservice.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public [return] As DealResult
        
        ''' <summary>
        ''' Used by XmlSerializer when the reply is parsed; the field is then filled from the return
        ''' element.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Lets code outside the proxy build a response object by hand; the proxy itself only reads
        ''' the field.
        ''' </summary>
        Public Sub New(ByVal [return] As DealResult)
            MyBase.New
            Me.[return] = [return]
        End Sub
    End Class
    
    ''' <summary>
    ''' Request for depositCancel. Among the cancel requests in this file, it is the only one with
    ''' five members, because it adds valueType at Order 4 after the deal number and volume.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="depositCancel", WrapperNamespace:="http://services.soap.valuecardservice.com", IsWrapped:=true)>  _
    Public Class depositCancelRequest
        
        ''' <summary>
        ''' accessKey leads the depositCancel wrapper in the same way as in every other request
        ''' here.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://services.soap.valuecardservice.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public accessKey As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://services.soap.valuecardservice.com", Order:=1),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public dealInfo As DealInfo
        
        ''' <summary>
        ''' dealNoCanceled is a string, so a number with leading zeros or letters is sent exactly as
        ''' given. Nothing becomes a nil element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://services.soap.valuecardservice.com", Order:=2),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public dealNoCanceled As String
        
        ''' <summary>
        ''' An Integer cannot be Nothing, so this member has no IsNullable setting and is always
        ''' written. A caller that leaves it unset sends 0, not an absent element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://services.soap.valuecardservice.com", Order:=3)>  _
        Public volumeCanceled As Integer
        
        ''' <summary>
        ''' valueType comes last in the body. Callers of the proxy overload pass it as the fifth
        ''' argument, matching this Order.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://services.soap.valuecardservice.com", Order:=4),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public valueType As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' The arguments follow the same sequence as the Order values 0 to 4, so positional callers
        ''' line up with the wire layout.
        ''' </summary>
        Public Sub New(ByVal accessKey As String, ByVal dealInfo As DealInfo, ByVal dealNoCanceled As String, ByVal volumeCanceled As Integer, ByVal valueType As String)
            MyBase.New
            Me.accessKey = accessKey
            Me.dealInfo = dealInfo
            Me.dealNoCanceled = dealNoCanceled
            Me.volumeCanceled = volumeCanceled
            Me.valueType = valueType
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply wrapper for depositCancel, carrying the same single DealResult shape as every response
    ''' class in this file.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="depositCancelResponse", WrapperNamespace:="http://services.soap.valuecardservice.com", IsWrapped:=true)>  _
    Public Class depositCancelResponse
        
        ''' <summary>
        ''' The bracketed name again maps to a return element, which the proxy's depositCancel
        ''' overload passes back.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://services.soap.valuecardservice.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public [return] As DealResult
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal [return] As DealResult)
            MyBase.New
            Me.[return] = [return]
        End Sub
    End Class
    
    ''' <summary>
    ''' withdrawCancelRequest has the same four members, in the same order, as sendbackRequest and
    ''' pointUseCancelRequest. Only the wrapper name differs, and that name, together with the SOAP
    ''' action, tells the service which operation is meant.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="withdrawCancel", WrapperNamespace:="http://services.soap.valuecardservice.com", IsWrapped:=true)>  _
    Public Class withdrawCancelRequest
        
        ''' <summary>
        ''' accessKey is written first under the withdrawCancel wrapper element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://services.soap.valuecardservice.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public accessKey As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://services.soap.valuecardservice.com", Order:=1),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public dealInfo As DealInfo
        
        ''' <summary>
        ''' dealNoCanceled is the string sent at Order 2, after dealInfo.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://services.soap.valuecardservice.com", Order:=2),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public dealNoCanceled As String
        
        ''' <summary>
        ''' Always serialized because Integer has no nil form; for example, a value of 250 appears
        ''' as a volumeCanceled element with text 250.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://services.soap.valuecardservice.com", Order:=3)>  _
        Public volumeCanceled As Integer
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Four positional arguments map onto Order 0 to 3 one by one.
        ''' </summary>
        Public Sub New(ByVal accessKey As String, ByVal dealInfo As DealInfo, ByVal dealNoCanceled As String, ByVal volumeCanceled As Integer)
            MyBase.New
            Me.accessKey = accessKey
            Me.dealInfo = dealInfo
            Me.dealNoCanceled = dealNoCanceled
            Me.volumeCanceled = volumeCanceled
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply to withdrawCancel; the proxy unwraps its single return member.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="withdrawCancelResponse", WrapperNamespace:="http://services.soap.valuecardservice.com", IsWrapped:=true)>  _
    Public Class withdrawCancelResponse
        
        ''' <summary>
        ''' Same escaped return member as the other replies, holding the DealResult.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://services.soap.valuecardservice.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public [return] As DealResult
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal [return] As DealResult)
            MyBase.New
            Me.[return] = [return]
        End Sub
    End Class
    
    ''' <summary>
    ''' Request for sendback, sent under a sendback wrapper with the accessKey, dealInfo,
    ''' dealNoCanceled and volumeCanceled layout shared with withdrawCancel.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="sendback", WrapperNamespace:="http://services.soap.valuecardservice.com", IsWrapped:=true)>  _
    Public Class sendbackRequest
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://services.soap.valuecardservice.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public accessKey As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://services.soap.valuecardservice.com", Order:=1),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public dealInfo As DealInfo
        
        ''' <summary>
        ''' A Nothing value here still produces a nil dealNoCanceled element, so the service
        ''' receives four elements even when this one is unset.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://services.soap.valuecardservice.com", Order:=2),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public dealNoCanceled As String
        
        ''' <summary>
        ''' Integer volume at Order 3, written even when it is 0.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://services.soap.valuecardservice.com", Order:=3)>  _
        Public volumeCanceled As Integer
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' The assignments only copy references and values into fields; nothing is checked or
        ''' converted before sending.
        ''' </summary>
        Public Sub New(ByVal accessKey As String, ByVal dealInfo As DealInfo, ByVal dealNoCanceled As String, ByVal volumeCanceled As Integer)
            MyBase.New
            Me.accessKey = accessKey
            Me.dealInfo = dealInfo
            Me.dealNoCanceled = dealNoCanceled
            Me.volumeCanceled = volumeCanceled
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply to sendback, one DealResult under the sendbackResponse wrapper.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="sendbackResponse", WrapperNamespace:="http://services.soap.valuecardservice.com", IsWrapped:=true)>  _
    Public Class sendbackResponse
        
        ''' <summary>
        ''' Escaped return field; renaming it would stop the reply from being read.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://services.soap.valuecardservice.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public [return] As DealResult
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal [return] As DealResult)
            MyBase.New
            Me.[return] = [return]
        End Sub
    End Class
    
    ''' <summary>
    ''' Request for pointUse. For example, pointUse(key, info, 300) on the proxy sets these three
    ''' fields, and the body becomes a pointUse element holding accessKey, dealInfo, and then volume
    ''' with text 300, in that order.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="pointUse", WrapperNamespace:="http://services.soap.valuecardservice.com", IsWrapped:=true)>  _
    Public Class pointUseRequest
        
        ''' <summary>
        ''' First member, as in every request here; a Nothing key is sent as nil rather than
        ''' dropped.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://services.soap.valuecardservice.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public accessKey As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://services.soap.valuecardservice.com", Order:=1),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public dealInfo As DealInfo
        
        ''' <summary>
        ''' volume is the only Integer member; it has no IsNullable, so 0 or a negative number goes
        ''' out exactly as given.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://services.soap.valuecardservice.com", Order:=2)>  _
        Public volume As Integer
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Argument order matches Order 0 to 2, which the proxy's pointUse overload also follows.
        ''' </summary>
        Public Sub New(ByVal accessKey As String, ByVal dealInfo As DealInfo, ByVal volume As Integer)
            MyBase.New
            Me.accessKey = accessKey
            Me.dealInfo = dealInfo
            Me.volume = volume
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply to pointUse; the proxy returns its return member as the call result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="pointUseResponse", WrapperNamespace:="http://services.soap.valuecardservice.com", IsWrapped:=true)>  _
    Public Class pointUseResponse
        
        ''' <summary>
        ''' Escaped return field holding the DealResult for a pointUse call.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://services.soap.valuecardservice.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public [return] As DealResult
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal [return] As DealResult)
            MyBase.New
            Me.[return] = [return]
        End Sub
    End Class
    
    ''' <summary>
    ''' Request for pointUseCancel, with the same four-member layout as withdrawCancel and sendback,
    ''' routed by its own wrapper name and action.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="pointUseCancel", WrapperNamespace:="http://services.soap.valuecardservice.com", IsWrapped:=true)>  _
    Public Class pointUseCancelRequest
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://services.soap.valuecardservice.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public accessKey As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://services.soap.valuecardservice.com", Order:=1),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public dealInfo As DealInfo
        
        ''' <summary>
        ''' dealNoCanceled string at Order 2, written as nil when Nothing.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://services.soap.valuecardservice.com", Order:=2),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public dealNoCanceled As String
        
        ''' <summary>
        ''' Integer at Order 3, always written.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://services.soap.valuecardservice.com", Order:=3)>  _
        Public volumeCanceled As Integer
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Copies the four values into the fields in wire order.
        ''' </summary>
        Public Sub New(ByVal accessKey As String, ByVal dealInfo As DealInfo, ByVal dealNoCanceled As String, ByVal volumeCanceled As Integer)
            MyBase.New
            Me.accessKey = accessKey
            Me.dealInfo = dealInfo
            Me.dealNoCanceled = dealNoCanceled
            Me.volumeCanceled = volumeCanceled
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply to pointUseCancel, one DealResult under its wrapper.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="pointUseCancelResponse", WrapperNamespace:="http://services.soap.valuecardservice.com", IsWrapped:=true)>  _
    Public Class pointUseCancelResponse
        
        ''' <summary>
        ''' Escaped return field, read by the proxy's pointUseCancel overload.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://services.soap.valuecardservice.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public [return] As DealResult
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal [return] As DealResult)
            MyBase.New
            Me.[return] = [return]
        End Sub
    End Class
    
    ''' <summary>
    ''' Request for sysInformation. Unlike the deal requests, it has no DealInfo and instead sends
    ''' four strings after accessKey. These are the same names the proxy's getBalance overload puts
    ''' on getBalanceRequest.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="sysInformation", WrapperNamespace:="http://services.soap.valuecardservice.com", IsWrapped:=true)>  _
    Public Class sysInformationRequest
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://services.soap.valuecardservice.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public accessKey As String
        
        ''' <summary>
        ''' termId is written second, straight after accessKey.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://services.soap.valuecardservice.com", Order:=1),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public termId As String
        
        ''' <summary>
        ''' cardNo and pinCode follow at Order 2 and 3. Each is a plain string element, and Nothing
        ''' becomes nil.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://services.soap.valuecardservice.com", Order:=2),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public cardNo As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://services.soap.valuecardservice.com", Order:=3),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public pinCode As String
        
        ''' <summary>
        ''' version is the last element of the body.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://services.soap.valuecardservice.com", Order:=4),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public version As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' The five string arguments line up with Order 0 to 4.
        ''' </summary>
        Public Sub New(ByVal accessKey As String, ByVal termId As String, ByVal cardNo As String, ByVal pinCode As String, ByVal version As String)
            MyBase.New
            Me.accessKey = accessKey
            Me.termId = termId
            Me.cardNo = cardNo
            Me.pinCode = pinCode
            Me.version = version
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply to sysInformation. It reuses DealResult, so callers read this result through the same
    ''' type as the deal operations.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="sysInformationResponse", WrapperNamespace:="http://services.soap.valuecardservice.com", IsWrapped:=true)>  _
    Public Class sysInformationResponse
        
        ''' <summary>
        ''' Escaped return field holding the sysInformation DealResult.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://services.soap.valuecardservice.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public [return] As DealResult
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal [return] As DealResult)
            MyBase.New
            Me.[return] = [return]
        End Sub
    End Class
    
    ''' <summary>
    ''' Proxy for the service. ClientBase owns one channel per instance and opens it on first use,
    ''' and every method here goes through MyBase.Channel. ClientBase is IDisposable, so close the
    ''' client after use; a channel that has faulted generally has to be aborted and the client
    ''' created again.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class DealServiceWithPointPortTypeClient
        Inherits System.ServiceModel.ClientBase(Of DealServiceWithPointPortType)
        Implements DealServiceWithPointPortType
        
        ''' <summary>
        ''' Reads the client endpoint for contract VDServiceAPI.DealServiceWithPointPortType from
        ''' the application's configuration. If no endpoint, or more than one, matches without a
        ''' name, ClientBase throws.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Picks a named client endpoint from configuration, which allows more than one endpoint to
        ''' be configured for the same contract.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Uses the named configuration but replaces its address with the given URI string.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Same as the string overload, but takes an EndpointAddress, which can also carry identity
        ''' and headers.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Builds the proxy entirely in code from a binding and address, without any configuration
        ''' entry.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Interface implementation hidden from IntelliSense by EditorBrowsableState.Advanced. It
        ''' sends the prepared request object through the channel and returns the whole response.
        ''' Nothing here catches errors, so faults and communication failures reach the caller as
        ''' exceptions.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function activate(ByVal request As activateRequest) As activateResponse Implements DealServiceWithPointPortType.activate
            Return MyBase.Channel.activate(request)
        End Function
        
        ''' <summary>
        ''' Convenience overload: copies the four arguments into a new activateRequest, sends it,
        ''' and returns only the DealResult from the reply.
        ''' </summary>
        Public Function activate(ByVal accessKey As String, ByVal dealInfo As DealInfo, ByVal volume As Integer, ByVal valueType As String) As DealResult
            Dim inValue As activateRequest = New activateRequest
            inValue.accessKey = accessKey
            inValue.dealInfo = dealInfo
            inValue.volume = volume
            inValue.valueType = valueType
            ' The cast to the interface makes the call dispatch through the interface member that
            ' takes one activateRequest. That member forwards to the channel, instead of resolving
            ' to this overload again.
            Dim retVal As activateResponse = CType(Me,DealServiceWithPointPortType).activate(inValue)
            ' Only the return member is handed back; the response wrapper object itself is
            ' discarded.
            Return retVal.[return]
        End Function
        
        ''' <summary>
        ''' Forwards a ready-made getBalanceRequest to the channel unchanged.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function getBalance(ByVal request As getBalanceRequest) As getBalanceResponse Implements DealServiceWithPointPortType.getBalance
            Return MyBase.Channel.getBalance(request)
        End Function
        
        ''' <summary>
        ''' Builds a getBalanceRequest from five strings, the same set that sysInformation sends. It
        ''' returns the DealResult from the reply.
        ''' </summary>
        Public Function getBalance(ByVal accessKey As String, ByVal termId As String, ByVal cardNo As String, ByVal pinCode As String, ByVal version As String) As DealResult
            Dim inValue As getBalanceRequest = New getBalanceRequest
            inValue.accessKey = accessKey
            inValue.termId = termId
            inValue.cardNo = cardNo
            inValue.pinCode = pinCode
            inValue.version = version
            ' Goes through the interface member for the same dispatch reason as activate.
            Dim retVal As getBalanceResponse = CType(Me,DealServiceWithPointPortType).getBalance(inValue)
            Return retVal.[return]
        End Function
        
        ''' <summary>
        ''' Passes a depositRequest straight to the channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function deposit(ByVal request As depositRequest) As depositResponse Implements DealServiceWithPointPortType.deposit
            Return MyBase.Channel.deposit(request)
        End Function
        
        ''' <summary>
        ''' Fills accessKey, dealInfo, volume and valueType, then returns the unwrapped DealResult.
        ''' volume is an Integer, so no Nothing value can be passed for it.
        ''' </summary>
        Public Function deposit(ByVal accessKey As String, ByVal dealInfo As DealInfo, ByVal volume As Integer, ByVal valueType As String) As DealResult
            Dim inValue As depositRequest = New depositRequest
            inValue.accessKey = accessKey
            inValue.dealInfo = dealInfo
            inValue.volume = volume
            inValue.valueType = valueType
            Dim retVal As depositResponse = CType(Me,DealServiceWithPointPortType).deposit(inValue)
            Return retVal.[return]
        End Function
        
        ''' <summary>
        ''' Sends a withdrawRequest through the channel without changing it.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function withdraw(ByVal request As withdrawRequest) As withdrawResponse Implements DealServiceWithPointPortType.withdraw
            Return MyBase.Channel.withdraw(request)
        End Function
        
        ''' <summary>
        ''' Same pattern as deposit but without valueType; three arguments fill the request.
        ''' </summary>
        Public Function withdraw(ByVal accessKey As String, ByVal dealInfo As DealInfo, ByVal volume As Integer) As DealResult
            Dim inValue As withdrawRequest = New withdrawRequest
            inValue.accessKey = accessKey
            inValue.dealInfo = dealInfo
            inValue.volume = volume
            Dim retVal As withdrawResponse = CType(Me,DealServiceWithPointPortType).withdraw(inValue)
            Return retVal.[return]
        End Function
        
        ''' <summary>
        ''' Hands a forceCancelRequest to the channel as it is.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function forceCancel(ByVal request As forceCancelRequest) As forceCancelResponse Implements DealServiceWithPointPortType.forceCancel
            Return MyBase.Channel.forceCancel(request)
        End Function
        
        ''' <summary>
        ''' Sets the key, deal info and the two canceled-request strings in Order sequence, then
        ''' returns the reply's DealResult.
        ''' </summary>
        Public Function forceCancel(ByVal accessKey As String, ByVal dealInfo As DealInfo, ByVal reqClassCanceled As String, ByVal reqIdCanceled As String) As DealResult
            Dim inValue As forceCancelRequest = New forceCancelRequest
            inValue.accessKey = accessKey
            inValue.dealInfo = dealInfo
            inValue.reqClassCanceled = reqClassCanceled
            inValue.reqIdCanceled = reqIdCanceled
            Dim retVal As forceCancelResponse = CType(Me,DealServiceWithPointPortType).forceCancel(inValue)
            Return retVal.[return]
        End Function
        
        ''' <summary>
        ''' Channel call for depositCancel with the caller's request object.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function depositCancel(ByVal request As depositCancelRequest) As depositCancelResponse Implements DealServiceWithPointPortType.depositCancel
            Return MyBase.Channel.depositCancel(request)
        End Function
        
        ''' <summary>
        ''' The only cancel overload here that takes valueType as a fifth argument. It mirrors the
        ''' five-member depositCancelRequest.
        ''' </summary>
        Public Function depositCancel(ByVal accessKey As String, ByVal dealInfo As DealInfo, ByVal dealNoCanceled As String, ByVal volumeCanceled As Integer, ByVal valueType As String) As DealResult
            Dim inValue As depositCancelRequest = New depositCancelRequest
            inValue.accessKey = accessKey
            inValue.dealInfo = dealInfo
            inValue.dealNoCanceled = dealNoCanceled
            inValue.volumeCanceled = volumeCanceled
            inValue.valueType = valueType
            Dim retVal As depositCancelResponse = CType(Me,DealServiceWithPointPortType).depositCancel(inValue)
            Return retVal.[return]
        End Function
        
        ''' <summary>
        ''' Channel call for withdrawCancel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function withdrawCancel(ByVal request As withdrawCancelRequest) As withdrawCancelResponse Implements DealServiceWithPointPortType.withdrawCancel
            Return MyBase.Channel.withdrawCancel(request)
        End Function
        
        ''' <summary>
        ''' Fills the four withdrawCancel fields and returns the DealResult; an error from the
        ''' channel ends the method before the return line runs.
        ''' </summary>
        Public Function withdrawCancel(ByVal accessKey As String, ByVal dealInfo As DealInfo, ByVal dealNoCanceled As String, ByVal volumeCanceled As Integer) As DealResult
            Dim inValue As withdrawCancelRequest = New withdrawCancelRequest
            inValue.accessKey = accessKey
            inValue.dealInfo = dealInfo
            inValue.dealNoCanceled = dealNoCanceled
            inValue.volumeCanceled = volumeCanceled
            Dim retVal As withdrawCancelResponse = CType(Me,DealServiceWithPointPortType).withdrawCancel(inValue)
            Return retVal.[return]
        End Function
        
        ''' <summary>
        ''' Channel call for sendback.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function sendback(ByVal request As sendbackRequest) As sendbackResponse Implements DealServiceWithPointPortType.sendback
            Return MyBase.Channel.sendback(request)
        End Function
        
        ''' <summary>
        ''' Same argument list as withdrawCancel; only the request type, and therefore the wrapper
        ''' and action, decide which operation the service runs.
        ''' </summary>
        Public Function sendback(ByVal accessKey As String, ByVal dealInfo As DealInfo, ByVal dealNoCanceled As String, ByVal volumeCanceled As Integer) As DealResult
            Dim inValue As sendbackRequest = New sendbackRequest
            inValue.accessKey = accessKey
            inValue.dealInfo = dealInfo
            inValue.dealNoCanceled = dealNoCanceled
            inValue.volumeCanceled = volumeCanceled
            Dim retVal As sendbackResponse = CType(Me,DealServiceWithPointPortType).sendback(inValue)
            Return retVal.[return]
        End Function
        
        ''' <summary>
        ''' Channel call for pointUse.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function pointUse(ByVal request As pointUseRequest) As pointUseResponse Implements DealServiceWithPointPortType.pointUse
            Return MyBase.Channel.pointUse(request)
        End Function
        
        ''' <summary>
        ''' Sets three fields; for example, volume 300 is sent as-is, and any range checking is left
        ''' to the service.
        ''' </summary>
        Public Function pointUse(ByVal accessKey As String, ByVal dealInfo As DealInfo, ByVal volume As Integer) As DealResult
            Dim inValue As pointUseRequest = New pointUseRequest
            inValue.accessKey = accessKey
            inValue.dealInfo = dealInfo
            inValue.volume = volume
            Dim retVal As pointUseResponse = CType(Me,DealServiceWithPointPortType).pointUse(inValue)
            Return retVal.[return]
        End Function
        
        ''' <summary>
        ''' Channel call for pointUseCancel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function pointUseCancel(ByVal request As pointUseCancelRequest) As pointUseCancelResponse Implements DealServiceWithPointPortType.pointUseCancel
            Return MyBase.Channel.pointUseCancel(request)
        End Function
        
        ''' <summary>
        ''' Fills dealNoCanceled and volumeCanceled next to the key and deal info, then unwraps the
        ''' reply.
        ''' </summary>
        Public Function pointUseCancel(ByVal accessKey As String, ByVal dealInfo As DealInfo, ByVal dealNoCanceled As String, ByVal volumeCanceled As Integer) As DealResult
            Dim inValue As pointUseCancelRequest = New pointUseCancelRequest
            inValue.accessKey = accessKey
            inValue.dealInfo = dealInfo
            inValue.dealNoCanceled = dealNoCanceled
            inValue.volumeCanceled = volumeCanceled
            Dim retVal As pointUseCancelResponse = CType(Me,DealServiceWithPointPortType).pointUseCancel(inValue)
            Return retVal.[return]
        End Function
        
        ''' <summary>
        ''' Channel call for sysInformation.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function sysInformation(ByVal request As sysInformationRequest) As sysInformationResponse Implements DealServiceWithPointPortType.sysInformation
            Return MyBase.Channel.sysInformation(request)
        End Function
        
        ''' <summary>
        ''' Builds the request from the same five strings as getBalance and returns the
        ''' sysInformation DealResult.
        ''' </summary>
        Public Function sysInformation(ByVal accessKey As String, ByVal termId As String, ByVal cardNo As String, ByVal pinCode As String, ByVal version As String) As DealResult
            Dim inValue As sysInformationRequest = New sysInformationRequest
            inValue.accessKey = accessKey
            inValue.termId = termId
            inValue.cardNo = cardNo
            inValue.pinCode = pinCode
            inValue.version = version
            Dim retVal As sysInformationResponse = CType(Me,DealServiceWithPointPortType).sysInformation(inValue)
            Return retVal.[return]
        End Function
    End Class
    
    ''' <summary>
    ''' Service contract shared by the proxy and the channel. ConfigurationName is the contract name
    ''' that client endpoints in configuration must reference for the configuration-based
    ''' constructors to find them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(Namespace:="http://services.soap.valuecardservice.com", ConfigurationName:="VDServiceAPI.DealServiceWithPointPortType")>  _
    Public Interface DealServiceWithPointPortType
        
        ''' <summary>
        ''' Action is sent as the SOAP action header that identifies the operation, and replies are
        ''' expected to carry ReplyAction. XmlSerializerFormat makes the XmlElementAttribute
        ''' settings on the message classes apply, and SupportFaults lets declared faults use the
        ''' same serializer.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:activate", ReplyAction:="urn:activateResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function activate(ByVal request As activateRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> activateResponse
        
        ''' <summary>
        ''' getBalance follows the same urn action pattern, with a Response suffix on the reply
        ''' action.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:getBalance", ReplyAction:="urn:getBalanceResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function getBalance(ByVal request As getBalanceRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> getBalanceResponse
        
        ''' <summary>
        ''' deposit uses the urn:deposit action. Changing an Action string makes the request target
        ''' a different operation name on the service side.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:deposit", ReplyAction:="urn:depositResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function deposit(ByVal request As depositRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> depositResponse
        
        ''' <summary>
        ''' withdraw operation with its matching request and response types.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:withdraw", ReplyAction:="urn:withdrawResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function withdraw(ByVal request As withdrawRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> withdrawResponse
        
        ''' <summary>
        ''' forceCancel operation; its request type is the one with the reqClassCanceled and
        ''' reqIdCanceled members.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:forceCancel", ReplyAction:="urn:forceCancelResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function forceCancel(ByVal request As forceCancelRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> forceCancelResponse
        
        ''' <summary>
        ''' depositCancel operation, using the five-member request.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:depositCancel", ReplyAction:="urn:depositCancelResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function depositCancel(ByVal request As depositCancelRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> depositCancelResponse
        
        ''' <summary>
        ''' withdrawCancel operation, sharing its request layout with sendback and pointUseCancel.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:withdrawCancel", ReplyAction:="urn:withdrawCancelResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function withdrawCancel(ByVal request As withdrawCancelRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> withdrawCancelResponse
        
        ''' <summary>
        ''' sendback operation; the urn:sendback action keeps it apart from withdrawCancel even
        ''' though the bodies have the same shape.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:sendback", ReplyAction:="urn:sendbackResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function sendback(ByVal request As sendbackRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> sendbackResponse
        
        ''' <summary>
        ''' pointUse operation, taking the three-member request.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:pointUse", ReplyAction:="urn:pointUseResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function pointUse(ByVal request As pointUseRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> pointUseResponse
        
        ''' <summary>
        ''' pointUseCancel operation with its own action and wrapper.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:pointUseCancel", ReplyAction:="urn:pointUseCancelResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function pointUseCancel(ByVal request As pointUseCancelRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> pointUseCancelResponse
        
        ''' <summary>
        ''' sysInformation operation, the last of the eleven, whose reply carries the same
        ''' DealResult type as the rest.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:sysInformation", ReplyAction:="urn:sysInformationResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function sysInformation(ByVal request As sysInformationRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> sysInformationResponse
    End Interface
    
End Namespace
