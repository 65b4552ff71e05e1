Imports GDta
Imports GDTAPublish.GDTACommon
Imports Xunit

''' <summary>
''' J6 for a partner whose configuration names an access control.
''' </summary>
Public Class AccessControlTests
    ''' <summary>
    ''' Publishes contract K3 of partner P2 and then reads the catalogue and contractor back from
    ''' the database through Stored. The assertions therefore check the XML that was saved, not
    ''' objects kept in memory.
    ''' </summary>
    <Fact>
    Public Sub ControlledTicketsArePublishedWithTheAccessControlsIdsViewsAndPermissions()
        Dim pc = Contract("K3", "P2")
        Assert.True(Publish(pc))
        Dim published = Stored(pc)
        Dim c = published.Catalog, k = published.Contractor

        Assert.Equal("AC-SHOP-3", c.CatalogId)
        Assert.Equal("AC-ALPINE", k.ContractorId)
        ' Order matters in AccessLocations: the test expects the area descriptor at index 0 and
        ' the gate at index 1. The gate's name and description are read by position in their
        ' localized lists.
        Assert.IsType(Of AreaDescriptor)(k.AccessLocations(0))
        Dim gate = Assert.IsType(Of GateDescriptor)(k.AccessLocations(1))
        Assert.Equal("Valley gate", gate.Name(0).Text)
        Assert.Equal("Main entrance", gate.Description(1).Text)

        Dim day = Assert.IsType(Of TicketProduct)(c.Products.Single(Function(p) p.Id = "C1-DAY1"))
        Assert.True(day.Coding)
        Assert.True(day.DepotPossible)
        Dim week = Assert.IsType(Of TicketProduct)(c.Products.Single(Function(p) p.Id = "C1-WEEK1"))
        Assert.False(week.DepotPossible)
        ' The week product's validity category is looked up by the Id the product carries, and
        ' that category must count in points.
        Assert.Equal(ValueUnitEnum.Point, c.ValidityCategories.Single(Function(v) v.Id = week.ValidityCategoryId).ValueUnit)
        ' The attribute types must appear in exactly this order.
        Assert.Equal({"PosDecimal", "PosInt", "Boolean", "String"}, c.AttributeTypes.Select(Function(a) a.Id))
        Dim entries = day.Attributes.First(Function(a) a.Value.Attribute.Key = "Entries").Value.Attribute
        Assert.Equal("PosInt", entries.AttributeTypeId)
        Assert.Equal(5, Assert.IsType(Of IntAttributeValue)(entries.Value).Value)
        Assert.Equal(12.5D, Assert.IsType(Of DecimalAttributeValue)(day.Attributes.First(Function(a) a.Value.Attribute.Key = "Credit").Value.Attribute.Value).Value)
        Assert.DoesNotContain(day.Attributes, Function(a) a.Value.Attribute.Key = "Turnstile")
        ' Sql returns the scalar boxed as an Object. PostgreSQL gives count(*) as a bigint, so the
        ' expected value must be the Long 4L: a boxed Integer 4 would not be equal.
        Assert.Equal(4L, Sql("SELECT count(*) FROM PublishedProperty P JOIN PublishedTicket T ON T.InternalRef=P.PublishedTicket_InternalRef WHERE T.Contract_Code='K3' AND P.PKey='ProductNo'"))
    End Sub

    ''' <summary>
    ''' The not-encodable warning is raised twice, so the distinct list has one entry while the
    ''' count is 2.
    ''' </summary>
    <Fact>
    Public Sub TheNotEncodableWarningFollowsTheWarningMask()
        Dim warnings As New List(Of String)
        Assert.True(Publish(Contract("K3", "P2"), warnings))
        Assert.Equal({"warning: Ticket not encodable: the access control has no product for it (3)"}, warnings.Distinct())
        Assert.Equal(2, warnings.Count)

        Dim muted As New GPublishConfig
        muted.Find(Partner("P2"))
        ' The partner's configuration is reused with only bit 1 (localization) set. Bit 2 (not
        ' encodable) is then off, and the same publication must raise no warning at all.
        muted.PublishWarning = GDeclaration.EPublishWarning.EPW_LOCALIZATION
        warnings.Clear()
        Assert.True(Publish(Contract("K3", "P2"), warnings, muted))
        Assert.Empty(warnings)
    End Sub

    ''' <summary>
    ''' Contract K4 makes Publish return False. Exactly one message is recorded, at error level,
    ''' because the Host handler writes the "error: " prefix only for EError.
    ''' </summary>
    <Fact>
    Public Sub AnUnreachableAccessControlStopsThePublication()
        Dim errors As New List(Of String)
        Assert.False(Publish(Contract("K4", "P2"), errors))
        Assert.Equal({"error: Access-control connection failed (22)"}, errors)
    End Sub
End Class
