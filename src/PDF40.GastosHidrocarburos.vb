Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports System.Text
Imports CALNOFEN.DescargaDesk.CFDI4_0.Pagos20
Imports CALNOFEN.DescargaDesk.CFDI4_0

Partial Public Class PDF40

    ''' <summary>
    ''' Builds the hydrocarbon-expenses section as one container table. It holds the contract table,
    ''' then each expenditure followed by its related documents, activities and cost centers, in the
    ''' order the complement lists them. c.Complemento.GastosHidrocarburos is read without a check,
    ''' so call this only when that complement is present.
    ''' </summary>
    Private Function GetPdfGastosHidrocarburos(c As CFDI4_0.Comprobante40) As iTextSharp.text.pdf.PdfPTable
        ' Label and value cells take their colors from PDFLayout.ComplementosEtiquetas and title
        ' cells from ComplementosEtiquetasTitulos. The Bordes flag of the titles layout is never
        ' read, though: the one value computed here also sets the borders of every title cell,
        ' while each title still takes its border color from its own layout.
        Dim bordes As Integer
        ' One switch controls every cell border in this section. The value is ALLBORDERS when the
        ' layout asks for bordes, and 0 otherwise.
        bordes = If(PDFLayout.ComplementosEtiquetas.Bordes = True,
           ALLBORDERS, NOBORDERS)

        'Hacemos una tabla como contenedor
        Dim table As PdfPTable = NewPdfTable(572, Nothing, 0, 0, False)

        ' Inside the nested With blocks below, a leading dot refers to the innermost table being
        ' filled. That is why every addition to the container is written out in full as
        ' table.AddCell.
        With table

            'Tabla de Información Principal
            Dim t As PdfPTable = NewPdfTable(572, New Single() {100, 472}, 0, 0, False)
            ' Two columns of 100 and 472 points add up to the 572-point width passed first, so
            ' each row is one label on the left and its value on the right.
            With t

                ' The title text is the same in both languages, so the language check has no
                ' visible effect here.
                .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA,
                         "GASTOS HIDROCARBUROS",
                         "GASTOS HIDROCARBUROS")), 1, 7, 1,
                         PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, bordes, 1,
                         PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                ' Every label/value pair in this function follows the same pattern. The label
                ' passes ColorNegrita with 1 as the fourth argument, and the value passes
                ' ColorNormal with 0. Both pass 1 as the last argument, where title rows pass the
                ' table's column count instead.
                .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA,
                         "Número de contrato",
                          "Contract number")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                         PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                ' The contract number is always printed, with no empty check, unlike the
                ' contractual area below.
                .AddCell(TextCell(c.Complemento.GastosHidrocarburos.NumeroContrato, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                         PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                ' In Visual Basic a Nothing string compares equal to "", so a missing or empty
                ' contractual area leaves this row out entirely.
                If c.Complemento.GastosHidrocarburos.AreaContractual <> "" Then
                    ' The label and the value are added together inside the check, so the
                    ' two-column grid stays paired whether or not this row appears.
                    .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA,
                         "Área contractual",
                          "Contractual area")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                         PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    ' The contractual area is printed as stored, with no catalog lookup.
                    .AddCell(TextCell(c.Complemento.GastosHidrocarburos.AreaContractual, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                         PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
            End With

            ' The contract table becomes one cell of the container. Each nested table added after
            ' it follows in the order of the table.AddCell calls, so moving one of those calls
            ' moves that block within the section.
            table.AddCell(t)

            ' Both the Nothing check and the Count check guard against a missing or empty list.
            ' Without expenditures, the section is the contract table alone.
            If Not c.Complemento.GastosHidrocarburos.Erogacion Is Nothing Then
                ' With an empty list the For Each below would run zero times anyway. The Nothing
                ' test is the one that keeps Count and the loop from being reached on a missing
                ' list.
                If c.Complemento.GastosHidrocarburos.Erogacion.Count > 0 Then
                    ' x numbers the expenditures from 1 in the order they appear, giving titles
                    ' such as "EROGACION 1" and "EROGACION 2".
                    Dim x As Integer = 0
                    ' Expenditures are walked in list order. Everything that belongs to one
                    ' expenditure (its table, related documents, activities and cost centers) is
                    ' added before the next expenditure starts, so blocks of different
                    ' expenditures never interleave.
                    For Each erogacion As GastosHidrocarburosErogacion In c.Complemento.GastosHidrocarburos.Erogacion
                        ' x is raised before the title is built, so the first expenditure is
                        ' numbered 1, not 0.
                        x += 1

                        ' This uses the same 100/472 label/value layout as the contract table,
                        ' with one title row and three pairs: type, amount and percentage.
                        Dim EtapasAduanalesErogacion As PdfPTable = NewPdfTable(572, New Single() {100, 472}, 0, 0, False)
                        With EtapasAduanalesErogacion
                            ' IIf is an ordinary function, so both the Spanish and the English
                            ' strings are built, each with x appended, before one is chosen. CStr
                            ' then turns the Object that IIf returns back into a String for
                            ' TextCell.
                            .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA,
                                    "EROGACION " & x,
                                    "DELIVERY " & x)), 1, 7, 1,
                                    PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, bordes, 1,
                                    PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                            ' Only labels switch on Lang. Values never do, so the same stored data
                            ' prints under either language.
                            .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA,
                                    "Tipo de erogación",
                                    "Type of distribution")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                         PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' TipoErogacion is printed as stored. Unlike the month, the pedimento
                            ' codes, activities, subactivities and tasks further down, it gets no
                            ' catalog description.
                            .AddCell(TextCell(erogacion.TipoErogacion, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                         PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                            .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA,
                                    "Monto erogación",
                                    "Erogation amount")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                        PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' Amounts go through Dec2Str with the document's DecimalDigits and
                            ' CurrencySymbol, so all money values in this section share one
                            ' format.
                            .AddCell(TextCell(Dec2Str(erogacion.MontocuErogacion, DecimalDigits,
                                         CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                         PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                            .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA,
                                    "Porcentaje",
                                    "Percentage")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                        PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' The percentage is converted with CStr rather than Dec2Str, so it
                            ' follows the current culture's number format and gets no currency
                            ' symbol or fixed decimals.
                            .AddCell(TextCell(CStr(erogacion.Porcentaje), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                         PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                        End With
                        ' The expenditure table is added before its related documents, activities
                        ' and cost centers, so each child block prints under its own expenditure.
                        table.AddCell(EtapasAduanalesErogacion)

                        ' y restarts at 0 for each expenditure, so related-document numbering
                        ' starts again from 1 under every expenditure.
                        Dim y As Integer = 0
                        ' For each expenditure, related documents are emitted first, then
                        ' activities, then cost centers. Reordering these three blocks changes the
                        ' order in which they appear under the expenditure.
                        If Not erogacion.DocumentoRelacionado Is Nothing Then
                            If erogacion.DocumentoRelacionado.Count > 0 Then
                                ' Each related document gets its own four-column table, and b
                                ' starts again at 0 for it, so the padding of one document never
                                ' depends on another.
                                For Each documentoRelacionado As GastosHidrocarburosErogacionDocumentoRelacionado In erogacion.DocumentoRelacionado
                                    ' b counts the cells added to this document's four-column
                                    ' table, and the padding loop below reads it. Every field that
                                    ' adds cells must also add the same number to b, or the last
                                    ' row comes out misaligned.
                                    Dim b As Integer = 0
                                    ' y is raised before the title is built, so the first document
                                    ' under an expenditure reads "DOCUMENTO RELACIONADO 1".
                                    y += 1
                                    ' Four columns (100 + 186 + 100 + 186 = 572) hold two
                                    ' label/value pairs per row, so fields fill the grid left to
                                    ' right, two per line.
                                    Dim DocumentoRelacionadoErogacion As PdfPTable = NewPdfTable(572, New Single() {100, 186, 100, 186}, 7, 0, False)
                                    ' The title row uses the titles layout and the table's column
                                    ' count, and b does not count it. The padding below therefore
                                    ' counts only from the first label cell.
                                    With DocumentoRelacionadoErogacion
                                        .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA,
                                                "DOCUMENTO RELACIONADO " & y,
                                                "RELATED DOCUMENT " & y)), 1, 7, 1,
                                                PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, bordes, 1,
                                                    PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                                        ' The origin pair is added with no empty check, so every
                                        ' related document has it. The value is printed as stored,
                                        ' with no catalog lookup.
                                        .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA,
                                                "Origen erogación",
                                                "Origin erogation")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                                     PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                        .AddCell(TextCell(documentoRelacionado.OrigenErogacion, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                                     PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                        ' The origin, month and total fields are always added, so
                                        ' b is at least 6 before any optional field.
                                        b += 2


                                        ' After the title row, origin and month fill the first row
                                        ' of pairs. Total then opens the second row on the left,
                                        ' and whichever optional field comes first sits beside it.
                                        .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA,
                                                "Mes",
                                                "Month")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                                     PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                        ' l starts as "" so that a failed lookup leaves an empty
                                        ' cell. It is a String local to this document, separate
                                        ' from the Integer l declared later for tasks.
                                        Dim l As String = ""
                                        ' When the month code has no catalog entry, the month cell
                                        ' stays empty instead of failing.
                                        Dim m = DBCatalogos.GetMes(documentoRelacionado.Mes)
                                        ' Only Descripcion from the catalog entry is shown, not
                                        ' the month code itself. The pedimento and activity cells
                                        ' below show "code - description" instead.
                                        If Not m Is Nothing Then
                                            l = m.Descripcion
                                        End If
                                        .AddCell(TextCell(l, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                                     PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                        b += 2


                                        ' In the value cell below, IIf evaluates both branches, so
                                        ' Dec2Str runs on MontoTotalErogaciones even when it is
                                        ' -1, and its text is then discarded in favor of "".
                                        .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA,
                                                    "Monto total erogaciones",
                                                    "Total expenditure")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                                    PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                        ' -1 marks an absent amount. For the total, the label row
                                        ' is still printed and only the value is left blank. The
                                        ' later amounts (IVA, ISR and the other withholdings) drop
                                        ' both cells when they equal -1, so only this row always
                                        ' counts toward b.
                                        .AddCell(TextCell(CStr(IIf((documentoRelacionado.MontoTotalErogaciones <> -1),
                                                     Dec2Str(documentoRelacionado.MontoTotalErogaciones, DecimalDigits, CurrencySymbol, False), "")), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                                     PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                        ' This pair raises b even when the value cell is blank,
                                        ' because both cells were still added.
                                        b += 2

                                        ' The linked fiscal folio is shown only when CStr2 gives a
                                        ' non-empty string.
                                        If Utilities.CStr2(documentoRelacionado.FolioFiscalVinculado, "") <> "" Then

                                            ' Optional fields have no fixed position: each present
                                            ' one takes the next free half-row. For example, when
                                            ' the folio is absent and the date is present, the
                                            ' date takes the slot beside the total, and the RFC
                                            ' moves up one slot as well.
                                            .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA,
                                                    "Folio fiscal vínculado",
                                                    "Fiscal folio linked")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                                       PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                            ' The folio is printed as stored once the CStr2 test
                                            ' above has passed.
                                            .AddCell(TextCell(documentoRelacionado.FolioFiscalVinculado, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                                       PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                            b += 2
                                        End If

                                        ' The date is shown only when its Specified flag is set.
                                        ' CStr renders it in the current culture's date format.
                                        If documentoRelacionado.FechaFolioFiscalVinculadoSpecified = True Then
                                            ' The Specified flag is read rather than the date
                                            ' itself, so a date whose flag is false prints
                                            ' nothing, whatever value it holds.
                                            .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA,
                                                    "Fecha folio fiscal",
                                                    "Fiscal folio date")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                                       PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                            .AddCell(TextCell(CStr(documentoRelacionado.FechaFolioFiscalVinculado), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                                       PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                            b += 2
                                        End If

                                        ' RFCProveedor is tested through CStr2 like the folio, and
                                        ' it is printed as stored when the test passes.
                                        If Utilities.CStr2(documentoRelacionado.RFCProveedor, "") <> "" Then


                                            .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA,
                                                    "RFC proveedor",
                                                    "RFC provider")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                                       PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                            .AddCell(TextCell(documentoRelacionado.RFCProveedor, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                                       PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                            b += 2
                                        End If


                                        ' This block and the amount blocks below print nothing
                                        ' when the value is -1, and they then add nothing to b
                                        ' either.
                                        If documentoRelacionado.MontoTotalIVA <> -1 Then
                                            ' Only the exact value -1 hides this pair. Zero and
                                            ' any other negative amount are printed through
                                            ' Dec2Str.
                                            .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA,
                                                    "Monto total IVA",
                                                    "Total amount VAT")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                                       PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                            .AddCell(TextCell(Dec2Str(documentoRelacionado.MontoTotalIVA,
                                                    DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                                       PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                            b += 2
                                        End If

                                        ' ISR withholding follows the same exact -1 rule. When
                                        ' present, it takes the next free half-row after any
                                        ' earlier optional fields.
                                        If documentoRelacionado.MontoRetencionISR <> -1 Then
                                            .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA,
                                                   "Monto retención ISR",
                                                   "ISR withholding amount")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                                      PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                            .AddCell(TextCell(Dec2Str(documentoRelacionado.MontoRetencionISR, DecimalDigits,
                                                       CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                                      PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                            b += 2
                                        End If

                                        ' IVA withholding follows the same exact -1 rule and the
                                        ' same two-cell, b += 2 bookkeeping as the other amounts.
                                        If documentoRelacionado.MontoRetencionIVA <> -1 Then
                                            .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA,
                                                   "Monto retención IVA",
                                                   "VAT withholding amount")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                                      PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                            .AddCell(TextCell(Dec2Str(documentoRelacionado.MontoRetencionIVA, DecimalDigits,
                                                       CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                                       PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                            b += 2
                                        End If

                                        ' Other-tax withholding follows the same exact -1 rule. It
                                        ' is the last withholding amount before the pedimento
                                        ' fields.
                                        If documentoRelacionado.MontoRetencionOtrosImpuestos <> -1 Then
                                            .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA,
                                                   "Monto retención otros impuestos",
                                                   "Amount withholding other taxes")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                                      PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                            .AddCell(TextCell(Dec2Str(documentoRelacionado.MontoRetencionOtrosImpuestos, DecimalDigits,
                                                       CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                                       PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                            b += 2
                                        End If

                                        ' The linked pedimento number is printed as stored. The
                                        ' code and payment code that follow it go through catalog
                                        ' lookups instead.
                                        If Utilities.CStr2(documentoRelacionado.NumeroPedimentoVinculado, "") <> "" Then

                                            .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA,
                                                   "Número pedimento vínculado",
                                                   "Linked pedimento number")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                                      PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                            .AddCell(TextCell(documentoRelacionado.NumeroPedimentoVinculado, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                                      PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                            b += 2
                                        End If

                                        ' The pedimento code and the payment code use two
                                        ' different catalogs: GetClavePedimentoGCEH for this one
                                        ' and GetClavePagoPedimento for the next.
                                        If Utilities.CStr2(documentoRelacionado.ClavePedimentoVinculado, "") <> "" Then
                                            ' The code is printed even if the catalog has no entry
                                            ' for it. In that case the cell reads the code
                                            ' followed by " - " and nothing else.
                                            Dim c_ClavePedimento As DBCatalogos.c_ClavePedimento_GCEH = DBCatalogos.GetClavePedimentoGCEH(
                                            documentoRelacionado.ClavePedimentoVinculado)
                                            Dim v As String = If(c_ClavePedimento IsNot Nothing, c_ClavePedimento.Descripcion, "")


                                            .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA,
                                                    "Clave pedimento vínculado",
                                                    "Pedimento linked code")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                                       PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                            ' The cell text is the stored code, then " - ", then
                                            ' v, so it shows both the raw code and its catalog
                                            ' meaning.
                                            .AddCell(TextCell(documentoRelacionado.ClavePedimentoVinculado + " - " + v, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                                       PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                            b += 2
                                        End If

                                        ' The payment code is tested through CStr2 like the other
                                        ' text fields, so the pair is left out when that yields
                                        ' "".
                                        If Utilities.CStr2(documentoRelacionado.ClavePagoPedimentoVinculado, "") <> "" Then
                                            ' This uses the same pattern as the pedimento code. A
                                            ' missing catalog entry leaves only the code and " -
                                            ' ".
                                            Dim c_ClavePagoPedimento As DBCatalogos.c_ClavePagoPedimento = DBCatalogos.GetClavePagoPedimento(
                                            documentoRelacionado.ClavePagoPedimentoVinculado)
                                            Dim w As String = If(c_ClavePagoPedimento IsNot Nothing, c_ClavePagoPedimento.Descripcion, "")
                                            .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA,
                                                    "Clave pago pedimento vínculado",
                                                    "Payment code pedimento linked")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                                       PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                            ' The cell text is the stored payment code, then " -
                                            ' ", then w.
                                            .AddCell(TextCell(documentoRelacionado.ClavePagoPedimentoVinculado + " - " + w, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                                       PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                            b += 2
                                        End If

                                        ' IVA paid on the pedimento uses the -1 rule like the
                                        ' other amounts.
                                        If documentoRelacionado.MontoIVAPedimento <> -1 Then
                                            .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA,
                                                "Monto IVA pedimento",
                                                "VAT amount pedimento")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                                    PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                            .AddCell(TextCell(Dec2Str(documentoRelacionado.MontoIVAPedimento, DecimalDigits,
                                                    CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                                    PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                            b += 2
                                        End If

                                        ' This is the last optional field. Every pair above it
                                        ' must already be counted in b before the padding loop
                                        ' reads it.
                                        If documentoRelacionado.OtrosImpuestosPagadosPedimento <> -1 Then
                                            .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA,
                                               "Otros impuestos pagados pedimento",
                                               "Other taxes paid pedimento")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                                   PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                            .AddCell(TextCell(Dec2Str(documentoRelacionado.OtrosImpuestosPagadosPedimento,
                                                   DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                                   PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                            ' This is the last b += 2. Any new field must be added
                                            ' before the padding loop and raise b by the number of
                                            ' cells it adds.
                                            b += 2
                                        End If

                                        'Agregamos los espacios necesarios para completar la última linea
                                        Dim counter As Integer = b Mod .NumberOfColumns
                                        ' b is always even because every field adds a label cell
                                        ' and a value cell, so counter is 0 or 2 and this loop
                                        ' adds counter + 1 filler cells. With the three fixed
                                        ' fields only, b = 6, counter = 2 and three blanks are
                                        ' added. With two optional fields as well, b = 10 and
                                        ' three are added. With one optional field, b = 8, counter
                                        ' = 0 and one blank is added. If the cell count per field
                                        ' changes, recheck this arithmetic.
                                        For i As Integer = 0 To counter
                                            ' Filler cells use the value colors and the same
                                            ' border switch, so they look like empty value cells.
                                            ' Space(1) gives each of them a single space as its
                                            ' text.
                                            .AddCell(TextCell(Space(1), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                                    PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                        Next
                                    End With
                                    ' The related document table enters the container only after
                                    ' its padding, so each document's table is complete before the
                                    ' next one starts.
                                    table.AddCell(DocumentoRelacionadoErogacion)
                                Next
                            End If
                        End If
                        ' n restarts for each expenditure, so activities are numbered from 1 under
                        ' each one.
                        Dim n As Integer = 0
                        ' Activities follow all related documents of the same expenditure and come
                        ' before its cost centers.
                        If Not erogacion.Actividades Is Nothing Then
                            If erogacion.Actividades.Count > 0 Then
                                For Each actividad As GastosHidrocarburosErogacionActividades In erogacion.Actividades
                                    ' n is raised before the title is built, so the first activity
                                    ' reads "ACTIVIDAD 1".
                                    n += 1
                                    ' Each activity gets a 100/472 table with a title row and a
                                    ' single pair for the related activity.
                                    Dim ActividadesErogacion As PdfPTable = NewPdfTable(572, New Single() {100, 472}, 0, 0, False)
                                    With ActividadesErogacion

                                        .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA,
                                                    "ACTIVIDAD " & n,
                                                    "ACTIVITY " & n)), 1, 7, 1,
                                                    PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, bordes, 1,
                                                    PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                                        ' A missing catalog entry leaves the activity description
                                        ' empty, and the cell shows just the code and " - ".
                                        Dim c_Actividad As DBCatalogos.c_Actividad = DBCatalogos.GetActividad(actividad.ActividadRelacionada)
                                        Dim i As String = If(c_Actividad IsNot Nothing, c_Actividad.Actividad_Petrolera, "")
                                        .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA,
                                                    "Actividad relacionada",
                                                    "Related activity")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                                     PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                        ' The cell text is the stored activity code, then " - ",
                                        ' then the catalog's Actividad_Petrolera text.
                                        .AddCell(TextCell(actividad.ActividadRelacionada + " - " + i, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                                     PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    End With

                                    ' The activity table goes in before its subactivity table, so
                                    ' the subactivities print directly under the activity they
                                    ' belong to.
                                    table.AddCell(ActividadesErogacion)

                                    Dim m As Integer = 0
                                    ' An activity whose SubActividades is Nothing or empty adds
                                    ' nothing to the container after its own table.
                                    If Not actividad.SubActividades Is Nothing Then
                                        ' The subactivity table is created only when there is at
                                        ' least one subactivity, so an activity without any gets
                                        ' no header either.
                                        If (actividad.SubActividades.Count > 0) Then
                                            ' Two columns (200 + 372 = 572) take one subactivity
                                            ' and its tasks per row, under a header row of two
                                            ' bold labels.
                                            Dim SubActividadesTareas As PdfPTable = NewPdfTable(572, New Single() {200, 372}, 0, 0, False)
                                            ' The title row and two column labels come first. Each
                                            ' subactivity then fills one row, with its code cell
                                            ' on the left and its tasks cell on the right.
                                            With SubActividadesTareas
                                                .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA,
                                                    "SUBACTIVIDADES Y TAREAS RELACIONADAS ",
                                                    "SUBACTIVITIES AND RELATED ASKS ")), 1, 7, 1,
                                                    PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, bordes, 1,
                                                    PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                                                ' These two column labels pass 1 as the second
                                                ' argument, like title rows, unlike the label cells
                                                ' elsewhere, which pass 0. They still use the
                                                ' ComplementosEtiquetas colors.
                                                .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA,
                                                    "Subactividad relacionada",
                                                    "Related subactivity")), 1, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                                     PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                                .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA,
                                                    "Tareas relacionadas",
                                                    "Related asks")), 1, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                                     PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))


                                                ' Every pass adds exactly two cells, the subactivity
                                                ' and then either its task list or a blank, so the
                                                ' rows of the two-column grid never shift.
                                                For Each subActividad As GastosHidrocarburosErogacionActividadesSubActividades In actividad.SubActividades
                                                    m += 1
                                                    ' A missing catalog entry gives an empty
                                                    ' description, and the cell shows the code followed
                                                    ' by " - ".
                                                    Dim c_SubActividad As DBCatalogos.c_SubActividad = DBCatalogos.GetSubActividad(subActividad.SubActividadRelacionada)
                                                    ' k holds Descripcion_SubActividad_Petrolera, or ""
                                                    ' when GetSubActividad returns Nothing.
                                                    Dim k As String = If(c_SubActividad IsNot Nothing, c_SubActividad.Descripcion_SubActividad_Petrolera, "")
                                                    .AddCell(TextCell(subActividad.SubActividadRelacionada + " - " + k, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                                           PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                                                    ' l counts the tasks of this subactivity and
                                                    ' restarts at 0 for each one. The loop below reads
                                                    ' it to decide whether a line break goes before the
                                                    ' task.
                                                    Dim l As Integer = 0
                                                    If Not subActividad.Tareas Is Nothing Then
                                                        If (subActividad.Tareas.Count > 0) Then
                                                            ' All tasks of one subactivity are gathered in one
                                                            ' StringBuilder and go into a single cell, not one
                                                            ' cell each.
                                                            Dim GastosHidrocarburosroaSubActividadesRelacionadasTareas As StringBuilder = New StringBuilder
                                                            For Each tarea As GastosHidrocarburosErogacionActividadesSubActividadesTareas In subActividad.Tareas
                                                                l += 1
                                                                ' A task with no catalog entry still prints its
                                                                ' code, followed by " - " and an empty description.
                                                                Dim c_Tarea As DBCatalogos.c_Tarea = DBCatalogos.GetTarea(tarea.TareaRelacionada)
                                                                ' descripcionTarea falls back to "" when GetTarea
                                                                ' returns Nothing, so the task line still shows its
                                                                ' code.
                                                                Dim descripcionTarea As String = If(c_Tarea IsNot Nothing, c_Tarea.Descripcion_Tarea, "")
                                                                ' The first task is written without a leading line
                                                                ' break. Every later task starts on a new line, so
                                                                ' the cell lists one indented task per line.
                                                                If l = 1 Then
                                                                    ' For two tasks with codes A and B, the text is "  A
                                                                    ' - description", then a line break, then "  B -
                                                                    ' description". No break follows the last task.
                                                                    GastosHidrocarburosroaSubActividadesRelacionadasTareas _
                                                                        .Append("  ").Append(tarea.TareaRelacionada.ToString + " - " + descripcionTarea)
                                                                Else
                                                                    ' AppendLine adds Environment.NewLine before the
                                                                    ' two-space indent of each later task.
                                                                    GastosHidrocarburosroaSubActividadesRelacionadasTareas _
                                                                        .AppendLine().Append("  ").Append(tarea.TareaRelacionada.ToString + " - " + descripcionTarea)
                                                                End If

                                                            Next
                                                            ' The tasks cell is added once, after the loop, so
                                                            ' the right column holds the whole list for this
                                                            ' subactivity.
                                                            .AddCell(TextCell(GastosHidrocarburosroaSubActividadesRelacionadasTareas.ToString, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                                              PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                                        Else
                                                            ' An empty Tareas list gets the same blank cell as a
                                                            ' Nothing list, which keeps the row at two cells.
                                                            .AddCell(TextCell(Space(1), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                                                PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                                        End If
                                                    Else
                                                        ' When Tareas is Nothing, one blank cell stands in
                                                        ' the tasks column, so the next subactivity still
                                                        ' starts in the left column of the two-column grid.
                                                        .AddCell(TextCell(Space(1), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                                                PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                                    End If

                                                Next
                                            End With
                                            ' The subactivity table follows its activity table and
                                            ' comes before the next activity's table.
                                            table.AddCell(SubActividadesTareas)
                                        End If
                                    End If
                                Next
                            End If
                        End If


                        ' p numbers the cost centers from 1 within each expenditure.
                        Dim p As Integer = 0
                        ' Cost centers are the last block of each expenditure, after all of its
                        ' related documents and activities.
                        If Not erogacion.CentroCostos Is Nothing Then
                            If erogacion.CentroCostos.Count > 0 Then
                                For Each centroCosto As GastosHidrocarburosErogacionCentroCostos In erogacion.CentroCostos
                                    ' p is raised before the title is built, so the first cost
                                    ' center reads "CENTRO COSTOS 1".
                                    p += 1
                                    ' Each cost center gets a 100/472 table with a title row and
                                    ' one pair for its field.
                                    Dim CentroCostosErogacion As PdfPTable = NewPdfTable(572, New Single() {100, 472}, 0, 0, False)
                                    With CentroCostosErogacion
                                        .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA,
                                                    "CENTRO COSTOS " & p,
                                                    "CENTER COSTS " & p)), 1, 7, 1,
                                                    PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, bordes, 1,
                                                    PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                                        .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA,
                                               "Campo",
                                               "Field")), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                                PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                        ' Campo is printed as stored, with no catalog lookup.
                                        .AddCell(TextCell(centroCosto.Campo, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                                PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    End With

                                    ' Each cost center table is added before its deposit table, so
                                    ' the deposits and wells print under the field they belong to.
                                    table.AddCell(CentroCostosErogacion)

                                    Dim q As Integer = 0
                                    If Not centroCosto.Yacimientos Is Nothing Then
                                        ' The deposit table is built only when there is at least
                                        ' one deposit. A cost center without deposits shows just
                                        ' its field table.
                                        If centroCosto.Yacimientos.Count > 0 Then
                                            ' Two equal columns (286 + 286 = 572) pair each
                                            ' deposit with its wells, one deposit per row.
                                            Dim YacimientosPozos As PdfPTable = NewPdfTable(572, New Single() {286, 286}, 0, 0, False)
                                            ' The title row and two column labels come first, then
                                            ' one row per deposit.
                                            With YacimientosPozos
                                                .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA,
                                                    "YACIMIENTOS Y POZOS ",
                                                    "DEPOSITS AND OIL WELLS ")), 1, 7, 1,
                                                    PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, bordes, 1,
                                                    PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                                                .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA,
                                               "Yacimiento",
                                               "Deposit")), 1, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                                PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                                .AddCell(TextCell(CStr(IIf(Lang = LangSel.SPA,
                                               "Pozos",
                                               "Oil wells")), 1, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                                PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                                ' Each deposit adds its name cell first, and the
                                                ' wells cell or a blank follows, so every pass adds
                                                ' two cells.
                                                For Each YacimientosPozo As GastosHidrocarburosErogacionCentroCostosYacimientos In centroCosto.Yacimientos
                                                    q += 1
                                                    ' The deposit name is printed as stored and always
                                                    ' takes the left column.
                                                    .AddCell(TextCell(YacimientosPozo.Yacimiento, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                                               PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                                                    Dim r As Integer = 0
                                                    If Not YacimientosPozo.Pozos Is Nothing Then
                                                        ' An empty Pozos list falls to the blank cell below,
                                                        ' just as a Nothing list does.
                                                        If (YacimientosPozo.Pozos.Count > 0) Then
                                                            ' Wells are joined on a single line, each one
                                                            ' preceded by two spaces. A well whose Pozo is
                                                            ' Nothing adds just the two spaces.
                                                            Dim GastosHidrocarburoseroYacimientosRelacionadosPozos As StringBuilder = New StringBuilder
                                                            For Each pozo As GastosHidrocarburosErogacionCentroCostosYacimientosPozos In YacimientosPozo.Pozos
                                                                r += 1
                                                                If r = 1 Then
                                                                    GastosHidrocarburoseroYacimientosRelacionadosPozos _
                                                                    .Append("  ").Append(If(pozo.Pozo IsNot Nothing, pozo.Pozo.ToString(), ""))
                                                                Else
                                                                    GastosHidrocarburoseroYacimientosRelacionadosPozos _
                                                                    .Append("  ").Append(If(pozo.Pozo IsNot Nothing, pozo.Pozo.ToString(), ""))
                                                                End If
                                                            Next
                                                            ' The wells cell is added once, after the loop, so
                                                            ' the right column holds every well of this deposit.
                                                            .AddCell(TextCell(GastosHidrocarburoseroYacimientosRelacionadosPozos.ToString, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                                                       PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                                        Else
                                                            .AddCell(TextCell(Space(1), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                                            PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                                        End If
                                                    Else
                                                        ' When Pozos is Nothing, a blank cell fills the
                                                        ' wells column, so the next deposit still lines up
                                                        ' under "Yacimiento".
                                                        .AddCell(TextCell(Space(1), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1,
                                                        PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                                    End If
                                                Next
                                            End With
                                            ' The deposit table follows its cost center table and
                                            ' comes before the next cost center's table.
                                            table.AddCell(YacimientosPozos)
                                        End If

                                    End If
                                Next
                            End If
                        End If

                    Next
                End If
            End If
        End With
        ' The container holds only nested tables. The caller places it in the document as a single
        ' block.
        Return table
    End Function


End Class
