' Maps the trust-lease complement to attributes of an Arrendamientoenfideicomiso root element.
' Three optional amounts use -1 to mean "not set". Their fields start at -1, and each setter
' raises or clears a companion Specified flag, which XmlSerializer checks before it writes the
' attribute. The constructor clears all three flags, so a new object omits those attributes until
' they are assigned.
Imports System.Xml.Serialization
Imports System.Xml

<Serializable()> _
<XmlRootAttribute("Arrendamientoenfideicomiso")> _
Public Class ArrendamientoEnFideicomiso

    ''' <summary>
    ''' The getter returns -1 until a real amount is assigned.
    ''' </summary>
    Private _MontTotRet As Decimal = -1
    Private _MontResFiscDistFibras As Decimal = -1
    Private _MontOtrosConceptDistr As Decimal = -1

    Public Sub New()
        MontTotRetSpecified = False
        MontResFiscDistFibrasSpecified = False
        MontOtrosConceptDistrSpecified = False
    End Sub

    <XmlAttribute("Version")>
    Public Property Version As String
    ''' <summary>
    ''' These amounts have no Specified flag, so they are always written, even when they are 0.
    ''' </summary>
    <XmlAttribute("PagProvEfecPorFiduc")>
    Public Property PagProvEfecPorFiduc As Decimal
    <XmlAttribute("RendimFideicom")>
    Public Property RendimFideicom As Decimal
    <XmlAttribute("DeduccCorresp")>
    Public Property DeduccCorresp As Decimal
    <XmlAttribute("MontTotRet")>
    Public Property MontTotRet As Decimal
        Get
            Return _MontTotRet
        End Get
        Set(value As Decimal)
            ' Assigning -1 clears the flag but keeps the stored amount. For example, after setting
            ' 500 and then -1, the getter still returns 500, but the attribute is omitted.
            If value <> -1D Then
                _MontTotRet = value
                MontTotRetSpecified = True
            Else
                MontTotRetSpecified = False
            End If
        End Set
    End Property
    ''' <summary>
    ''' The flag never appears in the XML itself.
    ''' </summary>
    <XmlIgnoreAttribute()>
    Public Property MontTotRetSpecified As Boolean

    <XmlAttribute("MontResFiscDistFibras")>
    Public Property MontResFiscDistFibras As Decimal
        Get
            Return _MontResFiscDistFibras
        End Get
        Set(value As Decimal)
            If value <> -1D Then
                _MontResFiscDistFibras = value
                MontResFiscDistFibrasSpecified = True
            Else
                MontResFiscDistFibrasSpecified = False
            End If
        End Set
    End Property
    <XmlIgnoreAttribute()>
    Public Property MontResFiscDistFibrasSpecified As Boolean

    <XmlAttribute("MontOtrosConceptDistr")>
    Public Property MontOtrosConceptDistr As Decimal
        Get
            Return _MontOtrosConceptDistr
        End Get
        Set(value As Decimal)
            If value <> -1D Then
                _MontOtrosConceptDistr = value
                MontOtrosConceptDistrSpecified = True
            Else
                MontOtrosConceptDistrSpecified = False
            End If
        End Set
    End Property
    <XmlIgnoreAttribute()>
    Public Property MontOtrosConceptDistrSpecified As Boolean
    <XmlAttribute("DescrMontOtrosConceptDistr")>
    Public Property DescrMontOtrosConceptDistr As String

End Class
