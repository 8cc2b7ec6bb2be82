' Maps a version 4.0 CFDI comprobante to and from XML through XmlSerializer. Optional decimal
' attributes use a -1 sentinel tied to Specified flags. LoadFromXml and LoadFromBytes deserialize
' the comprobante and an optional separate addenda document, then call LimpiarListas.
' LimpiarListas turns empty lists into Nothing and drops a Complemento that holds none of the
' complements it checks. GetXml writes the object back with prefixes and a schemaLocation rebuilt
' on every call from the complements present, and GetOriginalString passes that XML through an
' XSLT file. AddIDs2ComprobanteObjects numbers the entries of the nested lists in place.
Imports System.IO
Imports System.Xml
Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports System.Xml.Xsl

Namespace CFDI4_0
''' <summary>
''' XmlSerializer uses the XmlRoot name and namespace both when writing and when reading. Input
''' whose root is not Comprobante in the cfd/4 namespace makes Deserialize throw an
''' InvalidOperationException rather than return an object. The DataContract namespace matches it
''' for DataContract-based serializers, which none of the methods here use.
''' </summary>
<Xml.Serialization.XmlRoot("Comprobante", Namespace:="http://www.sat.gob.mx/cfd/4"), Serializable(), Runtime.Serialization.DataContract([Namespace]:="http://www.sat.gob.mx/cfd/4")>
Public Class Comprobante40
    Private _MonedaDecimals As Integer = 0
    ''' <summary>
    ''' Marked XmlIgnore, so GetXml never writes it and LoadFromXml never fills it. It keeps
    ''' whatever the caller assigns and starts as an empty string.
    ''' </summary>
    <XmlIgnore()>
    Public Property ClaveCFDI As String = ""
    ''' <summary>
    ''' Written as xsi:schemaLocation. GetXml overwrites it at the start of every call and then
    ''' appends pairs, so a value set by a caller or read from input is replaced whenever the object
    ''' is serialized.
    ''' </summary>
    <XmlAttribute(AttributeName:="schemaLocation", [Namespace]:="http://www.w3.org/2001/XMLSchema-instance")> Public Property schemaLocation As String
    ''' <summary>
    ''' String attributes left as Nothing are omitted by XmlSerializer, while an empty string is
    ''' written as an empty attribute. Every string attribute in this class follows that rule.
    ''' </summary>
    <Xml.Serialization.XmlAttributeAttribute()> Public Property Version As String
    <Xml.Serialization.XmlAttributeAttribute()> Public Property Serie As String
    <Xml.Serialization.XmlAttributeAttribute()> Public Property Folio As String
    ''' <summary>
    ''' Fecha is a String, so the attribute text is copied unchanged in both directions; no date
    ''' parsing or formatting happens in this class.
    ''' </summary>
    <Xml.Serialization.XmlAttributeAttribute()> Public Property Fecha As String
    <Xml.Serialization.XmlAttributeAttribute()> Public Property Sello As String
    <Xml.Serialization.XmlAttributeAttribute()> Public Property FormaPago As String
    <Xml.Serialization.XmlAttributeAttribute()> Public Property NoCertificado As String
    <Xml.Serialization.XmlAttributeAttribute()> Public Property Certificado As String
    <Xml.Serialization.XmlAttributeAttribute()> Public Property CondicionesDePago As String
    ''' <summary>
    ''' SubTotal has no Specified companion, so it is always written, as 0 when never set. Among the
    ''' decimal attributes, only Descuento and TipoCambio can be left out.
    ''' </summary>
    <Xml.Serialization.XmlAttributeAttribute()> Public Property SubTotal As Decimal
    ''' <summary>
    ''' -1 is the sentinel for an absent discount. The field initializer does not run the property
    ''' setter, so DescuentoSpecified gets its starting False from its own initializer rather than
    ''' from this value.
    ''' </summary>
    Private _descuento As Decimal = -1
    <Xml.Serialization.XmlAttributeAttribute()>
    Public Property Descuento As Decimal
        Get
            Return _descuento
        End Get
        Set(ByVal value As Decimal)
            _descuento = value
            ' Any value except exactly -1 marks the attribute as present, including 0. Assigning 0
            ' writes Descuento="0", and assigning -1 afterwards hides it again. Deserialization
            ' assigns through this setter, so a document with a Descuento attribute comes back
            ' with DescuentoSpecified True.
            If value = -1 Then DescuentoSpecified = False Else DescuentoSpecified = True
        End Set
    End Property
    ''' <summary>
    ''' XmlSerializer treats a public Boolean named after a member plus Specified as the switch that
    ''' decides whether that member is written, and XmlIgnore keeps the flag itself out of the XML.
    ''' The Descuento setter keeps the two in step. Assigning the flag directly leaves Descuento as
    ''' it is, so the two can then disagree.
    ''' </summary>
    <XmlIgnore()>
    Public Property DescuentoSpecified As Boolean = False
    <Xml.Serialization.XmlAttributeAttribute()> Public Property Moneda As String
    ''' <summary>
    ''' Same -1 sentinel scheme as Descuento, applied to the exchange rate.
    ''' </summary>
    Private _tipoCambio As Decimal = -1
    <Xml.Serialization.XmlAttributeAttribute()>
    Public Property TipoCambio As Decimal
        Get
            Return _tipoCambio
        End Get
        Set(ByVal value As Decimal)
            _tipoCambio = value
            ' For example, assigning 17.5 sets TipoCambioSpecified to True and the attribute is
            ' written. Leaving the default -1 keeps the flag False and omits it.
            If value = -1 Then TipoCambioSpecified = False Else TipoCambioSpecified = True
        End Set
    End Property
    ''' <summary>
    ''' No initializer is needed: a Boolean starts False, which matches the -1 default of the
    ''' backing field, so a newly created object omits TipoCambio.
    ''' </summary>
    <XmlIgnore()>
    Public Property TipoCambioSpecified As Boolean
    <Xml.Serialization.XmlAttributeAttribute()> Public Property Total As Decimal
    <Xml.Serialization.XmlAttributeAttribute()> Public Property TipoDeComprobante As String
    <Xml.Serialization.XmlAttributeAttribute()> Public Property Exportacion As String
    <Xml.Serialization.XmlAttributeAttribute()> Public Property MetodoPago As String
    <Xml.Serialization.XmlAttributeAttribute()> Public Property LugarExpedicion As String
    <Xml.Serialization.XmlAttributeAttribute()> Public Property Confirmacion As String
    ''' <summary>
    ''' Properties without XML attributes become child elements named after the property. A value of
    ''' Nothing writes no element at all.
    ''' </summary>
    Public Property InformacionGlobal As InformacionGlobal
    ''' <summary>
    ''' XmlElement on a list writes each item as its own CfdiRelacionados element directly under
    ''' Comprobante, with no wrapper element around the group. On reading, every such element found
    ''' is added to this list.
    ''' </summary>
    <XmlElement("CfdiRelacionados")>
    Public Property CfdiRelacionados As List(Of CfdiRelacionados)
    Public Property Emisor As Emisor
    Public Property Receptor As Receptor
    ''' <summary>
    ''' XmlArrayItem wraps the list in a Conceptos element and writes each entry as Concepto.
    ''' Because IsNullable is False, Nothing entries are not written as xsi:nil elements.
    ''' </summary>
    <XmlArrayItem("Concepto", IsNullable:=False)> Public Property Conceptos As List(Of Concepto)
    Public Property Impuestos As Impuestos
    ''' <summary>
    ''' Plain backing field with no extra logic in the accessors. LimpiarListas may reset the
    ''' property to Nothing, and GetXml reads it to decide which prefixes and schemaLocation pairs
    ''' to emit.
    ''' </summary>
    Private _complemento As Complemento = Nothing
    Public Property Complemento As Complemento
        Get
            Return _complemento
        End Get
        Set(ByVal value As Complemento)
            _complemento = value
        End Set
    End Property
    Private _Addenda As AddendaCFD = Nothing
    ''' <summary>
    ''' XmlIgnore keeps the addenda out of both directions of the main serializer: deserializing the
    ''' comprobante never fills it and GetXml never writes it. Only the second parse in LoadFromXml,
    ''' run on a separate addenda string, assigns it.
    ''' </summary>
    <XmlIgnore()>
    Public Property Addenda As AddendaCFD
        Get
            Return _Addenda
        End Get
        Set(ByVal value As AddendaCFD)
            _Addenda = value
        End Set
    End Property

    ''' <summary>
    ''' Parses the comprobante text first, then the optional addenda text with its own serializer,
    ''' and finally calls LimpiarListas. Callers receive an object whose checked lists are either
    ''' non-empty or Nothing, and whose Complemento is cleared when it counts no complement.
    ''' Malformed XML and a wrong root element surface as exceptions; nothing is caught here.
    ''' </summary>
    Public Shared Function LoadFromXml(ByVal xml As String, Optional ByVal xmlAddenda As String = "") As Comprobante40
        Dim obj As Comprobante40
        Using reader As New StringReader(xml)
            Using xmlReader = New XmlTextReader(reader)
                ' With no resolver, the reader fetches no external DTD or entity that the input
                ' refers to, so parsing works only from the given string.
                xmlReader.XmlResolver = Nothing
                Dim ser As New XmlSerializer(GetType(Comprobante40))
                ' Deserialize returns Object, and the assignment narrows it implicitly to
                ' Comprobante40. That conversion compiles only with Option Strict Off, and the
                ' cast fails at run time if the serializer returned another type.
                obj = ser.Deserialize(xmlReader)
            End Using
        End Using

        ' An empty addenda string skips the second parse, leaving Addenda as Nothing. A non-empty
        ' one must have the root element that AddendaCFD is mapped to, or Deserialize throws.
        If Not xmlAddenda.Equals("") Then
            Using readerA As New StringReader(xmlAddenda)
                Using xmlReaderA = New XmlTextReader(readerA)
                    xmlReaderA.XmlResolver = Nothing
                    ' A separate serializer for AddendaCFD is needed because Comprobante40 ignores
                    ' the Addenda property. The addenda text is therefore parsed on its own and
                    ' does not have to appear inside the comprobante text.
                    Dim ser As New XmlSerializer(GetType(AddendaCFD))
                    obj.Addenda = ser.Deserialize(xmlReaderA)
                End Using
            End Using
        End If

        ' Cleanup runs only after the addenda has been attached, so it works on the fully built
        ' object.
        If Not obj Is Nothing Then
            obj.LimpiarListas()
        End If

        Return obj
    End Function


    ''' <summary>
    ''' Both arrays are decoded as UTF-8 and passed to LoadFromXml. A zero-length addenda array
    ''' decodes to an empty string, so no addenda is parsed in that case.
    ''' </summary>
    Public Shared Function LoadFromBytes(ByVal xmlBytes As Byte(), ByVal xmlBytesAddenda As Byte()) As Comprobante40
        Return LoadFromXml(System.Text.Encoding.UTF8.GetString(xmlBytes), System.Text.Encoding.UTF8.GetString(xmlBytesAddenda))
    End Function

    ''' <summary>
    ''' Serializes the current state with GetXml and transforms it with the cfdv40.xslt stylesheet,
    ''' which is loaded and compiled from disk on every call. Because it goes through GetXml, it has
    ''' the same side effects, including rewriting schemaLocation. The stylesheet's text output is
    ''' returned as is.
    ''' </summary>
    Public Function GetOriginalString() As String
        Dim xml As String = GetXml()

        ' The path is built by plain concatenation, so Utilities.XsltPath has to end with a
        ' directory separator for the file name to land inside that folder.
        Dim path As String = Utilities.XsltPath & "cfdv40.xslt"
        ' A missing stylesheet raises a generic Exception naming the full path, before any compile
        ' or transform is attempted.
        If Not System.IO.File.Exists(path) Then Throw New Exception("Archivo " & path & " no encontrado.")
        Dim myXslTrans As New XslCompiledTransform
        myXslTrans.Load(path)
        Using writer As New StringWriter()
            Using reader As New StringReader(xml)
                ' The XML string is loaded into a read-only XPathDocument. No XsltArgumentList is
                ' passed, so the stylesheet runs without external parameters, and its output is
                ' collected in the StringWriter.
                myXslTrans.Transform(New XPathDocument(reader), Nothing, writer)
            End Using
            Return writer.ToString()
        End Using
    End Function

    ''' <summary>
    ''' Serializes the object to an indented XML string. Before writing, it registers namespace
    ''' prefixes and rebuilds schemaLocation from the complements in Complemento and in each
    ''' concepto's ComplementoConcepto, so the output declares only what those members use. When a
    ''' TimbreFiscalDigital is present, the result is re-parsed to move the tfd declaration. The
    ''' object itself changes, because schemaLocation is a serialized property.
    ''' </summary>
    Public Function GetXml() As String
        ' The cfdi and xsi prefixes are registered on every call, so the root is written as
        ' cfdi:Comprobante and the attribute as xsi:schemaLocation.
        Dim xmlnamespaces As New Serialization.XmlSerializerNamespaces()
        With xmlnamespaces
            .Add("cfdi", "http://www.sat.gob.mx/cfd/4")
            .Add("xsi", "http://www.w3.org/2001/XMLSchema-instance")
        End With
        ' Resetting to the base namespace and XSD pair first stops repeated calls from piling up
        ' entries. Calling GetXml twice on an object with Nomina yields the base pair plus one
        ' nomina12 pair each time, not two.
        Me.schemaLocation = "http://www.sat.gob.mx/cfd/4 http://www.sat.gob.mx/sitio_internet/cfd/4/cfdv40.xsd"
        ' Each complement block below registers a prefix and appends one namespace-then-XSD pair
        ' separated by a space, the layout xsi:schemaLocation expects. The pairs appear in the
        ' order of these blocks, not in the order the elements occur in the document.
        If Not Me.Complemento Is Nothing Then
            ' The stamp gets only a prefix, with no schemaLocation pair. Its namespace declaration
            ' is relocated by the post-processing after serialization.
            If Not Me.Complemento.TimbreFiscalDigital Is Nothing Then xmlnamespaces.Add("tfd", "http://www.sat.gob.mx/TimbreFiscalDigital")
            If Not Me.Complemento.Nomina Is Nothing Then
                xmlnamespaces.Add("nomina12", "http://www.sat.gob.mx/nomina12")
                ' With Nomina as the only complement, the attribute ends up as four
                ' space-separated tokens: the cfd/4 namespace, its XSD, the nomina12 namespace and
                ' its XSD.
                Me.schemaLocation = String.Format("{0} {1}", Me.schemaLocation, "http://www.sat.gob.mx/nomina12 http://www.sat.gob.mx/sitio_internet/cfd/nomina/nomina12.xsd")
            End If
            If Not Me.Complemento.ComercioExterior Is Nothing Then
                ' The prefix passed to Add is the one that appears in the output element names,
                ' for example cce11 on the ComercioExterior elements. Changing it changes the
                ' serialized text.
                xmlnamespaces.Add("cce11", "http://www.sat.gob.mx/ComercioExterior11")
                Me.schemaLocation = String.Format("{0} {1}", Me.schemaLocation, "http://www.sat.gob.mx/ComercioExterior11 http://www.sat.gob.mx/sitio_internet/cfd/ComercioExterior11/ComercioExterior11.xsd")
            End If
            ' Only presence is tested here, not whether the Pago list has entries. Removing empty
            ' lists and empty complements is left to LimpiarListas, so running it first keeps
            ' empty complements from getting a prefix.
            If Not Me.Complemento.Pagos Is Nothing Then
                xmlnamespaces.Add("pago20", "http://www.sat.gob.mx/Pagos20")
                Me.schemaLocation = String.Format("{0} {1}", Me.schemaLocation, "http://www.sat.gob.mx/Pagos20 http://www.sat.gob.mx/sitio_internet/cfd/Pagos/Pagos20.xsd")
            End If
            If Not Me.Complemento.Aerolineas Is Nothing Then
                xmlnamespaces.Add("aerolineas", "http://www.sat.gob.mx/aerolineas")
                Me.schemaLocation = String.Format("{0} {1}", Me.schemaLocation, "http://www.sat.gob.mx/aerolineas http://www.sat.gob.mx/sitio_internet/cfd/aerolineas/aerolineas.xsd")
            End If
            If Not Me.Complemento.CertificadoDestruccion Is Nothing Then
                xmlnamespaces.Add("destruccion", "http://www.sat.gob.mx/certificadodestruccion")
                Me.schemaLocation = String.Format("{0} {1}", Me.schemaLocation, "http://www.sat.gob.mx/certificadodestruccion http://www.sat.gob.mx/sitio_internet/cfd/certificadodestruccion/certificadodedestruccion.xsd")
            End If
            If Not Me.Complemento.ImpuestosLocales Is Nothing Then
                xmlnamespaces.Add("implocal", "http://www.sat.gob.mx/implocal")
                Me.schemaLocation = String.Format("{0} {1}", Me.schemaLocation, "http://www.sat.gob.mx/implocal http://www.sat.gob.mx/sitio_internet/cfd/implocal/implocal.xsd")
            End If
            If Not Me.Complemento.INE Is Nothing Then
                xmlnamespaces.Add("ine", "http://www.sat.gob.mx/ine")
                Me.schemaLocation = String.Format("{0} {1}", Me.schemaLocation, "http://www.sat.gob.mx/ine http://www.sat.gob.mx/sitio_internet/cfd/ine/ine11.xsd")
            End If

            If Not Me.Complemento.Divisas Is Nothing Then
                xmlnamespaces.Add("divisas", "http://www.sat.gob.mx/divisas")
                Me.schemaLocation = String.Format("{0} {1}", Me.schemaLocation, "http://www.sat.gob.mx/divisas http://www.sat.gob.mx/sitio_internet/cfd/divisas/Divisas.xsd")
            End If

            If Not Me.Complemento.LeyendasFiscales Is Nothing Then
                xmlnamespaces.Add("leyendasFisc", "http://www.sat.gob.mx/leyendasFiscales")
                Me.schemaLocation = String.Format("{0} {1}", Me.schemaLocation, "http://www.sat.gob.mx/leyendasFiscales http://www.sat.gob.mx/sitio_internet/cfd/leyendasFiscales/leyendasFisc.xsd")
            End If

            If Not Me.Complemento.Donatarias Is Nothing Then
                xmlnamespaces.Add("donat", "http://www.sat.gob.mx/donat")
                Me.schemaLocation = String.Format("{0} {1}", Me.schemaLocation, "http://www.sat.gob.mx/donat http://www.sat.gob.mx/sitio_internet/cfd/donat/donat11.xsd")
            End If

            If Not Me.Complemento.PagoEnEspecie Is Nothing Then
                xmlnamespaces.Add("pagoenespecie", "http://www.sat.gob.mx/pagoenespecie")
                Me.schemaLocation = String.Format("{0} {1}", Me.schemaLocation, "http://www.sat.gob.mx/pagoenespecie http://www.sat.gob.mx/sitio_internet/cfd/pagoenespecie/pagoenespecie.xsd")
            End If

            If Not Me.Complemento.TuristaPasajeroExtranjero Is Nothing Then
                xmlnamespaces.Add("tpe", "http://www.sat.gob.mx/TuristaPasajeroExtranjero")
                Me.schemaLocation = String.Format("{0} {1}", Me.schemaLocation, "http://www.sat.gob.mx/TuristaPasajeroExtranjero http://www.sat.gob.mx/sitio_internet/cfd/TuristaPasajeroExtranjero/TuristaPasajeroExtranjero.xsd")
            End If

            If Not Me.Complemento.ObrasArteAntiguedades Is Nothing Then
                xmlnamespaces.Add("obrasarte", "http://www.sat.gob.mx/arteantiguedades")
                Me.schemaLocation = String.Format("{0} {1}", Me.schemaLocation, "http://www.sat.gob.mx/arteantiguedades http://www.sat.gob.mx/sitio_internet/cfd/arteantiguedades/obrasarteantiguedades.xsd")
            End If

            If Not Me.Complemento.ValesDeDespensa Is Nothing Then
                xmlnamespaces.Add("valesdedespensa", "http://www.sat.gob.mx/valesdedespensa")
                Me.schemaLocation = String.Format("{0} {1}", Me.schemaLocation, "http://www.sat.gob.mx/valesdedespensa http://www.sat.gob.mx/sitio_internet/cfd/valesdedespensa/valesdedespensa.xsd")
            End If

            If Not Me.Complemento.VehiculoUsado Is Nothing Then
                xmlnamespaces.Add("vehiculousado", "http://www.sat.gob.mx/vehiculousado")
                Me.schemaLocation = String.Format("{0} {1}", Me.schemaLocation, "http://www.sat.gob.mx/vehiculousado http://www.sat.gob.mx/sitio_internet/cfd/vehiculousado/vehiculousado.xsd")
            End If

            If Not Me.Complemento.parcialesconstruccion Is Nothing Then
                xmlnamespaces.Add("servicioparcial", "http://www.sat.gob.mx/servicioparcialconstruccion")
                Me.schemaLocation = String.Format("{0} {1}", Me.schemaLocation, "http://www.sat.gob.mx/servicioparcialconstruccion http://www.sat.gob.mx/sitio_internet/cfd/servicioparcialconstruccion/servicioparcialconstruccion.xsd")
            End If

            If Not Me.Complemento.EstadoDeCuentaCombustible12 Is Nothing Then
                xmlnamespaces.Add("ecc12", "http://www.sat.gob.mx/EstadoDeCuentaCombustible12")
                Me.schemaLocation = String.Format("{0} {1}", Me.schemaLocation, "http://www.sat.gob.mx/EstadoDeCuentaCombustible12 http://www.sat.gob.mx/sitio_internet/cfd/EstadoDeCuentaCombustible/ecc12.xsd ")
            End If

            If Not Me.Complemento.ConsumoDeCombustibles11 Is Nothing Then
                xmlnamespaces.Add("ConsumoDeCombustibles11", "http://www.sat.gob.mx/ConsumoDeCombustibles11")
                Me.schemaLocation = String.Format("{0} {1}", Me.schemaLocation, "http://www.sat.gob.mx/ConsumoDeCombustibles11 http://www.sat.gob.mx/sitio_internet/cfd/ConsumoDeCombustibles/consumodeCombustibles11.xsd")
            End If

            If Not Me.Complemento.NotariosPublicos Is Nothing Then
                xmlnamespaces.Add("notariospublicos", "http://www.sat.gob.mx/notariospublicos")
                Me.schemaLocation = String.Format("{0} {1}", Me.schemaLocation, "http://www.sat.gob.mx/notariospublicos http://www.sat.gob.mx/sitio_internet/cfd/notariospublicos/notariospublicos.xsd")
            End If

            If Not Me.Complemento.PFintegranteCoordinado Is Nothing Then
                xmlnamespaces.Add("pfic", "http://www.sat.gob.mx/pfic")
                Me.schemaLocation = String.Format("{0} {1}", Me.schemaLocation, "http://www.sat.gob.mx/pfic http://www.sat.gob.mx/sitio_internet/cfd/pfic/pfic.xsd")
            End If

            If Not Me.Complemento.RenovacionYSustitucionVehiculos Is Nothing Then
                ' The prefix and the namespace are linked only by this Add call, so the decreto
                ' prefix serves the renovacionysustitucionvehiculos namespace.
                xmlnamespaces.Add("decreto", "http://www.sat.gob.mx/renovacionysustitucionvehiculos")
                Me.schemaLocation = String.Format("{0} {1}", Me.schemaLocation, "http://www.sat.gob.mx/renovacionysustitucionvehiculos http://www.sat.gob.mx/sitio_internet/cfd/renovacionysustitucionvehiculos/renovacionysustitucionvehiculos.xsd")
            End If
            If Not Me.Complemento.Detallista Is Nothing Then
                xmlnamespaces.Add("detallista", "http://www.sat.gob.mx/detallista")
                Me.schemaLocation = String.Format("{0} {1}", Me.schemaLocation, "http://www.sat.gob.mx/detallista http://www.sat.gob.mx/sitio_internet/cfd/detallista/detallista.xsd")
            End If

            If Not Me.Complemento.GastosHidrocarburos Is Nothing Then
                xmlnamespaces.Add("gceh", "http://www.sat.gob.mx/GastosHidrocarburos10")
                Me.schemaLocation = String.Format("{0} {1}", Me.schemaLocation, "http://www.sat.gob.mx/GastosHidrocarburos10 http://www.sat.gob.mx/sitio_internet/cfd/GastosHidrocarburos10/GastosHidrocarburos10.xsd")
            End If

            If Not Me.Complemento.IngresosHidrocarburos Is Nothing Then
                xmlnamespaces.Add("ieeh", "http://www.sat.gob.mx/IngresosHidrocarburos10")
                Me.schemaLocation = String.Format("{0} {1}", Me.schemaLocation, "http://www.sat.gob.mx/IngresosHidrocarburos10 http://www.sat.gob.mx/sitio_internet/cfd/IngresosHidrocarburos10/IngresosHidrocarburos.xsd")
            End If

            ' CartaPorte20 is the last document-level complement checked. When several complements
            ' are present, its pair comes after all the others and before the concepto-level pairs
            ' added below.
            If Not Me.Complemento.CartaPorte20 Is Nothing Then
                xmlnamespaces.Add("cartaporte20", "http://www.sat.gob.mx/CartaPorte20")
                Me.schemaLocation = String.Format("{0} {1}", Me.schemaLocation, "http://www.sat.gob.mx/CartaPorte20 http://www.sat.gob.mx/sitio_internet/cfd/CartaPorte/CartaPorte20.xsd")
            End If

        End If
        ' The concepto-level complements are gathered into two flags over the whole list. Each of
        ' their prefixes and schemaLocation pairs is then added once, after the scan, however many
        ' conceptos carry them.
        Dim instEducativas, vehiculos As Boolean

        instEducativas = False
        vehiculos = False

        Dim i As Integer

        If Not Me.Conceptos Is Nothing Then
            For i = 0 To Me.Conceptos.Count - 1
                ' Nothing entries in Conceptos, and conceptos without ComplementoConcepto, are
                ' skipped rather than raising an error.
                If Not Me.Conceptos(i) Is Nothing Then
                    If Not Me.Conceptos(i).ComplementoConcepto Is Nothing Then
                        If Not Me.Conceptos(i).ComplementoConcepto.instEducativas Is Nothing Then instEducativas = True
                        If Not Me.Conceptos(i).ComplementoConcepto.VentaVehiculos Is Nothing Then vehiculos = True
                    End If
                End If
            Next
        End If

        ' These pairs follow all document-level complements. For example, one concepto with
        ' instEducativas and another with VentaVehiculos append iedu and then ventavehiculos, each
        ' exactly once, at the end of schemaLocation.
        If instEducativas Then
            xmlnamespaces.Add("iedu", "http://www.sat.gob.mx/iedu")
            Me.schemaLocation = String.Format("{0} {1}", Me.schemaLocation, "http://www.sat.gob.mx/iedu http://www.sat.gob.mx/sitio_internet/cfd/iedu/iedu.xsd")
        End If

        If vehiculos Then
            xmlnamespaces.Add("ventavehiculos", "http://www.sat.gob.mx/ventavehiculos")
            Me.schemaLocation = String.Format("{0} {1}", Me.schemaLocation, "http://www.sat.gob.mx/ventavehiculos http://www.sat.gob.mx/sitio_internet/cfd/ventavehiculos/ventavehiculos11.xsd")
        End If

        ' Tab indentation and CRLF line breaks shape the text layout. NewLineHandling.Replace also
        ' makes the writer normalize line breaks inside text content to the configured CRLF.
        Dim settings As XmlWriterSettings = New XmlWriterSettings()
        With settings
            .Indent = True
            .IndentChars = vbTab
            .NewLineChars = vbCrLf
            .NewLineHandling = NewLineHandling.Replace
        End With

        Dim result = ""
        ' The XmlWriter writes through a UTF-8 StreamWriter into a MemoryStream. The stream is
        ' then rewound and read back with a StreamReader to produce the string that is returned.
        Using writer As New MemoryStream
            Using sw As StreamWriter = New StreamWriter(writer, System.Text.Encoding.UTF8)
                Using xmlWriter As XmlWriter = XmlWriter.Create(sw, settings)
                    ' A new XmlSerializer is built on each call. The namespace set assembled above
                    ' is passed in so the chosen prefixes replace generated ones.
                    Dim xmlSerializer As New XmlSerializer(GetType(Comprobante40))
                    xmlSerializer.Serialize(xmlWriter, Me, xmlnamespaces)
                    ' Writing leaves the stream position at the end of the data. Without
                    ' rewinding, ReadToEnd would start there and return an empty string.
                    writer.Position = 0
                    Using sr As StreamReader = New StreamReader(writer, System.Text.Encoding.UTF8)
                        result = sr.ReadToEnd
                    End Using

                End Using
            End Using
        End Using

        ' Only stamped documents go through this post-processing; otherwise the XmlWriter output
        ' is returned unchanged.
        If Not Me.Complemento Is Nothing Then
            If Not Me.Complemento.TimbreFiscalDigital Is Nothing Then
                Using xmlResult As New Chilkat.Xml()
                    xmlResult.LoadXml(result)

                    ' XmlSerializer declares every registered prefix on the root element. The tfd
                    ' declaration is removed from Comprobante here and re-added on the stamp
                    ' element below, so it becomes a local declaration there.
                    If xmlResult.HasAttribute("xmlns:tfd") Then xmlResult.RemoveAttribute("xmlns:tfd")

                    ' The lookup goes by qualified tag names, so it depends on the cfdi and tfd
                    ' prefixes registered above. Renaming either prefix without changing these
                    ' strings breaks the search.
                    Dim tfd As Chilkat.Xml = xmlResult.FindChild("cfdi:Complemento").FindChild("tfd:TimbreFiscalDigital")
                    tfd.AddOrUpdateAttribute("xmlns:tfd", "http://www.sat.gob.mx/TimbreFiscalDigital")

                    ' The returned text is now Chilkat's rendering of the edited tree, not the
                    ' XmlWriter output.
                    result = xmlResult.GetXml
                End Using
            End If
        End If

        Return result
    End Function

    ''' <summary>
    ''' Replaces empty lists with Nothing throughout the object, and clears Complemento when it
    ''' holds none of the complements counted here. For wrappers whose only content is one list,
    ''' such as deducciones, percepciones, incapacidades, otros pagos or otros cargos, an empty list
    ''' also clears the wrapper. Lists already Nothing are left alone, and non-empty lists are
    ''' walked so their nested lists get the same treatment. LoadFromXml calls it; being public,
    ''' callers can also run it on objects they build in code before GetXml.
    ''' </summary>
    Public Sub LimpiarListas()
        ' Counts the complements found. Only whether it is still zero at the end matters, so one
        ' complement adding several does not change the outcome.
        Dim numComplemntes As Integer = 0

        If Not Me.Conceptos Is Nothing Then
            If Me.Conceptos.Count > 0 Then
                For Each oConcepto As Concepto In Me.Conceptos
                    If Not oConcepto.Impuestos Is Nothing Then
                        ' The nested single-line If reads Count only when the list exists. An
                        ' empty list becomes Nothing; a non-empty one is kept as is.
                        If Not oConcepto.Impuestos.Retenciones Is Nothing Then If oConcepto.Impuestos.Retenciones.Count = 0 Then oConcepto.Impuestos.Retenciones = Nothing
                        If Not oConcepto.Impuestos.Traslados Is Nothing Then If oConcepto.Impuestos.Traslados.Count = 0 Then oConcepto.Impuestos.Traslados = Nothing
                    End If
                    If Not oConcepto.InformacionAduanera Is Nothing Then If oConcepto.InformacionAduanera.Count = 0 Then oConcepto.InformacionAduanera = Nothing
                    ' An empty Partes list is dropped. Otherwise each parte's own customs list is
                    ' checked the same way.
                    If Not oConcepto.Partes Is Nothing Then
                        If oConcepto.Partes.Count = 0 Then
                            oConcepto.Partes = Nothing
                        Else
                            For Each oParte As Parte In oConcepto.Partes
                                If Not oParte.InformacionAduanera Is Nothing Then If oParte.InformacionAduanera.Count = 0 Then oParte.InformacionAduanera = Nothing
                            Next
                        End If
                    End If

                    ' The VentaVehiculos lists are cleaned first, but VentaVehiculos itself is
                    ' never cleared, so it still counts as present in the removal test below.
                    If Not oConcepto.ComplementoConcepto Is Nothing Then
                        If Not oConcepto.ComplementoConcepto.VentaVehiculos Is Nothing Then
                            If Not oConcepto.ComplementoConcepto.VentaVehiculos.InformacionAduanera Is Nothing Then If oConcepto.ComplementoConcepto.VentaVehiculos.InformacionAduanera.Count = 0 Then oConcepto.ComplementoConcepto.VentaVehiculos.InformacionAduanera = Nothing
                            If Not oConcepto.ComplementoConcepto.VentaVehiculos.Partes Is Nothing Then
                                If oConcepto.ComplementoConcepto.VentaVehiculos.Partes.Count = 0 Then
                                    oConcepto.ComplementoConcepto.VentaVehiculos.Partes = Nothing
                                Else
                                    For Each oParte As VentaVehiculosParte In oConcepto.ComplementoConcepto.VentaVehiculos.Partes
                                        If Not oParte.InformacionAduanera Is Nothing Then If oParte.InformacionAduanera.Count = 0 Then oParte.InformacionAduanera = Nothing
                                    Next
                                End If
                            End If
                        End If

                        ' ComplementoConcepto is removed when neither of the two checked members
                        ' is present. GetXml's scan of conceptos then never finds an empty
                        ' ComplementoConcepto.
                        If oConcepto.ComplementoConcepto.instEducativas Is Nothing AndAlso oConcepto.ComplementoConcepto.VentaVehiculos Is Nothing Then
                            oConcepto.ComplementoConcepto = Nothing
                        End If
                    End If
                Next
            End If
        End If

        ' An empty list of groups becomes Nothing. In a non-empty list, each group's inner list is
        ' cleared when empty, but the group itself is kept even then.
        If Not Me.CfdiRelacionados Is Nothing Then
            If Me.CfdiRelacionados.Count = 0 Then
                Me.CfdiRelacionados = Nothing
            Else
                For Each oCfdiRelacionados As CfdiRelacionados In Me.CfdiRelacionados
                    If Not oCfdiRelacionados.CfdiRelacionado Is Nothing Then
                        If oCfdiRelacionados.CfdiRelacionado.Count = 0 Then
                            oCfdiRelacionados.CfdiRelacionado = Nothing
                        End If
                    End If
                Next
            End If
        End If

        ' Impuestos itself stays in place even if both of its lists end up Nothing.
        If Not Me.Impuestos Is Nothing Then
            If Not Me.Impuestos.Retenciones Is Nothing Then If Me.Impuestos.Retenciones.Count = 0 Then Me.Impuestos.Retenciones = Nothing
            If Not Me.Impuestos.Traslados Is Nothing Then If Me.Impuestos.Traslados.Count = 0 Then Me.Impuestos.Traslados = Nothing
        End If

        If Not Me.Complemento Is Nothing Then

            ' An empty Nomina list becomes Nothing without counting. Every entry of a non-empty
            ' list adds one to the counter.
            If Not Me.Complemento.Nomina Is Nothing Then
                If Not Me.Complemento.Nomina Is Nothing Then
                    If Me.Complemento.Nomina.Count = 0 Then
                        Me.Complemento.Nomina = Nothing
                    Else
                        For Each nomina In Me.Complemento.Nomina
                            numComplemntes += 1

                            ' When the deducciones list is empty, both the list and its wrapper
                            ' are cleared. A wrapper whose list is already Nothing is left as it
                            ' is.
                            If Not nomina.DeduccionesNomina1_2 Is Nothing Then
                                If Not nomina.DeduccionesNomina1_2.ListaDeducciones Is Nothing Then
                                    If nomina.DeduccionesNomina1_2.ListaDeducciones.Count = 0 Then
                                        nomina.DeduccionesNomina1_2.ListaDeducciones = Nothing
                                        nomina.DeduccionesNomina1_2 = Nothing
                                    End If
                                End If
                            End If

                            ' Percepciones follow the same rule. When entries remain, each
                            ' percepcion's HorasExtra list is cleared if empty.
                            If Not nomina.PercepcionesNomina1_2 Is Nothing Then
                                If Not nomina.PercepcionesNomina1_2.ListaPercepciones Is Nothing Then
                                    If nomina.PercepcionesNomina1_2.ListaPercepciones.Count = 0 Then
                                        nomina.PercepcionesNomina1_2.ListaPercepciones = Nothing
                                        nomina.PercepcionesNomina1_2 = Nothing
                                    Else
                                        For Each percep In nomina.PercepcionesNomina1_2.ListaPercepciones
                                            If Not percep.HorasExtra Is Nothing Then
                                                If percep.HorasExtra.Count = 0 Then
                                                    percep.HorasExtra = Nothing
                                                End If
                                            End If
                                        Next
                                    End If
                                End If
                            End If

                            ' Incapacidades and, below, otros pagos use the same list-then-wrapper
                            ' clearing as deducciones.
                            If Not nomina.IncapacidadesNomina1_2 Is Nothing Then
                                If Not nomina.IncapacidadesNomina1_2.ListaIncapacidades Is Nothing Then
                                    If nomina.IncapacidadesNomina1_2.ListaIncapacidades.Count = 0 Then
                                        nomina.IncapacidadesNomina1_2.ListaIncapacidades = Nothing
                                        nomina.IncapacidadesNomina1_2 = Nothing
                                    End If
                                End If
                            End If

                            If Not nomina.OtrosPagos Is Nothing Then
                                If Not nomina.OtrosPagos.ListaOtroPago Is Nothing Then
                                    If nomina.OtrosPagos.ListaOtroPago.Count = 0 Then
                                        nomina.OtrosPagos.ListaOtroPago = Nothing
                                        nomina.OtrosPagos = Nothing
                                    End If
                                End If
                            End If

                        Next
                    End If
                End If
            End If

            ' An empty Pago list clears both the list and Pagos and adds nothing to the counter. A
            ' non-empty list counts once, whatever the number of payments. A Pagos whose Pago list
            ' is already Nothing is kept but not counted, so if nothing else counts, the whole
            ' Complemento, this Pagos included, is cleared at the end.
            If Not Me.Complemento.Pagos Is Nothing Then
                If Not Me.Complemento.Pagos.Pago Is Nothing Then
                    If Me.Complemento.Pagos.Pago.Count = 0 Then
                        Me.Complemento.Pagos.Pago = Nothing
                        Me.Complemento.Pagos = Nothing
                    Else
                        numComplemntes += 1
                        For Each pago In Me.Complemento.Pagos.Pago
                            ' Each payment's related documents are cleaned two levels deep: the
                            ' list when empty, otherwise the RetencionesDR and TrasladosDR lists
                            ' of each entry's ImpuestosDR.
                            If Not pago.DoctoRelacionado Is Nothing Then
                                If pago.DoctoRelacionado.Count = 0 Then
                                    pago.DoctoRelacionado = Nothing
                                Else
                                    For Each doctoRel In pago.DoctoRelacionado
                                        If Not doctoRel.ImpuestosDR Is Nothing Then
                                            If Not doctoRel.ImpuestosDR.RetencionesDR Is Nothing Then If doctoRel.ImpuestosDR.RetencionesDR.Count = 0 Then doctoRel.ImpuestosDR.RetencionesDR = Nothing
                                            If Not doctoRel.ImpuestosDR.TrasladosDR Is Nothing Then If doctoRel.ImpuestosDR.TrasladosDR.Count = 0 Then doctoRel.ImpuestosDR.TrasladosDR = Nothing
                                        End If
                                    Next
                                End If
                            End If

                            ' ImpuestosP is handled like DoctoRelacionado: the list is cleared
                            ' when empty, otherwise each entry's RetencionesP and TrasladosP lists
                            ' are checked.
                            If Not pago.ImpuestosP Is Nothing Then
                                If pago.ImpuestosP.Count = 0 Then
                                    pago.ImpuestosP = Nothing
                                Else
                                    For Each impuestoP In pago.ImpuestosP
                                        If Not impuestoP.RetencionesP Is Nothing Then If impuestoP.RetencionesP.Count = 0 Then impuestoP.RetencionesP = Nothing
                                        If Not impuestoP.TrasladosP Is Nothing Then If impuestoP.TrasladosP.Count = 0 Then impuestoP.TrasladosP = Nothing
                                    Next
                                End If
                            End If

                        Next
                    End If
                End If
            End If

            ' ComercioExterior counts as soon as it exists, whatever its lists hold. Its
            ' propietario, destinatario and mercancia lists are then cleaned, and destinatario
            ' domicilios and mercancia descriptions are checked inside each entry.
            If Not Me.Complemento.ComercioExterior Is Nothing Then
                numComplemntes += 1
                If Not Me.Complemento.ComercioExterior.Propietario Is Nothing Then If Me.Complemento.ComercioExterior.Propietario.Count = 0 Then Me.Complemento.ComercioExterior.Propietario = Nothing

                If Not Me.Complemento.ComercioExterior.Destinatario Is Nothing Then
                    If Me.Complemento.ComercioExterior.Destinatario.Count = 0 Then
                        Me.Complemento.ComercioExterior.Destinatario = Nothing
                    Else
                        For Each destinatario In Me.Complemento.ComercioExterior.Destinatario
                            If Not destinatario.Domicilio Is Nothing Then If destinatario.Domicilio.Count = 0 Then destinatario.Domicilio = Nothing
                        Next
                    End If
                End If

                If Not Me.Complemento.ComercioExterior.Mercancias Is Nothing Then
                    If Me.Complemento.ComercioExterior.Mercancias.Count = 0 Then
                        Me.Complemento.ComercioExterior.Mercancias = Nothing
                    Else
                        For Each mercancia In Me.Complemento.ComercioExterior.Mercancias
                            If Not mercancia.DescripcionesEspecificas Is Nothing Then If mercancia.DescripcionesEspecificas.Count = 0 Then mercancia.DescripcionesEspecificas = Nothing
                        Next
                    End If
                End If

            End If

            ' When the cargos list is empty, the OtrosCargos wrapper is cleared along with it.
            ' Aerolineas itself always stays and counts.
            If Not Me.Complemento.Aerolineas Is Nothing Then
                numComplemntes += 1

                If Not Me.Complemento.Aerolineas.OtrosCargos Is Nothing Then
                    If Not Me.Complemento.Aerolineas.OtrosCargos.ListaCargos Is Nothing Then
                        If Me.Complemento.Aerolineas.OtrosCargos.ListaCargos.Count = 0 Then
                            Me.Complemento.Aerolineas.OtrosCargos.ListaCargos = Nothing
                            Me.Complemento.Aerolineas.OtrosCargos = Nothing
                        End If
                    End If
                End If
            End If

            ' Complements with no lists to clean, such as CertificadoDestruccion and the
            ' single-counter blocks that follow, only add to the counter.
            If Not Me.Complemento.CertificadoDestruccion Is Nothing Then
                numComplemntes += 1
            End If

            ' The local retention and transfer lists are checked independently, and
            ' ImpuestosLocales stays even if both become Nothing.
            If Not Me.Complemento.ImpuestosLocales Is Nothing Then
                numComplemntes += 1
                If Not Me.Complemento.ImpuestosLocales.RetencionesLocales Is Nothing Then If Me.Complemento.ImpuestosLocales.RetencionesLocales.Count = 0 Then Me.Complemento.ImpuestosLocales.RetencionesLocales = Nothing
                If Not Me.Complemento.ImpuestosLocales.TrasladosLocales Is Nothing Then If Me.Complemento.ImpuestosLocales.TrasladosLocales.Count = 0 Then Me.Complemento.ImpuestosLocales.TrasladosLocales = Nothing
            End If

            ' Each Entidad carries a Contabilidad list that is cleared when empty. An empty
            ' Entidad list is cleared as a whole.
            If Not Me.Complemento.INE Is Nothing Then
                numComplemntes += 1

                If Not Me.Complemento.INE.Entidad Is Nothing Then
                    If Me.Complemento.INE.Entidad.Count = 0 Then
                        Me.Complemento.INE.Entidad = Nothing
                    Else
                        For Each oEntidad In Me.Complemento.INE.Entidad
                            If Not oEntidad.Contabilidad Is Nothing Then If oEntidad.Contabilidad.Count = 0 Then oEntidad.Contabilidad = Nothing
                        Next
                    End If
                End If
            End If

            If Not Me.Complemento.Divisas Is Nothing Then
                numComplemntes += 1
            End If

            ' LeyendasFiscales counts whether or not its Leyendas list survives the check.
            If Not Me.Complemento.LeyendasFiscales Is Nothing Then
                numComplemntes += 1

                If Not Me.Complemento.LeyendasFiscales.Leyendas Is Nothing Then If Me.Complemento.LeyendasFiscales.Leyendas.Count = 0 Then Me.Complemento.LeyendasFiscales.Leyendas = Nothing
            End If

            If Not Me.Complemento.Donatarias Is Nothing Then
                numComplemntes += 1
            End If

            If Not Me.Complemento.PagoEnEspecie Is Nothing Then
                numComplemntes += 1
            End If
            If Not Me.Complemento.TuristaPasajeroExtranjero Is Nothing Then
                numComplemntes += 1
            End If
            If Not Me.Complemento.ObrasArteAntiguedades Is Nothing Then
                numComplemntes += 1
            End If

            ' ValesDeDespensa counts whether or not its Conceptos list survives the check.
            If Not Me.Complemento.ValesDeDespensa Is Nothing Then
                numComplemntes += 1
                If Not Me.Complemento.ValesDeDespensa.Conceptos Is Nothing Then If Me.Complemento.ValesDeDespensa.Conceptos.Count = 0 Then Me.Complemento.ValesDeDespensa.Conceptos = Nothing
            End If

            ' VehiculoUsado counts whether or not its customs list survives the check.
            If Not Me.Complemento.VehiculoUsado Is Nothing Then
                numComplemntes += 1
                If Not Me.Complemento.VehiculoUsado.InformacionAduanera Is Nothing Then If Me.Complemento.VehiculoUsado.InformacionAduanera.Count = 0 Then Me.Complemento.VehiculoUsado.InformacionAduanera = Nothing

            End If
            If Not Me.Complemento.parcialesconstruccion Is Nothing Then
                numComplemntes += 1
            End If

            ' The statement's conceptos list becomes Nothing when empty. Otherwise each concepto's
            ' Traslados list is checked.
            If Not Me.Complemento.EstadoDeCuentaCombustible12 Is Nothing Then
                numComplemntes += 1
                If Not Me.Complemento.EstadoDeCuentaCombustible12.Conceptos Is Nothing Then
                    If Me.Complemento.EstadoDeCuentaCombustible12.Conceptos.Count = 0 Then
                        Me.Complemento.EstadoDeCuentaCombustible12.Conceptos = Nothing
                    Else
                        For Each conceptoEcc In Me.Complemento.EstadoDeCuentaCombustible12.Conceptos
                            If Not conceptoEcc.Traslados Is Nothing Then If conceptoEcc.Traslados.Count = 0 Then conceptoEcc.Traslados = Nothing
                        Next
                    End If
                End If

            End If

            ' The consumption conceptos follow the same pattern, with each concepto's Determinados
            ' list checked.
            If Not Me.Complemento.ConsumoDeCombustibles11 Is Nothing Then
                numComplemntes += 1
                If Not Me.Complemento.ConsumoDeCombustibles11.Conceptos Is Nothing Then
                    If Me.Complemento.ConsumoDeCombustibles11.Conceptos.Count = 0 Then
                        Me.Complemento.ConsumoDeCombustibles11.Conceptos = Nothing
                    Else
                        For Each conceptoCons In Me.Complemento.ConsumoDeCombustibles11.Conceptos
                            If Not conceptoCons.Determinados Is Nothing Then If conceptoCons.Determinados.Count = 0 Then conceptoCons.Determinados = Nothing
                        Next
                    End If
                End If
            End If

            ' DescInmuebles is cleared together with its empty DescripcionDeInmuebles list, and
            ' DatosEnajenantesCopSC with its empty ListaEnajenantes. DatosEnajenante itself is
            ' kept.
            If Not Me.Complemento.NotariosPublicos Is Nothing Then
                numComplemntes += 1
                If Not Me.Complemento.NotariosPublicos.DescInmuebles Is Nothing Then
                    If Not Me.Complemento.NotariosPublicos.DescInmuebles.DescripcionDeInmuebles Is Nothing Then
                        If Me.Complemento.NotariosPublicos.DescInmuebles.DescripcionDeInmuebles.Count = 0 Then
                            Me.Complemento.NotariosPublicos.DescInmuebles.DescripcionDeInmuebles = Nothing
                            Me.Complemento.NotariosPublicos.DescInmuebles = Nothing
                        End If
                    End If
                End If

                If Not Me.Complemento.NotariosPublicos.DatosEnajenante Is Nothing Then
                    If Not Me.Complemento.NotariosPublicos.DatosEnajenante.DatosEnajenantesCopSC Is Nothing Then
                        If Not Me.Complemento.NotariosPublicos.DatosEnajenante.DatosEnajenantesCopSC.ListaEnajenantes Is Nothing Then
                            If Me.Complemento.NotariosPublicos.DatosEnajenante.DatosEnajenantesCopSC.ListaEnajenantes.Count = 0 Then
                                Me.Complemento.NotariosPublicos.DatosEnajenante.DatosEnajenantesCopSC.ListaEnajenantes = Nothing
                                Me.Complemento.NotariosPublicos.DatosEnajenante.DatosEnajenantesCopSC = Nothing
                            End If
                        End If
                    End If
                End If

                ' On the acquirer side, an empty inner list clears three levels at once: the list,
                ' DatosAdquirientesCopSC and DatosAdquiriente.
                If Not Me.Complemento.NotariosPublicos.DatosAdquiriente Is Nothing Then
                    If Not Me.Complemento.NotariosPublicos.DatosAdquiriente.DatosAdquirientesCopSC Is Nothing Then
                        If Not Me.Complemento.NotariosPublicos.DatosAdquiriente.DatosAdquirientesCopSC Is Nothing Then
                            If Me.Complemento.NotariosPublicos.DatosAdquiriente.DatosAdquirientesCopSC.DatosAdquirienteCopSC.Count = 0 Then
                                Me.Complemento.NotariosPublicos.DatosAdquiriente.DatosAdquirientesCopSC.DatosAdquirienteCopSC = Nothing
                                Me.Complemento.NotariosPublicos.DatosAdquiriente.DatosAdquirientesCopSC = Nothing
                                Me.Complemento.NotariosPublicos.DatosAdquiriente = Nothing
                            End If
                        End If
                    End If
                End If
            End If

            If Not Me.Complemento.PFintegranteCoordinado Is Nothing Then
                numComplemntes += 1
            End If

            ' Only the VehiculosUsadosEnajenadoPermAlFab list is checked. DecretoRenovVehicular
            ' stays even when that list becomes Nothing.
            If Not Me.Complemento.RenovacionYSustitucionVehiculos Is Nothing Then
                numComplemntes += 1

                If Not Me.Complemento.RenovacionYSustitucionVehiculos.DecretoRenovVehicular Is Nothing Then
                    If Not Me.Complemento.RenovacionYSustitucionVehiculos.DecretoRenovVehicular.VehiculosUsadosEnajenadoPermAlFab Is Nothing Then
                        If Me.Complemento.RenovacionYSustitucionVehiculos.DecretoRenovVehicular.VehiculosUsadosEnajenadoPermAlFab.Count = 0 Then
                            Me.Complemento.RenovacionYSustitucionVehiculos.DecretoRenovVehicular.VehiculosUsadosEnajenadoPermAlFab = Nothing
                        End If
                    End If
                End If
            End If
            ' Detallista has the widest set of optional lists. Each is cleared when empty, and
            ' non-empty specialInstruction, currency and lineItem lists are walked to clear empty
            ' lists inside each entry.
            If Not Me.Complemento.Detallista Is Nothing Then
                numComplemntes += 1

                If Not Me.Complemento.Detallista.specialInstruction Is Nothing Then
                    If Me.Complemento.Detallista.specialInstruction.Count = 0 Then
                        Me.Complemento.Detallista.specialInstruction = Nothing
                    Else
                        For Each item In Me.Complemento.Detallista.specialInstruction
                            If Not item.Text Is Nothing Then If item.Text.Count = 0 Then item.Text = Nothing
                        Next
                    End If
                End If
                If Not Me.Complemento.Detallista.orderIdentification Is Nothing Then
                    If Not Me.Complemento.Detallista.orderIdentification Is Nothing Then
                        If Not Me.Complemento.Detallista.orderIdentification.referenceIdentification Is Nothing Then If Me.Complemento.Detallista.orderIdentification.referenceIdentification.Count = 0 Then Me.Complemento.Detallista.orderIdentification.referenceIdentification = Nothing
                    End If
                End If
                If Not Me.Complemento.Detallista.AdditionalInformation Is Nothing Then If Me.Complemento.Detallista.AdditionalInformation.Count = 0 Then Me.Complemento.Detallista.AdditionalInformation = Nothing
                If Not Me.Complemento.Detallista.DeliveryNote Is Nothing Then If Not Me.Complemento.Detallista.DeliveryNote.referenceIdentification Is Nothing Then If Me.Complemento.Detallista.DeliveryNote.referenceIdentification.Count = 0 Then Me.Complemento.Detallista.DeliveryNote.referenceIdentification = Nothing

                ' The four name-and-address lists are checked independently, and shipTo and
                ' nameAndAddress are kept even if all of them become Nothing.
                If Not Me.Complemento.Detallista.shipTo Is Nothing Then
                    If Not Me.Complemento.Detallista.shipTo.nameAndAddress Is Nothing Then
                        If Not Me.Complemento.Detallista.shipTo.nameAndAddress.city Is Nothing Then If Me.Complemento.Detallista.shipTo.nameAndAddress.city.Count = 0 Then Me.Complemento.Detallista.shipTo.nameAndAddress.city = Nothing
                        If Not Me.Complemento.Detallista.shipTo.nameAndAddress.name Is Nothing Then If Me.Complemento.Detallista.shipTo.nameAndAddress.name.Count = 0 Then Me.Complemento.Detallista.shipTo.nameAndAddress.name = Nothing
                        If Not Me.Complemento.Detallista.shipTo.nameAndAddress.postalCode Is Nothing Then If Me.Complemento.Detallista.shipTo.nameAndAddress.postalCode.Count = 0 Then Me.Complemento.Detallista.shipTo.nameAndAddress.postalCode = Nothing
                        If Not Me.Complemento.Detallista.shipTo.nameAndAddress.streetAddressOne Is Nothing Then If Me.Complemento.Detallista.shipTo.nameAndAddress.streetAddressOne.Count = 0 Then Me.Complemento.Detallista.shipTo.nameAndAddress.streetAddressOne = Nothing
                    End If
                End If

                If Not Me.Complemento.Detallista.Customs Is Nothing Then If Me.Complemento.Detallista.Customs.Count = 0 Then Me.Complemento.Detallista.Customs = Nothing

                If Not Me.Complemento.Detallista.currency Is Nothing Then
                    If Me.Complemento.Detallista.currency.Count = 0 Then
                        Me.Complemento.Detallista.currency = Nothing
                    Else
                        For Each curr In Me.Complemento.Detallista.currency
                            If Not curr.currencyFunction Is Nothing Then If curr.currencyFunction.Count = 0 Then curr.currencyFunction = Nothing
                        Next
                    End If
                End If

                If Not Me.Complemento.Detallista.allowanceCharge Is Nothing Then If Me.Complemento.Detallista.allowanceCharge.Count = 0 Then Me.Complemento.Detallista.allowanceCharge = Nothing

                ' Each line item has six independent lists, each cleared when empty; the line item
                ' itself is always kept.
                If Not Me.Complemento.Detallista.lineItem Is Nothing Then
                    If Me.Complemento.Detallista.lineItem.Count = 0 Then
                        Me.Complemento.Detallista.lineItem = Nothing
                    Else
                        For Each detalleLinea In Me.Complemento.Detallista.lineItem
                            If Not detalleLinea.alternateTradeItemIdentification Is Nothing Then If detalleLinea.alternateTradeItemIdentification.Count = 0 Then detalleLinea.alternateTradeItemIdentification = Nothing
                            If Not detalleLinea.aditionalQuantity Is Nothing Then If detalleLinea.aditionalQuantity.Count = 0 Then detalleLinea.aditionalQuantity = Nothing
                            If Not detalleLinea.Customs Is Nothing Then If detalleLinea.Customs.Count = 0 Then detalleLinea.Customs = Nothing
                            If Not detalleLinea.extendedAttributes Is Nothing Then If detalleLinea.extendedAttributes.Count = 0 Then detalleLinea.extendedAttributes = Nothing
                            If Not detalleLinea.allowanceCharge Is Nothing Then If detalleLinea.allowanceCharge.Count = 0 Then detalleLinea.allowanceCharge = Nothing
                            If Not detalleLinea.tradeItemTaxInformation Is Nothing Then If detalleLinea.tradeItemTaxInformation.Count = 0 Then detalleLinea.tradeItemTaxInformation = Nothing
                        Next
                    End If
                End If

                If Not Me.Complemento.Detallista.TotalAllowanceCharge Is Nothing Then If Me.Complemento.Detallista.TotalAllowanceCharge.Count = 0 Then Me.Complemento.Detallista.TotalAllowanceCharge = Nothing

            End If

            ' IngresosHidrocarburos counts as present, and its DocumentoRelacionado list is
            ' cleared when empty.
            If Not Me.Complemento.IngresosHidrocarburos Is Nothing Then
                numComplemntes += 1

                If Not Me.Complemento.IngresosHidrocarburos.DocumentoRelacionado Is Nothing Then
                    If Me.Complemento.IngresosHidrocarburos.DocumentoRelacionado.Count = 0 Then
                        Me.Complemento.IngresosHidrocarburos.DocumentoRelacionado = Nothing
                    End If
                End If
            End If

            ' A stamped document always counts, so its Complemento survives even when the stamp is
            ' its only content.
            If Not Me.Complemento.TimbreFiscalDigital Is Nothing Then
                numComplemntes += 1
            End If

            ' This is the deepest hierarchy: erogacion, then actividades, subactividades and
            ' tareas on one branch, and centros de costos, yacimientos and pozos on the other.
            ' Each level is cleared when empty; otherwise its entries are walked.
            If Not Me.Complemento.GastosHidrocarburos Is Nothing Then
                numComplemntes += 1

                If Not Me.Complemento.GastosHidrocarburos.Erogacion Is Nothing Then
                    If Me.Complemento.GastosHidrocarburos.Erogacion.Count = 0 Then
                        Me.Complemento.GastosHidrocarburos.Erogacion = Nothing
                    Else
                        For Each erogacion In Me.Complemento.GastosHidrocarburos.Erogacion
                            If Not erogacion.DocumentoRelacionado Is Nothing Then If erogacion.DocumentoRelacionado.Count = 0 Then erogacion.DocumentoRelacionado = Nothing
                            If Not erogacion.Actividades Is Nothing Then
                                If erogacion.Actividades.Count = 0 Then
                                    erogacion.Actividades = Nothing
                                Else
                                    For Each actividad In erogacion.Actividades
                                        If Not actividad.SubActividades Is Nothing Then
                                            If actividad.SubActividades.Count = 0 Then
                                                actividad.SubActividades = Nothing
                                            Else
                                                For Each subactividad In actividad.SubActividades
                                                    If Not subactividad.Tareas Is Nothing Then If subactividad.Tareas.Count = 0 Then subactividad.Tareas = Nothing
                                                Next
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                            If Not erogacion.CentroCostos Is Nothing Then
                                If erogacion.CentroCostos.Count = 0 Then
                                    erogacion.CentroCostos = Nothing
                                Else
                                    For Each cc In erogacion.CentroCostos
                                        If Not cc.Yacimientos Is Nothing Then
                                            If cc.Yacimientos.Count = 0 Then
                                                cc.Yacimientos = Nothing
                                            Else
                                                For Each yacimiento In cc.Yacimientos
                                                    If Not yacimiento.Pozos Is Nothing Then If yacimiento.Pozos.Count = 0 Then yacimiento.Pozos = Nothing
                                                Next
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                        Next
                    End If
                End If
            End If

            ' Ubicaciones, the mercancia lists, the transport-mode lists and FiguraTransporte are
            ' cleaned, but CartaPorte20 counts whatever remains.
            If Not Me.Complemento.CartaPorte20 Is Nothing Then
                numComplemntes += 1

                If Not Me.Complemento.CartaPorte20.Ubicaciones Is Nothing Then If Me.Complemento.CartaPorte20.Ubicaciones.Count = 0 Then Me.Complemento.CartaPorte20.Ubicaciones = Nothing
                If Not Me.Complemento.CartaPorte20.Mercancias Is Nothing Then
                    If Not Me.Complemento.CartaPorte20.Mercancias.Mercancia Is Nothing Then
                        If Me.Complemento.CartaPorte20.Mercancias.Mercancia.Count = 0 Then
                            Me.Complemento.CartaPorte20.Mercancias.Mercancia = Nothing
                        Else
                            For Each mercancia In Me.Complemento.CartaPorte20.Mercancias.Mercancia
                                If Not mercancia.Pedimentos Is Nothing Then If mercancia.Pedimentos.Count = 0 Then mercancia.Pedimentos = Nothing
                                If Not mercancia.GuiasIdentificacion Is Nothing Then If mercancia.GuiasIdentificacion.Count = 0 Then mercancia.GuiasIdentificacion = Nothing
                                If Not mercancia.CantidadTransporta Is Nothing Then If mercancia.CantidadTransporta.Count = 0 Then mercancia.CantidadTransporta = Nothing
                            Next
                        End If
                    End If

                    ' Each transport mode is checked only if present. Remolques, maritime
                    ' containers, rights of way and cars, plus each car's containers, are cleared
                    ' when empty.
                    If Not Me.Complemento.CartaPorte20.Mercancias.Autotransporte Is Nothing Then
                        If Not Me.Complemento.CartaPorte20.Mercancias.Autotransporte.Remolques Is Nothing Then If Me.Complemento.CartaPorte20.Mercancias.Autotransporte.Remolques.Count = 0 Then Me.Complemento.CartaPorte20.Mercancias.Autotransporte.Remolques = Nothing
                    End If

                    If Not Me.Complemento.CartaPorte20.Mercancias.TransporteMaritimo Is Nothing Then
                        If Not Me.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.Contenedor Is Nothing Then
                            If Me.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.Contenedor.Count = 0 Then Me.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.Contenedor = Nothing
                        End If
                    End If

                    If Not Me.Complemento.CartaPorte20.Mercancias.TransporteFerroviario Is Nothing Then
                        If Not Me.Complemento.CartaPorte20.Mercancias.TransporteFerroviario.DerechosDePaso Is Nothing Then If Me.Complemento.CartaPorte20.Mercancias.TransporteFerroviario.DerechosDePaso.Count = 0 Then Me.Complemento.CartaPorte20.Mercancias.TransporteFerroviario.DerechosDePaso = Nothing
                        If Not Me.Complemento.CartaPorte20.Mercancias.TransporteFerroviario.Carro Is Nothing Then
                            If Me.Complemento.CartaPorte20.Mercancias.TransporteFerroviario.Carro.Count = 0 Then
                                Me.Complemento.CartaPorte20.Mercancias.TransporteFerroviario.Carro = Nothing
                            Else
                                For Each carro In Me.Complemento.CartaPorte20.Mercancias.TransporteFerroviario.Carro
                                    If Not carro.Contenedor Is Nothing Then If carro.Contenedor.Count = 0 Then carro.Contenedor = Nothing
                                Next
                            End If
                        End If
                    End If

                End If

                ' Transport figures become Nothing as a list when empty. Otherwise each figure's
                ' PartesTransporte list is checked.
                If Not Me.Complemento.CartaPorte20.FiguraTransporte Is Nothing Then
                    If Me.Complemento.CartaPorte20.FiguraTransporte.Count = 0 Then
                        Me.Complemento.CartaPorte20.FiguraTransporte = Nothing
                    Else
                        For Each figura In Me.Complemento.CartaPorte20.FiguraTransporte
                            If Not figura.PartesTransporte Is Nothing Then If figura.PartesTransporte.Count = 0 Then figura.PartesTransporte = Nothing
                        Next
                    End If
                End If
            End If


            ' Example: a Complemento holding only a Pagos with an empty Pago list has Pagos
            ' cleared above and leaves the counter at 0. Complemento then becomes Nothing, and
            ' GetXml writes no Complemento element and registers no complement prefix.
            If numComplemntes = 0 Then
                Me.Complemento = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Numbers the entries of the repeating lists in place by writing their ID members. Lists
    ''' outside Complemento (conceptos, related CFDI groups, taxes) get strings counting from 1, and
    ''' entries nested under a concepto get underscore-joined IDs. Lists inside Complemento get
    ''' plain integers counting from 0. Every list restarts its own count, so sibling lists and
    ''' children of different parents reuse the same numbers; empty or Nothing lists are skipped,
    ''' and nothing is removed or reordered.
    ''' </summary>
    Public Sub AddIDs2ComprobanteObjects()
        Dim c As Integer
        Dim i As Integer


        If Not Me.Conceptos Is Nothing Then
            If Me.Conceptos.Count > 0 Then
                ' Example: three conceptos receive IDs "1", "2" and "3", in list order.
                c = 1
                For Each oConcepto As Concepto In Me.Conceptos
                    oConcepto.ID = c.ToString
                    c += 1

                    If Not oConcepto.Impuestos Is Nothing Then
                        If Not oConcepto.Impuestos.Retenciones Is Nothing Then
                            If oConcepto.Impuestos.Retenciones.Count > 0 Then
                                ' Retenciones and traslados of the same concepto each restart i at
                                ' 1, so both lists can hold an ID ending in _1; the IDs are unique
                                ' only within one list.
                                i = 1
                                For Each retCpto In oConcepto.Impuestos.Retenciones
                                    retCpto.ID = String.Format("{0}_{1}", c.ToString, i.ToString)
                                    i += 1
                                Next
                            End If
                        End If
                        If Not oConcepto.Impuestos.Traslados Is Nothing Then
                            If oConcepto.Impuestos.Traslados.Count > 0 Then
                                i = 1
                                For Each traCpto In oConcepto.Impuestos.Traslados
                                    traCpto.ID = String.Format("{0}_{1}", c.ToString, i.ToString)
                                    i += 1
                                Next
                            End If
                        End If
                    End If

                    If Not oConcepto.InformacionAduanera Is Nothing Then
                        If oConcepto.InformacionAduanera.Count > 0 Then
                            ' Customs entries of the concepto itself are numbered with the same
                            ' two-part pattern, restarting i at 1.
                            i = 1
                            For Each infoAdu In oConcepto.InformacionAduanera
                                infoAdu.ID = String.Format("{0}_{1}", c.ToString, i.ToString)
                                i += 1
                            Next
                        End If
                    End If

                    If Not oConcepto.Partes Is Nothing Then
                        If oConcepto.Partes.Count > 0 Then
                            i = 1
                            For Each oParte In oConcepto.Partes
                                oParte.ID = String.Format("{0}_{1}", c.ToString, i.ToString)

                                If Not oParte.InformacionAduanera Is Nothing Then
                                    If oParte.InformacionAduanera.Count > 0 Then
                                        ' ii restarts at 1 for every parte, so the second parte's
                                        ' third customs entry gets an ID ending in _2_3.
                                        Dim ii As Integer
                                        ii = 1
                                        For Each infoAdu In oParte.InformacionAduanera
                                            infoAdu.ID = String.Format("{0}_{1}_{2}", c.ToString, i.ToString, ii.ToString)
                                            ii += 1
                                        Next
                                    End If
                                End If

                                ' i moves on only after the parte's nested entries are numbered,
                                ' so those entries carry their own parte's index.
                                i = i + 1
                            Next
                        End If
                    End If

                    If Not oConcepto.ComplementoConcepto Is Nothing Then
                        If Not oConcepto.ComplementoConcepto.VentaVehiculos Is Nothing Then
                            If Not oConcepto.ComplementoConcepto.VentaVehiculos.InformacionAduanera Is Nothing Then
                                If oConcepto.ComplementoConcepto.VentaVehiculos.InformacionAduanera.Count > 0 Then
                                    ' VentaVehiculos customs entries use their own counter iii
                                    ' from 1 with a two-part ID. Its partes then reuse i from 1,
                                    ' with the same three-part scheme for their customs entries.
                                    Dim iii As Integer
                                    iii = 1
                                    For Each infoAdu In oConcepto.ComplementoConcepto.VentaVehiculos.InformacionAduanera
                                        infoAdu.ID = String.Format("{0}_{1}", c.ToString, iii.ToString)
                                        iii += 1
                                    Next
                                End If
                            End If

                            If Not oConcepto.ComplementoConcepto.VentaVehiculos.Partes Is Nothing Then
                                If oConcepto.ComplementoConcepto.VentaVehiculos.Partes.Count > 0 Then
                                    i = 1
                                    For Each oParte In oConcepto.ComplementoConcepto.VentaVehiculos.Partes
                                        oParte.ID = String.Format("{0}_{1}", c.ToString, i.ToString)

                                        If Not oParte.InformacionAduanera Is Nothing Then
                                            If oParte.InformacionAduanera.Count > 0 Then
                                                Dim ii As Integer
                                                ii = 1
                                                For Each infoAdu In oParte.InformacionAduanera
                                                    infoAdu.ID = String.Format("{0}_{1}_{2}", c.ToString, i.ToString, ii.ToString)
                                                    ii += 1
                                                Next
                                            End If
                                        End If

                                        i = i + 1
                                    Next
                                End If
                            End If
                        End If
                    End If
                Next
            End If
        End If

        If Not Me.CfdiRelacionados Is Nothing Then
            If Me.CfdiRelacionados.Count > 0 Then
                ' Groups are numbered from "1". Each group's CfdiRelacionado entries restart at
                ' "1" with no group prefix, so two groups can both contain an entry "1".
                c = 1
                For Each oCfdiRelacionados As CfdiRelacionados In Me.CfdiRelacionados
                    oCfdiRelacionados.ID = c.ToString

                    If Not oCfdiRelacionados.CfdiRelacionado Is Nothing Then
                        If oCfdiRelacionados.CfdiRelacionado.Count > 0 Then
                            i = 1
                            For Each oCfdiR In oCfdiRelacionados.CfdiRelacionado
                                oCfdiR.ID = i.ToString
                                i += 1
                            Next
                        End If
                    End If

                    c += 1
                Next
            End If
        End If

        ' Document-level retenciones and traslados are numbered independently from "1", with no
        ' prefix.
        If Not Me.Impuestos Is Nothing Then
            If Not Me.Impuestos.Retenciones Is Nothing Then
                If Me.Impuestos.Retenciones.Count > 0 Then
                    i = 1
                    For Each ret In Me.Impuestos.Retenciones
                        ret.ID = i.ToString
                        i += 1
                    Next
                End If
            End If

            If Not Me.Impuestos.Traslados Is Nothing Then
                If Me.Impuestos.Traslados.Count > 0 Then
                    i = 1
                    For Each traslado In Me.Impuestos.Traslados
                        traslado.ID = i.ToString
                        i += 1
                    Next
                End If
            End If
        End If

        If Not Me.Complemento Is Nothing Then

            If Not Me.Complemento.Nomina Is Nothing Then
                If Not Me.Complemento.Nomina Is Nothing Then
                    If Me.Complemento.Nomina.Count > 0 Then
                        ' Complement lists start at 0: two nominas get 0 and 1, and each nomina's
                        ' deducciones, percepciones, incapacidades and otros pagos restart at 0.
                        c = 0

                        For Each oNomina In Me.Complemento.Nomina
                            oNomina.ID = c
                            c += 1

                            If Not oNomina.DeduccionesNomina1_2 Is Nothing Then
                                If Not oNomina.DeduccionesNomina1_2.ListaDeducciones Is Nothing Then
                                    If oNomina.DeduccionesNomina1_2.ListaDeducciones.Count > 0 Then
                                        i = 0
                                        For Each deducc In oNomina.DeduccionesNomina1_2.ListaDeducciones
                                            deducc.ID = i
                                            i += 1
                                        Next
                                    End If
                                End If
                            End If

                            If Not oNomina.PercepcionesNomina1_2 Is Nothing Then
                                If Not oNomina.PercepcionesNomina1_2.ListaPercepciones Is Nothing Then
                                    If oNomina.PercepcionesNomina1_2.ListaPercepciones.Count > 0 Then
                                        i = 0
                                        For Each percepcion In oNomina.PercepcionesNomina1_2.ListaPercepciones
                                            percepcion.ID = i
                                            i += 1
                                        Next
                                    End If
                                End If
                            End If

                            If Not oNomina.IncapacidadesNomina1_2 Is Nothing Then
                                If Not oNomina.IncapacidadesNomina1_2.ListaIncapacidades Is Nothing Then
                                    If oNomina.IncapacidadesNomina1_2.ListaIncapacidades.Count > 0 Then
                                        i = 0
                                        For Each incapacidad In oNomina.IncapacidadesNomina1_2.ListaIncapacidades
                                            incapacidad.ID = i
                                            i += 1
                                        Next
                                    End If
                                End If
                            End If

                            If Not oNomina.OtrosPagos Is Nothing Then
                                If Not oNomina.OtrosPagos.ListaOtroPago Is Nothing Then
                                    If oNomina.OtrosPagos.ListaOtroPago.Count > 0 Then
                                        i = 0
                                        For Each otroPago In oNomina.OtrosPagos.ListaOtroPago
                                            otroPago.ID = i
                                            i += 1
                                        Next
                                    End If
                                End If
                            End If

                        Next
                    End If
                End If
            End If

            If Not Me.Complemento.Pagos Is Nothing Then
                If Not Me.Complemento.Pagos.Pago Is Nothing Then
                    If Me.Complemento.Pagos.Pago.Count > 0 Then

                        ' Payments are numbered from 0, and each payment's related documents
                        ' restart at 0. ImpuestosP entries and their nested lists get no ID here.
                        c = 0

                        For Each oPago In Me.Complemento.Pagos.Pago
                            oPago.ID = c
                            c += 1

                            If Not oPago.DoctoRelacionado Is Nothing Then
                                If oPago.DoctoRelacionado.Count > 0 Then
                                    i = 0
                                    For Each doctoRel In oPago.DoctoRelacionado
                                        doctoRel.ID = i
                                        i += 1
                                    Next
                                End If
                            End If

                        Next
                    End If
                End If
            End If

            ' Propietarios, destinatarios and mercancias each count from 0 on their own.
            ' Domicilios restart per destinatario and specific descriptions restart per mercancia.
            If Not Me.Complemento.ComercioExterior Is Nothing Then
                If Not Me.Complemento.ComercioExterior.Propietario Is Nothing Then
                    If Me.Complemento.ComercioExterior.Propietario.Count > 0 Then
                        c = 0

                        For Each oPropietario In Me.Complemento.ComercioExterior.Propietario
                            oPropietario.ID = c
                            c += 1
                        Next
                    End If
                End If

                If Not Me.Complemento.ComercioExterior.Destinatario Is Nothing Then
                    If Me.Complemento.ComercioExterior.Destinatario.Count > 0 Then
                        c = 0

                        For Each oDestinatario In Me.Complemento.ComercioExterior.Destinatario
                            oDestinatario.ID = c
                            c += 1

                            If Not oDestinatario.Domicilio Is Nothing Then
                                If oDestinatario.Domicilio.Count > 0 Then
                                    i = 0
                                    For Each oDomicilioD In oDestinatario.Domicilio
                                        oDomicilioD.ID = i
                                        i += 1
                                    Next
                                End If
                            End If
                        Next
                    End If
                End If

                If Not Me.Complemento.ComercioExterior.Mercancias Is Nothing Then
                    If Me.Complemento.ComercioExterior.Mercancias.Count > 0 Then
                        c = 0

                        For Each oMercancia In Me.Complemento.ComercioExterior.Mercancias
                            oMercancia.ID = c
                            c += 1

                            If Not oMercancia.DescripcionesEspecificas Is Nothing Then
                                If oMercancia.DescripcionesEspecificas.Count > 0 Then
                                    i = 0
                                    For Each oDescEspec In oMercancia.DescripcionesEspecificas
                                        oDescEspec.ID = i
                                        i += 1
                                    Next
                                End If
                            End If
                        Next
                    End If
                End If
            End If

            ' Only the cargo entries are numbered; Aerolineas and OtrosCargos themselves get no
            ' ID.
            If Not Me.Complemento.Aerolineas Is Nothing Then
                If Not Me.Complemento.Aerolineas.OtrosCargos Is Nothing Then
                    If Not Me.Complemento.Aerolineas.OtrosCargos.ListaCargos Is Nothing Then
                        If Me.Complemento.Aerolineas.OtrosCargos.ListaCargos.Count > 0 Then
                            i = 0

                            For Each oCargo In Me.Complemento.Aerolineas.OtrosCargos.ListaCargos
                                oCargo.ID = i
                                i += 1
                            Next
                        End If
                    End If
                End If

            End If

            ' Local retentions and transfers are numbered separately from 0.
            If Not Me.Complemento.ImpuestosLocales Is Nothing Then
                If Not Me.Complemento.ImpuestosLocales.RetencionesLocales Is Nothing Then
                    If Me.Complemento.ImpuestosLocales.RetencionesLocales.Count > 0 Then
                        i = 0
                        For Each ret In Me.Complemento.ImpuestosLocales.RetencionesLocales
                            ret.ID = i
                            i += 1
                        Next
                    End If
                End If

                If Not Me.Complemento.ImpuestosLocales.TrasladosLocales Is Nothing Then
                    If Me.Complemento.ImpuestosLocales.TrasladosLocales.Count > 0 Then
                        i = 0
                        For Each tras In Me.Complemento.ImpuestosLocales.TrasladosLocales
                            tras.ID = i
                            i += 1
                        Next
                    End If
                End If
            End If

            ' Entidades count from 0, and each entidad's Contabilidad entries restart at 0.
            If Not Me.Complemento.INE Is Nothing Then
                If Not Me.Complemento.INE.Entidad Is Nothing Then
                    If Me.Complemento.INE.Entidad.Count > 0 Then
                        c = 0

                        For Each o In Me.Complemento.INE.Entidad
                            o.ID = c
                            c += 1

                            If Not o.Contabilidad Is Nothing Then
                                If o.Contabilidad.Count > 0 Then
                                    i = 0
                                    For Each oContabilidad In o.Contabilidad
                                        oContabilidad.ID = i
                                        i += 1
                                    Next
                                End If
                            End If
                        Next
                    End If
                End If
            End If

            ' Leyendas, vales conceptos, customs entries of the used vehicle and, below, the
            ' notarial lists are flat lists numbered from 0 with no nesting.
            If Not Me.Complemento.LeyendasFiscales Is Nothing Then
                If Not Me.Complemento.LeyendasFiscales.Leyendas Is Nothing Then
                    If Me.Complemento.LeyendasFiscales.Leyendas.Count > 0 Then
                        c = 0
                        For Each ley In Me.Complemento.LeyendasFiscales.Leyendas
                            ley.ID = c
                            c += 1
                        Next
                    End If
                End If
            End If

            If Not Me.Complemento.ValesDeDespensa Is Nothing Then
                If Not Me.Complemento.ValesDeDespensa.Conceptos Is Nothing Then
                    If Me.Complemento.ValesDeDespensa.Conceptos.Count > 0 Then
                        c = 0
                        For Each conceptoVales In Me.Complemento.ValesDeDespensa.Conceptos
                            conceptoVales.ID = c
                            c += 1
                        Next
                    End If
                End If
            End If

            If Not Me.Complemento.VehiculoUsado Is Nothing Then
                If Not Me.Complemento.VehiculoUsado.InformacionAduanera Is Nothing Then
                    If Me.Complemento.VehiculoUsado.InformacionAduanera.Count > 0 Then
                        c = 0
                        For Each informacion In Me.Complemento.VehiculoUsado.InformacionAduanera
                            informacion.ID = c
                            c += 1
                        Next

                    End If
                End If
            End If

            If Not Me.Complemento.NotariosPublicos Is Nothing Then
                If Not Me.Complemento.NotariosPublicos.DescInmuebles Is Nothing Then
                    If Not Me.Complemento.NotariosPublicos.DescInmuebles.DescripcionDeInmuebles Is Nothing Then
                        If Me.Complemento.NotariosPublicos.DescInmuebles.DescripcionDeInmuebles.Count > 0 Then
                            c = 0
                            For Each inmueble In Me.Complemento.NotariosPublicos.DescInmuebles.DescripcionDeInmuebles
                                inmueble.ID = c
                                c += 1
                            Next

                        End If
                    End If
                End If

                If Not Me.Complemento.NotariosPublicos.DatosEnajenante Is Nothing Then
                    If Not Me.Complemento.NotariosPublicos.DatosEnajenante.DatosEnajenantesCopSC Is Nothing Then
                        If Not Me.Complemento.NotariosPublicos.DatosEnajenante.DatosEnajenantesCopSC.ListaEnajenantes Is Nothing Then
                            If Me.Complemento.NotariosPublicos.DatosEnajenante.DatosEnajenantesCopSC.ListaEnajenantes.Count > 0 Then
                                c = 0

                                For Each enajenante In Me.Complemento.NotariosPublicos.DatosEnajenante.DatosEnajenantesCopSC.ListaEnajenantes
                                    enajenante.ID = c
                                    c += 1

                                Next
                            End If
                        End If
                    End If
                End If

                If Not Me.Complemento.NotariosPublicos.DatosAdquiriente Is Nothing Then
                    If Not Me.Complemento.NotariosPublicos.DatosAdquiriente.DatosAdquirientesCopSC Is Nothing Then
                        If Not Me.Complemento.NotariosPublicos.DatosAdquiriente.DatosAdquirientesCopSC Is Nothing Then
                            If Me.Complemento.NotariosPublicos.DatosAdquiriente.DatosAdquirientesCopSC.DatosAdquirienteCopSC.Count > 0 Then
                                c = 0
                                For Each adquir In Me.Complemento.NotariosPublicos.DatosAdquiriente.DatosAdquirientesCopSC.DatosAdquirienteCopSC
                                    adquir.ID = c
                                    c += 1
                                Next
                            End If
                        End If
                    End If
                End If
            End If

            ' Only the list of used vehicles delivered to the manufacturer is numbered.
            If Not Me.Complemento.RenovacionYSustitucionVehiculos Is Nothing Then
                If Not Me.Complemento.RenovacionYSustitucionVehiculos.DecretoRenovVehicular Is Nothing Then
                    If Not Me.Complemento.RenovacionYSustitucionVehiculos.DecretoRenovVehicular.VehiculosUsadosEnajenadoPermAlFab Is Nothing Then
                        If Me.Complemento.RenovacionYSustitucionVehiculos.DecretoRenovVehicular.VehiculosUsadosEnajenadoPermAlFab.Count > 0 Then
                            c = 0
                            For Each vehiculos In Me.Complemento.RenovacionYSustitucionVehiculos.DecretoRenovVehicular.VehiculosUsadosEnajenadoPermAlFab
                                vehiculos.ID = c
                                c += 1
                            Next
                        End If
                    End If
                End If
            End If

            ' Each Detallista list is numbered from 0 on its own. Two lists named allowanceCharge
            ' exist, at document level and per line item, and both restart at 0.
            If Not Me.Complemento.Detallista Is Nothing Then

                If Not Me.Complemento.Detallista.specialInstruction Is Nothing Then
                    If Me.Complemento.Detallista.specialInstruction.Count > 0 Then
                        c = 0
                        For Each special In Me.Complemento.Detallista.specialInstruction
                            special.ID = c
                            c += 1
                        Next
                    End If
                End If

                If Not Me.Complemento.Detallista.orderIdentification Is Nothing Then
                    If Not Me.Complemento.Detallista.orderIdentification.referenceIdentification Is Nothing Then
                        If Me.Complemento.Detallista.orderIdentification.referenceIdentification.Count > 0 Then
                            c = 0
                            For Each oIdentification In Me.Complemento.Detallista.orderIdentification.referenceIdentification
                                oIdentification.ID = c
                                c += 1
                            Next
                        End If
                    End If
                End If

                If Not Me.Complemento.Detallista.AdditionalInformation Is Nothing Then
                    If Me.Complemento.Detallista.AdditionalInformation.Count > 0 Then
                        c = 0
                        For Each info In Me.Complemento.Detallista.AdditionalInformation
                            info.ID = c
                            c += 1
                        Next
                    End If
                End If

                If Not Me.Complemento.Detallista.Customs Is Nothing Then
                    If Me.Complemento.Detallista.Customs.Count > 0 Then
                        c = 0
                        For Each cust In Me.Complemento.Detallista.Customs
                            cust.ID = c
                            c += 1
                        Next
                    End If
                End If

                If Not Me.Complemento.Detallista.currency Is Nothing Then
                    If Not Me.Complemento.Detallista.currency Is Nothing Then
                        c = 0
                        For Each curr In Me.Complemento.Detallista.currency
                            curr.ID = c
                            c += 1
                        Next
                    End If
                End If

                If Not Me.Complemento.Detallista.allowanceCharge Is Nothing Then
                    If Me.Complemento.Detallista.allowanceCharge.Count > 0 Then
                        c = 0
                        For Each allow In Me.Complemento.Detallista.allowanceCharge
                            allow.ID = c
                            c += 1
                        Next
                    End If
                End If

                If Not Me.Complemento.Detallista.TotalAllowanceCharge Is Nothing Then
                    If Me.Complemento.Detallista.TotalAllowanceCharge.Count > 0 Then
                        c = 0
                        For Each allow In Me.Complemento.Detallista.TotalAllowanceCharge
                            allow.ID = c
                            c += 1
                        Next
                    End If
                End If

                ' Line items count from 0. Each line item's six lists restart i at 0, so the first
                ' entry of every such list under any line item gets 0.
                If Not Me.Complemento.Detallista.lineItem Is Nothing Then
                    If Me.Complemento.Detallista.lineItem.Count > 0 Then
                        c = 0
                        For Each detalle In Me.Complemento.Detallista.lineItem
                            detalle.ID = c
                            c += 1

                            If Not detalle.alternateTradeItemIdentification Is Nothing Then
                                If detalle.alternateTradeItemIdentification.Count > 0 Then
                                    i = 0
                                    For Each info In detalle.alternateTradeItemIdentification
                                        info.ID = i
                                        i += 1
                                    Next
                                End If
                            End If

                            If Not detalle.aditionalQuantity Is Nothing Then
                                If detalle.aditionalQuantity.Count > 0 Then
                                    i = 0
                                    For Each Ident In detalle.aditionalQuantity
                                        Ident.ID = i
                                        i += 1
                                    Next
                                End If
                            End If

                            If Not detalle.Customs Is Nothing Then
                                If detalle.Customs.Count > 0 Then
                                    i = 0
                                    For Each css In detalle.Customs
                                        css.ID = i
                                        i += 1
                                    Next
                                End If
                            End If

                            If Not detalle.extendedAttributes Is Nothing Then
                                If detalle.extendedAttributes.Count > 0 Then
                                    i = 0
                                    For Each ext In detalle.extendedAttributes
                                        ext.ID = i
                                        i += 1
                                    Next
                                End If
                            End If

                            If Not detalle.allowanceCharge Is Nothing Then
                                If detalle.allowanceCharge.Count > 0 Then
                                    i = 0
                                    For Each allow In detalle.allowanceCharge
                                        allow.ID = i
                                        i += 1
                                    Next
                                End If
                            End If

                            If Not detalle.tradeItemTaxInformation Is Nothing Then
                                If detalle.tradeItemTaxInformation.Count > 0 Then
                                    i = 0
                                    For Each tax In detalle.tradeItemTaxInformation
                                        tax.ID = i
                                        i += 1
                                    Next
                                End If
                            End If
                        Next
                    End If
                End If

            End If

            ' Related documents of IngresosHidrocarburos are numbered from 0.
            If Not Me.Complemento.IngresosHidrocarburos Is Nothing Then
                If Not Me.Complemento.IngresosHidrocarburos.DocumentoRelacionado Is Nothing Then
                    If Me.Complemento.IngresosHidrocarburos.DocumentoRelacionado.Count > 0 Then
                        c = 0
                        For Each oDocumentoRelacionado In Me.Complemento.IngresosHidrocarburos.DocumentoRelacionado
                            oDocumentoRelacionado.ID = c
                            c += 1
                        Next
                    End If
                End If
            End If

            ' Three nested counters are used on each branch. For example, the second tarea of the
            ' first subactividad of the third actividad of an erogacion gets 1, while its
            ' subactividad has 0 and its actividad 2.
            If Not Me.Complemento.GastosHidrocarburos Is Nothing Then
                If Not Me.Complemento.GastosHidrocarburos.Erogacion Is Nothing Then
                    If Me.Complemento.GastosHidrocarburos.Erogacion.Count > 0 Then
                        c = 0
                        For Each erogacion In Me.Complemento.GastosHidrocarburos.Erogacion
                            erogacion.ID = c
                            c += 1

                            If Not erogacion.DocumentoRelacionado Is Nothing Then
                                If erogacion.DocumentoRelacionado.Count > 0 Then
                                    i = 0
                                    For Each oDocumentoRelacionado In erogacion.DocumentoRelacionado
                                        oDocumentoRelacionado.ID = i
                                        i += 1
                                    Next
                                End If
                            End If

                            If Not erogacion.Actividades Is Nothing Then
                                If erogacion.Actividades.Count > 0 Then
                                    i = 0
                                    For Each actividad In erogacion.Actividades
                                        actividad.ID = i
                                        i += 1

                                        If Not actividad.SubActividades Is Nothing Then
                                            If actividad.SubActividades.Count > 0 Then
                                                Dim ii As Integer
                                                ii = 0
                                                For Each subactividad In actividad.SubActividades
                                                    subactividad.ID = ii
                                                    ii += 1

                                                    If Not subactividad.Tareas Is Nothing Then
                                                        If subactividad.Tareas.Count > 0 Then
                                                            Dim iii As Integer
                                                            iii = 0
                                                            For Each tarea In subactividad.Tareas
                                                                tarea.ID = iii
                                                                iii += 1
                                                            Next
                                                        End If
                                                    End If
                                                Next
                                            End If
                                        End If
                                    Next
                                End If
                            End If

                            ' The cost-center branch mirrors the activity branch: centers count
                            ' with i, yacimientos with ii restarting per center, and pozos with
                            ' iii restarting per yacimiento.
                            If Not erogacion.CentroCostos Is Nothing Then
                                If erogacion.CentroCostos.Count > 0 Then
                                    i = 0
                                    For Each centro In erogacion.CentroCostos
                                        centro.ID = i
                                        i += 1

                                        If Not centro.Yacimientos Is Nothing Then
                                            If centro.Yacimientos.Count > 0 Then
                                                Dim ii As Integer
                                                ii = 0
                                                For Each yacimiento In centro.Yacimientos
                                                    yacimiento.ID = ii
                                                    ii += 1

                                                    If Not yacimiento.Pozos Is Nothing Then
                                                        If yacimiento.Pozos.Count > 0 Then
                                                            Dim iii As Integer
                                                            iii = 0
                                                            For Each pozo In yacimiento.Pozos
                                                                pozo.ID = iii
                                                                iii += 1
                                                            Next
                                                        End If
                                                    End If
                                                Next
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                        Next
                    End If
                End If
            End If

            ' Ubicaciones count from 0 regardless of any other CartaPorte20 list.
            If Not Me.Complemento.CartaPorte20 Is Nothing Then
                If Not Me.Complemento.CartaPorte20.Ubicaciones Is Nothing Then
                    If Me.Complemento.CartaPorte20.Ubicaciones.Count > 0 Then
                        c = 0
                        For Each ubicacion In Me.Complemento.CartaPorte20.Ubicaciones
                            ubicacion.ID = c
                            c += 1
                        Next
                    End If

                End If

                If Not Me.Complemento.CartaPorte20.Mercancias Is Nothing Then
                    ' The With block shortens access to Mercancias. Every list inside it restarts
                    ' its counter, so mercancias, remolques, maritime containers, rights of way
                    ' and cars all start at 0.
                    With Me.Complemento.CartaPorte20.Mercancias
                        If Not .Mercancia Is Nothing Then
                            If .Mercancia.Count > 0 Then
                                c = 0
                                For Each merc In .Mercancia
                                    merc.ID = c
                                    c += 1

                                    ' Pedimentos, identification guides and transported quantities
                                    ' restart at 0 for every mercancia.
                                    If Not merc.Pedimentos Is Nothing Then
                                        If merc.Pedimentos.Count > 0 Then
                                            i = 0
                                            For Each pedimento In merc.Pedimentos
                                                pedimento.ID = i
                                                i += 1
                                            Next
                                        End If
                                    End If

                                    If Not merc.GuiasIdentificacion Is Nothing Then
                                        If merc.GuiasIdentificacion.Count > 0 Then
                                            i = 0
                                            For Each guia In merc.GuiasIdentificacion
                                                guia.ID = i
                                                i += 1
                                            Next
                                        End If
                                    End If

                                    If Not merc.CantidadTransporta Is Nothing Then
                                        If merc.CantidadTransporta.Count > 0 Then
                                            i = 0
                                            For Each Cantidad In merc.CantidadTransporta
                                                Cantidad.ID = i
                                                i += 1
                                            Next
                                        End If
                                    End If
                                Next
                            End If
                        End If

                        If Not .Autotransporte Is Nothing Then
                            If Not .Autotransporte.Remolques Is Nothing Then
                                If .Autotransporte.Remolques.Count > 0 Then
                                    i = 0
                                    For Each remol In .Autotransporte.Remolques
                                        remol.ID = i
                                        i += 1
                                    Next
                                End If
                            End If
                        End If

                        If Not .TransporteMaritimo Is Nothing Then
                            If Not .TransporteMaritimo.Contenedor Is Nothing Then
                                If .TransporteMaritimo.Contenedor.Count > 0 Then
                                    i = 0
                                    For Each contenedor In .TransporteMaritimo.Contenedor
                                        contenedor.ID = i
                                        i += 1
                                    Next
                                End If
                            End If
                        End If

                        If Not .TransporteFerroviario Is Nothing Then

                            If Not .TransporteFerroviario.DerechosDePaso Is Nothing Then
                                If .TransporteFerroviario.DerechosDePaso.Count > 0 Then
                                    i = 0
                                    For Each derecho In .TransporteFerroviario.DerechosDePaso
                                        derecho.ID = i
                                        i += 1
                                    Next
                                End If
                            End If

                            If Not .TransporteFerroviario.Carro Is Nothing Then
                                If .TransporteFerroviario.Carro.Count > 0 Then
                                    i = 0
                                    For Each carro In .TransporteFerroviario.Carro
                                        carro.ID = i
                                        i += 1

                                        ' Each car's containers use their own counter ii,
                                        ' restarting at 0 per car, separate from the maritime
                                        ' container numbering above.
                                        If Not carro.Contenedor Is Nothing Then
                                            If carro.Contenedor.Count > 0 Then
                                                Dim ii As Integer
                                                ii = 0
                                                For Each contenedor In carro.Contenedor
                                                    contenedor.ID = ii
                                                    ii += 1
                                                Next
                                            End If
                                        End If
                                    Next
                                End If
                            End If

                        End If


                    End With
                End If

                ' Transport figures count from 0, and each figure's PartesTransporte entries
                ' restart at 0.
                If Not Me.Complemento.CartaPorte20.FiguraTransporte Is Nothing Then
                    If Me.Complemento.CartaPorte20.FiguraTransporte.Count > 0 Then
                        c = 0
                        For Each figura In Me.Complemento.CartaPorte20.FiguraTransporte
                            figura.ID = c
                            c += 1

                            If Not figura.PartesTransporte Is Nothing Then
                                If figura.PartesTransporte.Count > 0 Then
                                    i = 0
                                    For Each partes In figura.PartesTransporte
                                        partes.ID = i
                                        i += 1
                                    Next
                                End If
                            End If

                        Next
                    End If
                End If
            End If
        End If

    End Sub

End Class

End Namespace
