''' <summary>
''' Returns the text after a file name's last dot, or an empty string when it has no dot.
''' </summary>
Module ManageDataFileAndFolderModule
    Public Function ExtractFileExtension(ByVal fileName As String) As String
        Dim sLastDot As Integer = InStrRev(fileName, ".")

        If sLastDot = 0 Then
            Return ""
        Else
            Return Mid(fileName, sLastDot + 1)
        End If
    End Function
End Module
