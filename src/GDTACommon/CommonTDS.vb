' Holds the catalog data objects that XmlSerializer reads and writes as XML in the catalog
' namespace. Each public property reads or writes one private field. Optional numeric elements
' come as a value plus a matching ...Specified flag. PackageItem nests a VariableQuantityInput,
' and AdditionalProductItem nests attribute and print mask map arrays. The three map-item types
' each pair a key object with a value object, and their key types can also take two category ids
' through a constructor. Apart from those constructors, no member computes or checks anything.
Namespace GDTACommon

''' <summary>
''' Two optional bounds, each stored as a value field plus a flag that decides whether XmlSerializer
''' writes it. Both are ULong, so a bound can run from 0 up to 18446744073709551615 and can never be
''' negative.
''' </summary>
<System.SerializableAttribute()>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0")>
<System.Diagnostics.DebuggerStepThroughAttribute()>
<System.ComponentModel.DesignerCategoryAttribute("code")>
<System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog")>
Public Class VariableQuantityInput

  Private minQuantityField As ULong

  ''' <summary>
  ''' XmlSerializer writes MinQuantity only while this flag is True, and sets the flag to True when
  ''' a document it reads contains the element. Example: MinQuantity = 5 with the flag left False
  ''' produces no MinQuantity element, and reading that XML back gives 0 with the flag False.
  ''' </summary>
  Private minQuantityFieldSpecified As Boolean

  Private maxQuantityField As ULong

  Private maxQuantityFieldSpecified As Boolean

  Public Sub New()
  End Sub

  Public Property MinQuantity() As ULong
    Get
      Return Me.minQuantityField
    End Get
    Set
      Me.minQuantityField = value
    End Set
  End Property

  ''' <summary>
  ''' XmlIgnore keeps the flag out of the XML. It works only as the switch for MinQuantity through
  ''' the shared name pattern, so renaming either member breaks the pairing.
  ''' </summary>
  <System.Xml.Serialization.XmlIgnoreAttribute()>
  Public Property MinQuantitySpecified() As Boolean
    Get
      Return Me.minQuantityFieldSpecified
    End Get
    Set
      Me.minQuantityFieldSpecified = value
    End Set
  End Property

  Public Property MaxQuantity() As ULong
    Get
      Return Me.maxQuantityField
    End Get
    Set
      Me.maxQuantityField = value
    End Set
  End Property

  ''' <summary>
  ''' Same pairing as MinQuantitySpecified. Set this to True after assigning MaxQuantity, or the
  ''' bound is left out without any error.
  ''' </summary>
  <System.Xml.Serialization.XmlIgnoreAttribute()>
  Public Property MaxQuantitySpecified() As Boolean
    Get
      Return Me.maxQuantityFieldSpecified
    End Get
    Set
      Me.maxQuantityFieldSpecified = value
    End Set
  End Property

End Class

''' <summary>
''' One entry of a package: a product id with an optional quantity, an optional sort order, an
''' optional nested quantity range, a consumer category id and attributes. Reference-typed members
''' that are Nothing are left out of the XML, while Quantity and SortOrder depend on their Specified
''' flags.
''' </summary>
<System.SerializableAttribute()>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0")>
<System.Diagnostics.DebuggerStepThroughAttribute()>
<System.ComponentModel.DesignerCategoryAttribute("code")>
<System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog")>
Public Class PackageItem

  Private productIdField As String

  Private quantityField As ULong

  ''' <summary>
  ''' While this is False the serializer skips Quantity. After reading, a Quantity of 0 with this
  ''' flag False means the element was absent, not that the quantity was zero.
  ''' </summary>
  Private quantityFieldSpecified As Boolean

  ''' <summary>
  ''' Written as a nested VariablePackageItem element. Its own bounds still need their Specified
  ''' flags set before they appear inside it.
  ''' </summary>
  Private variablePackageItemField As VariableQuantityInput

  Private consumerCategoryIdField As String

  Private attributesField As Attribute()

  Private sortOrderField As ULong

  Private sortOrderFieldSpecified As Boolean

  Public Sub New()
  End Sub

  Public Property ProductId() As String
    Get
      Return Me.productIdField
    End Get
    Set
      Me.productIdField = value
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

  <System.Xml.Serialization.XmlIgnoreAttribute()>
  Public Property QuantitySpecified() As Boolean
    Get
      Return Me.quantityFieldSpecified
    End Get
    Set
      Me.quantityFieldSpecified = value
    End Set
  End Property

  Public Property VariablePackageItem() As VariableQuantityInput
    Get
      Return Me.variablePackageItemField
    End Get
    Set
      Me.variablePackageItemField = value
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

  ''' <summary>
  ''' Written as an Attributes wrapper element whose Attribute children belong to the common
  ''' namespace, not the catalog one. IsNullable False means Nothing entries get no element, and a
  ''' Nothing array writes no wrapper at all.
  ''' </summary>
  <System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common", IsNullable:=False)>
  Public Property Attributes() As Attribute()
    Get
      Return Me.attributesField
    End Get
    Set
      Me.attributesField = value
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

  ''' <summary>
  ''' Pairs with SortOrder the same way QuantitySpecified pairs with Quantity.
  ''' </summary>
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

''' <summary>
''' Record of three strings; any string that is Nothing is left out of the XML.
''' </summary>
<System.SerializableAttribute()>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0")>
<System.Diagnostics.DebuggerStepThroughAttribute()>
<System.ComponentModel.DesignerCategoryAttribute("code")>
<System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog")>
Public Class ValidationProvider

  Private idField As String

  Private nameField As String

  Private additionalNameField As String

  Public Sub New()
  End Sub

  Public Property Id() As String
    Get
      Return Me.idField
    End Get
    Set
      Me.idField = value
    End Set
  End Property

  Public Property Name() As String
    Get
      Return Me.nameField
    End Get
    Set
      Me.nameField = value
    End Set
  End Property

  Public Property AdditionalName() As String
    Get
      Return Me.additionalNameField
    End Get
    Set
      Me.additionalNameField = value
    End Set
  End Property

End Class

''' <summary>
''' Value half of a print mask map entry: the two ids that PrintMaskMapItem pairs with a
''' PrintMaskMapItemKey.
''' </summary>
<System.SerializableAttribute()>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0")>
<System.Diagnostics.DebuggerStepThroughAttribute()>
<System.ComponentModel.DesignerCategoryAttribute("code")>
<System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog")>
Public Class PrintMaskMapItemValue

  Private printMaskIdField As String

  Private ticketMediaIdField As String

  Public Sub New()
  End Sub

  Public Property PrintMaskId() As String
    Get
      Return Me.printMaskIdField
    End Get
    Set
      Me.printMaskIdField = value
    End Set
  End Property

  Public Property TicketMediaId() As String
    Get
      Return Me.ticketMediaIdField
    End Get
    Set
      Me.ticketMediaIdField = value
    End Set
  End Property

End Class

''' <summary>
''' Key half of a print mask map entry, built from a ticket media type, consumer and price category
''' ids, attributes and a print mask usage. The two enum members have no Specified flag, so they are
''' always written, even when never assigned.
''' </summary>
<System.SerializableAttribute()>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0")>
<System.Diagnostics.DebuggerStepThroughAttribute()>
<System.ComponentModel.DesignerCategoryAttribute("code")>
<System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog")>
Public Class PrintMaskMapItemKey

  Private ticketMediaTypeField As TicketMediaTypeEnum

  Private consumerCategoryIdField As String

  Private priceCategoryIdField As String

  Private attributesField As Attribute()

  Private printMaskUsageField As PrintMaskUsageEnum

  Public Sub New()
  End Sub

  Public Property TicketMediaType() As TicketMediaTypeEnum
    Get
      Return Me.ticketMediaTypeField
    End Get
    Set
      Me.ticketMediaTypeField = value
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

  ''' <summary>
  ''' Same wrapper layout as PackageItem.Attributes, with child elements in the common namespace.
  ''' </summary>
  <System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common", IsNullable:=False)>
  Public Property Attributes() As Attribute()
    Get
      Return Me.attributesField
    End Get
    Set
      Me.attributesField = value
    End Set
  End Property

  Public Property PrintMaskUsage() As PrintMaskUsageEnum
    Get
      Return Me.printMaskUsageField
    End Get
    Set
      Me.printMaskUsageField = value
    End Set
  End Property

End Class

''' <summary>
''' Holds one key/value pair of the print mask map and does no matching of its own. Either half may
''' be Nothing, and a Nothing half is simply omitted.
''' </summary>
<System.SerializableAttribute()>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0")>
<System.Diagnostics.DebuggerStepThroughAttribute()>
<System.ComponentModel.DesignerCategoryAttribute("code")>
<System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog")>
Public Class PrintMaskMapItem

  Private keyField As PrintMaskMapItemKey

  Private valueField As PrintMaskMapItemValue

  Public Sub New()
  End Sub

  Public Property Key() As PrintMaskMapItemKey
    Get
      Return Me.keyField
    End Get
    Set
      Me.keyField = value
    End Set
  End Property

  Public Property Value() As PrintMaskMapItemValue
    Get
      Return Me.valueField
    End Get
    Set
      Me.valueField = value
    End Set
  End Property

End Class

''' <summary>
''' Product attached to another product, with a quantity, usage type, same-ticket flag, consumer
''' category ids, attributes and its own print mask map.
''' </summary>
<System.SerializableAttribute()>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0")>
<System.Diagnostics.DebuggerStepThroughAttribute()>
<System.ComponentModel.DesignerCategoryAttribute("code")>
<System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog")>
Public Class AdditionalProductItem

  Private productIdField As String

  ''' <summary>
  ''' Unlike PackageItem.Quantity, this Quantity has no Specified partner, so it is always written,
  ''' as 0 when never set.
  ''' </summary>
  Private quantityField As ULong

  Private usageTypeField As AdditionalProductUsageEnum

  Private issueOnSameTicketField As Boolean

  Private consumerCategoryIdsField As String()

  Private attributesField As Attribute()

  Private printMaskMapField As PrintMaskMapItem()

  ''' <summary>
  ''' A Boolean already starts as False, so this line only states the default. False is also what
  ''' gets written when nobody sets IssueOnSameTicket, because the property has no Specified flag.
  ''' </summary>
  Public Sub New()
    Me.issueOnSameTicketField = False
  End Sub

  Public Property ProductId() As String
    Get
      Return Me.productIdField
    End Get
    Set
      Me.productIdField = value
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

  Public Property UsageType() As AdditionalProductUsageEnum
    Get
      Return Me.usageTypeField
    End Get
    Set
      Me.usageTypeField = value
    End Set
  End Property

  Public Property IssueOnSameTicket() As Boolean
    Get
      Return Me.issueOnSameTicketField
    End Get
    Set
      Me.issueOnSameTicketField = value
    End Set
  End Property

  ''' <summary>
  ''' Written as a ConsumerCategoryIds wrapper with one CategoryId child per string, in the common
  ''' namespace. Nothing strings in the array get no element.
  ''' </summary>
  <System.Xml.Serialization.XmlArrayItemAttribute("CategoryId", [Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common", IsNullable:=False)>
  Public Property ConsumerCategoryIds() As String()
    Get
      Return Me.consumerCategoryIdsField
    End Get
    Set
      Me.consumerCategoryIdsField = value
    End Set
  End Property

  <System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common", IsNullable:=False)>
  Public Property Attributes() As Attribute()
    Get
      Return Me.attributesField
    End Get
    Set
      Me.attributesField = value
    End Set
  End Property

  ''' <summary>
  ''' Each entry becomes a PrintMaskMapItem element inside a PrintMaskMap wrapper. No namespace is
  ''' given, so the entries stay in the catalog namespace.
  ''' </summary>
  <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=False)>
  Public Property PrintMaskMap() As PrintMaskMapItem()
    Get
      Return Me.printMaskMapField
    End Get
    Set
      Me.printMaskMapField = value
    End Set
  End Property

End Class

''' <summary>
''' Wraps one AdditionalProductItem, so a map entry's value sits one element deeper than the item
''' itself.
''' </summary>
<System.SerializableAttribute()>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0")>
<System.Diagnostics.DebuggerStepThroughAttribute()>
<System.ComponentModel.DesignerCategoryAttribute("code")>
<System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog")>
Public Class AdditionalProductItemMapItemValue

  Private additionalProductItemField As AdditionalProductItem

  Public Sub New()
  End Sub

  Public Property AdditionalProductItem() As AdditionalProductItem
    Get
      Return Me.additionalProductItemField
    End Get
    Set
      Me.additionalProductItemField = value
    End Set
  End Property

End Class


''' <summary>
''' Key of an additional product map entry, made of a consumer category id and a price category id.
''' </summary>
<System.SerializableAttribute()>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0")>
<System.Diagnostics.DebuggerStepThroughAttribute()>
<System.ComponentModel.DesignerCategoryAttribute("code")>
<System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog")>
Public Class AdditionalProductItemMapItemKey

  Private consumerCategoryIdField As String

  Private priceCategoryIdField As String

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

  ''' <summary>
  ''' The parameters share the property names. The Me. qualifier makes each left side the property,
  ''' so the setters run with the parameter values.
  ''' </summary>
  Public Sub New(ByVal ConsumerCategoryId As String, ByVal PriceCategoryId As String)

    Me.ConsumerCategoryId = ConsumerCategoryId
    Me.PriceCategoryId = PriceCategoryId

  End Sub

  ''' <summary>
  ''' XmlSerializer needs a public parameterless constructor to create the key while reading. This
  ''' one must stay even though the two-argument form is the convenient one.
  ''' </summary>
  Public Sub New()

  End Sub
End Class

''' <summary>
''' Map entry that pairs a category key with an additional product value.
''' </summary>
<System.SerializableAttribute()>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0")>
<System.Diagnostics.DebuggerStepThroughAttribute()>
<System.ComponentModel.DesignerCategoryAttribute("code")>
<System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog")>
Public Class AdditionalProductItemMapItem

  Private keyField As AdditionalProductItemMapItemKey

  Private valueField As AdditionalProductItemMapItemValue

  Public Property Key() As AdditionalProductItemMapItemKey
    Get
      Return Me.keyField
    End Get
    Set
      Me.keyField = value
    End Set
  End Property

  Public Property Value() As AdditionalProductItemMapItemValue
    Get
      Return Me.valueField
    End Get
    Set
      Me.valueField = value
    End Set
  End Property

  ''' <summary>
  ''' Builds a new key from the two ids and stores the given value object by reference, so later
  ''' changes to that object show through this entry. Example: New AdditionalProductItemMapItem("A",
  ''' "B", v) gives Key.ConsumerCategoryId "A", Key.PriceCategoryId "B" and Value v.
  ''' </summary>
  Public Sub New(ByVal ConsumerCategoryId As String, ByVal PriceCategoryId As String, ByVal Value As AdditionalProductItemMapItemValue)

    Me.Key = New AdditionalProductItemMapItemKey(ConsumerCategoryId, PriceCategoryId)
    Me.Value = Value

  End Sub

  ''' <summary>
  ''' Parameterless form used by XmlSerializer. Key and Value stay Nothing until they are set.
  ''' </summary>
  Public Sub New()

  End Sub
End Class

''' <summary>
''' Two Money bounds; each one is left out of the XML while it is Nothing.
''' </summary>
<System.SerializableAttribute()>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0")>
<System.Diagnostics.DebuggerStepThroughAttribute()>
<System.ComponentModel.DesignerCategoryAttribute("code")>
<System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog")>
Public Class VariablePriceInput

  Private variablePriceMinField As Money

  Private variablePriceMaxField As Money

  Public Sub New()
  End Sub

  Public Property VariablePriceMin() As Money
    Get
      Return Me.variablePriceMinField
    End Get
    Set
      Me.variablePriceMinField = value
    End Set
  End Property

  Public Property VariablePriceMax() As Money
    Get
      Return Me.variablePriceMaxField
    End Get
    Set
      Me.variablePriceMaxField = value
    End Set
  End Property

End Class

''' <summary>
''' Links a consumer and price category pair to one or more price list ids and a calculation mode.
''' </summary>
<System.SerializableAttribute()>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0")>
<System.Diagnostics.DebuggerStepThroughAttribute()>
<System.ComponentModel.DesignerCategoryAttribute("code")>
<System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog")>
Public Class PriceMap

  Private consumerCategoryIdField As String

  Private priceCategoryIdField As String

  Private priceListIdField As String()

  Private modeField As CalculationModeEnum

  Public Sub New()
  End Sub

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

  ''' <summary>
  ''' XmlElement on an array drops the wrapper: each id is written as its own PriceListId element
  ''' directly inside PriceMap. A Nothing or empty array writes no element at all.
  ''' </summary>
  <System.Xml.Serialization.XmlElementAttribute("PriceListId")>
  Public Property PriceListId() As String()
    Get
      Return Me.priceListIdField
    End Get
    Set
      Me.priceListIdField = value
    End Set
  End Property

  ''' <summary>
  ''' No Specified flag, so Mode is always written.
  ''' </summary>
  Public Property Mode() As CalculationModeEnum
    Get
      Return Me.modeField
    End Get
    Set
      Me.modeField = value
    End Set
  End Property

End Class

''' <summary>
''' Wraps a single Attribute as the value of an attribute map entry.
''' </summary>
<System.SerializableAttribute()>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0")>
<System.Diagnostics.DebuggerStepThroughAttribute()>
<System.ComponentModel.DesignerCategoryAttribute("code")>
<System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog")>
Public Class AttributeMapItemValue

  Private attributeField As Attribute

  Public Sub New()
  End Sub

  Public Property Attribute() As Attribute
    Get
      Return Me.attributeField
    End Get
    Set
      Me.attributeField = value
    End Set
  End Property

End Class

''' <summary>
''' Holds the same two category ids as AdditionalProductItemMapItemKey, but is a separate type, so
''' one key cannot be passed where the other is expected.
''' </summary>
<System.SerializableAttribute()>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0")>
<System.Diagnostics.DebuggerStepThroughAttribute()>
<System.ComponentModel.DesignerCategoryAttribute("code")>
<System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog")>
Public Class AttributeMapItemKey

  Private consumerCategoryIdField As String

  Private priceCategoryIdField As String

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

  ''' <summary>
  ''' Copies both ids through the property setters. Either id may be Nothing, which leaves that
  ''' element out when the key is serialized.
  ''' </summary>
  Public Sub New(ByVal ConsumerCategoryId As String, ByVal PriceCategoryId As String)
    Me.ConsumerCategoryId = ConsumerCategoryId
    Me.PriceCategoryId = PriceCategoryId
  End Sub

  Public Sub New()

  End Sub
End Class

''' <summary>
''' Attribute map entry pairing a key object with a value object.
''' </summary>
<System.SerializableAttribute()>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0")>
<System.Diagnostics.DebuggerStepThroughAttribute()>
<System.ComponentModel.DesignerCategoryAttribute("code")>
<System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog")>
Public Class AttributeMapItem

  Private keyField As AttributeMapItemKey

  Private valueField As AttributeMapItemValue

  Public Property Key() As AttributeMapItemKey
    Get
      Return Me.keyField
    End Get
    Set
      Me.keyField = value
    End Set
  End Property

  Public Property Value() As AttributeMapItemValue
    Get
      Return Me.valueField
    End Get
    Set
      Me.valueField = value
    End Set
  End Property

  ''' <summary>
  ''' Visual Basic ignores case, so Me.key and Me.value are the Key and Value properties, while the
  ''' bare key and value are the parameters. Both objects are stored by reference.
  ''' </summary>
  Public Sub New(ByVal key As AttributeMapItemKey, ByVal value As AttributeMapItemValue)

    Me.key = key
    Me.value = value

  End Sub

  ''' <summary>
  ''' Needed by XmlSerializer; both halves remain Nothing.
  ''' </summary>
  Public Sub New()

  End Sub
End Class

End Namespace
