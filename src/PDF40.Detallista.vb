' Renders the retailer (Detallista) complement of a CFDI 4.0 voucher as a stack of iTextSharp
' tables for the PDF40 output. GetPdfDetallista reads c.Complemento.Detallista and builds one
' 572-point-wide sub-table per section. It appends each finished sub-table to a single outer table
' in a fixed order and returns that table for the caller to place. Every cell comes from TextCell:
' section titles use the ComplementosEtiquetasTitulos colours, labels and values use
' ComplementosEtiquetas, and all cells share one border setting. The class-level Lang,
' DecimalDigits and CurrencySymbol choose the caption language and the money formatting. Optional
' sections are skipped when their node is Nothing or empty, and missing values inside a drawn
' section become single-space cells so every row keeps its column count.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Text
Imports Bytescout.BarCode

Partial Public Class PDF40

    ''' <summary>
    ''' Builds the whole complement block and returns it as one table whose cells are the section
    ''' tables. It needs c.Complemento.Detallista to be set, because that node and its
    ''' requestForPaymentIdentification are read with no Nothing test before any optional section is
    ''' reached. Sections whose node is Nothing are left out entirely. Sections that are present
    ''' always show every column, with blanks where a value is missing. The method only reads the
    ''' voucher and changes none of it.
    ''' </summary>
    Private Function GetPdfDetallista(ByVal c As CFDI4_0.Comprobante40) As PdfPTable
        ' The border value is computed once and passed to every TextCell call below, titles
        ' included. The single ComplementosEtiquetas.Bordes flag therefore turns the grid lines of
        ' all sections on or off together. Title cells still take their border colour from
        ' ComplementosEtiquetasTitulos, and label and value cells take it from
        ' ComplementosEtiquetas.
        Dim cellBorder As Integer = If(PDFLayout.ComplementosEtiquetas.Bordes, ALLBORDERS, NOBORDERS)
        ' This is the outer container. Each section below is built as its own PdfPTable and added
        ' here with AddCell, so the order of those AddCell calls is the top-to-bottom order of the
        ' sections in the PDF. Unlike most section tables, it is created without a width array.
        Dim principalTable As PdfPTable = NewPdfTable(572, Nothing, 0, 0, False)
        ' Five columns whose widths add up to the shared 572 total (4 × 118 + 100 = 572). The
        ' title spans all five columns, and exactly five labels and five values follow, so this
        ' section always renders as a title row, one label row and one data row.
        Dim detallistaTable As PdfPTable = NewPdfTable(572, New Single() {118, 118, 118, 118, 100}, 7, 0, False)

        ' The With block lets the title calls pass .NumberOfColumns as their last argument instead
        ' of a literal. If a width is added to or removed from the array above, the title span
        ' follows the new column count without further edits. The same pattern is repeated in
        ' every section below.
        With detallistaTable
            'RETAILER
            .AddCell(TextCell(If(Lang = LangSel.SPA, "DETALLISTA", "RETAILER"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
            'RETAILER DETAIL
            .AddCell(TextCell(If(Lang = LangSel.SPA, "Tipo", "Type"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            ' Label cells pass the ComplementosEtiquetas bold colour and 1 as the fourth argument,
            ' while the value cells further down pass ColorNormal and 0. Keeping that pairing is
            ' what distinguishes the caption row from the data row in every section of this
            ' method.
            .AddCell(TextCell(If(Lang = LangSel.SPA, "Versión del Contenido", "Content Version"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            .AddCell(TextCell(If(Lang = LangSel.SPA, "Versión de la Estructura del Documento", "Document Structure Version"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            .AddCell(TextCell(If(Lang = LangSel.SPA, "Estatus del Documento", "Document Status"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            .AddCell(TextCell(If(Lang = LangSel.SPA, "Monto Total", "Total Amount"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

            ' Each value line adds exactly one cell on both of its branches. iTextSharp fills a
            ' PdfPTable left to right and starts a new row only after every column has a cell, and
            ' it does not draw an unfinished final row unless that row is completed. If a branch
            ' added no cell, every later value would slide under the wrong label. The single space
            ' in the Else branch keeps the slot occupied. The CStr2 test with an empty default
            ' treats a Nothing value and a blank value alike.
            If CStr2(c.Complemento.Detallista.type, "") <> "" Then .AddCell(TextCell(c.Complemento.Detallista.type, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            If CStr2(c.Complemento.Detallista.contentVersion, "") <> "" Then .AddCell(TextCell(c.Complemento.Detallista.contentVersion, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            If CStr2(c.Complemento.Detallista.documentStructureVersion, "") <> "" Then .AddCell(TextCell(c.Complemento.Detallista.documentStructureVersion, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            ' documentStatus passes the same CStr2 presence test but is printed through ToString.
            ' The cell therefore shows whatever text ToString produces for that member's type, not
            ' a translated or formatted description.
            If CStr2(c.Complemento.Detallista.documentStatus, "") <> "" Then .AddCell(TextCell(c.Complemento.Detallista.documentStatus.ToString(), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

            ' totalAmount is an object whose Amount is read only after this Nothing test. A
            ' missing object and an empty Amount both end in the same blank cell, so the fifth
            ' column of the data row is filled in every case.
            If c.Complemento.Detallista.totalAmount IsNot Nothing Then
                ' Dec2Str formats the amount with the class-wide DecimalDigits and CurrencySymbol.
                ' Every money value in this method uses that same pair, so changing either one
                ' changes the total, the allowance totals and the line prices together.
                If CStr2(c.Complemento.Detallista.totalAmount.Amount, "") <> "" Then .AddCell(TextCell(Dec2Str(c.Complemento.Detallista.totalAmount.Amount, DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            Else
                ' This blank is the fifth cell of the data row when totalAmount is absent. Without
                ' it the row would hold four cells and stay unfinished.
                .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End If
        End With

        ' The first section is appended unconditionally. It is the only section besides the next
        ' two that has no surrounding presence check, so it appears on every PDF that reaches this
        ' method.
        principalTable.AddCell(detallistaTable)

        ' Two columns of 100 and 472 points (sum 572). Many later sections reuse this split, so
        ' their label columns line up vertically on the page.
        Dim requestForPaymentIdentificationTable As PdfPTable = NewPdfTable(572, New Single() {100, 472}, 7, 0, False)

        'TRANSACCIÓN A UTILIZAR
        With requestForPaymentIdentificationTable
            ' Every caption in this method is chosen by Lang. LangSel.SPA gives the Spanish text,
            ' and any other value gives the English text. No other language branch exists here.
            .AddCell(TextCell(If(Lang = LangSel.SPA, "TRANSACCIÓN A UTILIZAR", "REQUEST FOR PAYMENT IDENTIFICATION"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
            .AddCell(TextCell(If(Lang = LangSel.SPA, "Tipo de transacción", "Entity Type"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            ' entityType is passed straight to TextCell, without the CStr2 test and blank fallback
            ' used for most values. This cell is always added, so the section always ends with a
            ' complete two-cell row.
            .AddCell(TextCell(c.Complemento.Detallista.requestForPaymentIdentification.entityType, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
        End With

        ' Like the first section, this one is appended without a presence check. Its position in
        ' the outer table is fixed as the second block.
        principalTable.AddCell(requestForPaymentIdentificationTable)

        ' This table is created and appended even when specialInstruction is Nothing. In that case
        ' it holds no cells at all, because every AddCell call below sits inside the Nothing test.
        Dim specialInstructionTable As PdfPTable = NewPdfTable(572, New Single() {100, 472}, 7, 0, False)

        ' TIPO DE INSTRUCCIONES COMERCIALES
        With specialInstructionTable
            ' When instructions exist, the title and the two labels ("Code" and "Text") are
            ' written once, and the loop below adds the data rows under them.
            If c.Complemento.Detallista.specialInstruction IsNot Nothing Then
                .AddCell(TextCell(If(Lang = LangSel.SPA, "TIPO DE INSTRUCCIONES COMERCIALES", "SPECIAL INSTRUCTION"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                .AddCell(TextCell(If(Lang = LangSel.SPA, "Código", "Code"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(If(Lang = LangSel.SPA, "Información de instrucciones especiales", "Text"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                ' Each instruction contributes a code cell followed by a text cell. When both are
                ' added, they fill one row of the two-column table, so n instructions produce n
                ' data rows below the label row.
                For Each specialInstruction In c.Complemento.Detallista.specialInstruction
                    If CStr2(specialInstruction.code, "") <> "" Then .AddCell(TextCell(specialInstruction.code.ToString(), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                    ' Text is a collection of lines rather than a single string. A Nothing
                    ' collection and an empty collection both yield one blank cell, so the text
                    ' column is filled in either case.
                    If specialInstruction.Text IsNot Nothing Then
                        If specialInstruction.Text.Count > 0 Then
                            ' The lines are joined with AppendLine and the result is then trimmed.
                            ' For Text = {"A", "B"} the builder holds A, a newline, B and a
                            ' newline. Trim removes the final newline, along with any leading or
                            ' trailing white space, so the cell shows two lines with no empty line
                            ' after them.
                            Dim sBuilder As New StringBuilder
                            For Each t In specialInstruction.Text
                                sBuilder.Append(t).AppendLine()
                            Next
                            ' All lines of one instruction share a single cell, so a multi-line
                            ' text makes that row taller instead of adding rows. This keeps the
                            ' code and text columns paired.
                            .AddCell(TextCell(sBuilder.ToString.Trim, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                    Else
                        .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If
                Next
            End If
        End With

        principalTable.AddCell(specialInstructionTable)

        ' Order identification is optional. When the node is Nothing the whole section is omitted,
        ' title included, rather than drawn with blanks; every later optional section follows the
        ' same rule.
        If c.Complemento.Detallista.orderIdentification IsNot Nothing Then
            Dim orderIdentificationTable As PdfPTable = NewPdfTable(572, New Single() {100, 472}, 7, 0, False)
            'INFORMACIÓN SOBRE ORDEN DE COMPRA
            With orderIdentificationTable
                .AddCell(TextCell(If(Lang = LangSel.SPA, "INFORMACIÓN SOBRE ORDEN DE COMPRA", "ORDER IDENTIFICATION"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                .AddCell(TextCell(If(Lang = LangSel.SPA, "Fecha", "Date"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(If(Lang = LangSel.SPA, "Código", "Reference Identification"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                ' ReferenceDate is placed in the cell exactly as stored, with no date parsing or
                ' reformatting. Whatever text the voucher carries is what the PDF shows.
                If CStr2(c.Complemento.Detallista.orderIdentification.ReferenceDate, "") <> "" Then .AddCell(TextCell(c.Complemento.Detallista.orderIdentification.ReferenceDate, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                ' referenceIdentification is a list, but it fills a single cell. Each entry
                ' becomes one line of that cell. A Nothing list and an empty list both produce a
                ' blank cell, so the row keeps its two cells.
                If c.Complemento.Detallista.orderIdentification.referenceIdentification IsNot Nothing Then
                    If c.Complemento.Detallista.orderIdentification.referenceIdentification.Count > 0 Then
                        Dim itm = c.Complemento.Detallista.orderIdentification.referenceIdentification
                        Dim sBuilder As New StringBuilder
                        For Each ritm In itm
                            ' Each entry becomes one line built from a language-dependent prefix
                            ' and its Value and type. For an entry with Value 45 and type T, the
                            ' line reads "Valor = 45, Tipo = T" in Spanish and "Value = 45, Type =
                            ' T" in English. ToString is called on both members before CStr2 sees
                            ' them, so the CStr2 default does not cover a member that is Nothing.
                            sBuilder.Append(If(Lang = LangSel.SPA, "Valor = ", "Value = ")).Append(CStr2(ritm.Value.ToString, "")).Append(If(Lang = LangSel.SPA, ", Tipo = ", ", Type = ")).Append(CStr2(ritm.type.ToString, "")).AppendLine()
                        Next
                        ' Trim removes the newline that AppendLine leaves after the last entry.
                        ' The cell therefore ends with the last entry's line rather than an empty
                        ' line.
                        .AddCell(TextCell(sBuilder.ToString.Trim, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    Else
                        .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If
                Else
                    .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
            End With

            principalTable.AddCell(orderIdentificationTable)
        End If

        ' The section is drawn only when the list exists and has entries. An empty list is treated
        ' like Nothing, so no title appears with no rows under it.
        If c.Complemento.Detallista.AdditionalInformation IsNot Nothing Then
            If c.Complemento.Detallista.AdditionalInformation.Count > 0 Then
                Dim ordernumberTable As PdfPTable = NewPdfTable(572, New Single() {100, 472}, 7, 0, False)
                'INFORMACIÓN 
                With ordernumberTable
                    .AddCell(TextCell(If(Lang = LangSel.SPA, "REFERENCIAS ADICIONALES", "ADDITIONAL INFORMATION"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                    .AddCell(TextCell(If(Lang = LangSel.SPA, "Tipo", "Type"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(If(Lang = LangSel.SPA, "Código de referencia", "Value"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                    ' Each entry adds a type cell and a value cell, which is one complete
                    ' two-column row. For example, three entries give the title row, the label row
                    ' and three data rows.
                    For Each rn In c.Complemento.Detallista.AdditionalInformation
                        ' type is tested through CStr2 but written with ToString. The cell shows
                        ' the text ToString gives for that member, and an empty result falls back
                        ' to the blank cell.
                        If CStr2(rn.type, "") <> "" Then .AddCell(TextCell(rn.type.ToString, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        If CStr2(rn.Value, "") <> "" Then .AddCell(TextCell(rn.Value, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    Next
                End With

                principalTable.AddCell(ordernumberTable)
            End If
        End If

        ' This section mirrors order identification: a date cell beside one cell that lists the
        ' reference identifications. The difference is in how each list entry is turned into text
        ' (see below).
        If c.Complemento.Detallista.DeliveryNote IsNot Nothing Then
            Dim deliveryNoteTable As PdfPTable = NewPdfTable(572, New Single() {100, 472}, 7, 0, False)
            'INFORMACIÓN DE RECEPCIÓN DE MERCANCIÍA
            With deliveryNoteTable
                .AddCell(TextCell(If(Lang = LangSel.SPA, "INFORMACIÓN DE RECEPCIÓN DE MERCANCIÍA", "DELIVERY NOTE"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                .AddCell(TextCell(If(Lang = LangSel.SPA, "Fecha", "Date"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(If(Lang = LangSel.SPA, "Folio", "Reference Identification"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                ' As with the order date, ReferenceDate is copied as stored. An empty or missing
                ' date becomes the single-space cell, so the date column is never skipped.
                If CStr2(c.Complemento.Detallista.DeliveryNote.ReferenceDate, "") <> "" Then .AddCell(TextCell(c.Complemento.Detallista.DeliveryNote.ReferenceDate, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                ' A Nothing list and an empty list both lead to a blank second cell. Every path
                ' therefore completes the two-cell data row.
                If c.Complemento.Detallista.DeliveryNote.referenceIdentification IsNot Nothing Then
                    If c.Complemento.Detallista.DeliveryNote.referenceIdentification.Count > 0 Then
                        Dim itm = c.Complemento.Detallista.DeliveryNote.referenceIdentification
                        Dim sBuilder As New StringBuilder
                        For Each ritm In itm
                            ' Unlike the order identification list, each entry here is written
                            ' with its own ToString rather than as a Value/Type pair. The lines
                            ' show exactly what that type's ToString returns, one entry per line,
                            ' and the final newline is trimmed before the cell is made.
                            sBuilder.Append(ritm.ToString).AppendLine()
                        Next
                        .AddCell(TextCell(sBuilder.ToString.Trim, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    Else
                        .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If
                Else
                    .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
            End With

            principalTable.AddCell(deliveryNoteTable)
        End If

        ' The buyer section is two columns wide: the GLN and the contact person or department
        ' name. Both cells always appear once the buyer node exists.
        If c.Complemento.Detallista.buyer IsNot Nothing Then
            Dim buyerTable As PdfPTable = NewPdfTable(572, New Single() {100, 472}, 7, 0, False)
            'COMPRADOR
            With buyerTable
                .AddCell(TextCell(If(Lang = LangSel.SPA, "COMPRADOR", "BUYER"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                ' The caption reads "GLN" in both languages. The If(Lang ...) form is kept so that
                ' every caption in the method goes through the same language switch.
                .AddCell(TextCell(If(Lang = LangSel.SPA, "GLN", "GLN"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(If(Lang = LangSel.SPA, "Información del contacto", "Person or Department Name"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                If CStr2(c.Complemento.Detallista.buyer.gln, "") <> "" Then .AddCell(TextCell(c.Complemento.Detallista.buyer.gln, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                ' The contact name is three levels below buyer. AndAlso stops at the first missing
                ' level, so contactInformation and personOrDepartmentName are each checked for
                ' Nothing before .text is read. Any missing level, or an empty name, falls through
                ' to the blank cell.
                If c.Complemento.Detallista.buyer.contactInformation IsNot Nothing AndAlso c.Complemento.Detallista.buyer.contactInformation.personOrDepartmentName IsNot Nothing AndAlso CStr2(c.Complemento.Detallista.buyer.contactInformation.personOrDepartmentName.text, "") <> "" Then .AddCell(TextCell(c.Complemento.Detallista.buyer.contactInformation.personOrDepartmentName.text, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End With

            principalTable.AddCell(buyerTable)
        End If

        ' Seller data is independent of the buyer section. It is drawn whenever the seller node
        ' exists, even if the buyer section was skipped.
        If c.Complemento.Detallista.seller IsNot Nothing Then
            ' Three columns of 100, 236 and 236 points (sum 572): the GLN, then the alternate
            ' identification's type and its value.
            Dim sellerTable As PdfPTable = NewPdfTable(572, New Single() {100, 236, 236}, 7, 0, False)
            With sellerTable
                .AddCell(TextCell(If(Lang = LangSel.SPA, "VENDEDOR", "SELLER"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                .AddCell(TextCell(If(Lang = LangSel.SPA, "GLN", "GLN"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(If(Lang = LangSel.SPA, "Tipo de Identificación de Partido Alternativo", "Alternate Party Identification Type"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(If(Lang = LangSel.SPA, "Identificación secundaria", "Value"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                If CStr2(c.Complemento.Detallista.seller.gln, "") <> "" Then .AddCell(TextCell(c.Complemento.Detallista.seller.gln, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                ' Each of the two alternate-identification cells repeats the Nothing test on
                ' alternatePartyIdentification. When that node is missing, both cells become
                ' blanks and the row still holds three cells.
                If c.Complemento.Detallista.seller.alternatePartyIdentification IsNot Nothing AndAlso CStr2(c.Complemento.Detallista.seller.alternatePartyIdentification.type, "") <> "" Then .AddCell(TextCell(c.Complemento.Detallista.seller.alternatePartyIdentification.type.ToString(), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                If c.Complemento.Detallista.seller.alternatePartyIdentification IsNot Nothing AndAlso CStr2(c.Complemento.Detallista.seller.alternatePartyIdentification.Value, "") <> "" Then .AddCell(TextCell(c.Complemento.Detallista.seller.alternatePartyIdentification.Value.ToString(), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End With

            principalTable.AddCell(sellerTable)
        End If

        ' ENTREGA DE MERCANCÍA
        If c.Complemento.Detallista.shipTo IsNot Nothing Then
            ' Five columns of 100, 100, 200, 120 and 52 points (sum 572): GLN, name, street, city
            ' and postal code.
            Dim shipToTable As PdfPTable = NewPdfTable(572, New Single() {100, 100, 200, 120, 52}, 7, 0, False)

            With shipToTable
                If c.Complemento.Detallista.shipTo IsNot Nothing Then
                    ' rowNum counts how many of the five ship-to fields have text, and it is used
                    ' only to choose the first row. If only city is set, rowNum is 1 and the title
                    ' is drawn. If all five are empty, rowNum is 0 and a blank full-width row
                    ' takes the title's place.
                    Dim rowNum As Integer = 0
                    If CStr2(c.Complemento.Detallista.shipTo.gln, "") <> "" Then rowNum += 1
                    ' The four address fields live under nameAndAddress. They are counted only
                    ' after that node is confirmed, and the GLN, which sits directly on shipTo, is
                    ' counted before it.
                    If c.Complemento.Detallista.shipTo.nameAndAddress IsNot Nothing Then
                        If CStr2(c.Complemento.Detallista.shipTo.nameAndAddress.name, "") <> "" Then rowNum += 1
                        If CStr2(c.Complemento.Detallista.shipTo.nameAndAddress.streetAddressOne, "") <> "" Then rowNum += 1
                        If CStr2(c.Complemento.Detallista.shipTo.nameAndAddress.city, "") <> "" Then rowNum += 1
                        If CStr2(c.Complemento.Detallista.shipTo.nameAndAddress.postalCode, "") <> "" Then rowNum += 1
                    End If

                    ' Both branches add one cell that spans all five columns. The labels that
                    ' follow therefore start a fresh row whichever branch runs.
                    If rowNum > 0 Then
                        .AddCell(TextCell(If(Lang = LangSel.SPA, "ENTREGA DE MERCANCÍA", "SHIP TO"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                    Else
                        .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                    End If

                    ' Labels and values appear only when nameAndAddress exists. With a GLN but no
                    ' nameAndAddress, rowNum is 1 and the title is drawn, but the table ends there
                    ' and the GLN itself is not shown.
                    If c.Complemento.Detallista.shipTo.nameAndAddress IsNot Nothing Then
                        .AddCell(TextCell(If(Lang = LangSel.SPA, "GLN", "GLN"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(If(Lang = LangSel.SPA, "Nombre", "Name"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(If(Lang = LangSel.SPA, "Domicilio", "Street Address"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(If(Lang = LangSel.SPA, "Ciudad", "City"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(If(Lang = LangSel.SPA, "Código postal", "ZIP Code"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                        ' The five values match the five labels one to one. Each value falls back
                        ' to a blank, so the data row always holds exactly five cells.
                        If CStr2(c.Complemento.Detallista.shipTo.gln, "") <> "" Then .AddCell(TextCell(c.Complemento.Detallista.shipTo.gln, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        If CStr2(c.Complemento.Detallista.shipTo.nameAndAddress.name, "") <> "" Then .AddCell(TextCell(c.Complemento.Detallista.shipTo.nameAndAddress.name, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        If CStr2(c.Complemento.Detallista.shipTo.nameAndAddress.streetAddressOne, "") <> "" Then .AddCell(TextCell(c.Complemento.Detallista.shipTo.nameAndAddress.streetAddressOne, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        If CStr2(c.Complemento.Detallista.shipTo.nameAndAddress.city, "") <> "" Then .AddCell(TextCell(c.Complemento.Detallista.shipTo.nameAndAddress.city, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        If CStr2(c.Complemento.Detallista.shipTo.nameAndAddress.postalCode, "") <> "" Then .AddCell(TextCell(c.Complemento.Detallista.shipTo.nameAndAddress.postalCode, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If
                End If
            End With

            principalTable.AddCell(shipToTable)
        End If

        ' Customs is shown only for a non-empty list. An empty list is handled like Nothing, so no
        ' bare title is drawn.
        If c.Complemento.Detallista.Customs IsNot Nothing Then
            If c.Complemento.Detallista.Customs.Count > 0 Then
                ' This table is created without a width array, unlike the other fixed-width
                ' sections, so its column count comes from NewPdfTable alone.
                Dim customstable As PdfPTable = NewPdfTable(572, Nothing, 7, 0, False)
                'ADUANAS - GLN
                With customstable
                    .AddCell(TextCell(If(Lang = LangSel.SPA, "ADUANAS - GLN", "CUSTOMS - GLN"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                    ' Each customs entry contributes exactly one cell holding its GLN. The entries
                    ' follow the title in list order.
                    For Each custom In c.Complemento.Detallista.Customs
                        ' gln is passed straight to TextCell, with no CStr2 test or blank
                        ' fallback. One cell is added per entry whatever the GLN holds.
                        .AddCell(TextCell(custom.gln, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    Next
                End With

                principalTable.AddCell(customstable)
            End If
        End If

        ' The invoice creator section is drawn whenever the node exists. Its single data row is
        ' assembled from three sub-objects, each of which may be missing.
        If c.Complemento.Detallista.InvoiceCreator IsNot Nothing Then
            ' Seven columns of 85, 81, 81, 96, 98, 81 and 50 points (sum 572), matching the seven
            ' labels below: GLN, type, value, name, street, city and ZIP code.
            Dim invoiceCreatorTable As PdfPTable = NewPdfTable(572, New Single() {85, 81, 81, 96, 98, 81, 50}, 7, 0, False)
            With invoiceCreatorTable
                'EMISOR
                .AddCell(TextCell(If(Lang = LangSel.SPA, "EMISOR", "INVOICE CREATOR"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                'GLN
                .AddCell(TextCell(If(Lang = LangSel.SPA, "GLN", "GLN"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                'GLN Type
                .AddCell(TextCell(If(Lang = LangSel.SPA, "Tipo", "Type"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(If(Lang = LangSel.SPA, "Identificación secundaria", "Value"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(If(Lang = LangSel.SPA, "Nombre", "Name"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(If(Lang = LangSel.SPA, "Domicilio", "Street Address"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(If(Lang = LangSel.SPA, "Ciudad", "City"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(If(Lang = LangSel.SPA, "Código Postal", "ZIP Code"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                ' Nm1 is a short alias for the invoice creator node and is used for the GLN and
                ' the alternate identification. The address lines below read the same object
                ' through the full path.
                Dim Nm1 = c.Complemento.Detallista.InvoiceCreator
                If CStr2(Nm1.gln, "") <> "" Then .AddCell(TextCell(Nm1.gln, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                ' alternatePartyIdentification supplies two cells, its type and its value. When it
                ' is Nothing, two blanks stand in, so the data row still adds up to 1 + 2 + 4 = 7
                ' cells.
                If Nm1.alternatePartyIdentification IsNot Nothing Then
                    If CStr2(Nm1.alternatePartyIdentification.type, "") <> "" Then .AddCell(TextCell(Nm1.alternatePartyIdentification.type.ToString(), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    If CStr2(Nm1.alternatePartyIdentification.Value, "") <> "" Then .AddCell(TextCell(Nm1.alternatePartyIdentification.Value, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                Else
                    .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
                ' nameAndAddress supplies the last four cells: name, street, city and postal code.
                ' Four blanks replace them when it is Nothing, which keeps the seven-column count.
                If Nm1.nameAndAddress IsNot Nothing Then
                    ' c.Complemento.Detallista.InvoiceCreator is the same object as Nm1, so these
                    ' four lines read the node already checked on the line above.
                    If CStr2(c.Complemento.Detallista.InvoiceCreator.nameAndAddress.name, "") <> "" Then .AddCell(TextCell(c.Complemento.Detallista.InvoiceCreator.nameAndAddress.name, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    If CStr2(c.Complemento.Detallista.InvoiceCreator.nameAndAddress.streetAddressOne, "") <> "" Then .AddCell(TextCell(c.Complemento.Detallista.InvoiceCreator.nameAndAddress.streetAddressOne, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    If CStr2(c.Complemento.Detallista.InvoiceCreator.nameAndAddress.city, "") <> "" Then .AddCell(TextCell(c.Complemento.Detallista.InvoiceCreator.nameAndAddress.city, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    If CStr2(c.Complemento.Detallista.InvoiceCreator.nameAndAddress.postalCode, "") <> "" Then .AddCell(TextCell(c.Complemento.Detallista.InvoiceCreator.nameAndAddress.postalCode, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                Else
                    .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If
            End With

            principalTable.AddCell(invoiceCreatorTable)
        End If


        ' Currency is drawn only for a non-empty list. Each entry then adds one full row under a
        ' shared title and label row.
        If c.Complemento.Detallista.currency IsNot Nothing Then
            If c.Complemento.Detallista.currency.Count > 0 Then
                ' Three columns of 236, 236 and 100 points (sum 572): the currency function, the
                ' ISO code and the exchange rate.
                Dim currencyHeaderTable As PdfPTable = NewPdfTable(572, New Single() {236, 236, 100}, 0, 0, False)
                'DIVISA
                With currencyHeaderTable
                    'DIVISA
                    .AddCell(TextCell(If(Lang = LangSel.SPA, "DIVISA", "CURRENCY"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                    .AddCell(TextCell(If(Lang = LangSel.SPA, "Función de Moneda", "Currency Function"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(If(Lang = LangSel.SPA, "Código de Moneda ISO", "Currency ISO Code"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(If(Lang = LangSel.SPA, "Tasa de Cambio", "Rate Of Change"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                    ' Every pass of this loop adds exactly three cells, one for the function, one
                    ' for the ISO code and one for the rate. Each currency therefore occupies its
                    ' own row.
                    For Each currency In c.Complemento.Detallista.currency
                        Dim market As PdfPTable
                        market = NewPdfTable(236, Nothing, 0, 0, False)

                        ' currencyFunction is a list. A Nothing list and an empty list both give a
                        ' blank first cell, so the row never loses its first column.
                        If currency.currencyFunction IsNot Nothing Then
                            If currency.currencyFunction.Count > 0 Then
                                Dim sBuilder As New StringBuilder

                                ' Each function becomes one line through ToString and AppendLine.
                                ' For two functions F1 and F2, the text is F1, a newline, F2 and a
                                ' newline. The string is passed on as built, without the Trim
                                ' applied to the other joined lists, so it keeps its final
                                ' newline.
                                For Each rn In currency.currencyFunction
                                    sBuilder.Append(rn.ToString).AppendLine()
                                Next
                                Dim celMarket = New PdfPCell(market)
                                ' All functions of one currency share this single cell. Only one
                                ' cell is added here no matter how many functions the list holds.
                                .AddCell(TextCell(sBuilder.ToString, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Else
                                .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                        Else
                            .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If

                        ' The ISO code passes the CStr2 presence test and is printed through
                        ' ToString. A missing or empty code gives the blank second cell.
                        If CStr2(currency.currencyISOCode, "") <> "" Then .AddCell(TextCell(currency.currencyISOCode.ToString(), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        ' The rate is shown unless CDec2 with a default of 0 returns -1. It is
                        ' formatted by Dec2Str with a fixed 6 digits instead of DecimalDigits, and
                        ' with an empty symbol instead of CurrencySymbol, so rates and amounts use
                        ' different formats.
                        If CDec2(currency.rateOfChange, 0) <> -1 Then .AddCell(TextCell(Dec2Str(currency.rateOfChange, 6, "", False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    Next
                End With

                principalTable.AddCell(currencyHeaderTable)
            End If
        End If


        ' Payment terms form a single data row under seven labels. The row is assembled from the
        ' net payment, the discount payment and two plain fields.
        If c.Complemento.Detallista.paymentTerms IsNot Nothing Then
            ' Seven columns of 50, 50, 82, 50, 140, 100 and 100 points (sum 572).
            Dim paymentTermsTable As PdfPTable = NewPdfTable(572, New Single() {50, 50, 82, 50, 140, 100, 100}, 0, 0, False)
            'TÉRMINOS DE PAGO
            With paymentTermsTable
                .AddCell(TextCell(If(Lang = LangSel.SPA, "TÉRMINOS DE PAGO", "PAYMENT TERMS"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                .AddCell(TextCell(If(Lang = LangSel.SPA, "Numero de periodos", "Value"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(If(Lang = LangSel.SPA, "Periodo de tiempo", "Time Period"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(If(Lang = LangSel.SPA, "Condiciones de pago", "Payment Terms Type"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(If(Lang = LangSel.SPA, "Porcentaje", "Percentage"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(If(Lang = LangSel.SPA, "Calificador porcentaje", "Discount Type"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(If(Lang = LangSel.SPA, "Referencia del tiempo de pago", "Payment Terms Event"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                .AddCell(TextCell(If(Lang = LangSel.SPA, "Relación del tiempo de pago", "Payment Terms Relation Time"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                ' The net payment supplies the first three cells: the period count, the period
                ' unit and the terms type. The Else branch adds three blanks so the later cells
                ' stay under their labels.
                If c.Complemento.Detallista.paymentTerms.netPayment IsNot Nothing Then
                    ' The two period cells need both paymentTimePeriod and timePeriodDue. AndAlso
                    ' checks them in order, and if either is missing, two blanks take their place.
                    If c.Complemento.Detallista.paymentTerms.netPayment.paymentTimePeriod IsNot Nothing AndAlso c.Complemento.Detallista.paymentTerms.netPayment.paymentTimePeriod.timePeriodDue IsNot Nothing Then
                        If CStr2(c.Complemento.Detallista.paymentTerms.netPayment.paymentTimePeriod.timePeriodDue.value, "") <> "" Then .AddCell(TextCell(c.Complemento.Detallista.paymentTerms.netPayment.paymentTimePeriod.timePeriodDue.value, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        If CStr2(c.Complemento.Detallista.paymentTerms.netPayment.paymentTimePeriod.timePeriodDue.timePeriod, "") <> "" Then .AddCell(TextCell(c.Complemento.Detallista.paymentTerms.netPayment.paymentTimePeriod.timePeriodDue.timePeriod.ToString(), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    Else
                        .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End If
                    ' netPaymentTermsType is read only inside the netPayment branch. It is the
                    ' third cell whether or not the time period was found.
                    If CStr2(c.Complemento.Detallista.paymentTerms.netPayment.netPaymentTermsType, "") <> "" Then .AddCell(TextCell(c.Complemento.Detallista.paymentTerms.netPayment.netPaymentTermsType, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                Else
                    ' These three blanks correspond to the two period cells and the terms-type
                    ' cell that a present netPayment would have supplied.
                    .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If

                ' The discount payment fills columns four and five, the percentage and the
                ' discount type. Two blanks replace them when the node is Nothing.
                If c.Complemento.Detallista.paymentTerms.discountPayment IsNot Nothing Then
                    If CStr2(c.Complemento.Detallista.paymentTerms.discountPayment.percentage, "") <> "" Then .AddCell(TextCell(c.Complemento.Detallista.paymentTerms.discountPayment.percentage, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    If CStr2(c.Complemento.Detallista.paymentTerms.discountPayment.discountType, "") <> "" Then .AddCell(TextCell(c.Complemento.Detallista.paymentTerms.discountPayment.discountType.ToString(), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                Else
                    .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                End If

                ' The payment event and the relation time are read directly from paymentTerms and
                ' always add two cells. That completes the row: 3 + 2 + 2 = 7.
                If CStr2(c.Complemento.Detallista.paymentTerms.paymentTermsEvent, "") <> "" Then .AddCell(TextCell(c.Complemento.Detallista.paymentTerms.paymentTermsEvent.ToString(), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                If CStr2(c.Complemento.Detallista.paymentTerms.PaymentTermsRelationTime, "") <> "" Then .AddCell(TextCell(c.Complemento.Detallista.paymentTerms.PaymentTermsRelationTime, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
            End With

            principalTable.AddCell(paymentTermsTable)
        End If

        ' Document-level allowances and charges are drawn only for a non-empty list, with one row
        ' per entry.
        If c.Complemento.Detallista.allowanceCharge IsNot Nothing Then
            If c.Complemento.Detallista.allowanceCharge.Count > 0 Then
                ' Six columns, five of 95 points and one of 97 (5 × 95 + 97 = 572).
                Dim allowanceChargeTable As PdfPTable = NewPdfTable(572, New Single() {95, 95, 95, 95, 95, 97}, 0, 0, False)
                'ALLOWANCE CHARGE
                With allowanceChargeTable
                    .AddCell(TextCell(If(Lang = LangSel.SPA, "INFORMACIÓN DE CARGOS O DESCUENTOS", "ALLOWANCE CHARGE"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                    .AddCell(TextCell(If(Lang = LangSel.SPA, "Tipo de descuento o cargo", "Special Services Type"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(If(Lang = LangSel.SPA, "Porcentaje", "Percentage"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(If(Lang = LangSel.SPA, "Base del porcentaje", "Base"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(If(Lang = LangSel.SPA, "Cargo o descuento", "Allowance Charge Type"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(If(Lang = LangSel.SPA, "Imputación de descuento o cargo", "Settlement Type"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(If(Lang = LangSel.SPA, "Secuencia de cálculo", "Sequence Number"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                    ' Each entry adds six cells: the service type, the two rate cells, the
                    ' allowance/charge type, the settlement type and the sequence number (1 + 2 +
                    ' 1 + 1 + 1 = 6).
                    For Each ac In c.Complemento.Detallista.allowanceCharge
                        If CStr2(ac.specialServicesType, "") <> "" Then .AddCell(TextCell(ac.specialServicesType.ToString(), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        ' The percentage and base live under monetaryAmountOrPercentage.rate. Both
                        ' levels are checked with AndAlso, and if either is missing, two blanks
                        ' fill those two columns.
                        If ac.monetaryAmountOrPercentage IsNot Nothing AndAlso ac.monetaryAmountOrPercentage.rate IsNot Nothing Then
                            ' The percentage is formatted by Dec2Str with DecimalDigits and an
                            ' empty symbol, so it prints as a plain number without the currency
                            ' sign used for amounts.
                            If CStr2(ac.monetaryAmountOrPercentage.rate.percentage, "") <> "" Then .AddCell(TextCell(Dec2Str(ac.monetaryAmountOrPercentage.rate.percentage, DecimalDigits, "", False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            If CStr2(ac.monetaryAmountOrPercentage.rate.base, "") <> "" Then .AddCell(TextCell(ac.monetaryAmountOrPercentage.rate.base.ToString(), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        Else
                            .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End If
                        If CStr2(ac.allowanceChargeType, "") <> "" Then .AddCell(TextCell(ac.allowanceChargeType.ToString(), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        If CStr2(ac.settlementType, "") <> "" Then .AddCell(TextCell(ac.settlementType.ToString(), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        If CStr2(ac.sequenceNumber, "") <> "" Then .AddCell(TextCell(ac.sequenceNumber, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    Next
                End With

                principalTable.AddCell(allowanceChargeTable)
            End If
        End If

        ' Total allowance and charge amounts are drawn only for a non-empty list, one row of three
        ' cells per entry.
        If c.Complemento.Detallista.TotalAllowanceCharge IsNot Nothing Then
            If c.Complemento.Detallista.TotalAllowanceCharge.Count > 0 Then
                ' Three columns of 236, 236 and 100 points (sum 572). The amount goes in the
                ' narrow third column.
                Dim totalAllowanceChargeTable As PdfPTable = NewPdfTable(572, New Single() {236, 236, 100}, 7, 0, False)
                'MONTO TOTAL DE CARGOS O DESCUENTOS
                With totalAllowanceChargeTable
                    .AddCell(TextCell(If(Lang = LangSel.SPA, "MONTO TOTAL DE CARGOS O DESCUENTOS", "TOTAL ALLOWANCE CHARGE"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                    .AddCell(TextCell(If(Lang = LangSel.SPA, "Tipo descuento o cargo", "Special Services Type"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    .AddCell(TextCell(If(Lang = LangSel.SPA, "Cargo o descuento consolidado", "Allowance or Charge Type"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    ' This label passes 2 as TextCell's second argument where the other labels
                    ' pass 0. The amount values at the end of each row pass the same 2, so the
                    ' label and its values share that setting.
                    .AddCell(TextCell(If(Lang = LangSel.SPA, "Monto Total", "Amount"), 2, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    ' Each entry writes the service type, the allowance-or-charge type and the
                    ' amount, which fills one three-column row.
                    For Each tal In c.Complemento.Detallista.TotalAllowanceCharge
                        If CStr2(tal.specialServicesType, "") <> "" Then .AddCell(TextCell(tal.specialServicesType.ToString(), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        If CStr2(tal.allowanceOrChargeType, "") <> "" Then .AddCell(TextCell(tal.allowanceOrChargeType.ToString(), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        ' The amount is shown unless CDec2 with a default of 0 returns -1, and it
                        ' is formatted with DecimalDigits and CurrencySymbol. Its blank fallback
                        ' passes 0 as the second argument, unlike the value cell, which passes 2.
                        If CDec2(tal.Amount, 0) <> -1 Then .AddCell(TextCell(Dec2Str(tal.Amount, DecimalDigits, CurrencySymbol, False), 2, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    Next
                End With

                principalTable.AddCell(totalAllowanceChargeTable)
            End If
        End If

        ' Line items are drawn only for a non-empty list. All their sub-tables are gathered in one
        ' container before being added to the outer table.
        If c.Complemento.Detallista.lineItem IsNot Nothing Then
            If c.Complemento.Detallista.lineItem.Count > 0 Then
                ' This container receives every sub-table of every line in order, each through
                ' AddCell. The lines therefore appear one after another, each beginning with its
                ' identification table.
                Dim lineItemTable As PdfPTable = NewPdfTable(572, Nothing, 0, 0, False)

                ' Every line always adds its identification table. The other sub-tables are added
                ' only when their data exist, so a line with only invoicedQuantity and
                ' totalLineAmount contributes three sub-tables.
                For Each line In c.Complemento.Detallista.lineItem
                    ' Three columns of 192, 190 and 190 points (sum 572): the GTIN, the line type
                    ' and the sequence number.
                    Dim tradeItemIdentificationTable As PdfPTable = NewPdfTable(572, New Single() {192, 190, 190}, 0, 0, False)
                    'LÍNEA DE DETALLE
                    With tradeItemIdentificationTable
                        .AddCell(TextCell(If(Lang = LangSel.SPA, "LÍNEA DE DETALLE", "LINE ITEM"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                        .AddCell(TextCell(If(Lang = LangSel.SPA, "Identificación del Artículo Comercial - gtin", "Trade Item Identification - gtin"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(If(Lang = LangSel.SPA, "Línea de detalle", "Type"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        .AddCell(TextCell(If(Lang = LangSel.SPA, "Número secuencial", "Number"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                        ' When tradeItemIdentification exists, gtin goes through CStr2 with an
                        ' empty default, so the cell is always added, even if its text is empty.
                        ' Only a missing identification object produces the single-space cell.
                        If line.tradeItemIdentification IsNot Nothing Then .AddCell(TextCell(CStr2(line.tradeItemIdentification.gtin, ""), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        ' type and number are tested only for Nothing. An empty string is passed
                        ' to TextCell as it stands rather than being replaced with the space used
                        ' elsewhere.
                        If line.type IsNot Nothing Then .AddCell(TextCell(line.type, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        If line.number IsNot Nothing Then .AddCell(TextCell(line.number, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                    End With

                    ' This table is added for every line. Its "LINE ITEM" title therefore starts
                    ' each line's group of sub-tables and separates consecutive lines in the PDF.
                    lineItemTable.AddCell(tradeItemIdentificationTable)

                    ' AndAlso keeps Count from being read on a Nothing list. An empty list skips
                    ' the sub-table, just like a missing one.
                    If line.alternateTradeItemIdentification IsNot Nothing AndAlso line.alternateTradeItemIdentification.Count > 0 Then
                        Dim alternateTradeItemIdentificationTable As PdfPTable = NewPdfTable(572, New Single() {200, 372}, 0, 0, False)
                        'LÍNEA DE DETALLE
                        With alternateTradeItemIdentificationTable
                            .AddCell(TextCell(If(Lang = LangSel.SPA, "LÍNEA DE DETALLE - IDENTIFICACIÓN ADICIONAL", "LINE ITEM - ALTERNATE TRADE ITEM IDENTIFICATION"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                            .AddCell(TextCell(If(Lang = LangSel.SPA, "Tipo", "Type"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(If(Lang = LangSel.SPA, "Identificación adicional", "Text"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                            ' Each alternate identification adds a type cell and a text cell,
                            ' which is one full row of the two-column table.
                            For Each item In line.alternateTradeItemIdentification
                                If CStr2(item.type, "") <> "" Then .AddCell(TextCell(item.type.ToString(), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                If CStr2(item.Text, "") <> "" Then .AddCell(TextCell(item.Text, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Next
                        End With

                        lineItemTable.AddCell(alternateTradeItemIdentificationTable)
                    End If

                    ' The description node is a single object, not a list, so this sub-table
                    ' always has exactly one data row.
                    If line.tradeItemDescriptionInformation IsNot Nothing Then
                        ' Two columns of 500 and 72 points (sum 572). The long text gets the wide
                        ' column and the language code the narrow one.
                        Dim tradeDescpTable As PdfPTable = NewPdfTable(572, New Single() {500, 72}, 0, 0, False)
                        'LÍNEA DE DETALLE
                        With tradeDescpTable
                            .AddCell(TextCell(If(Lang = LangSel.SPA, "LÍNEA DE DETALLE - INFORMACIÓN DE LA DESCRIPCIÓN DEL ARTÍCULO COMERCIAL", "LINE ITEM - TRADE ITEM DESCRIPTION INFORMATION"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                            'LABEL HEADERS
                            .AddCell(TextCell(If(Lang = LangSel.SPA, "Descripción de artículo", "Long Text"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(If(Lang = LangSel.SPA, "Lenguaje", "Language"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            If CStr2(line.tradeItemDescriptionInformation.longText, "") <> "" Then .AddCell(TextCell(line.tradeItemDescriptionInformation.longText, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            If CStr2(line.tradeItemDescriptionInformation.language, "") <> "" Then .AddCell(TextCell(line.tradeItemDescriptionInformation.language.ToString(), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End With

                        lineItemTable.AddCell(tradeDescpTable)
                    End If

                    ' The invoiced quantity sub-table appears only when the node exists. Its unit
                    ' and quantity become one two-cell row.
                    If line.invoicedQuantity IsNot Nothing Then
                        ' The widths here are the reverse of the description table, 72 then 500
                        ' points, so the short unit of measure sits in the narrow column.
                        Dim quantityTable As PdfPTable = NewPdfTable(572, New Single() {72, 500}, 0, 0, False)
                        'LÍNEA DE DETALLE - CANTIDAD FACTURADA
                        With quantityTable
                            .AddCell(TextCell(If(Lang = LangSel.SPA, "LÍNEA DE DETALLE - CANTIDAD FACTURADA", "LINE ITEM - INVOICED QUANTITY"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                            .AddCell(TextCell(If(Lang = LangSel.SPA, "Unidad de medida", "Unit of Measure"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(If(Lang = LangSel.SPA, "Valor", "Value"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            If CStr2(line.invoicedQuantity.unitOfMeasure, "") <> "" Then .AddCell(TextCell(line.invoicedQuantity.unitOfMeasure, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            If CStr2(line.invoicedQuantity.Quantity, "") <> "" Then .AddCell(TextCell(line.invoicedQuantity.Quantity, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End With

                        lineItemTable.AddCell(quantityTable)
                    End If

                    ' The additional quantity block declares its own quantityTable. Each Dim is
                    ' scoped to its If block, so this table is a separate object from the
                    ' invoiced-quantity table above, even though both have the same name.
                    If line.aditionalQuantity IsNot Nothing AndAlso line.aditionalQuantity.Count > 0 Then
                        ' Two columns of 100 and 472 points. Each entry in the loop below adds its
                        ' quantity type and its quantity as one row.
                        Dim quantityTable As PdfPTable = NewPdfTable(572, New Single() {100, 472}, 0, 0, False)
                        'LÍNEA DE DETALLE - CANTIDAD ADICIONAL
                        With quantityTable
                            .AddCell(TextCell(If(Lang = LangSel.SPA, "LÍNEA DE DETALLE - CANTIDAD ADICIONAL", "LINE ITEM - ADITIONAL QUANTITY"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                            .AddCell(TextCell(If(Lang = LangSel.SPA, "Tipo", "Quantity Type"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(If(Lang = LangSel.SPA, "Cantidad Adicional", "Text"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                            For Each itm In line.aditionalQuantity
                                If CStr2(itm.QuantityType, "") <> "" Then .AddCell(TextCell(itm.QuantityType.ToString(), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                If CStr2(itm.Quantity, "") <> "" Then .AddCell(TextCell(itm.Quantity, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Next
                        End With

                        lineItemTable.AddCell(quantityTable)
                    End If

                    ' The price sub-table is drawn when either price exists. Both columns are
                    ' always filled, and a missing price gets a blank.
                    If line.grossPrice IsNot Nothing OrElse line.netPrice IsNot Nothing Then
                        Dim pricingTable As PdfPTable = NewPdfTable(572, New Single() {286, 286}, 0, 0, False)
                        'LÍNEA DE DETALLE - PRECIO BRUTO / NETO
                        With pricingTable
                            .AddCell(TextCell(If(Lang = LangSel.SPA, "LÍNEA DE DETALLE - PRECIO BRUTO / NETO", "LINE ITEM - GROSS/NET PRICE"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                            .AddCell(TextCell(If(Lang = LangSel.SPA, "Precio Bruto", "Gross Price"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(If(Lang = LangSel.SPA, "Precio Neto", "Net Price"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' Two single-line Ifs are nested here. The first Else belongs to the
                            ' inner If (gross price present but Amount empty), and the last Else
                            ' belongs to the outer If (grossPrice is Nothing). Either way exactly
                            ' one cell is added, and a present amount is formatted with
                            ' DecimalDigits and CurrencySymbol.
                            If line.grossPrice IsNot Nothing Then If CStr2(line.grossPrice.Amount, "") <> "" Then .AddCell(TextCell(Dec2Str(line.grossPrice.Amount, DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            ' The net price uses the same nested single-line If as the gross
                            ' price. It yields a formatted amount, a blank for an empty Amount, or
                            ' a blank for a missing netPrice, always as one cell.
                            If line.netPrice IsNot Nothing Then If CStr2(line.netPrice.Amount, "") <> "" Then .AddCell(TextCell(Dec2Str(line.netPrice.Amount, DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                        End With

                        lineItemTable.AddCell(pricingTable)
                    End If

                    ' Here AdditionalInformation is a single object holding one
                    ' referenceIdentification, unlike the document-level list of the same name. It
                    ' therefore produces only one data row.
                    If line.AdditionalInformation IsNot Nothing Then
                        Dim additionalInformationTable As PdfPTable = NewPdfTable(572, New Single() {100, 472}, 0, 0, False)
                        'LÍNEA DE DETALLE - INFORMACIÓN ADICIONAL
                        With additionalInformationTable
                            .AddCell(TextCell(If(Lang = LangSel.SPA, "LÍNEA DE DETALLE - INFORMACIÓN ADICIONAL EN DETALLE DE PRODUCTOS", "LINE ITEM - ADDITIONAL INFORMATION"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                            .AddCell(TextCell(If(Lang = LangSel.SPA, "Tipo", "Type"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(If(Lang = LangSel.SPA, "Tipo de referencia", "Value"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                            ' When referenceIdentification is missing, two blanks fill the type
                            ' and value columns, so the sub-table still ends on a complete row.
                            If line.AdditionalInformation.referenceIdentification IsNot Nothing Then
                                If CStr2(line.AdditionalInformation.referenceIdentification.type, "") <> "" Then .AddCell(TextCell(line.AdditionalInformation.referenceIdentification.type.ToString(), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                If CStr2(line.AdditionalInformation.referenceIdentification.Value, "") <> "" Then .AddCell(TextCell(line.AdditionalInformation.referenceIdentification.Value, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Else
                                .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                        End With

                        lineItemTable.AddCell(additionalInformationTable)
                    End If

                    ' Line-level customs are drawn only for a non-empty list, with one five-cell
                    ' row per entry.
                    If line.Customs IsNot Nothing Then
                        If line.Customs.Count > 0 Then
                            ' Five columns of 114, 50, 164, 80 and 164 points (sum 572): GLN,
                            ' type, value, date and name.
                            Dim customsTable As PdfPTable = NewPdfTable(572, New Single() {114, 50, 164, 80, 164}, 0, 0, False)
                            'ADUANAS DEL ARTÍCULO DE LÍNEA
                            With customsTable
                                .AddCell(TextCell(If(Lang = LangSel.SPA, "LÍNEA DE DETALLE - ADUANAS DEL ARTÍCULO DE LÍNEA", "LINE ITEM - CUSTOMS"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))
                                .AddCell(TextCell(If(Lang = LangSel.SPA, "GLN", "GLN"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(If(Lang = LangSel.SPA, "Tipo", "Type"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(If(Lang = LangSel.SPA, "Identificación de pedimento", "Value"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(If(Lang = LangSel.SPA, "Fecha del pedimento", "Reference Date"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(If(Lang = LangSel.SPA, "Nombre", "Name"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                                ' The loop variable is typed as detallistaLineItemCustoms, so each
                                ' element is used as that type for member access. Each pass adds
                                ' exactly five cells.
                                For Each itm As detallistaLineItemCustoms In line.Customs
                                    If CStr2(itm.gln, "") <> "" Then .AddCell(TextCell(itm.gln, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                                    ' The alternate identification fills the type and value
                                    ' columns. Two blanks replace it when it is Nothing, so the
                                    ' date still lands in the fourth column.
                                    If itm.alternatePartyIdentification IsNot Nothing Then
                                        If CStr2(itm.alternatePartyIdentification.type, "") <> "" Then .AddCell(TextCell(itm.alternatePartyIdentification.type.ToString(), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                        If CStr2(itm.alternatePartyIdentification.Value, "") <> "" Then .AddCell(TextCell(itm.alternatePartyIdentification.Value, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    Else
                                        .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                        .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    End If

                                    ' ReferenceDate is copied as stored, without reformatting,
                                    ' like the other dates in this method.
                                    If CStr2(itm.ReferenceDate, "") <> "" Then .AddCell(TextCell(itm.ReferenceDate, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                                    ' Only the name is taken from nameAndAddress, because the
                                    ' table has no address columns. A missing node yields one
                                    ' blank, which completes the five-cell row.
                                    If itm.nameAndAddress IsNot Nothing Then
                                        If CStr2(itm.nameAndAddress.name, "") <> "" Then .AddCell(TextCell(itm.nameAndAddress.name, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    Else
                                        .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    End If
                                Next
                            End With

                            lineItemTable.AddCell(customsTable)
                        End If
                    End If

                    ' The logistic units node yields one two-cell row built from its serial
                    ' shipping container code.
                    If line.LogisticUnits IsNot Nothing Then
                        Dim logisticUnitsTable As PdfPTable = NewPdfTable(572, New Single() {286, 286}, 0, 0, False)
                        'LÍNEA DE DETALLE - IDENTIFICACIÓN LOGÍSTICA
                        With logisticUnitsTable
                            .AddCell(TextCell(If(Lang = LangSel.SPA, "LÍNEA DE DETALLE - IDENTIFICACIÓN LOGÍSTICA", "LINE ITEM - LOGISTIC UNITS"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                            .AddCell(TextCell(If(Lang = LangSel.SPA, "Código de número de identidad", "Type"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(If(Lang = LangSel.SPA, "Rango de identificación", "Value"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                            ' Both cells come from serialShippingContainerCode. When it is
                            ' Nothing, two blanks keep the row complete under the type and value
                            ' labels.
                            If line.LogisticUnits.serialShippingContainerCode IsNot Nothing Then
                                If CStr2(line.LogisticUnits.serialShippingContainerCode.type, "") <> "" Then .AddCell(TextCell(line.LogisticUnits.serialShippingContainerCode.type.ToString(), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                If CStr2(line.LogisticUnits.serialShippingContainerCode.Value, "") <> "" Then .AddCell(TextCell(line.LogisticUnits.serialShippingContainerCode.Value, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Else
                                .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                        End With

                        lineItemTable.AddCell(logisticUnitsTable)
                    End If

                    ' Pallet information yields one four-cell row drawn from the node itself, its
                    ' description and its transport.
                    If line.palletInformation IsNot Nothing Then
                        ' Four columns of 123, 123, 203 and 123 points (sum 572). The wider third
                        ' column holds the description text.
                        Dim palletInformationTable As PdfPTable = NewPdfTable(572, New Single() {123, 123, 203, 123}, 0, 0, False)
                        'LÍNEA DE DETALLE - INFORMACIÓN DE EMPAQUETADO
                        With palletInformationTable
                            .AddCell(TextCell(If(Lang = LangSel.SPA, "LÍNEA DE DETALLE - INFORMACIÓN DE EMPAQUETADO", "LINE ITEM - PALLET INFORMATION"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                            .AddCell(TextCell(If(Lang = LangSel.SPA, "No. de paquetes", "Pallet Quantity"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(If(Lang = LangSel.SPA, "Tipo empaquetado", "Type"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(If(Lang = LangSel.SPA, "Descripción", "Text"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(If(Lang = LangSel.SPA, "Método de pago", "Method of Payment"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                            ' palletQuantity is read directly from palletInformation and fills the
                            ' first column, or a blank when it is empty.
                            If CStr2(line.palletInformation.palletQuantity, "") <> "" Then .AddCell(TextCell(line.palletInformation.palletQuantity, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                            ' The description supplies two cells, its type and its text. Two
                            ' blanks are added when it is Nothing, which keeps the method of
                            ' payment in the fourth column.
                            If line.palletInformation.description IsNot Nothing Then
                                If CStr2(line.palletInformation.description.type, "") <> "" Then .AddCell(TextCell(line.palletInformation.description.type.ToString(), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                If CStr2(line.palletInformation.description.Description, "") <> "" Then .AddCell(TextCell(line.palletInformation.description.Description, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Else
                                .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If

                            ' transport supplies the fourth cell, the method of payment, which
                            ' completes the row: 1 + 2 + 1 = 4 cells.
                            If line.palletInformation.transport IsNot Nothing Then
                                If CStr2(line.palletInformation.transport.methodOfPayment, "") <> "" Then .AddCell(TextCell(line.palletInformation.transport.methodOfPayment.ToString(), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Else
                                .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                        End With
                        lineItemTable.AddCell(palletInformationTable)
                    End If

                    ' Extended attributes are drawn only for a non-empty list, each as a
                    ' production date beside a lot value.
                    If line.extendedAttributes IsNot Nothing Then
                        If line.extendedAttributes.Count > 0 Then
                            Dim extendedAttributesTable As PdfPTable = NewPdfTable(572, New Single() {100, 472}, 0, 0, False)
                            'LÍNEA DE DETALLE
                            With extendedAttributesTable
                                .AddCell(TextCell(If(Lang = LangSel.SPA, "LÍNEA DE DETALLE - ATRIBUTOS EXTENDIDOS", "LINE ITEM - EXTENDED ATTRIBUTES"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                                'LABEL HEADERS
                                .AddCell(TextCell(If(Lang = LangSel.SPA, "Fecha de Producción", "Production Date"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(If(Lang = LangSel.SPA, "No. de lote", "Value"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                                ' Every attribute adds exactly two cells, so n attributes give n
                                ' rows under the label row.
                                For Each ea In line.extendedAttributes
                                    If CStr2(ea.productionDate, "") <> "" Then .AddCell(TextCell(ea.productionDate, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    If CStr2(ea.Value, "") <> "" Then .AddCell(TextCell(ea.Value, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                Next
                            End With

                            lineItemTable.AddCell(extendedAttributesTable)
                        End If
                    End If

                    ' Line-level allowances and charges use the same six-column layout as the
                    ' document-level ones. Their middle columns, however, come from per-unit
                    ' fields.
                    If line.allowanceCharge IsNot Nothing Then
                        If line.allowanceCharge.Count > 0 Then
                            ' Six columns, five of 95 points and one of 97 (sum 572), matching the
                            ' document-level allowance table so the two layouts line up.
                            Dim allowanceChargeTable As PdfPTable = NewPdfTable(572, New Single() {95, 95, 95, 95, 95, 97}, 0, 0, False)
                            'LÍNEA DE DETALLE - CARGO POR CONCESIÓN 
                            With allowanceChargeTable
                                .AddCell(TextCell(If(Lang = LangSel.SPA, "LÍNEA DE DETALLE - CARGO POR CONCESIÓN", "LINE ITEM - ALLOWANCE CHARGE"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                                .AddCell(TextCell(If(Lang = LangSel.SPA, "Tipo descuento o cargo", "Special Services Type"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(If(Lang = LangSel.SPA, "Porcentaje de cargo o descuento", "Percentage per Unit"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(If(Lang = LangSel.SPA, "Importe monetario", "Amount per Unit"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(If(Lang = LangSel.SPA, "Cargo o descuento", "Allowance Charge Type"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(If(Lang = LangSel.SPA, "Imputación del cargo o descuento", "Settlement Type"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(If(Lang = LangSel.SPA, "Secuencia de cálculo", "Sequence Number"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                                ' Each entry adds six cells: the service type, the percentage per
                                ' unit, the amount per unit, the allowance/charge type, the
                                ' settlement type and the sequence number.
                                For Each ac In line.allowanceCharge
                                    If CStr2(ac.specialServicesType, "") <> "" Then .AddCell(TextCell(ac.specialServicesType.ToString(), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                                    ' percentagePerUnit sits directly on
                                    ' monetaryAmountOrPercentage, and amountPerUnit sits one level
                                    ' deeper under ratePerUnit. Both are printed as stored,
                                    ' without the Dec2Str formatting applied to the document-level
                                    ' percentage.
                                    If ac.monetaryAmountOrPercentage IsNot Nothing Then
                                        If CStr2(ac.monetaryAmountOrPercentage.percentagePerUnit, "") <> "" Then .AddCell(TextCell(ac.monetaryAmountOrPercentage.percentagePerUnit, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                        ' A missing ratePerUnit costs only the amount cell, which
                                        ' gets a blank here. A missing monetaryAmountOrPercentage
                                        ' costs both cells, and the outer Else adds two blanks.
                                        If ac.monetaryAmountOrPercentage.ratePerUnit IsNot Nothing Then
                                            If CStr2(ac.monetaryAmountOrPercentage.ratePerUnit.amountPerUnit, "") <> "" Then .AddCell(TextCell(ac.monetaryAmountOrPercentage.ratePerUnit.amountPerUnit, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                        Else
                                            .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                        End If
                                    Else
                                        .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                        .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    End If

                                    If CStr2(ac.allowanceChargeType, "") <> "" Then .AddCell(TextCell(ac.allowanceChargeType.ToString(), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    If CStr2(ac.settlementType, "") <> "" Then .AddCell(TextCell(ac.settlementType.ToString(), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    If CStr2(ac.sequenceNumber, "") <> "" Then .AddCell(TextCell(ac.sequenceNumber, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                Next
                            End With

                            lineItemTable.AddCell(allowanceChargeTable)
                        End If
                    End If

                    ' Tax information is drawn only for a non-empty list, with one five-cell row
                    ' per tax entry.
                    If line.tradeItemTaxInformation IsNot Nothing Then
                        If line.tradeItemTaxInformation.Count > 0 Then
                            ' Five columns, four of 114 points and one of 116 (4 × 114 + 116 =
                            ' 572).
                            Dim tradeItemTaxInformationTable As PdfPTable = NewPdfTable(572, New Single() {114, 114, 114, 114, 116}, 0, 0, False)
                            'LÍNEA DE DETALLE - INFORMACIÓN FISCAL DE ARTÍCULO COMERCIAL
                            With tradeItemTaxInformationTable
                                .AddCell(TextCell(If(Lang = LangSel.SPA, "LÍNEA DE DETALLE - INFORMACIÓN FISCAL DE ARTÍCULO COMERCIAL", "LINE ITEM - TRADE ITEM TAX INFORMATION"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                                .AddCell(TextCell(If(Lang = LangSel.SPA, "Tipo arancel, impuesto o cuota", "Tax Type Description"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(If(Lang = LangSel.SPA, "Identificación del impuesto", "Reference Number"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(If(Lang = LangSel.SPA, "Porcentaje de Impuesto", "Tax Percentage"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(If(Lang = LangSel.SPA, "Monto del impuesto", "Tax Amount"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(If(Lang = LangSel.SPA, "Impuesto", "Tax Category"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                                ' Each tax entry adds the description, the reference number, two
                                ' amount cells and the category, which is five cells, or one full
                                ' row.
                                For Each itm In line.tradeItemTaxInformation
                                    If CStr2(itm.taxTypeDescription, "") <> "" Then .AddCell(TextCell(itm.taxTypeDescription.ToString(), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    If CStr2(itm.referenceNumber, "") <> "" Then .AddCell(TextCell(itm.referenceNumber, 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                                    ' tradeItemTaxAmount supplies the percentage and amount
                                    ' columns. Two blanks replace them when it is Nothing, so the
                                    ' category stays in the last column.
                                    If itm.tradeItemTaxAmount IsNot Nothing Then
                                        ' The tax percentage is formatted by Dec2Str with
                                        ' DecimalDigits and no currency symbol, the same format as
                                        ' the document-level allowance percentage.
                                        If CStr2(itm.tradeItemTaxAmount.taxPercentage, "") <> "" Then .AddCell(TextCell(Dec2Str(itm.tradeItemTaxAmount.taxPercentage, DecimalDigits, "", False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                        ' The tax amount is converted with CStr rather than
                                        ' Dec2Str. It therefore does not get the DecimalDigits
                                        ' rounding or the CurrencySymbol applied to the other
                                        ' amounts in this method.
                                        If CStr2(itm.tradeItemTaxAmount.taxAmount, "") <> "" Then .AddCell(TextCell(CStr(itm.tradeItemTaxAmount.taxAmount), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    Else
                                        .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                        .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                    End If

                                    If CStr2(itm.taxCategory, "") <> "" Then .AddCell(TextCell(itm.taxCategory.ToString(), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                Next
                            End With

                            lineItemTable.AddCell(tradeItemTaxInformationTable)
                        End If
                    End If

                    ' The line total sub-table appears when totalLineAmount exists. Its gross and
                    ' net columns are always both filled.
                    If line.totalLineAmount IsNot Nothing Then
                        Dim totalLineAmountTable As PdfPTable = NewPdfTable(572, New Single() {286, 286}, 0, 0, False)
                        'LÍNEA DE DETALLE - IMPORTE MONETARIO POR LÍNEA DE ARTÍCULO
                        With totalLineAmountTable
                            .AddCell(TextCell(If(Lang = LangSel.SPA, "LÍNEA DE DETALLE - IMPORTE MONETARIO POR LÍNEA DE ARTÍCULO", "LINE ITEM - TOTAL LINE AMOUNT"), 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, .NumberOfColumns))

                            .AddCell(TextCell(If(Lang = LangSel.SPA, "Importe bruto", "Gross Price"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            .AddCell(TextCell(If(Lang = LangSel.SPA, "Importe neto", "Net Price"), 0, 7, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

                            ' If at least one of the gross and net amounts exists, each column is
                            ' handled by its own nested If. If both are missing, the Else adds two
                            ' blanks.
                            If line.totalLineAmount.grossAmount IsNot Nothing OrElse line.totalLineAmount.netAmount IsNot Nothing Then
                                ' A present gross amount is shown unless CDec2 with a default of 0
                                ' returns -1. As in the price table, the first Else covers that
                                ' case and the last Else covers a missing grossAmount, so one cell
                                ' is added either way.
                                If line.totalLineAmount.grossAmount IsNot Nothing Then If CDec2(line.totalLineAmount.grossAmount.Amount, 0) <> -1 Then .AddCell(TextCell(Dec2Str(line.totalLineAmount.grossAmount.Amount, DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                If line.totalLineAmount.netAmount IsNot Nothing Then If CDec2(line.totalLineAmount.netAmount.Amount, 0) <> -1 Then .AddCell(TextCell(Dec2Str(line.totalLineAmount.netAmount.Amount, DecimalDigits, CurrencySymbol, False), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1)) Else .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            Else
                                .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                                .AddCell(TextCell(" ", 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, cellBorder, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                            End If
                        End With

                        ' Line totals come last in each line's group. The next line's
                        ' identification table follows directly after them in the container.
                        lineItemTable.AddCell(totalLineAmountTable)
                    End If
                Next

                ' The container holding every line's sub-tables is added once, after the loop, so
                ' all line items sit together as the final section of the outer table.
                principalTable.AddCell(lineItemTable)
            End If
        End If

        ' The outer table goes back to the caller, which decides where it is placed in the
        ' document. Nothing is written to a PDF document in this method.
        Return principalTable
    End Function

End Class
