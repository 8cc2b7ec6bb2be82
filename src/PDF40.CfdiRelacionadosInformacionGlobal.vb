Imports System.Drawing
Imports CALNOFEN.DescargaDesk.CFDI4_0
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Public Class PDF40

#Region "CFDI 4.0"

    Private Function GetPdfCFDIRelacionados(c As Object) As PdfPTable
        ' A missing collection and an empty one both return Nothing, so callers must expect
        ' Nothing rather than an empty table.
        If c.CfdiRelacionados Is Nothing Then
            Return Nothing
        ElseIf c.CfdiRelacionados.Count = 0 Then
            Return Nothing
        End If

        Dim Tabla As New PdfPTable(1)
        With Tabla
            .TotalWidth = 572
            .LockedWidth = True
            .DefaultCell.Border = 0
            .SpacingBefore = 7
            .SetWidths(New Integer() {572})
        End With

        Dim Border As Integer
        Border = If(PDFLayout.ComplementosEtiquetasTitulos.Bordes, ALLBORDERS, NOBORDERS)

        ' Groups with no UUIDs are skipped together with their title. So a collection whose groups
        ' are all empty still returns a table, but one with no rows.
        For Each ci As CfdiRelacionados In c.CfdiRelacionados
            If ci.CfdiRelacionado IsNot Nothing AndAlso ci.CfdiRelacionado.Count > 0 Then
                Dim CR = Catalogos40.GetV4_c_TipoRelacion(ci.TipoRelacion)
                ' When the relation type is not found in the catalog, code and description are
                ' both empty. The title then reads "(RELACIÓN:  - )".
                Dim CRc = If(CR IsNot Nothing, CR.c_TipoRelacion, "")
                Dim CRd = If(CR IsNot Nothing, CR.Descripcion.Trim, "")

                Dim title As String = IIf(Lang = LangSel.SPA, "CFDI'S RELACIONADOS (RELACIÓN: ", "RELATED CFDI'S (RELATION: ") & CRc & " - " & CRd & ")"
                ' The title cell spans NumberOfColumns, which is 1 here, so each group title takes
                ' a whole row.
                Tabla.AddCell(TextCell(title, 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, Border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, Tabla.NumberOfColumns))
                For Each relacionado In ci.CfdiRelacionado
                    ' With a single column, each UUID fills its own row beneath its group's title.
                    Tabla.AddCell(TextCell(relacionado.UUID, 0, 6, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, WHITE, ALLBORDERS, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
                Next
            End If
        Next

        ' TotalHeight can be measured before the table is placed because TotalWidth is set and
        ' LockedWidth is True. For example, an empty table gives 0 + 7 = 7.
        TblEtiquetasPersonalizadasHeight = Tabla.TotalHeight + 7
        Return Tabla
    End Function

    Private Function GetPdfInformacionGlobal(c As Object) As PdfPTable
        If c.InformacionGlobal Is Nothing Then
            Return Nothing
        End If

        ' The widths 34/33/33 are relative shares of 572 points, about 194.5, 188.8 and 188.8. The
        ' title spans all three columns, and each field that is present fills one cell in order.
        Dim Tabla As New PdfPTable(3)
        With Tabla
            .TotalWidth = 572
            .LockedWidth = True
            .SetWidths(New Integer() {34, 33, 33})
            .SpacingBefore = 7
            .KeepTogether = False
        End With

        Dim Border As Integer
        Border = If(PDFLayout.ComplementosEtiquetasTitulos.Bordes, ALLBORDERS, NOBORDERS)

        Dim titulo As String = IIf(Lang = LangSel.SPA, "INFORMACION GLOBAL", "GLOBAL INFORMATION: ")
        Tabla.AddCell(TextCell(IIf(Lang = LangSel.SPA, "INFORMACION GLOBAL", "GLOBAL INFORMATION"), 1, 7, 1, PDFLayout.ConceptosTitulos.ColorNegrita, PDFLayout.ConceptosTitulos.ColorFondo, Border, 1, PDFLayout.Conceptos.ColorBorde, 2, 0, 2, 2, Tabla.NumberOfColumns))

        'PERIODOCIDAD
        If Utilities.CStr2(c.InformacionGlobal.Periodicidad, "") <> "" Then
            ' The code is resolved against the periodicity catalog. On a hit the cell shows "code
            ' - description", and on a miss it shows only the raw code.
            Dim i = Catalogos40.GetV4_c_Periodicidad(c.InformacionGlobal.Periodicidad)
            If i IsNot Nothing Then
                Tabla.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Periodicidad: ", "Periodicity: ") & c.InformacionGlobal.Periodicidad & " - " & i.Descripcion, 1, 7, 0, PDFLayout.Cabecera.ColorNormal, PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 2, 2, 1))
            Else
                Tabla.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Periodicidad: ", "Periodicity: ") & c.InformacionGlobal.Periodicidad, 1, 7, 0, PDFLayout.Cabecera.ColorNormal, PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 2, 2, 1))
            End If
        End If

        'MESES
        If Utilities.CStr2(c.InformacionGlobal.Meses, "") <> "" Then
            ' The months value follows the same pattern, with a catalog description appended only
            ' when the lookup succeeds.
            Dim i = Catalogos40.GetV4_c_Meses(c.InformacionGlobal.Meses)
            If i IsNot Nothing Then
                Tabla.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Meses: ", "Months: ") & c.InformacionGlobal.Meses & " - " & i.Descripcion, 1, 7, 0, PDFLayout.Cabecera.ColorNormal, PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 2, 2, 1))
            Else
                Tabla.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Meses: ", "Months: ") & c.InformacionGlobal.Meses, 1, 7, 0, PDFLayout.Cabecera.ColorNormal, PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 2, 2, 1))
            End If
        End If

        'AÑO
        If Utilities.CStr2(c.InformacionGlobal.Año, "") <> "" Then
            ' The year is printed as stored, with no catalog lookup.
            Tabla.AddCell(TextCell(IIf(Lang = LangSel.SPA, "Año: ", "Year: ") & c.InformacionGlobal.Año, 1, 7, 0, PDFLayout.Cabecera.ColorNormal, PDFLayout.Cabecera.ColorFondo, 0, 1, GRAY, 2, 0, 2, 2, 1))
        End If

        TblEtiquetasPersonalizadasHeight = Tabla.TotalHeight + 7
        Return Tabla
    End Function


    ''' <summary>
    ''' Here CfdiRetenRelacionados is read as a single object with TipoRelacion and UUID, not as a
    ''' collection. Only Nothing causes an early return.
    ''' </summary>
    Private Function GetPdfCFDIRelacionadosR(c As Object) As PdfPTable
        If c.CfdiRetenRelacionados Is Nothing Then
            Return Nothing
        End If

        ' Four columns form label/value pairs. The widths 100+186+100+186 add up to the full 572
        ' points.
        Dim Tabla As New PdfPTable(4)
        With Tabla
            .TotalWidth = 572
            .LockedWidth = True
            .DefaultCell.Border = 0
            .SpacingBefore = 7
            .SetWidths(New Integer() {100, 186, 100, 186})
        End With

        Dim Border As Integer
        Border = If(PDFLayout.ComplementosEtiquetasTitulos.Bordes, ALLBORDERS, NOBORDERS)

        Dim title As String = IIf(Lang = LangSel.SPA, "CFDI RELACIONADO", "RELATED CFDI'S")
        Tabla.AddCell(TextCell(title, 1, 7, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorNegrita, PDFLayout.ComplementosEtiquetasTitulos.ColorFondo, Border, 1, PDFLayout.ComplementosEtiquetasTitulos.ColorBorde, 2, 0, 2, 2, Tabla.NumberOfColumns))

        Dim i = 0

        Tabla.AddCell(TextCell("Tipo relación", 0, 6, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, WHITE, ALLBORDERS, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
        ' A failed lookup leaves code and description empty, so the value cell shows just "-".
        Dim CR = Catalogos40.GetV4_c_TipoRelacion(c.CfdiRetenRelacionados.TipoRelacion)
        Dim CRc = If(CR IsNot Nothing, CR.c_TipoRelacion, "")
        Dim CRd = If(CR IsNot Nothing, CR.Descripcion.Trim, "")
        Tabla.AddCell(TextCell(CRc & "-" & CRd, 0, 6, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, WHITE, ALLBORDERS, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

        Tabla.AddCell(TextCell("UUID", 0, 6, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, WHITE, ALLBORDERS, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
        Tabla.AddCell(TextCell(c.CfdiRetenRelacionados.UUID, 0, 6, 1, PDFLayout.ComplementosEtiquetas.ColorNegrita, WHITE, ALLBORDERS, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))

        ' i is still 0, so rest is 0 Mod 4 = 0. The loop from 0 To 0 then runs once and adds one
        ' blank cell after the four label/value cells.
        Dim rest = (i Mod Tabla.NumberOfColumns)
        For relleno = 0 To rest
            Tabla.AddCell(TextCell(Space(1), 0, 7, 0, PDFLayout.ComplementosEtiquetas.ColorNormal, PDFLayout.ComplementosEtiquetas.ColorFondo, Border, 1, PDFLayout.ComplementosEtiquetas.ColorBorde, 2, 0, 2, 2, 1))
        Next

        ' This overwrites the same height field that the other two functions set.
        TblEtiquetasPersonalizadasHeight = Tabla.TotalHeight + 7
        Return Tabla
    End Function

#End Region

End Class
