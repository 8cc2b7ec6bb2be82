Partial Public Class DBCatalogos

#Region "CatalogosSAT"

    ''' <summary>
    ''' Every getter in this class follows the same pattern. It looks up its list by a catalog key,
    ''' and on a miss it reads "&lt;key&gt;.xml" from the catalog folder. It then stores the result
    ''' for Minutes2KeepObjectsInCache minutes. The cache key and the file name are the same string,
    ''' so renaming one without the other either reads a different file or keeps the cached entry
    ''' from being found.
    ''' </summary>
    Public Shared Function GetTiposJornadas() As List(Of c_TipoJornada)
        ' The lookup goes by the key string alone, so each key must belong to exactly one item
        ' type. If two getters shared a key but expected different item types, one of them would
        ' receive a list built for the other.
        Dim oList = CacheLocal.Obtener("c_TipoJornada")

        ' Only Nothing counts as a miss. A list with no items is stored and returned like any
        ' other list until its entry expires, so an empty catalog file keeps producing an empty
        ' list for that whole period.
        If oList Is Nothing Then
            ' The file name is appended to XmlCatalogsPath without adding a separator, so that
            ' setting must end with one. With "Catalogos\" this reads
            ' "Catalogos\c_TipoJornada.xml", but with "Catalogos" it would read
            ' "Catalogosc_TipoJornada.xml".
            oList = Utilities.XmlTable2List(Of c_TipoJornada)(Utilities.XmlCatalogsPath + "c_TipoJornada.xml")
            ' Agregar runs only after the read has returned. If the read throws, nothing is
            ' cached, and the next call tries the file again. Once stored, later calls within the
            ' configured minutes skip the file, so edits to the XML file show up only after this
            ' entry has expired.
            CacheLocal.Agregar("c_TipoJornada", oList, Utilities.Minutes2KeepObjectsInCache)
        End If

        ' On a hit the list from Obtener is returned and no file is read. On a miss the list just
        ' read is returned, and that same variable was also handed to Agregar.
        Return oList
    End Function

    Public Shared Function GetTiposNominas() As List(Of c_TipoNomina)
        ' Nothing here catches exceptions. If c_TipoNomina.xml is missing or cannot be read, each
        ' call throws to the caller, and the file is retried until a read succeeds.
        Dim oList = CacheLocal.Obtener("c_TipoNomina")

        If oList Is Nothing Then
            ' The list built here is what the function returns. The type argument must therefore
            ' stay c_TipoNomina, to match the declared List(Of c_TipoNomina) result.
            oList = Utilities.XmlTable2List(Of c_TipoNomina)(Utilities.XmlCatalogsPath + "c_TipoNomina.xml")
            CacheLocal.Agregar("c_TipoNomina", oList, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return oList
    End Function

    Public Shared Function GetTiposOperaciones() As List(Of c_TipoOperacion)
        ' The check and the store are separate calls. Two threads that miss at the same moment
        ' each read c_TipoOperacion.xml and each call Agregar, and which of the two lists stays
        ' cached depends on Agregar.
        Dim oList = CacheLocal.Obtener("c_TipoOperacion")

        If oList Is Nothing Then
            oList = Utilities.XmlTable2List(Of c_TipoOperacion)(Utilities.XmlCatalogsPath + "c_TipoOperacion.xml")
            CacheLocal.Agregar("c_TipoOperacion", oList, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return oList
    End Function

    Public Shared Function GetTiposOtrosPagos() As List(Of c_TipoOtroPago)
        ' Each catalog's entry expires on its own, counted from its own Agregar call. This list
        ' and the other catalogs may therefore come from file reads made at different times.
        Dim oList = CacheLocal.Obtener("c_TipoOtroPago")

        If oList Is Nothing Then
            oList = Utilities.XmlTable2List(Of c_TipoOtroPago)(Utilities.XmlCatalogsPath + "c_TipoOtroPago.xml")
            CacheLocal.Agregar("c_TipoOtroPago", oList, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return oList
    End Function

    Public Shared Function GetTiposPercepciones() As List(Of c_TipoPercepcion)
        Dim oList = CacheLocal.Obtener("c_TipoPercepcion")

        If oList Is Nothing Then
            ' Minutes2KeepObjectsInCache is read afresh at each store. A changed setting therefore
            ' affects the entries stored after the change, such as the next reload of this list.
            oList = Utilities.XmlTable2List(Of c_TipoPercepcion)(Utilities.XmlCatalogsPath + "c_TipoPercepcion.xml")
            CacheLocal.Agregar("c_TipoPercepcion", oList, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return oList
    End Function

    Public Shared Function GetTiposRegimen() As List(Of c_TipoRegimen)
        ' The method name drops the plural on Regimen. What decides the entry and the file is the
        ' key c_TipoRegimen, which is also the file name read below.
        Dim oList = CacheLocal.Obtener("c_TipoRegimen")

        If oList Is Nothing Then
            oList = Utilities.XmlTable2List(Of c_TipoRegimen)(Utilities.XmlCatalogsPath + "c_TipoRegimen.xml")
            CacheLocal.Agregar("c_TipoRegimen", oList, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return oList
    End Function

    Public Shared Function GetTiposRelaciones() As List(Of c_TipoRelacion)
        ' No filtering is applied. Callers receive every row that XmlTable2List builds from
        ' c_TipoRelacion.xml, and any search by code or description happens on their side.
        Dim oList = CacheLocal.Obtener("c_TipoRelacion")

        If oList Is Nothing Then
            oList = Utilities.XmlTable2List(Of c_TipoRelacion)(Utilities.XmlCatalogsPath + "c_TipoRelacion.xml")
            CacheLocal.Agregar("c_TipoRelacion", oList, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return oList
    End Function

    Public Shared Function GetTiposSerie() As List(Of c_TipoSerie)
        ' There are no parameters, so there is a single cached list for this catalog. Every caller
        ' within the cache period gets the list stored under c_TipoSerie.
        Dim oList = CacheLocal.Obtener("c_TipoSerie")

        If oList Is Nothing Then
            oList = Utilities.XmlTable2List(Of c_TipoSerie)(Utilities.XmlCatalogsPath + "c_TipoSerie.xml")
            CacheLocal.Agregar("c_TipoSerie", oList, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return oList
    End Function

    Public Shared Function GetTitulosAdquiridos() As List(Of c_TituloAdquirido)
        ' XmlCatalogsPath is shared by every getter in this class. Changing it moves where all
        ' catalogs are read from, but lists already cached stay in use until their entries expire.
        Dim oList = CacheLocal.Obtener("c_TituloAdquirido")

        If oList Is Nothing Then
            oList = Utilities.XmlTable2List(Of c_TituloAdquirido)(Utilities.XmlCatalogsPath + "c_TituloAdquirido.xml")
            CacheLocal.Agregar("c_TituloAdquirido", oList, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return oList
    End Function

    Public Shared Function GetRiesgosPuestos() As List(Of c_RiesgoPuesto)
        ' With Minutes2KeepObjectsInCache at 60, a list stored at minute 0 is served until about
        ' minute 60. The first call after that finds Nothing and reads c_RiesgoPuesto.xml again.
        Dim oList = CacheLocal.Obtener("c_RiesgoPuesto")

        If oList Is Nothing Then
            oList = Utilities.XmlTable2List(Of c_RiesgoPuesto)(Utilities.XmlCatalogsPath + "c_RiesgoPuesto.xml")
            CacheLocal.Agregar("c_RiesgoPuesto", oList, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return oList
    End Function

    Public Shared Function GetUsosCFDIs() As List(Of c_UsoCFDI)
        ' The key c_UsoCFDI keeps the upper-case CFDI exactly as written. The file in the catalog
        ' folder must carry the same spelling, or the read will not find it on a case-sensitive
        ' file system.
        Dim oList = CacheLocal.Obtener("c_UsoCFDI")

        If oList Is Nothing Then
            oList = Utilities.XmlTable2List(Of c_UsoCFDI)(Utilities.XmlCatalogsPath + "c_UsoCFDI.xml")
            CacheLocal.Agregar("c_UsoCFDI", oList, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return oList
    End Function

    Public Shared Function GetUnidadesAduanas() As List(Of c_UnidadAduana)
        ' This getter closes the CatalogosSAT region. The region markers group code only and do
        ' not change lookup, reading or caching.
        Dim oList = CacheLocal.Obtener("c_UnidadAduana")

        If oList Is Nothing Then
            oList = Utilities.XmlTable2List(Of c_UnidadAduana)(Utilities.XmlCatalogsPath + "c_UnidadAduana.xml")
            CacheLocal.Agregar("c_UnidadAduana", oList, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return oList
    End Function

#End Region

#Region "Retenciones"

    ''' <summary>
    ''' This key has no Retenciones prefix, unlike the other lists in this region. Any other getter
    ''' that uses "c_EntidadFederativa" shares this cache entry and reads this same file.
    ''' </summary>
    Public Shared Function GetRetencionesEntidadesFederativas() As List(Of c_EntidadFederativa)
        Dim oList = CacheLocal.Obtener("c_EntidadFederativa")

        If oList Is Nothing Then
            oList = Utilities.XmlTable2List(Of c_EntidadFederativa)(Utilities.XmlCatalogsPath + "c_EntidadFederativa.xml")
            CacheLocal.Agregar("c_EntidadFederativa", oList, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return oList
    End Function

    Public Shared Function GetRetencionesPaises() As List(Of c_RetencionesPais)
        ' Unlike the federal-entity list above, this key carries the Retenciones prefix. Its cache
        ' entry and its file are therefore distinct from any key spelled without that prefix.
        Dim oList = CacheLocal.Obtener("c_RetencionesPais")

        If oList Is Nothing Then
            oList = Utilities.XmlTable2List(Of c_RetencionesPais)(Utilities.XmlCatalogsPath + "c_RetencionesPais.xml")
            CacheLocal.Agregar("c_RetencionesPais", oList, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return oList
    End Function

    Public Shared Function GetRetencionesRetenciones() As List(Of c_Retenciones)
        ' The method name repeats Retenciones, but the key, the file and the item type are all
        ' just c_Retenciones.
        Dim oList = CacheLocal.Obtener("c_Retenciones")

        If oList Is Nothing Then
            oList = Utilities.XmlTable2List(Of c_Retenciones)(Utilities.XmlCatalogsPath + "c_Retenciones.xml")
            CacheLocal.Agregar("c_Retenciones", oList, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return oList
    End Function

    Public Shared Function GetRetencionesTipoContribuyenteSujetoRetencion() As List(Of c_RetencionesTipoContribuyenteSujetoRetencion)
        ' The key appears three times as a plain string literal. The compiler cannot catch a typo
        ' in any one copy, so a mistyped copy surfaces only at run time, as a missing file or a
        ' cache miss on every call.
        Dim oList = CacheLocal.Obtener("c_RetencionesTipoContribuyenteSujetoRetencion")

        If oList Is Nothing Then
            oList = Utilities.XmlTable2List(Of c_RetencionesTipoContribuyenteSujetoRetencion)(Utilities.XmlCatalogsPath + "c_RetencionesTipoContribuyenteSujetoRetencion.xml")
            CacheLocal.Agregar("c_RetencionesTipoContribuyenteSujetoRetencion", oList, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return oList
    End Function

    Public Shared Function GetRetencionesTipoDividendoOUtilidadDistribuida() As List(Of c_RetencionesTipoDividendoOUtilidadDistribuida)
        ' The capital O inside this key is part of the file name as well. A file saved under a
        ' different case may not be found where file names are case-sensitive.
        Dim oList = CacheLocal.Obtener("c_RetencionesTipoDividendoOUtilidadDistribuida")

        If oList Is Nothing Then
            oList = Utilities.XmlTable2List(Of c_RetencionesTipoDividendoOUtilidadDistribuida)(Utilities.XmlCatalogsPath + "c_RetencionesTipoDividendoOUtilidadDistribuida.xml")
            CacheLocal.Agregar("c_RetencionesTipoDividendoOUtilidadDistribuida", oList, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return oList
    End Function

    Public Shared Function GetRetencionesTipoImpuesto() As List(Of c_RetencionesTipoImpuesto)
        ' This is the last getter of the Retenciones region. Getters after it follow the same
        ' steps but sit outside both regions.
        Dim oList = CacheLocal.Obtener("c_RetencionesTipoImpuesto")

        If oList Is Nothing Then
            oList = Utilities.XmlTable2List(Of c_RetencionesTipoImpuesto)(Utilities.XmlCatalogsPath + "c_RetencionesTipoImpuesto.xml")
            CacheLocal.Agregar("c_RetencionesTipoImpuesto", oList, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return oList
    End Function

#End Region

    Public Shared Function GetTiposCadenaPago() As List(Of c_TipoCadenaPago)
        ' The item type, the cache key and the file name all use the singular c_TipoCadenaPago,
        ' while the method name uses the plural.
        Dim oList = CacheLocal.Obtener("c_TipoCadenaPago")

        If oList Is Nothing Then
            oList = Utilities.XmlTable2List(Of c_TipoCadenaPago)(Utilities.XmlCatalogsPath + "c_TipoCadenaPago.xml")
            CacheLocal.Agregar("c_TipoCadenaPago", oList, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return oList
    End Function

    Public Shared Function GetNumsPedimentoAduana() As List(Of c_NumPedimentoAduana)

        ' The blank line above has no effect. The lookup, the read on a miss and the store are the
        ' same three steps as in every other getter.
        Dim oList = CacheLocal.Obtener("c_NumPedimentoAduana")

        If oList Is Nothing Then
            oList = Utilities.XmlTable2List(Of c_NumPedimentoAduana)(Utilities.XmlCatalogsPath + "c_NumPedimentoAduana.xml")
            CacheLocal.Agregar("c_NumPedimentoAduana", oList, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return oList
    End Function

    Public Shared Function GetTiposVehiculosRenovacion() As List(Of c_TipoVehiculoRenovacion)
        ' The renovation and substitution vehicle catalogs use separate keys and files. Each is
        ' cached and refreshed independently, even when callers use the two lists together.
        Dim oList = CacheLocal.Obtener("c_TipoVehiculoRenovacion")

        If oList Is Nothing Then
            oList = Utilities.XmlTable2List(Of c_TipoVehiculoRenovacion)(Utilities.XmlCatalogsPath + "c_TipoVehiculoRenovacion.xml")
            CacheLocal.Agregar("c_TipoVehiculoRenovacion", oList, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return oList
    End Function

    Public Shared Function GetTiposVehiculosSustitucion() As List(Of c_TipoVehiculoSustitucion)
        ' This entry can expire before or after the c_TipoVehiculoRenovacion entry. After both
        ' files are edited, one list may show the change while the other still serves its older
        ' copy.
        Dim oList = CacheLocal.Obtener("c_TipoVehiculoSustitucion")

        If oList Is Nothing Then
            oList = Utilities.XmlTable2List(Of c_TipoVehiculoSustitucion)(Utilities.XmlCatalogsPath + "c_TipoVehiculoSustitucion.xml")
            CacheLocal.Agregar("c_TipoVehiculoSustitucion", oList, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return oList
    End Function

    Public Shared Function GetTiposDeDecreto() As List(Of c_TipoDeDecreto)
        ' The connecting De is part of the key c_TipoDeDecreto and of the file name. A file saved
        ' as c_TipoDecreto.xml would not be read.
        Dim oList = CacheLocal.Obtener("c_TipoDeDecreto")

        If oList Is Nothing Then
            oList = Utilities.XmlTable2List(Of c_TipoDeDecreto)(Utilities.XmlCatalogsPath + "c_TipoDeDecreto.xml")
            CacheLocal.Agregar("c_TipoDeDecreto", oList, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return oList
    End Function

    Public Shared Function GetVehiculosEnajenado() As List(Of c_VehiculoEnajenado)
        ' Only the method name is plural. The key and the file stay c_VehiculoEnajenado, so the
        ' file must be named with the singular form.
        Dim oList = CacheLocal.Obtener("c_VehiculoEnajenado")

        If oList Is Nothing Then
            oList = Utilities.XmlTable2List(Of c_VehiculoEnajenado)(Utilities.XmlCatalogsPath + "c_VehiculoEnajenado.xml")
            CacheLocal.Agregar("c_VehiculoEnajenado", oList, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return oList
    End Function

    Public Shared Function GetActividades() As List(Of c_Actividad)
        ' Activities, sub-activities and tasks are three separate entries. Each is read from its
        ' own file and expires on its own schedule.
        Dim oList = CacheLocal.Obtener("c_Actividad")

        If oList Is Nothing Then
            oList = Utilities.XmlTable2List(Of c_Actividad)(Utilities.XmlCatalogsPath + "c_Actividad.xml")
            CacheLocal.Agregar("c_Actividad", oList, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return oList
    End Function

    Public Shared Function GetSubActividades() As List(Of c_SubActividad)
        ' If c_SubActividad.xml is edited together with c_Actividad.xml, callers can see the new
        ' rows of one and the old rows of the other until both entries have been reloaded.
        Dim oList = CacheLocal.Obtener("c_SubActividad")

        If oList Is Nothing Then
            oList = Utilities.XmlTable2List(Of c_SubActividad)(Utilities.XmlCatalogsPath + "c_SubActividad.xml")
            CacheLocal.Agregar("c_SubActividad", oList, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return oList
    End Function

    Public Shared Function GetTareas() As List(Of c_Tarea)
        ' The key is c_Tarea with no further prefix. Any other getter that used this same string
        ' would share this entry and this file.
        Dim oList = CacheLocal.Obtener("c_Tarea")

        If oList Is Nothing Then
            oList = Utilities.XmlTable2List(Of c_Tarea)(Utilities.XmlCatalogsPath + "c_Tarea.xml")
            CacheLocal.Agregar("c_Tarea", oList, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return oList
    End Function

    Public Shared Function GetMeses() As List(Of c_Mes)
        ' The method says Meses, but the key and the file use the singular c_Mes.
        Dim oList = CacheLocal.Obtener("c_Mes")

        If oList Is Nothing Then
            oList = Utilities.XmlTable2List(Of c_Mes)(Utilities.XmlCatalogsPath + "c_Mes.xml")
            CacheLocal.Agregar("c_Mes", oList, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return oList
    End Function

    ''' <summary>
    ''' The underscore is part of both the key and the file name, so it must be kept in both.
    ''' </summary>
    Public Shared Function GetClavesPedimentoGCEH() As List(Of c_ClavePedimento_GCEH)
        Dim oList = CacheLocal.Obtener("c_ClavePedimento_GCEH")

        If oList Is Nothing Then
            oList = Utilities.XmlTable2List(Of c_ClavePedimento_GCEH)(Utilities.XmlCatalogsPath + "c_ClavePedimento_GCEH.xml")
            CacheLocal.Agregar("c_ClavePedimento_GCEH", oList, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return oList
    End Function

    Public Shared Function GetClavesPagoPedimento() As List(Of c_ClavePagoPedimento)
        ' This catalog is unrelated to c_ClavePedimento_GCEH above as far as caching goes. Each
        ' key has its own file and its own expiry.
        Dim oList = CacheLocal.Obtener("c_ClavePagoPedimento")

        If oList Is Nothing Then
            oList = Utilities.XmlTable2List(Of c_ClavePagoPedimento)(Utilities.XmlCatalogsPath + "c_ClavePagoPedimento.xml")
            CacheLocal.Agregar("c_ClavePagoPedimento", oList, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return oList
    End Function

    Public Shared Function GetClavesTipoCombustible() As List(Of c_ClaveTipoCombustible)
        ' The singular key c_ClaveTipoCombustible names the file. The plural in the method name
        ' plays no part in the lookup.
        Dim oList = CacheLocal.Obtener("c_ClaveTipoCombustible")

        If oList Is Nothing Then
            oList = Utilities.XmlTable2List(Of c_ClaveTipoCombustible)(Utilities.XmlCatalogsPath + "c_ClaveTipoCombustible.xml")
            CacheLocal.Agregar("c_ClaveTipoCombustible", oList, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return oList
    End Function

    ''' <summary>
    ''' The method name says Claves, but the key and the file use "c_CveTransporte". The key decides
    ''' which file is read and which cache entry is used, not the method name.
    ''' </summary>
    Public Shared Function GetClavesTransporte() As List(Of c_CveTransporte)
        Dim oList = CacheLocal.Obtener("c_CveTransporte")

        If oList Is Nothing Then
            oList = Utilities.XmlTable2List(Of c_CveTransporte)(Utilities.XmlCatalogsPath + "c_CveTransporte.xml")
            CacheLocal.Agregar("c_CveTransporte", oList, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return oList
    End Function

    Public Shared Function GetTiposEstacion() As List(Of c_TipoEstacion)
        ' This getter reads station types from c_TipoEstacion. The stations themselves come from
        ' c_Estaciones, cached separately.
        Dim oList = CacheLocal.Obtener("c_TipoEstacion")

        If oList Is Nothing Then
            oList = Utilities.XmlTable2List(Of c_TipoEstacion)(Utilities.XmlCatalogsPath + "c_TipoEstacion.xml")
            CacheLocal.Agregar("c_TipoEstacion", oList, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return oList
    End Function

    Public Shared Function GetEstaciones() As List(Of c_Estaciones)
        ' This key is plural, c_Estaciones, unlike the singular keys used by most getters here.
        ' The file must carry the same plural name.
        Dim oList = CacheLocal.Obtener("c_Estaciones")

        If oList Is Nothing Then
            oList = Utilities.XmlTable2List(Of c_Estaciones)(Utilities.XmlCatalogsPath + "c_Estaciones.xml")
            CacheLocal.Agregar("c_Estaciones", oList, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return oList
    End Function

    Public Shared Function GetClavesUnidadPeso() As List(Of c_ClaveUnidadPeso)
        ' A failed read of c_ClaveUnidadPeso.xml leaves no entry behind, so the following call
        ' attempts the read again instead of returning an empty list.
        Dim oList = CacheLocal.Obtener("c_ClaveUnidadPeso")

        If oList Is Nothing Then
            oList = Utilities.XmlTable2List(Of c_ClaveUnidadPeso)(Utilities.XmlCatalogsPath + "c_ClaveUnidadPeso.xml")
            CacheLocal.Agregar("c_ClaveUnidadPeso", oList, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return oList
    End Function

    Public Shared Function GetClavesProdServCP() As List(Of c_ClaveProdServCP)
        ' The CP suffix belongs to both the key and the file name. A file named
        ' c_ClaveProdServ.xml is a different file and is not read here.
        Dim oList = CacheLocal.Obtener("c_ClaveProdServCP")

        If oList Is Nothing Then
            oList = Utilities.XmlTable2List(Of c_ClaveProdServCP)(Utilities.XmlCatalogsPath + "c_ClaveProdServCP.xml")
            CacheLocal.Agregar("c_ClaveProdServCP", oList, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return oList
    End Function

    Public Shared Function GetMaterialesPeligrosos() As List(Of c_MaterialPeligroso)
        ' The list comes back exactly as XmlTable2List produced it from c_MaterialPeligroso.xml,
        ' with no sorting or filtering added here.
        Dim oList = CacheLocal.Obtener("c_MaterialPeligroso")

        If oList Is Nothing Then
            oList = Utilities.XmlTable2List(Of c_MaterialPeligroso)(Utilities.XmlCatalogsPath + "c_MaterialPeligroso.xml")
            CacheLocal.Agregar("c_MaterialPeligroso", oList, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return oList
    End Function

    Public Shared Function GetTiposEmbalaje() As List(Of c_TipoEmbalaje)
        ' On the first call after start-up, or after expiry, c_TipoEmbalaje.xml is read. Later
        ' calls within the cache period reuse the stored list.
        Dim oList = CacheLocal.Obtener("c_TipoEmbalaje")

        If oList Is Nothing Then
            oList = Utilities.XmlTable2List(Of c_TipoEmbalaje)(Utilities.XmlCatalogsPath + "c_TipoEmbalaje.xml")
            CacheLocal.Agregar("c_TipoEmbalaje", oList, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return oList
    End Function

    Public Shared Function GetTiposPermiso() As List(Of c_TipoPermiso)
        ' The item type c_TipoPermiso, passed as the type argument below, matches the declared
        ' return type. Changing one without the other makes the returned list the wrong type.
        Dim oList = CacheLocal.Obtener("c_TipoPermiso")

        If oList Is Nothing Then
            oList = Utilities.XmlTable2List(Of c_TipoPermiso)(Utilities.XmlCatalogsPath + "c_TipoPermiso.xml")
            CacheLocal.Agregar("c_TipoPermiso", oList, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return oList
    End Function

    Public Shared Function GetConfigsAutotransporte() As List(Of c_ConfigAutotransporte)
        ' Each getter is a Shared function with no instance state. Every caller shares the single
        ' cached entry under c_ConfigAutotransporte.
        Dim oList = CacheLocal.Obtener("c_ConfigAutotransporte")

        If oList Is Nothing Then
            oList = Utilities.XmlTable2List(Of c_ConfigAutotransporte)(Utilities.XmlCatalogsPath + "c_ConfigAutotransporte.xml")
            CacheLocal.Agregar("c_ConfigAutotransporte", oList, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return oList
    End Function

    Public Shared Function GetSubTiposRem() As List(Of c_SubTipoRem)
        ' The key keeps the mixed case of c_SubTipoRem. The file name must match it exactly where
        ' file names are case-sensitive.
        Dim oList = CacheLocal.Obtener("c_SubTipoRem")

        If oList Is Nothing Then
            oList = Utilities.XmlTable2List(Of c_SubTipoRem)(Utilities.XmlCatalogsPath + "c_SubTipoRem.xml")
            CacheLocal.Agregar("c_SubTipoRem", oList, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return oList
    End Function

    Public Shared Function GetConfigsMaritima() As List(Of c_ConfigMaritima)
        ' The maritime configuration catalog uses its own key and file. It shares no entry with
        ' c_ConfigAutotransporte above.
        Dim oList = CacheLocal.Obtener("c_ConfigMaritima")

        If oList Is Nothing Then
            oList = Utilities.XmlTable2List(Of c_ConfigMaritima)(Utilities.XmlCatalogsPath + "c_ConfigMaritima.xml")
            CacheLocal.Agregar("c_ConfigMaritima", oList, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return oList
    End Function

    Public Shared Function GetClavesTipoCarga() As List(Of c_ClaveTipoCarga)
        ' Only Nothing from Obtener triggers a read. A cached list with no items is served as is
        ' until the entry expires.
        Dim oList = CacheLocal.Obtener("c_ClaveTipoCarga")

        If oList Is Nothing Then
            oList = Utilities.XmlTable2List(Of c_ClaveTipoCarga)(Utilities.XmlCatalogsPath + "c_ClaveTipoCarga.xml")
            CacheLocal.Agregar("c_ClaveTipoCarga", oList, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return oList
    End Function

    Public Shared Function GetContenedoresMaritimos() As List(Of c_ContenedorMaritimo)
        ' The singular key c_ContenedorMaritimo decides both the cache entry and the file,
        ' whatever the method is called.
        Dim oList = CacheLocal.Obtener("c_ContenedorMaritimo")

        If oList Is Nothing Then
            oList = Utilities.XmlTable2List(Of c_ContenedorMaritimo)(Utilities.XmlCatalogsPath + "c_ContenedorMaritimo.xml")
            CacheLocal.Agregar("c_ContenedorMaritimo", oList, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return oList
    End Function

    Public Shared Function GetCodigosTransporteAereo() As List(Of c_CodigoTransporteAereo)
        ' Reading happens on the calling thread. The first call after expiry pays the cost of
        ' parsing c_CodigoTransporteAereo.xml before it returns.
        Dim oList = CacheLocal.Obtener("c_CodigoTransporteAereo")

        If oList Is Nothing Then
            oList = Utilities.XmlTable2List(Of c_CodigoTransporteAereo)(Utilities.XmlCatalogsPath + "c_CodigoTransporteAereo.xml")
            CacheLocal.Agregar("c_CodigoTransporteAereo", oList, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return oList
    End Function

    Public Shared Function GetTiposDeServicio() As List(Of c_TipoDeServicio)
        ' Like c_TipoDeDecreto, this key keeps the connecting De, so the file must be named
        ' c_TipoDeServicio.xml.
        Dim oList = CacheLocal.Obtener("c_TipoDeServicio")

        If oList Is Nothing Then
            oList = Utilities.XmlTable2List(Of c_TipoDeServicio)(Utilities.XmlCatalogsPath + "c_TipoDeServicio.xml")
            CacheLocal.Agregar("c_TipoDeServicio", oList, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return oList
    End Function

    Public Shared Function GetDerechosDePaso() As List(Of c_DerechosDePaso)
        ' This key is plural, c_DerechosDePaso, like the item type. The file in the catalog folder
        ' must use that same plural spelling.
        Dim oList = CacheLocal.Obtener("c_DerechosDePaso")

        If oList Is Nothing Then
            oList = Utilities.XmlTable2List(Of c_DerechosDePaso)(Utilities.XmlCatalogsPath + "c_DerechosDePaso.xml")
            CacheLocal.Agregar("c_DerechosDePaso", oList, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return oList
    End Function

End Class
