' Sends a request to the ApiClient.HelpTest address through ApiClient.Fetch and returns its
' response, without passing on the credentials it receives.
Imports TLiB

Namespace Api
Friend Class AccountQueries

    Friend Shared Function SendTestRequest(ByVal cred As IOAuthCredentials) As TwitterResponse
        Try
            Dim url As String = ApiClient.HelpTest.Url
            Return ApiClient.Fetch(url)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
End Namespace
