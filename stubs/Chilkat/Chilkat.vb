' Stand-in for the commercial Chilkat .NET library, written for this project (CALNOFEN.DescargaDesk).
' It is not the vendor's code: only the members that the project's sources call, written from those
' call sites. The unlock methods are a licence check that this stand-in always refuses; the other
' members do their work with System.Text, System.Xml and System.IO.Compression.
Namespace Chilkat

    Friend Module Licence
        Public Const Refused As String = "The component is not unlocked in this stand-in of Chilkat: no unlock code is accepted."
    End Module

    ''' <summary>Text/byte conversion (Chilkat.Crypt2 stand-in).</summary>
    Public Class Crypt2
        Implements IDisposable

        Public Property LastErrorText As String = ""

        ''' <summary>Always refuses: returns False and explains why in LastErrorText.</summary>
        Public Function UnlockComponent(unlockCode As String) As Boolean
            LastErrorText = Licence.Refused
            Return False
        End Function

        Public Function StringToBytes(str As String, charset As String) As Byte()
            Return Encoding.GetEncoding(charset).GetBytes(If(str, ""))
        End Function

        Public Function BytesToString(bytes As Byte(), charset As String) As String
            If bytes Is Nothing Then Return ""
            Return Encoding.GetEncoding(charset).GetString(bytes)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>Bundle unlock (Chilkat.Global stand-in).</summary>
    Public Class [Global]
        Implements IDisposable

        Public Property LastMethodSuccess As Boolean

        ''' <summary>Always refuses: returns False and leaves LastMethodSuccess False.</summary>
        Public Function UnlockBundle(unlockCode As String) As Boolean
            LastMethodSuccess = False
            Return False
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>Zip extraction (Chilkat.Zip stand-in), on System.IO.Compression.</summary>
    Public Class Zip
        Implements IDisposable

        Private _path As String

        ''' <summary>Always refuses: returns False.</summary>
        Public Function UnlockComponent(unlockCode As String) As Boolean
            Return False
        End Function

        ''' <summary>Remembers the archive; True when the file exists.</summary>
        Public Function OpenZip(zipPath As String) As Boolean
            _path = If(File.Exists(zipPath), zipPath, Nothing)
            Return _path IsNot Nothing
        End Function

        ''' <summary>Extracts every entry under dirPath, overwriting existing files. True on success.</summary>
        Public Function Extract(dirPath As String) As Boolean
            If _path Is Nothing Then Return False
            Try
                Using archive As ZipArchive = ZipFile.OpenRead(_path)
                    For Each entry As ZipArchiveEntry In archive.Entries
                        Dim dest As String = Path.Combine(dirPath, entry.FullName)
                        Directory.CreateDirectory(Path.GetDirectoryName(dest))
                        If entry.Name <> "" Then entry.ExtractToFile(dest, True)
                    Next
                End Using
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>An element of a parsed XML document (Chilkat.Xml stand-in), on System.Xml.</summary>
    Public Class Xml
        Implements IDisposable

        Private _doc As XmlDocument
        Private _el As XmlElement

        Public Sub New()
        End Sub

        Private Sub New(el As XmlElement)
            _doc = el.OwnerDocument
            _el = el
        End Sub

        ''' <summary>Parses text, keeping its whitespace; this object becomes the root element.</summary>
        Public Function LoadXml(xmlText As String) As Boolean
            Try
                Dim d As New XmlDocument With {.PreserveWhitespace = True}
                d.LoadXml(xmlText)
                _doc = d
                _el = d.DocumentElement
                Return True
            Catch ex As XmlException
                Return False
            End Try
        End Function

        ''' <summary>Attribute test by its name as written, prefix included (e.g. "xmlns:tfd").</summary>
        Public Function HasAttribute(name As String) As Boolean
            Return _el IsNot Nothing AndAlso _el.HasAttribute(name)
        End Function

        Public Function RemoveAttribute(name As String) As Boolean
            If Not HasAttribute(name) Then Return False
            _el.RemoveAttribute(name)
            Return True
        End Function

        Public Function AddOrUpdateAttribute(name As String, value As String) As Boolean
            If _el Is Nothing Then Return False
            _el.SetAttribute(name, value)
            Return True
        End Function

        ''' <summary>First direct child element with this qualified tag (e.g. "cfdi:Complemento"), or Nothing.</summary>
        Public Function FindChild(tag As String) As Xml
            If _el Is Nothing Then Return Nothing
            For Each n As XmlNode In _el.ChildNodes
                If n.NodeType = XmlNodeType.Element AndAlso n.Name = tag Then Return New Xml(DirectCast(n, XmlElement))
            Next
            Return Nothing
        End Function

        ''' <summary>The whole document's text for the root; the element's subtree otherwise.</summary>
        Public Function GetXml() As String
            If _el Is Nothing Then Return ""
            Return If(_el Is _doc.DocumentElement, _doc.OuterXml, _el.OuterXml)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
