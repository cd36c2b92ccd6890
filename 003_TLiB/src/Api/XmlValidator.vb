Imports System.Xml


Namespace Api

    Friend Class XmlValidator

        Friend Shared Function IsValidXml(ByVal node As String) As Boolean
            Try
                Dim x As XmlDocument = New XmlDocument()
                ' External DTDs and entities are not fetched. Only XmlException gives False, and
                ' other errors reach the caller.
                x.XmlResolver = Nothing
                x.LoadXml(node)
                Return True
            Catch ex As XmlException
                Return False
            End Try
        End Function
    End Class


End Namespace
