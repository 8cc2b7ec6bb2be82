' Builds the iTextSharp tables that show two complements of a CFDI 4.0 invoice in its PDF: the
' fuel account statement 1.2 and the individual coordinated member. Both methods read from the
' Complemento of the Comprobante40 they receive. They pick Spanish or English labels from Lang and
' take colours and the border choice from PDFLayout. The fuel method nests tables: a two-column
' table of account data, then a titled section holding a four-column concept grid. In that grid
' each concept row embeds a six-column detail table and a block of tax text. The member method
' returns one flat three-column table, and each method returns a table the caller places in the
' document.
Imports System.Text
Imports CALNOFEN.DescargaDesk.CFDI4_0

Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html

Partial Public Class PDF40

#Region "COMPLEMENTOS"

    ''' <summary>
    ''' ECC12: ESTADO DE CUENTA DE COMBUSTIBLES 1.2 COMPLEMENTO PDF
    ''' </summary>
    Private Function GetPdfEstadoDeCuentaCombustible12(ByVal c As Comprobante40) As PdfPTable

        ' The border choice comes from the ComplementosEtiquetas settings only. It is reused for
        ' every cell, including title cells that take their colours from
        ' ComplementosEtiquetasTitulos, so title borders follow the label setting.
        Dim wlBorderAll As Integer = If(PDFLayout.ComplementosEtiquetas.Bordes, ALLBORDERS, NOBORDERS)

        'Tabla General
        Dim newTable As PdfPTable = NewPdfTable(PTWID, Nothing, 0, 0, False)

        'Tabla con dos columnas
        Dim newTable2 As PdfPTable = New PdfPTable(2)
        ' This table is built directly rather than through NewPdfTable, so its width has to be set
        ' here.
        With newTable2
            ' TotalWidth only takes effect together with LockedWidth = True further down. Without
            ' it, iTextSharp would size the table as a percentage of the page instead of PTWID.
            .TotalWidth = PTWID

            ' These are relative widths summing to 572, so the label column gets 100/572 (about
            ' 17.5%) of the table width and the value column gets the rest.
            .SetWidths(New Integer() {100, 472})

            'PDF Header
            'Descripcion del Tipo del CFD

            .LockedWidth = True
            ' The title passes the table's column count as the last argument, where every ordinary
            ' cell passes 1, so the title occupies the whole first row before the label/value
            ' pairs start.
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "ESTADO DE CUENTA DE COMBUSTIBLES 1.2", "FUEL ACCOUNT STATE 1.2"), 1, iFONTSIZE + 1, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
            ' From here on, cells are added in label/value pairs, and each pair fills exactly one
            ' row of the two-column table. Adding a single cell out of pair would shift every
            ' later value into the label column.
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo Operación", "Operation Type"), 0, iFONTSIZE + 1, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            ' TipoOperacion is passed straight through without CStr2, unlike the optional fields
            ' below that are normalized first.
            .AddCell(TextCell(c.Complemento.EstadoDeCuentaCombustible12.TipoOperacion, 0, iFONTSIZE + 1, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

            ' The account number pair is always emitted, like the operation type, so these two
            ' rows appear for every statement.
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Número de Cuenta", "Account Number"), 0, iFONTSIZE + 1, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            .AddCell(TextCell(c.Complemento.EstadoDeCuentaCombustible12.NumeroDeCuenta, 0, iFONTSIZE + 1, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

            ' SubTotal is optional. Its label and value are added together or not at all, which
            ' keeps the two-column grid aligned when it is missing.
            If CStr2(c.Complemento.EstadoDeCuentaCombustible12.SubTotal, "") <> "" Then
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Subtotal", "Subtotal"), 0, iFONTSIZE + 1, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                ' Dec2Str formats the amount with the document-wide DecimalDigits and
                ' CurrencySymbol, the same formatting used for Total and every concept amount.
                .AddCell(TextCell(Dec2Str(c.Complemento.EstadoDeCuentaCombustible12.SubTotal, DecimalDigits, CurrencySymbol, False), 0, iFONTSIZE + 1, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If

            ' Total has no emptiness check, so its row is always printed.
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Total", "Total"), 0, iFONTSIZE + 1, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            ' Total is rendered with the same arguments as SubTotal so the two amounts line up
            ' when both are present.
            .AddCell(TextCell(Dec2Str(c.Complemento.EstadoDeCuentaCombustible12.Total, DecimalDigits, CurrencySymbol, False), 0, iFONTSIZE + 1, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
        End With

        'Agregamos Tabla2
        newTable.AddCell(newTable2)

        ' This table is the concept section wrapper: its first cell is the section title, and the
        ' concept grid is appended to it only when concepts exist.
        Dim newTable3 As PdfPTable = NewPdfTable(PTWID, Nothing, 0, 0, False)

        With newTable3
            ' Spanning NumberOfColumns keeps the title on a row of its own, whatever column count
            ' NewPdfTable gives this table.
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "CONCEPTOS DE ESTADO DE CUENTA COMBUSTIBLE 1.2", "CONCEPTS OF FUEL ACCOUNT STATE 1.2"), 1, iFONTSIZE + 1, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
        End With


        'Datos de Conceptos
        Dim newTable5 As PdfPTable = NewPdfTable(PTWID, New Single() {56, 64, 282, 170}, 0, 0, False)
        ' The widths 56, 64, 282 and 170 sum to 572. The 282-wide details column matches the 282
        ' total width given to the nested detail table, so it fits without scaling. Each concept
        ' must contribute exactly four cells: identifier, RFC, detail table and taxes.
        With newTable5
            ' The header cells use iFONTSIZE without the +1 used for data cells, so the column
            ' headings print one size smaller than the values beneath them.
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "IDENTIFICADOR", "IDENTIFIER"), 1, iFONTSIZE, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, 1))
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "RFC", "RFC"), 1, iFONTSIZE, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, 1))
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "DETALLES", "DETAILS"), 1, iFONTSIZE, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, 1))
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "TRASLADOS", "TRANSFERS"), 1, iFONTSIZE, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, 1))

            'Llenamos la tabla de conceptos
            If Not c.Complemento.EstadoDeCuentaCombustible12.Conceptos Is Nothing Then
                ' The grid, headers included, is attached only when at least one concept exists.
                ' With Nothing or an empty list, the section shows only its title line.
                If c.Complemento.EstadoDeCuentaCombustible12.Conceptos.Count > 0 Then
                    ' Every path through this loop body adds four cells to newTable5. The
                    ' identifier and RFC come first, then the detail table, then either tax text
                    ' or the amount.
                    For Each vue As ecc12.EstadoDeCuentaCombustibleConceptoEstadoDeCuentaCombustible In c.Complemento.EstadoDeCuentaCombustible12.Conceptos

                        ' CStr2 turns a missing identifier into an empty string, so the cell is
                        ' still added and the row keeps its four cells.
                        .AddCell(TextCell(CStr2(vue.Identificador, ""), 1, iFONTSIZE + 1, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(CStr2(vue.Rfc, ""), 1, iFONTSIZE + 1, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                        ' Six equal columns of 47 make 282, giving three label/value pairs per
                        ' row. The nine pairs below produce 18 cells, exactly three full rows, so
                        ' no row is left incomplete.
                        Dim newTable6 As PdfPTable = NewPdfTable(282, New Single() {47, 47, 47, 47, 47, 47}, 0, 0, False)
                        With newTable6
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Fecha", "Date"), 1, iFONTSIZE + 1, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(CStr2(vue.Fecha, ""), 1, iFONTSIZE + 1, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo combustible.", "Fuel Type."), 1, iFONTSIZE + 1, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' The fuel type is shown as the catalog description returned by
                            ' DBCatalogos.GetClaveTipoCombustible for the concept's code, not as
                            ' the raw code.
                            .AddCell(TextCell(CStr2(DBCatalogos.GetClaveTipoCombustible(vue.TipoCombustible).Descripcion, ""), 1, iFONTSIZE + 1, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Folio Operación", "Folio Operation"), 1, iFONTSIZE + 1, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(CStr2(vue.FolioOperacion, ""), 1, iFONTSIZE + 1, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Cantidad", "Quantity"), 1, iFONTSIZE + 1, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' Quantity goes through Dec2Str with an empty currency symbol because
                            ' it is an amount of fuel, not money, though it keeps the same decimal
                            ' digits.
                            .AddCell(TextCell(Dec2Str(vue.Cantidad, DecimalDigits, "", False), 1, iFONTSIZE + 1, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Clave Estación", "Station Key"), 1, iFONTSIZE + 1, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' ClaveEstacion is passed without CStr2, unlike the neighbouring
                            ' fields.
                            .AddCell(TextCell(vue.ClaveEstacion, 1, iFONTSIZE + 1, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                            ' Unidad is the only optional field in the detail table. When it is
                            ' empty, two single-space cells take the place of the pair, so the
                            ' table still has 18 cells and the later pairs stay in their columns.
                            If CStr2(vue.Unidad, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Unidad", "Unit"), 1, iFONTSIZE + 1, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(CStr2(vue.Unidad, ""), 1, iFONTSIZE + 1, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Else
                                ' The placeholders reuse the label styling, but since they contain
                                ' only a space the visible result is an empty, bordered pair slot.
                                .AddCell(TextCell(" ", 1, iFONTSIZE + 1, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(" ", 1, iFONTSIZE + 1, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If

                            ' Unit price and the amount further down are money, so they get
                            ' CurrencySymbol, unlike the quantity above.
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Valor Unitario", "Unit Price"), 1, iFONTSIZE + 1, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(Dec2Str(vue.ValorUnitario, DecimalDigits, CurrencySymbol, False), 1, iFONTSIZE + 1, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                            ' NombreCombustible is the name carried in the concept itself, while
                            ' the catalog description shown earlier comes from the lookup.
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Nombre Combustible", "Fuel Name"), 1, iFONTSIZE + 1, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(CStr2(vue.NombreCombustible, ""), 1, iFONTSIZE + 1, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                            ' The concept Importe appears here inside the detail table. When the
                            ' concept has no transfers, the same value is printed again in the
                            ' fourth grid column.
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Importe", "Amount"), 1, iFONTSIZE + 1, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(Dec2Str(vue.Importe, DecimalDigits, CurrencySymbol, False), 1, iFONTSIZE + 1, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                        End With

                        'Agregamos Tabla6
                        .AddCell(newTable6)

                        ' The fourth grid cell depends on transfers. A non-empty list becomes one
                        ' text cell, while a missing or empty list falls back to the concept
                        ' Importe.
                        If Not vue.Traslados Is Nothing Then
                            If vue.Traslados.Count > 0 Then
                                ' All transfers of one concept are gathered into a single string
                                ' so they occupy one grid cell regardless of how many there are.
                                Dim sbtasas As New System.Text.StringBuilder

                                ' The heading line is appended inside the loop, so it repeats for
                                ' each transfer. For example, two transfers produce four lines:
                                ' heading, first tax, heading, second tax.
                                For Each trs As ecc12.EstadoDeCuentaCombustibleConceptoEstadoDeCuentaCombustibleTraslado In vue.Traslados
                                    sbtasas.Append(IIf(Lang = LangSel.SPA, "Impuestos:", "Taxes:")).AppendLine()
                                    sbtasas.Append("    ").Append(trs.Impuesto.ToString())
                                    ' TasaOCuota is appended as-is, while the transfer Importe on
                                    ' the next line goes through Dec2Str with currency formatting.
                                    sbtasas.Append(" ").Append(IIf(Lang = LangSel.SPA, "Tasa o Cuota - ", "Rate or Cuota - ")).Append(trs.TasaOCuota)
                                    sbtasas.Append(" ").Append(IIf(Lang = LangSel.SPA, "Importe - ", "Amount - ")).Append(Dec2Str(trs.Importe, DecimalDigits, CurrencySymbol, False)).AppendLine()
                                Next

                                ' The whole multi-line string goes into one cell, which grows in
                                ' height to fit the lines. This cell passes 0 as its second
                                ' argument where the other concept cells pass 1.
                                .AddCell(TextCell(sbtasas.ToString, 0, iFONTSIZE + 1, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))


                            Else
                                ' An empty transfer list is treated like a missing one, so the row keeps four cells.
                                .AddCell(TextCell(Dec2Str(vue.Importe, DecimalDigits, CurrencySymbol, False), 1, iFONTSIZE + 1, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                        Else
                            ' With no transfer list at all, the taxes column shows the concept
                            ' amount, exactly as for an empty list, so the row still gets its
                            ' fourth cell.
                            .AddCell(TextCell(Dec2Str(vue.Importe, DecimalDigits, CurrencySymbol, False), 1, iFONTSIZE + 1, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                    Next

                    'Agregamos Tabla5
                    newTable3.AddCell(newTable5)
                End If

            End If

        End With

        ' The concept section is attached even when it holds only its title, so the heading
        ' appears for every statement.
        newTable.AddCell(newTable3)
        ' The returned table holds the account data first and the concept section second, in the
        ' order they were added.
        Return newTable
    End Function

    ''' <summary>
    ''' PFIC: PERSONA FISICA INTEGRANTE COORDINADO
    ''' </summary>
    Private Function GetPdfPFIC(ByVal c As Comprobante40) As PdfPTable

        ' The same border rule as the fuel complement applies, so both complements look alike
        ' under one layout setting.
        Dim wlBorderAll As Integer = If(PDFLayout.ComplementosEtiquetas.Bordes, ALLBORDERS, NOBORDERS)

        ' The widths 190, 190 and 192 sum to 572 and give three near-equal columns. The table
        ' holds a title row, a row of three headings, and at most one row of values.
        Dim newTable As PdfPTable = NewPdfTable(PTWID, New Single() {190, 190, 192}, 0, 0, False)
        With newTable
            'PDF Header
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "PERSONA FÍSICA INTEGRANTE DE COORDINADO", "INDIVIDUAL COORDINATED MEMBER"), 1, iFONTSIZE + 1, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

            'Cabecera
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Clave Vehicular", "Vehicle Key"), 0, iFONTSIZE + 1, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            ' The header cells are added before the null check, so the headings print even when
            ' the complement is absent.
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Placa", "License Plate"), 0, iFONTSIZE + 1, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "RFC Persona Física", "RFC Individual"), 0, iFONTSIZE + 1, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

            'Llenamos la tabla
            If Not c.Complemento.PFintegranteCoordinado Is Nothing Then

                ' Each field yields either its value or a single-space cell, so when the
                ' complement exists the value row always has three cells under its three headings.
                ' When PFintegranteCoordinado is Nothing, only the title and headings are
                ' rendered.
                If CStr2(c.Complemento.PFintegranteCoordinado.ClaveVehicular, "") <> "" Then
                    .AddCell(TextCell(c.Complemento.PFintegranteCoordinado.ClaveVehicular, 0, iFONTSIZE + 1, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                Else
                    .AddCell(TextCell(" ", 0, iFONTSIZE + 1, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If

                ' The plate follows the same value-or-blank rule as the vehicle key to keep the
                ' second column filled.
                If CStr2(c.Complemento.PFintegranteCoordinado.Placa, "") <> "" Then
                    .AddCell(TextCell(c.Complemento.PFintegranteCoordinado.Placa, 0, iFONTSIZE + 1, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                Else
                    .AddCell(TextCell(" ", 0, iFONTSIZE + 1, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If

                ' The RFC completes the row, and its blank fallback keeps the row whole even when
                ' only the first two fields are set.
                If CStr2(c.Complemento.PFintegranteCoordinado.RFCPF, "") <> "" Then
                    .AddCell(TextCell(c.Complemento.PFintegranteCoordinado.RFCPF, 0, iFONTSIZE + 1, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                Else
                    .AddCell(TextCell(" ", 0, iFONTSIZE + 1, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, wlBorderAll, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
            End If
        End With
        ' The table is returned as built, with no outer wrapper, unlike the fuel complement's
        ' nested layout.
        Return newTable
    End Function
#End Region

End Class
