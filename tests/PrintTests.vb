Imports GData.GDeclaration
Imports GDta
Imports Xunit

''' <summary>
''' J3 and J4, the reports of a stored catalogue, and J5, the language check.
''' </summary>
Public Class PrintTests
    ''' <summary>
    ''' Both report methods write to this same file, so each test reads it back straight after the
    ''' call that wrote it.
    ''' </summary>
    Private Shared ReadOnly Property Report As String
        Get
            Return IO.Path.Combine(GB.GLocalPath, "Log", "DTA", "catalogue.txt")
        End Get
    End Property

    ''' <summary>
    ''' Publishes K1, then reads the stored catalogue and contractor back with Find. The contractor
    ''' is returned through the ByRef parameter because the reports need both objects.
    ''' </summary>
    Private Shared Function StoredCatalogue(ByRef contractor As GContractor) As GTicketCatalogue
        Dim pc = Contract("K1")
        Assert.True(Publish(pc))
        Dim catalogue As New GTicketCatalogue
        contractor = New GContractor
        Assert.True(catalogue.Find(pc) AndAlso contractor.Find(pc))
        Return catalogue
    End Function

    <Fact>
    Public Sub DetailedReportListsEachProductsPricesPerCategory()
        Dim contractor As GContractor = Nothing
        ' The call is made inside the argument list so that the catalogue is stored, and the
        ' contractor filled in, before the report runs.
        Assert.True(Publisher.PrintDetailledCatalogue(StoredCatalogue(contractor), contractor))
        Dim lines = IO.File.ReadAllLines(Report)
        Assert.Equal({"Alpine Lifts P1 K1", "", "Based on sale profile : CDM1", ""}, lines.Take(4))
        ' Every following check is an offset from the ticket's header line. The price-group line
        ' follows it, then its price rows, and the attribute line sits at offset 5.
        Dim day = Array.IndexOf(lines, vbTab & "TICKET" & vbTab & "Day pass (DAY1)")
        Assert.Equal(vbTab & vbTab & "Standard (PG1) TODAY_SEASON_PRICE", lines(day + 1))
        ' Each price row ends with its period's closing bracket and then the amount with its
        ' currency.
        Assert.EndsWith("23:59:59] 60.00 EUR", lines(day + 2))
        Assert.EndsWith("] 68.00 EUR", lines(day + 3))
        ' The row at offset 4 is not checked. Offset 5 must hold the PRULE attribute line, three
        ' tabs deep.
        Assert.Equal(vbTab & vbTab & vbTab & " ATTRIBUTE : PRULE", lines(day + 5))
        Assert.Equal(vbTab & vbTab & "Reduced (PG2) TODAY_SEASON_PRICE", lines(day + 6))
        Assert.Contains(vbTab & "MERCHANDIZE" & vbTab & "Keycard (CARD1)", lines)

        Dim xml As String = Nothing
        ' Serializes a catalogue that carries only its id, and Serialize must report success.
        Assert.True(GDTAPublish.GDTACommon.Catalog.Serialize(New GDTAPublish.GDTACommon.Catalog With {.CatalogId = "CD01"}, xml))
        Assert.True(Publisher.PrintDetailledCatalogue(New GTicketCatalogue(Contract("K1"), xml), contractor))
        ' A catalogue without products, prices or categories still produces a successful report
        ' that holds only the four header lines.
        Assert.Equal({"Alpine Lifts P1 K1", "", "Based on sale profile : CDM1", ""}, IO.File.ReadAllLines(Report))
    End Sub

    <Fact>
    Public Sub TextsReportListsEveryItemInEachLanguage()
        Dim contractor As GContractor = Nothing
        Assert.True(Publisher.PrintObjectInLanguage(StoredCatalogue(contractor), contractor))
        ' Line endings are normalized so that the multi-line expectations below match on any
        ' platform.
        Dim text = IO.File.ReadAllText(Report).Replace(vbCrLf, vbLf)
        Assert.StartsWith("Contractor" & vbLf & "  Name" & vbLf & "      en: Alpine Lifts" & vbLf & "      de: Alpine Bergbahnen" & vbLf & vbLf & "Price Categories" & vbLf, text)
        Assert.Contains("Validity Categories " & vbLf & " C1-D11" & vbLf & "    Name" & vbLf & "      en: 1 day" & vbLf & "      de: 1 Tag", text)
        Assert.Contains("Products" & vbLf & " C1-CARD1" & vbLf, text)
        Assert.Contains(" C1-WEEK1" & vbLf & "    Name" & vbLf & "      en: 6-day pass" & vbLf & "      de: 6-Tage-Karte", text)
        Assert.Contains("Attributes" & vbLf & " Boolean" & vbLf, text)
    End Sub

    <Fact>
    Public Sub ReportsOfAMissingOrUnreadableCatalogueFailAndLeaveTheFile()
        Dim contractor As GContractor = Nothing
        Dim catalogue = StoredCatalogue(contractor)
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(Report))
        ' A marker text is written first, so the last check can show that none of the failing
        ' calls below rewrote the file.
        IO.File.WriteAllText(Report, "before")
        Dim missing As New GTicketCatalogue(Contract("K1"), "")
        Assert.False(Publisher.PrintDetailledCatalogue(missing, contractor))
        ' The error carries the contract as partner and contract codes joined by a dash.
        Assert.Equal("Catalogue not found", GB.Error.message.Message)
        Assert.Equal("P1-K1", GB.Error.Info)
        Assert.False(Publisher.PrintObjectInLanguage(missing, contractor))
        ' Truncated XML must fail the report in the same way as a missing catalogue.
        Dim unreadable As New GTicketCatalogue(Contract("K1"), "<Catalog><CatalogId>")
        Assert.False(Publisher.PrintDetailledCatalogue(unreadable, contractor))
        ' Here the catalogue is valid and only the contractor text is not XML, so the language
        ' report must fail on the contractor alone.
        Assert.False(Publisher.PrintObjectInLanguage(catalogue, New GContractor(Contract("K1"), "not xml")))
        Assert.Equal("before", IO.File.ReadAllText(Report))
    End Sub

    <Fact>
    Public Sub ALanguageIsInTheExchangeFormatByItsName()
        ' The check is by name: de exists in the exchange format's language enum, nb does not.
        Assert.True(Publisher.IsLanguageInDTAEnum(EListLanguage.de))
        Assert.False(Publisher.IsLanguageInDTAEnum(EListLanguage.nb))
    End Sub
End Class
