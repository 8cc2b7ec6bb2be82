' Builds two sections of a PDF view of a fiscal document with iTextSharp: a header that pairs the
' company logo with the stamp and certificate data, and a four-column table of custom labels taken
' from the addenda. Both methods take the document as a late-bound Object and branch on its
' runtime type, CFDI3_3.Comprobante33 or Retenciones1, because the two kinds keep folio,
' certificate and date in differently named members. Colors, borders and alignment come from the
' matching PDFLayout section, and Lang picks Spanish or English captions. Each table is locked to
' 572 points wide and stores its height in a class member (TblHeaderHeight,
' TblEtiquetasPersonalizadasHeight) for the rest of the partial class to read.
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class PDF33

#Region "Campos"

    ''' <summary>
    ''' Matched exactly against the header background setting to mean "leave unfilled". A lowercase
    ''' "#ffffff" does not match and is passed to GetColor instead.
    ''' </summary>
    Private Const WHITE As String = "#FFFFFF"
    ''' <summary>
    ''' Border color handed to every text cell of the header data column.
    ''' </summary>
    Private Const GRAY As String = "#F0F0F0"
    ''' <summary>
    ''' iTextSharp border bitmask TOP(1) + BOTTOM(2) + LEFT(4) + RIGHT(8), the same as
    ''' Rectangle.BOX.
    ''' </summary>
    Private Const ALLBORDERS As Integer = 15

    ''' <summary>
    ''' Labels whose Nombre starts with either prefix are left out of the custom-labels table built
    ''' below.
    ''' </summary>
    Public Const PREFIJO_ETIQUETA_ANTES_TOTALES As String = "ANT_TOT"
    Public Const PREFIJO_ETIQUETA_DESPUES_TOTALES As String = "DES_TOT"

#End Region

#Region "Etapas del documento"

#Region "Etapa 1. Cabecera"

    ''' <summary>
    ''' Returns a one-cell, 572-point table. That cell holds a two-column table: one column has the
    ''' scaled logo and the other a single-column list of alternating caption and value rows. The
    ''' title is resolved first, then the layout settings decide which column sits on the left.
    ''' </summary>
    Private Function GetPdfHeaderDIF(ByVal c As Object) As PdfPTable
        Dim dif As PdfPTable = Nothing
        Dim cell As PdfPCell = Nothing
        Dim tblLogoCfdi As PdfPTable = Nothing
        Dim tlbLogoCfdiCell As PdfPCell = Nothing
        Dim tblPics As PdfPTable = Nothing
        Dim tblDatosCfdi As PdfPTable = Nothing

        Dim esNomina As Boolean = False

        'Titulo Tipo de CFDI
        Dim tituloCfdi As String = IIf(Lang = LangSel.SPA, "FACTURA ", "INVOICE ")

        ' Title precedence, from lowest to highest: FACTURA/INVOICE by default; the payroll title
        ' when a CFDI has at least one Nomina complement; RETENCIÓN for a retention; the addenda's
        ' TituloPersonalizado or TipoDeCfdi. For example, a payroll CFDI whose addenda sets
        ' TipoDeCfdi to "NOTA" is titled "NOTA".
        If c.GetType() = GetType(CFDI3_3.Comprobante33) Then
            If c.Complemento IsNot Nothing Then
                If c.Complemento.Nomina IsNot Nothing Then
                    If c.Complemento.Nomina.Count > 0 Then
                        tituloCfdi = IIf(Lang = LangSel.SPA, "RECIBO DE NÓMINA ", "PAYROLL RECEIPT ")
                        esNomina = True
                    End If
                End If
            End If
        End If

        ' This title is Spanish whatever Lang is, and it has no trailing space.
        If c.GetType() = GetType(Retenciones1) Then
            tituloCfdi = "RETENCIÓN"
        End If

        'Si existe el dato, ocupamos los datos de la addenda
        If c.Addenda IsNot Nothing Then
            ' A non-empty TituloPersonalizado wins. TipoDeCfdi is used only when
            ' TituloPersonalizado is empty.
            If CStr2(c.Addenda.TituloPersonalizado, "") <> "" Then
                tituloCfdi = CStr2(c.Addenda.TituloPersonalizado, "")
            Else
                If CStr2(c.Addenda.TipoDeCfdi, "") <> "" Then
                    tituloCfdi = CStr2(c.Addenda.TipoDeCfdi, "")
                End If
            End If
        End If

        'Tabla principal del logo completo
        dif = New PdfPTable(1)
        With dif
            .TotalWidth = 572
            .LockedWidth = True
        End With

        'Celda principal del logo completo
        cell = New PdfPCell
        With cell
            ' Bordes switches the outer frame between all four sides and none. Color and width are
            ' set either way.
            If PDFLayout.Cabecera.Bordes Then
                .Border = ALLBORDERS
            Else
                .Border = Rectangle.NO_BORDER
            End If
            .BorderColor = GetColor(PDFLayout.Cabecera.ColorBorde)
            .BorderWidth = 1
            .Padding = 5

            .PaddingLeft = 15
            .PaddingRight = 15
            .PaddingBottom = 0

            ' With a white setting the cell gets no fill, so the page shows through.
            If CStr2(PDFLayout.Cabecera.ColorFondo, "") = WHITE Then
                .BackgroundColor = Nothing
            Else
                .BackgroundColor = GetColor(PDFLayout.Cabecera.ColorFondo)
            End If

            'Tabla Principal dos columnas
            tblLogoCfdi = New PdfPTable(2)
            With tblLogoCfdi
                .TotalWidth = 572
                .LockedWidth = True

                ' The widths are relative (180 + 422 scaled to 572). Together with the cell order
                ' at 228, the data list always gets the 180 share and the logo the 422 share.
                ' DERECHA only moves the data list to the left column.
                Select Case PDFLayout.Cabecera.AlineacionElementoPrincipal
                    Case SectionLayout.OrientacionElemento.DERECHA
                        .SetWidths(New Integer() {180, 422})
                    Case Else
                        .SetWidths(New Integer() {422, 180})
                End Select

                .DefaultCell.Border = Rectangle.NO_BORDER
                .SpacingAfter = 7
            End With

            'Logo de la Empresa
            tlbLogoCfdiCell = New PdfPCell
            With tlbLogoCfdiCell
                .Border = Rectangle.NO_BORDER
                .Padding = 0
                .PaddingLeft = 10
                .PaddingRight = 10

                'Imagen que se mandó desde el llamado de función
                Dim logoEmpresa As Image = Nothing
                ' ScaleToFit keeps the aspect ratio, so the logo is at most 400 by 160 points. A
                ' 800x200 image becomes 400x100.
                If Logo IsNot Nothing Then
                    logoEmpresa = Image.GetInstance(Logo)
                    logoEmpresa.ScaleToFit(400, 160)
                    .AddElement(logoEmpresa)
                Else
                    tlbLogoCfdiCell.AddElement(Nothing)
                End If

            End With

            'Atributos principales del CFDI
            tblDatosCfdi = New PdfPTable(1)
            With tblDatosCfdi
                ' Passed to TextCell as the horizontal alignment. In iTextSharp's Element
                ' constants, 0 is left and 2 is right. IZQUIERDA right-aligns the data, and any
                ' other setting keeps left.
                Dim align As Integer = 0
                Select Case PDFLayout.Cabecera.AlineacionElementoPrincipal
                    Case SectionLayout.OrientacionElemento.IZQUIERDA
                        align = 2
                    Case SectionLayout.OrientacionElemento.DERECHA
                        align = 0
                End Select

                Dim Serie As String = ""
                Dim Folio As String = ""
                Dim NoCertificadoEmisor As String = ""
                Dim Fecha As String = ""
                Dim LugarExpedicion As String = ""

                ' Retenciones1 has no Serie and uses FolioInt, NumCert and FechaExp. Its location
                ' "-" is never printed, because the location rows below are added only for a CFDI.
                Select Case c.GetType()
                    Case GetType(CFDI3_3.Comprobante33)
                        Serie = CStr2(c.Serie, "")
                        Folio = CStr2(c.Folio, "")
                        NoCertificadoEmisor = c.NoCertificado
                        Fecha = c.Fecha
                        LugarExpedicion = c.LugarExpedicion
                    Case GetType(Retenciones1)
                        Folio = CStr2(c.FolioInt, "")
                        NoCertificadoEmisor = c.NumCert
                        Fecha = c.FechaExp
                        LugarExpedicion = "-"
                End Select

                ' The default title ends with a space, so serie "A" and folio "123" give "FACTURA
                ' A 123" with two spaces after the word.
                If Serie <> "" Then tituloCfdi &= " " & Serie
                If Folio <> "" Then tituloCfdi &= " " & Folio

                ' Caption rows use the section's ColorNegrita and value rows use ColorNormal. The
                ' single column stacks them in that order.
                .AddCell(TextCell(tituloCfdi, align, 10, 1, PDFLayout.Cabecera.ColorNegrita, PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))
                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "FOLIO FISCAL (UUID)", "INVOICE ID (UUID)"), align, 7, 1, PDFLayout.Cabecera.ColorNegrita, PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))

                ' When there is no stamp, "-" keeps each caption paired with a value row.
                If c.Complemento IsNot Nothing Then
                    If c.Complemento.TimbreFiscalDigital IsNot Nothing Then
                        .AddCell(TextCell(c.Complemento.TimbreFiscalDigital.UUID, align, 7, 0, PDFLayout.Cabecera.ColorNormal, PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))
                    Else
                        .AddCell(TextCell("-", align, 7, 0, PDFLayout.Cabecera.ColorNormal, PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))
                    End If
                Else
                    .AddCell(TextCell("-", align, 7, 0, PDFLayout.Cabecera.ColorNormal, PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))
                End If

                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "NO. DE SERIE DEL CERTIFICADO DEL SAT ", "SAT CERTIFICATE SERIAL NUMBER"), align, 7, 1, PDFLayout.Cabecera.ColorNegrita, PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))

                If c.Complemento IsNot Nothing Then
                    If c.Complemento.TimbreFiscalDigital IsNot Nothing Then
                        .AddCell(TextCell(c.Complemento.TimbreFiscalDigital.NoCertificadoSAT, align, 7, 0, PDFLayout.Cabecera.ColorNormal, PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))
                    Else
                        .AddCell(TextCell("-", align, 7, 0, PDFLayout.Cabecera.ColorNormal, PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))
                    End If
                Else
                    .AddCell(TextCell("-", align, 7, 0, PDFLayout.Cabecera.ColorNormal, PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))
                End If

                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "NO. DE SERIE DEL CERTIFICADO DEL EMISOR", "ISSUER CERTIFICATE SERIAL NUMBER"), align, 7, 1, PDFLayout.Cabecera.ColorNegrita, PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))
                .AddCell(TextCell(NoCertificadoEmisor, align, 7, 0, PDFLayout.Cabecera.ColorNormal, PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))

                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "FECHA Y HORA DE CERTIFICACIÓN", "CERTIFICATION DATE AND TIME"), align, 7, 1, PDFLayout.Cabecera.ColorNegrita, PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))
                If c.Complemento IsNot Nothing Then
                    If c.Complemento.TimbreFiscalDigital IsNot Nothing Then
                        .AddCell(TextCell(c.Complemento.TimbreFiscalDigital.FechaTimbrado, align, 7, 0, PDFLayout.Cabecera.ColorNormal, PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))
                    Else
                        .AddCell(TextCell("-", align, 7, 0, PDFLayout.Cabecera.ColorNormal, PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))
                    End If
                Else
                    .AddCell(TextCell("-", align, 7, 0, PDFLayout.Cabecera.ColorNormal, PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))
                End If

                ' The certification provider's RFC row appears only when the stamp reports version
                ' "1.1".
                If c.Complemento IsNot Nothing Then
                    If c.Complemento.TimbreFiscalDigital IsNot Nothing Then
                        If c.Complemento.TimbreFiscalDigital.version = "1.1" Then
                            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "RFC PROVEEDOR DE CERTIFICACIÓN", "CERTIFICATION PROVIDER'S RFC"), align, 7, 1, PDFLayout.Cabecera.ColorNegrita, PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))
                            .AddCell(TextCell(c.Complemento.TimbreFiscalDigital.RfcProvCertif, align, 7, 0, PDFLayout.Cabecera.ColorNormal, PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))
                        End If
                    End If
                End If

                ' The confirmation number is shown only for a CFDI, and only when it is non-empty.
                If c.GetType() = GetType(CFDI3_3.Comprobante33) Then
                    If CStr2(c.Confirmacion, "") <> "" Then
                        .AddCell(TextCell(IIf(Lang = LangSel.SPA, "NO. CONFIRMACIÓN", "NO. CONFIRMATION"), align, 7, 1, PDFLayout.Cabecera.ColorNegrita, PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))
                        .AddCell(TextCell(CStr2(c.Confirmacion, ""), align, 7, 0, PDFLayout.Cabecera.ColorNormal, PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))
                    End If
                End If

                .AddCell(TextCell(IIf(Lang = LangSel.SPA, "FECHA Y HORA DE EMISIÓN DE CFDI", "ISSUE DATE AND TIME"), align, 7, 1, PDFLayout.Cabecera.ColorNegrita, PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))
                .AddCell(TextCell(Fecha, align, 7, 0, PDFLayout.Cabecera.ColorNormal, PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))

                If c.GetType() = GetType(CFDI3_3.Comprobante33) Then
                    .AddCell(TextCell(IIf(Lang = LangSel.SPA, "LUGAR DE EXPEDICIÓN", "ISSUE LOCATION"), align, 7, 1, PDFLayout.Cabecera.ColorNegrita, PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))
                    .AddCell(TextCell(LugarExpedicion, align, 7, 0, PDFLayout.Cabecera.ColorNormal, PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))
                End If

                ' An empty trailing row adds space under the last value.
                .AddCell(TextCell("", align, 7, 0, PDFLayout.Cabecera.ColorNormal, PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 10, 2, 1))

            End With

            ' The cell order must match the widths set at 96.
            Select Case PDFLayout.Cabecera.AlineacionElementoPrincipal
                Case SectionLayout.OrientacionElemento.DERECHA
                    tblLogoCfdi.AddCell(tblDatosCfdi)
                    tblLogoCfdi.AddCell(tlbLogoCfdiCell)
                Case Else
                    tblLogoCfdi.AddCell(tlbLogoCfdiCell)
                    tblLogoCfdi.AddCell(tblDatosCfdi)
            End Select

            .AddElement(tblLogoCfdi)
        End With

        'Agregar celda al pdf
        dif.AddCell(cell)

        ' TotalHeight can be read before the table is placed, because LockedWidth with TotalWidth
        ' lets iTextSharp lay out the rows.
        TblHeaderHeight = dif.TotalHeight

        Return dif
    End Function
#End Region

#Region "Etapa 7. Etiquetas personalizadas"
    ''' <summary>
    ''' Builds a table of name/value pairs, two pairs per row, from the addenda's custom labels,
    ''' skipping the two reserved prefixes. A title row is added first when at least one label
    ''' qualifies. The table is empty when none qualify.
    ''' </summary>
    Private Function GetPdfEtiquetasPersonalizadas(c As Object) As PdfPTable
        Dim etiquetasPersonalizadas As New PdfPTable(4)
        With etiquetasPersonalizadas
            .TotalWidth = 572
            .LockedWidth = True
            .DefaultCell.Border = 0
            .SpacingBefore = 7
            .SetWidths(New Integer() {100, 186, 100, 186})
        End With

        ' One border choice from the titles layout covers both the title and the label cells.
        Dim bordes As Integer = If(PDFLayout.ComplementosEtiquetasTitulos.Bordes, ALLBORDERS, NOBORDERS)

        Dim etiquetasPersonalizadasDef As List(Of CFDI3_3.EtiquetaPersonalizada) = Nothing
        ' For a CFDI the Addenda is read without a null check, so it must be present. For a
        ' retention the labels come from AddendaRetencion. Any other type leaves the list Nothing.
        If c.GetType() = GetType(CFDI3_3.Comprobante33) Then
            etiquetasPersonalizadasDef = c.Addenda.EtiquetasPersonalizadas
        ElseIf c.GetType() = GetType(Retenciones1) Then
            etiquetasPersonalizadasDef = c.AddendaRetencion.EtiquetasPersonalizadas
        End If

        Dim numetiquetas As Integer = 0
        ' This first pass only counts qualifying labels, so the title is emitted only when
        ' something follows it.
        For Each etiquetaPers As CFDI3_3.EtiquetaPersonalizada In etiquetasPersonalizadasDef
            If Not CStr2(etiquetaPers.Nombre, "").StartsWith(PREFIJO_ETIQUETA_ANTES_TOTALES) AndAlso Not CStr2(etiquetaPers.Nombre, "").StartsWith(PREFIJO_ETIQUETA_DESPUES_TOTALES) Then
                numetiquetas += 2  '1 etiqueta y un valor de etiqueta
            End If
        Next
        If numetiquetas > 0 Then
            ' The last argument is the column count (4), where data cells pass 1, so the title
            ' fills a whole row.
            etiquetasPersonalizadas.AddCell(TextCell(IIf(Lang = LangSel.SPA, "ETIQUETAS PERSONALIZADAS", "CUSTOM LABELS"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, etiquetasPersonalizadas.NumberOfColumns))
        End If

        numetiquetas = 0
        For Each etiquetaPers As CFDI3_3.EtiquetaPersonalizada In etiquetasPersonalizadasDef
            If Not CStr2(etiquetaPers.Nombre, "").StartsWith(PREFIJO_ETIQUETA_ANTES_TOTALES) AndAlso Not CStr2(etiquetaPers.Nombre, "").StartsWith(PREFIJO_ETIQUETA_DESPUES_TOTALES) Then
                ' Each label adds a bold name cell and then a value cell, filling the 100/186
                ' column pairs.
                etiquetasPersonalizadas.AddCell(TextCell(etiquetaPers.Nombre, 0, 6, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                etiquetasPersonalizadas.AddCell(TextCell(etiquetaPers.Valor, 0, 6, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                numetiquetas += 2
            End If
        Next

        ' Fills the last row with blank cells, because iTextSharp does not render an incomplete
        ' last row of a PdfPTable. With 3 labels, count = 6, 6 Mod 4 = 2, and (4 - 2) Mod 4 = 2
        ' blanks. With 4 labels, 8 Mod 4 = 0, and (4 - 0) Mod 4 = 0 blanks.
        For i As Integer = 1 To (etiquetasPersonalizadas.NumberOfColumns - numetiquetas Mod etiquetasPersonalizadas.NumberOfColumns) Mod etiquetasPersonalizadas.NumberOfColumns
            etiquetasPersonalizadas.AddCell(TextCell(Space(1), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, bordes, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
        Next


        ' The extra 7 accounts for the SpacingBefore set above, which TotalHeight does not
        ' include.
        TblEtiquetasPersonalizadasHeight = (etiquetasPersonalizadas.TotalHeight + 7)

        Return etiquetasPersonalizadas
    End Function

#End Region


#End Region

End Class
