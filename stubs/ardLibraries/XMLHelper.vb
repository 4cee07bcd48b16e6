' Stand-in of the maker's library ardLibraries: XMLHelper, settings kept as values in small XML files.
' A value lives in the element <key> under the element path xpath ("/Settings", "/MaterialGroups/Road"); names
' that are not valid XML names (spaces, ...) are encoded with XmlConvert, the same way on reading and writing.
Imports System.IO
Imports System.Xml

Namespace ardLibraries

    Public Class XMLHelper

        ''' <summary>The text of key under xpath in the file; "" when the file, the path or the key is missing.</summary>
        Public Shared Function Read_XML_Value(fileName As String, xpath As String, key As String) As String
            If Not File.Exists(fileName) Then Return ""
            Dim doc As New XmlDocument()
            doc.Load(fileName)
            Dim node = doc.SelectSingleNode(encodedPath(xpath, key))
            Return If(node Is Nothing, "", node.InnerText)
        End Function

        ''' <summary>Sets key under xpath to value, making the file, the path and the key where missing.</summary>
        Public Shared Sub Write_XML_Value(fileName As String, xpath As String, key As String, value As Object)
            Dim doc As New XmlDocument()
            If File.Exists(fileName) AndAlso New FileInfo(fileName).Length > 0 Then doc.Load(fileName)
            Dim node As XmlNode = doc
            For Each part In steps(xpath & "/" & key)
                Dim child = node.SelectSingleNode(part)
                If child Is Nothing Then
                    If node Is doc AndAlso doc.DocumentElement IsNot Nothing Then Throw New XmlException(fileName & " has the root " & doc.DocumentElement.Name & ", not " & part)
                    child = node.AppendChild(doc.CreateElement(part))
                End If
                node = child
            Next
            node.InnerText = If(value Is Nothing, "", Convert.ToString(value, Globalization.CultureInfo.CurrentCulture))
            ' A value of blanks (a space delimiter) is marked to be kept as written; unmarked, reading drops it.
            If node.InnerText <> "" AndAlso node.InnerText.Trim() = "" Then CType(node, XmlElement).SetAttribute("xml:space", "preserve")
            Dim dir = Path.GetDirectoryName(Path.GetFullPath(fileName))
            Directory.CreateDirectory(dir)
            doc.Save(fileName)
        End Sub

        Private Shared Function steps(p As String) As String()
            Return p.Split({"/"c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(s) XmlConvert.EncodeLocalName(s)).ToArray()
        End Function

        Private Shared Function encodedPath(xpath As String, key As String) As String
            Return "/" & String.Join("/", steps(xpath & "/" & key))
        End Function
    End Class

End Namespace
