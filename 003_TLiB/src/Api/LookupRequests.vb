' Builds a request URL for user lookup or single-user display and sends it with the caller's OAuth
' credentials. Each method appends a query suffix read from StringTable to the endpoint URL held
' by ApiClient and fills the value into it with String.Format. It then hands the URL, the
' endpoint's HTTP method and the credentials to ApiClient.FetchAuthorized and returns that
' TwitterResponse unchanged.
Imports System.Web


Namespace Api
Friend Class LookupRequests

    'Start: GET Calls
    Friend Shared Function BuildLookupResponse(ByVal OAuthCred As TLiB.IOAuthCredentials, ByVal values As String, ByVal type As TLiB.LookupType) As TwitterResponse
        Try
            ' If type matches neither case, get_call stays empty and that empty URL is still
            ' passed to FetchAuthorized.
            Dim get_call = ""
            Select Case type
                Case TLiB.LookupType.ScreenNames
                    ' values fills {0} of the packed format string. Screen-name lookups
                    ' share suffix 5167 with ShowUser(screen_name). Id lookups share 5040 with
                    ' ShowUser(user_id).
                    get_call = String.Format(ApiClient.UsersLookup.Url + StringTable.ReadPackedString(5167), values)
                Case TLiB.LookupType.UserIds
                    get_call = String.Format(ApiClient.UsersLookup.Url + StringTable.ReadPackedString(5040), values)
            End Select

            Return ApiClient.FetchAuthorized(get_call, ApiClient.UsersLookup.HttpMethod, OAuthCred, "")
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Friend Shared Function ShowUser(ByVal OAuthCred As TLiB.IOAuthCredentials, ByVal screen_name As String) As TwitterResponse
        Try
            Dim get_call = String.Format(ApiClient.UsersShow.Url + StringTable.ReadPackedString(5167), screen_name)
            Return ApiClient.FetchAuthorized(get_call, ApiClient.UsersShow.HttpMethod, OAuthCred, "")
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Friend Shared Function ShowUser(ByVal OAuthCred As TLiB.IOAuthCredentials, ByVal user_id As Long) As TwitterResponse
        Try
            ' The Long id is formatted with the general format, so 12345 fills the placeholder as
            ' 12345 with no grouping separators.
            Dim get_call = String.Format(ApiClient.UsersShow.Url + StringTable.ReadPackedString(5040), user_id)
            Return ApiClient.FetchAuthorized(get_call, ApiClient.UsersShow.HttpMethod, OAuthCred, "")
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
End Namespace
