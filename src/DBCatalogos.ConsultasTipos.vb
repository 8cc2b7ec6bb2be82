' Shared lookups over the catalogs that DBCatalogos loads elsewhere. Each one takes a code, asks
' the matching GetX list method for the whole catalog, and returns the entry whose code column
' equals that code. ValidarImpuestoRango is the one method that checks a value instead of
' resolving a code: it turns a numeric tax code into the tax name used by the rate table, keeps
' the rows for that tax, factor and direction, and reports whether the value falls inside any
' row's range. Some overloads narrow the match with extra columns, and GetTop10ClaveUnidadPeso
' runs a case-insensitive substring search. Nothing is cached here; every call fetches its list
' from the list method again.
Imports System.Data.SqlClient

Partial Public Class DBCatalogos


#Region "Catalogos"

#Region "Validar Tasa o Cuota en Rango"
    ''' <summary>
    ''' Returns True when valor lies inside the inclusive range of at least one catalog row for the
    ''' given tax, factor and direction. tipoImpuesto must be exactly "Traslado" or "Retencion"; any
    ''' other value, Nothing included, returns False without searching the rows.
    ''' </summary>
    Public Shared Function ValidarImpuestoRango(impuesto As String, factor As String, valor As Decimal, tipoImpuesto As String) As Boolean
        ' Maps the numeric codes 001, 002 and 003 to the names stored in the rate table's Impuesto
        ' column. Any other value, such as a name the caller already passed, goes through
        ' unchanged and is compared as it stands.
        Select Case impuesto
            Case "001"
                impuesto = "ISR"
            Case "002"
                impuesto = "IVA"
            Case "003"
                impuesto = "IEPS"
        End Select

        'Traemos las tasas o cuotas permitidas para ese impuesto y factor
        Dim lc As List(Of c_TasaOCuota) = DBCatalogos.GetTasasOCuotas()
        ' Starts as False, so an empty filtered list, a catalog with no usable range or an unknown
        ' direction all report the value as out of range.
        Dim resultado As Boolean = False

        If tipoImpuesto = "Traslado" Then
            ' Only rows flagged "Sí" in the Traslado column count. The flag test is an exact
            ' string comparison, so the accented spelling must agree with the stored data.
            Dim l As List(Of c_TasaOCuota) = (From t As c_TasaOCuota In lc
                                              Where t.Impuesto = impuesto And t.factor = factor And t.Traslado = "Sí").ToList()


            ' When no row matches the tax and factor, the loop body never runs and the method
            ' returns False.
            For i As Integer = 0 To l.Count - 1
                Dim minimo As Decimal = 0
                Dim maximo As Decimal = 0

                ' A row whose minimum or maximum text does not parse as Decimal is skipped instead
                ' of failing the whole check, and parsing follows Decimal.TryParse's
                ' current-culture rules. The upper bound is read from the c_TasaOCuota column, not
                ' from a column named as a maximum.
                If Decimal.TryParse(l(i).Valor_minimo, minimo) And Decimal.TryParse(l(i).c_TasaOCuota, maximo) Then
                    'Validamos que este en ese rango
                    If valor <= maximo And valor >= minimo Then
                        ' For example, a row with minimum "0.000000" and maximum "0.160000"
                        ' accepts valor 0.16 and valor 0 but rejects 0.17. The first row that
                        ' accepts the value ends the loop.
                        resultado = True
                        Exit For
                    End If
                End If
            Next
        ElseIf tipoImpuesto = "Retencion" Then
            ' Uses the same filter and range test as the Traslado branch, but on the Retencion
            ' flag. A row marked "Sí" in both columns serves both directions.
            Dim l As List(Of c_TasaOCuota) = (From t As c_TasaOCuota In lc
                                              Where t.Impuesto = impuesto And t.factor = factor And t.Retencion = "Sí").ToList()


            For i As Integer = 0 To l.Count - 1
                Dim minimo As Decimal = 0
                Dim maximo As Decimal = 0

                If Decimal.TryParse(l(i).Valor_minimo, minimo) And Decimal.TryParse(l(i).c_TasaOCuota, maximo) Then
                    'Validamos que este en ese rango
                    If valor <= maximo And valor >= minimo Then
                        resultado = True
                        Exit For
                    End If
                End If
            Next
        End If

        Return resultado
    End Function
#End Region

#Region "Get Catalogos"
#Region "Tipo de Bien o Servicio"
    ''' <summary>
    ''' Like the single-code lookups that follow, this returns the first entry whose own code column equals the
    ''' code and Nothing when none does. Callers must check for Nothing before reading the result.
    ''' </summary>
    Public Shared Function GetTipoDeBien(c_TipoDeBien As String) As c_TipoDeBien
        ' List.Find scans the list in order, so each lookup here and below costs one full catalog
        ' fetch plus one linear pass over it.
        Dim lstTiposDeBienes As List(Of c_TipoDeBien) = GetTiposDeBien()
        Return lstTiposDeBienes.Find(Function(f) f.c_TipoDeBien = c_TipoDeBien)
    End Function
#End Region

#Region "Tipo de Cadena de Pago"
    ''' <summary>
    ''' Payment chain types come from GetTiposCadenaPago and are matched on their c_TipoCadena
    ''' column.
    ''' </summary>
    Public Shared Function GetTipoCadenaPago(c_TipoCadena As String) As c_TipoCadenaPago
        Dim lstTiposCadena As List(Of c_TipoCadenaPago) = GetTiposCadenaPago()
        Return lstTiposCadena.Find(Function(f) f.c_TipoCadena = c_TipoCadena)
    End Function
#End Region

#Region "Tipo de Contrato"
    ''' <summary>
    ''' The list comes from GetTiposContratos, and only the c_TipoContrato column takes part in the
    ''' match.
    ''' </summary>
    Public Shared Function GetTipoContrato(c_TipoContrato As String) As c_TipoContrato
        Dim lstTipoCont As List(Of c_TipoContrato) = GetTiposContratos()
        Return lstTipoCont.Find(Function(f) f.c_TipoContrato = c_TipoContrato)
    End Function
#End Region

#Region "Tipo de Comite"
    ''' <summary>
    ''' Searches the list from GetTiposComites for the entry with this c_TipoComite.
    ''' </summary>
    Public Shared Function GetTipoComite(c_TipoComite As String) As c_TipoComite
        Dim lstTiposComite As List(Of c_TipoComite) = GetTiposComites()
        Return lstTiposComite.Find(Function(f) f.c_TipoComite = c_TipoComite)
    End Function
#End Region


#Region "Tipo de Comprobante"
    ''' <summary>
    ''' Entries from GetTiposDeComprobantes are matched on c_TipoDeComprobante.
    ''' </summary>
    Public Shared Function GetTipoDeComprobante(c_TipoDeComprobante As String) As c_TipoDeComprobante
        Dim lstTipos As List(Of c_TipoDeComprobante) = GetTiposDeComprobantes()
        Return lstTipos.Find(Function(f) f.c_TipoDeComprobante = c_TipoDeComprobante)
    End Function
#End Region

#Region "Tipo de Factor"
    ''' <summary>
    ''' ValidarImpuestoRango does not use this lookup; it compares its factor text directly against
    ''' the rate table's factor column.
    ''' </summary>
    Public Shared Function GetTipoFactor(c_TipoFactor As String) As c_TipoFactor
        Dim lstTipos As List(Of c_TipoFactor) = GetTiposFactor()
        Return lstTipos.Find(Function(f) f.c_TipoFactor = c_TipoFactor)
    End Function
#End Region

#Region "Tipo de Horas"
    ''' <summary>
    ''' Searches GetTiposHoras for the entry whose c_TipoHoras equals the argument.
    ''' </summary>
    Public Shared Function GetTipoHoras(c_TipoHoras As String) As c_TipoHoras
        Dim lstTipos As List(Of c_TipoHoras) = GetTiposHoras()
        Return lstTipos.Find(Function(f) f.c_TipoHoras = c_TipoHoras)
    End Function
#End Region

#Region "Tipo de Impuesto"
    ''' <summary>
    ''' Matches the code exactly as given. Unlike ValidarImpuestoRango, this method does not
    ''' translate between numeric codes and tax names.
    ''' </summary>
    Public Shared Function GetTipoImpuesto(c_TipoImpuesto As String) As c_TipoImpuesto
        Dim lstTipos As List(Of c_TipoImpuesto) = GetTiposImpuestos()
        Return lstTipos.Find(Function(f) f.c_TipoImpuesto = c_TipoImpuesto)
    End Function
#End Region

#Region "Tipo de Incapacidad"
    ''' <summary>
    ''' Entries from GetTiposIncapacidades are compared on c_TipoIncapacidad.
    ''' </summary>
    Public Shared Function GetTipoIncapacidad(c_TipoIncapacidad As String) As c_TipoIncapacidad
        Dim lstTiposInc As List(Of c_TipoIncapacidad) = GetTiposIncapacidades()
        Return lstTiposInc.Find(Function(f) f.c_TipoIncapacidad = c_TipoIncapacidad)
    End Function
#End Region

#Region "Tipo de Inmueble"
    ''' <summary>
    ''' Searches GetTiposInmuebles by c_TipoInmueble.
    ''' </summary>
    Public Shared Function GetTipoInmueble(c_TipoInmueble As String) As c_TipoInmueble
        Dim lstTipos As List(Of c_TipoInmueble) = GetTiposInmuebles()
        Return lstTipos.Find(Function(f) f.c_TipoInmueble = c_TipoInmueble)
    End Function
#End Region

#Region "Tipo de Jornada"
    ''' <summary>
    ''' Searches GetTiposJornadas by c_TipoJornada.
    ''' </summary>
    Public Shared Function GetTipoJornada(c_TipoJornada As String) As c_TipoJornada
        Dim lstTipos As List(Of c_TipoJornada) = GetTiposJornadas()
        Return lstTipos.Find(Function(f) f.c_TipoJornada = c_TipoJornada)
    End Function
#End Region

#Region "Tipo de Nomina"
    ''' <summary>
    ''' Searches GetTiposNominas by c_TipoNomina.
    ''' </summary>
    Public Shared Function GetTipoNomina(c_TipoNomina As String) As c_TipoNomina
        Dim lstTipos As List(Of c_TipoNomina) = GetTiposNominas()
        Return lstTipos.Find(Function(f) f.c_TipoNomina = c_TipoNomina)
    End Function
#End Region

#Region "Tipo de Operacion"
    ''' <summary>
    ''' Searches GetTiposOperaciones by c_TipoOperacion.
    ''' </summary>
    Public Shared Function GetTipoOperacion(c_TipoOperacion As String) As c_TipoOperacion
        Dim lstTipos As List(Of c_TipoOperacion) = GetTiposOperaciones()
        Return lstTipos.Find(Function(f) f.c_TipoOperacion = c_TipoOperacion)
    End Function
#End Region

#Region "Tipo de Otro Pago"
    ''' <summary>
    ''' The argument is compared against the c_OtroPago column, whose name differs from the
    ''' parameter's, so that column is the key of this catalog.
    ''' </summary>
    Public Shared Function GetTipoOtroPago(c_TipoOtroPago As String) As c_TipoOtroPago
        Dim lstTipos As List(Of c_TipoOtroPago) = GetTiposOtrosPagos()
        Return lstTipos.Find(Function(f) f.c_OtroPago = c_TipoOtroPago)
    End Function
#End Region

#Region "Tipo de Percepcion"
    ''' <summary>
    ''' Searches GetTiposPercepciones by c_TipoPercepcion.
    ''' </summary>
    Public Shared Function GetTipoPercepcion(c_TipoPercepcion As String) As c_TipoPercepcion
        Dim lstTipos As List(Of c_TipoPercepcion) = GetTiposPercepciones()
        Return lstTipos.Find(Function(f) f.c_TipoPercepcion = c_TipoPercepcion)
    End Function
#End Region

#Region "Tipo de Proceso"
    ''' <summary>
    ''' Searches GetTiposProcesos by c_TipoProceso.
    ''' </summary>
    Public Shared Function GetTipoProceso(c_TipoProceso As String) As c_TipoProceso
        Dim lstTipos As List(Of c_TipoProceso) = GetTiposProcesos()
        Return lstTipos.Find(Function(f) f.c_TipoProceso = c_TipoProceso)
    End Function
#End Region

#Region "Tipo de Regimen"
    ''' <summary>
    ''' Searches GetTiposRegimen by c_TipoRegimen.
    ''' </summary>
    Public Shared Function GetTipoRegimen(c_TipoRegimen As String) As c_TipoRegimen
        Dim lstTipos As List(Of c_TipoRegimen) = GetTiposRegimen()
        Return lstTipos.Find(Function(f) f.c_TipoRegimen = c_TipoRegimen)
    End Function
#End Region

#Region "Tipo de Relacion"
    ''' <summary>
    ''' Searches GetTiposRelaciones by c_TipoRelacion.
    ''' </summary>
    Public Shared Function GetTipoRelacion(c_TipoRelacion As String) As c_TipoRelacion
        Dim lstTipos As List(Of c_TipoRelacion) = GetTiposRelaciones()
        Return lstTipos.Find(Function(f) f.c_TipoRelacion = c_TipoRelacion)
    End Function
#End Region

#Region "Tipo de Titulo"
    ''' <summary>
    ''' Searches GetTitulosAdquiridos by c_TituloAdquirido.
    ''' </summary>
    Public Shared Function GetTituloAdquirido(c_TituloAdquirido As String) As c_TituloAdquirido
        Dim lstTipos As List(Of c_TituloAdquirido) = GetTitulosAdquiridos()
        Return lstTipos.Find(Function(f) f.c_TituloAdquirido = c_TituloAdquirido)
    End Function
#End Region

#Region "Tipo de Riesgo"
    ''' <summary>
    ''' Searches GetRiesgosPuestos by c_RiesgoPuesto.
    ''' </summary>
    Public Shared Function GetRiesgoPuesto(c_RiesgoPuesto As String) As c_RiesgoPuesto
        Dim lstTipos As List(Of c_RiesgoPuesto) = GetRiesgosPuestos()
        Return lstTipos.Find(Function(f) f.c_RiesgoPuesto = c_RiesgoPuesto)
    End Function
#End Region

#Region "Tipo de Uso"
#Region "Get Uso CFDI"
    ''' <summary>
    ''' Ignores the Fisica and Moral flags. Use the three-argument overload when the use must also
    ''' be allowed for a given person type.
    ''' </summary>
    Public Shared Function GetUsoCFDI(c_UsoCFDI As String) As c_UsoCFDI
        Dim lstUsos As List(Of c_UsoCFDI) = GetUsosCFDIs()
        Return lstUsos.Find(Function(f) f.c_UsoCFDI = c_UsoCFDI)
    End Function
    ''' <summary>
    ''' personaFisica is checked first, so when both flags are True only Fisica = "Sí" is tested.
    ''' When both flags are False the result is Nothing, even for a code that exists.
    ''' </summary>
    Public Shared Function GetUsoCFDI(c_UsoCFDI As String, personaFisica As Boolean, personaMoral As Boolean) As c_UsoCFDI
        Dim lstUsos As List(Of c_UsoCFDI) = GetUsosCFDIs()

        If personaFisica Then
            ' The code and the flag must both match. An entry that has the code but a Fisica value
            ' other than "Sí" gives Nothing here, even when its Moral column says "Sí".
            Return lstUsos.Find(Function(f) f.c_UsoCFDI = c_UsoCFDI And f.Fisica = "Sí")
        ElseIf personaMoral Then
            ' This branch is reached only when personaFisica is False.
            Return lstUsos.Find(Function(f) f.c_UsoCFDI = c_UsoCFDI And f.Moral = "Sí")
        End If

        Return Nothing
    End Function

#End Region
#End Region

#Region "Unidad Aduana"
    ''' <summary>
    ''' The parameter is matched against the c_UnidadMedida column of GetUnidadesAduanas.
    ''' </summary>
    Public Shared Function GetUnidadAduana(c_UnidadMedida As String) As c_UnidadAduana
        Dim lstEntidades As List(Of c_UnidadAduana) = GetUnidadesAduanas()
        Return lstEntidades.Find(Function(f) f.c_UnidadMedida = c_UnidadMedida)
    End Function
#End Region

#Region "Entidad Federativa"
    ''' <summary>
    ''' Reads from GetRetencionesEntidadesFederativas, so it finds only entries in that retention
    ''' catalog.
    ''' </summary>
    Public Shared Function GetEntidadFederativa(c_EntidadFederativa As String) As c_EntidadFederativa
        Dim lstEntidades As List(Of c_EntidadFederativa) = GetRetencionesEntidadesFederativas()
        Return lstEntidades.Find(Function(f) f.c_EntidadFederativa = c_EntidadFederativa)
    End Function
#End Region

#Region "Tipo de Vehiculo Renovacion"
    ''' <summary>
    ''' Searches GetTiposVehiculosRenovacion by c_TipoVehiculoRenovacion.
    ''' </summary>
    Public Shared Function GetTipoVehiculoRenovacion(c_TipoVehiculoRenovacion As String) As c_TipoVehiculoRenovacion
        Dim lstEntidades As List(Of c_TipoVehiculoRenovacion) = GetTiposVehiculosRenovacion()
        Return lstEntidades.Find(Function(f) f.c_TipoVehiculoRenovacion = c_TipoVehiculoRenovacion)
    End Function
#End Region

#Region "Tipo de Vehiculo Sustitucion"
    ''' <summary>
    ''' Searches GetTiposVehiculosSustitucion by c_TipoVehiculoSustitucion.
    ''' </summary>
    Public Shared Function GetTipoVehiculoSustitucion(c_TipoVehiculoSustitucion As String) As c_TipoVehiculoSustitucion
        Dim lstEntidades As List(Of c_TipoVehiculoSustitucion) = GetTiposVehiculosSustitucion()
        Return lstEntidades.Find(Function(f) f.c_TipoVehiculoSustitucion = c_TipoVehiculoSustitucion)
    End Function
#End Region

#Region "Tipo de Decreto"
    ''' <summary>
    ''' Searches GetTiposDeDecreto by c_TipoDeDecreto.
    ''' </summary>
    Public Shared Function GetTipoDeDecreto(c_TipoDeDecreto As String) As c_TipoDeDecreto
        Dim lstEntidades As List(Of c_TipoDeDecreto) = GetTiposDeDecreto()
        Return lstEntidades.Find(Function(f) f.c_TipoDeDecreto = c_TipoDeDecreto)
    End Function
#End Region

#Region "Vehiculo Enajenado"
    ''' <summary>
    ''' Searches GetVehiculosEnajenado by c_VehiculoEnajenado.
    ''' </summary>
    Public Shared Function GetVehiculoEnajenado(c_VehiculoEnajenado As String) As c_VehiculoEnajenado
        Dim lstEntidades As List(Of c_VehiculoEnajenado) = GetVehiculosEnajenado()

        Return lstEntidades.Find(Function(f) f.c_VehiculoEnajenado = c_VehiculoEnajenado)
    End Function
#End Region

    ''' <summary>
    ''' Returns Nothing when no dividend or distributed-profit type has this code.
    ''' </summary>
    Public Shared Function Get1RetencionesTipoDividendoOUtilidadDistribuida(c_RetencionesTipoDividendoOUtilidadDistribuida As String) As c_RetencionesTipoDividendoOUtilidadDistribuida
        Dim lstRetenciones As List(Of c_RetencionesTipoDividendoOUtilidadDistribuida) = DBCatalogos.GetRetencionesTipoDividendoOUtilidadDistribuida()

        ' The parameter is compared with the entry's c_TipoDividendoOUtilidadDistribuida column,
        ' whose name is shorter than the parameter's.
        Return lstRetenciones.Find(Function(r) r.c_TipoDividendoOUtilidadDistribuida = c_RetencionesTipoDividendoOUtilidadDistribuida)
    End Function

    ''' <summary>
    ''' FirstOrDefault gives Nothing when the country code is not in the catalog.
    ''' </summary>
    Public Shared Function GetOneRetencionPais(PaisDeResidParaEfecFisc As String) As c_RetencionesPais
        ' Queries GetRetencionesPaises with LINQ instead of List.Find. The outcome is the same:
        ' the first entry whose c_Pais equals the argument.
        Dim rPais As c_RetencionesPais = (From r As c_RetencionesPais In GetRetencionesPaises()
                                          Where r.c_Pais = PaisDeResidParaEfecFisc).FirstOrDefault()

        Return rPais
    End Function
    ''' <summary>
    ''' The integer is compared directly against the catalog code. No match yields Nothing.
    ''' </summary>
    Public Shared Function GetOneRetencionTipoContribuyenteSujetoRetencion(ConceptoPago As Integer) As c_RetencionesTipoContribuyenteSujetoRetencion
        ' The candidate list comes from GetRetencionesTipoContribuyenteSujetoRetencion and is
        ' filtered on c_TipoContribuyenteSujetoRetencion.
        Dim rContribuyente As c_RetencionesTipoContribuyenteSujetoRetencion = (From r As c_RetencionesTipoContribuyenteSujetoRetencion In GetRetencionesTipoContribuyenteSujetoRetencion()
                                                                               Where r.c_TipoContribuyenteSujetoRetencion = ConceptoPago).FirstOrDefault()

        Return rContribuyente
    End Function
#End Region

#Region "Get Complemento Aereos"
#Region "Claves transporte"
    ''' <summary>
    ''' Searches GetClavesTransporte by c_CveTransporte.
    ''' </summary>
    Public Shared Function GetClaveTransporte(c_CveTransporte As String) As c_CveTransporte
        Dim lstClaves As List(Of c_CveTransporte) = GetClavesTransporte()

        Return lstClaves.Find(Function(c) c.c_CveTransporte = c_CveTransporte)
    End Function
#End Region

#Region "Tipos estacion"
    ''' <summary>
    ''' Searches GetTiposEstacion by c_TipoEstacion.
    ''' </summary>
    Public Shared Function GetTipoEstacion(c_TipoEstacion As String) As c_TipoEstacion
        Dim lstTipos As List(Of c_TipoEstacion) = GetTiposEstacion()

        Return lstTipos.Find(Function(c) c.c_TipoEstacion = c_TipoEstacion)
    End Function
#End Region

#Region "Estaciones"
    ''' <summary>
    ''' The identification key is compared against the c_Estacion column of GetEstaciones.
    ''' </summary>
    Public Shared Function GetEstacion(Clave_identificacion As String) As c_Estaciones
        Dim lstEstaciones As List(Of c_Estaciones) = GetEstaciones()

        Return lstEstaciones.Find(Function(c) c.c_Estacion = Clave_identificacion)
    End Function
#End Region
#End Region

#Region "Get Complemento Carta Porte"
#Region "Clave Unidad Peso"
    ''' <summary>
    ''' Exact-code lookup. GetTop10ClaveUnidadPeso below is the partial, case-insensitive search
    ''' over the same list.
    ''' </summary>
    Public Shared Function GetClaveUnidadPeso(c_ClaveUnidadPeso As String) As c_ClaveUnidadPeso
        Dim lstClaves As List(Of c_ClaveUnidadPeso) = GetClavesUnidadPeso()

        Return lstClaves.Find(Function(c) c.c_ClaveUnidadPeso = c_ClaveUnidadPeso)
    End Function
    ''' <summary>
    ''' Returns up to 15 entries whose code or Nombre contains the search text, in catalog order.
    ''' For example, "KG" is lowered to "kg" and matches every entry with "kg" anywhere in its
    ''' lowered code or name. A search with no hits gives an empty list, not Nothing.
    ''' </summary>
    Public Shared Function GetTop10ClaveUnidadPeso(c_ClaveUnidadPeso As String) As List(Of c_ClaveUnidadPeso)
        ' Blank input returns Nothing before the catalog is fetched, so callers must tell Nothing
        ' (blank input) apart from an empty list (no match).
        If Utilities.CStr2(c_ClaveUnidadPeso, "") = "" Then Return Nothing
        ' Only the search text is lowered here; each candidate's code and name are lowered inside
        ' the query, which makes the comparison case-insensitive on both sides.
        c_ClaveUnidadPeso = c_ClaveUnidadPeso.ToLower()
        ' Take(15) stops the query after the fifteenth hit, so later matches in the catalog are
        ' never returned.
        Dim lstClaves As List(Of c_ClaveUnidadPeso) = (From u As c_ClaveUnidadPeso In GetClavesUnidadPeso()
                                                       Where (u.Nombre.ToLower().Contains(c_ClaveUnidadPeso) Or u.c_ClaveUnidadPeso.ToLower().Contains(c_ClaveUnidadPeso))).Take(15).ToList()

        Return lstClaves
    End Function
#End Region

#Region "Clave Producto Servicio CP"
    ''' <summary>
    ''' Searches GetClavesProdServCP by c_ClaveProdServCP.
    ''' </summary>
    Public Shared Function GetClaveProdServCP(c_ClaveProdServCP As String) As c_ClaveProdServCP
        Dim lstClaves As List(Of c_ClaveProdServCP) = GetClavesProdServCP()

        Return lstClaves.Find(Function(c) c.c_ClaveProdServCP = c_ClaveProdServCP)
    End Function
#End Region

#Region "Material peligroso"
    ''' <summary>
    ''' Searches GetMaterialesPeligrosos by c_MaterialPeligroso.
    ''' </summary>
    Public Shared Function GetMaterialPeligroso(c_MaterialPeligroso As String) As c_MaterialPeligroso
        Dim lstMateriales As List(Of c_MaterialPeligroso) = GetMaterialesPeligrosos()

        Return lstMateriales.Find(Function(c) c.c_MaterialPeligroso = c_MaterialPeligroso)
    End Function
#End Region

#Region "Tipo embalaje"
    ''' <summary>
    ''' Searches GetTiposEmbalaje by c_TipoEmbalaje.
    ''' </summary>
    Public Shared Function GetTipoEmbalaje(c_TipoEmbalaje As String) As c_TipoEmbalaje
        Dim lstTipos As List(Of c_TipoEmbalaje) = GetTiposEmbalaje()

        Return lstTipos.Find(Function(c) c.c_TipoEmbalaje = c_TipoEmbalaje)
    End Function
#End Region

#Region "Tipo permiso"
    ''' <summary>
    ''' Searches GetTiposPermiso by c_TipoPermiso.
    ''' </summary>
    Public Shared Function GetTipoPermiso(c_TipoPermiso As String) As c_TipoPermiso
        Dim lstTipos As List(Of c_TipoPermiso) = GetTiposPermiso()

        Return lstTipos.Find(Function(c) c.c_TipoPermiso = c_TipoPermiso)
    End Function
#End Region

#Region "Config autotransporte"
    ''' <summary>
    ''' Searches GetConfigsAutotransporte by c_ConfigAutotransporte.
    ''' </summary>
    Public Shared Function GetConfigAutotransporte(c_ConfigAutotransporte As String) As c_ConfigAutotransporte
        Dim lstTipos As List(Of c_ConfigAutotransporte) = GetConfigsAutotransporte()

        Return lstTipos.Find(Function(c) c.c_ConfigAutotransporte = c_ConfigAutotransporte)
    End Function
#End Region

#Region "Subtipos remolque"
    ''' <summary>
    ''' Searches GetSubTiposRem by c_SubTipoRem.
    ''' </summary>
    Public Shared Function GetsubTipoRem(c_SubTipoRem As String) As c_SubTipoRem
        Dim lstTipos As List(Of c_SubTipoRem) = GetSubTiposRem()

        Return lstTipos.Find(Function(c) c.c_SubTipoRem = c_SubTipoRem)
    End Function
#End Region
#End Region

#Region "Get Configuracion maritima"

    ''' <summary>
    ''' Searches GetConfigsMaritima by c_ConfigMaritima.
    ''' </summary>
    Public Shared Function GetConfigMaritima(c_ConfigMaritima As String) As c_ConfigMaritima
        Dim lstTipos As List(Of c_ConfigMaritima) = DBCatalogos.GetConfigsMaritima()

        Return lstTipos.Find(Function(t) t.c_ConfigMaritima = c_ConfigMaritima)

    End Function

#Region "Claves tipo carga"
    ''' <summary>
    ''' Searches GetClavesTipoCarga by c_ClaveTipoCarga.
    ''' </summary>
    Public Shared Function GetClaveTipoCarga(c_ClaveTipoCarga As String) As c_ClaveTipoCarga
        Dim lstClaves As List(Of c_ClaveTipoCarga) = GetClavesTipoCarga()

        Return lstClaves.Find(Function(c) c.c_ClaveTipoCarga = c_ClaveTipoCarga)
    End Function
#End Region

#Region "Contenedor maritimo"
    ''' <summary>
    ''' Searches GetContenedoresMaritimos by c_ContenedorMaritimo.
    ''' </summary>
    Public Shared Function GetContenedorMaritimo(c_ContenedorMaritimo As String) As c_ContenedorMaritimo
        Dim lstContenedor As List(Of c_ContenedorMaritimo) = GetContenedoresMaritimos()

        Return lstContenedor.Find(Function(c) c.c_ContenedorMaritimo = c_ContenedorMaritimo)
    End Function
#End Region
#End Region

#Region "Transporte Aereo"

#Region "Codigos transporte aereo"
    ''' <summary>
    ''' Searches GetCodigosTransporteAereo by c_CodigoTransporteAereo.
    ''' </summary>
    Public Shared Function GetCodigoTransporteAereo(c_CodigoTransporteAereo As String) As c_CodigoTransporteAereo
        Dim lstCodigos As List(Of c_CodigoTransporteAereo) = GetCodigosTransporteAereo()

        Return lstCodigos.Find(Function(c) c.c_CodigoTransporteAereo = c_CodigoTransporteAereo)
    End Function
#End Region

#Region "Tipo de servicio"

    ''' <summary>
    ''' Searches GetTiposDeServicio by c_TipoDeServicio.
    ''' </summary>
    Public Shared Function GetTipoDeServicio(c_TipoDeServicio As String) As c_TipoDeServicio
        Dim lstTiposDeServicio As List(Of c_TipoDeServicio) = GetTiposDeServicio()

        Return lstTiposDeServicio.Find(Function(tds) tds.c_TipoDeServicio = c_TipoDeServicio)

    End Function

#End Region

#Region "Derechos de paso"

    ''' <summary>
    ''' Searches GetDerechosDePaso by c_DerechosDePaso.
    ''' </summary>
    Public Shared Function GetDerechoDePaso(c_DerechosDePaso As String) As c_DerechosDePaso
        Dim lstDerechoDePaso As List(Of c_DerechosDePaso) = GetDerechosDePaso()

        Return lstDerechoDePaso.Find(Function(dp) dp.c_DerechosDePaso = c_DerechosDePaso)
    End Function

#End Region

#Region "Tipo de carro"
    ''' <summary>
    ''' Searches GetTiposCarro by c_TipoCarro.
    ''' </summary>
    Public Shared Function GetTipoCarro(c_TipoCarro As String) As c_TipoCarro
        Dim lstTipoCarro As List(Of c_TipoCarro) = GetTiposCarro()

        Return lstTipoCarro.Find(Function(tc) tc.c_TipoCarro = c_TipoCarro)
    End Function
#End Region

#Region "Contenedor"
    ''' <summary>
    ''' Searches GetContenedores by c_Contenedor. This is a different list from the maritime
    ''' containers above.
    ''' </summary>
    Public Shared Function GetContenedor(c_Contenedor As String) As c_Contenedor
        Dim lstContenedor As List(Of c_Contenedor) = GetContenedores()

        Return lstContenedor.Find(Function(con) con.c_Contenedor = c_Contenedor)
    End Function
#End Region

#Region "Autorizacion naviero"

    ''' <summary>
    ''' Searches GetNumsAutorizacionNaviero by c_NumAutorizacionNaviero.
    ''' </summary>
    Public Shared Function GetNumAutorizacionNaviero(c_NumAutorizacionNaviero As String) As c_NumAutorizacionNaviero
        Dim lstNumAutorizacionNaviero As List(Of c_NumAutorizacionNaviero) = GetNumsAutorizacionNaviero()

        Return lstNumAutorizacionNaviero.Find(Function(nan) nan.c_NumAutorizacionNaviero = c_NumAutorizacionNaviero)
    End Function

#End Region

#Region "Figura transporte"
    ''' <summary>
    ''' Searches GetFiguraTransportes by c_FiguraTransporte.
    ''' </summary>
    Public Shared Function GetFiguraTransporte(c_FiguraTransporte As String) As c_FiguraTransporte
        Dim lstFiguraTransporte As List(Of c_FiguraTransporte) = GetFiguraTransportes()

        Return lstFiguraTransporte.Find(Function(ft) ft.c_FiguraTransporte = c_FiguraTransporte)
    End Function
#End Region
#End Region

#Region "Ferroviario"
#Region "Parte transporte"
    ''' <summary>
    ''' Searches GetParteTransportes by c_ParteTransporte.
    ''' </summary>
    Public Shared Function GetParteTransporte(c_ParteTransporte As String) As c_ParteTransporte
        Dim lstParteTransporte As List(Of c_ParteTransporte) = GetParteTransportes()

        Return lstParteTransporte.Find(Function(pt) pt.c_ParteTransporte = c_ParteTransporte)
    End Function
#End Region

#Region "Tipo trafico"
    ''' <summary>
    ''' Searches GetTipoDeTraficos by c_TipoDeTrafico.
    ''' </summary>
    Public Shared Function GetTipoDeTrafico(c_TipoDeTrafico As String) As c_TipoDeTrafico
        Dim lstTipoDeTrafico As List(Of c_TipoDeTrafico) = GetTipoDeTraficos()

        Return lstTipoDeTrafico.Find(Function(tt) tt.c_TipoDeTrafico = c_TipoDeTrafico)
    End Function
#End Region

#End Region

#Region "EstadoCuenta"
#Region "Combustible"
#Region "Clave tipo combustible"
    ''' <summary>
    ''' Searches GetClavesTipoCombustible by c_ClaveTipoCombustible.
    ''' </summary>
    Public Shared Function GetClaveTipoCombustible(c_ClaveTipoCombustible As String) As c_ClaveTipoCombustible
        Dim lstClaves As List(Of c_ClaveTipoCombustible) = GetClavesTipoCombustible()

        Return lstClaves.Find(Function(c) c.c_ClaveTipoCombustible = c_ClaveTipoCombustible)
    End Function
#End Region

#End Region

#End Region

#Region "GeStion Consumo"
#Region "Actividad"
    ''' <summary>
    ''' Searches GetActividades by c_Actividad.
    ''' </summary>
    Public Shared Function GetActividad(c_Actividad As String) As c_Actividad
        Dim lstActividad As List(Of c_Actividad) = GetActividades()

        Return lstActividad.Find(Function(c) c.c_Actividad = c_Actividad)
    End Function
#End Region

#Region "SubActividad"
    ''' <summary>
    ''' Matches on the subactivity code alone. If two activities share that code, the first entry in
    ''' the list wins; use the two-argument overload to pin the activity.
    ''' </summary>
    Public Shared Function GetSubActividad(c_SubActividad As String) As c_SubActividad
        Dim lstSubActividad As List(Of c_SubActividad) = GetSubActividades()

        Return lstSubActividad.Find(Function(c) c.c_SubActividad = c_SubActividad)
    End Function
    ''' <summary>
    ''' Matches only when the subactivity belongs to the given activity. The same code under another
    ''' activity yields Nothing.
    ''' </summary>
    Public Shared Function GetSubActividad(c_SubActividad As String, c_Actividad As String) As c_SubActividad
        Dim lstSubActividad As List(Of c_SubActividad) = GetSubActividades()

        Return lstSubActividad.Find(Function(c) c.c_SubActividad = c_SubActividad And c.c_Actividad = c_Actividad)
    End Function
#End Region

#Region "Tarea"
    ''' <summary>
    ''' Matches on the task code alone, so a code repeated under several subactivities resolves to
    ''' the first entry in the list. The three-argument overload resolves it within one subactivity
    ''' and activity.
    ''' </summary>
    Public Shared Function GetTarea(c_Tarea As String) As c_Tarea
        Dim lstTarea As List(Of c_Tarea) = GetTareas()

        Return lstTarea.Find(Function(c) c.c_Tarea = c_Tarea)
    End Function

    ''' <summary>
    ''' All three codes must match, so a task code is resolved within its own subactivity and
    ''' activity. A task that exists under a different pair yields Nothing.
    ''' </summary>
    Public Shared Function GetTarea(c_Tarea As String, c_SubActividad As String, c_Actividad As String) As c_Tarea
        Dim lstTarea As List(Of c_Tarea) = GetTareas()

        Return lstTarea.Find(Function(c) c.c_Tarea = c_Tarea And c.c_SubActividad = c_SubActividad And c.c_Actividad = c_Actividad)
    End Function
#End Region

#End Region

#Region "Otros Catalogos"
#Region "Mes"
    ''' <summary>
    ''' Searches GetMeses by c_Mes. The month code is compared as a string, so its formatting must
    ''' match the catalog's.
    ''' </summary>
    Public Shared Function GetMes(c_Mes As String) As c_Mes
        Dim lstMeses As List(Of c_Mes) = GetMeses()

        Return lstMeses.Find(Function(c) c.c_Mes = c_Mes)
    End Function
#End Region
#End Region

#Region "Gastos Consulados Embajadas Honorarios y servicios de organismos internacionales"

    ''' <summary>
    ''' The argument is compared with the c_ClavePedimento column of GetClavesPedimentoGCEH. The
    ''' list is used directly in the call, with no local variable.
    ''' </summary>
    Public Shared Function GetClavePedimentoGCEH(c_ClavePedimentoGCEH As String) As c_ClavePedimento_GCEH

        Return GetClavesPedimentoGCEH().Find(Function(cp) cp.c_ClavePedimento = c_ClavePedimentoGCEH)

    End Function

    ''' <summary>
    ''' Searches GetClavesPagoPedimento by c_ClavePagoPedimento, in the same style as the method
    ''' above.
    ''' </summary>
    Public Shared Function GetClavePagoPedimento(c_ClavePagoPedimento As String) As c_ClavePagoPedimento

        Return GetClavesPagoPedimento().Find(Function(p) p.c_ClavePagoPedimento = c_ClavePagoPedimento)

    End Function

#End Region

#End Region

End Class
