' Defines the data classes that XmlSerializer writes to and reads from XML messages: attribute
' values, images, permissions with history and value balances, consumption and cancellation
' identifiers, seller details, confirmations and error records. Each class keeps one private field
' per public property and does no validation or arithmetic, so any rule linking members has to be
' kept by the callers that fill them. Each class's XmlType attribute places it in one of several
' XML namespaces, and arrays of LocalizedText pin their items to the common namespace. Base types
' list their subclasses with XmlInclude, so members typed as the base can carry subclass instances
' marked with xsi:type. Optional value-type members are paired with an XmlIgnore'd ...Specified
' flag that the serializer checks before writing them.
Imports System.Xml.Serialization

Namespace GDTACommon


    ''' <summary>
    ''' Integer form of AttributeValue. XmlSerializer needs a public parameterless constructor to
    ''' build instances while reading XML, so both constructors are kept; the one-argument form only
    ''' saves a separate Value assignment. The class attributes mark the type for runtime
    ''' serialization, make the debugger step through its trivial members and set the XML namespace
    ''' of its type.
    ''' </summary>
    <Serializable(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"), _
     System.Diagnostics.DebuggerStepThrough(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")> _
    Public Class IntAttributeValue
        Inherits AttributeValue

        ''' <summary>
        ''' New IntAttributeValue(42) yields Value = 42 in one statement. The base constructor runs
        ''' first, so anything it sets up exists before the field is assigned.
        ''' </summary>
        Public Sub New(ByVal _value As Integer)
            MyBase.New()

            valueField = _value

        End Sub

        ''' <summary>
        ''' This is the constructor the serializer uses before it fills properties from XML. Value
        ''' starts at 0, and 0 is also what gets written when nothing is assigned, because an Int32
        ''' cannot be absent.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub
        Private valueField As Int32

        Public Property Value() As Int32
            Get
                Return Me.valueField
            End Get
            Set(ByVal value As Int32)
                Me.valueField = value
            End Set
        End Property
    End Class


    ''' <summary>
    ''' String counterpart of IntAttributeValue, with the same pair of constructors. Unlike the
    ''' integer form, Value can be Nothing, and the serializer then leaves the Value element out
    ''' instead of writing an empty one.
    ''' </summary>
    <Serializable(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"), _
     System.Diagnostics.DebuggerStepThrough(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")> _
    Public Class StringAttributeValue
        Inherits AttributeValue
        ''' <summary>
        ''' The reference is stored as given, with no trimming or null check. Passing Nothing
        ''' therefore gives the same state as the parameterless constructor.
        ''' </summary>
        Public Sub New(ByVal _value As String)
            MyBase.New()

            valueField = _value

        End Sub

        Public Sub New()
            MyBase.New()
        End Sub
        Private valueField As String

        Public Property Value() As String
            Get
                Return Me.valueField
            End Get
            Set(ByVal value As String)
                Me.valueField = value
            End Set
        End Property
    End Class


    ''' <summary>
    ''' Raw-bytes form of AttributeValue, with a free-text Mimetype that describes the bytes. There
    ''' is only the implicit parameterless constructor, so callers set both properties afterwards.
    ''' Nothing checks that Mimetype matches the bytes or that it is set at all.
    ''' </summary>
    <Serializable(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"), _
     System.Diagnostics.DebuggerStepThrough(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")> _
    Public Class BinaryAttributeValue
        Inherits AttributeValue

        Private valueField() As Byte

        ''' <summary>
        ''' DataType base64Binary makes the serializer write the array as base64 text: the three
        ''' bytes {1, 2, 3} become the four characters AQID. The setter keeps the caller's array
        ''' itself, so changing that array later also changes what is serialized.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> _
        Public Property Value() As Byte()
            Get
                Return Me.valueField
            End Get
            Set(ByVal value() As Byte)
                Me.valueField = value
            End Set
        End Property

        ''' <summary>
        ''' Stored exactly as given, with no format check. It is omitted from the XML when Nothing.
        ''' </summary>
        Private mimetypeField As String
        Public Property Mimetype() As String

            Get
                Return Me.mimetypeField
            End Get
            Set(ByVal Value As String)
                Me.mimetypeField = Value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Wraps an Image object as an attribute value. The Image is written as a nested element with
    ''' its own child elements, and a Nothing Value is left out.
    ''' </summary>
    <Serializable(), _
    System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"), _
    System.Diagnostics.DebuggerStepThrough(), _
    System.ComponentModel.DesignerCategory("code"), _
    System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")> _
   Public Class ImageAttributeValue
        Inherits AttributeValue

        Private valueField As Image


        Public Property Value() As Image
            Get
                Return Me.valueField
            End Get
            Set(ByVal value As Image)
                Me.valueField = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Describes a picture by type, height, width, length and encoded bytes. The four descriptive
    ''' members are value types without a ...Specified partner, so they are always written, with
    ''' their defaults when unset. Nothing ties Length to Data: assigning a 1,024-byte array leaves
    ''' Length at whatever it was, so callers must set it themselves if receivers rely on it.
    ''' </summary>
    <Serializable(), _
   System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"), _
   System.Diagnostics.DebuggerStepThrough(), _
   System.ComponentModel.DesignerCategory("code"), _
   System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")> _
  Public Class Image


        Private imageTypeField As ImageTypeEnum

        Public Property ImageType() As ImageTypeEnum
            Get
                Return Me.imageTypeField
            End Get
            Set(ByVal value As ImageTypeEnum)
                Me.imageTypeField = value
            End Set
        End Property

        ''' <summary>
        ''' UInt64 maps to the XML unsignedLong type, so sizes cannot be negative. Height and Width
        ''' are stored independently, with no range or aspect checks.
        ''' </summary>
        Private heightField As UInt64

        Public Property Height() As UInt64
            Get
                Return Me.heightField
            End Get
            Set(ByVal value As UInt64)
                Me.heightField = value
            End Set
        End Property

        Private widthField As UInt64

        Public Property Width() As UInt64
            Get
                Return Me.widthField
            End Get
            Set(ByVal value As UInt64)
                Me.widthField = value
            End Set
        End Property

        Private lengthField As UInt64

        Public Property Length() As UInt64
            Get
                Return Me.lengthField
            End Get
            Set(ByVal value As UInt64)
                Me.lengthField = value
            End Set
        End Property

        Private dataField() As Byte

        ''' <summary>
        ''' Written as base64 text, as BinaryAttributeValue.Value is, and left out entirely when
        ''' Nothing. The array reference is kept, not copied.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> _
        Public Property Data() As Byte()
            Get
                Return Me.dataField
            End Get
            Set(ByVal value() As Byte)
                Me.dataField = value
            End Set
        End Property
    End Class


    ''' <summary>
    ''' Groups three Value amounts for a location: defined, consumed and remaining. This type
    ''' belongs to the permission namespace, while Value and the LocalizedText items belong to the
    ''' common one. The class does no arithmetic: with DefinedValue 10 and ConsumedValue 3,
    ''' RemainingValue stays whatever was assigned (Nothing by default) rather than 7, and nothing
    ''' keeps the three Units equal.
    ''' </summary>
    <Serializable(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"), _
     System.Diagnostics.DebuggerStepThrough(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/permission")> _
    Public Class ValueInfo

        Private locationNameField() As LocalizedText

        ''' <summary>
        ''' Each LocalizedText is written as an item element inside a LocationName wrapper, in the
        ''' common namespace. IsNullable False means Nothing entries in the array are skipped rather
        ''' than written as nil elements, so a receiver can see fewer items than the array length.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common", IsNullable:=False)> _
        Public Property LocationName() As LocalizedText()
            Get
                Return Me.locationNameField
            End Get
            Set(ByVal value() As LocalizedText)
                Me.locationNameField = value
            End Set
        End Property

        ''' <summary>
        ''' Value is a reference type, so each of the three amounts is left out of the XML when
        ''' Nothing. That makes each amount optional without a ...Specified flag.
        ''' </summary>
        Private definedValueField As Value

        Public Property DefinedValue() As Value
            Get
                Return Me.definedValueField
            End Get
            Set(ByVal value As Value)
                Me.definedValueField = value
            End Set
        End Property

        Private consumedValueField As Value

        Public Property ConsumedValue() As Value
            Get
                Return Me.consumedValueField
            End Get
            Set(ByVal value As Value)
                Me.consumedValueField = value
            End Set
        End Property

        Private remainingValueField As Value

        Public Property RemainingValue() As Value
            Get
                Return Me.remainingValueField
            End Get
            Set(ByVal value As Value)
                Me.remainingValueField = value
            End Set
        End Property


    End Class


    ''' <summary>
    ''' An amount paired with its unit. Decimal holds exact base-10 digits, so 0.1 plus 0.2 is
    ''' exactly 0.3, and it is written as xs:decimal. Both members are value types and are always
    ''' written, so an unset Value goes out as Amount 0 with the unit's default.
    ''' </summary>
    <Serializable(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"), _
     System.Diagnostics.DebuggerStepThrough(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")> _
    Public Class Value

        Private amountField As Decimal

        Public Property Amount() As Decimal
            Get
                Return Me.amountField
            End Get
            Set(ByVal value As Decimal)
                Me.amountField = value
            End Set
        End Property

        Private unitField As ValueUnitEnum

        Public Property Unit() As ValueUnitEnum
            Get
                Return Me.unitField
            End Get
            Set(ByVal value As ValueUnitEnum)
                Me.unitField = value
            End Set
        End Property
    End Class


    ''' <summary>
    ''' Common base for history records. MustInherit means only subclasses are ever created. The
    ''' XmlInclude attributes register SalesHistoryEntry and AccessHistoryEntry, so a member typed
    ''' HistoryEntry, such as Permission.HistoryList, can hold either, and each element carries an
    ''' xsi:type naming its concrete class. A further subclass needs its own XmlInclude here, or
    ''' XmlSerializer throws when it meets one through this base type.
    ''' </summary>
    <Serializable(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"), _
     System.Diagnostics.DebuggerStepThrough(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SalesHistoryEntry)), _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(AccessHistoryEntry)), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/permission")> _
    Public MustInherit Class HistoryEntry

        Private idField As String

        Public Property Id() As String
            Get
                Return Me.idField
            End Get
            Set(ByVal value As String)
                Me.idField = value
            End Set
        End Property

        ''' <summary>
        ''' UsageTime has no ...Specified flag, so an entry whose time was never set is still
        ''' written, carrying DateTime.MinValue.
        ''' </summary>
        Private usageTimeField As Date

        Public Property UsageTime() As Date
            Get
                Return Me.usageTimeField
            End Get
            Set(ByVal value As Date)
                Me.usageTimeField = value
            End Set
        End Property

        Private usageField As UsageEnum

        Public Property Usage() As UsageEnum
            Get
                Return Me.usageField
            End Get
            Set(ByVal value As UsageEnum)
                Me.usageField = value
            End Set
        End Property
    End Class


    ''' <summary>
    ''' Adds no members of its own. Its xsi:type marks the entry as this kind while carrying only
    ''' the Id, UsageTime and Usage it inherits from HistoryEntry.
    ''' </summary>
    <Serializable(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"), _
     System.Diagnostics.DebuggerStepThrough(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/permission")> _
    Public Class SalesHistoryEntry
        Inherits HistoryEntry

    End Class


    ''' <summary>
    ''' History record that adds counters, texts for the locations left and entered, and a points
    ''' change. Only ReleaseCounter and ChangedPoints are optional through flags. PassageCounter is
    ''' always written, and the LocalizedText arrays are left out when Nothing.
    ''' </summary>
    <Serializable(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"), _
     System.Diagnostics.DebuggerStepThrough(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/permission")> _
    Public Class AccessHistoryEntry
        Inherits HistoryEntry

        ''' <summary>
        ''' Paired with ReleaseCounterSpecified: the serializer writes this element only when that
        ''' flag is True, and when reading it sets the flag True if the element was present. Setting
        ''' ReleaseCounter = 3 without also setting the flag sends nothing.
        ''' </summary>
        Private releaseCounterField As UInt64

        Public Property ReleaseCounter() As UInt64
            Get
                Return Me.releaseCounterField
            End Get
            Set(ByVal value As UInt64)
                Me.releaseCounterField = value
            End Set
        End Property

        ''' <summary>
        ''' XmlIgnore keeps the flag itself out of the XML. The serializer links it to
        ''' ReleaseCounter only through the naming pattern of the property name plus Specified, so
        ''' renaming either property breaks the pairing.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property ReleaseCounterSpecified() As Boolean
            Get
                Return Me.releaseCounterFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.releaseCounterFieldSpecified = value
            End Set
        End Property
        Private releaseCounterFieldSpecified As Boolean

        ''' <summary>
        ''' Has no Specified partner, so the counter is always written, as 0 when never set.
        ''' Receivers cannot tell a zero count from one that was never filled in.
        ''' </summary>
        Private passageCounterField As UInt64

        Public Property PassageCounter() As UInt64
            Get
                Return Me.passageCounterField
            End Get
            Set(ByVal value As UInt64)
                Me.passageCounterField = value
            End Set
        End Property

        ''' <summary>
        ''' The four location arrays use the same wrapper-plus-items layout as
        ''' ValueInfo.LocationName: items are in the common namespace, and Nothing entries are
        ''' dropped.
        ''' </summary>
        Private leftLocationNameField() As LocalizedText

        <System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common", IsNullable:=False)> _
        Public Property LeftLocationName() As LocalizedText()
            Get
                Return Me.leftLocationNameField
            End Get
            Set(ByVal value() As LocalizedText)
                Me.leftLocationNameField = value
            End Set
        End Property

        Private leftLocationDescriptionField() As LocalizedText

        <System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common", IsNullable:=False)> _
        Public Property LeftLocationDescription() As LocalizedText()
            Get
                Return Me.leftLocationDescriptionField
            End Get
            Set(ByVal value() As LocalizedText)
                Me.leftLocationDescriptionField = value
            End Set
        End Property

        Private enteredLocationNameField() As LocalizedText

        <System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common", IsNullable:=False)> _
        Public Property EnteredLocationName() As LocalizedText()
            Get
                Return Me.enteredLocationNameField
            End Get
            Set(ByVal value() As LocalizedText)
                Me.enteredLocationNameField = value
            End Set
        End Property

        Private enteredLocationDescriptionField() As LocalizedText

        <System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common", IsNullable:=False)> _
        Public Property EnteredLocationDescription() As LocalizedText()
            Get
                Return Me.enteredLocationDescriptionField
            End Get
            Set(ByVal value() As LocalizedText)
                Me.enteredLocationDescriptionField = value
            End Set
        End Property

        ''' <summary>
        ''' Unsigned, so a reduction cannot be given as a negative number here. Like ReleaseCounter,
        ''' it is written only when ChangedPointsSpecified is True.
        ''' </summary>
        Private changedPointsField As UInt64

        Public Property ChangedPoints() As UInt64
            Get
                Return Me.changedPointsField
            End Get
            Set(ByVal value As UInt64)
                Me.changedPointsField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property ChangedPointsSpecified() As Boolean
            Get
                Return Me.changedPointsFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.changedPointsFieldSpecified = value
            End Set
        End Property
        Private changedPointsFieldSpecified As Boolean
    End Class


    ''' <summary>
    ''' The largest record here: a serial number, a validity window, an expiry date, location texts,
    ''' a category ID, a used flag, a history list and value balances. The three Date members are
    ''' always written, and nothing checks that ValidFrom comes before ValidTo or how ExpiryDate
    ''' relates to them. HistoryList and ValueInfoList keep the caller's arrays, so editing those
    ''' arrays after assignment also changes this object.
    ''' </summary>
    <Serializable(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"), _
     System.Diagnostics.DebuggerStepThrough(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/permission")> _
    Public Class Permission

        Private serialNumberField As String

        Public Property SerialNumber() As String
            Get
                Return Me.serialNumberField
            End Get
            Set(ByVal value As String)
                Me.serialNumberField = value
            End Set
        End Property

        Private validFromField As Date

        Public Property ValidFrom() As Date
            Get
                Return Me.validFromField
            End Get
            Set(ByVal value As Date)
                Me.validFromField = value
            End Set
        End Property

        Private validToField As Date

        Public Property ValidTo() As Date
            Get
                Return Me.validToField
            End Get
            Set(ByVal value As Date)
                Me.validToField = value
            End Set
        End Property

        Private expiryDateField As Date

        Public Property ExpiryDate() As Date
            Get
                Return Me.expiryDateField
            End Get
            Set(ByVal value As Date)
                Me.expiryDateField = value
            End Set
        End Property

        Private validInLocationNameField() As LocalizedText

        <System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common", IsNullable:=False)> _
        Public Property ValidInLocationName() As LocalizedText()
            Get
                Return Me.validInLocationNameField
            End Get
            Set(ByVal value() As LocalizedText)
                Me.validInLocationNameField = value
            End Set
        End Property

        Private validInLocationDescriptionField() As LocalizedText

        <System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common", IsNullable:=False)> _
        Public Property ValidInLocationDescription() As LocalizedText()
            Get
                Return Me.validInLocationDescriptionField
            End Get
            Set(ByVal value() As LocalizedText)
                Me.validInLocationDescriptionField = value
            End Set
        End Property

        Private validityCategoryIdField As String

        Public Property ValidityCategoryId() As String
            Get
                Return Me.validityCategoryIdField
            End Get
            Set(ByVal value As String)
                Me.validityCategoryIdField = value
            End Set
        End Property


        ''' <summary>
        ''' A plain Boolean without a Specified partner, so False is written both for a permission
        ''' marked unused and for one never set. It is not derived from HistoryList.
        ''' </summary>
        Private isUsedField As Boolean

        Public Property IsUsed() As Boolean
            Get
                Return Me.isUsedField
            End Get
            Set(ByVal value As Boolean)
                Me.isUsedField = value
            End Set
        End Property

        Private historyListField() As HistoryEntry

        ''' <summary>
        ''' Each item element carries an xsi:type that names its concrete HistoryEntry subclass. An
        ''' array holding one AccessHistoryEntry and one SalesHistoryEntry therefore produces two
        ''' items that differ only by that marker and by the extra access fields. Nothing entries
        ''' are skipped.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=False)> _
        Public Property HistoryList() As HistoryEntry()
            Get
                Return Me.historyListField
            End Get
            Set(ByVal value() As HistoryEntry)
                Me.historyListField = value
            End Set
        End Property

        Private valueInfoListField() As ValueInfo

        ''' <summary>
        ''' No item namespace is given here, so ValueInfo items follow the default rather than the
        ''' common namespace used for the location texts. As in the other arrays, Nothing entries
        ''' are skipped.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=False)> _
        Public Property ValueInfoList() As ValueInfo()
            Get
                Return Me.valueInfoListField
            End Get
            Set(ByVal value() As ValueInfo)
                Me.valueInfoListField = value
            End Set
        End Property

    End Class


    ''' <summary>
    ''' Pairs a location identifier with an online flag, in the contractor namespace. No XmlElement
    ''' name is set, so element names come straight from property names: AccessLoccationId appears
    ''' in the XML spelled exactly as the property, and renaming the property would change the
    ''' message format. SystemOnlineFlag is always written, as False by default.
    ''' </summary>
    <Serializable(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"), _
     System.Diagnostics.DebuggerStepThrough(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/contractor")> _
    Public Class AccessLocationItem

        Private accessLoccationIdField As String

        Public Property AccessLoccationId() As String
            Get
                Return Me.accessLoccationIdField
            End Get
            Set(ByVal value As String)
                Me.accessLoccationIdField = value
            End Set
        End Property

        Private systemOnlineFlagField As Boolean

        Public Property SystemOnlineFlag() As Boolean
            Get
                Return Me.systemOnlineFlagField
            End Get
            Set(ByVal value As Boolean)
                Me.systemOnlineFlagField = value
            End Set
        End Property
    End Class


    ''' <summary>
    ''' Links a ticket item and a reservation to a permission status. It shares TicketItemId and
    ''' ReservationId with ConsumptionIdentifier, which carries a permission serial number string
    ''' instead of a status. The two are separate types, and nothing converts one into the other.
    ''' </summary>
    <Serializable(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"), _
     System.Diagnostics.DebuggerStepThrough(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/sales")> _
    Public Class ConsumptionItem

        Private ticketItemIdField As String

        Public Property TicketItemId() As String
            Get
                Return Me.ticketItemIdField
            End Get
            Set(ByVal value As String)
                Me.ticketItemIdField = value
            End Set
        End Property

        Private reservationIdField As String

        Public Property ReservationId() As String
            Get
                Return Me.reservationIdField
            End Get
            Set(ByVal value As String)
                Me.reservationIdField = value
            End Set
        End Property

        ''' <summary>
        ''' Typed as PermissionStatusEnum, not as the Permission class, despite the shared name. As
        ''' a value type it is always written.
        ''' </summary>
        Private permissionField As PermissionStatusEnum

        Public Property Permission() As PermissionStatusEnum
            Get
                Return Me.permissionField
            End Get
            Set(ByVal value As PermissionStatusEnum)
                Me.permissionField = value
            End Set
        End Property
    End Class


    ''' <summary>
    ''' Identifies a consumption by ticket item, reservation and permission serial number. All three
    ''' are strings that are left out of the XML when Nothing, and the class itself requires none of
    ''' them.
    ''' </summary>
    <Serializable(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"), _
     System.Diagnostics.DebuggerStepThrough(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/sales")> _
    Public Class ConsumptionIdentifier

        Private ticketItemIdField As String

        Public Property TicketItemId() As String
            Get
                Return Me.ticketItemIdField
            End Get
            Set(ByVal value As String)
                Me.ticketItemIdField = value
            End Set
        End Property

        Private reservationIdField As String

        Public Property ReservationId() As String
            Get
                Return Me.reservationIdField
            End Get
            Set(ByVal value As String)
                Me.reservationIdField = value
            End Set
        End Property

        Private permissionSerialNumberField As String

        Public Property PermissionSerialNumber() As String
            Get
                Return Me.permissionSerialNumberField
            End Get
            Set(ByVal value As String)
                Me.permissionSerialNumberField = value
            End Set
        End Property
    End Class


    ''' <summary>
    ''' Names an Identification plus optional blocking details. Every member after Identification is
    ''' a value type paired with an XmlIgnore'd ...Specified flag, so a new instance writes only the
    ''' Identification, and each detail needs both its value and its flag set. For example,
    ''' PullCardInAtCheckIn = True with PullCardInAtCheckInSpecified left False is not sent at all.
    ''' </summary>
    <Serializable(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"), _
     System.Diagnostics.DebuggerStepThrough(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages")> _
    Public Class BlockIdentificationCallItem

        ''' <summary>
        ''' Has no Specified flag. As a reference type it is simply omitted when Nothing.
        ''' </summary>
        Private identificationField As Identification

        Public Property Identification() As Identification
            Get
                Return Me.identificationField
            End Get
            Set(ByVal value As Identification)
                Me.identificationField = value
            End Set
        End Property

        Private blockingReasonField As BlockingReasonEnum

        Public Property BlockingReason() As BlockingReasonEnum
            Get
                Return Me.blockingReasonField
            End Get
            Set(ByVal value As BlockingReasonEnum)
                Me.blockingReasonField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property BlockingReasonSpecified() As Boolean
            Get
                Return Me.blockingReasonFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.blockingReasonFieldSpecified = value
            End Set
        End Property
        Private blockingReasonFieldSpecified As Boolean

        ''' <summary>
        ''' When BlockingStartDateSpecified is False the date is left out entirely rather than sent
        ''' as DateTime.MinValue. That is how an absent start date is told apart from one that was
        ''' set.
        ''' </summary>
        Private blockingStartDateField As Date

        Public Property BlockingStartDate() As Date
            Get
                Return Me.blockingStartDateField
            End Get
            Set(ByVal value As Date)
                Me.blockingStartDateField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property BlockingStartDateSpecified() As Boolean
            Get
                Return Me.blockingStartDateFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.blockingStartDateFieldSpecified = value
            End Set
        End Property
        Private blockingStartDateFieldSpecified As Boolean

        ''' <summary>
        ''' For these four Booleans the flag matters more than for numbers, since without it False
        ''' could not be told from unspecified. With the flag, the XML can express three states:
        ''' absent, false and true.
        ''' </summary>
        Private pullCardInAtCheckInField As Boolean

        Public Property PullCardInAtCheckIn() As Boolean
            Get
                Return Me.pullCardInAtCheckInField
            End Get
            Set(ByVal value As Boolean)
                Me.pullCardInAtCheckInField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property PullCardInAtCheckInSpecified() As Boolean
            Get
                Return Me.pullCardInAtCheckInFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.pullCardInAtCheckInFieldSpecified = value
            End Set
        End Property
        Private pullCardInAtCheckInFieldSpecified As Boolean

        Private pullCardInAtCheckOutField As Boolean

        Public Property PullCardInAtCheckOut() As Boolean
            Get
                Return Me.pullCardInAtCheckOutField
            End Get
            Set(ByVal value As Boolean)
                Me.pullCardInAtCheckOutField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property PullCardInAtCheckOutSpecified() As Boolean
            Get
                Return Me.pullCardInAtCheckOutFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.pullCardInAtCheckOutFieldSpecified = value
            End Set
        End Property
        Private pullCardInAtCheckOutFieldSpecified As Boolean

        Private closeBarrierAtCheckInField As Boolean

        Public Property CloseBarrierAtCheckIn() As Boolean
            Get
                Return Me.closeBarrierAtCheckInField
            End Get
            Set(ByVal value As Boolean)
                Me.closeBarrierAtCheckInField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property CloseBarrierAtCheckInSpecified() As Boolean
            Get
                Return Me.closeBarrierAtCheckInFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.closeBarrierAtCheckInFieldSpecified = value
            End Set
        End Property
        Private closeBarrierAtCheckInFieldSpecified As Boolean

        Private closeBarrierAtCheckOutField As Boolean

        Public Property CloseBarrierAtCheckOut() As Boolean
            Get
                Return Me.closeBarrierAtCheckOutField
            End Get
            Set(ByVal value As Boolean)
                Me.closeBarrierAtCheckOutField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property CloseBarrierAtCheckOutSpecified() As Boolean
            Get
                Return Me.closeBarrierAtCheckOutFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.closeBarrierAtCheckOutFieldSpecified = value
            End Set
        End Property
        Private closeBarrierAtCheckOutFieldSpecified As Boolean


    End Class


    ''' <summary>
    ''' One ticket inside a TicketItemIdentifier, given by ticket item ID, reservation number and a
    ''' cancellation date. CancellationDate has no Specified flag, so it is always written, as
    ''' DateTime.MinValue if unset.
    ''' </summary>
    <Serializable(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"), _
     System.Diagnostics.DebuggerStepThrough(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages")> _
    Public Class TicketIdentifier

        Private ticketItemIDField As String

        Public Property TicketItemID() As String
            Get
                Return Me.ticketItemIDField
            End Get
            Set(ByVal value As String)
                Me.ticketItemIDField = value
            End Set
        End Property

        Private reservationNumberField As String

        Public Property ReservationNumber() As String
            Get
                Return Me.reservationNumberField
            End Get
            Set(ByVal value As String)
                Me.reservationNumberField = value
            End Set
        End Property

        Private cancellationDateField As Date

        Public Property CancellationDate() As Date
            Get
                Return Me.cancellationDateField
            End Get
            Set(ByVal value As Date)
                Me.cancellationDateField = value
            End Set
        End Property
    End Class


    ''' <summary>
    ''' Groups a ticket order item ID with its tickets, a cancelation price, a seller, and the IDs
    ''' of a cancel order and cancel order item. Money and Seller are references that are left out
    ''' when Nothing. The class does not check that TicketItems is non-empty or that the price
    ''' matches the tickets.
    ''' </summary>
    <Serializable(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"), _
     System.Diagnostics.DebuggerStepThrough(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages")> _
    Public Class TicketItemIdentifier

        Private ticketOrderItemIDField As String

        Public Property TicketOrderItemID() As String
            Get
                Return Me.ticketOrderItemIDField
            End Get
            Set(ByVal value As String)
                Me.ticketOrderItemIDField = value
            End Set
        End Property

        ''' <summary>
        ''' A wrapped array of TicketIdentifier items, with Nothing entries skipped. An array of
        ''' length 0 still produces an empty wrapper element, while a Nothing array produces no
        ''' element at all.
        ''' </summary>
        Private ticketItemsField() As TicketIdentifier

        <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=False)> _
        Public Property TicketItems() As TicketIdentifier()
            Get
                Return Me.ticketItemsField
            End Get
            Set(ByVal value() As TicketIdentifier)
                Me.ticketItemsField = value
            End Set
        End Property

        Private cancelationPriceField As Money

        Public Property CancelationPrice() As Money
            Get
                Return Me.cancelationPriceField
            End Get
            Set(ByVal value As Money)
                Me.cancelationPriceField = value
            End Set
        End Property

        Private sellerField As Seller

        Public Property Seller() As Seller
            Get
                Return Me.sellerField
            End Get
            Set(ByVal value As Seller)
                Me.sellerField = value
            End Set
        End Property

        ''' <summary>
        ''' CancelTicketOrderItemID and CancelOrderID are independent strings. Nothing requires them
        ''' to be set together or to differ from TicketOrderItemID.
        ''' </summary>
        Private cancelTicketOrderItemIDField As String

        Public Property CancelTicketOrderItemID() As String
            Get
                Return Me.cancelTicketOrderItemIDField
            End Get
            Set(ByVal value As String)
                Me.cancelTicketOrderItemIDField = value
            End Set
        End Property

        Private cancelOrderIDField As String

        Public Property CancelOrderID() As String
            Get
                Return Me.cancelOrderIDField
            End Get
            Set(ByVal value As String)
                Me.cancelOrderIDField = value
            End Set
        End Property
    End Class


    ''' <summary>
    ''' Seller details: a seller ID and name, a point-of-sale name and an optional point-of-sale
    ''' type. TicketItemIdentifier and ItemIdentifier both use this type through their Seller
    ''' members, and each holds its own reference.
    ''' </summary>
    <Serializable(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"), _
     System.Diagnostics.DebuggerStepThrough(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/sales")> _
    Public Class Seller

        Private ticketSellerIDField As String

        Public Property TicketSellerID() As String
            Get
                Return Me.ticketSellerIDField
            End Get
            Set(ByVal value As String)
                Me.ticketSellerIDField = value
            End Set
        End Property

        Private ticketSellerNameField As String

        Public Property TicketSellerName() As String
            Get
                Return Me.ticketSellerNameField
            End Get
            Set(ByVal value As String)
                Me.ticketSellerNameField = value
            End Set
        End Property

        Private pointOfSaleNameField As String

        Public Property PointOfSaleName() As String
            Get
                Return Me.pointOfSaleNameField
            End Get
            Set(ByVal value As String)
                Me.pointOfSaleNameField = value
            End Set
        End Property

        ''' <summary>
        ''' Written only when PosTypeSpecified is True. Leaving the flag False omits the element,
        ''' even though the enum field always holds some value.
        ''' </summary>
        Private posTypeField As PosTypeEnum

        Public Property PosType() As PosTypeEnum
            Get
                Return Me.posTypeField
            End Get
            Set(ByVal value As PosTypeEnum)
                Me.posTypeField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property PosTypeSpecified() As Boolean
            Get
                Return Me.posTypeFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.posTypeFieldSpecified = value
            End Set
        End Property
        Private posTypeFieldSpecified As Boolean
    End Class


    ''' <summary>
    ''' A flat counterpart to TicketItemIdentifier: one reservation number and a quantity in place
    ''' of a list of tickets, plus a cancellation date and a separate reference ID. Quantity and
    ''' CancellationDate are always written. The string, Money and Seller members are left out when
    ''' Nothing.
    ''' </summary>
    <Serializable(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"), _
     System.Diagnostics.DebuggerStepThrough(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages")> _
    Public Class ItemIdentifier

        Private orderItemIDField As String

        Public Property OrderItemID() As String
            Get
                Return Me.orderItemIDField
            End Get
            Set(ByVal value As String)
                Me.orderItemIDField = value
            End Set
        End Property

        Private cancelOrderItemIDField As String

        Public Property CancelOrderItemID() As String
            Get
                Return Me.cancelOrderItemIDField
            End Get
            Set(ByVal value As String)
                Me.cancelOrderItemIDField = value
            End Set
        End Property

        Private cancelOrderIDField As String

        Public Property CancelOrderID() As String
            Get
                Return Me.cancelOrderIDField
            End Get
            Set(ByVal value As String)
                Me.cancelOrderIDField = value
            End Set
        End Property

        Private reservationNumberField As String

        Public Property ReservationNumber() As String
            Get
                Return Me.reservationNumberField
            End Get
            Set(ByVal value As String)
                Me.reservationNumberField = value
            End Set
        End Property

        ''' <summary>
        ''' UInt64 rules out negative quantities. 0 is both the default and a valid value that gets
        ''' written, and nothing compares it with any other count.
        ''' </summary>
        Private quantityField As UInt64

        Public Property Quantity() As UInt64
            Get
                Return Me.quantityField
            End Get
            Set(ByVal value As UInt64)
                Me.quantityField = value
            End Set
        End Property

        Private cancelationPriceField As Money

        Public Property CancelationPrice() As Money
            Get
                Return Me.cancelationPriceField
            End Get
            Set(ByVal value As Money)
                Me.cancelationPriceField = value
            End Set
        End Property

        Private sellerField As Seller

        Public Property Seller() As Seller
            Get
                Return Me.sellerField
            End Get
            Set(ByVal value As Seller)
                Me.sellerField = value
            End Set
        End Property

        Private cancellationDateField As Date

        Public Property CancellationDate() As Date
            Get
                Return Me.cancellationDateField
            End Get
            Set(ByVal value As Date)
                Me.cancellationDateField = value
            End Set
        End Property

        ''' <summary>
        ''' A separate string from CancelOrderItemID. The class keeps both and does not require them
        ''' to match.
        ''' </summary>
        Private cancelOrderItemIDRefField As String

        Public Property CancelOrderItemIDRef() As String
            Get
                Return Me.cancelOrderItemIDRefField
            End Get
            Set(ByVal value As String)
                Me.cancelOrderItemIDRefField = value
            End Set
        End Property
    End Class


    ''' <summary>
    ''' Result for one ticket item: reservation number, ticket item ID, contact ID and an OrderError
    ''' describing the outcome. The member is typed as OrderError, so the other ErrorInformation
    ''' subclasses cannot be placed here, and a Nothing value omits the element.
    ''' </summary>
    <Serializable(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"), _
     System.Diagnostics.DebuggerStepThrough(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/sales")> _
    Public Class TicketItemConfirmation

        Private reservationNumberField As String

        Public Property ReservationNumber() As String
            Get
                Return Me.reservationNumberField
            End Get
            Set(ByVal value As String)
                Me.reservationNumberField = value
            End Set
        End Property

        Private ticketItemIDField As String

        Public Property TicketItemID() As String
            Get
                Return Me.ticketItemIDField
            End Get
            Set(ByVal value As String)
                Me.ticketItemIDField = value
            End Set
        End Property

        Private contactIDField As String

        Public Property ContactID() As String
            Get
                Return Me.contactIDField
            End Get
            Set(ByVal value As String)
                Me.contactIDField = value
            End Set
        End Property

        Private orderErrorField As OrderError

        Public Property OrderError() As OrderError
            Get
                Return Me.orderErrorField
            End Get
            Set(ByVal value As OrderError)
                Me.orderErrorField = value
            End Set
        End Property
    End Class


    ''' <summary>
    ''' ErrorInformation plus a success flag. ErrorCode, ErrorMessage and SuccessfulFlag are stored
    ''' independently, so the code does not guarantee a zero ErrorCode or an empty message when
    ''' SuccessfulFlag is True.
    ''' </summary>
    <Serializable(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"), _
     System.Diagnostics.DebuggerStepThrough(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/sales")> _
    Public Class OrderError
        Inherits ErrorInformation

        Private successfulFlagField As Boolean

        Public Property SuccessfulFlag() As Boolean
            Get
                Return Me.successfulFlagField
            End Get
            Set(ByVal value As Boolean)
                Me.successfulFlagField = value
            End Set
        End Property
    End Class


    ''' <summary>
    ''' Base for error records, holding a numeric code and a message. Its four XmlInclude attributes
    ''' register CancelationError, PermissionError, IdentificationError and OrderError, so a member
    ''' typed ErrorInformation can carry any of them with an xsi:type marker. Unlike HistoryEntry it
    ''' is not MustInherit, so plain instances can be created and serialized as well.
    ''' </summary>
    <Serializable(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"), _
     System.Diagnostics.DebuggerStepThrough(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CancelationError)), _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PermissionError)), _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(IdentificationError)), _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(OrderError)), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")> _
    Public Class ErrorInformation

        ''' <summary>
        ''' Always written. Because there is no ErrorCodeSpecified flag, a code of 0 cannot be told
        ''' apart from one that was never set.
        ''' </summary>
        Private errorCodeField As Int32

        Public Property ErrorCode() As Int32
            Get
                Return Me.errorCodeField
            End Get
            Set(ByVal value As Int32)
                Me.errorCodeField = value
            End Set
        End Property

        Private errorMessageField As String

        Public Property ErrorMessage() As String
            Get
                Return Me.errorMessageField
            End Get
            Set(ByVal value As String)
                Me.errorMessageField = value
            End Set
        End Property
    End Class


    ''' <summary>
    ''' Error tied to an item through an item ID and a reservation number, both free strings that
    ''' are left out when Nothing.
    ''' </summary>
    <Serializable(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"), _
     System.Diagnostics.DebuggerStepThrough(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")> _
    Public Class CancelationError
        Inherits ErrorInformation

        Private itemIdField As String

        Public Property ItemId() As String
            Get
                Return Me.itemIdField
            End Get
            Set(ByVal value As String)
                Me.itemIdField = value
            End Set
        End Property

        Private reservationNumberField As String

        Public Property ReservationNumber() As String
            Get
                Return Me.reservationNumberField
            End Get
            Set(ByVal value As String)
                Me.reservationNumberField = value
            End Set
        End Property
    End Class


    ''' <summary>
    ''' Error that names a permission serial number, stored as free text without any format check.
    ''' </summary>
    <Serializable(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"), _
     System.Diagnostics.DebuggerStepThrough(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")> _
    Public Class PermissionError
        Inherits ErrorInformation

        Private permissionSerialNumberField As String

        Public Property PermissionSerialNumber() As String
            Get
                Return Me.permissionSerialNumberField
            End Get
            Set(ByVal value As String)
                Me.permissionSerialNumberField = value
            End Set
        End Property
    End Class


    ''' <summary>
    ''' Error that carries the Identification involved. The Identification is omitted from the XML
    ''' when Nothing.
    ''' </summary>
    <Serializable(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"), _
     System.Diagnostics.DebuggerStepThrough(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")> _
    Public Class IdentificationError
        Inherits ErrorInformation

        Private identificationField As Identification

        Public Property Identification() As Identification
            Get
                Return Me.identificationField
            End Get
            Set(ByVal value As Identification)
                Me.identificationField = value
            End Set
        End Property
    End Class


    ''' <summary>
    ''' An empty MustInherit base. It has no members, and its XmlInclude attributes register
    ''' TicketOrderItemConfirmation and OrderItemConfirmation. A member typed as this base can hold
    ''' either, and the two are told apart only by the xsi:type written on the element.
    ''' </summary>
    <Serializable(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"), _
     System.Diagnostics.DebuggerStepThrough(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TicketOrderItemConfirmation)), _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(OrderItemConfirmation)), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/sales")> _
    Public MustInherit Class AbstractOrderItemConfirmation
    End Class

    ''' <summary>
    ''' Confirmation for a ticket order item, holding its ID, a contact ID and one
    ''' TicketItemConfirmation per ticket item. The outer ContactID and each item's ContactID are
    ''' separate values, and nothing copies one into the other.
    ''' </summary>
    <Serializable(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"), _
     System.Diagnostics.DebuggerStepThrough(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/sales")> _
    Public Class TicketOrderItemConfirmation
        Inherits AbstractOrderItemConfirmation

        Private ticketOrderItemIDField As String

        Public Property TicketOrderItemID() As String
            Get
                Return Me.ticketOrderItemIDField
            End Get
            Set(ByVal value As String)
                Me.ticketOrderItemIDField = value
            End Set
        End Property

        Private contactIDField As String

        Public Property ContactID() As String
            Get
                Return Me.contactIDField
            End Get
            Set(ByVal value As String)
                Me.contactIDField = value
            End Set
        End Property

        Private ticketItemConfirmationsField() As TicketItemConfirmation

        ''' <summary>
        ''' Nothing entries in the array are skipped. Each TicketItemConfirmation carries its own
        ''' OrderError, so results can differ from one ticket item to the next within a single order
        ''' item.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=False)> _
        Public Property TicketItemConfirmations() As TicketItemConfirmation()
            Get
                Return Me.ticketItemConfirmationsField
            End Get
            Set(ByVal value() As TicketItemConfirmation)
                Me.ticketItemConfirmationsField = value
            End Set
        End Property
    End Class



End Namespace
