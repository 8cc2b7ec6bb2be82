' Builds two iTextSharp table sections for a CFDI 3.3 invoice PDF from the comprobante's
' Complemento: the fuel account statement 1.2 and the individual coordinated member data. Each
' method reads only from the passed Comprobante33, chooses Spanish or English labels by Lang, and
' styles every cell from PDFLayout. Borders are switched on or off for all cells by one layout
' setting. The fuel section nests tables: a header table and a concepts table each sit as one cell
' of a 572-point outer table, and each concept row holds its own six-column detail table. Both
' methods return a table for the caller to place and change no shared state.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Text
Imports CALNOFEN.DescargaDesk.CFDI3_3

Partial Public Class PDF33

    ''' <summary>
    ''' Expects c.Complemento.EstadoDeCuentaCombustible12 to be set, since it is read with no check.
    ''' Returns an outer table holding the header block first and then the concepts block, in that
    ''' order.
    ''' </summary>
    Private Function GetPdfEstadoDeCuentaCombustible12(ByVal c As Comprobante33) As PdfPTable
        ' Computed once and passed to every cell in this section, so one layout flag controls the
        ' borders of header, concepts and detail cells alike.
        Dim border = If(PDFLayout.ComplementosEtiquetas.Bordes, ALLBORDERS, NOBORDERS)
        Dim t1 = NewPdfTable(572)
        Dim t2 As PdfPTable
        With t1
            ' The widths 100 and 472 add up to the locked 572-point total, so the label column is
            ' exactly 100 points wide and the value column exactly 472.
            Dim b = New PdfPTable(2)
            With b
                .TotalWidth = 572
                .SetWidths({100, 472})
                .LockedWidth = True
                ' Title rows pass the table's column count where body cells pass 1, so the heading
                ' takes a whole row before the label/value pairs start.
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "ESTADO DE CUENTA DE COMBUSTIBLES 1.2", "FUEL ACCOUNT STATE 1.2"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo Operación", "Operation Type"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(c.Complemento.EstadoDeCuentaCombustible12.TipoOperacion, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Número de Cuenta", "Account Number"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(c.Complemento.EstadoDeCuentaCombustible12.NumeroDeCuenta, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                ' Subtotal is optional, and CStr2 maps a missing value to "". When it is empty,
                ' the label and value cells are both skipped, so pairs stay aligned in the two
                ' columns. For example, with no subtotal the rows are the title, Tipo Operación,
                ' Número de Cuenta and Total.
                If CStr2(c.Complemento.EstadoDeCuentaCombustible12.SubTotal, "") <> "" Then
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Subtotal", "Subtotal"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    ' Amounts go through Dec2Str with the shared DecimalDigits and CurrencySymbol,
                    ' so every money value in the section uses the same format.
                    .AddCell(TextCell(Dec2Str(c.Complemento.EstadoDeCuentaCombustible12.SubTotal, DecimalDigits, CurrencySymbol), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If

                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Total", "Total"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(Dec2Str(c.Complemento.EstadoDeCuentaCombustible12.Total, DecimalDigits, CurrencySymbol), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

            End With
            ' The whole header grid is added as a single cell of t1, so it stays together ahead of
            ' the concepts block.
            .AddCell(b)

            t2 = NewPdfTable(572)
            With t2
                ' The concepts title is added even when there are no concepts, so an empty
                ' statement still shows this heading with nothing under it.
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "CONCEPTOS DE ESTADO DE CUENTA COMBUSTIBLE 1.2", "CONCEPTS OF FUEL ACCOUNT STATE 1.2"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                ' The four widths 56+64+282+170 add up to 572. The third column is 282 points so
                ' the per-concept detail table, also 282 wide, fills it exactly.
                Dim ct As PdfPTable = NewPdfTable(572, {56, 64, 282, 170})
                ct.AddCell(TextCell(IIf(Lang = LangSel.SPA, "IDENTIFICADOR", "IDENTIFIER"), 1, 6, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, 1))
                ct.AddCell(TextCell(IIf(Lang = LangSel.SPA, "RFC", "RFC"), 1, 6, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, 1))
                ct.AddCell(TextCell(IIf(Lang = LangSel.SPA, "DETALLES", "DETAILS"), 1, 6, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, 1))
                ct.AddCell(TextCell(IIf(Lang = LangSel.SPA, "TRASLADOS", "TRANSFERS"), 1, 6, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, 1))

                ' Both a null list and an empty list skip the grid. The column headings are then
                ' never shown, because ct is only added to t2 inside this block.
                If c.Complemento.EstadoDeCuentaCombustible12.Conceptos IsNot Nothing AndAlso c.Complemento.EstadoDeCuentaCombustible12.Conceptos.Count > 0 Then
                    ' Every concept must add exactly four cells to ct: identifier, RFC, detail
                    ' table and taxes. Each branch below adds exactly one fourth cell, so rows
                    ' never shift.
                    For Each sc As ecc12.EstadoDeCuentaCombustibleConceptoEstadoDeCuentaCombustible In c.Complemento.EstadoDeCuentaCombustible12.Conceptos
                        ct.AddCell(TextCell(CStr2(sc.Identificador, ""), 1, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        ct.AddCell(TextCell(CStr2(sc.Rfc, ""), 1, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        ' Six 47-point columns give 282 points and hold three label/value pairs
                        ' per row. Fecha, fuel type and folio fill row one; quantity, unit and
                        ' unit price fill row two; fuel name and amount begin row three.
                        Dim dt As PdfPTable = NewPdfTable(282, {47, 47, 47, 47, 47, 47})
                        With dt
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Fecha", "Date"), 1, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(CStr2(sc.Fecha, ""), 1, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo combustible.", "Fuel Type."), 1, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' The fuel type code is looked up in the catalog, and its Descripcion
                            ' is printed instead of the raw code.
                            .AddCell(TextCell(CStr2(DBCatalogos.GetClaveTipoCombustible(sc.TipoCombustible).Descripcion, ""), 1, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Folio Operación", "Folio Operation"), 1, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(CStr2(sc.FolioOperacion, ""), 1, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Cantidad", "Quantity"), 1, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' Quantity is formatted with the shared decimal digits but an empty
                            ' currency symbol, unlike the money fields around it.
                            .AddCell(TextCell(Dec2Str(sc.Cantidad, DecimalDigits, ""), 1, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' When there is no unit, two blank cells stand in for the pair. This
                            ' keeps Valor Unitario in the third pair of row two and the fuel name
                            ' at the start of row three.
                            If CStr2(sc.Unidad, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Unidad", "Unit"), 1, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(CStr2(sc.Unidad, ""), 1, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Else
                                .AddCell(TextCell(" ", 1, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(" ", 1, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Valor Unitario", "Unit Price"), 1, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(Dec2Str(sc.ValorUnitario, DecimalDigits, CurrencySymbol), 1, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Nombre Combustible", "Fuel Name"), 1, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(CStr2(sc.NombreCombustible, ""), 1, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Importe", "Amount"), 1, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(Dec2Str(sc.Importe, DecimalDigits, CurrencySymbol), 1, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End With
                        ' The detail table becomes the third cell of the concept's row in ct.
                        ct.AddCell(dt)
                        ' The fourth cell shows the taxes text when there are traslados. When the
                        ' list is null or empty, it shows the concept's Importe instead, so the
                        ' row always ends with one cell.
                        If sc.Traslados IsNot Nothing Then
                            If sc.Traslados.Count > 0 Then
                                ' All traslados go into one multi-line text cell. Each traslado
                                ' adds a "Impuestos:" line, then an indented line with the tax,
                                ' the rate and the amount. For example, two traslados give four
                                ' lines. Only the amount is formatted with Dec2Str; TasaOCuota is
                                ' appended as it is.
                                Dim tstr As New StringBuilder
                                For Each s As ecc12.EstadoDeCuentaCombustibleConceptoEstadoDeCuentaCombustibleTraslado In sc.Traslados
                                    tstr.Append(IIf(Lang = LangSel.SPA, "Impuestos:", "Taxes:")).AppendLine()
                                    tstr.Append("    ").Append(s.Impuesto.ToString())
                                    tstr.Append(" ").Append(IIf(Lang = LangSel.SPA, "Tasa o Cuota - ", "Rate or Cuota - ")).Append(s.TasaOCuota)
                                    tstr.Append(" ").Append(IIf(Lang = LangSel.SPA, "Importe - ", "Amount - ")).Append(Dec2Str(s.Importe, DecimalDigits, CurrencySymbol)).AppendLine()
                                Next
                                ' This cell passes 0 as its second argument, where the other cells
                                ' of ct pass 1.
                                ct.AddCell(TextCell(tstr.ToString(), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Else
                                ' Same fallback as for a null list: an empty traslados list shows
                                ' the concept amount.
                                ct.AddCell(TextCell(Dec2Str(sc.Importe, DecimalDigits, CurrencySymbol), 1, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                        Else
                            ct.AddCell(TextCell(Dec2Str(sc.Importe, DecimalDigits, CurrencySymbol), 1, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                    Next
                    ' ct is only attached to t2 here, after all concept rows have been added.
                    .AddCell(ct)
                End If
            End With
            ' Adding t2 after b fixes the order: header block first, concepts block second.
            .AddCell(t2)
        End With

        Return t1
    End Function

    ''' <summary>
    ''' Three columns of 190, 190 and 192 points fill the 572-point width. The title spans all
    ''' three, and the label row below is always added. The value row is added only when
    ''' PFintegranteCoordinado is set, and each value lines up under its label.
    ''' </summary>
    Private Function GetPdfPFIC(ByVal c As Comprobante33) As PdfPTable
        Dim border = If(PDFLayout.ComplementosEtiquetas.Bordes, ALLBORDERS, NOBORDERS)
        Dim t1 = NewPdfTable(572, {190, 190, 192})
        With t1
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "PERSONA FÍSICA INTEGRANTE DE COORDINADO", "INDIVIDUAL COORDINATED MEMBER"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Clave Vehicular", "Vehicle Key"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Placa", "License Plate"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "RFC Persona Física", "RFC Individual"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            ' When the complement is Nothing, the table holds only the title and the three labels,
            ' with no value row.
            If c.Complemento.PFintegranteCoordinado IsNot Nothing Then
                ' CStr2 turns a missing value into "". An empty value still adds a blank cell, so
                ' Placa and RFC stay under their own labels instead of moving left.
                If CStr2(c.Complemento.PFintegranteCoordinado.ClaveVehicular, "") <> "" Then
                    .AddCell(TextCell(c.Complemento.PFintegranteCoordinado.ClaveVehicular, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                Else
                    .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
                ' Same placeholder rule as the vehicle key: the second column always gets exactly
                ' one cell.
                If CStr2(c.Complemento.PFintegranteCoordinado.Placa, "") <> "" Then
                    .AddCell(TextCell(c.Complemento.PFintegranteCoordinado.Placa, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                Else
                    .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
                ' Same rule for the third column. The three values always complete exactly one
                ' row.
                If CStr2(c.Complemento.PFintegranteCoordinado.RFCPF, "") <> "" Then
                    .AddCell(TextCell(c.Complemento.PFintegranteCoordinado.RFCPF, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                Else
                    .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If

            End If
        End With
        ' The caller receives the finished table; nothing is written to a document here.
        Return t1
    End Function

End Class
