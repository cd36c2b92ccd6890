' Two parallel result shapes for user lookups. They differ only in whether the starting collection
' holds screen names as String or user ids as Long, and both return TwitterUser lists.
Namespace TLiB

    Public Interface ILookupScreenNameReturnType
        Property Type() As LookupType
        Property LookupCollectionType() As LookupCollectionType
        Property InitialCollection() As List(Of String)
        Property Result() As List(Of TwitterUser)
    End Interface

    Public Interface ILookupUserIdReturnType
        Property Type() As LookupType
        Property LookupCollectionType() As LookupCollectionType
        Property InitialCollection() As List(Of Long)
        Property Result() As List(Of TwitterUser)
    End Interface

End Namespace
