' These types form an in-memory staging model for publishing a sales catalog. Tickets and price
' groups are read from GData, paired into GTmpTicketPriceGroup entries and turned into
' GDta.GPublishedTicket records. The records' category IDs come from key objects whose GetKey
' joins company code and code with a hyphen, sometimes with a usage count appended. GTmpProxy
' fronts the GData lookups and keeps a per-instance cache of price groups. GTmpCatalog gathers the
' resulting keys, products and periods, and the MCurrency helpers convert currency and calculation
' settings into GDTACommon values.
Imports GDta
Imports GBasic.Times
Imports GDTAPublish.GDTACommon
Imports MPricing

Module MCurrency
    ''' <summary>
    ''' Enum.Parse matches the ISO text against member names case-sensitively and throws
    ''' ArgumentException when nothing matches, so an unknown or empty code fails here rather than
    ''' returning a default.
    ''' </summary>
    Friend Function GetCurrencyCode(ByVal g7CurrencyCodeIso As String) As GDTACommon.CurrencyCodeEnum
        Dim ccode As CurrencyCodeEnum = DirectCast([Enum].Parse(GetType(CurrencyCodeEnum), g7CurrencyCodeIso), CurrencyCodeEnum)
        Return ccode
    End Function
    ''' <summary>
    ''' Only the three listed modes are mapped; any other mode falls through the Select and returns
    ''' rr's default, the enum member whose underlying value is zero.
    ''' </summary>
    Friend Function GetCurrencyRoundingRule(ByVal rule As GBasic.GDeclaration.ERoundDoubleMode) As RoundingRuleCodeEnum
        Dim rr As RoundingRuleCodeEnum
        Select Case rule
            Case GBasic.GDeclaration.ERoundDoubleMode.Nearest
                rr = RoundingRuleCodeEnum.ROUND_NEAREST_PRECISION_DOWN
            Case GBasic.GDeclaration.ERoundDoubleMode.Down
                rr = RoundingRuleCodeEnum.ROUND_LOWER_PRECISION
            Case GBasic.GDeclaration.ERoundDoubleMode.Up
                rr = RoundingRuleCodeEnum.ROUND_HIGHER_PRECISION
        End Select
        Return rr
    End Function
    ''' <summary>
    ''' DigitsAfterDecimalPoint is derived from the precision step: 0.01 gives -Log10 = 2, and 0.001
    ''' gives 3. CInt rounds to nearest, so a non-power-of-ten step such as 0.05 (1.30) yields 1. A
    ''' precision of zero makes Log10 return negative infinity and CInt then throws
    ''' OverflowException.
    ''' </summary>
    Friend Function GetCurrency(ByVal currency As GData.GCurrency) As GDTACommon.Currency
        Return New GDTACommon.Currency() With {
            .Currency1 = currency.Label.Value,
            .CurrencyCode = GetCurrencyCode(currency.CodeIso.Value),
            .DigitsAfterDecimalPoint = CInt(-Math.Log10(currency.CurrencyPrecision.Value)),
            .DigitsAfterDecimalPointSpecified = True,
            .RoundingPrecision = CDec(currency.BusinessRound.Value),
            .RoundingRule = GetCurrencyRoundingRule(currency.BusinessRoundRule)
        }
    End Function
    ''' <summary>
    ''' Pro-rata tickets are priced by the aliquot rule; all others use the price of the current
    ''' season.
    ''' </summary>
    Friend Function GetCalculationRule(ByVal ticket As GTmpTicket) As GDTACommon.CalculationCodeEnum
        If ticket.ProrataPrice.Value Then
            Return CalculationCodeEnum.ALIQUOTE_PRICE
        Else
            Return CalculationCodeEnum.TODAY_SEASON_PRICE
        End If
    End Function
    ''' <summary>
    ''' Only CalculationRule is compared; any other field of the two settings has no effect on the
    ''' result.
    ''' </summary>
    Friend Function AreCalculationSettinsEqual(ByVal cs1 As CalculationSetting, ByVal cs2 As CalculationSetting) As Boolean
        Return cs1.CalculationRule = cs2.CalculationRule
    End Function
End Module

''' <summary>
''' Pairs a print mask ID with an OPOS usage, from which the ticket media type and media ID string
''' are derived on each read.
''' </summary>
Friend Class GPrintmaskMapId
    Public PrintMaskId As String
    Private _oposUsage As GData.GDeclaration.EOPOSUsage
    Public Sub New(ByVal printMaskId As String, ByVal oposUsage As GData.GDeclaration.EOPOSUsage)
        Me.PrintMaskId = printMaskId
        Me._oposUsage = oposUsage
    End Sub
    Public ReadOnly Property TicketMediaType As TicketMediaTypeEnum
        Get
            Select Case Me._oposUsage
                Case GData.GDeclaration.EOPOSUsage.QRCode
                    Return TicketMediaTypeEnum.Barcode
                ' Card and RegistrationPlate both count as Keycard media here, even though MediaId
                ' reports them differently.
                Case GData.GDeclaration.EOPOSUsage.Card, GData.GDeclaration.EOPOSUsage.RegistrationPlate
                    Return TicketMediaTypeEnum.Keycard
                Case Else
                    Return TicketMediaTypeEnum.Undefined
            End Select
        End Get
    End Property
    ''' <summary>
    ''' RegistrationPlate maps to "PAPER" while its TicketMediaType is Keycard; unmapped usages
    ''' return an empty string.
    ''' </summary>
    Public ReadOnly Property MediaId As String
        Get
            Select Case Me._oposUsage
                Case GData.GDeclaration.EOPOSUsage.QRCode
                    Return "BARCODE"
                Case GData.GDeclaration.EOPOSUsage.Card
                    Return "KEYCARD"
                Case GData.GDeclaration.EOPOSUsage.RegistrationPlate
                    Return "PAPER"
                Case Else
                    Return String.Empty
            End Select
        End Get
    End Property
End Class

''' <summary>
''' Company/code key whose string form "COMPANY-CODE" is used as the lookup and ID key throughout
''' the catalog.
''' </summary>
Friend Class GTmpKey
    Inherits GBasic.GCodeAndCompany

    ''' <summary>
    ''' Parameters come company first, but the base constructor takes code first, so the order is
    ''' swapped on purpose when forwarding.
    ''' </summary>
    Public Sub New(ByVal CompanyCode As String, ByVal Code As String)

        MyBase.New(Code, CompanyCode)

    End Sub
    Public Sub New(ByVal cac As GBasic.GCodeAndCompany)

        MyBase.New(cac.Code, cac.CompanyCode)

    End Sub

    Public Sub New(ByVal CompanyCode As GBasic.GBString, ByVal Code As GBasic.GBString)

        MyBase.New(Code.Value, CompanyCode.Value)

    End Sub

    Public Function GetCode() As GBasic.GBString

        Return New GBasic.GBString(Code)

    End Function

    Public Function GetCompanyCode() As GBasic.GBString

        Return New GBasic.GBString(CompanyCode)

    End Function

    ''' <summary>
    ''' Company "A1" and code "X" give "A1-X". This method is not Overridable, so subclasses that
    ''' redeclare GetKey are only seen when called through their own type.
    ''' </summary>
    Public Function GetKey() As String

        Return CompanyCode & "-" & Code

    End Function

End Class

''' <summary>
''' Product category key that also carries the product type key and the validity category. Validity
''' is Nothing for non-ticket products, as built in GTmpTicket.GetProductCategoryKey.
''' </summary>
Friend Class GTmpKeyProductCategory
    Inherits GTmpKey
    Public ProductType As GTmpKey
    Public Validity As GTmpKeyValidityCategory

    Public Sub New(ByVal CompanyCode As String, ByVal Code As String, ByVal ProductType As GTmpKey, ByVal Validity As GTmpKeyValidityCategory)
        MyBase.New(CompanyCode, Code)

        Me.ProductType = ProductType
        Me.Validity = Validity
    End Sub
End Class

''' <summary>
''' Validity category key extended with a usage count and a duration. The 1-day initial duration is
''' always replaced by the constructor argument.
''' </summary>
Friend Class GTmpKeyValidityCategory
    Inherits GTmpKey

    Private _Usage As Integer
    Private _Duration As New GTmpDuration(1D, ValueUnitEnum.Day)

    Public Sub New(ByVal companyCode As String, ByVal code As String, ByVal usage As Integer, ByVal duration As GTmpDuration)
        MyBase.New(companyCode, code)
        _Usage = usage
        _Duration = duration
    End Sub

    Public ReadOnly Property Usage As Integer
        Get
            Return _Usage
        End Get
    End Property

    Public ReadOnly Property Duration As GTmpDuration
        Get
            Return _Duration
        End Get
    End Property

    ''' <summary>
    ''' Uses this class's own GetKey, so company "A", code "U" and usage 3 with a two-day duration
    ''' print as "A-U3 (2 Day)".
    ''' </summary>
    Public Overrides Function ToString() As String
        Return String.Format("{0} ({1})", GetKey(), Duration)
    End Function

    ''' <summary>
    ''' Shadows the base GetKey by appending Usage with no separator, for example "A-U3". A
    ''' reference typed as GTmpKey still calls the base version and yields "A-U" for the same
    ''' object.
    ''' </summary>
    Public Overloads Function GetKey() As String
        Return String.Format("{0}-{1}{2}", CompanyCode, Code, Usage)
    End Function

End Class

''' <summary>
''' Lookup front end returning Boolean found-flags with the result in a ByRef argument. The
''' constructor calls GData.GDataProxy.Reset before any lookup is made through this instance.
''' </summary>
Friend Class GTmpProxy

    ''' <summary>
    ''' Cache of price groups already found, keyed by the "COMPANY-CODE" string. Only price groups
    ''' are cached; every other lookup goes to GDataProxy on each call.
    ''' </summary>
    Private _priceGroupList As New GBasic.GGenericCollection(Of GData.GPriceGroup)

    Public Sub New()
        GData.GDataProxy.Reset()
    End Sub

    Public Function GetCompany(ByVal key As String, ByRef company As GData.GCompany) As Boolean

        company = GData.GDataProxy.GetCompany(key)

        Return (company IsNot Nothing)

    End Function

    ''' <summary>
    ''' Checks the cache first. On a miss, a fresh GTmpPriceGroup is filled by FindPriceGroup and
    ''' cached only when found, so a missing key is queried again on every call. When not found, pg
    ''' still holds the new unfilled instance rather than Nothing, so callers must test the return
    ''' value.
    ''' </summary>
    Public Function GetPriceGroup(ByVal key As GTmpKey, ByRef pg As GTmpPriceGroup) As Boolean

        pg = _priceGroupList.FindItem(key.GetKey())

        Dim bFound As Boolean = pg IsNot Nothing

        If Not bFound Then
            pg = New GTmpPriceGroup()
            bFound = GGlobal.GDataGDGlobal_definst.GD.FindPriceGroup(key.GetCompanyCode, key.GetCode, pg)
            If bFound Then
                _priceGroupList.Add(pg, key.GetKey())
            End If
        End If

        Return bFound

    End Function

    Public Function GetCalendar(ByVal key As GTmpKey, ByRef calendar As GData.GCalendar) As Boolean

        ' The calendar type is fixed to RestrictionDay; other calendar types are not reachable
        ' through this method.
        calendar = GData.GDataProxy.GetCalendar(key.GetCompanyCode, key.GetCode(), GData.GDeclaration.ECalendarType.RestrictionDay)

        Return calendar IsNot Nothing

    End Function


    Public Function GetPrintingFormat(ByVal key As GTmpKey, ByRef pf As GData.GPrintingFormat) As Boolean

        pf = GData.GDataProxy.GetPrintingFormat(key.GetCompanyCode, key.GetCode)

        Return pf IsNot Nothing

    End Function

    Public Function GetCustomerType(ByVal key As GTmpKey, ByRef ct As GData.GCustomerType) As Boolean

        ct = GData.GDataProxy.GetCustomerType(key.GetCompanyCode, key.GetCode)

        Return ct IsNot Nothing

    End Function

    Public Function GetProductType(ByVal key As GTmpKey, ByRef pt As GData.GProductType) As Boolean

        pt = GData.GDataProxy.GetProductType(key.GetCompanyCode, key.GetCode)

        Return pt IsNot Nothing

    End Function

    Public Function GetUnit(ByVal key As GTmpKeyValidityCategory, ByRef u As GData.GUnit) As Boolean

        u = GData.GDataProxy.GetUnit(key.GetCompanyCode, key.GetCode)

        Return u IsNot Nothing

    End Function

    Public Function GetValidity(ByVal key As GTmpKeyValidityCategory, ByRef v As GData.GValidity) As Boolean

        ' Unlike the other lookups, validity also depends on the key's Usage, so keys differing
        ' only in usage resolve to different records.
        v = GData.GDataProxy.GetValidity(key.GetCompanyCode, key.GetCode, key.Usage)

        Return v IsNot Nothing

    End Function

End Class

''' <summary>
''' Immutable amount plus unit, used as a validity category's duration. ToString gives the decimal
''' and the enum name, for example "1 Day".
''' </summary>
Friend Structure GTmpDuration

    Public Sub New(ByVal value As Decimal, ByVal unit As GDTACommon.ValueUnitEnum)
        Me.Value = value
        Me.Unit = unit
    End Sub

    Public ReadOnly Property Value As Decimal

    Public ReadOnly Property Unit As GDTACommon.ValueUnitEnum

    Public Overrides Function ToString() As String
        Return String.Format("{0} {1}", Value, Unit)
    End Function

    ''' <summary>
    ''' Two durations are equal only when both Value and Unit match; Nothing or any other type
    ''' returns False.
    ''' </summary>
    Public Overrides Function Equals(obj As Object) As Boolean
        If Not TypeOf obj Is GTmpDuration Then
            Return False
        End If
        Dim duration As GTmpDuration = CType(obj, GTmpDuration)
        Return Me.Value = duration.Value AndAlso Me.Unit = duration.Unit
    End Function
End Structure

Friend Class GTmpPriceGroup
    Inherits GData.GPriceGroup

    Public Function GetPriceCategory() As GTmpKey

        Return New GTmpKey(CompanyCode, Code)

    End Function

    ''' <summary>
    ''' Same "COMPANY-CODE" format as GTmpKey.GetKey, which is the format the proxy cache uses for
    ''' price groups.
    ''' </summary>
    Public Function GetKey() As String

        Return CompanyCode.Value & "-" & Code.Value

    End Function

End Class

Friend Class GTmpInfoList
    Inherits GData.GInfoList

    Public Function GetKey() As String

        Return CompanyCode.Value & "-" & Code.Value

    End Function

End Class

Friend Class GTmpMoreInfo
    Inherits GData.GMoreInfo

    ''' <summary>
    ''' Defaults to 0 until a caller assigns an order.
    ''' </summary>
    Public SortOrder As ULong = 0

    Public Function GetKey() As String

        Return CompanyCode.Value & "-" & Code.Value

    End Function

End Class

''' <summary>
''' Aggregate of everything collected for one catalog: key lists per category, products,
''' ticket/price-group pairs and validity periods, together with the company, contract, cash desk
''' model and default calculation setting they belong to.
''' </summary>
Friend Class GTmpCatalog

    Public TaxList As New GBasic.GGenericCollection(Of GTmpKey)
    Public PriceGroupList As New GBasic.GGenericCollection(Of GTmpPriceGroup)
    Public MoreInfoList As New GBasic.GGenericCollection(Of GTmpMoreInfo)
    Public AttributeTypeList As New GBasic.GGenericCollection(Of String)
    Public PrintingAttributeList As New GBasic.GGenericCollection(Of String)
    Public MediaList As New GBasic.GGenericCollection(Of String)
    Public ProductCategoryList As New GBasic.GGenericCollection(Of GTmpKeyProductCategory)
    Public ConsumerCategoryList As New GBasic.GGenericCollection(Of GTmpKey)
    Public ValidityCategoryList As New GBasic.GGenericCollection(Of GTmpKeyValidityCategory)
    Public ProducList As New GBasic.GGenericCollection(Of GTmpProduct)
    Public TicketPriceGroupList As New GBasic.GGenericCollection(Of GTmpTicketPriceGroup)
    Public ValidityPeriodList As New GBasic.GGenericCollection(Of GTmpTimePeriod)
    Public Company As GData.GCompany
    Public Contract As GDta.GContract
    Public CashDeskModel As GData.GCashDeskModel
    Public DefaultCalculationSetting As GDTACommon.CalculationSetting
    Public NbGarantee As Integer = 0
End Class

Friend Class GTmpTicket
    Inherits GData.GTicket

    ''' <summary>
    ''' Appended directly to the ticket code in product and ticket keys, so the same ticket with
    ''' different usages yields distinct products.
    ''' </summary>
    Public Usage As Short
    Public IsControlled As Boolean = False

    Public Overridable ReadOnly Property IsLinkedTicket As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Code "T" with usage 2 under company "A" gives the product key "A-T2".
    ''' </summary>
    Public Function GetProductKey() As GTmpKey
        Return New GTmpKey(CompanyCode.Value, Code.Value & Usage)
    End Function

    ''' <summary>
    ''' A ticket counts as a TicketProduct if it is controlled, printable or has any validity date
    ''' mode other than NoValidityDate; otherwise it is Merchandize. Or is not short-circuiting, so
    ''' Printable.Value is read even when IsControlled is already true.
    ''' </summary>
    Public Function GetObjectType() As GGlobal.EProductObjectType

        Dim objectType As GGlobal.EProductObjectType

        If Me.IsControlled Or Me.Printable.Value Or Me.ValidityDateType <> GData.GDeclaration.EValidityDateMode.NoValidityDate Then
            objectType = GGlobal.EProductObjectType.TicketProduct
        Else
            objectType = GGlobal.EProductObjectType.Merchandize
        End If

        Return objectType

    End Function

    ''' <summary>
    ''' True only for ticket products that are not controlled; for example, a printable,
    ''' uncontrolled ticket is a paper ticket.
    ''' </summary>
    Public ReadOnly Property IsPaperTicket As Boolean
        Get
            Return GetObjectType() = GGlobal.EProductObjectType.TicketProduct And Not IsControlled
        End Get
    End Property

    ''' <summary>
    ''' For ticket products the category code combines product type, unit and usage: "PT", "U" and 2
    ''' give "PT-U2", together with a validity category key. Other products use the bare product
    ''' type code and no validity. The category key takes the ticket's company, while the embedded
    ''' product type key takes ProductType_CompanyCode.
    ''' </summary>
    Public Function GetProductCategoryKey(ByVal pv As GSDControl.GProductView) As GTmpKeyProductCategory

        Dim gtpKey As New GTmpKey(ProductType_CompanyCode.Value, ProductType_Code.Value)

        Dim ObjectType As GGlobal.EProductObjectType = GetObjectType()

        Select Case ObjectType
            Case GGlobal.EProductObjectType.TicketProduct
                ' Add ProductType, ValidityCategory in key
                Dim code As String = ProductType_Code.Value & "-" & Unit_Code.Value & Me.Usage.ToString
                Return New GTmpKeyProductCategory(CompanyCode.Value, code, gtpKey, GetValidityCategoryKey(pv))
            Case Else
                Return New GTmpKeyProductCategory(CompanyCode.Value, ProductType_Code.Value, gtpKey, Nothing)
        End Select

    End Function

    Public Function GetConsumerCategoryKey() As GTmpKey

        Return New GTmpKey(CompanyCode, CustomerType_Code)

    End Function

    ''' <summary>
    ''' Controlled tickets with a product view take their duration from the view. Otherwise the
    ''' first match in order is used: a user-input day validity, a user-input day unit, a day-based
    ''' validity period, and finally Usage days. Every branch keys on Unit_Code and Usage.
    ''' </summary>
    Public Function GetValidityCategoryKey(ByVal pv As GSDControl.GProductView) As GTmpKeyValidityCategory

        If IsControlled And (pv IsNot Nothing) Then
            Dim duration As GTmpDuration
            ' Day-based law control converts the view's ref unit, stored value becomes points, and
            ' any other type defaults to one day.
            Select Case pv.DurationType
                Case GSDControl.GDeclaration.ELawControl.Day, GSDControl.GDeclaration.ELawControl.DayOnSocialAdjust
                    duration = GetDuration(pv.SDRefUnit, pv.Duration)
                Case GSDControl.GDeclaration.ELawControl.StoredValue
                    duration = New GTmpDuration(pv.Duration, ValueUnitEnum.Point)
                Case Else
                    duration = New GTmpDuration(1D, ValueUnitEnum.Day)
            End Select
            Return New GTmpKeyValidityCategory(CompanyCode.Value, Unit_Code.Value, Usage, duration)
        Else
            Dim unit As GData.GUnit = Nothing
            Dim validity As GData.GValidity = Nothing
            ' AndAlso keeps the lookup from running unless the mode is UserInput and guards
            ' reading RefUnit until a validity was found. Math.Max lifts 0 to 1 day. A validity
            ' that is found but not day-based falls through to the unit check.
            If (Me.ValidityDateType = GData.GDeclaration.EValidityDateMode.UserInput) AndAlso TryGetValidity(CompanyCode, Unit_Code, Usage, validity) AndAlso (validity.RefUnit = GData.GDeclaration.ERefUnit.Day) Then
                Return New GTmpKeyValidityCategory(
                    CompanyCode.Value,
                    Unit_Code.Value,
                    Usage,
                    New GTmpDuration(CDec(Math.Max(1, validity.NumberOfRefUnit.Value)), ValueUnitEnum.Day)
                )
            ElseIf (Me.ValidityDateType = GData.GDeclaration.EValidityDateMode.UserInput) AndAlso TryGetUnit(CompanyCode, Unit_Code, unit) AndAlso (unit.RefUnit = GData.GDeclaration.ERefUnit.Day) Then
                Return New GTmpKeyValidityCategory(
                    CompanyCode.Value,
                    Unit_Code.Value,
                    Usage,
                    New GTmpDuration(CDec(Math.Max(1, unit.NumberOfRefUnit.Value)), ValueUnitEnum.Day)
                )
            ElseIf (Me.ValidityDateType = GData.GDeclaration.EValidityDateMode.ValidityPeriod) AndAlso (Me.DurationUnit = GData.GDeclaration.ERefUnit.Day) AndAlso (Me.Duration IsNot Nothing) Then
                ' The period is at least one day and scales by usage over MinUnit. Duration 5,
                ' MinUnit 2 and Usage 3 give 5 / 2 * 3 = 7.5 days; when Usage is not above
                ' MinUnit, or WithoutUsage is set, 5 days stay.
                Dim durationDays As Double = Math.Max(1, Me.Duration.Value)
                If ((Me.Usage > Me.MinUnit) AndAlso Not Me.WithoutUsage.Value) Then
                    durationDays = durationDays / Me.MinUnit * Me.Usage
                End If
                Return New GTmpKeyValidityCategory(
                    CompanyCode.Value,
                    Unit_Code.Value,
                    Usage,
                    New GTmpDuration(CDec(durationDays), ValueUnitEnum.Day)
                )
            Else
                ' The fallback duration is Usage days with no minimum, so a usage of 0 yields a
                ' 0-day duration.
                Return New GTmpKeyValidityCategory(
                    CompanyCode.Value,
                    Unit_Code.Value,
                    Usage,
                    New GTmpDuration(CDec(Me.Usage), ValueUnitEnum.Day)
                )
            End If
        End If

    End Function

    ''' <summary>
    ''' Unrecognised ref units ignore nb and return one day.
    ''' </summary>
    Private Function GetDuration(ByVal sdrefunit As GSDControl.GDeclaration.ESDRefUnit, ByVal nb As Integer) As GTmpDuration

        Select Case sdrefunit
            Case GSDControl.GDeclaration.ESDRefUnit.Season
                Return New GTmpDuration(nb, ValueUnitEnum.Season)
            Case GSDControl.GDeclaration.ESDRefUnit.Year
                Return New GTmpDuration(nb, ValueUnitEnum.Year)
            Case GSDControl.GDeclaration.ESDRefUnit.Day
                Return New GTmpDuration(nb, ValueUnitEnum.Day)
            Case Else
                Return New GTmpDuration(1D, ValueUnitEnum.Day)
        End Select

    End Function

    ''' <summary>
    ''' Shared helpers used by GetValidityCategoryKey, which needs GBString arguments rather than a
    ''' GTmpKey.
    ''' </summary>
    Private Shared Function TryGetUnit(ByVal companyCode As GBasic.GBString, ByVal code As GBasic.GBString, ByRef unit As GData.GUnit) As Boolean

        unit = GData.GDataProxy.GetUnit(companyCode, code)

        Return unit IsNot Nothing

    End Function

    Private Shared Function TryGetValidity(ByVal companyCode As GBasic.GBString, ByVal code As GBasic.GBString, usage As Integer, ByRef validity As GData.GValidity) As Boolean

        validity = GData.GDataProxy.GetValidity(companyCode, code, usage)

        Return validity IsNot Nothing

    End Function

    Public Function GetTaxKey() As GTmpKey

        Return New GTmpKey(Tax_CompanyCode, TaxCode)

    End Function

    ''' <summary>
    ''' Same string as GetProductKey().GetKey(), for example "A-T2", so a ticket's key and its
    ''' product ID coincide.
    ''' </summary>
    Public Overloads Function GetKey() As String

        Return CompanyCode.Value & "-" & Code.Value & Usage

    End Function

End Class

''' <summary>
''' Ticket attached to another ticket, carrying its own print attributes and print mask IDs.
''' IsLinkedTicket is overridden to True so callers can tell it apart from a plain GTmpTicket.
''' </summary>
Friend Class GTmpLinkedTicket
    Inherits GTmpTicket

    Public lOptional As GData.GDeclaration.ELinkTicketType
    Public HasMoreInfo As Boolean
    Public IssueOnSameTicket As Boolean
    Public LinkedQuantity As Short
    Public LPrintAttributes As New GBasic.GGenericCollection(Of String)
    Public LPrintMaskIds As New GBasic.GGenericCollection(Of GPrintmaskMapId)

    Public Overrides ReadOnly Property IsLinkedTicket As Boolean
        Get
            Return True
        End Get
    End Property

    Public Sub New()
        MyBase.New
    End Sub

    Public Sub New(ByVal lOptional As GData.GDeclaration.ELinkTicketType, ByVal HasMoreInfo As Boolean, ByVal IssueOnSameTicket As Boolean)
        MyBase.New
        Me.HasMoreInfo = HasMoreInfo
        Me.IssueOnSameTicket = IssueOnSameTicket
        Me.lOptional = lOptional
    End Sub

End Class

''' <summary>
''' One sellable combination of a ticket and a price group, with the periods, linked tickets, extra
''' info, permissions and print masks gathered for it.
''' </summary>
Friend Class GTmpTicketPriceGroup
    Public Ticket As GTmpTicket
    Public PriceGroup As GTmpPriceGroup
    Public PricePeriodList As New GPricePeriodList
    Public LinkedTicketList As New GBasic.GGenericCollection(Of GTmpLinkedTicket)
    Public MoreInfoList As New GBasic.GGenericCollection(Of GTmpMoreInfo)
    Public FixedMoreInfoList As New GBasic.GGenericCollection(Of GTmpMoreInfo)
    Public PermissionProperties As New GSDControl.GCollectionDTAProperty
    Public PrintAttributes As New GBasic.GGenericCollection(Of String)
    Public SalePrintMaskIds As New GBasic.GGenericCollection(Of GPrintmaskMapId)
    Public CancelPrintMaskIds As New GBasic.GGenericCollection(Of GPrintmaskMapId)

    Public Sub New(ByVal Ticket As GTmpTicket, ByVal PriceGroup As GTmpPriceGroup)
        Me.Ticket = Ticket
        Me.PriceGroup = PriceGroup
    End Sub

    ''' <summary>
    ''' The filter always carries a new, empty contract customer, so results do not depend on any
    ''' specific customer.
    ''' </summary>
    Public Function GetProductFilter() As GSDControl.GProductFilter

        Return New GSDControl.GProductFilter() With {
            .Ticket = Me.Ticket,
            .PriceGroup = Me.PriceGroup,
            .TicketUsage = Me.Ticket.Usage,
            .ContractCustomer = New GData.GContractCustomer
        }


    End Function

    ''' <summary>
    ''' CompanyCode is set from the partner's company, and InternalRef is a new GUID on every call,
    ''' so repeated calls give distinct records. ValidityCategoryID is only set for non-ticket
    ''' products, using the usage-suffixed validity key such as "A-U2". ProductCategoryID uses the
    ''' inherited base format such as "A-PT-U2".
    ''' </summary>
    Public Function GetPublishedTicket(ByVal pc As GDta.GPartnerContract, ByVal pv As GSDControl.GProductView) As GDta.GPublishedTicket
        Dim pt As New GDta.GPublishedTicket
        With pt
            .CompanyCode.Value = pc.Partner_CompanyCode.Value
            .InternalRef.Value = Guid.NewGuid.ToString()
            .Partner_CompanyCode.Value = pc.Partner_CompanyCode.Value
            .Partner_Code.Value = pc.Partner_Code.Value
            .Contract_CompanyCode.Value = pc.Contract_CompanyCode.Value
            .Contract_Code.Value = pc.Contract_Code.Value
            .ProductID.Value = Me.Ticket.GetProductKey.GetKey()
            .ConsumerCategoryID.Value = Me.Ticket.GetConsumerCategoryKey.GetKey()
            .PriceCategoryID.Value = Me.PriceGroup.GetKey()
            .ProductCategoryID.Value = Me.Ticket.GetProductCategoryKey(pv).GetKey
            If Me.Ticket.GetObjectType <> GGlobal.EProductObjectType.TicketProduct Then
                .ValidityCategoryID.Value = Me.Ticket.GetValidityCategoryKey(pv).GetKey
            End If
            .TicketCompanyCode.Value = Me.Ticket.CompanyCode.Value
            .TicketCode.Value = Me.Ticket.Code.Value
            .TicketMinUnit = Me.Ticket.MinUnit
            .TicketUsage = Me.Ticket.Usage
            .PriceGroupCompanyCode.Value = Me.PriceGroup.CompanyCode.Value
            .PriceGroupCode.Value = Me.PriceGroup.Code.Value
            .IsControlled.Value = Me.Ticket.IsControlled
        End With
        Return pt
    End Function

    ''' <summary>
    ''' Ticket key and price group key joined by a hyphen: "A-T2" and "A-PG" give "A-T2-A-PG".
    ''' </summary>
    Public Function GetKey() As String

        Return Me.Ticket.GetKey & "-" & Me.PriceGroup.GetKey

    End Function

End Class

''' <summary>
''' Published product assembled from one or more ticket/price-group pairs. The type and print flags
''' are fixed at construction and exposed read-only, while the category keys, options and sort order
''' are public fields set afterwards.
''' </summary>
Friend Class GTmpProduct

    Public PriceCategoryList As New GBasic.GGenericCollection(Of GTmpKey)
    Public ConsumerCategoryList As New GBasic.GGenericCollection(Of GTmpKey)
    Public ProductCategory As GTmpKey
    Public ValidityCategory As GTmpKeyValidityCategory
    Public Tax As GTmpKey
    Public AutomaticReceipt As Boolean = True
    Public IsDeposit As Boolean = False
    Public IsAdditionalProductOnly As Boolean
    Public IsDepotAllowed As Boolean = False
    Public IsContactRequired As Boolean = False
    Public IsPhotoRequired As NoOptionalMandatoryEnum = NoOptionalMandatoryEnum.no
    Public SortOrder As ULong = 0
    Public SortOrderSpecified As Boolean = False
    Public ValidityCalendarId As String = String.Empty
    Public TicketPriceGroupList As New GBasic.GGenericCollection(Of GTmpTicketPriceGroup)

    Private _IsPrintable As Boolean = False
    Private _IsControlled As Boolean = False
    Private _IsPaperTicket As Boolean = False
    Private _ObjectType As GGlobal.EProductObjectType
    Private _Key As GTmpKey

    Public Sub New(ByVal key As GTmpKey,
                   ByVal objectType As GGlobal.EProductObjectType,
                   ByVal IsPaperProduct As Boolean,
                   ByVal IsControlled As Boolean,
                   ByVal IsPrintable As Boolean
    )

        _Key = key
        _ObjectType = objectType
        _IsPaperTicket = IsPaperProduct
        _IsControlled = IsControlled
        _IsPrintable = IsPrintable

    End Sub

    Public ReadOnly Property IsPrintable As Boolean
        Get
            Return Me._IsPrintable
        End Get
    End Property

    Public ReadOnly Property IsControlled As Boolean
        Get
            Return Me._IsControlled
        End Get
    End Property

    Public ReadOnly Property IsPaperTicket As Boolean
        Get
            Return Me._IsPaperTicket
        End Get
    End Property

    Public ReadOnly Property ObjectType As GGlobal.EProductObjectType
        Get
            Return Me._ObjectType
        End Get
    End Property

    ''' <summary>
    ''' _Key is typed GTmpKey, so the base "COMPANY-CODE" format is used even when a subclass key
    ''' was passed in.
    ''' </summary>
    Public Function GetKey() As String

        Return _Key.GetKey

    End Function

End Class

''' <summary>
''' Validity period together with a flag for whether it may be published, identified by its key's
''' base "COMPANY-CODE" string.
''' </summary>
Friend Class GTmpTimePeriod
    Public Publishable As Boolean
    Public Period As GDTACommon.TimePeriod
    Private Key As GTmpKey

    Public Sub New(ByVal key As GTmpKey, ByVal publishok As Boolean, ByVal period As GDTACommon.TimePeriod)
        Me.Key = key
        Me.Publishable = publishok
        Me.Period = period
    End Sub

    Public Function GetKey() As String

        Return Key.GetKey

    End Function

End Class
