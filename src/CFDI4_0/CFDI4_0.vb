' Defines the classes that XmlSerializer maps to and from a document made of an Emisor, a
' Receptor, Concepto entries with Parte sub-entries, InformacionAduanera and CuentaPredial
' references, and Impuestos summaries. Each class holds properties whose XML attributes decide
' whether each member becomes an XML attribute, a single child element, a repeated element or
' nothing at all. Optional numeric attributes use -1 to mean "not set". Their setters keep a
' matching public XxxSpecified flag in step, and XmlSerializer leaves the attribute out while that
' flag is False. Members marked XmlIgnore, such as ID and TotalConcepto, exist only in memory and
' never reach the XML.
Imports Microsoft.VisualBasic
Imports System
Imports System.Xml.Serialization

Namespace CFDI4_0

    ''' <summary>
    ''' One Concepto element. Scalar values become attributes and nested objects become child
    ''' elements. XmlSerializer writes those children in property declaration order: Impuestos,
    ''' ACuentaTerceros, InformacionAduanera, CuentaPredial, ComplementoConcepto, Parte. Moving a
    ''' property therefore changes the element sequence in the output.
    ''' </summary>
    <System.SerializableAttribute()>
    Public Class Concepto

        Private _claveProdServ As String
        Private _noIdentificacion As String
        Private _cantidad As Decimal
        Private _claveUnidad As String
        Private _unidad As String
        Private _descripcion As String
        Private _valorUnitario As Decimal
        Private _importe As Decimal
        ''' <summary>
        ''' -1 marks Descuento as absent. A field initializer does not run the setter, so
        ''' DescuentoSpecified must separately default to False; that way a new Concepto emits no
        ''' Descuento attribute.
        ''' </summary>
        Private _descuento As Decimal = -1
        Private _objetoImp As String

        ''' <summary>
        ''' Object and list fields start as Nothing. The matching element is left out until a caller
        ''' assigns them or deserialization fills them.
        ''' </summary>
        Private _impuestos As ImpuestosConcepto
        Private _aCuentaTerceros As ACuentaTerceros
        Private _informacionAduanera As List(Of InformacionAduanera)
        Private _cuentaPredial As List(Of CuentaPredial)
        Private _complementoConcepto As ComplementoConcepto
        Private _partes As List(Of Parte)

        ''' <summary>
        ''' XmlIgnore keeps this out of both writing and reading, so after a round trip through XML
        ''' it comes back as Nothing.
        ''' </summary>
        <XmlIgnore>
        Public Property ID As String

        ''' <summary>
        ''' Also never serialized. It is not derived here from Cantidad, ValorUnitario, Importe or
        ''' Descuento; it holds whatever the caller assigns and reads back as 0 after
        ''' deserialization.
        ''' </summary>
        <XmlIgnore>
        Public Property TotalConcepto As Decimal

        ''' <summary>
        ''' Having no XML attribute, this is written as one child element named Impuestos with the
        ''' ImpuestosConcepto layout. A Nothing value omits the element entirely.
        ''' </summary>
        Public Property Impuestos As ImpuestosConcepto
            Get
                Return Me._impuestos
            End Get
            Set(ByVal value As ImpuestosConcepto)
                Me._impuestos = value
            End Set
        End Property

        ''' <summary>
        ''' Written as a child element named ACuentaTerceros, or left out while Nothing.
        ''' </summary>
        Public Property ACuentaTerceros As ACuentaTerceros
            Get
                Return Me._aCuentaTerceros
            End Get
            Set(ByVal value As ACuentaTerceros)
                Me._aCuentaTerceros = value
            End Set
        End Property

        ''' <summary>
        ''' XmlElement on a list flattens it: each item becomes its own InformacionAduanera element
        ''' directly under Concepto, with no wrapper. A Nothing or empty list produces no elements.
        ''' On reading, every matching sibling element is added to the list.
        ''' </summary>
        <XmlElement("InformacionAduanera")>
        Public Property InformacionAduanera As List(Of InformacionAduanera)
            Get
                Return Me._informacionAduanera
            End Get
            Set(ByVal value As List(Of InformacionAduanera))
                Me._informacionAduanera = value
            End Set
        End Property

        ''' <summary>
        ''' Same flattened layout: one CuentaPredial element per item, and none for a Nothing or
        ''' empty list.
        ''' </summary>
        <XmlElement("CuentaPredial")>
        Public Property CuentaPredial As List(Of CuentaPredial)
            Get
                Return Me._cuentaPredial
            End Get
            Set(ByVal value As List(Of CuentaPredial))
                Me._cuentaPredial = value
            End Set
        End Property

        ''' <summary>
        ''' Child element named ComplementoConcepto, omitted while Nothing.
        ''' </summary>
        Public Property ComplementoConcepto As ComplementoConcepto
            Get
                Return Me._complementoConcepto
            End Get
            Set(ByVal value As ComplementoConcepto)
                Me._complementoConcepto = value
            End Set
        End Property

        ''' <summary>
        ''' The property is named Partes but the elements are named Parte. The string in XmlElement
        ''' sets the XML name, so renaming the property leaves the output unchanged while editing
        ''' this string changes it.
        ''' </summary>
        <XmlElement("Parte")>
        Public Property Partes As List(Of Parte)
            Get
                Return Me._partes
            End Get
            Set(ByVal value As List(Of Parte))
                Me._partes = value
            End Set
        End Property

        ''' <summary>
        ''' A string attribute whose value is Nothing is left out of the element. An empty string is
        ''' still written, as an attribute with an empty value.
        ''' </summary>
        <XmlAttribute>
        Public Property ClaveProdServ As String
            Get
                Return Me._claveProdServ
            End Get
            Set(ByVal value As String)
                Me._claveProdServ = value
            End Set
        End Property

        <XmlAttribute>
        Public Property NoIdentificacion As String
            Get
                Return Me._noIdentificacion
            End Get
            Set(ByVal value As String)
                Me._noIdentificacion = value
            End Set
        End Property

        ''' <summary>
        ''' Cantidad, ValorUnitario and Importe have no sentinel, so they are always written, as 0
        ''' if never assigned. XmlSerializer formats decimals culture-invariantly: 1234.5 is written
        ''' as "1234.5", with a dot and no grouping separator.
        ''' </summary>
        <XmlAttribute>
        Public Property Cantidad As Decimal
            Get
                Return Me._cantidad
            End Get
            Set(ByVal value As Decimal)
                Me._cantidad = value
            End Set
        End Property

        <XmlAttribute>
        Public Property ClaveUnidad As String
            Get
                Return Me._claveUnidad
            End Get
            Set(ByVal value As String)
                Me._claveUnidad = value
            End Set
        End Property

        <XmlAttribute>
        Public Property Unidad As String
            Get
                Return Me._unidad
            End Get
            Set(ByVal value As String)
                Me._unidad = value
            End Set
        End Property

        <XmlAttribute>
        Public Property Descripcion As String
            Get
                Return Me._descripcion
            End Get
            Set(ByVal value As String)
                Me._descripcion = value
            End Set
        End Property

        <XmlAttribute>
        Public Property ValorUnitario As Decimal
            Get
                Return Me._valorUnitario
            End Get
            Set(ByVal value As Decimal)
                Me._valorUnitario = value
            End Set
        End Property

        ''' <summary>
        ''' Stored exactly as given. Nothing here checks it against Cantidad times ValorUnitario, so
        ''' Cantidad 2 and ValorUnitario 50 do not force Importe to 100.
        ''' </summary>
        <XmlAttribute>
        Public Property Importe As Decimal
            Get
                Return Me._importe
            End Get
            Set(ByVal value As Decimal)
                Me._importe = value
            End Set
        End Property

        <XmlAttribute>
        Public Property Descuento As Decimal
            Get
                Return Me._descuento
            End Get
            Set(ByVal value As Decimal)
                Me._descuento = value
                ' Only -1 hides the attribute; any other value, including 0 or a negative, makes
                ' it appear. Example: Descuento = 0 sets DescuentoSpecified to True and writes
                ' Descuento="0", and assigning -1 afterwards turns the flag off again. A real
                ' discount of -1 cannot be emitted.
                If (value = -1) Then
                    DescuentoSpecified = False
                Else
                    DescuentoSpecified = True
                End If
            End Set
        End Property

        ''' <summary>
        ''' XmlSerializer's XxxSpecified convention: while this is False the Descuento attribute is
        ''' omitted, and when reading it becomes True if the attribute is present. It is public, so
        ''' assigning it directly bypasses the pairing the setter keeps with the -1 sentinel.
        ''' </summary>
        <XmlIgnore>
        Public Property DescuentoSpecified As Boolean = False

        <XmlAttribute>
        Public Property ObjetoImp As String
            Get
                Return Me._objetoImp
            End Get
            Set(ByVal value As String)
                Me._objetoImp = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Container whose list items are written as Concepto elements directly under it, with no extra
    ''' wrapper. Form Qualified makes each Concepto element namespace-qualified rather than
    ''' unqualified.
    ''' </summary>
    <System.SerializableAttribute()>
    Public Class Conceptos

        Private _ListaConceptos As List(Of Concepto)

        <System.Xml.Serialization.XmlElementAttribute(ElementName:="Concepto", Form:=System.Xml.Schema.XmlSchemaForm.Qualified)>
        Public Property ListaConceptos As List(Of Concepto)
            Get
                Return Me._ListaConceptos
            End Get
            Set(ByVal value As List(Of Concepto))
                Me._ListaConceptos = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Has a single Numero attribute. If Numero is Nothing, the CuentaPredial element is still
    ''' written, but empty.
    ''' </summary>
    <System.SerializableAttribute()>
    Public Class CuentaPredial

        Private _numero As String

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property Numero As String
            Get
                Return Me._numero
            End Get
            Set(ByVal value As String)
                Me._numero = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' All four values are string attributes, so any left as Nothing drop out of the Emisor
    ''' element. Nothing in this class checks their format or presence.
    ''' </summary>
    <System.SerializableAttribute()>
    Public Class Emisor

        Private _rfc As String
        Private _nombre As String
        Private _regimenFiscal As String
        Private _facAtrAdquirente As String

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property Rfc As String
            Get
                Return Me._rfc
            End Get
            Set(ByVal value As String)
                Me._rfc = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property Nombre As String
            Get
                Return Me._nombre
            End Get
            Set(ByVal value As String)
                Me._nombre = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property RegimenFiscal As String
            Get
                Return Me._regimenFiscal
            End Get
            Set(ByVal value As String)
                Me._regimenFiscal = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property FacAtrAdquirente As String
            Get
                Return Me._facAtrAdquirente
            End Get
            Set(ByVal value As String)
                Me._facAtrAdquirente = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Document-level tax summary. Retenciones comes before Traslados, the reverse of
    ''' ImpuestosConcepto, because element order follows declaration order. Each list sits inside a
    ''' wrapper element named after the property, with one Retencion or Traslado element per item. A
    ''' Nothing list drops the wrapper, while an empty list still writes it empty.
    ''' </summary>
    <System.SerializableAttribute()>
    Public Class Impuestos

        Private _retenciones As List(Of Retencion)
        Private _traslados As List(Of Traslado)
        ''' <summary>
        ''' Both totals start at -1 with their Specified flags False, so neither attribute appears
        ''' until a caller assigns a value of 0 or more.
        ''' </summary>
        Private _totalImpuestosRetenidos As Decimal = -1
        Private _totalImpuestosTrasladados As Decimal = -1

        ''' <summary>
        ''' With IsNullable False, a Nothing entry in the list is skipped rather than written with
        ''' xsi:nil.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("Retencion", IsNullable:=False)>
        Public Property Retenciones As List(Of Retencion)
            Get
                Return Me._retenciones
            End Get
            Set(ByVal value As List(Of Retencion))
                Me._retenciones = value
            End Set
        End Property

        <System.Xml.Serialization.XmlArrayItemAttribute("Traslado", IsNullable:=False)>
        Public Property Traslados As List(Of Traslado)
            Get
                Return Me._traslados
            End Get
            Set(ByVal value As List(Of Traslado))
                Me._traslados = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property TotalImpuestosRetenidos As Decimal
            Get
                Return Me._totalImpuestosRetenidos
            End Get
            Set(ByVal value As Decimal)
                Me._totalImpuestosRetenidos = value
                ' Here only -1 clears the flag and only values of 0 or more set it; any other
                ' negative leaves the flag as it was. Example: assign 10 (flag True), then -5, and
                ' the attribute is written as -5. Assign -5 on a new instance instead, and the
                ' flag stays False and nothing is written.
                If (value = -1) Then
                    TotalImpuestosRetenidosSpecified = False
                ElseIf (value >= 0) Then
                    TotalImpuestosRetenidosSpecified = True
                End If
            End Set
        End Property

        ''' <summary>
        ''' This auto-property defaults to False, which matches the field's starting value of -1.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property TotalImpuestosRetenidosSpecified As Boolean

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property TotalImpuestosTrasladados As Decimal
            Get
                Return Me._totalImpuestosTrasladados
            End Get
            Set(ByVal value As Decimal)
                Me._totalImpuestosTrasladados = value
                ' Same three-way rule as TotalImpuestosRetenidos: -1 hides, 0 or more shows, other
                ' negatives leave the flag unchanged.
                If (value = -1) Then
                    TotalImpuestosTrasladadosSpecified = False
                ElseIf (value >= 0) Then
                    TotalImpuestosTrasladadosSpecified = True
                End If
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property TotalImpuestosTrasladadosSpecified As Boolean

    End Class

    ''' <summary>
    ''' Taxes for one Concepto, with Traslados written ahead of Retenciones. Each list is wrapped as
    ''' in Impuestos. The items use the TrasladoConcepto and RetencionConcepto layouts, which carry
    ''' Base, TipoFactor and TasaOCuota in addition to Impuesto and Importe.
    ''' </summary>
    <System.SerializableAttribute()>
    Public Class ImpuestosConcepto

        Private _traslados As List(Of TrasladoConcepto)
        Private _retenciones As List(Of RetencionConcepto)

        <System.Xml.Serialization.XmlArrayItemAttribute("Traslado", IsNullable:=False)>
        Public Property Traslados As List(Of TrasladoConcepto)
            Get
                Return Me._traslados
            End Get
            Set(ByVal value As List(Of TrasladoConcepto))
                Me._traslados = value
            End Set
        End Property

        <System.Xml.Serialization.XmlArrayItemAttribute("Retencion", IsNullable:=False)>
        Public Property Retenciones As List(Of RetencionConcepto)
            Get
                Return Me._retenciones
            End Get
            Set(ByVal value As List(Of RetencionConcepto))
                Me._retenciones = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Only NumeroPedimento reaches the XML; the ID stays in memory.
    ''' </summary>
    <System.SerializableAttribute()>
    Public Class InformacionAduanera

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property ID As String

        Private _NumeroPedimento As String

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property NumeroPedimento As String
            Get
                Return Me._NumeroPedimento
            End Get
            Set(ByVal value As String)
                Me._NumeroPedimento = value
            End Set
        End Property

    End Class

    <System.SerializableAttribute()>
    Public Class InformacionGlobal

        Private _periodicidad As String
        Private _meses As String
        ''' <summary>
        ''' Short limits the Año attribute to the Int16 range of -32768 to 32767, so a larger number
        ''' in incoming XML makes deserialization fail. It has no sentinel, so it is written as 0 if
        ''' never assigned. The attribute name is the property name, ñ included.
        ''' </summary>
        Private _año As Short

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property Periodicidad As String
            Get
                Return Me._periodicidad
            End Get
            Set(ByVal value As String)
                Me._periodicidad = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property Meses As String
            Get
                Return Me._meses
            End Get
            Set(ByVal value As String)
                Me._meses = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property Año As Short
            Get
                Return Me._año
            End Get
            Set(ByVal value As Short)
                Me._año = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Sub-entry of a Concepto, serialized in the same style. InformacionAduanera repeats as direct
    ''' child elements, Cantidad is always written, and string attributes appear unless Nothing.
    ''' </summary>
    <System.SerializableAttribute()>
    Public Class Parte

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property ID As String

        Private _informacionAduanera As List(Of InformacionAduanera)

        Private _claveProdServ As String
        Private _noIdentificacion As String
        Private _cantidad As Decimal
        Private _unidad As String
        Private _descripcion As String
        ''' <summary>
        ''' Unlike in Concepto, ValorUnitario and Importe are optional here: both start at -1, so
        ''' they are omitted until assigned.
        ''' </summary>
        Private _valorUnitario As Decimal = -1
        Private _importe As Decimal = -1

        <System.Xml.Serialization.XmlElementAttribute("InformacionAduanera")>
        Public Property InformacionAduanera As List(Of InformacionAduanera)
            Get
                Return Me._informacionAduanera
            End Get
            Set(ByVal value As List(Of InformacionAduanera))
                Me._informacionAduanera = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property ClaveProdServ As String
            Get
                Return Me._claveProdServ
            End Get
            Set(ByVal value As String)
                Me._claveProdServ = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property NoIdentificacion As String
            Get
                Return Me._noIdentificacion
            End Get
            Set(ByVal value As String)
                Me._noIdentificacion = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property Cantidad As Decimal
            Get
                Return Me._cantidad
            End Get
            Set(ByVal value As Decimal)
                Me._cantidad = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property Unidad As String
            Get
                Return Me._unidad
            End Get
            Set(ByVal value As String)
                Me._unidad = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property Descripcion As String
            Get
                Return Me._descripcion
            End Get
            Set(ByVal value As String)
                Me._descripcion = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property ValorUnitario As Decimal
            Get
                Return Me._valorUnitario
            End Get
            Set(ByVal value As Decimal)
                Me._valorUnitario = value
                ' Any value except -1 turns the attribute on, so 0 is written as
                ' ValorUnitario="0".
                If (value = -1) Then
                    ValorUnitarioSpecified = False
                Else
                    ValorUnitarioSpecified = True
                End If
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property ValorUnitarioSpecified As Boolean = False

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property Importe As Decimal
            Get
                Return Me._importe
            End Get
            Set(ByVal value As Decimal)
                Me._importe = value
                ' Same rule as ValorUnitario: -1 hides Importe, and every other value, 0 included,
                ' writes it.
                If (value = -1) Then
                    ImporteSpecified = False
                Else
                    ImporteSpecified = True
                End If
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property ImporteSpecified As Boolean = False

    End Class

    ''' <summary>
    ''' Seven string attributes. Any left as Nothing are omitted, so ResidenciaFiscal or
    ''' NumRegIdTrib, for example, drop out simply by not being set.
    ''' </summary>
    <System.SerializableAttribute()>
    Public Class Receptor

        Private _rfc As String
        Private _nombre As String
        Private _domicilioFiscalReceptor As String
        Private _residenciaFiscal As String
        Private _numRegIdTrib As String
        Private _regimenFiscalReceptor As String
        Private _usoCFDI As String

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property Rfc As String
            Get
                Return Me._rfc
            End Get
            Set(ByVal value As String)
                Me._rfc = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property Nombre As String
            Get
                Return Me._nombre
            End Get
            Set(ByVal value As String)
                Me._nombre = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property DomicilioFiscalReceptor As String
            Get
                Return Me._domicilioFiscalReceptor
            End Get
            Set(ByVal value As String)
                Me._domicilioFiscalReceptor = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property ResidenciaFiscal As String
            Get
                Return Me._residenciaFiscal
            End Get
            Set(ByVal value As String)
                Me._residenciaFiscal = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property NumRegIdTrib As String
            Get
                Return Me._numRegIdTrib
            End Get
            Set(ByVal value As String)
                Me._numRegIdTrib = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property RegimenFiscalReceptor As String
            Get
                Return Me._regimenFiscalReceptor
            End Get
            Set(ByVal value As String)
                Me._regimenFiscalReceptor = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property UsoCFDI As String
            Get
                Return Me._usoCFDI
            End Get
            Set(ByVal value As String)
                Me._usoCFDI = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Summary-level entry with only Impuesto and Importe. Importe has no sentinel, so it is always
    ''' written, as 0 when unassigned.
    ''' </summary>
    <System.SerializableAttribute()>
    Public Class Retencion

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property ID As String

        Private _impuesto As String
        Private _importe As Decimal

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property Impuesto As String
            Get
                Return Me._impuesto
            End Get
            Set(ByVal value As String)
                Me._impuesto = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property Importe As Decimal
            Get
                Return Me._importe
            End Get
            Set(ByVal value As Decimal)
                Me._importe = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' There are no Specified flags here, unlike TrasladoConcepto. All three decimals are always
    ''' written, as 0 when unassigned, and the two strings appear unless Nothing.
    ''' </summary>
    <System.SerializableAttribute()>
    Public Class RetencionConcepto

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property ID As String

        Private _base As Decimal
        Private _impuesto As String
        Private _tipoFactor As String
        Private _tasaOCuota As Decimal
        Private _importe As Decimal

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property Base As Decimal
            Get
                Return Me._base
            End Get
            Set(ByVal value As Decimal)
                Me._base = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property Impuesto As String
            Get
                Return Me._impuesto
            End Get
            Set(ByVal value As String)
                Me._impuesto = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property TipoFactor As String
            Get
                Return Me._tipoFactor
            End Get
            Set(ByVal value As String)
                Me._tipoFactor = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property TasaOCuota As Decimal
            Get
                Return Me._tasaOCuota
            End Get
            Set(ByVal value As Decimal)
                Me._tasaOCuota = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property Importe As Decimal
            Get
                Return Me._importe
            End Get
            Set(ByVal value As Decimal)
                Me._importe = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Summary-level entry. Base is always written, while TasaOCuota and Importe start at -1 and
    ''' appear only after a value other than -1 is assigned. This lets a Traslado be written with a
    ''' rate but no amount, or with neither.
    ''' </summary>
    <System.SerializableAttribute()>
    Public Class Traslado

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property ID As String

        Private _base As Decimal
        Private _impuesto As String
        Private _tipoFactor As String
        Private _tasaOCuota As Decimal = -1
        Private _importe As Decimal = -1

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property Base As Decimal
            Get
                Return Me._base
            End Get
            Set(ByVal value As Decimal)
                Me._base = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property Impuesto As String
            Get
                Return Me._impuesto
            End Get
            Set(ByVal value As String)
                Me._impuesto = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property TipoFactor As String
            Get
                Return Me._tipoFactor
            End Get
            Set(ByVal value As String)
                Me._tipoFactor = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property TasaOCuota As Decimal
            Get
                Return Me._tasaOCuota
            End Get
            Set(ByVal value As Decimal)
                ' Example: TasaOCuota = 0.16 sets the flag and writes TasaOCuota="0.16".
                ' TasaOCuota = 0 still writes "0", since only -1 means absent.
                If (value = -1) Then
                    TasaOCuotaSpecified = False
                Else
                    TasaOCuotaSpecified = True
                End If
                Me._tasaOCuota = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property TasaOCuotaSpecified As Boolean = False

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property Importe As Decimal
            Get
                Return Me._importe
            End Get
            Set(ByVal value As Decimal)
                ' Same rule for Importe: 0 is written, and -1 hides the attribute.
                If (value = -1) Then
                    ImporteSpecified = False
                Else
                    ImporteSpecified = True
                End If
                Me._importe = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property ImporteSpecified As Boolean = False

    End Class

    ''' <summary>
    ''' Same shape and -1 sentinel handling as Traslado. This is the item type for
    ''' ImpuestosConcepto.Traslados and TrasladosConcepto.ListaTraslados.
    ''' </summary>
    <System.SerializableAttribute()>
    Public Class TrasladoConcepto

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property ID As String

        Private _base As Decimal
        Private _impuesto As String
        Private _tipoFactor As String
        Private _tasaOCuota As Decimal = -1
        Private _importe As Decimal = -1

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property Base As Decimal
            Get
                Return Me._base
            End Get
            Set(ByVal value As Decimal)
                Me._base = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property Impuesto As String
            Get
                Return Me._impuesto
            End Get
            Set(ByVal value As String)
                Me._impuesto = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property TipoFactor As String
            Get
                Return Me._tipoFactor
            End Get
            Set(ByVal value As String)
                Me._tipoFactor = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property TasaOCuota As Decimal
            Get
                Return Me._tasaOCuota
            End Get
            Set(ByVal value As Decimal)
                Me._tasaOCuota = value
                ' Reading XML that has no TasaOCuota attribute never calls this setter, so the
                ' field stays -1 and the flag False. Writing the object out again keeps the
                ' attribute absent.
                If (value = -1) Then
                    TasaOCuotaSpecified = False
                Else
                    TasaOCuotaSpecified = True
                End If
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property TasaOCuotaSpecified As Boolean = False

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property Importe As Decimal
            Get
                Return Me._importe
            End Get
            Set(ByVal value As Decimal)
                Me._importe = value
                ' Same rule: -1 hides Importe, and any other value, 0 included, writes it.
                If (value = -1) Then
                    ImporteSpecified = False
                Else
                    ImporteSpecified = True
                End If
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property ImporteSpecified As Boolean = False

    End Class

    ''' <summary>
    ''' With only XmlArrayItem, the list is wrapped in an element named ListaTraslados, not
    ''' Traslados, holding one Traslado element per item. A Nothing list omits the wrapper.
    ''' </summary>
    <System.SerializableAttribute()>
    Public Class Traslados

        Private _ListaTraslados As List(Of Traslado)

        <System.Xml.Serialization.XmlArrayItemAttribute(ElementName:="Traslado")>
        Public Property ListaTraslados As List(Of Traslado)
            Get
                Return Me._ListaTraslados
            End Get
            Set(ByVal value As List(Of Traslado))
                Me._ListaTraslados = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Same wrapping as Traslados: a ListaTraslados element with one Traslado element per
    ''' TrasladoConcepto item.
    ''' </summary>
    <System.SerializableAttribute()>
    Public Class TrasladosConcepto

        Private _ListaTraslados As List(Of TrasladoConcepto)

        <System.Xml.Serialization.XmlArrayItemAttribute(ElementName:="Traslado")>
        Public Property ListaTraslados As List(Of TrasladoConcepto)
            Get
                Return Me._ListaTraslados
            End Get
            Set(ByVal value As List(Of TrasladoConcepto))
                Me._ListaTraslados = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Ten address parts, all string attributes named after their properties, with País keeping its
    ''' accent. Any left as Nothing are omitted, so an element with nothing set is written empty.
    ''' </summary>
    <System.SerializableAttribute()>
    Public Class UbicacionFiscal

        Private _Calle As String
        Private _NoExterior As String
        Private _NoInterior As String
        Private _Colonia As String
        Private _Localidad As String
        Private _Referencia As String
        Private _Municipio As String
        Private _Estado As String
        Private _País As String
        Private _CodigoPostal As String

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property Calle As String
            Get
                Return Me._Calle
            End Get
            Set(ByVal value As String)
                Me._Calle = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property NoExterior As String
            Get
                Return Me._NoExterior
            End Get
            Set(ByVal value As String)
                Me._NoExterior = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property NoInterior As String
            Get
                Return Me._NoInterior
            End Get
            Set(ByVal value As String)
                Me._NoInterior = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property Colonia As String
            Get
                Return Me._Colonia
            End Get
            Set(ByVal value As String)
                Me._Colonia = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property Localidad As String
            Get
                Return Me._Localidad
            End Get
            Set(ByVal value As String)
                Me._Localidad = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property Referencia As String
            Get
                Return Me._Referencia
            End Get
            Set(ByVal value As String)
                Me._Referencia = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property Municipio As String
            Get
                Return Me._Municipio
            End Get
            Set(ByVal value As String)
                Me._Municipio = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property Estado As String
            Get
                Return Me._Estado
            End Get
            Set(ByVal value As String)
                Me._Estado = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property País As String
            Get
                Return Me._País
            End Get
            Set(ByVal value As String)
                Me._País = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property CodigoPostal As String
            Get
                Return Me._CodigoPostal
            End Get
            Set(ByVal value As String)
                Me._CodigoPostal = value
            End Set
        End Property

    End Class

End Namespace
