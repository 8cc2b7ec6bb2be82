' Builds the PDF section for a CFDI 4.0 receipt's hydrocarbon-revenue complement as one outer
' table that holds two nested three-column tables. The first nested table shows a title, three
' header cells and one row with the complement's contract number, paid operator compensation and
' percentage. The second shows a related-documents title, headers and one row per related
' document. All labels switch between Spanish and English on Lang, and the colours and borders
' come from the PDFLayout complement settings.
Imports iTextSharp.text.pdf
Imports CALNOFEN.DescargaDesk.CFDI4_0
Imports System.Drawing.Imaging
Imports CALNOFEN.DescargaDesk.IngresosHidrocarburos

Partial Public Class PDF40

    Private Function GetPdfIngresosHidrocarburos(ByVal c As Comprobante40) As PdfPTable
        ' One border choice, taken from the ComplementosEtiquetas setting, is shared by every cell
        ' in both nested tables, titles included.
        Dim borde As Integer = If(PDFLayout.ComplementosEtiquetas.Bordes, ALLBORDERS, NOBORDERS)

        Dim table As PdfPTable = NewPdfTable(572)
        Dim t2ImpCol1 As PdfPTable

        ' Column widths 200 + 190 + 182 add up to 572, the same width as the outer table, so the
        ' nested table fills the whole row.
        Dim tImpt = NewPdfTable(572, New Single() {200, 190, 182})
        With tImpt
            ' The title passes the table's column count as its last argument, which no other cell
            ' here does.
            Dim tPorc100 = TextCell(IIf(Lang = LangSel.SPA, "INGRESOS HIDROCARBUROS", "HYDROCARBON REVENUES"), , 7, ALIGN_CENTER, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, borde, , PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns)
            .AddCell(tPorc100)

            ' PdfPTable fills cells left to right and wraps after three, so these three labels
            ' make the header row.
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Número de contrato", "Contract number"), , 7, ALIGN_CENTER, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borde, , PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Contraprestación pagada operador", "Operator paid compensation"), , 7, ALIGN_CENTER, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borde, , PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Porcentaje", "Percentage"), , 7, ALIGN_CENTER, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borde, , PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))

            ' The values go in the same order as the header labels above, so each value lands
            ' under its matching column.
            .AddCell(TextCell(c.Complemento.IngresosHidrocarburos.NumeroContrato, , 7, ALIGN_LEFT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borde, , PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
            .AddCell(TextCell(c.Complemento.IngresosHidrocarburos.ContraprestacionPagadaOperador, , 7, ALIGN_LEFT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borde, , PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
            .AddCell(TextCell(c.Complemento.IngresosHidrocarburos.Porcentaje, , 7, ALIGN_LEFT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borde, , PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))

        End With
        ' The finished nested table goes into the outer table as a single cell, which stacks the
        ' two sections vertically in the order they are added.
        table.AddCell(tImpt)


        ' Here the widths are 190 + 190 + 192 = 572, a different split from the first table, so
        ' the columns of the two sections don't line up.
        t2ImpCol1 = NewPdfTable(572, New Single() {190, 190, 192})
        With t2ImpCol1
            Dim tTitDR = TextCell(IIf(Lang = LangSel.SPA, "DOCUMENTOS RELACIONADOS DE INGRESOS HIDROCARBUROS", "RELATED DOCUMENTS OF HYDROCARBON REVENUES"), , 7, ALIGN_CENTER, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, borde, , PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns)

            .AddCell(tTitDR)

            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "UUID vinculado", "UUID linked"), , 7, ALIGN_CENTER, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borde, , PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Fecha UUID vinculado", "Linked UUID date"), , 7, ALIGN_CENTER, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borde, , PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Mes", "Month"), , 7, ALIGN_CENTER, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borde, , PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))

            ' When the list is Nothing or empty, this section shows only its title and header row,
            ' with no data rows.
            If c.Complemento.IngresosHidrocarburos.DocumentoRelacionado IsNot Nothing Then
                If c.Complemento.IngresosHidrocarburos.DocumentoRelacionado.Count > 0 Then
                    ' Each document adds exactly three cells, one full row, in header order:
                    ' linked UUID, its date, then month.
                    For Each docimp As IngresosHidrocarburosDocumentoRelacionado In c.Complemento.IngresosHidrocarburos.DocumentoRelacionado
                        .AddCell(TextCell(docimp.FolioFiscalVinculado, , 7, ALIGN_LEFT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borde, , PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                        .AddCell(TextCell(docimp.FechaFolioFiscalVinculado, , 7, ALIGN_LEFT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borde, , PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                        .AddCell(TextCell(docimp.Mes, , 7, ALIGN_LEFT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borde, , PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))

                    Next
                End If
            End If

        End With
        table.AddCell(t2ImpCol1)

        ' The caller receives the outer table that holds both sections.
        Return table
    End Function
End Class
