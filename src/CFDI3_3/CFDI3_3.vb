Imports System.Xml.Serialization

Namespace CFDI3_3

    ''' <summary>
    ''' CFDI 3.3 nodes, complement containers and the complements only 3.3 has (only the members the
    ''' program reads); nodes whose XML is that of 4.0 use the CFDI4_0 classes. Unset decimals are -1.
    ''' </summary>
    Public Class CfdiRelacionados
        <XmlAttribute> Public Property TipoRelacion As String
        ''' <summary>
        ''' XmlElement on the list reads each CfdiRelacionado child that sits directly under
        ''' CfdiRelacionados, with no wrapper element between them, as one list entry in document
        ''' order.
        ''' </summary>
        <XmlElement("CfdiRelacionado")> Public Property CfdiRelacionado As List(Of CfdiRelacionado)
    End Class
    Public Class CfdiRelacionado
        ''' <summary>
        ''' XmlIgnore keeps ID out of the XML mapping, so the serializer never fills it and it stays
        ''' Nothing unless the program assigns it after loading.
        ''' </summary>
        <XmlIgnore> Public Property ID As String
        <XmlAttribute> Public Property UUID As String
    End Class

    Public Class Concepto
        <XmlAttribute> Public Property ClaveProdServ As String
        <XmlAttribute> Public Property NoIdentificacion As String
        ''' <summary>
        ''' Cantidad, ValorUnitario and Importe have no -1 initializer, so a missing attribute reads
        ''' as 0 and cannot be told apart from an explicit zero.
        ''' </summary>
        <XmlAttribute> Public Property Cantidad As Decimal
        <XmlAttribute> Public Property ClaveUnidad As String
        <XmlAttribute> Public Property Unidad As String
        <XmlAttribute> Public Property Descripcion As String
        <XmlAttribute> Public Property ValorUnitario As Decimal
        <XmlAttribute> Public Property Importe As Decimal
        ''' <summary>
        ''' The -1 survives only when the attribute is absent, because the serializer assigns a
        ''' property only for attributes it actually finds. For example, Descuento="0.00" reads as
        ''' 0, while a Concepto with no Descuento attribute reads -1.
        ''' </summary>
        <XmlAttribute> Public Property Descuento As Decimal = -1
        ''' <summary>
        ''' A member with no XML attribute maps to a child element named after the property, here
        ''' Impuestos, in the same namespace as Concepto.
        ''' </summary>
        Public Property Impuestos As ImpuestosConcepto
        ''' <summary>
        ''' Repeated InformacionAduanera children are read inline, with no wrapper, one list entry
        ''' per element.
        ''' </summary>
        <XmlElement("InformacionAduanera")> Public Property InformacionAduanera As List(Of InformacionAduanera)
        Public Property CuentaPredial As CFDI4_0.CuentaPredial
        Public Property ComplementoConcepto As ComplementoConcepto
        ''' <summary>
        ''' The property is named Partes but the serializer matches only the XmlElement name Parte,
        ''' so each Parte child becomes one entry.
        ''' </summary>
        <XmlElement("Parte")> Public Property Partes As List(Of Parte)
    End Class
    Public Class Parte
        <XmlAttribute> Public Property ClaveProdServ As String
        <XmlAttribute> Public Property NoIdentificacion As String
        <XmlAttribute> Public Property Cantidad As Decimal
        <XmlAttribute> Public Property Unidad As String
        <XmlAttribute> Public Property Descripcion As String
        ''' <summary>
        ''' Unlike Concepto, Parte keeps -1 for a missing ValorUnitario or Importe, while a missing
        ''' Cantidad still reads as 0.
        ''' </summary>
        <XmlAttribute> Public Property ValorUnitario As Decimal = -1
        <XmlAttribute> Public Property Importe As Decimal = -1
        <XmlElement("InformacionAduanera")> Public Property InformacionAduanera As List(Of InformacionAduanera)
    End Class
    Public Class InformacionAduanera
        <XmlAttribute> Public Property NumeroPedimento As String
    End Class
    Public Class ImpuestosConcepto
        ''' <summary>
        ''' XmlArrayItem makes Traslados a wrapper element named after the property, holding
        ''' Traslado children. Retenciones works the same way with Retencion children.
        ''' </summary>
        <XmlArrayItem("Traslado")> Public Property Traslados As List(Of TrasladoConcepto)
        <XmlArrayItem("Retencion")> Public Property Retenciones As List(Of RetencionConcepto)
    End Class
    Public Class RetencionConcepto
        <XmlAttribute> Public Property Base As Decimal
        <XmlAttribute> Public Property Impuesto As String
        <XmlAttribute> Public Property TipoFactor As String
        ''' <summary>
        ''' TasaOCuota has no -1 default here, so a concept tax with no TasaOCuota attribute reads
        ''' as 0.
        ''' </summary>
        <XmlAttribute> Public Property TasaOCuota As Decimal
        <XmlAttribute> Public Property Importe As Decimal
    End Class
    ''' <summary>
    ''' TrasladoConcepto inherits every attribute of RetencionConcepto and adds none, so only the
    ''' item element name (Traslado or Retencion) decides which class an entry gets.
    ''' </summary>
    Public Class TrasladoConcepto
        Inherits RetencionConcepto
    End Class

    ''' <summary>
    ''' Each property matches its element only in the namespace given, so an element with the same
    ''' local name in another namespace is not read into it.
    ''' </summary>
    Public Class ComplementoConcepto
        <XmlElement("instEducativas", Namespace:=NAMESPACE_IEDU)> Public Property instEducativas As instEducativas
        <XmlElement("VentaVehiculos", Namespace:=NAMESPACE_VENTA_VEHICULOS_11)> Public Property VentaVehiculos As VentaVehiculos
        ''' <summary>
        ''' Children of PorCuentadeTerceros declare no namespace of their own, so they are matched
        ''' in the namespace given on this element.
        ''' </summary>
        <XmlElement("PorCuentadeTerceros", Namespace:=NAMESPACE_TERCEROS_11)> Public Property PorCuentadeTerceros As PorCuentadeTerceros
    End Class
    Public Class PorCuentadeTerceros
        ''' <summary>
        ''' The attribute names here are lower-case and match the XML exactly. XmlSerializer
        ''' matching is case-sensitive, so rfc and Rfc would be different attributes.
        ''' </summary>
        <XmlAttribute> Public Property rfc As String
        <XmlAttribute> Public Property nombre As String
        Public Property InformacionFiscalTercero As PorCuentadeTercerosInformacionFiscalTercero
        ''' <summary>
        ''' Here InformacionAduanera is a single element, whereas inside each Parte below it may
        ''' repeat and is read as a list.
        ''' </summary>
        Public Property InformacionAduanera As InformacionAduaneraTerceros
        ''' <summary>
        ''' The property is named Parte but holds a list: every Parte child of PorCuentadeTerceros
        ''' becomes one entry.
        ''' </summary>
        <XmlElement("Parte")> Public Property Parte As List(Of PorCuentadeTercerosParte)
        Public Property CuentaPredial As PorCuentadeTercerosCuentaPredial
        Public Property Impuestos As PorCuentadeTercerosImpuestos
    End Class
    Public Class PorCuentadeTercerosInformacionFiscalTercero
        <XmlAttribute> Public Property calle As String
        <XmlAttribute> Public Property noExterior As String
        <XmlAttribute> Public Property noInterior As String
        <XmlAttribute> Public Property colonia As String
        <XmlAttribute> Public Property localidad As String
        <XmlAttribute> Public Property referencia As String
        <XmlAttribute> Public Property municipio As String
        <XmlAttribute> Public Property estado As String
        <XmlAttribute> Public Property pais As String
        <XmlAttribute> Public Property codigoPostal As String
    End Class
    Public Class InformacionAduaneraTerceros
        <XmlAttribute> Public Property numero As String
        ''' <summary>
        ''' DataType date reads the attribute as an xs:date, a day with no time part. When the
        ''' attribute is absent, fecha stays Date.MinValue.
        ''' </summary>
        <XmlAttribute(DataType:="date")> Public Property fecha As Date
        <XmlAttribute> Public Property aduana As String
    End Class
    Public Class PorCuentadeTercerosParte
        <XmlAttribute> Public Property cantidad As Decimal
        <XmlAttribute> Public Property unidad As String
        <XmlAttribute> Public Property noIdentificacion As String
        <XmlAttribute> Public Property descripcion As String
        ''' <summary>
        ''' valorUnitario and importe keep -1 when absent, while a missing cantidad reads as 0.
        ''' </summary>
        <XmlAttribute> Public Property valorUnitario As Decimal = -1
        <XmlAttribute> Public Property importe As Decimal = -1
        <XmlElement("InformacionAduanera")> Public Property InformacionAduanera As List(Of InformacionAduaneraTerceros)
    End Class
    Public Class PorCuentadeTercerosCuentaPredial
        <XmlAttribute> Public Property numero As String
    End Class
    Public Class PorCuentadeTercerosImpuestos
        ''' <summary>
        ''' Both lists are wrapper elements: Retenciones holds Retencion items and Traslados holds
        ''' Traslado items.
        ''' </summary>
        <XmlArrayItem("Retencion")> Public Property Retenciones As List(Of RetencionTerceros)
        <XmlArrayItem("Traslado")> Public Property Traslados As List(Of TrasladoTerceros)
    End Class
    Public Class RetencionTerceros
        <XmlAttribute> Public Property impuesto As String
        <XmlAttribute> Public Property importe As Decimal
    End Class
    ''' <summary>
    ''' TrasladoTerceros inherits impuesto and importe and adds tasa, which reads as 0 when missing
    ''' because it has no -1 default.
    ''' </summary>
    Public Class TrasladoTerceros
        Inherits RetencionTerceros
        <XmlAttribute> Public Property tasa As Decimal
    End Class

    Public Class Complemento
        ''' <summary>
        ''' Each complement is a separate optional property. A CFDI that carries several complements
        ''' fills several properties, and the ones absent from the XML stay Nothing.
        ''' </summary>
        <XmlElement("TimbreFiscalDigital", Namespace:=NAMESPACE_TIMBREFISCALDIGITAL_11)> Public Property TimbreFiscalDigital As TimbreFiscalDigital
        <XmlElement("Pagos", Namespace:=NAMESPACE_PAGOS_10)> Public Property Pagos As Pagos
        <XmlElement("certificadodedestruccion", Namespace:=NAMESPACE_CERTIFICADO_DESTRUCCION)> Public Property CertificadoDestruccion As CertificadoDestruccion
        ''' <summary>
        ''' Nomina is an inline list, so each Nomina element in the complement becomes one entry.
        ''' </summary>
        <XmlElement("Nomina", Namespace:=NAMESPACE_NOMINA_12)> Public Property Nomina As List(Of Nomina1_2)
        <XmlElement("ComercioExterior", Namespace:=NAMESPACE_CCE_11)> Public Property ComercioExterior As ComercioExterior
        <XmlElement("ImpuestosLocales", Namespace:=NAMESPACE_IMPUESTOS_LOCALES)> Public Property ImpuestosLocales As ImpuestosLocales
        <XmlElement("Aerolineas", Namespace:=NAMESPACE_AEROLINEAS)> Public Property Aerolineas As Aerolineas
        <XmlElement("INE", Namespace:=NAMESPACE_INE_11)> Public Property INE As INE
        <XmlElement("Divisas", Namespace:=NAMESPACE_DIVISAS)> Public Property Divisas As Divisas
        <XmlElement("Donatarias", Namespace:=NAMESPACE_DONAT_11)> Public Property Donatarias As Donatarias
        <XmlElement("LeyendasFiscales", Namespace:=NAMESPACE_LEYENDAS_FISCALES)> Public Property LeyendasFiscales As LeyendasFiscales
        <XmlElement("ValesDeDespensa", Namespace:=NAMESPACE_VALES_DE_DESPENSA)> Public Property ValesDeDespensa As ValesDeDespensa
        <XmlElement("VehiculoUsado", Namespace:=NAMESPACE_VEHICULOS_USADO)> Public Property VehiculoUsado As VehiculoUsado
        <XmlElement("PagoEnEspecie", Namespace:=NAMESPACE_PAGO_EN_ESPECIE)> Public Property PagoEnEspecie As PagoEnEspecie
        <XmlElement("TuristaPasajeroExtranjero", Namespace:=NAMESPACE_TURISTA)> Public Property TuristaPasajeroExtranjero As TuristaPasajeroExtranjero
        <XmlElement("obrasarteantiguedades", Namespace:=NAMESPACE_ARTE_ANTIGUEDADES)> Public Property ObrasArteAntiguedades As ObrasArteAntiguedades
        <XmlElement("parcialesconstruccion", Namespace:=NAMESPACE_SERVICIOS_PARCIALES_CONSTRUCCION)> Public Property parcialesconstruccion As parcialesconstruccion
        <XmlElement("PFintegranteCoordinado", Namespace:=NAMESPACE_PFIC)> Public Property PFintegranteCoordinado As PFintegranteCoordinado
        <XmlElement("ConsumoDeCombustibles", Namespace:=NAMESPACE_CONSUMO_COMBUSTIBLES)> Public Property ConsumoDeCombustibles As ConsumoDeCombustibles
        ''' <summary>
        ''' Two properties map the element name ConsumoDeCombustibles, and the serializer tells them
        ''' apart only by namespace. A document fills whichever one's namespace constant matches and
        ''' leaves the other Nothing.
        ''' </summary>
        <XmlElement("ConsumoDeCombustibles", Namespace:=NAMESPACE_CONSUMO_COMBUSTIBLES11)> Public Property ConsumoDeCombustibles11 As CFDI4_0.ConsumoDeCombustibles11
        <XmlElement("EstadoDeCuentaCombustible", Namespace:=NAMESPACE_ECC_11)> Public Property EstadoDeCuentaCombustible As EstadoDeCuentaCombustible
        ''' <summary>
        ''' EstadoDeCuentaCombustible works like the pair above: the ECC 1.1 and 1.2 namespaces feed
        ''' different types, the 1.2 one coming from ecc12.
        ''' </summary>
        <XmlElement("EstadoDeCuentaCombustible", Namespace:=NAMESPACE_ECC_12)> Public Property EstadoDeCuentaCombustible12 As ecc12.EstadoDeCuentaCombustible
        <XmlElement("NotariosPublicos", Namespace:=NAMESPACE_NOTARIOS_PUBLICOS)> Public Property NotariosPublicos As NotariosPublicos
        <XmlElement("renovacionysustitucionvehiculos", Namespace:=NAMESPACE_RENOVACION_VEHICULOS)> Public Property RenovacionYSustitucionVehiculos As RenovacionYSustitucionVehiculos
        <XmlElement("detallista", Namespace:=NAMESPACE_DETALLISTA)> Public Property Detallista As detallista
        <XmlElement("CartaPorte", Namespace:=NAMESPACE_CARTA_PORTE20)> Public Property CartaPorte20 As CartaPorte20.CartaPorte
    End Class

    ''' <summary>
    ''' With no XML attributes, every property maps to a same-named child element with no namespace.
    ''' The root element is named AddendaCFD after the class, since no XmlRoot renames it.
    ''' </summary>
    Public Class AddendaCFD
        Public Property TituloPersonalizado As String
        Public Property TipoDeCfdi As String
        Public Property EtiquetaSubtotal As String
        Public Property EtiquetaDescuento As String
        Public Property EtiquetaTotal As String
        ''' <summary>
        ''' A list carrying neither XmlElement nor XmlArrayItem is read from a wrapper element
        ''' EtiquetasPersonalizadas, which holds one EtiquetaPersonalizada element per item.
        ''' </summary>
        Public Property EtiquetasPersonalizadas As List(Of EtiquetaPersonalizada)
        ''' <summary>
        ''' Items are read from FirmaOnLine elements inside a Firmas wrapper into the 4.0 type.
        ''' </summary>
        Public Property Firmas As List(Of CFDI4_0.FirmaOnLine)
        Public Property IdiomaPDF As String
        Public Property Pagare As CFDI4_0.Pagare
    End Class
    Public Class EtiquetaPersonalizada
        Public Property Nombre As String
        Public Property Valor As String
    End Class

    Public Class Pagos
        ''' <summary>
        ''' Each Pago child of Pagos is read inline as one entry.
        ''' </summary>
        <XmlElement("Pago")> Public Property Pago As List(Of PagosPago)
    End Class
    Public Class PagosPago
        ''' <summary>
        ''' FechaPago is kept as text, so it is not parsed or checked as a date when read.
        ''' </summary>
        <XmlAttribute> Public Property FechaPago As String
        <XmlAttribute> Public Property FormaDePagoP As String
        <XmlAttribute> Public Property MonedaP As String
        ''' <summary>
        ''' TipoCambioP and Monto keep -1 when absent, which lets a reader tell a missing Monto from
        ''' Monto="0".
        ''' </summary>
        <XmlAttribute> Public Property TipoCambioP As Decimal = -1
        <XmlAttribute> Public Property Monto As Decimal = -1
        <XmlAttribute> Public Property NumOperacion As String
        <XmlAttribute> Public Property RfcEmisorCtaOrd As String
        <XmlAttribute> Public Property NomBancoOrdExt As String
        <XmlAttribute> Public Property CtaOrdenante As String
        <XmlAttribute> Public Property RfcEmisorCtaBen As String
        <XmlAttribute> Public Property CtaBeneficiario As String
        <XmlAttribute> Public Property TipoCadPago As String
        <XmlAttribute> Public Property CertPago As String
        <XmlAttribute> Public Property CadPago As String
        <XmlAttribute> Public Property SelloPago As String
        ''' <summary>
        ''' Each DoctoRelacionado child of a Pago becomes one entry, with no wrapper element.
        ''' </summary>
        <XmlElement("DoctoRelacionado")> Public Property DoctoRelacionado As List(Of PagosPagoDoctoRelacionado)
    End Class
    Public Class PagosPagoDoctoRelacionado
        <XmlAttribute> Public Property IdDocumento As String
        <XmlAttribute> Public Property Serie As String
        <XmlAttribute> Public Property Folio As String
        <XmlAttribute> Public Property MonedaDR As String
        <XmlAttribute> Public Property TipoCambioDR As Decimal = -1
        <XmlAttribute> Public Property MetodoDePagoDR As String
        ''' <summary>
        ''' NumParcialidad is held as text, not as a number.
        ''' </summary>
        <XmlAttribute> Public Property NumParcialidad As String
        ''' <summary>
        ''' The three balances default independently. For example, a DoctoRelacionado carrying only
        ''' ImpPagado="100" reads ImpSaldoAnt = -1, ImpPagado = 100 and ImpSaldoInsoluto = -1.
        ''' </summary>
        <XmlAttribute> Public Property ImpSaldoAnt As Decimal = -1
        <XmlAttribute> Public Property ImpPagado As Decimal = -1
        <XmlAttribute> Public Property ImpSaldoInsoluto As Decimal = -1
    End Class

    Public Class EstadoDeCuentaCombustible
        <XmlAttribute> Public Property TipoOperacion As String
        <XmlAttribute> Public Property NumeroDeCuenta As String
        ''' <summary>
        ''' SubTotal and Total lack the -1 default, so missing values read as 0.
        ''' </summary>
        <XmlAttribute> Public Property SubTotal As Decimal
        <XmlAttribute> Public Property Total As Decimal
        ''' <summary>
        ''' Conceptos is a wrapper element whose children are ConceptoEstadoDeCuentaCombustible
        ''' elements.
        ''' </summary>
        <XmlArrayItem("ConceptoEstadoDeCuentaCombustible")> Public Property Conceptos As List(Of EstadoDeCuentaCombustibleConceptoEstadoDeCuentaCombustible)
    End Class
    Public Class EstadoDeCuentaCombustibleConceptoEstadoDeCuentaCombustible
        <XmlAttribute> Public Property Identificador As String
        <XmlAttribute> Public Property Fecha As String
        <XmlAttribute> Public Property Rfc As String
        <XmlAttribute> Public Property TAR As String
        <XmlAttribute> Public Property Cantidad As Decimal
        <XmlAttribute> Public Property NoIdentificacion As String
        <XmlAttribute> Public Property Unidad As String
        <XmlAttribute> Public Property NombreCombustible As String
        <XmlAttribute> Public Property FolioOperacion As String
        <XmlAttribute> Public Property ValorUnitario As Decimal
        <XmlAttribute> Public Property Importe As Decimal
        ''' <summary>
        ''' Traslados is a wrapper holding Traslado elements for this fuel concept.
        ''' </summary>
        <XmlArrayItem("Traslado")> Public Property Traslados As List(Of EstadoDeCuentaCombustibleConceptoEstadoDeCuentaCombustibleTraslado)
    End Class
    Public Class EstadoDeCuentaCombustibleConceptoEstadoDeCuentaCombustibleTraslado
        <XmlAttribute> Public Property Impuesto As String
        ''' <summary>
        ''' TasaoCuota is held as text here, while RetencionConcepto holds TasaOCuota as a decimal.
        ''' The lower-case o also makes this a different attribute name.
        ''' </summary>
        <XmlAttribute> Public Property TasaoCuota As String
        <XmlAttribute> Public Property Importe As Decimal
    End Class

End Namespace
