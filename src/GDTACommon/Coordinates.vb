' Two-dimensional point with Decimal X and Y. It can be turned about another point or passed to a
' transformation object, and PrintMaskItem uses it for both location and size.
Namespace GDTACommon

<System.SerializableAttribute()>
<System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0")>
<System.Diagnostics.DebuggerStepThroughAttribute()>
<System.ComponentModel.DesignerCategoryAttribute("code")>
<System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/catalog")>
<System.Diagnostics.DebuggerDisplayAttribute("X = {X}, Y = {Y}")>
Public Class Coordinates

  Private xField As Decimal

  Private yField As Decimal

  Public Property X() As Decimal
    Get
      Return Me.xField
    End Get
    Set
      Me.xField = value
    End Set
  End Property

  Public Property Y() As Decimal
    Get
      Return Me.yField
    End Get
    Set
      Me.yField = value
    End Set
  End Property

  Public Sub New()
  End Sub

  Public Sub New(ByVal x As Decimal, ByVal y As Decimal)
    Me.X = x
    Me.Y = y
  End Sub

  ''' <summary>
  ''' Computes x' = cx + dx·cos − dy·sin and y' = cy + dx·sin + dy·cos in Double and returns a new
  ''' object, leaving Me unchanged. Example: (1, 0) turned 90 degrees about (0, 0) gives Y = 1 and
  ''' an X just above 0, not exactly 0, because of Double rounding.
  ''' </summary>
  Public Function Rotate(ByVal degrees As Decimal, ByVal center As Coordinates) As Coordinates
    Dim radians As Decimal = CDec(CDbl(degrees) * Math.PI / 180)
    Return New Coordinates With {
      .X = CDec(CDbl(Me.X - center.X) * Math.Cos(CDbl(radians)) - CDbl(Me.Y - center.Y) * Math.Sin(CDbl(radians)) + CDbl(center.X)),
      .Y = CDec(CDbl(Me.X - center.X) * Math.Sin(CDbl(radians)) + CDbl(Me.Y - center.Y) * Math.Cos(CDbl(radians)) + CDbl(center.Y))
    }
  End Function

  Public Function Transform(ByVal Transformation As ICoordinatesTransformation) As Object
    Return Transformation.Transform(Me)
  End Function

End Class
End Namespace
