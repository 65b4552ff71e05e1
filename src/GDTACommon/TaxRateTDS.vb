' Tax rate data. A TaxRate has an id, localized descriptions and a wrapped list of TaxRateItem
' entries, and each entry gives a percentage, the date it takes effect and a fiscal id.
Namespace GDTACommon

<System.SerializableAttribute()>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0")>
<System.Diagnostics.DebuggerStepThroughAttribute()>
<System.ComponentModel.DesignerCategoryAttribute("code")>
<System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog")>
Public Class TaxRateItem

  Private taxRatePercentageField As Decimal

  Private validFromField As DateTime

  Private fiscalIdField As String

  Public Property TaxRatePercentage() As Decimal
    Get
      Return Me.taxRatePercentageField
    End Get
    Set
      Me.taxRatePercentageField = value
    End Set
  End Property

  ''' <summary>
  ''' DataType date writes only the calendar day, so any time of day is lost. Example: a ValidFrom
  ''' of 14:30 on some day reads back as midnight of that same day.
  ''' </summary>
  <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>
  Public Property ValidFrom() As DateTime
    Get
      Return Me.validFromField
    End Get
    Set
      Me.validFromField = value
    End Set
  End Property

  Public Property FiscalId() As String
    Get
      Return Me.fiscalIdField
    End Get
    Set
      Me.fiscalIdField = value
    End Set
  End Property

  ''' <summary>
  ''' Sets the date and the percentage through the properties. FiscalId stays Nothing and is left
  ''' out of the XML until it is assigned.
  ''' </summary>
  Public Sub New(ByVal ValidFrom As DateTime, ByVal TaxRatePercentage As Decimal)
    Me.ValidFrom = ValidFrom
    Me.TaxRatePercentage = TaxRatePercentage
  End Sub

  ''' <summary>
  ''' XmlSerializer needs this parameterless constructor to rebuild items while reading.
  ''' </summary>
  Public Sub New()
  End Sub

End Class

<System.SerializableAttribute()>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0")>
<System.Diagnostics.DebuggerStepThroughAttribute()>
<System.ComponentModel.DesignerCategoryAttribute("code")>
<System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog")>
Public Class TaxRate

  Private idField As String

  Private descriptionField As LocalizedText()

  Private taxRateItemsField As TaxRateItem()

  Public Property Id() As String
    Get
      Return Me.idField
    End Get
    Set
      Me.idField = value
    End Set
  End Property

  <System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common", IsNullable:=False)>
  Public Property Description() As LocalizedText()
    Get
      Return Me.descriptionField
    End Get
    Set
      Me.descriptionField = value
    End Set
  End Property

  <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=False)>
  Public Property TaxRateItems() As TaxRateItem()
    Get
      Return Me.taxRateItemsField
    End Get
    Set
      Me.taxRateItemsField = value
    End Set
  End Property

  ''' <summary>
  ''' Sets only the id. Description and TaxRateItems stay Nothing, and a Nothing array writes no
  ''' wrapper element.
  ''' </summary>
  Public Sub New(ByVal Id As String)
    Me.Id = Id
  End Sub

  Public Sub New()
  End Sub

End Class
End Namespace
