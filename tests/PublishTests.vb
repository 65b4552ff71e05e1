Imports GDta
Imports GDTAPublish.GDTACommon
Imports Xunit

''' <summary>
''' J6: a contract's catalogue and contractor built from the host's data and stored.
''' </summary>
Public Class PublishTests
    Private Shared Function PublishedTickets(contractCode As String) As Long
        ' Counts the published-ticket rows of one contract. The code is placed directly into the
        ' SQL text, so it must not contain a quote.
        Return CLng(Sql($"SELECT count(*) FROM PublishedTicket WHERE Contract_Code='{contractCode}'"))
    End Function

    <Fact>
    Public Sub PublishStoresTheCatalogueAndContractorOfTheSampleContract()
        Dim pc = Contract("K1")
        Dim errors As New List(Of String)
        Assert.True(Publish(pc, errors))
        Assert.Empty(errors)
        ' The contract is read again, so the check sees the publish state that was saved, not the
        ' state of the object passed in.
        Assert.Equal(GDeclaration.ELastPublishState.EPSTPublished, Contract("K1").LastPublishState)
        Assert.Equal(6, PublishedTickets("K1"))

        Dim published = Stored(pc)
        Dim c = published.Catalog
        Assert.Equal("CD01", c.CatalogId)
        Assert.Equal({"C1-CARD1", "C1-DAY1", "C1-WEEK1"}, c.Products.Select(Function(p) p.Id))
        Assert.IsType(Of MerchandizeProduct)(c.Products(0))
        Dim day = Assert.IsType(Of TicketProduct)(c.Products(1))
        Assert.Equal({"Day pass", "Tageskarte"}, day.Name.Select(Function(n) n.Text))
        Assert.Equal("C1-D11", day.ValidityCategoryId)
        Assert.Equal({"C1-PG1", "C1-PG2"}, day.PriceCategoryIds)
        ' The reduced-price list for the day pass holds three items. The middle item is bound to a
        ' period whose id joins its start and end timestamps.
        Dim dayPrices = c.PriceLists.Single(Function(l) l.Id = "C1-DAY1-C1-PG2_Price")
        Assert.Equal({45D, 51D, 45D}, dayPrices.PriceListItem.Select(Function(i) i.UnitPrice.Amount))
        Assert.Equal("20261219000000-20270103235959", dayPrices.PriceListItem(1).TimePeriodId)
        Assert.Equal({5D}, c.PriceLists.Single(Function(l) l.Id = "C1-CARD1-C1-PG1_Price").PriceListItem.Select(Function(i) i.UnitPrice.Amount))
        ' Six price lists and four time periods in total, so no extra list or period is published
        ' beyond the sample data.
        Assert.Equal(6, c.PriceLists.Length)
        Assert.Equal(4, c.TimePeriods.Length)
        Assert.Equal(0.081D, Assert.Single(Assert.Single(c.TaxRates).TaxRateItems).TaxRatePercentage)
        Assert.Equal({"Standard", "Normalpreis"}, c.PriceCategories(0).Name.Select(Function(n) n.Text))
        Assert.Equal("C1-ADULT", Assert.Single(c.ConsumerCategories).Id)
        ' Product categories come out in id order. The third one carries the German name of the
        ' 6-day pass.
        Assert.Equal({"C1-ACC", "C1-SKI-D11", "C1-SKI-D61"}, c.ProductCategories.Select(Function(p) p.Id))
        Assert.Equal("Skipass 6 Tage", c.ProductCategories(2).Name(1).Text)
        Assert.Equal(6D, c.ValidityCategories(1).ValidityValue)

        Dim k = published.Contractor
        Assert.Equal("C1", k.ContractorId)
        Assert.Equal({LanguageCodeEnum.en, LanguageCodeEnum.de}, k.SupportedLanguageSet)
        Assert.Equal(LanguageCodeEnum.en, k.DefaultLanguage)
        Assert.Equal(CurrencyCodeEnum.EUR, k.DefaultCurrency.CurrencyCode)
        Assert.Equal(2, k.DefaultCurrency.DigitsAfterDecimalPoint)
        Assert.Equal("Alpine Bergbahnen", k.ContractorName(1).Text)
        Assert.Equal(#5/1/2027#, k.Season.NextSeasonStartDate)
        Assert.Equal("C1", Assert.IsType(Of AreaDescriptor)(Assert.Single(k.AccessLocations)).Id)
    End Sub

    ''' <summary>
    ''' A failed run reports its error once, marks the contract in error and stores nothing.
    ''' </summary>
    Private Shared Sub AssertFails(contractCode As String, code As Integer, Optional config As GPublishConfig = Nothing)
        ' Clears everything that was stored before. A null catalogue and a zero ticket count then
        ' prove that this run stored nothing.
        Sql($"DELETE FROM PublishedTicket WHERE Contract_Code='{contractCode}'; DELETE FROM Contractor; DELETE FROM TicketCatalogue")
        Dim errors As New List(Of String)
        Dim pc = Contract(contractCode)
        Assert.False(Publish(pc, errors, config))
        ' Single also proves that the error was reported once, and the message carries its code in
        ' parentheses at its end.
        Assert.StartsWith("error: ", errors.Single())
        Assert.EndsWith($"({code})", errors.Single())
        ' The contract is read again, so the check sees the error state that was saved by the
        ' failed run.
        Assert.Equal(GDeclaration.ELastPublishState.EPSTError, Contract(contractCode).LastPublishState)
        Assert.Null(Stored(pc).Catalog)
        Assert.Equal(0, PublishedTickets(contractCode))
    End Sub

    <Fact>
    Public Sub PublishStopsOnTheErrorsOfItsData()
        ' An empty config fails with code 11. A config that lists German as its only supported
        ' language fails with code 24.
        AssertFails("K1", 11, New GPublishConfig)
        AssertFails("K1", 24, New GPublishConfig With {.SupportedLanguages = {New GSupportedLanguage With {.LanguageCode = GData.GDeclaration.EListLanguage.de}}.ToList()})
        WithData("UPDATE Currency SET CodeIso=''", "UPDATE Currency SET CodeIso='EUR'", Sub() AssertFails("K1", 8))
        ' Removing the link between cash-desk model CDM2 and price group PG1 makes contract K2
        ' fail with code 6. The insert puts the row back.
        WithData("DELETE FROM CashDeskModelPriceGroup WHERE CashDeskModel_Code='CDM2'", "INSERT INTO CashDeskModelPriceGroup VALUES ('C1', 'CDM2', 'C1', 'PG1', 1)", Sub() AssertFails("K2", 6))
        WithData("UPDATE Ticket SET TaxCode='' WHERE Code='WEEK'", "UPDATE Ticket SET TaxCode='VAT' WHERE Code='WEEK'", Sub() AssertFails("K1", 4))
        ' The ticket query of the first price group fails, that of the second does not.
        WithData("UPDATE PriceGroup SET Group_CompanyCode='C1', Group_Type='Group', Group_Code='G1' WHERE Code='PG1'; ALTER TABLE GroupTicket RENAME TO GroupTicketAway",
                 "ALTER TABLE GroupTicketAway RENAME TO GroupTicket; UPDATE PriceGroup SET Group_CompanyCode='', Group_Type='', Group_Code='' WHERE Code='PG1'",
                 Sub() Assert.False(Publish(Contract("K1"))))
    End Sub

    <Fact>
    Public Sub AnExceptionMidRunFailsThePublication()
        ' Clears the stored catalogue and contractor first, so the null check below reflects only
        ' this run.
        Sql("DELETE FROM Contractor; DELETE FROM TicketCatalogue")
        ' An ISO code that matches no known currency makes the run fail partway through, and the
        ' contract must still end in the error state.
        WithData("UPDATE Currency SET CodeIso='XYZ'", "UPDATE Currency SET CodeIso='EUR'",
                 Sub()
                     Assert.False(Publish(Contract("K2")))
                     Assert.Equal(GDeclaration.ELastPublishState.EPSTError, Contract("K2").LastPublishState)
                     Assert.Null(Stored(Contract("K2")).Catalog)
                 End Sub)
    End Sub

    <Fact>
    Public Sub AFailedStoreFailsThePublication()
        ' CHECK (false) NOT VALID leaves the existing rows alone but rejects every new row. Only
        ' the storing step fails, after the catalogue has been built.
        WithData("ALTER TABLE TicketCatalogue ADD CONSTRAINT refused CHECK (false) NOT VALID", "ALTER TABLE TicketCatalogue DROP CONSTRAINT refused",
                 Sub() Assert.False(Publish(Contract("K1"))))
        Assert.Equal(GDeclaration.ELastPublishState.EPSTError, Contract("K1").LastPublishState)
    End Sub
End Class
