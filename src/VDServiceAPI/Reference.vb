' Defines the SOAP message shapes for four card operations: activate, getBalance, deposit and
' withdraw. Each operation has a request class and a response class, and XmlSerializer and
' message-contract attributes lay them out as XML. The activate, deposit and withdraw requests
' send an access key, a DealInfo block and a volume, and activate and deposit also send a
' valueType string. getBalance instead sends the terminal, card, PIN and version as separate
' fields. Every response wraps one DealResult, so results are read from one shared shape. Both
' data classes raise PropertyChanged on every set, and DealResult pairs most values with a
' Specified flag that controls whether the element is written and records whether it arrived.
Option Strict Off
Option Explicit On

Imports System
Imports System.Diagnostics
Imports System.ServiceModel
Imports System.Xml.Serialization

Namespace VDServiceAPI
    
    ''' <summary>
    ''' Groups the card, terminal and request identifiers that the activate, deposit and withdraw
    ''' requests embed as their dealInfo member. XmlType puts its child elements in the data-type
    ''' namespace, which differs from the namespace the message members use; changing either
    ''' namespace stops the XML from matching what the service expects. DebuggerStepThrough makes
    ''' the debugger step over these accessors, and DesignerCategory opens the class in code view
    ''' instead of a designer.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://dto.soap.valuecardservice.com/xsd")>  _
    Public Class DealInfo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Backing fields hold the raw values. The serializer reads and writes them only through
        ''' the public properties, so every value filled in during deserialization also raises
        ''' PropertyChanged.
        ''' </summary>
        Private cardNoField As String
        
        ''' <summary>
        ''' Kept as an ordinary string and written unchanged into its XML element; nothing in this
        ''' class transforms it.
        ''' </summary>
        Private pinCodeField As String
        
        Private receiptNoField As String
        
        Private reqIdField As String
        
        Private termIdField As String
        
        Private versionField As String
        
        ''' <summary>
        ''' With IsNullable, a Nothing value is written as an empty element marked xsi:nil instead
        ''' of being left out, so all six DealInfo elements always appear. Order fixes the element
        ''' sequence from 0 to 5. Once any member of a type uses Order, XmlSerializer requires Order
        ''' on every element member of that type.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=0)>  _
        Public Property cardNo() As String
            Get
                Return Me.cardNoField
            End Get
            Set
                Me.cardNoField = value
                ' The field is stored before the notification, so a handler that reads cardNo back
                ' sees the new value. The event fires even when the new value equals the old one,
                ' because the setter never compares them.
                Me.RaisePropertyChanged("cardNo")
            End Set
        End Property
        
        ''' <summary>
        ''' The Order numbers set the sequence of elements in the XML. For example, giving pinCode 0
        ''' and cardNo 1 would send pinCode first.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=1)>  _
        Public Property pinCode() As String
            Get
                Return Me.pinCodeField
            End Get
            Set
                Me.pinCodeField = value
                Me.RaisePropertyChanged("pinCode")
            End Set
        End Property
        
        ''' <summary>
        ''' DealResult has a receiptNo element of its own. The two are separate members of separate
        ''' types, and nothing here copies one into the other.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=2)>  _
        Public Property receiptNo() As String
            Get
                Return Me.receiptNoField
            End Get
            Set
                Me.receiptNoField = value
                Me.RaisePropertyChanged("receiptNo")
            End Set
        End Property
        
        ''' <summary>
        ''' Like every DealInfo string, reqId has no Specified flag: Nothing marks it as absent and
        ''' is sent as xsi:nil.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=3)>  _
        Public Property reqId() As String
            Get
                Return Me.reqIdField
            End Get
            Set
                Me.reqIdField = value
                Me.RaisePropertyChanged("reqId")
            End Set
        End Property
        
        ''' <summary>
        ''' getBalanceRequest sends termId as a separate body member instead of inside a DealInfo,
        ''' so the same value can appear in two different places depending on the operation.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=4)>  _
        Public Property termId() As String
            Get
                Return Me.termIdField
            End Get
            Set
                Me.termIdField = value
                Me.RaisePropertyChanged("termId")
            End Set
        End Property
        
        ''' <summary>
        ''' version is the last DealInfo element, at Order 5; getBalanceRequest also sends it last,
        ''' as its own member.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=5)>  _
        Public Property version() As String
            Get
                Return Me.versionField
            End Get
            Set
                Me.versionField = value
                Me.RaisePropertyChanged("version")
            End Set
        End Property
        
        ''' <summary>
        ''' Implementing INotifyPropertyChanged lets data binding watch these objects. Handlers
        ''' attached to the event stay referenced by this object for as long as it lives.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected so a derived class can raise notifications for its own properties. The name is
        ''' a plain string literal, so renaming a property without changing its literal makes
        ''' listeners receive the old name.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' RaiseEvent does nothing when no handler is attached, so setters can run safely
            ' before anyone subscribes. Each call allocates a new PropertyChangedEventArgs.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Holds the outcome shared by all four operations: balances by kind, amounts given, withdrawn,
    ''' deposited or cancelled, deposit limits, expiry dates, deal and receipt numbers, a result
    ''' code and an error message. It uses the same XmlType namespace and notification pattern as
    ''' DealInfo. Every response class carries exactly one DealResult, so result handling can be
    ''' written once for all operations.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://dto.soap.valuecardservice.com/xsd"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0")>  _
    Public Class DealResult
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Integer fields default to 0 and cannot hold Nothing, so each has a companion Boolean
        ''' that records separately whether the value is present.
        ''' </summary>
        Private balanceBasicField As Integer
        
        ''' <summary>
        ''' For a property X, XmlSerializer uses a Boolean XSpecified. When writing, it emits X only
        ''' if the flag is True; when reading, it sets the flag to True if the element was present.
        ''' A received balanceBasic of 0 with balanceBasicSpecified False therefore means the
        ''' element was absent, not that the balance is zero.
        ''' </summary>
        Private balanceBasicFieldSpecified As Boolean
        
        Private balanceBonusField As Integer
        
        Private balanceBonusFieldSpecified As Boolean
        
        Private balanceCouponField As Integer
        
        Private balanceCouponFieldSpecified As Boolean
        
        Private balancePointField As Integer
        
        Private balancePointFieldSpecified As Boolean
        
        Private balanceTotalField As Integer
        
        Private balanceTotalFieldSpecified As Boolean
        
        Private bonusGivenField As Integer
        
        Private bonusGivenFieldSpecified As Boolean
        
        Private bonusWithdrawField As Integer
        
        Private bonusWithdrawFieldSpecified As Boolean
        
        Private couponWithdrawField As Integer
        
        Private couponWithdrawFieldSpecified As Boolean
        
        ''' <summary>
        ''' String fields have no Specified flag, because Nothing already marks absence and
        ''' IsNullable turns it into an xsi:nil element.
        ''' </summary>
        Private dealNoField As String
        
        ''' <summary>
        ''' errorMessage and resultCode are stored side by side. This class does not link them or
        ''' give meaning to any code value.
        ''' </summary>
        Private errorMessageField As String
        
        ''' <summary>
        ''' The expiry dates are both Nullable(Of Date) and paired with a flag, which gives three
        ''' outgoing states. Flag False leaves the element out, flag True with Nothing writes
        ''' xsi:nil, and flag True with a date writes that date.
        ''' </summary>
        Private expireDateBasicField As System.Nullable(Of Date)
        
        Private expireDateBasicFieldSpecified As Boolean
        
        Private expireDateBonusField As System.Nullable(Of Date)
        
        Private expireDateBonusFieldSpecified As Boolean
        
        Private expireDateCouponField As System.Nullable(Of Date)
        
        Private expireDateCouponFieldSpecified As Boolean
        
        Private expireDatePointField As System.Nullable(Of Date)
        
        Private expireDatePointFieldSpecified As Boolean
        
        Private pointDepositMaxField As Integer
        
        Private pointDepositMaxFieldSpecified As Boolean
        
        Private pointGivenField As Integer
        
        Private pointGivenFieldSpecified As Boolean
        
        Private pointWithdrawField As Integer
        
        Private pointWithdrawFieldSpecified As Boolean
        
        Private receiptNoField As String
        
        Private resultCodeField As Integer
        
        Private resultCodeFieldSpecified As Boolean
        
        ''' <summary>
        ''' Decimal rather than Integer, so sequence numbers above Integer.MaxValue (2147483647)
        ''' still fit. It uses the same nullable-plus-flag scheme as the dates.
        ''' </summary>
        Private seqNoField As System.Nullable(Of Decimal)
        
        Private seqNoFieldSpecified As Boolean
        
        Private valueDepositField As Integer
        
        Private valueDepositFieldSpecified As Boolean
        
        Private valueDepositCancelField As Integer
        
        Private valueDepositCancelFieldSpecified As Boolean
        
        Private valueDepositMaxField As Integer
        
        Private valueDepositMaxFieldSpecified As Boolean
        
        Private valueSendBackField As Integer
        
        Private valueSendBackFieldSpecified As Boolean
        
        Private valueWithdrawField As Integer
        
        Private valueWithdrawFieldSpecified As Boolean
        
        Private valueWithdrawCancelField As Integer
        
        Private valueWithdrawCancelFieldSpecified As Boolean
        
        ''' <summary>
        ''' The Order values 0 to 25 follow the alphabetical order of the element names, from
        ''' balanceBasic to valueWithdrawCancel. A new element in the middle would mean renumbering
        ''' every element after it.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property balanceBasic() As Integer
            Get
                Return Me.balanceBasicField
            End Get
            Set
                Me.balanceBasicField = value
                ' Setting balanceBasic leaves balanceBasicSpecified unchanged. Code that builds a
                ' DealResult to send must set both; for example, balanceBasic = 500 with the flag
                ' still False writes no balanceBasic element.
                Me.RaisePropertyChanged("balanceBasic")
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps the flag itself out of the XML; it only controls whether balanceBasic is
        ''' written.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property balanceBasicSpecified() As Boolean
            Get
                Return Me.balanceBasicFieldSpecified
            End Get
            Set
                Me.balanceBasicFieldSpecified = value
                ' Flag changes raise their own notification under the Specified name, so a
                ' listener that watches only balanceBasic is not told when the value becomes
                ' present or absent.
                Me.RaisePropertyChanged("balanceBasicSpecified")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property balanceBonus() As Integer
            Get
                Return Me.balanceBonusField
            End Get
            Set
                Me.balanceBonusField = value
                Me.RaisePropertyChanged("balanceBonus")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property balanceBonusSpecified() As Boolean
            Get
                Return Me.balanceBonusFieldSpecified
            End Get
            Set
                Me.balanceBonusFieldSpecified = value
                Me.RaisePropertyChanged("balanceBonusSpecified")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property balanceCoupon() As Integer
            Get
                Return Me.balanceCouponField
            End Get
            Set
                Me.balanceCouponField = value
                Me.RaisePropertyChanged("balanceCoupon")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property balanceCouponSpecified() As Boolean
            Get
                Return Me.balanceCouponFieldSpecified
            End Get
            Set
                Me.balanceCouponFieldSpecified = value
                Me.RaisePropertyChanged("balanceCouponSpecified")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property balancePoint() As Integer
            Get
                Return Me.balancePointField
            End Get
            Set
                Me.balancePointField = value
                Me.RaisePropertyChanged("balancePoint")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property balancePointSpecified() As Boolean
            Get
                Return Me.balancePointFieldSpecified
            End Get
            Set
                Me.balancePointFieldSpecified = value
                Me.RaisePropertyChanged("balancePointSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' balanceTotal arrives as its own element. Nothing here computes it from the four other
        ''' balances or checks that they add up.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property balanceTotal() As Integer
            Get
                Return Me.balanceTotalField
            End Get
            Set
                Me.balanceTotalField = value
                Me.RaisePropertyChanged("balanceTotal")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property balanceTotalSpecified() As Boolean
            Get
                Return Me.balanceTotalFieldSpecified
            End Get
            Set
                Me.balanceTotalFieldSpecified = value
                Me.RaisePropertyChanged("balanceTotalSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' The given and withdraw amounts (bonusGiven, bonusWithdraw, couponWithdraw, and later
        ''' pointGiven and pointWithdraw) follow the same Integer-plus-flag pattern as the balances,
        ''' so each needs its flag checked before use.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property bonusGiven() As Integer
            Get
                Return Me.bonusGivenField
            End Get
            Set
                Me.bonusGivenField = value
                Me.RaisePropertyChanged("bonusGiven")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property bonusGivenSpecified() As Boolean
            Get
                Return Me.bonusGivenFieldSpecified
            End Get
            Set
                Me.bonusGivenFieldSpecified = value
                Me.RaisePropertyChanged("bonusGivenSpecified")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property bonusWithdraw() As Integer
            Get
                Return Me.bonusWithdrawField
            End Get
            Set
                Me.bonusWithdrawField = value
                Me.RaisePropertyChanged("bonusWithdraw")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property bonusWithdrawSpecified() As Boolean
            Get
                Return Me.bonusWithdrawFieldSpecified
            End Get
            Set
                Me.bonusWithdrawFieldSpecified = value
                Me.RaisePropertyChanged("bonusWithdrawSpecified")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property couponWithdraw() As Integer
            Get
                Return Me.couponWithdrawField
            End Get
            Set
                Me.couponWithdrawField = value
                Me.RaisePropertyChanged("couponWithdraw")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property couponWithdrawSpecified() As Boolean
            Get
                Return Me.couponWithdrawFieldSpecified
            End Get
            Set
                Me.couponWithdrawFieldSpecified = value
                Me.RaisePropertyChanged("couponWithdrawSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' dealNo has IsNullable but no flag, unlike the Integer members around it. An absent
        ''' dealNo and an xsi:nil dealNo both leave it as Nothing after deserialization.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=8)>  _
        Public Property dealNo() As String
            Get
                Return Me.dealNoField
            End Get
            Set
                Me.dealNoField = value
                Me.RaisePropertyChanged("dealNo")
            End Set
        End Property
        
        ''' <summary>
        ''' errorMessage comes back as Nothing both when the service omits it and when it sends nil.
        ''' Test for Nothing before using the text.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=9)>  _
        Public Property errorMessage() As String
            Get
                Return Me.errorMessageField
            End Get
            Set
                Me.errorMessageField = value
                Me.RaisePropertyChanged("errorMessage")
            End Set
        End Property
        
        ''' <summary>
        ''' IsNullable lets this Nullable(Of Date) accept xsi:nil. A nil element sets it to Nothing
        ''' while still setting expireDateBasicSpecified to True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=10)>  _
        Public Property expireDateBasic() As System.Nullable(Of Date)
            Get
                Return Me.expireDateBasicField
            End Get
            Set
                Me.expireDateBasicField = value
                Me.RaisePropertyChanged("expireDateBasic")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property expireDateBasicSpecified() As Boolean
            Get
                Return Me.expireDateBasicFieldSpecified
            End Get
            Set
                Me.expireDateBasicFieldSpecified = value
                Me.RaisePropertyChanged("expireDateBasicSpecified")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=11)>  _
        Public Property expireDateBonus() As System.Nullable(Of Date)
            Get
                Return Me.expireDateBonusField
            End Get
            Set
                Me.expireDateBonusField = value
                Me.RaisePropertyChanged("expireDateBonus")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property expireDateBonusSpecified() As Boolean
            Get
                Return Me.expireDateBonusFieldSpecified
            End Get
            Set
                Me.expireDateBonusFieldSpecified = value
                Me.RaisePropertyChanged("expireDateBonusSpecified")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=12)>  _
        Public Property expireDateCoupon() As System.Nullable(Of Date)
            Get
                Return Me.expireDateCouponField
            End Get
            Set
                Me.expireDateCouponField = value
                Me.RaisePropertyChanged("expireDateCoupon")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property expireDateCouponSpecified() As Boolean
            Get
                Return Me.expireDateCouponFieldSpecified
            End Get
            Set
                Me.expireDateCouponFieldSpecified = value
                Me.RaisePropertyChanged("expireDateCouponSpecified")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=13)>  _
        Public Property expireDatePoint() As System.Nullable(Of Date)
            Get
                Return Me.expireDatePointField
            End Get
            Set
                Me.expireDatePointField = value
                Me.RaisePropertyChanged("expireDatePoint")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property expireDatePointSpecified() As Boolean
            Get
                Return Me.expireDatePointFieldSpecified
            End Get
            Set
                Me.expireDatePointFieldSpecified = value
                Me.RaisePropertyChanged("expireDatePointSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' A response that omits pointDepositMax leaves it at 0 with pointDepositMaxSpecified
        ''' False. Read together, the two tell an absent limit apart from a limit of 0.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=14)>  _
        Public Property pointDepositMax() As Integer
            Get
                Return Me.pointDepositMaxField
            End Get
            Set
                Me.pointDepositMaxField = value
                Me.RaisePropertyChanged("pointDepositMax")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property pointDepositMaxSpecified() As Boolean
            Get
                Return Me.pointDepositMaxFieldSpecified
            End Get
            Set
                Me.pointDepositMaxFieldSpecified = value
                Me.RaisePropertyChanged("pointDepositMaxSpecified")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=15)>  _
        Public Property pointGiven() As Integer
            Get
                Return Me.pointGivenField
            End Get
            Set
                Me.pointGivenField = value
                Me.RaisePropertyChanged("pointGiven")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property pointGivenSpecified() As Boolean
            Get
                Return Me.pointGivenFieldSpecified
            End Get
            Set
                Me.pointGivenFieldSpecified = value
                Me.RaisePropertyChanged("pointGivenSpecified")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=16)>  _
        Public Property pointWithdraw() As Integer
            Get
                Return Me.pointWithdrawField
            End Get
            Set
                Me.pointWithdrawField = value
                Me.RaisePropertyChanged("pointWithdraw")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property pointWithdrawSpecified() As Boolean
            Get
                Return Me.pointWithdrawFieldSpecified
            End Get
            Set
                Me.pointWithdrawFieldSpecified = value
                Me.RaisePropertyChanged("pointWithdrawSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' receiptNo sits at Order 17, between the point and result members, because elements are
        ''' ordered by name rather than grouped with dealNo.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=17)>  _
        Public Property receiptNo() As String
            Get
                Return Me.receiptNoField
            End Get
            Set
                Me.receiptNoField = value
                Me.RaisePropertyChanged("receiptNo")
            End Set
        End Property
        
        ''' <summary>
        ''' A response with no resultCode element deserializes to 0 with resultCodeSpecified False.
        ''' Code that branches on the code should check the flag first so that an absent code is not
        ''' taken as 0.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=18)>  _
        Public Property resultCode() As Integer
            Get
                Return Me.resultCodeField
            End Get
            Set
                Me.resultCodeField = value
                Me.RaisePropertyChanged("resultCode")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property resultCodeSpecified() As Boolean
            Get
                Return Me.resultCodeFieldSpecified
            End Get
            Set
                Me.resultCodeFieldSpecified = value
                Me.RaisePropertyChanged("resultCodeSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' IsNullable plus the flag lets a received seqNo be absent (flag False), nil (flag True
        ''' and Nothing) or a number.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=19)>  _
        Public Property seqNo() As System.Nullable(Of Decimal)
            Get
                Return Me.seqNoField
            End Get
            Set
                Me.seqNoField = value
                Me.RaisePropertyChanged("seqNo")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property seqNoSpecified() As Boolean
            Get
                Return Me.seqNoFieldSpecified
            End Get
            Set
                Me.seqNoFieldSpecified = value
                Me.RaisePropertyChanged("seqNoSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' The value members from valueDeposit to valueWithdrawCancel follow the same
        ''' Integer-plus-flag pattern. Any of them may be absent even when others in the same
        ''' response are present.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=20)>  _
        Public Property valueDeposit() As Integer
            Get
                Return Me.valueDepositField
            End Get
            Set
                Me.valueDepositField = value
                Me.RaisePropertyChanged("valueDeposit")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property valueDepositSpecified() As Boolean
            Get
                Return Me.valueDepositFieldSpecified
            End Get
            Set
                Me.valueDepositFieldSpecified = value
                Me.RaisePropertyChanged("valueDepositSpecified")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=21)>  _
        Public Property valueDepositCancel() As Integer
            Get
                Return Me.valueDepositCancelField
            End Get
            Set
                Me.valueDepositCancelField = value
                Me.RaisePropertyChanged("valueDepositCancel")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property valueDepositCancelSpecified() As Boolean
            Get
                Return Me.valueDepositCancelFieldSpecified
            End Get
            Set
                Me.valueDepositCancelFieldSpecified = value
                Me.RaisePropertyChanged("valueDepositCancelSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' valueDepositMax is received like the other Integer members. No deposit volume sent by
        ''' this code is compared against it.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=22)>  _
        Public Property valueDepositMax() As Integer
            Get
                Return Me.valueDepositMaxField
            End Get
            Set
                Me.valueDepositMaxField = value
                Me.RaisePropertyChanged("valueDepositMax")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property valueDepositMaxSpecified() As Boolean
            Get
                Return Me.valueDepositMaxFieldSpecified
            End Get
            Set
                Me.valueDepositMaxFieldSpecified = value
                Me.RaisePropertyChanged("valueDepositMaxSpecified")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=23)>  _
        Public Property valueSendBack() As Integer
            Get
                Return Me.valueSendBackField
            End Get
            Set
                Me.valueSendBackField = value
                Me.RaisePropertyChanged("valueSendBack")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property valueSendBackSpecified() As Boolean
            Get
                Return Me.valueSendBackFieldSpecified
            End Get
            Set
                Me.valueSendBackFieldSpecified = value
                Me.RaisePropertyChanged("valueSendBackSpecified")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=24)>  _
        Public Property valueWithdraw() As Integer
            Get
                Return Me.valueWithdrawField
            End Get
            Set
                Me.valueWithdrawField = value
                Me.RaisePropertyChanged("valueWithdraw")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property valueWithdrawSpecified() As Boolean
            Get
                Return Me.valueWithdrawFieldSpecified
            End Get
            Set
                Me.valueWithdrawFieldSpecified = value
                Me.RaisePropertyChanged("valueWithdrawSpecified")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=25)>  _
        Public Property valueWithdrawCancel() As Integer
            Get
                Return Me.valueWithdrawCancelField
            End Get
            Set
                Me.valueWithdrawCancelField = value
                Me.RaisePropertyChanged("valueWithdrawCancel")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property valueWithdrawCancelSpecified() As Boolean
            Get
                Return Me.valueWithdrawCancelFieldSpecified
            End Get
            Set
                Me.valueWithdrawCancelFieldSpecified = value
                Me.RaisePropertyChanged("valueWithdrawCancelSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' DealResult declares its own event and raiser instead of sharing DealInfo's. A change to
        ''' how notifications work must be made in both classes.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Runs on every setter call, including each value set while a response is being
            ' deserialized.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Message contract for activate. IsWrapped with WrapperName places the four body members
    ''' inside one activate element in the service namespace, in Order 0 to 3. EditorBrowsable
    ''' Advanced hides the class from default IntelliSense listings.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="activate", WrapperNamespace:="http://services.soap.valuecardservice.com", IsWrapped:=true),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class activateRequest
        
        ''' <summary>
        ''' accessKey comes first in every request class and is sent exactly as given; a Nothing key
        ''' goes out as xsi:nil.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://services.soap.valuecardservice.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public accessKey As String
        
        ''' <summary>
        ''' Because of IsNullable, a Nothing dealInfo is written as an xsi:nil element rather than
        ''' left out.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://services.soap.valuecardservice.com", Order:=1),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public dealInfo As DealInfo
        
        ''' <summary>
        ''' volume has no IsNullable and no Specified flag, so it is always written; if it is never
        ''' set, it is sent as 0.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://services.soap.valuecardservice.com", Order:=2)>  _
        Public volume As Integer
        
        ''' <summary>
        ''' valueType is a free string. This class does not limit which values may be sent.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://services.soap.valuecardservice.com", Order:=3),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public valueType As String
        
        ''' <summary>
        ''' The parameterless constructor lets the serializer create an empty instance and fill the
        ''' public fields afterwards. Reference fields start as Nothing and volume starts at 0.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Parameter order matches body Order 0 to 3, so positional calls read in the same sequence
        ''' as the XML. Any argument may be Nothing and is sent as nil.
        ''' </summary>
        Public Sub New(ByVal accessKey As String, ByVal dealInfo As DealInfo, ByVal volume As Integer, ByVal valueType As String)
            MyBase.New
            ' Me is needed because each parameter has the same name as the field it fills. Without
            ' it, the parameter would be assigned to itself and the field would stay Nothing.
            Me.accessKey = accessKey
            Me.dealInfo = dealInfo
            Me.volume = volume
            Me.valueType = valueType
        End Sub
    End Class
    
    ''' <summary>
    ''' The activate reply: one return member carries the DealResult inside an activateResponse
    ''' wrapper element.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="activateResponse", WrapperNamespace:="http://services.soap.valuecardservice.com", IsWrapped:=true),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class activateResponse
        
        ''' <summary>
        ''' Brackets are needed because Return is a Visual Basic keyword; the XML element is still
        ''' named return.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://services.soap.valuecardservice.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public [return] As DealResult
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal [return] As DealResult)
            MyBase.New
            ' No brackets are needed after Me., because a keyword that follows a member-access dot
            ' is read as a name.
            Me.return = [return]
        End Sub
    End Class
    
    ''' <summary>
    ''' getBalance sends no DealInfo and no volume. It sends termId, cardNo, pinCode and version as
    ''' separate body members, which are four of the six values DealInfo groups for the other
    ''' operations; reqId and receiptNo are not sent.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="getBalance", WrapperNamespace:="http://services.soap.valuecardservice.com", IsWrapped:=true),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class getBalanceRequest
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://services.soap.valuecardservice.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public accessKey As String
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://services.soap.valuecardservice.com", Order:=1),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public termId As String
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://services.soap.valuecardservice.com", Order:=2),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public cardNo As String
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://services.soap.valuecardservice.com", Order:=3),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public pinCode As String
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://services.soap.valuecardservice.com", Order:=4),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public version As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Parameter order follows body Order 0 to 4. Here termId comes before cardNo, while
        ''' DealInfo puts cardNo first, so argument lists copied between the two shapes would swap
        ''' those values.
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
    ''' The getBalance reply has the same single-member shape as activateResponse, so getBalance
    ''' results are read from the same DealResult fields.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="getBalanceResponse", WrapperNamespace:="http://services.soap.valuecardservice.com", IsWrapped:=true),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class getBalanceResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://services.soap.valuecardservice.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public [return] As DealResult
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal [return] As DealResult)
            MyBase.New
            Me.return = [return]
        End Sub
    End Class
    
    ''' <summary>
    ''' depositRequest has the same four members and order as activateRequest, under the deposit
    ''' wrapper name. They are separate types, so a change to one does not reach the other.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="deposit", WrapperNamespace:="http://services.soap.valuecardservice.com", IsWrapped:=true),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class depositRequest
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://services.soap.valuecardservice.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public accessKey As String
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://services.soap.valuecardservice.com", Order:=1),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public dealInfo As DealInfo
        
        ''' <summary>
        ''' Any Integer is accepted here, including zero or a negative number, and sent as given.
        ''' Amounts are whole numbers within Integer range.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://services.soap.valuecardservice.com", Order:=2)>  _
        Public volume As Integer
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://services.soap.valuecardservice.com", Order:=3),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public valueType As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Like the activate constructor, this one stores its arguments in body order without
        ''' checking them; for example, volume = 0 with valueType Nothing still builds a complete
        ''' message.
        ''' </summary>
        Public Sub New(ByVal accessKey As String, ByVal dealInfo As DealInfo, ByVal volume As Integer, ByVal valueType As String)
            MyBase.New
            Me.accessKey = accessKey
            Me.dealInfo = dealInfo
            Me.volume = volume
            Me.valueType = valueType
        End Sub
    End Class
    
    ''' <summary>
    ''' The deposit reply, read through the same DealResult fields as every other operation.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="depositResponse", WrapperNamespace:="http://services.soap.valuecardservice.com", IsWrapped:=true),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class depositResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://services.soap.valuecardservice.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public [return] As DealResult
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal [return] As DealResult)
            MyBase.New
            Me.return = [return]
        End Sub
    End Class
    
    ''' <summary>
    ''' withdraw sends only accessKey, dealInfo and volume. Unlike activate and deposit it has no
    ''' valueType member, so its wrapper holds three elements in Order 0 to 2.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="withdraw", WrapperNamespace:="http://services.soap.valuecardservice.com", IsWrapped:=true),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class withdrawRequest
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://services.soap.valuecardservice.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public accessKey As String
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://services.soap.valuecardservice.com", Order:=1),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public dealInfo As DealInfo
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://services.soap.valuecardservice.com", Order:=2)>  _
        Public volume As Integer
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Takes three arguments, unlike the four taken by the activate and deposit constructors,
        ''' because withdrawRequest has no valueType field.
        ''' </summary>
        Public Sub New(ByVal accessKey As String, ByVal dealInfo As DealInfo, ByVal volume As Integer)
            MyBase.New
            Me.accessKey = accessKey
            Me.dealInfo = dealInfo
            Me.volume = volume
        End Sub
    End Class
    
    ''' <summary>
    ''' The withdraw reply, again one DealResult in the return member.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="withdrawResponse", WrapperNamespace:="http://services.soap.valuecardservice.com", IsWrapped:=true),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Class withdrawResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://services.soap.valuecardservice.com", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public [return] As DealResult
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Stores the given DealResult as is. Nothing is allowed and is written as an xsi:nil
        ''' return element.
        ''' </summary>
        Public Sub New(ByVal [return] As DealResult)
            MyBase.New
            Me.return = [return]
        End Sub
    End Class
End Namespace
