' Builds the two table sections that print the retirement-plans and payments-to-foreigners
' complements of a withholding document as iTextSharp tables. Each method follows the same steps:
' it picks a border mode from the layout settings, creates a two-column table 572 units wide, and
' adds a heading row. It then appends label and value pairs, one pair per field whose text is not
' empty. Labels switch between Spanish and English on the shared Lang setting, and amounts are
' formatted with the shared DecimalDigits and CurrencySymbol. In the foreign-payments table, code
' fields are expanded with descriptions looked up in DBCatalogos. Both methods only return the
' finished table, so the caller decides where it goes in the document.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports CALNOFEN.DescargaDesk.DB

Partial Public Class PDF33
#Region "Partial de plantilla"

#Region "plantilla de retenciones"

#Region "Complemento Retenciones"
#Region "Planes de retiros"

    ''' <summary>
    ''' Reads every field through c.Complemento.Planesderetiro without checking it for Nothing, so
    ''' it may only be called when the retirement-plans node is present. The order of the If blocks
    ''' below is the order the rows appear in the PDF.
    ''' </summary>
    Private Function GetPdfPlanesDeRetiro(c As Retenciones1) As PdfPTable
        ' Computed once and passed to every cell, heading included, so the single Bordes setting
        ' turns borders on or off for the whole table at once.
        Dim borde As Integer = If(PDFLayout.ComplementosEtiquetas.Bordes, ALLBORDERS, NOBORDERS)

        ' The column widths 172 and 400 add up to the 572 total, giving the label column about 30%
        ' of the width (172 / 572 ≈ 0.30) and the value column the rest.
        Dim tableE = NewPdfTable(572, New Single() {172, 400})
        With tableE
            ' The heading uses the Titulos colour set and is the only cell given the table's
            ' column count (2) as an extra final argument. Every other block adds exactly two
            ' cells, a label and a value, so rows stay aligned only while each field adds both
            ' together.
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "PLANES DE RETIRO", "RETIREMENT PLANS"), 1, 7, 1,
                              PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita,
                              PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, borde,
                              1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
            ' CStr2 with a "" fallback turns the field into text, and the pair is added only when
            ' that text is non-empty, so a missing field leaves no blank row.
            If CStr2(c.Complemento.Planesderetiro.SistemaFinanc, "") <> "" Then
                ' Label cells use ColorNegrita and pass 1 as the fourth argument. Value cells use
                ' ColorNormal and pass 0, and that argument is the only other difference between
                ' the two kinds of cell.
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Sistema Financiero", "Finance system"), 0, 7, 1,
                                  PDFLayout.ComplementosEtiquetas.ColorNegrita,
                                  PDFLayout.ComplementosEtiquetas.ColorFondo, borde,
                                  1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                ' Printed exactly as stored, with no number formatting, unlike the amount fields
                ' below.
                .AddCell(TextCell(c.Complemento.Planesderetiro.SistemaFinanc, 0, 7, 0,
                                  PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo,
                                  borde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
            End If

            ' The emptiness check screens out only blank text; a non-numeric value still passes it
            ' and reaches the CDec conversion.
            If CStr2(c.Complemento.Planesderetiro.MontTotAportAnioInmAnterior, "") <> "" Then
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Monto Total Aportaciones Año Inm. Ant.", "Total Amount Contributions Previous Year"), 0, 7, 1,
                                  PDFLayout.ComplementosEtiquetas.ColorNegrita,
                                  PDFLayout.ComplementosEtiquetas.ColorFondo, borde,
                                  1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))

                ' CDec parses the text using the current culture, so a value such as "1500.50" is
                ' read as a number and then rendered by Dec2Str with DecimalDigits places and
                ' CurrencySymbol. Text that cannot be parsed raises InvalidCastException, which
                ' aborts the whole table.
                .AddCell(TextCell(Dec2Str(CDec(c.Complemento.Planesderetiro.MontTotAportAnioInmAnterior), DecimalDigits, CurrencySymbol), 0, 7, 0,
                                  PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo,
                                  borde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))

            End If

            ' Same amount pattern as above: empty text skips the row, and otherwise the value goes
            ' through CDec and then Dec2Str.
            If CStr2(c.Complemento.Planesderetiro.MontIntRealesDevengAniooInmAnt, "") <> "" Then
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Monto Intereses Reales Deveng. Año Inm. Ant.", "Total Amount Accrued or Received Contributions Previous Year"), 0, 7, 1,
                                  PDFLayout.ComplementosEtiquetas.ColorNegrita,
                                  PDFLayout.ComplementosEtiquetas.ColorFondo, borde,
                                  1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))

                .AddCell(TextCell(Dec2Str(CDec(c.Complemento.Planesderetiro.MontIntRealesDevengAniooInmAnt), DecimalDigits, CurrencySymbol), 0, 7, 0,
                                  PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo,
                                  borde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))

            End If

            ' This flag is shown verbatim as text; it is neither translated by Lang nor converted.
            If CStr2(c.Complemento.Planesderetiro.HuboRetirosAnioInmAntPer, "") <> "" Then
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Hubo Retiros Año Inm. Ant. Per.", "There were Retreats the Previous Year Per."), 0, 7, 1,
                                  PDFLayout.ComplementosEtiquetas.ColorNegrita,
                                  PDFLayout.ComplementosEtiquetas.ColorFondo, borde,
                                  1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))

                ' Whatever text the node holds for the flag is printed as-is in the value column.
                .AddCell(TextCell(c.Complemento.Planesderetiro.HuboRetirosAnioInmAntPer, 0, 7, 0,
                                  PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo,
                                  borde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))

            End If

            ' This block and the next two handle the fields whose names end in Per or Anio…Ant.
            ' They form their own group, printed before the second withdrawal flag and amount
            ' further down.
            If CStr2(c.Complemento.Planesderetiro.MontTotRetiradoAnioInmAntPer, "") <> "" Then
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Monto Total Retirado Año Inm. Ant. Per.", "Total Amount Withdrawn Previous Year Per."), 0, 7, 1,
                                  PDFLayout.ComplementosEtiquetas.ColorNegrita,
                                  PDFLayout.ComplementosEtiquetas.ColorFondo, borde,
                                  1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))

                ' Uses the same CDec/Dec2Str path, so its culture and format rules match the other
                ' amounts.
                .AddCell(TextCell(Dec2Str(CDec(c.Complemento.Planesderetiro.MontTotRetiradoAnioInmAntPer), DecimalDigits, CurrencySymbol), 0, 7, 0,
                                  PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo,
                                  borde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))

            End If

            ' Its label is built from the same Lang switch; only the text differs from the
            ' neighbouring rows.
            If CStr2(c.Complemento.Planesderetiro.MontTotExentRetiradoAnioInmAnt, "") <> "" Then
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Monto Total Exento Retirado Año Inm. Ant.", "Total Amount Exempt Retired Previous Year Per."), 0, 7, 1,
                                  PDFLayout.ComplementosEtiquetas.ColorNegrita,
                                  PDFLayout.ComplementosEtiquetas.ColorFondo, borde,
                                  1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))

                .AddCell(TextCell(Dec2Str(CDec(c.Complemento.Planesderetiro.MontTotExentRetiradoAnioInmAnt), DecimalDigits, CurrencySymbol), 0, 7, 0,
                                  PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo,
                                  borde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))

            End If

            ' Each amount is checked and formatted on its own, so any subset of them can appear
            ' and no totals are computed here.
            If CStr2(c.Complemento.Planesderetiro.MontTotExedenteAnioInmAnt, "") <> "" Then
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Monto Total Excedente Año Inm. Ant.", "Total Amount Surplus Previous Year"), 0, 7, 1,
                                  PDFLayout.ComplementosEtiquetas.ColorNegrita,
                                  PDFLayout.ComplementosEtiquetas.ColorFondo, borde,
                                  1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))

                .AddCell(TextCell(Dec2Str(CDec(c.Complemento.Planesderetiro.MontTotExedenteAnioInmAnt), DecimalDigits, CurrencySymbol), 0, 7, 0,
                                  PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo,
                                  borde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))

            End If

            ' The second withdrawal flag, like the first, is printed as raw text when present.
            If CStr2(c.Complemento.Planesderetiro.HuboRetirosAnioInmAnt, "") <> "" Then
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Hubo Retiros Año Inm. Ant.", "There were Retreats the Previous Year"), 0, 7, 1,
                                  PDFLayout.ComplementosEtiquetas.ColorNegrita,
                                  PDFLayout.ComplementosEtiquetas.ColorFondo, borde,
                                  1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))

                .AddCell(TextCell(c.Complemento.Planesderetiro.HuboRetirosAnioInmAnt, 0, 7, 0,
                                  PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo,
                                  borde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))

            End If

            ' The last retirement row. Adding a field after it would add another label/value pair
            ' at the bottom of the table.
            If CStr2(c.Complemento.Planesderetiro.MontTotRetiradoAnioInmAnt, "") <> "" Then
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Monto Total Retirado Año Inm. Ant.", "Total Amount Retired Previous Year"), 0, 7, 1,
                                  PDFLayout.ComplementosEtiquetas.ColorNegrita,
                                  PDFLayout.ComplementosEtiquetas.ColorFondo, borde,
                                  1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))

                .AddCell(TextCell(Dec2Str(CDec(c.Complemento.Planesderetiro.MontTotRetiradoAnioInmAnt), DecimalDigits, CurrencySymbol), 0, 7, 0,
                                  PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo,
                                  borde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))

            End If

        End With

        ' The table is returned without being added to a document; placing it is left to the
        ' caller.
        Return tableE
    End Function

#End Region
#Region "Pagos a extranjeros"

    ''' <summary>
    ''' Renders up to three groups: the top-level flag, the Beneficiario node and the NoBeneficiario
    ''' node. The two nodes are checked for Nothing on their own, so either, both or neither may
    ''' appear. The Pagosaextranjeros node itself is read without a check and must be present.
    ''' </summary>
    Private Function GetPdfPagosaextranjeros(c As Retenciones1) As PdfPTable

        ' Same border rule as the retirement table, so both sections look alike under one setting.
        Dim borde As Integer = If(PDFLayout.ComplementosEtiquetas.Bordes, ALLBORDERS, NOBORDERS)

        ' The widths 200 and 372 again add up to 572, giving the label column about 35% of the
        ' width to fit the longer labels used here.
        Dim tableE = NewPdfTable(572, New Single() {200, 372})
        With tableE
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "PAGOS A EXTRANJEROS", "PAYMENTS TO FOREIGNERS"), 1, 7, 1,
                              PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita,
                              PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, borde,
                              1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

            ' The top-level flag is printed as raw text and appears before either sub-node's rows.
            If CStr2(c.Complemento.Pagosaextranjeros.EsBenefEfectDelCobro, "") <> "" Then

                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Es Benef. Efect. del Cobro", "Benef. Efect. of the Collection"), 0, 7, 1,
                                  PDFLayout.ComplementosEtiquetas.ColorNegrita,
                                  PDFLayout.ComplementosEtiquetas.ColorFondo, borde,
                                  1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))

                .AddCell(TextCell(c.Complemento.Pagosaextranjeros.EsBenefEfectDelCobro, 0, 7, 0,
                                  PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo,
                                  borde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
            End If

            ' This check guards all the property reads on Beneficiario below; when the node is
            ' absent, none of its rows are emitted.
            If c.Complemento.Pagosaextranjeros.Beneficiario IsNot Nothing Then

                ' The RFC and CURP rows are written on one line each but follow the same
                ' label/value pattern as the others.
                If CStr2(c.Complemento.Pagosaextranjeros.Beneficiario.RFC, "") <> "" Then
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Beneficiario RFC", "Beneficiary RFC"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                    .AddCell(TextCell(c.Complemento.Pagosaextranjeros.Beneficiario.RFC, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                End If

                If CStr2(c.Complemento.Pagosaextranjeros.Beneficiario.CURP, "") <> "" Then
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Beneficiario CURP", "Beneficiary CURP"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, borde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                    .AddCell(TextCell(c.Complemento.Pagosaextranjeros.Beneficiario.CURP, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, borde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                End If

                ' The name or company name is printed unchanged.
                If CStr2(c.Complemento.Pagosaextranjeros.Beneficiario.NomDenRazSocB, "") <> "" Then

                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Beneficiario Nombre, Denominación o Razón Social", "Beneficiary Name, Company Name"), 0, 7, 1,
                                      PDFLayout.ComplementosEtiquetas.ColorNegrita,
                                      PDFLayout.ComplementosEtiquetas.ColorFondo, borde,
                                      1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))

                    .AddCell(TextCell(c.Complemento.Pagosaextranjeros.Beneficiario.NomDenRazSocB, 0, 7, 0,
                                      PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo,
                                      borde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                End If

                ' Only non-empty text reaches the CInt conversion in the value cell below.
                If CStr2(c.Complemento.Pagosaextranjeros.Beneficiario.ConceptoPago, "") <> "" Then

                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Beneficiario Contribuyente Sujeto a Retención", "Taxpayer Beneficiary Subject to Withholding"), 0, 7, 1,
                                      PDFLayout.ComplementosEtiquetas.ColorNegrita,
                                      PDFLayout.ComplementosEtiquetas.ColorFondo, borde,
                                      1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))


                    ' The value shows the code followed by its catalog text, for example "3 - "
                    ' plus the Descripcion returned for 3. CInt converts the text to an integer,
                    ' rounding fractions to the nearest even number and throwing on non-numeric
                    ' text, so the stored code must be numeric.
                    .AddCell(TextCell(c.Complemento.Pagosaextranjeros.Beneficiario.ConceptoPago & " - " & DBCatalogos.GetOneRetencionTipoContribuyenteSujetoRetencion(CInt(c.Complemento.Pagosaextranjeros.Beneficiario.ConceptoPago)).Descripcion, 0, 7, 0,
                                      PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo,
                                      borde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))


                End If

                ' Printed verbatim as the last Beneficiario row.
                If CStr2(c.Complemento.Pagosaextranjeros.Beneficiario.DescripcionConcepto, "") <> "" Then

                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Beneficiario Descripción Concepto", "Beneficiary Concept Description"), 0, 7, 1,
                                      PDFLayout.ComplementosEtiquetas.ColorNegrita,
                                      PDFLayout.ComplementosEtiquetas.ColorFondo, borde,
                                      1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))

                    .AddCell(TextCell(c.Complemento.Pagosaextranjeros.Beneficiario.DescripcionConcepto, 0, 7, 0,
                                      PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo,
                                      borde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                End If

            End If

            ' Handled independently of Beneficiario, so its rows follow any Beneficiario rows in
            ' the same table.
            If c.Complemento.Pagosaextranjeros.NoBeneficiario IsNot Nothing Then

                ' Unlike ConceptoPago, the country code is passed to the catalog as text, with no
                ' numeric conversion.
                If CStr2(c.Complemento.Pagosaextranjeros.NoBeneficiario.PaisDeResidParaEfecFisc, "") <> "" Then

                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "País de Resid. Para Efec. Fisc.", "Country of Resid. For Effec. Fisc."), 0, 7, 1,
                                      PDFLayout.ComplementosEtiquetas.ColorNegrita,
                                      PDFLayout.ComplementosEtiquetas.ColorFondo, borde,
                                      1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))


                    ' Shows the code followed by the country description from GetOneRetencionPais,
                    ' joined by " - ".
                    .AddCell(TextCell(c.Complemento.Pagosaextranjeros.NoBeneficiario.PaisDeResidParaEfecFisc & " - " & DBCatalogos.GetOneRetencionPais(c.Complemento.Pagosaextranjeros.NoBeneficiario.PaisDeResidParaEfecFisc).Descripcion, 0, 7, 0,
                                      PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo,
                                      borde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))

                End If

                ' Uses the same catalog lookup as the Beneficiario concept, so both sections
                ' describe the same code the same way.
                If CStr2(c.Complemento.Pagosaextranjeros.NoBeneficiario.ConceptoPago, "") <> "" Then

                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Contribuyente Sujeto a Retención", "Beneficiary Subject to Withholding"), 0, 7, 1,
                                      PDFLayout.ComplementosEtiquetas.ColorNegrita,
                                      PDFLayout.ComplementosEtiquetas.ColorFondo, borde,
                                      1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))


                    ' The CInt and catalog rules are the same as for the Beneficiario concept
                    ' above: numeric text is required, and the output has the form "code -
                    ' description".
                    .AddCell(TextCell(c.Complemento.Pagosaextranjeros.NoBeneficiario.ConceptoPago & " - " & DBCatalogos.GetOneRetencionTipoContribuyenteSujetoRetencion(CInt(c.Complemento.Pagosaextranjeros.NoBeneficiario.ConceptoPago)).Descripcion, 0, 7, 0,
                                      PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo,
                                      borde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))

                End If

                ' The last NoBeneficiario row, printed as raw text.
                If CStr2(c.Complemento.Pagosaextranjeros.NoBeneficiario.DescripcionConcepto, "") <> "" Then

                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Descripción Concepto", "Concept Description"), 0, 7, 1,
                                      PDFLayout.ComplementosEtiquetas.ColorNegrita,
                                      PDFLayout.ComplementosEtiquetas.ColorFondo, borde,
                                      1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))


                    .AddCell(TextCell(c.Complemento.Pagosaextranjeros.NoBeneficiario.DescripcionConcepto, 0, 7, 0,
                                      PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo,
                                      borde, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                End If
            End If


            'End of rows
        End With

        ' The returned table holds the heading plus two cells for each field that was present, so
        ' with no fields it contains only the heading row.
        Return tableE
    End Function

#End Region
#End Region
#End Region

#End Region

End Class
