' Builds an iTextSharp table that prints the vehicle renewal and replacement complement of a CFDI
' 3.3 voucher, with labels in Spanish or English depending on Lang. An outer table always receives
' a header block with the decree type. It then receives up to two three-column section tables, one
' for the renewal decree and one for the replacement decree, each added only when its decree
' object is present. Each section has a title row, a row of three labels and a row of three
' values. Codes are shown next to descriptions looked up through DBCatalogos, and multi-field
' values are built in a StringBuilder and trimmed into one cell.
Imports System.Text
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports CALNOFEN.DescargaDesk.CFDI3_3


Partial Public Class PDF33
    ''' <summary>
    ''' The voucher must carry a non-null Complemento.RenovacionYSustitucionVehiculos, because the
    ''' decree type check dereferences it unconditionally. The method also reads class-level state
    ''' (Lang, PDFLayout, DecimalDigits, CurrencySymbol) to choose labels, colors, borders and price
    ''' formatting.
    ''' </summary>
    Private Function GetPdfRenovacionYSustitucionVehiculos(c As Comprobante33) As PdfPTable
        ' The border setting is chosen once from the layout's label options and passed to every
        ' cell in the method, title cells included, so all sections share one border style.
        Dim vbord = If(PDFLayout.ComplementosEtiquetas.Bordes, ALLBORDERS, NOBORDERS)

        ' The column widths used below add up to this total: 100+472 for the header and
        ' 100+236+236 for each section. Widths that no longer add up to 572 would change the
        ' column proportions.
        Dim Large = 572
        'Cols = {100, 472}
        '1 ROW - Encabezado

        Dim PdfTbl As PdfPTable = NewPdfTable(Large)

        ' The header table has two columns. The title passes the column count as its last
        ' argument, while the "Decree Type" label and its value pass 1 and sit side by side on the
        ' next row.
        Dim PdfTblR1 As PdfPTable = NewPdfTable(Large, New Single() {100, 472})
        With PdfTblR1
            ' The title cell receives .NumberOfColumns as its last argument, where every other
            ' cell passes 1, so the title row is filled by this single cell.
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "RENOVACIÓN Y SUSTITUCIÓN DE VEHÍCULOS", "RENOVATION AND REPLACEMENT VEHICLES"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, vbord, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, , 2, 2, .NumberOfColumns))
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo de Decreto", "Decree Type"), , 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, vbord, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, , 2, 2, 1))

            ' When a decree type is present, the cell shows the code and the catalog description
            ' joined by " - ". For a code K, the text becomes "K - " followed by the Descripcion
            ' of the catalog entry found for K.
            If c.Complemento.RenovacionYSustitucionVehiculos.TipoDeDecreto IsNot Nothing Then
                .AddCell(TextCell(c.Complemento.RenovacionYSustitucionVehiculos.TipoDeDecreto + " - " + DBCatalogos.GetTipoDeDecreto(c.Complemento.RenovacionYSustitucionVehiculos.TipoDeDecreto).Descripcion, , 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, vbord, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, , 2, 2, 1))
            Else
                ' iTextSharp lays out only complete rows, so each branch adds exactly one value
                ' cell. The single space keeps the two-column row complete when no decree type
                ' exists.
                .AddCell(TextCell(" ", , 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, vbord, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, , 2, 2, 1))
            End If

        End With
        ' The header table is nested as one cell of the outer table, so it stacks above the
        ' sections added later.
        PdfTbl.AddCell(PdfTblR1)


        ' The renewal section is built only when this decree object exists. Without it, the outer
        ' table goes straight to the replacement check.
        If c.Complemento.RenovacionYSustitucionVehiculos.DecretoRenovVehicular IsNot Nothing Then
            '1 Row


            Dim table = NewPdfTable(Large, New Single() {100, 236, 236}, 7)
            ' Cells are added in row order: one title, then three labels, then exactly three
            ' values. Each value branch below adds one cell, either real text or a single-space
            ' placeholder, so the value row always matches the three label columns.
            With table
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "RENOVACIÓN DE VEHÍCULOS", "RENEWAL OF VEHICLES"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, vbord, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, , 2, 2, .NumberOfColumns))
                '2 Row
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Vehículo Enajenado", "Alienated Vehicle"), , 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, vbord, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, , 2, 2, 1))
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Vehículo Usado Enajenado Perm. al Fab.", "Vehículo Usado Enajenado Perm. al Fab."), , 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, vbord, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, , 2, 2, 1))
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Vehículo Nuevo Sem. Enajenado Fab. al Perm.", "Vehículo Nuvo Sem. Enajenado Fab. al Perm."), , 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, vbord, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, , 2, 2, 1))

                'Other One
                If Utilities.CStr2(c.Complemento.RenovacionYSustitucionVehiculos.DecretoRenovVehicular.VehEnaj, "") <> "" Then
                    ' The code and its catalog description are joined with " - ", the same format
                    ' the decree type uses.
                    Dim lts = c.Complemento.RenovacionYSustitucionVehiculos.DecretoRenovVehicular.VehEnaj + " - " + DBCatalogos.GetVehiculoEnajenado(c.Complemento.RenovacionYSustitucionVehiculos.DecretoRenovVehicular.VehEnaj).Descripcion
                    .AddCell(TextCell(lts, , 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, vbord, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, , 2, 2, 1))
                Else
                    .AddCell(TextCell(" ", , 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, vbord, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, , 2, 2, 1))
                End If
                'Other One

                If c.Complemento.RenovacionYSustitucionVehiculos.DecretoRenovVehicular.VehiculosUsadosEnajenadoPermAlFab IsNot Nothing AndAlso c.Complemento.RenovacionYSustitucionVehiculos.DecretoRenovVehicular.VehiculosUsadosEnajenadoPermAlFab.Count > 0 Then
                    ' One builder collects all used vehicles, so the second vehicle's block
                    ' follows the first one's last line within the same cell.
                    Dim dt As New StringBuilder
                    For Each n In c.Complemento.RenovacionYSustitucionVehiculos.DecretoRenovVehicular.VehiculosUsadosEnajenadoPermAlFab
                        With dt
                            ' Each vehicle starts on a new line with a "Vehicle:" heading, and its
                            ' fields follow on lines indented by two spaces. For one vehicle with
                            ' only Marca "ABC", the builder holds a line break, then "Vehicle:",
                            ' then a line break and "  Brand - ABC". The Trim below removes the
                            ' leading break.
                            .AppendLine().Append(IIf(Lang = LangSel.SPA, "Vehículo:", "Vehicle:"))
                            ' A price of -1 is treated as absent and produces no line. Any other
                            ' value is formatted by Dec2Str with the class's decimal digits and
                            ' currency symbol.
                            If n.PrecioVehUsado <> -1 Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "  Precio Vehículo Usado - ", "  Used Vehicle Price - ")).Append(Dec2Str(n.PrecioVehUsado, DecimalDigits, CurrencySymbol))
                            If Utilities.CStr2(n.TipoVeh, "") <> "" Then
                                ' If the catalog has no entry for the code, d stays empty and the
                                ' line ends in "code - " with no description.
                                Dim v = DBCatalogos.GetTipoVehiculoRenovacion(n.TipoVeh)
                                Dim d = ""
                                If v IsNot Nothing Then d = v.Descripcion
                                .AppendLine().Append(IIf(Lang = LangSel.SPA, "  Tipo Vehículo - ", "  Type of Vehicle - ")).Append(n.TipoVeh).Append(" - ").Append(d)
                            End If
                            If Utilities.CStr2(n.Marca, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "  Marca - ", "  Brand - ")).Append(n.Marca)
                            If Utilities.CStr2(n.TipooClase, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "  Tipo o Clase - ", "  Type or Class - ")).Append(n.TipooClase)
                            If Utilities.CStr2(n.Año, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "  Año - ", "  Year - ")).Append(n.Año)
                            If Utilities.CStr2(n.Modelo, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "  Modelo - ", "  Model - ")).Append(n.Modelo)
                            If Utilities.CStr2(n.NIV, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "  NIV - ", "  NIV - ")).Append(n.NIV)
                            If Utilities.CStr2(n.NumSerie, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "  No. Serie - ", "  Serial No. - ")).Append(n.NumSerie)
                            If Utilities.CStr2(n.NumPlacas, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "  No. Placas - ", "  License Plate No. - ")).Append(n.NumPlacas)
                            If Utilities.CStr2(n.NumMotor, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "  No. Motor - ", "  Motor No. - ")).Append(n.NumMotor)
                            If Utilities.CStr2(n.NumFolTarjCir, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "  No. Fol. Tarj. Cir. - ", "  Circ. Card Folio Number - ")).Append(n.NumFolTarjCir)
                            If Utilities.CStr2(n.NumPedIm, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "  No. PedIm - ", "  No. PedIm - ")).Append(n.NumPedIm)
                            If Utilities.CStr2(n.Aduana, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "  Aduana - ", "  Customs - ")).Append(n.Aduana)
                            ' The date line is added only when Utilities.CDate2 does not give
                            ' Nothing. The raw FechaRegulVeh is then appended as it stands, not
                            ' the converted value.
                            If Utilities.CDate2(n.FechaRegulVeh) <> Nothing Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "  Fecha Regul. Veh. - ", "  Date Regul. Veh. - ")).Append(n.FechaRegulVeh)
                            If Utilities.CStr2(n.Foliofiscal, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "  Folio Fiscal - ", "  Folio Fiscal - ")).Append(n.Foliofiscal)

                        End With

                    Next
                    ' Trim removes the leading line break that the first AppendLine left, so the
                    ' cell text starts at the first heading.
                    .AddCell(TextCell(dt.ToString.Trim, , 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, vbord, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, , 2, 2, 1))
                Else
                    .AddCell(TextCell(" ", , 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, vbord, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, , 2, 2, 1))
                End If

                ' The new or semi-new vehicle is a single object, not a list, and only four fields
                ' are printed. If the object exists but all four fields are empty, the cell text
                ' trims to an empty string instead of the single-space placeholder.
                If c.Complemento.RenovacionYSustitucionVehiculos.DecretoRenovVehicular.VehiculoNuvoSemEnajenadoFabAlPerm IsNot Nothing Then
                    Dim p = c.Complemento.RenovacionYSustitucionVehiculos.DecretoRenovVehicular.VehiculoNuvoSemEnajenadoFabAlPerm
                    Dim dt As New StringBuilder
                    With dt
                        ' The first appended line starts with a break and has no indent, so the
                        ' Trim at the end leaves "Year - …" or whichever field comes first as the
                        ' opening text.
                        If Utilities.CStr2(p.Año, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "Año - ", "Year - ")).Append(p.Año)
                        If Utilities.CStr2(p.Modelo, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "Modelo - ", "Model - ")).Append(p.Modelo)
                        If Utilities.CStr2(p.NumPlacas, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "No. Placas - ", "License Plate No. - ")).Append(p.NumPlacas)
                        If Utilities.CStr2(p.RFC, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "RFC - ", "RFC - ")).Append(p.RFC)
                    End With
                    ' The cell takes the trimmed builder text. The lines keep their order: year,
                    ' model, plates, RFC.
                    .AddCell(TextCell(dt.ToString.Trim, , 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, vbord, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, , 2, 2, 1))
                Else
                    .AddCell(TextCell(" ", , 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, vbord, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, , 2, 2, 1))
                End If
            End With

            ' The finished renewal table is added as one cell of the outer table, below the
            ' header.
            PdfTbl.AddCell(table)
        End If

        ' The replacement section mirrors the renewal layout. It differs in three ways: it holds
        ' one used vehicle instead of a list, it has an extra aviso folio line, and its price is
        ' always printed.
        If c.Complemento.RenovacionYSustitucionVehiculos.DecretoSustitVehicular IsNot Nothing Then
            '1 Row

            Dim table = NewPdfTable(Large, New Single() {100, 236, 236}, 7)
            With table
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "SUSTITUCIÓN VEHÍCULOS", "REPLACEMENT OF VEHICLES"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, vbord, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, , 2, 2, .NumberOfColumns))

                '2 Row
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Vehículo Enajenado", "Alienated Vehicle"), , 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, vbord, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, , 2, 2, 1))
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Vehículo Usado Enajenado Perm. al Fab.", "Vehículo Usado Enajenado Perm. al Fab."), , 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, vbord, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, , 2, 2, 1))
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Vehículo Nuevo Sem. Enajenado Fab. al Perm.", "Vehículo Nuvo Sem. Enajenado Fab. al Perm."), , 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, vbord, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, , 2, 2, 1))

                ' Unlike the renewal section, the code and description are joined by a single
                ' space, and no emptiness check comes first. The catalog lookup runs whenever the
                ' replacement decree exists.
                Dim lbs = c.Complemento.RenovacionYSustitucionVehiculos.DecretoSustitVehicular.VehEnaj + " " + DBCatalogos.GetVehiculoEnajenado(c.Complemento.RenovacionYSustitucionVehiculos.DecretoSustitVehicular.VehEnaj).Descripcion
                .AddCell(TextCell(lbs, , 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, vbord, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, , 2, 2, 1))

                ' A missing used-vehicle object gives the single-space placeholder, which keeps
                ' the three-cell value row complete.
                If c.Complemento.RenovacionYSustitucionVehiculos.DecretoSustitVehicular.VehiculoUsadoEnajenadoPermAlFab IsNot Nothing Then
                    Dim p = c.Complemento.RenovacionYSustitucionVehiculos.DecretoSustitVehicular.VehiculoUsadoEnajenadoPermAlFab

                    '.PrecioVehUsado

                    Dim dt As New StringBuilder
                    With dt
                        ' The price line is always written here, with no -1 check, so a sentinel
                        ' value would be formatted and printed as an amount.
                        .AppendLine().Append(IIf(Lang = LangSel.SPA, "Precio Vehículo. Usado - ", "Used Vehicle Price - ")).Append(Dec2Str(p.PrecioVehUsado, DecimalDigits, CurrencySymbol))
                        '.TipoVeh
                        If Utilities.CStr2(p.TipoVeh, "") <> "" Then
                            ' As in the renewal list, a catalog miss leaves the description empty
                            ' and still prints the code.
                            Dim v = DBCatalogos.GetTipoVehiculoRenovacion(p.TipoVeh)
                            Dim d = ""
                            If v IsNot Nothing Then d = v.Descripcion
                            .AppendLine().Append(IIf(Lang = LangSel.SPA, "Tipo Vehículo - ", "Type of Vehicle - ")).Append(p.TipoVeh).Append(" - ").Append(d)
                        End If
                        '.Marca
                        If Utilities.CStr2(p.Marca, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "Marca - ", "Brand - ")).Append(p.Marca)
                        'p.TipooClase
                        If Utilities.CStr2(p.TipooClase, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "Tipo o Clase - ", "Type or Class - ")).Append(p.TipooClase)
                        'p.Año 
                        If Utilities.CStr2(p.Año, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "Año - ", "Year - ")).Append(p.Año)
                        'p.Modelo 
                        If Utilities.CStr2(p.Modelo, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "Modelo - ", "Model - ")).Append(p.Modelo)
                        'p.NIV 
                        If Utilities.CStr2(p.NIV, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "NIV - ", "NIV - ")).Append(p.NIV)
                        'p.NumSerie 
                        If Utilities.CStr2(p.NumSerie, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "No. Serie - ", "Serial No. - ")).Append(p.NumSerie)
                        'p.NumPlacas 
                        If Utilities.CStr2(p.NumPlacas, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "No. Placas - ", "License Plate No. - ")).Append(p.NumPlacas)
                        'p.NumMotor 
                        If Utilities.CStr2(p.NumMotor, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "No. Motor - ", "Motor No. - ")).Append(p.NumMotor)
                        'p.NumFolTarjCir 
                        If Utilities.CStr2(p.NumFolTarjCir, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "No. Fol. Tarj. Cir. - ", "Circ. Card Folio Number - ")).Append(p.NumFolTarjCir)
                        'p.NumFolAvisoint 
                        If Utilities.CStr2(p.NumFolAvisoint, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "No. Fol. Aviso. Int. - ", "Fol. Notice. Int. - ")).Append(p.NumFolAvisoint)
                        'p.NumPedIm 
                        If Utilities.CStr2(p.NumPedIm, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "No. PedIm - ", "No. PedIm - ")).Append(p.NumPedIm)
                        'p.Aduana 
                        If Utilities.CStr2(p.Aduana, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "Aduana - ", "Customs - ")).Append(p.Aduana)
                        'p.FechaRegulVeh 
                        If Utilities.CDate2(p.FechaRegulVeh) <> Nothing Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "Fecha Regul. Veh. - ", "Date Regul. Veh. - ")).Append(p.FechaRegulVeh)
                        'p.Foliofiscal 
                        If Utilities.CStr2(p.Foliofiscal, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "Folio Fiscal - ", "Folio Fiscal - ")).Append(p.Foliofiscal)

                    End With
                    ' Trim drops the leading break in front of the price line, so the cell starts
                    ' with the price.
                    .AddCell(TextCell(dt.ToString.Trim, , 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, vbord, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, , 2, 2, 1))
                Else
                    .AddCell(TextCell(" ", , 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, vbord, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, , 2, 2, 1))
                End If

                ' The same four-field block is used for the new vehicle as in the renewal section.
                ' It trims to an empty cell if the object exists with no filled fields.
                If c.Complemento.RenovacionYSustitucionVehiculos.DecretoSustitVehicular.VehiculoNuvoSemEnajenadoFabAlPerm IsNot Nothing Then
                    Dim p = c.Complemento.RenovacionYSustitucionVehiculos.DecretoSustitVehicular.VehiculoNuvoSemEnajenadoFabAlPerm
                    Dim dt As New StringBuilder
                    With dt
                        If Utilities.CStr2(p.Año, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "Año - ", "Year - ")).Append(p.Año)
                        If Utilities.CStr2(p.Modelo, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "Modelo - ", "Model - ")).Append(p.Modelo)
                        If Utilities.CStr2(p.NumPlacas, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "No. Placas - ", "License Plate No. - ")).Append(p.NumPlacas)
                        If Utilities.CStr2(p.RFC, "") <> "" Then .AppendLine().Append(IIf(Lang = LangSel.SPA, "RFC - ", "RFC - ")).Append(p.RFC)
                    End With
                    ' The cell takes the trimmed builder text, which completes the three-cell
                    ' value row of the replacement section.
                    .AddCell(TextCell(dt.ToString.Trim, , 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, vbord, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, , 2, 2, 1))
                Else
                    .AddCell(TextCell(" ", , 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, vbord, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, , 2, 2, 1))
                End If

            End With


            ' The replacement table is added after the renewal table. When both decrees exist,
            ' renewal therefore always appears above replacement.
            PdfTbl.AddCell(table)
        End If


        ' The returned table always holds the header block, followed by zero, one or two section
        ' tables depending on which decree objects are present.
        Return PdfTbl
    End Function


End Class
