' Price list data serialized as XML. A PriceList carries its id, localized names, optional
' validity dates, a template flag, a price type, a group id and a flat run of PriceListItem
' entries. Each item ties a time period and an optional quantity to a value, a priority,
' attributes, a unit price, and ValueUntil and IntervalStep values. An item can also name the
' additional product item or package item it belongs to. Only Quantity, ValidityStartDate and
' ValidityEndDate have Specified flags; every other value-typed member is always written.
Namespace GDTACommon

<System.SerializableAttribute()>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0")>
<System.Diagnostics.DebuggerStepThroughAttribute()>
<System.ComponentModel.DesignerCategoryAttribute("code")>
<System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog")>
Public Class PriceListItem

  Private timePeriodIdField As String

  Private quantityField As ULong

  ''' <summary>
  ''' While this is False the serializer leaves Quantity out. Priority and IsTemplate have no such
  ''' flag and are written even when never assigned.
  ''' </summary>
  Private quantityFieldSpecified As Boolean

  Private valueField As Value

  Private priorityField As ULong

  Private attributesField As Attribute()

  ''' <summary>
  ''' Both owner ids are plain strings, and each is left out of the XML while it is Nothing.
  ''' </summary>
  Private additionalProductItemOfIdField As String

  Private packageItemOfIdField As String

  Private isTemplateField As Boolean

  ''' <summary>
  ''' UnitPrice, ValueUntil and IntervalStep are object references, so each appears in the XML only
  ''' once it has been assigned.
  ''' </summary>
  Private unitPriceField As Money

  Private valueUntilField As Value

  Private intervalStepField As Value

  Public Sub New()
  End Sub

  Public Property TimePeriodId() As String
    Get
      Return Me.timePeriodIdField
    End Get
    Set
      Me.timePeriodIdField = value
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

  Public Property Value() As Value
    Get
      Return Me.valueField
    End Get
    Set
      Me.valueField = value
    End Set
  End Property

  Public Property Priority() As ULong
    Get
      Return Me.priorityField
    End Get
    Set
      Me.priorityField = value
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

  Public Property AdditionalProductItemOfId() As String
    Get
      Return Me.additionalProductItemOfIdField
    End Get
    Set
      Me.additionalProductItemOfIdField = value
    End Set
  End Property

  Public Property PackageItemOfId() As String
    Get
      Return Me.packageItemOfIdField
    End Get
    Set
      Me.packageItemOfIdField = value
    End Set
  End Property

  Public Property IsTemplate() As Boolean
    Get
      Return Me.isTemplateField
    End Get
    Set
      Me.isTemplateField = value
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

  Public Property ValueUntil() As Value
    Get
      Return Me.valueUntilField
    End Get
    Set
      Me.valueUntilField = value
    End Set
  End Property

  Public Property IntervalStep() As Value
    Get
      Return Me.intervalStepField
    End Get
    Set
      Me.intervalStepField = value
    End Set
  End Property

End Class

<System.SerializableAttribute()>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0")>
<System.Diagnostics.DebuggerStepThroughAttribute()>
<System.ComponentModel.DesignerCategoryAttribute("code")>
<System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog")>
Public Class PriceList

  Private idField As String

  Private nameField As LocalizedText()

  Private validityStartDateField As DateTime

  ''' <summary>
  ''' ValidityStartDate has no DataType setting, so it is written as a full date and time, and only
  ''' while this flag is True. A missing element reads back as DateTime.MinValue with the flag
  ''' False.
  ''' </summary>
  Private validityStartDateFieldSpecified As Boolean

  Private validityEndDateField As DateTime

  Private validityEndDateFieldSpecified As Boolean

  Private isTemplateField As Boolean

  Private typeField As PriceTypeEnum

  Private priceListItemField As PriceListItem()

  Private groupIdField As String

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

  ''' <summary>
  ''' Wrapped list of LocalizedText entries from the common namespace, so one name can hold several
  ''' entries.
  ''' </summary>
  <System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common", IsNullable:=False)>
  Public Property Name() As LocalizedText()
    Get
      Return Me.nameField
    End Get
    Set
      Me.nameField = value
    End Set
  End Property

  Public Property ValidityStartDate() As DateTime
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

  Public Property ValidityEndDate() As DateTime
    Get
      Return Me.validityEndDateField
    End Get
    Set
      Me.validityEndDateField = value
    End Set
  End Property

  ''' <summary>
  ''' Same switch for ValidityEndDate. The two dates are stored separately, so either one can be
  ''' present without the other.
  ''' </summary>
  <System.Xml.Serialization.XmlIgnoreAttribute()>
  Public Property ValidityEndDateSpecified() As Boolean
    Get
      Return Me.validityEndDateFieldSpecified
    End Get
    Set
      Me.validityEndDateFieldSpecified = value
    End Set
  End Property

  Public Property IsTemplate() As Boolean
    Get
      Return Me.isTemplateField
    End Get
    Set
      Me.isTemplateField = value
    End Set
  End Property

  Public Property Type() As PriceTypeEnum
    Get
      Return Me.typeField
    End Get
    Set
      Me.typeField = value
    End Set
  End Property

  ''' <summary>
  ''' XmlElement flattens the array: each item becomes its own PriceListItem element directly inside
  ''' PriceList. Name, by contrast, keeps an enclosing wrapper element.
  ''' </summary>
  <System.Xml.Serialization.XmlElementAttribute("PriceListItem")>
  Public Property PriceListItem() As PriceListItem()
    Get
      Return Me.priceListItemField
    End Get
    Set
      Me.priceListItemField = value
    End Set
  End Property

  Public Property GroupId() As String
    Get
      Return Me.groupIdField
    End Get
    Set
      Me.groupIdField = value
    End Set
  End Property

End Class
End Namespace
