Imports System.Text

Partial Public Class PDF40

    ''' <summary>
    ''' Builds the foreign-trade section as one table of nested tables, in this order: general
    ''' operation data, issuer and receiver side by side, owners, recipients and goods. Labels
    ''' follow Me.Lang, and coded values are shown with their catalog description where one is
    ''' found.
    ''' </summary>
    Private Function GetPdfComercioExterior(c As CFDI4_0.Comprobante40) As iTextSharp.text.pdf.PdfPTable
        ' Saves the current currency settings and forces "$" for every amount printed in this
        ' section. CurrencySymbol is put back just before the table is returned, so later sections
        ' of the PDF keep their own symbol.
        Dim oldUseCurrencySymbol = UseCurrencySymbol
        ' The caller's symbol is held in this local until the single assignment near the end puts
        ' it back. Nothing between here and that assignment catches exceptions, so if a catalog
        ' lookup or a cell call throws, CurrencySymbol stays "$" for whatever runs next on this
        ' instance.
        Dim oldCurrencySymbol = CurrencySymbol
        ' After this line, every Dec2Str call that passes CurrencySymbol prints "$": TotalUSD in
        ' the grid, and the unit value and dollar value in the goods table. The exchange rate and
        ' the customs quantity pass an empty symbol instead, so the override does not reach them.
        CurrencySymbol = "$"

        ' Counts the cells placed after the title, 2 per label/value pair, so the padding loop at
        ' the end of this grid knows how full the last row is.
        Dim n As Integer = 0
        ' The outer table has a single column 572 wide (540 + 32). Each section is added as one
        ' full-width cell.
        Dim table As iTextSharp.text.pdf.PdfPTable = NewPdfTable(572, {540 + 32}, 0, 0, False)

        ' Applied to every label and value cell: all borders when the layout option is on, none
        ' otherwise.
        Dim bordes As Integer = If(PDFLayout.ComplementosEtiquetas.Bordes, ALLBORDERS, NOBORDERS)
        ' Columns alternate label and value, 100 + 186 twice = 572, so two pairs fit on each row.
        Dim t2 = NewPdfTable(572, {100, 186, 100, 186}, 7, 0, False)
        ' Only cells added inside this With block change n. The issuer, receiver, owner, recipient
        ' and goods tables built later keep no count, because each of them closes its rows by
        ' construction rather than by padding.
        With t2
            ' The title spans all four columns, so it fills its own row and is not counted in n.
            .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "COMERCIO EXTERIOR", "FOREIGN TRADE"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

            ' The lookup runs even when TipoOperacion is empty. A code not found in the catalog
            ' still prints, as "code - " with an empty description.
            Dim TipoOperacion = DBCatalogos.GetTipoOperacion(c.Complemento.ComercioExterior.TipoOperacion)
            ' The description is picked with If, so a Nothing result from GetTipoOperacion becomes
            ' an empty string rather than a null. The value cell below can then always concatenate
            ' it safely.
            Dim TipoOperacionD = If(TipoOperacion IsNot Nothing, TipoOperacion.Descripcion, "")

            ' Each optional field in this grid has the same shape. A bold label cell is added,
            ' then a value cell, then n += 2. Both cells and the count are skipped together, so n
            ' always equals the number of cells placed after the title.
            If CStr2(c.Complemento.ComercioExterior.TipoOperacion, "") <> "" Then
                ' Label cells pass the ColorNegrita layout color and 1 in the fourth argument,
                ' while value cells pass ColorNormal and 0. Both pass 1 as the last argument,
                ' where the title passes .NumberOfColumns.
                .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Tipo Operación", "Operation Type"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(c.Complemento.ComercioExterior.TipoOperacion & " - " & TipoOperacionD, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                ' n is raised once per pair, not once per cell. The padding arithmetic at the end
                ' of the grid depends on n being even, which is why every branch in this block
                ' adds exactly 2.
                n += 2
            End If

            ' Motivo Traslado has the same label-and-value shape, but its catalog lookup sits
            ' inside the emptiness test, so an empty field makes no catalog call at all.
            If CStr2(c.Complemento.ComercioExterior.MotivoTraslado, "") <> "" Then
                .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Motivo Traslado", "Reason for Transfer"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                Dim MotivoTrasladoD = ""
                ' When GetMotivoTraslado returns Nothing, MotivoTrasladoD keeps its empty initial
                ' value. The cell then shows the code followed by " - " and nothing after it.
                Dim MotivoTraslado = DBCatalogos.GetMotivoTraslado(c.Complemento.ComercioExterior.MotivoTraslado)
                If MotivoTraslado IsNot Nothing Then MotivoTrasladoD = MotivoTraslado.Descripcion
                .AddCell(TextCell(c.Complemento.ComercioExterior.MotivoTraslado & " - " & MotivoTrasladoD, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                n += 2
            End If

            ' Clave de Pedimento also queries the catalog only when the field is non-empty. Its
            ' description uses the same If pattern as TipoOperacion, so a missing catalog entry
            ' leaves an empty description.
            If CStr2(c.Complemento.ComercioExterior.ClaveDePedimento, "") <> "" Then
                Dim ClaveDePedimento = DBCatalogos.GetClavePedimento(c.Complemento.ComercioExterior.ClaveDePedimento)
                Dim ClaveDePedimentoD = If(ClaveDePedimento IsNot Nothing, ClaveDePedimento.Descripcion, "")
                .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Clave de Pedimento", "Claim Key"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(c.Complemento.ComercioExterior.ClaveDePedimento & " - " & ClaveDePedimentoD, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                n += 2
            End If

            ' The origin certificate number is printed exactly as given, with no catalog lookup
            ' and no " - " separator.
            If CStr2(c.Complemento.ComercioExterior.NumCertificadoOrigen, "") <> "" Then
                .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Núm. Certificado Origen", "Origin Certificate Number"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(c.Complemento.ComercioExterior.NumCertificadoOrigen, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                n += 2
            End If

            ' Origin Certificate always yields one row, so n always grows by 2 here. "1" prints
            ' the issuing text. "0", any other value, and an empty or missing value all print "0 -
            ' No funge como certificado de origen".
            If CStr2(c.Complemento.ComercioExterior.CertificadoOrigen, "") <> "" Then
                ' CStr2 is called again for the Select with the same default, so the Select tests
                ' the same non-empty text that the If above just checked.
                Select Case CStr2(c.Complemento.ComercioExterior.CertificadoOrigen, "")
                    Case "0"
                        .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Certificado Origen", "Origin Certificate"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        ' The certificate value texts are fixed Spanish strings in every branch.
                        ' Only the label changes with Me.Lang.
                        .AddCell(TextCell("0 - No funge como certificado de origen", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        n += 2
                    ' Example: CertificadoOrigen "1" adds the label and the text that begins "1 -
                    ' Funge". If three pairs were placed before it, n moves from 6 to 8.
                    Case "1"
                        .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Certificado Origen", "Origin Certificate"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell("1 - Funge como certificado de origen", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        n += 2
                    Case Else
                        .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Certificado Origen", "Origin Certificate"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell("0 - No funge como certificado de origen", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        n += 2
                End Select
            Else
                ' This branch covers an empty or missing CertificadoOrigen. Because of it, the
                ' grid always holds at least this pair, so n is at least 2 when the padding loop
                ' runs. With no other pair, n = 2 and the loop adds 3 blank cells.
                .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Certificado Origen", "Origin Certificate"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell("0 - No funge como certificado de origen", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                n += 2
            End If

            ' The reliable exporter number is printed as given, like the certificate number, with
            ' no lookup.
            If CStr2(c.Complemento.ComercioExterior.NumeroExportadorConfiable, "") <> "" Then
                .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Número Exportador Confiable", "Reliable Exporter Number"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(c.Complemento.ComercioExterior.NumeroExportadorConfiable, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                n += 2
            End If

            ' The Incoterm lookup runs only for a non-empty code. When GetIncoTerm finds nothing,
            ' the value shows the code followed by " - " and an empty description.
            If CStr2(c.Complemento.ComercioExterior.Incoterm, "") <> "" Then
                Dim Incoterm = DBCatalogos.GetIncoTerm(c.Complemento.ComercioExterior.Incoterm)
                Dim IncotermD = If(Incoterm IsNot Nothing, Incoterm.Descripcion, "")
                ' The Incoterm label is the same word in both languages, so Me.Lang does not
                ' change it.
                .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Incoterm", "Incoterm"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(c.Complemento.ComercioExterior.Incoterm & " - " & IncotermD, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                n += 2
            End If

            ' Unlike the certificate, Subdivision prints only for "0" or "1". Any other non-empty
            ' value adds no cells and leaves n unchanged, which the padding below relies on.
            If CStr2(c.Complemento.ComercioExterior.Subdivision, "") <> "" Then
                Select Case CStr2(c.Complemento.ComercioExterior.Subdivision, "")
                    Case "0"
                        .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Subdivisión", "Subdivision"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        ' The Subdivision value texts are fixed Spanish strings, like the
                        ' certificate texts. Only the label follows Me.Lang.
                        .AddCell(TextCell("0 - No tiene Subdivisión", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        n += 2
                    Case "1"
                        .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Subdivisión", "Subdivision"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell("1 - Si tiene Subdivisión", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        n += 2
                End Select
            End If

            ' -1 marks the rate as absent, and then no row is printed. The rate passes 6 as the
            ' digit count with no symbol. The USD total below uses DecimalDigits and the "$" set
            ' at the top.
            If c.Complemento.ComercioExterior.TipoCambioUSD <> -1 Then
                ' TipoCambioUSD is compared numerically with -1, so a rate of 0 or a negative rate
                ' other than -1 still gets a row and is formatted by Dec2Str like any other rate.
                .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Tipo de Cambio USD", "Exhange Rate USD"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(Dec2Str(c.Complemento.ComercioExterior.TipoCambioUSD, 6, "", False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                n += 2
            End If

            ' TotalUSD uses the same -1 test as the exchange rate. Any other value, zero included,
            ' prints a pair and adds 2 to n.
            If c.Complemento.ComercioExterior.TotalUSD <> -1 Then
                .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Total USD", "Total USD"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(Dec2Str(c.Complemento.ComercioExterior.TotalUSD, DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                n += 2
            End If

            ' Observaciones is the last optional pair. Together with the pairs above, whether it
            ' is present decides the value of n that the padding loop reads next.
            If CStr2(c.Complemento.ComercioExterior.Observaciones, "") <> "" Then
                .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Observaciones", "Comments"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(c.Complemento.ComercioExterior.Observaciones, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                n += 2
            End If

            ' Pads the last row of the four-column grid. The loop runs (n Mod 4) + 1 times. n only
            ' grows in steps of 2, so that is 1 or 3 blank cells. For example, n = 6 leaves one
            ' pair on the last row and gets 3 blanks, and n = 8 gets 1 blank. A PdfPTable does not
            ' draw a row until all its columns are filled, so without padding a trailing lone
            ' label/value pair would not appear.
            For r = 0 To (n Mod .NumberOfColumns)
                ' Each padding cell holds Space(1) and uses the value-cell style with the same
                ' bordes setting as the data cells. When the borders option is on, the padding
                ' cells therefore get borders too.
                .AddCell(TextCell(Space(1), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            Next
        End With
        ' The whole grid, padding included, becomes one cell of the outer table.
        table.AddCell(t2)

        ' Issuer and receiver sit side by side: 284 + 4 + 284 = 572. The middle column is a
        ' borderless white spacer.
        Dim t = NewPdfTable(572, {284, 4, 284}, 7, 0, False)
        ' The three cells of t are always added in the order issuer, spacer, receiver, one per
        ' column. Each branch below adds exactly one cell whether or not Emisor or Receptor is
        ' present, so t always holds exactly one row.
        With t
            ' When Emisor is Nothing, none of the address fields or catalog lookups below are
            ' touched, and only an empty cell takes the issuer's place.
            If c.Complemento.ComercioExterior.Emisor IsNot Nothing Then
                ' Two-column label/value table, 70 + 214 = 284, matching its slot in the parent
                ' table.
                Dim tEmisor As iTextSharp.text.pdf.PdfPTable = NewPdfTable(284, {70, 214}, 0, 0, False)
                ' tEmisor keeps no count and adds no padding. Each present field adds a label cell
                ' and a value cell, so with two columns every pair closes its own row and the
                ' table never ends on a partial row.
                With tEmisor
                    ' The title passes tEmisor's .NumberOfColumns, which is 2 here, where the grid
                    ' title passed 4, so it spans the full issuer table in both cases.
                    .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "EMISOR", "EMISOR"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                    ' CURP has a fixed label in both languages and no lookup. After it, the
                    ' address parts follow in a fixed order: street, exterior and interior
                    ' numbers, colonia, localidad, reference, municipio, state, country and postal
                    ' code. Only the non-empty ones get a row.
                    If CStr2(c.Complemento.ComercioExterior.Emisor.Curp, "") <> "" Then
                        .AddCell(TextCell("CURP", 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(c.Complemento.ComercioExterior.Emisor.Curp, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If
                    ' Domicilio is read without a null test, so this block expects an address
                    ' whenever Emisor is present.
                    If CStr2(c.Complemento.ComercioExterior.Emisor.Domicilio.Calle, "") <> "" Then
                        .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Calle", "Street"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(c.Complemento.ComercioExterior.Emisor.Domicilio.Calle, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If
                    If CStr2(c.Complemento.ComercioExterior.Emisor.Domicilio.NumeroExterior, "") <> "" Then
                        .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Número Exterior", "No. Exterior"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(c.Complemento.ComercioExterior.Emisor.Domicilio.NumeroExterior, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If
                    If CStr2(c.Complemento.ComercioExterior.Emisor.Domicilio.NumeroInterior, "") <> "" Then
                        .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Número Interior", "No. Interior"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(c.Complemento.ComercioExterior.Emisor.Domicilio.NumeroInterior, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If
                    If CStr2(c.Complemento.ComercioExterior.Emisor.Domicilio.Colonia, "") <> "" Then
                        .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Colonia", "Colony"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        ' Each lookup pairs a code with its parent. Colonia is paired with the
                        ' postal code, and localidad and municipio with the state. When nothing
                        ' matches, only the bare code is printed.
                        Dim Colonia = DBCatalogos.GetColonia(c.Complemento.ComercioExterior.Emisor.Domicilio.Colonia, c.Complemento.ComercioExterior.Emisor.Domicilio.CodigoPostal)
                        ' The colonia name comes from Nombre_del_asentamiento, not from the
                        ' Descripcion field used by most of the other catalogs in this method.
                        If Colonia IsNot Nothing Then
                            .AddCell(TextCell(c.Complemento.ComercioExterior.Emisor.Domicilio.Colonia & " - " & Colonia.Nombre_del_asentamiento, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            .AddCell(TextCell(c.Complemento.ComercioExterior.Emisor.Domicilio.Colonia, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                    End If
                    If CStr2(c.Complemento.ComercioExterior.Emisor.Domicilio.Localidad, "") <> "" Then
                        .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Localidad", "Location"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        ' Localidad is looked up together with the state code. A localidad code
                        ' under an empty or different Estado therefore finds no entry, and the
                        ' cell prints the bare code.
                        Dim Localidad = DBCatalogos.GetLocalidad(c.Complemento.ComercioExterior.Emisor.Domicilio.Localidad, c.Complemento.ComercioExterior.Emisor.Domicilio.Estado)
                        If Localidad IsNot Nothing Then
                            .AddCell(TextCell(c.Complemento.ComercioExterior.Emisor.Domicilio.Localidad & " - " & Localidad.Descripcion, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            .AddCell(TextCell(c.Complemento.ComercioExterior.Emisor.Domicilio.Localidad, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                    End If
                    If CStr2(c.Complemento.ComercioExterior.Emisor.Domicilio.Referencia, "") <> "" Then
                        .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Referencia", "Reference"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(c.Complemento.ComercioExterior.Emisor.Domicilio.Referencia, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If
                    If CStr2(c.Complemento.ComercioExterior.Emisor.Domicilio.Municipio, "") <> "" Then
                        Dim Municipio = DBCatalogos.GetMunicipio(c.Complemento.ComercioExterior.Emisor.Domicilio.Municipio, c.Complemento.ComercioExterior.Emisor.Domicilio.Estado)
                        Dim MunicipioD As String = If(Municipio IsNot Nothing, Municipio.Descripcion, "")
                        .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Municipio", "City"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        ' An unknown municipio, or one with an empty description, prints only the
                        ' code, without the " - " separator.
                        If MunicipioD <> "" Then
                            .AddCell(TextCell(c.Complemento.ComercioExterior.Emisor.Domicilio.Municipio & " - " & MunicipioD, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            .AddCell(TextCell(c.Complemento.ComercioExterior.Emisor.Domicilio.Municipio, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                    End If
                    If CStr2(c.Complemento.ComercioExterior.Emisor.Domicilio.Estado, "") <> "" Then
                        .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Estado", "State"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        ' Estado is looked up by its code alone, with no country, and its name
                        ' comes from Nombre_del_estado. For the issuer, any match is shown,
                        ' whatever Pais holds.
                        Dim Estado = DBCatalogos.GetEstado(c.Complemento.ComercioExterior.Emisor.Domicilio.Estado)
                        If Estado IsNot Nothing Then
                            .AddCell(TextCell(c.Complemento.ComercioExterior.Emisor.Domicilio.Estado & " - " & Estado.Nombre_del_estado, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            .AddCell(TextCell(c.Complemento.ComercioExterior.Emisor.Domicilio.Estado, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                    End If
                    If CStr2(c.Complemento.ComercioExterior.Emisor.Domicilio.Pais, "") <> "" Then
                        .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "País", "Country"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        ' The country cell shows the code plus Descripcion when GetPais finds it,
                        ' and otherwise the code alone.
                        Dim Pais = DBCatalogos.GetPais(c.Complemento.ComercioExterior.Emisor.Domicilio.Pais)
                        If Pais IsNot Nothing Then
                            .AddCell(TextCell(c.Complemento.ComercioExterior.Emisor.Domicilio.Pais & " - " & Pais.Descripcion, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            .AddCell(TextCell(c.Complemento.ComercioExterior.Emisor.Domicilio.Pais, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                    End If
                    ' The postal code is printed as given. Within this block it is also used as
                    ' the second key of the colonia lookup above.
                    If CStr2(c.Complemento.ComercioExterior.Emisor.Domicilio.CodigoPostal, "") <> "" Then
                        .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Código Postal", "ZIP Code"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(c.Complemento.ComercioExterior.Emisor.Domicilio.CodigoPostal, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If
                End With
                ' The finished issuer table becomes the first cell of t and fills the 284-wide
                ' left column.
                .AddCell(tEmisor)
            Else
                ' An empty cell stands in for a missing issuer so the spacer and receiver still
                ' land in the second and third columns.
                .AddCell(TextCell("", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If

            ' The spacer passes 0 where the other cells pass bordes, and it uses fixed BLACK,
            ' WHITE and GRAY rather than layout colors, so the borders option never changes it.
            .AddCell(TextCell("", 0, 7, 0, BLACK, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))

            ' The receiver block mirrors the issuer block, but it has no CURP row. It opens with
            ' the foreign tax id and adds country tests to the colonia, localidad, municipio and
            ' state lookups.
            If c.Complemento.ComercioExterior.Receptor IsNot Nothing Then
                Dim tReceptor As iTextSharp.text.pdf.PdfPTable = NewPdfTable(284, {70, 214}, 0, 0, False)
                With tReceptor
                    .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "RECEPTOR", "RECEPTOR"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                    ' The tax id label is the same fixed text in both languages.
                    If CStr2(c.Complemento.ComercioExterior.Receptor.NumRegIdTrib, "") <> "" Then
                        .AddCell(TextCell("Num. Reg. Id Trib.", 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(c.Complemento.ComercioExterior.Receptor.NumRegIdTrib, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If
                    ' Same expectation as the issuer: Domicilio must be set whenever Receptor is
                    ' present.
                    If CStr2(c.Complemento.ComercioExterior.Receptor.Domicilio.Calle, "") <> "" Then
                        .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Calle", "Street"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(c.Complemento.ComercioExterior.Receptor.Domicilio.Calle, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If
                    If CStr2(c.Complemento.ComercioExterior.Receptor.Domicilio.NumeroExterior, "") <> "" Then
                        .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Número Exterior", "No. Exterior"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(c.Complemento.ComercioExterior.Receptor.Domicilio.NumeroExterior, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If
                    If CStr2(c.Complemento.ComercioExterior.Receptor.Domicilio.NumeroInterior, "") <> "" Then
                        .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Número Interior", "No. Interior"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(c.Complemento.ComercioExterior.Receptor.Domicilio.NumeroInterior, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If
                    If CStr2(c.Complemento.ComercioExterior.Receptor.Domicilio.Colonia, "") <> "" Then
                        .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Colonia", "Colony"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        ' GetColonia is called even when the receiver's country is not MEX. In
                        ' that case its result is simply not used by the test that follows.
                        Dim Colonia = DBCatalogos.GetColonia(c.Complemento.ComercioExterior.Receptor.Domicilio.Colonia, c.Complemento.ComercioExterior.Receptor.Domicilio.CodigoPostal)
                        ' For the receiver, a catalog name is appended only when the address
                        ' country is MEX. The same test guards the localidad and municipio lookups
                        ' below. Any other country, or a code with no catalog entry, prints the
                        ' value as given. The issuer block above applies no country test.
                        If Colonia IsNot Nothing AndAlso c.Complemento.ComercioExterior.Receptor.Domicilio.Pais = "MEX" Then
                            .AddCell(TextCell(c.Complemento.ComercioExterior.Receptor.Domicilio.Colonia & " - " & Colonia.Nombre_del_asentamiento, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            .AddCell(TextCell(c.Complemento.ComercioExterior.Receptor.Domicilio.Colonia, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                    End If
                    If CStr2(c.Complemento.ComercioExterior.Receptor.Domicilio.Localidad, "") <> "" Then
                        .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Localidad", "Location"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        ' The localidad lookup still keys on the state code, and the MEX test
                        ' below decides whether its Descripcion is shown.
                        Dim Localidad = DBCatalogos.GetLocalidad(c.Complemento.ComercioExterior.Receptor.Domicilio.Localidad, c.Complemento.ComercioExterior.Receptor.Domicilio.Estado)
                        If Localidad IsNot Nothing AndAlso c.Complemento.ComercioExterior.Receptor.Domicilio.Pais = "MEX" Then
                            .AddCell(TextCell(c.Complemento.ComercioExterior.Receptor.Domicilio.Localidad & " - " & Localidad.Descripcion, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            .AddCell(TextCell(c.Complemento.ComercioExterior.Receptor.Domicilio.Localidad, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                    End If
                    If CStr2(c.Complemento.ComercioExterior.Receptor.Domicilio.Referencia, "") <> "" Then
                        .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Referencia", "Reference"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(c.Complemento.ComercioExterior.Receptor.Domicilio.Referencia, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If
                    If CStr2(c.Complemento.ComercioExterior.Receptor.Domicilio.Municipio, "") <> "" Then
                        Dim Municipio = DBCatalogos.GetMunicipio(c.Complemento.ComercioExterior.Receptor.Domicilio.Municipio, c.Complemento.ComercioExterior.Receptor.Domicilio.Estado)
                        Dim MunicipioD As String = If(Municipio IsNot Nothing, Municipio.Descripcion, "")
                        .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Municipio", "City"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        ' Both conditions must hold for the name to appear: a non-empty
                        ' description and Pais equal to "MEX". An empty description prints the
                        ' bare code even for MEX.
                        If MunicipioD <> "" AndAlso c.Complemento.ComercioExterior.Receptor.Domicilio.Pais = "MEX" Then
                            .AddCell(TextCell(c.Complemento.ComercioExterior.Receptor.Domicilio.Municipio & " - " & MunicipioD, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            .AddCell(TextCell(c.Complemento.ComercioExterior.Receptor.Domicilio.Municipio, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                    End If
                    If CStr2(c.Complemento.ComercioExterior.Receptor.Domicilio.Estado, "") <> "" Then
                        .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Estado", "State"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        ' GetEstado takes only the state code. The country test below is therefore
                        ' the only thing that stops a foreign address from showing a catalog state
                        ' name.
                        Dim Estado = DBCatalogos.GetEstado(c.Complemento.ComercioExterior.Receptor.Domicilio.Estado)
                        ' Shows the state name only when a catalog entry exists and the receiver's
                        ' country is MEX, CAN or USA. The negated test reads as "country is MEX or
                        ' CAN", and the OrElse adds USA. Any other country prints the state code
                        ' as given.
                        If Estado IsNot Nothing AndAlso (Not (c.Complemento.ComercioExterior.Receptor.Domicilio.Pais <> "MEX" AndAlso c.Complemento.ComercioExterior.Receptor.Domicilio.Pais <> "CAN") OrElse c.Complemento.ComercioExterior.Receptor.Domicilio.Pais = "USA") Then
                            ' Example: Pais "CAN" with a state code found in the catalog prints
                            ' the code, " - " and the state name. Pais "FRA" prints only the code,
                            ' even when GetEstado returns an entry.
                            .AddCell(TextCell(c.Complemento.ComercioExterior.Receptor.Domicilio.Estado & " - " & Estado.Nombre_del_estado, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            .AddCell(TextCell(c.Complemento.ComercioExterior.Receptor.Domicilio.Estado, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                    End If
                    If CStr2(c.Complemento.ComercioExterior.Receptor.Domicilio.Pais, "") <> "" Then
                        .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "País", "Country"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        ' Country has no country test of its own. Any code that GetPais finds gets
                        ' its description, whatever the country is.
                        Dim Pais = DBCatalogos.GetPais(c.Complemento.ComercioExterior.Receptor.Domicilio.Pais)
                        If Pais IsNot Nothing Then
                            .AddCell(TextCell(c.Complemento.ComercioExterior.Receptor.Domicilio.Pais & " - " & Pais.Descripcion, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            .AddCell(TextCell(c.Complemento.ComercioExterior.Receptor.Domicilio.Pais, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                    End If
                    ' As for the issuer, the postal code is printed as given and also served as
                    ' the second key of the colonia lookup above.
                    If CStr2(c.Complemento.ComercioExterior.Receptor.Domicilio.CodigoPostal, "") <> "" Then
                        .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Código Postal", "ZIP Code"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(c.Complemento.ComercioExterior.Receptor.Domicilio.CodigoPostal, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If
                End With
                ' The receiver table fills the third column of t, after the spacer.
                .AddCell(tReceptor)
            Else
                ' An empty cell completes the row when there is no receiver.
                .AddCell(TextCell("", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
        End With

        ' t is added after the general grid. Its row therefore always follows that grid, even when
        ' both parties are missing, in which case it holds an empty cell, the spacer and another
        ' empty cell.
        table.AddCell(t)

        ' The owners, recipients and goods sections are left out entirely when their list is
        ' missing or empty.
        If c.Complemento.ComercioExterior.Propietario IsNot Nothing Then
            ' Count is read only inside the Nothing test. The nested Ifs keep Count from being
            ' read on a missing list.
            If c.Complemento.ComercioExterior.Propietario.Count > 0 Then
                ' Owner columns are tax id and fiscal residence, 286 each.
                Dim tPropietario As iTextSharp.text.pdf.PdfPTable = NewPdfTable(572, {286, 286}, 7, 0, False)
                With tPropietario
                    ' The heading rows are the title across both columns, then one label per
                    ' column. Each owner then adds exactly one row beneath them.
                    .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "PROPIETARIO", "OWNER"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                    .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Num. Reg. Id Trib.", "Num. Reg. Id Trib."), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Residencia Fiscal", "Official Residence"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    ' Owners print in list order. Duplicate entries are not merged, so each one
                    ' gets its own row.
                    For Each pro In c.Complemento.ComercioExterior.Propietario
                        ' An empty field still adds a blank cell, so every owner fills exactly one
                        ' two-column row.
                        If CStr2(pro.NumRegIdTrib, "") <> "" Then
                            .AddCell(TextCell(pro.NumRegIdTrib, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            .AddCell(TextCell("", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                        If CStr2(pro.ResidenciaFiscal, "") <> "" Then
                            ' Residencia Fiscal is printed as the raw value with no catalog
                            ' lookup, unlike the receiver's country cell above.
                            .AddCell(TextCell(pro.ResidenciaFiscal, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            .AddCell(TextCell("", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                    Next
                End With
                table.AddCell(tPropietario)
            End If
        End If

        If c.Complemento.ComercioExterior.Destinatario IsNot Nothing Then
            If c.Complemento.ComercioExterior.Destinatario.Count > 0 Then
                ' Recipient columns are name 110, tax id 80 and address 382, which add up to 572.
                Dim tDestinatario As iTextSharp.text.pdf.PdfPTable = NewPdfTable(572, {110, 80, 382}, 7, 0, False)
                With tDestinatario
                    ' The title spans all three columns. The three labels that follow make the
                    ' header row, and each recipient then adds one three-cell row in the same
                    ' order.
                    .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "DESTINATARIO", "ADDRESSEE"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                    .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Nombre", "Name"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Num. Reg. Id Trib.", "Num. Reg. Id Trib."), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Domicilio", "Address"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                    ' Each recipient produces exactly three cells: name, tax id and one combined
                    ' address cell. This matches the three header columns.
                    For Each d In c.Complemento.ComercioExterior.Destinatario
                        ' A new builder for each recipient, so the address cell holds only that
                        ' recipient's addresses.
                        Dim DestinatarioDomicilio As New Text.StringBuilder()
                        ' Name and tax id each add a cell even when empty, keeping the recipient
                        ' row in step with the three header cells.
                        If CStr2(d.Nombre, "") <> "" Then
                            .AddCell(TextCell(d.Nombre, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            .AddCell(TextCell("", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                        If CStr2(d.NumRegIdTrib, "") <> "" Then
                            .AddCell(TextCell(d.NumRegIdTrib, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            .AddCell(TextCell("", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                        ' A recipient with no Domicilio list, or an empty one, still gets its
                        ' third cell, because the builder stays empty and its trimmed text is an
                        ' empty string.
                        If d.Domicilio IsNot Nothing Then
                            If d.Domicilio.Count > 0 Then
                                For Each dd In d.Domicilio
                                    ' Each address is resolved field by field into display text
                                    ' first. FormatAddress then receives already-chosen names, or
                                    ' raw values where no name applies.
                                    Dim Colonia = DBCatalogos.GetColonia(dd.Colonia, dd.CodigoPostal)
                                    Dim ColoniaD = ""
                                    ' The same MEX rule as in the receiver block applies. For
                                    ' other countries, the colonia, localidad and municipio text
                                    ' is used as given.
                                    If Colonia IsNot Nothing AndAlso dd.Pais = "MEX" Then
                                        ColoniaD = Colonia.Nombre_del_asentamiento
                                    Else
                                        ' When there is no match, or the country is not MEX,
                                        ' ColoniaD is the raw colonia value from the address,
                                        ' which may be a code rather than a name.
                                        ColoniaD = dd.Colonia
                                    End If
                                    Dim Localidad = DBCatalogos.GetLocalidad(dd.Localidad, dd.Estado)
                                    Dim LocalidadD = ""
                                    If Localidad IsNot Nothing AndAlso dd.Pais = "MEX" Then
                                        LocalidadD = Localidad.Descripcion
                                    Else
                                        LocalidadD = dd.Localidad
                                    End If
                                    Dim EstadoD = ""
                                    ' Estado starts as Nothing and is assigned only in the first
                                    ' branch of the test below.
                                    Dim Estado As DBCatalogos.c_Estado = Nothing
                                    ' GetEstados tells whether the catalog holds states for this
                                    ' country. If it does, the code goes through GetEstado and
                                    ' falls back to the raw code when no entry matches. If it does
                                    ' not, the raw state text is printed.
                                    If DBCatalogos.GetEstados(dd.Pais).Count > 0 Then
                                        ' GetEstado receives only dd.Estado. Tying the lookup to
                                        ' this address's country happens solely through the
                                        ' GetEstados(dd.Pais) test above. Example: for a country
                                        ' with catalog states, a matching code prints its
                                        ' Nombre_del_estado.
                                        Estado = DBCatalogos.GetEstado(dd.Estado)
                                        If Estado IsNot Nothing Then
                                            EstadoD = Estado.Nombre_del_estado
                                        Else
                                            EstadoD = dd.Estado
                                        End If
                                    Else
                                        If Estado IsNot Nothing AndAlso (Not (dd.Pais <> "MEX" AndAlso dd.Pais <> "USA") OrElse dd.Pais = "CAN") Then
                                            EstadoD = Estado.Nombre_del_estado
                                        Else
                                            EstadoD = dd.Estado
                                        End If
                                    End If
                                    ' Municipio, like localidad, is looked up with the state code,
                                    ' and its description is used only when the country is MEX.
                                    Dim Municipio = DBCatalogos.GetMunicipio(dd.Municipio, dd.Estado)
                                    Dim MunicipioD = ""
                                    If Municipio IsNot Nothing AndAlso dd.Pais = "MEX" Then
                                        MunicipioD = Municipio.Descripcion
                                    Else
                                        MunicipioD = dd.Municipio
                                    End If
                                    ' The country description is empty when the code is not in the
                                    ' catalog, and the address is then formatted without it.
                                    Dim Pais = DBCatalogos.GetPais(dd.Pais)
                                    Dim PaisD = ""
                                    ' When GetPais finds nothing, PaisD stays empty and that empty
                                    ' text is what FormatAddress receives for the country.
                                    If Pais IsNot Nothing Then PaisD = Pais.Descripcion
                                    ' Each address is preceded by a line break so several
                                    ' addresses stack in one cell, and the Trim below drops the
                                    ' leading break. Example: addresses A and B build newline, A,
                                    ' newline, B, which prints as A on one line and B on the next.
                                    DestinatarioDomicilio.AppendLine().Append(FormatAddress(dd.Calle, dd.NumeroExterior, dd.NumeroInterior, ColoniaD, LocalidadD, dd.Referencia, dd.CodigoPostal, MunicipioD, EstadoD, PaisD, ""))
                                Next
                            End If
                        End If
                        ' One cell holds all of that recipient's addresses in the third column.
                        .AddCell(TextCell(DestinatarioDomicilio.ToString().Trim(), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    Next
                End With
                table.AddCell(tDestinatario)
            End If
        End If

        If c.Complemento.ComercioExterior.Mercancias IsNot Nothing Then
            ' The goods table is built only for a non-empty list. Its title spans all seven
            ' columns and the seven label cells form the header row.
            If c.Complemento.ComercioExterior.Mercancias.Count > 0 Then
                ' Goods columns add up to 572: 70 + 80 + 132 + 70 + 70 + 80 + 70. Each goods row
                ' must add its cells in the same order as the header row below.
                Dim tMercancias As iTextSharp.text.pdf.PdfPTable = NewPdfTable(572, {70, 80, 132, 70, 70, 80, 70}, 7, 0, False)
                With tMercancias
                    .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "MERCANCÍAS", "GOODS"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                    .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "No. Identificación", "Identification No."), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Fracción Arancelaria", "Fraction Tariff"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Descrip. Específicas", "Specific Descriptions"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Cant. Aduana", "Quantity Customs"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Unidad Aduana", "Unit Customs"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    ' The two money headers pass 2 as the second argument, as do their printed
                    ' values below. Every other header and value cell passes 0 there.
                    .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Valor Unitario Aduana", "Unit Price Customs"), 2, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(IIf(Me.Lang = LangSel.SPA, "Valor Dolares", "Value Dollars"), 2, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    ' Goods print one row each in list order. Every branch below adds exactly one
                    ' cell per column, so each item fills exactly seven cells and rows never
                    ' drift.
                    For Each m In c.Complemento.ComercioExterior.Mercancias
                        ' A new builder for each goods row, so descriptions from one row never
                        ' carry into the next.
                        Dim MercanciaDescripcionesEspecificas As New Text.StringBuilder()
                        ' An empty identification number still adds a blank cell, which holds the
                        ' first column for this item.
                        If CStr2(m.NoIdentificacion, "") <> "" Then
                            .AddCell(TextCell(m.NoIdentificacion, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            .AddCell(TextCell("", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                        ' The tariff lookup runs before the emptiness check. An empty code gives a
                        ' blank cell, and a code missing from the catalog prints as "code - " with
                        ' nothing after the dash. UnidadAduana below follows the same pattern.
                        Dim FraccionArancelaria = DBCatalogos.GetFraccionArancelaria(m.FraccionArancelaria)
                        Dim FraccionArancelariaD = ""
                        If FraccionArancelaria IsNot Nothing Then FraccionArancelariaD = FraccionArancelaria.Descripcion
                        If CStr2(m.FraccionArancelaria, "") <> "" Then
                            .AddCell(TextCell(m.FraccionArancelaria & " - " & FraccionArancelariaD, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            .AddCell(TextCell("", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                        ' Every branch adds exactly one cell, empty when there are no specific
                        ' descriptions. This keeps the seven columns aligned for the next goods
                        ' row.
                        If m.DescripcionesEspecificas IsNot Nothing Then
                            ' Count is read only after the Nothing test. All three branches add
                            ' the same trimmed builder text, which is empty unless descriptions
                            ' were appended in the loop.
                            If m.DescripcionesEspecificas.Count > 0 Then
                                For Each de In m.DescripcionesEspecificas
                                    With MercanciaDescripcionesEspecificas
                                        ' Each description set starts with its own "Details:"
                                        ' header and lists only its non-empty fields, each
                                        ' indented four spaces. Example: a set with only Modelo
                                        ' "A1" and NumeroSerie "9" gives "Details:", "    Model =
                                        ' A1" and "    Serial No. = 9" in English.
                                        .AppendLine().Append(IIf(Me.Lang = LangSel.SPA, "Detalles:", "Details:"))
                                        ' Each field is appended only when CStr2 gives non-empty
                                        ' text. A description set whose four fields are all empty
                                        ' therefore still shows its header line alone.
                                        If CStr2(de.Marca, "") <> "" Then .AppendLine().Append("    ").Append(IIf(Me.Lang = LangSel.SPA, "Marca", "Brand")).Append(" = ").Append(de.Marca)
                                        If CStr2(de.Modelo, "") <> "" Then .AppendLine().Append("    ").Append(IIf(Me.Lang = LangSel.SPA, "Modelo", "Model")).Append(" = ").Append(de.Modelo)
                                        If CStr2(de.SubModelo, "") <> "" Then .AppendLine().Append("    ").Append(IIf(Me.Lang = LangSel.SPA, "Sub Modelo", "Sub Model")).Append(" = ").Append(de.SubModelo)
                                        If CStr2(de.NumeroSerie, "") <> "" Then .AppendLine().Append("    ").Append(IIf(Me.Lang = LangSel.SPA, "Número Serie", "Serial No.")).Append(" = ").Append(de.NumeroSerie)
                                    End With
                                Next
                                ' Trim removes the line break that comes before the first header.
                                ' With two description sets, the second header starts on its own
                                ' line right after the last field of the first set.
                                .AddCell(TextCell(MercanciaDescripcionesEspecificas.ToString().Trim(), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Else
                                ' This branch is reached for an empty list. The builder is still
                                ' empty, so the cell is blank.
                                .AddCell(TextCell(MercanciaDescripcionesEspecificas.ToString().Trim(), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                        Else
                            ' This branch is reached when DescripcionesEspecificas is Nothing, and
                            ' it also yields a blank cell.
                            .AddCell(TextCell(MercanciaDescripcionesEspecificas.ToString().Trim(), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                        ' -1 marks an absent quantity, and a blank cell still fills its column.
                        ' The quantity passes 3 as the digit count with no symbol.
                        If m.CantidadAduana <> -1 Then
                            ' The customs quantity always uses 3 digits, whatever DecimalDigits
                            ' holds.
                            .AddCell(TextCell(Dec2Str(m.CantidadAduana, 3, "", False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            .AddCell(TextCell("", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                        Dim UnidadAduana = DBCatalogos.GetUnidadAduana(m.UnidadAduana)
                        Dim UnidadAduanaD = ""
                        If UnidadAduana IsNot Nothing Then UnidadAduanaD = UnidadAduana.Descripcion
                        If CStr2(m.UnidadAduana, "") <> "" Then
                            ' Example: a unit code found by GetUnidadAduana prints as the code, "
                            ' - ", and the catalog description in the sixth-from-left customs unit
                            ' column.
                            .AddCell(TextCell(m.UnidadAduana & " - " & UnidadAduanaD, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            .AddCell(TextCell("", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                        ' Unit value and dollar value use DecimalDigits and the "$" forced at the
                        ' top. -1 leaves a blank cell in place.
                        If m.ValorUnitarioAduana <> -1 Then
                            .AddCell(TextCell(Dec2Str(m.ValorUnitarioAduana, DecimalDigits, CurrencySymbol, False), 2, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            ' The blank fallback passes 0 as the second argument, while printed
                            ' amounts in this column pass 2.
                            .AddCell(TextCell("", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                        ' ValorDolares is the seventh and last cell of the item, so the next item
                        ' starts a fresh row.
                        If m.ValorDolares <> -1 Then
                            .AddCell(TextCell(Dec2Str(m.ValorDolares, DecimalDigits, CurrencySymbol, False), 2, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            .AddCell(TextCell("", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                    Next
                End With
                ' Goods are the last section added, so they sit at the bottom of the outer table.
                table.AddCell(tMercancias)
            End If
        End If

        ' Restores the symbol replaced at the top. It must stay after the last Dec2Str call that
        ' is meant to print with "$".
        CurrencySymbol = oldCurrencySymbol

        ' The returned table always holds at least two cells, the general grid and the
        ' issuer/receiver row. The owners, recipients and goods tables are added after them when
        ' present, for up to five single-column cells.
        Return table
    End Function

End Class
