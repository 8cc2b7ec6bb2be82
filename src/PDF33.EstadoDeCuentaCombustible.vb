' Builds the fuel account statement section of a CFDI 3.3 invoice PDF as one iTextSharp table,
' taking its data from the EstadoDeCuentaCombustible complement of the given Comprobante33.
' GetPdfEstadoDeCuentaCombustible places two nested tables inside an outer 572-point table. The
' first is a two-column summary of operation type, account number, optional subtotal and total.
' The second is a concepts table with one four-cell row per concept, and each row nests a
' six-column grid of that concept's fields and ends with a cell listing its transfer taxes or,
' when it has none, its amount. Labels switch between Spanish and English on Lang, colors and
' borders come from the shared PDFLayout settings, and TextCell, NewPdfTable and Dec2Str build the
' cells, size the tables and format the numbers.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Text
Imports CALNOFEN.DescargaDesk.CFDI3_3

Partial Public Class PDF33

#Region "Documento PDF"

#Region "Estado de Cuenta Combustible"
    ''' <summary>
    ''' Devuelve un atabla de iTextSharp con los datos el Estado de Cuenta Combustible
    ''' </summary>
    '''<remarks></remarks>
    Private Function GetPdfEstadoDeCuentaCombustible(c As CFDI3_3.Comprobante33) As PdfPTable


        ' The border choice from ComplementosEtiquetas is passed as BorderWidth to every cell in
        ' the section, title cells included, even though title colors come from
        ' ComplementosEtiquetasTitulos. c.Complemento.EstadoDeCuentaCombustible is read below
        ' without a check, so it must be set before this is called; Nothing there raises a
        ' NullReferenceException on the first access.
        Dim bordes As Integer = If(PDFLayout.ComplementosEtiquetas.Bordes = True, ALLBORDERS, NOBORDERS)

        'Estado de cuenta combustible
        Dim osct As PdfPTable = NewPdfTable(572)
        ' The outer table only receives the two nested tables, summary first and concepts second,
        ' so the order of the AddCell calls below is the order they appear on the page.
        With osct
            ' Titulo Estado de cuenta combustible
            Dim pdfest As New PdfPTable(2)
            With pdfest
                .TotalWidth = 572
                ' 100 + 472 = 572, which matches TotalWidth, so with LockedWidth the label column
                ' is exactly 100 points and the value column 472 points instead of scaling to the
                ' page.
                .SetWidths({100, 472})
                .LockedWidth = True
                ' Spanning NumberOfColumns (2) puts the title on its own row, so each label/value
                ' pair that follows fills exactly one row.
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "ESTADO DE CUENTA DE COMBUSTIBLES", "FUEL ACCOUNT STATE"),
                                  bold:=True,
                                  color:=PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, backcolor:=PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, BorderWidth:=bordes, BorderColor:=PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, alignment:=1, colspan:=.NumberOfColumns))
                ' estado de cuenta
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo Operación", "Operation Type"),
                                  bold:=True,
                                  color:=PDFLayout.ComplementosEtiquetas.ColorNegrita, backcolor:=PDFLayout.ComplementosEtiquetas.ColorFondo, BorderWidth:=bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))
                ' TipoOperacion and NumeroDeCuenta are handed to TextCell as they are, while the
                ' concept fields further down go through Utilities.CStr2 first.
                .AddCell(TextCell(c.Complemento.EstadoDeCuentaCombustible.TipoOperacion,
                                  color:=PDFLayout.ComplementosEtiquetas.ColorNormal, backcolor:=PDFLayout.ComplementosEtiquetas.ColorFondo, BorderWidth:=bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))
                ' estado de cuenta
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Número de Cuenta", "Account Number"),
                                  bold:=True,
                                  color:=PDFLayout.ComplementosEtiquetas.ColorNegrita, backcolor:=PDFLayout.ComplementosEtiquetas.ColorFondo, BorderWidth:=bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))
                .AddCell(TextCell(c.Complemento.EstadoDeCuentaCombustible.NumeroDeCuenta,
                                  color:=PDFLayout.ComplementosEtiquetas.ColorNormal, backcolor:=PDFLayout.ComplementosEtiquetas.ColorFondo, BorderWidth:=bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))

                ' subtotal
                If Utilities.CStr2(c.Complemento.EstadoDeCuentaCombustible.SubTotal) <> "" Then
                    ' The label and its value are added or skipped together, so the two-column
                    ' rows stay paired; when CStr2 of SubTotal is empty the table goes straight
                    ' from account number to total. Both language branches give the same text
                    ' here.
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Subtotal", "Subtotal"),
                                      bold:=True,
                                      color:=PDFLayout.ComplementosEtiquetas.ColorNegrita, backcolor:=PDFLayout.ComplementosEtiquetas.ColorFondo, BorderWidth:=bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))
                    ' Money values are formatted by Dec2Str with DecimalDigits and CurrencySymbol;
                    ' Cantidad further down is formatted without CurrencySymbol.
                    .AddCell(TextCell(Dec2Str(c.Complemento.EstadoDeCuentaCombustible.SubTotal, DecimalDigits, CurrencySymbol),
                                      color:=PDFLayout.ComplementosEtiquetas.ColorNormal, backcolor:=PDFLayout.ComplementosEtiquetas.ColorFondo, BorderWidth:=bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))
                End If

                ' total
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Total", "Total"),
                                  bold:=True,
                                  color:=PDFLayout.ComplementosEtiquetas.ColorNegrita, backcolor:=PDFLayout.ComplementosEtiquetas.ColorFondo, BorderWidth:=bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))
                ' Unlike the subtotal, the total row is always written.
                .AddCell(TextCell(Dec2Str(c.Complemento.EstadoDeCuentaCombustible.Total, DecimalDigits, CurrencySymbol),
                                  color:=PDFLayout.ComplementosEtiquetas.ColorNormal, backcolor:=PDFLayout.ComplementosEtiquetas.ColorFondo, BorderWidth:=bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))

            End With
            ' pdfest is locked to 572 points, the same width given to osct.
            .AddCell(pdfest)


            'Conceptos del estado de cuenta de combustible
            Dim pdfecc As PdfPTable = NewPdfTable(572)
            ' pdfecc gets only its title row here; the concepts table is added to it later, and
            ' only when there are concepts.
            With pdfecc
                ' Spanning NumberOfColumns makes the title fill the whole row, whatever column
                ' count NewPdfTable(572) gives pdfecc.
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "CONCEPTOS DE ESTADO DE CUENTA COMBUSTIBLE", "CONCEPTS OF FUEL ACCOUNT STATE"),
                                  bold:=True,
                                  color:=PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, backcolor:=PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, BorderWidth:=bordes, BorderColor:=PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, alignment:=1, colspan:=.NumberOfColumns))

            End With

            ' Four columns, 56 + 64 + 282 + 170 = 572: identifier, RFC, detail grid and transfers.
            ' Each concept must add exactly four cells so that its cells stay on one row, and the
            ' third width, 282, equals the width of the tbl3 grid.
            Dim tbl As PdfPTable = NewPdfTable(572, {56, 64, 282, 170})
            With tbl
                'tbl para detalles

                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "IDENTIFICADOR", "IDENTIFIER"), 1, 6,
                                  bold:=True,
                                  color:=PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, backcolor:=PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, BorderWidth:=bordes, BorderColor:=PDFLayout.ComplementosEtiquetasTitulos.ColorBorde))
                ' All four header cells pass the same 1, 6 positional arguments to TextCell, while
                ' the transfers cell further down passes 0, 7.
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "RFC", "RFC"), 1, 6,
                                  bold:=True,
                                  color:=PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, backcolor:=PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, BorderWidth:=bordes, BorderColor:=PDFLayout.ComplementosEtiquetasTitulos.ColorBorde))
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "DETALLES", "DETAILS"), 1, 6,
                                  bold:=True,
                                  color:=PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, backcolor:=PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, BorderWidth:=bordes, BorderColor:=PDFLayout.ComplementosEtiquetasTitulos.ColorBorde))

                'Mostrar encabezado Traslados
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "TRASLADOS", "TRANSFERS"), 1, 6,
                                  bold:=True,
                                  color:=PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, backcolor:=PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, BorderWidth:=bordes, BorderColor:=PDFLayout.ComplementosEtiquetasTitulos.ColorBorde))
                ' A Nothing list and an empty list are handled alike: tbl, with its header row, is
                ' then never added, and the section shows only the concepts title.
                If c.Complemento.EstadoDeCuentaCombustible.Conceptos IsNot Nothing Then
                    If c.Complemento.EstadoDeCuentaCombustible.Conceptos.Count > 0 Then
                        ' Each pass adds exactly four cells to tbl (identifier, RFC, the tbl3 grid
                        ' and the transfers or amount cell), so each concept takes one row.
                        For Each cecc As CFDI3_3.EstadoDeCuentaCombustibleConceptoEstadoDeCuentaCombustible In c.Complemento.EstadoDeCuentaCombustible.Conceptos
                            ' A cell is added even when CStr2 returns an empty string, which keeps
                            ' the four-cell count for every row.
                            .AddCell(TextCell(Utilities.CStr2(cecc.Identificador),
                                              color:=PDFLayout.ComplementosEtiquetas.ColorNormal, backcolor:=PDFLayout.ComplementosEtiquetas.ColorFondo, BorderWidth:=bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde, alignment:=1))
                            .AddCell(TextCell(Utilities.CStr2(cecc.Rfc),
                                              color:=PDFLayout.ComplementosEtiquetas.ColorNormal, backcolor:=PDFLayout.ComplementosEtiquetas.ColorFondo, BorderWidth:=bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde, alignment:=1))
                            ' Six columns of 47 = 282, which fills tbl's third column. The 18
                            ' cells below make three full rows of three label/value pairs: Fecha,
                            ' No. Ident., Folio Operación; TAR, Cantidad, Unidad; Valor Unitario,
                            ' Nombre Combustible, Importe.
                            Dim tbl3 As PdfPTable = NewPdfTable(282, {47, 47, 47, 47, 47, 47})
                            With tbl3
                                'Mostrar fecha e identificacion
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Fecha", "Date"),
                                                  bold:=True,
                                                  color:=PDFLayout.ComplementosEtiquetas.ColorNegrita, backcolor:=PDFLayout.ComplementosEtiquetas.ColorFondo, BorderWidth:=bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde, alignment:=1))
                                .AddCell(TextCell(Utilities.CStr2(cecc.Fecha),
                                                  color:=PDFLayout.ComplementosEtiquetas.ColorNormal, backcolor:=PDFLayout.ComplementosEtiquetas.ColorFondo, BorderWidth:=bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde, alignment:=1))
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "No. Ident.", "No. Ident."),
                                                  bold:=True,
                                                  color:=PDFLayout.ComplementosEtiquetas.ColorNegrita, backcolor:=PDFLayout.ComplementosEtiquetas.ColorFondo, BorderWidth:=bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde, alignment:=1))
                                .AddCell(TextCell(Utilities.CStr2(cecc.NoIdentificacion),
                                                  color:=PDFLayout.ComplementosEtiquetas.ColorNormal, backcolor:=PDFLayout.ComplementosEtiquetas.ColorFondo, BorderWidth:=bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde, alignment:=1))

                                'Mostrar folio operacion y tar
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Folio Operación", "Folio Operation"),
                                                  bold:=True,
                                                  color:=PDFLayout.ComplementosEtiquetas.ColorNegrita, backcolor:=PDFLayout.ComplementosEtiquetas.ColorFondo, BorderWidth:=bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde, alignment:=1))
                                .AddCell(TextCell(Utilities.CStr2(cecc.FolioOperacion),
                                                  color:=PDFLayout.ComplementosEtiquetas.ColorNormal, backcolor:=PDFLayout.ComplementosEtiquetas.ColorFondo, BorderWidth:=bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde, alignment:=1))
                                'TAR
                                If Utilities.CStr2(cecc.TAR) <> "" Then
                                    ' The TAR pair appears only when CStr2 of TAR is non-empty.
                                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "TAR", "TAR"),
                                                      bold:=True,
                                                      color:=PDFLayout.ComplementosEtiquetas.ColorNegrita, backcolor:=PDFLayout.ComplementosEtiquetas.ColorFondo, BorderWidth:=bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde, alignment:=1))
                                    .AddCell(TextCell(Utilities.CStr2(cecc.TAR),
                                                      color:=PDFLayout.ComplementosEtiquetas.ColorNormal, backcolor:=PDFLayout.ComplementosEtiquetas.ColorFondo, BorderWidth:=bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde, alignment:=1))

                                Else
                                    ' Two blank cells take the place of a missing TAR pair.
                                    ' Without them the Cantidad pair would move up one slot, every
                                    ' later cell would land one pair early, and the last row would
                                    ' be left with four of its six cells.
                                    .AddCell(TextCell(" ",
                                                      bold:=True,
                                                      color:=PDFLayout.ComplementosEtiquetas.ColorNegrita, backcolor:=PDFLayout.ComplementosEtiquetas.ColorFondo, BorderWidth:=bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde, alignment:=1))
                                    ' Both blanks use the bold label styling and colors, so an
                                    ' empty slot matches the label cells around it.
                                    .AddCell(TextCell(" ",
                                                      bold:=True,
                                                      color:=PDFLayout.ComplementosEtiquetas.ColorNegrita, backcolor:=PDFLayout.ComplementosEtiquetas.ColorFondo, BorderWidth:=bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde, alignment:=1))
                                End If

                                'Mostrar cnatidad y unidad
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Cantidad", "Quantity"),
                                                  bold:=True,
                                                  color:=PDFLayout.ComplementosEtiquetas.ColorNegrita, backcolor:=PDFLayout.ComplementosEtiquetas.ColorFondo, BorderWidth:=bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde, alignment:=1))
                                ' The quantity gets DecimalDigits but no CurrencySymbol, unlike
                                ' the unit price and amount.
                                .AddCell(TextCell(Dec2Str(cecc.Cantidad, DecimalDigits),
                                                  color:=PDFLayout.ComplementosEtiquetas.ColorNormal, backcolor:=PDFLayout.ComplementosEtiquetas.ColorFondo, BorderWidth:=bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde, alignment:=1))
                                'Unidad
                                If Utilities.CStr2(cecc.Unidad) <> "" Then
                                    ' The Unidad pair follows the same rule as TAR: shown when
                                    ' CStr2 is non-empty, otherwise two blank cells keep the
                                    ' six-cell row full.
                                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Unidad", "Unit"),
                                                      bold:=True,
                                                      color:=PDFLayout.ComplementosEtiquetas.ColorNegrita, backcolor:=PDFLayout.ComplementosEtiquetas.ColorFondo, BorderWidth:=bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde, alignment:=1))
                                    .AddCell(TextCell(Utilities.CStr2(cecc.Unidad),
                                                      color:=PDFLayout.ComplementosEtiquetas.ColorNormal, backcolor:=PDFLayout.ComplementosEtiquetas.ColorFondo, BorderWidth:=bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde, alignment:=1))
                                Else
                                    ' These blanks close the second row of tbl3; dropping them
                                    ' would shift Valor Unitario and everything after it by one
                                    ' pair.
                                    .AddCell(TextCell(" ",
                                                      bold:=True,
                                                      color:=PDFLayout.ComplementosEtiquetas.ColorNegrita, backcolor:=PDFLayout.ComplementosEtiquetas.ColorFondo, BorderWidth:=bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde, alignment:=1))
                                    .AddCell(TextCell(" ",
                                                      bold:=True,
                                                      color:=PDFLayout.ComplementosEtiquetas.ColorNegrita, backcolor:=PDFLayout.ComplementosEtiquetas.ColorFondo, BorderWidth:=bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde, alignment:=1))
                                End If

                                'Valor unitario y combustible
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Valor Unitario", "Unit Price"),
                                                  bold:=True,
                                                  color:=PDFLayout.ComplementosEtiquetas.ColorNegrita, backcolor:=PDFLayout.ComplementosEtiquetas.ColorFondo, BorderWidth:=bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde, alignment:=1))
                                ' The unit price is formatted as money, with DecimalDigits and
                                ' CurrencySymbol.
                                .AddCell(TextCell(Dec2Str(cecc.ValorUnitario, DecimalDigits, CurrencySymbol),
                                                  color:=PDFLayout.ComplementosEtiquetas.ColorNormal, backcolor:=PDFLayout.ComplementosEtiquetas.ColorFondo, BorderWidth:=bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde, alignment:=1))

                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Nombre Combustible", "Fuel Name"),
                                                  bold:=True,
                                                  color:=PDFLayout.ComplementosEtiquetas.ColorNegrita, backcolor:=PDFLayout.ComplementosEtiquetas.ColorFondo, BorderWidth:=bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde, alignment:=1))
                                .AddCell(TextCell(Utilities.CStr2(cecc.NombreCombustible),
                                                  color:=PDFLayout.ComplementosEtiquetas.ColorNormal, backcolor:=PDFLayout.ComplementosEtiquetas.ColorFondo, BorderWidth:=bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde, alignment:=1))

                                'Mostrar importe
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Importe", "Amount"),
                                                  bold:=True,
                                                  color:=PDFLayout.ComplementosEtiquetas.ColorNegrita, backcolor:=PDFLayout.ComplementosEtiquetas.ColorFondo, BorderWidth:=bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde, alignment:=1))
                                ' Importe fills the last pair of the third row; the same value is
                                ' also shown in the fourth column when the concept has no
                                ' transfers.
                                .AddCell(TextCell(Dec2Str(cecc.Importe, DecimalDigits, CurrencySymbol),
                                                  color:=PDFLayout.ComplementosEtiquetas.ColorNormal, backcolor:=PDFLayout.ComplementosEtiquetas.ColorFondo, BorderWidth:=bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde, alignment:=1))
                            End With
                            ' tbl3 goes in as a single cell, the third of the four in this
                            ' concept's row.
                            .AddCell(tbl3)

                            ' When Traslados is Nothing or empty, the fourth column shows the concept's
                            ' Importe instead of a tax breakdown.
                            If cecc.Traslados IsNot Nothing AndAlso cecc.Traslados.Count > 0 Then
                                ' The text for all of the concept's transfers is built as one
                                ' string, so the whole breakdown fits in the single fourth cell.
                                Dim sb As New StringBuilder
                                For Each ccet As CFDI3_3.EstadoDeCuentaCombustibleConceptoEstadoDeCuentaCombustibleTraslado In cecc.Traslados
                                    ' The Impuestos: heading is appended once per transfer, not
                                    ' once per concept, so a concept with two transfers shows the
                                    ' heading twice, each time followed by its own indented line.
                                    sb.Append(IIf(Lang = LangSel.SPA, "Impuestos:", "Taxes:")).AppendLine()
                                    ' Each transfer line starts with four spaces and the Impuesto
                                    ' value; the rate and amount follow on the same line.
                                    sb.Append("    ").Append(ccet.Impuesto)
                                    ' TasaoCuota is appended as it is, without passing through
                                    ' Dec2Str, so it does not take DecimalDigits or
                                    ' CurrencySymbol.
                                    sb.Append(" ").Append(IIf(Lang = LangSel.SPA, "Tasa o Cuota - ", "Rate or Cuota - ")).Append(ccet.TasaoCuota)
                                    ' The amount is formatted by Dec2Str like the other money
                                    ' values. The closing AppendLine ends every entry, the last
                                    ' one included, so the cell text always ends with a line
                                    ' break.
                                    sb.Append(" ").Append(IIf(Lang = LangSel.SPA, "Importe - ", "Amount - ")).Append(Dec2Str(ccet.Importe, DecimalDigits, CurrencySymbol)).AppendLine()
                                Next
                                ' This cell passes 0, 7 where the headers pass 1, 6 and leaves out
                                ' the alignment:=1 that the other concept cells use.
                                .AddCell(TextCell(sb.ToString(), 0, 7,
                                                  color:=PDFLayout.ComplementosEtiquetas.ColorNormal, backcolor:=PDFLayout.ComplementosEtiquetas.ColorFondo, BorderWidth:=bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))
                            Else
                                ' Formatted the same way as Importe in tbl3, so a concept without
                                ' transfers shows its amount twice in its row.
                                .AddCell(TextCell(Dec2Str(cecc.Importe, DecimalDigits, CurrencySymbol),
                                                      color:=PDFLayout.ComplementosEtiquetas.ColorNormal, backcolor:=PDFLayout.ComplementosEtiquetas.ColorFondo, BorderWidth:=bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde, alignment:=1))
                            End If
                        Next
                        ' tbl is added only inside the Count > 0 branch and after the loop has
                        ' filled every row, so it sits below the concepts title in pdfecc.
                        pdfecc.AddCell(tbl)
                    End If
                End If
            End With
            ' pdfecc is always added, even when it holds only its title row.
            .AddCell(pdfecc)
        End With
        ' The caller gets the finished outer table with the summary and concepts inside; nothing
        ' here writes to a document.
        Return osct
    End Function
#End Region

#End Region
End Class
