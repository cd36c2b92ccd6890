Namespace TLiB

    ''' <summary>
    ''' Holds the consumer and token key/secret pairs, verifier and callback URL, alongside the
    ''' user's id, screen name and a DBPath string.
    ''' </summary>
    Public Interface IOAuthCredentials
        Property tUserId() As Long
        Property tUserScreenName() As String
        Property ConsumerKey() As String
        Property ConsumerSecret() As String
        Property OAuthToken() As String
        Property OAuthTokenSecret() As String
        Property OAuthVerifier() As String
        Property OAuthCallbackURL() As String
        Property DBPath() As String

    End Interface

End Namespace
