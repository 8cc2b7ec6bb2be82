' Lays out two blocks of a CFDI 4.0 invoice PDF as iTextSharp tables, with Spanish or English
' labels chosen by the shared Lang setting. GetPdfFirmasRET returns a fixed two-column signature
' block that uses no invoice data. GetPdfTotals reads a Comprobante40 and returns a 572-point
' table with a single row holding two nested tables. The left one holds payment and currency
' details. The right one is the money column: subtotal, discount, taxes, total, and extra rows
' defined in the addenda. Every cell is built by the class's TextCell helper, and GetPdfTotals
' also writes the block's height into the TblTotalsHeight field, so that value is only current
' after a call.
Imports CALNOFEN.DescargaDesk.Utilities
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports Bytescout.BarCode
Imports CALNOFEN.DescargaDesk.CFDI4_0.Catalogos40
Imports CALNOFEN.DescargaDesk.CFDI4_0

Partial Public Class PDF40

#Region "Public Methods"

    ''' <summary>
    ''' Produces two signature areas side by side: three blank rows leave room to sign, then a row
    ''' of underscores, then a row of captions under each line. It reads no invoice data, so every
    ''' call returns the same layout.
    ''' </summary>
    Public Function GetPdfFirmasRET() As PdfPTable
        ' With two columns, cells fill from left to right, so each consecutive pair of AddCell
        ' calls below forms one row. Keeping the calls in pairs keeps each caption under its own
        ' line.
        Dim tblFirmas As New PdfPTable(2)
        With tblFirmas
            .TotalWidth = 572
            .LockedWidth = True
            ' Two equal halves of the locked 572-point width.
            .SetWidths(New Integer() {286, 286})
            .DefaultCell.Border = PdfPCell.NO_BORDER
            .SpacingBefore = 7

            .AddCell(TextCell(" ", 0, 7, 0, BLACK, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
            .AddCell(TextCell(" ", 0, 7, 0, BLACK, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
            .AddCell(TextCell(" ", 0, 7, 0, BLACK, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
            .AddCell(TextCell(" ", 0, 7, 0, BLACK, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
            .AddCell(TextCell(" ", 0, 7, 0, BLACK, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
            .AddCell(TextCell(" ", 0, 7, 0, BLACK, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
            ' The two underscore runs differ in length, so the printed lines are not the same
            ' width even though the columns are.
            .AddCell(TextCell("______________________________________________", 1, 7, 1, BLACK, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
            .AddCell(TextCell("_________________________________________", 1, 7, 1, BLACK, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
            .AddCell(TextCell("FIRMA DEL RETENEDOR O REPRESENTANTE LEGAL", 1, 7, 1, BLACK, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
            .AddCell(TextCell("FIRMA DE RECIBIDO POR EL CONTRIBUYENTE", 1, 7, 1, BLACK, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
        End With
        Return tblFirmas
    End Function

    ''' <summary>
    ''' Builds an outer table whose only row has two cells, each a nested table, and returns it; as
    ''' a side effect it updates TblTotalsHeight. Rows for optional fields appear only when the
    ''' invoice has them, so the block's height varies from one invoice to the next.
    ''' </summary>
    Public Function GetPdfTotals(c As Comprobante40) As PdfPTable
        'y 2 tablas internamente
        Dim tblT As New PdfPTable(2)
        With tblT
            .TotalWidth = 572
            .LockedWidth = True
            ' 340 + 232 = 572, which matches the locked widths of the two nested tables added
            ' below.
            .SetWidths(New Integer() {340, 232})
            .DefaultCell.Border = PdfPCell.NO_BORDER
            .SpacingBefore = 7
        End With

        ' Left block, with a 120-point label column and a 220-point value column. KeepTogether
        ' asks iTextSharp not to split it across pages.
        Dim tblDatos As New PdfPTable(2)
        With tblDatos
            .TotalWidth = 340
            .LockedWidth = True
            .SetWidths(New Integer() {120, 220})
            .DefaultCell.Border = PdfPCell.NO_BORDER
            .KeepTogether = True
            .SpacingAfter = 7

            ' Every entry in this table is a label cell followed by a value cell. Any new field
            ' must add exactly two cells, or every later label shifts into the value column.
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "IMPORTE CON LETRA", "AMOUNT IN WORDS"), 0, 7, 1,
                              PDFLayout.Conceptos.ColorNegrita, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))

            Select Case Lang
                Case LangSel.SPA
                    ' The total is passed as text together with the currency code, so the wording
                    ' can name the currency.
                    .AddCell(TextCell(Number2WordsSPA(CStr2(c.Total, ""), c.Moneda), 0, 7, 0,
                                      PDFLayout.Conceptos.ColorNormal, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
                Case Else
                    .AddCell(TextCell(Number2WordsENG(CStr2(c.Total, ""), c.Moneda), 0, 7, 0,
                                      PDFLayout.Conceptos.ColorNormal, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
            End Select

            ' Two blank cells make one empty row between the amount in words and the details.
            .AddCell(TextCell(" ", 0, 7, 0, BLACK, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
            .AddCell(TextCell(" ", 0, 7, 0, BLACK, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))

            'Tipo de comprobante / Forma de pago / Método de pago / Condiciones / Moneda / TC / Versión / Exportación
            If Not String.IsNullOrEmpty(c.TipoDeComprobante) Then
                ' Coded fields are printed as "<code> - <description>", with the description taken
                ' from the version 4 catalog lookup for that field.
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "TIPO DE COMPROBANTE", "INVOICE TYPE"), 0, 7, 1,
                                  PDFLayout.Conceptos.ColorNegrita, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
                .AddCell(TextCell(c.TipoDeComprobante & " - " & GetV4_c_TipoDeComprobante(c.TipoDeComprobante).Descripcion, 0, 7, 0,
                                  PDFLayout.Conceptos.ColorNormal, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
            End If

            If Not String.IsNullOrEmpty(c.FormaPago) Then
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "FORMA DE PAGO", "WAY OF PAYMENT"), 0, 7, 1,
                                  PDFLayout.Conceptos.ColorNegrita, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
                .AddCell(TextCell(c.FormaPago & " - " & GetV4_c_FormaPago(c.FormaPago).Descripcion, 0, 7, 0,
                                  PDFLayout.Conceptos.ColorNormal, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))

            End If

            If Not String.IsNullOrEmpty(c.MetodoPago) Then
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "MÉTODO DE PAGO", "PAYMENT METHOD"), 0, 7, 1,
                                  PDFLayout.Conceptos.ColorNegrita, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
                .AddCell(TextCell(c.MetodoPago & " - " & GetV4_c_MetodoPago(c.MetodoPago).Descripcion, 0, 7, 0,
                                  PDFLayout.Conceptos.ColorNormal, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
            End If

            If Not String.IsNullOrEmpty(c.CondicionesDePago) Then
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "CONDICIONES DE PAGO", "PAYMENT CONDITIONS"), 0, 7, 1,
                                  PDFLayout.Conceptos.ColorNegrita, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
                ' Free text, printed as stored with no catalog lookup.
                .AddCell(TextCell(c.CondicionesDePago, 0, 7, 0,
                                  PDFLayout.Conceptos.ColorNormal, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
            End If

            If Not String.IsNullOrEmpty(c.Moneda) Then
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "MONEDA", "MONEY"), 0, 7, 1,
                                  PDFLayout.Conceptos.ColorNegrita, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
                ' The currency row depends only on the code being non-empty, independent of the
                ' exchange-rate row below.
                .AddCell(TextCell(c.Moneda & " - " & GetV4_c_Moneda(c.Moneda).Descripcion, 0, 7, 0,
                                  PDFLayout.Conceptos.ColorNormal, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
            End If

            ' The row is skipped when the converted rate equals 1 or -1, so a rate of exactly 1
            ' never appears. Any other rate, such as 17.25, is printed with DecimalDigits decimals
            ' and no currency symbol.
            If CDec2(c.TipoCambio, 0D) <> -1 AndAlso CDec2(c.TipoCambio, 0D) <> 1 Then
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "TIPO DE CAMBIO", "EXCHANGE RATE"), 0, 7, 1,
                                  PDFLayout.Conceptos.ColorNegrita, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
                .AddCell(TextCell(Dec2Str(c.TipoCambio, DecimalDigits, "", False), 0, 7, 0,
                                  PDFLayout.Conceptos.ColorNormal, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
            End If

            If Not String.IsNullOrEmpty(c.Version) Then
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "VERSION", "VERSION"), 0, 7, 1,
                                  PDFLayout.Conceptos.ColorNegrita, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
                .AddCell(TextCell(c.Version, 0, 7, 0,
                                  PDFLayout.Conceptos.ColorNormal, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
            End If

            If Not String.IsNullOrEmpty(c.Exportacion) Then
                ' The export row appears only when the code is non-empty and the catalog lookup
                ' returns an entry. An unknown code produces no row at all.
                Dim exportacion = GetV4_c_Exportacion(c.Exportacion)
                If exportacion IsNot Nothing Then
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "EXPORTACION", "EXPORT"), 0, 7, 1,
                                      PDFLayout.Conceptos.ColorNegrita, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(c.Exportacion & " - " & exportacion.Descripcion, 0, 7, 0,
                                      PDFLayout.Conceptos.ColorNormal, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
                End If
            End If

        End With
        ' Fills the left cell of the outer table's only row.
        tblT.AddCell(tblDatos)

        ' Defaults for the three main money labels; the addenda may replace each of them below.
        ' SUBTOTAL and TOTAL read the same in both languages.
        Dim etiquetaSubtotal As String = "SUBTOTAL"
        Dim etiquetaDescuento As String = IIf(Lang = LangSel.SPA, "DESCUENTO", "DISCOUNT")
        Dim etiquetaTotal As String = "TOTAL"

        Dim tblTot As New PdfPTable(2)
        With tblTot
            .TotalWidth = 232
            .LockedWidth = True
            ' Widths are relative: 142 and 70 sum to 212, so iTextSharp scales them to the locked
            ' 232 points, about 155.4 and 76.6.
            .SetWidths(New Integer() {142, 70})
            .DefaultCell.Border = PdfPCell.NO_BORDER

            'Etiquetas personalizadas agregadas à Addenda del CFDI que se van a insertar antes de los totales
            If c.Addenda IsNot Nothing Then
                If c.Addenda.EtiquetasPersonalizadas IsNot Nothing Then
                    If c.Addenda.EtiquetasPersonalizadas.Count > 0 Then
                        Dim etiqueta As String = String.Empty
                        ' Rows placed before the subtotal come only from addenda entries whose
                        ' Nombre starts with PREFIJO_ETIQUETA_ANTES_TOTALES, in collection order;
                        ' this loop ignores all other entries.
                        For Each etiquetaPersonalizadaAntesTotales As EtiquetaPersonalizada In c.Addenda.EtiquetasPersonalizadas
                            ' The label is the name with every occurrence of the prefix removed,
                            ' then trimmed.
                            etiqueta = etiquetaPersonalizadaAntesTotales.Nombre.Replace(PREFIJO_ETIQUETA_ANTES_TOTALES, "").Trim
                            ' A single leading digit is then dropped. A name of prefix + "2Flete"
                            ' gives "Flete", but prefix + "12Flete" gives "2Flete", because only
                            ' one character is removed.
                            If etiqueta.Length > 0 Then If Char.IsDigit(etiqueta(0)) Then etiqueta = etiqueta.Substring(1)
                            If etiquetaPersonalizadaAntesTotales.Nombre.StartsWith(PREFIJO_ETIQUETA_ANTES_TOTALES) Then
                                .AddCell(TextCell(CStr2(etiqueta, "").Trim, 2, 7, 1,
                                      PDFLayout.Conceptos.ColorNegrita, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(CStr2(etiquetaPersonalizadaAntesTotales.Valor, ""), 2, 7, 0,
                                                  PDFLayout.Conceptos.ColorNormal, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
                            End If
                        Next

                    End If
                End If

                ' Non-blank addenda labels, trimmed, replace the defaults. This runs before any
                ' subtotal, discount or total row is written, so the overrides reach all of those
                ' rows.
                If CStr2(c.Addenda.EtiquetaSubtotal, "").Trim <> "" Then etiquetaSubtotal = CStr2(c.Addenda.EtiquetaSubtotal, "").Trim
                If CStr2(c.Addenda.EtiquetaDescuento, "").Trim <> "" Then etiquetaDescuento = CStr2(c.Addenda.EtiquetaDescuento, "").Trim
                If CStr2(c.Addenda.EtiquetaTotal, "").Trim <> "" Then etiquetaTotal = CStr2(c.Addenda.EtiquetaTotal, "").Trim
            End If

            Dim descuento As Decimal = 0
            ' A Descuento of -1 marks an invoice with no discount and gives a single subtotal row.
            ' Any other value, including 0, takes the three-row branch.
            If c.Descuento = -1 Then 'Sin Descuento
                .AddCell(TextCell(etiquetaSubtotal, 2, 7, 1,
                                  PDFLayout.Conceptos.ColorNegrita, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
                .AddCell(TextCell(Dec2Str(c.SubTotal, DecimalDigits, CurrencySymbol, False), 2, 7, 0,
                                  PDFLayout.Conceptos.ColorNormal, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
            Else 'Con Descuento
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "SUBTOTAL ANTES DESCUENTO", "SUBTOTAL BEFORE DISCOUNT"), 2, 7, 1,
                                  PDFLayout.Conceptos.ColorNegrita, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
                .AddCell(TextCell(Dec2Str(c.SubTotal, DecimalDigits, CurrencySymbol, False), 2, 7, 0,
                                  PDFLayout.Conceptos.ColorNormal, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))

                ' Example: SubTotal 1000 and Descuento 150 give rows showing 1000, 150 and 850.
                ' The third row, net of the discount, carries the subtotal label, whether default
                ' or from the addenda.
                descuento = CDec2(c.Descuento, 0D)
                .AddCell(TextCell(etiquetaDescuento, 2, 7, 1,
                                  PDFLayout.Conceptos.ColorNegrita, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
                .AddCell(TextCell(Dec2Str(descuento, DecimalDigits, CurrencySymbol, False), 2, 7, 0,
                                  PDFLayout.Conceptos.ColorNormal, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))

                .AddCell(TextCell(etiquetaSubtotal, 2, 7, 1,
                                  PDFLayout.Conceptos.ColorNegrita, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
                .AddCell(TextCell(Dec2Str((c.SubTotal - descuento), DecimalDigits, CurrencySymbol, False), 2, 7, 0,
                                  PDFLayout.Conceptos.ColorNormal, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
            End If

            If c.Impuestos IsNot Nothing Then
                If c.Impuestos.Traslados IsNot Nothing Then
                    ' Exempt transfers are left out and the rest are sorted by tax code, so rows
                    ' follow code order rather than their order in the document.
                    For Each imp In (From x In c.Impuestos.Traslados Where x.TipoFactor <> "Exento" Order By x.Impuesto)
                        Dim strImp As String = GetV4_c_Impuesto(imp.Impuesto).Descripcion
                        Dim strTF As String = " " & imp.TipoFactor.ToUpper & " "
                        Dim importe As Decimal = imp.TasaOCuota
                        ' A TasaOCuota of -1 gives a label ending with the factor type only.
                        ' Otherwise the decimal is appended through the default string conversion:
                        ' factor "Tasa" with 0.16 ends the label in "TASA 0.16", using the current
                        ' culture's decimal separator.
                        If importe = -1 Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, " TRASLADO ", "TRANSFER ") & strImp & strTF, 2, 7, 1,
                                  PDFLayout.Conceptos.ColorNegrita, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
                        Else
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, " TRASLADO ", "TRANSFER ") & strImp & strTF & importe, 2, 7, 1,
                                   PDFLayout.Conceptos.ColorNegrita, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
                        End If
                        ' The amount cell is the same in both label variants.
                        .AddCell(TextCell(Dec2Str(imp.Importe, DecimalDigits, CurrencySymbol, False), 2, 7, 0,
                                  PDFLayout.Conceptos.ColorNormal, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
                    Next
                End If
            End If

            Dim sw As Boolean = False
            If c.Conceptos IsNot Nothing Then
                For Each concepto In c.Conceptos
                    If concepto.Impuestos IsNot Nothing AndAlso concepto.Impuestos.Traslados IsNot Nothing Then
                        If concepto.Impuestos.Traslados.Where(Function(x) x.TipoFactor = "Exento").Count > 0 Then
                            sw = True
                        End If
                    End If
                Next
            End If

            'Traslados Locales
            If c.Complemento IsNot Nothing Then
                If c.Complemento.ImpuestosLocales IsNot Nothing Then
                    If c.Complemento.ImpuestosLocales.TrasladosLocales IsNot Nothing Then
                        For Each imp In c.Complemento.ImpuestosLocales.TrasladosLocales
                            Dim strImp As String = imp.ImpLocTrasladado
                            ' Local transfer rates get a "%" suffix after Dec2Str with two digits
                            ' and no currency symbol. The tax name is printed as stored, with no
                            ' catalog lookup.
                            Dim strTF As String = " " & Dec2Str(imp.TasadeTraslado, 2, "", False) & "%"
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "TRASLADO LOCAL ", "LOCAL TRANSFER ") & strImp & strTF, 2, 7, 1,
                                                  PDFLayout.Conceptos.ColorNegrita, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(Dec2Str(imp.Importe, DecimalDigits, CurrencySymbol, False), 2, 7, 0,
                                                  PDFLayout.Conceptos.ColorNormal, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
                        Next

                    End If
                End If
            End If

            If c.Impuestos IsNot Nothing Then
                If c.Impuestos.Retenciones IsNot Nothing Then
                    ' Federal retentions are listed in document order with no filter and no rate
                    ' in the label, unlike the transfers above.
                    For Each imp In c.Impuestos.Retenciones
                        Dim str = GetV4_c_Impuesto(imp.Impuesto).Descripcion
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "RETENCIÓN ", "RETENTION ") & str, 2, 7, 1,
                                         PDFLayout.Conceptos.ColorNegrita, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(Dec2Str(imp.Importe, DecimalDigits, CurrencySymbol, False), 2, 7, 0,
                                  PDFLayout.Conceptos.ColorNormal, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
                    Next
                End If
            End If

            'Traslados Locales Retenciones
            If c.Complemento IsNot Nothing Then
                If c.Complemento.ImpuestosLocales IsNot Nothing Then
                    If c.Complemento.ImpuestosLocales.RetencionesLocales IsNot Nothing Then
                        ' Same layout as the local transfers, built from the retention name and
                        ' rate.
                        For Each imp In c.Complemento.ImpuestosLocales.RetencionesLocales
                            Dim strImpLoc As String = imp.ImpLocRetenido
                            Dim strTF As String = " " & Dec2Str(imp.TasadeRetencion, 2, "", False) & "%"
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "RETENCIÓN LOCAL ", "LOCAL RETENTION ") & strImpLoc & strTF, 2, 7, 1,
                                                        PDFLayout.Conceptos.ColorNegrita, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(Dec2Str(imp.Importe, DecimalDigits, CurrencySymbol, False), 2, 7, 0,
                                                        PDFLayout.Conceptos.ColorNormal, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
                        Next
                    End If
                End If
            End If

            ' The total row always appears, after every tax row, using the total label chosen
            ' earlier.
            .AddCell(TextCell(etiquetaTotal, 2, 7, 1,
                              PDFLayout.Conceptos.ColorNegrita, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
            .AddCell(TextCell(Dec2Str(c.Total, DecimalDigits, CurrencySymbol, False), 2, 7, 0,
                              PDFLayout.Conceptos.ColorNormal, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))

            'Etiquetas personalizadas agregadas à Addenda del CFDI que se van a insertar después de los totales
            If c.Addenda IsNot Nothing Then
                If c.Addenda.EtiquetasPersonalizadas IsNot Nothing Then
                    If c.Addenda.EtiquetasPersonalizadas.Count > 0 Then
                        Dim etiqueta As String = String.Empty
                        For Each etiquetaPersonalizadaDespuesTotales As EtiquetaPersonalizada In c.Addenda.EtiquetasPersonalizadas
                            ' Mirrors the earlier loop for entries prefixed with
                            ' PREFIJO_ETIQUETA_DESPUES_TOTALES. These rows go after the total,
                            ' with the same prefix removal and leading-digit handling.
                            etiqueta = etiquetaPersonalizadaDespuesTotales.Nombre.Replace(PREFIJO_ETIQUETA_DESPUES_TOTALES, "").Trim
                            If etiqueta.Length > 0 Then If Char.IsDigit(etiqueta(0)) Then etiqueta = etiqueta.Substring(1)
                            If etiquetaPersonalizadaDespuesTotales.Nombre.StartsWith(PREFIJO_ETIQUETA_DESPUES_TOTALES) Then
                                .AddCell(TextCell(CStr2(etiqueta, "").Trim, 2, 7, 1,
                                      PDFLayout.Conceptos.ColorNegrita, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(CStr2(etiquetaPersonalizadaDespuesTotales.Valor, ""), 2, 7, 0,
                                  PDFLayout.Conceptos.ColorNormal, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
                            End If
                        Next
                    End If
                End If
            End If
        End With
        ' Fills the right cell, which completes the outer table's only row.
        tblT.AddCell(tblTot)

        ' TotalHeight is available here because the table has a locked total width. It covers
        ' every row added above, so this line must stay after both nested tables are added. The
        ' stored value adds 14 points to that height.
        TblTotalsHeight = tblT.TotalHeight + 14

        Return tblT
    End Function
#End Region

End Class
