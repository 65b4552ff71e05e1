Imports GDTAPublish.GDTACommon

Namespace GDTACommon
    ''' <summary>
    ''' Every member is a non-optional Boolean, so all flags are always written. A flag that was
    ''' never set goes out as False.
    ''' </summary>
    <Serializable(),
     System.CodeDom.Compiler.GeneratedCode("wsdl", "4.8.3928.0"),
     DebuggerStepThrough(),
     System.ComponentModel.DesignerCategory("code"),
     Xml.Serialization.XmlType(Namespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractor")>
    Public Class ContractorFeatureSet

        Public Property ValidityCategoriesInsertOnly As Boolean


        ''' <summary>
        ''' If true, valid ProductNatureCodes can be fetched via GetProductNaturesRequest for a contractor.
        ''' </summary>
        Public Property ProvidesProductNatures As Boolean


        ''' <summary>
        ''' If true, Attributes can be fetched via GetAttributesRequest for a contractor.
        ''' </summary>
        Public Property ProvidesAttributes As Boolean


        ''' <summary>
        ''' If true, DescriptionTexts can be fetched via GetProductsRequest for a contractor.
        ''' </summary>
        Public Property ProvidesProductDescriptions As Boolean

        ''' <summary>
        ''' If true, NameTexts can be fetched via GetProductsRequest for a contractor.
        ''' </summary>
        Public Property ProvidesProductNames As Boolean


        ''' <summary>
        ''' If true, indicates that contractor's Products contain inactive Products.
        ''' </summary>
        ''' <remarks>
        ''' See GetProductsRequest for further information.
        ''' </remarks>
        Public Property ProvidesInactiveProducts As Boolean


        ''' <summary>
        ''' If true, Tariffs and Prices (Octopus-VB lists) valid in the requested time frame 
        ''' can be fetched via GetTarifsRequest for a contractor. 
        ''' However, these lists might be empty in case no prices have been created.
        ''' </summary>
        Public Property ProvidesTariffsAndPrices As Boolean


        ''' <summary>
        ''' If true, ValidityCategory elements can be fetched via GetValidityCategoriesRequest for a contractor.
        ''' </summary>
        Public Property ProvidesValidityCategories As Boolean


        ''' <summary>
        ''' If true, ProductCategory instances can be fetched via GetProductCategoriesRequest for a contractor.
        ''' </summary>
        Public Property ProvidesProductCategories As Boolean

        ''' <summary>
        ''' If true, ConsumerCategory instances can be fetched via GetConsumerCategoriesRequest for a contractor.
        ''' </summary>
        Public Property ProvidesConsumerCategories As Boolean


        ''' <summary>
        ''' If true, TimePeriod elements can be fetched via GetTimePeriodsRequest for a contractor.
        ''' </summary>
        Public Property ProvidesTimeperiods As Boolean

        Public Property ProvidesTicketMedias As Boolean

        ''' <summary>
        ''' If true, Taxes defined for a contractor can be fetched via GetTaxesRequest.
        ''' </summary>
        Public Property ProvidesTaxes As Boolean


        ''' <summary>
        ''' If true, PriceCategories for a contractor can be fetched via GetPriceCategoriesRequest.
        ''' </summary>
        Public Property ProvidesPriceCategories As Boolean


        ''' <summary>
        ''' If true, the print mask of a contractor can be obtained via GetPrintMaskRequest.
        ''' </summary>
        Public Property ProvidesPrintMasks As Boolean

    End Class


    ''' <seemore>ModelLocationDescriptor</seemore>
    <Serializable(),
     Xml.Serialization.XmlInclude(GetType(GateDescriptor)),
     Xml.Serialization.XmlInclude(GetType(CheckpointDescriptor)),
     Xml.Serialization.XmlInclude(GetType(AreaDescriptor)),
     System.CodeDom.Compiler.GeneratedCode("wsdl", "4.8.3928.0"),
     DebuggerStepThrough(),
     System.ComponentModel.DesignerCategory("code"),
     Xml.Serialization.XmlType(Namespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractor")>
    Public MustInherit Class LocationDescriptor

        Public Property Id As String
        ''' <summary>
        ''' Array items go into the common namespace while the type itself is in the contractor
        ''' namespace. Changing either namespace breaks the exchange with the service.
        ''' </summary>
        <Xml.Serialization.XmlArrayItem(Namespace:="http://www.skidata.com/contractor/dtaservice/v9_1/common", IsNullable:=False)> Public Property Name As LocalizedText()
        <Xml.Serialization.XmlArrayItem(Namespace:="http://www.skidata.com/contractor/dtaservice/v9_1/common", IsNullable:=False)> Public Property Description As LocalizedText()

    End Class


    ''' <summary>
    ''' Subclasses add no members and are told apart only by xsi:type. This works because
    ''' LocationDescriptor lists them with XmlInclude. A new subclass must be added there as well,
    ''' or serialization fails.
    ''' </summary>
    <Serializable(),
     System.CodeDom.Compiler.GeneratedCode("wsdl", "4.8.3928.0"),
     DebuggerStepThrough(),
     System.ComponentModel.DesignerCategory("code"),
     Xml.Serialization.XmlType(Namespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractor")>
    Public Class GateDescriptor
        Inherits LocationDescriptor
    End Class


    <Serializable(),
     System.CodeDom.Compiler.GeneratedCode("wsdl", "4.8.3928.0"),
     DebuggerStepThrough(),
     System.ComponentModel.DesignerCategory("code"),
     Xml.Serialization.XmlType(Namespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractor")>
    Public Class CheckpointDescriptor
        Inherits LocationDescriptor
    End Class


    <Serializable(),
     System.CodeDom.Compiler.GeneratedCode("wsdl", "4.8.3928.0"),
     DebuggerStepThrough(),
     System.ComponentModel.DesignerCategory("code"),
     Xml.Serialization.XmlType(Namespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractor")>
    Public Class AreaDescriptor
        Inherits LocationDescriptor
    End Class

    <Serializable(),
     System.CodeDom.Compiler.GeneratedCode("wsdl", "4.8.3928.0"),
     DebuggerStepThrough(),
     System.ComponentModel.DesignerCategory("code"),
     Xml.Serialization.XmlType(Namespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractor")>
    Public Class Season
        ''' <summary>
        ''' Contains the first bookable day of the season including this date.
        ''' </summary>
        ''' <remarks>
        ''' This is also the first day that can belong to a business day.
        ''' </remarks>
        <Xml.Serialization.XmlAttribute()>
        Public Property ActualSeasonStartDate As DateTime

        ''' <summary>
        ''' Contains the last day of n season.
        ''' </summary>
        <Xml.Serialization.XmlAttribute()>
        Public Property ActualSeasonEndDate As DateTime
        ''' <summary>
        ''' Start of next season (following date of season end).
        ''' </summary>
        <Xml.Serialization.XmlAttribute()>
        Public Property NextSeasonStartDate As DateTime

        ''' <summary>
        ''' End of the next toSeason.
        ''' </summary>
        <Xml.Serialization.XmlAttribute()>
        Public Property NextSeasonEndDate As DateTime

    End Class

    ''' <seemore>ContractorSystemChipType</seemore>
    <Serializable(),
     System.CodeDom.Compiler.GeneratedCode("wsdl", "4.8.3928.0"),
     DebuggerStepThrough(),
     System.ComponentModel.DesignerCategory("code"),
     Xml.Serialization.XmlType(Namespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractor")>
    Public Class ContractorSystemChipType
        Public Property ChipTypeCode As String

        ''' <summary>
        ''' The parameterless constructor is kept for XmlSerializer. Without a modifier it is
        ''' Public.
        ''' </summary>
        Sub New()

        End Sub

        Sub New(ByVal _chipTypeCode As String)
            ChipTypeCode = _chipTypeCode
        End Sub

    End Class


    ''' <seemore>ModelCurrency</seemore>
    <Serializable(),
     System.CodeDom.Compiler.GeneratedCode("wsdl", "4.8.3928.0"),
     DebuggerStepThrough(),
     System.ComponentModel.DesignerCategory("code"),
     Xml.Serialization.XmlType(Namespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractor")>
    Public Class Currency

        ''' <exclude/>
        Public Property CurrencyCode As CurrencyCodeEnum
        ''' <exclude/>
        Public Property RoundingRule As RoundingRuleCodeEnum
        ''' <exclude/>
        Public Property RoundingPrecision As Decimal
        ''' <summary>
        ''' The element stays named Currency while the member is Currency1, so renaming the member
        ''' leaves the XML unchanged.
        ''' </summary>
        <Xml.Serialization.XmlElement("Currency")> Public Property Currency1 As String
        ''' <exclude/>
        Public Property FractionalCurrency As String
        ''' <exclude/>
        Public Property DigitsAfterDecimalPoint As Integer
            Get
                Return _digitsAfterDecimalPoint
            End Get
            Set(ByVal value As Integer)
                Me._digitsAfterDecimalPoint = value
            End Set
        End Property
        ''' <summary>
        ''' XmlSerializer writes DigitsAfterDecimalPoint only while this flag is True, and sets it
        ''' to True when reading finds the element. The setter above does not touch the flag, so
        ''' callers must set both.
        ''' </summary>
        <Xml.Serialization.XmlIgnoreAttribute()> Public Property DigitsAfterDecimalPointSpecified As Boolean
            Get
                Return _digitsAfterDecimalPointSpecified
            End Get
            Set(ByVal value As Boolean)
                _digitsAfterDecimalPointSpecified = value
            End Set
        End Property

        ''' <exclude/>
        Public Property FractionalUnit As Integer
            Get
                Return _fractionalUnit
            End Get
            Set(ByVal value As Integer)
                Me._fractionalUnit = value
            End Set
        End Property
        ''' <summary>
        ''' This works like DigitsAfterDecimalPointSpecified. FractionalUnit is written only while
        ''' this flag is True, and assigning FractionalUnit leaves the flag unchanged.
        ''' </summary>
        <Xml.Serialization.XmlIgnoreAttribute()> Public Property FractionalUnitSpecified As Boolean
            Get
                Return _fractionalUnitSpecified
            End Get
            Set(ByVal value As Boolean)
                _fractionalUnitSpecified = value
            End Set
        End Property
        ''' <exclude/>
        Public Property ForeignCurrencyIndex As ULong
            Get
                Return _fcindex
            End Get
            Set(ByVal value As ULong)
                Me._fcindex = value
            End Set
        End Property
        ''' <summary>
        ''' ForeignCurrencyIndex is written only while this flag is True. A ULong cannot be Nothing,
        ''' so this flag is the only way to mark the value as absent.
        ''' </summary>
        <Xml.Serialization.XmlIgnoreAttribute()> Public Property ForeignCurrencyIndexSpecified As Boolean
            Get
                Return _foreignCurrencyIndexSpecified
            End Get
            Set(ByVal value As Boolean)
                _foreignCurrencyIndexSpecified = value
            End Set
        End Property

        Private _digitsAfterDecimalPoint As Integer
        Private _digitsAfterDecimalPointSpecified As Boolean
        Private _fractionalUnit As Integer
        Private _fractionalUnitSpecified As Boolean
        Private _fcindex As ULong
        Private _foreignCurrencyIndexSpecified As Boolean

        Public Sub New()

        End Sub

    End Class


    ''' <seemore>ModelContractor</seemore>
    <Serializable(),
     System.CodeDom.Compiler.GeneratedCode("wsdl", "4.8.3928.0"),
     DebuggerStepThrough(),
     System.ComponentModel.DesignerCategory("code"),
     Xml.Serialization.XmlType(Namespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractor")>
    Public Class Contractor

        Public Property ContractorId As String
        <Xml.Serialization.XmlArrayItem(Namespace:="http://www.skidata.com/contractor/dtaservice/v9_1/common", IsNullable:=False)> Public Property ContractorName As LocalizedText()
        <Xml.Serialization.XmlArrayItem(Namespace:="http://www.skidata.com/contractor/dtaservice/v9_1/common", IsNullable:=False)> Public Property ContractorDescription As LocalizedText()
        Public Property DefaultLanguage As LanguageCodeEnum
        ''' <seemore>DefaultLanguage</seemore>
        <Xml.Serialization.XmlArrayItem("LanguageSet", IsNullable:=False)> Public Property SupportedLanguageSet As LanguageCodeEnum()
        Public Property DefaultCurrency As Currency
        ''' <seemore>DefaultCurrency</seemore>
        <Xml.Serialization.XmlArrayItem("CurrencySet", IsNullable:=False)> Public Property SupportedCurrencySet As Currency()
        <Xml.Serialization.XmlArrayItem(IsNullable:=False)> Public Property SupportedChipTypeSet As ContractorSystemChipType()
        ''' <summary>
        ''' Items are FlexSpaceManufacturer elements in the common namespace, unlike the other sets
        ''' of this class.
        ''' </summary>
        <Xml.Serialization.XmlArrayItem("FlexSpaceManufacturer", Namespace:="http://www.skidata.com/contractor/dtaservice/v9_1/common", IsNullable:=False)> Public Property SupportedManufacturers As String()
        Public Property DefaultCalculationRule As CalculationCodeEnum
        ''' <summary>
        ''' DefaultCalculationRule is an enum and cannot be Nothing. It is serialized only while
        ''' this flag is True.
        ''' </summary>
        <Xml.Serialization.XmlIgnoreAttribute()> Public Property DefaultCalculationRuleSpecified As Boolean
        Public Property Season As Season
        ''' <summary>
        ''' Items are LocationDescriptor subclasses, because the base is MustInherit. Each item
        ''' carries xsi:type to select Gate, Checkpoint or Area. With IsNullable False, Nothing
        ''' entries are not written as nil elements.
        ''' </summary>
        <Xml.Serialization.XmlArrayItem(IsNullable:=False)> Public Property AccessLocations As LocationDescriptor()
        Public Property ContractorFeatureSet As ContractorFeatureSet

        ''' <summary>
        ''' XmlSerializer needs a public parameterless constructor to create instances while
        ''' reading.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' The XML text comes back through the ByRef parameter. The Boolean is passed through
        ''' unchanged from XmlManager.
        ''' </summary>
        Public Shared Function Serialize(ByVal obj As Contractor, ByRef xml As String) As Boolean
            Dim xm As New XmlManager(GetType(Contractor))
            Return xm.serialize(obj, xml)
        End Function 'serialize


        ''' <summary>
        ''' The result object comes back through the ByRef parameter. The Boolean is passed through
        ''' unchanged from XmlManager.
        ''' </summary>
        Public Shared Function Deserialize(ByVal xml As String, ByRef obj As Contractor) As Boolean
            Dim xm As New XmlManager(GetType(Contractor))
            Return xm.deserialize(xml, obj)
        End Function 'deserialize


        ' Cleans up properties which are collections with no items (set to Nothing)
        ' and walks into the items and nested objects of this namespace.
        Public Shared Sub Clean(ByVal o As Object)
            For Each pi In o.GetType.GetProperties
                ' Only arrays and properties whose type is in System.Collections.Generic are
                ' emptied here.
                If pi.PropertyType.IsArray OrElse pi.PropertyType.Namespace.StartsWith("System.Collections.Generic") Then
                    'all properties in this namespace *have* to be list-like
                    If GetType(System.Collections.IEnumerable).IsAssignableFrom(pi.PropertyType) Then
                        Dim ie As System.Collections.IEnumerable = TryCast(pi.GetValue(o, Nothing), System.Collections.IEnumerable)
                        If ie IsNot Nothing Then
                            Dim en As System.Collections.IEnumerator = ie.GetEnumerator()
                            en.Reset()
                            ' The first MoveNext only checks whether the collection has any item.
                            ' An empty collection is replaced by Nothing, so XmlSerializer leaves
                            ' the element out instead of writing an empty wrapper.
                            If Not en.MoveNext Then
                                pi.SetValue(o, Nothing, Nothing)
                            Else
                                ' A second Reset is needed because the check above already moved
                                ' past the first item. Without it, the first item would never be
                                ' cleaned.
                                en.Reset()
                                While en.MoveNext
                                    Clean(en.Current)
                                End While
                            End If
                        End If
                    End If
                ElseIf pi.PropertyType.Namespace.StartsWith(GetType(Contractor).Namespace) Then
                    ' A property that is Nothing is skipped, because Clean(Nothing) would fail on
                    ' o.GetType.
                    Dim piv = pi.GetValue(o, Nothing)
                    If piv IsNot Nothing Then
                        Clean(piv)
                    End If
                End If
            Next
        End Sub
    End Class


    ''' <seemore>ModelCategory</seemore>
    <Serializable(),
     Xml.Serialization.XmlInclude(GetType(ValidityCategory)),
     Xml.Serialization.XmlInclude(GetType(ConsumerCategory)),
     Xml.Serialization.XmlInclude(GetType(DateCategory)),
     Xml.Serialization.XmlInclude(GetType(AgeCategory)),
     System.CodeDom.Compiler.GeneratedCode("wsdl", "4.8.3928.0"),
     DebuggerStepThrough(),
     System.ComponentModel.DesignerCategory("code"),
     Xml.Serialization.XmlType(Namespace:="http://www.skidata.com/contractor/dtaservice/v9_1/common")>
    Public Class Category
        Public Property Id As String
        <Xml.Serialization.XmlArrayItem(IsNullable:=False)> Public Property Name As LocalizedText()
        <Xml.Serialization.XmlArrayItem(IsNullable:=False)> Public Property Description As LocalizedText()
        Public Property SortOrder As ULong
        ''' <summary>
        ''' SortOrder is written only while this flag is True. Both constructors leave it False, so
        ''' a new Category has no SortOrder in its XML.
        ''' </summary>
        <Xml.Serialization.XmlIgnore()> Public Property SortOrderSpecified As Boolean

        ''' <summary>
        ''' Sets only Id. All Specified flags stay False, so optional values are not written until
        ''' they are set.
        ''' </summary>
        Public Sub New(ByVal Id As String)
            Me.Id = Id
        End Sub
        Public Sub New()

        End Sub
    End Class


    ''' <summary>
    ''' A category/enumeration value defining the class of a validity period (season number validity) for optional products.
    ''' </summary>
    ''' <seemore>ModelValidityCategory</seemore>
    <Serializable(),
     System.CodeDom.Compiler.GeneratedCode("wsdl", "4.8.3928.0"),
     DebuggerStepThrough(),
     System.ComponentModel.DesignerCategory("code"),
     Xml.Serialization.XmlType(Namespace:="http://www.skidata.com/contractor/dtaservice/v9_1/common")>
    Public Class ValidityCategory
        Inherits Category

        ''' <summary>
        ''' ValidityValue and ValueUnit have no Specified flag and are always serialized, 0 and the
        ''' first enum value included.
        ''' </summary>
        Public Property ValidityValue As Decimal
        Public Property ValueUnit As ValueUnitEnum
        ''' <summary>
        ''' If true, the total number of validity periods for this ValidityCategory instance is indefinite 
        ''' and restricted only by the MaxValue property. If false, 
        ''' the total number of validity periods for this ValidityCategory instance is fixed. 
        ''' Defaults to false if not set.
        ''' </summary>
        Public Property Variable As Boolean

        ''' <summary>
        ''' Variable is written only while this flag is True. When the element is absent, Variable
        ''' reads as False, which matches the stated default.
        ''' </summary>
        <Xml.Serialization.XmlIgnore()> Public Property VariableSpecified As Boolean


        ''' <remarks>
        ''' For tickets to be generated this property indicates the minimum any customer can 
        ''' purchase with one transaction. Otherwise it is the minimum possible value of a 
        ''' running number for a ticket.
        ''' </remarks>
        Public Property MinValue As Decimal
        ''' <summary>
        ''' MinValue is written only while this flag is True. Assigning MinValue leaves the flag
        ''' unchanged.
        ''' </summary>
        <Xml.Serialization.XmlIgnore()> Public Property MinValueSpecified As Boolean

        ''' <remarks>
        ''' For tickets to be generated, this property indicates the maximum any customer 
        ''' can purchase with one transaction. Otherwise it is the maximum possible value 
        ''' of a running number or a ticket. This, however, does not predict that a ticket 
        ''' carrying a running number with value MaxValue will be issued.
        ''' </remarks>
        Public Property MaxValue As Decimal
        ''' <summary>
        ''' MaxValue is written only while this flag is True. Without it, a MaxValue of 0 and an
        ''' absent MaxValue would look the same.
        ''' </summary>
        <Xml.Serialization.XmlIgnore()> Public Property MaxValueSpecified As Boolean

        ''' <summary>
        ''' The parameterless constructor is required for deserialization. The one taking an Id is
        ''' for code that builds categories.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal Id As String)
            MyBase.New(Id)
        End Sub

    End Class

    ''' <seemore>ModelConsumerCategory</seemore>
    <Serializable(),
     Xml.Serialization.XmlInclude(GetType(DateCategory)),
     Xml.Serialization.XmlInclude(GetType(AgeCategory)),
     System.CodeDom.Compiler.GeneratedCode("wsdl", "4.8.3928.0"),
     DebuggerStepThrough(),
     System.ComponentModel.DesignerCategory("code"),
     Xml.Serialization.XmlType(Namespace:="http://www.skidata.com/contractor/dtaservice/v9_1/common")>
    Public Class ConsumerCategory
        Inherits Category
    End Class

    ''' <seemore>ModelDateCategory</seemore>
    <Serializable(),
     System.CodeDom.Compiler.GeneratedCode("wsdl", "4.8.3928.0"),
     DebuggerStepThrough(),
     System.ComponentModel.DesignerCategory("code"),
     Xml.Serialization.XmlType(Namespace:="http://www.skidata.com/contractor/dtaservice/v9_1/common")>
    Public Class DateCategory
        Inherits ConsumerCategory

        ''' <summary>
        ''' DataType "date" writes only the date part, as an xs:date. Any time of day in FromDate
        ''' and the other date values is lost on a round trip.
        ''' </summary>
        <Xml.Serialization.XmlElement(DataType:="date")> Public Property FromDate As Date
        <Xml.Serialization.XmlIgnore()> Public Property FromDateSpecified As Boolean
        <Xml.Serialization.XmlElement(DataType:="date")> Public Property ToDate As Date
        <Xml.Serialization.XmlIgnore()> Public Property ToDateSpecified As Boolean
        <Xml.Serialization.XmlElement(DataType:="date")> Public Property MaleFromDate As Date
        <Xml.Serialization.XmlIgnore()> Public Property MaleFromDateSpecified As Boolean
        <Xml.Serialization.XmlElement(DataType:="date")> Public Property MaleToDate As Date
        <Xml.Serialization.XmlIgnore()> Public Property MaleToDateSpecified As Boolean
        <Xml.Serialization.XmlElement(DataType:="date")> Public Property FemaleFromDate As Date
        <Xml.Serialization.XmlIgnore()> Public Property FemaleFromDateSpecified As Boolean
        <Xml.Serialization.XmlElement(DataType:="date")> Public Property FemaleToDate As Date
        <Xml.Serialization.XmlIgnore()> Public Property FemaleToDateSpecified As Boolean

        Public Sub New()
        End Sub
    End Class


    ''' <seemore>ModelAgeCategory</seemore>
    <Serializable(),
     System.CodeDom.Compiler.GeneratedCode("wsdl", "4.8.3928.0"),
     DebuggerStepThrough(),
     System.ComponentModel.DesignerCategory("code"),
     Xml.Serialization.XmlType(Namespace:="http://www.skidata.com/contractor/dtaservice/v9_1/common")>
    Public Class AgeCategory
        Inherits ConsumerCategory

        Public Property MinAgeIncluded As Long
        <Xml.Serialization.XmlIgnore()> Public Property MinAgeIncludedSpecified As Boolean

        Public Property MaxAgeIncluded As Long
        <Xml.Serialization.XmlIgnore()> Public Property MaxAgeIncludedSpecified As Boolean

        Public Property MaleMinAgeIncl As Long
        <Xml.Serialization.XmlIgnore()> Public Property MaleMinAgeInclSpecified As Boolean

        Public Property MaleMaxAgeIncl As Long
        <Xml.Serialization.XmlIgnore()> Public Property MaleMaxAgeInclSpecified As Boolean

        Public Property FemaleMinAgeIncl As Long
        <Xml.Serialization.XmlIgnore()> Public Property FemaleMinAgeInclSpecified As Boolean

        Public Property FemaleMaxAgeIncl As Long
        <Xml.Serialization.XmlIgnore()> Public Property FemaleMaxAgeInclSpecified As Boolean

        ''' <summary>
        ''' Only the overall age range is marked as specified. The male and female limits stay
        ''' unspecified and are not serialized until their flags are set.
        ''' </summary>
        Public Sub New(ByVal Id As String, ByVal minAgeIncluded As Long, ByVal maxAgeIncluded As Long)
            Me.MinAgeIncluded = minAgeIncluded
            Me.MaxAgeIncluded = maxAgeIncluded
            Me.Id = Id
            ' Without these flags, XmlSerializer would drop the ages just assigned. For example,
            ' New("A", 6, 15) writes MinAgeIncluded 6 and MaxAgeIncluded 15.
            Me.MinAgeIncludedSpecified = True
            Me.MaxAgeIncludedSpecified = True
        End Sub

        Public Sub New()
        End Sub

    End Class

    ''' <seemore>ModelTimePeriod</seemore>
    <Serializable(),
     Xml.Serialization.XmlInclude(GetType(NotTimePeriodNode)),
     Xml.Serialization.XmlInclude(GetType(OrTimePeriodNode)),
     Xml.Serialization.XmlInclude(GetType(AndTimePeriodNode)),
     Xml.Serialization.XmlInclude(GetType(TimePeriodSeriesBase)),
     Xml.Serialization.XmlInclude(GetType(DailyTimePeriodSeries)),
     Xml.Serialization.XmlInclude(GetType(MonthlyTimePeriodSeries)),
     Xml.Serialization.XmlInclude(GetType(YearlyTimePeriodSeries)),
     Xml.Serialization.XmlInclude(GetType(WeekdayTimePeriodSeries)),
     Xml.Serialization.XmlInclude(GetType(TimeRange)),
     System.CodeDom.Compiler.GeneratedCode("wsdl", "4.8.3928.0"),
     DebuggerStepThrough(),
     System.ComponentModel.DesignerCategory("code"),
     Xml.Serialization.XmlType(Namespace:="http://www.skidata.com/contractor/dtaservice/v9_1/common")>
    Public MustInherit Class TimePeriod

        ''' <summary>
        ''' TimePeriod is MustInherit. Concrete nodes and series are written with xsi:type, so each
        ''' one must be listed with XmlInclude above.
        ''' </summary>
        Public Property Id As String

        <Xml.Serialization.XmlArrayItem(IsNullable:=False)> Public Property Name As LocalizedText()
        <Xml.Serialization.XmlArrayItem(IsNullable:=False)> Public Property Description As LocalizedText()

        ''' <exclude/>
        Public Property GroupId As String

    End Class

    ''' <seemore>ModelTimePeriodNodeNot</seemore>
    <Serializable(),
     System.CodeDom.Compiler.GeneratedCode("wsdl", "4.8.3928.0"),
     DebuggerStepThrough(),
     System.ComponentModel.DesignerCategory("code"),
     Xml.Serialization.XmlType(Namespace:="http://www.skidata.com/contractor/dtaservice/v9_1/common")>
    Public Class NotTimePeriodNode
        Inherits TimePeriod

        ''' <remarks>
        ''' Contains the idzentificator of the operand on which the NOT operator is applied.
        ''' </remarks>
        Public Property OperandID As String

    End Class

End Namespace
