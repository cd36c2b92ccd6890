' Thin static senders for the OAuth request token, credential verification and profile updates.
' Each one takes an endpoint's URL and HTTP method from ApiClient and passes them, with the
' caller's credentials, to ApiClient.FetchAuthorized, which returns the TwitterResponse. The
' colour and profile senders build a query string: a packed format string is appended to the
' endpoint URL and String.Format fills it. Exceptions go back to the caller. No state is kept, so
' the calls can be made in any order.
Imports System.Web
Imports TLiB

Namespace Api

Friend Class OAuthRequests

    ''' <summary>
    ''' The request body is empty, so only the URL, the method and oCredentials shape this request.
    ''' </summary>
    Friend Shared Function SendRequestTokenRequest(ByVal oCredentials As IOAuthCredentials) As TwitterResponse
        Try

            Return ApiClient.FetchAuthorized(ApiClient.RequestToken.Url, ApiClient.RequestToken.HttpMethod, oCredentials, "")
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Friend Shared Function SendVerifyCredentialsRequest(ByVal oCredentials As IOAuthCredentials) As TwitterResponse
        Try

            Dim sUrl As String = ApiClient.VerifyCredentials.Url
            Return ApiClient.FetchAuthorized(sUrl, ApiClient.VerifyCredentials.HttpMethod, oCredentials, "")
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Friend Shared Function SendProfileColorsRequest(ByVal oCredentials As IOAuthCredentials,
                                                    ByVal oBackgroundColor As System.Windows.Media.Color,
                                                    ByVal oTextColor As System.Windows.Media.Color,
                                                    ByVal oLinkColor As System.Windows.Media.Color,
                                                    ByVal oSidebarFillColor As System.Windows.Media.Color,
                                                    ByVal oSidebarBorderColor As System.Windows.Media.Color) As TwitterResponse
        Try

            ' The appended format string must hold placeholders for five values. They are filled
            ' in this order: background, text, link, sidebar fill, sidebar border.
            Dim sUrl As String = ApiClient.UpdateProfileColors.Url & StringTable.ReadPackedString(2812)
            ' Each colour becomes a hex string through GetHexColorFromMediaColor with False as its
            ' second argument. Unlike the profile text fields, these values are not URL-encoded.
            sUrl = String.Format(sUrl, TLiB.Utils.Colors.GetHexColorFromMediaColor(oBackgroundColor, False), TLiB.Utils.Colors.GetHexColorFromMediaColor(oTextColor, False), TLiB.Utils.Colors.GetHexColorFromMediaColor(oLinkColor, False), TLiB.Utils.Colors.GetHexColorFromMediaColor(oSidebarFillColor, False), TLiB.Utils.Colors.GetHexColorFromMediaColor(oSidebarBorderColor, False))
            Return ApiClient.FetchAuthorized(sUrl, ApiClient.UpdateProfileColors.HttpMethod, oCredentials, "")
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' This is the only sender here that passes caller data as the request body instead of putting
    ''' it into the URL.
    ''' </summary>
    Friend Shared Function SendAuthorizedRequest(ByVal oCredentials As IOAuthCredentials, ByVal sInputData As String) As TwitterResponse
        Try

            Dim sUrl As String = ApiClient.UpdateProfileData.Url
            Return ApiClient.FetchAuthorized(sUrl, ApiClient.UpdateProfileData.HttpMethod, oCredentials, sInputData)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Friend Shared Function SendUpdateProfileRequest(ByVal oCredentials As IOAuthCredentials, ByVal sName As String, ByVal sProfileUrl As String, ByVal sLocation As String, ByVal sDescription As String) As TwitterResponse
        Try

            Dim sUrl As String = ApiClient.UpdateProfile.Url & StringTable.ReadPackedString(3092)
            ' Only parameters two to four are URL-encoded. sName goes into the URL as given,
            ' so it must already be URL-safe.
            sUrl = String.Format(sUrl, sName, HttpUtility.UrlEncode(sProfileUrl), HttpUtility.UrlEncode(sLocation), HttpUtility.UrlEncode(sDescription))
            Return ApiClient.FetchAuthorized(sUrl, ApiClient.UpdateProfileData.HttpMethod, oCredentials, "")
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class

End Namespace
