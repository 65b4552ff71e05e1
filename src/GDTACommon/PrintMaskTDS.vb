' Describes a print mask layout. A PrintMask holds its width and height, a printer type, localized
' names and descriptions, a base mask id and a list of placed items. Each item derives from the
' abstract PrintMaskItem, which carries location, size, angle, frame and usage. An item is either
' a bitmap item or a text item; a text item adds font, color, two alignments, format flags and a
' height. The serializer tags each list entry with an xsi:type naming its concrete class, which is
' why the base class lists both subclasses.
Namespace GDTACommon

''' <summary>
''' XmlInclude registers both subclasses with XmlSerializer. Any new subclass of PrintMaskItem must
''' be added here as well, or serializing a mask that contains it throws an exception.
''' </summary>
<System.SerializableAttribute()>
<System.Xml.Serialization.XmlIncludeAttribute(GetType(BitmapPrintMaskItem))>
<System.Xml.Serialization.XmlIncludeAttribute(GetType(TextPrintMaskItem))>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0")>
<System.Diagnostics.DebuggerStepThroughAttribute()>
<System.ComponentModel.DesignerCategoryAttribute("code")>
<System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog")>
Public MustInherit Class PrintMaskItem

  Private locationField As Coordinates

  ''' <summary>
  ''' Size reuses the Coordinates type, so its two extents are stored as X and Y.
  ''' </summary>
  Private sizeField As Coordinates

  ''' <summary>
  ''' Angle is stored as given, with no unit conversion here. It has no Specified flag, so it is
  ''' always written.
  ''' </summary>
  Private angleField As Decimal

  Private frameField As Frame

  Private usageField As PrintMaskUsageEnum

  ''' <summary>
  ''' Protected together with MustInherit means only subclasses are ever created. XmlSerializer
  ''' builds BitmapPrintMaskItem or TextPrintMaskItem through their public constructors.
  ''' </summary>
  Protected Sub New()
  End Sub

  Public Property Location() As Coordinates
    Get
      Return Me.locationField
    End Get
    Set
      Me.locationField = value
    End Set
  End Property

  Public Property Size() As Coordinates
    Get
      Return Me.sizeField
    End Get
    Set
      Me.sizeField = value
    End Set
  End Property

  Public Property Angle() As Decimal
    Get
      Return Me.angleField
    End Get
    Set
      Me.angleField = value
    End Set
  End Property

  Public Property Frame() As Frame
    Get
      Return Me.frameField
    End Get
    Set
      Me.frameField = value
    End Set
  End Property

  Public Property Usage() As PrintMaskUsageEnum
    Get
      Return Me.usageField
    End Get
    Set
      Me.usageField = value
    End Set
  End Property

End Class

<System.SerializableAttribute()>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0")>
<System.Diagnostics.DebuggerStepThroughAttribute()>
<System.ComponentModel.DesignerCategoryAttribute("code")>
<System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog")>
Public Class BitmapPrintMaskItem
  Inherits PrintMaskItem

  ''' <summary>
  ''' When this is Nothing its element is omitted, and only the inherited placement data is written.
  ''' </summary>
  Private bitmapPrintItemField As BitmapPrintItem

  Public Sub New()
  End Sub

  Public Property BitmapPrintItem() As BitmapPrintItem
    Get
      Return Me.bitmapPrintItemField
    End Get
    Set
      Me.bitmapPrintItemField = value
    End Set
  End Property

End Class

<System.SerializableAttribute()>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0")>
<System.Diagnostics.DebuggerStepThroughAttribute()>
<System.ComponentModel.DesignerCategoryAttribute("code")>
<System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog")>
Public Class TextPrintMaskItem
  Inherits PrintMaskItem

  Private textPrintItemsField As TextPrintItem()

  Private fontField As Font

  Private textColorField As Color

  ''' <summary>
  ''' Alignment and LineAlignment share one enum type but are two independent values, and both are
  ''' always written.
  ''' </summary>
  Private alignmentField As StringAlignmentEnum

  Private lineAlignmentField As StringAlignmentEnum

  Private stringFormatFlagsField As StringFormatFlagEnum()

  Private heightField As Decimal

  Public Sub New()
  End Sub

  ''' <summary>
  ''' Written as a TextPrintItems wrapper with one TextPrintItem child per entry, in the catalog
  ''' namespace. Nothing entries get no element.
  ''' </summary>
  <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=False)>
  Public Property TextPrintItems() As TextPrintItem()
    Get
      Return Me.textPrintItemsField
    End Get
    Set
      Me.textPrintItemsField = value
    End Set
  End Property

  Public Property Font() As Font
    Get
      Return Me.fontField
    End Get
    Set
      Me.fontField = value
    End Set
  End Property

  Public Property TextColor() As Color
    Get
      Return Me.textColorField
    End Get
    Set
      Me.textColorField = value
    End Set
  End Property

  Public Property Alignment() As StringAlignmentEnum
    Get
      Return Me.alignmentField
    End Get
    Set
      Me.alignmentField = value
    End Set
  End Property

  Public Property LineAlignment() As StringAlignmentEnum
    Get
      Return Me.lineAlignmentField
    End Get
    Set
      Me.lineAlignmentField = value
    End Set
  End Property

  ''' <summary>
  ''' Written as a StringFormatFlags wrapper with one StringFormatFlag element per enum value, so
  ''' several flags travel as a list rather than as one combined value. Example: two flags produce
  ''' two StringFormatFlag children.
  ''' </summary>
  <System.Xml.Serialization.XmlArrayItemAttribute("StringFormatFlag", IsNullable:=False)>
  Public Property StringFormatFlags() As StringFormatFlagEnum()
    Get
      Return Me.stringFormatFlagsField
    End Get
    Set
      Me.stringFormatFlagsField = value
    End Set
  End Property

  ''' <summary>
  ''' Belongs to the text item alone and is separate from the Size inherited from PrintMaskItem.
  ''' </summary>
  Public Property Height() As Decimal
    Get
      Return Me.heightField
    End Get
    Set
      Me.heightField = value
    End Set
  End Property

End Class

<System.SerializableAttribute()>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0")>
<System.Diagnostics.DebuggerStepThroughAttribute()>
<System.ComponentModel.DesignerCategoryAttribute("code")>
<System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog")>
Public Class PrintMask

  Private idField As String

  Private nameField As LocalizedText()

  Private basePrintMaskField As String

  Private descriptionField As LocalizedText()

  Private widthField As Decimal

  Private heightField As Decimal

  Private printerTypeField As String

  Private printMaskItemsField As PrintMaskItem()

  Public Sub New()
  End Sub

  Public Property Id() As String
    Get
      Return Me.idField
    End Get
    Set
      Me.idField = value
    End Set
  End Property

  <System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/common", IsNullable:=False)>
  Public Property Name() As LocalizedText()
    Get
      Return Me.nameField
    End Get
    Set
      Me.nameField = value
    End Set
  End Property

  ''' <summary>
  ''' Stored only as an id string; this class does not resolve it to another mask.
  ''' </summary>
  Public Property BasePrintMask() As String
    Get
      Return Me.basePrintMaskField
    End Get
    Set
      Me.basePrintMaskField = value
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

  Public Property Width() As Decimal
    Get
      Return Me.widthField
    End Get
    Set
      Me.widthField = value
    End Set
  End Property

  Public Property Height() As Decimal
    Get
      Return Me.heightField
    End Get
    Set
      Me.heightField = value
    End Set
  End Property

  Public Property PrinterType() As String
    Get
      Return Me.printerTypeField
    End Get
    Set
      Me.printerTypeField = value
    End Set
  End Property

  ''' <summary>
  ''' The array is typed as the abstract base. Each entry is written as a PrintMaskItem element with
  ''' xsi:type set to its subclass, and reading relies on the XmlInclude list to map that name back
  ''' to a class.
  ''' </summary>
  <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=False)>
  Public Property PrintMaskItems() As PrintMaskItem()
    Get
      Return Me.printMaskItemsField
    End Get
    Set
      Me.printMaskItemsField = value
    End Set
  End Property

End Class

End Namespace
