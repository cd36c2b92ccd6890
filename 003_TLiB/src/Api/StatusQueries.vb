' Builds addresses for posting a status, reading the configuration, and reading home and user
' timelines, then sends each through ApiClient.FetchAuthorized with the caller's credentials. The
' timeline methods clamp the Byte count into a fixed range and place it in a base suffix. They
' then append the since, max and page suffixes in that order, each only when its argument is
' non-empty. Suffixes 5319, 5346 and 5369 are shared by all three timeline methods, so editing one
' of those entries changes every timeline request.
Imports System.Web
Imports TLiB

Namespace Api
Friend Class StatusQueries

    ''' <summary>
    ''' page chooses between two forms: suffix 5200 filled with the encoded status and page, or
    ''' suffix 5275 filled with the encoded status alone. The empty default selects the second.
    ''' </summary>
    Friend Shared Function UpdateStatus(ByVal cred As IOAuthCredentials, ByVal status As String, Optional ByVal page As String = "") As TwitterResponse
        Try
            Dim url As String = ""
            If page <> "" Then
                ' The status is URL-encoded, so "red car" becomes "red+car" and an & cannot split
                ' it into another parameter. page is inserted as given.
                url = String.Format(ApiClient.UpdateStatus.Url & StringTable.ReadPackedString(5200), HttpUtility.UrlEncode(status), page)
            Else
                url = String.Format(ApiClient.UpdateStatus.Url & StringTable.ReadPackedString(5275), HttpUtility.UrlEncode(status))
            End If
            Return ApiClient.FetchAuthorized(url, ApiClient.UpdateStatus.HttpMethod, cred, "")
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Unlike SendTestRequest, which uses ApiClient.Fetch, this request goes through
    ''' FetchAuthorized and carries the credentials.
    ''' </summary>
    Friend Shared Function GetConfiguration(ByVal cred As IOAuthCredentials) As TwitterResponse
        Try
            Dim url As String = ApiClient.HelpConfiguration.Url
            Return ApiClient.FetchAuthorized(url, ApiClient.HelpConfiguration.HttpMethod, cred, "")
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' count is a Byte, so it cannot be negative and the &lt;= 0 test catches only 0. For example,
    ''' 250 becomes 200, 0 becomes 20, and 1 to 200 pass unchanged. The FetchAuthorized result is
    ''' returned typed as Object.
    ''' </summary>
    Friend Shared Function GetHomeTimeline(ByVal cred As IOAuthCredentials, Optional ByVal count As Byte = 200, Optional ByVal sinceId As String = "", Optional ByVal maxId As String = "", Optional ByVal page As String = "") As Object
        Try
            If count > 200 Then
                count = 200
            End If
            If count <= 0 Then
                count = 20
            End If
            ' Every optional suffix is appended after this count suffix. For example, sinceId "5"
            ' with maxId and page empty adds only suffix 5319.
            Dim url As String = String.Format(ApiClient.HomeTimeline.Url & StringTable.ReadPackedString(5298), count)
            If sinceId <> "" Then
                url = String.Format(url & StringTable.ReadPackedString(5319), sinceId)
            End If
            If maxId <> "" Then
                url = String.Format(url & StringTable.ReadPackedString(5346), maxId)
            End If
            If page <> "" Then
                url = String.Format(url & StringTable.ReadPackedString(5369), page)
            End If
            Return ApiClient.FetchAuthorized(url, ApiClient.HomeTimeline.HttpMethod, cred, "")
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Keys the user by screen name, which is inserted without URL encoding, and fills suffix 5388
    ''' with screenName and then count.
    ''' </summary>
    Friend Shared Function GetUserTimeline(ByVal cred As IOAuthCredentials, ByVal screenName As String, Optional ByVal count As Byte = 20, Optional ByVal sinceId As String = "", Optional ByVal maxId As String = "", Optional ByVal page As String = "") As TwitterResponse
        Try
            ' Clamped to 1–20: 50 becomes 20 and 0 becomes 1, unlike GetHomeTimeline, where 0 becomes
            ' 20.
            If count > 20 Then
                count = 20
            End If
            If count <= 0 Then
                count = 1
            End If
            Dim url As String = String.Format(ApiClient.UserTimeline.Url & StringTable.ReadPackedString(5388), screenName, count)
            If sinceId <> "" Then
                url = String.Format(url & StringTable.ReadPackedString(5319), sinceId)
            End If
            If maxId <> "" Then
                url = String.Format(url & StringTable.ReadPackedString(5346), maxId)
            End If
            If page <> "" Then
                url = String.Format(url & StringTable.ReadPackedString(5369), page)
            End If
            Return ApiClient.FetchAuthorized(url, ApiClient.UserTimeline.HttpMethod, cred, "")
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Matches the screen-name overload, including the 1–20 clamp, but fills base suffix 5441 with
    ''' userId first and count second.
    ''' </summary>
    Friend Shared Function GetUserTimeline(ByVal cred As IOAuthCredentials, ByVal userId As Long, Optional ByVal count As Byte = 20, Optional ByVal sinceId As String = "", Optional ByVal maxId As String = "", Optional ByVal page As String = "") As TwitterResponse
        Try
            If count > 20 Then
                count = 20
            End If
            If count <= 0 Then
                count = 1
            End If
            Dim url As String = String.Format(ApiClient.UserTimeline.Url & StringTable.ReadPackedString(5441), userId, count)
            If sinceId <> "" Then
                url = String.Format(url & StringTable.ReadPackedString(5319), sinceId)
            End If
            If maxId <> "" Then
                url = String.Format(url & StringTable.ReadPackedString(5346), maxId)
            End If
            ' page is appended last and, like sinceId and maxId, is inserted into the address as
            ' given.
            If page <> "" Then
                url = String.Format(url & StringTable.ReadPackedString(5369), page)
            End If
            Return ApiClient.FetchAuthorized(url, ApiClient.UserTimeline.HttpMethod, cred, "")
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
End Namespace
