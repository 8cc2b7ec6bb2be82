' Renders three CFDI 3.3 complements (partial construction services, payment in kind and used
' vehicle) as iTextSharp tables, each method reading one complement from the given Comprobante33
' and returning a finished PdfPTable for the caller to place. All three follow one pattern: a
' border choice taken once from PDFLayout, a title cell spanning every column, then label cells in
' the ComplementosEtiquetas bold colour next to or above value cells in the normal colour. Labels
' are Spanish when Lang is LangSel.SPA and English for any other value. Optional fields are tested
' with CStr2 against an empty string and skipped as a whole label-plus-value pair, so rows stay
' filled. The used-vehicle method stacks two nested tables in a container, the second listing
' customs entries three cells at a time.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports CALNOFEN.Catalogos
Imports CALNOFEN.DescargaDesk.CFDI3_3
Imports ELBEVEL.Facturacion
Imports ELBEVEL.Facturacion.Defs
Imports ELBEVEL.Facturacion.ExternalDefs
Imports System.Runtime.InteropServices
Imports CALNOFEN.DescargaDesk.CFDI4_0

Partial Public Class PDF33

    ''' <summary>
    ''' Lays out a 572-wide table with a 100-wide permit column and a 472-wide property column. The
    ''' title spans both columns, the second row holds the two labels and the third row holds their
    ''' values, so labels sit above values here rather than beside them as in the other two methods.
    ''' It reads c.Complemento.parcialesconstruccion with no check of its own, so it expects to be
    ''' called only when that complement exists.
    ''' </summary>
    Private Function GetPdfParcialesConstruccion(c As CFDI3_3.Comprobante33) As PdfPTable

        ' One border choice serves every cell of this table, title included: ALLBORDERS when the
        ' label layout asks for borders, NOBORDERS otherwise.
        Dim bordes = If(PDFLayout.ComplementosEtiquetas.Bordes, ALLBORDERS, NOBORDERS)

        Dim headerTable = NewPdfTable(572, {100, 472}, 0, 0, False)

        With headerTable
            ' ColSpan takes the table's column count (2 here) and goes in the last TextCell
            ' argument, so the title covers the full width; every other cell passes 1.
            Dim ColSpan As Integer = .NumberOfColumns
            .AddCell(TextCell(If(Lang = LangSel.SPA, "SERVICIOS PARCIALES DE CONSTRUCCIÓN", "CONSTRUCTION PARTIALS SERVICES"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, ColSpan))
            ' These two labels fill the second row; with two columns, the next two cells added
            ' land beneath them in the same order, permit first and property second.
            .AddCell(TextCell(If(Lang = LangSel.SPA, "No. de Permiso o Autorización", "Permission or Authorization number"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            .AddCell(TextCell(If(Lang = LangSel.SPA, "Inmueble", "Property"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

            ' The permit number is written as given, without the CStr2 emptiness test the optional
            ' fields get, so it always takes the first value cell.
            .AddCell(TextCell(c.Complemento.parcialesconstruccion.NumPerLicoAut, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))


            ' Without a property a single-space cell takes the address column, so the value row
            ' stays complete.
            If c.Complemento.parcialesconstruccion.Inmueble IsNot Nothing Then
                ' The address is assembled part by part in a fixed order, street first and postal
                ' code last, skipping any part whose CStr2 value is empty and joining the others
                ' with ", ".
                Dim inmueble = New Text.StringBuilder
                With inmueble
                    ' The street is preceded by AppendLine instead of a separator, and that
                    ' leading line break is removed by the Trim when the cell is made. Example:
                    ' Calle "Hidalgo", NoExterior "12", CodigoPostal "01000", all else empty,
                    ' builds a line break then "Hidalgo, 12, 01000", which Trim turns into
                    ' "Hidalgo, 12, 01000".
                    If CStr2(c.Complemento.parcialesconstruccion.Inmueble.Calle, "") <> "" Then .AppendLine.Append(c.Complemento.parcialesconstruccion.Inmueble.Calle)
                    If CStr2(c.Complemento.parcialesconstruccion.Inmueble.NoExterior, "") <> "" Then .Append(", ").Append(CStr2(c.Complemento.parcialesconstruccion.Inmueble.NoExterior, ""))
                    If CStr2(c.Complemento.parcialesconstruccion.Inmueble.NoInterior, "") <> "" Then .Append(", ").Append(CStr2(c.Complemento.parcialesconstruccion.Inmueble.NoInterior, ""))
                    If CStr2(c.Complemento.parcialesconstruccion.Inmueble.Colonia, "") <> "" Then .Append(", ").Append(CStr2(c.Complemento.parcialesconstruccion.Inmueble.Colonia, ""))
                    If CStr2(c.Complemento.parcialesconstruccion.Inmueble.Localidad, "") <> "" Then .Append(", ").Append(CStr2(c.Complemento.parcialesconstruccion.Inmueble.Localidad, ""))
                    If CStr2(c.Complemento.parcialesconstruccion.Inmueble.Referencia, "") <> "" Then .Append(", ").Append(CStr2(c.Complemento.parcialesconstruccion.Inmueble.Referencia, ""))
                    If CStr2(c.Complemento.parcialesconstruccion.Inmueble.Municipio, "") <> "" Then .Append(", ").Append(CStr2(c.Complemento.parcialesconstruccion.Inmueble.Municipio, ""))
                    If CStr2(c.Complemento.parcialesconstruccion.Inmueble.Estado, "") <> "" Then
                        ' Estado is not printed as stored: it is passed to
                        ' DBCatalogos.GetEntidadFederativa and the Descripcion of the returned
                        ' catalogue entry goes into the address instead.
                        Dim estado = DBCatalogos.GetEntidadFederativa(c.Complemento.parcialesconstruccion.Inmueble.Estado).Descripcion
                        .Append(", ").Append(estado)
                    End If
                    If CStr2(c.Complemento.parcialesconstruccion.Inmueble.CodigoPostal, "") <> "" Then .Append(", ").Append(CStr2(c.Complemento.parcialesconstruccion.Inmueble.CodigoPostal, ""))


                End With
                ' Trim strips the line break placed ahead of the street, so the cell text starts
                ' with the first printed part.
                .AddCell(TextCell(inmueble.ToString.Trim, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

            Else
                .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If

        End With

        Return headerTable
    End Function

    ''' <summary>
    ''' Builds a two-column label/value table for the payment-in-kind complement: a spanning title,
    ''' then one row per non-empty field in a fixed order (PIC key, donation request folio, then the
    ''' art piece's name, technique, production year and dimensions). Each field adds its label and
    ''' value together, so every row holds exactly two cells, and with all fields empty the table
    ''' holds only the title. c.Complemento.PagoEnEspecie is read unchecked, so the complement must
    ''' be present.
    ''' </summary>
    Private Function GetPdfPagoEnEspecie(c As CFDI3_3.Comprobante33) As PdfPTable

        Dim bordes = If(PDFLayout.ComplementosEtiquetas.Bordes, ALLBORDERS, NOBORDERS)

        ' Same 572 width and 100/472 split as the construction table, so labels and values fall in
        ' matching columns across these complements.
        Dim headerTable = NewPdfTable(572, {100, 472}, 0, 0, False)
        With headerTable
            Dim ColSpan As Integer = .NumberOfColumns

            .AddCell(TextCell(If(Lang = LangSel.SPA, "PAGO EN ESPECIE", "PAYMENT IN KIND"),
                              1, 7, 1,
                              PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita,
                              PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, bordes, 1,
                              PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, ColSpan))
            ' An empty field skips both of its cells, never just one; a lone cell would push every
            ' later label into the value column and leave a partial last row.
            If CStr2(c.Complemento.PagoEnEspecie.CvePIC, "") <> "" Then
                .AddCell(TextCell(If(Lang = LangSel.SPA, "Cve PIC", "PIC Key"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(c.Complemento.PagoEnEspecie.CvePIC, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
            If CStr2(c.Complemento.PagoEnEspecie.FolioSolDon, "") <> "" Then
                .AddCell(TextCell(If(Lang = LangSel.SPA, "Folio de la Solicitud de Donación", "Folio of the Donation Request"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(c.Complemento.PagoEnEspecie.FolioSolDon, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
            If CStr2(c.Complemento.PagoEnEspecie.PzaArtNombre, "") <> "" Then
                .AddCell(TextCell(If(Lang = LangSel.SPA, "Nombre Pieza Arte", "Name Art Piece"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(c.Complemento.PagoEnEspecie.PzaArtNombre, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
            If CStr2(c.Complemento.PagoEnEspecie.PzaArtTecn, "") <> "" Then
                .AddCell(TextCell(If(Lang = LangSel.SPA, "Técnica Pieza Arte", "Art Piece Technique"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(c.Complemento.PagoEnEspecie.PzaArtTecn, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
            If CStr2(c.Complemento.PagoEnEspecie.PzaArtAProd, "") <> "" Then
                .AddCell(TextCell(If(Lang = LangSel.SPA, "Año Producción Pieza Arte", "Art Piece Production Year"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(c.Complemento.PagoEnEspecie.PzaArtAProd, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
            If CStr2(c.Complemento.PagoEnEspecie.PzaArtDim, "") <> "" Then
                .AddCell(TextCell(If(Lang = LangSel.SPA, "Dimensiones Pieza Arte", "Art Piece Dimensions"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(c.Complemento.PagoEnEspecie.PzaArtDim, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
        End With

        Return headerTable
    End Function
    ''' <summary>
    ''' Returns a container table holding two nested tables: the vehicle's label/value pairs and,
    ''' below them, the customs entries. The vehicle fields follow the same paired-row rule as the
    ''' payment-in-kind table, with acquisition amount, sale amount and value formatted as money and
    ''' the other fields printed as given. c.Complemento.VehiculoUsado is read without a check, so
    ''' the complement must be present.
    ''' </summary>
    Private Function GetPdfVehiculoUsado(c As CFDI3_3.Comprobante33) As PdfPTable
        Dim bordes = If(PDFLayout.ComplementosEtiquetas.Bordes, ALLBORDERS, NOBORDERS)

        ' The container gets Nothing for its column widths; it only stacks the two nested tables,
        ' each added as a single cell.
        Dim tableContainer = NewPdfTable(572, Nothing, 0, 0, False)
        With tableContainer
            ' Uses the 572 width and 100/472 split of the other two methods, so vehicle labels and
            ' values align with theirs.
            Dim vehiculoUsado = NewPdfTable(572, {100, 472}, 0, 0, False)
            With vehiculoUsado
                Dim ColSpan As Integer = .NumberOfColumns
                .AddCell(TextCell(If(Lang = LangSel.SPA, "VEHÍCULO USADO", "USED VEHICLE"),
                                  1, 7, 1,
                                  PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita,
                                  PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, bordes, 1,
                                  PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, ColSpan))
                ' Each optional field below uses one test: CStr2 of the raw value compared with an
                ' empty string, and only a non-empty result adds its label and value cells.
                If CStr2(c.Complemento.VehiculoUsado.montoAdquisicion, "") <> "" Then
                    .AddCell(TextCell(If(Lang = LangSel.SPA, "Monto Adquisición", "Acquisition Amount"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    ' Amounts are checked as raw values first and only then formatted through
                    ' Dec2Str with the class-level DecimalDigits and CurrencySymbol settings.
                    .AddCell(TextCell(Dec2Str(c.Complemento.VehiculoUsado.montoAdquisicion, DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
                If CStr2(c.Complemento.VehiculoUsado.montoEnajenacion, "") <> "" Then
                    .AddCell(TextCell(If(Lang = LangSel.SPA, "Monto Enajenación", "Alienation Mmount"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(Dec2Str(c.Complemento.VehiculoUsado.montoEnajenacion, DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
                If CStr2(c.Complemento.VehiculoUsado.claveVehicular, "") <> "" Then
                    .AddCell(TextCell(If(Lang = LangSel.SPA, "Clave Vehicular", "Vehicle Key"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(c.Complemento.VehiculoUsado.claveVehicular, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
                If CStr2(c.Complemento.VehiculoUsado.marca, "") <> "" Then
                    .AddCell(TextCell(If(Lang = LangSel.SPA, "Marca", "Brand"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(c.Complemento.VehiculoUsado.marca, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
                If CStr2(c.Complemento.VehiculoUsado.tipo, "") <> "" Then
                    .AddCell(TextCell(If(Lang = LangSel.SPA, "Tipo", "Type"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(c.Complemento.VehiculoUsado.tipo, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
                If CStr2(c.Complemento.VehiculoUsado.modelo, "") <> "" Then
                    .AddCell(TextCell(If(Lang = LangSel.SPA, "Modelo", "Model"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(c.Complemento.VehiculoUsado.modelo, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
                If CStr2(c.Complemento.VehiculoUsado.numeroMotor, "") <> "" Then
                    .AddCell(TextCell(If(Lang = LangSel.SPA, "Número Motor", "Motor Number"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(c.Complemento.VehiculoUsado.numeroMotor, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
                If CStr2(c.Complemento.VehiculoUsado.numeroSerie, "") <> "" Then
                    .AddCell(TextCell(If(Lang = LangSel.SPA, "Número Serie", "Serial No."), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(c.Complemento.VehiculoUsado.numeroSerie, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
                If CStr2(c.Complemento.VehiculoUsado.NIV, "") <> "" Then
                    .AddCell(TextCell(If(Lang = LangSel.SPA, "NIV", "NIV"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(c.Complemento.VehiculoUsado.NIV, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
                ' valor is formatted as money like the two amounts at the top; the fields between
                ' them are plain text.
                If CStr2(c.Complemento.VehiculoUsado.valor, "") <> "" Then
                    .AddCell(TextCell(If(Lang = LangSel.SPA, "Valor", "Value"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(Dec2Str(c.Complemento.VehiculoUsado.valor, DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
            End With
            ' Adding the nested table as one cell places the whole vehicle block in a single row
            ' of the container.
            .AddCell(vehiculoUsado)

            ' Three columns of 100, 100 and 372 for the number, date and customs office of each
            ' entry.
            Dim InfoAduanera = NewPdfTable(572, {100, 100, 372}, 7, 0, False)
            With InfoAduanera

                ' The customs title, headings and rows are written only when the list exists and
                ' has at least one entry; otherwise this table gets no cells but is still added to
                ' the container below.
                If c.Complemento.VehiculoUsado.InformacionAduanera IsNot Nothing Then
                    If c.Complemento.VehiculoUsado.InformacionAduanera.Count > 0 Then
                        Dim ColSpan As Integer = InfoAduanera.NumberOfColumns
                        .AddCell(TextCell(If(Lang = LangSel.SPA, "INFORMACIÓN ADUANERA", "CUSTOMS INFORMATION"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, ColSpan))
                        .AddCell(TextCell(If(Lang = LangSel.SPA, "Número", "Number"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(If(Lang = LangSel.SPA, "Fecha", "Date"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(If(Lang = LangSel.SPA, "Aduana", "Customs"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        ' Each entry adds exactly three cells, one per column, so every entry
                        ' fills one row. An empty field gets a single-space cell instead of being
                        ' skipped, which keeps later values under the right heading. Example:
                        ' numero "A1", empty fecha, aduana "B2" yields "A1", " ", "B2" across one
                        ' row.
                        For Each info As VehiculoUsadoInformacionAduanera In c.Complemento.VehiculoUsado.InformacionAduanera
                            If CStr2(info.numero, "") <> "" Then
                                .AddCell(TextCell(info.numero, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Else
                                .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                            ' The date is printed as stored text, with no date formatting applied.
                            If CStr2(info.fecha, "") <> "" Then
                                .AddCell(TextCell(info.fecha, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Else
                                .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                            If CStr2(info.aduana, "") <> "" Then
                                .AddCell(TextCell(info.aduana, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Else
                                .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                        Next
                    End If
                End If


            End With
            ' Added whether or not any customs entries were written, so the container always has
            ' this second cell after the vehicle block.
            .AddCell(InfoAduanera)
        End With
        Return tableContainer
    End Function
End Class
