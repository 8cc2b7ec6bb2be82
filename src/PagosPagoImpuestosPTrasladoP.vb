''' <summary>
''' Holds one tax transfer entry for XML serialization, writing each value as an attribute and
''' keeping ID out of the XML. TasaOCuotaP and ImporteP each pair with a Specified flag that
''' XmlSerializer checks before writing the attribute, so the flag decides whether the value
''' appears. Their setters keep value and flag in step, and the constructor starts both as unset.
''' </summary>
<Serializable()> _
Public Class PagosPagoImpuestosPTrasladoP

    Private _baseP As Decimal
    Private _impuestoP As String
    Private _tipoFactorP As String
    Private _tasaOCuotaP As Decimal
    Private _importeP As Decimal

    Public Sub New()
        TasaOCuotaPSpecified = False
        ImportePSpecified = False
        ' -1 is the unset marker the setters also recognise, matching the False flags set just
        ' above.
        _tasaOCuotaP = -1D
        _importeP = -1D
    End Sub

    <Xml.Serialization.XmlIgnore()> _
    Public Property ID As String

    <Xml.Serialization.XmlAttributeAttribute()> _
    Public Property BaseP() As Decimal
        Get
            Return _baseP
        End Get
        Set(value As Decimal)
            _baseP = value
        End Set
    End Property

    <Xml.Serialization.XmlAttributeAttribute()> _
    Public Property ImpuestoP() As String
        Get
            Return _impuestoP
        End Get
        Set(value As String)
            _impuestoP = value
        End Set
    End Property

    <Xml.Serialization.XmlAttributeAttribute()> _
    Public Property TipoFactorP() As String
        Get
            Return _tipoFactorP
        End Get
        Set(value As String)
            _tipoFactorP = value
        End Set
    End Property

    <Xml.Serialization.XmlAttributeAttribute()> _
    Public Property TasaOCuotaP() As Decimal
        Get
            Return _tasaOCuotaP
        End Get
        Set(value As Decimal)
            ' Example: 0.16 sets the flag True, -1 sets it False, and -0.5 is stored while the
            ' flag keeps its previous state.
            If value = -1D Then
                TasaOCuotaPSpecified = False
            ElseIf Not (value < 0D) Then
                TasaOCuotaPSpecified = True
            End If
            _tasaOCuotaP = value
        End Set
    End Property

    <Xml.Serialization.XmlIgnore()> _
    Public Property TasaOCuotaPSpecified() As Boolean

    <Xml.Serialization.XmlAttributeAttribute()> _
    Public Property ImporteP() As Decimal
        Get
            Return _importeP
        End Get
        Set(value As Decimal)
            ' Same rule as TasaOCuotaP, so assigning -1 drops ImporteP from the XML output.
            If value = -1D Then
                ImportePSpecified = False
            ElseIf Not (value < 0D) Then
                ImportePSpecified = True
            End If
            _importeP = value
        End Set
    End Property

    <Xml.Serialization.XmlIgnore()> _
    Public Property ImportePSpecified() As Boolean

End Class
