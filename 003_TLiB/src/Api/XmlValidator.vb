' Reports whether a string loads as well-formed XML into a throwaway XmlDocument; only
' XmlException is turned into False.
Imports System.Xml


Namespace Api

    Friend Class XmlValidator

        Friend Shared Function IsValidXml(ByVal xml As String) As Boolean
            Try
                Dim doc As XmlDocument = New XmlDocument()
                ' With no resolver, external DTDs or entities are not fetched while parsing.
                doc.XmlResolver = Nothing
                doc.LoadXml(xml)
                Return True
            Catch ex As XmlException
                Return False
            End Try
        End Function
    End Class


End Namespace
