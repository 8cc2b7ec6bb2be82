Imports CALNOFEN.DescargaDesk.Utilities
Imports System.Text

Partial Public Class PDF33
    ''' <summary>
    ''' Used below as the width, in points, of the Determinados column. That is the one column of
    ''' the concepts table whose cell can hold several lines per concept, so changing this value
    ''' widens or narrows only that column.
    ''' </summary>
    Private Const VERTICAL_NON_PRINTABLE_ZONE As Single = 90.0F

#Region "Campos privados"

#End Region

#Region "Complementos"

#Region "Consumo de Combustibles 1.1"
    ''' <summary>
    ''' Builds the fuel consumption section as a header table t1 followed by a concepts table t2,
    ''' both nested in one outer table. c.Complemento.ConsumoDeCombustibles11 is read without a
    ''' Nothing check, so the caller must call this only when that complement is present.
    ''' </summary>
    Private Function GetPdfConsumoDeCombustibles11(c As CFDI3_3.Comprobante33) As iTextSharp.text.pdf.PdfPTable
        ' The title cells also take their border switch from ComplementosEtiquetas.Bordes. Only
        ' their colours come from ComplementosEtiquetasTitulos.
        Dim _BorderOption As Integer = If(PDFLayout.ComplementosEtiquetas.Bordes, ALLBORDERS, NOBORDERS)

        ' The outer table only holds t1 and t2 as nested cells, so callers receive the whole
        ' section as one table.
        Dim _pdfCCombustibles = NewPdfTable(572.0F, Nothing, 0.0F, 0.0F, False)
        ' t1 is added before t2, and a PdfPTable places cells in the order they are added. The
        ' header pairs therefore print above the concepts grid. Swapping the two AddCell calls
        ' would swap the blocks on the page.
        With _pdfCCombustibles
            ' Two columns of label/value pairs, 100 + 472 = 572, the full table width. Each pair
            ' fills one row.
            Dim t1 = NewPdfTable(572.0F, New Single() {100.0F, 472.0F}, 0.0F, 0.0F, False)
            ' Worked count: the title fills row one. Tipo Operación, Número de Cuenta, an optional
            ' Subtotal and Total then each take one row. That gives five rows when a subtotal is
            ' present and four rows without one.
            With t1
                ' Spanning NumberOfColumns makes the title take the whole first row, whatever the
                ' column count.
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "CONSUMO DE COMBUSTIBLES 1.1", "CONSUMPTION OF FUELS 1.1"), 1, 7.0F, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, .NumberOfColumns))

                ' Labels use ColorNegrita and pass 1 as the fourth argument. Values use
                ' ColorNormal and pass 0. Every pair in this file keeps that split, so a change to
                ' the ComplementosEtiquetas style affects labels and values together.
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo Operación", "Operation Type"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                ' tipoOperacion and numeroDeCuenta skip the CStr2 emptiness test that guards
                ' subTotal. Their pairs are added even when the value is empty, so t1 never has
                ' fewer rows than the title plus three pairs.
                .AddCell(TextCell(c.Complemento.ConsumoDeCombustibles11.tipoOperacion, 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Número de Cuenta", "Account Number"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                ' The account number goes to the cell as stored. No formatting, padding or masking
                ' is applied to it here.
                .AddCell(TextCell(c.Complemento.ConsumoDeCombustibles11.numeroDeCuenta, 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))

                ' The label and its value are added together or not at all, so leaving out
                ' Subtotal keeps the pairs that follow aligned.
                If CStr2(c.Complemento.ConsumoDeCombustibles11.subTotal, "") <> "" Then
                    ' The label reads "Subtotal" in both branches of the IIf, so Lang does not
                    ' change this text.
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Subtotal", "Subtotal"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                    ' The value passes through Dec2Str with the instance's DecimalDigits and
                    ' CurrencySymbol. These are the same settings the money columns of t2 use, so
                    ' the header amounts and the concept amounts are formatted alike.
                    .AddCell(TextCell(Dec2Str(c.Complemento.ConsumoDeCombustibles11.subTotal, DecimalDigits, CurrencySymbol, False), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                End If

                ' Total has no emptiness test, so its pair is written on every call. Like
                ' Subtotal, its label is identical in both languages.
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Total", "Total"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                .AddCell(TextCell(Dec2Str(c.Complemento.ConsumoDeCombustibles11.total, DecimalDigits, CurrencySymbol, False), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))

            End With
            ' t1 becomes the first cell of the outer table. Nothing else is added to the outer
            ' table before it.
            .AddCell(t1)

            ' The eleven widths match the eleven header cells added below, with
            ' VERTICAL_NON_PRINTABLE_ZONE as the width of the last column, Determinados. PdfPTable
            ' fills columns left to right in the order cells are added, so each concept must add
            ' its cells in header order or later rows shift under the wrong headings.
            Dim t2 = NewPdfTable(572.0F, New Single() {57.0F, 40.0F, 57.0F, 57.0F, 40.0F, 57.0F, 57.0F, 57.0F, 60.0F, 60.0F, VERTICAL_NON_PRINTABLE_ZONE}, 0.0F, 0.0F, False)
            ' After the title and the header row, every row must hold exactly eleven cells: the
            ' ten fixed fields plus the Determinados cell chosen further down. Any branch that
            ' skipped a cell would shift all later concepts one column to the left.
            With t2
                ' The title passes .NumberOfColumns, here 11, as its last argument, so it takes
                ' the first row by itself before the headers start.
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "CONCEPTOS DE CONSUMO DE COMBUSTIBLES 1.1", "CONCEPTS OF CONSUMPTION OF FUELS 1.1"), 1, 7.0F, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, .NumberOfColumns))


                ' The header cells pass 1 as their second argument. The first ten value cells of
                ' each concept row pass the same value, so a heading and its column share that
                ' setting.
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Identificador", "Identifier"), 1, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Fecha", "Date"), 1, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "RFC", "Key"), 1, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Clave Estación", "Station Key"), 1, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Cantidad", "Quantity"), 1, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo combustible", "Fuel type"), 1, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Nombre Combustible", "Fuel Name"), 1, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Folio Operación", "Folio Operation"), 1, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Valor Unitario", "Unit Price"), 1, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Importe", "Amount"), 1, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                ' This heading passes 0 as the second argument where the other ten pass 1. The
                ' Determinados cells added later also pass 0, so the column is treated alike in
                ' its heading and its contents.
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Determinados", "Determined Items"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                ' When Conceptos is missing or empty, only the title and the header row are
                ' rendered.
                If c.Complemento.ConsumoDeCombustibles11.Conceptos IsNot Nothing Then
                    ' A For Each over an empty list adds nothing on its own. This Count test only
                    ' keeps the loop from being entered, and either way no concept row appears.
                    If c.Complemento.ConsumoDeCombustibles11.Conceptos.Count > 0 Then
                        ' Each concept adds eleven cells in header order. For example, three
                        ' concepts add 33 cells and form exactly three rows under the header row,
                        ' in the list's order.
                        For Each oCon In c.Complemento.ConsumoDeCombustibles11.Conceptos
                            ' identificador, fecha, rfc, claveEstacion, nombreCombustible and
                            ' folioOperacion are passed as stored, with no CStr2 test. The AddCell
                            ' call runs for each of them whatever the value, so each field still
                            ' takes its column.
                            .AddCell(TextCell(oCon.identificador, 1, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                            .AddCell(TextCell(oCon.fecha, 1, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                            .AddCell(TextCell(oCon.rfc, 1, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                            .AddCell(TextCell(oCon.claveEstacion, 1, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                            ' Quantity is shown with three decimals and no currency symbol. The
                            ' money columns use DecimalDigits and CurrencySymbol instead.
                            .AddCell(TextCell(Dec2Str(oCon.cantidad, 3, "", False), 1, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                            ' Descripcion is read from the lookup result with no Nothing test. The
                            ' catalog therefore has to return an entry for every tipoCombustible
                            ' that reaches this line. The column shows the catalog description,
                            ' not the code.
                            .AddCell(TextCell(DBCatalogos.GetClaveTipoCombustible(oCon.tipoCombustible).Descripcion, 1, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                            .AddCell(TextCell(oCon.nombreCombustible, 1, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                            .AddCell(TextCell(oCon.folioOperacion, 1, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                            ' Unit price and amount take DecimalDigits and CurrencySymbol. They
                            ' differ from the quantity column before them, which uses a fixed
                            ' three decimals and no symbol.
                            .AddCell(TextCell(Dec2Str(oCon.valorUnitario, DecimalDigits, CurrencySymbol, False), 1, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                            .AddCell(TextCell(Dec2Str(oCon.importe, DecimalDigits, CurrencySymbol, False), 1, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                            ' A concept whose Determinados is missing or empty adds an empty cell
                            ' for that column.
                            If oCon.Determinados IsNot Nothing AndAlso oCon.Determinados.Count > 0 Then
                                ' All Determinados entries of one concept go into a single
                                ' cell as one multiline string. Each entry adds a "Details:"
                                ' heading, then the tax, the rate or fee and the amount, each
                                ' on its own line indented by two spaces.
                                Dim strDetalle As New StringBuilder
                                ' Entries are read in list order, so the first Determinado of the
                                ' concept heads the cell's text.
                                For Each det In oCon.Determinados
                                    ' A break is added only between entries. The first entry
                                    ' starts the text with its heading directly, and each later
                                    ' heading begins on a fresh line. For example, two entries
                                    ' give eight lines with no leading or blank line.
                                    If strDetalle.Length > 0 Then strDetalle.AppendLine()
                                    strDetalle.Append(IIf(Lang = LangSel.SPA, "Detalles:", "Details:"))
                                    ' AppendLine returns the same StringBuilder, so one statement
                                    ' chains the line break, the two-space indent, the caption and
                                    ' the value. impuesto is turned into text with ToString before
                                    ' it is appended.
                                    strDetalle.AppendLine.Append("  ").Append(IIf(Lang = LangSel.SPA, "Impuesto = ", "Tax = ")).Append(det.impuesto.ToString)
                                    ' tasaOCuota is appended as it is, with no Dec2Str formatting.
                                    ' The amount on the next line goes through Dec2Str instead.
                                    strDetalle.AppendLine.Append("  ").Append(IIf(Lang = LangSel.SPA, "Tasa o cuota = ", "Rate or fee = ")).Append(det.tasaOCuota)
                                    ' The amount uses DecimalDigits and CurrencySymbol, the same
                                    ' formatting as the concept's own Importe column.
                                    strDetalle.AppendLine.Append("  ").Append(IIf(Lang = LangSel.SPA, "Importe = ", "Amount = ")).Append(Dec2Str(det.importe, DecimalDigits, CurrencySymbol, False))
                                Next
                                ' The whole multiline text is a single cell. When that cell is the
                                ' tallest, the concept row takes its height, so concepts with many
                                ' Determinados entries make taller rows.
                                .AddCell(TextCell(strDetalle.ToString, 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                            Else
                                ' The empty cell still counts as the eleventh, so the next concept
                                ' begins again in the Identificador column.
                                .AddCell(TextCell("", 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                            End If
                        Next
                    End If
                End If

            End With
            ' t2 is the second and last cell added to the outer table.
            .AddCell(t2)
        End With

        ' The caller receives the outer table, with t1 and t2 nested inside it in that order.
        Return _pdfCCombustibles
    End Function
#End Region

#Region "Divisas"
    ''' <summary>
    ''' Renders only the operation type of the Divisas complement. c.Complemento.Divisas is read
    ''' without a Nothing check, so it must be set.
    ''' </summary>
    Private Function GetPdfDivisas(c As CFDI3_3.Comprobante33) As iTextSharp.text.pdf.PdfPTable
        ' This uses the same border rule as the fuel section. ComplementosEtiquetas.Bordes picks
        ' ALLBORDERS or NOBORDERS once, and that choice applies to the title and to both cells of
        ' the pair.
        Dim _BorderOption As Integer = If(PDFLayout.ComplementosEtiquetas.Bordes, ALLBORDERS, NOBORDERS)

        ' 100 + 472 = 572, the full table width, giving one label/value pair per row.
        Dim _pdfDivisas = NewPdfTable(572.0F, New Single() {100, 472}, 0.0F, 0.0F, False)
        ' The table ends with exactly two rows: the spanning title, then the Tipo Operación label
        ' and its value.
        With _pdfDivisas
            ' Spanning .NumberOfColumns, here 2, gives the title its own full-width row above the
            ' pair.
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "DIVISAS", "FOREIGN EXCHANGE"), 1, 7.0F, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, .NumberOfColumns))

            ' The label follows Lang. The value beside it is shown in whatever form the complement
            ' holds it.
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo Operación", "Operation Type"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
            ' tipoOperacion is printed as stored, with no CStr2 test and no catalog lookup. The
            ' pair is therefore written even when the value is empty.
            .AddCell(TextCell(c.Complemento.Divisas.tipoOperacion, 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))

        End With

        ' The table is returned as built. The caller decides where it goes in the document.
        Return _pdfDivisas
    End Function
#End Region

#Region "Leyendas Fiscales 1.0"
    ''' <summary>
    ''' Renders one row per legend under a three-column header. c.Complemento.LeyendasFiscales must
    ''' be set, but its Leyendas list may be Nothing or empty, which leaves just the title and the
    ''' header.
    ''' </summary>
    Private Function GetPdfLeyendasFiscales(c As CFDI3_3.Comprobante33) As iTextSharp.text.pdf.PdfPTable
        ' The border choice is read once and reused for the title, the three headers and every
        ' legend cell.
        Dim _BorderOption As Integer = If(PDFLayout.ComplementosEtiquetas.Bordes, ALLBORDERS, NOBORDERS)

        ' 190 + 190 + 192 = 572, the full table width.
        Dim _pdfLeyendasFiscales = NewPdfTable(572.0F, New Single() {190.0F, 190.0F, 192.0F}, 0.0F, 0.0F, False)
        ' Rows are the spanning title, the three header cells, then one row per legend.
        With _pdfLeyendasFiscales

            ' The title spans all three columns through .NumberOfColumns, so the header cells
            ' start on a new row.
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "LEYENDAS FISCALES", "TAX LEGENDS"), 1, 7.0F, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, .NumberOfColumns))
            ' Header cells, like the legend cells, pass 0 as their second argument. They differ
            ' from the values only in the fourth argument and the colors.
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Disposición Fiscal", "Tax Provision"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Norma", "Rule"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Texto Leyenda", "Legend Text"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
            ' A Nothing list skips the loop, and the Count test below does the same for an empty
            ' one. Both cases leave only the title and the header row.
            If c.Complemento.LeyendasFiscales.Leyendas IsNot Nothing Then
                If c.Complemento.LeyendasFiscales.Leyendas.Count > 0 Then
                    ' Worked count: two legends add six cells, which fill exactly two rows after
                    ' the header, in the list's order.
                    For Each oConcepto In c.Complemento.LeyendasFiscales.Leyendas
                        ' Each of the three fields adds exactly one cell, even when CStr2 yields
                        ' an empty string, so every legend fills exactly one row.
                        .AddCell(TextCell(CStr2(oConcepto.disposicionFiscal, ""), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                        ' norma goes in the second column. CStr2 turns a missing value into an
                        ' empty string, so the cell is still added.
                        .AddCell(TextCell(CStr2(oConcepto.norma, ""), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                        ' The legend text sits in the last column, which is 192 points wide, two
                        ' points wider than the other two.
                        .AddCell(TextCell(CStr2(oConcepto.textoLeyenda, ""), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                    Next
                End If
            End If
        End With

        ' The finished table is returned to the caller unchanged.
        Return _pdfLeyendasFiscales

    End Function
#End Region

#Region "Donatarias"
    ''' <summary>
    ''' Renders three label/value rows for the donee authorization. c.Complemento.Donatarias is read
    ''' without a Nothing check, so it must be set.
    ''' </summary>
    Private Function GetPdfDonatarias(c As CFDI3_3.Comprobante33) As iTextSharp.text.pdf.PdfPTable
        ' One border setting, taken from ComplementosEtiquetas.Bordes, applies to the title and to
        ' all six label and value cells.
        Dim _BorderOption As Integer = If(PDFLayout.ComplementosEtiquetas.Bordes, ALLBORDERS, NOBORDERS)

        ' The columns 100 and 472 add up to 572, so each label/value pair fills one row. Three
        ' pairs plus the title give four rows.
        Dim _pdfDonatarias = NewPdfTable(572.0F, New Single() {100, 472}, 0.0F, 0.0F, False)
        With _pdfDonatarias
            ' The title spans both columns, so the first pair starts on the second row.
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "DONATARIAS", "DONATIONS"), 1, 7.0F, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, .NumberOfColumns))

            ' The label switches on Lang. The value beside it does not.
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "No. Autorización", "Authorization No."), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
            ' noAutorizacion, fechaAutorizacion and leyenda are passed as stored, with no CStr2
            ' test. All three pairs are written on every call, even with empty values.
            .AddCell(TextCell(c.Complemento.Donatarias.noAutorizacion, 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Fecha Autorización", "Authorization Date"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
            ' The authorization date goes straight to TextCell, and no date formatting is applied
            ' here.
            .AddCell(TextCell(c.Complemento.Donatarias.fechaAutorizacion, 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Leyenda", "Legend"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
            ' The legend is usually the longest value. The 472-point value column gives it the
            ' widest space in the table.
            .AddCell(TextCell(c.Complemento.Donatarias.leyenda, 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, _BorderOption, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
        End With

        ' The table is returned as built.
        Return _pdfDonatarias
    End Function
#End Region

#End Region

End Class
