Imports System.Xml.Serialization

Namespace CFDI3_3

    ''' <summary>
    ''' Nomina 1.2 complement (http://www.sat.gob.mx/nomina12), used by the 3.3 and 4.0 models; only the
    ''' members the PDFs read.
    ''' </summary>
    Public Class Nomina1_2
        ''' <summary>
        ''' ID is ignored by the serializer and stays 0 after loading unless the program sets it.
        ''' </summary>
        <XmlIgnore> Public Property ID As Integer
        <XmlAttribute> Public Property TipoNomina As String
        ''' <summary>
        ''' The three dates are read as xs:date values. If one is missing, that property is left at
        ''' Date.MinValue.
        ''' </summary>
        <XmlAttribute(DataType:="date")> Public Property FechaPago As Date
        <XmlAttribute(DataType:="date")> Public Property FechaInicialPago As Date
        <XmlAttribute(DataType:="date")> Public Property FechaFinalPago As Date
        ''' <summary>
        ''' NumDiasPagados is held as text, so its number is passed through exactly as written in
        ''' the XML.
        ''' </summary>
        <XmlAttribute> Public Property NumDiasPagados As String
        ''' <summary>
        ''' The three totals keep -1 when missing. For example, a payroll with no other payments has
        ''' no TotalOtrosPagos attribute and reads -1 rather than 0.
        ''' </summary>
        <XmlAttribute> Public Property TotalPercepciones As Decimal = -1
        <XmlAttribute> Public Property TotalDeducciones As Decimal = -1
        <XmlAttribute> Public Property TotalOtrosPagos As Decimal = -1
        ''' <summary>
        ''' The XML child is named Emisor. The property name differs, and only the XmlElement name
        ''' is matched; Receptor, Percepciones, Deducciones and Incapacidades below follow the same
        ''' pattern.
        ''' </summary>
        <XmlElement("Emisor")> Public Property EmisorNomina1_2 As EmisorNomina1_2
        <XmlElement("Receptor")> Public Property ReceptorNomina1_2 As ReceptorNomina1_2
        <XmlElement("Percepciones")> Public Property PercepcionesNomina1_2 As PercepcionesNomina1_2
        <XmlElement("Deducciones")> Public Property DeduccionesNomina1_2 As DeduccionesNomina1_2
        ''' <summary>
        ''' OtrosPagos has no XmlElement, so its element name is the property name itself.
        ''' </summary>
        Public Property OtrosPagos As OtrosPagosNomina1_2
        <XmlElement("Incapacidades")> Public Property IncapacidadesNomina1_2 As IncapacidadesNomina1_2
    End Class

    Public Class EmisorNomina1_2
        ''' <summary>
        ''' Maps the XML attribute Curp to the upper-case property CURP. Without the explicit name,
        ''' the serializer would look for an attribute named CURP.
        ''' </summary>
        <XmlAttribute("Curp")> Public Property CURP As String
        <XmlAttribute> Public Property RegistroPatronal As String
        <XmlAttribute> Public Property RfcPatronOrigen As String
        Public Property EntidadSNCF As EntidadSNCF
    End Class
    Public Class EntidadSNCF
        <XmlAttribute> Public Property OrigenRecurso As String
        ''' <summary>
        ''' MontoRecursoPropio keeps -1 when the attribute is absent.
        ''' </summary>
        <XmlAttribute> Public Property MontoRecursoPropio As Decimal = -1
    End Class

    Public Class ReceptorNomina1_2
        <XmlAttribute("Curp")> Public Property CURP As String
        <XmlAttribute> Public Property NumSeguridadSocial As String
        ''' <summary>
        ''' FechaInicioRelLaboral is read as xs:date and stays Date.MinValue when missing.
        ''' </summary>
        <XmlAttribute(DataType:="date")> Public Property FechaInicioRelLaboral As Date
        ''' <summary>
        ''' The XML attribute name contains ü, and the explicit name lets the property keep a plain
        ''' ASCII identifier.
        ''' </summary>
        <XmlAttribute("Antigüedad")> Public Property Antiguedad As String
        <XmlAttribute> Public Property TipoContrato As String
        <XmlAttribute> Public Property Sindicalizado As String
        <XmlAttribute> Public Property TipoJornada As String
        <XmlAttribute> Public Property TipoRegimen As String
        <XmlAttribute> Public Property NumEmpleado As String
        <XmlAttribute> Public Property Departamento As String
        <XmlAttribute> Public Property Puesto As String
        <XmlAttribute> Public Property RiesgoPuesto As String
        <XmlAttribute> Public Property PeriodicidadPago As String
        <XmlAttribute> Public Property Banco As String
        <XmlAttribute> Public Property CuentaBancaria As String
        ''' <summary>
        ''' Both salary amounts keep -1 when absent, so a missing value is not confused with a zero
        ''' salary.
        ''' </summary>
        <XmlAttribute> Public Property SalarioBaseCotApor As Decimal = -1
        <XmlAttribute> Public Property SalarioDiarioIntegrado As Decimal = -1
        <XmlAttribute> Public Property ClaveEntFed As String
        ''' <summary>
        ''' Each SubContratacion child of the receptor becomes one entry, with no wrapper.
        ''' </summary>
        <XmlElement("SubContratacion")> Public Property ListaSubContratacion As List(Of SubContratacion)
    End Class
    Public Class SubContratacion
        <XmlAttribute> Public Property RfcLabora As String
        <XmlAttribute> Public Property PorcentajeTiempo As String
    End Class

    Public Class PercepcionesNomina1_2
        ''' <summary>
        ''' TotalSueldos keeps -1 when absent.
        ''' </summary>
        <XmlAttribute> Public Property TotalSueldos As Decimal = -1
        ''' <summary>
        ''' Each Percepcion child becomes one entry in ListaPercepciones.
        ''' </summary>
        <XmlElement("Percepcion")> Public Property ListaPercepciones As List(Of Percepcion1_2)
        Public Property JubilacionPensionRetiro As JubilacionPensionRetiro
        Public Property SeparacionIndemnizacion As SeparacionIndemnizacion
    End Class
    Public Class Percepcion1_2
        <XmlIgnore> Public Property ID As Integer
        <XmlAttribute> Public Property TipoPercepcion As String
        <XmlAttribute> Public Property Clave As String
        <XmlAttribute> Public Property Concepto As String
        ''' <summary>
        ''' ImporteGravado and ImporteExento have no -1 default, so a missing attribute reads as 0.
        ''' </summary>
        <XmlAttribute> Public Property ImporteGravado As Decimal
        <XmlAttribute> Public Property ImporteExento As Decimal
        Public Property AccionesOTitulos As AccionesOTitulos
        ''' <summary>
        ''' Here HorasExtra is a list of child elements, while inside HorasExtra1_2 the same name is
        ''' a decimal attribute.
        ''' </summary>
        <XmlElement("HorasExtra")> Public Property HorasExtra As List(Of HorasExtra1_2)
    End Class
    Public Class AccionesOTitulos
        <XmlAttribute> Public Property ValorMercado As Decimal
        <XmlAttribute> Public Property PrecioAlOtorgarse As Decimal
    End Class
    Public Class HorasExtra1_2
        <XmlAttribute> Public Property Dias As Decimal
        <XmlAttribute> Public Property TipoHoras As String
        <XmlAttribute> Public Property HorasExtra As Decimal
        <XmlAttribute> Public Property ImportePagado As Decimal
    End Class
    Public Class JubilacionPensionRetiro
        ''' <summary>
        ''' The first three amounts are held as text, while the two income values are decimals that
        ''' read 0 when missing.
        ''' </summary>
        <XmlAttribute> Public Property TotalUnaExhibicion As String
        <XmlAttribute> Public Property TotalParcialidad As String
        <XmlAttribute> Public Property MontoDiario As String
        <XmlAttribute> Public Property IngresoAcumulable As Decimal
        <XmlAttribute> Public Property IngresoNoAcumulable As Decimal
    End Class
    Public Class SeparacionIndemnizacion
        <XmlAttribute> Public Property TotalPagado As Decimal
        ''' <summary>
        ''' The identifier contains ñ and maps to the attribute of exactly that name.
        ''' </summary>
        <XmlAttribute> Public Property NumAñosServicio As String
        <XmlAttribute> Public Property UltimoSueldoMensOrd As Decimal
        <XmlAttribute> Public Property IngresoAcumulable As Decimal
        <XmlAttribute> Public Property IngresoNoAcumulable As Decimal
    End Class

    Public Class DeduccionesNomina1_2
        ''' <summary>
        ''' Each Deduccion child becomes one entry.
        ''' </summary>
        <XmlElement("Deduccion")> Public Property ListaDeducciones As List(Of DeduccionNomina1_2)
    End Class
    Public Class DeduccionNomina1_2
        <XmlIgnore> Public Property ID As Integer
        <XmlAttribute> Public Property TipoDeduccion As String
        <XmlAttribute> Public Property Clave As String
        <XmlAttribute> Public Property Concepto As String
        <XmlAttribute> Public Property Importe As Decimal
    End Class

    Public Class OtrosPagosNomina1_2
        <XmlElement("OtroPago")> Public Property ListaOtroPago As List(Of OtroPagoNomina1_2)
    End Class
    Public Class OtroPagoNomina1_2
        <XmlIgnore> Public Property ID As Integer
        <XmlAttribute> Public Property TipoOtroPago As String
        <XmlAttribute> Public Property Clave As String
        <XmlAttribute> Public Property Concepto As String
        <XmlAttribute> Public Property Importe As Decimal
        ''' <summary>
        ''' SubsidioAlEmpleo and CompensacionSaldosAFavor are optional single child elements named
        ''' after their properties.
        ''' </summary>
        Public Property SubsidioAlEmpleo As SubsidioAlEmpleo
        Public Property CompensacionSaldosAFavor As CompensacionSaldosAFavor
    End Class
    Public Class SubsidioAlEmpleo
        <XmlAttribute> Public Property SubsidioCausado As String
    End Class
    Public Class CompensacionSaldosAFavor
        <XmlAttribute> Public Property SaldoAFavor As Decimal
        ''' <summary>
        ''' Año is held as text and maps to the attribute of that exact name.
        ''' </summary>
        <XmlAttribute> Public Property Año As String
        <XmlAttribute> Public Property RemanenteSalFav As Decimal
    End Class

    Public Class IncapacidadesNomina1_2
        <XmlElement("Incapacidad")> Public Property ListaIncapacidades As List(Of IncapacidadNomina1_2)
    End Class
    Public Class IncapacidadNomina1_2
        <XmlIgnore> Public Property ID As Integer
        ''' <summary>
        ''' All three incapacity values are held as text, so none of them is parsed as a number.
        ''' </summary>
        <XmlAttribute> Public Property DiasIncapacidad As String
        <XmlAttribute> Public Property TipoIncapacidad As String
        <XmlAttribute> Public Property ImporteMonetario As String
    End Class

End Namespace
