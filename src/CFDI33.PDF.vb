' Holds the layout constants, section tables and formatting settings of the PDF33 class, plus the
' helpers that turn amounts and address parts into display text and build iTextSharp tables and
' cells. TextCell is the common cell builder: it clamps its style arguments, picks a font file
' from FontName, resolves colors through GetColor and returns a PdfPCell to add to a table made by
' NewPdfTable. AddEmptyConcepto builds its blank cells through TextCell and reads PDFLayout, so
' PDFLayout must be set before it runs. Dec2Str reads UseGroupSeparator.
Imports System.Drawing
Imports System.Text.RegularExpressions
Imports CALNOFEN.CFDv33
Imports CALNOFEN.CartaPorte20

Partial Public Class PDF33

#Region "Constants"

    ' colors
    Private Const STEELBLUE As String = "#4682B4"

    ' font styles
    Private Const REGULAR As Integer = 0
    ''' <summary>
    ''' These values match iText's font style codes (normal 0, bold 1, italic 2, bold-italic 3) and
    ''' are passed straight to the font, but TextCell resets ITALIC and BOLDITALIC to REGULAR.
    ''' </summary>
    Private Const BOLD As Integer = 1
    Private Const ITALIC As Integer = 2
    Private Const BOLDITALIC As Integer = 3

    ' text alignments
    Private Const LEFT As Integer = 0
    ''' <summary>
    ''' TextCell assigns these values directly to the cell's HorizontalAlignment, where iText reads
    ''' 0, 1 and 2 as left, center and right.
    ''' </summary>
    Private Const CENTER As Integer = 1
    Private Const RIGHT As Integer = 2

    ' cell borders
    Private Const NOBORDERS As Integer = 0

    ' page margins
    Private Const PAGE_WIDTH As Integer = 612
    ''' <summary>
    ''' The page is 612 by 792 points, which is 8.5 by 11 inches at 72 points per inch. With these
    ''' margins the usable width is 612 - 20 - 20 = 572 points.
    ''' </summary>
    Private Const PAGE_HEIGHT As Integer = 792
    Private Const LEFT_MARGIN As Integer = 20
    Private Const RIGHT_MARGIN As Integer = 20
    Private Const TOP_MARGIN As Integer = 20
    Private Const BOTTOM_MARGIN As Integer = 50

    ' vertical height between the top of the page
    ' and the beginning of the header

    Private Const LEYENDA_PAGARE As String = "Debo(emos) y " _
    & "pagare(mos) incondicionalmente, a la vista y a la orden " _
    & "de [RazonSocial] la cantidad anotada en esta factura el " _
    & "dia [Fecha], si no fuere pagado " _
    & "satisfactoriamente este pagaré me(nos) obligo(amos) " _
    & "a pagar durante todo el tiempo que permaneciera total o " _
    & "parcialmente insoluto, intereses moratorios a razón " _
    & "del [Porcentaje]% mensual sin que por esto " _
    & "considere prorrogado el plazo fijado para cumplir " _
    & "esta obligación. " _
    & "LA FIRMA DE ESTE COMPROBANTE DARA COMO " _
    & "ACEPTADO ESTE PAGARE."

#End Region

#Region "Variables "

    ''' <summary>
    ''' Inside Dec2Str this property is hidden by that method's currencySymbol parameter, because
    ''' Visual Basic names are case-insensitive.
    ''' </summary>
    Private Property CurrencySymbol As String = ""

    ''' <summary>
    ''' Each section table is paired with a height property below. The heights start at 0 and have
    ''' to be set before any layout depends on them.
    ''' </summary>
    Private Property TblHeader As iTextSharp.text.pdf.PdfPTable = Nothing
    Private Property TblCFDIRelacionados As iTextSharp.text.pdf.PdfPTable = Nothing
    Private Property TblEtiquetasPersonalizadas As iTextSharp.text.pdf.PdfPTable = Nothing
    Private Property TblConceptos As iTextSharp.text.pdf.PdfPTable = Nothing
    Private Property TblTotals As iTextSharp.text.pdf.PdfPTable = Nothing
    Private Property TblFirmas As iTextSharp.text.pdf.PdfPTable = Nothing
    Private Property TblPagare As iTextSharp.text.pdf.PdfPTable = Nothing
    Private Property TblCBB As iTextSharp.text.pdf.PdfPTable = Nothing
    Private Property TblClienteDIF As iTextSharp.text.pdf.PdfPTable = Nothing

    Private Property TblHeaderHeight As Single = 0.0F
    Private Property TblEtiquetasPersonalizadasHeight As Single = 0.0F
    Private Property TblConceptosHeight As Single = 0.0F
    Private Property TblTotalsHeight As Single = 0.0F
    Private Property TblFirmasHeight As Single = 0.0F
    Private Property TblPagareHeight As Single = 0.0F
    Private Property TblCBBHeight As Single = 0.0F
    Private Property TblClienteDIFHeight As Single = 0.0F

#End Region

#Region "Ordinary Properties"

    ''' <summary>
    ''' TextCell picks the font file by this value. Any member without its own case falls back to
    ''' micross.ttf.
    ''' </summary>
    Public Property FontName As FuentePDFBasic = FuentePDFBasic.ARIAL
    Public Property PDFLayout As InfoFormatoPDF = Nothing
    Public Property TemplateBytes As Byte() = Nothing
    Public Property Logo As Byte() = Nothing
    Public Property UseCurrencySymbol As Boolean = True
    Public Property Lang As LangSel = LangSel.SPA
    Public Property IsCanceled As Boolean = False ' PDF de RE
    Public Property IsTest As Boolean = False ' PDF de Prueba para entidades de demo
    Public Property WaterMarkText As String = ""
    Public Property DecimalDigits As Integer = 0
    ''' <summary>
    ''' Turns on digit grouping in Dec2Str, but a cbb call there always turns grouping off.
    ''' </summary>
    Public Property UseGroupSeparator As Boolean = True
    Public Property BottomCenterText As String = ""

#End Region

    Public Sub New(formato As InfoFormatoPDF, plantilla As Byte(), logo As Byte(),
                   esCancelado As Boolean, esPrueba As Boolean)
        PDFLayout = formato
        TemplateBytes = plantilla
        Me.Logo = logo
        IsCanceled = esCancelado
        IsTest = esPrueba
        UseCurrencySymbol = True
        ' Enum.Parse is case-sensitive here and throws if NombreFuente names no FuentePDFBasic
        ' member, so a bad layout font name stops construction.
        If formato IsNot Nothing Then
            FontName = System.Enum.Parse(GetType(FuentePDFBasic), PDFLayout.NombreFuente)
        Else
            FontName = FuentePDFBasic.ARIAL
        End If
    End Sub
    ''' <summary>
    ''' Leaves PDFLayout as Nothing and FontName as ARIAL, so PDFLayout must be assigned before
    ''' AddEmptyConcepto runs.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Always gives six decimals with no grouping and no currency prefix. For example, 1234.5
    ''' becomes "1234.500000" under a culture that uses a dot for decimals.
    ''' </summary>
    Public Function Dec2StrCBBTotal(decValue As Decimal) As String
        decValue = CDec2(decValue, 0D)
        Return FormatNumber(expression:=decValue, NumDigitsAfterDecimal:=6,
                            IncludeLeadingDigit:=TriState.UseDefault,
                            UseParensForNegativeNumbers:=TriState.UseDefault,
                            GroupDigits:=TriState.False)
    End Function

    ''' <summary>
    ''' Prefixes the currency symbol and a space to a culture-formatted number. A decDigits value of
    ''' zero or less means the number of decimals comes from the value itself.
    ''' </summary>
    Public Function Dec2Str(ByVal decValue As Decimal,
                            Optional decDigits As Integer = 2,
                            Optional currencySymbol As String = "",
                            Optional cbb As Boolean = False
                           ) As String
        Select Case decDigits
            Case Is <= 0
                ' The decimal count is taken from GetNumberOfDecimals, so the value is shown with
                ' however many decimals that call reports instead of a fixed number.
                Dim fraction As Integer = GetNumberOfDecimals(decValue)
                Dim grouping As TriState = TriState.False
                If UseGroupSeparator Then grouping = TriState.True
                ' The cbb flag wins over UseGroupSeparator. For example, Dec2Str(1234.5, 2, "$",
                ' True) gives "$ 1234.50", not "$ 1,234.50".
                If cbb Then grouping = TriState.False
                ' The space is added even when the symbol is empty, so a call with no symbol
                ' returns text that starts with a space.
                Return currencySymbol & " " &
                    FormatNumber(expression:=decValue, NumDigitsAfterDecimal:=fraction,
                    IncludeLeadingDigit:=TriState.UseDefault, UseParensForNegativeNumbers:=TriState.UseDefault,
                    GroupDigits:=grouping)
            Case Else
                Dim grouping As TriState = TriState.False
                If UseGroupSeparator Then grouping = TriState.True
                If cbb Then grouping = TriState.False
                Return currencySymbol & " " &
                    FormatNumber(expression:=decValue, NumDigitsAfterDecimal:=decDigits,
                    IncludeLeadingDigit:=TriState.UseDefault, UseParensForNegativeNumbers:=TriState.UseDefault,
                    GroupDigits:=grouping)
        End Select
    End Function

    ''' <summary>
    ''' Joins the non-empty address parts into one line, trims each part, and adds a separator only
    ''' after text is already present, so there is never a leading comma. For example, calle "A",
    ''' numeroExterior "10", numeroInterior "2", colonia "C" gives "A, 10/2, C".
    ''' </summary>
    Public Function FormatAddress(ByVal calle As String,
                         ByVal numeroExterior As String,
                         ByVal numeroInterior As String,
                         ByVal colonia As String,
                         ByVal localidad As String,
                         ByVal referencia As String,
                         ByVal codigoPostal As String,
                         ByVal municipio As String,
                         ByVal estado As String,
                         ByVal pais As String,
                         ByVal telefono As String
                     ) As String
        Dim sbDomicilio As New System.Text.StringBuilder()
        With sbDomicilio
            If CStr2(calle, "") <> "" Then .Append(calle.Trim())
            ' This is a plain comparison instead of CStr2. Visual Basic treats Nothing as equal to
            ' "", so a Nothing exterior number is skipped here too.
            If numeroExterior <> "" Then
                If sbDomicilio.ToString() <> "" Then .Append(", ")
                .Append(numeroExterior.Trim())
            End If
            If CStr2(numeroInterior, "") <> "" Then
                ' The interior number goes right after the exterior one with a slash instead of a
                ' comma.
                If sbDomicilio.ToString() <> "" Then .Append("/")
                .Append(numeroInterior.Trim())
            End If
            If CStr2(colonia, "") <> "" Then
                If sbDomicilio.ToString() <> "" Then .Append(", ")
                .Append(colonia.Trim())
            End If
            ' The output order differs from the parameter order: the postal code comes before
            ' localidad.
            If CStr2(codigoPostal, "") <> "" Then
                If sbDomicilio.ToString() <> "" Then .Append(", ")
                .Append(codigoPostal.Trim())
            End If
            If CStr2(localidad, "") <> "" Then
                If sbDomicilio.ToString() <> "" Then .Append(", ")
                .Append(localidad.Trim())
            End If
            If CStr2(referencia, "") <> "" Then
                If sbDomicilio.ToString() <> "" Then .Append(", ")
                .Append(referencia.Trim())
            End If
            If CStr2(municipio, "") <> "" Then
                If sbDomicilio.ToString() <> "" Then .Append(", ")
                .Append(municipio.Trim())
            End If
            If CStr2(estado, "") <> "" Then
                If sbDomicilio.ToString() <> "" Then .Append(", ")
                .Append(estado.Trim())
            End If
            If CStr2(pais, "") <> "" Then
                If sbDomicilio.ToString() <> "" Then .Append(", ")
                .Append(pais.Trim())
            End If
            ' The phone number goes on its own line after the address, prefixed with "Tel.", and,
            ' unlike the other parts, it is not trimmed.
            If CStr2(telefono, "") <> "" Then
                .AppendLine()
                .Append("Tel. ")
                .Append(telefono)
            End If
        End With
        Return sbDomicilio.ToString()
    End Function

    ''' <summary>
    ''' Adds five blank one-column cells, enough for one empty row in a five-column concepts table.
    ''' The cells use the layout's concept background and the given border. Each cell holds a single
    ''' space instead of empty text, so the cell still gets the height of one line of 7-point text.
    ''' </summary>
    Private Sub AddEmptyConcepto(ByRef pdfTable As iTextSharp.text.pdf.PdfPTable, border As Integer)
        pdfTable.AddCell(
            TextCell(text:=" ", horizontalAlignment:=LEFT, fontSize:=7.0, fontStyle:=REGULAR,
                     foreColor:=BLACK, backgroundColor:=PDFLayout.Conceptos.ColorFondo,
                     border:=border, borderWidth:=1, borderColor:=GRAY,
                     paddingLeft:=2.0F, paddingTop:=0.0F, paddingRight:=2.0F, paddingBottom:=2.0F,
                     colSpan:=1))

        pdfTable.AddCell(
            TextCell(text:=" ", horizontalAlignment:=LEFT, fontSize:=7.0, fontStyle:=REGULAR,
                     foreColor:=BLACK, backgroundColor:=PDFLayout.Conceptos.ColorFondo,
                     border:=border, borderWidth:=1, borderColor:=GRAY,
                     paddingLeft:=2.0F, paddingTop:=0.0F, paddingRight:=2.0F, paddingBottom:=2.0F,
                     colSpan:=1))

        pdfTable.AddCell(
            TextCell(text:=" ", horizontalAlignment:=LEFT, fontSize:=7.0, fontStyle:=REGULAR,
                     foreColor:=BLACK, backgroundColor:=PDFLayout.Conceptos.ColorFondo,
                     border:=border, borderWidth:=1, borderColor:=GRAY,
                     paddingLeft:=2.0F, paddingTop:=0.0F, paddingRight:=2.0F, paddingBottom:=2.0F,
                     colSpan:=1))

        pdfTable.AddCell(
            TextCell(text:=" ", horizontalAlignment:=LEFT, fontSize:=7.0, fontStyle:=REGULAR,
                     foreColor:=BLACK, backgroundColor:=PDFLayout.Conceptos.ColorFondo,
                     border:=border, borderWidth:=1, borderColor:=GRAY,
                     paddingLeft:=2.0F, paddingTop:=0.0F, paddingRight:=2.0F, paddingBottom:=2.0F,
                     colSpan:=1))

        pdfTable.AddCell(
            TextCell(text:=" ", horizontalAlignment:=LEFT, fontSize:=7.0, fontStyle:=REGULAR,
                     foreColor:=BLACK, backgroundColor:=PDFLayout.Conceptos.ColorFondo,
                     border:=border, borderWidth:=1, borderColor:=GRAY,
                     paddingLeft:=2.0F, paddingTop:=0.0F, paddingRight:=2.0F, paddingBottom:=2.0F,
                     colSpan:=1))

    End Sub


    ''' <summary>
    ''' Accepts six hex digits, with or without a leading "#", and throws "HTML Color inválido." for
    ''' anything else. A Nothing argument fails at the first Length check.
    ''' </summary>
    Private Function GetColor(htmlColor As String) As iTextSharp.text.BaseColor
        If htmlColor.Length < 6 Then
            Throw New Exception("HTML Color inválido.")
        End If
        ' A bare six-character value such as "4682B4" becomes "#4682B4", so that it passes the
        ' length-7 check and ColorTranslator.FromHtml reads it as hex instead of as a color name.
        If htmlColor.Length = 6 AndAlso Left2(htmlColor, 1) <> "#" Then
            htmlColor = "#" & htmlColor
        End If
        If htmlColor.Length <> 7 Then
            Throw New Exception("HTML Color inválido.")
        End If
        ' This pattern rejects non-hex characters, so a value such as "#GGGGGG" throws here
        ' instead of reaching ColorTranslator.
        If Not Regex.IsMatch(Right2(htmlColor, 6), "^[a-fA-F0-9]+$") Then
            Throw New Exception("HTML Color inválido.")
        End If
        Return New iTextSharp.text.BaseColor(ColorTranslator.FromHtml(htmlColor))
    End Function

    ''' <summary>
    ''' Creates a table with a fixed absolute width in points. The widths array gives relative
    ''' column proportions, and leaving it out yields a single column.
    ''' </summary>
    Public Function NewPdfTable(ByVal totalWidth As Single,
                                Optional ByVal widths As Single() = Nothing,
                                Optional ByVal spacingBefore As Single = 0.0F,
                                Optional ByVal spacingAfter As Single = 0.0F,
                                Optional ByVal keepTogether As Boolean = False
                               ) As iTextSharp.text.pdf.PdfPTable
        If widths Is Nothing Then
            ' A single width equal to the total gives one column that spans the whole table.
            widths = {totalWidth}
        End If
        Dim table As iTextSharp.text.pdf.PdfPTable = New iTextSharp.text.pdf.PdfPTable(widths)
        With table
            .TotalWidth = totalWidth
            ' LockedWidth makes iText use TotalWidth as points instead of a percentage of the
            ' page. Without it, the column layout would follow the document width.
            .LockedWidth = True
            .DefaultCell.Border = iTextSharp.text.Rectangle.NO_BORDER
            .SpacingBefore = spacingBefore
            .SpacingAfter = spacingAfter
            .KeepTogether = keepTogether
            ' SplitLate False with SplitRows True lets a tall row begin on the current page and
            ' continue on the next, instead of being pushed whole to a new page.
            .SplitLate = False
            .SplitRows = True
        End With
        Return table
    End Function

    ''' <summary>
    ''' Builds a styled cell by first clamping out-of-range arguments to defaults instead of
    ''' throwing. Any invalid color string, however, still throws in GetColor.
    ''' </summary>
    Public Function TextCell(ByVal text As String,
                             Optional ByVal horizontalAlignment As Integer = LEFT,
                             Optional ByVal fontSize As Single = 7.0,
                             Optional ByVal fontStyle As Integer = REGULAR,
                             Optional ByVal foreColor As String = BLACK,
                             Optional ByVal backgroundColor As String = WHITE,
                             Optional ByVal border As Integer = NOBORDERS,
                             Optional ByVal borderWidth As Integer = 1,
                             Optional ByVal borderColor As String = GRAY,
                             Optional ByVal paddingLeft As Single = 2.0F,
                             Optional ByVal paddingTop As Single = 0.0F,
                             Optional ByVal paddingRight As Single = 2.0F,
                             Optional ByVal paddingBottom As Single = 2.0F,
                             Optional ByVal colSpan As Integer = 1) As iTextSharp.text.pdf.PdfPCell
        If horizontalAlignment < LEFT OrElse horizontalAlignment > RIGHT Then
            horizontalAlignment = LEFT
        End If
        ' Only REGULAR and BOLD pass this check, so ITALIC (2) or BOLDITALIC (3) becomes REGULAR
        ' (0).
        If fontStyle < REGULAR OrElse fontStyle > BOLD Then
            fontStyle = REGULAR
        End If
        If foreColor = "" Then
            foreColor = BLACK
        End If
        If backgroundColor = "" Then
            backgroundColor = WHITE
        End If
        If border < NOBORDERS OrElse border > ALLBORDERS Then
            border = NOBORDERS
        End If
        ' Only widths 0 and 1 are kept, so a border width of 2 becomes 1.
        If borderWidth < 0 OrElse borderWidth > 1 Then
            borderWidth = 1
        End If
        If borderColor = "" Then
            borderColor = GRAY
        End If
        If paddingLeft < 0.0F Then
            paddingLeft = 0.0F
        End If
        If paddingTop < 0.0F Then
            paddingTop = 0.0F
        End If
        If paddingRight < 0.0F Then
            paddingRight = 0.0F
        End If
        If paddingBottom < 0.0F Then
            paddingBottom = 0.0F
        End If
        If colSpan < 1 Then
            colSpan = 1
        End If

        Dim font As iTextSharp.text.Font = Nothing
        Select Case FontName
            Case FuentePDFBasic.ARIAL
                font = iTextSharp.text.FontFactory.GetFont(Utilities.PdfPath & "arial.ttf", fontSize, fontStyle, GetColor(foreColor))
            Case FuentePDFBasic.MYRIAD
                font = iTextSharp.text.FontFactory.GetFont(Utilities.PdfPath & "myriad.ttf", fontSize, fontStyle, GetColor(foreColor))
            Case FuentePDFBasic.HELVETICA
                font = iTextSharp.text.FontFactory.GetFont(Utilities.PdfPath & "helvetica.ttf", fontSize, fontStyle, GetColor(foreColor))
            Case FuentePDFBasic.FUTURA
                font = iTextSharp.text.FontFactory.GetFont(Utilities.PdfPath & "futura.ttf", fontSize, fontStyle, GetColor(foreColor))
            Case FuentePDFBasic.ROCKWELL
                font = iTextSharp.text.FontFactory.GetFont(Utilities.PdfPath & "rockwell.ttf", fontSize, fontStyle, GetColor(foreColor))
            Case FuentePDFBasic.ARIAL_ESPECIAL
                ' This branch loads Arial from a fixed Windows font path with Identity-H encoding
                ' and embeds it in the PDF, instead of using the font folder under
                ' Utilities.PdfPath.
                Dim baseFont As iTextSharp.text.pdf.BaseFont = iTextSharp.text.pdf.BaseFont.CreateFont("c:\windows\fonts\arial.ttf", iTextSharp.text.pdf.BaseFont.IDENTITY_H, iTextSharp.text.pdf.BaseFont.EMBEDDED)
                font = New iTextSharp.text.Font(baseFont, fontSize, fontStyle)
                ' Here the color is applied only when it is not BLACK, and it bypasses GetColor,
                ' so the hex checks done in the other branches do not apply.
                If foreColor <> BLACK Then
                    If foreColor.Length = 6 AndAlso Left2(foreColor, 1) <> "#" Then
                        foreColor = "#" & foreColor
                    End If
                    Dim rgb As Color = ColorTranslator.FromHtml(foreColor)
                    font.SetColor(rgb.R, rgb.G, rgb.B)
                End If
            Case Else
                font = iTextSharp.text.FontFactory.GetFont(Utilities.PdfPath & "micross.ttf", fontSize, fontStyle, GetColor(foreColor))
        End Select

        Dim Celda As New iTextSharp.text.pdf.PdfPCell(
                New iTextSharp.text.Phrase(text, font))
        With Celda
            ' WHITE means no fill: the background is left as Nothing, so whatever is behind the
            ' cell shows through.
            If backgroundColor = WHITE Then
                Dim no_color As iTextSharp.text.BaseColor = Nothing
                .BackgroundColor = no_color
            Else
                .BackgroundColor = GetColor(backgroundColor)
            End If
            .Border = border
            .BorderWidth = borderWidth
            ' The border color always goes through GetColor, even when the cell has no borders, so
            ' an invalid borderColor throws regardless of the border value.
            .BorderColor = GetColor(borderColor)
            .HorizontalAlignment = horizontalAlignment
            .VerticalAlignment = iTextSharp.text.Element.ALIGN_MIDDLE
            .PaddingLeft = paddingLeft
            .PaddingTop = paddingTop
            .PaddingRight = paddingRight
            .PaddingBottom = paddingBottom
            .Colspan = colSpan
        End With
        Return Celda
    End Function

End Class
