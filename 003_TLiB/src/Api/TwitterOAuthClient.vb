Imports System.Collections.Specialized
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Web
Imports TLiB

Namespace Api

''' <summary>
''' Signs and sends sign-in requests. Each token step writes its results back into Credentials, so
''' one instance must be used for the whole flow.
''' </summary>
Friend Class TwitterOAuthClient
    Inherits OAuthSignerBase
    Implements IDisposable

    Private Const RequestTokenUrl As String = "https://twitter.com/oauth/request_token"
    Private Const AccessTokenUrl As String = "https://twitter.com/oauth/access_token"
    Private Const AuthorizeUrl As String = "https://twitter.com/oauth/authorize"
    Private Const AuthenticateUrl As String = "https://twitter.com/oauth/authenticate"
    Private Const ApiAccessTokenUrl As String = "https://api.twitter.com/oauth/access_token"

    Friend Credentials As IOAuthCredentials = New OAuthCredentials

    Private disposedValue As Boolean = False

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Default constructor
    ''' </summary>
    ''' <param name="oCrednetials">Set OAuth.Credentials.ReturnUrl and OAuth.ConsumerKey and OAuth.Consumser Secret before calling methods</param>
    ''' <remarks></remarks>
    Public Sub New(ByRef oCrednetials As IOAuthCredentials)
        ' This keeps a reference to the caller's object, not a copy. Tokens written later are
        ' visible to the caller.
        Credentials = oCrednetials
    End Sub

    ''' <summary>
    ''' Authenticate with twitter using the default method of redirecting to twitter.com
    ''' </summary>
    ''' <returns>ReturnOAuthString(URL line, oasuth token, secret)</returns>
    Public Function GetRequestToken() As ReturnOAuthString
        Try

            Dim sUserData As String = Nothing

            ' Do a Web Request with the oAuthCrednetials
            Dim oWebResponse As TwitterResponse = Me.SendRequest(Method.GET, StringTable.ReadPackedString(2176), "")

            ' Success?
            If oWebResponse IsNot Nothing Then

                ' Read the data 
                If oWebResponse.RawData.Length > 0 Then

                    ' Parse the returned data into the Access Request object.
                    Dim nvRequestToken As NameValueCollection = HttpUtility.ParseQueryString(oWebResponse.RawData)

                    ' Get the request token data
                    If nvRequestToken(StringTable.ReadPackedString(1709)) IsNot Nothing Then
                        ' The token and its secret are stored on Credentials so that the following
                        ' access-token request is signed with them.
                        Credentials.OAuthToken = nvRequestToken(StringTable.ReadPackedString(1709))
                        Credentials.OAuthTokenSecret = nvRequestToken(StringTable.ReadPackedString(2507))
                        ' When the response has no token, UserData stays Nothing.
                        sUserData = StringTable.ReadPackedString(2255) & StringTable.ReadPackedString(2326) & nvRequestToken(StringTable.ReadPackedString(1709))
                    End If

                End If

            End If

            ' Now format a return message
            Return New ReturnOAuthString With {.OAuthObject = Credentials, .UserData = sUserData}

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' sign into twitter by redirecting the user to twitter.com/oauth/authorize
    ''' </summary>
    ''' <returns>ReturnOAuthString(URL line, oasuth token, secret)</returns>
    Public Function GetAuthorizedRequestToken() As ReturnOAuthString
        Try

            Dim sUserData As String = Nothing

            ' Do a Web Request with the oAuthCrednetials
            Dim oWebResponse As TwitterResponse = Me.SendRequest(Method.GET, StringTable.ReadPackedString(2176), "")

            '            parameters Consumer Key (required). The Consumer Key identifies the application making the request.
            'Nonce (required). This is an unique identifier that Twitter uses to prevent replay attacks.
            'Signature (required). Used by Twitter to verify that it is communicating with the Consumer.
            'Signature Method (required). This is the method Twitter can expect the Consumer to use when generating the signature.
            'Timestamp (required). When the Consumer made the request. This is expressed in seconds since the Epoch.
            'Token (required). This is the token that you retrieved in Step 1, the request token. If this parameter is not present, you have discovered a bug in Twitter’s API.
            'Version (optional). OAuth version used by the Consumer application. Defaults to 1.0 if it is not present.


            ' Success?
            If oWebResponse IsNot Nothing Then

                ' Read the data 
                If oWebResponse.RawData.Length > 0 Then

                    ' Parse the returned data into the Access Request object.
                    Dim nvRequestToken As NameValueCollection = HttpUtility.ParseQueryString(oWebResponse.RawData)

                    ' Get the request token data
                    If nvRequestToken(StringTable.ReadPackedString(1709)) IsNot Nothing Then
                        ' As in GetRequestToken, the token and its secret are kept on Credentials
                        ' for the access-token step.
                        Credentials.OAuthToken = nvRequestToken(StringTable.ReadPackedString(1709))
                        Credentials.OAuthTokenSecret = nvRequestToken(StringTable.ReadPackedString(2507))
                        sUserData = StringTable.ReadPackedString(2353) & StringTable.ReadPackedString(2326) & nvRequestToken(StringTable.ReadPackedString(1709))
                    End If

                End If

            End If

            ' Now format a return message
            Return New ReturnOAuthString With {.OAuthObject = Credentials, .UserData = sUserData}

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Public Function GetAccessToken(ByVal sVerifier As String) As ReturnOAuthString

        Dim oWebResponse As TwitterResponse

        ' This must be set before SendRequest, because the call credentials are built from
        ' Credentials.
        Credentials.OAuthVerifier = sVerifier

        oWebResponse = Me.SendRequest(Method.GET, StringTable.ReadPackedString(2430), "")

        ' Success?
        If oWebResponse IsNot Nothing Then

            ' Read the data 
            If oWebResponse.RawData.Length > 0 Then

                ' Parse the returned data into the Access Request object.
                Dim nvRequestToken As NameValueCollection = HttpUtility.ParseQueryString(oWebResponse.RawData)

                ' Get the request token data
                If nvRequestToken(StringTable.ReadPackedString(1709)) IsNot Nothing Then
                    ' Each value overwrites the request token only when the response contains it.
                    ' A missing key leaves the old value in place.
                    Credentials.OAuthToken = nvRequestToken(StringTable.ReadPackedString(1709))
                End If
                If nvRequestToken(StringTable.ReadPackedString(2507)) IsNot Nothing Then
                    Credentials.OAuthTokenSecret = nvRequestToken(StringTable.ReadPackedString(2507))
                End If

            End If

        End If

        Return New ReturnOAuthString With {.OAuthObject = Credentials, .UserData = ""}

    End Function

    ''' <summary>
    ''' Get the Access_Token from twitter using the requesttoken information returned from the callback
    ''' </summary>
    ''' <param name="sVerifierToken"></param>
    ''' <returns></returns>
    Public Function GetUserAccessToken(ByVal sVerifierToken As String) As ReturnOAuthString

        Try
            ' The verifier is formatted into the URL here, whereas GetAccessToken passes it
            ' through Credentials.OAuthVerifier.
            Dim oWebResponse As TwitterResponse = Me.SendRequest(Method.GET, String.Format(StringTable.ReadPackedString(2544), StringTable.ReadPackedString(2430), sVerifierToken), "")
            '            parameters Consumer Key (required). The Consumer Key identifies the application making the request.
            'Nonce (required). This is an unique identifier that Twitter uses to prevent replay attacks.
            'Signature (required). Used by Twitter to verify that it is communicating with the Consumer.
            'Signature Method (required). This is the method Twitter can expect the Consumer to use when generating the signature.
            'Timestamp (required). When the Consumer made the request. This is expressed in seconds since the Epoch.
            'Token (required). This is the token that you retrieved in Step 1, the request token. If this parameter is not present, you have discovered a bug in Twitter’s API.
            'Version (optional). OAuth version used by the Consumer application. Defaults to 1.0 if it is not present.

            ' Success?
            If oWebResponse IsNot Nothing Then

                ' Read the data 
                If oWebResponse.RawData.Length > 0 Then

                    ' Parse the returned data into the Access Request object.
                    Dim nvRequestToken As NameValueCollection = HttpUtility.ParseQueryString(oWebResponse.RawData)

                    ' Get the request token data
                    If nvRequestToken(StringTable.ReadPackedString(1709)) IsNot Nothing Then
                        Credentials.OAuthToken = nvRequestToken(StringTable.ReadPackedString(1709))
                    End If
                    If nvRequestToken(StringTable.ReadPackedString(2507)) IsNot Nothing Then
                        Credentials.OAuthTokenSecret = nvRequestToken(StringTable.ReadPackedString(2507))
                    End If

                    ' Added userid and screenname
                    If nvRequestToken(StringTable.ReadPackedString(2589)) IsNot Nothing Then
                        ' CLng throws on a non-numeric value. The error is thrown on to the
                        ' caller, and values already stored on Credentials stay as set.
                        Credentials.tUserId = CLng(nvRequestToken(StringTable.ReadPackedString(2589)))
                    End If
                    If nvRequestToken(StringTable.ReadPackedString(508)) IsNot Nothing Then
                        Credentials.tUserScreenName = nvRequestToken(StringTable.ReadPackedString(508))
                    End If
                Else
                    ' Unlike GetAccessToken, this returns Nothing for an empty or missing response
                    ' instead of returning the unchanged credentials.
                    Return Nothing
                End If


            Else
                Return Nothing
            End If

            Return New ReturnOAuthString With {.OAuthObject = Credentials, .UserData = ""}


        Catch ex As Exception
            Throw ex
        End Try
    End Function

#Region "Generic"

    ''' <summary>
    ''' Create the base OAuthCallCredentials to successulfy call a WebRequest
    ''' </summary>
    ''' <param name="sRequestUrl">the complete Requesting URL, escaped HTML, string format, with the parameters this exact order oauth_string = Format(StandardURL, System.Web.HttpUtility.UrlEncode(Credentials.OAuthToken), System.Web.HttpUtility.UrlEncode(Credentials.OAuthTokenSecret), System.Web.HttpUtility.UrlEncode(Credentials.OAuthVerifier))</param>
    ''' <returns>OAuthCallCredentials credentials object</returns>
    Private Function CreateCallCredentials(ByVal sRequestUrl As String,
                                           ByVal sMethod As String) As OAuthCallCredentials

        ' A new nonce and timestamp are made for each call, so no two requests share a signature.
        Dim sClientNonce As String = GenerateNonce()
        Dim sTimeStamp As String = GenerateTimestamp()

        Dim oUrl As Uri = New Uri(sRequestUrl)

        Return New OAuthCallCredentials(Credentials,
                                        oUrl,
                                        CType(sMethod, Method),
                                        sClientNonce,
                                        sTimeStamp)


    End Function

    ''' <summary>
    ''' make an OAuth HttpWebReqest to the site provided in sRequestUrl, make web request, handle exceptions
    ''' </summary>
    ''' <param name="oMethod">http method</param>
    ''' <param name="sRequestUrl">the complete Requesting URL, escaped HTML, in the parameters this exact order oauth_string = Format(StandardURL, System.Web.HttpUtility.UrlEncode(Credentials.OAuthToken), System.Web.HttpUtility.UrlEncode(Credentials.OAuthTokenSecret), System.Web.HttpUtility.UrlEncode(Credentials.OAuthVerifier))</param>
    ''' <param name="sInputData">Any input data that may be posted/put to the server</param>
    ''' <returns>the website's return data</returns>
    Public Function SendRequest(ByVal oMethod As Method,
                                ByVal sRequestUrl As String,
                                Optional ByVal sInputData As String = "") As TwitterResponse

        Dim oCallCredntials As OAuthCallCredentials = Me.CreateCallCredentials(sRequestUrl, oMethod)

        ' Signing must come before CreateWebRequest, because the request is built from the signed
        ' call credentials.
        Me.SignRequest(oCallCredntials)


        ' Get the complete OAuth URL
        ' The default URL for OAuth requests
        Dim oWebRequest As HttpWebRequest = OAuthSignerBase.CreateWebRequest(oCallCredntials)

        ' Make the call
        Return Me.ExecuteRequest(oWebRequest)

    End Function

    ''' <summary>
    ''' Call Web and Handle all exceptions 
    ''' </summary>
    ''' <param name="oWebRequest">the prepared web request</param>
    ''' <returns></returns>
    ''' <remarks>Throws all errors!</remarks>
    Private Function ExecuteRequest(oWebRequest As HttpWebRequest) As TwitterResponse

        Try

            ' Get the WEbResponse from Web
            With oWebRequest
                ' This stops HttpWebRequest from sending "Expect: 100-continue" and waiting for an
                ' interim reply before the body. The setting is on the ServicePoint, so it also
                ' applies to other requests to the same host.
                .ServicePoint.Expect100Continue = False
                ' The timeout is in milliseconds, so this is 60 seconds.
                .Timeout = 60000
            End With

            Dim oWebResponse As WebResponse = oWebRequest.GetResponse

            ' Things we want to return from this.
            Dim oRate As ITwitterRateLimit = New TwitterRateLimit

            ' Get the rate limits
            If oWebResponse.Headers.Item(StringTable.ReadPackedString(2604)) IsNot Nothing Then
                ' Rate-limit fields are set only when the header is present and above zero.
                ' Otherwise they keep the defaults of a new TwitterRateLimit.
                If oWebResponse.Headers.Item(StringTable.ReadPackedString(2604)) > 0 Then
                    oRate.HourlyLimit = CInt(oWebResponse.Headers.Item(StringTable.ReadPackedString(2604)))
                End If
            End If
            ' Remaining hits
            If oWebResponse.Headers.Item(StringTable.ReadPackedString(2639)) IsNot Nothing Then
                If oWebResponse.Headers.Item(StringTable.ReadPackedString(2639)) > 0 Then
                    oRate.RemainingHits = CInt(oWebResponse.Headers.Item(StringTable.ReadPackedString(2639)))
                End If
            End If
            ' Seconds until reset
            If oWebResponse.Headers.Item(StringTable.ReadPackedString(2682)) IsNot Nothing Then
                If oWebResponse.Headers.Item(StringTable.ReadPackedString(2682)) > 0 Then
                    oRate.ResetTimeSeconds = CInt(oWebResponse.Headers.Item(StringTable.ReadPackedString(2682)))
                    ' This is "Epoch" time (seconds since midnight Jan 1st, 1970
                    Dim dtNow As Date = DateTime.UtcNow
                    Dim dtEpoch As Date = New DateTime(1970, 1, 1, 0, 0, 0, 0)
                    ' Reset oRate.ResetTime
                    Dim tsSinceEpoch As TimeSpan = dtNow - dtEpoch
                    ' This turns the absolute epoch reset time into seconds from now. Example: if
                    ' the header is 900 seconds past the current epoch seconds, the stored value
                    ' is 900. CInt rounds any fractional second.
                    oRate.ResetTimeSeconds = CInt(oRate.ResetTimeSeconds - tsSinceEpoch.TotalSeconds)

                End If
            End If

            Dim sResult As String = ""
            ' The whole body is read into memory before the response is wrapped.
            Using oSr As StreamReader = New StreamReader(oWebResponse.GetResponseStream)
                sResult = oSr.ReadToEnd
            End Using

            Return New TwitterResponse(sResult, oRate)

        Catch ex As WebException
            ' Get the Twitter specific error
            Dim strError As New Text.StringBuilder
            ' When the message contains either of these strings, the response body is not read and
            ' the error is built without parsed details.
            If Not (ex.Message.Contains(StringTable.ReadPackedString(2717)) Or ex.Message.Contains(StringTable.ReadPackedString(2752))) Then
                If Not ex.Response Is Nothing Then
                    Using oSr As New StreamReader(ex.Response.GetResponseStream)
                        strError.Append(oSr.ReadToEnd)
                    End Using
                End If
            End If
            ' Lets see if we can resolve it a bit better
            Dim oTwitterError As TwitterException
            ' An empty body gives Nothing as the parsed error hash, so the TwitterException
            ' carries only the WebException.
            If strError.ToString <> "" Then
                oTwitterError = New TwitterException(ex, TwitterException.ParseErrorHash(strError.ToString))
            Else
                oTwitterError = New TwitterException(ex, Nothing)
            End If
            ' Add the rest of the information on to the error object
            With oTwitterError
                ' The full URI, including the query, is recorded, so the error shows the exact
                ' request that failed.
                .Url = oWebRequest.Address.AbsoluteUri
                .Method = oWebRequest.Method.ToString
                .AuthType = StringTable.ReadPackedString(2801)
                .Status = ex.Status
                .Response = ex.Response
            End With
            ' Every WebException reaches the caller as a TwitterException.
            Throw oTwitterError
        Catch ex As Exception
            ' Throw the error
            Dim oTwitterError As New TwitterException(ex, Nothing)
            With oTwitterError
                .Url = oWebRequest.Address.AbsolutePath
                .Method = oWebRequest.Method.ToString
                .AuthType = StringTable.ReadPackedString(2801)
                ' A non-web failure has no WebExceptionStatus, so it is recorded as Success with
                ' no response.
                .Status = WebExceptionStatus.Success
                .Response = Nothing
            End With
            Throw oTwitterError
        End Try
    End Function

#End Region

#Region " IDisposable Support "

    ''' <summary>
    ''' No managed or unmanaged state is held, so this only marks the instance as disposed.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not disposedValue Then
            If disposing Then
                ' dispose managed state (managed objects).


            End If
        End If
        ' The flag is set even on repeat calls, so calling Dispose more than once is harmless.
        disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class

End Namespace
