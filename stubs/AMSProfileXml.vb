' Stand-in for the outside library AMS.Profile (its Xml settings profile); no registry serves it.
' Only the members the program calls: Name, GetValue and SetValue over an XML file of
' <profile><section name=".."><entry name="..">value</entry></section></profile>.
Imports System.Xml

Namespace AMS.Profile
    Public Class Xml
        ''' <summary>
        ''' Name starts as Nothing here, unlike the parameterless Xml constructor of AMS.Profile,
        ''' which sets a default file name.
        ''' </summary>
        Public Property Name As String

        Public Function GetValue(section As String, entry As String, defaultValue As String) As String
            Dim node As XmlElement = FindEntry(Load(), section, entry, False)
            If node Is Nothing Then Return defaultValue
            Return node.InnerText
        End Function

        Public Function GetValue(section As String, entry As String, defaultValue As Integer) As Integer
            Dim value As String = GetValue(section, entry, CStr(defaultValue))
            Dim result As Integer
            If Integer.TryParse(value, result) Then Return result
            Return defaultValue
        End Function

        Public Sub SetValue(section As String, entry As String, value As Object)
            Dim doc As XmlDocument = Load()
            ' A Nothing value leaves an empty entry here, while AMS.Profile removes the entry
            ' instead.
            FindEntry(doc, section, entry, True).InnerText = If(value Is Nothing, "", value.ToString())
            doc.Save(Name)
        End Sub

        Private Function Load() As XmlDocument
            Dim doc As New XmlDocument()
            If System.IO.File.Exists(Name) Then
                doc.Load(Name)
            Else
                doc.AppendChild(doc.CreateXmlDeclaration("1.0", "utf-8", Nothing))
                doc.AppendChild(doc.CreateElement("profile"))
            End If
            Return doc
        End Function

        Private Shared Function FindEntry(doc As XmlDocument, section As String, entry As String, create As Boolean) As XmlElement
            Dim sectionNode As XmlElement = Child(doc.DocumentElement, "section", section, create)
            If sectionNode Is Nothing Then Return Nothing
            Return Child(sectionNode, "entry", entry, create)
        End Function

        Private Shared Function Child(parent As XmlElement, tag As String, name As String, create As Boolean) As XmlElement
            For Each node As XmlNode In parent.ChildNodes
                If node.Name = tag AndAlso CType(node, XmlElement).GetAttribute("name") = name Then Return CType(node, XmlElement)
            Next
            If Not create Then Return Nothing
            Dim element As XmlElement = parent.OwnerDocument.CreateElement(tag)
            element.SetAttribute("name", name)
            parent.AppendChild(element)
            Return element
        End Function
    End Class
End Namespace
