' Defines the XML-serializable catalog model: a Catalog root holds arrays of products, price
' lists, tax rates, categories and other lookups, and products form a hierarchy in which the
' abstract Product is specialised by MerchandizeProduct and then by PackageProduct, TicketProduct
' and ValidationProduct. XmlSerializer drives the mapping through attributes. XmlInclude lets a
' Product-typed slot carry any subclass, each XxxSpecified flag decides whether its value-typed
' partner is written, and DefaultValue lets matching values be left out. Catalog.Serialize and
' Deserialize pass the root to XmlManager. Clean can be run first to turn empty arrays anywhere in
' the object graph into Nothing.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace GDTACommon
''' <summary>
''' Links one consumer category and one price category to a calculation rule; products hold a list
''' of these in CalculationSettings.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog")>  _
Public Class CalculationSetting
    
    Private consumerCategoryIdField As String
    
    Private priceCategoryIdField As String
    
    ''' <summary>
    ''' An enum is a value type, so this always holds some value; whether that value reaches the XML
    ''' depends only on calculationRuleFieldSpecified.
    ''' </summary>
    Private calculationRuleField As CalculationCodeEnum
    
    ''' <summary>
    ''' XmlSerializer writes CalculationRule only while this is True, and sets it True when it reads
    ''' a document that contains the element.
    ''' </summary>
    Private calculationRuleFieldSpecified As Boolean
    
    '''<remarks/>
    Public Property ConsumerCategoryId() As String
        Get
            Return Me.consumerCategoryIdField
        End Get
        Set
            Me.consumerCategoryIdField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property PriceCategoryId() As String
        Get
            Return Me.priceCategoryIdField
        End Get
        Set
            Me.priceCategoryIdField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property CalculationRule() As CalculationCodeEnum
        Get
            Return Me.calculationRuleField
        End Get
        Set
            Me.calculationRuleField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property CalculationRuleSpecified() As Boolean
        Get
            Return Me.calculationRuleFieldSpecified
        End Get
        Set
            Me.calculationRuleFieldSpecified = value
        End Set
    End Property

    ''' <summary>
    ''' Sets both ids to empty strings rather than leaving them Nothing, so they are written as
    ''' empty elements and not omitted. CalculationRuleSpecified stays False here, so the rule is
    ''' written only after the caller also sets that flag to True.
    ''' </summary>
    Public Sub New(CalculationRule As CalculationCodeEnum)
        Me.ConsumerCategoryId = ""
        Me.PriceCategoryId = ""
        Me.CalculationRule = CalculationRule
    End Sub

    ''' <summary>
    ''' XmlSerializer needs this parameterless constructor to create instances while reading; the
    ''' ids stay Nothing and the rule flag stays False.
    ''' </summary>
    Public Sub New()

    End Sub
End Class

''' <summary>
''' Abstract base for every catalog product. The XmlInclude list lets the serializer write any of
''' the four concrete subclasses wherever a Product is declared, tagging each element with its
''' runtime type so it can be recreated on reading.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlIncludeAttribute(GetType(MerchandizeProduct)),  _
 System.Xml.Serialization.XmlIncludeAttribute(GetType(PackageProduct)),  _
 System.Xml.Serialization.XmlIncludeAttribute(GetType(TicketProduct)),  _
 System.Xml.Serialization.XmlIncludeAttribute(GetType(ValidationProduct)),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog")>  _
Public MustInherit Class [Product]
    
    Private idField As String
    
    ''' <summary>
    ''' The localized names sit in a Name wrapper element, and each item is qualified with the
    ''' common namespace rather than the catalog one.
    ''' </summary>
    Private nameField() As LocalizedText
    
    Private descriptionField() As LocalizedText
    
    Private isAdditionalProductOnlyField As Boolean
    
    ''' <summary>
    ''' Plain strings such as this one are left out of the XML when Nothing and written as an empty
    ''' element when set to an empty string.
    ''' </summary>
    Private accountNumberField As String
    
    Private taxRateIdField As String
    
    ''' <summary>
    ''' The initializer matches the DefaultValue on AutomaticReceipt. A False value is therefore not
    ''' written, and a document that omits the element reads back as False.
    ''' </summary>
    Private automaticReceiptField As Boolean = False
    
    Private productCategoryIdField As String
    
    ''' <summary>
    ''' Written as a wrapper element with one CategoryId child per id; PriceCategoryIds uses the
    ''' same item name.
    ''' </summary>
    Private consumerCategoryIdsField() As String
    
    Private priceCategoryIdsField() As String
    
    ''' <summary>
    ''' Each setting is written as a PriceCalculationSetting element inside the CalculationSettings
    ''' wrapper.
    ''' </summary>
    Private calculationSettingsField() As CalculationSetting
    
    Private attributesField() As AttributeMapItem
    
    ''' <summary>
    ''' Mapped with XmlElement, so each PriceMap becomes a repeated PriceMaps element directly under
    ''' the product with no wrapper; an empty array and Nothing both produce no element.
    ''' </summary>
    Private priceMapsField() As PriceMap
    
    ''' <summary>
    ''' SortOrder is written only when sortOrderFieldSpecified is True. A sort order of 0 with the
    ''' flag False therefore looks the same as an absent one.
    ''' </summary>
    Private sortOrderField As ULong
    
    Private sortOrderFieldSpecified As Boolean
    
    ''' <summary>
    ''' Nature follows the same rule: the value is ignored on output unless natureFieldSpecified is
    ''' True.
    ''' </summary>
    Private natureField As ProductNatureEnum
    
    Private natureFieldSpecified As Boolean
    
    ''' <summary>
    ''' Same pattern as automaticReceiptField: the initializer and the DefaultValue agree, so only
    ''' True is written.
    ''' </summary>
    Private onlySellableWithContractField As Boolean = False

    ''' <summary>
    ''' The class is MustInherit, so this constructor runs only as part of building a subclass
    ''' instance.
    ''' </summary>
    Public Sub New()

    End Sub
        
    '''<remarks/>
    Public Property Id() As String
        Get
            Return Me.idField
        End Get
        Set
            Me.idField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common", IsNullable:=false)>  _
    Public Property Name() As LocalizedText()
        Get
            Return Me.nameField
        End Get
        Set
            Me.nameField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common", IsNullable:=false)>  _
    Public Property Description() As LocalizedText()
        Get
            Return Me.descriptionField
        End Get
        Set
            Me.descriptionField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property IsAdditionalProductOnly() As Boolean
        Get
            Return Me.isAdditionalProductOnlyField
        End Get
        Set
            Me.isAdditionalProductOnlyField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property AccountNumber() As String
        Get
            Return Me.accountNumberField
        End Get
        Set
            Me.accountNumberField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property TaxRateId() As String
        Get
            Return Me.taxRateIdField
        End Get
        Set
            Me.taxRateIdField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.ComponentModel.DefaultValueAttribute(false)>  _
    Public Property AutomaticReceipt() As Boolean
        Get
            Return Me.automaticReceiptField
        End Get
        Set
            Me.automaticReceiptField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property ProductCategoryId() As String
        Get
            Return Me.productCategoryIdField
        End Get
        Set
            Me.productCategoryIdField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlArrayItemAttribute("CategoryId", [Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common", IsNullable:=false)>  _
    Public Property ConsumerCategoryIds() As String()
        Get
            Return Me.consumerCategoryIdsField
        End Get
        Set
            Me.consumerCategoryIdsField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlArrayItemAttribute("CategoryId", [Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common", IsNullable:=false)>  _
    Public Property PriceCategoryIds() As String()
        Get
            Return Me.priceCategoryIdsField
        End Get
        Set
            Me.priceCategoryIdsField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlArrayItemAttribute("PriceCalculationSetting", IsNullable:=false)>  _
    Public Property CalculationSettings() As CalculationSetting()
        Get
            Return Me.calculationSettingsField
        End Get
        Set
            Me.calculationSettingsField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>  _
    Public Property Attributes() As AttributeMapItem()
        Get
            Return Me.attributesField
        End Get
        Set
            Me.attributesField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("PriceMaps")>  _
    Public Property PriceMaps() As PriceMap()
        Get
            Return Me.priceMapsField
        End Get
        Set
            Me.priceMapsField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property SortOrder() As ULong
        Get
            Return Me.sortOrderField
        End Get
        Set
            Me.sortOrderField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property SortOrderSpecified() As Boolean
        Get
            Return Me.sortOrderFieldSpecified
        End Get
        Set
            Me.sortOrderFieldSpecified = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Nature() As ProductNatureEnum
        Get
            Return Me.natureField
        End Get
        Set
            Me.natureField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property NatureSpecified() As Boolean
        Get
            Return Me.natureFieldSpecified
        End Get
        Set
            Me.natureFieldSpecified = value
        End Set
    End Property

    <System.ComponentModel.DefaultValueAttribute(false)>
    Public Property OnlySellableWithContract() As Boolean
        Get
            Return Me.onlySellableWithContractField
        End Get
        Set(value As Boolean)
            Me.onlySellableWithContractField = value
        End Set
    End Property
End Class

''' <summary>
''' Concrete product with issue-quantity limits, default categories and optional additional items;
''' it is also the base of PackageProduct and TicketProduct. Its own XmlInclude list repeats those
''' subclasses so a MerchandizeProduct-typed slot can carry them.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlIncludeAttribute(GetType(PackageProduct)),  _
 System.Xml.Serialization.XmlIncludeAttribute(GetType(TicketProduct)),  _
 System.Xml.Serialization.XmlIncludeAttribute(GetType(ValidationProduct)),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog")>  _
Public Class MerchandizeProduct
    Inherits [Product]
    
    ''' <summary>
    ''' Initialized to match its DefaultValue, so only True is written and a missing element reads
    ''' as False.
    ''' </summary>
    Private contactRequiredField As Boolean = False
    
    Private variablePriceInputField As VariablePriceInput
    
    ''' <summary>
    ''' The maximum and minimum issue quantities each pair with a Specified flag. Set the flag True
    ''' together with the value, or the limit is not sent.
    ''' </summary>
    Private maxIssueQuantityField As ULong
    
    Private maxIssueQuantityFieldSpecified As Boolean
    
    Private minIssueQuantityField As ULong
    
    Private minIssueQuantityFieldSpecified As Boolean
    
    Private issueValidityPeriodIdField As String
    
    ''' <summary>
    ''' Items are written inside an AdditionalProductItems wrapper.
    ''' </summary>
    Private additionalProductItemsField() As AdditionalProductItemMapItem
    
    ''' <summary>
    ''' The two default category ids are plain strings; nothing here checks them against the
    ''' product's ConsumerCategoryIds or PriceCategoryIds arrays.
    ''' </summary>
    Private defaultConsumerCategoryIdField As String
    
    Private defaultPriceCategoryIdField As String
    
    ''' <summary>
    ''' Follows the same default-value pattern as contactRequiredField.
    ''' </summary>
    Private externalContingentManagementField As Boolean = False

    ''' <summary>
    ''' Kept alongside the Id constructor because XmlSerializer needs a parameterless one.
    ''' </summary>
    Public Sub New()

    End Sub

    '''<remarks/>
    <System.ComponentModel.DefaultValueAttribute(false)>
    Public Property ContactRequired() As Boolean
        Get
            Return Me.contactRequiredField
        End Get
        Set
            Me.contactRequiredField = value
        End Set
    End Property

    '''<remarks/>
    Public Property VariablePriceInput() As VariablePriceInput
        Get
            Return Me.variablePriceInputField
        End Get
        Set
            Me.variablePriceInputField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property MaxIssueQuantity() As ULong
        Get
            Return Me.maxIssueQuantityField
        End Get
        Set
            Me.maxIssueQuantityField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property MaxIssueQuantitySpecified() As Boolean
        Get
            Return Me.maxIssueQuantityFieldSpecified
        End Get
        Set
            Me.maxIssueQuantityFieldSpecified = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property MinIssueQuantity() As ULong
        Get
            Return Me.minIssueQuantityField
        End Get
        Set
            Me.minIssueQuantityField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property MinIssueQuantitySpecified() As Boolean
        Get
            Return Me.minIssueQuantityFieldSpecified
        End Get
        Set
            Me.minIssueQuantityFieldSpecified = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property IssueValidityPeriodId() As String
        Get
            Return Me.issueValidityPeriodIdField
        End Get
        Set
            Me.issueValidityPeriodIdField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>
    Public Property AdditionalProductItems() As AdditionalProductItemMapItem()
        Get
            Return Me.additionalProductItemsField
        End Get
        Set
            Me.additionalProductItemsField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property DefaultConsumerCategoryId() As String
        Get
            Return Me.defaultConsumerCategoryIdField
        End Get
        Set
            Me.defaultConsumerCategoryIdField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property DefaultPriceCategoryId() As String
        Get
            Return Me.defaultPriceCategoryIdField
        End Get
        Set
            Me.defaultPriceCategoryIdField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.ComponentModel.DefaultValueAttribute(false)>
    Public Property ExternalContingentManagement() As Boolean
        Get
            Return Me.externalContingentManagementField
        End Get
        Set
            Me.externalContingentManagementField = value
        End Set
    End Property

    ''' <summary>
    ''' Assigns only Id; every other member keeps its field initializer. A TicketProduct built
    ''' through this path, for example, still starts with Coding and Printing set to True.
    ''' </summary>
    Public Sub New(Id As String)
        Me.Id = Id
    End Sub
End Class

''' <summary>
''' Merchandise product that bundles PackageItem entries. It declares no constructor, so it has only
''' the implicit parameterless one, and its Id has to be set through the property.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog")>  _
Public Class PackageProduct
    Inherits MerchandizeProduct
    
    ''' <summary>
    ''' MinItemQuantity is sent only while minItemQuantityFieldSpecified is True.
    ''' </summary>
    Private minItemQuantityField As ULong
    
    Private minItemQuantityFieldSpecified As Boolean
    
    ''' <summary>
    ''' Package items are written inside a PackageItems wrapper element.
    ''' </summary>
    Private packageItemsField() As PackageItem
    
    '''<remarks/>
    Public Property MinItemQuantity() As ULong
        Get
            Return Me.minItemQuantityField
        End Get
        Set
            Me.minItemQuantityField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property MinItemQuantitySpecified() As Boolean
        Get
            Return Me.minItemQuantityFieldSpecified
        End Get
        Set
            Me.minItemQuantityFieldSpecified = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>
    Public Property PackageItems() As PackageItem()
        Get
            Return Me.packageItemsField
        End Get
        Set
            Me.packageItemsField = value
        End Set
    End Property
End Class

''' <summary>
''' Merchandise product with ticket-handling options. Several options start True, so a new ticket is
''' coded, printed and can be predated unless it is changed.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlIncludeAttribute(GetType(ValidationProduct)),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog")>  _
Public Class TicketProduct
    Inherits MerchandizeProduct
    
    ''' <summary>
    ''' Coding, Printing and PredatingPossible start True, matching their DefaultValue.
    ''' XmlSerializer therefore writes them only when they are False, and a missing element reads
    ''' back as True.
    ''' </summary>
    Private codingField As Boolean = True

    Private printingField As Boolean = True
    
    ''' <summary>
    ''' Starts at no, matching its DefaultValue, so only the other values are written.
    ''' </summary>
    Private photoRequiredField As NoOptionalMandatoryEnum = NoOptionalMandatoryEnum.no

    ''' <summary>
    ''' Starts False, matching its DefaultValue, so only True is written.
    ''' </summary>
    Private depotPossibleField As Boolean = False

    Private predatingPossibleField As Boolean = True
    
    ''' <summary>
    ''' Default media and validity category are plain id strings.
    ''' </summary>
    Private defaultTicketMediaIdField As String
    
    Private validityCategoryIdField As String
    
    ''' <summary>
    ''' Print mask entries are written inside a PrintMaskMap wrapper element.
    ''' </summary>
    Private printMaskMapField() As PrintMaskMapItem

    ''' <summary>
    ''' Parameterless constructor for XmlSerializer; the field initializers above still apply.
    ''' </summary>
    Public Sub New()

    End Sub

    '''<remarks/>
    <System.ComponentModel.DefaultValueAttribute(true)>
    Public Property Coding() As Boolean
        Get
            Return Me.codingField
        End Get
        Set
            Me.codingField = Value
        End Set
    End Property

    '''<remarks/>
    <System.ComponentModel.DefaultValueAttribute(true)>
    Public Property Printing() As Boolean
        Get
            Return Me.printingField
        End Get
        Set
            Me.printingField = Value
        End Set
    End Property
    
    '''<remarks/>
    <System.ComponentModel.DefaultValueAttribute(NoOptionalMandatoryEnum.no)>  _
    Public Property PhotoRequired() As NoOptionalMandatoryEnum
        Get
            Return Me.photoRequiredField
        End Get
        Set
            Me.photoRequiredField = value
        End Set
    End Property

    '''<remarks/>
    <System.ComponentModel.DefaultValueAttribute(false)>  _
    Public Property DepotPossible() As Boolean
        Get
            Return Me.depotPossibleField
        End Get
        Set
            Me.depotPossibleField = value
        End Set
    End Property

    '''<remarks/>
    <System.ComponentModel.DefaultValueAttribute(true)>  _
    Public Property PredatingPossible() As Boolean
        Get
            Return Me.predatingPossibleField
        End Get
        Set
            Me.predatingPossibleField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property DefaultTicketMediaId() As String
        Get
            Return Me.defaultTicketMediaIdField
        End Get
        Set
            Me.defaultTicketMediaIdField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property ValidityCategoryId() As String
        Get
            Return Me.validityCategoryIdField
        End Get
        Set
            Me.validityCategoryIdField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>  _
    Public Property PrintMaskMap() As PrintMaskMapItem()
        Get
            Return Me.printMaskMapField
        End Get
        Set
            Me.printMaskMapField = value
        End Set
    End Property

    ''' <summary>
    ''' Passes Id to MerchandizeProduct, which stores it; the ticket-specific initializers run as
    ''' well.
    ''' </summary>
    Public Sub New(Id As String)
        MyBase.New(Id)
    End Sub
End Class

''' <summary>
''' Ticket product that adds validation settings. Like PackageProduct, it has only the implicit
''' parameterless constructor.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog")>  _
Public Class ValidationProduct
    Inherits TicketProduct
    
    Private validationCodeField As String
    
    ''' <summary>
    ''' ValidationType and ValidationValue each pair with a Specified flag and are written only
    ''' while that flag is True.
    ''' </summary>
    Private validationTypeField As ValidationTypeEnum
    
    Private validationTypeFieldSpecified As Boolean
    
    ''' <summary>
    ''' Decimal keeps the validation value exact on the way to and from XML text.
    ''' </summary>
    Private validationValueField As Decimal
    
    Private validationValueFieldSpecified As Boolean
    
    Private validationProviderField As ValidationProvider
    
    '''<remarks/>
    Public Property ValidationCode() As String
        Get
            Return Me.validationCodeField
        End Get
        Set
            Me.validationCodeField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property ValidationType() As ValidationTypeEnum
        Get
            Return Me.validationTypeField
        End Get
        Set
            Me.validationTypeField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property ValidationTypeSpecified() As Boolean
        Get
            Return Me.validationTypeFieldSpecified
        End Get
        Set
            Me.validationTypeFieldSpecified = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property ValidationValue() As Decimal
        Get
            Return Me.validationValueField
        End Get
        Set
            Me.validationValueField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property ValidationValueSpecified() As Boolean
        Get
            Return Me.validationValueFieldSpecified
        End Get
        Set
            Me.validationValueFieldSpecified = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property ValidationProvider() As ValidationProvider
        Get
            Return Me.validationProviderField
        End Get
        Set
            Me.validationProviderField = value
        End Set
    End Property
End Class

''' <summary>
''' Root object of a catalog document, placed in the contractor namespace. The items inside its
''' arrays are qualified with the catalog or common namespace named on each property.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/contractor")>  _
Public Class Catalog
    
    Private catalogIdField As String
    
    ''' <summary>
    ''' Declared as the abstract Product, so its elements are always concrete subclasses that the
    ''' serializer records by type.
    ''' </summary>
    Private productsField() As [Product]
    
    Private priceListsField() As PriceList
    
    Private taxRatesField() As TaxRate
    
    Private printMasksField() As PrintMask
    
    Private ticketMediasField() As TicketMedia
    
    Private attributeTypesField() As AttributeType
    
    Private timePeriodsField() As TimePeriod
    
    ''' <summary>
    ''' Consumer, product and price categories share the Category type and are kept apart only by
    ''' which array holds them.
    ''' </summary>
    Private consumerCategoriesField() As Category
    
    Private productCategoriesField() As Category
    
    Private validityCategoriesField() As ValidityCategory
    
    Private priceCategoriesField() As Category
    
    ''' <summary>
    ''' A plain Boolean with no Specified flag and no DefaultValue, so it is always written, as
    ''' False when never set.
    ''' </summary>
    Private swissTaxCalculationModeField As Boolean
    
    Public Property CatalogId() As String
        Get
            Return Me.catalogIdField
        End Get
        Set
            Me.catalogIdField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog", IsNullable:=false)>  _
    Public Property Products() As [Product]()
        Get
            Return Me.productsField
        End Get
        Set
            Me.productsField = Value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog", IsNullable:=false)>  _
    Public Property PriceLists() As PriceList()
        Get
            Return Me.priceListsField
        End Get
        Set
            Me.priceListsField = Value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog", IsNullable:=false)>  _
    Public Property TaxRates() As TaxRate()
        Get
            Return Me.taxRatesField
        End Get
        Set
            Me.taxRatesField = Value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog", IsNullable:=false)>  _
    Public Property PrintMasks() As PrintMask()
        Get
            Return Me.printMasksField
        End Get
        Set
            Me.printMasksField = Value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog", IsNullable:=false)>  _
    Public Property TicketMedias() As TicketMedia()
        Get
            Return Me.ticketMediasField
        End Get
        Set
            Me.ticketMediasField = Value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common", IsNullable:=false)>  _
    Public Property AttributeTypes() As AttributeType()
        Get
            Return Me.attributeTypesField
        End Get
        Set
            Me.attributeTypesField = Value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common", IsNullable:=false)>  _
    Public Property TimePeriods() As TimePeriod()
        Get
            Return Me.timePeriodsField
        End Get
        Set
            Me.timePeriodsField = Value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common", IsNullable:=false)>  _
    Public Property ConsumerCategories() As Category()
        Get
            Return Me.consumerCategoriesField
        End Get
        Set
            Me.consumerCategoriesField = Value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common", IsNullable:=false)>  _
    Public Property ProductCategories() As Category()
        Get
            Return Me.productCategoriesField
        End Get
        Set
            Me.productCategoriesField = Value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common", IsNullable:=false)>  _
    Public Property ValidityCategories() As ValidityCategory()
        Get
            Return Me.validityCategoriesField
        End Get
        Set
            Me.validityCategoriesField = Value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common", IsNullable:=false)>  _
    Public Property PriceCategories() As Category()
        Get
            Return Me.priceCategoriesField
        End Get
        Set
            Me.priceCategoriesField = Value
        End Set
    End Property

    Public Property SwissTaxCalculationMode() As Boolean
        Get
            Return Me.swissTaxCalculationModeField
        End Get
        Set
            Me.swissTaxCalculationModeField = Value
        End Set
    End Property

    ''' <summary>
    ''' Parameterless constructor for XmlSerializer; every array starts as Nothing.
    ''' </summary>
    Sub New()

    End Sub

    ''' <summary>
    ''' Creates a new XmlManager bound to the Catalog type on each call. The caller receives the
    ''' text through the ByRef xml argument and the Boolean that XmlManager.serialize returns.
    ''' </summary>
    Public Shared Function Serialize(obj As Catalog, ByRef xml As String) As Boolean
        Dim manager As New XmlManager(GetType(Catalog))
        Return manager.serialize(obj, xml)
    End Function

    ''' <summary>
    ''' Mirrors Serialize: a fresh XmlManager for Catalog fills obj through the ByRef argument and
    ''' returns its Boolean.
    ''' </summary>
    Public Shared Function Deserialize(xml As String, ByRef obj As Catalog) As Boolean
        Dim manager As New XmlManager(GetType(Catalog))
        Return manager.deserialize(xml, obj)
    End Function

    ''' <param name="o"><see cref="Catalog" /> to be 'cleaned'</param>
    Public Shared Sub Clean(o As Object)
        ' Reads the public properties of the runtime type, so a Product slot holding a
        ' TicketProduct is also checked for ticket members such as PrintMaskMap. o must not be
        ' Nothing, because GetType is called on it first.
        Dim prop() As PropertyInfo = o.[GetType]().GetProperties()

        ' Example: for a Catalog with TaxRates = {} and Products = {ticket with PrintMaskMap =
        ' {}}, TaxRates becomes Nothing, the ticket stays in place and its PrintMaskMap becomes
        ' Nothing. Properties of other types, such as strings and Booleans, are left untouched.
        For Each p As PropertyInfo In prop

            ' The test uses the declared property type. Arrays and types in
            ' System.Collections.Generic, such as List(Of T), take this branch.
            If p.PropertyType.IsArray OrElse p.PropertyType.Namespace.StartsWith("System.Collections.Generic") Then
                ' Guards the enumeration below. A type from the generic collections namespace that
                ' is not IEnumerable, such as KeyValuePair, is skipped.
                If GetType(IEnumerable).IsAssignableFrom(p.PropertyType) Then
                    ' A property whose value is Nothing is left as it is.
                    Dim l As IEnumerable = TryCast(p.GetValue(o, Nothing), IEnumerable)

                    If l IsNot Nothing Then
                        Dim e As IEnumerator = l.GetEnumerator()
                        e.Reset()

                        ' If MoveNext finds no first element, the collection is empty and the
                        ' property is set to Nothing. XmlSerializer then omits the element instead
                        ' of writing an empty wrapper.
                        If Not e.MoveNext() Then
                            p.SetValue(o, Nothing, Nothing)
                        Else

                            ' Rewinds past the element consumed by the emptiness test, so the
                            ' first item is cleaned too.
                            e.Reset()
                            While e.MoveNext()
                                ' Each element is cleaned through its own runtime type. For a byte
                                ' array the elements expose no properties, so only the
                                ' empty-to-Nothing rule has any effect.
                                Clean(e.Current)
                            End While
                        End If
                    End If
                End If
            ElseIf p.PropertyType.Namespace.StartsWith(GetType(Catalog).Namespace) Then
                ' A single nested object whose declared type is in this namespace is cleaned in
                ' place. It is not replaced with Nothing even if every member ends up empty.
                Dim r As Object = p.GetValue(o, Nothing)

                If r IsNot Nothing Then
                    Clean(r)
                End If
            End If
        Next
    End Sub

End Class
End Namespace
