' Builds the iTextSharp tables for the totals area of a PDF: one for a withholding document
' (Retenciones1), one for its signature lines, and one for a CFDI 3.3 Comprobante33. Each method
' returns a 572-point outer table whose cells are text cells from TextCell or nested fixed-width
' tables, and none of them writes to a document itself. Labels switch between Spanish and English
' through the shared Lang field, and amounts are formatted with the shared DecimalDigits and
' CurrencySymbol. The invoice method also reads catalog descriptions through DBCatalogos and, as
' its last step, stores the finished table's height in TblTotalsHeight.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports iTextSharp.text
Imports iTextSharp.text.html
Imports iTextSharp.text.pdf
Imports iTextSharp.text.pdf.draw

Partial Public Class PDF33

    ''' <summary>
    ''' Hex text color given to TextCell by the signature block and by the blank spacer cells in the
    ''' invoice table.
    ''' </summary>
    Private Const BLACK As String = "#000000"

#Region "Metodos para SAT"

    ''' <summary>
    ''' Lays out the withholding totals as two side-by-side blocks: the withheld amount in words on
    ''' the left and four label/amount rows on the right. Unlike GetPdfTotals, it does not update
    ''' TblTotalsHeight.
    ''' </summary>
    Public Function GetPdfTotalsRET(ByVal r As Retenciones1) As PdfPTable
        Dim tblTotals = New PdfPTable(2)
        With tblTotals
            .TotalWidth = 572.0F
            .LockedWidth = True
            ' The relative widths 340 + 232 add up to the locked 572-point width, so each column
            ' gets exactly that many points.
            .SetWidths(New Integer() {340, 232})
            .DefaultCell.Border = 0
            .SpacingBefore = 7.0F

            ' A one-column table, so each cell added below takes a full row: the heading, then the
            ' words.
            Dim tblIL = New PdfPTable(1)
            With tblIL
                .TotalWidth = 340.0F
                .LockedWidth = True
                .DefaultCell.Border = 0
                .SpacingBefore = 7.0F

                ' The words come from montoTotRet, the withheld total, not the operation total,
                ' and the currency code is always "MXN" rather than read from the document.
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "IMPORTE CON LETRA", "AMOUNT IN WORDS"), 1, 7, 1, PDFLayout.Conceptos.ColorNegrita, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))
                Select Case Lang
                    Case LangSel.SPA
                        .AddCell(TextCell(Utilities.Number2WordsSPA(Utilities.CStr2(r.Totales.montoTotRet, ""), "MXN"), 1, 7, 0, PDFLayout.Conceptos.ColorNormal, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))
                    Case Else
                        .AddCell(TextCell(Utilities.Number2WordsENG(Utilities.CStr2(r.Totales.montoTotRet, ""), "MXN"), 1, 7, 0, PDFLayout.Conceptos.ColorNormal, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))
                End Select
            End With
            .AddCell(tblIL)

            Dim tblIR = New PdfPTable(2)
            With tblIR
                .TotalWidth = 232.0F
                .LockedWidth = True
                ' These are relative widths scaled to the locked 232 points: 142:70 sums to 212,
                ' so the columns come out near 155.4 and 75.6 points.
                .SetWidths(New Integer() {142, 70})
                .DefaultCell.Border = 0

                ' Cells go in label/value pairs so that every row of this two-column table is
                ' complete; iTextSharp's PdfPTable does not draw an unfinished last row.
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "TOTAL OPERACIÓN", "TOTAL OPERATION"), 2, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, 0, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0F, 2, 2, 1))
                .AddCell(TextCell(Dec2Str(r.Totales.montoTotOperacion, DecimalDigits, CurrencySymbol, False), 2, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, 0, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0F, 2, 2, 1))

                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "TOTAL GRAVADO", "TOTAL TAXED"), 2, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, 0, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0F, 2, 2, 1))
                .AddCell(TextCell(Dec2Str(r.Totales.montoTotGrav, DecimalDigits, CurrencySymbol, False), 2, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, 0, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0F, 2, 2, 1))

                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "TOTAL EXENTO", "TOTAL EXEMPT"), 2, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, 0, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0F, 2, 2, 1))
                .AddCell(TextCell(Dec2Str(r.Totales.montoTotExent, DecimalDigits, CurrencySymbol, False), 2, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, 0, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0F, 2, 2, 1))

                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "TOTAL RETENIDO", "TOTAL WITHHELD"), 2, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, 0, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0F, 2, 2, 1))
                ' Same montoTotRet value that the left block spells out in words.
                .AddCell(TextCell(Dec2Str(r.Totales.montoTotRet, DecimalDigits, CurrencySymbol, False), 2, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, 0, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0.0F, 2, 2, 1))

            End With
            .AddCell(tblIR)

        End With
        Return tblTotals
    End Function

    ''' <summary>
    ''' Builds the two-column signature area: three empty rows for space, then an underline row and
    ''' a caption row. The captions are Spanish only and ignore Lang.
    ''' </summary>
    Public Function GetPdfFirmasRET() As PdfPTable
        Dim tblTotals = New PdfPTable(2)
        With tblTotals
            .TotalWidth = 572.0F
            .LockedWidth = True
            .SetWidths(New Integer() {286, 286})
            .DefaultCell.Border = 0
            .SpacingBefore = 7.0F

            ' Six single-space cells fill three full rows of two columns; a cell with an empty
            ' string may not reserve any height, so a space is used.
            .AddCell(TextCell(" ", 0, 7, 0, BLACK, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))
            .AddCell(TextCell(" ", 0, 7, 0, BLACK, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))
            .AddCell(TextCell(" ", 0, 7, 0, BLACK, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))
            .AddCell(TextCell(" ", 0, 7, 0, BLACK, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))
            .AddCell(TextCell(" ", 0, 7, 0, BLACK, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))
            .AddCell(TextCell(" ", 0, 7, 0, BLACK, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))


            ' The underlines are plain underscore text, one per column, so their lengths set how
            ' wide each signature line prints.
            .AddCell(TextCell("______________________________________________", 1, 7, 1, BLACK, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))
            .AddCell(TextCell("_________________________________________", 1, 7, 1, BLACK, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))

            .AddCell(TextCell("FIRMA DEL RETENEDOR O REPRESENTANTE LEGAL", 1, 7, 1, BLACK, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))
            .AddCell(TextCell("FIRMA DE RECIBIDO POR EL CONTRIBUYENTE", 1, 7, 1, BLACK, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))
        End With

        Return tblTotals
    End Function

    ''' <summary>
    ''' Builds the invoice totals: payment details on the left and a running breakdown from subtotal
    ''' through taxes to total on the right, framed by optional custom labels from the addenda. The
    ''' outer table's measured height is stored in TblTotalsHeight before it is returned.
    ''' </summary>
    Public Function GetPdfTotals(ByVal c As CFDI3_3.Comprobante33) As PdfPTable
        Dim tblTotals = New PdfPTable(2)
        With tblTotals
            .TotalWidth = 572.0F
            .LockedWidth = True
            .SetWidths(New Integer() {340, 232})
            .DefaultCell.Border = 0
            .SpacingBefore = 7.0F

            Dim tblDL = New PdfPTable(2)
            With tblDL
                .TotalWidth = 340.0F
                .LockedWidth = True
                ' 120 + 220 equals the locked 340 points, so the label and value columns get those
                ' exact widths.
                .SetWidths(New Integer() {120, 220})
                .DefaultCell.Border = 0
                ' KeepTogether asks iTextSharp not to split this block across a page break.
                .KeepTogether = True
                .SpacingAfter = 7.0F

                ' Unlike the withholding version, the words use the invoice's own Total and
                ' Moneda.
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "IMPORTE CON LETRA", "AMOUNT IN WORDS"), 0, 7, 1, PDFLayout.Conceptos.ColorNegrita, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))
                Select Case Lang
                    Case LangSel.SPA
                        .AddCell(TextCell(Utilities.Number2WordsSPA(Utilities.CStr2(c.Total, ""), c.Moneda), 0, 7, 0, PDFLayout.Conceptos.ColorNormal, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))
                    Case Else
                        .AddCell(TextCell(Utilities.Number2WordsENG(Utilities.CStr2(c.Total, ""), c.Moneda), 0, 7, 0, PDFLayout.Conceptos.ColorNormal, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))
                End Select

                ' Two spacer cells make one empty full row between the amount in words and the
                ' details below.
                .AddCell(TextCell(" ", 0, 7, 0, BLACK, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))
                .AddCell(TextCell(" ", 0, 7, 0, BLACK, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))


                ' Each optional detail appears only when its code is non-empty, and it always adds
                ' a label and value together, which keeps rows complete.
                If Not String.IsNullOrEmpty(c.TipoDeComprobante) Then
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "TIPO DE COMPROBANTE", "INVOICE TYPE"), 0, 7, 1, PDFLayout.Conceptos.ColorNegrita, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))
                    ' The value shows the code and its catalog description joined by " - ".
                    .AddCell(TextCell(c.TipoDeComprobante & " - " & DBCatalogos.GetTipoDeComprobante(c.TipoDeComprobante).Descripcion, 0, 7, 0, PDFLayout.Conceptos.ColorNormal, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))
                End If

                If Not String.IsNullOrEmpty(c.FormaPago) Then
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "FORMA DE PAGO", "WAY OF PAYMENT"), 0, 7, 1, PDFLayout.Conceptos.ColorNegrita, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))
                    .AddCell(TextCell(c.FormaPago & " - " & DBCatalogos.GetFormaPago(c.FormaPago).Descripcion, 0, 7, 0, PDFLayout.Conceptos.ColorNormal, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))
                End If

                If Not String.IsNullOrEmpty(c.MetodoPago) Then
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "MÉTODO DE PAGO", "PAYMENT METHOD"), 0, 7, 1, PDFLayout.Conceptos.ColorNegrita, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))
                    .AddCell(TextCell(c.MetodoPago & " - " & DBCatalogos.GetMetodoPago(c.MetodoPago).Descripcion, 0, 7, 0, PDFLayout.Conceptos.ColorNormal, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))
                End If

                ' Payment conditions are free text, so they are shown as given with no catalog
                ' lookup.
                If Not String.IsNullOrEmpty(c.CondicionesDePago) Then
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "CONDICIONES DE PAGO", "PAYMENT CONDITIONS"), 0, 7, 1, PDFLayout.Conceptos.ColorNegrita, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))
                    .AddCell(TextCell(c.CondicionesDePago, 0, 7, 0, PDFLayout.Conceptos.ColorNormal, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))
                End If

                ' Currency has no empty check, unlike the rows above: it is always looked up and
                ' printed.
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "MONEDA", "MONEY"), 0, 7, 1, PDFLayout.Conceptos.ColorNegrita, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))
                .AddCell(TextCell(c.Moneda & " - " & DBCatalogos.GetMoneda(c.Moneda).Descripcion, 0, 7, 0, PDFLayout.Conceptos.ColorNormal, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))

                ' The exchange-rate row is skipped when the rate converts to -1, which this code
                ' treats as absent, or to 1. For example, 1 hides the row and 17.25 shows it.
                If Utilities.CDec2(c.TipoCambio, 0.0D) <> -1 AndAlso Utilities.CDec2(c.TipoCambio, 0.0D) <> 1 Then
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "TIPO DE CAMBIO", "EXCHANGE RATE"), 0, 7, 1, PDFLayout.Conceptos.ColorNegrita, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))
                    ' The rate is formatted with 6 in the place where amounts pass DecimalDigits,
                    ' and with no currency symbol.
                    .AddCell(TextCell(Dec2Str(c.TipoCambio, 6, "", False), 0, 7, 0, PDFLayout.Conceptos.ColorNormal, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))
                End If
            End With
            .AddCell(tblDL)

            ' Default labels, which non-blank addenda values can replace below. Only Descuento
            ' depends on the language.
            Dim SubTotal As String = "SUBTOTAL"
            Dim Descuento As String = IIf(Lang = LangSel.SPA, "DESCUENTO", "DISCOUNT")
            Dim Total As String = "TOTAL"

            Dim tblIR = New PdfPTable(2)
            With tblIR
                .TotalWidth = 232.0F
                .LockedWidth = True
                ' Relative widths scaled to the locked 232 points: 142:70 sums to 212, giving
                ' columns near 155.4 and 75.6 points.
                .SetWidths(New Integer() {142, 70})
                .DefaultCell.Border = 0

                ' Custom labels with the "before totals" prefix print first, in list order. Labels
                ' with neither prefix are never shown in this table.
                If c.Addenda IsNot Nothing Then
                    If c.Addenda.EtiquetasPersonalizadas IsNot Nothing Then
                        If c.Addenda.EtiquetasPersonalizadas.Count > 0 Then
                            For Each etq In c.Addenda.EtiquetasPersonalizadas
                                ' Replace removes every occurrence of the prefix in the name, not
                                ' just the leading one, and Trim then tidies what remains.
                                If etq.Nombre.StartsWith(PREFIJO_ETIQUETA_ANTES_TOTALES) Then
                                    .AddCell(TextCell(Utilities.CStr2(etq.Nombre.Replace(PREFIJO_ETIQUETA_ANTES_TOTALES, ""), "").Trim(), 2, 7, 1, PDFLayout.Conceptos.ColorNegrita, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))
                                    .AddCell(TextCell(Utilities.CStr2(etq.Valor, ""), 2, 7, 0, PDFLayout.Conceptos.ColorNormal, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))

                                End If
                            Next
                        End If
                    End If

                    ' A label from the addenda that is blank after trimming leaves the default in
                    ' place.
                    If Utilities.CStr2(c.Addenda.EtiquetaSubtotal, "").Trim() <> "" Then
                        SubTotal = Utilities.CStr2(c.Addenda.EtiquetaSubtotal, "").Trim()
                    End If

                    If Utilities.CStr2(c.Addenda.EtiquetaDescuento, "").Trim() <> "" Then
                        Descuento = Utilities.CStr2(c.Addenda.EtiquetaDescuento, "").Trim()
                    End If

                    If Utilities.CStr2(c.Addenda.EtiquetaTotal, "").Trim() <> "" Then
                        Total = Utilities.CStr2(c.Addenda.EtiquetaTotal, "").Trim()
                    End If

                End If
                ' Stays 0 when there is no discount, so only the discount branch uses it.
                Dim Descto As Decimal = 0
                ' -1 marks a missing discount, which gives one subtotal row. Any other value,
                ' including 0, gives three rows: subtotal before discount, the discount, and the
                ' reduced subtotal.
                If c.Descuento = -1 Then
                    .AddCell(TextCell(SubTotal, 2, 7, 1, PDFLayout.Conceptos.ColorNegrita, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))
                    .AddCell(TextCell(Dec2Str(c.SubTotal, DecimalDigits, CurrencySymbol, False), 2, 7, 0, PDFLayout.Conceptos.ColorNormal, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))
                Else
                    ' This label has no addenda override; only the rows below use the custom
                    ' Descuento and SubTotal labels.
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "SUBTOTAL ANTES DESCUENTO", "SUBTOTAL BEFORE DISCOUNT"), 2, 7, 1, PDFLayout.Conceptos.ColorNegrita, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))
                    .AddCell(TextCell(Dec2Str(c.SubTotal, DecimalDigits, CurrencySymbol, False), 2, 7, 0, PDFLayout.Conceptos.ColorNormal, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))
                    Descto = Utilities.CDec2(c.Descuento, 0)
                    .AddCell(TextCell(Descuento, 2, 7, 1, PDFLayout.Conceptos.ColorNegrita, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))
                    .AddCell(TextCell(Dec2Str(Descto, DecimalDigits, CurrencySymbol, False), 2, 7, 0, PDFLayout.Conceptos.ColorNormal, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))

                    .AddCell(TextCell(SubTotal, 2, 7, 1, PDFLayout.Conceptos.ColorNegrita, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))
                    ' The printed subtotal is worked out here. For example, SubTotal 1000 and
                    ' Descuento 150 show 1000, 150 and then 850.
                    .AddCell(TextCell(Dec2Str(c.SubTotal - Descto, DecimalDigits, CurrencySymbol, False), 2, 7, 0, PDFLayout.Conceptos.ColorNormal, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))

                End If

                ' Tax rows follow a fixed order: federal transfers, local transfers, federal
                ' retentions, then local retentions. Each tax level is checked for Nothing before
                ' its loop.
                If c.Impuestos IsNot Nothing Then
                    If c.Impuestos.Traslados IsNot Nothing Then
                        For Each tras In c.Impuestos.Traslados
                            Dim tras_impuesto = DBCatalogos.GetImpuesto(tras.Impuesto).Descripcion
                            ' The label is built from the prefix, the catalog description, the
                            ' upper-cased factor type padded with spaces, and the rate or quota
                            ' exactly as stored. A factor "Tasa" becomes " TASA ".
                            Dim tras_tasaocuota = " " & tras.TipoFactor.ToUpper() & " "
                            Dim tras_tasaocuota2 = tras.TasaOCuota
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "TRASLADO ", "TRANSFER ") & tras_impuesto & tras_tasaocuota & tras_tasaocuota2, 2, 7, 1, PDFLayout.Conceptos.ColorNegrita, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))
                            .AddCell(TextCell(Dec2Str(tras.Importe, DecimalDigits, CurrencySymbol, False), 2, 7, 0, PDFLayout.Conceptos.ColorNormal, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))
                        Next
                    End If
                End If
                If c.Complemento IsNot Nothing Then
                    If c.Complemento.ImpuestosLocales IsNot Nothing Then
                        If c.Complemento.ImpuestosLocales.TrasladosLocales IsNot Nothing Then
                            ' Local transfers come from the ImpuestosLocales complement, and the
                            ' tax name is used as given, with no catalog lookup.
                            For Each tras In c.Complemento.ImpuestosLocales.TrasladosLocales
                                Dim tras_impuesto = tras.ImpLocTrasladado
                                ' The rate is formatted with 2 digits and no symbol, then followed
                                ' by "%".
                                Dim tras_tasaocuota = " " & Dec2Str(tras.TasadeTraslado, 2, "", False) & "%"
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "TRASLADO LOCAL ", "LOCAL TRANSFER ") & tras_impuesto & tras_tasaocuota, 2, 7, 1, PDFLayout.Conceptos.ColorNegrita, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))
                                .AddCell(TextCell(Dec2Str(tras.Importe, DecimalDigits, CurrencySymbol, False), 2, 7, 0, PDFLayout.Conceptos.ColorNormal, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))
                            Next
                        End If
                    End If
                End If

                If c.Impuestos IsNot Nothing Then
                    If c.Impuestos.Retenciones IsNot Nothing Then
                        ' Federal retention labels carry only the tax description and no rate,
                        ' unlike the transfer rows above.
                        For Each ret In c.Impuestos.Retenciones
                            Dim ret_impuesto = DBCatalogos.GetImpuesto(ret.Impuesto).Descripcion
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "RETENCIÓN ", "RETENTION ") & ret_impuesto, 2, 7, 1, PDFLayout.Conceptos.ColorNegrita, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))
                            .AddCell(TextCell(Dec2Str(ret.Importe, DecimalDigits, CurrencySymbol, False), 2, 7, 0, PDFLayout.Conceptos.ColorNormal, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))
                        Next
                    End If
                End If
                If c.Complemento IsNot Nothing Then
                    If c.Complemento.ImpuestosLocales IsNot Nothing Then
                        If c.Complemento.ImpuestosLocales.RetencionesLocales IsNot Nothing Then
                            For Each ret In c.Complemento.ImpuestosLocales.RetencionesLocales
                                Dim ret_impuesto = ret.ImpLocRetenido
                                ' Local retentions show their rate the same way as local
                                ' transfers: 2 digits followed by "%".
                                Dim ret_tasaocuota = " " & Dec2Str(ret.TasadeRetencion, 2, "", False) & "%"
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "RETENCIÓN LOCAL ", "LOCAL RETENTION ") & ret_impuesto & ret_tasaocuota, 2, 7, 1, PDFLayout.Conceptos.ColorNegrita, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))
                                .AddCell(TextCell(Dec2Str(ret.Importe, DecimalDigits, CurrencySymbol, False), 2, 7, 0, PDFLayout.Conceptos.ColorNormal, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))
                            Next
                        End If
                    End If
                End If

                ' Total is printed from c.Total as stored. It is not recomputed from the subtotal,
                ' discount or tax rows above.
                .AddCell(TextCell(Total, 2, 7, 1, PDFLayout.Conceptos.ColorNegrita, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))
                .AddCell(TextCell(Dec2Str(c.Total, DecimalDigits, CurrencySymbol, False), 2, 7, 0, PDFLayout.Conceptos.ColorNormal, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))

                ' Labels with the "after totals" prefix close the breakdown, in list order, and
                ' their prefix is stripped the same way as the leading ones.
                If c.Addenda IsNot Nothing Then
                    If c.Addenda.EtiquetasPersonalizadas IsNot Nothing Then
                        If c.Addenda.EtiquetasPersonalizadas.Count > 0 Then
                            For Each etq In c.Addenda.EtiquetasPersonalizadas
                                If etq.Nombre.StartsWith(PREFIJO_ETIQUETA_DESPUES_TOTALES) Then
                                    .AddCell(TextCell(Utilities.CStr2(etq.Nombre.Replace(PREFIJO_ETIQUETA_DESPUES_TOTALES, ""), "").Trim(), 2, 7, 1, PDFLayout.Conceptos.ColorNegrita, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))
                                    .AddCell(TextCell(Utilities.CStr2(etq.Valor, ""), 2, 7, 0, PDFLayout.Conceptos.ColorNormal, WHITE, 0, 1, GRAY, 2, 0.0F, 2, 2, 1))
                                End If
                            Next
                        End If
                    End If
                End If

            End With
            .AddCell(tblIR)
        End With
        ' TotalHeight can be measured here because the table has a locked total width. The stored
        ' value adds 14 points to that measured height.
        TblTotalsHeight = tblTotals.TotalHeight + 14.0F

        Return tblTotals
    End Function

#End Region


End Class
