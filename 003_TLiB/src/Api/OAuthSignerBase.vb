' Builds OAuth 1.0 signatures and the HTTP requests that carry them, all from one
' OAuthCallCredentials object. SignRequest reads the credentials' secrets, nonce, timestamp,
' method and URI, computes an HMAC-SHA1 over the signature base and writes the Base64 result back
' into OAuthSignature. CreateWebRequest then reads the same object again to build the
' Authorization header. SignRequest must therefore run first, and the call values must not change
' between the two steps. Both steps include token, callback and verifier only when they are
' non-empty, so the signed set and the sent set agree.
Option Strict On
Option Explicit On

Imports System.Text
Imports System.Net
Imports System.Security.Cryptography
Imports System.Collections.Specialized
Imports System.Web
Imports TLiB

Namespace Api
  Friend MustInherit Class OAuthSignerBase

    Protected Const OAuthScheme As String = "OAuth"
    Protected Const OAuthVersionValue As String = "1.0"

    Protected Const OAuthPrefix As String = "oauth_"
    Protected Const ConsumerKeyParameter As String = "oauth_consumer_key"
    Protected Const CallbackParameter As String = "oauth_callback"
    Protected Const VersionParameter As String = "oauth_version"
    Protected Const SignatureMethodParameter As String = "oauth_signature_method"
    Protected Const SignatureParameter As String = "oauth_signature"
    Protected Const TimestampParameter As String = "oauth_timestamp"
    Protected Const NonceParameter As String = "oauth_nonce"
    Protected Const TokenParameter As String = "oauth_token"
    Protected Const TokenSecretParameter As String = "oauth_token_secret"
    Protected Const VerifierParameter As String = "oauth_verifier"

    Protected Const HmacSha1Method As String = "HMAC-SHA1"
    Protected Const PlainTextMethod As String = "PLAINTEXT"
    Protected Const RsaSha1Method As String = "RSA-SHA1"

    ''' <summary>
    ''' Per-instance generator used only by the default GenerateNonce.
    ''' </summary>
    Protected RandomGenerator As Random = New Random()

    ''' <summary>
    ''' Whole seconds since 1970-01-01 UTC; Convert.ToInt64 rounds the fractional part to the
    ''' nearest integer rather than truncating, so a span of 100.6 s gives "101".
    ''' </summary>
    Protected Overridable Function GenerateTimestamp() As String
      ' Default implementation of UNIX time of the current UTC time
      Dim ts As TimeSpan = DateTime.UtcNow - New DateTime(1970, 1, 1, 0, 0, 0, 0)
      Return Convert.ToInt64(ts.TotalSeconds).ToString()
    End Function

    ''' <summary>
    ''' Random.Next excludes its upper bound, so the nonce is a 6- or 7-digit number from 123400 to
    ''' 9999998.
    ''' </summary>
    Protected Overridable Function GenerateNonce() As String
      ' Just a simple implementation of a random number between 123400 and 9999999
      Return RandomGenerator.Next(123400, 9999999).ToString()
    End Function


    ''' <summary>
    ''' Nonce, Timestamp, Recipient, RequestMethod and the credential values must already be set,
    ''' because all of them go into the signature base. The signature is HMAC-SHA1 whatever
    ''' OAuthSignatureType says.
    ''' </summary>
    Protected Sub SignRequest(ByRef OAuthCredentials As OAuthCallCredentials)

      Dim sig As String
      Dim hash As Byte()
      Dim digester As HashAlgorithm

      ' With consumer secret "cs" and no token secret, the key is "cs&".
      Dim key As String = GetSigningKey(OAuthCredentials.OAuthCredentials.ConsumerSecret, OAuthCredentials.OAuthCredentials.OAuthTokenSecret)
      digester = New HMACSHA1(Encoding.ASCII.GetBytes(key))

      sig = GenerateSignatureBase(OAuthCredentials)
      hash = digester.ComputeHash(Encoding.ASCII.GetBytes(sig))
      OAuthCredentials.OAuthSignature = Convert.ToBase64String(hash)

    End Sub

    ''' <summary>
    ''' A null or empty secret adds nothing, so "cs" and "ts" give "cs&amp;ts", an empty consumer
    ''' secret gives "&amp;ts", and both empty give "&amp;".
    ''' </summary>
    Private Shared Function GetSigningKey(ByVal consumerSecret As String, ByVal tokenSecret As String) As String

      ' The signing key is the escaped secrets, joined by an ampersand
      Dim builder As StringBuilder = New StringBuilder()
      If Not String.IsNullOrEmpty(consumerSecret) Then
        builder.Append(UrlEscaper.EscapeString(consumerSecret))
      End If

      ' Even if the token secret is empty, append the ampersand
      builder.Append("&"c)
      If Not String.IsNullOrEmpty(tokenSecret) Then
        builder.Append(UrlEscaper.EscapeString(tokenSecret))
      End If

      Return builder.ToString()
    End Function

    ''' <summary>
    ''' Joins three escaped components with "&amp;": the HTTP method, the URL without query or
    ''' fragment, and the sorted parameter string. The oauth_signature value is never part of it.
    ''' </summary>
    Private Shared Function GenerateSignatureBase(ByVal OAuthCredentials As OAuthCallCredentials) As String
      Dim parameters As IDictionary(Of String, String)
      Dim normalizedUrl As UriBuilder
      Dim simpleOAuthValues As Dictionary(Of String, String)

      ' The signature base is produced by concatenating three components and placing an ampersand between them
      Dim signatureBase As New List(Of String)(3)
      ' 1. the HTTP method used to submit the request, such as "GET" or "POST"
      signatureBase.Add(OAuthCredentials.RequestMethod.ToString())

      ' Build map of the OAuth values
      simpleOAuthValues = New Dictionary(Of String, String)
      ' These optional values are added under the same empty checks as in GenerateOAuthRequest, so
      ' the signed and sent sets match.
      If Not String.IsNullOrEmpty(OAuthCredentials.OAuthCredentials.OAuthToken) Then
        simpleOAuthValues.Add(TokenParameter, OAuthCredentials.OAuthCredentials.OAuthToken)
      End If
      If Not String.IsNullOrEmpty(OAuthCredentials.OAuthCredentials.OAuthCallbackURL) Then
        simpleOAuthValues.Add(CallbackParameter, OAuthCredentials.OAuthCredentials.OAuthCallbackURL)
      End If
      If Not String.IsNullOrEmpty(OAuthCredentials.OAuthCredentials.OAuthVerifier) Then
        simpleOAuthValues.Add(VerifierParameter, OAuthCredentials.OAuthCredentials.OAuthVerifier)
      End If
      simpleOAuthValues.Add(ConsumerKeyParameter, OAuthCredentials.OAuthCredentials.ConsumerKey)
      simpleOAuthValues.Add(NonceParameter, OAuthCredentials.Nonce)
      simpleOAuthValues.Add(SignatureMethodParameter, OAuthCredentials.OAuthSignatureType)
      simpleOAuthValues.Add(VersionParameter, OAuthVersionValue)
      simpleOAuthValues.Add(TimestampParameter, OAuthCredentials.Timestamp)
      ' Keys and values are escaped here, before the query is merged, so the duplicate check below
      ' compares escaped forms.
      parameters = UrlEscaper.EscapeDictionary(simpleOAuthValues)

      ' Add the parameters of the query string that are not already present
      If Not OAuthCredentials.Recipient.Query Is Nothing Then
        ' ParseQueryString drops a leading "?" and joins repeated keys with commas, so "a=1&a=2"
        ' yields one pair with value "1,2". A query key that matches an OAuth key is skipped, so
        ' the OAuth value wins.
        Dim parameteresFromQuery As NameValueCollection = HttpUtility.ParseQueryString(OAuthCredentials.Recipient.Query)
        For Each key As String In parameteresFromQuery
          Dim keyStr As String = UrlEscaper.EscapeString(key)
          Dim valStr As String = UrlEscaper.EscapeString(parameteresFromQuery(key))
          Dim existKey As String
          If Not parameters.TryGetValue(keyStr, existKey) Then
            parameters.Add(keyStr, valStr)
          End If
        Next

      End If
      ' Remove the OAuth signature from the map if it is present
      parameters.Remove(SignatureParameter)

      ' 2. the request URL without the query and the fragment
      normalizedUrl = New UriBuilder(OAuthCredentials.Recipient)
      normalizedUrl.Query = Nothing
      normalizedUrl.Fragment = Nothing

      signatureBase.Add(normalizedUrl.Uri.AbsoluteUri)

      Dim encodedParameters As List(Of KeyValuePair(Of String, String)) = _
          New List(Of KeyValuePair(Of String, String))(parameters)
      ' The sort compares the escaped strings ordinally, key first and then value, so "a=10" sorts
      ' before "a=2".
      encodedParameters.Sort(New ParameterComparer())

      Dim valuesAppended As New StringBuilder()
      For Each pair As KeyValuePair(Of String, String) In encodedParameters
        If valuesAppended.Length > 0 Then
          valuesAppended.Append("&"c)
        End If
        valuesAppended.Append(pair.Key).Append("="c).Append(pair.Value)
      Next

      signatureBase.Add(valuesAppended.ToString())

      ' 3. The three items are escaped and joined with an ampersand
      '    (request method, normalized uri, params as string)

      Dim OauthSignatureBaseStr As New StringBuilder()
      ' Each component is escaped again, so the "&" and "=" inside the parameter string are
      ' encoded. Only the two joining ampersands stay literal.
      For Each base As String In signatureBase
        If OauthSignatureBaseStr.Length > 0 Then
          OauthSignatureBaseStr.Append("&")
        End If
        OauthSignatureBaseStr.Append(UrlEscaper.EscapeString(base))
      Next

      Return OauthSignatureBaseStr.ToString()
    End Function

    ''' <summary>
    ''' Reads the signature already stored by SignRequest; it does not sign anything itself.
    ''' </summary>
    Protected Shared Function CreateWebRequest(ByVal callParameters As OAuthCallCredentials) As HttpWebRequest
      Return GenerateOAuthRequest(callParameters)
    End Function

    ''' <summary>
    ''' Unlike the signature base, this set includes oauth_signature. Query parameters stay in the
    ''' request URL instead of the header.
    ''' </summary>
    Private Shared Function GenerateOAuthRequest(ByVal callParameters As OAuthCallCredentials) As HttpWebRequest

      Dim tempRequest As HttpWebRequest
      Try
        Dim simpleOAuthValues As Dictionary(Of String, String) = New Dictionary(Of String, String)

        If Not String.IsNullOrEmpty(callParameters.OAuthCredentials.OAuthToken) Then simpleOAuthValues.Add(TokenParameter, callParameters.OAuthCredentials.OAuthToken)
        ' As in the signature base, the optional values are sent only when present.
        If Not String.IsNullOrEmpty(callParameters.OAuthCredentials.OAuthCallbackURL) Then simpleOAuthValues.Add(CallbackParameter, callParameters.OAuthCredentials.OAuthCallbackURL)
        If Not String.IsNullOrEmpty(callParameters.OAuthCredentials.OAuthVerifier) Then simpleOAuthValues.Add(VerifierParameter, callParameters.OAuthCredentials.OAuthVerifier)
        simpleOAuthValues.Add(ConsumerKeyParameter, callParameters.OAuthCredentials.ConsumerKey)
        simpleOAuthValues.Add(NonceParameter, callParameters.Nonce)
        simpleOAuthValues.Add(SignatureMethodParameter, callParameters.OAuthSignatureType)
        ' Holds whatever SignRequest last stored in the credentials.
        simpleOAuthValues.Add(SignatureParameter, callParameters.OAuthSignature)
        simpleOAuthValues.Add(VersionParameter, OAuthVersionValue)
        simpleOAuthValues.Add(TimestampParameter, callParameters.Timestamp)
        Dim normalizedUrl As New UriBuilder(callParameters.Recipient)
        tempRequest = CType(WebRequest.Create(normalizedUrl.Uri), HttpWebRequest)
        tempRequest.Method = callParameters.RequestMethod.ToString()
        ' Construct the header with all the OAuth values...
        Dim Header As New StringBuilder()
        Header.Append(OAuthScheme).Append(StringTable.ReadPackedString(2002))
        ' Each key and value is escaped, and the value is wrapped in double quotes.
        For Each pair As KeyValuePair(Of String, String) In simpleOAuthValues
          Dim key As String = UrlEscaper.EscapeString(pair.Key)
          Dim val As String = UrlEscaper.EscapeString(pair.Value)
          Header.Append(key).Append("=""").Append(val).Append(StringTable.ReadPackedString(2010))
        Next
        ' Drops the single character appended after the last pair. The dictionary always holds at
        ' least six entries, so the scheme prefix is never cut.
        Header.Length -= 1

        tempRequest.Headers.Add(HttpRequestHeader.Authorization, Header.ToString())
        ' This overload of WebHeaderCollection.Add takes a whole "name:value" header in one
        ' string.
        tempRequest.Headers.Add(StringTable.ReadPackedString(2015))
        ' The request advertises gzip and deflate, and the response stream is decompressed
        ' transparently.
        tempRequest.AutomaticDecompression = DecompressionMethods.GZip Or DecompressionMethods.Deflate


        ' Only the content type is set for POST; no body is written here.
        If callParameters.RequestMethod.ToString() = "POST" Then tempRequest.ContentType = "application/x-www-form-urlencoded"

        Return tempRequest

      Catch ex As Exception
        Throw ex
      End Try

    End Function


    ''' <summary>
    ''' Gives the ordinal key-then-value order used for the parameter string in the signature base.
    ''' </summary>
    Protected Class ParameterComparer
      Implements IComparer(Of KeyValuePair(Of String, String))
      Public Function Compare(ByVal x As KeyValuePair(Of String, String), ByVal y As KeyValuePair(Of String, String)) As Integer Implements IComparer(Of KeyValuePair(Of String, String)).Compare
        Dim value As Integer = String.CompareOrdinal(x.Key, y.Key)
        Return If(value = 0, String.CompareOrdinal(x.Value, y.Value), value)
      End Function
    End Class

  End Class
End Namespace
