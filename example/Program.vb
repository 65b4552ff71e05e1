' Does the host program's part: creates the plug-in's classes as the host does and calls them with
' host objects read from the stand-in database.
Imports GDta

Module Program
    Private ReadOnly Publisher As New GDTAPublish.GDTAPublisher

    Function Main(args As String()) As Integer
        ' The number of arguments needed depends on the command: 2 with no arguments or for
        ' "language", 3 for "publish" and 4 for "print", "texts" or any other word; for example
        ' "print A B" has 3 and gets the usage text with exit code 2.
        Dim needed = If(args.Length = 0, 2, If(args(0) = "language", 2, If(args(0) = "publish", 3, 4)))
        If args.Length < needed Then
            Console.Error.WriteLine("usage: publish COMPANY PARTNER | print COMPANY PARTNER CONTRACT | texts COMPANY PARTNER CONTRACT | language NAME")
            Return 2
        End If
        ' Init must succeed before any command runs; the failure text is read from a new
        ' GBGlobal's error.
        If Not Publisher.Init() Then
            Console.Error.WriteLine("Init failed: " & New GBasic.GBGlobal().GB.Error.message.Message)
            Return 1
        End If
        Select Case args(0)
            Case "publish" : Return PublishPartner(args(1), args(2))
            Case "print", "texts" : Return Print(args(0), args(1), args(2), args(3))
            ' Besides "language", any unlisted first word that passed the argument count ends up
            ' here.
            Case Else
                Dim language As GData.GDeclaration.EListLanguage
                If Not [Enum].TryParse(args(1), language) Then
                    Console.Error.WriteLine("no host language " & args(1))
                    Return 2
                End If
                Console.WriteLine(language.ToString() & " in the exchange format: " & Publisher.IsLanguageInDTAEnum(language))
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' Publishes each contract of a partner and logs it in the partner's HTML log.
    ''' </summary>
    Private Function PublishPartner(companyCode As String, partnerCode As String) As Integer
        Dim partner As New GPartner
        If Not partner.Find(companyCode, partnerCode) Then
            Console.Error.WriteLine($"no partner {companyCode} {partnerCode}")
            Return 1
        End If
        Dim allPublished = True
        ' The log is opened before the head and lines are added and closed only after the loop, so
        ' each contract adds its lines to one file.
        Publisher.LogMakerInit(partnerCode)
        Publisher.AddTableHead(partner)
        For Each pc In GPartnerContract.FindAll(partner)
            Publisher.AddContractLine(pc)
            ' A separate publisher is used for each contract; its ErrorEvent feeds the partner
            ' log, so errors land under that contract's line.
            Dim contractPublisher As New GDTAPublish.GPublisher
            contractPublisher.Config.Find(partner)
            AddHandler contractPublisher.ErrorEvent, AddressOf Publisher.AddErrorLine
            Dim ok = contractPublisher.Publish(pc.CashDeskCode.Value, pc)
            Publisher.AddLineResult(ok)
            Console.WriteLine($"{pc.Contract_Code.Value}: {If(ok, "published", "failed")}")
            ' Every contract is still published after a failure, and one failure makes the exit
            ' code 1.
            allPublished = allPublished And ok
        Next
        Publisher.LogMakerDispose()
        ' Backslashes in the stored path become the platform's separator before printing.
        Console.WriteLine("log: " & Publisher.GetFilePath(partnerCode).Replace("\"c, IO.Path.DirectorySeparatorChar))
        Return If(allPublished, 0, 1)
    End Function

    ''' <summary>
    ''' Prints the stored catalogue of a contract: the detailed report or the texts report.
    ''' </summary>
    Private Function Print(report As String, companyCode As String, partnerCode As String, contractCode As String) As Integer
        ' The partner is built from the two codes without Find, so an unknown partner gives no
        ' contracts and pc is Nothing.
        Dim pc = GPartnerContract.FindAll(New GPartner With {.CompanyCode = New GBasic.GBString(companyCode), .Code = New GBasic.GBString(partnerCode)}).
            FirstOrDefault(Function(c) c.Contract_Code.Value = contractCode)
        If pc Is Nothing Then
            Console.Error.WriteLine($"no contract {contractCode} of partner {companyCode} {partnerCode}")
            Return 1
        End If
        Dim catalogue As New GTicketCatalogue, contractor As New GContractor
        catalogue.Find(pc)
        contractor.Find(pc)
        ' "print" selects the detailed report and "texts" selects PrintObjectInLanguage.
        Dim ok = If(report = "print", Publisher.PrintDetailledCatalogue(catalogue, contractor), Publisher.PrintObjectInLanguage(catalogue, contractor))
        Dim gb = New GBasic.GBGlobal().GB
        Console.WriteLine(If(ok, "report: " & IO.Path.Combine(gb.GLocalPath, "Log", "DTA", "catalogue.txt"), "failed: " & gb.Error.message.Message))
        Return If(ok, 0, 1)
    End Function
End Module
