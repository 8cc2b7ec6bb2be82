' Renders the payment entries of a CFDI 3.3 receipt's payments complement as nested iTextSharp
' tables for the PDF33 document. GetPdfPagos builds one single-column outer table. For each
' payment it appends a four-column grid of label/value cell pairs, followed by one such grid per
' related document of that payment. Cell text comes from the payment objects, from DBCatalogos
' lookups for descriptions and from Dec2Str for amounts, with labels in Spanish or English
' according to Lang. The method rewrites the shared UseCurrencySymbol and CurrencySymbol fields
' for each currency so that Dec2Str picks up the matching symbol, and it puts both values back
' before returning.
Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports Bytescout.BarCode
Imports System.Drawing.Imaging
Imports CALNOFEN.DescargaDesk.CFDI3_3

Partial Public Class PDF33

    ''' <summary>
    ''' Returns the outer table holding every payment grid and related-document grid in document
    ''' order: payment 1, its related documents, then payment 2, and so on. If the complement has no
    ''' Pagos element or an empty Pago list, the table comes back with no cells. c and c.Complemento
    ''' must not be Nothing, because c.Complemento.Pagos is read without a check.
    ''' </summary>
    Private Function GetPdfPagos(ByVal c As CFDI3_3.Comprobante33) As PdfPTable
        ' Both currency fields are class state that the loops below overwrite for each payment and
        ' each related document. These copies are restored at the end so that later sections of
        ' the PDF see the caller's settings.
        Dim mBuscarConSimboloMoneda As Boolean = Me.UseCurrencySymbol
        Dim prevSymbol As String = Me.CurrencySymbol

        ' Counts the label and value cells added to the current grid, not including its title. It
        ' is reset for each grid and feeds the padding step that fills out the last row.
        Dim m As Integer = 0
        ' One border setting from the layout applies to every cell in this section, titles
        ' included.
        Dim xConBorde As Integer = If(PDFLayout.ComplementosEtiquetas.Bordes, ALLBORDERS, NOBORDERS)
        Dim MyTable As PdfPTable
        Dim MyPrimaryTable1 As PdfPTable


        ' The outer table has one 572-wide column, which matches the total of the four 143-wide
        ' columns of the inner grids, so each grid is added as a single whole cell.
        MyPrimaryTable1 = Me.NewPdfTable(572, New Single() {572}, 7, 0, False)
        ' With SplitLate off, iTextSharp splits a row that does not fit on the current page right
        ' there, instead of first moving the row to the next page. A long payment grid therefore
        ' starts directly after the preceding content.
        MyPrimaryTable1.SplitLate = False


        ' A missing Pagos element leaves the outer table empty. Only Complemento itself is assumed
        ' to be present.
        If Not c.Complemento.Pagos Is Nothing Then
            If c.Complemento.Pagos.Pago.Count > 0 Then
                ' Ordinal shown in each payment title, starting at 1.
                Dim pagoCont As Integer = 0
                For Each o As CFDI3_3.PagosPago In c.Complemento.Pagos.Pago
                    pagoCont += 1
                    ' Maps MonedaP to the symbol prefix that Dec2Str will use. This pass runs only
                    ' when the flag is already on, and the block after the grid is created repeats
                    ' the same mapping unconditionally.
                    If Me.UseCurrencySymbol Then
                        Select Case o.MonedaP
                            Case "CAD"
                                Me.CurrencySymbol = "C$  "
                            Case "CNY"
                                Me.CurrencySymbol = "¥  "
                            Case "EUR"
                                Me.CurrencySymbol = "€  "
                            Case "GBP"
                                Me.CurrencySymbol = "£  "
                            Case "JPY"
                                Me.CurrencySymbol = "¥  "
                            Case "MXN"
                                Me.CurrencySymbol = "$"
                            Case "USD"
                                Me.CurrencySymbol = "$"
                            Case Else
                                Me.CurrencySymbol = ""
                        End Select
                    End If

                    ' Each payment gets a fresh four-column grid that holds two label/value pairs
                    ' per row, and m is reset to count its cells.
                    MyTable = Me.NewPdfTable(572, New Single() {143, 143, 143, 143}, 0, 0, False)
                    m = 0

                    ' Forcing the flag on makes the mapping below run for every payment, so the
                    ' symbol is recomputed from MonedaP even if the previous related document
                    ' turned the flag off. Unknown codes blank the symbol and turn the flag off.
                    ' For example, MonedaP "EUR" yields "€  ", while "XYZ" yields "" with
                    ' UseCurrencySymbol False.
                    Me.UseCurrencySymbol = True
                    If Me.UseCurrencySymbol Then
                        Select Case o.MonedaP
                            Case "CAD"
                                Me.CurrencySymbol = "C$  "
                            Case "CNY"
                                Me.CurrencySymbol = "¥  "
                            Case "EUR"
                                Me.CurrencySymbol = "€  "
                            Case "GBP"
                                Me.CurrencySymbol = "£  "
                            Case "JPY"
                                Me.CurrencySymbol = "¥  "
                            Case "MXN"
                                Me.CurrencySymbol = "$"
                            Case "USD"
                                Me.CurrencySymbol = "$"
                            Case Else
                                Me.CurrencySymbol = ""
                                Me.UseCurrencySymbol = False
                        End Select
                    End If

                    ' The title row reads "PAGO n" or "PAYMENT n". It receives the table's column
                    ' count as its last argument, unlike the value 1 passed for ordinary cells,
                    ' and it is not counted in m.
                    MyTable.AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "PAGO ", "PAYMENT ") & pagoCont.ToString, 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, MyTable.NumberOfColumns))

                    ' The payment date is always written exactly as it appears in FechaPago, with
                    ' no reformatting, and it always counts as one pair.
                    MyTable.AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Fecha de Pago", "Payment Date"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    MyTable.AddCell(TextCell(o.FechaPago, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    m += 2

                    MyTable.AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Forma de Pago", "Way of Payment"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                    ' The Forma de Pago label is always written. The value is "code - description"
                    ' when a code is present, with an empty description if the catalog has no
                    ' entry. When the code is empty the value is a single space, so the pair still
                    ' occupies two cells.
                    If Utilities.CStr2(o.FormaDePagoP, "") <> "" Then
                        Dim formaPago As DBCatalogos.c_FormaPago = DBCatalogos.GetFormaPago(o.FormaDePagoP)
                        Dim desc As String = If(Not formaPago Is Nothing, formaPago.Descripcion, "")
                        MyTable.AddCell(TextCell(o.FormaDePagoP + " - " + desc, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    Else
                        MyTable.AddCell(TextCell(Space(1), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If

                    m += 2

                    ' The currency pair is always written. On a catalog hit the value is "code -
                    ' description"; on a miss only the code appears. An empty code gives a single
                    ' space in either case.
                    MyTable.AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Moneda", "Money"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    Dim moneda As DBCatalogos.c_Moneda
                    moneda = DBCatalogos.GetMoneda(o.MonedaP)
                    If Not moneda Is Nothing Then
                        MyTable.AddCell(TextCell(If(Utilities.CStr2(o.MonedaP, "") = "", Space(1), Utilities.CStr2(o.MonedaP, "") + " - " + moneda.Descripcion), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    Else
                        MyTable.AddCell(TextCell(If(Utilities.CStr2(o.MonedaP, "") = "", Space(1), Utilities.CStr2(o.MonedaP, "")), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If
                    m += 2

                    ' -1 marks an absent exchange rate, and only in that case is the pair skipped
                    ' entirely. m grows only when the cells are actually added.
                    If o.TipoCambioP <> -1 Then
                        MyTable.AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Tipo de Cambio", "Exchange Rate"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        ' Exchange rates print with six decimals and never carry a currency
                        ' symbol.
                        MyTable.AddCell(TextCell(Dec2Str(o.TipoCambioP, 6, "", False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        m += 2
                    End If
                    ' The Monto label is written unconditionally, but its value falls back to a
                    ' space when Monto holds the -1 marker.
                    MyTable.AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Monto", "Amount"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    If o.Monto <> -1 Then
                        ' The amount uses the shared DecimalDigits and the CurrencySymbol chosen
                        ' from MonedaP above. For an unmapped currency the symbol is empty.
                        MyTable.AddCell(TextCell(Dec2Str(o.Monto, DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    Else
                        MyTable.AddCell(TextCell(Space(1), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If

                    m += 2
                    ' From here on, each optional text field adds its label/value pair only when
                    ' CStr2 yields a non-empty string. Absent fields leave no gap, because m
                    ' counts only the cells that were added, so later pairs move into earlier
                    ' columns.
                    If Utilities.CStr2(o.NumOperacion, "") <> "" Then
                        MyTable.AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Num. Operación", "Operation No."), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        MyTable.AddCell(TextCell(If(Utilities.CStr2(o.NumOperacion, "") = "", Space(1), Utilities.CStr2(o.NumOperacion, "")), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        m += 2
                    End If

                    If Utilities.CStr2(o.RfcEmisorCtaBen, "") <> "" Then
                        MyTable.AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Rfc Emisor Cta. Ben.", "Rfc Issuer Account Beneficiary"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        MyTable.AddCell(TextCell(If(Utilities.CStr2(o.RfcEmisorCtaBen, "") = "", Space(1), Utilities.CStr2(o.RfcEmisorCtaBen, "")), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        m += 2
                    End If

                    If Utilities.CStr2(o.RfcEmisorCtaOrd, "") <> "" Then
                        MyTable.AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Rfc Emisor Cta. Ord.", "Rfc Issuer Account Orderer"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        MyTable.AddCell(TextCell(If(Utilities.CStr2(o.RfcEmisorCtaOrd, "") = "", Space(1), Utilities.CStr2(o.RfcEmisorCtaOrd, "")), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        m += 2
                    End If

                    ' The Spanish label for this field, and for the next one, is the raw field
                    ' name itself.
                    If Utilities.CStr2(o.NomBancoOrdExt, "") <> "" Then
                        MyTable.AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "NomBancoOrdExt", "Name Banco Ord. Ext."), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        MyTable.AddCell(TextCell(If(Utilities.CStr2(o.NomBancoOrdExt, "") = "", Space(1), Utilities.CStr2(o.NomBancoOrdExt, "")), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        m += 2
                    End If

                    If Utilities.CStr2(o.CtaOrdenante, "") <> "" Then
                        MyTable.AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "CtaOrdenante", "Merchant Account"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        MyTable.AddCell(TextCell(If(Utilities.CStr2(o.CtaOrdenante, "") = "", Space(1), Utilities.CStr2(o.CtaOrdenante, "")), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        m += 2
                    End If

                    If Utilities.CStr2(o.CtaBeneficiario, "") <> "" Then
                        MyTable.AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "CtaBeneficiario", "Beneficiary Account"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        MyTable.AddCell(TextCell(If(Utilities.CStr2(o.CtaBeneficiario, "") = "", Space(1), Utilities.CStr2(o.CtaBeneficiario, "")), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        m += 2
                    End If

                    If Utilities.CStr2(o.TipoCadPago, "") <> "" Then
                        MyTable.AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Tipo Cad. Pago", "Type of Payment Chain"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        ' The value shows the payment-chain type code followed by its catalog
                        ' description, or by nothing when the lookup returns Nothing. The lookup
                        ' runs twice for the same code.
                        MyTable.AddCell(TextCell(If(Utilities.CStr2(o.TipoCadPago, "") = "", Space(1), Utilities.CStr2(o.TipoCadPago, "") + " - " + If(DBCatalogos.GetTipoCadenaPago(Utilities.CStr2(o.TipoCadPago, "")) Is Nothing, "", DBCatalogos.GetTipoCadenaPago(Utilities.CStr2(o.TipoCadPago, "")).Descripcion)), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        m += 2
                    End If

                    If Utilities.CStr2(o.CertPago, "") <> "" Then
                        MyTable.AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Cert. Pago", "Payment Certificate"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        MyTable.AddCell(TextCell(If(Utilities.CStr2(o.CertPago, "") = "", Space(1), Utilities.CStr2(o.CertPago, "")), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        m += 2
                    End If

                    If Utilities.CStr2(o.CadPago, "") <> "" Then
                        MyTable.AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Cad. Pago", "Payment Chain"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        ' Turns the escaped HTML entity for a vertical bar back into "|" so the
                        ' chain prints with its separators.
                        Dim _tmpCadenaPago As String = Utilities.CStr2(o.CadPago, "").Replace("&#124;", "|")
                        MyTable.AddCell(TextCell(If(Utilities.CStr2(o.CadPago, "") = "", Space(1), _tmpCadenaPago), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        m += 2
                    End If

                    If Utilities.CStr2(o.SelloPago, "") <> "" Then
                        MyTable.AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Sello Pago", "Payment Seal"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        MyTable.AddCell(TextCell(If(Utilities.CStr2(o.SelloPago, "") = "", Space(1), Utilities.CStr2(o.SelloPago, "")), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        m += 2
                    End If

                    ' Padding after the grid: m only grows by 2, so m Mod 4 is either 0 or 2, and
                    ' the loop adds remainder + 1 blank cells. For example, date, way of payment,
                    ' currency and amount give m = 8, remainder 0 and one blank cell. Adding an
                    ' exchange rate gives m = 10, remainder 2 and three blank cells.
                    Dim xFaltCeldasLlenar As Integer = m Mod MyTable.NumberOfColumns
                    For x As Integer = 0 To xFaltCeldasLlenar
                        MyTable.AddCell(TextCell(Space(1), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    Next
                    ' The finished grid becomes one cell of the outer table. The variable is then
                    ' released, and a fresh grid is created for the next payment.
                    MyPrimaryTable1.AddCell(MyTable)

                    MyTable = Nothing

                    ' Related documents are rendered only when the list exists and has entries.
                    ' Each one becomes its own grid, placed after the payment grid in the outer
                    ' table.
                    If Not o.DoctoRelacionado Is Nothing Then
                        If o.DoctoRelacionado.Count > 0 Then
                            m = 0
                            ' Numbering of related documents restarts at 1 for each payment,
                            ' because the counter is declared inside this block.
                            Dim iddocCont As Integer = 0
                            For Each ddr In o.DoctoRelacionado
                                ' The symbol comes from the related document's MonedaDR rather
                                ' than the payment's MonedaP, so its balances print in their own
                                ' currency. Unknown codes fall back to an empty symbol with the
                                ' flag off, as for payments. This state carries into the next
                                ' payment until that payment's own mapping runs.
                                Me.UseCurrencySymbol = True
                                If Me.UseCurrencySymbol Then
                                    Select Case ddr.MonedaDR
                                        Case "CAD"
                                            Me.CurrencySymbol = "C$  "
                                        Case "CNY"
                                            Me.CurrencySymbol = "¥  "
                                        Case "EUR"
                                            Me.CurrencySymbol = "€  "
                                        Case "GBP"
                                            Me.CurrencySymbol = "£  "
                                        Case "JPY"
                                            Me.CurrencySymbol = "¥  "
                                        Case "MXN"
                                            Me.CurrencySymbol = "$"
                                        Case "USD"
                                            Me.CurrencySymbol = "$"
                                        Case Else
                                            Me.CurrencySymbol = ""
                                            Me.UseCurrencySymbol = False
                                    End Select
                                End If

                                iddocCont += 1
                                m = 0

                                Dim MyTable2 As PdfPTable
                                ' Uses the same four 143-wide columns as the payment grid, so both
                                ' kinds of grid line up in the 572-wide outer column.
                                MyTable2 = Me.NewPdfTable(572, New Single() {143, 143, 143, 143}, 7, 0, False)
                                ' The title reads "DOCUMENTO RELACIONADO n" or "RELATED DOCUMENT
                                ' n", numbered within the current payment, and it is not counted
                                ' in m.
                                MyTable2.AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "DOCUMENTO RELACIONADO ", "RELATED DOCUMENT ") & iddocCont.ToString, 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, MyTable2.NumberOfColumns))

                                ' The document identifier pair is always present, with a space
                                ' standing in for an empty value.
                                MyTable2.AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Id Documento", "Document Id"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                MyTable2.AddCell(TextCell(If(Utilities.CStr2(ddr.IdDocumento, "") = "", Space(1), Utilities.CStr2(ddr.IdDocumento, "")), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                m += 2

                                ' Serie and Folio are optional and add no cells when empty, which
                                ' shifts the later pairs into earlier columns.
                                If Utilities.CStr2(ddr.Serie, "") <> "" Then
                                    MyTable2.AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Serie", "Serie"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    MyTable2.AddCell(TextCell(If(Utilities.CStr2(ddr.Serie, "") = "", Space(1), Utilities.CStr2(ddr.Serie, "")), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    m += 2
                                End If

                                If Utilities.CStr2(ddr.Folio, "") <> "" Then
                                    MyTable2.AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Folio", "Folio"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    MyTable2.AddCell(TextCell(If(Utilities.CStr2(ddr.Folio, "") = "", Space(1), Utilities.CStr2(ddr.Folio, "")), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    m += 2
                                End If

                                ' The currency pair for a related document follows the same
                                ' catalog rule as the payment's: code plus description on a hit,
                                ' the bare code on a miss, and a space when the code is empty.
                                MyTable2.AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Moneda", "Money"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                Dim _moneda As DBCatalogos.c_Moneda
                                _moneda = DBCatalogos.GetMoneda(ddr.MonedaDR)
                                If Not _moneda Is Nothing Then
                                    MyTable2.AddCell(TextCell(If(Utilities.CStr2(ddr.MonedaDR, "") = "", Space(1), Utilities.CStr2(ddr.MonedaDR, "") + " - " + _moneda.Descripcion), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                Else
                                    MyTable2.AddCell(TextCell(If(Utilities.CStr2(ddr.MonedaDR, "") = "", Space(1), Utilities.CStr2(ddr.MonedaDR, "")), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                End If

                                m += 2

                                ' Uses the same -1 absence marker and six-decimal format as the
                                ' payment's exchange rate.
                                If ddr.TipoCambioDR <> -1 Then
                                    MyTable2.AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Tipo de Cambio", "Exchange Rate"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    MyTable2.AddCell(TextCell(Dec2Str(ddr.TipoCambioDR, 6, "", False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    m += 2
                                End If

                                ' The payment-method lookup runs even when the code is empty. Its
                                ' description is used only when a code is present, and a missing
                                ' catalog entry leaves "code - " followed by an empty description.
                                Dim metodoPago As DBCatalogos.c_MetodoPago = DBCatalogos.GetMetodoPago(ddr.MetodoDePagoDR)
                                Dim desc As String = If(Not metodoPago Is Nothing, metodoPago.Descripcion, "")
                                MyTable2.AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Método de Pago", "Payment method"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                If Utilities.CStr2(ddr.MetodoDePagoDR, "") <> "" Then
                                    MyTable2.AddCell(TextCell(ddr.MetodoDePagoDR + " - " + desc, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                Else
                                    MyTable2.AddCell(TextCell(Space(1), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                End If
                                m += 2

                                ' CStr2 turns the installment number into text, and the pair is
                                ' added only when that text is non-empty.
                                If Utilities.CStr2(ddr.NumParcialidad, "") <> "" Then
                                    MyTable2.AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Num. Parcialidad", "Partial Number"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    MyTable2.AddCell(TextCell(If(Utilities.CStr2(ddr.NumParcialidad, "") = "", Space(1), Utilities.CStr2(ddr.NumParcialidad, "")), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    m += 2
                                End If

                                ' Each of the three balances uses -1 to mean "absent" and prints
                                ' with DecimalDigits and the symbol chosen from MonedaDR. For
                                ' example, ImpSaldoAnt 1000 and ImpPagado 400 both print, while
                                ' ImpSaldoInsoluto is shown only if it is not -1.
                                If ddr.ImpSaldoAnt <> -1 Then
                                    MyTable2.AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Imp. Saldo Ant.", "Amount Previous Balance"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    MyTable2.AddCell(TextCell(Dec2Str(ddr.ImpSaldoAnt, DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    m += 2
                                End If

                                If ddr.ImpPagado <> -1 Then
                                    MyTable2.AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Imp. Pagado", "Amount Paid"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    MyTable2.AddCell(TextCell(Dec2Str(ddr.ImpPagado, DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    m += 2
                                End If

                                If ddr.ImpSaldoInsoluto <> -1 Then
                                    MyTable2.AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Imp. Saldo Insoluto", "Amount Outstanding Balance"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    MyTable2.AddCell(TextCell(Dec2Str(ddr.ImpSaldoInsoluto, DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    m += 2
                                End If

                                ' The same padding rule applies as for the payment grid. With only
                                ' ID, currency and method, m = 6 and the remainder is 2, so three
                                ' blank cells are added. With one more pair, m = 8 and one blank
                                ' cell is added.
                                Dim xFaltCeldasLlenar1 As Integer = m Mod MyTable2.NumberOfColumns
                                Dim xFaltCeldasLlenar2 As Integer = m Mod MyTable2.NumberOfColumns
                                For x As Integer = 0 To xFaltCeldasLlenar2
                                    MyTable2.AddCell(TextCell(Space(1), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, xConBorde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                Next
                                ' Each related-document grid is appended right after the previous
                                ' one, so the outer table keeps payments and their documents in
                                ' order.
                                MyPrimaryTable1.AddCell(MyTable2)

                                MyTable2 = Nothing
                            Next
                        End If
                    End If
                Next
            End If
        End If

        ' Restoring both fields undoes the per-currency changes made by the loops, so the caller's
        ' flag and symbol are back in effect for whatever is rendered next.
        Me.UseCurrencySymbol = mBuscarConSimboloMoneda
        Me.CurrencySymbol = prevSymbol
        Return MyPrimaryTable1
    End Function

End Class
