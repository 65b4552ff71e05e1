' Plain data classes that carry sales orders, order items, tickets, contacts and confirmations to
' and from an XML web service through XmlSerializer. Each class keeps its values in private fields
' behind get/set properties, and no member validates, copies or computes anything, so every wire
' rule comes from the serialization attributes. An Order holds a Contact and a tree of OrderItem
' objects; ticket lines nest TicketItem records; contacts hold addresses plus customer,
' termination and blocking details. Most optional value-type members are paired with a Boolean
' XxxSpecified flag that must be True for the value to be sent. Property names are also the XML
' element names, so renaming a property changes the wire format.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace GDTACommon

    ''' <summary>
    ''' Confirmation for one order item, carried inside OrderConfirmation.OrderItemConfirmations,
    ''' whose declared element type is the base AbstractOrderItemConfirmation. The XmlType namespace
    ''' puts this type and its member elements in the sales schema namespace. DebuggerStepThrough
    ''' makes step-into pass over these accessors. SerializableAttribute also allows runtime
    ''' serialization. DesignerCategory("code") keeps the designer from treating the class as a
    ''' component.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/sales")>  _
    Public Class OrderItemConfirmation
        Inherits AbstractOrderItemConfirmation

        ''' <summary>
        ''' String backing fields stay Nothing until they are set or read from XML. A Nothing string
        ''' is left out of the output rather than sent as an empty element.
        ''' </summary>
        Private reservationNumberField As String

        Private orderItemIDField As String

        Private contactIDField As String

        ''' <summary>
        ''' Stays Nothing when the received XML has no OrderError element, so any reader has to
        ''' check it for Nothing before using it.
        ''' </summary>
        Private orderErrorField As OrderError

        Public Property ReservationNumber() As String
            Get
                Return Me.reservationNumberField
            End Get
            Set
                Me.reservationNumberField = value
            End Set
        End Property

        Public Property OrderItemID() As String
            Get
                Return Me.orderItemIDField
            End Get
            Set
                Me.orderItemIDField = value
            End Set
        End Property

        Public Property ContactID() As String
            Get
                Return Me.contactIDField
            End Get
            Set
                Me.contactIDField = value
            End Set
        End Property

        ''' <summary>
        ''' The property has the same name as its type, and that name is also the element name the
        ''' serializer reads and writes.
        ''' </summary>
        Public Property OrderError() As OrderError
            Get
                Return Me.orderErrorField
            End Get
            Set
                Me.orderErrorField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Groups an order ID and a transaction contact ID with one confirmation entry per order item.
    ''' All three members are reference types, so each is simply omitted when Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/sales")>  _
    Public Class OrderConfirmation

        ''' <summary>
        ''' Declared with the abstract base type, so each slot must hold an instance of a concrete
        ''' subclass such as OrderItemConfirmation.
        ''' </summary>
        Private orderItemConfirmationsField() As AbstractOrderItemConfirmation

        Private orderIDField As String

        Private transactionContactIDField As String

        ''' <summary>
        ''' Each entry is written as an OrderItemConfirmation element inside an
        ''' OrderItemConfirmations wrapper. A Nothing array omits the wrapper, while an empty array
        ''' writes an empty wrapper. IsNullable:=false means an entry is never emitted as an xsi:nil
        ''' item.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("OrderItemConfirmation", IsNullable:=false)>  _
        Public Property OrderItemConfirmations() As AbstractOrderItemConfirmation()
            Get
                Return Me.orderItemConfirmationsField
            End Get
            Set
                Me.orderItemConfirmationsField = value
            End Set
        End Property

        Public Property OrderID() As String
            Get
                Return Me.orderIDField
            End Get
            Set
                Me.orderIDField = value
            End Set
        End Property

        Public Property TransactionContactID() As String
            Get
                Return Me.transactionContactIDField
            End Get
            Set
                Me.transactionContactIDField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' One ticket within a TicketOrderItem, carrying its identifications, the holder contact, free
    ''' attributes and a history of state changes. Members are serialized in the sales namespace
    ''' unless an item namespace overrides it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/sales")>  _
    Public Class TicketItem

        Private idField As String

        Private identificationsField() As Identification

        ''' <summary>
        ''' A plain Boolean with no Specified flag, so it is always written, including False on an
        ''' object that was never filled in.
        ''' </summary>
        Private isBookingWithoutDatacarrierField As Boolean

        Private permissionSerialNumberField As String

        ''' <summary>
        ''' Typed as the abstract Contact, so a GroupContact, B2BContact or B2CContact instance has
        ''' to be assigned. The XmlInclude list on Contact lets the serializer write and read the
        ''' xsi:type that tells these apart.
        ''' </summary>
        Private contactField As Contact

        Private attributesField() As Attribute

        Private orderStateHistoriesField() As OrderStateHistory

        Public Property Id() As String
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property

        ''' <summary>
        ''' The wrapper element stays in the sales namespace, while each Identification item is
        ''' qualified with the common schema namespace. Both namespaces must match what the service
        ''' sends, or the items are not recognised when the XML is read.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common", IsNullable:=false)>  _
        Public Property Identifications() As Identification()
            Get
                Return Me.identificationsField
            End Get
            Set
                Me.identificationsField = value
            End Set
        End Property

        Public Property IsBookingWithoutDatacarrier() As Boolean
            Get
                Return Me.isBookingWithoutDatacarrierField
            End Get
            Set
                Me.isBookingWithoutDatacarrierField = value
            End Set
        End Property

        Public Property PermissionSerialNumber() As String
            Get
                Return Me.permissionSerialNumberField
            End Get
            Set
                Me.permissionSerialNumberField = value
            End Set
        End Property

        Public Property Contact() As Contact
            Get
                Return Me.contactField
            End Get
            Set
                Me.contactField = value
            End Set
        End Property

        ''' <summary>
        ''' Same namespace split as Identifications: the Attributes wrapper is sales-qualified and
        ''' each Attribute item is common-qualified. Duplicates and array order pass through
        ''' unchanged.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common", IsNullable:=false)>  _
        Public Property Attributes() As Attribute()
            Get
                Return Me.attributesField
            End Get
            Set
                Me.attributesField = value
            End Set
        End Property

        ''' <summary>
        ''' History entries are written in array order; the serializer neither sorts them by
        ''' ChangedAt nor removes duplicates.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>  _
        Public Property OrderStateHistories() As OrderStateHistory()
            Get
                Return Me.orderStateHistoriesField
            End Get
            Set
                Me.orderStateHistoriesField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Abstract base shared by every contact kind. The XmlInclude attributes register GroupContact,
    ''' B2BContact and B2CContact, so any Contact-typed member can be serialized and deserialized
    ''' polymorphically via xsi:type. A new subclass must be added to this list, or the serializer
    ''' throws an InvalidOperationException because the type was not expected. B2BContact is listed
    ''' even though it derives from GroupContact, so it is reachable straight from Contact-typed
    ''' members.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(GroupContact)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(B2BContact)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(B2CContact)),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/contact")>  _
    Public MustInherit Class Contact

        ''' <summary>
        ''' Fields from here to blockingInfoField are inherited by all three subclasses and are
        ''' written before the subclass's own elements.
        ''' </summary>
        Private idField As String

        Private externalContactIdField As String

        Private abbreviationField As String

        Private salutationField As String

        Private phoneField As String

        Private mobilePhoneField As String

        Private faxField As String

        Private emailField As String

        Private webSiteField As String

        Private addressesField() As Address

        Private attributesField() As ContactAttribute

        Private customerInfoField As CustomerInfo

        Private terminationInfoField As TerminationInfo

        ''' <summary>
        ''' Sent only when deletedFieldSpecified is True. A contact read from XML with no Deleted
        ''' element has both fields False, so False with the flag False means the value was not
        ''' given, not "not deleted".
        ''' </summary>
        Private deletedField As Boolean

        Private deletedFieldSpecified As Boolean

        Private blockingInfoField As BlockingInfo

        Public Property Id() As String
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property

        ''' <summary>
        ''' The lower-case property name becomes the element name externalContactId. Renaming the
        ''' property to match the others would change the element the serializer reads and writes.
        ''' </summary>
        Public Property externalContactId() As String
            Get
                Return Me.externalContactIdField
            End Get
            Set
                Me.externalContactIdField = value
            End Set
        End Property

        Public Property Abbreviation() As String
            Get
                Return Me.abbreviationField
            End Get
            Set
                Me.abbreviationField = value
            End Set
        End Property

        Public Property Salutation() As String
            Get
                Return Me.salutationField
            End Get
            Set
                Me.salutationField = value
            End Set
        End Property

        Public Property Phone() As String
            Get
                Return Me.phoneField
            End Get
            Set
                Me.phoneField = value
            End Set
        End Property

        Public Property MobilePhone() As String
            Get
                Return Me.mobilePhoneField
            End Get
            Set
                Me.mobilePhoneField = value
            End Set
        End Property

        Public Property Fax() As String
            Get
                Return Me.faxField
            End Get
            Set
                Me.faxField = value
            End Set
        End Property

        Public Property Email() As String
            Get
                Return Me.emailField
            End Get
            Set
                Me.emailField = value
            End Set
        End Property

        ''' <summary>
        ''' Serialized with the anyURI schema type but held as an ordinary String; this class does
        ''' not check the format.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="anyURI")>  _
        Public Property WebSite() As String
            Get
                Return Me.webSiteField
            End Get
            Set
                Me.webSiteField = value
            End Set
        End Property

        ''' <summary>
        ''' Each address is written as an Address item element in array order. Address.Position is a
        ''' separate stored number, and nothing here keeps it in step with the array index.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>  _
        Public Property Addresses() As Address()
            Get
                Return Me.addressesField
            End Get
            Set
                Me.addressesField = value
            End Set
        End Property

        ''' <summary>
        ''' Items are ContactAttribute key/value pairs in the contact namespace. Orders and tickets
        ''' instead use the common-namespace Attribute type.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>  _
        Public Property Attributes() As ContactAttribute()
            Get
                Return Me.attributesField
            End Get
            Set
                Me.attributesField = value
            End Set
        End Property

        ''' <summary>
        ''' Reference members such as this one need no Specified flag, because a Nothing reference
        ''' is simply omitted. CustomerInfo, TerminationInfo and BlockingInfo are all optional in
        ''' that way.
        ''' </summary>
        Public Property CustomerInfo() As CustomerInfo
            Get
                Return Me.customerInfoField
            End Get
            Set
                Me.customerInfoField = value
            End Set
        End Property

        Public Property TerminationInfo() As TerminationInfo
            Get
                Return Me.terminationInfoField
            End Get
            Set
                Me.terminationInfoField = value
            End Set
        End Property

        Public Property Deleted() As Boolean
            Get
                Return Me.deletedField
            End Get
            Set
                Me.deletedField = value
            End Set
        End Property

        ''' <summary>
        ''' XmlIgnore keeps the flag itself out of the XML. The serializer reads it to decide
        ''' whether to write Deleted and sets it to True when a Deleted element arrives. Example:
        ''' Deleted = True with DeletedSpecified still False sends no Deleted element at all.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property DeletedSpecified() As Boolean
            Get
                Return Me.deletedFieldSpecified
            End Get
            Set
                Me.deletedFieldSpecified = value
            End Set
        End Property

        Public Property BlockingInfo() As BlockingInfo
            Get
                Return Me.blockingInfoField
            End Get
            Set
                Me.blockingInfoField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' One postal address of a contact: up to four free text lines, city, postal code, an optional
    ''' country and a region name. Its members live in the contact namespace.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/contact")>  _
    Public Class Address

        ''' <summary>
        ''' A Long with no Specified flag, so it is always written, and 0 goes out when it was never
        ''' set.
        ''' </summary>
        Private positionField As Long

        Private address1stLineField As String

        Private address2ndLineField As String

        Private address3rdLineField As String

        Private address4thLineField As String

        Private cityField As String

        Private zipCodeField As String

        ''' <summary>
        ''' An enum field starts at its zero value. Unless CountryCodeSpecified is True nothing is
        ''' sent, so a freshly created Address carries no country on the wire.
        ''' </summary>
        Private countryCodeField As CountryCodeEnum

        Private countryCodeFieldSpecified As Boolean

        Private regionNameField As String

        Public Property Position() As Long
            Get
                Return Me.positionField
            End Get
            Set
                Me.positionField = value
            End Set
        End Property

        Public Property Address1stLine() As String
            Get
                Return Me.address1stLineField
            End Get
            Set
                Me.address1stLineField = value
            End Set
        End Property

        Public Property Address2ndLine() As String
            Get
                Return Me.address2ndLineField
            End Get
            Set
                Me.address2ndLineField = value
            End Set
        End Property

        Public Property Address3rdLine() As String
            Get
                Return Me.address3rdLineField
            End Get
            Set
                Me.address3rdLineField = value
            End Set
        End Property

        Public Property Address4thLine() As String
            Get
                Return Me.address4thLineField
            End Get
            Set
                Me.address4thLineField = value
            End Set
        End Property

        Public Property City() As String
            Get
                Return Me.cityField
            End Get
            Set
                Me.cityField = value
            End Set
        End Property

        Public Property ZipCode() As String
            Get
                Return Me.zipCodeField
            End Get
            Set
                Me.zipCodeField = value
            End Set
        End Property

        Public Property CountryCode() As CountryCodeEnum
            Get
                Return Me.countryCodeField
            End Get
            Set
                Me.countryCodeField = value
            End Set
        End Property

        ''' <summary>
        ''' Must be set to True together with CountryCode for the country to be serialized. After
        ''' deserialization it tells whether a CountryCode element was present, since the enum alone
        ''' cannot show that.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property CountryCodeSpecified() As Boolean
            Get
                Return Me.countryCodeFieldSpecified
            End Get
            Set
                Me.countryCodeFieldSpecified = value
            End Set
        End Property

        Public Property RegionName() As String
            Get
                Return Me.regionNameField
            End Get
            Set
                Me.regionNameField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A free key/value string pair attached to a contact. Nothing here enforces unique keys, so
    ''' duplicate keys pass through exactly as sent.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/contact")>  _
    Public Class ContactAttribute

        Private attributeKeyField As String

        Private attributeValueField As String

        Public Property AttributeKey() As String
            Get
                Return Me.attributeKeyField
            End Get
            Set
                Me.attributeKeyField = value
            End Set
        End Property

        Public Property AttributeValue() As String
            Get
                Return Me.attributeValueField
            End Get
            Set
                Me.attributeValueField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Business details of a contact. Its two value-type members, ContractFrom and Deposit, are
    ''' optional and each is gated by its own Specified flag; the string members are omitted when
    ''' Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/contact")>  _
    Public Class CustomerInfo

        Private taxNoField As String

        Private passportNoField As String

        Private contractNoField As String

        ''' <summary>
        ''' A Date starts at DateTime.MinValue, so on its own it cannot show whether a contract
        ''' start was supplied; only contractFromFieldSpecified can.
        ''' </summary>
        Private contractFromField As Date

        Private contractFromFieldSpecified As Boolean

        Private remarkField As String

        ''' <summary>
        ''' A Decimal keeps exact amounts. Example: Deposit = 0 with DepositSpecified = True sends a
        ''' zero deposit, while the same 0 with the flag False sends nothing.
        ''' </summary>
        Private depositField As Decimal

        Private depositFieldSpecified As Boolean

        Public Property TaxNo() As String
            Get
                Return Me.taxNoField
            End Get
            Set
                Me.taxNoField = value
            End Set
        End Property

        Public Property PassportNo() As String
            Get
                Return Me.passportNoField
            End Get
            Set
                Me.passportNoField = value
            End Set
        End Property

        Public Property ContractNo() As String
            Get
                Return Me.contractNoField
            End Get
            Set
                Me.contractNoField = value
            End Set
        End Property

        ''' <summary>
        ''' DataType date writes only the calendar day, so any time of day stored in the field is
        ''' dropped on the wire and comes back as midnight.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property ContractFrom() As Date
            Get
                Return Me.contractFromField
            End Get
            Set
                Me.contractFromField = value
            End Set
        End Property

        ''' <summary>
        ''' Set it together with ContractFrom; reading XML sets it to True only when a ContractFrom
        ''' element was present.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property ContractFromSpecified() As Boolean
            Get
                Return Me.contractFromFieldSpecified
            End Get
            Set
                Me.contractFromFieldSpecified = value
            End Set
        End Property

        Public Property Remark() As String
            Get
                Return Me.remarkField
            End Get
            Set
                Me.remarkField = value
            End Set
        End Property

        Public Property Deposit() As Decimal
            Get
                Return Me.depositField
            End Get
            Set
                Me.depositField = value
            End Set
        End Property

        ''' <summary>
        ''' Gate for Deposit, following the same rule as the other Specified flags: XmlIgnore hides
        ''' the flag, and the serializer uses it to decide whether Deposit is written.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property DepositSpecified() As Boolean
            Get
                Return Me.depositFieldSpecified
            End Get
            Set
                Me.depositFieldSpecified = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Termination state of a contact. Terminated is always written; TerminationDate is written
    ''' only when its Specified flag is True. Nothing here checks that a date comes with Terminated
    ''' = True, or that none comes with False.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/contact")>  _
    Public Class TerminationInfo

        Private terminatedField As Boolean

        Private terminationDateField As Date

        Private terminationDateFieldSpecified As Boolean

        Private reasonField As String

        Public Property Terminated() As Boolean
            Get
                Return Me.terminatedField
            End Get
            Set
                Me.terminatedField = value
            End Set
        End Property

        ''' <summary>
        ''' Date-only on the wire, like the other members marked with DataType date; the time of day
        ''' is not kept.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property TerminationDate() As Date
            Get
                Return Me.terminationDateField
            End Get
            Set
                Me.terminationDateField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property TerminationDateSpecified() As Boolean
            Get
                Return Me.terminationDateFieldSpecified
            End Get
            Set
                Me.terminationDateFieldSpecified = value
            End Set
        End Property

        Public Property Reason() As String
            Get
                Return Me.reasonField
            End Get
            Set
                Me.reasonField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Blocking details of a contact. Unlike the other optional dates, Date has no Specified flag,
    ''' so it is always written. An unset value goes out as the day of DateTime.MinValue whenever a
    ''' BlockingInfo object is attached to a Contact.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/contact")>  _
    Public Class BlockingInfo

        Private dateField As Date

        Private reasonField As String

        ''' <summary>
        ''' The brackets escape the Date keyword so it can be used as a property name; the element
        ''' name is still Date, and with DataType date it carries only the day.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property [Date]() As Date
            Get
                Return Me.dateField
            End Get
            Set
                Me.dateField = value
            End Set
        End Property

        Public Property Reason() As String
            Get
                Return Me.reasonField
            End Get
            Set
                Me.reasonField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A named contact without personal name parts. It is concrete and extended by B2BContact, and
    ''' its XmlInclude lets a member typed GroupContact hold a B2BContact, written with xsi:type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(B2BContact)),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/contact")>  _
    Public Class GroupContact
        Inherits Contact

        Private nameField As String

        Private descriptionField As String

        Public Property Name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property

        Public Property Description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Business contact that adds an additional name, an IBAN and a UID to the GroupContact fields.
    ''' Because of that inheritance, every B2BContact is also a GroupContact and a Contact when
    ''' types are tested.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/contact")>  _
    Public Class B2BContact
        Inherits GroupContact

        Private additionalNameField As String

        ''' <summary>
        ''' Stored and sent as given; no checksum or format test is applied to the IBAN or the UID
        ''' in this class.
        ''' </summary>
        Private ibanField As String

        Private uIDField As String

        Public Property AdditionalName() As String
            Get
                Return Me.additionalNameField
            End Get
            Set
                Me.additionalNameField = value
            End Set
        End Property

        Public Property Iban() As String
            Get
                Return Me.ibanField
            End Get
            Set
                Me.ibanField = value
            End Set
        End Property

        ''' <summary>
        ''' The upper-case property name produces the element name UID; the backing field's spelling
        ''' has no effect on the XML.
        ''' </summary>
        Public Property UID() As String
            Get
                Return Me.uIDField
            End Get
            Set
                Me.uIDField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Person contact that derives from Contact directly, so a B2CContact is never a GroupContact.
    ''' Its optional value members (gender, birth date, nationality, language, mailing consent) each
    ''' have a Specified flag.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/contact")>  _
    Public Class B2CContact
        Inherits Contact

        Private titleField As String

        Private firstNameField As String

        Private additionalFirstNameField As String

        Private lastNameField As String

        Private additionalLastNameField As String

        Private middleNameField As String

        ''' <summary>
        ''' Enum fields start at their zero value; GenderSpecified decides whether the value is
        ''' sent, so reading Gender without that flag can show a value that was never received.
        ''' </summary>
        Private genderField As GenderTypeEnum

        Private genderFieldSpecified As Boolean

        Private birthDateField As Date

        Private birthDateFieldSpecified As Boolean

        Private nationalityField As CountryCodeEnum

        Private nationalityFieldSpecified As Boolean

        Private languageField As LanguageCodeEnum

        Private languageFieldSpecified As Boolean

        ''' <summary>
        ''' A reference member that is omitted when Nothing; this class neither checks nor copies
        ''' the object it is given.
        ''' </summary>
        Private photoField As Image

        ''' <summary>
        ''' Without AcceptsMailingSpecified, False is ambiguous: it may mean the person declined or
        ''' that no answer was given.
        ''' </summary>
        Private acceptsMailingField As Boolean

        Private acceptsMailingFieldSpecified As Boolean

        ''' <summary>
        ''' Primary and secondary identifications are two independent arrays; nothing here stops the
        ''' same Identification from appearing in both or being repeated.
        ''' </summary>
        Private primaryIdentificationsField() As Identification

        Private secondaryIdentificationsField() As Identification

        Public Property Title() As String
            Get
                Return Me.titleField
            End Get
            Set
                Me.titleField = value
            End Set
        End Property

        Public Property FirstName() As String
            Get
                Return Me.firstNameField
            End Get
            Set
                Me.firstNameField = value
            End Set
        End Property

        Public Property AdditionalFirstName() As String
            Get
                Return Me.additionalFirstNameField
            End Get
            Set
                Me.additionalFirstNameField = value
            End Set
        End Property

        Public Property LastName() As String
            Get
                Return Me.lastNameField
            End Get
            Set
                Me.lastNameField = value
            End Set
        End Property

        Public Property AdditionalLastName() As String
            Get
                Return Me.additionalLastNameField
            End Get
            Set
                Me.additionalLastNameField = value
            End Set
        End Property

        Public Property MiddleName() As String
            Get
                Return Me.middleNameField
            End Get
            Set
                Me.middleNameField = value
            End Set
        End Property

        Public Property Gender() As GenderTypeEnum
            Get
                Return Me.genderField
            End Get
            Set
                Me.genderField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property GenderSpecified() As Boolean
            Get
                Return Me.genderFieldSpecified
            End Get
            Set
                Me.genderFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Date-only on the wire. Together with BirthDateSpecified it is the only way to tell a
        ''' missing birth date from DateTime.MinValue.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property BirthDate() As Date
            Get
                Return Me.birthDateField
            End Get
            Set
                Me.birthDateField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property BirthDateSpecified() As Boolean
            Get
                Return Me.birthDateFieldSpecified
            End Get
            Set
                Me.birthDateFieldSpecified = value
            End Set
        End Property

        Public Property Nationality() As CountryCodeEnum
            Get
                Return Me.nationalityField
            End Get
            Set
                Me.nationalityField = value
            End Set
        End Property

        ''' <summary>
        ''' Gate for Nationality, which shares the CountryCodeEnum type used by Address.CountryCode
        ''' and follows the same Specified rule.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property NationalitySpecified() As Boolean
            Get
                Return Me.nationalityFieldSpecified
            End Get
            Set
                Me.nationalityFieldSpecified = value
            End Set
        End Property

        Public Property Language() As LanguageCodeEnum
            Get
                Return Me.languageField
            End Get
            Set
                Me.languageField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property LanguageSpecified() As Boolean
            Get
                Return Me.languageFieldSpecified
            End Get
            Set
                Me.languageFieldSpecified = value
            End Set
        End Property

        Public Property Photo() As Image
            Get
                Return Me.photoField
            End Get
            Set
                Me.photoField = value
            End Set
        End Property

        Public Property AcceptsMailing() As Boolean
            Get
                Return Me.acceptsMailingField
            End Get
            Set
                Me.acceptsMailingField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property AcceptsMailingSpecified() As Boolean
            Get
                Return Me.acceptsMailingFieldSpecified
            End Get
            Set
                Me.acceptsMailingFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Items are qualified with the common namespace while the wrapper stays in the contact
        ''' namespace, matching how TicketItem.Identifications is written.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common", IsNullable:=false)>  _
        Public Property PrimaryIdentifications() As Identification()
            Get
                Return Me.primaryIdentificationsField
            End Get
            Set
                Me.primaryIdentificationsField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common", IsNullable:=false)>  _
        Public Property SecondaryIdentifications() As Identification()
            Get
                Return Me.secondaryIdentificationsField
            End Get
            Set
                Me.secondaryIdentificationsField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' One recorded change: a named field, its new value as text, the time of the change and who
    ''' made it (client, user, point of sale). Every value is stored as a String except ChangedAt,
    ''' whatever the type of the field that changed.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/sales")>  _
    Public Class OrderStateHistory

        Private fieldNameField As String

        Private fieldValueField As String

        ''' <summary>
        ''' No DataType is given, so unlike the date-only members this is serialized with its time
        ''' of day. It has no Specified flag and is always written, even when it was never set.
        ''' </summary>
        Private changedAtField As Date

        Private changedByClientNameField As String

        Private changedByClientExternalIdField As String

        Private changedByUserNameField As String

        Private changedByPointOfSaleNameField As String

        Public Property FieldName() As String
            Get
                Return Me.fieldNameField
            End Get
            Set
                Me.fieldNameField = value
            End Set
        End Property

        Public Property FieldValue() As String
            Get
                Return Me.fieldValueField
            End Get
            Set
                Me.fieldValueField = value
            End Set
        End Property

        Public Property ChangedAt() As Date
            Get
                Return Me.changedAtField
            End Get
            Set
                Me.changedAtField = value
            End Set
        End Property

        Public Property ChangedByClientName() As String
            Get
                Return Me.changedByClientNameField
            End Get
            Set
                Me.changedByClientNameField = value
            End Set
        End Property

        Public Property ChangedByClientExternalId() As String
            Get
                Return Me.changedByClientExternalIdField
            End Get
            Set
                Me.changedByClientExternalIdField = value
            End Set
        End Property

        Public Property ChangedByUserName() As String
            Get
                Return Me.changedByUserNameField
            End Get
            Set
                Me.changedByUserNameField = value
            End Set
        End Property

        Public Property ChangedByPointOfSaleName() As String
            Get
                Return Me.changedByPointOfSaleNameField
            End Get
            Set
                Me.changedByPointOfSaleNameField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Order line and base of TicketOrderItem and PackageOrderItem. XmlInclude registers both
    ''' subclasses, so OrderItem arrays can carry them with xsi:type. OrderItem is not MustInherit,
    ''' so a plain OrderItem can also be sent.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TicketOrderItem)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PackageOrderItem)),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/sales")>  _
    Public Class OrderItem

        Private idField As String

        Private productIdField As String

        Private contactField As Contact

        ''' <summary>
        ''' Unsigned 64-bit, so it cannot hold a negative count; converting a negative number to it
        ''' throws an OverflowException while integer overflow checks are on. It has no Specified
        ''' flag, so 0 is written when unset.
        ''' </summary>
        Private quantityField As ULong

        ''' <summary>
        ''' This class stores no line total; a total has to be worked out from Quantity and
        ''' UnitPrice outside it. UnitPrice is omitted when Nothing.
        ''' </summary>
        Private unitPriceField As Money

        Private consumerCategoryIdField As String

        Private priceCategoryIdField As String

        ''' <summary>
        ''' An enum with no Specified flag, so it is always sent, and a never-set item goes out with
        ''' the enum's zero value.
        ''' </summary>
        Private orderTypeField As OrderTypeCode

        ''' <summary>
        ''' Lets a line nest child lines, forming a tree that the serializer walks recursively. A
        ''' reference cycle, such as an item listing itself, makes serialization fail.
        ''' </summary>
        Private orderItemsField() As OrderItem

        Private attributesField() As Attribute

        Private orderStateHistoriesField() As OrderStateHistory

        Public Property Id() As String
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property

        Public Property ProductId() As String
            Get
                Return Me.productIdField
            End Get
            Set
                Me.productIdField = value
            End Set
        End Property

        Public Property Contact() As Contact
            Get
                Return Me.contactField
            End Get
            Set
                Me.contactField = value
            End Set
        End Property

        Public Property Quantity() As ULong
            Get
                Return Me.quantityField
            End Get
            Set
                Me.quantityField = value
            End Set
        End Property

        Public Property UnitPrice() As Money
            Get
                Return Me.unitPriceField
            End Get
            Set
                Me.unitPriceField = value
            End Set
        End Property

        Public Property ConsumerCategoryId() As String
            Get
                Return Me.consumerCategoryIdField
            End Get
            Set
                Me.consumerCategoryIdField = value
            End Set
        End Property

        Public Property PriceCategoryId() As String
            Get
                Return Me.priceCategoryIdField
            End Get
            Set
                Me.priceCategoryIdField = value
            End Set
        End Property

        Public Property OrderType() As OrderTypeCode
            Get
                Return Me.orderTypeField
            End Get
            Set
                Me.orderTypeField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>  _
        Public Property OrderItems() As OrderItem()
            Get
                Return Me.orderItemsField
            End Get
            Set
                Me.orderItemsField = value
            End Set
        End Property

        ''' <summary>
        ''' Attribute items use the common namespace, the same as on TicketItem and Order.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common", IsNullable:=false)>  _
        Public Property Attributes() As Attribute()
            Get
                Return Me.attributesField
            End Get
            Set
                Me.attributesField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>  _
        Public Property OrderStateHistories() As OrderStateHistory()
            Get
                Return Me.orderStateHistoriesField
            End Get
            Set
                Me.orderStateHistoriesField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Ticket line that adds an optional validity start, a depot flag, a Value object and the
    ''' issued TicketItem records to the inherited OrderItem members.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/sales")>  _
    Public Class TicketOrderItem
        Inherits OrderItem

        ''' <summary>
        ''' No DataType is given, so the time of day is serialized as well; the value is sent only
        ''' when ValidFromSpecified is True.
        ''' </summary>
        Private validFromField As Date

        Private validFromFieldSpecified As Boolean

        ''' <summary>
        ''' Always written, with no Specified flag, so False is sent even when it was never set.
        ''' </summary>
        Private isDepotTicketField As Boolean

        Private valueField As Value

        Private ticketItemsField() As TicketItem

        Public Property ValidFrom() As Date
            Get
                Return Me.validFromField
            End Get
            Set
                Me.validFromField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property ValidFromSpecified() As Boolean
            Get
                Return Me.validFromFieldSpecified
            End Get
            Set
                Me.validFromFieldSpecified = value
            End Set
        End Property

        Public Property IsDepotTicket() As Boolean
            Get
                Return Me.isDepotTicketField
            End Get
            Set
                Me.isDepotTicketField = value
            End Set
        End Property

        ''' <summary>
        ''' Inside this setter, value names the setter's implicit parameter, not the property or the
        ''' Value type, so the field receives the assigned object.
        ''' </summary>
        Public Property Value() As Value
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
            End Set
        End Property

        ''' <summary>
        ''' Nothing ties the number of entries to the inherited Quantity. For example, an item with
        ''' Quantity 3 can arrive with any number of TicketItem elements, and this class does not
        ''' check the count.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>  _
        Public Property TicketItems() As TicketItem()
            Get
                Return Me.ticketItemsField
            End Get
            Set
                Me.ticketItemsField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Bundle line whose components sit in PackageOrderSubItems, separate from the inherited
    ''' OrderItems array. Both arrays are typed OrderItem, so a component can be a TicketOrderItem
    ''' or another package, each written with its xsi:type in its own wrapper element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/sales")>  _
    Public Class PackageOrderItem
        Inherits OrderItem

        Private packageOrderSubItemsField() As OrderItem

        <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>  _
        Public Property PackageOrderSubItems() As OrderItem()
            Get
                Return Me.packageOrderSubItemsField
            End Get
            Set
                Me.packageOrderSubItemsField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Top-level order: an ID, date, contact, payment, voucher and confirmation codes, item lines,
    ''' attributes, and an optional delivery mode and sort order.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/sales")>  _
    Public Class Order

        Private idField As String

        ''' <summary>
        ''' No DataType is given, so the order date keeps its time of day on the wire. It is always
        ''' written, even as DateTime.MinValue when never set.
        ''' </summary>
        Private dateField As Date

        Private contactField As Contact

        Private paymentTransactionCodeField As String

        Private voucherNumberField As String

        Private confirmationNumberField As String

        ''' <summary>
        ''' Top-level lines only; child lines live in each item's own OrderItems or
        ''' PackageOrderSubItems, so a full walk has to recurse through both.
        ''' </summary>
        Private orderItemsField() As OrderItem

        Private attributesField() As Attribute

        Private deliveryModeField As DeliveryModeEnum

        Private deliveryModeFieldSpecified As Boolean

        ''' <summary>
        ''' A Short, so values are limited to the range -32768 to 32767. It is sent only when
        ''' SortOrderSpecified is True, and the serializer does not reorder anything by it.
        ''' </summary>
        Private sortOrderField As Short

        Private sortOrderFieldSpecified As Boolean

        Public Property Id() As String
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property

        Public Property [Date]() As Date
            Get
                Return Me.dateField
            End Get
            Set
                Me.dateField = value
            End Set
        End Property

        Public Property Contact() As Contact
            Get
                Return Me.contactField
            End Get
            Set
                Me.contactField = value
            End Set
        End Property

        Public Property PaymentTransactionCode() As String
            Get
                Return Me.paymentTransactionCodeField
            End Get
            Set
                Me.paymentTransactionCodeField = value
            End Set
        End Property

        Public Property VoucherNumber() As String
            Get
                Return Me.voucherNumberField
            End Get
            Set
                Me.voucherNumberField = value
            End Set
        End Property

        Public Property ConfirmationNumber() As String
            Get
                Return Me.confirmationNumberField
            End Get
            Set
                Me.confirmationNumberField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>  _
        Public Property OrderItems() As OrderItem()
            Get
                Return Me.orderItemsField
            End Get
            Set
                Me.orderItemsField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common", IsNullable:=false)>  _
        Public Property Attributes() As Attribute()
            Get
                Return Me.attributesField
            End Get
            Set
                Me.attributesField = value
            End Set
        End Property

        Public Property DeliveryMode() As DeliveryModeEnum
            Get
                Return Me.deliveryModeField
            End Get
            Set
                Me.deliveryModeField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property DeliveryModeSpecified() As Boolean
            Get
                Return Me.deliveryModeFieldSpecified
            End Get
            Set
                Me.deliveryModeFieldSpecified = value
            End Set
        End Property

        Public Property SortOrder() As Short
            Get
                Return Me.sortOrderField
            End Get
            Set
                Me.sortOrderField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property SortOrderSpecified() As Boolean
            Get
                Return Me.sortOrderFieldSpecified
            End Get
            Set
                Me.sortOrderFieldSpecified = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Pairs one Order with its Seller in a single sales-namespace element; either member is
    ''' omitted when Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/sales")>  _
    Public Class OrderInformation

        Private orderField As [Order]

        Private sellerField As Seller

        Public Property Order() As [Order]
            Get
                Return Me.orderField
            End Get
            Set
                Me.orderField = value
            End Set
        End Property

        Public Property Seller() As Seller
            Get
                Return Me.sellerField
            End Get
            Set
                Me.sellerField = value
            End Set
        End Property
    End Class

End Namespace
