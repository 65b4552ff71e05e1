' Builds, for one ticket and price group, a list of price periods keyed by start date that covers
' a requested date range. GetPrices drives the pipeline. It loads the calendar, and
' GetPricePeriodList reads the group's periods from the database and fills the gaps with default
' prices through MakeDefaultPeriod. Discount groups are then combined with their base group, and
' non-exclusive groups with the company group, through Merge, MergeLists and CalculatePrice. Each
' result then goes through ExtandPrice, Compact and AddMinuteToEndsAt58 in that order, and is
' finally clipped by truncPeriod. The Type and default price fields of GPricePeriodList travel
' with each list and decide whether its values are read as prices or as discount percentages
' during merging.
Imports GData.GDeclaration
Imports GDta
Imports GSDControl.GDeclaration
Imports GBasic
Imports GData

Module MPricing
    ''' <summary>
    ''' Periods sorted by start date. Because the key is the start date, two periods can never share
    ''' a start instant: Add throws on a duplicate key, so every builder in this module must emit
    ''' distinct starts.
    ''' </summary>
    Friend Class GPricePeriodList
        Inherits SortedList(Of Date, GPricePeriod)

        ''' <summary>
        ''' Price used to fill parts of the range that no period covers. It stays null unless
        ''' GetPricePeriodList finds a row for the default period type.
        ''' </summary>
        Public DefaultPrice As GBDouble
        Public DefaultMoreUnitPrice As GBDouble
        ''' <summary>
        ''' NoPriceGroup means the values are plain prices; SpeedPriceGroup means they are discount
        ''' percentages. Merge resets the combined list to NoPriceGroup.
        ''' </summary>
        Public Type As GData.GDeclaration.EPriceGroupType

        ''' <summary>
        ''' Both default prices start as the null sentinel, so MakeDefaultPeriod can tell "no
        ''' default" from a real zero.
        ''' </summary>
        Public Sub New()
            Me.DefaultPrice = New GBDouble
            Me.DefaultMoreUnitPrice = New GBDouble
            Me.Type = EPriceGroupType.NoPriceGroup
            DefaultPrice.SetNull()
            DefaultMoreUnitPrice.SetNull()
        End Sub

        Public Sub New(ByVal Type As EPriceGroupType)
            Me.New()
            Me.Type = Type
        End Sub
    End Class

    ''' <summary>
    ''' One priced interval. The end is inclusive and usually falls one second before the next
    ''' period's midnight start.
    ''' </summary>
    Friend Class GPricePeriod
        Public StartDate As GBDate
        Public EndDate As GBDate
        Public Price As GBDouble
        Public MoreUnitPrice As GBDouble

        ''' <summary>
        ''' Prices start null, so a period built by the merge code without an assignment stays
        ''' unpriced and can be dropped by Compact.
        ''' </summary>
        Public Sub New()
            StartDate = New GBDate
            EndDate = New GBDate
            Price = New GBDouble
            MoreUnitPrice = New GBDouble
            Price.SetNull()
            MoreUnitPrice.SetNull()
        End Sub

        ''' <summary>
        ''' Joins the reverse-DB-formatted start and end with a hyphen, giving a text key for the
        ''' interval.
        ''' </summary>
        Public Function GetKey() As String
            Return Me.StartDate.DateFormatStringRevDB & "-" & Me.EndDate.DateFormatStringRevDB
        End Function
    End Class

    ''' <summary>
    ''' Public entry point. It takes the range from the global configuration's StartDate and EndDate
    ''' and delegates to the private overload; the result list is only replaced when that overload
    ''' returns True.
    ''' </summary>
    Public Function GetPrices(ByVal company As GCompany, ByVal tpg As GTmpTicketPriceGroup, ByVal proxy As GTmpProxy, ByVal durationType As ELawControl,
                              ByRef list As GPricePeriodList) As Boolean
        MLog.Log(GBasicCS.TraceLevel.EImpExpDetail, "PrepareProduct: GetPrices")
        Return GetPrices(company, tpg, GDataGDGlobal_definst.GD.GDConfig.StartDate.Value, GDataGDGlobal_definst.GD.GDConfig.EndDate.Value, proxy, durationType, list)
    End Function

    ''' <summary>
    ''' Returns False and leaves the caller's list untouched if the price mode is manual or if any
    ''' calendar, price group or query lookup fails.
    ''' </summary>
    Private Function GetPrices(ByVal company As GCompany, ByVal tpg As GTmpTicketPriceGroup, ByVal startDate As Date, ByVal endDate As Date,
                                  ByVal proxy As GTmpProxy, ByVal durationType As ELawControl, ByRef list As GPricePeriodList) As Boolean
        ' pg starts as the ticket's own group. In the speed case it is replaced by the base group,
        ' so the Exclusive test below reads the base group's flag there.
        Dim pg As GTmpPriceGroup = tpg.PriceGroup
        Dim calendar As GCalendar
        Dim newList As GPricePeriodList

        ' Manual and ManualTrigger modes are reported through InitError and rejected before any
        ' lookup.
        Select Case tpg.Ticket.PriceMode
            Case ETicketPriceMode.Manual, ETicketPriceMode.ManualTrigger
                InitError(EPublishMessages.EManualPriceModeNotManaged, tpg.GetKey, System.Reflection.MethodBase.GetCurrentMethod.Name)
                Return False
        End Select

        calendar = Nothing
        ' The calendar supplies the default period type code that GetPricePeriodList uses to find
        ' a default price.
        If Not proxy.GetCalendar(New GTmpKey(tpg.PriceGroup.Calendar_CompanyCode, tpg.PriceGroup.Calendar_Code), calendar) Then Return False
        newList = New GPricePeriodList
        ' Any group type other than these two leaves newList empty, so only the company-group step
        ' below can give it prices.
        Select Case tpg.PriceGroup.PGType
            Case EPriceGroupType.SpeedPriceGroup
                ' For a speed group the columns read are the discount columns, so this list holds
                ' percentages, not prices.
                If Not GetPricePeriodList(tpg.Ticket, tpg.PriceGroup, calendar.PeriodType_Code, startDate, endDate, False, newList) Then Return False
                MLog.Log(GBasicCS.TraceLevel.EImpExpRequest, "   Initial discounts for " & tpg.Ticket.GetKey)
                MLog.Log(GBasicCS.TraceLevel.EImpExpRequest, newList)

                Dim newList2 As New GPricePeriodList

                calendar = New GCalendar
                pg = New GTmpPriceGroup

                ' Swaps in the base group that the speed group points to, together with that
                ' group's own calendar.
                If Not GetPriceGroupAndCalendar(proxy, tpg.PriceGroup.BPriceGroup_CompanyCode.Value, tpg.PriceGroup.BPriceGroup_Code.Value, pg, calendar) Then Return False

                If Not GetPricePeriodList(tpg.Ticket, pg, calendar.PeriodType_Code, startDate, endDate, False, newList2) Then Return False
                MLog.Log(GBasicCS.TraceLevel.EImpExpRequest, "   Basic prices for " & tpg.Ticket.GetKey)
                MLog.Log(GBasicCS.TraceLevel.EImpExpRequest, newList2)

                ' The discount list comes first, so its percentages are applied to the base
                ' prices. For example, a 20 discount on a base price of 50 gives 50 × 80 / 100 =
                ' 40. The result is typed NoPriceGroup.
                newList = Merge(newList, newList2)
                MLog.Log(GBasicCS.TraceLevel.EImpExpRequest, "   Prices after merging for " & tpg.Ticket.GetKey)
                MLog.Log(GBasicCS.TraceLevel.EImpExpRequest, newList)
            Case EPriceGroupType.NoPriceGroup
                If Not GetPricePeriodList(tpg.Ticket, tpg.PriceGroup, calendar.PeriodType_Code, startDate, endDate, False, newList) Then Return False
                MLog.Log(GBasicCS.TraceLevel.EImpExpRequest, "   Initial prices for " & tpg.Ticket.GetKey)
                MLog.Log(GBasicCS.TraceLevel.EImpExpRequest, newList)
        End Select

        ' The company group is consulted when a linked ticket found nothing, or when the group in
        ' effect is not exclusive. Or evaluates both sides.
        If (newList.Count = 0 AndAlso tpg.Ticket.IsLinkedTicket) Or Not pg.Exclusive.Value Then
            Dim cPG As New GTmpPriceGroup
            Dim companyPG As New GPricePeriodList

            If Not GetPriceGroupAndCalendar(proxy, company.PriceGroup_CompanyCode.Value, company.PriceGroup_Code.Value, cPG, calendar) Then Return False


            ' Passing True as the linked flag lets a default price come from the company calendar
            ' even when the ticket's DefaultPrice flag is off.
            If Not GetPricePeriodList(tpg.Ticket, cPG, calendar.PeriodType_Code, startDate, endDate, True, companyPG) Then Return False
            MLog.Log(GBasicCS.TraceLevel.EImpExpRequest, "   Basic prices for " & tpg.Ticket.GetKey)
            MLog.Log(GBasicCS.TraceLevel.EImpExpRequest, companyPG)

            ' The company list is the fallback (second) argument, so the group's own prices win
            ' wherever both lists have a value.
            If newList.Count > 0 Then
                newList = Merge(newList, companyPG)
                MLog.Log(GBasicCS.TraceLevel.EImpExpRequest, "   Prices after merging for " & tpg.Ticket.GetKey)
                MLog.Log(GBasicCS.TraceLevel.EImpExpRequest, newList)
            Else
                newList = companyPG
            End If
        End If

        ' The order matters. Extension changes prices, so Compact must come after it to merge
        ' periods whose final prices are equal, and the minute adjustment must come after
        ' Compact's boundary rewrite.
        ExtandPrice(tpg.Ticket, newList)
        MLog.Log(GBasicCS.TraceLevel.EImpExpRequest, "   Prices after extension for " & tpg.Ticket.GetKey)
        MLog.Log(GBasicCS.TraceLevel.EImpExpRequest, newList)

        Compact(durationType, tpg.Ticket, newList)
        MLog.Log(GBasicCS.TraceLevel.EImpExpRequest, "   Prices after compacting for " & tpg.Ticket.GetKey)
        MLog.Log(GBasicCS.TraceLevel.EImpExpRequest, newList)

        AddMinuteToEndsAt58(newList)
        MLog.Log(GBasicCS.TraceLevel.EImpExpRequest, "   Addition of minutes for " & tpg.Ticket.GetKey)
        MLog.Log(GBasicCS.TraceLevel.EImpExpRequest, newList)

        ' Clipping comes last because MakeDefaultPeriod and the merges can produce periods that
        ' run past the requested end.
        list = truncPeriod(newList, endDate)
        Return True
    End Function

    ''' <summary>
    ''' Keeps each period that starts on or before EndDate and cuts its end down to EndDate. Periods
    ''' starting later are dropped. The kept period objects are shared with the input list, so their
    ''' EndDate is changed in place.
    ''' </summary>
    Private Function truncPeriod(ByVal list As GPricePeriodList, ByVal EndDate As Date) As GPricePeriodList
        Dim ret As New GPricePeriodList

        For Each item As KeyValuePair(Of Date, GPricePeriod) In list
            If item.Value.StartDate.Value <= EndDate Then
                If item.Value.EndDate.Value > EndDate Then
                    item.Value.EndDate.Value = EndDate
                End If
                ret.Add(item.Key, item.Value)
            End If
        Next

        Return ret
    End Function

    ''' <summary>
    ''' Moves any end time whose minute is 58 forward by one minute; for example 23:58 becomes
    ''' 23:59. Only the period objects change, never the keys, so editing them during the For Each
    ''' is allowed.
    ''' </summary>
    Private Sub AddMinuteToEndsAt58(ByRef list As GPricePeriodList)
        For Each item As KeyValuePair(Of Date, GPricePeriod) In list
            If item.Value.EndDate.Value.Minute = 58 Then
                item.Value.EndDate.Value = item.Value.EndDate.Value.AddMinutes(1)
            End If
        Next

    End Sub

    ''' <summary>
    ''' The calendar is fetched only when the price group was found. The return value is True only
    ''' if both lookups succeeded, and pg and calendar are filled through the proxy's ByRef
    ''' parameters.
    ''' </summary>
    Private Function GetPriceGroupAndCalendar(ByVal proxy As GTmpProxy, ByVal pgCompanyCode As String, ByVal pgCode As String, ByRef pg As GTmpPriceGroup, ByRef calendar As GCalendar) As Boolean
        Dim success As Boolean

        success = proxy.GetPriceGroup(New GTmpKey(pgCompanyCode, pgCode), pg)
        If success Then
            success = proxy.GetCalendar(New GTmpKey(pg.Calendar_CompanyCode, pg.Calendar_Code), calendar)
        End If
        GetPriceGroupAndCalendar = success
    End Function

    ''' <summary>
    ''' Fills list with the periods of PriceGroup that overlap StartDate..EndDate for this ticket,
    ''' and records the default-period price. It then calls MakeDefaultPeriod so that the range is
    ''' covered. The return value is the success flag of the last query run. On a failed first query
    ''' the list keeps only its constructor defaults, and its Type is not set.
    ''' </summary>
    Private Function GetPricePeriodList(ByVal Ticket As GTmpTicket, ByVal PriceGroup As GTmpPriceGroup, ByVal DefaultPeriod As GBString,
                                        ByVal StartDate As DateTime, ByVal EndDate As DateTime, ByVal LinkedTicket As Boolean,
                                        ByRef list As GPricePeriodList) As Boolean
        Dim RdoPeriod As GMDBResultSet = Nothing
        Dim cmdPeriod As String = ""
        Dim success As Boolean
        Dim period As GPricePeriod
        Dim sPeriod As New GBString
        Dim DoubleNULL As New GBDouble
        Dim DefaultPriceDone As Boolean
        Dim m As String
        Dim defaultPeriodOK As Boolean

        DoubleNULL.SetNull()
        DefaultPriceDone = False
        ' A default price is wanted only when the calendar names a default period type and either
        ' the ticket allows default prices or the caller is the linked/company lookup.
        defaultPeriodOK = (DefaultPeriod.Value <> "") And (Ticket.DefaultPrice.Value Or LinkedTicket)

        m = "   Ticket : " & Ticket.Code.Value & Ticket.MinUnit.ToString
        m = m & "  PriceGroup : " & PriceGroup.Code.Value
        m = m & "  Période par défaut : " & DefaultPeriod.Value
        m = m & "  Ticket DefaultPrice : " & Ticket.DefaultPrice.Value.ToString
        MLog.Log(GBasicCS.TraceLevel.EImpExpRequest, m)

        ' Joins PriceGroup to PeriodType, Period and Price through the calendar and company keys.
        ' For speed groups the discount columns are aliased to Price and MoreUnitPrice, so the
        ' row-reading code below is the same for both types.
        cmdPeriod = "SELECT PriceGroup.CompanyCode, PriceGroup.Code as PGCode, PriceGroup.Calendar_Type, PriceGroup.Calendar_Code, "
        cmdPeriod &= "PriceGroup.Calendar_CompanyCode,PeriodType.Code, Period.StartDate, Period.EndDate, "
        Select Case PriceGroup.PGType
            Case EPriceGroupType.NoPriceGroup
                cmdPeriod &= "Price.Price, Price.MoreUnitPrice"
            Case EPriceGroupType.SpeedPriceGroup
                cmdPeriod &= "Price.DiscountPrice as Price, Price.DiscountMoreUnitPrice as MoreUnitPrice"
        End Select
        cmdPeriod &= " FROM (((PriceGroup INNER JOIN PeriodType ON"
        cmdPeriod &= " (PriceGroup.Calendar_CompanyCode = PeriodType.CompanyCode) AND (PriceGroup.Calendar_Code = PeriodType.Calendar_Code)"
        cmdPeriod &= " AND (PriceGroup.Calendar_Type = PeriodType.Calendar_Type)) INNER JOIN Period ON (PeriodType.Code = Period.PeriodType_Code)"
        cmdPeriod &= " AND (PeriodType.Calendar_Code = Period.Calendar_Code) AND (PeriodType.Calendar_Type = Period.Calendar_Type)"
        cmdPeriod &= " AND (PeriodType.CompanyCode = Period.CompanyCode)) INNER JOIN Price ON (PeriodType.Code = Price.PeriodType_Code)"
        cmdPeriod &= " AND (PeriodType.Calendar_Code = Price.PeriodType_Cal) AND (PeriodType.Calendar_Type = Price.PeriodType_CalType)"
        cmdPeriod &= " AND (PeriodType.CompanyCode = Price.PeriodType_CompanyCode) AND (PriceGroup.Code = Price.PriceGroup_Code)"
        cmdPeriod &= " AND (PriceGroup.CompanyCode = Price.PriceGroup_CompanyCode))"
        ' When the group is restricted to a ticket group, the GroupTicket join keeps only prices
        ' whose ticket belongs to that group.
        If PriceGroup.Group_Code.Value <> "" Then
            cmdPeriod &= " INNER JOIN GroupTicket ON (PriceGroup.Group_CompanyCode = GroupTicket.Group_CompanyCode)"
            cmdPeriod &= " AND (Price.Ticket_CompanyCode = GroupTicket.Ticket_CompanyCode) "
            cmdPeriod &= " AND (Price.Ticket_MinUnit = GroupTicket.Ticket_MinUnit) "
            cmdPeriod &= " AND (Price.Ticket_Code = GroupTicket.Ticket_Code) "
            cmdPeriod &= " AND (PriceGroup.Group_Code = GroupTicket.Group_Code) "
            cmdPeriod &= " AND (PriceGroup.Group_Type = GroupTicket.Group_Type)"
        End If
        ' Each literal filter value is rendered by its own GB type's SQL helper.
        cmdPeriod &= " WHERE PriceGroup.Code" & PriceGroup.Code.VBtoSQLEgal
        cmdPeriod &= " AND PriceGroup.CompanyCode" & PriceGroup.CompanyCode.VBtoSQLEgal
        cmdPeriod &= " AND Price.Ticket_Code" & Ticket.Code.VBtoSQLEgal
        cmdPeriod &= " AND Price.Ticket_CompanyCode" & Ticket.CompanyCode.VBtoSQLEgal
        cmdPeriod &= " AND Price.Ticket_MinUnit=" & CInt(Ticket.MinUnit)
        cmdPeriod &= " AND PriceGroup.Type=" & CInt(PriceGroup.PGType)
        Select Case PriceGroup.PGType
            Case EPriceGroupType.NoPriceGroup
                ' Rows whose price equals the null sentinel are excluded, so every period read
                ' here has a price (or discount) value.
                cmdPeriod &= " AND Price.Price<>" & DoubleNULL.VBtoSQL
            Case EPriceGroupType.SpeedPriceGroup
                cmdPeriod &= " AND Price.DiscountPrice<>" & DoubleNULL.VBtoSQL
        End Select
        ' This is an overlap test: a period is read when it starts no later than the range end and
        ' ends no earlier than the range start. A period from day 1 to day 31 is therefore read
        ' for a range of days 10 to 20.
        cmdPeriod &= " AND Period.StartDate<=" & New GBDate(EndDate).DateVBtoSQL(GDataGDGlobal_definst.GD.BaseType)
        cmdPeriod &= " AND Period.EndDate>=" & New GBDate(StartDate).DateVBtoSQL(GDataGDGlobal_definst.GD.BaseType)

        success = GDataGDGlobal_definst.GD.ExecuteQueryWithResultNoNbr(cmdPeriod, RdoPeriod)
        MLog.Log(GBasicCS.TraceLevel.EImpExpRequest, "   " & cmdPeriod & "=====> " & success.ToString)

        If success Then
            Do While Not RdoPeriod.EOF
                ' The first row whose period type code matches the default period gives the
                ' default price; later matching rows are ignored.
                If defaultPeriodOK And Not DefaultPriceDone Then
                    sPeriod.SQLToVB(RdoPeriod.rdoColumns("Code").Value)
                    If sPeriod.Value = DefaultPeriod.Value Then
                        list.DefaultPrice.SQLToVB(RdoPeriod.rdoColumns("Price").Value)
                        list.DefaultMoreUnitPrice.SQLToVB(RdoPeriod.rdoColumns("MoreUnitPrice").Value)
                        DefaultPriceDone = True
                    End If
                End If

                period = New GPricePeriod
                period.StartDate.SQLToVB(RdoPeriod.rdoColumns("StartDate").Value)
                period.EndDate.SQLToVB(RdoPeriod.rdoColumns("EndDate").Value)
                period.Price.SQLToVB(RdoPeriod.rdoColumns("Price").Value)
                period.MoreUnitPrice.SQLToVB(RdoPeriod.rdoColumns("MoreUnitPrice").Value)
                ' Keyed by start date, so two rows with the same period start would make Add
                ' throw.
                list.Add(period.StartDate.Value, period)

                RdoPeriod.MoveNext()
            Loop

            MLog.Log(GBasicCS.TraceLevel.EImpExpRequest, "   List after request")
            MLog.Log(GBasicCS.TraceLevel.EImpExpRequest, list)

            If Not RdoPeriod Is Nothing Then RdoPeriod.Close()

            ' The default period type had no row inside the range. This second query drops the
            ' Period join and the date filters to find that type's price anyway. Here the last
            ' matching row wins.
            If defaultPeriodOK And Not DefaultPriceDone Then
                cmdPeriod = "SELECT PeriodType.Code,"
                Select Case PriceGroup.PGType
                    Case EPriceGroupType.NoPriceGroup
                        cmdPeriod &= "Price.Price, Price.MoreUnitPrice"
                    Case EPriceGroupType.SpeedPriceGroup
                        cmdPeriod &= "Price.DiscountPrice as Price, Price.DiscountMoreUnitPrice as MoreUnitPrice"
                End Select
                cmdPeriod &= " FROM ((PriceGroup INNER JOIN PeriodType ON"
                cmdPeriod &= " (PriceGroup.Calendar_CompanyCode = PeriodType.CompanyCode) AND (PriceGroup.Calendar_Code = PeriodType.Calendar_Code)"
                cmdPeriod &= " AND (PriceGroup.Calendar_Type = PeriodType.Calendar_Type)) INNER JOIN Price ON (PeriodType.Code = Price.PeriodType_Code)"
                cmdPeriod &= " AND (PeriodType.Calendar_Code = Price.PeriodType_Cal) AND (PeriodType.Calendar_Type = Price.PeriodType_CalType)"
                cmdPeriod &= " AND (PeriodType.CompanyCode = Price.PeriodType_CompanyCode) AND (PriceGroup.Code = Price.PriceGroup_Code)"
                cmdPeriod &= " AND (PriceGroup.CompanyCode = Price.PriceGroup_CompanyCode))"
                If PriceGroup.Group_Code.Value <> "" Then
                    cmdPeriod &= " INNER JOIN GroupTicket ON (PriceGroup.Group_CompanyCode = GroupTicket.Group_CompanyCode)"
                    cmdPeriod &= " AND (Price.Ticket_CompanyCode = GroupTicket.Ticket_CompanyCode) "
                    cmdPeriod &= " AND (Price.Ticket_MinUnit = GroupTicket.Ticket_MinUnit) "
                    cmdPeriod &= " AND (Price.Ticket_Code = GroupTicket.Ticket_Code) "
                    cmdPeriod &= " AND (PriceGroup.Group_Code = GroupTicket.Group_Code) "
                    cmdPeriod &= " AND (PriceGroup.Group_Type = GroupTicket.Group_Type)"
                End If
                cmdPeriod &= " WHERE PriceGroup.Code" & PriceGroup.Code.VBtoSQLEgal
                cmdPeriod &= " AND PriceGroup.CompanyCode" & PriceGroup.CompanyCode.VBtoSQLEgal
                cmdPeriod &= " AND Price.Ticket_Code" & Ticket.Code.VBtoSQLEgal
                cmdPeriod &= " AND Price.Ticket_CompanyCode" & Ticket.CompanyCode.VBtoSQLEgal
                cmdPeriod &= " AND Price.Ticket_MinUnit=" & CInt(Ticket.MinUnit)
                cmdPeriod &= " AND PriceGroup.Type=" & CInt(PriceGroup.PGType)
                Select Case PriceGroup.PGType
                    Case EPriceGroupType.NoPriceGroup
                        cmdPeriod &= " AND Price.Price<>" & DoubleNULL.VBtoSQL
                    Case EPriceGroupType.SpeedPriceGroup
                        cmdPeriod &= " AND Price.DiscountPrice<>" & DoubleNULL.VBtoSQL
                End Select
                success = GDataGDGlobal_definst.GD.ExecuteQueryWithResultNoNbr(cmdPeriod, RdoPeriod)
                MLog.Log(GBasicCS.TraceLevel.EImpExpRequest, "   Search default price")
                MLog.Log(GBasicCS.TraceLevel.EImpExpRequest, "         " & cmdPeriod & "=====> " & success.ToString)
                Do While Not RdoPeriod.EOF
                    sPeriod.SQLToVB(RdoPeriod.rdoColumns("Code").Value)
                    If sPeriod.Value = DefaultPeriod.Value Then
                        list.DefaultPrice.SQLToVB(RdoPeriod.rdoColumns("Price").Value)
                        list.DefaultMoreUnitPrice.SQLToVB(RdoPeriod.rdoColumns("MoreUnitPrice").Value)
                    End If
                    RdoPeriod.MoveNext()
                Loop
                Dim defaultPriceLine As String

                defaultPriceLine = "         Default price ["
                ' The default price is logged as NULL when it is still the null sentinel.
                If list.DefaultPrice.DoubleIsNull Then
                    defaultPriceLine = defaultPriceLine & "NULL"
                Else
                    defaultPriceLine = defaultPriceLine & list.DefaultPrice.Value.ToString
                End If
                defaultPriceLine = defaultPriceLine & "]  More Unit["
                If list.DefaultMoreUnitPrice.DoubleIsNull Then
                    defaultPriceLine = defaultPriceLine & "NULL"
                Else
                    defaultPriceLine = defaultPriceLine & list.DefaultMoreUnitPrice.Value.ToString
                End If
                defaultPriceLine = defaultPriceLine & "]"

                MLog.Log(GBasicCS.TraceLevel.EImpExpRequest, defaultPriceLine)

                If Not RdoPeriod Is Nothing Then RdoPeriod.Close()
            End If

            ' Gap filling runs only after both queries, because it needs the default prices they
            ' set.
            MakeDefaultPeriod(StartDate, EndDate, list)
            ' Marks the list as discounts or prices, which Merge reads to choose how to combine
            ' values.
            list.Type = PriceGroup.PGType
        End If

        GetPricePeriodList = success

    End Function

    ''' <summary>
    ''' Combines a priority list with a base list. In discount mode the priority list holds
    ''' percentages that are applied to the base prices; otherwise a priority value wins and base
    ''' values fill its nulls. If either list is empty, the other is returned unchanged, keeping its
    ''' own Type and defaults.
    ''' </summary>
    Private Function Merge(ByVal list As GPricePeriodList, ByVal listBase As GPricePeriodList) As GPricePeriodList
        Dim sameKeys As Boolean = True
        Dim indexloop As Integer
        Dim listRet As GPricePeriodList

        If list.Count = 0 Then
            Return listBase
        ElseIf listBase.Count = 0 Then
            Return list
        Else
            ' The simple path applies only when both lists have the same start dates and the same
            ' end dates at every position. Any difference sends the lists to MergeLists.
            If list.Count = listBase.Count Then
                For indexloop = 0 To list.Count - 1
                    If list.Keys(indexloop) <> listBase.Keys(indexloop) Then
                        sameKeys = False
                        Exit For
                    End If
                    If list(list.Keys(indexloop)).EndDate.Value <> listBase(list.Keys(indexloop)).EndDate.Value Then
                        sameKeys = False
                        Exit For
                    End If
                Next
            Else
                sameKeys = False
            End If
            If sameKeys Then
                listRet = New GPricePeriodList
                For Each d As Date In list.Keys
                    ' Null slots of the priority list are filled from the base before combining;
                    ' a null discount stays null, as in MergeLists.
                    If list(d).MoreUnitPrice.DoubleIsNull And list.Type <> EPriceGroupType.SpeedPriceGroup Then
                        list(d).MoreUnitPrice.Value = listBase(d).MoreUnitPrice.Value
                    End If
                    If list(d).Price.DoubleIsNull And list.Type <> EPriceGroupType.SpeedPriceGroup Then
                        list(d).Price.Value = listBase(d).Price.Value
                    End If
                    ' With BaseOn1 False, CalculatePrice treats the priority value as d1. For
                    ' plain prices it keeps d1 unless d1 is null; for discounts it computes d2 ×
                    ' (100 − d1) / 100.
                    list(d).Price.Value = CalculatePrice(list(d).Price.Value, listBase(d).Price.Value, False, (list.Type = EPriceGroupType.SpeedPriceGroup))
                    list(d).MoreUnitPrice.Value = CalculatePrice(list(d).MoreUnitPrice.Value, listBase(d).MoreUnitPrice.Value, False, (list.Type = EPriceGroupType.SpeedPriceGroup))
                    ' Reuses and modifies the priority list's own period objects instead of
                    ' copying them.
                    listRet.Add(d, list(d))
                Next
            ElseIf list.Keys(0) >= listBase.Keys(0) Then
                listRet = MergeLists(list, listBase, False, (list.Type = EPriceGroupType.SpeedPriceGroup))
            Else
                listRet = MergeLists(listBase, list, True, (list.Type = EPriceGroupType.SpeedPriceGroup))
            End If
            ' After merging, the values are real prices, so any further merge must not read them
            ' as percentages again.
            listRet.Type = GData.GDeclaration.EPriceGroupType.NoPriceGroup
            ' Default prices use the same rule as the periods. A speed list's default discount is
            ' applied to the base default price.
            listRet.DefaultPrice.Value = CalculatePrice(list.DefaultPrice.Value, listBase.DefaultPrice.Value, False, (list.Type = EPriceGroupType.SpeedPriceGroup))
            listRet.DefaultMoreUnitPrice.Value = CalculatePrice(list.DefaultMoreUnitPrice.Value, listBase.DefaultMoreUnitPrice.Value, False, (list.Type = EPriceGroupType.SpeedPriceGroup))
            Return listRet
        End If
    End Function

    ''' <summary>
    ''' Cuts list1's periods at the boundaries of each list2 period and gives every piece a price
    ''' from CalculatePrice(list1 value, list2 value, BaseOn1, discount). Pieces are keyed by start,
    ''' so a piece that is already emitted is never added twice. A list2 period that matches no
    ''' piece at its own start is added at the end on its own.
    ''' </summary>
    Private Function MergeLists(ByVal list1 As GPricePeriodList, ByVal list2 As GPricePeriodList, ByVal BaseOn1 As Boolean, ByVal discount As Boolean) As GPricePeriodList
        Dim listRet As GPricePeriodList, dBase1 As Date
        Dim PriceP1 As GPricePeriod
        ' Holds the midnight after the end of the last emitted piece, and is used to spot a list1
        ' period that continues straight on from it. It starts as the current time.
        Dim dPrecedent1 As Date = Now
        Dim newPrice As GBDouble = New GBDouble
        Dim nullPrice As New GBDouble
        Dim dMoreUnit As Double

        nullPrice.SetNull()

        listRet = New GPricePeriodList

        For Each period As KeyValuePair(Of DateTime, GPricePeriod) In list2

            For Each dBase1 In list1.Keys

                ' newPrice is reset on every inner step, so after the loop it only holds a value
                ' set by the step that ended the loop.
                newPrice.SetNull()
                ' list1 periods that end before this list2 period starts are skipped.
                If list1(dBase1).EndDate.Value >= period.Value.StartDate.Value Then
                    ' The first list1 period that starts after this list2 period ends stops the
                    ' scan. In discount mode with list1 as the discount list, the discount of the
                    ' list1 period just before it is kept for the standalone piece below.
                    If dBase1 > period.Value.EndDate.Value Then
                        If discount AndAlso Not BaseOn1 Then
                            newPrice.Value = list1(list1.Keys(list1.Keys.IndexOf(dBase1) - 1)).Price.Value
                            dMoreUnit = list1(list1.Keys(list1.Keys.IndexOf(dBase1) - 1)).MoreUnitPrice.Value
                        End If
                        Exit For
                    ElseIf listRet.ContainsKey(dBase1) Then
                        If discount AndAlso Not BaseOn1 And newPrice.DoubleIsNull Then
                            newPrice.Value = list1(dBase1).Price.Value
                            dMoreUnit = list1(dBase1).MoreUnitPrice.Value
                        End If
                    ElseIf dPrecedent1 = dBase1 And dPrecedent1 > period.Key Then
                        PriceP1 = New GPricePeriod
                        PriceP1.StartDate.Value = dBase1
                        PriceP1.EndDate.Value = list1(dBase1).EndDate.Value
                        PriceP1.Price.Value = CalculatePrice(list1(dBase1).Price.Value, period.Value.Price.Value, BaseOn1, discount)
                        PriceP1.MoreUnitPrice.Value = CalculatePrice(list1(dBase1).MoreUnitPrice.Value, period.Value.MoreUnitPrice.Value, BaseOn1, discount)
                        listRet.Add(PriceP1.StartDate.Value, PriceP1)
                        ' Assigning the date string back to a Date removes the time, then AddDays
                        ' moves to the next midnight. For example, an end of day 10 23:59:59 gives
                        ' day 11 00:00.
                        dPrecedent1 = PriceP1.EndDate.Value.ToShortDateString
                        dPrecedent1 = dPrecedent1.AddDays(1)
                    Else
                        ' This list1 period starts inside the list2 period.
                        If dBase1 >= period.Value.StartDate.Value Then
                            ' The list1 period ends first. If it starts after the list2 start, a
                            ' leading piece from the list2 start up to one second before the list1
                            ' start day is emitted first; that piece is also priced from list1's
                            ' values.
                            If list1(dBase1).EndDate.Value < period.Value.EndDate.Value Then
                                PriceP1 = New GPricePeriod
                                If listRet.ContainsKey(period.Key) Then
                                    PriceP1.StartDate.Value = dBase1
                                Else
                                    PriceP1.StartDate.Value = period.Key

                                    ' The leading piece ends one second before the midnight of the
                                    ' list1 start day. For example, a list1 start on day 12 gives
                                    ' day 11 23:59:59.
                                    If dBase1 > period.Value.StartDate.Value Then
                                        PriceP1.EndDate.Value = CDate(dBase1.ToShortDateString).AddSeconds(-1)
                                        PriceP1.Price.Value = CalculatePrice(list1(dBase1).Price.Value, period.Value.Price.Value, BaseOn1, discount)
                                        PriceP1.MoreUnitPrice.Value = CalculatePrice(list1(dBase1).MoreUnitPrice.Value, period.Value.MoreUnitPrice.Value, BaseOn1, discount)
                                        listRet.Add(PriceP1.StartDate.Value, PriceP1)
                                        PriceP1 = New GPricePeriod
                                        PriceP1.StartDate.Value = dBase1
                                    End If
                                End If
                                PriceP1.EndDate.Value = list1(dBase1).EndDate.Value
                                PriceP1.Price.Value = CalculatePrice(list1(dBase1).Price.Value, period.Value.Price.Value, BaseOn1, discount)
                                PriceP1.MoreUnitPrice.Value = CalculatePrice(list1(dBase1).MoreUnitPrice.Value, period.Value.MoreUnitPrice.Value, BaseOn1, discount)
                                listRet.Add(PriceP1.StartDate.Value, PriceP1)
                            Else
                                PriceP1 = New GPricePeriod
                                PriceP1.StartDate.Value = period.Value.StartDate.Value
                                If dBase1 > period.Value.StartDate.Value Then
                                    PriceP1.EndDate.Value = CDate(dBase1.ToShortDateString).AddSeconds(-1)
                                    If list1.IndexOfKey(dBase1) > 0 Then
                                        PriceP1.Price.Value = CalculatePrice(list1(dBase1).Price.Value, period.Value.Price.Value, BaseOn1, discount)
                                        PriceP1.MoreUnitPrice.Value = CalculatePrice(list1(dBase1).MoreUnitPrice.Value, period.Value.MoreUnitPrice.Value, BaseOn1, discount)
                                    Else
                                        PriceP1.Price.Value = CalculatePrice(nullPrice.Value, period.Value.Price.Value, BaseOn1, discount)
                                        PriceP1.MoreUnitPrice.Value = CalculatePrice(nullPrice.Value, period.Value.MoreUnitPrice.Value, BaseOn1, discount)
                                    End If
                                    listRet.Add(PriceP1.StartDate.Value, PriceP1)
                                    PriceP1 = New GPricePeriod
                                    PriceP1.StartDate.Value = dBase1
                                End If
                                PriceP1.EndDate.Value = period.Value.EndDate.Value
                                PriceP1.Price.Value = CalculatePrice(list1(dBase1).Price.Value, period.Value.Price.Value, BaseOn1, discount)
                                PriceP1.MoreUnitPrice.Value = CalculatePrice(list1(dBase1).MoreUnitPrice.Value, period.Value.MoreUnitPrice.Value, BaseOn1, discount)
                                listRet.Add(PriceP1.StartDate.Value, PriceP1)
                            End If
                        ElseIf list1(dBase1).EndDate.Value < period.Value.EndDate.Value Then
                            PriceP1 = New GPricePeriod
                            PriceP1.StartDate.Value = dBase1
                            PriceP1.EndDate.Value = CDate(period.Value.StartDate.Value.ToShortDateString).AddSeconds(-1)
                            PriceP1.Price.Value = CalculatePrice(list1(dBase1).Price.Value, period.Value.Price.Value, BaseOn1, discount)
                            PriceP1.MoreUnitPrice.Value = CalculatePrice(list1(dBase1).MoreUnitPrice.Value, period.Value.MoreUnitPrice.Value, BaseOn1, discount)
                            listRet.Add(PriceP1.StartDate.Value, PriceP1)
                            PriceP1 = New GPricePeriod
                            PriceP1.StartDate.Value = period.Value.StartDate.Value
                            PriceP1.EndDate.Value = list1(dBase1).EndDate.Value
                            PriceP1.Price.Value = CalculatePrice(list1(dBase1).Price.Value, period.Value.Price.Value, BaseOn1, discount)
                            PriceP1.MoreUnitPrice.Value = CalculatePrice(list1(dBase1).MoreUnitPrice.Value, period.Value.MoreUnitPrice.Value, BaseOn1, discount)
                            listRet.Add(PriceP1.StartDate.Value, PriceP1)
                        Else
                            PriceP1 = New GPricePeriod
                            PriceP1.StartDate.Value = dBase1
                            PriceP1.EndDate.Value = CDate(period.Value.StartDate.Value.ToShortDateString).AddSeconds(-1)
                            PriceP1.Price.Value = CalculatePrice(list1(dBase1).Price.Value, period.Value.Price.Value, BaseOn1, discount)
                            PriceP1.MoreUnitPrice.Value = CalculatePrice(list1(dBase1).MoreUnitPrice.Value, period.Value.MoreUnitPrice.Value, BaseOn1, discount)
                            listRet.Add(PriceP1.StartDate.Value, PriceP1)
                            PriceP1 = New GPricePeriod
                            PriceP1.StartDate.Value = period.Value.StartDate.Value
                            PriceP1.EndDate.Value = list1(dBase1).EndDate.Value
                            PriceP1.Price.Value = CalculatePrice(list1(dBase1).Price.Value, period.Value.Price.Value, BaseOn1, discount)
                            PriceP1.MoreUnitPrice.Value = CalculatePrice(list1(dBase1).MoreUnitPrice.Value, period.Value.MoreUnitPrice.Value, BaseOn1, discount)
                            listRet.Add(PriceP1.StartDate.Value, PriceP1)
                        End If
                        dPrecedent1 = PriceP1.EndDate.Value.ToShortDateString
                        dPrecedent1 = dPrecedent1.AddDays(1)
                    End If
                End If
            Next

            ' No piece starts where this list2 period starts, so the whole list2 period is added.
            ' Plain prices are copied; discounts apply the kept newPrice percentage to the list2
            ' price. When no percentage was kept, the prices stay null.
            If Not listRet.ContainsKey(period.Value.StartDate.Value) Then
                PriceP1 = New GPricePeriod
                PriceP1.StartDate.Value = period.Value.StartDate.Value
                PriceP1.EndDate.Value = period.Value.EndDate.Value
                If Not discount Then
                    PriceP1.Price.Value = period.Value.Price.Value
                    PriceP1.MoreUnitPrice.Value = period.Value.MoreUnitPrice.Value
                ElseIf Not newPrice.DoubleIsNull Then
                    PriceP1.Price.Value = CalculatePrice(period.Value.Price.Value, newPrice.Value, True, True)
                    PriceP1.MoreUnitPrice.Value = CalculatePrice(period.Value.MoreUnitPrice.Value, dMoreUnit, True, True)
                End If
                listRet.Add(PriceP1.StartDate.Value, PriceP1)
                dPrecedent1 = PriceP1.EndDate.Value.ToShortDateString
                dPrecedent1 = dPrecedent1.AddDays(1)
            End If
        Next

        MergeLists = listRet
    End Function

    ''' <summary>
    ''' Combines two values in which the GBDouble null sentinel means "no value", and returns that
    ''' sentinel when nothing applies. In discount mode, the base value is reduced by the other
    ''' value as a percentage and passed through the currency's NoRound business amount. Otherwise
    ''' the preferred value is returned, with the other as a fallback.
    ''' </summary>
    Private Function CalculatePrice(ByVal d1 As Double, ByVal d2 As Double, ByVal BaseOn1 As Boolean, ByVal discount As Boolean) As Double
        Dim nullValue As New GBDouble

        nullValue.SetNull()
        ' A value is null when it equals the sentinel held by a freshly nulled GBDouble.
        If d1 = nullValue.Value And d2 = nullValue.Value Then
            Return nullValue.Value
        ElseIf discount Then
            ' A discount needs both the percentage and the base, so either being null gives null.
            If d1 = nullValue.Value Or d2 = nullValue.Value Then
                Return nullValue.Value
            Else
                If BaseOn1 Then
                    ' Here d1 is the base and d2 the percentage. For example, d1 = 80 and d2 = 25
                    ' gives 80 × 75 / 100 = 60.
                    Return GDataGDGlobal_definst.GD.MainCurrency.CalculateBusinessAmount(d1 * (100 - d2) / 100, ERoundMode.NoRound)
                Else
                    Return GDataGDGlobal_definst.GD.MainCurrency.CalculateBusinessAmount(d2 * (100 - d1) / 100, ERoundMode.NoRound)
                End If
            End If
        Else
            ' BaseOn1 means d1 is the base, so d2 wins when present. Without BaseOn1, d1 wins and
            ' d2 fills a null.
            If BaseOn1 Then
                If d2 <> nullValue.Value Then
                    Return d2
                Else
                    Return d1
                End If
            Else
                If d1 <> nullValue.Value Then
                    Return d1
                Else
                    Return d2
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Price extension runs only when the ticket's usage differs from its minimum unit. It changes
    ''' each period's Price in place.
    ''' </summary>
    Private Sub ExtandPrice(ByVal Ticket As GTmpTicket, ByRef list As GPricePeriodList)
        If Ticket.MinUnit <> Ticket.Usage Then
            For Each period As KeyValuePair(Of DateTime, GPricePeriod) In list
                CalculateExtension(Ticket, period.Value)
            Next
        End If
    End Sub

    ''' <summary>
    ''' A null price is left alone. Without a more-unit price, the price scales with usage: 10 for
    ''' MinUnit 2 at Usage 5 becomes 10 × 5 / 2 = 25. Otherwise each unit above the minimum adds the
    ''' more-unit price: 10 + (5 − 2) × 4 = 22.
    ''' </summary>
    Private Sub CalculateExtension(ByVal Ticket As GTmpTicket, ByRef Priceperiod As GPricePeriod)
        If Not Priceperiod.Price.DoubleIsNull Then
            If Priceperiod.MoreUnitPrice.DoubleIsNull Then
                Priceperiod.Price.Value = GDataGDGlobal_definst.GD.MainCurrency.CalculateBusinessAmount(Priceperiod.Price.Value * Ticket.Usage / Ticket.MinUnit, ERoundMode.NoRound)
            Else
                Priceperiod.Price.Value += (Ticket.Usage - Ticket.MinUnit) * Priceperiod.MoreUnitPrice.Value
            End If
        End If
    End Sub

    ''' <summary>
    ''' Tidies a list of two or more periods in three passes: it joins neighbours with equal prices,
    ''' drops periods with no price, and then realigns close boundaries. Removals are collected in
    ''' ItemNOK and applied after each loop, because a SortedList cannot be changed while it is
    ''' being enumerated.
    ''' </summary>
    Private Sub Compact(ByVal ValidityType As ELawControl, ByVal Ticket As GTmpTicket, ByRef list As GPricePeriodList)
        Dim firstPeriod As GPricePeriod = Nothing, secondDateB As Date, ItemNOK As New Collection, b As Boolean
        Dim index As Integer

        If list.Count >= 2 Then
            For Each item As KeyValuePair(Of DateTime, GPricePeriod) In list
                secondDateB = item.Key
                b = False
                ' Neighbours are joined only when both prices are equal, including when both are
                ' the null sentinel, and the next period starts less than one hour after the
                ' previous one ends. For example, an end at 23:59:59 and a start at 00:00 leave a
                ' gap of one second.
                If (Not firstPeriod Is Nothing AndAlso firstPeriod.Price.Value = item.Value.Price.Value AndAlso firstPeriod.MoreUnitPrice.Value = item.Value.MoreUnitPrice.Value) Then
                    If item.Value.StartDate.Value.Subtract(firstPeriod.EndDate.Value) < New TimeSpan(0, 1, 0, 0, 0) Then
                        list(firstPeriod.StartDate.Value).EndDate.Value = item.Value.EndDate.Value
                        ItemNOK.Add(secondDateB)
                        b = True
                    End If
                End If
                ' firstPeriod stays on the surviving head after a join, so a whole run of equal
                ' periods folds into it.
                If Not b Then
                    firstPeriod = list(secondDateB)
                End If
            Next
            For Each d As Date In ItemNOK
                list.Remove(d)
            Next

            firstPeriod = Nothing
            ItemNOK = New Collection
            For Each item As KeyValuePair(Of DateTime, GPricePeriod) In list
                secondDateB = item.Key
                If Not firstPeriod Is Nothing Then
                    ' A period with neither price is always removed. A leading one is simply
                    ' dropped; one after another period may first lengthen that period.
                    If (item.Value.Price.DoubleIsNull) AndAlso (item.Value.MoreUnitPrice.DoubleIsNull) Then
                        ' For controlled tickets with duration-based law control and no prorata,
                        ' the previous period is extended by Usage − 1 days; Usage 3 adds two
                        ' days.
                        If Ticket.IsControlled And (ValidityType = ELawControl.Duration _
                            Or ValidityType = ELawControl.DurationAndCountAndFrequency) And Not Ticket.ProrataPrice.Value Then
                            list(firstPeriod.StartDate.Value).EndDate.Value = list(firstPeriod.StartDate.Value).EndDate.Value.AddDays(Ticket.Usage - 1)
                            ' If another period follows the null one and the extension runs past
                            ' that period's start, the end is pulled back to one second before the
                            ' null period's start.
                            index = list.Keys.IndexOf(secondDateB)
                            If index < list.Keys.Count - 1 Then
                                If list(firstPeriod.StartDate.Value).EndDate.Value > list(list.Keys(index + 1)).StartDate.Value Then
                                    list(firstPeriod.StartDate.Value).EndDate.Value = item.Value.StartDate.Value.AddSeconds(-1)
                                End If
                            End If
                        End If
                        ItemNOK.Add(secondDateB)
                    End If
                ElseIf (item.Value.Price.DoubleIsNull) AndAlso (item.Value.MoreUnitPrice.DoubleIsNull) Then
                    ItemNOK.Add(secondDateB)
                End If
                ' firstPeriod also moves onto a period that is being removed, so only the first
                ' null period after a priced one extends it.
                firstPeriod = list(secondDateB)

            Next
            For Each d As Date In ItemNOK
                list.Remove(d)
            Next

            firstPeriod = Nothing
            For Each item As KeyValuePair(Of DateTime, GPricePeriod) In list
                secondDateB = item.Key
                If Not firstPeriod Is Nothing Then
                    ' Any gap under one hour, including an overlap, is set to exactly one second.
                    ' For example, an end at 23:58 before a midnight start becomes 23:59:59.
                    If item.Value.StartDate.Value.Subtract(firstPeriod.EndDate.Value) < New TimeSpan(0, 1, 0, 0, 0) Then
                        list(firstPeriod.StartDate.Value).EndDate.Value = item.Value.StartDate.Value.AddSeconds(-1)
                    End If
                End If
                firstPeriod = list(secondDateB)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Makes the list cover StartDate..EndDate exactly, using the default prices wherever the
    ''' database gave no period. Nothing happens when the list is empty and there is no default
    ''' price at all. A null default leaves that price null in the filler period.
    ''' </summary>
    Private Sub MakeDefaultPeriod(ByVal StartDate As Date, ByVal EndDate As Date, ByRef list As GPricePeriodList)
        Dim firstPeriod As GPricePeriod = Nothing, item As GPricePeriod, listIn As New GPricePeriodList
        Dim dateA, dateB As Date

        If Not (list.Count = 0 And list.DefaultPrice.DoubleIsNull And list.DefaultMoreUnitPrice.DoubleIsNull) Then
            ' An empty list with a default becomes a single period for the whole range.
            If list.Count = 0 Then
                item = New GPricePeriod
                item.StartDate.Value = StartDate
                item.EndDate.Value = EndDate
                If Not list.DefaultPrice.DoubleIsNull Then item.Price.Value = list.DefaultPrice.Value
                If Not list.DefaultMoreUnitPrice.DoubleIsNull Then item.MoreUnitPrice.Value = list.DefaultMoreUnitPrice.Value
                list.Add(StartDate, item)
            End If
            ' Si la première période commence plus tard que le début de la demande, on rajoute une déclaration par défaut pour remplir la période
            If list.Keys(0) > StartDate Then
                item = New GPricePeriod
                item.StartDate.Value = StartDate
                item.EndDate.Value = list(list.Keys(0)).StartDate.Value.AddSeconds(-1)
                If Not list.DefaultPrice.DoubleIsNull Then item.Price.Value = list.DefaultPrice.Value
                If Not list.DefaultMoreUnitPrice.DoubleIsNull Then item.MoreUnitPrice.Value = list.DefaultMoreUnitPrice.Value
                list.Add(StartDate, item)
            End If

            ' Periods starting before the range are removed. One that runs past StartDate is
            ' replaced by a copy starting at StartDate.
            dateA = list.Keys(0)
            While dateA < StartDate
                If list(dateA).EndDate.Value > StartDate Then
                    item = New GPricePeriod
                    item.StartDate.Value = StartDate
                    item.EndDate.Value = list(dateA).EndDate.Value
                    item.Price.Value = list(dateA).Price.Value
                    item.MoreUnitPrice.Value = list(dateA).MoreUnitPrice.Value
                    list.Add(StartDate, item)
                End If
                list.Remove(dateA)
                dateA = list.Keys(0)
            End While

            ' If the last period ends early, a default period runs from the next midnight to
            ' EndDate.
            firstPeriod = list(list.Keys(list.Keys.Count - 1))
            If firstPeriod.EndDate.Value < EndDate Then
                item = New GPricePeriod
                item.StartDate.Value = CDate(firstPeriod.EndDate.Value.ToShortDateString).AddDays(1)
                item.EndDate.Value = EndDate
                If Not list.DefaultPrice.DoubleIsNull Then item.Price.Value = list.DefaultPrice.Value
                If Not list.DefaultMoreUnitPrice.DoubleIsNull Then item.MoreUnitPrice.Value = list.DefaultMoreUnitPrice.Value
                list.Add(item.StartDate.Value, item)
            End If

            ' Trims the tail. A last period that starts before EndDate is re-added with its end
            ' set to EndDate; one that starts at or after EndDate is removed, and the check
            ' repeats on the new last period.
            dateA = list.Keys(list.Keys.Count - 1)
            While list(dateA).EndDate.Value > EndDate
                If dateA < EndDate Then
                    item = New GPricePeriod
                    item.StartDate.Value = dateA
                    item.EndDate.Value = EndDate
                    item.Price.Value = list(dateA).Price.Value
                    item.MoreUnitPrice.Value = list(dateA).MoreUnitPrice.Value
                    list.Remove(dateA)
                    list.Add(dateA, item)
                Else
                    list.Remove(dateA)
                End If
                dateA = list.Keys(list.Keys.Count - 1)
            End While

            ' Inner gaps longer than six hours are filled with default periods, from the midnight
            ' after the earlier end to one second before the later start. For example, an end on
            ' day 5 23:59:59 and a start on day 9 00:00 give a filler from day 6 00:00 to day 8
            ' 23:59:59.
            If list.Count >= 2 Then
                For Each period As KeyValuePair(Of DateTime, GPricePeriod) In list
                    dateB = period.Key
                    If Not firstPeriod Is Nothing Then
                        If period.Value.StartDate.Value.Subtract(firstPeriod.EndDate.Value) > New TimeSpan(0, 6, 0, 0, 0) Then
                            item = New GPricePeriod
                            item.StartDate.Value = firstPeriod.EndDate.Value.ToShortDateString
                            item.StartDate.Value = item.StartDate.Value.AddDays(1)
                            item.EndDate.Value = period.Value.StartDate.Value.AddSeconds(-1)
                            If Not list.DefaultPrice.DoubleIsNull Then item.Price.Value = list.DefaultPrice.Value
                            If Not list.DefaultMoreUnitPrice.DoubleIsNull Then item.MoreUnitPrice.Value = list.DefaultMoreUnitPrice.Value
                            listIn.Add(item.StartDate.Value, item)
                        End If
                    End If
                    firstPeriod = list(dateB)
                Next
                ' The fillers are added after the enumeration, because adding to the list during
                ' it would throw.
                For Each period As KeyValuePair(Of DateTime, GPricePeriod) In listIn
                    item = New GPricePeriod
                    item.StartDate.Value = period.Value.StartDate.Value
                    item.EndDate.Value = period.Value.EndDate.Value
                    item.Price.Value = period.Value.Price.Value
                    item.MoreUnitPrice.Value = period.Value.MoreUnitPrice.Value
                    list.Add(item.StartDate.Value, item)
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reports the error through the shared handler, tagged with this module's name and the calling
    ''' method.
    ''' </summary>
    Private Sub InitError(ByVal errNum As EPublishMessages, ByVal Info As String, ByVal methodName As String)
        GGlobal.InitError(errNum, Info, "MPricing", methodName)
    End Sub

End Module
