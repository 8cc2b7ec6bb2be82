Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class PDF40

    ''' <summary>
    ''' Builds the whole Carta Porte 2.0 complement as one outer table. It holds a stack of
    ''' four-column sub-tables, one per section or per list item. c.Complemento.CartaPorte20 must be
    ''' set, because the header reads it without a check. Every other section is optional and is
    ''' skipped when its object is Nothing or its list is empty. Only the general header is always
    ''' emitted.
    ''' </summary>
    Private Function GetPdfcartaPorte20(ByVal c As CFDI4_0.Comprobante40) As PdfPTable
        ' The value is ALLBORDERS when the layout asks for borders, and 0 otherwise. The same
        ' value goes to title cells and field cells, so this one setting controls the borders of
        ' the whole complement.
        Dim border As Integer = If(PDFLayout.ComplementosEtiquetas.Bordes, ALLBORDERS, NOBORDERS)
        ' Each section is added to this table as a nested-table cell. The order of the .AddCell
        ' calls on _tableBase is therefore the order in the PDF: header, then locations with their
        ' addresses, goods and the transport modes, and finally the transport parties.
        Dim _tableBase As PdfPTable = NewPdfTable(572, Nothing, 0, 0, False)
        ' Inside this With, a leading dot means _tableBase, except inside each nested With, where
        ' it means that block's sub-table until the matching End With. So each .AddCell that
        ' follows an End With puts the finished sub-table into _tableBase. Moving a line across an
        ' End With changes which table receives its cells.
        With _tableBase
            ' Encabezado general
            Dim _table As PdfPTable = NewPdfTable(572, New Single() {100, 186, 100, 186}, 7, 0, False)
            ' The header has one fixed pair, TranspInternac, and three optional ones, so its count
            ' is 2, 4, 6 or 8. Through the padding below these give 3, 1, 3 or 1 blank cells. For
            ' example, a distance and an entry/exit value with no route make 6 cells, so three
            ' blanks follow.
            With _table
                ' Only label and value cells are counted. The title cell is never added to
                ' _cellCount. Each field adds exactly 2, so the count is always even and the
                ' padding below depends on that.
                Dim _cellCount As Integer = 0

                ' The title text is the same in both languages. IIf evaluates both branches before
                ' it chooses one. That is harmless with literals, but an argument with side
                ' effects or a null dereference would run whatever Lang is. Any Lang other than
                ' LangSel.SPA gets the English text. Titles pass .NumberOfColumns as the last
                ' argument, where field cells pass 1.
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "CARTA PORTE 2.0", "CARTA PORTE 2.0"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                ' Label cells pass 1 in the fourth argument together with
                ' ComplementosEtiquetas.ColorNegrita. Value cells pass 0 there together with
                ' ColorNormal. Both pass 0 as the second argument and 1 as the last. IIf returns
                ' Object, so the chosen string reaches TextCell through an implicit conversion.
                ' Every label/value pair in this method uses these two argument shapes.
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Transporte Internacional", "International transport"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                ' TranspInternac is printed with no emptiness check and always counts as a pair.
                ' This is the first dereference of c.Complemento.CartaPorte20, so a missing
                ' complement throws here.
                .AddCell(TextCell(c.Complemento.CartaPorte20.TranspInternac, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                ' The counter goes up only after both cells of the pair are in, never between
                ' them. A new field in this table needs its own += 2 in the same branch as its
                ' cells. Otherwise relleno is computed from a count that no longer matches the
                ' cells actually added.
                _cellCount += 2
                ' This is the XML "Specified" flag. The distance is shown only when the flag says
                ' the attribute was present. A zero distance with the flag set still prints.
                If c.Complemento.CartaPorte20.TotalDistRecSpecified Then
                    ' The label sits inside the If with its value, so a missing distance leaves no
                    ' orphan label and no odd cell, and the count stays even.
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Total Distancia Recorrida", "Total distance traveled"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    ' TotalDistRec goes to TextCell as it is, without CStr, while the per-location
                    ' distance further down is wrapped in CStr. The two conversions decide how
                    ' header and location distances look next to each other.
                    .AddCell(TextCell(c.Complemento.CartaPorte20.TotalDistRec, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        _cellCount += 2
                End If
                ' When CStr2 returns an empty string, both cells are skipped and _cellCount stays
                ' unchanged. Every optional text field below follows this rule.
                If CStr2(c.Complemento.CartaPorte20.EntradaSalidaMerc, "") <> "" Then
                    ' Entry/exit of goods prints the raw stored value. Unlike the route field just
                    ' below, it gets no catalog description.
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Entrada-Salida de Mercancías", "Entry-Exit of Goods"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(c.Complemento.CartaPorte20.EntradaSalidaMerc, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        _cellCount += 2
                End If
                ' The value is tested through CStr2 before the catalog is queried, so an empty
                ' route never triggers a lookup.
                If CStr2(c.Complemento.CartaPorte20.ViaEntradaSalida, "") <> "" Then
                    ' The catalog lookup may return Nothing for an unknown key. The code is still
                    ' printed, followed by " - " and an empty description, so an unmatched key X
                    ' shows as "X - ".
                    Dim ViaEntradaSalida As DBCatalogos.c_CveTransporte = DBCatalogos.GetClaveTransporte(c.Complemento.CartaPorte20.ViaEntradaSalida)
                    ' dt falls back to "" instead of Nothing, so the concatenation two lines down
                    ' has a defined string on its right side.
                    Dim dt As String = If(ViaEntradaSalida IsNot Nothing, ViaEntradaSalida.Descripcion_del_tipo_de_transporte, "")
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Vía de Ingreso o Salida", "Route of Entry or Exit"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    ' In VB, + binds tighter than &, so the code and " - " are joined first and dt
                    ' is appended after. With string operands the text matches using & throughout:
                    ' code "X" with description "D" gives "X - D".
                    .AddCell(TextCell(c.Complemento.CartaPorte20.ViaEntradaSalida + " - " & dt, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        _cellCount += 2
                End If

                ' The loop runs relleno + 1 times, not relleno times. Every field adds 2 and there
                ' are 4 columns, so relleno is always 0 or 2, giving 1 or 3 blank cells. For
                ' example, 3 pairs make 6 cells, 6 Mod 4 = 2, and 3 blanks are added. 2 pairs make
                ' 4 cells, 4 Mod 4 = 0, and 1 blank is added. Every section repeats this pattern,
                ' so changing the bounds or the per-field increment changes the blank cells
                ' everywhere.
                Dim relleno As Integer = _cellCount Mod .NumberOfColumns
                ' VB For loops include their upper bound, which is where the extra pass comes
                ' from. After the loop the header holds count + relleno + 1 field cells, for
                ' example 6 + 3 = 9 or 4 + 1 = 5, one more than a multiple of four in both cases.
                For i As Integer = 0 To relleno
                    ' The filler is a single-space string styled like a normal field cell. Its
                    ' background and border match the data cells around it.
                    .AddCell(TextCell(Space(1), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                Next
            End With

            ' The header table goes in before any location, so it always comes first in the
            ' complement.
            .AddCell(_table)


            ' The counter is declared outside the loop, so location titles are numbered 1, 2, 3...
            ' across the whole list and do not restart.
            Dim _cellCountUbicaciones As Integer = 0

            ' A Nothing or empty Ubicaciones list skips every location and every location address.
            If c.Complemento.CartaPorte20.Ubicaciones IsNot Nothing AndAlso c.Complemento.CartaPorte20.Ubicaciones.Count > 0 Then
                ' Locations render in the collection's enumeration order. Each one produces its
                ' UBICACION table, and its DOMICILIO table when present, before the next location
                ' starts.
                For Each c_ubicaciones As CartaPorte20.CartaPorteUbicacion In c.Complemento.CartaPorte20.Ubicaciones
                    ' The counter goes up before the title is built, so the first location is
                    ' titled with 1, not 0.
                    _cellCountUbicaciones += 1
                    ' The column widths 100 + 186 + 100 + 186 add up to 572, the width passed as
                    ' the first argument. Each row holds two label/value pairs, with labels 100
                    ' wide and values 186 wide. Every sub-table below repeats this layout.
                    Dim _table2 As PdfPTable = NewPdfTable(572, New Single() {100, 186, 100, 186}, 7, 0, False)
                    ' A location table holds between 2 and 24 field cells: FechaHoraSalidaLlegada
                    ' is the one fixed pair and eleven others are optional. For example,
                    ' TipoUbicacion, IDUbicacion, the RFC, the date and a distance make 10 cells,
                    ' 10 Mod 4 = 2, and three blanks are added.
                    With _table2
                        ' A fresh counter is used for each location table, so padding is worked
                        ' out per table and not carried over from the header.
                        Dim _cellCount As Integer = 0
                        ' & turns the integer counter into text, so the Spanish title of the third
                        ' location reads "UBICACION 3".
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "UBICACION " & _cellCountUbicaciones, "LOCATION" & _cellCountUbicaciones), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                        ' TipoUbicacion prints as stored, with no catalog lookup and no
                        ' translation between languages.
                        If CStr2(c_ubicaciones.TipoUbicacion, "") <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo de Ubicación", "Location type"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(c_ubicaciones.TipoUbicacion, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCount += 2
                        End If
                        ' IDUbicacion prints as stored. Nothing here ties it to the IDOrigen and
                        ' IDDestino values printed later under each good's transported quantities.
                        If CStr2(c_ubicaciones.IDUbicacion, "") <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "ID Ubicación", "Location ID"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(c_ubicaciones.IDUbicacion, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCount += 2
                        End If
                        ' The RFC and the name of the sender or recipient are tested separately,
                        ' so either can appear without the other.
                        If CStr2(c_ubicaciones.RFCRemitenteDestinatario, "") <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "RFC Remitente o Destinatario", "RFC Sender or Recipient"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(c_ubicaciones.RFCRemitenteDestinatario, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCount += 2
                        End If
                        If CStr2(c_ubicaciones.NombreRemitenteDestinatario, "") <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Nombre Remitente o Destinatario", "Sender or Recipient Name"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(c_ubicaciones.NombreRemitenteDestinatario, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCount += 2
                        End If
                        ' The label text is the same in both languages, so Lang has no visible
                        ' effect on this row.
                        If CStr2(c_ubicaciones.NumRegIdTrib, "") <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Num. Reg. Id Trib.", "Num. Reg. Id Trib."), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(c_ubicaciones.NumRegIdTrib, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCount += 2
                        End If
                        ' The residence code is tested first. The country catalog is queried only
                        ' for a non-empty code, so empty residences cost no lookup.
                        If CStr2(c_ubicaciones.ResidenciaFiscal, "") <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Residencia Fiscal", "Tax Residence"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' An unknown country prints only the bare code, with no trailing " -
                            ' ". That differs from the station and station-type lookups, which
                            ' always add the dash.
                            Dim _paisRes As DBCatalogos.c_Pais = DBCatalogos.GetPais(c_ubicaciones.ResidenciaFiscal)
                            ' A found country prints "code - Descripcion". The Else branch prints
                            ' the bare code. Each branch adds exactly one value cell, which keeps
                            ' the pair intact.
                            If _paisRes IsNot Nothing Then
                                .AddCell(TextCell(c_ubicaciones.ResidenciaFiscal & " - " & _paisRes.Descripcion, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Else
                                .AddCell(TextCell(c_ubicaciones.ResidenciaFiscal, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                            ' The count goes up once, after the If/Else, because exactly one value
                            ' cell was added whichever branch ran.
                            _cellCount += 2
                        End If
                        ' The station catalog is queried only for a non-empty station number.
                        If CStr2(c_ubicaciones.NumEstacion, "") <> "" Then
                            ' If the station is missing from the catalog, the cell reads "code - "
                            ' with an empty description.
                            Dim _tmpC As DBCatalogos.c_Estaciones = DBCatalogos.GetEstacion(c_ubicaciones.NumEstacion)
                            ' Falling back to "" keeps the cell text defined when the station
                            ' number is not in the catalog.
                            Dim descripcion As String = If(_tmpC IsNot Nothing, _tmpC.Descripcion, "")
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Num. Estación", "Station No."), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(c_ubicaciones.NumEstacion & " - " & descripcion, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCount += 2
                        End If
                        ' The station name prints as given, whether or not NumEstacion resolved in
                        ' the catalog. A station number and a name that disagree are both shown.
                        If CStr2(c_ubicaciones.NombreEstacion, "") <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Nombre Estación", "Station Name"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(c_ubicaciones.NombreEstacion, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCount += 2
                        End If
                        ' Navigation traffic prints as stored, with no catalog lookup.
                        If CStr2(c_ubicaciones.NavegacionTrafico, "") <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Navegación Tráfico", "Navigation Traffic"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(c_ubicaciones.NavegacionTrafico, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCount += 2
                        End If


                        ' FechaHoraSalidaLlegada is always printed, with no emptiness check, and
                        ' always counts as a pair.
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Fecha Hora Salida Llegada", "Date Time Departure Arrival"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        ' The date value goes to TextCell as it is, with no CStr or format string,
                        ' so its text is whatever TextCell's parameter conversion produces.
                        .AddCell(TextCell(c_ubicaciones.FechaHoraSalidaLlegada, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        _cellCount += 2


                        ' Pairs appear in code order, so the station type comes after the date
                        ' even though the other station fields sit above it. Moving this block
                        ' changes only its position, not the count or the padding.
                        If CStr2(c_ubicaciones.TipoEstacion, "") <> "" Then
                            ' The catalog key is the raw TipoEstacion code. The record supplies
                            ' Descripcion_del_tipo_de_estacion.
                            Dim _tmpTEstacion As DBCatalogos.c_TipoEstacion = DBCatalogos.GetTipoEstacion(c_ubicaciones.TipoEstacion)
                            Dim _tmpDesc As String = If(_tmpTEstacion IsNot Nothing, _tmpTEstacion.Descripcion_del_tipo_de_estacion, "")
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo de Estación", "Station Type"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' A matched code "X" with description "D" prints "X - D". An unmatched
                            ' code prints "X - ".
                            .AddCell(TextCell(c_ubicaciones.TipoEstacion & " - " & _tmpDesc, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCount += 2
                        End If
                        ' This is the XML "Specified" flag. A distance of 0 with the flag set
                        ' still gets a row.
                        If c_ubicaciones.DistanciaRecorridaSpecified Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Distancia Recorrida", "Distance traveled"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' CStr formats with the current culture, so the decimal separator here
                            ' follows the machine settings.
                            .AddCell(TextCell(CStr(c_ubicaciones.DistanciaRecorrida), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCount += 2

                        End If
                        ' With only the date present the count is 2, 2 Mod 4 = 2, and three blanks
                        ' fill out the table. With the date and one optional field it is 4, 4 Mod
                        ' 4 = 0, and one blank follows.
                        Dim _relleno As Integer = _cellCount Mod .NumberOfColumns
                        For i As Integer = 0 To _relleno
                            .AddCell(TextCell(Space(1), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Next

                    End With
                    ' At this level the dot means _tableBase again. The finished location table
                    ' goes in before its address, so the address follows the location it belongs
                    ' to.
                    .AddCell(_table2)

                    ' The address is optional per location. Its title carries no number, so it
                    ' belongs to the UBICACION table just above it only by position.
                    If c_ubicaciones.Domicilio IsNot Nothing Then
                        ' A fresh address table is built for each location that has one. It uses
                        ' the same 572-wide, four-column layout as the location table.
                        Dim _table3 As PdfPTable = NewPdfTable(572, New Single() {100, 186, 100, 186}, 7, 0, False)
                        ' An address table holds 6 to 20 field cells: three fixed pairs (Estado,
                        ' País, CP) and seven optional ones. Street, exterior number and colonia
                        ' plus the fixed three make 12 cells, 12 Mod 4 = 0, and one blank is
                        ' added.
                        With _table3
                            Dim _cellCount As Integer = 0
                            ' The title is the same for every address and carries no counter.
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "DOMICILIO", "ADDRESS"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                            ' The street prints as stored, with no lookup.
                            If CStr2(c_ubicaciones.Domicilio.Calle, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Calle", "Street"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(c_ubicaciones.Domicilio.Calle, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                _cellCount += 2
                            End If
                            ' The label reads "No. Exterior" in both languages.
                            If CStr2(c_ubicaciones.Domicilio.NumeroExterior, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "No. Exterior", "No. Exterior"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(c_ubicaciones.Domicilio.NumeroExterior, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                _cellCount += 2
                            End If

                            ' The interior number is tested apart from the exterior one, so either
                            ' can print alone.
                            If CStr2(c_ubicaciones.Domicilio.NumeroInterior, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "No. Interior", "Interior No."), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(c_ubicaciones.Domicilio.NumeroInterior, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                _cellCount += 2
                            End If
                            If CStr2(c_ubicaciones.Domicilio.Colonia, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Colonia", "Colony"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                ' The lookup key is the colonia code together with the postal
                                ' code. If no entry is returned for that pair, only the colonia
                                ' code is printed.
                                Dim _tmpC As DBCatalogos.c_Colonia = DBCatalogos.GetColonia(c_ubicaciones.Domicilio.Colonia, c_ubicaciones.Domicilio.CodigoPostal)
                                ' With a match the cell reads "colonia - settlement name", using
                                ' Nombre_del_asentamiento from the record.
                                If _tmpC IsNot Nothing Then
                                    .AddCell(TextCell(c_ubicaciones.Domicilio.Colonia & " - " & _tmpC.Nombre_del_asentamiento, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                Else
                                    .AddCell(TextCell(c_ubicaciones.Domicilio.Colonia, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                End If
                                _cellCount += 2
                            End If
                            If CStr2(c_ubicaciones.Domicilio.Localidad, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Localidad", "Location"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                ' The locality is looked up together with Estado. If no entry
                                ' comes back, only the locality code is printed.
                                Dim _tmpC As DBCatalogos.c_Localidad = DBCatalogos.GetLocalidad(c_ubicaciones.Domicilio.Localidad, c_ubicaciones.Domicilio.Estado)
                                If _tmpC IsNot Nothing Then
                                    ' With a match the cell reads "code - Descripcion".
                                    .AddCell(TextCell(c_ubicaciones.Domicilio.Localidad & " - " & _tmpC.Descripcion, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                Else
                                    .AddCell(TextCell(c_ubicaciones.Domicilio.Localidad, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                End If
                                _cellCount += 2
                            End If
                            ' The reference is free text and prints as stored.
                            If CStr2(c_ubicaciones.Domicilio.Referencia, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Referencia", "Reference"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(c_ubicaciones.Domicilio.Referencia, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                _cellCount += 2
                            End If
                            If CStr2(c_ubicaciones.Domicilio.Municipio, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Municipio", "City"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                ' This tests the description text, not just the object. A found
                                ' entry with an empty Descripcion still prints the bare
                                ' municipality code.
                                Dim _tmpC As DBCatalogos.c_Municipio = DBCatalogos.GetMunicipio(c_ubicaciones.Domicilio.Municipio, c_ubicaciones.Domicilio.Estado)
                                ' _tmpDesc is "" when the lookup returns Nothing. A missing entry
                                ' and an empty description therefore both take the Else branch.
                                Dim _tmpDesc As String = If(_tmpC IsNot Nothing, _tmpC.Descripcion, "")
                                If _tmpDesc <> "" Then
                                    .AddCell(TextCell(c_ubicaciones.Domicilio.Municipio & " - " & _tmpDesc, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                Else
                                    .AddCell(TextCell(c_ubicaciones.Domicilio.Municipio, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                End If
                                _cellCount += 2
                            End If
                            ' Estado, País and CP are printed for every address, even when empty,
                            ' and always add 6 cells. Only the fields above them are optional.
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Estado", "State"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' The state row has no guard, so the code is looked up whatever it
                            ' contains. A Nothing result prints the bare code.
                            Dim est As DBCatalogos.c_Estado = DBCatalogos.GetEstado(c_ubicaciones.Domicilio.Estado)
                            If est IsNot Nothing Then
                                ' As in the route field, + is evaluated before & here. " - " and
                                ' the state name are joined first and then appended to the code,
                                ' giving "code - name".
                                .AddCell(TextCell(c_ubicaciones.Domicilio.Estado & " - " + est.Nombre_del_estado, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Else
                                .AddCell(TextCell(c_ubicaciones.Domicilio.Estado, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                            ' State, country and postal code each add 2 whatever they contain.
                            ' That is why an address never counts fewer than 6 cells.
                            _cellCount += 2
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "País", "Country"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' The country goes through the same GetPais used for ResidenciaFiscal.
                            ' An unmatched country prints the bare code with no dash.
                            Dim est2 As DBCatalogos.c_Pais = DBCatalogos.GetPais(c_ubicaciones.Domicilio.Pais)
                            If est2 IsNot Nothing Then
                                .AddCell(TextCell(c_ubicaciones.Domicilio.Pais & " - " + est2.Descripcion, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Else
                                .AddCell(TextCell(c_ubicaciones.Domicilio.Pais, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                            _cellCount += 2
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "CP", "ZIP Code"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' The postal code prints as stored, with no lookup, although it is the
                            ' second key of the colonia lookup above.
                            .AddCell(TextCell(c_ubicaciones.Domicilio.CodigoPostal, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCount += 2

                            ' With only the fixed rows the count is 6, 6 Mod 4 = 2, and three
                            ' blanks follow. One optional field more makes 8, 8 Mod 4 = 0, and one
                            ' blank.
                            Dim _relleno As Integer = _cellCount Mod .NumberOfColumns
                            For i As Integer = 0 To _relleno
                                .AddCell(TextCell(Space(1), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Next

                        End With
                        ' This .AddCell belongs to _tableBase. The address lands right after its
                        ' location table and before the next location's table.
                        .AddCell(_table3)

                    End If
                Next
            End If

            '----------------- MERCANCIAS ----------------------
            If c.Complemento.CartaPorte20.Mercancias IsNot Nothing Then
                ' Goods are numbered across the whole Mercancia list, starting at 1.
                Dim _cellCountMercancias As Integer = 0
                ' The goods summary is built only inside the Mercancias check. The per-good tables
                ' and the transport-mode sections below are inside the same check.
                Dim _table4 As PdfPTable = NewPdfTable(572, New Single() {100, 186, 100, 186}, 7, 0, False)
                ' The summary holds 0 to 10 field cells: four numeric totals hidden by -1 and one
                ' optional weight unit. With every total at -1 and no unit, the count is 0, 0 Mod
                ' 4 = 0, and a single blank sits under the title.
                With _table4
                    Dim _cellCount As Integer = 0
                    ' The summary title has no counter. The numbered goods come after it.
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "MERCANCÍAS", "GOODS"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                    ' A value of -1 marks the total as absent and hides the row. Zero is still
                    ' printed.
                    If c.Complemento.CartaPorte20.Mercancias.PesoBrutoTotal <> -1 Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Peso Bruto Total", "Total Gross Weight"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        ' The total goes to TextCell as a number, not through CStr, so its printed
                        ' form depends on how that value is converted.
                        .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.PesoBrutoTotal, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        _cellCount += 2
                    End If

                    ' UnidadPeso is resolved against the ClaveUnidad catalog. DetalleMercancia
                    ' uses the separate ClaveUnidadPeso catalog instead.
                    If CStr2(c.Complemento.CartaPorte20.Mercancias.UnidadPeso, "") <> "" Then
                        ' The weight unit is looked up in the ClaveUnidad catalog. The returned
                        ' record supplies Nombre.
                        Dim _tmpClaveUnidad As DBCatalogos.c_ClaveUnidad = DBCatalogos.GetClaveUnidad(c.Complemento.CartaPorte20.Mercancias.UnidadPeso)
                        Dim _tmpDescUnidad As String = If(_tmpClaveUnidad IsNot Nothing, _tmpClaveUnidad.Nombre, "")
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Unidad Peso", "Unit Weight"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        ' A matched unit prints "code - Nombre". An unmatched code "X" prints "X -
                        ' ".
                        .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.UnidadPeso & " - " & _tmpDescUnidad, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        _cellCount += 2
                    End If
                    ' The net total uses the same -1 test as the gross total. The two are checked
                    ' independently, so either can show without the other.
                    If c.Complemento.CartaPorte20.Mercancias.PesoNetoTotal <> -1 Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Peso Neto Total", "Total Net Weight"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.PesoNetoTotal, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        _cellCount += 2
                    End If
                    ' A goods count of 0 still prints. Only -1 hides the row.
                    If c.Complemento.CartaPorte20.Mercancias.NumTotalMercancias <> -1 Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Num. Total Mercancías", "Num. Total Merchandise"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.NumTotalMercancias, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        _cellCount += 2
                    End If
                    ' The appraisal charge follows the same -1 rule, so 0 is shown as a value.
                    If c.Complemento.CartaPorte20.Mercancias.CargoPorTasacion <> -1 Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Cargo Por Tasación", "Appraisal Fee"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.CargoPorTasacion, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        _cellCount += 2
                    End If

                    ' Gross weight, unit and total count make 6 cells, 6 Mod 4 = 2, and three
                    ' blanks. All five rows make 10, also 2 after Mod, and again three blanks.
                    Dim _relleno As Integer = _cellCount Mod .NumberOfColumns
                    For i As Integer = 0 To _relleno
                        .AddCell(TextCell(Space(1), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    Next
                End With
                ' The summary is appended before the goods loop starts, which puts it above good
                ' 1.
                .AddCell(_table4)

                'Ahora las mercancías
                If c.Complemento.CartaPorte20.Mercancias.Mercancia IsNot Nothing AndAlso c.Complemento.CartaPorte20.Mercancias.Mercancia.Count > 0 Then
                    ' Each good gets its own table. Its pedimentos, identification guides,
                    ' transported quantities and detail come right after it, so those blocks show
                    ' up under the good they belong to.
                    For Each _mercancia As CartaPorte20.CartaPorteMercanciasMercancia In c.Complemento.CartaPorte20.Mercancias.Mercancia
                        ' The counter was declared before the summary table and goes up here, so
                        ' the first good is titled 1 and numbering runs across the whole list.
                        _cellCountMercancias += 1
                        ' Each good gets a fresh table, so one good's padding never depends on
                        ' another good's fields.
                        Dim _table5 As PdfPTable = NewPdfTable(572, New Single() {100, 186, 100, 186}, 7, 0, False)
                        ' A good's table holds 2 to 32 field cells: PesoEnKg is the one fixed pair
                        ' among sixteen. The last pair that can be added is the foreign-trade
                        ' UUID, after which the usual padding runs.
                        With _table5
                            Dim _cellCount As Integer = 0
                            ' The Spanish title joins "MERCANCÍA " and the counter, so the second
                            ' good reads "MERCANCÍA 2".
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "MERCANCÍA " & _cellCountMercancias, "GOODS" & _cellCountMercancias), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                            ' The transported-goods key is looked up in the ClaveProdServCP
                            ' catalog, and only when non-empty.
                            If CStr2(_mercancia.BienesTransp, "") <> "" Then
                                Dim _cveprodserv As DBCatalogos.c_ClaveProdServCP = DBCatalogos.GetClaveProdServCP(_mercancia.BienesTransp)
                                Dim _cveProdServDesc As String = If(_cveprodserv IsNot Nothing, _cveprodserv.Descripcion, "")
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Bienes Transp.", "Goods Transp."), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                ' A matched key prints "key - Descripcion". An unmatched one
                                ' prints "key - ".
                                .AddCell(TextCell(_mercancia.BienesTransp & " - " & _cveProdServDesc, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                _cellCount += 2
                            End If

                            If CStr2(_mercancia.ClaveSTCC, "") <> "" Then
                                Dim _cveprodserv As String = _mercancia.ClaveSTCC
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Clave STCC", "Key STCC"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(_mercancia.ClaveSTCC & " - " & _cveprodserv, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                _cellCount += 2
                            End If

                            ' The good's own description prints as stored, apart from the catalog
                            ' text shown with BienesTransp, so both texts can appear in one table.
                            If CStr2(_mercancia.Descripcion, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Descripción", "Description"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(_mercancia.Descripcion, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                _cellCount += 2
                            End If
                            ' The row is hidden when the quantity equals -1, the same sentinel the
                            ' numeric fields use.
                            If CStr2(_mercancia.Cantidad, "") <> -1 Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Cantidad", "Quantity"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(_mercancia.Cantidad, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                _cellCount += 2
                            End If

                            ' The unit key uses the same ClaveUnidad catalog as the summary's
                            ' UnidadPeso. An unmatched key prints "key - ".
                            If CStr2(_mercancia.ClaveUnidad, "") <> "" Then
                                Dim _claveunidad As DBCatalogos.c_ClaveUnidad = DBCatalogos.GetClaveUnidad(_mercancia.ClaveUnidad)
                                Dim _desc As String = If(_claveunidad IsNot Nothing, _claveunidad.Nombre, "")
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Clave Unidad", "Key Unit"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(_mercancia.ClaveUnidad & " - " & _desc, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                _cellCount += 2
                            End If
                            ' Unidad is free text shown as stored, next to the catalog-resolved
                            ' ClaveUnidad above.
                            If CStr2(_mercancia.Unidad, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Unidad", "Unit"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(_mercancia.Unidad, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                _cellCount += 2
                            End If
                            ' Dimensions print as one stored string. Nothing splits or checks the
                            ' value.
                            If CStr2(_mercancia.Dimensiones, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Dimensiones", "Dimensions"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(_mercancia.Dimensiones, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                _cellCount += 2
                            End If
                            ' MaterialPeligroso and CveMaterialPeligroso are tested separately, so
                            ' the flag can appear without a hazardous-material key and the other
                            ' way round.
                            If CStr2(_mercancia.MaterialPeligroso, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Material Peligroso", "Dangerous material"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(_mercancia.MaterialPeligroso, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                _cellCount += 2
                            End If
                            If CStr2(_mercancia.CveMaterialPeligroso, "") <> "" Then
                                ' The hazardous-material key is resolved in its own catalog. The
                                ' shown text comes from Descripcion.
                                Dim _tmpClaveMP As DBCatalogos.c_MaterialPeligroso = DBCatalogos.GetMaterialPeligroso(_mercancia.CveMaterialPeligroso)
                                Dim _tmpMatPeligDesc As String = If(_tmpClaveMP IsNot Nothing, _tmpClaveMP.Descripcion, "")
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Cve Material Peligroso", "Key Dangerous material"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(_mercancia.CveMaterialPeligroso & " - " & _tmpMatPeligDesc, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                _cellCount += 2
                            End If
                            If CStr2(_mercancia.Embalaje, "") <> "" Then
                                ' Packaging is resolved in the TipoEmbalaje catalog. An unmatched
                                ' key prints "key - ".
                                Dim _tmpClaveEmbalaje As DBCatalogos.c_TipoEmbalaje = DBCatalogos.GetTipoEmbalaje(_mercancia.Embalaje)
                                Dim _tmpDescEmbalaje As String = If(_tmpClaveEmbalaje IsNot Nothing, _tmpClaveEmbalaje.Descripcion, "")
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Embalaje", "Packaging"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(_mercancia.Embalaje & " - " & _tmpDescEmbalaje, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                _cellCount += 2
                            End If

                            ' The packaging description prints as stored, separate from the
                            ' catalog text shown with Embalaje.
                            If CStr2(_mercancia.DescripEmbalaje, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Descripción Embalaje", "Description Packaging"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(_mercancia.DescripEmbalaje, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                _cellCount += 2
                            End If
                            ' PesoEnKg has no condition. Every good shows a weight row.
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Peso En Kg", "Weight In Kg"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' PesoEnKg has no -1 test and no CStr. Whatever value it holds,
                            ' including 0, goes to TextCell unchanged.
                            .AddCell(TextCell(_mercancia.PesoEnKg, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCount += 2
                            ' The row is hidden only when the value equals -1.
                            If CStr2(_mercancia.ValorMercancia, "") <> -1 Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Valor Mercancía", "Merchandise Value"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                ' The value row shows for 0 and hides only for -1. The currency
                                ' row below is tested on its own, so a currency can appear without
                                ' a value.
                                .AddCell(TextCell(_mercancia.ValorMercancia, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                _cellCount += 2
                            End If

                            If CStr2(_mercancia.Moneda, "") <> "" Then
                                ' The currency key is resolved in the Moneda catalog, and its
                                ' Descripcion follows the code.
                                Dim _moneda As DBCatalogos.c_Moneda = DBCatalogos.GetMoneda(_mercancia.Moneda)
                                Dim _desc As String = If(_moneda IsNot Nothing, _moneda.Descripcion, "")
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Moneda", "Currency"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(_mercancia.Moneda & " - " & _desc, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                _cellCount += 2
                            End If
                            If CStr2(_mercancia.FraccionArancelaria, "") <> "" Then
                                ' The tariff fraction is resolved in the FraccionArancelaria
                                ' catalog. An unmatched fraction prints "code - ".
                                Dim _fraccionar As DBCatalogos.c_FraccionArancelaria = DBCatalogos.GetFraccionArancelaria(_mercancia.FraccionArancelaria)
                                Dim _des As String = If(_fraccionar IsNot Nothing, _fraccionar.Descripcion, "")
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Fracción Arancelaria", "Tariff Fraction"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(_mercancia.FraccionArancelaria & " - " & _des, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                _cellCount += 2
                            End If
                            ' The UUID prints as stored, with no lookup or format check.
                            If CStr2(_mercancia.UUIDComercioExt, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "UUID Comercio Exterior", "UUID Foreign Trade"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(_mercancia.UUIDComercioExt, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                _cellCount += 2

                            End If
                            ' Description, quantity, unit key, weight, value and currency make 12
                            ' cells, 12 Mod 4 = 0, and one blank. Adding BienesTransp makes 14, 14
                            ' Mod 4 = 2, and three blanks.
                            Dim _relleno As Integer = _cellCount Mod .NumberOfColumns
                            For i As Integer = 0 To _relleno
                                .AddCell(TextCell(Space(1), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Next
                        End With
                        ' The good's main table goes in before its pedimentos, guides, quantities
                        ' and detail, so those blocks read as belonging to the good above them.
                        .AddCell(_table5)
                        'Pedimentos
                        If _mercancia.Pedimentos IsNot Nothing AndAlso _mercancia.Pedimentos.Count > 0 Then
                            ' Pedimento numbering restarts at 1 for each good.
                            Dim _cuentaPedi As Integer = 0
                            ' All pedimentos of one good share a single table with no title row.
                            ' Each pedimento takes one pair labelled with its number. For example,
                            ' 3 pedimentos make 6 cells, 6 Mod 4 = 2, and 3 blanks are added.
                            Dim _tablePedimentos As PdfPTable = NewPdfTable(572,
                                                                            New Single() {100, 186, 100, 186}, 7, 0, False)
                            ' This counts cells, while _cuentaPedi counts pedimentos. Three
                            ' pedimentos end with _cuentaPedi = 3 and _cellCountPedi = 6.
                            Dim _cellCountPedi As Integer = 0
                            ' The table has no title row. Every cell in it is a pedimento label, a
                            ' pedimento value or a filler.
                            With _tablePedimentos
                                ' Pedimentos keep their collection order, which also fixes the
                                ' numbers in their labels.
                                For Each _pediments As CartaPorte20.CartaPorteMercanciasMercanciaPedimentos In _mercancia.Pedimentos
                                    _cuentaPedi += 1
                                    ' The number sits in the label cell, not in a title, so the
                                    ' cells read "Pedimento 1", "Pedimento 2" and so on.
                                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Pedimento " & _cuentaPedi.ToString, "Pediment " & _cuentaPedi.ToString), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    ' The pedimento number prints as stored, with no emptiness
                                    ' check.
                                    .AddCell(TextCell(_pediments.Pedimento, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    _cellCountPedi += 2
                                Next

                                ' One pedimento gives 2 cells and three blanks. Two pedimentos
                                ' fill a four-column row exactly, 4 Mod 4 = 0, and one blank
                                ' follows.
                                Dim _relleno As Integer = _cellCountPedi Mod .NumberOfColumns
                                For i As Integer = 0 To _relleno
                                    .AddCell(TextCell(Space(1), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                Next
                            End With
                            ' The pedimento table is appended once, after every pedimento of this
                            ' good is in it.
                            .AddCell(_tablePedimentos)
                        End If
                        'GuiasIdentificacion
                        If _mercancia.GuiasIdentificacion IsNot Nothing AndAlso _mercancia.GuiasIdentificacion.Count > 0 Then
                            ' Guide numbering restarts for each good. Unlike pedimentos, each
                            ' guide gets its own titled table.
                            Dim _cuentaGuias As Integer = 0
                            ' Guides are visited in collection order. Each pass builds and appends
                            ' a whole table before the next guide starts.
                            For Each _gui As CartaPorte20.CartaPorteMercanciasMercanciaGuiasIdentificacion In _mercancia.GuiasIdentificacion
                                ' The counter lives inside the good but outside the guide loop, so
                                ' a second good's guides start again at 1.
                                _cuentaGuias += 1
                                Dim _tableGuias As PdfPTable = NewPdfTable(572,
                                                                                New Single() {100, 186, 100, 186}, 7, 0, False)
                                ' All three guide fields are printed unconditionally. The count is
                                ' always 6, which gives 6 Mod 4 = 2 and 3 blank cells.
                                Dim _cellCountEtiq As Integer = 0
                                With _tableGuias
                                    ' Guide titles read "GUIA IDENTIFICACION 1", "GUIA
                                    ' IDENTIFICACION 2" and so on in Spanish.
                                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "GUIA IDENTIFICACION " & _cuentaGuias.ToString, "IDENTIFICATION GUIDE " & _cuentaGuias.ToString), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Número", "Number"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    ' The guide number prints with no emptiness check.
                                    .AddCell(TextCell(_gui.NumeroGuiaIdentificacion, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    _cellCountEtiq += 2

                                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Descripción", "Description"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    ' The guide description prints even when empty, since this row
                                    ' has no guard.
                                    .AddCell(TextCell(_gui.DescripGuiaIdentificacion, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    _cellCountEtiq += 2

                                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Peso", "Weight"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    ' The guide weight goes to TextCell without CStr or a format.
                                    .AddCell(TextCell(_gui.PesoGuiaIdentificacion, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    _cellCountEtiq += 2

                                    ' _cellCountEtiq is 6 at this point for every guide, so
                                    ' _relleno is 2 and the loop adds three blanks each time.
                                    Dim _relleno As Integer = _cellCountEtiq Mod .NumberOfColumns
                                    For i As Integer = 0 To _relleno
                                        .AddCell(TextCell(Space(1), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    Next
                                End With
                                ' Each guide table goes straight into _tableBase, between the
                                ' good's pedimentos and its transported quantities.
                                .AddCell(_tableGuias)
                            Next
                        End If
                        'cantidadTransporta
                        If _mercancia.CantidadTransporta IsNot Nothing AndAlso _mercancia.CantidadTransporta.Count > 0 Then
                            ' Quantity blocks are numbered per good, and each one gets its own
                            ' table.
                            Dim _cuentaCantFigLoc As Integer = 0
                            ' Quantity blocks are visited in collection order, one table each,
                            ' after all of this good's guides.
                            For Each _FigContLoc As CartaPorte20.CartaPorteMercanciasMercanciaCantidadTransporta In _mercancia.CantidadTransporta
                                _cuentaCantFigLoc += 1
                                ' The table is recreated on each pass, so its counter and padding
                                ' start fresh for every quantity block.
                                Dim _tableTFigContLoc As PdfPTable = NewPdfTable(572,
                                                                                New Single() {100, 186, 100, 186}, 7, 0, False)
                                ' The three fixed pairs give 6 cells and 3 blanks. With
                                ' CvesTransporte present there are 8 cells, 8 Mod 4 = 0, and 1
                                ' blank.
                                Dim _cellCountEtiq As Integer = 0
                                With _tableTFigContLoc
                                    ' Titles read "CANTIDAD TRANSPORTA 1" and upward in Spanish.
                                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "CANTIDAD TRANSPORTA " & _cuentaCantFigLoc, "QUANTITY TRANSPORTS " & _cuentaCantFigLoc), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Cantidad", "Quantity"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    ' The quantity prints with no emptiness or -1 test.
                                    .AddCell(TextCell(_FigContLoc.Cantidad, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    _cellCountEtiq += 2

                                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "ID Origen", "Origin ID"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    ' The origin ID prints as stored. It is not matched against
                                    ' the locations listed earlier.
                                    .AddCell(TextCell(_FigContLoc.IDOrigen, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    _cellCountEtiq += 2

                                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "ID Destino", "Destination ID"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    ' The destination ID also prints raw and unchecked.
                                    .AddCell(TextCell(_FigContLoc.IDDestino, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    _cellCountEtiq += 2

                                    ' CvesTransporte is printed as stored, with no catalog lookup.
                                    If CStr2(_FigContLoc.CvesTransporte, "") <> "" Then
                                        ' The transport-keys pair is the only optional one in this
                                        ' table, and it decides between 6 and 8 counted cells.
                                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Claves Transporte", "Transport Keys"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                        .AddCell(TextCell(_FigContLoc.CvesTransporte, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                        _cellCountEtiq += 2
                                    End If
                                    Dim _relleno As Integer = _cellCountEtiq Mod .NumberOfColumns
                                    For i As Integer = 0 To _relleno
                                        .AddCell(TextCell(Space(1), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    Next
                                End With
                                ' Each quantity table is appended before the next one is built, so
                                ' the blocks keep the collection's order.
                                .AddCell(_tableTFigContLoc)
                            Next
                        End If
                        ' The detail block is optional. When present, unit, gross, net and tare
                        ' weight are always printed, and only NumPiezas can be left out.
                        If _mercancia.DetalleMercancia IsNot Nothing Then
                            ' The detail table is built only when DetalleMercancia exists, and it
                            ' comes after all of this good's quantity blocks.
                            Dim _tableMercancias5 As PdfPTable = NewPdfTable(572, New Single() {100, 186, 100, 186}, 7, 0, False)
                            ' The count is 8 from the four fixed pairs, or 10 with NumPiezas. 8
                            ' Mod 4 = 0 gives one blank, and 10 Mod 4 = 2 gives three.
                            Dim _cellCount5 As Integer = 0
                            With _tableMercancias5
                                ' The detail title has no counter, because DetalleMercancia is a
                                ' single object per good.
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "DETALLE MERCANCÍA", "MERCHANDISE DETAIL"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                                ' This weight unit has no emptiness check. UnidadPesoMerc is
                                ' looked up and printed whatever it contains.
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Unidad Peso", "Unit Weight"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                ' This uses the ClaveUnidadPeso catalog, not ClaveUnidad. An
                                ' unknown key prints "code - ".
                                Dim _tmpClaveUnidadPeso As DBCatalogos.c_ClaveUnidadPeso = DBCatalogos.GetClaveUnidadPeso(_mercancia.DetalleMercancia.UnidadPesoMerc)
                                Dim _tmpDescUnidadPeso As String = If(_tmpClaveUnidadPeso IsNot Nothing, _tmpClaveUnidadPeso.Nombre, "")
                                ' A matched unit prints "code - Nombre". An unmatched one prints
                                ' "code - ".
                                .AddCell(TextCell(_mercancia.DetalleMercancia.UnidadPesoMerc & " - " & _tmpDescUnidadPeso, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                _cellCount5 += 2

                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Peso Bruto", "Gross weight"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                ' Gross, net and tare weights print in that order, with no -1
                                ' test, unlike NumPiezas below.
                                .AddCell(TextCell(_mercancia.DetalleMercancia.PesoBruto, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                _cellCount5 += 2

                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Peso Neto", "Net weight"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(_mercancia.DetalleMercancia.PesoNeto, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                _cellCount5 += 2

                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Peso Tara", "Tare weight"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                ' Tare weight completes the four fixed pairs, which is where the
                                ' minimum count of 8 comes from.
                                .AddCell(TextCell(_mercancia.DetalleMercancia.PesoTara, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                _cellCount5 += 2
                                ' A value of -1 means no piece count was given.
                                If _mercancia.DetalleMercancia.NumPiezas <> -1 Then
                                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Num. Piezas", "Number Parts"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    ' NumPiezas goes to TextCell without formatting when it is
                                    ' shown.
                                    .AddCell(TextCell(_mercancia.DetalleMercancia.NumPiezas, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    _cellCount5 += 2
                                End If
                                Dim _relleno As Integer = _cellCount5 Mod .NumberOfColumns
                                For i As Integer = 0 To _relleno
                                    .AddCell(TextCell(Space(1), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                Next
                            End With
                            ' The detail table is the last block appended for this good. The next
                            ' good's table follows it directly.
                            .AddCell(_tableMercancias5)
                        End If
                    Next
                End If
                'Autotransporte
                If c.Complemento.CartaPorte20.Mercancias.Autotransporte IsNot Nothing Then
                    ' The road-transport table is built only when Autotransporte exists. Its two
                    ' pairs are unconditional.
                    Dim _tableAratomante6 As PdfPTable = NewPdfTable(572, New Single() {100, 186, 100, 186}, 7, 0, False)
                    ' The count is 4 from the permit type and permit number, so 4 Mod 4 = 0 and
                    ' one blank is added.
                    Dim _cellCount6 As Integer = 0
                    With _tableAratomante6
                        ' The road-transport title carries no counter.
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "AUTOTRANSPORTE", "AUTOTRANSPORTATION"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                        ' The label reads "Perm SCT" in both languages.
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Perm SCT", "Perm SCT"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        ' An unknown permit type prints "code - " with an empty description.
                        Dim _tmpTipoPermiso As DBCatalogos.c_TipoPermiso = DBCatalogos.GetTipoPermiso(c.Complemento.CartaPorte20.Mercancias.Autotransporte.PermSCT)
                        Dim _tmpTipoPermisoDesc As String = If(_tmpTipoPermiso IsNot Nothing, _tmpTipoPermiso.Descripcion, "")
                        ' The permit type code is followed by " - " and the catalog description.
                        ' An unmatched code "X" prints "X - ".
                        .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.Autotransporte.PermSCT & " - " & _tmpTipoPermisoDesc, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        _cellCount6 += 2

                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "No. Permiso SCT", "SCT Permit No."), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        ' The permit number prints as stored, with no emptiness check.
                        .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.Autotransporte.NumPermisoSCT, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        _cellCount6 += 2

                        Dim _relleno As Integer = _cellCount6 Mod .NumberOfColumns
                        For i As Integer = 0 To _relleno
                            .AddCell(TextCell(Space(1), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Next
                    End With
                    ' This table goes in before vehicle identification, insurance and trailers,
                    ' which follow in that order.
                    .AddCell(_tableAratomante6)
                    'IdentificacionVehicular
                    If c.Complemento.CartaPorte20.Mercancias.Autotransporte.IdentificacionVehicular IsNot Nothing Then
                        ' Vehicle identification is optional. When it is present all three pairs
                        ' print, so the count is 6 and three blanks follow.
                        Dim _tableIdenti7 As PdfPTable = NewPdfTable(572, New Single() {100, 186, 100, 186}, 7, 0, False)
                        Dim _cellCount7 As Integer = 0

                        With _tableIdenti7
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "IDENTIFICACIÓN VEHICULAR", "VEHICULAR IDENTIFICATION"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Configuración Vehicular", "Vehicular Configuration"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' The vehicle configuration is looked up in the ConfigAutotransporte
                            ' catalog. An unmatched code prints "code - ".
                            Dim _clave As DBCatalogos.c_ConfigAutotransporte = DBCatalogos.GetConfigAutotransporte(c.Complemento.CartaPorte20.Mercancias.Autotransporte.IdentificacionVehicular.ConfigVehicular)
                            Dim _desc As String = If(_clave IsNot Nothing, _clave.Descripcion, "")
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.Autotransporte.IdentificacionVehicular.ConfigVehicular & " - " & _desc, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCount7 += 2

                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Placa VM", "VM board"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' The plate prints as stored, with no emptiness check.
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.Autotransporte.IdentificacionVehicular.PlacaVM, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCount7 += 2

                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Año Modelo VM", "Year Model VM"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' The model year goes to TextCell without formatting.
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.Autotransporte.IdentificacionVehicular.AnioModeloVM, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCount7 += 2

                            Dim _relleno As Integer = _cellCount7 Mod .NumberOfColumns
                            For i As Integer = 0 To _relleno
                                .AddCell(TextCell(Space(1), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Next
                        End With

                        ' Appended after the road-transport table and before insurance.
                        .AddCell(_tableIdenti7)
                    End If
                    'Seguros
                    If c.Complemento.CartaPorte20.Mercancias.Autotransporte.Seguros IsNot Nothing Then
                        ' The civil-liability insurer and policy are always printed. The
                        ' environment and cargo fields and the premium are optional.
                        Dim _tableSeguros8 As PdfPTable = NewPdfTable(572, New Single() {100, 186, 100, 186}, 7, 0, False)
                        ' The count starts at 4 from the two civil-liability pairs and can reach
                        ' 14 with all five optional rows. With only the premium added it is 6, 6
                        ' Mod 4 = 2, and three blanks follow.
                        Dim _cellCount8 As Integer = 0

                        With _tableSeguros8
                            ' The insurance title carries no counter.
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "SEGUROS", "INSURANCE"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Aseguradora Responsabilidad Civil", "Civil Liability Insurer"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' The civil-liability insurer prints with no emptiness check.
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.Autotransporte.Seguros.AseguraRespCivil, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCount8 += 2

                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Poliza Responsabilidad Civil", "Civil Liability Policy"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' The civil-liability policy prints with no emptiness check.
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.Autotransporte.Seguros.PolizaRespCivil, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCount8 += 2

                            ' Environment insurer and environment policy are tested separately, so
                            ' one can appear without the other.
                            If CStr2(c.Complemento.CartaPorte20.Mercancias.Autotransporte.Seguros.AseguraMedAmbiente, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Aseguradora Medio Ambiente", "Environment Insurer"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.Autotransporte.Seguros.AseguraMedAmbiente, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                _cellCount8 += 2
                            End If

                            If CStr2(c.Complemento.CartaPorte20.Mercancias.Autotransporte.Seguros.PolizaMedAmbiente, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Poliza Medio Ambiente", "Environment Policy"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.Autotransporte.Seguros.PolizaMedAmbiente, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                _cellCount8 += 2
                            End If

                            ' Cargo insurer and cargo policy are likewise independent of each
                            ' other.
                            If CStr2(c.Complemento.CartaPorte20.Mercancias.Autotransporte.Seguros.AseguraCarga, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Aseguradora Carga", "Cargo Insurer"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.Autotransporte.Seguros.AseguraCarga, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                _cellCount8 += 2
                            End If
                            If CStr2(c.Complemento.CartaPorte20.Mercancias.Autotransporte.Seguros.PolizaCarga, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Póliza Carga", "Cargo Policy"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.Autotransporte.Seguros.PolizaCarga, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                _cellCount8 += 2
                            End If
                            ' This is the XML "Specified" flag. A premium of 0 with the flag set
                            ' is still shown.
                            If c.Complemento.CartaPorte20.Mercancias.Autotransporte.Seguros.PrimaSeguroSpecified Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Prima Seguro", "Insurance Premium"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                ' The premium goes to TextCell without formatting.
                                .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.Autotransporte.Seguros.PrimaSeguro, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                _cellCount8 += 2
                            End If

                            ' Both civil-liability pairs plus the environment insurer and policy
                            ' make 8 cells, 8 Mod 4 = 0, and one blank.
                            Dim _relleno As Integer = _cellCount8 Mod .NumberOfColumns
                            For i As Integer = 0 To _relleno
                                .AddCell(TextCell(Space(1), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Next

                        End With

                        ' Appended after vehicle identification and before the trailers.
                        .AddCell(_tableSeguros8)
                    End If

                    'Ahora los remolques
                    If c.Complemento.CartaPorte20.Mercancias.Autotransporte.Remolques IsNot Nothing AndAlso c.Complemento.CartaPorte20.Mercancias.Autotransporte.Remolques.Count > 0 Then
                        ' Trailers are numbered from 1 within this road-transport block.
                        Dim _cuenta As Integer = 0
                        ' Trailers are visited in collection order, one table each.
                        For Each remolque As CartaPorte20.CartaPorteMercanciasAutotransporteRemolque In c.Complemento.CartaPorte20.Mercancias.Autotransporte.Remolques
                            _cuenta += 1
                            ' Each trailer table has two pairs, subtype and plate, so its count is
                            ' 4 and one blank follows.
                            Dim _tableRemo As PdfPTable = NewPdfTable(572, New Single() {100, 186, 100, 186}, 7, 0, False)
                            Dim _cellCountRemolqu As Integer = 0
                            With _tableRemo
                                ' Titles read "REMOLQUES 1", "REMOLQUES 2" in Spanish.
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "REMOLQUES " & _cuenta, "TRAILERS " & _cuenta), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Sub Tipo Rem", "Rem SubT ype"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                ' The description comes from the Remolque_o_semirremolque column.
                                ' An unknown key prints "code - ".
                                Dim _clave As DBCatalogos.c_SubTipoRem = DBCatalogos.GetsubTipoRem(remolque.SubTipoRem)
                                Dim _desc As String = If(_clave IsNot Nothing, _clave.Remolque_o_semirremolque, "")
                                ' A matched subtype prints "code - " followed by the
                                ' Remolque_o_semirremolque text.
                                .AddCell(TextCell(remolque.SubTipoRem & " - " & _desc, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                _cellCountRemolqu += 2

                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Placa", ""), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                ' The plate prints with no emptiness check.
                                .AddCell(TextCell(remolque.Placa, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                _cellCountRemolqu += 2

                                Dim _relleno As Integer = _cellCountRemolqu Mod .NumberOfColumns
                                For i As Integer = 0 To _relleno
                                    .AddCell(TextCell(Space(1), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                Next
                            End With

                            ' Each trailer table is appended before the next trailer is built.
                            .AddCell(_tableRemo)
                        Next
                    End If
                End If


                'TransporteMaritimo
                If c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo IsNot Nothing Then
                    ' The sea transport section is only reached when Mercancias is present.
                    Dim _tableTranspMaritimo As PdfPTable = NewPdfTable(572, New Single() {100, 186, 100, 186}, 7, 0, False)
                    ' The maritime count starts at 12 from six unconditional pairs and can reach
                    ' 42 with all fifteen optional ones. With no optional field, 12 Mod 4 = 0 and
                    ' one blank is added.
                    Dim _cellCountsTranspMaritimo As Integer = 0
                    With _tableTranspMaritimo
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "TRANSPORTE MARÍTIMO", ""), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                        ' This is a plain <> "" comparison without CStr2. VB string comparison
                        ' treats Nothing as "", so a missing value is skipped here just as it is
                        ' with CStr2.
                        If c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.PermSCT <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Perm SCT", "Perm SCT"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' The permit type is queried in the same TipoPermiso catalog that the
                            ' road-transport section uses.
                            Dim _clave As DBCatalogos.c_TipoPermiso = DBCatalogos.GetTipoPermiso(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.PermSCT)

                            Dim _desc As String = If(_clave IsNot Nothing, _clave.Descripcion, "")
                            If _clave IsNot Nothing Then
                                .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.PermSCT & " - " & _desc, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Else
                                .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.PermSCT & " - " & _desc, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                            _cellCountsTranspMaritimo += 2
                        End If

                        ' The permit number prints as stored when non-empty.
                        If c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.NumPermisoSCT <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "No. Permiso SCT", "SCT Permit No."), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.NumPermisoSCT, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCountsTranspMaritimo += 2
                        End If

                        ' Insurer name and policy number are tested independently of each other.
                        If c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.NombreAseg <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Nombre Aseguradora", "Insurer Name"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.NombreAseg, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCountsTranspMaritimo += 2
                        End If

                        If c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.NumPolizaSeguro <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "No. Póliza Seguro", "Insurance Policy No."), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.NumPolizaSeguro, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCountsTranspMaritimo += 2
                        End If

                        ' Vessel type, registration, OMI number, nationality, cargo type and
                        ' authorization number are printed unconditionally. The other sea fields
                        ' are optional.
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo Embarcación", "Boat Type"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                        ' The vessel type is resolved in the ConfigMaritima catalog. This row has
                        ' no guard, so the lookup runs whatever TipoEmbarcacion holds.
                        Dim _claveEmb As DBCatalogos.c_ConfigMaritima = DBCatalogos.GetConfigMaritima(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.TipoEmbarcacion)
                        Dim _descEmb As String = If(_claveEmb IsNot Nothing, _claveEmb.Descripcion, "")

                        ' An unmatched vessel type prints "code - ".
                        .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.TipoEmbarcacion & " - " & _descEmb, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        _cellCountsTranspMaritimo += 2

                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Matricula", "Enrollment"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        ' The registration prints with no emptiness check.
                        .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.Matricula, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        _cellCountsTranspMaritimo += 2

                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Número OMI", "IMO number"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        ' The OMI number prints with no emptiness check.
                        .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.NumeroOMI, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        _cellCountsTranspMaritimo += 2

                        ' -1 marks the vessel year as absent.
                        If c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.AnioEmbarcacion <> -1 Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Año Embarcación", "Year Boat"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' The year goes to TextCell without formatting.
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.AnioEmbarcacion, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCountsTranspMaritimo += 2
                        End If

                        ' The vessel name is free text, shown when non-empty.
                        If c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.NombreEmbarc <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Nombre Embarcación", "Vessel Name"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.NombreEmbarc, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCountsTranspMaritimo += 2
                        End If

                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Nacionalidad Embarcación", "Nationality Boat"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        ' An unknown country prints only the nationality code, with no trailing
                        ' dash.
                        Dim _pais As DBCatalogos.c_Pais = DBCatalogos.GetPais(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.NacionalidadEmbarc)
                        ' A found country gives "code - Descripcion".
                        If _pais IsNot Nothing Then
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.NacionalidadEmbarc & " - " & _pais.Descripcion, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.NacionalidadEmbarc, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                        _cellCountsTranspMaritimo += 2

                        ' -1 marks the gross tonnage as absent.
                        If c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.UnidadesDeArqBruto <> -1 Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Unidades De Arqueo Bruto", "Gross Tonnage Units"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' The tonnage goes out unformatted. 0 is shown, and only -1 hides the
                            ' row.
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.UnidadesDeArqBruto, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCountsTranspMaritimo += 2
                        End If

                        ' An unknown cargo type prints only the code.
                        Dim _tipoCarga As DBCatalogos.c_ClaveTipoCarga = DBCatalogos.GetClaveTipoCarga(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.TipoCarga)
                        ' _descTC is "" for an unmatched code, but the Else branch below prints
                        ' the code alone, so that empty text never appears.
                        Dim _descTC As String = If(_tipoCarga IsNot Nothing, _tipoCarga.Descripcion, "")
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo Carga", "Load Type"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        If _tipoCarga IsNot Nothing Then
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.TipoCarga & " - " & _descTC, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.TipoCarga, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                        _cellCountsTranspMaritimo += 2

                        ' The ITC certificate number prints as stored when non-empty.
                        If c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.NumCertITC <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Num. Cert. ITC", "NumCertITC"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.NumCertITC, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCountsTranspMaritimo += 2
                        End If

                        ' -1 marks each of Eslora, Manga and Calado as absent, and each one is
                        ' checked on its own.
                        If c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.Eslora <> -1 Then
                            ' The label reads "Eslora" in both languages.
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Eslora", "Eslora"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.Eslora, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCountsTranspMaritimo += 2
                        End If

                        If c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.Manga <> -1 Then
                            ' Beam comes after Eslora and before Calado. Each of the three has its
                            ' own -1 test.
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Manga", "Beam "), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.Manga, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCountsTranspMaritimo += 2
                        End If

                        If c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.Calado <> -1 Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Calado", "Draft"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.Calado, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCountsTranspMaritimo += 2
                        End If

                        ' Shipping line and agent name are independent optional fields.
                        If c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.LineaNaviera <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Línea Naviera", "Shipping Line"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.LineaNaviera, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCountsTranspMaritimo += 2
                        End If

                        If c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.NombreAgenteNaviero <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Nombre Agente Naviero", "Shipping Agent Name"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.NombreAgenteNaviero, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCountsTranspMaritimo += 2
                        End If

                        Dim _figuratr As DBCatalogos.c_ClaveTipoCarga = DBCatalogos.GetClaveTipoCarga(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.NumAutorizacionNaviero)
                        Dim _figuraDesc As String = If(_tipoCarga IsNot Nothing, _tipoCarga.Descripcion, "")
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "No. Autorización Naviero", "Shipping Authorization No."), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        If _figuratr IsNot Nothing Then
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.NumAutorizacionNaviero & " - " & _figuraDesc, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.NumAutorizacionNaviero, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                        _cellCountsTranspMaritimo += 2

                        ' Trip number and bill of lading are independent optional fields, and they
                        ' are the last two pairs counted before padding.
                        If c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.NumViaje <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "No. Viaje", "No. trip"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.NumViaje, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCountsTranspMaritimo += 2
                        End If

                        If c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.NumConocEmbarc <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "No. Conocimiento Embarque", "Bill of lading No."), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.NumConocEmbarc, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCountsTranspMaritimo += 2
                        End If

                        ' The six fixed pairs plus Eslora make 14 cells, 14 Mod 4 = 2, and three
                        ' blanks follow.
                        Dim _relleno As Integer = _cellCountsTranspMaritimo Mod .NumberOfColumns
                        For i As Integer = 0 To _relleno
                            .AddCell(TextCell(Space(1), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Next
                    End With

                    ' The maritime table is appended before its containers, so they follow it.
                    .AddCell(_tableTranspMaritimo)

                    'Contenedores
                    If c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.Contenedor IsNot Nothing AndAlso c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.Contenedor.Count > 0 Then
                        ' Sea containers are numbered from 1 within this section. Rail containers
                        ' keep their own numbering per car.
                        Dim cuentaContenedoresMaitimo As Integer = 0
                        ' Containers are visited in collection order, each in its own table.
                        For Each contenedormar As CartaPorte20.CartaPorteMercanciasTransporteMaritimoContenedor In c.Complemento.CartaPorte20.Mercancias.TransporteMaritimo.Contenedor
                            cuentaContenedoresMaitimo += 1
                            ' A maritime container table counts 2 to 6 cells: TipoContenedor is
                            ' fixed, and registration and seal are optional. With all three, 6 Mod
                            ' 4 = 2, and three blanks are added.
                            Dim _tableTranspMaritimoCont As PdfPTable = NewPdfTable(572, New Single() {100, 186, 100, 186}, 7, 0, False)
                            Dim _cellCountsTranspMaritimoCont As Integer = 0
                            With _tableTranspMaritimoCont
                                ' Titles read "CONTENEDOR 1", "CONTENEDOR 2". Rail containers use
                                ' the same title text.
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "CONTENEDOR " & cuentaContenedoresMaitimo, "CONTAINER " & cuentaContenedoresMaitimo), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                                ' This is a plain <> "" test, so a Nothing registration is skipped
                                ' like an empty one.
                                If contenedormar.MatriculaContenedor <> "" Then
                                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Matricula Contenedor", "Container License Plate"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    .AddCell(TextCell(contenedormar.MatriculaContenedor, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    _cellCountsTranspMaritimoCont += 2
                                End If

                                ' This uses the maritime container catalog. Rail containers are
                                ' resolved with GetContenedor instead.
                                Dim _tipoContenedor As DBCatalogos.c_ContenedorMaritimo = DBCatalogos.GetContenedorMaritimo(contenedormar.TipoContenedor)
                                Dim _descContenedor As String = If(_tipoContenedor IsNot Nothing, _tipoContenedor.Descripcion, "")
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo Contenedor", "Container Type"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                If _tipoContenedor IsNot Nothing Then
                                    .AddCell(TextCell(contenedormar.TipoContenedor & " - " & _descContenedor, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                Else
                                    ' An unmatched container type prints the bare code, with no
                                    ' dash.
                                    .AddCell(TextCell(contenedormar.TipoContenedor, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                End If
                                ' The type pair is counted whichever branch ran.
                                _cellCountsTranspMaritimoCont += 2

                                ' This is a plain <> "" comparison, so a Nothing seal number is
                                ' skipped as well.
                                If contenedormar.NumPrecinto <> "" Then
                                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "No. Precinto", "No. Precinct"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    .AddCell(TextCell(contenedormar.NumPrecinto, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    _cellCountsTranspMaritimoCont += 2
                                End If

                                Dim _relleno As Integer = _cellCountsTranspMaritimoCont Mod .NumberOfColumns
                                For i As Integer = 0 To _relleno
                                    .AddCell(TextCell(Space(1), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                Next
                            End With
                            ' Each container table is appended before the next container is built.
                            .AddCell(_tableTranspMaritimoCont)
                        Next
                    End If
                End If
                'TransporteAereo
                If c.Complemento.CartaPorte20.Mercancias.TransporteAereo IsNot Nothing Then
                    ' The air transport section is only reached when Mercancias is present.
                    Dim _tabletranspAereo As PdfPTable = NewPdfTable(572, New Single() {100, 186, 100, 186}, 7, 0, False)
                    ' The air count starts at 2 from the carrier code and can reach 24 with all
                    ' eleven optional pairs. The carrier code alone gives 2, 2 Mod 4 = 2, and
                    ' three blanks.
                    Dim _cellCounttranspAereo As Integer = 0
                    With _tabletranspAereo

                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "TRANSPORTE AEREO", "AIR TRANSPORT"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                        ' A plain <> "" test, as in the maritime section.
                        If c.Complemento.CartaPorte20.Mercancias.TransporteAereo.PermSCT <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Perm SCT", "Perm SCT"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' The permit type is resolved in the TipoPermiso catalog.
                            Dim _clave As DBCatalogos.c_TipoPermiso = DBCatalogos.GetTipoPermiso(c.Complemento.CartaPorte20.Mercancias.TransporteAereo.PermSCT)
                            Dim _desc As String = If(_clave IsNot Nothing, _clave.Descripcion, "")
                            If _clave IsNot Nothing Then
                                .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteAereo.PermSCT & " - " & _desc, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Else
                                ' An unmatched permit prints the bare code, with no dash.
                                .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteAereo.PermSCT, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                            _cellCounttranspAereo += 2
                        End If

                        If c.Complemento.CartaPorte20.Mercancias.TransporteAereo.NumPermisoSCT <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "No. Permiso SCT", "SCT Permit No."), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteAereo.NumPermisoSCT, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCounttranspAereo += 2
                        End If

                        ' The aircraft registration shows as stored when non-empty.
                        If c.Complemento.CartaPorte20.Mercancias.TransporteAereo.MatriculaAeronave <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Matricula Aeronave", "Aircraft Registration"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteAereo.MatriculaAeronave, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCounttranspAereo += 2
                        End If
                        If c.Complemento.CartaPorte20.Mercancias.TransporteAereo.NombreAseg <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Nombre Aseguradora", "Insurer Name"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteAereo.NombreAseg, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCounttranspAereo += 2
                        End If
                        If c.Complemento.CartaPorte20.Mercancias.TransporteAereo.NumPolizaSeguro <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "No. Póliza Seguro", "Insurance Policy No."), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteAereo.NumPolizaSeguro, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCounttranspAereo += 2
                        End If
                        ' Guide number and contract place are independent optional fields.
                        If c.Complemento.CartaPorte20.Mercancias.TransporteAereo.NumeroGuia <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Número Guía", "Guide Number"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteAereo.NumeroGuia, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCounttranspAereo += 2
                        End If
                        If c.Complemento.CartaPorte20.Mercancias.TransporteAereo.LugarContrato <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Lugar Contrato", "Contract Place"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteAereo.LugarContrato, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCounttranspAereo += 2
                        End If

                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Código Transportista", "Carrier Code"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        ' The carrier code is always printed. If it is not in the catalog, only
                        ' the code appears, with no airline name.
                        Dim _tipOCARGA As DBCatalogos.c_CodigoTransporteAereo = DBCatalogos.GetCodigoTransporteAereo(c.Complemento.CartaPorte20.Mercancias.TransporteAereo.CodigoTransportista)
                        ' The description comes from Nombre_de_la_aerolinea. The Else branch below
                        ' does not use it.
                        Dim _desc2 As String = If(_tipOCARGA IsNot Nothing, _tipOCARGA.Nombre_de_la_aerolinea, "")
                        If _tipOCARGA IsNot Nothing Then
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteAereo.CodigoTransportista & " - " & _desc2, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteAereo.CodigoTransportista, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                        _cellCounttranspAereo += 2

                        ' The shipper fields are optional and independent of each other. Each one
                        ' is hidden on its own when empty.
                        If CStr2(c.Complemento.CartaPorte20.Mercancias.TransporteAereo.RFCEmbarcador, "") <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "RFC Embarcador", "RFC Shipper"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteAereo.RFCEmbarcador, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCounttranspAereo += 2
                        End If
                        If CStr2(c.Complemento.CartaPorte20.Mercancias.TransporteAereo.NumRegIdTribEmbarc, "") <> "" Then
                            ' The label text is the same in both languages.
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Num. Reg. Id Trib. Embarcador", "Num. Reg. Id Trib. Embarcador"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteAereo.NumRegIdTribEmbarc, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCounttranspAereo += 2
                        End If
                        If CStr2(c.Complemento.CartaPorte20.Mercancias.TransporteAereo.ResidenciaFiscalEmbarc, "") <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Residencia Fiscal Embarcador", "Shipper Tax Residence"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' An unknown country prints only the residence code.
                            Dim _pais As DBCatalogos.c_Pais = DBCatalogos.GetPais(c.Complemento.CartaPorte20.Mercancias.TransporteAereo.ResidenciaFiscalEmbarc)
                            ' A found country prints "code - Descripcion".
                            If _pais IsNot Nothing Then
                                .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteAereo.ResidenciaFiscalEmbarc & " - " & _pais.Descripcion, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Else
                                .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteAereo.ResidenciaFiscalEmbarc, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                            _cellCounttranspAereo += 2
                        End If
                        If CStr2(c.Complemento.CartaPorte20.Mercancias.TransporteAereo.NombreEmbarcador, "") <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Nombre Embarcador", "Shipper Name"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteAereo.NombreEmbarcador, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCounttranspAereo += 2
                        End If

                        ' Carrier code, permit type, permit number and guide make 8 cells, 8 Mod 4
                        ' = 0, and one blank.
                        Dim _relleno As Integer = _cellCounttranspAereo Mod .NumberOfColumns
                        For i As Integer = 0 To _relleno
                            .AddCell(TextCell(Space(1), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Next
                    End With
                    ' Appended after the maritime section when present, and before the rail
                    ' section.
                    .AddCell(_tabletranspAereo)
                End If
                'TransporteFerroviario
                If c.Complemento.CartaPorte20.Mercancias.TransporteFerroviario IsNot Nothing Then
                    ' The rail transport section is only reached when Mercancias is present.
                    ' Service type, traffic type and insurance fields are all optional.
                    Dim _tabletranspFerroviario As PdfPTable = NewPdfTable(572, New Single() {100, 186, 100, 186}, 7, 0, False)
                    ' The rail count runs from 0 to 8, since none of its four pairs is fixed. With
                    ' none present the count is 0, 0 Mod 4 = 0, and a single blank sits under the
                    ' title.
                    Dim _cellCounttranspFerr As Integer = 0
                    With _tabletranspFerroviario

                        ' The rail title carries no counter.
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "TRANSPORTE FERROVIARIO", "RAILWAY TRANSPORT"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                        If CStr2(c.Complemento.CartaPorte20.Mercancias.TransporteFerroviario.TipoDeServicio, "") <> "" Then
                            ' If the service type is missing from the catalog, the cell reads
                            ' "code - ".
                            Dim _tipoServicio As DBCatalogos.c_TipoDeServicio = DBCatalogos.GetTipoDeServicio(c.Complemento.CartaPorte20.Mercancias.TransporteFerroviario.TipoDeServicio)
                            Dim _tipoServicioDesc As String = If(_tipoServicio IsNot Nothing, _tipoServicio.Descripcion, "")
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo De Servicio", "Service Type"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' A matched service type prints "code - Descripcion".
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteFerroviario.TipoDeServicio & " - " & _tipoServicioDesc, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCounttranspFerr += 2
                        End If

                        If CStr2(c.Complemento.CartaPorte20.Mercancias.TransporteFerroviario.TipoDeTrafico, "") <> "" Then
                            ' The traffic type is resolved in the TipoDeTrafico catalog. An
                            ' unmatched code prints "code - ".
                            Dim _tipoTrafico As DBCatalogos.c_TipoDeTrafico = DBCatalogos.GetTipoDeTrafico(c.Complemento.CartaPorte20.Mercancias.TransporteFerroviario.TipoDeTrafico)
                            Dim _tipoTraficoDesc As String = If(_tipoTrafico IsNot Nothing, _tipoTrafico.Descripcion, "")
                            ' The label reads "Tipo De Trafico" in both languages.
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo De Trafico", "Tipo De Trafico"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteFerroviario.TipoDeTrafico & " - " & _tipoTraficoDesc, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCounttranspFerr += 2
                        End If

                        ' Insurer name and policy number are independent optional fields.
                        If CStr2(c.Complemento.CartaPorte20.Mercancias.TransporteFerroviario.NombreAseg, "") <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Nombre Aseguradora", "Insurance Carrier"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteFerroviario.NombreAseg, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCounttranspFerr += 2
                        End If
                        If CStr2(c.Complemento.CartaPorte20.Mercancias.TransporteFerroviario.NumPolizaSeguro, "") <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Num. Póliza Seguro", "Insurance Policy Number"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(c.Complemento.CartaPorte20.Mercancias.TransporteFerroviario.NumPolizaSeguro, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCounttranspFerr += 2
                        End If
                        ' Service type and traffic type make 4 cells and one blank. All four rows
                        ' make 8 cells and also one blank.
                        Dim _relleno As Integer = _cellCounttranspFerr Mod .NumberOfColumns
                        For i As Integer = 0 To _relleno
                            .AddCell(TextCell(Space(1), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Next

                    End With

                    ' Appended before the rights of way and the cars.
                    .AddCell(_tabletranspFerroviario)

                    If c.Complemento.CartaPorte20.Mercancias.TransporteFerroviario.DerechosDePaso IsNot Nothing AndAlso c.Complemento.CartaPorte20.Mercancias.TransporteFerroviario.DerechosDePaso.Count > 0 Then
                        ' Right-of-way blocks are numbered from 1 within the rail section, one
                        ' table each.
                        Dim cuentaDerechosDePaso As Integer = 0
                        ' Rights of way are visited in collection order.
                        For Each dere As CartaPorte20.CartaPorteMercanciasTransporteFerroviarioDerechosDePaso In c.Complemento.CartaPorte20.Mercancias.TransporteFerroviario.DerechosDePaso
                            cuentaDerechosDePaso += 1

                            Dim _tabletranspferrDerPaso As PdfPTable = NewPdfTable(572, New Single() {100, 186, 100, 186}, 7, 0, False)
                            ' The count is 0, 2 or 4, because type and mileage are both optional.
                            ' Type alone gives 2 cells and three blanks.
                            Dim _cellCountDerPa As Integer = 0
                            With _tabletranspferrDerPaso
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "DERECHOS DE PASO " & cuentaDerechosDePaso, "RIGHT OF WAY " & cuentaDerechosDePaso), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                                If CStr2(dere.TipoDerechoDePaso, "") <> "" Then
                                    ' The lookup runs in the DerechosDePaso catalog, only for a
                                    ' non-empty type.
                                    Dim _tipoderePas As DBCatalogos.c_DerechosDePaso = DBCatalogos.GetDerechoDePaso(dere.TipoDerechoDePaso)
                                    ' The description joins the Entre and Hasta columns, so a
                                    ' found entry reads "code - Entre - Hasta". An unknown key
                                    ' reads "code - ".
                                    Dim _tipoderePasDesc As String = If(_tipoderePas IsNot Nothing, _tipoderePas.Entre & " - " & _tipoderePas.Hasta, "")
                                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo De Servicio", "Service Type"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    ' With a match the cell reads "code - Entre - Hasta".
                                    .AddCell(TextCell(dere.TipoDerechoDePaso & " - " & _tipoderePasDesc, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    _cellCountDerPa += 2
                                End If

                                ' -1 marks the paid mileage as absent.
                                If dere.KilometrajePagado <> -1 Then
                                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Kilometraje Pagado", "Mileage Paid"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    ' The paid mileage goes out unformatted. 0 is shown.
                                    .AddCell(TextCell(dere.KilometrajePagado, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    _cellCountDerPa += 2
                                End If

                                Dim _relleno2 As Integer = _cellCountDerPa Mod .NumberOfColumns
                                For i As Integer = 0 To _relleno2
                                    .AddCell(TextCell(Space(1), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                Next
                            End With

                            ' Each right-of-way table is appended before the next one. All of them
                            ' come before the first car.
                            .AddCell(_tabletranspferrDerPaso)
                        Next
                    End If
                    'Carros
                    If c.Complemento.CartaPorte20.Mercancias.TransporteFerroviario.Carro IsNot Nothing AndAlso c.Complemento.CartaPorte20.Mercancias.TransporteFerroviario.Carro.Count > 0 Then
                        ' Cars are numbered from 1. Each car table is followed at once by its
                        ' containers.
                        Dim cuentaCarro As Integer = 0
                        ' Cars are visited in collection order.
                        For Each carro As CartaPorte20.CartaPorteMercanciasTransporteFerroviarioCarro In c.Complemento.CartaPorte20.Mercancias.TransporteFerroviario.Carro
                            cuentaCarro += 1

                            Dim _tabletranspferrCarro As PdfPTable = NewPdfTable(572, New Single() {100, 186, 100, 186}, 7, 0, False)
                            ' The count runs from 0 to 8 over four optional pairs. Type, plate and
                            ' guide make 6 cells and three blanks.
                            Dim _cellCountCarro As Integer = 0
                            With _tabletranspferrCarro
                                ' Titles read "CARRO 1", "CARRO 2" in Spanish.
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "CARRO " & cuentaCarro, "CAR " & cuentaCarro), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                                If CStr2(carro.TipoCarro, "") <> "" Then
                                    Dim _tipCar As DBCatalogos.c_TipoCarro = DBCatalogos.GetTipoCarro(carro.TipoCarro)
                                    ' The description comes from the Tipo_de_carro column. An
                                    ' unknown key prints "code - ".
                                    Dim _desTipCarr As String = If(_tipCar IsNot Nothing, _tipCar.Tipo_de_carro, "")
                                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo De Carro", "Car Type"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    ' A matched car type prints "code - " followed by the
                                    ' Tipo_de_carro text.
                                    .AddCell(TextCell(carro.TipoCarro & " - " & _desTipCarr, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    _cellCountCarro += 2
                                End If

                                If CStr2(carro.MatriculaCarro, "") <> "" Then
                                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Matricula Carro", "Car License Plate"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    ' The car plate prints as stored.
                                    .AddCell(TextCell(carro.MatriculaCarro, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    _cellCountCarro += 2
                                End If
                                If CStr2(carro.GuiaCarro, "") <> "" Then
                                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Guía Carro", "Car Guide"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    ' The car guide prints as stored.
                                    .AddCell(TextCell(carro.GuiaCarro, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    _cellCountCarro += 2
                                End If

                                ' -1 marks the net tons as absent.
                                If carro.ToneladasNetasCarro <> -1 Then
                                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Toneladas Netas Carro", "Car Net Tons"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    ' The net tons go out unformatted. 0 is shown.
                                    .AddCell(TextCell(carro.ToneladasNetasCarro, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    _cellCountCarro += 2
                                End If

                                Dim _relleno2 As Integer = _cellCountCarro Mod .NumberOfColumns
                                For i As Integer = 0 To _relleno2
                                    .AddCell(TextCell(Space(1), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                Next

                            End With
                            ' The car table is appended before its containers, so they follow it
                            ' and precede the next car.
                            .AddCell(_tabletranspferrCarro)

                            ' The counter is declared inside the car loop, so container numbering
                            ' restarts at 1 for every car.
                            Dim cuentaContenedoresFe As Integer = 0
                            ' Only Nothing is checked here. An empty list runs zero iterations and
                            ' adds nothing.
                            If carro.Contenedor IsNot Nothing Then
                                ' A car's containers are visited in collection order.
                                For Each contenedor As CartaPorte20.CartaPorteMercanciasTransporteFerroviarioCarroContenedor In carro.Contenedor
                                    cuentaContenedoresFe += 1
                                    Dim _tabletranspferrCarroCont As PdfPTable = NewPdfTable(572, New Single() {100, 186, 100, 186}, 7, 0, False)
                                    ' The count runs from 0 to 6, because type and both weights
                                    ' are optional. Type alone gives 2 cells and three blanks.
                                    Dim _cellCountCarroCont As Integer = 0

                                    With _tabletranspferrCarroCont
                                        ' The title text matches the maritime container titles. A
                                        ' rail container is told apart only by its position under
                                        ' a CARRO table.
                                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "CONTENEDOR " & cuentaContenedoresFe, "CONTAINER " & cuentaContenedoresFe), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                                        If CStr2(contenedor.TipoContenedor, "") <> "" Then
                                            ' This uses the rail container catalog, separate from
                                            ' the maritime one above.
                                            Dim _tipCarCont As DBCatalogos.c_Contenedor = DBCatalogos.GetContenedor(contenedor.TipoContenedor)
                                            Dim _desTipCar As String = If(_tipCarCont IsNot Nothing, _tipCarCont.Descripcion, "")
                                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo Contenedor", "Container Type"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                            ' A matched container type prints "code -
                                            ' Descripcion".
                                            .AddCell(TextCell(contenedor.TipoContenedor & " - " & _desTipCar, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                            _cellCountCarroCont += 2
                                        End If

                                        ' -1 marks each weight as absent, and each is checked on
                                        ' its own.
                                        If contenedor.PesoContenedorVacio <> -1 Then
                                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Peso Contenedor Vacio", "Empty Container Weight"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                            ' The weights go out unformatted. 0 is shown.
                                            .AddCell(TextCell(contenedor.PesoContenedorVacio, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                            _cellCountCarroCont += 2
                                        End If
                                        If contenedor.PesoNetoMercancia <> -1 Then
                                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Peso Neto Mercancía", "Net Merchandise Weight"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                            .AddCell(TextCell(contenedor.PesoNetoMercancia, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                            _cellCountCarroCont += 2
                                        End If

                                        Dim _relleno3 As Integer = _cellCountCarroCont Mod .NumberOfColumns
                                        For i As Integer = 0 To _relleno3
                                            .AddCell(TextCell(Space(1), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                        Next
                                    End With
                                    ' Each container table is appended before the next container
                                    ' is built.
                                    .AddCell(_tabletranspferrCarroCont)
                                Next
                            End If
                        Next

                    End If

                End If

            End If
            '---------------- FIN MERCANCIAS -------------------

            'FiguraTransporte
            If c.Complemento.CartaPorte20.FiguraTransporte IsNot Nothing AndAlso c.Complemento.CartaPorte20.FiguraTransporte.Count > 0 Then
                ' Transport parties sit outside the goods block, so they render even when
                ' Mercancias is Nothing. They are numbered from 1.
                Dim _cuenta As Integer = 0
                ' Parties are visited in collection order. Each one produces its table, then its
                ' address, then its parts, before the next party starts.
                For Each _figura As CartaPorte20.CartaPorteTiposFigura In c.Complemento.CartaPorte20.FiguraTransporte
                    _cuenta += 1
                    ' The count runs from 2 to 12: TipoFigura is fixed and five fields are
                    ' optional. Type, RFC, licence and name make 8 cells, 8 Mod 4 = 0, and one
                    ' blank.
                    Dim _tableTiposFigura As PdfPTable = NewPdfTable(572, New Single() {100, 186, 100, 186}, 7, 0, False)
                    Dim _cellCountFigura As Integer = 0
                    With _tableTiposFigura
                        ' Titles read "FIGURA TRANSPORTE 1" and upward in Spanish.
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "FIGURA TRANSPORTE " & _cuenta, "FIGURE TRANSPORT " & _cuenta), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                        ' TipoFigura is always printed. An unknown type prints "code - ".
                        Dim _figuratr As DBCatalogos.c_FiguraTransporte = DBCatalogos.GetFiguraTransporte(_figura.TipoFigura)
                        Dim _figuraDesc As String = If(_figuratr IsNot Nothing, _figuratr.Descripcion, "")

                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo Figura", "Type Figure"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        ' A matched type prints "code - Descripcion".
                        .AddCell(TextCell(_figura.TipoFigura & " - " & _figuraDesc, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        _cellCountFigura += 2

                        ' The RFC prints as stored.
                        If CStr2(_figura.RFCFigura, "") <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "RFC Figura", "RFC Figure"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(_figura.RFCFigura, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCountFigura += 2
                        End If
                        ' The licence number prints as stored.
                        If CStr2(_figura.NumLicencia, "") <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Num. Licencia", "License Number"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(_figura.NumLicencia, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCountFigura += 2
                        End If
                        ' The name prints as stored.
                        If CStr2(_figura.NombreFigura, "") <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Nombre Figura", "Name Figure"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(_figura.NombreFigura, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCountFigura += 2
                        End If
                        ' The label text is the same in both languages.
                        If CStr2(_figura.NumRegIdTribFigura, "") <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Num. Reg. Id Trib. Figura", "Num. Reg. Id Trib. Figura"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(_figura.NumRegIdTribFigura, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCountFigura += 2
                        End If
                        ' An unknown country prints only the residence code.
                        If CStr2(_figura.ResidenciaFiscalFigura, "") <> "" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Residencia Fiscal Figura", "Tax Residence Figure"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Dim _pais As DBCatalogos.c_Pais = DBCatalogos.GetPais(_figura.ResidenciaFiscalFigura)
                            ' A found country prints "code - Descripcion".
                            If _pais IsNot Nothing Then
                                .AddCell(TextCell(_figura.ResidenciaFiscalFigura & " - " & _pais.Descripcion, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Else
                                .AddCell(TextCell(_figura.ResidenciaFiscalFigura, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                            _cellCountFigura += 2
                        End If

                        ' The type alone gives 2 cells, 2 Mod 4 = 2, and three blanks.
                        Dim _relleno As Integer = _cellCountFigura Mod .NumberOfColumns
                        For i As Integer = 0 To _relleno
                            .AddCell(TextCell(Space(1), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Next
                    End With

                    ' Appended before the party's address and parts.
                    .AddCell(_tableTiposFigura)
                    'domicilio
                    If _figura.Domicilio IsNot Nothing Then
                        ' A party address follows the same layout and rules as a location address:
                        ' 6 fixed cells and at most 20.
                        Dim _tableFiguraDomicilio As PdfPTable = NewPdfTable(572, New Single() {100, 186, 100, 186}, 7, 0, False)
                        Dim _cellCountFiguraDomi As Integer = 0
                        With _tableFiguraDomicilio
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "DOMICILIO", "ADRESS"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                            If CStr2(_figura.Domicilio.Calle, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Calle", "Street"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(_figura.Domicilio.Calle, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                _cellCountFiguraDomi += 2
                            End If
                            If CStr2(_figura.Domicilio.NumeroExterior, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "No. Exterior", "No. Exterior"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(_figura.Domicilio.NumeroExterior, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                _cellCountFiguraDomi += 2
                            End If

                            If CStr2(_figura.Domicilio.NumeroInterior, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "No. Interior", "Interior No."), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(_figura.Domicilio.NumeroInterior, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                _cellCountFiguraDomi += 2
                            End If
                            If CStr2(_figura.Domicilio.Colonia, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Colonia", "Colony"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                ' The colonia is looked up together with the party's postal code.
                                ' If no entry is returned, only the code is printed.
                                Dim _tmpC As DBCatalogos.c_Colonia = DBCatalogos.GetColonia(_figura.Domicilio.Colonia, _figura.Domicilio.CodigoPostal)
                                If _tmpC IsNot Nothing Then
                                    .AddCell(TextCell(_figura.Domicilio.Colonia & " - " & _tmpC.Nombre_del_asentamiento, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                Else
                                    .AddCell(TextCell(_figura.Domicilio.Colonia, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                End If
                                _cellCountFiguraDomi += 2
                            End If
                            If CStr2(_figura.Domicilio.Localidad, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Localidad.", "Location"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                ' The Estado code is the second key, the same value printed and
                                ' looked up in the state row below.
                                Dim _tmpC As DBCatalogos.c_Localidad = DBCatalogos.GetLocalidad(_figura.Domicilio.Localidad, _figura.Domicilio.Estado)
                                If _tmpC IsNot Nothing Then
                                    .AddCell(TextCell(_figura.Domicilio.Localidad & " - " & _tmpC.Descripcion, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                Else
                                    .AddCell(TextCell(_figura.Domicilio.Localidad, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                End If
                                _cellCountFiguraDomi += 2
                            End If
                            If CStr2(_figura.Domicilio.Referencia, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Referencia", "Reference"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(_figura.Domicilio.Referencia, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                _cellCountFiguraDomi += 2
                            End If
                            If CStr2(_figura.Domicilio.Municipio, "") <> "" Then
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Municipio", "City"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                ' This tests the description text, so a found entry with an empty
                                ' Descripcion prints the bare code.
                                Dim _tmpC As DBCatalogos.c_Municipio = DBCatalogos.GetMunicipio(_figura.Domicilio.Municipio, _figura.Domicilio.Estado)
                                ' _tmpDesc is "" when no entry is found, so a missing entry also
                                ' takes the Else branch.
                                Dim _tmpDesc As String = If(_tmpC IsNot Nothing, _tmpC.Descripcion, "")
                                If _tmpDesc <> "" Then
                                    .AddCell(TextCell(_figura.Domicilio.Municipio & " - " & _tmpDesc, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                Else
                                    .AddCell(TextCell(_figura.Domicilio.Municipio, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                End If
                                _cellCountFiguraDomi += 2
                            End If
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Estado", "State"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' The state row has no guard, so the code is looked up whatever it
                            ' contains.
                            Dim est As DBCatalogos.c_Estado = DBCatalogos.GetEstado(_figura.Domicilio.Estado)
                            If est IsNot Nothing Then
                                .AddCell(TextCell(_figura.Domicilio.Estado & " - " + est.Nombre_del_estado, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Else
                                .AddCell(TextCell(_figura.Domicilio.Estado, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                            _cellCountFiguraDomi += 2
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "País", "Country"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' The country is resolved through GetPais. An unmatched country prints
                            ' the bare code.
                            Dim est2 As DBCatalogos.c_Pais = DBCatalogos.GetPais(_figura.Domicilio.Pais)
                            If est2 IsNot Nothing Then
                                .AddCell(TextCell(_figura.Domicilio.Pais & " - " + est2.Descripcion, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Else
                                .AddCell(TextCell(_figura.Domicilio.Pais, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                            _cellCountFiguraDomi += 2
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "CP", "ZIP Code"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' The postal code prints as stored, although it was the second key of
                            ' the colonia lookup.
                            .AddCell(TextCell(_figura.Domicilio.CodigoPostal, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            _cellCountFiguraDomi += 2

                            ' With only the fixed rows the count is 6, 6 Mod 4 = 2, and three
                            ' blanks follow.
                            Dim _relleno As Integer = _cellCountFiguraDomi Mod .NumberOfColumns
                            For i As Integer = 0 To _relleno
                                .AddCell(TextCell(Space(1), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Next

                        End With
                        ' Appended after the party table and before the party's parts.
                        .AddCell(_tableFiguraDomicilio)

                    End If
                    ' Each transport part gets its own table, numbered from 1 within its party.
                    If _figura.PartesTransporte IsNot Nothing AndAlso _figura.PartesTransporte.Count > 0 Then

                        ' This counter is declared inside the party loop, so each party's parts
                        ' start again at 1.
                        Dim _cuntPartesTransporte As Integer = 0
                        ' Parts are visited in collection order.
                        For Each pt As CartaPorte20.CartaPorteTiposFiguraPartesTransporte In _figura.PartesTransporte
                            _cuntPartesTransporte += 1
                            ' Each part gets a fresh table, so its padding starts from zero.
                            Dim _tablePartesTransporte As PdfPTable = NewPdfTable(572, New Single() {100, 186, 100, 186}, 7, 0, False)
                            Dim _cellCountPartesTransporte As Integer = 0
                            With _tablePartesTransporte
                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "PARTE TRANSPORTE " & _cuntPartesTransporte, "TRANSPORTATION PART " & _cuntPartesTransporte), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                                ' The part is looked up in the ParteTransporte catalog. An
                                ' unmatched code prints "code - ".
                                Dim _figuratr As DBCatalogos.c_ParteTransporte = DBCatalogos.GetParteTransporte(pt.ParteTransporte)
                                Dim _figuraDesc As String = If(_figuratr IsNot Nothing, _figuratr.Descripcion, "")

                                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Parte Transporte", "Transportation Part"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                ' ParteTransporte has no emptiness check, so the row prints
                                ' whatever the field holds.
                                .AddCell(TextCell(pt.ParteTransporte & " - " & _figuraDesc, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                _cellCountPartesTransporte += 2
                                ' There is always exactly one pair here, so the count is 2, 2 Mod
                                ' 4 = 2, and 3 blank cells follow.
                                Dim _relleno As Integer = _cellCountPartesTransporte Mod .NumberOfColumns
                                For i As Integer = 0 To _relleno
                                    .AddCell(TextCell(Space(1), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                Next
                            End With
                            ' Each part table is appended before the next part, and the last one
                            ' comes before the next party's table.
                            .AddCell(_tablePartesTransporte)
                        Next
                    End If
                Next
            End If


        End With
        ' The caller receives the finished outer table. Nothing is written to a document inside
        ' this function.
        Return _tableBase
    End Function
End Class
