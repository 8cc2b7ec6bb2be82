' Models a withholding-and-payments document whose root element is Retenciones, mapping each part
' to XML elements and attributes so XmlSerializer can read and write it. LoadFromXml and
' LoadFromBytes build an instance from text or UTF-8 bytes. GetXml writes the instance back,
' picking namespace prefixes and extending schemaLocation from whichever complements are set, then
' moves the stamp's namespace declaration with Chilkat.Xml. GetOriginalString runs GetXml and
' passes its output through an XSLT stylesheet. LimpiarListas clears empty parts and
' AddIDs2RetencionesObjects numbers the withheld-tax entries; both change the instance in place,
' as GetXml does to schemaLocation.
Imports System.Xml.Serialization
Imports System.Xml
Imports System.IO
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography
Imports System.Text
Imports CALNOFEN.DescargaDesk.CFDI3_3

''' <summary>
''' Root type for serialization: XmlRoot fixes the element name and namespace that LoadFromXml
''' expects and GetXml writes, and the same namespace is given to the data-contract attribute.
''' </summary>
<Serializable(), XmlRoot("Retenciones", [Namespace]:="http://www.sat.gob.mx/esquemas/retencionpago/1"), System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://www.sat.gob.mx/esquemas/retencionpago/1")> Public Class Retenciones1
    Dim _fechaBase As Date = New Date(2010, 1, 1)

    Dim _ErroresValidacion As New System.Text.StringBuilder

    Private _Emisor As RetencionesEmisor
    Private _Receptor As RetencionesReceptor
    Private _Periodo As Periodo
    Private _Totales As Totales
    ''' <summary>
    ''' Backing fields for the root attributes; XmlSerializer leaves out any attribute whose string
    ''' is Nothing.
    ''' </summary>
    Private _Version, _FolioInt, _Sello, _NumCert, _Cert, _FechaExp, _CveRetenc, _DescRetenc As String
    Private _Complemento As RetencionesComplemento


    Public Sub New()
        ' XmlSerializer calls this parameterless constructor before it reads attributes, so a
        ' loaded document without a Version attribute keeps "1.0", while one that has the
        ' attribute overwrites it.
        Version = "1.0"
    End Sub
    ''' <summary>
    ''' XmlIgnore keeps this addenda out of both serialization and deserialization; it is carried
    ''' only in memory.
    ''' </summary>
    <XmlIgnore()> Public Property Addenda() As CALNOFEN.DescargaDesk.CFDI3_3.AddendaCFD
    <XmlElement("Emisor")> Public Property Emisor() As RetencionesEmisor
        Get
            Return _Emisor
        End Get
        Set(ByVal value As RetencionesEmisor)
            _Emisor = value
        End Set
    End Property
    <XmlElement("Receptor")> Public Property Receptor() As RetencionesReceptor
        Get
            Return _Receptor
        End Get
        Set(ByVal value As RetencionesReceptor)
            _Receptor = value
        End Set
    End Property
    <XmlElement("Periodo")> Public Property Periodo() As Periodo
        Get
            Return _Periodo
        End Get
        Set(ByVal value As Periodo)
            _Periodo = value
        End Set
    End Property

    <XmlElement("Totales")> Public Property Totales() As Totales
        Get
            Return _Totales
        End Get
        Set(ByVal value As Totales)
            _Totales = value
        End Set
    End Property
    <XmlAttribute("Version")> Public Property Version() As String
        Get
            Return _Version
        End Get
        Set(ByVal value As String)
            _Version = value
        End Set
    End Property
    <XmlAttribute("FolioInt")> Public Property FolioInt() As String
        Get
            Return _FolioInt
        End Get
        Set(ByVal value As String)
            _FolioInt = value
        End Set
    End Property
    <XmlAttribute("Sello")> Public Property Sello() As String
        Get
            Return _Sello
        End Get
        Set(ByVal value As String)
            _Sello = value
        End Set
    End Property
    <XmlAttribute("NumCert")> Public Property NumCert() As String
        Get
            Return _NumCert
        End Get
        Set(ByVal value As String)
            _NumCert = value
        End Set
    End Property
    <XmlAttribute("Cert")> Public Property Cert() As String
        Get
            Return _Cert
        End Get
        Set(ByVal value As String)
            _Cert = value
        End Set
    End Property
    ''' <summary>
    ''' The date is normalized twice: the setter stores it already rewritten with the pattern
    ''' yyyy-MM-ddTHH:mm:sszzz, and the getter passes the stored text through the same CDate2 and
    ''' Date2Str pair again.
    ''' </summary>
    <XmlAttribute()> Public Property FechaExp() As String
        Get
            ' Because the getter reformats on every read, the attribute XmlSerializer writes
            ' always goes through Date2Str with this pattern, ending in the zzz offset part.
            Return Utilities.Date2Str(Utilities.CDate2(_FechaExp), "yyyy-MM-ddTHH:mm:sszzz")
        End Get
        Set(ByVal value As String)
            _FechaExp = Utilities.Date2Str(Utilities.CDate2(value), "yyyy-MM-ddTHH:mm:sszzz")
        End Set
    End Property
    <XmlAttribute("CveRetenc")> Public Property CveRetenc() As String
        Get
            Return _CveRetenc
        End Get
        Set(ByVal value As String)
            _CveRetenc = value
        End Set
    End Property
    <XmlAttribute("DescRetenc")> Public Property DescRetenc() As String
        Get
            Return _DescRetenc
        End Get
        Set(ByVal value As String)
            _DescRetenc = value
        End Set
    End Property

    ''' <summary>
    ''' Without an XmlElement attribute this is written as a Complemento element in the root
    ''' namespace, which is why the stamp step in GetXml finds it as retenciones:Complemento.
    ''' </summary>
    Public Property Complemento() As RetencionesComplemento
        Get
            Return _Complemento
        End Get
        Set(ByVal value As RetencionesComplemento)
            _Complemento = value
        End Set
    End Property
    ''' <summary>
    ''' Kept out of the XML like Addenda; XmlSerializer neither reads nor writes it.
    ''' </summary>
    <XmlIgnore()> Public Property AddendaRetencion() As AddendaRetencion
    Private _schemaLocation As String
    ''' <summary>
    ''' Serialized as xsi:schemaLocation because its namespace is the XMLSchema-instance one
    ''' registered in GetXml; when it is Nothing the attribute is omitted. GetXml appends
    ''' namespace-location pairs to it on the instance itself.
    ''' </summary>
    <XmlAttribute(AttributeName:="schemaLocation", [Namespace]:="http://www.w3.org/2001/XMLSchema-instance")> Public Property schemaLocation As String
        Get
            Return _schemaLocation
        End Get
        Set(ByVal value As String)
            _schemaLocation = value
        End Set
    End Property


    ''' <summary>
    ''' Returns Nothing for any failure, such as malformed text or a root element with a different
    ''' name or namespace, so callers see no exception and no detail.
    ''' </summary>
    Public Shared Function LoadFromXml(xml As String) As Retenciones1
        Try
            Using sr As StringReader = New StringReader(xml)
                Using xmlTextPntReader As XmlTextReader = New XmlTextReader(sr)
                    ' With no resolver the reader does not fetch external resources such as DTDs
                    ' or external entities named in the input.
                    xmlTextPntReader.XmlResolver = Nothing
                    Dim serializer As XmlSerializer
                    serializer = New XmlSerializer(GetType(Retenciones1))
                    ' Deserialize returns Object; it is converted to Retenciones1 implicitly on
                    ' return.
                    Return serializer.Deserialize(xmlTextPntReader)
                End Using
            End Using
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    Public Shared Function LoadFromBytes(xmlBytes As Byte()) As Retenciones1
        Try
            ' Decodes the bytes as UTF-8 and hands the text to LoadFromXml; a decoding or parsing
            ' failure also yields Nothing.
            Return LoadFromXml(Encoding.UTF8.GetString(xmlBytes))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds the text that the XSLT stylesheet derives from the current state. GetXml runs first,
    ''' so its changes to schemaLocation happen on this path too.
    ''' </summary>
    Public Function GetOriginalString() As String
        Try
            Dim xstr As String = GetXml()
            Dim strXslFullPath As String = Utilities.XsltPath & "retencionpagov1.xslt"
            ' Checking the file first makes the error name the missing path; the exception is
            ' caught below, so the method then returns "".
            If Not File.Exists(strXslFullPath) Then
                Throw New Exception("Archivo " + strXslFullPath + " no encontrado.")
            End If
            Dim xslt As New System.Xml.Xsl.XslCompiledTransform()
            ' The stylesheet is loaded and compiled from disk on every call.
            xslt.Load(strXslFullPath)
            Using sw As New StringWriter()
                Using sr As New StringReader(xstr)
                    ' The transform reads an XPathDocument over the serialized text, takes no
                    ' argument list, and writes its text result into the StringWriter.
                    xslt.Transform(New XPath.XPathDocument(sr), Nothing, sw)
                End Using
                Return sw.ToString()
            End Using
        Catch ex As Exception
            ' Any failure, including the empty string GetXml returns after its own error, is
            ' handed to ErrHandler and the caller gets "" instead of an exception.
            Utilities.ErrHandler(ex, "")
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Serializes this instance to indented UTF-8 XML text, with fixed prefixes for the root and
    ''' xsi namespaces and extra prefixes only for complements that are present.
    ''' </summary>
    Public Function GetXml() As String
        Try
            ' The xsi prefix is always declared because the schemaLocation attribute below lives
            ' in the XMLSchema-instance namespace. The retenciones prefix names the elements, as
            ' the stamp step below looks them up.
            Dim namespaces As XmlSerializerNamespaces = New XmlSerializerNamespaces()
            With namespaces
                .Add("retenciones", "http://www.sat.gob.mx/esquemas/retencionpago/1")
                .Add("xsi", "http://www.w3.org/2001/XMLSchema-instance")
            End With
            ' For each complement that is set, its prefix is registered and its namespace and
            ' schema location are appended as a pair to schemaLocation. For example, with
            ' schemaLocation "A B" and Dividendos set, the value becomes "A B" followed by the
            ' dividendos namespace and its xsd location. The change stays on the instance after
            ' the call.
            If Me.Complemento IsNot Nothing Then
                ' XmlSerializer declares every registered prefix on the root element, so the tfd
                ' declaration starts out on the root; the Chilkat step below moves it.
                If Me.Complemento.TimbreFiscalDigital IsNot Nothing Then namespaces.Add("tfd", "http://www.sat.gob.mx/TimbreFiscalDigital")
                If Me.Complemento.Arrendamientoenfideicomiso IsNot Nothing Then
                    namespaces.Add("arrendamientoenfideicomiso", "http://www.sat.gob.mx/esquemas/retencionpago/1/arrendamientoenfideicomiso")
                    Me.schemaLocation = String.Format("{0} {1}", Me.schemaLocation, "http://www.sat.gob.mx/esquemas/retencionpago/1/arrendamientoenfideicomiso http://www.sat.gob.mx/esquemas/retencionpago/1/arrendamientoenfideicomiso/arrendamientoenfideicomiso.xsd")
                End If
                If Me.Complemento.Dividendos IsNot Nothing Then
                    namespaces.Add("dividendos", "http://www.sat.gob.mx/esquemas/retencionpago/1/dividendos")
                    Me.schemaLocation = String.Format("{0} {1}", Me.schemaLocation, "http://www.sat.gob.mx/esquemas/retencionpago/1/dividendos http://www.sat.gob.mx/esquemas/retencionpago/1/dividendos/dividendos.xsd")
                End If
                If Me.Complemento.EnajenaciondeAcciones IsNot Nothing Then
                    namespaces.Add("enajenaciondeacciones", "http://www.sat.gob.mx/esquemas/retencionpago/1/enajenaciondeacciones")
                    Me.schemaLocation = String.Format("{0} {1}", Me.schemaLocation, "http://www.sat.gob.mx/esquemas/retencionpago/1/enajenaciondeacciones http://www.sat.gob.mx/esquemas/retencionpago/1/enajenaciondeacciones/enajenaciondeacciones.xsd")
                End If
                If Me.Complemento.Fideicomisonoempresarial IsNot Nothing Then
                    namespaces.Add("fideicomisonoempresarial", "http://www.sat.gob.mx/esquemas/retencionpago/1/fideicomisonoempresarial")
                    Me.schemaLocation = String.Format("{0} {1}", Me.schemaLocation, "http://www.sat.gob.mx/esquemas/retencionpago/1/fideicomisonoempresarial http://www.sat.gob.mx/esquemas/retencionpago/1/fideicomisonoempresarial/fideicomisonoempresarial.xsd")
                End If
                If Me.Complemento.Intereses IsNot Nothing Then
                    namespaces.Add("intereses", "http://www.sat.gob.mx/esquemas/retencionpago/1/intereses")
                    Me.schemaLocation = String.Format("{0} {1}", Me.schemaLocation, "http://www.sat.gob.mx/esquemas/retencionpago/1/intereses http://www.sat.gob.mx/esquemas/retencionpago/1/intereses/intereses.xsd")
                End If

                If Me.Complemento.Intereseshipotecarios IsNot Nothing Then
                    namespaces.Add("intereseshipotecarios", "http://www.sat.gob.mx/esquemas/retencionpago/1/intereseshipotecarios")
                    Me.schemaLocation = String.Format("{0} {1}", Me.schemaLocation, "http://www.sat.gob.mx/esquemas/retencionpago/1/intereseshipotecarios http://www.sat.gob.mx/esquemas/retencionpago/1/intereseshipotecarios/intereseshipotecarios.xsd")
                End If

                If Me.Complemento.Operacionesconderivados IsNot Nothing Then
                    namespaces.Add("operacionesconderivados", "http://www.sat.gob.mx/esquemas/retencionpago/1/operacionesconderivados")
                    Me.schemaLocation = String.Format("{0} {1}", Me.schemaLocation, "http://www.sat.gob.mx/esquemas/retencionpago/1/operacionesconderivados http://www.sat.gob.mx/esquemas/retencionpago/1/operacionesconderivados/operacionesconderivados.xsd")
                End If

                If Me.Complemento.Pagosaextranjeros IsNot Nothing Then
                    namespaces.Add("pagosaextranjeros", "http://www.sat.gob.mx/esquemas/retencionpago/1/pagosaextranjeros")
                    Me.schemaLocation = String.Format("{0} {1}", Me.schemaLocation, "http://www.sat.gob.mx/esquemas/retencionpago/1/pagosaextranjeros http://www.sat.gob.mx/esquemas/retencionpago/1/pagosaextranjeros/pagosaextranjeros.xsd")
                End If

                If Me.Complemento.Planesderetiro IsNot Nothing Then
                    namespaces.Add("planesderetiro", "http://www.sat.gob.mx/esquemas/retencionpago/1/planesderetiro")
                    Me.schemaLocation = String.Format("{0} {1}", Me.schemaLocation, "http://www.sat.gob.mx/esquemas/retencionpago/1/planesderetiro http://www.sat.gob.mx/esquemas/retencionpago/1/planesderetiro/planesderetiro.xsd")
                End If

            End If
            ' Output uses tab indentation and CRLF line ends; NewLineHandling.Replace also
            ' rewrites line breaks inside content to the CRLF set here.
            Dim _xmlWriterSettings As New XmlWriterSettings()
            With _xmlWriterSettings
                .Indent = True
                .IndentChars = vbTab
                .NewLineChars = vbCrLf
                .NewLineHandling = NewLineHandling.Replace
            End With
            Dim _return As String = ""
            Using _memoryStream As New MemoryStream
                ' The serializer and the reader below share one memory stream; both use UTF-8, and
                ' the reader consumes any byte order mark the writer puts at the start, so the
                ' text begins with the XML declaration.
                Using _streamWriter As New StreamWriter(_memoryStream, Encoding.UTF8)
                    Using _xmlWriter As XmlWriter = XmlWriter.Create(_streamWriter, _xmlWriterSettings)
                        Dim serializer As XmlSerializer
                        serializer = New XmlSerializer(GetType(Retenciones1))
                        serializer.Serialize(_xmlWriter, Me, namespaces)
                        ' Rewinding is required because the serializer left the position at the
                        ' end; without it ReadToEnd would return an empty string.
                        _memoryStream.Position = 0
                        Using sr As New StreamReader(_memoryStream, System.Text.Encoding.UTF8)
                            _return = sr.ReadToEnd()
                        End Using

                    End Using
                End Using
            End Using
            ' Only when a stamp is present: the text is reparsed with Chilkat.Xml, xmlns:tfd is
            ' removed from the root, and the same declaration is added to the
            ' tfd:TimbreFiscalDigital element under retenciones:Complemento. The result replaces
            ' the serializer's text.
            If Me.Complemento IsNot Nothing Then
                If Me.Complemento.TimbreFiscalDigital IsNot Nothing Then
                    Using x1 As New Chilkat.Xml
                        x1.LoadXml(_return)
                        If x1.HasAttribute("xmlns:tfd") Then x1.RemoveAttribute("xmlns:tfd")
                        Dim _tfdnode As Chilkat.Xml = x1.FindChild("retenciones:Complemento").FindChild("tfd:TimbreFiscalDigital")
                        _tfdnode.AddOrUpdateAttribute("xmlns:tfd", "http://www.sat.gob.mx/TimbreFiscalDigital")

                        _return = x1.GetXml()
                    End Using
                End If
            End If
            Return _return
        Catch ex As Exception
            ' Errors are shown in a message box with the exception text, and "" is returned, which
            ' GetOriginalString then fails to transform.
            MsgBox(ex.Message)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Prunes empty parts in place so that a later GetXml does not write an empty ImpRetenidos list
    ''' or an empty Complemento element; XmlSerializer writes an element for any non-null object
    ''' even when all its members are Nothing.
    ''' </summary>
    Public Sub LimpiarListas()
        Dim _count As Integer = 0


        If Me.Totales IsNot Nothing Then
            If Me.Totales.ImpRetenidos IsNot Nothing Then
                ' Only an empty list is replaced with Nothing; a list with entries and a list that
                ' is already Nothing are left unchanged.
                If Me.Totales.ImpRetenidos.Count = 0 Then Me.Totales.ImpRetenidos = Nothing
            End If
        End If
        ' All twelve complement properties are counted, and only a total of zero drops
        ' Complemento. For example, with only Premios set the count is 1 and Complemento is kept.
        If Me.Complemento IsNot Nothing Then
            If Me.Complemento.Arrendamientoenfideicomiso IsNot Nothing Then _count += 1
            If Me.Complemento.Dividendos IsNot Nothing Then _count += 1
            If Me.Complemento.EnajenaciondeAcciones IsNot Nothing Then _count += 1
            If Me.Complemento.Fideicomisonoempresarial IsNot Nothing Then _count += 1
            If Me.Complemento.Intereses IsNot Nothing Then _count += 1
            If Me.Complemento.Intereseshipotecarios IsNot Nothing Then _count += 1
            If Me.Complemento.Operacionesconderivados IsNot Nothing Then _count += 1
            If Me.Complemento.Pagosaextranjeros IsNot Nothing Then _count += 1
            If Me.Complemento.Planesderetiro IsNot Nothing Then _count += 1
            If Me.Complemento.Premios IsNot Nothing Then _count += 1
            If Me.Complemento.SectorFinanciero IsNot Nothing Then _count += 1
            If Me.Complemento.TimbreFiscalDigital IsNot Nothing Then _count += 1
            If _count = 0 Then
                Me.Complemento = Nothing
            End If
        End If

    End Sub
    ''' <summary>
    ''' Numbers the withheld-tax entries 1, 2, 3 and so on in list order, replacing any earlier IDs
    ''' on each call; nothing happens when Totales or its list is Nothing or the list is empty.
    ''' </summary>
    Public Sub AddIDs2RetencionesObjects()
        If Me.Totales IsNot Nothing Then
            If Me.Totales.ImpRetenidos IsNot Nothing Then
                If Me.Totales.ImpRetenidos.Count > 0 Then
                    Dim _i As Integer = 1
                    For Each _o As ImpRetenidos In Me.Totales.ImpRetenidos
                        ' ID is an Integer, so the string is converted back implicitly; ID is
                        ' XmlIgnore, so the numbering never reaches the XML.
                        _o.ID = _i.ToString
                        _i += 1
                    Next
                End If
            End If
        End If
    End Sub
End Class

''' <summary>
''' Issuer data as three attributes of the Emisor element; any property left as Nothing is not
''' written.
''' </summary>
<Serializable()> Public Class RetencionesEmisor
    Private _RFCEmisor, _NomDenRazSocE, _CURPE As String

    <XmlAttribute("RFCEmisor")> Public Property RFCEmisor() As String
        Get
            Return _RFCEmisor
        End Get
        Set(ByVal value As String)
            _RFCEmisor = value
        End Set
    End Property
    <XmlAttribute("NomDenRazSocE")> Public Property NomDenRazSocE() As String
        Get
            Return _NomDenRazSocE
        End Get
        Set(ByVal value As String)
            _NomDenRazSocE = value
        End Set
    End Property
    <XmlAttribute("CURPE")> Public Property CURPE() As String
        Get
            Return _CURPE
        End Get
        Set(ByVal value As String)
            _CURPE = value
        End Set
    End Property
End Class
''' <summary>
''' Recipient element; Nacional and Extranjero are each written only when set, and this class does
''' not tie either one to the Nacionalidad value.
''' </summary>
<Serializable()> Public Class RetencionesReceptor
    Private _Nacional As Nacional
    Private _Extranjero As Extranjero
    Private _Nacionalidad As String

    <XmlElement("Nacional")> Public Property Nacional() As Nacional
        Get
            Return _Nacional
        End Get
        Set(ByVal value As Nacional)
            _Nacional = value
        End Set
    End Property
    <XmlElement("Extranjero")> Public Property Extranjero() As Extranjero
        Get
            Return _Extranjero
        End Get
        Set(ByVal value As Extranjero)
            _Extranjero = value
        End Set
    End Property
    <XmlAttribute("Nacionalidad")> Public Property Nacionalidad() As String
        Get
            Return _Nacionalidad
        End Get
        Set(ByVal value As String)
            _Nacionalidad = value
        End Set
    End Property

End Class
<Serializable()> Public Class Nacional
    Private _RFCRecep, _NomDenRazSocR, _CURPR As String

    <XmlAttribute("RFCRecep")> Public Property RFCRecep() As String
        Get
            Return _RFCRecep
        End Get
        Set(ByVal value As String)
            _RFCRecep = value
        End Set
    End Property
    <XmlAttribute("NomDenRazSocR")> Public Property NomDenRazSocR() As String
        Get
            Return _NomDenRazSocR
        End Get
        Set(ByVal value As String)
            _NomDenRazSocR = value
        End Set
    End Property
    <XmlAttribute("CURPR")> Public Property CURPR() As String
        Get
            Return _CURPR
        End Get
        Set(ByVal value As String)
            _CURPR = value
        End Set
    End Property

End Class
<Serializable()> Public Class Extranjero
    Private _NumRegIdTrib, _NomDenRazSocR As String

    <XmlAttribute("NumRegIdTrib")> Public Property NumRegIdTrib() As String
        Get
            Return _NumRegIdTrib
        End Get
        Set(ByVal value As String)
            _NumRegIdTrib = value
        End Set
    End Property
    <XmlAttribute("NomDenRazSocR")> Public Property NomDenRazSocR() As String
        Get
            Return _NomDenRazSocR
        End Get
        Set(ByVal value As String)
            _NomDenRazSocR = value
        End Set
    End Property

End Class
''' <summary>
''' Integer attributes are always written, even when never assigned, because they are value types
''' with no Specified companion; for example, a new Periodo serializes as MesIni="0" MesFin="0"
''' Ejerc="0".
''' </summary>
<Serializable()> Public Class Periodo
    Private _MesIni As Integer
    Private _MesFin As Integer
    Private _Ejerc As Integer

    <XmlAttribute("MesIni")> Public Property MesIni() As Integer
        Get
            Return _MesIni
        End Get
        Set(ByVal value As Integer)
            _MesIni = value
        End Set
    End Property
    <XmlAttribute("MesFin")> Public Property MesFin() As Integer
        Get
            Return _MesFin
        End Get
        Set(ByVal value As Integer)
            _MesFin = value
        End Set
    End Property
    <XmlAttribute("Ejerc")> Public Property Ejerc() As Integer
        Get
            Return _Ejerc
        End Get
        Set(ByVal value As Integer)
            _Ejerc = value
        End Set
    End Property

End Class
''' <summary>
''' The four Decimal totals are always written, zero included. XmlSerializer formats them in
''' invariant culture, so 1500.50 becomes "1500.50" whatever the machine's culture is.
''' </summary>
<Serializable()> Public Class Totales
    Private _ImpRetenidos As List(Of ImpRetenidos)
    Private _montoTotOperacion As Decimal
    Private _montoTotGrav As Decimal
    Private _montoTotExent As Decimal
    Private _montoTotRet As Decimal


    ''' <summary>
    ''' Each list entry is written as a sibling ImpRetenidos element with no wrapper element; a list
    ''' that is Nothing or empty writes none.
    ''' </summary>
    <XmlElement(ElementName:="ImpRetenidos", Form:=Schema.XmlSchemaForm.Qualified)> Public Property ImpRetenidos() As List(Of ImpRetenidos)
        Get
            Return _ImpRetenidos
        End Get
        Set(ByVal value As List(Of ImpRetenidos))
            _ImpRetenidos = value
        End Set
    End Property
    <XmlAttribute()> Public Property montoTotOperacion() As Decimal
        Get
            Return _montoTotOperacion
        End Get
        Set(ByVal value As Decimal)
            _montoTotOperacion = value
        End Set
    End Property
    <XmlAttribute()> Public Property montoTotGrav() As Decimal
        Get
            Return _montoTotGrav
        End Get
        Set(ByVal value As Decimal)
            _montoTotGrav = value
        End Set
    End Property
    <XmlAttribute()> Public Property montoTotExent() As Decimal
        Get
            Return _montoTotExent
        End Get
        Set(ByVal value As Decimal)
            _montoTotExent = value
        End Set
    End Property
    <XmlAttribute()> Public Property montoTotRet() As Decimal
        Get
            Return _montoTotRet
        End Get
        Set(ByVal value As Decimal)
            _montoTotRet = value
        End Set
    End Property

End Class
''' <summary>
''' One withheld-tax entry; BaseRet is optional in the XML, controlled by BaseRetSpecified, while
''' the other attributes are written whenever they are not Nothing.
''' </summary>
<Serializable()> Public Class ImpRetenidos
    Private _BaseRet As Decimal
    Private _BaseRetSpecified As Boolean = False
    Private _Impuesto As String
    Private _montoRet As Decimal
    Private _TipoPagoRet As String
    Private _ID As Integer

    <XmlAttribute("BaseRet")> Public Property BaseRet() As Decimal
        Get
            Return _BaseRet
        End Get
        Set(ByVal value As Decimal)
            _BaseRet = value
            ' -1 works as the "no base" value: setting it hides the attribute, and any other
            ' value, 0 included, makes it appear. For example, BaseRet = 0 is written as
            ' BaseRet="0", and BaseRet = -1 writes nothing.
            If value <> -1 Then
                BaseRetSpecified = True
            Else
                BaseRetSpecified = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' XmlSerializer finds this flag by its name pattern even though XmlIgnore keeps it from being
    ''' an attribute of its own; while it is False, the default, BaseRet is left out.
    ''' </summary>
    <XmlIgnore> Public Property BaseRetSpecified() As Boolean
        Get
            Return _BaseRetSpecified
        End Get
        Set(ByVal value As Boolean)
            _BaseRetSpecified = value
        End Set
    End Property
    <XmlAttribute("Impuesto")> Public Property Impuesto() As String
        Get
            Return _Impuesto
        End Get
        Set(ByVal value As String)
            _Impuesto = value
        End Set
    End Property
    <XmlAttribute("montoRet")> Public Property montoRet() As Decimal
        Get
            Return _montoRet
        End Get
        Set(ByVal value As Decimal)
            _montoRet = value
        End Set
    End Property
    <XmlAttribute("TipoPagoRet")> Public Property TipoPagoRet() As String
        Get
            Return _TipoPagoRet
        End Get
        Set(ByVal value As String)
            _TipoPagoRet = value
        End Set
    End Property
    ''' <summary>
    ''' Only an in-memory index, filled by AddIDs2RetencionesObjects; XmlIgnore keeps it out of the
    ''' XML.
    ''' </summary>
    <XmlIgnore()> Public Property ID() As Integer
        Get
            Return _ID
        End Get
        Set(ByVal value As Integer)
            _ID = value
        End Set
    End Property
End Class
''' <summary>
''' Each complement is an element named after its property in its own namespace, so the prefixes
''' GetXml registers apply to it; complements left as Nothing are not written.
''' </summary>
<Serializable()> Public Class RetencionesComplemento
    Private _TimbreFiscalDigital As TimbreFiscalDigital
    Private _Arrendamientoenfideicomiso As ArrendamientoEnFideicomiso
    Private _Dividendos As Dividendos
    Private _EnajenaciondeAcciones As EnajenaciondeAcciones
    Private _Fideicomisonoempresarial As Fideicomisonoempresarial
    Private _Intereses As Intereses
    Private _Intereseshipotecarios As Intereseshipotecarios
    Private _Operacionesconderivados As Operacionesconderivados
    Private _Pagosaextranjeros As Pagosaextranjeros
    Private _Planesderetiro As PlanesDeRetiro
    Private _Premios As Premios
    Private _SectorFinanciero As SectorFinanciero

    ' Complementos
    <XmlElement([Namespace]:="http://www.sat.gob.mx/TimbreFiscalDigital")> Public Property TimbreFiscalDigital As TimbreFiscalDigital
        Get
            Return _TimbreFiscalDigital
        End Get
        Set(ByVal value As TimbreFiscalDigital)
            _TimbreFiscalDigital = value
        End Set
    End Property
    <XmlElement([Namespace]:="http://www.sat.gob.mx/esquemas/retencionpago/1/arrendamientoenfideicomiso")> Public Property Arrendamientoenfideicomiso As ArrendamientoEnFideicomiso
        Get
            Return _Arrendamientoenfideicomiso
        End Get
        Set(ByVal value As ArrendamientoEnFideicomiso)
            _Arrendamientoenfideicomiso = value
        End Set
    End Property
    <XmlElement([Namespace]:="http://www.sat.gob.mx/esquemas/retencionpago/1/dividendos")> Public Property Dividendos As Dividendos
        Get
            Return _Dividendos
        End Get
        Set(ByVal value As Dividendos)
            _Dividendos = value
        End Set
    End Property
    <XmlElement([Namespace]:="http://www.sat.gob.mx/esquemas/retencionpago/1/enajenaciondeacciones")> Public Property EnajenaciondeAcciones As EnajenaciondeAcciones
        Get
            Return _EnajenaciondeAcciones
        End Get
        Set(ByVal value As EnajenaciondeAcciones)
            _EnajenaciondeAcciones = value
        End Set
    End Property

    <XmlElement([Namespace]:="http://www.sat.gob.mx/esquemas/retencionpago/1/fideicomisonoempresarial")> Public Property Fideicomisonoempresarial As Fideicomisonoempresarial
        Get
            Return _Fideicomisonoempresarial
        End Get
        Set(ByVal value As Fideicomisonoempresarial)
            _Fideicomisonoempresarial = value
        End Set
    End Property

    <XmlElement([Namespace]:="http://www.sat.gob.mx/esquemas/retencionpago/1/intereses")> Public Property Intereses As Intereses
        Get
            Return _Intereses
        End Get
        Set(ByVal value As Intereses)
            _Intereses = value
        End Set
    End Property

    <XmlElement([Namespace]:="http://www.sat.gob.mx/esquemas/retencionpago/1/intereseshipotecarios")> Public Property Intereseshipotecarios As Intereseshipotecarios
        Get
            Return _Intereseshipotecarios
        End Get
        Set(ByVal value As Intereseshipotecarios)
            _Intereseshipotecarios = value
        End Set
    End Property

    <XmlElement([Namespace]:="http://www.sat.gob.mx/esquemas/retencionpago/1/operacionesconderivados")> Public Property Operacionesconderivados As Operacionesconderivados
        Get
            Return _Operacionesconderivados
        End Get
        Set(ByVal value As Operacionesconderivados)
            _Operacionesconderivados = value
        End Set
    End Property

    <XmlElement([Namespace]:="http://www.sat.gob.mx/esquemas/retencionpago/1/pagosaextranjeros")> Public Property Pagosaextranjeros As Pagosaextranjeros
        Get
            Return _Pagosaextranjeros
        End Get
        Set(ByVal value As Pagosaextranjeros)
            _Pagosaextranjeros = value
        End Set
    End Property

    <XmlElement([Namespace]:="http://www.sat.gob.mx/esquemas/retencionpago/1/planesderetiro")> Public Property Planesderetiro As PlanesDeRetiro
        Get
            Return _Planesderetiro
        End Get
        Set(ByVal value As PlanesDeRetiro)
            _Planesderetiro = value
        End Set
    End Property

    <XmlElement([Namespace]:="http://www.sat.gob.mx/esquemas/retencionpago/1/premios")> Public Property Premios As Premios
        Get
            Return _Premios
        End Get
        Set(ByVal value As Premios)
            _Premios = value
        End Set
    End Property

    <XmlElement([Namespace]:="http://www.sat.gob.mx/esquemas/retencionpago/1/sectorfinanciero")> Public Property SectorFinanciero As SectorFinanciero
        Get
            Return _SectorFinanciero
        End Get
        Set(ByVal value As SectorFinanciero)
            _SectorFinanciero = value
        End Set
    End Property


End Class
