Imports ELBEVEL.SMTP
Imports System.Security
Imports System.Xml.Serialization
Imports Chilkat
Imports CALNOFEN.DescargaDesk.Funciones
Imports System.Windows.Forms
Imports ELBEVEL.CFDI
Imports System.IO.Compression

Partial Public Class DBCatalogos

    ''' <summary>
    ''' Holds one RFC record with its flags and dates. A Date property that is never set keeps the
    ''' type's default (midnight, January 1 of year 1) rather than Nothing, so read Cancelado before
    ''' trusting FechaCancelacion.
    ''' </summary>
    Public Class I_RFC

        Public Property Idrfc As Integer
        Public Property Rfc As String
        Public Property Subcontratacion As Boolean
        Public Property UnidadSNCF As Boolean
        Public Property Cancelado As Boolean
        Public Property FechaCancelacion As Date
        Public Property Actualizacion1 As Date
        Public Property Actualizacion2 As Date

    End Class

    ''' <summary>
    ''' Pairs a currency code with a rate and a date. Decimal keeps the rate exact in base ten, so a
    ''' value such as 17.1234 is not rounded the way a Double would be.
    ''' </summary>
    Public Class c_TipoCambio

        Public Property Moneda As String
        Public Property TipoCambio As Decimal
        Public Property Fecha As Date

    End Class

    Public Class c_TipoComite

        Public Property c_TipoComite As String

    End Class

    Public Class c_TipoProceso

        Public Property c_TipoProceso As String

    End Class

    ''' <summary>
    ''' Usado starts as False on a new instance, and nothing in this class ever changes it; whatever
    ''' loads or saves the record has to set it.
    ''' </summary>
    Public Class c_Confirmacion

        Public Property IDConfirmacion As Integer
        Public Property ClaveConfirmacion As String
        Public Property IdCliente As Integer
        Public Property CadenaOriginal As String
        Public Property Fecha As Date
        Public Property Usado As Boolean

    End Class

    ''' <summary>
    ''' The key is an Int16, so only values from -32768 to 32767 fit in it; a wider number from a
    ''' source table cannot be stored here.
    ''' </summary>
    Public Class c_ClaveTipoCombustible

        Public Property id As Integer
        Public Property c_ClaveTipoCombustible As Int16
        Public Property Descripcion As String

    End Class

    ''' <summary>
    ''' Like the other Retenciones classes below it, this holds a code and its description as plain
    ''' strings, with no check on length or format.
    ''' </summary>
    Public Class c_RetencionesEntidadesFederativas

        Public Property c_EntidadesFederativas As String
        Public Property Descripcion As String

    End Class

    Public Class c_RetencionesPais

        Public Property c_Pais As String
        Public Property Descripcion As String

    End Class

    Public Class c_RetencioneRetenciones

        Public Property c_Retenciones As String
        Public Property Descripcion As String

    End Class

    Public Class c_RetencionesTipoContribuyenteSujetoRetencion

        Public Property c_TipoContribuyenteSujetoRetencion As String
        Public Property Descripcion As String

    End Class

    Public Class c_RetencionesTipoDividendoOUtilidadDistribuida

        Public Property c_TipoDividendoOUtilidadDistribuida As String
        Public Property Descripcion As String

    End Class

    Public Class c_RetencionesTipoImpuesto

        Public Property c_TipoImpuesto As String
        Public Property Descripcion As String

    End Class

    ''' <summary>
    ''' Pairs a country with a registration number. Both are strings, and either is Nothing until it
    ''' is assigned.
    ''' </summary>
    Public Class NumRegIdTrib

        Public Property Pais As String
        Public Property NumRegIdTrib As String

    End Class

    Public Class c_Actividad

        Public Property Id As Integer
        Public Property c_Actividad As String
        Public Property Actividad_Petrolera As String

    End Class

    ''' <summary>
    ''' Repeats the c_Actividad code beside its own c_SubActividad code, so each subactivity row
    ''' carries the activity it belongs under.
    ''' </summary>
    Public Class c_SubActividad

        Public Property Id As Integer
        Public Property c_Actividad As String
        Public Property c_SubActividad As String
        Public Property Descripcion_SubActividad_Petrolera As String

    End Class

    ''' <summary>
    ''' Carries both parent codes plus c_Tarea, giving a three-part key; a lookup by c_Tarea alone
    ''' may match rows under different parents.
    ''' </summary>
    Public Class c_Tarea

        Public Property Id As Integer
        Public Property c_Actividad As String
        Public Property c_SubActividad As String
        Public Property c_Tarea As String
        Public Property Descripcion_Tarea As String

    End Class

    Public Class c_ClavePedimento_GCEH

        Public Property Id As Integer
        Public Property c_ClavePedimento As String
        Public Property Descripcion As String

    End Class

    Public Class c_ClavePagoPedimento

        Public Property Id As Integer
        Public Property c_ClavePagoPedimento As String
        Public Property Descripcion As String

    End Class

    Public Class c_Mes

        Public Property Id As Integer
        Public Property c_Mes As String
        Public Property Descripcion As String

    End Class

    ''' <summary>
    ''' Vigencia dates are stored as strings, so nothing here parses or compares them as dates.
    ''' Compared as text, "10/01" sorts before "9/01", so any range check must convert them first.
    ''' </summary>
    Public Class c_CveTransporte

        Public Property Id As Integer
        Public Property c_CveTransporte As String
        Public Property Descripcion_del_tipo_de_transporte As String
        Public Property Fecha_inicio_de_vigencia As String
        Public Property Fecha_fin_de_vigencia As String

    End Class

    ''' <summary>
    ''' Clave_transporte holds a transport code as text, the same type as c_CveTransporte above. The
    ''' vigencia fields follow the same string handling.
    ''' </summary>
    Public Class c_TipoEstacion

        Public Property Id As Integer
        Public Property c_TipoEstacion As String
        Public Property Descripcion_del_tipo_de_estacion As String
        Public Property Clave_transporte As String
        Public Property Fecha_inicio_de_vigencia As String
        Public Property Fecha_fin_de_vigencia As String

    End Class

End Class
