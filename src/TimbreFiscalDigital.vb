' Serializes one record of attribute values into an XML element in a fixed namespace, then turns
' that XML into a single text result through an external XSLT file. GetXml runs XmlSerializer over
' the public properties and writes tab-indented UTF-8 into a memory stream, then reads it back as
' a string. GetOriginalString calls GetXml first, so the transform works on the current property
' values. Both methods catch their errors and hand back an empty string.
Imports System.Xml.Serialization
Imports System.Xml
Imports System.IO
Imports System.Text

''' <summary>
''' The namespace here is the same URI that GetXml maps to the "tfd" prefix, so the root is written
''' as tfd:TimbreFiscalDigital rather than with a default xmlns declaration.
''' </summary>
<Serializable(), Xml.Serialization.XmlRootAttribute("TimbreFiscalDigital", Namespace:="http://www.sat.gob.mx/TimbreFiscalDigital")>
Public Class TimbreFiscalDigital
    Private _version As String
    Private _UUID As String
    ''' <summary>
    ''' The serializer never sees this field directly, only the FechaTimbrado string property; if it
    ''' is never set, the Date default value is what gets written.
    ''' </summary>
    Private _Fechatimbrado As Date
    Private _selloCFD As String
    Private _noCertificadoSAT As String
    Private _selloSAT As String

    <XmlAttribute("Version")> Public Property version() As String
        Get
            Return _version
        End Get
        Set(ByVal value As String)
            _version = value
        End Set
    End Property
    <XmlAttribute> Public Property UUID() As String
        Get
            Return _UUID
        End Get
        Set(ByVal value As String)
            _UUID = value
        End Set
    End Property
    <XmlAttribute> Public Property RfcProvCertif As String
    <XmlAttribute> Public Property Leyenda As String
    ''' <summary>
    ''' The getter formats with the "s" pattern (yyyy-MM-ddTHH:mm:ss), so fractional seconds are
    ''' dropped. The setter uses DateTime.Parse under the current culture, so text that does not
    ''' parse throws during assignment or deserialization.
    ''' </summary>
    <XmlAttribute> Public Property FechaTimbrado() As String
        Get
            Return String.Format("{0:s}", _Fechatimbrado)
        End Get
        Set(ByVal value As String)
            _Fechatimbrado = DateTime.Parse(value)
        End Set
    End Property
    <XmlAttribute("SelloCFD")> Public Property selloCFD() As String
        Get
            Return _selloCFD
        End Get
        Set(ByVal value As String)
            _selloCFD = value
        End Set
    End Property
    <XmlAttribute("NoCertificadoSAT")> Public Property noCertificadoSAT() As String
        Get
            Return _noCertificadoSAT
        End Get
        Set(ByVal value As String)
            _noCertificadoSAT = value
        End Set
    End Property
    <XmlAttribute("SelloSAT")> Public Property selloSAT() As String
        Get
            Return _selloSAT
        End Get
        Set(ByVal value As String)
            _selloSAT = value
        End Set
    End Property


    ''' <summary>
    ''' Returns the serialized element as text, or an empty string after the exception message has
    ''' been shown in a message box.
    ''' </summary>
    Public Function GetXml() As String
        Try
            'variables
            Dim XmlSns As XmlSerializerNamespaces
            Dim XmlWs As XmlWriterSettings
            Dim strXml As String

            'namespase
            XmlSns = New XmlSerializerNamespaces()
            With XmlSns
                .Add("tfd", "http://www.sat.gob.mx/TimbreFiscalDigital")
                .Add("xsi", "http://www.w3.org/2001/XMLSchema-instance")
            End With

            'settings
            XmlWs = New Xml.XmlWriterSettings
            With XmlWs
                .Indent = True
                .IndentChars = ControlChars.Tab
                .NewLineChars = ControlChars.NewLine
                .NewLineHandling = NewLineHandling.Replace
            End With

            'variables
            strXml = ""

            'hacemos la magia
            Using Ms As New System.IO.MemoryStream
                'Magia Blanca
                Using objSw As New System.IO.StreamWriter(Ms, System.Text.Encoding.UTF8)
                    'Magia Gris 
                    Using objXw As System.Xml.XmlWriter = System.Xml.XmlWriter.Create(objSw, XmlWs)
                        'Magia Negra
                        Dim xs As New Xml.Serialization.XmlSerializer(GetType(TimbreFiscalDigital))
                        xs.Serialize(objXw, Me, XmlSns)
                        ' Rewinds the shared stream so the reader starts at what the serializer
                        ' wrote. The UTF-8 reader consumes the byte-order mark that the UTF8
                        ' StreamWriter emits, so the mark is not part of strXml.
                        Ms.Position = 0

                        Using objSr As New System.IO.StreamReader(Ms, System.Text.Encoding.UTF8)
                            strXml = objSr.ReadToEnd
                        End Using
                    End Using
                End Using
            End Using

            Return strXml
        Catch ex As Exception
            MsgBox(ex.Message)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' If GetXml failed, its empty result makes XPathDocument throw, and that exception reaches the
    ''' same handler. A missing stylesheet is handled the same way: Utilities.ErrHandler gets the
    ''' exception and the method returns an empty string.
    ''' </summary>
    Public Function GetOriginalString() As String
        Try
            'variables
            Dim strXml As String
            Dim strOriginal As String
            Dim XslStylesheet As Xsl.XslCompiledTransform
            Dim xsltArgs As Xsl.XsltArgumentList

            'get xml
            strXml = GetXml()

            'variables
            strOriginal = ""
            XslStylesheet = New Xsl.XslCompiledTransform()
            xsltArgs = Nothing
            ' String.Concat adds no separator, so Utilities.XsltPath must already end with one for
            ' the file to be found.
            Dim xsltPath As String = String.Concat(Utilities.XsltPath, "TimbreFiscalDigital.xslt")

            'cargamos el xslt
            If Not (IO.File.Exists(xsltPath)) Then Throw New Exception(String.Concat("Archivo ", xsltPath, " no encontrado"))
            ' The stylesheet is compiled again on every call because nothing caches it.
            XslStylesheet.Load(xsltPath)

            'Aplica la transformacion del XML y lee la cadena resultante
            Using Ms As New System.IO.MemoryStream
                XslStylesheet.Transform(New Xml.XPath.XPathDocument(New IO.StringReader(strXml)), _
                                        xsltArgs, _
                                        Ms)
                Ms.Position = 0

                Using objSr As New StreamReader(Ms, System.Text.Encoding.UTF8)
                    strOriginal = objSr.ReadToEnd
                End Using
            End Using

            Return strOriginal
        Catch ex As Exception
            Utilities.ErrHandler(ex, "")
            Return ""
        End Try
    End Function

End Class
