Imports System.Xml.Serialization

''' <summary>
''' Detallista complement (http://www.sat.gob.mx/detallista), only the members the PDFs read; nodes of
''' the same shape share one class.
''' </summary>
Public Class detallista
    ''' <summary>
    ''' Marked XmlAttribute, these four map to attributes on the detallista element itself. Every
    ''' other property maps to a child element whose name must equal the property name, with the
    ''' same case, because XmlSerializer matches names that way.
    ''' </summary>
    <XmlAttribute> Public Property type As String
    <XmlAttribute> Public Property contentVersion As String
    <XmlAttribute> Public Property documentStructureVersion As String
    <XmlAttribute> Public Property documentStatus As String
    Public Property requestForPaymentIdentification As detallistaRequestForPaymentIdentification
    ''' <summary>
    ''' XmlElement on a List gives no wrapping element. Each specialInstruction sibling becomes one
    ''' list item, in document order.
    ''' </summary>
    <XmlElement("specialInstruction")> Public Property specialInstruction As List(Of detallistaSpecialInstruction)
    Public Property orderIdentification As detallistaOrderIdentification
    ''' <summary>
    ''' With XmlArrayItem and no XmlElement, XmlSerializer expects one AdditionalInformation wrapper
    ''' element, and each referenceIdentification child inside it becomes a list item.
    ''' </summary>
    <XmlArrayItem("referenceIdentification")> Public Property AdditionalInformation As List(Of detallistaReferenceIdentification)
    Public Property DeliveryNote As detallistaDeliveryNote
    Public Property buyer As detallistaBuyer
    ''' <summary>
    ''' seller, shipTo and InvoiceCreator share one type, so all three elements are read with the
    ''' same gln, alternatePartyIdentification and nameAndAddress shape. Members absent from the XML
    ''' stay Nothing.
    ''' </summary>
    Public Property seller As detallistaInvoiceCreator
    Public Property shipTo As detallistaInvoiceCreator
    Public Property InvoiceCreator As detallistaInvoiceCreator
    ''' <summary>
    ''' Customs, currency, allowanceCharge, lineItem and TotalAllowanceCharge all use the same
    ''' unwrapped pattern as specialInstruction. Repeated siblings accumulate in the list.
    ''' </summary>
    <XmlElement("Customs")> Public Property Customs As List(Of detallistaCustoms)
    <XmlElement("currency")> Public Property currency As List(Of detallistaCurrency)
    Public Property paymentTerms As detallistaPaymentTerms
    <XmlElement("allowanceCharge")> Public Property allowanceCharge As List(Of detallistaAllowanceCharge)
    <XmlElement("lineItem")> Public Property lineItem As List(Of detallistaLineItem)
    Public Property totalAmount As detallistaAmount
    <XmlElement("TotalAllowanceCharge")> Public Property TotalAllowanceCharge As List(Of detallistaTotalAllowanceCharge)
End Class
Public Class detallistaRequestForPaymentIdentification
    Public Property entityType As String
End Class
Public Class detallistaSpecialInstruction
    ''' <summary>
    ''' XmlIgnore keeps ID out of the XML in both directions. After deserialization it is 0 on every
    ''' item unless other code assigns it.
    ''' </summary>
    <XmlIgnore> Public Property ID As Integer
    <XmlAttribute> Public Property code As String
    ''' <summary>
    ''' Each text child becomes one string, so an instruction with three text elements yields three
    ''' entries.
    ''' </summary>
    <XmlElement("text")> Public Property Text As List(Of String)
End Class
Public Class detallistaOrderIdentification
    <XmlElement("referenceIdentification")> Public Property referenceIdentification As List(Of detallistaOrderIdentificationReferenceIdentification)
    Public Property ReferenceDate As String
End Class
Public Class detallistaReferenceIdentification
    <XmlIgnore> Public Property ID As Integer
    <XmlAttribute> Public Property type As String
    ''' <summary>
    ''' XmlText binds Value to the element's character content while type comes from its attribute.
    ''' For example, referenceIdentification type="A" with content 123 gives type "A" and Value
    ''' "123".
    ''' </summary>
    <XmlText> Public Property Value As String
End Class
''' <summary>
''' Adds no members, so it reads and writes exactly like its base class. It only gives the
''' order-identification list a distinct item type.
''' </summary>
Public Class detallistaOrderIdentificationReferenceIdentification
    Inherits detallistaReferenceIdentification
End Class
Public Class detallistaDeliveryNote
    ''' <summary>
    ''' Unlike the order identification, these references are plain strings, so any type attribute
    ''' on them is not captured.
    ''' </summary>
    <XmlElement("referenceIdentification")> Public Property referenceIdentification As List(Of String)
    Public Property ReferenceDate As String
End Class
Public Class detallistaBuyer
    Public Property gln As String
    Public Property contactInformation As detallistaBuyerContactInformation
End Class
Public Class detallistaBuyerContactInformation
    Public Property personOrDepartmentName As detallistaBuyerContactInformationPersonOrDepartmentName
End Class
Public Class detallistaBuyerContactInformationPersonOrDepartmentName
    Public Property text As String
End Class
Public Class detallistaInvoiceCreator
    Public Property gln As String
    ''' <summary>
    ''' This reuses the type-plus-text shape, so alternatePartyIdentification carries its type
    ''' attribute and its text value.
    ''' </summary>
    Public Property alternatePartyIdentification As detallistaReferenceIdentification
    Public Property nameAndAddress As detallistaNameAndAddress
End Class
Public Class detallistaNameAndAddress
    Public Property name As String
    Public Property streetAddressOne As String
    Public Property city As String
    Public Property postalCode As String
End Class
Public Class detallistaCustoms
    <XmlIgnore> Public Property ID As Integer
    Public Property gln As String
End Class
Public Class detallistaCurrency
    <XmlIgnore> Public Property ID As Integer
    <XmlAttribute> Public Property currencyISOCode As String
    <XmlElement("currencyFunction")> Public Property currencyFunction As List(Of String)
    ''' <summary>
    ''' The -1 initializer stays when the rateOfChange element is absent, which lets readers tell a
    ''' missing rate from an explicit 0.
    ''' </summary>
    Public Property rateOfChange As Decimal = -1
End Class
Public Class detallistaPaymentTerms
    <XmlAttribute> Public Property paymentTermsEvent As String
    <XmlAttribute> Public Property PaymentTermsRelationTime As String
    Public Property netPayment As detallistaPaymentTermsNetPayment
    Public Property discountPayment As detallistaPaymentTermsDiscountPayment
End Class
Public Class detallistaPaymentTermsNetPayment
    <XmlAttribute> Public Property netPaymentTermsType As String
    Public Property paymentTimePeriod As detallistaPaymentTermsNetPaymentPaymentTimePeriod
End Class
Public Class detallistaPaymentTermsNetPaymentPaymentTimePeriod
    Public Property timePeriodDue As detallistaPaymentTermsNetPaymentPaymentTimePeriodTimePeriodDue
End Class
Public Class detallistaPaymentTermsNetPaymentPaymentTimePeriodTimePeriodDue
    <XmlAttribute> Public Property timePeriod As String
    Public Property value As String
End Class
Public Class detallistaPaymentTermsDiscountPayment
    <XmlAttribute> Public Property discountType As String
    Public Property percentage As String
End Class
Public Class detallistaAllowanceCharge
    <XmlIgnore> Public Property ID As Integer
    <XmlAttribute> Public Property allowanceChargeType As String
    <XmlAttribute> Public Property settlementType As String
    <XmlAttribute> Public Property sequenceNumber As String
    Public Property specialServicesType As String
    Public Property monetaryAmountOrPercentage As detallistaMonetaryAmountOrPercentage
End Class
Public Class detallistaMonetaryAmountOrPercentage
    Public Property rate As detallistaMonetaryAmountOrPercentageRate
    Public Property percentagePerUnit As String
    Public Property ratePerUnit As detallistaMonetaryAmountOrPercentageRatePerUnit
End Class
Public Class detallistaMonetaryAmountOrPercentageRate
    <XmlAttribute> Public Property base As String
    ''' <summary>
    ''' Unlike the Amount fields, percentage has no sentinel, so a missing element and an explicit 0
    ''' both read as 0. Decimal elements are parsed in XML number format, independent of culture,
    ''' and non-numeric text makes deserialization throw.
    ''' </summary>
    Public Property percentage As Decimal
End Class
Public Class detallistaMonetaryAmountOrPercentageRatePerUnit
    Public Property amountPerUnit As String
End Class
Public Class detallistaAmount
    ''' <summary>
    ''' Shared by totalAmount, grossPrice, netPrice, grossAmount and netAmount. Amount stays -1 when
    ''' its child element is missing, while a missing parent element leaves the whole property
    ''' Nothing.
    ''' </summary>
    Public Property Amount As Decimal = -1
End Class
Public Class detallistaTotalAllowanceCharge
    <XmlIgnore> Public Property ID As Integer
    <XmlAttribute> Public Property allowanceOrChargeType As String
    Public Property specialServicesType As String
    ''' <summary>
    ''' Same -1 sentinel as detallistaAmount, so an absent total can be told apart from 0.
    ''' </summary>
    Public Property Amount As Decimal = -1
End Class

Public Class detallistaLineItem
    <XmlIgnore> Public Property ID As Integer
    <XmlAttribute> Public Property type As String
    <XmlAttribute> Public Property number As String
    Public Property tradeItemIdentification As detallistaLineItemTradeItemIdentification
    <XmlElement("alternateTradeItemIdentification")> Public Property alternateTradeItemIdentification As List(Of detallistaLineItemAlternateTradeItemIdentification)
    Public Property tradeItemDescriptionInformation As detallistaLineItemTradeItemDescriptionInformation
    ''' <summary>
    ''' invoicedQuantity reuses the additional-quantity type, so QuantityType is filled only if that
    ''' attribute appears on the element. Quantity is kept as text and is never converted to a
    ''' number here.
    ''' </summary>
    Public Property invoicedQuantity As detallistaLineItemAditionalQuantity
    <XmlElement("aditionalQuantity")> Public Property aditionalQuantity As List(Of detallistaLineItemAditionalQuantity)
    Public Property grossPrice As detallistaAmount
    Public Property netPrice As detallistaAmount
    Public Property AdditionalInformation As detallistaLineItemAdditionalInformation
    <XmlElement("Customs")> Public Property Customs As List(Of detallistaLineItemCustoms)
    Public Property LogisticUnits As detallistaLineItemLogisticUnits
    Public Property palletInformation As detallistaLineItemPalletInformation
    ''' <summary>
    ''' Like AdditionalInformation on the root, this expects an extendedAttributes wrapper element
    ''' whose lotNumber children become the items.
    ''' </summary>
    <XmlArrayItem("lotNumber")> Public Property extendedAttributes As List(Of detallistaLineItemLotNumber)
    <XmlElement("allowanceCharge")> Public Property allowanceCharge As List(Of detallistaLineItemAllowanceCharge)
    ''' <summary>
    ''' Each tradeItemTaxInformation sibling becomes one entry, so a line with several taxes keeps
    ''' one item per tax in document order.
    ''' </summary>
    <XmlElement("tradeItemTaxInformation")> Public Property tradeItemTaxInformation As List(Of detallistaLineItemTradeItemTaxInformation)
    Public Property totalLineAmount As detallistaLineItemTotalLineAmount
End Class
Public Class detallistaLineItemTradeItemIdentification
    Public Property gtin As String
End Class
Public Class detallistaLineItemAlternateTradeItemIdentification
    <XmlIgnore> Public Property ID As Integer
    <XmlAttribute> Public Property type As String
    <XmlText> Public Property Text As String
End Class
Public Class detallistaLineItemTradeItemDescriptionInformation
    <XmlAttribute> Public Property language As String
    Public Property longText As String
End Class
Public Class detallistaLineItemAditionalQuantity
    <XmlIgnore> Public Property ID As Integer
    <XmlAttribute> Public Property unitOfMeasure As String
    <XmlAttribute> Public Property QuantityType As String
    <XmlText> Public Property Quantity As String
End Class
Public Class detallistaLineItemAdditionalInformation
    Public Property referenceIdentification As detallistaReferenceIdentification
End Class
Public Class detallistaLineItemCustoms
    Inherits detallistaInvoiceCreator
    <XmlIgnore> Public Property ID As Integer
    Public Property ReferenceDate As String
End Class
Public Class detallistaLineItemLogisticUnits
    Public Property serialShippingContainerCode As detallistaReferenceIdentification
End Class
Public Class detallistaLineItemPalletInformation
    Public Property palletQuantity As String
    Public Property description As detallistaLineItemPalletInformationDescription
    Public Property transport As detallistaLineItemPalletInformationTransport
End Class
Public Class detallistaLineItemPalletInformationDescription
    <XmlAttribute> Public Property type As String
    <XmlText> Public Property Description As String
End Class
Public Class detallistaLineItemPalletInformationTransport
    Public Property methodOfPayment As String
End Class
Public Class detallistaLineItemLotNumber
    <XmlIgnore> Public Property ID As Integer
    <XmlAttribute> Public Property productionDate As String
    <XmlText> Public Property Value As String
End Class
''' <summary>
''' Adds nothing to detallistaAllowanceCharge, so line-level and document-level allowance charges
''' share attributes, amounts and the ignored ID.
''' </summary>
Public Class detallistaLineItemAllowanceCharge
    Inherits detallistaAllowanceCharge
End Class
Public Class detallistaLineItemTradeItemTaxInformation
    <XmlIgnore> Public Property ID As Integer
    Public Property taxTypeDescription As String
    Public Property referenceNumber As String
    Public Property tradeItemTaxAmount As detallistaLineItemTradeItemTaxInformationTradeItemTaxAmount
    Public Property taxCategory As String
End Class
Public Class detallistaLineItemTradeItemTaxInformationTradeItemTaxAmount
    ''' <summary>
    ''' taxPercentage is numeric with no sentinel, while taxAmount stays text. A missing percentage
    ''' reads as 0, but a missing amount reads as Nothing.
    ''' </summary>
    Public Property taxPercentage As Decimal
    Public Property taxAmount As String
End Class
Public Class detallistaLineItemTotalLineAmount
    Public Property grossAmount As detallistaAmount
    Public Property netAmount As detallistaAmount
End Class
