' Lookups through the catalog files in xmlCatalogs\ next to the program (run with MONO_IOMAP=all).
Public Class CatalogosTests

    <Fact>
    Public Sub ByCode()
        ' DBCatalogos trims and ignores case; Catalogos40 compares the text as given.
        Assert.Equal("Dolar americano", DBCatalogos.GetMoneda(" usd ").Descripcion)
        Assert.Null(DBCatalogos.GetMoneda("ZZZ"))
        Assert.Equal("Dolar americano", CFDI4_0.Catalogos40.GetV4_c_Moneda("USD").Descripcion)
        Assert.Null(CFDI4_0.Catalogos40.GetV4_c_Moneda("usd"))
    End Sub

    <Fact>
    Public Sub ByTwoKeys()
        Assert.Equal("Guadalajara", DBCatalogos.GetMunicipio("039", "JAL").Descripcion)
        Assert.Equal("Monterrey", DBCatalogos.GetMunicipio("039", "nle").Descripcion)
        Assert.Null(DBCatalogos.GetMunicipio("039", "CMX"))
    End Sub

    <Fact>
    Public Sub WithVigenciaDates()
        ' GetClavesUnidad keeps only rows whose start date has passed.
        Assert.Equal("Pieza", DBCatalogos.GetClaveUnidad("H87").Nombre)
        Assert.Null(DBCatalogos.GetClaveUnidad("ZZ9"))
    End Sub

    <Fact>
    Public Sub ValidarImpuestoRango()
        Assert.True(DBCatalogos.ValidarImpuestoRango("002", "Tasa", 0.106667D, "Retencion"))
        Assert.False(DBCatalogos.ValidarImpuestoRango("002", "Tasa", 0.17D, "Retencion"))
        ' IVA transfers are fixed rows with no minimum, so no range holds them.
        Assert.False(DBCatalogos.ValidarImpuestoRango("002", "Tasa", 0.16D, "Traslado"))
        Assert.False(DBCatalogos.ValidarImpuestoRango("IVA", "Tasa", 0.1D, "Otro"))
    End Sub

    <Fact>
    Public Sub TasaOCuotaByTaxFactorAndDirection()
        Assert.Equal("Fijo", DBCatalogos.GetTasaOCuota("0.160000", "002", "Tasa", "Traslado").Rango_o_Fijo)
        Assert.Equal("Rango", DBCatalogos.GetTasaOCuota("0.160000", "IVA", "Tasa", "Retencion").Rango_o_Fijo)
        Assert.Null(DBCatalogos.GetTasaOCuota("0.160000", "003", "Tasa", "Traslado"))
    End Sub

    <Fact>
    Public Sub LookupOnTheCatalogsOwnCodeColumn()
        ' c_TipoOtroPago keys on c_OtroPago; the contributor type is matched by number against text codes.
        Assert.Equal("ISR ajustado por subsidio.", DBCatalogos.GetTipoOtroPago("007").Descripcion)
        Assert.Equal("Persona moral", DBCatalogos.GetOneRetencionTipoContribuyenteSujetoRetencion(3).Descripcion)
        Assert.Null(DBCatalogos.GetOneRetencionTipoContribuyenteSujetoRetencion(42))
    End Sub

End Class
