Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports Bytescout.BarCode
Imports System.Xml.Serialization


Imports ELBEVEL.ComercioExterior.Anexo20

Partial Public Class PDF33

    ''' <summary>
    ''' Builds the retail-trade complement section as one table, t, 572 wide. Each group becomes a
    ''' nested table added to t as a single cell, so groups stack in the order they are added. Both
    ''' c.Complemento and c.Complemento.Detallista must not be Nothing, because the first group
    ''' reads Detallista fields without a check. Groups 1 to 3 are always added. Each later group is
    ''' added only when its source object is present, and for lists only when the list has at least
    ''' one element. Labels follow Lang: SPA gives Spanish, and any other value gives English.
    ''' </summary>
    Private Function GetPdfDetallista(c As CFDI3_3.Comprobante33) As PdfPTable

        ' brdr applies to every cell in every group, titles included. It is 0 (no border in
        ' iTextSharp) unless ComplementosEtiquetas.Bordes is set, in which case it is ALLBORDERS.
        Dim brdr As Integer = 0
        ' Only the Bordes flag of ComplementosEtiquetas is read here. The title rows take their
        ' colors from ComplementosEtiquetasTitulos but share this same flag, so titles cannot be
        ' bordered differently from the value cells in this method.
        If PDFLayout.ComplementosEtiquetas.Bordes Then
            brdr = ALLBORDERS
        End If
        ' t is the outer container for the whole section. Each group's table is added as one cell,
        ' so t only ever receives nested tables.
        Dim t As PdfPTable = NewPdfTable(572, Nothing, 0, 0, False)
        ' t2 holds group 1 only. It is built and filled with the title, five labels and five
        ' values, then handed to t as a single cell before group 2 starts.
        Dim t2 As PdfPTable

        ' tRels and tSin each hold one group, 2 and 3. Both use the 100 + 472 layout, so their
        ' label sits in the narrow column and the value or text sits in the wide one.
        Dim tRels As PdfPTable
        Dim tSin As PdfPTable

        'Estándar Detallista

        Dim t527 As PdfPTable
        ' t528 is used only for the buyer group. Unlike t527 it is assigned once, so there is no
        ' ordering concern between its assignment and the t.AddCell that follows it.
        Dim t528 As PdfPTable

        'Grupo 1
        t2 = NewPdfTable(572, New Single() {118, 118, 118, 118, 100}, 7, 0, False)
        ' Every nested table in this method follows the same layout. First comes a title row
        ' across all columns, then a row of bold labels, then value rows with exactly one cell per
        ' label. PdfPTable fills cells left to right and wraps after the last column, so each
        ' missing value is replaced by a one-space cell. Without that placeholder, every later
        ' value in the table would slide under the wrong heading.
        With t2
            ' IIf returns Object, so CStr is needed before the text reaches TextCell. IIf also
            ' evaluates both branches every time. That costs nothing with two literals, but a
            ' branch holding a call or a property read would run even when the other language is
            ' chosen. The title gets .NumberOfColumns as its last argument, where labels and
            ' values get 1, and that makes the title a single full-width row.
            .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "DETALLISTA", "RETAILER")), iTextSharp.text.Element.ALIGN_CENTER, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

            ' The labels are added in the same order as the value checks below: type, content
            ' version, document structure version, document status and total amount. With widths
            ' 118, 118, 118, 118 and 100, the total amount, the only formatted number, gets the
            ' narrowest column.
            .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Tipo", "Type")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Versión del Contenido", "Content Version")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Versión de la Estructura del Documento", "Document Structure Version")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Estatus del Documento", "Document Status")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Monto Total", "Total Amount")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            ' Inside the With block, t2.AddCell and .AddCell reach the same table, so mixing them
            ' between branches does not change where a cell lands. Anything CStr2 turns into ""
            ' takes the placeholder branch.
            If Not Utilities.CStr2(c.Complemento.Detallista.type, "") = "" Then
                ' The value is passed to TextCell unchanged. CStr2 only decides between the real
                ' text and the one-space cell.
                t2.AddCell(TextCell(c.Complemento.Detallista.type, iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            Else
                ' This blank keeps contentVersion in the second column when type is empty. For
                ' example, with type empty and contentVersion "1.3", the row reads blank, "1.3",
                ' then the remaining three values.
                .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
            If Not Utilities.CStr2(c.Complemento.Detallista.contentVersion, "") = "" Then
                ' contentVersion is printed as stored, with no version formatting.
                t2.AddCell(TextCell(c.Complemento.Detallista.contentVersion, iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            Else
                ' A blank here holds the second column, so the structure version still lands
                ' third.
                .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
            If Not Utilities.CStr2(c.Complemento.Detallista.documentStructureVersion, "") = "" Then
                ' documentStructureVersion is printed as stored.
                t2.AddCell(TextCell(c.Complemento.Detallista.documentStructureVersion, iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            Else
                ' This blank holds the third column for the status and total that follow.
                .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
            If Not Utilities.CStr2(c.Complemento.Detallista.documentStatus, "") = "" Then
                ' documentStatus goes through ToString, so its text form is printed whatever its
                ' type. The CStr2 test before it only chooses between that text and a blank.
                t2.AddCell(TextCell(c.Complemento.Detallista.documentStatus.ToString(), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            Else
                ' The blank keeps the total amount in the fifth, 100-wide column.
                .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
            ' totalAmount is an object, so it is checked for Nothing before Amount is read. A
            ' missing object and an empty amount both end in one blank cell, which keeps this row
            ' at five cells.
            If Not c.Complemento.Detallista.totalAmount Is Nothing Then
                ' CStr2 is applied to Amount before Dec2Str, so Dec2Str only receives an amount
                ' that produced text. An amount that CStr2 reduces to "" never reaches the number
                ' formatting.
                If Not Utilities.CStr2(c.Complemento.Detallista.totalAmount.Amount, "") = "" Then
                    ' The total is formatted with DecimalDigits and CurrencySymbol, the same
                    ' settings used for the line-item prices and amounts.
                    t2.AddCell(TextCell(Dec2Str(c.Complemento.Detallista.totalAmount.Amount, DecimalDigits, CurrencySymbol, False), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                Else
                    ' This blank covers an amount with no text inside an existing totalAmount
                    ' object.
                    .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
            Else
                ' This blank covers a missing totalAmount object. The inner blank fills the same
                ' fifth column, so the page does not show which of the two cases occurred.
                .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
        End With
        ' iTextSharp does not write a final row that has fewer cells than the table has columns.
        ' If a group supplies fewer value cells than labels, that short row is left off the page
        ' instead of being printed in part. When a column is added or removed, the label row and
        ' every value path must change together.
        t.AddCell(t2)

        'Grupo 2
        tRels = NewPdfTable(572, New Single() {100, 472}, 7, 0, False)
        With tRels
            ' The title is given the table's column count, so it covers the full width. The label
            ' and the value then form the single row below it.
            .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "SOLICITUD DE IDENTIFICACIÓN DE PAGO", "REQUEST FOR PAYMENT IDENTIFICATION")), iTextSharp.text.Element.ALIGN_CENTER, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
            ' The Spanish and English wording differ here: Spanish says transaction type and
            ' English says Entity Type. Both head the same entityType value.
            .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Tipo de transacción", "Entity Type")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            ' entityType is read without checking requestForPaymentIdentification. That object is
            ' therefore required whenever this method runs, and the row always has its two cells.
            .AddCell(TextCell(c.Complemento.Detallista.requestForPaymentIdentification.entityType, iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
        End With
        t.AddCell(tRels)

        'Grupo 3
        tSin = NewPdfTable(572, New Single() {100, 472}, 7, 0, False)
        With tSin
            ' The title and both labels sit inside this check. A missing specialInstruction
            ' therefore gives tSin no heading at all, rather than a heading with no rows.
            If Not c.Complemento.Detallista.specialInstruction Is Nothing Then
                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "INSTRUCCIÓN ESPECIAL", "SPECIAL INSTRUCTION")), iTextSharp.text.Element.ALIGN_CENTER, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                ' Code heads the 100 column and the instruction text heads the 472 column. The
                ' labels are written once, before the loop, so every instruction shares this one
                ' heading row.
                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Código", "Code")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Información de instrucciones especiales", "Text")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                ' Instructions are visited in list order, and their cells go into tSin one after
                ' another. The two-column grid wraps after every second cell, so what each row
                ' holds depends on how many cells the earlier instructions added.
                For Each si As detallistaSpecialInstruction In c.Complemento.Detallista.specialInstruction
                    If Not Utilities.CStr2(si.code, "") = "" Then
                        ' code is printed through ToString, as stored.
                        tSin.AddCell(TextCell(si.code.ToString(), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If
                    ' The Nothing test comes first, in its own If, because Count cannot be read on
                    ' a missing list. The Count test is nested inside it rather than joined with
                    ' AndAlso.
                    If Not si.Text Is Nothing Then
                        If si.Text.Count > 0 Then
                            ' All text lines of one instruction go into a single cell, one per
                            ' line. Trim removes the line break AppendLine leaves after the last
                            ' entry, along with any spaces at the very start or end. For example,
                            ' texts "A" and "B" give "A", a line break, then "B".
                            Dim s As New System.Text.StringBuilder
                            ' A Nothing entry in Text adds only a line break, because
                            ' StringBuilder.Append ignores a null string. Trim removes such a
                            ' break only at the start or end of the cell, so an empty entry
                            ' between two texts shows as a blank line.
                            For Each txt As String In si.Text
                                s.Append(txt).AppendLine()
                            Next
                            .AddCell(TextCell(s.ToString().Trim(), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            ' An empty Text list still gets one blank cell, so the instruction
                            ' keeps its text column.
                            .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                    Else
                        ' A missing Text list is handled the same way as an empty one: one blank
                        ' cell.
                        .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If
                Next
            End If
        End With
        ' tSin is added to t even when specialInstruction is Nothing. In that case it has no
        ' cells.
        t.AddCell(tSin)

        'Grupo 4
        If Not c.Complemento.Detallista.orderIdentification Is Nothing Then
            ' t527 is reused by groups 4, 5 and 6. Each table is added to t before the variable is
            ' pointed at a new one, so t keeps every earlier table. Moving an AddCell on t to
            ' after a reassignment would lose the group that was replaced.
            t527 = NewPdfTable(572, New Single() {100, 472}, 7, 0, False)
            ' Like groups 2 and 3, this table has two columns, 100 + 472. The reference date goes
            ' under the narrow column and all references share the wide one.
            With t527
                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "INFORMACIÓN SOBRE ORDEN DE COMPRA", "ORDER IDENTIFICATION")), iTextSharp.text.Element.ALIGN_CENTER, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                ' Fecha heads the 100 column and the folio label heads the 472 column. Exactly one
                ' value cell follows under each.
                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Fecha", "Date")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Número de folio", "Reference Identification")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                ' The reference date is printed as the text it holds, with no date formatting
                ' here.
                If Not Utilities.CStr2(c.Complemento.Detallista.orderIdentification.ReferenceDate, "") = "" Then
                    t527.AddCell(TextCell(c.Complemento.Detallista.orderIdentification.ReferenceDate, iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                Else
                    ' This blank keeps the references in the wide right column when the date is
                    ' empty.
                    .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
                ' Nothing is tested before Count, in two nested steps. A missing list and an empty
                ' list each take their own blank branch below, with the same result on the page.
                If Not c.Complemento.Detallista.orderIdentification.referenceIdentification Is Nothing Then
                    If c.Complemento.Detallista.orderIdentification.referenceIdentification.Count > 0 Then
                        ' Each reference becomes one line of "Value = ..., Type = ..." in the
                        ' chosen language, and all lines share one cell. For example, two
                        ' references (value A with type 1, value B with type 2) give "Valor = A,
                        ' Tipo = 1" and "Valor = B, Tipo = 2" on separate lines in Spanish.
                        Dim s As New System.Text.StringBuilder
                        ' References are appended in list order, so the first reference in the
                        ' data is the first line of the cell.
                        For Each ref As detallistaOrderIdentificationReferenceIdentification In c.Complemento.Detallista.orderIdentification.referenceIdentification
                            ' Append here receives the Object that IIf returns and writes its text
                            ' form. ref.Value and ref.type are turned into strings before CStr2
                            ' sees them, so every reference must carry both.
                            s.Append(IIf(Lang = PDF33.LangSel.SPA, "Valor = ", "Value = ")).Append(Utilities.CStr2(ref.Value.ToString(), "")). _
                            Append(IIf(Lang = PDF33.LangSel.SPA, ", Tipo = ", ", Type = ")).Append(Utilities.CStr2(ref.type.ToString(), "")). _
                            AppendLine()
                        Next
                        ' Trim removes the line break after the last reference, so the cell does
                        ' not end with an empty line.
                        .AddCell(TextCell(s.ToString().Trim(), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    Else
                        ' An empty referenceIdentification list gives one blank in the right
                        ' column, which completes the date/reference row.
                        .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If
                Else
                    ' A missing referenceIdentification list is handled like an empty one and also
                    ' gets a single blank.
                    .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
            End With
            ' This AddCell is inside the orderIdentification check. When that object is missing, t
            ' gets nothing for group 4, not even an empty table, which differs from how group 3 is
            ' handled.
            t.AddCell(t527)
        End If

        'Grupo 5
        If Not c.Complemento.Detallista.AdditionalInformation Is Nothing Then
            ' An empty AdditionalInformation list adds nothing, not even the title, so the group
            ' only appears when it has at least one row.
            If c.Complemento.Detallista.AdditionalInformation.Count > 0 Then
                ' A fresh table is assigned to t527 here. Any group 4 table is already inside t,
                ' so the reassignment does not remove it.
                t527 = NewPdfTable(572, New Single() {100, 472}, 7, 0, False)
                With t527
                    ' The header-level AdditionalInformation is a list, so this one title covers
                    ' every entry below it.
                    .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "REFERENCIAS ADICIONALES", "ADDITIONAL INFORMATION")), iTextSharp.text.Element.ALIGN_CENTER, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                    ' Type heads the 100 column and the reference code heads the 472 column.
                    .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Tipo", "Type")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Código de referencia", "Value")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    ' Each entry gives exactly two cells, type then value, with a blank for either
                    ' one that is empty. That makes one row per entry in the 100 + 472 layout.
                    For Each ai As detallistaReferenceIdentification In c.Complemento.Detallista.AdditionalInformation
                        ' type is tested through CStr2 and then printed with ToString, so a type
                        ' that is not a string shows its text form.
                        If Not Utilities.CStr2(ai.type, "") = "" Then
                            .AddCell(TextCell(ai.type.ToString(), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                        If Not Utilities.CStr2(ai.Value, "") = "" Then
                            ' Value is printed as stored.
                            .AddCell(TextCell(ai.Value, iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                    Next
                End With
                ' The table joins t only when the list had entries. With Count 0, neither the
                ' table nor its title reaches t.
                t.AddCell(t527)
            End If
        End If

        'Grupo 6
        If Not c.Complemento.Detallista.DeliveryNote Is Nothing Then
            ' Group 6 uses the same two-column layout as group 4: date on the left, references on
            ' the right.
            t527 = NewPdfTable(572, New Single() {100, 472}, 7, 0, False)
            With t527
                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "INFORMACIÓN DE RECEPCIÓN DE MERCANCIÍA", "DELIVERY NOTE")), iTextSharp.text.Element.ALIGN_CENTER, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                ' Fecha in the 100 column and folio in the 472 column, the same layout as the
                ' order identification labels.
                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Fecha", "Date")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Folio", "Reference Identification")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                ' The delivery note date is printed as stored, with no date formatting.
                If Not Utilities.CStr2(c.Complemento.Detallista.DeliveryNote.ReferenceDate, "") = "" Then
                    t527.AddCell(TextCell(c.Complemento.Detallista.DeliveryNote.ReferenceDate, iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                Else
                    ' This blank keeps the folio list in the right column when the date is empty.
                    .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
                ' Nothing is tested before Count, in separate nested Ifs, so Count is read only on
                ' an existing list.
                If Not c.Complemento.Detallista.DeliveryNote.referenceIdentification Is Nothing Then
                    If c.Complemento.Detallista.DeliveryNote.referenceIdentification.Count > 0 Then
                        ' txtAux is the same list object as referenceIdentification and is only
                        ' read here. Each reference goes on its own line in one cell. For example,
                        ' "X1" and "X2" become two lines.
                        Dim txtAux As List(Of String) = c.Complemento.Detallista.DeliveryNote.referenceIdentification
                        ' s collects every folio of this one delivery note. A new builder is
                        ' created whenever this branch runs.
                        Dim s As New System.Text.StringBuilder
                        ' Folios are written in list order, and each is followed by a line break.
                        For Each txtA As String In txtAux
                            s.Append(txtA.ToString()).AppendLine()
                        Next
                        ' Trim removes the break left after the last folio, so for "X1" and "X2"
                        ' the cell holds exactly two lines.
                        .AddCell(TextCell(s.ToString().Trim(), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    Else
                        ' An empty folio list still gives one blank, so the date/folio row is
                        ' complete.
                        .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If
                Else
                    ' A missing folio list gets the same single blank as an empty one.
                    .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
            End With
            ' Like group 4, group 6 reaches t only when its source object exists. A missing
            ' DeliveryNote leaves no trace in t.
            t.AddCell(t527)
        End If


        'Grupo 7
        If Not c.Complemento.Detallista.buyer Is Nothing Then
            ' Group 7 is added only when buyer exists: GLN in the 100 column, contact name in the
            ' 472 column.
            t528 = NewPdfTable(572, New Single() {100, 472}, 7, 0, False)
            With t528
                ' The buyer title spans the full width of the 100 + 472 table.
                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "COMPRADOR", "BUYER")), iTextSharp.text.Element.ALIGN_CENTER, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                ' Both branches hold the same text, so the GLN label reads the same in either
                ' language.
                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "GLN", "GLN")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Información del contacto", "Person or Department Name")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                ' gln is printed as stored. It is swapped for a blank only when CStr2 gives an
                ' empty result.
                If Not Utilities.CStr2(c.Complemento.Detallista.buyer.gln, "") = "" Then
                    t528.AddCell(TextCell(c.Complemento.Detallista.buyer.gln, iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                Else
                    ' This blank keeps the contact name in the right column when the GLN is empty.
                    .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
                ' Any of three levels can be absent: contactInformation, personOrDepartmentName,
                ' or its text. Each case gives the same single blank, so the buyer row stays two
                ' cells wide.
                If Not c.Complemento.Detallista.buyer.contactInformation Is Nothing Then
                    ' Each level is tested before the next is read. personOrDepartmentName is
                    ' touched only when contactInformation exists, and text only when
                    ' personOrDepartmentName exists.
                    If Not c.Complemento.Detallista.buyer.contactInformation.personOrDepartmentName Is Nothing Then
                        If Not Utilities.CStr2(c.Complemento.Detallista.buyer.contactInformation.personOrDepartmentName.text, "") = "" Then
                            ' The name text is printed as stored.
                            t528.AddCell(TextCell(c.Complemento.Detallista.buyer.contactInformation.personOrDepartmentName.text, iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                    Else
                        .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If
                Else
                    .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
            End With
            ' The buyer table joins t only inside the buyer check, so a missing buyer leaves group
            ' 7 out entirely.
            t.AddCell(t528)
        End If


        'Grupo 8
        Dim t510 As PdfPTable
        ' A missing seller skips group 8. t510 is then never assigned, and nothing is added to t
        ' for this group.
        If Not c.Complemento.Detallista.seller Is Nothing Then
            ' Three columns, 100 + 236 + 236 = 572: GLN, alternate party type, and alternate party
            ' value, in the order the labels and values are added.
            t510 = NewPdfTable(572, New Single() {100, 236, 236}, 7, 0, False)
            With t510
                ' The seller title spans all three columns.
                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "VENDEDOR", "SELLER")), iTextSharp.text.Element.ALIGN_CENTER, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                ' The labels in this row are GLN, alternate party type and alternate party value,
                ' one for each of the 100, 236 and 236 columns.
                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "GLN", "GLN")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Tipo de Identificación de Partido Alternativo", "Alternate Party Identification Type")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Identificación secundaria", "Value")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                ' The seller GLN is tested and printed on its own, independent of
                ' alternatePartyIdentification.
                If Not Utilities.CStr2(c.Complemento.Detallista.seller.gln, "") = "" Then
                    t510.AddCell(TextCell(c.Complemento.Detallista.seller.gln, iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                Else
                    ' This blank keeps the alternate party type in the second column when the GLN
                    ' is empty.
                    .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If

                ' AndAlso stops at the Nothing test, so type is read only when
                ' alternatePartyIdentification exists. A missing object and an empty type both
                ' take the single blank in the Else branch.
                If Not c.Complemento.Detallista.seller.alternatePartyIdentification Is Nothing AndAlso Not Utilities.CStr2(c.Complemento.Detallista.seller.alternatePartyIdentification.type, "") = "" Then
                    ' type is printed through ToString.
                    t510.AddCell(TextCell(c.Complemento.Detallista.seller.alternatePartyIdentification.type.ToString(), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                Else
                    ' This is one blank for the type column. The value column is tested separately
                    ' below, so a missing alternatePartyIdentification yields two blanks in total,
                    ' one from each test.
                    .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If

                ' The object test is repeated because this is a separate If. Without it, Value
                ' would be read on a missing object.
                If Not c.Complemento.Detallista.seller.alternatePartyIdentification Is Nothing AndAlso Not Utilities.CStr2(c.Complemento.Detallista.seller.alternatePartyIdentification.Value, "") = "" Then
                    ' Value goes through ToString, the same as type.
                    t510.AddCell(TextCell(c.Complemento.Detallista.seller.alternatePartyIdentification.Value.ToString(), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                Else
                    .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If

            End With
            ' The seller table joins t only when seller exists.
            t.AddCell(t510)
        End If

        'Grupo 9
        Dim t512 As PdfPTable
        ' Group 9 is skipped entirely when shipTo is missing. No title and no table are added.
        If Not c.Complemento.Detallista.shipTo Is Nothing Then
            t512 = NewPdfTable(572, New Single() {100, 100, 200, 120, 52}, 7, 0, False)
            With t512
                ' cuantos is used only to pick the title row. It has no effect on which label or
                ' value cells are written.
                Dim cuantos As Integer
                If Not c.Complemento.Detallista.shipTo Is Nothing Then
                    ' cuantos is set to 0 before counting, so the count covers only this shipTo.
                    cuantos = 0
                    ' cuantos counts how many of the five ship-to fields hold text: the GLN plus
                    ' name, street, city and postal code from nameAndAddress. For example, with
                    ' only the GLN and city filled in, cuantos = 2 and the title is printed. With
                    ' all five empty, cuantos = 0.
                    If Not Utilities.CStr2(c.Complemento.Detallista.shipTo.gln, "") = "" Then cuantos += 1
                    ' The four address fields are counted only inside this check, because
                    ' nameAndAddress must exist before name, street, city or postal code can be
                    ' read.
                    If Not c.Complemento.Detallista.shipTo.nameAndAddress Is Nothing Then
                        If Not Utilities.CStr2(c.Complemento.Detallista.shipTo.nameAndAddress.name, "") = "" Then cuantos += 1
                        If Not Utilities.CStr2(c.Complemento.Detallista.shipTo.nameAndAddress.streetAddressOne, "") = "" Then cuantos += 1
                        If Not Utilities.CStr2(c.Complemento.Detallista.shipTo.nameAndAddress.city, "") = "" Then cuantos += 1
                        If Not Utilities.CStr2(c.Complemento.Detallista.shipTo.nameAndAddress.postalCode, "") = "" Then cuantos += 1
                    End If
                    ' With cuantos at 1 or more, the real title is written. The test looks only at
                    ' how many fields are filled, not at which ones.
                    If cuantos > 0 Then
                        ' The title is given the table's column count, so it spans the whole 572
                        ' width.
                        .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "ENTREGA DE MERCANCÍA", "SHIP TO")), iTextSharp.text.Element.ALIGN_CENTER, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                    Else
                        ' With all five fields empty, a one-space cell spanning every column takes
                        ' the title's place. The group still opens with a full-width row, just
                        ' with no text.
                        .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                    End If
                    ' The label row and the value row are added only when nameAndAddress exists. A
                    ' ship-to GLN alone raises cuantos but gets no row of its own without
                    ' nameAndAddress.
                    If Not c.Complemento.Detallista.shipTo.nameAndAddress Is Nothing Then
                        ' These five labels match the widths 100, 100, 200, 120 and 52, which add
                        ' up to 572. The five value cells below must follow the same order.
                        .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "GLN", "GLN")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Nombre", "Name")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Domicilio", "Street Address")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Ciudad", "City")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Código postal", "ZIP Code")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        ' The GLN is read from shipTo itself, not from nameAndAddress, but its
                        ' cell is written inside this block so the value row has all five cells in
                        ' label order.
                        If Not Utilities.CStr2(c.Complemento.Detallista.shipTo.gln, "") = "" Then
                            ' The GLN is printed as stored.
                            t512.AddCell(TextCell(c.Complemento.Detallista.shipTo.gln, iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            ' This blank keeps the name in the second column when the GLN is
                            ' empty.
                            .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                        ' Name, street, city and postal code are each tested on their own, so any
                        ' mix of filled and empty fields still gives five cells. For example, with
                        ' only the city filled the row is blank, blank, blank, city, blank.
                        If Not Utilities.CStr2(c.Complemento.Detallista.shipTo.nameAndAddress.name, "") = "" Then
                            t512.AddCell(TextCell(c.Complemento.Detallista.shipTo.nameAndAddress.name, iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                        If Not Utilities.CStr2(c.Complemento.Detallista.shipTo.nameAndAddress.streetAddressOne, "") = "" Then
                            t512.AddCell(TextCell(c.Complemento.Detallista.shipTo.nameAndAddress.streetAddressOne, iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            ' This blank fills the street column, which keeps city and postal code
                            ' in the fourth and fifth columns.
                            .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                        If Not Utilities.CStr2(c.Complemento.Detallista.shipTo.nameAndAddress.city, "") = "" Then
                            t512.AddCell(TextCell(c.Complemento.Detallista.shipTo.nameAndAddress.city, iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                        If Not Utilities.CStr2(c.Complemento.Detallista.shipTo.nameAndAddress.postalCode, "") = "" Then
                            ' The postal code is printed as stored, in the narrowest column, 52
                            ' wide.
                            t512.AddCell(TextCell(c.Complemento.Detallista.shipTo.nameAndAddress.postalCode, iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                    End If
                End If
            End With
            ' The ship-to table is added whenever shipTo exists, even when cuantos is 0. It then
            ' holds only the blank title row, plus the labels and five blanks when nameAndAddress
            ' exists.
            t.AddCell(t512)
        End If

        'Grupo 10
        Dim t525 As PdfPTable
        ' Group 10 is skipped when Customs is missing, and the Count test below skips it again for
        ' an empty list.
        If Not c.Complemento.Detallista.Customs Is Nothing Then
            ' With Count 0 no table is built, so a Customs list that exists but is empty adds
            ' nothing to t.
            If c.Complemento.Detallista.Customs.Count > 0 Then
                ' No width array is passed here. The title and each GLN are added as separate
                ' cells in that order.
                t525 = NewPdfTable(572, Nothing, 7, 0, False)
                With t525
                    ' The title is given this table's own column count, so it spans whatever
                    ' column count NewPdfTable produced without a width array.
                    .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "ADUANAS - GLN", "CUSTOMS - GLN")), iTextSharp.text.Element.ALIGN_CENTER, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                    ' One cell is added per customs entry, in list order.
                    For Each a As detallistaCustoms In c.Complemento.Detallista.Customs
                        ' Each GLN is passed as it stands, without the one-space substitution the
                        ' other groups use.
                        .AddCell(TextCell(a.gln, iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    Next
                End With
                ' t525 is added inside the Count check, after every GLN cell has been written.
                t.AddCell(t525)
            End If
            '' no hay nada adicional, lo que hace no mostrar nada.
        End If

        'Grupo 11
        Dim t522 As PdfPTable
        ' A missing InvoiceCreator skips group 11 entirely.
        If Not c.Complemento.Detallista.InvoiceCreator Is Nothing Then
            ' Seven columns, 85 + 81 + 81 + 96 + 98 + 81 + 50 = 572: GLN, type, value, name,
            ' street, city, postal code. Value cells are added in this order.
            t522 = NewPdfTable(572, New Single() {85, 81, 81, 96, 98, 81, 50}, 7, 0, False)
            With t522
                ' The title spans all seven columns.
                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "EMISOR", "INVOICE CREATOR")), iTextSharp.text.Element.ALIGN_CENTER, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                ' The seven labels, from GLN through postal code, are added in the same order as
                ' the value cells below.
                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "GLN", "GLN")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Tipo", "Type")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Identificación secundaria", "Value")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Nombre", "Name")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Domicilio", "Street Address")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Ciudad", "City")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Código Postal", "ZIP Code")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                ' ic is a shorter name for the same InvoiceCreator object. Lines that still spell
                ' out the full path read exactly the same data.
                Dim ic As detallistaInvoiceCreator = c.Complemento.Detallista.InvoiceCreator
                ' ic.gln passes through CStr before printing.
                If Not Utilities.CStr2(ic.gln, "") = "" Then
                    t522.AddCell(TextCell(CStr(ic.gln), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                Else
                    ' This blank keeps the alternate party type in the second column when the GLN
                    ' is empty.
                    .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
                ' alternatePartyIdentification covers two columns, type and value, so each branch
                ' below adds exactly two cells.
                If Not ic.alternatePartyIdentification Is Nothing Then
                    If Not Utilities.CStr2(ic.alternatePartyIdentification.type, "") = "" Then
                        ' type goes through ToString.
                        t522.AddCell(TextCell(ic.alternatePartyIdentification.type.ToString(), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    Else
                        ' A blank for an empty type keeps the value in the third column.
                        .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If
                    If Not Utilities.CStr2(ic.alternatePartyIdentification.Value, "") = "" Then
                        ' Value passes through CStr.
                        t522.AddCell(TextCell(CStr(ic.alternatePartyIdentification.Value), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    Else
                        ' A blank for an empty value keeps the name in the fourth column.
                        .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If
                Else
                    ' With no alternatePartyIdentification, these two blanks fill the type and
                    ' value columns. With the GLN cell that makes three of the seven cells.
                    .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
                ' nameAndAddress covers the last four columns: name, street, city and postal code.
                ' Adding the GLN and the two alternate party cells, each path gives 1 + 2 + 4 = 7
                ' cells, one full row.
                If Not ic.nameAndAddress Is Nothing Then
                    If Not Utilities.CStr2(c.Complemento.Detallista.InvoiceCreator.nameAndAddress.name, "") = "" Then
                        ' The name passes through CStr, as do street, city and postal code below.
                        t522.AddCell(TextCell(CStr(c.Complemento.Detallista.InvoiceCreator.nameAndAddress.name), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    Else
                        .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If
                    If Not Utilities.CStr2(c.Complemento.Detallista.InvoiceCreator.nameAndAddress.streetAddressOne, "") = "" Then
                        t522.AddCell(TextCell(CStr(c.Complemento.Detallista.InvoiceCreator.nameAndAddress.streetAddressOne), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    Else
                        ' A blank for an empty street keeps city in the sixth column and postal
                        ' code in the seventh.
                        .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If
                    If Not Utilities.CStr2(c.Complemento.Detallista.InvoiceCreator.nameAndAddress.city, "") = "" Then
                        t522.AddCell(TextCell(CStr(c.Complemento.Detallista.InvoiceCreator.nameAndAddress.city), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    Else
                        .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If
                    If Not Utilities.CStr2(c.Complemento.Detallista.InvoiceCreator.nameAndAddress.postalCode, "") = "" Then
                        t522.AddCell(TextCell(CStr(c.Complemento.Detallista.InvoiceCreator.nameAndAddress.postalCode), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    Else
                        .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If
                Else
                    ' Four blanks stand in for name, street, city and postal code when
                    ' nameAndAddress is missing, so the row still reaches seven cells.
                    .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
            End With
            ' The invoice creator table joins t only inside the InvoiceCreator check.
            t.AddCell(t522)
        End If

        'Grupo 12
        Dim t126 As PdfPTable
        Dim t268 As PdfPTable
        ' Both the Nothing test and the Count test must pass before the currency group is built.
        If Not c.Complemento.Detallista.currency Is Nothing Then
            ' An empty currency list adds nothing to t, not even the title.
            If c.Complemento.Detallista.currency.Count > 0 Then
                ' Three columns, 236 + 236 + 100 = 572: currency function, ISO code and exchange
                ' rate. Each currency is expected to give one row of these three.
                t126 = NewPdfTable(572, New Single() {236, 236, 100}, 0, 0, False)
                With t126
                    ' The title spans the 236, 236 and 100 columns.
                    .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "DIVISA", "CURRENCY")), iTextSharp.text.Element.ALIGN_CENTER, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                    ' The labels follow the value order: function, ISO code, exchange rate.
                    .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Función de Moneda", "Currency Function")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Código de Moneda ISO", "Currency ISO Code")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Tasa de Cambio", "Rate Of Change")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    ' Each currency contributes three cells, one per label, so two currencies give
                    ' two value rows under the labels.
                    For Each f As detallistaCurrency In c.Complemento.Detallista.currency
                        t268 = NewPdfTable(236, Nothing, 0, 0, False)
                        ' currencyFunction is a list. Nothing is tested first and Count inside it,
                        ' so Count is never read on a missing list.
                        If Not f.currencyFunction Is Nothing Then
                            If f.currencyFunction.Count > 0 Then
                                ' A new builder is made for each currency, so the functions of one
                                ' currency never mix with another's.
                                Dim s As New System.Text.StringBuilder
                                ' All functions for one currency share a single cell, one per
                                ' line.
                                For Each fA As String In f.currencyFunction
                                    ' Each function is followed by a line break, in list order.
                                    s.Append(fA.ToString()).AppendLine()
                                Next
                                Dim ct As New PdfPCell(t268)
                                .AddCell(TextCell(s.ToString(), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Else
                                ' An empty function list still gives one blank, which keeps the
                                ' ISO code in the second column.
                                .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                        Else
                            ' A missing function list gives the same single blank.
                            .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                        ' The ISO code is tested through CStr2 before it is printed.
                        If Not Utilities.CStr2(f.currencyISOCode, "") = "" Then
                            ' The ISO code is printed through ToString as stored, without a lookup
                            ' or formatting.
                            .AddCell(TextCell(f.currencyISOCode.ToString(), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            ' A blank for an empty ISO code keeps the rate in the third column.
                            .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                        ' The exchange rate is printed with six decimals and no currency symbol,
                        ' whatever DecimalDigits is set to. Only a rate that CDec2 turns into -1
                        ' leaves the cell blank.
                        If Utilities.CDec2(f.rateOfChange, 0) <> -1 Then
                            .AddCell(TextCell(Dec2Str(f.rateOfChange, 6, "", False), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            ' This blank keeps the three-cell pattern when the rate is not
                            ' printed.
                            .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                    Next
                End With
                ' The currency table joins t only when the list had entries.
                t.AddCell(t126)
            End If
        End If

        'grupo 13
        Dim t535 As PdfPTable
        ' A missing paymentTerms skips group 13.
        If Not c.Complemento.Detallista.paymentTerms Is Nothing Then
            ' Seven columns, 50 + 50 + 82 + 50 + 140 + 100 + 100 = 572. Value cells come in label
            ' order: three from netPayment (periods, time period, terms type), two from
            ' discountPayment (percentage, discount type), then event and relation time.
            t535 = NewPdfTable(572, New Single() {50, 50, 82, 50, 140, 100, 100}, 0, 0, False)
            With t535

                ' The title spans all seven columns.
                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "TÉRMINOS DE PAGO", "PAYMENT TERMS")), iTextSharp.text.Element.ALIGN_CENTER, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                ' The English label of the first column reads Value and the Spanish one reads
                ' number of periods. Both head the timePeriodDue value.
                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Numero de periodos", "Value")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Periodo de tiempo", "Time Period")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Condiciones de pago", "Payment Terms Type")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Porcentaje", "Percentage")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Calificador porcentaje", "Discount Type")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Referencia del tiempo de pago", "Payment Terms Event")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Relación del tiempo de pago", "Payment Terms Relation Time")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                ' netPayment covers the first three columns: number of periods, time period and
                ' terms type. Each path below adds three cells.
                If Not c.Complemento.Detallista.paymentTerms.netPayment Is Nothing Then
                    If Not c.Complemento.Detallista.paymentTerms.netPayment.paymentTimePeriod Is Nothing AndAlso Not c.Complemento.Detallista.paymentTerms.netPayment.paymentTimePeriod.timePeriodDue Is Nothing Then
                        ' The period value passes through CStr before printing.
                        If Not Utilities.CStr2(c.Complemento.Detallista.paymentTerms.netPayment.paymentTimePeriod.timePeriodDue.value, "") = "" Then
                            t535.AddCell(TextCell(CStr(c.Complemento.Detallista.paymentTerms.netPayment.paymentTimePeriod.timePeriodDue.value), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            ' A blank for an empty value keeps the time period in the second
                            ' column.
                            .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                        ' timePeriod is tested with CStr2 and printed through ToString.
                        If Not Utilities.CStr2(c.Complemento.Detallista.paymentTerms.netPayment.paymentTimePeriod.timePeriodDue.timePeriod, "") = "" Then
                            t535.AddCell(TextCell(c.Complemento.Detallista.paymentTerms.netPayment.paymentTimePeriod.timePeriodDue.timePeriod.ToString(), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            ' A blank for an empty time period keeps the terms type in the third
                            ' column.
                            .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                    Else
                        ' When timePeriodDue is missing, both of its columns (number of periods
                        ' and time period) get a blank. This keeps the payment terms type in the
                        ' third column.
                        .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If
                    ' netPaymentTermsType sits directly on netPayment, so it is tested whether or
                    ' not paymentTimePeriod exists.
                    If Not Utilities.CStr2(c.Complemento.Detallista.paymentTerms.netPayment.netPaymentTermsType, "") = "" Then
                        t535.AddCell(TextCell(c.Complemento.Detallista.paymentTerms.netPayment.netPaymentTermsType, iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    Else
                        ' A blank for an empty terms type completes the three netPayment cells.
                        .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If
                Else
                    ' Three blanks stand in for periods, time period and terms type when
                    ' netPayment is missing, so the discount percentage still lands in the fourth
                    ' column.
                    .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If

                ' discountPayment covers columns four and five, percentage and discount type. Each
                ' path adds two cells.
                If Not c.Complemento.Detallista.paymentTerms.discountPayment Is Nothing Then
                    If Not Utilities.CStr2(c.Complemento.Detallista.paymentTerms.discountPayment.percentage, "") = "" Then
                        ' The discount percentage is printed as stored, without Dec2Str, so it
                        ' keeps whatever decimals the data has.
                        t535.AddCell(TextCell(c.Complemento.Detallista.paymentTerms.discountPayment.percentage, iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    Else
                        ' A blank for an empty percentage keeps the discount type in the fifth
                        ' column.
                        .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If
                    If Not Utilities.CStr2(c.Complemento.Detallista.paymentTerms.discountPayment.discountType, "") = "" Then
                        ' discountType goes through ToString.
                        t535.AddCell(TextCell(c.Complemento.Detallista.paymentTerms.discountPayment.discountType.ToString(), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    Else
                        .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If
                Else
                    ' Two blanks fill the percentage and discount type columns when
                    ' discountPayment is missing. Whichever path is taken, the row has 3 + 2 + 1 +
                    ' 1 = 7 cells.
                    .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If

                ' paymentTermsEvent and PaymentTermsRelationTime are read directly from
                ' paymentTerms. Each always takes one cell, blank or not.
                If Not Utilities.CStr2(c.Complemento.Detallista.paymentTerms.paymentTermsEvent, "") = "" Then
                    ' paymentTermsEvent goes through ToString.
                    t535.AddCell(TextCell(c.Complemento.Detallista.paymentTerms.paymentTermsEvent.ToString(), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                Else
                    ' This blank keeps the relation time in the last column.
                    .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If

                If Not Utilities.CStr2(c.Complemento.Detallista.paymentTerms.PaymentTermsRelationTime, "") = "" Then
                    ' The relation time is printed as stored.
                    t535.AddCell(TextCell(c.Complemento.Detallista.paymentTerms.PaymentTermsRelationTime, iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                Else
                    .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
            End With
            ' The payment terms table joins t only inside the paymentTerms check.
            t.AddCell(t535)
        End If


        'grupo 14
        Dim t1118 As PdfPTable
        ' A missing allowanceCharge list skips group 14.
        If Not c.Complemento.Detallista.allowanceCharge Is Nothing Then
            ' An empty list adds nothing, not even the title.
            If c.Complemento.Detallista.allowanceCharge.Count > 0 Then
                ' Six columns, 5 × 95 + 97 = 572: service type, percentage, base, allowance/charge
                ' type, settlement type, sequence number.
                t1118 = NewPdfTable(572, New Single() {95, 95, 95, 95, 95, 97}, 0, 0, False)
                With t1118
                    ' The title spans all six columns.
                    .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "INFORMACIÓN DE CARGOS O DESCUENTOS", "ALLOWANCE CHARGE")), iTextSharp.text.Element.ALIGN_CENTER, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                    ' The labels follow the order in which the loop writes each charge's values.
                    .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Tipo de descuento o cargo", "Special Services Type")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Porcentaje", "Percentage")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Base del porcentaje", "Base")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Cargo o descuento", "Allowance Charge Type")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Imputación de descuento o cargo", "Settlement Type")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Secuencia de cálculo", "Sequence Number")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    ' Every charge must contribute exactly these six cells in label order to stay
                    ' on its own row.
                    For Each ac As detallistaAllowanceCharge In c.Complemento.Detallista.allowanceCharge
                        ' specialServicesType is tested through CStr2 and printed through
                        ' ToString.
                        If Not Utilities.CStr2(ac.specialServicesType, "") = "" Then
                            t1118.AddCell(TextCell(ac.specialServicesType.ToString(), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            ' This blank keeps the percentage in the second column.
                            .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                        ' monetaryAmountOrPercentage and rate are two levels. Each is tested
                        ' before the next is read, and every path through them adds two cells, for
                        ' percentage and base.
                        If Not ac.monetaryAmountOrPercentage Is Nothing Then
                            If Not ac.monetaryAmountOrPercentage.rate Is Nothing Then
                                ' The percentage is tested through CStr2 before Dec2Str, so only a
                                ' value with text reaches the number formatting.
                                If Not Utilities.CStr2(ac.monetaryAmountOrPercentage.rate.percentage, "") = "" Then
                                    ' The percentage goes through Dec2Str with DecimalDigits and
                                    ' an empty symbol, so it is rounded like an amount but shows
                                    ' no currency sign.
                                    t1118.AddCell(TextCell(Dec2Str(ac.monetaryAmountOrPercentage.rate.percentage, DecimalDigits, "", False), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                Else
                                    ' A blank for an empty percentage keeps the base in the third
                                    ' column.
                                    .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                End If
                                If Not Utilities.CStr2(ac.monetaryAmountOrPercentage.rate.base, "") = "" Then
                                    ' The base is printed through ToString, without number
                                    ' formatting.
                                    t1118.AddCell(TextCell(ac.monetaryAmountOrPercentage.rate.base.ToString(), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                Else
                                    ' A blank for an empty base keeps the allowance/charge type in
                                    ' the fourth column.
                                    .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                End If
                            Else
                                ' With no rate object, the two blanks stand in for both percentage
                                ' and base. Allowance/charge type then still lands in the fourth
                                ' of the six columns.
                                .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                        Else
                            ' The same two blanks cover a missing monetaryAmountOrPercentage, so
                            ' the row shape does not depend on which level is absent.
                            .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                        ' allowanceChargeType goes through ToString.
                        If Not Utilities.CStr2(ac.allowanceChargeType, "") = "" Then
                            t1118.AddCell(TextCell(ac.allowanceChargeType.ToString(), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            ' This blank keeps the settlement type in the fifth column.
                            .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                        If Not Utilities.CStr2(ac.settlementType, "") = "" Then
                            ' settlementType goes through ToString.
                            t1118.AddCell(TextCell(ac.settlementType.ToString(), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            ' This blank keeps the sequence number in the sixth column.
                            .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                        If Not Utilities.CStr2(ac.sequenceNumber, "") = "" Then
                            ' The sequence number is printed as stored.
                            t1118.AddCell(TextCell(ac.sequenceNumber, iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            ' This blank completes the row. Every path gives 1 + 2 + 1 + 1 + 1 = 6
                            ' cells, so each charge is one full row.
                            .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                    Next
                End With
                ' The table joins t inside the Count check.
                t.AddCell(t1118)
            End If
        End If

        'grupo 15
        Dim t130 As PdfPTable
        ' A missing TotalAllowanceCharge list skips group 15.
        If Not c.Complemento.Detallista.TotalAllowanceCharge Is Nothing Then
            ' An empty list adds nothing, not even the title.
            If c.Complemento.Detallista.TotalAllowanceCharge.Count > 0 Then
                ' Three columns, 236 + 236 + 100 = 572: service type, allowance/charge type and
                ' total amount.
                t130 = NewPdfTable(572, New Single() {236, 236, 100}, 7, 0, False)
                With t130
                    ' The title spans the 236, 236 and 100 columns.
                    .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "MONTO TOTAL DE CARGOS O DESCUENTOS", "TOTAL ALLOWANCE CHARGE")), iTextSharp.text.Element.ALIGN_CENTER, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                    ' The labels are service type, allowance or charge type, and amount, matching
                    ' the order of the value cells.
                    .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Tipo descuento o cargo", "Special Services Type")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Cargo o descuento consolidado", "Allowance or Charge Type")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    ' The amount heading and its values are right-aligned so the figures line up.
                    ' The blank placeholder is left-aligned, which makes no visible difference
                    ' because it holds only a space.
                    .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Monto Total", "Amount")), iTextSharp.text.Element.ALIGN_RIGHT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    ' Each entry gives three cells, so it makes one row in the 236 + 236 + 100
                    ' layout.
                    For Each tac As detallistaTotalAllowanceCharge In c.Complemento.Detallista.TotalAllowanceCharge
                        If Not Utilities.CStr2(tac.specialServicesType, "") = "" Then
                            ' specialServicesType goes through ToString.
                            t130.AddCell(TextCell(tac.specialServicesType.ToString(), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            ' This blank keeps the allowance/charge type in the second column.
                            .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                        If Not Utilities.CStr2(tac.allowanceOrChargeType, "") = "" Then
                            ' allowanceOrChargeType goes through ToString.
                            t130.AddCell(TextCell(tac.allowanceOrChargeType.ToString(), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            ' This blank keeps the amount in the third, right-aligned column.
                            .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                        ' Only an amount that CDec2 turns into -1 gets a blank. Any other value is
                        ' formatted with DecimalDigits and CurrencySymbol.
                        If Utilities.CDec2(tac.Amount, 0) <> -1 Then
                            t130.AddCell(TextCell(Dec2Str(tac.Amount, DecimalDigits, CurrencySymbol, False), iTextSharp.text.Element.ALIGN_RIGHT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                    Next
                End With
                ' The totals table joins t inside the Count check.
                t.AddCell(t130)
            End If
        End If

        'grupo 16
        Dim t69 As PdfPTable
        ' These variables are reassigned for every line item. Each table is added to t69 before
        ' the next iteration reassigns the variable, so earlier items keep their tables.
        Dim t531 As PdfPTable
        Dim t532 As PdfPTable

        Dim t1135 As PdfPTable
        Dim t1138 As PdfPTable
        Dim t1141 As PdfPTable

        Dim t1262 As PdfPTable

        Dim t1272 As PdfPTable
        Dim t1273 As PdfPTable
        Dim t1274 As PdfPTable

        Dim t1292 As PdfPTable

        Dim t1341 As PdfPTable

        Dim t1801 As PdfPTable
        Dim t1802 As PdfPTable

        ' t69 collects, for each line item in list order, the item's base table followed by
        ' whichever optional sub-tables that item has. t69 is added to t once, after the loop, so
        ' all line items follow the totals group. Nothing is added when lineItem is Nothing or
        ' empty.
        If Not c.Complemento.Detallista.lineItem Is Nothing Then
            ' An empty lineItem list builds no t69, so nothing follows the totals group.
            If c.Complemento.Detallista.lineItem.Count > 0 Then
                ' t69 is created once, outside the loop, so the tables of every line item collect
                ' in the same container.
                t69 = NewPdfTable(572, Nothing, 0, 0, False)

                ' Line items are visited in list order. For each one the base table is added
                ' first, then the optional tables in a fixed order: alternate identification,
                ' description, invoiced quantity, additional quantity, prices, additional
                ' information, customs, logistic units, pallet, extended attributes, allowance
                ' charges, tax information and total line amount.
                For Each l As detallistaLineItem In c.Complemento.Detallista.lineItem
                    ' A new t531 is built for every line item. It has three columns, 192 + 190 +
                    ' 190 = 572: gtin, type and number.
                    t531 = NewPdfTable(572, New Single() {192, 190, 190}, 0, 0, False)
                    With t531
                        ' The LINE ITEM title is repeated for each item, so three items give three
                        ' such headings in t69.
                        .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "LÍNEA DE DETALLE", "LINE ITEM")), iTextSharp.text.Element.ALIGN_CENTER, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                        ' gtin, type and number head the 192, 190 and 190 columns.
                        .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Identificación del Artículo Comercial - gtin", "Trade Item Identification - gtin")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Línea de detalle", "Type")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Número secuencial", "Number")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                        ' Only the tradeItemIdentification object is tested here. The gtin inside
                        ' it goes through CStr2 directly in the cell.
                        If Not l.tradeItemIdentification Is Nothing Then
                            ' When tradeItemIdentification exists but has no gtin, the cell gets
                            ' CStr2's fallback "" instead of the one-space placeholder used
                            ' elsewhere. It still fills the first column.
                            .AddCell(TextCell(Utilities.CStr2(l.tradeItemIdentification.gtin, ""), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            ' A missing tradeItemIdentification gives the usual one-space cell in
                            ' the first column.
                            .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If

                        ' type and number are only compared with Nothing before CStr. Any value
                        ' that is not Nothing is printed, including an empty one, and only Nothing
                        ' gets the space.
                        If Not l.type Is Nothing Then
                            ' type is converted with CStr before it reaches TextCell.
                            .AddCell(TextCell(CStr(l.type), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                        If Not l.number Is Nothing Then
                            ' number is converted with CStr, the same as type.
                            .AddCell(TextCell(CStr(l.number), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                    End With
                    ' The base table goes into t69 first, so each item's sub-tables sit directly
                    ' under it.
                    t69.AddCell(t531)

                    ' alternateTradeItemIdentification is tested for Nothing first and for Count
                    ' second, so an empty list adds no table for this item.
                    If Not l.alternateTradeItemIdentification Is Nothing Then
                        If l.alternateTradeItemIdentification.Count > 0 Then
                            'alternateTradeItemIdentification -> detallistaLineItemAlternateTradeItemIdentification
                            t532 = NewPdfTable(572, New Single() {200, 372}, 0, 0, False)
                            With t532
                                ' The title spans both the 200 and 372 columns.
                                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "LÍNEA DE DETALLE - IDENTIFICACIÓN ADICIONAL", "LINE ITEM - ALTERNATE TRADE ITEM IDENTIFICATION")), iTextSharp.text.Element.ALIGN_CENTER, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                                ' Type heads the narrow column and the identification text heads
                                ' the wide one.
                                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Tipo", "Type")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Identificación adicional", "Text")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                ' Each entry gives two cells, type then text, so each entry makes
                                ' one row.
                                For Each a As detallistaLineItemAlternateTradeItemIdentification In l.alternateTradeItemIdentification
                                    If Not Utilities.CStr2(a.type, "") = "" Then
                                        ' type goes through ToString.
                                        .AddCell(TextCell(a.type.ToString(), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    Else
                                        .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    End If

                                    If Not Utilities.CStr2(a.Text, "") = "" Then
                                        ' The text is printed as stored.
                                        .AddCell(TextCell(a.Text, iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    Else
                                        .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    End If
                                Next
                            End With
                            ' This table is added right after the base table, and only when the
                            ' list had entries.
                            t69.AddCell(t532)
                        End If

                    End If

                    ' tradeItemDescriptionInformation is a single object, so there is no Count
                    ' test. Its presence alone adds the table.
                    If Not l.tradeItemDescriptionInformation Is Nothing Then
                        ' Two columns, 500 + 72 = 572. The long description gets the wide column
                        ' and the language code the narrow one.
                        t1135 = NewPdfTable(572, New Single() {500, 72}, 0, 0, False)
                        With t1135
                            .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "LÍNEA DE DETALLE - INFORMACIÓN DE LA DESCRIPCIÓN DEL ARTÍCULO COMERCIAL", "LINE ITEM - TRADE ITEM DESCRIPTION INFORMATION")), iTextSharp.text.Element.ALIGN_CENTER, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                            .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Descripción de artículo", "Long Text")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Lenguaje", "Language")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' longText passes through CStr.
                            If Not Utilities.CStr2(l.tradeItemDescriptionInformation.longText, "") = "" Then
                                .AddCell(TextCell(CStr(l.tradeItemDescriptionInformation.longText), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Else
                                ' This blank keeps the language in the narrow right column.
                                .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                            ' language goes through ToString.
                            If Not Utilities.CStr2(l.tradeItemDescriptionInformation.language, "") = "" Then
                                .AddCell(TextCell(l.tradeItemDescriptionInformation.language.ToString(), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Else
                                .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                        End With
                        ' The description table follows the alternate identification table, if
                        ' that one was added.
                        t69.AddCell(t1135)
                    End If

                    ' invoicedQuantity is a single object, so its presence alone adds the table.
                    If Not l.invoicedQuantity Is Nothing Then
                        ' Two columns, 72 + 500 = 572. Here the unit of measure comes first, so
                        ' the narrow column is on the left.
                        t1138 = NewPdfTable(572, New Single() {72, 500}, 0, 0, False)
                        With t1138
                            .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "LÍNEA DE DETALLE - CANTIDAD FACTURADA", "LINE ITEM - INVOICED QUANTITY")), iTextSharp.text.Element.ALIGN_CENTER, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                            .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Unidad de medida", "Unit of Measure")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Valor", "Value")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' The unit of measure is printed as stored.
                            If Not Utilities.CStr2(l.invoicedQuantity.unitOfMeasure, "") = "" Then
                                .AddCell(TextCell(l.invoicedQuantity.unitOfMeasure, iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Else
                                ' This blank keeps the quantity in the wide right column.
                                .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                            If Not Utilities.CStr2(l.invoicedQuantity.Quantity, "") = "" Then
                                ' The quantity is printed as stored, without Dec2Str.
                                .AddCell(TextCell(l.invoicedQuantity.Quantity, iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Else
                                .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                        End With
                        t69.AddCell(t1138)
                    End If

                    ' The list is tested for Nothing and then for Count, so an empty list adds no
                    ' table for this item.
                    If Not l.aditionalQuantity Is Nothing Then
                        If l.aditionalQuantity.Count > 0 Then
                            ' Two columns, 100 + 472 = 572: quantity type and quantity, one row
                            ' per entry.
                            t1141 = NewPdfTable(572, New Single() {100, 472}, 0, 0, False)
                            With t1141
                                ' The title spans both columns.
                                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "LÍNEA DE DETALLE - CANTIDAD ADICIONAL", "LINE ITEM - ADITIONAL QUANTITY")), iTextSharp.text.Element.ALIGN_CENTER, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Tipo", "Quantity Type")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Cantidad Adicional", "Text")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                ' Each entry gives two cells, type then quantity.
                                For Each a As detallistaLineItemAditionalQuantity In l.aditionalQuantity
                                    If Not Utilities.CStr2(a.QuantityType, "") = "" Then
                                        ' QuantityType goes through ToString.
                                        .AddCell(TextCell(a.QuantityType.ToString(), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    Else
                                        .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    End If
                                    If Not Utilities.CStr2(a.Quantity, "") = "" Then
                                        ' The quantity is printed as stored, without number
                                        ' formatting.
                                        .AddCell(TextCell(a.Quantity, iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    Else
                                        .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    End If
                                Next
                            End With
                            ' The table is added inside the Count check.
                            t69.AddCell(t1141)

                        End If

                    End If

                    ' The table appears when at least one of the two prices exists, and the
                    ' missing side gets a blank. For example, a line with only netPrice shows a
                    ' blank under Gross Price and the net amount under Net Price.
                    If Not l.grossPrice Is Nothing OrElse Not l.netPrice Is Nothing Then
                        ' Two equal columns, 286 + 286 = 572, with gross price on the left and net
                        ' price on the right.
                        t1262 = NewPdfTable(572, New Single() {286, 286}, 0, 0, False)
                        With t1262
                            .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "LÍNEA DE DETALLE - PRECIO BRUTO / NETO", "LINE ITEM - GROSS/NET PRICE")), iTextSharp.text.Element.ALIGN_CENTER, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                            .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Precio Bruto", "Gross Price")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Precio Neto", "Net Price")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' The grossPrice object is tested before its Amount is read.
                            If Not l.grossPrice Is Nothing Then
                                ' Amount is tested through CStr2 before Dec2Str, so an amount with
                                ' no text never reaches the formatting.
                                If Not Utilities.CStr2(l.grossPrice.Amount, "") = "" Then
                                    ' Prices use DecimalDigits and CurrencySymbol, the same as the
                                    ' other money values.
                                    .AddCell(TextCell(Dec2Str(l.grossPrice.Amount, DecimalDigits, CurrencySymbol, False), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                Else
                                    .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                End If
                            Else
                                ' A missing grossPrice gives a blank in the left column, which
                                ' keeps the net price on the right.
                                .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                            If Not l.netPrice Is Nothing Then
                                If Not Utilities.CStr2(l.netPrice.Amount, "") = "" Then
                                    .AddCell(TextCell(Dec2Str(l.netPrice.Amount, DecimalDigits, CurrencySymbol, False), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                Else
                                    .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                End If
                            Else
                                ' A missing netPrice gives a blank in the right column, which
                                ' completes the two-cell row.
                                .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                        End With
                        ' The price table is added when either price object exists.
                        t69.AddCell(t1262)
                    End If

                    If Not l.AdditionalInformation Is Nothing Then
                        ' At line level, AdditionalInformation is a single object with one
                        ' referenceIdentification, unlike the header list in group 5. It yields at
                        ' most one value row.
                        t1272 = NewPdfTable(572, New Single() {100, 472}, 0, 0, False)
                        With t1272
                            .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "LÍNEA DE DETALLE - INFORMACIÓN ADICIONAL EN DETALLE DE PRODUCTOS", "LINE ITEM - ADDITIONAL INFORMATION")), iTextSharp.text.Element.ALIGN_CENTER, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                            .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Tipo", "Type")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Tipo de referencia", "Value")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' referenceIdentification is a single object. When it exists it gives
                            ' two cells, and when it is missing two blanks take their place.
                            If Not l.AdditionalInformation.referenceIdentification Is Nothing Then
                                If Not Utilities.CStr2(l.AdditionalInformation.referenceIdentification.type, "") = "" Then
                                    ' type goes through ToString.
                                    .AddCell(TextCell(l.AdditionalInformation.referenceIdentification.type.ToString(), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                Else
                                    ' This blank keeps the value in the wide right column.
                                    .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                End If
                                If Not Utilities.CStr2(l.AdditionalInformation.referenceIdentification.Value, "") = "" Then
                                    ' Value is printed as stored.
                                    .AddCell(TextCell(l.AdditionalInformation.referenceIdentification.Value, iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                Else
                                    .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                End If
                            Else
                                ' Two blanks fill the type and value columns when
                                ' referenceIdentification is missing.
                                .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                        End With
                        ' The table is added whenever AdditionalInformation exists. If its
                        ' referenceIdentification is missing, the table shows the title, the
                        ' labels and a blank row.
                        t69.AddCell(t1272)
                    End If

                    ' Nothing is tested first and Count second, so an empty customs list adds no
                    ' table for this item.
                    If Not l.Customs Is Nothing Then
                        If l.Customs.Count > 0 Then
                            ' Five columns, 114 + 50 + 164 + 80 + 164 = 572: GLN, type, value,
                            ' reference date, name. Each customs entry supplies five cells in that
                            ' order.
                            t1292 = NewPdfTable(572, New Single() {114, 50, 164, 80, 164}, 0, 0, False)
                            With t1292
                                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "LÍNEA DE DETALLE - ADUANAS DEL ARTÍCULO DE LÍNEA", "LINE ITEM - CUSTOMS")), iTextSharp.text.Element.ALIGN_CENTER, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "GLN", "GLN")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Tipo", "Type")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Identificación de pedimento", "Value")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Fecha del pedimento", "Reference Date")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Nombre", "Name")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                ' Each customs entry gives 1 + 2 + 1 + 1 = 5 cells: GLN, the two
                                ' alternate party cells, the reference date and the name.
                                For Each custA As detallistaLineItemCustoms In l.Customs
                                    If Not Utilities.CStr2(custA.gln, "") = "" Then
                                        ' The GLN is printed as stored.
                                        .AddCell(TextCell(custA.gln, iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    Else
                                        ' This blank keeps the type in the second column.
                                        .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    End If

                                    ' alternatePartyIdentification covers the second and third
                                    ' columns, so each path through it adds two cells.
                                    If Not custA.alternatePartyIdentification Is Nothing Then
                                        If Not Utilities.CStr2(custA.alternatePartyIdentification.type, "") = "" Then
                                            ' type goes through ToString.
                                            .AddCell(TextCell(custA.alternatePartyIdentification.type.ToString(), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                        Else
                                            .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                        End If
                                        If Not Utilities.CStr2(custA.alternatePartyIdentification.Value, "") = "" Then
                                            ' Value is printed as stored.
                                            .AddCell(TextCell(custA.alternatePartyIdentification.Value, iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                        Else
                                            .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                        End If
                                    Else
                                        ' With no alternatePartyIdentification, its two columns
                                        ' (type and value) each get a blank, so the reference date
                                        ' stays in the fourth column.
                                        .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                        .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    End If

                                    If Not Utilities.CStr2(custA.ReferenceDate, "") = "" Then
                                        ' The reference date is printed as stored, with no date
                                        ' formatting.
                                        .AddCell(TextCell(custA.ReferenceDate, iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    Else
                                        .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    End If

                                    ' Only name is read from nameAndAddress in this table, and it
                                    ' fills the fifth column.
                                    If Not custA.nameAndAddress Is Nothing Then
                                        If Not Utilities.CStr2(custA.nameAndAddress.name, "") = "" Then
                                            .AddCell(TextCell(custA.nameAndAddress.name, iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                        Else
                                            .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                        End If
                                    Else
                                        ' One blank replaces the name when nameAndAddress is
                                        ' missing, which completes the five cells for this customs
                                        ' entry.
                                        .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    End If
                                Next
                            End With
                            ' The customs table is added inside the Count check.
                            t69.AddCell(t1292)
                        End If
                    End If

                    ' LogisticUnits is a single object, so there is no Count test.
                    If Not l.LogisticUnits Is Nothing Then
                        ' Two equal columns for the container code's type and value.
                        t1341 = NewPdfTable(572, New Single() {286, 286}, 0, 0, False)
                        With t1341
                            .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "LÍNEA DE DETALLE - IDENTIFICACIÓN LOGÍSTICA", "LINE ITEM - LOGISTIC UNITS")), iTextSharp.text.Element.ALIGN_CENTER, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                            .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Código de número de identidad", "Type")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Rango de identificación", "Value")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' serialShippingContainerCode is tested before its fields are read.
                            If Not l.LogisticUnits.serialShippingContainerCode Is Nothing Then
                                If Not Utilities.CStr2(l.LogisticUnits.serialShippingContainerCode.type, "") = "" Then
                                    ' type goes through ToString.
                                    .AddCell(TextCell(l.LogisticUnits.serialShippingContainerCode.type.ToString(), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                Else
                                    ' This blank keeps the value in the right column.
                                    .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                End If
                                If Not Utilities.CStr2(l.LogisticUnits.serialShippingContainerCode.Value, "") = "" Then
                                    ' Value is printed as stored.
                                    .AddCell(TextCell(l.LogisticUnits.serialShippingContainerCode.Value, iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                Else
                                    .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                End If
                            Else
                                ' Both logistic-unit columns get a blank when
                                ' serialShippingContainerCode is missing, so the two-column row is
                                ' still complete.
                                .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                        End With
                        ' The table is added whenever LogisticUnits exists, with two blanks when
                        ' the container code is missing.
                        t69.AddCell(t1341)
                    End If

                    ' palletInformation is a single object. Its cells fill 1 + 2 + 1 = 4 columns:
                    ' quantity, the two description cells and the method of payment.
                    If Not l.palletInformation Is Nothing Then
                        ' Four columns, 123 + 123 + 203 + 123 = 572: pallet quantity, type,
                        ' description text, method of payment.
                        t1801 = NewPdfTable(572, New Single() {123, 123, 203, 123}, 0, 0, False)


                        With t1801
                            .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "LÍNEA DE DETALLE - INFORMACIÓN DE EMPAQUETADO", "LINE ITEM - PALLET INFORMATION")), iTextSharp.text.Element.ALIGN_CENTER, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                            .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "No. de paquetes", "Pallet Quantity")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Tipo empaquetado", "Type")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Descripción", "Text")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Método de pago", "Method of Payment")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                            ' palletQuantity sits on palletInformation itself, so it needs no
                            ' inner object test.
                            If Not Utilities.CStr2(l.palletInformation.palletQuantity, "") = "" Then
                                ' The pallet quantity is printed as stored.
                                .AddCell(TextCell(l.palletInformation.palletQuantity, iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Else
                                .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                            ' description covers the second and third columns.
                            If Not l.palletInformation.description Is Nothing Then
                                If Not Utilities.CStr2(l.palletInformation.description.type, "") = "" Then
                                    ' type goes through ToString.
                                    .AddCell(TextCell(l.palletInformation.description.type.ToString(), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                Else
                                    .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                End If
                                If Not Utilities.CStr2(l.palletInformation.description.Description, "") = "" Then
                                    ' The description text is printed as stored.
                                    .AddCell(TextCell(l.palletInformation.description.Description, iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                Else
                                    .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                End If
                            Else
                                ' A missing description object takes two blanks, one for its type
                                ' column and one for its text column. Method of payment then stays
                                ' in the last column.
                                .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                            ' transport covers only the last column, method of payment.
                            If Not l.palletInformation.transport Is Nothing Then
                                If Not Utilities.CStr2(l.palletInformation.transport.methodOfPayment, "") = "" Then
                                    ' methodOfPayment goes through ToString.
                                    .AddCell(TextCell(l.palletInformation.transport.methodOfPayment.ToString(), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                Else
                                    .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                End If
                            Else
                                ' A missing transport object gives one blank, which completes the
                                ' four pallet cells.
                                .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                        End With

                        ' The pallet table is added whenever palletInformation exists.
                        t69.AddCell(t1801)
                    End If

                    ' Nothing is tested first and Count second, so an empty extendedAttributes
                    ' list adds no table for this item.
                    If Not l.extendedAttributes Is Nothing Then
                        If l.extendedAttributes.Count > 0 Then
                            ' Two columns, 100 + 472 = 572: production date and lot value, one row
                            ' per entry.
                            t1802 = NewPdfTable(572, New Single() {100, 472}, 0, 0, False)
                            With t1802
                                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "LÍNEA DE DETALLE - ATRIBUTOS EXTENDIDOS", "LINE ITEM - EXTENDED ATTRIBUTES")), iTextSharp.text.Element.ALIGN_CENTER, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Fecha de Producción", "Production Date")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "No. de lote", "Value")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                ' Each entry gives two cells, production date then lot value.
                                For Each a As detallistaLineItemLotNumber In l.extendedAttributes
                                    If Not Utilities.CStr2(a.productionDate, "") = "" Then
                                        ' The production date is printed as stored, with no date
                                        ' formatting.
                                        .AddCell(TextCell(a.productionDate, iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    Else
                                        .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    End If
                                    If Not Utilities.CStr2(a.Value, "") = "" Then
                                        ' The lot value is printed as stored.
                                        .AddCell(TextCell(a.Value, iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    Else
                                        .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    End If
                                Next
                            End With
                            ' The table is added inside the Count check.
                            t69.AddCell(t1802)
                        End If
                    End If

                    ' The list is tested for Nothing and then for Count, so an empty list adds no
                    ' table for this item.
                    If Not l.allowanceCharge Is Nothing Then
                        If l.allowanceCharge.Count > 0 Then
                            ' t1272 is reused here for the line-item charges. The
                            ' additional-information table it held before was already added to
                            ' t69, so reassigning the variable leaves that table in place.
                            t1272 = NewPdfTable(572, New Single() {95, 95, 95, 95, 95, 97}, 0, 0, False)
                            With t1272
                                ' The title spans all six columns.
                                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "LÍNEA DE DETALLE - CARGO POR CONCESIÓN", "LINE ITEM - ALLOWANCE CHARGE")), iTextSharp.text.Element.ALIGN_CENTER, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                                ' The labels follow the order in which each charge's values are
                                ' written.
                                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Tipo descuento o cargo", "Special Services Type")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Porcentaje de cargo o descuento", "Percentage per Unit")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Importe monetario", "Amount per Unit")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Cargo o descuento", "Allowance Charge Type")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Imputación del cargo o descuento", "Settlement Type")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Secuencia de cálculo", "Sequence Number")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                ' Each charge contributes one cell per label, in label order, to
                                ' fill the six columns.
                                For Each ac As detallistaLineItemAllowanceCharge In l.allowanceCharge
                                    ' Each charge gives 1 + 2 + 1 + 1 + 1 = 6 cells: service type,
                                    ' percentage per unit, amount per unit, charge type,
                                    ' settlement type and sequence number.
                                    If Not Utilities.CStr2(ac.specialServicesType, "") = "" Then
                                        .AddCell(TextCell(ac.specialServicesType.ToString(), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    Else
                                        .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    End If
                                    ' monetaryAmountOrPercentage covers the second and third
                                    ' columns. The percentage per unit is read from it directly,
                                    ' and the amount per unit from its ratePerUnit.
                                    If Not ac.monetaryAmountOrPercentage Is Nothing Then
                                        If Not Utilities.CStr2(ac.monetaryAmountOrPercentage.percentagePerUnit, "") = "" Then
                                            ' The percentage per unit is printed as stored, not
                                            ' through Dec2Str, unlike the header-level percentage
                                            ' in group 14.
                                            .AddCell(TextCell(ac.monetaryAmountOrPercentage.percentagePerUnit, iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                        Else
                                            .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                        End If
                                        ' ratePerUnit is tested before amountPerUnit is read. When
                                        ' it is missing, the third column gets one blank.
                                        If Not ac.monetaryAmountOrPercentage.ratePerUnit Is Nothing Then
                                            If Not Utilities.CStr2(ac.monetaryAmountOrPercentage.ratePerUnit.amountPerUnit, "") = "" Then
                                                ' The amount per unit is printed as stored, without
                                                ' a currency symbol or rounding.
                                                .AddCell(TextCell(ac.monetaryAmountOrPercentage.ratePerUnit.amountPerUnit, iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                            Else
                                                .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                            End If
                                        Else
                                            ' This blank covers a missing ratePerUnit. The
                                            ' percentage cell above has already been written from
                                            ' monetaryAmountOrPercentage.
                                            .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                        End If
                                    Else
                                        ' Two blanks fill the percentage and amount columns when
                                        ' monetaryAmountOrPercentage is missing.
                                        .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                        .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    End If
                                    If Not Utilities.CStr2(ac.allowanceChargeType, "") = "" Then
                                        ' allowanceChargeType goes through ToString.
                                        .AddCell(TextCell(ac.allowanceChargeType.ToString(), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    Else
                                        .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    End If
                                    If Not Utilities.CStr2(ac.settlementType, "") = "" Then
                                        ' settlementType goes through ToString.
                                        .AddCell(TextCell(ac.settlementType.ToString(), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    Else
                                        .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    End If
                                    If Not Utilities.CStr2(ac.sequenceNumber, "") = "" Then
                                        ' The sequence number is printed as stored.
                                        .AddCell(TextCell(ac.sequenceNumber, iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    Else
                                        .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    End If
                                Next
                            End With
                            ' The charges table is added inside the Count check, after the
                            ' extended attributes table.
                            t69.AddCell(t1272)
                        End If
                    End If

                    ' Nothing is tested first and Count second, so an empty tax list adds no table
                    ' for this item.
                    If Not l.tradeItemTaxInformation Is Nothing Then
                        If l.tradeItemTaxInformation.Count > 0 Then
                            ' Five columns, 4 × 114 + 116 = 572: tax type description, reference
                            ' number, percentage, amount, category.
                            t1273 = NewPdfTable(572, New Single() {114, 114, 114, 114, 116}, 0, 0, False)
                            With t1273
                                ' The title spans all five columns.
                                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "LÍNEA DE DETALLE - INFORMACIÓN FISCAL DE ARTÍCULO COMERCIAL", "LINE ITEM - TRADE ITEM TAX INFORMATION")), iTextSharp.text.Element.ALIGN_CENTER, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Tipo arancel, impuesto o cuota", "Tax Type Description")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Identificación del impuesto", "Reference Number")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Porcentaje de Impuesto", "Tax Percentage")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Monto del impuesto", "Tax Amount")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Impuesto", "Tax Category")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))


                                ' Each tax entry gives 1 + 1 + 2 + 1 = 5 cells: description,
                                ' reference number, the two tax amount cells and the category.
                                For Each ti As detallistaLineItemTradeItemTaxInformation In l.tradeItemTaxInformation
                                    If Not Utilities.CStr2(ti.taxTypeDescription, "") = "" Then
                                        ' taxTypeDescription goes through ToString.
                                        .AddCell(TextCell(ti.taxTypeDescription.ToString(), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    Else
                                        .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    End If

                                    If Not Utilities.CStr2(ti.referenceNumber, "") = "" Then
                                        ' The reference number is printed as stored.
                                        .AddCell(TextCell(ti.referenceNumber, iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    Else
                                        .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    End If
                                    ' tradeItemTaxAmount covers the percentage and amount columns,
                                    ' so each path through it adds two cells.
                                    If Not ti.tradeItemTaxAmount Is Nothing Then
                                        If Not Utilities.CStr2(ti.tradeItemTaxAmount.taxPercentage, "") = "" Then
                                            ' The tax percentage is rounded to DecimalDigits and
                                            ' shows no currency sign.
                                            .AddCell(TextCell(Dec2Str(ti.tradeItemTaxAmount.taxPercentage, DecimalDigits, "", False), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                        Else
                                            .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                        End If
                                        If Not Utilities.CStr2(ti.tradeItemTaxAmount.taxAmount, "") = "" Then
                                            ' The tax amount goes through CStr only, so it prints
                                            ' without rounding or a currency symbol, unlike the
                                            ' total line amounts below.
                                            .AddCell(TextCell(CStr(ti.tradeItemTaxAmount.taxAmount), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                        Else
                                            .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                        End If
                                    Else
                                        ' Two blanks fill the percentage and amount columns when
                                        ' tradeItemTaxAmount is missing, which keeps the category
                                        ' in the last column.
                                        .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                        .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    End If
                                    If Not Utilities.CStr2(ti.taxCategory, "") = "" Then
                                        ' taxCategory goes through ToString.
                                        .AddCell(TextCell(ti.taxCategory.ToString(), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    Else
                                        .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    End If
                                Next
                            End With
                            ' The tax table is added inside the Count check.
                            t69.AddCell(t1273)
                        End If
                    End If

                    ' totalLineAmount is a single object, and it gives the last table of each line
                    ' item.
                    If Not l.totalLineAmount Is Nothing Then
                        ' Two equal columns, 286 + 286 = 572, for the gross and net totals of the
                        ' line.
                        t1274 = NewPdfTable(572, New Single() {286, 286}, 0, 0, False)
                        With t1274
                            ' The title spans both columns.
                            .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "LÍNEA DE DETALLE - IMPORTE MONETARIO POR LÍNEA DE ARTÍCULO", "LINE ITEM - TOTAL LINE AMOUNT")), iTextSharp.text.Element.ALIGN_CENTER, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                            ' The English labels read Gross Price and Net Price, but the values
                            ' below are the line's gross and net amounts.
                            .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Importe bruto", "Gross Price")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(CStr(IIf(Lang = PDF33.LangSel.SPA, "Importe neto", "Net Price")), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.BOLD, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' Two blanks fill the row when both amounts are missing. When only one
                            ' is missing, it gets a blank on its own side, so gross stays on the
                            ' left and net on the right.
                            If Not l.totalLineAmount.grossAmount Is Nothing OrElse Not l.totalLineAmount.netAmount Is Nothing Then
                                ' The grossAmount object is tested before its Amount is read.
                                If Not l.totalLineAmount.grossAmount Is Nothing Then
                                    ' Only an amount that CDec2 turns into -1 becomes a blank.
                                    ' Other values are formatted with DecimalDigits and
                                    ' CurrencySymbol, the same as the price table above.
                                    If Utilities.CDec2(l.totalLineAmount.grossAmount.Amount, 0) <> -1 Then
                                        .AddCell(TextCell(Dec2Str(l.totalLineAmount.grossAmount.Amount, DecimalDigits, CurrencySymbol, False), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    Else
                                        ' A gross amount that CDec2 turns into -1 gets this blank
                                        ' instead of a formatted value.
                                        .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    End If
                                Else
                                    ' A missing grossAmount gives a blank in the left column,
                                    ' which keeps the net amount on the right.
                                    .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                End If
                                If Not l.totalLineAmount.netAmount Is Nothing Then
                                    ' The net amount follows the same -1 rule as the gross amount.
                                    If Utilities.CDec2(l.totalLineAmount.netAmount.Amount, 0) <> -1 Then
                                        .AddCell(TextCell(Dec2Str(l.totalLineAmount.netAmount.Amount, DecimalDigits, CurrencySymbol, False), iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    Else
                                        .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    End If
                                Else
                                    ' A missing netAmount gives a blank in the right column, which
                                    ' completes the row.
                                    .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                End If
                            Else
                                .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(" ", iTextSharp.text.Element.ALIGN_LEFT, 7, iTextSharp.text.Font.NORMAL, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, brdr, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                        End With
                        ' The table is added whenever totalLineAmount exists, so it closes this
                        ' item's tables before the next item's base table starts.
                        t69.AddCell(t1274)
                    End If

                Next

                ' Added once, after every line item has been appended to t69.
                t.AddCell(t69)
            End If
        End If

        ' t is returned even when only the always-present groups have content. The caller gets a
        ' table in every case.
        Return t


    End Function

End Class
