' Builds request addresses for the friend and follower ID lists and for creating and destroying
' friendships, then sends each through ApiClient.FetchAuthorized with the caller's credentials and
' that endpoint's HTTP method. Each method starts from an ApiClient endpoint's Url, appends a
' suffix read from StringTable.ReadPackedString and fills it with String.Format. Each operation
' has an overload keyed by numeric ID and one keyed by screen name, and the two read different
' suffixes. No state is kept between calls, so the methods may be called in any order.
Imports TLiB

Namespace Api
Friend Class CursoredUserQueries

    ''' <summary>
    ''' Appends suffix 4889 to the friend-IDs address and fills it with userId and then cursor;
    ''' cursor goes in as given, defaulting to "-1". GetFollowerIds by ID reads the same suffix, so
    ''' a change to that entry affects both.
    ''' </summary>
    Friend Shared Function GetFriendIds(ByVal cred As IOAuthCredentials, ByVal userId As Long, Optional ByVal cursor As String = "-1") As TwitterResponse
        Try
            Dim url As String = String.Format(ApiClient.FriendIds.Url & StringTable.ReadPackedString(4889), userId, cursor)
            ' The empty string is passed as FetchAuthorized's last argument in every call in this
            ' class.
            Return ApiClient.FetchAuthorized(url, ApiClient.FriendIds.HttpMethod, cred, "")
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Screen-name counterpart of the overload above. screenName enters the address as given, with
    ''' no URL encoding, so characters such as spaces or &amp; reach the request unchanged.
    ''' </summary>
    Friend Shared Function GetFriendIds(ByVal cred As IOAuthCredentials, ByVal screenName As String, Optional ByVal cursor As String = "-1") As TwitterResponse
        Try
            Dim url As String = String.Format(ApiClient.FriendIds.Url & StringTable.ReadPackedString(4936), screenName, cursor)
            Return ApiClient.FetchAuthorized(url, ApiClient.FriendIds.HttpMethod, cred, "")
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Differs from GetFriendIds by ID only in the endpoint whose Url and HttpMethod it uses; the
    ''' suffix and the argument order are identical.
    ''' </summary>
    Friend Shared Function GetFollowerIds(ByVal cred As IOAuthCredentials, ByVal userId As Long, Optional ByVal cursor As String = "-1") As TwitterResponse
        Try
            Dim url As String = String.Format(ApiClient.FollowerIds.Url & StringTable.ReadPackedString(4889), userId, cursor)
            Return ApiClient.FetchAuthorized(url, ApiClient.FollowerIds.HttpMethod, cred, "")
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Shares suffix 4936 and the screenName-then-cursor order with the screen-name GetFriendIds.
    ''' </summary>
    Friend Shared Function GetFollowerIds(ByVal cred As IOAuthCredentials, ByVal screenName As String, Optional ByVal cursor As String = "-1") As TwitterResponse
        Try
            Dim url As String = String.Format(ApiClient.FollowerIds.Url & StringTable.ReadPackedString(4936), screenName, cursor)
            Return ApiClient.FetchAuthorized(url, ApiClient.FollowerIds.HttpMethod, cred, "")
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Creates a friendship keyed by numeric ID. The address is built in two steps, first the
    ''' notification choice and then the optional entities suffix, and the result is sent with the
    ''' CreateFriendship endpoint's HTTP method.
    ''' </summary>
    Friend Shared Function CreateFriendship(ByVal cred As IOAuthCredentials, ByVal userId As Long, Optional ByVal notification As Boolean = False, Optional ByVal includeEntities As Boolean = False) As TwitterResponse
        Try
            Dim url As String
            ' notification picks between two suffixes that each take only the ID.
            If notification Then
                url = String.Format(ApiClient.CreateFriendship.Url & StringTable.ReadPackedString(4991), userId)
            Else
                url = String.Format(ApiClient.CreateFriendship.Url & StringTable.ReadPackedString(5040), userId)
            End If
            If includeEntities Then
                ' The entities suffix is added after the notification choice, so when present it always
                ' ends the address.
                url = String.Format(url & StringTable.ReadPackedString(5065))
            End If
            Return ApiClient.FetchAuthorized(url, ApiClient.CreateFriendship.HttpMethod, cred, "")
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Uses suffixes 5110 and 5167 in place of 4991 and 5040. The screen-name DestroyFriendship
    ''' reads the same two entries, so editing either one changes both operations.
    ''' </summary>
    Friend Shared Function CreateFriendship(ByVal cred As IOAuthCredentials, ByVal screenName As String, Optional ByVal notification As Boolean = False, Optional ByVal includeEntities As Boolean = False) As TwitterResponse
        Try
            Dim url As String
            If notification Then
                url = String.Format(ApiClient.CreateFriendship.Url & StringTable.ReadPackedString(5110), screenName)
            Else
                url = String.Format(ApiClient.CreateFriendship.Url & StringTable.ReadPackedString(5167), screenName)
            End If
            If includeEntities Then
                url = String.Format(url & StringTable.ReadPackedString(5065))
            End If
            Return ApiClient.FetchAuthorized(url, ApiClient.CreateFriendship.HttpMethod, cred, "")
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Destroys a friendship keyed by numeric ID and returns the FetchAuthorized response.
    ''' includeEntities appends the same trailing suffix 5065 used by both CreateFriendship
    ''' overloads.
    ''' </summary>
    Friend Shared Function DestroyFriendship(ByVal cred As IOAuthCredentials, ByVal userId As Long, Optional ByVal includeEntities As Boolean = False) As TwitterResponse
        Try
            ' This uses the same suffix as CreateFriendship without notification. This overload
            ' has no notification option.
            Dim url As String = String.Format(ApiClient.DestroyFriendship.Url & StringTable.ReadPackedString(5040), userId)
            If includeEntities Then
                url = String.Format(url & StringTable.ReadPackedString(5065))
            End If
            Return ApiClient.FetchAuthorized(url, ApiClient.DestroyFriendship.HttpMethod, cred, "")
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Unlike the ID overload, this one accepts notification. It builds its address exactly as the
    ''' screen-name CreateFriendship does and differs only in the endpoint Url and HttpMethod.
    ''' </summary>
    Friend Shared Function DestroyFriendship(ByVal cred As IOAuthCredentials, ByVal screenName As String, Optional ByVal notification As Boolean = False, Optional ByVal includeEntities As Boolean = False) As TwitterResponse
        Try
            Dim url As String
            If notification Then
                url = String.Format(ApiClient.DestroyFriendship.Url & StringTable.ReadPackedString(5110), screenName)
            Else
                url = String.Format(ApiClient.DestroyFriendship.Url & StringTable.ReadPackedString(5167), screenName)
            End If
            If includeEntities Then
                url = String.Format(url & StringTable.ReadPackedString(5065))
            End If
            Return ApiClient.FetchAuthorized(url, ApiClient.DestroyFriendship.HttpMethod, cred, "")
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
End Namespace
