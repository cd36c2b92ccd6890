' Describes one account: identity, profile text and URLs, counts, profile colours and background
' settings, flags, creation time, time zone, language, notification device and the latest status.
Imports System


Imports System.Windows.Media

Namespace TLiB

    Public Interface ITwitterUser
        Property ID() As Long
        Property Name() As String
        Property ScreenName() As String
        Property Location() As String
        Property Description() As String
        Property ProfileImageUrl() As String
        Property Url() As String
        Property IsProtected() As Boolean
        Property FriendsCount() As Integer
        Property FollowersCount() As Integer
        Property StatusesCount() As Integer
        Property ListedCount() As Integer
        Property FavoritesCount() As Integer
        ''' <summary>
        ''' Colours use the WPF System.Windows.Media.Color type, which is why that namespace is
        ''' imported.
        ''' </summary>
        Property ProfileBackgroundColor() As Color
        Property ProfileTextColor() As Color
        Property ProfileLinkColor() As Color
        Property ProfileSidebarFillColor() As Color
        Property ProfileSidebarBorderColor() As Color
        Property ProfileBackgroundImageUrl() As String
        Property ProfileBackgroundTile() As Boolean
        Property ProfileUseBackgroundImage() As Boolean
        Property IsVerified() As Boolean
        Property IsFollowing() As Boolean
        Property CreatedAt() As DateTime
        Property UTCOffset() As Integer
        Property TimeZone() As String
        ''' <summary>
        ''' Reuses the DeliveryDevice enum, so the value is one of false, sms or none.
        ''' </summary>
        Property Notifications() As DeliveryDevice
        Property IsGeoEnabled() As Boolean
        Property Language() As String
        Property IsFollowRequestSent() As Boolean
        ''' <summary>
        ''' TwitterStatus in turn exposes a User of type TwitterUser, so a user and a status can
        ''' each contain the other.
        ''' </summary>
        Property Status() As TwitterStatus
    End Interface

End Namespace
