Imports System.Xml.Serialization

''' <summary>
''' SAT complements shared by the CFDI 3.3 and 4.0 models (only the members the program reads). Each
''' complement gets its element name and namespace from the Complemento property that holds it.
''' </summary>
Public Class Aerolineas
    ''' <summary>
    ''' TUA is a value type, so XmlSerializer writes it every time, as TUA="0" if it was never
    ''' assigned. On reading, a missing attribute also leaves 0, so "zero" and "absent" look the
    ''' same. This holds for every Decimal here that has no -1 initializer.
    ''' </summary>
    <XmlAttribute> Public Property TUA As Decimal
    ''' <summary>
    ''' With no XML attribute on it, the object becomes a child element named after the property,
    ''' OtrosCargos. A Nothing value writes no element, and reading a document without that element
    ''' leaves the property Nothing.
    ''' </summary>
    Public Property OtrosCargos As AerolineasOtrosCargos
End Class
Public Class AerolineasOtrosCargos
    <XmlAttribute> Public Property TotalCargos As Decimal
    ''' <summary>
    ''' XmlElement on a list writes each item as its own Cargo element directly under OtrosCargos,
    ''' with no wrapping element. Two charges give two sibling Cargo elements; Nothing or an empty
    ''' list writes none. TotalCargos is not computed from these items anywhere in these classes.
    ''' </summary>
    <XmlElement("Cargo")> Public Property ListaCargos As List(Of Cargo)
End Class
Public Class Cargo
    ''' <summary>
    ''' XmlIgnore keeps ID out of the XML in both directions. It lives only in memory, and after
    ''' deserialization it holds the type's default (0 here). The same holds for every ID property
    ''' in this file.
    ''' </summary>
    <XmlIgnore> Public Property ID As Integer
    <XmlAttribute> Public Property CodigoCargo As String
    <XmlAttribute> Public Property Importe As Decimal
End Class

''' <summary>
''' ComercioExterior uses two list mappings. Propietario and Destinatario items repeat directly
''' under the complement, while Mercancias gets a wrapper element. Where no explicit name is given,
''' renaming a property renames the XML attribute or element it maps to.
''' </summary>
Public Class ComercioExterior
    <XmlAttribute> Public Property MotivoTraslado As String
    <XmlAttribute> Public Property TipoOperacion As String
    <XmlAttribute> Public Property ClaveDePedimento As String
    <XmlAttribute> Public Property CertificadoOrigen As String
    <XmlAttribute> Public Property NumCertificadoOrigen As String
    <XmlAttribute> Public Property NumeroExportadorConfiable As String
    <XmlAttribute> Public Property Incoterm As String
    <XmlAttribute> Public Property Subdivision As String
    <XmlAttribute> Public Property Observaciones As String
    ''' <summary>
    ''' The serializer builds the object with its parameterless constructor before filling it, so
    ''' the -1 initializer runs first. A document lacking TipoCambioUSD therefore leaves -1 in
    ''' place, which lets reading code tell an absent value from a real 0. The same applies to every
    ''' property initialized to -1 in this file.
    ''' </summary>
    <XmlAttribute> Public Property TipoCambioUSD As Decimal = -1
    <XmlAttribute> Public Property TotalUSD As Decimal = -1
    ''' <summary>
    ''' Emisor and Receptor are single optional child elements, each with at most one Domicilio.
    ''' </summary>
    Public Property Emisor As ComercioExteriorEmisor
    <XmlElement("Propietario")> Public Property Propietario As List(Of ComercioExteriorPropietario)
    Public Property Receptor As ComercioExteriorReceptor
    <XmlElement("Destinatario")> Public Property Destinatario As List(Of ComercioExteriorDestinatario)
    ''' <summary>
    ''' XmlArrayItem turns the list into a wrapper element named Mercancias that holds one Mercancia
    ''' element per item. An empty list still writes the empty wrapper; Nothing writes neither.
    ''' </summary>
    <XmlArrayItem("Mercancia")> Public Property Mercancias As List(Of ComercioExteriorMercancia)
End Class
''' <summary>
''' Emisor, Receptor and each Destinatario share this address type, so adding or renaming an
''' attribute here changes the output in all three places.
''' </summary>
Public Class ComercioExteriorDomicilio
    <XmlIgnore> Public Property ID As Integer
    <XmlAttribute> Public Property Calle As String
    <XmlAttribute> Public Property NumeroExterior As String
    <XmlAttribute> Public Property NumeroInterior As String
    <XmlAttribute> Public Property Colonia As String
    <XmlAttribute> Public Property Localidad As String
    <XmlAttribute> Public Property Referencia As String
    <XmlAttribute> Public Property Municipio As String
    <XmlAttribute> Public Property Estado As String
    <XmlAttribute> Public Property Pais As String
    <XmlAttribute> Public Property CodigoPostal As String
End Class
Public Class ComercioExteriorEmisor
    <XmlAttribute> Public Property Curp As String
    Public Property Domicilio As ComercioExteriorDomicilio
End Class
Public Class ComercioExteriorPropietario
    <XmlIgnore> Public Property ID As Integer
    <XmlAttribute> Public Property NumRegIdTrib As String
    <XmlAttribute> Public Property ResidenciaFiscal As String
End Class
Public Class ComercioExteriorReceptor
    <XmlAttribute> Public Property NumRegIdTrib As String
    Public Property Domicilio As ComercioExteriorDomicilio
End Class
Public Class ComercioExteriorDestinatario
    <XmlIgnore> Public Property ID As Integer
    <XmlAttribute> Public Property NumRegIdTrib As String
    <XmlAttribute> Public Property Nombre As String
    ''' <summary>
    ''' Each address becomes a Domicilio element directly under its Destinatario, so one recipient
    ''' can carry several addresses, while Emisor and Receptor hold only one.
    ''' </summary>
    <XmlElement("Domicilio")> Public Property Domicilio As List(Of ComercioExteriorDomicilio)
End Class
Public Class ComercioExteriorMercancia
    <XmlIgnore> Public Property ID As Integer
    <XmlAttribute> Public Property NoIdentificacion As String
    <XmlAttribute> Public Property FraccionArancelaria As String
    <XmlAttribute> Public Property CantidadAduana As Decimal = -1
    <XmlAttribute> Public Property UnidadAduana As String
    <XmlAttribute> Public Property ValorUnitarioAduana As Decimal = -1
    <XmlAttribute> Public Property ValorDolares As Decimal = -1
    ''' <summary>
    ''' Although the element name is plural, each item in the list is written as a separate
    ''' DescripcionesEspecificas element under its Mercancia.
    ''' </summary>
    <XmlElement("DescripcionesEspecificas")> Public Property DescripcionesEspecificas As List(Of ComercioExteriorDescripcionesEspecificas)
End Class
Public Class ComercioExteriorDescripcionesEspecificas
    <XmlIgnore> Public Property ID As Integer
    <XmlAttribute> Public Property Marca As String
    <XmlAttribute> Public Property Modelo As String
    <XmlAttribute> Public Property SubModelo As String
    <XmlAttribute> Public Property NumeroSerie As String
End Class

Public Class ImpuestosLocales
    ''' <summary>
    ''' Both totals are plain stored values. Nothing in these classes sums them from the Importe
    ''' values of the lists below, so whoever fills the object must keep them consistent.
    ''' </summary>
    <XmlAttribute> Public Property TotaldeRetenciones As Decimal
    <XmlAttribute> Public Property TotaldeTraslados As Decimal
    ''' <summary>
    ''' Each RetencionLocal is written as its own RetencionesLocales element, so the plural name
    ''' repeats once per withholding: two withholdings give two RetencionesLocales siblings.
    ''' TrasladosLocales works the same way for TrasladoLocal items.
    ''' </summary>
    <XmlElement("RetencionesLocales")> Public Property RetencionesLocales As List(Of RetencionLocal)
    <XmlElement("TrasladosLocales")> Public Property TrasladosLocales As List(Of TrasladoLocal)
End Class
Public Class RetencionLocal
    <XmlIgnore> Public Property ID As Integer
    ''' <summary>
    ''' ImpLocRetenido is free text. Whatever string is set is written verbatim, and Nothing omits
    ''' the attribute.
    ''' </summary>
    <XmlAttribute> Public Property ImpLocRetenido As String
    <XmlAttribute> Public Property TasadeRetencion As Decimal
    <XmlAttribute> Public Property Importe As Decimal
End Class
Public Class TrasladoLocal
    <XmlIgnore> Public Property ID As Integer
    <XmlAttribute> Public Property ImpLocTrasladado As String
    <XmlAttribute> Public Property TasadeTraslado As Decimal
    <XmlAttribute> Public Property Importe As Decimal
End Class

Public Class INE
    <XmlAttribute> Public Property TipoProceso As String
    ''' <summary>
    ''' The explicit name maps the property Tipocomite to the attribute TipoComite. The XML spelling
    ''' stays fixed even though the property's casing differs, and reading matches that attribute
    ''' name case-sensitively.
    ''' </summary>
    <XmlAttribute("TipoComite")> Public Property Tipocomite As String
    <XmlAttribute> Public Property IdContabilidad As String
    ''' <summary>
    ''' Entities and their accounts nest as repeated elements: each Entidad under INE, then each
    ''' Contabilidad under its Entidad. This IdContabilidad attribute on INE is separate from the
    ''' one on each Contabilidad.
    ''' </summary>
    <XmlElement("Entidad")> Public Property Entidad As List(Of Entidad)
End Class
Public Class Entidad
    <XmlIgnore> Public Property ID As Integer
    <XmlAttribute> Public Property ClaveEntidad As String
    <XmlAttribute> Public Property Ambito As String
    <XmlElement("Contabilidad")> Public Property Contabilidad As List(Of Contabilidad)
End Class
Public Class Contabilidad
    <XmlIgnore> Public Property ID As Integer
    <XmlAttribute> Public Property IdContabilidad As String
End Class

Public Class Divisas
    ''' <summary>
    ''' The attribute name is taken from the property name exactly, so the lowercase tipoOperacion
    ''' is what gets written and what reading expects. Changing the property's casing would stop
    ''' existing documents from matching. The same applies to the other lowercase attributes here.
    ''' </summary>
    <XmlAttribute> Public Property tipoOperacion As String
End Class

Public Class Donatarias
    <XmlAttribute> Public Property noAutorizacion As String
    ''' <summary>
    ''' fechaAutorizacion is a String, so it is written exactly as stored, with no date formatting
    ''' or validation on the way in or out.
    ''' </summary>
    <XmlAttribute> Public Property fechaAutorizacion As String
    <XmlAttribute> Public Property leyenda As String
End Class

Public Class LeyendasFiscales
    ''' <summary>
    ''' The items are CFDI4_0.Leyenda objects, written as repeated Leyenda elements directly under
    ''' this complement. Their attributes come from that type's own mapping.
    ''' </summary>
    <XmlElement("Leyenda")> Public Property Leyendas As List(Of CFDI4_0.Leyenda)
End Class

Public Class ValesDeDespensa
    <XmlAttribute> Public Property tipoOperacion As String
    <XmlAttribute> Public Property registroPatronal As String
    <XmlAttribute> Public Property numeroDeCuenta As String
    ''' <summary>
    ''' XmlSerializer converts Decimal values with invariant formatting, so total is always written
    ''' with a period as decimal separator, whatever the process culture.
    ''' </summary>
    <XmlAttribute> Public Property total As Decimal
    ''' <summary>
    ''' Conceptos is wrapped: one Conceptos element holding one Concepto element per item.
    ''' </summary>
    <XmlArrayItem("Concepto")> Public Property Conceptos As List(Of ConceptoVales)
End Class
Public Class ConceptoVales
    <XmlIgnore> Public Property ID As Integer
    <XmlAttribute> Public Property identificador As String
    <XmlAttribute> Public Property fecha As String
    <XmlAttribute> Public Property rfc As String
    <XmlAttribute> Public Property curp As String
    <XmlAttribute> Public Property nombre As String
    <XmlAttribute> Public Property numSeguridadSocial As String
    <XmlAttribute> Public Property importe As Decimal
End Class

Public Class VehiculoUsado
    <XmlAttribute> Public Property montoAdquisicion As Decimal
    <XmlAttribute> Public Property montoEnajenacion As Decimal
    <XmlAttribute> Public Property claveVehicular As String
    <XmlAttribute> Public Property marca As String
    <XmlAttribute> Public Property tipo As String
    <XmlAttribute> Public Property modelo As String
    <XmlAttribute> Public Property numeroMotor As String
    <XmlAttribute> Public Property numeroSerie As String
    <XmlAttribute> Public Property NIV As String
    <XmlAttribute> Public Property valor As Decimal
    ''' <summary>
    ''' Customs entries repeat as InformacionAduanera elements directly under VehiculoUsado, with no
    ''' wrapper. An empty list writes nothing.
    ''' </summary>
    <XmlElement("InformacionAduanera")> Public Property InformacionAduanera As List(Of VehiculoUsadoInformacionAduanera)
End Class
Public Class VehiculoUsadoInformacionAduanera
    <XmlIgnore> Public Property ID As Integer
    <XmlAttribute> Public Property numero As String
    <XmlAttribute> Public Property fecha As String
    <XmlAttribute> Public Property aduana As String
End Class

Public Class PagoEnEspecie
    <XmlAttribute> Public Property CvePIC As String
    <XmlAttribute> Public Property FolioSolDon As String
    <XmlAttribute> Public Property PzaArtNombre As String
    <XmlAttribute> Public Property PzaArtTecn As String
    <XmlAttribute> Public Property PzaArtAProd As String
    <XmlAttribute> Public Property PzaArtDim As String
End Class

Public Class TuristaPasajeroExtranjero
    <XmlAttribute> Public Property fechadeTransito As String
    <XmlAttribute> Public Property tipoTransito As String
    ''' <summary>
    ''' XmlElement here renames a single child object rather than a list, so DatoTransito is written
    ''' and read as the element datosTransito.
    ''' </summary>
    <XmlElement("datosTransito")> Public Property DatoTransito As TuristaPasajeroExtranjeroDatosTransito
End Class
Public Class TuristaPasajeroExtranjeroDatosTransito
    <XmlAttribute> Public Property Via As String
    <XmlAttribute> Public Property TipoId As String
    <XmlAttribute> Public Property NumeroId As String
    <XmlAttribute> Public Property Nacionalidad As String
    <XmlAttribute> Public Property EmpresaTransporte As String
    <XmlAttribute> Public Property IdTransporte As String
End Class

Public Class ObrasArteAntiguedades
    <XmlAttribute> Public Property TipoBien As String
    <XmlAttribute> Public Property OtrosTipoBien As String
    ''' <summary>
    ''' The explicit name writes the property TitutloAdquirido as the attribute TituloAdquirido, so
    ''' the property's own spelling never reaches the XML.
    ''' </summary>
    <XmlAttribute("TituloAdquirido")> Public Property TitutloAdquirido As String
    <XmlAttribute> Public Property OtrosTituloAdquirido As String
    ''' <summary>
    ''' Subtotal and IVA start at -1 so that, after reading, a missing attribute remains
    ''' distinguishable from a real zero amount.
    ''' </summary>
    <XmlAttribute> Public Property Subtotal As Decimal = -1
    <XmlAttribute> Public Property IVA As Decimal = -1
    <XmlAttribute> Public Property FechaAdquisicion As String
    ''' <summary>
    ''' The accented property name becomes the attribute name unchanged; XML names accept non-ASCII
    ''' letters, so the accent is part of the exact name matched on read.
    ''' </summary>
    <XmlAttribute> Public Property CaracterísticasDeObraoPieza As String
End Class

Public Class parcialesconstruccion
    <XmlAttribute> Public Property NumPerLicoAut As String
    ''' <summary>
    ''' Inmueble is a single optional child element carrying the address attributes below.
    ''' </summary>
    Public Property Inmueble As parcialesconstruccionInmueble
End Class
Public Class parcialesconstruccionInmueble
    <XmlAttribute> Public Property Calle As String
    <XmlAttribute> Public Property NoExterior As String
    <XmlAttribute> Public Property NoInterior As String
    <XmlAttribute> Public Property Colonia As String
    <XmlAttribute> Public Property Localidad As String
    <XmlAttribute> Public Property Referencia As String
    <XmlAttribute> Public Property Municipio As String
    <XmlAttribute> Public Property Estado As String
    <XmlAttribute> Public Property CodigoPostal As String
End Class

Public Class PFintegranteCoordinado
    <XmlAttribute> Public Property ClaveVehicular As String
    <XmlAttribute> Public Property Placa As String
    <XmlAttribute> Public Property RFCPF As String
End Class

Public Class ConsumoDeCombustibles
    <XmlAttribute> Public Property tipoOperacion As String
    <XmlAttribute> Public Property numeroDeCuenta As String
    <XmlAttribute> Public Property subTotal As Decimal
    <XmlAttribute> Public Property total As Decimal
    ''' <summary>
    ''' ConsumoDeCombustibles nests two wrapped lists: Conceptos holds ConceptoConsumoDeCombustibles
    ''' items, and each of those holds its own Determinados wrapper with Determinado items.
    ''' </summary>
    <XmlArrayItem("ConceptoConsumoDeCombustibles")> Public Property Conceptos As List(Of ConceptoConsumoDeCombustibles)
End Class
Public Class ConceptoConsumoDeCombustibles
    <XmlAttribute> Public Property identificador As String
    <XmlAttribute> Public Property fecha As String
    <XmlAttribute> Public Property rfc As String
    <XmlAttribute> Public Property claveEstacion As String
    <XmlAttribute> Public Property cantidad As Decimal
    <XmlAttribute> Public Property nombreCombustible As String
    <XmlAttribute> Public Property folioOperacion As String
    <XmlAttribute> Public Property valorUnitario As Decimal
    <XmlAttribute> Public Property importe As Decimal
    <XmlArrayItem("Determinado")> Public Property Determinados As List(Of Determinado)
End Class
Public Class Determinado
    <XmlAttribute> Public Property impuesto As String
    ''' <summary>
    ''' tasa is a String, so the rate keeps whatever textual form it was given instead of being
    ''' parsed and reformatted as a number.
    ''' </summary>
    <XmlAttribute> Public Property tasa As String
    <XmlAttribute> Public Property importe As Decimal
End Class

Public Class NotariosPublicos
    ''' <summary>
    ''' Each of the five parts is an optional single child element named after its property. A part
    ''' left as Nothing is simply not written.
    ''' </summary>
    Public Property DescInmuebles As NotariosPublicosDescInmuebles
    Public Property DatosOperacion As NotariosPublicosDatosOperacion
    Public Property DatosNotario As NotariosPublicosDatosNotario
    Public Property DatosEnajenante As NotariosPublicosDatosEnajenante
    Public Property DatosAdquiriente As NotariosPublicosDatosAdquiriente
End Class
Public Class NotariosPublicosDescInmuebles
    ''' <summary>
    ''' Each item is written as a DescInmueble element inside the DescInmuebles element that the
    ''' wrapper object produces. This two-class layout gives the same nesting an XmlArrayItem list
    ''' would, with the wrapper as its own type.
    ''' </summary>
    <XmlElement("DescInmueble")> Public Property DescripcionDeInmuebles As List(Of DescInmueble)
End Class
Public Class DescInmueble
    <XmlIgnore> Public Property ID As Integer
    <XmlAttribute> Public Property TipoInmueble As String
    <XmlAttribute> Public Property Calle As String
    <XmlAttribute> Public Property NoExterior As String
    <XmlAttribute> Public Property NoInterior As String
    <XmlAttribute> Public Property Colonia As String
    <XmlAttribute> Public Property Localidad As String
    <XmlAttribute> Public Property Referencia As String
    <XmlAttribute> Public Property Municipio As String
    <XmlAttribute> Public Property Estado As String
    <XmlAttribute> Public Property Pais As String
    <XmlAttribute> Public Property CodigoPostal As String
End Class
Public Class NotariosPublicosDatosOperacion
    <XmlAttribute> Public Property NumInstrumentoNotarial As String
    ''' <summary>
    ''' DataType "date" writes only the calendar date in xs:date year-month-day form and drops any
    ''' time of day. Reading yields a Date at midnight. Because Date is a value type, the attribute
    ''' is always written.
    ''' </summary>
    <XmlAttribute(DataType:="date")> Public Property FechaInstNotarial As Date
    <XmlAttribute> Public Property MontoOperacion As Decimal = -1
    <XmlAttribute> Public Property Subtotal As Decimal = -1
    <XmlAttribute> Public Property IVA As Decimal = -1
End Class
Public Class NotariosPublicosDatosNotario
    <XmlAttribute> Public Property CURP As String
    <XmlAttribute> Public Property NumNotaria As String
    <XmlAttribute> Public Property EntidadFederativa As String
    <XmlAttribute> Public Property Adscripcion As String
End Class
Public Class NotariosPublicosDatosEnajenante
    <XmlAttribute> Public Property CoproSocConyugalE As String
    ''' <summary>
    ''' The seller side carries both a single-seller element and a co-owner list container. These
    ''' classes do not make them exclusive, so each one that is not Nothing gets written.
    ''' </summary>
    Public Property DatosUnEnajenante As DatosUnEnajenante
    Public Property DatosEnajenantesCopSC As NotariosPublicosDatosEnajenantesCopSC
End Class
Public Class NotariosPublicosDatosEnajenantesCopSC
    ''' <summary>
    ''' Each co-owner seller becomes a DatosEnajenanteCopSC element inside the DatosEnajenantesCopSC
    ''' element.
    ''' </summary>
    <XmlElement("DatosEnajenanteCopSC")> Public Property ListaEnajenantes As List(Of DatosEnajenanteCopSC)
End Class
Public Class NotariosPublicosDatosAdquiriente
    ''' <summary>
    ''' The buyer side reuses the attribute name CoproSocConyugalE, because the attribute name comes
    ''' from the property name.
    ''' </summary>
    <XmlAttribute> Public Property CoproSocConyugalE As String
    Public Property DatosUnAdquiriente As DatosUnAdquiriente
    Public Property DatosAdquirientesCopSC As NotariosPublicosDatosAdquirientesCopSC
End Class
Public Class NotariosPublicosDatosAdquirientesCopSC
    <XmlElement("DatosAdquirienteCopSC")> Public Property DatosAdquirienteCopSC As List(Of DatosAdquirienteCopSC)
End Class
Public Class DatosUnEnajenante
    <XmlAttribute> Public Property Nombre As String
    <XmlAttribute> Public Property ApellidoPaterno As String
    <XmlAttribute> Public Property ApellidoMaterno As String
    <XmlAttribute> Public Property RFC As String
    <XmlAttribute> Public Property CURP As String
End Class
''' <summary>
''' Inheriting DatosUnEnajenante gives each co-owner the five name and tax-ID attributes plus
''' Porcentaje, all on the same element. ID stays ignored.
''' </summary>
Public Class DatosEnajenanteCopSC
    Inherits DatosUnEnajenante
    <XmlIgnore> Public Property ID As Integer
    <XmlAttribute> Public Property Porcentaje As Decimal
End Class
''' <summary>
''' DatosUnAdquiriente adds nothing, so a buyer is written with exactly the seller's five
''' attributes, and changing DatosUnEnajenante changes both sides.
''' </summary>
Public Class DatosUnAdquiriente
    Inherits DatosUnEnajenante
End Class
''' <summary>
''' Co-owner buyers likewise reuse the co-owner seller shape, Porcentaje included.
''' </summary>
Public Class DatosAdquirienteCopSC
    Inherits DatosEnajenanteCopSC
End Class

Public Class RenovacionYSustitucionVehiculos
    <XmlAttribute> Public Property TipoDeDecreto As String
    ''' <summary>
    ''' Each decree has its own optional child element, and nothing here enforces that only the one
    ''' matching TipoDeDecreto is set.
    ''' </summary>
    Public Property DecretoRenovVehicular As renovacionysustitucionvehiculosDecretoRenovVehicular
    Public Property DecretoSustitVehicular As renovacionysustitucionvehiculosDecretoSustitVehicular
End Class
Public Class renovacionysustitucionvehiculosDecretoRenovVehicular
    <XmlAttribute> Public Property VehEnaj As String
    ''' <summary>
    ''' The renewal decree holds a list of used vehicles, each written as a repeated
    ''' VehiculosUsadosEnajenadoPermAlFab element. The substitution decree below holds exactly one.
    ''' </summary>
    <XmlElement("VehiculosUsadosEnajenadoPermAlFab")> Public Property VehiculosUsadosEnajenadoPermAlFab As List(Of renovacionysustitucionvehiculosDecretoRenovVehicularVehiculosUsadosEnajenadoPermAlFab)
    Public Property VehiculoNuvoSemEnajenadoFabAlPerm As renovacionysustitucionvehiculosDecretoRenovVehicularVehiculoNuvoSemEnajenadoFabAlPerm
End Class
Public Class renovacionysustitucionvehiculosDecretoSustitVehicular
    <XmlAttribute> Public Property VehEnaj As String
    Public Property VehiculoUsadoEnajenadoPermAlFab As renovacionysustitucionvehiculosDecretoSustitVehicularVehiculoUsadoEnajenadoPermAlFab
    Public Property VehiculoNuvoSemEnajenadoFabAlPerm As renovacionysustitucionvehiculosDecretoSustitVehicularVehiculoNuvoSemEnajenadoFabAlPerm
End Class
Public Class renovacionysustitucionvehiculosDecretoRenovVehicularVehiculosUsadosEnajenadoPermAlFab
    <XmlIgnore> Public Property ID As Integer
    <XmlAttribute> Public Property PrecioVehUsado As Decimal = -1
    <XmlAttribute> Public Property TipoVeh As String
    <XmlAttribute> Public Property Marca As String
    <XmlAttribute> Public Property TipooClase As String
    ''' <summary>
    ''' As with other accented names, Año is written and matched with its ñ intact.
    ''' </summary>
    <XmlAttribute> Public Property Año As String
    <XmlAttribute> Public Property Modelo As String
    <XmlAttribute> Public Property NIV As String
    <XmlAttribute> Public Property NumSerie As String
    <XmlAttribute> Public Property NumPlacas As String
    <XmlAttribute> Public Property NumMotor As String
    <XmlAttribute> Public Property NumFolTarjCir As String
    <XmlAttribute> Public Property NumPedIm As String
    <XmlAttribute> Public Property Aduana As String
    ''' <summary>
    ''' FechaRegulVeh is written as a date only, in xs:date form.
    ''' </summary>
    <XmlAttribute(DataType:="date")> Public Property FechaRegulVeh As Date
    <XmlAttribute> Public Property Foliofiscal As String
End Class
''' <summary>
''' The substitution's used vehicle inherits all fifteen serialized attributes of the renewal's used
''' vehicle and adds NumFolAvisoint, so its element is a superset of the renewal one.
''' </summary>
Public Class renovacionysustitucionvehiculosDecretoSustitVehicularVehiculoUsadoEnajenadoPermAlFab
    Inherits renovacionysustitucionvehiculosDecretoRenovVehicularVehiculosUsadosEnajenadoPermAlFab
    <XmlAttribute> Public Property NumFolAvisoint As String
End Class
Public Class renovacionysustitucionvehiculosDecretoRenovVehicularVehiculoNuvoSemEnajenadoFabAlPerm
    <XmlAttribute> Public Property Año As String
    <XmlAttribute> Public Property Modelo As String
    <XmlAttribute> Public Property NumPlacas As String
    <XmlAttribute> Public Property RFC As String
End Class
''' <summary>
''' The substitution's new vehicle adds nothing, so it writes exactly the four attributes of the
''' renewal's new vehicle.
''' </summary>
Public Class renovacionysustitucionvehiculosDecretoSustitVehicularVehiculoNuvoSemEnajenadoFabAlPerm
    Inherits renovacionysustitucionvehiculosDecretoRenovVehicularVehiculoNuvoSemEnajenadoFabAlPerm
End Class

Public Class GastosHidrocarburos
    <XmlAttribute> Public Property NumeroContrato As String
    <XmlAttribute> Public Property AreaContractual As String
    ''' <summary>
    ''' Each expense is a repeated Erogacion element, and each can carry repeated
    ''' DocumentoRelacionado, Actividades and CentroCostos children.
    ''' </summary>
    <XmlElement("Erogacion")> Public Property Erogacion As List(Of GastosHidrocarburosErogacion)
End Class
Public Class GastosHidrocarburosErogacion
    <XmlIgnore> Public Property ID As Integer
    <XmlAttribute> Public Property TipoErogacion As String
    <XmlAttribute> Public Property MontocuErogacion As Decimal
    ''' <summary>
    ''' Porcentaje is a String here, unlike the Decimal Porcentaje on co-owners, so its text is
    ''' passed through without numeric conversion.
    ''' </summary>
    <XmlAttribute> Public Property Porcentaje As String
    <XmlElement("DocumentoRelacionado")> Public Property DocumentoRelacionado As List(Of GastosHidrocarburosErogacionDocumentoRelacionado)
    ''' <summary>
    ''' Activities nest three levels deep: Actividades, then SubActividades, then Tareas. Each level
    ''' is a repeated element under its parent with no wrappers.
    ''' </summary>
    <XmlElement("Actividades")> Public Property Actividades As List(Of GastosHidrocarburosErogacionActividades)
    ''' <summary>
    ''' Cost centers nest the same way: CentroCostos, then Yacimientos, then Pozos.
    ''' </summary>
    <XmlElement("CentroCostos")> Public Property CentroCostos As List(Of GastosHidrocarburosErogacionCentroCostos)
End Class
Public Class GastosHidrocarburosErogacionDocumentoRelacionado
    <XmlIgnore> Public Property ID As Integer
    <XmlAttribute> Public Property OrigenErogacion As String
    <XmlAttribute> Public Property FolioFiscalVinculado As String
    <XmlAttribute> Public Property RFCProveedor As String
    <XmlAttribute> Public Property MontoTotalIVA As Decimal = -1
    <XmlAttribute> Public Property MontoRetencionISR As Decimal = -1
    <XmlAttribute> Public Property MontoRetencionIVA As Decimal = -1
    <XmlAttribute> Public Property MontoRetencionOtrosImpuestos As Decimal = -1
    <XmlAttribute> Public Property NumeroPedimentoVinculado As String
    <XmlAttribute> Public Property ClavePedimentoVinculado As String
    <XmlAttribute> Public Property ClavePagoPedimentoVinculado As String
    <XmlAttribute> Public Property MontoIVAPedimento As Decimal = -1
    <XmlAttribute> Public Property OtrosImpuestosPagadosPedimento As Decimal = -1
    <XmlAttribute> Public Property FechaFolioFiscalVinculado As String
    ''' <summary>
    ''' XmlSerializer pairs a public Boolean named after a member plus "Specified" with that member.
    ''' FechaFolioFiscalVinculado is written only while this flag is True, even if the string is
    ''' set, and reading a document that contains the attribute sets the flag to True.
    ''' </summary>
    <XmlIgnore> Public Property FechaFolioFiscalVinculadoSpecified As Boolean
    <XmlAttribute> Public Property Mes As String
    ''' <summary>
    ''' Like the other amounts initialized to -1 in this type, MontoTotalErogaciones keeps -1 after
    ''' reading when the attribute is absent.
    ''' </summary>
    <XmlAttribute> Public Property MontoTotalErogaciones As Decimal = -1
End Class
Public Class GastosHidrocarburosErogacionActividades
    <XmlIgnore> Public Property ID As Integer
    <XmlAttribute> Public Property ActividadRelacionada As String
    <XmlElement("SubActividades")> Public Property SubActividades As List(Of GastosHidrocarburosErogacionActividadesSubActividades)
End Class
Public Class GastosHidrocarburosErogacionActividadesSubActividades
    <XmlIgnore> Public Property ID As Integer
    <XmlAttribute> Public Property SubActividadRelacionada As String
    <XmlElement("Tareas")> Public Property Tareas As List(Of GastosHidrocarburosErogacionActividadesSubActividadesTareas)
End Class
Public Class GastosHidrocarburosErogacionActividadesSubActividadesTareas
    <XmlIgnore> Public Property ID As Integer
    <XmlAttribute> Public Property TareaRelacionada As String
End Class
Public Class GastosHidrocarburosErogacionCentroCostos
    <XmlIgnore> Public Property ID As Integer
    <XmlAttribute> Public Property Campo As String
    <XmlElement("Yacimientos")> Public Property Yacimientos As List(Of GastosHidrocarburosErogacionCentroCostosYacimientos)
End Class
Public Class GastosHidrocarburosErogacionCentroCostosYacimientos
    <XmlIgnore> Public Property ID As Integer
    <XmlAttribute> Public Property Yacimiento As String
    <XmlElement("Pozos")> Public Property Pozos As List(Of GastosHidrocarburosErogacionCentroCostosYacimientosPozos)
End Class
Public Class GastosHidrocarburosErogacionCentroCostosYacimientosPozos
    <XmlIgnore> Public Property ID As Integer
    <XmlAttribute> Public Property Pozo As String
End Class

Public Class IngresosHidrocarburos
    <XmlAttribute> Public Property NumeroContrato As String
    <XmlAttribute> Public Property ContraprestacionPagadaOperador As String
    ''' <summary>
    ''' Porcentaje and ContraprestacionPagadaOperador are strings, written exactly as stored.
    ''' </summary>
    <XmlAttribute> Public Property Porcentaje As String
    <XmlElement("DocumentoRelacionado")> Public Property DocumentoRelacionado As List(Of IngresosHidrocarburosDocumentoRelacionado)
End Class
Public Class IngresosHidrocarburosDocumentoRelacionado
    <XmlIgnore> Public Property ID As Integer
    <XmlAttribute> Public Property FolioFiscalVinculado As String
    ''' <summary>
    ''' This FechaFolioFiscalVinculado has no Specified companion, so it follows the plain String
    ''' rule: written whenever it is not Nothing.
    ''' </summary>
    <XmlAttribute> Public Property FechaFolioFiscalVinculado As String
    <XmlAttribute> Public Property Mes As String
End Class

''' <summary>
''' All attribute names here follow the property names, lowercase initials included, so renaming a
''' property changes what is written and read.
''' </summary>
Public Class instEducativas
    <XmlAttribute> Public Property nombreAlumno As String
    <XmlAttribute> Public Property CURP As String
    <XmlAttribute> Public Property nivelEducativo As String
    <XmlAttribute> Public Property autRVOE As String
    <XmlAttribute> Public Property rfcPago As String
End Class

Public Class VentaVehiculos
    <XmlAttribute> Public Property ClaveVehicular As String
    <XmlAttribute> Public Property Niv As String
    ''' <summary>
    ''' The vehicle and each of its parts share t_InformacionAduanera, so customs entries appear as
    ''' repeated InformacionAduanera elements at both levels.
    ''' </summary>
    <XmlElement("InformacionAduanera")> Public Property InformacionAduanera As List(Of t_InformacionAduanera)
    <XmlElement("Parte")> Public Property Partes As List(Of VentaVehiculosParte)
End Class
Public Class VentaVehiculosParte
    ''' <summary>
    ''' Unlike most ID properties in this file, this ID is a String. It is still ignored by the
    ''' serializer.
    ''' </summary>
    <XmlIgnore> Public Property ID As String
    <XmlAttribute> Public Property cantidad As Decimal
    <XmlAttribute> Public Property unidad As String
    <XmlAttribute> Public Property noIdentificacion As String
    <XmlAttribute> Public Property descripcion As String
    ''' <summary>
    ''' valorUnitario and importe stay at -1 after reading when their attributes are absent;
    ''' cantidad, with no initializer, stays 0.
    ''' </summary>
    <XmlAttribute> Public Property valorUnitario As Decimal = -1
    <XmlAttribute> Public Property importe As Decimal = -1
    <XmlElement("InformacionAduanera")> Public Property InformacionAduanera As List(Of t_InformacionAduanera)
End Class
Public Class t_InformacionAduanera
    <XmlIgnore> Public Property ID As String
    <XmlAttribute> Public Property numero As String
    <XmlAttribute> Public Property fecha As String
    <XmlAttribute> Public Property aduana As String
End Class

Namespace ecc12
    ''' <summary>
    ''' This type has the same tree as ConsumoDeCombustibles, but its attribute names are
    ''' capitalized and its concepts carry Traslado items. Since names follow the properties, both
    ''' the casing and the element names differ in the output.
    ''' </summary>
    Public Class EstadoDeCuentaCombustible
        <XmlAttribute> Public Property TipoOperacion As String
        <XmlAttribute> Public Property NumeroDeCuenta As String
        <XmlAttribute> Public Property SubTotal As Decimal
        <XmlAttribute> Public Property Total As Decimal
        ''' <summary>
        ''' Conceptos is a wrapper element holding one ConceptoEstadoDeCuentaCombustible element per
        ''' item; an empty list writes an empty wrapper.
        ''' </summary>
        <XmlArrayItem("ConceptoEstadoDeCuentaCombustible")> Public Property Conceptos As List(Of EstadoDeCuentaCombustibleConceptoEstadoDeCuentaCombustible)
    End Class
    Public Class EstadoDeCuentaCombustibleConceptoEstadoDeCuentaCombustible
        <XmlAttribute> Public Property Identificador As String
        <XmlAttribute> Public Property Fecha As String
        <XmlAttribute> Public Property Rfc As String
        <XmlAttribute> Public Property ClaveEstacion As String
        <XmlAttribute> Public Property Cantidad As Decimal
        ''' <summary>
        ''' TipoCombustible and Unidad have no counterpart in ConceptoConsumoDeCombustibles, so data
        ''' moved between the two types loses or lacks these attributes.
        ''' </summary>
        <XmlAttribute> Public Property TipoCombustible As String
        <XmlAttribute> Public Property Unidad As String
        <XmlAttribute> Public Property NombreCombustible As String
        <XmlAttribute> Public Property FolioOperacion As String
        <XmlAttribute> Public Property ValorUnitario As Decimal
        <XmlAttribute> Public Property Importe As Decimal
        ''' <summary>
        ''' Each concept writes its own Traslados wrapper with one Traslado element per tax item.
        ''' </summary>
        <XmlArrayItem("Traslado")> Public Property Traslados As List(Of EstadoDeCuentaCombustibleConceptoEstadoDeCuentaCombustibleTraslado)
    End Class
    Public Class EstadoDeCuentaCombustibleConceptoEstadoDeCuentaCombustibleTraslado
        <XmlAttribute> Public Property Impuesto As String
        ''' <summary>
        ''' TasaOCuota is a String, so the rate or fee keeps its textual form unchanged.
        ''' </summary>
        <XmlAttribute> Public Property TasaOCuota As String
        <XmlAttribute> Public Property Importe As Decimal
    End Class
End Namespace
