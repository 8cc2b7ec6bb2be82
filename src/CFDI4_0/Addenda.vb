' Declares two serializable types in the CFDI4_0 namespace: an Addenda with nothing but an empty
' constructor, and ACuentaTerceros, whose four string properties each become an XML attribute of
' the same name, left out when the value is Nothing.
Imports System.Xml.Serialization

Namespace CFDI4_0
''' <summary>
''' With no members, an instance of this type serializes as an empty element.
''' </summary>
<Serializable()> Public Class Addenda


    Public Sub New()

    End Sub


End Class

<Serializable()> Public Class ACuentaTerceros
    Private _rfcACuentaTerceros As String
    Private _nombreACuentaTerceros As String
    Private _regimenFiscalACuentaTerceros As String
    Private _domicilioFiscalACuentaTerceros As String
    <XmlAttribute()> Public Property RfcACuentaTerceros As String
        Get
            Return _rfcACuentaTerceros
        End Get
        Set(ByVal value As String)
            _rfcACuentaTerceros = value
        End Set
    End Property
    <XmlAttribute()> Public Property NombreACuentaTerceros As String
        Get
            Return _nombreACuentaTerceros
        End Get
        Set(ByVal value As String)
            _nombreACuentaTerceros = value
        End Set
    End Property
    <XmlAttribute()> Public Property RegimenFiscalACuentaTerceros As String
        Get
            Return _regimenFiscalACuentaTerceros
        End Get
        Set(ByVal value As String)
            _regimenFiscalACuentaTerceros = value
        End Set
    End Property
    <XmlAttribute()> Public Property DomicilioFiscalACuentaTerceros As String
        Get
            Return _domicilioFiscalACuentaTerceros
        End Get
        Set(ByVal value As String)
            _domicilioFiscalACuentaTerceros = value
        End Set
    End Property

End Class
End Namespace
