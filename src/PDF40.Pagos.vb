' Renders the payments section (Complemento.Pagos) of a voucher as one single-column iTextSharp
' table that stacks every sub-table in reading order. Each payment gets a four-column label/value
' grid. Each of its related documents then gets a grid of its own plus an optional tax table, and
' an optional payment-level tax table follows. A totals grid closes the list when totals exist.
' Optional fields add a label/value pair only when filled, and a running count of added cells sets
' the blank padding at each grid's end. The class-wide CurrencySymbol and UseCurrencySymbol
' members are rewritten from each payment's and each document's currency code, and the caller's
' values are saved on entry and put back before the return.
Imports Bytescout.BarCode
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.xml
Imports System.Drawing
Imports CALNOFEN.DescargaDesk.CFDI4_0.Catalogos40
Imports CALNOFEN.DescargaDesk.CFDI4_0.Comprobante40
Partial Public Class PDF40

#Region "Complemento de Pagos"
    ''' <summary>
    ''' Builds and returns the outer table. Every sub-table below is added to it as one cell, so its
    ''' row order is the page order: payment 1, its related documents and their taxes, its payment
    ''' taxes, payment 2 and so on, then totals. Labels switch between Spanish and English on Lang.
    ''' The method reads and writes the shared currency members while it works.
    ''' </summary>
    Private Function GetPdfPagos(ByVal c As CFDI4_0.Comprobante40) As PdfPTable
        ' The caller's currency flag and symbol are copied here so they can be put back just
        ' before the return, because the payment and document loops below overwrite both members
        ' many times.
        Dim UseCurSym As Boolean = UseCurrencySymbol
        Dim CurSym As String = CurrencySymbol
        ' Counts the label and value cells added to the grid being filled, leaving out that grid's
        ' full-width title. It is reset for each grid and is read only to work out how many blank
        ' cells pad the grid's end.
        Dim k As Integer = 0
        ' One border setting from the layout applies to every label, value and title cell in this
        ' complement. The spacer cells in the tax tables pass 0 instead and do not follow it.
        Dim border As Integer = If(PDFLayout.ComplementosEtiquetas.Bordes, ALLBORDERS, NOBORDERS)
        ' A single column of 572 points, the same width as each sub-table added into it, so every
        ' sub-table fills exactly one row of this table.
        Dim TDP20 As PdfPTable = NewPdfTable(572, {1.0 * 572}, 7.0F, 0.0F, False)
        ' With SplitLate off, iTextSharp starts splitting a row that does not fit on the current
        ' page right there, instead of first pushing the whole row to the next page. A long
        ' payment grid therefore begins directly after the preceding content.
        TDP20.SplitLate = False
        ' Without a payments section nothing is added, not even totals, and the caller gets back
        ' an empty single-column table.
        If c.Complemento.Pagos IsNot Nothing Then
            ' Payment grids are built only when the list holds at least one payment. The totals
            ' block further down still runs for an empty list.
            If c.Complemento.Pagos.Pago.Count > 0 Then
                ' One-based payment number used in each payment title, so the second payment is
                ' titled PAGO 2 or PAYMENT 2.
                Dim ip As Integer = 0
                ' Everything from here to the end of this loop is added to the outer table in
                ' order, so one payment's rows never interleave with the next payment's rows.
                For Each p As PagosPago20 In c.Complemento.Pagos.Pago
                    ip += 1
                    Dim TP20 As PdfPTable
                    ' When the flag is already on at this point, a symbol is chosen from the
                    ' payment's currency code. The seven listed codes map to symbols and any other
                    ' code gives an empty symbol. The mapping after the table is created sets the
                    ' symbol again for the same code.
                    If UseCurrencySymbol Then
                        Select Case p.MonedaP
                            Case "CAD"
                                CurrencySymbol = "C$  "
                            Case "CNY"
                                CurrencySymbol = "¥  "
                            Case "EUR"
                                CurrencySymbol = "€  "
                            Case "GBP"
                                CurrencySymbol = "£  "
                            Case "JPY"
                                CurrencySymbol = "¥  "
                            Case "MXN"
                                CurrencySymbol = "$"
                            Case "USD"
                                CurrencySymbol = "$"
                            Case Else
                                CurrencySymbol = ""
                        End Select
                    End If
                    ' Four equal columns of 143 points (0.25 × 572), which hold two label/value
                    ' pairs per row.
                    TP20 = NewPdfTable(572, {0.25 * 572, 0.25 * 572, 0.25 * 572, 0.25 * 572}, 0.0, 0.0)
                    ' t1 is only a second name for TP20. Cells are added through t1, and the same
                    ' table is later added to the outer table through TP20.
                    Dim t1 = TP20
                    ' Restarts the cell count for this payment's grid.
                    k = 0
                    ' The flag is forced on so the mapping below runs for every payment, whatever
                    ' its value was on entry. An unlisted code such as CHF leaves the symbol empty
                    ' and turns the flag off. The CAD, CNY, EUR, GBP and JPY symbols carry two
                    ' trailing spaces, while MXN and USD both give a bare $.
                    UseCurrencySymbol = True
                    If UseCurrencySymbol Then
                        Select Case p.MonedaP
                            Case "CAD"
                                CurrencySymbol = "C$  "
                            Case "CNY"
                                CurrencySymbol = "¥  "
                            Case "EUR"
                                CurrencySymbol = "€  "
                            Case "GBP"
                                CurrencySymbol = "£  "
                            Case "JPY"
                                CurrencySymbol = "¥  "
                            Case "MXN"
                                CurrencySymbol = "$"
                            Case "USD"
                                CurrencySymbol = "$"
                            Case Else
                                CurrencySymbol = ""
                                UseCurrencySymbol = False
                        End Select
                    End If
                    ' Title row for the payment. It takes its colors from
                    ' ComplementosEtiquetasTitulos and passes the grid's column count as a
                    ' trailing argument, and it is not counted in k.
                    t1.AddCell(TextCell(If(Lang = LangSel.SPA, "PAGO ", "PAYMENT ") & ip.ToString, 1, 7.0F, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2.0, 0.0, 2.0, 2.0, t1.NumberOfColumns))
                    ' The payment date pair is always printed, using the raw FechaPago value
                    ' without any reformatting.
                    t1.AddCell(TextCell(If(Lang = LangSel.SPA, "Fecha de Pago", "Payment Date"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                    t1.AddCell(TextCell(p.FechaPago, 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                    ' Each label/value pair adds 2 to k; this one is for the date pair.
                    k += 2
                    ' The payment-method label is always printed, so one value cell must always
                    ' follow it. Without that cell, every later label and value would shift by one
                    ' column.
                    t1.AddCell(TextCell(If(Lang = LangSel.SPA, "Forma de Pago", "Way of Payment"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                    If CStr2(p.FormaDePagoP, "") <> "" Then
                        ' Catalog lookup for the method code. When no entry is found the
                        ' description is empty, so a code AB with no catalog row prints as "AB -
                        ' ".
                        Dim fp = GetV4_c_FormaPago(p.FormaDePagoP)
                        Dim fpd As String = If(fp IsNot Nothing, fp.Descripcion, "")
                        t1.AddCell(TextCell(p.FormaDePagoP & " - " & fpd, 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                    Else
                        ' An empty or missing method prints a one-space cell, so the label still
                        ' has a partner cell.
                        t1.AddCell(TextCell(Space(1), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                    End If
                    k += 2

                    ' The currency label is always printed, and one of the two value branches
                    ' below always follows it.
                    t1.AddCell(TextCell(If(Lang = LangSel.SPA, "Moneda", "Money"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                    ' The value cell shows the code and catalog description when the lookup
                    ' succeeds, the code alone when it fails, and a one-space cell when the code
                    ' is empty.
                    Dim md As V4_c_Moneda = GetV4_c_Moneda(p.MonedaP)
                    If md IsNot Nothing Then
                        t1.AddCell(TextCell(If(CStr2(p.MonedaP, "") = "", Space(1), CStr2(p.MonedaP, "") & " - " & md.Descripcion), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                    Else
                        t1.AddCell(TextCell(If(CStr2(p.MonedaP, "") = "", Space(1), CStr2(p.MonedaP, "")), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                    End If
                    k += 2

                    ' The code treats -1 as the not-set marker for the exchange rate and then
                    ' leaves the whole pair out. Any other value prints with 6 decimals instead of
                    ' DecimalDigits.
                    If p.TipoCambioP <> -1 Then
                        t1.AddCell(TextCell(If(Lang = LangSel.SPA, "Tipo de Cambio", "Exchange Rate"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                        t1.AddCell(TextCell(Dec2Str(p.TipoCambioP, 6), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                        k += 2
                    End If

                    ' The amount label is always printed. A Monto of -1 prints a one-space value;
                    ' any other value is formatted with DecimalDigits and the symbol chosen above
                    ' for this payment.
                    t1.AddCell(TextCell(If(Lang = LangSel.SPA, "Monto", "Amount"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                    ' The symbol passed here is the payment's own: no related document has been
                    ' processed yet for this payment, so the document loop has not overwritten it.
                    If p.Monto <> -1 Then
                        t1.AddCell(TextCell(Dec2Str(p.Monto, DecimalDigits, CurrencySymbol), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                    Else
                        t1.AddCell(TextCell(Space(1), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                    End If
                    k += 2

                    ' From here on, each optional text field adds its pair only when CStr2 yields
                    ' a non-empty string, so a payment with fewer bank details gets a shorter
                    ' grid.
                    If CStr2(p.NumOperacion, "") <> "" Then
                        t1.AddCell(TextCell(If(Lang = LangSel.SPA, "Num. Operación", "Operation No."), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                        t1.AddCell(TextCell(If(CStr2(p.NumOperacion, "") = "", Space(1), CStr2(p.NumOperacion, "")), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                        k += 2
                    End If


                    ' The beneficiary-account and ordering-account RFC pairs follow the same rule,
                    ' and their value cells print the text unchanged.
                    If CStr2(p.RfcEmisorCtaBen, "") <> "" Then
                        t1.AddCell(TextCell(If(Lang = LangSel.SPA, "Rfc Emisor Cta. Ben.", "Rfc Issuer Account Beneficiary"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                        t1.AddCell(TextCell(If(CStr2(p.RfcEmisorCtaBen, "") = "", Space(1), CStr2(p.RfcEmisorCtaBen, "")), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                        k += 2
                    End If


                    If CStr2(p.RfcEmisorCtaOrd, "") <> "" Then
                        t1.AddCell(TextCell(If(Lang = LangSel.SPA, "Rfc Emisor Cta. Ord.", "Rfc Issuer Account Orderer"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                        t1.AddCell(TextCell(If(CStr2(p.RfcEmisorCtaOrd, "") = "", Space(1), CStr2(p.RfcEmisorCtaOrd, "")), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                        k += 2
                    End If


                    ' The ordering bank name, the two account numbers and the chain type are
                    ' independent of one another. Any subset can appear, and k grows by 2 for each
                    ' pair shown.
                    If CStr2(p.NomBancoOrdExt, "") <> "" Then
                        t1.AddCell(TextCell(If(Lang = LangSel.SPA, "Nombre Banco Ordenante", "Name Banco Orderer"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                        t1.AddCell(TextCell(If(CStr2(p.NomBancoOrdExt, "") = "", Space(1), CStr2(p.NomBancoOrdExt, "")), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                        k += 2
                    End If

                    ' The ordering account is printed exactly as stored, with no masking or
                    ' grouping of its digits.
                    If CStr2(p.CtaOrdenante, "") <> "" Then
                        t1.AddCell(TextCell(If(Lang = LangSel.SPA, "Cta. Ordenante", "Merchant Account"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                        t1.AddCell(TextCell(If(CStr2(p.CtaOrdenante, "") = "", Space(1), CStr2(p.CtaOrdenante, "")), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                        k += 2
                    End If

                    ' The beneficiary account follows the same show-when-filled rule as the
                    ' ordering account.
                    If CStr2(p.CtaBeneficiario, "") <> "" Then
                        t1.AddCell(TextCell(If(Lang = LangSel.SPA, "Cta. Beneficiario", "Beneficiary Account"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                        t1.AddCell(TextCell(If(CStr2(p.CtaBeneficiario, "") = "", Space(1), CStr2(p.CtaBeneficiario, "")), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                        k += 2
                    End If

                    If CStr2(p.TipoCadPago, "") <> "" Then
                        t1.AddCell(TextCell(If(Lang = LangSel.SPA, "Tipo de Cadena de Pago", "Type of Payment Chain"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                        ' The chain-type catalog is looked up twice with the same code, once to
                        ' test for Nothing and once to read Descripcion. A missing entry leaves
                        ' the code followed by a dash and an empty description.
                        t1.AddCell(TextCell(If(CStr2(p.TipoCadPago, "") = "", Space(1), CStr2(p.TipoCadPago, "") & " - " & If(DBCatalogos.GetTipoCadenaPago(CStr2(p.TipoCadPago, "")) Is Nothing, "", DBCatalogos.GetTipoCadenaPago(CStr2(p.TipoCadPago, "")).Descripcion)), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                        k += 2
                    End If


                    ' The certificate, original chain and seal are each printed in full in a
                    ' single value cell, so long values wrap inside one 143-point column and make
                    ' that row taller.
                    If CStr2(p.CertPago, "") <> "" Then
                        t1.AddCell(TextCell(If(Lang = LangSel.SPA, "Certificado de Pago", "Payment Certificate"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                        t1.AddCell(TextCell(If(CStr2(p.CertPago, "") = "", Space(1), CStr2(p.CertPago, "")), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                        k += 2
                    End If


                    ' The original payment chain is shown only when present, in the form produced
                    ' by the replacement below.
                    If CStr2(p.CadPago, "") <> "" Then
                        t1.AddCell(TextCell(If(Lang = LangSel.SPA, "Cadena Original de Pago", "Payment Chain"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                        ' "&#124;" is the character reference for "|". A stored chain that carries
                        ' it escaped is turned back into pipe separators before printing.
                        Dim l1 = CStr2(p.CadPago, "").Replace("&#124;", "|")
                        ' The empty test runs on the raw CadPago text, while the printed text is
                        ' the unescaped copy l1.
                        t1.AddCell(TextCell(If(CStr2(p.CadPago, "") = "", Space(1), l1), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                        k += 2
                    End If


                    ' The seal is the last optional pair, so it closes the grid before padding is
                    ' added.
                    If CStr2(p.SelloPago, "") <> "" Then
                        t1.AddCell(TextCell(If(Lang = LangSel.SPA, "Sello Digital", "Payment Seal"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                        t1.AddCell(TextCell(If(CStr2(p.SelloPago, "") = "", Space(1), CStr2(p.SelloPago, "")), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                        k += 2
                    End If

                    ' fm is k modulo the column count, and the loop then adds fm + 1 blank cells.
                    ' For example, date, method, currency, amount and operation number give k =
                    ' 10, fm = 2 and three blank cells. With k = 8 the rows are already full and
                    ' one blank cell is still added.
                    Dim fm = k Mod t1.NumberOfColumns
                    For ifill = 0 To fm
                        t1.AddCell(TextCell(Space(1), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                    Next
                    ' The finished payment grid becomes one row of the outer table, placed before
                    ' any of its related documents.
                    TDP20.AddCell(TP20)
                    ' Only the alias is cleared; TP20 and the outer table both still hold the
                    ' grid.
                    t1 = Nothing
                    ' Saves the symbol state chosen for this payment, because the related-document
                    ' loop overwrites it for each document and the payment-level tax block needs
                    ' it back.
                    Dim UseCurSymP As Boolean = UseCurrencySymbol
                    Dim CurSymP As String = CurrencySymbol

                    'PagosPagoDoctoRelacionado20
                    If p.DoctoRelacionado IsNot Nothing Then
                        ' Related documents are numbered from 1 again for each payment, because
                        ' ipdr is declared inside the payment loop.
                        If p.DoctoRelacionado.Count > 0 Then
                            k = 0
                            Dim ipdr As Integer = 0
                            ' Each document yields a grid row and, when it has taxes, a tax row.
                            ' Both are added immediately, so a document's taxes sit directly under
                            ' that document.
                            For Each pdr In p.DoctoRelacionado
                                ' Each document takes its own symbol from MonedaDR using the same
                                ' mapping as payments. A USD payment settling a EUR document
                                ' therefore prints € in that document's amounts and $ in the
                                ' payment's amounts.
                                UseCurrencySymbol = True
                                If UseCurrencySymbol Then
                                    Select Case pdr.MonedaDR
                                        Case "CAD"
                                            CurrencySymbol = "C$  "
                                        Case "CNY"
                                            CurrencySymbol = "¥  "
                                        Case "EUR"
                                            CurrencySymbol = "€  "
                                        Case "GBP"
                                            CurrencySymbol = "£  "
                                        Case "JPY"
                                            CurrencySymbol = "¥  "
                                        Case "MXN"
                                            CurrencySymbol = "$"
                                        Case "USD"
                                            CurrencySymbol = "$"
                                        Case Else
                                            CurrencySymbol = ""
                                            UseCurrencySymbol = False
                                    End Select
                                End If
                                ipdr += 1
                                ' k restarts for every document grid, so the padding of one
                                ' document does not depend on the previous one.
                                k = 0
                                ' Uses the same four 143-point columns as the payment grid.
                                Dim tablaDR = NewPdfTable(572, {0.25 * 572, 0.25 * 572, 0.25 * 572, 0.25 * 572}, 7.0, 0.0)
                                With tablaDR
                                    ' Document title with a one-based number, for example
                                    ' DOCUMENTO RELACIONADO 3 for the third document of the
                                    ' current payment.
                                    .AddCell(TextCell(If(Lang = LangSel.SPA, "DOCUMENTO RELACIONADO ", "RELATED DOCUMENT ") & ipdr.ToString, 1, 7.0F, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2.0, 0.0, 2.0, 2.0, tablaDR.NumberOfColumns))
                                    .AddCell(TextCell(If(Lang = LangSel.SPA, "Id Documento", "Document Id"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                    ' The document id pair is always present, and an empty id
                                    ' prints a one-space value.
                                    .AddCell(TextCell(If(CStr2(pdr.IdDocumento, "") = "", Space(1), CStr2(pdr.IdDocumento, "")), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                    k += 2
                                    ' The Serie and Folio pairs each appear only when non-empty.
                                    ' When both are missing, currency follows the id directly.
                                    If CStr2(pdr.Serie, "") <> "" Then
                                        .AddCell(TextCell(If(Lang = LangSel.SPA, "Serie", "Serie"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                        .AddCell(TextCell(If(CStr2(pdr.Serie, "") = "", Space(1), CStr2(pdr.Serie, "")), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                        k += 2
                                    End If
                                    If CStr2(pdr.Folio, "") <> "" Then
                                        .AddCell(TextCell(If(Lang = LangSel.SPA, "Folio", "Folio"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                        .AddCell(TextCell(If(CStr2(pdr.Folio, "") = "", Space(1), CStr2(pdr.Folio, "")), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                        k += 2
                                    End If

                                    .AddCell(TextCell(If(Lang = LangSel.SPA, "Moneda", "Money"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                    ' The document's currency follows the same three-way rule as
                                    ' the payment currency: code with description, code alone, or
                                    ' a one-space cell.
                                    Dim mdr As V4_c_Moneda = GetV4_c_Moneda(pdr.MonedaDR)
                                    If mdr IsNot Nothing Then
                                        .AddCell(TextCell(If(CStr2(pdr.MonedaDR, "") = "", Space(1), CStr2(pdr.MonedaDR, "") & " - " & mdr.Descripcion), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                    Else

                                        .AddCell(TextCell(If(CStr2(pdr.MonedaDR, "") = "", Space(1), CStr2(pdr.MonedaDR, "")), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                    End If
                                    k += 2

                                    ' Equivalence uses -1 as its not-set marker and prints with 6
                                    ' decimals, the same as the payment exchange rate.
                                    If pdr.EquivalenciaDR <> -1 Then
                                        .AddCell(TextCell(If(Lang = LangSel.SPA, "Equivalencia", "Equivalence"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                        .AddCell(TextCell(Dec2Str(pdr.EquivalenciaDR, 6), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                        k += 2
                                    End If

                                    ' The installment number is compared as text after CStr2, so
                                    ' it prints whenever it converts to a non-empty string.
                                    If CStr2(pdr.NumParcialidad, "") <> "" Then
                                        .AddCell(TextCell(If(Lang = LangSel.SPA, "Num. Parcialidad", "Partial Number"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                        .AddCell(TextCell(If(CStr2(pdr.NumParcialidad, "") = "", Space(1), CStr2(pdr.NumParcialidad, "")), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                        k += 2
                                    End If

                                    ' The previous-balance, paid and outstanding amounts each use
                                    ' -1 as the not-set marker and format with DecimalDigits and
                                    ' this document's symbol. Each is shown or skipped on its own.
                                    If pdr.ImpSaldoAnt <> -1 Then
                                        .AddCell(TextCell(If(Lang = LangSel.SPA, "Imp. Saldo Ant.", "Amount Previous Balance"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                        .AddCell(TextCell(Dec2Str(pdr.ImpSaldoAnt, DecimalDigits, CurrencySymbol), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                        k += 2
                                    End If

                                    ' The paid amount uses the symbol from MonedaDR, not the
                                    ' payment's symbol, even when the two currencies differ.
                                    If pdr.ImpPagado <> -1 Then
                                        .AddCell(TextCell(If(Lang = LangSel.SPA, "Imp. Pagado", "Amount Paid"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                        .AddCell(TextCell(Dec2Str(pdr.ImpPagado, DecimalDigits, CurrencySymbol), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                        k += 2
                                    End If

                                    ' The outstanding balance is printed as stored and is not
                                    ' recomputed from the other two amounts.
                                    If pdr.ImpSaldoInsoluto <> -1 Then
                                        .AddCell(TextCell(If(Lang = LangSel.SPA, "Imp. Saldo Insoluto", "Amount Outstanding Balance"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                        .AddCell(TextCell(Dec2Str(pdr.ImpSaldoInsoluto, DecimalDigits, CurrencySymbol), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                        k += 2
                                    End If

                                    ' The tax-object value is compared with -1 and then converted
                                    ' with CStr2 for display. When the catalog lookup finds an
                                    ' entry, its description follows the code.
                                    If pdr.ObjetoImpDR <> -1 Then
                                        .AddCell(TextCell(If(Lang = LangSel.SPA, "Objeto de impuesto", "Tax object"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                        Dim oi = GetV4_c_ObjetoImp(pdr.ObjetoImpDR)
                                        If oi IsNot Nothing Then
                                            .AddCell(TextCell(If(CStr2(pdr.ObjetoImpDR, "") = "", Space(1), CStr2(pdr.ObjetoImpDR, "") & " - " & oi.Descripcion), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                        Else
                                            .AddCell(TextCell(If(CStr2(pdr.ObjetoImpDR, "") = "", Space(1), CStr2(pdr.ObjetoImpDR, "")), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                        End If
                                        k += 2
                                    End If

                                    ' Applies the same padding rule as the payment grid, reusing
                                    ' fm.
                                    fm = k Mod .NumberOfColumns
                                    For ifill = 0 To fm
                                        .AddCell(TextCell(Space(1), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                    Next
                                    ' Each document grid becomes its own row of the outer table,
                                    ' directly after the payment grid or after the previous
                                    ' document's rows.
                                    TDP20.AddCell(tablaDR)
                                    ' Clearing the variable does not affect the With block, which
                                    ' keeps the reference it took at its start, and the outer
                                    ' table already holds the grid.
                                    tablaDR = Nothing

                                    'SubTabla Impuestos DR pagos 2.0  (1 por cada PagosPagoDoctoRelacionado20)
                                    Dim imp = pdr.ImpuestosDR
                                    ' The tax table is built only when ImpuestosDR exists and at
                                    ' least one of its two lists has an entry. Or evaluates both
                                    ' sides, and each side is guarded by its own IsNot Nothing. A
                                    ' document whose two lists are both empty or missing gets no
                                    ' tax row at all.
                                    If imp IsNot Nothing AndAlso (((imp.RetencionesDR IsNot Nothing AndAlso imp.RetencionesDR.Count > 0) _
                                        Or (imp.TrasladosDR IsNot Nothing AndAlso imp.TrasladosDR.Count > 0))) Then 'exist impuestos DR 
                                        ' Three columns: 284 for retentions, a 4-point gap and 284
                                        ' for transfers. They add up to 572, matching the outer
                                        ' table.
                                        Dim ImpDR = NewPdfTable(572, {284, 4, 284}, 7.0, 0.0)
                                        ' The title spans all three columns, so the retention,
                                        ' spacer and transfer cells that follow form exactly one
                                        ' complete row.
                                        ImpDR.AddCell(TextCell(If(Lang = LangSel.SPA, "IMPUESTOS DR", "RD TAXES"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2.0, 0.0, 2.0, 2.0, ImpDR.NumberOfColumns))
                                        With ImpDR
                                            'Celda 1.1 Retenciones DR
                                            Dim ImpDRR = NewPdfTable(284, {0.2 * 284, 0.2 * 284, 0.2 * 284, 0.2 * 284, 0.2 * 284}, 0, 0)
                                            ' Five columns of 56.8 points each. The title spans
                                            ' the row and the header row has five cells. Each
                                            ' retention adds exactly five cells, so rows stay
                                            ' complete without any padding.
                                            With ImpDRR
                                                ' The nested title also uses the title colors and
                                                ' spans its own five columns.
                                                .AddCell(TextCell(If(Lang = LangSel.SPA, "IMPUESTOS RETENCIONES DR", "RD RETENTIONS TAXES"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2.0, 0.0, 2.0, 2.0, .NumberOfColumns))
                                                .AddCell(TextCell(If(Lang = LangSel.SPA, "Base DR", "RD Base"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                                .AddCell(TextCell(If(Lang = LangSel.SPA, "Impuesto DR", "RD Tax"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                                .AddCell(TextCell(If(Lang = LangSel.SPA, "Tipo factor DR", "RD Factor type"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                                .AddCell(TextCell(If(Lang = LangSel.SPA, "Tasa o cuota DR", "RD Rate or Quota"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                                .AddCell(TextCell(If(Lang = LangSel.SPA, "Importe DR", "RD Amount"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))

                                                ' When only transfers exist, this sub-table still
                                                ' appears with its title and headers and no data
                                                ' rows.
                                                If imp.RetencionesDR IsNot Nothing Then
                                                    If imp.RetencionesDR.Count > 0 Then
                                                        For Each reten In imp.RetencionesDR
                                                            ' The base and amount cells pass 2 as TextCell's
                                                            ' second argument where the text cells pass 0, and
                                                            ' they use the document's symbol.
                                                            .AddCell(TextCell(Dec2Str(reten.BaseDR, DecimalDigits, CurrencySymbol), 2, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                                            ' An unknown tax code prints as the code followed by
                                                            ' a dash with an empty description.
                                                            Dim impuesto = GetV4_c_Impuesto(reten.ImpuestoDR)
                                                            Dim impuestoDesc As String = If(impuesto IsNot Nothing, impuesto.Descripcion, "")
                                                            .AddCell(TextCell(reten.ImpuestoDR & " - " & impuestoDesc, 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                                            ' The factor type, rate and amount cells take their
                                                            ' text color from the Conceptos layout section
                                                            ' instead of ComplementosEtiquetas.
                                                            .AddCell(TextCell(reten.TipoFactorDR, 0, 7.0F, 0, PDFLayout.Conceptos.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                                            ' The retention rate is passed as stored, without
                                                            ' the Specified check that the transfer rate below
                                                            ' goes through.
                                                            .AddCell(TextCell(reten.TasaOCuotaDR, 0, 7.0F, 0, PDFLayout.Conceptos.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                                            .AddCell(TextCell(Dec2Str(reten.ImporteDR, DecimalDigits, CurrencySymbol), 2, 7.0F, 0, PDFLayout.Conceptos.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                                        Next
                                                    End If
                                                End If
                                            End With
                                            ' The retention sub-table fills the first of the three
                                            ' cells.
                                            ImpDR.AddCell(ImpDRR)

                                            'Spacer
                                            ImpDR.AddCell(TextCell(" ", 0, 7.0F, 0, BLACK, WHITE, 0, 1, GRAY, 2.0, 0.0, 2.0, 2.0))

                                            'Celda 1.2 Traslados DR
                                            Dim ImpDRT = NewPdfTable(284, {0.2 * 284, 0.2 * 284, 0.2 * 284, 0.2 * 284, 0.2 * 284}, 0, 0)
                                            ' Transfers mirror the retention layout: a title, five
                                            ' headers, and five cells per entry.
                                            With ImpDRT
                                                .AddCell(TextCell(If(Lang = LangSel.SPA, "IMPUESTOS TRASLADOS DR", "RD TRANSFER TAXES"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2.0, 0.0, 2.0, 2.0, .NumberOfColumns))
                                                .AddCell(TextCell(If(Lang = LangSel.SPA, "Base DR", "RD Base"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                                .AddCell(TextCell(If(Lang = LangSel.SPA, "Impuesto DR", "RD Tax"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                                .AddCell(TextCell(If(Lang = LangSel.SPA, "Tipo factor DR", "RD Factor type"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                                .AddCell(TextCell(If(Lang = LangSel.SPA, "Tasa o cuota DR", "RD Rate or Quota"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                                .AddCell(TextCell(If(Lang = LangSel.SPA, "Importe DR", "RD Amount"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))

                                                ' When only retentions exist, this sub-table still
                                                ' shows its title and headers, keeping the
                                                ' three-cell row complete.
                                                If imp.TrasladosDR IsNot Nothing Then
                                                    If imp.TrasladosDR.Count > 0 Then
                                                        ' Rows come out in list order, one five-cell row per
                                                        ' transfer.
                                                        For Each Traslado In imp.TrasladosDR
                                                            .AddCell(TextCell(Dec2Str(Traslado.BaseDR, DecimalDigits, CurrencySymbol), 2, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                                            ' An unknown tax code again leaves an empty
                                                            ' description after the dash.
                                                            Dim itras = GetV4_c_Impuesto(Traslado.ImpuestoDR)
                                                            Dim itrasd As String = If(itras IsNot Nothing, itras.Descripcion, "")
                                                            .AddCell(TextCell(Traslado.ImpuestoDR & " - " & itrasd, 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                                            .AddCell(TextCell(Traslado.TipoFactorDR, 0, 7.0F, 0, PDFLayout.Conceptos.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                                            ' IIf evaluates both of its arguments and returns
                                                            ' Object, so TasaOCuotaDR is read even when its flag
                                                            ' is off. An unset rate prints as an empty cell.
                                                            .AddCell(TextCell(IIf(Traslado.TasaOCuotaDRSpecified, Traslado.TasaOCuotaDR, ""), 0, 7.0F, 0, PDFLayout.Conceptos.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                                            ' The If operator evaluates only the branch it
                                                            ' picks, so Dec2Str runs only when ImporteDR is
                                                            ' flagged as specified. Otherwise the cell is empty.
                                                            .AddCell(TextCell(If(Traslado.ImporteDRSpecified, Dec2Str(Traslado.ImporteDR, DecimalDigits, CurrencySymbol), ""), 2, 7.0F, 0, PDFLayout.Conceptos.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                                        Next
                                                    End If
                                                End If
                                            End With
                                            ' Transfers land in the third cell, after the spacer,
                                            ' which completes the three-column row.
                                            ImpDR.AddCell(ImpDRT)
                                        End With


                                        ' The tax table follows its document grid in the outer
                                        ' table, so each document's taxes appear directly under
                                        ' it.
                                        TDP20.AddCell(ImpDR)
                                    End If
                                End With
                            Next
                        End If
                    End If

                    ' Payment-level taxes are read only from the first ImpuestosP entry, index 0.
                    ' Nothing is added when the list is missing or empty.
                    If p.ImpuestosP IsNot Nothing AndAlso p.ImpuestosP.Count > 0 Then 'SubTabla Impuestos P pagos 2.0
                        ' Without this, the payment tax amounts would carry the symbol of the last
                        ' related document, for example € from a EUR document under an MXN
                        ' payment.
                        UseCurrencySymbol = UseCurSymP
                        CurrencySymbol = CurSymP
                        ' Uses the same 284/4/284 split as the document tax table.
                        Dim ImpPDR = NewPdfTable(572, {284, 4, 284}, 7.0, 0.0)
                        With ImpPDR
                            ' The title spans all three columns of this table.
                            .AddCell(TextCell(If(Lang = LangSel.SPA, "IMPUESTOSP", "TAXESP"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2.0, 0.0, 2.0, 2.0, ImpPDR.NumberOfColumns))
                            'Celda 1.1 RetencionesP 
                            Dim ImpDRP = NewPdfTable(284, {142, 142}, 0.0, 0.0)
                            ' Two columns of 142 points for tax and amount. Each retention adds
                            ' two cells, which keeps every row whole.
                            With ImpDRP
                                .AddCell(TextCell(If(Lang = LangSel.SPA, "IMPUESTOS RETENCIONESP", "RETENTIONSP TAXES"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2.0, 0.0, 2.0, 2.0, .NumberOfColumns))
                                .AddCell(TextCell(If(Lang = LangSel.SPA, "Impuesto", "Tax"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                .AddCell(TextCell(If(Lang = LangSel.SPA, "Importe", "Amount"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                ' When RetencionesP is missing or empty, only the title and
                                ' headers are shown.
                                If p.ImpuestosP(0).RetencionesP IsNot Nothing AndAlso p.ImpuestosP(0).RetencionesP.Count > 0 Then
                                    ' Each retention adds one tax cell and one amount cell, in
                                    ' list order.
                                    For Each rp In p.ImpuestosP(0).RetencionesP
                                        Dim imp = GetV4_c_Impuesto(rp.ImpuestoP)
                                        Dim imps As String = If(imp IsNot Nothing, imp.Descripcion, "")
                                        ' The tax code is followed by its catalog description, or
                                        ' by an empty description when the lookup fails.
                                        .AddCell(TextCell(rp.ImpuestoP & " - " & imps, 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                        ' Amounts in this block use the payment's own symbol,
                                        ' which is set again before the block is built.
                                        .AddCell(TextCell(Dec2Str(rp.ImporteP, DecimalDigits, CurrencySymbol), 2, 7.0F, 0, PDFLayout.Conceptos.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                    Next
                                End If
                            End With
                            ' Retentions go in the first cell, then the spacer, then transfers.
                            ImpPDR.AddCell(ImpDRP)

                            'Spacer
                            ImpPDR.AddCell(TextCell(" ", 0, 7.0F, 0, BLACK, WHITE, 0, 1, GRAY, 2.0, 0.0, 2.0, 2.0))


                            'Celda 1.3 Traslados 
                            Dim ImpPDRP = NewPdfTable(284, {0.2 * 284, 0.2 * 284, 0.2 * 284, 0.2 * 284, 0.2 * 284}, 0.0, 0.0)
                            ' Five columns, matching the document transfer layout.
                            With ImpPDRP
                                ' The title spans the five columns of this sub-table.
                                .AddCell(TextCell(If(Lang = LangSel.SPA, "IMPUESTOS TRASLADOSP", "TRANSFERP TAXES"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2.0, 0.0, 2.0, 2.0, .NumberOfColumns))
                                .AddCell(TextCell(If(Lang = LangSel.SPA, "Base", "Base"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                .AddCell(TextCell(If(Lang = LangSel.SPA, "Impuesto", "Tax"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                .AddCell(TextCell(If(Lang = LangSel.SPA, "Tipo factor", "Factor type"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                .AddCell(TextCell(If(Lang = LangSel.SPA, "Tasa o cuota", "Rate or Quota"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                .AddCell(TextCell(If(Lang = LangSel.SPA, "Importe", "Amount"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                ' When TrasladosP is missing or empty, only the title and headers
                                ' are shown.
                                If p.ImpuestosP(0).TrasladosP IsNot Nothing AndAlso p.ImpuestosP(0).TrasladosP.Count > 0 Then
                                    ' Each transfer adds five cells: base, tax, factor type, rate
                                    ' and amount.
                                    For Each rp In p.ImpuestosP(0).TrasladosP
                                        .AddCell(TextCell(Dec2Str(rp.BaseP, DecimalDigits, CurrencySymbol), 2, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                        Dim imp = GetV4_c_Impuesto(rp.ImpuestoP)
                                        Dim imps As String = If(imp IsNot Nothing, imp.Descripcion, "")
                                        .AddCell(TextCell(rp.ImpuestoP & " - " & imps, 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                        .AddCell(TextCell(rp.TipoFactorP, 0, 7.0F, 0, PDFLayout.Conceptos.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                        ' IIf reads TasaOCuotaP whatever the flag says, and an
                                        ' unset rate prints as an empty cell.
                                        .AddCell(TextCell(IIf(rp.TasaOCuotaPSpecified, rp.TasaOCuotaP, ""), 0, 7.0F, 0, PDFLayout.Conceptos.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                        ' The amount is formatted only when ImportePSpecified is
                                        ' set; otherwise the cell is empty.
                                        .AddCell(TextCell(If(rp.ImportePSpecified, Dec2Str(rp.ImporteP, DecimalDigits, CurrencySymbol), ""), 2, 7.0F, 0, PDFLayout.Conceptos.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                                    Next
                                End If
                            End With
                            ' The transfer sub-table completes the three-cell row.
                            ImpPDR.AddCell(ImpPDRP)

                            ' The payment tax table closes this payment's rows, and the next
                            ' payment's grid follows it.
                            TDP20.AddCell(ImpPDR)
                        End With
                    End If

                Next
            End If

            ' TOTALS
            If c.Complemento.Pagos.Totales IsNot Nothing Then
                ' The totals grid uses the same four 143-point columns and appears once, after
                ' every payment.
                Dim tablatotales As PdfPTable = NewPdfTable(572, {0.25 * 572, 0.25 * 572, 0.25 * 572, 0.25 * 572}, 0, 0)
                With tablatotales
                    ' k restarts for the totals grid.
                    k = 0
                    .AddCell(TextCell(If(Lang = LangSel.SPA, "TOTALES ", "TOTALS"), 1, 7.0F, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2.0, 0.0, 2.0, 2.0, .NumberOfColumns))
                    ' Each total appears only when its Specified flag is set. All amounts use
                    ' whatever CurrencySymbol holds after the payment loop: the last payment's
                    ' symbol when its tax block ran, otherwise the symbol of its last document or
                    ' of the payment itself, and the caller's own symbol when there were no
                    ' payments.
                    If c.Complemento.Pagos.Totales.TotalRetencionesIVASpecified Then
                        .AddCell(TextCell(If(Lang = LangSel.SPA, "Total retenciones IVA", "Total VAT withholdings"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                        .AddCell(TextCell(Dec2Str(c.Complemento.Pagos.Totales.TotalRetencionesIVA, DecimalDigits, CurrencySymbol), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                        k += 2
                    End If
                    ' The ISR withholding total follows the same flag rule as the IVA total.
                    If c.Complemento.Pagos.Totales.TotalRetencionesISRSpecified Then
                        .AddCell(TextCell(If(Lang = LangSel.SPA, "Total retenciones ISR", "Total income tax withholdings"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                        .AddCell(TextCell(Dec2Str(c.Complemento.Pagos.Totales.TotalRetencionesISR, DecimalDigits, CurrencySymbol), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                        k += 2
                    End If
                    ' The IEPS withholding total is shown only when its flag is set.
                    If c.Complemento.Pagos.Totales.TotalRetencionesIEPSSpecified Then
                        .AddCell(TextCell(If(Lang = LangSel.SPA, "Total retenciones IEPS", "Total IEPS withholdings"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                        .AddCell(TextCell(Dec2Str(c.Complemento.Pagos.Totales.TotalRetencionesIEPS, DecimalDigits, CurrencySymbol), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                        k += 2
                    End If
                    ' Base and tax totals come in pairs per rate (16%, 8% and 0%), plus the exempt
                    ' base. Each one is shown on its own flag, so one half of a pair can appear
                    ' without the other.
                    If c.Complemento.Pagos.Totales.TotalTrasladosBaseIVA16Specified Then
                        .AddCell(TextCell(If(Lang = LangSel.SPA, "Total traslados base IVA 16%", "Total transfers based on VAT 16%"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                        .AddCell(TextCell(Dec2Str(c.Complemento.Pagos.Totales.TotalTrasladosBaseIVA16, DecimalDigits, CurrencySymbol), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                        k += 2
                    End If
                    If c.Complemento.Pagos.Totales.TotalTrasladosImpuestoIVA16Specified Then
                        .AddCell(TextCell(If(Lang = LangSel.SPA, "Total traslados impuesto IVA 16%", "Total VAT tax transfers 16%"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                        .AddCell(TextCell(Dec2Str(c.Complemento.Pagos.Totales.TotalTrasladosImpuestoIVA16, DecimalDigits, CurrencySymbol), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                        k += 2
                    End If
                    If c.Complemento.Pagos.Totales.TotalTrasladosBaseIVA8Specified Then
                        .AddCell(TextCell(If(Lang = LangSel.SPA, "Total traslados base IVA 8%", "Total transfers based on VAT 8%"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                        .AddCell(TextCell(Dec2Str(c.Complemento.Pagos.Totales.TotalTrasladosBaseIVA8, DecimalDigits, CurrencySymbol), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                        k += 2
                    End If
                    If c.Complemento.Pagos.Totales.TotalTrasladosImpuestoIVA8Specified Then
                        .AddCell(TextCell(If(Lang = LangSel.SPA, "Total traslados impuesto IVA 8%", "Total VAT tax transfers 8%"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                        .AddCell(TextCell(Dec2Str(c.Complemento.Pagos.Totales.TotalTrasladosImpuestoIVA8, DecimalDigits, CurrencySymbol), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                        k += 2
                    End If
                    If c.Complemento.Pagos.Totales.TotalTrasladosBaseIVA0Specified Then
                        .AddCell(TextCell(If(Lang = LangSel.SPA, "Total traslados base IVA 0%", "Total VAT base transfers 0%"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                        .AddCell(TextCell(Dec2Str(c.Complemento.Pagos.Totales.TotalTrasladosBaseIVA0, DecimalDigits, CurrencySymbol), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                        k += 2
                    End If
                    If c.Complemento.Pagos.Totales.TotalTrasladosImpuestoIVA0Specified Then
                        .AddCell(TextCell(If(Lang = LangSel.SPA, "Total traslados impuesto IVA 0%", "Total VAT tax transfers 0%"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                        .AddCell(TextCell(Dec2Str(c.Complemento.Pagos.Totales.TotalTrasladosImpuestoIVA0, DecimalDigits, CurrencySymbol), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                        k += 2
                    End If
                    If c.Complemento.Pagos.Totales.TotalTrasladosBaseIVAExentoSpecified Then
                        .AddCell(TextCell(If(Lang = LangSel.SPA, "Total traslados base IVA exento", "Total exempt VAT base transfers"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                        .AddCell(TextCell(Dec2Str(c.Complemento.Pagos.Totales.TotalTrasladosBaseIVAExento, DecimalDigits, CurrencySymbol), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                        k += 2
                    End If
                    ' The total amount of payments has no flag and is always printed, so the
                    ' totals grid always holds at least this pair and k ends at 2 or more.
                    .AddCell(TextCell(If(Lang = LangSel.SPA, "Monto total de los pagos", "Total amount of payments"), 0, 7.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                    .AddCell(TextCell(Dec2Str(c.Complemento.Pagos.Totales.MontoTotalPagos, DecimalDigits, CurrencySymbol), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                    k += 2

                    ' Padding works as in the other grids. With only the total amount shown, k = 2
                    ' and fm = 2, so three blank cells follow it.
                    Dim fm = k Mod .NumberOfColumns
                    For ifill = 0 To fm
                        .AddCell(TextCell(Space(1), 0, 7.0F, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2.0, 0.0, 2.0, 2.0))
                    Next
                End With
                ' The totals are the last row added to the outer table.
                TDP20.AddCell(tablatotales)
            End If

        End If
        ' Puts back the caller's currency flag and symbol saved on entry, so the per-payment and
        ' per-document changes do not carry over to later users of these members.
        UseCurrencySymbol = UseCurSym
        CurrencySymbol = CurSym
        ' Returns the single-column table holding every sub-table built above, or an empty one
        ' when there is no payments section.
        Return TDP20
    End Function
#End Region


End Class
