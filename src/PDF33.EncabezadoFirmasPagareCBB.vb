Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class PDF33

    ' Alignment values as passed to TextCell (iTextSharp: 0 left, 1 center, 2 right).
    Private Const ALIGN_LEFT As Integer = 0
    Private Const ALIGN_CENTER As Integer = 1
    Private Const ALIGN_RIGHT As Integer = 2
    ' Alignment of the label/value cells and of the section titles.
    Private Const NOHEADERSFORMAT As Integer = 0
    Private Const WITHHEADERSFORMAT As Integer = 1

    ''' <summary>
    ''' Members carry the same integers as ALIGN_LEFT and ALIGN_RIGHT, so either form gives the same
    ''' alignment once converted to Integer; there is no centre member.
    ''' </summary>
    Private Enum CellAlign
        Left = 0
        Right = 2
    End Enum

    Private Enum CellBorder
        NO_BORDER = 0
    End Enum

    Private Enum FontStyle
        Normal = 0
        Bold = 1
    End Enum

    ''' <summary>
    ''' Short form of TextCell with named arguments. BorderWidth carries the border mask (0 or
    ''' ALLBORDERS) at every call; the line width is 1.
    ''' </summary>
    Public Function TextCell(ByVal text As String, Optional ByVal alignment As Integer = ALIGN_LEFT, Optional ByVal fontSize As Single = 7.0F,
                             Optional ByVal bold As Boolean = False, Optional ByVal color As String = BLACK, Optional ByVal backcolor As String = WHITE,
                             Optional ByVal BorderWidth As Integer = 0, Optional ByVal BorderColor As String = GRAY, Optional ByVal colspan As Integer = 1) As PdfPCell
        ' Bold becomes font style 1 or 0, and the trailing fixed arguments (1, BorderColor, 2, 0,
        ' 2, 2) are the same ones DatosTabla and the other builders here pass, so cells made
        ' through either overload look alike.
        Return TextCell(text, alignment, fontSize, If(bold, 1, 0), color, backcolor, BorderWidth, 1, BorderColor, 2, 0, 2, 2, colspan)
    End Function

    ''' <summary>
    ''' Standard header: the DIF header (logo, title, stamp data) with the issuer and the receiver
    ''' side by side below it. Sets TblHeaderHeight.
    ''' </summary>
    Private Function GetPdfHeader(ByVal c As Object) As PdfPTable
        ' The DIF header table is the outer table; the issuer/receiver table built below is added
        ' to it as one more cell.
        Dim tbl As PdfPTable = GetPdfHeaderDIF(c)
        Dim spa As Boolean = (Lang = LangSel.SPA)
        ' Two 286-point columns add up to the 572-point page width used by every table in this
        ' file, with the issuer on the left and the receiver on the right.
        Dim t2 As PdfPTable = NewPdfTable(572, {286, 286})
        ' c is Object, so member access is late bound; the Comprobante33 branch reads Nombre, Rfc
        ' and RegimenFiscal, while the other branch expects NomDenRazSocE, RFCEmisor and a
        ' receiver split into Nacional and Extranjero.
        If TypeOf c Is CFDI3_3.Comprobante33 Then
            t2.AddCell(DatosTabla(PDFLayout.Cabecera, 286, IIf(spa, "EMISOR", "ISSUER"), c.Emisor.Nombre, "RFC: " & c.Emisor.Rfc,
                                  IIf(spa, "Régimen Fiscal: ", "Tax Regime: ") & c.Emisor.RegimenFiscal))
            t2.AddCell(ReceptorTabla(c, 286))
        Else
            ' If(n, e) takes the domestic receiver when present, else the foreign one; the lines
            ' built as "" for the missing side are then dropped by DatosTabla's non-empty check.
            Dim n = c.Receptor.Nacional, e = c.Receptor.Extranjero
            t2.AddCell(DatosTabla(PDFLayout.Cabecera, 286, IIf(spa, "EMISOR", "ISSUER"), c.Emisor.NomDenRazSocE, "RFC: " & c.Emisor.RFCEmisor))
            t2.AddCell(DatosTabla(PDFLayout.ClienteDetalles, 286, IIf(spa, "RECEPTOR", "RECEIVER"), If(n, e)?.NomDenRazSocR,
                                  If(n Is Nothing, "", "RFC: " & n.RFCRecep), If(e Is Nothing, "", IIf(spa, "Núm. Reg. Id. Trib.: ", "Tax ID No.: ") & e.NumRegIdTrib)))
        End If
        ' The nested table added through AddCell takes the default cell's settings, so turning the
        ' border off here keeps it from getting an outer frame.
        tbl.DefaultCell.Border = Rectangle.NO_BORDER
        tbl.AddCell(t2)
        ' TotalHeight is read only after every row is added, so it covers the finished header.
        TblHeaderHeight = tbl.TotalHeight
        Return tbl
    End Function

    Private Function GetPdfClienteDIF(ByVal c As Object) As PdfPTable
        Dim tbl As PdfPTable = NewPdfTable(572, Nothing, 7)
        tbl.AddCell(ReceptorTabla(c, 572))
        ' The extra 7 matches the 7 passed to NewPdfTable above; GetPdfFirmas and GetPdfPagare
        ' store their heights the same way.
        TblClienteDIFHeight = tbl.TotalHeight + 7
        Return tbl
    End Function

    ''' <summary>
    ''' Because the parameter is typed Comprobante33, GetPdfClienteDIF's Object argument is
    ''' converted at run time, so that call needs a Comprobante33.
    ''' </summary>
    Private Function ReceptorTabla(ByVal c As CFDI3_3.Comprobante33, ByVal ancho As Single) As PdfPTable
        Dim r = c.Receptor
        Dim spa As Boolean = (Lang = LangSel.SPA)
        ' The residence line appears only when ResidenciaFiscal is non-empty, e.g.
        ' ResidenciaFiscal "USA" and NumRegIdTrib "123" in English give "Tax Residence: USA 123".
        Return DatosTabla(PDFLayout.ClienteDetalles, ancho, IIf(spa, "RECEPTOR", "RECEIVER"), r.Nombre, "RFC: " & r.Rfc,
                          IIf(spa, "Uso CFDI: ", "CFDI Use: ") & r.UsoCFDI,
                          If(CStr2(r.ResidenciaFiscal, "") = "", "", IIf(spa, "Residencia Fiscal: ", "Tax Residence: ") & r.ResidenciaFiscal & " " & CStr2(r.NumRegIdTrib, "")))
    End Function

    ''' <summary>
    ''' Bold title and one line per non-empty value, in the section's colours.
    ''' </summary>
    Private Function DatosTabla(ByVal s As SectionLayout, ByVal ancho As Single, ByVal titulo As String, ByVal ParamArray lineas() As String) As PdfPTable
        ' The section's Bordes flag decides the border for every cell of the table, title
        ' included.
        Dim b As Integer = If(s.Bordes, ALLBORDERS, NOBORDERS)
        Dim t As PdfPTable = NewPdfTable(ancho)
        t.AddCell(TextCell(titulo, ALIGN_LEFT, 7, 1, s.ColorNegrita, s.ColorFondo, b, 1, s.ColorBorde, 2, 0, 2, 2, 1))
        ' Lines keep their order and empty ones are skipped, so a call whose lines are all empty
        ' yields a table with only the title.
        For Each l In lineas
            If CStr2(l, "") <> "" Then t.AddCell(TextCell(l, ALIGN_LEFT, 7, 0, s.ColorNormal, s.ColorFondo, b, 1, s.ColorBorde, 2, 0, 2, 2, 1))
        Next
        Return t
    End Function

    ''' <summary>
    ''' One column per signature of the addenda, as in GetPdfFirmasRET: room to sign, a line, name
    ''' and position. Sets TblFirmasHeight.
    ''' </summary>
    Private Function GetPdfFirmas(ByVal c As Object) As PdfPTable
        Dim firmas = c.Addenda.Firmas
        ' Every column weight is 1.0, so the signatures share the width equally; two signatures
        ' give two 286-point columns.
        Dim tbl As PdfPTable = NewPdfTable(572, Enumerable.Repeat(1.0F, CInt(firmas.Count)).ToArray(), 7)
        ' Rows are the outer loop: pass i adds one cell per signature with Choose's i-th text,
        ' giving three blank rows of signing room, the line, the name and the position; only row 6
        ' is not bold. Two signatures make 12 cells.
        For i As Integer = 1 To 6
            For Each f In firmas
                tbl.AddCell(TextCell(Choose(i, " ", " ", " ", "__________________________________", CStr2(f.Nombre, ""), CStr2(f.Puesto, "")), ALIGN_CENTER, 7, If(i = 6, 0, 1), BLACK, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
            Next
        Next
        TblFirmasHeight = tbl.TotalHeight + 7
        Return tbl
    End Function

    ''' <summary>
    ''' The promissory note legend with the issuer's name, the payment date and the monthly rate
    ''' filled in. Sets TblPagareHeight.
    ''' </summary>
    Private Function GetPdfPagare(ByVal c As Object) As PdfPTable
        Dim tbl As PdfPTable = NewPdfTable(572, Nothing, 7)
        Dim rs As String = ""
        If TypeOf c Is CFDI3_3.Comprobante33 Then rs = c.Emisor.Nombre
        ' A date equal to DateTime's default value is treated as missing and fills the placeholder
        ' with "".
        Dim fecha As DateTime = CDate2(c.Addenda.Pagare.FechaPago)
        Dim fec_str As String = If(fecha <> Nothing, Date2Str(fecha, "dd/MM/yyyy"), "")
        ' The issuer name stays "" for any type other than Comprobante33, and a rate that CDec2
        ' cannot read becomes "0".
        Dim teX As String = LEYENDA_PAGARE.Replace("[RazonSocial]", rs).Replace("[Fecha]", fec_str).Replace("[Porcentaje]", CDec2(c.Addenda.Pagare.TazaInteres, 0).ToString)
        tbl.AddCell(TextCell(teX, 0, 6, 0, BLACK, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
        TblPagareHeight = tbl.TotalHeight + 7
        Return tbl
    End Function

    ''' <summary>
    ''' QR code of the SAT verification URL beside the CFDI seal, the SAT seal and the original
    ''' string of the stamp. Sets TblCBBHeight.
    ''' </summary>
    Private Function GetPdfCBB(ByVal c As Object) As PdfPTable
        ' The seal values take their border and border colour from the Cabecera layout, not from
        ' the CBB layout.
        Dim bordered As Integer = If(PDFLayout.Cabecera.Bordes, ALLBORDERS, NOBORDERS)
        Dim derecha As Boolean = (PDFLayout.CBB.AlineacionElementoPrincipal = SectionLayout.OrientacionElemento.DERECHA)
        ' Both orders add up to 572; the 452 column holds the seals and the 120 column holds the
        ' QR code, in the order the cells are added below.
        Dim mtct As PdfPTable = NewPdfTable(572, If(derecha, New Single() {452, 120}, New Single() {120, 452}), 7)
        ' With no Complemento, tfd stays Nothing and every SAT value below falls back to "-",
        ' while the QR encodes the "no fiscal value" text.
        Dim tfd As Object = If(c.Complemento Is Nothing, Nothing, c.Complemento.TimbreFiscalDigital)

        Dim sellos As PdfPTable = NewPdfTable(452, Nothing, 0, 0, True)
        With sellos
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "SELLO DIGITAL DEL CFDI", "DIGITAL SIGNATURE OF CFDI"), 0, 7, 1, PDFLayout.CBB.ColorNegrita, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
            ' The "-" is written back onto c itself, so later reads of c.Sello, including the one
            ' in the QR URL, see "-".
            If CStr2(c.Sello, "") = "" Then c.Sello = "-"
            .AddCell(TextCell(c.Sello, 0, 6, 0, BLACK, WHITE, bordered, 1, PDFLayout.Cabecera.ColorBorde, 2, 0, 2, 2, 1))
            ' Empty cells act as spacers between the three seal blocks.
            .AddCell(TextCell("", 0, 7, 0, BLACK, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "SELLO DIGITAL DEL SAT", "DIGITAL SIGNATURE OF SAT"), 0, 7, 1, PDFLayout.CBB.ColorNegrita, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
            .AddCell(TextCell(If(tfd Is Nothing, "-", tfd.SelloSAT), 0, 6, 0, PDFLayout.CBB.ColorNormal, WHITE, bordered, 1, PDFLayout.Cabecera.ColorBorde, 2, 0, 2, 2, 1))
            .AddCell(TextCell("", 0, 7, 0, BLACK, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
            Dim cadena As String = If(tfd Is Nothing, "", tfd.GetOriginalString)
            .AddCell(TextCell(IIf(Lang = LangSel.SPA, "CADENA ORIGINAL DEL COMPLEMENTO DE CERTIFICACIÓN DIGITAL DEL SAT", "ORIGINAL CHAIN OF SAT'S COMPLEMENT CERTIFICATION"), 0, 7, 1, PDFLayout.CBB.ColorNegrita, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
            .AddCell(TextCell(If(cadena = "", "-", cadena), 0, 6, 0, PDFLayout.CBB.ColorNormal, WHITE, bordered, 1, PDFLayout.Cabecera.ColorBorde, 2, 0, 2, 2, 1))
        End With

        Dim CBBString As String = IIf(Lang = LangSel.SPA, "SIN VALOR FISCAL", "NO FISCAL VALUE")
        ' A stamped document that is not a Comprobante33 ends with an empty QR string.
        If tfd IsNot Nothing Then
            CBBString = ""
            If TypeOf c Is CFDI3_3.Comprobante33 Then
                ' The URL carries the stamp UUID, both RFCs, the total formatted by
                ' Dec2StrCBBTotal, and the last 8 characters of the CFDI seal.
                CBBString = String.Format("{0}?&id={1}&re={2}&rr={3}&tt={4}&fe={5}", "https://verificacfdi.facturaelectronica.sat.gob.mx/default.aspx",
                                          tfd.UUID, c.Emisor.Rfc, c.Receptor.Rfc, Dec2StrCBBTotal(CDec(c.Total)), Right2(CStr(c.Sello), 8))
            End If
        End If
        Dim bcbb As System.Drawing.Image = Utilities.BarcodeImage(CBBString)
        ' The System.Drawing bitmap is turned into a byte array by ImageConverter so that
        ' iTextSharp can build its own image; it is disposed only after that conversion.
        Dim qr As Image = Image.GetInstance(CType(New ImageConverter().ConvertTo(bcbb, GetType(Byte())), Byte()))
        bcbb.Dispose()
        ' 100 points plus the 20-point padding on the side facing the seals fills the 120-point
        ' column.
        qr.ScaleToFit(100, 100)
        Dim cbb As New PdfPCell With {.Border = Rectangle.NO_BORDER, .PaddingTop = 8, .PaddingBottom = 0,
                                      .PaddingLeft = If(derecha, 20, 0), .PaddingRight = If(derecha, 0, 20)}
        cbb.AddElement(qr)

        If derecha Then
            mtct.AddCell(sellos)
            mtct.AddCell(cbb)
        Else
            mtct.AddCell(cbb)
            mtct.AddCell(sellos)
        End If
        ' Unlike the other tables here, no spacing is added to this height.
        TblCBBHeight = mtct.TotalHeight
        Return mtct
    End Function

End Class
