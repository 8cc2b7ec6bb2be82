' Renders the local-tax complement of a version 4.0 comprobante as a PDF table. GetPdfImpLocal
' builds a three-column outer row: a retentions subtable on the left, a narrow gap, and a
' transfers subtable on the right. Each subtable has a title row, a header row, one row per tax
' entry and a total row. Labels follow Lang, and colors and borders come from PDFLayout.
Imports CALNOFEN.DescargaDesk.CFDI4_0

Partial Public Class PDF40


    ''' <summary>
    ''' Requires c.Complemento.ImpuestosLocales to be set, since it is dereferenced without a check;
    ''' either list may be Nothing, and that side is then left blank.
    ''' </summary>
    Private Function GetPdfImpLocal(ByVal c As Comprobante40) As iTextSharp.text.pdf.PdfPTable

        ' The Bordes flag turns borders on or off for the title, header and entry cells; the total
        ' rows pass 0 regardless of this setting.
        Dim addBorder = If(PDFLayout.ComplementosEtiquetas.Bordes, ALLBORDERS, NOBORDERS)
        ' 284 + 4 + 284 adds up to the 572 table width; each side column matches the 284 width of
        ' a subtable, and the 4-wide middle column is the gap.
        Dim t0 = NewPdfTable(572, New Single() {284, 4, 284}, , , False)
        With t0
            ' The outer row needs three cells, so each branch adds both the left cell and the gap
            ' cell.
            If c.Complemento.ImpuestosLocales.RetencionesLocales IsNot Nothing Then
                Dim t1 = NewPdfTable(284, New Single() {93, 95, 95}, , , False)
                With t1
                    ' The title spans all three subtable columns by passing .NumberOfColumns.
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "IMPUESTOS LOCALES RETENCIONES", "LOCAL TAX RETENTIONS"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, addBorder, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tasa", "Rate"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, addBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Impuesto", "Tax"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, addBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Importe", "Amount"), 2, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, addBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                    ' An empty but non-Nothing list still produces the title, header and total
                    ' rows, just with no entry rows.
                    For Each i In c.Complemento.ImpuestosLocales.RetencionesLocales
                        ' The rate gets an empty symbol and a literal "%" appended, while the
                        ' amount cell uses CurrencySymbol.
                        .AddCell(TextCell(Dec2Str(i.TasadeRetencion, 2, "", False) & "%", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, addBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                        .AddCell(TextCell(i.ImpLocRetenido, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, addBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                        .AddCell(TextCell(Dec2Str(i.Importe, 2, CurrencySymbol, False), 2, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, addBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                    Next
                    ' The total row uses fixed BLACK, WHITE and GRAY instead of the layout colors.
                    ' The blank first cell puts "Total" under the tax column. The amount is the
                    ' stored TotaldeRetenciones, not a sum of the rows.
                    .AddCell(TextCell("", 0, 7, 0, BLACK, WHITE, 0, 1, GRAY, 2, 0, 2, 2))
                    .AddCell(TextCell("Total", 0, 7, 1, BLACK, WHITE, 0, 1, GRAY, 2, 0, 2, 2))
                    .AddCell(TextCell(Dec2Str(c.Complemento.ImpuestosLocales.TotaldeRetenciones, 2, CurrencySymbol, False), 2, 7, 0, BLACK, WHITE, 0, 1, GRAY, 2, 0, 2, 2))
                End With
                .AddCell(t1)
                ' This is the gap cell for the middle column.
                .AddCell(TextCell("", 0, 7, 0, BLACK, WHITE, 0, 1, GRAY, 2, 0, 2, 2))

            Else
                ' With no retentions, a blank left cell and then the gap cell are added, so the
                ' transfers table still lands in the right column.
                .AddCell(TextCell("", 0, 7, 0, BLACK, WHITE, 0, 1, GRAY, 2, 0, 2, 2))
                .AddCell(TextCell("", 0, 7, 0, BLACK, WHITE, 0, 1, GRAY, 2, 0, 2, 2))
            End If

            ' Same layout as the retentions table, reading TasadeTraslado, ImpLocTrasladado and
            ' TotaldeTraslados.
            If c.Complemento.ImpuestosLocales.TrasladosLocales IsNot Nothing Then
                Dim t2 = NewPdfTable(284, New Single() {93, 95, 95}, , , False)
                With t2
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "IMPUESTOS LOCALES TRASLADOS", "LOCAL TAX TRANSFERS"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, addBorder, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tasa", "Rate"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, addBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Impuesto", "Tax"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, addBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Importe", "Amount"), 2, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, addBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                    For Each i In c.Complemento.ImpuestosLocales.TrasladosLocales
                        .AddCell(TextCell(Dec2Str(i.TasadeTraslado, 2, "", False) & "%", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, addBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                        .AddCell(TextCell(i.ImpLocTrasladado, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, addBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                        .AddCell(TextCell(Dec2Str(i.Importe, 2, CurrencySymbol, False), 2, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, addBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                    Next
                    .AddCell(TextCell("", 0, 7, 0, BLACK, WHITE, 0, 1, GRAY, 2, 0, 2, 2))
                    .AddCell(TextCell("Total", 0, 7, 1, BLACK, WHITE, 0, 1, GRAY, 2, 0, 2, 2))
                    .AddCell(TextCell(Dec2Str(c.Complemento.ImpuestosLocales.TotaldeTraslados, 2, CurrencySymbol, False), 2, 7, 0, BLACK, WHITE, 0, 1, GRAY, 2, 0, 2, 2))
                End With
                .AddCell(t2)
            Else
                ' A blank right cell completes the three-cell row when there are no transfers.
                .AddCell(TextCell("", 0, 7, 0, BLACK, WHITE, 0, 1, GRAY, 2, 0, 2, 2))
            End If

        End With
        Return t0
    End Function


End Class
