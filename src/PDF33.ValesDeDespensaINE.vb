' Builds the PDF blocks that print two CFDI 3.3 complements, pantry vouchers and INE, inside the
' partial PDF33 class. Each function takes a Comprobante33 and creates an outer table 572 points
' wide. It fills nested grids whose column widths add up to that same width, adds each grid to the
' outer table as a cell, and returns the outer table. Labels switch between Spanish and English on
' Me.Lang, while borders and colours come from PDFLayout.ComplementosEtiquetas and
' ComplementosEtiquetasTitulos. Cells are added in strict row order, so a blank cell is pushed
' wherever a value is missing.
Imports CALNOFEN.DescargaDesk.CFDI3_3
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html

Partial Public Class PDF33

    ''' <summary>
    ''' Reads c33.Complemento.ValesDeDespensa without a Nothing check, so it must only be called
    ''' when that complement is present. Returns one outer table holding a summary grid and, when
    ''' there are concepts, a detail grid below it.
    ''' </summary>
    Private Function GetPdfValesDeDespensa(c33 As Comprobante33) As PdfPTable
        ' One border setting, taken from the label layout, is reused for every cell in both grids,
        ' including the title cells that otherwise use the title colours.
        Dim bordes As Integer = If(PDFLayout.ComplementosEtiquetas.Bordes, ALLBORDERS, NOBORDERS)
        ' 100 * 5.72 gives 572 points. The nested grids below use column widths that sum to this
        ' value, e.g. 190 + 190 + 192 = 572, so they span the outer table's full width.
        Dim pt2 As PdfPTable = NewPdfTable(100 * 5.72!, Nothing, 0, 0, False)
        With pt2
            ' Three columns. The title, then three headers, three values and the total row all
            ' fall into these columns in the order the cells are added.
            Dim grd As PdfPTable = NewPdfTable(100 * 5.72!, {190, 190, 192}, 0, 0, False)
            With grd
                'Titulo
                .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "VALES DE DESPENSA", "PANTRY VOUCHERS"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                'Encabezados Comprobante
                .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Tipo Operación", "Operation Type"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Registro patronal", "Employer Registration"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Número de Cuenta", "Account Number"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                'Datos Comprobante
                If CStr2(c33.Complemento.ValesDeDespensa.tipoOperacion, "") <> "" Then
                    ' PdfPTable places cells left to right and wraps after the last column, so
                    ' values must follow the header order above: operation type, employer
                    ' registration, account number.
                    .AddCell(TextCell(c33.Complemento.ValesDeDespensa.tipoOperacion, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                Else
                    ' A single space keeps the count at three cells per row when the value is
                    ' empty. Leaving the cell out would shift every later value one column to the
                    ' left, under the wrong header.
                    .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
                If CStr2(c33.Complemento.ValesDeDespensa.registroPatronal, "") <> "" Then
                    .AddCell(TextCell(c33.Complemento.ValesDeDespensa.registroPatronal, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                Else
                    .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
                If CStr2(c33.Complemento.ValesDeDespensa.numeroDeCuenta, "") <> "" Then
                    .AddCell(TextCell(c33.Complemento.ValesDeDespensa.numeroDeCuenta, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                Else
                    .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
                'Total
                .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                ' Total row: a blank first column, the label in the second and the amount in the
                ' third. These 1 + 1 + 1 cells complete the last row of the grid. The label text
                ' is the same in both languages.
                .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Total", "Total"), 2, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                If CStr2(c33.Complemento.ValesDeDespensa.total, "") <> "" Then
                    ' Dec2Str formats the total with the class's DecimalDigits and CurrencySymbol,
                    ' the same call used for each concept amount below, so both amounts read
                    ' alike.
                    .AddCell(TextCell(Dec2Str(c33.Complemento.ValesDeDespensa.total, DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                Else
                    .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
            End With
            ' The summary grid is added as a single cell of the outer table only after all its
            ' rows are filled.
            .AddCell(grd)

            ' The detail grid is built only when the concept list exists and has at least one
            ' entry. Otherwise the returned table holds just the summary grid.
            If Not c33.Complemento.ValesDeDespensa.Conceptos Is Nothing Then
                If c33.Complemento.ValesDeDespensa.Conceptos.Count > 0 Then
                    ' Seven widths summing to 572 (81 + 76 + 76 + 86 + 106 + 87 + 60) match the
                    ' seven headers and the seven cells added per concept. Adding or removing a
                    ' column means changing all three together.
                    Dim grd2 As PdfPTable = NewPdfTable(100 * 5.72!, {81, 76, 76, 86, 106, 87, 60}, 7, 0, False)
                    With grd2
                        'Titulos
                        .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "CONCEPTOS DE VALES DE DESPENSA", "CONCEPTS OF PANTRY VOUCHERS"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                        .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Identificador", "Identifier"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Fecha", "Date"), 1, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "RFC", "RFC"), 1, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "CURP", "CURP"), 1, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Nombre", "Name"), 1, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Núm. Seguridad Social", "Social Security Number"), 1, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Importe", "Amount"), 2, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                        ' Each concept adds exactly seven cells, filled or blank, so each concept
                        ' occupies one full row. For example, two concepts add 14 cells, forming
                        ' two complete rows below the headers.
                        For Each concepto As ConceptoVales In c33.Complemento.ValesDeDespensa.Conceptos
                            If CStr2(concepto.identificador, "") <> "" Then
                                .AddCell(TextCell(concepto.identificador, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Else
                                .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                            If CStr2(concepto.fecha, "") <> "" Then
                                ' {0:s} applies the sortable pattern yyyy-MM-ddTHH:mm:ss when
                                ' fecha holds a date value. A plain string value is passed through
                                ' unchanged, because String.Format ignores the specifier for
                                ' strings.
                                .AddCell(TextCell(String.Format("{0:s}", concepto.fecha), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Else
                                .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                            If CStr2(concepto.rfc, "") <> "" Then
                                .AddCell(TextCell(concepto.rfc, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Else
                                .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                            If CStr2(concepto.curp, "") <> "" Then
                                .AddCell(TextCell(concepto.curp, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Else
                                .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                            If CStr2(concepto.nombre, "") <> "" Then
                                .AddCell(TextCell(concepto.nombre, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Else
                                .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                            If CStr2(concepto.numSeguridadSocial, "") <> "" Then
                                .AddCell(TextCell(concepto.numSeguridadSocial, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Else
                                .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                            If CStr2(concepto.importe, "") <> "" Then
                                ' The amount passes the same second argument as the Amount header,
                                ' and it goes through Dec2Str like the summary total.
                                .AddCell(TextCell(Dec2Str(concepto.importe, DecimalDigits, CurrencySymbol, False), 2, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Else
                                .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                        Next
                    End With
                    ' Added after the loop, so the detail grid sits below the summary grid in the
                    ' outer table.
                    .AddCell(grd2)
                End If
            End If
        End With
        ' Returned whether or not the detail grid was added.
        Return pt2
    End Function
    ''' <summary>
    ''' Like the vouchers block, reads c33.Complemento.INE with no Nothing check, so INE must be
    ''' present. Produces a two-column key/value grid and an entity grid, both nested in one outer
    ''' table.
    ''' </summary>
    Private Function GetPdfINE(c33 As Comprobante33) As PdfPTable
        Dim bordes As Integer = If(PDFLayout.ComplementosEtiquetas.Bordes, ALLBORDERS, NOBORDERS)
        Dim pt2 As PdfPTable = NewPdfTable(100 * 5.72!, Nothing, 0, 0, False)
        With pt2
            ' Two columns of 100 + 472 = 572 points, a narrow label column and a wide value
            ' column, so every row is one label followed by its value.
            Dim grd As PdfPTable = NewPdfTable(100 * 5.72!, {100, 472}, 0, 0, False)
            With grd
                'Titulo
                .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "INE", "INE"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                'Encabezados Comprobante
                .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Tipo Proceso", "Process Type"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                ' TipoProceso is printed without the empty check used for the other fields, so its
                ' value cell is always added and the first label/value pair is always complete.
                .AddCell(TextCell(c33.Complemento.INE.TipoProceso, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                ' Optional rows add their label and value together or not at all, so the grid
                ' holds only whole pairs. With both optional values present it has a title plus
                ' three rows; with neither, a title plus one row.
                If CStr2(c33.Complemento.INE.Tipocomite, "") <> "" Then
                    .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Tipo Comité", "Type of Committee"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(c33.Complemento.INE.Tipocomite, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
                If CStr2(c33.Complemento.INE.IdContabilidad, "") <> "" Then
                    .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Id Contabilidad", "Accounting Id"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(c33.Complemento.INE.IdContabilidad, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
            End With
            ' The key/value grid goes into the outer table first, ahead of the entity grid.
            .AddCell(grd)

            ' Three columns of 190 + 191 + 191 = 572 points. This grid is created and added to the
            ' outer table even when there are no entities, in which case it holds no cells.
            Dim grd2 As PdfPTable = NewPdfTable(100 * 5.72!, {190, 191, 191}, 0, 0, False)
            With grd2
                ' The entity title and headers are written only when at least one entity exists,
                ' so an INE block without entities shows no header row for them.
                If Not c33.Complemento.INE.Entidad Is Nothing Then
                    If c33.Complemento.INE.Entidad.Count > 0 Then
                        'Titulos
                        .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "ENTIDADES", "ENTITIES"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                        .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Clave Entidad", "Entity Key"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Ámbito", "Ambit"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Contabilidad", "Accounting"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                        ' Each entity contributes exactly three cells: key, ambit and one combined
                        ' accounting cell. One entity therefore fills one row, and later entities
                        ' stay aligned.
                        For Each ent As Entidad In c33.Complemento.INE.Entidad
                            If CStr2(ent.ClaveEntidad, "") <> "" Then
                                .AddCell(TextCell(ent.ClaveEntidad, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Else
                                .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                            If CStr2(ent.Ambito, "") <> "" Then
                                .AddCell(TextCell(ent.Ambito, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Else
                                .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                            ' A missing accounting list and an empty one both end in a blank cell,
                            ' so the third column of the entity's row is always filled.
                            If Not ent.Contabilidad Is Nothing Then
                                If ent.Contabilidad.Count > 0 Then
                                    ' All accounting ids of one entity are joined into a single
                                    ' multi-line cell, not spread over one row each, so the
                                    ' three-cells-per-entity rule holds.
                                    Dim sb As New Text.StringBuilder

                                    For Each cont As Contabilidad In ent.Contabilidad
                                        ' AppendLine runs before each entry, so the text starts
                                        ' with a line break, which Trim removes when the cell is
                                        ' built. For example, ids A and B give a newline, "Id
                                        ' Contabilidad = A", a newline, "Id Contabilidad = B";
                                        ' after Trim two lines remain with no leading break.
                                        sb.AppendLine().Append(IIf(Me.Lang = LangSel.SPA, "Id Contabilidad = ", "Accounting Id = ")).Append(cont.IdContabilidad)
                                    Next

                                    .AddCell(TextCell(sb.ToString.Trim, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                Else
                                    .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                End If
                            Else
                                .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                        Next
                    End If
                End If
            End With
            ' Added once all entities have been written, placing the entity grid below the
            ' key/value grid.
            .AddCell(grd2)

        End With
        Return pt2
    End Function

End Class
