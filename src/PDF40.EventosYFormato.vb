' Decorates each page of an iTextSharp PDF and stores per-section format settings as XML.
' PdfEventHandler must see OnOpenDocument first, because it captures the writer's direct content
' and creates one small template that later events share. On each page start it can stamp the
' first page of a template PDF. At each page end it draws the footer text, the "Page N of" label,
' an optional image and an optional rotated watermark. On close it writes the total page count
' into the shared template, so every page shows the final total. InfoFormatoPDF builds default
' SectionLayout values and converts them to and from XML with XmlSerializer.
Imports itextsharp.text
Imports itextsharp.text.pdf
Imports itextsharp.text.html
Imports itextsharp.text.xml
Imports Bytescout.BarCode
Imports System.IO
Imports System.Text
Imports System.Xml.Serialization
Imports System.Xml

Partial Public Class PDF40

    Public Class PdfEventHandler
        Inherits PdfPageEventHelper

        ''' <summary>
        ''' An empty string makes OnEndPage print a fixed CFDI notice in the language chosen by Lang
        ''' instead.
        ''' </summary>
        Public Property BottomCenterText As String = ""
        ''' <summary>
        ''' Bytes of a PDF whose first page is drawn at the origin of the direct content at the
        ''' start of every page.
        ''' </summary>
        Public Property TemplateBytes As Byte() = Nothing
        ''' <summary>
        ''' Image bytes drawn at (10,10) and scaled to fit 40x40 points in every footer.
        ''' </summary>
        Public Property BottomImage As Byte() = Nothing
        ''' <summary>
        ''' OnEndPage replaces this property with the Utilities.Left2(…, 24) result, so the value
        ''' read back after a page can differ from the one assigned.
        ''' </summary>
        Public Property WaterMarkText As String = ""
        ''' <summary>
        ''' SPA selects the Spanish footer strings; any other value selects English.
        ''' </summary>
        Public Property Lang As Integer = LangSel.SPA

        Private Property _cb As PdfContentByte
        ''' <summary>
        ''' Created once and placed on every page, so a single write at close appears in all
        ''' footers.
        ''' </summary>
        Private Property _template As PdfTemplate

        ''' <summary>
        ''' Declared as Object, so calls such as GetWidthPoint on these fonts are resolved late.
        ''' </summary>
        Private Property _FontN As Object = BaseFont.CreateFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
        Private Property _FontB As Object = BaseFont.CreateFont(BaseFont.HELVETICA_BOLD, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)

        ''' <summary>
        ''' Used both to measure and to draw the footer strings, so the computed positions match the
        ''' drawn text.
        ''' </summary>
        Private Const FOOTER_FONT_SIZE As Single = 8

        Public Overrides Sub OnOpenDocument(writer As PdfWriter, doc As Document)
            _cb = writer.DirectContent
            ' The 10x20 point box only has to hold the page-count digits.
            _template = _cb.CreateTemplate(10, 20)
        End Sub

        Public Overrides Sub OnStartPage(writer As PdfWriter, doc As Document)
            If TemplateBytes IsNot Nothing Then
                ' A new reader is opened for every page, and only its page 1 is imported.
                Dim readerTmp As PdfReader = New PdfReader(TemplateBytes)
                Dim importedPage2 As PdfImportedPage = writer.GetImportedPage(readerTmp, 1)
                _cb.AddTemplate(importedPage2, 0, 0)
            End If
        End Sub

        Public Overrides Sub OnCloseDocument(writer As PdfWriter, doc As Document)
            With _template
                .BeginText()
                ' Set text color and font 
                .SetRGBColorFill(0, 0, 0)
                .SetFontAndSize(_FontN, FOOTER_FONT_SIZE)
                ' Total Number of Pages.
                .ShowText((writer.PageNumber - 1).ToString())
                .EndText()
            End With
        End Sub

        Public Overrides Sub OnEndPage(writer As PdfWriter, doc As Document)
            ' For page 2 in Spanish this builds "Página 2 de ". The trailing space separates it
            ' from the total, and len is its width in points.
            Dim pageN As String = IIf(Lang = LangSel.SPA, "Página ", "Page ") & writer.PageNumber & IIf(Lang = LangSel.SPA, " de ", " of ")
            Dim len As Single = _FontN.GetWidthPoint(pageN, FOOTER_FONT_SIZE)

            Dim pageText As String = ""

            If BottomCenterText = "" Then
                pageText = IIf(Lang = LangSel.SPA, "Este documento es una representación impresa de un CFDI.", "This document is a printed representation of a CFDI.")
            Else
                pageText = BottomCenterText
            End If

            ' 286 is used as the horizontal center. Text 200 points wide starts at 286 - 100 =
            ' 186, and the result is stored as a whole number because the variable is Integer.
            Dim iOffsetCenter As Integer = 286.0 - _FontN.GetWidthPoint(pageText, FOOTER_FONT_SIZE) / 2
            ' The label is drawn from 585 - len so that it ends exactly at 585, where the count
            ' template is placed.
            Dim footerX = 585
            Dim footerY = 10

            With _cb

                If BottomImage IsNot Nothing Then
                    Dim imgQR As Image

                    imgQR = Image.GetInstance(BottomImage)
                    With imgQR
                        .SetAbsolutePosition(10, 10)
                        ' The absolute position is the lower-left corner, so scaling keeps the
                        ' image anchored at (10,10).
                        .ScaleToFit(40, 40)
                    End With

                    _cb.AddImage(imgQR)
                End If

                ' Write starting the bottom line of the page
                .BeginText()
                ' Set text color and font 
                .SetRGBColorFill(0, 0, 0)
                .SetFontAndSize(_FontN, FOOTER_FONT_SIZE)
                ' Position in the center of the page.
                .SetTextMatrix(iOffsetCenter, footerY)
                ' Write the text
                .ShowText(pageText)
                ' Write starting the bottom line of the page
                ' Set text color and font 
                .SetFontAndSize(_FontN, FOOTER_FONT_SIZE)
                ' Position at the right side of the page.
                .SetTextMatrix(footerX - len, footerY)
                ' Write the text
                .ShowText(pageN)

                If WaterMarkText <> "" Then

                    ' The watermark is drawn at size 100 and rotated, so long text is cut before
                    ' it is shown.
                    WaterMarkText = Utilities.Left2(WaterMarkText, 24)

                    ' Exact, case-sensitive match: only this value gets red at 0.7 opacity; all
                    ' other text gets dark gray at 0.4.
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

                ' Restores full opacity, so the count template placed next is drawn opaque rather
                ' than at the watermark's transparency.
                If WaterMarkText <> "" Then
                    Dim gFull As New PdfGState()
                    gFull.FillOpacity = 1.0F
                    .SetGState(gFull)
                End If

                ' Placed right after the "of" label; it stays empty until OnCloseDocument fills
                ' it.
                .AddTemplate(_template, footerX, footerY)

            End With
        End Sub
    End Class

    ''' <summary>
    ''' NombreFuente holds one of these names as text, not the number.
    ''' </summary>
    <Serializable()>
    Public Enum FuentePDFBasic
        ARIAL = 1
        MYRIAD = 2
        HELVETICA = 3
        FUTURA = 4
        ROCKWELL = 5
        ARIAL_ESPECIAL = 6
    End Enum

    <Serializable(), XmlRoot("InfoFormatoPDF")>
    Public Class InfoFormatoPDF

        Public Property Cabecera As SectionLayout
        Public Property ClienteDetalles As SectionLayout
        Public Property ComplementosEtiquetas As SectionLayout
        Public Property ComplementosEtiquetasTitulos As SectionLayout
        Public Property Conceptos As SectionLayout
        Public Property ConceptosTitulos As SectionLayout
        Public Property CBB As SectionLayout
        Public Property NombreFuente As String

        ''' <summary>
        ''' XmlSerializer calls this constructor before reading elements, so any section missing
        ''' from the XML keeps these defaults. The two title sections use white bold text on a black
        ''' background, and the header, client and CBB sections have no borders.
        ''' </summary>
        Public Sub New()

            Me.Cabecera = New SectionLayout() With {
                .ColorNegrita = BLACK,
                .ColorNormal = BLACK,
                .Bordes = False,
                .ColorBorde = GRAY,
                .ColorFondo = WHITE,
                .AlineacionElementoPrincipal = SectionLayout.OrientacionElemento.IZQUIERDA
            }

            Me.ClienteDetalles = New SectionLayout() With {
                .ColorNegrita = BLACK,
                .ColorNormal = BLACK,
                .Bordes = False,
                .ColorBorde = GRAY,
                .ColorFondo = WHITE,
                .AlineacionElementoPrincipal = SectionLayout.OrientacionElemento.IZQUIERDA
            }

            Me.ComplementosEtiquetas = New SectionLayout() With {
                .ColorNegrita = BLACK,
                .ColorNormal = BLACK,
                .Bordes = True,
                .ColorBorde = GRAY,
                .ColorFondo = WHITE,
                .AlineacionElementoPrincipal = SectionLayout.OrientacionElemento.IZQUIERDA
            }

            Me.ComplementosEtiquetasTitulos = New SectionLayout() With {
                .ColorNegrita = WHITE,
                .ColorNormal = BLACK,
                .Bordes = True,
                .ColorBorde = GRAY,
                .ColorFondo = BLACK,
                .AlineacionElementoPrincipal = SectionLayout.OrientacionElemento.IZQUIERDA
            }

            Me.Conceptos = New SectionLayout() With {
                .ColorNegrita = BLACK,
                .ColorNormal = BLACK,
                .Bordes = True,
                .ColorBorde = GRAY,
                .ColorFondo = WHITE,
                .AlineacionElementoPrincipal = SectionLayout.OrientacionElemento.IZQUIERDA
            }

            Me.ConceptosTitulos = New SectionLayout() With {
                .ColorNegrita = WHITE,
                .ColorNormal = BLACK,
                .Bordes = True,
                .ColorBorde = GRAY,
                .ColorFondo = BLACK,
                .AlineacionElementoPrincipal = SectionLayout.OrientacionElemento.IZQUIERDA
            }


            Me.CBB = New SectionLayout() With {
                .ColorNegrita = BLACK,
                .ColorNormal = BLACK,
                .Bordes = False,
                .ColorBorde = GRAY,
                .ColorFondo = WHITE,
                .AlineacionElementoPrincipal = SectionLayout.OrientacionElemento.IZQUIERDA
            }

            ' Stored as the enum member's name, "ARIAL".
            Me.NombreFuente = FuentePDFBasic.ARIAL.ToString
        End Sub

        ''' <summary>
        ''' Produces tab-indented XML with CRLF line breaks, and returns it as a string read back
        ''' from a UTF-8 memory stream.
        ''' </summary>
        Public Function GetXmlFromInfoFormatoPDF() As String
            Dim XmlWriterSettings As New XmlWriterSettings

            With XmlWriterSettings
                .Indent = True
                .IndentChars = Chr(9)
                .NewLineChars = Chr(13) + Chr(10)
                .NewLineHandling = System.Xml.NewLineHandling.Replace
            End With

            Dim strXml As String = ""

            Using msXml As New MemoryStream
                Using swXml As New StreamWriter(msXml, Encoding.UTF8)
                    Using writerXml As XmlWriter = XmlWriter.Create(swXml, XmlWriterSettings)
                        Dim serializerObj As New XmlSerializer(GetType(InfoFormatoPDF))
                        serializerObj.Serialize(writerXml, Me)
                        ' Rewinds the same stream the writer filled, so the reader starts at the
                        ' first byte of the serialized XML.
                        msXml.Position = 0
                        Using srXml As New StreamReader(msXml, Encoding.UTF8)
                            strXml = srXml.ReadToEnd()
                        End Using
                    End Using
                End Using
            End Using

            Return strXml
        End Function

        ''' <summary>
        ''' An empty string returns a default InfoFormatoPDF without parsing anything.
        ''' </summary>
        Public Shared Function GetInfoFormatoPdfFromXML(ByVal xml As String) As InfoFormatoPDF
            If xml <> "" Then
                Using rdrXML As New StringReader(xml)
                    Using tmpRdrXML As XmlTextReader = New XmlTextReader(rdrXML)
                        ' With no resolver, external entities and DTDs referenced by the input are
                        ' not fetched.
                        tmpRdrXML.XmlResolver = Nothing
                        Dim xmlSrlz As New XmlSerializer(GetType(InfoFormatoPDF))
                        Dim info As InfoFormatoPDF

                        ' Deserialize returns Object, which is converted implicitly; XML that does
                        ' not match the InfoFormatoPDF shape makes the serializer throw.
                        info = xmlSrlz.Deserialize(tmpRdrXML)

                        Return info
                    End Using
                End Using
            Else
                Return New InfoFormatoPDF()
            End If
        End Function

        ''' <summary>
        ''' Only Nothing yields defaults; any other array, including an empty one, is handed to the
        ''' serializer.
        ''' </summary>
        Public Shared Function GetInfoFormatoPdfFromXML(ByVal xmlBytes As Byte()) As InfoFormatoPDF
            Dim info As InfoFormatoPDF

            If xmlBytes Is Nothing Then
                info = New InfoFormatoPDF()
            Else
                Using rdrXML As New MemoryStream(xmlBytes)
                    rdrXML.Position = 0
                    Dim xmlSrlz As New XmlSerializer(GetType(InfoFormatoPDF))
                    info = xmlSrlz.Deserialize(rdrXML)
                End Using
            End If


            Return info
        End Function

    End Class

    ''' <summary>
    ''' The parameterless constructor lets XmlSerializer build instances, and properties absent from
    ''' the XML keep the defaults it sets.
    ''' </summary>
    <Serializable()> _
    Public Class SectionLayout

        <Serializable()>
        Public Enum OrientacionElemento
            IZQUIERDA = 1
            DERECHA = 2
        End Enum

        ''' <summary>
        ''' Colors are plain strings; this class only stores them and does not interpret them.
        ''' </summary>
        Public Property ColorNegrita As String
        Public Property ColorNormal As String
        Public Property Bordes As Boolean
        Public Property ColorBorde As String
        Public Property ColorFondo As String
        Public Property AlineacionElementoPrincipal As OrientacionElemento

        Public Sub New()
            Me.ColorNegrita = BLACK
            Me.ColorNormal = BLACK
            Me.Bordes = False
            Me.ColorBorde = GRAY
            Me.ColorFondo = WHITE
            Me.AlineacionElementoPrincipal = OrientacionElemento.IZQUIERDA
        End Sub
    End Class

    ''' <summary>
    ''' SPA is 0 and ENG is 1; PdfEventHandler.Lang defaults to SPA.
    ''' </summary>
    Public Enum LangSel
        SPA
        ENG
    End Enum

End Class
