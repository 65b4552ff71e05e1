Imports GDta
Imports Npgsql
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The host's part in the tests: the plug-in started as the host starts it, the sample partner
''' and contracts of the stand-in database, and SQL to change that data for one test.
''' </summary>
Friend Module Host
    Friend ReadOnly Publisher As New GDTAPublish.GDTAPublisher

    Friend ReadOnly Property GB As GBasic.GGBasic
        Get
            Return New GBasic.GBGlobal().GB
        End Get
    End Property

    Friend Function Partner(Optional code As String = "P1", Optional companyCode As String = "C1") As GPartner
        Assert.True(Publisher.Init())
        Dim p As New GPartner
        Assert.True(p.Find(companyCode, code))
        Return p
    End Function

    Friend Function Contract(code As String, Optional partnerCode As String = "P1", Optional companyCode As String = "C1") As GPartnerContract
        Return GPartnerContract.FindAll(Partner(partnerCode, companyCode)).Single(Function(c) c.Contract_Code.Value = code)
    End Function

    ''' <summary>
    ''' Publishes a contract of the sample partner with the partner's configuration, or with
    ''' config when given; the errors and warnings raised go to errors.
    ''' </summary>
    Friend Function Publish(pc As GPartnerContract, Optional errors As List(Of String) = Nothing, Optional config As GPublishConfig = Nothing) As Boolean
        Dim publisher As New GDTAPublish.GPublisher
        If config Is Nothing Then publisher.Config.Find(Partner(pc.Partner_Code.Value, pc.Partner_CompanyCode.Value)) Else publisher.Config = config
        AddHandler publisher.ErrorEvent, Sub(err) errors?.Add(If(err.Level = GBasic.GDeclaration.EErrorLevel.EError, "error: ", "warning: ") & err.message.Message)
        Return publisher.Publish(pc.CashDeskCode.Value, pc)
    End Function

    ''' <summary>
    ''' The catalogue and contractor stored for a contract, read back; Nothing when none is stored.
    ''' </summary>
    Friend Function Stored(pc As GPartnerContract) As (Catalog As GDTAPublish.GDTACommon.Catalog, Contractor As GDTAPublish.GDTACommon.Contractor)
        Dim catalogue As New GTicketCatalogue, contractor As New GContractor
        If Not catalogue.Find(pc) OrElse Not contractor.Find(pc) Then Return (Nothing, Nothing)
        Dim c As New GDTAPublish.GDTACommon.Catalog, k As New GDTAPublish.GDTACommon.Contractor
        Assert.True(GDTAPublish.GDTACommon.Catalog.Deserialize(catalogue.Catalogue.Value, c))
        Assert.True(GDTAPublish.GDTACommon.Contractor.Deserialize(contractor.Contractor.Value, k))
        Return (c, k)
    End Function

    ''' <summary>
    ''' Runs statements on the stand-in database; undo runs after the test body.
    ''' </summary>
    Friend Sub WithData(change As String, undo As String, body As Action)
        Sql(change)
        Try
            body()
        Finally
            Sql(undo)
        End Try
    End Sub

    Friend Function Sql(statement As String) As Object
        Using connection As New NpgsqlConnection(Configuration.ConfigurationManager.AppSettings("ConnectionString"))
            connection.Open()
            Return New NpgsqlCommand(statement, connection).ExecuteScalar()
        End Using
    End Function
End Module
