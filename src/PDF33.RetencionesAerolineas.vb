' Renders two CFDI complements as iTextSharp tables for the partial PDF33 class: a retention
' document's period, key and withheld taxes, and an airline complement's TUA charge and other
' charges. Each function builds an outer PdfPTable and nests subtables into it. Each subtable
' opens with a title cell spanning all its columns, then fills cells left to right, so every row
' has to supply exactly as many cells as there are columns. Labels switch between Spanish and
' English through the shared Lang setting, borders and colours come from PDFLayout, and amounts go
' through Dec2Str with the class-wide DecimalDigits and CurrencySymbol. Optional sections are
' appended only when their lists exist and are non-empty, so the returned table may hold just the
' header block.
Imports System.Xml.Serialization
Imports CALNOFEN.DescargaDesk.CFDI3_3
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.xml
Imports System.Web


Imports Bytescout.BarCode


Partial Public Class PDF33

#Region "Retenciones"

    ''' <summary>
    ''' Builds the retention block in two stages: a label/value subtable for the period, issue date
    ''' and retention key, then a four-column subtable of withheld taxes. c.Periodo and c.Totales
    ''' are read without null checks, so both must be present.
    ''' </summary>
    Private Function GetPdfRetencionData(c As Retenciones1) As PdfPTable

        ' The border mask is computed once and passed to every layout-styled cell, so a single
        ' PDFLayout switch turns borders on or off for the whole block.
        Dim B As Integer = If(PDFLayout.ComplementosEtiquetas.Bordes = True, ALLBORDERS, NOBORDERS)

        Dim t As PdfPTable = NewPdfTable(572, Nothing, 7, 0, False)
        With t
            ' Two columns, 100 and 472 wide, total the 572 used by the outer table; each following
            ' pair of AddCell calls is one label cell and one value cell.
            Dim subtabla As PdfPTable = NewPdfTable(572, {100, 600 - 128}, 0, 0, False)
            With subtabla
                ' The title spans .NumberOfColumns, so it fills a full row by itself and the
                ' label/value pairs start on a fresh row.
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "RETENCIÓN", "RETENTION"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, B, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Mes Inicial", "Initial Month"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, B, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(c.Periodo.MesIni, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, B, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Mes Final", "Final Month"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, B, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(c.Periodo.MesFin, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, B, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Ejercicio Fiscal", "Year"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, B, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(c.Periodo.Ejerc, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, B, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Fecha Expedición", "Exp. date"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, B, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(c.FechaExp, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, B, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                ' The catalog lookup may return Nothing; in that case the description falls back
                ' to an empty string rather than failing.
                Dim CATImp As DBCatalogos.c_Retenciones = DBCatalogos.GetRetenciones(c.CveRetenc)
                Dim descImp As String = If(CATImp IsNot Nothing, CATImp.Descripcion, "")
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Clave Retención", "Retention Key"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, B, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                ' With no catalog match the value still shows the raw key. For example, key "14"
                ' with no entry renders as "14 - ".
                .AddCell(TextCell(c.CveRetenc + " - " + descImp, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, B, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                ' This row pair appears only when a description is given, so the subtable has one
                ' row fewer without it; both cells are added or skipped together to keep the two
                ' columns aligned.
                If Not String.IsNullOrEmpty(c.DescRetenc) Then
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Descripción Retención", "Retention Description"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, B, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(c.DescRetenc, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, B, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If

            End With
            ' The first subtable is always appended. The tax subtable below is appended only when
            ' there are withheld taxes.
            .AddCell(subtabla)
        End With

        With t

            ' Four equal columns of 143 (572 in total): base, tax, payment type and amount.
            Dim subtabla As PdfPTable = NewPdfTable(572, {143, 143, 143, 143}, 7, 0, False)
            With subtabla

                ' Nothing and an empty list are both treated as "no taxes". The title, the header
                ' row and the subtable itself are then all skipped.
                If c.Totales.ImpRetenidos IsNot Nothing Then
                    If (c.Totales.ImpRetenidos.Count > 0) Then

                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "IMPUESTOS", "TAXES"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, B, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Base Retención", "Retention Base"), 1, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, B, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Impuesto", "Tax"), 1, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, B, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo Pago Retención", "Retention Payment Type"), 1, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, B, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Monto Retención", "Retention Amount"), 2, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, B, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                        ' Each tax contributes exactly four cells, one per column. Every branch
                        ' below adds a placeholder " " cell when a value is missing, so later
                        ' cells do not shift into the wrong column.
                        For Each imp As ImpRetenidos In c.Totales.ImpRetenidos


                            ' A base of zero or less is shown as a blank cell rather than a
                            ' formatted zero.
                            If imp.BaseRet > 0 Then
                                .AddCell(TextCell(Dec2Str(imp.BaseRet, DecimalDigits, CurrencySymbol, False), 1, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, B, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                            Else
                                .AddCell(TextCell(" ", 1, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, B, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If

                            ' The catalog key is the tax code with a "0" prefixed, e.g. code "2"
                            ' is looked up as "02". The lookup runs even for an empty code, but
                            ' its result is then unused because the blank branch below is taken.
                            Dim CATImp As DBCatalogos.c_Impuesto = DBCatalogos.GetImpuesto("0" & imp.Impuesto)
                            Dim descImp As String = If(CATImp IsNot Nothing, CATImp.Descripcion, "")
                            ' CStr2 with a "" default lets a missing code fall to the blank-cell
                            ' branch.
                            If Utilities.CStr2(imp.Impuesto, "") <> "" Then
                                .AddCell(TextCell(imp.Impuesto + " - " + descImp, 1, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, B, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Else
                                .AddCell(TextCell(" ", 1, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, B, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                            End If

                            ' In Visual Basic, comparing a string to "" treats Nothing as equal to
                            ' "", so a missing payment type also yields the blank cell.
                            If imp.TipoPagoRet <> "" Then
                                .AddCell(TextCell(imp.TipoPagoRet, 1, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, B, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Else
                                .AddCell(TextCell(" ", 1, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, B, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                            ' The amount is always printed, including zero, unlike the base above.
                            .AddCell(TextCell(Dec2Str(imp.montoRet, DecimalDigits, CurrencySymbol, False), 2, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, B, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Next

                        ' The tax subtable is added through t explicitly because the inner With
                        ' block refers to subtabla.
                        t.AddCell(subtabla)

                    End If
                End If
            End With
        End With

        ' The returned table holds one or two nested subtables, depending on whether any taxes
        ' were present.
        Return t


    End Function

#End Region

#Region "Complemento Aerolineas"

    ''' <summary>
    ''' Builds the airline block: a TUA row, then an optional charges list with a total.
    ''' c.Complemento.Aerolineas is dereferenced without a check, so callers must pass a document
    ''' that carries this complement.
    ''' </summary>
    Private Function GetPdfAerolineas(c As CFDI3_3.Comprobante33) As PdfPTable

        Dim B As Integer = If(PDFLayout.ComplementosEtiquetas.Bordes = True, ALLBORDERS, NOBORDERS)

        Dim t As PdfPTable = NewPdfTable(572, Nothing, 0, 0, False)
        With t
            ' The columns are 50 and 472 wide, totalling 572: a narrow label column next to a wide
            ' value column.
            Dim subtabla As PdfPTable = NewPdfTable(572, {50, 522}, 0, 0, False)
            With subtabla
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "AEROLÍNEAS", "AIRLINES"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, B, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                .AddCell(TextCell("TUA", 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, B, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                ' TUA is printed even when zero, since no condition guards this row.
                .AddCell(TextCell(Dec2Str(c.Complemento.Aerolineas.TUA, DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, B, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End With
            .AddCell(subtabla)
        End With


        ' The three nested checks cover a missing OtrosCargos element, a missing list and an empty
        ' list; in any of these cases the section is omitted entirely.
        If c.Complemento.Aerolineas.OtrosCargos IsNot Nothing Then
            If c.Complemento.Aerolineas.OtrosCargos.ListaCargos IsNot Nothing Then
                If (c.Complemento.Aerolineas.OtrosCargos.ListaCargos.Count > 0) Then

                    ' Two columns of 286 each, written as 143 * 2 to match the 572 total used
                    ' elsewhere.
                    Dim ts As PdfPTable = NewPdfTable(572, {143 * 2, 143 * 2}, 7, 0, False)
                    With ts
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "OTROS CARGOS", "OTHER LOADS"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, B, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Código Cargo", "Load Code"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, B, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Importe", "Amount"), 2, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, B, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                        ' Each charge adds exactly two cells, code then formatted amount, so every
                        ' charge fills one row.
                        For Each Imp As Cargo In c.Complemento.Aerolineas.OtrosCargos.ListaCargos
                            .AddCell(TextCell(Imp.CodigoCargo, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, B, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(Dec2Str(Imp.Importe, DecimalDigits, CurrencySymbol, False), 2, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, B, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Next
                        ' The total row uses fixed black-on-white colours with border value 0
                        ' instead of the PDFLayout styles and mask used above, so it looks
                        ' different from the charge rows whatever the layout setting.
                        .AddCell(TextCell("Total", 0, 7, 1, BLACK, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
                        ' The total comes from the TotalCargos field as stored in the document; it
                        ' is not summed from the listed charges, so the two can differ if the
                        ' source data differs.
                        .AddCell(TextCell(Dec2Str(c.Complemento.Aerolineas.OtrosCargos.TotalCargos, DecimalDigits, CurrencySymbol, False), 2, 7, 0, BLACK, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
                    End With
                    ' The charges table is appended to t as a second row under the TUA subtable.
                    t.AddCell(ts)
                End If
            End If
        End If

        ' The returned table holds the TUA subtable, plus the charges table when charges exist.
        Return t


    End Function

#End Region


End Class
