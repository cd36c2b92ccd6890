' Describes a failed request: URL, method, auth type, WebResponse and WebExceptionStatus. Hash
' uses TwitterErrorHash, reached through the imported TwitterException, which pairs the request
' with its error text.
Imports System

Imports System.Net

Imports TLiB.TwitterException


Namespace TLiB

    Public Interface ITwitterErrorHash
        Property request() As String
        Property [error]() As String
    End Interface

    Public Interface ITwitterException

        Property Url() As String
        Property Method() As String
        Property AuthType() As String
        Property Response() As WebResponse
        Property Status() As WebExceptionStatus
        Property Hash() As TwitterErrorHash

    End Interface

End Namespace
