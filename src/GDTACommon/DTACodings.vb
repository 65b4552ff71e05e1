' Holds XML-serializable data classes for a SOAP service contract: a credentials header, sales and
' invoicing items, calls that update or block a permission, a coding notification, several kinds
' of identification, and typed attribute values. Each class only keeps values in fields behind
' pass-through properties, and XmlSerializer attributes decide element names, namespaces and which
' values reach the wire. Optional value-type members come paired with an XmlIgnore'd ...Specified
' flag: the value is written only when the flag is True, and on read the flag turns True when the
' element is present. Members typed as the abstract Identification or AttributeValue bases depend
' on the XmlInclude lists on those bases, so derived instances round-trip tagged with xsi:type.
' Graphs nest, for example TotalToInvoice holds OrderItemsCompressed entries, and each entry holds
' a ProductIdentifier and a Money.
Imports GDTAPublish.GDTACommon
Imports System.Web.Services
Imports GDTAPublish.new_de.skidata.www.FirstSpiritDTAServer.DTAContractorInterface_v9

Namespace GDTACommon

<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/contractorheader"),  _
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/contractorheader", IsNullable:=False)>  _
Partial Public Class AuthenticationHeader
    Inherits System.Web.Services.Protocols.SoapHeader

    ''' <summary>
    ''' Because the class derives from SoapHeader, these four strings travel inside the SOAP Header
    ''' element rather than the body. A field left as Nothing is omitted from the header instead of
    ''' being written empty.
    ''' </summary>
    Private contractorIdField As String

    Private clientIdField As String

    Private userNameField As String

    Private passwordField As String

    Public Property ContractorId() As String
        Get
            ' The accessors have no logic of their own, and the class-level DebuggerStepThrough
            ' attribute makes the debugger step over them. Empty or whitespace values pass through
            ' unchanged.
            Return Me.contractorIdField
        End Get
        Set
            Me.contractorIdField = value
        End Set
    End Property

    Public Property ClientId() As String
        Get
            ' Stored and returned exactly as assigned. Nothing here checks that the id belongs to
            ' the ContractorId above.
            Return Me.clientIdField
        End Get
        Set
            Me.clientIdField = value
        End Set
    End Property

    Public Property UserName() As String
        Get
            Return Me.userNameField
        End Get
        Set
            Me.userNameField = value
        End Set
    End Property

    Public Property Password() As String
        Get
            ' Serialized as an ordinary string element next to UserName. The property does not
            ' transform, trim or check the value.
            Return Me.passwordField
        End Get
        Set
            Me.passwordField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/sales")>  _
Partial Public Class OrderItemsCompressed

    ''' <summary>
    ''' Reference-typed, so an item whose product identifier is Nothing loses the whole
    ''' ProductIdentifier element instead of getting an empty one.
    ''' </summary>
    Private productIdentifierField As ProductIdentifier

    ''' <summary>
    ''' A plain Integer with no Specified companion, so it is always written. An item never given a
    ''' quantity goes out as 0, and negative counts are not rejected here.
    ''' </summary>
    Private quantityField As Integer

    ''' <summary>
    ''' When Price is Nothing the element is dropped entirely. It is not written as a zero amount,
    ''' because no Money object exists to supply one.
    ''' </summary>
    Private priceField As Money

    Public Property ProductIdentifier() As ProductIdentifier
        Get
            Return Me.productIdentifierField
        End Get
        Set
            ' The setter stores the reference itself, so later changes made through that
            ' ProductIdentifier object show up in this item too.
            Me.productIdentifierField = value
        End Set
    End Property

    Public Property Quantity() As Integer
        Get
            Return Me.quantityField
        End Get
        Set
            Me.quantityField = value
        End Set
    End Property

    Public Property Price() As Money
        Get
            Return Me.priceField
        End Get
        Set
            Me.priceField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/sales")>  _
Partial Public Class ProductIdentifier

    ''' <summary>
    ''' The three ids sit side by side with no cross-check between them. Each is optional on the
    ''' wire on its own, because a Nothing string is left out.
    ''' </summary>
    Private productIdField As String

    Private consumerCategoryIdField As String

    Private priceCategoryIdField As String

    Public Property ProductId() As String
        Get
            Return Me.productIdField
        End Get
        Set
            Me.productIdField = value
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
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")>  _
Partial Public Class Money

    ''' <summary>
    ''' Decimal keeps the exact base-10 digits of the amount, with no binary rounding. It is always
    ''' serialized and defaults to 0.
    ''' </summary>
    Private amountField As Decimal

    ''' <summary>
    ''' An enum with no Specified flag, so it is always emitted. An unassigned Money carries the
    ''' underlying value 0, and XmlSerializer fails on an enum value that is not a defined member.
    ''' </summary>
    Private currencyCodeField As CurrencyCodeEnum

    Public Property Amount() As Decimal
        Get
            Return Me.amountField
        End Get
        Set
            Me.amountField = value
        End Set
    End Property

    Public Property CurrencyCode() As CurrencyCodeEnum
        Get
            Return Me.currencyCodeField
        End Get
        Set
            Me.currencyCodeField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/sales")>  _
Partial Public Class TotalToInvoice

    ''' <summary>
    ''' Carried as a plain string element. It is omitted when Nothing, and nothing here checks it
    ''' against the order items.
    ''' </summary>
    Private contractIdField As String

    ''' <summary>
    ''' An array rather than a list, so callers build the full set before assigning it. Nothing
    ''' omits the wrapper element, while an empty array writes an empty wrapper.
    ''' </summary>
    Private orderItemsCompressedField() As OrderItemsCompressed

    Public Property ContractId() As String
        Get
            Return Me.contractIdField
        End Get
        Set
            Me.contractIdField = value
        End Set
    End Property

    ''' <summary>
    ''' The items go inside a wrapper named after the property, and each item is named after its
    ''' type, OrderItemsCompressed, so both levels share one name. IsNullable False makes a Nothing
    ''' entry in the array be skipped rather than written as xsi:nil.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=False)>
    Public Property OrderItemsCompressed() As OrderItemsCompressed()
        Get
            Return Me.orderItemsCompressedField
        End Get
        Set
            Me.orderItemsCompressedField = value
        End Set
    End Property
End Class


<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"), _
 System.SerializableAttribute(), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/sales")> _
Partial Public Class SellableProduct

    ''' <summary>
    ''' The same ProductIdentifier type as in OrderItemsCompressed, so one identifier object can be
    ''' reused between a sellable product and an invoice line.
    ''' </summary>
    Private productIdentifierField As ProductIdentifier

    ''' <summary>
    ''' A plain Boolean without a Specified flag, so False is written explicitly. A reader cannot
    ''' tell an unset value from a real false.
    ''' </summary>
    Private invoicedField As Boolean

    Public Property ProductIdentifier() As ProductIdentifier
        Get
            Return Me.productIdentifierField
        End Get
        Set
            Me.productIdentifierField = value
        End Set
    End Property

    Public Property Invoiced() As Boolean
        Get
            Return Me.invoicedField
        End Get
        Set
            Me.invoicedField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"), _
 System.SerializableAttribute(), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/sales")> _
Partial Public Class ContractSellableProduct

    ''' <summary>
    ''' ContractId and ContractName are independent strings. A Nothing name is simply omitted, and
    ''' the id is not required to be set.
    ''' </summary>
    Private contractIdField As String

    Private contractNameField As String

    ''' <summary>
    ''' Nothing omits the SellableProducts wrapper completely, while a zero-length array still
    ''' writes the wrapper with no children.
    ''' </summary>
    Private sellableProductsField() As SellableProduct

    Public Property ContractId() As String
        Get
            Return Me.contractIdField
        End Get
        Set
            Me.contractIdField = value
        End Set
    End Property

    Public Property ContractName() As String
        Get
            Return Me.contractNameField
        End Get
        Set
            Me.contractNameField = value
        End Set
    End Property

    ''' <summary>
    ''' The wrapper takes the property name and the item name is set explicitly to the same text.
    ''' Three products therefore give one SellableProducts element holding three SellableProducts
    ''' children, and Nothing entries are skipped.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayItemAttribute("SellableProducts", IsNullable:=False)> _
    Public Property SellableProducts() As SellableProduct()
        Get
            Return Me.sellableProductsField
        End Get
        Set
            Me.sellableProductsField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages")>  _
Partial Public Class Version

    ''' <summary>
    ''' Both version values are opaque strings. Nothing parses or compares them, so any format
    ''' passes through unchanged.
    ''' </summary>
    Private contractorSystemVersionField As String

    Private dTAContractorInterfaceVersionField As String

    Public Property ContractorSystemVersion() As String
        Get
            Return Me.contractorSystemVersionField
        End Get
        Set
            Me.contractorSystemVersionField = value
        End Set
    End Property

    Public Property DTAContractorInterfaceVersion() As String
        Get
            ' Returned as stored. Any compatibility decision based on this text is left to the
            ' caller.
            Return Me.dTAContractorInterfaceVersionField
        End Get
        Set
            Me.dTAContractorInterfaceVersionField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
 System.SerializableAttribute(),
 System.Diagnostics.DebuggerStepThroughAttribute(),
 System.ComponentModel.DesignerCategoryAttribute("code"),
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/permission")>
Partial Public Class UpdatePermissionCallItem

    ''' <summary>
    ''' Apart from this serial number, every member of the class is either a nullable reference or a
    ''' value guarded by a Specified flag. A caller can therefore send only the changes it actually
    ''' sets.
    ''' </summary>
    Private permissionSerialNumberField As String

    ''' <summary>
    ''' A nested object holding its own suspend flag and optional window. When Nothing, no suspend
    ''' element is sent at all.
    ''' </summary>
    Private suspendInfoField As SuspendInfo

    ''' <summary>
    ''' This value and the flag below form a pair. Setting SetPermanentNeutral to True alone writes
    ''' nothing, and SetPermanentNeutralSpecified must be True as well. A flag of True with a value
    ''' of False sends an explicit false.
    ''' </summary>
    Private setPermanentNeutralField As Boolean

    ''' <summary>
    ''' XmlSerializer matches this flag to its value by the name pattern of the value's property
    ''' followed by Specified. Renaming either property breaks that link without any compile error.
    ''' </summary>
    Private setPermanentNeutralFieldSpecified As Boolean

    ''' <summary>
    ''' Works like the permanent-neutral pair: the value reaches the XML only while
    ''' SetNeutralOnceSpecified is True.
    ''' </summary>
    Private setNeutralOnceField As Boolean

    Private setNeutralOnceFieldSpecified As Boolean

    ''' <summary>
    ''' An unset Date holds 0001-01-01 at midnight. The companion flag keeps that default from being
    ''' sent as a real new end date.
    ''' </summary>
    Private newValidityEndDateField As Date

    Private newValidityEndDateFieldSpecified As Boolean

    ''' <summary>
    ''' Independent of the validity end date above. Either, both or neither date can be sent, and
    ''' nothing here checks how they are ordered.
    ''' </summary>
    Private newExpiryDateField As Date

    Private newExpiryDateFieldSpecified As Boolean

    ''' <summary>
    ''' A plain string, omitted when Nothing. An empty string is still written, as an empty element.
    ''' </summary>
    Private newDisplayTextField As String

    ''' <summary>
    ''' Guarded by its own Specified flag. Its value and the Identification array below are
    ''' serialized independently, so each can be sent without the other.
    ''' </summary>
    Private updateIdentificationsField As Boolean

    Private updateIdentificationsFieldSpecified As Boolean

    ''' <summary>
    ''' Can hold any mix of the Identification subtypes. Each entry is serialized under its concrete
    ''' runtime type.
    ''' </summary>
    Private identificationField() As Identification

    Public Property PermissionSerialNumber() As String
        Get
            Return Me.permissionSerialNumberField
        End Get
        Set
            Me.permissionSerialNumberField = value
        End Set
    End Property

    Public Property SuspendInfo() As SuspendInfo
        Get
            Return Me.suspendInfoField
        End Get
        Set
            Me.suspendInfoField = value
        End Set
    End Property

    Public Property SetPermanentNeutral() As Boolean
        Get
            Return Me.setPermanentNeutralField
        End Get
        Set
            Me.setPermanentNeutralField = value
        End Set
    End Property

    ''' <summary>
    ''' XmlIgnore keeps the flag itself out of the XML. It only steers whether SetPermanentNeutral
    ''' is written, and on read it is set True when that element appears.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property SetPermanentNeutralSpecified() As Boolean
        Get
            Return Me.setPermanentNeutralFieldSpecified
        End Get
        Set
            Me.setPermanentNeutralFieldSpecified = value
        End Set
    End Property

    Public Property SetNeutralOnce() As Boolean
        Get
            Return Me.setNeutralOnceField
        End Get
        Set
            Me.setNeutralOnceField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property SetNeutralOnceSpecified() As Boolean
        Get
            Return Me.setNeutralOnceFieldSpecified
        End Get
        Set
            Me.setNeutralOnceFieldSpecified = value
        End Set
    End Property

    Public Property NewValidityEndDate() As Date
        Get
            Return Me.newValidityEndDateField
        End Get
        Set
            Me.newValidityEndDateField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property NewValidityEndDateSpecified() As Boolean
        Get
            Return Me.newValidityEndDateFieldSpecified
        End Get
        Set
            Me.newValidityEndDateFieldSpecified = value
        End Set
    End Property

    Public Property NewExpiryDate() As Date
        Get
            Return Me.newExpiryDateField
        End Get
        Set
            Me.newExpiryDateField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property NewExpiryDateSpecified() As Boolean
        Get
            Return Me.newExpiryDateFieldSpecified
        End Get
        Set
            Me.newExpiryDateFieldSpecified = value
        End Set
    End Property

    Public Property NewDisplayText() As String
        Get
            Return Me.newDisplayTextField
        End Get
        Set
            Me.newDisplayTextField = value
        End Set
    End Property

    Public Property UpdateIdentifications() As Boolean
        Get
            Return Me.updateIdentificationsField
        End Get
        Set
            Me.updateIdentificationsField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property UpdateIdentificationsSpecified() As Boolean
        Get
            Return Me.updateIdentificationsFieldSpecified
        End Get
        Set
            Me.updateIdentificationsFieldSpecified = value
        End Set
    End Property

    ''' <summary>
    ''' There is no wrapper element. Each entry becomes a repeated Identification sibling directly
    ''' inside the call item, so a barcode plus a licence plate give two consecutive Identification
    ''' elements, each tagged with its xsi:type.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("Identification")>
    Public Property Identification() As Identification()
        Get
            Return Me.identificationField
        End Get
        Set
            Me.identificationField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
 System.SerializableAttribute(),
 System.Diagnostics.DebuggerStepThroughAttribute(),
 System.ComponentModel.DesignerCategoryAttribute("code"),
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common"),
 System.Xml.Serialization.XmlIncludeAttribute(GetType(BarcodeIdentification)),
 System.Xml.Serialization.XmlIncludeAttribute(GetType(LicensePlateIdentification)),
 System.Xml.Serialization.XmlIncludeAttribute(GetType(HashedCreditCard)),
 System.Xml.Serialization.XmlIncludeAttribute(GetType(GenericIdentification)),
 System.Xml.Serialization.XmlIncludeAttribute(GetType(DataCarrierDescriptor))>
Partial Public MustInherit Class Identification

End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
 System.SerializableAttribute(),
 System.Diagnostics.DebuggerStepThroughAttribute(),
 System.ComponentModel.DesignerCategoryAttribute("code"),
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")>
Partial Public Class HashedCreditCard
    Inherits Identification

    ''' <summary>
    ''' The card appears only through these three strings. The accessors do not format, mask or
    ''' validate any of them.
    ''' </summary>
    Private hashedNoField As String

    Private maskedNoField As String

    Private cardTypeField As String

    Public Property HashedNo() As String
        Get
            Return Me.hashedNoField
        End Get
        Set
            Me.hashedNoField = value
        End Set
    End Property

    Public Property MaskedNo() As String
        Get
            Return Me.maskedNoField
        End Get
        Set
            Me.maskedNoField = value
        End Set
    End Property

    Public Property CardType() As String
        Get
            Return Me.cardTypeField
        End Get
        Set
            Me.cardTypeField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
 System.SerializableAttribute(),
 System.Diagnostics.DebuggerStepThroughAttribute(),
 System.ComponentModel.DesignerCategoryAttribute("code"),
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")>
Partial Public Class LicensePlateIdentification
    Inherits Identification

    ''' <summary>
    ''' LicenseNo, Province, LicenseType and Vehicle are free strings, each left out when Nothing.
    ''' </summary>
    Private licenseNoField As String

    ''' <summary>
    ''' An enum without a Specified flag, so a plate always carries a country. When unassigned it is
    ''' the enum's underlying value 0.
    ''' </summary>
    Private countryField As CountryCodeEnum

    Private provinceField As String

    Private licenseTypeField As String

    Private vehicleField As String

    Public Property LicenseNo() As String
        Get
            Return Me.licenseNoField
        End Get
        Set
            Me.licenseNoField = value
        End Set
    End Property

    Public Property Country() As CountryCodeEnum
        Get
            Return Me.countryField
        End Get
        Set
            Me.countryField = value
        End Set
    End Property

    Public Property Province() As String
        Get
            Return Me.provinceField
        End Get
        Set
            Me.provinceField = value
        End Set
    End Property

    Public Property LicenseType() As String
        Get
            Return Me.licenseTypeField
        End Get
        Set
            Me.licenseTypeField = value
        End Set
    End Property

    Public Property Vehicle() As String
        Get
            Return Me.vehicleField
        End Get
        Set
            Me.vehicleField = value
        End Set
    End Property
End Class


<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
 System.SerializableAttribute(),
 System.Diagnostics.DebuggerStepThroughAttribute(),
 System.ComponentModel.DesignerCategoryAttribute("code"),
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")>
Partial Public Class BarcodeIdentification
    Inherits Identification

    ''' <summary>
    ''' Stored exactly as given. Nothing here checks it against the symbology below.
    ''' </summary>
    Private identificatorField As String

    ''' <summary>
    ''' Always emitted because it has no Specified flag. A barcode created without setting it
    ''' carries the enum's underlying value 0.
    ''' </summary>
    Private symbologyField As BarcodeSymbologyEnum

    Public Property Identificator() As String
        Get
            Return Me.identificatorField
        End Get
        Set
            Me.identificatorField = value
        End Set
    End Property

    Public Property Symbology() As BarcodeSymbologyEnum
        Get
            Return Me.symbologyField
        End Get
        Set
            Me.symbologyField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
 System.SerializableAttribute(),
 System.Diagnostics.DebuggerStepThroughAttribute(),
 System.ComponentModel.DesignerCategoryAttribute("code"),
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")>
Partial Public Class GenericIdentification
    Inherits Identification

    ''' <summary>
    ''' All four members are plain strings, and any one left as Nothing is omitted, so a generic
    ''' identification may carry as few as none of them.
    ''' </summary>
    Private identificatorField As String

    Private typeField As String

    Private subTypeField As String

    Private externalIdField As String

    Public Property Identificator() As String
        Get
            Return Me.identificatorField
        End Get
        Set
            Me.identificatorField = value
        End Set
    End Property

    ''' <summary>
    ''' The name is bracketed because Type is a reserved word in Visual Basic. The XML element is
    ''' still written plainly as Type.
    ''' </summary>
    Public Property [Type]() As String
        Get
            Return Me.typeField
        End Get
        Set
            Me.typeField = value
        End Set
    End Property

    Public Property SubType() As String
        Get
            Return Me.subTypeField
        End Get
        Set
            Me.subTypeField = value
        End Set
    End Property

    Public Property ExternalId() As String
        Get
            Return Me.externalIdField
        End Get
        Set
            Me.externalIdField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
 System.SerializableAttribute(),
 System.Diagnostics.DebuggerStepThroughAttribute(),
 System.ComponentModel.DesignerCategoryAttribute("code"),
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")>
Partial Public Class DataCarrierDescriptor
    Inherits Identification

    ''' <summary>
    ''' ChipId and SerialNumber are strings omitted when Nothing. LuhnNumber, being a value type, is
    ''' never omitted.
    ''' </summary>
    Private chipIdField As String

    Private serialNumberField As String

    ''' <summary>
    ''' A Short, so it holds -32768 to 32767. It has no Specified flag, so an unset descriptor still
    ''' sends 0.
    ''' </summary>
    Private luhnNumberField As Short

    Public Property ChipId() As String
        Get
            Return Me.chipIdField
        End Get
        Set
            Me.chipIdField = value
        End Set
    End Property

    Public Property SerialNumber() As String
        Get
            Return Me.serialNumberField
        End Get
        Set
            Me.serialNumberField = value
        End Set
    End Property

    Public Property LuhnNumber() As Short
        Get
            Return Me.luhnNumberField
        End Get
        Set
            Me.luhnNumberField = value
        End Set
    End Property
End Class


<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"), _
 System.SerializableAttribute(), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/permission")> _
Partial Public Class BlockPermissionCallItem

    ''' <summary>
    ''' Like the update call, this item is built around a serial number string. Every other
    ''' value-type member has a Specified flag, so only explicitly chosen settings go out.
    ''' </summary>
    Private permissionSerialNumberField As String

    ''' <summary>
    ''' The start and end dates each have their own flag. Sending only an end date therefore needs
    ''' just ValidityEndDateSpecified, and nothing here checks that the start comes before the end.
    ''' </summary>
    Private validityStartDateField As Date

    Private validityStartDateFieldSpecified As Boolean

    Private validityEndDateField As Date

    Private validityEndDateFieldSpecified As Boolean

    ''' <summary>
    ''' Uses the shared Attribute type, so each entry's Value can be any of the included
    ''' AttributeValue subtypes.
    ''' </summary>
    Private attributesField() As Attribute

    ''' <summary>
    ''' Unlike CurrencyCode in Money, this enum can be left out, because it is sent only while
    ''' BlockingReasonSpecified is True.
    ''' </summary>
    Private blockingReasonField As BlockingReasonEnum

    Private blockingReasonFieldSpecified As Boolean

    ''' <summary>
    ''' An unset Date defaults to 0001-01-01 at midnight. It is never sent unless
    ''' BlockingStartDateSpecified is set.
    ''' </summary>
    Private blockingStartDateField As Date

    Private blockingStartDateFieldSpecified As Boolean

    ''' <summary>
    ''' Four Boolean options follow, each with its own Specified flag. Every one has three wire
    ''' states: absent, explicit true or explicit false.
    ''' </summary>
    Private pullCardInAtCheckInField As Boolean

    Private pullCardInAtCheckInFieldSpecified As Boolean

    Private pullCardInAtCheckOutField As Boolean

    Private pullCardInAtCheckOutFieldSpecified As Boolean

    ''' <summary>
    ''' Independent of the card-pull options. Any combination of the four flags may be sent.
    ''' </summary>
    Private closeBarrierAtCheckInField As Boolean

    Private closeBarrierAtCheckInFieldSpecified As Boolean

    Private closeBarrierAtCheckOutField As Boolean

    Private closeBarrierAtCheckOutFieldSpecified As Boolean

    Public Property PermissionSerialNumber() As String
        Get
            Return Me.permissionSerialNumberField
        End Get
        Set
            Me.permissionSerialNumberField = value
        End Set
    End Property

    Public Property ValidityStartDate() As Date
        Get
            Return Me.validityStartDateField
        End Get
        Set
            Me.validityStartDateField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property ValidityStartDateSpecified() As Boolean
        Get
            Return Me.validityStartDateFieldSpecified
        End Get
        Set
            Me.validityStartDateFieldSpecified = value
        End Set
    End Property

    Public Property ValidityEndDate() As Date
        Get
            Return Me.validityEndDateField
        End Get
        Set
            Me.validityEndDateField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property ValidityEndDateSpecified() As Boolean
        Get
            Return Me.validityEndDateFieldSpecified
        End Get
        Set
            Me.validityEndDateFieldSpecified = value
        End Set
    End Property

    ''' <summary>
    ''' The Attributes wrapper stays in this class's permission namespace, while each Attribute item
    ''' is qualified with the common namespace where Attribute itself is declared. Nothing entries
    ''' are skipped.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common", IsNullable:=False)> _
    Public Property Attributes() As Attribute()
        Get
            Return Me.attributesField
        End Get
        Set
            Me.attributesField = value
        End Set
    End Property

    Public Property BlockingReason() As BlockingReasonEnum
        Get
            Return Me.blockingReasonField
        End Get
        Set
            Me.blockingReasonField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property BlockingReasonSpecified() As Boolean
        Get
            Return Me.blockingReasonFieldSpecified
        End Get
        Set
            Me.blockingReasonFieldSpecified = value
        End Set
    End Property

    Public Property BlockingStartDate() As Date
        Get
            Return Me.blockingStartDateField
        End Get
        Set
            Me.blockingStartDateField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property BlockingStartDateSpecified() As Boolean
        Get
            Return Me.blockingStartDateFieldSpecified
        End Get
        Set
            Me.blockingStartDateFieldSpecified = value
        End Set
    End Property

    Public Property PullCardInAtCheckIn() As Boolean
        Get
            Return Me.pullCardInAtCheckInField
        End Get
        Set
            Me.pullCardInAtCheckInField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property PullCardInAtCheckInSpecified() As Boolean
        Get
            Return Me.pullCardInAtCheckInFieldSpecified
        End Get
        Set
            Me.pullCardInAtCheckInFieldSpecified = value
        End Set
    End Property

    Public Property PullCardInAtCheckOut() As Boolean
        Get
            Return Me.pullCardInAtCheckOutField
        End Get
        Set
            Me.pullCardInAtCheckOutField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property PullCardInAtCheckOutSpecified() As Boolean
        Get
            Return Me.pullCardInAtCheckOutFieldSpecified
        End Get
        Set
            Me.pullCardInAtCheckOutFieldSpecified = value
        End Set
    End Property

    Public Property CloseBarrierAtCheckIn() As Boolean
        Get
            Return Me.closeBarrierAtCheckInField
        End Get
        Set
            Me.closeBarrierAtCheckInField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property CloseBarrierAtCheckInSpecified() As Boolean
        Get
            Return Me.closeBarrierAtCheckInFieldSpecified
        End Get
        Set
            Me.closeBarrierAtCheckInFieldSpecified = value
        End Set
    End Property

    Public Property CloseBarrierAtCheckOut() As Boolean
        Get
            Return Me.closeBarrierAtCheckOutField
        End Get
        Set
            Me.closeBarrierAtCheckOutField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property CloseBarrierAtCheckOutSpecified() As Boolean
        Get
            Return Me.closeBarrierAtCheckOutFieldSpecified
        End Get
        Set
            Me.closeBarrierAtCheckOutFieldSpecified = value
        End Set
    End Property
End Class


<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
 System.SerializableAttribute(),
 System.Diagnostics.DebuggerStepThroughAttribute(),
 System.ComponentModel.DesignerCategoryAttribute("code"),
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/permission")>
Partial Public Class SuspendInfo

    ''' <summary>
    ''' A plain Boolean, so it is always written. Only the begin and end times of the window are
    ''' optional.
    ''' </summary>
    Private suspendField As Boolean

    ''' <summary>
    ''' The begin and end each have their own Specified flag. An open-ended window can be sent with
    ''' just one of them, and nothing here checks how the two are ordered.
    ''' </summary>
    Private suspendBeginField As Date

    Private suspendBeginFieldSpecified As Boolean

    Private suspendEndField As Date

    Private suspendEndFieldSpecified As Boolean

    Public Property Suspend() As Boolean
        Get
            Return Me.suspendField
        End Get
        Set
            Me.suspendField = value
        End Set
    End Property

    Public Property SuspendBegin() As Date
        Get
            Return Me.suspendBeginField
        End Get
        Set
            Me.suspendBeginField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property SuspendBeginSpecified() As Boolean
        Get
            Return Me.suspendBeginFieldSpecified
        End Get
        Set
            Me.suspendBeginFieldSpecified = value
        End Set
    End Property

    Public Property SuspendEnd() As Date
        Get
            Return Me.suspendEndField
        End Get
        Set
            Me.suspendEndField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property SuspendEndSpecified() As Boolean
        Get
            Return Me.suspendEndFieldSpecified
        End Get
        Set
            Me.suspendEndFieldSpecified = value
        End Set
    End Property
End Class


<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
 System.SerializableAttribute(),
 System.Diagnostics.DebuggerStepThroughAttribute(),
 System.ComponentModel.DesignerCategoryAttribute("code"),
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/permission")>
Partial Public Class NotifyPermissionCoding

    ''' <summary>
    ''' It has no Specified flag, so the date is always written. A notification built without
    ''' setting it sends the Date default of 0001-01-01 at midnight.
    ''' </summary>
    Private codingDateField As Date

    Private permissionSerialNumberField As String

    ''' <summary>
    ''' Always written, even when False, because it is a plain Boolean without a companion flag.
    ''' </summary>
    Private codedOnPointOfSaleField As Boolean

    ''' <summary>
    ''' The three point-of-coding strings are independent and are each omitted when Nothing. Nothing
    ''' here ties their presence to CodedOnPointOfSale.
    ''' </summary>
    Private pointOfCodingIdField As String

    Private pointOfCodingNameField As String

    Private pointOfCodingResortIdField As String

    Public Property CodingDate() As Date
        Get
            Return Me.codingDateField
        End Get
        Set
            Me.codingDateField = value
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

    Public Property CodedOnPointOfSale() As Boolean
        Get
            Return Me.codedOnPointOfSaleField
        End Get
        Set
            Me.codedOnPointOfSaleField = value
        End Set
    End Property

    Public Property PointOfCodingId() As String
        Get
            Return Me.pointOfCodingIdField
        End Get
        Set
            Me.pointOfCodingIdField = value
        End Set
    End Property

    Public Property PointOfCodingName() As String
        Get
            Return Me.pointOfCodingNameField
        End Get
        Set
            Me.pointOfCodingNameField = value
        End Set
    End Property

    Public Property PointOfCodingResortId() As String
        Get
            Return Me.pointOfCodingResortIdField
        End Get
        Set
            Me.pointOfCodingResortIdField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
 System.SerializableAttribute(),
 System.Diagnostics.DebuggerStepThroughAttribute(),
 System.ComponentModel.DesignerCategoryAttribute("code"),
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common"),
 System.Xml.Serialization.XmlIncludeAttribute(GetType(DateTimeAttributeValue)),
 System.Xml.Serialization.XmlIncludeAttribute(GetType(BinaryAttributeValue)),
 System.Xml.Serialization.XmlIncludeAttribute(GetType(DecimalAttributeValue)),
 System.Xml.Serialization.XmlIncludeAttribute(GetType(ImageAttributeValue)),
 System.Xml.Serialization.XmlIncludeAttribute(GetType(LongAttributeValue)),
 System.Xml.Serialization.XmlIncludeAttribute(GetType(BooleanAttributeValue)),
 System.Xml.Serialization.XmlIncludeAttribute(GetType(DateAttributeValue)),
 System.Xml.Serialization.XmlIncludeAttribute(GetType(StringAttributeValue)),
 System.Xml.Serialization.XmlIncludeAttribute(GetType(UnsignedLongAttributeValue)),
 System.Xml.Serialization.XmlIncludeAttribute(GetType(IntAttributeValue))>
Partial Public MustInherit Class AttributeValue

End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
 System.SerializableAttribute(),
 System.Diagnostics.DebuggerStepThroughAttribute(),
 System.ComponentModel.DesignerCategoryAttribute("code"),
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")>
Partial Public Class BooleanAttributeValue
    Inherits AttributeValue

    ''' <summary>
    ''' The wrapped value sits in a field named after its role. As a Boolean it is always
    ''' serialized, so a wrapper built with the empty constructor sends False.
    ''' </summary>
    Private valueField As Boolean

    Public Property Value() As Boolean
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
        End Set
    End Property

    ''' <summary>
    ''' A convenience constructor that wraps a value in one expression, for example New
    ''' BooleanAttributeValue(True), before it is assigned to Attribute.Value.
    ''' </summary>
    Public Sub New(_value As Boolean)
        valueField = _value
    End Sub

    ''' <summary>
    ''' XmlSerializer needs a public parameterless constructor to create instances on read.
    ''' Declaring the constructor above removes the implicit one, so this empty one must stay.
    ''' </summary>
    Public Sub New()

    End Sub

End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
 System.SerializableAttribute(),
 System.Diagnostics.DebuggerStepThroughAttribute(),
 System.ComponentModel.DesignerCategoryAttribute("code"),
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")>
Partial Public Class DateTimeAttributeValue
    Inherits AttributeValue

    ''' <summary>
    ''' Serialized as a full date and time. An instance whose value was never set sends the Date
    ''' default of 0001-01-01 at midnight.
    ''' </summary>
    Private valueField As Date

    Public Property Value() As Date
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
 System.SerializableAttribute(),
 System.Diagnostics.DebuggerStepThroughAttribute(),
 System.ComponentModel.DesignerCategoryAttribute("code"),
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")>
Partial Public Class DateAttributeValue
    Inherits AttributeValue

    Private valueField As Date

    ''' <summary>
    ''' DataType date writes only the calendar day, so any time of day on the value is dropped on
    ''' output and reads back as midnight.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>
    Public Property Value() As Date
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
        End Set
    End Property
End Class



<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
 System.SerializableAttribute(),
 System.Diagnostics.DebuggerStepThroughAttribute(),
 System.ComponentModel.DesignerCategoryAttribute("code"),
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")>
Partial Public Class UnsignedLongAttributeValue
    Inherits AttributeValue

    ''' <summary>
    ''' ULong covers 0 to 18446744073709551615 and cannot hold negative numbers. LongAttributeValue
    ''' is the signed counterpart.
    ''' </summary>
    Private valueField As ULong

    Public Property Value() As ULong
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
        End Set
    End Property
End Class


<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
 System.SerializableAttribute(),
 System.Diagnostics.DebuggerStepThroughAttribute(),
 System.ComponentModel.DesignerCategoryAttribute("code"),
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")>
Partial Public Class LongAttributeValue
    Inherits AttributeValue

    ''' <summary>
    ''' Signed 64-bit, so it covers -9223372036854775808 to 9223372036854775807. It is always
    ''' written, with 0 as the default.
    ''' </summary>
    Private valueField As Long

    Public Property Value() As Long
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
 System.SerializableAttribute(),
 System.Diagnostics.DebuggerStepThroughAttribute(),
 System.ComponentModel.DesignerCategoryAttribute("code"),
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")>
Partial Public Class DecimalAttributeValue
    Inherits AttributeValue

    ''' <summary>
    ''' Keeps exact decimal digits, unlike a floating-point type. It is always serialized, and a
    ''' wrapper made with the empty constructor sends 0.
    ''' </summary>
    Private valueField As Decimal

    Public Property Value() As Decimal
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
        End Set
    End Property

    ''' <summary>
    ''' Lets callers wrap an amount in a single expression when they fill Attribute.Value.
    ''' </summary>
    Public Sub New(_value As Decimal)
        valueField = _value
    End Sub

    ''' <summary>
    ''' Required for XmlSerializer, because the constructor above removes the implicit parameterless
    ''' one. Deleting it breaks reading this type.
    ''' </summary>
    Public Sub New()

    End Sub
End Class


<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
 System.SerializableAttribute(),
 System.Diagnostics.DebuggerStepThroughAttribute(),
 System.ComponentModel.DesignerCategoryAttribute("code"),
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")>
Partial Public Class Attribute

    ''' <summary>
    ''' An Attribute combines an id, localized names, a key and one typed value. Only the sort order
    ''' is optional among the value-type members.
    ''' </summary>
    Private attributeTypeIdField As String

    ''' <summary>
    ''' One entry per language. Nothing here prevents two entries with the same LanguageCode.
    ''' </summary>
    Private nameField() As LocalizedText

    Private keyField As String

    ''' <summary>
    ''' Typed as the abstract base, so on write the concrete subclass is tagged with xsi:type, and
    ''' only the subclasses listed in XmlInclude on AttributeValue are recognised on read.
    ''' </summary>
    Private valueField As AttributeValue

    ''' <summary>
    ''' IsVariable and Category are always emitted. An unset Category carries the enum's underlying
    ''' value 0.
    ''' </summary>
    Private isVariableField As Boolean

    Private categoryField As AttributeCategoryEnum

    Private metaInfoField As String

    ''' <summary>
    ''' Sent only while SortOrderSpecified is True. Otherwise the attribute has no order on the
    ''' wire, rather than order 0.
    ''' </summary>
    Private sortOrderField As ULong

    Private sortOrderFieldSpecified As Boolean

    Public Property AttributeTypeId() As String
        Get
            Return Me.attributeTypeIdField
        End Get
        Set
            Me.attributeTypeIdField = value
        End Set
    End Property

    ''' <summary>
    ''' Each entry is written as a LocalizedText element inside a Name wrapper, and Nothing entries
    ''' in the array are skipped.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=False)>
    Public Property Name() As LocalizedText()
        Get
            Return Me.nameField
        End Get
        Set
            Me.nameField = value
        End Set
    End Property

    Public Property Key() As String
        Get
            Return Me.keyField
        End Get
        Set
            Me.keyField = value
        End Set
    End Property

    Public Property Value() As AttributeValue
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
        End Set
    End Property

    Public Property IsVariable() As Boolean
        Get
            Return Me.isVariableField
        End Get
        Set
            Me.isVariableField = value
        End Set
    End Property

    Public Property Category() As AttributeCategoryEnum
        Get
            Return Me.categoryField
        End Get
        Set
            Me.categoryField = value
        End Set
    End Property

    Public Property MetaInfo() As String
        Get
            Return Me.metaInfoField
        End Get
        Set
            Me.metaInfoField = value
        End Set
    End Property

    Public Property SortOrder() As ULong
        Get
            Return Me.sortOrderField
        End Get
        Set
            Me.sortOrderField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property SortOrderSpecified() As Boolean
        Get
            Return Me.sortOrderFieldSpecified
        End Get
        Set
            Me.sortOrderFieldSpecified = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
 System.SerializableAttribute(),
 System.Diagnostics.DebuggerStepThroughAttribute(),
 System.ComponentModel.DesignerCategoryAttribute("code"),
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")>
Partial Public Class LocalizedText

    ''' <summary>
    ''' An enum with no Specified flag, so every localized text carries a language. When unset it is
    ''' the enum's underlying value 0.
    ''' </summary>
    Private languageCodeField As LanguageCodeEnum

    Private textField As String

    Public Property LanguageCode() As LanguageCodeEnum
        Get
            Return Me.languageCodeField
        End Get
        Set
            Me.languageCodeField = value
        End Set
    End Property

    Public Property Text() As String
        Get
            Return Me.textField
        End Get
        Set
            Me.textField = value
        End Set
    End Property

    ''' <summary>
    ''' Fills both fields at once, so a name entry can be built inline, for example while
    ''' constructing the array for Attribute.Name.
    ''' </summary>
    Public Sub New(languageCode As LanguageCodeEnum, text As String)
        Me.languageCodeField = languageCode
        Me.textField = text
    End Sub

    ''' <summary>
    ''' Kept for XmlSerializer, which cannot create LocalizedText through the two-argument
    ''' constructor above.
    ''' </summary>
    Public Sub New()

    End Sub
End Class
End Namespace
