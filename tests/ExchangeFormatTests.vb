Imports GDTAPublish.GDTACommon
Imports Xunit

''' <summary>
''' J7: catalogue and contractor documents go through the exchange format and come back whole.
''' </summary>
Public Class ExchangeFormatTests
    ''' <summary>
    ''' Builds a catalogue and a contractor, serializes each to XML, and deserializes the result
    ''' into fresh objects to compare the fields.
    ''' </summary>
    <Fact>
    Public Sub CatalogAndContractorComeBackFromTheirXml()
        Dim catalog As New Catalog With {.CatalogId = "CD01"}
        catalog.Products = {New TicketProduct("C1-DAY1") With {.Name = {New LocalizedText(LanguageCodeEnum.en, "Day pass"), New LocalizedText(LanguageCodeEnum.de, "Tageskarte")}}}
        catalog.PriceLists = {New PriceList With {.Id = "C1-DAY1-C1-PG1_Price", .PriceListItem = {New PriceListItem With {.TimePeriodId = "T1", .UnitPrice = New Money With {.Amount = 62.5D, .CurrencyCode = CurrencyCodeEnum.EUR}}}}}
        Dim xml As String = Nothing
        Assert.True(Catalog.Serialize(catalog, xml))
        ' The root element must follow the XML declaration directly, with nothing written between
        ' them.
        Assert.StartsWith("<?xml version=""1.0"" encoding=""utf-8""?><Catalog", xml)

        Dim back As New Catalog
        Assert.True(Catalog.Deserialize(xml, back))
        Assert.Equal("CD01", back.CatalogId)
        Dim product = Assert.IsType(Of TicketProduct)(Assert.Single(back.Products))
        Assert.Equal("C1-DAY1", product.Id)
        ' Localized names must come back in the order they were written: English, then German.
        Assert.Equal({"Day pass", "Tageskarte"}, product.Name.Select(Function(n) n.Text))
        Assert.Equal(62.5D, back.PriceLists(0).PriceListItem(0).UnitPrice.Amount)

        ' DigitsAfterDecimalPointSpecified is set together with the value, and the check below
        ' expects the 2 to come back.
        Dim contractor As New Contractor With {.ContractorId = "C1", .DefaultCurrency = New Currency With {.CurrencyCode = CurrencyCodeEnum.EUR, .DigitsAfterDecimalPoint = 2, .DigitsAfterDecimalPointSpecified = True},
                                               .Season = New Season With {.ActualSeasonStartDate = #12/1/2024#, .ActualSeasonEndDate = #4/30/2025#}}
        ' The xml variable from the catalogue is reused here and overwritten by the contractor's
        ' XML.
        Assert.True(Contractor.Serialize(contractor, xml))
        Dim contractorBack As New Contractor
        Assert.True(Contractor.Deserialize(xml, contractorBack))
        Assert.Equal("C1", contractorBack.ContractorId)
        Assert.Equal(2, contractorBack.DefaultCurrency.DigitsAfterDecimalPoint)
        Assert.Equal(#4/30/2025#, contractorBack.Season.ActualSeasonEndDate)

        ' An empty string is not a document: both Deserialize calls must return False.
        Assert.False(Catalog.Deserialize("", back))
        Assert.False(Contractor.Deserialize("", contractorBack))

        ' Clean drops empty arrays, those of the items included, so no empty element is written.
        Dim cleaned As New Catalog With {.Products = {}, .PriceLists = {New PriceList With {.Id = "P", .PriceListItem = {}}}}
        Catalog.Clean(cleaned)
        Assert.Null(cleaned.Products)
        Assert.Null(cleaned.PriceLists(0).PriceListItem)
        ' This contractor has already been serialized above. Clean is applied to it afterwards,
        ' turning the empty language set into Nothing.
        contractor.SupportedLanguageSet = {}
        Contractor.Clean(contractor)
        Assert.Null(contractor.SupportedLanguageSet)
    End Sub
End Class
