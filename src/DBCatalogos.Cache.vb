Imports System.Data.SqlClient

Partial Public Class DBCatalogos

    ''' <summary>
    ''' Loads each reference catalog from the XML file into the cache, but only for keys the cache
    ''' does not already hold. A catalog that is already cached is left as it is, even if the file
    ''' now has different rows, so new file contents reach a key only after its entry has expired or
    ''' been removed. Any exception goes to Utilities.ErrHandler, and this method does not rethrow
    ''' it.
    ''' </summary>
    Public Shared Sub WriteAllCatalogs2Cache(xmlFile As String)
        Try
            ' The DataSet is disposed when the Using block ends, after every catalog below has
            ' been handed to the cache.
            Using ds As New DataSet
                ' The whole file is parsed up front, before any cache check, so the full read cost
                ' is paid even when every catalog is already cached. A missing file or malformed
                ' XML throws here, and nothing is added to the cache.
                ds.ReadXml(xmlFile)

                ' One variable is reused for every catalog. It holds either the cached entry or
                ' the list just built, and it is only tested for Nothing before being overwritten
                ' by the next lookup.
                Dim objeto As Object = Nothing
                ' Each block follows the same pattern: look up the key, and only on a miss build
                ' the list and add it. The cache key and the DataSet table name are the same
                ' literal string in every block, so renaming one without the other makes the
                ' lookup and the add refer to different things.
                objeto = CacheLocal.Obtener("c_Aduana")
                If objeto Is Nothing Then
                    ' DataSet.Tables(name) returns Nothing when the file has no table with that
                    ' name. What happens then is decided inside DataTable2List.
                    objeto = Utilities.DataTable2List(Of c_Aduana)(ds.Tables("c_Aduana"))
                    ' Every catalog gets the same lifetime, Utilities.Minutes2KeepObjectsInCache.
                    ' Entries added in one call therefore expire at about the same time, and a
                    ' later call rebuilds all of them from the file together.
                    CacheLocal.Agregar("c_Aduana", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If

                ' The blocks run in sequence inside a single Try. If one catalog throws, the
                ' catalogs after it in this list are skipped for this call. Catalogs already added
                ' stay in the cache, so a later call only fills in the missing ones.
                objeto = CacheLocal.Obtener("c_Banco")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_Banco)(ds.Tables("c_Banco"))
                    CacheLocal.Agregar("c_Banco", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_CaracteristicaDeObra")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_CaracteristicaDeObra)(ds.Tables("c_CaracteristicaDeObra"))
                    CacheLocal.Agregar("c_CaracteristicaDeObra", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_ClavePedimento")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_ClavePedimento)(ds.Tables("c_ClavePedimento"))
                    CacheLocal.Agregar("c_ClavePedimento", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_ClaveProdServ")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_ClaveProdServ)(ds.Tables("c_ClaveProdServ"))
                    CacheLocal.Agregar("c_ClaveProdServ", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_ClaveUnidad")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_ClaveUnidad)(ds.Tables("c_ClaveUnidad"))
                    CacheLocal.Agregar("c_ClaveUnidad", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_CodigoPostal")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_CodigoPostal)(ds.Tables("c_CodigoPostal"))
                    CacheLocal.Agregar("c_CodigoPostal", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_Colonia")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_Colonia)(ds.Tables("c_Colonia"))
                    CacheLocal.Agregar("c_Colonia", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                ' The key and table name are spelled "c_CuentaSat", while the element type is
                ' c_CuentaSAT. The string must match what the XML file and the cache readers use,
                ' whatever the class is called.
                objeto = CacheLocal.Obtener("c_CuentaSat")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_CuentaSAT)(ds.Tables("c_CuentaSat"))
                    CacheLocal.Agregar("c_CuentaSat", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_EntidadAmbito")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_EntidadAmbito)(ds.Tables("c_EntidadAmbito"))
                    CacheLocal.Agregar("c_EntidadAmbito", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_EntidadFederativa")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_EntidadFederativa)(ds.Tables("c_EntidadFederativa"))
                    CacheLocal.Agregar("c_EntidadFederativa", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_Estado")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_Estado)(ds.Tables("c_Estado"))
                    CacheLocal.Agregar("c_Estado", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_FormaPago")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_FormaPago)(ds.Tables("c_FormaPago"))
                    CacheLocal.Agregar("c_FormaPago", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_FraccionArancelaria")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_FraccionArancelaria)(ds.Tables("c_FraccionArancelaria"))
                    CacheLocal.Agregar("c_FraccionArancelaria", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_Impuesto")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_Impuesto)(ds.Tables("c_Impuesto"))
                    CacheLocal.Agregar("c_Impuesto", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_INCOTERM")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_INCOTERM)(ds.Tables("c_INCOTERM"))
                    CacheLocal.Agregar("c_INCOTERM", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_Localidad")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_Localidad)(ds.Tables("c_Localidad"))
                    CacheLocal.Agregar("c_Localidad", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_MetodoPago")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_MetodoPago)(ds.Tables("c_MetodoPago"))
                    CacheLocal.Agregar("c_MetodoPago", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_MetodoPagoContabilidad")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_MetodoPagoContabilidad)(ds.Tables("c_MetodoPagoContabilidad"))
                    CacheLocal.Agregar("c_MetodoPagoContabilidad", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_Moneda")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_Moneda)(ds.Tables("c_Moneda"))
                    CacheLocal.Agregar("c_Moneda", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_MotivoTraslado")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_MotivoTraslado)(ds.Tables("c_MotivoTraslado"))
                    CacheLocal.Agregar("c_MotivoTraslado", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_Municipio")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_Municipio)(ds.Tables("c_Municipio"))
                    CacheLocal.Agregar("c_Municipio", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_NumPedimentoAduana")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_NumPedimentoAduana)(ds.Tables("c_NumPedimentoAduana"))
                    CacheLocal.Agregar("c_NumPedimentoAduana", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_OrigenRecurso")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_OrigenRecurso)(ds.Tables("c_OrigenRecurso"))
                    CacheLocal.Agregar("c_OrigenRecurso", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_Pais")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_Pais)(ds.Tables("c_Pais"))
                    CacheLocal.Agregar("c_Pais", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_PatenteAduanal")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_PatenteAduanal)(ds.Tables("c_PatenteAduanal"))
                    CacheLocal.Agregar("c_PatenteAduanal", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_PeriodicidadPago")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_PeriodicidadPago)(ds.Tables("c_PeriodicidadPago"))
                    CacheLocal.Agregar("c_PeriodicidadPago", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_RegimenFiscal")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_RegimenFiscal)(ds.Tables("c_RegimenFiscal"))
                    CacheLocal.Agregar("c_RegimenFiscal", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_Retenciones")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_Retenciones)(ds.Tables("c_Retenciones"))
                    CacheLocal.Agregar("c_Retenciones", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_RetencionesPais")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_RetencionesPais)(ds.Tables("c_RetencionesPais"))
                    CacheLocal.Agregar("c_RetencionesPais", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                ' Long keys such as this one still have to match the table name in the XML
                ' exactly, character for character.
                objeto = CacheLocal.Obtener("c_RetencionesTipoContribuyenteSujetoRetencion")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_RetencionesTipoContribuyenteSujetoRetencion)(ds.Tables("c_RetencionesTipoContribuyenteSujetoRetencion"))
                    CacheLocal.Agregar("c_RetencionesTipoContribuyenteSujetoRetencion", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_RetencionesTipoDividendoOUtilidadDistribuida")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_RetencionesTipoDividendoOUtilidadDistribuida)(ds.Tables("c_RetencionesTipoDividendoOUtilidadDistribuida"))
                    CacheLocal.Agregar("c_RetencionesTipoDividendoOUtilidadDistribuida", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_RetencionesTipoImpuesto")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_RetencionesTipoImpuesto)(ds.Tables("c_RetencionesTipoImpuesto"))
                    CacheLocal.Agregar("c_RetencionesTipoImpuesto", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_RiesgoPuesto")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_RiesgoPuesto)(ds.Tables("c_RiesgoPuesto"))
                    CacheLocal.Agregar("c_RiesgoPuesto", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_TasaOCuota")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_TasaOCuota)(ds.Tables("c_TasaOCuota"))
                    CacheLocal.Agregar("c_TasaOCuota", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_TipoCadenaPago")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_TipoCadenaPago)(ds.Tables("c_TipoCadenaPago"))
                    CacheLocal.Agregar("c_TipoCadenaPago", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_TipoComite")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_TipoComite)(ds.Tables("c_TipoComite"))
                    CacheLocal.Agregar("c_TipoComite", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_TipoContrato")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_TipoContrato)(ds.Tables("c_TipoContrato"))
                    CacheLocal.Agregar("c_TipoContrato", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_TipoDeBien")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_TipoDeBien)(ds.Tables("c_TipoDeBien"))
                    CacheLocal.Agregar("c_TipoDeBien", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_TipoDeComprobante")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_TipoDeComprobante)(ds.Tables("c_TipoDeComprobante"))
                    CacheLocal.Agregar("c_TipoDeComprobante", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_TipoDeDecreto")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_TipoDeDecreto)(ds.Tables("c_TipoDeDecreto"))
                    CacheLocal.Agregar("c_TipoDeDecreto", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_TipoDeduccion")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_TipoDeduccion)(ds.Tables("c_TipoDeduccion"))
                    CacheLocal.Agregar("c_TipoDeduccion", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_TipoFactor")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_TipoFactor)(ds.Tables("c_TipoFactor"))
                    CacheLocal.Agregar("c_TipoFactor", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_TipoHoras")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_TipoHoras)(ds.Tables("c_TipoHoras"))
                    CacheLocal.Agregar("c_TipoHoras", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_TipoIncapacidad")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_TipoIncapacidad)(ds.Tables("c_TipoIncapacidad"))
                    CacheLocal.Agregar("c_TipoIncapacidad", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_TipoInmueble")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_TipoInmueble)(ds.Tables("c_TipoInmueble"))
                    CacheLocal.Agregar("c_TipoInmueble", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_TipoJornada")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_TipoJornada)(ds.Tables("c_TipoJornada"))
                    CacheLocal.Agregar("c_TipoJornada", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_TipoNomina")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_TipoNomina)(ds.Tables("c_TipoNomina"))
                    CacheLocal.Agregar("c_TipoNomina", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_TipoOperacion")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_TipoOperacion)(ds.Tables("c_TipoOperacion"))
                    CacheLocal.Agregar("c_TipoOperacion", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_TipoOtroPago")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_TipoOtroPago)(ds.Tables("c_TipoOtroPago"))
                    CacheLocal.Agregar("c_TipoOtroPago", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_TipoPercepcion")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_TipoPercepcion)(ds.Tables("c_TipoPercepcion"))
                    CacheLocal.Agregar("c_TipoPercepcion", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_TipoProceso")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_TipoProceso)(ds.Tables("c_TipoProceso"))
                    CacheLocal.Agregar("c_TipoProceso", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_TipoRegimen")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_TipoRegimen)(ds.Tables("c_TipoRegimen"))
                    CacheLocal.Agregar("c_TipoRegimen", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_TipoRelacion")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_TipoRelacion)(ds.Tables("c_TipoRelacion"))
                    CacheLocal.Agregar("c_TipoRelacion", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_TipoSerie")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_TipoSerie)(ds.Tables("c_TipoSerie"))
                    CacheLocal.Agregar("c_TipoSerie", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_TipoSerie")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_TipoSerie)(ds.Tables("c_TipoSerie"))
                    CacheLocal.Agregar("c_TipoSerie", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_TipoVehiculoRenovacion")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_TipoVehiculoRenovacion)(ds.Tables("c_TipoVehiculoRenovacion"))
                    CacheLocal.Agregar("c_TipoVehiculoRenovacion", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_TipoVehiculoSustitucion")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_TipoVehiculoSustitucion)(ds.Tables("c_TipoVehiculoSustitucion"))
                    CacheLocal.Agregar("c_TipoVehiculoSustitucion", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_TituloAdquirido")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_TituloAdquirido)(ds.Tables("c_TituloAdquirido"))
                    CacheLocal.Agregar("c_TituloAdquirido", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_UnidadAduana")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_UnidadAduana)(ds.Tables("c_UnidadAduana"))
                    CacheLocal.Agregar("c_UnidadAduana", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_UsoCFDI")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_UsoCFDI)(ds.Tables("c_UsoCFDI"))
                    CacheLocal.Agregar("c_UsoCFDI", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
                objeto = CacheLocal.Obtener("c_VehiculoEnajenado")
                If objeto Is Nothing Then
                    objeto = Utilities.DataTable2List(Of c_VehiculoEnajenado)(ds.Tables("c_VehiculoEnajenado"))
                    CacheLocal.Agregar("c_VehiculoEnajenado", objeto, Utilities.Minutes2KeepObjectsInCache)
                End If
            End Using
        Catch ex As Exception
            ' An empty message is passed, so the exception itself is the only detail the handler
            ' receives about which file or catalog failed. Whether the caller ever learns of the
            ' failure depends on ErrHandler, since no value is returned here.
            Utilities.ErrHandler(ex, "")
        End Try
    End Sub

End Class
