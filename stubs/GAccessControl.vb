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

        Public Shared Function Connect(companyCode As String) As GBBoolean
            Throw New NotSupportedException("The access-control stand-in comes with access-controlled publishing.")
        End Function

        Public Shared Function GetDTAContractorId(companyCode As String) As String
            Throw New NotSupportedException("The access-control stand-in comes with access-controlled publishing.")
        End Function

        Public Shared Function GetDTACatalogId(cashDeskCode As String) As String
            Throw New NotSupportedException("The access-control stand-in comes with access-controlled publishing.")
        End Function

        Public Shared Function GetDTALocations(companyCode As String) As GCollectionLocationView
            Throw New NotSupportedException("The access-control stand-in comes with access-controlled publishing.")
        End Function

        Public Shared Function GetAccessControlProduct(filter As GProductFilter) As GProductView
            Throw New NotSupportedException("The access-control stand-in comes with access-controlled publishing.")
        End Function

        Public Shared Function GetProductDTAProperties(filter As GProductFilter) As GCollectionDTAProperty
            Throw New NotSupportedException("The access-control stand-in comes with access-controlled publishing.")
        End Function

        Public Shared Function GetEncodingProductProperties(chipTypes As GDevice.GDeclaration.EChipType(), filter As GProductFilter) As GCollectionDTAProperty
            Throw New NotSupportedException("The access-control stand-in comes with access-controlled publishing.")
        End Function
    End Class
End Namespace
