Namespace TLiB

    ''' <summary>
    ''' Bundles what one signed request carries: account credentials, target Uri, HTTP method,
    ''' signature type and value, nonce and timestamp.
    ''' </summary>
    Public Interface IOAuthCallCredentials
        Property OAuthCredentials() As IOAuthCredentials
        Property Recipient() As Uri
        Property RequestMethod() As Method
        Property OAuthSignatureType() As String
        Property OAuthSignature() As String
        Property Nonce() As String
        Property Timestamp() As String
    End Interface

End Namespace
