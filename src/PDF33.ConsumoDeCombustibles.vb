' Renders the fuel-consumption complement of a CFDI 3.3 voucher as PDF tables. A two-column header
' table holds the operation type, account number, an optional subtotal and the total. A ten-column
' table below it has one row per fuel concept. Both tables are nested, in that order, inside an
' outer table that the function returns for the caller to place. Labels switch between Spanish and
' English on Lang. Every cell shares one border choice and the label layout colors, while title
' rows take the title layout colors.
Option Explicit On

Imports System.Text
Imports iTextSharp.text.pdf
Partial Public Class PDF33


#Region "PDF COMPLEMENTOS"
    ''' <summary>
    ''' Reads only c.Complemento.ConsumoDeCombustibles and dereferences it without a check, as it
    ''' does each concept and each tax entry, so all of them are assumed present when the method is
    ''' called.
    ''' </summary>
    Private Function GetPdfConsumoDeCombustibles(c As CFDI3_3.Comprobante33) As PdfPTable
        ' The single Bordes flag of the label layout decides the borders of every cell built here,
        ' the two title rows included.
        Dim bordes As Integer = If(PDFLayout.ComplementosEtiquetas.Bordes, ALLBORDERS, NOBORDERS)
        Dim T33 As PdfPTable = NewPdfTable(572, Nothing, 0, 0, False)
        ' The widths 100 + 472 add up to the full 572, and each label/value pair below fills
        ' exactly one row, so labels stay in the narrow left column.
        Dim tEncabezado As PdfPTable = NewPdfTable(572, {100, 472}, 0, 0, False)
        Dim tConceptos As PdfPTable
        'Encabezado
        With tEncabezado
            ' Spanning .NumberOfColumns (both columns) makes the title take a row of its own, so
            ' the first pair starts on a fresh row.
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "CONSUMO DE COMBUSTIBLES", "CONSUMPTION OF FUELS"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo Operación", "Operation Type"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            .AddCell(TextCell(c.Complemento.ConsumoDeCombustibles.tipoOperacion, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Número de Cuenta", "Account Number"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            .AddCell(TextCell(c.Complemento.ConsumoDeCombustibles.numeroDeCuenta, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            ' The subtotal pair is written only when CStr2 yields non-empty text. Because it adds
            ' two cells, a whole row, skipping it still leaves the Total pair aligned.
            If CStr2(c.Complemento.ConsumoDeCombustibles.subTotal, "") <> "" Then
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Subtotal", "Subtotal"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(Dec2Str(CDec(c.Complemento.ConsumoDeCombustibles.subTotal), DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Total", "Total"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            ' Total has no such guard: it is always converted with CDec and formatted with the
            ' same DecimalDigits and CurrencySymbol as the subtotal.
            .AddCell(TextCell(Dec2Str(CDec(c.Complemento.ConsumoDeCombustibles.total), DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
        End With
        ' The header table goes into the outer table first, which puts it above the concepts table
        ' in the output.
        T33.AddCell(tEncabezado)

        ' The ten widths add up to the same 572 as the header: 57+40+57+57+40+57+57+57+60+90 =
        ' 572. The widest column, 90, is the last one, which holds the multi-line tax text.
        tConceptos = NewPdfTable(572, {57, 40, 57, 57, 40, 57, 57, 57, 60, 90}, 0, 0, False)
        With tConceptos
            ' The title spans all ten columns. The ten header cells that follow fill exactly one
            ' row, in the same order the data cells of each concept are added.
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "CONCEPTOS DE CONSUMO DE COMBUSTIBLES", "CONCEPTS OF CONSUMPTION OF FUELS"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Identificador", "Identifier"), 1, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Fecha", "Date"), 1, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "RFC", "Key"), 1, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Clave Estación", "Station Key"), 1, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Cantidad", "Quantity"), 1, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Nombre Combustible", "Fuel Name"), 1, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Folio Operación", "Folio Operation"), 1, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Valor Unitario", "Unit Price"), 1, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Importe", "Amount"), 1, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Determinados", "Determined Items"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            ' With no concepts, whether the list is Nothing or empty, the table keeps only its
            ' title and header row.
            If c.Complemento.ConsumoDeCombustibles.Conceptos IsNot Nothing AndAlso c.Complemento.ConsumoDeCombustibles.Conceptos.Count > 0 Then
                For Each cdc As ConceptoConsumoDeCombustibles In c.Complemento.ConsumoDeCombustibles.Conceptos
                    .AddCell(TextCell(cdc.identificador, 1, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    ' The date is rendered by a plain CStr conversion rather than through Dec2Str
                    ' or any layout setting.
                    .AddCell(TextCell(CStr(cdc.fecha), 1, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(cdc.rfc, 1, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(cdc.claveEstacion, 1, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    ' Quantity is fixed at three decimals with an empty currency symbol, unlike
                    ' the monetary columns, which follow DecimalDigits.
                    .AddCell(TextCell(Dec2Str(cdc.cantidad, 3, "", False), 1, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(cdc.nombreCombustible, 1, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(cdc.folioOperacion, 1, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    ' Unit price and amount use the same DecimalDigits and CurrencySymbol as the
                    ' header totals, so all money on the block is formatted alike.
                    .AddCell(TextCell(Dec2Str(cdc.valorUnitario, DecimalDigits, CurrencySymbol, False), 1, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(Dec2Str(cdc.importe, DecimalDigits, CurrencySymbol, False), 1, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    ' Two-column-free grid rule: the nine cells above plus this one, blank when
                    ' there are no tax entries, are what fill a concept row, so any cell added or
                    ' dropped here changes where the next concept's cells land.
                    If cdc.Determinados IsNot Nothing AndAlso cdc.Determinados.Count > 0 Then
                        ' Collects every tax entry of this concept into the text of a single cell.
                        Dim s As New StringBuilder
                        For Each dt As Determinado In cdc.Determinados
                            ' The break is added only before the second and later entries, so the
                            ' text never starts with a blank line. For example, two entries give
                            ' eight lines: a "Detalles:" line plus three indented lines for each
                            ' entry.
                            If s.Length > 0 Then s.AppendLine()
                            s.Append(IIf(Lang = LangSel.SPA, "Detalles:", "Details:"))
                            ' Impuesto and tasa are appended as stored; only the amount on the
                            ' next lines goes through Dec2Str.
                            s.AppendLine.Append("  ").Append(IIf(Lang = LangSel.SPA, "Impuesto = ", "Tax = ")).Append(dt.impuesto)
                            s.AppendLine.Append("  ").Append(IIf(Lang = LangSel.SPA, "Tasa = ", "Rate = ")).Append(dt.tasa)
                            s.AppendLine.Append("  ").Append(IIf(Lang = LangSel.SPA, "Importe = ", "Amount = ")).Append(Dec2Str(dt.importe, DecimalDigits, CurrencySymbol, False))
                        Next
                        ' However many tax entries there are, they land in one cell, so each
                        ' concept still takes exactly one row of ten cells.
                        .AddCell(TextCell(s.ToString, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    Else
                        .AddCell(TextCell("", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If
                Next
            End If
        End With
        ' The concepts table is the second and last cell added, and the outer table is returned
        ' with no page placement done here.
        T33.AddCell(tConceptos)
        Return T33
    End Function

#End Region

End Class
