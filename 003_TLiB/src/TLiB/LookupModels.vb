' Plain result holders. Two of them pair the screen names or user IDs that were looked up with the
' TwitterUser objects that came back. The third carries OAuth credentials and a string out of the
' token steps.
Namespace TLiB

Public Class ReturnLookupScreenName
    Implements ILookupScreenNameReturnType

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Type is preset differently in each lookup class, so callers can tell a screen-name result
    ''' from a user-ID result.
    ''' </summary>
    Public Property Type() As LookupType = LookupType.ScreenNames Implements ILookupScreenNameReturnType.Type
    Public Property LookupCollectionType As LookupCollectionType Implements ILookupScreenNameReturnType.LookupCollectionType
    ''' <summary>
    ''' Both lists start empty rather than Nothing, so callers can add items without a null check.
    ''' </summary>
    Public Property InitialCollection As List(Of String) = New List(Of String) Implements ILookupScreenNameReturnType.InitialCollection
    Public Property Result() As List(Of TwitterUser) = New List(Of TwitterUser) Implements ILookupScreenNameReturnType.Result
End Class

Public Class ReturnLookupUserId
    Implements ILookupUserIdReturnType

    Public Sub New()

    End Sub

    Public Property Type() As LookupType = LookupType.UserIds Implements ILookupUserIdReturnType.Type

    Public Property LookupCollectionType As LookupCollectionType Implements ILookupUserIdReturnType.LookupCollectionType

    Public Property InitialCollection As List(Of Int64) = New List(Of Int64) Implements ILookupUserIdReturnType.InitialCollection

    Public Property Result() As List(Of TwitterUser) = New List(Of TwitterUser) Implements ILookupUserIdReturnType.Result
End Class

Public Class ReturnOAuthString
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Starts as a fresh credentials object and an empty string. A token step that finds no token
    ''' still returns usable values.
    ''' </summary>
    Public OAuthObject As OAuthCredentials = New OAuthCredentials
    Public UserData As String = ""

End Class

End Namespace
