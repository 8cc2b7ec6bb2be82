' Renders three optional complement sections of a fiscal document as two-column iTextSharp tables,
' each 572 units wide, with a title row followed by label/value rows. Each method takes its border
' flag and colors from PDFLayout and picks Spanish or English labels from Me.Lang. It adds a row
' only for fields that hold a value. Text fields are skipped when empty or missing, and amounts
' are skipped when they equal -1. Catalog codes are looked up in DBCatalogos and shown as "code -
' description". Amounts are formatted through Dec2Str with the instance's DecimalDigits and
' CurrencySymbol, so all sections share one number format.
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class PDF33

    ''' <summary>
    ''' Builds the artworks and antiques section from c.Complemento.ObrasArteAntiguedades. The
    ''' method reads that object without a Nothing check, so the caller must only call it when the
    ''' complement is present. Otherwise the first field access throws a NullReferenceException.
    ''' </summary>
    Private Function GetPdfObrasArteAntiguedades(c As CFDI3_3.Comprobante33) As PdfPTable
        ' The border flag is read once and passed to every cell, the title included. The title row
        ' therefore follows the ComplementosEtiquetas border setting even though its colors come
        ' from ComplementosEtiquetasTitulos.
        Dim border As Integer = If(PDFLayout.ComplementosEtiquetas.Bordes, ALLBORDERS, NOBORDERS)
        ' Column widths 150 + 422 add up to the 572 total, giving a narrow label column and a wide
        ' value column.
        Dim tbl As PdfPTable = NewPdfTable(572, {150, 422}, 0, 0, False)
        With tbl
            ' For the title the last argument is tbl.NumberOfColumns, where every other row passes
            ' 1. The title alone therefore takes a whole row, and the label/value pairs that
            ' follow start at the first column.
            .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "OBRAS DE ARTE PLÁSTICAS Y ANTIGÜEDADES", "ARTWORKS ANTIQUES"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, tbl.NumberOfColumns))

            ' Every field block below adds exactly two cells, a label and then a value. PdfPTable
            ' fills cells left to right and wraps after the last column, so adding one cell
            ' without its partner would push every later label into the value column.
            If Utilities.CStr2(c.Complemento.ObrasArteAntiguedades.TipoBien, "") <> "" Then
                ' The raw code is looked up in the type-of-goods catalog. A code the catalog does
                ' not know comes back as Nothing, and the next line turns that into an empty
                ' description rather than failing.
                Dim tBien As DBCatalogos.c_TipoDeBien = DBCatalogos.GetTipoDeBien(c.Complemento.ObrasArteAntiguedades.TipoBien)
                Dim descr As String = If(tBien IsNot Nothing, tBien.Descripcion, "")
                .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Tipo Bien", "Type of Goods"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                ' The value cell always shows the code, with the catalog description appended
                ' after " - ". An unmatched code such as "01" therefore prints as "01 - ".
                .AddCell(TextCell(c.Complemento.ObrasArteAntiguedades.TipoBien & " - " & descr, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
            ' Free-text fields like this one are printed as they are, with no catalog lookup.
            ' CStr2 with "" as its fallback makes a missing value and an empty string both skip
            ' the row.
            If Utilities.CStr2(c.Complemento.ObrasArteAntiguedades.OtrosTipoBien, "") <> "" Then
                .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Otros Tipo Bien", "Other Type of Goods"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(c.Complemento.ObrasArteAntiguedades.OtrosTipoBien, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
            ' The property name TitutloAdquirido is used exactly as the complement object declares
            ' it. The acquired-title code goes through the same lookup-then-append pattern as the
            ' type of goods.
            If Utilities.CStr2(c.Complemento.ObrasArteAntiguedades.TitutloAdquirido, "") <> "" Then
                Dim Titulo As DBCatalogos.c_TituloAdquirido = DBCatalogos.GetTituloAdquirido(c.Complemento.ObrasArteAntiguedades.TitutloAdquirido)
                Dim descr As String = If(Titulo IsNot Nothing, Titulo.Descripcion, "")
                .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Título Adquirido", "Acquired Title"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(c.Complemento.ObrasArteAntiguedades.TitutloAdquirido & " - " & descr, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
            If Utilities.CStr2(c.Complemento.ObrasArteAntiguedades.OtrosTituloAdquirido, "") <> "" Then
                .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Otros Títulos Adquirido", "Other Acquired Titles"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(c.Complemento.ObrasArteAntiguedades.OtrosTituloAdquirido, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
            ' The acquisition date is printed as the stored string, with no date parsing or
            ' reformatting, so whatever format the document carries appears on the page.
            If Utilities.CStr2(c.Complemento.ObrasArteAntiguedades.FechaAdquisicion, "") <> "" Then
                .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Fecha Adquisición", "Acquisition Date"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(c.Complemento.ObrasArteAntiguedades.FechaAdquisicion, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
            ' The property name contains an accented character and must be written exactly that
            ' way for the member to resolve. Its code is described through the
            ' work-characteristics catalog.
            If Utilities.CStr2(c.Complemento.ObrasArteAntiguedades.CaracterísticasDeObraoPieza, "") <> "" Then
                Dim caracteristicaobra As DBCatalogos.c_CaracteristicaDeObra = DBCatalogos.GetCaracteristicasDeObraoPieza(c.Complemento.ObrasArteAntiguedades.CaracterísticasDeObraoPieza)
                Dim descr As String = If(caracteristicaobra IsNot Nothing, caracteristicaobra.Descripcion, "")
                .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Características De Obra o Pieza", "Work or Part Features"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(c.Complemento.ObrasArteAntiguedades.CaracterísticasDeObraoPieza & " - " & descr, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
            ' Amounts are hidden only when they equal -1, so a real zero still prints. For
            ' example, Subtotal 0 produces a row showing a formatted zero, while Subtotal -1
            ' produces no row.
            If c.Complemento.ObrasArteAntiguedades.Subtotal <> -1 Then
                .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Subtotal", "Subtotal"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                ' Dec2Str applies the instance's DecimalDigits and CurrencySymbol, so changing
                ' either one changes every amount in all three sections at once.
                .AddCell(TextCell(Me.Dec2Str(c.Complemento.ObrasArteAntiguedades.Subtotal, Me.DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
            ' IVA follows the same -1 rule as Subtotal. The label is the same in both languages,
            ' so Me.Lang has no visible effect on this row.
            If c.Complemento.ObrasArteAntiguedades.IVA <> -1 Then
                .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "IVA", "IVA"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(Me.Dec2Str(c.Complemento.ObrasArteAntiguedades.IVA, Me.DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
        End With
        ' The table holds just the title row when every field was empty or -1.
        Return tbl
    End Function
    ''' <summary>
    ''' Builds the foreign tourist passenger section from c.Complemento.TuristaPasajeroExtranjero.
    ''' Like the artworks section, it expects that object to be non-Nothing when called.
    ''' </summary>
    Private Function GetPdfTuristaPasajeroExtranjero(c As CFDI3_3.Comprobante33) As PdfPTable
        Dim border As Integer = If(PDFLayout.ComplementosEtiquetas.Bordes, ALLBORDERS, NOBORDERS)
        ' This section uses widths 100 + 472 = 572. Its labels get a narrower column than in the
        ' other two sections while the total width stays the same.
        Dim tbl As PdfPTable = NewPdfTable(572, {100, 472}, 0, 0, False)
        With tbl
            ' The title spans the full row, using the same column-count argument as the other
            ' sections, so the pairs that follow stay aligned.
            .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "TURISTA PASAJERO EXTRANJERO", "TOURIST FOREIGN PASSENGER"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, tbl.NumberOfColumns))

            ' The transit date and transit type are stored directly on the complement and are
            ' printed as plain strings, with no catalog lookup.
            If Utilities.CStr2(c.Complemento.TuristaPasajeroExtranjero.fechadeTransito, "") <> "" Then
                .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Fecha de Tránsito", "Date of transit"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(c.Complemento.TuristaPasajeroExtranjero.fechadeTransito, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
            If Utilities.CStr2(c.Complemento.TuristaPasajeroExtranjero.tipoTransito, "") <> "" Then
                .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Tipo Tránsito", "Type of transit"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(c.Complemento.TuristaPasajeroExtranjero.tipoTransito, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
            ' The transit details live in a nested DatoTransito object that may be absent. The
            ' check keeps the member reads below from throwing on Nothing. When it is absent, the
            ' table ends after the date and type rows.
            If Not c.Complemento.TuristaPasajeroExtranjero.DatoTransito Is Nothing Then
                If Utilities.CStr2(c.Complemento.TuristaPasajeroExtranjero.DatoTransito.Via, "") <> "" Then
                    ' Each nested field keeps the same two-cells-per-row rule, so any subset of
                    ' these six fields can be present without breaking the column alignment.
                    .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Vía", "Vía"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(c.Complemento.TuristaPasajeroExtranjero.DatoTransito.Via, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
                If Utilities.CStr2(c.Complemento.TuristaPasajeroExtranjero.DatoTransito.TipoId, "") <> "" Then
                    ' TipoId and NumeroId are shown as separate rows in raw form. Neither is
                    ' checked against a catalog here.
                    .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Tipo Id", "Type of  Id"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(c.Complemento.TuristaPasajeroExtranjero.DatoTransito.TipoId, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
                If Utilities.CStr2(c.Complemento.TuristaPasajeroExtranjero.DatoTransito.NumeroId, "") <> "" Then
                    .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Número Id", "Id Number"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(c.Complemento.TuristaPasajeroExtranjero.DatoTransito.NumeroId, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
                If Utilities.CStr2(c.Complemento.TuristaPasajeroExtranjero.DatoTransito.Nacionalidad, "") <> "" Then
                    .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Nacionalidad", "Nacionality"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(c.Complemento.TuristaPasajeroExtranjero.DatoTransito.Nacionalidad, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
                If Utilities.CStr2(c.Complemento.TuristaPasajeroExtranjero.DatoTransito.EmpresaTransporte, "") <> "" Then
                    .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "EmpresaTransporte", "Transportation Company"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(c.Complemento.TuristaPasajeroExtranjero.DatoTransito.EmpresaTransporte, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
                ' This is the last nested field. Its row goes at the bottom because rows appear in
                ' the order the blocks run, and reordering these blocks reorders the printed rows.
                If Utilities.CStr2(c.Complemento.TuristaPasajeroExtranjero.DatoTransito.IdTransporte, "") <> "" Then
                    .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Id Transporte", "Transport Id"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(c.Complemento.TuristaPasajeroExtranjero.DatoTransito.IdTransporte, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
            End If
        End With
        ' Returns the table with its title plus as many pairs as there were non-empty fields.
        Return tbl
    End Function

    ''' <summary>
    ''' Builds the lease-in-trust section. Its input is a Retenciones1 document instead of a
    ''' Comprobante33, and it reads c.Complemento.Arrendamientoenfideicomiso without a Nothing
    ''' check, so that object must exist.
    ''' </summary>
    Private Function GetPdfArrendamientoEnFideicomiso(c As Retenciones1) As PdfPTable
        Dim border As Integer = If(PDFLayout.ComplementosEtiquetas.Bordes, ALLBORDERS, NOBORDERS)
        ' The widths match the artworks section, 150 + 422 = 572, so both two-column layouts line
        ' up when placed one after the other.
        Dim tbl As PdfPTable = NewPdfTable(572, {150, 422}, 0, 0, False)
        With tbl
            .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "ARRENDAMIENTO EN FIDEICOMISO", "LEASE IN TRUST"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, tbl.NumberOfColumns))

            ' The first three amounts are checked through their string form rather than against
            ' -1. A missing value skips the row, but a -1 stored here would still be printed.
            If Utilities.CStr2(c.Complemento.Arrendamientoenfideicomiso.PagProvEfecPorFiduc, "") <> "" Then
                .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Pago Efectual por Fiduciario", "Payment made by the Trustee"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                ' The same value is then passed to Dec2Str for currency formatting, so what gets
                ' printed is the formatted amount and not the raw string used in the check.
                .AddCell(TextCell(Dec2Str(c.Complemento.Arrendamientoenfideicomiso.PagProvEfecPorFiduc, Me.DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
            If Utilities.CStr2(c.Complemento.Arrendamientoenfideicomiso.RendimFideicom, "") <> "" Then
                .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Rendimiento Fideicomiso", "Fideicom Yields"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(Dec2Str(c.Complemento.Arrendamientoenfideicomiso.RendimFideicom, Me.DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
            If Utilities.CStr2(c.Complemento.Arrendamientoenfideicomiso.DeduccCorresp, "") <> "" Then
                .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Deducciones Correspondientes", "Corresponding Deductions"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(Dec2Str(c.Complemento.Arrendamientoenfideicomiso.DeduccCorresp, Me.DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
            ' From this field on, amounts use the -1 marker for "absent", just as Subtotal and IVA
            ' do in the artworks section. Zero is still printed.
            If c.Complemento.Arrendamientoenfideicomiso.MontTotRet <> -1 Then
                .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Mont. Tot. Ret.", "Total Amount Ret."), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(Dec2Str(c.Complemento.Arrendamientoenfideicomiso.MontTotRet, Me.DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
            If c.Complemento.Arrendamientoenfideicomiso.MontResFiscDistFibras <> -1 Then
                .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Mont. Res. Fisc. Dist. Fibras", "Fiscal Result distributed by FIBRAS"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(Dec2Str(c.Complemento.Arrendamientoenfideicomiso.MontResFiscDistFibras, Me.DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
            If c.Complemento.Arrendamientoenfideicomiso.MontOtrosConceptDistr <> -1 Then
                ' The Spanish label text is printed exactly as written, and the English label
                ' spells out the abbreviation.
                .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Mont. Otro sConcept. Distr.", "Amount of Other Distributed Concepts"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(Dec2Str(c.Complemento.Arrendamientoenfideicomiso.MontOtrosConceptDistr, Me.DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
            ' The description of the other distributed concepts is free text and is printed
            ' without formatting. It is checked on its own, so it can appear even when the
            ' matching amount was -1.
            If Utilities.CStr2(c.Complemento.Arrendamientoenfideicomiso.DescrMontOtrosConceptDistr, "") <> "" Then
                .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Descr. Mont. Otros Concept. Distr.", "Description of Other Distributed Concepts"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(c.Complemento.Arrendamientoenfideicomiso.DescrMontOtrosConceptDistr, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
        End With
        ' Returns the lease-in-trust table. Its row count depends only on which of the eight
        ' fields passed their presence checks.
        Return tbl
    End Function

End Class
