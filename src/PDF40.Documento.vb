' Renders a CFDI 4.0 invoice as a Letter-size PDF with iTextSharp and returns its bytes.
' GetPdfFromComprobante drives the whole layout. It configures the page event handler, picks a
' header builder and adds the related-CFDI, global-information and complement tables as they are
' built, summing their heights in sizeLegendas. It builds the totals, signatures, pagaré and CBB
' footer tables before the concepts table, because their heights go into shared fields that are
' subtracted from a 702-point budget. The concepts table is padded with empty rows until that
' budget is used up, which pushes the footer tables down the page. Since the Tbl* tables and
' heights are instance fields that outlive a call, each run resets the optional ones before
' filling them again.
Imports System.IO
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports CALNOFEN.DescargaDesk.CFDI4_0
Imports System.Drawing.Imaging
Imports Bytescout.BarCode

Partial Public Class PDF40


    ''' <summary>
    ''' Builds a one-cell table holding the promissory-note legend, filled in from the addenda. It
    ''' records the table's height in TblPagareHeight for the filler budget. GetPdfFromComprobante
    ''' calls it only when c.Addenda.Pagare is set.
    ''' </summary>
    Private Function GetPdfPagare(ByVal c As Object) As PdfPTable
        Dim tbl As PdfPTable = Nothing
        If c.Addenda IsNot Nothing Then
            If c.Addenda.Pagare IsNot Nothing Then

                tbl = New PdfPTable(1)
                With tbl
                    .TotalWidth = 572            'Fix the pdf table width to 572
                    .LockedWidth = True
                    .DefaultCell.Border = Rectangle.NO_BORDER
                    .SpacingBefore = 7
                End With
                Dim rs As String = ""
                Dim fecha As DateTime
                Dim fec_str As String
                Dim per As String
                Dim teX As String
                ' Only a Comprobante40 supplies the issuer name; any other type leaves rs empty,
                ' so [RazonSocial] is replaced by nothing.
                If c.GetType Is GetType(Comprobante40) Then
                    rs = c.Emisor.Nombre
                End If
                fecha = CDate2(c.Addenda.Pagare.FechaPago)
                fec_str = ""
                ' A date equal to the default DateTime (Nothing) leaves fec_str empty, so [Fecha]
                ' is removed from the legend instead of showing a default date.
                If fecha <> Nothing Then
                    fec_str = Date2Str(fecha, "dd/MM/yyyy")
                End If
                ' The rate is printed with Decimal.ToString, so the decimal separator follows the
                ' current culture.
                per = CDec2(c.Addenda.Pagare.TazaInteres, 0).ToString
                ' IIf returns Object, which is passed to String.Copy through late binding; Lang
                ' decides between the Spanish and English legend.
                teX = String.Copy(IIf(Lang = LangSel.SPA, LEYENDA_PAGARE, LEYENDA_PAGARE_EN))
                ' The placeholders are literal tokens in the legend text. Any token that is
                ' missing from the legend is simply left alone by Replace.
                teX = teX.Replace("[RazonSocial]", rs).Replace("[Fecha]", fec_str).Replace("[Porcentaje]", per)


                With tbl
                    .AddCell(TextCell(teX, Element.ALIGN_LEFT, 6, 0, BLACK, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
                End With
            End If
        End If
        ' Adds 7 to match the SpacingBefore set above, because the filler calculation subtracts
        ' this value as the space the pagaré takes.
        TblPagareHeight = tbl.TotalHeight + 7
        Return tbl
    End Function

    ''' <summary>
    ''' Builds the footer with the QR code in one column and, in the other, the CFDI seal, the SAT
    ''' seal and the SAT original chain. Which side each goes on comes from
    ''' PDFLayout.CBB.AlineacionElementoPrincipal. The height is left in TblCBBHeight.
    ''' </summary>
    Private Function GetPdfCBB(ByVal c As Object) As PdfPTable

        ' The header's border setting applies only to the value cells; the title and spacer cells
        ' pass 0.
        Dim bordered As Integer = If(PDFLayout.Cabecera.Bordes, ALLBORDERS, NOBORDERS)
        Dim mtct As New PdfPTable(2)
        With mtct
            .TotalWidth = 572      'Fix the pdf table width to 572
            .LockedWidth = True
            .DefaultCell.Border = Rectangle.NO_BORDER
            .SpacingBefore = 7
        End With
        ' The widths add up to the locked 572. With DERECHA the 452-point text column comes first
        ' and the 120-point QR column second; otherwise the order is reversed. The cells added
        ' later follow the same order.
        Select Case PDFLayout.CBB.AlineacionElementoPrincipal
            Case PDF40.SectionLayout.OrientacionElemento.DERECHA
                mtct.SetWidths(New Integer() {452, 120})
            Case Else
                mtct.SetWidths(New Integer() {120, 452}) 'este es el ancho de las 2 columnas
        End Select
        'Sección de firmas
        '======================================================
        Dim montosLetras As New PdfPTable(1)
        With montosLetras
            .TotalWidth = 452
            .LockedWidth = True
            .SetWidths(New Integer() {452})
            .DefaultCell.Border = Rectangle.NO_BORDER

            ' Keeps the seal block on one page instead of letting iTextSharp split it across a
            ' page break.
            .KeepTogether = True
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "SELLO DIGITAL DEL CFDI", "DIGITAL SIGNATURE OF CFDI"), Element.ALIGN_LEFT, 7, 1, PDFLayout.CBB.ColorNegrita, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
            ' An empty seal is replaced by "-" on the comprobante object itself, so the fe
            ' parameter built later from c.Sello also sees "-".
            If CStr2(c.Sello, "") = "" Then c.Sello = "-"
            .AddCell(TextCell(c.Sello, Element.ALIGN_LEFT, 6, 0, BLACK, WHITE, bordered, 1, PDFLayout.Cabecera.ColorBorde, 2, 0, 2, 2, 1))
            ' An empty spacer row separates the seal blocks; the same spacer appears again before
            ' the original chain.
            .AddCell(TextCell("", Element.ALIGN_LEFT, 7, 0, BLACK, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "SELLO DIGITAL DEL SAT", "DIGITAL SIGNATURE OF SAT"), Element.ALIGN_LEFT, 7, 1, PDFLayout.CBB.ColorNegrita, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
            ' Without a complement or a fiscal stamp, a "-" is printed in the SAT seal's place.
            If c.Complemento IsNot Nothing Then
                If c.Complemento.TimbreFiscalDigital IsNot Nothing Then
                    .AddCell(TextCell(c.Complemento.TimbreFiscalDigital.SelloSAT, Element.ALIGN_LEFT, 6, 0, PDFLayout.CBB.ColorNormal, WHITE, bordered, 1, PDFLayout.Cabecera.ColorBorde, 2, 0, 2, 2, 1))
                Else
                    .AddCell(TextCell("-", Element.ALIGN_LEFT, 7, 0, BLACK, WHITE, bordered, 1, PDFLayout.Cabecera.ColorBorde, 2, 0, 2, 2, 1))
                End If
            Else
                .AddCell(TextCell("-", Element.ALIGN_LEFT, 7, 0, BLACK, WHITE, bordered, 1, PDFLayout.Cabecera.ColorBorde, 2, 0, 2, 2, 1))
            End If
            .AddCell(TextCell("", Element.ALIGN_LEFT, 7, 0, BLACK, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
            Dim cadCertificadoSAT As String = ""
            If c.Complemento IsNot Nothing Then
                If c.Complemento.TimbreFiscalDigital IsNot Nothing Then
                    ' The original chain comes from the stamp object; if it is missing or empty, a
                    ' "-" is printed.
                    cadCertificadoSAT = c.Complemento.TimbreFiscalDigital.GetOriginalString
                End If
            End If
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "CADENA ORIGINAL DEL COMPLEMENTO DE CERTIFICACIÓN DIGITAL DEL SAT", "ORIGINAL CHAIN OF SAT'S COMPLEMENT CERTIFICATION"), Element.ALIGN_LEFT, 7, 1, PDFLayout.CBB.ColorNegrita, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
            If cadCertificadoSAT = "" Then cadCertificadoSAT = "-"
            .AddCell(TextCell(cadCertificadoSAT, Element.ALIGN_LEFT, 6, 0, PDFLayout.CBB.ColorNormal, WHITE, bordered, 1, PDFLayout.Cabecera.ColorBorde, 2, 0, 2, 2, 1))

        End With

        'Código de Barras
        '======================================================
        Dim cbb As New PdfPCell()
        With cbb
            .Border = Rectangle.NO_BORDER
            Select Case PDFLayout.CBB.AlineacionElementoPrincipal
                Case PDF40.SectionLayout.OrientacionElemento.DERECHA
                    ' The 20-point padding sits on the side that faces the text column, leaving a
                    ' gap between the QR code and the seals.
                    .PaddingLeft = 20
                    .PaddingRight = 0
                Case Else
                    .PaddingLeft = 0
                    .PaddingRight = 20
            End Select
            .PaddingTop = 8
            .PaddingBottom = 0
            Dim CBBString As String = ""
            Dim intAtt As Integer
            If c.Complemento IsNot Nothing Then
                If c.Complemento.TimbreFiscalDigital IsNot Nothing Then

                    ' Only a Comprobante40 gets the SAT verification URL. For any other stamped
                    ' type, CBBString stays empty.
                    If c.GetType Is GetType(Comprobante40) Then
                        '?id=UUID&re=RFCEmisor&rr=RFCReceptor&tt=Total&fe=ÚltimosOcho
                        CBBString = String.Format("{0}?&id={1}&re={2}&rr={3}&tt={4}&fe={5}",
                                                    "https://verificacfdi.facturaelectronica.sat.gob.mx/default.aspx",
                                                    c.Complemento.TimbreFiscalDigital.UUID,
                                                    c.Emisor.Rfc,
                                                    c.Receptor.Rfc,
                                                    Dec2StrCBBTotal(CDec(c.Total)),
                                                    Right2(CStr(c.Sello), 8))

                        ' For example, a seal ending in "...Xy12AbC=" gives fe=y12AbC= plus the
                        ' character before it: the last eight characters, via Right2.
                        intAtt = 13

                    End If
                Else
                    ' Without a fiscal stamp, the QR code encodes a plain notice instead of a
                    ' verification URL.
                    CBBString = IIf(Lang = LangSel.SPA, "SIN VALOR FISCAL", "NO FISCAL VALUE")
                End If
            Else
                CBBString = IIf(Lang = LangSel.SPA, "SIN VALOR FISCAL", "NO FISCAL VALUE")
            End If

            ' The bitmap is turned into encoded bytes with ImageConverter. It can be disposed once
            ' the bytes exist, because iTextSharp builds its own image from the byte array.
            Dim bcbb As System.Drawing.Image = Utilities.BarcodeImage(CBBString)
            Dim conv As New ImageConverter()
            Dim bytcbb() As Byte = CType(conv.ConvertTo(bcbb, GetType(Byte())), Byte())
            bcbb.Dispose()
            Dim qrcbb As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(bytcbb)            '//convertir el elemento image a PDF
            ' ScaleToFit keeps the aspect ratio within 100×100. That equals the 120-point column
            ' minus the 20-point padding.
            qrcbb.ScaleToFit(100, 100)
            .AddElement(qrcbb)
        End With
        'Inserción de Firma y Certificado
        '======================================================

        Select Case PDFLayout.CBB.AlineacionElementoPrincipal
            ' The cells must go in the same order as the widths set earlier; otherwise the
            ' 120-point column would hold the seal text.
            Case PDF40.SectionLayout.OrientacionElemento.DERECHA
                mtct.AddCell(montosLetras)
                mtct.AddCell(cbb)
            Case Else
                mtct.AddCell(cbb)
                mtct.AddCell(montosLetras)
        End Select


        ' GetPdfFromComprobante subtracts this value from its page budget when sizing the concepts
        ' filler.
        TblCBBHeight = mtct.TotalHeight

        Return mtct
    End Function

    ''' <summary>
    ''' Builds the whole PDF for one comprobante and returns it as a byte array. It sets several
    ''' instance fields (Lang, CurrencySymbol, UseCurrencySymbol, PDFLayout and the Tbl* tables)
    ''' that remain set after the call.
    ''' </summary>
    Public Function GetPdfFromComprobante(ByVal c As Comprobante40) As Byte()
        Dim usedif As Boolean = True
        '====================================================================================

        '-- Document page:  612 * 792
        Dim doc As New Document(PageSize.LETTER, LEFT_MARGIN, RIGHT_MARGIN, TOP_MARGIN, BOTTOM_MARGIN)
        Dim sizeLegendas As Single = 0
        '====================================================================================
        If UseCurrencySymbol Then
            ' Any currency not listed clears UseCurrencySymbol on the instance. Later calls then
            ' skip this mapping even for MXN or USD until the flag is set again.
            Select Case c.Moneda
                Case "CAD"
                    CurrencySymbol = "C$  "
                Case "CNY", "JPY"
                    CurrencySymbol = "¥  "
                Case "EUR"
                    CurrencySymbol = "€  "
                Case "GBP"
                    CurrencySymbol = "£  "
                Case "MXN", "USD"
                    CurrencySymbol = "$"
                Case Else
                    CurrencySymbol = ""
                    UseCurrencySymbol = False
            End Select
        End If
        Using ms As New MemoryStream
            '====================================================================================
            Dim eve As New PdfEventHandler
            ' The handler gets the instance's language first. The addenda language chosen later is
            ' copied to it again.
            With eve
                .TemplateBytes = TemplateBytes
                .Lang = Lang
                .WaterMarkText = WaterMarkText
                .BottomCenterText = BottomCenterText
                '---------------
                If IsTest Then .WaterMarkText = "VISTA PREVIA"
                ' Checked after IsTest, so a canceled preview shows CANCELADO instead of VISTA
                ' PREVIA.
                If IsCanceled Then .WaterMarkText = "CANCELADO"
            End With
            '====================================================================================
            '-- instanciates the object PDF
            Dim w As PdfWriter = PdfWriter.GetInstance(doc, ms)
            ' The page event is attached before doc.Open, so the handler receives the events of
            ' the first page.
            w.PageEvent = eve
            '-- open the document
            doc.Open()

            ' A default layout is created before any builder reads PDFLayout; GetPdfCBB and the
            ' filler rows both depend on it.
            If PDFLayout Is Nothing Then
                PDFLayout = New InfoFormatoPDF
            End If

            '-- and sets the font
            FontName = CType([Enum].Parse(GetType(FuentePDFBasic), PDFLayout.NombreFuente), FuentePDFBasic)
            If c IsNot Nothing Then
                If c.Addenda IsNot Nothing Then
                    ' The addenda language overrides the instance language and is pushed to the
                    ' handler again, which holds its own copy.
                    Lang = CInt(c.Addenda.IdiomaPDF)
                    eve.Lang = Lang
                End If
            End If

            Dim isDIF As Boolean = False
            Try
                ' The UsuarioDIF setting is a comma-separated RFC list that must match exactly.
                ' For example, "AAA010101AAA, BBB010101BBB" holds " BBB010101BBB" with a leading
                ' space, so BBB010101BBB would not match.
                Dim RFCs() As String = CStr2(System.Configuration.ConfigurationManager.AppSettings("UsuarioDIF"), "").Split(",")
                ' Any exception in this block leaves isDIF False, so the standard header is used.
                isDIF = Array.IndexOf(RFCs, CStr2(c.Emisor.Rfc, "")) >= 0
            Catch

            End Try


            ' DIF issuers get their own header plus a client table; everyone else gets the
            ' standard header, and TblClienteDIF is cleared.
            If isDIF = False Then
                TblHeader = GetPdfHeader(c)
                TblClienteDIF = Nothing
            Else
                If isDIF = True Then
                    TblHeader = GetPdfHeaderDIF(c)
                    TblClienteDIF = GetPdfClienteDIF(c)
                End If
            End If

            doc.Add(TblHeader)
            If TblClienteDIF IsNot Nothing Then
                doc.Add(TblClienteDIF)
            End If

            ' Related CFDIs are added right after the header, and their height counts toward the
            ' filler budget.
            If c.CfdiRelacionados IsNot Nothing Then
                TblCFDIRelacionados = GetPdfCFDIRelacionados(c)
                If TblCFDIRelacionados IsNot Nothing Then
                    sizeLegendas += TblCFDIRelacionados.TotalHeight
                    doc.Add(TblCFDIRelacionados)
                End If
            End If


            If c.InformacionGlobal IsNot Nothing Then
                TblInformacionGlobal = GetPdfInformacionGlobal(c)
                If TblInformacionGlobal IsNot Nothing Then
                    sizeLegendas += TblInformacionGlobal.TotalHeight
                    doc.Add(TblInformacionGlobal)
                End If
            End If
            ' Both builders above also leave their height in TblEtiquetasPersonalizadasHeight, which
            ' the budget below keeps for the custom labels; sizeLegendas already counts them.
            TblEtiquetasPersonalizadasHeight = 0
            ' Cleared on every call so that a custom-label table left by an earlier comprobante is
            ' not printed again.
            TblEtiquetasPersonalizadas = Nothing

            If c IsNot Nothing Then
                If c.Addenda IsNot Nothing Then
                    ' The language is set again from the addenda, keeping Lang in step for the
                    ' custom-label builder.
                    Lang = CInt(c.Addenda.IdiomaPDF)
                    If c.Addenda.EtiquetasPersonalizadas IsNot Nothing Then
                        If c.Addenda.EtiquetasPersonalizadas.Count > 0 Then
                            TblEtiquetasPersonalizadas = GetPdfEtiquetasPersonalizadas(c)
                        End If
                    End If
                End If
            End If

            If c.Complemento IsNot Nothing Then

                ' Each complement that is present is built, counted in sizeLegendas and added at
                ' once, in the fixed order of these checks.
                If c.Complemento.Aerolineas IsNot Nothing Then

                    Dim divAerolineas As PdfPTable = GetPdfAerolineas(c)
                    ' sizeLegendas accumulates the heights of the related CFDIs, global information
                    ' and every complement added here for the filler calculation.
                    sizeLegendas += divAerolineas.TotalHeight
                    doc.Add(divAerolineas)

                End If

                If c.Complemento.CertificadoDestruccion IsNot Nothing Then

                    Dim divCertificadoDestruccion As PdfPTable = GetPdfCertificadoDestruccion(c)
                    sizeLegendas += divCertificadoDestruccion.TotalHeight
                    doc.Add(divCertificadoDestruccion)

                End If

                If c.Complemento.ComercioExterior IsNot Nothing Then

                    Dim divComercioExterior As PdfPTable = GetPdfComercioExterior(c)
                    sizeLegendas += divComercioExterior.TotalHeight
                    doc.Add(divComercioExterior)

                End If

                If c.Complemento.ConsumoDeCombustibles11 IsNot Nothing Then

                    Dim divconsumo11 As PdfPTable = GetPdfConsumoDeCombustibles11(c)
                    sizeLegendas += divconsumo11.TotalHeight
                    doc.Add(divconsumo11)

                End If

                If c.Complemento.Detallista IsNot Nothing Then

                    Dim divdetallista As PdfPTable = GetPdfDetallista(c)
                    sizeLegendas += divdetallista.TotalHeight
                    doc.Add(divdetallista)

                End If

                If c.Complemento.Divisas IsNot Nothing Then

                    Dim divdivisas As PdfPTable = GetPdfDivisas(c)
                    sizeLegendas += divdivisas.TotalHeight
                    doc.Add(divdivisas)

                End If

                If c.Complemento.Donatarias IsNot Nothing Then

                    Dim divDonatarias As PdfPTable = GetPdfDonatarias(c)
                    sizeLegendas += divDonatarias.TotalHeight
                    doc.Add(divDonatarias)

                End If


                If c.Complemento.EstadoDeCuentaCombustible12 IsNot Nothing Then

                    Dim divestadodecuentacombustible12 As PdfPTable = GetPdfEstadoDeCuentaCombustible12(c)
                    sizeLegendas += divestadodecuentacombustible12.TotalHeight
                    doc.Add(divestadodecuentacombustible12)

                End If

                If c.Complemento.ImpuestosLocales IsNot Nothing Then

                    Dim divimpuestoslocales As PdfPTable = GetPdfImpLocal(c)
                    sizeLegendas += divimpuestoslocales.TotalHeight
                    doc.Add(divimpuestoslocales)

                End If

                If c.Complemento.INE IsNot Nothing Then

                    Dim ventana As PdfPTable = GetPdfINE(c)
                    sizeLegendas += ventana.TotalHeight
                    doc.Add(ventana)

                End If

                If c.Complemento.LeyendasFiscales IsNot Nothing Then

                    Dim legF As PdfPTable = GetPdfLeyendasFiscales(c)
                    sizeLegendas += legF.TotalHeight
                    doc.Add(legF)

                End If

                If c.Complemento.Nomina IsNot Nothing Then
                    ' Payroll also needs at least one Nomina entry; an empty collection adds
                    ' nothing.
                    If c.Complemento.Nomina.Count > 0 Then
                        Dim divnomina As PdfPTable = GetPdfNomina(c)
                        sizeLegendas += divnomina.TotalHeight
                        doc.Add(divnomina)
                    End If
                End If

                If c.Complemento.NotariosPublicos IsNot Nothing Then

                    Dim divnotariospublicos As PdfPTable = GetPdfNotariosPublicos(c)
                    sizeLegendas += divnotariospublicos.TotalHeight
                    doc.Add(divnotariospublicos)

                End If

                If c.Complemento.ObrasArteAntiguedades IsNot Nothing Then

                    Dim divobrasarteantiguedades As PdfPTable = GetPdfObrasArteAntiguedades(c)
                    sizeLegendas += divobrasarteantiguedades.TotalHeight
                    doc.Add(divobrasarteantiguedades)

                End If

                If c.Complemento.Pagos IsNot Nothing Then

                    Dim divt As PdfPTable = GetPdfPagos(c)
                    sizeLegendas += divt.TotalHeight
                    doc.Add(divt)

                End If

                If c.Complemento.PagoEnEspecie IsNot Nothing Then

                    Dim divPagoEnEspecie As PdfPTable = GetPdfPagoEnEspecie(c)
                    sizeLegendas += divPagoEnEspecie.TotalHeight
                    doc.Add(divPagoEnEspecie)

                End If

                If c.Complemento.parcialesconstruccion IsNot Nothing Then

                    Dim divparcialesconstruccion As PdfPTable = GetPdfParcialesConstruccion(c)
                    sizeLegendas += divparcialesconstruccion.TotalHeight
                    doc.Add(divparcialesconstruccion)

                End If

                If c.Complemento.PFintegranteCoordinado IsNot Nothing Then

                    Dim divPFintegranteCoordinado As PdfPTable = GetPdfPFIC(c)
                    sizeLegendas += divPFintegranteCoordinado.TotalHeight
                    doc.Add(divPFintegranteCoordinado)

                End If

                If c.Complemento.TuristaPasajeroExtranjero IsNot Nothing Then

                    Dim divTuristaPasajeroExtranjero As PdfPTable = GetPdfTuristaPasajeroExtranjero(c)
                    sizeLegendas += divTuristaPasajeroExtranjero.TotalHeight
                    doc.Add(divTuristaPasajeroExtranjero)

                End If

                If c.Complemento.ValesDeDespensa IsNot Nothing Then

                    Dim divvalesdedespensa As PdfPTable = GetPdfValesDeDespensa(c)
                    sizeLegendas += divvalesdedespensa.TotalHeight
                    doc.Add(divvalesdedespensa)

                End If

                If c.Complemento.VehiculoUsado IsNot Nothing Then

                    Dim divvehiculousado As PdfPTable = GetPdfVehiculoUsado(c)
                    sizeLegendas += divvehiculousado.TotalHeight
                    doc.Add(divvehiculousado)

                End If

                If c.Complemento.RenovacionYSustitucionVehiculos IsNot Nothing Then

                    Dim divrenovacionysustitucionvehiculos As PdfPTable = GetPdfRenovacionYSustitucionVehiculos(c)
                    sizeLegendas += divrenovacionysustitucionvehiculos.TotalHeight
                    doc.Add(divrenovacionysustitucionvehiculos)

                End If


                If c.Complemento.IngresosHidrocarburos IsNot Nothing Then

                    Dim div As PdfPTable = GetPdfIngresosHidrocarburos(c)
                    sizeLegendas += div.TotalHeight
                    doc.Add(div)
                End If

                If c.Complemento.GastosHidrocarburos IsNot Nothing Then

                    Dim div As PdfPTable = GetPdfGastosHidrocarburos(c)
                    sizeLegendas += div.TotalHeight
                    doc.Add(div)
                End If

                If c.Complemento.CartaPorte20 IsNot Nothing Then

                    Dim Carta As PdfPTable = GetPdfcartaPorte20(c)
                    sizeLegendas += Carta.TotalHeight
                    doc.Add(Carta)
                End If
            End If

            ' The footer tables are built now but added after the concepts, so that their heights
            ' are known when the filler is sized. TblFirmas and TblPagare are cleared first so
            ' values from an earlier call are not reused.
            TblTotals = GetPdfTotals(c)
            TblFirmas = Nothing
            TblPagare = Nothing

            If c IsNot Nothing Then
                If c.Addenda IsNot Nothing Then
                    If c.Addenda.Firmas IsNot Nothing Then
                        If c.Addenda.Firmas.Count > 0 Then
                            TblFirmas = GetPdfFirmas(c)
                        End If
                    End If

                    If c.Addenda.Pagare IsNot Nothing Then
                        TblPagare = GetPdfPagare(c)
                    End If

                End If
            End If
            ' The CBB footer is always built, even without a stamp, in which case it carries the
            ' no-fiscal-value QR code.
            TblCBB = GetPdfCBB(c)

            ' Custom labels are printed between the complements and the concepts table.
            If TblEtiquetasPersonalizadas IsNot Nothing Then
                doc.Add(TblEtiquetasPersonalizadas)
            End If

            If c.Conceptos IsNot Nothing Then

                TblConceptos = GetPdfConceptos(c)

                If TblConceptos IsNot Nothing Then

                    ' The 702-point budget covers the header, the custom labels, every footer
                    ' table, the concepts and the legends. For example, with a 150-point header,
                    ' 80 for totals, 130 for the CBB, 100 for concepts and nothing else, dif =
                    ' 242.
                    Dim dif As Single = 702 - TblHeaderHeight - TblClienteDIFHeight - TblEtiquetasPersonalizadasHeight -
                        TblTotalsHeight - TblFirmasHeight - TblPagareHeight - TblCBBHeight - TblConceptosHeight - sizeLegendas

                    ' When dif is zero or negative, the content already fills the budget and no
                    ' filler rows are added.
                    If dif > 0 Then

                        Dim h As Integer = 9
                        ' Each empty row is taken to be 9 points tall. The inclusive loop adds one
                        ' row more than dif \ h: for dif = 242 it runs 0 to 26, which is 27 rows.
                        For ii As Integer = 0 To CInt(dif \ h)
                            ' Filler rows use the border setting of the complement title layout.
                            AddEmptyConcepto(TblConceptos, If(PDFLayout.ComplementosEtiquetasTitulos.Bordes, ALLBORDERS, NOBORDERS))
                        Next
                    End If
                    doc.Add(TblConceptos)
                End If
            End If

            'realizar impresiones de importes y firmas
            If TblTotals IsNot Nothing Then doc.Add(TblTotals)
            ' The footer goes out in a fixed order: totals, signatures, pagaré, then the seals and
            ' QR code.
            If TblFirmas IsNot Nothing Then doc.Add(TblFirmas)
            If TblPagare IsNot Nothing Then doc.Add(TblPagare)
            If TblCBB IsNot Nothing Then doc.Add(TblCBB)
            '====================================================================================
            doc.Close()

            '-- return the pdf data
            Return ms.ToArray()
        End Using

    End Function

End Class
