' Declares nested record classes inside the partial DBCatalogos class, each holding one row of a
' lookup table as auto-implemented properties with no behaviour of their own. Every class pairs an
' Integer Id with a code property named after the class, plus String columns, and each ends with a
' validity start and end date. Callers fill and read these objects directly. Nothing here
' validates, parses or links one class to another, so any rules about the values live in the code
' that populates them.
Partial Public Class DBCatalogos
    Public Class c_Estaciones
        Public Property Id() As Integer
        Public Property c_Estacion() As String
        Public Property Descripcion() As String
        Public Property Clave_transporte() As String
        Public Property Nacionalidad() As String
        Public Property Designador_IATA() As String
        Public Property Linea_ferrea() As String
        ''' <summary>
        ''' Validity dates are kept as raw strings, so no format is enforced. Comparing two of them
        ''' compares text rather than dates unless the caller converts them first.
        ''' </summary>
        Public Property Fecha_de_inicio_de_vigencia() As String
        Public Property Fecha_de_fin_de_vigencia() As String
    End Class

    Public Class c_ClaveUnidadPeso
        Public Property Id() As Integer
        Public Property c_ClaveUnidadPeso() As String
        Public Property Nombre() As String
        Public Property Descripcion() As String
        Public Property Nota() As String
        Public Property Fecha_de_inicio_de_vigencia() As String
        Public Property Fecha_de_fin_de_vigencia() As String
        Public Property Simbolo() As String
        Public Property Bandera() As String
    End Class

    Public Class c_ClaveProdServCP
        Public Property Id() As Integer
        Public Property c_ClaveProdServCP() As String
        Public Property Descripcion() As String
        Public Property Palabras_similares() As String
        ''' <summary>
        ''' Kept as text rather than Boolean, so whatever marker the source data uses passes through
        ''' unchanged and callers must interpret it themselves.
        ''' </summary>
        Public Property Material_peligroso() As String
        Public Property Fecha_de_inicio_de_vigencia() As String
        Public Property Fecha_de_fin_de_vigencia() As String
    End Class

    Public Class c_MaterialPeligroso
        Public Property Id() As Integer
        Public Property c_MaterialPeligroso() As String
        Public Property Descripcion() As String
        Public Property Clase_o_div() As String
        Public Property Peligro_secundario() As String
        Public Property Nombre_tecnico() As String
        Public Property Fecha_de_inicio_de_vigencia() As String
        Public Property Fecha_de_fin_de_vigencia() As String
    End Class

    Public Class c_TipoEmbalaje
        Public Property Id() As Integer
        Public Property c_TipoEmbalaje() As String
        Public Property Descripcion() As String
        Public Property Fecha_de_inicio_de_vigencia() As String
        Public Property Fecha_de_fin_de_vigencia() As String
    End Class

    Public Class c_TipoPermiso
        Public Property Id() As Integer
        Public Property c_TipoPermiso() As String
        Public Property Descripcion() As String
        Public Property Clave_transporte() As String
        Public Property Fecha_de_inicio_de_vigencia() As String
        Public Property Fecha_de_fin_de_vigencia() As String
    End Class

    Public Class c_ConfigAutotransporte
        Public Property Id() As Integer
        Public Property c_ConfigAutotransporte() As String
        Public Property Descripcion() As String
        ''' <summary>
        ''' Axle and tyre counts are strings. Summing or comparing them numerically needs an
        ''' explicit conversion, which fails on empty or non-numeric text.
        ''' </summary>
        Public Property Numero_de_ejes() As String
        Public Property Numero_de_llantas() As String
        Public Property Remolque() As String
        Public Property Fecha_de_inicio_de_vigencia() As String
        Public Property Fecha_de_fin_de_vigencia() As String
    End Class

    ''' <summary>
    ''' Unlike most sibling classes it has no Descripcion column, and its only descriptive field is
    ''' Remolque_o_semirremolque.
    ''' </summary>
    Public Class c_SubTipoRem
        Public Property Id() As Integer
        Public Property c_SubTipoRem() As String
        Public Property Remolque_o_semirremolque() As String
        Public Property Fecha_de_inicio_de_vigencia() As String
        Public Property Fecha_de_fin_de_vigencia() As String
    End Class

    Public Class c_ConfigMaritima
        Public Property Id() As Integer
        Public Property c_ConfigMaritima() As String
        Public Property Descripcion() As String
        Public Property Fecha_de_inicio_de_vigencia() As String
        Public Property Fecha_de_fin_de_vigencia() As String
    End Class
    Public Class c_ClaveTipoCarga
        Public Property Id() As Integer
        Public Property c_ClaveTipoCarga() As String
        Public Property Descripcion() As String
        ''' <summary>
        ''' These two date properties drop the "de" that every other class uses, so code that maps
        ''' columns or reflects over properties by the common name will not find them here.
        ''' </summary>
        Public Property Fecha_inicio_de_vigencia() As String
        Public Property Fecha_fin_de_vigencia() As String
    End Class

End Class
