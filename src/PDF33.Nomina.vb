Imports raCFDI
Imports System.Math
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Text
Imports CALNOFEN.DescargaDesk.CFDI3_3

Partial Public Class PDF33

    ''' <summary>
    ''' Builds one single-column table with a stacked block per payroll receipt in
    ''' c.Complemento.Nomina. Each block holds an optional number title, emitter, employee and
    ''' payments, outsourcing, income with retirement and severance, deductions, absences and other
    ''' payments.
    ''' </summary>
    Private Function GetPdfNomina(ByVal c As Comprobante33) As PdfPTable
        ' Declared once for the whole method, not per receipt, and reset only before the payments
        ' table. The employee table of a second receipt therefore starts from the count the
        ' previous payments table left behind. Every step adds 2, so the parity comes out the
        ' same, and so does the padding.
        Dim TableRowCount As Integer = 0
        ' Every label and value cell uses these borders, so the layout setting turns all grid
        ' lines on or off at once. Footer and gutter cells pass 0 and stay borderless.
        Dim LineBorders As Integer = If(PDFLayout.ComplementosEtiquetas.Bordes, ALLBORDERS, NOBORDERS)

        ' Outer container with a single 572-point column. Each section table is added to it as one
        ' cell, so sections stack top to bottom in the order they are added below. Receipts follow
        ' one another in list order.
        Dim tbNom As PdfPTable = NewPdfTable(572, New Single() {572}, 0, 0, False)
        ' Receipt counter for the titles, raised before use so the first title reads 1.
        ' c.Complemento.Nomina is read in the loop and in its Count test with no Nothing check, so
        ' it must be set, even when empty.
        Dim nNom As Integer = 0
        ' *****************************************************************************************************
        ' ***************************************** (Nomina) INICIO *******************************************
        ' *****************************************************************************************************
        For Each nom As CFDI3_3.Nomina1_2 In c.Complemento.Nomina
            ' -----------------------------------------------------------------------------------------------
            ' --------------------------- Synopsis (Nomina) -------------------------------------------------
            ' -----------------------------------------------------------------------------------------------
            ' - Añadir Emisor (si tiene algun dato)
            ' - Receptor (Datos del Empleado)
            ' - Pagos
            ' - Subcontratacion
            ' - Percepcion
            ' - Deduccion
            ' - Incapacidad
            ' - OtrosPagos
            ' -----------------------------------------------------------------------------------------------
            If c.Complemento.Nomina.Count > 1 Then
                ' Raised only when there is more than one receipt. With three receipts the titles
                ' read 1, 2 and 3. With a single receipt nNom stays 0 and no title row is built.
                nNom += 1
                ' A one-column table of its own, so the title cell spans the full 572 points when
                ' nested in tbNom.
                Dim tbTitulo As PdfPTable = NewPdfTable(572, New Single() {572}, 0, 0, False)
                With tbTitulo
                    ' Titles pass .NumberOfColumns where rows pass 1, so a title fills a whole row
                    ' of its table.
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "NÓMINA " & nNom, "PAYROLL RECEIPT " & nNom), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                End With
                ' Added before the emitter block, so the number sits above the receipt it names.
                tbNom.AddCell(tbTitulo)
            End If

            ' =========================== Emisor ===========================
            If nom.EmisorNomina1_2 IsNot Nothing Then
                ' The emitter block is shown only when at least one of CURP, RegistroPatronal or
                ' RfcPatronOrigen is non-empty, or EntidadSNCF is present. Otherwise not even its
                ' title is added.
                If Not (CStr2(nom.EmisorNomina1_2.CURP, "") = "" AndAlso CStr2(nom.EmisorNomina1_2.RegistroPatronal, "") = "" AndAlso CStr2(nom.EmisorNomina1_2.RfcPatronOrigen, "") = "") OrElse nom.EmisorNomina1_2.EntidadSNCF IsNot Nothing Then
                    ' A label column of 150 and a value column of 422, which add up to the 572
                    ' width of the container.
                    Dim tbEmisor As PdfPTable = NewPdfTable(572, New Single() {150, 422}, 0, 0, False)
                    With tbEmisor
                        ' The title spans both columns and belongs to no label/value pair, so it
                        ' does not disturb the pairing of the rows below.
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "EMISOR", "ISSUER"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                        ' Each of these three checks mirrors one clause of the outer test, so any
                        ' field that made the block visible also produces its own row.
                        If CStr2(nom.EmisorNomina1_2.CURP, "") <> "" Then
                            .AddCell(TextCell("Curp", 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' The raw property is printed here. CStr2 is used only for the
                            ' emptiness test.
                            .AddCell(TextCell(nom.EmisorNomina1_2.CURP, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                        If CStr2(nom.EmisorNomina1_2.RegistroPatronal, "") <> "" Then
                            ' The Spanish label is the field name run together, while the English
                            ' label is a translated phrase.
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "RegistroPatronal", "Employer Registration"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(nom.EmisorNomina1_2.RegistroPatronal, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                        If CStr2(nom.EmisorNomina1_2.RfcPatronOrigen, "") <> "" Then
                            ' As in the rows above, the label passes 1 as its fourth argument with
                            ' the bold colour, and the value passes 0 with the normal colour.
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "RfcPatronOrigen", "RFC Pattern Origin"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(nom.EmisorNomina1_2.RfcPatronOrigen, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                        ' If EntidadSNCF exists but OrigenRecurso is empty and MontoRecursoPropio
                        ' is -1, the outer test still shows the block. It then holds only its
                        ' title and whichever other fields are set.
                        If nom.EmisorNomina1_2.EntidadSNCF IsNot Nothing Then
                            ' OrigenRecurso is tested through CStr2, but the property itself is
                            ' concatenated below.
                            If CStr2(nom.EmisorNomina1_2.EntidadSNCF.OrigenRecurso, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "EntidadSNCF - OrigenRecurso", "SNCF Entity - Resource Origin"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                ' The catalog lookup runs twice: once for the Nothing test and
                                ' once to read Descripcion. An unknown key prints the key followed
                                ' by " - " and nothing else.
                                .AddCell(TextCell(nom.EmisorNomina1_2.EntidadSNCF.OrigenRecurso & " - " & If(DBCatalogos.GetOrigenRecurso(nom.EmisorNomina1_2.EntidadSNCF.OrigenRecurso) IsNot Nothing, DBCatalogos.GetOrigenRecurso(nom.EmisorNomina1_2.EntidadSNCF.OrigenRecurso).Descripcion, ""), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                            ' -1 marks an absent amount. Any other value, including 0, is printed.
                            If CDec2(nom.EmisorNomina1_2.EntidadSNCF.MontoRecursoPropio, 0) <> -1 Then
                                ' A stored 0 passes the -1 test, so the row shows the formatted
                                ' zero.
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "EntidadSNCF - MontoRecursoPropio", "SNCF Entity - Amount Own Resource"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                ' The raw property goes to Dec2Str. CDec2 above serves only the -1
                                ' test.
                                .AddCell(TextCell(Dec2Str(nom.EmisorNomina1_2.EntidadSNCF.MontoRecursoPropio, DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                        End If
                        ' Added from inside the With block, after the last row. tbNom receives it
                        ' only when the outer visibility test passed.
                        tbNom.AddCell(tbEmisor)
                    End With
                End If
            End If

            ' ===========================================================================================================================
            ' ================================================ Pagos ====================================================================
            ' ===========================================================================================================================
            Dim tbPagos As PdfPTable = NewPdfTable(572, New Single() {284, 2, 284}, 0, 0, False)
            ' Three columns: employee data on the left, a 2-point gutter, and payment data on the
            ' right.
            With tbPagos
                ' 84 + 200 = 284, which matches the left column of tbPagos. Cells are added in
                ' label, value order, so each pair fills exactly one row.
                Dim tbEmpleado As PdfPTable = NewPdfTable(284, New Single() {84, 200}, 0, 0, False)
                With tbEmpleado
                    ' The title spans both columns and is not counted in TableRowCount, since a
                    ' full-width row does not change the cell parity.
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "EMPLEADO", "EMPLOYEE"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                    ' Throughout this method the fourth argument is 1 for label cells and 0 for
                    ' value cells, paired with the bold and normal layout colours.
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "No. Empleado", "Employee No."), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    ' NumEmpleado, CURP, TipoContrato and TipoRegimen print unconditionally, so
                    ' ReceptorNomina1_2 must be set for every receipt.
                    .AddCell(TextCell(nom.ReceptorNomina1_2.NumEmpleado, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    ' TableRowCount counts cells, two per label/value row, and drives the padding
                    ' at the end of this table.
                    TableRowCount += 2

                    ' CURP is printed with no emptiness test, so an empty CURP still yields a row
                    ' with a blank value.
                    .AddCell(TextCell("Curp", 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(nom.ReceptorNomina1_2.CURP, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    TableRowCount += 2
                    ' String.IsNullOrEmpty treats Nothing and empty alike, so a missing number
                    ' drops both the row and its count.
                    If Not String.IsNullOrEmpty(nom.ReceptorNomina1_2.NumSeguridadSocial) Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "No. Seguro Social", "Social Security No."), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(nom.ReceptorNomina1_2.NumSeguridadSocial, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        TableRowCount += 2
                    End If
                    ' New Date is the default Date value and marks an unset start date, so the row
                    ' is then omitted.
                    If nom.ReceptorNomina1_2.FechaInicioRelLaboral <> New Date Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Fecha Inicio Rel. Laboral", "Start Date of Work Relationship"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        ' CStr2 turns the date into text. The text layout is whatever CStr2
                        ' produces, not something set in this method.
                        .AddCell(TextCell(CStr2(nom.ReceptorNomina1_2.FechaInicioRelLaboral, ""), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        TableRowCount += 2
                    End If
                    ' Antiguedad is printed as the stored string, with no conversion.
                    If Not String.IsNullOrEmpty(nom.ReceptorNomina1_2.Antiguedad) Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Antigüedad", "Antiquity"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(nom.ReceptorNomina1_2.Antiguedad, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        TableRowCount += 2
                    End If
                    ' An unknown catalog key yields Nothing. The row then shows the key followed
                    ' by " - " with no description. Every catalog lookup below follows the same
                    ' pattern.
                    Dim TipoContrato As DBCatalogos.c_TipoContrato = DBCatalogos.GetTipoContrato(nom.ReceptorNomina1_2.TipoContrato)
                    ' Descripcion is read only when the lookup found an entry; otherwise the
                    ' description part stays empty. An empty TipoContrato prints just " - ".
                    Dim TipoContratoStr As String = If(TipoContrato IsNot Nothing, TipoContrato.Descripcion, "")
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo Contrato", "Type of Contract"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    ' Key and description are joined with " - ", the format every catalog-backed
                    ' value in this method uses.
                    .AddCell(TextCell(nom.ReceptorNomina1_2.TipoContrato & " - " & TipoContratoStr, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    TableRowCount += 2
                    ' Sindicalizado is shown as stored, with no translation of its value.
                    If Not String.IsNullOrEmpty(nom.ReceptorNomina1_2.Sindicalizado) Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Sindicalizado", "Syndicated"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(nom.ReceptorNomina1_2.Sindicalizado, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        TableRowCount += 2
                    End If
                    If Not String.IsNullOrEmpty(nom.ReceptorNomina1_2.TipoJornada) Then
                        ' Here the lookup happens only inside the emptiness check, so an empty
                        ' TipoJornada never reaches the catalog.
                        Dim TipoJornada As DBCatalogos.c_TipoJornada = DBCatalogos.GetTipoJornada(nom.ReceptorNomina1_2.TipoJornada)
                        Dim TipoJornadaStr As String = If(TipoJornada IsNot Nothing, TipoJornada.Descripcion, "")
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo Jornada", "Type of Working Day"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(nom.ReceptorNomina1_2.TipoJornada & " - " & TipoJornadaStr, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        TableRowCount += 2
                    End If
                    ' TipoRegimen is looked up and printed with no emptiness test, so this row
                    ' appears for every receipt.
                    Dim TipoRegimen As DBCatalogos.c_TipoRegimen = DBCatalogos.GetTipoRegimen(nom.ReceptorNomina1_2.TipoRegimen)
                    Dim TipoRegimenStr As String = If(TipoRegimen IsNot Nothing, TipoRegimen.Descripcion, "")
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo Régimen", "Type of Regime"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(nom.ReceptorNomina1_2.TipoRegimen & " - " & TipoRegimenStr, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    TableRowCount += 2
                    If Not String.IsNullOrEmpty(nom.ReceptorNomina1_2.Departamento) Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Departamento", "Department"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(nom.ReceptorNomina1_2.Departamento, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        TableRowCount += 2
                    End If
                    ' Department and position are free text, shown without any catalog lookup.
                    If Not String.IsNullOrEmpty(nom.ReceptorNomina1_2.Puesto) Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Puesto", "Job"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(nom.ReceptorNomina1_2.Puesto, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        TableRowCount += 2
                    End If
                    ' The lookup runs even when RiesgoPuesto is empty, but the row is shown only
                    ' for a non-empty key.
                    Dim RiesgoPuesto As DBCatalogos.c_RiesgoPuesto = DBCatalogos.GetRiesgoPuesto(nom.ReceptorNomina1_2.RiesgoPuesto)
                    ' RiesgoPuestoStr is computed before the check and is used only when the row
                    ' is shown.
                    Dim RiesgoPuestoStr As String = If(RiesgoPuesto IsNot Nothing, RiesgoPuesto.Descripcion, "")
                    If Not String.IsNullOrEmpty(nom.ReceptorNomina1_2.RiesgoPuesto) Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Riesgo Puesto", "Job Risk"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(nom.ReceptorNomina1_2.RiesgoPuesto & " - " & RiesgoPuestoStr, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        TableRowCount += 2
                    End If
                    If Not String.IsNullOrEmpty(nom.ReceptorNomina1_2.Banco) Then
                        ' The bank is looked up only after the key is known to be non-empty, as
                        ' with TipoJornada.
                        Dim Banco As DBCatalogos.c_Banco = DBCatalogos.GetBanco(nom.ReceptorNomina1_2.Banco)
                        Dim BancoStr As String = If(Banco IsNot Nothing, Banco.Descripcion, "")
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Banco", "Bank"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(nom.ReceptorNomina1_2.Banco & " - " & BancoStr, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        TableRowCount += 2
                    End If
                    ' The account number is printed as stored, with no masking or formatting.
                    If Not String.IsNullOrEmpty(nom.ReceptorNomina1_2.CuentaBancaria) Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Cuenta Bancaria", "Bank Account"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(nom.ReceptorNomina1_2.CuentaBancaria, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        TableRowCount += 2
                    End If
                    ' Every row above adds exactly two cells to TableRowCount, so the count is
                    ' always even and this Mod against two columns gives 0. The loop runs from 0
                    ' to that value inclusive, so it always appends one blank cell. For nine rows,
                    ' 18 Mod 2 = 0 and one cell is added.
                    Dim FaltanFilas As Integer = TableRowCount Mod .NumberOfColumns
                    ' With two columns the Mod can only be 0 or 1. The loop therefore adds one
                    ' blank cell, or two if the count were ever odd.
                    For filas As Integer = 0 To FaltanFilas
                        ' The blank holds a single space and uses the normal label styling, so it
                        ' gets the same borders and background as the data cells.
                        .AddCell(TextCell(Space(1), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    Next
                End With
                ' First cell of tbPagos, which places the employee table in the 284-point left
                ' column.
                .AddCell(tbEmpleado)
                ' Gutter cell for the 2-point middle column. tbPagos fills its columns in the
                ' order cells are added, so the employee table, this gutter and the payment table
                ' must be added in this sequence.
                .AddCell(TextCell("", 0, 7, 0, BLACK, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))

                ' Label and value columns of 100 and 186 points. This table holds the payment rows
                ' and the receipt totals.
                Dim tbDatosPago As PdfPTable = NewPdfTable(286, New Single() {100, 186}, 0, 0, True)
                With tbDatosPago
                    ' TableRowCount is shared with the employee table and must be reset here.
                    ' Otherwise the padding below would count the employee cells too.
                    TableRowCount = 0
                    ' The title is added after the reset and, being full width, is not counted.
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "PAGOS", "PAYMENTS"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                    ' TipoNomina is read from the receipt itself, not from the employee data.
                    Dim TipoNomina As DBCatalogos.c_TipoNomina = DBCatalogos.GetTipoNomina(nom.TipoNomina)
                    Dim TipoNominaStr As String = If(TipoNomina IsNot Nothing, TipoNomina.Descripcion, "")
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo Nómina", "Payroll type"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    ' Printed unconditionally. An unknown key shows only the key and the
                    ' separator.
                    .AddCell(TextCell(nom.TipoNomina & " - " & TipoNominaStr, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    TableRowCount += 2
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Fecha de Pago", "Payment date"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    ' The payment date and both period dates are printed with no set check, unlike
                    ' the employee start date, so each of these rows appears for every receipt.
                    .AddCell(TextCell(CStr2(nom.FechaPago, ""), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    TableRowCount += 2
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Fecha Inicial Pago", "Initial Payment Date"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(CStr2(nom.FechaInicialPago, ""), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    TableRowCount += 2
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Fecha Final Pago", "Final Payment Date"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(CStr2(nom.FechaFinalPago, ""), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    TableRowCount += 2
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Num. Días Pagados", "Days Paid"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    ' NumDiasPagados becomes text through CStr2 with no numeric formatting, unlike
                    ' the amounts below.
                    .AddCell(TextCell(CStr2(nom.NumDiasPagados, ""), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    TableRowCount += 2

                    ' Payment frequency is read from the employee data, although it is shown under
                    ' payments.
                    Dim PeriodicidadPago As DBCatalogos.c_PeriodicidadPago = DBCatalogos.GetPeriodicidadPago(nom.ReceptorNomina1_2.PeriodicidadPago)
                    Dim PeriodicidadPagoStr As String = If(PeriodicidadPago IsNot Nothing, PeriodicidadPago.Descripcion, "")
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Periodicidad Pago", "Payment Frequency"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    ' Printed with no emptiness check, so an empty key still gives a row reading "
                    ' - ".
                    .AddCell(TextCell(nom.ReceptorNomina1_2.PeriodicidadPago & " - " & PeriodicidadPagoStr, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    TableRowCount += 2
                    ' -1 marks an absent amount, here and in the totals below. A value of 0 still
                    ' prints a row.
                    If nom.ReceptorNomina1_2.SalarioDiarioIntegrado <> -1 Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Salario Diario Integrado", "Integrated Daily Wage"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        ' Dec2Str applies the shared DecimalDigits and CurrencySymbol, matching
                        ' the other sections.
                        .AddCell(TextCell(Dec2Str(nom.ReceptorNomina1_2.SalarioDiarioIntegrado, DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        TableRowCount += 2
                    End If
                    ' The base salary follows the same -1 rule on its own, so either salary can
                    ' appear without the other.
                    If nom.ReceptorNomina1_2.SalarioBaseCotApor <> -1 Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Salario Base Cot. Apor.", "Base Salary Cot. Apor."), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(Dec2Str(nom.ReceptorNomina1_2.SalarioBaseCotApor, DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        TableRowCount += 2
                    End If
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Clave Ent. Fed.", "Ent. Fed. Key"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    ' ClaveEntFed is printed as the raw key, with no catalog description appended.
                    .AddCell(TextCell(nom.ReceptorNomina1_2.ClaveEntFed, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    TableRowCount += 2

                    ' TotalSueldos belongs to PercepcionesNomina1_2, which is optional, so the row
                    ' appears only when that node exists.
                    If nom.PercepcionesNomina1_2 IsNot Nothing Then
                        ' The -1 test is nested inside the Nothing test, so a missing Percepciones
                        ' node never reaches the TotalSueldos property.
                        If nom.PercepcionesNomina1_2.TotalSueldos <> -1 Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Total Sueldos", "Total Wages"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(Dec2Str(nom.PercepcionesNomina1_2.TotalSueldos, DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            TableRowCount += 2
                        End If
                    End If
                    ' These three totals are taken from the receipt's own fields. They are not
                    ' computed from, or compared with, the item tables further down.
                    If nom.TotalPercepciones <> -1 Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Total Percepciones", "Total Perceptions"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(Dec2Str(nom.TotalPercepciones, DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        TableRowCount += 2
                    End If
                    If nom.TotalDeducciones <> -1 Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Total Deducciones", "Total Deductions"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(Dec2Str(nom.TotalDeducciones, DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        TableRowCount += 2
                    End If
                    ' TotalOtrosPagos is printed here and again in the footer of the
                    ' other-payments table, where it first goes through CDec0.
                    If nom.TotalOtrosPagos <> -1 Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Total Otros Pagos", "Total Other Payments"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(Dec2Str(nom.TotalOtrosPagos, DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        TableRowCount += 2
                    End If
                    ' This is the same padding as in the employee table. The count is always even,
                    ' the Mod is 0, and the loop adds one blank cell.
                    Dim FaltanFilasPagos As Integer = TableRowCount Mod .NumberOfColumns
                    ' Same shape as the employee padding. The count was reset, so only this
                    ' table's rows are counted.
                    For filas As Integer = 0 To FaltanFilasPagos
                        .AddCell(TextCell(Space(1), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    Next
                End With
                ' Third and last cell of tbPagos, after the gutter, filling the right-hand column.
                .AddCell(tbDatosPago)
            End With
            ' tbPagos is added for every receipt, so nom.ReceptorNomina1_2 must be set. Its fields
            ' are read above with no Nothing test.
            tbNom.AddCell(tbPagos)

            ' ===========================================================================================================================
            ' ================================================ Sub-Contratacion =========================================================
            ' ===========================================================================================================================
            If nom.ReceptorNomina1_2.ListaSubContratacion IsNot Nothing Then
                ' A Nothing list and an empty list both skip the outsourcing table.
                If nom.ReceptorNomina1_2.ListaSubContratacion.Count > 0 Then
                    ' 100 + 472 = 572. The outsourcing list is read from the employee data, not
                    ' from the receipt.
                    Dim tbSubContratacion As PdfPTable = NewPdfTable(572, New Single() {100, 472}, 0, 0, True)
                    With tbSubContratacion
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "SUBCONTRATACIÓN", "OUTSOURCING"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                        ' The two column headers are ordinary label cells, added before any
                        ' entries, so they form the first data row.
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "RFC Labora", "Worker RFC"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Porcentaje Tiempo", "Percentage Time"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        ' Each entry adds two cells, filling one row: worker RFC and percentage of
                        ' time.
                        For Each scont As SubContratacion In nom.ReceptorNomina1_2.ListaSubContratacion
                            ' The RFC uses the bold colour although it is a value cell, while the
                            ' percentage uses the normal colour.
                            .AddCell(TextCell(scont.RfcLabora, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' PorcentajeTiempo is passed as it is, with no percent or decimal
                            ' formatting.
                            .AddCell(TextCell(scont.PorcentajeTiempo, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Next
                    End With
                    tbNom.AddCell(tbSubContratacion)
                End If
            End If

            ' ===========================================================================================================================
            ' ================================================ Percepcion ===============================================================
            ' ===========================================================================================================================
            If nom.PercepcionesNomina1_2 IsNot Nothing Then
                ' Requires ListaPercepciones to be set whenever PercepcionesNomina1_2 is. An empty
                ' list skips this table but not the retirement and severance row below.
                If nom.PercepcionesNomina1_2.ListaPercepciones.Count > 0 Then
                    ' Five columns: concept, key, type, exempt and taxed. Each perception must add
                    ' exactly five cells in that order, or later rows shift.
                    Dim tbPercepciones As PdfPTable = NewPdfTable(572, New Single() {155, 135, 195, 100, 100}, 0, 0, False)
                    With tbPercepciones
                        ' Declared inside the With block, so both sums start at zero in every
                        ' receipt's perception table.
                        Dim TotalImporteGravado As Decimal = 0
                        Dim TotalImporteExento As Decimal = 0

                        ' The title passes .NumberOfColumns and spans all five columns.
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "PERCEPCIONES", "PERCEPTIONS"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                        ' Text headers pass 0 as the first number, and amount headers pass 2, the
                        ' same value their item cells pass. This keeps each amount header in line
                        ' with its figures.
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Concepto", "Concept"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Clave", "Key"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo Percepción", "Type of Perception"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        ' Exempt is the fourth column and taxed the fifth. The item cells and the
                        ' footer sums below must keep this same order.
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Importe Exento", "Exempt Amount"), 2, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Importe Gravado", "Saved Amount"), 2, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        ' ListaPercepciones is walked in list order, so rows appear in the order
                        ' they are stored.
                        For Each per As Percepcion1_2 In nom.PercepcionesNomina1_2.ListaPercepciones
                            .AddCell(TextCell(per.Concepto, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(per.Clave, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' The lookup may return Nothing. The description part then stays empty
                            ' while the key is still shown.
                            Dim TipoPercepcion As DBCatalogos.c_TipoPercepcion = DBCatalogos.GetTipoPercepcion(per.TipoPercepcion)
                            Dim TipoPercepcionStr As String = If(TipoPercepcion IsNot Nothing, TipoPercepcion.Descripcion, "")
                            ' The type cell holds the catalog text plus any overtime and share
                            ' details as extra lines. A perception with details grows taller
                            ' instead of adding columns.
                            Dim sbTipoPercepcion As New StringBuilder
                            ' The first line holds the key and catalog description. The detail
                            ' lines are added after it with AppendLine, so the cell grows in
                            ' height.
                            sbTipoPercepcion.Append(per.TipoPercepcion & " - " & TipoPercepcionStr)
                            If per.HorasExtra IsNot Nothing Then
                                ' An HorasExtra list that is Nothing and one that is empty both
                                ' leave the type cell as a single line.
                                If per.HorasExtra.Count > 0 Then
                                    ' Totals span all overtime entries of this perception. For
                                    ' example, entries of 2 days, 4 hours, 300.00 and 1 day, 3
                                    ' hours, 225.00 give 3 days, 7 hours, 525.00.
                                    Dim DiasTotal As Integer = 0
                                    ' Hours are summed as Integer and the paid amount as Decimal.
                                    Dim HorasExtraTotal As Integer = 0
                                    Dim ImporteTotal As Decimal = 0
                                    For Each horas As HorasExtra1_2 In per.HorasExtra
                                        ' The "Details" heading repeats for each overtime entry.
                                        ' The totals follow once, after the last entry.
                                        sbTipoPercepcion.AppendLine().Append("       " & IIf(Lang = LangSel.SPA, "Detalles", "Details") & ":")
                                        ' The indentation is spaces inside the strings: detail
                                        ' lines use eleven spaces and headings use seven.
                                        sbTipoPercepcion.AppendLine().Append("           " & IIf(Lang = LangSel.SPA, "Días", "Days") & " - ").Append(horas.Dias)
                                        Dim TipoHoras As DBCatalogos.c_TipoHoras = DBCatalogos.GetTipoHoras(horas.TipoHoras)
                                        Dim Tipohorasstr As String = If(TipoHoras IsNot Nothing, TipoHoras.Descripcion, "")
                                        ' Hour type, with its catalog description, and the hour
                                        ' count share one line, separated by a comma.
                                        sbTipoPercepcion.AppendLine().Append("           " & IIf(Lang = LangSel.SPA, "Tipo Horas", "Type of Hours") & " - ").Append(horas.TipoHoras & " - " & Tipohorasstr)
                                        sbTipoPercepcion.Append(", " & IIf(Lang = LangSel.SPA, "Horas", "Hours") & " - ").Append(horas.HorasExtra)
                                        ' Each entry's amount uses the same Dec2Str settings as
                                        ' the totals written after the loop.
                                        sbTipoPercepcion.AppendLine().Append("           " & IIf(Lang = LangSel.SPA, "Importe Pagado", "Amount Paid") & " - ").Append(Dec2Str(horas.ImportePagado, DecimalDigits, CurrencySymbol, False))
                                        ' The running totals are updated after the entry's lines
                                        ' are written, so the totals after the loop include every
                                        ' entry.
                                        DiasTotal += horas.Dias
                                        HorasExtraTotal += horas.HorasExtra
                                        ImporteTotal += horas.ImportePagado
                                    Next
                                    ' Written once after the loop, at heading indentation, below
                                    ' the last entry's details.
                                    sbTipoPercepcion.AppendLine().Append("       " & IIf(Lang = LangSel.SPA, "Total Días", "Total Days") & " - ").Append(DiasTotal)
                                    sbTipoPercepcion.AppendLine().Append("       " & IIf(Lang = LangSel.SPA, "Total Horas", "Total Hours") & " - ").Append(HorasExtraTotal)
                                    sbTipoPercepcion.AppendLine().Append("       " & IIf(Lang = LangSel.SPA, "Total Importe Pagado", "Total Amount Paid") & " - ").Append(Dec2Str(ImporteTotal, DecimalDigits, CurrencySymbol, False))
                                End If
                            End If
                            ' Share details are independent of overtime, so one perception can
                            ' show both blocks, overtime first.
                            If per.AccionesOTitulos IsNot Nothing Then
                                sbTipoPercepcion.AppendLine().Append("       " & IIf(Lang = LangSel.SPA, "Acciones O Títulos", "Actions or Titles") & ":")
                                ' Both share values are converted with CDec before Dec2Str.
                                sbTipoPercepcion.AppendLine().Append("           " & IIf(Lang = LangSel.SPA, "Valor Mercado", "Market Value") & " - ").Append(Dec2Str(CDec(per.AccionesOTitulos.ValorMercado), DecimalDigits, CurrencySymbol, False))
                                sbTipoPercepcion.AppendLine().Append("           " & IIf(Lang = LangSel.SPA, "Precio Al Otorgarse", "Price On Request") & " - ").Append(Dec2Str(CDec(per.AccionesOTitulos.PrecioAlOtorgarse), DecimalDigits, CurrencySymbol, False))
                            End If
                            ' Third cell of the row, holding the whole multi-line text built
                            ' above.
                            .AddCell(TextCell(sbTipoPercepcion.ToString, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' Exempt before taxed, matching the header order.
                            .AddCell(TextCell(Dec2Str(per.ImporteExento, DecimalDigits, CurrencySymbol, False), 2, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(Dec2Str(per.ImporteGravado, DecimalDigits, CurrencySymbol, False), 2, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' Footer sums are built from the listed items, not read from the
                            ' receipt's totals.
                            TotalImporteExento += per.ImporteExento
                            ' For perceptions with exempt 100 and 50 and taxed 200 and 0, the
                            ' footer shows 150 under exempt and 200 under taxed.
                            TotalImporteGravado += per.ImporteGravado
                        Next
                        ' Five-cell footer: two blanks under concept and key, "Total" under type,
                        ' then the exempt and taxed sums in their own columns.
                        .AddCell("")
                        .AddCell("")
                        ' Footer cells pass fixed BLACK, WHITE and GRAY with border 0, so the
                        ' layout border flag and colours do not affect them.
                        .AddCell(TextCell("Total", 0, 7, 1, BLACK, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(Dec2Str(TotalImporteExento, DecimalDigits, CurrencySymbol, False), 2, 7, 0, BLACK, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(Dec2Str(TotalImporteGravado, DecimalDigits, CurrencySymbol, False), 2, 7, 0, BLACK, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
                    End With
                    ' Added only when the perception list had items.
                    tbNom.AddCell(tbPercepciones)
                End If

                ' This row is built whenever PercepcionesNomina1_2 exists, even when the income
                ' list is empty. With neither retirement nor severance data it renders as three
                ' empty borderless cells.
                Dim tbJubilacionSeparacion As PdfPTable = NewPdfTable(572, New Single() {284, 2, 284}, 7, 0, False)
                With tbJubilacionSeparacion
                    ' JubilacionPensionRetiro and SeparacionIndemnizacion are tested separately,
                    ' so either, both or neither can be shown.
                    If nom.PercepcionesNomina1_2.JubilacionPensionRetiro IsNot Nothing Then
                        ' A title row, a header row of five cells, and then a single value row of
                        ' five cells.
                        Dim tbJubilacion As PdfPTable = NewPdfTable(284, New Single() {54, 57, 57, 57, 57}, 0, 0, False)
                        With tbJubilacion
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "JUBILACIÓN PENSIÓN RETIRO", "RETIREMENT PENSION"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                            ' All five headers and all five values pass 2, so they line up column
                            ' by column.
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Ingreso Acumulable", "Accumulable Income"), 2, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Ingreso No Acumulable", "Non-Cumulative Income"), 2, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Monto Diario", "Daily Amount"), 2, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Total Parcialidad", "Total Partiality"), 2, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Total Una Exhibición", "Total One Exhibition"), 2, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' The first two amounts go to Dec2Str directly, while the last three
                            ' go through CDec0 first.
                            .AddCell(TextCell(Dec2Str(nom.PercepcionesNomina1_2.JubilacionPensionRetiro.IngresoAcumulable, DecimalDigits, CurrencySymbol, False), 2, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(Dec2Str(nom.PercepcionesNomina1_2.JubilacionPensionRetiro.IngresoNoAcumulable, DecimalDigits, CurrencySymbol, False), 2, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(Dec2Str(CDec0(nom.PercepcionesNomina1_2.JubilacionPensionRetiro.MontoDiario), DecimalDigits, CurrencySymbol, False), 2, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(Dec2Str(CDec0(nom.PercepcionesNomina1_2.JubilacionPensionRetiro.TotalParcialidad), DecimalDigits, CurrencySymbol, False), 2, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(Dec2Str(CDec0(nom.PercepcionesNomina1_2.JubilacionPensionRetiro.TotalUnaExhibicion), DecimalDigits, CurrencySymbol, False), 2, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End With
                        ' Left cell of the row.
                        .AddCell(tbJubilacion)
                    Else
                        ' The blank cell holds the retirement position, so the severance table
                        ' still lands in the right-hand column.
                        .AddCell(TextCell("", 0, 7, 0, BLACK, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
                    End If

                    ' Gutter cell between the retirement and severance tables, matching the
                    ' 2-point middle column.
                    .AddCell(TextCell("", 0, 7, 0, BLACK, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))

                    ' This check runs after the gutter is added, and the left cell is added in
                    ' both branches, so the severance cell is the third cell in every case.
                    If nom.PercepcionesNomina1_2.SeparacionIndemnizacion IsNot Nothing Then
                        ' Same five-column shape as the retirement table, with a first column one
                        ' point wider.
                        Dim tbSeparacion As PdfPTable = NewPdfTable(284, New Single() {55, 57, 57, 57, 57}, 0, 0, False)
                        With tbSeparacion
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "SEPARACIÓN INDEMNIZACIÓN", "SEPARATION INDEMNIZATION"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Ingreso Acumulable", "Accumulable Income"), 2, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Ingreso No Acumulable", "Non-Cumulative Income"), 2, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Num. Años Servicio", "Years of Service"), 2, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Total Pagado", "Total Paid"), 2, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Ultimo Sueldo Mens. Ord.", "Last Monthly Salary"), 2, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' The severance values use the bold label colour, while the retirement
                            ' values use the normal colour.
                            .AddCell(TextCell(Dec2Str(nom.PercepcionesNomina1_2.SeparacionIndemnizacion.IngresoAcumulable, DecimalDigits, CurrencySymbol, False), 2, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(Dec2Str(nom.PercepcionesNomina1_2.SeparacionIndemnizacion.IngresoNoAcumulable, DecimalDigits, CurrencySymbol, False), 2, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' Years of service go through CStr. They are right-aligned like the
                            ' amounts but not formatted as money.
                            .AddCell(TextCell(CStr(nom.PercepcionesNomina1_2.SeparacionIndemnizacion.NumAñosServicio), 2, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' TotalPagado is converted with CDec before formatting.
                            .AddCell(TextCell(Dec2Str(CDec(nom.PercepcionesNomina1_2.SeparacionIndemnizacion.TotalPagado), DecimalDigits, CurrencySymbol, False), 2, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(Dec2Str(nom.PercepcionesNomina1_2.SeparacionIndemnizacion.UltimoSueldoMensOrd, DecimalDigits, CurrencySymbol, False), 2, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End With
                        ' Right cell of the row.
                        .AddCell(tbSeparacion)
                    Else
                        ' Blank placeholder so the row still has three cells when there is no
                        ' severance data.
                        .AddCell(TextCell("", 0, 7, 0, BLACK, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
                    End If
                End With
                ' Added for every receipt that has Percepciones, even when both sides are
                ' placeholders.
                tbNom.AddCell(tbJubilacionSeparacion)

            End If

            ' ===========================================================================================================================
            ' ================================================ Deduccion ================================================================
            ' ===========================================================================================================================
            If nom.DeduccionesNomina1_2 IsNot Nothing Then
                ' Requires ListaDeducciones to be set whenever DeduccionesNomina1_2 is. An empty
                ' list skips the table.
                If nom.DeduccionesNomina1_2.ListaDeducciones.Count > 0 Then
                    ' Four columns: concept, key, type and amount. Each deduction adds exactly
                    ' four cells.
                    Dim tbDeducciones As PdfPTable = NewPdfTable(572, New Single() {202, 202, 202, 80}, 7, 0, False)
                    With tbDeducciones
                        ' Starts at zero in each receipt's deduction table.
                        Dim TotalImporte As Decimal = 0
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "DEDUCCIONES", "DEDUCTIONS"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Concepto", "Concept"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Clave", "Key"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo Deducción", "Type of Deduction"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Importe", "Amount"), 2, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        ' Every cell of a deduction row uses the bold colour, the text cells
                        ' included.
                        For Each ded As DeduccionNomina1_2 In nom.DeduccionesNomina1_2.ListaDeducciones
                            ' The lookup runs before the cells are added, so the type cell can
                            ' carry the description.
                            Dim TipoDeduccionEntity As DBCatalogos.c_TipoDeduccion = DBCatalogos.GetTipoDeduccion(ded.TipoDeduccion)
                            Dim TipoDeduccionStr As String = If(TipoDeduccionEntity IsNot Nothing, TipoDeduccionEntity.Descripcion, "")
                            .AddCell(TextCell(ded.Concepto, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(ded.Clave, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(ded.TipoDeduccion & " - " & TipoDeduccionStr, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' The amount cell passes 2, like its header, so it sits in the same
                            ' alignment.
                            .AddCell(TextCell(Dec2Str(ded.Importe, DecimalDigits, CurrencySymbol, False), 2, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' Summed from the items. For deductions of 80 and 20, the footer shows
                            ' 100.
                            TotalImporte += ded.Importe
                        Next
                        ' Four-cell footer: blanks under concept and key, "Total" under type, and
                        ' the sum under amount.
                        .AddCell("")
                        .AddCell("")
                        .AddCell(TextCell("Total", 0, 7, 1, BLACK, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(Dec2Str(TotalImporte, DecimalDigits, CurrencySymbol, False), 2, 7, 0, BLACK, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
                    End With
                    ' Added only when the deduction list had items.
                    tbNom.AddCell(tbDeducciones)
                End If
            End If

            ' ===========================================================================================================================
            ' ================================================ Incapacidad ==============================================================
            ' ===========================================================================================================================
            If nom.IncapacidadesNomina1_2 IsNot Nothing Then
                ' Requires ListaIncapacidades to be set whenever IncapacidadesNomina1_2 is. An
                ' empty list skips the table.
                If nom.IncapacidadesNomina1_2.ListaIncapacidades.Count > 0 Then
                    ' Three columns: type, days and amount. Each absence adds exactly three cells.
                    Dim tbIncapacidades As PdfPTable = NewPdfTable(572, New Single() {190, 190, 190}, 7, 0, False)
                    With tbIncapacidades
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "INCAPACIDADES", "DISABILITIES"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo Incapacidad", "Type of Disability"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Días Incapacidad", "Days of Disability"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Importe Monetario", "Monetary Amount"), 2, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        ' Starts at zero in each receipt's absence table.
                        Dim TotalImporteIncapacidad As Decimal = 0
                        For Each incapacidad As IncapacidadNomina1_2 In nom.IncapacidadesNomina1_2.ListaIncapacidades
                            Dim TipoIncapacidad As DBCatalogos.c_TipoIncapacidad = DBCatalogos.GetTipoIncapacidad(incapacidad.TipoIncapacidad)
                            Dim TipoIncapacidadStr As String = If(TipoIncapacidad IsNot Nothing, TipoIncapacidad.Descripcion, "")
                            .AddCell(TextCell(incapacidad.TipoIncapacidad & " - " & TipoIncapacidadStr, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' DiasIncapacidad is passed as it is, with no formatting.
                            .AddCell(TextCell(incapacidad.DiasIncapacidad, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(Dec2Str(CDec0(incapacidad.ImporteMonetario), DecimalDigits, CurrencySymbol, False), 2, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' The sum uses the same CDec0 conversion as the printed cell above.
                            TotalImporteIncapacidad += CDec0(incapacidad.ImporteMonetario)
                        Next
                        ' Three-cell footer: a blank under type, "Total" under days, and the sum
                        ' under amount.
                        .AddCell("")
                        .AddCell(TextCell("Total", 0, 7, 1, BLACK, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(Dec2Str(TotalImporteIncapacidad, DecimalDigits, CurrencySymbol, False), 2, 7, 0, BLACK, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
                    End With
                    ' Added only when the absence list had items.
                    tbNom.AddCell(tbIncapacidades)
                End If
            End If


            ' ===========================================================================================================================
            ' ================================================ OtrosPagos ===============================================================
            ' ===========================================================================================================================
            If nom.OtrosPagos IsNot Nothing Then
                ' Requires ListaOtroPago to be set whenever OtrosPagos is. An empty list skips the
                ' table.
                If nom.OtrosPagos.ListaOtroPago.Count > 0 Then
                    ' Six columns, and every item must add exactly six cells: concept, key, type,
                    ' amount, subsidy and balance. The blank cells in the Else branches below hold
                    ' the subsidy and balance positions, so dropping one would shift every later
                    ' item one column to the left.
                    Dim tbOtrosPagos As PdfPTable = NewPdfTable(572, New Single() {110, 120, 110, 66, 66, 110}, 7, 0, False)
                    With tbOtrosPagos
                        ' The title passes .NumberOfColumns and spans all six columns.
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "OTROS PAGOS", "OTHER PAYMENTS"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                        ' The header order fixes the item order: concept, key, type, amount,
                        ' subsidy and balance.
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Concepto", "Concept"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Clave", "Key"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo Otro Pago", "Type of Other Payment"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Importe", "Amount"), 2, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Subsidio al Empleado", "Employee Subsidy"), 2, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Saldo a Favor", "Positive Balance"), 2, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                        ' Despite its name, this total adds up only SubsidioCausado from the
                        ' other-payment items. It feeds the subsidy column of the footer row.
                        Dim TotalIncapacidad As Decimal = 0
                        ' Each loop variable holds one other-payment item, whatever its name.
                        For Each incapacidad As OtroPagoNomina1_2 In nom.OtrosPagos.ListaOtroPago
                            ' The lookup may return Nothing; the type cell then shows only the key
                            ' and the separator.
                            Dim TipoOtroPago As DBCatalogos.c_TipoOtroPago = DBCatalogos.GetTipoOtroPago(incapacidad.TipoOtroPago)
                            Dim TipoOtroPagoStr As String = If(TipoOtroPago IsNot Nothing, TipoOtroPago.Descripcion, "")
                            .AddCell(TextCell(incapacidad.Concepto, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(incapacidad.Clave, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(incapacidad.TipoOtroPago & " - " & TipoOtroPagoStr, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' The amount is the fourth cell and passes 2 like its header.
                            .AddCell(TextCell(Dec2Str(incapacidad.Importe, DecimalDigits, CurrencySymbol, False), 2, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' ************************************************
                            ' ******************** Subsidio **************************
                            ' ************************************************
                            If incapacidad.SubsidioAlEmpleo IsNot Nothing Then
                                ' SubsidioCausado is a string here. An empty one prints a blank
                                ' cell and adds nothing to the subsidy total.
                                If Not String.IsNullOrEmpty(incapacidad.SubsidioAlEmpleo.SubsidioCausado) Then
                                    ' The string goes to Dec2Str as it is, while the sum below
                                    ' uses CDec0, so the cell and the total each convert it on
                                    ' their own.
                                    .AddCell(TextCell(Dec2Str(incapacidad.SubsidioAlEmpleo.SubsidioCausado, DecimalDigits, CurrencySymbol, False), 2, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    ' For subsidies of 12.50 and 7.50 on two items and none on a
                                    ' third, the subsidy total is 20, which the footer shows
                                    ' through Dec2Str.
                                    TotalIncapacidad += CDec0(incapacidad.SubsidioAlEmpleo.SubsidioCausado)
                                Else
                                    ' This blank keeps the subsidy column filled when
                                    ' SubsidioCausado is empty.
                                    .AddCell(TextCell("", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                End If
                            Else
                                ' Blank for an item with no SubsidioAlEmpleo node at all.
                                .AddCell(TextCell("", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                            ' ************************************************
                            ' ******************** Saldo a Favor **************************
                            ' ************************************************
                            If incapacidad.CompensacionSaldosAFavor IsNot Nothing Then
                                ' Builds a three-line balance cell: year, balance, and remaining
                                ' balance.
                                Dim sbCompensacion As New StringBuilder
                                sbCompensacion.Append(IIf(Lang = LangSel.SPA, "Año", "Year") & " - ").Append(incapacidad.CompensacionSaldosAFavor.Año)
                                ' SaldoAFavor and RemanenteSalFav are formatted as money, while
                                ' Año is appended as stored.
                                sbCompensacion.AppendLine().Append(IIf(Lang = LangSel.SPA, "Saldo a Favor", "Positive Balance") & " - ").Append(Dec2Str(incapacidad.CompensacionSaldosAFavor.SaldoAFavor, DecimalDigits, CurrencySymbol, False))
                                sbCompensacion.AppendLine().Append(IIf(Lang = LangSel.SPA, "Remanente Sal. Fav.", "Remanent Favor Salary") & " - ").Append(Dec2Str(incapacidad.CompensacionSaldosAFavor.RemanenteSalFav, DecimalDigits, CurrencySymbol, False))
                                ' Sixth and last cell of the item row.
                                .AddCell(TextCell(sbCompensacion.ToString, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Else
                                ' Blank, so the next item still starts in the concept column.
                                .AddCell(TextCell("", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, LineBorders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                        Next
                        ' Footer row of six cells: two blanks under concept and key, "Total" under
                        ' type, then amount, subsidy, and a blank under balance.
                        .AddCell("")
                        .AddCell("")
                        .AddCell(TextCell("Total", 0, 7, 1, BLACK, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))

                        ' The amount total is read from the receipt's TotalOtrosPagos and is not
                        ' summed from the item rows, unlike the subsidy total beside it.
                        .AddCell(TextCell(Dec2Str(CDec0(nom.TotalOtrosPagos), DecimalDigits, CurrencySymbol, False), 2, 7, 0, BLACK, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
                        ' The subsidy sum built in the loop above.
                        .AddCell(TextCell(Dec2Str(TotalIncapacidad, DecimalDigits, CurrencySymbol, False), 2, 7, 0, BLACK, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
                        ' Sixth footer cell, blank under the balance column, which completes the
                        ' row.
                        .AddCell("")
                    End With
                    ' Added only when the other-payments list had items.
                    tbNom.AddCell(tbOtrosPagos)
                End If
            End If

        Next
        ' An empty Nomina list returns this table with no rows.
        Return tbNom
    End Function
End Class
