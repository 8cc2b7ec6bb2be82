' Builds the local-taxes block of the invoice PDF as one iTextSharp table row with retentions on
' the left and transfers on the right. Each side is its own three-column table listing rate, tax
' name and amount per entry, then a total row. When a list is Nothing, a blank cell takes its
' place so the outer row still gets exactly three cells. Border colours and fills come from the
' shared PDFLayout settings, and labels switch between Spanish and English on Lang.
Imports iTextSharp.text.pdf

Partial Public Class PDF33

    ''' <summary>
    ''' Expects c.Complemento.ImpuestosLocales to be present, because only its two lists are checked
    ''' for Nothing. The caller places the returned table in the page.
    ''' </summary>
    Private Function GetPdfImpLocal(ByVal c As CFDI3_3.Comprobante33) As PdfPTable
        ' Zero draws no border. The Bordes flag switches on all borders for the title, header and
        ' entry cells, but the total rows always pass NO_BORDER.
        Dim CellBorde As Integer = 0
        If PDFLayout.ComplementosEtiquetas.Bordes Then CellBorde = ALLBORDERS

        ' Column widths are 284, 4 and 284, which add up to the 572 table width. The retentions
        ' table, a 4-point spacer and the transfers table fill these slots left to right.
        Dim tImpLoc As PdfPTable = NewPdfTable(572.0F, New Single() {568.0F / 2, 8.0F / 2, 568.0F / 2}, 0.0F, 0.0F, False)
        With tImpLoc

            Dim tRetIVA As PdfPTable
            Dim tTras As PdfPTable
            ' Builds the left slot from the retentions list when it exists.
            If c.Complemento.ImpuestosLocales.RetencionesLocales IsNot Nothing Then
                ' The inner table is 284 wide, matching the outer column it goes into. Its widths
                ' 93/95/95 are relative, so they are scaled to fit.
                tRetIVA = NewPdfTable(568.0F / 2, New Single() {93.0F, 95.0F, 95.0F}, 0.0F, 0.0F, False)
                With tRetIVA
                    ' The title spans .NumberOfColumns (3) columns, so it takes a full row on its
                    ' own before the three header cells.
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA,
                                "IMPUESTOS LOCALES RETENCIONES",
                                "LOCAL TAX RETENTIONS"), 1, 7.0F, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita,
                                PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, CellBorde, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde,
                                     2.0F, 0.0F, 2.0F, 2.0F, .NumberOfColumns))
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tasa", "Rate"), CellAlign.Left, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, CellBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Impuesto", "Tax"), CellAlign.Left, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, CellBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Importe", "Amount"), CellAlign.Right, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, CellBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                    ' Each entry adds exactly three cells, so rows stay lined up with the rate,
                    ' tax and amount headers.
                    For Each re As RetencionLocal In c.Complemento.ImpuestosLocales.RetencionesLocales
                        ' No currency symbol is passed, and a percent sign is appended, so the
                        ' rate shows as a bare number followed by "%".
                        .AddCell(TextCell(Dec2Str(re.TasadeRetencion, 2, "", False) & "%", CellAlign.Left, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, CellBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                        .AddCell(TextCell(re.ImpLocRetenido, CellAlign.Left, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, CellBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                        .AddCell(TextCell(Dec2Str(re.Importe, 2, CurrencySymbol, False), CellAlign.Right, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, CellBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                    Next
                    ' The total row leaves the rate column blank. The figure printed is
                    ' TotaldeRetenciones from the document, not a sum of the rows above.
                    .AddCell(TextCell("", CellAlign.Left, 7.0F, 0, BLACK, WHITE, CellBorder.NO_BORDER, 1, GRAY, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                    .AddCell(TextCell("Total", CellAlign.Left, 7.0F, 1, BLACK, WHITE, CellBorder.NO_BORDER, 1, GRAY, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                    .AddCell(TextCell(Dec2Str(c.Complemento.ImpuestosLocales.TotaldeRetenciones, 2, CurrencySymbol, False), CellAlign.Right, 7.0F, 0, BLACK, WHITE, CellBorder.NO_BORDER, 1, GRAY, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                End With
                ' The finished inner table becomes a single cell in the left slot.
                .AddCell(tRetIVA)
                ' This blank fills the 4-point spacer column.
                .AddCell(TextCell("", CellAlign.Left, 7.0F, 0, BLACK, WHITE, CellBorder.NO_BORDER, 1, GRAY, 2.0F, 0.0F, 2.0F, 2.0F, 1))
            Else
                ' With no retentions, two blanks are added, one for the empty left slot and one
                ' for the spacer. This keeps the transfers table in the third column.
                .AddCell(TextCell("", CellAlign.Left, 7.0F, 0, BLACK, WHITE, CellBorder.NO_BORDER, 1, GRAY, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                .AddCell(TextCell("", CellAlign.Left, 7.0F, 0, BLACK, WHITE, CellBorder.NO_BORDER, 1, GRAY, 2.0F, 0.0F, 2.0F, 2.0F, 1))
            End If

            ' Same layout as the retentions side, filled from the transfers list and its own
            ' total.
            If c.Complemento.ImpuestosLocales.TrasladosLocales IsNot Nothing Then
                tTras = NewPdfTable(568.0F / 2, New Single() {93.0F, 95.0F, 95.0F}, 0.0F, 0.0F, False)

                With tTras
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA,
                                "IMPUESTOS LOCALES TRASLADOS",
                                "LOCAL TAX TRANSFERS"), 1, 7.0F, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita,
                                PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, CellBorde, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde,
                                      2.0F, 0.0F, 2.0F, 2.0F, .NumberOfColumns))
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tasa", "Rate"), CellAlign.Left, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, CellBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Impuesto", "Tax"), CellAlign.Left, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, CellBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Importe", "Amount"), CellAlign.Right, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, CellBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                    For Each re As TrasladoLocal In c.Complemento.ImpuestosLocales.TrasladosLocales
                        .AddCell(TextCell(Dec2Str(re.TasadeTraslado, 2, "", False) & "%", CellAlign.Left, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, CellBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                        .AddCell(TextCell(re.ImpLocTrasladado, CellAlign.Left, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, CellBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                        .AddCell(TextCell(Dec2Str(re.Importe, 2, CurrencySymbol, False), CellAlign.Right, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, CellBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                    Next
                    ' The total comes from TotaldeTraslados on the document rather than being
                    ' added up here.
                    .AddCell(TextCell("", CellAlign.Left, 7.0F, 0, BLACK, WHITE, CellBorder.NO_BORDER, 1, GRAY, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                    .AddCell(TextCell("Total", CellAlign.Left, 7.0F, 1, BLACK, WHITE, CellBorder.NO_BORDER, 1, GRAY, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                    .AddCell(TextCell(Dec2Str(c.Complemento.ImpuestosLocales.TotaldeTraslados, 2, CurrencySymbol, False), CellAlign.Right, 7.0F, 0, BLACK, WHITE, CellBorder.NO_BORDER, 1, GRAY, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                End With

                ' This is the third and last cell, so it completes the outer row and no spacer
                ' follows.
                .AddCell(tTras)
            Else
                ' A blank right slot completes the row when there are no transfers.
                .AddCell(TextCell("", CellAlign.Left, 7.0F, 0, BLACK, WHITE, CellBorder.NO_BORDER, 1, GRAY, 2.0F, 0.0F, 2.0F, 2.0F, 1))
            End If
        End With

        ' When both lists are Nothing, the table still holds one row of three empty cells.
        Return tImpLoc

    End Function

End Class
