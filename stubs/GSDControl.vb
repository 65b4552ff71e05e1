' Stand-in for the host program's GSDControl library (sales and access-control settings): not the
' host's code. It holds only the members the plug-in calls (shared/host-api.md §1.5), answering
' from the stand-in database (stubs/db).
Imports GBasic

Namespace GSDControl.GDeclaration
    Public Enum ELawControl
        NC_NONE
        Day
        DayOnSocialAdjust
        StoredValue
        Duration
        DurationAndCountAndFrequency
    End Enum

    Public Enum ESDRefUnit
        Season
        Year
        Day
    End Enum
End Namespace

Namespace GSDControl
    Public Class GCommonConfig
        Public UseBarCode As Boolean
    End Class

    ''' <summary>
    ''' Where a bar code is printed for a printer type; printer type 255 stands for any printer.
    ''' </summary>
    Public Class GACSkiBarCode
        Public GWritingDirection As GDevice.GDeclaration.EFieldWritingDirection
        Public GPrinterType As GDevice.GDeclaration.EPrinterType
        Public GXPos As Integer
        Public GYPos As Integer
        Public GYDim As Integer
    End Class

    ''' <summary>
    ''' The GSDControl library: its common configuration and bar-code settings.
    ''' </summary>
    Public Class GGSDControl
        Public CommonConfig As GCommonConfig
        Private _barCodes As GDbCursor

        Public Function Init() As Boolean
            If Not GDb.Open() Then Return False
            CommonConfig = New GCommonConfig
            Return GDb.Load(CommonConfig, "Config", "TRUE")
        End Function

        Public Function FindFirstBarCode(barCode As GACSkiBarCode) As Boolean
            _barCodes = New GDbCursor(GDb.Table("SELECT * FROM BarCode ORDER BY GPrinterType"))
            Return _barCodes.Next(barCode)
        End Function

        Public Function FindNextBarCode(barCode As GACSkiBarCode) As Boolean
            Return _barCodes.Next(barCode)
        End Function
    End Class

    Public Class GSDGlobal
        Friend Shared ReadOnly Instance As New GGSDControl

        Public ReadOnly Property GGSDC As GGSDControl
            Get
                Return Instance
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The same library object as GSDGlobal.GGSDC.
    ''' </summary>
    Public Module GGlobal
        Public ReadOnly Property GGSDC As GGSDControl
            Get
                Return GSDGlobal.Instance
            End Get
        End Property
    End Module

    ''' <summary>
    ''' How the access control sees a ticket.
    ''' </summary>
    Public Class GProductView
        Public DurationType As GDeclaration.ELawControl
        Public SDRefUnit As GDeclaration.ESDRefUnit
        Public Duration As Integer
        Public IsDepotAllowed As Boolean
    End Class

    ''' <summary>
    ''' The ticket sale the access control is asked about.
    ''' </summary>
    Public Class GProductFilter
        Public Ticket As GData.GTicket
        Public PriceGroup As GData.GPriceGroup
        Public TicketUsage As Short
        Public ContractCustomer As GData.GContractCustomer
    End Class

    Public Class GDTAProperty
        Public Enum TypeEnum
            [String]
            [Integer]
            [Decimal]
            [Boolean]
        End Enum

        Public Enum CategoryEnum
            Any
            Permission
        End Enum

        Public Key As String = ""
        Public Value As String = ""
        Public Property Type As TypeEnum
        Public Category As CategoryEnum
    End Class

    Public Class GCollectionDTAProperty
        Inherits GGenericCollection(Of GDTAProperty)
    End Class

    Public Class LocationView
        Public Type As String = ""
        Public Id As String = ""
        Public Description As String = ""
        Public Name As String = ""
    End Class

    Public Class GCollectionLocationView
        Inherits GGenericCollection(Of LocationView)
    End Class

    ''' <summary>
    ''' The chip types a company's devices read.
    ''' </summary>
    Public Class GSupportedChipType
        Public Shared ReadOnly Proxy As New GSupportedChipType

        Public Function GetAll(companyCode As String) As IEnumerable(Of GDevice.GDeclaration.EChipType)
            Return GDb.Table("SELECT ChipType FROM ChipType WHERE CompanyCode=@p0 ORDER BY ChipType", companyCode).Rows.Cast(Of DataRow).Select(Function(r) CType(CInt(r(0)), GDevice.GDeclaration.EChipType)).ToList()
        End Function
    End Class
End Namespace
