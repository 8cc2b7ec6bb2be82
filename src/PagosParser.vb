' Defines the object model that XmlSerializer maps to and from a payments XML structure: a totals
' block, each payment, the documents it settles, and the retention and transfer tax lines at
' document and payment level. A PagosPago20 holds lists of PagosPagoDoctoRelacionado20 and
' PagosPagoImpuestosP. Each related document owns one PagosPagoDoctoRelacionadoImpuestosDR, whose
' lists hold per-document retention and transfer lines. PagosPagoImpuestosP holds the
' payment-level retention and transfer lists. Optional Decimal attributes share one convention:
' the backing field starts at -1, and the setter flips a paired XmlIgnore'd Specified flag that
' decides whether the attribute is written. The classes only store values; nothing here computes,
' totals or validates amounts.
Imports System.Xml.Serialization
#Region "CFDI PAGOS 2.0"
''' <summary>
''' Totals block for all payments; every optional total follows the -1 sentinel and Specified-flag
''' convention, while MontoTotalPagos has no flag.
''' </summary>
<Serializable()> _
Public Class PagosTotales

    ''' <summary>
    ''' The -1 start value marks "not set" for this and the other totals below. Field initializers
    ''' bypass the setters, and the Specified flags also start False, so a fresh instance writes
    ''' none of these attributes.
    ''' </summary>
    Private _totalRetencionesIVA As Decimal = -1
    Private _totalRetencionesISR As Decimal = -1
    Private _totalRetencionesIEPS As Decimal = -1
    Private _totalTrasladosBaseIVA16 As Decimal = -1
    Private _totalTrasladosImpuestoIVA16 As Decimal = -1
    Private _totalTrasladosBaseIVA8 As Decimal = -1
    Private _totalTrasladosImpuestoIVA8 As Decimal = -1
    Private _totalTrasladosBaseIVA0 As Decimal = -1
    Private _totalTrasladosImpuestoIVA0 As Decimal = -1
    Private _totalTrasladosBaseIVAExento As Decimal = -1
    ''' <summary>
    ''' No sentinel here, so an untouched instance serializes MontoTotalPagos as 0.
    ''' </summary>
    Private _montoTotalPagos As Decimal

    ''' <summary>
    ''' Setter rule shared by the totals: -1 clears the flag, and any value &gt;= 0 sets it. The
    ''' value is stored in every case. Setting 0 writes TotalRetencionesIVA="0", and setting -1
    ''' afterwards drops the attribute. Another negative such as -2 leaves the flag as it was: after
    ''' 5 then -2, the flag stays True and "-2" is written.
    ''' </summary>
    <XmlAttribute()> _
    Public Property TotalRetencionesIVA() As Decimal
        Get
            Return _totalRetencionesIVA
        End Get
        Set(ByVal value As Decimal)
            If value = -1 Then
                Me.TotalRetencionesIVASpecified = False
            ElseIf value >= 0 Then
                Me.TotalRetencionesIVASpecified = True
            End If
            _totalRetencionesIVA = value
        End Set
    End Property
    ''' <summary>
    ''' XmlSerializer pairs a public Boolean named &lt;Property&gt;Specified with &lt;Property&gt;
    ''' and writes the attribute only when it is True. XmlIgnore keeps the flag itself out of the
    ''' XML. Assigning the flag directly overrides the setter's choice.
    ''' </summary>
    <XmlIgnore()> _
    Public Property TotalRetencionesIVASpecified() As Boolean = False
    <XmlAttribute()> _
    Public Property TotalRetencionesISR() As Decimal
        Get
            Return _totalRetencionesISR
        End Get
        Set(ByVal value As Decimal)
            If value = -1 Then
                Me.TotalRetencionesISRSpecified = False
            ElseIf (value >= 0) Then
                Me.TotalRetencionesISRSpecified = True
            End If
            _totalRetencionesISR = value
        End Set
    End Property
    <XmlIgnore()> _
    Public Property TotalRetencionesISRSpecified() As Boolean = False
    <XmlAttribute()> _
    Public Property TotalRetencionesIEPS() As Decimal
        Get
            Return _totalRetencionesIEPS
        End Get
        Set(ByVal value As Decimal)
            If value = -1 Then
                Me.TotalRetencionesIEPSSpecified = False
            ElseIf value >= 0 Then
                Me.TotalRetencionesIEPSSpecified = True
            End If
            _totalRetencionesIEPS = value
        End Set
    End Property
    <XmlIgnore()> _
    Public Property TotalRetencionesIEPSSpecified() As Boolean = False
    <XmlAttribute()> _
    Public Property TotalTrasladosBaseIVA16() As Decimal
        Get
            Return _totalTrasladosBaseIVA16
        End Get
        Set(ByVal value As Decimal)
            If value = -1 Then
                Me.TotalTrasladosBaseIVA16Specified = False
            ElseIf value >= 0 Then
                Me.TotalTrasladosBaseIVA16Specified = True
            End If
            _totalTrasladosBaseIVA16 = value
        End Set
    End Property
    <XmlIgnore()> _
    Public Property TotalTrasladosBaseIVA16Specified() As Boolean = False
    <XmlAttribute()> _
    Public Property TotalTrasladosImpuestoIVA16() As Decimal
        Get
            Return _totalTrasladosImpuestoIVA16
        End Get
        Set(ByVal value As Decimal)
            If value = -1 Then
                Me.TotalTrasladosImpuestoIVA16Specified = False
            ElseIf value >= 0 Then
                Me.TotalTrasladosImpuestoIVA16Specified = True
            End If
            _totalTrasladosImpuestoIVA16 = value
        End Set
    End Property
    <XmlIgnore()> _
    Public Property TotalTrasladosImpuestoIVA16Specified() As Boolean = False
    <XmlAttribute()> _
    Public Property TotalTrasladosBaseIVA8() As Decimal
        Get
            Return _totalTrasladosBaseIVA8
        End Get
        Set(ByVal value As Decimal)
            If value = -1 Then
                Me.TotalTrasladosBaseIVA8Specified = False
            ElseIf value >= 0 Then
                Me.TotalTrasladosBaseIVA8Specified = True
            End If
            _totalTrasladosBaseIVA8 = value
        End Set
    End Property
    <XmlIgnore()> _
    Public Property TotalTrasladosBaseIVA8Specified() As Boolean = False
    <XmlAttribute()> _
    Public Property TotalTrasladosImpuestoIVA8() As Decimal
        Get
            Return _totalTrasladosImpuestoIVA8
        End Get
        Set(ByVal value As Decimal)
            If value = -1 Then
                Me.TotalTrasladosImpuestoIVA8Specified = False
            ElseIf value >= 0 Then
                Me.TotalTrasladosImpuestoIVA8Specified = True
            End If
            _totalTrasladosImpuestoIVA8 = value
        End Set
    End Property
    <XmlIgnore()> _
    Public Property TotalTrasladosImpuestoIVA8Specified() As Boolean = False
    <XmlAttribute()> _
    Public Property TotalTrasladosBaseIVA0() As Decimal
        Get
            Return _totalTrasladosBaseIVA0
        End Get
        Set(ByVal value As Decimal)
            If value = -1 Then
                Me.TotalTrasladosBaseIVA0Specified = False
            ElseIf value >= 0 Then
                Me.TotalTrasladosBaseIVA0Specified = True
            End If
            _totalTrasladosBaseIVA0 = value
        End Set
    End Property
    <XmlIgnore()> _
    Public Property TotalTrasladosBaseIVA0Specified() As Boolean = False
    <XmlAttribute()> _
    Public Property TotalTrasladosImpuestoIVA0() As Decimal
        Get
            Return _totalTrasladosImpuestoIVA0
        End Get
        Set(ByVal value As Decimal)
            ' Unlike the other totals, this setter uses a plain Else, so any value other than -1
            ' sets the flag, negatives included. For example, -3 is stored and written as "-3".
            If value = -1 Then
                Me.TotalTrasladosImpuestoIVA0Specified = False
            Else
                Me.TotalTrasladosImpuestoIVA0Specified = True
            End If
            _totalTrasladosImpuestoIVA0 = value
        End Set
    End Property
    <XmlIgnore()> _
    Public Property TotalTrasladosImpuestoIVA0Specified() As Boolean = False
    <XmlAttribute()> _
    Public Property TotalTrasladosBaseIVAExento() As Decimal
        Get
            Return _totalTrasladosBaseIVAExento
        End Get
        Set(ByVal value As Decimal)
            If value = -1 Then
                Me.TotalTrasladosBaseIVAExentoSpecified = False
            ElseIf value >= 0 Then
                Me.TotalTrasladosBaseIVAExentoSpecified = True
            End If
            _totalTrasladosBaseIVAExento = value
        End Set
    End Property
    <XmlIgnore()> _
    Public Property TotalTrasladosBaseIVAExentoSpecified() As Boolean = False
    ''' <summary>
    ''' Always written because it has no Specified partner. The value is stored exactly as given.
    ''' </summary>
    <XmlAttribute()> _
    Public Property MontoTotalPagos() As Decimal
        Get
            Return _montoTotalPagos
        End Get
        Set(ByVal value As Decimal)
            _montoTotalPagos = value
        End Set
    End Property

    ''' <summary>
    ''' XmlSerializer needs a public parameterless constructor to create instances while reading
    ''' XML.
    ''' </summary>
    Public Sub New()

    End Sub
End Class

''' <summary>
''' One payment. Its scalar attributes are stored as given, TipoCambioP is the only optional
''' Decimal, and two lists carry the related documents and payment-level taxes as child elements.
''' </summary>
<Serializable()> _
Public Class PagosPago20

    ''' <summary>
    ''' Both lists stay Nothing until assigned. XmlSerializer writes no child elements for a Nothing
    ''' list, and callers must create the list before adding items.
    ''' </summary>
    Private _doctoRelacionado As List(Of PagosPagoDoctoRelacionado20)
    Private _impuestosP As List(Of PagosPagoImpuestosP)
    Private _fechaPago As String
    Private _formaDePagoP As String
    Private _monedaP As String
    ''' <summary>
    ''' -1 means no exchange rate. With TipoCambioPSpecified False, the TipoCambioP attribute is
    ''' left out.
    ''' </summary>
    Private _tipoCambioP As Decimal = -1
    Private _monto As Decimal
    Private _numOperacion As String
    Private _rfcEmisorCtaOrd As String
    Private _nomBancoOrdExt As String
    Private _ctaOrdenante As String
    Private _rfcEmisorCtaBen As String
    Private _ctaBeneficiario As String
    Private _tipoCadPago As String
    Private _certPago As String
    Private _cadPago As String
    Private _selloPago As String

    ''' <summary>
    ''' In-memory identifier only. XmlIgnore keeps it out of the XML, so it never survives a
    ''' serialize and deserialize round trip.
    ''' </summary>
    <XmlIgnore()> _
    Public Property ID() As String
    ''' <summary>
    ''' XmlElement on a list writes each item as its own DoctoRelacionado element directly under the
    ''' payment, with no wrapper element. Reading collects every such sibling back into the list in
    ''' document order.
    ''' </summary>
    <XmlElement("DoctoRelacionado")> _
    Public Property DoctoRelacionado() As List(Of PagosPagoDoctoRelacionado20)
        Get
            Return _doctoRelacionado
        End Get
        Set(ByVal value As List(Of PagosPagoDoctoRelacionado20))
            _doctoRelacionado = value
        End Set
    End Property
    ''' <summary>
    ''' Same flat layout as DoctoRelacionado: each list item becomes a repeated ImpuestosP element
    ''' under the payment.
    ''' </summary>
    <XmlElement("ImpuestosP")> _
    Public Property ImpuestosP() As List(Of PagosPagoImpuestosP)
        Get
            Return _impuestosP
        End Get
        Set(ByVal value As List(Of PagosPagoImpuestosP))
            _impuestosP = value
        End Set
    End Property
    <XmlAttribute()> _
    Public Property FechaPago() As String
        Get
            Return _fechaPago
        End Get
        Set(ByVal value As String)
            _fechaPago = value
        End Set
    End Property
    <XmlAttribute()> _
    Public Property FormaDePagoP() As String
        Get
            Return _formaDePagoP
        End Get
        Set(ByVal value As String)
            _formaDePagoP = value
        End Set
    End Property
    <XmlAttribute()> _
    Public Property MonedaP() As String
        Get
            Return _monedaP
        End Get
        Set(ByVal value As String)
            _monedaP = value
        End Set
    End Property
    <XmlAttribute()> _
    Public Property TipoCambioP() As Decimal
        Get
            Return _tipoCambioP
        End Get
        Set(ByVal value As Decimal)
            ' This setter differs from the sentinel pattern elsewhere. -1 and values >= 0 are
            ' stored and set the flag, but any other negative is ignored entirely. Setting 20.5
            ' and then -3 keeps 20.5 with the flag True.
            If value = -1 Then
                Me.TipoCambioPSpecified = False
                _tipoCambioP = value
            ElseIf value >= 0 Then
                _tipoCambioP = value
                Me.TipoCambioPSpecified = True
            End If
        End Set
    End Property
    <XmlIgnore()> _
    Public Property TipoCambioPSpecified() As Boolean = False
    ''' <summary>
    ''' Required-style amount with no Specified flag: always written, and 0 when never set.
    ''' </summary>
    <XmlAttribute()> _
    Public Property Monto() As Decimal
        Get
            Return _monto
        End Get
        Set(ByVal value As Decimal)
            _monto = value
        End Set
    End Property
    <XmlAttribute()> _
    Public Property NumOperacion() As String
        Get
            Return _numOperacion
        End Get
        Set(ByVal value As String)
            _numOperacion = value
        End Set
    End Property
    <XmlAttribute()> _
    Public Property RfcEmisorCtaOrd() As String
        Get
            Return _rfcEmisorCtaOrd
        End Get
        Set(ByVal value As String)
            _rfcEmisorCtaOrd = value
        End Set
    End Property
    <XmlAttribute()> _
    Public Property NomBancoOrdExt() As String
        Get
            Return _nomBancoOrdExt
        End Get
        Set(ByVal value As String)
            _nomBancoOrdExt = value
        End Set
    End Property
    <XmlAttribute()> _
    Public Property CtaOrdenante() As String
        Get
            Return _ctaOrdenante
        End Get
        Set(ByVal value As String)
            _ctaOrdenante = value
        End Set
    End Property
    <XmlAttribute()> _
    Public Property RfcEmisorCtaBen() As String
        Get
            Return _rfcEmisorCtaBen
        End Get
        Set(ByVal value As String)
            _rfcEmisorCtaBen = value
        End Set
    End Property
    <XmlAttribute()> _
    Public Property CtaBeneficiario() As String
        Get
            Return _ctaBeneficiario
        End Get
        Set(ByVal value As String)
            _ctaBeneficiario = value
        End Set
    End Property
    <XmlAttribute()> _
    Public Property TipoCadPago() As String
        Get
            Return _tipoCadPago
        End Get
        Set(ByVal value As String)
            _tipoCadPago = value
        End Set
    End Property
    <XmlAttribute()> _
    Public Property CertPago() As String
        Get
            Return _certPago
        End Get
        Set(ByVal value As String)
            _certPago = value
        End Set
    End Property
    <XmlAttribute()> _
    Public Property CadPago() As String
        Get
            Return _cadPago
        End Get
        Set(ByVal value As String)
            _cadPago = value
        End Set
    End Property
    <XmlAttribute()> _
    Public Property SelloPago() As String
        Get
            Return _selloPago
        End Get
        Set(ByVal value As String)
            _selloPago = value
        End Set
    End Property

End Class

''' <summary>
''' One settled document inside a payment. EquivalenciaDR is its only optional Decimal, and
''' ImpuestosDR nests the document-level tax lines.
''' </summary>
<Serializable()> _
Public Class PagosPagoDoctoRelacionado20

    Private _impuestosDR As PagosPagoDoctoRelacionadoImpuestosDR
    Private _idDocumento As String
    Private _serie As String
    Private _folio As String
    Private _monedaDR As String
    ''' <summary>
    ''' -1 means no equivalence value. Through the flag below, the attribute is omitted until a
    ''' value &gt;= 0 is set.
    ''' </summary>
    Private _equivalenciaDR As Decimal = -1
    Private _numParcialidad As String
    Private _impSaldoAnt As Decimal
    Private _impPagado As Decimal
    Private _impSaldoInsoluto As Decimal
    Private _objetoImpDR As String


    ''' <summary>
    ''' Kept only in memory; XmlIgnore excludes it from the XML.
    ''' </summary>
    <XmlIgnore()> _
    Public Property ID() As String
    ''' <summary>
    ''' Without an XmlAttribute or XmlElement name, XmlSerializer writes this as a child element
    ''' named ImpuestosDR after the property. When it is Nothing, no element is written.
    ''' </summary>
    Public Property ImpuestosDR() As PagosPagoDoctoRelacionadoImpuestosDR
        Get
            Return _impuestosDR
        End Get
        Set(ByVal value As PagosPagoDoctoRelacionadoImpuestosDR)
            _impuestosDR = value
        End Set
    End Property
    <XmlAttribute()> _
    Public Property IdDocumento() As String
        Get
            Return _idDocumento
        End Get
        Set(ByVal value As String)
            _idDocumento = value
        End Set
    End Property
    <XmlAttribute()> _
    Public Property Serie() As String
        Get
            Return _serie
        End Get
        Set(ByVal value As String)
            _serie = value
        End Set
    End Property
    <XmlAttribute()> _
    Public Property Folio() As String
        Get
            Return _folio
        End Get
        Set(ByVal value As String)
            _folio = value
        End Set
    End Property
    <XmlAttribute()> _
    Public Property MonedaDR() As String
        Get
            Return _monedaDR
        End Get
        Set(ByVal value As String)
            _monedaDR = value
        End Set
    End Property
    <XmlAttribute()> _
    Public Property EquivalenciaDR() As Decimal
        Get
            Return _equivalenciaDR
        End Get
        Set(ByVal value As Decimal)
            ' -1 clears the flag and >= 0 sets it. Another negative keeps the previous flag but is
            ' still stored, so it is written if the flag was already True.
            If value = -1 Then
                Me.EquivalenciaDRSpecified = False
            ElseIf value >= 0 Then
                Me.EquivalenciaDRSpecified = True
            End If
            _equivalenciaDR = value
        End Set
    End Property
    <XmlIgnore()> _
    Public Property EquivalenciaDRSpecified() As Boolean = False
    ''' <summary>
    ''' Held as a String but typed xs:integer in the serializer's mapping. The text is written as
    ''' assigned, so callers supply a whole-number string.
    ''' </summary>
    <XmlAttribute(DataType:="integer")> _
    Public Property NumParcialidad() As String
        Get
            Return _numParcialidad
        End Get
        Set(ByVal value As String)
            _numParcialidad = value
        End Set
    End Property
    ''' <summary>
    ''' ImpSaldoAnt, ImpPagado and ImpSaldoInsoluto have no sentinel and are always written (0 when
    ''' unset). No relation among the three is computed or checked in this class.
    ''' </summary>
    <XmlAttribute()> _
    Public Property ImpSaldoAnt() As Decimal
        Get
            Return _impSaldoAnt
        End Get
        Set(ByVal value As Decimal)
            _impSaldoAnt = value
        End Set
    End Property
    <XmlAttribute()> _
    Public Property ImpPagado() As Decimal
        Get
            Return _impPagado
        End Get
        Set(ByVal value As Decimal)
            _impPagado = value
        End Set
    End Property
    <XmlAttribute()> _
    Public Property ImpSaldoInsoluto() As Decimal
        Get
            Return _impSaldoInsoluto
        End Get
        Set(ByVal value As Decimal)
            _impSaldoInsoluto = value
        End Set
    End Property
    ''' <summary>
    ''' Stored and written as given; a Nothing string produces no attribute.
    ''' </summary>
    <XmlAttribute()> _
    Public Property ObjetoImpDR() As String
        Get
            Return _objetoImpDR
        End Get
        Set(ByVal value As String)
            _objetoImpDR = value
        End Set
    End Property

End Class
''' <summary>
''' Container for one document's tax lines. It holds two independent lists that serialize as wrapper
''' elements.
''' </summary>
<Serializable()> _
Public Class PagosPagoDoctoRelacionadoImpuestosDR

    Private _retencionesDR As List(Of PagosPagoDoctoRelacionadoImpuestosDRRetencionDR)
    ''' <summary>
    ''' XmlArrayItem produces a RetencionesDR wrapper element, named after the property, holding one
    ''' RetencionDR element per item. A Nothing list omits the wrapper, while an empty list writes
    ''' an empty wrapper. IsNullable lets Nothing items be written as nil elements.
    ''' </summary>
    <XmlArrayItem("RetencionDR", IsNullable:=True)> _
    Public Property RetencionesDR() As List(Of PagosPagoDoctoRelacionadoImpuestosDRRetencionDR)
        Get
            Return _retencionesDR
        End Get
        Set(ByVal value As List(Of PagosPagoDoctoRelacionadoImpuestosDRRetencionDR))
            _retencionesDR = value
        End Set
    End Property
    ''' <summary>
    ''' Nothing until a caller assigns a list; the TrasladosDR wrapper is then written the same way
    ''' as RetencionesDR.
    ''' </summary>
    Private _trasladosDR As List(Of PagosPagoDoctoRelacionadoImpuestosDRTrasladoDR)
    ''' <summary>
    ''' Same wrapper layout as RetencionesDR, with TrasladoDR as the item element name.
    ''' </summary>
    <XmlArrayItem("TrasladoDR", IsNullable:=True)> _
    Public Property TrasladosDR() As List(Of PagosPagoDoctoRelacionadoImpuestosDRTrasladoDR)
        Get
            Return _trasladosDR
        End Get
        Set(ByVal value As List(Of PagosPagoDoctoRelacionadoImpuestosDRTrasladoDR))
            _trasladosDR = value
        End Set
    End Property

    Public Sub New()

    End Sub
End Class
''' <summary>
''' Document-level retention line. None of its attributes has a sentinel, so each Decimal is always
''' written (0 when unset) and each String is written unless it is Nothing.
''' </summary>
<Serializable()> _
Public Class PagosPagoDoctoRelacionadoImpuestosDRRetencionDR

    Private _baseDR As Decimal
    <XmlAttribute()> _
    Public Property BaseDR() As Decimal
        Get
            Return _baseDR
        End Get
        Set(ByVal value As Decimal)
            _baseDR = value
        End Set
    End Property
    Private _impuestoDR As String
    <XmlAttribute()> _
    Public Property ImpuestoDR() As String
        Get
            Return _impuestoDR
        End Get
        Set(ByVal value As String)
            _impuestoDR = value
        End Set
    End Property
    Private _tipoFactorDR As String
    <XmlAttribute()> _
    Public Property TipoFactorDR() As String
        Get
            Return _tipoFactorDR
        End Get
        Set(ByVal value As String)
            _tipoFactorDR = value
        End Set
    End Property
    Private _tasaOCuotaDR As Decimal
    <XmlAttribute()> _
    Public Property TasaOCuotaDR() As Decimal
        Get
            Return _tasaOCuotaDR
        End Get
        Set(ByVal value As Decimal)
            _tasaOCuotaDR = value
        End Set
    End Property
    Private _importeDR As Decimal
    <XmlAttribute()> _
    Public Property ImporteDR() As Decimal
        Get
            Return _importeDR
        End Get
        Set(ByVal value As Decimal)
            _importeDR = value
        End Set
    End Property

    Public Sub New()

    End Sub
End Class
''' <summary>
''' Document-level transfer line. BaseDR, ImpuestoDR and TipoFactorDR are written as given, while
''' TasaOCuotaDR and ImporteDR are optional through the -1 sentinel.
''' </summary>
<Serializable()> _
Public Class PagosPagoDoctoRelacionadoImpuestosDRTrasladoDR

    Private _baseDR As Decimal
    <XmlAttribute()> _
    Public Property BaseDR() As Decimal
        Get
            Return _baseDR
        End Get
        Set(ByVal value As Decimal)
            _baseDR = value
        End Set
    End Property
    Private _impuestoDR As String
    <XmlAttribute()> _
    Public Property ImpuestoDR() As String
        Get
            Return _impuestoDR
        End Get
        Set(ByVal value As String)
            _impuestoDR = value
        End Set
    End Property
    Private _tipoFactorDR As String
    <XmlAttribute()> _
    Public Property TipoFactorDR() As String
        Get
            Return _tipoFactorDR
        End Get
        Set(ByVal value As String)
            _tipoFactorDR = value
        End Set
    End Property
    ''' <summary>
    ''' -1 start value plus a False flag means a new transfer line writes no TasaOCuotaDR attribute.
    ''' This differs from RetencionDR, where the rate is always present.
    ''' </summary>
    Private _tasaOCuotaDR As Decimal = -1
    <XmlAttribute()> _
    Public Property TasaOCuotaDR() As Decimal
        Get
            Return _tasaOCuotaDR
        End Get
        Set(ByVal value As Decimal)
            ' Example: 0.16 sets the flag and writes TasaOCuotaDR="0.16", and -1 removes it again.
            ' Other negatives are stored but leave the flag unchanged.
            If value = -1 Then
                Me.TasaOCuotaDRSpecified = False
            ElseIf value >= 0 Then
                Me.TasaOCuotaDRSpecified = True
            End If
            _tasaOCuotaDR = value
        End Set
    End Property
    <XmlIgnore()> _
    Public Property TasaOCuotaDRSpecified() As Boolean = False
    ''' <summary>
    ''' Optional in the same way as TasaOCuotaDR: omitted until a value &gt;= 0 is assigned.
    ''' </summary>
    Private _importeDR As Decimal = -1
    <XmlAttribute()> _
    Public Property ImporteDR() As Decimal
        Get
            Return _importeDR
        End Get
        Set(ByVal value As Decimal)
            ' Same rule as TasaOCuotaDR: -1 hides the attribute and >= 0 shows it. Each flag
            ' follows only its own property, so a rate can be written without an amount, or the
            ' reverse.
            If value = -1 Then
                Me.ImporteDRSpecified = False
            ElseIf value >= 0 Then
                Me.ImporteDRSpecified = True
            End If
            _importeDR = value
        End Set
    End Property
    <XmlIgnore()> _
    Public Property ImporteDRSpecified() As Boolean = False

    Public Sub New()

    End Sub
End Class

''' <summary>
''' Payment-level tax container, parallel to PagosPagoDoctoRelacionadoImpuestosDR but with an
''' in-memory ID and P-suffixed names.
''' </summary>
<Serializable()> _
Public Class PagosPagoImpuestosP

    ''' <summary>
    ''' XmlIgnore excludes this identifier from the XML output.
    ''' </summary>
    <XmlIgnore()> _
    Public Property ID() As String
    Private _retencionesP As List(Of PagosPagoImpuestosPRetencionP)
    ''' <summary>
    ''' Written as a RetencionesP wrapper holding RetencionP items. A Nothing list omits the
    ''' wrapper, and IsNullable allows nil entries.
    ''' </summary>
    <XmlArrayItem("RetencionP", IsNullable:=True)> _
    Public Property RetencionesP() As List(Of PagosPagoImpuestosPRetencionP)
        Get
            Return _retencionesP
        End Get
        Set(ByVal value As List(Of PagosPagoImpuestosPRetencionP))
            _retencionesP = value
        End Set
    End Property
    Private _trasladosP As List(Of PagosPagoImpuestosPTrasladoP)
    ''' <summary>
    ''' Same wrapper layout with TrasladoP items. It stays Nothing, and unwritten, until assigned.
    ''' </summary>
    <XmlArrayItem("TrasladoP", IsNullable:=True)> _
    Public Property TrasladosP() As List(Of PagosPagoImpuestosPTrasladoP)
        Get
            Return _trasladosP
        End Get
        Set(ByVal value As List(Of PagosPagoImpuestosPTrasladoP))
            _trasladosP = value
        End Set
    End Property

    Public Sub New()

    End Sub
End Class
''' <summary>
''' Payment-level retention line with only a tax identifier and an amount. ImporteP has no sentinel
''' and is always written.
''' </summary>
<Serializable()> _
Public Class PagosPagoImpuestosPRetencionP

    ''' <summary>
    ''' In-memory only; XmlIgnore keeps it out of the XML.
    ''' </summary>
    <XmlIgnore()> _
    Public Property ID() As String
    Private _impuestoP As String
    <XmlAttribute()> _
    Public Property ImpuestoP() As String
        Get
            Return _impuestoP
        End Get
        Set(ByVal value As String)
            _impuestoP = value
        End Set
    End Property
    Private _importeP As Decimal
    <XmlAttribute()> _
    Public Property ImporteP() As Decimal
        Get
            Return _importeP
        End Get
        Set(ByVal value As Decimal)
            _importeP = value
        End Set
    End Property

    ''' <summary>
    ''' Public parameterless constructor that XmlSerializer uses to create each RetencionP while
    ''' reading.
    ''' </summary>
    Public Sub New()

    End Sub
End Class
#End Region
