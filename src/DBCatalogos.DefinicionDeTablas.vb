' Declares passive row types for catalogs, nested in the partial class DBCatalogos. Each type only
' holds auto-implemented properties, with no methods, validation or shared state, so any parsing
' or checking falls to the code that fills or reads them. Most rows pair a code property with a
' Descripcion text. Nearly every value is a String, including dates, limits and flags, and only
' c_RfcInscritosNoCancelados and LCO use Date or Integer.
Partial Public Class DBCatalogos


#Region "Definición de tablas"

#Region "Matricula"
    Class c_CaracteristicaDeObra

        Public Property c_CaracteristicaDeObra As String
        Public Property Descripcion As String
    End Class
#End Region

#Region "TipoDeBien"

    Class c_TipoDeBien
        Public Property c_TipoDeBien As String
        Public Property Descripcion As String
    End Class
#End Region

#Region "TituloAdquirido"
    Class c_TituloAdquirido
        Public Property c_TituloAdquirido As String
        Public Property Descripcion As String
    End Class
#End Region

#Region "Pais"
    Class c_Pais
        Public Property c_Pais As String
        Public Property Descripcion As String
        Public Property Formato_de_codigo_postal As String
        Public Property Formato_de_Registro_de_Identidad_Tributaria As String
        Public Property Validacion_del_Registro_de_Identidad_Tributaria As String
        Public Property Agrupaciones As String
    End Class
#End Region

#Region "PatenteAduanal"

    ''' <summary>
    ''' Has no Descripcion, and the validity bounds are Strings, so callers must parse them before
    ''' comparing any dates.
    ''' </summary>
    Class c_PatenteAduanal
        Public Property c_PatenteAduanal As String
        Public Property Inicio_de_vigencia As String
        Public Property Fin_de_vigencia As String
    End Class
#End Region

#Region "Retenciones"
    Class c_Retenciones
        Public Property c_Retenciones As String
        Public Property Descripcion As String
        Public Property Complemento As String
    End Class
#End Region

#Region "ObligacionesContribuyentes"





    ''' <summary>
    ''' FechaCancelacion is a non-nullable Date, so a row with no cancellation holds Date's default
    ''' value rather than Nothing; Cancelado is text and is not tied to that date.
    ''' </summary>
    Class c_RfcInscritosNoCancelados
        Public Property RFC As String
        Public Property SubContratacion As String
        Public Property SNCF As String
        Public Property Cancelado As String
        Public Property FechaCancelacion As Date

    End Class

    Class c_TipoDeDecreto
        Public Property c_TipoDeDecreto As String
        Public Property Descripcion As String
    End Class


    Class c_TipoVehiculoRenovacion
        Public Property c_TipoVehiculoRenovacion As String
        Public Property Descripcion As String
    End Class
    Class c_TipoVehiculoSustitucion
        Public Property c_TipoVehiculoSustitucion As String
        Public Property Descripcion As String
    End Class

    Class c_VehiculoEnajenado
        Public Property c_VehiculoEnajenado As String
        Public Property Descripcion As String
    End Class

    ''' <summary>
    ''' Valor_minimo is a String, so ordering two values compares them as text: "10" sorts before
    ''' "9" unless it is parsed as a number first. Traslado and Retencion are also text rather than
    ''' Boolean.
    ''' </summary>
    Class c_TasaOCuota
        Public Property Rango_o_Fijo As String
        Public Property Valor_minimo As String
        Public Property c_TasaOCuota As String
        Public Property Impuesto As String
        Public Property Factor As String
        Public Property Traslado As String
        Public Property Retencion As String
    End Class
#End Region

#Region "BloqueRF"

    ''' <summary>
    ''' Its code property is c_TipoCadena, which does not repeat the class name as the other catalog
    ''' rows do.
    ''' </summary>
    Class c_TipoCadenaPago
        Public Property c_TipoCadena As String
        Public Property Descripcion As String
    End Class

    Class c_TipoDeComprobante
        Public Property c_TipoDeComprobante As String
        Public Property Descripcion As String
        Public Property Valor_maximo As String
    End Class

    Class c_TipoFactor
        Public Property c_TipoFactor As String

    End Class
    Class c_TipoImpuesto
        Public Property c_TipoImpuesto As String
        Public Property Descripcion As String
    End Class
    Class c_TipoRelacion
        Public Property c_TipoRelacion As String
        Public Property Descripcion As String
    End Class


    ''' <summary>
    ''' Has the same shape as c_UnidadMedidaAduana. VB identifiers ignore case, so c_UnidadMedida
    ''' and C_UnidadMedida are the same property name in source.
    ''' </summary>
    Class c_UnidadAduana
        Public Property c_UnidadMedida As String
        Public Property Descripcion As String

    End Class
#End Region

    Class c_UnidadMedidaAduana
        Public Property C_UnidadMedida As String
        Public Property Descripcion As String

    End Class


    Class c_UsoCFDI
        Public Property c_UsoCFDI As String
        Public Property Descripcion As String
        ''' <summary>
        ''' Fisica and Moral are Strings, so any test against them is a text comparison.
        ''' </summary>
        Public Property Fisica As String
        Public Property Moral As String

    End Class
#End Region

    ''' <summary>
    ''' The four Date fields are non-nullable and default to Date's minimum value when unset. IDLCO
    ''' and ValidezObligaciones default to zero.
    ''' </summary>
    Class LCO
        Public Property IDLCO As Integer
        Public Property RFC As String
        Public Property ValidezObligaciones As Integer
        Public Property EstatusCertificado As String
        Public Property NoCertificado As String
        Public Property FechaFinal As Date
        Public Property FechaInicio As Date
        Public Property Actualizacion1 As Date
        Public Property Actualizacion2 As Date
    End Class

End Class
