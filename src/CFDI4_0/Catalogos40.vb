' Loads the CFDI 4.0 catalogs from XML files into typed row lists and finds rows by their key
' columns. Each catalog follows the same path. A loader asks CacheLocal for a list under the
' catalog's name, reads the matching XML file under Utilities.XmlCatalogsPath only when the cache
' returns Nothing, stores the result for Utilities.Minutes2KeepObjectsInCache and returns it. Each
' lookup calls its loader and returns the first row that matches, or Nothing. The tax-rate
' functions, ValidarImpuestoRango and the patent and pedimento checks add code mapping, range
' tests and validity-date windows on top of those loaders.
Imports System.Linq

Namespace CFDI4_0
''' <summary>
''' Holds only Shared members and nested row types, with no instance state of its own. Catalog data
''' lives in CacheLocal under one key per catalog, and each Get function reaches it through its
''' loader.
''' </summary>
Public Class Catalogos40

    'V4_c_Aduana
#Region "V4_c_Aduana"
    ''' <summary>
    ''' Row of the V4_c_Aduana catalog. Apart from Id every column is text, and nothing in this
    ''' class parses the validity dates.
    ''' </summary>
    Public Class V4_c_Aduana
        Public Property Id As Integer
        Public Property c_Aduana As String
        Public Property Descripcion As String
        Public Property Fecha_inicio_de_vigencia As String
        Public Property Fecha_fin_de_vigencia As String
    End Class

    ''' <summary>
    ''' Cache-aside load. A miss (Nothing) reads V4_c_Aduana.xml and stores the list under the same
    ''' key for Utilities.Minutes2KeepObjectsInCache, while a hit skips the file. The key must stay
    ''' unique to this catalog, because whatever is cached under it is assigned to a List(Of
    ''' V4_c_Aduana). Every loader below repeats this shape with its own key and file name.
    ''' </summary>
    Public Shared Function GetV4_c_Aduanas() As List(Of V4_c_Aduana)
        Dim V4_c_Aduanas As List(Of V4_c_Aduana) = CacheLocal.Obtener("V4_c_Aduana")

        If V4_c_Aduanas Is Nothing Then
            V4_c_Aduanas = Utilities.XmlTable2List(Of V4_c_Aduana)(Utilities.XmlCatalogsPath & "V4_c_Aduana.xml")
            CacheLocal.Agregar("V4_c_Aduana", V4_c_Aduanas, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return V4_c_Aduanas
    End Function
    ''' <summary>
    ''' Passes the argument through Utilities.CStr2 with an empty default before the = comparison.
    ''' List.Find returns the first match in list order, or Nothing. VB's = treats a Nothing string
    ''' as empty, so a row with no key text matches an empty converted argument.
    ''' </summary>
    Public Shared Function GetV4_c_Aduana(ByVal c_Aduana As String) As V4_c_Aduana
        Return GetV4_c_Aduanas.Find(Function(x) x.c_Aduana = Utilities.CStr2(c_Aduana, ""))
    End Function

#End Region

    'V4_c_ClaveProdServ
#Region "V4_c_ClaveProdServ"
    ''' <summary>
    ''' Row of the product/service key catalog. The IVA, IEPS, complement and border-stimulus
    ''' columns stay as raw text, and nothing in this class interprets them.
    ''' </summary>
    Public Class V4_c_ClaveProdServ
        Public Property Id As Integer
        Public Property c_ClaveProdServ As String
        Public Property Descripcion As String
        Public Property Incluir_IVA_trasladado As String
        Public Property Incluir_IEPS_trasladado As String
        Public Property Complemento_que_debe_incluir As String
        Public Property FechaInicioVigencia As String
        Public Property FechaFinVigencia As String
        Public Property Estimulo_Franja_Fronteriza As String
        Public Property Palabras_similares As String
    End Class

    ''' <summary>
    ''' Same cache-aside load as GetV4_c_Aduanas, keyed and file-named V4_c_ClaveProdServ. The whole
    ''' XML file is read on a miss, so the first call after the cache drops the entry pays the load.
    ''' </summary>
    Public Shared Function GetV4_c_ClaveProdServs() As List(Of V4_c_ClaveProdServ)
        Dim V4_c_ClaveProdServs As List(Of V4_c_ClaveProdServ) = CacheLocal.Obtener("V4_c_ClaveProdServ")

        If V4_c_ClaveProdServs Is Nothing Then
            V4_c_ClaveProdServs = Utilities.XmlTable2List(Of V4_c_ClaveProdServ)(Utilities.XmlCatalogsPath & "V4_c_ClaveProdServ.xml")
            CacheLocal.Agregar("V4_c_ClaveProdServ", V4_c_ClaveProdServs, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return V4_c_ClaveProdServs
    End Function
    ''' <summary>
    ''' Returns the first row whose c_ClaveProdServ equals the converted argument, or Nothing when
    ''' none does.
    ''' </summary>
    Public Shared Function GetV4_c_ClaveProdServ(ByVal c_ClaveProdServ As String) As V4_c_ClaveProdServ
        Return GetV4_c_ClaveProdServs.Find(Function(x) x.c_ClaveProdServ = Utilities.CStr2(c_ClaveProdServ, ""))
    End Function

#End Region

    'V4_c_ClaveUnidad
#Region "V4_c_ClaveUnidad"
    ''' <summary>
    ''' Row of the unit key catalog. Nombre, Descripcion, Nota and Simbolo are all free text.
    ''' </summary>
    Public Class V4_c_ClaveUnidad
        Public Property Id As Integer
        Public Property c_ClaveUnidad As String
        Public Property Nombre As String
        Public Property Descripcion As String
        Public Property Nota As String
        Public Property Fecha_de_inicio_de_vigencia As String
        Public Property Fecha_de_fin_de_vigencia As String
        Public Property Simbolo As String
    End Class

    ''' <summary>
    ''' Cache-aside load for the V4_c_ClaveUnidad key and file.
    ''' </summary>
    Public Shared Function GetV4_c_ClaveUnidads() As List(Of V4_c_ClaveUnidad)
        Dim V4_c_ClaveUnidads As List(Of V4_c_ClaveUnidad) = CacheLocal.Obtener("V4_c_ClaveUnidad")

        If V4_c_ClaveUnidads Is Nothing Then
            V4_c_ClaveUnidads = Utilities.XmlTable2List(Of V4_c_ClaveUnidad)(Utilities.XmlCatalogsPath & "V4_c_ClaveUnidad.xml")
            CacheLocal.Agregar("V4_c_ClaveUnidad", V4_c_ClaveUnidads, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return V4_c_ClaveUnidads
    End Function
    ''' <summary>
    ''' Returns the first row with an equal c_ClaveUnidad, or Nothing.
    ''' </summary>
    Public Shared Function GetV4_c_ClaveUnidad(ByVal c_ClaveUnidad As String) As V4_c_ClaveUnidad
        Return GetV4_c_ClaveUnidads.Find(Function(x) x.c_ClaveUnidad = Utilities.CStr2(c_ClaveUnidad, ""))
    End Function
#End Region

    'V4_c_CodigoPostal
#Region "V4_c_CodigoPostal"
    ''' <summary>
    ''' Row of the postal-code catalog. The time-zone and daylight-saving columns (month, day, hour,
    ''' offset) are kept as unparsed text, and nothing in this class computes times from them.
    ''' </summary>
    Public Class V4_c_CodigoPostal
        Public Property Id As Integer
        Public Property c_CodigoPostal As String
        Public Property c_Estado As String
        Public Property c_Municipio As String
        Public Property c_Localidad As String
        Public Property Estimulo_Franja_Fronteriza As String
        Public Property Fecha_inicio_de_vigencia As String
        Public Property Fecha_fin_de_vigencia As String
        Public Property Descripcion_del_Huso_Horario As String
        Public Property Mes_Inicio_Horario_Verano As String
        Public Property Dia_Inicio_Horario_Verano As String
        Public Property Hora_Inicio_Horario_Verano As String
        Public Property Diferencia_Horaria_Verano As String
        Public Property Mes_Inicio_Horario_Invierno As String
        Public Property Dia_Inicio_Horario_Invierno As String
        Public Property Hora_Inicio_Horario_Invierno As String
        Public Property Diferencia_Horaria_Invierno As String
    End Class

    ''' <summary>
    ''' Cache-aside load for the V4_c_CodigoPostal key and file.
    ''' </summary>
    Public Shared Function GetV4_c_CodigoPostals() As List(Of V4_c_CodigoPostal)
        Dim V4_c_CodigoPostals As List(Of V4_c_CodigoPostal) = CacheLocal.Obtener("V4_c_CodigoPostal")

        If V4_c_CodigoPostals Is Nothing Then
            V4_c_CodigoPostals = Utilities.XmlTable2List(Of V4_c_CodigoPostal)(Utilities.XmlCatalogsPath & "V4_c_CodigoPostal.xml")
            CacheLocal.Agregar("V4_c_CodigoPostal", V4_c_CodigoPostals, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return V4_c_CodigoPostals
    End Function
    ''' <summary>
    ''' Matches on the postal code alone. When several rows share a code, the first one in list
    ''' order is returned.
    ''' </summary>
    Public Shared Function GetV4_c_CodigoPostal(ByVal c_CodigoPostal As String) As V4_c_CodigoPostal
        Return GetV4_c_CodigoPostals.Find(Function(x) x.c_CodigoPostal = Utilities.CStr2(c_CodigoPostal, ""))
    End Function
    ''' <summary>
    ''' Narrows the match with state and municipality, so it can tell apart rows that share a postal
    ''' code. VB's And evaluates all three comparisons for each row.
    ''' </summary>
    Public Shared Function GetV4_c_CodigoPostal(ByVal c_CodigoPostal As String, ByVal c_Estado As String, ByVal c_Municipio As String) As V4_c_CodigoPostal
        Return GetV4_c_CodigoPostals.Find(Function(x) x.c_CodigoPostal = Utilities.CStr2(c_CodigoPostal, "") And x.c_Estado = Utilities.CStr2(c_Estado, "") And x.c_Municipio = Utilities.CStr2(c_Municipio, ""))
    End Function
    ''' <summary>
    ''' Strictest overload: postal code, state, municipality and locality must all be equal. Any
    ''' argument that converts to empty only matches rows whose column is empty or Nothing.
    ''' </summary>
    Public Shared Function GetV4_c_CodigoPostal(ByVal c_CodigoPostal As String, ByVal c_Estado As String, ByVal c_Municipio As String, ByVal c_Localidad As String) As V4_c_CodigoPostal
        Return GetV4_c_CodigoPostals.Find(Function(x) x.c_CodigoPostal = Utilities.CStr2(c_CodigoPostal, "") And x.c_Estado = Utilities.CStr2(c_Estado, "") And x.c_Municipio = Utilities.CStr2(c_Municipio, "") And x.c_Localidad = Utilities.CStr2(c_Localidad, ""))
    End Function

#End Region

    'V4_c_Exportacion
#Region "V4_c_Exportacion"
    ''' <summary>
    ''' Row of the V4_c_Exportacion catalog, with key, description and text validity dates.
    ''' </summary>
    Public Class V4_c_Exportacion
        Public Property Id As Integer
        Public Property c_Exportacion As String
        Public Property Descripcion As String
        Public Property Fecha_inicio_de_vigencia As String
        Public Property Fecha_fin_de_vigencia As String
    End Class

    ''' <summary>
    ''' Cache-aside load for the V4_c_Exportacion key and file.
    ''' </summary>
    Public Shared Function GetV4_c_Exportacions() As List(Of V4_c_Exportacion)
        Dim V4_c_Exportacions As List(Of V4_c_Exportacion) = CacheLocal.Obtener("V4_c_Exportacion")

        If V4_c_Exportacions Is Nothing Then
            V4_c_Exportacions = Utilities.XmlTable2List(Of V4_c_Exportacion)(Utilities.XmlCatalogsPath & "V4_c_Exportacion.xml")
            CacheLocal.Agregar("V4_c_Exportacion", V4_c_Exportacions, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return V4_c_Exportacions
    End Function
    ''' <summary>
    ''' Returns the first row with an equal c_Exportacion, or Nothing.
    ''' </summary>
    Public Shared Function GetV4_c_Exportacion(ByVal c_Exportacion As String) As V4_c_Exportacion
        Return GetV4_c_Exportacions.Find(Function(x) x.c_Exportacion = Utilities.CStr2(c_Exportacion, ""))
    End Function

#End Region

    'V4_c_FormaPago
#Region "V4_c_FormaPago"
    ''' <summary>
    ''' Row of the payment-form catalog. The account, pattern and chain-type columns are kept as
    ''' text, and nothing here applies the pattern columns to any value.
    ''' </summary>
    Public Class V4_c_FormaPago
        Public Property Id As Integer
        Public Property c_FormaPago As String
        Public Property Descripcion As String
        Public Property Bancarizado As String
        Public Property Numero_de_operacion As String
        Public Property RFc_del_Emisor_de_la_cuenta_ordenante As String
        Public Property Cuenta_Ordenante As String
        Public Property Patron_para_cuenta_ordenante As String
        Public Property RFc_del_Emisor_Cuenta_de_Beneficiario As String
        Public Property Cuenta_de_Benenficiario As String
        Public Property Patron_para_cuenta_Beneficiaria As String
        Public Property Tipo_Cadena_Pago As String
        Public Property Nombre_del_Banco_emisor_de_la_cuenta_ordenante_en_caso_de_extranjero As String
        Public Property Fecha_inicio_de_vigencia As String
        Public Property Fecha_fin_de_vigencia As String
    End Class

    ''' <summary>
    ''' Cache-aside load for the V4_c_FormaPago key and file.
    ''' </summary>
    Public Shared Function GetV4_c_FormaPagos() As List(Of V4_c_FormaPago)
        Dim V4_c_FormaPagos As List(Of V4_c_FormaPago) = CacheLocal.Obtener("V4_c_FormaPago")

        If V4_c_FormaPagos Is Nothing Then
            V4_c_FormaPagos = Utilities.XmlTable2List(Of V4_c_FormaPago)(Utilities.XmlCatalogsPath & "V4_c_FormaPago.xml")
            CacheLocal.Agregar("V4_c_FormaPago", V4_c_FormaPagos, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return V4_c_FormaPagos
    End Function
    ''' <summary>
    ''' Returns the first row with an equal c_FormaPago, or Nothing.
    ''' </summary>
    Public Shared Function GetV4_c_FormaPago(ByVal c_FormaPago As String) As V4_c_FormaPago
        Return GetV4_c_FormaPagos.Find(Function(x) x.c_FormaPago = Utilities.CStr2(c_FormaPago, ""))
    End Function

#End Region

    'V4_c_Impuesto
#Region "V4_c_Impuesto"
    ''' <summary>
    ''' Row of the tax catalog. Retencion, Traslado and Local_o_federal are text flags, not
    ''' Booleans.
    ''' </summary>
    Public Class V4_c_Impuesto
        Public Property Id As Integer
        Public Property c_Impuesto As String
        Public Property Descripcion As String
        Public Property Retencion As String
        Public Property Traslado As String
        Public Property Local_o_federal As String
        Public Property Fecha_inicio_de_vigencia As String
        Public Property Fecha_fin_de_vigencia As String
    End Class

    ''' <summary>
    ''' Cache-aside load for the V4_c_Impuesto key and file.
    ''' </summary>
    Public Shared Function GetV4_c_Impuestos() As List(Of V4_c_Impuesto)
        Dim V4_c_Impuestos As List(Of V4_c_Impuesto) = CacheLocal.Obtener("V4_c_Impuesto")

        If V4_c_Impuestos Is Nothing Then
            V4_c_Impuestos = Utilities.XmlTable2List(Of V4_c_Impuesto)(Utilities.XmlCatalogsPath & "V4_c_Impuesto.xml")
            CacheLocal.Agregar("V4_c_Impuesto", V4_c_Impuestos, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return V4_c_Impuestos
    End Function
    ''' <summary>
    ''' Matches c_Impuesto exactly, so it expects the code form, not the tax name that the
    ''' TasaOCuota functions map it to.
    ''' </summary>
    Public Shared Function GetV4_c_Impuesto(ByVal c_Impuesto As String) As V4_c_Impuesto
        Return GetV4_c_Impuestos.Find(Function(x) x.c_Impuesto = Utilities.CStr2(c_Impuesto, ""))
    End Function

#End Region

    'V4_c_Meses
#Region "V4_c_Meses"
    ''' <summary>
    ''' Row of the V4_c_Meses catalog.
    ''' </summary>
    Public Class V4_c_Meses
        Public Property Id As Integer
        Public Property c_Meses As String
        Public Property Descripcion As String
        Public Property Fecha_inicio_de_vigencia As String
        Public Property Fecha_fin_de_vigencia As String
    End Class

    ''' <summary>
    ''' Cache-aside load for the V4_c_Meses key and file. The doubled s in the name comes from the
    ''' plural pattern used by every loader.
    ''' </summary>
    Public Shared Function GetV4_c_Mesess() As List(Of V4_c_Meses)
        Dim V4_c_Mesess As List(Of V4_c_Meses) = CacheLocal.Obtener("V4_c_Meses")

        If V4_c_Mesess Is Nothing Then
            V4_c_Mesess = Utilities.XmlTable2List(Of V4_c_Meses)(Utilities.XmlCatalogsPath & "V4_c_Meses.xml")
            CacheLocal.Agregar("V4_c_Meses", V4_c_Mesess, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return V4_c_Mesess
    End Function
    ''' <summary>
    ''' Returns the first row with an equal c_Meses, or Nothing.
    ''' </summary>
    Public Shared Function GetV4_c_Meses(ByVal c_Meses As String) As V4_c_Meses
        Return GetV4_c_Mesess.Find(Function(x) x.c_Meses = Utilities.CStr2(c_Meses, ""))
    End Function

#End Region

    'V4_c_MetodoPago
#Region "V4_c_MetodoPago"
    ''' <summary>
    ''' Row of the payment-method catalog.
    ''' </summary>
    Public Class V4_c_MetodoPago
        Public Property Id As Integer
        Public Property c_MetodoPago As String
        Public Property Descripcion As String
        Public Property Fecha_inicio_de_vigencia As String
        Public Property Fecha_fin_de_vigencia As String
    End Class

    ''' <summary>
    ''' Cache-aside load for the V4_c_MetodoPago key and file.
    ''' </summary>
    Public Shared Function GetV4_c_MetodoPagos() As List(Of V4_c_MetodoPago)
        Dim V4_c_MetodoPagos As List(Of V4_c_MetodoPago) = CacheLocal.Obtener("V4_c_MetodoPago")

        If V4_c_MetodoPagos Is Nothing Then
            V4_c_MetodoPagos = Utilities.XmlTable2List(Of V4_c_MetodoPago)(Utilities.XmlCatalogsPath & "V4_c_MetodoPago.xml")
            CacheLocal.Agregar("V4_c_MetodoPago", V4_c_MetodoPagos, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return V4_c_MetodoPagos
    End Function
    ''' <summary>
    ''' Returns the first row with an equal c_MetodoPago, or Nothing.
    ''' </summary>
    Public Shared Function GetV4_c_MetodoPago(ByVal c_MetodoPago As String) As V4_c_MetodoPago
        Return GetV4_c_MetodoPagos.Find(Function(x) x.c_MetodoPago = Utilities.CStr2(c_MetodoPago, ""))
    End Function

#End Region

    'V4_c_Moneda
#Region "V4_c_Moneda"
    ''' <summary>
    ''' Row of the currency catalog. Decimales and Porcentaje_variacion are strings, so any
    ''' arithmetic on them needs a conversion first.
    ''' </summary>
    Public Class V4_c_Moneda
        Public Property Id As Integer
        Public Property c_Moneda As String
        Public Property Descripcion As String
        Public Property Decimales As String
        Public Property Porcentaje_variacion As String
        Public Property Fecha_inicio_de_vigencia As String
        Public Property Fecha_fin_de_vigencia As String
    End Class

    ''' <summary>
    ''' Cache-aside load for the V4_c_Moneda key and file.
    ''' </summary>
    Public Shared Function GetV4_c_Monedas() As List(Of V4_c_Moneda)
        Dim V4_c_Monedas As List(Of V4_c_Moneda) = CacheLocal.Obtener("V4_c_Moneda")

        If V4_c_Monedas Is Nothing Then
            V4_c_Monedas = Utilities.XmlTable2List(Of V4_c_Moneda)(Utilities.XmlCatalogsPath & "V4_c_Moneda.xml")
            CacheLocal.Agregar("V4_c_Moneda", V4_c_Monedas, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return V4_c_Monedas
    End Function
    ''' <summary>
    ''' Returns the first row with an equal c_Moneda, or Nothing.
    ''' </summary>
    Public Shared Function GetV4_c_Moneda(ByVal c_Moneda As String) As V4_c_Moneda
        Return GetV4_c_Monedas.Find(Function(x) x.c_Moneda = Utilities.CStr2(c_Moneda, ""))
    End Function

#End Region

    'V4_c_NumPedimentoAduana
#Region "V4_c_NumPedimentoAduana"
    ''' <summary>
    ''' Row of the pedimento-number catalog. A row is identified by customs code, patent and year
    ''' together, and Cantidad is text.
    ''' </summary>
    Public Class V4_c_NumPedimentoAduana
        Public Property Id As Integer
        Public Property c_Aduana As String
        Public Property Patente As String
        Public Property Ejercicio As String
        Public Property Cantidad As String
        Public Property Fecha_inicio_de_vigencia As String
        Public Property Fecha_fin_de_vigencia As String
    End Class

    ''' <summary>
    ''' Cache-aside load for the V4_c_NumPedimentoAduana key and file.
    ''' </summary>
    Public Shared Function GetV4_c_NumPedimentoAduanas() As List(Of V4_c_NumPedimentoAduana)
        Dim V4_c_NumPedimentoAduanas As List(Of V4_c_NumPedimentoAduana) = CacheLocal.Obtener("V4_c_NumPedimentoAduana")

        If V4_c_NumPedimentoAduanas Is Nothing Then
            V4_c_NumPedimentoAduanas = Utilities.XmlTable2List(Of V4_c_NumPedimentoAduana)(Utilities.XmlCatalogsPath & "V4_c_NumPedimentoAduana.xml")
            CacheLocal.Agregar("V4_c_NumPedimentoAduana", V4_c_NumPedimentoAduanas, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return V4_c_NumPedimentoAduanas
    End Function
    ''' <summary>
    ''' Matches on c_Aduana only and returns the first such row, whatever its patent or year, with
    ''' no date check. GetNumPedimentoAduana below matches all three fields and checks validity.
    ''' </summary>
    Public Shared Function GetV4_c_NumPedimentoAduana(ByVal c_Aduana As String) As V4_c_NumPedimentoAduana
        Return GetV4_c_NumPedimentoAduanas.Find(Function(x) x.c_Aduana = Utilities.CStr2(c_Aduana, ""))
    End Function

#End Region

    'V4_c_ObjetoImp
#Region "V4_c_ObjetoImp"
    ''' <summary>
    ''' Row of the V4_c_ObjetoImp catalog.
    ''' </summary>
    Public Class V4_c_ObjetoImp
        Public Property Id As Integer
        Public Property c_ObjetoImp As String
        Public Property Descripcion As String
        Public Property Fecha_inicio_de_vigencia As String
        Public Property Fecha_fin_de_vigencia As String
    End Class

    ''' <summary>
    ''' Cache-aside load for the V4_c_ObjetoImp key and file.
    ''' </summary>
    Public Shared Function GetV4_c_ObjetoImps() As List(Of V4_c_ObjetoImp)
        Dim V4_c_ObjetoImps As List(Of V4_c_ObjetoImp) = CacheLocal.Obtener("V4_c_ObjetoImp")

        If V4_c_ObjetoImps Is Nothing Then
            V4_c_ObjetoImps = Utilities.XmlTable2List(Of V4_c_ObjetoImp)(Utilities.XmlCatalogsPath & "V4_c_ObjetoImp.xml")
            CacheLocal.Agregar("V4_c_ObjetoImp", V4_c_ObjetoImps, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return V4_c_ObjetoImps
    End Function
    ''' <summary>
    ''' Returns the first row with an equal c_ObjetoImp, or Nothing.
    ''' </summary>
    Public Shared Function GetV4_c_ObjetoImp(ByVal c_ObjetoImp As String) As V4_c_ObjetoImp
        Return GetV4_c_ObjetoImps.Find(Function(x) x.c_ObjetoImp = Utilities.CStr2(c_ObjetoImp, ""))
    End Function

#End Region

    'V4_c_Pais
#Region "V4_c_Pais"
    ''' <summary>
    ''' Row of the country catalog. The postal-code and tax-id formats and validation rules are
    ''' stored as text, and nothing in this class applies them.
    ''' </summary>
    Public Class V4_c_Pais
        Public Property Id As Integer
        Public Property c_Pais As String
        Public Property Descripcion As String
        Public Property Formato_de_codigo_postal As String
        Public Property Formato_de_Registro_de_Identidad_Tributaria As String
        Public Property Validacion_del_Registro_de_Identidad_Tributaria As String
        Public Property Agrupaciones As String
    End Class

    ''' <summary>
    ''' Cache-aside load for the V4_c_Pais key and file.
    ''' </summary>
    Public Shared Function GetV4_c_Paiss() As List(Of V4_c_Pais)
        Dim V4_c_Paiss As List(Of V4_c_Pais) = CacheLocal.Obtener("V4_c_Pais")

        If V4_c_Paiss Is Nothing Then
            V4_c_Paiss = Utilities.XmlTable2List(Of V4_c_Pais)(Utilities.XmlCatalogsPath & "V4_c_Pais.xml")
            CacheLocal.Agregar("V4_c_Pais", V4_c_Paiss, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return V4_c_Paiss
    End Function
    ''' <summary>
    ''' Returns the first row with an equal c_Pais, or Nothing.
    ''' </summary>
    Public Shared Function GetV4_c_Pais(ByVal c_Pais As String) As V4_c_Pais
        Return GetV4_c_Paiss.Find(Function(x) x.c_Pais = Utilities.CStr2(c_Pais, ""))
    End Function

#End Region

    'V4_c_PatenteAduanal
#Region "V4_c_PatenteAduanal"
    ''' <summary>
    ''' Row of the customs-patent catalog. Its validity columns have their own names, which
    ''' GetPatenteAduanal reads.
    ''' </summary>
    Public Class V4_c_PatenteAduanal
        Public Property Id As Integer
        Public Property c_PatenteAduanal As String
        Public Property Inicio_de_vigencia_de_la_patente As String
        Public Property Fin_de_vigencia_de_la_patente As String
    End Class

    ''' <summary>
    ''' Cache-aside load for the V4_c_PatenteAduanal key and file.
    ''' </summary>
    Public Shared Function GetV4_c_PatenteAduanals() As List(Of V4_c_PatenteAduanal)
        Dim V4_c_PatenteAduanals As List(Of V4_c_PatenteAduanal) = CacheLocal.Obtener("V4_c_PatenteAduanal")

        If V4_c_PatenteAduanals Is Nothing Then
            V4_c_PatenteAduanals = Utilities.XmlTable2List(Of V4_c_PatenteAduanal)(Utilities.XmlCatalogsPath & "V4_c_PatenteAduanal.xml")
            CacheLocal.Agregar("V4_c_PatenteAduanal", V4_c_PatenteAduanals, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return V4_c_PatenteAduanals
    End Function
    ''' <summary>
    ''' Plain key lookup with no validity check. GetPatenteAduanal adds the date window.
    ''' </summary>
    Public Shared Function GetV4_c_PatenteAduanal(ByVal c_PatenteAduanal As String) As V4_c_PatenteAduanal
        Return GetV4_c_PatenteAduanals.Find(Function(x) x.c_PatenteAduanal = Utilities.CStr2(c_PatenteAduanal, ""))
    End Function

#End Region

    'V4_c_Periodicidad
#Region "V4_c_Periodicidad"
    ''' <summary>
    ''' Row of the V4_c_Periodicidad catalog.
    ''' </summary>
    Public Class V4_c_Periodicidad
        Public Property Id As Integer
        Public Property c_Periodicidad As String
        Public Property Descripcion As String
        Public Property Fecha_inicio_de_vigencia As String
        Public Property Fecha_fin_de_vigencia As String
    End Class

    ''' <summary>
    ''' Cache-aside load for the V4_c_Periodicidad key and file.
    ''' </summary>
    Public Shared Function GetV4_c_Periodicidads() As List(Of V4_c_Periodicidad)
        Dim V4_c_Periodicidads As List(Of V4_c_Periodicidad) = CacheLocal.Obtener("V4_c_Periodicidad")

        If V4_c_Periodicidads Is Nothing Then
            V4_c_Periodicidads = Utilities.XmlTable2List(Of V4_c_Periodicidad)(Utilities.XmlCatalogsPath & "V4_c_Periodicidad.xml")
            CacheLocal.Agregar("V4_c_Periodicidad", V4_c_Periodicidads, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return V4_c_Periodicidads
    End Function
    ''' <summary>
    ''' Returns the first row with an equal c_Periodicidad, or Nothing.
    ''' </summary>
    Public Shared Function GetV4_c_Periodicidad(ByVal c_Periodicidad As String) As V4_c_Periodicidad
        Return GetV4_c_Periodicidads.Find(Function(x) x.c_Periodicidad = Utilities.CStr2(c_Periodicidad, ""))
    End Function

#End Region

    'V4_c_RegimenFiscal
#Region "V4_c_RegimenFiscal"
    ''' <summary>
    ''' Row of the tax-regime catalog. Fisica and Moral are text flags that the filters below
    ''' compare against forms of "Sí".
    ''' </summary>
    Public Class V4_c_RegimenFiscal
        Public Property Id As Integer
        Public Property c_RegimenFiscal As String
        Public Property Descripcion As String
        Public Property Fisica As String
        Public Property Moral As String
        Public Property Fecha_de_inicio_de_vigencia As String
        Public Property Fecha_de_fin_de_vigencia As String
    End Class
    ''' <summary>
    ''' Cache-aside load for the V4_c_RegimenFiscal key and file.
    ''' </summary>
    Public Shared Function GetV4_c_RegimenFiscals() As List(Of V4_c_RegimenFiscal)
        Dim V4_c_RegimenFiscals As List(Of V4_c_RegimenFiscal) = CacheLocal.Obtener("V4_c_RegimenFiscal")

        If V4_c_RegimenFiscals Is Nothing Then
            V4_c_RegimenFiscals = Utilities.XmlTable2List(Of V4_c_RegimenFiscal)(Utilities.XmlCatalogsPath & "V4_c_RegimenFiscal.xml")
            CacheLocal.Agregar("V4_c_RegimenFiscal", V4_c_RegimenFiscals, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return V4_c_RegimenFiscals
    End Function
    ''' <summary>
    ''' Key-only lookup that ignores the Fisica and Moral flags.
    ''' </summary>
    Public Shared Function GetV4_c_RegimenFiscal(c_RegimenFiscal As String) As V4_c_RegimenFiscal
        Return GetV4_c_RegimenFiscals.Find(Function(x) x.c_RegimenFiscal = Utilities.CStr2(c_RegimenFiscal, ""))
    End Function
    ''' <summary>
    ''' Also requires Moral to equal "Sí" exactly, accent and case included. A row holding "Si" or
    ''' "sí" is not returned here, though the list overload below accepts it.
    ''' </summary>
    Public Shared Function GetV4RegimenFiscalMoral(c_RegimenFiscal As String) As V4_c_RegimenFiscal
        Return GetV4_c_RegimenFiscals.Find(Function(x) x.c_RegimenFiscal = Utilities.CStr2(c_RegimenFiscal, "") And x.Moral = "Sí")
    End Function
    ''' <summary>
    ''' Returns every row whose Moral, lowercased, is "sí" or "si". For example, "SI" becomes "si"
    ''' and is kept, while "No" is dropped. The list is empty when no row qualifies.
    ''' </summary>
    Public Shared Function GetV4RegimenFiscalMoral() As List(Of V4_c_RegimenFiscal)
        Return GetV4_c_RegimenFiscals.FindAll(Function(x) (Utilities.CStr2(x.Moral, "").ToLower = "sí" Or Utilities.CStr2(x.Moral, "").ToLower = "si"))
    End Function
    ''' <summary>
    ''' Same as the Moral variant but on the Fisica column, with the same exact "Sí" test.
    ''' </summary>
    Public Shared Function GetV4RegimenFiscalFisica(c_RegimenFiscal As String) As V4_c_RegimenFiscal
        Return GetV4_c_RegimenFiscals.Find(Function(x) x.c_RegimenFiscal = Utilities.CStr2(c_RegimenFiscal, "") And x.Fisica = "Sí")
    End Function
    ''' <summary>
    ''' Returns every row whose Fisica, lowercased, is "sí" or "si". The CStr2 default keeps a
    ''' missing value from failing the ToLower call here.
    ''' </summary>
    Public Shared Function GetV4RegimenFiscalFisica() As List(Of V4_c_RegimenFiscal)
        Return GetV4_c_RegimenFiscals.FindAll(Function(x) (Utilities.CStr2(x.Fisica, "").ToLower = "sí" Or Utilities.CStr2(x.Fisica, "").ToLower = "si"))
    End Function

#End Region


    'V4_c_TasaOCuota
#Region "V4_c_TasaOCuota"
    ''' <summary>
    ''' Row of the rate-or-quota catalog. For rows whose Rango_o_Fijo is "Rango", Valor_minimo is
    ''' the lower bound and c_TasaOCuota is read as the upper bound; otherwise c_TasaOCuota is the
    ''' fixed value. All of them are text.
    ''' </summary>
    Public Class V4_c_TasaOCuota
        Public Property Id As Integer
        Public Property Rango_o_Fijo As String
        Public Property Valor_minimo As String
        Public Property c_TasaOCuota As String
        Public Property Impuesto As String
        Public Property Factor As String
        Public Property Traslado As String
        Public Property Retencion As String
        Public Property Fecha_inicio_de_vigencia As String
        Public Property Fecha_fin_de_vigencia As String
    End Class

    ''' <summary>
    ''' Cache-aside load for the V4_c_TasaOCuota key and file. The three rate functions and
    ''' ValidarImpuestoRango all read through it.
    ''' </summary>
    Public Shared Function GetV4_c_TasaOCuotas() As List(Of V4_c_TasaOCuota)
        Dim V4_c_TasaOCuotas As List(Of V4_c_TasaOCuota) = CacheLocal.Obtener("V4_c_TasaOCuota")

        If V4_c_TasaOCuotas Is Nothing Then
            V4_c_TasaOCuotas = Utilities.XmlTable2List(Of V4_c_TasaOCuota)(Utilities.XmlCatalogsPath & "V4_c_TasaOCuota.xml")
            CacheLocal.Agregar("V4_c_TasaOCuota", V4_c_TasaOCuotas, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return V4_c_TasaOCuotas
    End Function
    ''' <summary>
    ''' Matches the c_TasaOCuota text only, so rows for different taxes or factors with the same
    ''' value are not told apart. The first one wins.
    ''' </summary>
    Public Shared Function GetV4_c_TasaOCuota(ByVal c_TasaOCuota As String) As V4_c_TasaOCuota
        Return GetV4_c_TasaOCuotas.Find(Function(x) x.c_TasaOCuota = Utilities.CStr2(c_TasaOCuota, ""))
    End Function
    ''' <summary>
    ''' Fixed-value search. Rows must equal the trimmed c_TasaOCuota and factor, contain the mapped
    ''' tax name as a substring of Impuesto, and have an "s" in the lowercased Traslado or Retencion
    ''' column, chosen by tipoImpuesto. For example, ("002", "Tasa", "Traslado") looks for Impuesto
    ''' containing IVA, Factor Tasa and Traslado "Sí".
    ''' </summary>
    Public Shared Function GetV4TasaOCuota(ByVal c_TasaOCuota As String, ByVal impuesto As String, ByVal factor As String, ByVal tipoImpuesto As String) As V4_c_TasaOCuota

        ' Maps the codes "001", "002" and "003" to ISR, IVA and IEPS, because the catalog's
        ' Impuesto column is compared by name. Any other value, including a name already given,
        ' passes through unchanged.
        Select Case impuesto
            Case "001"
                impuesto = "ISR"
            Case "002"
                impuesto = "IVA"
            Case "003"
                impuesto = "IEPS"
        End Select

        ' Stays Nothing when tipoImpuesto is neither "Traslado" nor "Retencion" (exact, case as
        ' written) or when no row qualifies.
        Dim V4TasaOCuota As V4_c_TasaOCuota = Nothing

        Dim V4TasaOCuotas = GetV4_c_TasaOCuotas()
        ' The two branches differ only in which flag column must contain "s"; "no" has none, so it
        ' is rejected.
        If tipoImpuesto = "Traslado" Then
            ' Select(Function(t) t) is an identity projection, so Where does all the filtering.
            ' Because Where keeps list order, tt(0) below is the first qualifying catalog row.
            Dim tt = V4TasaOCuotas.Select(Function(t) t).Where(Function(t) t.c_TasaOCuota = Utilities.CStr2(c_TasaOCuota.Trim, "") And t.Impuesto.Contains(Utilities.CStr2(impuesto.Trim, "")) And t.Factor = Utilities.CStr2(factor.Trim, "") And Utilities.CStr2(t.Traslado.Trim, "").ToLower.Contains("s")).ToList
            If tt.Count > 0 Then V4TasaOCuota = tt(0)
        ElseIf tipoImpuesto = "Retencion" Then
            ' Same filter as the Traslado branch, except that the Retencion column must contain
            ' "s".
            Dim tt = V4TasaOCuotas.Select(Function(t) t).Where(Function(t) t.c_TasaOCuota = Utilities.CStr2(c_TasaOCuota.Trim, "") And t.Impuesto.Contains(Utilities.CStr2(impuesto.Trim, "")) And t.Factor = Utilities.CStr2(factor.Trim, "") And Utilities.CStr2(t.Retencion.Trim, "").ToLower.Contains("s")).ToList
            If tt.Count > 0 Then V4TasaOCuota = tt(0)
        End If


        Return V4TasaOCuota
    End Function
    ''' <summary>
    ''' Range search. Among Rango rows for the mapped tax and factor, it returns the first whose
    ''' Valor_minimo ≤ c_TasaOCuota ≤ the row's c_TasaOCuota column, with both ends inclusive. For
    ''' example, a row with 0.1 and 0.3 accepts 0.3 and rejects 0.35. Bounds go through
    ''' Utilities.CDec2 with 0 as the default.
    ''' </summary>
    Public Shared Function GetV4TasaOCuotaRango(ByVal c_TasaOCuota As Decimal, ByVal impuesto As String, ByVal factor As String, ByVal tipoImpuesto As String) As V4_c_TasaOCuota

        ' Same code-to-name mapping as GetV4TasaOCuota.
        Select Case impuesto
            Case "001"
                impuesto = "ISR"
            Case "002"
                impuesto = "IVA"
            Case "003"
                impuesto = "IEPS"
        End Select

        ' Stays Nothing when tipoImpuesto is neither "Traslado" nor "Retencion" or when no range
        ' contains the value.
        Dim V4TasaOCuota As V4_c_TasaOCuota = Nothing

        Dim V4TasaOCuotas = GetV4_c_TasaOCuotas()
        If tipoImpuesto = "Traslado" Then
            ' Impuesto and Factor are compared with = here, not Contains, and the arguments are
            ' not trimmed. The tax name must therefore equal the whole Impuesto cell.
            Dim tt = V4TasaOCuotas.Select(Function(t) t).Where(Function(t) t.Impuesto = Utilities.CStr2(impuesto, "") And t.Factor = Utilities.CStr2(factor, "") And t.Rango_o_Fijo = "Rango" And c_TasaOCuota >= Utilities.CDec2(t.Valor_minimo, 0) And c_TasaOCuota <= Utilities.CDec2(t.c_TasaOCuota, 0) And Utilities.CStr2(t.Traslado, "").ToLower.Contains("s")).ToList
            If tt.Count > 0 Then V4TasaOCuota = tt(0)
        ElseIf tipoImpuesto = "Retencion" Then
            ' Retention counterpart of the filter above, checking the Retencion column for "s".
            Dim tt = V4TasaOCuotas.Select(Function(t) t).Where(Function(t) t.Impuesto = Utilities.CStr2(impuesto, "") And t.Factor = Utilities.CStr2(factor, "") And t.Rango_o_Fijo = "Rango" And c_TasaOCuota >= Utilities.CDec2(t.Valor_minimo, 0) And c_TasaOCuota <= Utilities.CDec2(t.c_TasaOCuota, 0) And Utilities.CStr2(t.Retencion, "").ToLower.Contains("s")).ToList
            If tt.Count > 0 Then V4TasaOCuota = tt(0)
        End If


        Return V4TasaOCuota
    End Function

#End Region


    'V4_c_TipoDeComprobante
#Region "V4_c_TipoDeComprobante"
    ''' <summary>
    ''' Row of the voucher-type catalog. Valor_maximo is text, and nothing in this class compares
    ''' amounts against it.
    ''' </summary>
    Public Class V4_c_TipoDeComprobante
        Public Property Id As Integer
        Public Property c_TipoDeComprobante As String
        Public Property Descripcion As String
        Public Property Valor_maximo As String
        Public Property Fecha_inicio_de_vigencia As String
        Public Property Fecha_fin_de_vigencia As String
    End Class

    ''' <summary>
    ''' Cache-aside load for the V4_c_TipoDeComprobante key and file.
    ''' </summary>
    Public Shared Function GetV4_c_TipoDeComprobantes() As List(Of V4_c_TipoDeComprobante)
        Dim V4_c_TipoDeComprobantes As List(Of V4_c_TipoDeComprobante) = CacheLocal.Obtener("V4_c_TipoDeComprobante")

        If V4_c_TipoDeComprobantes Is Nothing Then
            V4_c_TipoDeComprobantes = Utilities.XmlTable2List(Of V4_c_TipoDeComprobante)(Utilities.XmlCatalogsPath & "V4_c_TipoDeComprobante.xml")
            CacheLocal.Agregar("V4_c_TipoDeComprobante", V4_c_TipoDeComprobantes, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return V4_c_TipoDeComprobantes
    End Function
    ''' <summary>
    ''' Returns the first row with an equal c_TipoDeComprobante, or Nothing.
    ''' </summary>
    Public Shared Function GetV4_c_TipoDeComprobante(ByVal c_TipoDeComprobante As String) As V4_c_TipoDeComprobante
        Return GetV4_c_TipoDeComprobantes.Find(Function(x) x.c_TipoDeComprobante = Utilities.CStr2(c_TipoDeComprobante, ""))
    End Function

#End Region

    'V4_c_TipoFactor
#Region "V4_c_TipoFactor"
    ''' <summary>
    ''' Row of the factor-type catalog. It has no description column, only the key and dates.
    ''' </summary>
    Public Class V4_c_TipoFactor
        Public Property Id As Integer
        Public Property c_TipoFactor As String
        Public Property Fecha_inicio_de_vigencia As String
        Public Property Fecha_fin_de_vigencia As String
    End Class

    ''' <summary>
    ''' Cache-aside load for the V4_c_TipoFactor key and file.
    ''' </summary>
    Public Shared Function GetV4_c_TipoFactors() As List(Of V4_c_TipoFactor)
        Dim V4_c_TipoFactors As List(Of V4_c_TipoFactor) = CacheLocal.Obtener("V4_c_TipoFactor")

        If V4_c_TipoFactors Is Nothing Then
            V4_c_TipoFactors = Utilities.XmlTable2List(Of V4_c_TipoFactor)(Utilities.XmlCatalogsPath & "V4_c_TipoFactor.xml")
            CacheLocal.Agregar("V4_c_TipoFactor", V4_c_TipoFactors, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return V4_c_TipoFactors
    End Function
    ''' <summary>
    ''' Returns the first row with an equal c_TipoFactor, or Nothing.
    ''' </summary>
    Public Shared Function GetV4_c_TipoFactor(ByVal c_TipoFactor As String) As V4_c_TipoFactor
        Return GetV4_c_TipoFactors.Find(Function(x) x.c_TipoFactor = Utilities.CStr2(c_TipoFactor, ""))
    End Function

#End Region

    'V4_c_TipoRelacion
#Region "V4_c_TipoRelacion"
    ''' <summary>
    ''' Row of the relation-type catalog.
    ''' </summary>
    Public Class V4_c_TipoRelacion
        Public Property Id As Integer
        Public Property c_TipoRelacion As String
        Public Property Descripcion As String
        Public Property Fecha_inicio_de_vigencia As String
        Public Property Fecha_fin_de_vigencia As String
    End Class

    ''' <summary>
    ''' Cache-aside load for the V4_c_TipoRelacion key and file.
    ''' </summary>
    Public Shared Function GetV4_c_TipoRelacions() As List(Of V4_c_TipoRelacion)
        Dim V4_c_TipoRelacions As List(Of V4_c_TipoRelacion) = CacheLocal.Obtener("V4_c_TipoRelacion")

        If V4_c_TipoRelacions Is Nothing Then
            V4_c_TipoRelacions = Utilities.XmlTable2List(Of V4_c_TipoRelacion)(Utilities.XmlCatalogsPath & "V4_c_TipoRelacion.xml")
            CacheLocal.Agregar("V4_c_TipoRelacion", V4_c_TipoRelacions, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return V4_c_TipoRelacions
    End Function
    ''' <summary>
    ''' Returns the first row with an equal c_TipoRelacion, or Nothing.
    ''' </summary>
    Public Shared Function GetV4_c_TipoRelacion(ByVal c_TipoRelacion As String) As V4_c_TipoRelacion
        Return GetV4_c_TipoRelacions.Find(Function(x) x.c_TipoRelacion = Utilities.CStr2(c_TipoRelacion, ""))
    End Function

#End Region

    'V4_c_UsoCFDI
#Region "V4_c_UsoCFDI"
    ''' <summary>
    ''' Row of the CFDI-use catalog. Regimen_Fiscal_Receptor is kept as a single text value, and
    ''' nothing in this class splits or checks it.
    ''' </summary>
    Public Class V4_c_UsoCFDI
        Public Property Id As Integer
        Public Property c_UsoCFDI As String
        Public Property Descripcion As String
        Public Property Fisica As String
        Public Property Moral As String
        Public Property Fecha_inicio_de_vigencia As String
        Public Property Fecha_fin_de_vigencia As String
        Public Property Regimen_Fiscal_Receptor As String
    End Class

    ''' <summary>
    ''' Cache-aside load for the V4_c_UsoCFDI key and file.
    ''' </summary>
    Public Shared Function GetV4_c_UsoCFDIs() As List(Of V4_c_UsoCFDI)
        Dim V4_c_UsoCFDIs As List(Of V4_c_UsoCFDI) = CacheLocal.Obtener("V4_c_UsoCFDI")

        If V4_c_UsoCFDIs Is Nothing Then
            V4_c_UsoCFDIs = Utilities.XmlTable2List(Of V4_c_UsoCFDI)(Utilities.XmlCatalogsPath & "V4_c_UsoCFDI.xml")
            CacheLocal.Agregar("V4_c_UsoCFDI", V4_c_UsoCFDIs, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return V4_c_UsoCFDIs
    End Function
    ''' <summary>
    ''' Key-only lookup that ignores the Fisica and Moral flags.
    ''' </summary>
    Public Shared Function GetV4_c_UsoCFDI(ByVal c_UsoCFDI As String) As V4_c_UsoCFDI
        Return GetV4_c_UsoCFDIs.Find(Function(x) x.c_UsoCFDI = Utilities.CStr2(c_UsoCFDI, ""))
    End Function
    ''' <summary>
    ''' When both flags are True, only the Fisica column is checked, because that branch comes
    ''' first. Each branch needs the flag to equal "Sí" exactly.
    ''' </summary>
    Public Shared Function GetV4UsoCFDI(ByVal c_UsoCFDI As String, ByVal personaFisica As Boolean, ByVal personaMoral As Boolean) As V4_c_UsoCFDI
        If personaFisica Then
            Return GetV4_c_UsoCFDIs.Find(Function(x) x.c_UsoCFDI = Utilities.CStr2(c_UsoCFDI, "") And x.Fisica = "Sí")
        ElseIf personaMoral Then
            Return GetV4_c_UsoCFDIs.Find(Function(x) x.c_UsoCFDI = Utilities.CStr2(c_UsoCFDI, "") And x.Moral = "Sí")
        Else
            ' With neither flag set, no lookup runs and the caller gets Nothing, even for a valid
            ' key.
            Return Nothing
        End If

    End Function
#End Region

    'FUNCION VALIDACION
#Region "Validacion"

    ''' <summary>
    ''' Returns True when valor lies inside any Rango row for the mapped tax, factor and
    ''' Traslado/Retencion flag. Unlike GetV4TasaOCuotaRango, it parses bounds with
    ''' Decimal.TryParse, which follows the current culture. It skips rows where either bound fails
    ''' to parse instead of treating them as 0. Any other tipoImpuesto yields False.
    ''' </summary>
    Public Shared Function ValidarImpuestoRango(ByVal impuesto As String, ByVal factor As String, ByVal valor As Decimal, ByVal tipoImpuesto As String) As Boolean
        ' Same "001"/"002"/"003" to ISR/IVA/IEPS mapping as the TasaOCuota functions. Other values
        ' are compared as given.
        Select Case impuesto
            Case "001"
                impuesto = "ISR"
            Case "002"
                impuesto = "IVA"
            Case "003"
                impuesto = "IEPS"
        End Select

        Dim V4TasaOCuotas = GetV4_c_TasaOCuotas()

        ' Assigning the function name sets the return value. False stands until a row contains
        ' valor.
        ValidarImpuestoRango = False

        If tipoImpuesto = "Traslado" Then

            ' Exact match on Impuesto and Factor, restricted to Rango rows flagged for transfer.
            ' Fixed-value rows never make this function return True.
            Dim trasladoRango As List(Of V4_c_TasaOCuota) = V4TasaOCuotas.Select(Function(t) t).Where(Function(t) t.Impuesto = Utilities.CStr2(impuesto, "") And
                                                            t.Factor = Utilities.CStr2(factor, "") And
                                                            t.Rango_o_Fijo = "Rango" And
                                                            (Utilities.CStr2(t.Traslado, "").ToLower.Contains("s"))).ToList
            ' Rows are tried in catalog order, and the loop stops at the first range that contains
            ' valor.
            For i As Integer = 0 To trasladoRango.Count - 1
                Dim tasaMinimo As Decimal = 0
                Dim tasaMaximo As Decimal = 0
                ' VB's And runs both TryParse calls, so a row counts only when both bounds parse.
                ' For example, a blank Valor_minimo fails and the row is skipped.
                If Decimal.TryParse(trasladoRango(i).Valor_minimo, tasaMinimo) And Decimal.TryParse(trasladoRango(i).c_TasaOCuota, tasaMaximo) Then
                    ' Inclusive on both ends. With bounds 0 and 0.3, valor 0 and 0.3 both pass.
                    If valor <= tasaMaximo And valor >= tasaMinimo Then
                        ValidarImpuestoRango = True
                        Exit For
                    End If
                End If
            Next

        ElseIf tipoImpuesto = "Retencion" Then
            ' Retention counterpart: the same filter, except that the Retencion column must
            ' contain "s".
            Dim retencionRango As List(Of V4_c_TasaOCuota) = V4TasaOCuotas.Select(Function(t) t).Where(Function(t) t.Impuesto = Utilities.CStr2(impuesto, "") And
                                                                  t.Factor = Utilities.CStr2(factor, "") And
                                                                  t.Rango_o_Fijo = "Rango" And
                                                            (Utilities.CStr2(t.Retencion, "").ToLower.Contains("s"))).ToList
            For i As Integer = 0 To retencionRango.Count - 1
                Dim tasaMinimo As Decimal = 0
                Dim tasaMaximo As Decimal = 0
                ' Same two-parse rule as the transfer loop.
                If Decimal.TryParse(retencionRango(i).Valor_minimo, tasaMinimo) And Decimal.TryParse(retencionRango(i).c_TasaOCuota, tasaMaximo) Then
                    If valor <= tasaMaximo And valor >= tasaMinimo Then
                        ValidarImpuestoRango = True
                        Exit For
                    End If
                End If

            Next
        End If

        Return ValidarImpuestoRango
    End Function

#End Region

    'Deprecated
#Region "Deprecated"

    ''' <summary>
    ''' Same result as GetV4_c_Aduana. There is no date check on the customs code.
    ''' </summary>
    Public Shared Function GetAduana(ByVal c_Aduana As String) As V4_c_Aduana
        Return GetV4_c_Aduanas.Find(Function(x) x.c_Aduana = Utilities.CStr2(c_Aduana, ""))
    End Function

    ''' <summary>
    ''' Like GetV4_c_PatenteAduanal, but returns Nothing when the current time is outside the row's
    ''' validity window.
    ''' </summary>
    Public Shared Function GetPatenteAduanal(ByVal patente As String) As V4_c_PatenteAduanal
        ' Takes the first row with this patent. Later duplicates are never checked for validity.
        Dim PatenteAduanal = GetV4_c_PatenteAduanals.Find(Function(x) x.c_PatenteAduanal = Utilities.CStr2(patente, ""))
        If Not PatenteAduanal Is Nothing Then
            ' Defaults give a window from yesterday onward, so a row with no dates at all is
            ' accepted.
            Dim FechaInicio As Date = Date.Now.AddDays(-1)
            ' 5000 days after the default start, about 13.7 years.
            Dim FechaFin As Date = FechaInicio.AddDays(5000)
            ' Date.TryParse writes Date.MinValue on failure, which replaces the default. An
            ' unparseable start therefore admits any current time.
            If Not String.IsNullOrEmpty(PatenteAduanal.Inicio_de_vigencia_de_la_patente) Then Date.TryParse(PatenteAduanal.Inicio_de_vigencia_de_la_patente, FechaInicio)
            ' The same rule applied to the end date. An unparseable end becomes Date.MinValue,
            ' fails both end tests and rejects the patent.
            If Not String.IsNullOrEmpty(PatenteAduanal.Fin_de_vigencia_de_la_patente) Then Date.TryParse(PatenteAduanal.Fin_de_vigencia_de_la_patente, FechaFin)

            ' Both bounds are inclusive and are compared with the current local time of day. An
            ' end date written without a time parses to midnight and is taken as the whole of
            ' that last day, so the patent is still accepted until the day ends.
            If Date.Now >= FechaInicio And (Date.Now <= FechaFin Or (FechaFin.TimeOfDay = TimeSpan.Zero And Date.Today <= FechaFin)) Then
                'Perfecta vigencia
            Else
                ' Expired and unknown patents both end as Nothing, so callers cannot tell them
                ' apart.
                PatenteAduanal = Nothing
            End If
        End If
        Return PatenteAduanal
    End Function

    ''' <summary>
    ''' Matches patent, year and customs code together, then applies the validity window. Nothing
    ''' means either no such row or a row outside its window.
    ''' </summary>
    Public Shared Function GetNumPedimentoAduana(ByVal patente As String, ByVal ejercicio As String, ByVal aduana As String) As V4_c_NumPedimentoAduana
        ' Passes each argument through CStr2 with an empty default. VB's And compares all three
        ' fields for every row.
        Dim NumPedimentoAduana = GetV4_c_NumPedimentoAduanas.Find(Function(x) x.Patente = Utilities.CStr2(patente, "") And x.Ejercicio = Utilities.CStr2(ejercicio, "") And x.c_Aduana = Utilities.CStr2(aduana, ""))
        If Not NumPedimentoAduana Is Nothing Then
            ' This uses the same default window and the same Date.TryParse rules as
            ' GetPatenteAduanal, including the inclusive bounds and the whole-day end.
            Dim FechaInicio As Date = Date.Now.AddDays(-1)
            Dim FechaFin As Date = FechaInicio.AddDays(5000)
            ' A start that is present but unparseable becomes Date.MinValue and admits any current
            ' time, as in GetPatenteAduanal.
            If Not String.IsNullOrEmpty(NumPedimentoAduana.Fecha_inicio_de_vigencia) Then Date.TryParse(NumPedimentoAduana.Fecha_inicio_de_vigencia, FechaInicio)
            ' An end that is present but unparseable becomes Date.MinValue and rejects the row.
            If Not String.IsNullOrEmpty(NumPedimentoAduana.Fecha_fin_de_vigencia) Then Date.TryParse(NumPedimentoAduana.Fecha_fin_de_vigencia, FechaFin)
            If Date.Now >= FechaInicio And (Date.Now <= FechaFin Or (FechaFin.TimeOfDay = TimeSpan.Zero And Date.Today <= FechaFin)) Then
                'Perfecta vigencia
            Else
                ' The found row is dropped when the current time falls outside the window.
                NumPedimentoAduana = Nothing
            End If
        End If
        Return NumPedimentoAduana
    End Function

#End Region

#Region "Clases adicionales"

    'V4_c_TipoCambio
#Region "V4_c_TipoCambio"

    ''' <summary>
    ''' Exchange-rate row with typed Decimal and DateTime fields, unlike the all-text catalog rows.
    ''' No function in this class fills or returns it.
    ''' </summary>
    Public Class V4_c_TipoCambio
        Public Property Id As Integer
        Public Property Moneda As String
        Public Property TipoCambio As Decimal
        Public Property Fecha As DateTime
    End Class

#End Region

    'V4_c_TipoCadenaPago
#Region "V4_c_TipoCadenaPago"

    ''' <summary>
    ''' Key and description pair. Its key property is c_TipoCadena, which differs from the type's
    ''' name.
    ''' </summary>
    Public Class V4_c_TipoCadenaPago
        Public Property Id As Integer
        Public Property c_TipoCadena As String
        Public Property Descripcion As String
    End Class

#End Region

    'V4_I_RFC
#Region "V4_I_RFC"

    ''' <summary>
    ''' Taxpayer-list row with Boolean flags and DateTime stamps. No function in this class reads
    ''' it.
    ''' </summary>
    Public Class V4_I_RFC
        Public Property Idrfc As Integer
        Public Property Rfc As String
        Public Property Subcontratacion As Boolean
        Public Property UnidadSNCF As Boolean
        Public Property Cancelado As Boolean
        Public Property NombreRazonSocial As String
        Public Property CodigoPostal As String
        Public Property FechaCancelacion As DateTime
        Public Property Actualizacion1 As DateTime
        Public Property Actualizacion2 As DateTime
    End Class

#End Region

    'V4_LCO
#Region "V4_LCO"

    ''' <summary>
    ''' Certificate-list row. ValidezObligaciones is an Integer and the dates are typed DateTime, so
    ''' no text parsing is needed.
    ''' </summary>
    Public Class V4_LCO
        Public Property IDLCO As Integer
        Public Property RFC As String
        Public Property ValidezObligaciones As Integer
        Public Property EstatusCertificado As String
        Public Property NoCertificado As String
        Public Property FechaFinal As DateTime
        Public Property FechaInicio As DateTime
        Public Property Actualizacion1 As DateTime
        Public Property Actualizacion2 As DateTime
    End Class

#End Region

#End Region

    ''' <summary>
    ''' Plain key and description row. No loader or lookup in this class returns it.
    ''' </summary>
    Public Class V4_c_MotivoTraslado
        Public Property Id As Integer
        Public Property c_MotivoTraslado As String
        Public Property Descripcion As String
    End Class

    ''' <summary>
    ''' Tariff-fraction row. Its criterion, unit and import/export tax columns are all kept as text.
    ''' </summary>
    Public Class V4_c_FraccionArancelaria
        Public Property Id As Integer
        Public Property c_FraccionArancelaria As String
        Public Property Descripcion As String
        Public Property Fecha_de_inicio_de_vigencia As String
        Public Property Fecha_de_fin_de_vigencia As String
        Public Property Criterio As String
        Public Property Unidad_de_Medida As String
        Public Property Impuesto_Imp As String
        Public Property Impuesto_Exp As String
    End Class

    ''' <summary>
    ''' Its key is c_UnidadMedida, not c_UnidadAduana.
    ''' </summary>
    Public Class V4_c_UnidadAduana
        Public Property Id As Integer
        Public Property c_UnidadMedida As String
        Public Property Descripcion As String
    End Class

    ''' <summary>
    ''' Same shape as V4_c_UnidadAduana, except that the key property is C_UnidadMedida with a
    ''' capital C.
    ''' </summary>
    Public Class V4_c_UnidadMedidaAduana
        Public Property Id As Integer
        Public Property C_UnidadMedida As String
        Public Property Descripcion As String
    End Class

    ''' <summary>
    ''' Plain key and description row.
    ''' </summary>
    Public Class V4_c_ClavePedimento
        Public Property Id As Integer
        Public Property c_ClavePedimento As String
        Public Property Descripcion As String
    End Class

    ''' <summary>
    ''' Plain key and description row.
    ''' </summary>
    Public Class V4_c_INCOTERM
        Public Property Id As Integer
        Public Property c_INCOTERM As String
        Public Property Descripcion As String
    End Class

    ''' <summary>
    ''' Plain key and description row.
    ''' </summary>
    Public Class V4_c_TipoOperacion
        Public Property Id As Integer
        Public Property c_TipoOperacion As String
        Public Property Descripcion As String
    End Class

    ''' <summary>
    ''' Has no Descripcion column. The name column is Nombre_del_estado, and each row also carries
    ''' c_Pais.
    ''' </summary>
    Public Class V4_c_Estado
        Public Property Id As Integer
        Public Property c_Estado As String
        Public Property c_Pais As String
        Public Property Nombre_del_estado As String
    End Class

    ''' <summary>
    ''' Plain key and description row.
    ''' </summary>
    Public Class V4_c_TipoNomina
        Public Property Id As Integer
        Public Property c_TipoNomina As String
        Public Property Descripcion As String
    End Class

    ''' <summary>
    ''' Plain key and description row.
    ''' </summary>
    Public Class V4_c_OrigenRecurso
        Public Property Id As Integer
        Public Property c_OrigenRecurso As String
        Public Property Descripcion As String
    End Class

    ''' <summary>
    ''' Plain key and description row.
    ''' </summary>
    Public Class V4_c_TipoContrato
        Public Property Id As Integer
        Public Property c_TipoContrato As String
        Public Property Descripcion As String
    End Class

    ''' <summary>
    ''' Plain key and description row.
    ''' </summary>
    Public Class V4_c_TipoJornada
        Public Property Id As Integer
        Public Property c_TipoJornada As String
        Public Property Descripcion As String
    End Class

    ''' <summary>
    ''' Plain key and description row.
    ''' </summary>
    Public Class V4_c_TipoRegimen
        Public Property Id As Integer
        Public Property c_TipoRegimen As String
        Public Property Descripcion As String
    End Class

    ''' <summary>
    ''' Plain key and description row.
    ''' </summary>
    Public Class V4_c_RiesgoPuesto
        Public Property Id As Integer
        Public Property c_RiesgoPuesto As String
        Public Property Descripcion As String
    End Class

    ''' <summary>
    ''' Plain key and description row.
    ''' </summary>
    Public Class V4_c_PeriodicidadPago
        Public Property Id As Integer
        Public Property c_PeriodicidadPago As String
        Public Property Descripcion As String
    End Class

    ''' <summary>
    ''' Carries both Descripcion and Nombre_o_razon_social as text.
    ''' </summary>
    Public Class V4_c_Banco
        Public Property Id As Integer
        Public Property c_Banco As String
        Public Property Descripcion As String
        Public Property Nombre_o_razon_social As String
    End Class

    ''' <summary>
    ''' Plain key and description row.
    ''' </summary>
    Public Class V4_c_TipoPercepcion
        Public Property Id As Integer
        Public Property c_TipoPercepcion As String
        Public Property Descripcion As String
    End Class

    ''' <summary>
    ''' Plain key and description row.
    ''' </summary>
    Public Class V4_c_TipoHoras
        Public Property Id As Integer
        Public Property c_TipoHoras As String
        Public Property Descripcion As String
    End Class

    ''' <summary>
    ''' Plain key and description row.
    ''' </summary>
    Public Class V4_c_TipoDeduccion
        Public Property Id As Integer
        Public Property c_TipoDeduccion As String
        Public Property Descripcion As String
    End Class

    ''' <summary>
    ''' Its key property is c_OtroPago, not c_TipoOtroPago.
    ''' </summary>
    Public Class V4_c_TipoOtroPago
        Public Property Id As Integer
        Public Property c_OtroPago As String
        Public Property Descripcion As String
    End Class

    ''' <summary>
    ''' Plain key and description row. Like every class from V4_c_MotivoTraslado on, no function in
    ''' this class returns it.
    ''' </summary>
    Public Class V4_c_TipoIncapacidad
        Public Property Id As Integer
        Public Property c_TipoIncapacidad As String
        Public Property Descripcion As String
    End Class

End Class
End Namespace
