Imports CALNOFEN.DescargaDesk.CFDI3_3
Imports CALNOFEN.DescargaDesk.CFDI4_0
Imports iTextSharp.text.pdf
Imports P = DescargaDesk.Tests.PrincipalTests

''' <summary>
''' El PDF y el reporte de conceptos de CFDI 4.0 y 3.3, desde la ventana principal, y las reglas en
''' que descansan: un comprobante con complemento, uno con addenda, uno sin nada, uno con una parte
''' cuya clave no está en el catálogo y, en 4.0, uno con dos complementos que cabe en una página.
''' </summary>
<Collection("Servidor")>
Public Class PDFReporteTests
    ''' <summary>
    ''' The fixture shared by the "Servidor" collection. Its Datos folder supplies the sample CFDI
    ''' files read by Datos and the template and logo passed to the PDF generators.
    ''' </summary>
    Private ReadOnly servidor As ServidorFixture
    ''' <summary>
    ''' B1 is the UUID stamped in B1.xml (checked further down). The 3.3 tests expect B4's PDF to
    ''' contain CANCELADO and B1's not to.
    ''' </summary>
    Const B1 As String = "C999C3EC-3BFD-573B-8852-077584717D81", B4 As String = "771B79F5-C095-59C5-8124-3C221AE34636"
    ''' <summary>
    ''' Replaces "&lt;/cfdi:Impuestos&gt;&lt;/cfdi:Concepto&gt;", so a cfdi:Parte element is added
    ''' right after the concept's taxes. The tests then look for its Descripcion "Teclado" in the
    ''' generated PDF.
    ''' </summary>
    Const PARTE As String = "</cfdi:Impuestos><cfdi:Parte ClaveProdServ=""43211706"" Cantidad=""1"" Descripcion=""Teclado""/></cfdi:Concepto>"

    Public Sub New(servidor As ServidorFixture)
        Me.servidor = servidor
        ' The constructor runs before every test, so each test starts without a config file and
        ' must register its output folders again through P.Carpeta.
        servidor.Reiniciar()
    End Sub

    ''' <summary>El texto de las páginas de un PDF (iTextSharp escribe el texto de sus fuentes base tal cual).</summary>
    Private Shared Function TextoPDF(bytes As Byte()) As String
        ' Reads the PDF from memory. Pages are numbered from 1, which is why the range below
        ' starts at 1 and counts NumberOfPages.
        Dim r As New PdfReader(bytes)
        ' Decodes each page's raw content stream, not extracted text, and joins all pages. A
        ' phrase is found only where the stream holds it as one contiguous run of bytes.
        Return String.Concat(Enumerable.Range(1, r.NumberOfPages).Select(Function(i) Text.Encoding.GetEncoding(1252).GetString(r.GetPageContent(i))))
    End Function

    Private Function Datos(archivo As String) As String
        ' Returns the XML as text so the tests can edit it with Replace before parsing it.
        Return File.ReadAllText(Path.Combine(servidor.Datos, "cfdi", archivo))
    End Function

    Private Function PDF(version As String, inicio As Date, fin As Date, ParamArray uuids As String()) As Dictionary(Of String, String)
        ' A new temporary folder is registered under RutaPDF, so the listing at the end sees only
        ' the files this click produced.
        Dim dir = P.Carpeta("RutaPDF")
        Dim frm = servidor.Sesion()
        ' The period and version are set first, so the rows for the UUIDs exist before they are
        ' marked.
        P.Filtrar(frm, inicio, fin, version)
        P.Marcar(frm, uuids)
        frm.btnPDF.PerformClick() : P.Esperar(frm)
        ' Keys are file names and values are decoded page contents. This assumes every file in the
        ' folder is a PDF from this run.
        Return Directory.GetFiles(dir).ToDictionary(Function(f) Path.GetFileName(f), Function(f) TextoPDF(File.ReadAllBytes(f)))
    End Function

    <Fact>
    Public Sub PDF40DeLasFilasMarcadasYCanceladoEnElCancelado()
        HiloUI.Ejecutar(Sub()
            Dim pdfs = PDF("4.0", New Date(2024, 3, 1), New Date(2024, 3, 31), P.A101, P.A106)
            ' Only the two marked rows produce files, named folio_UUID.pdf, e.g. "A101_" followed
            ' by A101's UUID.
            Assert.Equal({"A101_" & P.A101 & ".pdf", "A106_" & P.A106 & ".pdf"}, pdfs.Keys.OrderBy(Function(k) k))
            Assert.Contains("DEMOSTRACIONES DEL NORTE", pdfs("A101_" & P.A101 & ".pdf"))
            Assert.DoesNotContain("CANCELADO", pdfs("A101_" & P.A101 & ".pdf"))
            Assert.Contains("CANCELADO", pdfs("A106_" & P.A106 & ".pdf"))
        End Sub)
    End Sub

    <Fact>
    Public Sub PDF33DeLasFilasMarcadasYCanceladoEnElCancelado()
        HiloUI.Ejecutar(Sub()
            ' For 3.3 only the count and the UUID suffix are checked; the prefix before the UUID
            ' is not asserted.
            Dim pdfs = PDF("3.3", New Date(2022, 6, 1), New Date(2022, 6, 30), B1, B4)
            Assert.Equal(2, pdfs.Count)
            Assert.DoesNotContain("CANCELADO", pdfs.Single(Function(p) p.Key.EndsWith(B1 & ".pdf")).Value)
            Assert.Contains("CANCELADO", pdfs.Single(Function(p) p.Key.EndsWith(B4 & ".pdf")).Value)
        End Sub)
    End Sub

    <Fact>
    Public Sub Reporte40Y33TienenUnBloquePorComprobanteYPidenSeleccion()
        HiloUI.Ejecutar(Sub()
            Dim dir = P.Carpeta("RutaReporte")
            Dim frm = servidor.Sesion(), dlg = servidor.Dlg
            P.Filtrar(frm, New Date(2024, 3, 1), New Date(2024, 3, 31), "4.0")
            ' With no UUIDs, every row's checkbox becomes False. The report click must then only
            ' show the selection prompt.
            P.Marcar(frm)
            frm.tsmiReporteConceptosFacturados.PerformClick() : P.Esperar(frm)
            Assert.True(dlg.Recibido("Seleccione los registros para el reporte."))
            P.Marcar(frm, P.A101, P.A111)
            frm.tsmiReporteConceptosFacturados.PerformClick() : P.Esperar(frm)
            ' Read as code page 1252. The file is deleted next, so the Single() calls for the 3.3
            ' report see only the new file.
            Dim reporte40 = File.ReadAllText(Directory.GetFiles(dir).Single(), Text.Encoding.GetEncoding(1252))
            File.Delete(Directory.GetFiles(dir).Single())
            P.Filtrar(frm, New Date(2022, 6, 1), New Date(2022, 6, 30), "3.3")
            P.Marcar(frm, B1)
            frm.tsmiReporteConceptosFacturados.PerformClick() : P.Esperar(frm)
            Dim reporte33 = File.ReadAllText(Directory.GetFiles(dir).Single(), Text.Encoding.GetEncoding(1252))
            ' The name is "Reporte_" followed by exactly 14 digits and ".csv".
            Assert.Matches("Reporte_\d{14}\.csv", Path.GetFileName(Directory.GetFiles(dir).Single()))
            ' Multiline lets ^ match at each line start, so two header lines mean one block for
            ' each of A101 and A111.
            Assert.Equal(2, Text.RegularExpressions.Regex.Matches(reporte40, "^Folio,UUID,Fecha", Text.RegularExpressions.RegexOptions.Multiline).Count)
            Assert.Contains("101," & P.A101 & ",", reporte40)
            Assert.Contains(",Descripción,Precio Unitario,Importe", reporte40)
            Assert.Equal(1, Text.RegularExpressions.Regex.Matches(reporte33, "^Folio,UUID,Fecha", Text.RegularExpressions.RegexOptions.Multiline).Count)
            Assert.Contains(B1, reporte33)
        End Sub)
    End Sub

    <Fact>
    Public Sub PDF40ConComplementoConAddendaYSinNada()
        ' These calls bypass the window and pass the template and logo bytes straight to the
        ' generators.
        Dim plantilla = File.ReadAllBytes(Path.Combine(servidor.Datos, "sucursales", "plantilla_azul.pdf"))
        Dim logo = File.ReadAllBytes(Path.Combine(servidor.Datos, "sucursales", "logo_azul.png"))
        ' The second argument is the addenda XML; an empty string means the voucher has none.
        Dim pago = Comprobante40.LoadFromXml(Datos("P1.xml"), "")
        Assert.NotNull(pago.Complemento.Pagos)
        Dim conAddenda = Comprobante40.LoadFromXml(Datos("A111.xml"), Datos("A111_addenda.xml"))
        Assert.Equal("Factura de equipo", conAddenda.Addenda.TituloPersonalizado)
        Dim sinNada = Comprobante40.LoadFromXml(Datos("A101.xml"), "")
        Assert.Null(sinNada.Addenda)
        Assert.Contains(P.A101, sinNada.Complemento.TimbreFiscalDigital.UUID)
        ' "Fecha de Pago" only appears through the payments complement, so its absence below shows
        ' that A101 has no such complement.
        Assert.Contains("Fecha de Pago", TextoPDF(Utilities.GenerarPDF40(pago, False, plantilla, logo)))
        Assert.Contains("Factura de equipo", TextoPDF(Utilities.GenerarPDF40(conAddenda, False, plantilla, logo)))
        Dim texto = TextoPDF(Utilities.GenerarPDF40(sinNada, False, plantilla, logo))
        Assert.DoesNotContain("Factura de equipo", texto)
        Assert.DoesNotContain("Fecha de Pago", texto)
        Dim conParte = Comprobante40.LoadFromXml(Datos("A101.xml").Replace("</cfdi:Impuestos></cfdi:Concepto>", PARTE), "")
        Assert.Contains("Teclado", TextoPDF(Utilities.GenerarPDF40(conParte, False, plantilla, logo)))
        ' Inserts two complements at the start of cfdi:Complemento: one legend and one local tax
        ' transfer of 64.00. The PDF must still be a single page.
        Dim dosComplementos = Comprobante40.LoadFromXml(Datos("A101.xml").Replace("<cfdi:Complemento>", "<cfdi:Complemento>" &
            "<leyendasFisc:LeyendasFiscales xmlns:leyendasFisc=""http://www.sat.gob.mx/leyendasFiscales"" version=""1.0""><leyendasFisc:Leyenda textoLeyenda=""Leyenda fiscal""/></leyendasFisc:LeyendasFiscales>" &
            "<implocal:ImpuestosLocales xmlns:implocal=""http://www.sat.gob.mx/implocal"" version=""1.0"" TotaldeRetenciones=""0.00"" TotaldeTraslados=""64.00""><implocal:TrasladosLocales ImpLocTrasladado=""ISH"" TasadeTraslado=""2.00"" Importe=""64.00""/></implocal:ImpuestosLocales>"), "")
        Assert.Equal(1, New PdfReader(Utilities.GenerarPDF40(dosComplementos, False, plantilla, logo)).NumberOfPages)
    End Sub

    <Fact>
    Public Sub PDF33ConComplementoConAddendaYSinNada()
        Dim plantilla = File.ReadAllBytes(Path.Combine(servidor.Datos, "sucursales", "plantilla_azul.pdf"))
        Dim logo = File.ReadAllBytes(Path.Combine(servidor.Datos, "sucursales", "logo_azul.png"))
        ' B3 carries local taxes, and its PDF is expected to contain the ISH transfer.
        Dim locales = Comprobante33.LoadFromXml(Datos("B3.xml"), "")
        Assert.NotNull(locales.Complemento.ImpuestosLocales)
        ' Uses the byte-array loader for both the voucher and the addenda, so both loading paths
        ' are covered.
        Dim conAddenda = Comprobante33.LoadFromBytes(File.ReadAllBytes(Path.Combine(servidor.Datos, "cfdi", "B2.xml")), File.ReadAllBytes(Path.Combine(servidor.Datos, "cfdi", "B2_addenda.xml")))
        Assert.NotNull(conAddenda.Addenda)
        Dim sinNada = Comprobante33.LoadFromXml(Datos("B1.xml"), "")
        Assert.Null(sinNada.Addenda)
        Assert.Equal(B1, sinNada.Complemento.TimbreFiscalDigital.UUID)
        Assert.Contains("ISH", TextoPDF(Utilities.GenerarPDF(locales, False, plantilla, logo)))
        Assert.Contains(conAddenda.Addenda.TituloPersonalizado, TextoPDF(Utilities.GenerarPDF(conAddenda, False, plantilla, logo)))
        ' The addenda's own title is the marker, so this check does not depend on the literal text
        ' in B2_addenda.xml.
        Assert.DoesNotContain(conAddenda.Addenda.TituloPersonalizado, TextoPDF(Utilities.GenerarPDF(sinNada, False, plantilla, logo)))
        Dim conParte = Comprobante33.LoadFromXml(Datos("B1.xml").Replace("</cfdi:Impuestos></cfdi:Concepto>", PARTE), "")
        Assert.Contains("Teclado", TextoPDF(Utilities.GenerarPDF(conParte, False, plantilla, logo)))
    End Sub

End Class
