' Publishes the sellable ticket catalogue of one partner contract and stores it as two serialized
' documents, a contractor and a catalog. Publish runs three stages in a fixed order.
' PrepareCatalogTMP reads price groups, tickets, linked tickets, more-infos and prices into a
' GTmpCatalog working model. PublishContractor and PublishCatalog map that model onto the
' Contractor and Catalog objects. StoreData writes the result under a contract lock. The instance
' fields are reset by Publish and carry state between the stages: published tickets, their
' properties and price lists are collected while preparing and publishing, and only written or
' attached at the end. Failures are reported through the global error object and Boolean results,
' so every stage stops as soon as a step returns False.
Imports System.Reflection
Imports GBasic
Imports GData
Imports GDta
Imports GSDControl
Imports GDTAPublish.GDTACommon
Imports GDevice
Imports GBasicCS

''' <summary>
''' Relies on the base class for the publishing configuration (_config: access-control type,
''' languages, manufacturers, warning mask) and for the progress and error events raised during a
''' run.
''' </summary>
Public Class GPublisher
    Inherits GPublisherBase
    ''' <summary>
    ''' Cash desk code of the current run; it becomes the CatalogId unless access control supplies
    ''' one.
    ''' </summary>
    Private _cashDeskCode As String
    ''' <summary>
    ''' Partner contract being published; set by Publish and read by almost every step for company
    ''' codes, publish type and depot permission.
    ''' </summary>
    Private _pc As GPartnerContract
    ''' <summary>
    ''' Lookup proxy for price groups, product types, customer types, companies, validity and unit
    ''' records, shared by the preparation and localization code.
    ''' </summary>
    Private _proxy As New GTmpProxy
    ''' <summary>
    ''' Published ticket rows collected by PrepareProduct_PublishedTicket and written by
    ''' StorePublishedTickets after the old rows for the contract are deleted.
    ''' </summary>
    Private _publishedTickets As List(Of GPublishedTicket)
    ''' <summary>
    ''' Access-control properties of controlled tickets, linked to their ticket row through its
    ''' InternalRef, and written after the tickets.
    ''' </summary>
    Private _publishedProperties As List(Of GPublishedProperty)
    ''' <summary>
    ''' Filled with one price list per ticket/price-group pair by PublishProduct_PriceMap, and
    ''' attached to the catalog only after every product has been published.
    ''' </summary>
    Private _priceLists As List(Of PriceList)

    ''' <summary>
    ''' Returns True only if preparation, publishing and storing all succeed. In both cases the
    ''' contract's last publish state is written back through pc.Update, and on failure the global
    ''' error is raised through OnErrorEvent.
    ''' </summary>
    Public Overrides Function Publish(ByVal CashdeskCode As String, ByVal pc As GPartnerContract) As Boolean
        Dim bSuccess As Boolean = True
        Dim catalogTMP As New GTmpCatalog
        Dim contractorDTA As New Contractor
        Dim catalogDTA As New Catalog
        Dim StartTime As Date
        StartTime = Now
        MLog.LogSection($"Start catalog publishing {pc.Partner_Code.Value}-{pc.Contract_Code.Value}")
        Me._cashDeskCode = CashdeskCode
        Me._pc = pc
        ' The three collections are rebuilt on every call, because they are instance fields and
        ' would otherwise carry tickets and price lists over from an earlier run on the same
        ' publisher.
        Me._priceLists = New List(Of PriceList)
        Me._publishedProperties = New List(Of GPublishedProperty)
        Me._publishedTickets = New List(Of GPublishedTicket)

        Try
            If bSuccess Then
                ' The stages run in order, and each one is guarded by the previous result. A
                ' failure in preparation skips publishing and storing, so nothing is written for
                ' this contract.
                bSuccess = Me.PrepareCatalogTMP(catalogTMP)
            End If
            If bSuccess Then
                bSuccess = Me.PublishContractor(catalogTMP, contractorDTA, catalogDTA)
            End If

            If bSuccess Then
                ' A database transaction is used only with the ADOSQL driver; with other drivers
                ' each write commits on its own.
                bSuccess = Me.StoreData(contractorDTA, catalogDTA, (GBasic.GDeclaration.EDBDriverType.ADOSQL = GGDta.BaseType))
            End If

        Catch ex As Exception
            ' An exception is logged here and not rethrown; it fails the run.
            MLog.Log(GBasicCS.TraceLevel.ERR, ex.Message)
            bSuccess = False
        End Try
        ' The state is recorded on the contract whatever happened, so a failed run shows EPSTError
        ' and keeps its previous LastPublishDate.
        If bSuccess Then
            pc.LastPublishState = GDta.GDeclaration.ELastPublishState.EPSTPublished
            pc.LastPublishDate.Value = Now

        Else
            pc.LastPublishState = GDta.GDeclaration.ELastPublishState.EPSTError
            MyBase.OnErrorEvent(GBasicGBGlobal_definst.GB.Error)
        End If
        pc.Update(True)
        MLog.LogSection("End catalog publishing", StartTime.ToString)
        Return bSuccess
    End Function
    ''' <summary>
    ''' Marks the contract's publication as running. If no lock record exists, one is inserted with
    ''' PublicationRunning set to True; otherwise the existing record is locked.
    ''' </summary>
    Private Function LockCatalog(ByVal pc As GPartnerContract) As Boolean
        Dim catalogLock As New GpartnerContractLock
        If catalogLock.Find(pc.Partner_CompanyCode, pc.Partner_Code, pc.Contract_CompanyCode, pc.Contract_Code) = False Then
            catalogLock.Partner_CompanyCode.Value = pc.Partner_CompanyCode.Value
            catalogLock.Partner_Code.Value = pc.Partner_Code.Value
            catalogLock.Contract_Code.Value = pc.Contract_Code.Value
            catalogLock.Contract_CompanyCode.Value = pc.Contract_CompanyCode.Value
            catalogLock.PublicationRunning.Value = True
            Return catalogLock.AddNew(True)
        Else
            Return catalogLock.Lock(True)
        End If
    End Function
    ''' <summary>
    ''' Mirror of LockCatalog. It inserts a record with PublicationRunning False when none exists,
    ''' or else unlocks the existing one.
    ''' </summary>
    Private Function UnlockCatalog(ByVal pc As GPartnerContract) As Boolean
        Dim catalogLock As New GpartnerContractLock
        If catalogLock.Find(pc.Partner_CompanyCode, pc.Partner_Code, pc.Contract_CompanyCode, pc.Contract_Code) = False Then
            catalogLock.Partner_CompanyCode.Value = pc.Partner_CompanyCode.Value
            catalogLock.Partner_Code.Value = pc.Partner_Code.Value
            catalogLock.Contract_Code.Value = pc.Contract_Code.Value
            catalogLock.Contract_CompanyCode.Value = pc.Contract_CompanyCode.Value
            catalogLock.PublicationRunning.Value = False
            Return catalogLock.AddNew(True)
        Else
            Return catalogLock.UnLock(True)
        End If
    End Function
    ''' <summary>
    ''' Writes the published tickets, the contractor and the catalog, in that order, and stops at
    ''' the first failure. With useDbTransaction each write is told not to commit, and
    ''' EndTransaction receives the overall result so that all three writes are finished together.
    ''' </summary>
    Private Function StoreData(ByVal contractorDTA As Contractor, ByVal catalogDTA As Catalog, ByVal useDbTransaction As Boolean) As Boolean
        Dim bSuccess As Boolean = True
        Try
            ' The base class's after-all-steps notification fires before any write, inside the
            ' Try, so an exception from it still reaches the Finally and the unlock.
            MyBase.OnAfterAllSteps()

            ' The lock is taken before the transaction begins, and it is released in the Finally
            ' even when a store step throws.
            LockCatalog(Me._pc)
            If useDbTransaction Then
                GGDta.BeginTransaction()
            End If

            If bSuccess Then
                ' commit is the inverse of the transaction flag. Inside a transaction the
                ' individual AddNew and Delete calls leave committing to EndTransaction.
                bSuccess = StorePublishedTickets(Not useDbTransaction)
            End If

            If bSuccess Then
                bSuccess = StoreContractor(contractorDTA, Not useDbTransaction)
            End If
            If bSuccess Then
                bSuccess = StoreCatalog(catalogDTA, Not useDbTransaction)
            End If

            ' EndTransaction gets bSuccess, so a failed ticket, contractor or catalog write
            ' decides how the whole transaction ends. It is not reached if a store step throws.
            If useDbTransaction Then
                GGDta.EndTransaction(bSuccess)
            End If
        Finally
            UnlockCatalog(Me._pc)
        End Try
        Return bSuccess
    End Function
    ''' <summary>
    ''' Replaces the contract's published tickets. All existing ones are deleted, then each
    ''' collected ticket is inserted, then each property. Properties come after tickets because they
    ''' reference the ticket InternalRef.
    ''' </summary>
    Private Function StorePublishedTickets(ByVal commit As Boolean) As Boolean
        MLog.Log(GBasicCS.TraceLevel.TRC, "Store published tickets")

        ' If the delete fails, nothing new is inserted. If a later insert fails, the method
        ' returns at once, and the rows already written stay as they are unless a transaction is
        ' open.
        If _pc.DeleteAllPublishedTickets(commit) = False Then
            Return False
        End If
        For Each Ticket As GPublishedTicket In Me._publishedTickets
            If Ticket.AddNew(commit) = False Then
                Return False
            End If
        Next
        For Each Prop As GPublishedProperty In Me._publishedProperties
            If Prop.AddNew(commit) = False Then
                Return False
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' Clean is applied before Serialize, so the stored string is the cleaned contractor. A
    ''' serialization failure raises ESerializationError.
    ''' </summary>
    Private Function StoreContractor(ByVal contractorDTA As Contractor, ByVal commit As Boolean) As Boolean
        Dim bSuccess As Boolean = True
        Dim contractorStr As String
        Dim ctr As GContractor
        MLog.Log(GBasicCS.TraceLevel.TRC, "")
        MLog.Log(GBasicCS.TraceLevel.TRC, "Clean/Serialize contractor")
        contractorStr = ""
        Contractor.Clean(contractorDTA)
        bSuccess = Contractor.Serialize(contractorDTA, contractorStr)
        If bSuccess = False Then
            InitError(EPublishMessages.ESerializationError, "", MethodBase.GetCurrentMethod().Name)
            Return False
        End If
        ctr = New GContractor(Me._pc, contractorStr)
        ' Only the ADOSQL driver stores the document, as a delete of the old record followed by an
        ' insert. With other drivers the method returns the serialization result without writing
        ' anything.
        If GGDta.BaseType = GBasic.GDeclaration.EDBDriverType.ADOSQL Then
            MLog.Log(GBasicCS.TraceLevel.TRC, "Store contractor")
            bSuccess = ctr.Delete(False)
            If bSuccess = True Then
                bSuccess = ctr.AddNew(commit)
            End If
        End If
        Return bSuccess
    End Function
    ''' <summary>
    ''' Same sequence as StoreContractor, for the catalog document. It cleans, serializes, and with
    ''' ADOSQL deletes the old GTicketCatalogue record and adds the new one.
    ''' </summary>
    Private Function StoreCatalog(ByVal catalogDTA As Catalog, ByVal commit As Boolean) As Boolean
        Dim bSuccess As Boolean = True
        Dim catalogStr As String
        Dim cat As GTicketCatalogue
        MLog.Log(GBasicCS.TraceLevel.TRC, "")
        MLog.Log(GBasicCS.TraceLevel.TRC, "Clean/Serialize catalog")
        catalogStr = ""
        Catalog.Clean(catalogDTA)
        bSuccess = Catalog.Serialize(catalogDTA, catalogStr)
        If bSuccess = False Then
            InitError(EPublishMessages.ESerializationError, "", MethodBase.GetCurrentMethod().Name)
            Return False
        End If
        cat = New GTicketCatalogue(Me._pc, catalogStr)
        If GGDta.BaseType = GBasic.GDeclaration.EDBDriverType.ADOSQL Then
            MLog.Log(GBasicCS.TraceLevel.TRC, "Store catalog")
            bSuccess = cat.Delete(False)
            If bSuccess = True Then
                bSuccess = cat.AddNew(commit)
            End If
        End If
        Return bSuccess
    End Function

    ''' <summary>
    ''' Fills contractorDTA in place and then publishes the catalogue into catalogDTA.
    ''' </summary>
    Private Function PublishContractor(ByVal catalogTMP As GTmpCatalog, ByRef contractorDTA As Contractor, ByRef catalogDTA As Catalog) As Boolean
        ' ErrorInfo is used as the output buffer for localized label text from the Localization_
        ' helpers, not for error details.
        Dim ErrorInfo As String = ""

        ' The contract company code is the default ContractorId. When access control is configured
        ' it is replaced by the id access control returns, and an empty result from either source
        ' fails the run.
        contractorDTA.ContractorId = Me._pc.Contract_CompanyCode.Value

        If MyBase._config.ACType <> GDta.GDeclaration.EControlType.None Then
            MLog.Log(GBasicCS.TraceLevel.TRC, "PublishContractor: CurrentAccessControl.GetDTAContractorId")
            If Me.ConnectCurrentAccessControl = False Then
                Return False
            End If
            contractorDTA.ContractorId = GAccessControl.CurrentAccessControl.GetDTAContractorId(Me._pc.Contract_CompanyCode.Value)
        End If
        If String.IsNullOrEmpty(contractorDTA.ContractorId) Then
            InitError(EPublishMessages.EDataIsUnknowOrEmpty, "ContractorId", MethodBase.GetCurrentMethod().Name)
            Return False
        End If

        Dim LanguageSetDTA As New List(Of LanguageCodeEnum)
        ' At least one supported language is required, and the default language must be among
        ' them. Both checks fail the run rather than warn.
        If MyBase._config.SupportedLanguages.Count = 0 Then
            InitError(EPublishMessages.ENoPublishableLanguage, catalogTMP.Contract.Code.Value, MethodBase.GetCurrentMethod().Name)
            Return False
        End If

        Dim bFound As Boolean = False
        ' The DTA language set is built from every supported language before the default-language
        ' check, so SupportedLanguageSet is filled even when the method then returns False.
        For Each l In MyBase._config.SupportedLanguages
            LanguageSetDTA.Add(GetDTALanguageCode(l.LanguageCode))
            If l.LanguageCode = GGlobal.GDataGDGlobal_definst.GD.DefaultLanguage Then
                bFound = True
            End If
        Next
        contractorDTA.SupportedLanguageSet = LanguageSetDTA.ToArray

        If bFound = False Then
            InitError(EPublishMessages.EDefLanguageNotPublished, catalogTMP.Contract.Code.Value, MethodBase.GetCurrentMethod().Name)
            Return False
        End If

        contractorDTA.DefaultLanguage = GetDTALanguageCode(GGlobal.GDataGDGlobal_definst.GD.DefaultLanguage)

        Dim accessLocations As New List(Of LocationDescriptor)
        ' The locations are assigned to the contractor before bSuccess is tested, so a partial
        ' list is kept when the access-location step fails.
        Dim bSuccess As Boolean = Me.PublishContractor_AccessLocations(MyBase._config.SupportedLanguages, catalogTMP, accessLocations)
        If accessLocations.Count > 0 Then
            contractorDTA.AccessLocations = accessLocations.ToArray
        Else
            contractorDTA.AccessLocations = Nothing
        End If
        If bSuccess = False Then
            Return False
        End If

        Dim currencyList As New List(Of Currency)
        ' The main currency must carry an ISO code. The single currency is used both as the only
        ' supported currency and as the default.
        If GGlobal.GDataGDGlobal_definst.GD.MainCurrency.CodeIso.Value = "" Then
            InitError(EPublishMessages.EMissingCurrencyCodeIso, GGlobal.GDataGDGlobal_definst.GD.MainCurrency.CodeAlpha.Value, MethodBase.GetCurrentMethod().Name)
            Return False
        End If
        currencyList.Add(MCurrency.GetCurrency(GGlobal.GDataGDGlobal_definst.GD.MainCurrency))
        contractorDTA.SupportedCurrencySet = currencyList.ToArray
        contractorDTA.DefaultCurrency = MCurrency.GetCurrency(GGlobal.GDataGDGlobal_definst.GD.MainCurrency)

        ' TODAY_SEASON_PRICE is stored on the working catalog as the default calculation setting,
        ' and also on the contractor as its default rule.
        catalogTMP.DefaultCalculationSetting = New CalculationSetting(CalculationCodeEnum.TODAY_SEASON_PRICE)
        contractorDTA.DefaultCalculationRule = CalculationCodeEnum.TODAY_SEASON_PRICE
        contractorDTA.DefaultCalculationRuleSpecified = True

        Dim chipTypeListDTA As New List(Of ContractorSystemChipType)
        ' An empty chip-type list fails the run. Each enum member is published as its integer
        ' value in text form; for example, a member with value 2 becomes "2".
        Dim supportedChipTypes() As GDevice.GDeclaration.EChipType = GetSupportedChipTypes(Me._pc.Contract_CompanyCode.Value)
        If supportedChipTypes.Length = 0 Then
            InitError(EPublishMessages.ENoPublishableChipType, "", MethodBase.GetCurrentMethod().Name)
            Return False
        End If
        For Each c In supportedChipTypes
            ' Since the empty case has already returned, chipTypeListDTA holds at least one entry
            ' here, and the Nothing branch below is reached only if that check changes.
            chipTypeListDTA.Add(New ContractorSystemChipType(CInt(c).ToString))
        Next
        If chipTypeListDTA.Count > 0 Then
            contractorDTA.SupportedChipTypeSet = chipTypeListDTA.ToArray
        Else
            contractorDTA.SupportedChipTypeSet = Nothing
        End If

        Dim manufacturerNameList As New List(Of String)
        ' The manufacturers are copied from the configuration; when there are none,
        ' SupportedManufacturers is left as Nothing instead of an empty array.
        For Each m In MyBase._config.SupportedManufacturers
            manufacturerNameList.Add(m.ManufacturerCode.Value)
        Next
        If manufacturerNameList.Count > 0 Then
            contractorDTA.SupportedManufacturers = manufacturerNameList.ToArray
        Else
            contractorDTA.SupportedManufacturers = Nothing
        End If

        Dim labelList As New List(Of LocalizedText)
        For Each l As GSupportedLanguage In MyBase._config.SupportedLanguages
            ' A missing company label only raises a warning (subject to the warning mask), so
            ' ContractorName can end up with fewer entries than there are languages, or none at
            ' all.
            If Localization_FindCompanyLabel(Me, catalogTMP.Contract.CompanyCode, l.LanguageCode, ErrorInfo) Then
                labelList.Add(New LocalizedText(GetDTALanguageCode(l.LanguageCode), ErrorInfo))
            Else
                InitWarning(EPublishMessages.ELocalizedLabelNotFound, _pc.Partner_CompanyCode.Value & " " & GGlobal.GDataGDGlobal_definst.GD.MMessage.FindMessage(67, l.LanguageCode), MethodBase.GetCurrentMethod().Name)
            End If
        Next
        contractorDTA.ContractorName = labelList.ToArray

        contractorDTA.Season = New GDTACommon.Season
        contractorDTA.Season.ActualSeasonStartDate = GGlobal.GDataGDGlobal_definst.GD.GDConfig.StartDate.Value
        contractorDTA.Season.ActualSeasonEndDate = GGlobal.GDataGDGlobal_definst.GD.GDConfig.EndDate.Value

        ' The next season starts at midnight on the day after the current season ends. The time
        ' part is dropped by rebuilding the date from year, month and day. For example, an end at
        ' day D 17:00 gives a next start at D+1 00:00 and a next end at D 17:00 one year later.
        Dim tmpDate As Date = contractorDTA.Season.ActualSeasonEndDate.AddDays(1)
        contractorDTA.Season.NextSeasonStartDate = New Date(tmpDate.Year, tmpDate.Month, tmpDate.Day)
        contractorDTA.Season.NextSeasonEndDate = contractorDTA.Season.ActualSeasonEndDate.AddYears(1)

        ' The catalog is built only after the contractor data is complete, and its result becomes
        ' this method's result.
        bSuccess = Me.PublishCatalog(MyBase._config.SupportedLanguages, catalogTMP, catalogDTA)

        Return bSuccess
    End Function
    ''' <summary>
    ''' Chip types come from the supported-chip-type records of the company. Barcode is appended
    ''' only for OPOS publishing when the common configuration enables barcodes, so the list can
    ''' contain Barcode even when no chip records exist.
    ''' </summary>
    Private Function GetSupportedChipTypes(ByVal companyCode As String) As GDevice.GDeclaration.EChipType()
        Dim result As List(Of GDevice.GDeclaration.EChipType) = New List(Of GDevice.GDeclaration.EChipType)(GSDControl.GSupportedChipType.Proxy.GetAll(companyCode))
        If IsOposPublishing() And GGlobal.GSDControlGSDGlobal_definst.GGSDC.CommonConfig.UseBarCode Then
            result.Add(GDevice.GDeclaration.EChipType.Barcode)
        End If
        Return result.ToArray()
    End Function
    ''' <summary>
    ''' Fills accessLocations with the access-control locations of the contract company. If there is
    ''' no access control, or it returns no locations, a single area named after the partner company
    ''' is used instead.
    ''' </summary>
    Private Function PublishContractor_AccessLocations(ByVal LanguageList As List(Of GSupportedLanguage), ByVal catalogTMP As GTmpCatalog, _
                                     ByRef accessLocations As List(Of LocationDescriptor)) As Boolean
        Dim ErrorInfo As String = ""
        Dim locationDTA As LocationDescriptor
        Dim locationCollection As GCollectionLocationView = Nothing
        MLog.Log(GBasicCS.TraceLevel.TRC, "PublishContractor_AccessLocations")
        If MyBase._config.ACType <> GDta.GDeclaration.EControlType.None Then
            If Me.ConnectCurrentAccessControl = False Then
                Return False
            End If
            MLog.Log(GBasicCS.TraceLevel.TRC, "PublishContractor_AccessLocations: CurrentAccessControl.GetDTALocations")
            locationCollection = GAccessControl.CurrentAccessControl.GetDTALocations(Me._pc.Contract_CompanyCode.Value)
        End If

        ' Fallback path. The area id is the company code, and the name is the company name
        ' repeated in every supported language.
        If locationCollection Is Nothing OrElse locationCollection.Count = 0 Then
            locationDTA = New AreaDescriptor
            locationDTA.Id = catalogTMP.Company.Code.Value
            ' The description is set only if a default-language company label is found. That one
            ' label is then copied into every language, not looked up per language.
            If Localization_FindCompanyLabel(Me, catalogTMP.Contract.CompanyCode, GGlobal.GDataGDGlobal_definst.GD.DefaultLanguage, ErrorInfo) Then
                locationDTA.Description = Localization_GetLocalizedTexts(LanguageList, ErrorInfo)
            End If
            locationDTA.Name = Localization_GetLocalizedTexts(LanguageList, catalogTMP.Company.Name.Value)
            accessLocations.Add(locationDTA)
            Return True
        End If

        For Each location As GSDControl.LocationView In locationCollection
            ' Only the type text "Gate" produces a GateDescriptor; any other type, including an
            ' empty one, is published as an area.
            If location.Type = "Gate" Then
                locationDTA = New GateDescriptor
            Else
                locationDTA = New AreaDescriptor
            End If
            locationDTA.Id = location.Id
            locationDTA.Description = Localization_GetLocalizedTexts(LanguageList, location.Description)
            locationDTA.Name = Localization_GetLocalizedTexts(LanguageList, location.Name)
            accessLocations.Add(locationDTA)
        Next
        Return True
    End Function
    ''' <summary>
    ''' Builds the Catalog in a fixed order: id, print masks, ticket media, taxes, attribute types,
    ''' consumer, product, validity and price categories, time periods, products and finally price
    ''' lists. Each section runs only if the previous ones succeeded. An empty section is set to
    ''' Nothing rather than to an empty array.
    ''' </summary>
    Private Function PublishCatalog(ByVal languageList As List(Of GSupportedLanguage), ByVal catalogTMP As GTmpCatalog, ByRef catalogDTA As Catalog) As Boolean
        Dim BeginNbr As Integer
        Dim PageNbr As Integer
        Dim EndNbr As Integer
        Dim bSuccess As Boolean = True
        Dim defaultLanguage As LanguageCodeEnum = GetDTALanguageCode(GGlobal.GDataGDGlobal_definst.GD.DefaultLanguage)

        catalogDTA.SwissTaxCalculationMode = False
        ' The cash desk code is the default CatalogId, and access control can replace it. An empty
        ' id fails the run before any section is built.
        catalogDTA.CatalogId = Me._cashDeskCode

        If MyBase._config.ACType <> GDta.GDeclaration.EControlType.None Then
            MLog.Log(GBasicCS.TraceLevel.TRC, "PublishCatalog: CurrentAccessControl.GetDTACatalogId")
            If Me.ConnectCurrentAccessControl = False Then
                Return False
            End If
            catalogDTA.CatalogId = GAccessControl.CurrentAccessControl.GetDTACatalogId(Me._cashDeskCode)
        End If
        If String.IsNullOrEmpty(catalogDTA.CatalogId) Then
            InitError(EPublishMessages.EDataIsUnknowOrEmpty, "CatalogId", MethodBase.GetCurrentMethod().Name)
            Return False
        End If



        ' Print masks are built only for print-mask publishing (ACOPOS with OPOS format support).
        ' At least one OPOS format count must be non-zero, otherwise ENoPrintingFormat fails the
        ' run.
        If bSuccess And IsPrintMaskPublishing() Then
            MyBase.OnBeforePublishing(catalogTMP.ProducList.Count)
            bSuccess = GGlobal.GDataGDGlobal_definst.GD.CountOPOSFormat(BeginNbr, PageNbr, EndNbr)
            If bSuccess = False Or (BeginNbr = 0 And PageNbr = 0 And EndNbr = 0) Then
                InitError(EPublishMessages.ENoPrintingFormat, "", MethodBase.GetCurrentMethod().Name)
                Return False
            End If

            Dim printMasks As New List(Of PrintMask)
            For Each tmpProduct As GTmpProduct In catalogTMP.ProducList
                MyBase.OnPublishingStep()
                If MPrinting.PublishPrintMask(catalogTMP, tmpProduct, languageList, GGlobal.GDataGDGlobal_definst.GD.DefaultLanguage, printMasks, catalogTMP.PrintingAttributeList) = False Then
                    Return False
                End If
            Next
            catalogDTA.PrintMasks = printMasks.ToArray

            ' MovePrintingAttributes runs after every product's print mask has been built, so the
            ' products are changed only once all masks exist.
            MPrinting.MovePrintingAttributes(catalogTMP.ProducList)
        End If

        Dim ticketMedias As New List(Of TicketMedia)
        ' This assignment replaces any earlier bSuccess. That is harmless here, because every
        ' earlier failure has already returned.
        bSuccess = PublishTicketMedia(catalogTMP, languageList, ticketMedias)
        If ticketMedias.Count > 0 Then
            catalogDTA.TicketMedias = ticketMedias.ToArray
        Else
            catalogDTA.TicketMedias = Nothing
        End If

        If bSuccess Then
            Dim taxList As New List(Of TaxRate)
            bSuccess = Me.PublishTaxList(catalogTMP.TaxList, languageList, taxList)
            If taxList.Count > 0 Then
                catalogDTA.TaxRates = taxList.ToArray
            Else
                catalogDTA.TaxRates = Nothing
            End If
        End If

        If bSuccess Then
            ' PrintingAttribute is registered only when products carry printing attributes.
            ' Boolean, String and PosDecimal are always registered, because the fixed and special
            ' attributes added in PublishProduct_AttributeMap refer to those type ids.
            If catalogTMP.PrintingAttributeList.Count > 0 Then
                AddUniqueItem("PrintingAttribute", catalogTMP.AttributeTypeList)
            End If
            AddUniqueItem(GetAttributeTypeId(GSDControl.GDTAProperty.TypeEnum.Boolean), catalogTMP.AttributeTypeList)
            AddUniqueItem(GetAttributeTypeId(GSDControl.GDTAProperty.TypeEnum.String), catalogTMP.AttributeTypeList)
            AddUniqueItem(GetAttributeTypeId(GSDControl.GDTAProperty.TypeEnum.Decimal), catalogTMP.AttributeTypeList)

            Dim attributeTypeList As New List(Of AttributeType)
            ' Attribute types are published before products, and their ids must match the
            ' AttributeTypeId values the products refer to.
            bSuccess = PublishAttributeTypeList(catalogTMP.MoreInfoList, catalogTMP.AttributeTypeList, defaultLanguage, languageList, attributeTypeList)
            If attributeTypeList.Count > 0 Then
                catalogDTA.AttributeTypes = attributeTypeList.ToArray
            Else
                catalogDTA.AttributeTypes = Nothing
            End If
        End If

        If bSuccess Then
            Dim consumerCategoryList As New List(Of Category)
            bSuccess = PublishConsumerCategoryList(catalogTMP.ConsumerCategoryList, languageList, consumerCategoryList)
            If consumerCategoryList.Count > 0 Then
                catalogDTA.ConsumerCategories = consumerCategoryList.ToArray
            Else
                catalogDTA.ConsumerCategories = Nothing
            End If
        End If

        If bSuccess Then
            Dim productCategoryList As New List(Of Category)
            bSuccess = PublishProductCategoryList(catalogTMP.ProductCategoryList, languageList, productCategoryList)
            If productCategoryList.Count > 0 Then
                catalogDTA.ProductCategories = productCategoryList.ToArray
            Else
                catalogDTA.ProductCategories = Nothing
            End If
        End If

        If bSuccess Then
            Dim validityCategoryList As New List(Of ValidityCategory)
            bSuccess = PublishValidityCategoryList(catalogTMP.ValidityCategoryList, languageList, validityCategoryList)
            If validityCategoryList.Count > 0 Then
                catalogDTA.ValidityCategories = validityCategoryList.ToArray
            Else
                catalogDTA.ValidityCategories = Nothing
            End If
        End If

        If bSuccess Then
            Dim priceCategoryList As New List(Of Category)
            bSuccess = PublishPriceCategoryList(catalogTMP.PriceGroupList, languageList, priceCategoryList)

            If priceCategoryList.Count > 0 Then
                catalogDTA.PriceCategories = priceCategoryList.ToArray
            Else
                catalogDTA.PriceCategories = Nothing
            End If
        End If

        If bSuccess Then
            Dim timePeriodList As New List(Of TimePeriod)
            bSuccess = PublishTimePeriods(catalogTMP, languageList, timePeriodList)
            If timePeriodList.Count > 0 Then
                catalogDTA.TimePeriods = timePeriodList.ToArray
            Else
                catalogDTA.TimePeriods = Nothing
            End If
        End If

        If bSuccess Then
            Dim productList As New List(Of Product)
            Dim productDTA As Product
            ' Each product is created as a TicketProduct or MerchandizeProduct from its object
            ' type and keyed by the product key, then filled by PublishProduct. The first failing
            ' product stops the catalog.
            For Each tmpProduct As GTmpProduct In catalogTMP.ProducList
                productDTA = Nothing
                If tmpProduct.ObjectType = EProductObjectType.TicketProduct Then
                    productDTA = New TicketProduct(tmpProduct.GetKey)
                Else
                    productDTA = New MerchandizeProduct(tmpProduct.GetKey)
                End If

                If Me.PublishProduct(tmpProduct, languageList, GGlobal.GDataGDGlobal_definst.GD.DefaultLanguage, catalogTMP.DefaultCalculationSetting, catalogTMP.PrintingAttributeList, productDTA) = False Then
                    Return False
                End If

                ' A deposit product must be priced in every price group of the catalog. For
                ' example, a deposit with 2 price categories in a catalog with 3 price groups
                ' fails with EDepositNotFoundForAllPriceGroups.
                If tmpProduct.IsDeposit Then
                    If tmpProduct.PriceCategoryList.Count <> catalogTMP.PriceGroupList.Count Then
                        InitError(EPublishMessages.EDepositNotFoundForAllPriceGroups, tmpProduct.GetKey, MethodBase.GetCurrentMethod().Name)
                        Return False
                    End If
                End If
                productList.Add(productDTA)
            Next
            catalogDTA.Products = productList.ToArray
        End If

        If bSuccess Then
            ' _priceLists is filled only during the product loop above, so it can be attached only
            ' after that loop. With no price lists the property is left unset instead of being set
            ' to Nothing.
            If _priceLists.Count > 0 Then
                catalogDTA.PriceLists = _priceLists.ToArray
            End If
        End If

        Return bSuccess
    End Function
    ''' <summary>
    ''' Produces one TaxRate per tax key, with one item per tax period. A key whose tax record is
    ''' not found is skipped without error. A found tax with no periods fails with
    ''' ENoTaxPeriodFound.
    ''' </summary>
    Private Function PublishTaxList(ByVal TaxList As GBasic.GGenericCollection(Of GTmpKey), ByVal languageList As List(Of GSupportedLanguage), _
                                    ByRef TaxRates As List(Of TaxRate)) As Boolean
        Dim tmpTax As New GData.GTax
        Dim bSuccess As Boolean
        Dim tmpTaxDate As New GBasic.GBDate
        Dim tmpTaxRate As New GBasic.GBDouble
        For Each t As GTmpKey In TaxList

            bSuccess = GGlobal.GDataGDGlobal_definst.GD.FindTax(t.GetCompanyCode, t.GetCode, tmpTax)
            If bSuccess Then
                Dim taxRateDTA As New TaxRate(t.GetKey)
                taxRateDTA.Description = Localization_GetLocalizedTexts(languageList, tmpTax.Label.Value)
                Dim taxPeriodListDTA As New List(Of TaxRateItem)
                bSuccess = GGlobal.GDataGDGlobal_definst.GD.FindFirstTaxPeriod(tmpTax.CompanyCode, tmpTax.Code, tmpTaxDate, tmpTaxRate)
                Do While bSuccess
                    ' Rates are stored as percentages and published as fractions. For example, a
                    ' rate of 7.7 becomes 0.077 as a Decimal.
                    Dim taxRateItemDTA As New TaxRateItem(tmpTaxDate.Value, CDec(tmpTaxRate.Value / 100))
                    taxPeriodListDTA.Add(taxRateItemDTA)
                    bSuccess = GGlobal.GDataGDGlobal_definst.GD.FindNextTaxPeriod(tmpTaxDate, tmpTaxRate)
                Loop
                taxRateDTA.TaxRateItems = taxPeriodListDTA.ToArray

                If taxRateDTA.TaxRateItems.Length = 0 Then
                    InitError(EPublishMessages.ENoTaxPeriodFound, t.GetKey, MethodBase.GetCurrentMethod().Name)
                    Return False
                Else
                    TaxRates.Add(taxRateDTA)
                End If
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' Each validity category carries the duration value and unit of its key. No sort order is
    ''' published (SortOrderSpecified is False). Names are added only for the languages whose label
    ''' lookup succeeds.
    ''' </summary>
    Private Function PublishValidityCategoryList(ByVal validityCategoryList As GGenericCollection(Of GTmpKeyValidityCategory), ByVal languageList As List(Of GSupportedLanguage), _
                                        ByRef validityCategories As List(Of ValidityCategory)) As Boolean
        Dim errorInfo As String = String.Empty

        For Each item As GTmpKeyValidityCategory In validityCategoryList
            Dim validityCategoryDTA As ValidityCategory = New ValidityCategory(item.GetKey)
            Dim labels As List(Of LocalizedText) = New List(Of LocalizedText)
            validityCategoryDTA.SortOrder = 0
            validityCategoryDTA.SortOrderSpecified = False

            validityCategoryDTA.ValidityValue = item.Duration.Value
            validityCategoryDTA.ValueUnit = item.Duration.Unit
            For Each l As GSupportedLanguage In languageList
                If Localization_FindValidityCategoryLabel(Me, item, l.LanguageCode, errorInfo) Then
                    labels.Add(New LocalizedText(GetDTALanguageCode(l.LanguageCode), errorInfo))
                End If
            Next
            validityCategoryDTA.Name = labels.ToArray
            validityCategories.Add(validityCategoryDTA)
        Next
        Return True
    End Function

    ''' <summary>
    ''' The sort order comes from the product type, and it is flagged as specified only when
    ''' positive. A failed product-type lookup stops the whole list with False.
    ''' </summary>
    Private Function PublishProductCategoryList(ByVal ProductCategoryList As GGenericCollection(Of GTmpKeyProductCategory), ByVal languageList As List(Of GSupportedLanguage), ByRef ProductCategories As List(Of Category)) As Boolean
        Dim ErrorInfo As String = ""
        For Each prdcat As GTmpKeyProductCategory In ProductCategoryList
            Dim prdtype As GData.GProductType = Nothing
            Dim categoryDTA As New Category(prdcat.GetKey)
            If Me._proxy.GetProductType(prdcat.ProductType, prdtype) = False Then
                Return False
            End If

            Dim labels As New List(Of LocalizedText)
            categoryDTA.SortOrder = prdtype.SortOrder
            categoryDTA.SortOrderSpecified = categoryDTA.SortOrder > 0
            For Each l As GSupportedLanguage In languageList
                If Localization_FindProductCategoryLabel(Me, prdcat.ProductType, l.LanguageCode, ErrorInfo) Then
                    ' When the category carries a validity, its label is appended after a space.
                    ' For example, product type label "X" with validity label "Y" gives "X Y". If
                    ' the validity label is not found, the product-type label is used alone.
                    If Not prdcat.Validity Is Nothing Then
                        Dim validityErrorInfo As String = ""
                        If Localization_FindValidityCategoryLabel(Me, prdcat.Validity, l.LanguageCode, validityErrorInfo) Then
                            ErrorInfo &= " " & validityErrorInfo
                        End If
                    End If
                    labels.Add(New LocalizedText(GetDTALanguageCode(l.LanguageCode), ErrorInfo))
                End If
            Next
            categoryDTA.Name = labels.ToArray
            ProductCategories.Add(categoryDTA)
        Next
        Return True
    End Function
    ''' <summary>
    ''' A consumer category becomes an AgeCategory when its customer type has at least one age
    ''' bound, and a plain Category otherwise. A failed customer-type lookup stops the list with
    ''' False.
    ''' </summary>
    Private Function PublishConsumerCategoryList(ByVal ConsumerCategoryList As GGenericCollection(Of GTmpKey), ByVal languageList As List(Of GSupportedLanguage), _
                                                ByRef ConsumerCategories As List(Of Category)) As Boolean
        Dim ErrorInfo As String = ""
        For Each cusCat As GTmpKey In ConsumerCategoryList
            Dim cusType As GData.GCustomerType = Nothing
            If Me._proxy.GetCustomerType(cusCat, cusType) = False Then
                Return False
            End If
            Dim categoryDTA As Category
            ' -1 marks a missing bound. A missing minimum defaults to 0 and a missing maximum to
            ' 144. For example, AgeMin 6 with AgeMax -1 gives AgeCategory(key, 6, 144).
            If cusType.AgeMin <> -1 Or cusType.AgeMax <> -1 Then
                Dim agemax As Integer = 144
                Dim agemin As Integer = 0
                If cusType.AgeMin <> -1 Then
                    agemin = cusType.AgeMin
                End If
                If cusType.AgeMax <> -1 Then
                    agemax = cusType.AgeMax
                End If
                categoryDTA = New AgeCategory(cusCat.GetKey, agemin, agemax)
            Else
                categoryDTA = New Category(cusCat.GetKey)
            End If
            Dim labels As New List(Of LocalizedText)
            categoryDTA.SortOrder = cusType.SortOrder
            categoryDTA.SortOrderSpecified = categoryDTA.SortOrder > 0
            For Each l As GSupportedLanguage In languageList
                If Localization_FindConsumerCategoryLabel(Me, cusCat, l.LanguageCode, ErrorInfo) Then
                    labels.Add(New LocalizedText(GetDTALanguageCode(l.LanguageCode), ErrorInfo))
                End If
            Next
            categoryDTA.Name = labels.ToArray
            ConsumerCategories.Add(categoryDTA)
        Next
        Return True
    End Function

    ''' <summary>
    ''' Price categories come straight from the collected price groups. Their sort order is flagged
    ''' as specified only when positive, and labels are added only where a lookup succeeds.
    ''' </summary>
    Private Function PublishPriceCategoryList(ByVal PriceCategoryList As GGenericCollection(Of GTmpPriceGroup), ByVal languageList As List(Of GSupportedLanguage), _
                                            ByRef PriceCategories As List(Of Category)) As Boolean
        Dim ErrorInfo As String = ""
        For Each pgrp As GTmpPriceGroup In PriceCategoryList
            Dim categoryDTA As New Category(pgrp.GetKey)

            Dim labels As New List(Of LocalizedText)
            categoryDTA.SortOrder = pgrp.SortOrder
            categoryDTA.SortOrderSpecified = categoryDTA.SortOrder > 0
            For Each l As GSupportedLanguage In languageList
                If Localization_FindPriceCategoryLabel(Me, pgrp, l.LanguageCode, ErrorInfo) Then
                    labels.Add(New LocalizedText(GetDTALanguageCode(l.LanguageCode), ErrorInfo))
                End If
            Next
            categoryDTA.Name = labels.ToArray
            PriceCategories.Add(categoryDTA)
        Next
        Return True
    End Function
    ''' <summary>
    ''' Publishes two groups of attribute types. The first group is one per more-info, typed by its
    ''' MIType. The second is one per registered type id from the AttributeTypeList (PosInt,
    ''' PosDecimal, Boolean, String, PrintingAttribute, or others).
    ''' </summary>
    Private Function PublishAttributeTypeList(ByVal MoreInfoList As GGenericCollection(Of GTmpMoreInfo), ByVal AttributeTypeList As GGenericCollection(Of String), _
                                              ByVal defaultLanguage As LanguageCodeEnum, ByVal languageList As List(Of GSupportedLanguage), ByRef AttributeTypes As List(Of AttributeType)) As Boolean
        Dim errorInfo As String = ""
        Dim labels As New List(Of LocalizedText)
        Dim attributeTypeDTA As AttributeType
        For Each item As GTmpMoreInfo In MoreInfoList
            ' The more-info type chooses the DTA attribute type. Unhandled types such as Image
            ' produce a warning and are skipped, so they never appear as attribute types.
            Select Case item.MIType
                Case GData.GDeclaration.EMoreInfoType.InfoList
                    attributeTypeDTA = New EnumAttributeType()
                    Dim enumr As EnumAttributeType = CType(attributeTypeDTA, EnumAttributeType)
                    Dim itemItem As EnumAttributeItem
                    Dim items As New List(Of EnumAttributeItem)
                    Dim content As New List(Of GData.GInfoListItem)
                    ' For an info list, each list item becomes an enum value whose code is the
                    ' value and whose labels are looked up per language. If the list itself cannot
                    ' be read, the run fails.
                    If GGlobal.GDataGDGlobal_definst.GD.FindInfoListItems(item.InfoList_CompanyCode, item.InfoListCode, content) = False Then
                        GBasicGBGlobal_definst.GB.Error.InitWithString("FindInfoListItems failed", GBasic.GDeclaration.EErrorLevel.ERR_ERROR, Me.GetType.Name, "PublishAttributeTypeList", item.GetKey(), "", 0, "")
                        Return False
                    End If

                    For Each i In content
                        itemItem = New EnumAttributeItem()
                        itemItem.Value = New StringAttributeValue(i.Code.Value)
                        labels = New List(Of LocalizedText)
                        For Each l In languageList
                            If Localization_FindInfoListItemLabel(Me, i, l.LanguageCode, errorInfo) Then
                                labels.Add(New LocalizedText(GetDTALanguageCode(l.LanguageCode), errorInfo))
                            End If
                        Next
                        itemItem.Name = labels.ToArray
                        items.Add(itemItem)
                    Next
                    enumr.EnumAttributeItems = items.ToArray
                    enumr = Nothing
                Case GData.GDeclaration.EMoreInfoType.Alphanumerical
                    attributeTypeDTA = New StringAttributeType()
                    CType(attributeTypeDTA, StringAttributeType).RegularExpression = item.RegExp.Value
                Case GData.GDeclaration.EMoreInfoType.Boolean
                    attributeTypeDTA = New BooleanAttributeType()
                Case GData.GDeclaration.EMoreInfoType.Date
                    attributeTypeDTA = New DateAttributeType()
                Case GData.GDeclaration.EMoreInfoType.DateTime
                    attributeTypeDTA = New DateTimeAttributeType()
                Case GData.GDeclaration.EMoreInfoType.Long
                    attributeTypeDTA = New LongAttributeType()
                    Dim longA As LongAttributeType = DirectCast(attributeTypeDTA, LongAttributeType)
                    ' Each Specified flag takes GetValue's Boolean result, so a minimum or maximum
                    ' is published only when GetValue reports success for the stored text.
                    longA.MaxIncludedSpecified = GData.GMoreInfo.GetValue(item.MaxValue.Value, longA.MaxIncluded)
                    longA.MinIncludedSpecified = GData.GMoreInfo.GetValue(item.MinValue.Value, longA.MinIncluded)
                    longA = Nothing
                Case GData.GDeclaration.EMoreInfoType.Unsignedlong
                    attributeTypeDTA = New UnsignedLongAttributeType()
                    Dim ulongA As UnsignedLongAttributeType = DirectCast(attributeTypeDTA, UnsignedLongAttributeType)
                    ulongA.MaxIncludedSpecified = GData.GMoreInfo.GetValue(item.MaxValue.Value, ulongA.MaxIncluded)
                    ulongA.MinIncludedSpecified = GData.GMoreInfo.GetValue(item.MinValue.Value, ulongA.MinIncluded)
                    ulongA = Nothing
                Case GData.GDeclaration.EMoreInfoType.[Integer]
                    attributeTypeDTA = New IntAttributeType()
                    Dim intA As IntAttributeType = DirectCast(attributeTypeDTA, IntAttributeType)
                    intA.MaxIncludedSpecified = GData.GMoreInfo.GetValue(item.MaxValue.Value, intA.MaxIncluded)
                    intA.MinIncludedSpecified = GData.GMoreInfo.GetValue(item.MinValue.Value, intA.MinIncluded)
                    intA = Nothing
                Case Else
                    InitWarning(EPublishMessages.EMoreInfoTypeNotManaged, item.GetKey, MethodBase.GetCurrentMethod().Name)
                    Continue For
            End Select

            attributeTypeDTA.Id = item.GetKey()
            labels = New List(Of LocalizedText)
            For Each l In languageList
                If Localization_FindMoreInfoLabel(Me, item, l.LanguageCode, errorInfo) Then
                    labels.Add(New LocalizedText(GetDTALanguageCode(l.LanguageCode), errorInfo))
                End If
            Next
            attributeTypeDTA.Name = labels.ToArray
            AttributeTypes.Add(attributeTypeDTA)
        Next
        ' The ids registered in AttributeTypeList must match the strings from GetAttributeTypeId
        ' for the typed cases to apply. PosInt and PosDecimal get a minimum of 0 and no maximum.
        For Each attributeId As String In AttributeTypeList
            Select Case attributeId
                Case GetAttributeTypeId(GSDControl.GDTAProperty.TypeEnum.Integer)
                    attributeTypeDTA = New IntAttributeType()
                    Dim intA As IntAttributeType = CType(attributeTypeDTA, IntAttributeType)
                    intA.MinIncluded = 0
                    intA.MinIncludedSpecified = True
                    intA.MaxIncludedSpecified = False
                    intA.Description = Localization_GetLocalizedTexts(languageList, "A simple positive integer")
                Case GetAttributeTypeId(GSDControl.GDTAProperty.TypeEnum.Decimal)
                    attributeTypeDTA = New DecimalAttributeType()
                    Dim decimalA As DecimalAttributeType = CType(attributeTypeDTA, DecimalAttributeType)
                    decimalA.MinIncluded = 0D
                    decimalA.MinIncludedSpecified = True
                    decimalA.MaxIncludedSpecified = False
                    decimalA.Description = Localization_GetLocalizedTexts(languageList, "A simple positive decimal")
                Case GetAttributeTypeId(GSDControl.GDTAProperty.TypeEnum.Boolean)
                    attributeTypeDTA = New BooleanAttributeType()
                    attributeTypeDTA.Description = Localization_GetLocalizedTexts(languageList, "A simple boolean")
                Case GetAttributeTypeId(GSDControl.GDTAProperty.TypeEnum.String)
                    attributeTypeDTA = New StringAttributeType()
                    attributeTypeDTA.Description = Localization_GetLocalizedTexts(languageList, "A simple string")
                Case "PrintingAttribute"
                    attributeTypeDTA = New StringAttributeType()
                    attributeTypeDTA.Description = Localization_GetLocalizedTexts(languageList, "A string for printing attributes")
                ' Any id not matched above, for example a custom one, is published as a plain
                ' string type without a description.
                Case Else
                    attributeTypeDTA = New StringAttributeType()
            End Select
            attributeTypeDTA.Id = attributeId
            ' The id itself, repeated in every language, serves as the name of these generic
            ' types.
            attributeTypeDTA.Name = Localization_GetLocalizedTexts(languageList, attributeId)
            AttributeTypes.Add(attributeTypeDTA)
        Next
        Return True
    End Function

    ''' <summary>
    ''' Fills a product from its ticket/price-group pairs. Each pair adds one calculation setting,
    ''' one price map (plus a shared price list) and its attribute entries, and the first failure
    ''' stops the product. The product-level fields, the category references, the name and the
    ''' type-specific fields are set afterwards.
    ''' </summary>
    Private Function PublishProduct(ByVal productTMP As GTmpProduct,
                                     ByVal languageList As List(Of GSupportedLanguage),
                                     ByVal defaultLanguage As GData.GDeclaration.EListLanguage,
                                     ByVal defaultCalculationSetting As CalculationSetting,
                                     ByVal PrintingAttributeList As GGenericCollection(Of String),
                                     ByRef productDTA As Product) As Boolean
        Dim ErrorInfo As String = ""
        MLog.LogTitle("Publish product " & productTMP.GetKey)
        Dim calculationSettings As New List(Of CalculationSetting)
        Dim priceMaps As New List(Of PriceMap)
        Dim attributeMapItems As New List(Of AttributeMapItem)

        For Each ticketPriceGroupTMP As GTmpTicketPriceGroup In productTMP.TicketPriceGroupList
            If Me.PublishProduct_CalculationSettings(ticketPriceGroupTMP, defaultCalculationSetting, calculationSettings) = False Then
                Return False
            End If
            If Me.PublishProduct_PriceMap(ticketPriceGroupTMP, languageList, priceMaps) = False Then
                Return False
            End If
            If Me.PublishProduct_AttributeMap(ticketPriceGroupTMP, languageList, PrintingAttributeList, productTMP, attributeMapItems) = False Then
                Return False
            End If
        Next

        productDTA.CalculationSettings = calculationSettings.ToArray
        productDTA.PriceMaps = priceMaps.ToArray
        ' Attributes are set only when at least one entry exists. Otherwise the property keeps its
        ' default.
        If attributeMapItems.Count > 0 Then
            productDTA.Attributes = attributeMapItems.ToArray
        End If

        ' Nature is KEYCARD_DEPOSIT for deposits and OTHER otherwise, but it is flagged as
        ' specified only for deposits, so OTHER is effectively not published.
        productDTA.Nature = IIf(productTMP.IsDeposit, ProductNatureEnum.KEYCARD_DEPOSIT, ProductNatureEnum.OTHER)
        productDTA.NatureSpecified = productTMP.IsDeposit

        productDTA.AutomaticReceipt = productTMP.AutomaticReceipt
        productDTA.IsAdditionalProductOnly = productTMP.IsAdditionalProductOnly
        productDTA.SortOrder = productTMP.SortOrder
        productDTA.SortOrderSpecified = productTMP.SortOrderSpecified


        Dim consumerCategories As New List(Of String)
        For Each consumerCategory As GTmpKey In productTMP.ConsumerCategoryList
            consumerCategories.Add(consumerCategory.GetKey)
        Next
        Dim priceCategories As New List(Of String)
        For Each priceCategory As GTmpKey In productTMP.PriceCategoryList
            priceCategories.Add(priceCategory.GetKey)
        Next
        productDTA.ConsumerCategoryIds = consumerCategories.ToArray
        productDTA.PriceCategoryIds = priceCategories.ToArray
        productDTA.ProductCategoryId = productTMP.ProductCategory.GetKey
        productDTA.TaxRateId = productTMP.Tax.GetKey

        Dim labels As New List(Of LocalizedText)
        For Each l As GSupportedLanguage In languageList
            ' The product name comes from the ticket of the first ticket/price-group pair in the
            ' 1-based collection, even when later pairs use other tickets of the same product.
            If Localization_FindProductLabel(Me, productTMP.TicketPriceGroupList(1).Ticket, l.LanguageCode, ErrorInfo) Then
                labels.Add(New LocalizedText(GetDTALanguageCode(l.LanguageCode), ErrorInfo))
            End If
        Next
        productDTA.Name = labels.ToArray
        ' For merchandise, additional products are built from the linked tickets of every pair,
        ' and the issue validity period is taken from the calendar key stored on the product
        ' during preparation.
        If TypeOf (productDTA) Is MerchandizeProduct Then
            Dim productMerch As MerchandizeProduct = CType(productDTA, MerchandizeProduct)
            Dim mIAPIs As New List(Of AdditionalProductItemMapItem)
            For Each ticketPriceGroupTMP As GTmpTicketPriceGroup In productTMP.TicketPriceGroupList
                If Me.PublishProduct_AdditionalProductItems(ticketPriceGroupTMP, mIAPIs) = False Then
                    Return False
                End If
            Next
            If mIAPIs.Count > 0 Then
                productMerch.AdditionalProductItems = mIAPIs.ToArray
            End If

            productMerch.IssueValidityPeriodId = productTMP.ValidityCalendarId
            productMerch = Nothing
        End If

        If TypeOf (productDTA) Is TicketProduct Then
            Dim productTick As TicketProduct = CType(productDTA, TicketProduct)

            ' The KEYCARD default medium is set only for OPOS publishing of an ACOPOS contract.
            If IsOposPublishing() AndAlso _pc.PublishType = GDta.GDeclaration.EPublishType.EPT_ACOPOS Then
                productTick.DefaultTicketMediaId = "KEYCARD"
            End If

            productTick.ContactRequired = productTMP.IsContactRequired
            productTick.PhotoRequired = productTMP.IsPhotoRequired
            ' Depot is possible only when both the product and the partner contract allow it.
            productTick.DepotPossible = (productTMP.IsDepotAllowed And _pc.DepotAllowed.Value)
            productTick.Coding = productTMP.IsControlled
            productTick.Printing = productTMP.IsPrintable

            productTick.ValidityCategoryId = productTMP.ValidityCategory.GetKey
            productTick.PredatingPossible = True

            Dim printMasks As New List(Of PrintMaskMapItem)
            ' Print masks are collected from every pair. The result of PublishProduct_PrintMaskMap
            ' is not checked, because it is a Sub that only appends.
            For Each ticketPriceGroupTMP As GTmpTicketPriceGroup In productTMP.TicketPriceGroupList
                PublishProduct_PrintMaskMap(ticketPriceGroupTMP, printMasks)
            Next
            If printMasks.Count > 0 Then
                productTick.PrintMaskMap = printMasks.ToArray
            End If

            productTick = Nothing
        End If
        Return True
    End Function

    ''' <summary>
    ''' Adds one calculation setting per consumer category and price category. The rule comes from
    ''' MCurrency for the ticket, and it is always flagged as specified.
    ''' </summary>
    Private Function PublishProduct_CalculationSettings(ByVal tpg As GTmpTicketPriceGroup, _
                                                        ByVal defaultCalculationSetting As CalculationSetting, _
                                                        ByRef CalculationSettings As List(Of CalculationSetting)) As Boolean
        Dim calculationSettingDTA As New CalculationSetting()
        MLog.Log(GBasicCS.TraceLevel.TRC, "PublishProduct_CalculationSettings")
        calculationSettingDTA.ConsumerCategoryId = tpg.Ticket.GetConsumerCategoryKey.GetKey
        calculationSettingDTA.PriceCategoryId = tpg.PriceGroup.GetKey
        calculationSettingDTA.CalculationRule = MCurrency.GetCalculationRule(tpg.Ticket)
        calculationSettingDTA.CalculationRuleSpecified = True

        CalculationSettings.Add(calculationSettingDTA)

        Return True
    End Function

    ''' <summary>
    ''' Publishes each distinct price period as a TimeRange, then each publishable validity calendar
    ''' period. Both share the timePeriodList key set, so a key seen as a price period is not added
    ''' again as a validity period.
    ''' </summary>
    Private Function PublishTimePeriods(ByVal CatalogTMP As GTmpCatalog, ByVal languageList As List(Of GSupportedLanguage), ByRef TimePeriods As List(Of TimePeriod)) As Boolean
        Dim timePeriodList As New GBasic.GGenericCollection(Of String)
        For Each tpg As GTmpTicketPriceGroup In CatalogTMP.TicketPriceGroupList
            For Each pp As KeyValuePair(Of Date, MPricing.GPricePeriod) In tpg.PricePeriodList
                Dim pricePeriod As MPricing.GPricePeriod = pp.Value
                If timePeriodList.ExistItem(pricePeriod.GetKey) = False Then
                    timePeriodList.Add(pricePeriod.ToString, pricePeriod.GetKey, Nothing, Nothing)
                    ' A price period that starts and ends on the same day must span at least 20
                    ' hours. For example, 08:00 to 17:00 gives 9 and fails with EPeriodTooShort,
                    ' while 00:00 to 23:59 gives 23 and passes.
                    If pricePeriod.EndDate.IsDayEgalTo(pricePeriod.StartDate) Then
                        If pricePeriod.EndDate.Value.Hour - pricePeriod.StartDate.Value.Hour < 20 Then
                            InitError(EPublishMessages.EPeriodTooShort, pricePeriod.StartDate.DateFormatString(), MethodBase.GetCurrentMethod().Name)
                            Return False
                        End If
                    End If

                    Dim timeRangeDTA As New TimeRange()
                    timeRangeDTA.Id = pricePeriod.GetKey
                    timeRangeDTA.Start = pricePeriod.StartDate.Value
                    timeRangeDTA.End = pricePeriod.EndDate.Value
                    timeRangeDTA.Name = Localization_GetLocalizedTexts(languageList, "TimeRange " & pricePeriod.GetKey)
                    TimePeriods.Add(timeRangeDTA)
                End If
            Next
        Next

        ' Validity periods that PrepareValidityPeriod could not express are stored with
        ' Publishable False and are skipped here. Each published one is renamed to its calendar
        ' key so products can refer to it by that id.
        For Each item As GTmpTimePeriod In CatalogTMP.ValidityPeriodList
            If item.Publishable AndAlso timePeriodList.ExistItem(item.GetKey) = False Then
                timePeriodList.Add(item.Period.Id, item.GetKey, Nothing, Nothing)
                item.Period.Id = item.GetKey
                item.Period.Name = Localization_GetLocalizedTexts(languageList, "Issuing period " & item.GetKey)
                TimePeriods.Add(item.Period)
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Builds one PRE_SALES price map for the pair and a matching price list with one item per
    ''' price period, at quantity 1 and priority 1, in the main currency. The list is stored in
    ''' _priceLists and referenced from the map by id.
    ''' </summary>
    Private Function PublishProduct_PriceMap(ByVal tpg As GTmpTicketPriceGroup, ByVal languageList As List(Of GSupportedLanguage), _
                                             ByRef PriceMaps As List(Of PriceMap)) As Boolean

        Dim priceMapDTA As New PriceMap

        ' Simplification : PriceMap base on ConsumerCategory * PriceCategory origin
        ' Ticket Price List base on PricePeriod
        priceMapDTA.ConsumerCategoryId = tpg.Ticket.GetConsumerCategoryKey().GetKey()
        priceMapDTA.PriceCategoryId = tpg.PriceGroup.GetKey()
        priceMapDTA.Mode = CalculationModeEnum.PRE_SALES

        MLog.Log(GBasicCS.TraceLevel.TRC, "PublishProduct_PriceMap")

        Dim pricelistItems As New List(Of PriceListItem)
        For Each pp As KeyValuePair(Of Date, MPricing.GPricePeriod) In tpg.PricePeriodList
            Dim ticketPriceListItem As New PriceListItem
            ticketPriceListItem.TimePeriodId = pp.Value.GetKey
            ticketPriceListItem.Quantity = 1
            ticketPriceListItem.QuantitySpecified = True
            ticketPriceListItem.Priority = 1
            ticketPriceListItem.UnitPrice = New [Money]() With { _
             .Amount = CDec(pp.Value.Price.Value), _
             .CurrencyCode = MCurrency.GetCurrency(GGlobal.GDataGDGlobal_definst.GD.MainCurrency).CurrencyCode _
            }

            pricelistItems.Add(ticketPriceListItem)
        Next

        Dim priceListDTA As PriceList
        Dim priceListIDs As New List(Of String)
        priceListDTA = New PriceList()
        With priceListDTA
            ' The price list id is the pair key plus "_Price". The same text is used as the name
            ' in every language. The list is valid over the configured season start and end dates.
            .Id = tpg.GetKey & "_Price"
            .IsTemplate = False
            Dim labels As New List(Of LocalizedText)
            For Each l As GSupportedLanguage In languageList
                labels.Add(New LocalizedText(GetDTALanguageCode(l.LanguageCode), tpg.GetKey & "_Price"))
            Next
            .Name = labels.ToArray
            .Type = PriceTypeEnum.PRICE
            .ValidityEndDate = GGlobal.GDataGDGlobal_definst.GD.GDConfig.EndDate.Value
            .ValidityEndDateSpecified = True
            .ValidityStartDate = GGlobal.GDataGDGlobal_definst.GD.GDConfig.StartDate.Value
            .ValidityStartDateSpecified = True
            .PriceListItem = pricelistItems.ToArray

        End With
        priceListIDs.Add(priceListDTA.Id)
        ' Price lists are kept on the publisher rather than returned, because PublishCatalog
        ' attaches them to the catalog only after all products are done.
        _priceLists.Add(priceListDTA)

        priceMapDTA.PriceListId = priceListIDs.ToArray

        PriceMaps.Add(priceMapDTA)
        Return True
    End Function

    ''' <summary>
    ''' Adds attribute entries keyed by the pair's consumer category and price group. In order, it
    ''' adds print attributes, variable more-infos, fixed more-infos, access-control permission
    ''' properties, and then the PaperTicket/NoCoding, IsDeposit and PRULE markers as the flags
    ''' require.
    ''' </summary>
    Private Function PublishProduct_AttributeMap(ByVal tpg As GTmpTicketPriceGroup,
                                                 ByVal languageList As List(Of GSupportedLanguage),
                                                 ByVal PrintingAttributeList As GGenericCollection(Of String),
                                                 ByVal productTMP As GTmpProduct,
                                                 ByRef Attributes As List(Of AttributeMapItem)) As Boolean
        MLog.Log(GBasicCS.TraceLevel.TRC, "PublishProduct_AttributeMap")
        ' Print attributes use the shared PrintingAttribute type. Their value comes from MPrinting
        ' for this pair, and the attribute id is used as both key and name.
        For Each AttributeId As String In tpg.PrintAttributes
            Dim key As New AttributeMapItemKey(tpg.Ticket.GetConsumerCategoryKey().GetKey(), tpg.PriceGroup.GetKey())
            Dim value As New AttributeMapItemValue()
            value.Attribute = New GDTACommon.Attribute
            With value.Attribute
                .AttributeTypeId = "PrintingAttribute"
                .Category = GDTACommon.AttributeCategoryEnum.Any
                .Name = Localization_GetLocalizedTexts(languageList, AttributeId)
                .IsVariable = False
                .Value = MPrinting.GetAttributeValue(AttributeId, tpg)
                .Key = AttributeId
            End With
            Attributes.Add(New AttributeMapItem(key, value))
        Next

        For Each mi As GTmpMoreInfo In tpg.MoreInfoList
            Dim key As New AttributeMapItemKey(tpg.Ticket.GetConsumerCategoryKey().GetKey(), tpg.PriceGroup.GetKey())
            Dim value As AttributeMapItemValue = CreateAttributeValue(mi)
            ' Image more-infos are dropped from the attributes; the photo requirement is published
            ' separately through IsPhotoRequired.
            If mi.MIType <> GData.GDeclaration.EMoreInfoType.Image Then
                Attributes.Add(New AttributeMapItem(key, value))
            End If
        Next

        For Each fi As GTmpMoreInfo In tpg.FixedMoreInfoList
            Dim key As New AttributeMapItemKey(tpg.Ticket.GetConsumerCategoryKey().GetKey(), tpg.PriceGroup.GetKey())
            Dim value As AttributeMapItemValue = CreateFixedAttributeValue(fi, languageList)
            ' A fixed more-info with an unsupported type makes CreateFixedAttributeValue return
            ' Nothing, and that fails the whole product.
            If value Is Nothing Then
                Return False
            End If
            Attributes.Add(New AttributeMapItem(key, value))
        Next

        ' Permission values arrive as text and are converted to the declared type. A value such as
        ' "abc" for an Integer property makes CInt throw, and that exception ends up in Publish's
        ' Catch and fails the run.
        For Each pty As GDTAProperty In tpg.PermissionProperties
            Dim key As New AttributeMapItemKey(tpg.Ticket.GetConsumerCategoryKey().GetKey(), tpg.PriceGroup.GetKey())
            Dim value As New AttributeMapItemValue()
            value.Attribute = New GDTACommon.Attribute
            With value.Attribute
                Select Case pty.Type
                    Case GDTAProperty.TypeEnum.String
                        .Value = New GDTACommon.StringAttributeValue(pty.Value)
                    Case GDTAProperty.TypeEnum.Integer
                        .Value = New GDTACommon.IntAttributeValue(CInt(pty.Value))
                    Case GDTAProperty.TypeEnum.Decimal
                        .Value = New GDTACommon.DecimalAttributeValue(CDec(pty.Value))
                    Case GDTAProperty.TypeEnum.Boolean
                        .Value = New GDTACommon.BooleanAttributeValue(CBool(pty.Value))
                    Case Else
                        InitError("Unexpected AttributeType", pty.Type.ToString, MethodBase.GetCurrentMethod().Name)
                        Return False
                End Select
                .AttributeTypeId = GetAttributeTypeId(pty.Type)
                .Category = GetAttributeCategory(pty)
                .Name = Localization_GetLocalizedTexts(languageList, pty.Key)
                .IsVariable = False
                .Key = pty.Key
            End With
            Attributes.Add(New AttributeMapItem(key, value))
        Next

        ' Paper tickets carry two fixed string markers, "PaperTicket" and "NoCoding", each using
        ' the same text as key, name and value.
        If productTMP.IsPaperTicket Then
            Dim key As New AttributeMapItemKey(tpg.Ticket.GetConsumerCategoryKey().GetKey(), tpg.PriceGroup.GetKey())
            Dim value1 As New AttributeMapItemValue()
            value1.Attribute = New GDTACommon.Attribute
            With value1.Attribute
                .AttributeTypeId = GetAttributeTypeId(GSDControl.GDTAProperty.TypeEnum.String)
                .Category = GDTACommon.AttributeCategoryEnum.Any
                .Name = Localization_GetLocalizedTexts(languageList, "PaperTicket")
                .IsVariable = False
                .Value = New GDTACommon.StringAttributeValue("PaperTicket")
                .Key = "PaperTicket"
            End With
            Attributes.Add(New AttributeMapItem(key, value1))

            value1 = New AttributeMapItemValue()
            value1.Attribute = New GDTACommon.Attribute
            With value1.Attribute
                .AttributeTypeId = GetAttributeTypeId(GSDControl.GDTAProperty.TypeEnum.String)
                .Category = GDTACommon.AttributeCategoryEnum.Any
                .Name = Localization_GetLocalizedTexts(languageList, "NoCoding")
                .IsVariable = False
                .Value = New GDTACommon.StringAttributeValue("NoCoding")
                .Key = "NoCoding"
            End With
            Attributes.Add(New AttributeMapItem(key, value1))
        End If

        If productTMP.IsDeposit Then
            Dim key As New AttributeMapItemKey(tpg.Ticket.GetConsumerCategoryKey().GetKey(), tpg.PriceGroup.GetKey())
            Dim value1 As New AttributeMapItemValue
            value1.Attribute = New GDTACommon.Attribute
            With value1.Attribute
                .AttributeTypeId = GetAttributeTypeId(GSDControl.GDTAProperty.TypeEnum.Boolean)
                .Category = GDTACommon.AttributeCategoryEnum.Any
                .Name = Localization_GetLocalizedTexts(languageList, "IsDeposit")
                .IsVariable = False
                .Value = New GDTACommon.BooleanAttributeValue(True)
                .Key = "IsDeposit"
            End With
            Attributes.Add(New AttributeMapItem(key, value1))
        End If

        ' Only non-OPOS publishing adds PRULE, a variable string attribute with an empty starting
        ' value.
        If Not IsOposPublishing() Then
            Dim key As New AttributeMapItemKey(tpg.Ticket.GetConsumerCategoryKey().GetKey(), tpg.PriceGroup.GetKey())
            Dim value1 As New AttributeMapItemValue()
            value1.Attribute = New GDTACommon.Attribute
            With value1.Attribute
                .AttributeTypeId = GetAttributeTypeId(GSDControl.GDTAProperty.TypeEnum.String)
                .Category = GDTACommon.AttributeCategoryEnum.Any
                .Name = Localization_GetLocalizedTexts(languageList, "PRULE")
                .IsVariable = True
                .Value = New GDTACommon.StringAttributeValue("")
                .Key = "PRULE"
            End With
            Attributes.Add(New AttributeMapItem(key, value1))
        End If

        Return True
    End Function
    ''' <summary>
    ''' A variable attribute whose type id and key are both the more-info key, so it refers to the
    ''' attribute type published for that more-info. The sort order is flagged only when positive.
    ''' </summary>
    Private Shared Function CreateAttributeValue(ByVal mi As GTmpMoreInfo) As AttributeMapItemValue
        Dim value As New AttributeMapItemValue() With { _
         .Attribute = New GDTACommon.Attribute() _
        }
        With value.Attribute
            .AttributeTypeId = mi.GetKey
            .Category = GDTACommon.AttributeCategoryEnum.Any
            .IsVariable = True
            .Key = mi.GetKey
            .SortOrder = mi.SortOrder
            .SortOrderSpecified = mi.SortOrder > 0
        End With
        Return value
    End Function
    ''' <summary>
    ''' Builds a fixed attribute keyed and named by the more-info label. Only Boolean more-infos are
    ''' supported; any other type raises an error and returns Nothing.
    ''' </summary>
    Private Function CreateFixedAttributeValue(ByVal mi As GTmpMoreInfo, ByVal languageList As List(Of GSupportedLanguage)) As AttributeMapItemValue
        Dim value As New AttributeMapItemValue()
        value.Attribute = New GDTACommon.Attribute()
        With value.Attribute
            .Category = GDTACommon.AttributeCategoryEnum.Any
            .IsVariable = False
            .Key = mi.Label.Value
            .Name = Localization_GetLocalizedTexts(languageList, mi.Label.Value)
            .SortOrderSpecified = False

            Select Case mi.MIType
                Case GData.GDeclaration.EMoreInfoType.Boolean
                    .AttributeTypeId = GetAttributeTypeId(GSDControl.GDTAProperty.TypeEnum.Boolean)
                    ' Only the default value "1" gives True; any other text, including "true",
                    ' gives False.
                    .Value = New GDTACommon.BooleanAttributeValue(mi.DefaultValue.Value = "1")
                Case Else
                    InitError("Unexpected Fixed AttributeType", mi.MIType.ToString(), MethodBase.GetCurrentMethod().Name)
                    Return Nothing
            End Select
        End With
        Return value
    End Function
    ''' <summary>
    ''' Only CategoryEnum.Any maps to Any; every other control category is published as Permission.
    ''' </summary>
    Private Function GetAttributeCategory(ByVal ControlProperty As GDTAProperty) As GDTACommon.AttributeCategoryEnum
        Select Case ControlProperty.Category
            Case GDTAProperty.CategoryEnum.Any
                Return GDTACommon.AttributeCategoryEnum.Any
            Case Else
                Return GDTACommon.AttributeCategoryEnum.Permission
        End Select
    End Function
    ''' <summary>
    ''' These ids are the link between the registered attribute types and the attribute entries, so
    ''' changing one string requires no other change but breaks no lookup only if both sides keep
    ''' using this method. An unknown type raises an error and returns an empty id.
    ''' </summary>
    Private Function GetAttributeTypeId(ByVal type As GDTAProperty.TypeEnum) As String
        Select Case type
            Case GDTAProperty.TypeEnum.String
                Return "String"
            Case GDTAProperty.TypeEnum.Integer
                Return "PosInt"
            Case GDTAProperty.TypeEnum.Decimal
                Return "PosDecimal"
            Case GDTAProperty.TypeEnum.Boolean
                Return "Boolean"
            Case Else
                InitError("Unexpected attributeType", type.ToString(), MethodBase.GetCurrentMethod().Name)
                Return ""
        End Select

    End Function
    ''' <summary>
    ''' Groups the pair's linked tickets by linked product. The first linked ticket of a product
    ''' creates the item and its map entry; every linked ticket, the first included, appends its
    ''' consumer category to that item.
    ''' </summary>
    Private Function PublishProduct_AdditionalProductItems(ByVal tpg As GTmpTicketPriceGroup, ByRef AdditionalProductItems As List(Of AdditionalProductItemMapItem)) As Boolean

        Dim items As New GGenericCollection(Of AdditionalProductItemMapItemValue)
        MLog.Log(GBasicCS.TraceLevel.TRC, "PublishProduct_AdditionalProductItems")
        For Each lpg As GTmpLinkedTicket In tpg.LinkedTicketList
            ' The lookup only covers linked tickets of this one pair, because items is local. Two
            ' pairs of a product that link the same product each produce their own map entry.
            Dim item As AdditionalProductItemMapItemValue = items.FindItem(lpg.GetProductKey().GetKey())

            If item Is Nothing Then
                item = New AdditionalProductItemMapItemValue
                item.AdditionalProductItem = New AdditionalProductItem()

                With item.AdditionalProductItem
                    Dim printMasks As New List(Of PrintMaskMapItem)
                    Me.PublishAdditionalProduct_PrintMaskMap(lpg, tpg, printMasks)
                    If printMasks.Count > 0 Then
                        .PrintMaskMap = printMasks.ToArray
                    End If

                    .IssueOnSameTicket = lpg.IssueOnSameTicket
                    .ProductId = lpg.GetProductKey.GetKey
                    ' CULng throws OverflowException for a negative linked quantity.
                    .Quantity = CULng(lpg.LinkedQuantity)
                    Select Case lpg.lOptional
                        Case GData.GDeclaration.ELinkTicketType.Mandatory
                            .UsageType = AdditionalProductUsageEnum.Mandatory
                        Case GData.GDeclaration.ELinkTicketType.Optional
                            .UsageType = AdditionalProductUsageEnum.Optional
                        Case GData.GDeclaration.ELinkTicketType.Recommended
                            .UsageType = AdditionalProductUsageEnum.Recommended
                    End Select
                End With
                items.Add(item, lpg.GetProductKey().GetKey(), Nothing, Nothing)
                AdditionalProductItems.Add(New AdditionalProductItemMapItem(tpg.Ticket.GetConsumerCategoryKey.GetKey, tpg.PriceGroup.GetKey, item))
            End If

            ' Example: two linked tickets of product P with consumer categories A and B give one
            ' item for P with ConsumerCategoryIds [A, B].
            Dim ConsumerCategories As New List(Of String)
            If item.AdditionalProductItem.ConsumerCategoryIds IsNot Nothing Then ConsumerCategories.AddRange(item.AdditionalProductItem.ConsumerCategoryIds)
            ConsumerCategories.Add(lpg.GetConsumerCategoryKey.GetKey)
            item.AdditionalProductItem.ConsumerCategoryIds = ConsumerCategories.ToArray
        Next
        Return True
    End Function

    ''' <summary>
    ''' Sale print masks are mapped with Default usage and cancellation masks with Cancelation
    ''' usage. Both are keyed by the pair's consumer category, price group and the mask's own media
    ''' type.
    ''' </summary>
    Private Sub PublishProduct_PrintMaskMap(ByVal tpg As GTmpTicketPriceGroup, ByRef PrintMasks As List(Of PrintMaskMapItem))

        MLog.Log(GBasicCS.TraceLevel.TRC, "PublishProduct_PrintMaskMap")
        For Each pm As GPrintmaskMapId In tpg.SalePrintMaskIds
            Dim printMaskItem As New PrintMaskMapItem()
            printMaskItem.Value = New PrintMaskMapItemValue()
            printMaskItem.Value.PrintMaskId = pm.PrintMaskId
            printMaskItem.Value.TicketMediaId = pm.MediaId
            printMaskItem.Key = New PrintMaskMapItemKey()
            printMaskItem.Key.ConsumerCategoryId = tpg.Ticket.GetConsumerCategoryKey.GetKey
            printMaskItem.Key.PriceCategoryId = tpg.PriceGroup.GetKey
            printMaskItem.Key.TicketMediaType = pm.TicketMediaType
            printMaskItem.Key.PrintMaskUsage = PrintMaskUsageEnum.Default
            PrintMasks.Add(printMaskItem)
        Next

        For Each pm As GPrintmaskMapId In tpg.CancelPrintMaskIds
            Dim printMaskItem As New PrintMaskMapItem()
            printMaskItem.Value = New PrintMaskMapItemValue()
            printMaskItem.Value.PrintMaskId = pm.PrintMaskId
            printMaskItem.Value.TicketMediaId = pm.MediaId
            printMaskItem.Key = New PrintMaskMapItemKey()
            printMaskItem.Key.ConsumerCategoryId = tpg.Ticket.GetConsumerCategoryKey.GetKey
            printMaskItem.Key.PriceCategoryId = tpg.PriceGroup.GetKey
            printMaskItem.Key.TicketMediaType = pm.TicketMediaType
            printMaskItem.Key.PrintMaskUsage = PrintMaskUsageEnum.Cancelation
            PrintMasks.Add(printMaskItem)
        Next
    End Sub
    ''' <summary>
    ''' The additional product's masks are keyed by price category and always use the Keycard media
    ''' type; the consumer category is not set in the key.
    ''' </summary>
    Private Sub PublishAdditionalProduct_PrintMaskMap(ByVal ap As GTmpLinkedTicket, ByVal tpg As GTmpTicketPriceGroup, ByRef PrintMasks As List(Of PrintMaskMapItem))
        For Each pm As GPrintmaskMapId In ap.LPrintMaskIds
            Dim printMaskItem As New PrintMaskMapItem()
            printMaskItem.Value = New PrintMaskMapItemValue()
            printMaskItem.Value.PrintMaskId = pm.PrintMaskId
            printMaskItem.Value.TicketMediaId = pm.MediaId
            printMaskItem.Key = New PrintMaskMapItemKey()
            printMaskItem.Key.PriceCategoryId = tpg.PriceGroup.GetKey
            printMaskItem.Key.TicketMediaType = TicketMediaTypeEnum.Keycard
            printMaskItem.Key.PrintMaskUsage = PrintMaskUsageEnum.Default
            PrintMasks.Add(printMaskItem)
        Next
    End Sub

    ''' <summary>
    ''' Publishes one medium per entry of the catalog media list, with print intensity 60 for all of
    ''' them. Only KEYCARD is erasable, with erase intensity 50 in standard mode.
    ''' </summary>
    Private Function PublishTicketMedia(ByVal catalogTMP As GTmpCatalog, ByVal languageList As List(Of GSupportedLanguage), ByRef TicketMedias As List(Of TicketMedia)) As Boolean
        For Each m As String In catalogTMP.MediaList
            Dim media As New TicketMedia
            If m = "KEYCARD" Then
                media.Abbreviation = "KC"
                media.Name = Localization_GetLocalizedTexts(languageList, "Keycard")
                media.Erasable = True
                media.EraseIntensity = New Decimal(50)
                media.EraseMode = TicketEraseModeEnum.Standard
                media.TicketMediaType = TicketMediaTypeEnum.Keycard
            Else
                media.Erasable = False
                If m = "PAPER" Then
                    media.TicketMediaType = TicketMediaTypeEnum.Undefined
                    media.Abbreviation = "PP"
                    media.Name = Localization_GetLocalizedTexts(languageList, "Paper")
                Else
                    ' Any medium other than KEYCARD or PAPER is published as a barcode medium with
                    ' abbreviation BC.
                    media.TicketMediaType = TicketMediaTypeEnum.Barcode
                    media.Abbreviation = "BC"
                    media.Name = Localization_GetLocalizedTexts(languageList, "Barcode")
                End If

            End If
            media.Id = m
            media.PrintIntensity = New Decimal(60)
            TicketMedias.Add(media)
        Next
        Return True
    End Function
    ''' <summary>
    ''' Loads the contract, its cash desk model and the partner company, then expands the model into
    ''' ticket/price-group pairs and prepares each one with progress events. It stops at the first
    ''' pair that fails.
    ''' </summary>
    Private Function PrepareCatalogTMP(ByRef catalogTMP As GTmpCatalog) As Boolean
        Dim bSuccess As Boolean


        catalogTMP.Contract = New GContract
        bSuccess = catalogTMP.Contract.Find(_pc.Contract_CompanyCode, _pc.Contract_Code)
        If bSuccess = False Then
            InitError(EPublishMessages.EContractNotFound, _pc.Contract_CompanyCode.Value & "-" & _pc.Contract_Code.Value, MethodBase.GetCurrentMethod().Name)
            Return False
        End If

        catalogTMP.CashDeskModel = New GCashDeskModel
        bSuccess = GGlobal.GDataGDGlobal_definst.GD.FindCashDeskModel(catalogTMP.Contract.CashDeskModelCompanyCode, catalogTMP.Contract.CashDeskModelCode, catalogTMP.CashDeskModel)
        ' A missing cash desk model only raises the level of the global error to ERR_ERROR before
        ' returning False; no publish message is added here.
        If Not bSuccess Then
            GBasicGBGlobal_definst.GB.Error.Level = GBasic.GDeclaration.EErrorLevel.ERR_ERROR
            Return False
        End If

        If bSuccess Then
            ' The company loaded here is the partner's company, and later steps use it for prices,
            ' location names and the fallback area id.
            bSuccess = Me._proxy.GetCompany(_pc.Partner_CompanyCode.Value, catalogTMP.Company)
        End If

        Dim ticketPriceGroupList As New GGenericCollection(Of GTmpTicketPriceGroup)
        If bSuccess Then
            bSuccess = Me.GetTicketPriceGroups(catalogTMP.CashDeskModel, ticketPriceGroupList)
        End If

        If bSuccess Then
            ' Progress is announced with the number of main pairs. Linked tickets prepared inside
            ' PrepareMainTicketPriceGroup do not add steps.
            MyBase.OnBeforePublishing(ticketPriceGroupList.Count)
            For Each tpg As GTmpTicketPriceGroup In ticketPriceGroupList
                MyBase.OnPublishingStep()
                bSuccess = Me.PrepareMainTicketPriceGroup(tpg, catalogTMP)
                If Not bSuccess Then
                    Exit For
                End If
            Next

        End If
        Return bSuccess
    End Function

    ''' <summary>
    ''' With the ADOSQL driver, records a published ticket for the pair. For controlled tickets it
    ''' also records every access-control property of the product, linked to the ticket's
    ''' InternalRef. With other drivers nothing is collected.
    ''' </summary>
    Private Function PrepareProduct_PublishedTicket(ByVal tpg As GTmpTicketPriceGroup, ByVal pv As GSDControl.GProductView) As Boolean
        If GGDta.BaseType <> GBasic.GDeclaration.EDBDriverType.ADOSQL Then
            Return True
        End If

        Dim pdt As GPublishedTicket = tpg.GetPublishedTicket(Me._pc, pv)
        Me._publishedTickets.Add(pdt)
        If tpg.Ticket.IsControlled Then
            MLog.Log(GBasicCS.TraceLevel.TRC, "PrepareProduct_PublishedTicket: CurrentAccessControl.Connect")
            ' The connection is opened directly here, not through ConnectCurrentAccessControl, so
            ' a failure is reported with this method's own message.
            If GAccessControl.CurrentAccessControl.Connect(Me._pc.Contract_CompanyCode.Value).Value = False Then
                InitError("CurrentAccessControl.GetDTAProductProperties failed", tpg.Ticket.GetKey, MethodBase.GetCurrentMethod().Name)
                Return False
            End If
            MLog.Log(GBasicCS.TraceLevel.TRC, "PrepareProduct_PublishedTicket: CurrentAccessControl.GetProductDTAProperties")
            Dim properties As GSDControl.GCollectionDTAProperty = GAccessControl.CurrentAccessControl.GetProductDTAProperties(tpg.GetProductFilter())
            If properties Is Nothing Then
                InitError("CurrentAccessControl.GetDTAProductProperties failed", tpg.Ticket.GetKey, MethodBase.GetCurrentMethod().Name)
                Return False
            End If
            MLog.Log(GBasicCS.TraceLevel.DBG, properties)
            ' Each property row copies the partner company code and the ticket's InternalRef, so
            ' StorePublishedTickets must insert the ticket rows first.
            For Each p As GSDControl.GDTAProperty In properties
                Dim pdtp As New GPublishedProperty
                pdtp.PublishedTicket_CompanyCode = Me._pc.Partner_CompanyCode
                pdtp.PublishedTicket_InternalRef.Value = pdt.InternalRef.Value
                pdtp.PKey.Value = p.Key
                pdtp.PValue.Value = p.Value
                Me._publishedProperties.Add(pdtp)
            Next
        End If
        Return True
    End Function
    ''' <summary>
    ''' Expands the cash desk model's allowed price groups into ticket/price-group pairs, one per
    ''' ticket usage unit. It fails if there are no allowed price groups or if no pair results at
    ''' all.
    ''' </summary>
    Private Function GetTicketPriceGroups(ByVal cdm As GCashDeskModel, ByRef tpgList As GGenericCollection(Of GTmpTicketPriceGroup)) As Boolean
        Dim pgSQLSelect As String
        Dim pg As New GTmpPriceGroup
        Dim bSuccess As Boolean = True
        Dim TMPcompanyCodeStr As New GBasic.GBString
        Dim TMPCodeStr As New GBasic.GBString
        Dim TMPminUnit As Short
        Dim TMPmaxUnit As Short
        Dim rdoResult As GBasic.GMDBResultSet = Nothing
        Dim grouptickets As GBasic.GCollectionGCodeAndCompany = Nothing
        Dim pricegroups As GBasic.GCollectionGCodeAndCompany = Nothing

        'Get the list of group tickets linked to the contract cash desk model.
        bSuccess = cdm.GetGroupTicketList(grouptickets)
        If Not bSuccess Then
            Return False
        End If

        bSuccess = cdm.GetAllowedPGList(pricegroups)
        If Not bSuccess Then
            Return False
        End If
        If bSuccess AndAlso pricegroups.Count = 0 Then
            InitError(EPublishMessages.ENoPublishablePriceGroup, cdm.Code.Value, MethodBase.GetCurrentMethod().Name)
            Return False
        End If
        For Each p As GCodeAndCompany In pricegroups
            bSuccess = Me._proxy.GetPriceGroup(New GTmpKey(p), pg)
            If bSuccess = False Then
                Return False
            End If

            ' The query depends on two things: whether the price group has a group code, and
            ' whether the cash desk model has group tickets. Without either, all tickets of the
            ' price group's company are taken. With only model groups, it takes the distinct
            ' tickets in groups of the Group type. With only a group code, it takes the tickets of
            ' that group. With both, it takes the tickets that appear in a model group and in the
            ' price group's group.
            If pg.Group_Code.Value = "" Then
                If grouptickets.Count = 0 Then
                    pgSQLSelect = "SELECT T.CompanyCode, T.Code, T.MinUnit, T.MaxUnit"
                    pgSQLSelect = pgSQLSelect & " FROM Ticket as T"
                    pgSQLSelect = pgSQLSelect & " WHERE T.CompanyCode" & pg.CompanyCode.VBtoSQLEgal

                Else
                    pgSQLSelect = "SELECT DISTINCT T.CompanyCode, T.Code, T.MinUnit, T.MaxUnit"
                    pgSQLSelect = pgSQLSelect & " FROM GroupTicket as GT, Ticket as T"
                    pgSQLSelect = pgSQLSelect & " WHERE GT.Group_Type" & GGlobal.GDataGDGlobal_definst.GD.GetGroupTypeCode(GData.GDeclaration.EGroupTypeCode.Group).VBtoSQLEgal
                    pgSQLSelect = pgSQLSelect & grouptickets.MakeSQLLimitEgal("GT.Group_Code", "GT.CompanyCode", False)
                    pgSQLSelect = pgSQLSelect & " AND T.Code = GT.Ticket_Code"
                    pgSQLSelect = pgSQLSelect & " AND T.MinUnit = GT.Ticket_MinUnit"
                End If

            Else
                If grouptickets.Count = 0 Then
                    pgSQLSelect = "SELECT T.CompanyCode, T.Code, T.MinUnit, T.MaxUnit"
                    pgSQLSelect = pgSQLSelect & " FROM GroupTicket as GT, Ticket as T"
                    pgSQLSelect = pgSQLSelect & " WHERE GT.CompanyCode" & pg.CompanyCode.VBtoSQLEgal
                    pgSQLSelect = pgSQLSelect & " AND GT.Group_Code" & pg.Group_Code.VBtoSQLEgal
                    pgSQLSelect = pgSQLSelect & " AND GT.Group_Type" & pg.Group_Type.VBtoSQLEgal
                    pgSQLSelect = pgSQLSelect & " AND T.Code = GT.Ticket_Code"
                    pgSQLSelect = pgSQLSelect & " AND T.MinUnit = GT.Ticket_MinUnit"

                Else
                    ' Group tickets A come from the groups linked to the cash desk model, and B
                    ' from the price group's group. Joining on company, ticket code and MinUnit
                    ' keeps only tickets present in both.
                    pgSQLSelect = "SELECT T.CompanyCode, T.Code, T.MinUnit, T.MaxUnit"
                    pgSQLSelect = pgSQLSelect & " FROM GroupTicket as A, GroupTicket as B, CashDeskModelGroup as CDMG, Ticket as T"
                    pgSQLSelect = pgSQLSelect & " WHERE CDMG.CashDeskModel_CompanyCode" & cdm.CompanyCode.VBtoSQLEgal
                    pgSQLSelect = pgSQLSelect & " AND CDMG.CashDeskModel_Code" & cdm.Code.VBtoSQLEgal
                    pgSQLSelect = pgSQLSelect & " AND CDMG.Group_CompanyCode=A.CompanyCode"
                    pgSQLSelect = pgSQLSelect & " AND CDMG.Group_Type=A.Group_Type"
                    pgSQLSelect = pgSQLSelect & " AND CDMG.Group_Code=A.Group_Code"
                    pgSQLSelect = pgSQLSelect & " AND A.CompanyCode=B.CompanyCode"
                    pgSQLSelect = pgSQLSelect & " AND A.Ticket_Code=B.Ticket_Code"
                    pgSQLSelect = pgSQLSelect & " AND A.Ticket_MinUnit=B.Ticket_MinUnit"
                    pgSQLSelect = pgSQLSelect & " AND B.CompanyCode" & pg.Group_CompanyCode.VBtoSQLEgal
                    pgSQLSelect = pgSQLSelect & " AND B.Group_Type" & pg.Group_Type.VBtoSQLEgal
                    pgSQLSelect = pgSQLSelect & " AND B.Group_Code" & pg.Group_Code.VBtoSQLEgal
                    pgSQLSelect = pgSQLSelect & " AND T.Code = A.Ticket_Code"
                    pgSQLSelect = pgSQLSelect & " AND T.MinUnit = A.Ticket_MinUnit"

                End If
            End If

            'Result contains a list of CompanyCode, Code to process
            bSuccess = GGlobal.GDataGDGlobal_definst.GD.ExecuteQueryWithResultNoNbr(pgSQLSelect, rdoResult)
            If bSuccess Then
                Do While Not rdoResult.EOF
                    TMPcompanyCodeStr.SQLToVB(rdoResult.rdoColumns("CompanyCode"))
                    TMPCodeStr.SQLToVB(rdoResult.rdoColumns("Code"))
                    TMPminUnit = CShort(rdoResult.rdoColumns("MinUnit").Value)
                    TMPmaxUnit = CShort(rdoResult.rdoColumns("MaxUnit").Value)
                    ' One pair is created per usage unit in the ticket's MinUnit..MaxUnit range.
                    ' For example, MinUnit 1 and MaxUnit 3 give three pairs with Usage 1, 2 and 3,
                    ' all sharing MinUnit 1.
                    For i As Short = TMPminUnit To TMPmaxUnit
                        Dim ticket As New GTmpTicket()
                        ticket.CompanyCode.Value = TMPcompanyCodeStr.Value
                        ticket.Code.Value = TMPCodeStr.Value
                        ticket.MinUnit = TMPminUnit
                        ticket.Usage = i
                        Dim tpg As New GTmpTicketPriceGroup(ticket, pg)
                        tpgList.Add(tpg, Nothing, Nothing, Nothing)
                    Next
                    rdoResult.MoveNext()
                Loop
                rdoResult.Close()

            Else
                Return False
            End If
        Next
        ' A price group without tickets is not an error on its own; the run fails only when no
        ' price group yields any pair.
        If bSuccess And tpgList.Count = 0 Then
            bSuccess = False
            InitError(EPublishMessages.ENoPublishableProduct, cdm.Code.Value, MethodBase.GetCurrentMethod().Name)
        End If

        Return bSuccess
    End Function
    ''' <summary>
    ''' Loads the main ticket of the pair and prepares it as a product, then prepares each ticket
    ''' linked to it in the price group as a product of its own. The linked tickets are recorded on
    ''' the main pair.
    ''' </summary>
    Private Function PrepareMainTicketPriceGroup(ByVal tpg As GTmpTicketPriceGroup, ByRef catalogTMP As GTmpCatalog) As Boolean
        Dim bSuccess As Boolean
        Dim TMPOptional As GData.GDeclaration.ELinkTicketType
        Dim TMPNbr As Short
        Dim bFound As Boolean
        Dim errorInfo As GBasic.GError = Nothing
        With GGlobal.GDataGDGlobal_definst.GD
            ' If the ticket is not found, an error is raised and bSuccess stays False. The link
            ' loop below still steps through the links, but it prepares nothing.
            bSuccess = .FindTicketInPG(tpg.PriceGroup.CompanyCode, tpg.PriceGroup.Code, tpg.Ticket.CompanyCode, tpg.Ticket.Code, tpg.Ticket.MinUnit, tpg.Ticket)
            If bSuccess = False Then
                InitError("Ticket not found", tpg.Ticket.GetKey, MethodBase.GetCurrentMethod().Name)
                bSuccess = False
            End If

            If bSuccess = True Then
                bSuccess = PrepareProduct(catalogTMP, tpg)
                If bSuccess = False Then
                    Return False
                End If
            End If

            Dim LTpg As New GTmpLinkedTicket
            Dim bIssueOnSameTicket As New GBasic.GBBoolean
            Dim bFreeLinkedTicket As New GBasic.GBBoolean
            Dim bQuantityRepetitionAllowed As New GBasic.GBBoolean
            Dim bUsageMoreInfo As New GBasic.GBBoolean
            Dim bLinkOption As New GBasic.GBBoolean



            bFound = tpg.Ticket.FindFirstLinkTicketInPG(tpg.PriceGroup, LTpg, TMPOptional, bIssueOnSameTicket, bFreeLinkedTicket,
                                                bQuantityRepetitionAllowed, TMPNbr, bUsageMoreInfo, bLinkOption)

            Do While bFound
                If bSuccess Then
                    ' A linked ticket keeps the main ticket's usage only when quantity repetition
                    ' is allowed and that usage is within the linked ticket's unit range;
                    ' otherwise it uses its MinUnit. For example, main usage 3 with a linked range
                    ' of 1..5 gives 3 with repetition and 1 without it.
                    If bQuantityRepetitionAllowed.Value And (tpg.Ticket.Usage >= LTpg.MinUnit And tpg.Ticket.Usage <= LTpg.MaxUnit) Then
                        LTpg.Usage = tpg.Ticket.Usage
                    Else
                        LTpg.Usage = LTpg.MinUnit
                    End If

                    ' Free linked tickets and links without usage more-info are only warned about,
                    ' and are still published.
                    If bFreeLinkedTicket.Value Then
                        InitWarning(EPublishMessages.EFreeLinkedTicketNotManaged, tpg.Ticket.GetKey & "." & LTpg.GetKey(), MethodBase.GetCurrentMethod().Name)
                    End If

                    If bUsageMoreInfo.Value = False Then
                        InitWarning(EPublishMessages.EOptionalLinkedTicketMoreInfoNotManaged, tpg.Ticket.GetKey & "." & LTpg.GetKey(), MethodBase.GetCurrentMethod().Name)
                    End If

                    With LTpg
                        .lOptional = TMPOptional
                        .HasMoreInfo = bUsageMoreInfo.Value
                        .IssueOnSameTicket = bIssueOnSameTicket.Value
                        .LinkedQuantity = TMPNbr
                    End With


                    ' The linked ticket is prepared with the main pair's price group, so it
                    ' becomes its own product and pair in the same price group.
                    bSuccess = PrepareProduct(catalogTMP, New GTmpTicketPriceGroup(LTpg, tpg.PriceGroup))

                    ' The global error is copied at the point of failure. Later calls in the loop
                    ' may overwrite it, and the copy is restored at the end so that the reported
                    ' error is the one from this PrepareProduct.
                    If bSuccess = False Then
                        errorInfo = New GBasic.GError
                        With GBasicGBGlobal_definst.GB.Error
                            errorInfo.InitWithString(.message.Message, .Level, .Class, .Method, .Info, .System, .ErrNumber, .MoreDetails)
                        End With
                    End If

                    ' The link is recorded on the main pair even when its preparation just failed.
                    tpg.LinkedTicketList.Add(LTpg, LTpg.GetKey(), Nothing, Nothing)
                    ' For OPOS, a printable linked ticket adds its consumer category to the main
                    ' product's consumer categories. That product exists because the main
                    ' PrepareProduct succeeded before the loop.
                    If Me.IsOposPublishing() And LTpg.Printable.Value Then
                        Dim key As GTmpKey = LTpg.GetConsumerCategoryKey()
                        Dim tmpProduct As GTmpProduct = catalogTMP.ProducList.FindItem(tpg.Ticket.GetProductKey().GetKey())
                        Me.AddUniqueItem(key, tmpProduct.ConsumerCategoryList)
                    End If
                End If

                ' A fresh object is needed each time, because the previous one is now held by
                ' LinkedTicketList.
                LTpg = New GTmpLinkedTicket
                bFound = tpg.Ticket.FindNextLinkTicketInPG(LTpg, TMPOptional, bIssueOnSameTicket, bFreeLinkedTicket,
                                                            bQuantityRepetitionAllowed, TMPNbr, bUsageMoreInfo, bLinkOption)
            Loop
        End With
        ' The error is restored only when a linked-ticket preparation failed; a failure of the
        ' main ticket keeps whatever the global error already holds.
        If bSuccess = False And errorInfo IsNot Nothing Then
            With GBasicGBGlobal_definst.GB.Error
                .InitWithString(errorInfo.message.Message, errorInfo.Level, errorInfo.Class, errorInfo.Method, errorInfo.Info, errorInfo.System, errorInfo.ErrNumber, errorInfo.MoreDetails)
            End With
        End If

        Return bSuccess
    End Function

    ''' <summary>
    ''' Merges one ticket/price-group pair into the working catalog. It checks the ticket against
    ''' the product it belongs to, gathers permissions, more-infos and prices, and registers the
    ''' product and its categories, tax and price group. A pair key already prepared is skipped,
    ''' apart from the two product flag updates at the top.
    ''' </summary>
    Private Function PrepareProduct(ByVal catalogTMP As GTmpCatalog, ByVal tpg As GTmpTicketPriceGroup) As Boolean
        Dim photoRequired As GDTACommon.NoOptionalMandatoryEnum = NoOptionalMandatoryEnum.no
        Dim DepotAllowed As Boolean = False
        Dim mTmpProduct As GTmpProduct = catalogTMP.ProducList.FindItem(tpg.Ticket.GetProductKey.GetKey)
        ' A product first created from a linked ticket is marked additional-only, and that flag is
        ' cleared as soon as a non-linked ticket of the same product is seen.
        If (Not mTmpProduct Is Nothing AndAlso mTmpProduct.IsAdditionalProductOnly) And Not tpg.Ticket.IsLinkedTicket Then
            ' This ticket is not an additionalproduct but other ticketPriceGroups shows this ticket as optional so it is not an additionalProductOnly ticket
            mTmpProduct.IsAdditionalProductOnly = False
        End If

        ' One non-duplicable ticket is enough to turn AutomaticReceipt off for the whole product,
        ' and it is never turned back on.
        If Not mTmpProduct Is Nothing AndAlso Not tpg.Ticket.Duplicate.Value Then
            ' Emulating NONDUPLICABLE ticket do not issue automatically 2 same ticket as
            ' TITAN does not support the notion of NONDUPLICABLE ticket
            mTmpProduct.AutomaticReceipt = False
        End If

        ' Duplicate pairs, for example the same linked ticket reached from several main tickets,
        ' are prepared only once.
        If Not catalogTMP.TicketPriceGroupList.ExistItem(tpg.GetKey()) Then

            MLog.LogTitle("Prepare product " & tpg.GetKey())
            catalogTMP.TicketPriceGroupList.Add(tpg, tpg.GetKey, Nothing, Nothing)
            Dim ProductView As New GProductView()

            ' With access control, a ticket is controlled only if access control knows its
            ' product. Depot permission then comes from the product view. Without access control
            ' the ticket's IsControlled value stays as loaded, and the default empty product view
            ' is passed on.
            If MyBase._config.ACType <> GDta.GDeclaration.EControlType.None Then
                MLog.Log(GBasicCS.TraceLevel.TRC, "PrepareProduct: CurrentAccessControl.GetAccessControlProduct")
                If Me.ConnectCurrentAccessControl = False Then
                    Return False
                End If
                ProductView = GAccessControl.CurrentAccessControl.GetAccessControlProduct(tpg.GetProductFilter)
                tpg.Ticket.IsControlled = (Not ProductView Is Nothing)

                ' AndAlso keeps ProductView from being read when access control returned Nothing.
                DepotAllowed = tpg.Ticket.IsControlled AndAlso ProductView.IsDepotAllowed
                If tpg.Ticket.IsControlled = False Then
                    InitWarning(EPublishMessages.ETicketNotEncodable, tpg.GetKey, MethodBase.GetCurrentMethod().Name)
                End If
            End If

            Dim tmpProductCategoryKey As GTmpKeyProductCategory
            Dim tmpValidityCategoryKey As GTmpKeyValidityCategory
            Dim tmpCustomerCategoryKey As GTmpKey
            Dim taxKey As GTmpKey
            Dim tmpValidityPeriodKey As String = String.Empty
            Dim tmpValidityPeriodECType As GSDControl.GDeclaration.ELawControl = GSDControl.GDeclaration.ELawControl.NC_NONE

            ' The category keys can depend on the product view, so they are computed after the
            ' access-control lookup.
            tmpProductCategoryKey = tpg.Ticket.GetProductCategoryKey(ProductView)
            tmpValidityCategoryKey = tpg.Ticket.GetValidityCategoryKey(ProductView)
            tmpCustomerCategoryKey = tpg.Ticket.GetConsumerCategoryKey()
            taxKey = tpg.Ticket.GetTaxKey()
            If Not ProductView Is Nothing Then
                tmpValidityPeriodECType = ProductView.DurationType
            End If

            ' A ticket without a tax code fails the run, because every product must reference a
            ' tax rate.
            If tpg.Ticket.TaxCode.Value = "" Then
                InitError(EPublishMessages.ENoTaxFoundForTicket, tpg.Ticket.GetKey, MethodBase.GetCurrentMethod().Name)
                Return False
            End If

            ' ValidityPeriod Collection is build based on ticket priceGroup periodcalendar
            ' Only a periodcalendar defined on priceGroup is candidate. Calendar defined on ticket is used to compute period only
            If Me.IsOposPublishing AndAlso Not String.IsNullOrEmpty(tpg.Ticket.Calendar_Code.Value) Then
                ' The calendar key is computed even when the period cannot be built, so the
                ' product still records it as ValidityCalendarId. Only a calendar whose
                ' PrepareValidityPeriod succeeds is added to the catalog's ValidityPeriodList.
                Dim tmpValidityPeriod As New GTmpKey(tpg.Ticket.Calendar_CompanyCode, tpg.Ticket.Calendar_Code)
                tmpValidityPeriodKey = tmpValidityPeriod.GetKey()
                If Not catalogTMP.ValidityPeriodList.ExistItem(tmpValidityPeriodKey) Then
                    Dim tmpValidityPeriodObject As GTmpTimePeriod = Nothing
                    If Me.PrepareValidityPeriod(tpg.Ticket, tmpValidityPeriodObject) Then
                        catalogTMP.ValidityPeriodList.Add(tmpValidityPeriodObject, tmpValidityPeriodKey, Nothing, Nothing)
                    Else
                        InitWarning(EPublishMessages.EValidityCalendarTooComplex, tpg.Ticket.GetKey & ":" & tmpValidityPeriodKey.ToString(), MethodBase.GetCurrentMethod().Name)
                    End If
                End If
            End If

            ' Every pair after the first for a product must agree with that product on tax, depot,
            ' object type, paper, contact requirement and (for OPOS) calendar, otherwise the run
            ' fails. A duration mismatch is only a warning.
            If Not mTmpProduct Is Nothing Then
                If Not tmpValidityCategoryKey.Duration.Equals(mTmpProduct.ValidityCategory.Duration) Then
                    InitWarning(EPublishMessages.EInconsistentDurationData, tpg.Ticket.GetKey & ":" & tmpValidityCategoryKey.ToString() & " ;Expected:" & mTmpProduct.ValidityCategory.ToString(), MethodBase.GetCurrentMethod().Name)
                End If

                If taxKey.GetKey() <> mTmpProduct.Tax.GetKey Then
                    InitError(EPublishMessages.ETicketTaxDoNotMatchProductTax, tpg.Ticket.GetKey() & ": " & taxKey.GetKey() & "<>" & mTmpProduct.Tax.GetKey(), MethodBase.GetCurrentMethod().Name)
                    Return False
                End If

                ' Depot permission must be equal on both sides; either mismatch fails with
                ' ETicketDepotDoNotMatchProductDepot.
                If (DepotAllowed = True And mTmpProduct.IsDepotAllowed = False) Or (DepotAllowed = False And mTmpProduct.IsDepotAllowed = True) Then
                    InitError(EPublishMessages.ETicketDepotDoNotMatchProductDepot, tpg.Ticket.GetKey(), MethodBase.GetCurrentMethod().Name)
                    Return False
                End If
                If tpg.Ticket.GetObjectType() <> mTmpProduct.ObjectType Then
                    InitError(EPublishMessages.ENotConstantObjectType, tpg.Ticket.GetKey() & ": " & tpg.Ticket.GetObjectType().ToString() & "<>" & CInt(mTmpProduct.ObjectType), MethodBase.GetCurrentMethod().Name)
                    Return False
                End If
                If tpg.Ticket.IsPaperTicket <> mTmpProduct.IsPaperTicket Then
                    InitError(EPublishMessages.ENotConstantObjectType, tpg.Ticket.GetKey() & "(IsPaperTicket)", MethodBase.GetCurrentMethod().Name)
                    Return False
                End If
                If (tpg.Ticket.B2CRequired.Value = True And mTmpProduct.IsContactRequired = False) OrElse (tpg.Ticket.B2CRequired.Value = False And mTmpProduct.IsContactRequired = True) Then
                    InitError(EPublishMessages.ETicketB2CRequiredDoNotMatchProduct, tpg.Ticket.GetKey(), MethodBase.GetCurrentMethod().Name)
                    Return False
                End If
                If Me.IsOposPublishing AndAlso mTmpProduct.ValidityCalendarId <> tmpValidityPeriodKey Then
                    InitError(EPublishMessages.ETicketValidityCalendarDoNotMatchProduct, tmpValidityPeriodKey, MethodBase.GetCurrentMethod().Name)
                    Return False
                End If

                ' Printable and coded mismatches fail the run for OPOS publishing, and are only
                ' warned about otherwise.
                If tpg.Ticket.Printable.Value <> mTmpProduct.IsPrintable Then
                    If Me.IsOposPublishing Then
                        InitError(EPublishMessages.EInconstantTicketPrintableValue, tpg.Ticket.GetKey(), MethodBase.GetCurrentMethod().Name)
                        Return False
                    End If
                    Me.InitWarning(EPublishMessages.EInconstantTicketPrintableValue, tpg.Ticket.GetKey(), MethodBase.GetCurrentMethod().Name)
                End If

                If tpg.Ticket.IsControlled <> mTmpProduct.IsControlled Then
                    If Me.IsOposPublishing Then
                        InitError(EPublishMessages.EInconstantTicketCodingValue, tpg.Ticket.GetKey(), MethodBase.GetCurrentMethod().Name)
                        Return False
                    End If
                    Me.InitWarning(EPublishMessages.EInconstantTicketCodingValue, tpg.Ticket.GetKey(), MethodBase.GetCurrentMethod().Name)
                End If
            End If

            ' For controlled tickets, encoding permissions are fetched for all supported chip
            ' types. A Nothing result fails the run. Non-OPOS publishing keeps only properties of
            ' category Any.
            If tpg.Ticket.IsControlled Then
                MLog.Log(GBasicCS.TraceLevel.TRC, "PrepareProduct: CurrentAccessControl.GetEncodingProductProperties")
                If Me.ConnectCurrentAccessControl = False Then
                    Return False
                End If
                Dim permissions As GCollectionDTAProperty = GAccessControl.CurrentAccessControl.GetEncodingProductProperties(Me.GetSupportedChipTypes(_pc.Contract_CompanyCode.Value), tpg.GetProductFilter)
                If permissions Is Nothing Then
                    Return False
                End If
                For Each cdtap As GDTAProperty In permissions
                    If Me.IsOposPublishing OrElse cdtap.Category = GSDControl.GDTAProperty.CategoryEnum.Any Then
                        tpg.PermissionProperties.Add(cdtap, Nothing, Nothing, Nothing)
                    End If
                Next cdtap
                ' Each kept property's type id is registered, so that PublishAttributeTypeList
                ' publishes PosInt and the other types the permissions refer to.
                For Each cdtap As GDTAProperty In tpg.PermissionProperties
                    Me.AddUniqueItem(Me.GetAttributeTypeId(cdtap.Type()), catalogTMP.AttributeTypeList)
                Next cdtap

            End If

            ' The published ticket is collected before more-infos and prices. If a later step
            ' fails it stays in _publishedTickets, but the run then fails and StoreData is never
            ' reached.
            If Me.PrepareProduct_PublishedTicket(tpg, ProductView) = False Then
                Return False
            End If

            If Me.PrepareProduct_MoreInfo(catalogTMP, tpg, photoRequired) = False Then
                Return False
            End If

            ' Prices are computed per period using the calendar duration type from the product
            ' view (NC_NONE without one), and a pair without any price period fails with
            ' ENoPublishablePrice.
            If MPricing.GetPrices(catalogTMP.Company, tpg, Me._proxy, tmpValidityPeriodECType, tpg.PricePeriodList) = False Then
                Return False
            End If

            If tpg.PricePeriodList.Count = 0 Then
                InitError(EPublishMessages.ENoPublishablePrice, tpg.GetKey, MethodBase.GetCurrentMethod().Name)
                Return False
            End If

            ' The first pair of a product creates it from that pair's ticket. Its flags and keys
            ' are the reference the later consistency checks compare against.
            If mTmpProduct Is Nothing Then
                mTmpProduct = New GTmpProduct(tpg.Ticket.GetProductKey(), tpg.Ticket.GetObjectType(), tpg.Ticket.IsPaperTicket, tpg.Ticket.IsControlled, tpg.Ticket.Printable.Value)
                With mTmpProduct
                    .ProductCategory = tmpProductCategoryKey
                    .ValidityCategory = tmpValidityCategoryKey
                    .Tax = taxKey
                    .IsAdditionalProductOnly = tpg.Ticket.IsLinkedTicket
                    .IsDepotAllowed = DepotAllowed
                    .IsContactRequired = tpg.Ticket.B2CRequired.Value
                    .SortOrder = tpg.Ticket.SortOrder
                    .SortOrderSpecified = .SortOrder > 0

                    If Not String.IsNullOrEmpty(tmpValidityPeriodKey) Then
                        .ValidityCalendarId = tmpValidityPeriodKey
                    End If
                End With
                catalogTMP.ProducList.Add(mTmpProduct, mTmpProduct.GetKey, Nothing, Nothing)
            End If

            ' The photo requirement is only ever raised, never reset to no, so a product keeps the
            ' last non-no value seen among its pairs.
            If photoRequired <> NoOptionalMandatoryEnum.no Then
                mTmpProduct.IsPhotoRequired = photoRequired
            End If
            ' Merchandise has no validity category. For other products, a validity key already in
            ' the catalog with a different duration only raises a warning.
            If mTmpProduct.ObjectType <> EProductObjectType.Merchandize Then
                Dim tmpValidityCategoryValidationKey As GTmpKeyValidityCategory = catalogTMP.ValidityCategoryList.FindItem(tmpValidityCategoryKey.GetKey)
                If tmpValidityCategoryValidationKey IsNot Nothing Then
                    If Not tmpValidityCategoryKey.Duration.Equals(tmpValidityCategoryValidationKey.Duration) Then
                        Me.InitWarning(EPublishMessages.EInconsistentValidityDuration,
                                       String.Format("{0}, actual={1}, expected={2}", tpg.Ticket.GetKey(), tmpValidityCategoryKey.Duration, tmpValidityCategoryValidationKey.Duration), Me.GetType.Name)
                    End If
                End If
            End If

            ' The pair is added to the product, and the keys are registered at catalog level,
            ' first one per key. These lists drive the category, tax and price-group sections of
            ' PublishCatalog.
            Me.AddUniqueItem(tmpCustomerCategoryKey, mTmpProduct.ConsumerCategoryList)
            Me.AddUniqueItem(tpg.PriceGroup.GetPriceCategory(), mTmpProduct.PriceCategoryList)
            mTmpProduct.TicketPriceGroupList.Add(tpg, tpg.GetKey, Nothing, Nothing)

            If mTmpProduct.ObjectType <> EProductObjectType.Merchandize Then
                'Product with no data are not manage in Validity Category. they cannot be representing using the current duration
                Me.AddUniqueItem(tmpValidityCategoryKey, catalogTMP.ValidityCategoryList)
            End If
            Me.AddUniqueItem(tmpProductCategoryKey, catalogTMP.ProductCategoryList)
            Me.AddUniqueItem(tmpCustomerCategoryKey, catalogTMP.ConsumerCategoryList)
            Me.AddUniqueItem(taxKey, catalogTMP.TaxList)
            Me.AddUniqueItem(tpg.PriceGroup, catalogTMP.PriceGroupList)
        End If
        Return True

    End Function

    ''' <summary>
    ''' Collects the price group's more-infos that apply to this ticket's usage. Each one is
    ''' registered once at catalog level and added to the pair's fixed or variable list. An Image
    ''' more-info also sets the photo requirement: optional when freely editable, mandatory
    ''' otherwise.
    ''' </summary>
    Private Function PrepareProduct_MoreInfo(ByVal catalogTMP As GTmpCatalog, ByVal tpg As GTmpTicketPriceGroup, ByRef PhotoRequired As GDTACommon.NoOptionalMandatoryEnum) As Boolean
        Dim mi As New GTmpMoreInfo
        Dim MIMandatory As New GBasic.GBBoolean
        Dim MIActionCode As New GBasic.GBBoolean
        Dim MIMandatoryInVoucher As New GBasic.GBBoolean
        Dim MIStartDate As New GBasic.GBDate
        Dim MIEndDate As New GBasic.GBDate
        Dim MIMinUsage As Short
        Dim MISortOrder As Short
        Dim bFound As Boolean
        MLog.Log(GBasicCS.TraceLevel.TRC, "PrepareProduct_MoreInfo")

        bFound = tpg.Ticket.FindFirstLinkMoreInfoInPG(tpg.PriceGroup, mi, MIMandatory, MIActionCode, MIStartDate, MIEndDate, MIMinUsage, MISortOrder, MIMandatoryInVoucher)
        Do While bFound
            ' A more-info applies when the ticket usage reaches its minimum usage. For example,
            ' MinUsage 2 applies to usages 2 and 3 but not to usage 1.
            If tpg.Ticket.Usage >= MIMinUsage Then
                If mi.MIType = GData.GDeclaration.EMoreInfoType.Image Then
                    If mi.FreeEdit.Value Then
                        PhotoRequired = NoOptionalMandatoryEnum.optional
                    Else
                        PhotoRequired = NoOptionalMandatoryEnum.mandatory
                    End If
                End If

                ' The sort order comes from the link to the price group, so the catalog-level copy
                ' keeps the sort order of the first pair that registered it.
                mi.SortOrder = MISortOrder
                Me.AddUniqueItem(mi, catalogTMP.MoreInfoList)
                If Me.IsFixedMoreInfo(mi) Then
                    tpg.FixedMoreInfoList.Add(mi, Nothing, Nothing, Nothing)
                Else
                    tpg.MoreInfoList.Add(mi, Nothing, Nothing, Nothing)
                End If
            End If
            ' A new object is needed each time, because the current one is now held by the catalog
            ' and pair lists.
            mi = New GTmpMoreInfo
            bFound = tpg.Ticket.FindNextLinkMoreInfoInPG(mi, MIMandatory, MIActionCode, MIStartDate, MIEndDate, MIMinUsage, MISortOrder, MIMandatoryInVoucher)
        Loop
        Return True
    End Function
    ''' <summary>
    ''' A more-info is fixed only when its label is exactly "VALIDATION_CARD_REQUIRED" and its type
    ''' is Boolean; a missing label counts as not fixed.
    ''' </summary>
    Private Function IsFixedMoreInfo(ByVal mi As GData.GMoreInfo) As Boolean
        If mi Is Nothing OrElse mi.Label Is Nothing Then
            Return False
        End If
        Select Case mi.Label.Value
            Case "VALIDATION_CARD_REQUIRED"
                Return mi.MIType = GData.GDeclaration.EMoreInfoType.Boolean
            Case Else
                Return False
        End Select
    End Function
    ''' <summary>
    ''' Turns the ticket's calendar into a publishable period. It collects every period, across all
    ''' period types, whose end lies between the configured start and end dates. One period gives a
    ''' TimeRange; several go through the daily and weekly series checks; none gives an
    ''' unpublishable period with True. A missing calendar gives False.
    ''' </summary>
    Private Function PrepareValidityPeriod(ByVal ticket As GTmpTicket, ByRef period As GTmpTimePeriod) As Boolean
        Dim PubliCalendar As GCalendar
        Dim bExist As Boolean
        Dim tmpKey As GTmpKey
        PubliCalendar = GData.GDataProxy.GetCalendar(ticket.Calendar_CompanyCode, ticket.Calendar_Code, CType(ticket.Calendar_Type.Value, GData.GDeclaration.ECalendarType))
        bExist = Not PubliCalendar Is Nothing
        tmpKey = New GTmpKey(ticket.Calendar_CompanyCode, ticket.Calendar_Code)
        If bExist Then
            Dim pt As New GPeriodType
            Dim tmpPeriods As New GGenericCollection(Of GPeriod)
            bExist = GGlobal.GDataGDGlobal_definst.GD.FindFirstPeriodType(PubliCalendar.CompanyCode, PubliCalendar.CType, PubliCalendar.Code, pt)
            Do While bExist
                Dim per As New GPeriod
                Dim bFoundper As Boolean = pt.FindFirstPeriod(per)
                Do While bFoundper
                    ' Only the period's end date is tested against the configured season; its
                    ' start may lie before the season start.
                    If GGlobal.GDataGDGlobal_definst.GD.GDConfig.StartDate.IsInfTo(per.EndDate) AndAlso GGlobal.GDataGDGlobal_definst.GD.GDConfig.EndDate.IsSupTo(per.EndDate) Then
                        tmpPeriods.Add(per, pt.Code.Value & per.InternalRef.ToString, Nothing, Nothing)
                    End If
                    per = New GPeriod
                    bFoundper = pt.FindNextPeriod(per)
                Loop
                bExist = GGlobal.GDataGDGlobal_definst.GD.FindNextPeriodType(pt)
            Loop
            Dim validityTp As GDTACommon.TimePeriod
            ' Item(1) is the first element of the 1-based collection. The single period's bounds
            ' are converted with ToLocalTime.
            If tmpPeriods.Count = 1 Then
                Dim tmpValidity As New GDTACommon.TimeRange
                tmpValidity.Id = tmpKey.GetKey
                tmpValidity.Start = tmpPeriods.Item(1).StartDate.Value.ToLocalTime
                tmpValidity.End = tmpPeriods.Item(1).EndDate.Value.ToLocalTime
                period = New GTmpTimePeriod(tmpKey, True, tmpValidity)
                Return True
            ElseIf tmpPeriods.Count > 1 Then
                validityTp = Nothing
                bExist = Me.CheckDailyPeriod(tmpPeriods, validityTp)
                period = New GTmpTimePeriod(tmpKey, bExist, validityTp)
                Return bExist
            Else
                period = New GTmpTimePeriod(tmpKey, False, Nothing)
                Return True
            End If
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Checks whether the periods form one daily series. Each must last at most 24 hours and share
    ''' the first period's start and end time of day. Any gap of more than 24 hours between one
    ''' period's end and the next start sends the decision to CheckWeeklyPeriod.
    ''' </summary>
    Private Function CheckDailyPeriod(ByVal pers As GGenericCollection(Of GPeriod), ByRef tperiod As GDTACommon.TimePeriod) As Boolean
        ' Times are placed on day 1 of year 1, so Date.Compare compares only the time of day.
        Dim StartTime As Date = New Date(1, 1, 1, pers.Item(1).StartDate.Value.Hour, pers.Item(1).StartDate.Value.Minute, pers.Item(1).StartDate.Value.Second)
        Dim EndTime As Date = New Date(1, 1, 1, pers.Item(1).EndDate.Value.Hour, pers.Item(1).EndDate.Value.Minute, pers.Item(1).EndDate.Value.Second)
        Dim lastStop As Date = pers.Item(1).StartDate.Value
        Dim bHasGap As Boolean = False
        tperiod = Nothing

        For Each p As GPeriod In pers
            If Math.Abs(DateDiff(DateInterval.Hour, p.EndDate.Value, p.StartDate.Value)) > 24 Then
                Return False
            End If


            If Date.Compare(StartTime, New Date(1, 1, 1, p.StartDate.Value.Hour, p.StartDate.Value.Minute, p.StartDate.Value.Second)) <> 0 Then
                Return False
            End If

            If (Date.Compare(EndTime, New Date(1, 1, 1, p.EndDate.Value.Hour, p.EndDate.Value.Minute, p.EndDate.Value.Second)) <> 0) Then
                Return False
            End If

            ' lastStop starts at the first period's own start, so the first comparison is always 0
            ' hours. For example, periods on Monday and Wednesday at 08:00-17:00 have a gap of 39
            ' hours and set bHasGap.
            If Math.Abs(DateDiff(DateInterval.Hour, p.StartDate.Value, lastStop)) > 24 Then
                bHasGap = True
            End If
            lastStop = p.EndDate.Value
        Next
        ' Currently bHasGap is not supported.
        ' Cause removing of ticket on the catalog. this ticket must be manage separately
        If Not bHasGap Then
            ' The daily series is valid from the first period's start to the last period's end,
            ' and its id is empty because PublishTimePeriods replaces it with the calendar key.
            Dim tp As New DailyTimePeriodSeries()
            tp.EndTime = EndTime
            tp.Id = ""
            tp.StartTime = StartTime
            tp.ValidFrom = pers.Item(1).StartDate.Value
            tp.ValidFromSpecified = True
            tp.ValidTo = pers.Item(pers.Count).EndDate.Value
            tp.ValidToSpecified = True
            tperiod = tp
            Return True
        Else
            Return CheckWeeklyPeriod(pers, tperiod)
        End If
    End Function
    ''' <summary>
    ''' Builds a weekday pattern. Every weekday on which a period starts is marked True, and every
    ''' weekday skipped between periods is marked False. A day marked both ways fails the check.
    ''' Gaps that cover more than 7 days, counting the days since the last gap plus the skipped
    ''' days, also fail.
    ''' </summary>
    Private Function CheckWeeklyPeriod(ByVal pers As GGenericCollection(Of GPeriod), ByRef tperiod As GDTACommon.TimePeriod) As Boolean
        ' The counter starts at -1 because the first period is compared with its own start (0
        ' hours) and brings it to 0.
        Dim nbrDayToAdd As Integer = -1
        Dim LastDate As Date = pers.Item(1).StartDate.Value
        Dim tmpWeekList As New GGenericCollection(Of GBasic.GBBoolean)
        Dim nbrHour As Integer = 0

        For Each per As GPeriod In pers
            ' The gap is measured from the previous period's end. Under 24 hours counts as the
            ' next consecutive day; 24 hours or more is a gap whose skipped weekdays are walked
            ' below.
            nbrHour = CInt(Math.Abs(DateDiff(DateInterval.Hour, per.StartDate.Value, LastDate)))
            If nbrHour < 24 Then
                nbrDayToAdd += 1
            Else
                If nbrDayToAdd > 7 Then
                    Return False
                End If
                If nbrDayToAdd + (nbrHour \ 24) > 7 Then
                    Return False
                End If

                Dim hasNext As Boolean = True
                Dim i As Integer = 1
                ' The walk keeps the previous end time of day and stops once it passes the next
                ' start. For example, Monday to Friday 08:00-17:00 walks from Friday 17:00 over
                ' Saturday and Sunday, then reaches Monday 17:00 and stops, so Saturday and Sunday
                ' are marked False.
                Dim currentDate As Date = DateAdd(DateInterval.Day, i, LastDate)
                While hasNext
                    Dim day As DayOfWeek = currentDate.DayOfWeek()
                    If tmpWeekList.ExistItem(day.ToString()) Then
                        ' A weekday skipped now but used earlier fails the check, because the
                        ' series cannot be one fixed weekly pattern.
                        If tmpWeekList(day.ToString()).Value Then
                            Return False
                        End If
                    Else
                        tmpWeekList.Add(New GBasic.GBBoolean(False), day.ToString(), Nothing, Nothing)
                    End If
                    i += 1
                    currentDate = DateAdd(DateInterval.Day, i, LastDate)
                    If Date.Compare(currentDate, per.StartDate.Value) > 0 Then
                        hasNext = False
                    End If
                End While
                nbrDayToAdd = 0
            End If
            LastDate = per.EndDate.Value
            ' The period's start weekday must never have been skipped before. For example, if one
            ' week runs Monday to Friday and the next also has a Saturday period, Saturday was
            ' marked False during the first weekend walk, and the check fails.
            Dim currentDay As DayOfWeek = per.StartDate.Value.DayOfWeek
            If tmpWeekList.ExistItem(currentDay.ToString()) Then
                If tmpWeekList(currentDay.ToString()).Value = False Then
                    Return False
                End If
            Else
                tmpWeekList.Add(New GBasic.GBBoolean(True), currentDay.ToString(), Nothing, Nothing)
            End If
        Next

        ' The start and end times come from the first period only; unlike CheckDailyPeriod, this
        ' method does not compare the times of day of the other periods.
        Dim wts = New WeekdayTimePeriodSeries()
        wts.EndTime = New Date(1, 1, 1, pers.Item(1).EndDate.Value.Hour, pers.Item(1).EndDate.Value.Minute, pers.Item(1).EndDate.Value.Second)
        wts.Id = ""
        wts.StartTime = New Date(1, 1, 1, pers.Item(1).StartDate.Value.Hour, pers.Item(1).StartDate.Value.Minute, pers.Item(1).StartDate.Value.Second)
        wts.ValidFrom = pers.Item(1).StartDate.Value
        wts.ValidFromSpecified = True
        wts.ValidTo = pers.Item(pers.Count).EndDate.Value
        wts.ValidToSpecified = True

        ' A weekday no period reached is not used.
        For Each day As DayOfWeek In [Enum].GetValues(GetType(DayOfWeek))
            If Not tmpWeekList.ExistItem(day.ToString()) Then tmpWeekList.Add(New GBasic.GBBoolean(False), day.ToString(), Nothing, Nothing)
        Next
        ' The weekdays are listed in fixed Sunday-to-Saturday order, and only the days marked True
        ' are included.
        Dim daysOfWeek = New List(Of DayOfWeekEnum)()
        If tmpWeekList(DayOfWeek.Sunday.ToString()).Value Then
            daysOfWeek.Add(DayOfWeekEnum.Sunday)
        End If
        If tmpWeekList(DayOfWeek.Monday.ToString()).Value Then
            daysOfWeek.Add(DayOfWeekEnum.Monday)
        End If
        If tmpWeekList(DayOfWeek.Tuesday.ToString()).Value Then
            daysOfWeek.Add(DayOfWeekEnum.Tuesday)
        End If
        If tmpWeekList(DayOfWeek.Wednesday.ToString()).Value Then
            daysOfWeek.Add(DayOfWeekEnum.Wednesday)
        End If
        If tmpWeekList(DayOfWeek.Thursday.ToString()).Value Then
            daysOfWeek.Add(DayOfWeekEnum.Thursday)
        End If
        If tmpWeekList(DayOfWeek.Friday.ToString()).Value Then
            daysOfWeek.Add(DayOfWeekEnum.Friday)
        End If
        If tmpWeekList(DayOfWeek.Saturday.ToString()).Value Then
            daysOfWeek.Add(DayOfWeekEnum.Saturday)
        End If

        wts.Weekdays = daysOfWeek.ToArray
        tperiod = wts
        Return True
    End Function
    ''' <summary>
    ''' Connects access control for the contract's company and turns a failure into an
    ''' EACConnectionFailed error, so callers only need to return False.
    ''' </summary>
    Private Function ConnectCurrentAccessControl() As Boolean
        If GAccessControl.CurrentAccessControl.Connect(Me._pc.Contract_CompanyCode.Value).Value = False Then
            InitError(EPublishMessages.EACConnectionFailed, "ConnectCurrentAccessControl failed", MethodBase.GetCurrentMethod().Name)
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Every AddUniqueItem overload keeps the first item for a given key and ignores later ones
    ''' with the same key, so the first pair that registers a key decides what is stored.
    ''' </summary>
    Private Overloads Sub AddUniqueItem(ByVal item As GTmpKeyProductCategory, ByVal list As GBasic.GGenericCollection(Of GTmpKeyProductCategory))
        If Not list.ExistItem(item.GetKey) Then
            list.Add(item, item.GetKey, Nothing, Nothing)
        End If
    End Sub
    Private Overloads Sub AddUniqueItem(ByVal item As GTmpKeyValidityCategory, ByVal list As GBasic.GGenericCollection(Of GTmpKeyValidityCategory))
        If Not list.ExistItem(item.GetKey) Then
            list.Add(item, item.GetKey, Nothing, Nothing)
        End If
    End Sub

    Private Overloads Sub AddUniqueItem(ByVal item As GTmpMoreInfo, ByVal list As GBasic.GGenericCollection(Of GTmpMoreInfo))
        If Not list.ExistItem(item.GetKey) Then
            list.Add(item, item.GetKey, Nothing, Nothing)
        End If
    End Sub
    Private Overloads Sub AddUniqueItem(ByVal item As GTmpPriceGroup, ByVal list As GBasic.GGenericCollection(Of GTmpPriceGroup))
        If Not list.ExistItem(item.GetKey) Then
            list.Add(item, item.GetKey, Nothing, Nothing)
        End If
    End Sub
    Private Overloads Sub AddUniqueItem(ByVal item As GTmpKey, ByVal list As GBasic.GGenericCollection(Of GTmpKey))
        If Not list.ExistItem(item.GetKey) Then
            list.Add(item, item.GetKey, Nothing, Nothing)
        End If
    End Sub
    Private Overloads Sub AddUniqueItem(ByVal item As String, ByVal list As GBasic.GGenericCollection(Of String))
        If Not list.ExistItem(item) Then
            list.Add(item, item, Nothing, Nothing)
        End If
    End Sub

#Region "Localization"
    ''' <summary>
    ''' Looks up the customer type, takes its best label for the language and strips it with
    ''' Localization_CleanLabel. A fallback language only raises a warning, and the method returns
    ''' False only when the customer type cannot be loaded.
    ''' </summary>
    Private Function Localization_FindConsumerCategoryLabel(ByVal publisher As GPublisher, ByVal item As GTmpKey, _
                                                            ByVal ExpectedLanguage As GData.GDeclaration.EListLanguage, _
                                                            ByRef LocalizedLabel As String) As Boolean
        Dim pl As New GData.GLabelView
        Dim ct As GData.GCustomerType = Nothing
        If Me._proxy.GetCustomerType(item, ct) = False Then
            Return False
        End If
        pl = GData.GCustomerType.FindBestLabel(ct, ExpectedLanguage)

        If pl.Language <> ExpectedLanguage Then
            publisher.InitWarning(EPublishMessages.ELocalizedLabelNotFound, item.GetKey & " " & GGlobal.GDataGDGlobal_definst.GD.MMessage.FindMessage(67, ExpectedLanguage), MethodBase.GetCurrentMethod().Name)
        End If
        LocalizedLabel = Localization_CleanLabel(pl.Label)
        Return True
    End Function
    ''' <summary>
    ''' Same pattern for product types. A missing product type returns False, and a label in another
    ''' language is still returned with a warning.
    ''' </summary>
    Private Function Localization_FindProductCategoryLabel(ByVal publisher As GPublisher, ByVal item As GTmpKey, _
                                                           ByVal ExpectedLanguage As GData.GDeclaration.EListLanguage, _
                                                           ByRef LocalizedLabel As String) As Boolean

        Dim pl As New GData.GLabelView
        Dim pt As GData.GProductType = Nothing
        If Me._proxy.GetProductType(item, pt) = False Then
            Return False
        End If
        pl = GData.GProductType.FindBestLabel(pt, ExpectedLanguage)

        If pl.Language <> ExpectedLanguage Then
            publisher.InitWarning(EPublishMessages.ELocalizedLabelNotFound, item.GetKey & " " & GGlobal.GDataGDGlobal_definst.GD.MMessage.FindMessage(67, ExpectedLanguage), MethodBase.GetCurrentMethod().Name)
        End If
        LocalizedLabel = Localization_CleanLabel(pl.Label)
        Return True
    End Function
    ''' <summary>
    ''' A key with a validity record uses that record's label. Otherwise the unit's label is used,
    ''' prefixed by the duration value. For example, duration 3 with unit label "Days" gives "3
    ''' Days". Only a key with neither record returns False.
    ''' </summary>
    Private Function Localization_FindValidityCategoryLabel(ByVal publisher As GPublisher, ByVal item As GTmpKeyValidityCategory, _
                                                            ByVal ExpectedLanguage As GData.GDeclaration.EListLanguage, _
                                                            ByRef LocalizedLabel As String) As Boolean

        Dim pl As New GData.GLabelView
        Dim p As GData.GValidity = Nothing
        If Me._proxy.GetValidity(item, p) Then
            pl = GData.GValidity.FindBestLabel(p, ExpectedLanguage)
        Else
            Dim u As GData.GUnit = Nothing
            If Me._proxy.GetUnit(item, u) = False Then
                Return False
            End If
            pl = GData.GUnit.FindBestLabel(u, ExpectedLanguage)
            pl.Label = String.Format("{0} {1}", item.Duration.Value, pl.Label)
        End If

        If pl.Language <> ExpectedLanguage Then
            publisher.InitWarning(EPublishMessages.ELocalizedLabelNotFound, item.GetKey & " " & GGlobal.GDataGDGlobal_definst.GD.MMessage.FindMessage(67, ExpectedLanguage), MethodBase.GetCurrentMethod().Name)
        End If
        LocalizedLabel = Localization_CleanLabel(pl.Label)
        Return True
    End Function
    ''' <summary>
    ''' Reads the ticket label directly from the ticket, so this lookup cannot fail; it only warns
    ''' when it falls back to another language.
    ''' </summary>
    Private Function Localization_FindProductLabel(ByVal publisher As GPublisher, ByVal TmpTicket As GTmpTicket, _
                                                   ByVal ExpectedLanguage As GData.GDeclaration.EListLanguage, _
                                                   ByRef LocalizedLabel As String) As Boolean
        Dim pl As GData.GLabelView
        pl = GData.GTicket.FindBestLabel(TmpTicket, ExpectedLanguage)
        If pl.Language <> ExpectedLanguage Then
            publisher.InitWarning(EPublishMessages.ELocalizedLabelNotFound, TmpTicket.GetKey & " " & GGlobal.GDataGDGlobal_definst.GD.MMessage.FindMessage(67, ExpectedLanguage), MethodBase.GetCurrentMethod().Name)
        End If
        LocalizedLabel = Localization_CleanLabel(pl.Label)
        Return True
    End Function
    ''' <summary>
    ''' The company is loaded through the proxy, and an unknown company code returns False; the
    ''' callers then skip the label or warn.
    ''' </summary>
    Private Function Localization_FindCompanyLabel(ByVal publisher As GPublisher, ByVal CompanyCode As GBasic.GBString, ByVal ExpectedLanguage As GData.GDeclaration.EListLanguage, ByRef LocalizedLabel As String) As Boolean
        Dim pl As New GData.GLabelView
        Dim p As New GData.GCompany
        If Me._proxy.GetCompany(CompanyCode.Value, p) = False Then
            Return False
        End If
        pl = GData.GCompany.FindBestLabel(p, ExpectedLanguage)
        If pl.Language <> ExpectedLanguage Then
            publisher.InitWarning(EPublishMessages.ELocalizedLabelNotFound, CompanyCode.Value & " " & GGlobal.GDataGDGlobal_definst.GD.MMessage.FindMessage(67, ExpectedLanguage), MethodBase.GetCurrentMethod().Name)
        End If
        LocalizedLabel = Localization_CleanLabel(pl.Label)
        Return True
    End Function
    ''' <summary>
    ''' The price group is passed as a GData.GPriceGroup, and no lookup is needed, so the method
    ''' always returns True.
    ''' </summary>
    Private Function Localization_FindPriceCategoryLabel(ByVal publisher As GPublisher, ByVal pg As GTmpPriceGroup, _
                                                         ByVal ExpectedLanguage As GData.GDeclaration.EListLanguage, _
                                                         ByRef LocalizedLabel As String) As Boolean
        Dim pl As GData.GLabelView
        pl = GData.GPriceGroup.FindBestLabel(
                        CType(pg, GData.GPriceGroup),
                        ExpectedLanguage)

        If pl.Language <> ExpectedLanguage Then
            publisher.InitWarning(EPublishMessages.ELocalizedLabelNotFound, pg.GetKey & " " & GGlobal.GDataGDGlobal_definst.GD.MMessage.FindMessage(67, ExpectedLanguage), MethodBase.GetCurrentMethod().Name)
        End If
        LocalizedLabel = Localization_CleanLabel(pl.Label)
        Return True
    End Function
    Private Function Localization_FindMoreInfoLabel(ByVal publisher As GPublisher, ByVal mi As GTmpMoreInfo, _
                                                    ByVal ExpectedLanguage As GData.GDeclaration.EListLanguage, _
                                                    ByRef LocalizedLabel As String) As Boolean

        Dim pl As GData.GLabelView
        pl = GData.GMoreInfo.FindBestLabel(
                        CType(mi, GData.GMoreInfo),
                        ExpectedLanguage)

        If pl.Language <> ExpectedLanguage Then
            publisher.InitWarning(EPublishMessages.ELocalizedLabelNotFound, mi.GetKey & " " & GGlobal.GDataGDGlobal_definst.GD.MMessage.FindMessage(67, ExpectedLanguage), MethodBase.GetCurrentMethod().Name)
        End If
        LocalizedLabel = Localization_CleanLabel(pl.Label)
        Return True
    End Function
    Private Function Localization_FindInfoListItemLabel(ByVal publisher As GPublisher, ByVal ili As GData.GInfoListItem,
                                                        ByVal ExpectedLanguage As GData.GDeclaration.EListLanguage,
                                                        ByRef LocalizedLabel As String) As Boolean

        Dim pl As GData.GLabelView
        pl = GData.GInfoListItem.FindBestLabel(
                        ili,
                        ExpectedLanguage)

        ' Info list items have no GetKey here, so the warning identifies them by company, list
        ' code and item code.
        If pl.Language <> ExpectedLanguage Then
            Dim iliKey As String = $"{ili.CompanyCode.Value}-{ili.InfoList_Code.Value}-{ili.Code.Value}"
            publisher.InitWarning(EPublishMessages.ELocalizedLabelNotFound, iliKey & " " & GGlobal.GDataGDGlobal_definst.GD.MMessage.FindMessage(67, ExpectedLanguage), MethodBase.GetCurrentMethod().Name)
        End If
        LocalizedLabel = Localization_CleanLabel(pl.Label)
        Return True
    End Function
    ''' <summary>
    ''' Returns the same text once for each supported language; an empty language list gives an
    ''' empty array.
    ''' </summary>
    Private Function Localization_GetLocalizedTexts(ByVal LanguageList As List(Of GSupportedLanguage), ByVal Label As String) As LocalizedText()
        Dim localizedlabels As New List(Of LocalizedText)
        Dim localizedLabel As LocalizedText
        For Each l As GSupportedLanguage In LanguageList
            localizedLabel = New LocalizedText()
            localizedLabel.LanguageCode = GetDTALanguageCode(l.LanguageCode)
            localizedLabel.Text = Label
            localizedlabels.Add(localizedLabel)
        Next
        Return localizedlabels.ToArray
    End Function

    ' TITAN doesn't understand all character in the editor as restricted ASCII only. 
    ' Special encoding of characters for security, Only the first part must be kept
    Private Function Localization_CleanLabel(ByVal label As String) As String
        ' Only the part before the first "|" is kept. For example, "Day|x" becomes "Day". A label
        ' that starts with "|", or has no "|", is returned unchanged.
        If label.Contains("|") And Not label.StartsWith("|") Then
            Return label.Substring(0, label.IndexOf("|"c))
        Else
            Return label
        End If
    End Function
#End Region

    ''' <summary>
    ''' Both InitError overloads fill the global error through GGlobal, with this publisher's type
    ''' name as the class. They do not throw, so callers must return False themselves.
    ''' </summary>
    Private Overloads Sub InitError(ByVal errNum As GGlobal.EPublishMessages, ByVal Info As String, ByVal MethodName As String)
        GGlobal.InitError(errNum, Info, MyBase.GetType().Name, MethodName)
    End Sub
    Private Overloads Sub InitError(ByVal message As String, ByVal info As String, ByVal MethodName As String)
        GGlobal.InitError(message, info, MyBase.GetType().Name, MethodName)
    End Sub

    ''' <summary>
    ''' Filters warnings by the configured warning mask. Only the four listed messages can be
    ''' switched off; every other warning is always raised and reported through OnErrorEvent.
    ''' </summary>
    Friend Overloads Sub InitWarning(ByVal errNum As GGlobal.EPublishMessages, ByVal Info As String, ByVal methodName As String)
        Dim warningAllowed As Boolean

        Select Case errNum
            Case GGlobal.EPublishMessages.ELocalizedLabelNotFound
                warningAllowed = IsWarningAllowed(GDta.GDeclaration.EPublishWarning.EPW_LOCALIZATION)
            Case GGlobal.EPublishMessages.ETicketNotEncodable
                warningAllowed = IsWarningAllowed(GDta.GDeclaration.EPublishWarning.EPW_NOT_ENCODABLE)
            Case GGlobal.EPublishMessages.ETextFieldNotManaged
                warningAllowed = IsWarningAllowed(GDta.GDeclaration.EPublishWarning.EPW_MMUNMANAGED)
            Case GGlobal.EPublishMessages.EOptionalLinkedTicketMoreInfoNotManaged
                warningAllowed = IsWarningAllowed(GDta.GDeclaration.EPublishWarning.EPW_MMOPTIONAL)
            Case Else
                warningAllowed = True
        End Select

        If warningAllowed Then
            GGlobal.InitWarning(errNum, Info, MyBase.GetType().Name, methodName)
            MyBase.OnErrorEvent(GBasicGBGlobal_definst.GB.Error)
        End If
    End Sub

    ''' <summary>
    ''' Tests whether every bit of the level is set in the configured mask. For example, if the
    ''' level were 4 and the mask 5, then 4 And 5 is 4 and the warning is allowed; with a mask of 1
    ''' the result is 0 and it is suppressed.
    ''' </summary>
    Private Function IsWarningAllowed(ByVal level As GDta.GDeclaration.EPublishWarning) As Boolean
        Return (CInt(level) And MyBase._config.PublishWarning) = level
    End Function

    ''' <summary>
    ''' OPOS publishing needs an ACOPOS or XML publish type and access control that supports the
    ''' OPOS format; many structural rules above become errors instead of warnings under it.
    ''' </summary>
    Friend Function IsOposPublishing() As Boolean
        Return (Me._pc.PublishType = GDta.GDeclaration.EPublishType.EPT_ACOPOS Or Me._pc.PublishType = GDta.GDeclaration.EPublishType.EPT_XML) AndAlso
               GAccessControl.CurrentAccessControl.IsAccessControlFeatureSupported(GAccessControl.AccessControlFeaturesEnum.UseOPOSFormat)
    End Function

    ''' <summary>
    ''' Stricter than IsOposPublishing: print masks are published only for the ACOPOS type, not for
    ''' XML.
    ''' </summary>
    Friend Function IsPrintMaskPublishing() As Boolean
        Return Me._pc.PublishType = GDta.GDeclaration.EPublishType.EPT_ACOPOS AndAlso
               GAccessControl.CurrentAccessControl.IsAccessControlFeatureSupported(GAccessControl.AccessControlFeaturesEnum.UseOPOSFormat)
    End Function
End Class
