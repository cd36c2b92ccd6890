' Holds the data for OAuth calls: long-lived account credentials in OAuthCredentials, and the
' per-request values in OAuthCallCredentials, which keeps a reference to an IOAuthCredentials. A
' signer reads the consumer and token data through that reference and writes the computed
' signature back into the call object. Every property is a plain get/set with no checks, so
' callers must supply the values the signer requires. OAuthSignatureMethod holds the method names
' as constants.
Option Strict On
Option Explicit On

Imports System.Security.Cryptography
Imports System.Runtime.InteropServices

Namespace TLiB
  Public Class OAuthCallCredentials
    Implements IOAuthCallCredentials

    Private m_Nonce As String
    Private m_OAuthSignature As String
    ''' <summary>
    ''' Defaults to "HMAC-SHA1", the value sent as oauth_signature_method and included in the
    ''' signature base.
    ''' </summary>
    Private m_OAuthSignatureType As String = (OAuthSignatureMethod.HMACSHA1SignatureType)
    Private m_Recipient As Uri
    Private m_Timestamp As String

    ''' <summary>
    ''' The credentials object is kept by reference, so changes made to it later, such as a new
    ''' token, are seen by this call. OAuthSignature stays Nothing until a signer sets it.
    ''' </summary>
    Public Sub New(ByRef OAuthCred As OAuthCredentials, _
      ByVal RequestURI As Uri, _
      ByVal RequestMethod As Method, _
      ByVal Nonce As String, _
      ByVal Timestamp As String)
      Me.OAuthCredentials = OAuthCred
      Me.Recipient = RequestURI
      Me.RequestMethod = RequestMethod
      Me.Nonce = Nonce
      Me.Timestamp = Timestamp
    End Sub

    Public Property Nonce() As String Implements IOAuthCallCredentials.Nonce
      Get
        Return Me.m_Nonce
      End Get
      Set(ByVal value As String)
        Me.m_Nonce = value
      End Set
    End Property
    ''' <summary>
    ''' Filled by the signer after construction and then copied into the Authorization header.
    ''' </summary>
    Public Property OAuthSignature() As String Implements IOAuthCallCredentials.OAuthSignature
      Get
        Return Me.m_OAuthSignature
      End Get
      Set(ByVal value As String)
        Me.m_OAuthSignature = value
      End Set
    End Property
    Public Property OAuthSignatureType() As String Implements IOAuthCallCredentials.OAuthSignatureType
      Get
        Return Me.m_OAuthSignatureType
      End Get
      Set(ByVal value As String)
        Me.m_OAuthSignatureType = value
      End Set
    End Property
    ''' <summary>
    ''' The full request URI. Its query parameters are signed, while its query and fragment are
    ''' stripped from the base URL.
    ''' </summary>
    Public Property Recipient() As Uri Implements IOAuthCallCredentials.Recipient
      Get
        Return Me.m_Recipient
      End Get
      Set(ByVal value As Uri)
        Me.m_Recipient = value
      End Set
    End Property
    Public Property RequestMethod() As Method Implements IOAuthCallCredentials.RequestMethod
      Get
        Return Me.m_RequestMethod
      End Get
      Set(ByVal value As Method)
        Me.m_RequestMethod = value
      End Set
    End Property
    Public Property Timestamp() As String Implements IOAuthCallCredentials.Timestamp
      Get
        Return Me.m_Timestamp
      End Get
      Set(ByVal value As String)
        Me.m_Timestamp = value
      End Set
    End Property
    Public Property OAuthCredentials() As IOAuthCredentials Implements IOAuthCallCredentials.OAuthCredentials
      Get
        Return Me.m_OAuthCredentials
      End Get
      Set(ByVal value As IOAuthCredentials)
        Me.m_OAuthCredentials = value
      End Set
    End Property

    Private m_OAuthCredentials As IOAuthCredentials
    Private m_RequestMethod As Method
  End Class

  ' ===============================================================================================================

  Public Class OAuthSignatureMethod

    ''' <summary>
    ''' These strings equal the signer's own method constants.
    ''' </summary>
    Public Const HMACSHA1SignatureType As String = "HMAC-SHA1"
    Public Const PlainTextSignatureType As String = "PLAINTEXT"
    Public Const RSASHA1SignatureType As String = "RSA-SHA1"

  End Class

  ' ===============================================================================================================

  Public Class OAuthCredentials
    Implements IOAuthCredentials

    Private m_tUserId As Long
    Private m_tUserScreenName As String
    Private m_consumerKey As String
    Private m_consumerSecret As String
    ''' <summary>
    ''' When the token is empty, no oauth_token is sent, and the signing key ends with the bare
    ''' "&amp;".
    ''' </summary>
    Private m_oAuthToken As String
    Private m_oAuthTokenSecret As String
    ''' <summary>
    ''' Starts from a packed string-table entry. The signer sends oauth_callback whenever this is
    ''' non-empty, so clear it to leave the parameter out.
    ''' </summary>
    Private m_oAuthCallbackURL As String = Api.StringTable.ReadPackedString(2169)
    ''' <summary>
    ''' Sent and signed only when non-empty.
    ''' </summary>
    Private m_oAuthVerifier As String
    Private m_dbPath As String = ""

    Public Property tUserId() As Long Implements IOAuthCredentials.tUserId
      Get
        Return Me.m_tUserId
      End Get
      Set(ByVal value As Long)
        Me.m_tUserId = value
      End Set
    End Property
    Public Property tUserScreenName() As String Implements IOAuthCredentials.tUserScreenName
      Get
        Return Me.m_tUserScreenName
      End Get
      Set(ByVal value As String)
        Me.m_tUserScreenName = value
      End Set
    End Property
    Public Property ConsumerKey() As String Implements IOAuthCredentials.ConsumerKey
      Get
        Return Me.m_consumerKey
      End Get
      Set(ByVal value As String)
        Me.m_consumerKey = value
      End Set
    End Property
    Public Property ConsumerSecret() As String Implements IOAuthCredentials.ConsumerSecret
      Get
        Return Me.m_consumerSecret
      End Get
      Set(ByVal value As String)
        Me.m_consumerSecret = value
      End Set
    End Property
    Public Property OAuthToken() As String Implements IOAuthCredentials.OAuthToken
      Get
        Return Me.m_oAuthToken
      End Get
      Set(ByVal value As String)
        Me.m_oAuthToken = value
      End Set
    End Property
    Public Property OAuthTokenSecret() As String Implements IOAuthCredentials.OAuthTokenSecret
      Get
        Return Me.m_oAuthTokenSecret
      End Get
      Set(ByVal value As String)
        Me.m_oAuthTokenSecret = value
      End Set
    End Property
    Public Property OAuthCallbackURL() As String Implements IOAuthCredentials.OAuthCallbackURL
      Get
        Return Me.m_oAuthCallbackURL
      End Get
      Set(ByVal value As String)
        Me.m_oAuthCallbackURL = value
      End Set
    End Property
    Public Property OAuthVerifier() As String Implements IOAuthCredentials.OAuthVerifier
      Get
        Return Me.m_oAuthVerifier
      End Get
      Set(ByVal value As String)
        Me.m_oAuthVerifier = value
      End Set
    End Property
    Public Property DBPath() As String Implements IOAuthCredentials.DBPath
      Get
        Return Me.m_dbPath
      End Get
      Set(ByVal value As String)
        Me.m_dbPath = value
      End Set
    End Property
  End Class

End Namespace
