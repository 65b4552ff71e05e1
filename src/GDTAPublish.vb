' Adapts the GDta.GDTAPublisher base to this module. Logging calls are forwarded to a GLogMaker
' instance, initialisation and catalogue printing go to shared GGDTAPublish members, and language
' codes are checked against LanguageCodeEnum. XmlManager converts objects to XML text and back
' with XmlSerializer and reports any failure by returning False.
Imports GBasic
Imports GData
Imports GDta

Public Class GDTAPublisher
    Inherits GDta.GDTAPublisher

    ''' <summary>
    ''' Stays Nothing until LogMakerInit runs, so that call must come before any Add method or
    ''' LogMakerDispose.
    ''' </summary>
    Dim _LogMaker As GLogMaker

    Public Overrides Sub AddContractLine(ByVal pc As GPartnerContract)
        _LogMaker.AddContractLine(pc)
    End Sub

    Public Overrides Sub AddErrorLine(ByVal err As GBasic.GError)
        _LogMaker.AddErrorLine(err)
    End Sub

    Public Overrides Sub AddLine(ByVal message As String)
        _LogMaker.AddLine(message)
    End Sub

    Public Overrides Sub AddLine(ByVal Note As String, ByVal message As String)
        _LogMaker.AddLine(Note, message)
    End Sub

    Public Overrides Sub AddLineResult(ByVal resultOK As Boolean)
        _LogMaker.AddLineResult(resultOK)
    End Sub

    Public Overrides Sub AddTableHead(ByVal webPartner As GDta.GPartner)
        _LogMaker.AddTableHead(webPartner)
    End Sub

    Public Overrides Function GetFilePath(webPartnerCode As String) As String
        Return GLogMaker.GetFilePath(webPartnerCode)
    End Function

    Public Overrides Sub LogMakerDispose()
        _LogMaker.Dispose()
    End Sub

    Public Overrides Sub LogMakerInit(ByVal webPartnerCode As String)
        ' Each call builds a new GLogMaker and replaces any earlier instance held in _LogMaker.
        _LogMaker = New GLogMaker
        _LogMaker.Init(webPartnerCode)
    End Sub

    Public Overrides Function Init() As Boolean
        Return GDTAPublish.GGDTAPublish.Init
    End Function

    Public Overrides Function PrintDetailledCatalogue(ByVal ticketCatalogue As GDta.GTicketCatalogue, ByVal Contractor As GDta.GContractor) As Boolean
        Return GDTAPublish.GGDTAPublish.PrintDetailledCatalogue(ticketCatalogue, Contractor)
    End Function

    Public Overrides Function PrintObjectInLanguage(ByVal ticketCatalogue As GDta.GTicketCatalogue, ByVal Contractor As GDta.GContractor) As Boolean
        Return GDTAPublish.GGDTAPublish.PrintObjectInLanguage(ticketCatalogue, Contractor)
    End Function

    Public Overrides Function IsLanguageInDTAEnum(g7LanguageCode As GDeclaration.EListLanguage) As Boolean
        Try
            ' Enum.Parse matches member names without regard to case and throws when nothing
            ' matches, which the Catch turns into False.
            [Enum].Parse(GetType(GDTACommon.LanguageCodeEnum), g7LanguageCode.ToString, True)
            IsLanguageInDTAEnum = True
        Catch ex As Exception
            IsLanguageInDTAEnum = False
        End Try

    End Function
End Class

Friend Class XmlManager
    Dim _Type As Type
    Sub New(Type As Type)
        _Type = Type
    End Sub
    Public Function deserialize(ByVal xml As String, ByRef obj As Object) As Boolean
        Try
            ' The serializer is built from obj's runtime type, so obj must already hold an
            ' instance of the target type; on failure obj keeps its earlier value.
            Dim s As New System.Xml.Serialization.XmlSerializer(obj.GetType)
            If Asc(Left(xml, 1)) = Asc("?") Then
                xml = Mid(xml, 2)
            End If
            Dim reader As New System.IO.StringReader(xml)
            obj = s.Deserialize(reader)
            deserialize = True
        Catch ex As Exception
            deserialize = False
        End Try
    End Function
    Friend Function serialize(obj As Object, ByRef xml As String) As Boolean
        Dim ms As New System.IO.MemoryStream
        Dim xtw As New System.Xml.XmlTextWriter(ms, Text.Encoding.UTF8)
        Try
            Dim x As New System.Xml.Serialization.XmlSerializer(_Type)
            x.Serialize(xtw, obj)
            Dim enc As New Text.UTF8Encoding
            xml = enc.GetString(ms.ToArray)
            ' Encoding.UTF8 makes the writer emit a byte order mark, which GetString keeps as the
            ' first character. Asc converts through the ANSI code page, so a first character that
            ' maps to code 63 ('?') is removed here.
            If Asc(Left(xml, 1)) = Asc("?") Then
                xml = Mid(xml, 2)
            End If


            serialize = True
        Catch ex As Exception
            serialize = False
        End Try
    End Function
End Class
