Imports System.Text
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class PDF40

    ''' <summary>
    ''' Builds the grocery voucher block: a three-column summary with operation type, employer
    ''' registration, account number and total, then a seven-column concept table when concepts
    ''' exist. c.Complemento.ValesDeDespensa is read without a null check, so callers must pass
    ''' an invoice that has it.
    ''' </summary>
    Private Function GetPdfValesDeDespensa(c As CFDI4_0.Comprobante40) As PdfPTable
        ' One layout flag switches borders for every cell, titles included, to either all four
        ' edges or none.
        Dim borders As Integer = If(PDFLayout.ComplementosEtiquetas.Bordes, ALLBORDERS, NOBORDERS)

        ' The outer table is what the caller receives. The summary table and, when there are
        ' concepts, the concept table are each added to it as a single cell, in that order, so the
        ' two blocks stack vertically.
        Dim NestedPT As PdfPTable = NewPdfTable(572.0F, Nothing, 0.0F, 0.0F, False)
        With NestedPT

            ' 190 + 190 + 192 = 572, the full table width. The rows are the title, three
            ' labels, three values, then blank/Total/amount.
            Dim nested1 As PdfPTable = NewPdfTable(572.0F, New Single() {190.0F, 190.0F, 192.0F}, 0.0F, 0.0F, False)

            ' The summary grid takes twelve cells in all: one title spanning three columns, then
            ' three rows of three. Every row is full, which matters because iTextSharp draws a row
            ' only once all of its columns have cells.
            With nested1

                ' Passing .NumberOfColumns as the span makes the title fill the whole first
                ' row.
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "VALES DE DESPENSA", "PANTRY VOUCHERS"), Alineacion.Centro, 7.0F, FontStyle.Bold, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, .NumberOfColumns))
                ' The three labels are added in the same order as the three values below:
                ' operation type, employer registration, account number. Each value lands under
                ' its label only because the two sequences match.
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo Operación", "Operation Type"), Alineacion.Izq, 7.0F, FontStyle.Bold, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                ' Labels use the ComplementosEtiquetas colors in bold. The title above uses the
                ' ComplementosEtiquetasTitulos set, so titles and labels can be styled apart.
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Registro patronal", "Employer Registration"), Alineacion.Izq, 7.0F, FontStyle.Bold, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Número de Cuenta", "Account Number"), Alineacion.Izq, 7.0F, FontStyle.Bold, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))

                ' Each field adds exactly one cell, either the value or a single space.
                ' PdfPTable fills cells left to right, so skipping one would shift every later
                ' value into the wrong column.
                If Utilities.CStr2(c.Complemento.ValesDeDespensa.tipoOperacion, "") <> "" Then
                    ' The value is printed as is, in normal weight with ColorNormal rather than
                    ' the bold label color, and left-aligned like its label above it.
                    .AddCell(TextCell(c.Complemento.ValesDeDespensa.tipoOperacion, Alineacion.Izq, 7.0F, FontStyle.Normal, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                Else
                    ' The placeholder keeps the same colors, borders and padding as a real value.
                    ' When the border flag is on, an empty field still shows a framed cell rather
                    ' than a gap.
                    .AddCell(TextCell(" ", Alineacion.Izq, 7.0F, FontStyle.Normal, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                End If

                ' Whether a field is empty is judged on the text Utilities.CStr2 yields with an
                ' empty-string default. Only a non-empty result prints the field itself.
                If Utilities.CStr2(c.Complemento.ValesDeDespensa.registroPatronal, "") <> "" Then
                    .AddCell(TextCell(c.Complemento.ValesDeDespensa.registroPatronal, Alineacion.Izq, 7.0F, FontStyle.Normal, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                Else
                    .AddCell(TextCell(" ", Alineacion.Izq, 7.0F, FontStyle.Normal, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                End If

                ' The account number fills the third column of the value row and closes it.
                If Utilities.CStr2(c.Complemento.ValesDeDespensa.numeroDeCuenta, "") <> "" Then
                    .AddCell(TextCell(c.Complemento.ValesDeDespensa.numeroDeCuenta, Alineacion.Izq, 7.0F, FontStyle.Normal, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                Else
                    ' Without this space cell the value row would have only two cells, and the
                    ' blank cell meant for the last row would move up into this one.
                    .AddCell(TextCell(" ", Alineacion.Izq, 7.0F, FontStyle.Normal, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                End If

                ' The first column of the last row is left empty so the "Total" label and its
                ' amount fall under the second and third columns.
                .AddCell(TextCell(" ", Alineacion.Izq, 7.0F, FontStyle.Normal, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                ' Both language branches give the same text, so the label reads "Total" in either
                ' language. It is right-aligned so it sits against the amount in the next column.
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Total", "Total"), Alineacion.Derecha, 7.0F, FontStyle.Bold, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                ' The emptiness test runs on the CStr2 text, while Dec2Str receives the raw total.
                ' Either branch adds one cell, so the last row always has three.
                If Utilities.CStr2(c.Complemento.ValesDeDespensa.total, "") <> "" Then
                    ' The total uses the class-wide DecimalDigits and CurrencySymbol, the same
                    ' as each concept amount.
                    .AddCell(TextCell(Dec2Str(c.Complemento.ValesDeDespensa.total, DecimalDigits, CurrencySymbol, False), Alineacion.Izq, 7.0F, FontStyle.Normal, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                Else
                    ' With no total, the row still closes with a blank third cell after the
                    ' right-aligned label.
                    .AddCell(TextCell(" ", Alineacion.Izq, 7.0F, FontStyle.Normal, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                End If

            End With

            ' Added before the concept table so the summary prints above it.
            .AddCell(nested1)

            ' The concept table is built only when the list exists and has items. Otherwise
            ' the result holds only the summary block.
            If Not c.Complemento.ValesDeDespensa.Conceptos Is Nothing Then
                ' The two tests are nested rather than joined with And, because VB's And evaluates
                ' both sides and would read Count on a Nothing list. AndAlso would short-circuit
                ' instead.
                If c.Complemento.ValesDeDespensa.Conceptos.Count > 0 Then
                    ' Seven widths summing to 572 (81+76+76+86+106+87+60), one per header cell
                    ' below.
                    Dim nested2 As PdfPTable = NewPdfTable(572.0F, New Single() {81.0F, 76.0F, 76.0F, 86.0F, 106.0F, 87.0F, 60.0F}, 7.0F, 0.0F, False)
                    ' The header adds eight cells: a title spanning all seven columns, then seven
                    ' labels. After it, cells are counted strictly in groups of seven per concept.
                    With nested2
                        ' Passing .NumberOfColumns as the span makes this title cover all seven
                        ' widths, 572 points in total.
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "CONCEPTOS DE VALES DE DESPENSA", "CONCEPTS OF PANTRY VOUCHERS"), Alineacion.Centro, 7.0F, FontStyle.Bold, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, .NumberOfColumns))
                        ' Header alignments differ by column. Identifier is left, the next five
                        ' are centered and Importe is right. Data cells are left-aligned except
                        ' the amount.
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Identificador", "Identifier"), Alineacion.Izq, 7.0F, FontStyle.Bold, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                        ' The date header is centered, while the dates below it are left-aligned.
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Fecha", "Date"), Alineacion.Centro, 7.0F, FontStyle.Bold, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                        ' IIf evaluates both branches and returns Object. Here both hold the same
                        ' text, so the RFC and CURP headers do not change with the language.
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "RFC", "RFC"), Alineacion.Centro, 7.0F, FontStyle.Bold, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "CURP", "CURP"), Alineacion.Centro, 7.0F, FontStyle.Bold, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Nombre", "Name"), Alineacion.Centro, 7.0F, FontStyle.Bold, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                        ' The longest header goes in the 87-point column. At 7 points it may wrap
                        ' onto two lines, which only makes the header row taller.
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Núm. Seguridad Social", "Social Security Number"), Alineacion.Centro, 7.0F, FontStyle.Bold, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                        ' Right alignment here lines the header up with the right-aligned amounts
                        ' in the last column.
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Importe", "Amount"), Alineacion.Derecha, 7.0F, FontStyle.Bold, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))

                        ' Each concept adds seven cells in header order, so every branch must
                        ' add exactly one cell.
                        For Each rr As ConceptoVales In c.Complemento.ValesDeDespensa.Conceptos
                            ' First of the seven cells for each concept. With two concepts the
                            ' table holds 8 header cells plus 14 data cells, 22 in all, and every
                            ' row is complete.
                            If Utilities.CStr2(rr.identificador, "") <> "" Then
                                .AddCell(TextCell(rr.identificador, Alineacion.Izq, 7.0F, FontStyle.Normal, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                            Else
                                ' Blank identifier cell, which keeps the date in the second
                                ' column.
                                .AddCell(TextCell(" ", Alineacion.Izq, 7.0F, FontStyle.Normal, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                            End If
                            ' The empty test uses the CStr2 text, but String.Format below receives
                            ' the raw fecha value.
                            If Utilities.CStr2(rr.fecha, "") <> "" Then
                                ' When fecha is a DateTime, the "s" specifier gives the
                                ' sortable yyyy-MM-ddTHH:mm:ss form. A string value prints
                                ' unchanged, because String.Format ignores the specifier for
                                ' strings.
                                .AddCell(TextCell(String.Format("{0:s}", rr.fecha), Alineacion.Izq, 7.0F, FontStyle.Normal, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                            Else
                                ' Blank date cell. The value branch and this one both add exactly
                                ' one cell.
                                .AddCell(TextCell(" ", Alineacion.Izq, 7.0F, FontStyle.Normal, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                            End If
                            ' RFC goes in column three, unchanged from the concept.
                            If Utilities.CStr2(rr.rfc, "") <> "" Then
                                .AddCell(TextCell(rr.rfc, Alineacion.Izq, 7.0F, FontStyle.Normal, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                            Else
                                ' Blank RFC cell, which keeps the CURP in column four.
                                .AddCell(TextCell(" ", Alineacion.Izq, 7.0F, FontStyle.Normal, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                            End If
                            ' CURP goes in column four, printed as stored.
                            If Utilities.CStr2(rr.curp, "") <> "" Then
                                .AddCell(TextCell(rr.curp, Alineacion.Izq, 7.0F, FontStyle.Normal, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                            Else
                                .AddCell(TextCell(" ", Alineacion.Izq, 7.0F, FontStyle.Normal, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                            End If
                            ' Name gets column five, the widest at 106 points, since it is likely
                            ' the longest text in the row.
                            If Utilities.CStr2(rr.nombre, "") <> "" Then
                                .AddCell(TextCell(rr.nombre, Alineacion.Izq, 7.0F, FontStyle.Normal, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                            Else
                                ' Blank name cell keeps the social security number in column six.
                                .AddCell(TextCell(" ", Alineacion.Izq, 7.0F, FontStyle.Normal, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                            End If
                            ' The social security number fills column six, the last text column
                            ' before the amount.
                            If Utilities.CStr2(rr.numSeguridadSocial, "") <> "" Then
                                .AddCell(TextCell(rr.numSeguridadSocial, Alineacion.Izq, 7.0F, FontStyle.Normal, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                            Else
                                .AddCell(TextCell(" ", Alineacion.Izq, 7.0F, FontStyle.Normal, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                            End If
                            ' Seventh and last cell of the concept, which closes its row. The next
                            ' concept starts again at column one.
                            If Utilities.CStr2(rr.importe, "") <> "" Then
                                ' Amounts are right-aligned to sit under the right-aligned
                                ' "Importe" header.
                                .AddCell(TextCell(Dec2Str(rr.importe, DecimalDigits, CurrencySymbol, False), Alineacion.Derecha, 7.0F, FontStyle.Normal, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                            Else
                                ' The placeholder is left-aligned, unlike a real amount. Since it
                                ' holds only a space, alignment has no visible effect.
                                .AddCell(TextCell(" ", Alineacion.Izq, 7.0F, FontStyle.Normal, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                            End If
                        Next
                    End With
                    ' The concept table is added to the outer table only inside both checks, after
                    ' the summary.
                    .AddCell(nested2)
                End If
            End If
        End With

        ' The returned table holds one block when there are no concepts and two when there are.
        Return NestedPT
    End Function

    ''' <summary>
    ''' Builds the INE block: a two-column list of process data, then a three-column entity
    ''' table. c.Complemento.INE is read without a null check, so it must be set.
    ''' </summary>
    Private Function GetPdfINE(c As CFDI4_0.Comprobante40) As PdfPTable
        ' Same border rule as the voucher block: one boolean layout flag picks ALLBORDERS or
        ' NOBORDERS for every cell here.
        Dim borders As Integer = If(PDFLayout.ComplementosEtiquetas.Bordes, ALLBORDERS, NOBORDERS)
        ' Outer table returned to the caller. The process block and the entity table are added to
        ' it as whole cells, in that order.
        Dim NestedPT As PdfPTable = NewPdfTable(572.0F, Nothing, 0.0F, 0.0F, False)
        With NestedPT

            ' Two columns, 100 + 472 = 572, with the label on the left and the value on the
            ' right.
            Dim nested1 As PdfPTable = NewPdfTable(572.0F, New Single() {100.0F, 472.0F}, 0.0F, 0.0F, False)
            ' Declared here but assigned only after nested1 is finished and added, so the two
            ' blocks are built one after another.
            Dim nested As PdfPTable
            With nested1
                ' The title spans both columns. "INE" is the same in both languages.
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "INE", "INE"), Alineacion.Centro, 7.0F, FontStyle.Bold, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, .NumberOfColumns))

                ' The grid holds the title plus one to three label/value rows. With both optional
                ' fields present that is 1 + 2 + 2 + 2 = 7 cells, and every row after the title is
                ' complete.
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo Proceso", "Process Type"), Alineacion.Izq, 7.0F, FontStyle.Bold, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                ' TipoProceso is always printed with no empty check, unlike the two optional
                ' rows below.
                .AddCell(TextCell(c.Complemento.INE.TipoProceso, Alineacion.Izq, 7.0F, FontStyle.Normal, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                ' Optional rows are left out whole, label and value together, so the
                ' two-column grid stays paired. No placeholder cell is used here.
                If Utilities.CStr2(c.Complemento.INE.Tipocomite, "") <> "" Then
                    ' Label and value are added inside the same If. They can only appear together,
                    ' which keeps every row at two cells.
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo Comité", "Type of Committee"), Alineacion.Izq, 7.0F, FontStyle.Bold, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                    .AddCell(TextCell(c.Complemento.INE.Tipocomite, Alineacion.Izq, 7.0F, FontStyle.Normal, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                End If
                ' This is the process-level accounting ID. The per-entity IDs are printed
                ' separately in the entity table below.
                If Utilities.CStr2(c.Complemento.INE.IdContabilidad, "") <> "" Then
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Id Contabilidad", "Accounting Id"), Alineacion.Izq, 7.0F, FontStyle.Bold, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                    .AddCell(TextCell(c.Complemento.INE.IdContabilidad, Alineacion.Izq, 7.0F, FontStyle.Normal, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                End If

            End With
            ' The process block is added first, so it prints above the entity table.
            .AddCell(nested1)

            ' 190 + 191 + 191 = 572, for entity key, scope and accounting IDs. When Entidad is
            ' Nothing or empty, no cells are added, yet the table is still appended below the
            ' process block.
            nested = NewPdfTable(572.0F, New Single() {190.0F, 191.0F, 191.0F}, 0.0F, 0.0F, False)
            With nested
                ' As with the concepts, the Nothing test is nested ahead of Count so Count is
                ' never read on a Nothing list.
                If Not c.Complemento.INE.Entidad Is Nothing Then

                    ' Four header cells first: a title spanning three columns, then three labels.
                    ' Every entity adds exactly three more.
                    If c.Complemento.INE.Entidad.Count > 0 Then
                        ' The title spans all three columns, 190 + 191 + 191 points.
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "ENTIDADES", "ENTITIES"), Alineacion.Centro, 7.0F, FontStyle.Bold, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, .NumberOfColumns))
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Clave Entidad", "Entity Key"), Alineacion.Izq, 7.0F, FontStyle.Bold, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Ámbito", "Ambit"), Alineacion.Izq, 7.0F, FontStyle.Bold, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Contabilidad", "Accounting"), Alineacion.Izq, 7.0F, FontStyle.Bold, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                        ' With two entities the table gets 1 title, 3 labels and 6 data cells, so
                        ' every row after the title holds three.
                        For Each rr As Entidad In c.Complemento.INE.Entidad
                            ' The entity key fills the first column, or a blank when it is empty.
                            If Utilities.CStr2(rr.ClaveEntidad, "") <> "" Then
                                .AddCell(TextCell(rr.ClaveEntidad, Alineacion.Izq, 7.0F, FontStyle.Normal, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                            Else
                                .AddCell(TextCell(" ", Alineacion.Izq, 7.0F, FontStyle.Normal, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                            End If
                            ' The scope fills the middle column, or a blank when it is empty.
                            If Utilities.CStr2(rr.Ambito, "") <> "" Then
                                .AddCell(TextCell(rr.Ambito, Alineacion.Izq, 7.0F, FontStyle.Normal, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                            Else
                                .AddCell(TextCell(" ", Alineacion.Izq, 7.0F, FontStyle.Normal, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                            End If
                            ' All accounting IDs of one entity share a single cell, one per
                            ' line, so each entity still fills exactly three columns.
                            If Not rr.Contabilidad Is Nothing Then

                                ' An empty list gives a blank cell, the same as a Nothing list, so
                                ' the entity still fills three columns.
                                If rr.Contabilidad.Count > 0 Then
                                    ' A fresh StringBuilder for each entity keeps one entity's IDs
                                    ' out of the next entity's cell.
                                    Dim sb As New StringBuilder
                                    ' Each accounting entry adds a line break and one labeled ID.
                                    ' The label text follows the current language.
                                    For Each rrr As Contabilidad In rr.Contabilidad
                                        ' AppendLine comes before each entry, so the text
                                        ' starts with a line break that the Trim below
                                        ' removes. With IDs 7 and 9 the cell reads "Id
                                        ' Contabilidad = 7", a newline, then "Id Contabilidad
                                        ' = 9".
                                        sb.AppendLine().Append(IIf(Lang = LangSel.SPA, "Id Contabilidad = ", "Accounting Id = ")).Append(rrr.IdContabilidad)
                                    Next
                                    ' String.Trim removes whitespace from both ends, including the
                                    ' leading line break. The line breaks between entries stay, so
                                    ' the cell prints over several lines.
                                    .AddCell(TextCell(sb.ToString.Trim, Alineacion.Izq, 7.0F, FontStyle.Normal, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                                Else
                                    ' The list exists but has no entries, so a blank keeps the
                                    ' third column filled.
                                    .AddCell(TextCell(" ", Alineacion.Izq, 7.0F, FontStyle.Normal, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                                End If
                            Else
                                ' Contabilidad is Nothing, so a blank cell fills the third column
                                ' for this entity.
                                .AddCell(TextCell(" ", Alineacion.Izq, 7.0F, FontStyle.Normal, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                            End If
                        Next

                    End If
                End If

            End With
            ' Added after the process block whatever the entity data, so the outer table always
            ' receives two cells.
            .AddCell(nested)

        End With

        ' The returned table holds the process block above the entity table.
        Return NestedPT
    End Function

End Class
