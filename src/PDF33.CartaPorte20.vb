' Renders the Carta Porte 2.0 complement of a Comprobante33 as one outer iTextSharp PdfPTable for
' the PDF33 report. GetPdfcartaPorte20 walks the complement from top to bottom: the general
' header, each location with its address, the goods totals, each goods item with its customs
' entries, guides, quantities and detail, then the road, sea, air and rail blocks, and last each
' transport figure with its address and parts. Each block becomes its own four-column table of
' label/value pairs, closed with blank padding cells and appended as one cell of the outer table.
' Codes are printed next to descriptions looked up through DBCatalogos.
Imports CALNOFEN.DescargaDesk.CFDI3_3
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class PDF33


#Region "PDF CARTA PORTE 2.0"
    ''' <summary>
    ''' Reads only c.Complemento.CartaPorte20 from the comprobante and dereferences it with no null
    ''' check, so callers must call this only when the complement is present; otherwise a
    ''' NullReferenceException is raised before any table is returned. The result is the outer table
    ''' alone, and placing it in a document is left to the caller.
    ''' </summary>
    Private Function GetPdfcartaPorte20(c As Comprobante33) As PdfPTable
        ' Computed once and passed to every TextCell below, so the Bordes switch turns borders on
        ' or off for titles, labels, values and padding together. Zero is iTextSharp's no-border
        ' value.
        Dim border As Integer = 0
        If PDFLayout.ComplementosEtiquetas.Bordes Then
            border = ALLBORDERS
        End If

        ' Outer container, created with no column widths. Every section table below is added to it
        ' through AddCell, so the order of the If blocks in this method is the order in which
        ' sections appear on the page.
        Dim _pdft_ As PdfPTable = NewPdfTable(572, Nothing, Nothing, Nothing, False)
        ' Unqualified .AddCell calls go to the innermost open With. Between the section With
        ' blocks, that is _pdft_ itself, which is where the PEDIMENTOS title further down ends up.
        With _pdft_
            ' Every section table shares this geometry: 572 points split as label 100, value 186,
            ' label 100, value 186, which adds back up to 572. Two label/value pairs fill one row,
            ' and the padding arithmetic in each block assumes NumberOfColumns is 4.
            Dim tCporte As PdfPTable = NewPdfTable(572, {100, 186, 100, 186}, 7, 0, False)
            With tCporte
                ' c0 counts only the label and value cells added after the title. It grows by 2
                ' per pair, and the padding loop at the end of this block reads it.
                Dim c0% = 0
                ' The title is the only kind of cell given the column count as a trailing
                ' argument, and it is not counted in c0. The padding arithmetic holds only if the
                ' title fills a whole row by itself. Both language branches carry the same text.
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "CARTA PORTE 2.0", "CARTA PORTE 2.0"), ALIGN_CENTER, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                ' Labels pass 1 with ColorNegrita and values pass 0 with ColorNormal throughout
                ' the method. A new row must add both cells so that later labels stay in the
                ' 100-point columns and values in the 186-point ones.
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Transporte Internacional", "International transport"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                ' TranspInternac is written unconditionally, so this header never holds fewer than
                ' one pair and c0 is at least 2.
                .AddCell(TextCell(c.Complemento.CartaPorte20.TranspInternac, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                ' The counter is raised only after both cells are added, so it always equals the
                ' number of pair cells written so far in this table.
                c0 += 2

                ' TotalDistRec is a value type, so whether it is present comes from its companion
                ' Specified flag rather than from an emptiness test. When the flag is set, a
                ' distance of 0 is still printed.
                If c.Complemento.CartaPorte20.TotalDistRecSpecified Then
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Total Distancia Recorrida", "Total distance traveled"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                    .AddCell(TextCell(c.Complemento.CartaPorte20.TotalDistRec, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                    c0 += 2
                End If

                ' Optional string attributes are tested through CStr2 with an empty default. The
                ' label and the value cell sit inside the same If, so a missing attribute drops
                ' the whole pair instead of leaving a lone label that would shift the columns.
                If CStr2(c.Complemento.CartaPorte20.PaisOrigenDestino, "") <> "" Then
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "País Origen-Destino", "Origin-Destination Country"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))

                    ' The origin/destination code is resolved against the country catalogue. When
                    ' the lookup returns Nothing, the bare code is printed, so an unknown code
                    ' never suppresses the row.
                    Dim pai As DBCatalogos.c_Pais = DBCatalogos.GetPais(c.Complemento.CartaPorte20.PaisOrigenDestino)
                    If pai IsNot Nothing Then
                        .AddCell(TextCell(c.Complemento.CartaPorte20.PaisOrigenDestino & " - " & pai.Descripcion, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                    Else
                        .AddCell(TextCell(c.Complemento.CartaPorte20.PaisOrigenDestino, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                    End If
                    c0 += 2
                End If

                ' Shown as the raw stored code. No catalogue lookup is made for this attribute.
                If CStr2(c.Complemento.CartaPorte20.EntradaSalidaMerc, "") <> "" Then
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Entrada-Salida de Mercancías", "Entry-Exit of Goods"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                    .AddCell(TextCell(c.Complemento.CartaPorte20.EntradaSalidaMerc, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                    c0 += 2
                End If

                If CStr2(c.Complemento.CartaPorte20.ViaEntradaSalida, "") <> "" Then
                    ' The lookup result is reduced to a description string first. With no match,
                    ' act is empty and the value reads as the code followed by " - " and nothing,
                    ' whereas the country row above drops the separator on a miss.
                    Dim t As DBCatalogos.c_CveTransporte = DBCatalogos.GetClaveTransporte(c.Complemento.CartaPorte20.ViaEntradaSalida)
                    Dim act As String = If(t IsNot Nothing, t.Descripcion_del_tipo_de_transporte, "")

                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Vía de Ingreso o Salida", "Route of Entry or Exit"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                    .AddCell(TextCell(c.Complemento.CartaPorte20.ViaEntradaSalida & " - " & act, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                    c0 += 2
                End If

                ' Pads the block after its last pair. Because c0 is always even, c0 Mod 4 is 0 or
                ' 2, so the loop runs once or three times. Example: TranspInternac and
                ' TotalDistRec give c0 = 4, 4 Mod 4 = 0, one blank. All five pairs give c0 = 10,
                ' 10 Mod 4 = 2, three blanks: two finish the half-filled row and the third begins
                ' a new one.
                For i% = 0 To c0 Mod .NumberOfColumns
                    ' Space(1) is a one-space string, so padding cells take the value style (size
                    ' 7, ColorNormal, same border) and read as empty values.
                    .AddCell(TextCell(Space(1), ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                Next
            End With

            ' The finished header becomes the first cell of the outer table, ahead of every
            ' location and goods section.
            _pdft_.AddCell(tCporte)

            ' A Nothing list and an empty list both skip the location sections. The same
            ' Nothing-then-Count guard protects every repeated element below, except the rail
            ' containers, which check only for Nothing.
            If c.Complemento.CartaPorte20.Ubicaciones IsNot Nothing AndAlso c.Complemento.CartaPorte20.Ubicaciones.Count > 0 Then
                ' This 1-based number appears in each location title. It is declared outside the
                ' loop, so it keeps rising across iterations: the third location is numbered 3.
                Dim count% = 0

                ' Each location yields its own table, followed optionally by a separate address
                ' table. A location's address therefore always sits directly under it in the outer
                ' table.
                For Each _ubicacion_ As CartaPorte20.CartaPorteUbicacion In c.Complemento.CartaPorte20.Ubicaciones
                    count += 1

                    ' A fresh table for each location keeps that location's pair count and padding
                    ' independent of the previous ones.
                    Dim tUbicacion As PdfPTable = NewPdfTable(572, {100, 186, 100, 186}, 7, 0, False)
                    With tUbicacion
                        ' c1 restarts at 0 for every location because it is declared inside the
                        ' loop body.
                        Dim c1% = 0

                        ' The running count is appended to the Spanish title, so the second
                        ' location reads "UBICACION 2".
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "UBICACION " & count, "LOCATION" & count), ALIGN_CENTER, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                        ' The location type is printed as stored, with no catalogue description
                        ' added.
                        If CStr2(_ubicacion_.TipoUbicacion, "") <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo de Ubicación", "Location type"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            .AddCell(TextCell(_ubicacion_.TipoUbicacion, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c1 += 2
                        End If

                        ' The identifier is shown verbatim. Quantity rows under goods items refer
                        ' to locations by similar IDs, but nothing in this method links the two.
                        If CStr2(_ubicacion_.IDUbicacion, "") <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "ID Ubicación", "Location ID"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            .AddCell(TextCell(_ubicacion_.IDUbicacion, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c1 += 2
                        End If

                        ' The RFC and the name of the sender or recipient are separate optional
                        ' pairs, so either can appear without the other.
                        If CStr2(_ubicacion_.RFCRemitenteDestinatario, "") <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "RFC Remitente o Destinatario", "RFC Sender or Recipient"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            .AddCell(TextCell(_ubicacion_.RFCRemitenteDestinatario, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c1 += 2
                        End If

                        If CStr2(_ubicacion_.NombreRemitenteDestinatario, "") <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Nombre Remitente o Destinatario", "Sender or Recipient Name"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            .AddCell(TextCell(_ubicacion_.NombreRemitenteDestinatario, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c1 += 2
                        End If

                        ' The label text is the same in both languages, and the value is printed
                        ' as stored.
                        If CStr2(_ubicacion_.NumRegIdTrib, "") <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Num. Reg. Id Trib.", "Num. Reg. Id Trib."), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            .AddCell(TextCell(_ubicacion_.NumRegIdTrib, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c1 += 2
                        End If

                        ' Tax residence reuses the country catalogue with the header's fallback:
                        ' the code plus its Descripcion when a record is found, the bare code
                        ' otherwise.
                        If CStr2(_ubicacion_.ResidenciaFiscal, "") <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Residencia Fiscal", "Tax Residence"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))

                            Dim resid As DBCatalogos.c_Pais = DBCatalogos.GetPais(_ubicacion_.ResidenciaFiscal)
                            If resid IsNot Nothing Then
                                .AddCell(TextCell(_ubicacion_.ResidenciaFiscal & " - " & resid.Descripcion, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            Else
                                .AddCell(TextCell(_ubicacion_.ResidenciaFiscal, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            End If
                            c1 += 2
                        End If

                        If CStr2(_ubicacion_.NumEstacion, "") <> "" Then
                            ' The station number is looked up in the stations catalogue before the
                            ' label is written. A miss leaves est empty, and the value then shows
                            ' the number followed by " - ".
                            Dim statio As DBCatalogos.c_Estaciones = DBCatalogos.GetEstacion(_ubicacion_.NumEstacion)
                            Dim est As String = If(statio IsNot Nothing, statio.Descripcion, "")

                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Num. Estación", "Station No."), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            .AddCell(TextCell(_ubicacion_.NumEstacion & " - " & est, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c1 += 2
                        End If

                        ' The station name is free text, printed without any lookup.
                        If CStr2(_ubicacion_.NombreEstacion, "") <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Nombre Estación", "Station Name"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            .AddCell(TextCell(_ubicacion_.NombreEstacion, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c1 += 2
                        End If

                        ' The navigation/traffic value is printed as stored.
                        If CStr2(_ubicacion_.NavegacionTrafico, "") <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Navegación Tráfico", "Navigation Traffic"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            .AddCell(TextCell(_ubicacion_.NavegacionTrafico, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c1 += 2
                        End If

                        ' The departure/arrival date-time is the only pair in a location table
                        ' without a guard, so every location has c1 of at least 2. The value goes
                        ' to TextCell as stored, with no date formatting here.
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Fecha Hora Salida Llegada", "Date Time Departure Arrival"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                        .AddCell(TextCell(_ubicacion_.FechaHoraSalidaLlegada, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                        c1 += 2

                        ' The station type uses its own catalogue (GetTipoEstacion) and its
                        ' Descripcion_del_tipo_de_estacion field. The local names statio and est
                        ' are reused from the station-number block, but each lives in its own If
                        ' scope.
                        If CStr2(_ubicacion_.TipoEstacion, "") <> "" Then
                            Dim statio As DBCatalogos.c_TipoEstacion = DBCatalogos.GetTipoEstacion(_ubicacion_.TipoEstacion)
                            Dim est As String = If(statio IsNot Nothing, statio.Descripcion_del_tipo_de_estacion, "")

                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo de Estación", "Station Type"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            .AddCell(TextCell(_ubicacion_.TipoEstacion & " - " & est, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c1 += 2
                        End If

                        ' The per-location distance is gated by its Specified flag, like the total
                        ' distance in the header, so 0 is shown when the flag is set.
                        If _ubicacion_.DistanciaRecorridaSpecified Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Distancia Recorrida", "Distance traveled"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            .AddCell(TextCell(_ubicacion_.DistanciaRecorrida, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c1 += 2
                        End If

                        ' With only the mandatory date pair, c1 = 2 and 2 Mod 4 = 2, so three
                        ' blanks follow. Adding the type and ID pairs gives c1 = 6, again three
                        ' blanks. Adding RFC as well gives c1 = 8, and a single blank.
                        For i% = 0 To c1 Mod .NumberOfColumns
                            .AddCell(TextCell(Space(1), ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                        Next
                    End With

                    ' The location table is appended before its address, so the outer table lists
                    ' location, address, next location, and so on.
                    _pdft_.AddCell(tUbicacion)

                    ' Address rows are produced only when the location carries a Domicilio object.
                    ' Its fields are then read without further null checks on Domicilio.
                    If _ubicacion_.Domicilio IsNot Nothing Then
                        Dim tDomicilio As PdfPTable = NewPdfTable(572, {100, 186, 100, 186}, 7, 0, False)
                        With tDomicilio
                            ' This counter belongs to the address table alone. It starts at 0 and
                            ' ignores the pairs already counted for the location.
                            Dim c2% = 0

                            ' Address title, outside the pair counter like every other section
                            ' title.
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "DOMICILIO", "ADDRESS"), ALIGN_CENTER, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                            ' The street is printed only when CStr2 yields a non-empty string. The
                            ' exterior and interior number rows below follow the same rule.
                            If CStr2(_ubicacion_.Domicilio.Calle, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Calle", "Street"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                .AddCell(TextCell(_ubicacion_.Domicilio.Calle, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                c2 += 2
                            End If

                            ' The "No. Exterior" label is identical in both languages.
                            If CStr2(_ubicacion_.Domicilio.NumeroExterior, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "No. Exterior", "No. Exterior"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                .AddCell(TextCell(_ubicacion_.Domicilio.NumeroExterior, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                c2 += 2
                            End If

                            ' The interior number is optional and, when present, takes its own
                            ' pair.
                            If CStr2(_ubicacion_.Domicilio.NumeroInterior, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "No. Interior", "Interior No."), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                .AddCell(TextCell(_ubicacion_.Domicilio.NumeroInterior, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                c2 += 2
                            End If

                            ' The label is written before the lookup, so the pair stays complete
                            ' whichever branch supplies the value.
                            If CStr2(_ubicacion_.Domicilio.Colonia, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Colonia", "Colony"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                ' The colony lookup is keyed by both the colony code and the ZIP
                                ' code of the same address. On a miss the bare colony code is
                                ' printed, without a separator.
                                Dim col As DBCatalogos.c_Colonia = DBCatalogos.GetColonia(_ubicacion_.Domicilio.Colonia, _ubicacion_.Domicilio.CodigoPostal)
                                If col IsNot Nothing Then
                                    .AddCell(TextCell(_ubicacion_.Domicilio.Colonia & " - " & col.Nombre_del_asentamiento, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                Else
                                    .AddCell(TextCell(_ubicacion_.Domicilio.Colonia, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                End If
                                c2 += 2
                            End If

                            ' Locality is optional. Its label goes in first and the value cell
                            ' comes from one of the two branches below.
                            If CStr2(_ubicacion_.Domicilio.Localidad, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Localidad", "Location"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                ' The locality lookup is keyed by the locality and the state of
                                ' the same address, so a state value is needed for a description
                                ' to appear.
                                Dim loc As DBCatalogos.c_Localidad = DBCatalogos.GetLocalidad(_ubicacion_.Domicilio.Localidad, _ubicacion_.Domicilio.Estado)
                                If loc IsNot Nothing Then
                                    .AddCell(TextCell(_ubicacion_.Domicilio.Localidad & " - " & loc.Descripcion, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                Else
                                    .AddCell(TextCell(_ubicacion_.Domicilio.Localidad, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                End If
                                c2 += 2
                            End If

                            ' The reference is free text and is printed verbatim when non-empty.
                            If CStr2(_ubicacion_.Domicilio.Referencia, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Referencia", "Reference"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                .AddCell(TextCell(_ubicacion_.Domicilio.Referencia, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                c2 += 2
                            End If

                            ' The municipality pair follows the same label-then-lookup pattern as
                            ' colony and locality.
                            If CStr2(_ubicacion_.Domicilio.Municipio, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Municipio", "City"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                ' The municipality lookup uses the municipality and the state.
                                ' Unlike the colony and locality rows, the branch below tests the
                                ' resulting description, so a matched record with an empty
                                ' Descripcion also falls back to the bare code.
                                Dim mun As DBCatalogos.c_Municipio = DBCatalogos.GetMunicipio(_ubicacion_.Domicilio.Municipio, _ubicacion_.Domicilio.Estado)
                                Dim munic As String = If(mun IsNot Nothing, mun.Descripcion, "")
                                If munic <> "" Then
                                    .AddCell(TextCell(_ubicacion_.Domicilio.Municipio & " - " & munic, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                Else
                                    .AddCell(TextCell(_ubicacion_.Domicilio.Municipio, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                End If
                                c2 += 2
                            End If

                            ' State, country and ZIP are written with no guard, so every address
                            ' table starts from c2 = 6 even when these fields are empty.
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Estado", "State"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            ' The state description comes from Nombre_del_estado. With no match,
                            ' the raw state code is shown without a separator.
                            Dim est As DBCatalogos.c_Estado = DBCatalogos.GetEstado(_ubicacion_.Domicilio.Estado)
                            If est IsNot Nothing Then
                                .AddCell(TextCell(_ubicacion_.Domicilio.Estado & " - " & est.Nombre_del_estado, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            Else
                                .AddCell(TextCell(_ubicacion_.Domicilio.Estado, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            End If
                            c2 += 2

                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "País", "Country"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            ' The address country uses the same country catalogue and fallback as
                            ' the header and tax residence rows.
                            Dim pai As DBCatalogos.c_Pais = DBCatalogos.GetPais(_ubicacion_.Domicilio.Pais)
                            If pai IsNot Nothing Then
                                .AddCell(TextCell(_ubicacion_.Domicilio.Pais & " - " & pai.Descripcion, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            Else
                                .AddCell(TextCell(_ubicacion_.Domicilio.Pais, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            End If
                            c2 += 2

                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "CP", "ZIP Code"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            ' The ZIP code is printed raw. It is also the second key of the colony
                            ' lookup above.
                            .AddCell(TextCell(_ubicacion_.Domicilio.CodigoPostal, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c2 += 2

                            ' The minimum address (state, country, ZIP) gives c2 = 6, 6 Mod 4 = 2,
                            ' three blanks. Adding a street makes c2 = 8, 8 Mod 4 = 0, one blank.
                            ' All ten pairs give c2 = 20, one blank.
                            For i% = 0 To c2 Mod .NumberOfColumns
                                .AddCell(TextCell(Space(1), ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            Next
                        End With
                        ' The address table lands in the outer table immediately after its
                        ' location table.
                        _pdft_.AddCell(tDomicilio)
                    End If
                Next
            End If

            ' Everything from here to the end of the goods part, including the road, sea, air and
            ' rail blocks, is nested under this check. Without a Mercancias node none of those
            ' transport sections is produced.
            If c.Complemento.CartaPorte20.Mercancias IsNot Nothing Then
                ' Declared at this level so that the MERCANCÍA titles inside the item loop count
                ' 1, 2, 3 across all items.
                Dim cMercancia% = 0

                ' The totals table is built first and appended before any individual item.
                Dim tMerca As PdfPTable = NewPdfTable(572, {100, 186, 100, 186}, 7, 0, False)
                With tMerca
                    ' Pair counter for the totals table only.
                    Dim c3% = 0

                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "MERCANCÍAS", "GOODS"), ALIGN_CENTER, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                    ' Numeric totals use -1 as their "not given" value rather than a Specified
                    ' flag. A value of -1 hides the row, and any other value, including 0, is
                    ' printed.
                    If c.Complemento.CartaPorte20.Mercancias.PesoBrutoTotal <> -1 Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Peso Bruto Total", "Total Gross Weight"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                        .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.PesoBrutoTotal, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                        c3 += 2
                    End If

                    ' The weight unit is resolved in the unit-key catalogue (GetClaveUnidad,
                    ' Nombre field). On a miss the value still reads as the code followed by " -
                    ' ".
                    If CStr2(c.Complemento.CartaPorte20.Mercancias.UnidadPeso, "") <> "" Then
                        Dim unid As DBCatalogos.c_ClaveUnidad = DBCatalogos.GetClaveUnidad(c.Complemento.CartaPorte20.Mercancias.UnidadPeso)
                        Dim n As String = If(unid IsNot Nothing, unid.Nombre, "")

                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Unidad Peso", "Unit Weight"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                        .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.UnidadPeso & " - " & n, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                        c3 += 2
                    End If

                    ' The net total follows the same -1 rule as the gross total.
                    If c.Complemento.CartaPorte20.Mercancias.PesoNetoTotal <> -1 Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Peso Neto Total", "Total Net Weight"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                        .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.PesoNetoTotal, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                        c3 += 2
                    End If

                    ' The item count is shown when not -1. It is printed as stored and not
                    ' compared with the number of Mercancia entries listed below.
                    If c.Complemento.CartaPorte20.Mercancias.NumTotalMercancias <> -1 Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Num. Total Mercancías", "Num. Total Merchandise"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                        .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.NumTotalMercancias, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                        c3 += 2
                    End If

                    ' The appraisal charge is shown when not -1, with no currency attached in this
                    ' table.
                    If c.Complemento.CartaPorte20.Mercancias.CargoPorTasacion <> -1 Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Cargo Por Tasación", "Appraisal Fee"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                        .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.CargoPorTasacion, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                        c3 += 2
                    End If

                    ' All five totals can be absent, so c3 may be 0: 0 Mod 4 = 0 and a single
                    ' blank follows the title. With every pair present c3 = 10, 10 Mod 4 = 2,
                    ' three blanks.
                    For i% = 0 To c3 Mod .NumberOfColumns
                        .AddCell(TextCell(Space(1), ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                    Next
                End With

                ' The totals table heads the goods listing in the outer table.
                _pdft_.AddCell(tMerca)

                ' Individual items are listed only for a non-empty Mercancia collection. The
                ' transport blocks further down do not depend on this check.
                If c.Complemento.CartaPorte20.Mercancias.Mercancia IsNot Nothing AndAlso c.Complemento.CartaPorte20.Mercancias.Mercancia.Count > 0 Then

                    ' Each item contributes, in this order, its own table, an optional
                    ' customs-entry table, one table per identification guide, one per transported
                    ' quantity, and an optional detail table.
                    For Each _mercancia_ As CartaPorte20.CartaPorteMercanciasMercancia In c.Complemento.CartaPorte20.Mercancias.Mercancia
                        cMercancia += 1

                        Dim tMercancia As PdfPTable = NewPdfTable(572, {100, 186, 100, 186}, 7, 0, False)
                        With tMercancia
                            ' A new local c1 for this item's table, separate from the c1 counters
                            ' of other blocks.
                            Dim c1% = 0

                            ' The item number is appended to the title, so the third item reads
                            ' "MERCANCÍA 3".
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "MERCANCÍA " & cMercancia, "GOODS" & cMercancia), ALIGN_CENTER, 7, 1,
                                              PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1,
                                              PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                            If CStr2(_mercancia_.BienesTransp, "") <> "" Then
                                ' The product key is resolved against the Carta Porte
                                ' product/service catalogue (GetClaveProdServCP). The description
                                ' is empty on a miss, leaving the key followed by " - ".
                                Dim ss As DBCatalogos.c_ClaveProdServCP = DBCatalogos.GetClaveProdServCP(_mercancia_.BienesTransp)
                                Dim bt As String = If(ss IsNot Nothing, ss.Descripcion, "")

                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Bienes Transp.", "Goods Transp."), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                .AddCell(TextCell(_mercancia_.BienesTransp & " - " & bt, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                c1 += 2
                            End If

                            ' The STCC key is printed raw, without a catalogue description.
                            If CStr2(_mercancia_.ClaveSTCC, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Clave STCC", "Key STCC"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                .AddCell(TextCell(_mercancia_.ClaveSTCC, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                c1 += 2
                            End If

                            ' The free-text item description gets its own pair when non-empty.
                            If CStr2(_mercancia_.Descripcion, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Descripción", "Description"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                .AddCell(TextCell(_mercancia_.Descripcion, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                c1 += 2
                            End If

                            ' The quantity is hidden only when it equals -1, the "not given"
                            ' marker that this method uses for numeric fields.
                            If CStr2(_mercancia_.Cantidad, "") <> -1 Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Cantidad", "Quantity"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                .AddCell(TextCell(_mercancia_.Cantidad, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                c1 += 2
                            End If

                            ' The item's unit key uses the same GetClaveUnidad catalogue as the
                            ' weight unit in the totals table.
                            If CStr2(_mercancia_.ClaveUnidad, "") <> "" Then
                                Dim unid As DBCatalogos.c_ClaveUnidad = DBCatalogos.GetClaveUnidad(_mercancia_.ClaveUnidad)
                                Dim n As String = If(unid IsNot Nothing, unid.Nombre, "")

                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Clave Unidad", "Key Unit"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                .AddCell(TextCell(_mercancia_.ClaveUnidad & " - " & n, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                c1 += 2
                            End If

                            ' The free-text unit accompanies the unit key and is printed only when
                            ' non-empty.
                            If CStr2(_mercancia_.Unidad, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Unidad", "Unit"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                .AddCell(TextCell(_mercancia_.Unidad, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                c1 += 2
                            End If

                            ' Dimensions are shown as a single stored string.
                            If CStr2(_mercancia_.Dimensiones, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Dimensiones", "Dimensions"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                .AddCell(TextCell(_mercancia_.Dimensiones, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                c1 += 2
                            End If

                            ' The hazardous-material indicator is printed raw. Its catalogue key
                            ' is a separate pair below.
                            If CStr2(_mercancia_.MaterialPeligroso, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Material Peligroso", "Dangerous material"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                .AddCell(TextCell(_mercancia_.MaterialPeligroso, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                c1 += 2
                            End If

                            ' The hazardous-material key is resolved via GetMaterialPeligroso. A
                            ' miss keeps the separator after the key.
                            If CStr2(_mercancia_.CveMaterialPeligroso, "") <> "" Then
                                Dim mat As DBCatalogos.c_MaterialPeligroso = DBCatalogos.GetMaterialPeligroso(_mercancia_.CveMaterialPeligroso)
                                Dim mate As String = If(mat IsNot Nothing, mat.Descripcion, "")

                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Cve Material Peligroso", "Key Dangerous material"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                .AddCell(TextCell(_mercancia_.CveMaterialPeligroso & " - " & mate, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                c1 += 2
                            End If

                            ' The packaging key is resolved via GetTipoEmbalaje. The free-text
                            ' packaging description is a separate optional pair.
                            If CStr2(_mercancia_.Embalaje, "") <> "" Then
                                Dim t As DBCatalogos.c_TipoEmbalaje = DBCatalogos.GetTipoEmbalaje(_mercancia_.Embalaje)
                                Dim em As String = If(t IsNot Nothing, t.Descripcion, "")

                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Embalaje", "Packaging"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                .AddCell(TextCell(_mercancia_.Embalaje & " - " & em, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                c1 += 2
                            End If

                            ' The packaging description is printed verbatim when non-empty.
                            If CStr2(_mercancia_.DescripEmbalaje, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Descripción Embalaje", "Description Packaging"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                .AddCell(TextCell(_mercancia_.DescripEmbalaje, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                c1 += 2
                            End If

                            ' The weight in kg is written unconditionally, so every item table has
                            ' c1 of at least 2.
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Peso En Kg", "Weight In Kg"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            .AddCell(TextCell(_mercancia_.PesoEnKg, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c1 += 2

                            ' The item value uses the -1 marker like the quantity above.
                            If CStr2(_mercancia_.ValorMercancia, "") <> -1 Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Valor Mercancía", "Merchandise Value"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                .AddCell(TextCell(_mercancia_.ValorMercancia, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                c1 += 2
                            End If

                            ' The currency code is resolved via GetMoneda and shown as the code
                            ' followed by its Descripcion.
                            If CStr2(_mercancia_.Moneda, "") <> "" Then
                                Dim mon As DBCatalogos.c_Moneda = DBCatalogos.GetMoneda(_mercancia_.Moneda)
                                Dim mone As String = If(mon IsNot Nothing, mon.Descripcion, "")

                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Moneda", "Currency"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                .AddCell(TextCell(_mercancia_.Moneda & " - " & mone, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                c1 += 2
                            End If

                            ' The tariff fraction is resolved via GetFraccionArancelaria. A miss
                            ' leaves the separator after the code.
                            If CStr2(_mercancia_.FraccionArancelaria, "") <> "" Then
                                Dim fraccion As DBCatalogos.c_FraccionArancelaria = DBCatalogos.GetFraccionArancelaria(_mercancia_.FraccionArancelaria)
                                Dim f As String = If(fraccion IsNot Nothing, fraccion.Descripcion, "")

                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Fracción Arancelaria", "Tariff Fraction"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                .AddCell(TextCell(_mercancia_.FraccionArancelaria & " - " & f, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                c1 += 2
                            End If

                            ' The foreign-trade UUID is printed raw.
                            If CStr2(_mercancia_.UUIDComercioExt, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "UUID Comercio Exterior", "UUID Foreign Trade"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                .AddCell(TextCell(_mercancia_.UUIDComercioExt, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                c1 += 2
                            End If

                            ' An item with product key, description, quantity, unit key and weight
                            ' gives c1 = 10, 10 Mod 4 = 2, three blanks. With weight and value
                            ' only, c1 = 4 and a single blank.
                            For i% = 0 To c1 Mod .NumberOfColumns
                                .AddCell(TextCell(Space(1), ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            Next
                        End With

                        ' The item table goes in before the item's customs entries, guides,
                        ' quantities and detail.
                        _pdft_.AddCell(tMercancia)

                        ' Customs entries are shown only for a non-empty list.
                        If _mercancia_.Pedimentos IsNot Nothing AndAlso _mercancia_.Pedimentos.Count > 0 Then
                            ' Numbering restarts for each item, because cPed is declared inside
                            ' the item loop.
                            Dim cPed% = 0

                            ' One table holds all entries of the item, two per row, rather than
                            ' one table per entry as the guides and quantities below use.
                            Dim tPedimento As PdfPTable = NewPdfTable(572, {100, 186, 100, 186}, 7, 0, False)
                            ' This title is added before With tPedimento opens, so it goes to the
                            ' enclosing With _pdft_. It becomes its own cell of the outer table,
                            ' spans the outer table's column count, and sits just above the entry
                            ' table.
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "PEDIMENTOS", "PEDIMENTS"), ALIGN_CENTER, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                            With tPedimento
                                ' Counts the pair cells for all entries together, so the padding
                                ' below is applied once after the last entry.
                                Dim c2% = 0

                                ' Each entry adds exactly one label/value pair to the shared
                                ' table.
                                For Each _pedim_ As CartaPorte20.CartaPorteMercanciasMercanciaPedimentos In _mercancia_.Pedimentos
                                    cPed += 1

                                    ' The label carries the running number, so the third entry is
                                    ' labelled "Pedimento 3".
                                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Pedimento " & cPed.ToString, "Pediment " & cPed.ToString), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                    .AddCell(TextCell(_pedim_.Pedimento, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                    c2 += 2
                                Next

                                ' Three entries give c2 = 6, 6 Mod 4 = 2, three blanks. Four
                                ' entries give c2 = 8, one blank.
                                For i% = 0 To c2 Mod .NumberOfColumns
                                    .AddCell(TextCell(Space(1), ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                Next
                            End With

                            ' The entry table follows its item table in the outer table.
                            _pdft_.AddCell(tPedimento)
                        End If

                        ' Identification guides are listed only when the collection exists and is
                        ' non-empty.
                        If _mercancia_.GuiasIdentificacion IsNot Nothing AndAlso _mercancia_.GuiasIdentificacion.Count > 0 Then
                            ' Guide numbering restarts for each item.
                            Dim cGuia% = 0

                            For Each _guia_ As CartaPorte20.CartaPorteMercanciasMercanciaGuiasIdentificacion In _mercancia_.GuiasIdentificacion
                                cGuia += 1

                                ' Each guide gets a separate table with its own numbered title.
                                Dim tGuia As PdfPTable = NewPdfTable(572, {100, 186, 100, 186}, 7, 0, False)
                                With tGuia
                                    Dim c2% = 0

                                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "GUIA IDENTIFICACION " & cGuia.ToString, "IDENTIFICATION GUIDE " & cGuia.ToString), ALIGN_CENTER, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                                    ' Number, description and weight are all written
                                    ' unconditionally for every guide.
                                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Número", "Number"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                    .AddCell(TextCell(_guia_.NumeroGuiaIdentificacion, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                    c2 += 2

                                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Descripción", "Description"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                    .AddCell(TextCell(_guia_.DescripGuiaIdentificacion, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                    c2 += 2

                                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Peso", "Weight"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                    .AddCell(TextCell(_guia_.PesoGuiaIdentificacion, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                    c2 += 2

                                    ' Always c2 = 6 here, so each guide table ends with exactly
                                    ' three blanks.
                                    For i% = 0 To c2 Mod .NumberOfColumns
                                        .AddCell(TextCell(Space(1), ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                    Next
                                End With

                                ' The guide tables follow the entry table, in list order.
                                _pdft_.AddCell(tGuia)
                            Next
                        End If

                        ' Transported quantities are listed only for a non-empty collection.
                        If _mercancia_.CantidadTransporta IsNot Nothing AndAlso _mercancia_.CantidadTransporta.Count > 0 Then
                            ' Quantity numbering restarts for each item.
                            Dim cCantidad% = 0

                            For Each _cantidad_ As CartaPorte20.CartaPorteMercanciasMercanciaCantidadTransporta In _mercancia_.CantidadTransporta
                                cCantidad += 1

                                Dim tCantidad As PdfPTable = NewPdfTable(572, {100, 186, 100, 186}, 7, 0, False)
                                With tCantidad
                                    Dim c2% = 0

                                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "CANTIDAD TRANSPORTA " & cCantidad, "QUANTITY TRANSPORTS " & cCantidad), ALIGN_CENTER, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                                    ' The quantity and the origin and destination IDs are
                                    ' unconditional. The IDs are shown as stored and are not
                                    ' matched against the location tables printed earlier.
                                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Cantidad", "Quantity"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                    .AddCell(TextCell(_cantidad_.Cantidad, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                    c2 += 2

                                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "ID Origen", "Origin ID"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                    .AddCell(TextCell(_cantidad_.IDOrigen, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                    c2 += 2

                                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "ID Destino", "Destination ID"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                    .AddCell(TextCell(_cantidad_.IDDestino, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                    c2 += 2

                                    ' The transport keys are the only optional pair in a quantity
                                    ' table.
                                    If CStr2(_cantidad_.CvesTransporte, "") <> "" Then
                                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Claves Transporte", "Transport Keys"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                        .AddCell(TextCell(_cantidad_.CvesTransporte, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                        c2 += 2
                                    End If

                                    ' c2 is 6 or 8 depending on the transport keys, giving three
                                    ' or one blank cells.
                                    For i% = 0 To c2 Mod .NumberOfColumns
                                        .AddCell(TextCell(Space(1), ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                    Next
                                End With

                                ' One table per quantity entry, appended in list order after the
                                ' guides.
                                _pdft_.AddCell(tCantidad)
                            Next
                        End If

                        ' The detail block is appended only when the item carries a
                        ' DetalleMercancia object.
                        If _mercancia_.DetalleMercancia IsNot Nothing Then
                            Dim tDetaMerca As PdfPTable = NewPdfTable(572, {100, 186, 100, 186}, 7, 0, False)
                            With tDetaMerca
                                Dim c2% = 0

                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "DETALLE MERCANCÍA", "MERCHANDISE DETAIL"), ALIGN_CENTER, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                                ' The weight unit is the first detail pair and is always written.
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Unidad Peso", "Unit Weight"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))

                                ' The detail weight unit uses GetClaveUnidadPeso, a different
                                ' catalogue from the GetClaveUnidad used for the item's unit key.
                                ' It is looked up without a prior emptiness test.
                                Dim unPesoM As DBCatalogos.c_ClaveUnidadPeso = DBCatalogos.GetClaveUnidadPeso(_mercancia_.DetalleMercancia.UnidadPesoMerc)
                                Dim n As String = If(unPesoM IsNot Nothing, unPesoM.Nombre, "")

                                .AddCell(TextCell(_mercancia_.DetalleMercancia.UnidadPesoMerc & " - " & n, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                c2 += 2

                                ' Gross, net and tare weights are written unconditionally, as
                                ' stored.
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Peso Bruto", "Gross weight"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                .AddCell(TextCell(_mercancia_.DetalleMercancia.PesoBruto, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                c2 += 2

                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Peso Neto", "Net weight"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                .AddCell(TextCell(_mercancia_.DetalleMercancia.PesoNeto, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                c2 += 2

                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Peso Tara", "Tare weight"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                .AddCell(TextCell(_mercancia_.DetalleMercancia.PesoTara, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                c2 += 2

                                ' The piece count is hidden when it equals -1.
                                If _mercancia_.DetalleMercancia.NumPiezas <> -1 Then
                                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Num. Piezas", "Number Parts"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                    .AddCell(TextCell(_mercancia_.DetalleMercancia.NumPiezas, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                    c2 += 2
                                End If

                                ' Detail tables hold 8 or 10 pair cells, so one or three blanks
                                ' follow.
                                For i% = 0 To c2 Mod .NumberOfColumns
                                    .AddCell(TextCell(Space(1), ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                Next
                            End With

                            ' The detail table is the last table of the item, before the loop
                            ' moves on.
                            _pdft_.AddCell(tDetaMerca)
                        End If
                    Next
                End If

                ' Road transport is handled independently of the item list: it needs only the
                ' Mercancias node.
                If c.Complemento.CartaPorte20.Mercancias.Autotransporte IsNot Nothing Then
                    Dim tAutotransporte As PdfPTable = NewPdfTable(572, {100, 186, 100, 186}, 7, 0, False)
                    With tAutotransporte
                        Dim c1% = 0

                        ' The road transport title spans the row and is kept out of c1.
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "AUTOTRANSPORTE", "AUTOTRANSPORTATION"), ALIGN_CENTER, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                        ' The "Perm SCT" label is written as a literal and does not go through the
                        ' Lang choice.
                        .AddCell(TextCell("Perm SCT", ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))

                        ' The permit type is resolved via GetTipoPermiso with no emptiness test on
                        ' PermSCT. A miss still prints the code and the separator.
                        Dim perm As DBCatalogos.c_TipoPermiso = DBCatalogos.GetTipoPermiso(c.Complemento.CartaPorte20.Mercancias.Autotransporte.PermSCT)
                        Dim p As String = If(perm IsNot Nothing, perm.Descripcion, "")

                        .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.Autotransporte.PermSCT & " - " & p, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                        c1 += 2

                        ' The permit number is unconditional and printed raw.
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "No. Permiso SCT", "SCT Permit No."), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                        .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.Autotransporte.NumPermisoSCT, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                        c1 += 2

                        ' Exactly two pairs give c1 = 4, 4 Mod 4 = 0, so one blank follows the
                        ' permit number.
                        For i% = 0 To c1 Mod .NumberOfColumns
                            .AddCell(TextCell(Space(1), ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                        Next
                    End With

                    ' The vehicle, insurance and trailer tables that follow are appended only
                    ' inside this block, always after the permit table.
                    _pdft_.AddCell(tAutotransporte)

                    ' Vehicle identification is appended only when present.
                    If c.Complemento.CartaPorte20.Mercancias.Autotransporte.IdentificacionVehicular IsNot Nothing Then
                        Dim tIdentificacionV As PdfPTable = NewPdfTable(572, {100, 186, 100, 186}, 7, 0, False)
                        With tIdentificacionV
                            Dim c2% = 0

                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "IDENTIFICACIÓN VEHICULAR", "VEHICULAR IDENTIFICATION"), ALIGN_CENTER, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Configuración Vehicular", "Vehicular Configuration"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))

                            ' The vehicle configuration is resolved via GetConfigAutotransporte.
                            ' The description is empty on a miss, leaving the code followed by " -
                            ' ".
                            Dim ICv As DBCatalogos.c_ConfigAutotransporte = DBCatalogos.GetConfigAutotransporte(c.Complemento.CartaPorte20.Mercancias.Autotransporte.IdentificacionVehicular.ConfigVehicular)
                            Dim cfgDesc As String = If(ICv IsNot Nothing, ICv.Descripcion, "")
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.Autotransporte.IdentificacionVehicular.ConfigVehicular & " - " & cfgDesc, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c2 += 2

                            ' The plate and the model year below are printed raw and are not
                            ' guarded.
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Placa VM", "VM board"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.Autotransporte.IdentificacionVehicular.PlacaVM, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c2 += 2

                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Año Modelo VM", "Year Model VM"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.Autotransporte.IdentificacionVehicular.AnioModeloVM, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c2 += 2

                            ' Three fixed pairs give c2 = 6, three blanks.
                            For i% = 0 To c2 Mod .NumberOfColumns
                                .AddCell(TextCell(Space(1), ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            Next
                        End With

                        _pdft_.AddCell(tIdentificacionV)
                    End If

                    ' The insurance table is appended only when a Seguros object is present.
                    If c.Complemento.CartaPorte20.Mercancias.Autotransporte.Seguros IsNot Nothing Then
                        Dim tSeguros As PdfPTable = NewPdfTable(572, {100, 186, 100, 186}, 7, 0, False)
                        With tSeguros
                            Dim c1% = 0
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "SEGUROS", "INSURANCE"), ALIGN_CENTER, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                            ' The civil-liability insurer and policy are unconditional. The
                            ' environmental and cargo entries below are optional.
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Aseguradora Responsabilidad Civil", "Civil Liability Insurer"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.Autotransporte.Seguros.AseguraRespCivil, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c1 += 2

                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Poliza Responsabilidad Civil", "Civil Liability Policy"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.Autotransporte.Seguros.PolizaRespCivil, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c1 += 2

                            ' The environmental insurer and policy are tested separately, so
                            ' either can be shown alone.
                            If CStr2(c.Complemento.CartaPorte20.Mercancias.Autotransporte.Seguros.AseguraMedAmbiente, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Aseguradora Medio Ambiente", "Environment Insurer"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.Autotransporte.Seguros.AseguraMedAmbiente, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                c1 += 2
                            End If

                            If CStr2(c.Complemento.CartaPorte20.Mercancias.Autotransporte.Seguros.PolizaMedAmbiente, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Poliza Medio Ambiente", "Environment Policy"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.Autotransporte.Seguros.PolizaMedAmbiente, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                c1 += 2
                            End If

                            ' The cargo insurer and policy follow the same independent optional
                            ' pattern.
                            If CStr2(c.Complemento.CartaPorte20.Mercancias.Autotransporte.Seguros.AseguraCarga, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Aseguradora Carga", "Cargo Insurer"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.Autotransporte.Seguros.AseguraCarga, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                c1 += 2
                            End If

                            If CStr2(c.Complemento.CartaPorte20.Mercancias.Autotransporte.Seguros.PolizaCarga, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Póliza Carga", "Cargo Policy"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.Autotransporte.Seguros.PolizaCarga, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                c1 += 2
                            End If

                            ' The premium is a value type gated by its Specified flag, so a
                            ' premium of 0 is still shown when the flag is set.
                            If c.Complemento.CartaPorte20.Mercancias.Autotransporte.Seguros.PrimaSeguroSpecified Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Prima Seguro", "Insurance Premium"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.Autotransporte.Seguros.PrimaSeguro, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                c1 += 2
                            End If

                            ' The table holds 4 to 14 pair cells. The two mandatory pairs alone
                            ' give 4 Mod 4 = 0 and one blank. Adding a cargo insurer makes 6 and
                            ' three blanks.
                            For i% = 0 To c1 Mod .NumberOfColumns
                                .AddCell(TextCell(Space(1), ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            Next
                        End With

                        _pdft_.AddCell(tSeguros)
                    End If

                    ' Trailers are listed only for a non-empty collection.
                    If c.Complemento.CartaPorte20.Mercancias.Autotransporte.Remolques IsNot Nothing AndAlso c.Complemento.CartaPorte20.Mercancias.Autotransporte.Remolques.Count > 0 Then
                        ' Trailer numbering starts at 1 for this road transport block.
                        Dim cRemolque% = 0

                        ' Each trailer gets its own table.
                        For Each remolque As CartaPorte20.CartaPorteMercanciasAutotransporteRemolque In c.Complemento.CartaPorte20.Mercancias.Autotransporte.Remolques
                            cRemolque += 1

                            Dim tRemo As PdfPTable = NewPdfTable(572, {100, 186, 100, 186}, 7, 0, False)
                            With tRemo
                                Dim c3% = 0

                                ' The index follows the title word, so the second trailer reads
                                ' "REMOLQUES 2".
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "REMOLQUES " & cRemolque, "TRAILERS " & cRemolque), ALIGN_CENTER, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Sub Tipo Rem", "Rem SubT ype"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                ' The subtype is resolved via GetsubTipoRem, and the shown text
                                ' comes from Remolque_o_semirremolque. A miss keeps the separator.
                                Dim Rm As DBCatalogos.c_SubTipoRem = DBCatalogos.GetsubTipoRem(remolque.SubTipoRem)
                                Dim Rem2 As String = If(Rm IsNot Nothing, Rm.Remolque_o_semirremolque, "")
                                .AddCell(TextCell(remolque.SubTipoRem & " - " & Rem2, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                c3 += 2

                                ' The plate is printed raw and unconditionally.
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Placa", ""), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                .AddCell(TextCell(remolque.Placa, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                c3 += 2

                                ' Two pairs give c3 = 4, one blank per trailer table.
                                For i% = 0 To c3 Mod .NumberOfColumns
                                    .AddCell(TextCell(Space(1), ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                Next
                            End With

                            ' Trailer tables come last in the road transport group.
                            _pdft_.AddCell(tRemo)
                        Next

                    End If
                End If

                ' The maritime block is appended only when TransporteMaritimo is present, after
                ' any road transport tables.
                If c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo IsNot Nothing Then
                    Dim tTransMaritimo As PdfPTable = NewPdfTable(572, {100, 186, 100, 186}, 7, 0, False)
                    With tTransMaritimo
                        Dim c1% = 0

                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "TRANSPORTE MARÍTIMO", ""), ALIGN_CENTER, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                        ' Maritime strings are compared directly with "". In Visual Basic a
                        ' Nothing string compares equal to "", so an absent value also skips the
                        ' row.
                        If c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.PermSCT <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Perm SCT", "Perm SCT"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            ' The permit type uses the same GetTipoPermiso catalogue as road
                            ' transport.
                            Dim pe As DBCatalogos.c_TipoPermiso = DBCatalogos.GetTipoPermiso(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.PermSCT)
                            Dim p As String = If(pe IsNot Nothing, pe.Descripcion, "")
                            If pe IsNot Nothing Then
                                .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.PermSCT & " - " & p, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            Else
                                .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.PermSCT & " - " & p, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            End If
                            c1 += 2
                        End If

                        ' The permit number is optional in the maritime block, unlike the road
                        ' one.
                        If c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.NumPermisoSCT <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "No. Permiso SCT", "SCT Permit No."), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.NumPermisoSCT, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c1 += 2
                        End If

                        ' The insurer name and policy number are separate optional pairs.
                        If c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.NombreAseg <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Nombre Aseguradora", "Insurer Name"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.NombreAseg, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c1 += 2
                        End If

                        If c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.NumPolizaSeguro <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "No. Póliza Seguro", "Insurance Policy No."), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.NumPolizaSeguro, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c1 += 2
                        End If


                        ' The vessel type is one of the unconditional maritime pairs. It is
                        ' resolved via GetConfigMaritima, and the separator is shown even without
                        ' a match.
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo Embarcación", "Boat Type"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                        Dim emb As DBCatalogos.c_ConfigMaritima = DBCatalogos.GetConfigMaritima(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.TipoEmbarcacion)
                        Dim labe As String = If(emb IsNot Nothing, emb.Descripcion, "")
                        .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.TipoEmbarcacion & " - " & labe, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                        c1 += 2

                        ' The registration and IMO number are written unconditionally and printed
                        ' raw.
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Matricula", "Enrollment"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                        .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.Matricula, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                        c1 += 2

                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Número OMI", "IMO number"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                        .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.NumeroOMI, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                        c1 += 2

                        ' The vessel year uses the -1 marker for "not given".
                        If c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.AnioEmbarcacion <> -1 Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Año Embarcación", "Year Boat"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.AnioEmbarcacion, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c1 += 2
                        End If

                        ' The vessel name is optional free text.
                        If c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.NombreEmbarc <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Nombre Embarcación", "Vessel Name"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.NombreEmbarc, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c1 += 2
                        End If

                        ' Nationality is unconditional and resolved in the country catalogue, with
                        ' the bare code shown on a miss.
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Nacionalidad Embarcación", "Nationality Boat"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                        Dim Nac As DBCatalogos.c_Pais = DBCatalogos.GetPais(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.NacionalidadEmbarc)
                        If Nac IsNot Nothing Then
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.NacionalidadEmbarc & " - " & Nac.Descripcion, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                        Else
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.NacionalidadEmbarc, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                        End If
                        c1 += 2

                        ' Gross tonnage units are hidden when the value equals -1.
                        If c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.UnidadesDeArqBruto <> -1 Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Unidades De Arqueo Bruto", "Gross Tonnage Units"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.UnidadesDeArqBruto, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c1 += 2
                        End If

                        ' The cargo type is resolved via GetClaveTipoCarga before its label is
                        ' written. The bare code is shown when no record matches.
                        Dim tica As DBCatalogos.c_ClaveTipoCarga = DBCatalogos.GetClaveTipoCarga(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.TipoCarga)
                        Dim lab As String = If(tica IsNot Nothing, tica.Descripcion, "")
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo Carga", "Load Type"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                        If tica IsNot Nothing Then
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.TipoCarga & " - " & lab, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                        Else
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.TipoCarga, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                        End If
                        c1 += 2

                        ' The ITC certificate number is optional, printed raw.
                        If c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.NumCertITC <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Num. Cert. ITC", "NumCertITC"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.NumCertITC, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c1 += 2
                        End If

                        ' Length, beam and draft each follow the -1 rule independently.
                        If c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.Eslora <> -1 Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Eslora", "Eslora"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.Eslora, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c1 += 2
                        End If
                        If c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.Manga <> -1 Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Manga", "Beam "), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.Manga, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c1 += 2
                        End If
                        If c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.Calado <> -1 Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Calado", "Draft"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.Calado, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c1 += 2
                        End If

                        ' The shipping line and agent name are optional free-text pairs.
                        If c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.LineaNaviera <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Línea Naviera", "Shipping Line"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.LineaNaviera, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c1 += 2
                        End If

                        If c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.NombreAgenteNaviero <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Nombre Agente Naviero", "Shipping Agent Name"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.NombreAgenteNaviero, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c1 += 2
                        End If

                        Dim Anav As DBCatalogos.c_ClaveTipoCarga = DBCatalogos.GetClaveTipoCarga(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.NumAutorizacionNaviero)
                        Dim labe1 As String = If(tica IsNot Nothing, tica.Descripcion, "")
                        ' The shipping authorization row is always written, even when
                        ' NumAutorizacionNaviero is empty.
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "No. Autorización Naviero", "Shipping Authorization No."), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                        If Anav IsNot Nothing Then
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.NumAutorizacionNaviero & " - " & labe1, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                        Else
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.NumAutorizacionNaviero, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                        End If
                        c1 += 2

                        ' The voyage number and bill of lading number are optional, printed as
                        ' stored.
                        If c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.NumViaje <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "No. Viaje", "No. trip"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.NumViaje, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c1 += 2
                        End If

                        If c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.NumConocEmbarc <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "No. Conocimiento Embarque", "Bill of lading No."), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.NumConocEmbarc, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c1 += 2
                        End If

                        ' Six pairs are unconditional (vessel type, registration, IMO number,
                        ' nationality, cargo type, authorization), so c1 starts at 12. With no
                        ' optional pair, 12 Mod 4 = 0 and one blank follows.
                        For i% = 0 To c1 Mod .NumberOfColumns
                            .AddCell(TextCell(Space(1), ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                        Next
                    End With

                    ' The maritime table precedes its container tables.
                    _pdft_.AddCell(tTransMaritimo)

                    ' Maritime containers are listed only for a non-empty collection.
                    If c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.Contenedor IsNot Nothing AndAlso c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.Contenedor.Count > 0 Then
                        ' Container numbering starts at 1 within the maritime block.
                        Dim cCont% = 0

                        For Each Contenedor As CartaPorte20.CartaPorteMercanciasTransporteMaritimoContenedor In c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.Contenedor
                            cCont += 1

                            Dim tContenedor As PdfPTable = NewPdfTable(572, {100, 186, 100, 186}, 7, 0, False)
                            With tContenedor
                                Dim c1% = 0

                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "CONTENEDOR " & cCont, "CONTAINER " & cCont), ALIGN_CENTER, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                                ' The container registration is optional.
                                If Contenedor.MatriculaContenedor <> "" Then
                                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Matricula Contenedor", "Container License Plate"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                    .AddCell(TextCell(Contenedor.MatriculaContenedor, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                    c1 += 2
                                End If

                                ' Maritime container types use GetContenedorMaritimo, whereas the
                                ' rail containers further down use GetContenedor.
                                Dim tipoC As DBCatalogos.c_ContenedorMaritimo = DBCatalogos.GetContenedorMaritimo(Contenedor.TipoContenedor)
                                Dim labC As String = If(tipoC IsNot Nothing, tipoC.Descripcion, "")

                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo Contenedor", "Container Type"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                ' The label is already written, so either branch completes the
                                ' pair. A miss prints the type without a separator.
                                If tipoC IsNot Nothing Then
                                    .AddCell(TextCell(Contenedor.TipoContenedor & " - " & labC, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                Else
                                    .AddCell(TextCell(Contenedor.TipoContenedor, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                End If
                                c1 += 2

                                ' The seal number is optional, printed raw.
                                If Contenedor.NumPrecinto <> "" Then
                                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "No. Precinto", "No. Precinct"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                    .AddCell(TextCell(Contenedor.NumPrecinto, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                    c1 += 2
                                End If

                                ' The type is mandatory, so c1 is 2, 4 or 6, giving three, one or
                                ' three blanks.
                                For i% = 0 To c1 Mod .NumberOfColumns
                                    .AddCell(TextCell(Space(1), ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                Next
                            End With

                            ' One table per container, in list order, after the maritime table.
                            _pdft_.AddCell(tContenedor)
                        Next
                    End If
                End If

                ' The air block is appended only when TransporteAereo is present, after the
                ' maritime tables.
                If c.Complemento.CartaPorte20.Mercancias.TransporteAereo IsNot Nothing Then
                    Dim tTransAereo As PdfPTable = NewPdfTable(572, {100, 186, 100, 186}, 7, 0, False)
                    With tTransAereo
                        Dim c1% = 0

                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "TRANSPORTE AEREO", "AIR TRANSPORT"), ALIGN_CENTER, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                        ' The permit row is optional here. Its lookup falls back to the bare code
                        ' without a separator.
                        If c.Complemento.CartaPorte20.Mercancias.TransporteAereo.PermSCT <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Perm SCT", "Perm SCT"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            Dim per As DBCatalogos.c_TipoPermiso = DBCatalogos.GetTipoPermiso(c.Complemento.CartaPorte20.Mercancias.TransporteAereo.PermSCT)
                            Dim p As String = If(per IsNot Nothing, per.Descripcion, "")
                            If per IsNot Nothing Then
                                .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteAereo.PermSCT & " - " & p, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            Else
                                .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteAereo.PermSCT, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            End If
                            c1 += 2
                        End If

                        ' The permit number, aircraft registration, insurer, policy, guide number
                        ' and contract place are each optional and printed raw.
                        If c.Complemento.CartaPorte20.Mercancias.TransporteAereo.NumPermisoSCT <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "No. Permiso SCT", "SCT Permit No."), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteAereo.NumPermisoSCT, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c1 += 2
                        End If

                        If c.Complemento.CartaPorte20.Mercancias.TransporteAereo.MatriculaAeronave <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Matricula Aeronave", "Aircraft Registration"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteAereo.MatriculaAeronave, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c1 += 2
                        End If

                        If c.Complemento.CartaPorte20.Mercancias.TransporteAereo.NombreAseg <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Nombre Aseguradora", "Insurer Name"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteAereo.NombreAseg, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c1 += 2
                        End If

                        If c.Complemento.CartaPorte20.Mercancias.TransporteAereo.NumPolizaSeguro <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "No. Póliza Seguro", "Insurance Policy No."), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteAereo.NumPolizaSeguro, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c1 += 2
                        End If

                        If c.Complemento.CartaPorte20.Mercancias.TransporteAereo.NumeroGuia <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Número Guía", "Guide Number"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteAereo.NumeroGuia, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c1 += 2
                        End If

                        If c.Complemento.CartaPorte20.Mercancias.TransporteAereo.LugarContrato <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Lugar Contrato", "Contract Place"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteAereo.LugarContrato, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c1 += 2
                        End If

                        ' The carrier code is the only unconditional pair in the air block.
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Código Transportista", "Carrier Code"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                        ' The carrier code is resolved via GetCodigoTransporteAereo, and its text
                        ' comes from Nombre_de_la_aerolinea.
                        Dim CodT As DBCatalogos.c_CodigoTransporteAereo = DBCatalogos.GetCodigoTransporteAereo(c.Complemento.CartaPorte20.Mercancias.TransporteAereo.CodigoTransportista)
                        Dim labe2 As String = If(CodT IsNot Nothing, CodT.Nombre_de_la_aerolinea, "")
                        If CodT IsNot Nothing Then
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteAereo.CodigoTransportista & " - " & labe2, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                        Else
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteAereo.CodigoTransportista, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                        End If
                        c1 += 2

                        ' Shipper fields use CStr2 tests, unlike the direct "" comparisons above,
                        ' but each still drops the whole pair when empty.
                        If CStr2(c.Complemento.CartaPorte20.Mercancias.TransporteAereo.RFCEmbarcador, "") <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "RFC Embarcador", "RFC Shipper"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteAereo.RFCEmbarcador, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c1 += 2
                        End If

                        If CStr2(c.Complemento.CartaPorte20.Mercancias.TransporteAereo.NumRegIdTribEmbarc, "") <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Num. Reg. Id Trib. Embarcador", "Num. Reg. Id Trib. Embarcador"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteAereo.NumRegIdTribEmbarc, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c1 += 2
                        End If

                        ' The shipper's tax residence uses the country catalogue with the
                        ' bare-code fallback.
                        If CStr2(c.Complemento.CartaPorte20.Mercancias.TransporteAereo.ResidenciaFiscalEmbarc, "") <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Residencia Fiscal Embarcador", "Shipper Tax Residence"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            Dim resid As DBCatalogos.c_Pais = DBCatalogos.GetPais(c.Complemento.CartaPorte20.Mercancias.TransporteAereo.ResidenciaFiscalEmbarc)
                            If resid IsNot Nothing Then
                                .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteAereo.ResidenciaFiscalEmbarc & " - " & resid.Descripcion, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            Else
                                .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteAereo.ResidenciaFiscalEmbarc, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            End If
                            c1 += 2
                        End If

                        If CStr2(c.Complemento.CartaPorte20.Mercancias.TransporteAereo.NombreEmbarcador, "") <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Nombre Embarcador", "Shipper Name"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteAereo.NombreEmbarcador, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c1 += 2
                        End If

                        ' Twelve pairs are possible and only the carrier code is fixed, so c1
                        ' ranges from 2 to 24. Permit, permit number and carrier code give c1 = 6
                        ' and three blanks.
                        For i% = 0 To c1 Mod .NumberOfColumns
                            .AddCell(TextCell(Space(1), ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                        Next
                    End With

                    ' The air table is the only table this block appends.
                    _pdft_.AddCell(tTransAereo)
                End If

                ' The rail block comes after the air block and brings its own rights-of-way and
                ' car tables.
                If c.Complemento.CartaPorte20.Mercancias.TransporteFerroviario IsNot Nothing Then
                    Dim tferro As PdfPTable = NewPdfTable(572, {100, 186, 100, 186}, 7, 0, False)
                    With tferro
                        Dim c1% = 0

                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "TRANSPORTE FERROVIARIO", "RAILWAY TRANSPORT"), ALIGN_CENTER, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                        ' The service type is resolved via GetTipoDeServicio. A miss keeps the
                        ' separator after the code.
                        If CStr2(c.Complemento.CartaPorte20.Mercancias.TransporteFerroviario.TipoDeServicio, "") <> "" Then
                            Dim tiposerv As DBCatalogos.c_TipoDeServicio = DBCatalogos.GetTipoDeServicio(c.Complemento.CartaPorte20.Mercancias.TransporteFerroviario.TipoDeServicio)
                            Dim descTipoServicio As String = If(tiposerv IsNot Nothing, tiposerv.Descripcion, "")
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo De Servicio", "Service Type"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteFerroviario.TipoDeServicio & " - " & descTipoServicio, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c1 += 2
                        End If

                        ' The traffic type is resolved via GetTipoDeTrafico. Its label text is the
                        ' same in both languages.
                        If CStr2(c.Complemento.CartaPorte20.Mercancias.TransporteFerroviario.TipoDeTrafico, "") <> "" Then
                            Dim traf As DBCatalogos.c_TipoDeTrafico = DBCatalogos.GetTipoDeTrafico(c.Complemento.CartaPorte20.Mercancias.TransporteFerroviario.TipoDeTrafico)
                            Dim descTipoTrafico As String = If(traf IsNot Nothing, traf.Descripcion, "")
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo De Trafico", "Tipo De Trafico"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteFerroviario.TipoDeTrafico & " - " & descTipoTrafico, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c1 += 2
                        End If

                        ' The insurer name and policy number are optional pairs.
                        If CStr2(c.Complemento.CartaPorte20.Mercancias.TransporteFerroviario.NombreAseg, "") <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Nombre Aseguradora", "Insurance Carrier"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteFerroviario.NombreAseg, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c1 += 2
                        End If

                        If CStr2(c.Complemento.CartaPorte20.Mercancias.TransporteFerroviario.NumPolizaSeguro, "") <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Num. Póliza Seguro", "Insurance Policy Number"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteFerroviario.NumPolizaSeguro, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c1 += 2
                        End If

                        ' Every rail header pair is optional, so c1 can be 0, and the loop then
                        ' adds one blank after the title.
                        For i% = 0 To c1 Mod .NumberOfColumns
                            .AddCell(TextCell(Space(1), ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                        Next
                    End With

                    ' The rail header precedes its rights-of-way and car tables.
                    _pdft_.AddCell(tferro)

                    ' Rights of way are listed only for a non-empty collection.
                    If c.Complemento.CartaPorte20.Mercancias.TransporteFerroviario.DerechosDePaso IsNot Nothing AndAlso c.Complemento.CartaPorte20.Mercancias.TransporteFerroviario.DerechosDePaso.Count > 0 Then
                        ' pa is declared separately here and in the cars block, so rights of way
                        ' and cars are each numbered from 1.
                        Dim pa% = 0
                        For Each parte As CartaPorte20.CartaPorteMercanciasTransporteFerroviarioDerechosDePaso In c.Complemento.CartaPorte20.Mercancias.TransporteFerroviario.DerechosDePaso
                            pa += 1

                            Dim tdere As PdfPTable = NewPdfTable(572, {100, 186, 100, 186}, 7, 0, False)
                            With tdere
                                Dim c2% = 0

                                ' Each right of way gets its own numbered table.
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "DERECHOS DE PASO " & pa, "RIGHT OF WAY " & pa), ALIGN_CENTER, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                                If CStr2(parte.TipoDerechoDePaso, "") <> "" Then
                                    Dim derecho As DBCatalogos.c_DerechosDePaso = DBCatalogos.GetDerechoDePaso(parte.TipoDerechoDePaso)
                                    ' With a catalogue record, the value shows the code, Entre and
                                    ' Hasta joined by " - ", three parts in all. Without one, the
                                    ' code is followed by the separator only.
                                    Dim cvr As String = If(derecho IsNot Nothing, derecho.Entre & " - " & derecho.Hasta, "")
                                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo De Servicio", "Service Type"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                    .AddCell(TextCell(parte.TipoDerechoDePaso & " - " & cvr, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                    c2 += 2
                                End If

                                ' The paid mileage is hidden when it equals -1.
                                If parte.KilometrajePagado <> -1 Then
                                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Kilometraje Pagado", "Mileage Paid"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                    .AddCell(TextCell(parte.KilometrajePagado, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                    c2 += 2
                                End If

                                ' Both pairs are optional, so c2 is 0, 2 or 4, giving one, three
                                ' or one blank.
                                For i% = 0 To c2 Mod .NumberOfColumns
                                    .AddCell(TextCell(Space(1), ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                Next
                            End With

                            ' One table per right of way, in list order.
                            _pdft_.AddCell(tdere)
                        Next
                    End If

                    ' Cars are listed only for a non-empty collection.
                    If c.Complemento.CartaPorte20.Mercancias.TransporteFerroviario.Carro IsNot Nothing AndAlso c.Complemento.CartaPorte20.Mercancias.TransporteFerroviario.Carro.Count > 0 Then

                        Dim pa% = 0
                        For Each parte As CartaPorte20.CartaPorteMercanciasTransporteFerroviarioCarro In c.Complemento.CartaPorte20.Mercancias.TransporteFerroviario.Carro
                            pa += 1

                            ' Car tables reuse the local name tdere from the rights-of-way block.
                            ' They are separate variables in separate If scopes.
                            Dim tdere As PdfPTable = NewPdfTable(572, {100, 186, 100, 186}, 7, 0, False)
                            With tdere
                                Dim c2% = 0

                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "CARRO " & pa, "CAR " & pa), ALIGN_CENTER, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                                If CStr2(parte.TipoCarro, "") <> "" Then
                                    ' The car type is resolved via GetTipoCarro, and the shown
                                    ' text comes from Tipo_de_carro.
                                    Dim carro As DBCatalogos.c_TipoCarro = DBCatalogos.GetTipoCarro(parte.TipoCarro)
                                    Dim cvr As String = If(carro IsNot Nothing, carro.Tipo_de_carro, "")
                                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo De Carro", "Car Type"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                    .AddCell(TextCell(parte.TipoCarro & " - " & cvr, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                    c2 += 2
                                End If

                                ' The car registration and guide are optional, printed raw.
                                If CStr2(parte.MatriculaCarro, "") <> "" Then
                                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Matricula Carro", "Car License Plate"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                    .AddCell(TextCell(parte.MatriculaCarro, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                    c2 += 2
                                End If

                                If CStr2(parte.GuiaCarro, "") <> "" Then
                                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Guía Carro", "Car Guide"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                    .AddCell(TextCell(parte.GuiaCarro, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                    c2 += 2
                                End If

                                ' Net tons are hidden when equal to -1.
                                If parte.ToneladasNetasCarro <> -1 Then
                                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Toneladas Netas Carro", "Car Net Tons"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                    .AddCell(TextCell(parte.ToneladasNetasCarro, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                    c2 += 2
                                End If

                                ' All car pairs are optional. Four present give c2 = 8 and one
                                ' blank.
                                For i% = 0 To c2 Mod .NumberOfColumns
                                    .AddCell(TextCell(Space(1), ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                Next
                            End With

                            ' Each car table is appended before that car's containers, so they
                            ' follow their car in the outer table.
                            _pdft_.AddCell(tdere)

                            ' Only a Nothing check here. An empty container list yields no tables,
                            ' because For Each does not iterate.
                            If parte.Contenedor IsNot Nothing Then
                                ' paC restarts for every car, so each car's containers are
                                ' numbered from 1.
                                Dim paC% = 0

                                For Each Contenedor As CartaPorte20.CartaPorteMercanciasTransporteFerroviarioCarroContenedor In parte.Contenedor
                                    paC += 1
                                    ' Each container of a car gets its own table.
                                    Dim tContenedor As PdfPTable = NewPdfTable(572, {100, 186, 100, 186}, 7, 0, False)
                                    With tContenedor
                                        Dim c1% = 0

                                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "CONTENEDOR " & paC, "CONTAINER " & paC), ALIGN_CENTER, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                                        If CStr2(Contenedor.TipoContenedor, "") <> "" Then
                                            ' The rail container type is resolved via
                                            ' GetContenedor. A miss keeps the separator.
                                            Dim tipoconte As DBCatalogos.c_Contenedor = DBCatalogos.GetContenedor(Contenedor.TipoContenedor)
                                            Dim conte As String = If(tipoconte IsNot Nothing, tipoconte.Descripcion, "")

                                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo Contenedor", "Container Type"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                            .AddCell(TextCell(Contenedor.TipoContenedor & " - " & conte, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                            c1 += 2
                                        End If

                                        ' The empty container weight and the net goods weight each
                                        ' use the -1 rule.
                                        If Contenedor.PesoContenedorVacio <> -1 Then
                                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Peso Contenedor Vacio", "Empty Container Weight"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                            .AddCell(TextCell(Contenedor.PesoContenedorVacio, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                            c1 += 2
                                        End If

                                        If Contenedor.PesoNetoMercancia <> -1 Then
                                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Peso Neto Mercancía", "Net Merchandise Weight"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                            .AddCell(TextCell(Contenedor.PesoNetoMercancia, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                            c1 += 2
                                        End If

                                        ' All container pairs are optional, so c1 ranges from 0 to
                                        ' 6.
                                        For i% = 0 To c1 Mod .NumberOfColumns
                                            .AddCell(TextCell(Space(1), ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                        Next
                                    End With

                                    ' Container tables are interleaved with cars in the outer
                                    ' table.
                                    _pdft_.AddCell(tContenedor)
                                Next
                            End If
                        Next
                    End If

                End If
            End If

            ' Transport figures are handled after the entire goods part, and they do not depend on
            ' Mercancias.
            If c.Complemento.CartaPorte20.FiguraTransporte IsNot Nothing AndAlso c.Complemento.CartaPorte20.FiguraTransporte.Count > 0 Then
                ' The figure number is shown in each figure title and counts across the loop.
                Dim cFig As Integer = 0

                ' Each figure produces a table, then an optional address table, then one table per
                ' transport part, in that order.
                For Each figura As CartaPorte20.CartaPorteTiposFigura In c.Complemento.CartaPorte20.FiguraTransporte
                    cFig += 1

                    Dim tFigura As PdfPTable = NewPdfTable(572, {100, 186, 100, 186}, 7, 0, False)
                    With tFigura
                        Dim c1% = 0

                        ' The title includes the running figure number.
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "FIGURA TRANSPORTE " & cFig, "FIGURE TRANSPORT " & cFig), ALIGN_CENTER, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                        ' The figure type is printed unconditionally and resolved via
                        ' GetFiguraTransporte. A miss keeps the separator.
                        Dim fig As DBCatalogos.c_FiguraTransporte = DBCatalogos.GetFiguraTransporte(figura.TipoFigura)
                        Dim tipof As String = If(fig IsNot Nothing, fig.Descripcion, "")
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo Figura", "Type Figure"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                        .AddCell(TextCell(figura.TipoFigura & " - " & tipof, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                        c1 += 2

                        ' The RFC, license number and name are independent optional pairs.
                        If CStr2(figura.RFCFigura, "") <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "RFC Figura", "RFC Figure"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            .AddCell(TextCell(figura.RFCFigura, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c1 += 2
                        End If

                        If CStr2(figura.NumLicencia, "") <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Num. Licencia", "License Number"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            .AddCell(TextCell(figura.NumLicencia, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c1 += 2
                        End If

                        If CStr2(figura.NombreFigura, "") <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Nombre Figura", "Name Figure"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            .AddCell(TextCell(figura.NombreFigura, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c1 += 2
                        End If

                        ' The foreign tax ID label is the same in both languages.
                        If CStr2(figura.NumRegIdTribFigura, "") <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Num. Reg. Id Trib. Figura", "Num. Reg. Id Trib. Figura"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            .AddCell(TextCell(figura.NumRegIdTribFigura, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c1 += 2
                        End If

                        ' The figure's tax residence uses the country catalogue with the bare-code
                        ' fallback.
                        If CStr2(figura.ResidenciaFiscalFigura, "") <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Residencia Fiscal Figura", "Tax Residence Figure"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            Dim pais As DBCatalogos.c_Pais = DBCatalogos.GetPais(figura.ResidenciaFiscalFigura)
                            If pais IsNot Nothing Then
                                .AddCell(TextCell(figura.ResidenciaFiscalFigura & " - " & pais.Descripcion, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            Else
                                .AddCell(TextCell(figura.ResidenciaFiscalFigura, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            End If

                            c1 += 2
                        End If

                        ' The type is fixed, so c1 is at least 2. Type plus RFC and name give c1 =
                        ' 6 and three blanks.
                        For i% = 0 To c1 Mod .NumberOfColumns
                            .AddCell(TextCell(Space(1), ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                        Next
                    End With

                    ' The figure table precedes the figure's address and parts.
                    _pdft_.AddCell(tFigura)

                    ' The figure address mirrors the location address block in its fields, two-key
                    ' lookups and fallbacks, so a change to one should be carried to the other.
                    If figura.Domicilio IsNot Nothing Then
                        Dim tDomicilio As PdfPTable = NewPdfTable(572, {100, 186, 100, 186}, 7, 0, False)
                        With tDomicilio
                            Dim c2% = 0

                            ' The address title, kept out of c2.
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "DOMICILIO", "ADRESS"), ALIGN_CENTER, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                            If CStr2(figura.Domicilio.Calle, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Calle", "Street"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                .AddCell(TextCell(figura.Domicilio.Calle, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                c2 += 2
                            End If

                            If CStr2(figura.Domicilio.NumeroExterior, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "No. Exterior", "No. Exterior"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                .AddCell(TextCell(figura.Domicilio.NumeroExterior, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                c2 += 2
                            End If

                            If CStr2(figura.Domicilio.NumeroInterior, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "No. Interior", "Interior No."), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                .AddCell(TextCell(figura.Domicilio.NumeroInterior, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                c2 += 2
                            End If

                            If CStr2(figura.Domicilio.Colonia, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Colonia", "Colony"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                ' The colony is looked up with the figure's own ZIP code as the
                                ' second key.
                                Dim col As DBCatalogos.c_Colonia = DBCatalogos.GetColonia(figura.Domicilio.Colonia, figura.Domicilio.CodigoPostal)
                                If col IsNot Nothing Then
                                    .AddCell(TextCell(figura.Domicilio.Colonia & " - " & col.Nombre_del_asentamiento, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                Else
                                    .AddCell(TextCell(figura.Domicilio.Colonia, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                End If
                                c2 += 2
                            End If

                            If CStr2(figura.Domicilio.Localidad, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Localidad.", "Location"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                ' The locality is looked up with the figure's own state as the
                                ' second key.
                                Dim loc As DBCatalogos.c_Localidad = DBCatalogos.GetLocalidad(figura.Domicilio.Localidad, figura.Domicilio.Estado)
                                If loc IsNot Nothing Then
                                    .AddCell(TextCell(figura.Domicilio.Localidad & " - " & loc.Descripcion, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                Else
                                    .AddCell(TextCell(figura.Domicilio.Localidad, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                End If
                                c2 += 2
                            End If

                            If CStr2(figura.Domicilio.Referencia, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Referencia", "Reference"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                .AddCell(TextCell(figura.Domicilio.Referencia, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                c2 += 2
                            End If

                            If CStr2(figura.Domicilio.Municipio, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Municipio", "City"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                ' The municipality is looked up by municipality and state, and the
                                ' branch below tests the description rather than the record.
                                Dim mun As DBCatalogos.c_Municipio = DBCatalogos.GetMunicipio(figura.Domicilio.Municipio, figura.Domicilio.Estado)
                                Dim munic As String = If(mun IsNot Nothing, mun.Descripcion, "")
                                ' Equivalent to munic <> "": a record found with an empty
                                ' description still falls back to the bare code.
                                If Not munic = "" Then
                                    .AddCell(TextCell(figura.Domicilio.Municipio & " - " & munic, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                Else
                                    .AddCell(TextCell(figura.Domicilio.Municipio, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                End If

                                c2 += 2
                            End If

                            ' State, country and ZIP are unconditional here too, so c2 starts at
                            ' 6.
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Estado", "State"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            Dim est As DBCatalogos.c_Estado = DBCatalogos.GetEstado(figura.Domicilio.Estado)
                            If est IsNot Nothing Then
                                .AddCell(TextCell(figura.Domicilio.Estado & " - " & est.Nombre_del_estado, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            Else
                                .AddCell(TextCell(figura.Domicilio.Estado, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            End If
                            c2 += 2

                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "País", "Country"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            Dim pai As DBCatalogos.c_Pais = DBCatalogos.GetPais(figura.Domicilio.Pais)
                            If pai IsNot Nothing Then
                                .AddCell(TextCell(figura.Domicilio.Pais & " - " & pai.Descripcion, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            Else
                                .AddCell(TextCell(figura.Domicilio.Pais, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            End If
                            c2 += 2

                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "CP", "ZIP Code"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            .AddCell(TextCell(figura.Domicilio.CodigoPostal, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            c2 += 2

                            ' The minimum address gives c2 = 6 and three blanks. With a street and
                            ' an exterior number added, c2 = 10, again three blanks.
                            For i% = 0 To c2 Mod .NumberOfColumns
                                .AddCell(TextCell(Space(1), ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                            Next
                        End With
                        ' The figure's address sits right after its figure table.
                        _pdft_.AddCell(tDomicilio)
                    End If

                    ' Transport parts are listed only for a non-empty collection.
                    If figura.PartesTransporte IsNot Nothing AndAlso figura.PartesTransporte.Count > 0 Then
                        ' Part numbering restarts for each figure.
                        Dim cPartes As Integer = 0

                        For Each parte As CartaPorte20.CartaPorteTiposFiguraPartesTransporte In figura.PartesTransporte
                            cPartes += 1

                            Dim tPartes As PdfPTable = NewPdfTable(572, {100, 186, 100, 186}, 7, 0, False)
                            With tPartes
                                Dim c1% = 0

                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "PARTE TRANSPORTE " & cPartes, "TRANSPORTATION PART " & cPartes), ALIGN_CENTER, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                                ' The part is resolved via GetParteTransporte. A miss leaves the
                                ' separator after the code.
                                Dim parten As DBCatalogos.c_ParteTransporte = DBCatalogos.GetParteTransporte(parte.ParteTransporte)
                                Dim part As String = If(parten IsNot Nothing, parten.Descripcion, "")

                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Parte Transporte", "Transportation Part"), ALIGN_LEFT, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                .AddCell(TextCell(parte.ParteTransporte & " - " & part, ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                c1 += 2

                                ' One pair per part gives c1 = 2, so each part table ends with
                                ' three blanks.
                                For i% = 0 To c1 Mod .NumberOfColumns
                                    .AddCell(TextCell(Space(1), ALIGN_LEFT, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2))
                                Next
                            End With
                            ' One table per part, in list order, closing the figure's group.
                            _pdft_.AddCell(tPartes)
                        Next
                    End If
                Next
            End If
        End With

        ' The outer table is returned as built and is not added to any document here.
        Return _pdft_
    End Function
#End Region


End Class
