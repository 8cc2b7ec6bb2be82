Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports System.Data

Partial Public Class DBCatalogos

#Region "Global objects and variables"

    ''' <summary>
    ''' Unzips the given archive into the catalog folder that every getter below reads on a cache
    ''' miss, so the XML files must be extracted there before those getters can load them. Returns
    ''' whatever Extract reports. Any exception is passed to Utilities.ErrHandler with an empty
    ''' message and turned into False, so callers only ever get a Boolean back.
    ''' </summary>
    Public Shared Function ExtractFromZIP(ByVal zipFile As String) As Boolean
        Try

            ' The Using block disposes the Chilkat.Zip object on every exit path, including the
            ' Return inside it and an exception thrown by any of the calls within.
            Using Unzip As New Chilkat.Zip()
                Unzip.UnlockComponent("YOUR_CHILKAT_UNLOCK_CODE")
                Unzip.OpenZip(zipFile)
                ' Files land under Utilities.XmlCatalogsPath. The getters build their paths by
                ' plain concatenation with that value (path & "c_Moneda.xml"), adding no
                ' separator, so the folder value has to end with one for both sides to point at
                ' the same files.
                Return Unzip.Extract(Utilities.XmlCatalogsPath)
            End Using
        Catch ex As Exception
            ' The exception is not rethrown; the False below is the only signal a caller receives.
            Utilities.ErrHandler(ex, "")
            Return False
        End Try
    End Function

#End Region

#Region "Catalogos"

    ''' <summary>
    ''' Each plain catalog getter here is a read-through cache. It asks CacheLocal for the key and,
    ''' only when that yields Nothing, parses the XML file named after the key plus ".xml". It then
    ''' stores the parsed list under the same key for Utilities.Minutes2KeepObjectsInCache minutes.
    ''' Key, file name and element type must stay in step, and two getters sharing a key would hand
    ''' each other's lists back.
    ''' </summary>
    Public Shared Function GetAduanas() As List(Of c_Aduana)

        ' A cache hit skips the file entirely, so a newer c_Aduana.xml (for example after
        ' ExtractFromZIP) is only seen once the cached entry has expired.
        Dim regresa As List(Of c_Aduana) = CacheLocal.Obtener("c_Aduana")

        If regresa Is Nothing Then
            ' On a miss the caller receives the same list instance that was just handed to the
            ' cache.
            regresa = Utilities.XmlTable2List(Of c_Aduana)(Utilities.XmlCatalogsPath & "c_Aduana.xml")
            CacheLocal.Agregar("c_Aduana", regresa, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return regresa
    End Function
    ''' <summary>
    ''' Same read-through pattern under key and file c_Banco; nothing is filtered or validated after
    ''' parsing.
    ''' </summary>
    Public Shared Function GetBancos() As List(Of c_Banco)

        Dim regresa As List(Of c_Banco) = CacheLocal.Obtener("c_Banco")

        If regresa Is Nothing Then
            regresa = Utilities.XmlTable2List(Of c_Banco)(Utilities.XmlCatalogsPath & "c_Banco.xml")
            CacheLocal.Agregar("c_Banco", regresa, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return regresa
    End Function
    ''' <summary>
    ''' Loads c_CaracteristicaDeObra.xml; the method name differs from the key, so search by key
    ''' when tracing cache entries.
    ''' </summary>
    Public Shared Function GetCaracteristicasDeObrasoPiezas() As List(Of c_CaracteristicaDeObra)

        Dim regresa As List(Of c_CaracteristicaDeObra) = CacheLocal.Obtener("c_CaracteristicaDeObra")

        If regresa Is Nothing Then
            regresa = Utilities.XmlTable2List(Of c_CaracteristicaDeObra)(Utilities.XmlCatalogsPath & "c_CaracteristicaDeObra.xml")
            CacheLocal.Agregar("c_CaracteristicaDeObra", regresa, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return regresa
    End Function
    ''' <summary>
    ''' Same pattern for c_ClavePedimento; whatever rows the file holds are cached as they are.
    ''' </summary>
    Public Shared Function GetClavesPedimento() As List(Of c_ClavePedimento)

        Dim regresa As List(Of c_ClavePedimento) = CacheLocal.Obtener("c_ClavePedimento")

        If regresa Is Nothing Then
            regresa = Utilities.XmlTable2List(Of c_ClavePedimento)(Utilities.XmlCatalogsPath & "c_ClavePedimento.xml")
            CacheLocal.Agregar("c_ClavePedimento", regresa, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return regresa
    End Function
    ''' <summary>
    ''' Same pattern for c_CuentaSAT; no date or status filtering is applied, unlike
    ''' GetClavesUnidad.
    ''' </summary>
    Public Shared Function GetCuentasSAT() As List(Of c_CuentaSAT)

        Dim regresa As List(Of c_CuentaSAT) = CacheLocal.Obtener("c_CuentaSAT")

        If regresa Is Nothing Then
            regresa = Utilities.XmlTable2List(Of c_CuentaSAT)(Utilities.XmlCatalogsPath & "c_CuentaSAT.xml")
            CacheLocal.Agregar("c_CuentaSAT", regresa, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return regresa
    End Function
    ''' <summary>
    ''' Source list for GetTop10ClaveProdServ, which scans it linearly on every search, so the whole
    ''' catalog is held in memory once cached.
    ''' </summary>
    Public Shared Function GetClavesProdServ() As List(Of c_ClaveProdServ)

        Dim regresa As List(Of c_ClaveProdServ) = CacheLocal.Obtener("c_ClaveProdServ")

        If regresa Is Nothing Then
            regresa = Utilities.XmlTable2List(Of c_ClaveProdServ)(Utilities.XmlCatalogsPath & "c_ClaveProdServ.xml")
            CacheLocal.Agregar("c_ClaveProdServ", regresa, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return regresa
    End Function
    ''' <summary>
    ''' Returns up to 15 matches (not 10, despite the name), in file order, from a case-insensitive
    ''' substring search. Null or empty input returns Nothing rather than an empty list, so callers
    ''' must check for Nothing.
    ''' </summary>
    Public Shared Function GetTop10ClaveProdServ(ByVal c_ClaveProdServ As String) As List(Of c_ClaveProdServ)

        ' CStr2 maps Nothing to "", so both null and empty input stop here before the ToLower
        ' below could fail on Nothing.
        If Utilities.CStr2(c_ClaveProdServ, "") = "" Then Return Nothing
        ' Lowercasing the term here and each candidate text in the lambda makes the match
        ' case-insensitive. String.ToLower uses the current culture.
        c_ClaveProdServ = c_ClaveProdServ.ToLower
        ' The searched text is code, a space and description, so a term can span the boundary.
        ' With code "12345678" and description "Abc", the text becomes "12345678 abc" and the term
        ' "678 ab" matches. Take stops at the 15th hit, so a common term yields the first 15 rows
        ' in file order, not the closest ones.
        Return GetClavesProdServ.Where(Function(c As c_ClaveProdServ) (c.c_ClaveProdServ & " " & c.Descripcion).ToLower.Contains(c_ClaveProdServ)).Take(15).ToList
    End Function
    ''' <summary>
    ''' Unlike the other getters, this one filters rows by their start-of-validity date before
    ''' caching, and it neither caches nor returns a list when the file is empty.
    ''' </summary>
    Public Shared Function GetClavesUnidad() As List(Of c_ClaveUnidad)

        Dim regresa As List(Of c_ClaveUnidad) = CacheLocal.Obtener("c_ClaveUnidad")

        If regresa Is Nothing Then
            regresa = Utilities.XmlTable2List(Of c_ClaveUnidad)(Utilities.XmlCatalogsPath & "c_ClaveUnidad.xml")
            ' An empty file returns Nothing without caching. Every later call therefore rereads
            ' the file until it contains rows.
            If regresa.Count > 0 Then
                ' Keeps only units whose start date, as parsed by Utilities.ParsearFechaCatalogo,
                ' is on or before the current local time; a row dated tomorrow is dropped. The
                ' filtered list is what gets cached, so a row that becomes valid later only
                ' appears once the entry expires and the file is parsed again.
                regresa = (From d As c_ClaveUnidad In regresa Where Utilities.ParsearFechaCatalogo(d.Fecha_de_inicio_de_vigencia) <= Now).ToList


                ' An empty list is still cached here when the date filter removed every row,
                ' unlike the empty-file case below.
                CacheLocal.Agregar("c_ClaveUnidad", regresa, Utilities.Minutes2KeepObjectsInCache)
                Return regresa
            Else
                Return Nothing
            End If
        Else
            ' Cached lists are returned without rerunning the date filter, since it ran before
            ' they were stored.
            Return regresa
        End If
    End Function
    ''' <summary>
    ''' Same search shape as GetTop10ClaveProdServ, also capped at 15, but the searched text also
    ''' includes the unit's Nombre. Empty or null input returns Nothing.
    ''' </summary>
    Public Shared Function GetTop10ClaveUnidad(ByVal c_ClaveUnidad As String) As List(Of c_ClaveUnidad)

        If Utilities.CStr2(c_ClaveUnidad, "") = "" Then Return Nothing
        c_ClaveUnidad = c_ClaveUnidad.ToLower
        ' Code, name and description are joined by single spaces. With code "AB", name "Caja" and
        ' description "Xyz", the text is "ab caja xyz", so the term "b caj" matches.
        Return GetClavesUnidad.Where(Function(c As c_ClaveUnidad) (c.c_ClaveUnidad & " " & c.Nombre & " " & c.Descripcion).ToLower.Contains(c_ClaveUnidad)).Take(15).ToList


    End Function
    ''' <summary>
    ''' Same substring search over code and description, but capped at 10 results; empty or null
    ''' input returns Nothing.
    ''' </summary>
    Public Shared Function GetTopFraccionArancelaria(ByVal c_FraccionArancelaria As String) As List(Of c_FraccionArancelaria)

        If Utilities.CStr2(c_FraccionArancelaria, "") = "" Then Return Nothing
        c_FraccionArancelaria = c_FraccionArancelaria.ToLower

        ' Take(10) keeps the first ten hits in file order, so a short term such as a two-digit
        ' prefix returns only the earliest rows that contain it.
        Return GetFraccionesArancelarias.Where(Function(c As c_FraccionArancelaria) (c.c_FraccionArancelaria & " " & c.Descripcion).ToLower.Contains(c_FraccionArancelaria)).Take(10).ToList
    End Function
    ''' <summary>
    ''' Same pattern for c_CodigoPostal; the list is only cached here and is not searched by any
    ''' method in this class.
    ''' </summary>
    Public Shared Function GetCodigosPostales() As List(Of c_CodigoPostal)

        Dim regresa As List(Of c_CodigoPostal) = CacheLocal.Obtener("c_CodigoPostal")

        If regresa Is Nothing Then
            regresa = Utilities.XmlTable2List(Of c_CodigoPostal)(Utilities.XmlCatalogsPath & "c_CodigoPostal.xml")
            CacheLocal.Agregar("c_CodigoPostal", regresa, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return regresa
    End Function
    ''' <summary>
    ''' Full neighbourhood list, filtered in memory by GetColoniasPorCodigoPostal on every call.
    ''' </summary>
    Public Shared Function GetColonias() As List(Of c_Colonia)

        Dim regresa As List(Of c_Colonia) = CacheLocal.Obtener("c_Colonia")

        If regresa Is Nothing Then
            regresa = Utilities.XmlTable2List(Of c_Colonia)(Utilities.XmlCatalogsPath & "c_Colonia.xml")
            CacheLocal.Agregar("c_Colonia", regresa, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return regresa
    End Function
    ''' <summary>
    ''' Exact, case-sensitive comparison of the postal code. FindAll returns a new list, empty when
    ''' nothing matches. A Nothing argument equals only empty codes, because VB string equality
    ''' treats Nothing as "".
    ''' </summary>
    Public Shared Function GetColoniasPorCodigoPostal(ByVal c_CodigoPostal As String) As List(Of c_Colonia)
        Return GetColonias.FindAll(Function(c As c_Colonia) c.c_CodigoPostal = c_CodigoPostal)
    End Function
    ''' <summary>
    ''' Same pattern for c_TipoDeduccion; an empty or missing file behaves however XmlTable2List
    ''' handles it.
    ''' </summary>
    Public Shared Function GetTiposDeducciones() As List(Of c_TipoDeduccion)

        Dim regresa As List(Of c_TipoDeduccion) = CacheLocal.Obtener("c_TipoDeduccion")

        If regresa Is Nothing Then
            regresa = Utilities.XmlTable2List(Of c_TipoDeduccion)(Utilities.XmlCatalogsPath & "c_TipoDeduccion.xml")
            CacheLocal.Agregar("c_TipoDeduccion", regresa, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return regresa
    End Function
    ''' <summary>
    ''' Parameterless overload. GetEstados(c_Pais) below calls it, so both share the one cached
    ''' c_Estado list.
    ''' </summary>
    Public Shared Function GetEstados() As List(Of c_Estado)

        Dim regresa As List(Of c_Estado) = CacheLocal.Obtener("c_Estado")

        If regresa Is Nothing Then
            regresa = Utilities.XmlTable2List(Of c_Estado)(Utilities.XmlCatalogsPath & "c_Estado.xml")
            CacheLocal.Agregar("c_Estado", regresa, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return regresa
    End Function
    ''' <summary>
    ''' Same pattern for c_EntidadAmbito.
    ''' </summary>
    Public Shared Function GetEntidadesAmbitos() As List(Of c_EntidadAmbito)

        Dim regresa As List(Of c_EntidadAmbito) = CacheLocal.Obtener("c_EntidadAmbito")

        If regresa Is Nothing Then
            regresa = Utilities.XmlTable2List(Of c_EntidadAmbito)(Utilities.XmlCatalogsPath & "c_EntidadAmbito.xml")
            CacheLocal.Agregar("c_EntidadAmbito", regresa, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return regresa
    End Function
    ''' <summary>
    ''' Filters the cached states by exact country-code match. FindAll returns a new list, empty for
    ''' an unknown code, and Nothing matches only states with an empty c_Pais.
    ''' </summary>
    Public Shared Function GetEstados(ByVal c_Pais As String) As List(Of c_Estado)

        Return GetEstados.FindAll(Function(c As c_Estado) c.c_Pais = c_Pais)
    End Function
    ''' <summary>
    ''' Source list for GetTopFraccionArancelaria.
    ''' </summary>
    Public Shared Function GetFraccionesArancelarias() As List(Of c_FraccionArancelaria)

        Dim regresa As List(Of c_FraccionArancelaria) = CacheLocal.Obtener("c_FraccionArancelaria")

        If regresa Is Nothing Then
            regresa = Utilities.XmlTable2List(Of c_FraccionArancelaria)(Utilities.XmlCatalogsPath & "c_FraccionArancelaria.xml")
            CacheLocal.Agregar("c_FraccionArancelaria", regresa, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return regresa
    End Function
    ''' <summary>
    ''' Same pattern for c_FormaPago.
    ''' </summary>
    Public Shared Function GetFormasPago() As List(Of c_FormaPago)

        Dim regresa As List(Of c_FormaPago) = CacheLocal.Obtener("c_FormaPago")

        If regresa Is Nothing Then
            regresa = Utilities.XmlTable2List(Of c_FormaPago)(Utilities.XmlCatalogsPath & "c_FormaPago.xml")
            CacheLocal.Agregar("c_FormaPago", regresa, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return regresa
    End Function
    ''' <summary>
    ''' Same pattern for c_INCOTERM; the key keeps the file's upper-case spelling, while the method
    ''' name does not.
    ''' </summary>
    Public Shared Function GetIncoTerms() As List(Of c_INCOTERM)

        Dim regresa As List(Of c_INCOTERM) = CacheLocal.Obtener("c_INCOTERM")

        If regresa Is Nothing Then
            regresa = Utilities.XmlTable2List(Of c_INCOTERM)(Utilities.XmlCatalogsPath & "c_INCOTERM.xml")
            CacheLocal.Agregar("c_INCOTERM", regresa, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return regresa
    End Function
    ''' <summary>
    ''' Same pattern for c_Impuesto.
    ''' </summary>
    Public Shared Function GetImpuestos() As List(Of c_Impuesto)

        Dim regresa As List(Of c_Impuesto) = CacheLocal.Obtener("c_Impuesto")

        If regresa Is Nothing Then
            regresa = Utilities.XmlTable2List(Of c_Impuesto)(Utilities.XmlCatalogsPath & "c_Impuesto.xml")
            CacheLocal.Agregar("c_Impuesto", regresa, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return regresa
    End Function
    ''' <summary>
    ''' Parameterless overload that GetLocalidades(c_Estado) filters.
    ''' </summary>
    Public Shared Function GetLocalidades() As List(Of c_Localidad)

        Dim regresa As List(Of c_Localidad) = CacheLocal.Obtener("c_Localidad")

        If regresa Is Nothing Then
            regresa = Utilities.XmlTable2List(Of c_Localidad)(Utilities.XmlCatalogsPath & "c_Localidad.xml")
            CacheLocal.Agregar("c_Localidad", regresa, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return regresa
    End Function
    ''' <summary>
    ''' Codes longer than three characters return Nothing ("ABCD"), while three or fewer fall
    ''' through to an exact match ("ABC"). Nothing input counts as "" in the length check, passes
    ''' it, and matches only localities with an empty c_Estado.
    ''' </summary>
    Public Shared Function GetLocalidades(ByVal c_Estado As String) As List(Of c_Localidad)
        If Utilities.CStr2(c_Estado, "").Length > 3 Then Return Nothing
        Return GetLocalidades.FindAll(Function(c As c_Localidad) c.c_Estado = c_Estado)
    End Function
    ''' <summary>
    ''' Same pattern for c_MetodoPago.
    ''' </summary>
    Public Shared Function GetMetodosDePago() As List(Of c_MetodoPago)

        Dim regresa As List(Of c_MetodoPago) = CacheLocal.Obtener("c_MetodoPago")

        If regresa Is Nothing Then
            regresa = Utilities.XmlTable2List(Of c_MetodoPago)(Utilities.XmlCatalogsPath & "c_MetodoPago.xml")
            CacheLocal.Agregar("c_MetodoPago", regresa, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return regresa
    End Function
    ''' <summary>
    ''' Separate key and file from GetMetodosDePago, so the two lists are cached and expire
    ''' independently.
    ''' </summary>
    Public Shared Function GetMetodosDePagoContabilidad() As List(Of c_MetodoPagoContabilidad)

        Dim regresa As List(Of c_MetodoPagoContabilidad) = CacheLocal.Obtener("c_MetodoPagoContabilidad")

        If regresa Is Nothing Then
            regresa = Utilities.XmlTable2List(Of c_MetodoPagoContabilidad)(Utilities.XmlCatalogsPath & "c_MetodoPagoContabilidad.xml")
            CacheLocal.Agregar("c_MetodoPagoContabilidad", regresa, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return regresa
    End Function
    ''' <summary>
    ''' Same pattern for c_Moneda.
    ''' </summary>
    Public Shared Function GetMonedas() As List(Of c_Moneda)

        Dim regresa As List(Of c_Moneda) = CacheLocal.Obtener("c_Moneda")

        If regresa Is Nothing Then
            regresa = Utilities.XmlTable2List(Of c_Moneda)(Utilities.XmlCatalogsPath & "c_Moneda.xml")
            CacheLocal.Agregar("c_Moneda", regresa, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return regresa
    End Function
    ''' <summary>
    ''' Same pattern for c_MotivoTraslado.
    ''' </summary>
    Public Shared Function GetMotivosTraslados() As List(Of c_MotivoTraslado)

        Dim regresa As List(Of c_MotivoTraslado) = CacheLocal.Obtener("c_MotivoTraslado")

        If regresa Is Nothing Then
            regresa = Utilities.XmlTable2List(Of c_MotivoTraslado)(Utilities.XmlCatalogsPath & "c_MotivoTraslado.xml")
            CacheLocal.Agregar("c_MotivoTraslado", regresa, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return regresa
    End Function
    ''' <summary>
    ''' Parameterless overload that GetMunicipios(c_Estado) filters.
    ''' </summary>
    Public Shared Function GetMunicipios() As List(Of c_Municipio)

        Dim regresa As List(Of c_Municipio) = CacheLocal.Obtener("c_Municipio")

        If regresa Is Nothing Then
            regresa = Utilities.XmlTable2List(Of c_Municipio)(Utilities.XmlCatalogsPath & "c_Municipio.xml")
            CacheLocal.Agregar("c_Municipio", regresa, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return regresa
    End Function
    ''' <summary>
    ''' Same three-character rule as GetLocalidades: longer codes return Nothing, and shorter or
    ''' equal ones get an exact, case-sensitive match over the cached list.
    ''' </summary>
    Public Shared Function GetMunicipios(ByVal c_Estado As String) As List(Of c_Municipio)

        If Utilities.CStr2(c_Estado, "").Length > 3 Then Return Nothing
        Return GetMunicipios.FindAll(Function(c As c_Municipio) c.c_Estado = c_Estado)
    End Function
    ''' <summary>
    ''' Same pattern for c_OrigenRecurso.
    ''' </summary>
    Public Shared Function GetOrigenRecursos() As List(Of c_OrigenRecurso)

        Dim regresa As List(Of c_OrigenRecurso) = CacheLocal.Obtener("c_OrigenRecurso")

        If regresa Is Nothing Then
            regresa = Utilities.XmlTable2List(Of c_OrigenRecurso)(Utilities.XmlCatalogsPath & "c_OrigenRecurso.xml")
            CacheLocal.Agregar("c_OrigenRecurso", regresa, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return regresa
    End Function
    ''' <summary>
    ''' Same pattern for c_Pais; the country codes here are not cross-checked against
    ''' GetEstados(c_Pais).
    ''' </summary>
    Public Shared Function GetPaises() As List(Of c_Pais)

        Dim regresa As List(Of c_Pais) = CacheLocal.Obtener("c_Pais")

        If regresa Is Nothing Then
            regresa = Utilities.XmlTable2List(Of c_Pais)(Utilities.XmlCatalogsPath & "c_Pais.xml")
            CacheLocal.Agregar("c_Pais", regresa, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return regresa
    End Function
    ''' <summary>
    ''' Same pattern for c_PatenteAduanal.
    ''' </summary>
    Public Shared Function GetPatentesAduanales() As List(Of c_PatenteAduanal)

        Dim regresa As List(Of c_PatenteAduanal) = CacheLocal.Obtener("c_PatenteAduanal")

        If regresa Is Nothing Then
            regresa = Utilities.XmlTable2List(Of c_PatenteAduanal)(Utilities.XmlCatalogsPath & "c_PatenteAduanal.xml")
            CacheLocal.Agregar("c_PatenteAduanal", regresa, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return regresa
    End Function
    ''' <summary>
    ''' Same pattern for c_PeriodicidadPago.
    ''' </summary>
    Public Shared Function GetPeriodicidadesPagos() As List(Of c_PeriodicidadPago)

        Dim regresa As List(Of c_PeriodicidadPago) = CacheLocal.Obtener("c_PeriodicidadPago")

        If regresa Is Nothing Then
            regresa = Utilities.XmlTable2List(Of c_PeriodicidadPago)(Utilities.XmlCatalogsPath & "c_PeriodicidadPago.xml")
            CacheLocal.Agregar("c_PeriodicidadPago", regresa, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return regresa
    End Function
    ''' <summary>
    ''' Same pattern for c_RegimenFiscal.
    ''' </summary>
    Public Shared Function GetRegimenFiscales() As List(Of c_RegimenFiscal)

        Dim regresa As List(Of c_RegimenFiscal) = CacheLocal.Obtener("c_RegimenFiscal")

        If regresa Is Nothing Then
            regresa = Utilities.XmlTable2List(Of c_RegimenFiscal)(Utilities.XmlCatalogsPath & "c_RegimenFiscal.xml")
            CacheLocal.Agregar("c_RegimenFiscal", regresa, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return regresa
    End Function
    ''' <summary>
    ''' Loads key and file c_Retenciones; the "All" in the name reflects that no filtering is done.
    ''' </summary>
    Public Shared Function GetAllRetenciones() As List(Of c_Retenciones)

        Dim regresa As List(Of c_Retenciones) = CacheLocal.Obtener("c_Retenciones")

        If regresa Is Nothing Then
            regresa = Utilities.XmlTable2List(Of c_Retenciones)(Utilities.XmlCatalogsPath & "c_Retenciones.xml")
            CacheLocal.Agregar("c_Retenciones", regresa, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return regresa
    End Function
    ''' <summary>
    ''' Same pattern for c_TasaOCuota; values are returned exactly as XmlTable2List maps them from
    ''' the file.
    ''' </summary>
    Public Shared Function GetTasasOCuotas() As List(Of c_TasaOCuota)

        Dim regresa As List(Of c_TasaOCuota) = CacheLocal.Obtener("c_TasaOCuota")

        If regresa Is Nothing Then
            regresa = Utilities.XmlTable2List(Of c_TasaOCuota)(Utilities.XmlCatalogsPath & "c_TasaOCuota.xml")
            CacheLocal.Agregar("c_TasaOCuota", regresa, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return regresa
    End Function
    ''' <summary>
    ''' Same pattern for c_TipoDeBien.
    ''' </summary>
    Public Shared Function GetTiposDeBien() As List(Of c_TipoDeBien)

        Dim regresa As List(Of c_TipoDeBien) = CacheLocal.Obtener("c_TipoDeBien")

        If regresa Is Nothing Then
            regresa = Utilities.XmlTable2List(Of c_TipoDeBien)(Utilities.XmlCatalogsPath & "c_TipoDeBien.xml")
            CacheLocal.Agregar("c_TipoDeBien", regresa, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return regresa
    End Function
    ''' <summary>
    ''' Same pattern for c_TipoComite.
    ''' </summary>
    Public Shared Function GetTiposComites() As List(Of c_TipoComite)

        Dim regresa As List(Of c_TipoComite) = CacheLocal.Obtener("c_TipoComite")

        If regresa Is Nothing Then
            regresa = Utilities.XmlTable2List(Of c_TipoComite)(Utilities.XmlCatalogsPath & "c_TipoComite.xml")
            CacheLocal.Agregar("c_TipoComite", regresa, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return regresa
    End Function
    ''' <summary>
    ''' Same pattern for c_TipoContrato.
    ''' </summary>
    Public Shared Function GetTiposContratos() As List(Of c_TipoContrato)

        Dim regresa As List(Of c_TipoContrato) = CacheLocal.Obtener("c_TipoContrato")

        If regresa Is Nothing Then
            regresa = Utilities.XmlTable2List(Of c_TipoContrato)(Utilities.XmlCatalogsPath & "c_TipoContrato.xml")
            CacheLocal.Agregar("c_TipoContrato", regresa, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return regresa
    End Function
    ''' <summary>
    ''' Same pattern for c_TipoProceso.
    ''' </summary>
    Public Shared Function GetTiposProcesos() As List(Of c_TipoProceso)

        Dim regresa As List(Of c_TipoProceso) = CacheLocal.Obtener("c_TipoProceso")

        If regresa Is Nothing Then
            regresa = Utilities.XmlTable2List(Of c_TipoProceso)(Utilities.XmlCatalogsPath & "c_TipoProceso.xml")
            CacheLocal.Agregar("c_TipoProceso", regresa, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return regresa
    End Function
    ''' <summary>
    ''' Same pattern for c_TipoDeComprobante.
    ''' </summary>
    Public Shared Function GetTiposDeComprobantes() As List(Of c_TipoDeComprobante)

        Dim regresa As List(Of c_TipoDeComprobante) = CacheLocal.Obtener("c_TipoDeComprobante")

        If regresa Is Nothing Then
            regresa = Utilities.XmlTable2List(Of c_TipoDeComprobante)(Utilities.XmlCatalogsPath & "c_TipoDeComprobante.xml")
            CacheLocal.Agregar("c_TipoDeComprobante", regresa, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return regresa
    End Function
    ''' <summary>
    ''' Same pattern for c_TipoFactor.
    ''' </summary>
    Public Shared Function GetTiposFactor() As List(Of c_TipoFactor)

        Dim regresa As List(Of c_TipoFactor) = CacheLocal.Obtener("c_TipoFactor")

        If regresa Is Nothing Then
            regresa = Utilities.XmlTable2List(Of c_TipoFactor)(Utilities.XmlCatalogsPath & "c_TipoFactor.xml")
            CacheLocal.Agregar("c_TipoFactor", regresa, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return regresa
    End Function
    ''' <summary>
    ''' Same pattern for c_TipoHoras.
    ''' </summary>
    Public Shared Function GetTiposHoras() As List(Of c_TipoHoras)

        Dim regresa As List(Of c_TipoHoras) = CacheLocal.Obtener("c_TipoHoras")

        If regresa Is Nothing Then
            regresa = Utilities.XmlTable2List(Of c_TipoHoras)(Utilities.XmlCatalogsPath & "c_TipoHoras.xml")
            CacheLocal.Agregar("c_TipoHoras", regresa, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return regresa
    End Function
    ''' <summary>
    ''' Same pattern for c_TipoImpuesto, kept apart from the c_Impuesto list loaded by GetImpuestos.
    ''' </summary>
    Public Shared Function GetTiposImpuestos() As List(Of c_TipoImpuesto)

        Dim regresa As List(Of c_TipoImpuesto) = CacheLocal.Obtener("c_TipoImpuesto")

        If regresa Is Nothing Then
            regresa = Utilities.XmlTable2List(Of c_TipoImpuesto)(Utilities.XmlCatalogsPath & "c_TipoImpuesto.xml")
            CacheLocal.Agregar("c_TipoImpuesto", regresa, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return regresa
    End Function

    ''' <summary>
    ''' Same pattern for c_TipoIncapacidad.
    ''' </summary>
    Public Shared Function GetTiposIncapacidades() As List(Of c_TipoIncapacidad)

        Dim regresa As List(Of c_TipoIncapacidad) = CacheLocal.Obtener("c_TipoIncapacidad")

        If regresa Is Nothing Then
            regresa = Utilities.XmlTable2List(Of c_TipoIncapacidad)(Utilities.XmlCatalogsPath & "c_TipoIncapacidad.xml")
            CacheLocal.Agregar("c_TipoIncapacidad", regresa, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return regresa
    End Function
    ''' <summary>
    ''' Same pattern for c_TipoInmueble. Each getter's cache entry expires on its own, so lists
    ''' loaded at different times may come from different extractions of the catalog folder.
    ''' </summary>
    Public Shared Function GetTiposInmuebles() As List(Of c_TipoInmueble)

        Dim regresa As List(Of c_TipoInmueble) = CacheLocal.Obtener("c_TipoInmueble")

        If regresa Is Nothing Then
            regresa = Utilities.XmlTable2List(Of c_TipoInmueble)(Utilities.XmlCatalogsPath & "c_TipoInmueble.xml")
            CacheLocal.Agregar("c_TipoInmueble", regresa, Utilities.Minutes2KeepObjectsInCache)
        End If

        Return regresa
    End Function

#End Region

End Class
