' Stamps each page of an iTextSharp PDF with an optional background page, a centered footer line,
' a right-aligned "Page N of total" counter, an optional corner image and an optional diagonal
' watermark, and holds XML-serializable layout settings for the document's sections.
' PdfEventHandler takes the writer's direct content and creates a small template when the document
' opens. Each page end writes "Page N of " and places that template right after it. At close the
' template receives the final page count, so every page shows the same total. InfoFormatoPDF keeps
' one SectionLayout per section plus a font name and converts to and from XML, falling back to
' defaults when input is empty or missing.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Io
Imports System.Xml.Serialization
Imports System.Xml

Partial Public Class PDF33

    ''' <summary>
    ''' Page-event handler meant to be attached to a PdfWriter before the document opens, since
    ''' OnOpenDocument must run first to set _cb and _template, which the other handlers use.
    ''' </summary>
    Public Class PdfEventHandler
        Inherits PdfPageEventHelper

        ''' <summary>
        ''' When left empty, the footer shows a fixed CFDI notice in the language chosen by Lang.
        ''' </summary>
        Public Property BottomCenterText As String = ""
        ''' <summary>
        ''' Bytes of a PDF whose first page is drawn at the origin, unscaled, beneath every page's
        ''' content.
        ''' </summary>
        Public Property TemplateBytes As Byte() = Nothing
        ''' <summary>
        ''' Image bytes drawn in the lower-left corner at (10,10), scaled to fit within 40x40
        ''' points.
        ''' </summary>
        Public Property BottomImage As Byte() = Nothing
        ''' <summary>
        ''' Reassigned through Utilities.Left2 with a limit of 24 on each page end, so the shortened
        ''' value persists in this property.
        ''' </summary>
        Public Property WaterMarkText As String = ""
        ''' <summary>
        ''' 0 selects the Spanish footer strings; any other value selects English.
        ''' </summary>
        Public Property Lang As Integer = 0


        ' -----------------------------------------------------------
        ' se necesita un template para contar el total de paginas 
        ' se necesita espeficificar un ancho 
        ' se necesita un PdfContentByte para escribir el template 
        ' -----------------------------------------------------------
        Private Property _cb As PdfContentByte
        ''' <summary>
        ''' Template 10 wide and 20 tall, left empty while pages are written; every page references
        ''' this same object, so the count written into it at close appears on all pages.
        ''' </summary>
        Private Property _template As PdfTemplate


        Const FOOTER_FONT_SIZE As Single = 8.0F
        ''' <summary>
        ''' Non-embedded Helvetica with CP1252 encoding, regular for footer text and bold for the
        ''' watermark.
        ''' </summary>
        Private Property _FontN = BaseFont.CreateFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Private Property _FontB = BaseFont.CreateFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

        ' -----------------------------------------------------------
        Public Overrides Sub OnOpenDocument(ByVal writer As PdfWriter, ByVal doc As Document)
            _cb = writer.DirectContent
            _template = _cb.CreateTemplate(10, 20) ' ancho y alto del template
        End Sub

        ' -----------------------------------------------------------
        Public Overrides Sub OnStartPage(ByVal writer As PdfWriter, ByVal doc As Document)

            ''  aqui se agrega el template de fondo a cada pagina
            If TemplateBytes IsNot Nothing Then
                ' A new reader is created on every page start; drawing before the page's own
                ' content keeps the background underneath it.
                Dim pdfReader As New PdfReader(TemplateBytes)
                Dim importPage1 As PdfImportedPage = writer.GetImportedPage(pdfReader, 1)
                _cb.AddTemplate(importPage1, 0, 0)
            End If

        End Sub

        ' -----------------------------------------------------------
        Public Overrides Sub OnCloseDocument(ByVal writer As PdfWriter, ByVal doc As Document)
            ' -----------------------------------------------------------
            With _template
                .BeginText()
                .SetRGBColorFill(0, 0, 0)
                .SetFontAndSize(_FontN, FOOTER_FONT_SIZE)
                ' At close the writer's page number is one past the last page written, so
                ' subtracting one gives the total, e.g. 3 after three pages.
                .ShowText(CStr(writer.PageNumber - 1))
                .EndText()
            End With
        End Sub

        ''' <summary>
        ''' Draws the footer, image and watermark on the page just finished, then places the shared
        ''' count template.
        ''' </summary>
        Public Overrides Sub OnEndPage(ByVal writer As PdfWriter, ByVal doc As Document)
            ' -----------------------------------------------------------
            Dim s As String = IIf(Lang = 0, "Página ", "Page ") & writer.PageNumber & IIf(Lang = 0, " de ", " of ")

            ' The width of "Page N of " lets the text be right-aligned so it ends exactly at
            ' x=585, where the count template begins.
            Dim len As Single = _FontN.GetWidthPoint(s, FOOTER_FONT_SIZE)
            ' -----------------------------------------------------------
            ' s = "Página 1 de ..."
            Dim s2 As String = ""
            If BottomCenterText = "" Then
                s2 = IIf(Lang = 0, "Este documento es una representación impresa de un CFDI.", "This document is a printed representation of a CFDI.")
            Else
                s2 = BottomCenterText
            End If
            Dim len2 = _FontN.GetWidthPoint(s2, FOOTER_FONT_SIZE)

            ' Centers the footer line on a 572-point span, e.g. a 200-point line gives 286 - 100 =
            ' 186.
            Dim footerTextX As Integer = (572 / 2) - (len2 / 2)
            Dim TextX2 As Integer = 585
            Dim TextY2 As Integer = 10
            With _cb

                If BottomImage IsNot Nothing Then
                    Dim jpg = Image.GetInstance(BottomImage)
                    With jpg
                        .SetAbsolutePosition(10, 10)
                        .ScaleToFit(40, 40)
                    End With
                    .AddImage(jpg)
                End If
                ' --------------------------------
                .BeginText()
                .SetRGBColorFill(0, 0, 0)
                .SetFontAndSize(_FontN, FOOTER_FONT_SIZE)
                .SetTextMatrix(footerTextX, TextY2)
                .ShowText(s2)

                .SetFontAndSize(_FontN, FOOTER_FONT_SIZE)
                ' Start x is 585 minus the width, e.g. a 38-point string starts at 547 and ends at
                ' 585.
                .SetTextMatrix(TextX2 - len, TextY2)
                .ShowText(s)


                If WaterMarkText <> "" Then
                    ' Shortened before drawing at size 100, which keeps the rotated text within a
                    ' bounded length.
                    WaterMarkText = Utilities.Left2(WaterMarkText, 24)

                    ' Only the exact text "CANCELADO" is drawn red at 0.7 opacity; any other text
                    ' is dark gray at 0.4.
                    If WaterMarkText = "CANCELADO" Then
                        Dim g As New PdfGState()
                        g.FillOpacity = 0.7F
                        .SetGState(g)
                        .SetColorFill(BaseColor.Red)
                        .SetFontAndSize(_FontB, 100)
                    Else
                        Dim g As New PdfGState()
                        g.FillOpacity = 0.4F
                        .SetGState(g)
                        .SetColorFill(BaseColor.DarkGray)
                        .SetFontAndSize(_FontB, 100)

                    End If
                    ' Centered on (350,400) and rotated 52 degrees, inside the same text block as
                    ' the footer.
                    .ShowTextAligned(PdfContentByte.ALIGN_CENTER, WaterMarkText, 350, 400, 52)

                End If

                .EndText()

                ' Opacity is restored to 1 after a watermark so the count template placed next is
                ' not drawn translucent.
                If WaterMarkText <> "" Then
                    Dim gFull As New PdfGState()
                    gFull.FillOpacity = 1.0F
                    .SetGState(gFull)
                End If
                ' --------------------------------
                .AddTemplate(_template, TextX2, TextY2)
            End With
        End Sub


    End Class

    ''' <summary>
    ''' Root element "InfoFormatoPDF"; properties start with these defaults, and the deserializer
    ''' replaces them when the XML supplies values.
    ''' </summary>
    <Serializable>
    <System.Xml.Serialization.XmlRoot("InfoFormatoPDF")>
    Public Class InfoFormatoPDF

        ''' <summary>
        ''' Header, client details and CBB have no borders; the complement, concept and title
        ''' sections have gray borders.
        ''' </summary>
        Public Property Cabecera As New SectionLayout With {.ColorNegrita = BLACK, .ColorNormal = BLACK, .Bordes = False, .ColorBorde = GRAY, .ColorFondo = WHITE, .AlineacionElementoPrincipal = SectionLayout.OrientacionElemento.IZQUIERDA}
        Public Property ClienteDetalles As New SectionLayout With {.ColorNegrita = BLACK, .ColorNormal = BLACK, .Bordes = False, .ColorBorde = GRAY, .ColorFondo = WHITE, .AlineacionElementoPrincipal = SectionLayout.OrientacionElemento.IZQUIERDA}
        Public Property ComplementosEtiquetas As New SectionLayout With {.ColorNegrita = BLACK, .ColorNormal = BLACK, .Bordes = True, .ColorBorde = GRAY, .ColorFondo = WHITE, .AlineacionElementoPrincipal = SectionLayout.OrientacionElemento.IZQUIERDA}
        ''' <summary>
        ''' Title sections use a black background with white bold text, the inverse of the body
        ''' sections.
        ''' </summary>
        Public Property ComplementosEtiquetasTitulos As New SectionLayout With {.ColorNegrita = WHITE, .ColorNormal = BLACK, .Bordes = True, .ColorBorde = GRAY, .ColorFondo = BLACK, .AlineacionElementoPrincipal = SectionLayout.OrientacionElemento.IZQUIERDA}
        Public Property Conceptos As New SectionLayout With {.ColorNegrita = BLACK, .ColorNormal = BLACK, .Bordes = True, .ColorBorde = GRAY, .ColorFondo = WHITE, .AlineacionElementoPrincipal = SectionLayout.OrientacionElemento.IZQUIERDA}
        Public Property ConceptosTitulos As New SectionLayout With {.ColorNegrita = WHITE, .ColorNormal = BLACK, .Bordes = True, .ColorBorde = GRAY, .ColorFondo = BLACK, .AlineacionElementoPrincipal = SectionLayout.OrientacionElemento.IZQUIERDA}
        Public Property CBB As New SectionLayout With {.ColorNegrita = BLACK, .ColorNormal = BLACK, .Bordes = False, .ColorBorde = GRAY, .ColorFondo = WHITE, .AlineacionElementoPrincipal = SectionLayout.OrientacionElemento.IZQUIERDA}
        ''' <summary>
        ''' Stored as the enum member's name ("ARIAL"), not its number.
        ''' </summary>
        Public Property NombreFuente As String = FuentePDFBasic.ARIAL.ToString()

        ''' <summary>
        ''' Serializes to tab-indented XML with CRLF line breaks, then rewinds the memory stream and
        ''' reads it back as UTF-8 text.
        ''' </summary>
        Public Function GetXmlFromInfoFormatoPDF() As String
            Dim mySetting As New XmlWriterSettings
            With mySetting
                .Indent = True
                .IndentChars = (vbTab)
                .NewLineChars = (vbCrLf)
                .NewLineHandling = NewLineHandling.Replace
            End With
            Dim mystr As String = ""
            Using mem As New System.IO.MemoryStream
                Using memwriter As New System.IO.StreamWriter(mem, System.Text.Encoding.UTF8)
                    Using w As System.Xml.XmlWriter = XmlWriter.Create(memwriter, mySetting)
                        Dim s As New XmlSerializer(GetType(InfoFormatoPDF))
                        s.Serialize(w, Me)
                        mem.Position = 0
                        Using reader As StreamReader = New StreamReader(mem, System.Text.Encoding.UTF8)
                            mystr = reader.ReadToEnd()
                        End Using
                    End Using
                End Using
            End Using
            Return mystr
        End Function

        ''' <summary>
        ''' Nothing compares equal to "" in VB, so both null and empty input return a default
        ''' instance.
        ''' </summary>
        Public Shared Function GetInfoFormatoPdfFromXML(xml As String) As InfoFormatoPDF
            Dim o As InfoFormatoPDF
            If xml <> "" Then
                Using reader As System.IO.StringReader = New System.IO.StringReader(xml)
                    Using n As XmlTextReader = New System.Xml.XmlTextReader(reader)
                        ' Clearing the resolver stops the reader from fetching external entities
                        ' or DTDs named in the XML.
                        n.XmlResolver = Nothing
                        Dim s As XmlSerializer = New XmlSerializer(GetType(InfoFormatoPDF))
                        o = CType(s.Deserialize(n), InfoFormatoPDF)
                    End Using
                End Using
            Else
                o = New InfoFormatoPDF()
            End If
            Return o
        End Function

        ''' <summary>
        ''' Null input returns defaults; otherwise the serializer reads the bytes directly and
        ''' detects their encoding.
        ''' </summary>
        Public Shared Function GetInfoFormatoPdfFromXML(xmlBytes As Byte()) As InfoFormatoPDF
            Dim o As InfoFormatoPDF
            If xmlBytes IsNot Nothing Then
                Using reader As System.IO.MemoryStream = New System.IO.MemoryStream(xmlBytes)
                    reader.Position = 0
                    Dim s As XmlSerializer = New XmlSerializer(GetType(InfoFormatoPDF))
                    o = CType(s.Deserialize(reader), InfoFormatoPDF)
                End Using
            Else
                Return New InfoFormatoPDF()
            End If
            Return o
        End Function

    End Class

    ''' <summary>
    ''' Colors are held as strings; border color and background apply only where the consumer reads
    ''' them.
    ''' </summary>
    <Serializable>
    Public Class SectionLayout

        Public Property ColorNegrita As String = BLACK
        Public Property ColorNormal As String = BLACK
        Public Property Bordes As Boolean = False
        Public Property ColorBorde As String = GRAY
        Public Property ColorFondo As String = WHITE
        Public Property AlineacionElementoPrincipal As OrientacionElemento = OrientacionElemento.IZQUIERDA


        ''' <summary>
        ''' Values start at 1, so an unset numeric 0 matches neither member.
        ''' </summary>
        <Serializable>
        Public Enum OrientacionElemento
            IZQUIERDA = 1
            DERECHA = 2
        End Enum
    End Class

    ''' <summary>
    ''' Numbered from 1; InfoFormatoPDF stores the member's name rather than this number.
    ''' </summary>
    <Serializable>
    Public Enum FuentePDFBasic
        ARIAL = 1
        MYRIAD = 2
        HELVETICA = 3
        FUTURA = 4
        ROCKWELL = 5
        ARIAL_ESPECIAL = 6
    End Enum

    ''' <summary>
    ''' Mirrors PdfEventHandler.Lang: SPA is 0, and ENG or any other nonzero value gives English
    ''' text.
    ''' </summary>
    Public Enum LangSel
        SPA = 0
        ENG = 1
    End Enum
End Class
