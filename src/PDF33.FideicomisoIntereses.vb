' Renders two withholding complements of a Retenciones1 document as iTextSharp tables: a
' non-business trust block and an interest block. The trust function builds three titled
' two-column tables (income, deductions, withholdings made to the trust) and nests each one as a
' cell of an outer table. The interest function fills a single two-column table. Every section
' opens with a title row spanning all columns, then adds a label/value pair only when the value,
' read through Utilities.CStr2 with an empty default, is not empty. Both functions read shared
' class state (Lang, PDFLayout colors and the border flag, DecimalDigits, CurrencySymbol) and
' return the finished table to the caller.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html

Partial Public Class PDF33

    ' ----------------------------------------------------------------------------
    ' -- GENERACION DE CADENA PDF, COMPLEMENTO FIDEICOMISO NO EMPRESARIAL
    ' --   PARAMETROS: 
    ' --               c = DOCUMENTO
    ' ----------------------------------------------------------------------------
    Private Function GetPdfFideicomisonoempresarial(ByVal c As Retenciones1) As iTextSharp.text.pdf.PdfPTable
        ' The border flag of ComplementosEtiquetas decides the borders of every cell in this
        ' method, the title rows included, although the title colors come from
        ' ComplementosEtiquetasTitulos.
        Dim cb = If(PDFLayout.ComplementosEtiquetas.Bordes, ALLBORDERS, NOBORDERS) ' Colocar bordes
        ' The outer container gets no column widths of its own; the income, deductions and
        ' withholding tables are added to it as cells, in that order.
        Dim aTable As iTextSharp.text.pdf.PdfPTable = NewPdfTable(572.0F, Nothing, 0.0F, 0.0F, False)
        With aTable
            ' The relative widths 100 and 472 add up to the 572 total width, so the label column
            ' takes 100 of the 572 and the value column the remaining 472.
            Dim t2 As iTextSharp.text.pdf.PdfPTable = NewPdfTable(572.0F, New Single() {100, 472}, 0.0F, 0.0F, False)
            With t2
                ' Titulos
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "FIDEICOMISO NO EMPRESARIAL: INGRESOS O ENTRADAS", "NON-BUSINESS TRUST: INCOME"), 1, 7.0F, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, cb, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, .NumberOfColumns))
                ' The method expects c.Complemento.Fideicomisonoempresarial and its
                ' IngresosOEntradas to be set, because neither is tested for Nothing; only the
                ' optional IntegracIngresos node is checked before its Concepto is read.
                If Not c.Complemento.Fideicomisonoempresarial.IngresosOEntradas.IntegracIngresos Is Nothing Then
                    ' CStr2 with an empty default turns a missing concept into "", so the pair is
                    ' skipped and the table keeps only the rows that have data.
                    If Utilities.CStr2(c.Complemento.Fideicomisonoempresarial.IngresosOEntradas.IntegracIngresos.Concepto, "") <> "" Then
                        ' Each label cell spans one column and uses the bold label color, so it
                        ' and the value cell after it fill exactly one two-column row; adding only
                        ' one of the pair would shift every later row.
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Integrac. Ingresos Concepto", "Integration Income Concept"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                        .AddCell(TextCell(c.Complemento.Fideicomisonoempresarial.IngresosOEntradas.IntegracIngresos.Concepto, 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                    End If
                End If
                ' Amounts are tested in their string form before formatting. For example, if only
                ' this total is present, t2 ends with two rows: the title and this label/value
                ' pair.
                If Utilities.CStr2(c.Complemento.Fideicomisonoempresarial.IngresosOEntradas.MontTotEntradasPeriodo, "") <> "" Then
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Mont. Tot. Entradas Periodo", "Total Income Period"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                    ' Dec2Str formats the amount with the decimal digits and currency symbol
                    ' shared by the class, so every amount in both functions is printed the same
                    ' way.
                    .AddCell(TextCell(Dec2Str(c.Complemento.Fideicomisonoempresarial.IngresosOEntradas.MontTotEntradasPeriodo, DecimalDigits, CurrencySymbol, False), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                End If
                If Utilities.CStr2(c.Complemento.Fideicomisonoempresarial.IngresosOEntradas.PartPropAcumDelFideicom, "") <> "" Then
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Part. Prop. Acum. del Fideicom", "Part. Prop. of the Fideicom"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                    .AddCell(TextCell(Dec2Str(c.Complemento.Fideicomisonoempresarial.IngresosOEntradas.PartPropAcumDelFideicom, DecimalDigits, CurrencySymbol, False), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                End If
                If Utilities.CStr2(c.Complemento.Fideicomisonoempresarial.IngresosOEntradas.PropDelMontTot, "") <> "" Then
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Prop. del Mont. Tot.", "Prop. of the Total Amount"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                    .AddCell(TextCell(Dec2Str(c.Complemento.Fideicomisonoempresarial.IngresosOEntradas.PropDelMontTot, DecimalDigits, CurrencySymbol, False), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                End If
            End With
            ' The finished income table becomes one cell of the outer table, and its title and
            ' rows travel together with it.
            .AddCell(t2)
            ' t3 and t4 are built like t2 except that the third argument of NewPdfTable is 7.0
            ' instead of 0.0.
            Dim t3 As iTextSharp.text.pdf.PdfPTable = NewPdfTable(572.0F, New Single() {100, 472}, 7.0F, 0.0F, False)
            With t3
                ' Titulos
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "FIDEICOMISO NO EMPRESARIAL: DEDUCCIONES", "NON-BUSINESS TRUST: DEDUCTIONS"), 1, 7.0F, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, cb, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, .NumberOfColumns))
                ' Unlike the income node, DeduccOSalidas is tested for Nothing. When it is absent,
                ' the deductions table still holds its title row and is still added to the outer
                ' table.
                If Not c.Complemento.Fideicomisonoempresarial.DeduccOSalidas Is Nothing Then
                    ' IntegracEgresos is an optional child of the deductions node and gets its own
                    ' check before its ConceptoS text is read.
                    If Not c.Complemento.Fideicomisonoempresarial.DeduccOSalidas.IntegracEgresos Is Nothing Then
                        ' ConceptoS is free text and is printed as it stands, without Dec2Str.
                        If Utilities.CStr2(c.Complemento.Fideicomisonoempresarial.DeduccOSalidas.IntegracEgresos.ConceptoS, "") <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Integrac. Deducc. o Salidas Concepto", "Integration Deduc. Concept"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                            .AddCell(TextCell(c.Complemento.Fideicomisonoempresarial.DeduccOSalidas.IntegracEgresos.ConceptoS, 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                        End If
                    End If
                    ' This total and the two proportion fields below it are amounts. Each follows
                    ' the same test-then-format pattern as the income section, under the same
                    ' label colors and borders.
                    If Utilities.CStr2(c.Complemento.Fideicomisonoempresarial.DeduccOSalidas.MontTotEgresPeriodo, "") <> "" Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Mont. Tot. Deducc. o Salidas Periodo", "Total Amount Exit Period"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                        .AddCell(TextCell(Dec2Str(c.Complemento.Fideicomisonoempresarial.DeduccOSalidas.MontTotEgresPeriodo, DecimalDigits, CurrencySymbol, False), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                    End If
                    ' The Spanish label here drops "Acum." compared with the matching income
                    ' field, while the English text is identical in both sections.
                    If Utilities.CStr2(c.Complemento.Fideicomisonoempresarial.DeduccOSalidas.PartPropDelFideicom, "") <> "" Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Part. Prop. del Fideicom", "Part. Prop. of the Fideicom"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                        .AddCell(TextCell(Dec2Str(c.Complemento.Fideicomisonoempresarial.DeduccOSalidas.PartPropDelFideicom, DecimalDigits, CurrencySymbol, False), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                    End If
                    ' The label text "Prop. del Mont. Tot." repeats the income section's label, so
                    ' the section title is what tells the two values apart on the page.
                    If Utilities.CStr2(c.Complemento.Fideicomisonoempresarial.DeduccOSalidas.PropDelMontTot, "") <> "" Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Prop. del Mont. Tot.", "Prop. of the Total Amount"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                        .AddCell(TextCell(Dec2Str(c.Complemento.Fideicomisonoempresarial.DeduccOSalidas.PropDelMontTot, DecimalDigits, CurrencySymbol, False), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                    End If
                End If
            End With
            ' The deductions table is added whether or not any rows were filled, so the deductions
            ' title always appears on the page.
            .AddCell(t3)
            ' The withholding table uses the same column widths and spacing argument as the
            ' deductions table.
            Dim t4 As iTextSharp.text.pdf.PdfPTable = NewPdfTable(572.0F, New Single() {100, 472}, 7.0F, 0.0F, False)
            With t4
                ' Titulos
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "RETENCIONES EFECTUADAS AL FIDEICOMISO", "RET. EFECT. FIDEICOMISO"), 1, 7.0F, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, cb, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, .NumberOfColumns))
                ' When RetEfectFideicomiso is Nothing, only the title row of this table is
                ' rendered.
                If Not c.Complemento.Fideicomisonoempresarial.RetEfectFideicomiso Is Nothing Then
                    ' The withheld amount is formatted as currency, while the description below it
                    ' is printed as plain text.
                    If Utilities.CStr2(c.Complemento.Fideicomisonoempresarial.RetEfectFideicomiso.MontRetRelPagFideic, "") <> "" Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Mont. Ret. Rel. Pag. Fideicom", "Total Amount Payments Fideicom"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                        .AddCell(TextCell(Dec2Str(c.Complemento.Fideicomisonoempresarial.RetEfectFideicomiso.MontRetRelPagFideic, DecimalDigits, CurrencySymbol, False), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                    End If
                    ' The description passes the same non-empty test but skips Dec2Str, because it
                    ' is text and not a number.
                    If Utilities.CStr2(c.Complemento.Fideicomisonoempresarial.RetEfectFideicomiso.DescRetRelPagFideic, "") <> "" Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Desc. Ret. Rel. Pag. Fideicom", "Payments Description Fideicom"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                        .AddCell(TextCell(c.Complemento.Fideicomisonoempresarial.RetEfectFideicomiso.DescRetRelPagFideic, 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                    End If
                End If
            End With
            ' Adding t4 last puts the withholding section after the deductions section in the
            ' outer table.
            .AddCell(t4)
        End With
        ' Assigning to the function name sets the return value. The caller receives the outer
        ' table holding all three sections.
        GetPdfFideicomisonoempresarial = aTable
    End Function

    ''' <summary>
    ''' Unlike the trust function, this one draws directly into a single two-column table with the
    ''' 100/472 split, with no nested section tables. It expects c.Complemento.Intereses to be set,
    ''' because no Nothing check guards it.
    ''' </summary>
    Private Function GetPdfIntereses(ByVal c As Retenciones1) As iTextSharp.text.pdf.PdfPTable
        ' The border choice works as in the trust function: one flag from the label layout covers
        ' the title row and every data cell.
        Dim cb = If(PDFLayout.ComplementosEtiquetas.Bordes, ALLBORDERS, NOBORDERS) ' Colocar bordes
        Dim aTable As iTextSharp.text.pdf.PdfPTable = NewPdfTable(572.0F, New Single() {100, 472}, 0.0F, 0.0F, False)
        With aTable
            ' Titulos
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "INTERESES", "INTERESTS"), 1, 7.0F, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, cb, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, .NumberOfColumns))

            ' The first three fields are text values and are printed without numeric formatting,
            ' each only when CStr2 gives a non-empty string.
            If Utilities.CStr2(c.Complemento.Intereses.SistFinanciero, "") <> "" Then
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Sistema Financiero", "Finance System"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                .AddCell(TextCell(c.Complemento.Intereses.SistFinanciero, 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
            End If

            ' The condition reads RetiroAORESRetInt through CStr2, but the value cell below is
            ' passed the raw field.
            If Utilities.CStr2(c.Complemento.Intereses.RetiroAORESRetInt, "") <> "" Then
                ' Both language branches give the same label, so this row reads the same whatever
                ' Lang is.
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Retiro AORES. Ret. Int.", "Retiro AORES. Ret. Int."), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                .AddCell(TextCell(c.Complemento.Intereses.RetiroAORESRetInt, 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
            End If

            ' The derivative-operations field follows the same text pattern as the
            ' financial-system field above it.
            If Utilities.CStr2(c.Complemento.Intereses.OperFinancDerivad, "") <> "" Then
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Oper. Finan. Derivad.", "Derivative Financial Operations"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                .AddCell(TextCell(c.Complemento.Intereses.OperFinancDerivad, 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
            End If

            ' From here on the fields are amounts and go through Dec2Str. A field whose string
            ' form is empty adds no row at all, so the table can hold as little as the title.
            If Utilities.CStr2(c.Complemento.Intereses.MontIntNominal, "") <> "" Then
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Mont. Int. Nominal", "Nominal Int. Amount"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                .AddCell(TextCell(Dec2Str(c.Complemento.Intereses.MontIntNominal, DecimalDigits, CurrencySymbol, False), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
            End If

            ' The real interest amount is tested and formatted the same way as the nominal amount,
            ' and its pair comes after the nominal one in the table.
            If Utilities.CStr2(c.Complemento.Intereses.MontIntReal, "") <> "" Then
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Mont. Int. Real", "Real Int. Amount"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                .AddCell(TextCell(Dec2Str(c.Complemento.Intereses.MontIntReal, DecimalDigits, CurrencySymbol, False), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
            End If

            ' Perdida is shown as a currency amount with the same digits and symbol as the
            ' interest amounts.
            If Utilities.CStr2(c.Complemento.Intereses.Perdida, "") <> "" Then
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Pérdida", "Lost"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
                .AddCell(TextCell(Dec2Str(c.Complemento.Intereses.Perdida, DecimalDigits, CurrencySymbol, False), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0F, 0.0F, 2.0F, 2.0F, 1))
            End If
        End With
        ' The function returns the single table; the caller decides where it goes in the document.
        GetPdfIntereses = aTable
    End Function

End Class
