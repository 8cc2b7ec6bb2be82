' Renders either a CFDI 3.3 comprobante or a retention document into a letter-size PDF built in
' memory, and returns its bytes. Both entry points follow the same sequence. They set up a
' PdfEventHandler carrying the background template, language and watermark, open the document and
' resolve the font from the layout. They then add the header, any addenda tables, one table for
' each complement present, and the closing blocks. They share instance state: Lang,
' CurrencySymbol, PDFLayout, FontName and the Tbl* tables with their height fields, which the
' comprobante path fills first and reads later to size the concept table. GetPdfCFDIRelacionados
' reports its height through TblEtiquetasPersonalizadasHeight, so its caller must copy that field
' and reset it right after the call.
Imports System.IO
Imports System.Configuration

Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports CALNOFEN.DescargaDesk.CFDI3_3

Partial Public Class PDF33

    ''' <summary>
    ''' Builds the comprobante PDF in page order and returns the bytes taken from the memory stream
    ''' once the document is closed. Tables whose heights feed the concept-area padding are created
    ''' before the concept table, even when they are placed on the page after it.
    ''' </summary>
    Public Function GetPdfFromComprobante(ByVal c As Comprobante33) As Byte()
        ' OneLine is never changed and serves only as the True value that the DIF branch compares
        ' EsDIF against, so that branch runs exactly when EsDIF is True.
        Dim OneLine = True
        Dim page As New Document(PageSize.LETTER, LEFT_MARGIN, RIGHT_MARGIN, TOP_MARGIN, BOTTOM_MARGIN)
        ' Running total of the TotalHeight of every complement table added below; it shrinks the
        ' blank space reserved for concept rows.
        Dim ComplementosHeight As Single = 0.0F

        ' Chooses a prefix by ISO currency code: CAD, CNY, EUR, GBP and JPY symbols carry two
        ' trailing spaces, while MXN and USD get a bare dollar sign. Any other code clears the
        ' symbol and sets UseCurrencySymbol to False on the instance, so it stays off for later
        ' calls on the same object.
        If Me.UseCurrencySymbol Then
            Select Case c.Moneda ' http://www.xe.com/symbols.php
                Case "CAD" ' Canadian Dollar
                    CurrencySymbol = "C$  "
                Case "CNY" ' Chinese Yuan
                    CurrencySymbol = "¥  "
                Case "EUR" ' Euro
                    CurrencySymbol = "€  "
                Case "GBP" ' British Pound
                    CurrencySymbol = "£  "
                Case "JPY" ' Japanese Yen
                    CurrencySymbol = "¥  "
                Case "MXN" ' Mexican Peso
                    CurrencySymbol = "$"
                Case "USD" ' USA Dollar
                    CurrencySymbol = "$"
                Case Else
                    CurrencySymbol = ""
                    Me.UseCurrencySymbol = False
            End Select
        End If
        ' The document writes into this stream, and its bytes are read only after page.Close has
        ' finished the PDF.
        Using ms As New MemoryStream()
            ' Create the PDF writer assigning the document and stream
            ' We will need to trigger PageEvents for watermarks and custom background
            Dim pe As New PdfEventHandler With {
            .TemplateBytes = Me.TemplateBytes,
            .Lang = Lang,
            .WaterMarkText = Me.WaterMarkText,
            .BottomCenterText = Me.BottomCenterText
        }


            ' These checks override any WaterMarkText copied into the handler. The canceled check
            ' runs last, so a document that is both a test and canceled shows CANCELADO.
            If Me.IsTest Then
                pe.WaterMarkText = "VISTA PREVIA"
            End If

            If Me.IsCanceled Then
                pe.WaterMarkText = "CANCELADO"
            End If

            ' The writer is bound and the page event attached before Open, so the handler already
            ' takes part when the first page starts.
            Dim writer = PdfWriter.GetInstance(page, ms)
            writer.PageEvent = pe
            page.Open()

            ' A default layout is created when none was supplied. NombreFuente must name a
            ' FuentePDFBasic member, otherwise Enum.Parse throws.
            If Me.PDFLayout Is Nothing Then
                PDFLayout = New InfoFormatoPDF
            End If
            Me.FontName = [Enum].Parse(GetType(FuentePDFBasic), PDFLayout.NombreFuente)

            ' The addenda language replaces Lang before the header is built and is also pushed
            ' into the handler, which was created with the earlier value.
            If c IsNot Nothing Then
                If c.Addenda IsNot Nothing Then
                    Lang = c.Addenda.IdiomaPDF
                    pe.Lang = Lang
                End If
            End If

            ' Any exception in this block, such as a missing setting or a null Emisor, leaves
            ' EsDIF False, and the standard header is used.
            Dim EsDIF As Boolean = False
            Try
                Dim usuarioDif = ConfigurationManager.AppSettings.Item("UsuarioDIF")
                ' The setting holds a comma-separated list. Split keeps surrounding spaces, so an
                ' entry written after ", " keeps its leading space. Array.IndexOf then matches
                ' strings exactly and case-sensitively against the issuer's Rfc.
                Dim itms As String() = Utilities.CStr2(usuarioDif, "").Split(","c)

                EsDIF = Array.IndexOf(itms, Utilities.CStr2(c.Emisor.Rfc, "")) >= 0
            Catch
            End Try

            ' Issuers on the DIF list get their own header plus a client table. Everyone else gets
            ' the standard header, and TblClienteDIF is cleared so a table left from an earlier
            ' call on this instance is not added again.
            If Not EsDIF Then
                TblHeader = GetPdfHeader(c)
                TblClienteDIF = Nothing

            ElseIf EsDIF = OneLine Then  'DIF
                TblHeader = GetPdfHeaderDIF(c)
                TblClienteDIF = GetPdfClienteDIF(c)
            End If
            page.Add(TblHeader)
            If TblClienteDIF IsNot Nothing Then
                page.Add(TblClienteDIF)
            End If
            ' The custom-label table and its height are reset here because GetPdfCFDIRelacionados
            ' below writes its own height into the same field.
            TblEtiquetasPersonalizadas = Nothing
            TblEtiquetasPersonalizadasHeight = 0.0F
            Dim RelacionadosHeight As Single = 0.0F
            If c.CfdiRelacionados Is Nothing = False Then
                TblCFDIRelacionados = GetPdfCFDIRelacionados(c)
                If TblCFDIRelacionados IsNot Nothing Then
                    page.Add(TblCFDIRelacionados)
                    ' The related-CFDI height moves to RelacionadosHeight and the shared field is
                    ' zeroed. This way the later free-space subtraction counts that height exactly
                    ' once, and the field holds only what is written to it afterwards.
                    RelacionadosHeight = TblEtiquetasPersonalizadasHeight
                    TblEtiquetasPersonalizadasHeight = 0.0F
                End If
            End If
            If c IsNot Nothing Then
                If c.Addenda IsNot Nothing Then

                    ' The custom-label table is built here but added only after all complement
                    ' tables, so it sits between the complements and the concept table.
                    Lang = c.Addenda.IdiomaPDF
                    If c.Addenda.EtiquetasPersonalizadas IsNot Nothing Then
                        ' An empty label list produces no table, the same as a missing one.
                        If c.Addenda.EtiquetasPersonalizadas.Count > 0 Then
                            TblEtiquetasPersonalizadas = GetPdfEtiquetasPersonalizadas(c)
                        End If
                    End If
                End If
            End If

            ' Each complement present adds one table in this fixed order, and its TotalHeight is
            ' added to ComplementosHeight before the table goes onto the page.
            If c.Complemento IsNot Nothing Then
                If c.Complemento.Aerolineas IsNot Nothing Then
                    Dim tblAerolineas As PdfPTable = GetPdfAerolineas(c)
                    ComplementosHeight += tblAerolineas.TotalHeight
                    page.Add(tblAerolineas)

                End If 'Aerolineas

                If c.Complemento.CertificadoDestruccion IsNot Nothing Then
                    Dim tblCertificadoDestruccion As PdfPTable = GetPdfCertificadoDestruccion(c)
                    ComplementosHeight += tblCertificadoDestruccion.TotalHeight
                    page.Add(tblCertificadoDestruccion)

                End If 'CertificadoDestruccion

                If c.Complemento.ComercioExterior IsNot Nothing Then
                    Dim tblComercioExterior As PdfPTable = GetPdfComercioExterior(c)
                    ComplementosHeight += tblComercioExterior.TotalHeight
                    page.Add(tblComercioExterior)
                End If 'ComercioExterior

                If c.Complemento.ConsumoDeCombustibles IsNot Nothing Then
                    Dim tblConsumoDeCombustibles As PdfPTable = GetPdfConsumoDeCombustibles(c)
                    ComplementosHeight += tblConsumoDeCombustibles.TotalHeight
                    page.Add(tblConsumoDeCombustibles)
                End If 'ConsumoDeCombustibles

                If c.Complemento.ConsumoDeCombustibles11 IsNot Nothing Then
                    Dim tblConsumoDeCombustibles11 As PdfPTable = GetPdfConsumoDeCombustibles11(c)
                    ComplementosHeight += tblConsumoDeCombustibles11.TotalHeight
                    page.Add(tblConsumoDeCombustibles11)
                End If 'ConsumoDeCombustibles11

                If c.Complemento.Detallista IsNot Nothing Then
                    Dim tblDetallista As PdfPTable = GetPdfDetallista(c)
                    ComplementosHeight += tblDetallista.TotalHeight
                    page.Add(tblDetallista)
                End If 'Detallista

                If c.Complemento.Divisas IsNot Nothing Then
                    Dim tblDivisas As PdfPTable = GetPdfDivisas(c)
                    ComplementosHeight += tblDivisas.TotalHeight
                    page.Add(tblDivisas)
                End If 'Divisas

                If c.Complemento.Donatarias IsNot Nothing Then
                    Dim tblDonatarias As PdfPTable = GetPdfDonatarias(c)
                    ComplementosHeight += tblDonatarias.TotalHeight
                    page.Add(tblDonatarias)
                End If 'Donatarias

                If c.Complemento.EstadoDeCuentaCombustible IsNot Nothing Then
                    Dim tblEstadoDeCuentaCombustible As PdfPTable = GetPdfEstadoDeCuentaCombustible(c)
                    ComplementosHeight += tblEstadoDeCuentaCombustible.TotalHeight
                    page.Add(tblEstadoDeCuentaCombustible)
                End If 'EstadoDeCuentaCombustible

                'Se agrega al complemento de estado de cuenta de combustible 1.2
                If c.Complemento.EstadoDeCuentaCombustible12 IsNot Nothing Then
                    Dim tblEstadoDeCuentaCombustible12 As PdfPTable = GetPdfEstadoDeCuentaCombustible12(c)
                    ComplementosHeight += tblEstadoDeCuentaCombustible12.TotalHeight
                    page.Add(tblEstadoDeCuentaCombustible12)
                End If

                If c.Complemento.ImpuestosLocales IsNot Nothing Then
                    Dim tblImpLocal As PdfPTable = GetPdfImpLocal(c)
                    ComplementosHeight += tblImpLocal.TotalHeight
                    page.Add(tblImpLocal)

                End If 'ImpuestosLocales

                If c.Complemento.INE IsNot Nothing Then
                    Dim tblINE As PdfPTable = GetPdfINE(c)
                    ComplementosHeight += tblINE.TotalHeight
                    page.Add(tblINE)

                End If 'INE

                If c.Complemento.LeyendasFiscales IsNot Nothing Then
                    Dim tblLeyendasFiscales As PdfPTable = GetPdfLeyendasFiscales(c)
                    ComplementosHeight += tblLeyendasFiscales.TotalHeight
                    page.Add(tblLeyendasFiscales)
                End If 'LeyendasFiscales

                ' Nomina is a collection and gets a table only when it is non-empty, whereas the
                ' other complements only need to be non-null.
                If c.Complemento.Nomina IsNot Nothing Then
                    If c.Complemento.Nomina.Count > 0 Then
                        Dim tblNomina As PdfPTable = GetPdfNomina(c)
                        ComplementosHeight += tblNomina.TotalHeight
                        page.Add(tblNomina)
                    End If
                End If 'Nomina

                If c.Complemento.NotariosPublicos IsNot Nothing Then
                    Dim tblNotariosPublicos As PdfPTable = GetPdfNotariosPublicos(c)
                    ComplementosHeight += tblNotariosPublicos.TotalHeight
                    page.Add(tblNotariosPublicos)
                End If 'NotariosPublicos

                If c.Complemento.ObrasArteAntiguedades IsNot Nothing Then
                    Dim tblObrasArteAntiguedades As PdfPTable = GetPdfObrasArteAntiguedades(c)
                    ComplementosHeight += tblObrasArteAntiguedades.TotalHeight
                    page.Add(tblObrasArteAntiguedades)
                End If 'ObrasArteAntiguedades

                If c.Complemento.Pagos IsNot Nothing Then
                    Dim tblPagos As PdfPTable = GetPdfPagos(c)
                    ComplementosHeight += tblPagos.TotalHeight
                    page.Add(tblPagos)
                End If 'Pagos

                If c.Complemento.PagoEnEspecie IsNot Nothing Then
                    Dim tblPagoEnEspecie As PdfPTable = GetPdfPagoEnEspecie(c)
                    ComplementosHeight += tblPagoEnEspecie.TotalHeight
                    page.Add(tblPagoEnEspecie)
                End If 'PagoEnEspecie

                If c.Complemento.parcialesconstruccion IsNot Nothing Then
                    Dim tblparcialconstruccion As PdfPTable = GetPdfParcialesConstruccion(c)
                    ComplementosHeight += tblparcialconstruccion.TotalHeight
                    page.Add(tblparcialconstruccion)
                End If 'ParcialesConstruccion

                If c.Complemento.PFintegranteCoordinado IsNot Nothing Then
                    Dim tblPfic As PdfPTable = GetPdfPFIC(c)
                    ComplementosHeight += tblPfic.TotalHeight
                    page.Add(tblPfic)
                End If 'PFintegranteCoordinado

                If c.Complemento.TuristaPasajeroExtranjero IsNot Nothing Then
                    Dim tblTuristaPasajeroExtranjero As PdfPTable = GetPdfTuristaPasajeroExtranjero(c)
                    ComplementosHeight += tblTuristaPasajeroExtranjero.TotalHeight
                    page.Add(tblTuristaPasajeroExtranjero)
                End If 'TuristaPasajeroExtranjero

                If c.Complemento.ValesDeDespensa IsNot Nothing Then
                    Dim tblValesDeDespensa As PdfPTable = GetPdfValesDeDespensa(c)
                    ComplementosHeight += tblValesDeDespensa.TotalHeight
                    page.Add(tblValesDeDespensa)
                End If 'ValesDeDespensa

                If c.Complemento.VehiculoUsado IsNot Nothing Then
                    Dim tblVehiculoUsado As PdfPTable = GetPdfVehiculoUsado(c)
                    ComplementosHeight += tblVehiculoUsado.TotalHeight
                    page.Add(tblVehiculoUsado)
                End If 'VehiculoUsado

                If c.Complemento.RenovacionYSustitucionVehiculos IsNot Nothing Then
                    Dim tblRSV As PdfPTable = GetPdfRenovacionYSustitucionVehiculos(c)
                    ComplementosHeight += tblRSV.TotalHeight
                    page.Add(tblRSV)
                End If 'RenovacionYSustitucionVehiculos

                If c.Complemento.CartaPorte20 IsNot Nothing Then
                    Dim tblCP20 As PdfPTable = GetPdfcartaPorte20(c)
                    ComplementosHeight += tblCP20.TotalHeight
                    page.Add(tblCP20)
                End If
            End If 'c.Complemento != null

            ' Totals, signatures, promissory note and the CBB table are built now, ahead of the
            ' concept table, but placed on the page after it. Firmas and Pagare are reset first so
            ' tables from a previous call are not reused when the addenda lacks them.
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
            TblCBB = GetPdfCBB(c)

            If TblEtiquetasPersonalizadas IsNot Nothing Then
                page.Add(TblEtiquetasPersonalizadas)
            End If

            ' The concept table is padded with blank rows so that it fills whatever space the
            ' other blocks leave within the content budget.
            If c.Conceptos IsNot Nothing Then
                TblConceptos = GetPdfConceptos(c)
                If TblConceptos IsNot Nothing Then
                    ' 702 points is 10.5 inches times 72 points per inch. It is the starting
                    ' budget from which every other block's height is removed.
                    Dim avP As Single = 702.0F ' 10.5 inches of content
                    avP -= TblHeaderHeight
                    avP -= TblClienteDIFHeight
                    avP -= TblEtiquetasPersonalizadasHeight
                    avP -= RelacionadosHeight
                        avP -= TblTotalsHeight
                        avP -= TblFirmasHeight
                        avP -= TblPagareHeight
                        avP -= TblCBBHeight
                        avP -= TblConceptosHeight
                        ' Each complement block above adds its height to ComplementosHeight, so
                        ' the combined height of every complement the document carries is
                        ' subtracted here.
                        avP -= ComplementosHeight
                    ' When the other blocks already use up the whole budget, no padding rows are
                    ' added.
                    If (avP > 0F) Then
                        Dim rH As Integer = 9 ' Height of the concepto row
                        ' Integer division by the 9-point row height gives the row count. For
                        ' example, 100 points left gives Z = 11. CLng first rounds avP to a whole
                        ' number, so 100.6 becomes 101, which still gives 11.
                        Dim Z As Long = CLng(avP) \ rH
                        ' The loop runs from 0 to Z inclusive, so it adds Z + 1 blank rows; with Z
                        ' = 11 that is 12 rows.
                        For n As Integer = 0 To CInt(Z)
                            ' Blank rows follow the border setting of the complement title style,
                            ' not a concept-specific one.
                            AddEmptyConcepto(TblConceptos, If(PDFLayout.ComplementosEtiquetasTitulos.Bordes, ALLBORDERS, NOBORDERS))
                        Next
                    End If
                    page.Add(TblConceptos)
                End If
            End If

            ' The closing blocks follow the concept table in this order: totals, signatures,
            ' pagaré, CBB. Each one is skipped when its builder returned Nothing.
            If TblTotals IsNot Nothing Then
                page.Add(TblTotals)
            End If

            If TblFirmas IsNot Nothing Then
                page.Add(TblFirmas)
            End If

            If TblPagare IsNot Nothing Then
                page.Add(TblPagare)
            End If

            If TblCBB IsNot Nothing Then
                page.Add(TblCBB)
            End If

            page.Close()
            ' ToArray still works on a MemoryStream after it has been closed, so the finished
            ' bytes can be read here once Close has written the whole PDF.
            Return ms.ToArray
        End Using
    End Function
    ''' <summary>
    ''' Builds a one-column table with a title row naming the relation type and one row per related
    ''' UUID. It returns Nothing when the node or its list is missing or the list is empty. As a
    ''' side effect it stores the table height in TblEtiquetasPersonalizadasHeight, which the caller
    ''' reads immediately. The parameter is untyped, so its members are resolved at run time.
    ''' </summary>
    Private Function GetPdfCFDIRelacionados(ByVal c) As PdfPTable
        If c.CfdiRelacionados Is Nothing Then
            Return Nothing
        End If
        If c.CfdiRelacionados.CfdiRelacionado Is Nothing Then
            Return Nothing
        End If
        If c.CfdiRelacionados.CfdiRelacionado.Count = 0 Then
            Return Nothing
        End If
        Dim t As New PdfPTable(1)
        With t
            .TotalWidth = 572.0F
            ' Locking the width makes TotalWidth the real width, which lets TotalHeight be
            ' computed before the table is placed on the page.
            .LockedWidth = True
            .DefaultCell.Border = 0
            .SpacingBefore = 7.0F
            .SetWidths(New Integer() {572})
        End With
        Dim BorderValue As Integer = If(PDFLayout.ComplementosEtiquetasTitulos.Bordes, ALLBORDERS, NOBORDERS)
        ' The relation code is looked up in the catalog, and the title shows the code and the
        ' trimmed description, in Spanish or English wording depending on Lang.
        Dim tr As DBCatalogos.c_TipoRelacion = DBCatalogos.GetTipoRelacion(c.CfdiRelacionados.TipoRelacion)
        Dim str As String = IIf(Lang = LangSel.SPA, "CFDI'S RELACIONADOS (RELACIÓN: ", "RELATED CFDI'S (RELATION: ") & tr.c_TipoRelacion & " - " & tr.Descripcion.Trim() & ")"
        With t
            .AddCell(TextCell(str, 1, 7.0F, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, BorderValue, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
        End With

        ' Every UUID cell uses all borders regardless of the layout setting; BorderValue applies
        ' only to the title row.
        For Each r As CfdiRelacionado In c.CfdiRelacionados.CfdiRelacionado
            With t
                .AddCell(TextCell(r.UUID, 0, 6.0F, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, WHITE, ALLBORDERS, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End With
        Next
        ' TotalHeight does not include SpacingBefore, so the same 7 points are added to report the
        ' full vertical space the table takes.
        TblEtiquetasPersonalizadasHeight = t.TotalHeight + 7.0F
        Return t
    End Function
    ''' <summary>
    ''' Builds the retention PDF with the same structure as the comprobante path, but adds each
    ''' table directly without padding any concept area. The currency symbol is fixed to a dollar
    ''' sign, and the event handler gets no BottomCenterText.
    ''' </summary>
    Public Function GetPdfFromRetencion(ByVal r As Retenciones1) As Byte()
        Dim page As New Document(PageSize.LETTER, LEFT_MARGIN, RIGHT_MARGIN, TOP_MARGIN, BOTTOM_MARGIN)
        Dim ComplementosHeight As Single = 0.0F
        CurrencySymbol = "$"

        Using ms As New MemoryStream()
            ' Create the PDF writer assigning the document and stream
            ' We will need to trigger PageEvents for watermarks and custom background
            Dim pe As New PdfEventHandler With {
                .TemplateBytes = Me.TemplateBytes,
                .Lang = Lang,
                .WaterMarkText = Me.WaterMarkText
            }
            ' Same watermark order as the comprobante path: CANCELADO wins when both flags are
            ' set.
            If Me.IsTest Then
                pe.WaterMarkText = "VISTA PREVIA"
            End If
            If Me.IsCanceled Then
                pe.WaterMarkText = "CANCELADO"
            End If

            Dim writer = PdfWriter.GetInstance(page, ms)
            writer.PageEvent = pe
            page.Open()

            If Me.PDFLayout Is Nothing Then
                PDFLayout = New InfoFormatoPDF
            End If
            Me.FontName = [Enum].Parse(GetType(FuentePDFBasic), PDFLayout.NombreFuente)
            ' The addenda's language, when present, is applied before the header is built.
            If r IsNot Nothing AndAlso r.Addenda IsNot Nothing Then Lang = r.Addenda.IdiomaPDF
            page.Add(GetPdfHeader(r))

            ' pe.Lang is updated only here, after the header has already been added with the
            ' addenda language.
            If r IsNot Nothing Then
                If r.Addenda IsNot Nothing Then
                    Lang = r.Addenda.IdiomaPDF
                    pe.Lang = Lang
                    If r.Addenda.EtiquetasPersonalizadas IsNot Nothing Then
                        If r.Addenda.EtiquetasPersonalizadas.Count > 0 Then
                            page.Add(GetPdfEtiquetasPersonalizadas(r))
                        End If
                    End If
                End If
            End If

            ' Adds one table for each retention complement present, in this fixed order.
            If r.Complemento IsNot Nothing Then
                If r.Complemento.Arrendamientoenfideicomiso IsNot Nothing Then
                    Dim tblArrendamientoEnFideicomiso As PdfPTable = GetPdfArrendamientoEnFideicomiso(r)
                    ComplementosHeight = tblArrendamientoEnFideicomiso.TotalHeight
                    page.Add(tblArrendamientoEnFideicomiso)

                End If 'Arrendamientoenfideicomiso

                If r.Complemento.Dividendos IsNot Nothing Then
                    Dim tbldividendos As PdfPTable = GetPdfDividendos(r)
                    ComplementosHeight = tbldividendos.TotalHeight
                    page.Add(tbldividendos)

                End If 'Dividendos

                If r.Complemento.EnajenaciondeAcciones IsNot Nothing Then
                    Dim tblenajenaciondeacciones As PdfPTable = GetPdfEnajenaciondeAcciones(r)
                    ComplementosHeight = tblenajenaciondeacciones.TotalHeight
                    page.Add(tblenajenaciondeacciones)
                End If 'EnajenaciondeAcciones

                If r.Complemento.Fideicomisonoempresarial IsNot Nothing Then
                    Dim tblFideicomisonoempresarial As PdfPTable = GetPdfFideicomisonoempresarial(r)
                    ComplementosHeight = tblFideicomisonoempresarial.TotalHeight
                    page.Add(tblFideicomisonoempresarial)
                End If 'Fideicomisonoempresarial

                If r.Complemento.Intereses IsNot Nothing Then
                    Dim tblintereses As PdfPTable = GetPdfIntereses(r)
                    ComplementosHeight = tblintereses.TotalHeight
                    page.Add(tblintereses)
                End If 'Intereses

                'Se hace por cambios de la version 1
                If r.Complemento.Intereseshipotecarios IsNot Nothing Then
                    Dim tblintereseshipotecarios As PdfPTable = GetPdfInteresesHipotecarios(r)
                    ComplementosHeight = tblintereseshipotecarios.TotalHeight
                    page.Add(tblintereseshipotecarios)
                End If

                If r.Complemento.Operacionesconderivados IsNot Nothing Then
                    Dim tbloperacionesconderivados As PdfPTable = GetPdfOperacionesconderivados(r)
                    ComplementosHeight = tbloperacionesconderivados.TotalHeight
                    page.Add(tbloperacionesconderivados)
                End If 'Operacionesconderivados

                If r.Complemento.Premios IsNot Nothing Then
                    Dim tblpremios As PdfPTable = GetPdfPremios(r)
                    ComplementosHeight = tblpremios.TotalHeight
                    page.Add(tblpremios)
                End If 'Premios

                'Sector Financiero
                If r.Complemento.SectorFinanciero IsNot Nothing Then
                    Dim tblSectorFinanciero As PdfPTable = GetPdfSectorFinanciero(r)
                    ComplementosHeight = tblSectorFinanciero.TotalHeight
                    page.Add(tblSectorFinanciero)
                End If

                If r.Complemento.Planesderetiro IsNot Nothing Then
                    Dim tblPlanesDeRetiro As PdfPTable = GetPdfPlanesDeRetiro(r)
                    ComplementosHeight = tblPlanesDeRetiro.TotalHeight
                    page.Add(tblPlanesDeRetiro)
                End If

                If r.Complemento.Pagosaextranjeros IsNot Nothing Then
                    Dim tblPagosaextranjeros As PdfPTable = GetPdfPagosaextranjeros(r)
                    ComplementosHeight = tblPagosaextranjeros.TotalHeight
                    page.Add(tblPagosaextranjeros)
                End If


            End If 'r.Complemento != null 
            ' Retention data, totals and the GetPdfFirmasRET signature block are always added,
            ' whereas the comprobante path skips totals when that builder returns Nothing.
            page.Add(GetPdfRetencionData(r))
            page.Add(GetPdfTotalsRET(r))
            page.Add(GetPdfFirmasRET())

            If r IsNot Nothing Then
                If r.Addenda IsNot Nothing Then
                    ' Addenda signatures require a non-empty list, while the promissory note only
                    ' needs to be present.
                    If r.Addenda.Firmas IsNot Nothing AndAlso r.Addenda.Firmas.Count > 0 Then page.Add(GetPdfFirmas(r))
                    If r.Addenda.Pagare IsNot Nothing Then page.Add(GetPdfPagare(r))
                End If
            End If
            ' The CBB block is always the last table before Close finishes the document and the
            ' stream bytes are returned.
            page.Add(GetPdfCBB(r))
            page.Close()
            Return ms.ToArray
        End Using
    End Function
End Class
