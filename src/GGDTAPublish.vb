' Publishes a readable dump of a ticket catalogue to the local log file Log\DTA\catalogue.txt,
' after a one-time Init that starts the dependent libraries and loads this library's message file.
' Both print methods take a stored catalogue and contractor and deserialize their serialized
' values into GDTACommon objects. Either method returns False if the catalogue text is empty or
' either deserialization fails. PrintDetailledCatalogue indexes the catalogue's time ranges,
' categories and price lists, then walks each product and its price categories to list prices per
' time range. PrintObjectInLanguage instead lists every localized name and description. Both call
' Reset on the same file path before writing.
Imports System.Text
Imports GDTAPublish.GDTACommon

Public Class GGDTAPublish
    ''' <summary>
    ''' Message table shared by the whole library. GetPublishMessage in GGlobal reads from it, so
    ''' Init must have loaded it before any publish error or warning is raised.
    ''' </summary>
    Public Shared MMessage As New GBasic.GMMessage


    ''' <summary>
    ''' Returns True at once when InitOK is already set. Otherwise each dependent init runs only if
    ''' the previous one succeeded, so the first failure stops the chain and its False is returned.
    ''' </summary>
    Public Shared Function Init() As Boolean
        Dim sPath As String

        Init = True


        If InitOK = True Then Exit Function


        Init = GBasicGBGlobal_definst.GB.Init(True)
        If Init = True Then Init = GDataGDGlobal_definst.GD.Init()
        If Init = True Then Init = GSDControlGSDGlobal_definst.GGSDC.Init()
        If Init = True Then Init = GDta.GGDta.Init()


        If Init = True Then
            sPath = "Message\GMGDTAPublish.mdb"
            ' The message database path is built under G7Path, giving
            ' G7Path\Message\GMGDTAPublish.mdb. If it cannot be opened, an init error naming this
            ' library is reported and False is returned.
            Init = MMessage.Init(GBasicGBGlobal_definst.GB.G7Path & "\" & sPath)
            If Init = False Then
                GBasicGBGlobal_definst.GB.ErrorInitMessage(GBasic.GGBasic.MessageForInit(GBasic.GGBasic.EInitMessages.EMessageFile) & " GDTAPublish",
                          "GGDTAPublish", Reflection.MethodInfo.GetCurrentMethod().Name, "")
                Exit Function
            End If
        End If

    End Function

    ''' <summary>
    ''' Returns the part after the first hyphen and before any next one, or the whole Id when there
    ''' is no hyphen. For example, "P-123" gives "123", "A-B-C" gives "B", and "A-" gives an empty
    ''' string.
    ''' </summary>
    Private Shared Function CleanCode(Id As String) As String
        If Id.IndexOf("-"c) < 0 Then
            Return Id
        End If
        Return Id.Split("-"c)(1)

    End Function

    ''' <summary>
    ''' The printed code depends only on ProductID; CustomerId has no effect on the result.
    ''' </summary>
    Private Shared Function MakeG7Code(ProductID As String, CustomerId As String) As String
        Return CleanCode(ProductID)

    End Function

    ''' <summary>
    ''' Writes one line for the contractor and its codes. For each product it then writes a header
    ''' line, the product's flags, and per price category the calculation rule, the prices per time
    ''' range, and category-bound attributes and linked products. Returns True after all products
    ''' are written.
    ''' </summary>
    Public Shared Function PrintDetailledCatalogue(ticketCatalogue As GDta.GTicketCatalogue, Contractor As GDta.GContractor) As Boolean


        If ticketCatalogue.Catalogue.Value = "" Then
            ' An empty catalogue is reported as a warning, not an error, with
            ' Partner_Code-Contract_Code as its info.
            GBasicGBGlobal_definst.GB.Error.InitWithString("Catalogue not found", GBasic.GDeclaration.EErrorLevel.Warning, "GGDTAPublish", Reflection.MethodInfo.GetCurrentMethod.Name, ticketCatalogue.Partner_Code.Value & "-" & ticketCatalogue.Contract_Code.Value, "", 0, "")
            Return False
        End If
        Dim lCatalog As New Catalog()
        If Not Catalog.Deserialize(ticketCatalogue.Catalogue.Value, lCatalog) Then
            Return False
        End If
        Dim lContractor As New GDTACommon.Contractor()
        If Not GDTACommon.Contractor.Deserialize(Contractor.Contractor.Value, lContractor) Then
            Return False
        End If

        Dim log As GBasic.GLogFile = New GBasic.GLogFile()
        log.Init(GBasicGBGlobal_definst.GB.GLocalPath & "\Log\DTA\catalogue.txt")
        log.Reset()
        Dim row As String
        ' Names are printed in the language mapped from the current GB.Language.
        ' GetLocalizedItemBylanguage returns an empty string when no text exists in that language,
        ' so the line may start with just the codes.
        row = GetLocalizedItemBylanguage(lContractor.ContractorName, GetDTALanguageCode(GDataGDGlobal_definst.GD.GetLanguageFromString(GGlobal.GBasicGBGlobal_definst.GB.Language)))
        row = row & " " & ticketCatalogue.Partner_Code.Value & " " & ticketCatalogue.Contract_Code.Value

        log.Log(row, False, True)
        log.Log("", False, True)

        Dim Contract As New GDta.GContract
        ' The sale profile line is written only when the contract is found by company code and
        ' contract code.
        If (Contract.Find(ticketCatalogue.Contract_CompanyCode, ticketCatalogue.Contract_Code) = True) Then
            log.Log("Based on sale profile : " & Contract.CashDeskModelCode.Value, False, True)
            log.Log("", False, True)
        End If

        If (lCatalog Is Nothing) Then
            Return False
        End If

        'Build TimePeriods collection
        Dim LTimePeriods As New Collection

        ' Only TimeRange periods are indexed, so prices on any other period kind print as not
        ' found. Collection.Add throws on a duplicate Id, and Collection key lookups ignore case.
        If (Not lCatalog.TimePeriods Is Nothing) Then
            For Each timePeriod As TimePeriod In lCatalog.TimePeriods

                If TypeOf timePeriod Is GDTACommon.TimeRange Then
                    LTimePeriods.Add(timePeriod, timePeriod.Id)
                End If
            Next

        End If

        'Build PriceCategory collection
        Dim LPriceCategories As New Collection

        If (Not lCatalog.PriceCategories Is Nothing) Then
            For Each Category As Category In lCatalog.PriceCategories
                LPriceCategories.Add(Category, Category.Id)
            Next
        End If

        'Build ConsumerCategory collection
        Dim LConsumerCategories As New Collection

        If Not lCatalog.ConsumerCategories Is Nothing Then
            For Each ConsumerCategory As Category In lCatalog.ConsumerCategories
                LConsumerCategories.Add(ConsumerCategory, ConsumerCategory.Id)
            Next
        End If

        'Build PriceList collection
        Dim LPrices As New Dictionary(Of String, PriceList)

        ' Unlike the Collection lookups, a duplicate price list Id overwrites the earlier entry
        ' instead of throwing.
        If Not lCatalog.PriceLists Is Nothing Then
            For Each Item In lCatalog.PriceLists
                LPrices(Item.Id) = Item
            Next
        End If

        ' A Nothing product array is treated as empty, so no product lines are written.
        For Each Product As Product In If(lCatalog.Products, New Product() {})
            'Build the list of links between products and pricing categories 
            Dim LProdPriceCategories As New SortedList(Of String, String)
            If Not Product.PriceCategoryIds Is Nothing Then
                For Each Item In Product.PriceCategoryIds

                    LProdPriceCategories.Add(Item, Item)
                Next
            End If

            'Build Mapping list between Categories and PriceLists for the product

            Dim LMapPriceCategoryPriceList As New SortedList(Of String, PriceMap) 'PriceCategoryId(Product Price Category)+ConsumerCategory = PriceList

            If Not Product.PriceMaps Is Nothing Then
                For Each Item In Product.PriceMaps
                    ' Keys combine price category and consumer category, e.g. "PC1|ADULT", so one
                    ' price category can map to several price lists, one per consumer category. A
                    ' repeated pair makes Add throw.
                    Dim Key As String = Item.PriceCategoryId & "|" & Item.ConsumerCategoryId
                    LMapPriceCategoryPriceList.Add(Key, Item)
                Next
            End If

            Dim LCalculationSettings As New Collection
            If Not Product.CalculationSettings Is Nothing Then
                For Each Setting In Product.CalculationSettings
                    ' Keyed by PriceCategoryId, so a second setting for the same category makes
                    ' Add throw.
                    LCalculationSettings.Add(Setting, Setting.PriceCategoryId)
                Next
            End If


            'Save Product to the file
            'Catalogue Content
            row = vbTab & GetStringProductType(Product) & vbTab & GetLocalizedItemBylanguage(Product.Name, GetDTALanguageCode(GDataGDGlobal_definst.GD.GetLanguageFromString(GGlobal.GBasicGBGlobal_definst.GB.Language)))
            ' For example, a ticket named Day Pass with Id "X-DAY1" prints as tab, TICKET, tab,
            ' "Day Pass (DAY1)".
            row = row & " (" & MakeG7Code(Product.Id, "") & ")"




            log.Log(row, False, True)

            If Product.IsAdditionalProductOnly Then
                row = vbTab & " ADDITIONAL PRODUCT ONLY"
                log.Log(row, False, True)
            End If

            If (TypeOf Product Is TicketProduct) Then
                Select Case CType(Product, TicketProduct).DepotPossible
                    Case True
                        row = vbTab & " DEPOT ALLOWED"
                        log.Log(row, False, True)
                End Select
            End If

            ' Each price category of the product gets its name or a not-found text, then its
            ' calculation rule, then its prices.
            For Each sKey As KeyValuePair(Of String, String) In LProdPriceCategories
                'Displays the description of the pricing category 

                If LPriceCategories.Contains(sKey.Value) Then
                    Dim Category As Category
                    Category = LPriceCategories(sKey.Value)
                    row = vbTab & vbTab & GetLocalizedItemBylanguage(Category.Name, GetDTALanguageCode(GDataGDGlobal_definst.GD.GetLanguageFromString(GGlobal.GBasicGBGlobal_definst.GB.Language)))
                    row = row & " (" & CleanCode(Category.Id) & ")"
                Else
                    row = vbTab & vbTab & "Price category not found (" & sKey.Value & ")"
                End If


                Dim calculationRule As String
                ' Uses the product's rule for this category when one exists. If none exists, or
                ' the stored item cannot be read as a CalculationSetting, the contractor's default
                ' rule is used.
                If LCalculationSettings.Contains(sKey.Value) Then
                    Try
                        Dim cr As CalculationCodeEnum = CType(LCalculationSettings(sKey.Value), CalculationSetting).CalculationRule
                        calculationRule = cr.ToString
                    Catch ex As Exception
                        Dim cr As CalculationCodeEnum = lContractor.DefaultCalculationRule
                        calculationRule = cr.ToString
                    End Try
                Else
                    Dim cr As CalculationCodeEnum = lContractor.DefaultCalculationRule
                    calculationRule = cr.ToString
                End If

                row = row & " " & calculationRule

                ' The category line is written only once a matching price map is found. A category
                ' with no price map therefore gets no header line, though its contact, attribute
                ' and linked product lines still follow.
                Dim bFirst As Boolean = True

                ' Every map of the product is scanned and filtered by price category. Because the
                ' list is sorted by key, consumer categories appear in key order.
                For Each sKey2 In LMapPriceCategoryPriceList
                    'Select the price for all the products with the same price category
                    Dim PriceMap As PriceMap = sKey2.Value

                    If PriceMap.PriceCategoryId = sKey.Value Then
                        If bFirst Then
                            log.Log(row, False, True)
                            bFirst = False
                        End If
                        ' A map can name several price lists. Each one is looked up, and each of
                        ' its items becomes one line.
                        For Each PriceListId As String In PriceMap.PriceListId

                            If LPrices.ContainsKey(PriceListId) Then
                                For Each item As PriceListItem In LPrices(PriceListId).PriceListItem
                                    If LTimePeriods.Contains(item.TimePeriodId) Then
                                        Dim tbegin As Date = CType(LTimePeriods(item.TimePeriodId), TimeRange).Start
                                        Dim tEnd As Date = CType(LTimePeriods(item.TimePeriodId), TimeRange).End
                                        ' Any time not marked Local, including Unspecified, is
                                        ' treated as UTC and converted to local time before
                                        ' display.
                                        If (tbegin.Kind <> DateTimeKind.Local) Then
                                            tbegin = DateTime.SpecifyKind(tbegin, DateTimeKind.Utc)
                                            tbegin = tbegin.ToLocalTime()
                                        End If
                                        If (tEnd.Kind <> DateTimeKind.Local) Then
                                            tEnd = DateTime.SpecifyKind(tEnd, DateTimeKind.Utc)
                                            tEnd = tEnd.ToLocalTime()
                                        End If
                                        ' The start shows a short time and the end a long time, so
                                        ' only the end carries seconds. The line reads like "[date
                                        ' time]  [date time]" followed by the price.
                                        row = vbTab & vbTab & vbTab & "[" & tbegin.ToShortDateString()
                                        row = row & " " & tbegin.ToShortTimeString()
                                        row = row & "]  [" & tEnd.ToShortDateString()
                                        row = row & " " & tEnd.ToLongTimeString()
                                    Else
                                        row = vbTab & vbTab & vbTab & "[Time period not found (" & item.TimePeriodId & ")"

                                    End If
                                    ' The amount is formatted with the main currency whether or
                                    ' not the time period was found.
                                    row = row & "] " & GDataGDGlobal_definst.GD.MainCurrency.FormatCurr(CDbl(item.UnitPrice.Amount))
                                    log.Log(row, False, True)

                                Next item
                            Else
                                row = vbTab & vbTab & vbTab & "Price not found (" & PriceListId & ")"
                                log.Log(row, False, True)
                            End If
                        Next PriceListId

                    End If

                Next

                ' For a ticket, CONTACT REQUIRED is repeated under each of its price categories.
                If (TypeOf Product Is TicketProduct) Then
                    Dim TicketProduct As TicketProduct

                    TicketProduct = Product
                    Select Case TicketProduct.ContactRequired
                        Case True
                            row = vbTab & vbTab & vbTab & " CONTACT REQUIRED"
                            log.Log(row, False, True)
                    End Select
                End If

                If Not Product.Attributes Is Nothing Then
                    For Each attributeItem In Product.Attributes
                        If attributeItem.Key.PriceCategoryId = sKey.Value Then
                            ' Only attributes bound to this price category, of category Any and
                            ' marked variable, are listed.
                            If attributeItem.Value.Attribute.Category = AttributeCategoryEnum.Any And attributeItem.Value.Attribute.IsVariable Then
                                row = vbTab & vbTab & vbTab & " ATTRIBUTE : " & CleanCode(attributeItem.Value.Attribute.Key)
                                log.Log(row, False, True)
                            End If
                        End If
                    Next
                End If

                If (TypeOf Product Is MerchandizeProduct) Then
                    Dim merchandizeProduct As MerchandizeProduct = DirectCast(Product, MerchandizeProduct)
                    If Not merchandizeProduct.AdditionalProductItems Is Nothing Then
                        If (merchandizeProduct.AdditionalProductItems.Length > 0) Then
                            For Each additionalProductItemMapItem In merchandizeProduct.AdditionalProductItems
                                If additionalProductItemMapItem.Key.PriceCategoryId = sKey.Value Then
                                    row = vbTab & vbTab & vbTab & " LINKED PRODUCT"
                                    ' Any usage other than Mandatory or Optional is printed as
                                    ' RECOMMENDED.
                                    If (additionalProductItemMapItem.Value.AdditionalProductItem.UsageType = AdditionalProductUsageEnum.Mandatory) Then
                                        row += " MANDATORY   : "
                                    Else
                                        If (additionalProductItemMapItem.Value.AdditionalProductItem.UsageType = AdditionalProductUsageEnum.Optional) Then
                                            row += " OPTIONAL    : "
                                        Else
                                            row += " RECOMMENDED : "
                                        End If
                                    End If
                                    row += CleanCode(additionalProductItemMapItem.Value.AdditionalProductItem.ProductId)
                                    ' For example, a mandatory item for product "M-BAG" with
                                    ' quantity 2 prints "LINKED PRODUCT MANDATORY   : BAG  *  2".
                                    row = row & "  *  " & additionalProductItemMapItem.Value.AdditionalProductItem.Quantity.ToString()
                                    log.Log(row, False, True)
                                End If
                            Next
                        End If

                    End If
                End If
            Next

            ' A blank line separates products.
            log.Log("", False, True)


        Next

        Return True

    End Function
    ''' <summary>
    ''' Anything that is not a TicketProduct, including Nothing, is reported as MERCHANDIZE.
    ''' </summary>
    Public Shared Function GetStringProductType(Prod As Product) As String


        If TypeOf Prod Is TicketProduct Then
            Return "TICKET"
        Else
            Return "MERCHANDIZE"
        End If

    End Function

    ''' <summary>
    ''' Dumps every localized name and description of the contractor, the four category lists, the
    ''' products and the attribute types, in every language present rather than only the current
    ''' one. Validation and return values match PrintDetailledCatalogue.
    ''' </summary>
    Public Shared Function PrintObjectInLanguage(ticketCatalogue As GDta.GTicketCatalogue, Contractor As GDta.GContractor) As Boolean

        If ticketCatalogue.Catalogue.Value = "" Then
            GBasicGBGlobal_definst.GB.Error.InitWithString("Catalogue not found", GBasic.GDeclaration.EErrorLevel.Warning, "GGDTAPublish", Reflection.MethodInfo.GetCurrentMethod.Name, ticketCatalogue.Partner_Code.Value & "-" & ticketCatalogue.Contract_Code.Value, "", 0, "")
            Return False
        End If
        Dim lCatalog As New Catalog()
        If Not Catalog.Deserialize(ticketCatalogue.Catalogue.Value, lCatalog) Then
            Return False
        End If
        Dim lContractor As New GDTACommon.Contractor()
        If Not GDTACommon.Contractor.Deserialize(Contractor.Contractor.Value, lContractor) Then
            Return False
        End If


        'Save Product to the file
        Dim sb = New StringBuilder()
        ' The whole text is built in memory first and written with a single Log call after the
        ' file is reset.
        sb.AppendLine("Contractor")
        AppendLocalizedText("  Name", sb, lContractor.ContractorName)
        AppendLocalizedText("  Description", sb, lContractor.ContractorDescription)

        sb.AppendLine()

        ' A missing or empty category list adds no section at all, not even its title.
        AppendCategories("Price Categories", sb, lCatalog.PriceCategories)
        AppendCategories("Consumer Categories", sb, lCatalog.ConsumerCategories)
        AppendCategories("Product Categories", sb, lCatalog.ProductCategories)
        AppendCategories("Validity Categories ", sb, lCatalog.ValidityCategories)

        If (lCatalog.Products IsNot Nothing) Then
            sb.AppendLine("Products")
            For Each product As Product In lCatalog.Products

                sb.AppendLine(String.Format(" {0}", product.Id))
                AppendLocalizedText("    Name", sb, product.Name)
                AppendLocalizedText("    Description", sb, product.Description)

            Next
            sb.AppendLine()
        End If

        If (lCatalog.AttributeTypes IsNot Nothing) Then
            sb.AppendLine("Attributes")
            For Each attributeType As AttributeType In lCatalog.AttributeTypes

                sb.AppendLine(String.Format(" {0}", attributeType.Id))
                AppendLocalizedText("    Name", sb, attributeType.Name)
                AppendLocalizedText("    Description", sb, attributeType.Description)

            Next
            sb.AppendLine()
        End If
        ' Targets the same catalogue.txt as PrintDetailledCatalogue.
        Dim log As GBasic.GLogFile = New GBasic.GLogFile()
        log.Init(GBasicGBGlobal_definst.GB.GLocalPath & "\Log\DTA\catalogue.txt")
        log.Reset()
        log.Log(sb.ToString(), False, True)


        log.Log("", False, True)


        Return True

    End Function

    ''' <summary>
    ''' Writes the title and then one indented "language: text" line per entry. A Nothing builder,
    ''' or a Nothing or empty list, writes nothing, not even the title.
    ''' </summary>
    Private Shared Sub AppendLocalizedText(title As String, builder As StringBuilder, localizedTexts As IEnumerable(Of GDTACommon.LocalizedText))
        If builder Is Nothing OrElse localizedTexts Is Nothing OrElse Not localizedTexts.Any() Then
            Return
        End If

        builder.AppendLine(title)
        For Each localizedText As GDTACommon.LocalizedText In localizedTexts
            builder.AppendLine(String.Format("      {0}: {1}", localizedText.LanguageCode, localizedText.Text))
        Next
    End Sub

    ''' <summary>
    ''' Uses the same guard as AppendLocalizedText. Each category gives an Id line followed by its
    ''' Name and Description blocks, and the section ends with a blank line.
    ''' </summary>
    Private Shared Sub AppendCategories(title As String, builder As StringBuilder, categories As IEnumerable(Of GDTACommon.Category))
        If builder Is Nothing OrElse categories Is Nothing OrElse Not categories.Any() Then
            Return
        End If

        builder.AppendLine(title)
        For Each category As GDTACommon.Category In categories

            builder.AppendLine(String.Format(" {0}", category.Id))
            AppendLocalizedText("    Name", builder, category.Name)
            AppendLocalizedText("    Description", builder, category.Description)

        Next
        builder.AppendLine()

    End Sub
    ''' <summary>
    ''' Returns the text of the first entry whose language matches, or an empty string when none
    ''' does. col must not be Nothing, since For Each over it would fail.
    ''' </summary>
    Private Shared Function GetLocalizedItemBylanguage(col As LocalizedText(), lang As LanguageCodeEnum) As String
        For Each item In col
            If item.LanguageCode = lang Then
                Return item.Text
            End If
        Next

        Return ""
    End Function


End Class
