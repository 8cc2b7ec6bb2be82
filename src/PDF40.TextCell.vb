' Builds one styled iTextSharp table cell from a text string and optional layout settings.
' Out-of-range arguments are first reset to defaults, then a font is chosen from the class-level
' FontName setting. The text is then wrapped in a Phrase inside a PdfPCell. Colours arrive as
' strings and are converted with GetColor, except in the special Arial branch.
Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports CALNOFEN.CommonTypes


Imports System.Data.SqlClient

Imports System.Drawing.Color

Partial Public Class PDF40


    Public Function TextCell(ByVal text As String, Optional ByVal horizontalAlignment As Integer = Element.ALIGN_LEFT, Optional ByVal fontSize As Single = 7.0F, Optional ByVal fontStyle As Integer = Font.NORMAL, Optional ByVal foreColor As String = BLACK, Optional ByVal backgroundColor As String = WHITE, Optional ByVal border As Integer = Rectangle.NO_BORDER, Optional borderWidth As Integer = 1, Optional borderColor As String = GRAY, Optional ByVal paddingLeft As Single = 2.0F, Optional ByVal paddingTop As Single = 0.0F, Optional ByVal paddingRight As Single = 2.0F, Optional ByVal paddingBottom As Single = 2.0F, Optional ByVal colSpan As Integer = 1) As PdfPCell
        ' Only left, centre and right are accepted, so justified (3) falls back to left.
        If horizontalAlignment < Element.ALIGN_LEFT OrElse horizontalAlignment > Element.ALIGN_RIGHT Then horizontalAlignment = Element.ALIGN_LEFT
        ' Only normal (0) and bold (1) pass; italic (2) or bold-italic (3) become normal.
        If fontStyle < Font.NORMAL OrElse fontStyle > Font.BOLD Then fontStyle = Font.NORMAL
        If foreColor = "" Then foreColor = BLACK
        If backgroundColor = "" Then backgroundColor = WHITE
        ' Codes below no-border or above ALLBORDERS reset to no border.
        If border < Rectangle.NO_BORDER OrElse border > ALLBORDERS Then border = Rectangle.NO_BORDER
        ' Width is limited to 0 or 1; a request of 2 becomes 1.
        If borderWidth < 0 OrElse borderWidth > 1 Then borderWidth = 1
        If borderColor = "" Then borderColor = GRAY
        ' Negative paddings are raised to zero, one side at a time.
        If paddingLeft < 0.0F Then paddingLeft = 0.0F
        If paddingTop < 0.0F Then paddingTop = 0.0F
        If paddingRight < 0.0F Then paddingRight = 0.0F
        If paddingBottom < 0.0F Then paddingBottom = 0.0F
        ' A span below 1 would be meaningless, so 0 or negatives become a single column.
        If colSpan < 1 Then colSpan = 1
        Dim f As Font = Nothing
        ' FontName is shared class state, so the caller sets it before building cells. Unknown
        ' values fall to micross.ttf under Utilities.PdfPath.
        Select Case FontName
            Case FuentePDFBasic.ARIAL
                f = FontFactory.GetFont(Utilities.PdfPath & "arial.ttf", fontSize, fontStyle, GetColor(foreColor))
            Case FuentePDFBasic.MYRIAD
                f = FontFactory.GetFont(Utilities.PdfPath & "myriad.ttf", fontSize, fontStyle, GetColor(foreColor))
            Case FuentePDFBasic.HELVETICA
                f = FontFactory.GetFont(Utilities.PdfPath & "helvetica.ttf", fontSize, fontStyle, GetColor(foreColor))
            Case FuentePDFBasic.FUTURA
                f = FontFactory.GetFont(Utilities.PdfPath & "futura.ttf", fontSize, fontStyle, GetColor(foreColor))
            Case FuentePDFBasic.ROCKWELL
                f = FontFactory.GetFont(Utilities.PdfPath & "rockwell.ttf", fontSize, fontStyle, GetColor(foreColor))
            Case FuentePDFBasic.ARIAL_ESPECIAL
                ' Identity-H with embedding lets this font print characters outside the
                ' single-byte encodings. It reads the system Arial.
                Dim bf As iTextSharp.text.pdf.BaseFont = iTextSharp.text.pdf.BaseFont.CreateFont("c:\windows\fonts\arial.ttf", "Identity-H", True)
                f = New iTextSharp.text.Font(bf, fontSize, fontStyle)
                ' Black is never applied here, so the font keeps its own colour.
                If foreColor <> BLACK Then
                    ' FromHtml needs a leading "#" for hex, so "FF0000" becomes "#FF0000" before
                    ' the red, green and blue parts are read.
                    If foreColor.Length = 6 AndAlso Utilities.Left2(foreColor, 1) <> "#" Then foreColor = "#" & foreColor
                    f.SetColor(System.Drawing.ColorTranslator.FromHtml(foreColor).R, System.Drawing.ColorTranslator.FromHtml(foreColor).G, System.Drawing.ColorTranslator.FromHtml(foreColor).B)
                End If
            Case Else
                f = FontFactory.GetFont(Utilities.PdfPath & "micross.ttf", fontSize, fontStyle, GetColor(foreColor))
        End Select
        Dim p As New Phrase(text, f)
        Dim c As New PdfPCell(p)
        With c
            ' A white background is left unset, so the cell gets no fill instead of a painted
            ' white box.
            If backgroundColor = WHITE Then
                .BackgroundColor = Nothing
            Else
                .BackgroundColor = GetColor(backgroundColor)
            End If
            .Border = border
            .BorderWidth = borderWidth
            .BorderColor = GetColor(borderColor)
            .HorizontalAlignment = horizontalAlignment
            ' Vertical alignment is fixed at middle and cannot be chosen by the caller.
            .VerticalAlignment = Element.ALIGN_MIDDLE
            .PaddingLeft = paddingLeft
            .PaddingTop = paddingTop
            .PaddingRight = paddingRight
            .PaddingBottom = paddingBottom
            .Colspan = colSpan
        End With
        Return c
    End Function

End Class
