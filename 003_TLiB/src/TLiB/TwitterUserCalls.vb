' Wraps Twitter REST calls for users, statuses, the social graph and friendships around one set of
' OAuth credentials given at construction. Each public method hands the stored credentials and its
' arguments to a request helper, which returns a TwitterResponse. ResponseParser then turns that
' response's RawData into a model object or a list. When the helper returns Nothing, the method
' returns a freshly built empty model or empty list instead. Several methods check their arguments
' first and throw an Exception whose message comes from the string table, before any request is
' sent.
Imports Api

Namespace TLiB
Public Class TwitterUserCalls
    ''' <summary>
    ''' Set once by the constructor and passed unchanged to every request helper.
    ''' </summary>
    Dim credentials As IOAuthCredentials

    Public Sub New(ByVal oauth_cred As IOAuthCredentials)
        credentials = oauth_cred
    End Sub

#Region "Twitter User Calls"
    ''' <summary>
    ''' 抜け漏れチェック
    ''' </summary>
    Public Function VerifyCredentials() As TwitterUser
        ' The body is read with ParseCredentials rather than ParseUser, unlike the other user
        ' calls.
        Dim res As TwitterResponse = OAuthRequests.SendVerifyCredentialsRequest(credentials)
        ' This empty user is what the method returns when the helper gives back no response.
        Dim user As TwitterUser = New TwitterUser()
        If res IsNot Nothing Then
            user = ResponseParser.ParseCredentials(res.RawData)
        End If
        Return user
    End Function

    ''' <summary>
    ''' プロフィール情報を更新 (色指定)
    ''' </summary>
    Public Function UpdateProfileColors(ByVal ProfileBackgroundColor As System.Windows.Media.Color, _
                                     ByVal ProfileTextColor As System.Windows.Media.Color, _
                                     ByVal ProfileLinkColor As System.Windows.Media.Color, _
                                     ByVal ProfileSidebarFillColor As System.Windows.Media.Color, _
                                     ByVal ProfileSidebarBorderColor As System.Windows.Media.Color) As TwitterUser
        ' The five colors are passed to the helper as System.Windows.Media.Color values. Turning
        ' them into request parameters is left to the helper.
        Dim res As TwitterResponse = OAuthRequests.SendProfileColorsRequest(credentials, _
                                          ProfileBackgroundColor, ProfileTextColor, _
                                          ProfileLinkColor, ProfileSidebarFillColor, _
                                          ProfileSidebarBorderColor)
        Dim user As TwitterUser = New TwitterUser()
        If res IsNot Nothing Then
            user = ResponseParser.ParseUser(res.RawData)
        End If
        Return user
    End Function

    ''' <summary>
    ''' アイコン更新
    ''' </summary>
    ''' <param name="path">アイコンファイルのパス</param>
    Private Function UpdateProfileImage(ByVal path As String) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' プロフィール情報を更新 (テキスト)
    ''' </summary>
    Public Function UpdateProfile(ByVal name As String, _
                                  ByVal url As String, _
                                  ByVal location As String, _
                                  ByVal description As String) As TwitterUser
        ' All four text fields are forwarded exactly as given, with no checks here.
        Dim res As TwitterResponse = OAuthRequests.SendUpdateProfileRequest(credentials, _
                                    name, url, location, description)
        Dim user As TwitterUser = New TwitterUser()
        If res IsNot Nothing Then
            user = ResponseParser.ParseUser(res.RawData)
        End If
        Return user
    End Function

    ''' <summary>
    ''' ユーザー詳細情報を取得
    ''' </summary>
    ''' <param name="ScreenName">表示する対象の Twitter ID</param>
    Public Function Show(ByVal ScreenName As String) As TwitterUser
        Dim res As TwitterResponse = LookupRequests.ShowUser(credentials, ScreenName)
        Dim user As TwitterUser = New TwitterUser()
        If res IsNot Nothing Then
            user = ResponseParser.ParseUser(res.RawData)
        End If
        Return user
    End Function

    ''' <summary>
    ''' ユーザー詳細情報を取得
    ''' </summary>
    ''' <param name="UserId">表示する対象の user_id</param>
    Public Function Show(ByVal UserId As Long) As TwitterUser
        ' Follows the same flow as the screen-name overload; a Long argument selects this one.
        Dim res As TwitterResponse = LookupRequests.ShowUser(credentials, UserId)
        Dim user As TwitterUser = New TwitterUser()
        If res IsNot Nothing Then
            user = ResponseParser.ParseUser(res.RawData)
        End If
        Return user
    End Function
#End Region

#Region "Twitter Status Calls"
    ''' <summary>
    ''' ステータスを更新 (引数にテキストを与える)
    ''' </summary>
    Public Function Tweet(ByVal StatusText As String) As TwitterStatus
        Dim res As TwitterResponse = StatusQueries.UpdateStatus(credentials, StatusText, "")
        Dim stat As TwitterStatus = New TwitterStatus()
        If res IsNot Nothing Then
            stat = ResponseParser.ParseStatus(res.RawData)
        End If
        Return stat
    End Function

    ''' <summary>
    ''' ユーザーのタイムラインを取得する (screen_name)
    ''' </summary>
    ''' <param name="screen_name">対象とする Twitter ID</param>
    ''' <param name="count">何件分のデータを取得するか (MAX 20件)</param>
    ''' <param name="since_id">第nのtweet以降</param>
    ''' <param name="max_id">第nのtweet以前</param>
    ''' <param name="page">ページング</param>
    Public Function GetTimeline(ByVal screen_name As String, _
                                Optional ByVal count As Byte = 20, _
                                Optional ByVal since_id As String = "", _
                                Optional ByVal max_id As String = "", _
                                Optional ByVal page As String = "") As IEnumerable(Of TwitterStatus)
        ' count is a Byte, so values above 255 cannot be passed at all. This check rejects 21 to
        ' 255 before any request is made.
        If count > 20 Then Throw New Exception(StringTable.ReadPackedString(1))
        Dim res As TwitterResponse = StatusQueries.GetUserTimeline(credentials, screen_name, count, since_id, max_id, page)
        ' Stays an empty list when the helper returns Nothing.
        Dim statuses As New List(Of TwitterStatus)
        If res IsNot Nothing Then
            statuses = ResponseParser.ParseStatuses(res.RawData)
        End If
        Return statuses
    End Function

    ''' <summary>
    ''' ユーザーのタイムラインを取得する (user_id)
    ''' </summary>
    ''' <param name="user_id">対象とする Twitter ID のuser_id</param>
    ''' <param name="count">何件分のデータを取得するか (MAX 20件)</param>
    ''' <param name="since_id">第nのtweet以降</param>
    ''' <param name="max_id">第nのtweet以前</param>
    ''' <param name="page">ページング</param>
    Public Function GetTimeline(ByVal user_id As Long, _
                                Optional ByVal count As Byte = 20, _
                                Optional ByVal since_id As String = "", _
                                Optional ByVal max_id As String = "", _
                                Optional ByVal page As String = "") As IEnumerable(Of TwitterStatus)
        ' Applies the same 20-item limit as the screen_name overload.
        If count > 20 Then Throw New Exception(StringTable.ReadPackedString(1))
        Dim res As TwitterResponse = StatusQueries.GetUserTimeline(credentials, user_id, count, since_id, max_id, page)
        Dim statuses As New List(Of TwitterStatus)
        If res IsNot Nothing Then
            statuses = ResponseParser.ParseStatuses(res.RawData)
        End If
        Return statuses
    End Function

    ''' <summary>
    ''' フォロー（自分もフォローされてる）中のユーザーのタイムラインを取得する
    ''' </summary>
    ''' <param name="count">何件分のデータを取得するか (MAX 200件)</param>
    ''' <param name="since_id">第nのtweet以降</param>
    ''' <param name="max_id">第nのtweet以前</param>
    ''' <param name="page">ページング</param>
    Public Function GetHomeTimeline(Optional ByVal count As Byte = 200, _
                                    Optional ByVal since_id As String = "", _
                                    Optional ByVal max_id As String = "", _
                                    Optional ByVal page As String = "") As IEnumerable(Of TwitterStatus)
        ' The test uses >, so 200 itself is accepted. Only 201 to 255 throw.
        If count > 200 Then Throw New Exception(StringTable.ReadPackedString(66))
        Dim res As TwitterResponse = CType(StatusQueries.GetHomeTimeline(credentials, count, since_id, max_id, page), TwitterResponse)
        Dim statuses As New List(Of TwitterStatus)
        If res IsNot Nothing Then
            statuses = ResponseParser.ParseStatuses(res.RawData)
        End If
        Return statuses
    End Function
#End Region

#Region "Social Graph Calls"
    ''' <summary>
    ''' フォロー中のユーザーの ID for user 一覧を取得する (screen_name)
    ''' </summary>
    ''' <param name="screen_name">対象のscreen_nameを指定</param>
    ''' <param name="cursor">ページングカーソル</param>
    Public Function GetFollowingIds(ByVal screen_name As String, _
                                    Optional ByVal cursor As String = "-1") As TwitterFollowingIds
        ' Trim runs before the emptiness test, so a name made only of whitespace throws the table
        ' message. A Nothing screen_name fails inside Trim instead.
        If String.IsNullOrEmpty(screen_name.Trim) Then Throw New Exception(StringTable.ReadPackedString(66))

        Dim followingids As TwitterFollowingIds
        ' The cursor defaults to -1, which asks the Twitter API for the first page. The NextCursor
        ' of a result can be passed in to get the following page.
        Dim res As TwitterResponse = CursoredUserQueries.GetFriendIds(credentials, screen_name, cursor)
        followingids = New TwitterFollowingIds()
        If res IsNot Nothing Then
            followingids = ResponseParser.ParseFollowingIds(res.RawData)
        End If
        Return followingids
    End Function

    ''' <summary>
    ''' フォロー中のユーザーの ID for user 一覧を取得する (user_id)
    ''' </summary>
    ''' <param name="user_id">対象のuser_idを指定</param>
    ''' <param name="cursor">ページングカーソル</param>
    Public Function GetFollowingIds(ByVal user_id As Long, _
                                    Optional ByVal cursor As String = "-1") As TwitterFollowingIds
        ' Only user IDs above zero pass this check.
        If user_id = 0 Or user_id <= 0 Then Throw New Exception(StringTable.ReadPackedString(66))
        Dim followingids As TwitterFollowingIds
        Dim res As TwitterResponse = CursoredUserQueries.GetFriendIds(credentials, user_id, cursor)
        followingids = New TwitterFollowingIds()
        If res IsNot Nothing Then
            followingids = ResponseParser.ParseFollowingIds(res.RawData)
        End If
        Return followingids
    End Function

    ''' <summary>
    ''' フォロワーの user for ids 一覧を取得する (user_id)
    ''' </summary>
    ''' <param name="user_id">対象のuser_idを指定</param>
    ''' <param name="cursor">ページングカーソル</param>
    Public Function GetFollowersIds(ByVal user_id As Long, Optional ByVal cursor As String = "-1") As TwitterFollowerIds
        ' Only user IDs above zero pass, as in GetFollowingIds.
        If user_id = 0 Or user_id <= 0 Then Throw New Exception(StringTable.ReadPackedString(66))
        Dim followerids As TwitterFollowerIds
        Dim res As TwitterResponse = CursoredUserQueries.GetFollowerIds(credentials, user_id, cursor)
        followerids = New TwitterFollowerIds()
        If res IsNot Nothing Then
            followerids = ResponseParser.ParseFollowerIds(res.RawData)
        End If
        Return followerids
    End Function

    ''' <summary>
    ''' フォロワーの user for ids 一覧を取得する (screen_name)
    ''' </summary>
    ''' <param name="screen_name">対象のnameを指定</param>
    ''' <param name="cursor">ページングカーソル</param>
    Public Function GetFollowersIds(ByVal screen_name As String, Optional ByVal cursor As String = "-1") As TwitterFollowerIds
        ' A name that is empty after Trim is rejected before the request is made.
        If String.IsNullOrEmpty(screen_name.Trim) Then Throw New Exception(StringTable.ReadPackedString(66))
        Dim followerids As TwitterFollowerIds
        Dim res As TwitterResponse = CursoredUserQueries.GetFollowerIds(credentials, screen_name, cursor)
        followerids = New TwitterFollowerIds()
        If res IsNot Nothing Then
            followerids = ResponseParser.ParseFollowerIds(res.RawData)
        End If
        Return followerids
    End Function
#End Region

#Region "Friendship Calls"
    ''' <summary>
    ''' フォローする (screen_name)
    ''' </summary>
    ''' <param name="screen_name">対象の screen_name を指定</param>
    ''' <param name="notification">通知</param>
    ''' <param name="include_entities">拡張フィールドをタイムラインに含める</param>
    Public Function Follow(ByVal screen_name As String, _
                           Optional ByVal notification As Boolean = False, _
                           Optional ByVal include_entities As Boolean = False) As TwitterUser
        ' notification and include_entities are forwarded to the helper unchanged.
        Dim res As TwitterResponse = CursoredUserQueries.CreateFriendship(credentials, screen_name, notification, include_entities)
        Dim user As TwitterUser = New TwitterUser()
        If res IsNot Nothing Then
            user = ResponseParser.ParseUser(res.RawData)
        End If
        Return user
    End Function

    ''' <summary>
    ''' フォローする (user_id)
    ''' </summary>
    ''' <param name="user_id">対象の user_id を指定</param>
    Public Function Follow(ByVal user_id As Long, _
                           Optional ByVal notification As Boolean = False, _
                           Optional ByVal include_entities As Boolean = False) As TwitterUser
        Dim res As TwitterResponse = CursoredUserQueries.CreateFriendship(credentials, user_id, notification, include_entities)
        Dim user As TwitterUser = New TwitterUser()
        If res IsNot Nothing Then
            user = ResponseParser.ParseUser(res.RawData)
        End If
        Return user
    End Function

    ''' <summary>
    ''' フォローを終了する(user_id指定)
    ''' </summary>
    ''' <param name="user_id">対象の user_id を指定</param>
    Public Function UnFollow(ByVal user_id As Long, _
                             Optional ByVal notification As Boolean = False, _
                             Optional ByVal include_entities As Boolean = False) As TwitterUser
        ' Only include_entities reaches the helper here. The notification argument is accepted but
        ' not passed on.
        Dim res As TwitterResponse = CursoredUserQueries.DestroyFriendship(credentials, user_id, include_entities)
        Dim user As TwitterUser = New TwitterUser()
        If res IsNot Nothing Then
            user = ResponseParser.ParseUser(res.RawData)
        End If
        Return user
    End Function

    ''' <summary>
    ''' フォローを終了する(screen_name指定)
    ''' </summary>
    ''' <param name="screen_name">対象の screen_name を指定</param>
    Public Function UnFollow(ByVal screen_name As String, _
                             Optional ByVal notification As Boolean = False, _
                             Optional ByVal include_entities As Boolean = False) As TwitterUser
        ' Both flags are forwarded here, so DestroyFriendship gets one more argument than in the
        ' user_id overload.
        Dim res As TwitterResponse = CursoredUserQueries.DestroyFriendship(credentials, screen_name, notification, include_entities)
        Dim user As TwitterUser = New TwitterUser()
        If res IsNot Nothing Then
            user = ResponseParser.ParseUser(res.RawData)
        End If
        Return user
    End Function
#End Region

End Class
End Namespace
