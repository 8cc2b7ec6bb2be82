Imports System.Xml.Serialization

Namespace CartaPorte20

    ''' <summary>
    ''' CartaPorte 2.0 complement root, locations, goods and road transport (the members the PDFs read).
    ''' </summary>
    Public Class CartaPorte
        ''' <summary>
        ''' TranspInternac and the location and route fields that follow are kept as raw attribute
        ''' text.
        ''' </summary>
        <XmlAttribute> Public Property TranspInternac As String
        <XmlAttribute> Public Property EntradaSalidaMerc As String
        <XmlAttribute> Public Property PaisOrigenDestino As String
        <XmlAttribute> Public Property ViaEntradaSalida As String
        <XmlAttribute> Public Property TotalDistRec As String
        ''' <summary>
        ''' The serializer treats a Boolean named after a member plus Specified as that member's
        ''' presence flag. It becomes True when TotalDistRec is read, and when writing, TotalDistRec
        ''' is emitted only if the flag is True. XmlIgnore keeps the flag itself out of the XML.
        ''' </summary>
        <XmlIgnore> Public Property TotalDistRecSpecified As Boolean
        ''' <summary>
        ''' Ubicaciones is a wrapper element whose children are Ubicacion elements.
        ''' </summary>
        <XmlArrayItem("Ubicacion")> Public Property Ubicaciones As List(Of CartaPorteUbicacion)
        Public Property Mercancias As CartaPorteMercancias
        ''' <summary>
        ''' The XML wrapper is FiguraTransporte, and each item is a TiposFigura element.
        ''' </summary>
        <XmlArrayItem("TiposFigura")> Public Property FiguraTransporte As List(Of CartaPorteTiposFigura)
    End Class

    Public Class CartaPorteUbicacion
        ''' <summary>
        ''' ID is ignored by the serializer and stays Nothing unless assigned in code.
        ''' </summary>
        <XmlIgnore> Public Property ID As String
        <XmlAttribute> Public Property TipoUbicacion As String
        <XmlAttribute> Public Property IDUbicacion As String
        <XmlAttribute> Public Property RFCRemitenteDestinatario As String
        <XmlAttribute> Public Property NombreRemitenteDestinatario As String
        <XmlAttribute> Public Property NumRegIdTrib As String
        <XmlAttribute> Public Property ResidenciaFiscal As String
        <XmlAttribute> Public Property NumEstacion As String
        <XmlAttribute> Public Property NombreEstacion As String
        <XmlAttribute> Public Property NavegacionTrafico As String
        ''' <summary>
        ''' FechaHoraSalidaLlegada is kept as text, so the date and time are not parsed.
        ''' </summary>
        <XmlAttribute> Public Property FechaHoraSalidaLlegada As String
        <XmlAttribute> Public Property TipoEstacion As String
        <XmlAttribute> Public Property DistanciaRecorrida As String
        ''' <summary>
        ''' The same presence-flag rule as TotalDistRecSpecified applies: it is True only when
        ''' DistanciaRecorrida was read.
        ''' </summary>
        <XmlIgnore> Public Property DistanciaRecorridaSpecified As Boolean
        Public Property Domicilio As CartaPorteTiposFiguraDomicilio
    End Class

    Public Class CartaPorteMercancias
        ''' <summary>
        ''' Numeric totals keep -1 when absent. For example, a Mercancias with PesoBrutoTotal and
        ''' NumTotalMercancias but no CargoPorTasacion reads CargoPorTasacion = -1.
        ''' </summary>
        <XmlAttribute> Public Property PesoBrutoTotal As Decimal = -1
        <XmlAttribute> Public Property UnidadPeso As String
        <XmlAttribute> Public Property PesoNetoTotal As Decimal = -1
        <XmlAttribute> Public Property NumTotalMercancias As Decimal = -1
        <XmlAttribute> Public Property CargoPorTasacion As Decimal = -1
        ''' <summary>
        ''' Each Mercancia child becomes one entry, with no wrapper element.
        ''' </summary>
        <XmlElement("Mercancia")> Public Property Mercancia As List(Of CartaPorteMercanciasMercancia)
        ''' <summary>
        ''' Each transport mode is a separate optional child element, and the modes absent from the
        ''' XML stay Nothing.
        ''' </summary>
        Public Property Autotransporte As CartaPorteMercanciasAutotransporte
        Public Property TransporteMaritimo As CartaPorteMercanciasTransporteMaritimo
        Public Property TransporteAereo As CartaPorteMercanciasTransporteAereo
        Public Property TransporteFerroviario As CartaPorteMercanciasTransporteFerroviario
    End Class

    Public Class CartaPorteMercanciasMercancia
        <XmlIgnore> Public Property ID As String
        <XmlAttribute> Public Property BienesTransp As String
        <XmlAttribute> Public Property ClaveSTCC As String
        <XmlAttribute> Public Property Descripcion As String
        ''' <summary>
        ''' Cantidad and ValorMercancia keep -1 when missing.
        ''' </summary>
        <XmlAttribute> Public Property Cantidad As Decimal = -1
        <XmlAttribute> Public Property ClaveUnidad As String
        <XmlAttribute> Public Property Unidad As String
        <XmlAttribute> Public Property Dimensiones As String
        <XmlAttribute> Public Property MaterialPeligroso As String
        <XmlAttribute> Public Property CveMaterialPeligroso As String
        <XmlAttribute> Public Property Embalaje As String
        <XmlAttribute> Public Property DescripEmbalaje As String
        ''' <summary>
        ''' PesoEnKg is text here, not a decimal, so it is not validated as a number when read.
        ''' </summary>
        <XmlAttribute> Public Property PesoEnKg As String
        <XmlAttribute> Public Property ValorMercancia As Decimal = -1
        <XmlAttribute> Public Property Moneda As String
        <XmlAttribute> Public Property FraccionArancelaria As String
        <XmlAttribute> Public Property UUIDComercioExt As String
        ''' <summary>
        ''' Pedimentos, GuiasIdentificacion and CantidadTransporta repeat directly under Mercancia
        ''' with no wrapper, and the element names equal the property names.
        ''' </summary>
        <XmlElement("Pedimentos")> Public Property Pedimentos As List(Of CartaPorteMercanciasMercanciaPedimentos)
        <XmlElement("GuiasIdentificacion")> Public Property GuiasIdentificacion As List(Of CartaPorteMercanciasMercanciaGuiasIdentificacion)
        <XmlElement("CantidadTransporta")> Public Property CantidadTransporta As List(Of CartaPorteMercanciasMercanciaCantidadTransporta)
        Public Property DetalleMercancia As CartaPorteMercanciasMercanciaDetalleMercancia
    End Class

    Public Class CartaPorteMercanciasMercanciaPedimentos
        <XmlIgnore> Public Property ID As String
        <XmlAttribute> Public Property Pedimento As String
    End Class

    Public Class CartaPorteMercanciasMercanciaGuiasIdentificacion
        <XmlIgnore> Public Property ID As String
        <XmlAttribute> Public Property NumeroGuiaIdentificacion As String
        <XmlAttribute> Public Property DescripGuiaIdentificacion As String
        <XmlAttribute> Public Property PesoGuiaIdentificacion As String
    End Class

    Public Class CartaPorteMercanciasMercanciaCantidadTransporta
        <XmlIgnore> Public Property ID As String
        ''' <summary>
        ''' Cantidad is text here, although the Mercancia above holds its own Cantidad as a decimal.
        ''' </summary>
        <XmlAttribute> Public Property Cantidad As String
        <XmlAttribute> Public Property IDOrigen As String
        <XmlAttribute> Public Property IDDestino As String
        <XmlAttribute> Public Property CvesTransporte As String
    End Class

    Public Class CartaPorteMercanciasMercanciaDetalleMercancia
        <XmlAttribute> Public Property UnidadPesoMerc As String
        <XmlAttribute> Public Property PesoBruto As String
        <XmlAttribute> Public Property PesoNeto As String
        <XmlAttribute> Public Property PesoTara As String
        ''' <summary>
        ''' NumPiezas is the only decimal here and keeps -1 when absent; the weights are text.
        ''' </summary>
        <XmlAttribute> Public Property NumPiezas As Decimal = -1
    End Class

    Public Class CartaPorteMercanciasAutotransporte
        <XmlAttribute> Public Property PermSCT As String
        <XmlAttribute> Public Property NumPermisoSCT As String
        Public Property IdentificacionVehicular As CartaPorteMercanciasAutotransporteIdentificacionVehicular
        Public Property Seguros As CartaPorteMercanciasAutotransporteSeguros
        ''' <summary>
        ''' Remolques is a wrapper element holding one Remolque element per trailer.
        ''' </summary>
        <XmlArrayItem("Remolque")> Public Property Remolques As List(Of CartaPorteMercanciasAutotransporteRemolque)
    End Class

    Public Class CartaPorteMercanciasAutotransporteIdentificacionVehicular
        <XmlAttribute> Public Property ConfigVehicular As String
        <XmlAttribute> Public Property PlacaVM As String
        <XmlAttribute> Public Property AnioModeloVM As String
    End Class

    Public Class CartaPorteMercanciasAutotransporteSeguros
        <XmlAttribute> Public Property AseguraRespCivil As String
        <XmlAttribute> Public Property PolizaRespCivil As String
        <XmlAttribute> Public Property AseguraMedAmbiente As String
        <XmlAttribute> Public Property PolizaMedAmbiente As String
        <XmlAttribute> Public Property AseguraCarga As String
        <XmlAttribute> Public Property PolizaCarga As String
        <XmlAttribute> Public Property PrimaSeguro As String
        ''' <summary>
        ''' PrimaSeguroSpecified is True only when a PrimaSeguro attribute was read, and when
        ''' writing it controls whether PrimaSeguro is emitted.
        ''' </summary>
        <XmlIgnore> Public Property PrimaSeguroSpecified As Boolean
    End Class

    Public Class CartaPorteMercanciasAutotransporteRemolque
        ''' <summary>
        ''' ID is ignored by the serializer and stays Nothing unless assigned in code.
        ''' </summary>
        <XmlIgnore> Public Property ID As String
        <XmlAttribute> Public Property SubTipoRem As String
        <XmlAttribute> Public Property Placa As String
    End Class

End Namespace
