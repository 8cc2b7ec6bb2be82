' Defines XML-serializable classes for the maritime, air and rail transport nodes of a Carta Porte
' goods section and for its figure (TiposFigura) nodes, shaped for XmlSerializer. Scalar values
' become XML attributes, and lists marked XmlElement become repeated child elements with no
' wrapper element. ID properties are XmlIgnore, so they live only in memory. On the maritime node,
' optional numbers use -1 to mean "unset": each setter keeps a matching ...Specified flag in step,
' and XmlSerializer reads that flag to decide whether to write the attribute.
Imports System.Xml.Serialization

Namespace CartaPorte20

#Region "Mercancias"

    <Serializable()>
    Public Class CartaPorteMercanciasTransporteMaritimo
        <XmlElement("Contenedor")>
        Public Property Contenedor As List(Of CartaPorteMercanciasTransporteMaritimoContenedor)
        <XmlAttribute()>
        Public Property PermSCT As String
        <XmlAttribute()>
        Public Property NumPermisoSCT As String
        <XmlAttribute()>
        Public Property NombreAseg As String
        <XmlAttribute()>
        Public Property NumPolizaSeguro As String
        <XmlAttribute()>
        Public Property TipoEmbarcacion As String
        <XmlAttribute()>
        Public Property Matricula As String
        <XmlAttribute()>
        Public Property NumeroOMI As String
        ''' <summary>
        ''' The backing field starts at -1, so a new instance leaves AnioEmbarcacion out of the XML
        ''' until a real year is assigned.
        ''' </summary>
        Private _anioEmbarcacion As Integer = -1
        <XmlAttribute()>
        Public Property AnioEmbarcacion As Integer
            Get
                Return _anioEmbarcacion
            End Get
            Set(value As Integer)
                _anioEmbarcacion = value

                ' Any value other than -1 turns the flag on, and -1 turns it off again. For
                ' example, AnioEmbarcacion = 2015 writes AnioEmbarcacion="2015"; a later
                ' AnioEmbarcacion = -1 drops the attribute.
                If value <> -1 Then
                    AnioEmbarcacionSpecified = True
                Else
                    AnioEmbarcacionSpecified = False
                End If
            End Set
        End Property
        ''' <summary>
        ''' XmlIgnore keeps the flag itself out of the XML. XmlSerializer still checks a public
        ''' Boolean named after the property plus "Specified" to decide whether AnioEmbarcacion is
        ''' emitted.
        ''' </summary>
        <XmlIgnore()>
        Public Property AnioEmbarcacionSpecified As Boolean = False

        <XmlAttribute()>
        Public Property NombreEmbarc As String
        <XmlAttribute()>
        Public Property NacionalidadEmbarc As String
        ''' <summary>
        ''' Unlike Eslora, Manga and Calado, this Decimal has no Specified flag, so it is always
        ''' written, as 0 when never assigned.
        ''' </summary>
        <XmlAttribute()>
        Public Property UnidadesDeArqBruto As Decimal
        <XmlAttribute()>
        Public Property TipoCarga As String
        <XmlAttribute()>
        Public Property NumCertITC As String
        ''' <summary>
        ''' This uses the same -1 sentinel as the year, here on a Decimal.
        ''' </summary>
        Private _eslora As Decimal = -1
        <XmlAttribute()>
        Public Property Eslora As Decimal
            Get
                Return _eslora
            End Get
            Set(value As Decimal)
                _eslora = value

                ' For example, Eslora = 120.5D sets EsloraSpecified to True and writes
                ' Eslora="120.5"; Eslora = -1D hides it again.
                If value <> -1 Then
                    EsloraSpecified = True
                Else
                    EsloraSpecified = False
                End If
            End Set
        End Property
        <XmlIgnore()>
        Public Property EsloraSpecified As Boolean = False
        ''' <summary>
        ''' Manga starts unset (-1) and follows the same rule: any other value makes MangaSpecified
        ''' True.
        ''' </summary>
        Private _manga As Decimal = -1
        <XmlAttribute()>
        Public Property Manga As Decimal
            Get
                Return _manga
            End Get
            Set(value As Decimal)
                _manga = value

                If value <> -1 Then
                    MangaSpecified = True
                Else
                    MangaSpecified = False
                End If
            End Set
        End Property
        <XmlIgnore()>
        Public Property MangaSpecified As Boolean = False
        ''' <summary>
        ''' Calado starts unset (-1) and is written only after a value other than -1 is assigned.
        ''' </summary>
        Private _calado As Decimal = -1
        <XmlAttribute()>
        Public Property Calado As Decimal
            Get
                Return _calado
            End Get
            Set(value As Decimal)
                _calado = value

                If value <> -1 Then
                    CaladoSpecified = True
                Else
                    CaladoSpecified = False
                End If
            End Set
        End Property
        <XmlIgnore()>
        Public Property CaladoSpecified As Boolean = False
        <XmlAttribute()>
        Public Property LineaNaviera As String
        <XmlAttribute()>
        Public Property NombreAgenteNaviero As String
        <XmlAttribute()>
        Public Property NumAutorizacionNaviero As String
        <XmlAttribute()>
        Public Property NumViaje As String
        <XmlAttribute()>
        Public Property NumConocEmbarc As String
    End Class

    <Serializable()>
    Public Class CartaPorteMercanciasTransporteMaritimoContenedor
        ''' <summary>
        ''' ID is never serialized; it exists only on the in-memory object.
        ''' </summary>
        <XmlIgnore()>
        Public Property ID As String
        <XmlAttribute()>
        Public Property MatriculaContenedor As String
        <XmlAttribute()>
        Public Property TipoContenedor As String
        <XmlAttribute()>
        Public Property NumPrecinto As String
    End Class

    <Serializable()>
    Public Class CartaPorteMercanciasTransporteAereo
        <XmlAttribute()>
        Public Property PermSCT As String
        <XmlAttribute()>
        Public Property NumPermisoSCT As String
        <XmlAttribute()>
        Public Property MatriculaAeronave As String
        <XmlAttribute()>
        Public Property NombreAseg As String
        <XmlAttribute()>
        Public Property NumPolizaSeguro As String
        <XmlAttribute()>
        Public Property NumeroGuia As String
        <XmlAttribute()>
        Public Property LugarContrato As String
        <XmlAttribute()>
        Public Property CodigoTransportista As String
        <XmlAttribute()>
        Public Property RFCEmbarcador As String
        <XmlAttribute()>
        Public Property NumRegIdTribEmbarc As String
        <XmlAttribute()>
        Public Property ResidenciaFiscalEmbarc As String
        <XmlAttribute()>
        Public Property NombreEmbarcador As String
    End Class

    <Serializable()>
    Public Class CartaPorteMercanciasTransporteFerroviario
        <XmlElement("DerechosDePaso")>
        Public Property DerechosDePaso As List(Of CartaPorteMercanciasTransporteFerroviarioDerechosDePaso)
        <XmlElement("Carro")>
        Public Property Carro As List(Of CartaPorteMercanciasTransporteFerroviarioCarro)
        <XmlAttribute()>
        Public Property TipoDeServicio As String
        <XmlAttribute()>
        Public Property TipoDeTrafico As String
        <XmlAttribute()>
        Public Property NombreAseg As String
        <XmlAttribute()>
        Public Property NumPolizaSeguro As String
    End Class
    <Serializable()>
    Public Class CartaPorteMercanciasTransporteFerroviarioDerechosDePaso
        <XmlIgnore()>
        Public Property ID As String
        <XmlAttribute()>
        Public Property TipoDerechoDePaso As String
        ''' <summary>
        ''' This is a Decimal with no Specified flag, so it is always written, as 0 when unset.
        ''' </summary>
        <XmlAttribute()>
        Public Property KilometrajePagado As Decimal
    End Class
    <Serializable()>
    Public Class CartaPorteMercanciasTransporteFerroviarioCarro
        <XmlIgnore()>
        Public Property ID As String
        <XmlElement("Contenedor")>
        Public Property Contenedor As List(Of CartaPorteMercanciasTransporteFerroviarioCarroContenedor)
        <XmlAttribute()>
        Public Property TipoCarro As String
        <XmlAttribute()>
        Public Property MatriculaCarro As String
        <XmlAttribute()>
        Public Property GuiaCarro As String
        ''' <summary>
        ''' The car's net tonnage is always emitted, even when it is 0.
        ''' </summary>
        <XmlAttribute()>
        Public Property ToneladasNetasCarro As Decimal
    End Class
    <Serializable()>
    Public Class CartaPorteMercanciasTransporteFerroviarioCarroContenedor
        <XmlIgnore()>
        Public Property ID As String
        <XmlAttribute()>
        Public Property TipoContenedor As String
        ''' <summary>
        ''' Both weights are plain Decimals, so they are always written as attributes, with 0 when
        ''' never set.
        ''' </summary>
        <XmlAttribute()>
        Public Property PesoContenedorVacio As Decimal
        <XmlAttribute()>
        Public Property PesoNetoMercancia As Decimal
    End Class
#End Region
#Region "TiposFigura"

    <Serializable()>
    Public Class CartaPorteTiposFigura
        <XmlIgnore()>
        Public Property ID As String
        <XmlElement("PartesTransporte")>
        Public Property PartesTransporte As List(Of CartaPorteTiposFiguraPartesTransporte)
        Public Property Domicilio As CartaPorteTiposFiguraDomicilio
        <XmlAttribute()>
        Public Property TipoFigura As String
        <XmlAttribute()>
        Public Property RFCFigura As String
        <XmlAttribute()>
        Public Property NumLicencia As String
        <XmlAttribute()>
        Public Property NombreFigura As String
        <XmlAttribute()>
        Public Property NumRegIdTribFigura As String
        <XmlAttribute()>
        Public Property ResidenciaFiscalFigura As String
    End Class

    <Serializable()>
    Public Class CartaPorteTiposFiguraPartesTransporte
        <XmlIgnore()>
        Public Property ID As String
        <XmlAttribute()>
        Public Property ParteTransporte As String
    End Class

    <Serializable()>
    Public Class CartaPorteTiposFiguraDomicilio
        <XmlAttribute()>
        Public Property Calle As String
        <XmlAttribute()>
        Public Property NumeroExterior As String
        <XmlAttribute()>
        Public Property NumeroInterior As String
        <XmlAttribute()>
        Public Property Colonia As String
        <XmlAttribute()>
        Public Property Localidad As String
        <XmlAttribute()>
        Public Property Referencia As String
        <XmlAttribute()>
        Public Property Municipio As String
        <XmlAttribute()>
        Public Property Estado As String
        <XmlAttribute()>
        Public Property Pais As String
        <XmlAttribute()>
        Public Property CodigoPostal As String
    End Class

#End Region

End Namespace
