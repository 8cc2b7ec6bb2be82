Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports CALNOFEN.DescargaDesk.CFDI4_0


Partial Public Class PDF40

    ''' <summary>
    ''' Builds one table with a single 572-wide column that stacks a block for each payroll
    ''' complement of the receipt. Labels follow Lang, and label borders follow the layout setting.
    ''' </summary>
    Private Function GetPdfNomina(ByVal c As Comprobante40) As PdfPTable

        ' cx is declared once for the whole method and reset only before the payments table. On
        ' the second and later payroll entries the employee table starts from the previous
        ' payments count, but that count is even, so r still comes out 0.
        Dim cx As Integer = 0
        ' Applies to label and value cells only. Footer totals and gutter cells always use
        ' NOBORDERS.
        Dim tblBorders As Integer = If(PDFLayout.ComplementosEtiquetas.Bordes, ALLBORDERS, NOBORDERS)

        ' tPage has a single column, so every AddCell on it starts and completes a new row. The
        ' heading, issuer, employee and payments, outsourcing, perception, pension and severance,
        ' deduction, disability and other-payment tables therefore stack vertically in exactly the
        ' order they are added, for one complement after another.
        Dim tPage As PdfPTable = NewPdfTable(572, {572}, 0, 0, False)
        ' Declared outside the loop so its value carries from one complement to the next, which is
        ' what gives the headings consecutive numbers instead of restarting at 1 for each
        ' complement.
        Dim noNomina As Integer = 0

        ' Each payroll complement adds its blocks to tPage in a fixed order: optional heading,
        ' issuer, employee and payments, outsourcing, perceptions, pension and severance,
        ' deductions, disabilities, other payments.
        For Each noml As Nomina1_2 In c.Complemento.Nomina

            ' The numbered heading appears only when the receipt carries more than one payroll
            ' complement. Numbering starts at 1 and follows list order.
            If c.Complemento.Nomina.Count > 1 Then
                ' Incremented before the heading text is built, so the first heading already shows
                ' 1 rather than 0, and each later complement shows the next number.
                noNomina += 1
                ' The heading gets its own one-column table, which is then added to tPage as one
                ' full-width row sitting above the blocks of this complement.
                Dim tblNomina As PdfPTable = NewPdfTable(572, {572}, 0, 0, False)

                With tblNomina
                    ' The number is concatenated into the text. With two complements the headings
                    ' read "NÓMINA 1" and "NÓMINA 2" in Spanish, or "PAYROLL RECEIPT 1" and
                    ' "PAYROLL RECEIPT 2" in English. Like every block title below, it takes its
                    ' colors from ComplementosEtiquetasTitulos rather than from
                    ' ComplementosEtiquetas.
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "NÓMINA " & noNomina, "PAYROLL RECEIPT " & noNomina), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                End With

                ' Added before any other block of this complement, so the numbered heading sits
                ' directly above that complement's issuer data, or above its employee and payments
                ' row when there is no issuer block.
                tPage.AddCell(tblNomina)
            End If

            'Emisor
            If noml.EmisorNomina1_2 IsNot Nothing AndAlso
                (CStr2(noml.EmisorNomina1_2.CURP, "") <> "" OrElse
                CStr2(noml.EmisorNomina1_2.RegistroPatronal, "") <> "" OrElse
                CStr2(noml.EmisorNomina1_2.RfcPatronOrigen, "") <> "" OrElse
                noml.EmisorNomina1_2.EntidadSNCF IsNot Nothing) Then
                ' The issuer block is built only when at least one of the four fields is present.
                ' Each row is checked again on its own, so an absent field leaves no row.
                Dim tblEmisor As PdfPTable = NewPdfTable(572, {150, 422}, 0, 0, False)

                ' Two columns, a 150 label and a 422 value, together fill the 572 width. Every
                ' field adds exactly one label and one value, so each field is one complete row
                ' and no filler cell is needed at the end.
                With tblEmisor
                    ' Passing .NumberOfColumns as the last argument lets the title fill the whole
                    ' first row of the issuer table, while the label and value cells below pass 1
                    ' and take one column each.
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "EMISOR", "ISSUER"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                    ' CURP is tested again here even though the outer condition already looked at
                    ' it. The outer test only needs one of the four fields, so any single field
                    ' may still be empty at this point.
                    If CStr2(noml.EmisorNomina1_2.CURP, "") <> "" Then
                        ' The label "Curp" is the same in both languages, so it is a plain literal
                        ' rather than an IIf choice.
                        .AddCell(TextCell("Curp", NOALIGN, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        ' The value cell uses ColorNormal while its label uses ColorNegrita, the
                        ' pairing used for the label and value rows of the issuer, employee and
                        ' payments tables.
                        .AddCell(TextCell(noml.EmisorNomina1_2.CURP, NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If

                    If CStr2(noml.EmisorNomina1_2.RegistroPatronal, "") <> "" Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "RegistroPatronal", "Employer Registration"), NOALIGN, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(noml.EmisorNomina1_2.RegistroPatronal, NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If

                    If CStr2(noml.EmisorNomina1_2.RfcPatronOrigen, "") <> "" Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "RfcPatronOrigen", "RFC Pattern Origin"), NOALIGN, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(noml.EmisorNomina1_2.RfcPatronOrigen, NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If

                    ' When EntidadSNCF exists, its two rows are checked separately, so the block
                    ' can show one of them, both or neither. If neither appears and CURP,
                    ' RegistroPatronal and RfcPatronOrigen are all empty, the outer test was
                    ' satisfied by EntidadSNCF alone and the issuer table holds only its title.
                    If noml.EmisorNomina1_2.EntidadSNCF IsNot Nothing Then

                        ' OrigenRecurso uses the same CStr2 test against an empty string as the
                        ' three issuer fields above, so only a non-empty origin adds a row.
                        If CStr2(noml.EmisorNomina1_2.EntidadSNCF.OrigenRecurso, "") <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "EntidadSNCF - OrigenRecurso", "SNCF Entity - Resource Origin"), NOALIGN, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' The catalog lookup runs only once OrigenRecurso is known to be
                            ' non-empty. A code with no catalog match still prints, as the code
                            ' followed by " - " and nothing after it.
                            Dim itemOR = DBCatalogos.GetOrigenRecurso(noml.EmisorNomina1_2.EntidadSNCF.OrigenRecurso)
                            Dim orr As String = If(itemOR IsNot Nothing, itemOR.Descripcion, "")
                            ' The raw code and the catalog description are joined with " - ", so a
                            ' code X whose catalog description is D prints as "X - D".
                            .AddCell(TextCell(noml.EmisorNomina1_2.EntidadSNCF.OrigenRecurso & " - " & orr, NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If

                        ' A value of -1 is treated as "not supplied", here and for the wage and
                        ' total fields below. A real 0 is still printed.
                        If CDec2(noml.EmisorNomina1_2.EntidadSNCF.MontoRecursoPropio, 0) <> -1 Then
                            ' This row depends only on the amount, not on OrigenRecurso, so an
                            ' entity that carries an amount but no origin still shows the amount
                            ' row on its own.
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "EntidadSNCF - MontoRecursoPropio", "SNCF Entity - Amount Own Resource"), NOALIGN, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' Formatted with the shared DecimalDigits and CurrencySymbol, the same
                            ' pair passed to Dec2Str for every amount in this method, so issuer,
                            ' wage, total and row amounts all read alike.
                            .AddCell(TextCell(Dec2Str(noml.EmisorNomina1_2.EntidadSNCF.MontoRecursoPropio, DecimalDigits, CurrencySymbol, False), NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If

                    End If

                End With
                ' Added to tPage only inside the outer If, so a complement with no issuer data
                ' goes straight from its heading, or from the previous complement's last block, to
                ' the employee and payments row.
                tPage.AddCell(tblEmisor)

            End If

            ' Three columns: employee block, a 2-wide gutter, payments block.
            Dim tblPrincipal As PdfPTable = NewPdfTable(572, {284, 2, 284}, 0, 0, False)

            With tblPrincipal

                ' Its columns, 84 and 200, add up to 284, the width of the left column of
                ' tblPrincipal that receives this table.
                Dim tblPersona As PdfPTable = NewPdfTable(284, {84, 200}, 0, 0, False)

                With tblPersona
                    ' The EMPLEADO title spans both columns and is not counted in cx; only the
                    ' label and value pairs below are counted.
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "EMPLEADO", "EMPLOYEE"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))


                    ' Employee number and CURP are always printed, even when empty; the rows after
                    ' them are optional.
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "No. Empleado", "Employee No."), NOALIGN, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    ' ReceptorNomina1_2 is read here without a null check, so each payroll
                    ' complement passed in must carry a receptor node or this line throws and the
                    ' whole build stops.
                    .AddCell(TextCell(noml.ReceptorNomina1_2.NumEmpleado, NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    ' Each label and value pair adds two cells, and cx mirrors that count so the
                    ' remainder computed after the last row reflects how many cells this table
                    ' received.
                    cx += 2
                    .AddCell(TextCell("Curp", NOALIGN, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(noml.ReceptorNomina1_2.CURP, NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    cx += 2


                    ' String.IsNullOrEmpty treats both Nothing and an empty string as missing, so
                    ' a social security number of "" leaves no row at all, neither label nor
                    ' value.
                    If Not String.IsNullOrEmpty(noml.ReceptorNomina1_2.NumSeguridadSocial) Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "No. Seguro Social", "Social Security No."), NOALIGN, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(noml.ReceptorNomina1_2.NumSeguridadSocial, NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        cx += 2
                    End If

                    ' FechaInicioRelLaboral is a Date, since it takes a format string, so
                    ' comparing it with Nothing skips Date.MinValue, the value of an unset Date.
                    If noml.ReceptorNomina1_2.FechaInicioRelLaboral <> Nothing Then
                        ' The label is added only after the date check passes, so an unset date
                        ' leaves neither the label nor an empty value cell behind.
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Fecha Inicio Rel. Laboral", "Start Date of Work Relationship"), NOALIGN, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        ' The pattern is day-first in both languages. In a .NET custom format "/"
                        ' is replaced by the current culture's date separator, so the printed
                        ' separator follows the machine's culture.
                        .AddCell(TextCell(CStr2(noml.ReceptorNomina1_2.FechaInicioRelLaboral.ToString("dd/MM/yyyy"), ""), NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        cx += 2
                    End If

                    ' Antiguedad is printed as the stored text, with no conversion, catalog lookup
                    ' or formatting applied to it.
                    If Not String.IsNullOrEmpty(noml.ReceptorNomina1_2.Antiguedad) Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Antigüedad", "Antiquity"), NOALIGN, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(noml.ReceptorNomina1_2.Antiguedad, NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        cx += 2
                    End If

                    ' Printed even when the code is empty. When the catalog lookup returns Nothing
                    ' the description is empty, so code 99 with no match reads "99 - ". Every
                    ' catalog lookup below follows the same pattern.
                    Dim itemT As DBCatalogos.c_TipoContrato = DBCatalogos.GetTipoContrato(noml.ReceptorNomina1_2.TipoContrato)
                    Dim tc As String = If(itemT IsNot Nothing, itemT.Descripcion, "")
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo Contrato", "Type of Contract"), NOALIGN, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(noml.ReceptorNomina1_2.TipoContrato & " - " & tc, NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    cx += 2

                    ' Sindicalizado is shown exactly as stored; no catalog or translation is
                    ' applied to it in either language, so the value reads the same in both.
                    If Not String.IsNullOrEmpty(noml.ReceptorNomina1_2.Sindicalizado) Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Sindicalizado", "Syndicated"), NOALIGN, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(noml.ReceptorNomina1_2.Sindicalizado, NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        cx += 2
                    End If

                    If Not String.IsNullOrEmpty(noml.ReceptorNomina1_2.TipoJornada) Then
                        ' Unlike TipoContrato and TipoRegimen, this lookup only runs when
                        ' TipoJornada is non-empty, so an empty value produces neither a lookup
                        ' nor a row.
                        Dim itemJ As DBCatalogos.c_TipoJornada = DBCatalogos.GetTipoJornada(noml.ReceptorNomina1_2.TipoJornada)
                        Dim tj As String = If(itemJ IsNot Nothing, itemJ.Descripcion, "")
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo Jornada", "Type of Working Day"), NOALIGN, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(noml.ReceptorNomina1_2.TipoJornada & " - " & tj, NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        cx += 2
                    End If

                    ' TipoRegimen has no emptiness check, so like TipoContrato its row is added
                    ' even when the code is empty, and the cell then shows " - " followed by
                    ' whatever the lookup returns.
                    Dim itemR As DBCatalogos.c_TipoRegimen = DBCatalogos.GetTipoRegimen(noml.ReceptorNomina1_2.TipoRegimen)
                    Dim tr As String = If(itemR IsNot Nothing, itemR.Descripcion, "")
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo Régimen", "Type of Regime"), NOALIGN, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(noml.ReceptorNomina1_2.TipoRegimen & " - " & tr, NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    cx += 2

                    ' Department and, below it, job title are free text, printed without any
                    ' catalog lookup and only when non-empty.
                    If Not String.IsNullOrEmpty(noml.ReceptorNomina1_2.Departamento) Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Departamento", "Department"), NOALIGN, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(noml.ReceptorNomina1_2.Departamento, NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        cx += 2
                    End If

                    If Not String.IsNullOrEmpty(noml.ReceptorNomina1_2.Puesto) Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Puesto", "Job"), NOALIGN, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(noml.ReceptorNomina1_2.Puesto, NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        cx += 2
                    End If

                    ' The lookup runs even for an empty RiesgoPuesto; only the check below decides
                    ' whether the row appears.
                    Dim itemRP As DBCatalogos.c_RiesgoPuesto = DBCatalogos.GetRiesgoPuesto(noml.ReceptorNomina1_2.RiesgoPuesto)
                    Dim rp As String = If(itemRP IsNot Nothing, itemRP.Descripcion, "")
                    ' Only this check decides whether the risk row is added; when RiesgoPuesto is
                    ' empty, rp has been computed but is not used.
                    If Not String.IsNullOrEmpty(noml.ReceptorNomina1_2.RiesgoPuesto) Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Riesgo Puesto", "Job Risk"), NOALIGN, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(noml.ReceptorNomina1_2.RiesgoPuesto & " - " & rp, NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        cx += 2
                    End If

                    If Not String.IsNullOrEmpty(noml.ReceptorNomina1_2.Banco) Then
                        ' The bank catalog is consulted only for a non-empty code, so the cell
                        ' reads "code - description", or "code - " when the catalog has no entry
                        ' for that code.
                        Dim itemBN As DBCatalogos.c_Banco = DBCatalogos.GetBanco(noml.ReceptorNomina1_2.Banco)
                        Dim bn As String = If(itemBN IsNot Nothing, itemBN.Descripcion, "")
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Banco", "Bank"), NOALIGN, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(noml.ReceptorNomina1_2.Banco & " - " & bn, NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        cx += 2
                    End If

                    ' The account number is printed as stored, with no grouping or other
                    ' formatting applied.
                    If Not String.IsNullOrEmpty(noml.ReceptorNomina1_2.CuentaBancaria) Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Cuenta Bancaria", "Bank Account"), NOALIGN, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(noml.ReceptorNomina1_2.CuentaBancaria, NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        cx += 2
                    End If

                    ' cx only ever grows in steps of 2 and tblPersona has two columns, so r is
                    ' always 0 and this loop adds exactly one blank cell.
                    Dim r As Integer = CInt(cx Mod .NumberOfColumns)

                    ' The loop bounds include r itself, so the loop runs r + 1 times: once when r
                    ' is 0 and twice when r is 1.
                    For d As Integer = 0 To r
                        ' Space(1) gives a one-space string, and the filler uses the same colors,
                        ' border setting and border color as the value cells, so it matches the
                        ' rows above it.
                        .AddCell(TextCell(Space(1), NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    Next
                End With
                ' The employee table becomes the first of the three cells that make up
                ' tblPrincipal's only row.
                .AddCell(tblPersona)
                ' Fills the 2-wide middle column so tblPagos lands in the right-hand column.
                .AddCell(TextCell("", NOALIGN, 7, NOFORMAT, BLACK, WHITE, NOBORDERS, 1, GRAY, 2, 0, 2, 2, 1))

                ' Its columns, 100 and 186, add up to the 286 passed as its width; this table
                ' becomes the third cell of tblPrincipal, after the gutter.
                Dim tblPagos As PdfPTable = NewPdfTable(286, {100, 186}, 0, 0, True)

                With tblPagos
                    ' Restarts the cell count for the payments table.
                    cx = 0
                    ' The PAGOS title spans both columns and, like the employee title, is not
                    ' counted in cx.
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "PAGOS", "PAYMENTS"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                    ' TipoNomina is read from the payroll node itself, while the payment frequency
                    ' and the wage fields further down come from ReceptorNomina1_2.
                    Dim itemTN As DBCatalogos.c_TipoNomina = DBCatalogos.GetTipoNomina(noml.TipoNomina)
                    Dim ntn As String = If(itemTN IsNot Nothing, itemTN.Descripcion, "")
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo Nómina", "Payroll type"), NOALIGN, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(noml.TipoNomina & " - " & ntn, NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    cx += 2

                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Fecha de Pago", "Payment date"), NOALIGN, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    ' Unlike the start date of the employment relationship, the payment date and
                    ' the two period dates below have no check against an unset value, so their
                    ' three rows are added for every complement.
                    .AddCell(TextCell(CStr2(noml.FechaPago.ToString("dd/MM/yyyy"), ""), NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    cx += 2

                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Fecha Inicial Pago", "Initial Payment Date"), NOALIGN, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(CStr2(noml.FechaInicialPago.ToString("dd/MM/yyyy"), ""), NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    cx += 2

                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Fecha Final Pago", "Final Payment Date"), NOALIGN, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(CStr2(noml.FechaFinalPago.ToString("dd/MM/yyyy"), ""), NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    cx += 2

                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Num. Días Pagados", "Days Paid"), NOALIGN, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    ' NumDiasPagados goes through CStr2 with an empty fallback rather than
                    ' Dec2Str, so it does not get the currency formatting used for the amounts.
                    .AddCell(TextCell(CStr2(noml.NumDiasPagados, ""), NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    cx += 2

                    ' PeriodicidadPago has no emptiness check and is looked up in its catalog the
                    ' same way as TipoNomina, so its row appears for every complement.
                    Dim itemPP As DBCatalogos.c_PeriodicidadPago = DBCatalogos.GetPeriodicidadPago(noml.ReceptorNomina1_2.PeriodicidadPago)
                    Dim pp As String = If(itemPP IsNot Nothing, itemPP.Descripcion, "")
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Periodicidad Pago", "Payment Frequency"), NOALIGN, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(noml.ReceptorNomina1_2.PeriodicidadPago & " - " & pp, NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    cx += 2

                    ' SalarioDiarioIntegrado is compared with -1 directly, not through CDec2 as
                    ' MontoRecursoPropio is in the issuer block.
                    If noml.ReceptorNomina1_2.SalarioDiarioIntegrado <> -1 Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Salario Diario Integrado", "Integrated Daily Wage"), NOALIGN, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(Dec2Str(noml.ReceptorNomina1_2.SalarioDiarioIntegrado, DecimalDigits, CurrencySymbol, False), NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        cx += 2
                    End If

                    ' SalarioBaseCotApor follows the same -1 rule but is checked independently of
                    ' the daily integrated wage, so either wage row can appear without the other.
                    If noml.ReceptorNomina1_2.SalarioBaseCotApor <> -1 Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Salario Base Cot. Apor.", "Base Salary Cot. Apor."), NOALIGN, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(Dec2Str(noml.ReceptorNomina1_2.SalarioBaseCotApor, DecimalDigits, CurrencySymbol, False), NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        cx += 2
                    End If

                    ' The federal entity key row has no emptiness check and shows only the stored
                    ' code; no catalog lookup is done for it.
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Clave Ent. Fed.", "Ent. Fed. Key"), NOALIGN, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                    .AddCell(TextCell(noml.ReceptorNomina1_2.ClaveEntFed, NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    cx += 2

                    ' Total Sueldos appears only when the perceptions node exists and its value is
                    ' not -1.
                    If noml.PercepcionesNomina1_2 IsNot Nothing Then
                        If noml.PercepcionesNomina1_2.TotalSueldos <> -1 Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Total Sueldos", "Total Wages"), NOALIGN, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' TotalSueldos is read from the perceptions node, while the three
                            ' totals that follow are read from the payroll node itself.
                            .AddCell(TextCell(Dec2Str(noml.PercepcionesNomina1_2.TotalSueldos, DecimalDigits, CurrencySymbol, False), NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            cx += 2
                        End If
                    End If

                    ' TotalPercepciones, TotalDeducciones and TotalOtrosPagos are each checked on
                    ' their own, so the payments table can show any mix of the three total rows.
                    If noml.TotalPercepciones <> -1 Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Total Percepciones", "Total Perceptions"), NOALIGN, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(Dec2Str(noml.TotalPercepciones, DecimalDigits, CurrencySymbol, False), NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        cx += 2
                    End If

                    If noml.TotalDeducciones <> -1 Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Total Deducciones", "Total Deductions"), NOALIGN, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(Dec2Str(noml.TotalDeducciones, DecimalDigits, CurrencySymbol, False), NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        cx += 2
                    End If

                    If noml.TotalOtrosPagos <> -1 Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Total Otros Pagos", "Total Other Payments"), NOALIGN, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(Dec2Str(noml.TotalOtrosPagos, DecimalDigits, CurrencySymbol, False), NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        cx += 2
                    End If

                    ' As in the employee table, every step adds 2 to cx, so r is always 0 and
                    ' exactly one blank cell is added.
                    Dim r As Integer = CInt(cx Mod .NumberOfColumns)
                    For d As Integer = 0 To r
                        .AddCell(TextCell(Space(1), NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    Next
                End With
                ' tblPagos is the third cell, which completes tblPrincipal's single row; without
                ' it the row would be incomplete and neither the employee table nor the gutter
                ' would be drawn.
                .AddCell(tblPagos)
            End With

            'TABLAS RECEPTOR NÓMINA

            tPage.AddCell(tblPrincipal)

            ''SubContratacion
            If noml.ReceptorNomina1_2.ListaSubContratacion IsNot Nothing Then
                ' Skipped for an empty list. Otherwise each entry adds one row: RFC, then time
                ' percentage.
                If noml.ReceptorNomina1_2.ListaSubContratacion.Count > 0 Then
                    ' Its columns, 100 and 472, add up to 572, and each outsourcing entry fills
                    ' one row with its RFC and its time percentage.
                    Dim tblSubC As PdfPTable = NewPdfTable(572, {100, 472}, 0, 0, True)

                    With tblSubC
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "SUBCONTRATACIÓN", "OUTSOURCING"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                        ' The two column headings form the row right after the title; no total row
                        ' follows the entries in this table.
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "RFC Labora", "Worker RFC"), NOALIGN, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Porcentaje Tiempo", "Percentage Time"), NOALIGN, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                        ' [sub] is bracketed because Sub is a reserved word in Visual Basic and
                        ' cannot be used as a plain variable name.
                        For Each [sub] In noml.ReceptorNomina1_2.ListaSubContratacion
                            ' The RFC value uses ColorNegrita, the label color, while the
                            ' percentage beside it uses ColorNormal.
                            .AddCell(TextCell([sub].RfcLabora, NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' PorcentajeTiempo is passed as stored, with no "%" appended and no
                            ' scaling, unlike the rate cells of the local-tax table.
                            .AddCell(TextCell([sub].PorcentajeTiempo, NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Next

                    End With
                    tPage.AddCell(tblSubC)
                End If
            End If

            'Percepciones
            If noml.PercepcionesNomina1_2 IsNot Nothing Then


                ' Only emptiness is tested. ListaPercepciones must not be Nothing once
                ' PercepcionesNomina1_2 exists, or .Count throws. The deduction, disability and
                ' other-payment lists below rely on the same rule.
                If noml.PercepcionesNomina1_2.ListaPercepciones.Count > 0 Then

                    ' Five columns match the five cells each perception row adds: concept, key,
                    ' type with its details, exempt amount and taxed amount.
                    Dim tblPercepciones As PdfPTable = NewPdfTable(572, {155, 135, 195, 100, 100}, 0, 0, False)

                    With tblPercepciones
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "PERCEPCIONES", "PERCEPTIONS"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Concepto", "Concept"), NOALIGN, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Clave", "Key"), NOALIGN, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo Percepción", "Type of Perception"), NOALIGN, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        ' The two amount headings are right-aligned so they sit over the
                        ' right-aligned amounts and footer sums below them.
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Importe Exento", "Exempt Amount"), ALIGN_RIGHT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Importe Gravado", "Saved Amount"), ALIGN_RIGHT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                        ' Running sums for the footer, taken from the listed rows, not from
                        ' TotalSueldos or TotalPercepciones. For example, rows of 100.00/50.00 and
                        ' 20.00/30.00 give totals of 120.00 and 80.00.
                        Dim ImpExe As Decimal = 0
                        Dim ImpGra As Decimal = 0

                        For Each item In noml.PercepcionesNomina1_2.ListaPercepciones
                            ' Concept and key are printed as stored, without any catalog lookup;
                            ' only TipoPercepcion is looked up.
                            .AddCell(TextCell(item.Concepto, NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(item.Clave, NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                            Dim itemTP As DBCatalogos.c_TipoPercepcion = DBCatalogos.GetTipoPercepcion(item.TipoPercepcion)
                            ' ptp is empty when the catalog has no entry for TipoPercepcion, which
                            ' leaves "code - " as the first line of the type cell.
                            Dim ptp As String = If(itemTP IsNot Nothing, itemTP.Descripcion, "")

                            ' The type cell holds the catalog code and description on its first
                            ' line. Overtime and share details are appended as extra lines in the
                            ' same cell, so each perception stays one row of five cells.
                            Dim Otr As New System.Text.StringBuilder
                            ' The first line is appended without a leading line break, and each
                            ' later line is added with AppendLine first, so the cell never starts
                            ' with an empty line.
                            Otr.Append(item.TipoPercepcion & " - " & ptp)

                            ' A HorasExtra list that is Nothing and one that is empty both add
                            ' nothing to the cell, neither entries nor totals.
                            If item.HorasExtra IsNot Nothing Then
                                If item.HorasExtra.Count > 0 Then
                                    ' Totals across all overtime entries of this perception,
                                    ' printed after the entries. For example, 2 days/4
                                    ' hours/300.00 and 1 day/3 hours/150.00 print 3, 7 and 450.00.
                                    Dim TDias As Integer = 0
                                    Dim THorasEx As Integer = 0
                                    Dim TImporteP As Decimal = 0

                                    For Each he In item.HorasExtra
                                        ' The "Details" heading repeats once per overtime entry.
                                        Otr.AppendLine.Append("       " & IIf(Lang = LangSel.SPA, "Detalles", "Details") & ":")

                                        ' Detail lines are indented with a longer run of spaces
                                        ' than the "Details" and total headings, so in the cell
                                        ' each entry's values sit one level under their heading.
                                        Otr.AppendLine.Append("           " & IIf(Lang = LangSel.SPA, "Días", "Days") & " - ").Append(he.Dias)

                                        Dim itemTH As DBCatalogos.c_TipoHoras = DBCatalogos.GetTipoHoras(he.TipoHoras)
                                        Dim TH As String = If(itemTH IsNot Nothing, itemTH.Descripcion, "")
                                        ' The hour type is resolved through the catalog like the
                                        ' perception type, so an unknown code prints as the code
                                        ' followed by " - ".
                                        Otr.AppendLine.Append("           " & IIf(Lang = LangSel.SPA, "Tipo Horas", "Type of Hours") & " - ").Append(he.TipoHoras & " - " & TH)

                                        ' Hours go on the same line as the hour type, after a
                                        ' comma.
                                        Otr.Append(", " & IIf(Lang = LangSel.SPA, "Horas", "Hours") & " - ").Append(he.HorasExtra)

                                        ' The paid amount uses the same Dec2Str formatting as the
                                        ' row amounts, so the detail lines and the amount columns
                                        ' read alike.
                                        Otr.AppendLine.Append("           " & IIf(Lang = LangSel.SPA, "Importe Pagado", "Amount Paid") & " - ").Append(Dec2Str(he.ImportePagado, DecimalDigits, CurrencySymbol, False))

                                        'Totales
                                        TDias = TDias + he.Dias
                                        ' Days and hours are summed into Integer totals and the
                                        ' paid amount into a Decimal total, in the same pass that
                                        ' writes each entry's lines.
                                        THorasEx = THorasEx + he.HorasExtra
                                        TImporteP += he.ImportePagado
                                    Next

                                    ' The three totals follow the last entry, so with a single
                                    ' entry they simply repeat that entry's days, hours and
                                    ' amount.
                                    Otr.AppendLine.Append("       " & IIf(Lang = LangSel.SPA, "Total Días", "Total Days") & " - ").Append(TDias)
                                    Otr.AppendLine.Append("       " & IIf(Lang = LangSel.SPA, "Total Horas", "Total Hours") & " - ").Append(THorasEx)
                                    ' The total amount is formatted only here, once, from the
                                    ' unformatted running sum built in the loop.
                                    Otr.AppendLine.Append("       " & IIf(Lang = LangSel.SPA, "Total Importe Pagado", "Total Amount Paid") & " - ").Append(Dec2Str(TImporteP, DecimalDigits, CurrencySymbol, False))
                                End If
                            End If

                            ' The shares block is checked separately from overtime, so a
                            ' perception with both gets its overtime lines first and its share
                            ' lines after them, in the same cell.
                            If item.AccionesOTitulos IsNot Nothing Then

                                Otr.AppendLine.Append("       " & IIf(Lang = LangSel.SPA, "Acciones O Títulos", "Actions or Titles") & ":")

                                ' CDec raises an exception for a value it cannot convert, and that
                                ' ends the whole table build.
                                Otr.AppendLine.Append("           " & IIf(Lang = LangSel.SPA, "Valor Mercado", "Market Value") & " - ").Append(Dec2Str(CDec(item.AccionesOTitulos.ValorMercado), DecimalDigits, CurrencySymbol, False))
                                ' Both share values are converted with CDec before formatting,
                                ' unlike the overtime amount, which goes to Dec2Str directly.
                                Otr.AppendLine.Append("           " & IIf(Lang = LangSel.SPA, "Precio Al Otorgarse", "Price On Request") & " - ").Append(Dec2Str(CDec(item.AccionesOTitulos.PrecioAlOtorgarse), DecimalDigits, CurrencySymbol, False))
                            End If

                            ' The built text, line breaks included, becomes one cell, so extra
                            ' details make the row taller instead of adding rows, and the table
                            ' keeps five cells per perception.
                            .AddCell(TextCell(Otr.ToString, NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' The exempt amount is right-aligned so it lines up under its heading
                            ' and above the footer sum.
                            .AddCell(TextCell(Dec2Str(item.ImporteExento, DecimalDigits, CurrencySymbol, False), ALIGN_RIGHT, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(Dec2Str(item.ImporteGravado, DecimalDigits, CurrencySymbol, False), ALIGN_RIGHT, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                            ' The sums take the item values before any formatting, and the totals
                            ' are formatted once in the footer.
                            ImpExe += item.ImporteExento
                            ImpGra += item.ImporteGravado
                        Next

                        ' Two blank cells under Concepto and Clave push "Total" under Tipo
                        ' Percepción, so the two sums line up under the exempt and taxed columns.
                        .AddCell("")
                        ' The AddCell(String) overload is used for these two blanks, so they take
                        ' the table's default cell settings rather than the styling TextCell
                        ' applies.
                        .AddCell("")
                        ' The Total label and the two sums pass NOBORDERS with BLACK on WHITE, so
                        ' the footer ignores both the layout colors and the border setting.
                        .AddCell(TextCell("Total", NOALIGN, 7, 1, BLACK, WHITE, NOBORDERS, 1, GRAY, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(Dec2Str(ImpExe, DecimalDigits, CurrencySymbol, False), ALIGN_RIGHT, 7, NOFORMAT, BLACK, WHITE, NOBORDERS, 1, GRAY, 2, 0, 2, 2, 1))
                        ' Two blanks, Total and two sums make five cells, which completes the
                        ' footer row of the five-column table.
                        .AddCell(TextCell(Dec2Str(ImpGra, DecimalDigits, CurrencySymbol, False), ALIGN_RIGHT, 7, NOFORMAT, BLACK, WHITE, NOBORDERS, 1, GRAY, 2, 0, 2, 2, 1))
                    End With
                    tPage.AddCell(tblPercepciones)
                End If


                ' This row is added whenever PercepcionesNomina1_2 exists, even with an empty
                ' perception list and with neither pension nor severance data. In that case its
                ' three columns hold only blank cells.
                Dim tblPrincipal1 As PdfPTable = NewPdfTable(572, {284, 2, 284}, 7, 0, False)

                With tblPrincipal1

                    ' The pension half and the severance half are decided independently, so either
                    ' can be present with the other shown as a blank cell.
                    If noml.PercepcionesNomina1_2.JubilacionPensionRetiro IsNot Nothing Then

                        ' Five columns hold one heading row and one value row, with the title
                        ' spanning all five above them.
                        Dim tblJubilacion As PdfPTable = NewPdfTable(284, {54, 57, 57, 57, 57}, 0, 0, False)

                        With tblJubilacion
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "JUBILACIÓN PENSIÓN RETIRO", "RETIREMENT PENSION"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                            ' The headings are right-aligned like the amounts under them.
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Ingreso Acumulable", "Accumulable Income"), ALIGN_RIGHT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Ingreso No Acumulable", "Non-Cumulative Income"), ALIGN_RIGHT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Monto Diario", "Daily Amount"), ALIGN_RIGHT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Total Parcialidad", "Total Partiality"), ALIGN_RIGHT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Total Una Exhibición", "Total One Exhibition"), ALIGN_RIGHT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                            ' The two income values go straight to Dec2Str, while the three values
                            ' after them pass through CDec0 first.
                            .AddCell(TextCell(Dec2Str(noml.PercepcionesNomina1_2.JubilacionPensionRetiro.IngresoAcumulable, DecimalDigits, CurrencySymbol, False), ALIGN_RIGHT, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(Dec2Str(noml.PercepcionesNomina1_2.JubilacionPensionRetiro.IngresoNoAcumulable, DecimalDigits, CurrencySymbol, False), ALIGN_RIGHT, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(Dec2Str(CDec0(noml.PercepcionesNomina1_2.JubilacionPensionRetiro.MontoDiario), DecimalDigits, CurrencySymbol, False), ALIGN_RIGHT, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(Dec2Str(CDec0(noml.PercepcionesNomina1_2.JubilacionPensionRetiro.TotalParcialidad), DecimalDigits, CurrencySymbol, False), ALIGN_RIGHT, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' With five value cells added, the pension table ends with complete
                            ' title, heading and value rows.
                            .AddCell(TextCell(Dec2Str(CDec0(noml.PercepcionesNomina1_2.JubilacionPensionRetiro.TotalUnaExhibicion), DecimalDigits, CurrencySymbol, False), ALIGN_RIGHT, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                        End With

                        .AddCell(tblJubilacion)
                    Else
                        ' Blank placeholder keeps the severance table in the right-hand column
                        ' when there is no pension data.
                        .AddCell(TextCell("", NOALIGN, 7, NOFORMAT, BLACK, WHITE, NOBORDERS, 1, GRAY, 2, 0, 2, 2, 1))
                    End If

                    ' Fills the 2-wide gutter column between the pension and severance halves.
                    .AddCell(TextCell("", NOALIGN, 7, NOFORMAT, BLACK, WHITE, NOBORDERS, 1, GRAY, 2, 0, 2, 2, 1))

                    If noml.PercepcionesNomina1_2.SeparacionIndemnizacion IsNot Nothing Then

                        Dim tblSeparacion As PdfPTable = NewPdfTable(284, {55, 57, 57, 57, 57}, 0, 0, False)

                        With tblSeparacion
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "SEPARACIÓN INDEMNIZACIÓN", "SEPARATION INDEMNIZATION"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Ingreso Acumulable", "Accumulable Income"), ALIGN_RIGHT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Ingreso No Acumulable", "Non-Cumulative Income"), ALIGN_RIGHT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' Years of service sits between the income columns and the paid total,
                            ' matching the order of the value cells below.
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Num. Años Servicio", "Years of Service"), ALIGN_RIGHT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Total Pagado", "Total Paid"), ALIGN_RIGHT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Ultimo Sueldo Mens. Ord.", "Last Monthly Salary"), ALIGN_RIGHT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                            ' The severance values use ColorNegrita, the label color, while the
                            ' pension values beside them use ColorNormal.
                            .AddCell(TextCell(Dec2Str(noml.PercepcionesNomina1_2.SeparacionIndemnizacion.IngresoAcumulable, DecimalDigits, CurrencySymbol, False), ALIGN_RIGHT, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(Dec2Str(noml.PercepcionesNomina1_2.SeparacionIndemnizacion.IngresoNoAcumulable, DecimalDigits, CurrencySymbol, False), ALIGN_RIGHT, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' Years of service is printed as a plain number, not through Dec2Str.
                            .AddCell(TextCell(CStr(noml.PercepcionesNomina1_2.SeparacionIndemnizacion.NumAñosServicio), ALIGN_RIGHT, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' TotalPagado is converted with CDec, so a value it cannot convert
                            ' raises an exception that ends the whole build, as with the share
                            ' values.
                            .AddCell(TextCell(Dec2Str(CDec(noml.PercepcionesNomina1_2.SeparacionIndemnizacion.TotalPagado), DecimalDigits, CurrencySymbol, False), ALIGN_RIGHT, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(Dec2Str(noml.PercepcionesNomina1_2.SeparacionIndemnizacion.UltimoSueldoMensOrd, DecimalDigits, CurrencySymbol, False), ALIGN_RIGHT, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                        End With

                        .AddCell(tblSeparacion)
                    Else
                        ' This third cell completes tblPrincipal1's row when there is no severance
                        ' data.
                        .AddCell(TextCell("", NOALIGN, 7, NOFORMAT, BLACK, WHITE, NOBORDERS, 1, GRAY, 2, 0, 2, 2, 1))
                    End If

                End With

                ' Added at the end of the perceptions block, so pension and severance come after
                ' the perceptions table and before the deductions table.
                tPage.AddCell(tblPrincipal1)


            End If

            'Deducciones Nómina
            If noml.DeduccionesNomina1_2 IsNot Nothing Then
                If noml.DeduccionesNomina1_2.ListaDeducciones.Count > 0 Then
                    ' Four columns match the four cells each deduction adds: concept, key, type
                    ' and amount.
                    Dim tblDeducciones As PdfPTable = NewPdfTable(572, {202, 202, 202, 80}, 7, 0, False)

                    With tblDeducciones
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "DEDUCCIONES", "DEDUCTIONS"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Concepto", "Concept"), NOALIGN, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Clave", "Key"), NOALIGN, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo Deducción", "Type of Deduction"), NOALIGN, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Importe", "Amount"), ALIGN_RIGHT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                        ' Sum of the listed deduction amounts, not read from TotalDeducciones. For
                        ' example, 120.50 and 79.50 give 200.00.
                        Dim Impor As Decimal = 0
                        For Each item In noml.DeduccionesNomina1_2.ListaDeducciones

                            ' The type is looked up for each deduction, so an unknown code prints
                            ' as "code - ".
                            Dim itemTD As DBCatalogos.c_TipoDeduccion = DBCatalogos.GetTipoDeduccion(item.TipoDeduccion)
                            Dim td As String = If(itemTD IsNot Nothing, itemTD.Descripcion, "")

                            ' All four data cells of a deduction use ColorNegrita, the label
                            ' color, unlike the perception rows, which use ColorNormal.
                            .AddCell(TextCell(item.Concepto, NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(item.Clave, NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(item.TipoDeduccion & " - " & td, NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(Dec2Str(item.Importe, DecimalDigits, CurrencySymbol, False), ALIGN_RIGHT, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                            'Totales importes
                            Impor += item.Importe
                        Next
                        ' Two blank cells put "Total" under Tipo Deducción and the sum under
                        ' Importe.
                        .AddCell("")
                        .AddCell("")
                        .AddCell(TextCell("Total", NOALIGN, 7, 1, BLACK, WHITE, NOBORDERS, 1, GRAY, 2, 0, 2, 2, 1))
                        ' The sum uses the same black-on-white NOBORDERS style as the other
                        ' footers, and the four footer cells complete the row.
                        .AddCell(TextCell(Dec2Str(Impor, DecimalDigits, CurrencySymbol, False), ALIGN_RIGHT, 7, NOFORMAT, BLACK, WHITE, NOBORDERS, 1, GRAY, 2, 0, 2, 2, 1))

                    End With
                    tPage.AddCell(tblDeducciones)
                End If
            End If
            ''Incapacidades
            If noml.IncapacidadesNomina1_2 IsNot Nothing Then
                If noml.IncapacidadesNomina1_2.ListaIncapacidades.Count > 0 Then
                    ' Three columns for type, days and amount, one row per disability.
                    Dim tblIncapacidades As PdfPTable = NewPdfTable(572, {190, 190, 190}, 7, 0, False)

                    With tblIncapacidades
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "INCAPACIDADES", "DISABILITIES"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo Incapacidad", "Type of Disability"), NOALIGN, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Días Incapacidad", "Days of Disability"), NOALIGN, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Importe Monetario", "Monetary Amount"), ALIGN_RIGHT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                        ' Each amount goes through CDec0 for both its row and the sum, so the
                        ' displayed values and the total agree.
                        Dim Impor As Decimal = 0
                        For Each item In noml.IncapacidadesNomina1_2.ListaIncapacidades
                            Dim itemTI As DBCatalogos.c_TipoIncapacidad = DBCatalogos.GetTipoIncapacidad(item.TipoIncapacidad)
                            Dim ti As String = If(itemTI IsNot Nothing, itemTI.Descripcion, "")

                            .AddCell(TextCell(item.TipoIncapacidad & " - " & ti, NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' DiasIncapacidad is passed as stored, without Dec2Str, and the days
                            ' are not totalled.
                            .AddCell(TextCell(item.DiasIncapacidad, NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(Dec2Str(CDec0(item.ImporteMonetario), DecimalDigits, CurrencySymbol, False), ALIGN_RIGHT, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                            'Totales
                            Impor += CDec0(item.ImporteMonetario)
                        Next
                        ' One blank cell puts "Total" under Días Incapacidad and the sum under
                        ' Importe Monetario.
                        .AddCell("")
                        .AddCell(TextCell("Total", NOALIGN, 7, 1, BLACK, WHITE, NOBORDERS, 1, GRAY, 2, 0, 2, 2, 1))
                        ' The footer totals the amounts only; no total of days is printed.
                        .AddCell(TextCell(Dec2Str(Impor, DecimalDigits, CurrencySymbol, False), ALIGN_RIGHT, 7, NOFORMAT, BLACK, WHITE, NOBORDERS, 1, GRAY, 2, 0, 2, 2, 1))

                    End With
                    tPage.AddCell(tblIncapacidades)
                End If
            End If

            'Otro Pago
            If noml.OtrosPagos IsNot Nothing Then
                If noml.OtrosPagos.ListaOtroPago.Count > 0 Then
                    ' Six columns match the six cells each other-payment row adds: concept, key,
                    ' type, amount, subsidy and balance.
                    Dim tblOtrosPagos As PdfPTable = NewPdfTable(572, {110, 120, 110, 66, 66, 110}, 7, 0, False)

                    With tblOtrosPagos
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "OTROS PAGOS", "OTHER PAYMENTS"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Concepto", "Concept"), NOALIGN, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Clave", "Key"), NOALIGN, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo Otro Pago", "Type of Other Payment"), NOALIGN, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Importe", "Amount"), ALIGN_RIGHT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Subsidio al Empleado", "Employee Subsidy"), ALIGN_RIGHT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Saldo a Favor", "Positive Balance"), ALIGN_RIGHT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                        ' Sums SubsidioCausado only from entries that carry one. For example,
                        ' 10.00, an entry without subsidy and 5.50 give 15.50.
                        Dim TSub As Decimal = 0

                        For Each opg In noml.OtrosPagos.ListaOtroPago
                            Dim itemTO As DBCatalogos.c_TipoOtroPago = DBCatalogos.GetTipoOtroPago(opg.TipoOtroPago)
                            ' [to] is bracketed because To is a reserved word in Visual Basic and
                            ' cannot be used as a plain variable name.
                            Dim [to] As String = If(itemTO IsNot Nothing, itemTO.Descripcion, "")

                            ' The data cells of an other-payment row use ColorNegrita, the label
                            ' color, while the blank placeholders use ColorNormal.
                            .AddCell(TextCell(opg.Concepto, NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(opg.Clave, NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(opg.TipoOtroPago & " - " & [to], NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(Dec2Str(opg.Importe, DecimalDigits, CurrencySymbol, False), ALIGN_RIGHT, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                            ' Every Otros Pagos row must add exactly six cells. The blank cells in
                            ' these Else branches keep the balance value under its own heading
                            ' when an entry has no subsidy.
                            If opg.SubsidioAlEmpleo IsNot Nothing Then
                                ' SubsidioCausado is tested with String.IsNullOrEmpty, so it is a
                                ' string; the displayed cell passes it to Dec2Str directly, while
                                ' the total adds it through CDec0.
                                If Not String.IsNullOrEmpty(opg.SubsidioAlEmpleo.SubsidioCausado) Then
                                    .AddCell(TextCell(Dec2Str(opg.SubsidioAlEmpleo.SubsidioCausado, DecimalDigits, CurrencySymbol, False), ALIGN_RIGHT, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    TSub = TSub + CDec0(opg.SubsidioAlEmpleo.SubsidioCausado)
                                Else
                                    .AddCell(TextCell("", NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                End If
                            Else
                                .AddCell(TextCell("", NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If

                            ''validar campo saldo a favor
                            If opg.CompensacionSaldosAFavor IsNot Nothing Then
                                ' Year, balance and remainder are stacked in one cell so the row
                                ' keeps six cells.
                                Dim SaldoAF As New System.Text.StringBuilder
                                ' The year comes first on its own line, then the balance and the
                                ' remainder each on their own line; both amounts use Dec2Str while
                                ' the year is appended as stored.
                                SaldoAF.Append(IIf(Lang = LangSel.SPA, "Año", "Year") & " - ").Append(opg.CompensacionSaldosAFavor.Año)
                                SaldoAF.AppendLine.Append(IIf(Lang = LangSel.SPA, "Saldo a Favor", "Positive Balance") & " - ").Append(Dec2Str(opg.CompensacionSaldosAFavor.SaldoAFavor, DecimalDigits, CurrencySymbol, False))
                                SaldoAF.AppendLine.Append(IIf(Lang = LangSel.SPA, "Remanente Sal. Fav.", "Remanent Favor Salary") & " - ").Append(Dec2Str(opg.CompensacionSaldosAFavor.RemanenteSalFav, DecimalDigits, CurrencySymbol, False))
                                .AddCell(TextCell(SaldoAF.ToString, NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Else
                                .AddCell(TextCell("", NOALIGN, 7, NOFORMAT, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, tblBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                        Next
                        ' Two blank cells put "Total" under Tipo Otro Pago, followed by the amount
                        ' and subsidy totals.
                        .AddCell("")
                        .AddCell("")
                        .AddCell(TextCell("Total", NOALIGN, 7, 1, BLACK, WHITE, NOBORDERS, 1, GRAY, 2, 0, 2, 2, 1))
                        ' The Importe total is read from the document's TotalOtrosPagos, not
                        ' summed from the rows as TSub is, so it shows the declared total even if
                        ' the listed amounts add up differently.
                        .AddCell(TextCell(Dec2Str(CDec0(noml.TotalOtrosPagos), DecimalDigits, CurrencySymbol, False), ALIGN_RIGHT, 7, NOFORMAT, BLACK, WHITE, NOBORDERS, 1, GRAY, 2, 0, 2, 2, 1))
                        ' TSub lands under Subsidio al Empleado because Total took the Tipo Otro
                        ' Pago column and the declared total took Importe.
                        .AddCell(TextCell(Dec2Str(TSub, DecimalDigits, CurrencySymbol, False), ALIGN_RIGHT, 7, NOFORMAT, BLACK, WHITE, NOBORDERS, 1, GRAY, 2, 0, 2, 2, 1))
                        ' The blank under Saldo a Favor completes the six-cell footer row.
                        .AddCell("")

                    End With
                    tPage.AddCell(tblOtrosPagos)
                End If
            End If
        Next

        ' With an empty Nomina list the loop never runs and the returned table has no cells.
        Return tPage

    End Function

End Class
