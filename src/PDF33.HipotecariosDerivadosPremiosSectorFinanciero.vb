' Builds the PDF tables for four complements of a withholding record: mortgage interest,
' derivative operations, prizes and the financial sector. Each function takes the Retenciones1
' record, creates a two-column PdfPTable 572 wide, adds a title row styled from
' ComplementosEtiquetasTitulos and then label/value rows styled from ComplementosEtiquetas, and
' returns the table to its caller. Labels follow Lang, amounts go through Dec2Str with the shared
' DecimalDigits and CurrencySymbol, and every function takes its border style from the same Bordes
' flag. The mortgage and financial sector tables skip rows whose field is blank, while the other
' two always emit every row.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports iTextSharp.text
Imports iTextSharp.text.html
Imports iTextSharp.text.pdf
Imports CFDRetenciones10 = CALNOFEN.DescargaDesk


Partial Public Class PDF33

    ''' <summary>
    ''' Reads only c.Complemento.Intereseshipotecarios and returns a new table holding the title
    ''' plus up to six label/value rows, one for each field that is not blank.
    ''' </summary>
    Private Function GetPdfInteresesHipotecarios(ByVal c As CFDRetenciones10.Retenciones1) As PdfPTable
        ' One border value serves both the title and the rows, so turning Bordes off removes the
        ' borders of the whole table, title included.
        Dim wBorder As Integer = If(PDFLayout.ComplementosEtiquetas.Bordes, ALLBORDERS, NOBORDERS)
        ' The column widths 200 and 372 add up to the full width of 572, so the label column takes
        ' about a third of the table.
        Dim wTable As PdfPTable = NewPdfTable(572, New Single() {200, 372}, 0, 0, False)
        With wTable
            ' The title passes the table's column count as its last argument, where the label and
            ' value cells pass 1. Any language value other than LangSel.SPA falls through to the
            ' English text.
            .AddCell(TextCell(If(Lang = LangSel.SPA, "INTERESES HIPOTECARIOS", "MORTGAGE INTERESTS"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, wBorder, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
            ' Each row is guarded by CStr2 with an empty default, so a blank field adds neither
            ' its label nor its value. Label and value are always added as a pair, which keeps the
            ' two-column layout aligned; adding one without the other would shift every later cell
            ' into the wrong column.
            If CStr2(c.Complemento.Intereseshipotecarios.CreditoDeInstFinanc, "") <> "" Then
                .AddCell(TextCell(If(Lang = LangSel.SPA, "Crédito de Institución Financiera", "Financial Institution Credit"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, wBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                ' Shown as plain text, with no currency formatting.
                .AddCell(TextCell(CStr(c.Complemento.Intereseshipotecarios.CreditoDeInstFinanc), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, wBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
            ' The guard tests the string form, but the value line converts with CDec. A non-blank
            ' value that is not numeric therefore passes the guard and then throws an
            ' InvalidCastException there.
            If CStr2(c.Complemento.Intereseshipotecarios.SaldoInsoluto, "") <> "" Then
                .AddCell(TextCell(If(Lang = LangSel.SPA, "Saldo Insoluto", "Outstanding balance"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, wBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                ' Dec2Str receives the decimal along with the shared DecimalDigits and
                ' CurrencySymbol, so every amount in these tables uses the same precision and
                ' symbol.
                .AddCell(TextCell(Dec2Str(CDec(c.Complemento.Intereseshipotecarios.SaldoInsoluto), DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, wBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
            If CStr2(c.Complemento.Intereseshipotecarios.PropDeducDelCredit, "") <> "" Then
                .AddCell(TextCell(If(Lang = LangSel.SPA, "Proporción Deducible del Crédito", "Deductible Ratio of Credit"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, wBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                ' The proportion is printed through CStr2 as raw text, not through Dec2Str, so no
                ' currency symbol or rounding is applied to it.
                .AddCell(TextCell(CStr2(c.Complemento.Intereseshipotecarios.PropDeducDelCredit, ""), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, wBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
            ' Like the other amount rows, this one pairs a non-blank string guard with a CDec
            ' conversion.
            If CStr2(c.Complemento.Intereseshipotecarios.MontTotIntNominalesDev, "") <> "" Then
                .AddCell(TextCell(If(Lang = LangSel.SPA, "Monto Total de Intereses Nominales Devengados", "Total Amount of Nominal Interest Accrued"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, wBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(Dec2Str(CDec(c.Complemento.Intereseshipotecarios.MontTotIntNominalesDev), DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, wBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
            If CStr2(c.Complemento.Intereseshipotecarios.MontTotIntNominalesDevYPag, "") <> "" Then
                .AddCell(TextCell(If(Lang = LangSel.SPA, "Monto Total de Intereses Nominales Devengados y Pagados", "Total Amount of Nominal Interest Accrued and Paid"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, wBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(Dec2Str(CDec(c.Complemento.Intereseshipotecarios.MontTotIntNominalesDevYPag), DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, wBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
            ' Follows the same guard and format as the nominal interest amounts above it.
            If CStr2(c.Complemento.Intereseshipotecarios.MontTotIntRealPagDeduc, "") <> "" Then
                .AddCell(TextCell(If(Lang = LangSel.SPA, "Monto Total de Intereses Reales Pagados Deducibles", "Total Amount of Real Interest Paid Deductible"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, wBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(Dec2Str(CDec(c.Complemento.Intereseshipotecarios.MontTotIntRealPagDeduc), DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, wBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
            ' The contract number is shown as text, so any leading zeros in the string are kept.
            If CStr2(c.Complemento.Intereseshipotecarios.NumContrato, "") <> "" Then
                .AddCell(TextCell(If(Lang = LangSel.SPA, "Número Contrato", "Contract Number"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, wBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(CStr(c.Complemento.Intereseshipotecarios.NumContrato), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, wBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
        End With
        Return wTable
    End Function

    ''' <summary>
    ''' Unlike the mortgage table, this one has no blank checks: both the gain and loss rows are
    ''' always added, so the table always has exactly one title row and two data rows.
    ''' </summary>
    Private Function GetPdfOperacionesconderivados(ByVal c As CFDRetenciones10.Retenciones1) As PdfPTable
        Dim wBorder As Integer = If(PDFLayout.ComplementosEtiquetas.Bordes, ALLBORDERS, NOBORDERS)
        ' The widths 172 and 400 also add up to 572.
        Dim wTable As PdfPTable = NewPdfTable(572, New Single() {172, 400}, 0, 0, False)
        With wTable
            .AddCell(TextCell(If(Lang = LangSel.SPA, "OPERACIONES CON DERIVADOS", "OPERATIONS WITH DERIVATIVES"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, wBorder, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

            .AddCell(TextCell(If(Lang = LangSel.SPA, "Monto de la Ganancia Acumulable", "Amount of Cumulative Gain"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, wBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            ' The field goes to Dec2Str without a CDec call, unlike the mortgage amounts, so the
            ' value is passed in its own type.
            .AddCell(TextCell(Dec2Str(c.Complemento.Operacionesconderivados.MontGanAcum, DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, wBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

            .AddCell(TextCell(If(Lang = LangSel.SPA, "Monto de la Pérdida Deducible", "Amount of Deductible Loss"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, wBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            ' This second and last pair closes the table with the deductible loss amount.
            .AddCell(TextCell(Dec2Str(c.Complemento.Operacionesconderivados.MontPerdDed, DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, wBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
        End With
        Return wTable
    End Function

    ''' <summary>
    ''' Always emits a title and four rows: the federal entity code with its catalogue description,
    ''' then the total, taxed and exempt payment amounts.
    ''' </summary>
    Private Function GetPdfPremios(ByVal c As CFDRetenciones10.Retenciones1) As PdfPTable
        Dim wBorder As Integer = If(PDFLayout.ComplementosEtiquetas.Bordes, ALLBORDERS, NOBORDERS)
        ' The widths 120 and 452 add up to 572, giving this table the narrowest label column after
        ' the financial sector table.
        Dim wTable As PdfPTable = NewPdfTable(572, New Single() {120, 452}, 0, 0, False)
        With wTable
            .AddCell(TextCell(If(Lang = LangSel.SPA, "PREMIOS", "AWARDS"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, wBorder, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

            .AddCell(TextCell(If(Lang = LangSel.SPA, "Entidad Federativa", "Federal Entity"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, wBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            ' Looks up the entity code in the DBCatalogos catalogue before its cell is built. The
            ' result may be Nothing, which the next line handles.
            Dim dbcatent As DBCatalogos.c_EntidadFederativa = DBCatalogos.GetEntidadFederativa(c.Complemento.Premios.EntidadFederativa)
            ' The cell text is the code, a separator and the description. When the lookup finds
            ' nothing the description is empty, so a code such as "AB" would appear as "AB - "
            ' with a trailing separator.
            .AddCell(TextCell(CStr2(c.Complemento.Premios.EntidadFederativa, "") + " - " + If(dbcatent IsNot Nothing, dbcatent.Descripcion, ""), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, wBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            .AddCell(TextCell(If(Lang = LangSel.SPA, "Monto Total Pago", "Total Amount Paid"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, wBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            ' The total payment is printed as an amount; the taxed and exempt amounts below are
            ' formatted the same way.
            .AddCell(TextCell(Dec2Str(c.Complemento.Premios.MontTotPago, DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, wBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

            .AddCell(TextCell(If(Lang = LangSel.SPA, "Monto Total Pago Gravado", "Amount Total Saved Payment"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, wBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            ' Dec2Str gets the same DecimalDigits and CurrencySymbol as the total above, so all
            ' three amounts line up in precision.
            .AddCell(TextCell(Dec2Str(c.Complemento.Premios.MontTotPagoGrav, DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, wBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

            .AddCell(TextCell(If(Lang = LangSel.SPA, "Monto Total Pago Exento", "Amount Total Paid Exempt"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, wBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            ' The exempt amount ends the table; nothing here checks whether the taxed and exempt
            ' amounts add up to the total.
            .AddCell(TextCell(Dec2Str(c.Complemento.Premios.MontTotPagoExent, DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, wBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
        End With
        Return wTable
    End Function

    ''' <summary>
    ''' Like the mortgage table, this adds only the rows whose fields are not blank, so with all
    ''' three fields empty the result is a table holding only its title row.
    ''' </summary>
    Private Function GetPdfSectorFinanciero(ByVal c As CFDRetenciones10.Retenciones1) As PdfPTable
        Dim wBorder As Integer = If(PDFLayout.ComplementosEtiquetas.Bordes, ALLBORDERS, NOBORDERS)
        ' The widths 100 and 472 give this table the narrowest label column of the four, still
        ' adding up to 572.
        Dim wTable As PdfPTable = NewPdfTable(572, New Single() {100, 472}, 0, 0, False)
        With wTable
            .AddCell(TextCell(If(Lang = LangSel.SPA, "SECTOR FINANCIERO", "FINANCIAL SECTOR"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, wBorder, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
            ' The trust identifier is guarded by CStr2 but printed with CStr.
            If CStr2(c.Complemento.SectorFinanciero.IdFideicom, "") <> "" Then
                .AddCell(TextCell(If(Lang = LangSel.SPA, "Número del Fideicomiso", "No. Escrow"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, wBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(CStr(c.Complemento.SectorFinanciero.IdFideicom), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, wBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
            ' The name row follows the same rule as the identifier, so either one can appear
            ' without the other.
            If CStr2(c.Complemento.SectorFinanciero.NomFideicom, "") <> "" Then
                .AddCell(TextCell(If(Lang = LangSel.SPA, "Nombre Fideicomiso", "Escrow Name"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, wBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(CStr(c.Complemento.SectorFinanciero.NomFideicom), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, wBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
            ' The description may be long; it sits in the 472-wide value column of the table.
            If CStr2(c.Complemento.SectorFinanciero.DescripFideicom, "") <> "" Then
                .AddCell(TextCell(If(Lang = LangSel.SPA, "Descripción Fideicomiso", "Escrow Description"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, wBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(CStr(c.Complemento.SectorFinanciero.DescripFideicom), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, wBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
        End With
        ' The table is returned with no total height or spacing set here, so its placement is left
        ' to the caller.
        Return wTable
    End Function

End Class
