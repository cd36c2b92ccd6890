' Public entry point that runs the OAuth sign-in steps and batched user lookups. Credentials given
' to the constructor are kept and shared with the TwitterUserCalls behind User, while overloads
' that take keys or a credentials object use those instead and leave the stored ones alone.
' Sign-in goes in order: a link method obtains a request token through TwitterOAuthClient, then
' GetAccessToken or ValidatePIN exchanges it once the user has approved. Each Lookup joins at most
' 100 values with commas, sends them through LookupRequests.BuildLookupResponse and parses the
' reply with ResponseParser.GetLookupData.
#Region "Imports"
Imports System.Web
Imports Api
#End Region

Namespace TLiB
''' <summary>
''' Offers simple operations over Twitter REST API.
''' </summary>
Public Class Twitter

    Private OAuthCred As OAuthCredentials
    Private _user As TLiB.TwitterUserCalls
#Region "Constructor"
    ''' <summary>
    ''' Leaves OAuthCred and User as Nothing; only the overloads that take keys or a credentials
    ''' object bring their own credentials.
    ''' </summary>
    Sub New()
    End Sub
    Sub New(ByVal oauth_cred As IOAuthCredentials)
        OAuthCred = oauth_cred
        ' Replacing User through the property later does not change OAuthCred, which only this
        ' constructor sets.
        _user = New TLiB.TwitterUserCalls(oauth_cred)
    End Sub
#End Region

#Region "Classes"
    Public Property User() As TwitterUserCalls
        Get
            Return _user
        End Get
        Set(ByVal value As TwitterUserCalls)
            _user = value
        End Set
    End Property

#End Region

#Region "Start/Others"

#Region "OAuth Authorization Methods"
    ''' <summary>
    ''' Starts the oauth cycle.
    ''' </summary>
    ''' <returns>A string with the authorization link.</returns>
    Public Function GetAuthorizationLink() As ReturnOAuthString
        Try
            ' Key and secret are checked before any network call; the first one missing or empty
            ' is reported in a plain Exception naming it, and the Catch below passes it on to the
            ' caller.
            If String.IsNullOrEmpty(OAuthCred.ConsumerKey) Then
                Throw New Exception("Consumer Key Not specified.")
            End If
            If String.IsNullOrEmpty(OAuthCred.ConsumerSecret) Then
                Throw New Exception("Consumer Secret Not specified.")
            End If
            ' The Using block disposes the OAuth client after GetRequestToken returns or throws.
            Using oa As New TwitterOAuthClient(OAuthCred)
                Return oa.GetRequestToken()
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Starts the oauth cycle.
    ''' </summary>
    ''' <returns>A string with the authorization link.</returns>
    Public Function GetAuthorizationLink(ByVal OAuthCred As IOAuthCredentials) As ReturnOAuthString
        Try
            ' Here OAuthCred is the parameter, which hides the field of the same name, so the
            ' stored credentials are neither read nor changed.
            If String.IsNullOrEmpty(OAuthCred.ConsumerKey) Then
                Throw New Exception("Consumer Key Not specified.")
            End If
            If String.IsNullOrEmpty(OAuthCred.ConsumerSecret) Then
                Throw New Exception("Consumer Secret Not specified.")
            End If
            Using oa As New TwitterOAuthClient(OAuthCred)
                Return oa.GetRequestToken()
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Starts the oauth cycle.
    ''' </summary>
    ''' <returns>A string with the authorization link.</returns>
    Public Function GetAuthorizationLink(ByVal ConsumerKey As String, ByVal ConsumerSecret As String) As ReturnOAuthString
        ' Validation runs on the raw arguments before any credentials object is built.
        Try
            If String.IsNullOrEmpty(ConsumerKey) Then
                Throw New Exception("Consumer Key Not specified.")
            End If
            If String.IsNullOrEmpty(ConsumerSecret) Then
                Throw New Exception("Consumer Secret Not specified.")
            End If

            ' A fresh credentials object holding only key and secret is used, leaving the stored
            ' OAuthCred untouched.
            Dim _creds As IOAuthCredentials = New OAuthCredentials
            _creds.ConsumerKey = ConsumerKey
            _creds.ConsumerSecret = ConsumerSecret

            Using oa As New TwitterOAuthClient(_creds)
                Return oa.GetRequestToken()
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Same checks as GetAuthorizationLink; the only difference is the call to
    ''' GetAuthorizedRequestToken instead of GetRequestToken.
    ''' </summary>
    Public Function GetAuthenticationLink() As ReturnOAuthString
        Try
            If String.IsNullOrEmpty(OAuthCred.ConsumerKey) Then
                Throw New Exception("Consumer Key Not specified.")
            End If
            If String.IsNullOrEmpty(OAuthCred.ConsumerSecret) Then
                Throw New Exception("Consumer Secret Not specified.")
            End If
            Using oa As New TwitterOAuthClient(OAuthCred)
                Return oa.GetAuthorizedRequestToken()
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function GetAuthenticationLink(ByVal OAuthCred As IOAuthCredentials) As ReturnOAuthString
        Try
            If String.IsNullOrEmpty(OAuthCred.ConsumerKey) Then
                Throw New Exception("Consumer Key Not specified.")
            End If
            If String.IsNullOrEmpty(OAuthCred.ConsumerSecret) Then
                Throw New Exception("Consumer Secret Not specified.")
            End If
            Using oa As New TwitterOAuthClient(OAuthCred)
                Return oa.GetAuthorizedRequestToken()
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Unlike the other two GetAuthenticationLink overloads, this one can set a callback URL on the
    ''' credentials it builds.
    ''' </summary>
    Public Function GetAuthenticationLink(ByVal ConsumerKey As String, ByVal ConsumerSecret As String, Optional ByVal CallbackUrl As String = "") As ReturnOAuthString
        Try
            If String.IsNullOrEmpty(ConsumerKey) Then
                Throw New Exception("Consumer Key Not specified.")
            End If
            If String.IsNullOrEmpty(ConsumerSecret) Then
                Throw New Exception("Consumer Secret Not specified.")
            End If

            Dim _creds As IOAuthCredentials = New OAuthCredentials
            _creds.ConsumerKey = ConsumerKey
            _creds.ConsumerSecret = ConsumerSecret
            ' An empty CallbackUrl leaves OAuthCallbackURL at whatever a new OAuthCredentials
            ' starts with.
            If CallbackUrl <> "" Then
                _creds.OAuthCallbackURL = CallbackUrl
            End If
            Using oa As New TwitterOAuthClient(_creds)
                Return oa.GetAuthorizedRequestToken()
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Continues the oauth cycle.
    ''' </summary>
    ''' <returns>A string with the complete Access Token Response.</returns>
    ''' <remarks>Returns a string in the format:
    ''' 'oauth_token=[Your Access Token]&oauth_token_secret=[Your Access Token Secret]&user_id=[Twitter User ID]&screen_name=[Twitter Screen Name]</remarks>

    Public Function GetAccessToken() As ReturnOAuthString
        Try
            Using oa As New TwitterOAuthClient(OAuthCred)
                ' The verifier is read from the stored credentials, so OAuthVerifier must be set
                ' on them after the user approves and before this call.
                Return oa.GetAccessToken(OAuthCred.OAuthVerifier)
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Continues the oauth cycle.
    ''' </summary>
    ''' <returns>A string with the complete Access Token Response.</returns>
    ''' <remarks>Returns a string in the format:
    ''' 'oauth_token=[Your Access Token]&oauth_token_secret=[Your Access Token Secret]&user_id=[Twitter User ID]&screen_name=[Twitter Screen Name]</remarks>

    Public Function GetAccessToken(ByVal ConsumerKey As String, ByVal ConsumerSecret As String, ByVal OAuthRequestToken As String, ByVal OAuthVerifier As String, Optional ByVal CallbackUrl As String = "") As ReturnOAuthString
        Try
            Dim _creds As IOAuthCredentials = New OAuthCredentials
            _creds.ConsumerKey = ConsumerKey
            _creds.ConsumerSecret = ConsumerSecret
            ' The request token goes in OAuthToken; no token secret is set here, whereas the
            ' longer ValidatePIN overload sets one. The verifier is both stored on the credentials
            ' and passed to GetAccessToken.
            _creds.OAuthToken = OAuthRequestToken
            _creds.OAuthVerifier = OAuthVerifier

            Using oa As New TwitterOAuthClient(_creds)
                Return oa.GetAccessToken(OAuthVerifier)
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Continues the oauth cycle.
    ''' </summary>
    ''' <param name="PIN">The PIN given by the authorization page.</param>
    ''' <returns>A string with the complete Access Token Response.</returns>
    ''' <remarks>Returns a string in the format:
    ''' 'oauth_token=[Your Access Token]&oauth_token_secret=[Your Access Token Secret]&user_id=[Twitter User ID]&screen_name=[Twitter Screen Name]</remarks>

    Public Function ValidatePIN(ByVal PIN As String) As ReturnOAuthString
        Try
            Using oa As New TwitterOAuthClient(OAuthCred)
                ' The PIN is the only new input; request token and consumer keys are taken from
                ' the stored credentials.
                Return oa.GetUserAccessToken(PIN)
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Continues the oauth cycle.
    ''' </summary>
    ''' <param name="PIN">The PIN given by the authorization page.</param>
    ''' <returns>A string with the complete Access Token Response.</returns>
    ''' <remarks>Returns a string in the format:
    ''' 'oauth_token=[Your Access Token]&oauth_token_secret=[Your Access Token Secret]&user_id=[Twitter User ID]&screen_name=[Twitter Screen Name]</remarks>

    Public Function ValidatePIN(ByVal PIN As String, ByVal ConsumerKey As String, ByVal ConsumerSecret As String, ByVal OAuthRequestToken As String, ByVal OAuthRequestTokenSecret As String) As ReturnOAuthString
        Try
            Dim _creds As IOAuthCredentials = New OAuthCredentials
            _creds.ConsumerKey = ConsumerKey
            _creds.ConsumerSecret = ConsumerSecret
            _creds.OAuthToken = OAuthRequestToken
            ' Request token and its secret are both placed on the fresh credentials before the PIN
            ' is exchanged.
            _creds.OAuthTokenSecret = OAuthRequestTokenSecret

            Using oa As New TwitterOAuthClient(_creds)
                Return oa.GetUserAccessToken(PIN)
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region
#End Region

    Public Function IsTwitterOnline() As Boolean
        ' True only when a reply arrives and its raw text is valid JSON as ResponseParser judges
        ' it; when no reply comes back the function ends without Return and yields the Boolean
        ' default, False.
        Dim result = AccountQueries.SendTestRequest(OAuthCred)
        If Not result Is Nothing Then
            Return ResponseParser.IsValidJson(result.RawData)
        End If
    End Function

#Region "Lookup"

    ''' <summary>
    ''' Sends at most the first 100 entries, so callers batch larger lists themselves. The list must
    ''' not be Nothing, and the type argument decides which lookup suffix is used.
    ''' </summary>
    Public Function Lookup(ByVal list As List(Of String), ByVal type As LookupType, ByVal lookup_col_type As LookupCollectionType) As ReturnLookupScreenName
        Dim LookupCount As Integer = 0
        Dim InitialCollection As List(Of String) = New List(Of String)

        Dim values As String = ""
        If list.Count > 0 Then
            ' Example: 150 entries give LookupCount 100, so entries 100 to 149 are never sent or
            ' recorded in InitialCollection.
            If list.Count > 100 Then
                LookupCount = 100
            Else
                LookupCount = list.Count
            End If

            For i As Integer = 0 To LookupCount - 1
                ' Nothing entries are skipped but still count toward the 100. The separator
                ' depends on values being empty, so {"a", Nothing, "b"} becomes "a,b" with
                ' InitialCollection {"a","b"}; an empty string first is recorded yet leaves no
                ' comma, so {"", "b"} sends "b".
                If list.Item(i) IsNot Nothing Then
                    If values = "" Then
                        values = list.Item(i)
                    Else
                        values = values + "," + list.Item(i)
                    End If
                    InitialCollection.Add(list.Item(i))
                End If
            Next
        End If

        ' With an empty list, values stays "" and the request is still made.
        Dim result = LookupRequests.BuildLookupResponse(OAuthCred, values, type)
        Dim tlist As List(Of TwitterUser) = New List(Of TwitterUser)
        If Not result Is Nothing Then
            ' If no reply comes back, Result stays an empty list rather than Nothing.
            tlist = ResponseParser.GetLookupData(result.RawData)
        End If

        Dim rdata As ReturnLookupScreenName = New ReturnLookupScreenName
        rdata.LookupCollectionType = lookup_col_type
        rdata.InitialCollection = InitialCollection
        rdata.Result = tlist

        Return rdata
    End Function

    ''' <summary>
    ''' Unlike the array overload, zero ids are not skipped and the separator is chosen by position,
    ''' so {0, 12} sends "0,12". The type argument is passed through unchanged, so ids sent as
    ''' ScreenNames fill the screen-name suffix.
    ''' </summary>
    Public Function Lookup(ByVal list As List(Of Long), ByVal type As LookupType, ByVal lookup_col_type As LookupCollectionType) As ReturnLookupUserId
        Dim LookupCount As Integer = 0
        Dim InitialCollection As List(Of Long) = New List(Of Long)

        Dim values As String = ""
        If list.Count > 0 Then
            If list.Count > 100 Then
                LookupCount = 100
            Else
                LookupCount = list.Count
            End If

            For i As Integer = 0 To LookupCount - 1
                If i = 0 Then
                    ' Each Long is implicitly converted to its decimal text when assigned to or
                    ' joined with values.
                    values = list.Item(i)
                Else
                    values = values & "," & list.Item(i)
                End If
                InitialCollection.Add(list.Item(i))
            Next
        End If

        Dim result = LookupRequests.BuildLookupResponse(OAuthCred, values, type)
        Dim tlist As List(Of TwitterUser) = New List(Of TwitterUser)
        If Not result Is Nothing Then
            tlist = ResponseParser.GetLookupData(result.RawData)
        End If

        Dim rdata As ReturnLookupUserId = New ReturnLookupUserId
        rdata.LookupCollectionType = lookup_col_type
        rdata.InitialCollection = InitialCollection
        rdata.Result = tlist

        Return rdata
    End Function

    ''' <summary>
    ''' The type argument is ignored: the request always uses ScreenNames. Nothing entries are
    ''' handled as in the list overload, and the array must not be Nothing.
    ''' </summary>
    Public Function Lookup(ByVal screen_names() As String, ByVal type As LookupType, ByVal lookup_col_type As LookupCollectionType) As ReturnLookupScreenName

        Dim LookupCount As Integer = 0
        Dim InitialCollection As List(Of String) = New List(Of String)

        Dim values As String = ""
        If screen_names.Length > 0 Then
            If screen_names.Length > 100 Then
                LookupCount = 100
            Else
                LookupCount = screen_names.Length
            End If

            For i As Integer = 0 To LookupCount - 1
                If screen_names(i) IsNot Nothing Then
                    If values = "" Then
                        values = screen_names(i)
                    Else
                        values = values + "," + screen_names(i)
                    End If
                    InitialCollection.Add(screen_names(i))
                End If
            Next
        End If

        Dim result = LookupRequests.BuildLookupResponse(OAuthCred, values, LookupType.ScreenNames)
        Dim tlist As List(Of TwitterUser) = New List(Of TwitterUser)
        If Not result Is Nothing Then
            tlist = ResponseParser.GetLookupData(result.RawData)
        End If

        Dim rdata As ReturnLookupScreenName = New ReturnLookupScreenName
        rdata.LookupCollectionType = lookup_col_type
        rdata.InitialCollection = InitialCollection
        rdata.Result = tlist

        Return rdata
    End Function

    Public Function Lookup(ByVal ids() As Long, ByVal type As LookupType, ByVal lookup_col_type As LookupCollectionType) As ReturnLookupUserId
        Dim LookupCount As Integer = 0
        Dim InitialCollection As List(Of Long) = New List(Of Long)

        Dim values As String = ""
        If ids.Length > 0 Then
            If ids.Length > 100 Then
                LookupCount = 100
            Else
                LookupCount = ids.Length
            End If

            For i As Integer = 0 To LookupCount - 1
                ' Zero ids are skipped. The separator depends on values being empty, not on i, so a
                ' skipped first id leaves no stray comma: {0, 5, 7} becomes "5,7" with
                ' InitialCollection {5, 7}. Zeros still count toward the 100, so 100 zeros
                ' followed by 5 sends nothing.
                If ids(i) <> 0 Then
                    If values.Trim = "" Then
                        values = ids(i)
                    Else
                        values = values & "," & ids(i)
                    End If
                    InitialCollection.Add(ids(i))
                End If
            Next
        End If

        ' The type argument is ignored here too; ids are always sent as UserIds.
        Dim result = LookupRequests.BuildLookupResponse(OAuthCred, values, LookupType.UserIds)
        Dim tlist As List(Of TwitterUser) = New List(Of TwitterUser)
        If Not result Is Nothing Then
            tlist = ResponseParser.GetLookupData(result.RawData)
        End If

        Dim rdata As ReturnLookupUserId = New ReturnLookupUserId
        rdata.LookupCollectionType = lookup_col_type
        rdata.InitialCollection = InitialCollection
        rdata.Result = tlist

        Return rdata
    End Function

#End Region

End Class
End Namespace
