' Describes the data carried on a physical medium for XML exchange. An abstract Layer with a
' LayerAction is specialised into a magnetic layer holding tracks, an RF card layer holding raw,
' variable and shadow byte blocks, and a barcode layer holding positioned barcode blocks. Byte
' arrays travel as base64 text, and optional value-typed members are written only when their
' Specified flag is True. The XmlInclude list on Layer lets a Layer-typed slot carry any of the
' three layers. The types only hold data; no member computes or checks values.
Imports System.Xml.Serialization


Namespace GDTACommon
''' <summary>
''' One track of a magnetic layer. Coding type and track number are always written, density only
''' when its flag is set, and the track content is raw bytes.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/datacarrier")>  _
Public Class MagnetTrack
    
    Private codingTypeField As ULong
    
    Private trackNumberField As ULong
    
    Private trackDensityField As ULong
    
    ''' <summary>
    ''' Leaving this False drops TrackDensity from the output even if it is nonzero; reading a track
    ''' without density leaves it 0 and the flag False.
    ''' </summary>
    Private trackDensityFieldSpecified As Boolean
    
    ''' <summary>
    ''' DataType base64Binary makes the bytes appear as a single base64 text node; Nothing omits the
    ''' element.
    ''' </summary>
    Private dataField() As Byte
    
    '''<remarks/>
    Public Property CodingType() As ULong
        Get
            Return Me.codingTypeField
        End Get
        Set
            Me.codingTypeField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property TrackNumber() As ULong
        Get
            Return Me.trackNumberField
        End Get
        Set
            Me.trackNumberField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property TrackDensity() As ULong
        Get
            Return Me.trackDensityField
        End Get
        Set
            Me.trackDensityField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property TrackDensitySpecified() As Boolean
        Get
            Return Me.trackDensityFieldSpecified
        End Get
        Set
            Me.trackDensityFieldSpecified = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
    Public Property Data() As Byte()
        Get
            Return Me.dataField
        End Get
        Set
            Me.dataField = value
        End Set
    End Property
End Class

''' <summary>
''' One barcode placed on a ticket. Symbology and the X and Y positions are always written, while
''' height, direction and side are optional and each needs its Specified flag set to be sent.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/datacarrier")>  _
Public Class BarcodeBlock
    
    Private barcodeSymbologyField As BarcodeSymbologyEnum
    
    Private xPositionField As ULong
    
    Private yPositionField As ULong
    
    Private heightField As ULong
    
    ''' <summary>
    ''' Reading XML without Height leaves Height at 0 and this flag False; DirectionSpecified and
    ''' SideSpecified behave the same way.
    ''' </summary>
    Private heightFieldSpecified As Boolean
    
    Private directionField As BarcodeDirectionEnum
    
    Private directionFieldSpecified As Boolean
    
    Private sideField As TicketSideEnum
    
    Private sideFieldSpecified As Boolean
    
    ''' <summary>
    ''' The barcode content is stored as raw bytes and written as base64 text.
    ''' </summary>
    Private dataField() As Byte
    
    '''<remarks/>
    Public Property BarcodeSymbology() As BarcodeSymbologyEnum
        Get
            Return Me.barcodeSymbologyField
        End Get
        Set
            Me.barcodeSymbologyField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property XPosition() As ULong
        Get
            Return Me.xPositionField
        End Get
        Set
            Me.xPositionField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property YPosition() As ULong
        Get
            Return Me.yPositionField
        End Get
        Set
            Me.yPositionField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Height() As ULong
        Get
            Return Me.heightField
        End Get
        Set
            Me.heightField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property HeightSpecified() As Boolean
        Get
            Return Me.heightFieldSpecified
        End Get
        Set
            Me.heightFieldSpecified = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Direction() As BarcodeDirectionEnum
        Get
            Return Me.directionField
        End Get
        Set
            Me.directionField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property DirectionSpecified() As Boolean
        Get
            Return Me.directionFieldSpecified
        End Get
        Set
            Me.directionFieldSpecified = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Side() As TicketSideEnum
        Get
            Return Me.sideField
        End Get
        Set
            Me.sideField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property SideSpecified() As Boolean
        Get
            Return Me.sideFieldSpecified
        End Get
        Set
            Me.sideFieldSpecified = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
    Public Property Data() As Byte()
        Get
            Return Me.dataField
        End Get
        Set
            Me.dataField = value
        End Set
    End Property
End Class

''' <summary>
''' Abstract base for every medium layer. Listing the three subclasses in XmlInclude lets the
''' serializer write each with its concrete type and recreate it on reading.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlIncludeAttribute(GetType(MagnetLayer)),  _
 System.Xml.Serialization.XmlIncludeAttribute(GetType(RFCardLayer)),  _
 System.Xml.Serialization.XmlIncludeAttribute(GetType(BarcodeLayer)),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/datacarrier")>  _
Public MustInherit Class Layer
    
    ''' <summary>
    ''' Has no Specified flag, so every layer writes its action; if never set, it holds the enum's
    ''' zero value.
    ''' </summary>
    Private layerActionField As LayerActionEnum
    
    '''<remarks/>
    Public Property LayerAction() As LayerActionEnum
        Get
            Return Me.layerActionField
        End Get
        Set
            Me.layerActionField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/datacarrier")>  _
Public Class MagnetLayer
    Inherits Layer
    
    ''' <summary>
    ''' XmlElement("Track") turns each MagnetTrack into a repeated Track element directly inside the
    ''' layer, with no wrapping array element.
    ''' </summary>
    Private trackField() As MagnetTrack
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("Track")>  _
    Public Property Track() As MagnetTrack()
        Get
            Return Me.trackField
        End Get
        Set
            Me.trackField = value
        End Set
    End Property
End Class

''' <summary>
''' RF card layer with identifying numbers, an expiry date, an invalidation flag and three byte
''' blocks, each paired with a bit count.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/datacarrier")>  _
Public Class RFCardLayer
    Inherits Layer
    
    Private layerNumberField As ULong
    
    Private applicationNumberField As ULong
    
    Private companyNumberField As ULong
    
    ''' <summary>
    ''' Mapped to the XML date type, so only the date part is written and any time of day is lost on
    ''' a round trip.
    ''' </summary>
    Private expiryDateField As Date
    
    Private invalidatedField As Boolean
    
    Private dataField() As Byte
    
    ''' <summary>
    ''' Always written. The count is stored separately from the array, and nothing here ties it to
    ''' Data.Length.
    ''' </summary>
    Private dataBitCountField As Short
    
    Private varDataField() As Byte
    
    ''' <summary>
    ''' VarDataBitCount is sent only when its Specified flag is True, while VarData itself is left
    ''' out only when it is Nothing.
    ''' </summary>
    Private varDataBitCountField As Short
    
    Private varDataBitCountFieldSpecified As Boolean
    
    Private shadowDataField() As Byte
    
    ''' <summary>
    ''' The shadow block follows the same pattern as VarData: the bytes are base64 and the count is
    ''' sent only when flagged.
    ''' </summary>
    Private shadowDataBitCountField As Short
    
    Private shadowDataBitCountFieldSpecified As Boolean
    
    ''' <summary>
    ''' A plain Boolean with no Specified flag, so it is always written.
    ''' </summary>
    Private dataContainsDateInfoField As Boolean
    
    '''<remarks/>
    Public Property LayerNumber() As ULong
        Get
            Return Me.layerNumberField
        End Get
        Set
            Me.layerNumberField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property ApplicationNumber() As ULong
        Get
            Return Me.applicationNumberField
        End Get
        Set
            Me.applicationNumberField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property CompanyNumber() As ULong
        Get
            Return Me.companyNumberField
        End Get
        Set
            Me.companyNumberField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
    Public Property ExpiryDate() As Date
        Get
            Return Me.expiryDateField
        End Get
        Set
            Me.expiryDateField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Invalidated() As Boolean
        Get
            Return Me.invalidatedField
        End Get
        Set
            Me.invalidatedField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
    Public Property Data() As Byte()
        Get
            Return Me.dataField
        End Get
        Set
            Me.dataField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property DataBitCount() As Short
        Get
            Return Me.dataBitCountField
        End Get
        Set
            Me.dataBitCountField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
    Public Property VarData() As Byte()
        Get
            Return Me.varDataField
        End Get
        Set
            Me.varDataField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property VarDataBitCount() As Short
        Get
            Return Me.varDataBitCountField
        End Get
        Set
            Me.varDataBitCountField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property VarDataBitCountSpecified() As Boolean
        Get
            Return Me.varDataBitCountFieldSpecified
        End Get
        Set
            Me.varDataBitCountFieldSpecified = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
    Public Property ShadowData() As Byte()
        Get
            Return Me.shadowDataField
        End Get
        Set
            Me.shadowDataField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property ShadowDataBitCount() As Short
        Get
            Return Me.shadowDataBitCountField
        End Get
        Set
            Me.shadowDataBitCountField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property ShadowDataBitCountSpecified() As Boolean
        Get
            Return Me.shadowDataBitCountFieldSpecified
        End Get
        Set
            Me.shadowDataBitCountFieldSpecified = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property DataContainsDateInfo() As Boolean
        Get
            Return Me.dataContainsDateInfoField
        End Get
        Set
            Me.dataContainsDateInfoField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/datacarrier")>  _
Public Class BarcodeLayer
    Inherits Layer
    
    ''' <summary>
    ''' Each block becomes a repeated BarcodeBlock element inside the layer; an empty array and
    ''' Nothing both write nothing.
    ''' </summary>
    Private barcodeBlockField() As BarcodeBlock
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("BarcodeBlock")>  _
    Public Property BarcodeBlock() As BarcodeBlock()
        Get
            Return Me.barcodeBlockField
        End Get
        Set
            Me.barcodeBlockField = value
        End Set
    End Property
End Class
End Namespace
