Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization

Namespace CFDI3_3

    ''' <summary>
    ''' CFDI 3.3 invoice as read by the report and the PDF (only the members they read); loaded like
    ''' Comprobante40, the addenda from a separate string ("" means none). Unset decimals are -1.
    ''' </summary>
    <XmlRoot("Comprobante", Namespace:=NAMESPACE_CFDI_33)>
    Public Class Comprobante33
        <XmlAttribute> Public Property Serie As String
        <XmlAttribute> Public Property Folio As String
        ''' <summary>
        ''' Fecha is kept as the raw attribute text, with no date parsing.
        ''' </summary>
        <XmlAttribute> Public Property Fecha As String
        <XmlAttribute> Public Property Sello As String
        <XmlAttribute> Public Property FormaPago As String
        <XmlAttribute> Public Property NoCertificado As String
        <XmlAttribute> Public Property CondicionesDePago As String
        <XmlAttribute> Public Property SubTotal As Decimal
        <XmlAttribute> Public Property Descuento As Decimal = -1
        <XmlAttribute> Public Property Moneda As String
        <XmlAttribute> Public Property TipoCambio As Decimal = -1
        <XmlAttribute> Public Property Total As Decimal
        <XmlAttribute> Public Property TipoDeComprobante As String
        <XmlAttribute> Public Property MetodoPago As String
        <XmlAttribute> Public Property LugarExpedicion As String
        <XmlAttribute> Public Property Confirmacion As String
        Public Property CfdiRelacionados As CfdiRelacionados
        Public Property Emisor As CFDI4_0.Emisor
        Public Property Receptor As CFDI4_0.Receptor
        <XmlArrayItem("Concepto")> Public Property Conceptos As List(Of Concepto)
        Public Property Impuestos As CFDI4_0.Impuestos
        Public Property Complemento As Complemento
        ''' <summary>
        ''' XmlIgnore means an Addenda element inside the main XML is never read. Only the second
        ''' argument of LoadFromXml fills this property.
        ''' </summary>
        <XmlIgnore> Public Property Addenda As AddendaCFD

        ''' <summary>
        ''' The invoice is built in two passes: the main XML first, then the addenda, which can only
        ''' be attached once the object exists. A root element other than Comprobante in the 3.3
        ''' namespace makes Deserialize throw InvalidOperationException.
        ''' </summary>
        Public Shared Function LoadFromXml(ByVal xml As String, Optional ByVal xmlAddenda As String = "") As Comprobante33
            Dim obj As Comprobante33
            Using reader As New StringReader(xml)
                Using xmlReader = New XmlTextReader(reader)
                    ' With XmlResolver set to Nothing, no external DTD or entity referenced by the
                    ' XML is fetched while reading.
                    xmlReader.XmlResolver = Nothing
                    ' Deserialize returns Object, and the assignment converts it to Comprobante33
                    ' implicitly.
                    obj = New XmlSerializer(GetType(Comprobante33)).Deserialize(xmlReader)
                End Using
            End Using
            If Not xmlAddenda.Equals("") Then
                Using readerA As New StringReader(xmlAddenda)
                    Using xmlReaderA = New XmlTextReader(readerA)
                        xmlReaderA.XmlResolver = Nothing
                        ' The addenda is read with CFDI3_3.AddendaCFD, whose root element is
                        ' AddendaCFD with no namespace.
                        obj.Addenda = New XmlSerializer(GetType(AddendaCFD)).Deserialize(xmlReaderA)
                    End Using
                End Using
            End If
            Return obj
        End Function

        Public Shared Function LoadFromBytes(ByVal xmlBytes As Byte(), ByVal xmlBytesAddenda As Byte()) As Comprobante33
            ' Both arrays are decoded as UTF-8. An empty addenda array decodes to an empty string,
            ' so the addenda pass is skipped.
            Return LoadFromXml(System.Text.Encoding.UTF8.GetString(xmlBytes), System.Text.Encoding.UTF8.GetString(xmlBytesAddenda))
        End Function
    End Class

End Namespace
