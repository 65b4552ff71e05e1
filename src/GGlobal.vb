' Holds library-wide state and helpers: the init flag, the shared global instances of the basic,
' data and control libraries, and the publishing message codes. It also has routines that raise
' errors or warnings and map languages. The error and warning helpers fill the shared GB.Error
' object and write a trace line. Their message text comes from the table loaded by
' GGDTAPublish.Init.
Imports GDTAPublish.GDTACommon

Friend Module GGlobal


#Region "Constants Declaration"
    Friend InitOK As Boolean = False
#End Region

#Region "Objects Declaration"
    Friend GBasicGBGlobal_definst As New GBasic.GBGlobal
    Friend GDataGDGlobal_definst As New GData.GDGlobal
    Friend GSDControlGSDGlobal_definst As New GSDControl.GSDGlobal

#End Region

#Region "ENum Declaration"

    Friend Enum EProductObjectType
        Merchandize = 0
        TicketProduct = 1
    End Enum

    ''' <summary>
    ''' These values are passed as codes to the message table lookup, so renumbering one changes the
    ''' text found for it.
    ''' </summary>
    Friend Enum EPublishMessages
        ETicketNotEncodable = 3
        ENoTaxFoundForTicket = 4
        ENoPublishableProduct = 5
        ENoPublishablePriceGroup = 6
        EContractNotFound = 7
        EMissingCurrencyCodeIso = 8
        ELocalizedLabelNotFound = 9
        ENoTaxPeriodFound = 10

        ENoPublishableLanguage = 11
        ENoPublishableChipType = 12
        ENoPublishablePrice = 13
        EOptionalLinkedTicketMoreInfoNotManaged = 14
        EInconsistentDurationData = 15
        EManualPriceModeNotManaged = 16
        ESerializationError = 17
        ETicketTaxDoNotMatchProductTax = 18
        EFreeLinkedTicketNotManaged = 19

        ENoPrintingFormat = 20

        ETextFieldNotManaged = 21

        EACConnectionFailed = 22
        ENoLayoutSize = 23
        EDefLanguageNotPublished = 24
        ETicketDepotDoNotMatchProductDepot = 25
        ENotConstantObjectType = 26

        ETicketB2CRequiredDoNotMatchProduct = 27
        EMoreInfoTypeNotManaged = 28
        ETooMuchDeposit = 29
        EDepositNotFoundForAllPriceGroups = 30

        EDataIsUnknowOrEmpty = 31
        ETicketValidityCalendarDoNotMatchProduct = 32
        EValidityCalendarTooComplex = 33
        EInconstantTicketPrintableValue = 34
        EInconstantTicketCodingValue = 35

        EPeriodTooShort = 36

        EInconsistentValidityDuration = 37

    End Enum

    Friend Enum EPublishDomain
        EError = 1
        EWarning = 2
        ELogMaker = 3
        EValidityType = 4
    End Enum
#End Region

#Region "Method Declaration "

    ''' <summary>
    ''' Resolves the code to its message text and reports it at Error level with the given class and
    ''' method names.
    ''' </summary>
    Friend Sub InitError(errNum As EPublishMessages, Info As String, className As String, methodName As String)
        InitError(GetPublishMessage(errNum), Info, className, methodName)
    End Sub

    Friend Sub InitError(message As String, Info As String, className As String, methodName As String)
        Dim error1 As GBasic.GError
        error1 = GBasicGBGlobal_definst.GB.Error
        ' The shared error object is filled in place and then traced. Setting the local to Nothing
        ' afterwards only drops this reference, not the shared object.
        error1.InitWithString(message, GBasic.GDeclaration.EErrorLevel.Error, className, methodName, Info, "", 0, "")
        MLog.Log(GBasicCS.TraceLevel.TraceError, $"{error1.message.Message}; Info=[{error1.Info}]")
        error1 = Nothing
    End Sub


    Friend Sub InitWarning(errNum As EPublishMessages, Info As String, className As String, methodName As String)
        Dim Error1 As GBasic.GError
        Error1 = GBasicGBGlobal_definst.GB.Error
        ' Unlike InitError, this leaves the class and method names empty and passes the numeric
        ' code along.
        Error1.InitWithString(GetPublishMessage(errNum), GBasic.GDeclaration.EErrorLevel.Warning, "", "", Info, "", errNum, "")
        MLog.Log(GBasicCS.TraceLevel.TraceWarning, $"{Error1.message.Message}; Info=[{Error1.Info}]")
        Error1 = Nothing
    End Sub


    Private Function GetPublishMessage(Code As EPublishMessages) As String


        ' Always looks in the EError domain, warnings included.
        Return GDTAPublish.GGDTAPublish.MMessage.FindMessage(EPublishDomain.EError, Code)
    End Function


    Friend Function GetDTALanguageCode(g7LanguageCode As GData.GDeclaration.EListLanguage) As LanguageCodeEnum
        Try
            ' Matches by enum member name, ignoring case. Any name with no matching
            ' LanguageCodeEnum member falls back to en.
            Return CType([Enum].Parse(GetType(LanguageCodeEnum), g7LanguageCode.ToString(), True), LanguageCodeEnum)
        Catch ex As Exception
            Return LanguageCodeEnum.en
        End Try
    End Function

#End Region

End Module
