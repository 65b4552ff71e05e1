' Stand-in for the host program's GData library: not the host's code. It holds only the members
' the plug-in and its example call (shared/host-api.md §1.3), reading and writing the stand-in
' database (stubs/db).
Imports GBasic
Imports GData.GDeclaration

Namespace GData.GDeclaration
    ''' <summary>
    ''' The languages the host offers, named like the exchange format's language codes.
    ''' </summary>
    Public Enum EListLanguage
        en
        de
        fr
        it
        es
        nl
        nb
    End Enum

    Public Enum EPriceGroupType
        NoPriceGroup
        SpeedPriceGroup
        PriceByKVA
    End Enum

    Public Enum ECalendarType
        RestrictionDay
    End Enum

    Public Enum EOPOSUsage
        QRCode
        Card
        RegistrationPlate
        EOPOSPrinting
    End Enum

    Public Enum EValidityDateMode
        NoValidityDate
        UserInput
        ValidityPeriod
    End Enum

    Public Enum ERefUnit
        Day
    End Enum

    Public Enum ELinkTicketType
        Mandatory
        [Optional]
        Recommended
    End Enum

    Public Enum EMoreInfoType
        InfoList
        Alphanumerical
        [Boolean]
        [Date]
        DateTime
        [Long]
        Unsignedlong
        [Integer]
        Image
    End Enum

    Public Enum EGroupTypeCode
        Group
    End Enum

    Public Enum EPFType
        SaleType
        ReservationType
    End Enum

    Public Enum ETicketSupportType
        UsedTicketSupportType
    End Enum

    Public Enum EInfoCode
        InfoNone
        InfoCompagnyCode
        InfoCompagnyLabel
        InfoCashierNumber
        InfoCashierLabel
        InfoCashDeskNumber
        InfoCashDeskLabel
        InfoCashDeskModelCode
        InfoSellerCode
        InfoTicketCode
        InfoTicketLabel
        InfoCustomerCode
        InfoCustomerLabel
        InfoTtypeCode
        InfoUnitTicketCode
        InfoUseTicketCode
        InfoSaleQuantity
        InfoNumTicket
        InfoTotalPriceAmountEURO
        InfoTotalPriceAmount
        InfoPermissionHourBegin
        InfoPermissionHourEnd
        InfoAccountingDate
        InfoTicketDate
        InfoCurrentHour
        InfoDayCode
        InfoConversionSaleAmount
        InfoTypeSale
        InfoTotalSaleAmount
        InfoTotalTaxSaleAmount
        InfoTotalTaxConversionSaleAmount
        InfoB2BUID
        InfoStartDateTicket
        InfoEndDateTicket
        InfoB2BName
        InfoUnitCode
        InfoProductTypeCode
        InfoTicketDateEnd
        InfoTotalSaleAmountCur
        InfoPGCode
        InfoPGLabel
        InfoPermissionSerialNumber
        InfoVoucherNumber
        InfonumTicketWTVA
        InfonbTicketWTVA
        InfoLTTotalPriceAmountWTVA
        InfoLTTotalPriceAmounEUROWTVA
        InfonumTicketWOTVA
        InfonbTicketWOTVA
        InfoLTTotalPriceAmountWOTVA
        InfoLTTotalPriceAmounEUROWOTVA
        InfoLTTVACode
        InfonumTicketTVA
        InfonumTicketTVAEURO
        InfoSiretCode
        InfoB2CUID
        InfoB2CName
        InfoB2CSurname
        InfoMainlyTicket
        InfoCardGroupLabel
        InfoLoyaltyContractCode
        InfoLoyaltyContractLabel
        InfoLoyaltyCardCreationDel
        InfoLoyaltyCardDelivery
        InfoLoyaltyCardExpiration
        InfoLoyaltyClientGuaranteeType
        InfoLoyaltyClientGuarantee
        InfoRayon
        InfoLTPPermissionSerialNumber
        InfoLTPTVACode
        InfoLTPUnitTTC
        InfoLTPUnitHT
        InfoLTPUnitDT
        InfoValidity
        InfoValidityCode
        InfoB2BAddressLine1
        InfoB2BAddressLine2
        InfoB2BAddressLine3
        InfoB2BCity
        InfoB2BZipCode
        InfoB2BCountryCode
        InfoB2CAddressLine1
        InfoB2CAddressLine2
        InfoB2CAddressLine3
        InfoB2CAddressLine4
        InfoB2CBirthDate
        InfoB2CCity
        InfoB2CZipCode
        InfoB2CTitle
        InfoB2CNationalityCode
        InfoB2CCountryCode
    End Enum

    Public Enum ETicketInfoType
        ITNone
        ITDataCarrierChipId
        ITDataCarrierSerialNumber
        ITDataCarrierLuhnNumber
        ITLinkedTicketCode
        ITLinkedTicketLabel
        ITLinkedTicketType
    End Enum

    Public Enum EFieldDisplayFormat
        EFDFNone
        EFDFShortWeekDay
        EFDFShortDayMonthCourt
        EFDFShortMonthCourt
        EFDFShortMonthYearCourt
        EFDFYear
        EFDFFullDayMonthCourtYear
        EFDFShortDateLong
        EFDFShortDateCourt
        EFDFHourLong
        EFDFHourAMPMLong
        EFDFHourCourt
        EFDFShortMonthYear
        EFDFShortYear
        EFDFFullDayMonthYear
        EFDFFullWeekDay
        EFDFFullMonth
        EFDFShortDateMonth
        EFDFAccountDate1
        EFDFAccountDate2
    End Enum

    ''' <summary>
    ''' 0 leaves the text as it is.
    ''' </summary>
    Public Enum EFieldULCase
        EFULClower = 1
        EFULCupper
        EFULCinitials
    End Enum

    ''' <summary>
    ''' 0 is the automatic price mode.
    ''' </summary>
    Public Enum ETicketPriceMode
        Manual = 1
        ManualTrigger
    End Enum

    Public Enum ERoundMode
        NoRound
    End Enum
End Namespace

Namespace GData
    ''' <summary>
    ''' A label and the language it was found in.
    ''' </summary>
    Public Class GLabelView
        Public Language As EListLanguage
        Public Label As String = ""

        ''' <summary>
        ''' The label of a record in the asked language, else in another one (the lowest), with
        ''' its language; a record with no labels gives its own label in the default language.
        ''' </summary>
        Friend Shared Function Best(entity As String, companyCode As String, code As String, language As EListLanguage, ownLabel As GBString) As GLabelView
            Dim rows = GDb.Table("SELECT Language, Label FROM Label WHERE Entity=@p0 AND CompanyCode=@p1 AND Code=@p2 ORDER BY Language<>@p3, Language", entity, companyCode, code, CInt(language))
            If rows.Rows.Count = 0 Then Return New GLabelView With {.Language = New GDGlobal().GD.DefaultLanguage, .Label = If(ownLabel Is Nothing, "", ownLabel.Value)}
            Return New GLabelView With {.Language = CType(CInt(rows.Rows(0)(0)), EListLanguage), .Label = CStr(rows.Rows(0)(1))}
        End Function
    End Class

    Public Class GCurrency
        Public Label As New GBString
        Public CodeIso As New GBString
        Public CodeAlpha As New GBString
        Public CurrencyPrecision As New GBDouble
        Public BusinessRound As New GBDouble
        Public BusinessRoundRule As GBasic.GDeclaration.ERoundDoubleMode

        ''' <summary>
        ''' The amount with the currency's decimals in the current culture, then its code, e.g.
        ''' "62.00 EUR".
        ''' </summary>
        Public Function FormatCurr(amount As Double) As String
            Return amount.ToString("N" & CInt(-Math.Log10(CurrencyPrecision.Value))) & " " & CodeAlpha.Value
        End Function

        ''' <summary>
        ''' NoRound keeps the amount as it is.
        ''' </summary>
        Public Function CalculateBusinessAmount(amount As Double, mode As ERoundMode) As Double
            Return amount
        End Function
    End Class

    Public Class GPriceGroup
        Public CompanyCode As New GBString
        Public Code As New GBString
        Public Label As New GBString
        Public Calendar_CompanyCode As New GBString
        Public Calendar_Code As New GBString
        Public BPriceGroup_CompanyCode As New GBString
        Public BPriceGroup_Code As New GBString
        Public Group_CompanyCode As New GBString
        Public Group_Code As New GBString
        Public Group_Type As New GBString
        Public PGType As EPriceGroupType
        Public Exclusive As New GBBoolean
        Public SortOrder As Integer

        Public Shared Function FindBestLabel(pg As GPriceGroup, language As EListLanguage) As GLabelView
            Return GLabelView.Best("PriceGroup", pg.CompanyCode.Value, pg.Code.Value, language, pg.Label)
        End Function
    End Class

    Public Class GCompany
        Public Code As New GBString
        Public Name As New GBString
        Public PriceGroup_CompanyCode As New GBString
        Public PriceGroup_Code As New GBString

        Public Shared Function FindBestLabel(company As GCompany, language As EListLanguage) As GLabelView
            Return GLabelView.Best("Company", company.Code.Value, company.Code.Value, language, company.Name)
        End Function
    End Class

    Public Class GCalendar
        Public CompanyCode As New GBString
        Public Code As New GBString
        Public [CType] As ECalendarType
        Public PeriodType_Code As New GBString
    End Class

    Public Class GCustomerType
        Public CompanyCode As New GBString
        Public Code As New GBString
        Public Label As New GBString
        Public AgeMin As Integer = -1
        Public AgeMax As Integer = -1
        Public SortOrder As Integer

        Public Shared Function FindBestLabel(ct As GCustomerType, language As EListLanguage) As GLabelView
            Return GLabelView.Best("CustomerType", ct.CompanyCode.Value, ct.Code.Value, language, ct.Label)
        End Function
    End Class

    Public Class GProductType
        Public CompanyCode As New GBString
        Public Code As New GBString
        Public Label As New GBString
        Public SortOrder As Integer

        Public Shared Function FindBestLabel(pt As GProductType, language As EListLanguage) As GLabelView
            Return GLabelView.Best("ProductType", pt.CompanyCode.Value, pt.Code.Value, language, pt.Label)
        End Function
    End Class

    Public Class GUnit
        Public CompanyCode As New GBString
        Public Code As New GBString
        Public Label As New GBString
        Public RefUnit As ERefUnit
        Public NumberOfRefUnit As New GBInteger

        Public Shared Function FindBestLabel(u As GUnit, language As EListLanguage) As GLabelView
            Return GLabelView.Best("Unit", u.CompanyCode.Value, u.Code.Value, language, u.Label)
        End Function
    End Class

    ''' <summary>
    ''' The validity of a unit for one usage.
    ''' </summary>
    Public Class GValidity
        Public CompanyCode As New GBString
        Public Code As New GBString
        Public Usage As Integer
        Public Label As New GBString
        Public RefUnit As ERefUnit
        Public NumberOfRefUnit As New GBInteger

        Public Shared Function FindBestLabel(v As GValidity, language As EListLanguage) As GLabelView
            Return GLabelView.Best("Validity", v.CompanyCode.Value, v.Code.Value & v.Usage, language, v.Label)
        End Function
    End Class

    Public Class GInfoList
        Public CompanyCode As New GBString
        Public Code As New GBString
    End Class

    Public Class GInfoListItem
        Public CompanyCode As New GBString
        Public InfoList_Code As New GBString
        Public Code As New GBString
        Public Label As New GBString

        Public Shared Function FindBestLabel(item As GInfoListItem, language As EListLanguage) As GLabelView
            Return GLabelView.Best("InfoListItem", item.CompanyCode.Value, item.InfoList_Code.Value & "-" & item.Code.Value, language, item.Label)
        End Function
    End Class

    Public Class GMoreInfo
        Public CompanyCode As New GBString
        Public Code As New GBString
        Public Label As New GBString
        Public InfoList_CompanyCode As New GBString
        Public InfoListCode As New GBString
        Public RegExp As New GBString
        Public MinValue As New GBString
        Public MaxValue As New GBString
        Public DefaultValue As New GBString
        Public MIType As EMoreInfoType
        Public FreeEdit As New GBBoolean

        Public Shared Function GetValue(text As String, ByRef value As Long) As Boolean
            Return Long.TryParse(text, value)
        End Function

        Public Shared Function GetValue(text As String, ByRef value As ULong) As Boolean
            Return ULong.TryParse(text, value)
        End Function

        Public Shared Function GetValue(text As String, ByRef value As Integer) As Boolean
            Return Integer.TryParse(text, value)
        End Function

        Public Shared Function FindBestLabel(mi As GMoreInfo, language As EListLanguage) As GLabelView
            Return GLabelView.Best("MoreInfo", mi.CompanyCode.Value, mi.Code.Value, language, mi.Label)
        End Function
    End Class

    Public Class GTicket
        Public CompanyCode As New GBString
        Public Code As New GBString
        Public Label As New GBString
        Public ProductType_CompanyCode As New GBString
        Public ProductType_Code As New GBString
        Public Unit_CompanyCode As New GBString
        Public Unit_Code As New GBString
        Public CustomerType_CompanyCode As New GBString
        Public CustomerType_Code As New GBString
        Public Tax_CompanyCode As New GBString
        Public TaxCode As New GBString
        Public Calendar_CompanyCode As New GBString
        Public Calendar_Code As New GBString
        Public Calendar_Type As GBInteger
        Public Support_CompanyCode As New GBString
        Public Support_Code As New GBString
        Public Printable As New GBBoolean
        Public ProrataPrice As New GBBoolean
        Public DefaultPrice As New GBBoolean
        Public WithoutUsage As New GBBoolean
        Public Duplicate As New GBBoolean
        Public B2CRequired As New GBBoolean
        Public VariableSupport As New GBBoolean
        Public CRetraining As New GBBoolean
        Public MinUnit As Short
        Public MaxUnit As Short
        Public SortOrder As Integer
        Public TType As String = ""
        Public Duration As GBInteger
        Public DurationUnit As ERefUnit
        Public ValidityDateType As EValidityDateMode
        Public PriceMode As ETicketPriceMode

        Private _links As GDbCursor
        Private _moreInfos As GDbCursor

        Private Const PGKey As String = " WHERE PriceGroup_CompanyCode=@p0 AND PriceGroup_Code=@p1 AND Ticket_CompanyCode=@p2 AND Ticket_Code=@p3 AND Ticket_MinUnit=@p4 ORDER BY SortOrder"

        ''' <summary>
        ''' The tickets linked to this one in a price group; linked is filled with the first.
        ''' </summary>
        Public Function FindFirstLinkTicketInPG(pg As GPriceGroup, linked As GTicket, ByRef linkType As ELinkTicketType, issueOnSameTicket As GBBoolean, free As GBBoolean,
                                                quantityRepetition As GBBoolean, ByRef nbr As Short, usageMoreInfo As GBBoolean, linkOption As GBBoolean) As Boolean
            _links = New GDbCursor(GDb.Table("SELECT * FROM LinkTicket" & PGKey, pg.CompanyCode.Value, pg.Code.Value, CompanyCode.Value, Code.Value, MinUnit))
            Return FindNextLinkTicketInPG(linked, linkType, issueOnSameTicket, free, quantityRepetition, nbr, usageMoreInfo, linkOption)
        End Function

        Public Function FindNextLinkTicketInPG(linked As GTicket, ByRef linkType As ELinkTicketType, issueOnSameTicket As GBBoolean, free As GBBoolean,
                                               quantityRepetition As GBBoolean, ByRef nbr As Short, usageMoreInfo As GBBoolean, linkOption As GBBoolean) As Boolean
            If Not _links.Next(Nothing) Then Return False
            Dim row = _links.Row
            GDb.Load(linked, "Ticket", "CompanyCode=@p0 AND Code=@p1 AND MinUnit=@p2", row("Linked_CompanyCode"), row("Linked_Code"), row("Linked_MinUnit"))
            linkType = CType(CInt(row("LinkType")), ELinkTicketType)
            issueOnSameTicket.Value = CBool(row("IssueOnSameTicket"))
            free.Value = CBool(row("Free"))
            quantityRepetition.Value = CBool(row("QuantityRepetition"))
            nbr = CShort(row("Nbr"))
            usageMoreInfo.Value = CBool(row("UsageMoreInfo"))
            linkOption.Value = CBool(row("LinkOption"))
            Return True
        End Function

        ''' <summary>
        ''' The more-infos asked when this ticket is sold in a price group; mi is filled with the
        ''' first.
        ''' </summary>
        Public Function FindFirstLinkMoreInfoInPG(pg As GPriceGroup, mi As GMoreInfo, mandatory As GBBoolean, actionCode As GBBoolean, startDate As GBDate, endDate As GBDate,
                                                  ByRef minUsage As Short, ByRef sortOrder As Short, mandatoryInVoucher As GBBoolean) As Boolean
            _moreInfos = New GDbCursor(GDb.Table("SELECT * FROM LinkMoreInfo" & PGKey, pg.CompanyCode.Value, pg.Code.Value, CompanyCode.Value, Code.Value, MinUnit))
            Return FindNextLinkMoreInfoInPG(mi, mandatory, actionCode, startDate, endDate, minUsage, sortOrder, mandatoryInVoucher)
        End Function

        Public Function FindNextLinkMoreInfoInPG(mi As GMoreInfo, mandatory As GBBoolean, actionCode As GBBoolean, startDate As GBDate, endDate As GBDate,
                                                 ByRef minUsage As Short, ByRef sortOrder As Short, mandatoryInVoucher As GBBoolean) As Boolean
            If Not _moreInfos.Next(Nothing) Then Return False
            Dim row = _moreInfos.Row
            GDb.Load(mi, "MoreInfo", "CompanyCode=@p0 AND Code=@p1", row("MoreInfo_CompanyCode"), row("MoreInfo_Code"))
            mandatory.Value = CBool(row("Mandatory"))
            actionCode.Value = CBool(row("ActionCode"))
            startDate.SQLToVB(row("StartDate"))
            endDate.SQLToVB(row("EndDate"))
            minUsage = CShort(row("MinUsage"))
            sortOrder = CShort(row("SortOrder"))
            mandatoryInVoucher.Value = CBool(row("MandatoryInVoucher"))
            Return True
        End Function

        ''' <summary>
        ''' The supports of this ticket in a price group, of the given support type.
        ''' </summary>
        Public Function FindAllSupportsInPG(pgCompanyCode As GBString, pgCode As GBString, supportType As ETicketSupportType, ByRef supports As List(Of GSupport)) As Boolean
            supports = New List(Of GSupport)
            For Each row As DataRow In GDb.Table("SELECT S.* FROM TicketSupport TS JOIN Support S ON S.CompanyCode=TS.Support_CompanyCode AND S.Code=TS.Support_Code" &
                                                 " WHERE TS.PriceGroup_CompanyCode=@p0 AND TS.PriceGroup_Code=@p1 AND TS.Ticket_CompanyCode=@p2 AND TS.Ticket_Code=@p3 AND TS.Ticket_MinUnit=@p4 AND TS.SupportType=@p5",
                                                 pgCompanyCode.Value, pgCode.Value, CompanyCode.Value, Code.Value, MinUnit, CInt(supportType)).Rows
                Dim s As New GSupport
                GDb.Fill(s, row)
                supports.Add(s)
            Next
            Return True
        End Function

        Public Shared Function FindBestLabel(ticket As GTicket, language As EListLanguage) As GLabelView
            Return GLabelView.Best("Ticket", ticket.CompanyCode.Value, ticket.Code.Value, language, ticket.Label)
        End Function
    End Class

    Public Class GCashDeskModel
        Public CompanyCode As New GBString
        Public Code As New GBString

        ''' <summary>
        ''' The ticket groups of the cash desk model.
        ''' </summary>
        Public Function GetGroupTicketList(ByRef groups As GCollectionGCodeAndCompany) As Boolean
            groups = Pairs("SELECT Group_CompanyCode, Group_Code FROM CashDeskModelGroup WHERE CashDeskModel_CompanyCode=@p0 AND CashDeskModel_Code=@p1")
            Return True
        End Function

        ''' <summary>
        ''' The price groups the cash desk model may sell.
        ''' </summary>
        Public Function GetAllowedPGList(ByRef priceGroups As GCollectionGCodeAndCompany) As Boolean
            priceGroups = Pairs("SELECT PriceGroup_CompanyCode, PriceGroup_Code FROM CashDeskModelPriceGroup WHERE CashDeskModel_CompanyCode=@p0 AND CashDeskModel_Code=@p1 ORDER BY SortOrder")
            Return True
        End Function

        Private Function Pairs(sql As String) As GCollectionGCodeAndCompany
            Dim result As New GCollectionGCodeAndCompany
            For Each row As DataRow In GDb.Table(sql, CompanyCode.Value, Code.Value).Rows
                result.Add(New GCodeAndCompany(CStr(row(1)), CStr(row(0))))
            Next
            Return result
        End Function
    End Class

    Public Class GContractCustomer
    End Class

    Public Class GTax
        Public CompanyCode As New GBString
        Public Code As New GBString
        Public Label As New GBString
    End Class

    Public Class GPeriodType
        Public CompanyCode As New GBString
        Public Code As New GBString
        Public Calendar_Code As New GBString
        Public Calendar_Type As ECalendarType
        Private _periods As GDbCursor

        Public Function FindFirstPeriod(period As GPeriod) As Boolean
            _periods = New GDbCursor(GDb.Table("SELECT * FROM Period WHERE CompanyCode=@p0 AND Calendar_Code=@p1 AND Calendar_Type=@p2 AND PeriodType_Code=@p3 ORDER BY StartDate",
                                               CompanyCode.Value, Calendar_Code.Value, CInt(Calendar_Type), Code.Value))
            Return _periods.Next(period)
        End Function

        Public Function FindNextPeriod(period As GPeriod) As Boolean
            Return _periods.Next(period)
        End Function
    End Class

    Public Class GPeriod
        Public StartDate As New GBDate
        Public EndDate As New GBDate
        Public InternalRef As Integer
    End Class

    Public Class GSupport
        Public Ticket_CompanyCode As New GBString
        Public Ticket_Code As New GBString
        Public Ticket_MinUnit As New GBInteger
    End Class

    Public Class GTextField
        Public CompanyCode As New GBString
        Public PrintingFormat_Code As New GBString
        Public MoreInfo_CompanyCode As New GBString
        Public MoreInfo_Code As New GBString
        Public Ticket_CompanyCode As New GBString
        Public Ticket_Code As New GBString
        Public Ticket_MinUnit As New GBInteger
        Public Info As New GBString
        Public Advert_Code As New GBString
        Public Font As New GBString
        Public InfoCode As EInfoCode
        Public TicketInfoType As ETicketInfoType
        Public DisplayFormat As EFieldDisplayFormat
        Public ULCase As EFieldULCase
        Public FirstChar As Integer
        Public NumberOfChar As Integer
        Public XPos As Integer
        Public YPos As Integer
        Public YDim As Integer
        Public WritingDirection As GDevice.GDeclaration.EFieldWritingDirection
        ''' <summary>
        ''' Bits: 1 inverse, 2 bold, 4 underline, 8 italic.
        ''' </summary>
        Public Style As Integer
        Public TextColor As Integer
        Public BackColor As Integer
    End Class

    Public Class GPictureField
        Public MoreInfo_Code As New GBString
        Public XPos As Integer
        Public YPos As Integer
        Public Rotation As Integer
        Public ZoomX As Integer
        Public ZoomY As Integer
    End Class

    Public Class GPrintingFormat
        Public CompanyCode As New GBString
        Public Code As New GBString
        Public Label As New GBString
        Public XDim As Short
        Public YDim As Short
        Public OPOSUsage As EOPOSUsage
        Public PrinterType_Code As GDevice.GDeclaration.EPrinterType
        Private _fields As GDbCursor
        Private _pictures As GDbCursor

        Public Function FindFirstTextField(field As GTextField) As Boolean
            _fields = New GDbCursor(GDb.Table("SELECT * FROM TextField WHERE CompanyCode=@p0 AND PrintingFormat_Code=@p1 ORDER BY YPos, XPos", CompanyCode.Value, Code.Value))
            Return _fields.Next(field)
        End Function

        Public Function FindNextTextField(field As GTextField) As Boolean
            Return _fields.Next(field)
        End Function

        Public Function FindFirstPictureField(field As GPictureField) As Boolean
            _pictures = New GDbCursor(GDb.Table("SELECT * FROM PictureField WHERE CompanyCode=@p0 AND PrintingFormat_Code=@p1 ORDER BY YPos, XPos", CompanyCode.Value, Code.Value))
            Return _pictures.Next(field)
        End Function

        Public Function FindNextPictureField(field As GPictureField) As Boolean
            Return _pictures.Next(field)
        End Function
    End Class

    ''' <summary>
    ''' The host's general settings: the season.
    ''' </summary>
    Public Class GGDConfig
        Public StartDate As New GBDate
        Public EndDate As New GBDate
        Public DefaultLanguage As EListLanguage
    End Class

    ''' <summary>
    ''' The GData library: its settings, message table and record lookups.
    ''' </summary>
    Public Class GGData
        Public MainCurrency As New GCurrency
        Public GDConfig As New GGDConfig
        Public MMessage As New GMMessage
        Public BaseType As GBasic.GDeclaration.EDBDriverType
        Private _taxPeriods As GDbCursor
        Private _periodTypes As GDbCursor

        ''' <summary>
        ''' Opens the database and reads the configuration, the main currency and the host's
        ''' message table (G7Path\Message\GMGData).
        ''' </summary>
        Public Function Init() As Boolean
            [Enum].TryParse(GGBasic.Setting("DatabaseType"), BaseType)
            Return GDb.Open() AndAlso GDb.Load(GDConfig, "Config", "TRUE") AndAlso GDb.Load(MainCurrency, "Currency", "IsMain") AndAlso
                   MMessage.Init(New GBGlobal().GB.G7Path & "\Message\GMGData.mdb")
        End Function

        Public ReadOnly Property DefaultLanguage As EListLanguage
            Get
                Return GDConfig.DefaultLanguage
            End Get
        End Property

        ''' <summary>
        ''' A language by name, ignoring case; an unknown name gives the default language.
        ''' </summary>
        Public Function GetLanguageFromString(name As String) As EListLanguage
            Dim language As EListLanguage
            Return If([Enum].TryParse(name, True, language), language, DefaultLanguage)
        End Function

        Public Function ExecuteQueryWithResultNoNbr(sql As String, ByRef result As GMDBResultSet) As Boolean
            Try
                result = New GMDBResultSet(GDb.Table(sql))
                Return True
            Catch ex As Exception
                Call New GBGlobal().GB.Error.InitWithString(ex.Message, GBasic.GDeclaration.EErrorLevel.EError, "GGData", "ExecuteQueryWithResultNoNbr", sql, "", 0, "")
                Return False
            End Try
        End Function

        Public Function FindPriceGroup(companyCode As GBString, code As GBString, pg As GPriceGroup) As Boolean
            Return GDb.Load(pg, "(SELECT *, Type AS PGType FROM PriceGroup) AS PG", "CompanyCode=@p0 AND Code=@p1", companyCode.Value, code.Value)
        End Function

        Public Function FindTax(companyCode As GBString, code As GBString, tax As GTax) As Boolean
            Return GDb.Load(tax, "Tax", "CompanyCode=@p0 AND Code=@p1", companyCode.Value, code.Value)
        End Function

        ''' <summary>
        ''' The periods of a tax in date order: each gives its start date and rate in percent.
        ''' </summary>
        Public Function FindFirstTaxPeriod(companyCode As GBString, code As GBString, startDate As GBDate, ratePercent As GBDouble) As Boolean
            _taxPeriods = New GDbCursor(GDb.Table("SELECT StartDate, Rate FROM TaxPeriod WHERE CompanyCode=@p0 AND Tax_Code=@p1 ORDER BY StartDate", companyCode.Value, code.Value))
            Return FindNextTaxPeriod(startDate, ratePercent)
        End Function

        Public Function FindNextTaxPeriod(startDate As GBDate, ratePercent As GBDouble) As Boolean
            If Not _taxPeriods.Next(Nothing) Then Return False
            startDate.SQLToVB(_taxPeriods.Row("StartDate"))
            ratePercent.SQLToVB(_taxPeriods.Row("Rate"))
            Return True
        End Function

        ''' <summary>
        ''' The number of OPOS printing formats of each part of a ticket: begin, page and end.
        ''' </summary>
        Public Function CountOPOSFormat(ByRef beginCount As Integer, ByRef pageCount As Integer, ByRef endCount As Integer) As Boolean
            Dim counts = GDb.Table("SELECT COALESCE(SUM(CASE WHEN OPOSPart=0 THEN 1 END),0), COALESCE(SUM(CASE WHEN OPOSPart=1 THEN 1 END),0), COALESCE(SUM(CASE WHEN OPOSPart=2 THEN 1 END),0) FROM PrintingFormat WHERE OPOSPart IS NOT NULL").Rows(0)
            beginCount = CInt(counts(0))
            pageCount = CInt(counts(1))
            endCount = CInt(counts(2))
            Return True
        End Function

        Public Function FindInfoListItems(companyCode As GBString, code As GBString, items As List(Of GInfoListItem)) As Boolean
            Dim rows = GDb.Table("SELECT * FROM InfoListItem WHERE CompanyCode=@p0 AND InfoList_Code=@p1 ORDER BY SortOrder", companyCode.Value, code.Value)
            For Each row As DataRow In rows.Rows
                Dim item As New GInfoListItem
                GDb.Fill(item, row)
                items.Add(item)
            Next
            Return rows.Rows.Count > 0
        End Function

        Public Function FindCashDeskModel(companyCode As GBString, code As GBString, cdm As GCashDeskModel) As Boolean
            If GDb.Load(cdm, "CashDeskModel", "CompanyCode=@p0 AND Code=@p1", companyCode.Value, code.Value) Then Return True
            Call New GBGlobal().GB.Error.InitWithString("Cash desk model not found", GBasic.GDeclaration.EErrorLevel.EWarning, "GGData", "FindCashDeskModel", companyCode.Value & "-" & code.Value, "", 0, "")
            Return False
        End Function

        ''' <summary>
        ''' The code a group type is stored under.
        ''' </summary>
        Public Function GetGroupTypeCode(type As EGroupTypeCode) As GBString
            Return New GBString(type.ToString())
        End Function

        ''' <summary>
        ''' Fills ticket with the ticket as sold in the price group.
        ''' </summary>
        Public Function FindTicketInPG(pgCompanyCode As GBString, pgCode As GBString, companyCode As GBString, code As GBString, minUnit As Short, ticket As GTicket) As Boolean
            Return GDb.Load(ticket, "Ticket", "CompanyCode=@p0 AND Code=@p1 AND MinUnit=@p2", companyCode.Value, code.Value, minUnit)
        End Function

        ''' <summary>
        ''' The period types of a calendar in code order.
        ''' </summary>
        Public Function FindFirstPeriodType(companyCode As GBString, calendarType As ECalendarType, calendarCode As GBString, pt As GPeriodType) As Boolean
            _periodTypes = New GDbCursor(GDb.Table("SELECT * FROM PeriodType WHERE CompanyCode=@p0 AND Calendar_Type=@p1 AND Calendar_Code=@p2 ORDER BY Code", companyCode.Value, CInt(calendarType), calendarCode.Value))
            Return _periodTypes.Next(pt)
        End Function

        Public Function FindNextPeriodType(pt As GPeriodType) As Boolean
            Return _periodTypes.Next(pt)
        End Function

        Public Function FindSupport(companyCode As GBString, code As GBString, support As GSupport) As Boolean
            Return GDb.Load(support, "Support", "CompanyCode=@p0 AND Code=@p1", companyCode.Value, code.Value)
        End Function

        ''' <summary>
        ''' The OPOS printing formats of a ticket in a price group for one kind of printing;
        ''' False when there is none.
        ''' </summary>
        Public Function FindPrintingFormatForOPOS(pgCompanyCode As GBString, pgCode As GBString, ticket As GTicket, pfType As EPFType, ByRef formats As GGenericCollection(Of GPrintingFormat)) As Boolean
            formats = New GGenericCollection(Of GPrintingFormat)
            For Each row As DataRow In GDb.Table("SELECT F.* FROM TicketPrintingFormat TF JOIN PrintingFormat F ON F.CompanyCode=TF.PrintingFormat_CompanyCode AND F.Code=TF.PrintingFormat_Code" &
                                                 " WHERE TF.PriceGroup_CompanyCode=@p0 AND TF.PriceGroup_Code=@p1 AND TF.Ticket_CompanyCode=@p2 AND TF.Ticket_Code=@p3 AND TF.Ticket_MinUnit=@p4 AND TF.PFType=@p5 ORDER BY F.Code",
                                                 pgCompanyCode.Value, pgCode.Value, ticket.CompanyCode.Value, ticket.Code.Value, ticket.MinUnit, CInt(pfType)).Rows
                Dim pf As New GPrintingFormat
                GDb.Fill(pf, row)
                formats.Add(pf)
            Next
            Return formats.Count > 0
        End Function

        Public Function FindProductType(companyCode As GBString, code As GBString, pt As GProductType) As Boolean
            Return GDb.Load(pt, "ProductType", "CompanyCode=@p0 AND Code=@p1", companyCode.Value, code.Value)
        End Function

        Public Function FindCustomerType(companyCode As GBString, code As GBString, ct As GCustomerType) As Boolean
            Return GDb.Load(ct, "CustomerType", "CompanyCode=@p0 AND Code=@p1", companyCode.Value, code.Value)
        End Function

        Public Function FindUnit(companyCode As GBString, code As GBString, u As GUnit) As Boolean
            Return GDb.Load(u, "Unit", "CompanyCode=@p0 AND Code=@p1", companyCode.Value, code.Value)
        End Function
    End Class

    Public Class GDGlobal
        Private Shared ReadOnly _gd As New GGData

        Public ReadOnly Property GD As GGData
            Get
                Return _gd
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Records read once and kept until Reset; each lookup gives Nothing when the record is
    ''' absent.
    ''' </summary>
    Public Class GDataProxy
        Private Shared ReadOnly _cache As New Dictionary(Of String, Object)

        Public Shared Sub Reset()
            _cache.Clear()
        End Sub

        Private Shared Function [Get](Of T As New)(tableName As String, where As String, ParamArray args() As Object) As T
            Dim key = tableName & "|" & String.Join("|", args)
            If Not _cache.ContainsKey(key) Then
                Dim record As New T
                _cache(key) = If(GDb.Load(record, tableName, where, args), CObj(record), Nothing)
            End If
            Return CType(_cache(key), T)
        End Function

        Public Shared Function GetCompany(code As String) As GCompany
            Return [Get](Of GCompany)("Company", "Code=@p0", code)
        End Function

        Public Shared Function GetCalendar(companyCode As GBString, code As GBString, type As ECalendarType) As GCalendar
            Return [Get](Of GCalendar)("Calendar", "CompanyCode=@p0 AND Code=@p1 AND CType=@p2", companyCode.Value, code.Value, CInt(type))
        End Function

        Public Shared Function GetPrintingFormat(companyCode As GBString, code As GBString) As GPrintingFormat
            Return [Get](Of GPrintingFormat)("PrintingFormat", "CompanyCode=@p0 AND Code=@p1", companyCode.Value, code.Value)
        End Function

        Public Shared Function GetCustomerType(companyCode As GBString, code As GBString) As GCustomerType
            Return [Get](Of GCustomerType)("CustomerType", "CompanyCode=@p0 AND Code=@p1", companyCode.Value, code.Value)
        End Function

        Public Shared Function GetProductType(companyCode As GBString, code As GBString) As GProductType
            Return [Get](Of GProductType)("ProductType", "CompanyCode=@p0 AND Code=@p1", companyCode.Value, code.Value)
        End Function

        Public Shared Function GetUnit(companyCode As GBString, code As GBString) As GUnit
            Return [Get](Of GUnit)("Unit", "CompanyCode=@p0 AND Code=@p1", companyCode.Value, code.Value)
        End Function

        Public Shared Function GetValidity(companyCode As GBString, code As GBString, usage As Integer) As GValidity
            Return [Get](Of GValidity)("Validity", "CompanyCode=@p0 AND Code=@p1 AND Usage=@p2", companyCode.Value, code.Value, usage)
        End Function
    End Class
End Namespace
