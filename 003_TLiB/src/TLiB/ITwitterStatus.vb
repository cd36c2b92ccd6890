' Describes one status message: id, text, creation time, source name and URL, reply targets,
' truncation, favourite and retweet flags, retweet count and the author as a TwitterUser.
Imports System


Namespace TLiB

    Public Interface ITwitterStatus
        Property CreatedAt() As DateTime
        Property ID() As Long
        Property Text() As String
        Property SourceName() As String
        Property SourceURL() As String
        Property IsTruncated() As Boolean
        Property IsFavorited() As Boolean
        Property InReplyToStatusId() As Long
        Property InReplyToUserId() As Long
        Property InReplyToScreenName() As String
        Property RetweetedCount() As Integer
        Property IsRetweeted() As Boolean
        Property User() As TwitterUser
    End Interface

End Namespace
