' Renders the notary-public complement of a Comprobante40 as one iTextSharp table for the PDF.
' GetPdfNotariosPublicos checks each part of the complement that is present: notary data,
' operation data, property descriptions, transferors and acquirers. For each one it builds a
' nested table whose column widths sum to 572 and appends it as one cell of a single-column outer
' table, always in that order. Labels switch between Spanish and English on Me.Lang, catalog codes
' get their descriptions from DBCatalogos lookups, and colors and the border mode come from the
' shared PDFLayout settings. Absent values become single-space cells so each grid row stays
' complete.
Imports System.Text
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports CALNOFEN.DescargaDesk.CFDI4_0

Partial Public Class PDF40

    ''' <summary>
    ''' Returns the outer table even when nothing is added. If c.Complemento.NotariosPublicos is
    ''' Nothing, the result is an empty 572-wide table, because every section below sits inside that
    ''' one check, which closes at the End If just before the Return.
    ''' </summary>
    Private Function GetPdfNotariosPublicos(ByVal c As Comprobante40) As PdfPTable
        ' A single layout flag decides the border mode for every cell in every section, both
        ' titles and data cells. This means the whole complement is drawn either fully boxed or
        ' fully borderless.
        Dim borders As Integer = If(PDFLayout.ComplementosEtiquetas.Bordes, ALLBORDERS, NOBORDERS)
        'Tabla general 
        Dim t1 As PdfPTable = NewPdfTable(572, New Single() {572}, 7, 0, False)

        'Inicio Notarios publicos
        If c.Complemento.NotariosPublicos IsNot Nothing Then
            'Seccion datos notario
            If c.Complemento.NotariosPublicos.DatosNotario IsNot Nothing Then
                ' The four column widths 100+100+100+272 add up to the 572 used for the outer
                ' table, so this nested grid fills the outer column exactly. The widest column is
                ' the last one, which holds the Adscripcion text.
                Dim t2 As PdfPTable = NewPdfTable(572, New Single() {100, 100, 100, 272}, 0, 0, False)
                With t2
                    ' The title passes .NumberOfColumns (4 here) in the last argument, where every
                    ' label and value cell passes 1. It also uses the ComplementosEtiquetasTitulos
                    ' colors instead of the ComplementosEtiquetas ones.
                    .AddCell(
                        TextCell(CStr(IIf(Me.Lang = LangSel.SPA, "NOTARIOS PÚBLICOS", "NOTARY")), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                    ' PdfPTable fills cells left to right and wraps after the last column. The
                    ' four labels therefore form one row, and the four value cells added next must
                    ' come in the same order: CURP, number, entity, Adscripcion.
                    .AddCell(TextCell("CURP", 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(CStr(IIf(Me.Lang = LangSel.SPA, "Núm. Notario", "Notary Number")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(CStr(IIf(Me.Lang = LangSel.SPA, "Entidad Federativa", "Federal Entity")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(CStr(IIf(Me.Lang = LangSel.SPA, "Adscripción", "Affiliation")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                    ' CURP is written as given. CStr2 with an empty fallback is used throughout
                    ' this method so that missing fields still produce a cell.
                    .AddCell(TextCell(CStr2(c.Complemento.NotariosPublicos.DatosNotario.CURP, ""), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    ' The notary number is shown only when CInt2 yields a value above zero. A zero
                    ' or negative result, including the 0 fallback, writes a single-space cell
                    ' instead, so the row still gets its second cell.
                    If CInt2(c.Complemento.NotariosPublicos.DatosNotario.NumNotaria, 0) > 0 Then
                        .AddCell(TextCell(CStr2(c.Complemento.NotariosPublicos.DatosNotario.NumNotaria, ""), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    Else
                        .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If
                    ' The entity code is looked up in the catalog. When the lookup returns Nothing
                    ' the description is empty, so a code X with no match prints as "X - " with
                    ' the dash kept.
                    Dim dbcatent As DBCatalogos.c_EntidadFederativa = DBCatalogos.GetEntidadFederativa(c.Complemento.NotariosPublicos.DatosNotario.EntidadFederativa)
                    Dim dbentidad As String = If(dbcatent IsNot Nothing, dbcatent.Descripcion, "")
                    .AddCell(TextCell(CStr2(c.Complemento.NotariosPublicos.DatosNotario.EntidadFederativa, "") + " - " + dbentidad, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(CStr2(c.Complemento.NotariosPublicos.DatosNotario.Adscripcion, ""), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End With
                ' The finished notary grid becomes the first cell of the outer table. Sections
                ' appear in the PDF in the order they are appended to t1.
                t1.AddCell(t2)
            End If
            'Seccion Datos contrato
            If c.Complemento.NotariosPublicos.DatosOperacion IsNot Nothing Then
                ' There are five columns: 114×4 + 116 = 572. The title, five labels and five
                ' values make three rows: title, headers, data.
                Dim d As PdfPTable = NewPdfTable(572, New Single() {114, 114, 114, 114, 116}, 7, 0, False)

                With d
                    .AddCell(TextCell(CStr(IIf(Me.Lang = LangSel.SPA, "DATOS OPERACIÓN", "OPERATION DATA")), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                    .AddCell(TextCell(CStr(IIf(Me.Lang = LangSel.SPA, "Núm. Instrumento Notarial", " No. Notarial Instrument")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(CStr(IIf(Me.Lang = LangSel.SPA, "Fecha Inst. Notarial", "Date of Notarial Instrument")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    ' Monto, Subtotal and IVA pass 2 in the second argument, where the text
                    ' columns pass 0. This is done for both the headers and the values, so each
                    ' amount column lines up with its own heading.
                    .AddCell(TextCell(CStr(IIf(Me.Lang = LangSel.SPA, "Monto Operación", "Operation Amount")), 2, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell("Subtotal", 2, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell("IVA", 2, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                    If CInt2(c.Complemento.NotariosPublicos.DatosOperacion.NumInstrumentoNotarial, 0) <> -1 Then
                        .AddCell(TextCell(CStr2(c.Complemento.NotariosPublicos.DatosOperacion.NumInstrumentoNotarial, ""), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    Else
                        .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If
                    ' New Date is the default DateTime value, so an unset instrument date gives a
                    ' blank cell instead of a printed default date. A set date is printed as
                    ' day/month/year with two-digit day and month.
                    If CDate2(c.Complemento.NotariosPublicos.DatosOperacion.FechaInstNotarial) <> New Date Then
                        .AddCell(TextCell(CStr2(c.Complemento.NotariosPublicos.DatosOperacion.FechaInstNotarial.ToString("dd/MM/yyyy"), ""), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    Else
                        .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If

                    If CDec2(c.Complemento.NotariosPublicos.DatosOperacion.MontoOperacion, 0D) <> -1 Then
                        ' Amounts are formatted with the class-level DecimalDigits and
                        ' CurrencySymbol settings. The same settings apply to Subtotal and IVA
                        ' below, so the three amount cells always use one format.
                        .AddCell(TextCell(Dec2Str(c.Complemento.NotariosPublicos.DatosOperacion.MontoOperacion, DecimalDigits, CurrencySymbol, False), 2, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    Else
                        .AddCell(TextCell(" ", 2, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If
                    If CDec2(c.Complemento.NotariosPublicos.DatosOperacion.Subtotal, 0D) <> -1 Then
                        .AddCell(TextCell(CStr2(Dec2Str(c.Complemento.NotariosPublicos.DatosOperacion.Subtotal, DecimalDigits, CurrencySymbol, False), ""), 2, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    Else
                        .AddCell(TextCell(" ", 2, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If
                    If CDec2(c.Complemento.NotariosPublicos.DatosOperacion.IVA, 0D) <> -1 Then
                        .AddCell(TextCell(CStr2(Dec2Str(c.Complemento.NotariosPublicos.DatosOperacion.IVA, DecimalDigits, CurrencySymbol, False), ""), 2, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    Else
                        .AddCell(TextCell(" ", 2, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If
                End With
                ' The operation grid is appended after the notary grid. If DatosNotario is absent,
                ' this grid becomes the first cell instead.
                t1.AddCell(d)
            End If

        'Inicio Seccion descInmueble
        If c.Complemento.NotariosPublicos.DescInmuebles IsNot Nothing Then
            ' Unlike the transferor and acquirer sections, an empty property list writes nothing
            ' at all, with no title and no placeholder row.
            If c.Complemento.NotariosPublicos.DescInmuebles.DescripcionDeInmuebles.Count > 0 Then
                ' There are two columns, 72 + 500 = 572. The narrow one holds the property type
                ' and the wide one holds the multi-line address.
                Dim d As PdfPTable = NewPdfTable(572, New Single() {72, 500}, 7, 0, False)

                With d
                    .AddCell(TextCell(CStr(IIf(Me.Lang = LangSel.SPA, "DESCRIPCIÓN INMUEBLE", "PROPERTY DESC.")), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                    .AddCell(TextCell(CStr(IIf(Me.Lang = LangSel.SPA, "Tipo Inmueble", "Type of Property")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(CStr(IIf(Me.Lang = LangSel.SPA, "Dirección", "Address")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                    ' Each property adds exactly two cells, type and address, so each property
                    ' fills one row of the two-column grid.
                    For Each ln As DescInmueble In c.Complemento.NotariosPublicos.DescInmuebles.DescripcionDeInmuebles
                        Dim dbcat As DBCatalogos.c_TipoInmueble = DBCatalogos.GetTipoInmueble(ln.TipoInmueble)
                        Dim dbtxt As String = If(dbcat IsNot Nothing, dbcat.Descripcion, "")
                        ' The property type code is joined to its catalog description. A code with
                        ' no catalog match still prints with a trailing " - ".
                        .AddCell(TextCell(ln.TipoInmueble + " - " + dbtxt, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        ' The address is built as one multi-line string in a single cell. Calle
                        ' goes first with no leading break, and each optional field starts with
                        ' AppendLine only when present, so missing fields leave no blank lines.
                        Dim str As New StringBuilder
                        With str
                            .Append(IIf(Me.Lang = LangSel.SPA, "Calle", "Street")).Append(" - ").Append(ln.Calle)
                            If CStr2(ln.NoExterior, "") <> "" Then .AppendLine.Append("No. Exterior").Append(" - ").Append(CStr2(ln.NoExterior, ""))
                            If CStr2(ln.NoInterior, "") <> "" Then .AppendLine.Append("No. Interior").Append(" - ").Append(CStr2(ln.NoInterior, ""))
                            If CStr2(ln.Colonia, "") <> "" Then .AppendLine.Append(IIf(Me.Lang = LangSel.SPA, "Colonia", "Colony")).Append(" - ").Append(CStr2(ln.Colonia, ""))
                            If CStr2(ln.Localidad, "") <> "" Then .AppendLine.Append(IIf(Me.Lang = LangSel.SPA, "Localidad", "Location")).Append(" - ").Append(CStr2(ln.Localidad, ""))
                            If CStr2(ln.Referencia, "") <> "" Then .AppendLine.Append(IIf(Me.Lang = LangSel.SPA, "Referencia", "Reference")).Append(" - ").Append(CStr2(ln.Referencia, ""))
                            ' Municipio, Estado, País and Código Postal are always written, even
                            ' when empty. A property with only a street therefore still shows five
                            ' lines: the street line plus these four.
                            .AppendLine.Append(IIf(Me.Lang = LangSel.SPA, "Municipio", "City")).Append(" - ").Append(CStr2(ln.Municipio, ""))
                            ' The state code goes through the same entity catalog as the notary's
                            ' entity. Its line always carries the " - description" suffix, which
                            ' is empty when the lookup fails.
                            Dim dbcatestado As DBCatalogos.c_EntidadFederativa = DBCatalogos.GetEntidadFederativa(ln.Estado)
                            Dim dbestado As String = If(dbcatestado IsNot Nothing, dbcatestado.Descripcion, "")
                            .AppendLine.Append(IIf(Me.Lang = LangSel.SPA, "Estado", "State")).Append(" - ").Append(CStr2(ln.Estado, "") + " - " + dbestado)
                            ' The country code is looked up too, but the description and its
                            ' separating dash are appended only when a catalog entry is found.
                            ' Otherwise just the code follows "País - ".
                            Dim dbcatpais As DBCatalogos.c_Pais = DBCatalogos.GetPais(CStr2(ln.Pais, ""))
                            If dbcatpais IsNot Nothing Then
                                .AppendLine.Append(IIf(Me.Lang = LangSel.SPA, "País", "Country")).Append(" - ").Append(CStr2(ln.Pais, "")).Append(" - ").Append(dbcatpais.Descripcion)
                            Else
                                .AppendLine.Append(IIf(Me.Lang = LangSel.SPA, "País", "Country")).Append(" - ").Append(CStr2(ln.Pais, ""))
                            End If

                            .AppendLine.Append(IIf(Me.Lang = LangSel.SPA, "Código Postal", "ZIP Code")).Append(" - ").Append(CStr2(ln.CodigoPostal, ""))
                        End With
                        ' The whole address string goes into the second cell of the property's
                        ' row.
                        .AddCell(TextCell(str.ToString, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    Next
                End With
                t1.AddCell(d)
            End If
        End If

        'Inicio Seccion DatosEnajenante
        If c.Complemento.NotariosPublicos.DatosEnajenante IsNot Nothing Then
            ' There are three columns, 190 + 192 + 190 = 572. After the title, the three labels
            ' form one row, and the three cells below (co-ownership flag, list of transferors,
            ' single transferor) form the data row.
            Dim d As PdfPTable = NewPdfTable(572, New Single() {190, 192, 190}, 7, 0, False)

            With d
                .AddCell(TextCell(CStr(IIf(Me.Lang = LangSel.SPA, "DATOS ENAJENANTE(S)", "TRANSFEROR(S) DATA")), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                .AddCell(TextCell(CStr(IIf(Me.Lang = LangSel.SPA, "Copropiedad", "Co-ownership")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(CStr(IIf(Me.Lang = LangSel.SPA, "Datos Enajenantes", "Data Transferors")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(CStr(IIf(Me.Lang = LangSel.SPA, "Datos Un Enajenante", "Data Transferor")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                ' The co-ownership value is printed as given, with no catalog lookup.
                .AddCell(TextCell(CStr2(c.Complemento.NotariosPublicos.DatosEnajenante.CoproSocConyugalE, ""), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                ' Both the Nothing case and the empty-list case write a single-space cell. This
                ' keeps the data row at three cells whichever of the two groups is filled.
                If c.Complemento.NotariosPublicos.DatosEnajenante.DatosEnajenantesCopSC IsNot Nothing Then
                    If c.Complemento.NotariosPublicos.DatosEnajenante.DatosEnajenantesCopSC.ListaEnajenantes.Count > 0 Then
                        ' One StringBuilder gathers every co-owner into a single cell. Each entry
                        ' starts with a "Detalles:" line, has its fields indented by four spaces,
                        ' and ends with an AppendLine after the percentage, so the next entry
                        ' starts on a new line. The cell text therefore ends with a line break.
                        Dim str As New StringBuilder
                        For Each ln As DatosEnajenanteCopSC In c.Complemento.NotariosPublicos.DatosEnajenante.DatosEnajenantesCopSC.ListaEnajenantes
                            With str
                                .Append(IIf(Me.Lang = LangSel.SPA, "Detalles", "Details")).Append(":")
                                .AppendLine.Append("    ").Append(IIf(Me.Lang = LangSel.SPA, "Nombre", "Name")).Append(" - ").Append(CStr2(ln.Nombre, ""))
                                If CStr2(ln.ApellidoPaterno, "") <> "" Then .AppendLine.Append("    ").Append(IIf(Me.Lang = LangSel.SPA, "Apellido Paterno", "Last Name")).Append(" - ").Append(CStr2(ln.ApellidoPaterno, ""))
                                If CStr2(ln.ApellidoMaterno, "") <> "" Then .AppendLine.Append("    ").Append(IIf(Me.Lang = LangSel.SPA, "Apellido Materno", "Mother's Last Name")).Append(" - ").Append(CStr2(ln.ApellidoMaterno, ""))
                                ' RFC is always written, even when empty. The optional surname and
                                ' CURP lines are skipped when blank.
                                .AppendLine.Append("    RFC  - ").Append(CStr2(ln.RFC, ""))
                                If CStr2(ln.CURP, "") <> "" Then .AppendLine.Append("    CURP - ").Append(CStr2(ln.CURP, ""))
                                ' The percentage uses two decimal digits with an empty symbol
                                ' argument, followed by a literal "%". This formatting is fixed
                                ' here, whatever the DecimalDigits setting is.
                                .AppendLine().Append("    ").Append(IIf(Me.Lang = LangSel.SPA, "Porcentaje", "Percentage")).Append(" - ").Append(Dec2Str(ln.Porcentaje, 2, "", False)).Append("%").AppendLine()
                            End With
                        Next
                        ' The accumulated text for all co-owners goes into the middle cell of the
                        ' data row.
                        .AddCell(TextCell(str.ToString, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    Else
                        .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If
                Else
                    .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
                ' The single-transferor cell uses the same fields without the "Detalles:" header,
                ' the indentation or a percentage. Its text has no trailing line break.
                If c.Complemento.NotariosPublicos.DatosEnajenante.DatosUnEnajenante IsNot Nothing Then
                    Dim du As DatosUnEnajenante = c.Complemento.NotariosPublicos.DatosEnajenante.DatosUnEnajenante
                    Dim str As New StringBuilder()
                    With str
                        .Append(IIf(Me.Lang = LangSel.SPA, "Nombre", "Name")).Append(" - ").Append(CStr2(du.Nombre, ""))
                        If CStr2(du.ApellidoPaterno, "") <> "" Then .AppendLine.Append(IIf(Me.Lang = LangSel.SPA, "Apellido Paterno", "Last Name")).Append(" - ").Append(CStr2(du.ApellidoPaterno, ""))
                        If CStr2(du.ApellidoMaterno, "") <> "" Then .AppendLine.Append(IIf(Me.Lang = LangSel.SPA, "Apellido Materno", "Mother's Last Name")).Append(" - ").Append(CStr2(du.ApellidoMaterno, ""))
                        .AppendLine.Append("RFC - ").Append(CStr2(du.RFC, ""))
                        If CStr2(du.CURP, "") <> "" Then .AppendLine.Append("CURP - ").Append(CStr2(du.CURP, ""))
                    End With
                    .AddCell(TextCell(str.ToString, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                Else
                    ' This placeholder is the third cell of the data row. Leaving it out would
                    ' leave the row short.
                    .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
            End With
            ' The transferor grid follows the property grid. When sections before it are absent,
            ' it simply moves up.
            t1.AddCell(d)
        End If

        ' The acquirer section has the same three-column layout and placeholder rules as the
        ' transferor section, but reads DatosAdquiriente and its own list and single-acquirer
        ' types.
        If c.Complemento.NotariosPublicos.DatosAdquiriente IsNot Nothing Then
            Dim d As PdfPTable = NewPdfTable(572, New Single() {190, 192, 190}, 7, 0, False)

            With d
                .AddCell(TextCell(CStr(IIf(Me.Lang = LangSel.SPA, "DATOS ADQUIRIENTE(S)", "ACQUIRER(S) DATA")), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                .AddCell(TextCell(CStr(IIf(Me.Lang = LangSel.SPA, "Copropiedad", "Co-ownership")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(CStr(IIf(Me.Lang = LangSel.SPA, "Datos Adquirientes", "Acquirers Data ")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(CStr(IIf(Me.Lang = LangSel.SPA, "Datos Un Adquiriente", "Acquirer Data ")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(CStr2(c.Complemento.NotariosPublicos.DatosAdquiriente.CoproSocConyugalE, ""), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                If c.Complemento.NotariosPublicos.DatosAdquiriente.DatosAdquirientesCopSC IsNot Nothing Then
                    ' The acquirer list is read from DatosAdquirientesCopSC.DatosAdquirienteCopSC.
                    ' The transferor list is read from ListaEnajenantes instead.
                    If c.Complemento.NotariosPublicos.DatosAdquiriente.DatosAdquirientesCopSC.DatosAdquirienteCopSC.Count > 0 Then
                        Dim str As New StringBuilder
                        ' Each acquirer adds a "Detalles:" block like the transferor one: indented
                        ' fields, RFC always present, and a two-decimal percentage line ending in
                        ' a line break.
                        For Each ln As DatosAdquirienteCopSC In c.Complemento.NotariosPublicos.DatosAdquiriente.DatosAdquirientesCopSC.DatosAdquirienteCopSC
                            With str
                                .Append(IIf(Me.Lang = LangSel.SPA, "Detalles", "Details")).Append(":")
                                .AppendLine.Append("    ").Append(IIf(Me.Lang = LangSel.SPA, "Nombre", "Name")).Append(" - ").Append(CStr2(ln.Nombre, ""))
                                If CStr2(ln.ApellidoPaterno, "") <> "" Then .AppendLine.Append("    ").Append(IIf(Me.Lang = LangSel.SPA, "Apellido Paterno", "Last Name")).Append(" - ").Append(CStr2(ln.ApellidoPaterno, ""))
                                If CStr2(ln.ApellidoMaterno, "") <> "" Then .AppendLine.Append("    ").Append(IIf(Me.Lang = LangSel.SPA, "Apellido Materno", "Mother's Last Name")).Append(" - ").Append(CStr2(ln.ApellidoMaterno, ""))
                                .AppendLine.Append("    RFC - ").Append(CStr2(ln.RFC, ""))
                                If CStr2(ln.CURP, "") <> "" Then .AppendLine.Append("    CURP - ").Append(CStr2(ln.CURP, ""))
                                .AppendLine().Append("    ").Append(IIf(Me.Lang = LangSel.SPA, "Porcentaje", "Percentage")).Append(" - ").Append(Dec2Str(ln.Porcentaje, 2, "", False)).Append("%").AppendLine()
                            End With
                        Next
                        .AddCell(TextCell(str.ToString, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    Else
                        .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If
                Else
                    .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
                ' A single acquirer is written without indentation or a percentage. When it is
                ' absent, a space cell fills the third column.
                If c.Complemento.NotariosPublicos.DatosAdquiriente.DatosUnAdquiriente IsNot Nothing Then
                    Dim du As DatosUnAdquiriente = c.Complemento.NotariosPublicos.DatosAdquiriente.DatosUnAdquiriente
                    Dim str As New StringBuilder
                    With str
                        .Append(IIf(Me.Lang = LangSel.SPA, "Nombre", "Name")).Append(" - ").Append(CStr2(du.Nombre, ""))
                        If CStr2(du.ApellidoPaterno, "") <> "" Then .AppendLine.Append(IIf(Me.Lang = LangSel.SPA, "Apellido Paterno", "Last Name")).Append(" - ").Append(CStr2(du.ApellidoPaterno, ""))
                        If CStr2(du.ApellidoMaterno, "") <> "" Then .AppendLine.Append(IIf(Me.Lang = LangSel.SPA, "Apellido Materno", "Mother's Last Name")).Append(" - ").Append(CStr2(du.ApellidoMaterno, ""))
                        .AppendLine.Append("RFC - ").Append(CStr2(du.RFC, ""))
                        If CStr2(du.CURP, "") <> "" Then .AppendLine.Append("CURP - ").Append(CStr2(du.CURP, ""))
                    End With
                    .AddCell(TextCell(str.ToString, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                Else
                    .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
            End With
            ' The acquirer grid is the last section appended, so it always appears at the bottom
            ' of the outer table when present.
            t1.AddCell(d)
        End If
        End If
        ' The caller receives the outer table with zero to five section cells, depending on which
        ' parts of the complement are present.
        Return t1
    End Function
End Class
