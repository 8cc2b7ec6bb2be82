' Renders the notary-public complement of a Comprobante33 as a PDF table for the PDF33 class.
' GetPdfNotariosPublicos reads c.Complemento.NotariosPublicos and builds up to five optional
' sub-tables in a fixed order: notary, operation, property descriptions, transferors and
' acquirers. Each sub-table becomes one cell of a single-column, 572-point master table, so the
' sections stack vertically and an absent section leaves no gap. Labels switch between Spanish and
' English on the shared Lang setting, catalog codes are expanded through DBCatalogos lookups, and
' every cell's colors and borders come from the shared PDFLayout settings.
Imports System.Text
Imports Chilkat
Imports iTextSharp
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports Utilidades
Imports CALNOFEN.DescargaDesk.CFDI3_3

Partial Public Class PDF33

#Region "Comprobante"
    ''' <summary>
    ''' Builds the master table section by section and returns it even when nothing was added, so a
    ''' comprobante whose NotariosPublicos is Nothing yields an empty table rather than Nothing.
    ''' Only NotariosPublicos and its parts are checked for Nothing; c and c.Complemento must
    ''' already exist. Each section is guarded on its own, so a missing DatosOperacion, for example,
    ''' still lets the notary, property, transferor and acquirer sections render.
    ''' </summary>
    Private Function GetPdfNotariosPublicos(ByVal c As Comprobante33) As PdfPTable
        ' One border choice, taken from ComplementosEtiquetas.Bordes, is applied to every cell in
        ' every section, including the title cells, whose colors come from
        ' ComplementosEtiquetasTitulos instead.
        Dim bordes As Int32 = If(PDFLayout.ComplementosEtiquetas.Bordes, ALLBORDERS, NOBORDERS)
        ' The master table has a single 572-point column, and each sub-table is added to it as one
        ' cell. The sub-tables below all use a total width of 572 as well, so their column widths
        ' must still sum to 572 if any of them is changed.
        Dim tblmaster As PdfPTable = NewPdfTable(572.0F, {572.0F}, 7, 0, False)
        Dim t As PdfPTable = Nothing
        If c.Complemento.NotariosPublicos IsNot Nothing Then
            If c.Complemento.NotariosPublicos.DatosNotario IsNot Nothing Then
                ' Four columns of 100, 100, 100 and 272 points, summing to 572. The title row,
                ' four header cells and four value cells fill exactly one title row plus two full
                ' rows.
                t = NewPdfTable(572.0F, {100.0F, 100.0F, 100.0F, 272.0F}, 0, 0, False)
                With t
                    ' The title cell passes .NumberOfColumns as its last argument, where every
                    ' other cell passes 1, and takes its colors from the Titulos layout rather
                    ' than the plain label layout.
                    .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA, "NOTARIOS PúBLICOS", "NOTARY")), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2.0F, 0, 2, 2, .NumberOfColumns))
                    ' Header cells pass 1 as the fourth TextCell argument and use ColorNegrita,
                    ' while the value cells below pass 0 and use ColorNormal; that pairing is the
                    ' only styling difference between label and value cells here.
                    .AddCell(TextCell("CURP", 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0, 2, 2, 1))
                    .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA, "Núm. Notario", "Notary Number")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0, 2, 2, 1))
                    .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA, "Entidad Federativa", "Federal Entity")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0, 2, 2, 1))
                    .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA, "Adscripción", "Affiliation")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0, 2, 2, 1))

                    ' The value cells must be added in the same order as the four header cells
                    ' above, because a PdfPTable fills its cells left to right into the current
                    ' row.
                    .AddCell(TextCell(CStr2(c.Complemento.NotariosPublicos.DatosNotario.CURP, ""), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0, 2, 2, 1))
                    ' With 0 passed as the fallback to CInt2, any NumNotaria that yields 0 or less
                    ' prints as a single-space cell instead of its value; for example "15" prints
                    ' 15, while "0" prints blank.
                    If CInt2(c.Complemento.NotariosPublicos.DatosNotario.NumNotaria, 0) > 0 Then
                        .AddCell(TextCell(CStr2(c.Complemento.NotariosPublicos.DatosNotario.NumNotaria, ""), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0, 2, 2, 1))
                    Else
                        ' The placeholder cell keeps the count at four value cells, so the row
                        ' stays complete and the Entidad Federativa and Adscripción values stay
                        ' under their own headers; iTextSharp does not render an incomplete final
                        ' row.
                        .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0, 2, 2, 1))
                    End If
                    ' The entity code is looked up in the catalog only to add a readable
                    ' description; the code itself is always printed.
                    Dim dbCF As DBCatalogos.c_EntidadFederativa = DBCatalogos.GetEntidadFederativa(c.Complemento.NotariosPublicos.DatosNotario.EntidadFederativa)

                    Dim CFdescripcion As String
                    ' When the lookup returns Nothing the description is empty, so a code such as
                    ' "XX" still prints as "XX - " with a trailing separator and no text after it.
                    If dbCF IsNot Nothing Then
                        CFdescripcion = dbCF.Descripcion
                    Else
                        CFdescripcion = ""
                    End If

                    .AddCell(TextCell(CStr2(c.Complemento.NotariosPublicos.DatosNotario.EntidadFederativa, "") + " - " + CFdescripcion, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0, 2, 2, 1))
                    .AddCell(TextCell(CStr2(c.Complemento.NotariosPublicos.DatosNotario.Adscripcion, ""), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0, 2, 2, 1))

                End With
                ' Added to the master table only after all of its cells are in place, making the
                ' notary block the first section whenever it is present.
                tblmaster.AddCell(t)
            End If
        End If
        Dim T2 As PdfPTable = Nothing
        If c.Complemento.NotariosPublicos IsNot Nothing Then
            If c.Complemento.NotariosPublicos.DatosOperacion IsNot Nothing Then
                ' Five columns of 114, 114, 114, 114 and 116 points, summing to 572, matching the
                ' five header cells and five value cells that follow.
                T2 = NewPdfTable(572.0F, {114.0F, 114.0F, 114.0F, 114.0F, 116.0F}, 7, 0, False)
                With T2
                    .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA, "DATOS OPERACIÓN", "OPERATION DATA")), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2.0F, 0, 2, 2, .NumberOfColumns))
                    .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA, "Núm. Instrumento Notarial", " No. Notarial Instrument")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0, 2, 2, 1))
                    .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA, "Fecha Inst. Notarial", "Date of Notarial Instrument")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0, 2, 2, 1))
                    ' The three money headers pass 2 as the second TextCell argument, where the
                    ' text headers pass 0, and their value cells below do the same, so each money
                    ' column keeps one setting for label and value.
                    .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA, "Monto Operación", "Operation Amount")), 2, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0, 2, 2, 1))
                    .AddCell(TextCell("Subtotal", 2, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0, 2, 2, 1))
                    .AddCell(TextCell("IVA", 2, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0, 2, 2, 1))


                    ' Only an exact -1 from CInt2 gives a blank cell here, unlike the notary
                    ' number above, which blanks anything at 0 or less; a NumInstrumentoNotarial
                    ' of 0 therefore prints as 0.
                    If CInt2(c.Complemento.NotariosPublicos.DatosOperacion.NumInstrumentoNotarial, 0) <> -1 Then
                        .AddCell(TextCell(CStr2(c.Complemento.NotariosPublicos.DatosOperacion.NumInstrumentoNotarial, ""), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0, 2, 2, 1))
                    Else
                        .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0, 2, 2, 1))
                    End If
                    ' In Visual Basic, comparing a Date to Nothing compares it with the default
                    ' Date value, so the date is printed only when CDate2 returns something other
                    ' than that default; otherwise a blank cell holds its place.
                    If CDate2(c.Complemento.NotariosPublicos.DatosOperacion.FechaInstNotarial) <> Nothing Then
                        .AddCell(TextCell(CStr2(c.Complemento.NotariosPublicos.DatosOperacion.FechaInstNotarial, ""), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0, 2, 2, 1))
                    Else
                        .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0, 2, 2, 1))
                    End If

                    ' The money fields are tested against -1 after CDec2 with a fallback of 0D, so
                    ' only a result of exactly -1 leaves the cell blank; otherwise the value is
                    ' formatted by Dec2Str with the class-wide DecimalDigits and CurrencySymbol.
                    If CDec2(c.Complemento.NotariosPublicos.DatosOperacion.MontoOperacion, 0D) <> -1 Then
                        .AddCell(TextCell(CStr2(Dec2Str(c.Complemento.NotariosPublicos.DatosOperacion.MontoOperacion, DecimalDigits, CurrencySymbol, False), ""), 2, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0, 2, 2, 1))
                    Else
                        .AddCell(TextCell(" ", 2, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0, 2, 2, 1))
                    End If
                    ' Subtotal follows the same -1 test and formatting as MontoOperacion, keeping
                    ' all three money columns consistent.
                    If CDec2(c.Complemento.NotariosPublicos.DatosOperacion.Subtotal, 0D) <> -1 Then
                        .AddCell(TextCell(CStr2(Dec2Str(c.Complemento.NotariosPublicos.DatosOperacion.Subtotal, DecimalDigits, CurrencySymbol, False), ""), 2, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0, 2, 2, 1))
                    Else
                        .AddCell(TextCell(" ", 2, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0, 2, 2, 1))
                    End If
                    ' IVA is the fifth and last value cell, which completes the row so the table
                    ' renders in full.
                    If CDec2(c.Complemento.NotariosPublicos.DatosOperacion.IVA, 0D) <> -1 Then
                        .AddCell(TextCell(CStr2(Dec2Str(c.Complemento.NotariosPublicos.DatosOperacion.IVA, DecimalDigits, CurrencySymbol, False), ""), 2, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0, 2, 2, 1))
                    Else
                        .AddCell(TextCell(" ", 2, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0, 2, 2, 1))
                    End If
                End With
                ' The operation block is the second section in the master table, after the notary
                ' block if that one exists.
                tblmaster.AddCell(T2)
            End If
        End If
        Dim T3 As PdfPTable = Nothing
        ' AndAlso stops evaluation when NotariosPublicos is Nothing, so DescInmuebles is never
        ' read on a missing complement.
        If c.Complemento.NotariosPublicos IsNot Nothing AndAlso c.Complemento.NotariosPublicos.DescInmuebles IsNot Nothing Then
            ' DescripcionDeInmuebles is not itself checked for Nothing, so it must exist whenever
            ' DescInmuebles does; an empty list skips the whole section, title included.
            If c.Complemento.NotariosPublicos.DescInmuebles.DescripcionDeInmuebles.Count > 0 Then
                ' Two columns of 72 and 500 points: a narrow property-type column and a wide
                ' address column, since the address cell holds several lines.
                T3 = NewPdfTable(572.0F, {72.0F, 500.0F}, 7, 0, False)
                With T3
                    .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA, "DESCRIPCIÓN INMUEBLE", "PROPERTY DESC.")), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2.0F, 0, 2, 2, .NumberOfColumns))
                    .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA, "Tipo Inmueble", "Type of Property")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0, 2, 2, 1))
                    .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA, "Dirección", "Address")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0, 2, 2, 1))
                    ' Each property adds exactly two cells, type and address, so every property
                    ' fills one whole row of the two-column table beneath the headers.
                    For Each d As DescInmueble In c.Complemento.NotariosPublicos.DescInmuebles.DescripcionDeInmuebles
                        ' The type code is always printed, and the catalog description is appended
                        ' after " - " only when GetTipoInmueble returns a match; otherwise the
                        ' text ends in "code - ".
                        Dim DBTipoInmueble As DBCatalogos.c_TipoInmueble = DBCatalogos.GetTipoInmueble(d.TipoInmueble)
                        Dim Adescripcion As String
                        If DBTipoInmueble IsNot Nothing Then
                            Adescripcion = DBTipoInmueble.Descripcion
                        Else
                            Adescripcion = ""
                        End If

                        .AddCell(TextCell(d.TipoInmueble + " - " + Adescripcion, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0, 2, 2, 1))
                        ' A fresh StringBuilder per property keeps each address in its own cell;
                        ' reusing one across iterations would repeat earlier addresses in later
                        ' cells.
                        Dim str As StringBuilder = New StringBuilder()
                        With str
                            ' Calle is always the first line, with no emptiness check, and every
                            ' later line is prefixed by AppendLine so that the text never begins
                            ' or ends with a blank line.
                            .Append(IIf(Lang = LangSel.SPA, "Calle", "Street")).Append(" - ").Append(d.Calle)
                            ' The optional fields NoExterior, NoInterior, Colonia, Localidad and
                            ' Referencia appear only when CStr2 gives non-empty text. For example,
                            ' Calle "Centro" with NoExterior "10" and no NoInterior produces
                            ' "Calle - Centro", then "No. Exterior - 10", then the Municipio line.
                            If CStr2(d.NoExterior, "") <> "" Then
                                ' The exterior and interior number labels are the same in both
                                ' languages, so they bypass the Lang switch.
                                .AppendLine().Append("No. Exterior").Append(" - ").Append(CStr2(d.NoExterior, ""))
                            End If
                            If CStr2(d.NoInterior, "") <> "" Then
                                .AppendLine().Append("No. Interior").Append(" - ").Append(CStr2(d.NoInterior, ""))
                            End If
                            If CStr2(d.Colonia, "") <> "" Then
                                .AppendLine().Append(IIf(Lang = LangSel.SPA, "Colonia", "Colony")).Append(" - ").Append(CStr2(d.Colonia, ""))
                            End If
                            If CStr2(d.Localidad, "") <> "" Then
                                .AppendLine().Append(IIf(Lang = LangSel.SPA, "Localidad", "Location")).Append(" - ").Append(CStr2(d.Localidad, ""))
                            End If
                            If CStr2(d.Referencia, "") <> "" Then
                                .AppendLine().Append(IIf(Lang = LangSel.SPA, "Referencia", "Reference")).Append(" - ").Append(CStr2(d.Referencia, ""))
                            End If

                            ' Municipio, Estado, País and Código Postal are always written, even
                            ' when empty, so every address ends with these four lines in this
                            ' order.
                            .AppendLine().Append(IIf(Lang = LangSel.SPA, "Municipio", "City")).Append(" - ").Append(CStr2(d.Municipio, ""))
                            ' The state code goes through the same entity catalog as the notary's
                            ' Entidad Federativa, with the same empty-description fallback.
                            Dim DBEst As DBCatalogos.c_EntidadFederativa = DBCatalogos.GetEntidadFederativa(d.Estado)
                            Dim Estdescripcion As String
                            If DBEst IsNot Nothing Then
                                Estdescripcion = DBEst.Descripcion
                            Else
                                Estdescripcion = ""
                            End If
                            ' The state line always carries the " - " separator before the
                            ' description, so an unmatched code prints as "code - ".
                            .AppendLine().Append(IIf(Lang = LangSel.SPA, "Estado", "State")).Append(" - ").Append(CStr2(d.Estado, "") + " - " + Estdescripcion)

                            Dim ps As DBCatalogos.c_Pais = DBCatalogos.GetPais(CStr2(d.Pais, ""))
                            ' Unlike the state line, the country line drops the separator and
                            ' description entirely when GetPais returns Nothing, printing just the
                            ' code.
                            If ps IsNot Nothing Then
                                .AppendLine().Append(IIf(Lang = LangSel.SPA, "País", "Country")).Append(" - ").Append(CStr2(d.Pais, "")).Append(" - ").Append(ps.Descripcion)
                            Else
                                .AppendLine().Append(IIf(Lang = LangSel.SPA, "País", "Country")).Append(" - ").Append(CStr2(d.Pais, ""))
                            End If

                            .AppendLine().Append(IIf(Lang = LangSel.SPA, "Código Postal", "ZIP Code")).Append(" - ").Append(CStr2(d.CodigoPostal, ""))
                        End With

                        ' The address cell is the second cell of the property's row, completing it
                        ' before the next property starts a new row.
                        .AddCell(TextCell(str.ToString, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0, 2, 2, 1))
                    Next
                End With
                ' Property descriptions form the third section in the master table.
                tblmaster.AddCell(T3)
            End If
        End If

        Dim T4 As PdfPTable = Nothing
        If c.Complemento.NotariosPublicos IsNot Nothing AndAlso c.Complemento.NotariosPublicos.DatosEnajenante IsNot Nothing Then
            ' Three columns of 190, 192 and 190 points, summing to 572: co-ownership flag, the
            ' co-owner list, and a single transferor.
            T4 = NewPdfTable(572.0F, {190.0F, 192.0F, 190.0F}, 7, 0, False)
            With T4
                .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA, "DATOS ENAJENANTE(S)", "TRANSFEROR(S) DATA")), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2.0F, 0, 2, 2, .NumberOfColumns))
                .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA, "Copropiedad", "Co-ownership")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0, 2, 2, 1))
                .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA, "Datos Enajenantes", "Data Transferors")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0, 2, 2, 1))
                .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA, "Datos Un Enajenante", "Data Transferor")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0, 2, 2, 1))
                ' The co-ownership value is printed as given; this first value cell is added
                ' unconditionally so the two cells that follow land in the list and
                ' single-transferor columns.
                .AddCell(TextCell(CStr2(c.Complemento.NotariosPublicos.DatosEnajenante.CoproSocConyugalE, ""), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0, 2, 2, 1))
                ' Every path through this If adds exactly one cell: the formatted list, or a blank
                ' placeholder when the container is Nothing or its list is empty.
                If c.Complemento.NotariosPublicos.DatosEnajenante.DatosEnajenantesCopSC IsNot Nothing Then
                    If c.Complemento.NotariosPublicos.DatosEnajenante.DatosEnajenantesCopSC.ListaEnajenantes.Count > 0 Then

                        ' One StringBuilder collects all co-owners into a single cell, so a long
                        ' list grows that row's height rather than adding rows.
                        Dim str As StringBuilder = New StringBuilder()
                        For Each de As DatosEnajenanteCopSC In c.Complemento.NotariosPublicos.DatosEnajenante.DatosEnajenantesCopSC.ListaEnajenantes
                            With str
                                ' Each co-owner block opens with a "Detalles:" line, and its
                                ' fields are indented by four spaces to group them under it.
                                .Append(IIf(Lang = LangSel.SPA, "Detalles", "Details")).Append(":")
                                .AppendLine().Append("    ").Append(IIf(Lang = LangSel.SPA, "Nombre", "Name")).Append(" - ").Append(CStr2(de.Nombre, ""))
                                ' Both surnames and the CURP are optional and shown only when
                                ' non-empty, while Nombre, RFC and Porcentaje are always written.
                                If CStr2(de.ApellidoPaterno, "") <> "" Then
                                    .AppendLine().Append("    ").Append(IIf(Lang = LangSel.SPA, "Apellido Paterno", "Last Name")).Append(" - ").Append(CStr2(de.ApellidoPaterno, ""))
                                End If
                                If CStr2(de.ApellidoMaterno, "") <> "" Then
                                    .AppendLine().Append("    ").Append(IIf(Lang = LangSel.SPA, "Apellido Materno", "Mother's Last Name")).Append(" - ").Append(CStr2(de.ApellidoMaterno, ""))
                                End If
                                .AppendLine().Append("    RFC  - ").Append(CStr2(de.RFC, ""))
                                If CStr2(de.CURP, "") <> "" Then
                                    .AppendLine().Append("    CURP - ").Append(CStr2(de.CURP, ""))
                                End If
                                ' Porcentaje is formatted by Dec2Str with two decimal digits and
                                ' an empty currency symbol, then a literal "%" is added. The
                                ' trailing AppendLine ends each block so the next "Detalles:"
                                ' starts on a new line; the finished text therefore ends with a
                                ' line break.
                                .AppendLine().Append("    ").Append(IIf(Lang = LangSel.SPA, "Porcentaje", "Percentage")).Append(" - ").Append(Dec2Str(de.Porcentaje, 2, "", False)).Append("%").AppendLine()
                            End With
                        Next

                        ' The cell is added after the loop, so every co-owner in ListaEnajenantes
                        ' appears in the same cell in list order.
                        .AddCell(TextCell(str.ToString, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0, 2, 2, 1))
                    Else
                        .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0, 2, 2, 1))
                    End If
                Else
                    .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0, 2, 2, 1))
                End If
                ' The single-transferor cell is the third and last value cell, and a blank
                ' placeholder keeps the row complete when DatosUnEnajenante is Nothing.
                If c.Complemento.NotariosPublicos.DatosEnajenante.DatosUnEnajenante IsNot Nothing Then
                    Dim d As DatosUnEnajenante = c.Complemento.NotariosPublicos.DatosEnajenante.DatosUnEnajenante
                    Dim str As StringBuilder = New StringBuilder()
                    With str
                        ' The single transferor uses the same field rules as a co-owner, without
                        ' the "Detalles:" heading, the indentation or a percentage.
                        .Append(IIf(Lang = LangSel.SPA, "Nombre", "Name")).Append(" - ").Append(CStr2(d.Nombre, ""))
                        If CStr2(d.ApellidoPaterno, "") <> "" Then
                            .AppendLine().Append(IIf(Lang = LangSel.SPA, "Apellido Paterno", "Last Name")).Append(" - ").Append(CStr2(d.ApellidoPaterno, ""))
                        End If
                        If CStr2(d.ApellidoMaterno, "") <> "" Then
                            .AppendLine().Append(IIf(Lang = LangSel.SPA, "Apellido Materno", "Mother's Last Name")).Append(" - ").Append(CStr2(d.ApellidoMaterno, ""))
                        End If
                        .AppendLine().Append("RFC - ").Append(CStr2(d.RFC, ""))
                        If CStr2(d.CURP, "") <> "" Then
                            .AppendLine().Append("CURP - ").Append(CStr2(d.CURP, ""))
                        End If
                    End With
                    .AddCell(TextCell(str.ToString, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0, 2, 2, 1))
                Else
                    .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0, 2, 2, 1))
                End If

            End With
            ' Transferors form the fourth section in the master table.
            tblmaster.AddCell(T4)
        End If

        Dim T5 As PdfPTable = Nothing
        ' The acquirer section mirrors the transferor section in columns, cell order and
        ' placeholder rules, reading from DatosAdquiriente instead.
        If c.Complemento.NotariosPublicos IsNot Nothing AndAlso c.Complemento.NotariosPublicos.DatosAdquiriente IsNot Nothing Then
            T5 = NewPdfTable(572.0F, {190.0F, 192.0F, 190.0F}, 7, 0, False)
            With T5
                .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA, "DATOS ADQUIRIENTE(S)", "ACQUIRER(S) DATA")), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2.0F, 0, 2, 2, .NumberOfColumns))
                .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA, "Copropiedad", "Co-ownership")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0, 2, 2, 1))
                .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA, "Datos Adquirientes", "Acquirers Data ")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0, 2, 2, 1))
                .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA, "Datos Un Adquiriente", "Acquirer Data ")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0, 2, 2, 1))
                ' As with the transferors, this value cell is always added, so the list and
                ' single-acquirer cells keep their columns.
                .AddCell(TextCell(CStr2(c.Complemento.NotariosPublicos.DatosAdquiriente.CoproSocConyugalE, ""), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0, 2, 2, 1))
                If c.Complemento.NotariosPublicos.DatosAdquiriente.DatosAdquirientesCopSC IsNot Nothing Then
                    ' The acquirer list is the DatosAdquirienteCopSC property of
                    ' DatosAdquirientesCopSC; an empty list falls back to a blank cell.
                    If c.Complemento.NotariosPublicos.DatosAdquiriente.DatosAdquirientesCopSC.DatosAdquirienteCopSC.Count > 0 Then
                        Dim str As StringBuilder = New StringBuilder()
                        For Each de As DatosAdquirienteCopSC In c.Complemento.NotariosPublicos.DatosAdquiriente.DatosAdquirientesCopSC.DatosAdquirienteCopSC
                            With str
                                .Append(IIf(Lang = LangSel.SPA, "Detalles", "Details")).Append(":")
                                .AppendLine().Append("    ").Append(IIf(Lang = LangSel.SPA, "Nombre", "Name")).Append(" - ").Append(CStr2(de.Nombre, ""))
                                If CStr2(de.ApellidoPaterno, "") <> "" Then
                                    .AppendLine().Append("    ").Append(IIf(Lang = LangSel.SPA, "Apellido Paterno", "Last Name")).Append(" - ").Append(CStr2(de.ApellidoPaterno, ""))
                                End If
                                If CStr2(de.ApellidoMaterno, "") <> "" Then
                                    .AppendLine().Append("    ").Append(IIf(Lang = LangSel.SPA, "Apellido Materno", "Mother's Last Name")).Append(" - ").Append(CStr2(de.ApellidoMaterno, ""))
                                End If
                                .AppendLine().Append("    RFC - ").Append(CStr2(de.RFC, ""))
                                If CStr2(de.CURP, "") <> "" Then
                                    .AppendLine().Append("    CURP - ").Append(CStr2(de.CURP, ""))
                                End If
                                ' Each acquirer block ends with its percentage and a line break,
                                ' using the same two-digit format as the transferors.
                                .AppendLine().Append("    ").Append(IIf(Lang = LangSel.SPA, "Porcentaje", "Percentage")).Append(" - ").Append(Dec2Str(de.Porcentaje, 2, "", False)).Append("%").AppendLine()
                            End With
                        Next
                        .AddCell(TextCell(str.ToString, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0, 2, 2, 1))
                    Else
                        .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0, 2, 2, 1))
                    End If
                Else
                    .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0, 2, 2, 1))
                End If
                ' A missing DatosUnAdquiriente gives a blank third cell, so the row is still
                ' completed.
                If c.Complemento.NotariosPublicos.DatosAdquiriente.DatosUnAdquiriente IsNot Nothing Then
                    Dim d As DatosUnAdquiriente = c.Complemento.NotariosPublicos.DatosAdquiriente.DatosUnAdquiriente
                    Dim str As StringBuilder = New StringBuilder()
                    With str
                        .Append(IIf(Lang = LangSel.SPA, "Nombre", "Name")).Append(" - ").Append(CStr2(d.Nombre, ""))
                        If CStr2(d.ApellidoPaterno, "") <> "" Then
                            .AppendLine().Append(IIf(Lang = LangSel.SPA, "Apellido Paterno", "Last Name")).Append(" - ").Append(CStr2(d.ApellidoPaterno, ""))
                        End If
                        If CStr2(d.ApellidoMaterno, "") <> "" Then
                            .AppendLine().Append(IIf(Lang = LangSel.SPA, "Apellido Materno", "Mother's Last Name")).Append(" - ").Append(CStr2(d.ApellidoMaterno, ""))
                        End If
                        .AppendLine().Append("RFC - ").Append(CStr2(d.RFC, ""))
                        If CStr2(d.CURP, "") <> "" Then
                            .AppendLine().Append("CURP - ").Append(CStr2(d.CURP, ""))
                        End If
                    End With
                    .AddCell(TextCell(str.ToString, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0, 2, 2, 1))
                Else
                    .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0, 2, 2, 1))
                End If

            End With
            ' Acquirers form the fifth and final section in the master table.
            tblmaster.AddCell(T5)
        End If

        ' The caller receives the master table whether it holds five sections or none.
        Return tblmaster
    End Function


#End Region

End Class
