' Builds the PDF block for a destruction-certificate complement of a CFDI 3.3 comprobante, as one
' iTextSharp table the caller can place in the document. The block has up to three stacked
' sections: a certificate header (series and folio), an optional destroyed-vehicle section and an
' optional customs section. Each section is a two-column label/value table (100 and 472 wide)
' built with NewPdfTable and filled with TextCell, then added as a single cell of an outer
' 572-wide table. Labels follow Lang, and colours and borders come from the shared PDFLayout
' settings.
Imports iTextSharp.text.pdf
Imports CALNOFEN.DescargaDesk.Utilities

Partial Public Class PDF33

    ''' <summary>
    ''' Reads c.Complemento.CertificadoDestruccion with no Nothing check, so it must only be called
    ''' when the comprobante carries this complement. Sections appear in a fixed order: header,
    ''' vehicle, customs.
    ''' </summary>
    Private Function GetPdfCertificadoDestruccion(ByVal c As CFDI3_3.Comprobante33) As PdfPTable
        ' A single layout flag sets the border of every cell in all sections, titles included:
        ' ALLBORDERS when Bordes is set, NOBORDERS otherwise.
        Dim borderSize As Integer = If(Me.PDFLayout.ComplementosEtiquetas.Bordes, ALLBORDERS, NOBORDERS)

        Dim tbl As PdfPTable, tblCertificadoDestruccion As PdfPTable
        ' The outer container has no explicit column widths; each finished section table is
        ' appended to it as one cell.
        tbl = NewPdfTable(572, Nothing, 0, 0, False)

        ' This is the only section table created with 0 as its third argument. The vehicle and
        ' customs tables pass 7 there.
        tblCertificadoDestruccion = NewPdfTable(572, {100, 472}, 0, 0, False)
        ' Section titles pass the table's column count (2) as the last TextCell argument, where
        ' every label and value cell passes 1. Titles also use the ComplementosEtiquetasTitulos
        ' colours instead of ComplementosEtiquetas. Any Lang other than SPA gets the English text.
        tblCertificadoDestruccion.AddCell(TextCell(IIf(Lang = LangSel.SPA, "CERTIFICADO DE DESTRUCCIÓN", "DESTRUCTION CERTIFICATE"), 1, 7, 1, Me.PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, Me.PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, borderSize, 1, Me.PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, tblCertificadoDestruccion.NumberOfColumns))
        ' The series value is only changed here to build the catalogue key. The cell below still
        ' prints the original Serie.
        Dim sSerie As String = CStr2(c.Complemento.CertificadoDestruccion.Serie, "")
        ' The lookup key always ends in a period. For example, a series of "5" is looked up as
        ' "5.", while "5." is used unchanged.
        If sSerie.EndsWith(".") = False Then sSerie = sSerie & "."
        ' When the catalogue has no matching entry it returns Nothing, and the next line turns
        ' that into an empty description.
        Dim tipoSerie As DBCatalogos.c_TipoSerie = DBCatalogos.GetTipoSerie(sSerie)
        Dim descSerie As String = If(tipoSerie IsNot Nothing, tipoSerie.Descripcion, "")
        tblCertificadoDestruccion.AddCell(TextCell("Serie", 0, 7, 1, Me.PDFLayout.ComplementosEtiquetas.ColorNegrita, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, borderSize, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
        ' The value cell shows the raw series, then " - ", then the description. With no catalogue
        ' match it shows the series followed by " - " and nothing after.
        tblCertificadoDestruccion.AddCell(TextCell(c.Complemento.CertificadoDestruccion.Serie & " - " & descSerie, 0, 7, 0, Me.PDFLayout.ComplementosEtiquetas.ColorNormal, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, borderSize, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
        ' Cells go in strictly in label/value pairs, so each pair fills exactly one row of the
        ' two-column table.
        tblCertificadoDestruccion.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Núm. Fol. Des. Veh.", "No. Fol. Des. Veh."), 0, 7, 1, Me.PDFLayout.ComplementosEtiquetas.ColorNegrita, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, borderSize, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
        tblCertificadoDestruccion.AddCell(TextCell(c.Complemento.CertificadoDestruccion.NumFolDesVeh, 0, 7, 0, Me.PDFLayout.ComplementosEtiquetas.ColorNormal, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, borderSize, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
        ' The header section is always added, even when the optional sections below are absent.
        tbl.AddCell(tblCertificadoDestruccion)

        ' The vehicle section is skipped entirely when there is no VehiculoDestruido element, so
        ' no empty title row is drawn.
        If c.Complemento.CertificadoDestruccion.VehiculoDestruido IsNot Nothing Then
            ' This uses the same 100/472 split as the header so the label columns of all sections
            ' line up.
            Dim tblVehiculoDestruido As PdfPTable = NewPdfTable(572, {100, 472}, 7, 0, False)
            tblVehiculoDestruido.AddCell(TextCell(IIf(Lang = LangSel.SPA, "VEHÍCULO DESTRUIDO", "DESTROYED VEHICLE"), 1, 7, 1, Me.PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, Me.PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, borderSize, 1, Me.PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, tblVehiculoDestruido.NumberOfColumns))
            tblVehiculoDestruido.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Marca", "Brand"), 0, 7, 1, Me.PDFLayout.ComplementosEtiquetas.ColorNegrita, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, borderSize, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            tblVehiculoDestruido.AddCell(TextCell(c.Complemento.CertificadoDestruccion.VehiculoDestruido.Marca, 0, 7, 0, Me.PDFLayout.ComplementosEtiquetas.ColorNormal, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, borderSize, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            tblVehiculoDestruido.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo o Clase", "Type or Class"), 0, 7, 1, Me.PDFLayout.ComplementosEtiquetas.ColorNegrita, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, borderSize, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            tblVehiculoDestruido.AddCell(TextCell(c.Complemento.CertificadoDestruccion.VehiculoDestruido.TipooClase, 0, 7, 0, Me.PDFLayout.ComplementosEtiquetas.ColorNormal, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, borderSize, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            tblVehiculoDestruido.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Año", "Year"), 0, 7, 1, Me.PDFLayout.ComplementosEtiquetas.ColorNegrita, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, borderSize, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            ' Marca, TipooClase, Año, NumPlacas and NumFolTarjCir are always printed. Only Modelo,
            ' NIV, NumSerie and NumMotor are conditional.
            tblVehiculoDestruido.AddCell(TextCell(c.Complemento.CertificadoDestruccion.VehiculoDestruido.Año, 0, 7, 0, Me.PDFLayout.ComplementosEtiquetas.ColorNormal, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, borderSize, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            ' Each optional field adds its label and value together or not at all. Adding only one
            ' of them would shift every later value into the label column.
            If Utilities.CStr2(c.Complemento.CertificadoDestruccion.VehiculoDestruido.Modelo, "") <> "" Then
                tblVehiculoDestruido.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Modelo", "Model"), 0, 7, 1, Me.PDFLayout.ComplementosEtiquetas.ColorNegrita, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, borderSize, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                tblVehiculoDestruido.AddCell(TextCell(c.Complemento.CertificadoDestruccion.VehiculoDestruido.Modelo, 0, 7, 0, Me.PDFLayout.ComplementosEtiquetas.ColorNormal, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, borderSize, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
            ' The label is "NIV" in both languages.
            If Utilities.CStr2(c.Complemento.CertificadoDestruccion.VehiculoDestruido.NIV, "") <> "" Then
                tblVehiculoDestruido.AddCell(TextCell(IIf(Lang = LangSel.SPA, "NIV", "NIV"), 0, 7, 1, Me.PDFLayout.ComplementosEtiquetas.ColorNegrita, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, borderSize, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                tblVehiculoDestruido.AddCell(TextCell(c.Complemento.CertificadoDestruccion.VehiculoDestruido.NIV, 0, 7, 0, Me.PDFLayout.ComplementosEtiquetas.ColorNormal, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, borderSize, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
            If Utilities.CStr2(c.Complemento.CertificadoDestruccion.VehiculoDestruido.NumSerie, "") <> "" Then
                tblVehiculoDestruido.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Núm. Serie", "Serial No."), 0, 7, 1, Me.PDFLayout.ComplementosEtiquetas.ColorNegrita, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, borderSize, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                tblVehiculoDestruido.AddCell(TextCell(c.Complemento.CertificadoDestruccion.VehiculoDestruido.NumSerie, 0, 7, 0, Me.PDFLayout.ComplementosEtiquetas.ColorNormal, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, borderSize, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
            ' Plates are printed unconditionally, between the optional serial-number and
            ' motor-number rows, so the row order stays fixed whichever optional fields are
            ' present.
            tblVehiculoDestruido.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Núm. Placas", "Plates No."), 0, 7, 1, Me.PDFLayout.ComplementosEtiquetas.ColorNegrita, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, borderSize, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            tblVehiculoDestruido.AddCell(TextCell(c.Complemento.CertificadoDestruccion.VehiculoDestruido.NumPlacas, 0, 7, 0, Me.PDFLayout.ComplementosEtiquetas.ColorNormal, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, borderSize, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            If Utilities.CStr2(c.Complemento.CertificadoDestruccion.VehiculoDestruido.NumMotor, "") <> "" Then
                tblVehiculoDestruido.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Núm. Motor", "Motor No."), 0, 7, 1, Me.PDFLayout.ComplementosEtiquetas.ColorNegrita, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, borderSize, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                tblVehiculoDestruido.AddCell(TextCell(c.Complemento.CertificadoDestruccion.VehiculoDestruido.NumMotor, 0, 7, 0, Me.PDFLayout.ComplementosEtiquetas.ColorNormal, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, borderSize, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
            ' The circulation-card folio is always the last row of the vehicle section.
            tblVehiculoDestruido.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Núm. Fol. Tarj. Cir.", "Fol. Cir. Card No."), 0, 7, 1, Me.PDFLayout.ComplementosEtiquetas.ColorNegrita, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, borderSize, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            tblVehiculoDestruido.AddCell(TextCell(c.Complemento.CertificadoDestruccion.VehiculoDestruido.NumFolTarjCir, 0, 7, 0, Me.PDFLayout.ComplementosEtiquetas.ColorNormal, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, borderSize, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            ' The vehicle section goes into the outer table only after all its rows are complete.
            tbl.AddCell(tblVehiculoDestruido)
        End If

        ' The customs section follows the same rule: it appears only when InformacionAduanera
        ' exists, and then all three of its fields are printed without emptiness checks.
        If c.Complemento.CertificadoDestruccion.InformacionAduanera IsNot Nothing Then
            Dim tblInextaduaneras As PdfPTable = NewPdfTable(572, {100, 472}, 7, 0, False)
            tblInextaduaneras.AddCell(TextCell(IIf(Lang = LangSel.SPA, "INFORMACIÓN ADUANERA", "CUSTOMS INFORMATION"), 1, 7, 1, Me.PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, Me.PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, borderSize, 1, Me.PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, tblInextaduaneras.NumberOfColumns))
            tblInextaduaneras.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Núm. Ped. Imp.", "No. Ped. Imp."), 0, 7, 1, Me.PDFLayout.ComplementosEtiquetas.ColorNegrita, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, borderSize, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            tblInextaduaneras.AddCell(TextCell(c.Complemento.CertificadoDestruccion.InformacionAduanera.NumPedImp, 0, 7, 0, Me.PDFLayout.ComplementosEtiquetas.ColorNormal, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, borderSize, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            tblInextaduaneras.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Fecha", "Date"), 0, 7, 1, Me.PDFLayout.ComplementosEtiquetas.ColorNegrita, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, borderSize, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            ' Fecha is passed to TextCell as stored in the complement, with no date formatting
            ' here.
            tblInextaduaneras.AddCell(TextCell(c.Complemento.CertificadoDestruccion.InformacionAduanera.Fecha, 0, 7, 0, Me.PDFLayout.ComplementosEtiquetas.ColorNormal, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, borderSize, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            tblInextaduaneras.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Aduana", "Customs"), 0, 7, 1, Me.PDFLayout.ComplementosEtiquetas.ColorNegrita, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, borderSize, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            tblInextaduaneras.AddCell(TextCell(c.Complemento.CertificadoDestruccion.InformacionAduanera.Aduana, 0, 7, 0, Me.PDFLayout.ComplementosEtiquetas.ColorNormal, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, borderSize, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            ' Because this is appended last, customs information always prints below the vehicle
            ' section when both are present.
            tbl.AddCell(tblInextaduaneras)
        End If

        ' The outer table always contains the header section, plus zero, one or two further
        ' sections depending on which optional elements exist.
        Return tbl
    End Function

End Class
