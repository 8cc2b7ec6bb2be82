' Declares plain data holders nested in DBCatalogos, one class per code table, each made only of
' auto-implemented String properties with no methods, validation or defaults. Any conversion,
' lookup or link between these tables happens in whatever code fills and reads them.
Imports System.Data.SqlClient
Imports System.IO.Directory
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Data.Common
Imports System.Runtime.Caching
Imports Chilkat
Partial Public Class DBCatalogos
    Partial Public Class c_FormaPago
        ''' <summary>
        ''' Every field here is free text, including the two Patron_ properties, so the values are
        ''' not checked in this class.
        ''' </summary>
        Public Property RFC_del_Emisor_de_la_cuenta_ordenante As String
        Public Property Cuenta_Ordenante As String
        Public Property Patron_para_cuenta_ordenante As String
        Public Property RFC_del_Emisor_Cuenta_de_Beneficiario As String
        Public Property Cuenta_de_Benenficiario As String
        Public Property Patron_para_cuenta_Beneficiaria As String
        Public Property Tipo_Cadena_Pago As String
        Public Property Nombre_del_Banco_emisor_de_la_cuenta_ordenante_en_caso_de_extranjero As String
    End Class

    ''' <summary>
    ''' Retencion, Traslado and Local_o_federal are Strings rather than Booleans, so callers must
    ''' compare the stored text themselves.
    ''' </summary>
    Public Class c_Impuesto
        Public Property c_Impuesto As String
        Public Property Descripcion As String
        Public Property Retencion As String
        Public Property Traslado As String
        Public Property Local_o_federal As String
        Public Property Entidad_en_la_que_aplica As String
    End Class
    ''' <summary>
    ''' Keeps c_Estado next to its own code, so a row can be matched on both values together.
    ''' </summary>
    Public Class c_Localidad
        Public Property c_Localidad As String
        Public Property c_Estado As String
        Public Property Descripcion As String
    End Class
    Public Class c_MetodoPago
        Public Property c_MetodoPago As String
        Public Property Descripcion As String
    End Class
    Public Class c_MetodoPagoContabilidad
        Public Property c_MetodoPagoContabilidad As String
        Public Property Descripcion As String
    End Class
    ''' <summary>
    ''' Decimales and Porcentaje_variacion are Strings, so they must be parsed before they are used
    ''' in arithmetic, and an empty value will not parse as a number.
    ''' </summary>
    Public Class c_Moneda
        Public Property c_Moneda As String
        Public Property Descripcion As String
        Public Property Decimales As String
        Public Property Porcentaje_variacion As String
    End Class
    ''' <summary>
    ''' Keeps the state code next to the municipality code, in the same way as c_Localidad.
    ''' </summary>
    Public Class c_Municipio
        Public Property c_Municipio As String
        Public Property c_Estado As String
        Public Property Descripcion As String
    End Class
    Public Class c_Banco
        Public Property c_Banco As String
        Public Property Descripcion As String
        Public Property Nombre_o_razon_social As String
    End Class
    ''' <summary>
    ''' Uses Nombre_del_estado where most classes use Descripcion, and keeps c_Pais as a second key.
    ''' </summary>
    Public Class c_Estado
        Public Property c_Estado As String
        Public Property c_Pais As String
        Public Property Nombre_del_estado As String
    End Class
    Public Class c_EntidadFederativa
        Public Property c_EntidadFederativa As String
        Public Property Descripcion As String
    End Class
    ''' <summary>
    ''' Has only a code property and no description, unlike most classes here.
    ''' </summary>
    Public Class c_EntidadAmbito
        Public Property c_EntidadAmbito As String
    End Class
    Public Class c_OrigenRecurso
        Public Property c_OrigenRecurso As String
        Public Property Descripcion As String
    End Class
    Public Class c_PeriodicidadPago
        Public Property c_PeriodicidadPago As String
        Public Property Descripcion As String
    End Class
    ''' <summary>
    ''' Fisica and Moral are text flags kept next to each other; this class does not enforce any
    ''' rule between them.
    ''' </summary>
    Public Class c_RegimenFiscal
        Public Property c_RegimenFiscal As String
        Public Property Descripcion As String
        Public Property Fisica As String
        Public Property Moral As String
    End Class
    Public Class c_RiesgoPuesto
        Public Property c_RiesgoPuesto As String
        Public Property Descripcion As String
    End Class
    Public Class c_TipoContrato
        Public Property c_TipoContrato As String
        Public Property Descripcion As String
    End Class
    Public Class c_TipoDeduccion
        Public Property c_TipoDeduccion As String
        Public Property Descripcion As String
    End Class
    Public Class c_TipoHoras
        Public Property c_TipoHoras As String
        Public Property Descripcion As String
    End Class
    Public Class c_TipoIncapacidad
        Public Property c_TipoIncapacidad As String
        Public Property Descripcion As String
    End Class
    Public Class c_TipoJornada
        Public Property c_TipoJornada As String
        Public Property Descripcion As String
    End Class
    Public Class c_TipoNomina
        Public Property c_TipoNomina As String
        Public Property Descripcion As String
    End Class
    ''' <summary>
    ''' The key property is c_OtroPago, not the class name, so code that expects each class's key to
    ''' share its class name will not match this one.
    ''' </summary>
    Public Class c_TipoOtroPago
        Public Property c_OtroPago As String
        Public Property Descripcion As String
    End Class
    Public Class c_TipoPercepcion
        Public Property c_TipoPercepcion As String
        Public Property Descripcion As String
    End Class
    Public Class c_TipoRegimen
        Public Property c_TipoRegimen As String
        Public Property Descripcion As String
    End Class
    Public Class c_TipoInmueble
        Public Property c_TipoInmueble As String
        Public Property Descripcion As String
    End Class
    ''' <summary>
    ''' Has no property named after the class; all four values, including Ejercicio and Cantidad,
    ''' are kept as text.
    ''' </summary>
    Public Class c_NumPedimentoAduana
        Public Property c_Aduana As String
        Public Property Patente As String
        Public Property Ejercicio As String
        Public Property Cantidad As String
    End Class

End Class
