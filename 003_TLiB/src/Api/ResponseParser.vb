Imports System.Runtime.Serialization.Json
Imports System.Text
Imports System.Xml
Imports TLiB

Namespace Api
''' <summary>
''' Turns a reply's text (TwitterResponse.RawData) into TLiB's objects. The reply is copied through
''' XmlDocumentCopier, so namespaces do not matter, and each element goes to its XmlNode
''' constructor. Text that is not XML is rejected with a TwitterException whose hash holds the text.
''' </summary>
Friend Class ResponseParser

    Friend Shared Function ParseCredentials(ByVal raw_data As String) As TwitterUser
        Return ParseUser(raw_data)
    End Function

    Friend Shared Function ParseUser(ByVal raw_data As String) As TwitterUser
        Return New TwitterUser(LoadReply(raw_data))
    End Function

    Friend Shared Function ParseStatus(ByVal raw_data As String) As TwitterStatus
        Return New TwitterStatus(LoadReply(raw_data))
    End Function

    Friend Shared Function ParseStatuses(ByVal raw_data As String) As List(Of TwitterStatus)
        Dim statuses As New List(Of TwitterStatus)
        For Each node As XmlNode In LoadReply(raw_data).SelectNodes("status")
            statuses.Add(New TwitterStatus(node))
        Next
        Return statuses
    End Function

    Friend Shared Function ParseFollowingIds(ByVal raw_data As String) As TwitterFollowingIds
        Return New TwitterFollowingIds(LoadReply(raw_data))
    End Function

    Friend Shared Function ParseFollowerIds(ByVal raw_data As String) As TwitterFollowerIds
        Return New TwitterFollowerIds(LoadReply(raw_data))
    End Function

    Friend Shared Function GetLookupData(ByVal raw_data As String) As List(Of TwitterUser)
        Dim users As New List(Of TwitterUser)
        For Each node As XmlNode In LoadReply(raw_data).SelectNodes("user")
            users.Add(New TwitterUser(node))
        Next
        Return users
    End Function

    ''' <summary>
    ''' True when the whole text reads as JSON, e.g. "ok" in quotes or {"a":1}. Blank text is no JSON,
    ''' though the reader passes it.
    ''' </summary>
    Friend Shared Function IsValidJson(ByVal raw_data As String) As Boolean
        If String.IsNullOrWhiteSpace(raw_data) Then Return False
        Try
            Using reader As XmlDictionaryReader = JsonReaderWriterFactory.CreateJsonReader(Encoding.UTF8.GetBytes(raw_data), XmlDictionaryReaderQuotas.Max)
                While reader.Read()
                End While
            End Using
            Return True
        Catch ex As XmlException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the root element of the reply, e.g. user, statuses or id_list.
    ''' </summary>
    Private Shared Function LoadReply(ByVal raw_data As String) As XmlNode
        If Not XmlValidator.IsValidXml(raw_data) Then
            Throw New TwitterException("The reply is not XML.", New TwitterException.TwitterErrorHash(raw_data))
        End If
        Dim doc As New XmlDocument
        doc.XmlResolver = Nothing
        doc.LoadXml(raw_data)
        Return New XmlDocumentCopier(doc).Document.DocumentElement
    End Function

End Class
End Namespace
