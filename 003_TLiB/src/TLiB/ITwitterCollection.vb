' Two identical contracts for a page of follower or following ids, each with next and previous
' cursors kept as strings.
Imports System

Imports System.Collections.Generic


Namespace TLiB

    Public Interface ITwitterFollowerIds

        Property IDS() As List(Of Long)
        Property NextCursor() As String
        Property PreviousCursor() As String

    End Interface

    Public Interface ITwitterFollowingIds
        Property IDS() As List(Of Long)
        Property NextCursor() As String
        Property PreviousCursor() As String
    End Interface

End Namespace
