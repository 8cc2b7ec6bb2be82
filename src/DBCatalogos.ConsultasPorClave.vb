' Serves catalog data to the rest of the program in two layers. The list getters do a cache-aside
' read: they ask CacheLocal for the list under the catalog's key. On a miss they build the list
' with Utilities.XmlTable2List from an XML file named after that same key, then store it with
' Utilities.Minutes2KeepObjectsInCache as the retention time. The single-entry lookups call the
' class's full-list getters and scan them with List.Find or a LINQ filter, comparing a trimmed,
' lowercased argument with the stored key and returning the first match. The tax-rate lookups also
' translate numeric tax codes to tax names and filter on a Traslado or Retencion flag.
Imports System.Data.SqlClient
#If SIEFORE = 1 Then
Imports Janus.Windows.GridEX
#End If

Partial Public Class DBCatalogos
    ''' <summary>
    ''' On a cache hit the stored list is returned without reading the file. The cache key and the
    ''' file name both use the literal "c_TipoCarro", so changing one without the other makes the
    ''' lookup miss the cache or read a different file.
    ''' </summary>
    Public Shared Function GetTiposCarro() As List(Of c_TipoCarro)
        Dim lista As List(Of c_TipoCarro) = CacheLocal.Obtener("c_TipoCarro")
        If lista Is Nothing Then
            ' The path is built by plain concatenation, so Utilities.XmlCatalogsPath must already
            ' end with a directory separator. For example, "cat\" becomes "cat\c_TipoCarro.xml",
            ' but "cat" would become "catc_TipoCarro.xml".
            lista = Utilities.XmlTable2List(Of c_TipoCarro)(Utilities.XmlCatalogsPath & "c_TipoCarro" & ".xml")
            ' Stored under the same key that Obtener checked above, so later calls hit the cache
            ' until CacheLocal drops the entry.
            CacheLocal.Agregar("c_TipoCarro", lista, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return lista
    End Function

    ''' <summary>
    ''' Same cache-aside pattern as GetTiposCarro. The key and the file name are both
    ''' "c_Contenedor".
    ''' </summary>
    Public Shared Function GetContenedores() As List(Of c_Contenedor)
        Dim lista As List(Of c_Contenedor) = CacheLocal.Obtener("c_Contenedor")
        If lista Is Nothing Then
            lista = Utilities.XmlTable2List(Of c_Contenedor)(Utilities.XmlCatalogsPath & "c_Contenedor" & ".xml")
            CacheLocal.Agregar("c_Contenedor", lista, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return lista
    End Function

    ''' <summary>
    ''' Same cache-aside pattern. The key and the file name are both "c_NumAutorizacionNaviero".
    ''' </summary>
    Public Shared Function GetNumsAutorizacionNaviero() As List(Of c_NumAutorizacionNaviero)
        Dim lista As List(Of c_NumAutorizacionNaviero) = CacheLocal.Obtener("c_NumAutorizacionNaviero")
        If lista Is Nothing Then
            lista = Utilities.XmlTable2List(Of c_NumAutorizacionNaviero)(Utilities.XmlCatalogsPath & "c_NumAutorizacionNaviero" & ".xml")
            CacheLocal.Agregar("c_NumAutorizacionNaviero", lista, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return lista
    End Function

    ''' <summary>
    ''' Same cache-aside pattern. The key and the file name are both "c_FiguraTransporte".
    ''' </summary>
    Public Shared Function GetFiguraTransportes() As List(Of c_FiguraTransporte)
        Dim lista As List(Of c_FiguraTransporte) = CacheLocal.Obtener("c_FiguraTransporte")
        If lista Is Nothing Then
            lista = Utilities.XmlTable2List(Of c_FiguraTransporte)(Utilities.XmlCatalogsPath & "c_FiguraTransporte" & ".xml")
            CacheLocal.Agregar("c_FiguraTransporte", lista, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return lista
    End Function

    ''' <summary>
    ''' Same cache-aside pattern. The key and the file name are both "c_ParteTransporte".
    ''' </summary>
    Public Shared Function GetParteTransportes() As List(Of c_ParteTransporte)
        Dim lista As List(Of c_ParteTransporte) = CacheLocal.Obtener("c_ParteTransporte")
        If lista Is Nothing Then
            lista = Utilities.XmlTable2List(Of c_ParteTransporte)(Utilities.XmlCatalogsPath & "c_ParteTransporte" & ".xml")
            CacheLocal.Agregar("c_ParteTransporte", lista, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return lista
    End Function

    ''' <summary>
    ''' Same cache-aside pattern. The key and the file name are both "c_TipoDeTrafico", the last
    ''' list getter in this group.
    ''' </summary>
    Public Shared Function GetTipoDeTraficos() As List(Of c_TipoDeTrafico)
        Dim lista As List(Of c_TipoDeTrafico) = CacheLocal.Obtener("c_TipoDeTrafico")
        If lista Is Nothing Then
            lista = Utilities.XmlTable2List(Of c_TipoDeTrafico)(Utilities.XmlCatalogsPath & "c_TipoDeTrafico" & ".xml")
            CacheLocal.Agregar("c_TipoDeTrafico", lista, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return lista
    End Function

    ''' <summary>
    ''' Scans the whole customs catalog on every call. Only the argument is trimmed, so a stored key
    ''' with surrounding spaces never matches. A Nothing argument throws on Trim. An entry whose key
    ''' is Nothing throws on ToLower if the scan reaches it before a match. Find stops at the first
    ''' match and otherwise returns the type's default value. The single-key lookups below follow
    ''' these same rules.
    ''' </summary>
    Public Shared Function GetAduana(ByVal c_Aduana As String) As c_Aduana
        Dim lista As List(Of c_Aduana) = GetAduanas()

        Dim objeto As c_Aduana = lista.Find( _
         Function(p As c_Aduana) _
             p.c_Aduana.ToLower = c_Aduana.Trim.ToLower)

        Return objeto
    End Function

    ''' <summary>
    ''' Same matching as GetAduana. For example, " 002 " is trimmed to "002", and "AbC" becomes
    ''' "abc", before comparing with each lowercased stored key.
    ''' </summary>
    Public Shared Function GetBanco(ByVal c_Banco As String) As c_Banco
        Dim lista As List(Of c_Banco) = GetBancos()

        Dim objeto As c_Banco = lista.Find( _
            Function(p As c_Banco) _
                p.c_Banco.ToLower = c_Banco.Trim.ToLower)

        Return objeto
    End Function

    ''' <summary>
    ''' Searches the list from GetCaracteristicasDeObrasoPiezas, matching on the
    ''' c_CaracteristicaDeObra field.
    ''' </summary>
    Public Shared Function GetCaracteristicasDeObraoPieza(ByVal c_CaracteristicaDeObra As String) As c_CaracteristicaDeObra
        Dim lista As List(Of c_CaracteristicaDeObra) = GetCaracteristicasDeObrasoPiezas()

        Dim objeto As c_CaracteristicaDeObra = lista.Find( _
            Function(p As c_CaracteristicaDeObra) _
                p.c_CaracteristicaDeObra.ToLower = c_CaracteristicaDeObra.Trim.ToLower)

        Return objeto
    End Function

    ''' <summary>
    ''' Searches the list from GetClavesPedimento, with the same trimming and case rules as
    ''' GetAduana.
    ''' </summary>
    Public Shared Function GetClavePedimento(ByVal c_ClavePedimento As String) As c_ClavePedimento
        Dim lista As List(Of c_ClavePedimento) = GetClavesPedimento()

        Dim objeto As c_ClavePedimento = lista.Find( _
            Function(p As c_ClavePedimento) _
                p.c_ClavePedimento.ToLower = c_ClavePedimento.Trim.ToLower)

        Return objeto
    End Function

    ''' <summary>
    ''' Matches on the entry's Valor field rather than on a field named after the catalog.
    ''' </summary>
    Public Shared Function GetCuentaSAT(ByVal c_Valor As String) As c_CuentaSAT
        Dim lista As List(Of c_CuentaSAT) = GetCuentasSAT()

        Dim objeto As c_CuentaSAT = lista.Find( _
            Function(p As c_CuentaSAT) _
                p.Valor.ToLower = c_Valor.Trim.ToLower)

        Return objeto
    End Function

    ''' <summary>
    ''' Searches the list from GetTiposSerie, matching on c_TipoSerie.
    ''' </summary>
    Public Shared Function GetTipoSerie(ByVal c_TipoSerie As String) As c_TipoSerie
        Dim lista As List(Of c_TipoSerie) = GetTiposSerie()

        Dim objeto As c_TipoSerie = lista.Find( _
            Function(p As c_TipoSerie) _
                p.c_TipoSerie.ToLower = c_TipoSerie.Trim.ToLower)

        Return objeto
    End Function


    ''' <summary>
    ''' Searches the list from GetClavesProdServ, which may be large, so each call costs a full
    ''' linear scan in the worst case.
    ''' </summary>
    Public Shared Function GetClaveProdServ(ByVal c_ClaveProdServ As String) As c_ClaveProdServ
        Dim lista As List(Of c_ClaveProdServ) = GetClavesProdServ()

        Dim objeto As c_ClaveProdServ = lista.Find( _
            Function(p As c_ClaveProdServ) _
                p.c_ClaveProdServ.ToLower = c_ClaveProdServ.Trim.ToLower)

        Return objeto
    End Function

    ''' <summary>
    ''' Matches the whole Descripcion, ignoring case, and never a substring. "tornillo" finds only
    ''' an entry whose description is exactly "Tornillo" in some casing. If descriptions repeat, the
    ''' first one in the list wins.
    ''' </summary>
    Public Shared Function GetClaveProdServByDescription(ByVal descripcion As String) As c_ClaveProdServ
        Dim lista As List(Of c_ClaveProdServ) = GetClavesProdServ()

        Dim objeto As c_ClaveProdServ = lista.Find( _
            Function(p As c_ClaveProdServ) _
                p.Descripcion.ToLower = descripcion.Trim.ToLower)

        Return objeto
    End Function

    ''' <summary>
    ''' Searches the list from GetClavesUnidad, matching on the key.
    ''' </summary>
    Public Shared Function GetClaveUnidad(ByVal c_ClaveUnidad As String) As c_ClaveUnidad
        Dim lista As List(Of c_ClaveUnidad) = GetClavesUnidad()

        Dim objeto As c_ClaveUnidad = lista.Find( _
            Function(p As c_ClaveUnidad) _
                p.c_ClaveUnidad.ToLower = c_ClaveUnidad.Trim.ToLower)

        Return objeto
    End Function

    ''' <summary>
    ''' Exact description match ignoring case, like GetClaveProdServByDescription, but over the
    ''' units catalog.
    ''' </summary>
    Public Shared Function GetClaveUnidadByDescription(ByVal descripcion As String) As c_ClaveUnidad
        Dim lista As List(Of c_ClaveUnidad) = GetClavesUnidad()

        Dim objeto As c_ClaveUnidad = lista.Find( _
            Function(p As c_ClaveUnidad) _
                p.Descripcion.ToLower = descripcion.Trim.ToLower)

        Return objeto
    End Function

    ''' <summary>
    ''' Returns the first entry with this postal code. If the catalog repeats a code across states
    ''' or municipalities, use the overloads below to narrow the match.
    ''' </summary>
    Public Shared Function GetCodigoPostal(ByVal c_CodigoPostal As String) As c_CodigoPostal
        Dim lista As List(Of c_CodigoPostal) = GetCodigosPostales()

        Dim objeto As c_CodigoPostal = lista.Find( _
            Function(p As c_CodigoPostal) _
                p.c_CodigoPostal.ToLower = c_CodigoPostal.Trim.ToLower)

        Return objeto
    End Function

    ''' <summary>
    ''' VB's And evaluates all three comparisons. So an entry with a Nothing c_Estado or c_Municipio
    ''' throws when visited, even if its postal code already differs. The stored fields are
    ''' lowercased but not trimmed.
    ''' </summary>
    Public Shared Function GetCodigoPostal(ByVal c_CodigoPostal As String, ByVal c_Estado As String, ByVal c_Municipio As String) As c_CodigoPostal
        Dim lista As List(Of c_CodigoPostal) = GetCodigosPostales()

        Dim objeto As c_CodigoPostal = lista.Find( _
            Function(p As c_CodigoPostal) _
                p.c_CodigoPostal.ToLower = c_CodigoPostal.Trim.ToLower And p.c_Estado.ToLower = c_Estado.Trim.ToLower And p.c_Municipio.ToLower = c_Municipio.Trim.ToLower)

        Return objeto
    End Function

    ''' <summary>
    ''' Adds c_Localidad to the three keys above. All four comparisons run for each entry visited,
    ''' so a Nothing in any of these stored fields throws.
    ''' </summary>
    Public Shared Function GetCodigoPostal(ByVal c_CodigoPostal As String, ByVal c_Estado As String, ByVal c_Municipio As String, ByVal c_Localidad As String) As c_CodigoPostal
        Dim lista As List(Of c_CodigoPostal) = GetCodigosPostales()

        Dim objeto As c_CodigoPostal = lista.Find( _
            Function(p As c_CodigoPostal) _
                p.c_CodigoPostal.ToLower = c_CodigoPostal.Trim.ToLower And p.c_Estado.ToLower = c_Estado.Trim.ToLower And
                p.c_Municipio.ToLower = c_Municipio.Trim.ToLower And p.c_Localidad.ToLower = c_Localidad.Trim.ToLower)

        Return objeto
    End Function

    ''' <summary>
    ''' Matches on the colonia key alone. If the same key appears under several postal codes, the
    ''' first entry in the list is returned.
    ''' </summary>
    Public Shared Function GetColonia(ByVal c_Colonia As String) As c_Colonia
        Dim lista As List(Of c_Colonia) = GetColonias()

        Dim objeto As c_Colonia = lista.Find( _
            Function(p As c_Colonia) _
                p.c_Colonia.ToLower = c_Colonia.Trim.ToLower)

        Return objeto
    End Function

    ''' <summary>
    ''' Narrows the colonia key by postal code. Both comparisons are evaluated for every entry
    ''' visited because And does not short-circuit.
    ''' </summary>
    Public Shared Function GetColonia(ByVal c_Colonia As String, ByVal c_CodigoPostal As String) As c_Colonia
        Dim lista As List(Of c_Colonia) = GetColonias()

        Dim objeto As c_Colonia = lista.Find(Function(p As c_Colonia) p.c_Colonia.ToLower = c_Colonia.Trim.ToLower And p.c_CodigoPostal.ToLower = c_CodigoPostal.Trim.ToLower)

        Return objeto
    End Function

    ''' <summary>
    ''' Returns only the first colonia whose postal code matches. When several colonias share a
    ''' code, list order decides which one comes back.
    ''' </summary>
    Public Shared Function GetColoniaFromCodigoPostal(ByVal c_CodigoPostal As String) As c_Colonia
        Dim lista As List(Of c_Colonia) = GetColonias()

        Dim objeto As c_Colonia = lista.Find( _
            Function(p As c_Colonia) _
                p.c_CodigoPostal.ToLower = c_CodigoPostal.Trim.ToLower)

        Return objeto
    End Function

    ''' <summary>
    ''' Searches the list from GetTiposDeducciones, matching on the key.
    ''' </summary>
    Public Shared Function GetTipoDeduccion(ByVal c_TipoDeduccion As String) As c_TipoDeduccion
        Dim lista As List(Of c_TipoDeduccion) = GetTiposDeducciones()

        Dim objeto As c_TipoDeduccion = lista.Find( _
            Function(p As c_TipoDeduccion) _
                p.c_TipoDeduccion.ToLower = c_TipoDeduccion.Trim.ToLower)

        Return objeto
    End Function

    ''' <summary>
    ''' Matches the state key alone. The first entry wins when the same key exists for more than one
    ''' country.
    ''' </summary>
    Public Shared Function GetEstado(ByVal c_Estado As String) As c_Estado
        Dim lista As List(Of c_Estado) = GetEstados()

        Dim objeto As c_Estado = lista.Find( _
            Function(p As c_Estado) _
                p.c_Estado.ToLower = c_Estado.Trim.ToLower)

        Return objeto
    End Function

    ''' <summary>
    ''' Requires both the state key and c_Pais to match, ignoring case.
    ''' </summary>
    Public Shared Function GetEstado(ByVal c_Estado As String, ByVal c_Pais As String) As c_Estado
        Dim lista As List(Of c_Estado) = GetEstados()

        Dim objeto As c_Estado = lista.Find( _
            Function(p As c_Estado) _
                p.c_Estado.ToLower = c_Estado.Trim.ToLower And p.c_Pais.ToLower = c_Pais.Trim.ToLower)

        Return objeto
    End Function

    ''' <summary>
    ''' Searches the list from GetEntidadesAmbitos, matching on the key.
    ''' </summary>
    Public Shared Function GetEntidadAmbito(ByVal c_EntidadAmbito As String) As c_EntidadAmbito
        Dim lista As List(Of c_EntidadAmbito) = GetEntidadesAmbitos()

        Dim objeto As c_EntidadAmbito = lista.Find( _
            Function(p As c_EntidadAmbito) _
                p.c_EntidadAmbito.ToLower = c_EntidadAmbito.Trim.ToLower)

        Return objeto
    End Function

    ''' <summary>
    ''' Returns the first entry with this tariff fraction, whatever its unit of measure.
    ''' </summary>
    Public Shared Function GetFraccionArancelaria(ByVal c_FraccionArancelaria As String) As c_FraccionArancelaria
        Dim lista As List(Of c_FraccionArancelaria) = GetFraccionesArancelarias()

        Dim objeto As c_FraccionArancelaria = lista.Find( _
            Function(p As c_FraccionArancelaria) _
                p.c_FraccionArancelaria.ToLower = c_FraccionArancelaria.Trim.ToLower)

        Return objeto
    End Function

    ''' <summary>
    ''' Also requires Unidad_de_Medida to equal the argument, ignoring case. The stored unit is
    ''' lowercased but not trimmed.
    ''' </summary>
    Public Shared Function GetFraccionArancelaria(ByVal c_FraccionArancelaria As String, ByVal unidadDeMedida As String) As c_FraccionArancelaria
        Dim lista As List(Of c_FraccionArancelaria) = GetFraccionesArancelarias()

        Dim objeto As c_FraccionArancelaria = lista.Find( _
            Function(p As c_FraccionArancelaria) _
                p.c_FraccionArancelaria.ToLower = c_FraccionArancelaria.Trim.ToLower And p.Unidad_de_Medida.ToLower = unidadDeMedida.Trim.ToLower)

        Return objeto
    End Function

    ''' <summary>
    ''' Searches the list from GetFormasPago, matching on the key.
    ''' </summary>
    Public Shared Function GetFormaPago(ByVal c_FormaPago As String) As c_FormaPago
        Dim lista As List(Of c_FormaPago) = GetFormasPago()

        Dim objeto As c_FormaPago = lista.Find( _
            Function(p As c_FormaPago) _
                p.c_FormaPago.ToLower = c_FormaPago.Trim.ToLower)

        Return objeto
    End Function

    ''' <summary>
    ''' 20/03/2017.- Agregado para catalogos CFDI 3.3
    ''' </summary>
    ''' <param name="c_IncoTerm">Clave de catalogo c_Incoterm</param>
    ''' <returns>Objeto encontrado</returns>
    Public Shared Function GetIncoTerm(ByVal c_IncoTerm As String) As c_INCOTERM
        Dim lista As List(Of c_INCOTERM) = GetIncoTerms()
        ' The argument is trimmed and lowercased. The stored c_INCOTERM is only lowercased.
        Dim objeto As c_INCOTERM = lista.Find( _
            Function(p As c_INCOTERM) _
                p.c_INCOTERM.ToLower = c_IncoTerm.Trim.ToLower)
        Return objeto
    End Function

    ''' <summary>
    ''' Searches the list from GetImpuestos. The argument here is the catalog key, unlike the
    ''' impuesto parameter of GetTasaOCuota, which is remapped to a tax name.
    ''' </summary>
    Public Shared Function GetImpuesto(ByVal c_Impuesto As String) As c_Impuesto
        Dim lista As List(Of c_Impuesto) = GetImpuestos()

        Dim objeto As c_Impuesto = lista.Find( _
            Function(p As c_Impuesto) _
                p.c_Impuesto.ToLower = c_Impuesto.Trim.ToLower)

        Return objeto
    End Function

    ''' <summary>
    ''' Matches the locality key alone, so the first entry wins across states.
    ''' </summary>
    Public Shared Function GetLocalidad(ByVal c_Localidad As String) As c_Localidad
        Dim lista As List(Of c_Localidad) = GetLocalidades()

        Dim objeto As c_Localidad = lista.Find( _
            Function(p As c_Localidad) _
                p.c_Localidad.ToLower = c_Localidad.Trim.ToLower)

        Return objeto
    End Function

    ''' <summary>
    ''' Narrows by c_Estado. Both comparisons run for every entry visited.
    ''' </summary>
    Public Shared Function GetLocalidad(ByVal c_Localidad As String, ByVal c_Estado As String) As c_Localidad
        Dim lista As List(Of c_Localidad) = GetLocalidades()

        Dim objeto As c_Localidad = lista.Find( _
            Function(p As c_Localidad) _
                p.c_Localidad.ToLower = c_Localidad.Trim.ToLower And p.c_Estado.ToLower = c_Estado.Trim.ToLower)

        Return objeto
    End Function

    ''' <summary>
    ''' Searches the list from GetMetodosDePago, matching on the key.
    ''' </summary>
    Public Shared Function GetMetodoPago(ByVal c_MetodoPago As String) As c_MetodoPago
        Dim lista As List(Of c_MetodoPago) = GetMetodosDePago()

        Dim objeto As c_MetodoPago = lista.Find( _
            Function(p As c_MetodoPago) _
                p.c_MetodoPago.ToLower = c_MetodoPago.Trim.ToLower)

        Return objeto
    End Function

    ''' <summary>
    ''' Uses a separate catalog from GetMetodoPago, loaded through GetMetodosDePagoContabilidad.
    ''' </summary>
    Public Shared Function GetMetodoPagoContabilidad(ByVal c_MetodoPagoContabilidad As String) As c_MetodoPagoContabilidad
        Dim lista As List(Of c_MetodoPagoContabilidad) = GetMetodosDePagoContabilidad()

        Dim objeto As c_MetodoPagoContabilidad = lista.Find( _
            Function(p As c_MetodoPagoContabilidad) _
                p.c_MetodoPagoContabilidad.ToLower = c_MetodoPagoContabilidad.Trim.ToLower)

        Return objeto
    End Function

    ''' <summary>
    ''' Searches the list from GetMonedas, with the same trimming and case rules as GetAduana.
    ''' </summary>
    Public Shared Function GetMoneda(ByVal c_Moneda As String) As c_Moneda
        Dim lista As List(Of c_Moneda) = GetMonedas()

        Dim objeto As c_Moneda = lista.Find( _
            Function(p As c_Moneda) _
                p.c_Moneda.ToLower = c_Moneda.Trim.ToLower)

        Return objeto
    End Function

    ''' <summary>
    ''' Searches the list from GetMotivosTraslados, matching on the key.
    ''' </summary>
    Public Shared Function GetMotivoTraslado(ByVal c_MotivoTraslado As String) As c_MotivoTraslado
        Dim lista As List(Of c_MotivoTraslado) = GetMotivosTraslados()

        Dim objeto As c_MotivoTraslado = lista.Find( _
            Function(p As c_MotivoTraslado) _
                p.c_MotivoTraslado.ToLower = c_MotivoTraslado.Trim.ToLower)

        Return objeto
    End Function

    ''' <summary>
    ''' Matches the municipality key alone. The first entry wins if the key repeats across states.
    ''' </summary>
    Public Shared Function GetMunicipio(ByVal c_Municipio As String) As c_Municipio
        Dim lista As List(Of c_Municipio) = GetMunicipios()

        Dim objeto As c_Municipio = lista.Find( _
            Function(p As c_Municipio) _
                p.c_Municipio.ToLower = c_Municipio.Trim.ToLower)

        Return objeto
    End Function

    ''' <summary>
    ''' Narrows by c_Estado, ignoring case, with both comparisons evaluated per entry.
    ''' </summary>
    Public Shared Function GetMunicipio(ByVal c_Municipio As String, ByVal c_Estado As String) As c_Municipio
        Dim lista As List(Of c_Municipio) = GetMunicipios()

        Dim objeto As c_Municipio = lista.Find( _
            Function(p As c_Municipio) _
                p.c_Municipio.ToLower = c_Municipio.Trim.ToLower And p.c_Estado.ToLower = c_Estado.Trim.ToLower)

        Return objeto
    End Function

    ''' <summary>
    ''' Patente and aduana are compared ignoring case, and the stored aduana is trimmed. Ejercicio
    ''' is compared exactly: the stored value is trimmed, but the argument is neither trimmed nor
    ''' lowercased. So a leading space in the ejercicio argument prevents any match.
    ''' </summary>
    Public Shared Function GetNumPedimentoAduana(ByVal patente As String, ByVal ejercicio As String, ByVal aduana As String) As c_NumPedimentoAduana
        Dim lista As List(Of c_NumPedimentoAduana) = GetNumsPedimentoAduana()

        Dim objeto As c_NumPedimentoAduana = lista.Find( _
            Function(p As c_NumPedimentoAduana) _
                p.Patente.ToLower = patente.Trim.ToLower And p.Ejercicio.Trim = ejercicio And p.c_Aduana.Trim.ToLower = aduana.Trim.ToLower)

        Return objeto
    End Function

    ''' <summary>
    ''' Searches the list from GetOrigenRecursos, matching on the key.
    ''' </summary>
    Public Shared Function GetOrigenRecurso(ByVal c_OrigenRecurso As String) As c_OrigenRecurso
        Dim lista As List(Of c_OrigenRecurso) = GetOrigenRecursos()

        Dim objeto As c_OrigenRecurso = lista.Find( _
            Function(p As c_OrigenRecurso) _
                p.c_OrigenRecurso.ToLower = c_OrigenRecurso.Trim.ToLower)

        Return objeto
    End Function

    ''' <summary>
    ''' Matches the country key alone.
    ''' </summary>
    Public Shared Function GetPais(ByVal c_Pais As String) As c_Pais
        Dim lista As List(Of c_Pais) = GetPaises()

        Dim objeto As c_Pais = lista.Find( _
            Function(p As c_Pais) _
                p.c_Pais.ToLower = c_Pais.Trim.ToLower)

        Return objeto
    End Function

    ''' <summary>
    ''' Agrupaciones must equal the argument as a whole string, ignoring case. No splitting or
    ''' membership test is done on grouped values.
    ''' </summary>
    Public Shared Function GetPais(ByVal c_Pais As String, ByVal agrupaciones As String) As c_Pais
        Dim lista As List(Of c_Pais) = GetPaises()

        Dim objeto As c_Pais = lista.Find( _
            Function(p As c_Pais) _
                p.c_Pais.ToLower = c_Pais.Trim.ToLower And p.Agrupaciones.ToLower = agrupaciones.Trim.ToLower)

        Return objeto
    End Function

    ''' <summary>
    ''' Matches the argument against the c_PatenteAduanal field, ignoring case.
    ''' </summary>
    Public Shared Function GetPatenteAduanal(ByVal patente As String) As c_PatenteAduanal
        Dim lista As List(Of c_PatenteAduanal) = GetPatentesAduanales()

        Dim objeto As c_PatenteAduanal = lista.Find( _
            Function(p As c_PatenteAduanal) _
                p.c_PatenteAduanal.ToLower = patente.Trim.ToLower)

        Return objeto
    End Function

    ''' <summary>
    ''' Unlike most lookups here, the stored key is compared as stored. Only the argument is trimmed
    ''' and lowercased.
    ''' </summary>
    Public Shared Function GetPeriodicidadPago(ByVal c_PeriodicidadPago As String) As c_PeriodicidadPago
        Dim lista As List(Of c_PeriodicidadPago) = GetPeriodicidadesPagos()

        Dim objeto As c_PeriodicidadPago = lista.Find( _
            Function(p As c_PeriodicidadPago) _
                p.c_PeriodicidadPago = c_PeriodicidadPago.Trim.ToLower)

        Return objeto
    End Function

    ''' <summary>
    ''' The stored key is compared as stored, while the argument is trimmed and lowercased.
    ''' </summary>
    Public Shared Function GetRegimenFiscal(ByVal c_RegimenFiscal As String) As c_RegimenFiscal
        Dim lista As List(Of c_RegimenFiscal) = GetRegimenFiscales()

        Dim objeto As c_RegimenFiscal = lista.Find( _
            Function(p As c_RegimenFiscal) _
                p.c_RegimenFiscal = c_RegimenFiscal.Trim.ToLower)

        Return objeto
    End Function

    ''' <summary>
    ''' Same body as GetRegimenFiscal. It matches on the key alone and does not check the Fisica
    ''' flag.
    ''' </summary>
    Public Shared Function GetRegimenFisica(ByVal c_RegimenFiscal As String) As c_RegimenFiscal
        Dim lista As List(Of c_RegimenFiscal) = GetRegimenFiscales()

        Dim objeto As c_RegimenFiscal = lista.Find( _
            Function(p As c_RegimenFiscal) _
                p.c_RegimenFiscal = c_RegimenFiscal.Trim.ToLower)

        Return objeto
    End Function

    ''' <summary>
    ''' Same body as GetRegimenFiscal. It matches on the key alone and does not check the Moral
    ''' flag.
    ''' </summary>
    Public Shared Function GetRegimenFiscalMoral(ByVal c_RegimenFiscal As String) As c_RegimenFiscal
        Dim lista As List(Of c_RegimenFiscal) = GetRegimenFiscales()

        Dim objeto As c_RegimenFiscal = lista.Find( _
            Function(p As c_RegimenFiscal) _
                p.c_RegimenFiscal = c_RegimenFiscal.Trim.ToLower)

        Return objeto
    End Function

    ''' <summary>
    ''' Same body as GetRegimenFiscal, matching only on c_RegimenFiscal.
    ''' </summary>
    Public Shared Function GetRegimenMoral(ByVal c_RegimenFiscal As String) As c_RegimenFiscal
        Dim lista As List(Of c_RegimenFiscal) = GetRegimenFiscales()

        Dim objeto As c_RegimenFiscal = lista.Find( _
            Function(p As c_RegimenFiscal) _
                p.c_RegimenFiscal = c_RegimenFiscal.Trim.ToLower)

        Return objeto
    End Function

    ''' <summary>
    ''' Returns every regime whose Moral flag is "sí" or "si" in any casing. Utilities.CStr2 is
    ''' given "" as its fallback argument. FindAll builds a new list, which is empty rather than
    ''' Nothing when no regime qualifies.
    ''' </summary>
    Public Shared Function GetRegimenFiscalMoral() As List(Of c_RegimenFiscal)
        Dim lista As List(Of c_RegimenFiscal) = GetRegimenFiscales()

        Dim listaMoral As List(Of c_RegimenFiscal) = lista.FindAll(
            Function(x As c_RegimenFiscal) Utilities.CStr2(x.Moral, "").ToLower = "sí" Or Utilities.CStr2(x.Moral, "").ToLower = "si")

        Return listaMoral
    End Function

    ''' <summary>
    ''' Same body as GetRegimenFiscal. The Fisica flag is not consulted by this overload.
    ''' </summary>
    Public Shared Function GetRegimenFiscalFisica(ByVal c_RegimenFiscal As String) As c_RegimenFiscal
        Dim lista As List(Of c_RegimenFiscal) = GetRegimenFiscales()

        Dim objeto As c_RegimenFiscal = lista.Find( _
            Function(p As c_RegimenFiscal) _
                p.c_RegimenFiscal = c_RegimenFiscal.Trim.ToLower)

        Return objeto
    End Function

    ''' <summary>
    ''' Mirrors the parameterless GetRegimenFiscalMoral but reads the Fisica flag. For example,
    ''' "SI", "Sí" and "si" all qualify, while "S" or "No" do not.
    ''' </summary>
    Public Shared Function GetRegimenFiscalFisica() As List(Of c_RegimenFiscal)
        Dim lista As List(Of c_RegimenFiscal) = GetRegimenFiscales()

        Dim listaFisica As List(Of c_RegimenFiscal) = lista.FindAll(
            Function(x As c_RegimenFiscal) Utilities.CStr2(x.Fisica, "").ToLower = "sí" Or Utilities.CStr2(x.Fisica, "").ToLower = "si")

        Return listaFisica
    End Function

    ''' <summary>
    ''' Searches the list from GetAllRetenciones, matching on c_Retenciones.
    ''' </summary>
    Public Shared Function GetRetenciones(ByVal c_Retenciones As String) As c_Retenciones
        Dim lista As List(Of c_Retenciones) = GetAllRetenciones()
        Dim objeto As c_Retenciones = lista.Find( _
            Function(p As c_Retenciones) _
                p.c_Retenciones.ToLower = c_Retenciones.Trim.ToLower)

        Return objeto
    End Function

    ''' <summary>
    ''' Matches the rate key alone, so the first row with this value wins, whatever its tax, factor
    ''' or flags.
    ''' </summary>
    Public Shared Function GetTasaOCuota(ByVal c_TasaOCuota As String) As c_TasaOCuota
        Dim lista As List(Of c_TasaOCuota) = GetTasasOCuotas()

        Dim objeto As c_TasaOCuota = lista.Find( _
            Function(p As c_TasaOCuota) _
                p.c_TasaOCuota.ToLower = c_TasaOCuota.Trim.ToLower)

        Return objeto
    End Function

    ''' <summary>
    ''' Numeric tax codes are mapped to names so they compare with the catalog's Impuesto column.
    ''' For example, "002" becomes "IVA". Any other value, including a name passed directly, is left
    ''' unchanged.
    ''' </summary>
    Public Shared Function GetTasaOCuota(ByVal c_TasaOCuota As String, ByVal impuesto As String, ByVal factor As String, ByVal tipoImpuesto As String) As c_TasaOCuota
        Select Case impuesto
            Case "001"
                impuesto = "ISR"
            Case "002"
                impuesto = "IVA"
            Case "003"
                impuesto = "IEPS"
        End Select
        Dim lista As List(Of c_TasaOCuota) =
            GetTasasOCuotas()
        ' Stays Nothing unless tipoImpuesto is exactly "Traslado" or "Retencion". The comparison
        ' is case-sensitive, and any other value returns Nothing without searching.
        Dim objeto As c_TasaOCuota = Nothing
        If tipoImpuesto = "Traslado" Then
            ' A row qualifies if its Traslado flag equals "Sí" exactly, accented and
            ' case-sensitive. Impuesto and factor are compared case-insensitively but are not trimmed.
            Dim objetos As List(Of c_TasaOCuota) =
                lista.Select(
                    Function(t) t).Where(
                        Function(x) x.c_TasaOCuota.ToLower.Trim = c_TasaOCuota.Trim.ToLower And
                                    x.Impuesto.ToUpper = impuesto.ToUpper And
                                    x.Factor.ToUpper = factor.ToUpper And
                                    x.Traslado = "Sí").ToList()
            ' Only the first qualifying row is used. Where should sets several rows that meet all
            ' four conditions, list order decides.
            If objetos.Count > 0 Then objeto = objetos(0)
        ElseIf tipoImpuesto = "Retencion" Then
            ' Same filter as the Traslado branch, but it checks the Retencion flag instead.
            Dim objetos As List(Of c_TasaOCuota) =
                lista.Select(
                    Function(t) t).Where(
                        Function(x) x.c_TasaOCuota.ToLower.Trim = c_TasaOCuota.Trim.ToLower And
                                    x.Impuesto.ToUpper = impuesto.ToUpper And
                                    x.Factor.ToUpper = factor.ToUpper And
                                    x.Retencion = "Sí").ToList()
            If objetos.Count > 0 Then objeto = objetos(0)
        End If
        Return objeto
    End Function

    ''' <summary>
    ''' Same flow as GetTasaOCuota, but the rate is compared as a number instead of as text.
    ''' </summary>
    Public Shared Function GetTasaOCuotaRango(ByVal c_TasaOCuota As Decimal, ByVal impuesto As String, ByVal factor As String, ByVal tipoImpuesto As String) As c_TasaOCuota
        Select Case impuesto
            Case "001"
                impuesto = "ISR"
            Case "002"
                impuesto = "IVA"
            Case "003"
                impuesto = "IEPS"
        End Select
        Dim lista As List(Of c_TasaOCuota) =
            GetTasasOCuotas()
        Dim objeto As c_TasaOCuota = Nothing
        If tipoImpuesto = "Traslado" Then
            ' CDec converts each stored rate, so Decimal equality ignores trailing zeros. For
            ' example, a stored "0.160000" equals an argument of 0.16. A stored value that cannot
            ' convert throws. Because And evaluates every operand, that conversion runs for each
            ' entry even when the other conditions fail.
            Dim objetos As List(Of c_TasaOCuota) =
                lista.Select(
                    Function(t) t).Where(
                        Function(x) CDec(x.c_TasaOCuota) = c_TasaOCuota And
                                    x.Impuesto.ToUpper = impuesto.ToUpper And
                                    x.Factor.ToUpper = factor.ToUpper And
                                    x.Traslado = "Sí").ToList()
            ' Takes the first row that passes the numeric Traslado filter.
            If objetos.Count > 0 Then objeto = objetos(0)
        ElseIf tipoImpuesto = "Retencion" Then
            ' Same numeric filter as the Traslado branch, but it requires the Retencion flag to be
            ' "Sí".
            Dim objetos As List(Of c_TasaOCuota) =
                lista.Select(
                    Function(t) t).Where(
                        Function(x) CDec(x.c_TasaOCuota) = c_TasaOCuota And
                                    x.Impuesto.ToUpper = impuesto.ToUpper And
                                    x.Factor.ToUpper = factor.ToUpper And
                                    x.Retencion = "Sí").ToList()
            If objetos.Count > 0 Then objeto = objetos(0)
        End If
        ' Returns Nothing when no row qualifies or when tipoImpuesto names neither branch.
        Return objeto
    End Function
End Class
