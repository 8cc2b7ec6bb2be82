Imports System.Xml.Serialization

Namespace CFDI4_0

    ''' <summary>
    ''' CFDI 4.0 complement containers, related CFDI, the addenda sent by the service and the complement
    ''' types the files name in this namespace (only the members the program reads).
    ''' </summary>
    Public Class Complemento
        <XmlElement("TimbreFiscalDigital", Namespace:=NAMESPACE_TIMBREFISCALDIGITAL_11)> Public Property TimbreFiscalDigital As TimbreFiscalDigital
        ''' <summary>
        ''' Pagos maps to the Pagos 2.0 namespace and the Pagos20 type, so a Pagos element in the
        ''' 1.0 namespace is not read here.
        ''' </summary>
        <XmlElement("Pagos", Namespace:=NAMESPACE_PAGOS_20)> Public Property Pagos As Pagos20
        <XmlElement("certificadodedestruccion", Namespace:=NAMESPACE_CERTIFICADO_DESTRUCCION)> Public Property CertificadoDestruccion As CertificadoDestruccion
        ''' <summary>
        ''' The payroll classes come from CFDI3_3, so a change to Nomina1_2 affects both the 3.3 and
        ''' 4.0 models.
        ''' </summary>
        <XmlElement("Nomina", Namespace:=NAMESPACE_NOMINA_12)> Public Property Nomina As List(Of CFDI3_3.Nomina1_2)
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
        ''' <summary>
        ''' Only the ECC 1.2 and ConsumoDeCombustibles 1.1 namespaces are mapped here; the older
        ''' namespaces mapped by the 3.3 Complemento are not.
        ''' </summary>
        <XmlElement("EstadoDeCuentaCombustible", Namespace:=NAMESPACE_ECC_12)> Public Property EstadoDeCuentaCombustible12 As ecc12.EstadoDeCuentaCombustible
        <XmlElement("ConsumoDeCombustibles", Namespace:=NAMESPACE_CONSUMO_COMBUSTIBLES11)> Public Property ConsumoDeCombustibles11 As ConsumoDeCombustibles11
        <XmlElement("NotariosPublicos", Namespace:=NAMESPACE_NOTARIOS_PUBLICOS)> Public Property NotariosPublicos As NotariosPublicos
        <XmlElement("renovacionysustitucionvehiculos", Namespace:=NAMESPACE_RENOVACION_VEHICULOS)> Public Property RenovacionYSustitucionVehiculos As RenovacionYSustitucionVehiculos
        <XmlElement("detallista", Namespace:=NAMESPACE_DETALLISTA)> Public Property Detallista As detallista
        ''' <summary>
        ''' GastosHidrocarburos and IngresosHidrocarburos have no counterpart in the 3.3
        ''' Complemento.
        ''' </summary>
        <XmlElement("GastosHidrocarburos", Namespace:=NAMESPACE_GCEH_10)> Public Property GastosHidrocarburos As GastosHidrocarburos
        <XmlElement("IngresosHidrocarburos", Namespace:=NAMESPACE_INGRESOS_HIDROCARBUROS)> Public Property IngresosHidrocarburos As IngresosHidrocarburos
        <XmlElement("CartaPorte", Namespace:=NAMESPACE_CARTA_PORTE20)> Public Property CartaPorte20 As CartaPorte20.CartaPorte
    End Class

    ''' <summary>
    ''' Has no PorCuentadeTerceros property, unlike the 3.3 ComplementoConcepto, so that element
    ''' under a 4.0 concept is not read.
    ''' </summary>
    Public Class ComplementoConcepto
        <XmlElement("instEducativas", Namespace:=NAMESPACE_IEDU)> Public Property instEducativas As instEducativas
        <XmlElement("VentaVehiculos", Namespace:=NAMESPACE_VENTA_VEHICULOS_11)> Public Property VentaVehiculos As VentaVehiculos
    End Class

    Public Class CfdiRelacionados
        ''' <summary>
        ''' Unlike the 3.3 class, CfdiRelacionados here has an ID, which the serializer ignores.
        ''' </summary>
        <XmlIgnore> Public Property ID As String
        <XmlAttribute> Public Property TipoRelacion As String
        ''' <summary>
        ''' Each entry reuses CFDI3_3.CfdiRelacionado, so both versions share the UUID mapping.
        ''' </summary>
        <XmlElement("CfdiRelacionado")> Public Property CfdiRelacionado As List(Of CFDI3_3.CfdiRelacionado)
    End Class

    ''' <summary>
    ''' Same shape as CFDI3_3.AddendaCFD but a separate type. The root is AddendaCFD and each
    ''' property is a same-named child element with no namespace.
    ''' </summary>
    Public Class AddendaCFD
        Public Property TituloPersonalizado As String
        Public Property TipoDeCfdi As String
        Public Property EtiquetaSubtotal As String
        Public Property EtiquetaDescuento As String
        Public Property EtiquetaTotal As String
        Public Property EtiquetasPersonalizadas As List(Of EtiquetaPersonalizada)
        ''' <summary>
        ''' Firmas is read from a wrapper element holding one FirmaOnLine element per signature.
        ''' </summary>
        Public Property Firmas As List(Of FirmaOnLine)
        Public Property IdiomaPDF As String
        Public Property Pagare As Pagare
    End Class
    Public Class EtiquetaPersonalizada
        Public Property Nombre As String
        Public Property Valor As String
    End Class
    Public Class FirmaOnLine
        Public Property Nombre As String
        Public Property Puesto As String
    End Class
    Public Class Pagare
        ''' <summary>
        ''' Both Pagare values are kept as plain text, with no date or number parsing.
        ''' </summary>
        Public Property FechaPago As String
        Public Property TazaInteres As String
    End Class

    Public Class Leyenda
        ''' <summary>
        ''' ID is ignored by the serializer and stays 0 unless set in code.
        ''' </summary>
        <XmlIgnore> Public Property ID As Integer
        ''' <summary>
        ''' The attribute names are lower-case and must match the XML exactly.
        ''' </summary>
        <XmlAttribute> Public Property disposicionFiscal As String
        <XmlAttribute> Public Property norma As String
        <XmlAttribute> Public Property textoLeyenda As String
    End Class

    Public Class ConsumoDeCombustibles11
        <XmlAttribute> Public Property tipoOperacion As String
        <XmlAttribute> Public Property numeroDeCuenta As String
        ''' <summary>
        ''' subTotal keeps -1 when absent, while total falls back to 0, so only a missing subTotal
        ''' can be detected.
        ''' </summary>
        <XmlAttribute> Public Property subTotal As Decimal = -1
        <XmlAttribute> Public Property total As Decimal
        ''' <summary>
        ''' Conceptos is a wrapper whose items are ConceptoConsumoDeCombustibles elements.
        ''' </summary>
        <XmlArrayItem("ConceptoConsumoDeCombustibles")> Public Property Conceptos As List(Of ConsumoDeCombustiblesConceptoConsumoDeCombustibles)
    End Class
    Public Class ConsumoDeCombustiblesConceptoConsumoDeCombustibles
        <XmlAttribute> Public Property identificador As String
        <XmlAttribute> Public Property fecha As String
        <XmlAttribute> Public Property rfc As String
        <XmlAttribute> Public Property claveEstacion As String
        <XmlAttribute> Public Property tipoCombustible As String
        <XmlAttribute> Public Property cantidad As Decimal
        <XmlAttribute> Public Property nombreCombustible As String
        <XmlAttribute> Public Property folioOperacion As String
        <XmlAttribute> Public Property valorUnitario As Decimal
        <XmlAttribute> Public Property importe As Decimal
        ''' <summary>
        ''' Determinados is a wrapper holding one Determinado element per tax line.
        ''' </summary>
        <XmlArrayItem("Determinado")> Public Property Determinados As List(Of ConsumoDeCombustiblesConceptoConsumoDeCombustiblesDeterminado)
    End Class
    Public Class ConsumoDeCombustiblesConceptoConsumoDeCombustiblesDeterminado
        <XmlAttribute> Public Property impuesto As String
        ''' <summary>
        ''' tasaOCuota is held as text, not as a decimal.
        ''' </summary>
        <XmlAttribute> Public Property tasaOCuota As String
        <XmlAttribute> Public Property importe As Decimal
    End Class

End Namespace
