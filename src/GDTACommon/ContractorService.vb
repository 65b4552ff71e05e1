' Declares the SOAP contract of a contractor web service as an abstract ASP.NET web service class,
' so a concrete subclass supplies the logic and the runtime handles all XML on the wire. Each call
' passes through the ASP.NET web service pipeline. First, any authentication SOAP header is read
' into the AuthenticationHeaderValue property. The wrapped request element is then split into the
' method's parameters. Finally, the return value and any ByRef parameters are written back as the
' response element. The header property is the only state the operations share, and it holds only
' what arrived with the current request.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace GDTACommon
    
    ''' <summary>
    ''' These three attributes fix the service's XML namespace and binding name. Clients match on
    ''' these strings, so changing them breaks existing callers even when every method body stays
    ''' the same.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "4.8.3928.0")>  _
    <System.Web.Services.WebServiceAttribute(Namespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractorservice")>  _
    <System.Web.Services.WebServiceBindingAttribute(Name:="ContractorSystemService", [Namespace]:="http://www.skidata.com/contractor/dtaservice/v9_1/contractorservice")>  _
    Public MustInherit Class ContractorService
        Inherits System.Web.Services.WebService
        
        ''' <summary>
        ''' Backing store for the SOAP authentication header. ASP.NET creates a new service instance
        ''' for each request, so this value never carries over from one caller to the next.
        ''' </summary>
        Private authenticationHeaderValueField As AuthenticationHeader
        
        ''' <summary>
        ''' Document/literal wrapped. The request arrives as a single
        ''' SalesDeviceAttributesNotificationRequest element in the messages namespace, with one
        ''' child per parameter. The ErrorInformation result is written as an element named Error
        ''' inside the response. The first attribute argument is the SOAPAction that routes the call
        ''' here.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthenticationHeaderValue"),  _
         System.Web.Services.WebMethodAttribute(),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.skidata.com/contractor/dtaservice/v9_1/contractorservice/SalesDeviceAttributesNotification", RequestElementName:="SalesDeviceAttributesNotificationRequest", RequestNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", ResponseNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public MustOverride Function SalesDeviceAttributesNotification(ByVal SalesDeviceAttributes As SalesDeviceAttributes) As <System.Xml.Serialization.XmlElementAttribute("Error")> ErrorInformation
        
        ''' <summary>
        ''' Same wrapped layout as the other operations. The single TicketProduction child of
        ''' NotifyTicketProductionRequest becomes the parameter, and the ErrorInformation result is
        ''' returned as an Error element. Renaming the parameter would change the expected element
        ''' name and stop incoming requests from binding.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthenticationHeaderValue"),  _
         System.Web.Services.WebMethodAttribute(),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.skidata.com/contractor/dtaservice/v9_1/contractorservice/NotifyTicketProduction", RequestElementName:="NotifyTicketProductionRequest", RequestNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", ResponseNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public MustOverride Function NotifyTicketProduction(ByVal TicketProduction As TicketProduction) As <System.Xml.Serialization.XmlElementAttribute("Error")> ErrorInformation
        
        ''' <summary>
        ''' The response carries two values. The returned Contact is written as a Contact element,
        ''' and the ByRef SalesInfo is written after it as an out element. A subclass has to assign
        ''' SalesInfo if the caller is meant to receive it. The birthday is split into three
        ''' integers rather than sent as one date.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthenticationHeaderValue"),  _
         System.Web.Services.WebMethodAttribute(),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.skidata.com/contractor/dtaservice/v9_1/contractorservice/SearchContact", RequestElementName:="SearchContactRequest", RequestNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", ResponseNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public MustOverride Function SearchContact(ByVal DataCarrierDescriptor As DataCarrierDescriptor, ByVal FirstName As String, ByVal LastName As String, ByVal BirthdayDay As Integer, ByVal BirthdayMonth As Integer, ByVal BirthdayYear As Integer, ByRef SalesInfo As SalesInfo) As <System.Xml.Serialization.XmlElementAttribute("Contact")> Contact
        
        ''' <summary>
        ''' The XmlElement attribute on the array parameter makes the request a flat run of repeated
        ''' Notifications elements with no wrapping list element. Three notifications, for example,
        ''' arrive as three sibling Notifications elements. The Boolean result is returned in an
        ''' element named Success.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthenticationHeaderValue"),  _
         System.Web.Services.WebMethodAttribute(),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.skidata.com/contractor/dtaservice/v9_1/contractorservice/OccNotification", RequestElementName:="OccNotificationRequest", RequestNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", ResponseNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public MustOverride Function OccNotification(<System.Xml.Serialization.XmlElementAttribute("Notifications")> ByVal Notifications() As OccNotification) As <System.Xml.Serialization.XmlElementAttribute("Success")> Boolean
        
        ''' <summary>
        ''' The string that is returned is serialized as the ContactID element of the response. It
        ''' is the same identifier that DeleteContact takes as input.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthenticationHeaderValue"),  _
         System.Web.Services.WebMethodAttribute(),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.skidata.com/contractor/dtaservice/v9_1/contractorservice/SaveContact", RequestElementName:="SaveContactRequest", RequestNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", ResponseNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public MustOverride Function SaveContact(ByVal Contact As Contact) As <System.Xml.Serialization.XmlElementAttribute("ContactID")> String
        
        ''' <summary>
        ''' A Sub, so the wrapped response element has no content. The only way to report a failure
        ''' back to the client is to throw, which ASP.NET turns into a SOAP fault.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthenticationHeaderValue"),  _
         System.Web.Services.WebMethodAttribute(),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.skidata.com/contractor/dtaservice/v9_1/contractorservice/DeleteContact", RequestElementName:="DeleteContactRequest", RequestNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", ResponseNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public MustOverride Sub DeleteContact(ByVal ContactID As String)
        
        ''' <summary>
        ''' Four inputs, with the result split across the return value and ByRef outputs. The Status
        ''' element holds the return value, followed by Code, RemainingValue and RemainingValueUnit.
        ''' RemainingValue and RemainingValueUnit are optional, and their XmlIgnore'd Specified
        ''' flags decide whether they are written at all. If a subclass sets RemainingValue to 30
        ''' but leaves RemainingValueSpecified False, no RemainingValue element is sent.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthenticationHeaderValue"),  _
         System.Web.Services.WebMethodAttribute(),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.skidata.com/contractor/dtaservice/v9_1/contractorservice/CheckDataCarrierReturn", RequestElementName:="CheckDataCarrierReturnRequest", RequestNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", ResponseNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public MustOverride Function CheckDataCarrierReturn(ByVal DataCarrierCheckId As String, ByVal Seller As Seller, ByVal ProductId As String, ByVal DataCarrier As DataCarrier, ByRef Code As CheckDataCarrierReturnCodeEnum, ByRef RemainingValue As Integer, <System.Xml.Serialization.XmlIgnoreAttribute()> ByRef RemainingValueSpecified As Boolean, ByRef RemainingValueUnit As CheckDataCarrierReturnValueUnitEnum, <System.Xml.Serialization.XmlIgnoreAttribute()> ByRef RemainingValueUnitSpecified As Boolean) As <System.Xml.Serialization.XmlElementAttribute("Status")> CheckDataCarrierReturnStatusEnum
        
        ''' <summary>
        ''' The Date parameter is bracketed because it is a keyword. Its wire element is still named
        ''' Date. CheckedIdentifications arrives as repeated sibling elements. The ByRef
        ''' DataCarrierError array goes back the same way, as repeated DataCarrierError elements
        ''' next to the Error result. A Nothing array therefore produces no DataCarrierError
        ''' elements.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthenticationHeaderValue"),  _
         System.Web.Services.WebMethodAttribute(),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.skidata.com/contractor/dtaservice/v9_1/contractorservice/ReturnDataCarriers", RequestElementName:="ReturnDataCarriersRequest", RequestNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", ResponseNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public MustOverride Function ReturnDataCarriers(ByVal Id As String, ByVal Seller As Seller, ByVal [Date] As Date, ByVal TotalPrice As Money, ByVal UnitPrice As Money, ByVal ProductId As String, <System.Xml.Serialization.XmlElementAttribute("CheckedIdentifications")> ByVal CheckedIdentifications() As CheckedIdentification, <System.Xml.Serialization.XmlElementAttribute("DataCarrierError")> ByRef DataCarrierError() As IdentificationError) As <System.Xml.Serialization.XmlElementAttribute("Error")> ErrorInformation
        
        ''' <summary>
        ''' Takes no parameters, so the request element is empty. The authentication header is the
        ''' only input the implementation sees.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthenticationHeaderValue"),  _
         System.Web.Services.WebMethodAttribute(),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.skidata.com/contractor/dtaservice/v9_1/contractorservice/GetProductCatalog", RequestElementName:="GetProductCatalogRequest", RequestNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", ResponseNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public MustOverride Function GetProductCatalog() As <System.Xml.Serialization.XmlElementAttribute("Catalog")> Catalog
        
        ''' <summary>
        ''' Also parameterless. The Contractor result is written as a Contractor element, and any
        ''' per-caller selection can rely only on the header.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthenticationHeaderValue"),  _
         System.Web.Services.WebMethodAttribute(),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.skidata.com/contractor/dtaservice/v9_1/contractorservice/GetContractorData", RequestElementName:="GetContractorDataRequest", RequestNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", ResponseNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public MustOverride Function GetContractorData() As <System.Xml.Serialization.XmlElementAttribute("Contractor")> Contractor
        
        ''' <summary>
        ''' Arrays here use XmlArray style, unlike OccNotification. Each input order is an
        ''' OrderInformationItem element in the sales namespace, nested under an OrderInformations
        ''' list element. The result goes back as an OrderConfirmations list of items in the same
        ''' namespace. IsNullable False means the schema does not allow nil items in either list.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthenticationHeaderValue"),  _
         System.Web.Services.WebMethodAttribute(),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.skidata.com/contractor/dtaservice/v9_1/contractorservice/BookOrders", RequestElementName:="BookOrdersRequest", RequestNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", ResponseNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public MustOverride Function BookOrders(<System.Xml.Serialization.XmlArrayItemAttribute("OrderInformationItem", Namespace:="http://www.skidata.com/contractor/dtaservice/v9_1/sales", IsNullable:=False)> ByVal OrderInformations() As OrderInformation) As <System.Xml.Serialization.XmlArrayAttribute("OrderConfirmations"), System.Xml.Serialization.XmlArrayItemAttribute(Namespace:="http://www.skidata.com/contractor/dtaservice/v9_1/sales", IsNullable:=False)> OrderConfirmation()
        
        ''' <summary>
        ''' The inputs are ItemIdentifier items nested under an ItemIdentifiers list. The reply is a
        ''' CancelationErrorList whose items belong to the common namespace. Because the result is a
        ''' list of errors, an empty or Nothing array is the natural way to return "no errors".
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthenticationHeaderValue"),  _
         System.Web.Services.WebMethodAttribute(),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.skidata.com/contractor/dtaservice/v9_1/contractorservice/CancelItems", RequestElementName:="CancelItemsRequest", RequestNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", ResponseNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public MustOverride Function CancelItems(<System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=False)> ByVal ItemIdentifiers() As ItemIdentifier) As <System.Xml.Serialization.XmlArrayAttribute("CancelationErrorList"), System.Xml.Serialization.XmlArrayItemAttribute(Namespace:="http://www.skidata.com/contractor/dtaservice/v9_1/common", IsNullable:=False)> CancelationError()
        
        ''' <summary>
        ''' Same shape as CancelItems, but it takes TicketItemIdentifier items instead. Its errors
        ''' are reported in the same CancelationErrorList element and common-namespace item type.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthenticationHeaderValue"),  _
         System.Web.Services.WebMethodAttribute(),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.skidata.com/contractor/dtaservice/v9_1/contractorservice/CancelTicketItems", RequestElementName:="CancelTicketItemsRequest", RequestNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", ResponseNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public MustOverride Function CancelTicketItems(<System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=False)> ByVal TicketItemIdentifiers() As TicketItemIdentifier) As <System.Xml.Serialization.XmlArrayAttribute("CancelationErrorList"), System.Xml.Serialization.XmlArrayItemAttribute(Namespace:="http://www.skidata.com/contractor/dtaservice/v9_1/common", IsNullable:=False)> CancelationError()
        
        ''' <summary>
        ''' Each BlockIdentificationCallItem sits inside a BlockIdentificationCallItems list.
        ''' Failures come back as IdentificationError items under IdentificationErrorList, in the
        ''' common namespace.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthenticationHeaderValue"),  _
         System.Web.Services.WebMethodAttribute(),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.skidata.com/contractor/dtaservice/v9_1/contractorservice/BlockIdentifications", RequestElementName:="BlockIdentificationsRequest", RequestNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", ResponseNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public MustOverride Function BlockIdentifications(<System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=False)> ByVal BlockIdentificationCallItems() As BlockIdentificationCallItem) As <System.Xml.Serialization.XmlArrayAttribute("IdentificationErrorList"), System.Xml.Serialization.XmlArrayItemAttribute(Namespace:="http://www.skidata.com/contractor/dtaservice/v9_1/common", IsNullable:=False)> IdentificationError()
        
        ''' <summary>
        ''' The Identification items being unblocked are expected in the common namespace, not the
        ''' messages namespace. The reply uses the same IdentificationErrorList shape as
        ''' BlockIdentifications.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthenticationHeaderValue"),  _
         System.Web.Services.WebMethodAttribute(),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.skidata.com/contractor/dtaservice/v9_1/contractorservice/UnblockIdentifications", RequestElementName:="UnblockIdentificationsRequest", RequestNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", ResponseNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public MustOverride Function UnblockIdentifications(<System.Xml.Serialization.XmlArrayItemAttribute(Namespace:="http://www.skidata.com/contractor/dtaservice/v9_1/common", IsNullable:=False)> ByVal Identifications() As Identification) As <System.Xml.Serialization.XmlArrayAttribute("IdentificationErrorList"), System.Xml.Serialization.XmlArrayItemAttribute(Namespace:="http://www.skidata.com/contractor/dtaservice/v9_1/common", IsNullable:=False)> IdentificationError()
        
        ''' <summary>
        ''' Input items and output items both belong to the sales namespace. The
        ''' ConsumptionIdentifier items sit under ConsumptionIdentifierList, and the results come
        ''' back under ConsumptionList.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthenticationHeaderValue"),  _
         System.Web.Services.WebMethodAttribute(),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.skidata.com/contractor/dtaservice/v9_1/contractorservice/CheckOrderConsumptionStatus", RequestElementName:="CheckOrderConsumptionStatusRequest", RequestNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", ResponseNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public MustOverride Function CheckOrderConsumptionStatus(<System.Xml.Serialization.XmlArrayItemAttribute(Namespace:="http://www.skidata.com/contractor/dtaservice/v9_1/sales", IsNullable:=False)> ByVal ConsumptionIdentifierList() As ConsumptionIdentifier) As <System.Xml.Serialization.XmlArrayAttribute("ConsumptionList"), System.Xml.Serialization.XmlArrayItemAttribute(Namespace:="http://www.skidata.com/contractor/dtaservice/v9_1/sales", IsNullable:=False)> ConsumptionItem()
        
        ''' <summary>
        ''' Parameterless. The AccessLocationItem results are written under a list named
        ''' SystemAvailabilities, not under the method's own name, and the items use the contractor
        ''' namespace.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthenticationHeaderValue"),  _
         System.Web.Services.WebMethodAttribute(),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.skidata.com/contractor/dtaservice/v9_1/contractorservice/CheckOnlineStatus", RequestElementName:="CheckOnlineStatusRequest", RequestNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", ResponseNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public MustOverride Function CheckOnlineStatus() As <System.Xml.Serialization.XmlArrayAttribute("SystemAvailabilities"), System.Xml.Serialization.XmlArrayItemAttribute(Namespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractor", IsNullable:=False)> AccessLocationItem()
        
        ''' <summary>
        ''' A single serial-number string goes in, and one Permission element comes out. Compare
        ''' GetPermissions, which returns a list.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthenticationHeaderValue"),  _
         System.Web.Services.WebMethodAttribute(),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.skidata.com/contractor/dtaservice/v9_1/contractorservice/GetPermission", RequestElementName:="GetPermissionRequest", RequestNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", ResponseNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public MustOverride Function GetPermission(ByVal PermissionSerialNumber As String) As <System.Xml.Serialization.XmlElementAttribute("Permission")> Permission
        
        ''' <summary>
        ''' StartDate and EndDate are optional on the wire. Their XmlIgnore'd Specified flags tell
        ''' the implementation whether each element was actually present. When the flag is False,
        ''' the Date parameter holds only its default value and is not a real bound. OnlyValidOnes
        ''' has no Specified flag, so its element is treated as always present.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthenticationHeaderValue"),  _
         System.Web.Services.WebMethodAttribute(),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.skidata.com/contractor/dtaservice/v9_1/contractorservice/GetPermissions", RequestElementName:="GetPermissionsRequest", RequestNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", ResponseNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public MustOverride Function GetPermissions(ByVal Identification As Identification, ByVal StartDate As Date, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal StartDateSpecified As Boolean, ByVal EndDate As Date, <System.Xml.Serialization.XmlIgnoreAttribute()> ByVal EndDateSpecified As Boolean, ByVal OnlyValidOnes As Boolean) As <System.Xml.Serialization.XmlArrayAttribute("Permissions"), System.Xml.Serialization.XmlArrayItemAttribute(Namespace:="http://www.skidata.com/contractor/dtaservice/v9_1/permission", IsNullable:=False)> Permission()
        
        ''' <summary>
        ''' BlockPermissionCallItem inputs belong to the permission namespace. The resulting
        ''' PermissionError items belong to the common namespace and are listed under
        ''' PermissionErrorList.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthenticationHeaderValue"),  _
         System.Web.Services.WebMethodAttribute(),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.skidata.com/contractor/dtaservice/v9_1/contractorservice/BlockPermissions", RequestElementName:="BlockPermissionsRequest", RequestNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", ResponseNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public MustOverride Function BlockPermissions(<System.Xml.Serialization.XmlArrayItemAttribute(Namespace:="http://www.skidata.com/contractor/dtaservice/v9_1/permission", IsNullable:=False)> ByVal BlockPermissionCallItems() As BlockPermissionCallItem) As <System.Xml.Serialization.XmlArrayAttribute("PermissionErrorList"), System.Xml.Serialization.XmlArrayItemAttribute(Namespace:="http://www.skidata.com/contractor/dtaservice/v9_1/common", IsNullable:=False)> PermissionError()
        
        ''' <summary>
        ''' The plain strings are item elements named PermissionSerialNumber, grouped under
        ''' PermissionSerialNumbers. Two serial numbers, for example, arrive as two
        ''' PermissionSerialNumber children. Errors use the same PermissionErrorList shape as
        ''' BlockPermissions.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthenticationHeaderValue"),  _
         System.Web.Services.WebMethodAttribute(),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.skidata.com/contractor/dtaservice/v9_1/contractorservice/UnblockPermissions", RequestElementName:="UnblockPermissionsRequest", RequestNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", ResponseNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public MustOverride Function UnblockPermissions(<System.Xml.Serialization.XmlArrayItemAttribute("PermissionSerialNumber", Namespace:="http://www.skidata.com/contractor/dtaservice/v9_1/permission", IsNullable:=False)> ByVal PermissionSerialNumbers() As String) As <System.Xml.Serialization.XmlArrayAttribute("PermissionErrorList"), System.Xml.Serialization.XmlArrayItemAttribute(Namespace:="http://www.skidata.com/contractor/dtaservice/v9_1/common", IsNullable:=False)> PermissionError()
        
        ''' <summary>
        ''' Takes UpdatePermissionCallItem inputs and returns PermissionErrorList, following the
        ''' same input and output pattern as BlockPermissions.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthenticationHeaderValue"),  _
         System.Web.Services.WebMethodAttribute(),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.skidata.com/contractor/dtaservice/v9_1/contractorservice/UpdatePermissions", RequestElementName:="UpdatePermissionsRequest", RequestNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", ResponseNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public MustOverride Function UpdatePermissions(<System.Xml.Serialization.XmlArrayItemAttribute(Namespace:="http://www.skidata.com/contractor/dtaservice/v9_1/permission", IsNullable:=False)> ByVal UpdatePermissionCallItems() As UpdatePermissionCallItem) As <System.Xml.Serialization.XmlArrayAttribute("PermissionErrorList"), System.Xml.Serialization.XmlArrayItemAttribute(Namespace:="http://www.skidata.com/contractor/dtaservice/v9_1/common", IsNullable:=False)> PermissionError()
        
        ''' <summary>
        ''' The parameter is named NotifyPermissionCoding1 so it can differ from the method name.
        ''' The XmlElement attribute keeps the wire element named NotifyPermissionCoding, so
        ''' renaming the parameter does not affect clients. The method returns a single
        ''' PermissionError element, not a list.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthenticationHeaderValue"),  _
         System.Web.Services.WebMethodAttribute(),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.skidata.com/contractor/dtaservice/v9_1/contractorservice/NotifyPermissionCoding", RequestElementName:="NotifyPermissionCodingRequest", RequestNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", ResponseNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public MustOverride Function NotifyPermissionCoding(<System.Xml.Serialization.XmlElementAttribute("NotifyPermissionCoding")> ByVal NotifyPermissionCoding1 As NotifyPermissionCoding) As <System.Xml.Serialization.XmlElementAttribute("PermissionError")> PermissionError
        
        ''' <summary>
        ''' Parameterless. The result is a Version element of this namespace's Version type, and is
        ''' unrelated to any framework version class.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthenticationHeaderValue"),  _
         System.Web.Services.WebMethodAttribute(),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.skidata.com/contractor/dtaservice/v9_1/contractorservice/GetVersion", RequestElementName:="GetVersionRequest", RequestNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", ResponseNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public MustOverride Function GetVersion() As <System.Xml.Serialization.XmlElementAttribute("Version")> Version
        
        ''' <summary>
        ''' Returns the reservation number as a ReservationNumber string. The same value, together
        ''' with the same ProductId, is what UnreserveItem takes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthenticationHeaderValue"),  _
         System.Web.Services.WebMethodAttribute(),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.skidata.com/contractor/dtaservice/v9_1/contractorservice/ReserveItem", RequestElementName:="ReserveItemRequest", RequestNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", ResponseNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public MustOverride Function ReserveItem(ByVal ProductId As String, ByVal StartDate As Date, ByVal EndDate As Date) As <System.Xml.Serialization.XmlElementAttribute("ReservationNumber")> String
        
        ''' <summary>
        ''' A Sub with an empty response element, so failures can reach the client only as a thrown
        ''' SOAP fault.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthenticationHeaderValue"),  _
         System.Web.Services.WebMethodAttribute(),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.skidata.com/contractor/dtaservice/v9_1/contractorservice/UnreserveItem", RequestElementName:="UnreserveItemRequest", RequestNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", ResponseNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public MustOverride Sub UnreserveItem(ByVal ProductId As String, ByVal ReservationNumber As String)
        
        ''' <summary>
        ''' The Long result is written as availableContingent, with a lowercase first letter. XML
        ''' element names are case-sensitive, so that spelling has to match exactly.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthenticationHeaderValue"),  _
         System.Web.Services.WebMethodAttribute(),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.skidata.com/contractor/dtaservice/v9_1/contractorservice/GetAvailableContingent", RequestElementName:="GetAvailableContingentRequest", RequestNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", ResponseNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public MustOverride Function GetAvailableContingent(ByVal ProductId As String, ByVal StartDate As Date, ByVal EndDate As Date) As <System.Xml.Serialization.XmlElementAttribute("availableContingent")> Long
        
        ''' <summary>
        ''' Its signature and XML shape are identical to BookOrders, including the request item
        ''' names and the OrderConfirmations result. Clients tell the two apart only by the
        ''' SOAPAction and the request element name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthenticationHeaderValue"),  _
         System.Web.Services.WebMethodAttribute(),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.skidata.com/contractor/dtaservice/v9_1/contractorservice/BookReservedOrders", RequestElementName:="BookReservedOrdersRequest", RequestNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", ResponseNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public MustOverride Function BookReservedOrders(<System.Xml.Serialization.XmlArrayItemAttribute("OrderInformationItem", Namespace:="http://www.skidata.com/contractor/dtaservice/v9_1/sales", IsNullable:=False)> ByVal OrderInformations() As OrderInformation) As <System.Xml.Serialization.XmlArrayAttribute("OrderConfirmations"), System.Xml.Serialization.XmlArrayItemAttribute(Namespace:="http://www.skidata.com/contractor/dtaservice/v9_1/sales", IsNullable:=False)> OrderConfirmation()
        
        ''' <summary>
        ''' Both the result list and its items are named ContractSellableProducts. That gives nested
        ''' elements with the same name, each item in the sales namespace.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthenticationHeaderValue"),  _
         System.Web.Services.WebMethodAttribute(),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.skidata.com/contractor/dtaservice/v9_1/contractorservice/GetSellableProducts", RequestElementName:="GetSellableProductsRequest", RequestNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", ResponseNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public MustOverride Function GetSellableProducts(ByVal ContactId As String) As <System.Xml.Serialization.XmlArrayAttribute("ContractSellableProducts"), System.Xml.Serialization.XmlArrayItemAttribute("ContractSellableProducts", Namespace:="http://www.skidata.com/contractor/dtaservice/v9_1/sales", IsNullable:=False)> ContractSellableProduct()
        
        ''' <summary>
        ''' The input parameter and the return value share the name TotalToInvoice. One is read from
        ''' the request and the other is written to the response, so the two never clash. The ByRef
        ''' TotalRemaining is sent back as a second response element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthenticationHeaderValue"),  _
         System.Web.Services.WebMethodAttribute(),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.skidata.com/contractor/dtaservice/v9_1/contractorservice/GetTotalToInvoice", RequestElementName:="GetTotalToInvoiceRequest", RequestNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", ResponseNamespace:="http://www.skidata.com/contractor/dtaservice/v9_1/contractormessages", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public MustOverride Function GetTotalToInvoice(ByVal TotalToInvoice As TotalToInvoice, ByRef TotalRemaining As Money) As <System.Xml.Serialization.XmlElementAttribute("TotalToInvoice")> Money
        
        ''' <summary>
        ''' Target of every SoapHeader attribute in this class. The name must match the string in
        ''' those attributes exactly, and the property must stay public, because ASP.NET fills it
        ''' through reflection before each web method runs.
        ''' </summary>
        Public Property AuthenticationHeaderValue() As AuthenticationHeader
            Get
                ' Returns Nothing when the request carried no authentication header.
                ' Implementations have to handle that case before they read any header field.
                Return Me.authenticationHeaderValueField
            End Get
            Set
                ' Normally assigned by ASP.NET when it reads the incoming header. A subclass can
                ' also assign it, but only the current request sees the value.
                Me.authenticationHeaderValueField = value
            End Set
        End Property
    End Class
    
End Namespace
