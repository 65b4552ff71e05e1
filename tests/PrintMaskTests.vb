Imports GDTAPublish.GDTACommon
Imports Xunit

''' <summary>
''' J6 for contracts published for the access-control printers: print masks, media and OPOS.
''' </summary>
Public Class PrintMaskTests
    ''' <summary>
    ''' Publishes contract K5 for partner P3 and checks that it succeeds before the stored catalogue
    ''' is read back, so each test below starts from a fresh publication.
    ''' </summary>
    Private Shared Function PublishedForPrinters() As Catalog
        Dim pc = Contract("K5", "P3")
        Assert.True(Publish(pc))
        Return Stored(pc).Catalog
    End Function

    ''' <summary>
    ''' Single throws when no mask or more than one mask has the id, so a duplicated mask also fails
    ''' the test.
    ''' </summary>
    Private Shared Function Mask(c As Catalog, id As String) As PrintMask
        Return c.PrintMasks.Single(Function(m) m.Id = id)
    End Function

    ''' <summary>
    ''' Reduces each text item to one string for comparison. An attribute-name item gives its
    ''' attribute key and a fixed-text item gives its text. Any other item is cast to a placeholder
    ''' and gives the enum member's name, so an item of another kind throws.
    ''' </summary>
    Private Shared Function Texts(item As PrintMaskItem) As String()
        Return DirectCast(item, TextPrintMaskItem).TextPrintItems.Select(Function(t) If(TryCast(t, TextPrintItemAttributeName)?.AttributeKey, If(TryCast(t, TextPrintItemFixText)?.Text, CType(t, TextPrintItemPlaceHolder).PlaceHolder.ToString()))).ToArray()
    End Function

    <Fact>
    Public Sub PrintMasksMediaAndDepositArePublishedForThePrinters()
        Dim c = PublishedForPrinters()
        ' The expected order is part of the check: the linked keycard mask comes first, followed
        ' by the three format masks.
        Assert.Equal({"C1-F1-C1-CARD1", "C1-F1", "C1-F2", "C1-F3"}, c.PrintMasks.Select(Function(m) m.Id))
        Dim keycard = Mask(c, "C1-F1")
        Assert.Equal("CO460", keycard.PrinterType)
        ' The two sizes are compared as one array, so a swapped width and height fails the test.
        Assert.Equal({86D, 54D}, {keycard.Width, keycard.Height})
        ' The first item on the keycard mask must be a bitmap item whose source is a placeholder,
        ' not a fixed image.
        Assert.Equal(BitmapPlaceHolderEnum.B2CImage, CType(Assert.IsType(Of BitmapPrintMaskItem)(keycard.PrintMaskItems(0)).BitmapPrintItem, BitmapPrintItemPlaceHolder).PlaceHolder)
        Assert.Equal({"TicketLabel"}, Texts(keycard.PrintMaskItems(1)))
        Assert.Equal({"C1-NAME"}, Texts(keycard.PrintMaskItems(2)))
        Dim fixedText = DirectCast(keycard.PrintMaskItems(3), TextPrintMaskItem)
        Assert.Equal({"HAVE A NICE DAY"}, Texts(fixedText))
        ' The fixed text is printed in pure red, with only the red channel at full value.
        Assert.Equal({255, 0, 0}, {fixedText.TextColor.Red, fixedText.TextColor.Green, fixedText.TextColor.Blue})
        Assert.Equal({"01/12/2026"}, Texts(keycard.PrintMaskItems(4)))
        Assert.Equal({"Keycard"}, Texts(Mask(c, "C1-F1-C1-CARD1").PrintMaskItems.Single()))
        ' SelectMany joins the texts of every item of the mask into one sequence, so the check
        ' covers both their content and their order.
        Assert.Equal({"TicketLabel", "Barcode"}, Mask(c, "C1-F2").PrintMaskItems.SelectMany(Function(i) Texts(i)))
        Assert.Equal({"KEYCARD", ""}, c.TicketMedias.Select(Function(m) m.Id))
        Assert.Equal("PrintingAttribute", c.AttributeTypes(0).Id)

        Dim day = DirectCast(c.Products.Single(Function(p) p.Id = "C1-DAY1"), TicketProduct)
        Assert.Equal("KEYCARD", day.DefaultTicketMediaId)
        ' The day product maps to the format mask, while the keycard attached to it as an
        ' additional item maps to its own mask.
        Assert.Equal("C1-F1", day.PrintMaskMap.Single().Value.PrintMaskId)
        Assert.Equal("C1-F1-C1-CARD1", day.AdditionalProductItems.Single().Value.AdditionalProductItem.PrintMaskMap.Single().Value.PrintMaskId)
        Dim label = day.Attributes(0).Value.Attribute
        ' The label attribute is typed with the printing attribute type, which is published as the
        ' catalogue's first attribute type.
        Assert.Equal({"TicketLabel", "PrintingAttribute", "Day pass"}, {label.Key, label.AttributeTypeId, CType(label.Value, StringAttributeValue).Value})
        ' The PRULE attribute is not carried onto the published product.
        Assert.DoesNotContain(day.Attributes, Function(a) a.Value.Attribute.Key = "PRULE")
        Dim card = c.Products.Single(Function(p) p.Id = "C1-CARD1")
        ' The keycard is published as a deposit, and its first attribute is the deposit flag.
        Assert.Equal(ProductNatureEnum.KEYCARD_DEPOSIT, card.Nature)
        Assert.Equal("IsDeposit", card.Attributes(0).Value.Attribute.Key)
    End Sub

    <Fact>
    Public Sub AFontWithAStyleIsNotAlsoRegular()
        Dim keycard = Mask(PublishedForPrinters(), "C1-F1")
        ' Style is an array, so a bold font must list only Bold, with no Regular added beside it.
        Assert.Equal({FontStyleEnum.Bold}, DirectCast(keycard.PrintMaskItems(1), TextPrintMaskItem).Font.Style)
        Assert.Equal({FontStyleEnum.Regular}, DirectCast(keycard.PrintMaskItems(3), TextPrintMaskItem).Font.Style)
    End Sub

    <Fact>
    Public Sub AnAmPmTimeIsPrintedWithItsDesignator()
        Assert.Equal({"11:59:59 PM"}, Texts(Mask(PublishedForPrinters(), "C1-F1").PrintMaskItems(5)))
    End Sub

    <Fact>
    Public Sub AnInfoCodeFieldOfALinkedTicketsFormatKeepsItsText()
        Assert.Equal({"TicketLabel"}, Texts(Mask(PublishedForPrinters(), "C1-F3").PrintMaskItems.Single()))
    End Sub

    <Fact>
    Public Sub AVariableSupportNotFoundOnATicketNotPrintedIsNoFailure()
        ' The second statement reverses the first, so the shared sample data is back in place for
        ' the other tests.
        WithData("UPDATE Ticket SET VariableSupport=true WHERE Code='CARD'", "UPDATE Ticket SET VariableSupport=false WHERE Code='CARD'",
                 Sub() Assert.True(Publish(Contract("K5", "P3"))))
    End Sub

    <Fact>
    Public Sub OposXmlPublishesTheBarcodeChipTypeButNoMasks()
        ' Contract K6 publishes through OPOS. It must succeed without any print masks and still
        ' publish the chip types "1" and "2".
        Dim pc = Contract("K6", "P3")
        Assert.True(Publish(pc))
        Dim published = Stored(pc)
        Assert.Null(published.Catalog.PrintMasks)
        Assert.Equal({"1", "2"}, published.Contractor.SupportedChipTypeSet.Select(Function(t) t.ChipTypeCode))
        Assert.DoesNotContain(published.Catalog.Products(1).Attributes, Function(a) a.Value.Attribute.Key = "PRULE")
    End Sub

    <Fact>
    Public Sub PrintMaskPublishingStopsOnMissingFormatsSizesAndASecondDeposit()
        ' Each case pairs a statement that breaks the data and a statement that restores it with
        ' the error code the run must end with. The cases are a null OPOS part, a zero width on
        ' format F1, and a second deposit support added for the week ticket.
        For Each failure In {({"UPDATE PrintingFormat SET OPOSPart=NULL", "UPDATE PrintingFormat SET OPOSPart=1"}, 20),
                             ({"UPDATE PrintingFormat SET XDim=0 WHERE Code='F1'", "UPDATE PrintingFormat SET XDim=54 WHERE Code='F1'"}, 23),
                             ({"INSERT INTO Support VALUES ('C1', 'S2', 'C1', 'WEEK', 1); INSERT INTO TicketSupport VALUES ('C1', 'PG3', 'C1', 'WEEK', 1, 0, 'C1', 'S2')",
                               "DELETE FROM TicketSupport WHERE Support_Code='S2'; DELETE FROM Support WHERE Code='S2'"}, 29)}
            Dim errors As New List(Of String)
            ' A fresh error list for each case keeps one case's messages out of the next case's
            ' check.
            WithData(failure.Item1(0), failure.Item1(1), Sub() Assert.False(Publish(Contract("K5", "P3"), errors)))
            ' Single also asserts that the run stopped at its first error and reported nothing
            ' else.
            Assert.EndsWith($"({failure.Item2})", errors.Single())
        Next
    End Sub
End Class
