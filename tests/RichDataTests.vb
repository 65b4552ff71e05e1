Imports GDTAPublish.GDTACommon
Imports Xunit

''' <summary>
''' J6 on the richer data of company C3: linked tickets, more-infos, pricing rules, consumer ages
''' and validity calendars.
''' </summary>
Public Class RichDataTests
    ''' <summary>
    ''' Every test here publishes a contract of partner P4 in company C3. Warnings are collected
    ''' only when the caller passes a list.
    ''' </summary>
    Private Shared Function Published(contractCode As String, Optional warnings As List(Of String) = Nothing) As Catalog
        Dim pc = Contract(contractCode, "P4", "C3")
        Assert.True(Publish(pc, warnings))
        Return Stored(pc).Catalog
    End Function

    Private Shared Function Product(c As Catalog, id As String) As Product
        Return c.Products.Single(Function(p) p.Id = id)
    End Function

    ''' <summary>
    ''' Single on the items means each of these price lists must hold exactly one price.
    ''' </summary>
    Private Shared Function Amounts(c As Catalog, priceListId As String) As Decimal
        Return c.PriceLists.Single(Function(l) l.Id = priceListId).PriceListItem.Single().UnitPrice.Amount
    End Function

    <Fact>
    Public Sub LinkedTicketsBecomeAdditionalProductItems()
        Dim warnings As New List(Of String)
        Dim c = Published("K7", warnings)
        ' Additional items keep the order of the ids checked below, so usage type, quantity and
        ' same-ticket flag are compared position by position.
        Dim items = DirectCast(Product(c, "C3-GDAY2"), TicketProduct).AdditionalProductItems.Select(Function(i) i.Value.AdditionalProductItem)
        Assert.Equal({"C3-GCARD1", "C3-GINS2", "C3-GLOCK1"}, items.Select(Function(i) i.ProductId))
        Assert.Equal({"Mandatory", "Optional", "Recommended"}, items.Select(Function(i) i.UsageType.ToString()))
        Assert.Equal({1UL, 1UL, 2UL}, items.Select(Function(i) i.Quantity))
        Assert.Equal({True, False, False}, items.Select(Function(i) i.IssueOnSameTicket))
        ' Every ticket reachable only as a linked item is flagged as additional-only. The main day
        ' ticket is not.
        Assert.All({"C3-GCARD1", "C3-GINS1", "C3-GINS2", "C3-GLOCK1"}, Sub(id) Assert.True(Product(c, id).IsAdditionalProductOnly))
        Assert.False(Product(c, "C3-GDAY1").IsAdditionalProductOnly)
        ' These warnings do not stop the publication, which still succeeds and stores the
        ' catalogue.
        Assert.Contains("warning: Free linked tickets are not managed (19)", warnings)
        Assert.Contains("warning: More-infos of an optional linked ticket are not managed (14)", warnings)
    End Sub

    <Fact>
    Public Sub MoreInfosBecomeAttributeTypesAndAttributes()
        Dim warnings As New List(Of String)
        Dim c = Published("K7", warnings)
        Dim types = c.AttributeTypes.ToDictionary(Function(t) t.Id)
        Dim size = Assert.IsType(Of EnumAttributeType)(types("C3-SIZE"))
        ' Enum values are compared through their string value, in the order the items are
        ' published.
        Assert.Equal({"S", "M", "L"}, size.EnumAttributeItems.Select(Function(i) CType(i.Value, StringAttributeValue).Value))
        Assert.Equal({"Small", "Klein"}, size.EnumAttributeItems(0).Name.Select(Function(n) n.Text))
        Assert.Equal("^[A-Z]{2}[0-9]{4}$", Assert.IsType(Of StringAttributeType)(types("C3-PASSNO")).RegularExpression)
        Assert.IsType(Of BooleanAttributeType)(types("C3-NEWS"))
        Assert.IsType(Of DateAttributeType)(types("C3-BIRTH"))
        Assert.IsType(Of DateTimeAttributeType)(types("C3-ARRIVAL"))
        Assert.Equal(1000L, Assert.IsType(Of LongAttributeType)(types("C3-POINTS")).MaxIncluded)
        Assert.Equal(99999UL, Assert.IsType(Of UnsignedLongAttributeType)(types("C3-CARDNO")).MaxIncluded)
        Assert.Equal(99, Assert.IsType(Of IntAttributeType)(types("C3-AGE")).MaxIncluded)
        ' No attribute type is published for C3-PHOTO, and the run logs warning 28 for an
        ' unmanaged more-info type.
        Assert.False(types.ContainsKey("C3-PHOTO"))
        Assert.Contains("warning: More-info type not managed (28)", warnings)

        Dim day1 = DirectCast(Product(c, "C3-GDAY1"), TicketProduct)
        Assert.Equal(NoOptionalMandatoryEnum.mandatory, day1.PhotoRequired)
        Dim keys = day1.Attributes.Select(Function(a) a.Value.Attribute.Key).ToList()
        Assert.Contains("C3-SIZE", keys)
        ' The day-1 ticket does not carry C3-AGE, while the day-2 ticket carries it as a variable
        ' attribute, so attributes are published per ticket.
        Assert.DoesNotContain("C3-AGE", keys)
        Assert.Contains(DirectCast(Product(c, "C3-GDAY2"), TicketProduct).Attributes, Function(a) a.Value.Attribute.Key = "C3-AGE" AndAlso a.Value.Attribute.IsVariable)
        ' A fixed attribute has a value set at publication and is not variable. Here it is the
        ' boolean true.
        Dim fixed = day1.Attributes.First(Function(a) a.Value.Attribute.Key = "VALIDATION_CARD_REQUIRED").Value.Attribute
        Assert.False(fixed.IsVariable)
        Assert.True(CType(fixed.Value, BooleanAttributeValue).Value)
    End Sub

    <Fact>
    Public Sub MoreInfoBoundsArePublishedWithTheirMinimum()
        Dim types = Published("K7").AttributeTypes.ToDictionary(Function(t) t.Id)
        Assert.Equal(-10L, DirectCast(types("C3-POINTS"), LongAttributeType).MinIncluded)
        Assert.Equal(0UL, DirectCast(types("C3-CARDNO"), UnsignedLongAttributeType).MinIncluded)
        Dim age = DirectCast(types("C3-AGE"), IntAttributeType)
        ' MinIncludedSpecified must be set for the minimum of the int type, because without it the
        ' XML serializer leaves out a value-type field.
        Assert.True(age.MinIncludedSpecified)
        Assert.Equal({18, 99}, {age.MinIncluded, age.MaxIncluded})
    End Sub

    <Fact>
    Public Sub PricesFollowTheRulesOfTheirPriceGroupsAndUsages()
        Dim c = Published("K7")
        ' Base prices for 1, 2 and 3 usages are 50, 80 and 110, so each extra usage adds 30.
        Assert.Equal({50D, 80D, 110D}, {1, 2, 3}.Select(Function(u) Amounts(c, $"C3-GDAY{u}-C3-BASE_Price")))
        ' Each SPEED price is 0.8 times the base price for the same usage: 50 gives 40, 80 gives
        ' 64, 110 gives 88.
        Assert.Equal({40D, 64D, 88D}, {1, 2, 3}.Select(Function(u) Amounts(c, $"C3-GDAY{u}-C3-SPEED_Price")))
        Assert.Equal({45D, 75D}, {1, 2}.Select(Function(u) Amounts(c, $"C3-GDAY{u}-C3-MIX_Price")))
        Assert.Equal(25D, Amounts(c, "C3-GKID1-C3-MIX_Price"))
        Assert.Equal(8D, Amounts(c, "C3-GINS2-C3-BASE_Price"))
        ' Without a more-unit discount the discounted price is scaled to the usage.
        WithData("UPDATE Price SET DiscountMoreUnitPrice=NULL WHERE PriceGroup_Code='SPEED'", "UPDATE Price SET DiscountMoreUnitPrice=20 WHERE PriceGroup_Code='SPEED'",
                 Sub() Assert.Equal(80D, Amounts(Published("K7"), "C3-GDAY2-C3-SPEED_Price")))
    End Sub

    <Fact>
    Public Sub AConsumerTypeWithAgesIsAnAgeCategory()
        ' A consumer category with an age range is published as an age category, and its bounds
        ' are checked as whole numbers.
        Dim child = Assert.IsType(Of AgeCategory)(Published("K7").ConsumerCategories.Single(Function(cc) cc.Id = "C3-CHILD"))
        Assert.Equal({6, 15}, {CInt(child.MinAgeIncluded), CInt(child.MaxAgeIncluded)})
    End Sub

    <Fact>
    Public Sub ValidityCalendarsArePublishedAsARangeADailyAndAWeekdaySeries()
        Dim warnings As New List(Of String)
        Dim c = Published("K8", warnings)
        Dim periods = c.TimePeriods.ToDictionary(Function(p) p.Id)
        ' Times are compared after ToLocalTime, so the stored value is an instant that converts
        ' back to the local time set in the data.
        Assert.Equal(#12/24/2026 8:00:00 AM#, Assert.IsType(Of TimeRange)(periods("C3-ONE")).Start.ToLocalTime())
        Dim daily = Assert.IsType(Of DailyTimePeriodSeries)(periods("C3-DAILY"))
        Assert.Equal(#1/15/2027 4:00:00 PM#, daily.ValidTo.ToLocalTime())
        Dim weekly = Assert.IsType(Of WeekdayTimePeriodSeries)(periods("C3-WEEKLY"))
        Assert.Equal({DayOfWeekEnum.Monday, DayOfWeekEnum.Wednesday, DayOfWeekEnum.Friday}, weekly.Weekdays)
        ' The too-complex calendar is left out of the time periods, and warning 33 is logged
        ' instead.
        Assert.False(periods.ContainsKey("C3-ODD"))
        Assert.Equal("C3-WEEKLY", DirectCast(Product(c, "C3-VALW1"), TicketProduct).IssueValidityPeriodId)
        Assert.Contains("warning: The validity calendar is too complex (33)", warnings)
        ' Moving the WEEKLY periods with InternalRef above 2 to another calendar removes Friday
        ' from the series. The weekdays are therefore taken from the calendar's period rows.
        WithData("UPDATE Period SET Calendar_Code='AWAY' WHERE Calendar_Code='WEEKLY' AND InternalRef>2", "UPDATE Period SET Calendar_Code='WEEKLY' WHERE Calendar_Code='AWAY'",
                 Sub() Assert.Equal({DayOfWeekEnum.Monday, DayOfWeekEnum.Wednesday}, DirectCast(Published("K8").TimePeriods.Single(Function(p) p.Id = "C3-WEEKLY"), WeekdayTimePeriodSeries).Weekdays))
    End Sub
End Class
