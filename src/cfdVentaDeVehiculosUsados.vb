' Declares plain data classes whose public properties XmlSerializer maps to XML. String and
' Decimal properties marked XmlAttribute become attributes, and object-typed properties without
' that marker become child elements named after the property. Fideicomisonoempresarial nests
' IngresosOEntradas, DeduccOSalidas and RetEfectFideicomiso, and the first two of these each nest
' one more element. None of the classes carries XmlRoot, so when one is serialized on its own its
' root takes the class name with no namespace. No member computes or checks anything.
Imports System.Xml.Serialization

''' <summary>
''' Serializable affects only runtime binary serialization. XmlSerializer needs the implicit public
''' parameterless constructor instead, and adding any constructor that takes parameters would remove
''' it.
''' </summary>
<Serializable()> Public Class Fideicomisonoempresarial
    ''' <summary>
    ''' The child element fields start as Nothing, and XmlSerializer leaves out a child element
    ''' whose property is Nothing, so a section that is never filled does not appear.
    ''' </summary>
    Private _IngresosOEntradas As IngresosOEntradas
    Private _DeduccOSalidas As DeduccOSalidas
    Private _RetEfectFideicomiso As RetEfectFideicomiso
    Private _Version As String

    ''' <summary>
    ''' Property order sets the order of the child elements. Attributes go on the start tag whatever
    ''' order they are declared in.
    ''' </summary>
    Public Property IngresosOEntradas() As IngresosOEntradas
        Get
            Return _IngresosOEntradas
        End Get
        Set(ByVal value As IngresosOEntradas)
            _IngresosOEntradas = value
        End Set
    End Property
    Public Property DeduccOSalidas() As DeduccOSalidas
        Get
            Return _DeduccOSalidas
        End Get
        Set(ByVal value As DeduccOSalidas)
            _DeduccOSalidas = value
        End Set
    End Property
    Public Property RetEfectFideicomiso() As RetEfectFideicomiso
        Get
            Return _RetEfectFideicomiso
        End Get
        Set(ByVal value As RetEfectFideicomiso)
            _RetEfectFideicomiso = value
        End Set
    End Property
    ''' <summary>
    ''' This is the only attribute on this element, and it is omitted when Nothing.
    ''' </summary>
    <XmlAttribute()> Public Property Version() As String
        Get
            Return _Version
        End Get
        Set(ByVal value As String)
            _Version = value
        End Set
    End Property

End Class
<Serializable()> Public Class IngresosOEntradas
    Private _IntegracIngresos As IntegracIngresos
    ''' <summary>
    ''' These Decimal attributes have no Specified or DefaultValue companion, so they are always
    ''' written, as 0 when never set.
    ''' </summary>
    Private _MontTotEntradasPeriodo As Decimal
    Private _PartPropAcumDelFideicom As Decimal
    Private _PropDelMontTot As Decimal

    Public Property IntegracIngresos() As IntegracIngresos
        Get
            Return _IntegracIngresos
        End Get
        Set(ByVal value As IntegracIngresos)
            _IntegracIngresos = value
        End Set
    End Property
    ''' <summary>
    ''' The value is written in invariant culture with the Decimal's own scale; for example, 1234.50
    ''' becomes MontTotEntradasPeriodo="1234.50".
    ''' </summary>
    <XmlAttribute()> Public Property MontTotEntradasPeriodo() As Decimal
        Get
            Return _MontTotEntradasPeriodo
        End Get
        Set(ByVal value As Decimal)
            _MontTotEntradasPeriodo = value
        End Set
    End Property
    <XmlAttribute()> Public Property PartPropAcumDelFideicom() As Decimal
        Get
            Return _PartPropAcumDelFideicom
        End Get
        Set(ByVal value As Decimal)
            _PartPropAcumDelFideicom = value
        End Set
    End Property
    <XmlAttribute()> Public Property PropDelMontTot() As Decimal
        Get
            Return _PropDelMontTot
        End Get
        Set(ByVal value As Decimal)
            _PropDelMontTot = value
        End Set
    End Property

End Class
''' <summary>
''' The class holds a single Concepto string, and the parent has a single property of this type, so
''' at most one IntegracIngresos element is written, not a list.
''' </summary>
<Serializable()> Public Class IntegracIngresos
    Private _Concepto As String

    ''' <summary>
    ''' When Concepto is Nothing, an empty IntegracIngresos element is still written as long as the
    ''' parent property is set.
    ''' </summary>
    <XmlAttribute()> Public Property Concepto() As String
        Get
            Return _Concepto
        End Get
        Set(ByVal value As String)
            _Concepto = value
        End Set
    End Property

End Class
''' <summary>
''' Same shape as IngresosOEntradas, but the second attribute is named PartPropDelFideicom here
''' instead of PartPropAcumDelFideicom.
''' </summary>
<Serializable()> Public Class DeduccOSalidas
    Private _IntegracEgresos As IntegracEgresos
    Private _MontTotEgresPeriodo As Decimal
    Private _PartPropDelFideicom As Decimal
    ''' <summary>
    ''' PropDelMontTot also appears on IngresosOEntradas; the two never clash because each is
    ''' written on its own element.
    ''' </summary>
    Private _PropDelMontTot As Decimal

    Public Property IntegracEgresos() As IntegracEgresos
        Get
            Return _IntegracEgresos
        End Get
        Set(ByVal value As IntegracEgresos)
            _IntegracEgresos = value
        End Set
    End Property
    <XmlAttribute()> Public Property MontTotEgresPeriodo() As Decimal
        Get
            Return _MontTotEgresPeriodo
        End Get
        Set(ByVal value As Decimal)
            _MontTotEgresPeriodo = value
        End Set
    End Property
    <XmlAttribute()> Public Property PartPropDelFideicom() As Decimal
        Get
            Return _PartPropDelFideicom
        End Get
        Set(ByVal value As Decimal)
            _PartPropDelFideicom = value
        End Set
    End Property
    <XmlAttribute()> Public Property PropDelMontTot() As Decimal
        Get
            Return _PropDelMontTot
        End Get
        Set(ByVal value As Decimal)
            _PropDelMontTot = value
        End Set
    End Property

End Class
<Serializable()> Public Class IntegracEgresos
    Private _ConceptoS As String

    ''' <summary>
    ''' No explicit name is given, so renaming this property renames the ConceptoS attribute in the
    ''' output.
    ''' </summary>
    <XmlAttribute()> Public Property ConceptoS() As String
        Get
            Return _ConceptoS
        End Get
        Set(ByVal value As String)
            _ConceptoS = value
        End Set
    End Property

End Class
''' <summary>
''' Holds one amount and one description, written as attributes of an element that has no children.
''' </summary>
<Serializable()> Public Class RetEfectFideicomiso
    Private _MontRetRelPagFideic As Decimal
    Private _DescRetRelPagFideic As String

    ''' <summary>
    ''' Always written, even as 0, while DescRetRelPagFideic is dropped when Nothing.
    ''' </summary>
    <XmlAttribute()> Public Property MontRetRelPagFideic() As Decimal
        Get
            Return _MontRetRelPagFideic
        End Get
        Set(ByVal value As Decimal)
            _MontRetRelPagFideic = value
        End Set
    End Property
    <XmlAttribute()> Public Property DescRetRelPagFideic() As String
        Get
            Return _DescRetRelPagFideic
        End Get
        Set(ByVal value As String)
            _DescRetRelPagFideic = value
        End Set
    End Property

End Class
''' <summary>
''' A standalone element with four string attributes and three Decimal ones. The strings are written
''' exactly as given, so the caller decides which values they may hold.
''' </summary>
<Serializable()> Public Class Intereses
    Private _Version As String
    Private _SistFinanciero As String
    Private _RetiroAORESRetInt As String
    Private _OperFinancDerivad As String
    Private _MontIntNominal As Decimal
    Private _MontIntReal As Decimal
    ''' <summary>
    ''' Because Perdida is a Decimal, a zero loss still shows as Perdida="0".
    ''' </summary>
    Private _Perdida As Decimal

    <XmlAttribute()> Public Property Version() As String
        Get
            Return _Version
        End Get
        Set(ByVal value As String)
            _Version = value
        End Set
    End Property
    <XmlAttribute()> Public Property SistFinanciero() As String
        Get
            Return _SistFinanciero
        End Get
        Set(ByVal value As String)
            _SistFinanciero = value
        End Set
    End Property
    <XmlAttribute()> Public Property RetiroAORESRetInt() As String
        Get
            Return _RetiroAORESRetInt
        End Get
        Set(ByVal value As String)
            _RetiroAORESRetInt = value
        End Set
    End Property
    <XmlAttribute()> Public Property OperFinancDerivad() As String
        Get
            Return _OperFinancDerivad
        End Get
        Set(ByVal value As String)
            _OperFinancDerivad = value
        End Set
    End Property
    ''' <summary>
    ''' On deserialization these Decimals are read in invariant form, so "1.5" parses while "1,5"
    ''' makes XmlSerializer throw. A missing attribute leaves the value at 0.
    ''' </summary>
    <XmlAttribute()> Public Property MontIntNominal() As Decimal
        Get
            Return _MontIntNominal
        End Get
        Set(ByVal value As Decimal)
            _MontIntNominal = value
        End Set
    End Property
    <XmlAttribute()> Public Property MontIntReal() As Decimal
        Get
            Return _MontIntReal
        End Get
        Set(ByVal value As Decimal)
            _MontIntReal = value
        End Set
    End Property
    <XmlAttribute()> Public Property Perdida() As Decimal
        Get
            Return _Perdida
        End Get
        Set(ByVal value As Decimal)
            _Perdida = value
        End Set
    End Property

End Class
''' <summary>
''' Every property here is a String, including the amounts, so the caller controls their text
''' format. Unlike the Decimal amounts in the other classes, each is written only when it is not
''' Nothing.
''' </summary>
<Serializable()> Public Class Intereseshipotecarios
    Private _Version As String
    Private _CreditoDeInstFinanc As String
    Private _SaldoInsoluto As String
    Private _PropDeducDelCredit As String
    Private _MontTotIntNominalesDev As String
    Private _MontTotIntNominalesDevYPag As String
    Private _MontTotIntRealPagDeduc As String
    Private _NumContrato As String

    <XmlAttribute()> Public Property Version() As String
        Get
            Return _Version
        End Get
        Set(ByVal value As String)
            _Version = value
        End Set
    End Property
    <XmlAttribute()> Public Property CreditoDeInstFinanc() As String
        Get
            Return _CreditoDeInstFinanc
        End Get
        Set(ByVal value As String)
            _CreditoDeInstFinanc = value
        End Set
    End Property
    <XmlAttribute()> Public Property SaldoInsoluto() As String
        Get
            Return _SaldoInsoluto
        End Get
        Set(ByVal value As String)
            _SaldoInsoluto = value
        End Set
    End Property
    <XmlAttribute()> Public Property PropDeducDelCredit() As String
        Get
            Return _PropDeducDelCredit
        End Get
        Set(ByVal value As String)
            _PropDeducDelCredit = value
        End Set
    End Property
    <XmlAttribute()> Public Property MontTotIntNominalesDev() As String
        Get
            Return _MontTotIntNominalesDev
        End Get
        Set(ByVal value As String)
            _MontTotIntNominalesDev = value
        End Set
    End Property
    <XmlAttribute()> Public Property MontTotIntNominalesDevYPag() As String
        Get
            Return _MontTotIntNominalesDevYPag
        End Get
        Set(ByVal value As String)
            _MontTotIntNominalesDevYPag = value
        End Set
    End Property
    <XmlAttribute()> Public Property MontTotIntRealPagDeduc() As String
        Get
            Return _MontTotIntRealPagDeduc
        End Get
        Set(ByVal value As String)
            _MontTotIntRealPagDeduc = value
        End Set
    End Property
    <XmlAttribute()> Public Property NumContrato() As String
        Get
            Return _NumContrato
        End Get
        Set(ByVal value As String)
            _NumContrato = value
        End Set
    End Property

End Class
''' <summary>
''' The fully qualified XmlAttributeAttribute name has the same effect as the short XmlAttribute
''' form used in the other classes.
''' </summary>
<Serializable()> Public Class Operacionesconderivados
    Private _Version As String
    Private _MontGanAcum As Decimal
    Private _MontPerdDed As Decimal

    <Xml.Serialization.XmlAttributeAttribute()> Public Property Version() As String
        Get
            Return _Version
        End Get
        Set(ByVal value As String)
            _Version = value
        End Set
    End Property
    ''' <summary>
    ''' Both Decimals are written on every serialization, so an object with only Version set still
    ''' carries MontGanAcum="0" and MontPerdDed="0".
    ''' </summary>
    <Xml.Serialization.XmlAttributeAttribute()> Public Property MontGanAcum() As Decimal
        Get
            Return _MontGanAcum
        End Get
        Set(ByVal value As Decimal)
            _MontGanAcum = value
        End Set
    End Property
    <Xml.Serialization.XmlAttributeAttribute()> Public Property MontPerdDed() As Decimal
        Get
            Return _MontPerdDed
        End Get
        Set(ByVal value As Decimal)
            _MontPerdDed = value
        End Set
    End Property

End Class
''' <summary>
''' Same Version and Perdida pair as Intereses, plus a contract string and a gain amount.
''' </summary>
<Serializable()> Public Class EnajenaciondeAcciones
    Private _Version As String
    Private _ContratoIntermediacion As String
    Private _Ganancia As Decimal
    Private _Perdida As Decimal

    <XmlAttribute()> Public Property Version() As String
        Get
            Return _Version
        End Get
        Set(ByVal value As String)
            _Version = value
        End Set
    End Property
    ''' <summary>
    ''' This string is left out when Nothing, while Ganancia and Perdida always appear.
    ''' </summary>
    <XmlAttribute()> Public Property ContratoIntermediacion() As String
        Get
            Return _ContratoIntermediacion
        End Get
        Set(ByVal value As String)
            _ContratoIntermediacion = value
        End Set
    End Property
    <XmlAttribute()> Public Property Ganancia() As Decimal
        Get
            Return _Ganancia
        End Get
        Set(ByVal value As Decimal)
            _Ganancia = value
        End Set
    End Property
    <XmlAttribute()> Public Property Perdida() As Decimal
        Get
            Return _Perdida
        End Get
        Set(ByVal value As Decimal)
            _Perdida = value
        End Set
    End Property

End Class
