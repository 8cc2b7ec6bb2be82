' Declares, inside the partial DBCatalogos class, a set of nested data-holder classes, each shaped
' as one row of a lookup catalog. None of them has methods or constructors, so callers fill and
' read the auto-properties directly, and a new instance starts with every String as Nothing and
' every numeric as zero. In most classes the key property carries the class's own name, and almost
' every value is a String, so codes, flags and dates are kept as text.
Imports System.Data.SqlClient
Imports CALNOFEN.XML
Partial Public Class DBCatalogos

    ''' <summary>
    ''' The only row type here with a numeric identifier: IDRegistro is Decimal and reads 0 until
    ''' assigned.
    ''' </summary>
    Public Class CCERegIdentidadTributaria
        Public Property IDRegistro As Decimal
        Public Property CPais As String
        Public Property NumRegIdTrib As String
    End Class
    Public Class c_Aduana
        Public Property c_Aduana As String
        Public Property Descripcion As String
    End Class
    ''' <summary>
    ''' Groups the postal code with state, municipality, locality and time-zone data; the summer and
    ''' winter month, day, hour and offset fields are all strings, so any time arithmetic must parse
    ''' them first.
    ''' </summary>
    Public Class c_CatCP
        Public Property c_CatCP As String
        Public Property c_Estado As String
        Public Property c_Municipio As String
        Public Property c_Localidad As String
        Public Property HusoHorario As String
        Public Property Descripcion As String
        Public Property VeranoMesInicio As String
        Public Property VeranoDiaInicio As String
        Public Property VeranoHoraInicio As String
        Public Property VeranoDiferenciaHoraria As String
        Public Property InviernoMesInicio As String
        Public Property InviernoDiaInicio As String
        Public Property InviernoHoraInicio As String
        Public Property InviernoDiferenciaHoraria As String
    End Class
    Public Class c_ClavePedimento
        Public Property c_ClavePedimento As String
        Public Property Descripcion As String
    End Class
    ''' <summary>
    ''' The validity dates are plain strings, so filtering by date needs parsing, because text
    ''' comparison only orders them correctly when every value uses the same fixed-width format.
    ''' </summary>
    Public Class c_FraccionArancelaria
        Public Property c_FraccionArancelaria As String
        Public Property Descripcion As String
        Public Property Fecha_de_inicio_de_vigencia As String
        Public Property Fecha_de_fin_de_vigencia As String
        Public Property Criterio As String
        Public Property Unidad_de_Medida As String
        Public Property Impuesto_Imp As String
        Public Property Impuesto_Exp As String
    End Class
    Public Class c_INCOTERM
        Public Property c_INCOTERM As String
        Public Property Descripcion As String
    End Class
    Public Class c_MotivoTraslado
        Public Property c_MotivoTraslado As String
        Public Property Descripcion As String
    End Class
    Public Class c_TipoOperacion
        Public Property c_TipoOperacion As String
        Public Property Descripcion As String
    End Class
    Public Class c_TipoSerie
        Public Property c_TipoSerie As String
        Public Property Descripcion As String
    End Class
    Public Class c_ClaveProdServ
        Public Property c_ClaveProdServ As String
        Public Property Descripcion As String
        Public Property FechaInicioVigencia As String
        Public Property FechaFinVigencia As String
        Public Property Incluir_IVA_trasladado As String
        Public Property Incluir_IEPS_trasladado As String
        Public Property Complemento_que_debe_incluir As String
    End Class
    Public Class c_ClaveUnidad
        Public Property c_ClaveUnidad As String
        Public Property Nombre As String
        Public Property Descripcion As String
        Public Property Fecha_de_inicio_de_vigencia As String
        Public Property Fecha_de_fin_de_vigencia As String
        Public Property Simbolo As String
    End Class
    Public Class c_CodigoPostal
        Public Property c_CodigoPostal As String
        Public Property c_Estado As String
        Public Property c_Municipio As String
        Public Property c_Localidad As String
    End Class
    ''' <summary>
    ''' Its c_CodigoPostal property has the same name as the key of the c_CodigoPostal class, which
    ''' lets colonies be matched to postal-code rows.
    ''' </summary>
    Public Class c_Colonia
        Public Property c_Colonia As String
        Public Property c_CodigoPostal As String
        Public Property Nombre_del_asentamiento As String
    End Class
    ''' <summary>
    ''' Nivel is the only Integer here and defaults to 0 when it is not set.
    ''' </summary>
    Public Class c_CuentaSAT
        Public Property Nivel As Integer
        Public Property Valor As String
        Public Property Nombre As String
    End Class
    Partial Public Class c_FormaPago
        Public Property c_FormaPago As String
        Public Property Descripcion As String
        Public Property Bancarizado As String
        Public Property Numero_de_operacion As String
    End Class
End Class
