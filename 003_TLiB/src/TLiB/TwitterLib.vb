' Turns XML elements from a Twitter-style API response into plain objects for statuses, users,
' pages of followed user IDs and rate-limit figures. Each XML-taking constructor pulls named child
' elements off the node it is given and converts their text through Api.XmlValueReader helpers, so
' no parsing state is shared between objects. Statuses and users nest: a status builds its user
' from a "user" child and a user builds its latest status from a "status" child, so the object
' graph mirrors the XML. The parameterless constructors leave every property for the caller to
' fill.
Imports System.IO, System.Text, System.Xml, System.Web

Namespace TLiB
''' <summary>
''' Holds one status; each property maps to a single child element of the status node.
''' </summary>
Public Class TwitterStatus
    Implements ITwitterStatus

    ''' <summary>
    ''' Leaves every property at its type default: Nothing for strings and User, zero for numbers,
    ''' False for flags and the minimum Date for CreatedAt.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' StatusNode must not be Nothing. StatusNode("name") returns the first child element with that
    ''' name, or Nothing when it is absent, so each assignment reads its own element and the order
    ''' of the child elements in the XML does not matter.
    ''' </summary>
    Public Sub New(ByVal StatusNode As XmlNode)

        Me.CreatedAt = Api.XmlValueReader.ParseDate(StatusNode("created_at"))
        Me.ID = Api.XmlValueReader.ParseLong(StatusNode("id"))
        Me.Text = Api.XmlValueReader.GetText(StatusNode("text"))
        Me.SourceName = Api.XmlValueReader.GetText(StatusNode("source"))
        ' The source is a link such as <a href="http://x.com">X</a>; SourceURL is its address.
        Me.SourceURL = System.Text.RegularExpressions.Regex.Match(Me.SourceName, "href=""([^""]*)""").Groups(1).Value

        Me.IsTruncated = Api.XmlValueReader.ParseBool(StatusNode("truncated"))
        Me.IsFavorited = Api.XmlValueReader.ParseBool(StatusNode("favorited"))

        Me.InReplyToStatusId = Api.XmlValueReader.ParseLong(StatusNode("in_reply_to_status_id"))
        Me.InReplyToUserId = Api.XmlValueReader.ParseLong(StatusNode("in_reply_to_user_id"))
        Me.InReplyToScreenName = Api.XmlValueReader.GetText(StatusNode("in_reply_to_screen_name"))

        ' RetweetedCount is an Integer, so the parsed value is converted to Integer on assignment,
        ' and a count outside the Integer range makes that conversion throw OverflowException.
        Me.RetweetedCount = Api.XmlValueReader.ParseLong(StatusNode("retweet_count"))
        Me.IsRetweeted = Api.XmlValueReader.ParseBool(StatusNode("retweeted"))


        ' User is built only when a user element is present and otherwise stays Nothing, so
        ' callers must check it before reading user fields.
        If Not StatusNode("user") Is Nothing Then
            Me.User = New TwitterUser(StatusNode("user"))
        End If

    End Sub

    Public Property CreatedAt() As Date Implements ITwitterStatus.CreatedAt
    Public Property ID() As Long Implements ITwitterStatus.ID
    Public Property InReplyToScreenName() As String Implements ITwitterStatus.InReplyToScreenName
    Public Property InReplyToStatusId() As Long Implements ITwitterStatus.InReplyToStatusId
    Public Property InReplyToUserId() As Long Implements ITwitterStatus.InReplyToUserId
    Public Property IsFavorited() As Boolean Implements ITwitterStatus.IsFavorited
    Public Property IsTruncated() As Boolean Implements ITwitterStatus.IsTruncated
    Public Property SourceName() As String Implements ITwitterStatus.SourceName
    Public Property SourceURL() As String Implements ITwitterStatus.SourceURL
    Public Property Text() As String Implements ITwitterStatus.Text
    Public Property User() As TwitterUser Implements ITwitterStatus.User
    Public Property IsRetweeted As Boolean Implements ITwitterStatus.IsRetweeted
    Public Property RetweetedCount As Integer Implements ITwitterStatus.RetweetedCount

End Class
End Namespace
'///////////////////////////////////////////////////////////
Namespace TLiB
Public Class TwitterUser
    Implements ITwitterUser

    Public Sub New()

    End Sub

    ''' <summary>
    ''' UserNode must not be Nothing. A nested status element is parsed through TwitterStatus, and a
    ''' status element that carries its own user is in turn parsed through TwitterUser, so nesting
    ''' goes only as deep as the XML.
    ''' </summary>
    Public Sub New(ByVal UserNode As XmlNode)
        Try
            Me.ID = Api.XmlValueReader.ParseLong(UserNode("id"))
            Me.Name = Api.XmlValueReader.GetText(UserNode("name"))
            Me.ScreenName = Api.XmlValueReader.GetText(UserNode("screen_name"))

            Me.Location = Api.XmlValueReader.GetText(UserNode("location"))
            Me.Description = Api.XmlValueReader.GetText(UserNode("description"))
            Me.ProfileImageUrl = Api.XmlValueReader.GetText(UserNode("profile_image_url"))

            Me.Url = Api.XmlValueReader.GetText(UserNode("url"))
            Me.IsProtected = Api.XmlValueReader.ParseBool(UserNode("protected"))
            Me.FollowersCount = Api.XmlValueReader.ParseLong(UserNode("followers_count"))

            ' Each colour element's text is passed to Utils.Colors.GetMediaColorFromHex and stored
            ' as a WPF Media colour, which the five profile colour properties expect.
            Me.ProfileBackgroundColor = Utils.Colors.GetMediaColorFromHex(Api.XmlValueReader.GetText(UserNode("profile_background_color")))
            Me.ProfileTextColor = Utils.Colors.GetMediaColorFromHex(Api.XmlValueReader.GetText(UserNode("profile_text_color")))
            Me.ProfileLinkColor = Utils.Colors.GetMediaColorFromHex(Api.XmlValueReader.GetText(UserNode("profile_link_color")))
            Me.ProfileSidebarFillColor = Utils.Colors.GetMediaColorFromHex(Api.XmlValueReader.GetText(UserNode("profile_sidebar_fill_color")))
            Me.ProfileSidebarBorderColor = Utils.Colors.GetMediaColorFromHex(Api.XmlValueReader.GetText(UserNode("profile_sidebar_border_color")))

            Me.ListedCount = Api.XmlValueReader.ParseLong(UserNode("listed_count"))
            Me.FriendsCount = Api.XmlValueReader.ParseLong(UserNode("friends_count"))
            Me.CreatedAt = Api.XmlValueReader.ParseDate(UserNode("created_at"))
            Me.FavoritesCount = Api.XmlValueReader.ParseLong(UserNode("favourites_count"))
            ' UTCOffset is read with ParseInt into an Integer, while the counts around it go
            ' through ParseLong.
            Me.UTCOffset = Api.XmlValueReader.ParseInt(UserNode("utc_offset"))
            Me.TimeZone = Api.XmlValueReader.GetText(UserNode("time_zone"))
            Me.ProfileBackgroundImageUrl = Api.XmlValueReader.GetText(UserNode("profile_background_image_url"))
            Me.ProfileBackgroundTile = Api.XmlValueReader.ParseBool(UserNode("profile_background_tile"))
            ' The text is upper-cased before matching, so case does not matter: "Sms" gives sms.
            ' "false" and any unrecognised value both give DeliveryDevice.false. An absent element
            ' leaves Notifications at its enum default.
            If Not UserNode("notifications") Is Nothing Then
                Select Case UserNode("notifications").InnerText.ToUpper
                    Case "FALSE"
                        Me.Notifications = DeliveryDevice.[false]
                    Case "NONE"
                        Me.Notifications = DeliveryDevice.none
                    Case "SMS"
                        Me.Notifications = DeliveryDevice.sms
                    Case Else
                        Me.Notifications = DeliveryDevice.[false]
                End Select

            End If

            Me.IsGeoEnabled = Api.XmlValueReader.ParseBool(UserNode("geo_enabled"))
            Me.IsVerified = Api.XmlValueReader.ParseBool(UserNode("verified"))
            Me.IsFollowing = Api.XmlValueReader.ParseBool(UserNode("following"))
            Me.StatusesCount = Api.XmlValueReader.ParseLong(UserNode("statuses_count"))
            Me.Language = Api.XmlValueReader.GetText(UserNode("lang"))


            ' Status stays Nothing unless the user element has a status child.
            If Not UserNode("status") Is Nothing Then
                Me.Status = New TwitterStatus(UserNode("status"))
            End If


        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub

    ''' <summary>
    ''' Backing field for ProfileUseBackgroundImage. The XML constructor assigns neither this
    ''' property nor IsFollowRequestSent, so both stay False unless a caller sets them.
    ''' </summary>
    Private _ProfileUseBackgroundImage As Boolean

    Public Property CreatedAt() As Date Implements ITwitterUser.CreatedAt
    Public Property Description() As String Implements ITwitterUser.Description
    Public Property FavoritesCount() As Integer Implements ITwitterUser.FavoritesCount
    Public Property FollowersCount() As Integer Implements ITwitterUser.FollowersCount
    Public Property FriendsCount() As Integer Implements ITwitterUser.FriendsCount
    Public Property IsGeoEnabled() As Boolean Implements ITwitterUser.IsGeoEnabled
    Public Property ID() As Long Implements ITwitterUser.ID
    Public Property IsFollowing() As Boolean Implements ITwitterUser.IsFollowing
    Public Property IsFollowRequestSent() As Boolean Implements ITwitterUser.IsFollowRequestSent
    Public Property IsProtected() As Boolean Implements ITwitterUser.IsProtected
    Public Property IsVerified() As Boolean Implements ITwitterUser.IsVerified
    Public Property Language() As String Implements ITwitterUser.Language
    Public Property ListedCount() As Integer Implements ITwitterUser.ListedCount
    Public Property Location() As String Implements ITwitterUser.Location
    Public Property Name() As String Implements ITwitterUser.Name
    Public Property Notifications() As DeliveryDevice Implements ITwitterUser.Notifications
    Public Property ProfileBackgroundColor() As System.Windows.Media.Color Implements ITwitterUser.ProfileBackgroundColor
    Public Property ProfileBackgroundImageUrl() As String Implements ITwitterUser.ProfileBackgroundImageUrl
    Public Property ProfileBackgroundTile() As Boolean Implements ITwitterUser.ProfileBackgroundTile
    Public Property ProfileImageUrl() As String Implements ITwitterUser.ProfileImageUrl
    Public Property ProfileLinkColor() As System.Windows.Media.Color Implements ITwitterUser.ProfileLinkColor
    Public Property ProfileSidebarBorderColor() As System.Windows.Media.Color Implements ITwitterUser.ProfileSidebarBorderColor
    Public Property ProfileSidebarFillColor() As System.Windows.Media.Color Implements ITwitterUser.ProfileSidebarFillColor
    Public Property ProfileTextColor() As System.Windows.Media.Color Implements ITwitterUser.ProfileTextColor
    Public Property ProfileUseBackgroundImage() As Boolean Implements ITwitterUser.ProfileUseBackgroundImage
        Get
            Return _ProfileUseBackgroundImage
        End Get
        Set(ByVal value As Boolean)
            _ProfileUseBackgroundImage = value
        End Set
    End Property
    Public Property ScreenName() As String Implements ITwitterUser.ScreenName
    Public Property Status() As TwitterStatus Implements ITwitterUser.Status
    Public Property StatusesCount() As Integer Implements ITwitterUser.StatusesCount
    Public Property TimeZone() As String Implements ITwitterUser.TimeZone
    Public Property Url() As String Implements ITwitterUser.Url
    Public Property UTCOffset() As Integer Implements ITwitterUser.UTCOffset


End Class


''' <summary>
''' Holds one page of user IDs together with the cursor strings that sit beside it in the response.
''' </summary>
Public Class TwitterFollowingIds
    Implements ITwitterFollowingIds

    ''' <summary>
    ''' These public fields are the storage behind IDS, NextCursor and PreviousCursor, whose
    ''' accessors only read and write them, so writing a field directly has the same effect as using
    ''' the property.
    ''' </summary>
    Public _IDS As System.Collections.Generic.List(Of Long)
    Public _NextCursor As String
    Public _PreviousCursor As String

    Public Sub New()
        ' Starting with an empty list means IDS is not Nothing after construction, so callers can
        ' Add or iterate without a check.
        Me.IDS = New System.Collections.Generic.List(Of Long)
    End Sub

    Public Sub New(ByVal UserNode As XmlNode)
        Me.IDS = New System.Collections.Generic.List(Of Long)

        ' UserNode must have an "ids" child. The loop walks that element's child nodes, which can
        ' include whitespace text nodes as well as the ID elements.
        For Each idNode As XmlNode In UserNode("ids")

            If Not idNode.InnerText Is Nothing Then
                ' Text that trims to nothing, such as whitespace between elements, is skipped so
                ' that only real IDs reach the list.
                Select Case idNode.InnerText.Trim
                    Case ""
                    Case Else
                        ' The trimmed text is converted to Long as it is added, so " 12345 "
                        ' becomes 12345, while text that is not a number makes the conversion
                        ' throw. Duplicates are kept and IDs stay in document order.
                        Me.IDS.Add(idNode.InnerText.Trim)
                End Select
            End If

        Next


        ' The cursors are kept as raw text, not parsed as numbers, so a caller can pass them back
        ' unchanged to request the next or previous page.
        Me.NextCursor = Api.XmlValueReader.GetText(UserNode("next_cursor"))
        Me.PreviousCursor = Api.XmlValueReader.GetText(UserNode("previous_cursor"))


    End Sub

    Public Property IDS() As System.Collections.Generic.List(Of Long) Implements ITwitterFollowingIds.IDS
        Get
            Return _IDS
        End Get
        Set(ByVal value As System.Collections.Generic.List(Of Long))
            _IDS = value
        End Set
    End Property

    Public Property NextCursor() As String Implements ITwitterFollowingIds.NextCursor
        Get
            Return _NextCursor
        End Get
        Set(ByVal value As String)
            _NextCursor = value
        End Set
    End Property

    Public Property PreviousCursor() As String Implements ITwitterFollowingIds.PreviousCursor
        Get
            Return _PreviousCursor
        End Get
        Set(ByVal value As String)
            _PreviousCursor = value
        End Set
    End Property
End Class
End Namespace
'//////////////////////////////////////////////////////////
Namespace TLiB
''' <summary>
''' Plain holder for rate-limit figures. ResetDateTime and ResetTimeSeconds are independent
''' properties, so nothing keeps the two reset values consistent with each other.
''' </summary>
Public Class TwitterRateLimit
    Implements ITwitterRateLimit


    Public Property HourlyLimit() As Integer Implements ITwitterRateLimit.HourlyLimit
    Public Property RemainingHits() As Integer Implements ITwitterRateLimit.RemainingHits
    Public Property ResetDateTime() As Date Implements ITwitterRateLimit.ResetDateTime
    Public Property ResetTimeSeconds() As Integer Implements ITwitterRateLimit.ResetTimeSeconds
    Public Function Sync() As Boolean Implements ITwitterRateLimit.Sync
        Return False
    End Function
End Class
End Namespace
