' Builds the PDF block for a CFDI 4.0 vehicle renewal-and-substitution complement and returns one
' outer iTextSharp table that stacks up to three nested tables. The decree-type table is always
' added. The renewal and substitution tables are added only when their decree node exists on the
' complement. Codes are shown next to catalog descriptions (decree type, transferred vehicle,
' vehicle type), and labels switch between Spanish and English on Lang. Styling comes from the
' shared PDFLayout settings, and one border mode is chosen up front and used for every cell so the
' sections match.
Imports CALNOFEN.DescargaDesk.DBCatalogos
Imports CALNOFEN.DescargaDesk.CFDI4_0

Partial Public Class PDF40
    ''' <summary>
    ''' Every access goes through c.Complemento.RenovacionYSustitucionVehiculos without a check, so
    ''' that node must be non-null when this is called; the decree nodes and vehicle items beneath
    ''' it are checked one by one. Sections land in TBL in call order: decree type, renewal,
    ''' substitution.
    ''' </summary>
    Private Function GetPdfRenovacionYSustitucionVehiculos(c As Comprobante40) As iTextSharp.text.pdf.PdfPTable
        ' The border mode comes from the complement-label settings but is also applied to the
        ' title cells, which otherwise take their colors from ComplementosEtiquetasTitulos.
        Dim allb As Integer = If(PDFLayout.ComplementosEtiquetas.Bordes, ALLBORDERS, NOBORDERS)
        ' Outer container. Each section is built as its own table and added here as a nested cell,
        ' so sections can use different column grids: two columns for the decree type and three
        ' for renewal and substitution.
        Dim TBL As iTextSharp.text.pdf.PdfPTable = NewPdfTable(572, Nothing, 0, 0, False)

        '1500 TIPO DE DECRETO
        Dim t As iTextSharp.text.pdf.PdfPTable = NewPdfTable(572, {100, 472}, 0, 0, False)
        With t
            ' The title is the only kind of cell passed .NumberOfColumns as its last argument;
            ' every other cell passes 1. That is what stretches titles across the full row.
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "RENOVACIÓN Y SUSTITUCIÓN DE VEHÍCULOS", "RENOVATION AND REPLACEMENT VEHICLES"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, allb, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo de Decreto", "Decree Type"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, allb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            ' Either branch adds exactly one cell, which keeps the second row complete; leaving it
            ' out would leave the row one column short. When present, the cell reads the code, " -
            ' ", then the catalog description.
            If c.Complemento.RenovacionYSustitucionVehiculos.TipoDeDecreto IsNot Nothing Then
                .AddCell(TextCell(c.Complemento.RenovacionYSustitucionVehiculos.TipoDeDecreto & " - " & GetTipoDeDecreto(c.Complemento.RenovacionYSustitucionVehiculos.TipoDeDecreto).Descripcion, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, allb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            Else
                ' A single space, not an empty string, keeps a value cell in place when the decree
                ' type is missing.
                .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, allb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
        End With
        ' Added before the optional sections, so the decree type always heads the block.
        TBL.AddCell(t)

        '1510 Renovación
        If c.Complemento.RenovacionYSustitucionVehiculos.DecretoRenovVehicular IsNot Nothing Then
            ' Three columns (100 + 236 + 236 = 572). After the spanning title, the three labels
            ' fill one row, and the three value cells added below must fill the next row in the
            ' same order.
            Dim t2 As iTextSharp.text.pdf.PdfPTable = NewPdfTable(572, {100, 236, 236}, 7, 0, False)
            With t2
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "RENOVACIÓN DE VEHÍCULOS", "RENEWAL OF VEHICLES"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, allb, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Vehículo Enajenado", "Alienated Vehicle"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, allb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Vehículo Usado Enajenado Perm. al Fab.", "Vehículo Usado Enajenado Perm. al Fab."), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, allb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Vehículo Nuevo Sem. Enajenado Fab. al Perm.", "Vehículo Nuvo Sem. Enajenado Fab. al Perm."), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, allb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                ' Each of the three value branches adds exactly one cell, in label order:
                ' transferred vehicle, used-vehicle list, new vehicle. Adding or dropping a cell
                ' in any branch shifts every later value under the wrong label.
                If CStr2(c.Complemento.RenovacionYSustitucionVehiculos.DecretoRenovVehicular.VehEnaj, "") <> "" Then
                    .AddCell(TextCell(c.Complemento.RenovacionYSustitucionVehiculos.DecretoRenovVehicular.VehEnaj & " - " & GetVehiculoEnajenado(c.Complemento.RenovacionYSustitucionVehiculos.DecretoRenovVehicular.VehEnaj).Descripcion, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, allb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                Else
                    .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, allb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
                ' A missing list and an empty list both fall back to the single-space placeholder
                ' cell.
                If c.Complemento.RenovacionYSustitucionVehiculos.DecretoRenovVehicular.VehiculosUsadosEnajenadoPermAlFab IsNot Nothing Then
                    If c.Complemento.RenovacionYSustitucionVehiculos.DecretoRenovVehicular.VehiculosUsadosEnajenadoPermAlFab.Count > 0 Then
                        ' All vehicles in the list go into one StringBuilder and are rendered as
                        ' one cell, not one cell per vehicle, so the grid stays three columns
                        ' whatever the count.
                        Dim d As New Text.StringBuilder
                        For Each v As renovacionysustitucionvehiculosDecretoRenovVehicularVehiculosUsadosEnajenadoPermAlFab In c.Complemento.RenovacionYSustitucionVehiculos.DecretoRenovVehicular.VehiculosUsadosEnajenadoPermAlFab
                            With d
                                ' Every line is written as AppendLine then text, so the built
                                ' string starts with a line break that the Trim at the cell call
                                ' removes. Each vehicle opens with a "Vehículo:" header and its
                                ' fields are indented two spaces beneath it.
                                .AppendLine().Append(IIf(Lang = LangSel.SPA, "Vehículo:", "Vehicle:"))
                                ' A price of exactly -1 is skipped; any other amount, zero
                                ' included, is printed through Dec2Str using the document's
                                ' DecimalDigits and CurrencySymbol.
                                If v.PrecioVehUsado <> -1D Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "  Precio Vehículo Usado - ", "  Used Vehicle Price - ")).Append(Dec2Str(v.PrecioVehUsado, DecimalDigits, CurrencySymbol, False))
                                If CStr2(v.TipoVeh, "") <> "" Then
                                    ' If the catalog lookup finds nothing, valVeh stays empty and
                                    ' the line still prints the raw code, for example "  Tipo
                                    ' Vehículo - X - ".
                                    Dim decVehTipo As c_TipoVehiculoRenovacion = GetTipoVehiculoRenovacion(v.TipoVeh)
                                    Dim valVeh As String = ""
                                    If decVehTipo IsNot Nothing Then valVeh = decVehTipo.Descripcion
                                    .AppendLine().Append(IIf(Lang = LangSel.SPA, "  Tipo Vehículo - ", "  Type of Vehicle - ")).Append(v.TipoVeh).Append(" - ").Append(valVeh)
                                End If
                                ' A text field whose CStr2 value is empty is left out entirely. A
                                ' vehicle with only a brand therefore yields just its header line
                                ' plus "  Marca - ...".
                                If CStr2(v.Marca, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "  Marca - ", "  Brand - ")).Append(v.Marca)
                                If CStr2(v.TipooClase, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "  Tipo o Clase - ", "  Type or Class - ")).Append(v.TipooClase)
                                If CStr2(v.Año, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "  Año - ", "  Year - ")).Append(v.Año)
                                If CStr2(v.Modelo, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "  Modelo - ", "  Model - ")).Append(v.Modelo)
                                If CStr2(v.NIV, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "  NIV - ", "  NIV - ")).Append(v.NIV)
                                If CStr2(v.NumSerie, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "  No. Serie - ", "  Serial No. - ")).Append(v.NumSerie)
                                If CStr2(v.NumPlacas, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "  No. Placas - ", "  License Plate No. - ")).Append(v.NumPlacas)
                                If CStr2(v.NumMotor, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "  No. Motor - ", "  Motor No. - ")).Append(v.NumMotor)
                                If CStr2(v.NumFolTarjCir, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "  No. Fol. Tarj. Cir. - ", "  Circ. Card Folio Number - ")).Append(v.NumFolTarjCir)
                                If CStr2(v.NumPedIm, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "  No. PedIm - ", "  No. PedIm - ")).Append(v.NumPedIm)
                                If CStr2(v.Aduana, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "  Aduana - ", "  Customs - ")).Append(v.Aduana)
                                ' A date that CDate2 reports as DateTime.MinValue is treated as
                                ' absent. Any other date prints as a four-digit year, two-digit
                                ' month and two-digit day joined by hyphens.
                                If CDate2(v.FechaRegulVeh) <> System.DateTime.MinValue Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "  Fecha Regul. Veh. - ", "  Date Regul. Veh. - ")).Append(v.FechaRegulVeh.ToString("yyyy-MM-dd"))
                                If CStr2(v.Foliofiscal, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "  Folio Fiscal - ", "  Folio Fiscal - ")).Append(v.Foliofiscal)
                            End With
                        Next
                        ' Trim removes only the leading break and any trailing whitespace, so the
                        ' inner indentation survives. Two vehicles with only brands A and B give
                        ' "Vehículo:", "  Marca - A", "Vehículo:", "  Marca - B" on four lines.
                        ' The text is never empty, because each vehicle adds its header.
                        .AddCell(TextCell(d.ToString.Trim, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, allb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    Else
                        .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, allb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If
                Else
                    .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, allb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
                ' The new vehicle is a single object, not a list. Its four optional fields are
                ' written with no header or indentation.
                If c.Complemento.RenovacionYSustitucionVehiculos.DecretoRenovVehicular.VehiculoNuvoSemEnajenadoFabAlPerm IsNot Nothing Then
                    Dim v As renovacionysustitucionvehiculosDecretoRenovVehicularVehiculoNuvoSemEnajenadoFabAlPerm = c.Complemento.RenovacionYSustitucionVehiculos.DecretoRenovVehicular.VehiculoNuvoSemEnajenadoFabAlPerm
                    Dim d As New Text.StringBuilder
                    With d
                        If CStr2(v.Año, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "Año - ", "Year - ")).Append(v.Año)
                        If CStr2(v.Modelo, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "Modelo - ", "Model - ")).Append(v.Modelo)
                        If CStr2(v.NumPlacas, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "No. Placas - ", "License Plate No. - ")).Append(v.NumPlacas)
                        If CStr2(v.RFC, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "RFC - ", "RFC - ")).Append(v.RFC)
                    End With
                    ' If none of the four fields has a value, the builder stays empty and the cell
                    ' gets an empty string, unlike the " " placeholder used when the object itself
                    ' is missing.
                    .AddCell(TextCell(d.ToString.Trim, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, allb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                Else
                    .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, allb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
            End With
            ' Nested only when DecretoRenovVehicular exists; otherwise TBL goes straight from the
            ' decree type to substitution.
            TBL.AddCell(t2)
        End If

        '1505 Sustitución
        If c.Complemento.RenovacionYSustitucionVehiculos.DecretoSustitVehicular IsNot Nothing Then
            Dim t2 As iTextSharp.text.pdf.PdfPTable = NewPdfTable(572, {100, 236, 236}, 7, 0, False)
            With t2
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "SUSTITUCIÓN VEHÍCULOS", "REPLACEMENT OF VEHICLES"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, allb, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Vehículo Enajenado", "Alienated Vehicle"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, allb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Vehículo Usado Enajenado Perm. al Fab.", "Vehículo Usado Enajenado Perm. al Fab."), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, allb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Vehículo Nuevo Sem. Enajenado Fab. al Perm.", "Vehículo Nuvo Sem. Enajenado Fab. al Perm."), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, allb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                ' Unlike the renewal path, this value cell is built from VehEnaj and its catalog
                ' description with no emptiness check, and the two are joined by a single space
                ' instead of " - ".
                .AddCell(TextCell(c.Complemento.RenovacionYSustitucionVehiculos.DecretoSustitVehicular.VehEnaj & " " & GetVehiculoEnajenado(c.Complemento.RenovacionYSustitucionVehiculos.DecretoSustitVehicular.VehEnaj).Descripcion, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, allb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                If c.Complemento.RenovacionYSustitucionVehiculos.DecretoSustitVehicular.VehiculoUsadoEnajenadoPermAlFab IsNot Nothing Then
                    Dim v As renovacionysustitucionvehiculosDecretoSustitVehicularVehiculoUsadoEnajenadoPermAlFab = c.Complemento.RenovacionYSustitucionVehiculos.DecretoSustitVehicular.VehiculoUsadoEnajenadoPermAlFab
                    Dim d As New Text.StringBuilder
                    With d
                        ' The price is written without any -1 check, so every used vehicle that is
                        ' present shows a price line first.
                        .AppendLine().Append(IIf(Lang = LangSel.SPA, "Precio Vehículo. Usado - ", "Used Vehicle Price - ")).Append(Dec2Str(v.PrecioVehUsado, DecimalDigits, CurrencySymbol, False))
                        If CStr2(v.TipoVeh, "") <> "" Then
                            Dim decVehTipo As c_TipoVehiculoRenovacion = GetTipoVehiculoRenovacion(v.TipoVeh)
                            Dim valVeh As String = ""
                            If decVehTipo IsNot Nothing Then valVeh = decVehTipo.Descripcion
                            .AppendLine().Append(IIf(Lang = LangSel.SPA, "Tipo Vehículo - ", "Type of Vehicle - ")).Append(v.TipoVeh).Append(" - ").Append(valVeh)
                        End If
                        If CStr2(v.Marca, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "Marca - ", "Brand - ")).Append(v.Marca)
                        If CStr2(v.TipooClase, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "Tipo o Clase - ", "Type or Class - ")).Append(v.TipooClase)
                        If CStr2(v.Año, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "Año - ", "Year - ")).Append(v.Año)
                        If CStr2(v.Modelo, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "Modelo - ", "Model - ")).Append(v.Modelo)
                        If CStr2(v.NIV, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "NIV - ", "NIV - ")).Append(v.NIV)
                        If CStr2(v.NumSerie, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "No. Serie - ", "Serial No. - ")).Append(v.NumSerie)
                        If CStr2(v.NumPlacas, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "No. Placas - ", "License Plate No. - ")).Append(v.NumPlacas)
                        If CStr2(v.NumMotor, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "No. Motor - ", "Motor No. - ")).Append(v.NumMotor)
                        If CStr2(v.NumFolTarjCir, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "No. Fol. Tarj. Cir. - ", "Circ. Card Folio Number - ")).Append(v.NumFolTarjCir)
                        ' Only the substitution used vehicle has this field. It sits between the
                        ' circulation-card folio and the import document number.
                        If CStr2(v.NumFolAvisoint, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "No. Fol. Aviso. Int. - ", "Fol. Notice. Int. - ")).Append(v.NumFolAvisoint)
                        If CStr2(v.NumPedIm, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "No. PedIm - ", "No. PedIm - ")).Append(v.NumPedIm)
                        If CStr2(v.Aduana, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "Aduana - ", "Customs - ")).Append(v.Aduana)
                        If CDate2(v.FechaRegulVeh) <> System.DateTime.MinValue Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "Fecha Regul. Veh. - ", "Date Regul. Veh. - ")).Append(v.FechaRegulVeh.ToString("yyyy-MM-dd"))
                        If CStr2(v.Foliofiscal, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "Folio Fiscal - ", "Folio Fiscal - ")).Append(v.Foliofiscal)
                    End With
                    ' The leading break from the first AppendLine is trimmed away. Because the
                    ' price line is always written, this cell text is never empty.
                    .AddCell(TextCell(d.ToString.Trim, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, allb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                Else
                    .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, allb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
                ' Follows the same four-field rule as the renewal new vehicle: an object with no
                ' filled fields produces an empty cell rather than " ".
                If c.Complemento.RenovacionYSustitucionVehiculos.DecretoSustitVehicular.VehiculoNuvoSemEnajenadoFabAlPerm IsNot Nothing Then
                    Dim v As renovacionysustitucionvehiculosDecretoSustitVehicularVehiculoNuvoSemEnajenadoFabAlPerm = c.Complemento.RenovacionYSustitucionVehiculos.DecretoSustitVehicular.VehiculoNuvoSemEnajenadoFabAlPerm
                    Dim d As New Text.StringBuilder
                    With d
                        If CStr2(v.Año, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "Año - ", "Year - ")).Append(v.Año)
                        If CStr2(v.Modelo, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "Modelo - ", "Model - ")).Append(v.Modelo)
                        If CStr2(v.NumPlacas, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "No. Placas - ", "License Plate No. - ")).Append(v.NumPlacas)
                        If CStr2(v.RFC, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "RFC - ", "RFC - ")).Append(v.RFC)
                    End With
                    .AddCell(TextCell(d.ToString.Trim, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, allb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                Else
                    .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, allb, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
            End With
            ' Nested last, so substitution always appears below renewal when both decrees are
            ' present.
            TBL.AddCell(t2)
        End If
        ' The outer table is returned even when both decree nodes are missing, in which case it
        ' holds only the decree-type section.
        Return TBL
    End Function

End Class
