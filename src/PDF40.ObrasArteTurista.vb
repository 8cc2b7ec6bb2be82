' Renders two CFDI 4.0 complements of a Comprobante40 as iTextSharp tables for the invoice PDF:
' the art works and antiques complement, and the foreign tourist passenger complement. Each method
' builds a two-column table 572 wide and opens it with a title row. It then adds a label and value
' pair only for each field that holds a value. Labels switch between Spanish and English on
' Me.Lang, and colours and borders come from PDFLayout.ComplementosEtiquetasTitulos for the title
' and ComplementosEtiquetas for the fields. Catalogue-coded fields are shown as "code -
' description" through DBCatalogos lookups, and the finished table is returned for the caller to
' place.
Imports iTextSharp.text.pdf
Imports CALNOFEN.DescargaDesk.CFDI4_0

Partial Public Class PDF40

    ''' <summary>
    ''' Builds the ObrasArteAntiguedades table. Every branch reads
    ''' c.Complemento.ObrasArteAntiguedades without a Nothing check, so that complement must be
    ''' present when this is called, or a NullReferenceException is thrown before any row is added.
    ''' </summary>
    Private Function GetPdfObrasArteAntiguedades(c As Comprobante40) As PdfPTable

        'ArtesPlásticas

        Dim tamCeldaFrontera As Integer = If(Me.PDFLayout.ComplementosEtiquetas.Bordes, ALLBORDERS, NOBORDERS)

        ' Column widths 150 and 422 add up to the table width of 572, giving a narrow label column
        ' and a wide value column.
        Dim TABLE As PdfPTable = Me.NewPdfTable(572, New Single() {150, 422}, 0.0, 0.0, False)

        With TABLE
            ' The title passes .NumberOfColumns where field cells pass 1 in the same position, so
            ' it fills the whole first row. Its colours come from ComplementosEtiquetasTitulos
            ' rather than ComplementosEtiquetas.
            .AddCell(Me.TextCell(If(Me.Lang = LangSel.SPA, "OBRAS DE ARTE PLÁSTICAS Y ANTIGÜEDADES", "ARTWORKS ANTIQUES"), 1, 7, 1, Me.PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, Me.PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, tamCeldaFrontera, 1, Me.PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

            'Tipo Bien
            If Utilities.CStr2(c.Complemento.ObrasArteAntiguedades.TipoBien, "") <> "" Then
                ' The catalogue lookup can return Nothing for an unknown code. The description
                ' then falls back to an empty string, and the value cell reads like "99 - ", with
                ' the code followed by a bare dash.
                Dim tb As DBCatalogos.c_TipoDeBien = DBCatalogos.GetTipoDeBien(c.Complemento.ObrasArteAntiguedades.TipoBien)
                Dim tbtxt As String = If(tb IsNot Nothing, tb.Descripcion, "")

                ' Each field adds exactly two cells, a bold label and a normal value. Because the
                ' table has two columns, this keeps every label on the left. Adding a single cell
                ' anywhere would shift all the rows after it by one column.
                .AddCell(Me.TextCell(If(Lang = LangSel.SPA, "Tipo Bien", "Type of Goods"), 0, 7, 1, Me.PDFLayout.ComplementosEtiquetas.ColorNegrita, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, tamCeldaFrontera, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(Me.TextCell(c.Complemento.ObrasArteAntiguedades.TipoBien & " - " & tbtxt, 0, 7, 0, Me.PDFLayout.ComplementosEtiquetas.ColorNormal, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, tamCeldaFrontera, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If

            'Otros Tipo de Bien
            If Utilities.CStr2(c.Complemento.ObrasArteAntiguedades.OtrosTipoBien, "") <> "" Then
                ' OtrosTipoBien is free text, so it is printed as stored with no catalogue lookup,
                ' unlike TipoBien above.
                .AddCell(Me.TextCell(If(Me.Lang = LangSel.SPA, "Otros Tipo Bien", "Other Type of Goods"), 0, 7, 1, Me.PDFLayout.ComplementosEtiquetas.ColorNegrita, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, tamCeldaFrontera, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(Me.TextCell(c.Complemento.ObrasArteAntiguedades.OtrosTipoBien, 0, 7, 0, Me.PDFLayout.ComplementosEtiquetas.ColorNormal, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, tamCeldaFrontera, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If

            'Título Adquirido
            If Utilities.CStr2(c.Complemento.ObrasArteAntiguedades.TitutloAdquirido, "") <> "" Then
                ' The same code-plus-description pattern as TipoBien, keyed on the
                ' TitutloAdquirido property as it is spelled on the complement.
                Dim titadq As DBCatalogos.c_TituloAdquirido = DBCatalogos.GetTituloAdquirido(c.Complemento.ObrasArteAntiguedades.TitutloAdquirido)
                Dim titadqtxt As String = If(titadq IsNot Nothing, titadq.Descripcion, "")


                .AddCell(Me.TextCell(If(Me.Lang = LangSel.SPA, "Título Adquirido", "Acquired Title"), 0, 7, 1, Me.PDFLayout.ComplementosEtiquetas.ColorNegrita, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, tamCeldaFrontera, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(Me.TextCell(c.Complemento.ObrasArteAntiguedades.TitutloAdquirido & " - " & titadqtxt, 0, 7, 0, Me.PDFLayout.ComplementosEtiquetas.ColorNormal, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, tamCeldaFrontera, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If

            'Otros Título Adquirido
            If Utilities.CStr2(c.Complemento.ObrasArteAntiguedades.OtrosTituloAdquirido, "") <> "" Then
                ' Free text printed as stored, with no catalogue description.
                .AddCell(Me.TextCell(If(Me.Lang = LangSel.SPA, "Otros Títulos Adquirido", "Other Acquired Titles"), 0, 7, 1, Me.PDFLayout.ComplementosEtiquetas.ColorNegrita, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, tamCeldaFrontera, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(Me.TextCell(c.Complemento.ObrasArteAntiguedades.OtrosTituloAdquirido, 0, 7, 0, Me.PDFLayout.ComplementosEtiquetas.ColorNormal, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, tamCeldaFrontera, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If

            ' The acquisition date is printed exactly as the stored string. The transit date in
            ' the other table, by contrast, is parsed and reformatted.
            If Utilities.CStr2(c.Complemento.ObrasArteAntiguedades.FechaAdquisicion, "") <> "" Then

                .AddCell(Me.TextCell(If(Me.Lang = LangSel.SPA, "Fecha Adquisición", "Acquisition Date"), 0, 7, 1, Me.PDFLayout.ComplementosEtiquetas.ColorNegrita, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, tamCeldaFrontera, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(Me.TextCell(c.Complemento.ObrasArteAntiguedades.FechaAdquisicion, 0, 7, 0, Me.PDFLayout.ComplementosEtiquetas.ColorNormal, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, tamCeldaFrontera, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If

            'Características De Obra o Pieza
            If Utilities.CStr2(c.Complemento.ObrasArteAntiguedades.CaracterísticasDeObraoPieza, "") <> "" Then

                ' The value is looked up in the characteristics catalogue. A missing entry yields
                ' "code - " just as for TipoBien.
                Dim ctcobra As DBCatalogos.c_CaracteristicaDeObra = DBCatalogos.GetCaracteristicasDeObraoPieza(c.Complemento.ObrasArteAntiguedades.CaracterísticasDeObraoPieza)
                Dim ctcobratxt As String = If(ctcobra IsNot Nothing, ctcobra.Descripcion, "")

                .AddCell(Me.TextCell(If(Me.Lang = LangSel.SPA, "Características De Obra o Pieza", "Work or Part Features"), 0, 7, 1, Me.PDFLayout.ComplementosEtiquetas.ColorNegrita, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, tamCeldaFrontera, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(Me.TextCell(c.Complemento.ObrasArteAntiguedades.CaracterísticasDeObraoPieza & " - " & ctcobratxt, 0, 7, 0, Me.PDFLayout.ComplementosEtiquetas.ColorNormal, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, tamCeldaFrontera, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If

            ' For the amounts, -1 marks an absent value instead of an empty string. A real 0 is
            ' still printed, for example as a zero amount formatted by Dec2Str.
            If c.Complemento.ObrasArteAntiguedades.Subtotal <> -1 Then

                .AddCell(Me.TextCell(If(Me.Lang = LangSel.SPA, "Subtotal", "Subtotal"), 0, 7, 1, Me.PDFLayout.ComplementosEtiquetas.ColorNegrita, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, tamCeldaFrontera, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                ' The amount is formatted with the instance's DecimalDigits and CurrencySymbol, so
                ' it matches the other amounts on the document.
                .AddCell(Me.TextCell(Me.Dec2Str(c.Complemento.ObrasArteAntiguedades.Subtotal, Me.DecimalDigits, Me.CurrencySymbol, False), 0, 7, 0, Me.PDFLayout.ComplementosEtiquetas.ColorNormal, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, tamCeldaFrontera, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If

            ' The same -1 sentinel rule applies to IVA. The label is identical in both languages.
            If c.Complemento.ObrasArteAntiguedades.IVA <> -1 Then

                .AddCell(Me.TextCell(If(Me.Lang = LangSel.SPA, "IVA", "IVA"), 0, 7, 1, Me.PDFLayout.ComplementosEtiquetas.ColorNegrita, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, tamCeldaFrontera, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(Me.TextCell(Me.Dec2Str(c.Complemento.ObrasArteAntiguedades.IVA, Me.DecimalDigits, Me.CurrencySymbol, False), 0, 7, 0, Me.PDFLayout.ComplementosEtiquetas.ColorNormal, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, tamCeldaFrontera, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If

        End With

        ' If every optional field is empty and both amounts are -1, the table holds only its title
        ' row.
        Return TABLE

    End Function

    ''' <summary>
    ''' Builds the TuristaPasajeroExtranjero table. c.Complemento.TuristaPasajeroExtranjero is
    ''' dereferenced without a check, so it must be set before the call.
    ''' </summary>
    Private Function GetPdfTuristaPasajeroExtranjero(c As Comprobante40) As PdfPTable

        'TuristaPasajeroExtranjero

        Dim tamCeldaFrontera As Integer = If(Me.PDFLayout.ComplementosEtiquetas.Bordes, ALLBORDERS, NOBORDERS)

        ' Widths 100 and 472 also add up to 572. The label column is narrower here than in the art
        ' works table.
        Dim TABLE As PdfPTable = Me.NewPdfTable(572, New Single() {100, 472}, 0.0, 0.0, False)

        With TABLE

            ' The title spans all columns, as in the other table, so the field pairs that follow
            ' start on a fresh row.
            .AddCell(Me.TextCell(If(Me.Lang = LangSel.SPA, "TURISTA PASAJERO EXTRANJERO", "TOURIST FOREIGN PASSENGER"), 1, 7, 1, Me.PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, Me.PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, tamCeldaFrontera, 1, Me.PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

            ' The label is added only inside this branch, so an empty date produces neither cell
            ' and the two-column alignment holds.
            If Utilities.CStr2(c.Complemento.TuristaPasajeroExtranjero.fechadeTransito, "") <> "" Then

                .AddCell(Me.TextCell(If(Me.Lang = LangSel.SPA, "Fecha de Tránsito", "Date of transit"), 0, 7, 1, Me.PDFLayout.ComplementosEtiquetas.ColorNegrita, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, tamCeldaFrontera, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                ' Convert.ToDateTime parses the stored text with the current culture. Text it
                ' cannot read throws a FormatException out of this method, and no table is
                ' returned.
                Dim fcht As Date = Convert.ToDateTime(c.Complemento.TuristaPasajeroExtranjero.fechadeTransito)

                ' "hh" with "tt" gives a 12-hour clock with the culture's AM/PM designator. For
                ' example, 14:05 prints as 02:05:00 with the afternoon designator.
                .AddCell(Me.TextCell(fcht.ToString("dd/MM/yyyy hh:mm:ss tt"), 0, 7, 0, Me.PDFLayout.ComplementosEtiquetas.ColorNormal, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, tamCeldaFrontera, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If

            ' The transit type is printed as stored, with no catalogue lookup.
            If Utilities.CStr2(c.Complemento.TuristaPasajeroExtranjero.tipoTransito, "") <> "" Then
                .AddCell(Me.TextCell(If(Me.Lang = LangSel.SPA, "Tipo Tránsito", "Type of transit"), 0, 7, 1, Me.PDFLayout.ComplementosEtiquetas.ColorNegrita, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, tamCeldaFrontera, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(Me.TextCell(c.Complemento.TuristaPasajeroExtranjero.tipoTransito, 0, 7, 0, Me.PDFLayout.ComplementosEtiquetas.ColorNormal, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, tamCeldaFrontera, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If

            ' When DatoTransito is Nothing, every row in this block is skipped, leaving at most
            ' the title, date and type rows.
            If c.Complemento.TuristaPasajeroExtranjero.DatoTransito IsNot Nothing Then

                ' Each DatoTransito field below follows the same rule: a label and value pair only
                ' when the string is non-empty.
                If Utilities.CStr2(c.Complemento.TuristaPasajeroExtranjero.DatoTransito.Via, "") <> "" Then
                    .AddCell(Me.TextCell(If(Me.Lang = LangSel.SPA, "Vía", "Vía"), 0, 7, 1, Me.PDFLayout.ComplementosEtiquetas.ColorNegrita, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, tamCeldaFrontera, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(Me.TextCell(c.Complemento.TuristaPasajeroExtranjero.DatoTransito.Via, 0, 7, 0, Me.PDFLayout.ComplementosEtiquetas.ColorNormal, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, tamCeldaFrontera, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If

                ' The identification type is shown raw, without a catalogue description.
                If Utilities.CStr2(c.Complemento.TuristaPasajeroExtranjero.DatoTransito.TipoId, "") <> "" Then
                    .AddCell(Me.TextCell(If(Me.Lang = LangSel.SPA, "Tipo Id", "Type of  Id"), 0, 7, 1, Me.PDFLayout.ComplementosEtiquetas.ColorNegrita, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, tamCeldaFrontera, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(Me.TextCell(c.Complemento.TuristaPasajeroExtranjero.DatoTransito.TipoId, 0, 7, 0, Me.PDFLayout.ComplementosEtiquetas.ColorNormal, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, tamCeldaFrontera, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If

                ' The identification number is printed as stored, so any formatting in the source
                ' value is kept.
                If Utilities.CStr2(c.Complemento.TuristaPasajeroExtranjero.DatoTransito.NumeroId, "") <> "" Then

                    .AddCell(Me.TextCell(If(Me.Lang = LangSel.SPA, "Número Id", "Id Number"), 0, 7, 1, Me.PDFLayout.ComplementosEtiquetas.ColorNegrita, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, tamCeldaFrontera, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(Me.TextCell(c.Complemento.TuristaPasajeroExtranjero.DatoTransito.NumeroId, 0, 7, 0, Me.PDFLayout.ComplementosEtiquetas.ColorNormal, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, tamCeldaFrontera, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If

                ' The nationality is shown as stored, with no lookup of a country name.
                If Utilities.CStr2(c.Complemento.TuristaPasajeroExtranjero.DatoTransito.Nacionalidad, "") <> "" Then
                    .AddCell(Me.TextCell(If(Me.Lang = LangSel.SPA, "Nacionalidad", "Nacionality"), 0, 7, 1, Me.PDFLayout.ComplementosEtiquetas.ColorNegrita, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, tamCeldaFrontera, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(Me.TextCell(c.Complemento.TuristaPasajeroExtranjero.DatoTransito.Nacionalidad, 0, 7, 0, Me.PDFLayout.ComplementosEtiquetas.ColorNormal, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, tamCeldaFrontera, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If

                ' The Spanish label is the run-together "EmpresaTransporte", while the English
                ' label has a space.
                If Utilities.CStr2(c.Complemento.TuristaPasajeroExtranjero.DatoTransito.EmpresaTransporte, "") <> "" Then
                    .AddCell(Me.TextCell(If(Me.Lang = LangSel.SPA, "EmpresaTransporte", "Transportation Company"), 0, 7, 1, Me.PDFLayout.ComplementosEtiquetas.ColorNegrita, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, tamCeldaFrontera, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(Me.TextCell(c.Complemento.TuristaPasajeroExtranjero.DatoTransito.EmpresaTransporte, 0, 7, 0, Me.PDFLayout.ComplementosEtiquetas.ColorNormal, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, tamCeldaFrontera, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If

                ' The last optional row. If it is skipped, the table ends on whichever pair was
                ' added before it.
                If Utilities.CStr2(c.Complemento.TuristaPasajeroExtranjero.DatoTransito.IdTransporte, "") <> "" Then
                    .AddCell(Me.TextCell(If(Me.Lang = LangSel.SPA, "Id Transporte", "Transport Id"), 0, 7, 1, Me.PDFLayout.ComplementosEtiquetas.ColorNegrita, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, tamCeldaFrontera, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(Me.TextCell(c.Complemento.TuristaPasajeroExtranjero.DatoTransito.IdTransporte, 0, 7, 0, Me.PDFLayout.ComplementosEtiquetas.ColorNormal, Me.PDFLayout.ComplementosEtiquetas.ColorFondo, tamCeldaFrontera, 1, Me.PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If

            End If

        End With

        ' The table is returned with at least its title row and no trailing half-filled row,
        ' because cells are always added in pairs.
        Return TABLE

    End Function

End Class
