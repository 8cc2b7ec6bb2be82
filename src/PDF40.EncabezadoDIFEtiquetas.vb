' Builds two iTextSharp tables for a CFDI 4.0 PDF: a header that places the logo beside a column
' of fiscal stamp data, and a four-column grid of custom name/value labels. Both methods read the
' document object late-bound, check for Comprobante40 before reading most fields, and take colors,
' borders and alignment from PDFLayout and the text language from Lang. The header is nested three
' levels deep: a one-cell outer table holds a two-column table, whose cells are the logo and a
' one-column data table. Each method stores its finished table's height in a field,
' TblHeaderHeight or TblEtiquetasPersonalizadasHeight, before returning the table.
Imports CALNOFEN.DescargaDesk.CFDI4_0
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports System.Data.SqlClient
Imports System.Data.Sql
Imports System.Net.Mail

Partial Public Class PDF40



#Region "Header"
    ''' <summary>
    ''' The title starts as invoice and may switch to payroll. An Addenda title then overrides both,
    ''' and Serie and Folio are appended later. Fields that come from the stamp show "-" when there
    ''' is no stamp.
    ''' </summary>
    Private Function GetPdfHeaderDIF(ByVal c As Object) As PdfPTable
        Dim tbl1 As PdfPTable = Nothing
        Dim cell1 As PdfPCell = Nothing
        Dim tbl2 As PdfPTable = Nothing
        Dim cell2 As PdfPCell = Nothing
        Dim tbl3 As PdfPTable = Nothing
        Dim tbl4 As PdfPTable = Nothing
        Dim EsNomina As Boolean = False

        Dim TituloCol1 As String = IIf(Lang = LangSel.SPA, "FACTURA ", "INVOICE ")

        ' Payroll is detected in two ways: a non-empty Nomina list in the complement, or
        ' TipoDeComprobante "N". The second test runs only if the first did not already match.
        If c.GetType() Is GetType(Comprobante40) Then
            If c.Complemento IsNot Nothing AndAlso c.Complemento.Nomina IsNot Nothing AndAlso c.Complemento.Nomina.Count > 0 Then
                TituloCol1 = IIf(Lang = LangSel.SPA, "RECIBO DE NÓMINA ", "PAYROLL RECEIPT ")
                EsNomina = True
            End If
            If EsNomina = False AndAlso c.TipoDeComprobante = "N" Then
                TituloCol1 = IIf(Lang = LangSel.SPA, "RECIBO DE NÓMINA ", "PAYROLL RECEIPT ")
                EsNomina = True
            End If
        End If

        'Titulo personalizado del Documento
        If c.Addenda IsNot Nothing Then
            ' A custom title wins over TipoDeCfdi. TipoDeCfdi gets the same trailing space as the
            ' built-in titles. If both are empty, the earlier title stands.
            If Utilities.CStr2(c.Addenda.TituloPersonalizado, "") <> "" Then
                TituloCol1 = Utilities.CStr2(c.Addenda.TituloPersonalizado, "")
            ElseIf Utilities.CStr2(c.Addenda.TipoDeCfdi, "") <> "" Then
                TituloCol1 = (Utilities.CStr2(c.Addenda.TipoDeCfdi, "") & " ")
            End If
        End If

        '########################         PRIMERA TABLA             ########################
        tbl1 = New PdfPTable(1)
        ' The width is locked to 572 points so that iTextSharp lays out rows against a fixed
        ' width. TotalHeight, read at the end, relies on this.
        With tbl1
            .TotalWidth = 572 * 1.0!
            .LockedWidth = True
        End With

        cell1 = New PdfPCell
        With cell1
            If Me.PDFLayout.Cabecera.Bordes Then
                .Border = PDF40.ALLBORDERS
            Else
                .Border = 0
            End If
            .BorderColor = GetColor(Me.PDFLayout.Cabecera.ColorBorde)
            .BorderWidth = 1
            .Padding = 5
            .PaddingLeft = 15
            .PaddingRight = 15
            .PaddingBottom = 0
            ' A background equal to WHITE is left unset (Nothing) rather than painted.
            If Utilities.CStr2(Me.PDFLayout.Cabecera.ColorFondo, "") = WHITE Then
                .BackgroundColor = Nothing
            Else
                .BackgroundColor = GetColor(Me.PDFLayout.Cabecera.ColorFondo)
            End If
        End With

        '########################         SEGUNDA TABLA             ########################
        tbl2 = New PdfPTable(2)
        With tbl2
            .TotalWidth = 572 * 1.0!
            .LockedWidth = True
            ' Column widths are relative, 180 and 422 out of 602. On the 572-point table the
            ' narrow column gets about 171 points and the wide one about 401. The add order
            ' further down mirrors this choice, so the logo always lands in the wide column.
            Select Case PDFLayout.Cabecera.AlineacionElementoPrincipal
                Case SectionLayout.OrientacionElemento.DERECHA
                    .SetWidths(New Integer() {180, 422})
                Case Else
                    .SetWidths(New Integer() {422, 180})
            End Select
            .DefaultCell.Border = 0
            .SpacingAfter = 7
        End With

        cell2 = New PdfPCell
        With cell2
            .Border = 0
            .Padding = 0
            .PaddingLeft = 10
            .PaddingRight = 10
            Dim imgLogo As Image = Nothing
            If Logo IsNot Nothing Then
                imgLogo = Image.GetInstance(Logo)
                ' ScaleToFit keeps the aspect ratio within a 400 by 160 point box. For example, an
                ' 800x200 image becomes 400x100.
                imgLogo.ScaleToFit(400, 160)

                .AddElement(imgLogo)
            Else
                cell2.AddElement(Nothing)
            End If
        End With

        Dim alp As Integer = 0
        ' Data text is aligned away from the logo, toward the outer edge. IZQUIERDA gives right
        ' alignment and DERECHA gives left; any other value leaves alp at 0.
        Select Case PDFLayout.Cabecera.AlineacionElementoPrincipal
            Case SectionLayout.OrientacionElemento.IZQUIERDA
                alp = Element.ALIGN_RIGHT
            Case SectionLayout.OrientacionElemento.DERECHA
                alp = Element.ALIGN_LEFT
        End Select

        '########################         SEGUNDA TABLA - COLUMNA 1          ########################
        tbl3 = New PdfPTable(1)
        With tbl3
            Dim RegistroPatronal As String = ""
            Dim TipoRegimen As String = ""
            Dim NoCertificado As String = ""
            Dim Fecha As String = ""
            Dim LugarExpedicion As String = ""

            Select Case c.GetType()
                Case GetType(Comprobante40)
                    ' RegistroPatronal and TipoRegimen hold Serie and Folio here, and empty values
                    ' are skipped so the title gets no extra separators. For example, "FACTURA "
                    ' with Serie "A" and Folio "15" becomes "FACTURA  A 15", with a double space
                    ' after the built-in trailing space.
                    RegistroPatronal = Utilities.CStr2(c.Serie, "")
                    TipoRegimen = Utilities.CStr2(c.Folio, "")
                    NoCertificado = c.NoCertificado
                    Fecha = c.Fecha
                    LugarExpedicion = c.LugarExpedicion
            End Select

            If RegistroPatronal <> "" Then
                TituloCol1 += (" " & RegistroPatronal)
            End If
            If TipoRegimen <> "" Then
                TituloCol1 += (" " & TipoRegimen)
            End If

            ' Each row group in this one-column table is a pair of cells. The label passes 1 and
            ' ColorNegrita, and the value passes 0 and ColorNormal.
            .AddCell(TextCell(TituloCol1, alp, 10, 1, Me.PDFLayout.Cabecera.ColorNegrita, Me.PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))

            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "FOLIO FISCAL (UUID)", "INVOICE ID (UUID)"), alp, 7, 1, Me.PDFLayout.Cabecera.ColorNegrita, Me.PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))
            ' Without a Complemento or a TimbreFiscalDigital, the UUID, SAT certificate and
            ' stamping date each show "-". This way every label keeps a value cell beneath it.
            If c.Complemento IsNot Nothing Then
                If c.Complemento.TimbreFiscalDigital IsNot Nothing Then
                    .AddCell(TextCell(c.Complemento.TimbreFiscalDigital.UUID, alp, 7, 0, Me.PDFLayout.Cabecera.ColorNormal, Me.PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))
                Else
                    .AddCell(TextCell("-", alp, 7, 0, Me.PDFLayout.Cabecera.ColorNormal, Me.PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))
                End If
            Else
                .AddCell(TextCell("-", alp, 7, 0, Me.PDFLayout.Cabecera.ColorNormal, Me.PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))
            End If

            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "NO. DE SERIE DEL CERTIFICADO DEL SAT ", "SAT CERTIFICATE SERIAL NUMBER"), alp, 7, 1, Me.PDFLayout.Cabecera.ColorNegrita, Me.PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))
            If c.Complemento IsNot Nothing Then
                If c.Complemento.TimbreFiscalDigital IsNot Nothing Then
                    .AddCell(TextCell(c.Complemento.TimbreFiscalDigital.NoCertificadoSAT, alp, 7, 0, Me.PDFLayout.Cabecera.ColorNormal, Me.PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))
                Else
                    .AddCell(TextCell("-", alp, 7, 0, Me.PDFLayout.Cabecera.ColorNormal, Me.PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))
                End If
            Else
                .AddCell(TextCell("-", alp, 7, 0, Me.PDFLayout.Cabecera.ColorNormal, Me.PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))
            End If
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "NO. DE SERIE DEL CERTIFICADO DEL EMISOR", "ISSUER CERTIFICATE SERIAL NUMBER"), alp, 7, 1, Me.PDFLayout.Cabecera.ColorNegrita, Me.PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))
            .AddCell(TextCell(NoCertificado, alp, 7, 0, Me.PDFLayout.Cabecera.ColorNormal, Me.PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))

            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "FECHA Y HORA DE CERTIFICACIÓN", "CERTIFICATION DATE AND TIME"), alp, 7, 1, Me.PDFLayout.Cabecera.ColorNegrita, Me.PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))
            If c.Complemento IsNot Nothing Then
                If c.Complemento.TimbreFiscalDigital IsNot Nothing Then
                    .AddCell(TextCell(c.Complemento.TimbreFiscalDigital.FechaTimbrado, alp, 7, 0, Me.PDFLayout.Cabecera.ColorNormal, Me.PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))
                Else
                    .AddCell(TextCell("-", alp, 7, 0, Me.PDFLayout.Cabecera.ColorNormal, Me.PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))
                End If
            Else
                .AddCell(TextCell("-", alp, 7, 0, Me.PDFLayout.Cabecera.ColorNormal, Me.PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))
            End If

            If c.Complemento IsNot Nothing Then
                If c.Complemento.TimbreFiscalDigital IsNot Nothing Then
                    ' The certifier RFC rows are added only for TimbreFiscalDigital version "1.1".
                    ' Any other version omits both the label and the value.
                    If c.Complemento.TimbreFiscalDigital.version = "1.1" Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "RFC PROVEEDOR DE CERTIFICACIÓN", "CERTIFICATION PROVIDER'S RFC"), alp, 7, 1, Me.PDFLayout.Cabecera.ColorNegrita, Me.PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))
                        .AddCell(TextCell(c.Complemento.TimbreFiscalDigital.RfcProvCertif, alp, 7, 0, Me.PDFLayout.Cabecera.ColorNormal, Me.PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))
                    End If
                End If
            End If

            If c.GetType() Is GetType(Comprobante40) Then
                ' Confirmacion appears only when it is non-empty after CStr2 turns it into a
                ' string with "" as the default.
                If Utilities.CStr2(c.Confirmacion, "") <> "" Then
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "NO. CONFIRMACIÓN", "NO. CONFIRMATION"), alp, 7, 1, Me.PDFLayout.Cabecera.ColorNegrita, Me.PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))
                    .AddCell(TextCell(Utilities.CStr2(c.Confirmacion, ""), alp, 7, 0, Me.PDFLayout.Cabecera.ColorNormal, Me.PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))
                End If
            End If

            'Fecha y hora de emisión de CFDI
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "FECHA Y HORA DE EMISIÓN DE CFDI", "ISSUE DATE AND TIME"), alp, 7, 1, Me.PDFLayout.Cabecera.ColorNegrita, Me.PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))
            .AddCell(TextCell(Fecha, alp, 7, 0, Me.PDFLayout.Cabecera.ColorNormal, Me.PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))


            If c.GetType() Is GetType(Comprobante40) Then
                'Lugar de expedición del CFDI
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "LUGAR DE EXPEDICIÓN", "ISSUE LOCATION"), alp, 7, 1, Me.PDFLayout.Cabecera.ColorNegrita, Me.PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))
                .AddCell(TextCell(LugarExpedicion, alp, 7, 0, Me.PDFLayout.Cabecera.ColorNormal, Me.PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))
            End If

            ' A final blank cell closes the data column.
            .AddCell(TextCell("", alp, 7, 0, Me.PDFLayout.Cabecera.ColorNormal, Me.PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))

        End With

        '########################         SEGUNDA TABLA - OREDEN DE COLUMNAS          ########################
        Select Case PDFLayout.Cabecera.AlineacionElementoPrincipal
            ' The add order decides which side the logo lands on. It must agree with the SetWidths
            ' choice above so that the logo gets the 422 column.
            Case SectionLayout.OrientacionElemento.DERECHA
                tbl2.AddCell(tbl3)
                tbl2.AddCell(cell2)
            Case Else
                tbl2.AddCell(cell2)
                tbl2.AddCell(tbl3)
        End Select

        '########################         AGREGA SEGUNDA TABLA A LA PRIMERA         ########################
        cell1.AddElement(tbl2)

        'AGREGA PRIMERA TABLA A EL PDF
        tbl1.AddCell(cell1)
        ' TotalHeight is read only after the whole nested table is built, so it covers every row.
        TblHeaderHeight = tbl1.TotalHeight

        Return tbl1
    End Function

    ''' <summary>
    ''' Builds a grid of two name/value pairs per row from the Addenda's custom labels. Labels whose
    ''' Nombre starts with PREFIJO_ETIQUETA_ANTES_TOTALES or PREFIJO_ETIQUETA_DESPUES_TOTALES are
    ''' skipped.
    ''' </summary>
    Private Function GetPdfEtiquetasPersonalizadas(ByVal c As Object) As PdfPTable
        Dim tbl4 As PdfPTable = Nothing

        tbl4 = New PdfPTable(4)
        With tbl4
            .TotalWidth = 572 * 1.0!
            .LockedWidth = True
            .DefaultCell.Border = 0
            .SpacingBefore = 7
            ' The relative widths sum to 572, the same as TotalWidth. Each name column therefore
            ' gets exactly 100 points and each value column 186.
            .SetWidths(New Integer() {100, 186, 100, 186})
        End With

        ' The title and the label cells both take their border setting from
        ' ComplementosEtiquetasTitulos, while the label cells take their colors from
        ' ComplementosEtiquetas.
        Dim ComplementosEtiquetasTitulosAllBorder As Integer = If(Me.PDFLayout.ComplementosEtiquetasTitulos.Bordes, PDF40.ALLBORDERS, NOBORDERS)

        Dim EtiquetasPersonalizadas As List(Of EtiquetaPersonalizada) = Nothing
        If c.GetType() Is GetType(Comprobante40) Then
            EtiquetasPersonalizadas = c.Addenda.EtiquetasPersonalizadas
        End If

        ' The first pass only counts qualifying labels, at two cells each. This lets the title row
        ' be added only when at least one label will follow it.
        Dim countEP As Integer = 0
        For Each e As EtiquetaPersonalizada In EtiquetasPersonalizadas
            If Not Utilities.CStr2(e.Nombre, "").StartsWith(PREFIJO_ETIQUETA_ANTES_TOTALES) AndAlso Not Utilities.CStr2(e.Nombre, "").StartsWith(PREFIJO_ETIQUETA_DESPUES_TOTALES) Then
                countEP += 2
            End If
        Next

        If countEP > 0 Then
            ' Here the last argument is tbl4.NumberOfColumns, while the label cells pass 1.
            tbl4.AddCell(TextCell(IIf(Lang = LangSel.SPA, "ETIQUETAS PERSONALIZADAS", "CUSTOM LABELS"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, ComplementosEtiquetasTitulosAllBorder, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, tbl4.NumberOfColumns))
        End If

        countEP = 0
        ' The second pass must use the same filter as the first so that the count matches the
        ' cells added. countEP is reset so it counts only cells added here, for the padding below.
        For Each e As EtiquetaPersonalizada In EtiquetasPersonalizadas
            If Not Utilities.CStr2(e.Nombre, "").StartsWith(PREFIJO_ETIQUETA_ANTES_TOTALES) AndAlso Not Utilities.CStr2(e.Nombre, "").StartsWith(PREFIJO_ETIQUETA_DESPUES_TOTALES) Then
                tbl4.AddCell(TextCell(e.Nombre, 0, 6, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, ComplementosEtiquetasTitulosAllBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                tbl4.AddCell(TextCell(e.Valor, 0, 6, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, ComplementosEtiquetasTitulosAllBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                countEP += 2
            End If
        Next

        ' countEP only grows by 2, so countEP Mod 4 is 0 or 2 and this loop adds zero or two
        ' blank cells. For example, three labels give 6 Mod 4 = 2, so i runs from 1 to 2 and two
        ' blanks are added.
        For i As Integer = 1 To (countEP Mod tbl4.NumberOfColumns)
            ' Padding matters because iTextSharp does not draw an incomplete last row of a
            ' PdfPTable by default. Without it, an odd final label pair would be dropped.
            tbl4.AddCell(TextCell(Space(1), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, ComplementosEtiquetasTitulosAllBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
        Next

        ' Adds 7 for the SpacingBefore set above, since TotalHeight covers only the rows.
        TblEtiquetasPersonalizadasHeight = tbl4.TotalHeight + 7
        Return tbl4
    End Function


#End Region

End Class
