''' <summary>
''' XmlSerializer writes this as a Totales child element, one Pago element per list item with no
''' wrapper, and a Version attribute that defaults to "2.0" unless reassigned.
''' </summary>
<Serializable>
Public Class Pagos20
    Private _totales As PagosTotales
    Private _pago As List(Of PagosPago20)
    Private _version As String = "2.0"

    Public Property Totales As PagosTotales
        Get
            Return Me._totales
        End Get
        Set(ByVal value As PagosTotales)
            Me._totales = value
        End Set
    End Property

    <Xml.Serialization.XmlElement("Pago")>
    Public Property Pago As List(Of PagosPago20)
        Get
            Return Me._pago
        End Get
        Set(ByVal value As List(Of PagosPago20))
            Me._pago = value
        End Set
    End Property

    <Xml.Serialization.XmlAttribute()>
    Public Property Version As String
        Get
            Return Me._version
        End Get
        Set(ByVal value As String)
            Me._version = value
        End Set
    End Property

End Class
