' Holds the layout constants, shared table state, settings and helper routines used to build an
' iTextSharp PDF with tables, a promissory-note legend and formatted amounts. The constructor
' copies the format, background template, logo and cancel/test flags, and takes the font from the
' format's font name. The private table and height properties start as Nothing and zero and are
' the shared state that layout code fills in. The helpers turn decimals into text with an optional
' currency symbol and grouping, join address parts into one line, pad a five-column table with a
' blank row, convert HTML hex colors to BaseColor and create fixed-width tables.
Imports System.Text
Imports System.Text.RegularExpressions

Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.xml

Imports Bytescout.BarCode
Imports Chilkat

Partial Public Class PDF40

    'Colores HTML estándares
    Private Const BLACK As String = "#000000"
    Private Const WHITE As String = "#FFFFFF"
    Private Const GRAY As String = "#F0F0F0"
    Private Const STEELBLUE As String = "#4682B4"

    'Tipos de fuentes
    Private Const REGULAR As Integer = 0
    ''' <summary>
    ''' These values match iTextSharp's Font style codes (NORMAL 0, BOLD 1, ITALIC 2, BOLDITALIC 3),
    ''' so they can be passed where a font style is expected.
    ''' </summary>
    Private Const BOLD As Integer = 1
    Private Const ITALIC As Integer = 2
    Private Const BOLDITALIC As Integer = 3

    'Ubicación del contenido en la celdas
    Private Const LEFT As Integer = 0
    ''' <summary>
    ''' These match iTextSharp's Element.ALIGN_LEFT, ALIGN_CENTER and ALIGN_RIGHT values.
    ''' </summary>
    Private Const CENTER As Integer = 1
    Private Const RIGHT As Integer = 2

    'Valores de borde para las celdas
    Private Const NOBORDERS As Integer = 0
    ''' <summary>
    ''' Border values are iTextSharp Rectangle bit flags (TOP 1, BOTTOM 2, LEFT 4, RIGHT 8), so 15
    ''' sets all four sides and 0 equals NO_BORDER.
    ''' </summary>
    Private Const ALLBORDERS As Integer = 15

    'Tamaño de la página
    Private Const PAGE_WIDTH As Integer = 612
    ''' <summary>
    ''' Sizes are in PDF points at 72 per inch, so 612 x 792 is an 8.5 x 11 inch page.
    ''' </summary>
    Private Const PAGE_HEIGHT As Integer = 792

    'Los márgenes de impresión
    Private Const LEFT_MARGIN As Integer = 20
    Private Const RIGHT_MARGIN As Integer = 20
    Private Const TOP_MARGIN As Integer = 20
    ''' <summary>
    ''' Margins are in points; the usable width is 612 - 20 - 20 = 572.
    ''' </summary>
    Private Const BOTTOM_MARGIN As Integer = 50

    'La distancia vertical donde no se puede imprimir
    Private Const VERTICAL_NON_PRINTABLE_ZONE As Single = 90.0F

    'Definición de la Leyenda de PAGARE
    Private Const LEYENDA_PAGARE As String = "Debo(emos) y pagare(mos) incondicionalmente, a la vista y a la orden de [RazonSocial] la cantidad anotada en esta factura el dia [Fecha], si no fuere pagado satisfactoriamente este pagaré me(nos) obligo(amos) a pagar durante todo el tiempo que permaneciera total o parcialmente insoluto, intereses moratorios a razón del [Porcentaje]% mensual sin que por esto considere prorrogado el plazo fijado para cumplir esta obligación. LA FIRMA DE ESTE COMPROBANTE DARA COMO ACEPTADO ESTE PAGARE."
    ''' <summary>
    ''' Both legends carry the bracketed markers [RazonSocial], [Fecha] and [Porcentaje], which must
    ''' be replaced with real values before the text is printed.
    ''' </summary>
    Private Const LEYENDA_PAGARE_EN As String = "I(We) must and will pay unconditionally, at sight and at the order of [RazonSocial] the amount entered on this invoice on the date [Fecha], if it was not paid satisfactorily this promissory note I(we) am(are) obliged to pay for all the time that it remains total or partially insolvent, default interest at the rate of [Porcentaje]% monthly without for this reason considering the extended period to comply with this obligation extended. THE SIGNATURE OF THIS PROOF SHALL GIVE AS ACCEPTED THIS PAYMENT."


#Region "Propiedades Privadas Diseño"

    Private Property CurrencySymbol As String = ""

    Private Property TblHeader As PdfPTable = Nothing
    Private Property TblCFDIRelacionados As PdfPTable = Nothing
    Private Property TblInformacionGlobal As PdfPTable = Nothing
    Private Property TblEtiquetasPersonalizadas As PdfPTable = Nothing
    Private Property TblConceptos As PdfPTable = Nothing
    Private Property TblTotals As PdfPTable = Nothing
    Private Property TblFirmas As PdfPTable = Nothing
    Private Property TblPagare As PdfPTable = Nothing
    Private Property TblCBB As PdfPTable = Nothing
    Private Property TblClienteDIF As PdfPTable = Nothing

    ''' <summary>
    ''' Heights start at zero, so read them only after their tables have been built and measured.
    ''' </summary>
    Private Property TblHeaderHeight As Single = 0.0F
    Private Property TblEtiquetasPersonalizadasHeight As Single = 0.0F
    Private Property TblConceptosHeight As Single = 0.0F
    Private Property TblTotalsHeight As Single = 0.0F
    Private Property TblFirmasHeight As Single = 0.0F
    Private Property TblPagareHeight As Single = 0.0F
    Private Property TblCBBHeight As Single = 0.0F
    Private Property TblClienteDIFHeight As Single = 0.0F

#End Region

    Public Const PREFIJO_ETIQUETA_ANTES_TOTALES As String = "ANT_TOT"
    Public Const PREFIJO_ETIQUETA_DESPUES_TOTALES As String = "DES_TOT"

#Region "Propiedades Públicas Diseño"

    ''' <summary>
    ''' Nombre de la fuente a usar en el documento
    ''' </summary>
    Public Property FontName As FuentePDFBasic = FuentePDFBasic.ARIAL

    ''' <summary>
    ''' Propiedades del formato de salida a generar
    ''' </summary>
    Public Property PDFLayout As InfoFormatoPDF = Nothing

    ''' <summary>
    ''' Plantilla en bytes a usar como fondo del PDF (puede ser Nothing)
    ''' </summary>
    Public Property TemplateBytes As Byte() = Nothing

    ''' <summary>
    ''' Logo de la Empresa a usar en el encabezado (puede ser Nothing)
    ''' </summary>
    Public Property Logo As Byte() = Nothing

    ''' <summary>
    ''' Indica si los importes se presentan con el Símbolo de la moneda ($ ó €) al inicio
    ''' </summary>
    Public Property UseCurrencySymbol As Boolean = True

#End Region

#Region "Propiedades Públicas"

    ''' <summary>
    ''' Lenguaje a usar en el PDF (español o inglés)
    ''' </summary>
    Public Property Lang As LangSel = LangSel.SPA

    ''' <summary>
    ''' Indica si el documento es un comprobante CANCELADO
    ''' </summary>
    Public Property IsCanceled As Boolean = False

    ''' <summary>
    ''' Indica si el documento es una prueba (no verdaderamente timbrado)
    ''' </summary>
    Public Property IsTest As Boolean = False

    ''' <summary>
    ''' Texto a usar para marca de agua en el documento
    ''' </summary>
    Public Property WaterMarkText As String = ""

    ''' <summary>
    ''' Dígitos decimales a usar en los importes
    ''' </summary>
    Public Property DecimalDigits As Integer = 0

    ''' <summary>
    ''' Indica si se usan los separadores de miles en el documento
    ''' </summary>
    Public Property UseGroupSeparator As Boolean = True

    ''' <summary>
    ''' Texto que se imprime en la parte inferior de centro de la página. Ej. "Original-Cliente" "Duplicado-Proveedor"
    ''' Provisto por el cliente
    ''' </summary>
    Public Property BottomCenterText As String = ""

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Enum.Parse matches NombreFuente against the FuentePDFBasic member names with case
    ''' sensitivity and throws if no member matches, so a bad font name in the format stops
    ''' construction.
    ''' </summary>
    Sub New(ByVal formato As InfoFormatoPDF, ByVal plantilla As Byte(), ByVal logo As Byte(), ByVal esCancelado As Boolean, ByVal esPrueba As Boolean)

        Me.PDFLayout = formato
        Me.TemplateBytes = plantilla
        Me.Logo = logo
        Me.IsCanceled = esCancelado
        Me.IsTest = esPrueba
        ' UseCurrencySymbol is set to True on every construction, whatever was set earlier.
        Me.UseCurrencySymbol = True

        If Not formato Is Nothing Then
            Me.FontName = CType([Enum].Parse(GetType(FuentePDFBasic), Me.PDFLayout.NombreFuente), FuentePDFBasic)
        Else
            Me.FontName = FuentePDFBasic.ARIAL
        End If

    End Sub

    ''' <summary>
    ''' Leaves every property at its default: PDFLayout Nothing, Arial font, Spanish, and no
    ''' template or logo. Helpers that read PDFLayout fail until it is assigned.
    ''' </summary>
    Sub New()
    End Sub

#End Region

#Region "Auxiliares"

    ''' <summary>
    ''' Always gives six decimals and no group separator, so 1234.5 becomes "1234.500000"; the
    ''' decimal mark follows the current culture.
    ''' </summary>
    Public Function Dec2StrCBBTotal(ByVal decValue As Decimal) As String
        decValue = Utilities.CDec2(decValue, 0D)
        Return FormatNumber(decValue, 6, , , TriState.False)
    End Function


    ''' <summary>
    ''' When decDigits is zero or negative, the number of decimals comes from the value itself
    ''' through Utilities.GetNumberOfDecimals. Grouping follows UseGroupSeparator, but cbb always
    ''' turns it off. The symbol and a space always come first, so the default empty symbol gives a
    ''' leading space. For example, Dec2Str(1234.5, 2, "$") gives "$ 1,234.50" under an en-US
    ''' culture.
    ''' </summary>
    Public Function Dec2Str(ByVal decValue As Decimal, Optional ByVal decDigits As Integer = 2, Optional ByVal currencySymbol As String = "", Optional cbb As Boolean = False) As String
        Dim numDec As Integer = decDigits

        If numDec <= 0 Then
            numDec = Utilities.GetNumberOfDecimals(decValue)
            Dim util As TriState = TriState.False
            If Me.UseGroupSeparator Then util = TriState.True
            If cbb Then util = TriState.False
            Return currencySymbol & " " & FormatNumber(decValue, numDec, , , util)

        Else
            Dim util As TriState = TriState.False
            If Me.UseGroupSeparator Then util = TriState.True
            If cbb Then util = TriState.False
            ' In this branch decDigits and numDec hold the same value.
            Return currencySymbol & " " & FormatNumber(decValue, decDigits, , , util)
        End If
    End Function

    ''' <summary>
    ''' Builds one line in the order street, exterior number, interior number, neighbourhood, postal
    ''' code, locality, reference, municipality, state and country. Each non-empty part is trimmed
    ''' and gets ", " before it only if text already exists. The interior number uses "/" instead,
    ''' so "Juarez", "10", "B", "Centro" gives "Juarez, 10/B, Centro". The phone number goes on a
    ''' new line after "Tel. " and is not trimmed.
    ''' </summary>
    Public Function FormatAddress(ByVal calle As String, ByVal numeroExterior As String, ByVal numeroInterior As String, ByVal colonia As String,
                                  ByVal localidad As String, ByVal referencia As String, ByVal codigoPostal As String, ByVal municipio As String,
                                  ByVal estado As String, ByVal pais As String, ByVal telefono As String) As String

        Dim contenido As New StringBuilder

        With contenido
            If Utilities.CStr2(calle, "") <> "" Then .Append(calle.Trim.ToString)
            ' Unlike the other parts, the exterior number is compared directly instead of going
            ' through CStr2. In VB, Nothing compares equal to "", so a null value skips this
            ' block.
            If numeroExterior <> "" Then
                If contenido.ToString <> "" Then .Append(", ")
                .Append(numeroExterior.Trim.ToString)
            End If
            If Utilities.CStr2(numeroInterior, "") <> "" Then
                If contenido.ToString <> "" Then .Append("/")
                .Append(numeroInterior.Trim.ToString)
            End If
            If Utilities.CStr2(colonia, "") <> "" Then
                If contenido.ToString <> "" Then .Append(", ")
                .Append(colonia.Trim.ToString)
            End If
            If Utilities.CStr2(codigoPostal, "") <> "" Then
                If contenido.ToString <> "" Then .Append(", ")
                .Append(codigoPostal.Trim.ToString)
            End If
            If Utilities.CStr2(localidad, "") <> "" Then
                If contenido.ToString <> "" Then .Append(", ")
                .Append(localidad.Trim.ToString)
            End If
            If Utilities.CStr2(referencia, "") <> "" Then
                If contenido.ToString <> "" Then .Append(", ")
                .Append(referencia.Trim.ToString)
            End If
            If Utilities.CStr2(municipio, "") <> "" Then
                If contenido.ToString <> "" Then .Append(", ")
                .Append(municipio.Trim.ToString)
            End If
            If Utilities.CStr2(estado, "") <> "" Then
                If contenido.ToString <> "" Then .Append(", ")
                .Append(estado.Trim.ToString)
            End If
            If Utilities.CStr2(pais, "") <> "" Then
                If contenido.ToString <> "" Then .Append(", ")
                .Append(pais.Trim.ToString)
            End If
            If Utilities.CStr2(telefono, "") <> "" Then
                ' AppendLine adds the line break even when no address part was written, so a
                ' phone-only address starts with a line break.
                .AppendLine()
                .Append("Tel. ")
                .Append(telefono)
            End If
        End With

        Return contenido.ToString

    End Function

    ''' <summary>
    ''' Adds five single-space cells, one full blank row in a five-column table, using the concepts
    ''' background color; PDFLayout and its Conceptos section must be set.
    ''' </summary>
    Private Sub AddEmptyConcepto(ByRef pdfTable As PdfPTable, ByVal border As Integer)

        pdfTable.AddCell(TextCell(" ", REGULAR, 7, LEFT, BLACK, PDFLayout.Conceptos.ColorFondo, border, 1, GRAY, 2, 0, 2, 2, 1))
        pdfTable.AddCell(TextCell(" ", REGULAR, 7, LEFT, BLACK, PDFLayout.Conceptos.ColorFondo, border, 1, GRAY, 2, 0, 2, 2, 1))
        pdfTable.AddCell(TextCell(" ", REGULAR, 7, LEFT, BLACK, PDFLayout.Conceptos.ColorFondo, border, 1, GRAY, 2, 0, 2, 2, 1))
        pdfTable.AddCell(TextCell(" ", REGULAR, 7, LEFT, BLACK, PDFLayout.Conceptos.ColorFondo, border, 1, GRAY, 2, 0, 2, 2, 1))
        pdfTable.AddCell(TextCell(" ", REGULAR, 7, LEFT, BLACK, PDFLayout.Conceptos.ColorFondo, border, 1, GRAY, 2, 0, 2, 2, 1))

    End Sub

    ''' <summary>
    ''' Accepts "#RRGGBB" or bare "RRGGBB"; any other length, or any non-hex digit, throws. For
    ''' example, "4682B4" becomes "#4682B4", while "#12345" keeps its length of six and fails the
    ''' length-seven check. A null input fails when Length is read.
    ''' </summary>
    Private Function GetColor(ByVal htmlColor As String) As BaseColor

        Dim httpColor As String = htmlColor

        If httpColor.Length < 6 Then Throw New Exception("HTML Color inválido.")
        If httpColor.Length = 6 AndAlso Utilities.Left2(httpColor, 1) <> "#" Then httpColor = "#" & httpColor
        If httpColor.Length <> 7 Then Throw New Exception("HTML Color inválido.")

        If Not Regex.IsMatch(Utilities.Right2(httpColor, 6), "^[a-fA-F0-9]+$") Then Throw New Exception("HTML Color inválido.")

        ' ColorTranslator.FromHtml gives a System.Drawing.Color, which BaseColor wraps for
        ' iTextSharp.
        Return New BaseColor(System.Drawing.ColorTranslator.FromHtml(httpColor))

    End Function

    ''' <summary>
    ''' Widths are relative proportions; without them the table has one column spanning the whole
    ''' width, for example NewPdfTable(572) for a full-width table between the margins.
    ''' </summary>
    Public Function NewPdfTable(ByVal totalWidth As Single, Optional ByVal widths As Single() = Nothing, Optional ByVal spacingBefore As Single = 0.0F, Optional ByVal spacingAfter As Single = 0.0F, Optional ByVal keepTogether As Boolean = False) As PdfPTable

        If widths Is Nothing Then
            widths = New Single() {totalWidth}
        End If

        Dim pdfTable As New PdfPTable(widths)

        With pdfTable
            .TotalWidth = totalWidth
            ' LockedWidth makes TotalWidth an absolute size in points instead of a percentage of
            ' the page.
            .LockedWidth = True
            .DefaultCell.Border = iTextSharp.text.Rectangle.NO_BORDER
            .SpacingBefore = spacingBefore
            .SpacingAfter = spacingAfter
            .KeepTogether = keepTogether       ' No separar en dos páginas
            ' With SplitLate off and SplitRows on, a row that does not fit starts on the current
            ' page and continues on the next, instead of the whole row moving to the next page.
            .SplitLate = False
            .SplitRows = True
        End With

        Return pdfTable

    End Function

#End Region

End Class
