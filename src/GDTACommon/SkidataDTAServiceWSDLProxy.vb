' Defines plain data classes that XmlSerializer maps to and from XML elements: sales records,
' key/value pairs, sales-device descriptions, ticket production records, OccNotification records
' and data-carrier descriptions. Each class keeps one private backing field per public property
' and does no validation or conversion, so whatever a caller sets is exactly what the serializer
' writes. The XmlType attributes place the types in separate XML namespaces for sales, common,
' contractor and datacarrier types. Element names come from the property names unless an
' XmlElement attribute overrides them. The classes link by reference: SalesDeviceAttributes holds
' KeyValue items, while TicketProduction and DataCarrier hold Identification, Attribute and Layer
' values and enum fields. Optional value-type fields follow the XmlSerializer Specified-flag
' convention, so a caller must set the paired flag for such a value to be written.
Imports System.Web.Services
Imports System.Web.Services.Protocols

Namespace GDTACommon

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
     System.SerializableAttribute(), System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/sales")>
    Public Class SalesInfo

        ''' <summary>
        ''' SalesInfo pairs an order date with a product name. OrderDate is a value type with no
        ''' Specified companion, so XmlSerializer always writes it, and an instance whose date was
        ''' never set sends Date.MinValue rather than leaving the element out.
        ''' </summary>
        Private orderDateField As Date

        ''' <summary>
        ''' A Nothing product name produces no element at all, because string elements here are not
        ''' marked nullable; an empty string still produces an empty element.
        ''' </summary>
        Private productNameField As String

        '''<remarks/>
        Public Property OrderDate() As Date
            Get
                ' Getters hand back the backing field directly, with no copy and no default
                ' substitution; every accessor in this file works the same way.
                Return Me.orderDateField
            End Get
            Set(ByVal value As Date)
                ' Setters store the value unchecked, so the remote service's range or format rules
                ' are not enforced on this side.
                Me.orderDateField = value
            End Set
        End Property

        '''<remarks/>
        Public Property ProductName() As String
            Get
                Return Me.productNameField
            End Get
            Set(ByVal value As String)
                Me.productNameField = value
            End Set
        End Property

    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
     System.SerializableAttribute(), System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")>
    Public Class KeyValue

        ''' <summary>
        ''' KeyValue is a generic name/value pair. Both parts are strings, so a typed value must be
        ''' turned into text by the caller and parsed back by the reader.
        ''' </summary>
        Private keyField As String

        ''' <summary>
        ''' A Nothing value leaves out the Value element while Key is still written, so a receiver
        ''' can see a key with no value.
        ''' </summary>
        Private valueField As String

        '''<remarks/>
        Public Property Key() As String
            Get
                Return Me.keyField
            End Get
            Set(ByVal value As String)
                Me.keyField = value
            End Set
        End Property

        '''<remarks/>
        Public Property Value() As String
            Get
                Return Me.valueField
            End Get
            Set(ByVal value As String)
                Me.valueField = value
            End Set
        End Property

    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
     System.SerializableAttribute(), System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/contractor")>
    Public Class SalesDeviceAttributes

        ''' <summary>
        ''' SalesDeviceAttributes describes a selling device by channel short name, point-of-sale
        ''' name and an entity name/id pair, plus an open-ended list of extra KeyValue items.
        ''' </summary>
        Private salesChannelShortNameField As String

        Private pointOfSaleNameField As String

        Private entityNameField As String

        ''' <summary>
        ''' EntityId is held as a string, so numeric ids keep any leading zeros exactly as supplied.
        ''' </summary>
        Private entityIdField As String

        ''' <summary>
        ''' The XmlElement attribute on Attributes writes each KeyValue as its own sibling element
        ''' named Attributes, with no wrapping list element. For example, two items give two
        ''' consecutive Attributes elements, and a Nothing array writes none.
        ''' </summary>
        Private attributesField() As KeyValue

        '''<remarks/>
        Public Property SalesChannelShortName() As String
            Get
                Return Me.salesChannelShortNameField
            End Get
            Set(ByVal value As String)
                Me.salesChannelShortNameField = value
            End Set
        End Property

        '''<remarks/>
        Public Property PointOfSaleName() As String
            Get
                Return Me.pointOfSaleNameField
            End Get
            Set(ByVal value As String)
                Me.pointOfSaleNameField = value
            End Set
        End Property

        '''<remarks/>
        Public Property EntityName() As String
            Get
                Return Me.entityNameField
            End Get
            Set(ByVal value As String)
                Me.entityNameField = value
            End Set
        End Property

        '''<remarks/>
        Public Property EntityId() As String
            Get
                Return Me.entityIdField
            End Get
            Set(ByVal value As String)
                Me.entityIdField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Attributes")>
        Public Property Attributes() As KeyValue()
            Get
                ' The array reference itself is returned, so a caller that changes its items
                ' changes this object's data as well.
                Return Me.attributesField
            End Get
            Set(ByVal value() As KeyValue)
                Me.attributesField = value
            End Set
        End Property

    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
     System.SerializableAttribute(), System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/contractor")>
    Public Class TicketProduction

        ''' <summary>
        ''' TicketProduction records one produced ticket item: its id, permission serial number,
        ''' attached identifications and attributes, the production time, and the cash desk, users
        ''' and point of production involved.
        ''' </summary>
        Private ticketItemIdField As String

        Private permissionSerialNumberField As String

        ''' <summary>
        ''' Identifications, TicketItemAttributes and OrderItemAttributes are all flat XmlElement
        ''' arrays, with each item written as a repeated element under its property name. The two
        ''' Attribute arrays stay apart in the XML only through those element names.
        ''' </summary>
        Private identificationsField() As Identification

        Private ticketItemAttributesField() As Attribute

        Private orderItemAttributesField() As Attribute

        ''' <summary>
        ''' ProductionDate has no Specified flag, so it is always serialized; a caller that never
        ''' sets it sends Date.MinValue.
        ''' </summary>
        Private productionDateField As Date

        ''' <summary>
        ''' The cash desk number is a string, so it passes through without numeric parsing or range
        ''' checks.
        ''' </summary>
        Private sellerCashDeskNumberField As String

        Private sellerCashDeskNameField As String

        Private sellerUserNameField As String

        Private pointOfProductionField As String

        Private productionUserField As String

        '''<remarks/>
        Public Property TicketItemId() As String
            Get
                Return Me.ticketItemIdField
            End Get
            Set(ByVal value As String)
                Me.ticketItemIdField = value
            End Set
        End Property

        '''<remarks/>
        Public Property PermissionSerialNumber() As String
            Get
                Return Me.permissionSerialNumberField
            End Get
            Set(ByVal value As String)
                Me.permissionSerialNumberField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Identifications")>
        Public Property Identifications() As Identification()
            Get
                Return Me.identificationsField
            End Get
            Set(ByVal value() As Identification)
                Me.identificationsField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("TicketItemAttributes")>
        Public Property TicketItemAttributes() As Attribute()
            Get
                Return Me.ticketItemAttributesField
            End Get
            Set(ByVal value() As Attribute)
                Me.ticketItemAttributesField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("OrderItemAttributes")>
        Public Property OrderItemAttributes() As Attribute()
            Get
                Return Me.orderItemAttributesField
            End Get
            Set(ByVal value() As Attribute)
                Me.orderItemAttributesField = value
            End Set
        End Property

        '''<remarks/>
        Public Property ProductionDate() As Date
            Get
                Return Me.productionDateField
            End Get
            Set(ByVal value As Date)
                Me.productionDateField = value
            End Set
        End Property

        '''<remarks/>
        Public Property SellerCashDeskNumber() As String
            Get
                Return Me.sellerCashDeskNumberField
            End Get
            Set(ByVal value As String)
                Me.sellerCashDeskNumberField = value
            End Set
        End Property

        '''<remarks/>
        Public Property SellerCashDeskName() As String
            Get
                Return Me.sellerCashDeskNameField
            End Get
            Set(ByVal value As String)
                Me.sellerCashDeskNameField = value
            End Set
        End Property

        '''<remarks/>
        Public Property SellerUserName() As String
            Get
                Return Me.sellerUserNameField
            End Get
            Set(ByVal value As String)
                Me.sellerUserNameField = value
            End Set
        End Property

        '''<remarks/>
        Public Property PointOfProduction() As String
            Get
                Return Me.pointOfProductionField
            End Get
            Set(ByVal value As String)
                Me.pointOfProductionField = value
            End Set
        End Property

        '''<remarks/>
        Public Property ProductionUser() As String
            Get
                Return Me.productionUserField
            End Get
            Set(ByVal value As String)
                Me.productionUserField = value
            End Set
        End Property

    End Class

End Namespace

Namespace GDTACommon

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
     System.SerializableAttribute(), System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/contractor")>
    Public Class OccNotification

        ''' <summary>
        ''' OccNotification carries one ticket item's state: its id, source system, permission
        ''' handle and pool number, an Active flag, a validity window, the data carrier's serial
        ''' number and media id, and three coding strings.
        ''' </summary>
        Private ticketItemIdField As String

        Private sourceSystemField As String

        Private permissionHandleField As String

        Private poolNumberField As String

        ''' <summary>
        ''' Active is a Boolean with no Specified companion, so it is always written; a freshly
        ''' created object sends False.
        ''' </summary>
        Private activeField As Boolean

        ''' <summary>
        ''' ValidFrom and ValidTo are independent fields that are always written and default to
        ''' Date.MinValue. Nothing here checks that ValidFrom is not later than ValidTo.
        ''' </summary>
        Private validFromField As Date

        Private validToField As Date

        Private dataCarrierSerialNumberField As String

        ''' <summary>
        ''' MediaIDHex is kept as text, with no hex formatting or validation when it is set or
        ''' serialized.
        ''' </summary>
        Private mediaIDHexField As String

        ''' <summary>
        ''' The three coding fields are opaque strings that pass through unchanged in both
        ''' directions.
        ''' </summary>
        Private codingInformationField As String

        Private codingFixDataField As String

        Private codingVarDataField As String

        '''<remarks/>
        Public Property TicketItemId() As String
            Get
                Return Me.ticketItemIdField
            End Get
            Set(ByVal value As String)
                Me.ticketItemIdField = value
            End Set
        End Property

        '''<remarks/>
        Public Property SourceSystem() As String
            Get
                Return Me.sourceSystemField
            End Get
            Set(ByVal value As String)
                Me.sourceSystemField = value
            End Set
        End Property

        '''<remarks/>
        Public Property PermissionHandle() As String
            Get
                Return Me.permissionHandleField
            End Get
            Set(ByVal value As String)
                Me.permissionHandleField = value
            End Set
        End Property

        '''<remarks/>
        Public Property PoolNumber() As String
            Get
                Return Me.poolNumberField
            End Get
            Set(ByVal value As String)
                Me.poolNumberField = value
            End Set
        End Property

        '''<remarks/>
        Public Property Active() As Boolean
            Get
                Return Me.activeField
            End Get
            Set(ByVal value As Boolean)
                Me.activeField = value
            End Set
        End Property

        '''<remarks/>
        Public Property ValidFrom() As Date
            Get
                Return Me.validFromField
            End Get
            Set(ByVal value As Date)
                Me.validFromField = value
            End Set
        End Property

        '''<remarks/>
        Public Property ValidTo() As Date
            Get
                Return Me.validToField
            End Get
            Set(ByVal value As Date)
                Me.validToField = value
            End Set
        End Property

        '''<remarks/>
        Public Property DataCarrierSerialNumber() As String
            Get
                Return Me.dataCarrierSerialNumberField
            End Get
            Set(ByVal value As String)
                Me.dataCarrierSerialNumberField = value
            End Set
        End Property

        '''<remarks/>
        Public Property MediaIDHex() As String
            Get
                Return Me.mediaIDHexField
            End Get
            Set(ByVal value As String)
                Me.mediaIDHexField = value
            End Set
        End Property

        '''<remarks/>
        Public Property CodingInformation() As String
            Get
                Return Me.codingInformationField
            End Get
            Set(ByVal value As String)
                Me.codingInformationField = value
            End Set
        End Property

        '''<remarks/>
        Public Property CodingFixData() As String
            Get
                Return Me.codingFixDataField
            End Get
            Set(ByVal value As String)
                Me.codingFixDataField = value
            End Set
        End Property

        '''<remarks/>
        Public Property CodingVarData() As String
            Get
                Return Me.codingVarDataField
            End Get
            Set(ByVal value As String)
                Me.codingVarDataField = value
            End Set
        End Property

    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
     System.SerializableAttribute(), System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/datacarrier")>
    Public Class DataCarrier

        ''' <summary>
        ''' DataCarrier describes a ticket medium: one Identification, a list of Layer entries, a
        ''' read position, an optional transaction count, card flags, an optional structure and
        ''' thermal type, and a manufacturer name.
        ''' </summary>
        Private identificationField As Identification

        Private layerField() As Layer

        ''' <summary>
        ''' ReadPosition has no Specified flag, so its enum value is always written; if it is never
        ''' set, it holds the underlying value 0.
        ''' </summary>
        Private readPositionField As ReadPositionEnum

        ''' <summary>
        ''' TransactionCount is a ULong, so it ranges from 0 to 18446744073709551615 and cannot be
        ''' negative.
        ''' </summary>
        Private transactionCountField As ULong

        ''' <summary>
        ''' Under the XmlSerializer convention, this flag decides whether TransactionCount is
        ''' written, and it is set to True on reading when the element is present. For example,
        ''' setting TransactionCount to 5 but leaving the flag False sends no TransactionCount
        ''' element, and the receiver treats the count as absent.
        ''' </summary>
        Private transactionCountFieldSpecified As Boolean

        ''' <summary>
        ''' CardFlag is an array of enum values, each written as a separate CardFlag element, so
        ''' several flags can be sent at once; a Nothing array sends none.
        ''' </summary>
        Private cardFlagField() As FlexSpaceCardFlagsEnum

        Private structureField As FlexSpaceStructureEnum

        ''' <summary>
        ''' This flag and thermalTypeFieldSpecified work like the transaction count flag: the paired
        ''' enum is written only while its flag is True, so set the value and the flag together.
        ''' </summary>
        Private structureFieldSpecified As Boolean

        Private thermalTypeField As FlexSpaceThermalTypeEnum

        Private thermalTypeFieldSpecified As Boolean

        Private manufacturerField As String

        '''<remarks/>
        Public Property Identification() As Identification
            Get
                Return Me.identificationField
            End Get
            Set(ByVal value As Identification)
                Me.identificationField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Layer")>
        Public Property Layer() As Layer()
            Get
                Return Me.layerField
            End Get
            Set(ByVal value() As Layer)
                Me.layerField = value
            End Set
        End Property

        '''<remarks/>
        Public Property ReadPosition() As ReadPositionEnum
            Get
                Return Me.readPositionField
            End Get
            Set(ByVal value As ReadPositionEnum)
                Me.readPositionField = value
            End Set
        End Property

        '''<remarks/>
        Public Property TransactionCount() As ULong
            Get
                Return Me.transactionCountField
            End Get
            Set(ByVal value As ULong)
                Me.transactionCountField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property TransactionCountSpecified() As Boolean
            Get
                ' XmlIgnore keeps the flag from becoming an element of its own; it only steers
                ' whether TransactionCount is serialized.
                Return Me.transactionCountFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.transactionCountFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("CardFlag")>
        Public Property CardFlag() As FlexSpaceCardFlagsEnum()
            Get
                Return Me.cardFlagField
            End Get
            Set(ByVal value() As FlexSpaceCardFlagsEnum)
                Me.cardFlagField = value
            End Set
        End Property

        '''<remarks/>
        Public Property [Structure]() As FlexSpaceStructureEnum
            Get
                ' The property name is bracketed because Structure is a VB keyword; the XML
                ' element is still named Structure.
                Return Me.structureField
            End Get
            Set(ByVal value As FlexSpaceStructureEnum)
                Me.structureField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property StructureSpecified() As Boolean
            Get
                Return Me.structureFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.structureFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property ThermalType() As FlexSpaceThermalTypeEnum
            Get
                Return Me.thermalTypeField
            End Get
            Set(ByVal value As FlexSpaceThermalTypeEnum)
                Me.thermalTypeField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property ThermalTypeSpecified() As Boolean
            Get
                ' After deserialization, this flag tells whether ThermalType came from the message
                ' or merely holds its default value.
                Return Me.thermalTypeFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.thermalTypeFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property Manufacturer() As String
            Get
                ' Manufacturer is free text and is left out of the XML when it is Nothing.
                Return Me.manufacturerField
            End Get
            Set(ByVal value As String)
                Me.manufacturerField = value
            End Set
        End Property

    End Class

End Namespace
