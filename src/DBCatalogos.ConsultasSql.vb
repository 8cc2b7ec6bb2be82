Imports System.Data.SqlClient
Partial Public Class DBCatalogos
'******************************************************************************************************************************
'FECHA CREACIÓN: 26 ENE 2018
'FUNCION: Esta funcion permite seleccionar todos los items disponibles para el catálogo c_TipoIncapacidad.
'PERFIL DEL USUARIO: USUARIOS
Shared Function TipoIncapacidad() As List(Of c_TipoIncapacidad)

    ' Every call reads the whole table again, and nothing is cached between calls. The query has
    ' no ORDER BY, so callers that need a stable order must sort the list.
    Dim Lista As List(Of c_TipoIncapacidad) = ExecuteLista(Of c_TipoIncapacidad)("Select * from c_TipoIncapacidad")
    Return Lista

End Function

'******************************************************************************************************************************
'FECHA CREACIÓN: 26 ENE 2018
'FUNCION: Esta funcion permite buscar en el catálogo c_TipoIncapacidad.
'PERFIL DEL USUARIO: USUARIOS
Shared Function TipoIncapacidad(selected As String) As c_TipoIncapacidad

    ' A single lookup still loads the full catalog and filters it in memory.
    Dim Lista As List(Of c_TipoIncapacidad) = ExecuteLista(Of c_TipoIncapacidad)("Select * from c_TipoIncapacidad")
    ' Find returns the first item whose c_TipoIncapacidad equals the converted argument, or the default of
    ' c_TipoIncapacidad when none matches. Later duplicates are never returned. CStr2 is evaluated
    ' once per item.
    Return Lista.Find(Function(x) x.c_TipoIncapacidad = CStr2(selected, ""))

End Function


'******************************************************************************************************************************
'FECHA CREACIÓN: 18 ENE 2018
'FUNCION: Esta funcion permite seleccionar todos los items disponibles para el catálogo c_TipoInmueble.
'PERFIL DEL USUARIO: USUARIOS
Shared Function TipoInmueble() As List(Of c_TipoInmueble)

    Dim Lista As List(Of c_TipoInmueble) = ExecuteLista(Of c_TipoInmueble)("Select * from c_TipoInmueble")
    Return Lista

End Function

'******************************************************************************************************************************
'FECHA CREACIÓN: 18 ENE 2018
'FUNCION: Esta funcion permite buscar en el catálogo c_TipoInmueble.
'PERFIL DEL USUARIO: USUARIOS
Shared Function TipoInmueble(selected As String) As c_TipoInmueble

    Dim Lista As List(Of c_TipoInmueble) = ExecuteLista(Of c_TipoInmueble)("Select * from c_TipoInmueble")
    ' This catalog matches on c_TipoInmueble.
    Return Lista.Find(Function(x) x.c_TipoInmueble = CStr2(selected, ""))

End Function


'******************************************************************************************************************************
'FECHA CREACIÓN: 18 ENE 2018
'FUNCION: Esta funcion permite seleccionar todos los items disponibles para el catálogo c_TipoJornada.
'PERFIL DEL USUARIO: USUARIOS
Shared Function TipoJornada() As List(Of c_TipoJornada)

    Dim Lista As List(Of c_TipoJornada) = ExecuteLista(Of c_TipoJornada)("Select * from c_TipoJornada")
    Return Lista

End Function

'******************************************************************************************************************************
'FECHA CREACIÓN: 18 ENE 2018
'FUNCION: Esta funcion permite buscar en el catálogo c_TipoJornada.
'PERFIL DEL USUARIO: USUARIOS
Shared Function TipoJornada(selected As String) As c_TipoJornada

    Dim Lista As List(Of c_TipoJornada) = ExecuteLista(Of c_TipoJornada)("Select * from c_TipoJornada")
    ' Same pattern on c_TipoJornada. A missing code gives the type's default instead of an error.
    Return Lista.Find(Function(x) x.c_TipoJornada = CStr2(selected, ""))

End Function


'******************************************************************************************************************************
'FECHA CREACIÓN: 18 ENE 2018
'FUNCION: Esta funcion permite seleccionar todos los items disponibles para el catálogo c_TipoNomina.
'PERFIL DEL USUARIO: USUARIOS
Shared Function TipoNomina() As List(Of c_TipoNomina)

    Dim Lista As List(Of c_TipoNomina) = ExecuteLista(Of c_TipoNomina)("Select * from c_TipoNomina")
    Return Lista

End Function

'******************************************************************************************************************************
'FECHA CREACIÓN: 18 ENE 2018
'FUNCION: Esta funcion permite buscar en el catálogo c_TipoNomina.
'PERFIL DEL USUARIO: USUARIOS
Shared Function TipoNomina(selected As String) As c_TipoNomina

    Dim Lista As List(Of c_TipoNomina) = ExecuteLista(Of c_TipoNomina)("Select * from c_TipoNomina")
    ' Same pattern on c_TipoNomina, with a full table read per call.
    Return Lista.Find(Function(x) x.c_TipoNomina = CStr2(selected, ""))

End Function


'******************************************************************************************************************************
'FECHA CREACIÓN: 18 ENE 2018
'FUNCION: Esta funcion permite seleccionar todos los items disponibles para el catálogo c_TipoOperacion.
'PERFIL DEL USUARIO: USUARIOS
Shared Function TipoOperacion() As List(Of c_TipoOperacion)

    Dim Lista As List(Of c_TipoOperacion) = ExecuteLista(Of c_TipoOperacion)("Select * from c_TipoOperacion")
    Return Lista

End Function

'******************************************************************************************************************************
'FECHA CREACIÓN: 18 ENE 2018
'FUNCION: Esta funcion permite buscar en el catálogo c_TipoOperacion.
'PERFIL DEL USUARIO: USUARIOS
Shared Function TipoOperacion(selected As String) As c_TipoOperacion

    Dim Lista As List(Of c_TipoOperacion) = ExecuteLista(Of c_TipoOperacion)("Select * from c_TipoOperacion")
    ' Same pattern on c_TipoOperacion, and the first match wins.
    Return Lista.Find(Function(x) x.c_TipoOperacion = CStr2(selected, ""))

End Function


'******************************************************************************************************************************
'FECHA CREACIÓN: 19 ENE 2018
'FUNCION: Esta funcion permite retornar las retenciones para la seccion origen de retenciones. Pueden ser distintos al 
'SAT los cuales retornan incluso compañias de seguro.
'PERFIL DEL USUARIO: USUARIOS
Shared Function TipoOrigenRetencion() As List(Of c_RetencionesOrigen)

    ' The list is returned unfiltered, so rows beyond the tax authority's catalog, such as
    ' insurers, reach the caller.
    Dim Lista As List(Of c_RetencionesOrigen) = ExecuteLista(Of c_RetencionesOrigen)("Select * from c_RetencionesOrigen")
    Return Lista

End Function

Class c_RetencionesOrigen
End Class

' Reads a whole catalog table from the database named by the "Catalogos" connection string.
Private Shared Function ExecuteLista(Of T As New)(sql As String) As List(Of T)
    Using cn As New SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("Catalogos").ConnectionString), da As New SqlDataAdapter(sql, cn), dt As New DataTable
        da.Fill(dt)
        Return Utilities.DataTable2List(Of T)(dt)
    End Using
End Function
End Class
