Imports System.Text
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports CALNOFEN.DescargaDesk.CFDI3_3

Partial Public Class PDF33

#Region "Conceptos"
  ''' <summary>
  ''' Builds the concepts table: a title row, a header row, then one seven-cell row per concepto
  ''' with quantity, unit, identification number, description, unit price, discount and amount.
  ''' Labels follow Lang.
  ''' </summary>
  Private Function GetPdfConceptos(ByVal c As Comprobante33) As iTextSharp.text.pdf.PdfPTable
    Dim numColumnasConceptos As Integer = 4
    ' TieneNoIdentificacion and TieneDescuento together pick one of the four width sets below;
    ' neither flag changes how many cells a row adds.
    Dim TieneNoIdentificacion As Boolean = False
    ' One concepto with a non-empty NoIdentificacion is enough to show the column for every row,
    ' so the loop stops at the first one found. Rows without a value get an empty cell in that
    ' column.
    For Each item As Concepto In c.Conceptos
      If CStr2(item.NoIdentificacion, "") <> "" Then
        TieneNoIdentificacion = True
        numColumnasConceptos += 1
        Exit For
      End If
    Next
    ' Example: c.Descuento of -1 with a concepto whose Descuento is 5 keeps the discount column at
    ' zero width, so that row's 5 is still added as a cell but takes up no width on the page.
    Dim TieneDescuento As Boolean = False
    ' -1 marks an absent Descuento. Only the invoice-level value decides whether the discount
    ' column is visible; rows without their own discount still get a cell in it.
    If c.Descuento <> -1 Then
      TieneDescuento = True
      numColumnasConceptos += 1
    End If

    Dim tbl As PdfPTable
    ' The table always has seven columns, and every row adds exactly seven cells. A column is
    ' hidden by giving it zero width, not by leaving out its cells. Dropping a cell anywhere would
    ' shift every later cell into the wrong column.
    tbl = New PdfPTable(7)

    ' Every property set and AddCell inside this With block acts on tbl; cells fill its seven
    ' columns left to right and wrap to a new row after the seventh.
    With tbl
      ' 572 is the total that each width set below has to reach. With LockedWidth on, iTextSharp
      ' uses TotalWidth as the table's absolute width in points rather than as a percentage of the
      ' page.
      .TotalWidth = 572
      .LockedWidth = True


      ' The four branches cover every combination of the two flags. Each set of widths sums to
      ' 572, which matches TotalWidth: 40+70+0+322+70+0+70 = 572. When an optional column appears,
      ' its 70 is taken from Descripcion: 322 becomes 252 with one optional column and 182 with
      ' both.
      If TieneNoIdentificacion = False AndAlso TieneDescuento = False Then
        'Cantidad, Unidad, No Identificación, Descripcion, ValorUnitario, Descuento, Importe
        Dim width(6) As Integer
        ' Neither optional column: Descripcion keeps the whole 322 left after the five fixed
        ' columns, since 572 - 40 - 70 - 70 - 70 = 322.
        width(0) = 40 'Cantidad
        width(1) = 70 'Unidad
        width(2) = 0 'No Identificación
        width(3) = 322 'Descripcion
        width(4) = 70 'ValorUnitario
        width(5) = 0 'Descuento
        width(6) = 70 'Importe
        ' iTextSharp treats these as relative widths and scales them to TotalWidth; because the
        ' sum already equals 572, each value ends up as that column's width in points.
        .SetWidths(width)
      ElseIf TieneNoIdentificacion = False AndAlso TieneDescuento Then
        ' Discount only: 40+70+0+252+70+70+70 = 572, with Descuento taking its 70 from
        ' Descripcion.
        Dim width(6) As Integer
        width(0) = 40 'Cantidad
        width(1) = 70 'Unidad
        width(2) = 0 'No Identificación
        width(3) = 252 'Descripcion
        width(4) = 70 'ValorUnitario
        width(5) = 70 'Descuento
        width(6) = 70 'Importe
        .SetWidths(width)
      ElseIf TieneNoIdentificacion AndAlso TieneDescuento = False Then
        ' Identification only: 40+70+70+252+70+0+70 = 572. This mirrors the branch above, with the
        ' 70 moved from Descuento to No. Identificación.
        Dim width(6) As Integer
        width(0) = 40 'Cantidad
        width(1) = 70 'Unidad
        width(2) = 70 'No Identificación
        width(3) = 252 'Descripcion
        width(4) = 70 'ValorUnitario
        width(5) = 0 'Descuento
        width(6) = 70 'Importe
        .SetWidths(width)
      ElseIf TieneNoIdentificacion AndAlso TieneDescuento Then
        ' Both optional columns: 40+70+70+182+70+70+70 = 572, so Descripcion gives up 140 in
        ' total.
        Dim width(6) As Integer
        width(0) = 40 'Cantidad
        width(1) = 70 'Unidad
        width(2) = 70 'No Identificación
        width(3) = 182 'Descripcion
        width(4) = 70 'ValorUnitario
        width(5) = 70 'Descuento
        width(6) = 70 'Importe
        .SetWidths(width)
      End If

      ' Keep this value in step with the 7 added to TblConceptosHeight at the end. Changing only
      ' one of them makes the stored height disagree with the spacing actually used.
      .SpacingBefore = 7
      ' This lets the table break across pages when its rows do not fit on one page.
      .KeepTogether = False

      Dim bordes As Integer = 0

      ' Borders stay off unless the layout enables them. Title, header and body cells all use this
      ' same setting.
      If PDFLayout.Conceptos.Bordes Then bordes = ALLBORDERS

      ' The title cell spans all columns, including zero-width ones, so it fills one full row on
      ' its own.
      .AddCell(Me.TextCell(CStr(IIf(Lang = LangSel.SPA, "CONCEPTOS", "CONCEPTS")), ALIGN_CENTER, 7, FontStyle.Bold, PDFLayout.ConceptosTitulos.ColorNegrita, PDFLayout.ConceptosTitulos.ColorFondo, bordes, 1, PDFLayout.Conceptos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
      ' Header cells are added in the same column order the body rows use. Each one keeps the
      ' alignment of the body cells under it: right for the numeric columns, center for Unidad and
      ' No. Identificación, and left for the description.
      .AddCell(Me.TextCell(CStr(IIf(Lang = LangSel.SPA, "Cantidad", "Quantity")), ALIGN_RIGHT, 7, FontStyle.Bold, PDFLayout.ConceptosTitulos.ColorNegrita, PDFLayout.ConceptosTitulos.ColorFondo, bordes, 1, PDFLayout.Conceptos.ColorBorde, 2, 0, 2, 2, 1))
      .AddCell(Me.TextCell(CStr(IIf(Lang = LangSel.SPA, "Unidad", "Unit")), ALIGN_CENTER, 7, FontStyle.Bold, PDFLayout.ConceptosTitulos.ColorNegrita, PDFLayout.ConceptosTitulos.ColorFondo, bordes, 1, PDFLayout.Conceptos.ColorBorde, 2, 0, 2, 2, 1))
      ' The No. Identificación and Descuento header cells are added even when those columns have
      ' zero width, so the header row stays seven cells long.
      .AddCell(Me.TextCell(CStr(IIf(Lang = LangSel.SPA, "No. Identificación", "Identification No.")), ALIGN_CENTER, 7, FontStyle.Bold, PDFLayout.ConceptosTitulos.ColorNegrita, PDFLayout.ConceptosTitulos.ColorFondo, bordes, 1, PDFLayout.Conceptos.ColorBorde, 2, 0, 2, 2, 1))
      .AddCell(Me.TextCell(CStr(IIf(Lang = LangSel.SPA, "Descripción", "Description")), ALIGN_LEFT, 7, FontStyle.Bold, PDFLayout.ConceptosTitulos.ColorNegrita, PDFLayout.ConceptosTitulos.ColorFondo, bordes, 1, PDFLayout.Conceptos.ColorBorde, 2, 0, 2, 2, 1))
      .AddCell(Me.TextCell(CStr(IIf(Lang = LangSel.SPA, "Precio Unitario", "Unit Price")), ALIGN_RIGHT, 7, FontStyle.Bold, PDFLayout.ConceptosTitulos.ColorNegrita, PDFLayout.ConceptosTitulos.ColorFondo, bordes, 1, PDFLayout.Conceptos.ColorBorde, 2, 0, 2, 2, 1))
      .AddCell(Me.TextCell(CStr(IIf(Lang = LangSel.SPA, "Descuento", "Discount")), ALIGN_RIGHT, 7, FontStyle.Bold, PDFLayout.ConceptosTitulos.ColorNegrita, PDFLayout.ConceptosTitulos.ColorFondo, bordes, 1, PDFLayout.Conceptos.ColorBorde, 2, 0, 2, 2, 1))
      ' Importe is the seventh header cell, so the first concepto row starts on a new table row;
      ' with one header cell more or less, every body row would be shifted by one column.
      .AddCell(Me.TextCell(CStr(IIf(Lang = LangSel.SPA, "Importe", "Amount")), ALIGN_RIGHT, 7, FontStyle.Bold, PDFLayout.ConceptosTitulos.ColorNegrita, PDFLayout.ConceptosTitulos.ColorFondo, bordes, 1, PDFLayout.Conceptos.ColorBorde, 2, 0, 2, 2, 1))

      ' Declared once outside the loop and reassigned at the start of each row. Its text becomes
      ' the Descripcion cell only after every section below has appended to it.
      Dim descripcion As StringBuilder = Nothing

      ' With no conceptos, the table holds only the title row and the header row.
      For i As Integer = 0 To c.Conceptos.Count - 1
        ' A fresh builder for each row keeps one row's text from carrying into the next.
        descripcion = New StringBuilder
        'Cantidad
        .AddCell(Me.TextCell(Dec2Str(c.Conceptos(i).Cantidad, Me.DecimalDigits, "", False), ALIGN_RIGHT, 7, FontStyle.Normal, PDFLayout.Conceptos.ColorNormal, PDFLayout.Conceptos.ColorFondo, bordes, 1, PDFLayout.Conceptos.ColorBorde, 2, 0, 2, 2, 1))
        'Unidad
        Dim concat As String = c.Conceptos.Item(i).ClaveUnidad
        ' Unidad is optional; without it the cell shows ClaveUnidad alone.
        If Not String.IsNullOrEmpty(c.Conceptos(i).Unidad) Then
          ' Example: ClaveUnidad "K" with Unidad "U" gives "K - U"; with Unidad empty or Nothing,
          ' the cell shows just "K".
          concat = concat & " - " & c.Conceptos(i).Unidad
        End If
        .AddCell(Me.TextCell(concat, ALIGN_CENTER, 7, FontStyle.Normal, PDFLayout.Conceptos.ColorNormal, PDFLayout.Conceptos.ColorFondo, bordes, 1, PDFLayout.Conceptos.ColorBorde, 2, 0, 2, 2, 1))
        'No Identificación
        .AddCell(Me.TextCell(CStr2(c.Conceptos(i).NoIdentificacion, ""), ALIGN_CENTER, 7, FontStyle.Normal, PDFLayout.Conceptos.ColorNormal, PDFLayout.Conceptos.ColorFondo, bordes, 1, PDFLayout.Conceptos.ColorBorde, 2, 0, 2, 2, 1))
        'Descripcion
        descripcion.Append(Left2(c.Conceptos(i).Descripcion, 1000)).AppendLine()
        ' The catalog lookup may return Nothing; in that case only the key is shown, with no
        ' catalog description after it.
        descripcion.AppendLine().Append(CStr(IIf(Lang = LangSel.SPA, "Clave Prod. Serv.", "Product Service Key")) & " - ").Append(c.Conceptos(i).ClaveProdServ).Append(" ").Append(If(DBCatalogos.GetClaveProdServ(c.Conceptos(i).ClaveProdServ) IsNot Nothing, DBCatalogos.GetClaveProdServ(c.Conceptos(i).ClaveProdServ).Descripcion, ""))
        ' From here on, each section calls AppendLine before its own text, so each section starts
        ' on a new line and the builder never ends with a stray break. Above, the description ends
        ' with AppendLine and the product key line starts with another, which leaves one blank
        ' line between them.
        If c.Conceptos(i).CuentaPredial IsNot Nothing Then
          ' Only Numero is taken from CuentaPredial, shown after a localized label.
          descripcion.AppendLine().Append(CStr(IIf(Lang = LangSel.SPA, "Numero de Cuenta Predial", "Predial Account Number")) & " - ").Append(c.Conceptos(i).CuentaPredial.Numero)
        End If
        If c.Conceptos(i).InformacionAduanera IsNot Nothing Then
          ' Both a null list and an empty list skip the customs heading.
          If c.Conceptos(i).InformacionAduanera.Count > 0 Then
            descripcion.AppendLine().Append(IIf(Lang = LangSel.SPA, "Información Aduanera:", "Customs Information:"))
            ' Each pedimento gets its own line, indented four spaces under the heading.
            For Each itemIAad As InformacionAduanera In c.Conceptos(i).InformacionAduanera
              descripcion.AppendLine().Append("    " & CStr(IIf(Lang = LangSel.SPA, "Número Pedimento", "Pedimento Number")) & " - ").Append(itemIAad.NumeroPedimento)
            Next
          End If
        End If

        ' Partes uses the same two checks as the customs block above: a Nothing list and a list
        ' with zero items both print nothing, not even the heading.
        If c.Conceptos(i).Partes IsNot Nothing Then
          If c.Conceptos(i).Partes.Count > 0 Then
            descripcion.AppendLine().Append(IIf(Lang = LangSel.SPA, "Partes:", "Parts:"))
            ' Each part produces one block: its description line at four spaces, then its detail
            ' lines at eight.
            For Each conceptoParte As Parte In c.Conceptos(i).Partes
              descripcion.AppendLine().Append("    " & CStr(IIf(Lang = LangSel.SPA, "Parte: ", "Part ")).ToString()).Append(conceptoParte.Descripcion)
              ' The part's product key uses the same catalog lookup as the concepto and falls back
              ' to the key alone when the lookup returns Nothing.
              descripcion.AppendLine().Append("        " & CStr(IIf(Lang = LangSel.SPA, "Clave Prod. Serv.", "Product Service Key")) & " - ").Append(conceptoParte.ClaveProdServ).Append(" ").Append(If(DBCatalogos.GetClaveProdServ(conceptoParte.ClaveProdServ) IsNot Nothing, DBCatalogos.GetClaveProdServ(conceptoParte.ClaveProdServ).Descripcion, ""))
              ' The NoIdentificacion and Unidad lines appear only when the value, passed through
              ' CStr2 with an empty-string fallback, is not empty; the Cantidad line below is
              ' printed for every part.
              If CStr2(conceptoParte.NoIdentificacion, "") <> "" Then
                descripcion.AppendLine().Append("        " & CStr(IIf(Lang = LangSel.SPA, "No. Identificación", "Identification Number")) & " - ").Append(conceptoParte.NoIdentificacion)
              End If
              If CStr2(conceptoParte.Unidad, "") <> "" Then
                descripcion.AppendLine().Append("        " & CStr(IIf(Lang = LangSel.SPA, "Unidad", "Unit")) & " - ").Append(conceptoParte.Unidad)
              End If
              ' Quantity is formatted with an empty currency argument, while price and amount pass
              ' CurrencySymbol. Price and amount are appended without a line break, so a part with
              ' all three reads "Cantidad - q Precio Unitario - p Importe - a" on one line.
              descripcion.AppendLine().Append("        " & CStr(IIf(Lang = LangSel.SPA, "Cantidad", "Quantity")) & " - ").Append(Dec2Str(conceptoParte.Cantidad, Me.DecimalDigits, "", False))
              ' -1 marks an absent unit price or amount, and that field is left off the line.
              If conceptoParte.ValorUnitario <> -1 Then
                descripcion.Append(" " & CStr(IIf(Lang = LangSel.SPA, "Precio Unitario", "Unit Price")) & " - ").Append(Dec2Str(conceptoParte.ValorUnitario, Me.DecimalDigits, Me.CurrencySymbol, False))
              End If
              If conceptoParte.Importe <> -1 Then
                descripcion.Append(" " & CStr(IIf(Lang = LangSel.SPA, "Importe", "Amount")) & " - ").Append(Dec2Str(conceptoParte.Importe, Me.DecimalDigits, Me.CurrencySymbol, False))
              End If

              ' A part's customs data sits under its details, with the heading at eight spaces and
              ' each pedimento at twelve. Nothing is printed when the list is Nothing or empty.
              If conceptoParte.InformacionAduanera IsNot Nothing Then
                If conceptoParte.InformacionAduanera.Count > 0 Then
                  descripcion.AppendLine().Append("        " & CStr(IIf(Lang = LangSel.SPA, "Información Aduanera", "Customs Information")) & ":")
                  For Each informacioAduanera As InformacionAduanera In conceptoParte.InformacionAduanera
                    descripcion.AppendLine.Append("            " & CStr(IIf(Lang = LangSel.SPA, "Número Pedimento - ", "Pedimento Number - ")).ToString()).Append(informacioAduanera.NumeroPedimento)
                  Next
                End If
              End If
            Next
          End If
        End If
        ' The Taxes heading is printed whenever Impuestos exists. When neither Traslados nor
        ' Retenciones has items, the heading stands alone.
        If c.Conceptos(i).Impuestos IsNot Nothing Then
          '<Impuestos>
          descripcion.AppendLine().Append(CStr(IIf(Lang = LangSel.SPA, "Impuestos", "Taxes")) & ":")
          ' Transfers go under a four-space subheading, with one eight-space line per tax.
          If c.Conceptos(i).Impuestos.Traslados IsNot Nothing Then
            If c.Conceptos(i).Impuestos.Traslados.Count > 0 Then
              descripcion.AppendLine().Append("    " & CStr(IIf(Lang = LangSel.SPA, "Traslados", "Transfers")) & ":")
              For Each anio As TrasladoConcepto In c.Conceptos(i).Impuestos.Traslados
                ' Exempt (Exento) transfers carry no rate or amount, so only Base and TipoFactor
                ' are printed for them.
                If anio.TipoFactor <> "Exento" Then
                  ' Each tax line starts with the Impuesto code followed by its catalog
                  ' description from DBCatalogos.GetImpuesto, which is called for every line,
                  ' exempt or not.
                  descripcion.AppendLine().Append("        ").Append(anio.Impuesto).Append(" ").Append(DBCatalogos.GetImpuesto(anio.Impuesto).Descripcion)
                  ' Full line order: code, description, Base, TipoFactor, TasaOCuota, Importe. The
                  ' Base label is the same in both languages, and TasaOCuota is appended as it is
                  ' rather than through Dec2Str.
                  descripcion.Append(" Base - ").Append(Dec2Str(anio.Base, Me.DecimalDigits, Me.CurrencySymbol, False)).Append(" ").Append(anio.TipoFactor).Append(" - ").Append(anio.TasaOCuota).Append(" " & CStr(IIf(Lang = LangSel.SPA, "Importe", "Amount")) & " - ").Append(Dec2Str(anio.Importe, Me.DecimalDigits, Me.CurrencySymbol, False))
                Else
                  descripcion.AppendLine().Append("        ").Append(anio.Impuesto).Append(" ").Append(DBCatalogos.GetImpuesto(anio.Impuesto).Descripcion)
                  ' Same prefix as the non-exempt branch, ending at TipoFactor.
                  descripcion.Append(" Base - ").Append(Dec2Str(anio.Base, Me.DecimalDigits, Me.CurrencySymbol, False)).Append(" ").Append(anio.TipoFactor)
                End If
              Next
            End If
          End If
          ' Retentions are printed after transfers, under their own subheading, using the same
          ' line layout.
          If c.Conceptos(i).Impuestos.Retenciones IsNot Nothing Then
            If c.Conceptos(i).Impuestos.Retenciones.Count > 0 Then
              descripcion.AppendLine().Append("    " & CStr(IIf(Lang = LangSel.SPA, "Retenciones", "Retentions")) & ":")
              For Each anio As RetencionConcepto In c.Conceptos(i).Impuestos.Retenciones
                ' Retentions follow the same rule: exempt ones print only Base and TipoFactor.
                If anio.TipoFactor <> "Exento" Then
                  descripcion.AppendLine().Append("        ").Append(anio.Impuesto).Append(" ").Append(DBCatalogos.GetImpuesto(anio.Impuesto).Descripcion)
                  ' Identical to the transfer line above; only the element type differs.
                  descripcion.Append(" Base - ").Append(Dec2Str(anio.Base, Me.DecimalDigits, Me.CurrencySymbol, False)).Append(" ").Append(anio.TipoFactor).Append(" - ").Append(anio.TasaOCuota).Append(" " & CStr(IIf(Lang = LangSel.SPA, "Importe", "Amount")) & " - ").Append(Dec2Str(anio.Importe, Me.DecimalDigits, Me.CurrencySymbol, False))
                Else
                  descripcion.AppendLine().Append("        ").Append(anio.Impuesto).Append(" ").Append(DBCatalogos.GetImpuesto(anio.Impuesto).Descripcion)
                  descripcion.Append(" Base - ").Append(Dec2Str(anio.Base, Me.DecimalDigits, Me.CurrencySymbol, False)).Append(" ").Append(anio.TipoFactor)
                End If
              Next
            End If
          End If
          '</Impuestos> 
        End If
        ' Each of the three complements below is checked on its own, so one concepto can show
        ' several of them, in this order: educational institutions, vehicle sale, third party.
        If c.Conceptos(i).ComplementoConcepto IsNot Nothing Then
          'Inst Educativas
          If c.Conceptos(i).ComplementoConcepto.instEducativas IsNot Nothing Then
            ' The student name and the CURP each get their own four-space line under the
            ' complement heading.
            descripcion.AppendLine().Append(CStr(IIf(Lang = LangSel.SPA, "Complemento Inst. Educativas", "Educational Institutions Complement")) & ":")
            descripcion.AppendLine().Append("    " & CStr(IIf(Lang = LangSel.SPA, "Alumno", "Student")) & " - ").Append(c.Conceptos(i).ComplementoConcepto.instEducativas.nombreAlumno)
            ' The CURP label is not localized; it reads the same in both languages.
            descripcion.AppendLine().Append("    CURP - ").Append(c.Conceptos(i).ComplementoConcepto.instEducativas.CURP)
            ' The payer RFC is optional. When present, it goes on the same line as the CURP.
            If Not String.IsNullOrEmpty(c.Conceptos(i).ComplementoConcepto.instEducativas.rfcPago) Then
              descripcion.Append(" RFC - ").Append(c.Conceptos(i).ComplementoConcepto.instEducativas.rfcPago)
            End If
            ' Education level and autRVOE share one line, and the autRVOE label is not localized.
            descripcion.AppendLine().Append("    " & CStr(IIf(Lang = LangSel.SPA, "Nivel Educativo", "Education Level")) & " - ").Append(c.Conceptos(i).ComplementoConcepto.instEducativas.nivelEducativo)
            descripcion.Append(" autRVOE - ").Append(c.Conceptos(i).ComplementoConcepto.instEducativas.autRVOE)
          End If
          'Venta de Vehiculos
          If c.Conceptos(i).ComplementoConcepto.VentaVehiculos IsNot Nothing Then
            descripcion.AppendLine().Append(CStr(IIf(Lang = LangSel.SPA, "Complemento Venta Vehículos", "Sales of Vehicles Complement")) & ":")
            descripcion.AppendLine().Append("    " & CStr(IIf(Lang = LangSel.SPA, "Clave Vehicular", "Vehicle Key")) & " - ").Append(c.Conceptos(i).ComplementoConcepto.VentaVehiculos.ClaveVehicular)
            ' Niv is optional; when set, it goes on the same line as the vehicle key.
            If Not String.IsNullOrEmpty(c.Conceptos(i).ComplementoConcepto.VentaVehiculos.Niv) Then
              descripcion.Append(" Niv - ").Append(c.Conceptos(i).ComplementoConcepto.VentaVehiculos.Niv)
            End If
            '<InfomacionAduanera>
            If c.Conceptos(i).ComplementoConcepto.VentaVehiculos.InformacionAduanera IsNot Nothing Then
              ' Vehicle customs entries put the heading at eight spaces and each entry at twelve.
              ' This heading has no colon, unlike the concepto-level customs heading.
              If c.Conceptos(i).ComplementoConcepto.VentaVehiculos.InformacionAduanera.Count > 0 Then
                descripcion.AppendLine().Append("        " & CStr(IIf(Lang = LangSel.SPA, "Información Aduanera", "Customs Information")))

                For Each iAduanera As t_InformacionAduanera In c.Conceptos(i).ComplementoConcepto.VentaVehiculos.InformacionAduanera
                  ' Number and date share one line. fecha goes through CDate2 and then Date2Str
                  ' with the yyyy-MM-dd pattern, so it prints year, month and day.
                  descripcion.AppendLine().Append("            " & CStr(IIf(Lang = LangSel.SPA, "Número", "Number")) & " - ").Append(iAduanera.numero).Append(" " & CStr(IIf(Lang = LangSel.SPA, "Fecha", "Date")) & " - ").Append(Date2Str(CDate2(iAduanera.fecha), "yyyy-MM-dd"))
                  ' Aduana is optional and, when present, takes its own line under the entry.
                  If Not String.IsNullOrEmpty(iAduanera.aduana) Then
                    descripcion.AppendLine().Append("            " & CStr(IIf(Lang = LangSel.SPA, "Aduana", "Customs")) & " - ").Append(iAduanera.aduana)
                  End If
                Next
              End If
            End If
            '</InfomacionAduanera>

            '<Partes>
            If c.Conceptos(i).ComplementoConcepto.VentaVehiculos.Partes IsNot Nothing Then
              ' Vehicle parts nest one level deeper than the vehicle customs block: heading at
              ' eight spaces, part description at twelve, details at sixteen.
              If c.Conceptos(i).ComplementoConcepto.VentaVehiculos.Partes.Count > 0 Then
                descripcion.AppendLine().Append("        " & CStr(IIf(Lang = LangSel.SPA, "Partes:", "Parts:")))
                For Each parte As VentaVehiculosParte In c.Conceptos(i).ComplementoConcepto.VentaVehiculos.Partes
                  descripcion.AppendLine().Append("            " & CStr(IIf(Lang = LangSel.SPA, "Parte descripción - ", "Part description - ")).ToString()).Append(parte.descripcion)
                  If CStr2(parte.noIdentificacion, "") <> "" Then
                    descripcion.AppendLine().Append("                " & CStr(IIf(Lang = LangSel.SPA, "No. Identificación", "Identificación No.")) & " - ").Append(parte.noIdentificacion)
                  End If
                  If CStr2(parte.unidad, "") <> "" Then
                    descripcion.AppendLine().Append("                " & CStr(IIf(Lang = LangSel.SPA, "Unidad", "Unit")) & " - ").Append(parte.unidad)
                  End If
                  ' Vehicle part quantities always use three decimals, while every other quantity
                  ' in this table follows DecimalDigits.
                  descripcion.AppendLine().Append("                " & CStr(IIf(Lang = LangSel.SPA, "Cantidad", "Quantity")) & " - ").Append(Dec2Str(parte.cantidad, 3, "", False))
                  ' A value of -1 leaves price or amount off; when present, both follow the
                  ' quantity on the same line.
                  If parte.valorUnitario <> -1 Then
                    descripcion.Append(" " & CStr(IIf(Lang = LangSel.SPA, "Precio Unitario", "Unit Price")) & " - ").Append(Dec2Str(parte.valorUnitario, Me.DecimalDigits, Me.CurrencySymbol, False))
                  End If
                  If parte.importe <> -1 Then
                    descripcion.Append(" " & CStr(IIf(Lang = LangSel.SPA, "Importe", "Amount")) & " - ").Append(Dec2Str(parte.importe, Me.DecimalDigits, Me.CurrencySymbol, False))
                  End If
                  '<InfomacionAduanera>
                  If parte.InformacionAduanera IsNot Nothing Then
                    descripcion.AppendLine().Append("                " & CStr(IIf(Lang = LangSel.SPA, "Información Aduanera", "Customs Information")))

                    For Each iAduanera As t_InformacionAduanera In parte.InformacionAduanera
                      ' Same number-and-date line as the vehicle-level customs, four spaces
                      ' deeper.
                      descripcion.AppendLine().Append("                    " & CStr(IIf(Lang = LangSel.SPA, "Número", "Number")) & " - ").Append(iAduanera.numero).Append(" " & CStr(IIf(Lang = LangSel.SPA, "Fecha", "Date")) & " - ").Append(Date2Str(CDate2(iAduanera.fecha), "yyyy-MM-dd"))
                      If Not String.IsNullOrEmpty(iAduanera.aduana) Then
                        descripcion.AppendLine().Append("                    " & CStr(IIf(Lang = LangSel.SPA, "Aduana", "Customs")) & " - ").Append(iAduanera.aduana)
                      End If
                    Next
                  End If
                  '</InfomacionAduanera>

                Next
              End If
            End If
            '</Partes>
          End If
          'Por Cuenta de Terceros
          If c.Conceptos(i).ComplementoConcepto.PorCuentadeTerceros IsNot Nothing Then
            ' The third-party heading is followed by the RFC on a four-space line; nombre, when
            ' present, joins that same RFC line.
            descripcion.AppendLine().Append(CStr(IIf(Lang = LangSel.SPA, "Complemento PorCuentadeTerceros", "Third Party Complement")) & ":")
            descripcion.AppendLine().Append("    RFC - ").Append(c.Conceptos(i).ComplementoConcepto.PorCuentadeTerceros.rfc)
            If Not String.IsNullOrEmpty(c.Conceptos(i).ComplementoConcepto.PorCuentadeTerceros.nombre) Then
              descripcion.Append(" " & CStr(IIf(Lang = LangSel.SPA, "Razón Social", "Company Name")) & " - ").Append(c.Conceptos(i).ComplementoConcepto.PorCuentadeTerceros.nombre)
            End If
            '<InformacionFiscalTercero>
            If c.Conceptos(i).ComplementoConcepto.PorCuentadeTerceros.InformacionFiscalTercero IsNot Nothing Then
              ' The third-party address is built in its own builder. The heading above ends with a
              ' line break, and every field except País also ends with one. When País is missing,
              ' the block ends with a line break, and the next section starts after a blank line.
              ' When every field is empty, only the heading and a blank line remain.
              Dim sbInfo As New StringBuilder
              descripcion.AppendLine().Append("    " & CStr(IIf(Lang = LangSel.SPA, "Información Fiscal Tercero", "Third Party Tax Information")) & ":").AppendLine()
              ' Each address field prints only when it is not empty and ends with its own line
              ' break, so the fields stack one per line in this order: Calle, No. Exterior, No.
              ' Interior, Localidad, Referencia, Colonia, Código Postal, Municipio, Estado, País.
              ' These labels are in Spanish only.
              If CStr2(c.Conceptos(i).ComplementoConcepto.PorCuentadeTerceros.InformacionFiscalTercero.calle, "") <> "" Then
                sbInfo.Append("        Calle - ").Append(c.Conceptos(i).ComplementoConcepto.PorCuentadeTerceros.InformacionFiscalTercero.calle).AppendLine()
              End If
              If CStr2(c.Conceptos(i).ComplementoConcepto.PorCuentadeTerceros.InformacionFiscalTercero.noExterior, "") <> "" Then
                sbInfo.Append("        No. Exterior - ").Append(c.Conceptos(i).ComplementoConcepto.PorCuentadeTerceros.InformacionFiscalTercero.noExterior).AppendLine()
              End If
              If CStr2(c.Conceptos(i).ComplementoConcepto.PorCuentadeTerceros.InformacionFiscalTercero.noInterior, "") <> "" Then
                sbInfo.Append("        No. Interior - ").Append(c.Conceptos(i).ComplementoConcepto.PorCuentadeTerceros.InformacionFiscalTercero.noInterior).AppendLine()
              End If
              If CStr2(c.Conceptos(i).ComplementoConcepto.PorCuentadeTerceros.InformacionFiscalTercero.localidad, "") <> "" Then
                sbInfo.Append("        Localidad - ").Append(c.Conceptos(i).ComplementoConcepto.PorCuentadeTerceros.InformacionFiscalTercero.localidad).AppendLine()
              End If
              ' Referencia is tested with String.IsNullOrEmpty, while the other address fields go
              ' through CStr2 and are compared with an empty string.
              If Not String.IsNullOrEmpty(c.Conceptos(i).ComplementoConcepto.PorCuentadeTerceros.InformacionFiscalTercero.referencia) Then
                sbInfo.Append("        Referencia - ").Append(c.Conceptos(i).ComplementoConcepto.PorCuentadeTerceros.InformacionFiscalTercero.referencia).AppendLine()
              End If
              If CStr2(c.Conceptos(i).ComplementoConcepto.PorCuentadeTerceros.InformacionFiscalTercero.colonia, "") <> "" Then
                sbInfo.Append("        Colonia - ").Append(c.Conceptos(i).ComplementoConcepto.PorCuentadeTerceros.InformacionFiscalTercero.colonia).AppendLine()
              End If
              If CStr2(c.Conceptos(i).ComplementoConcepto.PorCuentadeTerceros.InformacionFiscalTercero.codigoPostal, "") <> "" Then
                sbInfo.Append("        Código Postal - ").Append(c.Conceptos(i).ComplementoConcepto.PorCuentadeTerceros.InformacionFiscalTercero.codigoPostal).AppendLine()
              End If
              If CStr2(c.Conceptos(i).ComplementoConcepto.PorCuentadeTerceros.InformacionFiscalTercero.municipio, "") <> "" Then
                sbInfo.Append("        Municipio - ").Append(c.Conceptos(i).ComplementoConcepto.PorCuentadeTerceros.InformacionFiscalTercero.municipio).AppendLine()
              End If
              If CStr2(c.Conceptos(i).ComplementoConcepto.PorCuentadeTerceros.InformacionFiscalTercero.estado, "") <> "" Then
                sbInfo.Append("        Estado - ").Append(c.Conceptos(i).ComplementoConcepto.PorCuentadeTerceros.InformacionFiscalTercero.estado).AppendLine()
              End If
              ' País is last and adds no line break after its value. Example: with only calle "A"
              ' and pais "B" set, the block is two lines, "Calle - A" and "País - B", ending right
              ' after "B".
              If CStr2(c.Conceptos(i).ComplementoConcepto.PorCuentadeTerceros.InformacionFiscalTercero.pais, "") <> "" Then
                sbInfo.Append("        País - ").Append(c.Conceptos(i).ComplementoConcepto.PorCuentadeTerceros.InformacionFiscalTercero.pais)
              End If
              ' sbInfo is appended in one piece after the heading. Because the heading ends with
              ' AppendLine, the first field starts on the next line without adding a break of its
              ' own.
              descripcion.Append(sbInfo.ToString)

            End If
            '</InformacionFiscalTercero>

            '<InformacionAduanera>
            If c.Conceptos(i).ComplementoConcepto.PorCuentadeTerceros.InformacionAduanera IsNot Nothing Then
              ' In this complement InformacionAduanera is a single element, not a list, so there
              ' is no count check or loop.
              descripcion.AppendLine().Append("    " & CStr(IIf(Lang = LangSel.SPA, "Información Aduanera", "Customs Information")) & " :")
              ' numero and fecha share one line, and the date goes through CDate2 and Date2Str as
              ' yyyy-MM-dd.
              descripcion.AppendLine().Append("        " & CStr(IIf(Lang = LangSel.SPA, "No. de Aduana", "Customs Number")) & " - ").Append(c.Conceptos(i).ComplementoConcepto.PorCuentadeTerceros.InformacionAduanera.numero).Append(" " & CStr(IIf(Lang = LangSel.SPA, "Fecha", "Date")) & " - ").Append(Date2Str(CDate2(c.Conceptos(i).ComplementoConcepto.PorCuentadeTerceros.InformacionAduanera.fecha), "yyyy-MM-dd"))
              If Not String.IsNullOrEmpty(c.Conceptos(i).ComplementoConcepto.PorCuentadeTerceros.InformacionAduanera.aduana) Then
                descripcion.AppendLine().Append("        " & CStr(IIf(Lang = LangSel.SPA, "Aduana", "Customs")) & " - ").Append(c.Conceptos(i).ComplementoConcepto.PorCuentadeTerceros.InformacionAduanera.aduana)
              End If
            End If
            '</InformacionAduanera>

            '<Parte>
            If c.Conceptos(i).ComplementoConcepto.PorCuentadeTerceros.Parte IsNot Nothing Then
              ' Third-party parts print only for a non-empty list. Unlike the other Partes
              ' headings, the four-space indent here is part of the localized string itself.
              If c.Conceptos(i).ComplementoConcepto.PorCuentadeTerceros.Parte.Count > 0 Then
                descripcion.AppendLine().Append(IIf(Lang = LangSel.SPA, "    Partes:", "    Parts:"))
                For Each parteConp As PorCuentadeTercerosParte In c.Conceptos(i).ComplementoConcepto.PorCuentadeTerceros.Parte
                  ' Each part's description line is at eight spaces and its detail lines at
                  ' twelve.
                  descripcion.AppendLine().Append("        " & CStr(IIf(Lang = LangSel.SPA, "Parte: ", "Part ")).ToString()).Append(parteConp.descripcion)
                  ' The noIdentificacion and unidad lines appear only when the value is not empty,
                  ' as for concepto parts.
                  If CStr2(parteConp.noIdentificacion, "") <> "" Then
                    descripcion.AppendLine().Append("            " & CStr(IIf(Lang = LangSel.SPA, "No. Identificación", "Identification Number.")) & " - ").Append(parteConp.noIdentificacion)
                  End If
                  If CStr2(parteConp.unidad, "") <> "" Then
                    descripcion.AppendLine().Append("            " & CStr(IIf(Lang = LangSel.SPA, "Unidad", "Unit")) & " - ").Append(parteConp.unidad)
                  End If
                  ' Cantidad here follows DecimalDigits, unlike vehicle parts, which use three
                  ' decimals.
                  descripcion.AppendLine().Append("            " & CStr(IIf(Lang = LangSel.SPA, "Cantidad", "Quantity")) & " - ").Append(Dec2Str(parteConp.cantidad, Me.DecimalDigits, "", False))
                  If parteConp.valorUnitario <> -1 Then
                    descripcion.Append(" " & CStr(IIf(Lang = LangSel.SPA, "Precio Unitario", "Unit Price")) & " - ").Append(Dec2Str(parteConp.valorUnitario, Me.DecimalDigits, Me.CurrencySymbol, False))
                  End If
                  If parteConp.importe <> -1 Then
                    descripcion.Append(" " & CStr(IIf(Lang = LangSel.SPA, "Importe", "Amount")) & " - ").Append(Dec2Str(parteConp.importe, Me.DecimalDigits, Me.CurrencySymbol, False))
                  End If
                  '<InfomacionAduanera>
                  If parteConp.InformacionAduanera IsNot Nothing Then
                    ' The heading sits at eight spaces, the same depth as the part line, and each
                    ' entry's number, date and aduana go on separate twelve-space lines.
                    If parteConp.InformacionAduanera.Count > 0 Then
                      descripcion.AppendLine().Append("        " & CStr(IIf(Lang = LangSel.SPA, "Información Aduanera", "Customs Information")) & ":")
                      For Each iAduanera As InformacionAduaneraTerceros In parteConp.InformacionAduanera
                        descripcion.AppendLine().Append("            " & CStr(IIf(Lang = LangSel.SPA, "Número Pedimento - ", "Pedimento Number - ")).ToString()).Append(iAduanera.numero)
                        ' fecha is formatted with its own ToString("yyyy-MM-dd") here, not through
                        ' CDate2 and Date2Str as in the other customs blocks.
                        descripcion.AppendLine().Append("            " & CStr(IIf(Lang = LangSel.SPA, "Fecha - ", "Date - ")).ToString()).Append(iAduanera.fecha.ToString("yyyy-MM-dd"))
                        ' In Visual Basic, a Nothing string compares equal to "", so a missing
                        ' aduana is skipped just like an empty one.
                        If iAduanera.aduana <> "" Then
                          descripcion.AppendLine().Append("            " & CStr(IIf(Lang = LangSel.SPA, "Aduana - ", "Customs - ")).ToString()).Append(iAduanera.aduana)
                        End If
                      Next
                    End If
                  End If
                  '</InfomacionAduanera>

                Next
              End If
            End If
            '</Parte>

            '<CuentaPredial>
            If c.Conceptos(i).ComplementoConcepto.PorCuentadeTerceros.CuentaPredial IsNot Nothing Then
              ' Only numero is printed, on one four-space line.
              descripcion.AppendLine().Append("    " & CStr(IIf(Lang = LangSel.SPA, "Número de Cuenta Predial", "Property Tax Identificación No.")) & " - ").Append(c.Conceptos(i).ComplementoConcepto.PorCuentadeTerceros.CuentaPredial.numero)
            End If
            '</CuentaPredial>

            '<Impuestos>
            If c.Conceptos(i).ComplementoConcepto.PorCuentadeTerceros.Impuestos IsNot Nothing Then
              ' The Taxes heading is printed when either list exists, even if both lists turn out
              ' to be empty.
              If c.Conceptos(i).ComplementoConcepto.PorCuentadeTerceros.Impuestos.Retenciones IsNot Nothing OrElse c.Conceptos(i).ComplementoConcepto.PorCuentadeTerceros.Impuestos.Traslados IsNot Nothing Then
                descripcion.AppendLine().Append("    " & CStr(IIf(Lang = LangSel.SPA, "Impuestos", "Taxes")) & ":")
              End If
              '<Retenciones>
              If c.Conceptos(i).ComplementoConcepto.PorCuentadeTerceros.Impuestos.Retenciones IsNot Nothing Then
                ' In this complement, retentions print before transfers, the reverse of the order
                ' used for the concepto's own Impuestos.
                If c.Conceptos(i).ComplementoConcepto.PorCuentadeTerceros.Impuestos.Retenciones.Count > 0 Then
                  descripcion.AppendLine().Append("        " & CStr(IIf(Lang = LangSel.SPA, "Retenciones", "Retentions")) & ":")
                  For Each impRetencion As RetencionTerceros In c.Conceptos(i).ComplementoConcepto.PorCuentadeTerceros.Impuestos.Retenciones
                    descripcion.AppendLine().Append("            ").Append(impRetencion.impuesto)
                    ' The separate " " plus the label's own leading space leave two spaces between
                    ' the tax name and the amount label.
                    descripcion.Append(" ").Append(" " & CStr(IIf(Lang = LangSel.SPA, "Importe", "Amount")) & " - ").Append(Dec2Str(impRetencion.importe, Me.DecimalDigits, Me.CurrencySymbol, False))
                  Next
                End If
              End If
              '</Retenciones>

              '<Traslados>
              If c.Conceptos(i).ComplementoConcepto.PorCuentadeTerceros.Impuestos.Traslados IsNot Nothing Then
                ' Transfers follow the retentions and print only for a non-empty list.
                If c.Conceptos(i).ComplementoConcepto.PorCuentadeTerceros.Impuestos.Traslados.Count > 0 Then
                  descripcion.AppendLine().Append("        " & CStr(IIf(Lang = LangSel.SPA, "Traslados", "Transfers")) & ":")
                  For Each impTraslado As TrasladoTerceros In c.Conceptos(i).ComplementoConcepto.PorCuentadeTerceros.Impuestos.Traslados
                    ' Each transfer line shows the tax name, Tasa and Importe. The Tasa label is
                    ' not localized, and the value goes through Dec2Str like the amount.
                    descripcion.AppendLine().Append("            ").Append(impTraslado.impuesto).Append(" Tasa - ").Append(Dec2Str(impTraslado.tasa, Me.DecimalDigits, Me.CurrencySymbol, False))
                    descripcion.Append(" ").Append(" " & CStr(IIf(Lang = LangSel.SPA, "Importe", "Amount")) & " - ").Append(Dec2Str(impTraslado.importe, Me.DecimalDigits, Me.CurrencySymbol, False))
                  Next
                End If
              End If
              '</Traslados>
            End If
            '</Impuestos> 
          End If
          '</PorCuentadeTerceros>
        End If
        ' All nested sections go into this single description cell, so a row grows taller with
        ' each complement it carries.
        .AddCell(Me.TextCell(descripcion.ToString, ALIGN_LEFT, 7, FontStyle.Normal, PDFLayout.Conceptos.ColorNormal, PDFLayout.Conceptos.ColorFondo, bordes, 1, PDFLayout.Conceptos.ColorBorde, 2, 0, 2, 2, 1))
        'ValorUnitario
        .AddCell(Me.TextCell(Dec2Str(c.Conceptos(i).ValorUnitario, Me.DecimalDigits, Me.CurrencySymbol, False), ALIGN_RIGHT, 7, FontStyle.Normal, PDFLayout.Conceptos.ColorNormal, PDFLayout.Conceptos.ColorFondo, bordes, 1, PDFLayout.Conceptos.ColorBorde, 2, 0, 2, 2, 1))
        'Descuento
        If c.Conceptos(i).Descuento <> -1 Then
          ' A row whose Descuento is -1 gets Dec2Str(0, ...) instead of an empty cell, so when the
          ' column is visible, rows without a discount still show a formatted zero.
          .AddCell(Me.TextCell(Dec2Str(c.Conceptos(i).Descuento, Me.DecimalDigits, Me.CurrencySymbol, False), ALIGN_RIGHT, 7, FontStyle.Normal, PDFLayout.Conceptos.ColorNormal, PDFLayout.Conceptos.ColorFondo, bordes, 1, PDFLayout.Conceptos.ColorBorde, 2, 0, 2, 2, 1))
        Else
          .AddCell(Me.TextCell(Dec2Str(0, Me.DecimalDigits, Me.CurrencySymbol, False), ALIGN_RIGHT, 7, FontStyle.Normal, PDFLayout.Conceptos.ColorNormal, PDFLayout.Conceptos.ColorFondo, bordes, 1, PDFLayout.Conceptos.ColorBorde, 2, 0, 2, 2, 1))
        End If

        'Importe
        .AddCell(Me.TextCell(Dec2Str(c.Conceptos(i).Importe, Me.DecimalDigits, Me.CurrencySymbol, False), ALIGN_RIGHT, 7, FontStyle.Normal, PDFLayout.Conceptos.ColorNormal, PDFLayout.Conceptos.ColorFondo, bordes, 1, PDFLayout.Conceptos.ColorBorde, 2, 0, 2, 2, 1))
      Next

      ' TotalHeight can be read here because the width is locked to 572. The added 7 matches
      ' SpacingBefore, so the stored height includes the gap above the table.
      TblConceptosHeight = .TotalHeight + 7
    End With

    ' The caller gets the finished table; its height, including the 7-point gap above it, is left
    ' in TblConceptosHeight rather than returned.
    Return tbl
  End Function
#End Region

End Class
