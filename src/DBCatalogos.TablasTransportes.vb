' Groups eleven nested record types for transport-related catalogs under the partial DBCatalogos
' class. Each type is a plain property bag with no behavior, validation or links to the others.
' Every type carries an integer Id, a string property named after its own class that holds the
' catalog key, and a pair of validity bounds. Most also carry descriptive text columns. Everything
' except Id is a string, so whatever fills or reads these objects handles its own parsing and date
' logic.
Partial Public Class DBCatalogos


    ''' <summary>
    ''' Nothing here checks that a start bound precedes its end bound, or that either is filled. An
    ''' instance with empty or unset date strings is as acceptable to this type as a complete one.
    ''' </summary>
    Public Class c_ContenedorMaritimo
        Public Property Id As Integer
        ''' <summary>
        ''' The key property shares the enclosing class name, so obj.c_ContenedorMaritimo yields the
        ''' key string, not a nested object.
        ''' </summary>
        Public Property c_ContenedorMaritimo As String
        Public Property Descripcion As String
        Public Property Fecha_de_inicio_de_vigencia As String
        Public Property Fecha_de_fin_de_vigencia As String
    End Class

    Public Class c_CodigoTransporteAereo
        Public Property Id As Integer
        Public Property c_CodigoTransporteAereo As String
        Public Property Nacionalidad As String
        Public Property Nombre_de_la_aerolinea As String
        Public Property Designador_OACI As String
        Public Property Fecha_de_inicio_de_vigencia As String
        Public Property Fecha_de_fin_de_vigencia As String
    End Class

    Public Class c_ClaveProdSTCC
        Public Property Id As Integer
        Public Property c_ClaveProdSTCC As String
        Public Property Descripcion As String
        Public Property Fecha_de_inicio_de_vigencia As String
        Public Property Fecha_de_fin_de_vigencia As String
    End Class

    Public Class c_TipoDeServicio
        Public Property Id As Integer
        Public Property c_TipoDeServicio As String
        Public Property Descripcion As String
        ''' <summary>
        ''' Contenedor is a plain string here and in c_TipoCarro, not a reference to the
        ''' c_Contenedor type, so linking these catalogs is left to the caller.
        ''' </summary>
        Public Property Contenedor As String
        Public Property Fecha_de_inicio_de_vigencia As String
        Public Property Fecha_de_fin_de_vigencia As String
    End Class

    Public Class c_DerechosDePaso
        Public Property Id As Integer
        Public Property c_DerechosDePaso As String
        Public Property Derecho_de_paso As String
        Public Property Entre As String
        Public Property Hasta As String
        Public Property Otorga_Recibe As String
        Public Property Concesionario As String
        Public Property Fecha_de_inicio_de_vigencia As String
        Public Property Fecha_de_fin_de_vigencia As String
    End Class

    Public Class c_TipoCarro
        Public Property Id As Integer
        Public Property c_TipoCarro As String
        Public Property Tipo_de_carro As String
        Public Property Contenedor As String
        Public Property Fecha_de_inicio_de_vigencia As String
        Public Property Fecha_de_fin_de_vigencia As String
    End Class

    Public Class c_Contenedor
        Public Property Id As Integer
        Public Property c_Contenedor As String
        Public Property Tipo_de_contenedor As String
        Public Property Descripcion As String
        Public Property Fecha_de_inicio_de_vigencia As String
        Public Property Fecha_de_fin_de_vigencia As String
    End Class

    ''' <summary>
    ''' This is the only type without a descriptive column. Its bounds are named Inicio_de_vigencia
    ''' and Fin_de_vigencia, so code addressing bounds by the Fecha_de_ names used by most other
    ''' types must special-case it.
    ''' </summary>
    Public Class c_NumAutorizacionNaviero
        Public Property Id As Integer
        Public Property c_NumAutorizacionNaviero As String
        Public Property Inicio_de_vigencia As String
        Public Property Fin_de_vigencia As String
    End Class

    Public Class c_FiguraTransporte
        Public Property Id As Integer
        Public Property c_FiguraTransporte As String
        Public Property Descripcion As String
        ''' <summary>
        ''' These bound names also differ from the others, dropping "de" after Fecha.
        ''' </summary>
        Public Property Fecha_inicio_de_vigencia As String
        Public Property Fecha_fin_de_vigencia As String
    End Class

    Public Class c_ParteTransporte
        Public Property Id As Integer
        Public Property c_ParteTransporte As String
        Public Property Descripcion As String
        Public Property Fecha_de_inicio_de_vigencia As String
        Public Property Fecha_de_fin_de_vigencia As String
    End Class

    Public Class c_TipoDeTrafico
        ''' <summary>
        ''' Same shape as c_ParteTransporte and c_ClaveProdSTCC: Id, key, description and two
        ''' validity strings.
        ''' </summary>
        Public Property Id As Integer
        Public Property c_TipoDeTrafico As String
        Public Property Descripcion As String
        Public Property Fecha_de_inicio_de_vigencia As String
        Public Property Fecha_de_fin_de_vigencia As String
    End Class
End Class
