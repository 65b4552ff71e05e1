' Stand-in for the host program's GDta library (partner publishing): not the host's code. It holds
' only the members the plug-in and its example call (shared/host-api.md §1.4), reading and writing
' the stand-in database (stubs/db).
Imports GBasic
Imports GData

Namespace GDta.GDeclaration
    Public Enum ELastPublishState
        EPSTPublished = 1
        EPSTError
    End Enum

    ''' <summary>
    ''' None: the partner's tickets are not checked by an access control.
    ''' </summary>
    Public Enum EControlType
        None
        AccessControl
    End Enum

    ''' <summary>
    ''' 0 publishes the exchange format alone.
    ''' </summary>
    Public Enum EPublishType
        EPT_ACOPOS = 1
        EPT_XML
    End Enum

    ''' <summary>
    ''' Bits of a partner's publish-warning mask.
    ''' </summary>
    Public Enum EPublishWarning
        EPW_LOCALIZATION = 1
        EPW_NOT_ENCODABLE = 2
        EPW_MMUNMANAGED = 4
        EPW_MMOPTIONAL = 8
    End Enum
End Namespace

Namespace GDta
    ''' <summary>
    ''' What the host asks of a publishing plug-in besides Publish: its start, the HTML log and
    ''' the catalogue reports.
    ''' </summary>
    Public MustInherit Class GDTAPublisher
        Public MustOverride Function Init() As Boolean
        Public MustOverride Sub LogMakerInit(webPartnerCode As String)
        Public MustOverride Sub AddTableHead(webPartner As GPartner)
        Public MustOverride Sub AddContractLine(pc As GPartnerContract)
        Public MustOverride Sub AddLine(message As String)
        Public MustOverride Sub AddLine(note As String, message As String)
        Public MustOverride Sub AddErrorLine(err As GError)
        Public MustOverride Sub AddLineResult(resultOK As Boolean)
        Public MustOverride Sub LogMakerDispose()
        Public MustOverride Function GetFilePath(webPartnerCode As String) As String
        Public MustOverride Function PrintDetailledCatalogue(ticketCatalogue As GTicketCatalogue, contractor As GContractor) As Boolean
        Public MustOverride Function PrintObjectInLanguage(ticketCatalogue As GTicketCatalogue, contractor As GContractor) As Boolean
        Public MustOverride Function IsLanguageInDTAEnum(language As GData.GDeclaration.EListLanguage) As Boolean
    End Class

    Public Class GSupportedLanguage
        Public LanguageCode As GData.GDeclaration.EListLanguage
    End Class

    Public Class GSupportedManufacturer
        Public ManufacturerCode As New GBString
    End Class

    ''' <summary>
    ''' A partner's publishing configuration.
    ''' </summary>
    Public Class GPublishConfig
        Public ACType As GDeclaration.EControlType
        Public PublishWarning As Integer
        Public SupportedLanguages As New List(Of GSupportedLanguage)
        Public SupportedManufacturers As New List(Of GSupportedManufacturer)

        ''' <summary>
        ''' Reads the configuration of a partner; False when it has none.
        ''' </summary>
        Public Function Find(partner As GPartner) As Boolean
            Dim args = {partner.CompanyCode.Value, partner.Code.Value}
            If Not GDb.Load(Me, "PartnerConfig", "Partner_CompanyCode=@p0 AND Partner_Code=@p1", args) Then Return False
            For Each row As DataRow In GDb.Table("SELECT LanguageCode FROM PartnerLanguage WHERE Partner_CompanyCode=@p0 AND Partner_Code=@p1 ORDER BY SortOrder", args).Rows
                SupportedLanguages.Add(New GSupportedLanguage With {.LanguageCode = CType(CInt(row(0)), GData.GDeclaration.EListLanguage)})
            Next
            For Each row As DataRow In GDb.Table("SELECT ManufacturerCode FROM PartnerManufacturer WHERE Partner_CompanyCode=@p0 AND Partner_Code=@p1 ORDER BY ManufacturerCode", args).Rows
                SupportedManufacturers.Add(New GSupportedManufacturer With {.ManufacturerCode = New GBString(CStr(row(0)))})
            Next
            Return True
        End Function
    End Class

    ''' <summary>
    ''' A publishing plug-in: the host hands it the partner's configuration, calls Publish for a
    ''' contract and handles the events it raises.
    ''' </summary>
    Public MustInherit Class GPublisherBase
        Protected _config As New GPublishConfig

        Public Event ErrorEvent(err As GError)
        Public Event BeforePublishing(stepCount As Integer)
        Public Event PublishingStep()
        Public Event AfterAllSteps()

        Public Property Config As GPublishConfig
            Get
                Return _config
            End Get
            Set(value As GPublishConfig)
                _config = value
            End Set
        End Property

        Public MustOverride Function Publish(cashDeskCode As String, pc As GPartnerContract) As Boolean

        Protected Sub OnErrorEvent(err As GError)
            RaiseEvent ErrorEvent(err)
        End Sub

        Protected Sub OnBeforePublishing(stepCount As Integer)
            RaiseEvent BeforePublishing(stepCount)
        End Sub

        Protected Sub OnPublishingStep()
            RaiseEvent PublishingStep()
        End Sub

        Protected Sub OnAfterAllSteps()
            RaiseEvent AfterAllSteps()
        End Sub
    End Class

    Public Class GPartner
        Public CompanyCode As New GBString
        Public Code As New GBString
        Public Label As New GBString

        Public Function Find(companyCode As String, code As String) As Boolean
            Return GDb.Load(Me, "Partner", "CompanyCode=@p0 AND Code=@p1", companyCode, code)
        End Function
    End Class

    ''' <summary>
    ''' A contract published for a partner, with the state of its last publication.
    ''' </summary>
    Public Class GPartnerContract
        Public Partner_CompanyCode As New GBString
        Public Partner_Code As New GBString
        Public Contract_CompanyCode As New GBString
        Public Contract_Code As New GBString
        Public CashDeskCode As New GBString
        Public LastPublishState As GDeclaration.ELastPublishState
        Public LastPublishDate As New GBDate
        Public PublishType As GDeclaration.EPublishType
        Public DepotAllowed As New GBBoolean

        ''' <summary>
        ''' The contracts of a partner, in code order.
        ''' </summary>
        Public Shared Function FindAll(partner As GPartner) As List(Of GPartnerContract)
            Dim result As New List(Of GPartnerContract)
            For Each row As DataRow In GDb.Table("SELECT * FROM PartnerContract WHERE Partner_CompanyCode=@p0 AND Partner_Code=@p1 ORDER BY Contract_Code", partner.CompanyCode.Value, partner.Code.Value).Rows
                Dim pc As New GPartnerContract
                GDb.Fill(pc, row)
                result.Add(pc)
            Next
            Return result
        End Function

        ''' <summary>
        ''' Saves the publish state and date.
        ''' </summary>
        Public Function Update(commit As Boolean) As Boolean
            Return GDb.Execute("UPDATE PartnerContract SET LastPublishState=@p0, LastPublishDate=@p1 WHERE Partner_CompanyCode=@p2 AND Partner_Code=@p3 AND Contract_CompanyCode=@p4 AND Contract_Code=@p5", commit,
                               CInt(LastPublishState), If(LastPublishDate.Value = Date.MinValue, CObj(DBNull.Value), LastPublishDate.Value),
                               Partner_CompanyCode.Value, Partner_Code.Value, Contract_CompanyCode.Value, Contract_Code.Value) = 1
        End Function

        Public Function DeleteAllPublishedTickets(commit As Boolean) As Boolean
            Dim keys = {Partner_CompanyCode.Value, Partner_Code.Value, Contract_CompanyCode.Value, Contract_Code.Value}
            Const Tickets As String = "FROM PublishedTicket WHERE " & PartnerContractRow.Keys
            GDb.Execute("DELETE FROM PublishedProperty WHERE (PublishedTicket_CompanyCode, PublishedTicket_InternalRef) IN (SELECT CompanyCode, InternalRef " & Tickets & ")", False, keys)
            GDb.Execute("DELETE " & Tickets, commit, keys)
            Return True
        End Function
    End Class

    ''' <summary>
    ''' The catalogue XML stored for a partner contract.
    ''' </summary>
    Public Class GTicketCatalogue
        Public Partner_CompanyCode As New GBString
        Public Partner_Code As New GBString
        Public Contract_CompanyCode As New GBString
        Public Contract_Code As New GBString
        Public Catalogue As New GBString

        Public Sub New()
        End Sub

        Public Sub New(pc As GPartnerContract, catalogue As String)
            PartnerContractRow.Copy(pc, Me)
            Me.Catalogue.Value = catalogue
        End Sub

        Public Function Find(pc As GPartnerContract) As Boolean
            Return PartnerContractRow.Find(Me, "TicketCatalogue", pc)
        End Function

        Public Function Delete(commit As Boolean) As Boolean
            Return PartnerContractRow.Delete(Me, "TicketCatalogue", commit)
        End Function

        Public Function AddNew(commit As Boolean) As Boolean
            Return GDb.Insert(Me, "TicketCatalogue", commit)
        End Function
    End Class

    ''' <summary>
    ''' The contractor XML stored for a partner contract.
    ''' </summary>
    Public Class GContractor
        Public Partner_CompanyCode As New GBString
        Public Partner_Code As New GBString
        Public Contract_CompanyCode As New GBString
        Public Contract_Code As New GBString
        Public Contractor As New GBString

        Public Sub New()
        End Sub

        Public Sub New(pc As GPartnerContract, contractor As String)
            PartnerContractRow.Copy(pc, Me)
            Me.Contractor.Value = contractor
        End Sub

        Public Function Find(pc As GPartnerContract) As Boolean
            Return PartnerContractRow.Find(Me, "Contractor", pc)
        End Function

        Public Function Delete(commit As Boolean) As Boolean
            Return PartnerContractRow.Delete(Me, "Contractor", commit)
        End Function

        Public Function AddNew(commit As Boolean) As Boolean
            Return GDb.Insert(Me, "Contractor", commit)
        End Function
    End Class

    ''' <summary>
    ''' Rows keyed by partner and contract, as the stored catalogue, contractor and lock are.
    ''' </summary>
    Friend Module PartnerContractRow
        Friend Const Keys As String = "Partner_CompanyCode=@p0 AND Partner_Code=@p1 AND Contract_CompanyCode=@p2 AND Contract_Code=@p3"

        Friend Sub Copy(pc As GPartnerContract, row As Object)
            Dim target As Object = row
            target.Partner_CompanyCode.Value = pc.Partner_CompanyCode.Value
            target.Partner_Code.Value = pc.Partner_Code.Value
            target.Contract_CompanyCode.Value = pc.Contract_CompanyCode.Value
            target.Contract_Code.Value = pc.Contract_Code.Value
        End Sub

        Friend Function Find(row As Object, tableName As String, partnerCompanyCode As String, partnerCode As String, contractCompanyCode As String, contractCode As String) As Boolean
            Return GDb.Load(row, tableName, Keys, partnerCompanyCode, partnerCode, contractCompanyCode, contractCode)
        End Function

        Friend Function Find(row As Object, tableName As String, pc As GPartnerContract) As Boolean
            Return Find(row, tableName, pc.Partner_CompanyCode.Value, pc.Partner_Code.Value, pc.Contract_CompanyCode.Value, pc.Contract_Code.Value)
        End Function

        Friend Function Delete(row As Object, tableName As String, commit As Boolean) As Boolean
            Dim r As Object = row
            GDb.Execute("DELETE FROM " & tableName & " WHERE " & Keys, commit, r.Partner_CompanyCode.Value, r.Partner_Code.Value, r.Contract_CompanyCode.Value, r.Contract_Code.Value)
            Return True
        End Function
    End Module

    Public Class GContract
        Public CompanyCode As New GBString
        Public Code As New GBString
        Public CashDeskModelCompanyCode As New GBString
        Public CashDeskModelCode As New GBString

        Public Function Find(companyCode As GBString, code As GBString) As Boolean
            Return GDb.Load(Me, "Contract", "CompanyCode=@p0 AND Code=@p1", companyCode.Value, code.Value)
        End Function
    End Class

    ''' <summary>
    ''' Marks a partner contract while it is being published.
    ''' </summary>
    Public Class GpartnerContractLock
        Public Partner_CompanyCode As New GBString
        Public Partner_Code As New GBString
        Public Contract_CompanyCode As New GBString
        Public Contract_Code As New GBString
        Public PublicationRunning As New GBBoolean

        Public Function Find(partnerCompanyCode As GBString, partnerCode As GBString, contractCompanyCode As GBString, contractCode As GBString) As Boolean
            Return PartnerContractRow.Find(Me, "PartnerContractLock", partnerCompanyCode.Value, partnerCode.Value, contractCompanyCode.Value, contractCode.Value)
        End Function

        Public Function AddNew(commit As Boolean) As Boolean
            Return GDb.Insert(Me, "PartnerContractLock", commit)
        End Function

        Public Function Lock(commit As Boolean) As Boolean
            Return SetRunning(True, commit)
        End Function

        Public Function UnLock(commit As Boolean) As Boolean
            Return SetRunning(False, commit)
        End Function

        Private Function SetRunning(running As Boolean, commit As Boolean) As Boolean
            PublicationRunning.Value = running
            Return GDb.Execute("UPDATE PartnerContractLock SET PublicationRunning=@p0 WHERE Partner_CompanyCode=@p1 AND Partner_Code=@p2 AND Contract_CompanyCode=@p3 AND Contract_Code=@p4", commit,
                               running, Partner_CompanyCode.Value, Partner_Code.Value, Contract_CompanyCode.Value, Contract_Code.Value) = 1
        End Function
    End Class

    ''' <summary>
    ''' A ticket of a price group as published for a partner contract.
    ''' </summary>
    Public Class GPublishedTicket
        Public CompanyCode As New GBString
        Public InternalRef As New GBString
        Public Partner_CompanyCode As New GBString
        Public Partner_Code As New GBString
        Public Contract_CompanyCode As New GBString
        Public Contract_Code As New GBString
        Public ProductID As New GBString
        Public ConsumerCategoryID As New GBString
        Public PriceCategoryID As New GBString
        Public ProductCategoryID As New GBString
        Public ValidityCategoryID As New GBString
        Public TicketCompanyCode As New GBString
        Public TicketCode As New GBString
        Public TicketMinUnit As Short
        Public TicketUsage As Short
        Public PriceGroupCompanyCode As New GBString
        Public PriceGroupCode As New GBString
        Public IsControlled As New GBBoolean

        Public Function AddNew(commit As Boolean) As Boolean
            Return GDb.Insert(Me, "PublishedTicket", commit)
        End Function
    End Class

    ''' <summary>
    ''' An access-control property of a published ticket.
    ''' </summary>
    Public Class GPublishedProperty
        Public PublishedTicket_CompanyCode As New GBString
        Public PublishedTicket_InternalRef As New GBString
        Public PKey As New GBString
        Public PValue As New GBString

        Public Function AddNew(commit As Boolean) As Boolean
            Return GDb.Insert(Me, "PublishedProperty", commit)
        End Function
    End Class

    ''' <summary>
    ''' The GDta library: its start and the database transaction of a publication.
    ''' </summary>
    Public NotInheritable Class GGDta
        Public Shared Function Init() As Boolean
            Return GDb.Open()
        End Function

        Public Shared ReadOnly Property BaseType As GBasic.GDeclaration.EDBDriverType
            Get
                Return New GDGlobal().GD.BaseType
            End Get
        End Property

        Public Shared Sub BeginTransaction()
            GDb.BeginTransaction()
        End Sub

        Public Shared Sub EndTransaction(commit As Boolean)
            GDb.EndTransaction(commit)
        End Sub
    End Class
End Namespace
