' Builds the iTextSharp PdfPTable blocks that show four CFDI 4.0 complements on the PDF40 invoice:
' fuel consumption 1.1, foreign exchange, fiscal legends and donee data. Each function reads its
' complement from c.Complemento. It sets every cell bordered or borderless from one layout flag
' and picks Spanish or English labels from Lang. Every table is 572 points wide and opens with a
' title cell spanning all its columns. After the title come label/value pairs or a header row plus
' data rows, and their cell counts must match the column count because PdfPTable fills cells left
' to right and wraps to the next row. The functions share only the class's layout, language and
' number-format settings, and the fuel function nests a master table and a concept table inside
' one outer table.
Imports Microsoft.VisualBasic
Imports System
Imports System.Linq
Imports System.Text
Imports System.Drawing
Imports System.Drawing.Graphics
Imports System.Drawing.Image
Imports System.Drawing.Bitmap
Imports System.Drawing.Font
Imports System.Drawing.Color
Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports System.Security.Cryptography
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.io
Imports CALNOFEN.DescargaDesk.CFDI4_0

Partial Public Class PDF40


#Region "CP 3.0"

    ''' <summary>
    ''' Builds the fuel-consumption block from c.Complemento.ConsumoDeCombustibles11: a master table
    ''' of account-level fields, then a concept table with one row per consumption concept, both
    ''' nested in one outer table. The complement is dereferenced directly, so it must be non-null
    ''' when this is called.
    ''' </summary>
    Private Function GetPdfConsumoDeCombustibles11(ByVal c As CFDI4_0.Comprobante40) As PdfPTable

        ' Preparar informacion de format de presentacion
        Dim Bordes As Integer = If(PDFLayout.ComplementosEtiquetas.Bordes = True, ALLBORDERS, NOBORDERS)

        ' The outer table receives the master table and then the concept table as its cells, so
        ' the master block prints above the concepts block.
        Dim Tabla As PdfPTable = NewPdfTable(572)

        ' Tabla de  masters
        Dim TMasters As PdfPTable = NewPdfTable(572, {100, 472})

        ' Agregar la cabdecera de seccion
        TMasters.AddCell(TextCell(IIf(Lang = LangSel.SPA, "CONSUMO DE COMBUSTIBLES 1.1", "CONSUMPTION OF FUELS 1.1"), Color:=PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, BackColor:=PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, Padding:=2, Align:=Element.ALIGN_CENTER, Bold:=1, FontSize:=7, colspan:=TMasters.NumberOfColumns, BorderColor:=PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, PaddingTop:=2, Border:=Bordes))

        ' Labels use the bold color and values the normal color. Each label cell is immediately
        ' followed by its value cell, so the 100-point label column and the 472-point value column
        ' stay paired on the same row.
        TMasters.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo Operación", "Operation Type"), Align:=Element.ALIGN_LEFT, Color:=PDFLayout.ComplementosEtiquetas.ColorNegrita, BackColor:=PDFLayout.ComplementosEtiquetas.ColorFondo, Bold:=1, FontSize:=7, colspan:=1, PaddingTop:=2, Padding:=2, Border:=Bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))
        TMasters.AddCell(TextCell(c.Complemento.ConsumoDeCombustibles11.tipoOperacion, Align:=Element.ALIGN_LEFT, Color:=PDFLayout.ComplementosEtiquetas.ColorNormal, BackColor:=PDFLayout.ComplementosEtiquetas.ColorFondo, Bold:=0, FontSize:=7, colspan:=1, PaddingTop:=2, Padding:=2, Border:=Bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))

        TMasters.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Número de Cuenta", "Account Number"), Align:=Element.ALIGN_LEFT, Color:=PDFLayout.ComplementosEtiquetas.ColorNegrita, BackColor:=PDFLayout.ComplementosEtiquetas.ColorFondo, Bold:=1, FontSize:=7, colspan:=1, PaddingTop:=2, Padding:=2, Border:=Bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))
        TMasters.AddCell(TextCell(c.Complemento.ConsumoDeCombustibles11.numeroDeCuenta, Align:=Element.ALIGN_LEFT, Color:=PDFLayout.ComplementosEtiquetas.ColorNormal, BackColor:=PDFLayout.ComplementosEtiquetas.ColorFondo, Bold:=0, FontSize:=7, colspan:=1, PaddingTop:=2, Padding:=2, Border:=Bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))

        ' The Subtotal pair is added only when CStr2 of the value differs from -1. Both cells sit
        ' inside the same branch, so skipping it drops a whole row instead of leaving a half row
        ' that would push Total into the wrong columns.
        If CStr2(c.Complemento.ConsumoDeCombustibles11.subTotal) <> -1 Then
            TMasters.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Subtotal", "Subtotal"), Align:=Element.ALIGN_LEFT, Color:=PDFLayout.ComplementosEtiquetas.ColorNegrita, BackColor:=PDFLayout.ComplementosEtiquetas.ColorFondo, Bold:=1, FontSize:=7, colspan:=1, PaddingTop:=2, Padding:=2, Border:=Bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))
            ' Money amounts go through Dec2Str with the class's DecimalDigits and CurrencySymbol,
            ' the same formatting used for Total, unit prices and amounts below.
            TMasters.AddCell(TextCell(Dec2Str(c.Complemento.ConsumoDeCombustibles11.subTotal, DecimalDigits, CurrencySymbol), Align:=Element.ALIGN_LEFT, Color:=PDFLayout.ComplementosEtiquetas.ColorNormal, BackColor:=PDFLayout.ComplementosEtiquetas.ColorFondo, Bold:=0, FontSize:=7, colspan:=1, PaddingTop:=2, Padding:=2, Border:=Bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))
        End If

        ' Unlike Subtotal, the Total pair has no condition and is always written.
        TMasters.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Total", "Total"), Align:=Element.ALIGN_LEFT, Color:=PDFLayout.ComplementosEtiquetas.ColorNegrita, BackColor:=PDFLayout.ComplementosEtiquetas.ColorFondo, Bold:=1, FontSize:=7, colspan:=1, PaddingTop:=2, Padding:=2, Border:=Bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))
        TMasters.AddCell(TextCell(Dec2Str(c.Complemento.ConsumoDeCombustibles11.total, DecimalDigits, CurrencySymbol), Align:=Element.ALIGN_LEFT, Color:=PDFLayout.ComplementosEtiquetas.ColorNormal, BackColor:=PDFLayout.ComplementosEtiquetas.ColorFondo, Bold:=0, FontSize:=7, colspan:=1, PaddingTop:=2, Padding:=2, Border:=Bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))

        ' Agregar tabla de masters 
        Tabla.AddCell(TMasters)

        ' Tabla de  conceptos
        Dim TConceptos As PdfPTable = NewPdfTable(572, {57, 40, 57, 57, 40, 57, 57, 57, 60, 60, VERTICAL_NON_PRINTABLE_ZONE})

        ' Agregar la cabecera de seccion
        TConceptos.AddCell(TextCell(IIf(Lang = LangSel.SPA, "CONCEPTOS DE CONSUMO DE COMBUSTIBLES 1.1", "CONCEPTS OF CONSUMPTION OF FUELS 1.1"), Color:=PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, BackColor:=PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, Padding:=2, Align:=Element.ALIGN_CENTER, Bold:=1, FontSize:=7, colspan:=TConceptos.NumberOfColumns, BorderColor:=PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, PaddingTop:=2, Border:=Bordes))

        ' Agregar la cabecera de los conceptos
        TConceptos.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Identificador", "Identifier"), Align:=Element.ALIGN_CENTER, Color:=PDFLayout.ComplementosEtiquetas.ColorNegrita, BackColor:=PDFLayout.ComplementosEtiquetas.ColorFondo, Bold:=1, FontSize:=7, colspan:=1, PaddingTop:=2, Padding:=2, Border:=Bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))
        ' Header labels are added in the same order as the value cells in each concept row,
        ' identifier first and Determinados last; reordering one list without the other mislabels
        ' the columns.
        TConceptos.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Fecha", "Date"), Align:=Element.ALIGN_CENTER, Color:=PDFLayout.ComplementosEtiquetas.ColorNegrita, BackColor:=PDFLayout.ComplementosEtiquetas.ColorFondo, Bold:=1, FontSize:=7, colspan:=1, PaddingTop:=2, Padding:=2, Border:=Bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))

        TConceptos.AddCell(TextCell(IIf(Lang = LangSel.SPA, "RFC", "Key"), Align:=Element.ALIGN_CENTER, Color:=PDFLayout.ComplementosEtiquetas.ColorNegrita, BackColor:=PDFLayout.ComplementosEtiquetas.ColorFondo, Bold:=1, FontSize:=7, colspan:=1, PaddingTop:=2, Padding:=2, Border:=Bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))
        TConceptos.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Clave Estación", "Station Key"), Align:=Element.ALIGN_CENTER, Color:=PDFLayout.ComplementosEtiquetas.ColorNegrita, BackColor:=PDFLayout.ComplementosEtiquetas.ColorFondo, Bold:=1, FontSize:=7, colspan:=1, PaddingTop:=2, Padding:=2, Border:=Bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))
        TConceptos.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Cantidad", "Quantity"), Align:=Element.ALIGN_CENTER, Color:=PDFLayout.ComplementosEtiquetas.ColorNegrita, BackColor:=PDFLayout.ComplementosEtiquetas.ColorFondo, Bold:=1, FontSize:=7, colspan:=1, PaddingTop:=2, Padding:=2, Border:=Bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))
        TConceptos.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo combustible", "Fuel type"), Align:=Element.ALIGN_CENTER, Color:=PDFLayout.ComplementosEtiquetas.ColorNegrita, BackColor:=PDFLayout.ComplementosEtiquetas.ColorFondo, Bold:=1, FontSize:=7, colspan:=1, PaddingTop:=2, Padding:=2, Border:=Bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))
        TConceptos.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Nombre Combustible", "Fuel Name"), Align:=Element.ALIGN_CENTER, Color:=PDFLayout.ComplementosEtiquetas.ColorNegrita, BackColor:=PDFLayout.ComplementosEtiquetas.ColorFondo, Bold:=1, FontSize:=7, colspan:=1, PaddingTop:=2, Padding:=2, Border:=Bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))
        TConceptos.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Folio Operación", "Folio Operation"), Align:=Element.ALIGN_CENTER, Color:=PDFLayout.ComplementosEtiquetas.ColorNegrita, BackColor:=PDFLayout.ComplementosEtiquetas.ColorFondo, Bold:=1, FontSize:=7, colspan:=1, PaddingTop:=2, Padding:=2, Border:=Bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))

        TConceptos.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Valor Unitario", "Unit Price"), Align:=Element.ALIGN_CENTER, Color:=PDFLayout.ComplementosEtiquetas.ColorNegrita, BackColor:=PDFLayout.ComplementosEtiquetas.ColorFondo, Bold:=1, FontSize:=7, colspan:=1, PaddingTop:=2, Padding:=2, Border:=Bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))
        TConceptos.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Importe", "Amount"), Align:=Element.ALIGN_CENTER, Color:=PDFLayout.ComplementosEtiquetas.ColorNegrita, BackColor:=PDFLayout.ComplementosEtiquetas.ColorFondo, Bold:=1, FontSize:=7, colspan:=1, PaddingTop:=2, Padding:=2, Border:=Bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))
        ' This is the eleventh header cell. It matches the eleven widths given for TConceptos (ten
        ' fixed widths totalling 542 points plus VERTICAL_NON_PRINTABLE_ZONE), so the header fills
        ' exactly one row.
        TConceptos.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Determinados", "Determined Items"), Align:=Element.ALIGN_LEFT, Color:=PDFLayout.ComplementosEtiquetas.ColorNegrita, BackColor:=PDFLayout.ComplementosEtiquetas.ColorFondo, Bold:=1, FontSize:=7, colspan:=1, PaddingTop:=2, Padding:=2, Border:=Bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))

        ' Agregar los conceptos
        If c.Complemento.ConsumoDeCombustibles11.Conceptos IsNot Nothing Then
            ' When Conceptos is Nothing or empty, the concept table holds only its title and
            ' header row.
            If c.Complemento.ConsumoDeCombustibles11.Conceptos.Count > 0 Then
                ' Every concept adds exactly eleven cells, one per column, including the
                ' Determinados cell even when it is empty. Each concept therefore occupies one
                ' full row, and later concepts never shift columns.
                For Each Concepto As CFDI4_0.ConsumoDeCombustiblesConceptoConsumoDeCombustibles In c.Complemento.ConsumoDeCombustibles11.Conceptos
                    TConceptos.AddCell(TextCell(Concepto.identificador, Align:=Element.ALIGN_CENTER, Color:=PDFLayout.ComplementosEtiquetas.ColorNormal, BackColor:=PDFLayout.ComplementosEtiquetas.ColorFondo, Bold:=0, FontSize:=7, colspan:=1, PaddingTop:=2, Padding:=2, Border:=Bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))
                    TConceptos.AddCell(TextCell(Concepto.fecha, Align:=Element.ALIGN_CENTER, Color:=PDFLayout.ComplementosEtiquetas.ColorNormal, BackColor:=PDFLayout.ComplementosEtiquetas.ColorFondo, Bold:=0, FontSize:=7, colspan:=1, PaddingTop:=2, Padding:=2, Border:=Bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))

                    TConceptos.AddCell(TextCell(Concepto.rfc, Align:=Element.ALIGN_CENTER, Color:=PDFLayout.ComplementosEtiquetas.ColorNormal, BackColor:=PDFLayout.ComplementosEtiquetas.ColorFondo, Bold:=0, FontSize:=7, colspan:=1, PaddingTop:=2, Padding:=2, Border:=Bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))
                    TConceptos.AddCell(TextCell(Concepto.claveEstacion, Align:=Element.ALIGN_CENTER, Color:=PDFLayout.ComplementosEtiquetas.ColorNormal, BackColor:=PDFLayout.ComplementosEtiquetas.ColorFondo, Bold:=0, FontSize:=7, colspan:=1, PaddingTop:=2, Padding:=2, Border:=Bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))
                    ' Quantity is formatted with three decimals and an empty currency symbol. The
                    ' money columns instead use DecimalDigits and CurrencySymbol.
                    TConceptos.AddCell(TextCell(Dec2Str(Concepto.cantidad, 3, ""), Align:=Element.ALIGN_CENTER, Color:=PDFLayout.ComplementosEtiquetas.ColorNormal, BackColor:=PDFLayout.ComplementosEtiquetas.ColorFondo, Bold:=0, FontSize:=7, colspan:=1, PaddingTop:=2, Padding:=2, Border:=Bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))
                    ' The fuel-type cell shows the Descripcion returned by the catalog lookup for
                    ' the concept's tipoCombustible, not the raw code.
                    TConceptos.AddCell(TextCell(DBCatalogos.GetClaveTipoCombustible(Concepto.tipoCombustible).Descripcion, Align:=Element.ALIGN_CENTER, Color:=PDFLayout.ComplementosEtiquetas.ColorNormal, BackColor:=PDFLayout.ComplementosEtiquetas.ColorFondo, Bold:=0, FontSize:=7, colspan:=1, PaddingTop:=2, Padding:=2, Border:=Bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))
                    TConceptos.AddCell(TextCell(Concepto.nombreCombustible, Align:=Element.ALIGN_CENTER, Color:=PDFLayout.ComplementosEtiquetas.ColorNormal, BackColor:=PDFLayout.ComplementosEtiquetas.ColorFondo, Bold:=0, FontSize:=7, colspan:=1, PaddingTop:=2, Padding:=2, Border:=Bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))
                    TConceptos.AddCell(TextCell(Concepto.folioOperacion, Align:=Element.ALIGN_CENTER, Color:=PDFLayout.ComplementosEtiquetas.ColorNormal, BackColor:=PDFLayout.ComplementosEtiquetas.ColorFondo, Bold:=0, FontSize:=7, colspan:=1, PaddingTop:=2, Padding:=2, Border:=Bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))

                    TConceptos.AddCell(TextCell(Dec2Str(Concepto.valorUnitario, DecimalDigits, CurrencySymbol), Align:=Element.ALIGN_CENTER, Color:=PDFLayout.ComplementosEtiquetas.ColorNormal, BackColor:=PDFLayout.ComplementosEtiquetas.ColorFondo, Bold:=0, FontSize:=7, colspan:=1, PaddingTop:=2, Padding:=2, Border:=Bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))
                    ' Unit price and amount are printed as read from the concept; nothing here
                    ' recomputes importe from cantidad and valorUnitario.
                    TConceptos.AddCell(TextCell(Dec2Str(Concepto.importe, DecimalDigits, CurrencySymbol), Align:=Element.ALIGN_CENTER, Color:=PDFLayout.ComplementosEtiquetas.ColorNormal, BackColor:=PDFLayout.ComplementosEtiquetas.ColorFondo, Bold:=0, FontSize:=7, colspan:=1, PaddingTop:=2, Padding:=2, Border:=Bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))

                    ' Desglose
                    Dim s As New StringBuilder
                    ' s is created fresh for each concept, so tax details never carry over from
                    ' one row to the next.
                    If Concepto.Determinados IsNot Nothing Then
                        ' The Determinados text is written only when the list exists and has items.
                        If Concepto.Determinados.Count > 0 Then
                            For Each Determinado As ConsumoDeCombustiblesConceptoConsumoDeCombustiblesDeterminado In Concepto.Determinados
                                ' A line break is inserted only before the second and later
                                ' blocks, so the cell starts with text and ends without a blank
                                ' line. For example, two Determinados in Spanish give "Detalles:",
                                ' "  Impuesto = ...", "  Tasa o cuota = ...", "  Importe = ...",
                                ' then the same four lines for the second item.
                                If s.Length > 0 Then s.AppendLine()
                                s.Append(IIf(Lang = LangSel.SPA, "Detalles:", "Details:"))
                                ' Each detail line starts on a new line via AppendLine and is
                                ' indented two spaces under its heading. impuesto goes through
                                ' ToString, tasaOCuota is appended as it is, and importe is
                                ' formatted as money.
                                s.AppendLine.Append("  ").Append(IIf(Lang = LangSel.SPA, "Impuesto = ", "Tax = ")).Append(Determinado.impuesto.ToString)
                                s.AppendLine.Append("  ").Append(IIf(Lang = LangSel.SPA, "Tasa o cuota = ", "Rate or fee = ")).Append(Determinado.tasaOCuota)
                                s.AppendLine.Append("  ").Append(IIf(Lang = LangSel.SPA, "Importe = ", "Amount = ")).Append(Dec2Str(Determinado.importe, DecimalDigits, CurrencySymbol))
                            Next
                        End If
                    End If

                    ' This cell is added even when s is empty, which keeps the row at eleven
                    ' cells.
                    TConceptos.AddCell(TextCell(s.ToString, Align:=Element.ALIGN_LEFT, Color:=PDFLayout.ComplementosEtiquetas.ColorNormal, BackColor:=PDFLayout.ComplementosEtiquetas.ColorFondo, Bold:=0, FontSize:=7, colspan:=1, PaddingTop:=2, Padding:=2, Border:=Bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))

                Next
            End If
        End If

        ' Agregar tabla de conceptos 
        Tabla.AddCell(TConceptos)

        ' The caller receives the outer table holding both nested blocks.
        Return Tabla

    End Function

    ' Divisas 1.0
    Private Function GetPdfDivisas(ByVal c As CFDI4_0.Comprobante40) As PdfPTable

        ' Renders the foreign-exchange complement as a two-column block with its title and a
        ' single operation-type pair. c.Complemento.Divisas is read without a null check.
        Dim Bordes As Integer = If(PDFLayout.ComplementosEtiquetas.Bordes = True, ALLBORDERS, NOBORDERS)
        Dim Tabla As PdfPTable = NewPdfTable(572, {100, 472})

        ' The title spans Tabla.NumberOfColumns, so it stays a full-width row if the column widths
        ' change.
        Tabla.AddCell(TextCell(IIf(Lang = LangSel.SPA, "DIVISAS", "FOREIGN EXCHANGE"), Color:=PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, BackColor:=PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, Padding:=2, Align:=Element.ALIGN_CENTER, Bold:=1, FontSize:=7, colspan:=Tabla.NumberOfColumns, BorderColor:=PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, PaddingTop:=2, Border:=Bordes))

        Tabla.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Tipo Operación", "Operation Type"), Align:=Element.ALIGN_LEFT, Color:=PDFLayout.ComplementosEtiquetas.ColorNegrita, BackColor:=PDFLayout.ComplementosEtiquetas.ColorFondo, Bold:=1, FontSize:=7, colspan:=1, PaddingTop:=2, Padding:=2, Border:=Bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))
        ' With one label/value pair after the spanning title, the table holds exactly two complete
        ' rows.
        Tabla.AddCell(TextCell(c.Complemento.Divisas.tipoOperacion, Align:=Element.ALIGN_LEFT, Color:=PDFLayout.ComplementosEtiquetas.ColorNormal, BackColor:=PDFLayout.ComplementosEtiquetas.ColorFondo, Bold:=0, FontSize:=7, colspan:=1, PaddingTop:=2, Padding:=2, Border:=Bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))

        Return Tabla

    End Function

    ''' <summary>
    ''' Builds the fiscal-legends block: three columns of 190, 190 and 192 points (572 in total),
    ''' then a title row, a header row and one row per legend. The title and header rows are always
    ''' written, even when no legend follows.
    ''' </summary>
    Private Function GetPdfLeyendasFiscales(ByVal c As CFDI4_0.Comprobante40) As PdfPTable

        ' Preparar informacion de format de presentacion
        Dim Bordes As Integer = If(PDFLayout.ComplementosEtiquetas.Bordes = True, ALLBORDERS, NOBORDERS)

        ' Tabla principal 
        Dim Tabla As PdfPTable = NewPdfTable(572, {190, 190, 192})

        Tabla.AddCell(TextCell(IIf(Lang = LangSel.SPA, "LEYENDAS FISCALES", "TAX LEGENDS"), Align:=Element.ALIGN_CENTER, Color:=PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, BackColor:=PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, Bold:=1, FontSize:=7, colspan:=Tabla.NumberOfColumns, PaddingTop:=2, Padding:=2, Border:=Bordes, BorderColor:=PDFLayout.ComplementosEtiquetasTitulos.ColorBorde))
        ' Headers are left aligned to match the legend values written below them in the same
        ' column order.
        Tabla.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Disposición Fiscal", "Tax Provision"), Align:=Element.ALIGN_LEFT, Color:=PDFLayout.ComplementosEtiquetas.ColorNegrita, BackColor:=PDFLayout.ComplementosEtiquetas.ColorFondo, Bold:=1, FontSize:=7, colspan:=1, PaddingTop:=2, Padding:=2, Border:=Bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))
        Tabla.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Norma", "Rule"), Align:=Element.ALIGN_LEFT, Color:=PDFLayout.ComplementosEtiquetas.ColorNegrita, BackColor:=PDFLayout.ComplementosEtiquetas.ColorFondo, Bold:=1, FontSize:=7, colspan:=1, PaddingTop:=2, Padding:=2, Border:=Bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))
        Tabla.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Texto Leyenda", "Legend Text"), Align:=Element.ALIGN_LEFT, Color:=PDFLayout.ComplementosEtiquetas.ColorNegrita, BackColor:=PDFLayout.ComplementosEtiquetas.ColorFondo, Bold:=1, FontSize:=7, colspan:=1, PaddingTop:=2, Padding:=2, Border:=Bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))

        ' Si no existen, no hacer nada
        If c.Complemento.LeyendasFiscales.Leyendas IsNot Nothing Then
            ' A null or empty Leyendas list leaves only the title and headers. LeyendasFiscales
            ' itself is dereferenced without a check, so it must exist.
            If c.Complemento.LeyendasFiscales.Leyendas.Count > 0 Then
                For Each Ley As CFDI4_0.Leyenda In c.Complemento.LeyendasFiscales.Leyendas
                    ' Each legend writes exactly three cells in header order, and every field
                    ' passes through CStr2 before reaching TextCell.
                    Tabla.AddCell(TextCell(CStr2(Ley.disposicionFiscal), Align:=Element.ALIGN_LEFT, Color:=PDFLayout.ComplementosEtiquetas.ColorNormal, BackColor:=PDFLayout.ComplementosEtiquetas.ColorFondo, Bold:=0, FontSize:=7, colspan:=1, PaddingTop:=2, Padding:=2, Border:=Bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))
                    Tabla.AddCell(TextCell(CStr2(Ley.norma), Align:=Element.ALIGN_LEFT, Color:=PDFLayout.ComplementosEtiquetas.ColorNormal, BackColor:=PDFLayout.ComplementosEtiquetas.ColorFondo, Bold:=0, FontSize:=7, colspan:=1, PaddingTop:=2, Padding:=2, Border:=Bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))
                    Tabla.AddCell(TextCell(CStr2(Ley.textoLeyenda), Align:=Element.ALIGN_LEFT, Color:=PDFLayout.ComplementosEtiquetas.ColorNormal, BackColor:=PDFLayout.ComplementosEtiquetas.ColorFondo, Bold:=0, FontSize:=7, colspan:=1, PaddingTop:=2, Padding:=2, Border:=Bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))
                Next
            End If
        End If

        ' The table is returned whether or not any legend rows were added.
        Return Tabla

    End Function

    ''' <summary>
    ''' Builds the donee block with the same 100/472 two-column layout as the fuel master table. It
    ''' holds a title and three label/value pairs for authorization number, authorization date and
    ''' legend, read directly from c.Complemento.Donatarias without a null check.
    ''' </summary>
    Private Function GetPdfDonatarias(ByVal c As CFDI4_0.Comprobante40) As PdfPTable

        Dim Bordes As Integer = If(PDFLayout.ComplementosEtiquetas.Bordes = True, ALLBORDERS, NOBORDERS)
        Dim Tabla As PdfPTable = NewPdfTable(572, {100, 472})

        Tabla.AddCell(TextCell(IIf(Lang = LangSel.SPA, "DONATARIAS", "DONATIONS"), Color:=PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, BackColor:=PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, Padding:=2, Align:=Element.ALIGN_CENTER, Bold:=1, FontSize:=7, colspan:=Tabla.NumberOfColumns, BorderColor:=PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, PaddingTop:=2, Border:=Bordes))

        Tabla.AddCell(TextCell(IIf(Lang = LangSel.SPA, "No. Autorización", "Authorization No."), Align:=Element.ALIGN_LEFT, Color:=PDFLayout.ComplementosEtiquetas.ColorNegrita, BackColor:=PDFLayout.ComplementosEtiquetas.ColorFondo, Bold:=1, FontSize:=7, colspan:=1, PaddingTop:=2, Padding:=2, Border:=Bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))
        Tabla.AddCell(TextCell(c.Complemento.Donatarias.noAutorizacion, Align:=Element.ALIGN_LEFT, Color:=PDFLayout.ComplementosEtiquetas.ColorNormal, BackColor:=PDFLayout.ComplementosEtiquetas.ColorFondo, Bold:=0, FontSize:=7, colspan:=1, PaddingTop:=2, Padding:=2, Border:=Bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))

        Tabla.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Fecha Autorización", "Authorization Date"), Align:=Element.ALIGN_LEFT, Color:=PDFLayout.ComplementosEtiquetas.ColorNegrita, BackColor:=PDFLayout.ComplementosEtiquetas.ColorFondo, Bold:=1, FontSize:=7, colspan:=1, PaddingTop:=2, Padding:=2, Border:=Bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))
        ' fechaAutorizacion is passed straight to TextCell; this method applies no date formatting
        ' to it.
        Tabla.AddCell(TextCell(c.Complemento.Donatarias.fechaAutorizacion, Align:=Element.ALIGN_LEFT, Color:=PDFLayout.ComplementosEtiquetas.ColorNormal, BackColor:=PDFLayout.ComplementosEtiquetas.ColorFondo, Bold:=0, FontSize:=7, colspan:=1, PaddingTop:=2, Padding:=2, Border:=Bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))

        Tabla.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Leyenda", "Legend"), Align:=Element.ALIGN_LEFT, Color:=PDFLayout.ComplementosEtiquetas.ColorNegrita, BackColor:=PDFLayout.ComplementosEtiquetas.ColorFondo, Bold:=1, FontSize:=7, colspan:=1, PaddingTop:=2, Padding:=2, Border:=Bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))
        Tabla.AddCell(TextCell(c.Complemento.Donatarias.leyenda, Align:=Element.ALIGN_LEFT, Color:=PDFLayout.ComplementosEtiquetas.ColorNormal, BackColor:=PDFLayout.ComplementosEtiquetas.ColorFondo, Bold:=0, FontSize:=7, colspan:=1, PaddingTop:=2, Padding:=2, Border:=Bordes, BorderColor:=PDFLayout.ComplementosEtiquetas.ColorBorde))

        ' The result holds seven cells: the spanning title and three complete label/value rows.
        Return Tabla

    End Function

#End Region

End Class
