Imports System.Xml.Serialization
Imports System.Xml


''' <summary>
''' NoBeneficiario and Beneficiario are child elements, and each is omitted when Nothing, so setting
''' only one produces only that element. Version and EsBenefEfectDelCobro are attributes and do not
''' affect the element order.
''' </summary>
<Serializable()> Public Class Pagosaextranjeros
    ''' <summary>
    ''' The fields hold whatever the setters receive, with no validation or copying. Child objects
    ''' are shared by reference with the caller that assigned them.
    ''' </summary>
    Private _Version As String
    Private _NoBeneficiario As NoBeneficiario
    Private _Beneficiario As PagosaextranjerosBeneficiario
    Private _EsBenefEfectDelCobro As String

    ''' <summary>
    ''' Child elements follow the order in which XmlSerializer finds the properties, which in
    ''' practice is their declaration order. NoBeneficiario therefore precedes Beneficiario when
    ''' both are set, and reordering these two properties can change the output.
    ''' </summary>
    Public Property NoBeneficiario() As NoBeneficiario
        Get
            Return _NoBeneficiario
        End Get
        Set(ByVal value As NoBeneficiario)
            _NoBeneficiario = value
        End Set
    End Property
    ''' <summary>
    ''' The element takes the property name, Beneficiario, not the class name
    ''' PagosaextranjerosBeneficiario.
    ''' </summary>
    Public Property Beneficiario() As PagosaextranjerosBeneficiario
        Get
            ' Returning the stored instance lets a caller fill its attributes after assigning it,
            ' and changes made that way appear in the next serialization.
            Return _Beneficiario
        End Get
        Set(ByVal value As PagosaextranjerosBeneficiario)
            _Beneficiario = value
        End Set
    End Property
    ''' <summary>
    ''' Version is a plain String with no default, so it is omitted unless a caller sets it.
    ''' </summary>
    <XmlAttribute()> Public Property Version() As String
        Get
            Return _Version
        End Get
        Set(ByVal value As String)
            _Version = value
        End Set
    End Property
    ''' <summary>
    ''' Any text is stored and written unchanged, including a value that disagrees with which of the
    ''' two child elements is set.
    ''' </summary>
    <XmlAttribute()> Public Property EsBenefEfectDelCobro() As String
        Get
            Return _EsBenefEfectDelCobro
        End Get
        Set(ByVal value As String)
            _EsBenefEfectDelCobro = value
        End Set
    End Property

End Class
''' <summary>
''' Serialized as the NoBeneficiario child of Pagosaextranjeros, taking its name from that property.
''' Its three String attributes are each omitted when Nothing and written even when empty.
''' </summary>
<Serializable()> Public Class NoBeneficiario
    Private _PaisDeResidParaEfecFisc As String
    Private _ConceptoPago As String
    Private _DescripcionConcepto As String

    ''' <summary>
    ''' The value is written as given, with no lookup or length check.
    ''' </summary>
    <XmlAttribute()> Public Property PaisDeResidParaEfecFisc() As String
        Get
            Return _PaisDeResidParaEfecFisc
        End Get
        Set(ByVal value As String)
            _PaisDeResidParaEfecFisc = value
        End Set
    End Property
    <XmlAttribute()> Public Property ConceptoPago() As String
        Get
            Return _ConceptoPago
        End Get
        Set(ByVal value As String)
            _ConceptoPago = value
        End Set
    End Property
    <XmlAttribute()> Public Property DescripcionConcepto() As String
        Get
            Return _DescripcionConcepto
        End Get
        Set(ByVal value As String)
            _DescripcionConcepto = value
        End Set
    End Property

End Class
''' <summary>
''' ConceptoPago and DescripcionConcepto repeat the ones on NoBeneficiario. Each class holds and
''' writes its own copy.
''' </summary>
<Serializable()> Public Class PagosaextranjerosBeneficiario
    ''' <summary>
    ''' RFC and CURP are independent attributes. Either, both or neither may be written, since
    ''' nothing here requires one when the other is missing.
    ''' </summary>
    Private _RFC As String
    Private _CURP As String
    Private _NomDenRazSocB As String
    Private _ConceptoPago As String
    Private _DescripcionConcepto As String

    <XmlAttribute()> Public Property RFC() As String
        Get
            Return _RFC
        End Get
        Set(ByVal value As String)
            _RFC = value
        End Set
    End Property
    <XmlAttribute()> Public Property CURP() As String
        Get
            Return _CURP
        End Get
        Set(ByVal value As String)
            _CURP = value
        End Set
    End Property
    ''' <summary>
    ''' A name containing characters such as &amp; or " is escaped by XmlSerializer when written and
    ''' restored on reading, so callers assign the plain text.
    ''' </summary>
    <XmlAttribute()> Public Property NomDenRazSocB() As String
        Get
            Return _NomDenRazSocB
        End Get
        Set(ByVal value As String)
            _NomDenRazSocB = value
        End Set
    End Property
    <XmlAttribute()> Public Property ConceptoPago() As String
        Get
            Return _ConceptoPago
        End Get
        Set(ByVal value As String)
            _ConceptoPago = value
        End Set
    End Property
    <XmlAttribute()> Public Property DescripcionConcepto() As String
        Get
            Return _DescripcionConcepto
        End Get
        Set(ByVal value As String)
            _DescripcionConcepto = value
        End Set
    End Property

End Class
''' <summary>
''' All Strings, so amounts and the HuboRetiros flags are written as given and dropped when Nothing.
''' Each ...Per property is a separate attribute from its counterpart without the suffix, and
''' setting one never fills the other.
''' </summary>
<Serializable()> Public Class PlanesDeRetiro
    ''' <summary>
    ''' This Version is a separate attribute from the Version of the other classes in this file, and
    ''' each instance carries its own value.
    ''' </summary>
    Private _Version As String
    Private _SistemaFinanc As String
    Private _MontTotAportAnioInmAnterior As String
    ''' <summary>
    ''' The attribute is written under this exact property name, so the property cannot be renamed
    ''' without changing both what is emitted and what is read back.
    ''' </summary>
    Private _MontIntRealesDevengAniooInmAnt As String
    Private _HuboRetirosAnioInmAntPer As String
    Private _MontTotRetiradoAnioInmAntPer As String
    Private _MontTotExentRetiradoAnioInmAnt As String
    Private _MontTotExedenteAnioInmAnt As String
    Private _HuboRetirosAnioInmAnt As String
    Private _MontTotRetiradoAnioInmAnt As String

    <XmlAttribute()> Public Property Version() As String
        Get
            Return _Version
        End Get
        Set(ByVal value As String)
            _Version = value
        End Set
    End Property
    <XmlAttribute()> Public Property SistemaFinanc() As String
        Get
            Return _SistemaFinanc
        End Get
        Set(ByVal value As String)
            _SistemaFinanc = value
        End Set
    End Property
    <XmlAttribute()> Public Property MontTotAportAnioInmAnterior() As String
        Get
            Return _MontTotAportAnioInmAnterior
        End Get
        Set(ByVal value As String)
            _MontTotAportAnioInmAnterior = value
        End Set
    End Property
    <XmlAttribute()> Public Property MontIntRealesDevengAniooInmAnt() As String
        Get
            Return _MontIntRealesDevengAniooInmAnt
        End Get
        Set(ByVal value As String)
            _MontIntRealesDevengAniooInmAnt = value
        End Set
    End Property
    ''' <summary>
    ''' Like every property here, it takes any string. A flag and its amount, such as
    ''' HuboRetirosAnioInmAntPer and MontTotRetiradoAnioInmAntPer, are not checked against each
    ''' other.
    ''' </summary>
    <XmlAttribute()> Public Property HuboRetirosAnioInmAntPer() As String
        Get
            Return _HuboRetirosAnioInmAntPer
        End Get
        Set(ByVal value As String)
            _HuboRetirosAnioInmAntPer = value
        End Set
    End Property
    <XmlAttribute()> Public Property MontTotRetiradoAnioInmAntPer() As String
        Get
            Return _MontTotRetiradoAnioInmAntPer
        End Get
        Set(ByVal value As String)
            _MontTotRetiradoAnioInmAntPer = value
        End Set
    End Property
    <XmlAttribute()> Public Property MontTotExentRetiradoAnioInmAnt() As String
        Get
            Return _MontTotExentRetiradoAnioInmAnt
        End Get
        Set(ByVal value As String)
            _MontTotExentRetiradoAnioInmAnt = value
        End Set
    End Property
    <XmlAttribute()> Public Property MontTotExedenteAnioInmAnt() As String
        Get
            Return _MontTotExedenteAnioInmAnt
        End Get
        Set(ByVal value As String)
            _MontTotExedenteAnioInmAnt = value
        End Set
    End Property
    <XmlAttribute()> Public Property HuboRetirosAnioInmAnt() As String
        Get
            Return _HuboRetirosAnioInmAnt
        End Get
        Set(ByVal value As String)
            _HuboRetirosAnioInmAnt = value
        End Set
    End Property
    <XmlAttribute()> Public Property MontTotRetiradoAnioInmAnt() As String
        Get
            Return _MontTotRetiradoAnioInmAnt
        End Get
        Set(ByVal value As String)
            _MontTotRetiradoAnioInmAnt = value
        End Set
    End Property

End Class
''' <summary>
''' The three amounts are Decimal and always written. Each is stored as given; MontTotPago is not
''' derived from the taxed and exempt parts, so a total of 1000 with 800 taxed and 200 exempt has to
''' be set explicitly.
''' </summary>
<Serializable()> Public Class Premios
    ''' <summary>
    ''' An unset amount is written as 0, because a Decimal field starts at 0 and has no Nothing
    ''' state. Version and EntidadFederativa, by contrast, are dropped when Nothing.
    ''' </summary>
    Private _Version As String
    Private _EntidadFederativa As String
    Private _MontTotPago As Decimal
    Private _MontTotPagoGrav As Decimal
    Private _MontTotPagoExent As Decimal

    <XmlAttribute()> Public Property Version() As String
        Get
            Return _Version
        End Get
        Set(ByVal value As String)
            _Version = value
        End Set
    End Property
    <XmlAttribute()> Public Property EntidadFederativa() As String
        Get
            Return _EntidadFederativa
        End Get
        Set(ByVal value As String)
            _EntidadFederativa = value
        End Set
    End Property
    ''' <summary>
    ''' XmlSerializer formats Decimal with the invariant culture and keeps its scale. So 1234.5D is
    ''' written as "1234.5" and 1000.00D as "1000.00", whatever the thread's culture.
    ''' </summary>
    <XmlAttribute()> Public Property MontTotPago() As Decimal
        Get
            Return _MontTotPago
        End Get
        Set(ByVal value As Decimal)
            _MontTotPago = value
        End Set
    End Property
    ''' <summary>
    ''' When read back, the attribute text must parse as a Decimal in invariant form. A value like
    ''' "1,000.00" makes deserialization throw an InvalidOperationException.
    ''' </summary>
    <XmlAttribute()> Public Property MontTotPagoGrav() As Decimal
        Get
            Return _MontTotPagoGrav
        End Get
        Set(ByVal value As Decimal)
            _MontTotPagoGrav = value
        End Set
    End Property
    ''' <summary>
    ''' Negative amounts are accepted by the setter and written with a leading minus sign, so
    ''' -50.25D becomes "-50.25".
    ''' </summary>
    <XmlAttribute()> Public Property MontTotPagoExent() As Decimal
        Get
            Return _MontTotPagoExent
        End Get
        Set(ByVal value As Decimal)
            _MontTotPagoExent = value
        End Set
    End Property

End Class
''' <summary>
''' All Strings, each omitted when Nothing.
''' </summary>
<Serializable()> Public Class SectorFinanciero
    ''' <summary>
    ''' No field has an initializer, so a new SectorFinanciero serializes as an element with no
    ''' attributes until its properties are set.
    ''' </summary>
    Private _Version As String
    Private _IdFideicom As String
    Private _NomFideicom As String
    Private _DescripFideicom As String

    <XmlAttribute()> Public Property Version() As String
        Get
            Return _Version
        End Get
        Set(ByVal value As String)
            _Version = value
        End Set
    End Property
    ''' <summary>
    ''' IdFideicom is text, so leading zeros, as in "007", survive a round trip that a numeric type
    ''' would drop.
    ''' </summary>
    <XmlAttribute()> Public Property IdFideicom() As String
        Get
            Return _IdFideicom
        End Get
        Set(ByVal value As String)
            _IdFideicom = value
        End Set
    End Property
    <XmlAttribute()> Public Property NomFideicom() As String
        Get
            Return _NomFideicom
        End Get
        Set(ByVal value As String)
            _NomFideicom = value
        End Set
    End Property
    ''' <summary>
    ''' The description is written verbatim, with no length limit or trimming applied.
    ''' </summary>
    <XmlAttribute()> Public Property DescripFideicom() As String
        Get
            Return _DescripFideicom
        End Get
        Set(ByVal value As String)
            _DescripFideicom = value
        End Set
    End Property

End Class
