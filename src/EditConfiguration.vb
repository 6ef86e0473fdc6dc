''' <summary>
''' Reads and writes the value attribute of an add entry under appSettings in the XML file whose
''' path is passed to the constructor. Each call loads the file again, so no document is kept
''' between calls. SetValue writes the whole document back through saveConfigDoc. Both lookups throw
''' when the section or the key is missing.
''' </summary>
Class EditConfiguration
    Public docName As String = Nothing
    Private node As Xml.XmlNode = Nothing

    Public Sub New(ByVal doc As String)
        docName = doc
    End Sub

    ''' <summary>
    ''' Returns True only after the file has been rewritten. Every failure, including a missing key,
    ''' is rethrown as a plain Exception that carries only the inner message.
    ''' </summary>
    Public Function SetValue(ByVal key As Object, ByVal value As Object) As Boolean
        Dim foundNode As Xml.XmlElement
        Try
            Dim configDoc As New Xml.XmlDocument()
            configDoc.XmlResolver = Nothing
            configDoc.Load(docName)
            node = configDoc.SelectSingleNode("//appSettings")

            If (node Is Nothing) Then
                Throw New InvalidOperationException("appSettings section not found")
            End If

            ' The XPath starts with //, so it searches the whole document rather than only this
            ' node's children, and the first add with a matching key wins.
            foundNode = CType(node.SelectSingleNode("//add[@key='" + key + "']"), Xml.XmlElement)

            If (foundNode IsNot Nothing) Then
                foundNode.SetAttribute("value", CType(value, String))
            Else
                Throw New Exception("Cannot find node: " + key)
            End If


            saveConfigDoc(configDoc, docName)
            Return True
        Catch e As Exception
            Throw New Exception(e.Message)
        End Try
    End Function

    Private Sub saveConfigDoc(ByVal cfgDoc As Xml.XmlDocument, ByVal cfgDocPath As String)
        Try
            ' The file at the same path is overwritten, and the output is written with indented
            ' formatting.
            Dim writer As New Xml.XmlTextWriter(cfgDocPath, Nothing)
            writer.Formatting = Xml.Formatting.Indented

            cfgDoc.WriteTo(writer)

            writer.Flush()
            writer.Close()
        Catch e As Exception
            Throw New Exception(e.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the value attribute as it is stored. An entry with no value attribute yields an
    ''' empty string, as XmlElement.GetAttribute does.
    ''' </summary>
    Public Function GetValue(ByVal key As Object) As String
        Dim foundNode As Xml.XmlElement
        Dim userValue As String

        Try
            Dim configDoc As New Xml.XmlDocument()
            configDoc.XmlResolver = Nothing
            configDoc.Load(docName)
            node = configDoc.SelectSingleNode("//appSettings")

            If (node Is Nothing) Then
                Throw New InvalidOperationException("appSettings section not found")
            End If

            foundNode = CType(node.SelectSingleNode("//add[@key='" + key + "']"), Xml.XmlElement)

            If (foundNode IsNot Nothing) Then
                userValue = foundNode.GetAttribute("value")
            Else
                Throw New Exception("Cannot find node: " + key)
            End If

            Return userValue
        Catch e As Exception
            Throw New Exception(e.Message)
        End Try
    End Function

   
End Class
