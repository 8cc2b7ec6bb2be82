Imports System.Drawing.Drawing2D
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports Bytescout.BarCode

Partial Public Class PDF40


    ''' <summary>
    ''' Builds the concepts table with a fixed eight columns: a title row, a header row, then one
    ''' eight-cell row per concept. Each concept's catalogue data, taxes and complements are packed
    ''' into its description cell. Cell text follows the class's Lang, layout colours, DecimalDigits
    ''' and CurrencySymbol. As a side effect the method stores the table's height in
    ''' TblConceptosHeight.
    ''' </summary>
    Private Function GetPdfConceptos(c As CFDI4_0.Comprobante40) As PdfPTable
        ' Starts from the four columns that always show and gains one for each optional column
        ' found below. Example: with both the identification and discount columns present, 4
        ' becomes 6.
        Dim NumColumnas As Integer = 4

        Dim ConIdentificacion As Boolean = False
        ' One concept with a non-empty ID is enough to show the column for every row, so the scan
        ' stops at the first hit. With no concepts the column stays hidden.
        For Each con In c.Conceptos
            If CStr2(con.NoIdentificacion, "") <> "" Then
                ConIdentificacion = True
                NumColumnas += 1
                Exit For
            End If
        Next

        ' The decision uses the document-level discount, not the per-item values. The per-item
        ' discount cells added further down are printed under whatever this flag decides.
        Dim ConDescuento As Boolean = False
        ' A value of -1 marks an absent document-level discount. Any other value, zero included,
        ' shows the discount column.
        If c.Descuento <> -1 Then
            ConDescuento = True
            NumColumnas += 1
        End If

        'Detalle de Conceptos
        Dim pdt As New PdfPTable(8)
        ' PdfPTable fills cells row by row in the order they are added. Every row below must
        ' therefore add exactly eight cells, in the header order, or later cells slide into the
        ' wrong columns.
        With pdt
            ' Locking the width makes the relative widths below resolve against 572 points rather
            ' than against the page's available width.
            .TotalWidth = 572
            .LockedWidth = True

            ' All four width sets add up to the same total, 522 plus BOTTOM_MARGIN, and are scaled
            ' to the locked 572-point width. A hidden column gets 0 and its 70 units go to the
            ' description, which is 272 with neither optional column, 202 with one and 132 with
            ' both.
            If Not ConIdentificacion AndAlso Not ConDescuento Then
                ' Each width array has eight entries, one per column, because SetWidths needs as
                ' many widths as the table has columns.
                .SetWidths({40, 70, 0, 272, 70, 0, BOTTOM_MARGIN, 70})
            ElseIf ConIdentificacion = False AndAlso ConDescuento = True Then
                .SetWidths({40, 70, 0, 202, 70, 70, BOTTOM_MARGIN, 70})
            ElseIf ConIdentificacion = True AndAlso ConDescuento = False Then
                .SetWidths({40, 70, 70, 202, 70, 0, BOTTOM_MARGIN, 70})
            ElseIf ConIdentificacion = True AndAlso ConDescuento = True Then
                .SetWidths({40, 70, 70, 132, 70, 70, BOTTOM_MARGIN, 70})
            End If

            ' This gap is added again to TblConceptosHeight at the end, so the two values have to
            ' change together.
            .SpacingBefore = 7
            ' With KeepTogether off, a long item list can split across pages.
            .KeepTogether = False

            ' A border value of 0 turns cell borders off. Otherwise every cell gets all borders in
            ' the layout's border colour.
            Dim pdt_BorderAll As Integer = If(PDFLayout.Conceptos.Bordes, ALLBORDERS, NOBORDERS)

            ' Only this call passes the table's column count as a final argument, so the title
            ' takes the whole first row. The header cells that follow then begin a fresh row.
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "CONCEPTOS", "CONCEPTS"), 1, 7, 1, PDFLayout.ConceptosTitulos.ColorNegrita, PDFLayout.ConceptosTitulos.ColorFondo, pdt_BorderAll, 1, PDFLayout.Conceptos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

            ' The header cells are added in the same order as the data cells and width slots:
            ' quantity, unit, identification, description, unit price, discount, tax object,
            ' amount. Each label is chosen between Spanish and English by Lang.
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Cantidad", "Quantity"), 2, 7, 1, PDFLayout.ConceptosTitulos.ColorNegrita, PDFLayout.ConceptosTitulos.ColorFondo, pdt_BorderAll, 1, PDFLayout.Conceptos.ColorBorde, 2, 0, 2, 2))
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Unidad", "Unit"), 1, 7, 1, PDFLayout.ConceptosTitulos.ColorNegrita, PDFLayout.ConceptosTitulos.ColorFondo, pdt_BorderAll, 1, PDFLayout.Conceptos.ColorBorde, 2, 0, 2, 2))
            ' This header is added even when its column has zero width, so the header row keeps
            ' its eight cells. The discount header below follows the same rule.
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "No. Identificación", "Identification No."), 1, 7, 1, PDFLayout.ConceptosTitulos.ColorNegrita, PDFLayout.ConceptosTitulos.ColorFondo, pdt_BorderAll, 1, PDFLayout.Conceptos.ColorBorde, 2, 0, 2, 2))
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Descripción", "Description"), 0, 7, 1, PDFLayout.ConceptosTitulos.ColorNegrita, PDFLayout.ConceptosTitulos.ColorFondo, pdt_BorderAll, 1, PDFLayout.Conceptos.ColorBorde, 2, 0, 2, 2))
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Precio Unitario", "Unit Price"), 2, 7, 1, PDFLayout.ConceptosTitulos.ColorNegrita, PDFLayout.ConceptosTitulos.ColorFondo, pdt_BorderAll, 1, PDFLayout.Conceptos.ColorBorde, 2, 0, 2, 2))
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Descuento", "Discount"), 2, 7, 1, PDFLayout.ConceptosTitulos.ColorNegrita, PDFLayout.ConceptosTitulos.ColorFondo, pdt_BorderAll, 1, PDFLayout.Conceptos.ColorBorde, 2, 0, 2, 2))
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Objeto Imp.", "Tax object"), 2, 7, 1, PDFLayout.ConceptosTitulos.ColorNegrita, PDFLayout.ConceptosTitulos.ColorFondo, pdt_BorderAll, 1, PDFLayout.Conceptos.ColorBorde, 2, 0, 2, 2))
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Importe", "Amount"), 2, 7, 1, PDFLayout.ConceptosTitulos.ColorNegrita, PDFLayout.ConceptosTitulos.ColorFondo, pdt_BorderAll, 1, PDFLayout.Conceptos.ColorBorde, 2, 0, 2, 2))

            ' A fresh builder for each concept holds the whole description cell. That covers the
            ' catalogue text, property accounts, customs data, parts, taxes, third party and
            ' complements.
            Dim sb As System.Text.StringBuilder = Nothing
            ' With no concepts, only the title and header rows are produced.
            For j As Integer = 0 To c.Conceptos.Count - 1
                ' Replacing the builder at the start of each pass keeps one concept's detail text
                ' out of the next row.
                sb = New System.Text.StringBuilder

                ' Quantity is formatted with DecimalDigits but no currency symbol. The money
                ' columns, by contrast, pass CurrencySymbol.
                .AddCell(TextCell(Dec2Str(c.Conceptos(j).Cantidad, DecimalDigits, , False), 2, 7, 0, PDFLayout.Conceptos.ColorNormal, PDFLayout.Conceptos.ColorFondo, pdt_BorderAll, 1, PDFLayout.Conceptos.ColorBorde, 2, 0, 2, 2))

                ' Example: a unit key and a unit name print as "key - name". With no name, only
                ' the key is shown.
                Dim Unidad As String = c.Conceptos(j).ClaveUnidad
                If Not String.IsNullOrEmpty(c.Conceptos(j).Unidad) Then Unidad &= " - " & c.Conceptos(j).Unidad
                .AddCell(TextCell(Unidad, 1, 7, 0, PDFLayout.Conceptos.ColorNormal, PDFLayout.Conceptos.ColorFondo, pdt_BorderAll, 1, PDFLayout.Conceptos.ColorBorde, 2, 0, 2, 2))

                ' Every row gets this cell, empty when the concept has no ID. The same value is
                ' also repeated inside the description text below whenever it is present.
                .AddCell(TextCell(CStr2(c.Conceptos(j).NoIdentificacion, ""), 1, 7, 0, PDFLayout.Conceptos.ColorNormal, PDFLayout.Conceptos.ColorFondo, pdt_BorderAll, 1, PDFLayout.Conceptos.ColorBorde, 2, 0, 2, 2))

                ' The description comes first, followed by an empty line that separates it from
                ' the detail lines. Each detail line below starts with its own line break.
                sb.Append(Left2(c.Conceptos(j).Descripcion, 1000)).AppendLine()
                ' Looks up the product/service key in the CFDI 4.0 catalogue. The result may be
                ' Nothing, which the next line allows for.
                Dim prod As CFDI4_0.Catalogos40.V4_c_ClaveProdServ = CFDI4_0.Catalogos40.GetV4_c_ClaveProdServ(c.Conceptos(j).ClaveProdServ)
                ' When the catalogue lookup returns Nothing, the key is still printed without a
                ' description.
                sb.AppendLine().Append(IIf(Lang = LangSel.SPA, "Clave Prod. Serv.", "Product Service Key") & " - ").Append(c.Conceptos(j).ClaveProdServ).Append(" ").Append(If(prod Is Nothing, "", prod.Descripcion))
                ' String.IsNullOrEmpty gives the same outcome as the CStr2 test used for the
                ' column decision, so no empty ID line is written.
                If Not String.IsNullOrEmpty(c.Conceptos(j).NoIdentificacion) Then sb.AppendLine().Append(IIf(Lang = LangSel.SPA, "No. Identificación", "Identification Number") & " - ").Append(c.Conceptos(j).NoIdentificacion)

                ' Null and empty lists are treated alike, and no heading is written for either.
                If c.Conceptos(j).CuentaPredial IsNot Nothing Then
                    If c.Conceptos(j).CuentaPredial.Count > 0 Then
                        sb.AppendLine().Append(IIf(Lang = LangSel.SPA, "Cuenta Predial: ", "Predial Account: "))
                        For Each CP_ In c.Conceptos(j).CuentaPredial
                            ' Each account number goes on its own line under the heading, indented
                            ' by sixteen spaces.
                            sb.AppendLine().Append("                " & IIf(Lang = LangSel.SPA, "Numero", "Number") & " - ").Append(CP_.Numero)
                        Next
                    End If
                End If

                If c.Conceptos(j).InformacionAduanera IsNot Nothing Then
                    If c.Conceptos(j).InformacionAduanera.Count > 0 Then
                        ' Nesting is shown by leading spaces. Items under a top-level heading are
                        ' indented four spaces, details of a part eight, and customs entries of a
                        ' part twelve.
                        sb.AppendLine().Append(IIf(Lang = LangSel.SPA, "Información Aduanera:", "Customs Information:"))
                        For Each IA In c.Conceptos(j).InformacionAduanera
                            sb.AppendLine().Append("    " & IIf(Lang = LangSel.SPA, "Número Pedimento", "Pedimento Number") & " - ").Append(IA.NumeroPedimento)
                        Next
                    End If
                End If

                If c.Conceptos(j).Partes IsNot Nothing Then
                    If c.Conceptos(j).Partes.Count > 0 Then
                        sb.AppendLine().Append(IIf(Lang = LangSel.SPA, "Partes:", "Parts:"))
                        For Each P In c.Conceptos(j).Partes
                            ' Each part starts with a four-space description line. Its catalogue
                            ' key, optional ID and optional unit follow on eight-space lines.
                            sb.AppendLine().Append("    " & IIf(Lang = LangSel.SPA, "Parte: ", "Part ")).Append(P.Descripcion)
                            ' Each part gets its own catalogue lookup. As with the concept itself,
                            ' a key not found is printed without a description.
                            Dim prodParte As CFDI4_0.Catalogos40.V4_c_ClaveProdServ = CFDI4_0.Catalogos40.GetV4_c_ClaveProdServ(P.ClaveProdServ)
                            sb.AppendLine().Append("        " & IIf(Lang = LangSel.SPA, "Clave Prod. Serv.", "Product Service Key") & " - ").Append(P.ClaveProdServ).Append(" ").Append(If(prodParte Is Nothing, "", prodParte.Descripcion))
                            If CStr2(P.NoIdentificacion, "") <> "" Then sb.AppendLine().Append("        " & IIf(Lang = LangSel.SPA, "No. Identificación", "Identification Number") & " - ").Append(P.NoIdentificacion)
                            If CStr2(P.Unidad, "") <> "" Then sb.AppendLine().Append("        " & IIf(Lang = LangSel.SPA, "Unidad", "Unit") & " - ").Append(P.Unidad)
                            ' The optional unit price and amount below are appended to this same
                            ' line. Quantity, price and amount therefore share one line when all
                            ' are present.
                            sb.AppendLine().Append("        " & IIf(Lang = LangSel.SPA, "Cantidad", "Quantity") & " - ").Append(Dec2Str(P.Cantidad, DecimalDigits, , False))
                            ' A part's unit price and amount are optional. The value -1 means
                            ' absent, and its label is skipped.
                            If P.ValorUnitario <> -1 Then sb.Append(" " & IIf(Lang = LangSel.SPA, "Precio Unitario", "Unit Price") & " - ").Append(Dec2Str(P.ValorUnitario, DecimalDigits, CurrencySymbol, False))
                            If P.Importe <> -1 Then sb.Append(" " & IIf(Lang = LangSel.SPA, "Importe", "Amount") & " - ").Append(Dec2Str(P.Importe, DecimalDigits, CurrencySymbol, False))
                            ' Part customs entries are listed under their own heading, with twelve
                            ' spaces of indent.
                            If P.InformacionAduanera IsNot Nothing Then
                                If P.InformacionAduanera.Count > 0 Then
                                    sb.AppendLine().Append("        " & IIf(Lang = LangSel.SPA, "Información Aduanera", "Customs Information") & ":")
                                    For Each IA In P.InformacionAduanera
                                        sb.AppendLine().Append("            " & IIf(Lang = LangSel.SPA, "Número Pedimento - ", "Pedimento Number - ")).Append(IA.NumeroPedimento)
                                    Next
                                End If
                            End If
                        Next
                    End If
                End If

                'Impuesto Trasladado / Retenido
                If c.Conceptos(j).Impuestos IsNot Nothing Then
                    ' This heading is written whenever the taxes node exists, even if both lists
                    ' below are empty.
                    sb.AppendLine().Append(IIf(Lang = LangSel.SPA, "Impuestos", "Taxes") & ":")

                    ' A null or empty transfer list adds no "Transfers" subheading. Only the
                    ' "Taxes" heading above remains.
                    If c.Conceptos(j).Impuestos.Traslados IsNot Nothing Then
                        If c.Conceptos(j).Impuestos.Traslados.Count > 0 Then
                            sb.AppendLine().Append(IIf(Lang = LangSel.SPA, "    Traslados", "    Transfers") & ":")
                            ' Transfers are listed sorted by tax code, while withholdings below
                            ' keep their document order.
                            For Each imp In c.Conceptos(j).Impuestos.Traslados.OrderBy(Function(x) x.Impuesto)
                                ' Under CFDI 4.0, exempt transfers carry no rate or amount, so
                                ' only the base and factor type are printed.
                                If imp.TipoFactor <> "Exento" Then
                                    ' Each tax line shows the tax code and its catalogue
                                    ' description, then base, factor type, rate or quota, and
                                    ' amount. Base and rate are appended with their default text
                                    ' form; only the amount goes through Dec2Str with
                                    ' DecimalDigits and the currency symbol.
                                    sb.AppendLine().Append("        ").Append(imp.Impuesto).Append(" ").Append(CFDI4_0.Catalogos40.GetV4_c_Impuesto(imp.Impuesto).Descripcion)
                                    sb.Append(" Base - ").Append(imp.Base).Append(" ").Append(imp.TipoFactor).Append(" - ").Append(imp.TasaOCuota).Append(" " & IIf(Lang = LangSel.SPA, "Importe", "Amount") & " - ").Append(Dec2Str(imp.Importe, DecimalDigits, CurrencySymbol, False))
                                Else
                                    sb.AppendLine().Append("        ").Append(imp.Impuesto).Append(" ").Append(CFDI4_0.Catalogos40.GetV4_c_Impuesto(imp.Impuesto).Descripcion)
                                    sb.Append(" Base - ").Append(imp.Base).Append(" ").Append(imp.TipoFactor)
                                End If
                            Next
                        End If
                    End If


                    ' Withholdings follow transfers in the same cell and use the same line layout.
                    If c.Conceptos(j).Impuestos.Retenciones IsNot Nothing Then
                        If c.Conceptos(j).Impuestos.Retenciones.Count > 0 Then
                            sb.AppendLine().Append(IIf(Lang = LangSel.SPA, "    Retenciones", "    Retentions") & ":")
                            For Each imp In c.Conceptos(j).Impuestos.Retenciones
                                ' Same rule as for transfers: an exempt withholding prints only
                                ' its base and factor type.
                                If imp.TipoFactor <> "Exento" Then
                                    sb.AppendLine().Append("        ").Append(imp.Impuesto).Append(" ").Append(CFDI4_0.Catalogos40.GetV4_c_Impuesto(imp.Impuesto).Descripcion)
                                    sb.Append(" Base - ").Append(imp.Base).Append(" ").Append(imp.TipoFactor).Append(" - ").Append(imp.TasaOCuota).Append(" " & IIf(Lang = LangSel.SPA, "Importe", "Amount") & " - ").Append(Dec2Str(imp.Importe, DecimalDigits, CurrencySymbol, False))

                                Else
                                    sb.AppendLine().Append("        ").Append(imp.Impuesto).Append(" ").Append(CFDI4_0.Catalogos40.GetV4_c_Impuesto(imp.Impuesto).Descripcion)
                                    sb.Append(" Base - ").Append(imp.Base).Append(" ").Append(imp.TipoFactor)
                                End If
                            Next
                        End If
                    End If
                End If

                ' All four third-party fields are appended to the heading's line. Their labels
                ' stay in Spanish whatever Lang is set to.
                If c.Conceptos(j).ACuentaTerceros IsNot Nothing Then
                    sb.AppendLine().Append(IIf(Lang = LangSel.SPA, "Contribuyente Tercero:", "Third Party Taxpayer:"))
                    sb.Append(" RFC - " & c.Conceptos(j).ACuentaTerceros.RfcACuentaTerceros).Append(" Domicilio Fiscal - " & c.Conceptos(j).ACuentaTerceros.DomicilioFiscalACuentaTerceros)
                    sb.Append(" Regimen Fiscal - " & c.Conceptos(j).ACuentaTerceros.RegimenFiscalACuentaTerceros).Append(" Nombre - " & c.Conceptos(j).ACuentaTerceros.NombreACuentaTerceros)
                End If

                ' The education and vehicle complements are checked separately, so a concept that
                ' carries both prints both blocks in this order.
                If c.Conceptos(j).ComplementoConcepto IsNot Nothing Then
                    If c.Conceptos(j).ComplementoConcepto.instEducativas IsNot Nothing Then
                        sb.AppendLine().Append(IIf(Lang = LangSel.SPA, "Complemento Inst. Educativas", "Educational Institutions Complement") & ":")
                        sb.AppendLine().Append(IIf(Lang = LangSel.SPA, "    Alumno", "    Student") & " - ").Append(c.Conceptos(j).ComplementoConcepto.instEducativas.nombreAlumno)
                        sb.AppendLine().Append("    CURP - ").Append(c.Conceptos(j).ComplementoConcepto.instEducativas.CURP)
                        ' The payer's RFC, when present, is appended to the CURP line rather than
                        ' given its own line.
                        If Not String.IsNullOrEmpty(c.Conceptos(j).ComplementoConcepto.instEducativas.rfcPago) Then sb.Append(" RFC - ").Append(c.Conceptos(j).ComplementoConcepto.instEducativas.rfcPago)
                        sb.AppendLine().Append(IIf(Lang = LangSel.SPA, "    Nivel Educativo", "    Education Level") & " - ").Append(c.Conceptos(j).ComplementoConcepto.instEducativas.nivelEducativo)
                        ' The authorization value shares the education-level line.
                        sb.Append(" autRVOE - ").Append(c.Conceptos(j).ComplementoConcepto.instEducativas.autRVOE)
                    End If

                    ' The vehicle block mirrors the concept's own structure: key and optional
                    ' vehicle ID, then customs entries and parts, each indented one step deeper.
                    If c.Conceptos(j).ComplementoConcepto.VentaVehiculos IsNot Nothing Then
                        sb.AppendLine().Append(IIf(Lang = LangSel.SPA, "Complemento Venta Vehículos", "Sales of Vehicles Complement") & ":")
                        sb.AppendLine().Append(IIf(Lang = LangSel.SPA, "    Clave Vehicular", "    Vehicle Key") & " - ").Append(c.Conceptos(j).ComplementoConcepto.VentaVehiculos.ClaveVehicular)
                        ' The vehicle ID, when present, is appended to the vehicle key line.
                        If Not String.IsNullOrEmpty(c.Conceptos(j).ComplementoConcepto.VentaVehiculos.Niv) Then sb.Append(" Niv - ").Append(c.Conceptos(j).ComplementoConcepto.VentaVehiculos.Niv)

                        ' Each customs entry puts its number and date on one line. The date is
                        ' converted with CDate2 and then written by Date2Str. The customs office,
                        ' when present, goes on the next line.
                        If c.Conceptos(j).ComplementoConcepto.VentaVehiculos.InformacionAduanera IsNot Nothing Then
                            If c.Conceptos(j).ComplementoConcepto.VentaVehiculos.InformacionAduanera.Count > 0 Then
                                sb.AppendLine().Append("        " & IIf(Lang = LangSel.SPA, "Información Aduanera", "Customs Information"))
                                For Each IA In c.Conceptos(j).ComplementoConcepto.VentaVehiculos.InformacionAduanera
                                    ' Customs dates are printed in yyyy-MM-dd form.
                                    sb.AppendLine().Append("            " & IIf(Lang = LangSel.SPA, "Número", "Number") & " - ").Append(IA.numero).Append(" " & IIf(Lang = LangSel.SPA, "Fecha", "Date") & " - ").Append(Date2Str(CDate2(IA.fecha), "yyyy-MM-dd"))
                                    If Not String.IsNullOrEmpty(IA.aduana) Then sb.AppendLine().Append("            " & IIf(Lang = LangSel.SPA, "Aduana", "Customs") & " - ").Append(IA.aduana)
                                Next
                            End If
                        End If

                        ' Vehicle parts sit under an eight-space heading. Their descriptions use
                        ' twelve spaces of indent and their details sixteen.
                        If c.Conceptos(j).ComplementoConcepto.VentaVehiculos.Partes IsNot Nothing Then
                            If c.Conceptos(j).ComplementoConcepto.VentaVehiculos.Partes.Count > 0 Then
                                sb.AppendLine().Append("        " & IIf(Lang = LangSel.SPA, "Partes:", "Parts:"))
                                For Each P In c.Conceptos(j).ComplementoConcepto.VentaVehiculos.Partes
                                    sb.AppendLine().Append("            " & IIf(Lang = LangSel.SPA, "Parte descripción - ", "Part description - ")).Append(P.descripcion)
                                    If CStr2(P.noIdentificacion, "") <> "" Then sb.AppendLine().Append("                " & IIf(Lang = LangSel.SPA, "No. Identificación", "Identificación No.") & " - ").Append(P.noIdentificacion)
                                    If CStr2(P.unidad, "") <> "" Then sb.AppendLine().Append("                " & IIf(Lang = LangSel.SPA, "Unidad", "Unit") & " - ").Append(P.unidad)
                                    ' Vehicle part quantities use a fixed three decimals rather
                                    ' than DecimalDigits.
                                    sb.AppendLine().Append("                " & IIf(Lang = LangSel.SPA, "Cantidad", "Quantity") & " - ").Append(Dec2Str(P.cantidad, 3, , False))
                                    If P.valorUnitario <> -1 Then sb.Append(" " & IIf(Lang = LangSel.SPA, "Precio Unitario", "Unit Price") & " - ").Append(Dec2Str(P.valorUnitario, DecimalDigits, CurrencySymbol, False))
                                    If P.importe <> -1 Then sb.Append(" " & IIf(Lang = LangSel.SPA, "Importe", "Amount") & " - ").Append(Dec2Str(P.importe, DecimalDigits, CurrencySymbol, False))
                                    ' Unlike the other lists in this method, this one is checked
                                    ' only for Nothing. Its heading is therefore written even when
                                    ' the list is empty.
                                    If P.InformacionAduanera IsNot Nothing Then
                                        sb.AppendLine().Append("                " & IIf(Lang = LangSel.SPA, "Información Aduanera", "Customs Information"))
                                        For Each IA In P.InformacionAduanera
                                            sb.AppendLine().Append("                    " & IIf(Lang = LangSel.SPA, "Número", "Number") & " - ").Append(IA.numero).Append(" " & IIf(Lang = LangSel.SPA, "Fecha", "Date") & " - ").Append(Date2Str(CDate2(IA.fecha), "yyyy-MM-dd"))
                                            If Not String.IsNullOrEmpty(IA.aduana) Then sb.AppendLine().Append("                    " & IIf(Lang = LangSel.SPA, "Aduana", "Customs") & " - ").Append(IA.aduana)
                                        Next
                                    End If
                                Next
                            End If
                        End If

                    End If

                End If

                ' The assembled text is the fourth cell of the row, placed in the widest width
                ' slot. The line breaks written by AppendLine split it into lines inside the cell.
                .AddCell(TextCell(sb.ToString, 0, 7, 0, PDFLayout.Conceptos.ColorNormal, PDFLayout.Conceptos.ColorFondo, pdt_BorderAll, 1, PDFLayout.Conceptos.ColorBorde, 2, 0, 2, 2))
                ' Unit price is the fifth cell, formatted with DecimalDigits and the currency
                ' symbol like the other money values.
                .AddCell(TextCell(Dec2Str(c.Conceptos(j).ValorUnitario, DecimalDigits, CurrencySymbol, False), 2, 7, 0, PDFLayout.Conceptos.ColorNormal, PDFLayout.Conceptos.ColorFondo, pdt_BorderAll, 1, PDFLayout.Conceptos.ColorBorde, 2, 0, 2, 2))
                ' Items whose discount is -1 still get a cell, printed as zero. This keeps the row
                ' at eight cells even when the discount column is zero-width.
                If c.Conceptos(j).Descuento <> -1 Then
                    .AddCell(TextCell(Dec2Str(c.Conceptos(j).Descuento, DecimalDigits, CurrencySymbol, False), 2, 7, 0, PDFLayout.Conceptos.ColorNormal, PDFLayout.Conceptos.ColorFondo, pdt_BorderAll, 1, PDFLayout.Conceptos.ColorBorde, 2, 0, 2, 2))
                Else
                    .AddCell(TextCell(Dec2Str(0, DecimalDigits, CurrencySymbol, False), 2, 7, 0, PDFLayout.Conceptos.ColorNormal, PDFLayout.Conceptos.ColorFondo, pdt_BorderAll, 1, PDFLayout.Conceptos.ColorBorde, 2, 0, 2, 2))
                End If
                ' Looks up the tax-object key in the CFDI 4.0 catalogue. Nothing is handled on the
                ' next line.
                Dim ObjetoImp As CFDI4_0.Catalogos40.V4_c_ObjetoImp = CFDI4_0.Catalogos40.GetV4_c_ObjetoImp(c.Conceptos(j).ObjetoImp)
                ' The tax object key is followed by its catalogue description only when the lookup
                ' finds the key.
                .AddCell(TextCell(c.Conceptos(j).ObjetoImp & If(ObjetoImp Is Nothing, "", " - " & ObjetoImp.Descripcion), 1, 7, 0, PDFLayout.Conceptos.ColorNormal, PDFLayout.Conceptos.ColorFondo, pdt_BorderAll, 1, PDFLayout.Conceptos.ColorBorde, 2, 0, 2, 2))
                ' The amount is the eighth and last cell, which completes the row, so the next
                ' concept starts on a new row.
                .AddCell(TextCell(Dec2Str(c.Conceptos(j).Importe, DecimalDigits, CurrencySymbol, False), 2, 7, 0, PDFLayout.Conceptos.ColorNormal, PDFLayout.Conceptos.ColorFondo, pdt_BorderAll, 1, PDFLayout.Conceptos.ColorBorde, 2, 0, 2, 2))
            Next

            ' TotalHeight can be read here because the width is locked. The extra 7 matches
            ' SpacingBefore, so the stored height includes the gap above the table.
            TblConceptosHeight = .TotalHeight + 7
        End With
        ' The caller receives the table. TblConceptosHeight, set just above, is class state and is
        ' current only after this call returns.
        Return pdt
    End Function

End Class
