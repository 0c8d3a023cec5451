Imports System.Xml

Partial Friend Class AEXDataTransferForm

    ''' <summary>
    ''' The loaded pump datasheet. Its callers look elements up by a path of qualified names
    ''' ("eqRot:centrifugalPump/eq:id/eq:tag"), matched anywhere in the document, in document order.
    ''' </summary>
    Private Class DatasheetDocument
        Inherits XmlDocument

        Public Shadows Function GetElementsByTagName(ByVal Path As String) As XmlNodeList
            Return SelectNodes("//*[name()='" & Path.Replace("/", "']/*[name()='") & "']")
        End Function

    End Class

End Class
