' Holds request descriptors and address templates for a REST API, plus two ways to call it. Fetch
' sends a plain HttpWebRequest, reads the body as UTF-8 and collects rate-limit figures from three
' response headers. FetchAuthorized hands the call to a TwitterOAuthClient built from the caller's
' credentials. The shared constructor fills sixteen of the shared RequestArgs fields before any
' shared member is first used, and the rest keep default values. ReadQuoted and UnescapeText walk
' quoted values out of raw text and reverse escape pairs in them. Network failures from Fetch
' surface as TwitterException carrying the URL, status and response.
Option Strict On

Imports TLiB

Namespace Api
Friend Class ApiClient

    ''' <summary>
    ''' RequestArgs is a structure, so reading one of these fields yields a copy, and changing that
    ''' copy leaves the shared field as it was. Fields declared here that Shared Sub New does not
    ''' assign hold a default RequestArgs with a Nothing Url and AuthMode.None.
    ''' </summary>
    Friend Shared BlockedUsers, BlockedUserIds, CreateBlock, DestroyBlock, DirectMessages As RequestArgs, DestroyDirectMessage, NewDirectMessage, UsersLookup, UsersShow As RequestArgs, DestroyFavorite, Favorites, FriendshipShow, UserLists As RequestArgs, ListMembers, ListMember, ListMemberships, ListStatuses As RequestArgs

    ''' <summary>
    ''' In these templates each {n} is a positional slot filled in order; FriendshipShowUrl, for
    ''' example, takes two name/value pairs for its query.
    ''' </summary>
    Private Const BlockingUrl As String = "http://api.twitter.com/1/blocks/blocking.xml"
    Private Const BlockingIdsUrl As String = "http://api.twitter.com/1/blocks/blocking/ids.xml"
    Private Const BlockCreateUrl As String = "http://api.twitter.com/1/blocks/create/{0}.xml"
    Private Const BlockDestroyUrl As String = "http://api.twitter.com/1/blocks/destroy/{0}.xml"
    Private Const DirectMessagesUrl As String = "http://api.twitter.com/1/direct_messages.xml"
    Private Const DirectMessageDestroyUrl As String = "http://api.twitter.com/1/direct_messages/destroy/{0}.xml"
    Private Const DirectMessageNewUrl As String = "http://api.twitter.com/1/direct_messages/new.xml"
    Private Const DirectMessagesSentUrl As String = "http://api.twitter.com/1/direct_messages/sent.xml"
    Private Const FavoriteCreateUrl As String = "http://api.twitter.com/1/favorites/create/{0}.xml"
    Private Const FavoriteDestroyUrl As String = "http://api.twitter.com/1/favorites/destroy/{0}.xml"
    Private Const FavoritesUrl As String = "http://api.twitter.com/1/favorites.xml"
    Private Const FriendshipShowUrl As String = "http://api.twitter.com/1/friendships/show.xml?{0}={1}&{2}={3}"
    Private Const ListsUrl As String = "http://api.twitter.com/1/{0}/lists.xml"
    Private Const ListMembersUrl As String = "http://api.twitter.com/1/{0}/{1}/members.xml"
    Private Const ListMemberUrl As String = "http://api.twitter.com/1/{0}/{1}/members/{2}.xml"
    Private Const ListMembershipsUrl As String = "http://api.twitter.com/1/{0}/lists/memberships.xml"
    Private Const ListUrl As String = "http://api.twitter.com/1/{0}/lists/{1}.xml"
    Private Const ListStatusesUrl As String = "http://api.twitter.com/1/{0}/lists/{1}/statuses.xml"
    Private Const ListSubscribersUrl As String = "http://api.twitter.com/1/{0}/{1}/subscribers.xml"
    Private Const ListSubscriberUrl As String = "http://api.twitter.com/1/{0}/{1}/subscribers/{2}.xml"
    Private Const ListSubscriptionsUrl As String = "http://api.twitter.com/1/{0}/lists/subscriptions.xml"
    Private Const ReportSpamUrl As String = "http://api.twitter.com/1/report_spam.xml"
    ''' <summary>
    ''' The search and trends addresses return Atom and JSON rather than XML, and Fetch returns the
    ''' body unparsed, so a caller parses according to the address it used.
    ''' </summary>
    Private Const SearchUrl As String = "http://search.twitter.com/search.atom"
    Private Const StatusDestroyUrl As String = "http://api.twitter.com/1/statuses/destroy/{0}.xml"
    Private Const FriendsUrl As String = "http://api.twitter.com/1/statuses/friends.xml"
    Private Const FollowersUrl As String = "http://api.twitter.com/1/statuses/followers.xml"
    Private Const FriendsTimelineUrl As String = "http://api.twitter.com/1/statuses/friends_timeline.xml"
    Private Const MentionsUrl As String = "http://api.twitter.com/1/statuses/mentions.xml"
    Private Const RepliesUrl As String = "http://api.twitter.com/1/statuses/replies.xml"
    Private Const RetweetUrl As String = "http://api.twitter.com/1/statuses/retweet/{0}.xml"
    Private Const RetweetedByMeUrl As String = "http://api.twitter.com/1/statuses/retweeted_by_me.xml"
    Private Const RetweetedToMeUrl As String = "http://twitter.com/statuses/retweeted_to_me.xml"
    Private Const RetweetsUrl As String = "http://api.twitter.com/1/statuses/retweets/id.xml"
    Private Const RetweetsOfMeUrl As String = "http://api.twitter.com/1/statuses/retweets_of_me.xml"
    Private Const StatusShowUrl As String = "http://api.twitter.com/1/statuses/show/{0}.xml"
    Private Const TrendsCurrentUrl As String = "http://search.twitter.com/trends/current.json"
    Private Const TrendsDailyUrl As String = "http://search.twitter.com/trends/daily.json"
    Private Const TrendsUrl As String = "http://search.twitter.com/trends.json"
    Private Const TrendsWeeklyUrl As String = "http://search.twitter.com/trends/weekly.json"
    Private Const UserSearchUrl As String = "http://api.twitter.com/1/users/search.xml"

    ''' <summary>
    ''' Each of these pairs an address with its HTTP verb, auth mode and a flag for whether
    ''' authentication is required.
    ''' </summary>
    Friend Shared HelpTest, VerifyCredentials, UpdateProfileColors, UpdateProfile, UpdateProfileData, RequestToken, UpdateStatus, HelpConfiguration, HomeTimeline, UserTimeline, FriendIds, FollowerIds, CreateFriendship, DestroyFriendship As RequestArgs

    ''' <summary>
    ''' Each Url is the address of the job its callers serve; the callers append only the query.
    ''' </summary>
    Shared Sub New()
        ' HelpTest is the only descriptor here with AuthMode.None and RequiresAuth False; every
        ' other assignment uses OAuth with RequiresAuth True.
        HelpTest = New RequestArgs("http://api.twitter.com/1/help/test.json", Method.GET, AuthMode.None, False)
        VerifyCredentials = New RequestArgs("http://api.twitter.com/1/account/verify_credentials.xml", Method.GET, AuthMode.OAuth, True)
        UpdateProfileColors = New RequestArgs("http://api.twitter.com/1/account/update_profile_colors.xml", Method.POST, AuthMode.OAuth, True)
        UpdateProfile = New RequestArgs("http://api.twitter.com/1/account/update_profile.xml", Method.POST, AuthMode.OAuth, True)
        ' UpdateProfileData has the same address and settings as UpdateProfile, so the two differ
        ' only by name.
        UpdateProfileData = New RequestArgs("http://api.twitter.com/1/account/update_profile.xml", Method.POST, AuthMode.OAuth, True)
        RequestToken = New RequestArgs("https://twitter.com/oauth/request_token", Method.GET, AuthMode.OAuth, True)
        UpdateStatus = New RequestArgs("http://api.twitter.com/1/statuses/update.xml", Method.POST, AuthMode.OAuth, True)
        HelpConfiguration = New RequestArgs("http://api.twitter.com/1/help/configuration.xml", Method.GET, AuthMode.OAuth, True)
        HomeTimeline = New RequestArgs("http://api.twitter.com/1/statuses/home_timeline.xml", Method.GET, AuthMode.OAuth, True)
        UserTimeline = New RequestArgs("http://api.twitter.com/1/statuses/user_timeline.xml", Method.GET, AuthMode.OAuth, True)
        FriendIds = New RequestArgs("http://api.twitter.com/1/friends/ids.xml", Method.GET, AuthMode.OAuth, True)
        FollowerIds = New RequestArgs("http://api.twitter.com/1/followers/ids.xml", Method.GET, AuthMode.OAuth, True)
        CreateFriendship = New RequestArgs("http://api.twitter.com/1/friendships/create.xml", Method.POST, AuthMode.OAuth, True)
        DestroyFriendship = New RequestArgs("http://api.twitter.com/1/friendships/destroy.xml", Method.POST, AuthMode.OAuth, True)
        UsersLookup = New RequestArgs("http://api.twitter.com/1/users/lookup.xml", Method.GET, AuthMode.OAuth, True)
        UsersShow = New RequestArgs("http://api.twitter.com/1/users/show.xml", Method.GET, AuthMode.OAuth, True)
    End Sub

    ''' <summary>
    ''' Performs one request to url with no credentials attached and returns the body text with a
    ''' TwitterRateLimit; a missing or non-positive rate header leaves the matching member at the
    ''' value TwitterRateLimit starts with.
    ''' </summary>
    Friend Shared Function Fetch(ByVal url As String) As TwitterResponse
        Try

            Dim responseText As String = String.Empty

            ' New Uri throws on a malformed address; that is not a WebException, so the last Catch
            ' rethrows it unchanged.
            Dim request = DirectCast(Net.WebRequest.Create(New Uri(url)), Net.HttpWebRequest)
            With request
                .Method = StringTable.ReadPackedString(3185)
                .MaximumAutomaticRedirections = 4
                .MaximumResponseHeadersLength = 4
                ' ContentLength 0 declares an empty body, and no request stream is ever written.
                .ContentLength = 0

            End With

            Dim rateLimit As New TwitterRateLimit

            ' HttpWebRequest.GetResponse throws WebException for error status codes as well as
            ' connection failures, sending those cases to the first Catch with no rate-limit data.
            Using response = DirectCast(request.GetResponse(), System.Net.HttpWebResponse)

                If response.Headers.Item(StringTable.ReadPackedString(2604)) IsNot Nothing Then
                    ' Each header is parsed with CDbl first so only positive values are stored; a
                    ' non-numeric header raises InvalidCastException, which the last Catch
                    ' rethrows, and CInt rounds fractions to the nearest even integer, so 12.5
                    ' becomes 12.
                    If CDbl(response.Headers.Item(StringTable.ReadPackedString(2604))) > 0 Then
                        rateLimit.HourlyLimit = CInt(response.Headers.Item(StringTable.ReadPackedString(2604)))

                    End If
                End If

                If response.Headers.Item(StringTable.ReadPackedString(2639)) IsNot Nothing Then
                    If CDbl(response.Headers.Item(StringTable.ReadPackedString(2639))) > 0 Then
                        rateLimit.RemainingHits = CInt(response.Headers.Item(StringTable.ReadPackedString(2639)))
                    End If
                End If

                If response.Headers.Item(StringTable.ReadPackedString(2682)) IsNot Nothing Then
                    If CDbl(response.Headers.Item(StringTable.ReadPackedString(2682))) > 0 Then
                        rateLimit.ResetTimeSeconds = CInt(response.Headers.Item(StringTable.ReadPackedString(2682)))
                        ' The header holds an absolute Unix time in seconds; subtracting the
                        ' seconds elapsed since the Unix epoch turns it into seconds remaining.
                        ' For example, a header of T when the current Unix time is T − 60 yields
                        ' 60, and a reset time already past yields zero or a negative number.
                        rateLimit.ResetTimeSeconds = CInt(rateLimit.ResetTimeSeconds - (DateTime.UtcNow - New DateTime(1970, 1, 1, 0, 0, 0, 0)).TotalSeconds)
                    End If
                End If

                ' The Using blocks dispose the reader, then the stream, then the response, so the
                ' connection is released before the TwitterResponse is built.
                Using responseStream = response.GetResponseStream
                    Using reader = New IO.StreamReader(responseStream, System.Text.Encoding.UTF8)

                        responseText = reader.ReadToEnd()
                    End Using
                End Using
            End Using
            Return New TwitterResponse(responseText, rateLimit)
        Catch ex As Net.WebException
            ' The WebException becomes the cause of a TwitterException, and the URL, status and
            ' response are copied onto it. The verb is read from the same packed-string entry as
            ' the request's Method, so a handler can tell which call failed.
            Dim twitterError = New TwitterException(ex, Nothing)

            With twitterError
                .Url = url
                .Method = StringTable.ReadPackedString(3185)
                .AuthType = StringTable.ReadPackedString(2801)
                .Status = ex.Status
                .Response = ex.Response
            End With
            Throw twitterError
        Catch ex As Exception
            ' Throw with no argument rethrows with the original stack trace intact.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' A fresh TwitterOAuthClient is built from credentials on each call, so no client state
    ''' carries over between requests. Both branches send the same arguments in effect, and a
    ''' Nothing postData also takes the Else branch because Visual Basic compares Nothing as equal
    ''' to an empty string.
    ''' </summary>
    Friend Shared Function FetchAuthorized(ByVal url As String, ByVal requestMethod As Method, ByVal credentials As IOAuthCredentials, Optional ByVal postData As String = "") As TwitterResponse
        Dim result As TwitterResponse = Nothing
        Dim client As New TwitterOAuthClient(credentials)

        If postData <> "" Then
            result = client.SendRequest(requestMethod, url, postData)
        Else
            result = client.SendRequest(requestMethod, url, "")
        End If

        Return result

    End Function

    ''' <summary>
    ''' Reads the next double-quoted value at or after position and moves position just past its
    ''' closing quote, so repeated calls walk through the text. When no opening quote is found, it
    ''' returns empty and position becomes 0; when no closing quote is found, it returns the rest of
    ''' the text and position becomes 0.
    ''' </summary>
    Friend Function ReadQuoted(ByVal text As String, ByRef position As Integer) As String
        ' For the text a "bc" d with position 0, the opening quote is at 2 and position becomes 3.
        ' The closing quote at 5 sets position to 6, and the call returns bc.
        Dim openIndex As Integer = text.IndexOf(""""c, position)
        ' A caller that passes the resulting 0 back in restarts the search from the beginning of
        ' the text.
        position = openIndex + 1
        If openIndex = -1 Then
            Return String.Empty
        Else
            Dim closeIndex As Integer
            Do
                closeIndex = text.IndexOf(""""c, position)
                position = closeIndex + 1
            Loop While closeIndex <> -1 AndAlso text.Substring(closeIndex - 1, 1) = StringTable.ReadPackedString(3192)
            If closeIndex = -1 Then closeIndex = text.Length
            ' Escape pairs inside the value are returned as found; UnescapeText reverses them on a
            ' separate call.
            Return text.Substring(openIndex + 1, closeIndex - openIndex - 1)
        End If
    End Function

    ''' <summary>
    ''' Three literal replacements run in order on a copy of text, and StringBuilder.Replace
    ''' replaces every occurrence. Each pass works on the previous pass's output, so reordering them
    ''' can change the result when one pass produces what another searches for. The second pass
    ''' outputs entry 3192, the same mark ReadQuoted checks before a quote.
    ''' </summary>
    Friend Function UnescapeText(ByVal text As String) As String

        Dim builder = New Text.StringBuilder(text)
        builder.Replace(StringTable.ReadPackedString(3195), StringTable.ReadPackedString(3200))
        builder.Replace(StringTable.ReadPackedString(3203), StringTable.ReadPackedString(3192))
        builder.Replace(StringTable.ReadPackedString(3208), StringTable.ReadPackedString(3213))
        Return builder.ToString()
    End Function

    ''' <summary>
    ''' Mode and RequiresAuth are separate constructor arguments, and nothing here derives one from
    ''' the other.
    ''' </summary>
    Friend Structure RequestArgs
        Public Sub New(ByVal requestUrl As String, ByVal requestMethod As Method, ByVal mode As AuthMode, ByVal requiresAuth As Boolean)
            Url = requestUrl
            HttpMethod = requestMethod
            Me.RequiresAuth = requiresAuth
            Me.Mode = mode
        End Sub
        Public Url As String
        Public HttpMethod As Method
        Public RequiresAuth As Boolean
        Public Mode As AuthMode
    End Structure

    ''' <summary>
    ''' None is 0, so it is the Mode of any RequestArgs left unassigned or built with the default
    ''' constructor; Basic is declared, but no descriptor here uses it.
    ''' </summary>
    Friend Enum AuthMode
        Basic = 1
        None = 0
        OAuth = 2
    End Enum

End Class
End Namespace
