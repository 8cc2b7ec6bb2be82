' Holds XML-serializable models for a vehicle destruction certificate and for a CFDIRegistroFiscal
' node. The certificate's own data are attributes, while VehiculoDestruido and InformacionAduanera
' become child elements. The customs date is reformatted at the moment it is assigned.
Imports System.Runtime.Serialization
Imports System.Xml.Serialization

<Serializable()>
Public Class CertificadoDestruccion
    ''' <summary>
    ''' Version defaults to "1.0", so the certificate carries it even when callers never set it.
    ''' </summary>
    <DataMember()>
    <XmlAttribute("Version")>
    Public Property Version As String = "1.0"
    <DataMember()>
    <XmlAttribute("Serie")>
    Public Property Serie As String
    <DataMember()>
    <XmlAttribute("NumFolDesVeh")>
    Public Property NumFolDesVeh As String

    Public Property VehiculoDestruido As CertificadoDestruccionVehiculoDestruido
    Public Property InformacionAduanera As CertificadoDestruccionInformacionAduanera
End Class

<Serializable()>
Public Class CertificadoDestruccionInformacionAduanera
    <XmlAttribute("NumPedImp")>
    Public Property NumPedImp As String
    Private _Fecha As String
    <XmlAttribute()>
    Public Property Fecha As String
        Get
            Return _Fecha
        End Get
        Set(value As String)
            ' The assigned text goes through Utilities.CDate2 and then Utilities.Date2Str with the
            ' yyyy-MM-dd pattern. The getter therefore returns the reformatted string, not the raw
            ' input.
            _Fecha = Utilities.Date2Str(Utilities.CDate2(value), "yyyy-MM-dd")
        End Set
    End Property
    <XmlAttribute("Aduana")>
    Public Property Aduana As String
End Class

<Serializable()>
Public Class CertificadoDestruccionVehiculoDestruido
    <DataMember()>
    <XmlAttribute("Marca")>
    Public Property Marca As String

    <XmlAttribute()>
    Public Property TipooClase As String
    <XmlAttribute()>
    Public Property Año As String
    <XmlAttribute()>
    Public Property Modelo As String
    <XmlAttribute()>
    Public Property NIV As String
    <XmlAttribute()>
    Public Property NumSerie As String
    <XmlAttribute()>
    Public Property NumPlacas As String
    <XmlAttribute()>
    Public Property NumMotor As String
    <XmlAttribute()>
    Public Property NumFolTarjCir As String
End Class

<Serializable>
Public Class CFDIRegistroFiscal
    ''' <summary>
    ''' Unlike the certificate, this Version has no default value.
    ''' </summary>
    <DataMember>
    <XmlAttribute("Version")>
    Public Property Version As String

    <DataMember>
    <XmlAttribute("Folio")>
    Public Property Folio As String
End Class
