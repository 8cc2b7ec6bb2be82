' Renders three CFDI 4.0 complements of a Comprobante40 as iTextSharp tables for the invoice PDF:
' construction partial services, payment in kind, and used vehicle. Each method reads its own node
' under c.Complemento and works out the border style once from
' PDFLayout.ComplementosEtiquetas.Bordes. It then adds a title cell followed by label and value
' cells, choosing Spanish or English text from Lang. Titles take the ComplementosEtiquetasTitulos
' colors and ordinary cells the ComplementosEtiquetas colors. The methods share no state with one
' another beyond the class's layout, language and currency settings, so they can be called in any
' order; each returns a new table for its caller to place.
Imports System.Text
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class PDF40

#Region "Properties"

#End Region

#Region "Other Functions"

    ''' <summary>
    ''' Lays the section out as headings over values: one row holds both labels, and the next row
    ''' holds the permit number and the address. This differs from the other two methods, which put
    ''' each label beside its value. The node c.Complemento.parcialesconstruccion is read directly,
    ''' so the caller must only call this when that complement exists.
    ''' </summary>
    Private Function GetPdfParcialesConstruccion(c As CFDI4_0.Comprobante40) As PdfPTable
        ' Worked out once so that the title and every label and value cell share the same border
        ' setting.
        Dim Borders As Integer = If(PDFLayout.ComplementosEtiquetas.Bordes = True, ALLBORDERS, NOBORDERS)
        ' Two columns whose widths of 100 and 472 add up to the 572 total width. The narrow column
        ' takes the permit number and the wide one takes the address.
        Dim t As PdfPTable = NewPdfTable(572, New Single() {100, 472}, 0, 0, False)
#Region "Servicios Parciales de Construcción"
        With t
            ' The title receives the table's column count as its last argument, while ordinary
            ' cells receive 1. This is what lets the title stand alone on the first row above the
            ' two-column rows.
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "SERVICIOS PARCIALES DE CONSTRUCCIÓN", "CONSTRUCTION PARTIALS SERVICES"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

            ' iTextSharp fills a PdfPTable left to right and wraps after NumberOfColumns cells.
            ' These two labels therefore complete one row, and the two value cells added next land
            ' directly under them.
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "No. de Permiso o Autorización", "Permission or Authorization number"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Inmueble", "Property"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

            ' Unlike the optional fields in the other sections, the permit number is written with
            ' no emptiness check. The value row always gets its first cell whether or not the
            ' number is set.
            .AddCell(TextCell(c.Complemento.parcialesconstruccion.NumPerLicoAut, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            ' The address cell is only filled when Inmueble is set. A blank placeholder is added when
            ' it is missing.
            If Not c.Complemento.parcialesconstruccion.Inmueble Is Nothing Then
                ' Builds the address as one line from whichever parts are present, appending ", "
                ' before each part after the street.
                Dim sb1 As StringBuilder = New StringBuilder()
                With sb1
                    If CStr2(c.Complemento.parcialesconstruccion.Inmueble.Calle, "") <> "" Then
                        ' The street is preceded by a line break rather than a comma. For example,
                        ' Calle "Reforma", NoExterior "10" and CodigoPostal "06600" first give a
                        ' line break followed by "Reforma, 10, 06600". The Trim below then removes
                        ' that leading break.
                        .AppendLine().Append(c.Complemento.parcialesconstruccion.Inmueble.Calle)
                    End If
                    If CStr2(c.Complemento.parcialesconstruccion.Inmueble.NoExterior, "") <> "" Then
                        .Append(", ").Append(CStr2(c.Complemento.parcialesconstruccion.Inmueble.NoExterior, ""))
                    End If
                    If CStr2(c.Complemento.parcialesconstruccion.Inmueble.NoInterior, "") <> "" Then
                        .Append(", ").Append(CStr2(c.Complemento.parcialesconstruccion.Inmueble.NoInterior, ""))
                    End If
                    If CStr2(c.Complemento.parcialesconstruccion.Inmueble.Colonia, "") <> "" Then
                        .Append(", ").Append(CStr2(c.Complemento.parcialesconstruccion.Inmueble.Colonia, ""))
                    End If
                    If CStr2(c.Complemento.parcialesconstruccion.Inmueble.Localidad, "") <> "" Then
                        .Append(", ").Append(CStr2(c.Complemento.parcialesconstruccion.Inmueble.Localidad, ""))
                    End If
                    If CStr2(c.Complemento.parcialesconstruccion.Inmueble.Referencia, "") <> "" Then
                        .Append(", ").Append(CStr2(c.Complemento.parcialesconstruccion.Inmueble.Referencia, ""))
                    End If
                    If CStr2(c.Complemento.parcialesconstruccion.Inmueble.Municipio, "") <> "" Then
                        .Append(", ").Append(CStr2(c.Complemento.parcialesconstruccion.Inmueble.Municipio, ""))
                    End If
                    If CStr2(c.Complemento.parcialesconstruccion.Inmueble.Estado, "") <> "" Then
                        ' Estado is printed as the Descripcion of the catalog entry that
                        ' DBCatalogos.GetEntidadFederativa returns for the stored value, not as
                        ' the raw value. This makes it the only address part that depends on a
                        ' catalog lookup.
                        Dim estado As String = DBCatalogos.GetEntidadFederativa(c.Complemento.parcialesconstruccion.Inmueble.Estado).Descripcion
                        .Append(", ").Append(estado)
                    End If
                    If CStr2(c.Complemento.parcialesconstruccion.Inmueble.CodigoPostal, "") <> "" Then
                        .Append(", ").Append(CStr2(c.Complemento.parcialesconstruccion.Inmueble.CodigoPostal, ""))
                    End If
                End With
                ' Trim strips the line break that was added before the street, along with any
                ' outer whitespace, so the cell text starts with the first address part.
                .AddCell(TextCell(sb1.ToString().Trim(), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            Else
                ' A single-space cell keeps the value row at two cells, so the row is complete and
                ' stays aligned under the two labels.
                .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
        End With
#End Region
        ' The table always holds the title and exactly two rows of two cells, whatever the
        ' complement contains.
        Return t
    End Function

    ''' <summary>
    ''' Adds a label and value row for each payment-in-kind field that is not empty, in a fixed
    ''' order. A missing field drops both its cells, so every row stays a complete pair. For
    ''' example, if only CvePIC and PzaArtNombre are set, the table has the title and two rows. If
    ''' all five fields are empty, only the title remains.
    ''' </summary>
    Private Function GetPdfPagoEnEspecie(c As CFDI4_0.Comprobante40) As PdfPTable
        Dim Borders As Integer = If(PDFLayout.ComplementosEtiquetas.Bordes = True, ALLBORDERS, NOBORDERS)
        ' Uses the same 100/472 two-column grid as the construction section, so both sections line
        ' up when placed one after the other.
        Dim t As PdfPTable = NewPdfTable(572, New Single() {100, 472}, 0, 0, False)
#Region "Pago en Especie"
        With t
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "PAGO EN ESPECIE", "PAYMENT IN KIND"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
            ' CStr2 with a default of "" turns a missing value into empty text, so a field that is
            ' absent and a field that is empty are both skipped.
            If CStr2(c.Complemento.PagoEnEspecie.CvePIC, "") <> "" Then
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Cve PIC", "PIC Key"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(c.Complemento.PagoEnEspecie.CvePIC, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
            ' Each guarded block adds exactly two cells. That keeps a label in the narrow column
            ' and its value in the wide one on the same row.
            If CStr2(c.Complemento.PagoEnEspecie.FolioSolDon, "") <> "" Then
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Folio de la Solicitud de Donación", "Folio of the Donation Request"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(c.Complemento.PagoEnEspecie.FolioSolDon, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
            If CStr2(c.Complemento.PagoEnEspecie.PzaArtNombre, "") <> "" Then
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Nombre Pieza Arte", "Name Art Piece"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(c.Complemento.PagoEnEspecie.PzaArtNombre, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
            If CStr2(c.Complemento.PagoEnEspecie.PzaArtTecn, "") <> "" Then
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Técnica Pieza Arte", "Art Piece Technique"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(c.Complemento.PagoEnEspecie.PzaArtTecn, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
            ' The production year is written as the text stored in the complement, with no date or
            ' number formatting.
            If CStr2(c.Complemento.PagoEnEspecie.PzaArtAProd, "") <> "" Then
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Año Producción Pieza Arte", "Art Piece Production Year"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(c.Complemento.PagoEnEspecie.PzaArtAProd, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
            If CStr2(c.Complemento.PagoEnEspecie.PzaArtDim, "") <> "" Then
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Dimensiones Pieza Arte", "Art Piece Dimensions"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(c.Complemento.PagoEnEspecie.PzaArtDim, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
        End With
#End Region
        Return t
    End Function

    ''' <summary>
    ''' Builds an outer table that holds two nested tables, each added as a single cell: first the
    ''' vehicle detail rows, then the customs entries. Nesting lets the two parts use different
    ''' column grids: two columns for the details and three for the customs entries. The node
    ''' c.Complemento.VehiculoUsado is read directly and must exist.
    ''' </summary>
    Private Function GetPdfVehiculoUsado(c As CFDI4_0.Comprobante40) As PdfPTable
        Dim Borders As Integer = If(PDFLayout.ComplementosEtiquetas.Bordes = True, ALLBORDERS, NOBORDERS)
        Dim t As PdfPTable = NewPdfTable(572, Nothing, 0, 0, False)

        With t
#Region "Vehículo Usado"

            ' Detail table with the same 100/472 label-beside-value grid as the other sections.
            ' Each field that is present adds one complete row.
            Dim B As PdfPTable = NewPdfTable(572, New Single() {100, 472}, 0, 0, False)
            ' Declared here but only created once the detail table is finished and added.
            Dim IA As PdfPTable
            With B
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "VEHÍCULO USADO", "USED VEHICLE"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                ' The two amounts and the value are checked through their CStr2 text, then
                ' formatted with Dec2Str using the class's DecimalDigits and CurrencySymbol. The
                ' formatting is meant to make them read as money, while the other fields are
                ' printed as stored.
                If CStr2(c.Complemento.VehiculoUsado.montoAdquisicion, "") <> "" Then
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Monto Adquisición", "Acquisition Amount"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(Dec2Str(c.Complemento.VehiculoUsado.montoAdquisicion, DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If

                If CStr2(c.Complemento.VehiculoUsado.montoEnajenacion, "") <> "" Then
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Monto Enajenación", "Alienation Mmount"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(Dec2Str(c.Complemento.VehiculoUsado.montoEnajenacion, DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If

                ' Key, brand, type, model, engine number, serial number and NIV are copied as
                ' text. Each is skipped, with its label, when empty.
                If CStr2(c.Complemento.VehiculoUsado.claveVehicular, "") <> "" Then
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Clave Vehicular", "Vehicle Key"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(c.Complemento.VehiculoUsado.claveVehicular, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If

                If CStr2(c.Complemento.VehiculoUsado.marca, "") <> "" Then
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Marca", "Brand"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(c.Complemento.VehiculoUsado.marca, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If

                If CStr2(c.Complemento.VehiculoUsado.tipo, "") <> "" Then
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo", "Type"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(c.Complemento.VehiculoUsado.tipo, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If

                If CStr2(c.Complemento.VehiculoUsado.modelo, "") <> "" Then
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Modelo", "Model"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(c.Complemento.VehiculoUsado.modelo, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If

                If CStr2(c.Complemento.VehiculoUsado.numeroMotor, "") <> "" Then
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Número Motor", "Motor Number"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(c.Complemento.VehiculoUsado.numeroMotor, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If

                If CStr2(c.Complemento.VehiculoUsado.numeroSerie, "") <> "" Then
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Número Serie", "Serial No."), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(c.Complemento.VehiculoUsado.numeroSerie, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If


                If CStr2(c.Complemento.VehiculoUsado.NIV, "") <> "" Then
                    ' The NIV label is the same in both languages, so the Lang check picks between
                    ' two identical strings.
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "NIV", "NIV"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(c.Complemento.VehiculoUsado.NIV, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If

                If CStr2(c.Complemento.VehiculoUsado.valor, "") <> "" Then
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Valor", "Value"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(Dec2Str(c.Complemento.VehiculoUsado.valor, DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
            End With
            ' The finished detail table becomes the outer table's first cell, so all its rows sit
            ' above the customs section.
            .AddCell(B)

            ' Customs grid of three columns with widths 100, 100 and 372, one column each for
            ' number, date and customs office. It is always created and added below, even when it
            ' ends up with no cells.
            IA = NewPdfTable(572, New Single() {100, 100, 372}, 7, 0, False)
            With IA
                ' Both a null list and an empty list leave the customs table without a title,
                ' headings or rows.
                If c.Complemento.VehiculoUsado.InformacionAduanera IsNot Nothing Then
                    If c.Complemento.VehiculoUsado.InformacionAduanera.Count > 0 Then
                        ' The title gets the column count as its last argument so it fills the
                        ' row, and the three headings that follow fill the next row.
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "INFORMACIÓN ADUANERA", "CUSTOMS INFORMATION"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Número", "Number"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Fecha", "Date"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "Aduana", "Customs"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        ' Each entry adds exactly three cells, one per column, using a single
                        ' space for any empty field. Every record therefore fills one whole row.
                        ' For example, an entry with a number and a customs office but no date
                        ' gives the number, a blank cell and the office.
                        For Each info As VehiculoUsadoInformacionAduanera In c.Complemento.VehiculoUsado.InformacionAduanera
                            If CStr2(info.numero, "") <> "" Then
                                .AddCell(TextCell(info.numero, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Else
                                .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                            ' The date is written as the text stored in the entry, with no
                            ' reformatting for language.
                            If CStr2(info.fecha, "") <> "" Then
                                .AddCell(TextCell(info.fecha, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Else
                                .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                            If CStr2(info.aduana, "") <> "" Then
                                .AddCell(TextCell(info.aduana, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Else
                                .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, Borders, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                        Next
                    End If
                End If
            End With
            ' The customs table becomes the outer table's second cell, below the details.
            .AddCell(IA)
#End Region
        End With
        ' The outer table always holds two cells: the detail table, which has at least its title,
        ' and the customs table, which may be empty.
        Return t
    End Function

#End Region

End Class
