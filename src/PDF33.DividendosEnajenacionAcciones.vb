' Renders two withholding complements of a Retenciones1 document, dividends and share disposal, as
' two-column iTextSharp tables. Both methods follow the same pattern. They pick the border style
' from the layout settings and create a 572-wide table split 150/472. They add a title row, then a
' label cell and a value cell for each field whose text is non-empty. Labels follow the shared
' Lang setting, and amounts are formatted with the shared DecimalDigits and CurrencySymbol. Each
' method only returns the table; placing it is left to the caller.
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class PDF33

#Region "Complemento Dividendos"

    ''' <summary>
    ''' Builds the dividends table from c.Complemento.Dividendos, returning it with no rows at all
    ''' when there is nothing to show, so the caller always gets a table object.
    ''' </summary>
    Private Function GetPdfDividendos(ByVal c As Retenciones1) As PdfPTable

        ' The title row reuses this border choice too, even though it takes its colours from
        ' ComplementosEtiquetasTitulos rather than ComplementosEtiquetas.
        Dim borders As Integer = If(PDFLayout.ComplementosEtiquetas.Bordes, ALLBORDERS, NOBORDERS)
        ' Column widths 150 + 472 add up to the 572 total, giving a narrow label column and a wide
        ' value column.
        Dim iTable As PdfPTable = NewPdfTable(572, New Single() {150, 472}, 0, 0, False)

        With iTable
            ' When Dividendos is Nothing, the With block is skipped and the empty table is
            ' returned at the end.
            If c.Complemento.Dividendos IsNot Nothing Then
                ' Returning here, before the title is added, keeps a heading with no fields under
                ' it out of the output when neither section is present.
                If c.Complemento.Dividendos.Remanente Is Nothing AndAlso c.Complemento.Dividendos.DividOUtil Is Nothing Then Return iTable

                ' The title cell passes .NumberOfColumns (2) as its final argument, where every
                ' field cell passes 1. Its fourth argument is 1 and its colour is ColorNegrita,
                ' like the label cells.
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "DIVIDENDOS", "DIVIDENDS"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                If c.Complemento.Dividendos.Remanente IsNot Nothing Then
                    ' Every field row adds its label and value together, so each pair fills
                    ' exactly one two-column row. Adding only one of the two would shift every
                    ' later cell into the wrong column.
                    If CStr2(c.Complemento.Dividendos.Remanente.ProporcionRem, "") <> "" Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Proporción Rem.", "Proportion Rem."), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        ' ProporcionRem goes through the same Dec2Str call as the monetary
                        ' amounts, with DecimalDigits and CurrencySymbol.
                        .AddCell(TextCell(Dec2Str(c.Complemento.Dividendos.Remanente.ProporcionRem, DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If
                End If

                If c.Complemento.Dividendos.DividOUtil IsNot Nothing Then
                    ' If Remanente exists but its ProporcionRem is empty and DividOUtil is
                    ' Nothing, the finished table holds only the title row.
                    If CStr2(c.Complemento.Dividendos.DividOUtil.CveTipDivOUtil, "") <> "" Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Cve. Tip. Div. o Util.", "Dividend or Distributed Profit Key"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        ' Looks the key up in the dividend-or-profit-type catalogue to show its
                        ' description beside it.
                        Dim p = DBCatalogos.Get1RetencionesTipoDividendoOUtilidadDistribuida(c.Complemento.Dividendos.DividOUtil.CveTipDivOUtil)
                        ' A found entry shows as "key - description". A key missing from the
                        ' catalogue still prints, as the bare key in the else branch.
                        If p IsNot Nothing Then
                            .AddCell(TextCell(c.Complemento.Dividendos.DividOUtil.CveTipDivOUtil & " - " & p.Descripcion, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            .AddCell(TextCell(c.Complemento.Dividendos.DividOUtil.CveTipDivOUtil, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                    End If

                    ' The amount fields below all follow one shape: test the text, add the
                    ' localized label, then add the Dec2Str-formatted value.
                    If CStr2(c.Complemento.Dividendos.DividOUtil.MontISRAcredRetMexico, "") <> "" Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Mont. ISR Acred. Ret. Mexico", "Amount or Withholding of the Dividend or Profit in Mexico"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(Dec2Str(c.Complemento.Dividendos.DividOUtil.MontISRAcredRetMexico, DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If

                    If CStr2(c.Complemento.Dividendos.DividOUtil.MontISRAcredRetExtranjero, "") <> "" Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Mont. ISR Acred. Ret. Extranjero", "Amount or Withholding of the Dividend or Profit in Foreign Territory"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(Dec2Str(c.Complemento.Dividendos.DividOUtil.MontISRAcredRetExtranjero, DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If

                    If CStr2(c.Complemento.Dividendos.DividOUtil.MontRetExtDivExt, "") <> "" Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Mont. Ret. Ext. Div. Ext.", "Amount of Retention on Dividends from Abroad"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(Dec2Str(c.Complemento.Dividendos.DividOUtil.MontRetExtDivExt, DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If

                    ' TipoSocDistrDiv is printed as its raw text, not through Dec2Str, unlike the
                    ' neighbouring amount fields.
                    If CStr2(c.Complemento.Dividendos.DividOUtil.TipoSocDistrDiv, "") <> "" Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo Soc. Distr. Div.", "Type of Soc. Distr. Div."), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(c.Complemento.Dividendos.DividOUtil.TipoSocDistrDiv, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If

                    ' The rows appear in the order of these blocks, not in the order of the source
                    ' document's attributes.
                    If CStr2(c.Complemento.Dividendos.DividOUtil.MontISRAcredNal, "") <> "" Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Mont. ISR Acred. Nal.", "National Creditable ISR Amount"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(Dec2Str(c.Complemento.Dividendos.DividOUtil.MontISRAcredNal, DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If

                    If CStr2(c.Complemento.Dividendos.DividOUtil.MontDivAcumNal, "") <> "" Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Mont. Div. Acum. Nal.", "National Cumulative Dividend Amount"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(Dec2Str(c.Complemento.Dividendos.DividOUtil.MontDivAcumNal, DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If

                    If CStr2(c.Complemento.Dividendos.DividOUtil.MontDivAcumExt, "") <> "" Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Mont. Div. Acum. Ext.", "Foreign Cumulative Dividend Amount"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(Dec2Str(c.Complemento.Dividendos.DividOUtil.MontDivAcumExt, DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If
                End If

            End If
        End With

        ' Reached both when fields were added and when Dividendos was Nothing, which yields an
        ' empty table.
        Return iTable
    End Function

#End Region

#Region "Complemento Enajenación de Acciones"

    ''' <summary>
    ''' Builds the share-disposal table from c.Complemento.EnajenaciondeAcciones, using the same
    ''' layout and cell conventions as the dividends table.
    ''' </summary>
    Private Function GetPdfEnajenaciondeAcciones(ByVal c As Retenciones1) As PdfPTable

        Dim borders As Integer = If(PDFLayout.ComplementosEtiquetas.Bordes, ALLBORDERS, NOBORDERS)
        Dim iTable As PdfPTable = NewPdfTable(572, New Single() {150, 472}, 0, 0, False)

        With iTable

            ' Unlike the dividends method, the title is added without checking for content first.
            ' The table therefore always has at least the heading row, even when all three fields
            ' are empty.
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "ENAJENACIÓN DE ACCIONES", "SHARE DISPOSAL"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

            ' ContratoIntermediacion is shown as plain text. The two fields after it are amounts
            ' formatted with Dec2Str.
            If CStr2(c.Complemento.EnajenaciondeAcciones.ContratoIntermediacion, "") <> "" Then
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Contrato Intermediación", "Intermediation Agreement"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(c.Complemento.EnajenaciondeAcciones.ContratoIntermediacion, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
            ' Ganancia and Perdida are tested independently, so a document that carries both shows
            ' both rows, and one that carries neither shows only the title.
            If CStr2(c.Complemento.EnajenaciondeAcciones.Ganancia, "") <> "" Then
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Ganancia", "Profit"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(Dec2Str(c.Complemento.EnajenaciondeAcciones.Ganancia, DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
            If CStr2(c.Complemento.EnajenaciondeAcciones.Perdida, "") <> "" Then
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Pérdida", "Loss"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(Dec2Str(c.Complemento.EnajenaciondeAcciones.Perdida, DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
        End With

        ' The caller receives the table with one title row plus up to three label/value rows.
        Return iTable
    End Function

#End Region

End Class
