' Defines the data classes that XmlSerializer maps to and from elements in two XML namespaces, one
' for shared common types and one for catalog types. Each abstract base lists its subclasses with
' XmlInclude, so a member typed as the base can hold any listed subclass, and the serializer marks
' which one it is with xsi:type. Optional members use the serializer's Specified pattern: a
' Boolean companion marked XmlIgnore decides whether the element is written, and the serializer
' sets it when the element is read. The date properties in the time-period classes keep the
' assigned value, return it converted to UTC, and ignore an assignment that is equal in both ticks
' and Kind. The catalog classes for media, print items, fonts, frames and colours only store
' values, apart from two convenience constructors.
Option Explicit On
Option Infer Off
Option Strict On


Imports System.Runtime.CompilerServices
Imports System.Xml.Serialization


Namespace GDTACommon


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")>
    Public Class OrTimePeriodNode
        Inherits TimePeriod

        ''' <summary>
        ''' First operand identifier, kept as a plain string. Nothing in this class looks it up or
        ''' checks that it names an existing period, so a dangling id is only noticed by whatever
        ''' code resolves it.
        ''' </summary>
        Private operand1IDField As String

        ''' <summary>
        ''' Second operand identifier, stored the same way. The two fields are independent, so both
        ''' may hold the same id.
        ''' </summary>
        Private operand2IDField As String

        '''<remarks/>
        Public Property Operand1ID() As String
            Get
                ' Returns the stored string unchanged. A null field makes the serializer leave the
                ' Operand1ID element out.
                Return Me.operand1IDField
            End Get
            Set
                Me.operand1IDField = value
            End Set
        End Property

        '''<remarks/>
        Public Property Operand2ID() As String
            Get
                Return Me.operand2IDField
            End Get
            Set
                ' Neither setter trims or validates its value. An empty string is kept and written
                ' as an empty element, whereas null writes no element at all.
                Me.operand2IDField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")>
    Public Class AndTimePeriodNode
        Inherits TimePeriod

        ''' <summary>
        ''' Has the same two-string shape as OrTimePeriodNode. The classes differ only in their type
        ''' name, so any difference in meaning lies with the code that reads them.
        ''' </summary>
        Private operand1IDField As String

        ''' <summary>
        ''' Second operand id. Like the first, it may be null, which leaves its element out.
        ''' </summary>
        Private operand2IDField As String

        '''<remarks/>
        Public Property Operand1ID() As String
            Get
                Return Me.operand1IDField
            End Get
            Set
                Me.operand1IDField = value
            End Set
        End Property

        '''<remarks/>
        Public Property Operand2ID() As String
            Get
                Return Me.operand2IDField
            End Get
            Set
                Me.operand2IDField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common"),
     System.Xml.Serialization.XmlIncludeAttribute(GetType(DailyTimePeriodSeries)),
     System.Xml.Serialization.XmlIncludeAttribute(GetType(MonthlyTimePeriodSeries)),
     System.Xml.Serialization.XmlIncludeAttribute(GetType(YearlyTimePeriodSeries)),
     System.Xml.Serialization.XmlIncludeAttribute(GetType(WeekdayTimePeriodSeries))>
    Public MustInherit Class TimePeriodSeriesBase
        Inherits TimePeriod

        ''' <summary>
        ''' Holds ValidFrom exactly as assigned, Kind included. The UTC conversion happens only when
        ''' the property is read, so the field and the getter can differ by the local offset.
        ''' </summary>
        Private validFromField As Date

        ''' <summary>
        ''' Set by the ValidFrom setter on any real change, and by the serializer when it reads a
        ''' ValidFrom element. The setter never clears it; only assigning False to
        ''' ValidFromSpecified does.
        ''' </summary>
        Private validFromFieldSpecified As Boolean

        ''' <summary>
        ''' Stored value of ValidTo, kept with its Kind in the same way as validFromField.
        ''' </summary>
        Private validToField As Date

        ''' <summary>
        ''' Changed only through the ValidTo setter and ValidToSpecified. Once True, it stays True
        ''' until a caller resets it.
        ''' </summary>
        Private validToFieldSpecified As Boolean

        ''' <summary>
        ''' Start time of day for each occurrence. The Date also carries a date part, which the
        ''' setter compares and stores but which the time data type does not write.
        ''' </summary>
        Private startTimeField As Date

        ''' <summary>
        ''' End time of day, handled like startTimeField. Nothing here checks that it falls after
        ''' StartTime, so a period that crosses midnight is not rejected.
        ''' </summary>
        Private endTimeField As Date

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property ValidFromSpecified() As Boolean
            Get
                ' XmlSerializer reads this while writing. False leaves the ValidFrom element out
                ' even when the field holds a value.
                Return Me.validFromFieldSpecified
            End Get
            Set
                ' Clearing the flag hides ValidFrom from the output without resetting
                ' validFromField. Setting it True on a fresh instance writes the default date.
                Me.validFromFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property ValidToSpecified() As Boolean
            Get
                ' Consulted for ValidTo in the same way ValidFromSpecified is consulted for
                ' ValidFrom.
                Return Me.validToFieldSpecified
            End Get
            Set
                ' A caller may set this back to False to drop ValidTo after assigning it, and the
                ' stored date is kept.
                Me.validToFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute()>
        Public Property ValidFrom() As Date
            Get
                ' The field keeps the value as assigned, and the conversion runs on every read. A
                ' Local or Unspecified value is treated as local time, so 12:00 Local in a UTC+1
                ' zone reads back as 11:00 Utc. Writing a read value back stores that UTC form,
                ' and unless the field already held it, this also sets ValidFromSpecified.
                Return Me.validFromField.ToUniversalTime()
            End Get
            Set
                ' Date.Compare compares ticks only and ignores Kind, so Kind is compared too. An
                ' equal value, same ticks and Kind, leaves ValidFromSpecified untouched, so
                ' assigning the default date 0001-01-01 00:00 to a fresh instance does not mark it
                ' specified, and the element is not written.
                If (Date.Compare(Me.validFromField, value) <> 0) OrElse Me.validFromField.Kind <> value.Kind Then
                    ' Stores the value with its own Kind, so a later read converts from that Kind.
                    ' Assigning the same clock time as Utc after it was stored as Local counts as
                    ' a change.
                    Me.validFromField = value
                    ' Any change marks the element for writing, even a change back to the default
                    ' date, because the comparison is against the current field and not the
                    ' default. For example, setting 12:00 and then 0001-01-01 00:00 leaves the
                    ' flag True, so the default date is written.
                    Me.validFromFieldSpecified = True
                End If
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute()>
        Public Property ValidTo() As Date
            Get
                ' Converted on each read, as with ValidFrom. A value stored with Kind Utc comes
                ' back unchanged.
                Return Me.validToField.ToUniversalTime()
            End Get
            Set
                ' Same comparison as ValidFrom. An equal value, including the
                ' default date on a fresh instance, leaves ValidToSpecified unchanged.
                If (Date.Compare(Me.validToField, value) <> 0) OrElse Me.validToField.Kind <> value.Kind Then
                    Me.validToField = value
                    ' As with ValidFrom, this setter turns the flag on but never off. To omit
                    ' ValidTo after assigning it, set ValidToSpecified to False.
                    Me.validToFieldSpecified = True
                End If
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="time", ElementName:="StartTime")>
        Public Property StartTime() As Date
            Get
                ' Returned as UTC before the serializer takes its time of day. In a UTC+2 zone, a
                ' Local 08:00 start is handed over as 06:00 Utc.
                Return Me.startTimeField.ToUniversalTime()
            End Get
            Set
                ' Same comparison as ValidFrom.
                If (Date.Compare(Me.startTimeField, value) <> 0) OrElse Me.startTimeField.Kind <> value.Kind Then
                    ' StartTime has no Specified flag, so its element is always written, even when
                    ' nothing was assigned and the field still holds midnight of the default date.
                    Me.startTimeField = value
                End If
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="time", ElementName:="EndTime")>
        Public Property EndTime() As Date
            Get
                ' Applies the same UTC conversion on read as StartTime.
                Return Me.endTimeField.ToUniversalTime()
            End Get
            Set
                ' Uses the same change test as StartTime, so a value equal in both ticks and Kind
                ' is ignored.
                If (Date.Compare(Me.endTimeField, value) <> 0) OrElse Me.endTimeField.Kind <> value.Kind Then
                    ' Like StartTime, no flag is set here, so EndTime is always serialized.
                    Me.endTimeField = value
                End If
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")>
    Public Class MonthlyTimePeriodSeries
        Inherits TimePeriodSeriesBase

        ''' <summary>
        ''' Day of the month on which the series starts, held as text in the XML Schema gDay form,
        ''' such as "---05". The string is not parsed or range-checked here.
        ''' </summary>
        Private startDayField As String

        ''' <summary>
        ''' End day in the same gDay text form. An end day lower than the start day is not rejected
        ''' here.
        ''' </summary>
        Private endDayField As String

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="gDay")>
        Public Property StartDay() As String
            Get
                ' Stored and returned unchanged. A null value leaves the StartDay element out.
                Return Me.startDayField
            End Get
            Set
                Me.startDayField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="gDay")>
        Public Property EndDay() As String
            Get
                Return Me.endDayField
            End Get
            Set
                Me.endDayField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")>
    Public Class YearlyTimePeriodSeries
        Inherits TimePeriodSeriesBase

        ''' <summary>
        ''' Start of the yearly window as gMonthDay text, for example "--03-15" for 15 March. It is
        ''' kept as a string and never converted to a Date.
        ''' </summary>
        Private startMonthAndDayField As String

        ''' <summary>
        ''' End of the yearly window in the same form. Its order against the start is not checked,
        ''' so a window that wraps over the year end can be represented.
        ''' </summary>
        Private endMonthAndDayField As String

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="gMonthDay")>
        Public Property StartMonthAndDay() As String
            Get
                ' Both month-and-day properties store and return their strings untouched. Null
                ' omits the element.
                Return Me.startMonthAndDayField
            End Get
            Set
                Me.startMonthAndDayField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="gMonthDay")>
        Public Property EndMonthAndDay() As String
            Get
                Return Me.endMonthAndDayField
            End Get
            Set
                Me.endMonthAndDayField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")>
    Public Class WeekdayTimePeriodSeries
        Inherits TimePeriodSeriesBase

        ''' <summary>
        ''' Days on which the series applies. The array is stored by reference, so later changes a
        ''' caller makes to it show up here.
        ''' </summary>
        Private weekdaysField() As DayOfWeekEnum

        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("Weekday", IsNullable:=False)>
        Public Property Weekdays() As DayOfWeekEnum()
            Get
                ' Returns the same array instance, not a copy. Null writes no Weekdays element,
                ' while an empty array writes an empty one.
                Return Me.weekdaysField
            End Get
            Set
                ' Each entry is written as a Weekday element inside Weekdays. Duplicates are kept
                ' as given.
                Me.weekdaysField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")>
    Public Class TimeRange
        Inherits TimePeriod

        ''' <summary>
        ''' Start of the range as assigned, Kind included. The property returns it as UTC.
        ''' </summary>
        Private startField As Date

        ''' <summary>
        ''' End of the range. Nothing here ensures that it lies after Start.
        ''' </summary>
        Private endField As Date

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute()>
        Public Property Start() As Date
            Get
                ' Converted to UTC on every read, so the serialized output carries the UTC
                ' instant. In a UTC+1 zone, a Local 09:00 is written as 08:00 Utc.
                Return Me.startField.ToUniversalTime()
            End Get
            Set
                ' Date.Compare ignores Kind, so Kind is compared too.
                If (Date.Compare(Me.startField, value) <> 0) OrElse Me.startField.Kind <> value.Kind Then
                    ' No Specified flag exists, so Start is always written, even if it was never
                    ' assigned.
                    Me.startField = value
                End If
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute()>
        Public Property [End]() As Date
            Get
                ' The read path mirrors Start.
                Return Me.endField.ToUniversalTime()
            End Get
            Set
                ' Same comparison as Start.
                If (Date.Compare(Me.endField, value) <> 0) OrElse Me.endField.Kind <> value.Kind Then
                    ' Stores the value with its Kind. A second assignment of an equal value is
                    ' ignored.
                    Me.endField = value
                End If
            End Set
        End Property
    End Class


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")>
    Public Class EnumAttributeItem

        ''' <summary>
        ''' Localized texts for one item of an enumeration attribute, written with one element per
        ''' LocalizedText entry.
        ''' </summary>
        Private nameField() As LocalizedText

        ''' <summary>
        ''' The value this item stands for. It holds whatever AttributeValue object the caller
        ''' assigned.
        ''' </summary>
        Private valueField As AttributeValue

        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=False)>
        Public Property Name() As LocalizedText()
            Get
                ' Returns the array itself. Null omits the Name element.
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property

        '''<remarks/>
        Public Property Value() As AttributeValue
            Get
                ' Null leaves the Value element out.
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common"),
     System.Xml.Serialization.XmlIncludeAttribute(GetType(EnumAttributeType)),
     System.Xml.Serialization.XmlIncludeAttribute(GetType(UnsignedLongAttributeType)),
     System.Xml.Serialization.XmlIncludeAttribute(GetType(LongAttributeType)),
     System.Xml.Serialization.XmlIncludeAttribute(GetType(BinaryAttributeType)),
     System.Xml.Serialization.XmlIncludeAttribute(GetType(DateTimeAttributeType)),
     System.Xml.Serialization.XmlIncludeAttribute(GetType(DateAttributeType)),
     System.Xml.Serialization.XmlIncludeAttribute(GetType(StringAttributeType)),
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ImageAttributeType)),
     System.Xml.Serialization.XmlIncludeAttribute(GetType(BooleanAttributeType)),
     System.Xml.Serialization.XmlIncludeAttribute(GetType(DecimalAttributeType)),
     System.Xml.Serialization.XmlIncludeAttribute(GetType(IntAttributeType))>
    Public MustInherit Class AttributeType

        ''' <summary>
        ''' Identifier of the attribute definition. No uniqueness or format check is made here.
        ''' </summary>
        Private idField As String

        ''' <summary>
        ''' Free-form tag string, stored as given.
        ''' </summary>
        Private tagField As String

        ''' <summary>
        ''' Localized names. Because IsNullable is False, null entries in the array are skipped
        ''' instead of being written with xsi:nil.
        ''' </summary>
        Private nameField() As LocalizedText

        ''' <summary>
        ''' Localized descriptions, serialized the same way as the names.
        ''' </summary>
        Private descriptionField() As LocalizedText

        '''<remarks/>
        Public Property Id() As String
            Get
                ' Id and Tag are stored and returned unchanged. A null value omits the element.
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property

        '''<remarks/>
        Public Property Tag() As String
            Get
                Return Me.tagField
            End Get
            Set
                Me.tagField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=False)>
        Public Property Name() As LocalizedText()
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=False)>
        Public Property Description() As LocalizedText()
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")>
    Public Class EnumAttributeType
        Inherits AttributeType


        ''' <summary>
        ''' The allowed items of the enumeration, in the order given. Duplicate values and an empty
        ''' array are not rejected here.
        ''' </summary>
        Private enumAttributeItemsField() As EnumAttributeItem

        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=False)>
        Public Property EnumAttributeItems() As EnumAttributeItem()
            Get
                ' Returns the stored array instance. Null writes no EnumAttributeItems element.
                Return Me.enumAttributeItemsField
            End Get
            Set
                Me.enumAttributeItemsField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")>
    Public Class UnsignedLongAttributeType
        Inherits AttributeType


        ''' <summary>
        ''' Lower bound for the attribute value. ULong covers 0 to 18446744073709551615, so a
        ''' negative bound cannot be expressed.
        ''' </summary>
        Private minIncludedField As ULong

        ''' <summary>
        ''' Unlike the ValidFrom setter, the MinIncluded setter does not touch this flag. A caller
        ''' who sets MinIncluded = 5 must also set MinIncludedSpecified = True, or no MinIncluded
        ''' element is written.
        ''' </summary>
        Private minIncludedFieldSpecified As Boolean

        ''' <summary>
        ''' Upper bound with the same range. Nothing here checks that MaxIncluded is at least
        ''' MinIncluded.
        ''' </summary>
        Private maxIncludedField As ULong

        ''' <summary>
        ''' Decides whether MaxIncluded is written. Only callers, or the serializer when reading,
        ''' change it.
        ''' </summary>
        Private maxIncludedFieldSpecified As Boolean

        '''<remarks/>
        Public Property MinIncluded() As ULong
            Get
                ' A bound whose flag is False still reads back as the stored number, zero by
                ' default, so check the flag before using the value.
                Return Me.minIncludedField
            End Get
            Set
                Me.minIncludedField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property MinIncludedSpecified() As Boolean
            Get
                Return Me.minIncludedFieldSpecified
            End Get
            Set
                Me.minIncludedFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property MaxIncluded() As ULong
            Get
                Return Me.maxIncludedField
            End Get
            Set
                Me.maxIncludedField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property MaxIncludedSpecified() As Boolean
            Get
                Return Me.maxIncludedFieldSpecified
            End Get
            Set
                Me.maxIncludedFieldSpecified = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")>
    Public Class LongAttributeType
        Inherits AttributeType


        ''' <summary>
        ''' Signed 64-bit lower bound. As in the unsigned type, its Specified flag must be set
        ''' separately.
        ''' </summary>
        Private minIncludedField As Long

        ''' <summary>
        ''' The MinIncluded setter leaves this False. After deserialization it is True only if the
        ''' element was present.
        ''' </summary>
        Private minIncludedFieldSpecified As Boolean

        ''' <summary>
        ''' Signed upper bound with its own flag. Its order against the lower bound is not enforced.
        ''' </summary>
        Private maxIncludedField As Long

        Private maxIncludedFieldSpecified As Boolean

        '''<remarks/>
        Public Property MinIncluded() As Long
            Get
                ' Reads the stored bound whatever the flag says.
                Return Me.minIncludedField
            End Get
            Set
                Me.minIncludedField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property MinIncludedSpecified() As Boolean
            Get
                Return Me.minIncludedFieldSpecified
            End Get
            Set
                Me.minIncludedFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property MaxIncluded() As Long
            Get
                ' The same rule holds for the upper bound: without MaxIncludedSpecified = True,
                ' the value is never written.
                Return Me.maxIncludedField
            End Get
            Set
                Me.maxIncludedField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property MaxIncludedSpecified() As Boolean
            Get
                Return Me.maxIncludedFieldSpecified
            End Get
            Set
                Me.maxIncludedFieldSpecified = value
            End Set
        End Property
    End Class


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")>
    Public Class StringAttributeType
        Inherits AttributeType


        ''' <summary>
        ''' Pattern text that the attribute value is expected to match. It is only stored here and
        ''' never compiled, so an invalid pattern is not detected.
        ''' </summary>
        Private regularExpressionField As String

        '''<remarks/>
        Public Property RegularExpression() As String
            Get
                Return Me.regularExpressionField
            End Get
            Set
                Me.regularExpressionField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")>
    Public Class DecimalAttributeType
        Inherits AttributeType

        ''' <summary>
        ''' Decimal lower bound. Decimal keeps exact fractional digits such as 0.01, which the
        ''' integer bound types cannot hold.
        ''' </summary>
        Private minIncludedField As Decimal
        ''' <summary>
        ''' Must be set by the caller alongside MinIncluded, because the setter leaves it alone.
        ''' </summary>
        Private minIncludedFieldSpecified As Boolean
        ''' <summary>
        ''' Decimal upper bound, independent of the lower one.
        ''' </summary>
        Private maxIncludedField As Decimal
        ''' <summary>
        ''' Controls whether MaxIncluded is written.
        ''' </summary>
        Private maxIncludedFieldSpecified As Boolean

        '''<remarks/>
        Public Property MinIncluded() As Decimal
            Get
                ' Returns the stored value even while MinIncludedSpecified is False.
                Return Me.minIncludedField
            End Get
            Set
                Me.minIncludedField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property MinIncludedSpecified() As Boolean
            Get
                Return Me.minIncludedFieldSpecified
            End Get
            Set
                Me.minIncludedFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property MaxIncluded() As Decimal
            Get
                Return Me.maxIncludedField
            End Get
            Set
                Me.maxIncludedField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property MaxIncludedSpecified() As Boolean
            Get
                Return Me.maxIncludedFieldSpecified
            End Get
            Set
                Me.maxIncludedFieldSpecified = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")>
    Public Class IntAttributeType
        Inherits AttributeType

        ''' <summary>
        ''' 32-bit lower bound, from -2147483648 to 2147483647. Larger limits need
        ''' LongAttributeType.
        ''' </summary>
        Private minIncludedField As Integer

        ''' <summary>
        ''' Decides whether MinIncluded is written. The MinIncluded setter does not set it.
        ''' </summary>
        Private minIncludedFieldSpecified As Boolean

        ''' <summary>
        ''' Upper bound with its own flag. Its order against the lower bound is not checked.
        ''' </summary>
        Private maxIncludedField As Integer

        Private maxIncludedFieldSpecified As Boolean

        '''<remarks/>
        Public Property MinIncluded() As Integer
            Get
                ' Returns zero when nothing was assigned, which cannot be told apart from an
                ' explicit zero without the flag.
                Return Me.minIncludedField
            End Get
            Set
                Me.minIncludedField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property MinIncludedSpecified() As Boolean
            Get
                Return Me.minIncludedFieldSpecified
            End Get
            Set
                Me.minIncludedFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Public Property MaxIncluded() As Integer
            Get
                Return Me.maxIncludedField
            End Get
            Set
                Me.maxIncludedField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property MaxIncludedSpecified() As Boolean
            Get
                Return Me.maxIncludedFieldSpecified
            End Get
            Set
                Me.maxIncludedFieldSpecified = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog")>
    Public Class TicketMedia
        ''' <summary>
        ''' Identifier of the media entry, stored as given.
        ''' </summary>
        Private idField As String
        ''' <summary>
        ''' Localized names. See the namespace override on the Name property.
        ''' </summary>
        Private nameField() As LocalizedText
        ''' <summary>
        ''' Localized descriptions, with the same namespace override as Name.
        ''' </summary>
        Private descriptionField() As LocalizedText
        ''' <summary>
        ''' Short text form, stored without a length check.
        ''' </summary>
        Private abbreviationField As String
        ''' <summary>
        ''' Kind of media. As an enum with no Specified flag, it is always written, including its
        ''' default member.
        ''' </summary>
        Private ticketMediaTypeField As TicketMediaTypeEnum
        ''' <summary>
        ''' Print intensity as Decimal. No range is enforced here.
        ''' </summary>
        Private printIntensityField As Decimal
        ''' <summary>
        ''' This and the next two Boolean fields have no Specified companions, so each is always
        ''' written, even when False.
        ''' </summary>
        Private erasableField As Boolean
        Private fanFoldField As Boolean
        Private symmetricBarcodeField As Boolean
        ''' <summary>
        ''' Erase intensity. It is written even when Erasable is False, because nothing here links
        ''' the two.
        ''' </summary>
        Private eraseIntensityField As Decimal
        ''' <summary>
        ''' Erase mode. Like the other value-type fields, it is always written.
        ''' </summary>
        Private eraseModeField As TicketEraseModeEnum

        '<remarks/>
        Public Property Id As String
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = Value
            End Set
        End Property

        ''' <summary>
        ''' The class namespace is the catalog one, so without this override the LocalizedText items
        ''' would be written in that namespace. Naming the common namespace makes them match the
        ''' common types. IsNullable False skips null entries.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common", IsNullable:=False)>
        Public Property Name() As LocalizedText()
            Get
                ' Returns the array instance itself, so edits to it change this object.
                Return Me.nameField
            End Get
            Set
                Me.nameField = Value
            End Set
        End Property

        '<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common", IsNullable:=False)>
        Public Property Description() As LocalizedText()
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = Value
            End Set
        End Property

        '<remarks/>
        Public Property Abbreviation As String
            Get
                Return Me.abbreviationField
            End Get
            Set
                Me.abbreviationField = Value
            End Set
        End Property

        '<remarks/>
        Public Property TicketMediaType As TicketMediaTypeEnum
            Get
                Return Me.ticketMediaTypeField
            End Get
            Set
                Me.ticketMediaTypeField = Value
            End Set
        End Property

        '<remarks/>
        Public Property PrintIntensity As Decimal
            Get
                Return Me.printIntensityField
            End Get
            Set
                Me.printIntensityField = Value
            End Set
        End Property

        '<remarks/>
        Public Property Erasable As Boolean
            Get
                Return Me.erasableField
            End Get
            Set
                Me.erasableField = Value
            End Set
        End Property

        '<remarks/>
        Public Property FanFold As Boolean
            Get
                Return Me.fanFoldField
            End Get
            Set
                Me.fanFoldField = Value
            End Set
        End Property

        '<remarks/>
        Public Property SymmetricBarcode As Boolean
            Get
                Return Me.symmetricBarcodeField
            End Get
            Set
                Me.symmetricBarcodeField = Value
            End Set
        End Property

        '<remarks/>
        Public Property EraseIntensity As Decimal
            Get
                Return Me.eraseIntensityField
            End Get
            Set
                Me.eraseIntensityField = Value
            End Set
        End Property

        '<remarks/>
        Public Property EraseMode As TicketEraseModeEnum
            Get
                Return Me.eraseModeField
            End Get
            Set
                Me.eraseModeField = Value
            End Set
        End Property
    End Class


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog"),
     System.Xml.Serialization.XmlIncludeAttribute(GetType(BitmapPrintItemAttributeName)),
     System.Xml.Serialization.XmlIncludeAttribute(GetType(BitmapPrintItemPlaceHolder)),
     System.Xml.Serialization.XmlIncludeAttribute(GetType(BitmapPrintItemFixBitmap))>
    Public MustInherit Class BitmapPrintItem

    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog")>
    Public Class BitmapPrintItemAttributeName
        Inherits BitmapPrintItem

        ''' <summary>
        ''' Attribute key held as a string. Nothing in this class looks it up.
        ''' </summary>
        Private attributeKeyField As String

        '''<remarks/>
        Public Property AttributeKey() As String
            Get
                ' Null omits the AttributeKey element.
                Return Me.attributeKeyField
            End Get
            Set
                Me.attributeKeyField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog")>
    Public Class BitmapPrintItemPlaceHolder
        Inherits BitmapPrintItem

        ''' <summary>
        ''' Placeholder choice from BitmapPlaceHolderEnum. It is always written, because the enum
        ''' has no Specified flag.
        ''' </summary>
        Private placeHolderField As BitmapPlaceHolderEnum

        '''<remarks/>
        Public Property PlaceHolder() As BitmapPlaceHolderEnum
            Get
                Return Me.placeHolderField
            End Get
            Set
                Me.placeHolderField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog")>
    Public Class BitmapPrintItemFixBitmap
        Inherits BitmapPrintItem

        ''' <summary>
        ''' Holds the fixed bitmap as an Image value. This class adds no checks on it.
        ''' </summary>
        Private bitmapField As Image

        '''<remarks/>
        Public Property Bitmap() As Image
            Get
                Return Me.bitmapField
            End Get
            Set
                Me.bitmapField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog")>
    Public Class Font

        ''' <summary>
        ''' Font name as text. It is not checked against anything here.
        ''' </summary>
        Private nameField As String

        ''' <summary>
        ''' Font size as Decimal, written alongside Unit. No minimum is enforced.
        ''' </summary>
        Private sizeField As Decimal

        ''' <summary>
        ''' Style entries as an array, each written as a FontStyle element. A null array writes no
        ''' Style element, and duplicates are kept.
        ''' </summary>
        Private styleField() As FontStyleEnum

        ''' <summary>
        ''' Unit from GraphicsUnitEnum. It is always written, so an unset Font writes the enum's
        ''' default member.
        ''' </summary>
        Private unitField As GraphicsUnitEnum

        '''<remarks/>
        Public Property Name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property

        '''<remarks/>
        Public Property Size() As Decimal
            Get
                Return Me.sizeField
            End Get
            Set
                Me.sizeField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("FontStyle", IsNullable:=False)>
        Public Property Style() As FontStyleEnum()
            Get
                ' Returns the stored array instance rather than a copy.
                Return Me.styleField
            End Get
            Set
                Me.styleField = value
            End Set
        End Property

        '''<remarks/>
        Public Property Unit() As GraphicsUnitEnum
            Get
                Return Me.unitField
            End Get
            Set
                Me.unitField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog"),
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TextPrintItemAttributeName)),
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TextPrintItemPlaceHolder)),
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TextPrintItemFixText))>
    Public MustInherit Class TextPrintItem

        ''' <summary>
        ''' Format string, stored as given. Nothing here checks its placeholders.
        ''' </summary>
        Private formatStringField As String

        ''' <summary>
        ''' Condition value. It is written only when conditionFieldSpecified is True.
        ''' </summary>
        Private conditionField As TextPrintItemConditionEnum

        ''' <summary>
        ''' Must be set by the caller, because the Condition setter leaves it unchanged. After XML
        ''' is read, it is True only if a Condition element was present.
        ''' </summary>
        Private conditionFieldSpecified As Boolean

        '''<remarks/>
        Public Property FormatString() As String
            Get
                Return Me.formatStringField
            End Get
            Set
                Me.formatStringField = value
            End Set
        End Property

        '''<remarks/>
        Public Property Condition() As TextPrintItemConditionEnum
            Get
                ' Returns the enum's default member when no condition was set, so check
                ' ConditionSpecified first.
                Return Me.conditionField
            End Get
            Set
                Me.conditionField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property ConditionSpecified() As Boolean
            Get
                Return Me.conditionFieldSpecified
            End Get
            Set
                Me.conditionFieldSpecified = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog")>
    Public Class TextPrintItemAttributeName
        Inherits TextPrintItem

        ''' <summary>
        ''' Attribute key as a string. No lookup happens in this class.
        ''' </summary>
        Private attributeKeyField As String

        '''<remarks/>
        Public Property AttributeKey() As String
            Get
                Return Me.attributeKeyField
            End Get
            Set
                Me.attributeKeyField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog")>
    Public Class TextPrintItemPlaceHolder
        Inherits TextPrintItem

        ''' <summary>
        ''' Placeholder choice. It is always written.
        ''' </summary>
        Private placeHolderField As TextPlaceHolderEnum

        '''<remarks/>
        Public Property PlaceHolder() As TextPlaceHolderEnum
            Get
                Return Me.placeHolderField
            End Get
            Set
                Me.placeHolderField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog")>
    Public Class TextPrintItemFixText
        Inherits TextPrintItem

        ''' <summary>
        ''' Literal text of the item. Null omits the Text element, while an empty string writes an
        ''' empty one.
        ''' </summary>
        Private textField As String

        '''<remarks/>
        Public Property Text() As String
            Get
                Return Me.textField
            End Get
            Set
                Me.textField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog")>
    Public Class Frame

        ''' <summary>
        ''' Color is a class in this namespace, so the field holds a reference. Two Frames built
        ''' from one Color object share it.
        ''' </summary>
        Private frameColorField As Color

        '''<remarks/>
        Public Property FrameColor() As Color
            Get
                Return Me.frameColorField
            End Get
            Set
                ' Stores the given reference. Nothing is accepted, and it leaves FrameColor out of
                ' the XML.
                Me.frameColorField = Value
            End Set
        End Property


        ''' <summary>
        ''' Leaves FrameColor as Nothing. The serializer calls this constructor and then fills the
        ''' property from the XML.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Assigns through the property without copying, so later changes to the passed Color
        ''' object show up in this Frame.
        ''' </summary>
        Public Sub New(color As Color)

            Me.FrameColor = color

        End Sub
    End Class


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")>
    Public Class DailyTimePeriodSeries
        Inherits TimePeriodSeriesBase
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")>
    Public Class BooleanAttributeType
        Inherits AttributeType
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")>
    Public Class DateAttributeType
        Inherits AttributeType
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")>
    Public Class DateTimeAttributeType
        Inherits AttributeType
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")>
    Public Class BinaryAttributeType
        Inherits AttributeType
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")>
    Public Class ImageAttributeType
        Inherits AttributeType
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog")>
    Public Class Color

        ''' <summary>
        ''' The red, green and blue components of the colour, 0 to 255.
        ''' </summary>
        Private redField As Byte

        ''' <summary>
        ''' Green channel. Byte limits it to 0 through 255, so an explicit CByte of 300 throws
        ''' OverflowException before anything is stored.
        ''' </summary>
        Private greenField As Byte

        ''' <summary>
        ''' Blue channel, with the same range as red and green.
        ''' </summary>
        Private blueField As Byte

        '''<remarks/>
        Public Property Red() As Byte
            Get
                ' The three channel properties store and return their bytes directly. Each is
                ' always written, so a new Color serializes as 0, 0, 0.
                Return Me.redField
            End Get
            Set
                Me.redField = value
            End Set
        End Property

        '''<remarks/>
        Public Property Green() As Byte
            Get
                Return Me.greenField
            End Get
            Set
                Me.greenField = value
            End Set
        End Property

        '''<remarks/>
        Public Property Blue() As Byte
            Get
                Return Me.blueField
            End Get
            Set
                Me.blueField = value
            End Set
        End Property

        ''' <summary>
        ''' XmlSerializer needs a public parameterless constructor.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Copies R, G and B from a System.Drawing.Color and drops its alpha value A. A colour with
        ''' A = 128 and one with A = 255 and the same channels become identical here.
        ''' </summary>
        Public Sub New(color As System.Drawing.Color)

            ' Each channel is a Byte on both sides, so no conversion or range check is needed.
            Me.Red = color.R
            Me.Green = color.G
            Me.Blue = color.B

        End Sub
    End Class

End Namespace
