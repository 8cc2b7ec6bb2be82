' Groups the DividOUtil and Remanente child elements under a Version attribute for XML
' serialization.
Imports System.Xml.Serialization
Imports System.Xml

<Serializable()>
Public Class Dividendos
    <XmlElement("DividOUtil")>
    Public Property DividOUtil As DividOUtil
    <XmlElement("Remanente")>
    Public Property Remanente As Remanente
    <XmlAttribute("Version")>
    Public Property Version As String
End Class
