' Pairs a data carrier check id with an Identification in one XML-serializable type of the common
' namespace.
Imports System.Xml.Serialization

Namespace GDTACommon
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common")>  _
Public Class CheckedIdentification
    
    ''' <summary>
    ''' Left out of the XML when Nothing.
    ''' </summary>
    Private dataCarrierCheckIdField As String
    
    ''' <summary>
    ''' The setter stores the given reference without copying or checking it.
    ''' </summary>
    Private identificationField As Identification
    
    '''<remarks/>
    Public Property DataCarrierCheckId() As String
        Get
            Return Me.dataCarrierCheckIdField
        End Get
        Set
            Me.dataCarrierCheckIdField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Identification() As Identification
        Get
            Return Me.identificationField
        End Get
        Set
            Me.identificationField = value
        End Set
    End Property
End Class
End Namespace
