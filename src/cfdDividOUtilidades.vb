Imports System.Xml.Serialization
''' <summary>
''' All attributes are Strings. Amounts pass through exactly as supplied, with no rounding or
''' decimal-separator handling, and any property left as Nothing is omitted rather than written as
''' 0.
''' </summary>
<Serializable()> Public Class DividOUtil
    ''' <summary>
    ''' The backing fields are private, so XmlSerializer ignores them and reads and writes only the
    ''' public properties below. The Serializable attribute matters only to runtime formatters that
    ''' copy fields.
    ''' </summary>
    Private _CveTipDivOUtil As String
    Private _MontISRAcredRetMexico As String
    Private _MontISRAcredRetExtranjero As String
    Private _MontRetExtDivExt As String
    Private _TipoSocDistrDiv As String
    Private _MontISRAcredNal As String
    Private _MontDivAcumNal As String
    Private _MontDivAcumExt As String

    ''' <summary>
    ''' Each XmlAttribute property becomes an attribute named exactly after the property and matched
    ''' case-sensitively on reading. Renaming a property therefore renames the attribute and stops
    ''' XML written earlier from filling it.
    ''' </summary>
    <XmlAttribute()> Public Property CveTipDivOUtil() As String
        Get
            Return _CveTipDivOUtil
        End Get
        Set(ByVal value As String)
            _CveTipDivOUtil = value
        End Set
    End Property
    ''' <summary>
    ''' An empty string is still written, as MontISRAcredRetMexico="", while Nothing drops the
    ''' attribute. What the caller assigns decides which of the two happens.
    ''' </summary>
    <XmlAttribute()> Public Property MontISRAcredRetMexico() As String
        Get
            Return _MontISRAcredRetMexico
        End Get
        Set(ByVal value As String)
            _MontISRAcredRetMexico = value
        End Set
    End Property
    <XmlAttribute()> Public Property MontISRAcredRetExtranjero() As String
        Get
            Return _MontISRAcredRetExtranjero
        End Get
        Set(ByVal value As String)
            _MontISRAcredRetExtranjero = value
        End Set
    End Property
    <XmlAttribute()> Public Property MontRetExtDivExt() As String
        Get
            Return _MontRetExtDivExt
        End Get
        Set(ByVal value As String)
            _MontRetExtDivExt = value
        End Set
    End Property
    <XmlAttribute()> Public Property TipoSocDistrDiv() As String
        Get
            Return _TipoSocDistrDiv
        End Get
        Set(ByVal value As String)
            _TipoSocDistrDiv = value
        End Set
    End Property
    <XmlAttribute()> Public Property MontISRAcredNal() As String
        Get
            Return _MontISRAcredNal
        End Get
        Set(ByVal value As String)
            _MontISRAcredNal = value
        End Set
    End Property
    ''' <summary>
    ''' On deserialization, an attribute absent from the input leaves its property at Nothing. A
    ''' missing MontDivAcumNal therefore looks the same as one that was never set.
    ''' </summary>
    <XmlAttribute()> Public Property MontDivAcumNal() As String
        Get
            Return _MontDivAcumNal
        End Get
        Set(ByVal value As String)
            _MontDivAcumNal = value
        End Set
    End Property
    <XmlAttribute()> Public Property MontDivAcumExt() As String
        Get
            Return _MontDivAcumExt
        End Get
        Set(ByVal value As String)
            _MontDivAcumExt = value
        End Set
    End Property

End Class
''' <summary>
''' A single String attribute, omitted when Nothing. Serialized alone, the element is named
''' Remanente and has no namespace.
''' </summary>
<Serializable()> Public Class Remanente
    Private _ProporcionRem As String

    ''' <summary>
    ''' A value such as "0.25" is kept as text, so no numeric check or range is applied when it is
    ''' set or read back.
    ''' </summary>
    <XmlAttribute()> Public Property ProporcionRem() As String
        Get
            Return _ProporcionRem
        End Get
        Set(ByVal value As String)
            _ProporcionRem = value
        End Set
    End Property

End Class
