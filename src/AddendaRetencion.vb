' Converts the single TipoDeRetencion attribute of an AddendaRetencion root element to and from
' XML with XmlSerializer. ObtenerXML writes the current instance into a memory stream as
' tab-indented UTF-8 and reads it back as a string. CargarAdendaDesdeXML builds a new instance
' from XML bytes.
Imports System.IO
Imports System.Xml.Serialization
Imports System.Text
Imports System.Xml

<Serializable()> _
<XmlRootAttribute("AddendaRetencion")> _
Public Class AddendaRetencion

    ''' <summary>
    ''' Written as an attribute of the root element, and left out by XmlSerializer when the value is
    ''' Nothing.
    ''' </summary>
    <XmlAttribute("TipoDeRetencion")>
    Public Property TipoDeRetencion As String


#Region "Métodos"
    ''' <summary>
    ''' Devuelve la cadena XML 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ObtenerXML() As String
        Dim x As XmlSerializer = New XmlSerializer(GetType(AddendaRetencion))
        Dim settings As XmlWriterSettings = New XmlWriterSettings()
        settings.Indent = True
        settings.IndentChars = ChrW(9)
        settings.NewLineChars = vbCrLf
        ' Line breaks inside values are normalized instead of copied as they are.
        settings.NewLineHandling = NewLineHandling.Replace
        Dim ms As MemoryStream = New MemoryStream()
        Dim streamWriter As StreamWriter = New StreamWriter(ms, System.Text.Encoding.UTF8)
        Dim writer As XmlWriter = XmlWriter.Create(streamWriter, settings)

        x.Serialize(writer, Me)
        ' Rewinds the stream so that the reader starts at the first written byte.
        ms.Position = 0
        Dim sr As New StreamReader(ms, System.Text.Encoding.UTF8)
        Dim str As String = sr.ReadToEnd
        Return str
    End Function

    ''' <summary>
    ''' Crear objeto desde arreglo de bytes
    ''' </summary>
    ''' <param name="adendaBytes"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function CargarAdendaDesdeXML(adendaBytes As Byte()) As AddendaRetencion
        Dim Objeto As New AddendaRetencion
        Dim ObjStream As New MemoryStream(adendaBytes)
        ObjStream.Position = 0
        Dim serializer As New XmlSerializer(GetType(AddendaRetencion))
        ' Deserialize returns Object, which is converted implicitly here. Malformed XML, or a root
        ' element with another name, makes it throw InvalidOperationException.
        Objeto = serializer.Deserialize(ObjStream)
        Return Objeto
    End Function

#End Region

End Class
