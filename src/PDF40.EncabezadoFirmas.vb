Imports iTextSharp.text.pdf

Partial Public Class PDF40

    'Valores de TextCell: alineación 0 a 2 (izquierda, centro, derecha) y estilo 0 normal, 1 negrita
    Private Const NOALIGN As Integer = 0
    Private Const NOFORMAT As Integer = 0
    Private Const ALIGN_LEFT As Integer = 0
    Private Const ALIGN_CENTER As Integer = 1
    Private Const ALIGN_RIGHT As Integer = 2
    Private Const iFONTSIZE As Integer = 6
    Private Const PTWID As Integer = 572

    Private Enum Alineacion
        Izq = 0
        Centro = 1
        Derecha = 2
    End Enum

    Private Enum FontStyle
        Normal = 0
        Bold = 1
    End Enum

    ''' <summary>
    ''' TextCell con argumentos por nombre: Padding va a izquierda, derecha y abajo.
    ''' </summary>
    Public Function TextCell(ByVal text As String, Optional ByVal Align As Integer = ALIGN_LEFT, Optional ByVal Color As String = BLACK, Optional ByVal BackColor As String = WHITE, Optional ByVal Bold As Integer = 0, Optional ByVal FontSize As Single = 7.0F, Optional ByVal colspan As Integer = 1, Optional ByVal PaddingTop As Single = 0.0F, Optional ByVal Padding As Single = 2.0F, Optional ByVal Border As Integer = NOBORDERS, Optional ByVal BorderColor As String = GRAY) As PdfPCell
        ' Border width is always 1 through this overload, and the one Padding value is sent to the
        ' left, right and bottom slots while PaddingTop goes on its own.
        Return TextCell(text, Align, FontSize, Bold, Color, BackColor, Border, 1, BorderColor, Padding, PaddingTop, Padding, Padding, colspan)
    End Function

    ''' <summary>
    ''' Encabezado normal: el de GetPdfHeaderDIF (logo y datos del timbre) seguido de emisor y receptor.
    ''' </summary>
    Private Function GetPdfHeader(ByVal c As CFDI4_0.Comprobante40) As PdfPTable
        ' The table from GetPdfHeaderDIF has one locked 572-point column, so adding t2 below
        ' appends a new full-width row under the logo block.
        Dim tbl As PdfPTable = GetPdfHeaderDIF(c)
        Dim t2 As PdfPTable = NewPdfTable(572, {286, 286})
        t2.AddCell(DatosTabla(PDFLayout.Cabecera, 286, IIf(Lang = LangSel.SPA, "EMISOR", "ISSUER"), c.Emisor.Nombre, "RFC: " & c.Emisor.Rfc,
                              IIf(Lang = LangSel.SPA, "Régimen Fiscal: ", "Tax Regime: ") & c.Emisor.RegimenFiscal))
        t2.AddCell(ReceptorTabla(c, 286))
        ' AddCell with a nested table takes its look from DefaultCell, so this keeps an outer
        ' border off the issuer/receiver row.
        tbl.DefaultCell.Border = 0
        tbl.AddCell(t2)
        ' Measured again because GetPdfHeaderDIF stored the height before the issuer/receiver row
        ' existed.
        TblHeaderHeight = tbl.TotalHeight
        Return tbl
    End Function

    Private Function GetPdfClienteDIF(ByVal c As CFDI4_0.Comprobante40) As PdfPTable
        Dim tbl As PdfPTable = NewPdfTable(572, Nothing, 7)
        tbl.AddCell(ReceptorTabla(c, 572))
        ' The 7 added here matches the 7 passed to NewPdfTable above, the same extra spacing the
        ' other sections add to their heights.
        TblClienteDIFHeight = tbl.TotalHeight + 7
        Return tbl
    End Function

    Private Function ReceptorTabla(ByVal c As CFDI4_0.Comprobante40, ByVal ancho As Single) As PdfPTable
        Dim r = c.Receptor
        Dim spa As Boolean = (Lang = LangSel.SPA)
        ' Every line but the last always carries a label, so it prints even with an empty value.
        ' The last is "" when ResidenciaFiscal is blank, and DatosTabla then drops it. With a
        ' value it becomes, for example, "Residencia Fiscal: " followed by the residence, a space
        ' and NumRegIdTrib.
        Return DatosTabla(PDFLayout.ClienteDetalles, ancho, IIf(spa, "RECEPTOR", "RECEIVER"), r.Nombre, "RFC: " & r.Rfc,
                          IIf(spa, "Domicilio Fiscal: ", "Tax Address: ") & r.DomicilioFiscalReceptor,
                          IIf(spa, "Régimen Fiscal: ", "Tax Regime: ") & r.RegimenFiscalReceptor,
                          IIf(spa, "Uso CFDI: ", "CFDI Use: ") & r.UsoCFDI,
                          If(CStr2(r.ResidenciaFiscal, "") = "", "", IIf(spa, "Residencia Fiscal: ", "Tax Residence: ") & r.ResidenciaFiscal & " " & CStr2(r.NumRegIdTrib, "")))
    End Function

    ''' <summary>
    ''' Título en negritas y una línea por dato no vacío, con los colores de la sección.
    ''' </summary>
    Private Function DatosTabla(ByVal s As SectionLayout, ByVal ancho As Single, ByVal titulo As String, ByVal ParamArray lineas() As String) As PdfPTable
        Dim b As Integer = If(s.Bordes, ALLBORDERS, NOBORDERS)
        Dim t As PdfPTable = NewPdfTable(ancho)
        t.AddCell(TextCell(titulo, ALIGN_LEFT, 7, 1, s.ColorNegrita, s.ColorFondo, b, 1, s.ColorBorde, 2, 0, 2, 2, 1))
        For Each l In lineas
            ' Only fully empty strings are skipped, so a label with no value still gets its own
            ' row.
            If CStr2(l, "") <> "" Then t.AddCell(TextCell(l, ALIGN_LEFT, 7, 0, s.ColorNormal, s.ColorFondo, b, 1, s.ColorBorde, 2, 0, 2, 2, 1))
        Next
        Return t
    End Function

    ''' <summary>
    ''' Una columna por firma de la Addenda, como GetPdfFirmasRET: espacio para firmar, línea, nombre y puesto.
    ''' </summary>
    Private Function GetPdfFirmas(ByVal c As Object) As PdfPTable
        Dim firmas = c.Addenda.Firmas
        ' Every signature gets an equal relative width of 1. Three signatures give {1, 1, 1},
        ' about 190.7 points each out of 572.
        Dim tbl As PdfPTable = NewPdfTable(572, Enumerable.Repeat(1.0F, CInt(firmas.Count)).ToArray(), 7)
        ' The outer loop runs once per row. Row i fills each signature's column with the i-th item
        ' that Choose picks: three blank rows as signing space, then the line, the name and
        ' finally the position, which is the only row not in bold.
        For i As Integer = 1 To 6
            For Each f In firmas
                tbl.AddCell(TextCell(Choose(i, " ", " ", " ", "__________________________________", CStr2(f.Nombre, ""), CStr2(f.Puesto, "")), ALIGN_CENTER, 7, If(i = 6, 0, 1), BLACK, WHITE, 0, 1, GRAY, 2, 0, 2, 2, 1))
            Next
        Next
        TblFirmasHeight = tbl.TotalHeight + 7
        Return tbl
    End Function

End Class
