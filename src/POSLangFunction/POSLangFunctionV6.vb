Imports System.Xml

Namespace Global.POSLangFunction
    ''' <summary>
    ''' Texts of the program in several languages, read from a file such as LangManageData.xml:
    ''' &lt;LangManageData&gt;&lt;Text LangID="2" Group="2" ID="13"&gt;...&lt;/Text&gt;&lt;/LangManageData&gt;.
    ''' A text missing for the current language falls back to the English one given by the caller.
    ''' </summary>
    Public Class POSLangFunctionV6
        Private ReadOnly texts As New Dictionary(Of String, String)
        Public Property POSLangID As Integer = 1

        Public Function SetLanguageFromXMLFile(ByVal filePath As String, ByRef errorMessage As String) As Boolean
            texts.Clear()
            Try
                Dim doc As New XmlDocument()
                doc.Load(filePath)
                For Each node As XmlElement In doc.GetElementsByTagName("Text")
                    texts(TextKey(CInt(node.GetAttribute("LangID")), CInt(node.GetAttribute("Group")), CInt(node.GetAttribute("ID")))) = node.InnerText
                Next
                Return True
            Catch ex As Exception
                texts.Clear()
                errorMessage = ex.Message
                Return False
            End Try
        End Function

        Public Function GetLanguageText(ByVal groupID As Integer, ByVal textID As Integer, ByVal englishText As String) As String
            Dim text As String = Nothing
            If texts.TryGetValue(TextKey(POSLangID, groupID, textID), text) Then Return text
            Return englishText
        End Function

        Private Shared Function TextKey(ByVal langID As Integer, ByVal groupID As Integer, ByVal textID As Integer) As String
            Return langID & "/" & groupID & "/" & textID
        End Function
    End Class
End Namespace
