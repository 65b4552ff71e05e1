' Stand-in for the host program's access-control server: not the host's code. The access control
' drives turnstiles and readers; this plain stand-in answers only what the plug-in asks, from
' tables of the stand-in database (stubs/db).
Imports GBasic
Imports GSDControl

Namespace GAccessControl
    Public Enum AccessControlFeaturesEnum
        UseOPOSFormat
    End Enum

    Public NotInheritable Class CurrentAccessControl
        ''' <summary>
        ''' Whether the access control offers a feature (a row of AccessControlFeature).
        ''' </summary>
        Public Shared Function IsAccessControlFeatureSupported(feature As AccessControlFeaturesEnum) As Boolean
            Return GDb.Table("SELECT 1 FROM AccessControlFeature WHERE Feature=@p0", CInt(feature)).Rows.Count > 0
        End Function

        ''' <summary>
        ''' Value is False when the access control of the company can't be reached.
        ''' </summary>
        Public Shared Function Connect(companyCode As String) As GBBoolean
            Return New GBBoolean(GDb.Table("SELECT 1 FROM AccessControl WHERE CompanyCode=@p0 AND Reachable", companyCode).Rows.Count > 0)
        End Function

        Public Shared Function GetDTAContractorId(companyCode As String) As String
            Return Text("SELECT ContractorId FROM AccessControl WHERE CompanyCode=@p0", companyCode)
        End Function

        Public Shared Function GetDTACatalogId(cashDeskCode As String) As String
            Return Text("SELECT CatalogId FROM AccessControlCatalog WHERE CashDeskCode=@p0", cashDeskCode)
        End Function

        Private Shared Function Text(sql As String, key As String) As String
            Dim rows = GDb.Table(sql, key).Rows
            Return If(rows.Count = 0, "", CStr(rows(0)(0)))
        End Function

        Public Shared Function GetDTALocations(companyCode As String) As GCollectionLocationView
            Dim result As New GCollectionLocationView
            For Each row As DataRow In GDb.Table("SELECT * FROM AccessLocation WHERE CompanyCode=@p0 ORDER BY Id", companyCode).Rows
                Dim location As New LocationView
                GDb.Fill(location, row)
                result.Add(location)
            Next
            Return result
        End Function

        ''' <summary>
        ''' How the access control sees the ticket; Nothing for a ticket it does not control.
        ''' </summary>
        Public Shared Function GetAccessControlProduct(filter As GProductFilter) As GProductView
            Dim view As New GProductView
            Return If(GDb.Load(view, "AccessProduct", "Ticket_CompanyCode=@p0 AND Ticket_Code=@p1 AND Ticket_MinUnit=@p2", TicketKey(filter)), view, Nothing)
        End Function

        ''' <summary>
        ''' The properties of the ticket's product, stored with the published ticket.
        ''' </summary>
        Public Shared Function GetProductDTAProperties(filter As GProductFilter) As GCollectionDTAProperty
            Return Properties(filter, False)
        End Function

        ''' <summary>
        ''' The permissions encoded on the data carrier when the ticket is sold, for any of the
        ''' chip types.
        ''' </summary>
        Public Shared Function GetEncodingProductProperties(chipTypes As GDevice.GDeclaration.EChipType(), filter As GProductFilter) As GCollectionDTAProperty
            Return Properties(filter, True)
        End Function

        Private Shared Function TicketKey(filter As GProductFilter) As Object()
            Return {filter.Ticket.CompanyCode.Value, filter.Ticket.Code.Value, filter.Ticket.MinUnit}
        End Function

        Private Shared Function Properties(filter As GProductFilter, encoding As Boolean) As GCollectionDTAProperty
            Dim result As New GCollectionDTAProperty
            For Each row As DataRow In GDb.Table("SELECT * FROM AccessProperty WHERE Ticket_CompanyCode=@p0 AND Ticket_Code=@p1 AND Ticket_MinUnit=@p2 AND Encoding=@p3 ORDER BY Key",
                                                 TicketKey(filter).Concat({encoding}).ToArray()).Rows
                Dim p As New GDTAProperty With {.Type = CType(CInt(row("Type")), GDTAProperty.TypeEnum)}
                GDb.Fill(p, row)
                result.Add(p)
            Next
            Return result
        End Function
    End Class
End Namespace
