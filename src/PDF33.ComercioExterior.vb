Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Text
Imports System.Runtime.Caching

Partial Public Class PDF33

    ''' <summary>
    ''' Builds the foreign-trade section as one 572-point table. It holds the operation data, then
    ''' issuer and receiver side by side, then owners, recipients and goods when present. Labels
    ''' follow Lang, and codes are shown with their catalog description where one is found.
    ''' c.Complemento.ComercioExterior must be set, because it is read with no check.
    ''' </summary>
    Private Function GetPdfComercioExterior(ByVal c As CFDI3_3.Comprobante33) As PdfPTable

        Dim UseCurrencySymbol0 As Boolean = Me.UseCurrencySymbol
        ' The caller's symbol is kept here so it can be restored at the end.
        Dim CurrencySymbol0 As String = CurrencySymbol
        ' Every amount formatted with CurrencySymbol in this section gets "$", whatever symbol the
        ' rest of the invoice uses. The caller's symbol is put back just before the table is
        ' returned, so any new early Return has to restore it as well.
        Me.CurrencySymbol = "$"

        ' Counts the cells written to the header table after its title. It is used at the end to
        ' pad the last row.
        Dim RowNum As Integer = 0
        ' The outer table has one column, 572 points wide. Each section is added to it as one
        ' cell, in page order.
        Dim tb As PdfPTable = NewPdfTable(572, {572}, 0, 0, False)
        ' One border setting, taken from the layout, applies to every labelled cell in the
        ' section.
        Dim cellBorder As Integer = If(PDFLayout.ComplementosEtiquetas.Bordes, ALLBORDERS, NOBORDERS)

        'Datos Comercio Exterior
        'into Headertable
        Dim t As PdfPTable = NewPdfTable(572, {100, 186, 100, 186}, 7, 0, False)

        ' Four columns, 100/186/100/186, hold two label/value pairs per row. Cells fill left to
        ' right, so the order of the blocks below is the order on the page.
        With t

            ' The title passes .NumberOfColumns where other cells pass 1, so it fills a row alone
            ' and is not counted in RowNum.
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "COMERCIO EXTERIOR", "FOREIGN TRADE"), _
                            WITHHEADERSFORMAT, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, _
                             PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, cellBorder, 1, _
                              PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0.0, 2, 2, .NumberOfColumns))

            ' The lookup runs before the emptiness check. A code missing from the catalog leaves
            ' the description empty, so the value prints as the code followed by " - ".
            Dim ToComExt As DBCatalogos.c_TipoOperacion = DBCatalogos.GetTipoOperacion(c.Complemento.ComercioExterior.TipoOperacion)
            ' This If is the short-circuiting ternary form, so Descripcion is read only when the
            ' lookup returned an object. A miss yields "" and never a null dereference.
            Dim ToComExtD = If(ToComExt IsNot Nothing, ToComExt.Descripcion, "")
            ' An empty result from CStr2 means neither label nor value is written. The same test
            ' is used for every optional field in this method.
            If CStr2(c.Complemento.ComercioExterior.TipoOperacion, "") <> "" Then
                ' Labels pass 1 as the fourth argument with ColorNegrita, and values pass 0 with
                ' ColorNormal. This split repeats for every label/value pair in the header block,
                ' so restyling must touch both kinds of cell.
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo Operación", "Operation Type"), _
                                NOHEADERSFORMAT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, _
                                 PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, _
                                  PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                ' Example: a code "A1" whose catalog description is "Sample" prints "A1 - Sample".
                ' The same code with no catalog row prints "A1 - ", with the separator and nothing
                ' after it.
                .AddCell(TextCell(c.Complemento.ComercioExterior.TipoOperacion & " - " & ToComExtD, _
                                NOHEADERSFORMAT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, _
                                 PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, _
                                 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, _
                                 1))
                ' A label and a value make two cells, so RowNum grows by two. The padding at the
                ' end assumes every block adds exactly this amount.
                RowNum += 2
            End If
            ' Motivo Traslado is optional. When CStr2 returns an empty string, the label, the
            ' value and the RowNum increment are all skipped.
            If CStr2(c.Complemento.ComercioExterior.MotivoTraslado, "") <> "" Then
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Motivo Traslado", "Reason for Transfer"), _
                                NOHEADERSFORMAT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, _
                                 PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, _
                                  PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                ' Here the lookup runs only after the emptiness test has passed, so no catalog
                ' call is made for an empty MotivoTraslado.
                Dim motTraslado As String = ""
                ' The description stays empty when the catalog has no match, leaving the code
                ' followed by " - ".
                Dim MT As DBCatalogos.c_MotivoTraslado = DBCatalogos.GetMotivoTraslado(c.Complemento.ComercioExterior.MotivoTraslado)
                ' Descripcion is read only inside this Nothing test. Otherwise motTraslado keeps
                ' the "" it started with.
                If MT IsNot Nothing Then
                    motTraslado = MT.Descripcion
                End If
                ' Each block adds a label and then a value, and every block adds an even number of
                ' cells. Labels therefore land in columns one or three and values in columns two
                ' or four.
                .AddCell(TextCell(c.Complemento.ComercioExterior.MotivoTraslado & " - " & motTraslado, _
                                NOHEADERSFORMAT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, _
                                 PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, _
                                 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, _
                                  1))
                ' Worked state: with both Tipo Operación and Motivo Traslado written, RowNum is 4
                ' here and the first data row is full.
                RowNum += 2
            End If
            ' The same emptiness test guards the pedimento key, and its catalog lookup runs only
            ' inside this block.
            If CStr2(c.Complemento.ComercioExterior.ClaveDePedimento, "") <> "" Then
                ' Same rule as the other catalog fields: a miss leaves only the code and the
                ' separator.
                Dim cPedimento As DBCatalogos.c_ClavePedimento = DBCatalogos.GetClavePedimento(c.Complemento.ComercioExterior.ClaveDePedimento)
                ' The ternary reads Descripcion only when the lookup found a row. A miss leaves
                ' cPedimentoD as "", so the value prints as the key followed by " - ".
                Dim cPedimentoD = If(cPedimento IsNot Nothing, cPedimento.Descripcion, "")
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Clave de Pedimento", "Claim Key"), NOHEADERSFORMAT, _
                    7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, _
                    cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                .AddCell(TextCell(c.Complemento.ComercioExterior.ClaveDePedimento & " - " & cPedimentoD, NOHEADERSFORMAT, _
                    7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _
                    cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                ' RowNum stays even after every block that runs, because each block adds exactly
                ' two cells.
                RowNum += 2
            End If
            ' The certificate number is printed as stored. There is no catalog lookup or numeric
            ' formatting for it.
            If CStr2(c.Complemento.ComercioExterior.NumCertificadoOrigen, "") <> "" Then
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Núm. Certificado Origen", "Origin Certificate Number"), _
                    NOHEADERSFORMAT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, _
                    cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                .AddCell(TextCell(c.Complemento.ComercioExterior.NumCertificadoOrigen, NOHEADERSFORMAT, 7, 0, _
                    PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, _
                    1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                ' As with the other optional pairs, skipping this block leaves RowNum unchanged.
                RowNum += 2
            End If
            ' Certificado Origen is always written. Only the value "1" prints the "Funge" text.
            ' "0", any other value and an empty one all print the "0 - No funge" line. Each branch
            ' adds one pair and two to RowNum.
            If CStr2(c.Complemento.ComercioExterior.CertificadoOrigen, "") <> "" Then
                ' CStr2 is called again on the same property. The test above guarantees that
                ' certOrigen is not empty in this branch.
                Dim certOrigen As String = CStr2(c.Complemento.ComercioExterior.CertificadoOrigen, "")
                ' Select Case compares whole strings, so values such as "01" or " 1" do not match
                ' "1" and fall into Case Else.
                Select Case certOrigen
                    Case "0"
                        ' All four branches write the same label. Only the "1" branch prints a
                        ' different value text from the others.
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Certificado Origen", "Origin Certificate"), _
                        NOHEADERSFORMAT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, _
                        cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        ' The value text is a fixed Spanish sentence and does not follow Lang,
                        ' unlike the label just before it.
                        .AddCell(TextCell("0 - No funge como certificado de origen", NOHEADERSFORMAT, 7, 0, _
                            PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, _
                            1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        ' Each of the four branches adds two to RowNum, so the Certificado Origen
                        ' pair is counted whichever branch runs.
                        RowNum += 2
                    ' Only this branch prints the "Funge" sentence.
                    Case "1"
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Certificado Origen", "Origin Certificate"), _
                        NOHEADERSFORMAT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, _
                        cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        ' This is fixed Spanish text as well, whatever Lang is set to.
                        .AddCell(TextCell("1 - Funge como certificado de origen", NOHEADERSFORMAT, 7, 0, _
                            PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, _
                            1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        ' The same increment as in the other branches keeps the padding count
                        ' correct.
                        RowNum += 2
                    ' Case Else catches any non-empty value other than "0" and "1". It prints the
                    ' same line as "0".
                    Case Else
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Certificado Origen", "Origin Certificate"), _
                        NOHEADERSFORMAT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, _
                        cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        ' The cell shows the "0 - ..." sentence, not the stored value, so an
                        ' unexpected code does not appear on the page.
                        .AddCell(TextCell("0 - No funge como certificado de origen", NOHEADERSFORMAT, 7, 0, _
                            PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, _
                            1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        ' RowNum grows by two here as well.
                        RowNum += 2
                End Select
            Else
                ' This branch runs when CStr2 returns "" for CertificadoOrigen, and the pair is
                ' still written.
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Certificado Origen", "Origin Certificate"), _
                        NOHEADERSFORMAT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, _
                        cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                ' This is the same fixed Spanish sentence as the "0" branch.
                .AddCell(TextCell("0 - No funge como certificado de origen", NOHEADERSFORMAT, 7, 0, _
                        PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, _
                        1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                ' One of the four branches runs on every call, so RowNum is at least 2 by the time
                ' the padding is computed.
                RowNum += 2
            End If


            ' The reliable exporter number is optional and is printed as stored, without a lookup.
            If CStr2(c.Complemento.ComercioExterior.NumeroExportadorConfiable, "") <> "" Then
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Número Exportador Confiable", "Reliable Exporter Number"), _
                    NOHEADERSFORMAT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, _
                    cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                .AddCell(TextCell(c.Complemento.ComercioExterior.NumeroExportadorConfiable, NOHEADERSFORMAT, _
                    7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, _
                    PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                ' The count stays even after this optional pair as well.
                RowNum += 2
            End If

            ' Incoterm is optional, and its lookup happens only when a code is present.
            If CStr2(c.Complemento.ComercioExterior.Incoterm, "") <> "" Then
                Dim it As DBCatalogos.c_INCOTERM = DBCatalogos.GetIncoTerm(c.Complemento.ComercioExterior.Incoterm)
                ' itd is "" on a catalog miss, which makes the value cell read the code followed
                ' by " - ".
                Dim itd = If(it IsNot Nothing, it.Descripcion, "")
                ' The label reads the same in both languages.
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Incoterm", "Incoterm"), NOHEADERSFORMAT, _
                    7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, _
                    cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                ' The code comes first and the catalog description follows the separator, the same
                ' layout as the other catalog fields.
                .AddCell(TextCell(c.Complemento.ComercioExterior.Incoterm & " - " & itd, NOHEADERSFORMAT, _
                    7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _
                    cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                ' RowNum grows by two only when the Incoterm pair was written.
                RowNum += 2
            End If
            ' Subdivision is tested twice: first for emptiness here, then by exact value in the
            ' Select Case below.
            If CStr2(c.Complemento.ComercioExterior.Subdivision, "") <> "" Then
                '0 - No 1 - SI
                Dim subDiv As String = CStr2(c.Complemento.ComercioExterior.Subdivision, "")
                ' Only "0" and "1" produce a row. Any other non-empty value writes nothing and
                ' leaves RowNum unchanged, and the padding at the end depends on that count.
                Select Case subDiv
                    ' Label and value are written only after the value matches, so an unrecognised
                    ' code produces neither cell.
                    Case "0"
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Subdivisión", "Subdivision"), NOHEADERSFORMAT, _
                            7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, _
                            cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        ' The value is fixed Spanish text and is not switched on Lang.
                        .AddCell(TextCell("0 - No tiene Subdivisión", NOHEADERSFORMAT, 7, 0, _
                            PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _
                            cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        ' The increment sits inside the matching Case, so only a written pair is
                        ' counted.
                        RowNum += 2
                    Case "1"
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Subdivisión", "Subdivision"), NOHEADERSFORMAT, _
                            7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, _
                            cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        ' As with "0", the text is fixed and does not depend on Lang.
                        .AddCell(TextCell("1 - Si tiene Subdivisión", NOHEADERSFORMAT, 7, 0, _
                            PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _
                            cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        ' The count is incremented for "1" exactly as for "0".
                        RowNum += 2
                End Select
            End If

            ' -1 marks an absent rate. A present rate is printed with six decimals and no currency
            ' symbol.
            If c.Complemento.ComercioExterior.TipoCambioUSD <> -1 Then
                '\d{1,10}(\.\d{1,6})?
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo de Cambio USD", "Exhange Rate USD"), NOHEADERSFORMAT, _
                    7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, _
                    cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                ' Six decimals and an empty symbol are used, so the rate prints without "$" even
                ' though CurrencySymbol was set to "$" on entry.
                .AddCell(TextCell(Dec2Str(c.Complemento.ComercioExterior.TipoCambioUSD, 6, "", False), NOHEADERSFORMAT, _
                    7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _
                    cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                ' The exchange-rate pair counts two cells like any other pair.
                RowNum += 2
            End If
            ' -1 marks an absent total. The amount takes DecimalDigits and the "$" set on entry.
            If c.Complemento.ComercioExterior.TotalUSD <> -1 Then
                ' The label is "Total USD" in both languages.
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Total USD", "Total USD"), NOHEADERSFORMAT, _
                    7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, _
                    cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                ' DecimalDigits is not overridden, so the number of decimals follows the setting
                ' used elsewhere in the invoice. Only the symbol is forced.
                .AddCell(TextCell(Dec2Str(c.Complemento.ComercioExterior.TotalUSD, DecimalDigits, CurrencySymbol, False), NOHEADERSFORMAT, _
                    7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _
                    cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                ' The total pair counts two cells.
                RowNum += 2
            End If

            ' Comments are printed as stored, and long text wraps inside the 186-point value
            ' column beside the label.
            If CStr2(c.Complemento.ComercioExterior.Observaciones, "") <> "" Then
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Observaciones", "Comments"), NOHEADERSFORMAT, _
                    7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, _
                    cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                .AddCell(TextCell(c.Complemento.ComercioExterior.Observaciones, NOHEADERSFORMAT, _
                    7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _
                    cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                ' This is the last pair counted before the padding is computed.
                RowNum += 2
            End If

            ' RowNum counts the label and value cells written above, two per pair. Its remainder
            ' by the four columns decides how many blank cells follow, because iTextSharp does not
            ' draw a row that is only partly filled. The loop runs from 0 up to the remainder
            ' inclusive: RowNum 6 gives 6 Mod 4 = 2 and three single-space cells, and RowNum 8
            ' gives 0 and still one.
            Dim cellsInLastRow As Integer = RowNum Mod .NumberOfColumns
            ' Worked example: Tipo Operación, Clave de Pedimento, Certificado Origen, Tipo de
            ' Cambio USD and Total USD give RowNum 10. Then 10 Mod 4 = 2, and the loop adds three
            ' padding cells.
            For xx As Integer = 0 To cellsInLastRow
                ' Space(1) is a one-character string, not an empty one. The padding cells take the
                ' same colors and border as the value cells.
                .AddCell(TextCell(Space(1), NOHEADERSFORMAT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _
                    cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))

            Next
        End With
        ' The header table goes into the outer table as a single cell.
        tb.AddCell(t)


        ' Three columns: issuer block, a 4-point gap and receiver block, 284 + 4 + 284 = 572. Each
        ' side adds exactly one cell, either a nested table or an empty cell, so the single row is
        ' always complete.
        Dim t1 As PdfPTable = NewPdfTable(572, {284, 4, 284}, 7, 0, False)
        ' Cells are added in issuer, gap, receiver order. Swapping these blocks would swap the two
        ' sides on the page.
        With t1
            ' Only the issuer object is tested here. Its address object is read later without a
            ' test of its own.
            If c.Complemento.ComercioExterior.Emisor IsNot Nothing Then

                ' Label/value table, 70 + 214 = 284 points. Every field writes its label and value
                ' together, so rows never end half filled. A field with an empty value writes
                ' neither.
                Dim t2 As PdfPTable = NewPdfTable(284, {70, 214}, 0, 0, False)
                ' The title reads EMISOR in both languages. Rows then follow in this order, each
                ' only when its value is non-empty: CURP, street, exterior number, interior
                ' number, colonia, localidad, reference, municipio, state, country and postal
                ' code.
                With t2
                    'DatosEmisor
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "EMISOR", "EMISOR"), WITHHEADERSFORMAT, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, _
                                    PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0.0, 2, 2, .NumberOfColumns))

                    ' Once an issuer exists, its Domicilio is read with no Nothing check, so the
                    ' issuer must carry an address object.
                    If CStr2(c.Complemento.ComercioExterior.Emisor.Curp, "") <> "" Then
                        ' The label "CURP" is fixed text in both languages.
                        .AddCell(TextCell("CURP", NOHEADERSFORMAT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, _
                                        PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        .AddCell(TextCell(c.Complemento.ComercioExterior.Emisor.Curp, NOHEADERSFORMAT, 7, 0, _
                                        PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                    End If
                    ' This is the first read of Emisor.Domicilio. Every later address field reads
                    ' it the same way.
                    If CStr2(c.Complemento.ComercioExterior.Emisor.Domicilio.Calle, "") <> "" Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Calle", "Street"), NOHEADERSFORMAT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, _
                                        PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        ' The street is printed as stored.
                        .AddCell(TextCell(c.Complemento.ComercioExterior.Emisor.Domicilio.Calle, NOHEADERSFORMAT, 7, 0, _
                                        PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                    End If
                    ' Exterior and interior numbers are separate optional pairs, so either one can
                    ' appear without the other.
                    If CStr2(c.Complemento.ComercioExterior.Emisor.Domicilio.NumeroExterior, "") <> "" Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Número Exterior", "No. Exterior"), NOHEADERSFORMAT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, _
                                        PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        .AddCell(TextCell(c.Complemento.ComercioExterior.Emisor.Domicilio.NumeroExterior, NOHEADERSFORMAT, 7, 0, _
                                        PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                    End If
                    If CStr2(c.Complemento.ComercioExterior.Emisor.Domicilio.NumeroInterior, "") <> "" Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Número Interior", "No. Interior"), NOHEADERSFORMAT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, _
                                        PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        .AddCell(TextCell(c.Complemento.ComercioExterior.Emisor.Domicilio.NumeroInterior, NOHEADERSFORMAT, 7, 0, _
                                        PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                    End If

                    ' The colonia block writes the label first and then picks one of two value
                    ' cells, so exactly two cells are added either way.
                    If CStr2(c.Complemento.ComercioExterior.Emisor.Domicilio.Colonia, "") <> "" Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Colonia", "Colony"), NOHEADERSFORMAT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, _
                                        PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        ' The colonia lookup is keyed by colonia code and postal code together.
                        ' Without a match, the bare code is printed with no " - " separator.
                        Dim colonia As DBCatalogos.c_Colonia = DBCatalogos.GetColonia(c.Complemento.ComercioExterior.Emisor.Domicilio.Colonia,
                                                       c.Complemento.ComercioExterior.Emisor.Domicilio.CodigoPostal)
                        ' A match prints the code, the separator and the settlement name.
                        ' CodigoPostal takes part in the match even though it prints later in the
                        ' block.
                        If colonia IsNot Nothing Then
                            .AddCell(TextCell(c.Complemento.ComercioExterior.Emisor.Domicilio.Colonia & " - " & colonia.Nombre_del_asentamiento, _
                                            NOHEADERSFORMAT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, _
                                                PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, _
                                                PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        Else
                            ' Unlike the catalog fields in the header block, a miss here prints
                            ' the bare code, not the code followed by " - ".
                            .AddCell(TextCell(c.Complemento.ComercioExterior.Emisor.Domicilio.Colonia, NOHEADERSFORMAT, 7, 0, _
                                            PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        End If
                    End If

                    ' The localidad lookup depends on Estado, so an empty or different state can
                    ' turn a match into a miss.
                    If CStr2(c.Complemento.ComercioExterior.Emisor.Domicilio.Localidad, "") <> "" Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Localidad", "Location"), NOHEADERSFORMAT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, _
                                        PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        ' Localidad is looked up by localidad and state. A miss prints the bare
                        ' code.
                        Dim loc As DBCatalogos.c_Localidad = DBCatalogos.GetLocalidad(c.Complemento.ComercioExterior.Emisor.Domicilio.Localidad, _
                                                                          c.Complemento.ComercioExterior.Emisor.Domicilio.Estado)
                        ' Descripcion is read only when the lookup returned an object.
                        If loc IsNot Nothing Then
                            .AddCell(TextCell(c.Complemento.ComercioExterior.Emisor.Domicilio.Localidad & " - " & loc.Descripcion,
                                            NOHEADERSFORMAT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, _
                                            PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, _
                                            PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        Else
                            .AddCell(TextCell(c.Complemento.ComercioExterior.Emisor.Domicilio.Localidad,
                                            NOHEADERSFORMAT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, _
                                            PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, _
                                            PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        End If

                    End If
                    ' The reference is free text and is printed as stored.
                    If CStr2(c.Complemento.ComercioExterior.Emisor.Domicilio.Referencia, "") <> "" Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Referencia", "Reference"), NOHEADERSFORMAT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, _
                                        PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        .AddCell(TextCell(c.Complemento.ComercioExterior.Emisor.Domicilio.Referencia, NOHEADERSFORMAT, 7, 0, _
                                        PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                    End If
                    ' Here the lookup runs before the label is written. The lookup adds no cells,
                    ' so the label still precedes the value.
                    If CStr2(c.Complemento.ComercioExterior.Emisor.Domicilio.Municipio, "") <> "" Then
                        ' Municipio is keyed by municipio and state. The test below is on the
                        ' description text, so a catalog row with an empty description also prints
                        ' the bare code.
                        Dim mun As DBCatalogos.c_Municipio = DBCatalogos.GetMunicipio(c.Complemento.ComercioExterior.Emisor.Domicilio.Municipio, c.Complemento.ComercioExterior.Emisor.Domicilio.Estado)
                        ' munD becomes "" both on a miss and when the matched row has an empty
                        ' description.
                        Dim munD = If(mun IsNot Nothing, mun.Descripcion, "")
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Municipio", "City"), NOHEADERSFORMAT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, _
                                        PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        ' Example: municipio "M" with description "Name" prints "M - Name". With
                        ' no usable description it prints just "M".
                        If munD <> "" Then
                            .AddCell(TextCell(c.Complemento.ComercioExterior.Emisor.Domicilio.Municipio & " - " & munD, NOHEADERSFORMAT, 7, 0, _
                                            PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, _
                                            PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        Else
                            .AddCell(TextCell(c.Complemento.ComercioExterior.Emisor.Domicilio.Municipio, NOHEADERSFORMAT, 7, 0, _
                                            PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, _
                                            PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        End If
                    End If
                    ' The state pair is optional, like every issuer address field.
                    If CStr2(c.Complemento.ComercioExterior.Emisor.Domicilio.Estado, "") <> "" Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Estado", "State"), NOHEADERSFORMAT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, _
                                        PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        ' The state lookup uses the code alone. The issuer block applies no
                        ' country condition to the state, unlike the receiver block.
                        Dim estado As DBCatalogos.c_Estado = DBCatalogos.GetEstado(c.Complemento.ComercioExterior.Emisor.Domicilio.Estado)
                        ' A match prints the code, the separator and Nombre_del_estado. A miss
                        ' prints the code alone.
                        If estado IsNot Nothing Then
                            .AddCell(TextCell(c.Complemento.ComercioExterior.Emisor.Domicilio.Estado & " - " & estado.Nombre_del_estado, _
                                            NOHEADERSFORMAT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, _
                                            PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, _
                                             PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        Else
                            .AddCell(TextCell(c.Complemento.ComercioExterior.Emisor.Domicilio.Estado, NOHEADERSFORMAT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, _
                                        PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        End If
                    End If
                    ' The country pair is optional.
                    If CStr2(c.Complemento.ComercioExterior.Emisor.Domicilio.Pais, "") <> "" Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "País", "Country"), NOHEADERSFORMAT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, _
                                        PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        ' An unknown country code prints as given.
                        Dim pais As DBCatalogos.c_Pais = DBCatalogos.GetPais(c.Complemento.ComercioExterior.Emisor.Domicilio.Pais)
                        ' The country gets its catalog description on a match, whatever the code
                        ' is.
                        If pais IsNot Nothing Then
                            .AddCell(TextCell(c.Complemento.ComercioExterior.Emisor.Domicilio.Pais & " - " & pais.Descripcion, NOHEADERSFORMAT, 7, 0, _
                                            PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, _
                                            PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        Else
                            .AddCell(TextCell(c.Complemento.ComercioExterior.Emisor.Domicilio.Pais, NOHEADERSFORMAT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, _
                                        PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        End If

                    End If
                    ' The postal code comes last in the issuer block and is printed as stored. It
                    ' is used by the colonia lookup above but gets no lookup of its own.
                    If CStr2(c.Complemento.ComercioExterior.Emisor.Domicilio.CodigoPostal, "") <> "" Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Código Postal", "ZIP Code"), NOHEADERSFORMAT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, _
                                        PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        .AddCell(TextCell(c.Complemento.ComercioExterior.Emisor.Domicilio.CodigoPostal, NOHEADERSFORMAT, 7, 0, _
                                        PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                    End If
                End With
                ' The finished issuer table becomes the first of the three cells in t1.
                .AddCell(t2)
            Else
                ' An empty cell when there is no issuer keeps the receiver in the third column.
                .AddCell(TextCell("", NOHEADERSFORMAT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
            End If
            ' This is the gap column between the two blocks. Its colors and border are fixed
            ' instead of taken from PDFLayout, so it stays blank whatever the label style.
            .AddCell(TextCell("", NOHEADERSFORMAT, 7, 0, BLACK, WHITE, 0, 1, GRAY, 2, 0.0, 2, 2, 1)) 'a Blanco
            ' The receiver side mirrors the issuer side. It has no CURP row, and several of its
            ' lookups also check the country.
            If c.Complemento.ComercioExterior.Receptor IsNot Nothing Then
                ' Same 70/214 label/value layout as the issuer block. Each field again writes both
                ' cells or none.
                Dim t3 As PdfPTable = NewPdfTable(284, {70, 214}, 0, 0, False)
                ' Rows are the title, then tax id, street, exterior and interior numbers, colonia,
                ' localidad, reference, municipio, state, country and postal code, each only when
                ' non-empty.
                With t3
                    ' The title reads RECEPTOR in both languages.
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "RECEPTOR", "RECEPTOR"), WITHHEADERSFORMAT, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, _
                                PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0.0, 2, 2, .NumberOfColumns))

                    ' The tax registration label is fixed text and is not switched on Lang.
                    If CStr2(c.Complemento.ComercioExterior.Receptor.NumRegIdTrib, "") <> "" Then
                        .AddCell(TextCell("Num. Reg. Id Trib.", NOHEADERSFORMAT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, _
                                        PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        .AddCell(TextCell(c.Complemento.ComercioExterior.Receptor.NumRegIdTrib, NOHEADERSFORMAT, 7, 0, _
                                        PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                    End If
                    ' Receptor.Domicilio is read here without a Nothing test, so a receiver needs
                    ' an address object just as the issuer does.
                    If CStr2(c.Complemento.ComercioExterior.Receptor.Domicilio.Calle, "") <> "" Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Calle", "Street"), NOHEADERSFORMAT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, _
                                        PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        .AddCell(TextCell(c.Complemento.ComercioExterior.Receptor.Domicilio.Calle, NOHEADERSFORMAT, 7, 0, _
                                        PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                    End If
                    If CStr2(c.Complemento.ComercioExterior.Receptor.Domicilio.NumeroExterior, "") <> "" Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Número Exterior", "No. Exterior"), NOHEADERSFORMAT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, _
                                        PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        .AddCell(TextCell(c.Complemento.ComercioExterior.Receptor.Domicilio.NumeroExterior, NOHEADERSFORMAT, 7, 0, _
                                        PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                    End If
                    If CStr2(c.Complemento.ComercioExterior.Receptor.Domicilio.NumeroInterior, "") <> "" Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Número Interior", "No. Interior"), NOHEADERSFORMAT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, _
                                        PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        .AddCell(TextCell(c.Complemento.ComercioExterior.Receptor.Domicilio.NumeroInterior, NOHEADERSFORMAT, 7, 0, _
                                        PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                    End If
                    ' For the receiver's colonia, the label is written first, then one of two
                    ' value cells.
                    If CStr2(c.Complemento.ComercioExterior.Receptor.Domicilio.Colonia, "") <> "" Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Colonia", "Colony"), NOHEADERSFORMAT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, _
                                        PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        ' The lookup runs for every country. Only the test below decides whether
                        ' its result is used.
                        Dim col As DBCatalogos.c_Colonia = DBCatalogos.GetColonia(c.Complemento.ComercioExterior.Receptor.Domicilio.Colonia,
                                                                      c.Complemento.ComercioExterior.Receptor.Domicilio.CodigoPostal)
                        ' For the receiver, the colonia name is shown only when the catalog
                        ' matches the code for that postal code and the country is MEX. For any
                        ' other country the value prints as given, even when it happens to match a
                        ' catalog key. The issuer's colonia has no country check.
                        If col IsNot Nothing AndAlso c.Complemento.ComercioExterior.Receptor.Domicilio.Pais = "MEX" Then
                            ' A catalog match together with country MEX prints the code, the
                            ' separator and the settlement name.
                            .AddCell(TextCell(c.Complemento.ComercioExterior.Receptor.Domicilio.Colonia & " - " & col.Nombre_del_asentamiento, _
                                            NOHEADERSFORMAT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, _
                                            PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        Else
                            ' The value is printed as given on a miss or for any country other
                            ' than MEX.
                            .AddCell(TextCell(c.Complemento.ComercioExterior.Receptor.Domicilio.Colonia, NOHEADERSFORMAT, 7, 0, _
                                            PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        End If
                    End If
                    ' The localidad lookup uses the receiver's own state, as on the issuer side.
                    If CStr2(c.Complemento.ComercioExterior.Receptor.Domicilio.Localidad, "") <> "" Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Localidad", "Location"), NOHEADERSFORMAT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, _
                                        PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        Dim loc As DBCatalogos.c_Localidad = DBCatalogos.GetLocalidad(c.Complemento.ComercioExterior.Receptor.Domicilio.Localidad,
                                                                          c.Complemento.ComercioExterior.Receptor.Domicilio.Estado)
                        ' The localidad name is used only when the country is MEX, as with
                        ' colonia. Other countries print the value as given.
                        If loc IsNot Nothing AndAlso c.Complemento.ComercioExterior.Receptor.Domicilio.Pais = "MEX" Then
                            ' A match together with MEX prints the code and the catalog
                            ' description.
                            .AddCell(TextCell(c.Complemento.ComercioExterior.Receptor.Domicilio.Localidad & " - " & loc.Descripcion, _
                                              NOHEADERSFORMAT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal,
                                              PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, _
                                              PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        Else
                            ' A miss or a non-MEX country prints the stored value alone.
                            .AddCell(TextCell(c.Complemento.ComercioExterior.Receptor.Domicilio.Localidad, NOHEADERSFORMAT, 7, 0, _
                                            PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, _
                                              PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        End If
                    End If
                    ' The reference is printed as stored, with no lookup.
                    If CStr2(c.Complemento.ComercioExterior.Receptor.Domicilio.Referencia, "") <> "" Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Referencia", "Reference"), NOHEADERSFORMAT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, _
                                        PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        .AddCell(TextCell(c.Complemento.ComercioExterior.Receptor.Domicilio.Referencia, NOHEADERSFORMAT, 7, 0, _
                                        PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                    End If
                    ' The municipio lookup runs before the label is written, as in the issuer
                    ' block.
                    If CStr2(c.Complemento.ComercioExterior.Receptor.Domicilio.Municipio, "") <> "" Then
                        Dim mun As DBCatalogos.c_Municipio = DBCatalogos.GetMunicipio(c.Complemento.ComercioExterior.Receptor.Domicilio.Municipio, c.Complemento.ComercioExterior.Receptor.Domicilio.Estado)
                        Dim munD = If(mun IsNot Nothing, mun.Descripcion, "")

                        ' The label precedes whichever value cell is chosen below.
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Municipio", "City"), NOHEADERSFORMAT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, _
                                        PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        ' The municipio name needs both a non-empty description and country MEX.
                        If munD <> "" AndAlso c.Complemento.ComercioExterior.Receptor.Domicilio.Pais = "MEX" Then
                            ' Example: municipio "M" with description "D" prints "M - D" only when
                            ' Pais is "MEX". With Pais "USA" it prints just "M".
                            .AddCell(TextCell(c.Complemento.ComercioExterior.Receptor.Domicilio.Municipio & " - " & munD, NOHEADERSFORMAT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, _
                                            PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        Else
                            .AddCell(TextCell(c.Complemento.ComercioExterior.Receptor.Domicilio.Municipio, NOHEADERSFORMAT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, _
                                            PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        End If
                    End If

                    ' The state pair is optional.
                    If CStr2(c.Complemento.ComercioExterior.Receptor.Domicilio.Estado, "") <> "" Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Estado", "State"), NOHEADERSFORMAT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, _
                                        PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        ' GetEstado is called for any country, and the test below filters by
                        ' country.
                        Dim estado As DBCatalogos.c_Estado = DBCatalogos.GetEstado(c.Complemento.ComercioExterior.Receptor.Domicilio.Estado)
                        ' The state name is printed only when the catalog has the code and the
                        ' receiver's country is MEX, CAN or USA. The Not(... AndAlso ...) part
                        ' covers MEX and CAN, and the OrElse adds USA. For any other country, for
                        ' example DEU, the code is printed as given. GetEstado is keyed by the
                        ' state code alone, not by country.
                        If estado IsNot Nothing AndAlso (Not (c.Complemento.ComercioExterior.Receptor.Domicilio.Pais <> "MEX" AndAlso c.Complemento.ComercioExterior.Receptor.Domicilio.Pais <> "CAN") OrElse c.Complemento.ComercioExterior.Receptor.Domicilio.Pais = "USA") Then
                            ' Example: with Pais "CAN" and a catalog match the cell reads the
                            ' code, " - " and the state name. With Pais "CAN" and no match it
                            ' reads only the code.
                            .AddCell(TextCell(c.Complemento.ComercioExterior.Receptor.Domicilio.Estado & " - " & estado.Nombre_del_estado, NOHEADERSFORMAT, 7, 0, _
                                            PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        Else
                            .AddCell(TextCell(c.Complemento.ComercioExterior.Receptor.Domicilio.Estado, NOHEADERSFORMAT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, _
                                        PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        End If
                    End If
                    ' The country pair is optional.
                    If CStr2(c.Complemento.ComercioExterior.Receptor.Domicilio.Pais, "") <> "" Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "País", "Country"), NOHEADERSFORMAT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, _
                                        PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        Dim pais As DBCatalogos.c_Pais = DBCatalogos.GetPais(c.Complemento.ComercioExterior.Receptor.Domicilio.Pais)
                        ' Unlike colonia, localidad, municipio and state, the country description
                        ' needs no country test.
                        If pais IsNot Nothing Then
                            .AddCell(TextCell(c.Complemento.ComercioExterior.Receptor.Domicilio.Pais & " - " & pais.Descripcion, NOHEADERSFORMAT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, _
                                            PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        Else
                            .AddCell(TextCell(c.Complemento.ComercioExterior.Receptor.Domicilio.Pais, NOHEADERSFORMAT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, _
                                            PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        End If

                    End If
                    ' The postal code is printed as stored and comes last in the receiver block.
                    If CStr2(c.Complemento.ComercioExterior.Receptor.Domicilio.CodigoPostal, "") <> "" Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Código Postal", "ZIP Code"), NOHEADERSFORMAT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, _
                                        PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        .AddCell(TextCell(c.Complemento.ComercioExterior.Receptor.Domicilio.CodigoPostal, NOHEADERSFORMAT, 7, 0, _
                                        PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                    End If

                End With
                ' The receiver table becomes the third cell, after the gap, which completes the
                ' row.
                .AddCell(t3)
            Else
                ' An empty cell when there is no receiver completes the three-column row.
                .AddCell(TextCell("", NOHEADERSFORMAT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
            End If

        End With
        ' The issuer/receiver row comes right after the header block.
        tb.AddCell(t1)
        ' Owners follow the issuer/receiver row. A Nothing list or an empty list skips the whole
        ' section, header included.
        If c.Complemento.ComercioExterior.Propietario IsNot Nothing Then
            ' The owner section appears only for a non-empty list. A null or empty list writes
            ' nothing.
            If c.Complemento.ComercioExterior.Propietario.Count > 0 Then
                '572  {286,286}
                Dim t2 As PdfPTable = NewPdfTable(572, {286, 286}, 7, 0, False)
                ' Two columns of 286. Each owner writes exactly two cells, using an empty one when
                ' a value is missing, so every owner fills one row.
                With t2
                    ' The title spans both columns.
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "PROPIETARIO", "OWNER"), WITHHEADERSFORMAT, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, _
                                    PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0.0, 2, 2, .NumberOfColumns))


                    ' The tax id header is identical in both languages.
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Num. Reg. Id Trib.", "Num. Reg. Id Trib."), NOHEADERSFORMAT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, _
                                    PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                    ' This is the second header, and each owner's residence falls under it.
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Residencia Fiscal", "Official Residence"), NOHEADERSFORMAT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, _
                                    PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                    ' Worked count: three owners add six cells, which make three rows under the
                    ' header row.
                    For Each prop In c.Complemento.ComercioExterior.Propietario
                        ' An empty tax id still produces a cell, so the residence stays in the
                        ' second column.
                        If CStr2(prop.NumRegIdTrib, "") <> "" Then
                            .AddCell(TextCell(prop.NumRegIdTrib, NOHEADERSFORMAT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _
                                cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        Else
                            .AddCell(TextCell("", NOHEADERSFORMAT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _
                                cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        End If
                        If CStr2(prop.ResidenciaFiscal, "") <> "" Then
                            ' Residence is printed as given. No country catalog lookup is made
                            ' here.
                            .AddCell(TextCell(prop.ResidenciaFiscal, NOHEADERSFORMAT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _
                                cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        Else
                            ' The empty cell keeps each owner at exactly two cells.
                            .AddCell(TextCell("", NOHEADERSFORMAT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _
                                cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        End If
                    Next

                End With
                ' The owners table is added to the outer table as one cell, after the
                ' issuer/receiver row.
                tb.AddCell(t2)
            End If
        End If
        ' The recipients section is skipped entirely for a Nothing or empty list.
        If c.Complemento.ComercioExterior.Destinatario IsNot Nothing Then
            If c.Complemento.ComercioExterior.Destinatario.Count > 0 Then
                ' Columns 110 + 80 + 382 = 572: name, tax id and address.
                Dim t2 As PdfPTable = NewPdfTable(572, {110, 80, 382}, 7, 0, False)
                ' Each recipient adds three cells in header order: name, tax id, then one address
                ' cell.
                With t2
                    ' The title spans all three columns.
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "DESTINATARIO", "ADDRESSEE"), WITHHEADERSFORMAT, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, _
                            PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0.0, 2, 2, .NumberOfColumns))
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Nombre", "Name"), NOHEADERSFORMAT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, _
                                    PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                    ' This header is identical in both languages.
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Num. Reg. Id Trib.", "Num. Reg. Id Trib."), NOHEADERSFORMAT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, _
                                    PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Domicilio", "Address"), NOHEADERSFORMAT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, _
                                    PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                    ' Name and tax id each add a cell for every recipient, an empty one when the
                    ' value is missing, so the columns stay aligned.
                    For Each dest In c.Complemento.ComercioExterior.Destinatario
                        ' A new builder for each recipient means addresses of one recipient never
                        ' carry into the next.
                        Dim USAddress As New StringBuilder
                        ' The name is printed as stored.
                        If CStr2(dest.Nombre, "") <> "" Then
                            .AddCell(TextCell(dest.Nombre, NOHEADERSFORMAT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _
                                cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        Else
                            .AddCell(TextCell("", NOHEADERSFORMAT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _
                                cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        End If
                        ' The tax id is printed as stored, with an empty cell in its place when
                        ' missing.
                        If CStr2(dest.NumRegIdTrib, "") <> "" Then
                            .AddCell(TextCell(dest.NumRegIdTrib, NOHEADERSFORMAT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _
                                cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        Else
                            .AddCell(TextCell("", NOHEADERSFORMAT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _
                                cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        End If
                        ' A recipient with no address list, or an empty one, still gets an address
                        ' cell. USAddress is then empty, so the cell is blank.
                        If dest.Domicilio IsNot Nothing Then
                            If dest.Domicilio.Count > 0 Then
                                ' Every address of a recipient is appended to the same text, each
                                ' on a new line.
                                For Each domi In dest.Domicilio
                                    ' Inside With USAddress, the AppendLine call at the end of
                                    ' this block goes to the builder, not to the table.
                                    With USAddress
                                        ' The colonia lookup uses this address's own postal code.
                                        Dim colonia As DBCatalogos.c_Colonia = DBCatalogos.GetColonia(domi.Colonia, domi.CodigoPostal)
                                        Dim coloniaD As String = ""
                                        ' Colonia, localidad and municipio take catalog names only
                                        ' when the country is MEX. Otherwise the field prints as
                                        ' given.
                                        If colonia IsNot Nothing AndAlso domi.Pais = "MEX" Then
                                            ' The settlement name is used only for a MEX address
                                            ' that matched.
                                            coloniaD = colonia.Nombre_del_asentamiento
                                        Else
                                            ' In every other case the stored colonia text is
                                            ' passed on.
                                            coloniaD = domi.Colonia
                                        End If
                                        ' Localidad is keyed by localidad and state, then used
                                        ' only for MEX.
                                        Dim loc As DBCatalogos.c_Localidad = DBCatalogos.GetLocalidad(domi.Localidad, domi.Estado)
                                        Dim locD As String = ""
                                        If loc IsNot Nothing AndAlso domi.Pais = "MEX" Then
                                            ' Descripcion is read only after the Nothing test has
                                            ' passed.
                                            locD = loc.Descripcion
                                        Else
                                            ' A miss or a non-MEX country passes the stored
                                            ' localidad.
                                            locD = domi.Localidad
                                        End If
                                        ' estadoD ends up as either the catalog state name or the
                                        ' stored state code.
                                        Dim estadoD As String = ""
                                        Dim estado As DBCatalogos.c_Estado = Nothing
                                        ' The branch depends on whether the catalog lists any
                                        ' states for the address country, and it is checked once
                                        ' per address. With states listed, the state name is used
                                        ' when the code is found, and the raw code otherwise. In
                                        ' the other branch estado is still the Nothing it was
                                        ' declared with, so the raw code is what gets printed.
                                        If DBCatalogos.GetEstados(domi.Pais).Count > 0 Then
                                            ' GetEstado takes only the state code, so the name
                                            ' found is whatever the catalog holds for that code.
                                            estado = DBCatalogos.GetEstado(domi.Estado)
                                            If estado IsNot Nothing Then
                                                ' A found state contributes its Nombre_del_estado.
                                                estadoD = estado.Nombre_del_estado
                                            Else
                                                ' A state code the catalog does not have is passed
                                                ' through unchanged.
                                                estadoD = domi.Estado
                                            End If
                                        Else
                                            If estado IsNot Nothing AndAlso (Not (domi.Pais <> "MEX" AndAlso domi.Pais <> "USA") OrElse domi.Pais = "CAN") Then
                                                estadoD = estado.Nombre_del_estado
                                            Else
                                                estadoD = domi.Estado
                                            End If
                                        End If
                                        ' Municipio is keyed by municipio and state, and used only
                                        ' for MEX.
                                        Dim mun As DBCatalogos.c_Municipio = DBCatalogos.GetMunicipio(domi.Municipio, domi.Estado)
                                        Dim munD As String = ""
                                        If mun IsNot Nothing AndAlso domi.Pais = "MEX" Then
                                            ' A match with MEX contributes the catalog
                                            ' description.
                                            munD = mun.Descripcion
                                        Else
                                            ' Otherwise the stored municipio text is passed on.
                                            munD = domi.Municipio
                                        End If
                                        ' Unlike the other fields, an unknown country yields an
                                        ' empty country, not the raw code.
                                        Dim pais As DBCatalogos.c_Pais = DBCatalogos.GetPais(domi.Pais)
                                        ' paisD is the only value given to FormatAddress that can
                                        ' be empty while its stored code is not.
                                        Dim paisD As String = ""
                                        If pais IsNot Nothing Then
                                            ' A found country contributes its catalog description,
                                            ' for any country.
                                            paisD = pais.Descripcion
                                        End If
                                        ' AppendLine comes before each address, so the text starts
                                        ' with a line break. Trim removes it when the cell is
                                        ' built.
                                        .AppendLine().Append(FormatAddress(domi.Calle, domi.NumeroExterior, domi.NumeroInterior, coloniaD, locD, domi.Referencia,
                                                       domi.CodigoPostal, munD, estadoD, paisD, ""))
                                    End With
                                Next
                            End If
                        End If
                        ' One cell holds all addresses of the recipient.
                        .AddCell(TextCell(USAddress.ToString.Trim, NOHEADERSFORMAT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _
                                cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))

                    Next

                End With
                ' The recipients table follows the owners table, or follows the issuer/receiver
                ' row when there are no owners.
                tb.AddCell(t2)
            End If
        End If
        ' The goods section is skipped entirely for a Nothing or empty list.
        If c.Complemento.ComercioExterior.Mercancias IsNot Nothing Then
            If c.Complemento.ComercioExterior.Mercancias.Count > 0 Then
                ' Seven columns, 70 + 80 + 132 + 70 + 70 + 80 + 70 = 572. Each good must add
                ' exactly seven cells, which is why every field below writes an empty cell when
                ' its value is absent.
                Dim t2 As PdfPTable = NewPdfTable(572, {70, 80, 132, 70, 70, 80, 70}, 7, 0, False)
                ' Rows are the spanning title, the seven headers, then one row per good.
                With t2

                    ' The title spans all seven columns.
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "MERCANCÍAS", "GOODS"), WITHHEADERSFORMAT, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, _
                                    PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0.0, 2, 2, .NumberOfColumns))


                    ' The header order must match the order of the seven cells each good adds
                    ' below.
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "No. Identificación", "Identification No."), NOHEADERSFORMAT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, _
                                    PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                    ' Column two shows the tariff code with its catalog description.
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Fracción Arancelaria", "Fraction Tariff"), NOHEADERSFORMAT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, _
                                    PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                    ' The widest column, 132 points, holds the multiline descriptions.
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Descrip. Específicas", "Specific Descriptions"), NOHEADERSFORMAT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, _
                                    PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                    ' Column four holds the customs quantity.
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Cant. Aduana", "Quantity Customs"), NOHEADERSFORMAT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, _
                                    PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                    ' Column five holds the customs unit code and its description.
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Unidad Aduana", "Unit Customs"), NOHEADERSFORMAT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, _
                                    PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                    ' The money headers pass 2 where other headers pass NOHEADERSFORMAT. This is
                    ' the same value the money cells below use, so headers and amounts share that
                    ' setting.
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Valor Unitario Aduana", "Unit Price Customs"), 2, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, _
                                    PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                    ' The dollar value is the seventh and last column, 70 points wide.
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Valor Dolares", "Value Dollars"), 2, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, _
                                    PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))

                    ' Worked count: four goods add 28 cells, which make four rows.
                    For Each Mer In c.Complemento.ComercioExterior.Mercancias
                        ' A fresh builder is made for each good. It stays empty when the good has
                        ' no specific descriptions, and an empty cell is still written.
                        Dim merTemp As New StringBuilder
                        If CStr2(Mer.NoIdentificacion, "") <> "" Then
                            ' The identification number is printed as stored.
                            .AddCell(TextCell(Mer.NoIdentificacion, NOHEADERSFORMAT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _
                                cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        Else
                            .AddCell(TextCell("", NOHEADERSFORMAT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _
                                cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        End If
                        ' The lookup runs even for an empty code. The check below then writes an
                        ' empty cell for it.
                        Dim fr As DBCatalogos.c_FraccionArancelaria = DBCatalogos.GetFraccionArancelaria(Mer.FraccionArancelaria)
                        ' frD is "" on a miss, so the cell reads the code followed by " - ".
                        Dim frD = If(fr IsNot Nothing, fr.Descripcion, "")
                        ' The emptiness test is on the code, not on the lookup result.
                        If CStr2(Mer.FraccionArancelaria, "") <> "" Then
                            .AddCell(TextCell(Mer.FraccionArancelaria & " - " & frD, NOHEADERSFORMAT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _
                                cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        Else
                            .AddCell(TextCell("", NOHEADERSFORMAT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _
                                cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        End If

                        ' All three branches add the same cell, so the seven-cell row holds with a
                        ' null list, an empty list or a filled one.
                        If Mer.DescripcionesEspecificas IsNot Nothing Then
                            ' A Count of zero falls to the Else branch, which writes the
                            ' still-empty builder.
                            If Mer.DescripcionesEspecificas.Count > 0 Then
                                ' Each description adds its own Details block, so several
                                ' descriptions stack in one cell in list order.
                                For Each de In Mer.DescripcionesEspecificas
                                    ' The With targets merTemp, so the appends below go to the
                                    ' builder, not to the table.
                                    With merTemp
                                        ' Each description starts its own "Details:" block. Only
                                        ' the non-empty brand, model, submodel and serial lines
                                        ' follow, indented four spaces. Trim removes the line
                                        ' break in front of the first block.
                                        .AppendLine().Append(IIf(Lang = LangSel.SPA, "Detalles:", "Details:"))
                                        ' A description with none of the four fields set still
                                        ' yields a bare "Details:" line.
                                        If CStr2(de.Marca, "") <> "" Then
                                            ' Example: Marca "X" and Modelo "Y" give "Details:",
                                            ' then "    Brand = X" and "    Model = Y" when Lang
                                            ' is English.
                                            .AppendLine().Append("    ").Append(IIf(Lang = LangSel.SPA, "Marca", "Brand")).Append(" = ").Append(de.Marca)
                                        End If
                                        If CStr2(de.Modelo, "") <> "" Then
                                            ' The model line appears only when Modelo is
                                            ' non-empty.
                                            .AppendLine().Append("    ").Append(IIf(Lang = LangSel.SPA, "Modelo", "Model")).Append(" = ").Append(de.Modelo)
                                        End If
                                        If CStr2(de.SubModelo, "") <> "" Then
                                            ' The submodel line appears only when SubModelo is
                                            ' non-empty.
                                            .AppendLine().Append("    ").Append(IIf(Lang = LangSel.SPA, "Sub Modelo", "Sub Model")).Append(" = ").Append(de.SubModelo)
                                        End If
                                        If CStr2(de.NumeroSerie, "") <> "" Then
                                            ' The serial line is the last possible line of each
                                            ' block.
                                            .AppendLine().Append("    ").Append(IIf(Lang = LangSel.SPA, "Número Serie", "Serial No.")).Append(" = ").Append(de.NumeroSerie)
                                        End If
                                    End With


                                Next
                                ' One cell holds every description of the good, in list order.
                                .AddCell(TextCell(merTemp.ToString.Trim, NOHEADERSFORMAT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal,
                                                PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                            Else
                                ' merTemp is still empty here, so this adds a blank cell that
                                ' keeps the seven-cell row.
                                .AddCell(TextCell(merTemp.ToString.Trim, NOHEADERSFORMAT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal,
                                                PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                            End If
                        Else
                            ' The builder is empty in this branch too, so the cell is blank.
                            .AddCell(TextCell(merTemp.ToString.Trim, NOHEADERSFORMAT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal,
                                            PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        End If
                        ' -1 marks an absent quantity. A present quantity shows three decimals and
                        ' no symbol.
                        If Mer.CantidadAduana <> -1 Then
                            ' The quantity is written with three decimals and no currency symbol.
                            .AddCell(TextCell(Dec2Str(Mer.CantidadAduana, 3, "", False), NOHEADERSFORMAT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _
                                cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        Else
                            ' The empty cell keeps the quantity column in place.
                            .AddCell(TextCell("", NOHEADERSFORMAT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _
                                cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        End If
                        ' An empty unit code still gets an empty cell in the check below.
                        Dim ua As DBCatalogos.c_UnidadAduana = DBCatalogos.GetUnidadAduana(Mer.UnidadAduana)
                        ' uaD is "" on a miss.
                        Dim uaD = If(ua IsNot Nothing, ua.Descripcion, "")
                        If CStr2(Mer.UnidadAduana, "") <> "" Then
                            ' Example: a unit code "U" with description "D" prints "U - D". A miss
                            ' prints "U - ".
                            .AddCell(TextCell(Mer.UnidadAduana & " - " & uaD, NOHEADERSFORMAT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _
                                cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        Else
                            ' An empty unit code writes a blank cell here.
                            .AddCell(TextCell("", NOHEADERSFORMAT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _
                                cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        End If
                        ' -1 marks an absent value. Unit value and dollar value both use
                        ' DecimalDigits and the "$" set on entry.
                        If Mer.ValorUnitarioAduana <> -1 Then
                            ' Filled amount cells pass 2 as the second argument. The empty cell in
                            ' the Else passes NOHEADERSFORMAT instead.
                            .AddCell(TextCell(Dec2Str(Mer.ValorUnitarioAduana, DecimalDigits, CurrencySymbol, False), 2, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _
                                cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        Else
                            ' The blank cell keeps the unit value column in place.
                            .AddCell(TextCell("", NOHEADERSFORMAT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _
                                cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        End If
                        ' -1 also marks an absent dollar value.
                        If Mer.ValorDolares <> -1 Then
                            ' The dollar value uses the same formatting as the unit value.
                            .AddCell(TextCell(Dec2Str(Mer.ValorDolares, DecimalDigits, CurrencySymbol, False), 2, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _
                                cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        Else
                            ' This seventh cell closes the good's row, so the next good starts in
                            ' column one.
                            .AddCell(TextCell("", NOHEADERSFORMAT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _
                                cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0, 2, 2, 1))
                        End If
                    Next
                End With
                ' Goods are the last section added to the outer table.
                tb.AddCell(t2)
            End If
        End If

        ' Puts back the symbol saved on entry, undoing the "$" set for this section.
        Me.CurrencySymbol = CurrencySymbol0

        ' tb holds, in order, the header block, the issuer/receiver row, then the owners,
        ' recipients and goods tables. Each of those last three appears only when its list has
        ' entries.
        Return tb

    End Function

End Class
